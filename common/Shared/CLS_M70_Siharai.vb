' Reads and maintains rows of the M70_SIHARAI master table, always limited to the company code in
' FK01.gstrKaiCd, with all database work sent through the Com01 instance given to the constructor.
' Both GetSiharai overloads and GetOneSiharai share the SELECT built by FncMakeSqlRead, and the
' row-based readers map each row with SetToStruct. FncInsert, FncUpdate and FncDelete either open
' and close their own transaction or leave that to the caller. FncUpdate and FncDelete first take
' a row lock through FncLockMyRec, and FncDelete first runs FncDeleteCheck against three header
' tables. Public functions return an integer result code and put their message in PO_ErrMsg.
Option Strict On
Option Explicit On

Imports System.Diagnostics

Public Class CLS_M70_Siharai
  '支払方法マスタ操作クラス

#Region "メンバー定数の宣言"
  Private Const C_CLASS_NAME As String = "CLS_M70_Siharai"      'クラス名
#End Region

#Region "メンバー変数の宣言"
  ''' <summary>
  ''' Every method uses this one instance, so a transaction begun in FncUpdate or FncDelete also
  ''' covers the lock SELECT and the data statement sent through it afterwards.
  ''' </summary>
  Public m_Com01 As Com01                                       'FKCom01クラス
#End Region

#Region "支払方法マスタ操作クラスの初期設定を行う"
  '   M 0.3 : 初期設定
  '       1 : PI_Com01      I/ /     : FKCom01クラス
  Public Sub New(ByRef PI_Com01 As Com01)

    ' Failing here lets the later methods call m_Com01 without a Nothing check.
    If PI_Com01 Is Nothing Then
      Throw New Exception("CLS_M70_Siharai初期化エラー  PI_Com01がNothingです")
    End If

    m_Com01 = PI_Com01
  End Sub
#End Region

#Region "支払方法マスタの全データを読み込む、構造体を使用した場合の関数"
  '   M 1.1 : 全データ読み込み    1
  '       1 : PO_DataList   I/ /   : 支払方法データを設定するリスト
  Public Function GetSiharai(ByRef PO_DataList As List(Of MstDef.gtypBnr),
                             ByRef PO_ErrMsg As String) As Integer
    '       1 : FKComn           :処理結果 = 0:成功 / -255:失敗 / 15:該当データなし
    Dim L_Com_Err As Com01Def.Com01Err                          'Com01のエラー番号
    Dim L_Sql As String                                         'SQL文
    Dim L_Ds As DataSet = Nothing                               'データセット
    ' The same variable is refilled for every row, and SetToStruct calls Initialize before it
    ' assigns the fields.
    Dim L_Struct As New MstDef.gtypBnr                          '支払方法データの構造体

    ' The result defaults to -255 and only changes to 15 or 0 on the paths below, so every early
    ' exit and every caught exception reports -255.
    GetSiharai = -255

    Try
      PO_ErrMsg = ""

      If PO_DataList Is Nothing Then
        PO_ErrMsg = "支払方法データを設定するリストがNothingです"
        Exit Function
      End If

      ' The list is cleared only after the Nothing check, so on 0 or 15 it holds only the rows
      ' read by this call.
      PO_DataList.Clear()

      L_Sql = ""
      'SQL文の編集
      L_Sql = FncMakeSqlRead("")

      '支払方法データの読込み
      L_Ds = New DataSet
      ' An empty table name is passed, and the rows are then read back from Tables(0).
      L_Com_Err = m_Com01.ExecuteAdapter(L_Sql, L_Ds, "")

      ' Codes below Ok are failures, and Inv is the no-rows case, which returns 15 with the list
      ' left empty.
      If L_Com_Err < Com01Def.Com01Err.Ok Then
        PO_ErrMsg = "支払方法マスタの読み込みに失敗しました。"
        Exit Function
      ElseIf L_Com_Err = Com01Def.Com01Err.Inv Then
        GetSiharai = 15 'データなし
        L_Ds.Dispose()
        L_Ds = Nothing
        Exit Function
      End If

      '支払方法マスタから読込んだデータリストを構造体に格納する
      For L_IntLoop As Integer = 0 To L_Ds.Tables(0).Rows.Count - 1
        ' Rows come back in ascending SIHARAI_CD order because of the ORDER BY, so the list keeps
        ' that order.
        Call SetToStruct(L_Ds.Tables(0).Rows(L_IntLoop), L_Struct)
        PO_DataList.Add(L_Struct)
      Next

      L_Ds.Dispose()
      L_Ds = Nothing

      '処理終了
      GetSiharai = 0

    Catch ex As Exception
      '例外が発生した時の処理
      Dim scPrm As StackFrame = New StackTrace().GetFrame(0)
      ' GetFrame(0) of a new StackTrace is this method, so the message ends with the declaring
      ' type and the method name, and the result stays -255.
      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & scPrm.GetMethod.ReflectedType.ToString & vbCrLf _
                & scPrm.GetMethod.Name

    Finally
      ' The inner Try stops a Dispose failure from replacing the result or message set above.
      Try
        If Not L_Ds Is Nothing Then
          L_Ds.Dispose()
        End If
      Catch ex As Exception
        '処理なし
      End Try
    End Try
  End Function

  '   M 1.1.1 : レコード＞構造体に格納    1
  '       1 : PI_DataRow    I/ /       : レコードデータ
  '       2 : PO_Struct     I/ / (項目):
  Private Sub SetToStruct(ByRef PI_DataRow As DataRow,
                          ByRef PO_Struct As MstDef.gtypBnr)

    ' Each field below goes through CStr, CDate or CInt, so a DBNull in any of these columns
    ' throws, and the caller's Catch turns that into -255.
    PO_Struct.Initialize()

    With PI_DataRow
      PO_Struct.CD = CStr(.Item("SIHARAI_CD"))

      PO_Struct.NM = CStr(.Item("SIHARAI_NM"))

      ' Both dates use a fixed pattern with a four-digit year, slash separators and 24-hour time,
      ' in the invariant culture, so the text does not depend on regional settings. FncInsert and
      ' FncUpdate write these strings back as they are when they are not empty.
      PO_Struct.TRK_YMD = CDate(.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)

      PO_Struct.MNT_YMD = CDate(.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)

      PO_Struct.INPMAN = CStr(.Item("INPMAN"))
      ' INPMAN_RM comes from the LEFT JOIN through IsNull, so it is an empty string, not DBNull,
      ' when INPMAN matches no M29_TANTO row.
      PO_Struct.INPMAN_RM = CStr(.Item("INPMAN_RM"))

      ' CNTER is the counter that FncUpdate later passes to FncLockMyRec to detect changes made by
      ' others.
      PO_Struct.CNTER = CInt(.Item("CNTER"))
    End With

  End Sub
