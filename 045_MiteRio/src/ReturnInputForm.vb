' Partial return-entry form derived from FRM_COM01_001 that releases its component container on
' disposal and holds the constants and state the form works with. The constants name the screen,
' the program ID and executable pairs of two screens it calls, and the spread cell style names.
' The fields keep the current editor, screen mode, permissions, update records and background
' update information. A Sleep helper wraps the framework's thread wait.
Imports System.ComponentModel
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports MiteRio.SpdCommConst

Imports CASTCommon
Imports CAstFormat
Imports System.Data.SqlClient

Imports CAIhri.FarPointEx

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ReturnInputForm
    Inherits FRM_COM01_001

    'FORM はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit Dispose, not from a finalizer, and always
        ' before the base form cleans up its own resources.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers with Handles clauses bind to these controls.
    ''' </summary>
    Friend WithEvents txtEditorStr_Nm As Ctl_GcColorText
    Friend WithEvents DropDownButton7 As GrapeCity.Win.Editors.DropDownButton

#Region "定数"
    '*********************************************
    '定数
    '*********************************************
    '画面名称
    Private Const C_GAMEN_NAME As String = "返却入力"

    '呼出先画面
    Private Const C_URIDSP_PGID As String = "D11S"
    ''' <summary>
    ''' Each program ID is followed by the executable name of the same screen.
    ''' </summary>
    Private Const C_URIDSP_EXENAME As String = "FkHb_D11S.exe"
    Private Const C_URIINP_PGID As String = "D11"
    Private Const C_URIINP_EXENAME As String = "FkHb_D11.exe"

    'スタイル名
    Private Const C_STYLENAME_CHK As String = "styChk"
    ''' <summary>
    ''' Style names for the spread's cells, one for each kind of cell content such as check box,
    ''' aligned text, date and amount.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_MID As String = "styTextMid"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_YMD As String = "styYmd"
    Private Const C_STYLENAME_KIN As String = "styKin"
    Private Const C_STYLENAME_INTEGER As String = "styNum"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_JUR As String = "styJur"
    Private Const C_STYLENAME_TANKA As String = "styTanka"

    Private Const C_STYLENAME_BTN_KOSEI As String = "styKoseiBtn"

#End Region

#Region "変数"
    '*********************************************
    '変数
    '*********************************************

    'スプレット情報用
    Private m_SpdInfo As SpdComm2.gtypSpdInfo

    '終了時に表示幅を保存したか

    '表現中のスプレット情報

    Dim m_curEditor As Control

    'ダイアログ表示中※Returnキーでの検索を無効にする

    '設定された画面モード
    Private m_Mode As MyMode

    '設定された権限
    Private m_Kengen As typKengen

    '呼出元画面ハンドル
    '呼出先画面権限
    Private m_nKyokaKbn_UriDsp As Integer
    ''' <summary>
    ''' Permission values for the two called screens, kept apart from m_Kengen.
    ''' </summary>
    Private m_nKyokaKbn_UriInp As Integer

    '更新情報
    Private m_DenkuUriHen() As FK07.gtypFK07Denku
    'BG更新情報
    Private m_BgKousin As typBgKousinInfo

    ' 更新処理済みイベント
    Private Event AfterBgwKousin As AfterBgwKousinEventHandler

#End Region

    ''' <summary>
    ''' Blocks the calling thread, so on the UI thread the form stops responding for the whole wait;
    ''' a value of 0 only gives up the rest of the time slice.
    ''' </summary>
    Private Sub Sleep(ByVal dwMilliseconds As Integer)
        ' kernel32's Sleep is not there under Mono: the framework's own wait does the same.
        Threading.Thread.Sleep(dwMilliseconds)
    End Sub

End Class
