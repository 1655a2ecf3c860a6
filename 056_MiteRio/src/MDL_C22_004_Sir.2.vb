Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread.Model
Imports MiteRio.MDL_C22_001
Imports MiteRio.MDL_C22_004

Partial Module MDL_C22_004_Sir

#Region "仕入インポート"

#Region "仕入データ取込処理"
    ''' <summary>
    ''' インポートデータの1項目にあたる列の数値を新規レコードの1項目に設定
    ''' </summary>
    ''' <param name="PI_OneKmk">項目定義（入力元のCSV項目にあたるもの）</param>
    ''' <param name="PO_newRow">生成するインポート用テーブルの１行</param>
    ''' <param name="PI_sImpCol">インポートファイルの項目（列）の値</param>
    Private Function ReadImportDataToNewRow_Sir(ByVal PI_OneKmk As KoumokuDef, ByRef PO_newRow As DataRow,
                                                ByVal PI_sImpCol As String, ByRef PO_ImpErrLst As List(Of MDL_C22_001.typImpErr),
                                                ByVal PI_Row As Integer, ByRef PO_blnErrFlg As Boolean,
                                                ByRef PO_strImpKey As String, ByRef PO_ErrMsg As String) As Integer
        ' iRtn stays -255 until the normal end of the Try sets it to 0, so every early jump to
        ' Exit_handle returns failure. Field validation errors do not change the return value.
        ' They only add a message to PO_ImpErrLst and set PO_blnErrFlg. A nonzero return means a
        ' helper failed hard or an exception was caught.
        Dim iRtn As Integer = -255  '-255=異常終了
        Dim iChk As Integer = 0
        Dim idx As Integer = -1
        Try
            '取り込んだ項目の種類に応じてチェックを行う

            Select Case PI_OneKmk.ID
                Case Is = "DEN_NO"
                    PO_newRow("DEN_NO") = PI_sImpCol.Trim

                    '入力モード時、必須チェック
                    If g_Saiban.SaibanHou_Sir <> genmSaibanHou.Nyuryoku Then Exit Select
                    If PO_newRow("DEN_NO").ToString = "" Then
                        ' Messages added here report row PI_Row + 1, while the Check* and
                        ' AddTo*Lst helpers are given PI_Row itself.
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝票Noが指定されていません。")
                        PO_blnErrFlg = True
                        Exit Select
                    End If
                    '伝票No入力チェック
                    iChk = CheckDenNo(PO_newRow("DEN_NO"), PO_ImpErrLst, PI_Row, "伝票No", PO_ErrMsg)
                    If iChk <> 0 Then
                        PO_blnErrFlg = True
                        Exit Select
                    End If

                Case Is = "DEN_YMD"
                    PO_newRow("DEN_YMD") = PI_sImpCol.Trim
                    '未入力、日付チェック
                    If PO_newRow("DEN_YMD").ToString() = "" Then  '必須チェック
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "仕入日が指定されていません。")
                        PO_blnErrFlg = True
                        ' Exit Select stops at the first failure, so an empty date never reaches
                        ' the format or range checks and gives exactly one message.
                        Exit Select
                    End If
                    If Com06_CheckYmd(PO_newRow("DEN_YMD").ToString()) <> 0 Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "仕入日が不正です。")
                        PO_blnErrFlg = True
                        Exit Select
                    End If

                    '更新モード時、入力可能年月日自前チェック
                    If Trim(gunyINP_MIN_YMD) <> "" Then
                        ' The limit and the slip date are compared as strings. That follows date
                        ' order only when both hold the same fixed-width digit format, which the
                        ' Com06_CheckYmd check above is relied on to ensure for the imported
                        ' value.
                        If gunyINP_MIN_YMD > PO_newRow("DEN_YMD").ToString() Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "仕入日が入力可能年月日自(" &
                                        ToYMDFormat(gunyINP_MIN_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & ")未満のため、取込処理できません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                    '更新モード時、入力可能年月日至前チェック
                    If Trim(gunyINP_MAX_YMD) <> "" Then
                        ' A date outside both limits can add two messages, because neither limit
                        ' check exits the Select.
                        If gunyINP_MAX_YMD < PO_newRow("DEN_YMD").ToString() Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "仕入日が入力可能年月日至(" &
                                            ToYMDFormat(gunyINP_MAX_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & ")超のため、取込処理できません。")
                            PO_blnErrFlg = True
                        End If
                    End If


                Case Is = "SIME_YMD"
                    PO_newRow("SIME_YMD") = PI_sImpCol.Trim

                    '入力モード時、必須チェック
                    If PO_newRow("SIME_YMD").ToString() = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "支払締日が指定されていません。")
                        PO_blnErrFlg = True
                        Exit Select
                    End If
                Case Is = "KEIJO_FL"
                    Select Case PI_sImpCol.Trim
                        ' Only the string forms of genkKeijo.Keijo and NoKeijo are accepted.
                        ' Surrounding spaces are removed before the comparison.
                        Case Is = genkKeijo.Keijo.ToString, genkKeijo.NoKeijo.ToString
                            PO_newRow("KEIJO_FL") = PI_sImpCol.Trim
                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "計上が不正です。" &
                                                                               "(" & "計上する：" & genkKeijo.Keijo.ToString &
                                                                               "、" & "計上しない：" & genkKeijo.NoKeijo.ToString &
                                                                               "が指定できます）")

                            ' An invalid flag is replaced with Keijo rather than left empty, so
                            ' the row still has a value, but the row is flagged.
                            PO_newRow("KEIJO_FL") = genkKeijo.Keijo
                            PO_blnErrFlg = True
                            Exit Select
                    End Select

                Case Is = "SIYO_NITTEI"
                    PO_newRow("SIYO_NITTEI") = PI_sImpCol.Trim
                    '入力モード時、使用日程チェック
                    If Com06_StrCut(PO_newRow("SIYO_NITTEI"), 40, "L", False) <> PO_newRow("SIYO_NITTEI") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "使用日程が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "START_YMD"
                    PO_newRow("START_YMD") = PI_sImpCol.Trim
                    '未入力、日付チェック
                    If PO_newRow("START_YMD").ToString() = "" Then  '必須チェック
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "開始日が指定されていません。")
                        PO_blnErrFlg = True
                    End If
                    ' The format check is skipped for an empty date, so a missing start date gives
                    ' only the "not specified" message.
                    If PO_newRow("START_YMD").ToString() <> "" Then
                        If Com06_CheckYmd(PO_newRow("START_YMD").ToString()) <> 0 Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "開始日が不正です。")
                            PO_blnErrFlg = True
                        End If
                    End If

                Case Is = "HAIT_YMD"
                    PO_newRow("HAIT_YMD") = PI_sImpCol.Trim
                    '未入力、日付チェック
                    If PO_newRow("HAIT_YMD").ToString() = "" Then  '必須チェック
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "配達日が指定されていません。")
                        PO_blnErrFlg = True
                    End If
                    If PO_newRow("HAIT_YMD").ToString() <> "" Then
                        If Com06_CheckYmd(PO_newRow("HAIT_YMD").ToString()) <> 0 Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "配達日が不正です。")
                            PO_blnErrFlg = True
                        End If
                    End If

                Case Is = "HAIT_TIME"
                    PO_newRow("HAIT_TIME") = PI_sImpCol.Trim
                    ' The delivery time is optional and is checked only when a value was given.
                    If PO_newRow("HAIT_TIME").ToString() <> "" Then
                        iChk = CheckTime(PO_newRow("HAIT_TIME"), PO_ImpErrLst, PI_Row, "配達時刻", PO_ErrMsg)
                        If iChk <> 0 Then
                            PO_blnErrFlg = True
                        End If
                    End If

                Case Is = "HAIT_KBN"
                    PO_newRow("HAIT_KBN") = PI_sImpCol.Trim
                    '新規モードで入力があった場合
                    If PO_newRow("HAIT_KBN") <> "" Then
                        ' The code check and the byte check both run, so one value can add several
                        ' messages before the master lookup.
                        iChk = CheckCode(PO_newRow("HAIT_KBN"), PO_ImpErrLst, PI_Row, "配達区分", PO_ErrMsg)
                        If iChk <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        'バイト数超過チェック
                        If Com06_StrCut(PO_newRow("HAIT_KBN"), 4, "L", False) <> PO_newRow("HAIT_KBN") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "配達区分が" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        'マスタに無かった場合に追加
                        iChk = AddToHaihenKbnLst(PO_newRow("HAIT_KBN"), genmHaihenFl.UriHaitatu, g_HaitKbnLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        ' Result 15 from the AddTo*Lst helper is treated as a row-level problem:
                        ' the code is cleared, the row is flagged and processing goes on. Any
                        ' other nonzero result aborts the whole call through Exit_handle with
                        ' -255.
                        If iChk = 15 Then
                            PO_newRow("HAIT_KBN") = ""
                            PO_blnErrFlg = True
                        ElseIf iChk <> 0 Then
                            GoTo Exit_handle
                        End If
                    End If
                    ' idx starts at -1 and is only set by the AddTo*Lst call, so an empty code
                    ' leaves HaitLstIdx at -1. idx is reset because the same variable is reused
                    ' for each list index.
                    PO_newRow("HaitLstIdx") = idx
                    idx = -1

                Case Is = "HAIT_JOKEN"
                    PO_newRow("HAIT_JOKEN") = PI_sImpCol.Trim

                    'バイト数超過チェック
                    If Com06_StrCut(PO_newRow("HAIT_JOKEN"), 40, "L", False) <> PO_newRow("HAIT_JOKEN") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "配達条件が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "END_YMD"
                    PO_newRow("END_YMD") = PI_sImpCol.Trim
                    ' The end date is optional. Only a non-empty value is checked as a date.
                    If PO_newRow("END_YMD").ToString() <> "" Then
                        '日付チェック
                        If Com06_CheckYmd(PO_newRow("END_YMD").ToString()) <> 0 Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "配達日が不正です。")
                            PO_blnErrFlg = True
                        End If
                    End If

                Case Is = "HENK_TIME"
                    PO_newRow("HENK_TIME") = PI_sImpCol.Trim
                    If PO_newRow("HENK_TIME").ToString() <> "" Then
                        iChk = CheckTime(PO_newRow("HENK_TIME"), PO_ImpErrLst, PI_Row, "返却時刻", PO_ErrMsg)
                        If iChk <> 0 Then
                            PO_blnErrFlg = True
                        End If
                    End If

                Case Is = "HENK_KBN"
                    PO_newRow("HENK_KBN") = PI_sImpCol.Trim
                    '新規モードで入力があった場合
                    If PO_newRow("HENK_KBN") <> "" Then
                        iChk = CheckCode(PO_newRow("HENK_KBN"), PO_ImpErrLst, PI_Row, "返却区分", PO_ErrMsg)
                        If iChk <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        'バイト数超過チェック
                        If Com06_StrCut(PO_newRow("HENK_KBN"), 4, "L", False) <> PO_newRow("HENK_KBN") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "返却区分が" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        'マスタに無かった場合に追加
                        iChk = AddToHaihenKbnLst(PO_newRow("HENK_KBN"), genmHaihenFl.UriHenkyaku, g_HenkKbnLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If iChk = 15 Then
                            PO_newRow("HENK_KBN") = ""
                            PO_blnErrFlg = True
                        ElseIf iChk <> 0 Then
                            GoTo Exit_handle
                        End If
                    End If
                    PO_newRow("HenkLstIdx") = idx
                    idx = -1

                Case Is = "HENK_JOKEN"
                    PO_newRow("HENK_JOKEN") = PI_sImpCol.Trim

                    'バイト数超過チェック
                    If Com06_StrCut(PO_newRow("HENK_JOKEN"), 40, "L", False) <> PO_newRow("HENK_JOKEN") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "返却条件が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "KIKAN"
                    PO_newRow("KIKAN") = PI_sImpCol.Trim

                    'バイト数超過チェック
                    If Com06_StrCut(PO_newRow("KIKAN"), 8, "L", False) <> PO_newRow("KIKAN") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "期間が" & 8 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "TIKU_CD"
                    PO_newRow("TIKU_CD") = PI_sImpCol.Trim
                    '新規モードで入力があった場合
                    If PO_newRow("TIKU_CD") <> "" Then
                        iChk = CheckCode(PO_newRow("TIKU_CD"), PO_ImpErrLst, PI_Row, "地区", PO_ErrMsg)
                        If iChk <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        'バイト数超過チェック
                        If Com06_StrCut(PO_newRow("TIKU_CD"), 4, "L", False) <> PO_newRow("TIKU_CD") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "地区コードが" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        'マスタに無かった場合に追加
                        iChk = AddToTikuLst(PO_newRow("TIKU_CD"), g_TikuLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If iChk = 15 Then
                            PO_newRow("TIKU_CD") = ""
                            PO_blnErrFlg = True
                        ElseIf iChk <> 0 Then
                            GoTo Exit_handle
                        End If
                    End If
                    PO_newRow("TikuLstIdx") = idx
                    idx = -1

                Case Is = "SIRSK_CD"
                    PO_newRow("SIRSK_CD") = PI_sImpCol.Trim
                    '新規モードで入力があった場合
                    If PO_newRow("SIRSK_CD") = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "仕入先コードが指定されていません。")
                        PO_blnErrFlg = True

                    Else
                        iChk = CheckCode(PO_newRow("SIRSK_CD"), PO_ImpErrLst, PI_Row, "仕入先", PO_ErrMsg)
                        If iChk <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        'バイト数超過チェック
                        If Com06_StrCut(PO_newRow("SIRSK_CD"), 14, "L", False) <> PO_newRow("SIRSK_CD") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "仕入先コードが" & 14 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        'マスタに無かった場合に追加
                        iChk = AddToSirskLst(PO_newRow("SIRSK_CD"), g_SirskLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If iChk = 15 Then
                            PO_newRow("SIRSK_CD") = ""
                            PO_blnErrFlg = True
                        ElseIf iChk <> 0 Then
                            GoTo Exit_handle
                        End If
                    End If
                    PO_newRow("SirskLstIdx") = idx
                    idx = -1

                    '使用区分チェック
                    If CInt(PO_newRow("SirskLstIdx")) >= 0 AndAlso
                       g_SirskLst(CInt(PO_newRow("SirskLstIdx"))).SirskMst.SIYO_KBN <> genmSiyoKbn.SiyoOn Then

                        ' Reached only when SirskLstIdx is 0 or more, so an empty supplier code
                        ' skips the usage check. A linked supplier whose SIYO_KBN is not SiyoOn is
                        ' still stored and linked, but the row is flagged.
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "仕入先の使用区分が「使用する」ではありません。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "GOTANTOU"
                    PO_newRow("GOTANTOU") = PI_sImpCol.Trim

                    'バイト数超過チェック
                    If Com06_StrCut(PO_newRow("GOTANTOU"), 20, "L", False) <> PO_newRow("GOTANTOU") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "先方担当者が" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "TAN_CD"
                    PO_newRow("TAN_CD") = PI_sImpCol.Trim
                    '新規モードで入力があった場合
                    If PO_newRow("TAN_CD") = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "営業担当コードが指定されていません。")
                        PO_blnErrFlg = True

                    Else
                        iChk = CheckCode(PO_newRow("TAN_CD"), PO_ImpErrLst, PI_Row, "営業担当", PO_ErrMsg)
                        If iChk <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        'バイト数超過チェック
                        If Com06_StrCut(PO_newRow("TAN_CD"), 4, "L", False) <> PO_newRow("TAN_CD") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "営業担当コードが" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        'マスタに無かった場合に追加
                        iChk = AddToTanLst(PO_newRow("TAN_CD"), g_TanLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If iChk = 15 Then
                            PO_newRow("TAN_CD") = ""
                            PO_blnErrFlg = True
                        ElseIf iChk <> 0 Then
                            GoTo Exit_handle
                        End If
                    End If
                    PO_newRow("TanLstIdx") = idx
                    idx = -1

                Case Is = "KENMEI"
                    PO_newRow("KENMEI") = PI_sImpCol.Trim

                    'バイト数超過チェック
                    If Com06_StrCut(PO_newRow("KENMEI"), 40, "L", False) <> PO_newRow("KENMEI") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "件名が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "CHOKUSO_CD"
                    PO_newRow("CHOKUSO_CD") = PI_sImpCol.Trim
                    '新規モードで入力があった場合
                    If PO_newRow("CHOKUSO_CD") <> "" Then
                        iChk = CheckCode(PO_newRow("CHOKUSO_CD"), PO_ImpErrLst, PI_Row, "直送先", PO_ErrMsg)
                        If iChk <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        'バイト数超過チェック
                        If Com06_StrCut(PO_newRow("CHOKUSO_CD"), 14, "L", False) <> PO_newRow("CHOKUSO_CD") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "直送先コードが" & 14 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        'マスタに無かった場合に追加
                        iChk = AddToChokusoLst(PO_newRow("CHOKUSO_CD"), g_ChokusoLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If iChk = 15 Then
                            PO_newRow("CHOKUSO_CD") = ""
                            PO_blnErrFlg = True
                        ElseIf iChk <> 0 Then
                            GoTo Exit_handle
                        End If
                    End If
                    PO_newRow("ChokusoLstIdx") = idx
                    idx = -1

                Case Is = "CHOKUSO_NM1"
                    PO_newRow("CHOKUSO_NM1") = PI_sImpCol.Trim
                    'バイト数超過チェック
                    If Com06_StrCut(PO_newRow("CHOKUSO_NM1"), 100, "L", False) <> PO_newRow("CHOKUSO_NM1") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "直送先名１が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "CHOKUSO_NM2"
                    PO_newRow("CHOKUSO_NM2") = PI_sImpCol.Trim
                    'バイト数超過チェック
                    If Com06_StrCut(PO_newRow("CHOKUSO_NM2"), 100, "L", False) <> PO_newRow("CHOKUSO_NM2") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "直送先名２が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "POST_NO"
                    PO_newRow("POST_NO") = PI_sImpCol.Trim
                    'バイト数超過チェック
                    If Com06_StrCut(PO_newRow("POST_NO"), 8, "L", False) <> PO_newRow("POST_NO") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "郵便番号が" & 8 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "ADR1"
                    PO_newRow("ADR1") = PI_sImpCol.Trim
                    'バイト数超過チェック
                    If Com06_StrCut(PO_newRow("ADR1"), 100, "L", False) <> PO_newRow("ADR1") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "直送先住所１が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "ADR2"
                    PO_newRow("ADR2") = PI_sImpCol.Trim
                    'バイト数超過チェック
                    If Com06_StrCut(PO_newRow("ADR2"), 100, "L", False) <> PO_newRow("ADR2") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "直送先住所２が" & 100 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "TELNO"
                    PO_newRow("TELNO") = PI_sImpCol.Trim
                    'バイト数超過チェック
                    If Com06_StrCut(PO_newRow("TELNO"), 15, "L", False) <> PO_newRow("TELNO") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "電話番号が" & 15 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "TEKI_CD"
                    PO_newRow("TEKI_CD") = PI_sImpCol.Trim
                    '新規モードで入力があった場合
                    If PO_newRow("TEKI_CD") <> "" Then
                        iChk = CheckCode(PO_newRow("TEKI_CD"), PO_ImpErrLst, PI_Row, "摘要", PO_ErrMsg)
                        If iChk <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        'バイト数超過チェック
                        If Com06_StrCut(PO_newRow("TEKI_CD"), 7, "L", False) <> PO_newRow("TEKI_CD") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要コードが" & 7 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        'マスタに無かった場合に追加
                        iChk = AddToTekiyouLst(PO_newRow("TEKI_CD"), g_TekiyouLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If iChk = 15 Then
                            PO_newRow("TEKI_CD") = ""
                            PO_blnErrFlg = True
                        ElseIf iChk <> 0 Then
                            GoTo Exit_handle
                        End If
                    End If
                    PO_newRow("TekiyouLstIdx") = idx
                    idx = -1

                Case Is = "TEKI_NM1"
                    PO_newRow("TEKI_NM1") = PI_sImpCol.Trim

                    'バイト数超過チェック
                    If Com06_StrCut(PO_newRow("TEKI_NM1"), 20, "L", False) <> PO_newRow("TEKI_NM1") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要名１が" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "TEKI_NM2"
                    PO_newRow("TEKI_NM2") = PI_sImpCol.Trim

                    'バイト数超過チェック
                    If Com06_StrCut(PO_newRow("TEKI_NM2"), 20, "L", False) <> PO_newRow("TEKI_NM2") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "摘要名２が" & 20 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "MEMO"
                    PO_newRow("MEMO") = PI_sImpCol.Trim

                    'バイト数超過チェック
                    If Com06_StrCut(PO_newRow("MEMO"), 200, "L", False) <> PO_newRow("MEMO") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "メモが" & 200 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "TORIHIKI_HOU"
                    PO_newRow("TORIHIKI_HOU") = PI_sImpCol.Trim

                    'バイト数超過チェック
                    If Com06_StrCut(PO_newRow("TORIHIKI_HOU"), 40, "L", False) <> PO_newRow("TORIHIKI_HOU") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "取引方法が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "DENKU_CD"
                    PO_newRow("DENKU_CD") = PI_sImpCol.Trim

                    '入力モード時、必須チェック
                    If CStr(PO_newRow("DENKU_CD")).Trim = "" Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝区コードが指定されていません。")
                        PO_blnErrFlg = True
                        Exit Select
                    End If

                    '入力モード時、伝区存在チェック
                    iChk = FK07_GetDenkuIdx(g_DenkuAll, PO_newRow("DENKU_CD").ToString)
                    If iChk = -1 Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "伝区コードが不正です。")
                        ' An unknown category code is cleared so that an invalid value is not kept
                        ' in the row.
                        PO_newRow("DENKU_CD") = ""
                        PO_blnErrFlg = True
                    End If

                Case Is = "SOUKO_CD"
                    PO_newRow("SOUKO_CD") = PI_sImpCol.Trim
                    '新規モードで入力があった場合
                    If PO_newRow("SOUKO_CD") <> "" Then
                        iChk = CheckCode(PO_newRow("SOUKO_CD"), PO_ImpErrLst, PI_Row, "倉庫", PO_ErrMsg)
                        If iChk <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        'バイト数超過チェック
                        If Com06_StrCut(PO_newRow("SOUKO_CD"), 4, "L", False) <> PO_newRow("SOUKO_CD") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "倉庫コードが" & 4 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        'マスタに無かった場合に追加
                        iChk = AddToSoukoLst(PO_newRow("SOUKO_CD"), g_SoukoLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If iChk = 15 Then
                            PO_newRow("SOUKO_CD") = ""
                            PO_blnErrFlg = True
                        ElseIf iChk <> 0 Then
                            GoTo Exit_handle
                        End If
                    End If
                    PO_newRow("SoukoLstIdx") = idx
                    idx = -1

                Case Is = "HIN_CD"
                    PO_newRow("HIN_CD") = PI_sImpCol.Trim
                    '新規モードで入力があった場合
                    If PO_newRow("HIN_CD").ToString <> "" Then
                        iChk = CheckCode(PO_newRow("HIN_CD"), PO_ImpErrLst, PI_Row, "商品", PO_ErrMsg)
                        If iChk <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        'バイト数超過チェック
                        If Com06_StrCut(PO_newRow("HIN_CD"), 14, "L", False) <> PO_newRow("HIN_CD") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品コードが" & 14 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        'マスタに無かった場合に追加
                        iChk = AddToHinLst(PO_newRow("HIN_CD"), g_HinLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If iChk = 15 Then
                            PO_newRow("HIN_CD") = ""
                            PO_blnErrFlg = True
                        ElseIf iChk <> 0 Then
                            GoTo Exit_handle
                        End If
                    End If
                    PO_newRow("HinLstIdx") = idx
                    idx = -1

                    '使用区分チェック
                    If CInt(PO_newRow("HinLstIdx")) >= 0 AndAlso
                       g_HinLst(CInt(PO_newRow("HinLstIdx"))).HinMst.SIYO_KBN <> genmSiyoKbn.SiyoOn Then

                        ' Same rule as for the supplier: the usage check runs only when HinLstIdx
                        ' points into g_HinLst, and a product not set to SiyoOn only flags the
                        ' row.
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品の使用区分が「使用する」ではありません。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "HIN_NM1"
                    PO_newRow("HIN_NM1") = PI_sImpCol.Trim

                    'バイト数超過チェック
                    If Com06_StrCut(PO_newRow("HIN_NM1"), 40, "L", False) <> PO_newRow("HIN_NM1") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "品名１が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "KIKAKU"
                    PO_newRow("KIKAKU") = PI_sImpCol.Trim
                    'バイト数超過チェック
                    If Com06_StrCut(PO_newRow("KIKAKU"), 40, "L", False) <> PO_newRow("KIKAKU") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, gstrKIKAKU_TITLE & "が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "HIN_SYU_CD"
                    PO_newRow("HIN_SYU_CD") = PI_sImpCol.Trim
                    '新規モードで入力があった場合
                    If PO_newRow("HIN_SYU_CD") <> "" Then
                        iChk = CheckCode(PO_newRow("HIN_SYU_CD"), PO_ImpErrLst, PI_Row, "商品種別", PO_ErrMsg)
                        If iChk <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        'バイト数超過チェック
                        If Com06_StrCut(PO_newRow("HIN_SYU_CD"), 3, "L", False) <> PO_newRow("HIN_SYU_CD") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "商品種別コードが" & 3 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        'マスタに無かった場合に追加
                        iChk = AddToHinSyuLst(PO_newRow("HIN_SYU_CD"), g_HinSyuLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If iChk = 15 Then
                            PO_newRow("HIN_SYU_CD") = ""
                            PO_blnErrFlg = True
                        ElseIf iChk <> 0 Then
                            GoTo Exit_handle
                        End If
                    End If
                    PO_newRow("HinSyuLstIdx") = idx
                    idx = -1

                Case Is = "KAZEI_CD"
                    PO_newRow("KAZEI_CD") = PI_sImpCol.Trim
                    '新規モードで入力があった場合
                    If PO_newRow("KAZEI_CD") <> "" Then
                        iChk = CheckCode(PO_newRow("KAZEI_CD"), PO_ImpErrLst, PI_Row, "課税区分", PO_ErrMsg)
                        If iChk <> 0 Then
                            PO_blnErrFlg = True
                        End If

                        'バイト数超過チェック
                        If Com06_StrCut(PO_newRow("KAZEI_CD"), 3, "L", False) <> PO_newRow("KAZEI_CD") Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "課税区分コードが" & 3 & "バイトを超えています。")
                            PO_blnErrFlg = True
                        End If

                        'マスタに無かった場合に追加
                        iChk = AddToKazeiLst(PO_newRow("KAZEI_CD"), g_KazeiLst, idx, PO_ImpErrLst, PI_Row, "インポートデータの", PO_ErrMsg)
                        If iChk = 15 Then
                            PO_newRow("KAZEI_CD") = ""
                            PO_blnErrFlg = True
                        ElseIf iChk <> 0 Then
                            GoTo Exit_handle
                        End If
                    End If
                    PO_newRow("KazeiLstIdx") = idx
                    idx = -1

                Case Is = "SUR"
                    'データ型チェック
                    If IsNumeric(PI_sImpCol) = True Then
                        PO_newRow("SUR") = CDec(PI_sImpCol.Trim)

                        ' The allowed quantity range is -9,999,999 to 9,999,999, so at most 7
                        ' integer digits. A value outside it stays in the row, but the decimal
                        ' check is skipped.
                        If CDec(PO_newRow("SUR")) > 9999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が" & 9999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        End If
                        If CDec(PO_newRow("SUR")) < -9999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が" & -9999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        End If

                        '小数桁チェック
                        iChk = CheckDecimalPointValue(PO_newRow("SUR").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If iChk <> 0 Then
                            PO_blnErrFlg = True
                            If iChk = -255 Then
                                GoTo Exit_handle
                            End If
                        End If

                    Else
                        If PI_sImpCol.Trim = "" Then
                            ' A blank quantity becomes 0 without an error. Only non-blank text
                            ' that is not a number is rejected.
                            PO_newRow("SUR") = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "数量が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                Case Is = "TANI_NM"
                    PO_newRow("TANI_NM") = PI_sImpCol.Trim

                    'バイト数超過チェック
                    If Com06_StrCut(PO_newRow("TANI_NM"), 4, "L", False) <> PO_newRow("TANI_NM") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単位名称が" & 4 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "TANKA"
                    'データ型チェック
                    If IsNumeric(PI_sImpCol) = True Then
                        PO_newRow("TANKA") = CDec(PI_sImpCol.Trim)

                        ' The allowed unit price range is -999,999,999 to 999,999,999, so at most
                        ' 9 integer digits. The out-of-range value is kept, and the decimal check
                        ' is skipped.
                        If CDec(PO_newRow("TANKA")) > 999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単価が" & 999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        End If
                        If CDec(PO_newRow("TANKA")) < -999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単価が" & -999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        End If

                        '小数桁チェック
                        iChk = CheckDecimalPointValue(PO_newRow("TANKA").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If iChk <> 0 Then
                            PO_blnErrFlg = True
                            If iChk = -255 Then
                                GoTo Exit_handle
                            End If
                        End If

                    Else
                        If PI_sImpCol.Trim = "" Then
                            ' A blank unit price becomes 0 without an error.
                            PO_newRow("TANKA") = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "単価が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                Case Is = "KIN"
                    'データ型チェック
                    If IsNumeric(PI_sImpCol) = True Then
                        PO_newRow("KIN") = CDec(PI_sImpCol.Trim)

                        ' The allowed amount range is -99,999,999,999 to 99,999,999,999, so at
                        ' most 11 integer digits. For example, 100000000000 is rejected here
                        ' before any decimal check.
                        If CDec(PO_newRow("KIN")) > 99999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "金額が" & 99999999999D & "を超えているため、取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        End If
                        If CDec(PO_newRow("KIN")) < -99999999999D Then
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "金額が" & -99999999999D & "未満のため取込できません。")
                            PO_blnErrFlg = True
                            Exit Select
                        End If

                        '小数桁チェック
                        iChk = CheckDecimalPointValue(PO_newRow("KIN").ToString.Trim, PI_OneKmk.ID, PO_ImpErrLst, PI_Row, PO_ErrMsg)
                        If iChk <> 0 Then
                            PO_blnErrFlg = True
                            If iChk = -255 Then
                                GoTo Exit_handle
                            End If
                        End If

                    Else
                        If PI_sImpCol.Trim = "" Then
                            ' A blank amount becomes 0 without an error.
                            PO_newRow("KIN") = 0
                        Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "金額が数値ではないため、インポートできません。")
                            PO_blnErrFlg = True
                        End If
                    End If

                Case Is = "BIKOU"
                    PO_newRow("BIKOU") = PI_sImpCol.Trim

                    'バイト数超過チェック
                    If Com06_StrCut(PO_newRow("BIKOU"), 40, "L", False) <> PO_newRow("BIKOU") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "備考が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "BIKOU2"
                    PO_newRow("BIKOU2") = PI_sImpCol.Trim

                    'バイト数超過チェック
                    If Com06_StrCut(PO_newRow("BIKOU2"), 40, "L", False) <> PO_newRow("BIKOU2") Then
                        AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "備考が" & 40 & "バイトを超えています。")
                        PO_blnErrFlg = True
                    End If

                Case Is = "CHECK_MK"

                    Select Case PI_sImpCol.Trim
                        '項目の指定がない場合、「0」を設定
                        Case Is = ""
                            ' A missing check mark is stored as 0 with no error.
                            PO_newRow("CHECK_MK") = 0

                        Case "0", "1"
                            ' Only "0" and "1" are kept as given.
                            PO_newRow("CHECK_MK") = PI_sImpCol.Trim

                            '値が不正な場合、エラーメッセージを追加して値は「0」
                        Case Else
                            AddToImpErrLst(PO_ImpErrLst, PI_Row + 1, "チェックマークが不正です。")
                            ' Any other value is stored as 0, and the row is flagged so the error
                            ' is still reported.
                            PO_newRow("CHECK_MK") = 0
                            PO_blnErrFlg = True

                    End Select

            End Select

            '取込元CSVのキー項目に当たる項目だったら排他キー用文字列に追加（同じキーのものを排他するため）
            If PI_OneKmk.isHdCol = True Then
                ' Runs after the Select for every key column, even one that failed validation, so
                ' the key holds whatever the row now contains, including a code blanked after
                ' result 15. Values are appended with no separator, in the order the columns are
                ' processed. For example, "12" then "3" gives "123", the same key as "1" then
                ' "23".
                PO_strImpKey = PO_strImpKey & PO_newRow.Item(PI_OneKmk.ID).ToString()
            End If

            iRtn = 0
            GoTo Exit_handle

        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is this method itself, so PO_ErrMsg names this
            ' module and method rather than the place where the exception was thrown. iRtn is
            ' still -255, so the call returns failure.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
            GoTo Exit_handle
        End Try

' This is the single exit point for every path. The return value is 0 only after the Select and
' the key update have both finished.
Exit_handle:
        '終了処理
        Return iRtn
    End Function
#End Region

#End Region

End Module
