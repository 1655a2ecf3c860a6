' Reads, inserts, updates and deletes rows of the M20_JIGYOUSYO office master for the company in
' gstrKaiCd, building each SQL statement as text and running it through the shared Com01 instance.
' Reads go through FncMakeSqlRead, which turns the search conditions held in m_Joken into a WHERE
' clause, and SetToStruct copies each result row into a gtypJigyou. Updates and deletes first call
' FncLockMyRec to take an update lock on the row, and updates also compare the CNTER counter to
' detect a change made since the row was read. Deletion is refused while any of sixteen other
' tables still reference the code, and a successful deletion also removes the code's rows from six
' accumulation tables. Every public method returns an integer status, starting from -255 for
' unexpected failure, and passes a message back through PO_ErrMsg.
Option Strict On
Option Explicit On

Imports LornefenFkLib.Com01Def
Imports LornefenFkLib.MstDef

''' <summary>
''' Each instance holds one Com01 and one set of search conditions. m_Joken is shared by every read,
''' and GetOneJigyou overwrites it, so set it again before a list read that follows a single-row
''' read.
''' </summary>
Public Class CLS_M20_Jigyou

    '事業所マスタメンテナンス　データアクセス部

    '抽出情報格納構造体
    Public Structure gtypJigyou
        ''' <summary>事業所コード</summary>
        Dim CD As String
        ''' <summary>事業所名</summary>
        Dim NM As String
        ''' <summary>事業所略名</summary>
        Dim RM As String
        ''' <summary>倉庫コード</summary>
        Dim SOUKO_CD As String
        ''' <summary>倉庫名</summary>
        Dim SOUKO_RM As String
        ''' <summary>印刷文字1</summary>
        Dim PRINT_MOJI1 As String
        ''' <summary>印刷文字2</summary>
        Dim PRINT_MOJI2 As String
        ''' <summary>印刷文字3</summary>
        Dim PRINT_MOJI3 As String
        ''' <summary>口座コード1</summary>
        Dim KOZA_CD_1 As String
        ''' <summary>口座コード2</summary>
        Dim KOZA_CD_2 As String
        ''' <summary>口座コード3</summary>
        Dim KOZA_CD_3 As String
        ''' <summary>口座コード4</summary>
        Dim KOZA_CD_4 As String
        ''' <summary>口座名1</summary>
        Dim KOZA_NM_1 As String
        ''' <summary>口座名2</summary>
        Dim KOZA_NM_2 As String
        ''' <summary>口座名3</summary>
        Dim KOZA_NM_3 As String
        ''' <summary>口座名4</summary>
        Dim KOZA_NM_4 As String
        ''' <summary>登録日</summary>
        Dim TRK_YMD As String
        ''' <summary>更新日</summary>
        Dim MNT_YMD As String
        ''' <summary>入力者ID</summary>
        Dim INPMAN As String
        ''' <summary>更新カウンタ</summary>
        Dim CNTER As Integer
        '-------------------------↓下記は保持しておきたい情報を追加-------------------------
        ''' <summary>更新指示</summary>
        Dim KousinSiji As defKousin

        ''' <summary>初期化</summary>
        Sub Initialize()
            ' Every text field starts empty rather than Nothing. Empty TRK_YMD and MNT_YMD make
            ' FncInsert and FncUpdate write the server time instead.
            CD = ""
            NM = ""
            RM = ""
            SOUKO_CD = ""
            SOUKO_RM = ""
            PRINT_MOJI1 = ""
            PRINT_MOJI2 = ""
            PRINT_MOJI3 = ""
            KOZA_CD_1 = ""
            KOZA_CD_2 = ""
            KOZA_CD_3 = ""
            KOZA_CD_4 = ""
            KOZA_NM_1 = ""
            KOZA_NM_2 = ""
            KOZA_NM_3 = ""
            KOZA_NM_4 = ""
            TRK_YMD = ""
            MNT_YMD = ""
            INPMAN = ""

            ' -1 marks an unknown counter. FncLockMyRec skips the CNTER comparison when it
            ' receives -1, so an update built from a fresh structure is not checked for concurrent
            ' changes.
            CNTER = -1
            ' SetToStruct never sets this field, so rows read from the database carry Skip until
            ' the caller changes it.
            KousinSiji = defKousin.Skip
        End Sub

    End Structure

    ''' <summary>
    ''' Search conditions read by FncMakeSqlRead. An empty string, or a Cnter of -1, leaves that
    ''' condition out of the WHERE clause.
    ''' </summary>
    Public Structure gtypSearch
        '検索パラメータ
        Public Cd1 As String             ''コード1
        ''' <summary>
        ''' Cd1 and Cd2 are inclusive bounds compared as strings, so GetOneJigyou puts the same code
        ''' in both to match one code exactly.
        ''' </summary>
        Public Cd2 As String             ''コード2
        Public Cd_Not As String          ''除外コード
        Public Nm_Like As String         ''名称曖昧
        Public Rm_Like As String         ''略名曖昧
        ''' <summary>
        ''' The date bounds go into the SQL as quoted literals and are compared with the TRK_YMD and
        ''' MNT_YMD columns by the database.
        ''' </summary>
        Public TrkDate1 As String        ''登録日 From
        Public TrkDate2 As String        ''登録日 To
        Public MntDate1 As String        ''更新日 From
        Public MntDate2 As String        ''更新日 To
        Public Inpman As String          ''入力者ID
        Public Cnter As Integer          ''更新カウンタ
        ''' <summary>
        ''' 0 sorts by office code ascending, and any other value sorts descending.
        ''' </summary>
        Public Junjo As Integer          ''抽出順序

        Sub Initialize()
            Cd1 = ""
            Cd2 = ""
            Cd_Not = ""
            Nm_Like = ""
            Rm_Like = ""
            TrkDate1 = ""
            TrkDate2 = ""
            MntDate1 = ""
            MntDate2 = ""
            Inpman = ""

            ' -1 leaves the counter out of the search. 0 is a real counter value, the one
            ' FncInsert writes.
            Cnter = -1
            Junjo = 0
        End Sub

    End Structure

    '-------------------------------------------------------------------------------
    '   定数宣言
    '-------------------------------------------------------------------------------
    Private Const C_CLASS_NAME As String = "CLS_M20_001"
    '-------------------------------------------------------------------------------
    '   メンバー変数
    '-------------------------------------------------------------------------------
    '共通クラス
    Public m_Com01 As Com01
    '抽出条件
    Public m_Joken As gtypSearch

    '-------------------------------------------------------------------------------
    '   コンストラクタ
    '-------------------------------------------------------------------------------
    Public Sub New(ByRef PI_Com01 As Com01)

        ' A missing Com01 is rejected at once, because every query and transaction call in this
        ' class goes through it.
        If PI_Com01 Is Nothing Then
            '例外をthrow
            Throw New Exception("CLS_M20_001初期化エラー  PI_Com01がNothingです")
        End If

        '共通クラス設定
        m_Com01 = PI_Com01

        ' Starts with no conditions, so a first GetJigyou call returns every office of the company
        ' in ascending code order.
        m_Joken.Initialize()

    End Sub

    '''<summary>事業所マスタ取得</summary>
    '''<param name="PO_DataList">(OUT)事業所データ</param>
    '''<param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>ステータス</returns>
    ''' <remarks>
    '''</remarks>
    Public Function GetJigyou(ByRef PO_DataList As List(Of gtypJigyou), ByRef PO_ErrMsg As String) As Integer

        'SQL
        Dim SqlRead As String
        '戻り値
        Dim Ret As Com01Err
        '作業領域
        Dim wDS As DataSet = Nothing
        ' Reused for every row. Because gtypJigyou is a structure, each Add stores its own copy,
        ' so later rows do not overwrite earlier entries.
        Dim wJigyou As New gtypJigyou

        'デフォルトは戻り値「-255：例外エラー終了」でセット
        GetJigyou = -255

        ' Returns 0 with the list filled, or 15 when the query finds no rows. It returns -255 with
        ' a message for a Nothing list, a failed query or an exception.
        Try

            'メッセージ初期化
            PO_ErrMsg = ""

            'パラメータチェック
            If PO_DataList Is Nothing Then
                ' A Nothing list cannot be cleared or filled, so the method stops with -255 before
                ' running any query.
                PO_ErrMsg = "事業所データを設定するリストがNothingです"
                Exit Try
            End If

            ' Cleared before the query, so after any later failure the caller gets an empty list
            ' rather than rows from an earlier call.
            PO_DataList.Clear()

            'SQL初期化
            SqlRead = ""
            SqlRead = FncMakeSqlRead()

            '抽出クエリを実行する
            wDS = New DataSet
            ' An empty table name is passed, and the result is read from Tables(0) below.
            ret = m_Com01.ExecuteAdapter(SqlRead, wDS, "")

            ' Negative statuses are query failures and keep the -255 return.
            If Ret < 0 Then
                PO_ErrMsg = "事業所マスタの読み込みに失敗しました。"
                Exit Try
            End If

            ' Inv is the status the class treats as no matching rows (FncLockMyRec reports it as a
            ' deleted record), so the list stays empty and 15 is returned.
            If Ret = Com01Err.Inv Then
                GetJigyou = 15
                wDS.Dispose()
                wDS = Nothing
                Exit Try
            End If

            'リストの設定処理
            For i As Integer = 0 To wDS.Tables(0).Rows.Count - 1
                'データ行の中身を構造体に移す
                SetToStruct(wDS.Tables(0).Rows(i), wJigyou)
                PO_DataList.Add(wJigyou)
            Next

            '使い終わったのでDataSetは破棄
            wDS.Dispose()
            wDS = Nothing

            '戻り値セット
            GetJigyou = 0

        Catch ex As Exception
            '予想外のエラーはcatchして終了させる
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ' Frame 0 of a new StackTrace is this method itself, so the message gives the
            ' exception text followed by this class's type name and the method name.
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf &
                           st.GetMethod().ReflectedType.ToString() & vbCrLf &
                           st.GetMethod().Name
        Finally
            'データセットの初期化ができていなかった場合
            Try
                ' Disposes the DataSet when an Exit Try or an exception skipped the normal
                ' disposal. Errors from Dispose are swallowed so they cannot replace the result
                ' already set.
                If wDS IsNot Nothing Then
                    'データセット初期化（エラー処理）
                    wDS.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try

    End Function

    '''<summary>取得データをすべてデータリストへ移し変える</summary>
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, ByRef PO_Struct As gtypJigyou)

        ' Reset first, so the reused output holds nothing from the previous row, including
        ' KousinSiji.
        PO_Struct.Initialize()

        With PI_DataRow
            ' CStr throws on a database NULL, so a NULL in any column taken directly from
            ' M20_JIGYOUSYO ends the calling read through its exception handler. Only the joined
            ' warehouse and account names are wrapped in IsNull by the query.
            PO_Struct.CD = CStr(.Item("JIGYOU_CD"))
            PO_Struct.NM = CStr(.Item("JIGYOU_NM"))
            PO_Struct.RM = CStr(.Item("JIGYOU_RM"))
            PO_Struct.SOUKO_CD = CStr(.Item("SOUKO_CD"))
            PO_Struct.SOUKO_RM = CStr(.Item("SOUKO_RM"))
            PO_Struct.PRINT_MOJI1 = CStr(.Item("PRINT_MOJI1"))
            PO_Struct.PRINT_MOJI2 = CStr(.Item("PRINT_MOJI2"))
            PO_Struct.PRINT_MOJI3 = CStr(.Item("PRINT_MOJI3"))
            PO_Struct.KOZA_CD_1 = CStr(.Item("KOZA_CD_1"))
            PO_Struct.KOZA_CD_2 = CStr(.Item("KOZA_CD_2"))
            PO_Struct.KOZA_CD_3 = CStr(.Item("KOZA_CD_3"))
            PO_Struct.KOZA_CD_4 = CStr(.Item("KOZA_CD_4"))
            PO_Struct.KOZA_NM_1 = CStr(.Item("KOZA_NM_1"))
            PO_Struct.KOZA_NM_2 = CStr(.Item("KOZA_NM_2"))
            PO_Struct.KOZA_NM_3 = CStr(.Item("KOZA_NM_3"))
            PO_Struct.KOZA_NM_4 = CStr(.Item("KOZA_NM_4"))
            ' Dates become text through the invariant format info, so the / and : separators come
            ' out the same whatever the machine's culture settings.
            PO_Struct.TRK_YMD = CDate(.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.MNT_YMD = CDate(.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.INPMAN = CStr(.Item("INPMAN"))
            ' FncUpdate later hands this counter to FncLockMyRec to detect an update made in
            ' between.
            PO_Struct.CNTER = CInt(.Item("CNTER"))
        End With

    End Sub

    '''<summary>事業所マスタ取得</summary>
    '''<param name="PO_Ds">(OUT)事業所データ</param>
    '''<param name="PI_TableNm">(IN)データセットに設定するテーブル名称</param>
    '''<param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>ステータス</returns>
    ''' <remarks>
    '''</remarks>
    Public Function GetJigyou(ByRef PO_Ds As DataSet, ByRef PI_TableNm As String, ByRef PO_ErrMsg As String) As Integer

        'SQL
        Dim SqlRead As String
        'ステータス
        Dim Ret As Com01Err

        'デフォルトは戻り値「-255：例外エラー終了」でセット
        GetJigyou = -255

        ' Fills the caller's DataSet under PI_TableNm instead of building structures, and the
        ' caller keeps ownership of that DataSet. Returns 0, 15 for no rows, or -255 with a
        ' message.
        Try

            'メッセージ初期化
            PO_ErrMsg = ""

            'パラメータチェック
            If PO_Ds Is Nothing Then
                PO_ErrMsg = "事業所データを設定するDataSetがNothingです"
                Exit Try
            End If

            'SQL初期化
            SqlRead = ""
            SqlRead = FncMakeSqlRead()

            '抽出クエリを実行する
            Ret = m_Com01.ExecuteAdapter(SqlRead, PO_Ds, PI_TableNm)

            If Ret < 0 Then
                PO_ErrMsg = "事業所マスタの読み込みに失敗しました。"
                Exit Try
            End If

            ' Unlike the list overload, nothing is disposed here, and the caller's DataSet is left
            ' as ExecuteAdapter returned it.
            If Ret = Com01Err.Inv Then
                GetJigyou = 15
                Exit Try
            End If

            '戻り値セット
            GetJigyou = 0

        Catch ex As Exception
            '予想外のエラーはcatchして終了させる
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf &
                           st.GetMethod().ReflectedType.ToString() & vbCrLf &
                           st.GetMethod().Name
        End Try

    End Function

    '''<summary>マスタSELECT文生成処理</summary>
    '''<remarks>SQL文生成処理</remarks>
    Private Function FncMakeSqlRead() As String

        ' Builds one SELECT over the office master, joined to the warehouse and account masters,
        ' filtered by m_Joken and by company code.
        Dim sqlTxt As String = ""

        '初期化
        sqlTxt = ""

        sqlTxt = "SELECT "
        sqlTxt = sqlTxt & " JG.JIGYOU_CD, "
        sqlTxt = sqlTxt & " JG.JIGYOU_NM, "
        sqlTxt = sqlTxt & " JG.JIGYOU_RM, "
        sqlTxt = sqlTxt & " JG.SOUKO_CD, "
        ' LEFT JOIN plus IsNull keeps offices whose warehouse or account codes have no matching
        ' master row. Those columns return an empty name instead of NULL, so SetToStruct's CStr
        ' calls succeed.
        sqlTxt = sqlTxt & " IsNull(SO.SOUKO_RM, '') AS SOUKO_RM, "
        sqlTxt = sqlTxt & " JG.PRINT_MOJI1, "
        sqlTxt = sqlTxt & " JG.PRINT_MOJI2, "
        sqlTxt = sqlTxt & " JG.PRINT_MOJI3, "
        sqlTxt = sqlTxt & " JG.KOZA_CD_1, "
        sqlTxt = sqlTxt & " JG.KOZA_CD_2, "
        sqlTxt = sqlTxt & " JG.KOZA_CD_3, "
        sqlTxt = sqlTxt & " JG.KOZA_CD_4, "
        ' The account master is joined four times under different aliases, one per account code
        ' slot, so each slot gets its own name column.
        sqlTxt = sqlTxt & " IsNull(KZ1.KOZA_NM, '') AS KOZA_NM_1, "
        sqlTxt = sqlTxt & " IsNull(KZ2.KOZA_NM, '') AS KOZA_NM_2, "
        sqlTxt = sqlTxt & " IsNull(KZ3.KOZA_NM, '') AS KOZA_NM_3, "
        sqlTxt = sqlTxt & " IsNull(KZ4.KOZA_NM, '') AS KOZA_NM_4, "
        sqlTxt = sqlTxt & " JG.TRK_YMD, "
        sqlTxt = sqlTxt & " JG.MNT_YMD, "
        sqlTxt = sqlTxt & " JG.INPMAN, "
        sqlTxt = sqlTxt & " JG.CNTER "

        sqlTxt = sqlTxt & "FROM "
        sqlTxt = sqlTxt & " M20_JIGYOUSYO AS JG "
        ' The company code is part of each join condition, so a warehouse or account with the same
        ' code under another company is never matched.
        sqlTxt = sqlTxt & "LEFT JOIN M50_SOUKO AS SO ON SO.SOUKO_CD = JG.SOUKO_CD AND SO.KAISYA_CD = '" & gstrKaiCd & "' "
        sqlTxt = sqlTxt & "LEFT JOIN M24_KOZA AS KZ1 ON KZ1.KOZA_CD = JG.KOZA_CD_1 AND KZ1.KAISYA_CD = '" & gstrKaiCd & "' "
        sqlTxt = sqlTxt & "LEFT JOIN M24_KOZA AS KZ2 ON KZ2.KOZA_CD = JG.KOZA_CD_2 AND KZ2.KAISYA_CD = '" & gstrKaiCd & "' "
        sqlTxt = sqlTxt & "LEFT JOIN M24_KOZA AS KZ3 ON KZ3.KOZA_CD = JG.KOZA_CD_3 AND KZ3.KAISYA_CD = '" & gstrKaiCd & "' "
        sqlTxt = sqlTxt & "LEFT JOIN M24_KOZA AS KZ4 ON KZ4.KOZA_CD = JG.KOZA_CD_4 AND KZ4.KAISYA_CD = '" & gstrKaiCd & "' "

        ' Every optional condition ends with AND, and the company filter is always appended last
        ' to close the chain, so WHERE never dangles even when all conditions are empty. For
        ' example, Cd1 A01 and Cd2 A05 give WHERE JG.JIGYOU_CD >= 'A01' AND JG.JIGYOU_CD <= 'A05'
        ' AND JG.KAISYA_CD = the company code.
        With m_Joken
            '条件設定
            sqlTxt = sqlTxt & "WHERE "

            '事業所CD(From)
            If .Cd1 <> "" Then
                ' Values from m_Joken pass through FncSqlStr so that an embedded single quote
                ' stays inside the literal.
                sqlTxt = sqlTxt & " JG.JIGYOU_CD >= '" & FncSqlStr(.Cd1) & "' AND "
            End If

            '事業所CD(To)
            If .Cd2 <> "" Then
                sqlTxt = sqlTxt & " JG.JIGYOU_CD <= '" & FncSqlStr(.Cd2) & "' AND "
            End If

            '事業所CD(除外)
            If .Cd_Not <> "" Then
                sqlTxt = sqlTxt & " JG.JIGYOU_CD <> '" & FncSqlStr(.Cd_Not) & "' AND "
            End If

            '事業所名(部分一致)
            If .Nm_Like <> "" Then
                ' The value is wrapped in % on both sides for a partial match. A % or _ inside the
                ' value keeps its LIKE meaning, because FncSqlStr only doubles quotes.
                sqlTxt = sqlTxt & " JG.JIGYOU_NM Like '%" & FncSqlStr(.Nm_Like) & "%' AND "
            End If

            '事業所略名(部分一致)
            If .Rm_Like <> "" Then
                sqlTxt = sqlTxt & " JG.JIGYOU_RM Like '%" & FncSqlStr(.Rm_Like) & "%' AND "
            End If

            '登録日(From)
            If .TrkDate1 <> "" Then
                sqlTxt = sqlTxt & " JG.TRK_YMD >= '" & FncSqlStr(.TrkDate1) & "' AND "
            End If

            '登録日(To)
            If .TrkDate2 <> "" Then
                sqlTxt = sqlTxt & " JG.TRK_YMD <= '" & FncSqlStr(.TrkDate2) & "' AND "
            End If

            '更新日(From)
            If .MntDate1 <> "" Then
                sqlTxt = sqlTxt & " JG.MNT_YMD >= '" & FncSqlStr(.MntDate1) & "' AND "
            End If

            '更新日(To)
            If .MntDate2 <> "" Then
                sqlTxt = sqlTxt & " JG.MNT_YMD <= '" & FncSqlStr(.MntDate2) & "' AND "
            End If

            '入力者ID
            If .Inpman <> "" Then
                sqlTxt = sqlTxt & " JG.INPMAN = '" & FncSqlStr(.Inpman) & "' AND "
            End If

            '更新カウンタ
            If .Cnter <> -1 Then
                ' Cnter is numeric and is appended without quotes.
                sqlTxt = sqlTxt & "JG. CNTER = " & .Cnter & " AND "
            End If

            sqlTxt = sqlTxt & " JG.KAISYA_CD = '" & gstrKaiCd & "' "

            '順序
            If .Junjo = 0 Then
                ' Junjo 0 sorts ascending, and any other value sorts descending.
                sqlTxt = sqlTxt & "ORDER BY JG.JIGYOU_CD ASC "
            Else
                sqlTxt = sqlTxt & "ORDER BY JG.JIGYOU_CD DESC "
            End If

        End With

        FncMakeSqlRead = sqlTxt

    End Function

    '''<summary>事業所マスタの特定の１データ取得</summary>
    '''<param name="PI_Cd">(IN)事業所コード</param>
    '''<param name="PO_Data">(OUT)事業所データ</param>
    '''<param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>ステータス</returns>
    ''' <remarks>
    '''</remarks>
    Public Function GetOneJigyou(ByVal PI_Cd As String, ByRef PO_Data As gtypJigyou, ByRef PO_ErrMsg As String) As Integer

        'SQL
        Dim SqlRead As String
        Dim Ret As Com01Err
        Dim wDS As DataSet = Nothing

        'デフォルトは戻り値「-255：例外エラー終了」でセット
        GetOneJigyou = -255

        ' Returns 0 with PO_Data filled, or 15 with PO_Data left initialized when no row matches.
        ' It returns -255 with a message on failure.
        Try

            'メッセージ初期化
            PO_ErrMsg = ""

            '初期化
            PO_Data.Initialize()
            ' Replaces every search condition in the shared m_Joken, so later GetJigyou calls on
            ' this instance stay limited to this code until the caller sets new conditions.
            m_Joken.Initialize()

            ' Equal From and To bounds turn the range into an exact match on the code.
            m_Joken.Cd1 = PI_Cd
            m_Joken.Cd2 = PI_Cd

            'SQL初期化
            SqlRead = ""
            SqlRead = FncMakeSqlRead()

            '抽出クエリを実行する
            wDS = New DataSet
            Ret = m_Com01.ExecuteAdapter(SqlRead, wDS, "")

            If Ret < 0 Then
                PO_ErrMsg = "事業所マスタの読み込みに失敗しました。"
                Exit Try
            End If

            ' Returning here when no row matches keeps the Rows(0) access below from failing on an
            ' empty table.
            If Ret = Com01Err.Inv Then
                GetOneJigyou = 15
                wDS.Dispose()
                wDS = Nothing
                Exit Try
            End If

            'データ行の中身を構造体に移す
            SetToStruct(wDS.Tables(0).Rows(0), PO_Data)

            ' Only the first returned row is copied into PO_Data.
            wDS.Dispose()
            wDS = Nothing

            '戻り値セット
            GetOneJigyou = 0

        Catch ex As Exception
            '予想外のエラーはcatchして終了させる
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf &
                           st.GetMethod().ReflectedType.ToString() & vbCrLf &
                           st.GetMethod().Name
        Finally
            'データセットの初期化ができていなかった場合
            Try
                If wDS IsNot Nothing Then
                    'データセット初期化（エラー処理）
                    wDS.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try

    End Function

    ''' <summary>
    ''' [事業所マスタ] 新規登録処理を実行する
    ''' </summary>
    ''' <param name="PI_AddStruct">登録データが格納された構造体</param>
    ''' <param name="PI_CanCommit">トランザクションをコミットするかどうか(False:しない True:する)</param>
    ''' <param name="PO_ErrMsg">エラー時のエラーメッセージを返す</param>
    ''' <returns>0:正常終了 それ以外：エラー終了</returns>
    ''' <remarks></remarks>
    Public Function FncInsert(ByRef PI_AddStruct As gtypJigyou, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        Dim Ret As Com01Err
        Dim bTran As Boolean = False
        Dim SqlTxt As String

        'デフォルトは内部で決めた値「-255：例外エラー終了」でセット
        FncInsert = -255

        ' Returns 0 on success, -100 when the key already exists and -115 on a lock conflict. Any
        ' other failure returns -255, with the message in PO_ErrMsg.
        Try

            'メッセージ初期化
            PO_ErrMsg = ""

            'トランザクション開始

            If PI_CanCommit = True Then
                ' With PI_CanCommit True, this method owns the transaction: it begins it, commits
                ' on success and rolls back otherwise. With False, it runs inside whatever
                ' transaction the caller holds and neither commits nor rolls back.
                Ret = m_Com01.BeginTrans()
                If Ret <> Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                ' bTran records that a transaction was opened here, so Finally only rolls back a
                ' transaction this call started.
                bTran = True
            End If

            'SQL文初期化
            SqlTxt = ""

            SqlTxt = "INSERT INTO M20_JIGYOUSYO ("
            SqlTxt = SqlTxt & " KAISYA_CD, "
            SqlTxt = SqlTxt & " JIGYOU_CD, "
            SqlTxt = SqlTxt & " JIGYOU_NM, "
            SqlTxt = SqlTxt & " JIGYOU_RM, "
            SqlTxt = SqlTxt & " SOUKO_CD, "
            SqlTxt = SqlTxt & " PRINT_MOJI1, "
            SqlTxt = SqlTxt & " PRINT_MOJI2, "
            SqlTxt = SqlTxt & " PRINT_MOJI3, "
            SqlTxt = SqlTxt & " KOZA_CD_1, "
            SqlTxt = SqlTxt & " KOZA_CD_2, "
            SqlTxt = SqlTxt & " KOZA_CD_3, "
            SqlTxt = SqlTxt & " KOZA_CD_4, "
            SqlTxt = SqlTxt & " TRK_YMD, "
            SqlTxt = SqlTxt & " MNT_YMD, "
            SqlTxt = SqlTxt & " INPMAN, "
            SqlTxt = SqlTxt & " CNTER "
            SqlTxt = SqlTxt & ") VALUES ("
            ' KAISYA_CD comes from gstrKaiCd, not from the structure, so rows are always written
            ' for the current company.
            SqlTxt = SqlTxt & "'" & gstrKaiCd & "', "
            SqlTxt = SqlTxt & "'" & FncSqlStr(PI_AddStruct.CD) & "', "
            SqlTxt = SqlTxt & "'" & FncSqlStr(PI_AddStruct.NM) & "', "
            SqlTxt = SqlTxt & "'" & FncSqlStr(PI_AddStruct.RM) & "', "
            SqlTxt = SqlTxt & "'" & FncSqlStr(PI_AddStruct.SOUKO_CD) & "', "
            SqlTxt = SqlTxt & "'" & FncSqlStr(PI_AddStruct.PRINT_MOJI1) & "', "
            SqlTxt = SqlTxt & "'" & FncSqlStr(PI_AddStruct.PRINT_MOJI2) & "', "
            SqlTxt = SqlTxt & "'" & FncSqlStr(PI_AddStruct.PRINT_MOJI3) & "', "
            SqlTxt = SqlTxt & "'" & FncSqlStr(PI_AddStruct.KOZA_CD_1) & "', "
            SqlTxt = SqlTxt & "'" & FncSqlStr(PI_AddStruct.KOZA_CD_2) & "', "
            SqlTxt = SqlTxt & "'" & FncSqlStr(PI_AddStruct.KOZA_CD_3) & "', "
            SqlTxt = SqlTxt & "'" & FncSqlStr(PI_AddStruct.KOZA_CD_4) & "', "
            ' An empty date in the structure is replaced by the server time from
            ' gcnnMain.GetSvrTime, which is inserted without FncSqlStr.
            If PI_AddStruct.TRK_YMD <> "" Then
                SqlTxt = SqlTxt & "'" & FncSqlStr(PI_AddStruct.TRK_YMD) & "', "
            Else
                SqlTxt = SqlTxt & " '" & gcnnMain.GetSvrTime(False) & "', "
            End If
            If PI_AddStruct.MNT_YMD <> "" Then
                SqlTxt = SqlTxt & "'" & FncSqlStr(PI_AddStruct.MNT_YMD) & "', "
            Else
                SqlTxt = SqlTxt & " '" & gcnnMain.GetSvrTime(False) & "', "
            End If
            SqlTxt = SqlTxt & "'" & FncSqlStr(PI_AddStruct.INPMAN) & "', "

            '更新カウンタ
            SqlTxt = SqlTxt & "0 "

            ' The values list ends with CNTER fixed at 0, whatever PI_AddStruct.CNTER holds, and
            ' each FncUpdate raises it by one.
            SqlTxt = SqlTxt & ") "

            'SQL実行
            Ret = m_Com01.RunSql(SqlTxt)

            ' Each RunSql status maps to its own return code, so the caller can tell a duplicate
            ' key (-100) from a lock conflict (-115). Other failures keep -255.
            If Ret = Com01Err.PrKeyErr Then
                '別の処理で、同じキー項目の登録を行っている
                PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(事業所マスタ　事業所コード[" & PI_AddStruct.CD & "])"

                FncInsert = -100
                Exit Try
            ElseIf Ret = Com01Err.LockErr Then
                '排他エラー（処理での排他）
                PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(事業所マスタ　事業所コード[" & PI_AddStruct.CD & "])"

                FncInsert = -115
                Exit Try
            ElseIf Ret <> Com01Err.Ok Then
                PO_ErrMsg = "事業所マスタの追加に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(事業所マスタ　事業所コード[" & PI_AddStruct.CD & "])"
                Exit Try
            End If

            If PI_CanCommit = True Then
                'コミット
                Call m_Com01.Commit()
                ' Cleared after commit so the Finally block does not try to roll back a committed
                ' transaction.
                bTran = False
            End If

            '正常終了
            FncInsert = 0

        Catch ex As Exception
            '予想外のエラーはcatchして終了させる
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf &
                           st.GetMethod().ReflectedType.ToString() & vbCrLf &
                           st.GetMethod().Name
        Finally
            'コミットしていない場合、ロールバック
            If FncInsert <> Com01Err.Ok And PI_CanCommit = True And bTran = True Then
                'ロールバック
                Call m_Com01.RollBack()
                ' The rollback runs when the result is anything but the Ok status and this call
                ' opened the transaction. When PI_CanCommit is False, a failed insert is left for
                ' the caller to roll back.
                bTran = False
            End If
        End Try

    End Function


    ''' <summary>
    ''' [事業所マスタ] 更新データを指定して、更新処理を実行する
    ''' </summary>
    ''' <param name="PI_UpdStruct">更新データが格納された構造体</param>
    ''' <param name="PI_CanCommit">トランザクションをコミットするかどうか(False:しない True:する)</param>
    ''' <param name="PO_ErrMsg">エラー時のエラーメッセージを返す</param>
    ''' <returns>0:正常終了 それ以外：エラー終了</returns>
    ''' <remarks></remarks>
    Public Function FncUpdate(ByRef PI_UpdStruct As gtypJigyou, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        '更新件数
        Dim wUpdCnt As Integer
        Dim Ret As Com01Err
        Dim LockRet As Integer
        'トランザクション管理フラグ
        Dim bTran As Boolean = False
        '更新SQL
        Dim SqlTxt As String

        '戻り値デフォルトセット
        FncUpdate = -255

        ' Returns 0 on success, or FncLockMyRec's code when locking fails (-100 counter changed,
        ' -150 row gone, -255 other). A lock conflict from the UPDATE returns -115, and -255
        ' covers everything else, including no row updated.
        Try

            'メッセージ初期化
            PO_ErrMsg = ""

            'トランザクション開始

            If PI_CanCommit = True Then
                Ret = m_Com01.BeginTrans()
                If Ret <> Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                bTran = True
            End If

            'ロック
            LockRet = FncLockMyRec(PI_UpdStruct.CD, PO_ErrMsg, PI_UpdStruct.CNTER)
            ' The lock is taken inside the transaction before the UPDATE, with PI_UpdStruct.CNTER
            ' as the expected counter. For example, if the row was read with CNTER 3 and another
            ' process has since raised it to 4, the lock returns -100 and nothing is written.
            If LockRet <> 0 Then
                FncUpdate = LockRet
                Exit Try
            End If

            SqlTxt = ""

            'SQL文の設定
            SqlTxt = "UPDATE M20_JIGYOUSYO SET "
            ' JIGYOU_CD, KAISYA_CD and TRK_YMD are not in the SET list, so an update never changes
            ' the key or the registration date.
            SqlTxt = SqlTxt & " JIGYOU_NM = '" & FncSqlStr(PI_UpdStruct.NM) & "', "
            SqlTxt = SqlTxt & " JIGYOU_RM = '" & FncSqlStr(PI_UpdStruct.RM) & "', "
            SqlTxt = SqlTxt & " SOUKO_CD = '" & FncSqlStr(PI_UpdStruct.SOUKO_CD) & "', "
            SqlTxt = SqlTxt & " PRINT_MOJI1 = '" & FncSqlStr(PI_UpdStruct.PRINT_MOJI1) & "', "
            SqlTxt = SqlTxt & " PRINT_MOJI2 = '" & FncSqlStr(PI_UpdStruct.PRINT_MOJI2) & "', "
            SqlTxt = SqlTxt & " PRINT_MOJI3 = '" & FncSqlStr(PI_UpdStruct.PRINT_MOJI3) & "', "
            SqlTxt = SqlTxt & " KOZA_CD_1 = '" & FncSqlStr(PI_UpdStruct.KOZA_CD_1) & "', "
            SqlTxt = SqlTxt & " KOZA_CD_2 = '" & FncSqlStr(PI_UpdStruct.KOZA_CD_2) & "', "
            SqlTxt = SqlTxt & " KOZA_CD_3 = '" & FncSqlStr(PI_UpdStruct.KOZA_CD_3) & "', "
            SqlTxt = SqlTxt & " KOZA_CD_4 = '" & FncSqlStr(PI_UpdStruct.KOZA_CD_4) & "', "
            ' An empty MNT_YMD is replaced by the current server time.
            If PI_UpdStruct.MNT_YMD <> "" Then
                SqlTxt = SqlTxt & " MNT_YMD = '" & FncSqlStr(PI_UpdStruct.MNT_YMD) & "', "
            Else
                SqlTxt = SqlTxt & " MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "',"
            End If
            SqlTxt = SqlTxt & " INPMAN = '" & FncSqlStr(PI_UpdStruct.INPMAN) & "', "

            '更新カウンタ
            SqlTxt = SqlTxt & " CNTER = (CNTER + 1) "

            'WHERE句の設定
            SqlTxt = SqlTxt & "WHERE "
            ' Rows are matched by office code and company only, since the counter was already
            ' checked under the update lock. The SET clause raises CNTER by one in the database,
            ' so counters held by other readers stop matching.
            SqlTxt = SqlTxt & " JIGYOU_CD = '" & FncSqlStr(PI_UpdStruct.CD) & "' AND "
            SqlTxt = SqlTxt & " KAISYA_CD = '" & gstrKaiCd & "' "

            'SQLの実行
            Ret = m_Com01.RunSql(SqlTxt, wUpdCnt)

            '正常時は処理件数=1が返る
            If Ret = Com01Err.LockErr Then
                '排他エラー（処理での排他）
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(事業所マスタ　事業所コード[" & PI_UpdStruct.CD & "])"

                FncUpdate = -115
                Exit Try
            ElseIf Ret <> Com01Err.Ok Then
                PO_ErrMsg = "事業所マスタの更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(事業所マスタ　事業所コード[" & PI_UpdStruct.CD & "])"
                Exit Try
            ElseIf wUpdCnt <> 1 Then
                ' RunSql reports the affected row count in wUpdCnt. Any count other than exactly
                ' one is treated as failure, so the update rolls back and -255 is returned.
                PO_ErrMsg = "更新データがありませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(事業所マスタ　事業所コード[" & PI_UpdStruct.CD & "])"
                Exit Try
            End If

            If PI_CanCommit = True Then
                'コミット
                Call m_Com01.Commit()
                bTran = False
            End If

            FncUpdate = 0

        Catch ex As Exception
            '予想外のエラーはcatchして終了させる
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf &
                           st.GetMethod().ReflectedType.ToString() & vbCrLf &
                           st.GetMethod().Name
        Finally
            'コミットしていない場合、ロールバック
            If FncUpdate <> Com01Err.Ok And PI_CanCommit = True And bTran = True Then
                'ロールバック
                Call m_Com01.RollBack()
                bTran = False
            End If
        End Try

    End Function

    ''' <summary>
    ''' 指定された事業所コードのマスタレコードを削除する
    ''' </summary>
    ''' <param name="PI_Cd">事業所コード</param>
    ''' <param name="PI_CanCommit">トランザクションをコミットするかどうか(False:しない True:する)</param>
    ''' <param name="PO_ErrMsg">エラー時のエラーメッセージを返す</param>
    ''' <returns>0:正常終了 それ以外：エラー終了</returns>
    ''' <remarks></remarks>
    Public Function FncDelete(ByVal PI_Cd As String, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer

        'トランザクション管理フラグ
        Dim bTran As Boolean = False
        Dim Ret As Com01Err
        Dim SqlTxt As String
        Dim LockRet As Integer
        Dim DelChk As Integer

        '戻り値デフォルトセット
        FncDelete = -255

        ' Returns 0 on success, or FncLockMyRec's code when locking fails. A lock conflict from
        ' the DELETE returns -115, and -255 covers everything else, including a code still
        ' referenced elsewhere.
        Try

            'メッセージ初期化
            PO_ErrMsg = ""

            '削除ができる状況か確認する
            DelChk = FncDeleteCheck(PI_Cd, PO_ErrMsg)
            ' The usage check runs before any transaction is opened. FncDeleteCheck returns a
            ' negative value both when the code is referenced and when a check query fails, and
            ' its message is passed through unchanged.
            If DelChk < 0 Then
                Exit Try
            ElseIf DelChk = 15 Then
                '削除できない場合
                FncDelete = -105
                Exit Try
            End If

            '削除可能な場合は、更新処理をとおす

            If PI_CanCommit = True Then
                'トランザクションの開始
                Ret = m_Com01.BeginTrans()
                If Ret <> Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                bTran = True
            End If

            '処理での排他制御のため、レコードをロックする
            '排他制御
            LockRet = FncLockMyRec(PI_Cd, PO_ErrMsg)
            ' No expected counter is passed, so the delete only requires that the row still exists
            ' and can be locked. A row changed since the caller read it is still deleted.
            If LockRet <> 0 Then
                FncDelete = LockRet
                Exit Try
            End If

            SqlTxt = ""

            'SQL文の設定
            SqlTxt = "DELETE FROM M20_JIGYOUSYO "

            'WHERE文の設定
            SqlTxt = SqlTxt & "WHERE "
            SqlTxt = SqlTxt & " JIGYOU_CD = '" & FncSqlStr(PI_Cd) & "' AND "
            SqlTxt = SqlTxt & " KAISYA_CD = '" & gstrKaiCd & "' "

            '正常時は処理件数=1が返る
            Ret = m_Com01.RunSql(SqlTxt)

            ' RunSql is called without a row count, so the DELETE is not checked for how many rows
            ' it removed. The lock step has already confirmed the row exists.
            If Ret = Com01Err.LockErr Then
                '排他エラー（処理での排他）
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(事業所マスタ　事業所コード[" & PI_Cd & "])"

                FncDelete = -115
                Exit Try
            ElseIf Ret <> Com01Err.Ok Then
                PO_ErrMsg = "事業所マスタの更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(事業所マスタ　事業所コード[" & PI_Cd & "])"
                Exit Try
            End If

            '他のマスタから削除する
            DelChk = FncDeleteOtherMst(PI_Cd, PO_ErrMsg)
            ' The accumulation rows are removed in the same transaction as the master row, so a
            ' failure here rolls both back when this method owns the transaction.
            If DelChk < 0 Then
                Exit Try
            End If

            If PI_CanCommit = True Then
                'コミット
                Call m_Com01.Commit()
                bTran = False
            End If

            '戻り値セット
            FncDelete = 0

        Catch ex As Exception
            '予想外のエラーはcatchして終了させる
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf &
                           st.GetMethod().ReflectedType.ToString() & vbCrLf &
                           st.GetMethod().Name
        Finally
            'コミットしていない場合、ロールバック
            If FncDelete <> Com01Err.Ok And PI_CanCommit = True And bTran = True Then
                'ロールバック
                Call m_Com01.RollBack()
                bTran = False
            End If
        End Try

    End Function


    ''' <summary>
    ''' 事業所マスタの指定されたコードのレコードをロックする
    ''' </summary>
    ''' <param name="PI_Cd">事業所コード</param>
    ''' <param name="PO_ErrMsg">エラー時のエラーメッセージを返す</param>
    ''' <returns>0:正常終了 それ以外：エラー終了</returns>
    ''' <remarks></remarks>
    Public Function FncLockMyRec(ByVal PI_Cd As String, ByRef PO_ErrMsg As String, Optional ByVal PI_OldCnter As Integer = -1) As Integer

        'SQL
        Dim SqlRead As String
        Dim Ret As Com01Err
        Dim wDS As DataSet = Nothing

        '戻り値デフォルトセット
        FncLockMyRec = -255

        ' Selects the row's counter with the SQL Server UPDLOCK hint, which holds an update lock
        ' until the surrounding transaction ends, so it only guards later statements while a
        ' transaction is open. Returns 0 when locked, -150 when the row is gone, -100 on a counter
        ' mismatch, and -255 with a message otherwise.
        Try

            'メッセージ初期化
            PO_ErrMsg = ""

            'SQL初期化
            SqlRead = ""

            SqlRead = "SELECT CNTER FROM M20_JIGYOUSYO WITH (UPDLOCK) "
            SqlRead = SqlRead & "WHERE "
            SqlRead = SqlRead & " JIGYOU_CD = '" & FncSqlStr(PI_Cd) & "' AND "
            SqlRead = SqlRead & " KAISYA_CD = '" & gstrKaiCd & "' "

            '抽出クエリを実行する
            wDS = New DataSet
            Ret = m_Com01.ExecuteAdapter(SqlRead, wDS, "")

            ' A lock conflict leaves the return at -255 here, unlike the -115 that FncUpdate and
            ' FncDelete return for a conflict reported by RunSql.
            If Ret = Com01Err.LockErr Then
                '排他エラー
                PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                PO_ErrMsg = PO_ErrMsg & "(事業所マスタ　事業所コード[" & PI_Cd & "])"
                Exit Try
            ElseIf Ret <> Com01Err.Ok AndAlso Ret <> Com01Err.Inv Then
                PO_ErrMsg = "ロックに失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(事業所マスタ　事業所コード[" & PI_Cd & "])"
                Exit Try
            ElseIf Ret = Com01Err.Inv Then
                ' Inv means no row matched the code and company, and it is reported as a deletion
                ' by another process.
                PO_ErrMsg = "他の端末または他の処理により削除されています。"
                PO_ErrMsg = PO_ErrMsg & "(事業所マスタ　事業所コード[" & PI_Cd & "])"

                FncLockMyRec = -150
                Exit Try
            ElseIf PI_OldCnter <> -1 Then
                ' Reached only with a row present, so Rows(0) exists. The stored counter must
                ' equal the one the caller read: a caller who read 5 while the row now holds 6
                ' gets -100.
                If CInt(wDS.Tables(0).Rows(0)("CNTER")) <> PI_OldCnter Then
                    '更新カウンタ不一致（更新カウンタつきテーブルのみ）
                    PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
                    PO_ErrMsg = PO_ErrMsg & "(事業所マスタ　事業所コード[" & PI_Cd & "])"

                    FncLockMyRec = -100
                    Exit Try
                End If
            End If

            'データセット初期化
            wDS.Dispose()
            wDS = Nothing

            '戻り値セット
            FncLockMyRec = 0

        Catch ex As Exception
            '予想外のエラーはcatchして終了させる
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf &
                           st.GetMethod().ReflectedType.ToString() & vbCrLf &
                           st.GetMethod().Name
        Finally
            'データセットの初期化ができていなかった場合
            Try
                If wDS IsNot Nothing Then
                    'データセット初期化（エラー処理）
                    wDS.Dispose()
                End If
            Catch ex As Exception

            End Try
        End Try

    End Function

    ''' <summary>
    ''' 事業所マスタが、他のマスタ・トランデータから使われていないかのチェック
    ''' </summary>
    ''' <param name="PI_DelCd">削除しようとしている事業所コード</param>
    ''' <param name="PO_ErrMsg">エラー時のエラーメッセージを返す</param>
    ''' <returns>0:正常終了 それ以外：エラー終了</returns>
    ''' <remarks></remarks>
    Public Function FncDeleteCheck(ByVal PI_DelCd As String, ByRef PO_ErrMsg As String) As Integer

        'このマスタコードが使われている行を検索するSQL
        Dim SqlT As String
        Dim Ret As Com01Err
        '作業領域
        Dim wDS As DataSet = Nothing
        Dim wTblNm As String
        Dim wTblOwner As String
        Dim wCnt As Integer

        'デフォルトは戻り値「-255：例外エラー終了」でセット
        FncDeleteCheck = -255

        ' Queries sixteen tables one at a time for rows with this office code and company, and
        ' stops at the first table that has one. Returns 0 only when no table matches. A match or
        ' a failed query leaves -255 with a message naming the table.
        Try

            'メッセージ初期化
            PO_ErrMsg = ""


            wTblNm = ""
            wTblOwner = ""
            wCnt = 0

            Do
                ' wCnt runs from 0 to 15, and each pass picks one table plus a display name for
                ' messages. Adding a table means adding a Case and raising the 15 in the Loop
                ' Until condition.
                Select Case wCnt

                    Case 0
                        wTblNm = "D01_MIT_HD"
                        wTblOwner = "見積データ"

                    Case 1
                        wTblNm = "D06_JYU_HD"
                        wTblOwner = "受注データ"

                    Case 2
                        wTblNm = "D11_URI_HD"
                        wTblOwner = "売上データ"

                    Case 3
                        wTblNm = "D21_HTU_HD"
                        wTblOwner = "発注データ"

                    Case 4
                        wTblNm = "D31_SIR_HD"
                        wTblOwner = "仕入データ"

                    Case 5
                        wTblNm = "D41_NYUSYU_HD"
                        wTblOwner = "入出庫データ"

                        '2011/12/13 修理データ追加
                    Case 6
                        wTblNm = "D61_SYURI"
                        wTblOwner = "修理ﾃﾞｰﾀ"

                    Case 7
                        wTblNm = "D71_NYUKN_HD"
                        wTblOwner = "入金データ"

                    Case 8
                        wTblNm = "D81_SHA_HD"
                        wTblOwner = "支払データ"

                    Case 9
                        wTblNm = "M28_BUKA"
                        wTblOwner = "部課マスタ"

                    Case 10
                        wTblNm = "M32_TOKSK"
                        wTblOwner = "得意先マスタ"

                    Case 11
                        wTblNm = "M33_NOUNYUSAKI"
                        wTblOwner = "納入先マスタ"

                    Case 12
                        wTblNm = "M34_CHOKUSOSAKI"
                        wTblOwner = "直送先マスタ"

                    Case 13
                        wTblNm = "M42_SIRSK"
                        wTblOwner = "仕入先マスタ"

                    Case 14
                        wTblNm = "M50_SOUKO"
                        wTblOwner = "倉庫マスタ"

                    Case 15
                        wTblNm = "M52_HIN"
                        wTblOwner = "商品マスタ"

                End Select

                SqlT = ""
                '使用有無を確認するSQL
                SqlT = "SELECT JIGYOU_CD FROM " & wTblNm & " WHERE JIGYOU_CD = '" & FncSqlStr(PI_DelCd) & "' "
                SqlT = SqlT & " AND KAISYA_CD = '" & gstrKaiCd & "' "
                wDS = New DataSet
                Ret = m_Com01.ExecuteAdapter(SqlT, wDS, "")
                ' Ok here means at least one row was found, since Inv is the status for no rows.
                ' Only existence matters, and the selected column is never read.
                If Ret = Com01Err.Ok Then
                    PO_ErrMsg = "この事業所は" & wTblOwner & "で使用されているため削除できません(事業所コード[" & PI_DelCd & "])"

                    Exit Try
                ElseIf Ret <> Com01Err.Inv Then
                    ' Any status other than Ok or Inv is a failed query, and the check stops
                    ' rather than assume the code is unused.
                    PO_ErrMsg = wTblOwner & "での使用チェックに失敗しました(事業所コード[" & PI_DelCd & "])"

                    Exit Try
                End If

                'データセット初期化
                wDS.Dispose()

                wCnt = wCnt + 1

            Loop Until wCnt > 15

            '戻り値セット
            FncDeleteCheck = 0

        Catch ex As Exception
            '予想外のエラーはcatchして終了させる
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf &
                           st.GetMethod().ReflectedType.ToString() & vbCrLf &
                           st.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' 他のマスタの事業所コードの削除
    ''' </summary>
    ''' <param name="PI_DelCd">削除する事業所コード</param>
    ''' <param name="PO_ErrMsg">エラー時のエラーメッセージを返す</param>
    ''' <returns>0:正常終了 それ以外：エラー終了</returns>
    ''' <remarks></remarks>
    Public Function FncDeleteOtherMst(ByRef PI_DelCd As String, ByRef PO_ErrMsg As String) As Integer

        Dim SqlDel As String
        '更新トランザクション用SQL
        Dim DeleteSql As String
        Dim TblNm As String
        Dim TblExpl As String

        'デフォルトは内部で決めた定数「-255：例外エラー終了」でセット
        FncDeleteOtherMst = -255

        ' Deletes this office code's rows for the current company from six accumulation tables in
        ' turn, inside whatever transaction the caller holds, without opening or committing one
        ' itself. Returns 0 when all six succeed, or -255 with a message naming the first table
        ' that failed.
        Try

            'メッセージ初期化
            PO_ErrMsg = ""

            'DELETEのSQLは共通
            'DELETEの部分でテーブル名が異なる
            Dim iCnt As Integer = 0
            Do
                ' iCnt runs from 0 to 5, and Loop Until iCnt > 5 ends the loop after the sixth
                ' table. A new table needs a Case and a higher bound.
                Select Case iCnt
                    Case 0
                        TblNm = "R11_URINYUKN"
                        TblExpl = "得意先売上入金累計"
                    Case 1
                        TblNm = "R12_SEIQ"
                        TblExpl = "得意先請求累計"
                        '2011/08/08 得意先売上入金前受累計を追加
                    Case 2
                        TblNm = "R14_URINYUKNMAE"
                        TblExpl = "得意先売上入金前受累計"

                    Case 3
                        TblNm = "R21_SIRSHA"
                        TblExpl = "仕入先仕入支払累計"
                    Case 4
                        TblNm = "R22_SIHA"
                        TblExpl = "仕入先支払累計"
                        '2011/08/08 仕入先前払累計を追加
                    Case 5
                        TblNm = "R24_SIRSHAMAE"
                        TblExpl = "仕入先前払累計"
                    Case Else
                        Exit Do
                End Select

                DeleteSql = ""
                DeleteSql = DeleteSql & "DELETE FROM " & TblNm & " WHERE "
                DeleteSql = DeleteSql & " JIGYOU_CD = '" & FncSqlStr(PI_DelCd) & "' AND "
                DeleteSql = DeleteSql & " KAISYA_CD = '" & gstrKaiCd & "' "

                SqlDel = DeleteSql
                ' Only a negative status counts as failure, so removing zero rows is accepted for
                ' an office with no accumulated rows.
                If m_Com01.RunSql(SqlDel) < 0 Then
                    PO_ErrMsg = TblExpl & "からの削除に失敗しました(事業所コード[" & PI_DelCd & "])"
                    Exit Try
                End If

                iCnt = iCnt + 1

            Loop Until iCnt > 5

            '戻り値セット
            FncDeleteOtherMst = 0

        Catch ex As Exception
            '予想外のエラーはcatchして終了させる
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf &
                           st.GetMethod().ReflectedType.ToString() & vbCrLf &
                           st.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' SQL文字列リテラル用に単一引用符をエスケープする
    ''' </summary>
    ''' <param name="PI_Val">埋め込む値</param>
    ''' <returns>エスケープ後の値</returns>
    Private Function FncSqlStr(ByVal PI_Val As String) As String

        ' Nothing is returned as is. VB's & treats a Nothing string as empty, so the literal
        ' becomes ''.
        If PI_Val Is Nothing Then
            Return PI_Val
        End If

        ' Doubling each single quote keeps the value inside its quoted literal: a'b becomes a''b.
        Return PI_Val.Replace("'", "''")

    End Function

End Class
