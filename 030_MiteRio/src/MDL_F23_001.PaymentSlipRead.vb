' Turns the payment-side journal work table into journal records and appends them to the shared
' array g_ShaSiwake. ReadWkData_Sha_1_Denpyo reads work rows summed per slip and subject, joined
' with the company's posting settings. It walks them in slip order and fills one record per row.
' After each slip it may add one unpaid-amount record through SetMiharaiSiwake_Sha_1_Denpyo. Both
' methods build blank summaries from g_nShaTekiyou, so that field and g_ShaSiwake must be set
' before the read is called.
Imports GrapeCity.Win.Editors.Fields
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Module MDL_F23_001

    ''' <summary>
    ''' Output array shared with the caller. The read appends after its current last element, so it
    ''' must already be allocated; an empty array gives a start index of -1.
    ''' </summary>
    Public g_ShaSiwake() As gtypSiwakeRec

    ''' <summary>
    ''' Chooses how a blank summary is built: supplier code, supplier short name, or the two
    ''' summary-name fields joined. Any other value leaves the summary empty.
    ''' </summary>
    Public g_nShaTekiyou As genmTekiyou


    ''' <summary>
    ''' Returns 0 on success, 15 when the query finds no rows, -100 when the user cancels, and -255
    ''' on a read failure or exception, with PO_ErrMsg set. When PI_IsAkaTenki is true, the read
    ''' takes non-Tenki rows with every amount negated. The two optional subject codes are used only
    ''' on the unpaid records.
    ''' </summary>
    Private Function ReadWkData_Sha_1_Denpyo(ByRef PI_frmSyori As FRM_COM09_001,
                                             ByVal PI_IsAkaTenki As Boolean,
                                             ByRef PO_ErrMsg As String,
                                             Optional PI_MiharaiKariKmk As String = "",
                                             Optional PI_MiharaiKasiKmk As String = "") As Integer

        'ワークの読み込み
        ReadWkData_Sha_1_Denpyo = -255

        Dim Sql As String
        Dim RdDs As DataSet = Nothing
        Dim Rd As DataRow
        Dim RdCnt As Integer

        ' Index of the last filled element. Each new record first increments it and then grows the
        ' array with ReDim Preserve, which keeps the earlier records.
        Dim rec As Integer = g_ShaSiwake.Length - 1
        ' Records written for the current slip, counting its unpaid record if one is added.
        Dim cnt As Integer = 0
        ' Running MIHA_KIN total of the current slip, which becomes the amount of its unpaid
        ' record.
        Dim mihariKin As Decimal = 0
        Dim liGrpKey As typGrpKey = Nothing
        ' True only while the first row of a slip is written, so that row alone gets DENPYO_FL
        ' "*".
        Dim liSelect As Boolean
        Dim blnGyakuSiwakeFlg As Boolean
        Dim liBukaTorisk As String = ""
        Dim kbn As Com01Def.Com01Err

        Try

            '初期化
            PO_ErrMsg = ""


            Sql = ""
            Sql = Sql & "SELECT "
            Sql = Sql & " WK.* "
            Sql = Sql & "FROM "
            ' The inner query sums work rows per slip, subject, classification and posting
            ' settings, so each group becomes one record. MIN(LINE_NO) keeps the slip's original
            ' line order for the outer ORDER BY.
            Sql = Sql & " ("
            Sql = Sql & "SELECT "
            Sql = Sql & " SW.DATA_NO, "
            Sql = Sql & " SW.DEN_YMD, "
            Sql = Sql & " SW.TEKI_NM1, "
            Sql = Sql & " SW.TEKI_NM2, "
            Sql = Sql & " SW.DEN_NO, "
            Sql = Sql & " SW.SIRSK_CD, "
            Sql = Sql & " SW.M42_SIRSK_RM, "
            Sql = Sql & " SW.M42_BUGYO_TORISK, "
            Sql = Sql & " SW.M28_BUGYO_BMN, "
            Sql = Sql & " SW.DENKU_CD, "
            Sql = Sql & " SW.DENKU_RM, "
            Sql = Sql & " SW.KNG_FUGO, "
            Sql = Sql & " SW.M24_BUGYO_HJO, "
            Sql = Sql & " MAX(SW.TEG_NO) AS TEG_NO, "
            Sql = Sql & " MAX(SW.TEG_YMD) AS TEG_YMD, "
            Sql = Sql & " SW.KARI_KMK, "
            Sql = Sql & " SW.KASI_KMK, "
            Sql = Sql & " BSM.KARI_BMN_FL AS C83_KARI_BMN_FL, "
            Sql = Sql & " BSM.KARI_BMN AS C83_KARI_BMN, "
            Sql = Sql & " BSM.KARI_HJO_FL AS C83_KARI_HJO_FL, "
            Sql = Sql & " BSM.KARI_TORISK_KBN AS C83_KARI_TORISK_KBN, "
            Sql = Sql & " BSM.KASI_BMN_FL AS C83_KASI_BMN_FL, "
            Sql = Sql & " BSM.KASI_BMN AS C83_KASI_BMN, "
            Sql = Sql & " BSM.KASI_HJO_FL AS C83_KASI_HJO_FL, "
            Sql = Sql & " BSM.KASI_TORISK_KBN AS C83_KASI_TORISK_KBN, "
            Sql = Sql & " BSM.TEKIYOU AS C83_TEKIYOU, "
            Sql = Sql & " BSM.FUSEN_COLOR AS C83_FUSEN_COLOR, "
            Sql = Sql & " BSM.FUSEN_MOJI AS C83_FUSEN_MOJI, "
            Sql = Sql & " MIN(SW.LINE_NO) AS MIN_LINE_NO, "

            ' Reversal mode negates all four sums; for example, a KIN total of 1200 is read as
            ' -1200, so every record it produces carries the opposite sign.
            If PI_IsAkaTenki = True Then
                Sql = Sql & " SUM(SW.KIN) * -1 AS KIN, "
                Sql = Sql & " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                Sql = Sql & " SUM(SW.ZEI) * -1 AS ZEI, "
                Sql = Sql & " SUM(SW.MIHA_KIN) * -1 AS MIHA_KIN "
            Else
                Sql = Sql & " SUM(SW.KIN) AS KIN, "
                Sql = Sql & " SUM(SW.ZEIOFF) AS ZEIOFF, "
                Sql = Sql & " SUM(SW.ZEI) AS ZEI, "
                Sql = Sql & " SUM(SW.MIHA_KIN) AS MIHA_KIN "
            End If

            Sql = Sql & "FROM "
            Sql = Sql & " WF23_SIWAKE_SHA AS SW "
            Sql = Sql & " INNER JOIN C83_BUGYO AS BSM ON "
            Sql = Sql & "  (SW.DENKU_CD = BSM.DENKU_CD AND "
            ' Single quotes in the company code are doubled so the value stays inside the SQL
            ' string literal.
            Sql = Sql & "   BSM.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            Sql = Sql & "   BSM.TENKI_KBN = " & genmTenkiKbn.Denpyo & ") "
            Sql = Sql & "WHERE "

            ' Reversal mode reads every row whose DATA_KBN is not Tenki; normal mode reads only
            ' Tenki rows.
            If PI_IsAkaTenki = True Then
                Sql = Sql & " SW.DATA_KBN <> " & enmDataKbn.Tenki & " "
            Else
                Sql = Sql & " SW.DATA_KBN = " & enmDataKbn.Tenki & " "
            End If

            Sql = Sql & "GROUP BY "
            Sql = Sql & " SW.DATA_NO, "
            Sql = Sql & " SW.DEN_YMD, "
            Sql = Sql & " SW.TEKI_NM1, "
            Sql = Sql & " SW.TEKI_NM2, "
            Sql = Sql & " SW.DEN_NO, "
            Sql = Sql & " SW.SIRSK_CD, "
            Sql = Sql & " SW.M42_SIRSK_RM, "
            Sql = Sql & " SW.M42_BUGYO_TORISK, "
            Sql = Sql & " SW.M28_BUGYO_BMN, "
            Sql = Sql & " SW.DENKU_CD, "
            Sql = Sql & " SW.DENKU_RM, "
            Sql = Sql & " SW.KNG_FUGO, "
            Sql = Sql & " SW.M24_BUGYO_HJO, "
            Sql = Sql & " SW.KARI_KMK, "
            Sql = Sql & " SW.KASI_KMK, "
            Sql = Sql & " BSM.KARI_BMN_FL, "
            Sql = Sql & " BSM.KARI_BMN, "
            Sql = Sql & " BSM.KARI_HJO_FL, "
            Sql = Sql & " BSM.KARI_TORISK_KBN, "
            Sql = Sql & " BSM.KASI_BMN_FL, "
            Sql = Sql & " BSM.KASI_BMN, "
            Sql = Sql & " BSM.KASI_HJO_FL, "
            Sql = Sql & " BSM.KASI_TORISK_KBN, "
            Sql = Sql & " BSM.TEKIYOU, "
            Sql = Sql & " BSM.FUSEN_COLOR, "
            Sql = Sql & " BSM.FUSEN_MOJI "
            Sql = Sql & ") AS WK "
            Sql = Sql & "WHERE "
            ' Drops groups whose amount, tax-excluded amount and tax all sum to zero. Their
            ' MIHA_KIN is dropped with them and never reaches the unpaid total.
            Sql = Sql & " NOT (WK.KIN = 0 AND WK.ZEIOFF = 0 AND WK.ZEI = 0) "
            Sql = Sql & "ORDER BY "
            ' Sorting by date and DATA_NO keeps the rows of one slip adjacent, which the
            ' slip-change test in the loop relies on.
            Sql = Sql & " WK.DEN_YMD, WK.DATA_NO, WK.MIN_LINE_NO, WK.KARI_KMK, WK.DENKU_CD "


            RdDs = New DataSet
            kbn = gcnnMain.ExecuteAdapter(Sql, RdDs, "")

            ' Com01Err.Inv means no matching rows and returns 15. Any other nonzero code leaves
            ' the result at -255 with a message.
            If kbn <> 0 Then
                If kbn = Com01Def.Com01Err.Inv Then
                    ReadWkData_Sha_1_Denpyo = 15  '該当データなし
                    Exit Try
                Else
                    PO_ErrMsg = "奉行仕訳ワーク(支払)の読み込みに失敗しました。"
                    Exit Try
                End If
            End If

            ' Sentinel value, so the first row read always counts as the start of a new slip.
            liGrpKey.DATA_NO = -32768


            liSelect = False

            For RdCnt = 0 To RdDs.Tables(0).Rows.Count - 1

                Rd = RdDs.Tables(0).Rows(RdCnt)


                '行が変わった時


                '伝票が変わった時

                If CType(Rd.Item("DATA_NO"), Integer) <> liGrpKey.DATA_NO Then

                    '1行目以外

                    If cnt > 0 Then

                        '未払金額が０円の場合は未払仕訳は行わない
                        If mihariKin <> 0 AndAlso gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                            ' Closes the previous slip. When its unpaid total is nonzero and the
                            ' unpaid option is on, one extra record is added; for example, rows
                            ' with MIHA_KIN 1000 and 500 give an unpaid record of 1500.
                            rec = rec + 1
                            ReDim Preserve g_ShaSiwake(rec)
                            '未払データ数
                            cnt = cnt + 1

                            ' The supplier's partner code is used on both the debit and credit
                            ' side of the unpaid record.
                            liBukaTorisk = liGrpKey.SIRSK_BUGYO_TORISK
                            SetMiharaiSiwake_Sha_1_Denpyo(g_ShaSiwake(rec), liGrpKey, PI_MiharaiKariKmk, liBukaTorisk, PI_MiharaiKasiKmk, liBukaTorisk, mihariKin)

                        Else
                            ' With no unpaid record, the slip's last record keeps "*" only when it
                            ' is also the slip's first row.
                            If cnt = 1 Then
                                g_ShaSiwake(rec).DENPYO_FL = "*"
                            Else
                                g_ShaSiwake(rec).DENPYO_FL = " "
                            End If
                        End If
                    End If

                    liSelect = True

                    'キーセット
                    liGrpKey.DATA_NO = CType(Rd.Item("DATA_NO"), Integer)
                    ' The slip number is left-padded with spaces to gunyBUGYO_I_KETA_DEN_NO
                    ' characters; with a width of 6, "123" becomes "   123".
                    liGrpKey.DEN_NO = CType(Rd.Item("DEN_NO"), String).PadLeft(gunyBUGYO_I_KETA_DEN_NO)
                    liGrpKey.DEN_YMD = CType(Rd.Item("DEN_YMD"), String).Trim
                    liGrpKey.TEKI_NM1 = CType(Rd.Item("TEKI_NM1"), String).Trim
                    liGrpKey.TEKI_NM2 = CType(Rd.Item("TEKI_NM2"), String).Trim
                    liGrpKey.TORISK_CD = CType(Rd.Item("SIRSK_CD"), String).Trim
                    liGrpKey.TORISK_RM = CType(Rd.Item("M42_SIRSK_RM"), String).Trim
                    ' The customer partner code is cleared; on this payment side only the supplier
                    ' code is filled.
                    liGrpKey.TOKSK_BUGYO_TORISK = ""
                    liGrpKey.SIRSK_BUGYO_TORISK = CType(Rd.Item("M42_BUGYO_TORISK"), String).Trim
                    liGrpKey.BUKA_BUGYO_BMN = CType(Rd.Item("M28_BUGYO_BMN"), String).Trim

                    ' Starts the count and the unpaid total afresh for the new slip.
                    cnt = 0
                    mihariKin = 0

                End If


                '逆仕訳フラグが'-1'の場合は、フラグ設定する
                If CType(Rd.Item("KNG_FUGO"), Integer) = -1 Then
                    ' A KNG_FUGO of -1 marks the row for reversal once its record is filled.
                    blnGyakuSiwakeFlg = True
                Else
                    blnGyakuSiwakeFlg = False
                End If


                ' One record per query row, appended after any earlier records.
                rec = rec + 1

                ReDim Preserve g_ShaSiwake(rec)

                '未払データ数
                cnt = cnt + 1

                ' In reversal mode the negated MIHA_KIN is added, so the unpaid record is negative
                ' too.
                mihariKin = mihariKin + CType(Rd.Item("MIHA_KIN"), Decimal)

                With g_ShaSiwake(rec)

                    '仕訳伝票フラグ
                    If liSelect = True Then
                        .DENPYO_FL = "*"
                    Else
                        .DENPYO_FL = " "
                    End If

                    .DATA_NO = liGrpKey.DATA_NO    'データ番号
                    .DENPYO_YMD = liGrpKey.DEN_YMD    '伝票日付
                    .DENPYO_NO = liGrpKey.DEN_NO    '伝票NO


                    '仮科目
                    .KARI_KMK = CType(Rd.Item("KARI_KMK"), String).Trim

                    '仮方部署
                    Dim Denkucd As String
                    ' When the debit flag is 1, DENKU_CD "311" takes the branch code from the row,
                    ' and any other code takes the supplier partner code.
                    If CType(Rd.Item("C83_KARI_HJO_FL"), Integer) = 1 Then
                        Denkucd = CType(Rd.Item("DENKU_CD"), String).Trim

                        Select Case Denkucd
                            Case "311"
                                .KARI_HJO = CType(Rd.Item("M24_BUGYO_HJO"), String).Trim
                            Case Else
                                .KARI_HJO = Trim(liGrpKey.SIRSK_BUGYO_TORISK)
                        End Select

                    Else
                        .KARI_HJO = ""
                    End If

                    '仮部門
                    If CType(Rd.Item("C83_KARI_BMN_FL"), Integer) = 1 Then
                        ' Flag 1 takes the department from the slip; otherwise the fixed
                        ' department from the posting settings is used.
                        .KARI_BMN = liGrpKey.BUKA_BUGYO_BMN

                    Else
                        .KARI_BMN = CType(Rd.Item("C83_KARI_BMN"), String).Trim
                    End If

                    '仮金額
                    .KARI_GAK = CType(Rd.Item("KIN"), Decimal)

                    '仮消費税額
                    .KARI_ZEI = 0

                    '仮消費税計算
                    .KARI_ZEIKEISAN = "1"

                    '仮消費税区分
                    .KARI_ZEIKBN = "    "

                    '仮消費税種別
                    .KARI_ZEISYUBETSU = ""

                    '仮消費税率
                    .KARI_ZEIRIT = ""

                    '仮取引先
                    Dim wKariTorisk As FKDef.genmBubyoIToriskKbn = CType(Rd.Item("C83_KARI_TORISK_KBN"), Integer)

                    ' Only the supplier kind fills the debit partner; every other kind leaves it
                    ' blank.
                    Select Case wKariTorisk
                        Case FKDef.genmBubyoIToriskKbn.Sirsk
                            .KARI_TORISK = liGrpKey.SIRSK_BUGYO_TORISK
                        Case Else
                            .KARI_TORISK = ""
                    End Select


                    '貸科目
                    .KASI_KMK = CType(Rd.Item("KASI_KMK"), String).Trim

                    '貸方部署
                    If CType(Rd.Item("C83_KASI_HJO_FL"), Integer) = 1 Then
                        ' The credit side takes the branch code straight from the row, with no
                        ' DENKU_CD exception.
                        .KASI_HJO = CType(Rd.Item("M24_BUGYO_HJO"), String).Trim
                    Else
                        .KASI_HJO = ""
                    End If

                    '貸部門
                    If CType(Rd.Item("C83_KASI_BMN_FL"), Integer) = 1 Then
                        .KASI_BMN = liGrpKey.BUKA_BUGYO_BMN
                    Else
                        .KASI_BMN = CType(Rd.Item("C83_KASI_BMN"), String).Trim
                    End If

                    '貸金額
                    .KASI_GAK = CType(Rd.Item("KIN"), Decimal)

                    '貸消費税額
                    Denkucd = CType(Rd.Item("DENKU_CD"), String).Trim
                    ' Only these classification codes carry tax, on the credit side with ZEIKEISAN
                    ' "2". All others get tax 0 and "1", and both sides always carry the same KIN.
                    Select Case Denkucd
                        Case "311", "317", "318", "381", "387"
                            .KASI_ZEI = CType(Rd.Item("ZEI"), Decimal)
                            .KASI_ZEIKEISAN = "2"
                        Case Else
                            .KASI_ZEI = 0
                            .KASI_ZEIKEISAN = "1"
                    End Select

                    '貸消費税区分
                    .KASI_ZEIKBN = "    "

                    '貸消費税種別
                    .KASI_ZEISYUBETSU = ""

                    '貸消費税率
                    .KASI_ZEIRIT = ""

                    '貸取引先
                    Dim wKasiTorisk As FKDef.genmBubyoIToriskKbn = CType(Rd.Item("C83_KASI_TORISK_KBN"), Integer)
                    Select Case wKasiTorisk
                        Case FKDef.genmBubyoIToriskKbn.Sirsk
                            .KASI_TORISK = liGrpKey.SIRSK_BUGYO_TORISK
                        Case Else
                            .KASI_TORISK = ""
                    End Select


                    '摘要
                    .TEKIYOU = CType(Rd.Item("C83_TEKIYOU"), String).Trim

                    ' The fixed summary from the settings wins; a blank one is built instead. For
                    ' example, supplier code "A01", padded slip "   123" and DATA_NO 45 give "A01
                    ' 123(45)".
                    If .TEKIYOU = "" Then
                        Select Case g_nShaTekiyou
                            Case genmTekiyou.ToriskCd
                                .TEKIYOU = Trim(liGrpKey.TORISK_CD) & " " & liGrpKey.DEN_NO & "(" & liGrpKey.DATA_NO & ")"
                            Case genmTekiyou.ToriskRm
                                .TEKIYOU = Trim(liGrpKey.TORISK_RM) & " " & liGrpKey.DEN_NO & "(" & liGrpKey.DATA_NO & ")"
                            Case genmTekiyou.TekiNm
                                .TEKIYOU = Trim(liGrpKey.TEKI_NM1) & Trim(liGrpKey.TEKI_NM2)
                            Case Else
                                .TEKIYOU = ""
                        End Select
                    Else
                        'なし
                    End If

                    ''付箋色
                    .FUSEN_COLOR = CType(Rd.Item("C83_FUSEN_COLOR"), Integer)
                    ''付箋文字
                    .FUSEN_MOJI = CType(Rd.Item("C83_FUSEN_MOJI"), String).Trim

                    ''逆仕訳フラグ
                    .GyakuSiwakeFlg = blnGyakuSiwakeFlg

                    ' GyakuSiwake runs only after every field is filled, so it works on the
                    ' finished record.
                    If g_ShaSiwake(rec).GyakuSiwakeFlg Then
                        Call GyakuSiwake(g_ShaSiwake(rec))
                    End If

                End With

                ' Later rows of the same slip get DENPYO_FL " ".
                liSelect = False

                ' Progress is added to the step's starting value; with 4 rows, the first row adds
                ' 25 and the last adds 100.
                PI_frmSyori.ShowProgress( _
                    m_Step_ReadWk.StepNo, _
                    m_Step_ReadWk.PbrVal + _
                        CInt(((RdCnt + 1) * 100) / RdDs.Tables(0).Rows.Count), m_Step_ReadWk.PbrMax)
                ' Lets the form process clicks so that CancelClicked can change during the loop.
                System.Windows.Forms.Application.DoEvents()

                ' On cancel, records already appended stay in g_ShaSiwake, and the current slip
                ' gets no unpaid record.
                If PI_frmSyori.CancelClicked = True Then
                    ReadWkData_Sha_1_Denpyo = -100    'キャンセル
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If

            Next RdCnt

            '未払金額が０円の場合は未払仕訳は行わない
            If cnt > 0 Then

                ' The last slip has no following slip change, so it is closed here with the same
                ' rule as inside the loop.
                If mihariKin <> 0 AndAlso gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then

                    rec = rec + 1
                    ReDim Preserve g_ShaSiwake(rec)
                    '未払データ数
                    cnt = cnt + 1

                    liBukaTorisk = liGrpKey.SIRSK_BUGYO_TORISK
                    SetMiharaiSiwake_Sha_1_Denpyo(g_ShaSiwake(rec), liGrpKey, PI_MiharaiKariKmk, liBukaTorisk, PI_MiharaiKasiKmk, liBukaTorisk, mihariKin)

                Else
                    If cnt = 1 Then
                        g_ShaSiwake(rec).DENPYO_FL = "*"
                    Else
                        g_ShaSiwake(rec).DENPYO_FL = " "
                    End If
                End If

            End If

            ReadWkData_Sha_1_Denpyo = 0           '正常終了

            'Catch ************************************************************************
        Catch ex As Exception
            ' Frame 0 of a trace taken here is this method, so the message names its declaring
            ' type and method.
            Dim MyStackTrace As New StackTrace
            Dim MyStackFrame As StackFrame
            MyStackFrame = MyStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                                        MyStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                                        MyStackFrame.GetMethod.Name

            'Finally **********************************************************************
        Finally
            Try
                ' Errors while releasing the data set are ignored so they cannot replace the
                ' method's result.
                If Not RdDs Is Nothing Then
                    RdDs.Dispose()
                    RdDs = Nothing
                End If
            Catch ex As Exception
            End Try

            ' The step always advances by 100, including on cancel or error, and the display is
            ' refreshed.
            m_Step_ReadWk.PbrVal = m_Step_ReadWk.PbrVal + 100
            PI_frmSyori.ShowProgress( _
                m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)

        End Try
    End Function


    ''' <summary>
    ''' Fills one unpaid-amount record for a slip. The same amount goes on both sides, using the
    ''' given subjects and partners. Branch, department and tax stay empty, the summary follows
    ''' g_nShaTekiyou without the fixed settings text, and the note colour is 0.
    ''' </summary>
    Private Sub SetMiharaiSiwake_Sha_1_Denpyo(ByRef P_ShaSiwake As gtypSiwakeRec,
                                              ByRef PI_GrpKey As typGrpKey,
                                              ByVal PI_MiharaiKariKmk As String,
                                              ByVal PI_MiharaiKariTorisk As String,
                                              ByVal PI_MiharaiKasiKmk As String,
                                              ByVal PI_MiharaiKasiTorisk As String,
                                              ByVal PI_MihaKin As Decimal)

        ' An unpaid record always follows the slip's own rows, so it is never marked as the slip's
        ' first record.
        P_ShaSiwake.DENPYO_FL = " "
        P_ShaSiwake.DATA_NO = PI_GrpKey.DATA_NO    'データ番号
        P_ShaSiwake.DENPYO_YMD = PI_GrpKey.DEN_YMD    '伝票日付
        P_ShaSiwake.DENPYO_NO = PI_GrpKey.DEN_NO    '伝票NO

        '仮科目
        P_ShaSiwake.KARI_KMK = PI_MiharaiKariKmk
        '仮方部署
        P_ShaSiwake.KARI_HJO = ""
        '仮部門
        P_ShaSiwake.KARI_BMN = ""
        '仮金額
        P_ShaSiwake.KARI_GAK = PI_MihaKin
        '仮消費税額
        P_ShaSiwake.KARI_ZEI = 0
        '仮消費税計算
        P_ShaSiwake.KARI_ZEIKEISAN = "1"
        '仮消費税区分
        P_ShaSiwake.KARI_ZEIKBN = "    "
        '仮消費税種別
        P_ShaSiwake.KARI_ZEISYUBETSU = ""
        '仮消費税率
        P_ShaSiwake.KARI_ZEIRIT = ""
        '仮取引先
        P_ShaSiwake.KARI_TORISK = PI_MiharaiKariTorisk


        '貸科目
        P_ShaSiwake.KASI_KMK = PI_MiharaiKasiKmk
        '貸方部署
        P_ShaSiwake.KASI_HJO = ""
        '貸部門
        P_ShaSiwake.KASI_BMN = ""
        '貸金額
        P_ShaSiwake.KASI_GAK = PI_MihaKin
        '貸消費税
        P_ShaSiwake.KASI_ZEI = 0
        '貸消費税計算
        P_ShaSiwake.KASI_ZEIKEISAN = "1"
        '貸消費税区分
        P_ShaSiwake.KASI_ZEIKBN = "    "
        '貸消費税種別
        P_ShaSiwake.KASI_ZEISYUBETSU = ""
        '貸消費税率
        P_ShaSiwake.KASI_ZEIRIT = ""
        '貸取引先
        P_ShaSiwake.KASI_TORISK = PI_MiharaiKasiTorisk

        '摘要
        Select Case g_nShaTekiyou
            ' This is the same summary format used for blank summaries in the read, so the unpaid
            ' record matches its slip's rows.
            Case genmTekiyou.ToriskCd
                P_ShaSiwake.TEKIYOU = Trim(PI_GrpKey.TORISK_CD) & " " & PI_GrpKey.DEN_NO & "(" & PI_GrpKey.DATA_NO & ")"
            Case genmTekiyou.ToriskRm
                P_ShaSiwake.TEKIYOU = Trim(PI_GrpKey.TORISK_RM) & " " & PI_GrpKey.DEN_NO & "(" & PI_GrpKey.DATA_NO & ")"
            Case genmTekiyou.TekiNm
                P_ShaSiwake.TEKIYOU = Trim(PI_GrpKey.TEKI_NM1) & Trim(PI_GrpKey.TEKI_NM2)
            Case Else
                P_ShaSiwake.TEKIYOU = ""
        End Select

        ''付箋色
        P_ShaSiwake.FUSEN_COLOR = 0
        ''付箋文字
        P_ShaSiwake.FUSEN_MOJI = ""

    End Sub

End Module