#End Region

#Region "支払方法マスタの全データを読み込む、データセットを使用する場合の関数"
  '   M 1.2 : 全データ読み込み    2
  '       1 : PO_ds          I/0/   : 支払方法データを設定するデータセット
  '       2 : PI_TableNm     I/ /   : 読込設定先テーブル名
  Public Function GetSiharai(ByRef PO_Ds As DataSet,
                             ByRef PI_TableNm As String,
                             ByRef PO_ErrMsg As String) As Integer
    '       1 : FKComn           :処理結果 = 0:成功 / -255:失敗 / 15:該当データなし
    Dim L_Com_Err As Com01Def.Com01Err                          'Com01のエラー番号
    Dim L_Sql As String                                         'SQL文

    GetSiharai = -255

    Try
      PO_ErrMsg = ""

      ' The caller owns this DataSet: this method does not clear it or dispose it.
      If PO_Ds Is Nothing Then
        PO_ErrMsg = "支払方法データを設定するDataSetがNothingです"
        Exit Function
      End If

      L_Sql = ""
      'SQL文の編集
      L_Sql = FncMakeSqlRead("")

      '支払方法データの読込み
      L_Com_Err = m_Com01.ExecuteAdapter(L_Sql, PO_Ds, PI_TableNm)

      ' The caller's table name goes straight to ExecuteAdapter. Below Ok returns -255 and Inv
      ' returns 15, and this method removes nothing that may already have been loaded.
      If L_Com_Err < Com01Def.Com01Err.Ok Then
        PO_ErrMsg = "支払方法マスタの読み込みに失敗しました。"
        Exit Function
      ElseIf L_Com_Err = Com01Def.Com01Err.Inv Then
        GetSiharai = 15 'データなし
        Exit Function
      End If

      '処理終了
      GetSiharai = 0

    Catch ex As Exception
      '例外が発生した時の処理
      Dim scPrm As StackFrame = New StackTrace().GetFrame(0)
      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & scPrm.GetMethod.ReflectedType.ToString & vbCrLf _
                & scPrm.GetMethod.Name
    End Try
  End Function

#End Region

