' Designer half of a partial form class that inherits the shared base form MiteRio.FRM_COM01_001.
' It disposes its component container and declares the controls. The search controls cover change
' dates, estimate numbers, business, customer code and issue status. The output controls are
' print-copy, preview and link check boxes, a spreadsheet grid, an Excel report object and a
' shortcut component. It also holds constants for grid style keys, worksheet names and page
' layout, plus state shared by the rest of the class: the mode, a folder path, a data set, a
' document name and the template name.
Imports MiteRio.CmnDBA
Imports MiteRio.Cmn01Const.G02_001
Imports GrapeCity.Win.Editors
Imports SDF01
Imports GrapeCity.Win.Editors.Fields

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class EstimatePrintForm
    Inherits MiteRio.FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only when disposing is true, so managed components are not
        ' touched from a finalizer path. A form that never created the container is also skipped.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base cleanup runs on every call, whether or not the container existed, so the
        ' inherited form's resources are still released.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSyosai As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents chkPreview As MiteRio.Ctl_ColorCheck
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents pnlHakkoKbn As System.Windows.Forms.Panel
    Friend WithEvents rdoHakkoAll As MiteRio.Ctl_ColorRadio
    Friend WithEvents rdoHakkoYet As MiteRio.Ctl_ColorRadio
    Friend WithEvents rdoHakkoAlready As MiteRio.Ctl_ColorRadio
    Friend WithEvents lblHakkoKbn As System.Windows.Forms.Label
    Friend WithEvents lblNoUsed02 As System.Windows.Forms.Label
    Friend WithEvents lblDataCnt As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnAllChoose As System.Windows.Forms.Button
    Friend WithEvents btnAllCancel As System.Windows.Forms.Button
    Friend WithEvents spdBody As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdBody_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents lblEstDate As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ChangeDateTo As MiteRio.Ctl_GcColorDate
    Friend WithEvents ChangeDateFrom As MiteRio.Ctl_GcColorDate
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents chkInsatuOn_Sei As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkInsatuOn_Hikae As MiteRio.Ctl_ColorCheck
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkInsatuOn_FAX As MiteRio.Ctl_ColorCheck
    Friend WithEvents txtMitNoTo As MiteRio.Ctl_GcColorText
    Friend WithEvents txtMitNoFr As MiteRio.Ctl_GcColorText
    Friend WithEvents lblNoUsed03 As System.Windows.Forms.Label
    Friend WithEvents lblEstNo As System.Windows.Forms.Label
    Friend WithEvents chkWRRenkei As Ctl_ColorCheck
    Friend WithEvents BusinessCombo As MiteRio.Ctl_GcColorCombo
    Friend WithEvents lblJigyo As System.Windows.Forms.Label
    Friend WithEvents lblTokskNm As System.Windows.Forms.Label
    Friend WithEvents txtTokskCd As Ctl_GcCdBox
    Friend WithEvents lblToksk As System.Windows.Forms.Label

    ''' <summary>
    ''' Style keys for the spread grid. Each is a distinct string, so a style looked up by one of
    ''' these names cannot collide with another.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrencyTextCnter"

    ''' <summary>
    ''' Worksheet names as exact strings. Code that picks a sheet by name must match these character
    ''' for character.
    ''' </summary>
    Private Const C_XLS_SHEET_NM_COMMON As String = "見積書"
    Private Const C_XLS_SHEET_NM_FAX As String = "FAX送信案内"

    ''' <summary>
    ''' Rows per printed page and maximum detail lines per page. With 15 detail lines a page, an
    ''' estimate with 16 lines no longer fits on one page.
    ''' </summary>
    Private Const C_DSN_PAGEROW As Integer = 59     '配置行数
    Private Const C_DSN_MEISAI_CNT As Integer = 15  '帳票内の明細最大行数

    ''' <summary>
    ''' The FAX cover layout uses 36 rows per page, separate from the 59-row estimate layout.
    ''' </summary>
    Private Const C_DSN_PAGEROW_FAX As Integer = 36     'FAX帳票配置行数

    ''' <summary>
    ''' WebRakuフォルダ名
    ''' </summary>
    Private Const C_WR_FOLDERNAME_TEMP As String = "WRUploadTemp"

    ''' <summary>
    ''' このフォームの処理モード
    ''' </summary>
    Private m_mode As MyMode

    ''' <summary>
    ''' Holds a folder path between calls, so a later selection can start from it.
    ''' </summary>
    Private m_zenkaiDir As String               '選択フォルダ

    '自身のフォームで利用するローカル変数----------------------------
    Private _dataSet As DataSet
    Private m_nowDocNm As String

    ''' <summary>
    ''' Public so code outside the form can set the template name.
    ''' </summary>
    Public m_ExcelTemplateNm As String

    '消費税ごと合計金額を保持する領域へのポインタ

    'WebRakuアップロード用金額情報
    'WebRakuアップロード用会名
    'WebRakuアップロード用取引先CD
    'WebRakuアップロード用会社名
    'サンプル実行時は印刷ページをスキップ
    Private m_PriSkipFl As Integer
End Class
