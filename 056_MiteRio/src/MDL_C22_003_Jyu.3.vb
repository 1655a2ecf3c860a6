Partial Module MDL_C22_003_Jyu
    ''' <summary>
    ''' [処理名] ImportDataRowへデータを読み込む
    ''' [機能] 
    ''' [備考]
    ''' </summary>
    ''' <param name="PI_OneKmk">(INP)1項目定義情報</param>
    ''' <param name="PO_newRow">(OUT)新規行</param>
    ''' <param name="PI_sImpCol">(INP)インポートデータ列</param>
    ''' <param name="PO_ImpErrLst">(OUT)エラーリスト</param>
    ''' <param name="PI_Row">(INP)インポート行</param>
    ''' <param name="PO_blnErrFlg">(OUT)エラーが発生した場合True</param>
    ''' <param name="PO_strImpKey">(OUT)キー(HDのみ)</param>
    ''' <returns>0:OK,-1:NG,-255:ｼｽﾃﾑｴﾗｰ</returns>
    Private Function ReadImportDataToNewRow_Jyu(ByVal PI_OneKmk As KoumokuDef, ByRef PO_newRow As DataRow, _
                         ByVal PI_sImpCol As String, ByRef PO_ImpErrLst As List(Of typImpErr), _
                         ByVal PI_Row As Integer, ByRef PO_blnErrFlg As Boolean, ByRef PO_strImpKey As String, ByRef PO_ErrMsg As String) As Integer

        ' RtnCode stays -255 unless the Try block runs to its end. Two things skip both the key
        ' append and the assignment of 0: a GoTo Exit_Function after a master lookup, and a -255
        ' from the decimal check. In those cases the caller gets -255 even though the row may
        ' already hold the trimmed value. Input that only fails validation still returns 0, so
        ' callers must read PO_blnErrFlg and PO_ImpErrLst for that. No path in this function
        ' returns -1.
        Dim RtnCode As Integer = -255
        Dim iRet As Integer = 0

        Dim iRet1 As Integer = 0
        ' idx receives the position in the master list from the AddTo...Lst helpers. It stays -1
        ' when the code is blank and no lookup runs, so a ...LstIdx column of -1 means there is no
        ' master entry. Any later use must test for >= 0 before indexing the global list.
        Dim idx As Integer = -1

        Try

            ' One call handles exactly one field, chosen by PI_OneKmk.ID. Row-level state (the
            ' error flag, the key and the error list) builds up across calls through the ByRef
            ' parameters. PO_blnErrFlg is only ever set to True here and never cleared.
            Select Case PI_OneKmk.ID

                Case Is = "JYU_NO"
                    ' The trimmed value is written before any check. A failing value therefore
                    ' stays in the row unless a later step blanks it, and only the flag and the
                    ' error list record the problem.
                    PO_newRow("JYU_NO") = PI_sImpCol.Trim   '受注No

                    ' The number is validated only in input numbering mode. In automatic numbering
                    ' the trimmed value is still stored, and still becomes part of the key when
                    ' this is a header column, but no check is made.
                    If g_Saiban.SaibanHou_Jyu = FKDef.genmSaibanHou.Nyuryoku Then
                        '採番方法が「入力」の時

                        '正規化チェック
                        If PO_newRow("JYU_NO").ToString = "" Then
                            '未入力
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "受注Noが指定されていません。")
                            PO_blnErrFlg = True

                        Else
                            '正規化チェック
                            iRet = CheckJyuHtuNo(PO_newRow("JYU_NO"), PO_ImpErrLst, PI_Row, "受注No", PO_ErrMsg)
                            ' CheckJyuHtuNo, CheckCode, CheckTime and the AddTo...Lst helpers are
                            ' given PI_Row unchanged. The direct AddToImpErrLst calls in this
                            ' function pass PI_Row + 1 instead. New checks should follow the same
                            ' split.
                            If iRet <> 0 Then
                                PO_blnErrFlg = True
                            End If

                        End If

                    Else
                        '採番方法が「自動採番」の時
                        '領域使用不可
                    End If

                Case Is = "DEN_YMD"
                    ' The order date is required. A blank value gets one message and skips both
                    ' the format check and the range checks.
                    PO_newRow("DEN_YMD") = PI_sImpCol.Trim      '受注日

                    '必須入力チェック
                    If PO_newRow("DEN_YMD").ToString = "" Then
                        '未入力
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "受注日が指定されていません。")
                        PO_blnErrFlg = True

                    Else
                        '正規化チェック
                        iRet = Com06_CheckYmd(PO_newRow("DEN_YMD").ToString)
                        If iRet <> 0 Then
                            '正規化チェックNG
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "受注日が不正です。")
                            PO_blnErrFlg = True

                        Else
                            ' Range checks run only after Com06_CheckYmd has accepted the value. A
                            ' malformed date therefore yields one message, not a format error plus
                            ' a range error.
                            If Trim(gunyINP_MIN_YMD_JYUHTU) <> "" Then

                                ' The dates are compared as strings. This gives chronological
                                ' order only while the bound and the imported value share the same
                                ' fixed-width digit layout. A value equal to the lower bound
                                ' passes; only a strictly earlier one is rejected.
                                If gunyINP_MIN_YMD_JYUHTU > PO_newRow("DEN_YMD").ToString Then

                                    '受発注入力可能年月日自より前の場合
                                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "受注日が受発注入力可能年月日自(" & ToYMDFormat(gunyINP_MIN_YMD_JYUHTU, FORMAT_DATE_TYPE.SLASH_YMD) & ")未満のため、取込処理できません。")
                                    PO_blnErrFlg = True

                                End If

                            End If

                            If Trim(gunyINP_MAX_YMD_JYUHTU) <> "" Then

                                ' This uses the same string comparison as the lower bound, and a
                                ' value equal to the upper bound is accepted. The two range checks
                                ' run independently, and each is skipped when its setting is
                                ' blank.
                                If PO_newRow("DEN_YMD").ToString > gunyINP_MAX_YMD_JYUHTU Then

                                    '受発注入力可能年月日至より後の場合
                                    AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "受注日が受発注入力可能年月日至(" & ToYMDFormat(gunyINP_MAX_YMD_JYUHTU, FORMAT_DATE_TYPE.SLASH_YMD) & ")超のため、取込処理できません。")
                                    PO_blnErrFlg = True

                                End If

                            End If

                        End If
                    End If

                Case Is = "SIYO_NITTEI"
                    ' This shows the byte-limit pattern used for every text field. The value is
                    ' compared with Com06_StrCut of itself at the limit, and any difference is
                    ' reported as exceeding that many bytes. A blank value passes, so the field is
                    ' optional.
                    PO_newRow("SIYO_NITTEI") = PI_sImpCol.Trim      '使用日程

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("SIYO_NITTEI"), 40, "L", False) <> CStr(PO_newRow("SIYO_NITTEI")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "使用日程が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True

                    End If

                Case Is = "START_YMD"
                    PO_newRow("START_YMD") = PI_sImpCol.Trim      '開始日

                    '入力チェック
                    If PO_newRow("START_YMD").ToString = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "開始日が指定されていません。")
                        PO_blnErrFlg = True
                    End If

                    ' This is a separate If rather than an Else of the required check. A blank
                    ' value gets one message from the required check and is skipped here, so each
                    ' input produces at most one message.
                    If PO_newRow("START_YMD").ToString <> "" Then
                        iRet = Com06_CheckYmd(PO_newRow("START_YMD").ToString)
                        If iRet <> 0 Then
                            '正規化チェックNG
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "開始日が不正です。")
                            PO_blnErrFlg = True

                        End If
                    End If

                Case Is = "KIKAN_END_YMD"
                    PO_newRow("KIKAN_END_YMD") = PI_sImpCol.Trim      '期間終了日

                    ' This field is optional: a blank end date is accepted with no message, and
                    ' only a non-blank value is format-checked.
                    If PO_newRow("KIKAN_END_YMD").ToString <> "" Then
                        iRet = Com06_CheckYmd(PO_newRow("KIKAN_END_YMD").ToString)
                        If iRet <> 0 Then
                            '正規化チェックNG
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "終了日が不正です。")
                            PO_blnErrFlg = True

                        End If
                    End If

                Case Is = "HAIT_YMD"
                    PO_newRow("HAIT_YMD") = PI_sImpCol.Trim      '配達日

                    '入力チェック
                    If PO_newRow("HAIT_YMD").ToString = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "配達日が指定されていません。")
                        PO_blnErrFlg = True
                    End If

                    If PO_newRow("HAIT_YMD").ToString <> "" Then
                        iRet = Com06_CheckYmd(PO_newRow("HAIT_YMD").ToString)
                        If iRet <> 0 Then
                            '正規化チェックNG
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "配達日が不正です。")
                            PO_blnErrFlg = True

                        End If
                    End If

                Case Is = "HAIT_TIME"
                    PO_newRow("HAIT_TIME") = PI_sImpCol.Trim      '配達時刻

                    '正規化チェック
                    If PO_newRow("HAIT_TIME").ToString <> "" Then
                        ' CheckTime receives the error list and the label, so this branch adds no
                        ' message of its own and only raises the flag. A blank time is accepted.
                        iRet = CheckTime(PO_newRow("HAIT_TIME"), PO_ImpErrLst, PI_Row, "配達時刻", PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                        End If
                    End If

                Case Is = "HAIT_KBN"
                    PO_newRow("HAIT_KBN") = PI_sImpCol.Trim      '配達区分

                    '正規化チェック
                    If CStr(PO_newRow("HAIT_KBN")) <> "" Then
                        ' The format check, the byte check and the master lookup all run even when
                        ' an earlier one failed, so one bad code can produce several messages.
                        ' Only a lookup result other than 0 or 15 stops processing.
                        iRet = CheckCode(PO_newRow("HAIT_KBN"), PO_ImpErrLst, PI_Row, "配達区分", PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        If Com06_StrCut(PO_newRow("HAIT_KBN"), 4, "L", False) <> CStr(PO_newRow("HAIT_KBN")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "配達区分が" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        '存在チェック⇒品目リストに追加(配送-配達区分)
                        iRet1 = AddToHaihenKbnLst(PO_newRow("HAIT_KBN"), FKDef.genmHaihenFl.UriHaitatu, g_HaitKbnLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        ' A result of 15 means the code is not in the master. The field is
                        ' blanked, the row is flagged, and processing continues, so HaitLstIdx
                        ' below is still written. Any other nonzero result aborts the whole call
                        ' with -255. In that case HaitLstIdx is left unset and no key part is
                        ' appended.
                        Select Case iRet1
                            Case 0
                            Case 15
                                '存在しない場合はブランクとする(警告)
                                PO_newRow("HAIT_KBN") = ""
                                PO_blnErrFlg = True

                            Case Else
                                GoTo Exit_Function

                        End Select

                    End If

                    '配送-配達区分-品目リストのインデックスを設定
                    PO_newRow("HaitLstIdx") = idx
                    idx = -1

                Case Is = "HAIT_JOKEN"
                    PO_newRow("HAIT_JOKEN") = PI_sImpCol.Trim      '配達条件

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("HAIT_JOKEN"), 40, "L", False) <> CStr(PO_newRow("HAIT_JOKEN")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "配達条件が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "END_YMD"
                    PO_newRow("END_YMD") = PI_sImpCol.Trim      '配達完了日

                    If PO_newRow("END_YMD").ToString <> "" Then
                        iRet = Com06_CheckYmd(PO_newRow("END_YMD").ToString)
                        If iRet <> 0 Then
                            '正規化チェック
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "配達日が不正です。")
                            PO_blnErrFlg = True

                        End If
                    End If

                Case Is = "HENK_TIME"
                    PO_newRow("HENK_TIME") = PI_sImpCol.Trim   '返却時刻

                    '正規化チェック
                    If PO_newRow("HENK_TIME").ToString <> "" Then
                        iRet = CheckTime(PO_newRow("HENK_TIME"), PO_ImpErrLst, PI_Row, "返却時刻", PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                        End If
                    End If

                Case Is = "HENK_KBN"
                    PO_newRow("HENK_KBN") = PI_sImpCol.Trim   '返却区分

                    '正規化チェック
                    If CStr(PO_newRow("HENK_KBN")) <> "" Then
                        iRet = CheckCode(PO_newRow("HENK_KBN"), PO_ImpErrLst, PI_Row, "配達区分", PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        If Com06_StrCut(PO_newRow("HENK_KBN"), 4, "L", False) <> CStr(PO_newRow("HENK_KBN")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "返却区分が" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        '存在チェック⇒品目リストに追加(配送-配達区分)
                        iRet1 = AddToHaihenKbnLst(PO_newRow("HENK_KBN"), FKDef.genmHaihenFl.UriHenkyaku, g_HenkKbnLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        ' Returns are handled as for the delivery class: 15 blanks the field and
                        ' flags the row, and any other nonzero result aborts with -255. The lookup
                        ' uses the return flag and g_HenkKbnLst, so HenkLstIdx indexes
                        ' g_HenkKbnLst, not g_HaitKbnLst.
                        Select Case iRet1
                            Case 0
                            Case 15
                                '存在しない場合はブランクとする(警告)
                                PO_newRow("HENK_KBN") = ""
                                PO_blnErrFlg = True

                            Case Else
                                GoTo Exit_Function

                        End Select

                    End If

                    '配送-配達区分-品目リストのインデックスを設定
                    PO_newRow("HenkLstIdx") = idx
                    idx = -1

                Case Is = "HENK_JOKEN"
                    PO_newRow("HENK_JOKEN") = PI_sImpCol.Trim      '返却条件

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("HENK_JOKEN"), 40, "L", False) <> CStr(PO_newRow("HENK_JOKEN")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "返却条件が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "KIKAN"
                    PO_newRow("KIKAN") = PI_sImpCol.Trim   '期間

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("KIKAN"), 8, "L", False) <> CStr(PO_newRow("KIKAN")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "期間が" & 8 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "TIKU_CD"
                    PO_newRow("TIKU_CD") = PI_sImpCol.Trim   '地区コード

                    '正規化チェック
                    If CStr(PO_newRow("TIKU_CD")) <> "" Then
                        iRet = CheckCode(PO_newRow("TIKU_CD"), PO_ImpErrLst, PI_Row, "地区", PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        If Com06_StrCut(PO_newRow("TIKU_CD"), 4, "L", False) <> CStr(PO_newRow("TIKU_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "地区コードが" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        '存在チェック⇒地区リストに追加
                        iRet1 = AddToTikuLst(PO_newRow("TIKU_CD"), g_TikuLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        ' A result of 15 blanks the district code and flags the row. Any other
                        ' nonzero result aborts with -255 and leaves TikuLstIdx unset.
                        Select Case iRet1
                            Case 0
                            Case 15
                                '存在しない場合はブランクとする(警告)
                                PO_newRow("TIKU_CD") = ""
                                PO_blnErrFlg = True

                            Case Else
                                GoTo Exit_Function

                        End Select

                    End If

                    '地区-地区リストのインデックスを設定
                    PO_newRow("TikuLstIdx") = idx
                    idx = -1

                Case Is = "TOKSK_CD"
                    PO_newRow("TOKSK_CD") = PI_sImpCol.Trim      '得意先コード

                    '必須入力チェック
                    If CStr(PO_newRow("TOKSK_CD")) = "" Then
                        '未入力
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "得意先コードが指定されていません。")
                        ' A blank customer code leaves idx at -1, so TokskLstIdx is written as -1
                        ' and the usage check below is skipped.
                        PO_blnErrFlg = True

                    Else
                        '正規化チェック
                        iRet = CheckCode(PO_newRow("TOKSK_CD"), PO_ImpErrLst, PI_Row, "得意先", PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        If Com06_StrCut(PO_newRow("TOKSK_CD"), 14, "L", False) <> CStr(PO_newRow("TOKSK_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "得意先コードが" & 14 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        '得意先取得
                        '存在チェック⇒得意先リストに追加
                        iRet1 = AddToTokskLst(PO_newRow("TOKSK_CD"), g_TokskLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        ' A result of 15 blanks the customer code, leaving idx as the helper set
                        ' it. Any other nonzero result aborts before TokskLstIdx and the usage
                        ' check are reached.
                        Select Case iRet1
                            Case 0
                            Case 15
                                '存在しない場合はブランクとする(警告)
                                PO_newRow("TOKSK_CD") = ""
                                PO_blnErrFlg = True

                            Case Else
                                GoTo Exit_Function

                        End Select

                    End If

                    '得意先-得意先リストのインデックスを設定
                    PO_newRow("TokskLstIdx") = idx
                    idx = -1

                    ' The >= 0 test must come first, and AndAlso stops evaluation there, because
                    ' -1 would be out of range for g_TokskLst. The usage check reads the index
                    ' already stored in TokskLstIdx, so it has to stay after that assignment. A
                    ' blank customer code never reaches it.
                    If CInt(PO_newRow("TokskLstIdx")) >= 0 AndAlso g_TokskLst(CInt(PO_newRow("TokskLstIdx"))).TokskMst.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                        '得意先マスタを取得できた場合で使用区分が「使用する」ではない場合
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "得意先の使用区分が「使用する」ではありません。")
                        PO_blnErrFlg = True
                    End If


                Case Is = "TOKSK_NM1"
                    PO_newRow("TOKSK_NM1") = PI_sImpCol.Trim      '得意先名１

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("TOKSK_NM1"), 100, "L", False) <> CStr(PO_newRow("TOKSK_NM1")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "得意先名１が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "TOKSK_NM2"
                    PO_newRow("TOKSK_NM2") = PI_sImpCol.Trim      '得意先名２

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("TOKSK_NM2"), 100, "L", False) <> CStr(PO_newRow("TOKSK_NM2")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "得意先名２が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "GOTANTOU"
                    PO_newRow("GOTANTOU") = PI_sImpCol.Trim      '御担当

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("GOTANTOU"), 20, "L", False) <> CStr(PO_newRow("GOTANTOU")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "先方担当者が" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "TOKSK_TNO"
                    PO_newRow("TOKSK_TNO") = PI_sImpCol.Trim      '得意先注文No.

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("TOKSK_TNO"), 20, "L", False) <> CStr(PO_newRow("TOKSK_TNO")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "先方注文Noが" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "SIME_TYPE"
                    PO_newRow("SIME_TYPE") = PI_sImpCol.Trim      '締切形式

                    '正規化チェック
                    If CStr(PO_newRow("SIME_TYPE")) = "1" Or CStr(PO_newRow("SIME_TYPE")) = "2" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "締切形式に" & 0 & "," & 2 & "以外が設定されています。")
                        PO_blnErrFlg = True
                    End If

                    'マスタチェックは不要

                Case Is = "TAN_CD"
                    PO_newRow("TAN_CD") = PI_sImpCol.Trim   '営業担当コード

                    '必須入力チェック
                    If CStr(PO_newRow("TAN_CD")) = "" Then
                        '未入力
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "営業担当コードが指定されていません。")
                        PO_blnErrFlg = True

                    Else
                        '正規化チェック
                        iRet = CheckCode(PO_newRow("TAN_CD"), PO_ImpErrLst, PI_Row, "営業担当", PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        If Com06_StrCut(PO_newRow("TAN_CD"), 4, "L", False) <> CStr(PO_newRow("TAN_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "営業担当コードが" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        '存在チェック⇒営業担当リストに追加
                        iRet1 = AddToTanLst(PO_newRow("TAN_CD"), g_TanLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        ' The handling of 0, 15 and other results matches the other code lookups.
                        ' The sales staff code is required, so a blank code is reported above and
                        ' leaves TanLstIdx at -1.
                        Select Case iRet1
                            Case 0
                            Case 15
                                '存在しない場合はブランクとする(警告)
                                PO_newRow("TAN_CD") = ""
                                PO_blnErrFlg = True

                            Case Else
                                GoTo Exit_Function

                        End Select

                    End If

                    '営業担当-営業担当リストのインデックスを設定
                    PO_newRow("TanLstIdx") = idx
                    idx = -1

                Case Is = "KENMEI"
                    PO_newRow("KENMEI") = PI_sImpCol.Trim      '件名

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("KENMEI"), 40, "L", False) <> CStr(PO_newRow("KENMEI")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "件名が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "NOUNYU_CD"
                    PO_newRow("NOUNYU_CD") = PI_sImpCol.Trim      '納入先コード

                    '正規化チェック
                    If CStr(PO_newRow("NOUNYU_CD")) <> "" Then
                        iRet = CheckCode(PO_newRow("NOUNYU_CD"), PO_ImpErrLst, PI_Row, "納入先", PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        If Com06_StrCut(PO_newRow("NOUNYU_CD"), 14, "L", False) <> CStr(PO_newRow("NOUNYU_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納入先コードが" & 14 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        '存在チェック⇒納入先リストに追加
                        iRet1 = AddToNounyuLst(PO_newRow("NOUNYU_CD"), g_NounyuLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        ' The delivery destination code is optional. It is looked up only when
                        ' given, and the result is handled as for the other codes.
                        Select Case iRet1
                            Case 0
                            Case 15
                                '存在しない場合はブランクとする(警告)
                                PO_newRow("NOUNYU_CD") = ""
                                PO_blnErrFlg = True

                            Case Else
                                GoTo Exit_Function

                        End Select

                    End If

                    '得意先-納入先-納入先リストのインデックスを設定
                    PO_newRow("NounyuLstIdx") = idx
                    idx = -1

                Case Is = "NOUNYU_NM1"
                    PO_newRow("NOUNYU_NM1") = PI_sImpCol.Trim      '納入先名１

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("NOUNYU_NM1"), 100, "L", False) <> CStr(PO_newRow("NOUNYU_NM1")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納入先名１が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "NOUNYU_NM2"
                    PO_newRow("NOUNYU_NM2") = PI_sImpCol.Trim      '納入先名２

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("NOUNYU_NM2"), 100, "L", False) <> CStr(PO_newRow("NOUNYU_NM2")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納入先名２が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "POST_NO"
                    PO_newRow("POST_NO") = PI_sImpCol.Trim      '郵便番号

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("POST_NO"), 8, "L", False) <> CStr(PO_newRow("POST_NO")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "郵便番号が" & 8 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "ADR1"
                    PO_newRow("ADR1") = PI_sImpCol.Trim      '納入先住所１

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("ADR1"), 100, "L", False) <> CStr(PO_newRow("ADR1")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納入先住所１が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "ADR2"
                    PO_newRow("ADR2") = PI_sImpCol.Trim      '納入先住所２

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("ADR2"), 100, "L", False) <> CStr(PO_newRow("ADR2")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納入先住所２が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "TELNO"
                    PO_newRow("TELNO") = PI_sImpCol.Trim      '電話番号

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("TELNO"), 15, "L", False) <> CStr(PO_newRow("TELNO")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "電話番号が" & 15 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "TEKI_CD"
                    PO_newRow("TEKI_CD") = PI_sImpCol.Trim   '摘要コード

                    '正規化チェック
                    If CStr(PO_newRow("TEKI_CD")) <> "" Then
                        iRet = CheckCode(PO_newRow("TEKI_CD"), PO_ImpErrLst, PI_Row, "摘要", PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        If Com06_StrCut(PO_newRow("TEKI_CD"), 7, "L", False) <> CStr(PO_newRow("TEKI_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要コードが" & 7 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        '存在チェック⇒摘要リストに追加
                        iRet1 = AddToTekiyouLst(PO_newRow("TEKI_CD"), g_TekiyouLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        ' The tekiyou code gets the same three-way handling as the other lookups.
                        ' Its byte limit of 7 differs from the other codes.
                        Select Case iRet1
                            Case 0
                            Case 15
                                '存在しない場合はブランクとする(警告)
                                PO_newRow("TEKI_CD") = ""
                                PO_blnErrFlg = True

                            Case Else
                                GoTo Exit_Function

                        End Select

                    End If

                    '摘要
                    PO_newRow("TekiyouLstIdx") = idx
                    idx = -1

                Case Is = "TEKI_NM1"
                    PO_newRow("TEKI_NM1") = PI_sImpCol.Trim      '摘要名１

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("TEKI_NM1"), 20, "L", False) <> CStr(PO_newRow("TEKI_NM1")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要名１が" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "TEKI_NM2"
                    PO_newRow("TEKI_NM2") = PI_sImpCol.Trim      '摘要名２

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("TEKI_NM2"), 20, "L", False) <> CStr(PO_newRow("TEKI_NM2")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要名２が" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "MEMO"
                    PO_newRow("MEMO") = PI_sImpCol.Trim         'メモ

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("MEMO"), 200, "L", False) <> CStr(PO_newRow("MEMO")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "メモが" & 200 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "TORIHIKI_HOU"
                    PO_newRow("TORIHIKI_HOU") = PI_sImpCol.Trim      '取引方法

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("TORIHIKI_HOU"), 40, "L", False) <> CStr(PO_newRow("TORIHIKI_HOU")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "取引方法が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "SIHARAI_CD"
                    PO_newRow("SIHARAI_CD") = PI_sImpCol.Trim      '支払方法コード

                    '正規化チェック
                    If CStr(PO_newRow("SIHARAI_CD")) <> "" Then
                        iRet = CheckCode(PO_newRow("SIHARAI_CD"), PO_ImpErrLst, PI_Row, "支払方法", PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        If Com06_StrCut(PO_newRow("SIHARAI_CD"), 2, "L", False) <> CStr(PO_newRow("SIHARAI_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "支払方法コードが" & 2 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        '存在チェック⇒支払方法リストに追加
                        iRet1 = AddToShiharaiLst(PO_newRow("SIHARAI_CD"), g_ShiharaiLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        ' The payment method code gets the same three-way handling, with a 2-byte
                        ' limit.
                        Select Case iRet1
                            Case 0
                            Case 15
                                '存在しない場合はブランクとする(警告)
                                PO_newRow("SIHARAI_CD") = ""
                                PO_blnErrFlg = True

                            Case Else
                                GoTo Exit_Function

                        End Select

                    End If

                    '支払方法
                    PO_newRow("ShiharaiLstIdx") = idx
                    idx = -1

                Case Is = "MOKUTEKI_CD"
                    PO_newRow("MOKUTEKI_CD") = PI_sImpCol.Trim      '目的コード

                    '正規化チェック
                    If CStr(PO_newRow("MOKUTEKI_CD")) <> "" Then
                        iRet = CheckCode(PO_newRow("MOKUTEKI_CD"), PO_ImpErrLst, PI_Row, "支払方法", PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        If Com06_StrCut(PO_newRow("MOKUTEKI_CD"), 2, "L", False) <> CStr(PO_newRow("MOKUTEKI_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "支払方法コードが" & 2 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        '存在チェック⇒目的リストに追加
                        iRet1 = AddToMokutekiLst(PO_newRow("MOKUTEKI_CD"), g_MokutekiLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        ' The purpose code gets the same three-way handling and writes
                        ' MokutekiLstIdx from the g_MokutekiLst lookup.
                        Select Case iRet1
                            Case 0
                            Case 15
                                '存在しない場合はブランクとする(警告)
                                PO_newRow("MOKUTEKI_CD") = ""
                                PO_blnErrFlg = True

                            Case Else
                                GoTo Exit_Function

                        End Select

                    End If

                    '目的
                    PO_newRow("MokutekiLstIdx") = idx
                    idx = -1

                Case Is = "DENKU_CD"
                    '伝区コード
                    PO_newRow("DENKU_CD") = PI_sImpCol.Trim

                    '必須チェック
                    If CStr(PO_newRow("DENKU_CD")).Trim = "" Then
                        '未入力
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝区コードが指定されていません。")
                        PO_blnErrFlg = True

                    Else
                        '伝区コードチェック
                        '存在チェック
                        iRet = FK07_GetDenkuIdx(g_DenkuAll, PO_newRow("DENKU_CD").ToString)
                        ' FK07_GetDenkuIdx returning -1 clears the code and flags the row. This
                        ' code has no CheckCode, byte check or index column, and its lookup
                        ' failure never aborts the call.
                        If iRet = -1 Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝区コードが不正です。")
                            PO_newRow("DENKU_CD") = ""
                            PO_blnErrFlg = True
                        End If
                    End If

                Case Is = "SOUKO_CD"
                    PO_newRow("SOUKO_CD") = PI_sImpCol.Trim      '倉庫コード

                    '正規化チェック
                    If CStr(PO_newRow("SOUKO_CD")) <> "" Then
                        iRet = CheckCode(PO_newRow("SOUKO_CD"), PO_ImpErrLst, PI_Row, "倉庫", PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        If Com06_StrCut(PO_newRow("SOUKO_CD"), 4, "L", False) <> CStr(PO_newRow("SOUKO_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "倉庫コードが" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        '存在チェック⇒倉庫リストに追加
                        iRet1 = AddToSoukoLst(PO_newRow("SOUKO_CD"), g_SoukoLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        ' The warehouse code gets the same three-way handling, and SoukoLstIdx
                        ' indexes g_SoukoLst.
                        Select Case iRet1
                            Case 0
                            Case 15
                                '存在しない場合はブランクとする(警告)
                                PO_newRow("SOUKO_CD") = ""
                                PO_blnErrFlg = True

                            Case Else
                                GoTo Exit_Function

                        End Select

                    End If

                    '倉庫-品目リストのインデックスを設定
                    PO_newRow("SoukoLstIdx") = idx
                    idx = -1

                Case Is = "HIN_CD"
                    PO_newRow("HIN_CD") = PI_sImpCol.Trim      '品目コード

                    '正規化チェック
                    If PO_newRow("HIN_CD").ToString <> "" Then
                        iRet = CheckCode(PO_newRow("HIN_CD"), PO_ImpErrLst, PI_Row, "商品", PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        If Com06_StrCut(PO_newRow("HIN_CD"), 14, "L", False) <> CStr(PO_newRow("HIN_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品コードが" & 14 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        iRet1 = AddToHinLst(PO_newRow("HIN_CD"), g_HinLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        ' A result of 15 means there is no item master entry. The item code is
                        ' cleared and HinLstIdx is still written below, so the usage check is
                        ' skipped when the index is negative.
                        Select Case iRet1
                            Case 0
                            Case 15
                                '商品マスタの登録がない場合
                                PO_newRow("HIN_CD") = ""
                                PO_blnErrFlg = True

                            Case Else
                                GoTo Exit_Function

                        End Select

                    End If

                    '品目-品目リストのインデックスを設定
                    PO_newRow("HinLstIdx") = idx
                    idx = -1

                    ' This is the same guard as for the customer. HinLstIdx must be written first,
                    ' and -1 skips the g_HinLst access and the usage check.
                    If CInt(PO_newRow("HinLstIdx")) >= 0 AndAlso g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.SIYO_KBN <> FKDef.genmSiyoKbn.SiyoOn Then
                        '商品マスタを取得できた場合で使用区分が「使用する」ではない場合
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品の使用区分が「使用する」ではありません。")
                        PO_blnErrFlg = True

                    End If


                Case Is = "HIN_NM1"
                    PO_newRow("HIN_NM1") = PI_sImpCol.Trim      '品目名１

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("HIN_NM1"), 40, "L", False) <> CStr(PO_newRow("HIN_NM1")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "品名１が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "KIKAKU"
                    PO_newRow("KIKAKU") = PI_sImpCol.Trim      '規格

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("KIKAKU"), 40, "L", False) <> CStr(PO_newRow("KIKAKU")) Then
                        ' The label in this message comes from gstrKIKAKU_TITLE rather than a
                        ' fixed text, so the message follows that setting.
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, gstrKIKAKU_TITLE & "が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "HIN_SYU_CD"
                    PO_newRow("HIN_SYU_CD") = PI_sImpCol.Trim      '商品種別コード

                    '正規化チェック
                    If CStr(PO_newRow("HIN_SYU_CD")) <> "" Then
                        iRet = CheckCode(PO_newRow("HIN_SYU_CD"), PO_ImpErrLst, PI_Row, "商品種別", PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        If Com06_StrCut(PO_newRow("HIN_SYU_CD"), 3, "L", False) <> CStr(PO_newRow("HIN_SYU_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品種別コードが" & 3 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        '存在チェック⇒商品種別リストに追加
                        iRet1 = AddToHinSyuLst(PO_newRow("HIN_SYU_CD"), g_HinSyuLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        ' The item category code gets the same three-way handling, with a 3-byte
                        ' limit.
                        Select Case iRet1
                            Case 0
                            Case 15
                                '存在しない場合はブランクとする(警告)
                                PO_newRow("HIN_SYU_CD") = ""
                                PO_blnErrFlg = True

                            Case Else
                                GoTo Exit_Function

                        End Select

                    End If

                    '商品種別リストのインデックスを設定
                    PO_newRow("HinSyuLstIdx") = idx
                    idx = -1

                Case Is = "KAZEI_CD"
                    PO_newRow("KAZEI_CD") = PI_sImpCol.Trim      '課税区分コード

                    '正規化チェック
                    '課税区分の存在チェック
                    If CStr(PO_newRow("KAZEI_CD")) <> "" Then
                        iRet = CheckCode(PO_newRow("KAZEI_CD"), PO_ImpErrLst, PI_Row, "課税区分", PO_ErrMsg)
                        If iRet <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        If Com06_StrCut(PO_newRow("KAZEI_CD"), 3, "L", False) <> CStr(PO_newRow("KAZEI_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "課税区分コードが" & 3 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        '存在チェック⇒課税区分リストに追加
                        iRet1 = AddToKazeiLst(PO_newRow("KAZEI_CD"), g_KazeiLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        ' The tax class code gets the same three-way handling, and KazeiLstIdx
                        ' indexes g_KazeiLst.
                        Select Case iRet1
                            Case 0
                            Case 15
                                '存在しない場合はブランクとする(警告)
                                PO_newRow("KAZEI_CD") = ""
                                PO_blnErrFlg = True

                            Case Else
                                GoTo Exit_Function

                        End Select

                    End If

                    '課税区分リストのインデックスを設定
                    PO_newRow("KazeiLstIdx") = idx
                    idx = -1

                ' IsNumeric tests the raw column, while CDec converts the trimmed one. A blank or
                ' whitespace-only column fails IsNumeric and goes to the default branch. A value
                ' that passes IsNumeric but cannot be converted by CDec throws, which ends in the
                ' Catch with -255. The bounds are inclusive: 9999999 is accepted and 10000000 is
                ' rejected, and a rejected value stays in the row.
                Case Is = "KOUSEI_SUR"
                    '数値チェック
                    If IsNumeric(PI_sImpCol) Then
                        '数値変換
                        PO_newRow("KOUSEI_SUR") = CDec(PI_sImpCol.Trim)

                        '数値整合性チェック
                        If CDec(PO_newRow("KOUSEI_SUR")) > 9999999D Then
                            '最大値超えの場合
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "構成数が" & 9999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True

                        ElseIf CDec(PO_newRow("KOUSEI_SUR")) < -9999999D Then
                            '最小値未満の場合
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "構成数が" & -9999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True

                        Else
                            '小数点チェック
                            iRet = CheckDecimalPointValue(PO_newRow("KOUSEI_SUR").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            ' Decimal places are checked only for values inside the range, using
                            ' the Decimal's string form. A result of 0 passes. Any other result
                            ' except -255 flags the row and continues. A result of -255 also flags
                            ' the row and aborts, so the call returns -255 without the key part.
                            Select Case iRet
                                Case 0
                                Case Is <> -255
                                    PO_blnErrFlg = True
                                Case Else
                                    PO_blnErrFlg = True
                                    GoTo Exit_Function

                            End Select
                        End If

                    Else
                        ' This branch is reached only when IsNumeric failed. A blank value becomes
                        ' 1 here and is not an error. Any other text is reported and the column is
                        ' left unwritten, so it keeps whatever value the row already held.
                        If PI_sImpCol.Trim = "" Then
                            '数値が未設定の時は1
                            PO_newRow("KOUSEI_SUR") = 1
                        Else
                            '数値が設定されていて数値でない時
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "構成数が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True

                        End If
                    End If

                ' The quantity follows the same flow as the component count, with inclusive limits
                ' of ±9999999, except that a blank value becomes 0.
                Case Is = "SUR"
                    '数値チェック
                    If IsNumeric(PI_sImpCol) Then
                        '数値変換
                        PO_newRow("SUR") = CDec(PI_sImpCol.Trim)

                        '数値整合性チェック
                        If CDec(PO_newRow("SUR")) > 9999999D Then
                            '最大値超えの場合
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が" & 9999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True

                        ElseIf CDec(PO_newRow("SUR")) < -9999999D Then
                            '最小値未満の場合
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が" & -9999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True

                        Else
                            '小数点チェック
                            iRet = CheckDecimalPointValue(PO_newRow("SUR").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            Select Case iRet
                                Case 0
                                Case Is <> -255
                                    PO_blnErrFlg = True
                                Case Else
                                    PO_blnErrFlg = True
                                    GoTo Exit_Function

                            End Select
                        End If

                    Else

                        ' A blank quantity becomes 0. Non-numeric text leaves SUR unwritten and
                        ' flags the row.
                        If PI_sImpCol.Trim = "" Then
                            '数値が未設定の時は0
                            PO_newRow("SUR") = 0
                        Else
                            '数値が設定されていて数値でない時
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                Case Is = "TANI_NM"
                    PO_newRow("TANI_NM") = PI_sImpCol.Trim      '単位名称

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("TANI_NM"), 4, "L", False) <> CStr(PO_newRow("TANI_NM")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単位名称が" & 4 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                ' The unit price follows the same flow, with inclusive limits of ±999999999. For
                ' example, 999999999 is accepted and 1000000000 is rejected.
                Case Is = "TANKA"
                    '数値チェック
                    If IsNumeric(PI_sImpCol) Then
                        '数値変換
                        PO_newRow("TANKA") = CDec(PI_sImpCol.Trim)

                        '数値整合性チェック
                        If CDec(PO_newRow("TANKA")) > 999999999D Then
                            '最大値超えの場合
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単価が" & 999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True

                        ElseIf CDec(PO_newRow("TANKA")) < -999999999D Then
                            '最小値未満の場合
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単価が" & -999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True

                        Else
                            '小数点チェック
                            iRet = CheckDecimalPointValue(PO_newRow("TANKA").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            Select Case iRet
                                Case 0
                                Case Is <> -255
                                    PO_blnErrFlg = True
                                Case Else
                                    PO_blnErrFlg = True
                                    GoTo Exit_Function

                            End Select
                        End If

                    Else

                        ' A blank unit price becomes 0 and is not reported.
                        If PI_sImpCol.Trim = "" Then
                            '数値が未設定の時は0
                            PO_newRow("TANKA") = 0
                        Else
                            '数値が設定されていて数値でない時
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単価が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                ' The amount follows the same flow, with inclusive limits of ±99999999999.
                Case Is = "KIN"
                    '数値チェック
                    If IsNumeric(PI_sImpCol) Then
                        '数値変換
                        PO_newRow("KIN") = CDec(PI_sImpCol.Trim)

                        '数値整合性チェック
                        If CDec(PO_newRow("KIN")) > 99999999999D Then
                            '最大値超えの場合
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "金額が" & 99999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True

                        ElseIf CDec(PO_newRow("KIN")) < -99999999999D Then
                            '最小値未満の場合
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "金額が" & -99999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True

                        Else
                            '小数点チェック
                            iRet = CheckDecimalPointValue(PO_newRow("KIN").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            Select Case iRet
                                Case 0
                                Case Is <> -255
                                    PO_blnErrFlg = True
                                Case Else
                                    PO_blnErrFlg = True
                                    GoTo Exit_Function

                            End Select
                        End If

                    Else

                        ' A blank amount becomes 0, and non-numeric text leaves KIN unwritten.
                        If PI_sImpCol.Trim = "" Then
                            '数値が未設定の時は0
                            PO_newRow("KIN") = 0
                        Else
                            '数値が設定されていて数値でない時
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "金額が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                ' The cost unit price has the same limits as TANKA, ±999999999 inclusive.
                Case Is = "GENTANKA"
                    '数値チェック
                    If IsNumeric(PI_sImpCol) Then
                        '数値変換
                        PO_newRow("GENTANKA") = CDec(PI_sImpCol.Trim)

                        '数値整合性チェック
                        If CDec(PO_newRow("GENTANKA")) > 999999999D Then
                            '最大値超えの場合
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原単価が" & 999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True

                        ElseIf CDec(PO_newRow("GENTANKA")) < -999999999D Then
                            '最小値未満の場合
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原単価が" & -999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True

                        Else
                            '小数点チェック
                            iRet = CheckDecimalPointValue(PO_newRow("GENTANKA").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            Select Case iRet
                                Case 0
                                Case Is <> -255
                                    PO_blnErrFlg = True
                                Case Else
                                    PO_blnErrFlg = True
                                    GoTo Exit_Function

                            End Select
                        End If

                    Else

                        ' A blank cost unit price becomes 0, and non-numeric text is reported
                        ' without writing GENTANKA.
                        If PI_sImpCol.Trim = "" Then
                            '数値が未設定の時は0
                            PO_newRow("GENTANKA") = 0
                        Else
                            '数値が設定されていて数値でない時
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原単価が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True

                        End If
                    End If

                ' The cost has the same limits as KIN, ±99999999999 inclusive.
                Case Is = "GENKA"
                    '数値チェック
                    If IsNumeric(PI_sImpCol) Then
                        '数値変換
                        PO_newRow("GENKA") = CDec(PI_sImpCol.Trim)

                        '数値整合性チェック
                        If CDec(PO_newRow("GENKA")) > 99999999999D Then
                            '最大値超えの場合
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原価が" & 99999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True

                        ElseIf CDec(PO_newRow("GENKA")) < -99999999999D Then
                            '最小値未満の場合
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原価が" & -99999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True

                        Else
                            '小数点チェック
                            iRet = CheckDecimalPointValue(PO_newRow("GENKA").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            Select Case iRet
                                Case 0
                                Case Is <> -255
                                    PO_blnErrFlg = True
                                Case Else
                                    PO_blnErrFlg = True
                                    GoTo Exit_Function

                            End Select
                        End If

                    Else

                        ' A blank cost becomes 0, and non-numeric text leaves GENKA unwritten.
                        If PI_sImpCol.Trim = "" Then
                            '数値が未設定の時は0
                            PO_newRow("GENKA") = 0
                        Else
                            '数値が設定されていて数値でない時
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原価が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                Case Is = "BIKOU"
                    PO_newRow("BIKOU") = PI_sImpCol.Trim      '備考

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("BIKOU"), 40, "L", False) <> CStr(PO_newRow("BIKOU")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "備考が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "BIKOU2"
                    PO_newRow("BIKOU2") = PI_sImpCol.Trim      '備考2

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("BIKOU2"), 40, "L", False) <> CStr(PO_newRow("BIKOU2")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "備考２が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "MEI_MEMO"
                    PO_newRow("MEI_MEMO") = PI_sImpCol.Trim         '明細メモ

                    '正規化チェック
                    If Com06_StrCut(PO_newRow("MEI_MEMO"), 200, "L", False) <> CStr(PO_newRow("MEI_MEMO")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "明細メモが" & 200 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "CHECK_MK"
                    'チェックマーク

                    '正規化チェック
                    Select Case PI_sImpCol.Trim
                        ' A blank mark is stored as 0, and "0" or "1" is stored as given. Anything
                        ' else is reported and replaced by 0, so the column never keeps an invalid
                        ' mark.
                        Case Is = ""
                            PO_newRow("CHECK_MK") = 0

                        Case Is = "0", "1"
                            PO_newRow("CHECK_MK") = PI_sImpCol.Trim 'チェックマーク

                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "チェックマークが不正です。")
                            PO_newRow("CHECK_MK") = 0
                            PO_blnErrFlg = True

                    End Select

            End Select

            ' This runs after the Select, so the key part is the value each case left behind. That
            ' value may be trimmed, blanked after a lookup result of 15, converted to Decimal, or
            ' defaulted to 0 or 1. Parts are joined with no separator, and PO_strImpKey is only
            ' appended to, never reset. The caller must clear it before each import row and pass
            ' header columns in a fixed order. For example, "12" then "3" gives the same key as
            ' "1" then "23". An ID that matches no Case writes nothing, but if it is a header
            ' column its row value is still read here, so that column must exist.
            If PI_OneKmk.isHdCol Then
                '行特定可能項目の場合
                PO_strImpKey = PO_strImpKey & PO_newRow(PI_OneKmk.ID).ToString
            End If

            RtnCode = 0

        Catch ex As Exception
            ' Frame 0 of a StackTrace created here is this method, so the message names this
            ' module and this function. RtnCode stays -255 and PO_blnErrFlg is not set, so callers
            ' detect a system error only through the return value and PO_ErrMsg.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod().ReflectedType.ToString & vbCrLf &
                        sf.GetMethod().Name

        End Try

Exit_Function:
        '====================
        ReadImportDataToNewRow_Jyu = RtnCode

    End Function

End Module
