' Declares the controls of a form derived from FRM_COM01_001, along with the constants and state
' fields used for invoice output. The constants cover Excel template sheet names for an invoice
' and its copy, in a plain layout and in a total layout with and without payment. They also give
' the page geometry of each layout and the work file names. Dispose releases the designer's
' component container before handing off to the base class.
Imports FarPoint.Win.Spread
Imports AdvanceSoftware.VBReport

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRM_DL18_001
    Inherits FRM_COM01_001

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control is declared WithEvents, so handler methods can attach through Handles clauses;
    ''' renaming a field breaks those clauses.
    ''' </summary>
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSyosai As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Panel2 As Panel
    Friend WithEvents btnAllChoose As Button
    Friend WithEvents btnAllCancel As Button
    Friend WithEvents spdBody As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdBody_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents chkPreview As Ctl_ColorCheck
    Friend WithEvents txtPreSimeDate As Ctl_GcColorText
    Friend WithEvents chkOnlyPreSimeToksk As Ctl_ColorCheck
    Friend WithEvents lblPreSimeDate As Label
    Friend WithEvents lblBillHakkoDate As Label
    Friend WithEvents lblSimeDate As Label
    Friend WithEvents txtHakkoYmd As Ctl_GcColorDate
    Friend WithEvents txtSimeDate As Ctl_GcColorDate
    Friend WithEvents pnlHakkoKbn As Panel
    Friend WithEvents rdoHakkoAll As Ctl_ColorRadio
    Friend WithEvents rdoHakkoYet As Ctl_ColorRadio
    Friend WithEvents rdoHakkoAlready As Ctl_ColorRadio
    Friend WithEvents lblHakkoKbn As Label
    Friend WithEvents cboSort As Ctl_GcColorCombo
    Friend WithEvents Label2 As Label
    Friend WithEvents lblJigyo As Label
    Friend WithEvents cboJigyou As Ctl_GcColorCombo
    Friend WithEvents lblSeqskRmFr As Label
    Friend WithEvents txtSeqskCdFr As Ctl_GcCdBox
    Friend WithEvents lblToksk As Label
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Label3 As Label
    Friend WithEvents chkInsatuOn_Hikae As Ctl_ColorCheck
    Friend WithEvents chkInsatuOn_Sei As Ctl_ColorCheck
    Friend WithEvents fbd As FolderBrowserDialog
    Friend WithEvents chkWRRenkei As Ctl_ColorCheck

    ''' <summary>
    ''' These strings serve as named-style keys, so code that looks a style up must use the same
    ''' value.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrencyTextCnter"

    ''' <summary>
    ''' Template sheet names come in pairs: the invoice sheet and its copy variant, marked by the _控
    ''' suffix.
    ''' </summary>
    Private Const C_XLS_SHEET_NM_SEI As String = "請求書"
    Private Const C_XLS_SHEET_NM_HIKAE As String = "請求書_控"
    Private Const C_DSN_PAGEROW As Integer = 47         ' 雛形の変わり目行位置-1
    Private Const C_DSN_MEISAI_CNT As Integer = 15       '１ページ構成行数
    ''' <summary>
    ''' Matches C_GYOSU_GOKEI, so both layouts use two rows per entry.
    ''' </summary>
    Private Const C_GYOSU As Integer = 2

    Private Const C_XLS_SHEET_NM_GOKEI_SEI As String = "合計請求書"
    Private Const C_XLS_SHEET_NM_GOKEI_HIKAE As String = "合計請求書_控"
    Private Const C_XLS_SHEET_NM_GOKEI_NYK_SEI As String = "合計請求書(入金あり)"
    Private Const C_XLS_SHEET_NM_GOKEI_NYK_HIKAE As String = "合計請求書_控(入金あり)"
    ''' <summary>
    ''' The total layout has its own geometry: 58 and 20 rows per page, against 47 and 15 for the
    ''' plain layout.
    ''' </summary>
    Private Const C_DSN_PAGEROW_GOKEI As Integer = 58
    Private Const C_DSN_MEISAI_CNT_GOKEI As Integer = 20  '１ページ構成行数
    Private Const C_GYOSU_GOKEI As Integer = 2            '明細の行数

    ''' <summary>
    ''' Both names start with a backslash, so they are appended straight onto a folder path that has
    ''' no trailing separator.
    ''' </summary>
    Private Const C_EXP_FMT_FILE_NM As String = "\wk_請求書ExpFmt.txt"
    Private Const C_EXP_DATA_FILE_NM As String = "\wk_請求書ExpData.txt"

    Private Const C_WR_FOLDERNAME_TEMP As String = "WRUploadTemp"

    Private m_mode As MyMode
    Private m_nowDocNm As String                                         ' 選択している請求書名称
    Private m_drSeqsk As System.Data.DataRow
    Private m_SeiqNow As typSeiqInfo

    ''' <summary>
    ''' Declared Public, so code outside the form can set the template name before output.
    ''' </summary>
    Public m_ExcelTemplateNm As String

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is Nothing unless designer components were added, and it is released only
        ' on an explicit Dispose, not from the finalizer.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Base disposal runs whatever the value of disposing.
        MyBase.Dispose(disposing)
    End Sub

End Class
