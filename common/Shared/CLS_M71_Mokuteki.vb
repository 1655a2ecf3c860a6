''' <summary>
''' Reads and maintains rows of the M71_MOKUTEKI table for the company code in FK01.gstrKaiCd,
''' running every query and statement and controlling transactions through the Com01 instance given
''' to the constructor. The read methods build one SELECT in FncMakeSqlRead, then either copy rows
''' into gtypBnr structures through SetToStruct or leave them in the caller's DataSet. FncUpdate and
''' FncDelete call FncLockMyRec inside a transaction to take an update lock and compare the CNTER
''' counter, which FncInsert starts at 0 and FncUpdate raises by one per update. Before any of that,
''' FncDelete asks FncDeleteCheck whether three other tables still refer to the code. The database
''' methods catch exceptions and report integer codes with a text in PO_ErrMsg. They begin, commit
''' or roll back a transaction only when PI_CanCommit is True.
''' </summary>
Public Class CLS_M71_Mokuteki
    Const C_CLASS_NAME As String = "CLS_M71_Mokuteki"

    ''' <summary>
    ''' Set once by the constructor. With PI_CanCommit False, the write methods run inside whatever
    ''' transaction the caller has opened on this same instance.
    ''' </summary>
    Public m_Com01 As Com01

    '--------------------------------------------------------------------------------
    '　機能：コンストラクタ
    '　引数：PI_Com01    Com01のインスタンス
    '--------------------------------------------------------------------------------
    Public Sub New(ByRef PI_Com01 As Com01)

        ' The constructor fails at once with an exception, instead of letting the first query hit
        ' a null reference.
        If PI_Com01 Is Nothing Then
            Throw New Exception("CLS_M71_Mokuteki初期化エラー  PI_Com01がNothingです")
        End If
        m_Com01 = PI_Com01

    End Sub

    '--------------------------------------------------------------------------------
    '　機能：使用目的マスタから全ての使用目的を取得する
    '　引数：PO_DataList ... 取得したデータを格納するリスト(gtypBnrの)
    '　　　：PO_ErrMsg ... エラーメッセージ
    '　戻値：０　　　　　　　正常終了
    '　　　：-1以下          異常終了
    '--------------------------------------------------------------------------------
    Public Function GetMokuteki(ByRef PO_DataList As List(Of MstDef.gtypBnr), ByRef PO_ErrMsg As String) As Integer

        ' -255 is the general failure code: any exit that does not set intRtn, including a caught
        ' exception, returns it.
        Dim intRtn As Integer = -255
        Dim strSQL As String
        Dim Com01Err As Com01Def.Com01Err
        Dim objDs As DataSet = Nothing
        ' One structure is reused for every row. Because gtypBnr is a value type, List.Add stores
        ' a copy, so later rows do not overwrite earlier entries.
        Dim udtwk As MstDef.gtypBnr = New MstDef.gtypBnr

        Try
            PO_ErrMsg = ""
            ' A missing list is reported as -255 with a message rather than raising
            ' NullReferenceException.
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "使用目的データを設定するリストがNothingです"
                GoTo PROC_EXIT
            End If
            ' Clearing first means the list holds only this call's rows, and it stays empty if the
            ' read then fails.
            PO_DataList.Clear()

            '取得用SQL生成
            strSQL = ""
            ' An empty code drops the MOKUTEKI_CD condition, so every row of the current company
            ' comes back in code order.
            strSQL = FncMakeSqlRead("")

            '取得処理実行
            objDs = New DataSet
            Com01Err = m_Com01.ExecuteAdapter(strSQL, objDs, "")
            ' Any status below Ok counts as a read failure. Inv is tested only after this, so it
            ' must rank at or above Ok.
            If Com01Err < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "使用目的マスタの読み込みに失敗しました。"
                GoTo PROC_EXIT
            End If

            '検索結果チェック
            If Com01Err = Com01Def.Com01Err.Inv Then
                ' No rows returns 15 with an empty list and an empty message, so callers must not
                ' treat every non-zero result as an error.
                intRtn = 15
                objDs.Dispose()
                objDs = Nothing
                GoTo PROC_EXIT
            End If

            '取得データをリストへ移す
            With objDs.Tables(0)
                Dim intRecCount As Integer = .Rows.Count
                For ii As Integer = 0 To intRecCount - 1
                    SetToStruct(.Rows(ii), udtwk)
                    PO_DataList.Add(udtwk)
                Next ii
            End With

            '後処理
            objDs.Dispose()
            objDs = Nothing

            intRtn = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this class and
            ' method, not the place the exception was thrown (for example inside SetToStruct).
            Dim objTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        objTrace.GetMethod.ReflectedType.ToString & vbNewLine & _
                        objTrace.GetMethod.Name
        Finally
            Try
                ' This catches exits through the Catch, where the DataSet was never disposed. A
                ' GoTo out of the Try also passes through this Finally.
                If objDs IsNot Nothing Then objDs.Dispose()
            Catch exFinal As Exception
            End Try
        End Try

PROC_EXIT:
        Return intRtn

    End Function

    '--------------------------------------------------------------------------------
    '　機能：DataRowの内容を構造体にセットする
    '　引数：PI_DataRow ... 対象のDataRow
    '　　　：PO_Struct ... セット先の構造体
    '　戻値：なし
    '--------------------------------------------------------------------------------
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, ByRef PO_Struct As MstDef.gtypBnr)

        ' The structure is reset first, so fields the SELECT does not supply, such as KBN and the
        ' TAN_ fields, hold empty strings instead of values left from the previous row.
        PO_Struct.Initialize()
        With PI_DataRow
            PO_Struct.CD = .Item("MOKUTEKI_CD")
            PO_Struct.NM = .Item("MOKUTEKI_NM")
            ' Dates become text in a fixed yyyy/MM/dd HH:mm:ss form with invariant culture, so the
            ' result does not depend on the machine's regional settings. A null date makes CDate
            ' throw, which the calling method's Catch turns into -255.
            PO_Struct.TRK_YMD = CDate(.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.MNT_YMD = CDate(.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.INPMAN = .Item("INPMAN")
            ' INPMAN_RM is never null here, because the SELECT maps a missing M29_TANTO match to
            ' an empty string.
            PO_Struct.INPMAN_RM = .Item("INPMAN_RM")
            PO_Struct.CNTER = .Item("CNTER")
        End With

    End Sub

    '--------------------------------------------------------------------------------
    '　機能：使用目的マスタから全ての使用目的を取得する
    '　引数：PO_Ds ... 取得データを格納するDataSet
    '　　　：PI_TableNm ... DateSetに作成するデータテーブル名
    '　　　：PO_ErrMsg ... エラーメッセージ
    '　戻値：０　　　　　　　正常終了
    '　　　：-1以下          異常終了
    '--------------------------------------------------------------------------------
    Public Function GetMokuteki(ByRef PO_Ds As DataSet, ByRef PI_TableNm As String, ByRef PO_ErrMsg As String) As Integer

        ' Unlike the list overload, this one leaves the rows in the caller's DataSet under the
        ' table name PI_TableNm and never disposes it. The caller owns that DataSet, including
        ' anything written to it before a failure.
        Dim intRtn As Integer = -255
        Dim strSQL As String
        Dim Com01Err As Com01Def.Com01Err

        Try
            PO_ErrMsg = ""
            If PO_Ds Is Nothing Then
                PO_ErrMsg = "使用目的データを設定するDataSetがNothingです"
                GoTo PROC_EXIT
            End If

            '取得用SQL生成
            strSQL = ""
            strSQL = FncMakeSqlRead("")

            '取得処理実行
            Com01Err = m_Com01.ExecuteAdapter(strSQL, PO_Ds, PI_TableNm)
            If Com01Err < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "使用目的マスタの読み込みに失敗しました。"
                GoTo PROC_EXIT
            End If

            '検索結果チェック
            If Com01Err = Com01Def.Com01Err.Inv Then
                ' No rows gives 15, as in the list overload; the DataSet is left as ExecuteAdapter
                ' left it.
                intRtn = 15
                GoTo PROC_EXIT
            End If

            intRtn = 0

        Catch ex As Exception
            Dim objTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        objTrace.GetMethod.ReflectedType.ToString & vbNewLine & _
                        objTrace.GetMethod.Name
        End Try

PROC_EXIT:
        Return intRtn

    End Function

    '--------------------------------------------------------------------------------
    '　機能：SQL文字列リテラル用に単一引用符をエスケープする
    '　引数：PI_Str    対象文字列
    '　戻値：エスケープ後の文字列
    '--------------------------------------------------------------------------------
    Private Function FncSqlStr(ByVal PI_Str As String) As String

        ' Each single quote is doubled so a value stays inside its quoted SQL literal: A'B becomes
        ' A''B. Every caller-supplied or company value spliced into this class's SQL passes
        ' through here.
        Return Replace(PI_Str, "'", "''")

    End Function

    '--------------------------------------------------------------------------------
    '　機能：使用目的マスタから主キーで指定されたレコードを取得するSQLを作成する(ReadOnly)
    '　引数：PI_Cd    検索する使用目的コード
    '　戻値：取得用SQL
    '--------------------------------------------------------------------------------
    Private Function FncMakeSqlRead(ByVal PI_Cd As String) As String

        Dim strSQL As String = ""

        '条件指定のない項目にNullが設定されているデータが存在しない場合、TNT部分のJOINを
        'INNER JOINに変更すると処理を高速化できます

        strSQL = ""
        strSQL = "SELECT "
        strSQL &= " M71.MOKUTEKI_CD, "
        strSQL &= " M71.MOKUTEKI_NM, "
        strSQL &= " M71.TRK_YMD, "
        strSQL &= " M71.MNT_YMD, "
        strSQL &= " M71.INPMAN, "
        strSQL &= " M71.CNTER, "
        strSQL &= " IsNull(TNT.TAN_RM, '') AS INPMAN_RM "
        strSQL &= "FROM "
        strSQL &= " M71_MOKUTEKI AS M71 "
        ' The LEFT JOIN keeps M71 rows whose INPMAN has no M29_TANTO entry. The company test for
        ' TNT sits in the ON clause, so it limits only which M29_TANTO rows join and never removes
        ' M71 rows.
        strSQL &= "LEFT JOIN M29_TANTO AS TNT ON "
        strSQL &= " TNT.TAN_CD = M71.INPMAN AND "
        strSQL &= " TNT.KAISYA_CD = '" & FncSqlStr(FK01.gstrKaiCd) & "'"
        strSQL &= "WHERE "
        ' An empty PI_Cd drops the code test and selects the whole company. A code of 01 adds
        ' MOKUTEKI_CD = '01' AND ahead of the company test.
        If PI_Cd <> "" Then
            strSQL &= " M71.MOKUTEKI_CD = '" & FncSqlStr(PI_Cd) & "' AND "
        End If
        strSQL &= " M71.KAISYA_CD = '" & FncSqlStr(FK01.gstrKaiCd) & "' "
        ' Ordering by code fixes the order that the list overload of GetMokuteki keeps when it
        ' copies rows.
        strSQL &= "ORDER BY M71.MOKUTEKI_CD ASC "

        Return strSQL

    End Function


    '--------------------------------------------------------------------------------
    '　機能：使用目的マスタから主キーで指定されたレコードを取得する
    '　引数：PI_Cd    検索する使用目的コード
    '　　　：PO_Data  取得データを格納する構造体
    '　　　：PO_ErrMsg   エラーメッセージ
    '　戻値：０　　　　　　　正常終了
    '　　　：１５            該当データなし 
    '　　　：-1以下          異常終了
    '--------------------------------------------------------------------------------
    Public Function GetOneMokuteki(ByVal PI_Cd As String, ByRef PO_Data As MstDef.gtypBnr, ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer = -255
        Dim strSQL As String
        Dim Com01Err As Com01Def.Com01Err
        Dim objDs As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            '構造体の初期化
            PO_Data.Initialize()

            '取得用SQL生成
            strSQL = ""
            ' Passing the code narrows the shared SELECT to that code within the current company.
            ' The CNTER copied from the first row is the value FncUpdate later expects in
            ' PI_UpdStruct.CNTER.
            strSQL = FncMakeSqlRead(PI_Cd)

            '取得処理実行
            objDs = New DataSet
            Com01Err = m_Com01.ExecuteAdapter(strSQL, objDs, "")
            If Com01Err < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "使用目的マスタの読み込みに失敗しました。"
                GoTo PROC_EXIT
            End If

            '検索結果チェック
            If Com01Err = Com01Def.Com01Err.Inv Then
                ' Not found returns 15 and leaves PO_Data as Initialize left it, with empty
                ' strings and CNTER -1.
                intRtn = 15
                objDs.Dispose()
                objDs = Nothing
                GoTo PROC_EXIT
            End If

            '取得データを構造体へ移す
            SetToStruct(objDs.Tables(0).Rows(0), PO_Data)

            '後処理
            objDs.Dispose()
            objDs = Nothing
            intRtn = 0

        Catch ex As Exception
            Dim objTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        objTrace.GetMethod.ReflectedType.ToString & vbNewLine & _
                        objTrace.GetMethod.Name
        Finally
            Try
                If objDs IsNot Nothing Then objDs.Dispose()
            Catch exFinal As Exception
            End Try
        End Try

PROC_EXIT:
        Return intRtn

    End Function

    '--------------------------------------------------------------------------------
    '　機能：使用目的マスタに新規使用目的追加
    '　引数：PI_AddStruct         追加する使用目的
    '　　　：PI_CanCommit         True:Commit/Rollbakする
    '　　　：PO_ErrMsg  エラーメッセージ
    '　戻値：０　　　　　　　正常終了
    '　　　：-100            主キー重複
    '　　　：-115            ロックによるエラー
    '　　　：-1以下          異常終了
    '--------------------------------------------------------------------------------
    Public Function FncInsert(ByRef PI_AddStruct As MstDef.gtypBnr, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer = -255
        ' blnIsTrans records that this call opened a transaction. Finally therefore rolls back
        ' only a transaction this call owns, and only while it is still open.
        Dim blnIsTrans As Boolean = False
        Dim strSQL As String
        Dim Com01Err As Com01Def.Com01Err

        Try
            PO_ErrMsg = ""

            ' With PI_CanCommit False, nothing here begins, commits or rolls back; the insert
            ' joins the caller's transaction.
            If PI_CanCommit = True Then
                Com01Err = m_Com01.BeginTrans
                If Com01Err <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    GoTo PROC_EXIT
                End If
                blnIsTrans = True
            End If

            '追加用SQL生成
            strSQL = ""
            strSQL = "INSERT INTO M71_MOKUTEKI ("
            strSQL &= " KAISYA_CD, "
            strSQL &= " MOKUTEKI_CD, "
            strSQL &= " MOKUTEKI_NM, "
            strSQL &= " TRK_YMD, "
            strSQL &= " MNT_YMD, "
            strSQL &= " INPMAN, "
            strSQL &= " CNTER "
            strSQL &= ") VALUES ("
            strSQL &= "'" & FncSqlStr(FK01.gstrKaiCd) & "', "
            strSQL &= "'" & FncSqlStr(PI_AddStruct.CD) & "', "
            ' The N prefix makes the name a Unicode literal, so characters outside the server code
            ' page are kept.
            strSQL &= "N'" & FncSqlStr(PI_AddStruct.NM) & "', "
            ' An empty date string is replaced by the server time from FK01.gcnnMain, so callers
            ' may leave TRK_YMD and MNT_YMD empty. A non-empty string is sent as given and must be
            ' a form the database accepts as a date.
            If PI_AddStruct.TRK_YMD <> "" Then
                strSQL &= "'" & FncSqlStr(PI_AddStruct.TRK_YMD) & "', "
            Else
                strSQL &= " '" & FK01.gcnnMain.GetSvrTime(False) & "', "
            End If
            If PI_AddStruct.MNT_YMD <> "" Then
                strSQL &= "'" & FncSqlStr(PI_AddStruct.MNT_YMD) & "', "
            Else
                strSQL &= " '" & FK01.gcnnMain.GetSvrTime(False) & "', "
            End If
            strSQL &= "'" & FncSqlStr(PI_AddStruct.INPMAN) & "', "
            ' CNTER is not taken from PI_AddStruct: every new row starts at 0.
            strSQL &= "0 "
            strSQL &= ") "

            '登録処理実行
            Com01Err = m_Com01.RunSql(strSQL, 0)
            ' A duplicate key maps to -100 and a lock failure to -115. Any other non-Ok status
            ' leaves -255, and Finally rolls back.
            Select Case Com01Err
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                    PO_ErrMsg &= "(使用目的マスタ　使用目的コード[" & PI_AddStruct.CD & "])"
                    intRtn = -100
                    GoTo PROC_EXIT
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                    PO_ErrMsg &= "(使用目的マスタ　使用目的コード[" & PI_AddStruct.CD & "])"
                    intRtn = -115
                    GoTo PROC_EXIT
                Case Com01Def.Com01Err.Ok
                    '追加成功
                Case Else
                    PO_ErrMsg = "使用目的マスタの追加に失敗しました。"
                    PO_ErrMsg &= "(使用目的マスタ　使用目的コード[" & PI_AddStruct.CD & "])"
                    GoTo PROC_EXIT
            End Select

            '後処理
            If PI_CanCommit = True Then
                ' Clearing the flag after Commit stops Finally from rolling back a finished
                ' transaction.
                m_Com01.Commit()
                blnIsTrans = False
            End If
            intRtn = 0

        Catch ex As Exception
            Dim objTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        objTrace.GetMethod.ReflectedType.ToString & vbNewLine & _
                        objTrace.GetMethod.Name
        Finally
            ' This runs on every exit, including the GoTo jumps, which all leave intRtn non-zero.
            ' So a transaction opened here is rolled back whenever the call did not reach 0.
            If intRtn <> 0 And PI_CanCommit = True And blnIsTrans = True Then
                m_Com01.RollBack()
                blnIsTrans = False
            End If
        End Try

PROC_EXIT:
        Return intRtn

    End Function

    '--------------------------------------------------------------------------------
    '　機能：使用目的マスタの更新
    '　引数：PI_UpdStruct         更新情報
    '　　　：PI_CanCommit         True:Commit/Rollbakする
    '　　　：PO_ErrMsg  エラーメッセージ
    '　戻値：０　　　　　　　正常終了
    '　　　：-115            ロックによるエラー
    '　　　：-1以下          異常終了
    '--------------------------------------------------------------------------------
    Public Function FncUpdate(ByRef PI_UpdStruct As MstDef.gtypBnr, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer = -255
        Dim blnIsTrans As Boolean = False
        Dim strSQL As String
        Dim Com01Err As Com01Def.Com01Err
        Dim intWrkExit As Integer
        Dim intUpdCnt As Integer

        Try
            PO_ErrMsg = ""

            If PI_CanCommit = True Then
                Com01Err = m_Com01.BeginTrans
                If Com01Err <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    GoTo PROC_EXIT
                End If
                blnIsTrans = True
            End If

            '重複チェック
            intWrkExit = FncLockMyRec(PI_UpdStruct.CD, PO_ErrMsg, PI_UpdStruct.CNTER)
            ' The lock and counter check follow BeginTrans because the update lock lasts until the
            ' transaction ends. A counter changed since the caller's read gives -100, a vanished
            ' row -150, and a lock conflict -115.
            If intWrkExit <> 0 Then
                intRtn = intWrkExit
                GoTo PROC_EXIT
            End If

            '更新用SQL生成
            strSQL = ""
            strSQL = "UPDATE M71_MOKUTEKI SET "
            strSQL &= " MOKUTEKI_NM = N'" & FncSqlStr(PI_UpdStruct.NM) & "', "
            ' MNT_YMD falls back to server time when empty. TRK_YMD is never written here, so the
            ' row keeps its original value.
            If PI_UpdStruct.MNT_YMD <> "" Then
                strSQL = strSQL & " MNT_YMD = '" & FncSqlStr(PI_UpdStruct.MNT_YMD) & "', "
            Else
                strSQL = strSQL & " MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',"
            End If
            strSQL &= " INPMAN = '" & FncSqlStr(PI_UpdStruct.INPMAN) & "', "
            ' Raising CNTER on each update is what lets FncLockMyRec see concurrent changes. A row
            ' read with CNTER 3 is written back as 4, so a second editor still holding 3 gets
            ' -100.
            strSQL &= " CNTER = (CNTER + 1) "
            strSQL &= "WHERE "
            strSQL &= " MOKUTEKI_CD = '" & FncSqlStr(PI_UpdStruct.CD) & "' AND "
            strSQL &= " KAISYA_CD = '" & FncSqlStr(FK01.gstrKaiCd) & "' "
            Com01Err = m_Com01.RunSql(strSQL, intUpdCnt)
            Select Case Com01Err
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg &= "(使用目的マスタ　使用目的コード[" & PI_UpdStruct.CD & "])"
                    intRtn = -115
                    GoTo PROC_EXIT
                Case Com01Def.Com01Err.Ok
                    '更新成功
                    If intUpdCnt <> 1 Then
                        PO_ErrMsg = "更新データがありませんでした。"
                        PO_ErrMsg &= "(使用目的マスタ　使用目的コード[" & PI_UpdStruct.CD & "])"
                        GoTo PROC_EXIT
                    End If
                Case Else
                    PO_ErrMsg = "使用目的マスタの更新に失敗しました。"
                    PO_ErrMsg &= "(使用目的マスタ　使用目的コード[" & PI_UpdStruct.CD & "])"
                    GoTo PROC_EXIT
            End Select

            '後処理
            If PI_CanCommit = True Then
                m_Com01.Commit()
                blnIsTrans = False
            End If
            intRtn = 0

        Catch ex As Exception
            Dim objTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        objTrace.GetMethod.ReflectedType.ToString & vbNewLine & _
                        objTrace.GetMethod.Name
        Finally
            If intRtn <> 0 And PI_CanCommit = True And blnIsTrans = True Then
                m_Com01.RollBack()
                blnIsTrans = False
            End If
        End Try

PROC_EXIT:
        Return intRtn

    End Function

    '--------------------------------------------------------------------------------
    '　機能：使用目的マスタの削除
    '　引数：PI_Cd                削除する使用目的コード
    '　　　：PI_CanCommit         True:Commit/Rollbakする
    '　　　：PO_ErrMsg		    エラーメッセージ
    '　戻値：０　　　　　　　正常終了
    '　　　：-105            他画面で使用中
    '　　　：-115            ロックによるエラー
    '　　　：-1以下          異常終了
    '--------------------------------------------------------------------------------
    Public Function FncDelete(ByVal PI_Cd As String, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer = -255
        Dim blnIsTrans As Boolean = False
        Dim strSQL As String
        Dim Com01Err As Com01Def.Com01Err
        Dim intWrkExit As Integer
        Dim intDelCheck As Integer

        Try
            PO_ErrMsg = ""

            '削除前チェック
            intDelCheck = FncDeleteCheck(PI_Cd, PO_ErrMsg)
            ' A negative check result already carries its message and returns -255. A result of 15
            ' means another table still uses the code and becomes -105.
            If intDelCheck < 0 Then
                GoTo PROC_EXIT
            End If
            If intDelCheck = 15 Then
                intRtn = -105
                GoTo PROC_EXIT
            End If

            '排他制御付きトランザクション開始
            If PI_CanCommit = True Then
                Com01Err = m_Com01.BeginTrans
                If Com01Err <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    GoTo PROC_EXIT
                End If
                blnIsTrans = True
            End If

            '他端末排他制御
            intWrkExit = FncLockMyRec(PI_Cd, PO_ErrMsg, -1)
            ' The lock is taken with -1, so no counter comparison is made. The delete needs only
            ' the update lock and proof the row still exists; a missing row gives -150.
            If intWrkExit <> 0 Then
                intRtn = intWrkExit
                GoTo PROC_EXIT
            End If

            '削除処理実行SQL生成
            strSQL = ""
            strSQL = "DELETE FROM M71_MOKUTEKI "
            strSQL &= "WHERE "
            strSQL &= " MOKUTEKI_CD = '" & FncSqlStr(PI_Cd) & "' AND "
            strSQL &= " KAISYA_CD = '" & FncSqlStr(FK01.gstrKaiCd) & "' "
            ' The deleted row count is not read; the lock just taken has already found the row.
            Com01Err = m_Com01.RunSql(strSQL, 0)
            Select Case Com01Err
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg &= "(使用目的マスタ　使用目的コード[" & PI_Cd & "])"
                    intRtn = -115
                    GoTo PROC_EXIT
                Case Com01Def.Com01Err.Ok
                    '削除成功
                Case Else
                    PO_ErrMsg = "使用目的マスタの更新に失敗しました。"
                    PO_ErrMsg &= "(使用目的マスタ　使用目的コード[" & PI_Cd & "])"
                    GoTo PROC_EXIT
            End Select

            '後処理
            If PI_CanCommit = True Then
                m_Com01.Commit()
                blnIsTrans = False
            End If
            intRtn = 0

        Catch ex As Exception
            Dim objTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        objTrace.GetMethod.ReflectedType.ToString & vbNewLine & _
                        objTrace.GetMethod.Name
        Finally
            If intRtn <> 0 And PI_CanCommit = True And blnIsTrans = True Then
                m_Com01.RollBack()
                blnIsTrans = False
            End If
        End Try

PROC_EXIT:
        Return intRtn

    End Function

    '--------------------------------------------------------------------------------
    '　機能：他端末からの同時更新/削除時の排他制御 TRANCの状態で実行すること
    '　引数：PI_Cd  対象の使用目的コード
    '　　　：PO_ErrMsg	エラーメッセージ
    '　　　：PI_OldCnter	更新の場合、更新前に取得したカウンタ 削除時は指定しない
    '　戻値：０　　　　　　　正常終了
    '　　　：-100　　　　　　更新時、他で更新された
    '　　　：-115            他で処理中
    '　　　：-150            他で削除された
    '　　　：-1以下          異常終了
    '--------------------------------------------------------------------------------
    Public Function FncLockMyRec(ByVal PI_Cd As String, ByRef PO_ErrMsg As String, Optional ByVal PI_OldCnter As Integer = -1) As Integer

        Dim intRtn As Integer = -255
        Dim strSQL As String
        Dim Com01Err As Com01Def.Com01Err
        Dim objDs As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            'ロックSQL作成
            strSQL = ""
            ' WITH (UPDLOCK) makes SQL Server keep an update lock on the selected row until the
            ' surrounding transaction ends. Another caller locking the same code then waits or
            ' gets LockErr until commit or rollback. Outside a transaction, the lock ends with the
            ' statement.
            strSQL = "SELECT CNTER FROM M71_MOKUTEKI WITH (UPDLOCK) "
            strSQL &= "WHERE "
            strSQL &= " MOKUTEKI_CD = '" & FncSqlStr(PI_Cd) & "' AND "
            strSQL &= " KAISYA_CD = '" & FncSqlStr(FK01.gstrKaiCd) & "' "

            '取得処理実行
            objDs = New DataSet
            Com01Err = m_Com01.ExecuteAdapter(strSQL, objDs, "")
            Select Case Com01Err
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                    PO_ErrMsg &= "(使用目的マスタ　使用目的コード[" & PI_Cd & "])"
                    intRtn = -115
                    GoTo PROC_EXIT
                Case Com01Def.Com01Err.Ok
                    '取得成功
                    If PI_OldCnter <> -1 Then
                        ' For example, the caller read CNTER 3 and another update since made it 4.
                        ' Since 4 <> 3, the call returns -100.
                        If CInt(objDs.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter Then
                            '他で更新されている
                            PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
                            PO_ErrMsg &= "(使用目的マスタ　使用目的コード[" & PI_Cd & "])"
                            intRtn = -100
                            GoTo PROC_EXIT
                        End If
                    End If
                ' Inv here means no row matched. It is reported as -150 because the caller
                ' expected the row to exist.
                Case Com01Def.Com01Err.Inv
                    '該当レコードなし
                    PO_ErrMsg = "他の端末または他の処理により削除されています。"
                    PO_ErrMsg &= "(使用目的マスタ　使用目的コード[" & PI_Cd & "])"
                    intRtn = -150
                    GoTo PROC_EXIT
                Case Else
                    PO_ErrMsg = "使用目的マスタのロックに失敗しました。"
                    PO_ErrMsg &= "(使用目的マスタ　使用目的コード[" & PI_Cd & "])"
                    GoTo PROC_EXIT
            End Select

            '後処理
            objDs.Dispose()
            objDs = Nothing
            intRtn = 0

        Catch ex As Exception
            Dim objTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        objTrace.GetMethod.ReflectedType.ToString & vbNewLine & _
                        objTrace.GetMethod.Name
        Finally
            Try
                If objDs IsNot Nothing Then objDs.Dispose()
            Catch exFinal As Exception
            End Try
        End Try

PROC_EXIT:
        Return intRtn

    End Function

    '--------------------------------------------------------------------------------
    '　機能：他画面で使用中の使用目的コードは使用できない
    '　引数：PI_DelCd 削除する対象の使用目的コード
    '　　　：PO_ErrMsg		エラーメッセージ
    '　戻値：０　　　　　　　存在しない
    '　　　：１５            使用されている
    '　　　：-1以下          異常終了
    '--------------------------------------------------------------------------------
    Public Function FncDeleteCheck(ByVal PI_DelCd As String, ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer = -255
        Dim strSQL As String
        Dim Com01Err As Com01Def.Com01Err
        Dim objDs As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            '他マスキー項目（in CheckProc.incで同じ項目を宣言すること 2012/06/27）
            Dim strTblNm As String = ""
            Dim strMsg As String = ""
            Dim strCdName As String = "MOKUTEKI_CD"
            Dim iCheckTblCnt As Integer

            ' The loop checks D01_MIT_HD, D06_JYU_HD and D11_URI_HD in that order and stops at the
            ' first table that holds the code for the current company.
            For iCheckTblCnt = 0 To 2
                Select Case iCheckTblCnt
                    Case 0
                        strTblNm = "D01_MIT_HD"
                        strMsg = "見積データ"
                    Case 1
                        strTblNm = "D06_JYU_HD"
                        strMsg = "受注データ"
                    Case 2
                        strTblNm = "D11_URI_HD"
                        strMsg = "売上データ"
                    Case Is > 2
                        Exit For
                End Select


                '使用チェックSQL生成
                strSQL = ""
                ' Only whether a row exists matters; the selected column is never read.
                strSQL = "SELECT " & strCdName & " FROM " & strTblNm & " WHERE " & strCdName & " = '" & FncSqlStr(PI_DelCd) & "' "
                strSQL = strSQL & " AND KAISYA_CD = '" & FncSqlStr(FK01.gstrKaiCd) & "' "
                '検索処理実行
                objDs = New DataSet
                Com01Err = m_Com01.ExecuteAdapter(strSQL, objDs, "")
                ' Here Ok means at least one referring row, giving 15. Inv means none, so the loop
                ' moves to the next table. Any other status returns -255.
                If Com01Err = Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "この使用目的は" & strMsg & "で使用されているため削除できません(使用目的コード[" & PI_DelCd & "])"
                    intRtn = 15
                    GoTo PROC_EXIT
                ElseIf Com01Err <> Com01Def.Com01Err.Inv Then
                    PO_ErrMsg = strMsg & "での使用チェックに失敗しました(使用目的コード[" & PI_DelCd & "])"
                    GoTo PROC_EXIT
                End If
                objDs.Dispose()
            Next

            ' 0 means none of the three tables uses the code.
            intRtn = 0

        Catch ex As Exception
            Dim objTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        objTrace.GetMethod.ReflectedType.ToString & vbNewLine & _
                        objTrace.GetMethod.Name
        End Try

PROC_EXIT:
        Return intRtn

    End Function


End Class
