' Holds the state of a form class derived from FRM_COM01_001: grid cell style names, numeric
' limits for two values, the current position and editor, grid column indexes, a list of gtypHin
' records, and the input controls. Because it is Partial, it merges with every other Partial
' ProductMasterForm declaration into one class, so all of these fields are shared by that class's
' methods. The DesignerGenerated attribute marks the class as maintained by the Windows Forms
' designer, so its control fields may be rewritten when the form is edited there.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ProductMasterForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Style names are kept as constants so that registering a style and later applying it by name
    ''' use the identical string rather than repeated literals.
    ''' </summary>
    Private Const C_STYLENAME_DELCHK As String = "styDelChk"
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styRight"
    Private Const C_STYLENAME_TEXT_MULTILINE As String = "styTextMultiLine"
    Private Const C_STYLENAME_YMD As String = "styYmd"
    Private Const C_STYLENAME_INTEGER As String = "styNum"
    Private Const C_STYLENAME_IRISUR As String = "styIrisur"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_JUR As String = "styJur"
    Private Const C_STYLENAME_SYUTOKU_KIN As String = "stSyutokuKin"
    Private Const C_STYLENAME_TAIYONEN As String = "stTaiyonen"
    Private Const C_STYLENAME_TANKA As String = "styTnk"
    ''' <summary>
    ''' Each limit comes as a set of max, min and digit count, and the digit count matches the max:
    ''' 999999999 has 9 digits, so a 9-digit input cap and the max check agree. 999999999 also fits
    ''' in Integer, whose max is 2147483647.
    ''' </summary>
    Private Const C_SYUTOKU_KIN_MAX As Integer = 999999999
    Private Const C_SYUTOKU_KIN_MIN As Integer = 0
    Private Const C_SYUTOKU_KIN_KETA_MAX As Integer = 9
    ''' <summary>
    ''' This follows the same pattern: 999 has 3 digits, matching C_TAIYO_NENSU_KETA_MAX, and a
    ''' minimum of 0 excludes negative values.
    ''' </summary>
    Private Const C_TAIYO_NENSU_MAX As Integer = 999
    Private Const C_TAIYO_NENSU_MIN As Integer = 0
    Private Const C_TAIYO_NENSU_KETA_MAX As Integer = 3

    ''' <summary>
    ''' The list is declared without New, so it is Nothing until some method assigns one; reading
    ''' Count before that throws NullReferenceException.
    ''' </summary>
    Private m_hinData As List(Of CLS_M52_Hin.gtypHin)

    '詳細画面のサイズ
    Private m_grpSyosaiHeight As Integer

    ''' <summary>
    ''' These fields keep a position across separate event handler calls, which local variables
    ''' could not do; the row and column start at 0.
    ''' </summary>
    Private m_curTaisyo As enmTaisyo
    Private m_curRow As Integer
    Private m_curCol As Integer

    ''' <summary>
    ''' It is typed as Control so it can hold any kind of editing control, and it is Nothing until
    ''' set.
    ''' </summary>
    Private m_curEditor As Control

    'Spread備品のMouseDownイベント発生時のみTrue
    'すぐ上の項目への遷移を無効化する
    'しなければチェックボタンをONにする操作毎に、前の項目にも遷移することになる

    Private m_chgCol As Integer       '変更理由列
    Private m_delCol As Integer       '削除チェック列
    Private m_cdCol As Integer       '商品コード列
    ''' <summary>
    ''' Like the other column fields, these Integers start at 0, so until they are assigned every
    ''' column index names the same first column.
    ''' </summary>
    Private m_nmCol As Integer
    Private m_rmCol As Integer
    Private m_trkCol As Integer       '登録日時列（空なら未登録行）

    ''' <summary>
    ''' This field holds the default value of MyMode until it is assigned.
    ''' </summary>
    Private m_mode As MyMode

    '初期表示する品番区分１の品番区分
    Private m_DefaultHinBnrCd1 As String

    ''' <summary>
    ''' This is the designer-standard container for non-visual components created with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control field is Friend WithEvents, so code elsewhere in the assembly can reach it.
    ''' Methods with a Handles clause on a field are rewired whenever that field is reassigned.
    ''' </summary>
    Friend WithEvents txtHuriTnkKomi As MiteRio.Ctl_GcColorNum
    Friend WithEvents ReturnTankExcludedBox As MiteRio.Ctl_GcColorNum
    Friend WithEvents txtUriTnk4_Nuki As MiteRio.Ctl_GcColorNum
    Friend WithEvents txtUriTnk3_Nuki As MiteRio.Ctl_GcColorNum
    Friend WithEvents txtUriTnk2_Nuki As MiteRio.Ctl_GcColorNum
    Friend WithEvents txtUriTnk1_Nuki As MiteRio.Ctl_GcColorNum
    Friend WithEvents txtHuriTnkNuki As MiteRio.Ctl_GcColorNum
    Friend WithEvents txtHgenTnkKomi As MiteRio.Ctl_GcColorNum
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents txtSirskCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblSirskRm As System.Windows.Forms.Label
    Friend WithEvents txtTokskCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblTokskRm As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtTaniJur As MiteRio.Ctl_GcColorNum
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents lblCnter As System.Windows.Forms.Label
    Friend WithEvents lblRentalTanka As System.Windows.Forms.Label
    Friend WithEvents lblCaseKomi As System.Windows.Forms.Label
    Friend WithEvents lblCaseNuki As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents BusinessCombo As MiteRio.Ctl_GcColorCombo
    Friend WithEvents cboItiranJigyou As MiteRio.Ctl_GcColorCombo
    Friend WithEvents cboTaniNm As MiteRio.Ctl_GcColorCombo
    ''' <summary>
    ''' A BackgroundWorker runs its DoWork handler on a thread-pool thread, so that handler must not
    ''' touch these controls directly. Progress and completion events are raised back on the
    ''' creating thread when that thread has a synchronization context.
    ''' </summary>
    Friend WithEvents bgWorkerHyoji As System.ComponentModel.BackgroundWorker
    Friend WithEvents cboItiranTaniNm As MiteRio.Ctl_GcColorCombo
    Friend WithEvents InUseOnRadio As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSiyoOff As MiteRio.Ctl_ColorRadio
    Friend WithEvents txtHatuLotto As MiteRio.Ctl_GcColorNum
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents lblHinBnr3Title As System.Windows.Forms.Label
    Friend WithEvents txtFindHinBnrCd2 As MiteRio.Ctl_GcCdBox
    Friend WithEvents txtFindHinBnrCd1 As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblItiranHinBnr3 As System.Windows.Forms.Label
    Friend WithEvents lblItiranHinBnr2 As System.Windows.Forms.Label
    Friend WithEvents lblItiranHinBnr1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pnlItiranJoken As System.Windows.Forms.Panel
    Friend WithEvents lblKobettu_TuisekiFl As System.Windows.Forms.Label
    Friend WithEvents cboTuisekiFl As MiteRio.Ctl_GcColorCombo
    Friend WithEvents pnlFind_TuisekiFl As System.Windows.Forms.Panel
    Friend WithEvents chkFindTuisekiFlOff As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkFindTuisekiFlOn As MiteRio.Ctl_ColorCheck
    Friend WithEvents lblFind_TuisekiFl As System.Windows.Forms.Label
    Friend WithEvents lblTuisekiFl_Mae As System.Windows.Forms.Label
    Friend WithEvents ExecDebitSubsidiary As MiteRio.Ctl_GcColorText
    Friend WithEvents txtDaijinKariKmk As MiteRio.Ctl_GcColorText
    Friend WithEvents txtItiranDaijinHjo As MiteRio.Ctl_GcColorText
    Friend WithEvents txtItiranDaijinKmk As MiteRio.Ctl_GcColorText
    Friend WithEvents txtBikou3 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtBikou2 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtBikou As MiteRio.Ctl_GcColorText
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
End Class
