' Checks stock levels and prepares the slip in m_UriNew for saving: it numbers body lines, links
' set lines, spreads per-rate tax remainders, builds or reuses tax lines, and marks lines dropped
' since load for deletion. It also collects the purchase slips to process alongside, into
' m_DoujiSir_Edit, m_DoujiSir_New and m_DoujiSir_New_HtuRelay, and swaps line tax for the lump-sum
' tax. The methods share state in m_UriNew, m_UriOld (the slip as loaded), m_TaxLineOldData and
' g_TotalByZeirit, and the dedup arrays leave index 0 unused. Most methods return 0 on success and
' -255 on failure, with the message in PO_ErrMsg; a few return positive status codes.
Imports System.Text

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Returns 0 when the stock is within range or already checked, 100 below minimum, 200 above
    ''' maximum, and -255 on failure. Codes 100 and 200 come with a display message.
    ''' </summary>
    Private Function ZaikoCheck(PI_SoukoCd As String, PI_SoukoRm As String, PI_HinCd As String,
                                ByRef PO_ErrMsg As String) As Integer

        Dim subRet As Integer
        Dim retValue As Integer = -255
        Dim strFmtSaiZan As String   '2011.04.26 追加
        Dim zaikoPrm As typGenZaiko  '2011.04.26 追加

        Try
            PO_ErrMsg = ""

            'ｽﾍﾟｰｽを取り除く
            PI_SoukoCd = Trim(PI_SoukoCd)
            PI_SoukoRm = Trim(PI_SoukoRm)
            PI_HinCd = Trim(PI_HinCd)

            Dim i As Integer
            ' Index 0 is not searched. A pair is matched on warehouse code and item code only, so
            ' it is checked at most once per list lifetime and later calls return 0.
            For i = 1 To m_ZaikoChecked.Length - 1

                If m_ZaikoChecked(i).SOUKO_CD = PI_SoukoCd AndAlso m_ZaikoChecked(i).HIN_CD = PI_HinCd Then
                    retValue = 0
                    Return retValue
                End If
            Next
            '一覧に追加
            i = m_ZaikoChecked.Length
            ' The pair is recorded before the stock is calculated, so a later call for the same
            ' pair returns 0 even when this calculation fails.
            ReDim Preserve m_ZaikoChecked(i)
            With m_ZaikoChecked(i)
                .SOUKO_CD = PI_SoukoCd
                .SOUKO_RM = PI_SoukoRm
                .HIN_CD = PI_HinCd
            End With

            '在庫チェック
            subRet = CalcGenZaiko(PI_SoukoCd, PI_HinCd, m_KjnDate.ZaikoKjnYmd, zaikoPrm, PO_ErrMsg) '2011.04.26 引数追加

            ' 0 means stock data was found and is range-checked. -1 means no data and ends as 0.
            ' -255 is passed back as failure.
            Select Case subRet
                Case 0

                    ' The current quantity is formatted once and reused by both messages.
                    strFmtSaiZan = Format(zaikoPrm.JituSur, gstrFmtSurSyosuDisp)  '2011.04.26 追加
                    'データが見つかった場合
                    If zaikoPrm.SaiteiZai > zaikoPrm.JituSur Then
                        '最低在庫
                        retValue = 100
                        PO_ErrMsg = "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & " の商品の最新実在庫数量が、" & vbCrLf & _
                                    "最低在庫を割り込んでいます。" & vbCrLf & _
                                    "（最新実在庫数量＝ " & strFmtSaiZan & " ）"
                        Return retValue
                    End If

                    ' A maximum of 0 disables this check. The minimum check runs first, so a
                    ' quantity that breaks both reports 100. Example: SaiteiZai 10 with JituSur 8
                    ' gives 100. SaidaiZai 50 with JituSur 60 gives 200.
                    If zaikoPrm.SaidaiZai <> 0 AndAlso (zaikoPrm.JituSur > zaikoPrm.SaidaiZai) Then
                        '最大在庫
                        retValue = 200
                        PO_ErrMsg = "倉庫＝ " & PI_SoukoRm & " 、商品コード＝ " & PI_HinCd & " の商品の最新実在庫数量が、" & vbCrLf & _
                                    "最大在庫を超過しています。" & vbCrLf & _
                                    "（最新実在庫数量＝ " & strFmtSaiZan & " ）"
                        Return retValue
                    End If

                ' Lack of stock data is not an error; control falls through to retValue = 0.
                Case -1

                    'データが見つからない場合
                    'スルー

                Case -255
                    ' retValue is still -255 here.
                    Return retValue

            End Select

            retValue = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message carries this method's type and name. retValue
            ' stays -255.
            Dim objFrame As StackFrame = (New StackTrace()).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objFrame.GetMethod.Name

        End Try

        Return retValue

    End Function

    ''' <summary>
    ''' Rebuilds m_UriNew.Bd before saving. It runs three passes in order: per-rate tax remainders,
    ''' then MEI_SEQ, start date and set links for live lines, then tax lines and deletion marks.
    ''' The tax lines and deletion marks are appended after the first two passes, so those passes
    ''' never see them.
    ''' </summary>
    Private Function UpdateBdList(ByRef PO_ErrMsg As String) As Integer

        Dim i As Integer
        Dim lngMaxMeiSeq As Integer
        Dim Ret As Integer = -255

        Dim objBd As New CLS_D11_Uri.gtypUriBd

        Dim strDENKU_CD As String = ""
        Dim lngOyaMeiSeq As Integer = 0
        ' Tax lines are numbered upward from this starting line number, one per non-zero rate
        ' after the first array entry.
        Dim intLineNo As Integer = FK01.gunyTAX_LAST_LINE_NO

        Try
            PO_ErrMsg = ""

            '明細SEQの起点とする値をセット
            If m_Mode = MyMode.Add_2 Then
                ' In Add_2 mode nothing exists yet, so new MEI_SEQ values start at 1.
                lngMaxMeiSeq = 0
            Else
                ' Otherwise numbering continues above the highest MEI_SEQ loaded, so new lines
                ' never reuse an existing key.
                lngMaxMeiSeq = m_UriOld.Max_MEI_SEQ
            End If

            ' 新の消費税額を計算
            CalcDenpyoZei(True)

            ' 電票單位の場合
            If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto _
                OrElse m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti _
                OrElse m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto _
            Then
                ' Only in per-slip tax modes: each rate group's HasuuZei is added to the first
                ' live line with the same KAZEI_CD and ZEIRIT.
                If g_TotalByZeirit.Count > 0 Then
                    For i_zeirit As Integer = 0 To g_TotalByZeirit.Count - 1 Step 1

                        For j_bd As Integer = 0 To m_UriNew.Bd.Count - 1 Step 1

                            If m_UriNew.Bd(j_bd).DelChk = False Then
                                objBd = m_UriNew.Bd(j_bd)
                                If g_TotalByZeirit(i_zeirit).KAZEI_CD = objBd.KAZEI_CD AndAlso _
                                   g_TotalByZeirit(i_zeirit).ZEIRIT = objBd.ZEIRIT Then

                                    ' With tax-inclusive handling the remainder moves from ZEIOFF
                                    ' into ZEI and the group's IKKATUZEI is stored. Example:
                                    ' HasuuZei 1 turns ZEI 80 and ZEIOFF 1000 into 81 and 999.
                                    If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then

                                        objBd.ZEIOFF -= g_TotalByZeirit(i_zeirit).HasuuZei
                                        objBd.ZEI += g_TotalByZeirit(i_zeirit).HasuuZei
                                        objBd.IKKATUZEI = g_TotalByZeirit(i_zeirit).IKKATUZEI

                                    Else
                                        objBd.ZEI += g_TotalByZeirit(i_zeirit).HasuuZei
                                    End If

                                    m_UriNew.Bd(j_bd) = objBd
                                    ' Only one line per rate group takes the remainder.
                                    Exit For
                                End If
                            End If
                        Next
                    Next
                End If
            End If

            ' Lines flagged DelChk are skipped in this pass, so they keep their MEI_SEQ and set
            ' links.
            For i = 0 To m_UriNew.Bd.Count - 1

                If m_UriNew.Bd(i).DelChk = False Then
                    objBd = m_UriNew.Bd(i)

                    If objBd.MEI_SEQ = 0 Then

                        ' Example: with Max_MEI_SEQ 7 in edit mode, two new lines get 8 and 9.
                        ' Lines that already have a MEI_SEQ keep it.
                        lngMaxMeiSeq = lngMaxMeiSeq + 1
                        objBd.MEI_SEQ = lngMaxMeiSeq

                    End If

                    '開始年月日をセット
                    objBd.MEI_START_YMD = ""

                    '電表区分コードにより開始年月日が設定される商品?
                    Select Case objBd.DENKU_CD
                        ' The start date is cleared for every live line and set from txtStartYmd
                        ' only for these DENKU_CD values combined with Rent_Ikkatu.
                        Case "510", "520", "530", "591"
                            Dim hinSyuBnr As FKDef.genmHinSyuBnr = m_UriNew.Bd(i).HIN_SYU_BNR
                            Select Case hinSyuBnr
                                Case FKDef.genmHinSyuBnr.Rent_Ikkatu
                                    objBd.MEI_START_YMD = txtStartYmd.Text
                                Case Else
                            End Select
                        Case Else
                    End Select

                    'オヤコ区分が"オヤ"の場合親レコードを設定
                    If objBd.SET_OYAKO_FL = FKDef.genmSetOyakoFl.Oya Then
                        'レコードを更新
                        objBd.SET_MEI_SEQ = objBd.MEI_SEQ
                        'コピー元として情報を保持
                        lngOyaMeiSeq = objBd.SET_MEI_SEQ
                    Else
                        'オヤコ区分が"コ"の場合
                        If objBd.SET_OYAKO_FL = FKDef.genmSetOyakoFl.Ko Then
                            'bdオブジェクトのコピー元の親レコードのMeiSeqを子レコードの"SET_MEI_SEQにセット
                            objBd.SET_MEI_SEQ = lngOyaMeiSeq
                        Else
                            'オヤコ区分が"OFF"の場合
                            objBd.SET_MEI_SEQ = 0
                            ' A Ko line takes the MEI_SEQ of the nearest Oya line before it.
                            ' Clearing the remembered parent here means a Ko line after a plain
                            ' line gets 0. Deleted lines are skipped and do not reset it.
                            lngOyaMeiSeq = 0

                        End If
                    End If

                    m_UriNew.Bd(i) = objBd
                End If
            Next

            ' 一括の消費税額による消費税行の金額を計算
            Select Case m_Target.GENKAKE_FL
                ' The tax line's DENKU_CD follows GENKAKE_FL: Cash gives 971, Mae gives 981,
                ' anything else 961.
                Case FKDef.genmGenKakeFl.Cash
                    strDENKU_CD = "971"
                Case FKDef.genmGenKakeFl.Mae
                    strDENKU_CD = "981"
                Case Else
                    strDENKU_CD = "961"
            End Select
            ' Tax lines are built only for DenSoto and DenMeisaiSoto. DenUti and all other modes
            ' take the Else branch, which deletes the loaded tax lines.
            If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto _
                OrElse m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto Then

                If g_TotalByZeirit.Count > 0 Then

                    ' 消費税額合計をもとに消費税行の金額を算出
                    Dim arr_Zeirit() As typTotalByZeirit = g_TotalByZeirit _
                        .OrderBy(Function(n) n.KAZEI_CD).ThenBy(Function(n) n.ZEIRIT).ToArray

                    ' Rates run sorted by KAZEI_CD then ZEIRIT. LINE_NO steps on array index, not
                    ' on lines written, so sorted rates 0%, 8% and 10% give the 8% line base+1 and
                    ' the 10% line base+2.
                    For i_zeirit As Integer = 0 To arr_Zeirit.Count - 1 Step 1
                        Dim existsFlg As Boolean = False

                        ' A 0% group produces no tax line.
                        If arr_Zeirit(i_zeirit).ZEIRIT <> 0 Then   ' 0%行は変更なし

                            ' On a match, objBd is left holding that loaded tax line, so its
                            ' MEI_SEQ and other fields are reused.
                            For j_bd_old As Integer = 0 To m_TaxLineOldData.Count - 1 Step 1

                                objBd = m_TaxLineOldData(j_bd_old)
                                If objBd.KAZEI_CD = arr_Zeirit(i_zeirit).KAZEI_CD AndAlso _
                                   objBd.ZEIRIT = arr_Zeirit(i_zeirit).ZEIRIT Then
                                    existsFlg = True
                                    Exit For

                                End If
                            Next

                            ' Outside Add_2 mode a loaded tax line for the same rate is rewritten
                            ' in place: Upd normally, Del in Delete_2 mode.
                            If m_Mode <> MyMode.Add_2 AndAlso existsFlg = True Then
                                If i_zeirit <> 0 Then
                                    intLineNo = intLineNo + 1
                                End If
                                objBd.LINE_NO = intLineNo
                                objBd.DENKU_CD = strDENKU_CD
                                objBd.HIN_CD = FK01.gunyZEI_CD
                                objBd.HIN_NM1 = C_URI_DENPYOUZEI_HINMEI
                                objBd.HIN_SYU_CD = m_sHinSyuCd_Zei
                                objBd.KAZEI_CD = arr_Zeirit(i_zeirit).KAZEI_CD
                                objBd.ZEIRIT = arr_Zeirit(i_zeirit).ZEIRIT
                                objBd.IKKATUZEI = arr_Zeirit(i_zeirit).IKKATUZEI
                                objBd.MEI_SYUKKA_KENPIN_FL = FKDef.genmSyukkaKenpinFl.NotNeed
                                objBd.INPMAN = FK01.gstrInpMan
                                If m_Mode = MyMode.Delete_2 Then
                                    objBd.KousinSiji = CLS_D11_Uri.enmKouSiji.Del
                                Else
                                    objBd.KousinSiji = CLS_D11_Uri.enmKouSiji.Upd
                                End If

                            Else
                                ' With no reusable line, a blank line gets the next MEI_SEQ. In
                                ' Delete_2 it is marked Skip, so a slip being deleted gains no new
                                ' tax line.
                                objBd.Initialize()

                                'MEI_SEQ - 既存指数の最大値+1を指定
                                lngMaxMeiSeq = lngMaxMeiSeq + 1
                                If i_zeirit <> 0 Then
                                    intLineNo = intLineNo + 1
                                End If
                                objBd.MEI_SEQ = lngMaxMeiSeq
                                objBd.LINE_NO = intLineNo
                                objBd.DENKU_CD = strDENKU_CD
                                objBd.HIN_CD = FK01.gunyZEI_CD
                                objBd.HIN_NM1 = C_URI_DENPYOUZEI_HINMEI
                                objBd.HIN_SYU_CD = m_sHinSyuCd_Zei
                                objBd.KAZEI_CD = arr_Zeirit(i_zeirit).KAZEI_CD
                                objBd.ZEIRIT = arr_Zeirit(i_zeirit).ZEIRIT
                                objBd.IKKATUZEI = arr_Zeirit(i_zeirit).IKKATUZEI
                                objBd.INPMAN = FK01.gstrInpMan
                                If m_Mode = MyMode.Delete_2 Then
                                    objBd.KousinSiji = CLS_D11_Uri.enmKouSiji.Skip
                                Else
                                    objBd.KousinSiji = CLS_D11_Uri.enmKouSiji.Add
                                End If
                            End If
                            ' Appended after the numbering pass, so these lines get MEI_SEQ only
                            ' in this branch.
                            m_UriNew.Bd.Add(objBd)

                        End If
                    Next
                End If

                ' m_UriNew.Bdにない読込時の明細は削除マーク
                For i_old As Integer = 0 To m_UriOld.Bd.Count - 1 Step 1

                    ' A loaded line whose MEI_SEQ no longer appears in m_UriNew.Bd is appended
                    ' with Del. Reused tax lines keep their MEI_SEQ, so they are found and not
                    ' deleted twice.
                    Dim existsFlg1 As Boolean = False
                    For j_new As Integer = 0 To m_UriNew.Bd.Count - 1 Step 1
                        If m_UriNew.Bd(j_new).MEI_SEQ = m_UriOld.Bd(i_old).MEI_SEQ Then
                            existsFlg1 = True
                            Exit For
                        End If
                    Next

                    If existsFlg1 = False Then
                        objBd = m_UriOld.Bd(i_old)
                        objBd.KousinSiji = CLS_D11_Uri.enmKouSiji.Del
                        m_UriNew.Bd.Add(objBd)
                    End If
                Next

            Else
                ' 読込時の消費税行は削除マーク
                If m_Mode <> MyMode.Add_2 AndAlso m_TaxLineOldData.Count > 0 Then

                    ' Outside per-slip tax modes, every tax line read at load is appended marked
                    ' Del.
                    For i_taxline As Integer = 0 To m_TaxLineOldData.Count - 1 Step 1
                        objBd = m_TaxLineOldData(i_taxline)
                        objBd.KousinSiji = CLS_D11_Uri.enmKouSiji.Del
                        m_UriNew.Bd.Add(objBd)

                    Next

                End If
                ' The tax lines just appended are part of this search, so a loaded line sharing a
                ' MEI_SEQ with one of them is not added again.
                For i_old As Integer = 0 To m_UriOld.Bd.Count - 1 Step 1

                    Dim existsFlg1 As Boolean = False
                    For j_new As Integer = 0 To m_UriNew.Bd.Count - 1 Step 1
                        If m_UriNew.Bd(j_new).MEI_SEQ = m_UriOld.Bd(i_old).MEI_SEQ Then
                            existsFlg1 = True
                            Exit For
                        End If
                    Next

                    If existsFlg1 = False Then
                        objBd = m_UriOld.Bd(i_old)
                        objBd.KousinSiji = CLS_D11_Uri.enmKouSiji.Del
                        m_UriNew.Bd.Add(objBd)
                    End If
                Next
            End If


            Ret = 0

        Catch ex As Exception
            ' Ret stays -255, and m_UriNew.Bd may already be partly rebuilt.
            Dim objFrame As StackFrame = (New StackTrace()).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objFrame.GetMethod.Name

        End Try

        Return Ret

    End Function

    ''' <summary>
    ''' Sorts each live line into one purchase route. Lines from an order line (JMEI_SEQ) take the
    ''' first route, lines with SIR_DATA_NO the second, and lines with only a typed supplier code
    ''' the third. Lines with none of these are ignored. There is no Try block here, so exceptions
    ''' from the helpers reach the caller.
    ''' </summary>
    Private Function SetDoujiSirInfo(ByRef PO_ErrMsg As String) As Integer

        Dim i As Integer

        Dim Ret As Integer = -255

        PO_ErrMsg = ""

        For i = 0 To m_UriNew.Bd.Count - 1

            If m_UriNew.Bd(i).DelChk = False Then

                If m_UriNew.Bd(i).JMEI_SEQ <> 0 Then
                    If Add_DoujiSir_FromJyuMei(i, PO_ErrMsg) < 0 Then
                        ' The first failing line stops the scan, and entries added for earlier
                        ' lines stay in the lists.
                        Return Ret
                    End If

                Else
                    If m_UriNew.Bd(i).SIR_DATA_NO <> 0 Then

                        If Add_DoujiSir_Edit(i, PO_ErrMsg) < 0 Then
                            Return Ret
                        End If

                    Else
                        If Trim(m_UriNew.Bd(i).SIRSK_CD) <> "" Then
                            '仕入先コード手入力ならば追加

                            If Add_DoujSir_New(i, PO_ErrMsg) < 0 Then
                                Return Ret
                            End If

                        End If

                    End If

                End If

            End If

        Next

        Ret = 0

        Return Ret

    End Function

    ''' <summary>
    ''' Follows an order line to its D22_HTU_BD order line and from there to a D32_SIR_BD purchase
    ''' line. A purchase line found there is queued for editing; if none exists, the order lookup
    ''' fills m_DoujiSir_New_HtuRelay.
    ''' </summary>
    Private Function Add_DoujiSir_FromJyuMei(PI_bdIdx As Integer, ByRef PO_ErrMsg As String) As Integer

        Dim sqlComCheck As Com01Def.Com01Err
        Dim ret As Integer = -255

        Dim sbSQL As String

        Dim dtsLoad As DataSet = Nothing

        Dim d22HdataNo_chk As Integer
        Dim d22HMeiSeq_chk As Integer

        PO_ErrMsg = ""

        sbSQL = "SELECT HDATA_NO, HMEI_SEQ FROM D22_HTU_BD "
        sbSQL = sbSQL & "WHERE "
        ' The numeric keys are inserted as-is, and the company code has its quotes doubled.
        sbSQL = sbSQL & " JDATA_NO = " & m_UriNew.Bd(PI_bdIdx).JDATA_NO & " AND "
        sbSQL = sbSQL & " JMEI_SEQ = " & m_UriNew.Bd(PI_bdIdx).JMEI_SEQ & " AND "
        sbSQL = sbSQL & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

        dtsLoad = New DataSet
        sqlComCheck = gcnnMain.ExecuteAdapter(sbSQL, dtsLoad, "")

        If sqlComCheck <> Com01Def.Com01Err.Ok Then

            ' Inv counts as success with nothing to link; any other non-Ok status is a read
            ' failure.
            If sqlComCheck = Com01Def.Com01Err.Inv Then
                ret = 0

            Else
                PO_ErrMsg = "発注ボディの読み込みに失敗しました"
            End If

        Else
            'DsourceからHDateNoとHMeiSeqを取得

            d22HdataNo_chk = dtsLoad.Tables(0).Rows(0).Item("HDATA_NO")
            d22HMeiSeq_chk = dtsLoad.Tables(0).Rows(0).Item("HMEI_SEQ")

            '発注明細キーを元にD32_Sir_bdをSeek

            sbSQL = "SELECT DATA_NO FROM D32_SIR_BD "
            sbSQL = sbSQL & "WHERE "
            ' The order keys come from the first returned row only.
            sbSQL = sbSQL & " HDATA_NO = " & d22HdataNo_chk & " AND "
            sbSQL = sbSQL & " HMEI_SEQ = " & d22HMeiSeq_chk & " AND "
            sbSQL = sbSQL & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            dtsLoad = New DataSet
            sqlComCheck = gcnnMain.ExecuteAdapter(sbSQL, dtsLoad, "")

            ' A negative status is a failure. Inv means no purchase line exists yet.
            If sqlComCheck < 0 Then
                PO_ErrMsg = "仕入ボディの読み込みに失敗しました"

            Else

                If sqlComCheck = Com01Def.Com01Err.Inv Then
                    '見つかんなかった場合

                    '未入仕入が立った発注から検索
                    m_DoujiSir_New_HtuRelay.Initialize()

                    ' m_DoujiSir_New_HtuRelay is reset before the lookup, so it only holds results
                    ' for this line.
                    If GetMinyuuHtuOnJDataNo(m_UriNew.Bd(PI_bdIdx).JDATA_NO, m_DoujiSir_New_HtuRelay, PO_ErrMsg) < 0 Then
                        Return ret
                    End If

                Else
                    'レコードがあればSirHDataNo取得

                    Dim sirDataNoChk As Integer
                    Dim IsExist As Boolean = False

                    sirDataNoChk = dtsLoad.Tables(0).Rows(0).Item("DATA_NO")

                    ' Purchase slips are deduplicated by DATA_NO, so several lines on one purchase
                    ' slip add one entry.
                    For i As Integer = 1 To m_DoujiSir_Edit.Length - 1   '0は未使用
                        If m_DoujiSir_Edit(i).SIR_DATA_NO = sirDataNoChk Then
                            IsExist = True
                            Exit For
                        End If
                    Next

                    If IsExist = False Then
                        Dim ii As Integer
                        ii = m_DoujiSir_Edit.Length
                        ' Grows the array by one and fills the new last slot with the supplier of
                        ' the current line.
                        ReDim Preserve m_DoujiSir_Edit(ii)

                        m_DoujiSir_Edit(ii).SIRSK_CD = m_UriNew.Bd(PI_bdIdx).SIRSK_CD
                        m_DoujiSir_Edit(ii).SIRSK_RM = m_UriNew.Bd(PI_bdIdx).SIRSK_RM
                        m_DoujiSir_Edit(ii).SIR_DATA_NO = sirDataNoChk
                    End If

                End If

                ret = 0

            End If

        End If

        Return ret

    End Function

    ''' <summary>
    ''' Queues the purchase slip in SIR_DATA_NO once. The slip is added only when Seek_D31_SIR_HD_2
    ''' returns 0.
    ''' </summary>
    Private Function Add_DoujiSir_Edit(PI_bdIdx As Integer, ByRef PO_ErrMsg As String) As Integer

        Dim ret As Integer = -255

        Dim sirCheck As Integer
        Dim IsExist As Boolean = False

        PO_ErrMsg = ""

        '既に登録してあるデータでないか？

        '配列の1要素目は未使用のため、2要素目から検索＝１から検索
        For i As Integer = 1 To m_DoujiSir_Edit.Length - 1   '0は未使用
            If m_DoujiSir_Edit(i).SIR_DATA_NO = m_UriNew.Bd(PI_bdIdx).SIR_DATA_NO Then
                IsExist = True
                Exit For
            End If
        Next

        If IsExist = False Then
            '無ければ追加する

            sirCheck = Seek_D31_SIR_HD_2(m_UriNew.Bd(PI_bdIdx).SIR_DATA_NO, PO_ErrMsg)

            ' 0 adds the slip. 15 adds nothing but still succeeds. Any other result returns -255
            ' with the helper's message.
            Select Case sirCheck

                Case 0
                    Dim ii As Integer
                    ii = m_DoujiSir_Edit.Length
                    ReDim Preserve m_DoujiSir_Edit(ii)

                    m_DoujiSir_Edit(ii).SIRSK_CD = m_UriNew.Bd(PI_bdIdx).SIRSK_CD
                    m_DoujiSir_Edit(ii).SIRSK_RM = m_UriNew.Bd(PI_bdIdx).SIRSK_RM
                    m_DoujiSir_Edit(ii).SIR_DATA_NO = m_UriNew.Bd(PI_bdIdx).SIR_DATA_NO

                Case 15

                Case Else
                    Return ret


            End Select
        End If

        ret = 0

        Return ret

    End Function

    ''' <summary>
    ''' Queues a typed supplier code once, comparing and storing trimmed code and name. It returns 0
    ''' in every case.
    ''' </summary>
    Private Function Add_DoujSir_New(PI_bdIdx As Integer, ByRef PO_ErrMsg As String) As Integer

        Dim ret As Integer = -255

        Dim IsExist As Boolean = False

        PO_ErrMsg = ""

        '既に登録してあるデータでないか？

        '配列の1要素目は未使用のため、2要素目から検索＝１から検索
        If IsExist = False Then
            ' Index 0 is skipped, matching the other dedup arrays.
            For i As Integer = 1 To m_DoujiSir_New.Length - 1   '0は未使用
                If m_DoujiSir_New(i).SIRSK_CD = Trim(m_UriNew.Bd(PI_bdIdx).SIRSK_CD) Then
                    IsExist = True
                    Exit For
                End If
            Next
        End If

        If IsExist = False Then
            '無ければ追加する

            Dim ii As Integer
            ii = m_DoujiSir_New.Length
            ReDim Preserve m_DoujiSir_New(ii)
            With m_DoujiSir_New(ii)
                .SIRSK_CD = Trim(m_UriNew.Bd(PI_bdIdx).SIRSK_CD)
                .SIRSK_RM = Trim(m_UriNew.Bd(PI_bdIdx).SIRSK_RM)
            End With
        End If

        ret = 0

        Return ret

    End Function

    ''' <summary>
    ''' Stamps the header for update and replaces each line's ZEI using the lump-sum tax change
    ''' against the loaded slip.
    ''' </summary>
    Private Function UpdateUriNewStruct_IkkatuZei(ByRef PO_ErrMsg As String) As Integer

        Dim ret As Integer = -255

        Dim objBdNew As New CLS_D11_Uri.gtypUriBd
        Dim objBdOld As New CLS_D11_Uri.gtypUriBd

        Dim blnFindFlg As Boolean = False

        Try
            PO_ErrMsg = ""

            '明細のZEIを一括消費税で置き換える
            With m_UriNew

                .INPMAN = FK01.gstrInpMan

                ' A slip already transferred is flagged as changed only when AKAKUROTENKI_KBN is
                ' Ari. Otherwise the loaded TENSO_FL is kept.
                If FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari AndAlso m_UriOld.TENSO_FL = FKDef.genmTensoFl.Sumi Then
                    .TENSO_FL = FKDef.genmTensoFl.Henko
                Else
                    .TENSO_FL = m_UriOld.TENSO_FL
                End If

                .SEIQ_FL = 0
                .KousinSiji = CLS_D11_Uri.enmKouSiji.Upd

                For Idx_new As Integer = 0 To .Bd.Count - 1 Step 1

                    objBdNew.Initialize()
                    objBdOld.Initialize()
                    blnFindFlg = False

                    objBdNew = .Bd(Idx_new)

                    '直近の読込版のデータを取得
                    For Idx_old As Integer = 0 To m_UriOld.Bd.Count - 1 Step 1
                        If objBdNew.MEI_SEQ = m_UriOld.Bd(Idx_old).MEI_SEQ Then
                            objBdOld = m_UriOld.Bd(Idx_old)
                            blnFindFlg = True
                            Exit For
                        End If
                    Next

                    ' Every line must have a loaded line with the same MEI_SEQ. The first miss
                    ' returns -255, and lines before it are already changed. On a match, ZEI is
                    ' shifted by the IKKATUZEI change: old ZEI 100, old IKKATUZEI 50 and new
                    ' IKKATUZEI 53 give 103.
                    If blnFindFlg = False Then
                        PO_ErrMsg = "読込時のボディデータの取得に失敗しました。(一括税)"
                        GoTo Proc_Exit
                    Else
                        '消費税の額を置き換え
                        objBdNew.ZEI = objBdOld.ZEI + (objBdNew.IKKATUZEI - objBdOld.IKKATUZEI)
                        objBdNew.INPMAN = FK01.gstrInpMan
                        ' Every matched line gets CNTER -1 and Upd.
                        objBdNew.CNTER = -1
                        objBdNew.KousinSiji = CLS_D11_Uri.enmKouSiji.Upd

                        .Bd(Idx_new) = objBdNew
                    End If

                Next

            End With

            ret = 0

        Catch ex As Exception
            Dim objFrame As StackFrame = (New StackTrace()).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objFrame.GetMethod.Name
        End Try

Proc_Exit:

        Return ret

    End Function

    ''' <summary>
    ''' Tests only whether any order exists for the order number PI_JDataNo. It returns 0 when rows
    ''' exist, 15 when none exist and -255 on failure. No row values are read.
    ''' </summary>
    Private Function SeekHtuDataOnJDataNo(PI_JDataNo As Integer, ByRef PO_ErrMsg As String) As Integer

        Dim sqlComCheck As Com01Def.Com01Err
        Dim ret As Integer = -255

        Dim sbSQL As New Text.StringBuilder
        Dim dtsLoad As DataSet = Nothing

        Try

            PO_ErrMsg = ""

            With sbSQL
                .Length = 0
                .AppendLine("SELECT ")
                .AppendLine(" D21.HDATA_NO ")
                .AppendLine("FROM ")
                .AppendLine(" D21_HTU_HD AS D21 ")
                .AppendLine(" INNER JOIN D22_HTU_BD AS D22 ON ")
                .AppendLine("  (D21.KAISYA_CD = D22.KAISYA_CD AND ")
                .AppendLine("   D21.HDATA_NO = D22.HDATA_NO) ")
                .AppendLine("WHERE ")
                .AppendLine(" ( ")
                ' Matches order lines that carry the number themselves, or lines with JDATA_NO 0
                ' whose order header carries it.
                .AppendLine("  (D22.JDATA_NO = " & PI_JDataNo & ") OR ")
                .AppendLine("  ((D21.JDATA_NO = " & PI_JDataNo & ") AND (D22.JDATA_NO = 0)) ")
                .AppendLine(" ) AND ")
                .AppendLine(" D21.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")
            End With

            dtsLoad = New DataSet
            sqlComCheck = gcnnMain.ExecuteAdapter(sbSQL.ToString, dtsLoad, "")

            If sqlComCheck <> Com01Def.Com01Err.Ok Then
                If sqlComCheck = Com01Def.Com01Err.Inv Then
                    ' Inv becomes 15, so callers can tell "no order" from a failure.
                    ret = 15
                Else
                    PO_ErrMsg = "発注データの読み込みに失敗しました。"
                End If
                ' The jump leaves the Try block, so the Finally block still disposes the DataSet.
                GoTo Proc_Exit

            End If

            ret = 0

        Catch ex As Exception
            Dim objFrame As StackFrame = (New StackTrace()).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objFrame.GetMethod.Name
        Finally
            Try
                ' The DataSet is released on success, on a jump and after an exception. An error
                ' while disposing is ignored.
                If Not dtsLoad Is Nothing Then
                    dtsLoad.Dispose()
                    dtsLoad = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

Proc_Exit:

        Return ret

    End Function

End Class
