' Reads and maintains rows of the M37_HAIHEN table for the current company code gstrKaiCd, sending
' every statement through the Com01 object given to the constructor. Reads share one SELECT built
' by FncMakeSqlRead, which joins M29_TANTO for the inputter's name. Each row is then copied into a
' gtypBnr by SetToStruct, or the result set is loaded into a DataSet the caller supplies.
' FncUpdate and FncDelete first call FncLockMyRec, which takes an update lock on the target row
' and can compare its CNTER counter, so that edits made at the same time are refused. Writes
' either open and commit their own transaction or run inside the caller's. Public methods return 0
' on success, and a negative code with PO_ErrMsg filled in on failure; the read methods return 15
' when no row matches.
Option Strict On
Option Explicit On

Imports FKCom

''' <summary>
''' Every query, insert, update, delete and lock here is scoped by the global company code gstrKaiCd
''' as well as by the flag and code arguments.
''' </summary>
Public Class CLS_M37_Haihen

#Region "　配達返却区分マスタのアクセスを行うためのクラス"

    '---------------------------------------------------------------------------
    '   　　　　　配達返却区分マスタ管理　　　　　　　　　　　　　　　　　　
    '---------------------------------------------------------------------------
    Const C_CLASS_NAME As String = "CLS_M37_Haihen"

    ''' <summary>
    ''' All database access and transaction calls in this class go through this object; the
    ''' constructor sets it and no method here replaces it.
    ''' </summary>
    Public m_Com01 As Com01

    Public Sub New(ByRef PI_Com01 As Com01)

        ' Refusing Nothing here means the later m_Com01 calls cannot fail on a null reference.
        If PI_Com01 Is Nothing Then
            Throw New Exception("CLS_M37_Haihen初期化エラー  PI_Com01がNothingです")
        End If
        m_Com01 = PI_Com01

    End Sub

    ''' <summary>
    ''' Fills PO_DataList with every row of the given flag, ordered by HAIHEN_CD. It returns 0 when
    ''' rows were read, 15 when there are none (the list is then empty), and -255 on any error, with
    ''' PO_ErrMsg set.
    ''' </summary>
    Public Function GetHaihen(PI_HaihenFl As genmHaihenFl, ByRef PO_DataList As List(Of gtypBnr), ByRef PO_ErrMsg As String) As Integer

        Dim swSql As String = ""
        Dim iRtn As Com01Err
        Dim ds As DataSet = Nothing

        Dim wrkData As New gtypBnr

        Try

            PO_ErrMsg = ""

            ' The caller must supply the list; it is cleared before the read, so an error or an
            ' empty result leaves no entries from an earlier call.
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "配達返却区分データを設定するリストがNothingです"
                Return -255
            End If

            PO_DataList.Clear()

            '読み込み用のＳＱＬ文の作成
            swSql = ""
            swSql = FncMakeSqlRead("", PI_HaihenFl)

            '各種ローカル変数の初期化
            ds = New DataSet
            iRtn = Me.m_Com01.ExecuteAdapter(swSql, ds, "")
            ' ExecuteAdapter reports failures as negative codes; only non-negative results go on
            ' to the no-record check and the row loop.
            If iRtn < 0 Then
                'キー重なり以外のエラー
                PO_ErrMsg = "配達返却区分マスタの読み込みに失敗しました。"
                Return -255
            End If

            If iRtn = Com01Err.Inv Then
                'レコードなし
                ds.Dispose()
                ds = Nothing
                Return 15
            End If

            ' One entry is added per row, in the ORDER BY HAIHEN_CD order of the query. The same
            ' wrkData is reused on each pass, and SetToStruct initializes it first, so no field
            ' carries over from the previous row.
            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                Dim dr As DataRow = ds.Tables(0).Rows(i)
                SetToStruct(dr, wrkData)
                PO_DataList.Add(wrkData)
            Next

            ds.Dispose()
            ds = Nothing

            Return 0

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & sf.GetMethod().ReflectedType.ToString & ControlChars.CrLf _
                        & sf.GetMethod().Name
            Return -255

        Finally
            ' Runs on every exit path; the success and no-record paths set ds to Nothing after
            ' disposing it, so it is disposed once. Any error during disposal is swallowed so that
            ' it cannot replace the return value.
            Try
                If ds Is Nothing Then
                Else
                    ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    ''' <summary>
    ''' Expects the column set produced by FncMakeSqlRead. Date columns become "yyyy/MM/dd HH:mm:ss"
    ''' with the invariant culture, so the text does not depend on the machine's regional settings.
    ''' FncInsert and FncUpdate write that same string back when it is non-empty. INPMAN_RM cannot
    ''' be DBNull because the query wraps it in IsNull.
    ''' </summary>
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, ByRef PO_Struct As gtypBnr)

        PO_Struct.Initialize()

        With PI_DataRow
            PO_Struct.CD = CType(.Item("HAIHEN_CD"), String)
            PO_Struct.HAIHEN_FL = CType(.Item("HAIHEN_FL"), genmHaihenFl)
            PO_Struct.NM = CType(.Item("HAIHEN_NM"), String)
            PO_Struct.TRK_YMD = CType(.Item("TRK_YMD"), DateTime).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.MNT_YMD = CType(.Item("MNT_YMD"), DateTime).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.INPMAN = CType(.Item("INPMAN"), String)
            PO_Struct.INPMAN_RM = CType(.Item("INPMAN_RM"), String)
            ' CNTER is kept so that FncUpdate can hand it to FncLockMyRec for the concurrency
            ' check.
            PO_Struct.CNTER = CType(.Item("CNTER"), Integer)
        End With

    End Sub

    ''' <summary>
    ''' Same read as the list overload, but the rows are loaded into the caller's DataSet under the
    ''' table name PI_TableNm. The caller owns PO_Ds, so it is neither cleared nor disposed here.
    ''' Returns 0, 15 when there are no rows, or -255.
    ''' </summary>
    Public Function GetHaihen(PI_HaihenFl As genmHaihenFl, ByRef PO_Ds As DataSet, ByRef PI_TableNm As String, ByRef PO_ErrMsg As String) As Integer

        Dim swSql As String = ""
        Dim iRtn As Com01Err

        Try

            PO_ErrMsg = ""

            If PO_Ds Is Nothing Then
                PO_ErrMsg = "配達返却区分データを設定するDataSetがNothingです"
                Return -255
            End If

            '読み込み用のＳＱＬ文の作成
            swSql = ""
            swSql = FncMakeSqlRead("", PI_HaihenFl)

            ' Whatever PO_Ds already held stays there; this call only adds the result of the read
            ' under PI_TableNm.
            iRtn = Me.m_Com01.ExecuteAdapter(swSql, PO_Ds, PI_TableNm)
            If iRtn < 0 Then
                'キー重なり以外のエラー
                PO_ErrMsg = "配達返却区分マスタの読み込みに失敗しました。"
                Return -255
            End If

            If iRtn = Com01Err.Inv Then
                'レコードなし
                Return 15
            End If

            Return 0

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & sf.GetMethod().ReflectedType.ToString & ControlChars.CrLf _
                        & sf.GetMethod().Name
            Return -255

        End Try
    End Function


    ''' <summary>
    ''' Builds the shared SELECT. With PI_Cd empty it returns every code for the flag; otherwise it
    ''' returns only that code. Text values pass through FncSqlStr before being placed in quotes,
    ''' while the flag is written unquoted.
    ''' </summary>
    Private Function FncMakeSqlRead(PI_Cd As String, PI_HaihenFl As genmHaihenFl) As String

        '配達返却区分マスタのＳＥＬＥＣＴ用ＳＱＬを作成
        Dim swSql As String = ""
        swSql = ""
        swSql = "SELECT "
        swSql &= " HIH.HAIHEN_CD, "
        swSql &= " HIH.HAIHEN_FL, "
        swSql &= " HIH.HAIHEN_NM, "
        swSql &= " HIH.TRK_YMD, "
        swSql &= " HIH.MNT_YMD, "
        swSql &= " HIH.INPMAN, "
        swSql &= " HIH.CNTER, "
        ' This is a LEFT JOIN, so a row whose INPMAN has no matching M29_TANTO record for the same
        ' company is still returned, with INPMAN_RM set to an empty string.
        swSql &= " IsNull(TNT.TAN_RM, '') AS INPMAN_RM "
        swSql &= "FROM "
        swSql &= " M37_HAIHEN AS HIH "
        swSql &= "LEFT JOIN M29_TANTO AS TNT ON "
        swSql &= " TNT.TAN_CD = HIH.INPMAN AND "
        swSql &= " TNT.KAISYA_CD = HIH.KAISYA_CD "
        swSql &= "WHERE "
        '検索キー(配達返却区分コード)が設定してある場合
        If PI_Cd <> "" Then swSql &= " HIH.HAIHEN_CD = '" & FncSqlStr(PI_Cd) & "' AND "
        ' The optional code condition ends in AND, so this flag condition must always follow it.
        ' The company condition then closes the WHERE clause, so the SQL stays valid whether or
        ' not a code was given.
        swSql &= " HIH.HAIHEN_FL = " & CType(PI_HaihenFl, String) & " AND "
        swSql &= " HIH.KAISYA_CD = '" & FncSqlStr(gstrKaiCd) & "' "
        swSql &= "ORDER BY HIH.HAIHEN_CD ASC "
        Return swSql

    End Function

    ''' <summary>
    ''' Doubles each single quote so the value stays inside its SQL string literal; for example ab'c
    ''' becomes ab''c.
    ''' </summary>
    Private Function FncSqlStr(PI_Str As String) As String

        'ＳＱＬの文字列リテラル用に単一引用符をエスケープ
        Return Replace(PI_Str, "'", "''")

    End Function


    ''' <summary>
    ''' Reads one row by code and flag into PO_Data. Returns 0 when found, 15 when no row matches,
    ''' and -255 on error.
    ''' </summary>
    Public Function GetOneHaihen(PI_Cd As String, PI_HaihenFl As genmHaihenFl, ByRef PO_Data As gtypBnr,
        ByRef PO_ErrMsg As String) As Integer

        Dim swSql As String = ""
        Dim ds As DataSet = Nothing
        Dim iRtn As Com01Err

        Try
            PO_ErrMsg = ""
            ' PO_Data is initialized before the read, so the caller gets a cleared structure on
            ' the no-record and error returns as well.
            PO_Data.Initialize()

            '読み込み用ＳＱＬ文の作成
            swSql = ""
            swSql = FncMakeSqlRead(PI_Cd, PI_HaihenFl)

            ds = New DataSet
            iRtn = Me.m_Com01.ExecuteAdapter(swSql, ds, "")
            If iRtn < 0 Then
                'キー重なり以外のエラー
                PO_ErrMsg = "配達返却区分マスタの読み込みに失敗しました。"
                Return -255
            End If

            If iRtn = Com01Err.Inv Then
                'レコードなし
                ds.Dispose()
                ds = Nothing
                Return 15
            Else
                ' Only the first row is used; the code, flag and company conditions in the query
                ' select at most that one key.
                SetToStruct(ds.Tables(0).Rows(0), PO_Data)

                ds.Dispose()
                ds = Nothing
                Return 0
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & sf.GetMethod().ReflectedType.ToString & ControlChars.CrLf _
                        & sf.GetMethod().Name
            Return -255

        Finally
            Try
                If ds Is Nothing Then
                Else
                    ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function


    ''' <summary>
    ''' Inserts PI_Struct as a new row for the current company. With PI_CanCommit True it runs in
    ''' its own transaction; otherwise it relies on one the caller has open. Returns 0, -100 for a
    ''' duplicate key, -115 for a lock conflict, or -255.
    ''' </summary>
    Public Function FncInsert(ByRef PI_Struct As gtypBnr, ByRef PI_CanCommit As Boolean,
                ByRef PO_ErrMsg As String) As Integer

        Dim bln_CallerBeginTrans As Boolean = False
        Dim iRtn As Com01Err
        Dim sqlStr As String
        Dim iRecordCount As Integer

        ' The result starts at -255, so the Exit Try path returns -255 and the Finally block sees
        ' a nonzero result and rolls back.
        FncInsert = -255

        Try

            PO_ErrMsg = ""

            '必要ならトランザクションの開始
            If PI_CanCommit Then
                ' A transaction is started only when this call is allowed to commit;
                ' bln_CallerBeginTrans records that this call started it, so only this call undoes
                ' it.
                iRtn = Me.m_Com01.BeginTrans
                If iRtn <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Return -255
                End If
                bln_CallerBeginTrans = True
            End If

            '各種ローカル変数の初期化
            sqlStr = ""
            sqlStr = "INSERT INTO M37_HAIHEN ("
            sqlStr &= " KAISYA_CD, "
            sqlStr &= " HAIHEN_CD, "
            sqlStr &= " HAIHEN_FL, "
            sqlStr &= " HAIHEN_NM, "
            sqlStr &= " TRK_YMD, "
            sqlStr &= " MNT_YMD, "
            sqlStr &= " INPMAN, "
            sqlStr &= " CNTER "
            sqlStr &= ") VALUES ("
            sqlStr &= "'" & FncSqlStr(gstrKaiCd) & "', "
            sqlStr &= "'" & FncSqlStr(PI_Struct.CD) & "', "
            sqlStr &= CType(PI_Struct.HAIHEN_FL, String) & ", "
            sqlStr &= "'" & FncSqlStr(PI_Struct.NM) & "', "
            '登録時刻（クライアント時刻⇒サーバー時刻）
            If PI_Struct.TRK_YMD <> "" Then
                sqlStr &= "'" & FncSqlStr(PI_Struct.TRK_YMD) & "', "
            Else
                ' An empty TRK_YMD means the value comes from gcnnMain.GetSvrTime rather than from
                ' the client clock; MNT_YMD below follows the same rule.
                sqlStr &= " '" & gcnnMain.GetSvrTime(False) & "', "
            End If
            '最終更新時刻（クライアント時刻⇒サーバー時刻）
            If PI_Struct.MNT_YMD <> "" Then
                sqlStr &= "'" & FncSqlStr(PI_Struct.MNT_YMD) & "', "
            Else
                sqlStr &= " '" & gcnnMain.GetSvrTime(False) & "', "
            End If
            sqlStr &= "'" & FncSqlStr(PI_Struct.INPMAN) & "', "
            ' A new row always starts with CNTER 0, whatever PI_Struct.CNTER holds; each update
            ' then adds 1.
            sqlStr &= "0 "
            sqlStr &= ") "

            iRtn = Me.m_Com01.RunSql(sqlStr, iRecordCount)

            ' Maps RunSql results to return codes: a primary-key clash gives -100, a lock conflict
            ' gives -115, 0 goes on to the commit, and any other code falls to Exit Try with the
            ' -255 result.
            Select Case iRtn
                Case Com01Err.PrKeyErr
                    PO_ErrMsg = "他の端末で同じ主キーをもつデータが登録されたため登録できませんでした。"
                    PO_ErrMsg &= "(配達返却区分マスタ　配達返却区分コード[" & PI_Struct.CD & "])"
                    Return -100
                Case Com01Err.LockErr
                    PO_ErrMsg = "他の端末で処理中のため、追加処理ができませんでした。"
                    PO_ErrMsg &= "(配達返却区分マスタ　配達返却区分コード[" & PI_Struct.CD & "])"
                    Return -115
                Case 0
                    '処理なし
                Case Else
                    '上記以外はエラー
                    PO_ErrMsg = "配達返却区分マスタの追加に失敗しました。"
                    PO_ErrMsg &= "(配達返却区分マスタ　配達返却区分コード[" & PI_Struct.CD & "])"
                    Exit Try
            End Select

            'コミット
            If PI_CanCommit Then
                Me.m_Com01.Commit()
                bln_CallerBeginTrans = False
            End If

            Return 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & sf.GetMethod().ReflectedType.ToString & ControlChars.CrLf _
                        & sf.GetMethod().Name
            Return -255
        Finally
            'トランザクションが開始されていればロールバック
            If FncInsert <> 0 And PI_CanCommit And bln_CallerBeginTrans Then
                ' The rollback happens only when the result is nonzero and this call opened the
                ' transaction. With PI_CanCommit False the caller's transaction is left for the
                ' caller to commit or roll back.
                Me.m_Com01.RollBack()
                bln_CallerBeginTrans = False
            End If
        End Try

    End Function

    ''' <summary>
    ''' Updates the name, MNT_YMD and INPMAN of one row and raises its counter. It first locks the
    ''' row and checks that CNTER still equals the value held in PI_Struct. Returns 0, the lock
    ''' result, -115, or -255.
    ''' </summary>
    Public Function FncUpdate(ByRef PI_Struct As gtypBnr, ByRef PI_CanCommit As Boolean,
            ByRef PO_ErrMsg As String) As Integer
        Dim bln_CallerBeginTrans As Boolean = False
        Dim iRtn As Com01Err
        Dim sqlStr As String
        Dim lngRet As Integer
        Dim iRecCount As Integer = 0

        FncUpdate = -255

        Try
            PO_ErrMsg = ""

            '必要ならトランザクションの開始
            If PI_CanCommit Then
                iRtn = Me.m_Com01.BeginTrans
                If iRtn <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Return -255
                End If
                bln_CallerBeginTrans = True
            End If

            '自レコードをロック
            lngRet = FncLockMyRec(PI_Struct.CD, PI_Struct.HAIHEN_FL, PO_ErrMsg, PI_Struct.CNTER)
            ' A nonzero lock result is passed straight back: -100 for a counter mismatch, -150 for
            ' a missing row, -255 otherwise. It is stored in FncUpdate, so the Finally block rolls
            ' back.
            If lngRet <> 0 Then
                FncUpdate = lngRet
                Exit Try
            End If

            'SQL文を作成して更新を実行
            sqlStr = ""
            sqlStr = "UPDATE M37_HAIHEN SET "
            sqlStr &= " HAIHEN_NM = '" & FncSqlStr(PI_Struct.NM) & "', "
            '更新時刻（MNT_YMDがBlank⇒サーバー時刻をセット、値あり⇒指定時刻をセット）
            If PI_Struct.MNT_YMD <> "" Then
                sqlStr &= " MNT_YMD = '" & FncSqlStr(PI_Struct.MNT_YMD) & "', "
            Else
                sqlStr &= " MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "',"
            End If
            sqlStr &= " INPMAN = '" & FncSqlStr(PI_Struct.INPMAN) & "', "
            ' Raising the counter makes any other copy read before this update fail its lock
            ' check. For example, if two screens both read CNTER 3, the first update makes it 4,
            ' and the second gets -100 because 4 is not 3.
            sqlStr &= " CNTER = (CNTER + 1) "
            sqlStr &= "WHERE "
            sqlStr &= " HAIHEN_CD = '" & FncSqlStr(PI_Struct.CD) & "' AND "
            sqlStr &= " HAIHEN_FL = " & CType(PI_Struct.HAIHEN_FL, String) & " AND "
            sqlStr &= " KAISYA_CD = '" & FncSqlStr(gstrKaiCd) & "' "

            iRtn = Me.m_Com01.RunSql(sqlStr, iRecCount)

            Select Case iRtn
                Case Com01Err.LockErr
                    PO_ErrMsg = "他の端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg &= "(配達返却区分マスタ　配達返却区分コード[" & PI_Struct.CD & "])"
                    Return -115
                Case 0
                    ' An update that touches anything other than exactly one row is a failure; the
                    ' result stays -255 and the transaction is rolled back.
                    If iRecCount <> 1 Then
                        '更新データ無し
                        PO_ErrMsg = "更新データがありませんでした。"
                        PO_ErrMsg &= "(配達返却区分マスタ　配達返却区分コード[" & PI_Struct.CD & "])"
                        Exit Try
                    End If
                Case Else
                    '上記以外はエラー
                    PO_ErrMsg = "配達返却区分マスタの更新に失敗しました。"
                    PO_ErrMsg &= "(配達返却区分マスタ　配達返却区分コード[" & PI_Struct.CD & "])"
                    Exit Try
            End Select

            If PI_CanCommit Then
                Me.m_Com01.Commit()
                bln_CallerBeginTrans = False
            End If

            Return 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & sf.GetMethod().ReflectedType.ToString & ControlChars.CrLf _
                        & sf.GetMethod().Name
            Return -255

        Finally
            'トランザクションが開始されていればロールバック
            If FncUpdate <> 0 And PI_CanCommit And bln_CallerBeginTrans Then
                Me.m_Com01.RollBack()
                bln_CallerBeginTrans = False
            End If
        End Try

    End Function

    ''' <summary>
    ''' Physically deletes one row by code and flag for the current company, after locking it. It
    ''' uses the same transaction and return-code scheme as FncUpdate.
    ''' </summary>
    Public Function FncDelete(PI_Cd As String, PI_HaihenFl As genmHaihenFl, ByRef PI_CanCommit As Boolean,
            ByRef PO_ErrMsg As String) As Integer
        Dim bln_CallerBeginTrans As Boolean = False
        Dim iRtn As Com01Err
        Dim sqlStr As String
        Dim lngRet As Integer
        Dim iRecCount As Integer

        FncDelete = -255

        Try

            PO_ErrMsg = ""

            '必要ならトランザクションの開始
            If PI_CanCommit Then
                iRtn = Me.m_Com01.BeginTrans
                If iRtn <> 0 Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Return -255
                End If
                bln_CallerBeginTrans = True
            End If

            '自レコードをロック
            lngRet = FncLockMyRec(PI_Cd, PI_HaihenFl, PO_ErrMsg)
            ' No counter is passed, so FncLockMyRec uses its default of -1 and checks only that
            ' the row exists and can be locked.
            If lngRet <> 0 Then
                FncDelete = lngRet
                Exit Try
            End If

            'SQL文を生成　物理削除
            sqlStr = ""
            sqlStr = "DELETE FROM M37_HAIHEN "
            sqlStr &= "WHERE "
            sqlStr &= " HAIHEN_CD = '" & FncSqlStr(PI_Cd) & "' AND "
            sqlStr &= " HAIHEN_FL = " & CType(PI_HaihenFl, String) & " AND "
            sqlStr &= " KAISYA_CD = '" & FncSqlStr(gstrKaiCd) & "' "

            iRtn = Me.m_Com01.RunSql(sqlStr, iRecCount)

            ' A zero result is accepted without checking iRecCount; the row's existence was
            ' already confirmed by the lock step inside the same call.
            Select Case iRtn
                Case Com01Err.LockErr
                    PO_ErrMsg = "他の端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg &= "(配達返却区分マスタ　配達返却区分コード[" & PI_Cd & "])"
                    Return -115
                Case 0
                    '処理なし
                Case Else
                    '上記以外はエラー
                    PO_ErrMsg = "配達返却区分マスタの更新に失敗しました。"
                    PO_ErrMsg &= "(配達返却区分マスタ　配達返却区分コード[" & PI_Cd & "])"
                    Exit Try
            End Select

            If PI_CanCommit Then
                Me.m_Com01.Commit()
                bln_CallerBeginTrans = False
            End If

            Return 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & sf.GetMethod().ReflectedType.ToString & ControlChars.CrLf _
                        & sf.GetMethod().Name
            Return -255

        Finally
            'トランザクションが開始されていればロールバック
            If FncDelete <> 0 And PI_CanCommit And bln_CallerBeginTrans Then
                Me.m_Com01.RollBack()
                bln_CallerBeginTrans = False
            End If
        End Try

    End Function


    ''' <summary>
    ''' Selects CNTER with UPDLOCK to hold the row for the rest of the enclosing transaction, which
    ''' is why the write methods open their transaction first. Returns 0 when locked, -100 on a
    ''' counter mismatch, -150 when the row is gone, and -255 on a lock conflict or other error.
    ''' </summary>
    Public Function FncLockMyRec(PI_Cd As String, PI_HaihenFl As genmHaihenFl, ByRef PO_ErrMsg As String,
            Optional PI_OldCnter As Integer = -1) As Integer

        Dim iRtn As Com01Def.Com01Err
        Dim sqlStr As String = ""
        Dim ds As DataSet = Nothing

        FncLockMyRec = -255

        Try
            PO_ErrMsg = ""

            '各種ローカル変数の初期化
            sqlStr = ""
            sqlStr = "SELECT CNTER FROM M37_HAIHEN WITH (UPDLOCK) "
            sqlStr &= "WHERE "
            sqlStr &= " HAIHEN_CD = '" & FncSqlStr(PI_Cd) & "' AND "
            sqlStr &= " HAIHEN_FL = " & CType(PI_HaihenFl, String) & " AND "
            sqlStr &= " KAISYA_CD = '" & FncSqlStr(gstrKaiCd) & "' "

            ds = New DataSet
            iRtn = Me.m_Com01.ExecuteAdapter(sqlStr, ds, "")
            ' A lock conflict is reported as -255 here, not -115 as in the insert, update and
            ' delete methods.
            If iRtn = Com01Def.Com01Err.LockErr Then
                'レコードが他の端末でロックされている
                'ロックエラー
                PO_ErrMsg = "他の端末で処理中のため更新できません。"
                PO_ErrMsg &= "(配達返却区分マスタ　配達返却区分コード[" & PI_Cd & "])"
                Return -255
            End If

            Select Case iRtn
                Case Com01Err.Ok
                    '排他チェック
                    If PI_OldCnter = -1 Then GoTo EXCLUSIVE_OK
                    ' The default PI_OldCnter of -1 skips the comparison; otherwise the stored
                    ' CNTER must equal the value the caller read earlier.
                    If CType(ds.Tables(0).Rows(0).Item("CNTER"), Integer) = PI_OldCnter Then GoTo EXCLUSIVE_OK
                    'カウンタが不一致
                    PO_ErrMsg = "他の端末から更新処理が行われています。"
                    PO_ErrMsg &= "(配達返却区分マスタ　配達返却区分コード[" & PI_Cd & "])"
                    Return -100
                Case Com01Err.Inv
                    '対象レコードなし
                    PO_ErrMsg = "他の端末により削除されています。"
                    PO_ErrMsg &= "(配達返却区分マスタ　配達返却区分コード[" & PI_Cd & "])"
                    Return -150
                Case Else
                    '上記以外はエラー
                    PO_ErrMsg = "配達返却区分マスタのロックに失敗しました。"
                    PO_ErrMsg &= "(配達返却区分マスタ　配達返却区分コード=" & PI_Cd & ")"
                    ' Exit Try leaves the initial -255 as the result.
                    Exit Try
            End Select

' Reached only by the two GoTo jumps on a successful check; ds is disposed here and set to
' Nothing, so the Finally block does not dispose it again.
EXCLUSIVE_OK:

            '終了
            ds.Dispose()
            ds = Nothing

            Return 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                        & sf.GetMethod().ReflectedType.ToString & ControlChars.CrLf _
                        & sf.GetMethod().Name
            Return -255

        Finally
            Try
                If ds Is Nothing Then
                Else
                    ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

#End Region

End Class
