Option Explicit On

''' <summary>
''' 伝票インポート（C22）の共通部: the column definitions of the four slip kinds (KoumokuDef, the
''' lists g_labelList_* that MakeKoumokuList_* fill and the columns chosen for the file,
''' m_Koumoku), the import conditions (m_joken), the error lists and their files, the masters
''' read once per import, and the checks and sums that the four import modules share.
''' </summary>
Module MDL_C22_001

#Region "ユーザー定義型"
    ''' <summary>列の型</summary>
    Public Enum enmColType
        str
        int
        dec
    End Enum

    ''' <summary>エラー時の取込方法: AllErr 1件でもエラーなら全件取り込まない、DenErr エラーの伝票だけ取り込まない</summary>
    Public Enum enmTorikomiErrType
        AllErr
        DenErr
    End Enum

    ''' <summary>
    ''' 項目の定義: ID (the column, = labelTag), the caption, the value type, whether it is a header
    ''' column; isKoumokuType 0 file column of the slip key, 1 header, 2 detail, 3 hidden header
    ''' value; labelPoint/labelVisible where the column-mapping screen shows it; isSelected when it is
    ''' one of the file's columns.
    ''' </summary>
    Public Structure KoumokuDef
        Public ID As String
        Public labelTag As String
        Public labelText As String
        Public colType As enmColType
        Public isHdCol As Boolean
        Public isKoumokuType As Integer
        Public labelPoint As System.Drawing.Point
        Public labelVisible As Boolean
        Public isSelected As Boolean

        Public Sub Initialize()
            ID = ""
            labelTag = ""
            labelText = ""
            colType = enmColType.str
            isHdCol = False
            isKoumokuType = 0
            labelPoint = New System.Drawing.Point
            labelVisible = True
            isSelected = False
        End Sub
    End Structure

    ''' <summary>取込エラー1件: the file's row (1-based), the message, the row's text</summary>
    Public Structure typImpErr
        Public Row As Integer
        Public Msg As String
        Public Line As String
    End Structure

    ''' <summary>取り込まない伝票の取込キー</summary>
    Public Structure typImpErr_Den
        Public Imp_Key As String
    End Structure

    ''' <summary>伝票種別ごとの、ファイルの列（選んだ順）</summary>
    Public Structure typKoumoku
        Public Koumoku_Jyu As List(Of KoumokuDef)
        Public Koumoku_Uri As List(Of KoumokuDef)
        Public Koumoku_Htu As List(Of KoumokuDef)
        Public Koumoku_Sir As List(Of KoumokuDef)
    End Structure

    ''' <summary>取込条件</summary>
    Public Structure typJoken
        Public TorikomiErrType As enmTorikomiErrType
    End Structure
#End Region

#Region "変数"
    Public g_labelList_Jyu As New List(Of KoumokuDef)
    Public g_labelList_Uri As New List(Of KoumokuDef)
    Public g_labelList_Htu As New List(Of KoumokuDef)
    Public g_labelList_Sir As New List(Of KoumokuDef)
    Public m_Koumoku As New typKoumoku With {.Koumoku_Jyu = New List(Of KoumokuDef), .Koumoku_Uri = New List(Of KoumokuDef), .Koumoku_Htu = New List(Of KoumokuDef), .Koumoku_Sir = New List(Of KoumokuDef)}
    Public m_joken As typJoken
#End Region

End Module
