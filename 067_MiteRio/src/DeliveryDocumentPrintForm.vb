' Declares the controls and fixed settings of a form for choosing records and printing documents
' from them. Its inputs are radio-button groups, paired from/to date and text boxes, a code box, a
' combo box and check boxes. A spreadsheet grid and a spreadsheet-based report component hold the
' results and the output. Constants cap how many records fit on one page for each of six document
' layouts. Dispose frees the component container before handing off to the inherited form's
' disposal.
Option Strict On
Option Explicit On

Imports Microsoft.VisualBasic
Imports System.Environment
Imports System.Math
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports System.ComponentModel
Imports FarPoint.Win
Imports VBReport.Shared
Imports VBReport.Document
Imports VBReport.CellReport
Imports System.Drawing
Imports AdvanceSoftware.VBReport
Imports OfficeOpenXml
Imports OfficeOpenXml.Table
Imports OfficeOpenXml.Style
Imports Microsoft.WindowsAzure.Storage
Imports Microsoft.WindowsAzure.Storage.Blob
Imports Microsoft.WindowsAzure.Storage.Auth


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DeliveryDocumentPrintForm
    Inherits FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on explicit disposal, not on the finalizer path, and only
        ' if it was created; a form with no components leaves it Nothing.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Base disposal runs on both paths and comes last, so the inherited form cleans up its own
        ' resources after this form's components are gone.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control is declared WithEvents so that Handles clauses can attach its event handlers;
    ''' assigning a new instance to one of these fields moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSyosai As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents pnlHakkoKbn As System.Windows.Forms.Panel
    Friend WithEvents rdoHakkoAll As Ctl_ColorRadio
    Friend WithEvents rdoHakkoYet As Ctl_ColorRadio
    Friend WithEvents rdoHakkoAlready As Ctl_ColorRadio
    Friend WithEvents lblHakkoKbn As System.Windows.Forms.Label
    Friend WithEvents lblNoUsed02 As System.Windows.Forms.Label
    Friend WithEvents lblDataCnt As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnAllChoose As System.Windows.Forms.Button
    Friend WithEvents btnAllCancel As System.Windows.Forms.Button
    ''' <summary>
    ''' The spreadsheet control displays its rows through the sheet view declared below, so reads
    ''' and writes of cell values go through that sheet rather than the control itself.
    ''' </summary>
    Friend WithEvents spdBody As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdBody_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents chkPreview As Ctl_ColorCheck
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents radKeijoAll As Ctl_ColorRadio
    Friend WithEvents radKeijoOn As Ctl_ColorRadio
    Friend WithEvents radKeijoOff As Ctl_ColorRadio
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblEstDate As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    ''' <summary>
    ''' The date controls come in From/To pairs that bound a range, as do the text boxes for numbers
    ''' declared further down.
    ''' </summary>
    Friend WithEvents txtChgYmdTo As Ctl_GcColorDate
    Friend WithEvents txtChgYmdFr As Ctl_GcColorDate
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents chkInsatuOn_Juryo As Ctl_ColorCheck
    Friend WithEvents chkInsatuOn_Sei As Ctl_ColorCheck
    Friend WithEvents chkInsatuOn_Hikae As Ctl_ColorCheck
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkInsatuOn_JuryoKari As Ctl_ColorCheck
    Friend WithEvents chkInsatuOn_NouhiinKari As Ctl_ColorCheck
    Friend WithEvents chkInsatuOn_Seiq As Ctl_ColorCheck
    Friend WithEvents lblTokskNm As System.Windows.Forms.Label
    Friend WithEvents txtTokskCd As Ctl_GcCdBox
    Friend WithEvents lblToksk As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtDenYmdTo As Ctl_GcColorDate
    Friend WithEvents txtDenYmdFr As Ctl_GcColorDate
    Friend WithEvents txtDenNoTo As Ctl_GcColorText
    Friend WithEvents txtDenNoFr As Ctl_GcColorText
    Friend WithEvents lblNoUsed03 As System.Windows.Forms.Label
    Friend WithEvents lblEstNo As System.Windows.Forms.Label
    Friend WithEvents chkWRRenkei As Ctl_ColorCheck
    Friend WithEvents cboJigyou As Ctl_GcColorCombo
    Friend WithEvents lblJigyo As System.Windows.Forms.Label

#Region "定数定義"
    '帳票


    '----------------------------------------------------
    '　1ページに出力可能なレコード数（下記レコード数）
    '----------------------------------------------------
    Const C_DSN_PAGEROW_SEI As Integer = 62      '納品書
    ''' <summary>
    ''' Each constant is the number of records one page of its layout can take, so two layouts can
    ''' hold different amounts. At 54 per page, 120 records fill two full pages and leave 12 for a
    ''' third; at 62 per page they fill one page and leave 58 for a second.
    ''' </summary>
    Const C_DSN_PAGEROW_HIKAE As Integer = 54    '納品書控え
    Const C_DSN_PAGEROW_SEIQ As Integer = 54     '請求書
    Const C_DSN_PAGEROW_JURYO As Integer = 54    '受領書
    Const C_DSN_PAGEROW_NOUHIN_KARI As Integer = 62
    Const C_DSN_PAGEROW_JURYO_KARI As Integer = 54


    '↓JMOT-54対応↓
        Const C_WR_FOLDERNAME_TEMP As String = "WRUploadTemp"
    '↑JMOT-54対応↑

#End Region

#Region "メンバー変数定義"
    '帳票項目
    Private m_PriSkipFl As Integer

#End Region


#Region "変数"
    ''' <summary>
    ''' The mode and the data set are private fields shared by this form's methods rather than
    ''' passed between them, so each method sees whatever the last writer stored.
    ''' </summary>
    Private m_mode As MyMode
    Private _dataSet As DataSet
    '2013/05/31 保留伝票リスト取得時の確認用
    Private m_nowDocNm As String

    '2013/05/31 印刷オン/オフ管理用（起動時に初期化）

    Public m_ExcelTemplateNm As String

    ''2018/10/18 税率別税額計算用

    '↓GJMO-89-317対応↓
    '↑GJMO-89-317対応↑

#End Region

End Class
