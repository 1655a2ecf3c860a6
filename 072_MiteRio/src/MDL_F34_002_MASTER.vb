' Copies five master tables for the current company code (gstrKaiCd) from the main connection
' gcnnMain into the temporary connection m_cnnTempDB, all inside one temporary-database
' transaction. ProcUpdate_Master opens the transaction and calls the per-table functions in a
' fixed order. Each table function reads the company's rows, deletes that company's rows in the
' temp table, then inserts each row it read using SQL built as text. A table function returns 0
' only after its delete and all its inserts succeed; otherwise it returns -255 and passes a
' message back through its ByRef argument. The first failure, or any exception, stops the chain
' and rolls the whole transaction back, and the error text is appended to the shared lists
' g_logSyori, g_logTime and g_logMsg.
Imports System.Text

Module MDL_F34_002_MASTER
    ''' <summary>
    ''' Process label written to g_logSyori alongside each error this module logs.
    ''' </summary>
    Const MC_SYORI_TITLE As String = "マスター更新"
    ''' <summary>マスタ連携処理(本DB->一時DB)</summary>
    Public Sub ProcUpdate_Master()
        ' Empty means success. Every failure path, including a caught exception, puts text here,
        ' and Finally logs whatever is left at the end.
        Dim wErrMsg As String = ""
        ' True only while the temp-DB transaction is open and not yet committed. Finally reads it
        ' to decide whether a rollback is needed.
        Dim wTran As Boolean = False
        Try

            wErrMsg = ""

            'トランザクションを開始する
            If m_cnnTempDB.BeginTrans() <> 0 Then
                wErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            wTran = True

            '運用設定マスタ
            If UpdateTempDB_C15_UNYO(wErrMsg) < 0 Then
                Exit Try
            End If
            '担当者
            If UpdateTempDB_M29_TANTO(wErrMsg) < 0 Then
                Exit Try
            End If
            '倉庫マスタ
            If UpdateTempDB_M50_SOUKO(wErrMsg) < 0 Then
                Exit Try
            End If
            '仕入先
            If UpdateTempDB_M42_SIRSK(wErrMsg) < 0 Then
                Exit Try
            End If
            '商品マスタ
            If UpdateTempDB_M52_HIN(wErrMsg) < 0 Then
                Exit Try
            End If

            'コミットを実行
            m_cnnTempDB.Commit()
            wTran = False

        Catch ex As Exception
            ' Frame 0 of a trace created here is this method itself. The logged text therefore
            ' names this module and ProcUpdate_Master, not the method where the exception was
            ' raised.
            Dim objStackTrace As New System.Diagnostics.StackTrace
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            wErrMsg = ex.Message & vbCrLf & vbCrLf _
                & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf _
                & objStackFrame.GetMethod().Name
        Finally
            'ロールバックを実行
            If wTran = True Then
                ' Undoes every delete and insert made since BeginTrans. This covers both the Exit
                ' Try paths and exceptions.
                m_cnnTempDB.RollBack()
                wTran = False
            End If
            If wErrMsg <> "" Then
                ' The three lists are appended together, so the same index in each holds one
                ' entry: process title, timestamp and message.
                g_logSyori.Add(MC_SYORI_TITLE)
                ' InvariantInfo keeps the "/" and ":" separators literal whatever the machine's
                ' culture settings, and HH gives a 24-hour clock, so 2:05:09 PM is logged as
                ' 14:05:09.
                g_logTime.Add(Now.ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo))
                g_logMsg.Add(wErrMsg)
            End If
        End Try
    End Sub
    ''' <summary>運用設定マスタ</summary> 
    Private Function UpdateTempDB_C15_UNYO(ByRef PO_ErrMsg As String) As Integer
        Const MW_OK As Integer = 0
        ' -255 is returned on every exit except the full success path, which sets MW_OK. The
        ' caller only tests for a negative result.
        Dim iRtn As Integer = -255
        Dim wSql As New StringBuilder
        Dim rc As Com01Def.Com01Err
        Dim ds As DataSet = Nothing
        Try
            ' Cleared first so the caller sees an empty message on success.
            PO_ErrMsg = ""
            wSql.Length = 0
            wSql.AppendLine("SELECT ")
            wSql.AppendLine(" KAISYA_CD, ")
            wSql.AppendLine(" PG_ID, ")
            wSql.AppendLine(" TAN_CD, ")
            wSql.AppendLine(" UNYO_KEY, ")
            wSql.AppendLine(" KEY_NM, ")
            wSql.AppendLine(" CAPTION, ")
            wSql.AppendLine(" UNYO_VAL, ")
            wSql.AppendLine(" HENKO_OK, ")
            wSql.AppendLine(" HYOJI_OK, ")
            wSql.AppendLine(" BIKOU_1, ")
            wSql.AppendLine(" BIKOU_2, ")
            wSql.AppendLine(" BIKOU_3, ")
            wSql.AppendLine(" TRK_YMD, ")
            wSql.AppendLine(" MNT_YMD, ")
            wSql.AppendLine(" INPMAN, ")
            wSql.AppendLine(" CNTER ")
            wSql.AppendLine("FROM ")
            wSql.AppendLine(" C15_UNYO ")
            wSql.AppendLine("WHERE ")
            ' Only the current company's rows are read, and the DELETE below uses the same filter,
            ' so other companies' rows in the temp table are left untouched. The code goes through
            ' SqlText, so a quote inside it is doubled rather than ending the literal.
            wSql.AppendLine(" KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
            ds = New DataSet
            ' ExecuteAdapter fills ds with the result rows, and its return code picks the branch
            ' below.
            rc = gcnnMain.ExecuteAdapter(wSql.ToString, ds, "")
            Select Case rc
                ' Both Ok and Inv go on to refresh the temp table. Any other code counts as a read
                ' failure, and this function then writes nothing to the temp DB.
                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    wSql.Length = 0
                    ' The company's temp rows are removed before the copy so the temp table ends
                    ' up holding exactly the rows just read. If the read returned no rows, the
                    ' delete still runs and nothing is inserted, which leaves the company with no
                    ' rows in the temp table.
                    wSql.AppendLine("DELETE FROM C15_UNYO ")
                    wSql.AppendLine("WHERE ")
                    wSql.AppendLine(" KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
                    rc = m_cnnTempDB.RunSql(wSql.ToString, 0)
                    If rc < 0 Then
                        PO_ErrMsg = "一時DBの運用設定マスタの削除に失敗しました。"
                        Exit Try
                    End If
                    ' One INSERT per source row. The first failing insert ends the loop with iRtn
                    ' still -255, and the caller's rollback then undoes the delete and the inserts
                    ' that came before it.
                    For wIdx As Integer = 0 To ds.Tables(0).Rows.Count - 1
                        Dim dr As DataRow = ds.Tables(0).Rows(wIdx)
                        wSql.Length = 0
                        wSql.AppendLine("INSERT INTO C15_UNYO (")
                        wSql.AppendLine(" KAISYA_CD, ")
                        ' This column list puts TAN_CD before PG_ID, unlike the SELECT. The VALUES
                        ' below follow this list's order, so each value still lands in the column
                        ' it was read from.
                        wSql.AppendLine(" TAN_CD, ")
                        wSql.AppendLine(" PG_ID, ")
                        wSql.AppendLine(" UNYO_KEY, ")
                        wSql.AppendLine(" KEY_NM, ")
                        wSql.AppendLine(" CAPTION, ")
                        wSql.AppendLine(" UNYO_VAL, ")
                        wSql.AppendLine(" HENKO_OK, ")
                        wSql.AppendLine(" HYOJI_OK, ")
                        wSql.AppendLine(" BIKOU_1, ")
                        wSql.AppendLine(" BIKOU_2, ")
                        wSql.AppendLine(" BIKOU_3, ")
                        wSql.AppendLine(" TRK_YMD, ")
                        wSql.AppendLine(" MNT_YMD, ")
                        wSql.AppendLine(" INPMAN, ")
                        wSql.AppendLine(" CNTER ")
                        wSql.AppendLine(") VALUES (")
                        ' Every text value is wrapped in quotes after SqlText doubles any quote
                        ' inside it. A DBNull column makes CStr throw, and the Catch reports that
                        ' as this function's error.
                        wSql.AppendLine(" '" & SqlText(dr("KAISYA_CD")) & "', ")
                        wSql.AppendLine(" '" & SqlText(dr("TAN_CD")) & "', ")
                        wSql.AppendLine(" '" & SqlText(dr("PG_ID")) & "', ")
                        wSql.AppendLine(" '" & SqlText(dr("UNYO_KEY")) & "', ")
                        wSql.AppendLine(" '" & SqlText(dr("KEY_NM")) & "', ")
                        wSql.AppendLine(" '" & SqlText(dr("CAPTION")) & "', ")
                        wSql.AppendLine(" '" & SqlText(dr("UNYO_VAL")) & "', ")
                        ' HENKO_OK, HYOJI_OK and CNTER are written unquoted through CStr, so they
                        ' reach the SQL as numeric literals.
                        wSql.AppendLine(" " & CStr(dr("HENKO_OK")) & ", ")
                        wSql.AppendLine(" " & CStr(dr("HYOJI_OK")) & ", ")
                        wSql.AppendLine(" '" & SqlText(dr("BIKOU_1")) & "', ")
                        wSql.AppendLine(" '" & SqlText(dr("BIKOU_2")) & "', ")
                        wSql.AppendLine(" '" & SqlText(dr("BIKOU_3")) & "', ")
                        ' Dates are written as text in a fixed yyyy/MM/dd HH:mm:ss layout with the
                        ' invariant culture, so the literal does not depend on the machine's
                        ' regional settings. A DBNull here makes CDate throw, which the Catch
                        ' reports.
                        wSql.AppendLine(" '" & CDate(dr("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "', ")
                        wSql.AppendLine(" '" & CDate(dr("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "', ")
                        wSql.AppendLine(" '" & SqlText(dr("INPMAN")) & "', ")
                        wSql.AppendLine(" " & CStr(dr("CNTER")) & " ")
                        wSql.AppendLine(") ")
                        rc = m_cnnTempDB.RunSql(wSql.ToString, 0)
                        If rc < 0 Then
                            PO_ErrMsg = "一時DBの運用設定マスタの追加に失敗しました。"
                            Exit Try
                        End If
                    Next
                    ' Success is marked only after the delete and every insert have run without a
                    ' negative return code.
                    iRtn = MW_OK
                Case Else
                    ' Unlike the other table functions, this read-failure message also carries the
                    ' numeric return code and the main connection's error text.
                    PO_ErrMsg = "本DBから運用設定マスタの読み込みに失敗しました。dbret = " & CInt(rc) & gcnnMain.ErrorMessage
            End Select
        Catch ex As Exception
            ' As in ProcUpdate_Master, frame 0 names this function rather than the point where the
            ' exception was raised.
            Dim objStackTrace As New System.Diagnostics.StackTrace
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf _
                & objStackFrame.GetMethod().Name
        End Try
        ' After an exception iRtn is still -255, so the caller stops and rolls back.
        Return iRtn
    End Function
    ''' <summary>担当者マスタ</summary> 
    Private Function UpdateTempDB_M29_TANTO(ByRef PO_ErrMsg As String) As Integer
        Const MW_OK As Integer = 0
        ' Same contract as UpdateTempDB_C15_UNYO: returns 0 after a full refresh of M29_TANTO for
        ' the company, otherwise -255 with PO_ErrMsg set.
        Dim iRtn As Integer = -255
        Dim wSql As New StringBuilder
        Dim rc As Com01Def.Com01Err
        Dim ds As DataSet = Nothing
        Try
            PO_ErrMsg = ""
            wSql.Length = 0
            wSql.AppendLine("SELECT ")
            wSql.AppendLine(" KAISYA_CD, ")
            wSql.AppendLine(" TAN_CD, ")
            wSql.AppendLine(" TAN_NM, ")
            wSql.AppendLine(" TAN_RM, ")
            wSql.AppendLine(" BUKA_CD, ")
            wSql.AppendLine(" SIYO_KBN, ")
            wSql.AppendLine(" YAKU, ")
            wSql.AppendLine(" PASS, ")
            wSql.AppendLine(" TRK_YMD, ")
            wSql.AppendLine(" MNT_YMD, ")
            wSql.AppendLine(" INPMAN, ")
            wSql.AppendLine(" CNTER ")
            wSql.AppendLine("FROM ")
            wSql.AppendLine(" M29_TANTO ")
            wSql.AppendLine("WHERE ")
            ' The read is filtered by company code in the same way as the DELETE below, so the
            ' delete removes exactly the set of rows this function copies.
            wSql.AppendLine(" KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
            ds = New DataSet
            rc = gcnnMain.ExecuteAdapter(wSql.ToString, ds, "")
            Select Case rc
                ' Ok and Inv both go on to the refresh. Any other code leaves the temp table
                ' untouched and reports a read failure.
                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    wSql.Length = 0
                    wSql.AppendLine("DELETE FROM M29_TANTO ")
                    wSql.AppendLine("WHERE ")
                    wSql.AppendLine(" KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
                    ' This delete runs inside the caller's transaction, so a later failed insert
                    ' restores these rows on rollback.
                    rc = m_cnnTempDB.RunSql(wSql.ToString, 0)
                    If rc < 0 Then
                        PO_ErrMsg = "一時DBの担当者マスタの削除に失敗しました。"
                        Exit Try
                    End If
                    ' Inserts the rows one at a time in the order ds holds them. The first
                    ' negative return code ends the loop without marking success.
                    For wIdx As Integer = 0 To ds.Tables(0).Rows.Count - 1
                        Dim dr As DataRow = ds.Tables(0).Rows(wIdx)
                        wSql.Length = 0
                        wSql.AppendLine("INSERT INTO M29_TANTO (")
                        wSql.AppendLine(" KAISYA_CD, ")
                        wSql.AppendLine(" TAN_CD, ")
                        wSql.AppendLine(" TAN_NM, ")
                        wSql.AppendLine(" TAN_RM, ")
                        wSql.AppendLine(" BUKA_CD, ")
                        wSql.AppendLine(" SIYO_KBN, ")
                        wSql.AppendLine(" YAKU, ")
                        wSql.AppendLine(" PASS, ")
                        wSql.AppendLine(" TRK_YMD, ")
                        wSql.AppendLine(" MNT_YMD, ")
                        wSql.AppendLine(" INPMAN, ")
                        wSql.AppendLine(" CNTER ")
                        wSql.AppendLine(") VALUES (")
                        wSql.AppendLine(" '" & SqlText(dr("KAISYA_CD")) & "', ")
                        wSql.AppendLine(" '" & SqlText(dr("TAN_CD")) & "', ")
                        wSql.AppendLine(" '" & SqlText(dr("TAN_NM")) & "', ")
                        wSql.AppendLine(" '" & SqlText(dr("TAN_RM")) & "', ")
                        wSql.AppendLine(" '" & SqlText(dr("BUKA_CD")) & "', ")
                        ' SIYO_KBN is written unquoted here, as a number. M50_SOUKO writes its
                        ' SIYO_KBN column as quoted text.
                        wSql.AppendLine(" " & CStr(dr("SIYO_KBN")) & ", ")
                        wSql.AppendLine(" '" & SqlText(dr("YAKU")) & "', ")
                        ' PASS is copied exactly as read, with only its quotes doubled.
                        wSql.AppendLine(" '" & SqlText(dr("PASS")) & "', ")
                        wSql.AppendLine(" '" & CDate(dr("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "', ")
                        wSql.AppendLine(" '" & CDate(dr("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "', ")
                        wSql.AppendLine(" '" & SqlText(dr("INPMAN")) & "', ")
                        wSql.AppendLine(" " & CStr(dr("CNTER")) & " ")
                        wSql.AppendLine(") ")
                        rc = m_cnnTempDB.RunSql(wSql.ToString, 0)
                        If rc < 0 Then
                            PO_ErrMsg = "一時DBの担当者マスタの追加に失敗しました。"
                            Exit Try
                        End If
                    Next
                    iRtn = MW_OK
                Case Else
                    ' This read-failure message carries no return code, unlike the C15_UNYO one.
                    PO_ErrMsg = "本DBから担当者マスタの読み込みに失敗しました。"
            End Select
        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf _
                & objStackFrame.GetMethod().Name
        End Try
        ' Returns -255 unless the success assignment above was reached.
        Return iRtn
    End Function
    ''' <summary>倉庫マスタ</summary> 
    Private Function UpdateTempDB_M50_SOUKO(ByRef PO_ErrMsg As String) As Integer
        Const MW_OK As Integer = 0
        ' Same 0 / -255 contract as the other table functions, for M50_SOUKO.
        Dim iRtn As Integer = -255
        Dim wSql As New StringBuilder
        Dim rc As Com01Def.Com01Err
        Dim ds As DataSet = Nothing
        Try
            PO_ErrMsg = ""
            wSql.Length = 0
            wSql.AppendLine("SELECT ")
            wSql.AppendLine(" KAISYA_CD, ")
            wSql.AppendLine(" SOUKO_CD, ")
            wSql.AppendLine(" SOUKO_KM, ")
            wSql.AppendLine(" SOUKO_NM, ")
            wSql.AppendLine(" SOUKO_RM, ")
            wSql.AppendLine(" POST_NO, ")
            wSql.AppendLine(" ADR1, ")
            wSql.AppendLine(" ADR2, ")
            wSql.AppendLine(" TELNO, ")
            wSql.AppendLine(" SOUKO_BNR_CD, ")
            wSql.AppendLine(" JIGYOU_CD, ")
            wSql.AppendLine(" EIG_TNT_CD, ")
            wSql.AppendLine(" SOUKO_KBN, ")
            wSql.AppendLine(" SIYO_KBN, ")
            wSql.AppendLine(" TRK_YMD, ")
            wSql.AppendLine(" MNT_YMD, ")
            wSql.AppendLine(" INPMAN, ")
            wSql.AppendLine(" CNTER ")
            wSql.AppendLine("FROM ")
            wSql.AppendLine(" M50_SOUKO ")
            wSql.AppendLine("WHERE ")
            ' Company filter shared with the DELETE below, so only this company's warehouse rows
            ' are replaced.
            wSql.AppendLine(" KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
            ds = New DataSet
            rc = gcnnMain.ExecuteAdapter(wSql.ToString, ds, "")
            Select Case rc
                ' Ok and Inv both proceed to the refresh. Other codes report a read failure and
                ' write nothing.
                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    wSql.Length = 0
                    wSql.AppendLine("DELETE FROM M50_SOUKO ")
                    wSql.AppendLine("WHERE ")
                    wSql.AppendLine(" KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
                    ' Delete and reinsert both run in the caller's transaction. A failure part-way
                    ' leaves the table for the caller's rollback to restore.
                    rc = m_cnnTempDB.RunSql(wSql.ToString, 0)
                    If rc < 0 Then
                        PO_ErrMsg = "一時DBの倉庫マスタの削除に失敗しました。"
                        Exit Try
                    End If
                    ' One INSERT per row read. A negative return code stops the loop and leaves
                    ' iRtn at -255.
                    For wIdx As Integer = 0 To ds.Tables(0).Rows.Count - 1
                        Dim dr As DataRow = ds.Tables(0).Rows(wIdx)
                        wSql.Length = 0
                        wSql.AppendLine("INSERT INTO M50_SOUKO (")
                        wSql.AppendLine(" KAISYA_CD, ")
                        wSql.AppendLine(" SOUKO_CD, ")
                        wSql.AppendLine(" SOUKO_KM, ")
                        wSql.AppendLine(" SOUKO_NM, ")
                        wSql.AppendLine(" SOUKO_RM, ")
                        wSql.AppendLine(" POST_NO, ")
                        wSql.AppendLine(" ADR1, ")
                        wSql.AppendLine(" ADR2, ")
                        wSql.AppendLine(" TELNO, ")
                        wSql.AppendLine(" SOUKO_BNR_CD, ")
                        wSql.AppendLine(" JIGYOU_CD, ")
                        wSql.AppendLine(" EIG_TNT_CD, ")
                        wSql.AppendLine(" SOUKO_KBN, ")
                        wSql.AppendLine(" SIYO_KBN, ")
                        wSql.AppendLine(" TRK_YMD, ")
                        wSql.AppendLine(" MNT_YMD, ")
                        wSql.AppendLine(" INPMAN, ")
                        wSql.AppendLine(" CNTER ")
                        wSql.AppendLine(") VALUES (")
                        ' KAISYA_CD is taken from gstrKaiCd instead of the row. The SELECT only
                        ' returned rows that matched this code, so the filter value is used
                        ' directly.
                        wSql.AppendLine(" '" & SqlText(gstrKaiCd) & "', ")
                        wSql.AppendLine(" '" & SqlText(dr("SOUKO_CD")) & "', ")
                        wSql.AppendLine(" '" & SqlText(dr("SOUKO_KM")) & "', ")
                        wSql.AppendLine(" '" & SqlText(dr("SOUKO_NM")) & "', ")
                        wSql.AppendLine(" '" & SqlText(dr("SOUKO_RM")) & "', ")
                        wSql.AppendLine(" '" & SqlText(dr("POST_NO")) & "', ")
                        wSql.AppendLine(" '" & SqlText(dr("ADR1")) & "', ")
                        wSql.AppendLine(" '" & SqlText(dr("ADR2")) & "', ")
                        wSql.AppendLine(" '" & SqlText(dr("TELNO")) & "', ")
                        wSql.AppendLine(" '" & SqlText(dr("SOUKO_BNR_CD")) & "', ")
                        wSql.AppendLine(" '" & SqlText(dr("JIGYOU_CD")) & "', ")
                        wSql.AppendLine(" '" & SqlText(dr("EIG_TNT_CD")) & "', ")
                        ' SOUKO_KBN and SIYO_KBN are written as quoted text here, not as numbers.
                        wSql.AppendLine(" '" & SqlText(dr("SOUKO_KBN")) & "', ")
                        wSql.AppendLine(" '" & SqlText(dr("SIYO_KBN")) & "', ")
                        wSql.AppendLine(" '" & CDate(dr("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "', ")
                        wSql.AppendLine(" '" & CDate(dr("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "', ")
                        wSql.AppendLine(" '" & SqlText(dr("INPMAN")) & "', ")
                        ' CNTER is written unquoted as a number, as in every other table.
                        wSql.AppendLine(" " & CStr(dr("CNTER")) & " ")
                        wSql.AppendLine(") ")
                        rc = m_cnnTempDB.RunSql(wSql.ToString, 0)
                        If rc < 0 Then
                            PO_ErrMsg = "一時DBの倉庫マスタの追加に失敗しました。"
                            Exit Try
                        End If
                    Next
                    ' Reached only when the delete and every insert succeeded.
                    iRtn = MW_OK
                Case Else
                    PO_ErrMsg = "本DBから倉庫マスタの読み込みに失敗しました。"
            End Select
        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf _
                & objStackFrame.GetMethod().Name
        End Try
        ' Returns -255 on any failure or exception, which makes the caller roll back.
        Return iRtn
    End Function
    ''' <summary>仕入先</summary> 
    Private Function UpdateTempDB_M42_SIRSK(ByRef PO_ErrMsg As String) As Integer
        Const MW_OK As Integer = 0
        ' Same 0 / -255 contract, for M42_SIRSK.
        Dim iRtn As Integer = -255
        Dim wSql As New StringBuilder
        Dim rc As Com01Def.Com01Err
        Dim ds As DataSet = Nothing
        Try
            PO_ErrMsg = ""
            wSql.Length = 0
            wSql.AppendLine("SELECT ")
            wSql.AppendLine(" KAISYA_CD, ")
            wSql.AppendLine(" SIRSK_CD, ")
            wSql.AppendLine(" SIRSK_KM, ")
            wSql.AppendLine(" SIRSK_NM1, ")
            wSql.AppendLine(" SIRSK_NM2, ")
            wSql.AppendLine(" KEISYO_NM, ")
            wSql.AppendLine(" SIRSK_RM, ")
            wSql.AppendLine(" TRK_YMD, ")
            wSql.AppendLine(" MNT_YMD, ")
            wSql.AppendLine(" INPMAN, ")
            wSql.AppendLine(" CNTER ")
            wSql.AppendLine("FROM ")
            wSql.AppendLine(" M42_SIRSK ")
            wSql.AppendLine("WHERE ")
            ' Reads only the current company's rows. The DELETE below uses the same filter.
            wSql.AppendLine(" KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
            ds = New DataSet
            rc = gcnnMain.ExecuteAdapter(wSql.ToString, ds, "")
            Select Case rc
                ' Ok and Inv both go on to the refresh. Any other code is reported as a read
                ' failure.
                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    wSql.Length = 0
                    wSql.AppendLine("DELETE FROM M42_SIRSK ")
                    wSql.AppendLine("WHERE ")
                    wSql.AppendLine(" KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
                    ' Clears the company's temp rows so the inserts below produce an exact copy of
                    ' the rows read.
                    rc = m_cnnTempDB.RunSql(wSql.ToString, 0)
                    If rc < 0 Then
                        PO_ErrMsg = "一時DBの仕入先マスタの削除に失敗しました。"
                        Exit Try
                    End If
                    ' Copies row by row. The first failing insert ends the loop, and the caller's
                    ' rollback undoes the delete.
                    For wIdx As Integer = 0 To ds.Tables(0).Rows.Count - 1
                        Dim dr As DataRow = ds.Tables(0).Rows(wIdx)
                        wSql.Length = 0
                        wSql.AppendLine("INSERT INTO M42_SIRSK (")
                        wSql.AppendLine(" KAISYA_CD, ")
                        wSql.AppendLine(" SIRSK_CD, ")
                        wSql.AppendLine(" SIRSK_KM, ")
                        wSql.AppendLine(" SIRSK_NM1, ")
                        wSql.AppendLine(" SIRSK_NM2, ")
                        wSql.AppendLine(" KEISYO_NM, ")
                        wSql.AppendLine(" SIRSK_RM, ")
                        wSql.AppendLine(" TRK_YMD, ")
                        wSql.AppendLine(" MNT_YMD, ")
                        wSql.AppendLine(" INPMAN, ")
                        wSql.AppendLine(" CNTER ")
                        wSql.AppendLine(") VALUES (")
                        ' All name and code fields are quoted text escaped by SqlText. The two
                        ' date columns use the fixed invariant layout.
                        wSql.AppendLine(" '" & SqlText(dr("KAISYA_CD")) & "', ")
                        wSql.AppendLine(" '" & SqlText(dr("SIRSK_CD")) & "', ")
                        wSql.AppendLine(" '" & SqlText(dr("SIRSK_KM")) & "', ")
                        wSql.AppendLine(" '" & SqlText(dr("SIRSK_NM1")) & "', ")
                        wSql.AppendLine(" '" & SqlText(dr("SIRSK_NM2")) & "', ")
                        wSql.AppendLine(" '" & SqlText(dr("KEISYO_NM")) & "', ")
                        wSql.AppendLine(" '" & SqlText(dr("SIRSK_RM")) & "', ")
                        wSql.AppendLine(" '" & CDate(dr("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "', ")
                        wSql.AppendLine(" '" & CDate(dr("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "', ")
                        wSql.AppendLine(" '" & SqlText(dr("INPMAN")) & "', ")
                        wSql.AppendLine(" " & CStr(dr("CNTER")) & " ")
                        wSql.AppendLine(") ")
                        rc = m_cnnTempDB.RunSql(wSql.ToString, 0)
                        If rc < 0 Then
                            PO_ErrMsg = "一時DBの仕入先マスタの追加に失敗しました。"
                            Exit Try
                        End If
                    Next
                    ' Set only after every row has been inserted.
                    iRtn = MW_OK
                Case Else
                    ' Read failure: the temp table has not been touched by this function.
                    PO_ErrMsg = "本DBから仕入先マスタの読み込みに失敗しました。"
            End Select
        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf _
                & objStackFrame.GetMethod().Name
        End Try
        ' Returns 0 only on the full success path.
        Return iRtn
    End Function
    ''' <summary>商品マスタ</summary> 
    Private Function UpdateTempDB_M52_HIN(ByRef PO_ErrMsg As String) As Integer
        Const MW_OK As Integer = 0
        ' Same 0 / -255 contract, for M52_HIN, the last table in the chain.
        Dim iRtn As Integer = -255
        Dim wSql As New StringBuilder
        Dim rc As Com01Def.Com01Err
        Dim ds As DataSet = Nothing
        Try
            PO_ErrMsg = ""
            wSql.Length = 0
            wSql.AppendLine("SELECT ")
            wSql.AppendLine(" KAISYA_CD, ")
            wSql.AppendLine(" HIN_CD, ")
            wSql.AppendLine(" HIN_KM, ")
            wSql.AppendLine(" HIN_NM, ")
            wSql.AppendLine(" HIN_NM2, ")
            wSql.AppendLine(" HIN_RM, ")
            wSql.AppendLine(" TUISEKI_FL, ")
            wSql.AppendLine(" TRK_YMD, ")
            wSql.AppendLine(" MNT_YMD, ")
            wSql.AppendLine(" INPMAN, ")
            wSql.AppendLine(" CNTER ")
            wSql.AppendLine("FROM ")
            wSql.AppendLine(" M52_HIN ")
            wSql.AppendLine("WHERE ")
            ' Company filter matching the DELETE below.
            wSql.AppendLine(" KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
            ds = New DataSet
            rc = gcnnMain.ExecuteAdapter(wSql.ToString, ds, "")
            Select Case rc
                ' Ok and Inv both proceed to the refresh. Other codes report a read failure.
                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                    wSql.Length = 0
                    wSql.AppendLine("DELETE FROM M52_HIN ")
                    wSql.AppendLine("WHERE ")
                    wSql.AppendLine(" KAISYA_CD = '" & SqlText(gstrKaiCd) & "' ")
                    ' Deletes the company's temp rows before the copy. If this delete or any
                    ' insert fails, the caller rolls back this table and all four tables refreshed
                    ' before it.
                    rc = m_cnnTempDB.RunSql(wSql.ToString, 0)
                    If rc < 0 Then
                        PO_ErrMsg = "一時DBの商品マスタの削除に失敗しました。"
                        Exit Try
                    End If
                    ' One INSERT per row read. A negative return code ends the loop without
                    ' setting success.
                    For wIdx As Integer = 0 To ds.Tables(0).Rows.Count - 1
                        Dim dr As DataRow = ds.Tables(0).Rows(wIdx)
                        wSql.Length = 0
                        wSql.AppendLine("INSERT INTO M52_HIN (")
                        wSql.AppendLine(" KAISYA_CD, ")
                        wSql.AppendLine(" HIN_CD, ")
                        wSql.AppendLine(" HIN_KM, ")
                        wSql.AppendLine(" HIN_NM, ")
                        wSql.AppendLine(" HIN_NM2, ")
                        wSql.AppendLine(" HIN_RM, ")
                        wSql.AppendLine(" TUISEKI_FL, ")
                        wSql.AppendLine(" TRK_YMD, ")
                        wSql.AppendLine(" MNT_YMD, ")
                        wSql.AppendLine(" INPMAN, ")
                        wSql.AppendLine(" CNTER ")
                        wSql.AppendLine(") VALUES (")
                        wSql.AppendLine(" '" & SqlText(dr("KAISYA_CD")) & "', ")
                        wSql.AppendLine(" '" & SqlText(dr("HIN_CD")) & "', ")
                        wSql.AppendLine(" '" & SqlText(dr("HIN_KM")) & "', ")
                        wSql.AppendLine(" '" & SqlText(dr("HIN_NM")) & "', ")
                        wSql.AppendLine(" '" & SqlText(dr("HIN_NM2")) & "', ")
                        wSql.AppendLine(" '" & SqlText(dr("HIN_RM")) & "', ")
                        ' TUISEKI_FL is written as quoted text, not as a number.
                        wSql.AppendLine(" '" & SqlText(dr("TUISEKI_FL")) & "', ")
                        wSql.AppendLine(" '" & CDate(dr("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "', ")
                        wSql.AppendLine(" '" & CDate(dr("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "', ")
                        wSql.AppendLine(" '" & SqlText(dr("INPMAN")) & "', ")
                        wSql.AppendLine(" " & CStr(dr("CNTER")) & " ")
                        wSql.AppendLine(") ")
                        rc = m_cnnTempDB.RunSql(wSql.ToString, 0)
                        If rc < 0 Then
                            PO_ErrMsg = "一時DBの商品マスタの追加に失敗しました。"
                            Exit Try
                        End If
                    Next
                    ' Success here is what lets ProcUpdate_Master go on to Commit.
                    iRtn = MW_OK
                Case Else
                    PO_ErrMsg = "本DBから商品マスタの読み込みに失敗しました。"
            End Select
        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & objStackFrame.GetMethod().ReflectedType.ToString() & vbCrLf _
                & objStackFrame.GetMethod().Name
        End Try
        ' Returns -255 on any failure or exception, so the caller's rollback undoes all five
        ' tables.
        Return iRtn
    End Function
    ''' <summary>SQL文字列リテラル用に引用符をエスケープする</summary>
    Private Function SqlText(ByVal PI_Value As Object) As String
        ' Converts the value with CStr, then doubles each single quote; for example, ab'c becomes
        ' ab''c, which a database reads as one quote inside a literal. It does not add the
        ' surrounding quotes, which every caller writes itself.
        Return Replace(CStr(PI_Value), "'", "''")
    End Function
End Module