#Region " 条件に該当する支払方法名及び支払方法区分を返す関数"
  '   M 1.3 : SQL文作成
  '       1 : PI_Cd         I/ /   : 支払方法コード（指定された場合はコードが一致するものを返す）
  Private Function FncMakeSqlRead(ByVal PI_Cd As String) As String

    ' Example: when PI_Cd is empty, the WHERE holds only the company condition, so every code for
    ' the company comes back in ascending order. When PI_Cd is A1, the clause SIHARAI_CD = 'A1'
    ' AND is placed before the company condition.
    Dim L_Sql As String = ""

    L_Sql = ""
    L_Sql = "SELECT "
    L_Sql &= " M70.SIHARAI_CD, "
    L_Sql &= " M70.SIHARAI_NM, "
    L_Sql &= " M70.TRK_YMD, "
    L_Sql &= " M70.MNT_YMD, "
    L_Sql &= " M70.INPMAN, "
    L_Sql &= " M70.CNTER, "
    L_Sql &= " IsNull(TNT.TAN_RM, '') AS INPMAN_RM "
    L_Sql &= "FROM "
    L_Sql &= " M70_SIHARAI AS M70 "
    ' The joined M29_TANTO rows are also filtered by company code, so an INPMAN value found only
    ' under another company gives an empty INPMAN_RM.
    L_Sql &= "LEFT JOIN M29_TANTO AS TNT ON "
    L_Sql &= " TNT.TAN_CD = M70.INPMAN AND "
    L_Sql &= " TNT.KAISYA_CD = '" & FK01.gstrKaiCd & "'"
    L_Sql &= "WHERE "

    ' The code filter goes before the company condition, so its trailing AND always has a
    ' condition after it.
    If Not PI_Cd = "" Then
      L_Sql &= " M70.SIHARAI_CD = '" & FncSqlStr(PI_Cd) & "' AND "
    End If

    L_Sql &= " M70.KAISYA_CD = '" & FK01.gstrKaiCd & "' "
    L_Sql &= "ORDER BY M70.SIHARAI_CD ASC "

    Return L_Sql                       'SQL文

  End Function

  '   SQL文の文字列値編集（単一引用符のエスケープ）
  '       1 : PI_Str        I/ /   : 編集する値
  Private Function FncSqlStr(ByVal PI_Str As String) As String
    ' Doubles every single quote so the value can sit inside a quoted SQL literal; for example A'B
    ' becomes A''B. Every parameter or structure value placed in this class's SQL passes through
    ' here.
    Return Replace(PI_Str, "'", "''")
  End Function
#End Region

#Region " 条件に該当するデータを構造体に読み込む関数"
  '   M 1.4 : 1件読み込み                                                1
  '       1 : PI_Cd      I/ /        : 支払方法コード（指定された場合はコードが一致するものを返す）
  '       2 : PO_Data    I/ /(構造体): 読み込んだ支払方法データを返す構造体
  Public Function GetOneSiharai(ByVal PI_Cd As String,
                                ByRef PO_Data As MstDef.gtypBnr,
                                ByRef PO_ErrMsg As String) As Integer
    '       1 : FKComn           :処理結果 = 0:成功 / -255:失敗 / 15:該当データなし
    Dim L_Com_Err As Com01Def.Com01Err                          'Com01のエラー番号
    Dim L_Sql As String                                         'SQL文
    Dim L_Ds As DataSet = Nothing                               'データセット

    '初期化
    GetOneSiharai = -255

    Try
      PO_ErrMsg = ""

      ' The output is reset first, so on 15 or a failure before the row is mapped, the caller gets
      ' an initialized structure and not old data.
      PO_Data.Initialize()

      L_Sql = ""
      '該当コードのSQL文を編集
      L_Sql = FncMakeSqlRead(PI_Cd)

      '支払方法データの読込み
      L_Ds = New DataSet
      ' With an empty PI_Cd the code filter is dropped, and Rows(0) below is then the lowest
      ' SIHARAI_CD for the company.
      L_Com_Err = m_Com01.ExecuteAdapter(L_Sql, L_Ds, "")

      ' Negative codes are failures and Inv means no row, which returns 15. Any other code goes on
      ' to read Rows(0).
      If L_Com_Err < 0 Then
        PO_ErrMsg = "支払方法マスタの読み込みに失敗しました。"
        Exit Function
      ElseIf L_Com_Err = Com01Def.Com01Err.Inv Then
        GetOneSiharai = 15 'データなし
        L_Ds.Dispose()
        L_Ds = Nothing
        Exit Function
      End If

      '支払方法マスタから読込んだデータを構造体に格納する
      SetToStruct(L_Ds.Tables(0).Rows(0), PO_Data)

      ' Only the first row is mapped, and any further rows are ignored. Disposing the DataSet and
      ' clearing the variable here leaves nothing for the Finally block to do.
      L_Ds.Dispose()
      L_Ds = Nothing

      '処理終了
      GetOneSiharai = 0

    Catch ex As Exception
      '例外が発生した時の処理
      Dim scPrm As StackFrame = New StackTrace().GetFrame(0)
      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & scPrm.GetMethod.ReflectedType.ToString & vbCrLf _
                & scPrm.GetMethod.Name

    Finally
      Try
        If Not L_Ds Is Nothing Then
          L_Ds.Dispose()
        End If
      Catch ex As Exception
        '処理なし
      End Try
    End Try
  End Function
#End Region

