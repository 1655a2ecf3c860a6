' Moves handheld stocktake counts from the temporary database into the main database as stocktake
' slips, then deletes them from the temporary table. ProcTanaKenpin opens a temporary-DB
' transaction. It loads and validates the company's H05_TANA rows into the shared field
' m_dtH05_TanaKenpin and, when rows exist, hands them to UpdateMainDBProc, which checks date
' limits and groups the rows by count date and warehouse. Each group goes to
' UpdateMainDB_InsertOneNsk, which compares the counted quantities with booked stock from
' ReadMainDB_Zaiko and builds a header and detail lines for the differences through MakeNskHd and
' MakeNskBd. The main DB commits in its own transaction, and only then does UpdateTempDBProc
' delete the source rows and the temporary transaction commit. The helpers return 0 on success and
' -255 on failure, with the reason in their ByRef message argument.
Option Explicit On
Imports MiteRio.MDL_F34_Main
Imports MiteRio.MDL_F34_001
Imports FK01 = MiteRio.MDL_FK01
Imports FK02 = MiteRio.MDL_FK02
Imports FK07 = MiteRio.MDL_FK07
Imports Com01 = UtilMDL.MDL_Com01
Imports Com06 = UtilMDL.MDL_Com06

Module MDL_F34_006_TANA

    ''' <summary>
    ''' Title written to g_logSyori for each failure this module logs.
    ''' </summary>
    Private Const MC_SYORI_TITLE As String = "棚卸検品"
    ''' <summary>
    ''' Table of H05_TANA rows loaded by ReadTemp_H05_TANA and read by UpdateMainDBProc, shared
    ''' through the module rather than passed as an argument.
    ''' </summary>
    Private m_dtH05_TanaKenpin As DataTable


#Region "ProcTanaKenpin　棚卸検品処理"
    ''' <summary>
    ''' Runs one complete stocktake transfer. Failures, including exceptions, are not raised to the
    ''' caller; each is recorded as one entry in the three parallel g_log lists.
    ''' </summary>
    Public Sub ProcTanaKenpin()

        Dim strErrMsg As String = ""
        Dim dsTANAKENPIN As DataSet = Nothing
        Dim bTrans As Boolean = False

        Try

            ' Cleared first so UpdateMainDBProc sees only rows loaded in this run; if loading
            ' fails before the table is read, the field stays Nothing.
            m_dtH05_TanaKenpin = Nothing

            '==================================================================================
            '　＜取引の内容＞　棚卸検品処理を行う
            '==================================================================================

            'サーバー時刻
            Dim strSvrTime As String = FK01.gcnnMain.GetSvrTime(False)

            '-------------------------------------------------------------
            ' 一時DBのトランザクション開始
            '-------------------------------------------------------------
            If (m_cnnTempDB.BeginTrans() <> 0) Then
                ' The temporary-DB transaction spans reading and deleting H05_TANA; if it cannot
                ' start, nothing has been touched and the method only logs the message.
                strErrMsg = "トランザクションの開始に失敗しました。(一時DB）"
                Exit Try
            End If
            ' Set only after BeginTrans succeeds, so the Finally block rolls back only a
            ' transaction that was actually opened.
            bTrans = True

            '-------------------------------------------------------------
            ' 一時DB　棚卸検品データの読み込み
            '-------------------------------------------------------------
            dsTANAKENPIN = New DataSet
            If (ReadTemp_H05_TANA(dsTANAKENPIN, strErrMsg) < 0) Then
                Exit Try
            End If

            ' With no rows the main DB is left untouched, but the delete and commit below still
            ' run. UpdateMainDBProc needs at least one row and commits its own main-DB
            ' transaction, so if the delete below then fails, only the temporary DB is rolled back
            ' and the H05_TANA rows remain.
            If 0 < dsTANAKENPIN.Tables(0).Rows.Count Then
                '-------------------------------------------------------------
                ' 本DBの更新処理
                '-------------------------------------------------------------
                If (UpdateMainDBProc(strSvrTime, strErrMsg) < 0) Then
                    Exit Try
                End If
            End If


            '-------------------------------------------------------------
            ' 一時DB　棚卸検品データの削除
            '-------------------------------------------------------------
            If UpdateTempDBProc(strErrMsg) < 0 Then
                Exit Try
            End If

            '-------------------------------------------------------------
            ' データベースコミット
            '-------------------------------------------------------------
            m_cnnTempDB.Commit()
            ' Cleared right after Commit so the Finally block does not try to roll back a
            ' committed transaction.
            bTrans = False

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message carries the module
            ' and method name after the exception text.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name
        Finally
            If bTrans Then
                'ロールバック
                m_cnnTempDB.RollBack()
                bTrans = False
            End If

            ' The three lists are appended together so that one index in g_logSyori, g_logTime and
            ' g_logMsg describes one failure.
            If strErrMsg <> "" Then
                'ワーニング
                g_logSyori.Add(MC_SYORI_TITLE)
                ' Invariant culture keeps the slashes and colons literal whatever the machine's
                ' regional settings are.
                g_logTime.Add(Now.ToString("yyyy/MM/dd HH:mm:ss", Globalization.DateTimeFormatInfo.InvariantInfo))
                g_logMsg.Add(strErrMsg)
            End If
        End Try

    End Sub
#End Region


#Region "ReadTemp_H05_TANA　一時DB　棚卸検品データの読み込み"
    ''' <summary>
    ''' Loads the company's H05_TANA rows into PO_ds as table tanaKenpin and keeps that table in
    ''' m_dtH05_TanaKenpin. It rejects the whole batch if any row has a blank company, count date,
    ''' warehouse or product code, returning 0 when all rows pass and -255 otherwise.
    ''' </summary>
    Private Function ReadTemp_H05_TANA(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim iRtn As Integer = -255 'DB DBエラーでの初期化
        Dim strSql As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""

            '--------------------------------------------------------------------------------
            'SQL文の設定
            '-------------------------------------------------------------------------------
            strSql.Length = 0
            strSql.AppendLine("SELECT ")
            strSql.AppendLine(" H05.AUTO_NO, ")
            strSql.AppendLine(" H05.KAISYA_CD, ")
            strSql.AppendLine(" H05.SOUKO_CD, ")
            strSql.AppendLine(" H05.KENPIN_YMD, ")
            strSql.AppendLine(" H05.HIN_CD, ")
            strSql.AppendLine(" H05.KENPIN_SUR, ")
            strSql.AppendLine(" H05.TRK_YMD, ")
            strSql.AppendLine(" H05.INPMAN ")
            strSql.AppendLine("FROM ")
            strSql.AppendLine(" H05_TANA AS H05 ")
            strSql.AppendLine("WHERE ")
            ' Only the logged-in company's rows are read; single quotes are doubled so the code
            ' can sit inside a SQL string literal.
            strSql.AppendLine(" H05.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")
            strSql.AppendLine("ORDER BY ")
            ' UpdateMainDBProc depends on this sort, because it starts a new slip whenever
            ' KENPIN_YMD or SOUKO_CD differs from the previous row. Unsorted rows of one date and
            ' warehouse would be split across several slips.
            strSql.AppendLine(" H05.KAISYA_CD, H05.KENPIN_YMD, H05.SOUKO_CD, H05.HIN_CD  ")

            '============================================================
            'H05_TANA 読み込み
            '============================================================
            If (m_cnnTempDB.ExecuteAdapter(strSql.ToString, PO_ds, "tanaKenpin")) < 0 Then
                PO_ErrMsg = "一時DBのハンディ棚卸検品データの読み込みに失敗しました。"
                Exit Try
            End If

            Dim dt As DataTable = Nothing

            ' Assigned before the checks below, so rows that fail validation are still held here,
            ' although ProcTanaKenpin stops before using them.
            m_dtH05_TanaKenpin = PO_ds.Tables("tanaKenpin")
            ' Writes the row count to the execution log, then the row contents on the next call.
            WriteJikkoLog(dt, "ハンディ棚卸検品データ【 H04_NYUKA 】取得　" & CStr(m_dtH05_TanaKenpin.Rows.Count) & "件　")
            WriteJikkoLog(m_dtH05_TanaKenpin, "")

            '----------------------------------------------------------------
            'チェック処理
            '----------------------------------------------------------------
            Dim dr As DataRow
            ' Any blank key column fails the batch, and the first one found, scanning from the
            ' last row, sets the message. A DBNull value makes CStr throw, and the Catch then
            ' reports the exception text instead.
            For iRow As Integer = m_dtH05_TanaKenpin.Rows.Count - 1 To 0 Step -1
                dr = m_dtH05_TanaKenpin.Rows(iRow)

                If CStr(dr("KAISYA_CD")).Trim = "" Then
                    PO_ErrMsg = "ハンディ棚卸検品データに会社ｺｰﾄﾞが設定されていないレコードがあります"
                    Exit Try
                End If

                If CStr(dr("KENPIN_YMD")).Trim = "" Then
                    PO_ErrMsg = "ハンディ棚卸検品データに棚卸日が設定されていないレコードがあります"
                    Exit Try
                End If

                If CStr(dr("SOUKO_CD")).Trim = "" Then
                    PO_ErrMsg = "ハンディ棚卸検品データに倉庫ｺｰﾄﾞが設定されていないレコードがあります"
                    Exit Try
                End If

                If CStr(dr("HIN_CD")).Trim = "" Then
                    PO_ErrMsg = "ハンディ棚卸検品データに商品ｺｰﾄﾞが設定されていないレコードがあります"
                    Exit Try
                End If

            Next iRow

            ' Reached only when every row has passed all four checks.
            iRtn = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name
        End Try

        Return iRtn

    End Function
#End Region


#Region "UpdateMainDBProc 本DBの更新処理"
    ''' <summary>
    ''' Writes one stocktake slip per run of consecutive rows sharing KENPIN_YMD and SOUKO_CD, all
    ''' inside a single main-DB transaction, so one failing slip rolls back every slip of the batch.
    ''' PI_mntYmd is the server time, passed on to the header and the insert. At least one row is
    ''' required, because the last group is written from the table's last row.
    ''' </summary>
    Private Function UpdateMainDBProc(ByRef PI_mntYmd As String, ByRef PO_ErrMsg As String) As Integer

        Dim iRtn As Integer = -255 'DB 初期化
        Dim strSQL As New System.Text.StringBuilder
        Dim bTrans As Boolean = False

        Try
            PO_ErrMsg = ""

            ' Nothing means no rows were loaded, which is treated as nothing to do rather than as
            ' an error.
            If (m_dtH05_TanaKenpin Is Nothing) Then
                iRtn = 0
                Exit Try
            End If

            '-------------------------------------------------------------
            ' 本DBのトランザクション開始
            '-------------------------------------------------------------
            If (FK01.gcnnMain.BeginTrans() <> 0) Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。(本データ）"
                Exit Try
            End If
            ' From here any exit without Commit is rolled back by the Finally block, so the
            ' ErrCheck below rejects an out-of-range date before any slip is inserted.
            bTrans = True

            '----------------------------------------------------------------------------------
            'チェック処理
            '----------------------------------------------------------------------------------
            If (ErrCheck(m_dtH05_TanaKenpin, PO_ErrMsg) < 0) Then
                Exit Try
            End If

            '----------------------------------------------------------------------------------
            '本DB　データの追加
            '----------------------------------------------------------------------------------

            Dim bChgGr As Boolean
            ' hinCdList and surList are parallel: index n holds the product code and counted
            ' quantity of the n-th row of the current group.
            Dim hinCdList As New List(Of String)
            Dim surList As New List(Of Decimal)
            Dim dr As DataRow
            Dim Drdr As DataRow
            Dim kaisyaCd As String
            Dim kenpinYmd As String
            Dim sokoCd As String

            ' Example: rows (D1,W1,A), (D1,W1,B), (D1,W2,C) set bChgGr at i=0 and i=2. At i=2 the
            ' group [A,B] is written using row 1, then the lists restart with C, which is written
            ' after the loop using the last row.
            For i As Integer = 0 To m_dtH05_TanaKenpin.Rows.Count - 1
                dr = m_dtH05_TanaKenpin.Rows(i)

                Drdr = Nothing
                If (i <> 0) Then
                    Drdr = m_dtH05_TanaKenpin.Rows(i - 1)
                End If

                bChgGr = False
                If (Drdr Is Nothing) Then
                    bChgGr = True
                Else
                    ' Only date and warehouse are compared; the company is the same in every row
                    ' because the read filters on it.
                    If (CStr(Drdr("KENPIN_YMD")).Trim <> CStr(dr("KENPIN_YMD")).Trim) Then
                        bChgGr = True
                    ElseIf (CStr(Drdr("SOUKO_CD")).Trim <> CStr(dr("SOUKO_CD")).Trim) Then
                        bChgGr = True
                    End If


                End If

                ' The finished group is written using the previous row, which belongs to it, so
                ' header values such as INPMAN come from the group's last row.
                If (i <> 0) Then
                    If (bChgGr = True) Then
                        If (UpdateMainDB_InsertOneNsk(Drdr, hinCdList, surList, PI_mntYmd, PO_ErrMsg) < 0) Then
                            Exit Try
                        End If
                    End If
                End If

                If (bChgGr = True) Then
                    hinCdList.Clear()
                    surList.Clear()

                    kaisyaCd = CStr(dr("KAISYA_CD")).Trim
                    kenpinYmd = CStr(dr("KENPIN_YMD")).Trim
                    sokoCd = CStr(dr("SOUKO_CD")).Trim

                End If

                ' A product code repeated within a group stays as separate entries, and each is
                ' compared against the same stock figure.
                hinCdList.Add(CStr(dr("HIN_CD")).Trim)
                surList.Add(CDec(dr("KENPIN_SUR")))

            Next

            ' The loop never writes the final group, so it is written here. Rows(Count - 1) needs
            ' a non-empty table, which ProcTanaKenpin ensures by checking the row count before
            ' calling.
            Dim Lastdr As DataRow = m_dtH05_TanaKenpin.Rows(m_dtH05_TanaKenpin.Rows.Count - 1)
            If (UpdateMainDB_InsertOneNsk(Lastdr, hinCdList, surList, PI_mntYmd, PO_ErrMsg) < 0) Then
                Exit Try
            End If

            '-------------------------------------------------------------
            ' データベースコミット
            '-------------------------------------------------------------
            FK01.gcnnMain.Commit()
            bTrans = False

            iRtn = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name
        Finally
            If bTrans = True Then
                'ロールバック
                FK01.gcnnMain.RollBack()
                bTrans = False
            End If
        End Try

        Return iRtn

    End Function


#End Region

#Region "ErrCheck"
    ''' <summary>
    ''' Rejects the whole batch if any row's KENPIN_YMD lies outside FK01.gunyINP_MIN_YMD to
    ''' FK01.gunyINP_MAX_YMD. A blank bound is skipped, and both bounds are inclusive because only
    ''' strictly earlier or later dates fail.
    ''' </summary>
    Private Function ErrCheck(ByRef PI_kenpinTable As DataTable, ByRef PO_ErrMsg As String) As Integer

        Dim iRtn As Integer = -255 'DB 初期化
        Try
            PO_ErrMsg = ""

            '----------------------------------------------------------------------------------
            'チェック処理
            '----------------------------------------------------------------------------------
            Dim dr As DataRow
            For iRow As Integer = 0 To PI_kenpinTable.Rows.Count - 1
                dr = PI_kenpinTable.Rows(iRow)

                '====================================================================================
                '　＜事前チェック＞　処理年月　属する年月
                '           財務設定不正、または、新しい年月への切り替わり等で属する年月の設定が
                '           不正であった場合は伝票登録不可とする
                '====================================================================================
                If Trim(FK01.gunyINP_MIN_YMD) <> "" Then
                    ' The dates are compared as strings, so the order holds only when both sides
                    ' use the same fixed-width digit format.
                    If FK01.gunyINP_MIN_YMD > CStr(dr("KENPIN_YMD")).Trim Then
                        PO_ErrMsg = "検品日が入力可能年月日自(" & Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")より前のため、棚卸伝票の登録はできません"
                        Exit Try
                    End If
                End If

                If Trim(FK01.gunyINP_MAX_YMD) <> "" Then
                    If CStr(dr("KENPIN_YMD")).Trim > FK01.gunyINP_MAX_YMD Then
                        PO_ErrMsg = "検品日が入力可能年月日至(" & Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & ")を超えているため、棚卸伝票の登録はできません"
                        Exit Try
                    End If
                End If

            Next iRow

            iRtn = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name
        End Try

        Return iRtn

    End Function
#End Region

#Region "UpdateMainDB_InsertOneNsk　一伝票データの追加"
    ''' <summary>
    ''' Builds and inserts one stocktake slip for a group. PI_dr is the group's last row and
    ''' supplies the header values; PI_hinCdList and PI_surList hold the group's product codes and
    ''' counted quantities in matching order.
    ''' </summary>
    Private Function UpdateMainDB_InsertOneNsk(ByRef PI_dr As DataRow, _
                                               ByRef PI_hinCdList As List(Of String), ByRef PI_surList As List(Of Decimal), _
                                               ByRef PI_mntYmd As String, ByRef PO_ErrMsg As String) As Integer

        Dim iRtn As Integer = -255 'DB 初期化
        Dim NskHd As CLS_D41_Nsk.gtypNskHd = Nothing

        Try
            PO_ErrMsg = ""

            '--------------------------------------------------
            ' 本DB　在庫数の取得
            '--------------------------------------------------
            Dim ds As New DataSet
            ' Booked stock is read as of the count date for this warehouse and company, covering
            ' only the group's products.
            If ReadMainDB_Zaiko(CStr(PI_dr("KAISYA_CD")).Trim, CStr(PI_dr("KENPIN_YMD")).Trim, CStr(PI_dr("SOUKO_CD")).Trim, PI_hinCdList, ds, PO_ErrMsg) < 0 Then
                Exit Try
            End If

            '--------------------------------------------------
            '　Trdb_Nskインスタンスの作成
            '--------------------------------------------------
            NskHd = New CLS_D41_Nsk.gtypNskHd

            '--------------------------------------------------
            ' 棚卸HD
            '--------------------------------------------------
            If MakeNskHd(PI_dr, PI_mntYmd, NskHd, PO_ErrMsg) < 0 Then

                Exit Try
            End If

            '--------------------------------------------------
            ' 棚卸BD
            '--------------------------------------------------
            For i As Integer = 0 To PI_hinCdList.Count - 1

                ' DataTable.Select takes a filter expression, so quotes are doubled the same way
                ' as in SQL. The stock query groups by HIN_CD, so at most one row matches.
                Dim ddr() As DataRow = ds.Tables(0).Select("HIN_CD ='" & Replace(PI_hinCdList(i), "'", "''") & "'")

                ' Example: with no stock row and a count of 4, the line quantity is 0 - 4 = -4.
                If ddr.Length = 0 Then
                    '在庫数行がない場合、在庫数0から棚卸検品数を減じる
                    If MakeNskBd(PI_hinCdList(i), PI_surList(i), 0 - PI_surList(i), NskHd, PO_ErrMsg) < 0 Then
                        Exit Try
                    End If
                Else
                    '在庫数行がある場合
                    Dim zaikobSu As Decimal = CDec(ddr(0)("EIGYO_SUR")) + CDec(ddr(0)("ST_KAZN_SUR"))

                    ' Booked stock is the opening balance plus the movements since. For example,
                    ' ST_KAZN_SUR 10 and EIGYO_SUR -3 give 7; a count of 5 then yields a line of 2
                    ' and a count of 9 a line of -2. A product whose count equals its stock gets
                    ' no line.
                    If zaikobSu <> PI_surList(i) Then
                        '在庫数と棚卸検品数に差異がある場合、在庫数から棚卸検品数を減じる
                        If MakeNskBd(PI_hinCdList(i), PI_surList(i), zaikobSu - PI_surList(i), NskHd, PO_ErrMsg) < 0 Then
                            Exit Try
                        End If
                    End If
                End If
            Next

            '--------------------------------------------------
            ' 本DB　データの追加
            '--------------------------------------------------
            If NskHd.Bd.Count > 0 Then
                ' A group whose counts all match stock has no lines and so produces no slip.
                If g_clsNsk.InsertOneDenpyo(NskHd, PI_mntYmd, False, PO_ErrMsg, "") < 0 Then
                    Exit Try
                End If
            End If

            iRtn = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name
        End Try

        Return iRtn

    End Function
#End Region

#Region "ReadMainDB_Zaiko 本DBから在庫数の取得"
    ''' <summary>
    ''' Returns in PO_ds one row per product that has stock data. ST_KAZN_SUR is the opening balance
    ''' from M53_SOUKO_HIN, and EIGYO_SUR is the sum of R31_SOUKO_HIN movements after the opening
    ''' date up to and including PI_tanaYmd. Products without matching rows are absent from the
    ''' result rather than returned with zeros.
    ''' </summary>
    Private Function ReadMainDB_Zaiko(ByVal PI_kaisyaCd As String, ByVal PI_tanaYmd As String, ByVal PI_soukoCd As String, ByRef PI_hinCdList As List(Of String), ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim iRtn As Integer = -255 'DB DBエラーでの初期化
        Dim strSql As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""

            Dim hinCdList As String = ""

            ' Builds a quoted, comma-separated IN list, so codes A and B give 'A','B'. The list
            ' must not be empty, or the SQL becomes IN ().
            For i As Integer = 0 To PI_hinCdList.Count - 1
                If i <> 0 Then
                    hinCdList = hinCdList & ","
                End If
                hinCdList = hinCdList & "'" & Replace(PI_hinCdList(i), "'", "''") & "'"
            Next

            Dim soukoCd As String = Replace(PI_soukoCd, "'", "''")
            Dim kaisyaCd As String = Replace(PI_kaisyaCd, "'", "''")
            Dim tanaYmd As String = Replace(PI_tanaYmd, "'", "''")

            '--------------------------------------------------------------------------------
            'SQL文の設定
            '-------------------------------------------------------------------------------
            strSql.Length = 0
            strSql.AppendLine("SELECT ")
            strSql.AppendLine(" A.HIN_CD, ")
            strSql.AppendLine(" SUM(A.ST_KAZN_SUR) AS ST_KAZN_SUR, ")
            strSql.AppendLine(" SUM(A.EIGYO_SUR) AS EIGYO_SUR ")
            strSql.AppendLine("FROM ")
            strSql.AppendLine("( ")
                '----------------------------------------------------------------------------
                '期初在庫
                '----------------------------------------------------------------------------
                strSql.AppendLine(" ----------------------------- 開始残高")
                strSql.AppendLine(" SELECT  ")
                strSql.AppendLine("  M53.HIN_CD, ")
                strSql.AppendLine("  M53.ST_KAZN_SUR, ")
                ' Each branch fills one measure and sets the other to 0, so the outer SUM can add
                ' both per product.
                strSql.AppendLine("  0 AS EIGYO_SUR ")
                strSql.AppendLine(" FROM  ")
                strSql.AppendLine("  M53_SOUKO_HIN AS M53   ")
                strSql.AppendLine(" WHERE  ")
                strSql.AppendLine("  HIN_CD IN  (" & hinCdList & ") AND ")
                strSql.AppendLine("  SOUKO_CD = '" & soukoCd & "' AND ")
                strSql.AppendLine("  KAISYA_CD = '" & kaisyaCd & "' ")
                strSql.AppendLine(" ----------------------------- ")
                ' UNION ALL keeps rows from both branches even when they are identical, which
                ' UNION would collapse into one.
                strSql.AppendLine(" UNION ALL ")
                '----------------------------------------------------------------------------
                '営業累計
                '----------------------------------------------------------------------------
                strSql.AppendLine(" ----------------------------- 営業累計")
                strSql.AppendLine(" SELECT ")
                strSql.AppendLine("   R31.HIN_CD,  ")
                strSql.AppendLine("   0 AS ST_KAZN_SUR,  ")
                strSql.AppendLine("   (SUM(R31.SUR)) AS EIGYO_SUR ")
                strSql.AppendLine(" FROM  ")
                strSql.AppendLine("  R31_SOUKO_HIN AS R31 ")
                ' The joined M53 rows supply each product's opening-balance date, which limits the
                ' movements summed below.
                strSql.AppendLine(" LEFT JOIN (")
                strSql.AppendLine("  SELECT HIN_CD, SOUKO_CD, ST_KAZN_YMD, ST_KAZN_SUR  ")
                strSql.AppendLine("  FROM ")
                strSql.AppendLine("   M53_SOUKO_HIN  ")
                strSql.AppendLine("  WHERE ")
                strSql.AppendLine("   HIN_CD IN  (" & hinCdList & ") AND ")
                strSql.AppendLine("   SOUKO_CD = '" & soukoCd & "' AND ")
                strSql.AppendLine("   KAISYA_CD = '" & kaisyaCd & "' ")
                strSql.AppendLine("  ) AS M53 ON  ")
                strSql.AppendLine("  M53.HIN_CD = R31.HIN_CD AND ")
                strSql.AppendLine("  M53.SOUKO_CD = R31.SOUKO_CD ")
                strSql.AppendLine(" WHERE ")
                strSql.AppendLine("  R31.HIN_CD IN  (" & hinCdList & ") AND ")
                strSql.AppendLine("  R31.SOUKO_CD = '" & soukoCd & "' AND ")
                ' Movements on the count date itself are included.
                strSql.AppendLine("  R31.INOUT_YMD <= '" & tanaYmd & "' AND ")
                ' Movements on or before the opening-balance date are excluded because that
                ' balance already contains them. Because this reads a joined M53 column, R31 rows
                ' with no M53 match are filtered out as well.
                strSql.AppendLine("  R31.INOUT_YMD > M53.ST_KAZN_YMD AND ")
                strSql.AppendLine("  R31.KAISYA_CD = '" & kaisyaCd & "' ")
                strSql.AppendLine(" GROUP BY R31.HIN_CD")
                strSql.AppendLine(" ) AS A ")
                ' The outer grouping merges the two branches into one row per product.
                strSql.AppendLine(" GROUP BY HIN_CD ")


            '============================================================
            '本DBから在庫数の取得
            '============================================================
            If (FK01.gcnnMain.ExecuteAdapter(strSql.ToString, PO_ds, "") < 0) Then
                PO_ErrMsg = "本DBから在庫数の取得に失敗しました"
                Exit Try
            End If
            iRtn = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name
        End Try

        Return iRtn

    End Function
#End Region

#Region "MakeNskHd 棚卸トラン 作成"
    ''' <summary>
    ''' Fills PO_NskHd with the slip header, using the count date and warehouse from PI_dr and the
    ''' staff record of the row's INPMAN.
    ''' </summary>
    Private Function MakeNskHd(ByRef PI_dr As DataRow, _
                               ByRef PI_mntYmd As String, _
                               ByRef PO_NskHd As CLS_D41_Nsk.gtypNskHd, _
                               ByRef PO_ErrMsg As String) As Integer

        Dim iRtn As Integer = -255 'DB DBエラーでの初期化

        Try
            PO_ErrMsg = ""

            '================================================================================
            ' 入力担当者情報の取得
            '================================================================================
            Dim intRet As Integer = FK02.FK02_Search_Tanto(CStr(PI_dr("INPMAN")).Trim, False, FK02.FK02Siyokbn.SiyoOn, "", "")

            ' A nonzero result from the staff lookup aborts this slip, and with it the whole
            ' batch.
            If (intRet <> 0) Then
                PO_ErrMsg = "検品担当者の担当者情報の取得に失敗しました（担当者ｺｰﾄﾞ＝" & CStr(PI_dr("INPMAN")).Trim & ")"
                Exit Try
            End If

            '----------------------------------------------
            ' 担当者情報の退避
            '----------------------------------------------
            Dim tanto As FK02.gtypTanto_Rec = FK02.gusrFK02_Tanto

            ' Initialize resets the header before the fields below are set; tanto holds a copy of
            ' the record the staff search above filled in.
            PO_NskHd.Initialize()


            PO_NskHd.DATA_NO = 0
            PO_NskHd.DEN_NO = 0
            ' Company comes from the login setting, which matches the row's KAISYA_CD because only
            ' that company's rows are read.
            PO_NskHd.KAISYA_CD = FK01.gstrKaiCd
            PO_NskHd.DEN_YMD = CStr(PI_dr("KENPIN_YMD")).Trim

            ' SETL_YMD is derived from the slip date and written into the header by
            ' FK01_CalcKessanYmd.
            intRet = FK01.FK01_CalcKessanYmd(PO_NskHd.DEN_YMD, PO_NskHd.SETL_YMD)
            If (intRet <> 0) Then
                ' -100 gets its own message. Other nonzero results abort with a general message,
                ' so ProcTanaKenpin still writes a log entry.
                If intRet = -100 Then
                    PO_ErrMsg = "登録されている販売年度情報の最古の決算期より古い日付を" & vbCrLf & "入出荷日に入力することはできません。"
                Else
                    PO_ErrMsg = "決算日の算出に失敗しました（検品日＝" & PO_NskHd.DEN_YMD & "）"
                End If
                Exit Try
            End If

            ' MON_SIMYMD is filled from the same slip date.
            FK01.FK01_CalcMonSimYmd(PO_NskHd.DEN_YMD, PO_NskHd.MON_SIMYMD)
            PO_NskHd.DENKU_CD = "713" '棚卸入力
            PO_NskHd.NYUSOUKO_CD = ""
            PO_NskHd.SYUSOUKO_CD = CStr(PI_dr("SOUKO_CD")).Trim
            ' Staff, department and business codes on the slip come from the operator's record,
            ' not from the H05_TANA row.
            PO_NskHd.TAN_CD = tanto.TAN_CD
            PO_NskHd.BUKA_CD = tanto.BUKA_CD
            PO_NskHd.JIGYOU_CD = tanto.JIGYOU_CD
            PO_NskHd.TEKI_CD = ""
            PO_NskHd.TEKI_NM1 = ""
            PO_NskHd.TEKI_NM2 = ""
            PO_NskHd.INPMAN = CStr(PI_dr("INPMAN")).Trim
            PO_NskHd.KousinSiji = CLS_D41_Nsk.enmKouSiji.Add

            iRtn = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name
        End Try

        Return iRtn

    End Function
#End Region

#Region "MakeNskBd 棚卸明細 作成"
    ''' <summary>
    ''' Appends one detail line to PO_NskHd.Bd for PI_hinCd. PI_surSa, booked stock minus count,
    ''' becomes the line quantity, and the counted quantity PI_surKenpin goes into the remarks text.
    ''' </summary>
    Private Function MakeNskBd(ByVal PI_hinCd As String, _
                               ByVal PI_surKenpin As Decimal, _
                               ByVal PI_surSa As Decimal, _
                               ByRef PO_NskHd As CLS_D41_Nsk.gtypNskHd, _
                               ByRef PO_ErrMsg As String) As Integer

        Dim iRtn As Integer = -255 'DB DBエラーでの初期化
        Dim NskBd As CLS_D41_Nsk.gtypNskBd = Nothing

        Try
            PO_ErrMsg = ""

            '================================================================================
            ' 商品情報の取得
            '================================================================================
            If (FK02.FK02_Search_Hin(PI_hinCd, False, FK02.FK02Siyokbn.SiyoOn, "", "", "", 0, -1, 0, 0) <> 0) Then
                PO_ErrMsg = "棚卸商品の商品情報取得に失敗しました（商品ｺｰﾄﾞ＝" & PI_hinCd & ")"
                Exit Try
            End If

            '----------------------------------------------
            ' 商品情報の退避
            '----------------------------------------------
            Dim hin As FK02.gtypHin_Rec = FK02.gusrFK02_Hin


            ' Product name, second name and unit come from the record filled by the product search
            ' above; a failed lookup for a code aborts the whole batch.
            NskBd.Initialize()

            ' Numbers follow creation order: the first line added to a header gets 1, the next 2.
            ' Products whose count matched stock add no line, so they leave no gap in the
            ' numbering.
            NskBd.MEI_SEQ = PO_NskHd.Bd.Count + 1

            NskBd.LINE_NO = NskBd.MEI_SEQ
            NskBd.DENKU_CD = "713" '棚卸入力
            NskBd.HIN_CD = hin.HIN_CD 'データ読込
            NskBd.HIN_NM1 = hin.HIN_NM
            NskBd.KIKAKU = hin.HIN_NM2
            NskBd.HIN_SYU_CD = ""
            NskBd.SUR = PI_surSa '登録数量
            NskBd.TANI_NM = hin.TANI_NM
            ' The counted quantity is kept in the remarks, formatted with the system's quantity
            ' display format, because SUR holds only the difference.
            NskBd.BIKOU = "棚卸検品数　" & PI_surKenpin.ToString(FK01.gstrFmtSurSyosuDisp)
            NskBd.INPMAN = PO_NskHd.INPMAN
            NskBd.CNTER = -1
            NskBd.KousinSiji = CLS_D41_Nsk.enmKouSiji.Add

            ' PO_NskHd is passed ByRef, so the line is added to the caller's header.
            PO_NskHd.Bd.Add(NskBd)

            iRtn = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name
        End Try

        Return iRtn

    End Function
#End Region


#Region "UpdateTempDBProc　一時DB　データの更新処理"
    ''' <summary>
    ''' Deletes every H05_TANA row of the logged-in company inside the temporary-DB transaction
    ''' opened by ProcTanaKenpin, so the delete takes effect only when that transaction commits. It
    ''' also runs when no rows were read.
    ''' </summary>
    Private Function UpdateTempDBProc(ByRef PO_ErrMsg As String) As Integer

        Dim iRtn As Integer = -255 'DB DBエラーでの初期化
        Dim strSql As New System.Text.StringBuilder

        Try
            PO_ErrMsg = ""

            '--------------------------------------------------------------------------------
            'SQL文の設定
            '-------------------------------------------------------------------------------
            strSql.Length = 0
            strSql.AppendLine("DELETE FROM H05_TANA ")
            strSql.AppendLine("WHERE ")
            strSql.AppendLine(" KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")

            '============================================================
            'H05_TANA　更新
            '============================================================
            If (m_cnnTempDB.RunSql(strSql.ToString, 0) < 0) Then
                PO_ErrMsg = "一時DBのハンディ棚卸検品データの削除に失敗しました"
                Exit Try
            End If

            iRtn = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name
        End Try

        Return iRtn

    End Function
#End Region

End Module
