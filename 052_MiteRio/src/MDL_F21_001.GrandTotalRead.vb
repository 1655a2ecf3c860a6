' Reads the summed sales journal work rows for the total transfer class and appends one journal
' entry per summed row to the shared g_UriSiwake array. A grouped SQL query is built in a
' StringBuilder and run through gcnnMain.ExecuteAdapter into a DataSet. Rows come back ordered by
' department, so the loop can mark each department's entries as first, middle, last or alone by
' watching the department value change. The red-transfer run negates every sum. Rows whose signs
' mark a reverse entry are passed to GyakuSiwake. Progress and the cancel button are checked after
' each row, and the Finally block disposes the DataSet and advances the progress step whatever the
' outcome.
Option Strict Off
Option Explicit On

Imports System.Text
Imports GrapeCity.Win.Editors.Fields
Imports VBReport.Viewer.Preview.Main

Imports CASTCommon
Imports CAstReports
Imports MiteRio.FKCom
Imports MiteRio.FK01
Imports MiteRio.FKDef
Imports MiteRio.FKUtil
Imports MiteRio.Com01Def

Partial Module MDL_F21_001

    '----------------------------
    '定数定義
    '----------------------------

    ' 伝票№の合計を表すマジックナンバー

    '----------------------------
    '変数定義
    '----------------------------

    '----------------------------
    '関数定義
    '----------------------------


    '　機能：弥生仕訳ワークを読み込む（売上）
    '
    '　引数：PI_frmSyori   OP進捗画面のフォーム
    '　　　：PI_IsAkaTenki 赤転分含めるフラグ
    '　　　：PO_ErrMsg     エラーメッセージ
    '　戻値：0=正常, 以外=異常
    '
    '　機能説明：
    '
    '　備考：
    Private Function ReadWkData_Uri_4_Gokei(
                ByRef PI_frmSyori As FRM_COM09_001,
                ByVal PI_IsAkaTenki As Boolean,
                ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 when the adapter reports an error or an exception is caught; only success
        ' (0), the Inv status (15) and cancel (-100) set other values.
        Dim RtnCode As Integer = -255                'Function戻り値
        Dim RecStat As Com01Def.Com01Err        'レコードステータス
        Dim strSqlMsg As New System.Text.StringBuilder()
        Dim DsWk As DataSet = Nothing
        Dim MaxIndex As Integer
        Dim RowIndex As Integer
        Dim bFirstRow As Boolean
        ' Holds the header values shared by every entry of the current department group; it is
        ' reset each time the department value changes.
        Dim prevGrpKey As New typGrpKey
        Dim DataCount As Integer
        Dim GyakuSiwakeFlg As Boolean

        Try

            PO_ErrMsg = ""

            ' Setting Length to 0 empties the builder before the query is written.
            strSqlMsg.Length = 0
            strSqlMsg.AppendLine("SELECT ")
            strSqlMsg.AppendLine(" WK.* ")
            strSqlMsg.AppendLine("FROM ")
            strSqlMsg.AppendLine(" (")
            strSqlMsg.AppendLine("SELECT ")
            '科目毎の集計
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                strSqlMsg.AppendLine(" SW.M28_YAYOI_BMN, ")
            Else
                ' Without department split, a blank 24-character column keeps M28_YAYOI_BMN in the
                ' result so the row loop can read it; trimmed, it is empty on every row, so all
                ' rows form a single group.
                strSqlMsg.AppendLine(" SPACE(24) AS M28_YAYOI_BMN, ")
            End If
            strSqlMsg.AppendLine(" SW.DENKU_CD, ")
            strSqlMsg.AppendLine(" SW.DENKU_RM, ")
            strSqlMsg.AppendLine(" SW.ZEIDEN_FL, ")
            strSqlMsg.AppendLine(" SW.GENKAKE_FL, ")
            strSqlMsg.AppendLine(" SW.SUR_FUGO, ")
            strSqlMsg.AppendLine(" SW.TANKA_FUGO, ")
            strSqlMsg.AppendLine(" SW.KNG_FUGO, ")
            strSqlMsg.AppendLine(" SW.KAZEI_CD, ")
            strSqlMsg.AppendLine(" SW.ZEIRIT, ")
            strSqlMsg.AppendLine(" SW.KARI_KMK, ")
            strSqlMsg.AppendLine(" SW.KASI_KMK, ")
            strSqlMsg.AppendLine(" SW.KASI_HJO, ")
            ' The tax header is left-joined, so a missing header yields NULL, turned into 0 here
            ' before the loop casts it to genmZeiRitKbn.
            strSqlMsg.AppendLine(" ISNULL(M01H.ZEIRIT_KBN,0) AS ZEIRIT_KBN, ")

            strSqlMsg.AppendLine(" YSM.KARI_HJO_FL AS C81_KARI_HJO_FL, ")
            strSqlMsg.AppendLine(" YSM.KARI_HJO AS C81_KARI_HJO, ")
            strSqlMsg.AppendLine(" YSM.KARI_BMN_FL AS C81_KARI_BMN_FL, ")
            strSqlMsg.AppendLine(" YSM.KARI_BMN AS C81_KARI_BMN, ")
            strSqlMsg.AppendLine(" YSM.KARI_ZEIKBN AS C81_KARI_ZEIKBN, ")
            strSqlMsg.AppendLine(" YSM.KASI_BMN_FL AS C81_KASI_BMN_FL, ")
            strSqlMsg.AppendLine(" YSM.KASI_BMN AS C81_KASI_BMN, ")
            strSqlMsg.AppendLine(" YSM.KASI_ZEIKBN AS C81_KASI_ZEIKBN, ")
            strSqlMsg.AppendLine(" YSM.TEKIYOU AS C81_TEKIYOU, ")
            strSqlMsg.AppendLine(" YSM.TORI_TYPE AS C81_TORI_TYPE, ")
            strSqlMsg.AppendLine(" YSM.SEISEIMOTO AS C81_SEISEIMOTO, ")
            strSqlMsg.AppendLine(" YSM.MEMO AS C81_MEMO, ")
            strSqlMsg.AppendLine(" YSM.FUSEN1 AS C81_FUSEN1, ")
            strSqlMsg.AppendLine(" YSM.FUSEN2 AS C81_FUSEN2, ")
            strSqlMsg.AppendLine(" YSM.TYOUSEI AS C81_TYOUSEI, ")
            strSqlMsg.AppendLine(" YSM.KARI_ZEI_ZERO_FL AS C81_KARI_ZEI_ZERO_FL, ")
            strSqlMsg.AppendLine(" YSM.KASI_ZEI_ZERO_FL AS C81_KASI_ZEI_ZERO_FL, ")

            If PI_IsAkaTenki = True Then
                ' For the red-transfer run each sum is negated, e.g. a KIN total of 1000 is
                ' returned as -1000.
                strSqlMsg.AppendLine(" SUM(SW.KIN) * -1 AS KIN, ")
                strSqlMsg.AppendLine(" SUM(SW.ZEIOFF) * -1 AS ZEIOFF, ")
                strSqlMsg.AppendLine(" SUM(SW.ZEI) * -1 AS ZEI, ")
                strSqlMsg.AppendLine(" SUM(SW.IKKATUZEI) * -1 AS IKKATUZEI, ")
                strSqlMsg.AppendLine(" SUM(SW.KARI_GAK) * -1 AS KARI_GAK, ")
                strSqlMsg.AppendLine(" SUM(SW.KARI_ZEI) * -1 AS KARI_ZEI, ")
                strSqlMsg.AppendLine(" SUM(SW.KASI_GAK) * -1 AS KASI_GAK, ")
                strSqlMsg.AppendLine(" SUM(SW.KASI_ZEI) * -1 AS KASI_ZEI ")
            Else
                strSqlMsg.AppendLine(" SUM(SW.KIN) AS KIN, ")
                strSqlMsg.AppendLine(" SUM(SW.ZEIOFF) AS ZEIOFF, ")
                strSqlMsg.AppendLine(" SUM(SW.ZEI) AS ZEI, ")
                strSqlMsg.AppendLine(" SUM(SW.IKKATUZEI) AS IKKATUZEI, ")
                strSqlMsg.AppendLine(" SUM(SW.KARI_GAK) AS KARI_GAK, ")
                strSqlMsg.AppendLine(" SUM(SW.KARI_ZEI) AS KARI_ZEI, ")
                strSqlMsg.AppendLine(" SUM(SW.KASI_GAK) AS KASI_GAK, ")
                strSqlMsg.AppendLine(" SUM(SW.KASI_ZEI) AS KASI_ZEI ")

            End If
            strSqlMsg.AppendLine("FROM ")
            strSqlMsg.AppendLine(" WF21_SIWAKE_URI AS SW ")
            strSqlMsg.AppendLine(" INNER JOIN C81_YAYOI AS YSM ON ")
            strSqlMsg.AppendLine("  (SW.DENKU_CD = YSM.DENKU_CD AND ")
            ' Doubling single quotes keeps the company code inside its SQL literal; the inner join
            ' drops work rows with no master row for this company in the total transfer class.
            strSqlMsg.AppendLine("   YSM.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND ")
            strSqlMsg.AppendLine("   YSM.TENKI_KBN = " & genmTenkiKbn.Gokei & ") ")

            strSqlMsg.AppendLine(" LEFT JOIN M01_KAZEI_HD AS M01H ON ")
            strSqlMsg.AppendLine("  (SW.KAZEI_CD = M01H.KAZEI ) ")

            strSqlMsg.AppendLine("WHERE ")
            ' Only rows whose posting flag is Sumi are summed.
            strSqlMsg.AppendLine(" SW.KEIJO_FL = " & CInt(FKDef.genmKeijoFl.Sumi) & " AND ")
            ' 消費税伝票修正・新規登録・売上伝票発生行を除外する
            strSqlMsg.AppendLine(" NOT (SW.TAX_PROC_FL IN ( " & FKDef.genmTaxProcFl.DenSoto & ", " & FKDef.genmTaxProcFl.DenMeisaiSoto & ") AND SW.ZEIDEN_FL = " & CInt(FKDef.genmZeidenFl.ZeiLine) & ") AND ")
            ' The red-transfer run takes every data class except Tenki, and the other run takes
            ' only Bikou. Each row is therefore read by exactly one of the two runs.
            If PI_IsAkaTenki Then
                ' The red-transfer run reads rows of every data class except Tenki.
                strSqlMsg.AppendLine(" SW.DATA_KBN <> " & CInt(enmDataKbn.Tenki) & " ")
            Else
                ' The other run reads only Tenki rows, so a row with a non-null class is read by
                ' one run or the other, never both.
                strSqlMsg.AppendLine(" SW.DATA_KBN = " & CInt(enmDataKbn.Tenki) & " ")
            End If
            ' Every non-aggregated column must be grouped; the department column is listed only
            ' when it comes from the work table, because the blank constant needs no grouping.
            strSqlMsg.AppendLine("GROUP BY ")
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                strSqlMsg.AppendLine(" SW.M28_YAYOI_BMN, ")
            End If
            strSqlMsg.AppendLine(" SW.DENKU_CD, ")
            strSqlMsg.AppendLine(" SW.DENKU_RM, ")
            strSqlMsg.AppendLine(" SW.ZEIDEN_FL, ")
            strSqlMsg.AppendLine(" SW.GENKAKE_FL, ")
            strSqlMsg.AppendLine(" SW.SUR_FUGO, ")
            strSqlMsg.AppendLine(" SW.TANKA_FUGO, ")
            strSqlMsg.AppendLine(" SW.KNG_FUGO, ")
            strSqlMsg.AppendLine(" SW.KAZEI_CD, ")
            strSqlMsg.AppendLine(" SW.ZEIRIT, ")
            strSqlMsg.AppendLine(" SW.KARI_KMK, ")
            strSqlMsg.AppendLine(" SW.KASI_KMK, ")
            strSqlMsg.AppendLine(" SW.KASI_HJO, ")
            strSqlMsg.AppendLine(" M01H.ZEIRIT_KBN, ")
            strSqlMsg.AppendLine(" YSM.KARI_ZEI_ZERO_FL, ")
            strSqlMsg.AppendLine(" YSM.KASI_ZEI_ZERO_FL, ")
            strSqlMsg.AppendLine(" YSM.KARI_HJO_FL, ")
            strSqlMsg.AppendLine(" YSM.KARI_HJO, ")
            strSqlMsg.AppendLine(" YSM.KARI_BMN_FL, ")
            strSqlMsg.AppendLine(" YSM.KARI_BMN, ")
            strSqlMsg.AppendLine(" YSM.KARI_ZEIKBN, ")
            strSqlMsg.AppendLine(" YSM.KASI_BMN_FL, ")
            strSqlMsg.AppendLine(" YSM.KASI_BMN, ")
            strSqlMsg.AppendLine(" YSM.KASI_ZEIKBN, ")
            strSqlMsg.AppendLine(" YSM.TEKIYOU, ")
            strSqlMsg.AppendLine(" YSM.TORI_TYPE, ")
            strSqlMsg.AppendLine(" YSM.SEISEIMOTO, ")
            strSqlMsg.AppendLine(" YSM.MEMO, ")
            strSqlMsg.AppendLine(" YSM.FUSEN1, ")
            strSqlMsg.AppendLine(" YSM.FUSEN2, ")
            strSqlMsg.AppendLine(" YSM.TYOUSEI ")

            strSqlMsg.AppendLine(") AS WK ")
            'ゼロの行は出さない
            strSqlMsg.AppendLine("WHERE ")
            ' This filter sits outside the subquery because it tests the summed values; a group
            ' whose debit and credit amounts and taxes all sum to zero produces no entry.
            strSqlMsg.AppendLine(" NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) ")

            ' Department must sort first: the loop detects groups by comparing consecutive rows,
            ' so unsorted rows would split one department into several groups.
            strSqlMsg.AppendLine("ORDER BY ")
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                strSqlMsg.AppendLine(" WK.M28_YAYOI_BMN, WK.KARI_KMK, WK.DENKU_CD ")
            Else
                strSqlMsg.AppendLine(" WK.KARI_KMK, WK.DENKU_CD ")
            End If

            DsWk = New DataSet

            RecStat = gcnnMain.ExecuteAdapter(
                     strSqlMsg.ToString, DsWk, "")

            ' Ok continues; Inv returns 15 at once (the Finally block still runs); any other
            ' status leaves -255 with a message.
            Select Case RecStat
                Case Is = Com01Def.Com01Err.Ok
                Case Is = Com01Def.Com01Err.Inv
                    Return (15)
                Case Else
                    PO_ErrMsg = "弥生仕訳ワーク(売上)の読み込みに失敗しました。"
                    Exit Try
            End Select

            ' MaxIndex points at the last existing entry; the array grows by the row count and
            ' keeps entries from earlier calls, e.g. 3 entries plus 5 rows gives new slots 3 to 7.
            MaxIndex = g_UriSiwake.Length - 1
            ReDim Preserve g_UriSiwake(MaxIndex + DsWk.Tables(0).Rows.Count) '空配列を追加

            ' Seeding the key with text no trimmed department is expected to equal makes the first
            ' row open the first group.
            prevGrpKey.BUKA_YAYOI_BMN = "*---Dummy---*"
            DataCount = 0
            bFirstRow = False

            For RowIndex = 0 To DsWk.Tables(0).Rows.Count - 1

                Dim drWk As DataRow = DsWk.Tables(0).Rows(RowIndex)

                '最初の行の時
                If CStr(drWk.Item("M28_YAYOI_BMN")).Trim() <> prevGrpKey.BUKA_YAYOI_BMN Then
                    ' A department change starts a new group that shares one slip number, date and
                    ' department.
                    bFirstRow = True
                    prevGrpKey.DATA_NO = 0
                    ' Every entry of a group carries DATA_NO 0 and the total slip number constant.
                    prevGrpKey.DEN_NO = C_DEN_NO_TOTAL
                    ' Output by slip date dates the group on the end of the range; otherwise the
                    ' start date goes through Com06_99toDD.
                    If g_nSyutuKjn = genmSyutuKjn.DenYmd Then
                        prevGrpKey.DEN_YMD = g_sDenYmdTo.Trim
                    Else
                        prevGrpKey.DEN_YMD = Com06.Com06_99toDD(g_sDenYmdFr.Trim)
                    End If
                    prevGrpKey.TORISK_CD = ""
                    ' The dummy -1 tax processing flag is what GetKasiZeiKbn receives for every
                    ' entry built here.
                    prevGrpKey.TAX_PROC_FL = CType(-1, genmTaxProcFl) ' ダミーをセット
                    prevGrpKey.TORISK_YAYOI_HJO = ""
                    prevGrpKey.BUKA_YAYOI_BMN = CStr(drWk.Item("M28_YAYOI_BMN")).Trim

                    '1つ前のデータの識別フラグを設定
                    If DataCount > 0 Then
                        ' MaxIndex still points at the previous group's last entry here, because
                        ' it is advanced only further down; a one-entry group becomes ALONE, a
                        ' longer one ends with LAST.
                        If DataCount = 1 Then
                            g_UriSiwake(MaxIndex).SIKIBETU_FL = C_SIKIBETU_FL_ALONE
                        Else
                            g_UriSiwake(MaxIndex).SIKIBETU_FL = C_SIKIBETU_FL_LAST
                        End If
                    End If

                    DataCount = 0
                End If

                ' A sign product of -1 marks a reverse entry, e.g. quantity sign 1 and unit price
                ' sign -1; both signs -1 give 1 and are not reversed unless the zero-sign rule
                ' below applies.
                Dim GyakuSiwakeCheck As Integer = CInt(drWk.Item("SUR_FUGO")) * CInt(drWk.Item("TANKA_FUGO"))
                If GyakuSiwakeCheck = -1 Then
                    GyakuSiwakeFlg = True
                Else
                    ' With both quantity and unit price signs zero, only a negative amount sign
                    ' marks a reverse entry.
                    If CInt(drWk.Item("SUR_FUGO")) = 0 _
                        AndAlso CInt(drWk.Item("TANKA_FUGO")) = 0 _
                        AndAlso CInt(drWk.Item("KNG_FUGO")) = -1 Then
                        GyakuSiwakeFlg = True
                    Else
                        GyakuSiwakeFlg = False
                    End If
                End If

                ' The index is advanced before writing so it always names the entry just filled,
                ' which the group-closing code relies on.
                MaxIndex = MaxIndex + 1
                DataCount = DataCount + 1

                With g_UriSiwake(MaxIndex)

                    ' FIRST is set only on a group's first row; a group of three ends up FIRST,
                    ' MIDDLE, LAST, and a single row is later rewritten to ALONE.
                    If bFirstRow Then
                        .SIKIBETU_FL = C_SIKIBETU_FL_FIRST           '識別フラグ = 先頭
                    Else
                        .SIKIBETU_FL = C_SIKIBETU_FL_MIDDLE          '識別フラグ = 途中
                    End If

                    .DATA_NO = prevGrpKey.DATA_NO              'データ№
                    .DENPYO_NO = CStr(prevGrpKey.DEN_NO)         '伝票№
                    .KESSAN = Space(4)                                 '決算
                    .DENPYO_YMD = prevGrpKey.DEN_YMD               '伝票日付

                    '-----借方-----
                    .KARI_KMK = CStr(drWk.Item("KARI_KMK")).Trim           '借方科目
                    .KARI_HJO = ""                                      '借方補助

                    '借方部門
                    If FK01.gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                        ' Flag 1 takes the department of the current group; any other value takes
                        ' the fixed department from the master row.
                        If CInt(drWk.Item("C81_KARI_BMN_FL")) = 1 Then
                            .KARI_BMN = Trim(prevGrpKey.BUKA_YAYOI_BMN)          '借方部門
                        Else
                            .KARI_BMN = CStr(drWk.Item("C81_KARI_BMN")).Trim      '借方部門
                        End If
                    Else
                        .KARI_BMN = ""                                  '借方部門
                    End If
                    ' The debit tax class is always the fixed text for out of scope.
                    .KARI_ZEIKBN = "対象外"                                               '借方税区分
                    .KARI_GAK = CDec(drWk.Item("KARI_GAK"))
                    ' A nonzero zero-tax flag in the master clears the debit tax amount; otherwise
                    ' the summed value is used.
                    If CInt(drWk.Item("C81_KARI_ZEI_ZERO_FL")) <> 0 Then
                        .KARI_ZEI = 0
                    Else
                        .KARI_ZEI = CDec(drWk.Item("KARI_ZEI"))
                    End If

                    '-----貸方-----
                    .KASI_KMK = CStr(drWk.Item("KASI_KMK")).Trim         '貸方科目
                    .KASI_HJO = CStr(drWk.Item("KASI_HJO")).Trim         '貸方補助
                    '貸方部門
                    If FK01.gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                        If CInt(drWk.Item("C81_KASI_BMN_FL")) = 1 Then
                            .KASI_BMN = Trim(prevGrpKey.BUKA_YAYOI_BMN)
                        Else
                            .KASI_BMN = CStr(drWk.Item("C81_KASI_BMN")).Trim
                        End If
                    Else
                        .KASI_BMN = ""                                  '貸方部門
                    End If
                    '------------ 貸方税区分（ 売上 ）
                    .KASI_ZEIKBN = GetKasiZeiKbn(g_nUriTenkiKbn, _
                                                        prevGrpKey.TAX_PROC_FL, _
                                                        CType(drWk.Item("ZEIRIT_KBN"), genmZeiRitKbn), _
                                                        CInt(drWk.Item("ZEIRIT")), _
                                                        CType(drWk.Item("ZEIDEN_FL"), genmZeidenFl), _
                                                        GyakuSiwakeFlg)
                    ' The credit amount is taken as summed, negated in the red-transfer run.
                    .KASI_GAK = CDec(drWk.Item("KASI_GAK"))


                    '基本情報[貸方消費税０は送信しない]＝する場合は消費税額クリア
                    If CInt(drWk.Item("C81_KASI_ZEI_ZERO_FL")) <> 0 Then
                        .KASI_ZEI = 0
                    Else
                        .KASI_ZEI = CDec(drWk.Item("KASI_ZEI"))
                    End If

                    'その他

                    .TEKIYOU = CStr(drWk.Item("C81_TEKIYOU")).Trim

                    '摘要がない場合は、弥生伝票摘要
                    If .TEKIYOU = "" Then
                        ' An empty master summary is replaced by the last four characters of the
                        ' range start and end joined by a wave dash, plus the slip class name;
                        ' other output bases use only the converted start.
                        If g_nSyutuKjn = genmSyutuKjn.DenYmd Then
                            .TEKIYOU = Right(g_sDenYmdFr, 4) & "～" & Right(g_sDenYmdTo, 4) & " " & CStr(drWk.Item("DENKU_RM")).Trim
                        Else
                            .TEKIYOU = Right(Com06.Com06_99toDD(g_sDenYmdFr), 4) & " " & CStr(drWk.Item("DENKU_RM")).Trim
                        End If

                    End If

                    ' Number and due-date fields are filled with blanks of fixed width.
                    .BANGOU = Space(10)                             '番号
                    .KIJITU = Space(10)                             '期日

                    '取消B内容
                    .TORI_TYPE = CInt(drWk.Item("C81_TORI_TYPE"))
                    .SEISEIMOTO = CStr(drWk.Item("C81_SEISEIMOTO")).Trim
                    .MEMO = CStr(drWk.Item("C81_MEMO")).Trim
                    .FUSEN1 = CInt(drWk.Item("C81_FUSEN1"))
                    .FUSEN2 = CInt(drWk.Item("C81_FUSEN2"))
                    .TYOUSEI = CStr(drWk.Item("C81_TYOUSEI")).Trim

                    ' 逆仕訳区分を設定
                    .GyakuSiwakeFlg = GyakuSiwakeFlg

                End With 'g_UriSiwake(MaxIndex)

                ' GyakuSiwake receives the entry only after every field, including the reverse
                ' flag, has been set.
                If g_UriSiwake(MaxIndex).GyakuSiwakeFlg Then
                    ' 逆仕訳処理
                    GyakuSiwake(g_UriSiwake(MaxIndex))
                End If

                '初期フラグ設定
                bFirstRow = False

                '進捗表示
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, _
                                         m_Step_ReadWk.PbrVal + CInt((RowIndex + 1) * 100 / DsWk.Tables(0).Rows.Count), _
                                         m_Step_ReadWk.PbrMax)

                ' Progress adds this row's share of 100 to the step base, e.g. row 2 of 4 adds 50;
                ' DoEvents lets the form handle a Cancel click before the flag is read.
                Application.DoEvents()
                If PI_frmSyori.CancelClicked Then
                    ' On cancel the entries already written stay in the array, and the remaining
                    ' slots added by ReDim keep default values.
                    RtnCode = -100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If

            Next RowIndex


            '最後の行の識別フラグを設定
            If DataCount > 0 Then
                ' The loop closes a group only when the next one begins, so the final group's last
                ' entry is marked here.
                If DataCount = 1 Then
                    g_UriSiwake(MaxIndex).SIKIBETU_FL = C_SIKIBETU_FL_ALONE
                Else
                    g_UriSiwake(MaxIndex).SIKIBETU_FL = C_SIKIBETU_FL_LAST
                End If
            End If

            RtnCode = 0
            Exit Try

        Catch ex As Exception

            ' Frame 0 is this method, so the message names its declaring type and method name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name

            Exit Try

        Finally
            ' Disposal errors are swallowed so they cannot replace the return code or message
            ' already set.
            Try
                If DsWk IsNot Nothing Then
                    DsWk.Dispose()
                    DsWk = Nothing
                End If
            Catch ex As Exception
            End Try
            ' The step always advances by a full 100, so the next step's progress starts after
            ' this one's share even on failure or cancel.
            m_Step_ReadWk.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)
        End Try

        ' Return 0 on success, 15 for the Inv status, -100 on cancel, otherwise -255 with
        ' PO_ErrMsg set.
        Return RtnCode

    End Function

End Module