#Region "支払方法マスタに1件追加する関数"
  '   M 1.5 : 1件追加                                                  A-1
  '       1 : PI_AddStruct  I/ /(構造体): 追加内容の構造体
  '       2 : PI_CanCommit  I/ /        : Commit Rollbackを行うかのフラグ（Commit Rollbackを行う:True  呼び出し元で行う:False）
  '       3 : PO_ErrMsg     I/ /      : エラーメッセージ
  '      RT :                        : 0=正常終了， = 0 以外はエラー
  Public Function FncInsert(ByRef PI_AddStruct As MstDef.gtypBnr,
                            ByRef PI_CanCommit As Boolean,
                            ByRef PO_ErrMsg As String) As Integer

    '      1 : FKComn型    :正常終了
    '                      :<0=FKComnエラー番号 / SQLエラー番号
    Dim L_Com_Err As Com01Def.Com01Err                          ' Com01のエラー番号
    Dim L_Sql As String                                         'SQL分
    ' This flag is set only after BeginTrans succeeds and is cleared after Commit. The Finally
    ' block therefore rolls back only when this call opened a transaction that did not end in
    ' success.
    Dim L_OpenTrans As Boolean = False                          'トランザクションを開始したかのフラグ（終了時にロールバックを行うかのフラグにする）

    '初期化
    FncInsert = -255

    Try
      PO_ErrMsg = ""
      'Commit Rollbackを行う:TRUEが渡された場合にトランザクションを開始する
      If PI_CanCommit Then
        ' When PI_CanCommit is False, no transaction is begun or ended here, and the caller
        ' decides when to commit or roll back. Failure codes are still returned.
        L_Com_Err = m_Com01.BeginTrans()
        If L_Com_Err <> Com01Def.Com01Err.Ok Then
          PO_ErrMsg = "トランザクションの開始に失敗しました。"
          Exit Function
        End If
        'トランザクション開始フラグON
        L_OpenTrans = True
      End If

      L_Sql = ""
      'SQL文編集
      L_Sql = "INSERT INTO M70_SIHARAI ("
      L_Sql &= " KAISYA_CD, "
      L_Sql &= " SIHARAI_CD, "
      L_Sql &= " SIHARAI_NM, "
      L_Sql &= " TRK_YMD, "
      L_Sql &= " MNT_YMD, "
      L_Sql &= " INPMAN, "
      L_Sql &= " CNTER "
      L_Sql &= ") VALUES ("
      L_Sql &= "'" & FK01.gstrKaiCd & "', "
      L_Sql &= "'" & FncSqlStr(PI_AddStruct.CD) & "', "
      ' The N prefix sends the name as a Unicode literal.
      L_Sql &= "N'" & FncSqlStr(PI_AddStruct.NM) & "', "

      ' An empty date string is replaced by the GetSvrTime value. Passing strings produced by
      ' SetToStruct keeps the stored timestamps.
      If Not PI_AddStruct.TRK_YMD = "" Then
        L_Sql &= "'" & FncSqlStr(PI_AddStruct.TRK_YMD) & "', "
      Else
        L_Sql &= " '" & FK01.gcnnMain.GetSvrTime(False) & "', "
      End If

      If Not PI_AddStruct.MNT_YMD = "" Then
        L_Sql &= "'" & FncSqlStr(PI_AddStruct.MNT_YMD) & "', "
      Else
        L_Sql &= " '" & FK01.gcnnMain.GetSvrTime(False) & "', "
      End If

      L_Sql &= "'" & FncSqlStr(PI_AddStruct.INPMAN) & "', "
      ' A new row's CNTER starts at 0, and FncUpdate raises it by one on each successful update.
      L_Sql &= "0 "
      L_Sql &= ") "
      '支払方法マスタに追加
      L_Com_Err = m_Com01.RunSql(L_Sql, 0)
      ' The two specific codes are tested before Is <> Ok catches every other failure, which keeps
      ' -255. A duplicate key gives -100 and a lock conflict gives -115, and both leave before the
      ' result becomes 0, so an owned transaction is rolled back.
      Select Case L_Com_Err

        Case Com01Def.Com01Err.PrKeyErr
          PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
          PO_ErrMsg = PO_ErrMsg & "(支払方法マスタ　支払方法コード[" & PI_AddStruct.CD & "])"
          'エラー番号にキー重複エラーを設定
          FncInsert = -100
          Exit Function

        Case Com01Def.Com01Err.LockErr
          PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
          PO_ErrMsg = PO_ErrMsg & "(支払方法マスタ　支払方法コード[" & PI_AddStruct.CD & "])"
          'エラー番号にロックエラーを設定
          FncInsert = -115
          Exit Function

        Case Is <> Com01Def.Com01Err.Ok

          PO_ErrMsg = "支払方法マスタの追加に失敗しました。"
          PO_ErrMsg = PO_ErrMsg & "(支払方法マスタ　支払方法コード[" & PI_AddStruct.CD & "])"
          Exit Function

        Case Com01Def.Com01Err.Ok

          'コミットまたはロールバックを行う場合
          If PI_CanCommit Then
            'コミット
            m_Com01.Commit()

            'トランザクション開始フラグOFF
            L_OpenTrans = False
          End If

      End Select

      ' This is reached only on Ok, after the commit when this method owns the transaction.
      FncInsert = 0

    Catch ex As Exception
      '例外が発生した時の処理
      Dim scPrm As StackFrame = New StackTrace().GetFrame(0)
      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & scPrm.GetMethod.ReflectedType.ToString & vbCrLf _
                & scPrm.GetMethod.Name
    Finally
      'ロールバックを行う場合
      If (FncInsert <> 0) And (PI_CanCommit = True) And (L_OpenTrans = True) Then
        'ロールバック
        m_Com01.RollBack()
        'トランザクション開始フラグOFF
        L_OpenTrans = False
      End If
    End Try

  End Function
