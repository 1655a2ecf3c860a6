' Declares the designer half of a partial Windows Forms class derived from FRM_COM01_001. It holds
' the form's controls: a FarPoint spread with two sheets, code, text and date range inputs, four
' radio options, a preview check box, and a VBReport CellReport component. It also defines
' constants for report template layout and fields for form-level state. Every control is a
' WithEvents field, so event handlers can bind to it with Handles clauses, and Dispose frees the
' components container before the base form cleans up.
Imports MiteRio.StCommon
Imports MiteRio.ClsCbSQL
Imports MiteRio.CmnXlsReport
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports System.Text
Imports System.Runtime.InteropServices
Imports AdvanceSoftware.VBReport10.Viewer
Imports AdvanceSoftware.VBReport10.Document
Imports AdvanceSoftware.VBReport

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class OrderCostReportForm
    Inherits FRM_COM01_001

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnSyosai As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents chkPreview As Ctl_ColorCheck
    Friend WithEvents lblTokskRm As Label
    Friend WithEvents txtTokskCd As Ctl_GcCdBox
    Friend WithEvents Label3 As Label
    Friend WithEvents spdMain_Sheet2 As FarPoint.Win.Spread.SheetView
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Panel2 As Panel
    Friend WithEvents radJyuLineNoMeisai As Ctl_ColorRadio
    Friend WithEvents radJyuLineNoGokei As Ctl_ColorRadio
    Friend WithEvents radJyuNoMeisai As Ctl_ColorRadio
    Friend WithEvents radJyuNoGokei As Ctl_ColorRadio
    Friend WithEvents Label6 As Label
    Friend WithEvents Label71 As Label
    Friend WithEvents txtJyuNoFr As Ctl_GcColorText
    Friend WithEvents DropDownButton11 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtJyuNoTo As Ctl_GcColorText
    Friend WithEvents DropDownButton12 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtJyuYmdTo As Ctl_GcColorDate
    Friend WithEvents txtJyuYmdFr As Ctl_GcColorDate
    Friend WithEvents Label60 As Label
    Friend WithEvents Label61 As Label
    Friend WithEvents lblHinRm As Label
    Friend WithEvents txtHinCd As Ctl_GcCdBox
    Friend WithEvents Label2 As Label
    Friend WithEvents cboJigyou As Ctl_GcColorCombo
    Friend WithEvents lblDenJigyo As Label

    Private Const C_STYLENAME_TEXT As String = "styText"             'CellStyleで設定しているスタイル名（文字列）
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"   '           〃　                       （右寄せ文字列）
    Private Const C_STYLENAME_SUR As String = "stySur"                '           〃　                       （数量）
    Private Const C_STYLENAME_TANKA As String = "styTanka"            '           〃　                       （単価）
    Private Const C_STYLENAME_KIN As String = "styKin"                '           〃　                       （金額）

    ''' <summary>
    ''' The detail start row (9) is one row below the summary start row (8).
    ''' </summary>
    Const C_DSN_START_ROW_SUM As Integer = 8
    Const C_DSN_COLS_SUM As Integer = 8
    ''' <summary>
    ''' This is one more than C_DSN_COLS_SUM (9 versus 8), giving the summary layout one extra
    ''' column when line numbers are included.
    ''' </summary>
    Const C_DSN_COLS_SUM_LINE_NO As Integer = 9

    Const C_DSN_START_ROW_MEI As Integer = 9

    ''' <summary>
    ''' The leading backslash lets this name be appended directly to a folder path that has no
    ''' trailing separator.
    ''' </summary>
    Public Const C_XLS_CONVERT_FILENM As String = "\SeldaFen_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

    Private m_mode As MyMode


    Dim _dataSet As DataSet

    ''' <summary>
    ''' Two separate KeiStruct fields are kept so that the two sets of totals do not overwrite each
    ''' other.
    ''' </summary>
    Dim _orderCostTotals As KeiStruct

    Dim m_KeiTotal As KeiStruct

    ''' <summary>
    ''' These integers start at 0 by default until code assigns them.
    ''' </summary>
    Dim m_nKyokaKbn_Jyu As Integer
    Dim m_nKyokaKbn_Uri As Integer
    Dim m_nKyokaKbn_Sir As Integer

    '検索対象項目印字制御用

    Dim m_xlsOutRowCount As Integer

    ''' <summary>
    ''' Unlike the private design fields below, the template name is Public, so code outside this
    ''' class can set or read it.
    ''' </summary>
    Public m_ExcelTemplateNm As String
    Private m_Design_StartRow As Integer
    Private m_Design_Cols As Integer
    Private m_Design_PageRow As Integer
    Private m_Design_ShtNm As String

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' AndAlso short-circuits, so components.Dispose is never called when the container is
        ' Nothing, for example when no designer components were created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Dispose runs whether disposing is True or False, so the base form's cleanup is
        ' never skipped.
        MyBase.Dispose(disposing)
    End Sub
End Class
