Imports System.Data.SqlClient  'SQLServer接続用
Imports VBReport.Viewer
Imports FarPoint.Win.Spread

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CustomerMasterForm
    Inherits BaseForm
    '-------------------------------------------------------------------------------
    '   定数
    '-------------------------------------------------------------------------------

    '-------------------------------------------------------------------------------
    '   変数
    '-------------------------------------------------------------------------------
    Private m_tokskData As List(Of CLS_M32_Toksk.gtypToksk)        'ヘッダー部に設定する内容を格納
    '明細表示用の情報
    Private m_grpSyosaiHeight As Integer
    'セルの制御
    Private m_curTaisyo As enmTaisyo
    ''' <summary>
    ''' An Integer field starts at 0 until assigned, and 0 is also a valid row and column index, so
    ''' an unset value points at the first cell rather than failing.
    ''' </summary>
    Private m_curRow As Integer
    Private m_curCol As Integer
    Private m_curEditor As Control

    ''' <summary>
    ''' Like the other column fields below, this starts at 0 until assigned, which is the same as
    ''' the first column; code that reads these before they are set works on column 0 without any
    ''' error.
    ''' </summary>
    Private m_chgCol As Integer     '変更列
    Private m_delCol As Integer     '削除
    Private m_cdCol As Integer      '取引先コード項目
    Private m_nmCol As Integer      '取引先名１項目
    Private m_rmCol As Integer      '取引先略称項目
    Private m_trkCol As Integer     '取引先キー項目
    ''' <summary>
    ''' An enum field starts at its zero value until a mode is assigned, so the form opens in
    ''' whichever MyMode member equals 0.
    ''' </summary>
    Private m_mode As MyMode
    '一覧→個別画面遷移用の変数
    Private m_targetHjo As hjoCheck

    'コンポーネント デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents pnlKobetu As System.Windows.Forms.Panel
    Friend WithEvents lblTikuRm As System.Windows.Forms.Label
    Friend WithEvents lblMntYmd As System.Windows.Forms.Label
    Friend WithEvents btnHyoji As System.Windows.Forms.Button
    Friend WithEvents btnUrl As System.Windows.Forms.Button
    Friend WithEvents btnMail As System.Windows.Forms.Button
    ''' <summary>
    ''' BackgroundWorker runs DoWork on a thread-pool thread, so the controls on this form must not
    ''' be read or written there. Results have to come back through ProgressChanged or
    ''' RunWorkerCompleted, which run on the thread that started the worker when that is the UI
    ''' thread. Calling RunWorkerAsync while the worker is still busy throws
    ''' InvalidOperationException.
    ''' </summary>
    Friend WithEvents bgWorkerKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtItiranKm As MiteRio.Ctl_GcColorText
    Friend WithEvents txtBikou As MiteRio.Ctl_GcColorText
    Friend WithEvents pnlSetumei As System.Windows.Forms.Panel
    Friend WithEvents txtTokskBnrCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblTokskBnrNm As System.Windows.Forms.Label
    Friend WithEvents cboTokskSyubetu As MiteRio.Ctl_GcColorCombo
    Friend WithEvents txtTokskKbn5 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtTokskKbn4 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtTokskKbn3 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtTokskKbn2 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtTokskKbn1 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtSeqskCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblSeqskRm As System.Windows.Forms.Label
    Friend WithEvents lblSeiqSim As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblTokskKbn5 As System.Windows.Forms.Label
    Friend WithEvents lblTokskKbn4 As System.Windows.Forms.Label
    Friend WithEvents lblTokskKbn3 As System.Windows.Forms.Label
    Friend WithEvents lblTokskKbn2 As System.Windows.Forms.Label
    Friend WithEvents lblTokskKbn1 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtItiranNum As MiteRio.Ctl_GcColorNum
    Friend WithEvents txtItiranDate As MiteRio.Ctl_GcColorDate
    Friend WithEvents cboItiranCombo As MiteRio.Ctl_GcColorCombo
    Friend WithEvents cboTaxProcFl As MiteRio.Ctl_GcColorCombo
    Friend WithEvents cboGenkakeFl As MiteRio.Ctl_GcColorCombo
    Friend WithEvents cboTaxHsuFl As MiteRio.Ctl_GcColorCombo
    Friend WithEvents cboKngHsuFl As MiteRio.Ctl_GcColorCombo
    Friend WithEvents lblYayoiHjo As System.Windows.Forms.Label
    Friend WithEvents cboNhnPrnFl As MiteRio.Ctl_GcColorCombo
    Friend WithEvents cboSekPrnFl As MiteRio.Ctl_GcColorCombo
    Friend WithEvents cboJigyou As MiteRio.Ctl_GcColorCombo
    Friend WithEvents txtKozaCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblKozaNm As System.Windows.Forms.Label
    Friend WithEvents chkOyaFl As MiteRio.Ctl_ColorCheck
    Friend WithEvents txtKaisyuCdTudo As MiteRio.Ctl_GcCdBox
    Friend WithEvents cboSiyoKbn As MiteRio.Ctl_GcColorCombo
    Friend WithEvents pnlKobetu_3 As System.Windows.Forms.Panel
    Friend WithEvents pnlKobetu_4 As System.Windows.Forms.Panel
    Friend WithEvents pnlKobetu_2 As System.Windows.Forms.Panel
    Friend WithEvents pnlKobetu_1 As System.Windows.Forms.Panel
    Friend WithEvents txtDaijinHjo As MiteRio.Ctl_GcColorText
    Friend WithEvents pnlFurikae As System.Windows.Forms.Panel
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents chkJidoHikiYouhi As MiteRio.Ctl_ColorCheck
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents pnlJidoHikiKozaFl As System.Windows.Forms.Panel
    Friend WithEvents radJidoHikiKozaFl_KozaCd As MiteRio.Ctl_ColorRadio
    Friend WithEvents radJidoHikiKozaFl_Toksk As MiteRio.Ctl_ColorRadio
    Friend WithEvents pnlJidoKozaSyu As System.Windows.Forms.Panel
    Friend WithEvents radJidoKozaSyu_Toza As MiteRio.Ctl_ColorRadio
    Friend WithEvents radJidoKozaSyu_Futu As MiteRio.Ctl_ColorRadio
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents txtJidoMeigi As MiteRio.Ctl_GcColorText
    Friend WithEvents txtJidoKozaNo As MiteRio.Ctl_GcColorText
    Friend WithEvents txtJidoSitenNm As MiteRio.Ctl_GcColorText
    Friend WithEvents txtJidoSitenCd As MiteRio.Ctl_GcColorText
    Friend WithEvents txtJidoBankNm As MiteRio.Ctl_GcColorText
    Friend WithEvents txtJidoBankCd As MiteRio.Ctl_GcColorText
    ''' <summary>
    ''' These last three fields are not fully qualified. Label binds through project-level imports,
    ''' because this file does not import System.Windows.Forms. Ctl_GcColorText binds because the
    ''' class sits in the MiteRio namespace. Moving the file to another namespace or removing a
    ''' project import changes what these names resolve to.
    ''' </summary>
    Friend WithEvents Label81 As Label
    Friend WithEvents txtIraininNm As Ctl_GcColorText
    Friend WithEvents lblTitle_IraininNm As Label
End Class
