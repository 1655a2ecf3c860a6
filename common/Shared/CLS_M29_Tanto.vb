Option Explicit On
Imports System.Globalization
''' <summary>
''' Reads and maintains rows of M29_TANTO for the company code in gstrKaiCd, and joins department
''' and office names when reading. The read methods build one SELECT from m_Joken through
''' FncMakeSqlRead. They return the rows as gtypTanto values or as a filled DataSet. The write
''' methods open and close a transaction on m_Com01 only when PI_CanCommit is True; otherwise they
''' leave commit and rollback to the caller. The functions catch exceptions in their bodies and
''' report through an Integer code plus a message out parameter.
''' </summary>
Public Class CLS_M29_Tanto

    ' ---エラー発生時の処理名称
    Private Const C_CLASS_NAME As String = "CLS_M29_Tanto"   ' このクラス名称
    ''' <summary>
    ''' Connection helper passed to the constructor. Every query, statement, BeginTrans, Commit and
    ''' RollBack in this class goes through this one instance.
    ''' </summary>
    Public m_Com01 As Com01

    ''' <summary>
    ''' Search conditions read only by FncMakeSqlRead, so callers set its fields before calling
    ''' GetTanto. GetOneTanto replaces it for its own query and then restores the caller's copy.
    ''' </summary>
    Public m_Joken As gtypSearch                          ' スキーマ選択時の条件

    ' -----------------------------------------------------------------------------------------------------------
    ' [機能]    コンストラクタ
    ' -----------------------------------------------------------------------------------------------------------
    Public Sub New(ByRef PI_Com01 As Com01)
        ' ------------------------------------------------------------
        ' Com01のインスタンスが生成されてなければエラー
        ' ------------------------------------------------------------
        If PI_Com01 Is Nothing Then
            ' The constructor is the one place that throws to the caller, because no method can
            ' run without a Com01.
            Throw New Exception("CLS_M29_Tanto初期化エラー  PI_Com01がNothingです")
        Else
            m_Com01 = PI_Com01
        End If

        ' Starts with every filter off, so a first GetTanto reads all rows of the company in
        ' ascending code order.
        m_Joken.Initialize()

    End Sub

    ' -----------------------------------------------------------------------------------------------------------
    ' [機能]    SQL文字列リテラル用に値をエスケープする
    '
    ' [引数]    PI_Value    :対象文字列
    '
    ' [戻値]    エスケープ後の文字列
    ' -----------------------------------------------------------------------------------------------------------
    Private Function FncSqlEsc(ByVal PI_Value As String) As String
        ' Doubles each single quote so the value stays inside its quoted SQL literal, e.g. AB'C
        ' becomes AB''C.
        Return Replace(PI_Value, "'", "''")
    End Function

    ' -----------------------------------------------------------------------------------------------------------
    ' [機能]    SQLを実行して該当するデータを取得する(構造体をリストに入れて返す)
    '
    ' [引数]    PO_DataList :RETURN時該当データ(Listに入れた構造体がReturn値)
    '           PO_ErrMsg 　:RETURN時エラーメッセージ(エラー発生時)
    '
    ' [戻値]    =0:OK  =15:該当データ無し  <0:SQLエラー
    ' -----------------------------------------------------------------------------------------------------------
    Public Function GetTanto(ByRef PO_DataList As List(Of gtypTanto), _
                                ByRef PO_ErrMsg As String) As Integer

        Dim strSelect As String
        Dim RS As DataSet = Nothing
        Dim udtData As New gtypTanto
        ' Starts at -255, so any Exit Try taken before a success assignment returns -255 and
        ' PO_ErrMsg explains why.
        Dim intRc As Integer = -255
        Dim com01Reg As Com01Def.Com01Err

        Try

            PO_ErrMsg = ""

            ' A Nothing list is reported as an error instead of being created here, because the
            ' caller owns the list it reads afterwards.
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "担当者データを設定するリストがNothingです"
                Exit Try
            End If
            ' Cleared so the list holds only this call's rows. If an exception occurs mid-loop,
            ' the caller gets the rows added so far with a -255 result.
            PO_DataList.Clear()

            strSelect = ""

            'SQL文作成
            strSelect = FncMakeSqlRead()

            RS = New DataSet
            ' SQL実行
            com01Reg = m_Com01.ExecuteAdapter(strSelect, RS, "")
            ' The code treats any negative result as a read failure, and the return value stays
            ' -255.
            If com01Reg < 0 Then
                PO_ErrMsg = "担当者マスタの読み込みに失敗しました。"
                Exit Try
            End If

            ' The code takes Inv as an empty result and maps it to 15, so callers can tell "no
            ' rows" apart from an error.
            If com01Reg = Com01Def.Com01Err.Inv Then
                intRc = 15         ' 未登録
                ' Disposed and set to Nothing here so the Finally block does not dispose it a
                ' second time.
                RS.Dispose()
                RS = Nothing
                Exit Try
            End If

            ' -----------------------------------------------------
            ' データをSetする
            ' -----------------------------------------------------
            For i As Integer = 0 To RS.Tables(0).Rows.Count - 1
                ' gtypTanto is a structure, so List.Add stores a copy. Reusing one variable for
                ' every row is fine because SetToStruct re-initializes it before filling it.
                SetToStruct(RS.Tables(0).Rows(i), udtData)
                PO_DataList.Add(udtData)
            Next i

            RS.Dispose()
            RS = Nothing
            intRc = 0
            Exit Try

        Catch ex As Exception
            ' エラー内容を移し替える 
            Dim trace As StackTrace = New StackTrace
            ' Frame 0 of a new StackTrace is this method, so the message ends with a blank line,
            ' then the reflected type and the method name. The same pattern appears in every Catch
            ' below.
            Dim sf As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message _
                    & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString _
                    & vbCrLf & sf.GetMethod.Name
        Finally
            'インスタンスの解放
            Try
                ' Runs on every path. An error while disposing is swallowed so it cannot replace
                ' the result or message already set.
                If RS IsNot Nothing Then
                    RS.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try

        Return intRc
    End Function

    ' -----------------------------------------------------------------------------------------------------------
    ' [機能]    DataRowの内容を構造体へセットする
    '
    ' [引数]    PI_DataRow  :SET元DataRow
    '           PO_Struct   :SET先構造体
    ' [戻値]    なし
    ' -----------------------------------------------------------------------------------------------------------
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, _
                                ByRef PO_Struct As gtypTanto)

        ' Initializing first means fields that are not read from the row, such as KousinSiji,
        ' return to their defaults instead of keeping values from the previous row.
        PO_Struct.Initialize()

        With PI_DataRow

            ' The column names must match FncMakeSqlRead. TN.* supplies the M29 columns, and the
            ' aliases supply BUKA_RM, JIGYOU_CD and JIGYOU_RM, which IsNull turns into '' when a
            ' join finds nothing. A DBNull in a TN column would make CStr throw, and the caller's
            ' Catch would report it.
            PO_Struct.CD = CStr(.Item("TAN_CD"))
            PO_Struct.NM = CStr(.Item("TAN_NM"))
            PO_Struct.RM = CStr(.Item("TAN_RM"))
            PO_Struct.BUKA_CD = CStr(.Item("BUKA_CD"))
            PO_Struct.BUKA_RM = CStr(.Item("BUKA_RM"))
            PO_Struct.JIGYOU_CD = CStr(.Item("JIGYOU_CD"))
            PO_Struct.JIGYOU_RM = CStr(.Item("JIGYOU_RM"))
            PO_Struct.PASS = CStr(.Item("PASS"))
            PO_Struct.SIYO_KBN = CInt(.Item("SIYO_KBN"))
            ' Dates become strings in yyyy/MM/dd HH:mm:ss form using the invariant culture, so the
            ' separators do not change with the machine's culture. FncInsert and FncUpdate write
            ' such strings back as literals.
            PO_Struct.TRK_YMD = CDate(.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", DateTimeFormatInfo.InvariantInfo)
            PO_Struct.MNT_YMD = CDate(.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", DateTimeFormatInfo.InvariantInfo)
            PO_Struct.INPMAN = CStr(.Item("INPMAN"))
            ' CNTER is kept so FncUpdate can pass it to FncLockMyRec for the concurrent-update
            ' check.
            PO_Struct.CNTER = CInt(.Item("CNTER"))

        End With 'PI_DataRow

    End Sub

    ' -----------------------------------------------------------------------------------------------------------
    ' [機能]    SQLを実行して該当データをDataSetに設定する
    '
    ' [引数]    PO_Ds       :RETURN時該当データ(DATASET)
    '           PI_TableNm  :DataTable名称
    '           PO_ErrMsg   :RETURN時エラーメッセージ(エラー発生時)
    '
    ' [戻値]    =0:OK  =15:該当データ無し  <0:SQLエラー
    ' -----------------------------------------------------------------------------------------------------------
    Public Function GetTanto(ByRef PO_Ds As DataSet, _
                            ByRef PI_TableNm As String, _
                            ByRef PO_ErrMsg As String) As Integer

        Dim strSelect As String
        Dim com01Reg As Com01Def.Com01Err
        Dim intRc As Integer = -255

        Try

            '-- Nothingチェック
            If PO_Ds Is Nothing Then
                ' Only Nothing is rejected. The caller owns the DataSet; it is filled in place
                ' under the name PI_TableNm and is not disposed here on any path.
                PO_ErrMsg = "担当者データを設定するDataSetがNothingです"
                Exit Try
            End If

            strSelect = ""

            'SQL文作成
            strSelect = FncMakeSqlRead()

            ' SQL実行
            com01Reg = m_Com01.ExecuteAdapter(strSelect, PO_Ds, PI_TableNm)
            If com01Reg < 0 Then
                PO_ErrMsg = "担当者マスタの読み込みに失敗しました。"
                Exit Try
            End If

            ' Uses the same return mapping as the list overload. Whatever ExecuteAdapter left in
            ' PO_Ds stays there for the caller.
            If com01Reg = Com01Def.Com01Err.Inv Then
                intRc = 15         ' 未登録
                Exit Try
            End If

            intRc = 0

        Catch ex As Exception
            ' エラー内容を移し替える 
            Dim trace As StackTrace = New StackTrace
            Dim sf As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message _
                    & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString _
                    & vbCrLf & sf.GetMethod.Name
        End Try

        Return intRc
    End Function

    ' -----------------------------------------------------------------------------------------------------------
    ' [機能]    マスタデータ取得のSQL文字列作成
    ' 
    ' [引数]    なし
    '
    ' [戻値]    SQL文字列
    ' -----------------------------------------------------------------------------------------------------------
    Private Function FncMakeSqlRead() As String

        Dim sql As String = ""

        sql = ""

        'SELECT句作成
        sql = "SELECT DISTINCT "
        ' TN.* brings every M29 column. The IsNull aliases add the joined names, and SIYO_KBN_NM
        ' adds a label: 1 gives '使用する' and any other value gives '使用しない'.
        sql = sql & " TN.*, "
        sql = sql & " IsNull(BK.BUKA_RM, '') AS BUKA_RM, "
        sql = sql & " IsNull(BK.JIGYOU_CD, '') AS JIGYOU_CD, "
        sql = sql & " IsNull(JG.JIGYOU_RM, '') AS JIGYOU_RM, "
        sql = sql & " CASE TN.SIYO_KBN WHEN 1 THEN '使用する' ELSE '使用しない' END AS SIYO_KBN_NM "
        sql = sql & "FROM "
        sql = sql & " M29_TANTO AS TN "
        ' LEFT JOIN keeps a staff row even when its department row is missing. The company code is
        ' also matched, so a department code used by another company is not picked up.
        sql = sql & "LEFT JOIN M28_BUKA AS BK ON "
        sql = sql & " BK.BUKA_CD = TN.BUKA_CD AND "      '部課コードで結合
        sql = sql & " BK.KAISYA_CD = TN.KAISYA_CD "      '会社コードで結合
        ' The office join goes through BK, so an office name is found only when the department row
        ' exists.
        sql = sql & "LEFT JOIN M20_JIGYOUSYO AS JG ON "
        sql = sql & " JG.JIGYOU_CD = BK.JIGYOU_CD AND "  '事業所コードで結合
        sql = sql & " JG.KAISYA_CD = BK.KAISYA_CD "      '会社コードで結合

        'WHERE句作成
        With m_Joken
            ' WHERE is always emitted, and each optional condition ends with " AND ". That works
            ' only because the company condition is appended last on every call, so any new
            ' optional condition must go before it.
            sql = sql & " WHERE "

            '担当者コード1
            If .Cd1 <> "" Then
                ' Cd1 and Cd2 form an inclusive string range on TAN_CD, and either may be empty
                ' for an open end. Setting both to A10 selects exactly that code, which is how
                ' GetOneTanto finds one row.
                sql = sql & " TN.TAN_CD >= '" & FncSqlEsc(.Cd1) & "' AND "
            End If

            '担当者コード2
            If .Cd2 <> "" Then
                sql = sql & " TN.TAN_CD <= '" & FncSqlEsc(.Cd2) & "' AND "
            End If

            '担当者コードNot
            If .Cd_Not <> "" Then
                sql = sql & " TN.TAN_CD <> '" & FncSqlEsc(.Cd_Not) & "' AND "
            End If

            '担当者名Like
            If .Nm_Like <> "" Then
                ' The value is wrapped in % on both sides, so it matches anywhere in the name,
                ' e.g. Nm_Like 田 matches any name containing that character.
                sql = sql & " TN.TAN_NM LIKE '%" & FncSqlEsc(.Nm_Like) & "%' AND "
            End If

            '担当者略名Like
            If .Rm_Like <> "" Then
                sql = sql & " TN.TAN_RM LIKE '%" & FncSqlEsc(.Rm_Like) & "%' AND "
            End If

            '部課コード
            If .BukaCd <> "" Then
                sql = sql & " TN.BUKA_CD = '" & FncSqlEsc(.BukaCd) & "' AND "
            End If

            '事業所コード
            If .JigyouCd <> "" Then
                ' This filters on the joined department's office code, so staff whose department
                ' row is missing never match an office filter.
                sql = sql & " BK.JIGYOU_CD = '" & FncSqlEsc(.JigyouCd) & "' AND "
            End If

            '使用区分
            If .SiyoKbn <> MstDef.defFindSiyoKbn.All Then
                ' Any value other than All is written with CStr inside quotes, and the server
                ' compares it against the SIYO_KBN column.
                sql = sql & " TN.SIYO_KBN = '" & CStr(.SiyoKbn) & "' AND "
            End If

            '登録年月日From
            If .TrkDate1 <> "" Then
                ' The date strings are compared as written, so they must be in a form the server
                ' can convert, such as the yyyy/MM/dd HH:mm:ss text that SetToStruct produces.
                sql = sql & " TN.TRK_YMD >= '" & FncSqlEsc(.TrkDate1) & "' AND "
            End If

            '登録年月日To
            If .TrkDate2 <> "" Then
                sql = sql & " TN.TRK_YMD <= '" & FncSqlEsc(.TrkDate2) & "' AND "
            End If

            '更新年月日From
            If .MntDate1 <> "" Then
                sql = sql & " TN.MNT_YMD >= '" & FncSqlEsc(.MntDate1) & "' AND "
            End If

            '更新年月日To
            If .MntDate2 <> "" Then
                sql = sql & " TN.MNT_YMD <= '" & FncSqlEsc(.MntDate2) & "' AND "
            End If

            '入力者
            If .Inpman <> "" Then
                sql = sql & " TN.INPMAN = '" & FncSqlEsc(.Inpman) & "' AND "
            End If

            '更新カウンタ
            If .Cnter <> -1 Then
                ' -1 is the "no filter" marker set by Initialize, so a counter value of -1 itself
                ' cannot be searched for.
                sql = sql & " TN.CNTER = " & .Cnter & " AND "
            End If

            ' This condition is always present, so results never include rows of another company.
            sql = sql & " TN.KAISYA_CD = '" & gstrKaiCd & "' "

            ' 並び順
            Select Case .Junjo
                ' A Junjo value outside 0 to 2 adds no ORDER BY, which leaves row order to the
                ' server. Case 2 sorts by the joined office code, then department, then staff
                ' code.
                Case 0
                    sql = sql & "ORDER BY TN.TAN_CD ASC "
                Case 1
                    sql = sql & "ORDER BY TN.TAN_CD DESC "
                Case 2
                    sql = sql & "ORDER BY BK.JIGYOU_CD ASC, TN.BUKA_CD ASC, TN.TAN_CD ASC "
            End Select

        End With 'm_Joken
        ' Assigning to the function name sets the return value, the same as Return.
        FncMakeSqlRead = sql
    End Function

    ' -----------------------------------------------------------------------------------------------------------
    ' [機能]    SQLを実行して該当する１件のデータを取得する
    '
    ' [引数]    PI_Cd       :選択するコード
    '           PO_Data     :RETURN時該当データ構造体
    '           PO_ErrMsg   :RETURN時エラーメッセージ(エラー発生時)
    '           省略可能引数.使用区分
    '
    ' [戻値]    =0:OK  =15:該当データ無し  <0:SQLエラー
    ' -----------------------------------------------------------------------------------------------------------
    Public Function GetOneTanto(ByVal PI_Cd As String, _
                                ByRef PO_Data As gtypTanto, _
                                ByRef PO_ErrMsg As String, _
                                Optional ByRef PI_SiyoKbn As MstDef.defFindSiyoKbn = MstDef.defFindSiyoKbn.SiyoOn) _
                                As Integer

        ' Structure assignment copies all fields. The Finally block puts this copy back on every
        ' path, so the caller's search conditions survive.
        Dim udtJokenSv As gtypSearch = m_Joken
        Dim strSelect As String
        Dim RS As DataSet = Nothing
        Dim intRc As Integer = -255
        Dim com01Reg As Com01Def.Com01Err

        Try

            PO_ErrMsg = ""

            ' PO_Data is reset first, so on 15 or an error the caller receives default values,
            ' including CNTER -1.
            PO_Data.Initialize()
            ' Starting from Initialize drops the caller's other filters and sort order, so only
            ' the code, the usage flag and the company decide the match.
            m_Joken.Initialize()

            m_Joken.Cd1 = PI_Cd
            m_Joken.Cd2 = PI_Cd
            ' With the default SiyoOn, a row that does not match that usage flag returns 15 unless
            ' the caller passes another value such as All.
            m_Joken.SiyoKbn = PI_SiyoKbn

            strSelect = ""

            'SQL文作成
            strSelect = FncMakeSqlRead()

            RS = New DataSet
            ' SQL実行
            com01Reg = m_Com01.ExecuteAdapter(strSelect, RS, "")
            If com01Reg < 0 Then
                PO_ErrMsg = "担当者マスタの読み込みに失敗しました。"
                Exit Try
            End If

            If com01Reg = Com01Def.Com01Err.Inv Then
                intRc = 15        ' 未登録
                RS.Dispose()
                RS = Nothing
                Exit Try
            End If

            ' -----------------------------------------------------
            ' データをSetする
            ' -----------------------------------------------------
            SetToStruct(RS.Tables(0).Rows(0), PO_Data)

            RS.Dispose()
            RS = Nothing

            intRc = 0
            Exit Try

        Catch ex As Exception
            ' エラー内容を移し替える 
            Dim trace As StackTrace = New StackTrace
            Dim sf As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message _
                    & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString _
                    & vbCrLf & sf.GetMethod.Name
        Finally
            m_Joken = udtJokenSv
            'インスタンスの解放
            Try
                If RS IsNot Nothing Then
                    RS.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try

        Return intRc
    End Function
    ' -----------------------------------------------------------------------------------------------------------
    ' [機能]    Insert処理のコントロール
    '
    ' [引数]    PI_AddStruct:登録するデータ
    '           PI_CanCommit:呼出し時コミットしてよいか(よければTrue)
    '                        (RETURN時他の処理と統合してコミットする場合FALSE)
    '           PO_ErrMsg   :RETURN時エラーメッセージ(エラー発生時)
    '
    ' [戻値]    =0:OK  <0:NG
    ' -----------------------------------------------------------------------------------------------------------
    Public Function FncInsert(ByRef PI_AddStruct As gtypTanto, _
                                ByRef PI_CanCommit As Boolean, _
                                ByRef PO_ErrMsg As String) _
                                As Integer

        Dim intRc As Integer = -255
        Dim com01Reg As Com01Def.Com01Err
        Dim strSql As String
        Dim intAfCnt As Integer
        Dim ErrTrans As Boolean = False         'TRUEならロールバックが必要(エラー時ロールバックできないため)


        Try

            PO_ErrMsg = ""

            ' A transaction is begun only when this call may commit. With False, the insert runs
            ' in whatever transaction state m_Com01 already has, and the caller decides whether to
            ' commit or roll back.
            If PI_CanCommit Then        ' コミットしてよいなら
                com01Reg = m_Com01.BeginTrans
                If com01Reg <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                ' Set only after BeginTrans succeeds, so the Finally block rolls back only a
                ' transaction this call opened.
                ErrTrans = True
            End If

            strSql = ""

            '-- INSERTを行う
            strSql = "INSERT INTO M29_TANTO ("
            strSql = strSql & " KAISYA_CD, "
            strSql = strSql & " TAN_CD, "
            strSql = strSql & " TAN_NM, "
            strSql = strSql & " TAN_RM, "
            strSql = strSql & " BUKA_CD, "
            strSql = strSql & " PASS, "
            strSql = strSql & " SIYO_KBN, "
            strSql = strSql & " TRK_YMD, "
            strSql = strSql & " MNT_YMD, "
            strSql = strSql & " INPMAN, "
            strSql = strSql & " CNTER "
            strSql = strSql & ") VALUES ("
            ' The company code comes from gstrKaiCd and not from the structure, which has no
            ' company field.
            strSql = strSql & "'" & gstrKaiCd & "', "
            strSql = strSql & "'" & FncSqlEsc(PI_AddStruct.CD) & "', "
            strSql = strSql & "'" & FncSqlEsc(PI_AddStruct.NM) & "', "
            strSql = strSql & "'" & FncSqlEsc(PI_AddStruct.RM) & "', "
            strSql = strSql & "'" & FncSqlEsc(PI_AddStruct.BUKA_CD) & "', "
            strSql = strSql & "'" & FncSqlEsc(PI_AddStruct.PASS) & "', "
            ' SIYO_KBN is numeric, so it is written without quotes.
            strSql = strSql & CStr(PI_AddStruct.SIYO_KBN) & ", "
            ' A non-empty TRK_YMD or MNT_YMD is written exactly as given, for example text in the
            ' form SetToStruct produces. Only an empty string falls back to the GetSvrTime value.
            If PI_AddStruct.TRK_YMD <> "" Then
                strSql = strSql & "'" & FncSqlEsc(PI_AddStruct.TRK_YMD) & "', "
            Else
                strSql = strSql & " '" & gcnnMain.GetSvrTime(False) & "', " '現在日時
            End If
            If PI_AddStruct.MNT_YMD <> "" Then
                strSql = strSql & "'" & FncSqlEsc(PI_AddStruct.MNT_YMD) & "', "
            Else
                strSql = strSql & " '" & gcnnMain.GetSvrTime(False) & "', " '現在日時
            End If
            strSql = strSql & "'" & FncSqlEsc(PI_AddStruct.INPMAN) & "', "
            ' A new row always starts at CNTER 0, whatever PI_AddStruct.CNTER holds. Each
            ' FncUpdate then raises it by one.
            strSql = strSql & "0 "
            strSql = strSql & ") "

            ' SQL文実行
            com01Reg = m_Com01.RunSql(strSql, intAfCnt)
            ' PrKeyErr maps to -100 and LockErr to -115. Ok continues, and any other code keeps
            ' -255. The affected-row count is not checked for inserts.
            Select Case com01Reg
                Case Com01Def.Com01Err.PrKeyErr
                    '他の端末からINSERTされた？
                    PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(担当者マスタ　担当者コード[" & PI_AddStruct.CD & "])"
                    intRc = -100       ' 他の端末等からの同一キー書き込みエラー
                    Exit Try

                Case Com01Def.Com01Err.LockErr
                    ' ロックに引っかかった場合
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(担当者マスタ　担当者コード[" & PI_AddStruct.CD & "])"
                    intRc = -115       ' ロック待ちタイムアウト
                    Exit Try

                Case Com01Def.Com01Err.Ok
                    'なにもしない

                Case Else
                    PO_ErrMsg = "担当者マスタの追加に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(担当者マスタ　担当者コード[" & PI_AddStruct.CD & "])"
                    Exit Try

            End Select

            If PI_CanCommit Then
                ' The commit comes before intRc is set to 0 so that if Commit throws, intRc is
                ' still -255, ErrTrans is still True, and the Finally block rolls back.
                m_Com01.Commit()
                ErrTrans = False
            End If

            intRc = 0

        Catch ex As Exception
            ' エラー内容を移し替える 
            Dim trace As StackTrace = New StackTrace
            Dim sf As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message _
                    & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString _
                    & vbCrLf & sf.GetMethod.Name
        Finally
            ' VB's And evaluates all three operands, which does no harm with plain Booleans. A
            ' rollback happens only when this call failed, owns the commit, and opened a
            ' transaction that is not yet committed.
            If intRc <> 0 And _
               PI_CanCommit And _
               ErrTrans Then
                m_Com01.RollBack()
                ErrTrans = False
            End If
        End Try

        Return intRc

    End Function

    ' -----------------------------------------------------------------------------------------------------------
    ' [機能]   Update処理のコントロール(Lock・Transactionも制御)
    '
    ' [引数]    PI_UpdStruct    :更新内容
    '           PI_CanCommit:呼出し時コミットしてよいか(よければTrue)
    '                        (RETURN時他の処理と統合してコミットする場合FALSE)
    '           PO_ErrMsg   :RETURN時エラーメッセージ(エラー発生時)
    '
    ' [戻値]    =0:OK  <0:NG
    ' -----------------------------------------------------------------------------------------------------------
    Public Function FncUpdate(ByRef PI_UpdStruct As gtypTanto, _
                                ByRef PI_CanCommit As Boolean, _
                                ByRef PO_ErrMsg As String) _
                                As Integer

        Dim intRc As Integer = -255
        Dim com01Reg As Com01Def.Com01Err
        Dim ErrTrans As Boolean = False         'TRUEならロールバックが必要(エラー時ロールバックできないため)
        Dim strSql As String
        Dim lngAfCnt As Integer
        Dim intLockRc As Integer

        Try

            PO_ErrMsg = ""

            If PI_CanCommit Then        ' コミットしてよいなら
                com01Reg = m_Com01.BeginTrans
                If com01Reg <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                ErrTrans = True
            End If


            ' Locks the row and compares its stored CNTER with the caller's value. A struct reset
            ' by Initialize carries -1, which skips the comparison. The lock result is returned
            ' unchanged: -150 when the row is gone, -100 when the counter differs, -255 otherwise.
            intLockRc = FncLockMyRec(PI_UpdStruct.CD, PO_ErrMsg, PI_UpdStruct.CNTER)
            If intLockRc <> 0 Then
                intRc = intLockRc
                Exit Try
            End If


            strSql = ""

            '-- UPDATEを行う
            strSql = "UPDATE M29_TANTO SET "
            ' TAN_CD, KAISYA_CD and TRK_YMD are not in the SET list, so an update never changes
            ' the key or the registration date. The joined name fields of the structure are
            ' ignored.
            strSql = strSql & " TAN_NM = '" & FncSqlEsc(PI_UpdStruct.NM) & "', "
            strSql = strSql & " TAN_RM = '" & FncSqlEsc(PI_UpdStruct.RM) & "', "
            strSql = strSql & " BUKA_CD = '" & FncSqlEsc(PI_UpdStruct.BUKA_CD) & "', "
            strSql = strSql & " PASS = '" & FncSqlEsc(PI_UpdStruct.PASS) & "', "
            strSql = strSql & " SIYO_KBN = " & CStr(PI_UpdStruct.SIYO_KBN) & ", "
            If PI_UpdStruct.MNT_YMD <> "" Then
                strSql = strSql & " MNT_YMD = '" & FncSqlEsc(PI_UpdStruct.MNT_YMD) & "', "
            Else
                strSql = strSql & " MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "'," '現在日時
            End If
            strSql = strSql & " INPMAN = '" & FncSqlEsc(PI_UpdStruct.INPMAN) & "', "
            ' Incrementing in SQL keeps the count correct even when the caller's struct holds -1.
            ' For example, a stored 4 becomes 5, and a client still holding 4 then fails
            ' FncLockMyRec with -100.
            strSql = strSql & " CNTER = (CNTER + 1) "
            strSql = strSql & "WHERE "
            strSql = strSql & " TAN_CD = '" & FncSqlEsc(PI_UpdStruct.CD) & "' AND "
            strSql = strSql & " KAISYA_CD = '" & gstrKaiCd & "' "

            com01Reg = m_Com01.RunSql(strSql, lngAfCnt)
            ' A lock timeout maps to -115, and any other failure keeps -255. In both cases the
            ' Finally block rolls back when this call owns the transaction.
            If com01Reg = Com01Def.Com01Err.LockErr Then
                '----------------------------------------------------------------------------------------------------------
                ' UPDATE自体がLock待ちタイムアウトになった(以下、INSERTと同じ)
                '----------------------------------------------------------------------------------------------------------
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(担当者マスタ　担当者コード[" & PI_UpdStruct.CD & "])"
                intRc = -115
                Exit Try
            ElseIf com01Reg <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "担当者マスタの更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(担当者マスタ　担当者コード[" & PI_UpdStruct.CD & "])"
                Exit Try
            End If
            ' RunSql can succeed without touching a row, so the affected count is checked.
            ' Anything other than exactly one row returns -255 and triggers the same rollback
            ' rules.
            If lngAfCnt <> 1 Then   ' 対象件数1件でなければエラー
                '----------------------------------------------------------------------------------------------------------
                ' PKeyが一致するレコードがなかった
                '----------------------------------------------------------------------------------------------------------
                PO_ErrMsg = "更新データがありませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(担当者マスタ　担当者コード[" & PI_UpdStruct.CD & "])"
                Exit Try
            End If

            If PI_CanCommit Then
                m_Com01.Commit()
                ErrTrans = False
            End If

            intRc = 0

        Catch ex As Exception
            ' エラー内容を移し替える 
            Dim trace As StackTrace = New StackTrace
            Dim sf As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message _
                    & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString _
                    & vbCrLf & sf.GetMethod.Name
        Finally
            If intRc <> 0 And _
               PI_CanCommit And _
               ErrTrans Then
                m_Com01.RollBack()
                ErrTrans = False
            End If
        End Try

        Return intRc

    End Function


    ' -----------------------------------------------------------------------------------------------------------
    ' [機能]    Delete処理実行
    '
    ' [引数]    PI_Cd   :削除データのコード項目
    '           PI_CanCommit:呼出し時コミットしてよいか(よければTrue)
    '                        (RETURN時他の処理と統合してコミットする場合FALSE)
    '           PO_ErrMsg   :RETURN時エラーメッセージ(エラー発生時)
    '
    ' [戻値]    =0:OK  <0:NG
    ' -----------------------------------------------------------------------------------------------------------
    Public Function FncDelete(ByVal PI_Cd As String, _
                                ByRef PI_CanCommit As Boolean, _
                                ByRef PO_ErrMsg As String) _
                                As Integer

        Dim intRc As Integer = -255
        Dim com01Reg As Com01Def.Com01Err
        Dim ErrTrans As Boolean = False         'TRUEならロールバックが必要(エラー時ロールバックできないため)
        Dim strSql As String
        Dim intAfCnt As Integer
        Dim intCheckRc As Integer

        Try

            PO_ErrMsg = ""

            ' 使用中チェック
            intCheckRc = FncDeleteCheck(PI_Cd, PO_ErrMsg)
            ' The usage check runs before the transaction and the lock, and a negative result
            ' aborts with the check's own message.
            If intCheckRc < 0 Then
                Exit Try
            End If

            If intCheckRc = 15 Then
                intRc = -105
                Exit Try
            End If

            If PI_CanCommit Then        ' コミットしてよいなら
                com01Reg = m_Com01.BeginTrans
                If com01Reg <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                ErrTrans = True
            End If

            ' No counter is passed, so the delete goes ahead even if the row changed after the
            ' caller read it. A row that is already gone gives -150.
            intCheckRc = FncLockMyRec(PI_Cd, PO_ErrMsg)
            ' テーブルをロックする
            If intCheckRc <> 0 Then
                intRc = intCheckRc
                Exit Try
            End If

            strSql = ""

            '-- DELETEを行う
            strSql = "DELETE FROM M29_TANTO "
            strSql = strSql & "WHERE "
            strSql = strSql & " TAN_CD = '" & FncSqlEsc(PI_Cd) & "' AND "
            strSql = strSql & " KAISYA_CD = '" & gstrKaiCd & "' "
            com01Reg = m_Com01.RunSql(strSql, intAfCnt)
            If com01Reg = Com01Def.Com01Err.LockErr Then
                '----------------------------------------------------------------------------------------------------------
                ' DELETE自体がLock待ちタイムアウトになった(以下はINSERTと同じ)
                '----------------------------------------------------------------------------------------------------------
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(担当者マスタ　担当者コード[" & PI_Cd & "])"
                intRc = -115
                Exit Try
            ElseIf com01Reg <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "担当者マスタの更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(担当者マスタ　担当者コード[" & PI_Cd & "])"
                Exit Try
            End If

            ' 他マスタからの削除
            intCheckRc = FncDeleteOtherMst(PI_Cd, PO_ErrMsg)
            If intCheckRc < 0 Then
                Exit Try
            End If

            If PI_CanCommit Then
                m_Com01.Commit()
                ErrTrans = False
            End If

            intRc = 0

        Catch ex As Exception
            ' エラー内容を移し替える 
            Dim trace As StackTrace = New StackTrace
            Dim sf As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message _
                    & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString _
                    & vbCrLf & sf.GetMethod.Name
        Finally
            If intRc <> 0 And _
               PI_CanCommit And _
               ErrTrans Then
                m_Com01.RollBack()
                ErrTrans = False
            End If
        End Try

        Return intRc

    End Function

    ' -----------------------------------------------------------------------------------------------------------
    ' [機能]    マスタに対するロック処理
    '
    ' [引数]    PI_Cd       :更新対象データのコード
    '           PO_ErrMsg   :RETURN時エラーメッセージ(エラー発生時)
    '           省略可能引数.該当データの現在の更新カウンタ　-1(省略時)なら比較チェックせずLock
    '
    ' [戻値]    =0:OK  <0:NG
    ' -----------------------------------------------------------------------------------------------------------
    Public Function FncLockMyRec(ByVal PI_Cd As String, _
                                    ByRef PO_ErrMsg As String, _
                                    Optional ByVal PI_OldCnter As Integer = -1) _
                                    As Integer

        Dim intRc As Integer = -255
        Dim com01Reg As Com01Def.Com01Err
        Dim strSelect As String
        Dim RS As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            ' 該当データをロック
            strSelect = ""
            ' WITH (UPDLOCK) is an SQL Server table hint. It takes an update lock that lasts as
            ' long as the enclosing transaction, so other writers wait, or get LockErr on timeout,
            ' until Commit or RollBack. Outside a transaction the lock ends with the statement.
            strSelect = "SELECT CNTER FROM M29_TANTO WITH (UPDLOCK) "
            strSelect = strSelect & "WHERE "
            strSelect = strSelect & " TAN_CD = '" & FncSqlEsc(PI_Cd) & "' AND "
            strSelect = strSelect & " KAISYA_CD = '" & gstrKaiCd & "'  "

            RS = New DataSet
            com01Reg = m_Com01.ExecuteAdapter(strSelect, RS, "")
            ' A lock timeout leaves intRc at -255, and callers pass that value straight through.
            If com01Reg = Com01Def.Com01Err.LockErr Then
                '------------------------------------------------------------------------------
                ' Lock待ちタイムアウト
                '------------------------------------------------------------------------------
                PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                PO_ErrMsg = PO_ErrMsg & "(担当者マスタ　担当者コード[" & PI_Cd & "])"
                Exit Try
            ElseIf com01Reg = Com01Def.Com01Err.Inv Then
                '------------------------------------------------------------------------------
                ' 該当データが削除されていた
                '------------------------------------------------------------------------------
                PO_ErrMsg = "他の端末または他の処理により削除されています。"
                PO_ErrMsg = PO_ErrMsg & "(担当者マスタ　担当者コード[" & PI_Cd & "])"
                ' -150 tells the caller the row has gone since it was read. FncUpdate and
                ' FncDelete return this code unchanged.
                intRc = -150
                Exit Try
            ElseIf com01Reg <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "ロックに失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(担当者マスタ　担当者コード=" & PI_Cd & ")"
                Exit Try
            End If

            ' -1 means the caller asked for no comparison. For example, the caller read 3, another
            ' session has since updated the row so it stores 4, and 4 <> 3 gives -100.
            If PI_OldCnter <> -1 Then
                ' カウンタ項目が一致するかチェックする場合 
                If CInt(RS.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter Then
                    PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
                    PO_ErrMsg = PO_ErrMsg & "(担当者マスタ　担当者コード[" & PI_Cd & "])"
                    intRc = -100
                    Exit Try
                End If
            End If

            ' Disposed and cleared here so the Finally block does not dispose it again.
            RS.Dispose()
            RS = Nothing

            intRc = 0

        Catch ex As Exception
            ' エラー内容を移し替える 
            Dim trace As StackTrace = New StackTrace
            Dim sf As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message _
                    & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString _
                    & vbCrLf & sf.GetMethod.Name
        Finally
            'インスタンスの解放
            Try
                If RS IsNot Nothing Then
                    RS.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try

        Return intRc
    End Function
    ' -----------------------------------------------------------------------------------------------------------
    ' [機能] 削除処理用の使用中チェック処理
    '
    ' [引数] PI_DelCd   :削除対象コード項目
    '        PO_ErrMsg  :RETURN時エラーメッセージ(エラー発生時)
    '
    ' [戻値] =0:該当レコード無し(削除OK)  <0:該当レコードあり(使用中なので削除NG)またはSQLエラー
    ' -----------------------------------------------------------------------------------------------------------
    Public Function FncDeleteCheck(ByVal PI_DelCd As String, _
                                    ByRef PO_ErrMsg As String) _
                                    As Integer

        Dim intRc As Integer = -255
        Dim com01Reg As Com01Def.Com01Err
        Dim strSelect As String
        Dim RS As DataSet = Nothing
        Dim strTable As String
        Dim strTableName As String
        Dim strCdName As String
        Dim cntTable As Integer

        Try

            PO_ErrMsg = ""

            strTable = ""       ' チェック対象テーブル
            strTableName = ""   ' チェック対象テーブルの和名称
            strCdName = ""      ' チェック対象テーブルのチェック対象カラム名称

            ' Checks 14 tables in a fixed order and stops at the first one that still uses the
            ' code, naming that table in PO_ErrMsg. Case Else is not reached within 0 To 13.
            For cntTable = 0 To 13
                Select Case cntTable
                    Case 0
                        strTable = "D01_MIT_HD"
                        strCdName = "TAN_CD"         ' 見積ヘッダテーブル
                        strTableName = "見積データ "
                    Case 1
                        strTable = "D06_JYU_HD"
                        strCdName = "TAN_CD"         ' 受注ヘッダテーブル
                        strTableName = "受注データ"
                    Case 2
                        strTable = "D11_URI_HD"
                        strCdName = "TAN_CD"         ' 売上ヘッダテーブル
                        strTableName = "売上データ"
                    Case 3
                        strTable = "D21_HTU_HD"
                        strCdName = "TAN_CD"         ' 発注ヘッダテーブル
                        strTableName = "発注データ"
                    Case 4
                        strTable = "D31_SIR_HD"
                        strCdName = "TAN_CD"         ' 仕入ヘッダテーブル
                        strTableName = "仕入データ"
                    Case 5
                        strTable = "D61_SYURI"
                        strCdName = "TAN_CD"         ' 修理ヘッダテーブル
                        strTableName = "修理ﾃﾞｰﾀ"
                    Case 6
                        strTable = "D41_NYUSYU_HD"
                        strCdName = "TAN_CD"         ' 入出庫テーブル
                        strTableName = "入出庫データ"
                    Case 7
                        strTable = "D71_NYUKN_HD"
                        strCdName = "TAN_CD"         ' 入金テーブル
                        strTableName = "入金データ"
                    Case 8
                        strTable = "D81_SHA_HD"
                        strCdName = "TAN_CD"         ' 支払テーブル
                        strTableName = "支払データ"
                    Case 9
                        strTable = "D91_HAISO"
                        strCdName = "HAISO_TAN_CD"   ' 配送テーブル
                        strTableName = "配送データ"
                    Case 10
                        strTable = "M27_TIKU"
                        strCdName = "TAN_CD"         ' 地区マスタ
                        strTableName = "地区マスタ"
                    Case 11
                        strTable = "M32_TOKSK"
                        strCdName = "EIG_TNT_CD"         ' 得意先マスタ
                        strTableName = "得意先マスタ"
                    Case 12
                        strTable = "M42_SIRSK"
                        strCdName = "EIG_TNT_CD"         ' 仕入先マスタ
                        strTableName = "仕入先マスタ"
                    Case 13
                        strTable = "M50_SOUKO"
                        strCdName = "EIG_TNT_CD"         ' 倉庫マスタ
                        strTableName = "倉庫マスタ"
                    Case Else
                        Exit For
                End Select

                strSelect = ""
                ' Builds a query such as SELECT TAN_CD FROM D01_MIT_HD WHERE TAN_CD = 'A01' AND
                ' KAISYA_CD = '...'. The column is HAISO_TAN_CD for delivery data and EIG_TNT_CD
                ' for the three customer, supplier and warehouse masters.
                strSelect = "SELECT " & strCdName & " FROM " & strTable & _
                            " WHERE " & strCdName & " = '" & FncSqlEsc(PI_DelCd) & "' "
                strSelect = strSelect & " AND KAISYA_CD = '" & gstrKaiCd & "' "
                RS = New DataSet

                ' SQL実行
                com01Reg = m_Com01.ExecuteAdapter(strSelect, RS, "")
                ' The code takes Ok to mean at least one referencing row and Inv to mean none.
                ' Only Inv lets the loop continue, so any other code blocks the delete with -255.
                If com01Reg = Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "この担当者は" & strTableName & "で使用されているため削除できません(担当者コード[" & PI_DelCd & "])"
                    Exit Try
                End If

                If com01Reg <> Com01Def.Com01Err.Inv Then
                    PO_ErrMsg = strTableName & "での使用チェックに失敗しました(担当者コード[" & PI_DelCd & "])"
                    Exit Try
                End If
                ' Each iteration's DataSet is disposed before the next one is created.
                RS.Dispose()
            Next


            intRc = 0

        Catch ex As Exception
            ' エラー内容を移し替える 
            Dim trace As StackTrace = New StackTrace
            Dim sf As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message _
                    & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString _
                    & vbCrLf & sf.GetMethod.Name
        End Try

        Return intRc

    End Function

    ' -----------------------------------------------------------------------------------------------------------
    ' [機能]    他マスタからの削除処理
    '
    ' [引数]    PI_DelCdは削除対象のコード項目
    '           PO_ErrMsgはエラーメッセージ
    '
    ' [戻値]    =0:OK  <0:NG
    ' -----------------------------------------------------------------------------------------------------------
    Public Function FncDeleteOtherMst(ByRef PI_DelCd As String, _
                                        ByRef PO_ErrMsg As String) _
                                        As Integer

        Dim intRc As Integer = -255
        Dim strKey As String
        Dim strSql As String
        Dim strTableNm As String
        Dim strWaKeyNm As String
        Dim lngAfCnt As Integer
        Dim intLoopCnt As Integer

        Try

            PO_ErrMsg = ""


            ' The loop runs to 5, but only cases 0 to 2 name a table. At index 3, Case Else jumps
            ' to PROC_EXIT, so three tables are cleared in order: C15_UNYO, M30_KENGEN,
            ' M93_TANTO_YOSAN.
            For intLoopCnt = 0 To 5
                Select Case intLoopCnt
                    Case 0
                        strKey = "C15_UNYO"
                        strWaKeyNm = "TAN_CD"
                        strTableNm = "運用設定マスタ"
                    Case 1
                        strKey = "M30_KENGEN"
                        strWaKeyNm = "TAN_CD"
                        strTableNm = "担当者権限マスタ"
                    Case 2
                        strKey = "M93_TANTO_YOSAN"
                        strWaKeyNm = "TAN_CD"
                        strTableNm = "担当者予算マスタ"
                    Case Else
                        GoTo PROC_EXIT
                End Select

                strSql = ""
                strSql = strSql & "DELETE FROM " & strKey & " WHERE "
                strSql = strSql & strWaKeyNm & " = '" & FncSqlEsc(PI_DelCd) & "' AND "
                strSql = strSql & " KAISYA_CD = '" & gstrKaiCd & "' "

                ' Only a negative result counts as failure. Zero deleted rows is normal, because a
                ' staff member may have no rows in these tables.
                If m_Com01.RunSql(strSql, lngAfCnt) < 0 Then
                    PO_ErrMsg = strTableNm & "からの削除に失敗しました(担当者コード[" & PI_DelCd & "])"
                    Exit Try
                End If

            Next intLoopCnt


' Reached both by the GoTo and by normal loop completion, and both paths report success.
PROC_EXIT:
            intRc = 0

        Catch ex As Exception
            ' エラー内容を移し替える 
            Dim trace As StackTrace = New StackTrace
            Dim sf As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message _
                    & vbCrLf & vbCrLf _
                    & sf.GetMethod.ReflectedType.ToString _
                    & vbCrLf & sf.GetMethod.Name
        End Try

        Return intRc

    End Function

#Region "構造体定義"
    ' -----------------------------------------------------------------------------------------------------------
    ' [機能]    担当者データ構造体
    ' -----------------------------------------------------------------------------------------------------------
    Public Structure gtypTanto
        Dim CD As String                     '担当者コード
        Dim NM As String                     '担当者名
        Dim RM As String                     '担当者略名
        ''' <summary>
        ''' BUKA_CD is stored in M29. BUKA_RM, JIGYOU_CD and JIGYOU_RM are filled only from the
        ''' joins when reading and are never written by FncInsert or FncUpdate.
        ''' </summary>
        Dim BUKA_CD As String
        Dim BUKA_RM As String
        Dim JIGYOU_CD As String
        Dim JIGYOU_RM As String
        ''' <summary>
        ''' FncInsert and FncUpdate write the value as given, and SetToStruct reads it back as
        ''' stored.
        ''' </summary>
        Dim PASS As String
        Dim SIYO_KBN As Integer                     '使用区分
        Dim TRK_YMD As String                     '登録年月日
        Dim MNT_YMD As String                     '更新年月日
        Dim INPMAN As String                    '入力者
        Dim CNTER As Integer                     '更新カウンタ
        ''' <summary>
        ''' Apart from Initialize, no method in this class reads or writes this field.
        ''' </summary>
        Dim KousinSiji As MstDef.defKousin         '更新指示


        Sub Initialize()
            Me.CD = ""
            Me.NM = ""
            Me.RM = ""
            Me.BUKA_CD = ""
            Me.BUKA_RM = ""
            Me.JIGYOU_CD = ""
            Me.JIGYOU_RM = ""
            Me.PASS = ""
            ' 1 is the value that FncMakeSqlRead labels '使用する'.
            SIYO_KBN = 1
            Me.TRK_YMD = ""
            Me.MNT_YMD = ""
            Me.INPMAN = ""
            ' -1 makes FncUpdate skip the counter comparison for a struct that was not filled from
            ' the database.
            Me.CNTER = -1
            KousinSiji = MstDef.defKousin.Skip

        End Sub


    End Structure

    ' -----------------------------------------------------------------------------------------------------------
    ' [機能]    スキーマ「担当者」の検索条件構造体
    ' -----------------------------------------------------------------------------------------------------------
    Public Structure gtypSearch
        ''' <summary>
        ''' Inclusive lower bound on TAN_CD, paired with Cd2 as the upper bound.
        ''' </summary>
        Dim Cd1 As String              ' コード１
        Dim Cd2 As String              ' コード２
        Dim Cd_Not As String              ' コード非対象
        Dim Nm_Like As String                 'LIKE
        Dim Rm_Like As String                 'LIKE
        Dim BukaCd As String
        Dim JigyouCd As String

        ''' <summary>
        ''' All turns the usage filter off. Any other value is compared against TN.SIYO_KBN.
        ''' </summary>
        Dim SiyoKbn As MstDef.defFindSiyoKbn          '使用区分
        Dim TrkDate1 As String                     '登録年月日１
        Dim TrkDate2 As String                     '登録年月日２
        Dim MntDate1 As String                     '更新年月日１
        Dim MntDate2 As String                     '更新年月日２
        Dim Inpman As String                          '入力者
        Dim Cnter As Integer                     '更新カウンタ

        ' ここから下はSQL実行時のみのパラメータ
        Dim Junjo As Integer                          ' 順序(0:コード昇順 1:コード降順 2:事業所・部課・コード順)

        ' 初期化メソッド
        Sub Initialize()
            ' Empty strings together with the All and -1 markers switch every filter off, so
            ' FncMakeSqlRead emits only the company condition.
            Me.Cd1 = ""
            Me.Cd2 = ""
            Me.Cd_Not = ""
            Me.Nm_Like = ""
            Me.Rm_Like = ""
            Me.BukaCd = ""
            Me.JigyouCd = ""

            SiyoKbn = MstDef.defFindSiyoKbn.All
            Me.TrkDate1 = ""
            Me.TrkDate2 = ""
            Me.MntDate1 = ""
            Me.MntDate2 = ""
            Me.Inpman = ""
            Me.Cnter = -1

            ' 0 selects ascending code order in FncMakeSqlRead.
            Me.Junjo = 0
        End Sub
    End Structure

#End Region

End Class
