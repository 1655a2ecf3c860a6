' Moves handheld shipment-inspection results from the temporary DB into the main sales data, then
' rebuilds the handheld tables from what is still uninspected. ProcSyukkaKenpin runs the steps in
' a fixed order inside a temporary-DB transaction: read the inspected H01_SYUKKA rows, read the
' pending H03_TUISEKI tracking rows, update the main DB, then refresh the temporary tables. The
' two read steps store their DataTables in module fields, and UpdateMainDBProc and the tracking
' insert read those fields, so the reads must run first. The main DB has its own transaction,
' which commits before the temporary-DB changes are made. Any step that fails leaves its message
' in a ByRef string, which the entry sub writes to the shared log lists.
Option Explicit On

Imports System.Text
Imports System.Globalization
Imports Com01Def.Com01Cst
Imports Com01Def

Module MDL_F34_003_SYUKKA

    ''' <summary>
    ''' Written to g_logSyori as the process name for each error entry this module logs.
    ''' </summary>
    Private Const MC_SYORI_TITLE As String = "出荷検品"
    ''' <summary>
    ''' Inspected H01_SYUKKA rows, filled by ReadTempDB_H01_SYUKKA. UpdateMainDBProc writes EXIST_FL
    ''' into this table, and the tracking insert later filters it by that column.
    ''' </summary>
    Private m_dtH01_SyuKenpin As DataTable
    ''' <summary>
    ''' Pending H03_TUISEKI rows, filled by ReadTempDB_H03_TUISEKI_Syukka. It stays Nothing when no
    ''' inspected rows were found, and the tracking insert then does nothing.
    ''' </summary>
    Private m_dtH03_Tuiseki As DataTable

    '*********************************************************************************
    '処理概要：ハンディDB（H01_SYUKKA、H03_TUISEKI）から出荷検品データを取り込み、履歴作成する
    '引　数：　なし
    '戻り値：　なし
    '*********************************************************************************
    Public Sub ProcSyukkaKenpin()

        ' Every step reports failure through this ByRef string. In Finally a non-empty value is
        ' the only trigger for the error log, so a failure that left it empty would go unlogged.
        Dim ls_ErrMsg As String = ""    '追加メッセージ
        ' Server time is fetched once so that every row updated or inserted in this run gets the
        ' same MNT_YMD and TRK_YMD value.
        Dim ls_mntYmd = ""      '更新YMD
        Dim ds As DataSet = Nothing
        ' True only while the temporary-DB transaction is open. Finally uses it to roll back when
        ' any Exit Sub or exception skips the commit.
        Dim bolTrans As Boolean = False

        Try

            ' Both tables are cleared at the start of each run, so a later step never works on
            ' rows left from a previous call.
            m_dtH01_SyuKenpin = Nothing 'ハンディ出荷検品データ作業テーブル
            m_dtH03_Tuiseki = Nothing   '追跡番号データテーブル

            '更新日時の取得
            ls_mntYmd = FK01.gcnnMain.GetSvrTime(False)

            'トランザクション開始
            If m_cnnTempDB.BeginTrans <> 0 Then
                ' BeginTrans is treated as failed on any non-zero result. The transaction flag is
                ' still False here, so Finally logs the message without rolling back.
                ls_ErrMsg = "トランザクションの開始に失敗しました。(一時DB）"
                Exit Sub
            End If
            bolTrans = True

            '一時DBのテーブルを検索
            ds = New DataSet

            'ハンディの出荷検品テーブル（H01_SYUKKA）を読み込む
            If ReadTempDB_H01_SYUKKA(ds, ls_ErrMsg) < 0 Then
                ' The reader has already set ls_ErrMsg. Exit Sub still runs Finally, which rolls
                ' back the temporary DB and logs the message.
                Exit Sub
            End If

            '検品データの件数チェック
            If ds.Tables(0).Rows.Count <> 0 Then

                'ハンディの追跡番号テーブル（H03_TUISEKI）から、出荷検品分のデータを読み込む
                If ReadTempDB_H03_TUISEKI_Syukka(ds, ls_ErrMsg) < 0 Then
                    ' Tracking rows are read only when inspected rows exist, because the tracking
                    ' insert matches each tracking row to an inspected row.
                    Exit Sub
                End If

                '本DBの売上データ（D11_URI、D12_URI）の更新処理
                If UpdateMainDBProc(ls_mntYmd, ls_ErrMsg) < 0 Then
                    ' UpdateMainDBProc opens and commits or rolls back its own main-DB
                    ' transaction. A failure after it returns rolls back only the temporary DB.
                    Exit Sub
                End If
            End If

            '一時DBの検品データを削除
            If UpdateTempDBProc(ls_ErrMsg) < 0 Then
                ' This step runs even when no inspected rows were found, so the handheld table is
                ' always rebuilt from the main DB's uninspected detail lines.
                Exit Sub
            End If

            'トランザクション終了
            m_cnnTempDB.Commit()
            ' Clearing the flag after Commit stops Finally from rolling back a committed
            ' transaction.
            bolTrans = False

        Catch ex As Exception
            ' GetFrame(0) is the frame of this method, so the message ends with this module's type
            ' name and the method name.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ls_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        Finally
            ' Every exit path that did not reach the commit passes through here, including the
            ' early Exit Sub lines above.
            If bolTrans = True Then
                m_cnnTempDB.RollBack()
                bolTrans = False
            End If
            ' The three log lists are appended together, giving one entry (title, timestamp,
            ' message) per failed run.
            If ls_ErrMsg <> "" Then
                g_logSyori.Add(MC_SYORI_TITLE)
                g_logTime.Add(Now.ToString("yyyy/MM/dd HH:mm:ss", DateTimeFormatInfo.InvariantInfo))
                g_logMsg.Add(ls_ErrMsg)
            End If
        End Try
    End Sub

    '*********************************************************************************
    '処理概要：SQL文に埋め込む文字列値の引用符をエスケープする
    '引　数：(IN)PI_value ：文字列値
    '戻り値：エスケープ後の文字列
    '*********************************************************************************
    Private Function SqlStr(ByVal PI_value As String) As String
        ' Nothing becomes an empty string, so the caller's concatenation still produces a quoted
        ' literal.
        If PI_value Is Nothing Then Return ""
        ' Doubling each single quote keeps the value inside its SQL string literal; for example
        ' A'B becomes A''B.
        Return PI_value.Replace("'", "''")
    End Function

    '*********************************************************************************
    '処理概要：一時DBのハンディ出荷検品データを読み込む
    '引　数：(OUT)PO_ds ：読み込んだデータセット
    '       (OUT)PO_ErrMsg：エラーメッセージ
    '戻り値：0：正常、0以外：異常
    '*********************************************************************************
    Private Function ReadTempDB_H01_SYUKKA(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        'デフォルトはエラーをセット
        ReadTempDB_H01_SYUKKA = -255

        Dim sb As New StringBuilder

        Try
            PO_ErrMsg = ""

            'SQL文の編集
            sb.Length = 0
            ' The result is added to the DataSet as table "syuKenpin". It is the first table in
            ' that set, which is why the caller's Tables(0) count refers to it.
            sb.AppendLine("SELECT ")
            sb.AppendLine(" KAISYA_CD, ")
            sb.AppendLine(" DATA_NO, ")
            sb.AppendLine(" MEI_SEQ, ")
            sb.AppendLine(" HAIT_YMD, ")
            sb.AppendLine(" HIN_CD, ")
            sb.AppendLine(" SOUKO_CD, ")
            sb.AppendLine(" DENKU_CD, ")
            sb.AppendLine(" TUISEKI_FL, ")
            ' A constant column gives the DataTable a writable EXIST_FL column. UpdateMainDBProc
            ' sets it to 1 for each row whose main-DB detail was updated.
            sb.AppendLine(" 0 AS EXIST_FL ")
            sb.AppendLine("FROM ")
            sb.AppendLine(" H01_SYUKKA ")
            sb.AppendLine("WHERE ")
            ' Only rows the handheld has marked as inspected are taken. UpdateTempDB_H01_SYUKKA
            ' later re-inserts all rows with this flag at 0.
            sb.AppendLine(" KENPIN_SUMI_FL = 1 ")
            sb.AppendLine(" AND KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")  '現在は未使用
            sb.AppendLine("ORDER BY ")
            ' Rows come back grouped by company and data number, which keeps repeated data numbers
            ' next to each other for the header-counter loop.
            sb.AppendLine(" KAISYA_CD, DATA_NO, MEI_SEQ  ")

            'SQL実行
            If m_cnnTempDB.ExecuteAdapter(sb.ToString, PO_ds, "syuKenpin") < 0 Then
                PO_ErrMsg = "一時DBのハンディ出荷検品データ（検品済）の読み込みに失敗しました。"
                Exit Function
            End If
            ' The table is kept in the module field because UpdateMainDBProc and the tracking
            ' insert take no table argument.
            m_dtH01_SyuKenpin = PO_ds.Tables("syuKenpin")

            '実行ログファイルにデバック書き込み
            WriteJikkoLog(Nothing, "ハンディ出荷検品ﾃﾞｰﾀ【 H01_SYUKKA 】取得　" & m_dtH01_SyuKenpin.Rows.Count & "件　")
            ' Passing the table writes its rows to the run log after the count line above.
            WriteJikkoLog(m_dtH01_SyuKenpin, "")

            ' Success is returned only after the read and both log writes finish. Any earlier exit
            ' keeps the -255 default.
            ReadTempDB_H01_SYUKKA = 0

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        End Try

    End Function

    '*********************************************************************************
    '処理概要：一時DBの追跡番号テーブル(H03_TUISEKI)から出荷検品分の追跡データを読み込む
    '引　数：(OUT)PO_ds ：読み込んだデータセット
    '       (OUT)PO_ErrMsg：エラーメッセージ
    '戻り値：0：正常、0以外：異常
    '*********************************************************************************
    Private Function ReadTempDB_H03_TUISEKI_Syukka(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        'デフォルトはエラーをセット
        ReadTempDB_H03_TUISEKI_Syukka = -255

        Dim sb As New StringBuilder

        Try
            PO_ErrMsg = ""

            'SQL文の編集
            sb.Length = 0
            ' Only tracking rows with SYORI_FL = 0 are read. DeleteTempDB_H03_TUISEKI_Syukka
            ' removes the same set after the main DB is updated.
            sb.AppendLine("SELECT ")
            sb.AppendLine(" KAISYA_CD, ")
            sb.AppendLine(" DATA_NO, ")
            sb.AppendLine(" MEI_SEQ, ")
            sb.AppendLine(" TUISEKI_CD ")
            sb.AppendLine("FROM ")
            sb.AppendLine(" H03_TUISEKI ")
            sb.AppendLine("WHERE ")
            sb.AppendLine(" SYORI_FL = 0 ")
            sb.AppendLine(" AND KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ") '現在は未使用
            sb.AppendLine("ORDER BY ")
            sb.AppendLine(" KAISYA_CD, DATA_NO, MEI_SEQ  ")

            'SQL実行
            If m_cnnTempDB.ExecuteAdapter(sb.ToString, PO_ds, "tuiseki") < 0 Then
                PO_ErrMsg = "一時DBのハンディ追跡番号データ（出荷検品）の読み込みに失敗しました。"
                Exit Function
            End If
            ' The same DataSet now holds both tables, and the tracking table is kept in the module
            ' field for UpdateMainDB_R32_HIN_TUISEKI_Syukka.
            m_dtH03_Tuiseki = PO_ds.Tables("tuiseki")

            '実行ログファイルにデバック書き込み
            WriteJikkoLog(Nothing, "ハンディ追跡番号データ（出荷検品）【 H03_TUISEKI 】取得　" & m_dtH03_Tuiseki.Rows.Count & "件　")
            WriteJikkoLog(m_dtH03_Tuiseki, "")

            ' Success is returned only after the read and logging finish. Any earlier exit keeps
            ' the -255 default.
            ReadTempDB_H03_TUISEKI_Syukka = 0

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        End Try

    End Function

    '*********************************************************************************
    '処理概要：本DBの売上（D11_URI、D12_URI）テーブルから出荷検品分の売上データを読み込む
    '          出荷検品テーブルから検品済フラグ（更新）を行い、検品データも更新する
    '          翌朝のジョブで出荷検品用の売上データは履歴作成される
    '          H03_TUISEKI（追跡データ登録）：追跡データ登録処理分
    '引　数：(IN)PI_mntYmd ：更新日時
    '       (OUT)PO_ErrMsg：エラーメッセージ
    '戻り値：0：正常、0以外：異常
    '*********************************************************************************
    Private Function UpdateMainDBProc(ByRef PI_mntYmd As String, ByRef PO_ErrMsg As String) As Integer
        'デフォルトはエラーをセット
        UpdateMainDBProc = -255

        '【変数の方のメモ】
        'xxx_KENPIN_FL'のxxx:SYUKKA:出荷検品、NYUHEN:入荷返品、SIHEN:支払返品、KEIRI:経理金額

        Dim sb As New StringBuilder

        ' True while the main-DB transaction is open. Every Exit Function before the commit passes
        ' through Finally, which rolls back the sales and tracking updates together.
        Dim bolTrans As Boolean = False
        Dim intRet As Com01Err

        ' The data numbers and company codes are kept in two parallel lists, and later loops pair
        ' them by index. For example, rows (A,100,1), (A,100,2) and (A,101,1) give data numbers
        ' [100,101] and companies [A,A].
        Dim intDataNo As List(Of Integer)       'データNo（出荷検品によりデータが更新されたもの）
        Dim strKaisyaCd As List(Of String)     '会社（出荷検品によりデータが更新されたもの）
        ' Reused for each data number to hold the detail lines of that slip that are still
        ' uninspected.
        Dim dsNonKenpin As DataSet = Nothing    '未検品の明細チェック用

        Try
            PO_ErrMsg = ""
            intDataNo = New List(Of Integer)
            strKaisyaCd = New List(Of String)

            ' This only guards against a call made before the H01 read. With no table there is
            ' nothing to apply, so success is returned without opening a transaction.
            If m_dtH01_SyuKenpin Is Nothing Then
                UpdateMainDBProc = 0
                Exit Function   '出荷検品データなし
            End If

            'トランザクション開始
            intRet = FK01.gcnnMain.BeginTrans
            ' Any non-zero result counts as failure. Nothing has been changed in the main DB yet.
            If intRet <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。(本データ）"
                Exit Function
            End If
            bolTrans = True

            '売上ヘッダカウンター更新
            For i As Integer = 0 To m_dtH01_SyuKenpin.Rows.Count - 1
                ' First pass: each distinct slip's header counter is updated once, before any
                ' detail line changes.
                With m_dtH01_SyuKenpin.Rows(i)
                    Dim strKaisya As String = CStr(.Item("KAISYA_CD")).Trim
                    Dim intData As Integer = CInt(.Item("DATA_NO"))

                    '同じデータNo、会社はスキップ
                    If intDataNo.Contains(intData) = True AndAlso strKaisyaCd.Contains(strKaisya) = True Then Continue For

                    ' The pair is recorded before the header update, so later loops visit every
                    ' slip whose counter was changed here.
                    intDataNo.Add(intData)
                    strKaisyaCd.Add(strKaisya)
                    ' The callee supplies the error message. Returning here leaves -255, and
                    ' Finally rolls back the transaction.
                    If g_clsUri.Update_D11_URI_HD_CnterOnly(strKaisya, intData, PI_mntYmd, PO_ErrMsg) <> 0 Then Exit Function
                End With
            Next

            '売上明細に検品ﾌﾗｸﾞ登録処理
            For i As Integer = 0 To m_dtH01_SyuKenpin.Rows.Count - 1
                ' Second pass: each inspected row marks its own detail line, matched on data
                ' number, line sequence and company.
                With m_dtH01_SyuKenpin.Rows(i)
                    Dim strKaisya As String = CStr(.Item("KAISYA_CD")).Trim
                    Dim intData As Integer = CInt(.Item("DATA_NO"))
                    Dim intRecCnt As Integer = 0
                    sb.Length = 0
                    ' The detail flag is set to the inspected value, and its counter and update
                    ' time change along with it.
                    sb.AppendLine("UPDATE D12_URI_BD SET ")
                    sb.AppendLine(" MEI_SYUKKA_KENPIN_FL = " & CInt(FKDef.genmSyukkaKenpinFl.Sumi) & ", ")
                    sb.AppendLine(" MNT_YMD = '" & PI_mntYmd & "', ")
                    sb.AppendLine(" CNTER = (CNTER + 1) ")
                    sb.AppendLine("WHERE ")
                    sb.AppendLine(" DATA_NO = " & intData & " AND ")
                    sb.AppendLine(" MEI_SEQ = " & CInt(.Item("MEI_SEQ")) & " AND ")
                    sb.AppendLine(" KAISYA_CD = '" & SqlStr(strKaisya) & "' ")

                    'SQL の実行
                    intRet = FK01.gcnnMain.RunSql(sb.ToString, intRecCnt)
                    If intRet <> 0 Then
                        PO_ErrMsg = "売上明細の検品ﾌﾗｸﾞの更新に失敗しました。"
                        Exit Function
                    End If
                    ' EXIST_FL becomes 1 only when exactly one detail line matched. Rows whose
                    ' line was not found, or matched more than one line, get no tracking record
                    ' later.
                    If intRecCnt = 1 Then .Item("EXIST_FL") = 1
                End With
            Next

            '同じデータNoで未検品の明細が存在しない場合は
            '売上ヘッダの出荷検品ﾌﾗｸﾞ(SYUKKA_KENPIN_FL)を検品済に更新
            If intDataNo.Count > 0 Then
                ' Third pass, one query per distinct slip, checks whether any detail line of that
                ' slip is still uninspected.
                For j As Integer = 0 To intDataNo.Count - 1
                    sb.Length = 0
                    sb.AppendLine("SELECT KAISYA_CD, DATA_NO ")
                    sb.AppendLine("FROM ")
                    sb.AppendLine(" D12_URI_BD AS D12 ")
                    sb.AppendLine("WHERE ")
                    sb.AppendLine(" DATA_NO = " & intDataNo(j) & " AND ")
                    ' Only lines still marked uninspected are selected. Lines updated in the
                    ' second pass no longer match, because the query runs inside the same
                    ' transaction.
                    sb.AppendLine(" MEI_SYUKKA_KENPIN_FL = " & CInt(FKDef.genmSyukkaKenpinFl.Mi) & " AND ")
                    sb.AppendLine(" KAISYA_CD = '" & SqlStr(strKaisyaCd(j)) & "' ")

                    'SQL の実行
                    dsNonKenpin = New DataSet
                    ' The result is used only through the return code. The rows themselves are
                    ' never read.
                    intRet = FK01.gcnnMain.ExecuteAdapter(sb.ToString, dsNonKenpin, "")
                    If intRet < 0 Then
                        PO_ErrMsg = "未検品の売上明細の読み込みに失敗しました（データNo=" & intDataNo(j) & "、会社ｺｰﾄﾞ=" & strKaisyaCd(j) & ")"
                        Exit Function
                    End If

                    ' The code treats the Com01Err.Inv return as the case where no uninspected
                    ' lines remain. Only then is the header flag set to inspected; a slip with
                    ' lines left keeps its header flag unchanged.
                    If intRet = Com01Err.Inv Then
                        '同じデータNoで未検品の明細が0件なら検品ﾌﾗｸﾞを更新する（検品済に）
                        sb.Length = 0
                        ' The header flag changes without a counter increment here, because the
                        ' counter was already updated in the first pass.
                        sb.AppendLine("UPDATE D11_URI_HD SET ")
                        sb.AppendLine(" SYUKKA_KENPIN_FL = " & CInt(FKDef.genmSyukkaKenpinFl.Sumi) & " ")
                        sb.AppendLine("WHERE ")
                        sb.AppendLine(" DATA_NO = " & intDataNo(j) & " AND ")
                        sb.AppendLine(" KAISYA_CD = '" & SqlStr(strKaisyaCd(j)) & "' ")

                        'SQL の実行
                        intRet = FK01.gcnnMain.RunSql(sb.ToString, 0)
                        If intRet < 0 Then
                            PO_ErrMsg = "売上ヘッダの検品ﾌﾗｸﾞの更新に失敗しました（データNo=" & intDataNo(j) & "、会社ｺｰﾄﾞ=" & strKaisyaCd(j) & ")"
                            Exit Function
                        End If
                    End If
                Next
            End If

            '売上データの履歴作成
            Dim typUriData As New CLS_D11_Uri.gtypUriHd
            ' Each updated slip is read again and written back through the sales class, which is
            ' how the history is created within the same transaction.
            For j As Integer = 0 To intDataNo.Count - 1
                ' The callee's message is kept after a prefix, so the log shows both which stage
                ' failed and why.
                If g_clsUri.GetOneDenpyo(intDataNo(j), typUriData, PO_ErrMsg, False) < 0 Then
                    PO_ErrMsg = "売上データの取得に失敗しました。" + vbCrLf + PO_ErrMsg
                    Exit Function
                End If
                If g_clsUri.UpdateOneDenpyo(typUriData, PI_mntYmd, False, PO_ErrMsg, False) < 0 Then
                    PO_ErrMsg = "売上データの履歴作成に失敗しました。" + vbCrLf + PO_ErrMsg
                    Exit Function
                End If
            Next

            '追跡データ登録処理
            If UpdateMainDB_R32_HIN_TUISEKI_Syukka(PI_mntYmd, PO_ErrMsg) < 0 Then
                ' A tracking-insert failure aborts before Commit, so Finally also undoes the
                ' sales-flag and history changes.
                Exit Function
            End If

            'トランザクション終了
            FK01.gcnnMain.Commit()
            ' Clearing the flag after Commit stops Finally from rolling back the committed work.
            bolTrans = False

            ' Success is set only after the commit. The Exit Function in Catch below leaves the
            ' -255 default.
            UpdateMainDBProc = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
            Exit Function
        Finally
            ' This runs on every path. Any exit before the commit rolls back all main-DB changes
            ' made in this call.
            If bolTrans = True Then
                FK01.gcnnMain.RollBack()
                bolTrans = False
            End If
        End Try

    End Function

    '*********************************************************************************
    '処理概要：追跡データ登録処理(R32_HIN_TUISEKI）
    '引　数：(IN)PI_mntYmd
    '拡　張:(OUT)PO_ErrMsg：エラーメッセージ
    '戻り値：0：正常、0以外：異常
    '*********************************************************************************
    Private Function UpdateMainDB_R32_HIN_TUISEKI_Syukka(ByRef PI_mntYmd As String, ByRef PO_ErrMsg As String) As Integer

        'デフォルトはエラーをセット
        UpdateMainDB_R32_HIN_TUISEKI_Syukka = -255

        Dim sb As New StringBuilder
        ' Filled by FK01_GetSaiban for each inserted row. Its DATA_NO becomes the new
        ' TUISEKI_DATA_NO.
        Dim typSaiban As FK01.typSaiban
        Try

            PO_ErrMsg = ""
            ' This table is Nothing when the tracking read never ran. That happens only when no
            ' inspected rows existed.
            If m_dtH03_Tuiseki Is Nothing Then
                UpdateMainDB_R32_HIN_TUISEKI_Syukka = 0
                Exit Function   '検品済データなし
            End If

            '■出荷検品分の追跡データ登録（R32_HIN_TUISEKI）   Start

            '追跡データの件数分、追跡Noの採番を行う
            For i As Integer = 0 To m_dtH03_Tuiseki.Rows.Count - 1
                ' Each tracking row is matched to the inspected row with the same data number and
                ' line sequence, which has tracking required (TUISEKI_FL = 1) and EXIST_FL = 1.
                ' The filter does not compare company code.
                With m_dtH03_Tuiseki.Rows(i)

                    '出荷検品データから検品日、商品コードを取得する
                    Dim rows As DataRow() = m_dtH01_SyuKenpin.Select("DATA_NO = " & CInt(.Item("DATA_NO")) & _
                                            " AND MEI_SEQ = " & CInt(.Item("MEI_SEQ")) & _
                                            " AND TUISEKI_FL = " & CInt(1) & _
                                            " AND EXIST_FL= 1")
                    ' Tracking rows with no qualifying inspected row are skipped without error,
                    ' and DeleteTempDB_H03_TUISEKI_Syukka deletes them anyway. If several rows
                    ' match, the first one supplies the date, item, warehouse and slip type.
                    If rows.Length > 0 Then

                        '追跡NO採番
                        If FK01.FK01_GetSaiban(True, "T", CStr(rows(0).Item("HAIT_YMD")).Trim, typSaiban.SAIBANHOU, typSaiban.DATA_NO, typSaiban.DEN_NO, PO_ErrMsg, typSaiban.MIN_NO, typSaiban.MAX_NO) <> 0 Then Exit Function

                        sb.Length = 0
                        sb.AppendLine("INSERT INTO R32_HIN_TUISEKI (")
                        sb.AppendLine(" KAISYA_CD, ")
                        sb.AppendLine(" TUISEKI_DATA_NO, ")
                        sb.AppendLine(" TUISEKI_SYORI_FL, ")
                        sb.AppendLine(" HIN_CD, ")
                        sb.AppendLine(" TUISEKI_CD, ")
                        sb.AppendLine(" INOUT_YMD, ")
                        sb.AppendLine(" SOUKO_CD, ")
                        sb.AppendLine(" DEN_BNR_CD, ")
                        sb.AppendLine(" DENKU_CD, ")
                        sb.AppendLine(" URI_DATA_NO, ")
                        sb.AppendLine(" MEI_SEQ, ")
                        sb.AppendLine(" HENK_DATA_NO, ")
                        sb.AppendLine(" TRK_YMD, ")
                        sb.AppendLine(" MNT_YMD, ")
                        sb.AppendLine(" INPMAN, ")
                        sb.AppendLine(" CNTER ")
                        sb.AppendLine(") VALUES ( ")
                        sb.AppendLine(" '" & SqlStr(CStr(.Item("KAISYA_CD")).Trim) & "', ")
                        ' The number comes from the numbering call just above, keyed on the first
                        ' matching row's HAIT_YMD.
                        sb.AppendLine(" " & typSaiban.DATA_NO & ", ")
                        sb.AppendLine(" " & CInt(FKDef.genmTuisekiSyoriFl.Syukka) & ", ")
                        sb.AppendLine(" '" & SqlStr(CStr(rows(0).Item("HIN_CD")).Trim) & "', ")
                        sb.AppendLine(" '" & SqlStr(CStr(.Item("TUISEKI_CD")).Trim) & "', ")
                        sb.AppendLine(" '" & SqlStr(CStr(rows(0).Item("HAIT_YMD")).Trim) & "', ")
                        sb.AppendLine(" '" & SqlStr(CStr(rows(0).Item("SOUKO_CD")).Trim) & "', ")
                        sb.AppendLine(" '5', ")
                        sb.AppendLine(" '" & SqlStr(CStr(rows(0).Item("DENKU_CD")).Trim) & "', ")
                        ' The sales data number and line sequence are stored so that each tracking
                        ' record points back to the D12_URI_BD line it was inspected against.
                        sb.AppendLine(" " & CInt(.Item("DATA_NO")) & ", ")
                        sb.AppendLine(" " & CInt(.Item("MEI_SEQ")) & ", ")
                        sb.AppendLine(" 0, ")
                        ' Registration and update times both use the run's single server
                        ' timestamp.
                        sb.AppendLine(" '" & PI_mntYmd & "', ")
                        sb.AppendLine(" '" & PI_mntYmd & "', ")
                        sb.AppendLine(" '" & SqlStr(FK01.gstrInpMan) & "', ")
                        sb.AppendLine(" 0 ")
                        sb.AppendLine(" ) ")

                        ' Any non-zero result counts as failure. The message includes the number
                        ' and tracking code, and the caller's transaction rolls back every insert
                        ' made so far.
                        If FK01.gcnnMain.RunSql(sb.ToString, 0) <> 0 Then
                            PO_ErrMsg = "出荷分の追跡データの登録に失敗しました（追跡データNo=" & typSaiban.DATA_NO & "、追跡番号=" & CStr(.Item("TUISEKI_CD")).Trim & ")"
                            Exit Function
                        End If
                    End If
                End With

            Next i

            UpdateMainDB_R32_HIN_TUISEKI_Syukka = 0

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        End Try

    End Function



    '*********************************************************************************
    '処理概要：一時DBの検品データを編集し、一時DBの検品データを更新する
    '引　数：(OUT)PO_ErrMsg：エラーメッセージ
    '戻り値：0：正常、0以外：異常
    '*********************************************************************************
    Private Function UpdateTempDBProc(ByRef PO_ErrMsg As String) As Integer
        'デフォルトはエラーをセット
        UpdateTempDBProc = -255

        ' The two temporary-DB steps run in order, and the first failure stops the rest. Both run
        ' inside the caller's temporary-DB transaction.
        Try
            PO_ErrMsg = ""

            'ハンディの出荷検品テーブル（H01_SYUKKA）を更新
            If UpdateTempDB_H01_SYUKKA(PO_ErrMsg) < 0 Then
                ' The H01 rebuild runs before the H03 delete. If the rebuild fails, the tracking
                ' rows are left in place.
                Exit Function
            End If

            '追跡番号テーブル（H03_TUISEKI）を更新
            If DeleteTempDB_H03_TUISEKI_Syukka(PO_ErrMsg) < 0 Then
                ' The callee has already set the message, and -255 is returned to the caller.
                Exit Function
            End If

            UpdateTempDBProc = 0

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        End Try

    End Function

    '*********************************************************************************
    '処理概要：一時DBからデータ取得し、一時DB(H01_SYUKKA)を更新する（本DBの売上データ取得、追加、更新）
    '引　数：(OUT)PO_ErrMsg：エラーメッセージ
    '戻り値：0：正常、0以外：異常
    '*********************************************************************************
    Private Function UpdateTempDB_H01_SYUKKA(ByRef PO_ErrMsg As String) As Integer
        'デフォルトはエラーをセット
        UpdateTempDB_H01_SYUKKA = -255

        Dim sb As New StringBuilder
        Dim ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            '本DBから出荷検品データの読み込み
            sb.Length = 0
            ' Main-DB rows are read before anything is deleted, so a failed read leaves the
            ' temporary table as it was.
            sb.AppendLine(MakeSql_Uri_Syukka())
            ds = New DataSet
            ' Only a negative return counts as failure here. An empty result still lets the delete
            ' run, which leaves H01_SYUKKA with no rows for the company.
            If FK01.gcnnMain.ExecuteAdapter(sb.ToString, ds, "") < 0 Then
                PO_ErrMsg = "本DBから出荷検品用の売上データの取得に失敗しました"
                Exit Function
            End If

            '一時DBの出荷検品テーブル（H01_SYUKKA）を削除
            sb.Length = 0
            ' Every H01 row of the company is removed, inspected or not. Lines still uninspected
            ' in the main DB are re-inserted by the loop below.
            sb.AppendLine("DELETE FROM H01_SYUKKA ")
            sb.AppendLine("WHERE ")
            sb.AppendLine(" KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ") '現在は未使用
            If m_cnnTempDB.RunSql(sb.ToString, 0) < 0 Then
                PO_ErrMsg = "一時DBのH01ハンディ出荷検品データの削除に失敗しました。"
                Exit Function
            End If

            'データをINSERTする
            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                ' Each uninspected main-DB detail line becomes one handheld row. Header fields are
                ' copied onto each of its lines.
                With ds.Tables(0).Rows(i)

                    sb.Length = 0
                    sb.AppendLine("INSERT INTO H01_SYUKKA (")
                    sb.AppendLine(" KAISYA_CD, ")
                    sb.AppendLine(" DATA_NO, ")
                    sb.AppendLine(" DEN_YMD, ")
                    sb.AppendLine(" DEN_NO, ")
                    sb.AppendLine(" TOKSK_CD, ")
                    sb.AppendLine(" TOKSK_NM1, ")
                    sb.AppendLine(" TOKSK_NM2, ")
                    sb.AppendLine(" HAIT_YMD, ")
                    sb.AppendLine(" MNT_PG_ID, ")
                    sb.AppendLine(" MNT_PC_NM, ")
                    sb.AppendLine(" MEI_SEQ, ")
                    sb.AppendLine(" LINE_NO, ")
                    sb.AppendLine(" DENKU_CD, ")
                    sb.AppendLine(" SOUKO_CD, ")
                    sb.AppendLine(" SOUKO_RM, ")
                    sb.AppendLine(" HIN_CD, ")
                    sb.AppendLine(" HIN_NM1, ")
                    sb.AppendLine(" KIKAKU, ")
                    sb.AppendLine(" TUISEKI_FL, ")
                    sb.AppendLine(" KOUSEIHIN_FL, ")
                    sb.AppendLine(" SET_OYAKO_FL, ")
                    sb.AppendLine(" SUR, ")
                    sb.AppendLine(" KENPIN_SUMI_FL, ")
                    sb.AppendLine(" TRK_YMD, ")
                    sb.AppendLine(" MNT_YMD, ")
                    sb.AppendLine(" INPMAN, ")
                    sb.AppendLine(" CNTER ")
                    sb.AppendLine(") VALUES (")
                    sb.AppendLine(" '" & SqlStr(CStr(.Item("KAISYA_CD"))) & "', ")
                    sb.AppendLine(" " & CInt(.Item("DATA_NO")) & ", ")
                    sb.AppendLine(" '" & SqlStr(CStr(.Item("DEN_YMD"))) & "', ")
                    sb.AppendLine(" " & CInt(.Item("DEN_NO")) & ", ")
                    sb.AppendLine(" '" & SqlStr(CStr(.Item("TOKSK_CD"))) & "', ")
                    sb.AppendLine(" '" & SqlStr(CStr(.Item("TOKSK_NM1"))) & "', ")
                    sb.AppendLine(" '" & SqlStr(CStr(.Item("TOKSK_NM2"))) & "', ")
                    sb.AppendLine(" '" & SqlStr(CStr(.Item("HAIT_YMD"))) & "', ")
                    sb.AppendLine(" '" & SqlStr(CStr(.Item("MNT_PG_ID"))) & "', ")
                    sb.AppendLine(" '" & SqlStr(CStr(.Item("MNT_PC_NM"))) & "', ")
                    sb.AppendLine(" " & CStr(.Item("MEI_SEQ")) & ", ")
                    sb.AppendLine(" " & CStr(.Item("LINE_NO")) & ", ")
                    sb.AppendLine(" '" & SqlStr(CStr(.Item("DENKU_CD"))) & "', ")
                    sb.AppendLine(" '" & SqlStr(CStr(.Item("SOUKO_CD"))) & "', ")
                    sb.AppendLine(" '" & SqlStr(CStr(.Item("SOUKO_RM"))) & "', ")
                    sb.AppendLine(" '" & SqlStr(CStr(.Item("HIN_CD"))) & "', ")
                    sb.AppendLine(" '" & SqlStr(CStr(.Item("HIN_NM1"))) & "', ")
                    sb.AppendLine(" '" & SqlStr(CStr(.Item("KIKAKU"))) & "', ")
                    sb.AppendLine(" " & CInt(.Item("TUISEKI_FL")) & ", ")
                    sb.AppendLine(" " & CInt(.Item("KOUSEIHIN_FL")) & ", ")
                    sb.AppendLine(" " & CInt(.Item("SET_OYAKO_FL")) & ", ")
                    sb.AppendLine(" " & CDec(.Item("SUR")) & ", ")
                    ' Each re-inserted row starts as not inspected, so the next run's
                    ' KENPIN_SUMI_FL = 1 filter picks up only rows the handheld has since marked.
                    sb.AppendLine(" 0, ")
                    ' Dates use a fixed invariant pattern, so the SQL literal does not depend on
                    ' the machine's regional settings.
                    sb.AppendLine(" '" & CDate(.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", DateTimeFormatInfo.InvariantInfo) & "', ")
                    sb.AppendLine(" '" & CDate(.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", DateTimeFormatInfo.InvariantInfo) & "', ")
                    sb.AppendLine(" '" & SqlStr(CStr(.Item("INPMAN"))) & "', ")
                    ' MEI_SEQ, LINE_NO and CNTER are inserted as unquoted numeric text.
                    sb.AppendLine(" " & CStr(.Item("CNTER")) & " ")
                    sb.AppendLine(") ")

                    'SQL の実行
                    If m_cnnTempDB.RunSql(sb.ToString, 0) < 0 Then
                        PO_ErrMsg = "一時DBのH01ハンディ出荷検品データの追加に失敗しました。"
                        Exit Function
                    End If
                End With
            Next i


            ' Success is returned only after every row is inserted. A failed insert exits with
            ' -255 and the caller's transaction rolls back the delete.
            UpdateTempDB_H01_SYUKKA = 0

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        End Try

    End Function

    '*********************************************************************************
    '処理概要：売上データ用のSQL文字列生成
    '引　数：
    '戻り値：SQL文字列
    '*********************************************************************************
    Private Function MakeSql_Uri_Syukka() As String
        ' The query picks the detail lines the handheld still has to inspect. Together with their
        ' header and master data, these become the rows re-inserted into H01_SYUKKA.
        Dim sb As New StringBuilder With {.Length = 0}

        sb.AppendLine("SELECT ")
        sb.AppendLine(" D11.KAISYA_CD, ")
        sb.AppendLine(" D11.DATA_NO, ")
        sb.AppendLine(" D11.DEN_YMD, ")
        sb.AppendLine(" D11.DEN_NO, ")
        sb.AppendLine(" D11.TOKSK_CD, ")
        sb.AppendLine(" D11.TOKSK_NM1, ")
        sb.AppendLine(" D11.TOKSK_NM2, ")
        sb.AppendLine(" D11.HAIT_YMD, ")
        sb.AppendLine(" D11.MNT_PG_ID, ")
        sb.AppendLine(" D11.MNT_PC_NM, ")
        sb.AppendLine(" D11.SYUKKA_KENPIN_FL, ")
        sb.AppendLine(" D12.MEI_SYUKKA_KENPIN_FL, ")
        sb.AppendLine(" D12.MEI_SEQ, ")
        sb.AppendLine(" D12.LINE_NO, ")
        sb.AppendLine(" D12.DENKU_CD, ")
        sb.AppendLine(" D12.SOUKO_CD, ")
        ' A detail line whose warehouse has no M50_SOUKO record gets an empty warehouse name
        ' instead of NULL.
        sb.AppendLine(" IsNull(M50.SOUKO_RM, '') AS SOUKO_RM, ")
        sb.AppendLine(" D12.HIN_CD, ")
        sb.AppendLine(" D12.HIN_NM1, ")
        sb.AppendLine(" D12.KIKAKU, ")
        ' Items with no M52_HIN record are treated as not needing tracking, so the later
        ' TUISEKI_FL = 1 filter excludes them.
        sb.AppendLine(" IsNull(M52.TUISEKI_FL, " & CInt(FKDef.genmTuisekiFl.NotNeed) & ") AS TUISEKI_FL, ")
        sb.AppendLine(" D12.KOUSEIHIN_FL, ")
        sb.AppendLine(" D12.SET_OYAKO_FL, ")
        sb.AppendLine(" D12.SUR, ")
        sb.AppendLine(" D11.TRK_YMD, ")
        sb.AppendLine(" D11.MNT_YMD, ")
        sb.AppendLine(" D11.INPMAN, ")
        sb.AppendLine(" D11.CNTER ")
        sb.AppendLine("FROM ")
        sb.AppendLine(" D11_URI_HD AS D11 ")
        ' D12 is a LEFT JOIN, but the WHERE clause tests D12 columns, so headers with no detail
        ' lines drop out of the result.
        sb.AppendLine(" LEFT JOIN D12_URI_BD AS D12 ON  ")
        sb.AppendLine(" D12.DATA_NO = D11.DATA_NO AND ")
        sb.AppendLine(" D12.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")
        sb.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON  ")
        sb.AppendLine(" M50.SOUKO_CD = D12.SOUKO_CD AND ")
        sb.AppendLine(" M50.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")
        sb.AppendLine(" LEFT JOIN M52_HIN AS M52 ON  ")
        sb.AppendLine(" M52.HIN_CD = D12.HIN_CD AND ")
        sb.AppendLine(" M52.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")
        sb.AppendLine("WHERE ")
        ' Only lines not yet inspected are selected, so lines marked in UpdateMainDBProc are
        ' excluded from the rebuilt handheld table.
        sb.AppendLine(" D12.MEI_SYUKKA_KENPIN_FL = " & CInt(FKDef.genmSyukkaKenpinFl.Mi) & " AND ")
        ' Set-header lines are left out, so only the individual lines are sent to the handheld for
        ' inspection.
        sb.AppendLine(" D12.SET_OYAKO_FL <> " & CInt(FKDef.genmSetOyakoFl.Oya) & " AND ") 'セットヘッダー以外の明細が対象
        sb.AppendLine(" D11.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")    '現在は未使用
        ' The order groups lines by slip. Lines within one slip are not explicitly ordered.
        sb.AppendLine("ORDER BY D11.KAISYA_CD, D11.DATA_NO ")

        Return sb.ToString
    End Function

    '*********************************************************************************
    '処理概要：一時DBの追跡番号データテーブル(H03_TUISEKI)を出荷検品用にデータを削除する
    '引　数：(OUT)PO_ErrMsg：エラーメッセージ
    '戻り値：0：正常、0以外：異常
    '*********************************************************************************
    Private Function DeleteTempDB_H03_TUISEKI_Syukka(ByRef PO_ErrMsg As String) As Integer
        'デフォルトはエラーをセット
        DeleteTempDB_H03_TUISEKI_Syukka = -255

        ' The builder is new and empty, so no Length reset is needed before the first append.
        Dim sb As New StringBuilder

        Try
            PO_ErrMsg = ""

            'H03_TUISEKIテーブルの対象データの更新

            '出荷検品分のデータを削除(処理済フラグ=0 出荷検品）
            sb.AppendLine("DELETE FROM H03_TUISEKI ")
            ' Every pending tracking row of the company is removed, including rows that produced
            ' no R32_HIN_TUISEKI record.
            sb.AppendLine("WHERE ")
            ' The SYORI_FL = 0 condition matches the tracking read, so only the set this run
            ' processed is deleted.
            sb.AppendLine(" SYORI_FL = 0 AND ")
            sb.AppendLine(" KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")    '現在は未使用
            If m_cnnTempDB.RunSql(sb.ToString, 0) < 0 Then
                PO_ErrMsg = "一時DBのH03ハンディ追跡番号データ（出荷検品）の削除に失敗しました。"
                Exit Function
            End If

            DeleteTempDB_H03_TUISEKI_Syukka = 0

        Catch ex As Exception

            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name
        End Try

    End Function

End Module