#End Region

#Region "支払方法マスタのデータを更新する関数"
  '   M 1.6 : 1件更新                                                  A-2
  '       1 : PI_UpdStruct  I/ /(構造体): 更新内容の構造体
  '       2 : PI_CanCommit  I/ /        : Commit Rollbackを行うかのフラグ（TRUE:Commit Rollbackを行う FALSE:呼び出し元で行う）
  '       3 : PO_ErrMsg     I/ /      : エラーメッセージ
  '      RT :                        : 0=正常終了， = 0 以外はエラー
  Public Function FncUpdate(ByRef PI_UpdStruct As MstDef.gtypBnr,
                            ByRef PI_CanCommit As Boolean,
                            ByRef PO_ErrMsg As String) As Integer

    '      1 : FKComn型    :正常終了
    '                      :<0=FKComnエラー番号 / SQLエラー番号
    Dim L_Com_Err As Com01Def.Com01Err                          ' Com01のエラー番号
    Dim L_Sql As String                                         'SQL文
    Dim L_OpenTrans As Boolean = False                          'トランザクションを開始したかのフラグ（終了時にロールバックを行うかのフラグにする）
    ' RunSql fills this with the number of affected rows, and the update succeeds only when it is
    ' exactly 1.
    Dim L_IntRec As Integer                                     '更新件数
    Dim L_Lock As Integer                                       'ロックメソッドの戻り値

    '初期化
    FncUpdate = -255

    Try
      PO_ErrMsg = ""
      'Commit Rollbackを行う:TRUEが渡された場合にトランザクションを開始する
      If PI_CanCommit Then
        ' The transaction starts before the lock. In SQL Server an UPDLOCK hint is held until the
        ' transaction ends, so the row stays locked until Commit or RollBack.
        L_Com_Err = m_Com01.BeginTrans()
        If L_Com_Err <> Com01Def.Com01Err.Ok Then
          PO_ErrMsg = "トランザクションの開始に失敗しました。"
          Exit Function
        End If
        'トランザクション開始フラグON
        L_OpenTrans = True
      End If

      'ロック処理
      L_Lock = FncLockMyRec(PI_UpdStruct.CD, PO_ErrMsg, PI_UpdStruct.CNTER)
      ' The lock result is returned as it is: -100 for a counter mismatch, -150 for a missing row,
      ' and -255 otherwise.
      If L_Lock <> 0 Then
        FncUpdate = L_Lock
        Exit Function
      End If

      L_Sql = ""
      'SQL文編集
      L_Sql = "UPDATE M70_SIHARAI SET "
      ' Only SIHARAI_NM, MNT_YMD, INPMAN and CNTER change, and TRK_YMD and the key columns keep
      ' their stored values.
      L_Sql &= " SIHARAI_NM = N'" & FncSqlStr(PI_UpdStruct.NM) & "', "

      If Not PI_UpdStruct.MNT_YMD = "" Then
        L_Sql &= " MNT_YMD = '" & FncSqlStr(PI_UpdStruct.MNT_YMD) & "', "
      Else
        L_Sql &= " MNT_YMD = '" & FK01.gcnnMain.GetSvrTime(False) & "',"
      End If

      L_Sql &= " INPMAN = '" & FncSqlStr(PI_UpdStruct.INPMAN) & "', "
      ' Raising CNTER in the same statement makes any other holder of the old value fail the lock
      ' check. Example: two callers both read 3. The first update makes it 4, so the second
      ' caller's FncLockMyRec sees 4 and returns -100.
      L_Sql &= " CNTER = (CNTER + 1) "

      L_Sql &= "WHERE "
      L_Sql &= " SIHARAI_CD = '" & FncSqlStr(PI_UpdStruct.CD) & "' AND "
      L_Sql &= " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

      'SQLを発行して、更新件数を取得する
      L_Com_Err = m_Com01.RunSql(L_Sql, L_IntRec)

      ' LockErr is tested before Is <> Ok so that it gets its own result, -115. All other failures
      ' keep -255.
      Select Case L_Com_Err

        Case Com01Def.Com01Err.LockErr
          PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
          PO_ErrMsg = PO_ErrMsg & "(支払方法マスタ　支払方法コード[" & PI_UpdStruct.CD & "])"
          'エラー番号にロックエラーを設定
          FncUpdate = -115
          Exit Function

        Case Is <> Com01Def.Com01Err.Ok

          PO_ErrMsg = "支払方法マスタの更新に失敗しました。"
          PO_ErrMsg = PO_ErrMsg & "(支払方法マスタ　支払方法コード[" & PI_UpdStruct.CD & "])"
          Exit Function

        Case Com01Def.Com01Err.Ok
          ' Zero affected rows, or more than one, returns -255 without a commit, and the Finally
          ' block rolls back when this call owns the transaction.
          If L_IntRec <> 1 Then
            PO_ErrMsg = "更新データがありませんでした。"
            PO_ErrMsg = PO_ErrMsg & "(支払方法マスタ　支払方法コード[" & PI_UpdStruct.CD & "])"
            Exit Function
          End If

          'コミットまたはロールバックを行う場合
          If PI_CanCommit Then
            'コミット
            m_Com01.Commit()

            'トランザクション開始フラグOFF
            L_OpenTrans = False
          End If

      End Select

      FncUpdate = 0

    Catch ex As Exception
      '例外が発生した時の処理
      Dim scPrm As StackFrame = New StackTrace().GetFrame(0)
      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & scPrm.GetMethod.ReflectedType.ToString & vbCrLf _
                & scPrm.GetMethod.Name
    Finally
      'ロールバックを行う場合
      If (FncUpdate <> 0) And (PI_CanCommit = True) And (L_OpenTrans = True) Then
        'ロールバック
        m_Com01.RollBack()
        'トランザクション開始フラグOFF
        L_OpenTrans = False
      End If
    End Try

  End Function
