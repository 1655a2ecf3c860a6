' Reads, inserts, deletes and locks rows of the M61_KIKAN_TNK period-price table through the Com01
' object given to the constructor, always limited to the company code in FK01.gstrKaiCd. Every
' read builds its SELECT with FncMakeSqlRead, which left-joins M52_HIN for product names. The
' result is either copied row by row into gtypKikanTnk values by SetToStruct, or left in a DataSet
' the caller supplies. FncInsert can begin, commit and roll back its own transaction when asked;
' FncDelete and FncLockMyRec never begin or end one. FncLockMyRec takes update locks and compares
' the update counter before a caller changes the rows. The Get and Fnc methods report through an
' Integer return code and an error-message string instead of throwing.
Imports System.Globalization

''' <summary>
''' M61_KIKAN_TNKテーブルアクセスクラス
''' </summary>
Public Class CLS_M61_KikanTnk

    '基本構造体
#Region "構造体"

    ''' <summary>
    ''' 期間単価レコード取得用構造体
    ''' </summary>
    Public Structure gtypKikanTnk
        Dim HIN_CD As String                '商品コード
        ''' <summary>
        ''' Initialize resets this to the Rit member. SetToStruct fills it by implicit conversion
        ''' from the KIKAN_TNK_FL column, and FncInsert writes it back as its numeric value.
        ''' </summary>
        Dim KIKAN_TNK_FL As FKDef.genmKikanTnkFl  '期間単価フラグ
        Dim LINE_NO As Integer          '行NO
        Dim KIKAN_NM As String              '期間名
        Dim TO_MON As Integer               '月数
        Dim TO_DAY As Integer               '日数
        Dim KAKERIT As Decimal              '掛率
        Dim TNK_NUKI As Decimal             '単価（税抜）
        ''' <summary>
        ''' KAKERIT, TNK_NUKI and TNK_KOMI are concatenated into the INSERT statement as plain
        ''' numeric text, without quotes.
        ''' </summary>
        Dim TNK_KOMI As Decimal             '単価（税込）

        ''' <summary>
        ''' HIN_NM and HIN_NM2 come from the joined product table, not from M61_KIKAN_TNK. FncInsert
        ''' never writes them.
        ''' </summary>
        Dim HIN_NM As String                '商品名１
        Dim HIN_NM2 As String               '商品名２

        ''' <summary>
        ''' SetToStruct stores TRK_YMD and MNT_YMD as text in the fixed "yyyy/MM/dd HH:mm:ss" form.
        ''' FncInsert ignores both fields and stamps server time instead.
        ''' </summary>
        Dim TRK_YMD As String               '登録年月日
        Dim MNT_YMD As String               '保守日付
        Dim INPMAN As String                '入力者
        ''' <summary>
        ''' CNTER is the update counter that FncLockMyRec compares against. FncInsert does not
        ''' include it in its column list.
        ''' </summary>
        Dim CNTER As Integer                '更新カウンター

        ''' <summary>
        ''' 変数を初期化します。
        ''' </summary>
        Public Sub Initialize()
            ' SetToStruct calls this before copying a row, so no field carries over from the
            ' previous row when the same variable is reused.
            HIN_CD = ""
            KIKAN_TNK_FL = FKDef.genmKikanTnkFl.Rit
            LINE_NO = 0
            KIKAN_NM = ""
            TO_MON = 0
            TO_DAY = 0
            KAKERIT = 0
            TNK_NUKI = 0
            TNK_KOMI = 0

            HIN_NM = ""
            HIN_NM2 = ""

            TRK_YMD = ""
            MNT_YMD = ""
            INPMAN = ""
            ' -1 is also FncLockMyRec's "do not check" value, so a counter that was never filled
            ' from the database skips the concurrency check.
            CNTER = -1
        End Sub
    End Structure

#End Region


    ' エラーメッセージ用クラス名
    Private Const C_CLASS_NAME As String = "CLS_M61_001"

    ' 共通関数クラス
    Public m_Com01 As Com01

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="PI_Com01">[in]共通関数クラス</param>
    Public Sub New(ByRef PI_Com01 As Com01)
        ' Rejecting Nothing here with an exception lets every later method use m_Com01 directly.
        If PI_Com01 Is Nothing Then
            Throw New System.Exception("CLS_M61_001初期化エラー  PI_Com01がNothingです")
        Else
            m_Com01 = PI_Com01
        End If
    End Sub

#Region "期間単価マスタ読込"

    ''' <summary>
    ''' 期間単価マスタを指定された商品の分すべて読み込みます（新たな構造体を返さない版）
    ''' </summary>
    ''' <param name="PI_HinCd">[in]取得対象商品コード</param>
    ''' <param name="PO_DataList">[out]取得した期間単価データをセットするリストContainer</param>
    ''' <param name="PO_ErrMsg">[out]エラー発生時のエラーメッセージ</param>
    ''' <returns>0:正常終了、0以外:異常終了（Com01Defで定義している値や独自の値が返ります）</returns>
    '''<remarks>該当レコードがない場合、Com01Def.Com01Err.Invが返ります。</remarks>
    Public Function GetKikanTnk( _
                ByVal PI_HinCd As String, _
                ByRef PO_DataList As List(Of gtypKikanTnk), _
                ByRef PO_ErrMsg As String) _
                As Integer

        Dim wErr As Com01Def.Com01Err
        Dim wSql As String
        Dim Ds As DataSet = Nothing
        Dim wKikanTnk As gtypKikanTnk = Nothing         '期間単価データ取得用
        ' rtn starts at -255. Any path that leaves the Try without setting it returns -255: a
        ' Nothing list, a failed query, or a caught exception.
        Dim rtn As Integer = -255

        Try
            'エラーメッセージクリア
            PO_ErrMsg = ""

            '必須チェック
            If PO_DataList Is Nothing Then
                ' A missing list is reported, not created, so the caller owns the list. A supplied
                ' list is cleared so old entries never mix with the new rows.
                PO_ErrMsg = "期間単価データを設定するリストがNothingです"
                Exit Try
            Else
                '設定されたリストをクリアしておく
                PO_DataList.Clear()
            End If

            'SQL文作成
            wSql = ""
            ' Passing False with an empty PI_HinCd drops the product filter. For example, ""
            ' returns every row of the company, while "A01" returns only A01's lines.
            wSql = FncMakeSqlRead(PI_HinCd, False)

            'データセット生成
            Ds = New DataSet

            'アダプタオブジェクト取得
            wErr = m_Com01.ExecuteAdapter(wSql, Ds, "")

            'SQL発行・データセット取得
            If wErr < 0 Then
                '異常発生
                PO_ErrMsg = "期間単価マスタの読み込みに失敗しました。"
                ' A negative result from ExecuteAdapter is treated as failure, so rtn stays -255.
                ' The Finally block still disposes Ds.
                Exit Try
            ElseIf wErr = Com01Def.Com01Err.Inv Then
                '該当レコードなし
                rtn = Com01Def.Com01Err.Inv
                ' No rows is not an error here: the Inv code is returned with an empty message and
                ' an empty list.
                Ds.Dispose()
                Ds = Nothing
                Exit Try
            Else
                '読み込みデータを構造体にセットし、格納リストにセット
                For i As Integer = 0 To Ds.Tables(0).Rows.Count - 1

                    ' wKikanTnk is a Structure, so Add stores a copy. Reusing the one variable for
                    ' every row is therefore safe.
                    Call SetToStruct(Ds.Tables(0).Rows(i), wKikanTnk)

                    PO_DataList.Add(wKikanTnk)

                Next i

                'データセットの破棄
                Ds.Dispose()
                Ds = Nothing

                ' The list follows the query's ORDER BY, by HIN_CD and then LINE_NO.
                rtn = Com01Def.Com01Err.Ok
            End If

        Catch ex As Exception

            ' Frame 0 of a StackTrace built here is this method itself. The message is the
            ' exception text followed by this class and method name.
            Dim StackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + StackFrame.GetMethod().ReflectedType.ToString + vbCrLf + StackFrame.GetMethod().Name

        Finally
            ' This runs on every exit where Ds was not already cleared. The inner Try swallows
            ' Dispose errors so they cannot replace rtn or PO_ErrMsg.
            If Ds IsNot Nothing Then
                Try
                    Ds.Dispose()
                    Ds = Nothing
                Catch ex As Exception
                End Try
            End If

        End Try

        Return rtn

    End Function

    ''' <summary>
    ''' 期間単価マスタを全て読み込みます（新たな構造体を返さない版）
    ''' </summary>
    ''' <param name="PO_DataList">[out]コードなし期間単価データをセットするリストContainer</param>
    ''' <param name="PO_ErrMsg">[out]エラー発生時のエラーメッセージ</param>
    ''' <returns>0:正常終了、0以外:異常終了（Com01Defで定義している値や独自の値が返ります）</returns>
    '''<remarks>該当レコードがない場合、Com01Def.Com01Err.Invが返ります。</remarks>
    Public Function GetKikanTnk_HinCdNasi( _
            ByRef PO_DataList As List(Of gtypKikanTnk), _
            ByRef PO_ErrMsg As String _
            ) As Integer

        Dim wErr As Com01Def.Com01Err
        Dim wSql As String
        Dim Ds As DataSet = Nothing
        ' The flow matches the per-product list version; only the SQL filter differs.
        Dim wKikanTnk As gtypKikanTnk = Nothing                   '期間単価データ取得用
        Dim rtn As Integer = -255

        Try
            'エラーメッセージクリア
            PO_ErrMsg = ""

            '必須チェック
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "期間単価データを設定するリストがNothingです"
                Exit Try
            Else
                '設定されたリストをクリアしておく
                PO_DataList.Clear()
            End If

            'SQL文作成
            wSql = ""
            ' True makes FncMakeSqlRead select only rows whose HIN_CD is the empty string,
            ' whatever the first argument holds.
            wSql = FncMakeSqlRead("", True)

            'データセット生成
            Ds = New DataSet

            'アダプタオブジェクト取得
            wErr = m_Com01.ExecuteAdapter(wSql, Ds, "")

            'SQL発行・データセット取得
            If wErr < 0 Then
                '異常発生
                PO_ErrMsg = "期間単価マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf wErr = Com01Def.Com01Err.Inv Then
                '該当レコードなし
                rtn = Com01Def.Com01Err.Inv
                Ds.Dispose()
                Ds = Nothing
                Exit Try
            Else
                '読み込みデータを構造体にセットし、格納リストにセット
                For i As Integer = 0 To Ds.Tables(0).Rows.Count - 1

                    Call SetToStruct(Ds.Tables(0).Rows(i), wKikanTnk)

                    PO_DataList.Add(wKikanTnk)

                Next i

                'データセットの破棄
                Ds.Dispose()
                ' Clearing Ds here means the Finally block has nothing left to dispose on the
                ' success path.
                Ds = Nothing

                rtn = Com01Def.Com01Err.Ok
            End If

        Catch ex As Exception

            Dim StackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + StackFrame.GetMethod().ReflectedType.ToString + vbCrLf + StackFrame.GetMethod().Name

        Finally
            If Ds IsNot Nothing Then
                Try
                    Ds.Dispose()
                    Ds = Nothing
                Catch ex As Exception
                End Try
            End If

        End Try

        Return rtn

    End Function

    ''' <summary>
    ''' 期間単価マスタを指定された商品の分すべて読み込みます（新たな構造体を返す版）
    ''' </summary>
    ''' <param name="PI_HinCd">[in]取得対象商品コード</param>
    ''' <param name="PO_Ds">[out]取得した期間単価データをセットするデータセット</param>
    ''' <param name="PI_TableNm">[in]取得対象テーブル名称</param>
    ''' <param name="PO_ErrMsg">[out]エラー発生時のエラーメッセージ</param>
    ''' <returns>0:正常終了、0以外:異常終了（Com01Defで定義している値や独自の値が返ります）</returns>
    ''' <remarks>該当レコードがない場合、Com01Def.Com01Err.Invが返ります。</remarks>
    Public Function GetKikanTnk( _
            ByVal PI_HinCd As String, _
            ByRef PO_Ds As DataSet, _
            ByRef PI_TableNm As String, _
            ByRef PO_ErrMsg As String _
            ) As Integer

        Dim wErr As Com01Def.Com01Err
        Dim wSql As String
        ' This overload neither creates nor disposes a DataSet. The caller supplies PO_Ds and
        ' keeps it.
        Dim rtn As Integer = -255

        Try
            'エラーメッセージクリア
            PO_ErrMsg = ""

            '必須チェック
            If PO_Ds Is Nothing Then
                ' The DataSet must already exist. It is not cleared here, so any existing contents
                ' stay alongside whatever ExecuteAdapter loads under PI_TableNm.
                PO_ErrMsg = "期間単価データを設定するDataSetがNothingです"
                Exit Try
            End If

            'SQL文作成
            wSql = ""
            ' An empty PI_HinCd again means no product filter, so all rows of the company are
            ' read.
            wSql = FncMakeSqlRead(PI_HinCd, False)

            'アダプタオブジェクト取得
            wErr = m_Com01.ExecuteAdapter(wSql, PO_Ds, PI_TableNm)

            'SQL発行・データセット取得
            If wErr < 0 Then
                '異常発生
                PO_ErrMsg = "期間単価マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf wErr = Com01Def.Com01Err.Inv Then
                '該当レコードなし
                rtn = Com01Def.Com01Err.Inv
                ' With no rows, the caller's DataSet is returned as it was given, together with
                ' the Inv code.
                Exit Try
            Else
                rtn = Com01Def.Com01Err.Ok
            End If

        Catch ex As Exception

            Dim StackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + StackFrame.GetMethod().ReflectedType.ToString + vbCrLf + StackFrame.GetMethod().Name

        End Try

        Return rtn

    End Function

    ''' <summary>
    ''' 期間単価マスタを全て読み込みます（新たな構造体を返す版）
    ''' </summary>
    ''' <param name="PO_Ds">[out]取得したコードなし期間単価データをセットするデータセット</param>
    ''' <param name="PI_TableNm">[in]取得対象テーブル名称</param>
    ''' <param name="PO_ErrMsg">[out]エラー発生時のエラーメッセージ</param>
    ''' <returns>0:正常終了、0以外:異常終了（Com01Defで定義している値や独自の値が返ります）</returns>
    ''' <remarks>該当レコードがない場合、Com01Def.Com01Err.Invが返ります。</remarks>
    Public Function GetKikanTnk_HinCdNasi( _
            ByRef PO_Ds As DataSet, _
            ByRef PI_TableNm As String, _
            ByRef PO_ErrMsg As String _
            ) As Integer

        Dim wErr As Com01Def.Com01Err
        Dim wSql As String
        ' The flow is the same as the DataSet overload above, but it selects only rows with an
        ' empty HIN_CD.
        Dim rtn As Integer = -255

        Try
            'エラーメッセージクリア
            PO_ErrMsg = ""

            '必須チェック
            If PO_Ds Is Nothing Then
                PO_ErrMsg = "期間単価データを設定するDataSetがNothingです"
                Exit Try
            End If

            'SQL文作成
            wSql = ""
            ' True selects only rows whose HIN_CD is the empty string.
            wSql = FncMakeSqlRead("", True)

            'アダプタオブジェクト取得
            wErr = m_Com01.ExecuteAdapter(wSql, PO_Ds, PI_TableNm)

            'SQL発行・データセット取得
            If wErr < 0 Then
                '異常発生
                PO_ErrMsg = "期間単価マスタの読み込みに失敗しました。"
                Exit Try
            ElseIf wErr = Com01Def.Com01Err.Inv Then
                '該当レコードなし
                rtn = Com01Def.Com01Err.Inv
                ' Nothing is disposed on this path either, because PO_Ds belongs to the caller.
                Exit Try
            Else
                rtn = Com01Def.Com01Err.Ok
            End If

        Catch ex As Exception

            Dim StackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + StackFrame.GetMethod().ReflectedType.ToString + vbCrLf + StackFrame.GetMethod().Name

        End Try

        Return rtn

    End Function

    ''' <summary>
    ''' データセットから値を取り出し、構造体に設定します。
    ''' </summary>
    ''' <param name="PI_DataRow">[in]データ取得対象のデータロウ</param>
    ''' <param name="PO_Struct">[out]データ取得先の期間単価構造体</param>
    Private Sub SetToStruct( _
        ByRef PI_DataRow As DataRow, _
        ByRef PO_Struct As gtypKikanTnk)

        '構造体を初期化
        PO_Struct.Initialize()

        'データロウから値をセットする
        With PI_DataRow
            ' Each .Item returns an Object that is converted implicitly to the field's type. A
            ' value that cannot convert raises an exception, which the calling Get method catches
            ' into PO_ErrMsg.
            PO_Struct.HIN_CD = .Item("HIN_CD")                                          '商品コード
            ' The column value is converted to the genmKikanTnkFl enum by its numeric value.
            PO_Struct.KIKAN_TNK_FL = .Item("KIKAN_TNK_FL")  '期間単価フラグ
            PO_Struct.LINE_NO = .Item("LINE_NO")                            '行NO
            PO_Struct.KIKAN_NM = .Item("KIKAN_NM")                                      '期間名
            PO_Struct.TO_MON = .Item("TO_MON")                                          '月数
            PO_Struct.TO_DAY = .Item("TO_DAY")                                          '日数
            PO_Struct.KAKERIT = .Item("KAKERIT")                                        '掛率
            PO_Struct.TNK_NUKI = .Item("TNK_NUKI")                                      '単価（税抜）
            PO_Struct.TNK_KOMI = .Item("TNK_KOMI")                                      '単価（税込）

            ' The SELECT wraps both names in IsNull, so a period row with no matching product in
            ' the LEFT JOIN yields an empty string here, not DBNull.
            PO_Struct.HIN_NM = .Item("HIN_NM")                                          '商品名１
            PO_Struct.HIN_NM2 = .Item("HIN_NM2")                                        '商品名２

            ' InvariantInfo keeps the separators exactly as written in the pattern, whatever the
            ' current culture, so the stored text always has the same layout.
            PO_Struct.TRK_YMD = CDate(.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", DateTimeFormatInfo.InvariantInfo)    '登録年月日
            PO_Struct.MNT_YMD = CDate(.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", DateTimeFormatInfo.InvariantInfo)    '保守日付
            PO_Struct.INPMAN = .Item("INPMAN")                                          '入力者
            ' Callers can pass this value later to FncLockMyRec as PI_OldCnter to detect updates
            ' made in the meantime.
            PO_Struct.CNTER = .Item("CNTER")                                            '更新カウンター
        End With

    End Sub

    ''' <summary>
    '''  期間単価マスタ参照用SQL文を生成します。
    ''' </summary>
    ''' <param name="PI_HinCd">[in]取得対象商品コード</param>
    ''' <param name="PI_HinCdNasi">[in]商品コードなしのデータを取得する場合True</param>
    ''' <returns>生成したSQL文</returns>
    Private Function FncMakeSqlRead(ByVal PI_HinCd As String, _
                                    ByVal PI_HinCdNasi As Boolean) As String

        Dim wSql As String = ""

        wSql = ""
        wSql = "SELECT "
        wSql = wSql & " M.HIN_CD, "                '商品コード
        wSql = wSql & " M.KIKAN_TNK_FL, "          '期間単価フラグ
        wSql = wSql & " M.LINE_NO, "               '行No
        wSql = wSql & " M.KIKAN_NM, "              '期間名
        wSql = wSql & " M.TO_MON, "                '月数
        wSql = wSql & " M.TO_DAY, "                '日数
        wSql = wSql & " M.KAKERIT, "               '掛率
        wSql = wSql & " M.TNK_NUKI, "              '単価（税抜）
        wSql = wSql & " M.TNK_KOMI, "              '単価（税込）
        wSql = wSql & " M.TRK_YMD,"              '登録年月日
        wSql = wSql & " M.MNT_YMD,"              '保守日付
        wSql = wSql & " M.INPMAN,"               '入力者
        wSql = wSql & " M.CNTER,"             'カウンター
        ' IsNull is applied only to the joined product columns, because only they can be missing
        ' when no product row matches.
        wSql = wSql & " IsNull(HN.HIN_NM, '') AS HIN_NM, "   '商品名１
        wSql = wSql & " IsNull(HN.HIN_NM2, '') AS HIN_NM2 "  '商品名２
        wSql = wSql & "FROM "
        wSql = wSql & " M61_KIKAN_TNK AS M "
        ' The join matches on both HIN_CD and KAISYA_CD, so a product from another company never
        ' supplies the names.
        wSql = wSql & " LEFT JOIN M52_HIN AS HN ON "
        wSql = wSql & " HN.HIN_CD = M.HIN_CD AND "
        wSql = wSql & " HN.KAISYA_CD = M.KAISYA_CD "
        wSql = wSql & "WHERE "
        ' There are three cases. PI_HinCdNasi True filters on an empty HIN_CD and ignores
        ' PI_HinCd. Otherwise a non-empty code filters on that code. Otherwise there is no product
        ' condition.
        If PI_HinCdNasi Then
            wSql = wSql & " M.HIN_CD = '' AND "              '指定された商品コードなし
        ElseIf PI_HinCd <> "" Then
            ' Single quotes are doubled inside the literal. For example, the code O'B becomes
            ' 'O''B'.
            wSql = wSql & " M.HIN_CD = '" & Replace(PI_HinCd, "'", "''") & "' AND "  '指定された商品コード
        End If
        ' The company condition is always appended, so the WHERE clause is never empty. This is
        ' why the optional branches above end with AND.
        wSql = wSql & " M.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
        wSql = wSql & "ORDER BY M.HIN_CD ASC, M.LINE_NO ASC "

        ' The result is returned by assigning to the function name.
        FncMakeSqlRead = wSql

    End Function

#End Region

#Region "期間単価マスタ追加"

    ''' <summary>
    ''' 期間単価マスタにレコードを追加します。
    ''' </summary>
    ''' <param name="PI_AddStruct">[in]追加対象の期間単価構造体</param>
    ''' <param name="PI_CanCommit">[in]トランザクションを開始、コミットを行うことを許可するならば true を指定します。</param>
    ''' <param name="PO_ErrMsg">[out]エラー発生時のエラーメッセージ</param>
    ''' <returns>0:正常終了、0以外:異常終了（Com01Defで定義している値や独自の値が返ります）</returns>
    Public Function FncInsert( _
        ByRef PI_AddStruct As gtypKikanTnk, _
        ByRef PI_CanCommit As Boolean, _
        ByRef PO_ErrMsg As String _
      ) As Integer

        Dim Wret As Com01Def.Com01Err
        ' TranStart records whether this call itself began a transaction. The Finally block rolls
        ' back only that transaction.
        Dim TranStart As Boolean = False
        Dim wSql As String
        Dim rtn As Integer

        rtn = -255

        Try
            'エラーメッセージクリア
            PO_ErrMsg = ""

            '引数で指定されていたらトランザクションを開始する。
            If PI_CanCommit = True Then
                ' A transaction is begun only when PI_CanCommit is True. Otherwise the insert runs
                ' in whatever transaction state the caller already has.
                Wret = m_Com01.BeginTrans
                If Wret <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                TranStart = True
            End If

            'SQL文の生成(INSERT用)
            wSql = ""
            wSql = "INSERT INTO M61_KIKAN_TNK ("
            wSql = wSql & " KAISYA_CD, "
            wSql = wSql & " HIN_CD, "
            wSql = wSql & " KIKAN_TNK_FL, "
            wSql = wSql & " LINE_NO, "
            wSql = wSql & " KIKAN_NM, "
            wSql = wSql & " TO_MON, "
            wSql = wSql & " TO_DAY, "
            wSql = wSql & " KAKERIT, "
            wSql = wSql & " TNK_NUKI, "
            wSql = wSql & " TNK_KOMI, "
            wSql = wSql & " TRK_YMD, "
            wSql = wSql & " MNT_YMD, "
            wSql = wSql & " INPMAN "
            wSql = wSql & ") VALUES ("
            wSql = wSql & "'" & Replace(FK01.gstrKaiCd, "'", "''") & "', "
            wSql = wSql & "'" & Replace(PI_AddStruct.HIN_CD, "'", "''") & "', "
            ' CStr of an enum value gives its numeric text, for example a member with value 1
            ' becomes 1.
            wSql = wSql & "" & CStr(PI_AddStruct.KIKAN_TNK_FL) & ", "
            wSql = wSql & "" & PI_AddStruct.LINE_NO & ", "

            ' The N prefix makes the period name a Unicode literal. Embedded quotes are doubled as
            ' in the other string columns.
            wSql = wSql & "N'" & Replace(PI_AddStruct.KIKAN_NM, "'", "''") & "', "
            wSql = wSql & "" & PI_AddStruct.TO_MON & ", "
            wSql = wSql & "" & PI_AddStruct.TO_DAY & ", "
            wSql = wSql & "" & PI_AddStruct.KAKERIT & ", "
            wSql = wSql & "" & PI_AddStruct.TNK_NUKI & ", "
            wSql = wSql & "" & PI_AddStruct.TNK_KOMI & ", "
            ' Both timestamps come from the main connection's server time, not from the struct's
            ' TRK_YMD and MNT_YMD.
            wSql = wSql & "'" & FK01.gcnnMain.GetSvrTime(False) & "', "
            wSql = wSql & "'" & FK01.gcnnMain.GetSvrTime(False) & "', "
            ' The input user comes from FK01.gstrInpMan, not from PI_AddStruct.INPMAN.
            wSql = wSql & "'" & Replace(FK01.gstrInpMan, "'", "''") & "' "
            wSql = wSql & ") "

            'SQL実行
            Wret = m_Com01.RunSql(wSql, 0)

            ' The return codes are -100 for a duplicate primary key and -115 for a lock conflict.
            ' Any other failure keeps -255. Each message names the product code and line number.
            If Wret = Com01Def.Com01Err.PrKeyErr Then
                '主キーエラー
                PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(期間単価マスタ　商品コード["
                PO_ErrMsg = PO_ErrMsg & PI_AddStruct.HIN_CD & "]、行No["
                PO_ErrMsg = PO_ErrMsg & CStr(PI_AddStruct.LINE_NO) & "])"
                rtn = -100
                Exit Try
            ElseIf Wret = Com01Def.Com01Err.LockErr Then
                '他の端末で処理中
                PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(期間単価マスタ　商品コード["
                PO_ErrMsg = PO_ErrMsg & PI_AddStruct.HIN_CD & "]、行No["
                PO_ErrMsg = PO_ErrMsg & CStr(PI_AddStruct.LINE_NO) & "])"
                rtn = -115
                Exit Try
            ElseIf Wret <> Com01Def.Com01Err.Ok Then
                '異常終了
                PO_ErrMsg = "期間単価マスタの追加に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(期間単価マスタ　商品コード["
                PO_ErrMsg = PO_ErrMsg & PI_AddStruct.HIN_CD & "]、行No["
                PO_ErrMsg = PO_ErrMsg & CStr(PI_AddStruct.LINE_NO) & "])"
                Exit Try
            End If


            'コミット
            If PI_CanCommit = True Then
                ' Clearing TranStart after the commit keeps the Finally block from rolling back
                ' committed work.
                m_Com01.Commit()
                TranStart = False
            End If

            rtn = Com01Def.Com01Err.Ok
            Exit Try

        Catch ex As Exception

            Dim StackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + StackFrame.GetMethod().ReflectedType.ToString + vbCrLf + StackFrame.GetMethod().Name

        Finally
            '失敗していた場合、トランザクションが開始されていたらロールバックする。
            If rtn <> Com01Def.Com01Err.Ok And PI_CanCommit And TranStart Then
                ' Rollback happens only when this call began the transaction and failed. For
                ' example, PrKeyErr sets rtn to -100, which triggers it. When PI_CanCommit is
                ' False, a failure leaves the caller's transaction for the caller to end.
                m_Com01.RollBack()
                TranStart = False
            End If
        End Try

        Return rtn

    End Function

#End Region

#Region "期間単価マスタ削除"

    ''' <summary>
    ''' 指定された商品コードに該当する期間単価レコードを削除します。
    ''' </summary>
    ''' <param name="PI_HinCd">[in]削除対象商品コード</param>
    ''' <param name="PO_ErrMsg">[out]エラー発生時のエラーメッセージ</param>
    ''' <returns>0:正常終了、0以外:異常終了（Com01Defで定義している値や独自の値が返ります）</returns>
    Public Function FncDelete( _
      ByVal PI_HinCd As String, _
      ByRef PO_ErrMsg As String _
    ) As Integer
        Dim wErr As Com01Def.Com01Err
        Dim wSqlDelete As String
        Dim rtn As Integer

        ' FncDelete manages no transaction, so the delete belongs to whatever transaction the
        ' caller has open.
        rtn = -255

        Try
            'エラーメッセージクリア
            PO_ErrMsg = ""

            'SQL文作成
            wSqlDelete = ""
            wSqlDelete = "DELETE FROM M61_KIKAN_TNK "
            wSqlDelete = wSqlDelete & "WHERE "
            ' This removes every line of the product within the company. An empty PI_HinCd is not
            ' special here: it removes the rows whose HIN_CD is blank.
            wSqlDelete = wSqlDelete & " HIN_CD = '" & Replace(PI_HinCd, "'", "''") & "' AND "
            wSqlDelete = wSqlDelete & " KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            ' 期間単価レコードの削除
            wErr = m_Com01.RunSql(wSqlDelete, 0)

            ' A lock conflict returns -115, and any other failure returns -255. Both messages say
            ' update (更新), not delete.
            If wErr = Com01Def.Com01Err.LockErr Then
                '他の端末で処理中
                PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg = PO_ErrMsg & "(期間単価マスタ　商品コード["
                PO_ErrMsg = PO_ErrMsg & PI_HinCd & "])"
                rtn = -115
                Exit Try
            ElseIf wErr <> Com01Def.Com01Err.Ok Then
                '異常終了
                PO_ErrMsg = "期間単価マスタの更新に失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(期間単価マスタ　商品コード["
                PO_ErrMsg = PO_ErrMsg & PI_HinCd & "])"
                Exit Try
            End If

            rtn = Com01Def.Com01Err.Ok

        Catch ex As Exception

            Dim StackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + StackFrame.GetMethod().ReflectedType.ToString + vbCrLf + StackFrame.GetMethod().Name

        End Try


        Return rtn

    End Function

#End Region

#Region "レコードロック"

    ''' <summary>
    ''' 期間単価レコードをロックします。
    ''' </summary>
    ''' <param name="PI_HinCd">[in]ロック対象商品コード</param>
    ''' <param name="PO_ErrMsg">[out]エラー発生時のエラーメッセージ</param>
    '''<param name="PI_OldCnter">[in]更新前の更新カウンター（-1の場合はチェックしません）</param>
    ''' <returns>0:正常終了、0以外:異常終了（Com01Defで定義している値や独自の値が返ります）</returns>
    Public Function FncLockMyRec( _
            ByVal PI_HinCd As String, _
            ByRef PO_ErrMsg As String, _
            Optional ByVal PI_OldCnter As Integer = -1 _
            ) As Integer
        Dim wErr As Com01Def.Com01Err
        Dim wSql As String
        Dim Ds As DataSet = Nothing
        Dim rtn As Integer

        ' Results are -255 for a lock conflict or other failure, -100 for a changed counter, and
        ' -150 when no row remains.
        rtn = -255

        Try
            'エラーメッセージクリア
            PO_ErrMsg = ""
            'SQL文生成
            wSql = ""
            '表示用SELECT
            wSql = "SELECT CNTER FROM M61_KIKAN_TNK WITH (UPDLOCK) "
            ' Under the WITH (UPDLOCK) hint the selected rows keep update locks until the
            ' enclosing transaction ends. Another session trying to change them is held back or
            ' reported as LockErr.
            wSql = wSql & "WHERE "
            wSql = wSql & " HIN_CD = '" & Replace(PI_HinCd, "'", "''") & "' AND "
            wSql = wSql & " KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            'データセット生成
            Ds = New DataSet

            'データ取得
            '期間単価のデータセット取得
            wErr = m_Com01.ExecuteAdapter(wSql, Ds, "")

            ' Unlike FncInsert and FncDelete, a lock conflict here leaves rtn at -255 rather than
            ' -115.
            If wErr = Com01Def.Com01Err.LockErr Then
                '他の端末で処理中
                PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                PO_ErrMsg = PO_ErrMsg & "(期間単価マスタ　商品コード["
                PO_ErrMsg = PO_ErrMsg & PI_HinCd & "])"
                Exit Try
            ElseIf wErr = Com01Def.Com01Err.Ok Then
                ' -1 skips the check. Otherwise the CNTER of the first returned row must equal
                ' PI_OldCnter. For example, if 3 was read earlier but the row now holds 4, the
                ' method returns -100.
                If PI_OldCnter <> -1 Then
                    If CInt(Ds.Tables(0).Rows(0)("CNTER")) = PI_OldCnter Then
                    Else
                        '他の端末から更新されている
                        PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
                        PO_ErrMsg = PO_ErrMsg & "(期間単価マスタ　商品コード["
                        PO_ErrMsg = PO_ErrMsg & PI_HinCd & "])"
                        rtn = -100
                        Exit Try
                    End If
                End If
            ElseIf wErr = Com01Def.Com01Err.Inv Then
                '他の端末から削除されている
                PO_ErrMsg = "他の端末または他の処理により削除されています。"
                PO_ErrMsg = PO_ErrMsg & "(期間単価マスタ　商品コード["
                PO_ErrMsg = PO_ErrMsg & PI_HinCd & "])"
                ' Inv means no rows matched the product and company, so the record is reported as
                ' deleted by someone else.
                rtn = -150
                Exit Try
            Else
                PO_ErrMsg = "ロックに失敗しました。"
                PO_ErrMsg = PO_ErrMsg & "(期間単価マスタ　商品コード["
                PO_ErrMsg = PO_ErrMsg & PI_HinCd & "])"
                Exit Try
            End If

            'データセットの破棄
            Ds.Dispose()
            Ds = Nothing

            ' Success leaves the update locks in place for the caller's next changes, until its
            ' transaction ends.
            rtn = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim StackFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + StackFrame.GetMethod().ReflectedType.ToString + vbCrLf + StackFrame.GetMethod().Name

        Finally
            If Ds IsNot Nothing Then
                Try
                    Ds.Dispose()
                    Ds = Nothing
                Catch ex As Exception
                End Try
            End If

        End Try

        Return rtn

    End Function

#End Region


End Class
