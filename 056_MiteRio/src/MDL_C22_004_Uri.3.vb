Partial Module MDL_C22_004_Uri
    ''' <summary>
    ''' 売上/売上返品　インポートデータ　レコード１行１項目を転写
    ''' </summary>
    ''' <param name="PI_OneKmk">(INPUT)インポート項目定義１項目</param>
    ''' <param name="PO_newRow">(I/O)    インポートデータ　新規行(値を転写するレコードエリア)</param>
    ''' <param name="PI_sImpCol">(INPUT)読み込んだ１項目の値</param>
    ''' <param name="PO_ImpErrLst">(I/O)インポートエラーリスト</param>
    ''' <param name="PI_Row">(INPUT)行番号</param>
    ''' <param name="PO_blnErrFlg">(OUTPUT)インポートエラーの有無</param>
    ''' <param name="PO_strImpKey">(I/O)インポートキーの値</param>
    ''' <param name="PO_ErrMsg">(OUTPUT)例外発生時のエラーメッセージ</param>
    ''' <returns>0:正常終了 0以外:エラー</returns>
    ''' <remarks>
    ''' </remarks>
    ''' <history>
    ''' </history>
    Private Function ReadImportDataToNewRow_Uri(PI_OneKmk As KoumokuDef,
                                                ByRef PO_newRow As DataRow,
                                                PI_sImpCol As String,
                                                ByRef PO_ImpErrLst As List(Of typImpErr),
                                                PI_Row As Integer,
                                                ByRef PO_blnErrFlg As Boolean,
                                                ByRef PO_strImpKey As String,
                                                ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "ReadImportDataToNewRow_Uri"

        ' The result stays -255 unless the Try block runs to its end. Every GoTo procEnd and every
        ' caught exception therefore returns -255, so any non-zero result means the import must
        ' stop. Ordinary data errors still return 0; they are reported only through PO_blnErrFlg
        ' and PO_ImpErrLst.
        Dim intCnt As Integer = -255
        ' intRtn holds the result of whichever helper ran last. In the DENKU_CD case it holds a
        ' list position, not a status code.
        Dim intRtn As Integer = 0
        ' intIdx is what an AddTo*Lst call leaves for the code's entry in its global list, and it
        ' is written to the matching *LstIdx column. It starts at -1, so a blank code stores -1,
        ' meaning no list entry.
        Dim intIdx As Integer = -1

        Try

            'テーブルレイアウト定義の順番で処理を行う
            Select Case PI_OneKmk.ID

                ' Each call handles exactly one field. An ID with no Case here writes nothing and
                ' raises no error.
                Case "DEN_NO" '伝票No
                    ' Every text field is trimmed before it is stored, so the stored value, the
                    ' length checks and the import key all use the trimmed text.
                    PO_newRow("DEN_NO") = PI_sImpCol.Trim()

                    ' DEN_NO is required and checked only when slip numbers are entered by hand
                    ' (Nyuryoku). Under any other numbering method the trimmed text, even when
                    ' empty, is stored without checks.
                    If g_Saiban.SaibanHou_Uri = genmSaibanHou.Nyuryoku Then

                        If PO_newRow("DEN_NO").ToString() = "" Then
                            '伝票Noが指定されていない場合、エラーとするが、処理は継続
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝票Noが指定されていません。")
                            ' This method only ever sets PO_blnErrFlg to True and never clears it.
                            ' The caller must reset it before each record if the flag is meant to
                            ' be per row.
                            PO_blnErrFlg = True
                        Else
                            ' Helpers such as CheckDenNo, CheckTime, CheckCode and the AddTo*Lst
                            ' functions are passed PI_Row itself, while the direct AddToImpErrLst
                            ' calls in this method pass PI_Row + 1.
                            intRtn = CheckDenNo(PO_newRow("DEN_NO"), PO_ImpErrLst, PI_Row, "伝票No", PO_ErrMsg)
                            If intRtn <> 0 Then
                                'エラーがあった場合でも取り込みを継続する
                                PO_blnErrFlg = True
                            End If
                        End If

                    End If

                Case "DEN_YMD" '売上/返品日
                    PO_newRow("DEN_YMD") = PI_sImpCol.Trim()

                    ' A blank date gets only the required error, and an invalid one only the
                    ' format error. The entry-period limits are checked only for a date
                    ' Com06_CheckYmd accepts, and a blank limit means there is no bound on that
                    ' side.
                    If PO_newRow("DEN_YMD").ToString() = "" Then
                        '未入力は必須エラー
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "売上日が指定されていません。")
                        PO_blnErrFlg = True
                    ElseIf Com06_CheckYmd(PO_newRow("DEN_YMD").ToString()) <> 0 Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "売上日が不正です。")
                        PO_blnErrFlg = True   'エラー
                    Else

                        '入力可能範囲最小(自)未設定またはスペース以外の時
                        If Trim(gunyINP_MIN_YMD) <> "" Then
                            'かつ売上/返品日が入力可能範囲最小(自)より小さい時
                            If gunyINP_MIN_YMD > PO_newRow("DEN_YMD").ToString() Then
                                ' The limit and DEN_YMD are compared as strings, so the order is
                                ' correct only when both are digit strings of equal length written
                                ' year first. Both bounds are tested, and each failure adds its
                                ' own error.
                                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "売上日が入力可能年月日自(" &
                                               Com06.ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")未満のため、取込処理できません。")
                                PO_blnErrFlg = True   '注意
                            End If
                        End If
                        '入力可能範囲最大(至)未設定またはスペース以外の時
                        If Trim(gunyINP_MAX_YMD) <> "" Then
                            'かつ日付が入力可能範囲最大(至)より大きい時
                            If PO_newRow("DEN_YMD").ToString() > gunyINP_MAX_YMD Then
                                AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "売上日が入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")超のため、取込処理できません。")
                                PO_blnErrFlg = True   '注意
                            End If
                        End If

                    End If

                Case "SIME_YMD" '請求締日
                    PO_newRow("SIME_YMD") = PI_sImpCol.Trim()

                    ' SIME_YMD is checked only for presence; its date format is not validated
                    ' here.
                    If PO_newRow("SIME_YMD").ToString() = "" Then
                        '未入力は必須エラー
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "請求締日が指定されていません。")
                        PO_blnErrFlg = True
                    End If

                Case "KEIJO_FL" '計上
                    Select Case PI_sImpCol.Trim()
                        ' Only the exact text "0" or "1" is accepted. Anything else, including a
                        ' blank, is logged and replaced by 0, so the column always holds one of
                        ' the two values.
                        Case 0.ToString(), 1.ToString()
                            PO_newRow("KEIJO_FL") = PI_sImpCol.Trim()
                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "計上が不正です。(計上する：" & 0.ToString() & "、計上しない：" & 1.ToString() & "が指定できます）")
                            PO_newRow("KEIJO_FL") = 0   '計上する
                            PO_blnErrFlg = True
                    End Select

                Case "SIYO_NITTEI" '使用日程
                    PO_newRow("SIYO_NITTEI") = PI_sImpCol.Trim()

                    ' Com06_StrCut cuts the text to 40 bytes from the left; if the cut differs
                    ' from the value, the value is longer than 40 bytes. The full value stays in
                    ' the row and is not truncated. Every byte-length check below uses this
                    ' pattern with its own limit.
                    If Com06_StrCut(PO_newRow("SIYO_NITTEI"), 40, "L") <> CStr(PO_newRow("SIYO_NITTEI")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "使用日程が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "START_YMD" '開始日
                    PO_newRow("START_YMD") = PI_sImpCol.Trim()

                    If PO_newRow("START_YMD").ToString() = "" Then
                        '未入力は必須エラー
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "開始日が指定されていません。")
                        PO_blnErrFlg = True
                    End If

                    ' A blank START_YMD has already received the required error, so the format
                    ' check skips it to avoid a second error on the same field.
                    If PO_newRow("START_YMD").ToString() = "" OrElse
                        Com06_CheckYmd(PO_newRow("START_YMD").ToString()) = 0 Then
                        '何もしない
                    Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "開始日が不正です。")
                        PO_blnErrFlg = True   'エラー
                    End If

                Case "KIKAN_END_YMD" '終了日
                    PO_newRow("KIKAN_END_YMD") = PI_sImpCol.Trim()

                    'KIKAN_END_YMD(期間：終了日)は未入力可です。
                    If PO_newRow("KIKAN_END_YMD").ToString() = "" OrElse
                        Com06_CheckYmd(PO_newRow("KIKAN_END_YMD").ToString()) = 0 Then
                        '何もしない
                    Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "終了日が不正です。")
                        PO_blnErrFlg = True   'エラー
                    End If

                Case "HAIT_YMD" '配達日
                    PO_newRow("HAIT_YMD") = PI_sImpCol.Trim()

                    If PO_newRow("HAIT_YMD").ToString() = "" Then
                        '未入力の時は必須エラー
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "配達日が指定されていません。")
                        PO_blnErrFlg = True
                    End If

                    ' As with START_YMD, a blank HAIT_YMD gets only the required error, not a
                    ' format error as well.
                    If PO_newRow("HAIT_YMD").ToString() = "" OrElse
                        Com06_CheckYmd(PO_newRow("HAIT_YMD").ToString()) = 0 Then
                        '何もしない
                    Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "配達日が不正です。")
                        PO_blnErrFlg = True   'エラー
                    End If

                Case "HAIT_TIME" '配達時刻
                    PO_newRow("HAIT_TIME") = PI_sImpCol.Trim()

                    If PO_newRow("HAIT_TIME").ToString() = "" Then
                        '未入力であっても必須エラーにはしない

                    Else
                        intRtn = CheckTime(PO_newRow("HAIT_TIME"), PO_ImpErrLst, PI_Row, "配達時刻", PO_ErrMsg)
                        If intRtn <> 0 Then
                            'エラーがあった場合でも取り込みを継続する
                            PO_blnErrFlg = True
                        End If

                    End If

                Case "HAIT_KBN" '配達区分
                    PO_newRow("HAIT_KBN") = PI_sImpCol.Trim()

                    '未入力であっても必須エラーにはしない
                    If CStr(PO_newRow("HAIT_KBN")) <> "" Then

                        '文字属性チェック、マスタチェック
                        intRtn = CheckCode(PO_newRow("HAIT_KBN"), PO_ImpErrLst, PI_Row, "配達区分", PO_ErrMsg)
                        If intRtn <> 0 Then
                            'エラーがあった場合でも取り込みを継続する
                            PO_blnErrFlg = True
                        End If

                        '文字数チェック
                        If Com06_StrCut(PO_newRow("HAIT_KBN"), 4, "L") <> CStr(PO_newRow("HAIT_KBN")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "配達区分が" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        ' CheckCode and the byte-length check have already run, and this lookup
                        ' runs even when they failed. intIdx, as left by this call, becomes
                        ' HaitLstIdx.
                        intRtn = AddToHaihenKbnLst(PO_newRow("HAIT_KBN"), genmHaihenFl.UriHaitatu,
                                                   g_HaitKbnLst, intIdx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If intRtn <> 0 Then
                            ' Result 15 is the only recoverable failure. The code is cleared and
                            ' the row goes on with an error. Any other non-zero result jumps to
                            ' procEnd, which skips storing HaitLstIdx and the import key and
                            ' returns -255.
                            If intRtn = 15 Then
                                PO_newRow("HAIT_KBN") = ""
                                'エラーがあった場合でも取り込みを継続する
                                PO_blnErrFlg = True
                            Else
                                GoTo procEnd
                            End If
                        End If

                    End If
                    ' HaitLstIdx is stored even when the code is blank (then -1) or was cleared by
                    ' result 15; only the abort path skips it.
                    PO_newRow("HaitLstIdx") = intIdx
                    intIdx = -1   '0始まりのインデックス番号なので「-1」

                Case "HAIT_JOKEN" '配達条件
                    PO_newRow("HAIT_JOKEN") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("HAIT_JOKEN"), 40, "L") <> CStr(PO_newRow("HAIT_JOKEN")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "配達条件が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "END_YMD" '終了日
                    PO_newRow("END_YMD") = PI_sImpCol.Trim()

                    '終了日(END_YMD)は未入力可です。
                    If PO_newRow("END_YMD").ToString() = "" OrElse
                        Com06_CheckYmd(PO_newRow("END_YMD").ToString()) = 0 Then
                        '何もしない
                    Else
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "配達日が不正です。")
                        PO_blnErrFlg = True   'エラー
                    End If

                Case "HENK_TIME" '返却時刻
                    PO_newRow("HENK_TIME") = PI_sImpCol.Trim()

                    If PO_newRow("HENK_TIME").ToString() = "" Then
                        '未入力であっても必須エラーにはしない

                    Else
                        intRtn = CheckTime(PO_newRow("HENK_TIME"), PO_ImpErrLst, PI_Row, "返却時刻", PO_ErrMsg)
                        If intRtn <> 0 Then
                            'エラーがあった場合でも取り込みを継続する
                            PO_blnErrFlg = True
                        End If

                    End If

                Case "HENK_KBN" '返却区分
                    PO_newRow("HENK_KBN") = PI_sImpCol.Trim()

                    '未入力であっても必須エラーにはしない
                    If CStr(PO_newRow("HENK_KBN")) <> "" Then

                        '文字属性チェック、マスタチェック
                        intRtn = CheckCode(PO_newRow("HENK_KBN"), PO_ImpErrLst, PI_Row, "配達区分", PO_ErrMsg)
                        If intRtn <> 0 Then
                            'エラーがあった場合でも取り込みを継続する
                            PO_blnErrFlg = True
                        End If

                        '文字数チェック
                        If Com06_StrCut(PO_newRow("HENK_KBN"), 4, "L") <> CStr(PO_newRow("HENK_KBN")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "返却区分が" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        ' This follows the same flow as HAIT_KBN, but against g_HenkKbnLst with
                        ' the return flag; result 15 clears HENK_KBN.
                        intRtn = AddToHaihenKbnLst(PO_newRow("HENK_KBN"), genmHaihenFl.UriHenkyaku,
                                                   g_HenkKbnLst, intIdx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If intRtn <> 0 Then
                            If intRtn = 15 Then
                                PO_newRow("HENK_KBN") = ""
                                'エラーがあった場合でも取り込みを継続する
                                PO_blnErrFlg = True
                            Else
                                GoTo procEnd
                            End If
                        End If

                    End If
                    PO_newRow("HenkLstIdx") = intIdx
                    intIdx = -1   '0始まりのインデックス番号なので「-1」

                Case "HENK_JOKEN" '返却条件
                    PO_newRow("HENK_JOKEN") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("HENK_JOKEN"), 40, "L") <> CStr(PO_newRow("HENK_JOKEN")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "返却条件が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "KIKAN" '期間
                    PO_newRow("KIKAN") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("KIKAN"), 8, "L") <> CStr(PO_newRow("KIKAN")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "期間が" & 8 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "TORIHIKI_HOU" '取引方法
                    PO_newRow("TORIHIKI_HOU") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("TORIHIKI_HOU"), 40, "L") <> CStr(PO_newRow("TORIHIKI_HOU")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "取引方法が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "SIHARAI_CD" '支払方法コード
                    PO_newRow("SIHARAI_CD") = PI_sImpCol.Trim()

                    '未入力であっても必須エラーにはしない
                    If CStr(PO_newRow("SIHARAI_CD")) <> "" Then

                        '文字属性チェック、マスタチェック
                        intRtn = CheckCode(PO_newRow("SIHARAI_CD"), PO_ImpErrLst, PI_Row, "支払方法", PO_ErrMsg)
                        If intRtn <> 0 Then
                            'エラーがあった場合でも取り込みを継続する
                            PO_blnErrFlg = True
                        End If

                        '文字数チェック
                        If Com06_StrCut(PO_newRow("SIHARAI_CD"), 2, "L") <> CStr(PO_newRow("SIHARAI_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "支払方法コードが" & 2 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        ' Result 15 clears SIHARAI_CD and stores the index as left by the call;
                        ' any other failure aborts the import.
                        intRtn = AddToShiharaiLst(PO_newRow("SIHARAI_CD"), g_ShiharaiLst, intIdx,
                                                   PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If intRtn <> 0 Then
                            If intRtn = 15 Then
                                PO_newRow("SIHARAI_CD") = ""
                                'エラーがあった場合でも取り込みを継続する
                                PO_blnErrFlg = True
                            Else
                                GoTo procEnd
                            End If
                        End If

                    End If
                    PO_newRow("ShiharaiLstIdx") = intIdx
                    intIdx = -1   '0始まりのインデックス番号なので「-1」

                Case "MOKUTEKI_CD" '目的コード
                    PO_newRow("MOKUTEKI_CD") = PI_sImpCol.Trim()

                    '未入力であっても必須エラーにはしない
                    If CStr(PO_newRow("MOKUTEKI_CD")) <> "" Then

                        '文字属性チェック、マスタチェック
                        intRtn = CheckCode(PO_newRow("MOKUTEKI_CD"), PO_ImpErrLst, PI_Row, "支払方法", PO_ErrMsg)
                        If intRtn <> 0 Then
                            'エラーがあった場合でも取り込みを継続する
                            PO_blnErrFlg = True
                        End If

                        '文字数チェック
                        If Com06_StrCut(PO_newRow("MOKUTEKI_CD"), 2, "L") <> CStr(PO_newRow("MOKUTEKI_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "支払方法コードが" & 2 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        intRtn = AddToMokutekiLst(PO_newRow("MOKUTEKI_CD"), g_MokutekiLst, intIdx,
                                                   PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If intRtn <> 0 Then
                            If intRtn = 15 Then
                                PO_newRow("MOKUTEKI_CD") = ""
                                'エラーがあった場合でも取り込みを継続する
                                PO_blnErrFlg = True
                            Else
                                GoTo procEnd
                            End If
                        End If

                    End If
                    PO_newRow("MokutekiLstIdx") = intIdx
                    intIdx = -1   '0始まりのインデックス番号なので「-1」

                Case "TIKU_CD" '地区コード
                    PO_newRow("TIKU_CD") = PI_sImpCol.Trim()

                    '未入力であっても必須エラーにはしない
                    If CStr(PO_newRow("TIKU_CD")) <> "" Then

                        '文字属性チェック、マスタチェック
                        intRtn = CheckCode(PO_newRow("TIKU_CD"), PO_ImpErrLst, PI_Row, "地区", PO_ErrMsg)
                        If intRtn <> 0 Then
                            'エラーがあった場合でも取り込みを継続する
                            PO_blnErrFlg = True
                        End If

                        '文字数チェック
                        If Com06_StrCut(PO_newRow("TIKU_CD"), 4, "L") <> CStr(PO_newRow("TIKU_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "地区コードが" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        intRtn = AddToTikuLst(PO_newRow("TIKU_CD"), g_TikuLst, intIdx,
                                               PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If intRtn <> 0 Then
                            If intRtn = 15 Then
                                PO_newRow("TIKU_CD") = ""
                                'エラーがあった場合でも取り込みを継続する
                                PO_blnErrFlg = True
                            Else
                                GoTo procEnd
                            End If
                        End If

                    End If
                    PO_newRow("TikuLstIdx") = intIdx
                    intIdx = -1   '0始まりのインデックス番号なので「-1」

                Case "TOKSK_CD" '得意先コード
                    PO_newRow("TOKSK_CD") = PI_sImpCol.Trim()

                    ' The customer code is required. A blank code skips CheckCode and the list
                    ' lookup, so TokskLstIdx is -1 and the usage check below does nothing.
                    If CStr(PO_newRow("TOKSK_CD")) = "" Then
                        '必須エラー
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "得意先コードが指定されていません。")
                        PO_blnErrFlg = True
                    Else
                        '文字属性チェック、マスタチェック
                        intRtn = CheckCode(PO_newRow("TOKSK_CD"), PO_ImpErrLst, PI_Row, "得意先", PO_ErrMsg)
                        If intRtn <> 0 Then
                            'エラーがあった場合でも取り込みを継続する
                            PO_blnErrFlg = True
                        End If

                        '文字数チェック
                        If Com06_StrCut(PO_newRow("TOKSK_CD"), 14, "L") <> CStr(PO_newRow("TOKSK_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "得意先コードが" & 14 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        intRtn = AddToTokskLst(PO_newRow("TOKSK_CD"), g_TokskLst, intIdx,
                                               PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If intRtn <> 0 Then
                            ' Result 15 clears the required customer code, so the row ends with an
                            ' error and an empty TOKSK_CD.
                            If intRtn = 15 Then
                                PO_newRow("TOKSK_CD") = ""
                                '必須エラー
                                PO_blnErrFlg = True
                            Else
                                GoTo procEnd
                            End If
                        End If

                    End If
                    PO_newRow("TokskLstIdx") = intIdx
                    intIdx = -1   '0始まりのインデックス番号なので「-1」

                    '使用区分の確認(使用区分使用しない場合、エラー)
                    If CInt(PO_newRow("TokskLstIdx")) >= 0 Then   '得意先が見つかった場合
                        ' The index points into g_TokskLst as filled by AddToTokskLst, so the
                        ' usage flag is checked only for a customer that was found. This check
                        ' still runs when CheckCode or the byte-length check has already failed,
                        ' so one code can produce several errors.
                        If g_TokskLst(CInt(PO_newRow("TokskLstIdx"))).TokskMst.SIYO_KBN <> genmSiyoKbn.SiyoOn Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "得意先の使用区分が「使用する」ではありません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                Case "TOKSK_NM1" '得意先名１
                    PO_newRow("TOKSK_NM1") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("TOKSK_NM1"), 100, "L") <> CStr(PO_newRow("TOKSK_NM1")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "得意先名１が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "TOKSK_NM2" '得意先名２
                    PO_newRow("TOKSK_NM2") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("TOKSK_NM2"), 100, "L") <> CStr(PO_newRow("TOKSK_NM2")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "得意先名２が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "GOTANTOU" '御担当
                    PO_newRow("GOTANTOU") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("GOTANTOU"), 20, "L") <> CStr(PO_newRow("GOTANTOU")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "先方担当者が" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "TOKSK_TNO" '先方注文No
                    PO_newRow("TOKSK_TNO") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("TOKSK_TNO"), 20, "L") <> CStr(PO_newRow("TOKSK_TNO")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "先方注文Noが" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "SIME_TYPE" '締切形式
                    PO_newRow("SIME_TYPE") = PI_sImpCol.Trim()

                    If CStr(PO_newRow("SIME_TYPE")) = "1" Or CStr(PO_newRow("SIME_TYPE")) = "2" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "締切形式に" & 0 & "," & 2 & "以外が設定されています。")
                        PO_blnErrFlg = True   'エラー
                    End If

                Case "TAN_CD" '担当コード
                    PO_newRow("TAN_CD") = PI_sImpCol.Trim()

                    If CStr(PO_newRow("TAN_CD")) = "" Then
                        '必須エラー
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "営業担当コードが指定されていません。")
                        PO_blnErrFlg = True
                    Else
                        '文字属性チェック、マスタチェック
                        intRtn = CheckCode(PO_newRow("TAN_CD"), PO_ImpErrLst, PI_Row, "営業担当", PO_ErrMsg)
                        If intRtn <> 0 Then
                            'エラーがあった場合でも取り込みを継続する
                            PO_blnErrFlg = True
                        End If

                        '文字数チェック
                        If Com06_StrCut(PO_newRow("TAN_CD"), 4, "L") <> CStr(PO_newRow("TAN_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "営業担当コードが" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        intRtn = AddToTanLst(PO_newRow("TAN_CD"), g_TanLst, intIdx,
                                               PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If intRtn <> 0 Then
                            If intRtn = 15 Then
                                PO_newRow("TAN_CD") = ""
                                '必須エラー
                                PO_blnErrFlg = True
                            Else
                                GoTo procEnd
                            End If
                        End If

                    End If
                    PO_newRow("TanLstIdx") = intIdx
                    intIdx = -1   '0始まりのインデックス番号なので「-1」

                Case "KENMEI" '件名
                    PO_newRow("KENMEI") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("KENMEI"), 40, "L") <> CStr(PO_newRow("KENMEI")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "件名が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "NOUNYU_CD" '納入先コード
                    PO_newRow("NOUNYU_CD") = PI_sImpCol.Trim()

                    If CStr(PO_newRow("NOUNYU_CD")) <> "" Then
                        '文字属性チェック、マスタチェック
                        intRtn = CheckCode(PO_newRow("NOUNYU_CD"), PO_ImpErrLst, PI_Row, "納入先", PO_ErrMsg)
                        If intRtn <> 0 Then
                            'エラーがあった場合でも取り込みを継続する
                            PO_blnErrFlg = True
                        End If

                        '文字数チェック
                        If Com06_StrCut(PO_newRow("NOUNYU_CD"), 14, "L") <> CStr(PO_newRow("NOUNYU_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要コードが" & 14 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        intRtn = AddToNounyuLst(PO_newRow("NOUNYU_CD"), g_NounyuLst, intIdx,
                                               PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If intRtn <> 0 Then
                            If intRtn = 15 Then
                                PO_newRow("NOUNYU_CD") = ""
                                '必須エラー
                                PO_blnErrFlg = True
                            Else
                                GoTo procEnd
                            End If
                        End If
                    End If
                    PO_newRow("NounyuLstIdx") = intIdx
                    intIdx = -1   '0始まりのインデックス番号なので「-1」

                Case "NOUNYU_NM1" '納入先名１
                    PO_newRow("NOUNYU_NM1") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("NOUNYU_NM1"), 100, "L") <> CStr(PO_newRow("NOUNYU_NM1")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納入先名１が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "NOUNYU_NM2" '納入先名２
                    PO_newRow("NOUNYU_NM2") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("NOUNYU_NM2"), 100, "L") <> CStr(PO_newRow("NOUNYU_NM2")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納入先名２が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "POST_NO" '郵便番号
                    PO_newRow("POST_NO") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("POST_NO"), 8, "L") <> CStr(PO_newRow("POST_NO")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "郵便番号が" & 8 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "ADR1" '先方住所１
                    PO_newRow("ADR1") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("ADR1"), 100, "L") <> CStr(PO_newRow("ADR1")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納入先住所１が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "ADR2" '先方住所２
                    PO_newRow("ADR2") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("ADR2"), 100, "L") <> CStr(PO_newRow("ADR2")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "納入先住所２が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "TELNO" '電話番号
                    PO_newRow("TELNO") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("TELNO"), 15, "L") <> CStr(PO_newRow("TELNO")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "電話番号が" & 15 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "TEKI_CD" '摘要コード
                    PO_newRow("TEKI_CD") = PI_sImpCol.Trim()

                    If CStr(PO_newRow("TEKI_CD")) <> "" Then
                        '文字属性チェック、マスタチェック
                        intRtn = CheckCode(PO_newRow("TEKI_CD"), PO_ImpErrLst, PI_Row, "摘要", PO_ErrMsg)
                        If intRtn <> 0 Then
                            'エラーがあった場合でも取り込みを継続する
                            PO_blnErrFlg = True
                        End If

                        '文字数チェック
                        If Com06_StrCut(PO_newRow("TEKI_CD"), 7, "L") <> CStr(PO_newRow("TEKI_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要コードが" & 7 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        intRtn = AddToTekiyouLst(PO_newRow("TEKI_CD"), g_TekiyouLst, intIdx,
                                               PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If intRtn <> 0 Then
                            If intRtn = 15 Then
                                PO_newRow("TEKI_CD") = ""
                                '必須エラー
                                PO_blnErrFlg = True
                            Else
                                GoTo procEnd
                            End If
                        End If
                    End If
                    PO_newRow("TekiyouLstIdx") = intIdx
                    intIdx = -1   '0始まりのインデックス番号なので「-1」

                Case "TEKI_NM1" '摘要名１
                    PO_newRow("TEKI_NM1") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("TEKI_NM1"), 20, "L") <> CStr(PO_newRow("TEKI_NM1")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要名１が" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "TEKI_NM2" '摘要名２
                    PO_newRow("TEKI_NM2") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("TEKI_NM2"), 20, "L") <> CStr(PO_newRow("TEKI_NM2")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要名２が" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "MEMO" 'メモ
                    PO_newRow("MEMO") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("MEMO"), 200, "L") <> CStr(PO_newRow("MEMO")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "メモが" & 200 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "DENKU_CD" '伝区コード
                    PO_newRow("DENKU_CD") = PI_sImpCol.Trim()

                    If CStr(PO_newRow("DENKU_CD")).Trim() = "" Then
                        '伝区コードが指定されていない場合、エラーとする
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝区コードが指定されていません。")
                        PO_blnErrFlg = True
                    Else
                        'マスタチェック
                        intRtn = FK07_GetDenkuIdx(g_DenkuAll, PO_newRow("DENKU_CD").ToString())
                        If intRtn <> -1 Then
                            '指定された伝区コードが伝区マスタに存在する場合、問題なしとする
                            '何もしない
                        Else
                            '不正な伝区コード
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝区コードが不正です。")
                            ' An unknown code is cleared, so the row, and the import key if
                            ' DENKU_CD is a key column, holds "" instead of the rejected text.
                            PO_newRow("DENKU_CD") = ""
                            PO_blnErrFlg = True
                        End If

                    End If

                Case "SOUKO_CD" '倉庫コード
                    PO_newRow("SOUKO_CD") = PI_sImpCol.Trim()

                    '未入力であっても必須エラーにはしない
                    If CStr(PO_newRow("SOUKO_CD")) <> "" Then

                        '文字属性チェック、マスタチェック
                        intRtn = CheckCode(PO_newRow("SOUKO_CD"), PO_ImpErrLst, PI_Row, "倉庫", PO_ErrMsg)
                        If intRtn <> 0 Then
                            'エラーがあった場合でも取り込みを継続する
                            PO_blnErrFlg = True
                        End If

                        '文字数チェック
                        If Com06_StrCut(PO_newRow("SOUKO_CD"), 4, "L") <> CStr(PO_newRow("SOUKO_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "倉庫コードが" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        intRtn = AddToSoukoLst(PO_newRow("SOUKO_CD"), g_SoukoLst, intIdx,
                                               PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If intRtn <> 0 Then
                            If intRtn = 15 Then
                                PO_newRow("SOUKO_CD") = ""
                                'エラーがあった場合でも取り込みを継続する
                                PO_blnErrFlg = True
                            Else
                                GoTo procEnd    'DB異常は即処理中止
                            End If
                        End If

                    End If
                    PO_newRow("SoukoLstIdx") = intIdx
                    intIdx = -1   '0始まりのインデックス番号なので「-1」

                Case "HIN_CD" '商品コード
                    PO_newRow("HIN_CD") = PI_sImpCol.Trim()

                    If PO_newRow("HIN_CD").ToString() <> "" Then
                        '文字属性チェック、マスタチェック
                        intRtn = CheckCode(PO_newRow("HIN_CD"), PO_ImpErrLst, PI_Row, "商品", PO_ErrMsg)
                        If intRtn <> 0 Then
                            'エラーがあった場合でも取り込みを継続する
                            PO_blnErrFlg = True
                        End If
                        '文字数チェック
                        If Com06_StrCut(PO_newRow("HIN_CD"), 14, "L") <> CStr(PO_newRow("HIN_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品コードが" & 14 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        intRtn = AddToHinLst(PO_newRow("HIN_CD"), g_HinLst, intIdx,
                                             PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If intRtn <> 0 Then
                            If intRtn = 15 Then
                                PO_newRow("HIN_CD") = ""
                                '除外エラーなら取り込みを継続する
                                PO_blnErrFlg = True
                            Else
                                GoTo procEnd
                            End If
                        End If
                    End If
                    PO_newRow("HinLstIdx") = intIdx
                    intIdx = -1   '0始まりのインデックス番号なので「-1」

                    '使用区分の確認(使用区分使用しない場合、エラー)
                    If CInt(PO_newRow("HinLstIdx")) >= 0 Then   '商品が見つかった場合
                        ' The same rule applies against g_HinLst: the usage flag is checked only
                        ' when the product was found, whatever the earlier checks reported.
                        If g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.SIYO_KBN <> genmSiyoKbn.SiyoOn Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品の使用区分が「使用する」ではありません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                Case "HIN_NM1" '品名１
                    PO_newRow("HIN_NM1") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("HIN_NM1"), 40, "L") <> CStr(PO_newRow("HIN_NM1")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "品名１が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "KIKAKU" '品名２
                    PO_newRow("KIKAKU") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("KIKAKU"), 40, "L") <> CStr(PO_newRow("KIKAKU")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, gstrKIKAKU_TITLE & "が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "HIN_SYU_CD" '商品種別コード
                    PO_newRow("HIN_SYU_CD") = PI_sImpCol.Trim()

                    If CStr(PO_newRow("HIN_SYU_CD")) <> "" Then
                        '文字属性チェック、マスタチェック
                        intRtn = CheckCode(PO_newRow("HIN_SYU_CD"), PO_ImpErrLst, PI_Row, "商品種別", PO_ErrMsg)
                        If intRtn <> 0 Then
                            'エラーがあった場合でも取り込みを継続する
                            PO_blnErrFlg = True
                        End If

                        '文字数チェック
                        If Com06_StrCut(PO_newRow("HIN_SYU_CD"), 3, "L") <> CStr(PO_newRow("HIN_SYU_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品種別コードが" & 3 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        intRtn = AddToHinSyuLst(PO_newRow("HIN_SYU_CD"), g_HinSyuLst, intIdx,
                                               PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If intRtn <> 0 Then
                            If intRtn = 15 Then
                                PO_newRow("HIN_SYU_CD") = ""
                                'エラーがあった場合でも取り込みを継続する
                                PO_blnErrFlg = True
                            Else
                                GoTo procEnd    'DB異常は即処理中止
                            End If
                        End If
                    End If
                    PO_newRow("HinSyuLstIdx") = intIdx
                    intIdx = -1   '0始まりのインデックス番号なので「-1」

                Case "KAZEI_CD" '課税区分コード
                    PO_newRow("KAZEI_CD") = PI_sImpCol.Trim()

                    If CStr(PO_newRow("KAZEI_CD")) <> "" Then
                        '文字属性チェック、マスタチェック
                        intRtn = CheckCode(PO_newRow("KAZEI_CD"), PO_ImpErrLst, PI_Row, "課税区分", PO_ErrMsg)
                        If intRtn <> 0 Then
                            'エラーがあった場合でも取り込みを継続する
                            PO_blnErrFlg = True
                        End If
                        '文字数チェック
                        If Com06_StrCut(PO_newRow("KAZEI_CD"), 3, "L") <> CStr(PO_newRow("KAZEI_CD")) Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "課税区分コードが" & 3 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        intRtn = AddToKazeiLst(PO_newRow("KAZEI_CD"), g_KazeiLst, intIdx,
                                               PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If intRtn <> 0 Then
                            If intRtn = 15 Then
                                PO_newRow("KAZEI_CD") = ""
                                'エラーがあった場合でも取り込みを継続する
                                PO_blnErrFlg = True
                            Else
                                GoTo procEnd
                            End If
                        End If
                    End If
                    PO_newRow("KazeiLstIdx") = intIdx
                    intIdx = -1   '0始まりのインデックス番号なので「-1」

                Case "SUR" '数量
                    ' IsNumeric tests the untrimmed text, while CDec converts the trimmed text;
                    ' both follow the current culture's number format. Blank or whitespace-only
                    ' input is not numeric and falls to the default branch below.
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow("SUR") = CDec(PI_sImpCol.Trim())

                        ' The bounds are inclusive: 9999999 and -9999999 are accepted, and
                        ' 10000000 is rejected. An out-of-range value is still left in the row,
                        ' and the decimal-place check is skipped for it.
                        If CDec(PO_newRow("SUR")) > 9999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が" & 9999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                        ElseIf CDec(PO_newRow("SUR")) < -9999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が" & -9999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            '通常範囲内だが小数点以下の位置が不適切
                        Else
                            ' CheckDecimalPointValue picks its rule from PI_OneKmk.ID and checks
                            ' the text of the value as stored in the row, not the raw input. A
                            ' non-zero result marks the row in error, and -255 stops the whole
                            ' import.
                            intRtn = CheckDecimalPointValue(PO_newRow("SUR").ToString().Trim(), PI_OneKmk.ID,
                                                                    PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If intRtn = 0 Then
                                '正常なので何もしない
                            Else
                                PO_blnErrFlg = True
                                If intRtn = -255 Then
                                    GoTo procEnd
                                End If
                            End If
                        End If

                    Else
                        '数量は空白が正常
                        If PI_sImpCol.Trim() = "" Then
                            ' A blank quantity becomes 0. Non-numeric text is logged, and this
                            ' column is not written for it.
                            PO_newRow("SUR") = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                Case "KOUSEI_SUR" '構成数
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow("KOUSEI_SUR") = CDec(PI_sImpCol.Trim())

                        If CDec(PO_newRow("KOUSEI_SUR")) > 9999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "構成数が" & 9999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                        ElseIf CDec(PO_newRow("KOUSEI_SUR")) < -9999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "構成数が" & -9999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            '通常範囲内だが小数点以下の位置が不適切
                        Else
                            intRtn = CheckDecimalPointValue(PO_newRow("KOUSEI_SUR").ToString().Trim(), PI_OneKmk.ID,
                                                             PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If intRtn = 0 Then
                                '正常なので何もしない
                            Else
                                PO_blnErrFlg = True
                                If intRtn = -255 Then
                                    GoTo procEnd
                                End If
                            End If
                        End If

                    Else
                        '構成数は空白が正常
                        If PI_sImpCol.Trim() = "" Then
                            ' A blank KOUSEI_SUR defaults to 1, not 0 as the other numeric fields
                            ' do.
                            PO_newRow("KOUSEI_SUR") = 1
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "構成数が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                Case "TANI_NM" '単位名称
                    PO_newRow("TANI_NM") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("TANI_NM"), 4, "L") <> CStr(PO_newRow("TANI_NM")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単位名称が" & 4 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "TANKA" '単価
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow("TANKA") = CDec(PI_sImpCol.Trim())

                        ' TANKA and GENTANKA allow up to nine integer digits, ±999,999,999, and
                        ' 1,000,000,000 is rejected.
                        If CDec(PO_newRow("TANKA")) > 999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単価が" & 999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                        ElseIf CDec(PO_newRow("TANKA")) < -999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単価が" & -999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            '通常範囲内だが小数点以下の位置が不適切
                        Else
                            intRtn = CheckDecimalPointValue(PO_newRow("TANKA").ToString().Trim(), PI_OneKmk.ID,
                                                             PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If intRtn = 0 Then
                                '正常なので何もしない
                            Else
                                PO_blnErrFlg = True
                                If intRtn = -255 Then
                                    GoTo procEnd
                                End If
                            End If
                        End If

                    Else
                        '単価は空白が正常
                        If PI_sImpCol.Trim() = "" Then
                            PO_newRow("TANKA") = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単価が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                Case "KIN" '金額
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow("KIN") = CDec(PI_sImpCol.Trim())

                        ' KIN and GENKA allow up to eleven integer digits, ±99,999,999,999, and
                        ' 100,000,000,000 is rejected.
                        If CDec(PO_newRow("KIN")) > 99999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "金額が" & 99999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                        ElseIf CDec(PO_newRow("KIN")) < -99999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "金額が" & -99999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            '通常範囲内だが小数点以下の位置が不適切
                        Else
                            intRtn = CheckDecimalPointValue(PO_newRow("KIN").ToString().Trim(), PI_OneKmk.ID,
                                                             PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If intRtn = 0 Then
                                '正常なので何もしない
                            Else
                                PO_blnErrFlg = True
                                If intRtn = -255 Then
                                    GoTo procEnd
                                End If
                            End If
                        End If

                    Else
                        '金額は空白が正常
                        If PI_sImpCol.Trim() = "" Then
                            PO_newRow("KIN") = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "金額が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                Case "GENTANKA" '原単価
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow("GENTANKA") = CDec(PI_sImpCol.Trim())

                        If CDec(PO_newRow("GENTANKA")) > 999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原単価が" & 999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                        ElseIf CDec(PO_newRow("GENTANKA")) < -999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原単価が" & -999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            '通常範囲内だが小数点以下の位置が不適切
                        Else
                            intRtn = CheckDecimalPointValue(PO_newRow("GENTANKA").ToString().Trim(), PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If intRtn = 0 Then
                                '正常なので何もしない
                            Else
                                PO_blnErrFlg = True
                                If intRtn = -255 Then
                                    GoTo procEnd
                                End If
                            End If
                        End If

                    Else
                        '原単価は空白が正常
                        If PI_sImpCol.Trim() = "" Then
                            PO_newRow("GENTANKA") = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原単価が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                Case "GENKA" '原価
                    If IsNumeric(PI_sImpCol) Then
                        PO_newRow("GENKA") = CDec(PI_sImpCol.Trim())

                        If CDec(PO_newRow("GENKA")) > 99999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原価が" & 99999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                        ElseIf CDec(PO_newRow("GENKA")) < -99999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原価が" & -99999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            '通常範囲内だが小数点以下の位置が不適切
                        Else
                            intRtn = CheckDecimalPointValue(PO_newRow("GENKA").ToString().Trim(), PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                            If intRtn = 0 Then
                                '正常なので何もしない
                            Else
                                PO_blnErrFlg = True
                                If intRtn = -255 Then
                                    GoTo procEnd
                                End If
                            End If
                        End If

                    Else
                        '原価は空白が正常
                        If PI_sImpCol.Trim() = "" Then
                            PO_newRow("GENKA") = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "原価が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                Case "BIKOU" '備考
                    PO_newRow("BIKOU") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("BIKOU"), 40, "L") <> CStr(PO_newRow("BIKOU")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "備考が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "BIKOU2" '備考２
                    PO_newRow("BIKOU2") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("BIKOU2"), 40, "L") <> CStr(PO_newRow("BIKOU2")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "備考２が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "MEI_MEMO" '明細メモ
                    PO_newRow("MEI_MEMO") = PI_sImpCol.Trim()

                    If Com06_StrCut(PO_newRow("MEI_MEMO"), 200, "L") <> CStr(PO_newRow("MEI_MEMO")) Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "明細メモが" & 200 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case "CHECK_MK" 'チェックマーク
                    Select Case PI_sImpCol.Trim()
                        Case ""
                            ' Unlike KEIJO_FL, a blank CHECK_MK is accepted without an error and
                            ' stored as 0.
                            PO_newRow("CHECK_MK") = 0
                        Case "0", "1"
                            PO_newRow("CHECK_MK") = PI_sImpCol.Trim()
                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "チェックマークが不正です。")
                            PO_newRow("CHECK_MK") = 0
                            PO_blnErrFlg = True
                    End Select

            End Select

            ' This runs after the Select, so the key uses the value as finally written: trimmed
            ' text, a code cleared to "" by a result of 15, or a default such as 0 for a blank
            ' amount. Values are appended with no separator, in the order the fields arrive. For
            ' example, "A01" followed by "7" gives "A017". This step is skipped when the method
            ' leaves through procEnd or an exception.
            If PI_OneKmk.isHdCol = True Then
                'インポートキー項目の場合、パラメタに退避(比較用)
                PO_strImpKey = PO_strImpKey & PO_newRow(PI_OneKmk.ID).ToString()
            End If

            'インポート処理終了
            intCnt = 0

        Catch ex As Exception
            ' GetFrame(0) of a StackTrace created here is this method, so the message names
            ' ReadImportDataToNewRow_Uri and its module, not the frame that threw. intCnt stays
            ' -255, and PO_strImpKey is not extended.
            Dim st As StackFrame = (New StackTrace()).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & st.GetMethod.ReflectedType.ToString & vbCrLf _
                      & st.GetMethod.Name
        End Try

' This point is reached by normal fall-through with intCnt 0, by a GoTo from an abort with intCnt
' still -255, and after the Catch with intCnt still -255.
procEnd:
        Return intCnt

    End Function

End Module
