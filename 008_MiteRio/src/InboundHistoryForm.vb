Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.CalcEngine
Imports FarPoint.Win
Imports System.Data.SqlClient
Imports FarPoint.Win.Spread.Model

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class InboundHistoryForm
    Inherits BaseForm

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing until something assigns it, so this check avoids a
        ' NullReferenceException. It is disposed only when disposing is True, because on the
        ' finalizer path other managed objects may already have been finalized.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs whether or not disposing is True, so BaseForm and Form always release
        ' their own resources, including the window handle.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are declared WithEvents, any Handles clause on them follows the field.
    ''' Assigning a new instance at run time detaches the handlers from the old control and attaches
    ''' them to the new one.
    ''' </summary>
    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents grpKey As System.Windows.Forms.GroupBox
    Friend WithEvents pnlKey As System.Windows.Forms.Panel
    Friend WithEvents lblDenNo_Title As System.Windows.Forms.Label
    Friend WithEvents txtDenNo As Ctl_GcColorText
    Friend WithEvents grpHd As System.Windows.Forms.GroupBox
    Friend WithEvents pnlHd As System.Windows.Forms.Panel
    Friend WithEvents pnlHdLine_1 As System.Windows.Forms.Panel
    Friend WithEvents lblDenYmd_Title As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_2 As System.Windows.Forms.Panel
    Friend WithEvents lblTanRm As System.Windows.Forms.Label
    Friend WithEvents lblTanto_Title As System.Windows.Forms.Label
    Friend WithEvents lblJigyouRm As System.Windows.Forms.Label
    Friend WithEvents lblJigyou_Title As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_3 As System.Windows.Forms.Panel
    Friend WithEvents lblTekiyou_Title As System.Windows.Forms.Label
    Friend WithEvents pnlSetumei As System.Windows.Forms.Panel
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents grpBd As System.Windows.Forms.GroupBox
    Friend WithEvents pnlBd_Total As System.Windows.Forms.Panel
    Friend WithEvents lblGokeiSur As System.Windows.Forms.Label
    Friend WithEvents lblSurSum_Title As System.Windows.Forms.Label
    Friend WithEvents pnlBd_Spd As System.Windows.Forms.Panel
    Friend WithEvents spreadView As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Main As FarPoint.Win.Spread.SheetView
    Friend WithEvents pnlRireki As System.Windows.Forms.Panel
    Friend WithEvents btnMoveFirst As System.Windows.Forms.Button
    Friend WithEvents btnMovePrevious As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblRirekiPos As System.Windows.Forms.Label
    Friend WithEvents lblInpManRm As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblRirekiCnt As System.Windows.Forms.Label
    Friend WithEvents lblLogFl As System.Windows.Forms.Label
    Friend WithEvents lblMntYmd As System.Windows.Forms.Label
    Friend WithEvents btnMoveLast As System.Windows.Forms.Button
    Friend WithEvents btnMoveNext As System.Windows.Forms.Button
    Friend WithEvents lblNyuSoukoCd As Label
    Friend WithEvents lblDenYmd As Label
    Friend WithEvents lblTanCd As Label
    Friend WithEvents lblTekiNm2 As Label
    Friend WithEvents lblTekiNm1 As Label
    Friend WithEvents lblTekiCd As Label
    Friend WithEvents lblNotice As Label
    Friend WithEvents lblJyuNo As Label
    Friend WithEvents lblJyuNo_Title As Label
    Friend WithEvents lblNyuSoukoRm As Label
    Friend WithEvents lblNyuSouko_Title As Label
    Friend WithEvents lblSyuSoukoRm As Label
    Friend WithEvents lblSyuSouko_Title As Label
    Friend WithEvents lblSyoriKbn As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents lblSyuSoukoCd As Label
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents lblMntPgId As Label
    Friend WithEvents lblMntPcNm As Label

    '***********************************************************
    '** 定数定義
    '***********************************************************
    '***スプレッド 列スタイル定数
    '----------------------------------------------------------------
    Private Const C_SPD_DANSUU_ONELINE As Integer = 2

    '--------------------------------------------------
    'スプレッド列 スタイル定数
    '--------------------------------------------------
    Private Const C_STYLENAME_CHK As String = "styChk"
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_MID As String = "styTextMid"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_YMD As String = "styYmd"
    Private Const C_STYLENAME_KIN As String = "styKin"
    Private Const C_STYLENAME_INTEGER As String = "styNum"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_JUR As String = "styJur"
    Private Const C_STYLENAME_TANKA As String = "styTanka"


    '----------------------------------------------------------------
    '★スプレッド定義体(「Spread共通クラス」が定義する変数)
    '----------------------------------------------------------------
    Private m_SpdInfo As SpdComm2.gtypSpdInfo

    '行背景色

    '***********************************************************
    '** グローバル変数宣言
    '***********************************************************
    '▼モード設定
    Private m_Mode As MyMode

    '伝票番号の自動採番を使用するか

    '▼各種ID(連続性を保つため、データ取得を行った場合のみ値が入る→他処理を経ても値を保持する)


    '▼呼出元ハンドル

    '▼履歴用
    Private m_nRirekiPos As Integer

    '▼書体
    Private m_fntBold As System.Drawing.Font
    Private m_fntUnBold As System.Drawing.Font

    '**************************************************************************
    '** イベントの定義
    '  履歴表示で描画が完了後に発生
    '**************************************************************************
    Public Event AfterBgwKick As AfterBgwKickEventHandler

End Class
