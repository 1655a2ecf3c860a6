' Declares part of a list form built on the FRM_COM01_001 base: the component cleanup in Dispose,
' plus the constants and per-instance state the rest of the form uses. The constants name
' spreadsheet cell styles, give the program IDs used when opening detail screens, and set the two
' output sheet names with their page layouts. The m_DSN_* fields and m_XLS_SHEET_NM mirror those
' two layout sets (start row, rows per page, detail count, sheet name).
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class DeliveryListForm
    Inherits FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are released only on explicit disposal (disposing True), not on the
        ' finalizer path.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Dispose runs in both cases so the inherited form frees its own resources.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

#Region "定数宣言"
    'セル設定(文字色)
    Private Const C_STYLENAME_DELCHK As String = "styDelChk"            '削除チェック
    Private Const C_STYLENAME_TEXT As String = "styText"                '文字
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"     '文字（右詰め）
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"   '文字（中央）
    Private Const C_STYLENAME_SUR As String = "stySur"                  '数字
    Private Const C_STYLENAME_BUTTON_JYOHO As String = "styButton_Jyoho"    '情報ボタン

    '画面遷移時に使用
    Private Const C_JYU_PGID As String = "D06"       '受注詳細
    Private Const C_URI_PGID As String = "D11"       '売上詳細
    Private Const C_HTU_PGID As String = "D21"       '配送手段詳細
    Private Const C_SIR_PGID As String = "D31"       '指示詳細

    '印刷時使用
    Private Const C_XLS_SHEET_NM1 As String = "配送・引取リスト"   '固定値
    Private Const C_XLS_SHEET_NM2 As String = "車両予定表"   '固定値

    ' 配送・引取リスト定数
    Private Const C_DSN_START_ROW1 As Integer = 10
    ''' <summary>
    ''' Delivery/pickup list layout: details start at row 10, a page spans 57 rows, detail count is
    ''' 16.
    ''' </summary>
    Private Const C_DSN_PAGEROW1 As Integer = 57
    Private Const C_DSN_MEISAI_CNT1 As Integer = 16

    ' 車両予定表定数
    Private Const C_DSN_START_ROW2 As Integer = 4
    ''' <summary>
    ''' Vehicle schedule layout: details start at row 4, a page spans 50 rows, detail count is 20.
    ''' </summary>
    Private Const C_DSN_PAGEROW2 As Integer = 50
    Private Const C_DSN_MEISAI_CNT2 As Integer = 20

    ' 紙リセット用定数
    ''' <summary>
    ''' Public, so other forms can read these two names as well as this one.
    ''' </summary>
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

#End Region

#Region "内部変数宣言"

    '再表示モード
    Private m_mode As MyMode

    Private m_nKyokaKbn_Jyu As Integer         '再表示許可区分(受注詳細)
    Private m_nKyokaKbn_Uri As Integer         '再表示許可区分(売上詳細)
    Private m_nKyokaKbn_Htu As Integer         '再表示許可区分(配送手段詳細)
    Private m_nKyokaKbn_Sir As Integer         '再表示許可区分(指示詳細)
    ''' <summary>
    ''' Each path pairs with the permission flag of the same suffix above, one pair per detail
    ''' screen ID.
    ''' </summary>
    Private m_exePath_Jyu As String
    Private m_exePath_Uri As String
    Private m_exePath_Htu As String
    Private m_exePath_Sir As String

    Private m_xlsOutCount As Integer           'XLSファイル切り分け用カウント

    Private m_DocNm As String          '帳票詳細名

    '印刷された明細数を追加
    Private m_DSN_START_ROW As Integer
    Private m_DSN_PAGEROW As Integer
    Private m_DSN_MEISAI_CNT As Integer

    Private m_XLS_SHEET_NM As String                                '出力シート名
    Private m_tabIdx As Integer                                       '内部管理indexタブ順制御番号
    Private m_hdIdx As Integer                                        'ヘッダー部内部管理index

    Private m_curRow As Integer
    Private m_curCol As Integer
    Private m_curEditor As Control
    Public m_ExcelTemplateNm As String

#End Region


End Class
