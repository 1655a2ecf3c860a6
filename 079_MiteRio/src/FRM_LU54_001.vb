' Holds the designer-managed declarations for a search form derived from FRM_COM01_001: its
' controls, constants and per-screen state. Criteria controls (code boxes, from/to text and date
' pairs, a combo, and radio and check box groups) sit beside a Spread grid and a cell report
' component. Constants pair a program ID with an executable name for each of four kinds. Private
' fields keep the screen mode, the displayed DataSet and one permission value per kind.
Option Explicit On

Imports System.Text
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.SpreadSheet

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FRM_LU54_001
    Inherits MiteRio.FRM_COM01_001

    'フォーム がコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The designer container is released only on a managed disposal (disposing True), and only
        ' if it was ever created; finalizer-driven calls leave the contained components alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed last so its own cleanup runs after this form's components are
        ' released, whichever branch ran above.
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' The grid control and its sheet are held as separate fields, so cells can be reached through
    ''' the sheet without going through the control's sheet collection.
    ''' </summary>
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnSyosai As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents lblTokskRm As Label
    Friend WithEvents txtTokskCd As Ctl_GcCdBox
    Friend WithEvents Label3 As Label
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport.CellReport
    ''' <summary>
    ''' Component that binds keyboard shortcuts to the editor controls.
    ''' </summary>
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents lblDenNo_Title As Label
    Friend WithEvents Label71 As Label
    ''' <summary>
    ''' txtDenNoFr and txtDenNoTo form a from/to pair, each with its own drop-down button declared
    ''' right after it.
    ''' </summary>
    Friend WithEvents txtDenNoFr As Ctl_GcColorText
    Friend WithEvents DropDownButton11 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtDenNoTo As Ctl_GcColorText
    Friend WithEvents DropDownButton12 As GrapeCity.Win.Editors.DropDownButton
    ''' <summary>
    ''' The date pair is declared To before Fr; declaration order has no bearing on which field acts
    ''' as the lower bound.
    ''' </summary>
    Friend WithEvents txtDenYmdTo As Ctl_GcColorDate
    Friend WithEvents txtDenYmdFr As Ctl_GcColorDate
    Friend WithEvents lblDenYmd_Title As Label
    Friend WithEvents Label61 As Label
    Friend WithEvents lblHinRm As Label
    Friend WithEvents txtHinCd As Ctl_GcCdBox
    Friend WithEvents Label2 As Label
    Friend WithEvents cboJigyou As Ctl_GcColorCombo
    Friend WithEvents lblDenJigyo As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents txtSirskCd As Ctl_GcCdBox
    Friend WithEvents lblSirskRm As Label
    Friend WithEvents pnlTaisyo As Panel
    Friend WithEvents radSir As Ctl_ColorRadio
    Friend WithEvents radHtu As Ctl_ColorRadio
    Friend WithEvents radUri As Ctl_ColorRadio
    Friend WithEvents radJyu As Ctl_ColorRadio
    Friend WithEvents Label4 As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Label5 As Label
    ''' <summary>
    ''' These check boxes reuse the Uri, Jyu, Htu and Sir suffixes of the radio buttons above.
    ''' </summary>
    Friend WithEvents chkUri As Ctl_ColorCheck
    Friend WithEvents chkJyu As Ctl_ColorCheck
    Friend WithEvents chkHtu As Ctl_ColorCheck
    Friend WithEvents chkSir As Ctl_ColorCheck
    Friend WithEvents Panel3 As Panel
    ''' <summary>
    ''' The chkHyoji_ prefix sets these five check boxes apart from the Uri/Jyu/Htu/Sir check boxes.
    ''' </summary>
    Friend WithEvents chkHyoji_HinNm As Ctl_ColorCheck
    Friend WithEvents chkHyoji_TankaKin As Ctl_ColorCheck
    Friend WithEvents chkHyoji_Sur As Ctl_ColorCheck
    Friend WithEvents chkHyoji_LineNo As Ctl_ColorCheck
    Friend WithEvents Label6 As Label
    Friend WithEvents chkHyoji_HdTokSir As Ctl_ColorCheck

#Region "定数"
    ''この画面固有の定数
    Private Const C_STYLENAME_TEXT As String = "styText"
    ''' <summary>
    ''' Style names act as lookup keys, so each constant must stay distinct from the others.
    ''' </summary>
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_TANKA As String = "styTanka"
    Private Const C_STYLENAME_KIN As String = "styKin"

    ''' <summary>
    ''' Each kind keeps its program ID and executable name side by side under the Jyu, Uri, Htu and
    ''' Sir suffixes, which match the permission fields for 受注, 売上, 発注 and 仕入. The Nsk, Kyk and Prd
    ''' permission fields have no matching pair.
    ''' </summary>
    Private Const C_JYU_PGID As String = "D06"
    Private Const C_JYU_EXENAME As String = "SeldaFen_D06.exe"
    Private Const C_URI_PGID As String = "D11"
    Private Const C_URI_EXENAME As String = "FkHb_D11.exe"
    Private Const C_HTU_PGID As String = "D21"
    Private Const C_HTU_EXENAME As String = "FkHb_D21.exe"
    Private Const C_SIR_PGID As String = "D31"
    Private Const C_SIR_EXENAME As String = "FkHb_D31.exe"

    ''' <summary>
    ''' エクセルの出力時のシート名称（帳票設定・明細情報用）
    ''' </summary>
    Private Const C_XLS_SHEET_NM_MEI As String = "伝票リレー一覧表"
#End Region

#Region "変数"
    ''' <summary>画面モード</summary>
    Private m_mode As MyMode

    ''' <summary>表示データ</summary>
    Private m_ds As DataSet

    ''' <summary>
    ''' 権限「許可区分」（受注）
    ''' </summary>
    Private m_nKyokaKbn_Jyu As Integer
    ''' <summary>
    ''' 権限「許可区分」（売上）
    ''' </summary>
    Private m_nKyokaKbn_Uri As Integer
    ''' <summary>
    ''' 権限「許可区分」（発注）
    ''' </summary>
    Private m_nKyokaKbn_Htu As Integer
    ''' <summary>
    ''' 権限「許可区分」（仕入）
    ''' </summary>
    Private m_nKyokaKbn_Sir As Integer
    ''' <summary>
    ''' 権限「許可区分」（入出庫）
    ''' </summary>
    Private m_nKyokaKbn_Nsk As Integer
    ''' <summary>
    ''' 権限「許可区分」（棚卸）
    ''' </summary>
    Private m_nKyokaKbn_Kyk As Integer
    ''' <summary>
    ''' 権限「許可区分」（生産）
    ''' </summary>
    Private m_nKyokaKbn_Prd As Integer

#End Region

End Class
