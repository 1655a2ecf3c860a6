' Reads the receipt journal work table WF23_SIWAKE_NYK, grouped and joined with C83_BUGYO on
' DENKU_CD, and appends one journal record per group to g_NykSiwake. The single function builds
' the SQL and runs it through FK01.gcnnMain. It then walks the ordered rows, copying slip header
' values into a key whenever DATA_NO changes, and fills each record's debit, credit, tax, partner,
' summary and tag fields from the row and the mapping. The summary fallback is chosen by
' g_nNykTekiyou, which must be set before the call. Progress and cancellation go through the
' passed form and the shared m_Step_ReadWk step state.
Option Strict Off
Option Explicit On

Imports rennetec20.FKCom.FkHB01
Imports rennetec20.FKCom.FkObjHB20

Partial Module MDL_F23_001

    ''' <summary>
    ''' Receives the entries appended by ReadWkData_Nyk_1_Denpyo; existing entries are kept and new
    ''' ones are added after them, so the array must be allocated before the call (an empty array
    ''' with upper bound -1 works).
    ''' </summary>
    Public g_NykSiwake() As gtypSiwakeRec         '会計仕訳帳   入金

    ''' <summary>
    ''' Selects how TEKIYOU is built when C83_BUGYO supplies none: from the partner code or the
    ''' partner name (each followed by the slip number and DATA_NO), or from the two TEKI_NM texts;
    ''' any other value leaves it blank.
    ''' </summary>
    Public g_nNykTekiyou As genmTekiyou     '摘要

    ''' <summary>
    ''' Returns 0 on success, 15 when the query finds no rows, -100 when the user cancels, and -255
    ''' on a query failure or exception; PO_ErrMsg carries the message in the failure and cancel
    ''' cases. PI_IsAkaTenki switches to the reversal read: rows whose DATA_KBN is not Tenki are
    ''' selected and all sums are negated.
    ''' </summary>
    Private Function ReadWkData_Nyk_1_Denpyo(ByRef PI_frmSyori As FRM_COM09_001, ByVal PI_IsAkaTenki As Boolean, _
                                         ByRef PO_ErrMsg As String) As Integer
        'データ読込（仕訳ワーク） (入金)
        Dim strSQL As String
        Dim objDs As DataSet = Nothing
        Dim intOrgCnt As Integer
        Dim intRowCnt As Integer
        Dim blnFirstLine As Boolean
        Dim typKey As typGrpKey
        Dim blnGyakuSiwakeFlg As Boolean

        ' -255 stays the result for any exit that sets no other value, including the query-failure
        ' branch and the Catch block.
        ReadWkData_Nyk_1_Denpyo = -255

        Try
            '初期処理
            PO_ErrMsg = ""

            strSQL = ""
            strSQL = strSQL & "SELECT "
            strSQL = strSQL & " WK.* "
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " ("
            ' The inner query collapses work lines that share slip, accounts, DENKU_CD and mapping
            ' values into one row per group; the outer query then drops all-zero groups and fixes
            ' the row order that the loop depends on.
            strSQL = strSQL & "SELECT "
            strSQL = strSQL & " SW.DATA_NO, "
            strSQL = strSQL & " SW.DEN_YMD, "
            strSQL = strSQL & " SW.TEKI_NM1, "
            strSQL = strSQL & " SW.TEKI_NM2, "
            strSQL = strSQL & " SW.DEN_NO, "
            strSQL = strSQL & " SW.TOKSK_CD, "
            strSQL = strSQL & " SW.M32_TOKSK_RM, "
            strSQL = strSQL & " SW.M32_BUGYO_TORISK, "
            strSQL = strSQL & " SW.M28_BUGYO_BMN, "

            strSQL = strSQL & " SW.DENKU_CD, "
            strSQL = strSQL & " SW.DENKU_RM, "
            strSQL = strSQL & " SW.KNG_FUGO, "
            strSQL = strSQL & " SW.M24_BUGYO_HJO, "
            strSQL = strSQL & " SW.M42_BUGYO_TORISK, "

            ' TEG_NO and TEG_YMD are not in GROUP BY, so MAX picks one value per group.
            strSQL = strSQL & " MAX(SW.TEG_NO) AS TEG_NO, "                                 '貸借方摘要付加キー
            strSQL = strSQL & " MAX(SW.TEG_YMD) AS TEG_YMD, "                                 '貸借方摘要付加キー

            strSQL = strSQL & " SW.KARI_KMK, "
            strSQL = strSQL & " SW.KASI_KMK, "
            strSQL = strSQL & " BSM.KARI_BMN_FL AS C83_KARI_BMN_FL, "
            strSQL = strSQL & " BSM.KARI_BMN AS C83_KARI_BMN, "
            strSQL = strSQL & " BSM.KARI_HJO_FL AS C83_KARI_HJO_FL, "
            strSQL = strSQL & " BSM.KARI_TORISK_KBN AS C83_KARI_TORISK_KBN, "
            strSQL = strSQL & " BSM.KASI_BMN_FL AS C83_KASI_BMN_FL, "
            strSQL = strSQL & " BSM.KASI_BMN AS C83_KASI_BMN, "
            strSQL = strSQL & " BSM.KASI_HJO_FL AS C83_KASI_HJO_FL, "
            strSQL = strSQL & " BSM.KASI_TORISK_KBN AS C83_KASI_TORISK_KBN, "
            strSQL = strSQL & " BSM.TEKIYOU AS C83_TEKIYOU, "
            strSQL = strSQL & " BSM.FUSEN_COLOR AS C83_FUSEN_COLOR, "
            strSQL = strSQL & " BSM.FUSEN_MOJI AS C83_FUSEN_MOJI, "
            ' MIN(LINE_NO) keeps the earliest source line of each group, so groups sort in their
            ' source order within a slip.
            strSQL = strSQL & " MIN(SW.LINE_NO) AS MIN_LINE_NO, "
            ' For a reversal read the three sums are negated, e.g. lines of 1000 and 500 give KIN
            ' -1500.
            If PI_IsAkaTenki = True Then
                strSQL = strSQL & " SUM(SW.KIN) * -1 AS KIN, "
                strSQL = strSQL & " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                strSQL = strSQL & " SUM(SW.ZEI) * -1 AS ZEI "
            Else
                strSQL = strSQL & " SUM(SW.KIN) AS KIN, "
                strSQL = strSQL & " SUM(SW.ZEIOFF) AS ZEIOFF, "
                strSQL = strSQL & " SUM(SW.ZEI) AS ZEI "
            End If

            strSQL = strSQL & "FROM "
            strSQL = strSQL & " WF23_SIWAKE_NYK AS SW "
            ' The inner join drops work lines whose DENKU_CD has no C83_BUGYO row for this company
            ' with TENKI_KBN Denpyo; quotes in the company code are doubled to keep the SQL
            ' literal intact.
            strSQL = strSQL & " INNER JOIN C83_BUGYO AS BSM ON "
            strSQL = strSQL & "  (SW.DENKU_CD = BSM.DENKU_CD AND "
            strSQL = strSQL & "   BSM.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "
            strSQL = strSQL & "   BSM.TENKI_KBN = " & genmTenkiKbn.Denpyo & ") "
            strSQL = strSQL & "WHERE "
            If PI_IsAkaTenki = True Then
                strSQL = strSQL & " SW.DATA_KBN <> " & enmDataKbn.Tenki & " "
            Else
                strSQL = strSQL & " SW.DATA_KBN = " & enmDataKbn.Tenki & " "
            End If
            strSQL = strSQL & "GROUP BY "
            strSQL = strSQL & " SW.DATA_NO, "
            strSQL = strSQL & " SW.DEN_YMD, "
            strSQL = strSQL & " SW.TEKI_NM1, "
            strSQL = strSQL & " SW.TEKI_NM2, "
            strSQL = strSQL & " SW.DEN_NO, "
            strSQL = strSQL & " SW.TOKSK_CD, "
            strSQL = strSQL & " SW.M32_TOKSK_RM, "
            strSQL = strSQL & " SW.M32_BUGYO_TORISK, "
            strSQL = strSQL & " SW.M28_BUGYO_BMN, "

            strSQL = strSQL & " SW.DENKU_CD, "
            strSQL = strSQL & " SW.DENKU_RM, "
            strSQL = strSQL & " SW.KNG_FUGO, "
            strSQL = strSQL & " SW.M24_BUGYO_HJO, "
            strSQL = strSQL & " SW.M42_BUGYO_TORISK, "

            strSQL = strSQL & " SW.KARI_KMK, "
            strSQL = strSQL & " SW.KASI_KMK, "

            strSQL = strSQL & " BSM.KARI_BMN_FL, "
            strSQL = strSQL & " BSM.KARI_BMN, "
            strSQL = strSQL & " BSM.KARI_HJO_FL, "
            strSQL = strSQL & " BSM.KARI_TORISK_KBN, "
            strSQL = strSQL & " BSM.KASI_BMN_FL, "
            strSQL = strSQL & " BSM.KASI_BMN, "
            strSQL = strSQL & " BSM.KASI_HJO_FL, "
            strSQL = strSQL & " BSM.KASI_TORISK_KBN, "
            strSQL = strSQL & " BSM.TEKIYOU, "
            strSQL = strSQL & " BSM.FUSEN_COLOR, "
            strSQL = strSQL & " BSM.FUSEN_MOJI "

            strSQL = strSQL & ") AS WK "
            strSQL = strSQL & "WHERE "
            ' A group is dropped only when amount, ZEIOFF and tax all sum to zero, e.g. lines of
            ' +800 and -800 with zero tax produce no record.
            strSQL = strSQL & " NOT (WK.KIN = 0 AND WK.ZEIOFF = 0 AND WK.ZEI = 0) "
            strSQL = strSQL & "ORDER BY "
            ' The loop starts a new slip whenever DATA_NO differs from the previous row, so this
            ' order decides where slip boundaries fall.
            strSQL = strSQL & " WK.DEN_YMD, WK.DATA_NO, WK.MIN_LINE_NO, WK.KASI_KMK, WK.DENKU_CD "

            'DB検索
            objDs = New DataSet
            ' ExecuteAdapter fills table 0 of objDs. Com01Err.Inv counts as no rows and returns 15
            ' before g_NykSiwake is resized; any other non-zero result leaves -255 with a message.
            Select Case FK01.gcnnMain.ExecuteAdapter(strSQL, objDs, "")
                Case 0
                Case Com01Def.Com01Err.Inv
                    '該当レコード無し
                    Return 15
                Case Else
                    '失敗
                    PO_ErrMsg = "奉行仕訳ワーク(入金)の読み込みに失敗しました。"
                    Exit Function
            End Select

            ' Example: with 3 existing entries intOrgCnt is 2, and 5 rows resize the array to
            ' upper bound 7; intOrgCnt is incremented before each row is written, so the rows fill
            ' indices 3 to 7.
            intOrgCnt = g_NykSiwake.Length - 1
            ReDim Preserve g_NykSiwake(intOrgCnt + objDs.Tables(0).Rows.Count)

            ' -32768 acts as a sentinel, so the first row is treated as a new slip unless its
            ' DATA_NO is -32768.
            typKey.DATA_NO = -32768
            intRowCnt = 0
            blnFirstLine = False    '該当伝票の先頭行かどうか

            For intIdx As Integer = 0 To objDs.Tables(0).Rows.Count - 1
                Dim rowOutSiwake As DataRow = objDs.Tables(0).Rows(intIdx)

                ' Header values are taken from the first row of each DATA_NO and reused for all
                ' its rows; DEN_NO is left-padded with spaces to FK01.gunyBUGYO_I_KETA_DEN_NO
                ' characters.
                If CInt(rowOutSiwake.Item("DATA_NO")) <> typKey.DATA_NO Then
                    blnFirstLine = True
                    typKey.DATA_NO = CInt(rowOutSiwake.Item("DATA_NO"))
                    typKey.DEN_NO = CStr(rowOutSiwake.Item("DEN_NO")).PadLeft(FK01.gunyBUGYO_I_KETA_DEN_NO)
                    typKey.DEN_YMD = CStr(rowOutSiwake.Item("DEN_YMD")).Trim
                    typKey.TEKI_NM1 = CStr(rowOutSiwake.Item("TEKI_NM1")).Trim
                    typKey.TEKI_NM2 = CStr(rowOutSiwake.Item("TEKI_NM2")).Trim
                    typKey.TORISK_CD = CStr(rowOutSiwake.Item("TOKSK_CD")).Trim
                    typKey.TORISK_RM = CStr(rowOutSiwake.Item("M32_TOKSK_RM")).Trim
                    typKey.TOKSK_BUGYO_TORISK = CStr(rowOutSiwake.Item("M32_BUGYO_TORISK")).Trim
                    typKey.SIRSK_BUGYO_TORISK = ""
                    typKey.BUKA_BUGYO_BMN = CStr(rowOutSiwake.Item("M28_BUGYO_BMN")).Trim
                    '伝票ﾌﾗｸﾞ設定
                    If intRowCnt > 0 Then
                        '前レコードの伝票フラグ設定（該当伝票の行数で判断）
                        If intRowCnt = 1 Then
                            ' intOrgCnt still points at the last record of the previous slip here:
                            ' it is marked "*" when that slip had one row (which is also its first
                            ' row) and " " otherwise.
                            g_NykSiwake(intOrgCnt).DENPYO_FL = "*"
                        Else
                            g_NykSiwake(intOrgCnt).DENPYO_FL = " "
                        End If
                    End If
                    intRowCnt = 0
                End If

                ' A KNG_FUGO of -1 sends the record to GyakuSiwake once it is filled; any other
                ' value leaves the record as read.
                If CInt(rowOutSiwake.Item("KNG_FUGO")) = -1 Then
                    blnGyakuSiwakeFlg = True
                Else
                    blnGyakuSiwakeFlg = False
                End If

                intOrgCnt = intOrgCnt + 1
                intRowCnt = intRowCnt + 1
                With g_NykSiwake(intOrgCnt)
                    If blnFirstLine Then
                        .DENPYO_FL = "*"
                    Else
                        .DENPYO_FL = " "
                    End If
                    .DATA_NO = typKey.DATA_NO                                    'データ№
                    .DENPYO_YMD = typKey.DEN_YMD                               '伝票日付
                    .DENPYO_NO = typKey.DEN_NO                                '伝票№
                    .KARI_KMK = CStr(rowOutSiwake.Item("KARI_KMK")).Trim           '（借方）科目
                    ' A mapping flag of 1 takes the value from the row: HJO from M24_BUGYO_HJO and
                    ' BMN from the slip's M28_BUGYO_BMN. Otherwise HJO is blank and BMN is the
                    ' fixed C83_BUGYO value.
                    If CInt(rowOutSiwake.Item("C83_KARI_HJO_FL")) = 1 Then
                        .KARI_HJO = CStr(rowOutSiwake.Item("M24_BUGYO_HJO")).Trim         '（借方）補助
                    Else
                        .KARI_HJO = ""                                                '（借方）補助（但し、補助フラグに基づく）
                    End If
                    If CInt(rowOutSiwake.Item("C83_KARI_BMN_FL")) = 1 Then
                        .KARI_BMN = typKey.BUKA_BUGYO_BMN                   '（借方）部門
                    Else
                        .KARI_BMN = CStr(rowOutSiwake.Item("C83_KARI_BMN")).Trim           '（借方）部門
                    End If
                    '借方金額
                    .KARI_GAK = CDec(rowOutSiwake.Item("KIN"))
                    '借方税額
                    Dim strBuf As String
                    strBuf = CStr(rowOutSiwake.Item("DENKU_CD")).Trim
                    Select Case strBuf
                        ' Debit tax is carried only for the listed DENKU_CD values, with ZEIKEISAN
                        ' "2"; every other code gets tax 0 and ZEIKEISAN "1".
                        Case "611", "617", "618", "681", "687", "61Y", "61Z"
                            .KARI_ZEI = CDec(rowOutSiwake.Item("ZEI"))
                            .KARI_ZEIKEISAN = "2"
                        Case Else
                            .KARI_ZEI = 0
                            .KARI_ZEIKEISAN = "1"
                    End Select
                    .KARI_ZEIKBN = "    "                 '（借方）税区分
                    .KARI_ZEISYUBETSU = ""       '（借方）税種別
                    .KARI_ZEIRIT = ""         '（借方）税率
                    ' The debit partner comes from the slip's M32_BUGYO_TORISK for Toksk and from
                    ' the row's M42_BUGYO_TORISK for Sirsk, and is blank otherwise.
                    Select Case CType(CInt(rowOutSiwake.Item("C83_KARI_TORISK_KBN")), genmBubyoIToriskKbn)
                        Case genmBubyoIToriskKbn.Toksk                          '部課特殊取引先
                            .KARI_TORISK = typKey.TOKSK_BUGYO_TORISK
                        Case genmBubyoIToriskKbn.Sirsk                          '仕入先
                            .KARI_TORISK = CStr(rowOutSiwake.Item("M42_BUGYO_TORISK")).Trim             '（借方）取引先
                        Case Else
                            .KARI_TORISK = ""                                                       'その他
                    End Select
                    ' The credit side repeats the debit HJO and BMN rules with its own C83 columns
                    ' and uses the same KIN, so both amounts of a record are equal. Credit tax is
                    ' always 0 with ZEIKEISAN "1".
                    .KASI_KMK = CStr(rowOutSiwake.Item("KASI_KMK")).Trim                   '（貸方）科目
                    If CInt(rowOutSiwake.Item("C83_KASI_HJO_FL")) = 1 Then
                        .KASI_HJO = CStr(rowOutSiwake.Item("M24_BUGYO_HJO")).Trim           '（貸方）補助
                    Else
                        .KASI_HJO = ""                                                '（貸方）補助（但し、補助フラグに基づく）
                    End If
                    If CInt(rowOutSiwake.Item("C83_KASI_BMN_FL")) = 1 Then
                        .KASI_BMN = typKey.BUKA_BUGYO_BMN           '（貸方）部門
                    Else
                        .KASI_BMN = CStr(rowOutSiwake.Item("C83_KASI_BMN")).Trim              '（貸方）部門
                    End If
                    '貸方金額
                    .KASI_GAK = CDec(rowOutSiwake.Item("KIN"))
                    '貸方税額
                    .KASI_ZEI = 0
                    .KASI_ZEIKEISAN = "1"
                    .KASI_ZEIKBN = "    "             '（貸方）税区分
                    .KASI_ZEISYUBETSU = ""       '（貸方）税種別
                    .KASI_ZEIRIT = ""         '（貸方）税率
                    ' Unlike the debit side, the credit partner is filled only for Toksk.
                    If CType(CInt(rowOutSiwake.Item("C83_KASI_TORISK_KBN")), genmBubyoIToriskKbn) = genmBubyoIToriskKbn.Toksk Then
                        .KASI_TORISK = typKey.TOKSK_BUGYO_TORISK
                    Else
                        .KASI_TORISK = ""
                    End If
                    .TEKIYOU = CStr(rowOutSiwake.Item("C83_TEKIYOU")).Trim            '摘要
                    ' The fixed C83_TEKIYOU wins, and only a blank one falls back to
                    ' g_nNykTekiyou. For ToriskCd, code "A1", padded DEN_NO "  12" and DATA_NO 7
                    ' give "A1   12(7)".
                    If .TEKIYOU = "" Then
                        Select Case g_nNykTekiyou
                            Case genmTekiyou.ToriskCd
                                .TEKIYOU = Trim(typKey.TORISK_CD) & " " & typKey.DEN_NO & "(" & CStr(typKey.DATA_NO) & ")"
                            Case genmTekiyou.ToriskRm
                                .TEKIYOU = Trim(typKey.TORISK_RM) & " " & typKey.DEN_NO & "(" & CStr(typKey.DATA_NO) & ")"
                            Case genmTekiyou.TekiNm
                                .TEKIYOU = Trim(typKey.TEKI_NM1) & Trim(typKey.TEKI_NM2)
                            Case Else
                                .TEKIYOU = ""
                        End Select
                    End If
                    .FUSEN_COLOR = CInt(rowOutSiwake.Item("C83_FUSEN_COLOR"))      '付箋色
                    .FUSEN_MOJI = CStr(rowOutSiwake.Item("C83_FUSEN_MOJI")).Trim     '付箋文字

                    ' GyakuSiwake is called only after every field is set, so it sees the complete
                    ' record.
                    .GyakuSiwakeFlg = blnGyakuSiwakeFlg

                    If g_NykSiwake(intOrgCnt).GyakuSiwakeFlg Then
                        GyakuSiwake(g_NykSiwake(intOrgCnt))   '逆仕訳処理
                    End If

                End With
                ' Within this step, progress runs from PbrVal to PbrVal+100 by the share of rows
                ' done; with 3 rows CInt gives 33, 67 and 100. DoEvents then lets the form handle
                ' a cancel click before the check below.
                blnFirstLine = False

                'プログレスバー
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal + CInt(((intIdx + 1) * 100) / objDs.Tables(0).Rows.Count), m_Step_ReadWk.PbrMax)
                'パフォーマンス向上のため
                System.Windows.Forms.Application.DoEvents()

                'キャンセル？
                If PI_frmSyori.CancelClicked = True Then
                    ' On cancel, the records written so far stay in g_NykSiwake, the remaining
                    ' resized slots stay unfilled, and the final slip marking is skipped.
                    ReadWkData_Nyk_1_Denpyo = -100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If

            Next

            ' Applies the end-of-slip marking to the last slip, since no later DATA_NO change
            ' triggers it inside the loop.
            If intRowCnt > 0 Then
                '最終レコードの時の伝票フラグ設定
                If intRowCnt = 1 Then
                    g_NykSiwake(intOrgCnt).DENPYO_FL = "*"
                Else
                    g_NykSiwake(intOrgCnt).DENPYO_FL = " "
                End If
            End If
            ReadWkData_Nyk_1_Denpyo = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message adds the declaring type and method name to
            ' the exception text.
            Dim objStackTrace As New StackTrace()
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message _
                    & ControlChars.CrLf & ControlChars.CrLf & objStackFrame.GetMethod.ReflectedType.ToString _
                    & ControlChars.CrLf & objStackFrame.GetMethod.Name
        Finally
            ' Dispose errors are swallowed so that they cannot replace the result or message
            ' already set.
            Try
                If objDs IsNot Nothing Then
                    objDs.Dispose()
                    objDs = Nothing
                End If
            Catch ex As Exception
            End Try
            ' This runs on every exit, including no rows, cancel and errors, so
            ' m_Step_ReadWk.PbrVal advances by 100 and the bar is redrawn at that value.
            With m_Step_ReadWk
                .PbrVal += 100
                PI_frmSyori.ShowProgress(.StepNo, .PbrVal, .PbrMax)
            End With

        End Try

    End Function

End Module
