''' <summary>
''' Holds shared structures and enums, plus lookup helpers for value lists shown in GcComboBox
''' controls. The lookups scan a List of gtypValList in order, match on its value field, and return
''' the first match's name, index or whole entry. GetComboListVal goes the other way, from a combo's
''' selected index to the value at that position in the list. gtypBnr is the record CLS_M71_Mokuteki
''' fills and writes back.
''' </summary>
Public Module MstDef

    '--------------------------------------------------------------------------------
    '　機能：コンボボックスのListの中から、DB保管値であるvalueがPI_Valである要素の
    '　　　：名称を返します。一致するものがなければ空文字を返します
    '　引数：PI_List... リスト
    '　　　：PI_Val... 検索するvalue
    '　戻値：名称 または 空文字
    '--------------------------------------------------------------------------------
    Public Function GetValListNm(ByRef PI_List As List(Of gtypValList), ByVal PI_Val As String) As String

        Dim ii As Integer
        ' A linear scan where the first match wins. An empty list or no match gives an empty
        ' string, so callers cannot tell a missing value from an entry whose name is empty.
        For ii = 0 To PI_List.Count - 1
            If PI_List(ii).value = PI_Val Then
                Return PI_List(ii).nm
            End If
        Next
        Return ""

    End Function

    '--------------------------------------------------------------------------------
    '　機能：コンボボックスのListの中から、DB保管値であるvalueがPI_Valである要素の
    '　　　：名称を返します。一致するものがなければ空文字を返します
    '　引数：PI_List... リスト
    '　　　：PI_Val... 検索するvalue
    '　戻値：名称 または 空文字
    '--------------------------------------------------------------------------------
    Public Function GetValListNm(ByRef PI_List As List(Of gtypValList), ByVal PI_Val As Integer) As String

        Dim ii As Integer
        For ii = 0 To PI_List.Count - 1
            ' The integer is compared as text, so 5 matches a value of 5 but not 05.
            If PI_List(ii).value = CStr(PI_Val) Then
                Return PI_List(ii).nm
            End If
        Next
        Return ""

    End Function

    '--------------------------------------------------------------------------------
    '　機能：コンボボックスのListの中から、DB保管値であるvalueがPI_Valである要素の
    '　　　：インデックスを返します。一致するものがなければ-1を返します
    '　引数：PI_List... リスト
    '　　　：PI_Val... 検索するcode
    '　戻値：インデックス または -1
    '--------------------------------------------------------------------------------
    Public Function GetValListIdx(ByRef PI_List As List(Of gtypValList), ByVal PI_Val As String) As Integer

        Dim ii As Integer
        For ii = 0 To PI_List.Count - 1
            ' Only the search value is trimmed: a search of " 3 " matches an entry of 3, but an
            ' entry stored with spaces never matches.
            If PI_List(ii).value = Trim(PI_Val) Then
                Return ii
            End If
        Next
        Return -1

    End Function

    '--------------------------------------------------------------------------------
    '　機能：コンボボックスのListの中から、DB保管値であるvalueがPI_Valである要素の
    '　　　：アイテム全体を返します。一致するものがなければ空構造体を返します
    '　引数：PI_List... リスト
    '　　　：PI_Val... 検索するvalue
    '　戻値：該当のアイテム または 空構造体
    '--------------------------------------------------------------------------------
    Public Function GetValListItem(ByRef PI_List As List(Of gtypValList), ByVal PI_Val As String) As gtypValList

        Dim ii As Integer
        For ii = 0 To PI_List.Count - 1
            If PI_List(ii).value = PI_Val Then
                Return PI_List(ii)
            End If
        Next
        ' Nothing for a structure returns a default gtypValList whose value and nm are both
        ' Nothing, not empty strings.
        Return Nothing

    End Function

    '--------------------------------------------------------------------------------
    '　機能：コンボボックスから、選択されているアイテムのvalueを返します
    '　引数：PI_Combo... コンボボックス
    '　戻値：対象のデータ または 空文字
    '--------------------------------------------------------------------------------
    Public Function GetComboListVal(ByRef PI_List As List(Of gtypValList), ByVal PI_Combo As GrapeCity.Win.Editors.GcComboBox) As String

        If PI_Combo Is Nothing Then
            Return ""
        End If
        If PI_Combo.SelectedIndex = -1 Then
            Return ""
        End If
        ' The combo's item order must match PI_List. An index past the end of the list yields an
        ' empty string instead of throwing.
        If PI_Combo.SelectedIndex >= PI_List.Count Then
            Return ""
        End If
        Return PI_List(PI_Combo.SelectedIndex).value

    End Function

    '構造体
    Public Structure gtypMstListKoumoku
        Public JpnColNm As String      '日本語項目名
        Public SqlColNm As String      'SQL出力時の項目名
        Public XlsDataType As defMstListExcelFormat  'EXCEL出力時のデータタイプ
        Public SyosuKeta As Integer       '小数桁
        Public FormatStr As String     '書式設定キーワード
        Public checked As Boolean     'チェック状態
        '-----------------------------
        '機能：構造体の内容をクリア
        '備考：
        '-----------------------------
        Public Sub Initialize()
            JpnColNm = ""
            SqlColNm = ""
            ' xlGeneral is the enum member valued 1, not the enum's zero default.
            XlsDataType = defMstListExcelFormat.xlGeneral
            SyosuKeta = 0
            FormatStr = ""
            checked = False
        End Sub
    End Structure

    Public Structure gtypBnr
        Public KBN As String            '停止区分
        Public CD As String             '分類コード
        Public NM As String             '分類名
        Public TAN_CD As String         '仮払出帳票出帳テナントコード
        Public TAN_NM As String         '仮払出帳票出帳テナント名称
        Public TAN_RM As String         '仮払出帳票出帳テナント略名
        Public TRK_YMD As String        '登録日
        Public MNT_YMD As String        '保守日
        Public INPMAN As String         '入力者
        Public INPMAN_RM As String      '入力者
        ''' <summary>
        ''' Raised by one on each update and compared by FncLockMyRec to detect concurrent changes.
        ''' </summary>
        Public CNTER As Integer         'カウンタ
        Public HAIHEN_FL As FKDef.genmHaihenFl
        Public KousinSiji As defKousin
        '-----------------------------
        '機能：構造体の内容をNULLクリア
        '備考：
        '-----------------------------
        Public Sub Initialize()
            KBN = ""
            CD = ""
            NM = ""
            TAN_CD = ""
            TAN_NM = ""
            TAN_RM = ""
            TRK_YMD = ""
            MNT_YMD = ""
            INPMAN = ""
            INPMAN_RM = ""
            ' -1 marks a record with no counter read from the table. FncLockMyRec treats -1 as
            ' "skip the counter comparison".
            CNTER = -1
            KousinSiji = defKousin.Skip
        End Sub
    End Structure

    Public Structure gtypMstErrCheck
        Public Koumoku As String      '対象項目
        Public ErrMsg As String      'エラーメッセージ

        Public Sub SetValue(ByVal PI_Koumoku As String, ByVal PI_ErrMsg As String)
            Koumoku = PI_Koumoku
            ErrMsg = PI_ErrMsg
        End Sub
    End Structure

    '使用区分列挙体
    Public Enum defFindSiyoKbn As Integer
        ''' <summary>
        ''' -1 stands apart from the three stored states 0 to 2, so a search can ask for all rows.
        ''' </summary>
        All = -1 '全て
        SiyoOff = 0  '不使用
        SiyoOn = 1 '使用
        SiyoOnTeisi = 2 '使用(停止)
    End Enum

    '履歴保存区分列挙体
    Public Enum defLogFl As Integer
        Add = 0 '追加処理
        UpdBefore = 1 '更新処理(更新前)
        UpdAfter = 2 '更新処理(更新後)
        Del = 3 '削除処理
    End Enum

    Public Enum defKousin As Integer
        Del = -1 '未使用(削除)
        Skip = 0 '未使用
        Add = 1 '未使用(追加)
        Upd = 2 '未使用(更新)
    End Enum

    Enum defMstOutListType
        Excel
        Text
    End Enum

    'Excel出力時のセルの書式指定
    Public Enum defMstListExcelFormat As Integer
        xlGeneral = 1   '標準
        xlText = 2      'テキスト
    End Enum


    ''' <summary>
    ''' value is what is compared in every lookup above; nm is only returned.
    ''' </summary>
    Public Structure gtypValList
        Public value As String    'DB保管値
        Public nm As String       '表示値
    End Structure

End Module
