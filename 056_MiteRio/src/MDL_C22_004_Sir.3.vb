Imports GrapeCity.Win.Editors

Partial Module MDL_C22_004_Sir

#Region "１行分データ設定処理（標準使用)　※掛データ"
    ''' <summary>
    ''' This fills columns that were not imported, using the supplier, staff, delivery, memo and
    ''' product lists. It returns 0 when done and -255 on an exception or a fatal lookup result.
    ''' Row-level problems only set PO_blnErrFlg.
    ''' </summary>
    Private Function SetImportDataDefault(ByRef PO_newRow As System.Data.DataRow,
                                          ByRef PO_ImpErrLst As List(Of MDL_C22_001.typImpErr),
                                          ByVal PI_Row As Integer,
                                          ByRef PO_blnErrFlg As Boolean,
                                          ByRef PO_ErrMsg As String) As Integer

        ' The function stays at -255 unless execution reaches the end of the Try block.
        SetImportDataDefault = -255

        ' One index variable receives the list index from every AddTo*Lst call. It is reset to -1
        ' after each use so a stale index is never written into a later *LstIdx column.
        Dim P_TikuLstIdx2 As Integer = -1

        Try
            '選択した仕入先コードの仕入先情報をセットする
            If CInt(PO_newRow.Item("SirskLstIdx")) >= 0 Then
                MDL_C22_001.SetSihaSimeYmd(MDL_C22_001.g_SirskLst(CInt(PO_newRow.Item("SirskLstIdx"))).SirskMst)
            End If

            '項目がなければ値を設定する
            If MDL_C22_001.IsKoumokuSelected("HAIT_YMD") = False Then
                ' When no delivery date was imported, it defaults to the slip date.
                PO_newRow.Item("HAIT_YMD") = PO_newRow.Item("DEN_YMD")
            End If
            If MDL_C22_001.IsKoumokuSelected("HAIT_KBN") = False Then
                PO_newRow.Item("HAIT_KBN") = "2000"
            End If
            If MDL_C22_001.IsKoumokuSelected("HENK_KBN") = False Then
                PO_newRow.Item("HENK_KBN") = "2000"
            End If


            If MDL_C22_001.IsKoumokuSelected("TIKU_CD") = False Then
                If CInt(PO_newRow.Item("SirskLstIdx")) >= 0 Then
                    If MDL_C22_001.g_SirskLst(CInt(PO_newRow.Item("SirskLstIdx"))).SirskMst.TIKU_CD.Trim() <> "" Then
                        PO_newRow.Item("TIKU_CD") = MDL_C22_001.g_SirskLst(CInt(PO_newRow.Item("SirskLstIdx"))).SirskMst.TIKU_CD.Trim()
                        ' A return of 15 clears the code and flags the row, and filling continues.
                        ' Any other nonzero return leaves the function with -255.
                        Select Case MDL_C22_001.AddToTikuLst(CStr(PO_newRow.Item("TIKU_CD")), MDL_C22_001.g_TikuLst, P_TikuLstIdx2, PO_ImpErrLst, PI_Row, "仕入先マスタの", PO_ErrMsg)
                            Case 15 '指定したコードは件名マスタにありません
                                PO_newRow.Item("TIKU_CD") = ""
                                PO_blnErrFlg = True
                            Case 0   '正常終了
                            Case Else
                                Exit Function
                        End Select
                        ' This is also written after a return of 15, using the index the call gave
                        ' back.
                        PO_newRow.Item("TikuLstIdx") = P_TikuLstIdx2
                        P_TikuLstIdx2 = -1
                    End If
                End If
            End If

            '現掛区分
            If CInt(PO_newRow.Item("SirskLstIdx")) >= 0 Then
                ' This always overwrites GENKAKE_FL from the supplier master, even if the column
                ' was imported. It must stay before the DENKU_CD default, which reads this flag.
                PO_newRow.Item("GENKAKE_FL") = MDL_C22_001.g_SirskLst(CInt(PO_newRow.Item("SirskLstIdx"))).SirskMst.GENKAKE_FL
            End If

            '軽減税率対象フラグ
            If CInt(PO_newRow.Item("SirskLstIdx")) >= 0 Then
                ' This always overwrites TAX_PROC_FL from the supplier master whenever a supplier
                ' was matched.
                PO_newRow.Item("TAX_PROC_FL") = MDL_C22_001.g_SirskLst(CInt(PO_newRow.Item("SirskLstIdx"))).SirskMst.TAX_PROC_FL
            End If

            If MDL_C22_001.IsKoumokuSelected("TAN_CD") = False Then
                ' 0 takes the staff code from the supplier master's EIG_TNT_CD. Any other value
                ' uses the input user's staff, department and business codes.
                If FK01.gunyINP_TAN_KBN = 0 Then
                    '担当者区分がマスタの場合

                    If CInt(PO_newRow.Item("SirskLstIdx")) >= 0 Then
                        PO_newRow.Item("TAN_CD") = MDL_C22_001.g_SirskLst(CInt(PO_newRow.Item("SirskLstIdx"))).SirskMst.EIG_TNT_CD
                        Select Case MDL_C22_001.AddToTanLst(PO_newRow.Item("TAN_CD").ToString, MDL_C22_001.g_TanLst, P_TikuLstIdx2, PO_ImpErrLst, PI_Row, "仕入先マスタの", PO_ErrMsg)
                            Case 15 '指定したコードは件名マスタにありません
                                PO_newRow.Item("TAN_CD") = ""
                                PO_blnErrFlg = True
                            Case 0   '正常終了
                            Case Else
                                Exit Function
                        End Select
                    End If
                    ' This runs even when no supplier was matched. The reset above then leaves
                    ' TanLstIdx at -1, and the department and business codes below are skipped.
                    PO_newRow.Item("TanLstIdx") = P_TikuLstIdx2
                    P_TikuLstIdx2 = -1

                    If CInt(PO_newRow.Item("TanLstIdx")) >= 0 Then
                        PO_newRow.Item("BUKA_CD") = MDL_C22_001.g_TanLst(CInt(PO_newRow.Item("TanLstIdx"))).TanMst.BUKA_CD.Trim
                        PO_newRow.Item("JIGYOU_CD") = MDL_C22_001.g_TanLst(CInt(PO_newRow.Item("TanLstIdx"))).TanMst.JIGYOU_CD.Trim
                    End If
                Else
                    '担当者区分が入力時の場合
                    PO_newRow.Item("TAN_CD") = FK01.gstrInpMan
                    PO_newRow.Item("BUKA_CD") = FK01.gstrInpBuka
                    PO_newRow.Item("JIGYOU_CD") = FK01.gstrInpJigyou
                End If
            Else
                ' When TAN_CD was imported, department and business codes still come from the
                ' staff master through TanLstIdx.
                If CInt(PO_newRow.Item("TanLstIdx")) >= 0 Then
                    PO_newRow.Item("BUKA_CD") = MDL_C22_001.g_TanLst(CInt(PO_newRow.Item("TanLstIdx"))).TanMst.BUKA_CD.Trim
                    PO_newRow.Item("JIGYOU_CD") = MDL_C22_001.g_TanLst(CInt(PO_newRow.Item("TanLstIdx"))).TanMst.JIGYOU_CD.Trim
                End If
            End If

            '締日
            If MDL_C22_001.IsKoumokuSelected("SIME_YMD") = False Then
                If CInt(PO_newRow.Item("SirskLstIdx")) >= 0 Then
                    Dim P_SimeYmd As String = ""
                    ' The closing date is derived from the slip date DEN_YMD together with the
                    ' shared closing settings.
                    If FK01.FK01_CalcSimeYmd(PO_newRow.Item("DEN_YMD").ToString(),
                                             MDL_C22_001.g_SimeYmdChkArgs.SIME_TYPE,
                                             MDL_C22_001.g_SimeYmdChkArgs.SIME_YMD,
                                             MDL_C22_001.g_SimeYmdChkArgs.KET_MD,
                                             P_SimeYmd) <> 0 Then
                        PO_ErrMsg = "締日の算出に失敗しました"
                        MDL_C22_001.AddToImpErrLst(m_ImpErrLst, CInt(PO_newRow.Item("RowIdxInTxtFile")), PO_ErrMsg)
                        PO_blnErrFlg = True
                    End If
                    ' SIME_YMD is written even when the calculation fails, taking whatever value
                    ' the call left in P_SimeYmd.
                    PO_newRow.Item("SIME_YMD") = P_SimeYmd

                End If
            End If

            '計上フラグ
            If MDL_C22_001.IsKoumokuSelected("KEIJO_FL") = False Then
                ' An imported row counts as posted unless KEIJO_FL was imported.
                PO_newRow.Item("KEIJO_FL") = 1 '計上
            End If

            '直送先ヘッダー名1
            If MDL_C22_001.IsKoumokuSelected("CHOKUSO_NM1") = False Then
                If CInt(PO_newRow.Item("ChokusoLstIdx")) >= 0 Then
                    PO_newRow.Item("CHOKUSO_NM1") = MDL_C22_001.g_ChokusoLst(CInt(PO_newRow.Item("ChokusoLstIdx"))).ChokusoMst.CHOKUSO_NM1.Trim
                End If
            End If

            '直送先ヘッダー名2
            If MDL_C22_001.IsKoumokuSelected("CHOKUSO_NM2") = False Then
                If CInt(PO_newRow.Item("ChokusoLstIdx")) >= 0 Then
                    PO_newRow.Item("CHOKUSO_NM2") = MDL_C22_001.g_ChokusoLst(CInt(PO_newRow.Item("ChokusoLstIdx"))).ChokusoMst.CHOKUSO_NM2.Trim
                End If
            End If

            '郵便番号
            If MDL_C22_001.IsKoumokuSelected("POST_NO") = False Then
                If CInt(PO_newRow.Item("ChokusoLstIdx")) >= 0 Then
                    PO_newRow.Item("POST_NO") = MDL_C22_001.g_ChokusoLst(CInt(PO_newRow.Item("ChokusoLstIdx"))).ChokusoMst.POST_NO.Trim
                End If
            End If

            '住所１
            If MDL_C22_001.IsKoumokuSelected("ADR1") = False Then
                If CInt(PO_newRow.Item("ChokusoLstIdx")) >= 0 Then
                    PO_newRow.Item("ADR1") = MDL_C22_001.g_ChokusoLst(CInt(PO_newRow.Item("ChokusoLstIdx"))).ChokusoMst.ADR1.Trim
                End If
            End If

            '住所２
            If MDL_C22_001.IsKoumokuSelected("ADR2") = False Then
                If CInt(PO_newRow.Item("ChokusoLstIdx")) >= 0 Then
                    PO_newRow.Item("ADR2") = MDL_C22_001.g_ChokusoLst(CInt(PO_newRow.Item("ChokusoLstIdx"))).ChokusoMst.ADR2.Trim
                End If
            End If

            'TEL/FAX番号
            If MDL_C22_001.IsKoumokuSelected("TELNO") = False Then
                If CInt(PO_newRow.Item("ChokusoLstIdx")) >= 0 Then
                    PO_newRow.Item("TELNO") = MDL_C22_001.g_ChokusoLst(CInt(PO_newRow.Item("ChokusoLstIdx"))).ChokusoMst.TELNO.Trim
                End If
            End If

            '摘要１
            If MDL_C22_001.IsKoumokuSelected("TEKI_NM1") = False Then
                If CInt(PO_newRow.Item("TekiyouLstIdx")) >= 0 Then
                    PO_newRow.Item("TEKI_NM1") = MDL_C22_001.g_TekiyouLst(CInt(PO_newRow.Item("TekiyouLstIdx"))).TekiyouMst.TEKI_NM1.Trim
                End If
            End If

            '摘要２
            If MDL_C22_001.IsKoumokuSelected("TEKI_NM2") = False Then
                If CInt(PO_newRow.Item("TekiyouLstIdx")) >= 0 Then
                    PO_newRow.Item("TEKI_NM2") = MDL_C22_001.g_TekiyouLst(CInt(PO_newRow.Item("TekiyouLstIdx"))).TekiyouMst.TEKI_NM2.Trim
                End If
            End If

            If MDL_C22_001.IsKoumokuSelected("DENKU_CD") = False Then
                ' GENKAKE_FL 2 gives default slip type "120", and anything else gives "110". These
                ' match the cash and credit lists accepted in ImportDataErrChk_Sir.
                If CInt(PO_newRow.Item("GENKAKE_FL")) = 2 Then
                    PO_newRow.Item("DENKU_CD") = "120"
                Else
                    PO_newRow.Item("DENKU_CD") = "110"
                End If
            End If

            '商品名
            If MDL_C22_001.IsKoumokuSelected("HIN_NM1") = False Then
                If CInt(PO_newRow.Item("HinLstIdx")) >= 0 Then
                    PO_newRow.Item("HIN_NM1") = MDL_C22_001.g_HinLst(CInt(PO_newRow.Item("HinLstIdx"))).HinMst.NM1.Trim
                End If
            End If

            'カナ名（規格）
            If MDL_C22_001.IsKoumokuSelected("KIKAKU") = False Then
                If CInt(PO_newRow.Item("HinLstIdx")) >= 0 Then
                    PO_newRow.Item("KIKAKU") = MDL_C22_001.g_HinLst(CInt(PO_newRow.Item("HinLstIdx"))).HinMst.NM2.Trim
                End If
            End If

            If MDL_C22_001.IsKoumokuSelected("HIN_SYU_CD") = False Then
                ' Slip type 190 gets no product kind default. The check at the end of
                ' ImportDataErrChk_Sir rejects a kind on 190 rows.
                If CStr(PO_newRow.Item("DENKU_CD")) <> "190" Then

                    If CInt(PO_newRow.Item("HinLstIdx")) >= 0 Then
                        If MDL_C22_001.g_HinLst(CInt(PO_newRow.Item("HinLstIdx"))).HinMst.HIN_SYU_CD.Trim() <> "" Then
                            PO_newRow.Item("HIN_SYU_CD") = MDL_C22_001.g_HinLst(CInt(PO_newRow.Item("HinLstIdx"))).HinMst.HIN_SYU_CD.Trim()
                            Select Case MDL_C22_001.AddToHinSyuLst(CStr(PO_newRow.Item("HIN_SYU_CD")), MDL_C22_001.g_HinSyuLst, P_TikuLstIdx2, PO_ImpErrLst, PI_Row, "商品マスタの", PO_ErrMsg)
                                Case 15 '指定したコードは件名マスタにありません
                                    PO_newRow.Item("HIN_SYU_CD") = ""
                                    PO_blnErrFlg = True
                                Case 0   '正常終了
                                Case Else
                                    Exit Function
                            End Select
                            PO_newRow.Item("HinSyuLstIdx") = P_TikuLstIdx2
                            P_TikuLstIdx2 = -1
                        End If
                    End If
                End If
            End If


            ' The default tax class is the product master's purchase tax code, KAZEI_SIRCD.
            If MDL_C22_001.IsKoumokuSelected("KAZEI_CD") = False Then
                If CInt(PO_newRow.Item("HinLstIdx")) >= 0 Then
                    If MDL_C22_001.g_HinLst(CInt(PO_newRow.Item("HinLstIdx"))).HinMst.KAZEI_SIRCD.Trim() <> "" Then
                        PO_newRow.Item("KAZEI_CD") = MDL_C22_001.g_HinLst(CInt(PO_newRow.Item("HinLstIdx"))).HinMst.KAZEI_SIRCD.Trim()
                        Select Case MDL_C22_001.AddToKazeiLst(CStr(PO_newRow.Item("KAZEI_CD")), MDL_C22_001.g_KazeiLst, P_TikuLstIdx2, PO_ImpErrLst, PI_Row, "商品マスタの", PO_ErrMsg)
                            Case 15 '指定したコードは件名マスタにありません
                                PO_newRow.Item("KAZEI_CD") = ""
                                PO_blnErrFlg = True
                            Case 0   '正常終了
                            Case Else
                                Exit Function
                        End Select
                        PO_newRow.Item("KazeiLstIdx") = P_TikuLstIdx2
                        P_TikuLstIdx2 = -1
                    End If
                End If
            End If

            '税率
            PO_newRow.Item("ZEIRIT") = MDL_FK14.FK14_GetZeirit(MDL_C22_001.g_KazeiAll,
                                                               CStr(PO_newRow.Item("KAZEI_CD")).Trim,
                                                               CStr(PO_newRow.Item("DEN_YMD")).Trim)

            If MDL_C22_001.IsKoumokuSelected("TANI_NM") = False Then
                If CInt(PO_newRow.Item("HinLstIdx")) >= 0 Then
                    PO_newRow.Item("TANI_NM") = MDL_C22_001.g_HinLst(CInt(PO_newRow.Item("HinLstIdx"))).HinMst.TANI_NM.Trim
                End If
            End If

            ' The function returns 0 even when row errors were flagged. Callers must check
            ' PO_blnErrFlg separately.
            SetImportDataDefault = 0
        Catch ex As Exception
            ' Frame 0 is this method, so the message names its declaring type and method.
            Dim P_Frame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        P_Frame.GetMethod.ReflectedType.ToString & vbCrLf & P_Frame.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' This validates one filled row. Errors are listed against PI_Row + 1 and set PO_blnErrFlg.
    ''' The return value is 0 unless an exception occurs.
    ''' </summary>
    Private Function ImportDataErrChk_Sir(ByRef PO_newRow As System.Data.DataRow,
                                          ByRef PO_ImpErrLst As List(Of MDL_C22_001.typImpErr),
                                          ByVal PI_Row As Integer,
                                          ByRef PO_blnErrFlg As Boolean,
                                          ByRef PO_ErrMsg As String) As Integer

        ImportDataErrChk_Sir = -255
        Dim lngRtn As Integer = 0

        Try
            ' Under manual slip numbering, DEN_NO must be an imported column and must not be blank
            ' on any row.
            If g_Saiban.SaibanHou_Sir = FKDef.genmSaibanHou.Nyuryoku Then
                If IsKoumokuSelected("DEN_NO") = False Then
                    'eGiddyの場合採番方法が「入力」イコール伝票番号は必須
                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "採番方法＝手入力の場合、インポート項目に伝票Noを指定してください。")
                    PO_blnErrFlg = True
                Else
                    If PO_newRow.Item("DEN_NO").ToString().Trim() = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "採番方法＝手入力の場合、伝票Noを指定してください。")
                        PO_blnErrFlg = True
                    End If
                End If
            End If

            Dim strSimeYmd, strDenkuCd As String

            '支払締日
            If MDL_C22_001.IsKoumokuSelected("SIME_YMD") = True Then
                ' This is a plain string comparison. It orders dates correctly only when both use
                ' the same fixed-width digit format.
                If PO_newRow.Item("SIME_YMD").ToString() < PO_newRow.Item("DEN_YMD").ToString() Then
                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "支払締日には仕入日以降の日付を入力して下さい。")
                    PO_blnErrFlg = True
                End If
                strSimeYmd = ""
                strDenkuCd = ""
                lngRtn = FK01.FK01_CheckSimeYmd(PO_newRow.Item("SIME_YMD").ToString(),
                                                g_SimeYmdChkArgs, strSimeYmd, strDenkuCd, PO_ErrMsg)
                If lngRtn <> 0 Then
                    ' -100 means the closing date does not match the supplier master setting. For
                    ' other failures the message from the call is listed, then cleared so it is
                    ' not left in the output message.
                    If lngRtn = -100 Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "支払締日が仕入先マスタの登録と一致しません。")
                    Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, PO_ErrMsg)
                        PO_ErrMsg = ""
                    End If
                    PO_blnErrFlg = True
                End If

            End If

            '開始日
            If PO_newRow.Item("START_YMD").ToString() = "" Then
                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "開始日が指定されていません。")
                PO_blnErrFlg = True
            Else
                If PO_newRow.Item("END_YMD").ToString() <> "" Then
                    If PO_newRow.Item("END_YMD").ToString() < PO_newRow.Item("START_YMD").ToString() Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "返却日時には開始日以降の日付を入力して下さい。")
                        PO_blnErrFlg = True
                    End If
                End If
            End If

            '納品日
            If PO_newRow.Item("START_YMD").ToString() = "" Then
                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納品日時が指定されていません。")
                PO_blnErrFlg = True
            End If

            ' Credit accepts 110 to 114 and 190, and cash accepts 120 to 123 and 190. Any other
            ' GENKAKE_FL value skips this check.
            Select Case CInt(PO_newRow.Item("GENKAKE_FL"))
                Case FKDef.genmGenKakeFl.Kake '売掛の場合

                    strDenkuCd = PO_newRow.Item("DENKU_CD").ToString()
                    Select Case strDenkuCd
                        Case "110", "112", "113",
                            "111", "190", "114"

                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "現掛区分が【掛】のため、伝区コード【" & PO_newRow.Item("DENKU_CD").ToString() & "】は指定できません。")
                            PO_blnErrFlg = True
                    End Select

                Case FKDef.genmGenKakeFl.Cash '現金の場合
                    strDenkuCd = PO_newRow.Item("DENKU_CD").ToString()
                    Select Case strDenkuCd
                        Case "120", "122", "123",
                            "121", "190"
                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "現掛区分が【現金】のため、伝区コード【" & PO_newRow.Item("DENKU_CD").ToString() & "】は指定できません。")
                            PO_blnErrFlg = True
                    End Select
            End Select

            '商品コード1
            If PO_newRow.Item("HIN_CD").ToString() = "" Then
                ' Slip type 190 is exempt from the product, quantity and tax class requirements
                ' below.
                Select Case PO_newRow.Item("DENKU_CD").ToString()
                    Case "190"
                    Case Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品コードが指定されていません。")
                        PO_blnErrFlg = True
                End Select
            End If

            ' Slip type 114 needs a product with SYOKEIHI_FL = 1, and every other type rejects
            ' such a product. Both checks are skipped when the product was not found in the list.
            Select Case PO_newRow.Item("DENKU_CD").ToString()
                Case "114"
                    If CInt(PO_newRow.Item("HinLstIdx")) >= 0 Then
                        If MDL_C22_001.g_HinLst(CInt(PO_newRow.Item("HinLstIdx"))).HinMst.SYOKEIHI_FL <> 1 Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝区＝諸経費の場合は諸経費の商品を指定してください。")
                            PO_blnErrFlg = True
                        End If
                    End If

                Case Else
                    If CInt(PO_newRow.Item("HinLstIdx")) >= 0 Then
                        If MDL_C22_001.g_HinLst(CInt(PO_newRow.Item("HinLstIdx"))).HinMst.SYOKEIHI_FL = 1 Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝区＝諸経費ではない場合、諸経費の商品は指定できません。")
                            PO_blnErrFlg = True
                        End If
                    End If

            End Select


            '数量1
            If PO_newRow.Item("SUR").ToString().Trim() = "" Then
                Select Case PO_newRow.Item("DENKU_CD").ToString()
                    Case "190"
                    Case Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が指定されていません。")
                        PO_blnErrFlg = True
                End Select
            End If

            '課税区分
            If PO_newRow.Item("KAZEI_CD").ToString().Trim() = "" Then
                Select Case PO_newRow.Item("DENKU_CD").ToString()
                    Case "190"
                    Case Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "課税区分コードが指定されていません。")
                        PO_blnErrFlg = True
                End Select
            Else
                If CInt(PO_newRow.Item("KazeiLstIdx")) >= 0 Then
                    ' The tax class must have ZEIBUN 2, which the message describes as the
                    ' purchase classification.
                    If MDL_C22_001.g_KazeiLst(CInt(PO_newRow.Item("KazeiLstIdx"))).KazeiMst.ZEIBUN <> 2 Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "課税区分コードが不正です。課税区分分類が「仕入」の課税区分を指定してください。")
                        PO_blnErrFlg = True
                    End If
                End If
            End If

            ' A warehouse is required only for inventory-managed products on these slip types. For
            ' every other slip type any imported warehouse code is discarded.
            Select Case PO_newRow.Item("DENKU_CD").ToString()
                Case "110", "111", "112",
                    "120", "121", "122",
                    "130", "131", "132"
                    If CInt(PO_newRow.Item("HinLstIdx")) >= 0 Then
                        If MDL_C22_001.g_HinLst(CInt(PO_newRow.Item("HinLstIdx"))).HinMst.ZAIKO_YOUHI = FKDef.genmZaikoYouhi.Need AndAlso
                            PO_newRow.Item("SOUKO_CD").ToString() = "" Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "在庫管理要の商品は倉庫の指定が必須です。")
                            PO_blnErrFlg = True
                        End If
                    End If
                Case Else
                    PO_newRow.Item("SOUKO_CD") = ""
            End Select

            If PO_newRow.Item("HIN_SYU_CD").ToString() <> "" Then
                Select Case PO_newRow.Item("DENKU_CD").ToString()
                    Case "190"
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要伝区は種別は設定できません")
                        PO_blnErrFlg = True
                End Select
            End If

            ' The function returns 0 even when errors were listed for this row.
            ImportDataErrChk_Sir = 0
        Catch ex As Exception
            ' Frame 0 is this method, so the message names its declaring type and method.
            Dim P_Frame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        P_Frame.GetMethod.ReflectedType.ToString & vbCrLf & P_Frame.GetMethod.Name
        End Try

    End Function
#End Region

End Module
