' Converts sales detail lines into purchase detail lines, derives their tax, and writes the
' finished purchase slips. MakeSirBd_from_UriBd turns one sales line into a purchase line. It
' appends that line to the header's Bd list and adds its amounts to a running total and to a
' per-tax-rate list that the caller passes on every call. UpdateSirStruct then works from the
' lines and the per-rate list built up this way: it applies slip-level tax rounding back onto the
' lines and, for slip-exclusive tax, appends tax lines. InsertSirDataFromList inserts every header
' in _pendingHeaders in order, and GetChokusosaki_HindoMax reads one supplier's most-used
' direct-delivery destination.
Partial Module PurchaseConversionModule

    '消費税の品種種別コード

    ''' <summary>
    ''' 売上明細から仕入明細を作成し、仕入ヘッダーに追加する
    ''' </summary>
    Private Function MakeSirBd_from_UriBd(
            ByVal PI_UriHd As CLS_D11_Uri.gtypUriHd,
            ByVal PI_UriBd As CLS_D11_Uri.gtypUriBd,
            ByRef P_SirHd As CLS_D31_Sir.gtypSirHd,
            ByVal PI_FK08SirTnkArgs As FK08.gtypFK08SirTnkArg,
            ByRef PO_BdTotal As typBdTotal,
            ByRef PO_TotalByZeirit As List(Of typTotalByZeirit),
            ByRef PO_ErrMsg As String
        ) As Integer

        ' Starts at -255 so that every Exit Try and every exception returns failure; only reaching
        ' the end of the Try sets 0.
        Dim intRtn As Integer = -255
        Dim rtypSirBd As CLS_D31_Sir.gtypSirBd = Nothing
        Dim intDenkuIdx As Integer
        Dim intSirBdSEQ As Integer = P_SirHd.Bd.Count + 1

        Dim strMinSEKOU As String

        Try
            PO_ErrMsg = ""

            rtypSirBd.Initialize()

            rtypSirBd.MEI_SEQ = intSirBdSEQ
            rtypSirBd.LINE_NO = intSirBdSEQ

            ' The last digit of the sales code carries over, and the header's GENKAKE_FL picks the
            ' group: Cash gives 12x, Mae gives 13x, anything else gives 11x. For example, sales
            ' "521" on a Cash header becomes "121". Any other sales code fails with a message
            ' identifying the line.
            Select Case PI_UriBd.DENKU_CD
                Case "510", "520", "530"
                    Select Case P_SirHd.GENKAKE_FL
                        Case FKDef.genmGenKakeFl.Cash
                            rtypSirBd.DENKU_CD = "120"
                        Case FKDef.genmGenKakeFl.Mae
                            rtypSirBd.DENKU_CD = "130"
                        Case Else
                            rtypSirBd.DENKU_CD = "110"
                    End Select
                Case "511", "521", "531"
                    Select Case P_SirHd.GENKAKE_FL
                        Case FKDef.genmGenKakeFl.Cash
                            rtypSirBd.DENKU_CD = "121"
                        Case FKDef.genmGenKakeFl.Mae
                            rtypSirBd.DENKU_CD = "131"
                        Case Else
                            rtypSirBd.DENKU_CD = "111"
                    End Select
                Case "512", "522", "532"
                    Select Case P_SirHd.GENKAKE_FL
                        Case FKDef.genmGenKakeFl.Cash
                            rtypSirBd.DENKU_CD = "122"
                        Case FKDef.genmGenKakeFl.Mae
                            rtypSirBd.DENKU_CD = "132"
                        Case Else
                            rtypSirBd.DENKU_CD = "112"
                    End Select
                Case "513", "523", "533"
                    Select Case P_SirHd.GENKAKE_FL
                        Case FKDef.genmGenKakeFl.Cash
                            rtypSirBd.DENKU_CD = "123"
                        Case FKDef.genmGenKakeFl.Mae
                            rtypSirBd.DENKU_CD = "133"
                        Case Else
                            rtypSirBd.DENKU_CD = "113"
                    End Select
                Case Else
                    PO_ErrMsg = "システムエラーです。" & vbCrLf _
                                & "仕入対象の売上明細に予期しない伝区が入力されています。" & vbCrLf _
                                & "（売上伝票No＝" & PI_UriHd.DEN_NO & vbCrLf _
                                & "  売上データNo＝" & PI_UriHd.DATA_NO & vbCrLf _
                                & "　売上明細SEQ＝" & PI_UriBd.MEI_SEQ & vbCrLf _
                                & "　売上行No＝" & PI_UriBd.LINE_NO & vbCrLf _
                                & "　伝区コード＝" & PI_UriBd.DENKU_CD & vbCrLf _
                                & "　伝区略称＝" & PI_UriBd.DENKU_RM & "）"
                    Exit Try
            End Select

            ' The derived purchase code must exist in g_DenkuSirAll; -1 means it was not found,
            ' and the line is rejected rather than built with a blank name and flag.
            intDenkuIdx = FK07.FK07_GetDenkuIdx(g_DenkuSirAll, rtypSirBd.DENKU_CD)
            If intDenkuIdx = -1 Then
                PO_ErrMsg = "システムエラーです。" & vbCrLf &
                            "伝区マスタに伝区コード＝" & rtypSirBd.DENKU_CD & "のレコードがありません。"
                Exit Try
            End If

            rtypSirBd.DENKU_RM = g_DenkuSirAll(intDenkuIdx).DENKU_RM
            rtypSirBd.TANKA_UPD_FL = g_DenkuSirAll(intDenkuIdx).TANKA_UPD_FL

            rtypSirBd.URI_MEI_SEQ = PI_UriBd.MEI_SEQ
            rtypSirBd.JDATA_NO = PI_UriBd.JDATA_NO
            rtypSirBd.JYU_NO = PI_UriBd.JYU_NO
            rtypSirBd.JMEI_SEQ = PI_UriBd.JMEI_SEQ
            rtypSirBd.JLINE_NO = PI_UriBd.JLINE_NO

            '仕入データテーブルの元請行情報は、売上データテーブルから取得
            rtypSirBd.SOUKO_CD = PI_UriBd.SOUKO_CD
            rtypSirBd.SOUKO_RM = PI_UriBd.SOUKO_RM
            rtypSirBd.HIN_CD = PI_UriBd.HIN_CD
            rtypSirBd.HIN_NM1 = PI_UriBd.HIN_NM1
            rtypSirBd.KIKAKU = PI_UriBd.KIKAKU
            rtypSirBd.Hin_JIGYOU_CD = PI_UriBd.Hin_JIGYOU_CD
            rtypSirBd.Hin_KAZEI_SIRCD = PI_UriBd.Hin_KAZEI_SIRCD
            rtypSirBd.Hin_MESSON_TNK_NUKI = PI_UriBd.Hin_MESSON_TNK_NUKI
            rtypSirBd.Hin_MESSON_TNK_KOMI = PI_UriBd.Hin_MESSON_TNK_KOMI
            rtypSirBd.Hin_TANI_JUR = PI_UriBd.Hin_TANI_JUR
            rtypSirBd.Hin_ZAIKO_YOUHI = PI_UriBd.Hin_ZAIKO_YOUHI
            rtypSirBd.HIN_SYU_CD = PI_UriBd.HIN_SYU_CD
            rtypSirBd.HIN_SYU_RM = PI_UriBd.HIN_SYU_RM
            rtypSirBd.HIN_SYU_BNR = PI_UriBd.HIN_SYU_BNR
            rtypSirBd.TANI_NM = PI_UriBd.TANI_NM
            rtypSirBd.MEI_START_YMD = PI_UriBd.MEI_START_YMD
            rtypSirBd.MEI_END_YMD = PI_UriBd.MEI_END_YMD
            rtypSirBd.KIKAN = PI_UriBd.KIKAN
            rtypSirBd.BIKOU = PI_UriBd.BIKOU

            '課税区分は売上明細の課税区分により設定する。※売上明細に課税区分A9が存在する場合は仕入明細にQ9を設定する。
            If Trim(PI_UriBd.KAZEI_CD) = "A9" Then
                rtypSirBd.KAZEI_CD = "Q9"  '標準内税
            ElseIf Trim(PI_UriBd.KAZEI_CD) = "A3" Then
                rtypSirBd.KAZEI_CD = "Q3"  '標準非課税
            Else
                rtypSirBd.KAZEI_CD = "Q2"  '標準課税
            End If

            ' The rate depends on both the tax code and the slip date, so the same code can give
            ' different rates on different slip dates.
            rtypSirBd.ZEIRIT = MDL_FK14.FK14_GetZeirit(TaxRates, rtypSirBd.KAZEI_CD, P_SirHd.DEN_YMD)

            strMinSEKOU = ""
            ' Takes MinSEKOU from the first TaxClassTable entry whose KAZEI equals the chosen
            ' code.
            For i As Integer = 0 To TaxClassTable.Length - 1
                If rtypSirBd.KAZEI_CD = TaxClassTable(i).KAZEI Then
                    strMinSEKOU = TaxClassTable(i).MinSEKOU
                    Exit For
                End If
            Next
            ' A slip dated before that effective date is refused, and the message cites the order
            ' numbers so the user can find the source line.
            If P_SirHd.DEN_YMD < strMinSEKOU Then
                PO_ErrMsg = "システムエラーです。" & vbCrLf _
                            & "指定した税区分の施工日(" & Com06.Com06_DayFmt(strMinSEKOU) & ")より仕入日が古い日付になっているため、登録できません。" & vbCrLf _
                            & "（受注No＝" & P_SirHd.JYU_NO & vbCrLf _
                            & "  受注データNo＝" & P_SirHd.JDATA_NO & vbCrLf _
                            & "　受注明細SEQ＝" & rtypSirBd.JMEI_SEQ & vbCrLf _
                            & "　受注行No＝" & rtypSirBd.JLINE_NO & "）"
                Exit Try
            End If

            ' Unit price is re-derived only for the 110/120/130 and 111/121/131 codes. When the
            ' global flag allows it, the sales GENTANKA is used. Otherwise it comes by item class:
            ' Messon items take the tax-inclusive master price on DenUti slips and the exclusive
            ' one otherwise, lump rentals use GetSirTnk_Rental, and all other items use
            ' GetSirTnk_Hanbai. The remaining codes copy the sales unit price.
            Select Case rtypSirBd.DENKU_CD
                Case "110", "120", "130", "111", "121", "131"                              '素材
                    If (FK01.gunyUSE_GENKA_TO_TANKA = FKDef.genmKyokaKbn.Ari) Then '元単価を単価として採用するか
                        rtypSirBd.TANKA = PI_UriBd.GENTANKA
                    Else
                        Select Case rtypSirBd.HIN_SYU_BNR
                            Case FKDef.genmHinSyuBnr.Messon                                'Messon品
                                If P_SirHd.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then   '内税の場合は内単価を設定
                                    rtypSirBd.TANKA = rtypSirBd.Hin_MESSON_TNK_KOMI
                                Else                                                       '外税、内税以外の場合は外単価を設定
                                    rtypSirBd.TANKA = rtypSirBd.Hin_MESSON_TNK_NUKI
                                End If

                            Case FKDef.genmHinSyuBnr.Rent_Ikkatu           'レンタル一括品
                                FK08.GetSirTnk_Rental(PI_FK08SirTnkArgs, rtypSirBd.HIN_CD, rtypSirBd.TANKA)
                            Case Else
                                FK08.GetSirTnk_Hanbai(PI_FK08SirTnkArgs, rtypSirBd.HIN_CD, rtypSirBd.TANKA, FKDef.genmKakerituYouhi.NotNeed)
                        End Select
                    End If
                Case Else
                    rtypSirBd.TANKA = PI_UriBd.TANKA
            End Select
            rtypSirBd.SUR = PI_UriBd.SUR
            ' Amount is quantity times price rounded to 0 decimals by the header's KNG_HSU_FL. For
            ' example, 3 × 1250.5 = 3751.5 is rounded by that flag. For codes outside the first
            ' group, a zero price or zero quantity keeps the sales line's amount instead of
            ' producing 0.
            Select Case rtypSirBd.DENKU_CD
                Case "110", "120", "130", "111", "121", "131"
                    rtypSirBd.KIN = Com07.COM07_RoundDecimal(rtypSirBd.SUR * rtypSirBd.TANKA, 0, P_SirHd.KNG_HSU_FL, True)
                Case Else
                    If rtypSirBd.TANKA = 0 OrElse rtypSirBd.SUR = 0 Then
                        rtypSirBd.KIN = PI_UriBd.KIN '単価または数量が0の場合は売上明細の金額を設定
                    Else
                        rtypSirBd.KIN = Com07.COM07_RoundDecimal(rtypSirBd.SUR * rtypSirBd.TANKA, 0, P_SirHd.KNG_HSU_FL, True)
                    End If
            End Select
            ' On DenUti slips KIN is treated as tax-inclusive and split into ZEIOFF and ZEI. The
            ' three exclusive modes treat KIN as net. Any other mode carries no tax, so ZEIOFF
            ' equals KIN.
            Select Case P_SirHd.TAX_PROC_FL
                Case FKDef.genmTaxProcFl.DenUti                                                '伝票内税
                    Com07.COM07_CalcZeiOff(rtypSirBd.KIN, rtypSirBd.ZEIRIT, Com07.Com07_Zeikbn.Uti, P_SirHd.TAX_HSU_FL, rtypSirBd.ZEIOFF, rtypSirBd.ZEI)
                Case FKDef.genmTaxProcFl.SeiqSoto, FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto  '伝票外税
                    Com07.COM07_CalcZeiOff(rtypSirBd.KIN, rtypSirBd.ZEIRIT, Com07.Com07_Zeikbn.Soto, P_SirHd.TAX_HSU_FL, rtypSirBd.ZEIOFF, rtypSirBd.ZEI)
                Case Else
                    rtypSirBd.ZEIOFF = rtypSirBd.KIN
                    rtypSirBd.ZEI = 0
            End Select
            ' IKKATUZEI starts at 0 here; UpdateSirStruct sets it later for the line that absorbs
            ' the slip-level tax rounding.
            rtypSirBd.IKKATUZEI = 0
            rtypSirBd.INPMAN = FK01.gstrInpMan
            rtypSirBd.HENK_YMD_Min = ""
            rtypSirBd.HENK_YMD_Max = ""
            rtypSirBd.HENK_SUR_Total = 0
            rtypSirBd.KousinSiji = CLS_D31_Sir.enmKouSiji.Add


            '5. 合計額更新
            '------------------------------
            PO_BdTotal.LineCnt += 1
            ' These totals accumulate across calls, so the caller must start PO_BdTotal at zero
            ' before the first line of a slip.
            PO_BdTotal.KIN += rtypSirBd.KIN
            PO_BdTotal.ZEIOFF += rtypSirBd.ZEIOFF
            PO_BdTotal.ZEI += rtypSirBd.ZEI

            '6. 税率別合計更新
            '------------------------------
            AddToTotalByZeirit(rtypSirBd.KAZEI_CD, rtypSirBd.KAZEI_RM, PO_TotalByZeirit, rtypSirBd.ZEIRIT, rtypSirBd.KIN, rtypSirBd.ZEIOFF, rtypSirBd.ZEI)

            ' The line is a structure (Initialize is called on a variable that was set to
            ' Nothing), so Add stores a copy. Every field must be set before this point.
            P_SirHd.Bd.Add(rtypSirBd)

            intRtn = 0

        Catch ex As Exception
            ' The message records the exception text plus the class and method names; intRtn stays
            ' -255.
            Dim objCurMthod As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & objCurMthod.GetMethod().ReflectedType.ToString & ControlChars.CrLf _
                        & objCurMthod.GetMethod().Name
        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' Returns 0 with PO_Chokuso filled from the supplier's active destination with the highest
    ''' HINDO, with ties going to the lowest CHOKUSO_CD. It returns 15 with no message when the
    ''' adapter reports Inv, and -255 with a message for any other failure.
    ''' </summary>
    Private Function GetChokusosaki_HindoMax(ByVal PI_SirskCd As String, ByRef PO_Chokuso As FK02.gtypChokuso_Rec, ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer = -255
        Dim intCOM01Err As Com01Def.Com01Err
        Dim strSQL As String
        Dim ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""
            ' The output fields are blanked first, so callers see empty values on every non-zero
            ' return.
            PO_Chokuso.SIRSK_CD = ""
            PO_Chokuso.CHOKUSO_CD = ""
            PO_Chokuso.CHOKUSO_NM1 = ""
            PO_Chokuso.CHOKUSO_NM2 = ""
            PO_Chokuso.CHOKUSO_RM = ""
            PO_Chokuso.POST_NO = ""
            PO_Chokuso.ADR1 = ""
            PO_Chokuso.ADR2 = ""
            PO_Chokuso.TELNO = ""
            PO_Chokuso.JIGYOU_CD = ""

            '仕入先に対する直送先を直送先マスタから取得します
            strSQL = ""
            strSQL += "SELECT TOP 1"
            strSQL += " CS.SIRSK_CD, CS.CHOKUSO_CD,"
            strSQL += " CS.CHOKUSO_KM, CS.CHOKUSO_NM1, CS.CHOKUSO_NM2, CS.CHOKUSO_RM,"
            strSQL += " CS.POST_NO, CS.ADR1, CS.ADR2, CS.TELNO, CS.FAXNO,"
            strSQL += " CS.JIGYOU_CD "
            strSQL += "FROM"
            strSQL += " M34_CHOKUSOSAKI AS CS "
            strSQL += "WHERE"
            ' Single quotes are doubled because the values are placed directly inside SQL string
            ' literals.
            strSQL += " CS.SIRSK_CD = '" & Replace(Trim(PI_SirskCd), "'", "''") & "' AND"
            strSQL += " CS.SIYO_KBN = " & CInt(FKDef.genmSiyoKbn.SiyoOn) & " AND"
            strSQL += " CS.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            strSQL += "ORDER BY"
            ' TOP 1 together with this ordering makes the single returned row the most frequently
            ' used destination.
            strSQL += " CS.HINDO DESC, CS.CHOKUSO_CD ASC "

            ds = New DataSet
            intCOM01Err = FK01.gcnnMain.ExecuteAdapter(strSQL, ds, "")
            Select Case intCOM01Err
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    intRtn = 15
                    Exit Try
                Case Else
                    PO_ErrMsg = "直送先マスタの読み込みに失敗しました。"
                    Exit Try
            End Select

            ' Only the first row is read. The selected CHOKUSO_KM and FAXNO columns are not copied
            ' into the record.
            PO_Chokuso.SIRSK_CD = Trim(ds.Tables(0).Rows(0)("SIRSK_CD"))
            PO_Chokuso.CHOKUSO_CD = Trim(ds.Tables(0).Rows(0)("CHOKUSO_CD"))
            PO_Chokuso.CHOKUSO_NM1 = Trim(ds.Tables(0).Rows(0)("CHOKUSO_NM1"))
            PO_Chokuso.CHOKUSO_NM2 = Trim(ds.Tables(0).Rows(0)("CHOKUSO_NM2"))
            PO_Chokuso.CHOKUSO_RM = Trim(ds.Tables(0).Rows(0)("CHOKUSO_RM"))
            PO_Chokuso.POST_NO = Trim(ds.Tables(0).Rows(0)("POST_NO"))
            PO_Chokuso.ADR1 = Trim(ds.Tables(0).Rows(0)("ADR1"))
            PO_Chokuso.ADR2 = Trim(ds.Tables(0).Rows(0)("ADR2"))
            PO_Chokuso.TELNO = Trim(ds.Tables(0).Rows(0)("TELNO"))
            PO_Chokuso.JIGYOU_CD = Trim(ds.Tables(0).Rows(0)("JIGYOU_CD"))

            intRtn = 0

        Catch ex As Exception
            Dim objCurMthod As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                       & objCurMthod.GetMethod().ReflectedType.ToString & ControlChars.CrLf _
                       & objCurMthod.GetMethod().Name

        Finally
            ' Disposal errors are swallowed so that cleanup can never replace the return code or
            ' message set above.
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return intRtn

    End Function

    ''' <summary>
    ''' Must run after all detail lines have been added, since it matches the per-rate totals
    ''' against P_SirHd.Bd.
    ''' </summary>
    Private Function UpdateSirStruct(
        ByRef P_SirHd As CLS_D31_Sir.gtypSirHd,
        ByRef PO_TotalByZeirit As List(Of typTotalByZeirit),
        ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer = -255

        Dim strDenkuCd As String = ""

        Dim rtypSirBd As CLS_D31_Sir.gtypSirBd = Nothing
        ' Tax lines continue the sequence after the details but take their line number from the
        ' global TAX_LAST_LINE_NO. With 4 details and two taxed rates, the tax lines get sequences
        ' 5 and 6 and line numbers TAX_LAST_LINE_NO and TAX_LAST_LINE_NO + 1.
        Dim intSirEndNum As Integer = P_SirHd.Bd.Count + 1
        Dim intSirLineNum As Integer = FK01.gunyTAX_LAST_LINE_NO

        Try
            PO_ErrMsg = ""

            '２．消費税の内容
            '------------------------------
            Call CalcDenpyoZei(PO_TotalByZeirit, P_SirHd.TAX_PROC_FL, P_SirHd.TAX_HSU_FL, False)

            If P_SirHd.TAX_PROC_FL <> FKDef.genmTaxProcFl.Nasi _
                    AndAlso PO_TotalByZeirit.Count > 0 Then

                '仕入データの明細部の消費税を一括消費税分だけ更新する
                For i As Integer = 0 To PO_TotalByZeirit.Count - 1
                    For j As Integer = 0 To P_SirHd.Bd.Count - 1
                        rtypSirBd = P_SirHd.Bd(j)
                        If PO_TotalByZeirit(i).KAZEI_CD = rtypSirBd.KAZEI_CD AndAlso
                                PO_TotalByZeirit(i).ZEIRIT = rtypSirBd.ZEIRIT Then
                            If P_SirHd.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                                rtypSirBd.ZEIOFF -= PO_TotalByZeirit(i).HasuuZei
                                rtypSirBd.ZEI += PO_TotalByZeirit(i).HasuuZei
                                rtypSirBd.IKKATUZEI = PO_TotalByZeirit(i).IKKATUZEI
                            Else
                                rtypSirBd.ZEI += PO_TotalByZeirit(i).HasuuZei
                            End If
                            ' The list indexer returned a copy of the structure, so the edited
                            ' value must be written back or the change is lost.
                            P_SirHd.Bd(j) = rtypSirBd
                            Exit For
                        End If
                    Next
                Next
            End If

            '消費税明細の伝区を決める
            Select Case P_SirHd.GENKAKE_FL
                ' The tax-line code follows the same GENKAKE_FL split as the detail codes: Cash
                ' gives 975, Mae gives 985, anything else gives 965.
                Case FKDef.genmGenKakeFl.Cash
                    strDenkuCd = "975"
                Case FKDef.genmGenKakeFl.Mae
                    strDenkuCd = "985"
                Case Else
                    strDenkuCd = "965"
            End Select

            ' Only DenSoto and DenMeisaiSoto get separate tax lines. SeiqSoto and DenUti slips
            ' keep their tax on the detail lines only.
            If P_SirHd.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto OrElse P_SirHd.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto Then

                If PO_TotalByZeirit.Count > 0 Then

                    For i As Integer = 0 To PO_TotalByZeirit.Count - 1

                        ' Groups with a zero rate produce no tax line.
                        If PO_TotalByZeirit(i).ZEIRIT <> 0 Then
                            ' The variable last held a copied detail line from the loop above, so
                            ' it is initialised before the tax line is filled. The first
                            ' qualifying group uses the starting numbers, and each later group
                            ' that produces a line adds one to both.
                            rtypSirBd.Initialize()
                            '伝票に書き込む
                            If i <> 0 Then
                                intSirEndNum += 1
                                intSirLineNum += 1
                            End If
                            rtypSirBd.MEI_SEQ = intSirEndNum
                            rtypSirBd.LINE_NO = intSirLineNum
                            rtypSirBd.DENKU_CD = strDenkuCd
                            rtypSirBd.HIN_CD = FK01.gunyZEI_CD
                            rtypSirBd.HIN_NM1 = C_DENPYOUZEI_HINMEI
                            rtypSirBd.HIN_SYU_CD = TaxItemCategoryCode
                            rtypSirBd.KAZEI_CD = PO_TotalByZeirit(i).KAZEI_CD
                            rtypSirBd.ZEIRIT = PO_TotalByZeirit(i).ZEIRIT
                            ' IKKATUZEI is the only amount field set on the tax line, taken from
                            ' its rate group.
                            rtypSirBd.IKKATUZEI = PO_TotalByZeirit(i).IKKATUZEI
                            rtypSirBd.INPMAN = FK01.gstrInpMan
                            rtypSirBd.KousinSiji = CLS_D31_Sir.enmKouSiji.Add
                            P_SirHd.Bd.Add(rtypSirBd)
                        End If

                    Next

                End If

            End If

            intRtn = 0

        Catch ex As Exception
            Dim objCurMthod As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & objCurMthod.GetMethod().ReflectedType.ToString & ControlChars.CrLf _
                        & objCurMthod.GetMethod().Name
        End Try

        Return intRtn

    End Function

    '''------------------------------------------------------------------
    ''' <summary>
    '''   仕入ヘッダー一覧の伝票を順に登録します</summary>
    ''' <param name="PI_frmSyori">
    '''   処理表示コントロールへのポインタ</param>
    ''' <param name="PI_MntYmd">
    '''   処理年月</param>
    ''' <param name="PO_ErrMsg">
    '''   処理失敗時の理由表示メッセージ格納用</param>
    ''' <returns>
    '''    処理結果コード</returns>
    '''------------------------------------------------------------------
    Private Function InsertSirDataFromList(
            ByRef PI_frmSyori As FRM_COM09_001,
            ByVal PI_MntYmd As String,
            ByRef PO_ErrMsg As String,
            ByRef PO_SaiWrnMsg As String) As Integer

        Dim intRtn As Integer = -255
        Dim intResult As Integer

        Try
            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""

            ' Progress starts at 0 of the pending header count and advances by one after each
            ' successful insert.
            PI_frmSyori.ShowProgress(3, 0, _pendingHeaders.Count)

            For i As Integer = 0 To _pendingHeaders.Count - 1

                ' Headers are inserted one at a time in list order. Results -150 and -100 are
                ' returned as they stand, and 0 moves on to the next header. Any other result
                ' stops with -255, keeping whatever message the service wrote. Headers already
                ' inserted before a stop are not revisited here.
                intResult = PurchaseSlipService.InsertOneDenpyo(_pendingHeaders(i), PI_MntYmd, False, PO_ErrMsg, PO_SaiWrnMsg, True)
                Select Case intResult
                    Case -150, -100
                        intRtn = intResult
                        Exit Try
                    Case 0
                    Case Else
                        Exit Try
                End Select
                PI_frmSyori.ShowProgress(3, i + 1, _pendingHeaders.Count)
                ' DoEvents lets the progress form repaint and register a Cancel click. Cancel is
                ' checked only between headers, so the current header always finishes first; a
                ' cancel then returns 100.
                Application.DoEvents()

                If PI_frmSyori.CancelClicked Then
                    intRtn = 100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If

            Next i

            ' An empty pending list skips the loop and returns 0 immediately.
            intRtn = 0

        Catch ex As Exception
            Dim objCurMthod As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                            & objCurMthod.GetMethod().ReflectedType.ToString & ControlChars.CrLf _
                            & objCurMthod.GetMethod().Name

        End Try

        Return intRtn

    End Function

End Module