#End Region

#Region "支払方法マスタのデータを削除する関数"
  '   M 1.7 : 1件削除                                               
  '       1 : PI_Cd         I/ /   : 削除対象の支払方法コード
  '       2 : PI_CanCommit  I/ /   : Commit Rollbackを行うかのフラグ（TRUE:Commit Rollbackを行う FALSE:呼び出し元で行う）
  '       3 : PO_ErrMsg     I/ /   : エラーメッセージ
  '      RT :                      : 0=正常終了， = 0 以外はエラー
  Public Function FncDelete(ByVal PI_Cd As String,
                            ByRef PI_CanCommit As Boolean,
                            ByRef PO_ErrMsg As String) As Integer
    '
    '      1 : FKComn型    :正常終了
    '                      :<0=FKComnエラー番号 / SQLエラー番号
    Dim L_Com_Err As Com01Def.Com01Err                          'Com01のエラー番号
    Dim L_Sql As String                                         'SQL文
    Dim L_OpenTrans As Boolean = False                          'トランザクションを開始したかのフラグ（終了時にロールバックを行うかのフラグにする）
    Dim L_Lock As Integer                                       'ロックメソッドの戻り値
    Dim L_RetChk As Integer                                     'チェック関数の戻り値

    '初期化
    FncDelete = -255

    Try
      PO_ErrMsg = ""

      '削除データの使用チェック
      L_RetChk = FncDeleteCheck(PI_Cd, PO_ErrMsg)
      'チェック関数エラー
      If L_RetChk < 0 Then
        ' The usage check runs before any transaction or lock. A negative result keeps -255 with
        ' the check's message, and 15 means the code is referenced in one of the header tables,
        ' which returns -105.
        Exit Function
        'データが使用されていたときのエラー処理
      ElseIf L_RetChk = 15 Then
        'エラー番号に他で使用れているエラー番号を設定
        FncDelete = -105
        Exit Function
      End If

      'Commit Rollbackを行う:TRUEが渡された場合にトランザクションを開始する
      If PI_CanCommit Then
        ' A transaction is opened only after the usage check passes, so a referenced code never
        ' opens one.
        L_Com_Err = m_Com01.BeginTrans()
        If L_Com_Err <> Com01Def.Com01Err.Ok Then
          PO_ErrMsg = "トランザクションの開始に失敗しました。"
          Exit Function
        End If
        'トランザクション開始フラグON
        L_OpenTrans = True
      End If

      '更新前に排他制御を行う
      L_Lock = FncLockMyRec(PI_Cd, PO_ErrMsg)
      '排他制御でエラーの場合はエラー番号をセット
      If L_Lock <> 0 Then
        ' No counter is passed, so the lock only confirms that the row still exists and can be
        ' locked. Its result is returned as it is.
        FncDelete = L_Lock
        Exit Function
      End If

      L_Sql = ""
      'SQL文編集
      L_Sql = "DELETE FROM M70_SIHARAI "
      L_Sql &= "WHERE "

      ' The delete uses the same code and company key that FncLockMyRec has just locked.
      L_Sql &= " SIHARAI_CD = '" & FncSqlStr(PI_Cd) & "' AND "
      L_Sql &= " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

      '削除SQL発行
      L_Com_Err = m_Com01.RunSql(L_Sql, 0)

      ' Ok comes first with an empty branch, so the later Is <> Ok case sees only failures.
      ' LockErr returns -115, and any other failure keeps -255.
      Select Case L_Com_Err

        Case Com01Def.Com01Err.Ok

        Case Com01Def.Com01Err.LockErr
          PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
          PO_ErrMsg = PO_ErrMsg & "(支払方法マスタ　支払方法コード[" & PI_Cd & "])"
          'エラー番号にロックエラーを設定
          FncDelete = -115
          Exit Function

        Case Is <> Com01Def.Com01Err.Ok

          PO_ErrMsg = "支払方法マスタの更新に失敗しました。"
          PO_ErrMsg = PO_ErrMsg & "(支払方法マスタ　支払方法コード[" & PI_Cd & "])"
          Exit Function

      End Select

      'コミットまたはロールバックを行う場合
      If PI_CanCommit Then
        'コミット
        m_Com01.Commit()

        'トランザクション開始フラグOFF
        L_OpenTrans = False
      End If

      ' The count of deleted rows is not read, and the lock above has already confirmed that the
      ' row existed.
      FncDelete = 0

    Catch ex As Exception
      '例外が発生した時の処理
      Dim scPrm As StackFrame = New StackTrace().GetFrame(0)
      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & scPrm.GetMethod.ReflectedType.ToString & vbCrLf _
                & scPrm.GetMethod.Name
    Finally
      'ロールバックを行う場合
      If (FncDelete <> 0) And (PI_CanCommit = True) And (L_OpenTrans = True) Then
        'ロールバック
        m_Com01.RollBack()
        'トランザクション開始フラグOFF
        L_OpenTrans = False
      End If
    End Try

  End Function
