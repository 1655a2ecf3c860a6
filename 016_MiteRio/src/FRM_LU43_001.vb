' Holds the designer-generated half of a form derived from FRM_COM01_001, together with the fixed
' settings for writing sales-result reports to Excel: sheet names, template geometry, and the name
' of a conversion workbook and its macro. Each report layout has a sheet-name constant plus
' matching _COLS_ and _PAGEROW_ constants with the same suffix, and each has an _OFF twin. OFF
' twins have more page rows than their ON layouts, for example 53 versus 75 and 61 versus 85. The
' m_Design_* fields hold a single start row, row count, column count, page row count and sheet
' name, so they can describe only one layout at a time.
Imports GrapeCity.Win.Editors
Imports Entities = MiteRio.Entities
Imports VB = Microsoft.VisualBasic

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRM_LU43_001
    Inherits MiteRio.FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only the designer component container is released, and only on an explicit Dispose; a
        ' finalizer call (disposing False) skips this managed cleanup.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed in both cases, after the components have been released.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

#Region "エイリアス"
    ''' <summary>
    ''' Declared without As, so the type comes from the literal and the constant is an Integer.
    ''' </summary>
    Private Const C_COUNTUP = 3

    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrency"
    Private Const C_STYLENAME_SUR As String = "stySur"

    ''' <summary>
    ''' Each _OFF sheet name is its base name followed by " (期間OFF)"; a pair must change together,
    ''' or lookups by one name of the pair will no longer agree with the other.
    ''' </summary>
    Private Const C_XLS_SHEET_NM_1 As String = "売上実績表_1次元"
    Private Const C_XLS_SHEET_NM_1_OFF As String = "売上実績表_1次元 (期間OFF)"
    Private Const C_XLS_SHEET_NM_1_Hin As String = "売上実績表_1次元(商品)"
    Private Const C_XLS_SHEET_NM_1_Hin_OFF As String = "売上実績表_1次元(商品) (期間OFF)"
    Private Const C_XLS_SHEET_NM_2_KaiNasi As String = "売上実績表_2次元(改ページなし)"
    Private Const C_XLS_SHEET_NM_2_KaiNasi_OFF As String = "売上実績表_2次元(改ページなし) (期間OFF)"
    Private Const C_XLS_SHEET_NM_2_HinKaiNasi As String = "売上実績表_2次元(商品改ページなし)"
    Private Const C_XLS_SHEET_NM_2_HinKaiNasi_OFF As String = "売上実績表_2次元(商品改ページなし) (期間OFF)"
    Private Const C_XLS_SHEET_NM_2_KaiAri As String = "売上実績表_2次元(改ページあり)"
    Private Const C_XLS_SHEET_NM_2_KaiAri_OFF As String = "売上実績表_2次元(改ページあり) (期間OFF)"
    Private Const C_XLS_SHEET_NM_2_HinKaiAri As String = "売上実績表_2次元(商品改ページあり)"
    Private Const C_XLS_SHEET_NM_2_HinKaiAri_OFF As String = "売上実績表_2次元(商品改ページあり) (期間OFF)"

    Private Const C_DSN_START As Integer = 11
    Private Const C_DSN_ROWS As Integer = 2
    Private Const C_DSN_COLS_KEY1 As Integer = 4

    ''' <summary>
    ''' Each OFF layout has four fewer columns than its ON twin, such as 13 versus 9 and 14 versus
    ''' 10. The 2次元 layouts without page breaks have one extra column, 14 rather than 13.
    ''' </summary>
    Private Const C_DSN_COLS_1 As Integer = 13
    Private Const C_DSN_COLS_1_OFF As Integer = 9
    Private Const C_DSN_COLS_1_Hin As Integer = 13
    Private Const C_DSN_COLS_1_Hin_OFF As Integer = 9
    Private Const C_DSN_COLS_2_KaiNasi As Integer = 14
    Private Const C_DSN_COLS_2_KaiNasi_OFF As Integer = 10
    Private Const C_DSN_COLS_2_HinKaiNasi As Integer = 14
    Private Const C_DSN_COLS_2_HinKaiNasi_OFF As Integer = 10
    Private Const C_DSN_COLS_2_KaiAri As Integer = 13
    Private Const C_DSN_COLS_2_KaiAri_OFF As Integer = 9
    Private Const C_DSN_COLS_2_HinKaiAri As Integer = 13
    Private Const C_DSN_COLS_2_HinKaiAri_OFF As Integer = 9


    ''' <summary>テンプレート行（１行）数：1次元</summary>
    Private Const C_DSN_PAGEROW_1 As Integer = 53
    ''' <summary>テンプレート行（１行）数：1次元OFF</summary>
    Private Const C_DSN_PAGEROW_1_OFF As Integer = 75
    ''' <summary>テンプレート行（１行）数：1次元(商品)</summary>
    Private Const C_DSN_PAGEROW_1_Hin As Integer = 53
    ''' <summary>テンプレート行（１行）数：1次元(商品)OFF</summary>
    Private Const C_DSN_PAGEROW_1_Hin_OFF As Integer = 75
    ''' <summary>テンプレート行（１行）数：2次元(改ページなし)</summary>
    Private Const C_DSN_PAGEROW_2_KaiNasi As Integer = 61
    ''' <summary>テンプレート行（１行）数：2次元(改ページなし)OFF</summary>
    Private Const C_DSN_PAGEROW_2_KaiNasi_OFF As Integer = 85
    ''' <summary>テンプレート行（１行）数：2次元(商品改ページなし)</summary>
    Private Const C_DSN_PAGEROW_2_HinKaiNasi As Integer = 61
    ''' <summary>テンプレート行（１行）数：2次元(商品改ページなし)OFF</summary>
    Private Const C_DSN_PAGEROW_2_HinKaiNasi_OFF As Integer = 85
    ''' <summary>テンプレート行（１行）数：2次元(改ページあり)</summary>
    Private Const C_DSN_PAGEROW_2_KaiAri As Integer = 53
    ''' <summary>テンプレート行（１行）数：2次元(改ページあり)OFF</summary>
    Private Const C_DSN_PAGEROW_2_KaiAri_OFF As Integer = 75
    ''' <summary>テンプレート行（１行）数：2次元(商品改ページあり)</summary>
    Private Const C_DSN_PAGEROW_2_HinKaiAri As Integer = 53
    ''' <summary>テンプレート行（１行）数：2次元(商品改ページあり)OFF</summary>
    Private Const C_DSN_PAGEROW_2_HinKaiAri_OFF As Integer = 75

    ''' <summary>
    ''' The name starts with a backslash, so appending it directly to a folder path with no trailing
    ''' separator gives a full file path.
    ''' </summary>
    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm" 'Excel変換用マクロ
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"
#End Region

#Region "列挙型"
    ''' <summary>
    ''' フォームモード
    ''' </summary>
    ''' <remarks>フォーム呼び出し後にフォーム固有処理で状態を渡す</remarks>
    Private m_mode As MyMode
#End Region

#Region "フォーム変数"
    ''' <summary>
    ''' 帳票出力用データセット
    ''' </summary>
    Private m_ds As DataSet

    Private m_xlsOutRowCount As Integer

    ''' <summary>
    ''' This field is Public, so code outside the form can read or replace the template name
    ''' directly.
    ''' </summary>
    Public m_ExcelTemplateNm As String

    ''' <summary>
    ''' Set these five fields from constants that share one suffix; mixing suffixes would pair one
    ''' layout's sheet with another layout's geometry.
    ''' </summary>
    Private m_Design_StartRow As Integer
    Private m_Design_Rows As Integer
    Private m_Design_Cols As Integer
    Private m_Design_PageRow As Integer
    Private m_Design_ShtNm As String
#End Region
End Class
