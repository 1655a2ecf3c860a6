' Holds the state of a lending inquiry form: program IDs, each paired with a launch-permission
' value and an executable path for three entry programs, plus the Excel output layout and the grid
' sheet. A Dispose override releases the designer container before the base form.
#Region "Option/Imports"
Option Explicit On
Option Strict On
Option Infer Off

Imports MiteRio.ExcelUtil
Imports MiteRio.CommonConst
Imports MiteRio.CommonConstAst
Imports System.IO.File
Imports FarPoint.Win.Spread
Imports AdvanceSoftware.VBReport


#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class LendingInquiryForm
    Inherits MiteRio.FRM_COM01_001

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

#Region "宣言"

    'フォームを開いているモード
    Private m_mode As MyMode

#Region "Gridスタイル定数"
    Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"  '文字中央揃え
#End Region


    '【コマンドライン取得】
    Private Const C_JYU_PGID As String = "D06"     '受注入力プログラムID

    Private Const C_URI_PGID As String = "D11"     '売上入力プログラムID

    Private Const C_SYU_PGID As String = "D61"     '出庫入力プログラムID

    ''' <summary>
    ''' Each program ID above has its own pair of fields: a launch-permission value and an
    ''' executable path.
    ''' </summary>
    Private m_nKyokaKbn_Jyu As Integer       '受注起動許可区分
    Private m_exePath_Jyu As String     '受注実行ファイルパス

    Private m_nKyokaKbn_Uri As Integer       '売上起動許可区分
    Private m_exePath_Uri As String     '売上実行ファイルパス

    Private m_nKyokaKbn_Syu As Integer       '出庫起動許可区分
    Private m_exePath_Syu As String     '出庫実行ファイルパス


    Private m_xlsOutRowCount As Integer '実際に出力する行数


    '【Excel】
    Private Const C_XLS_SHEET_NM As String = "貸出照会"  'Excel ワークシート名
    ''' <summary>
    ''' Fixed row and column positions in the Excel template; a change to the template layout must
    ''' be matched here.
    ''' </summary>
    Private Const C_DSN_START_ROW As Integer = 10       'Excel テーブル開始行
    Private Const C_DSN_KIKAN_START_COL As Integer = 12       '決済期間データ開始列
    Private Const C_DSN_KIKAN_YM_ROW As Integer = 6       '決済期間 年月行

    Private m_sht As SheetView

    Public m_ExcelTemplateNm As String

#End Region

#Disable Warning CA1062 ' Validate arguments of public methods
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
#Enable Warning CA1062 ' Validate arguments of public methods
        ' Managed components are released only when disposing is True. The components field may be
        ' Nothing.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form's Dispose runs in every case, after this class releases its own container.
        MyBase.Dispose(disposing)
    End Sub

End Class