#End Region

#Region "排他制御する関数"
  '   M 1.8 : 排他制御                                                A-3
  '       1 : PI_Cd       I/ /     : コード
  '       2 : PO_ErrMsg   I/ /     : エラーメッセージ
  '       3 : PI_OldCnter  I/ / 排他制御をかけるレコードのCNTER
  '      RT :          0=正常終了， = 0 以外はエラー
  '                      < 0 : FKcom01Err / SQLエラー番号
  Public Function FncLockMyRec(ByVal PI_Cd As String,
                               ByRef PO_ErrMsg As String,
                               Optional ByVal PI_OldCnter As Integer = -1) As Integer
    ' Returns 0 when the row exists and, if a counter was given, when it matches. Returns -100 for
    ' a counter mismatch, -150 when no row is found, and -255 for a lock conflict, any other read
    ' failure or an exception. A PI_OldCnter of -1 skips the comparison.
    Dim L_Com_Err As Com01Def.Com01Err                          ' Com01のエラー番号
    Dim L_Sql As String                                         'SQL分
    Dim L_Ds As DataSet = Nothing                               'データセット

    '初期化
    FncLockMyRec = -255

    Try
      PO_ErrMsg = ""

      ' WITH (UPDLOCK) is a SQL Server table hint. Inside the caller's transaction it holds the
      ' selected row until Commit or RollBack, which blocks competing updates.
      L_Sql = ""
      'SQL文編集
      L_Sql = "SELECT CNTER FROM M70_SIHARAI WITH (UPDLOCK) "
      L_Sql &= "WHERE "

      L_Sql &= " SIHARAI_CD = '" & FncSqlStr(PI_Cd) & "' AND "
      L_Sql &= " KAISYA_CD = '" & FK01.gstrKaiCd & "' "

      'SELECT SQL発行
      L_Ds = New DataSet
      L_Com_Err = m_Com01.ExecuteAdapter(L_Sql, L_Ds, "")
      Select Case L_Com_Err

        Case Com01Def.Com01Err.LockErr
          PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
          PO_ErrMsg = PO_ErrMsg & "(支払方法マスタ　支払方法コード[" & PI_Cd & "])"
          Exit Function

        ' Ok means at least one row came back, and only Rows(0) is compared with the given
        ' counter.
        Case Com01Def.Com01Err.Ok
          'レコードが存在している場合
          If PI_OldCnter <> -1 Then
            'カウンタが一致していない場合はエラー番号に他から更新されていることを設定
            If Not PI_OldCnter = CInt(L_Ds.Tables(0).Rows(0).Item("CNTER")) Then
              PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
              PO_ErrMsg = PO_ErrMsg & "(支払方法マスタ　支払方法コード[" & PI_Cd & "])"
              FncLockMyRec = -100
              Exit Function
            End If
          End If

        ' Inv, the no-rows result, means the code is no longer in the table for this company.
        Case Com01Def.Com01Err.Inv
          PO_ErrMsg = "他の端末または他の処理により削除されています。"
          PO_ErrMsg = PO_ErrMsg & "(支払方法マスタ　支払方法コード[" & PI_Cd & "])"
          'エラー番号に削除されていることを設定
          FncLockMyRec = -150
          Exit Function

        Case Else
          PO_ErrMsg = "支払方法マスタのロックに失敗しました。"
          PO_ErrMsg = PO_ErrMsg & "(支払方法マスタ　支払方法コード[" & PI_Cd & "])"
          Exit Function

      End Select

      ' The DataSet is disposed here on success so that the Finally block sees Nothing. On the
      ' early exits the Finally block disposes it instead.
      L_Ds.Dispose()
      L_Ds = Nothing
      FncLockMyRec = 0

    Catch ex As Exception
      '例外が発生した時の処理
      Dim scPrm As StackFrame = New StackTrace().GetFrame(0)
      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & scPrm.GetMethod.ReflectedType.ToString & vbCrLf _
                & scPrm.GetMethod.Name

    Finally
      Try
        If Not L_Ds Is Nothing Then
          L_Ds.Dispose()
        End If
      Catch ex As Exception
        '処理なし
      End Try
    End Try

  End Function
