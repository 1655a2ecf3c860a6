' Declares the controls and fields of a form derived from FRM_COM01_001, together with its
' disposal logic. The controls include a spreadsheet with two sheet views, several tab pages
' holding charts, and combo, date, radio and check controls. Named constants give the cell style
' names and the column widths. The form's mode and a DataSet are held in fields that start
' unassigned.
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports System.Data.SqlClient
Imports GrapeCity.Spreadsheet.Data
Imports GrapeCity.Spreadsheet
Imports System.Windows.Forms.DataVisualization.Charting
Imports GrapeCity.Win.Editors
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRM_LU41_001
    Inherits MiteRio.FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is False when the runtime finalizer calls this, so the component container is
        ' released only on explicit disposal, and only when the designer actually created it.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs whether or not disposing is True, so the inherited form always gets
        ' to release its own resources.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are declared WithEvents, any Handles clause bound to them follows the
    ''' field: assigning a new control instance detaches handlers from the old one and attaches them
    ''' to the new one.
    ''' </summary>
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents cboTyohyo As Ctl_GcColorCombo
    ''' <summary>
    ''' The sheet views are declared as separate fields, so code can reach the first and second
    ''' sheets directly without indexing into spdMain's sheet collection.
    ''' </summary>
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnSyosai As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents txtKikanFr As Ctl_GcColorDate
    Friend WithEvents Label3 As Label
    Friend WithEvents spdMain_Sheet2 As FarPoint.Win.Spread.SheetView
    Friend WithEvents Label4 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents cboSyukei As Ctl_GcColorCombo
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents radSur As Ctl_ColorRadio
    Friend WithEvents radAra As Ctl_ColorRadio
    Friend WithEvents radUri As Ctl_ColorRadio
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents chkAra As Ctl_ColorCheck
    Friend WithEvents chkUri As Ctl_ColorCheck
    Friend WithEvents lblBunruiRm As Label
    Friend WithEvents cboSort As Ctl_GcColorCombo
    Friend WithEvents lblSort As Label
    Friend WithEvents lblBassuiHjo As Label
    Friend WithEvents lblYmdHani As Label
    Friend WithEvents txtKikanTo As Ctl_GcColorDate
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents lblKomoku As Label
    Friend WithEvents chkSaleOther As Ctl_ColorCheck
    Friend WithEvents chkRental As Ctl_ColorCheck
    Friend WithEvents lblJuniKomoku As Label
    Friend WithEvents txtBunrui As Ctl_GcCdBox
    Friend WithEvents tabMain As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents chrtMain As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents chrtShare As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents tabSuii As TabControl
    Friend WithEvents TabPage5 As TabPage
    Friend WithEvents chartSuii As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents Label33 As Label
    Friend WithEvents cboJuni_Jigyou As Ctl_GcColorCombo

#Region "定数・変数"
    ' スタイル名（テキスト列）
    Private Const C_STYLENAME_TEXT As String = "styText"
    ' スタイル名（テキスト列（右寄せ））
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    ' スタイル名（通貨列）
    Private Const C_STYLENAME_CURRENCY As String = "styCurrency"
    ' スタイル名（数量列）
    Private Const C_STYLENAME_SUR As String = "stySur"

    ' 重ね順位画面
    '  順位列幅
    Private Const C_JUNI_COLWIDTH_JUNI As Integer = 45
    '  コード列幅
    Private Const C_JUNI_COLWIDTH_CD As Integer = 110
    '  摘要列幅
    Private Const C_JUNI_COLWIDTH_RM As Integer = 150
    '  比率列幅
    Private Const C_JUNI_COLWIDTH_RITU As Integer = 60
    ' 推移画面
    Private Const C_SUII_COLWIDTH_CD As Integer = 110
    ''' <summary>
    ''' The spreadsheet applies these widths as given, so changing one widens or narrows every
    ''' column that uses it.
    ''' </summary>
    Private Const C_SUII_COLWIDTH_RM As Integer = 150
    Private Const C_SUII_COLWIDTH_URIARA As Integer = 40
    Private Const C_SUII_COLWIDTH_KOUMOKU As Integer = 70
    Private Const C_SUII_COLWIDTH_KIN As Integer = 117
    ''' <summary>
    ''' This has the same value, 117, as C_SUII_COLWIDTH_KIN but is a separate constant, so either
    ''' width can change without affecting the other.
    ''' </summary>
    Private Const C_COLWIDTH_GATUDO As Integer = 117

    ''' <summary>
    ''' This starts at the default value of MyMode until code assigns it.
    ''' </summary>
    Private m_mode As MyMode
    ''' <summary>
    ''' This stays Nothing until a DataSet is assigned, so any read that happens first must allow
    ''' for Nothing.
    ''' </summary>
    Private m_ds As DataSet

    ' Excel帳票用テンプレートファイル名
    Public m_ExcelTemplateNm As String
    ' タブ情報（明細）
    Private m_tabPageManager As TabPageManager
    ' グラフ
    ' 推移データセット

#End Region

End Class