#End Region

#Region "削除データで使用チェックをしている関数"
  '   M 1.9 : 削除データ使用チェック                                    B-1
  '       1 : PI_DelCd      I/ /   : 見積でのチェックに使用するキー
  '       2 : PO_ErrMsg     I/ /   : エラーメッセージ
  Public Function FncDeleteCheck(ByVal PI_DelCd As String,
                                 ByRef PO_ErrMsg As String) As Integer
    '      1 : 0     :正常終了(使用されていない)
    '                : 15 : 他で使用されている
    '                : -255 : チェックエラー
    Dim L_Com_Err As Com01Def.Com01Err                          ' Com01のエラー番号
    Dim L_Sql As String                                         'SQL分
    Dim L_Ds As DataSet = Nothing                               'データセット
    Dim L_IntLoop As Integer                                    'ループカウンタ
    Dim L_CheckTable As String                                  'チェック用テーブル名称
    Dim L_CheckOtherUse As String                               '他で使用している画面名称
    Dim L_CheckField As String                                  '削除データのキーチェック項目名

    '初期化
    FncDeleteCheck = -255

    Try
      PO_ErrMsg = ""

      L_CheckTable = ""
      L_CheckOtherUse = ""
      ' All three tables are searched on SIHARAI_CD together with KAISYA_CD.
      L_CheckField = "SIHARAI_CD"

      '見積・受注・売上データでの使用チェック
      For L_IntLoop = 0 To 2
        ' The loop index picks each table and its message label in a fixed order: D01_MIT_HD, then
        ' D06_JYU_HD, then D11_URI_HD. The first table with a match ends the check.
        Select Case L_IntLoop
          Case 0
            L_CheckTable = "D01_MIT_HD"
            L_CheckOtherUse = "見積データ"
          Case 1
            L_CheckTable = "D06_JYU_HD"
            L_CheckOtherUse = "受注データ"
          Case 2
            L_CheckTable = "D11_URI_HD"
            L_CheckOtherUse = "売上データ"
          Case Is > 2
            Exit For
        End Select
        'SQL文を編集
        L_Sql = ""
        L_Sql = "SELECT " & L_CheckField & " FROM " _
                 & L_CheckTable & " WHERE " & L_CheckField & " = '" & FncSqlStr(PI_DelCd) & "' "
        L_Sql &= " AND KAISYA_CD = '" & FK01.gstrKaiCd & "' "

        'SELECT SQL発行
        L_Ds = New DataSet
        ' Example: a code that is absent from D01_MIT_HD but present in D06_JYU_HD gives Inv on
        ' pass 0 and Ok on pass 1. The result is 15 with the D06_JYU_HD label, and D11_URI_HD is
        ' never queried.
        L_Com_Err = m_Com01.ExecuteAdapter(L_Sql, L_Ds, "")

        ' Ok means at least one row references the code, so it is in use. The result is 15
        ' and the message explains which data uses it.
        If L_Com_Err = Com01Def.Com01Err.Ok Then
          PO_ErrMsg = "この支払方法は" & L_CheckOtherUse & "で使用されているため削除できません(支払方法コード[" & PI_DelCd & "])"
          FncDeleteCheck = 15
          Exit Function
        ElseIf L_Com_Err <> Com01Def.Com01Err.Inv Then
          ' Any code other than Ok or Inv stops the check with -255, and FncDelete returns that as
          ' a failure.
          PO_ErrMsg = L_CheckOtherUse & "での使用チェックに失敗しました(支払方法コード[" & PI_DelCd & "])"
          Exit Function
        End If

        ' Each pass disposes its DataSet before the next pass creates a new one.
        L_Ds.Dispose()
      Next

      '処理終了
      FncDeleteCheck = 0

    Catch ex As Exception
      '例外が発生した時の処理
      Dim scPrm As StackFrame = New StackTrace().GetFrame(0)
      PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & scPrm.GetMethod.ReflectedType.ToString & vbCrLf _
                & scPrm.GetMethod.Name
    End Try

  End Function
#End Region

End Class
