' Maintains the supplier master in one form with two views: a list view on the spdMaster sheet,
' edited in place through floating editor controls laid over the active cell, and a detail view on
' pnlKobetu for one record. ShowItiranPanel and ShowKobetuPanel switch views and set m_curTaisyo.
' That field later picks the validation (FncErrCheckItiran or FncErrCheckKobetu) and decides how
' KousinSirsk builds the records to write. Searching runs on bgWorkerHyoji into m_sirskData, whose
' indices match the loaded sheet rows. Saving runs on bgWorkerKousin through SirskWriteList in one
' transaction, and btnF5.Enabled, set by SubChangeMode, marks unsaved changes.
Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports CASTCommon
Imports FarPoint.Win
Imports GrapeCity.Win.Editors.Fields
Imports FarPoint.Win.Spread.Model
Imports MiteRio.FK01
Imports System.Windows.Forms
Imports diagSt = System.Diagnostics
Imports LornefenFK
Imports EBS = EBFunctions.MODEBS
Imports FKDef = MiteRio.ModuleDefinition
Imports DB = MiteRio.Module_DB_Connector
Imports Dmy = MiteRio.ModuleDummy
Imports FK04 = MiteRio.ModuleFKBase04
Imports MstDef = MiteRio.MstCommon.Server.FKDefinitions.MasterDefinitions
Imports CLS_M42_Sirsk = MiteRio.CLS_M42_Sirsk
Imports System.ComponentModel
Imports MiteRioDB
Imports FkHB_Const
Imports MiteRio.CmnDataGridView
Imports MiteRio.CmnXlsCeateMaster
Imports MiteRio.CmnXlsCeateMaster.cellS
Imports VB = Microsoft.VisualBasic

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FRM_M42_001
    Inherits MiteRio.FRM_COM01_001

#Region "定数定義"
    '明細の列定義（共通）
    Private Const C_STYLENAME_DELCHK As String = "styDelChk"
    ''' <summary>
    ''' Named styles registered on spdMaster by SetSpdDefine. SpdAddRow and
    ''' bgWorkerHyoji_RunWorkerCompleted apply them by name, so a rename must match on both sides.
    ''' C_STYLENAME_INTEGER is the currency style limited to 0..999999999 with no decimals, used for
    ''' columns 53, 56, 61, 87, 91 and 95.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_YMD As String = "styYmd"
    Private Const C_STYLENAME_INTEGER As String = "styNum"
#End Region

#Region "Grid列番号"
    '一覧の列番号（enmCol の並び）
    Private Const COL_DEL As Integer = enmCol.DelBtn
    ''' <summary>
    ''' Aliases for enmCol members, so each value is a sheet column index. enmCol counts from
    ''' HenkoFlg = 0 in declaration order, giving Cd = 2, SihskCd = 35, YayoiHjo = 66 and Cnter =
    ''' 95. Inserting or reordering an enmCol member shifts every alias and no longer matches the
    ''' many literal column numbers used in this class.
    ''' </summary>
    Private Const COL_CD As Integer = enmCol.Cd
    Private Const COL_NM1 As Integer = enmCol.Nm1
    Private Const COL_NM2 As Integer = enmCol.Nm2
    Private Const COL_KEISYO_NM As Integer = enmCol.KeisyoNm
    Private Const COL_RM As Integer = enmCol.Rm
    Private Const COL_KM As Integer = enmCol.Km
    Private Const COL_POST_NO As Integer = enmCol.PostNo
    Private Const COL_ADR1 As Integer = enmCol.Adr1
    Private Const COL_ADR2 As Integer = enmCol.Adr2
    Private Const COL_TELNO As Integer = enmCol.Telno
    Private Const COL_FAXNO As Integer = enmCol.Faxno
    Private Const COL_MAIL As Integer = enmCol.Mail
    Private Const COL_URL As Integer = enmCol.Url
    Private Const COL_BIKOU As Integer = enmCol.Bikou
    Private Const COL_BIKOU2 As Integer = enmCol.Bikou2
    Private Const COL_BIKOU3 As Integer = enmCol.Bikou3
    Private Const COL_SIRSK_KBN1 As Integer = enmCol.SirskKbn1
    Private Const COL_SIRSK_KBN2 As Integer = enmCol.SirskKbn2
    Private Const COL_SIRSK_KBN3 As Integer = enmCol.SirskKbn3
    Private Const COL_SIRSK_KBN4 As Integer = enmCol.SirskKbn4
    Private Const COL_SIRSK_KBN5 As Integer = enmCol.SirskKbn5
    ''' <summary>
    ''' The name aliases point at the visible name column, and its code partner sits one column to
    ''' the left. For example, COL_JIGYOU_NM = 24 has its office code in 23. CellUpdateFromEditor
    ''' and SetItiranCboList rely on this pairing when they read or write m_curCol - 1.
    ''' </summary>
    Private Const COL_JIGYOU_NM As Integer = enmCol.JigyouRm
    Private Const COL_SIRSK_BNR_CD As Integer = enmCol.SirskBnrCd
    Private Const COL_SIRSK_BNR_NM As Integer = enmCol.SirskBnrNm
    Private Const COL_EIG_TNT_CD As Integer = enmCol.EigTntCd
    Private Const COL_EIG_TNT_NM As Integer = enmCol.EigTntRm
    Private Const COL_SIRSK_SYUBETU_NM As Integer = enmCol.SirskSyubetuNm
    Private Const COL_TIKU_CD As Integer = enmCol.TikuCd
    Private Const COL_TIKU_NM As Integer = enmCol.TikuNm
    Private Const COL_SIH_SK_CD As Integer = enmCol.SihskCd
    Private Const COL_SIMETYPE_SELECT As Integer = enmCol.SimeTypeNm
    Private Const COL_TAX_PROC_FL_NM As Integer = enmCol.TaxProcFlNm
    Private Const COL_GENKAKE_FL_NM As Integer = enmCol.GenkakeFlNm
    Private Const COL_TAX_HSU_FL_NM As Integer = enmCol.TaxHsuFlNm
    Private Const COL_KNG_HSU_FL_NM As Integer = enmCol.KngHsuFlNm
    Private Const COL_TEXT_TKA_SYURUI_NM As Integer = enmCol.TkaSyuruiNm
    Private Const COL_NUM_TKA_KAKE_RATE As Integer = enmCol.TkaKakeRate
    Private Const COL_TEXT_TKA_SYURUI_RENT_NM As Integer = enmCol.TkaSyuruiRentNm
    Private Const COL_NUM_TKA_KAKE_RATE_RENT As Integer = enmCol.TkaKakeRateRent
    Private Const COL_CMB_CHU_PRN_FL_NM As Integer = enmCol.ChuPrnFlNm
    Private Const COL_CMB_TESUURYO_FL_NM As Integer = enmCol.TesuuryoFlNm
    Private Const COL_NUM_TEGATA_SITE As Integer = enmCol.TegataSite
    Private Const COL_YAYOI_HJO As Integer = enmCol.YayoiHjo
    Private Const COL_DAIJIN_HJO As Integer = enmCol.DaijinHjo
    Private Const COL_BUGYO_TORISK As Integer = enmCol.BugyoTorisk
    Private Const COL_SIYOU_KBN As Integer = enmCol.SiyoKbn
    Private Const COL_SIYOU_KBN_NM As Integer = enmCol.SiyoKbnNm
    Private Const COL_FB_FL As Integer = enmCol.FbFl
    Private Const COL_FB_FL_NM As Integer = enmCol.FbFlNm
    Private Const COL_FB_BANK_CD As Integer = enmCol.FbBankCd
    Private Const COL_FB_BANK_NM As Integer = enmCol.FbBankNm
    Private Const COL_FB_BANK_KN As Integer = enmCol.FbBankKn
    Private Const COL_FB_SITEN_CD As Integer = enmCol.FbSitenCd
    Private Const COL_FB_SITEN_NM As Integer = enmCol.FbSitenNm
    Private Const COL_FB_SITEN_KN As Integer = enmCol.FbSitenKn
    Private Const COL_FB_KOZA_NO As Integer = enmCol.FbKozaNo
    Private Const COL_FB_KOZA_SYU As Integer = enmCol.FbKozaSyu
    Private Const COL_FB_KOZA_SYU_NM As Integer = enmCol.FbKozaSyuNm
    Private Const COL_FB_KOZA_KN As Integer = enmCol.FbKozaKn
    Private Const COL_FB_TAKO_FL As Integer = enmCol.FbTakoFl
    Private Const COL_FB_TAKO_FL_NM As Integer = enmCol.FbTakoFlNm
    Private Const COL_FB_TESURYO_FL As Integer = enmCol.FbTesuryoFl
    Private Const COL_FB_TESURYO_FL_NM As Integer = enmCol.FbTesuryoFlNm
    Private Const COL_FB_TESURYO As Integer = enmCol.FbTesuryo
    Private Const COL_FB_FURIHOU_FL As Integer = enmCol.FbFuriHouFl
    Private Const COL_FB_FURIHOU_FL_NM As Integer = enmCol.FbFuriHouFlNm
    ''' <summary>
    ''' COL_SIME_YMD points at ShaSimYmd (90), which holds the text from CreateSeiqSimString rather
    ''' than a raw date. COL_TOUROKU_PG points at TrkYmd (92), the column whose emptiness marks a
    ''' row as not yet saved (see m_trkCol).
    ''' </summary>
    Private Const COL_SIME_YMD As Integer = enmCol.ShaSimYmd
    Private Const COL_CNT_RIYOU As Integer = enmCol.Hindo
    Private Const COL_TOUROKU_PG As Integer = enmCol.TrkYmd
    Private Const COL_UPD_PG As Integer = enmCol.MntYmd
    Private Const COL_TOUROKU_USR As Integer = enmCol.Inpman
    Private Const COL_UPD_CNT As Integer = enmCol.Cnter
#End Region

#Region "変数定義"
    '取得データ
    Private m_sirskData As List(Of CLS_M42_Sirsk.gtypSirsk)
    '詳細部分の高さ
    Private m_grpSyosaiHeight As Integer

    '対象を表す列挙体
    Private m_curTaisyo As enmTaisyo

    '明細選択行
    Private m_curRow As Integer             '行
    ''' <summary>
    ''' Row and column of the cell the floating editor belongs to. ShowEditor and SetItiranCboList
    ''' set them. m_curRow is -1 after ShowItiranPanel until a cell is entered; FormClosing and
    ''' SubF6Syori test for that and fall back to cell (0, 2).
    ''' </summary>
    Private m_curCol As Integer             '列
    ''' <summary>
    ''' The control currently laid over the active cell, or Nothing when the cell is not editable.
    ''' HideEditor commits its value through CellUpdateFromEditor and then clears it. ResizeEditor
    ''' calls ShowEditor to place a new one when it is Nothing.
    ''' </summary>
    Private m_curEditor As Control          'エディタコントロール

    '明細項目変更フラグ
    Private m_SpdMouseDownFlg As Boolean    'マウスON/OFFフラグ（明細クリックを捕捉するため使用）

    '列対応（明細見出しの列と処理対象の列は一致しないこともあるため）
    Private m_chgCol As Integer             '変更列
    ''' <summary>
    ''' Column indices fixed in SetSpdDefine: m_chgCol = 0 holds the "1" change flag, m_delCol = 1
    ''' the delete checkbox, m_cdCol = 2 the code, m_nmCol = 3 the first name and m_rmCol = 6 the
    ''' short name.
    ''' </summary>
    Private m_delCol As Integer             '受取人削除＆戻し可否列
    Private m_cdCol As Integer              '受取人コード列
    Private m_nmCol As Integer              '受取人名列
    Private m_rmCol As Integer              '受取人略名列
    ''' <summary>
    ''' Column 92 (registration date). Empty text here means the row has never been saved.
    ''' ShowEditor, SetSpdCellLock, FncErrCheckItiran and KousinSirsk use it to choose between their
    ''' new-row and saved-row rules.
    ''' </summary>
    Private m_trkCol As Integer             '特殊扱い列
#End Region

#Region "モード設定・取得"
    ''' <summary>
    ''' Last mode passed to SubChangeMode. txtKobetuNm1_Validated reads it to tell add mode from
    ''' edit mode.
    ''' </summary>
    Private m_mode As MyMode
#End Region

#Region "仕訳対象かを識別するプロパティ"
    ''' <summary>
    ''' Row and code under test in the duplicate checks. List(Of T).FindIndex takes a one-argument
    ''' predicate, so FindSameHjoIdx reads its target from this field. Each ErrCheckItiran* method
    ''' sets the field before calling FindIndex.
    ''' </summary>
    Private m_targetHjo As hjoCheck
#End Region

    Private components As System.ComponentModel.IContainer

    Friend WithEvents pnlItiran As System.Windows.Forms.Panel
    Friend WithEvents pnlKobetu As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblInpman As System.Windows.Forms.Label
    Friend WithEvents txtNm1 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtFaxno As MiteRio.Ctl_GcColorText
    Friend WithEvents txtTelno As MiteRio.Ctl_GcColorText
    Friend WithEvents txtAdr2 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtAdr1 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtPostNo As MiteRio.Ctl_GcColorText
    Friend WithEvents txtKm As MiteRio.Ctl_GcColorText
    Friend WithEvents txtRm As MiteRio.Ctl_GcColorText
    Friend WithEvents txtNm2 As MiteRio.Ctl_GcColorText
    Friend WithEvents lblTanRm As System.Windows.Forms.Label
    Friend WithEvents lblTikuRm As System.Windows.Forms.Label
    Friend WithEvents txtUrl As MiteRio.Ctl_GcColorText
    Friend WithEvents txtMail As MiteRio.Ctl_GcColorText
    Friend WithEvents txtEigTntCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents txtTikuCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents txtKeisyoNm As MiteRio.Ctl_GcColorText
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lblMntYmd As System.Windows.Forms.Label
    Friend WithEvents ImeComp As GrapeCity.Win.Editors.GcIme
    Friend WithEvents txtCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents pnlKobetuBody As System.Windows.Forms.Panel
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtItiranMstCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents spdMaster As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMaster_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents txtItiranStr As MiteRio.Ctl_GcColorText
    Friend WithEvents txtItiranCd As MiteRio.Ctl_GcColorText
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents pnlItiranHead As System.Windows.Forms.Panel
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtJoken As MiteRio.Ctl_GcColorText
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label



    '-------------------------------------------------------------------------------
    'フォーム初期処理
    '
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1804")> _
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で、初期化を追加します。
        Dim msg As String = ""

        ' An exception below becomes msg, and the Finally block shows it and sets DialogResult to
        ' Abort. The early Return taken when SetSpdDefine fails leaves msg empty, so that path
        ' sets no Abort; SetSpdDefine has already shown its own message.
        Try
            Me.Text = Me.lblFrmTitle.Text
            Me.lblSetumei.Text = ""
            Me.m_curEditor = Nothing

            '権限情報取得
            MDL_M42_Main.m_kengenHyj = FK01.FK01_Kengen_CanSyokai(-1)
            ' Permission flags are read once into fields of MDL_M42_Main. SubChangeMode,
            ' ShowEditor, SpdAddRow and SetSpdCellLock all read these copies rather than asking
            ' FK01 again.
            MDL_M42_Main.m_kengenAdd = FK01.FK01_Kengen_CanAdd(-1)
            MDL_M42_Main.m_kengenEdt = FK01.FK01_Kengen_CanEdit(-1)
            MDL_M42_Main.m_kengenDel = FK01.FK01_Kengen_CanDelete(-1)
            ' The four accounting flags start False and the Select below turns on at most one,
            ' chosen by FK01.gunyKAIKEI_SOFT. The flags then decide which of columns 66 to 68 are
            ' visible and which duplicate checks FncErrCheckItiran and FncErrCheckKobetu run.
            MDL_M42_Main.m_canUseYayoi = False
            MDL_M42_Main.m_canUseBugyo = False
            MDL_M42_Main.m_canUseBugyo_i = False
            MDL_M42_Main.m_canUseDaijin = False
            If FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Yayoi Then
                'ユーザー設定、ソフト＝弥生は、弥生補助科目を使う
                MDL_M42_Main.m_canUseYayoi = True
            ElseIf FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Bugyo Then
                'ユーザー設定、ソフト＝奉行改（旧）は、部門／取引先を使う
                MDL_M42_Main.m_canUseBugyo = True
            ElseIf FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Bugyo_i Then
                '〃　ソフト＝奉行iは、標準管理科目と品目コードを使う
                MDL_M42_Main.m_canUseBugyo_i = True
            ElseIf FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Daijin Then
                '〃　ソフト＝大臣は、大臣補助科目を使う
                MDL_M42_Main.m_canUseDaijin = True
            End If

            ' WinForms docks controls in reverse z-order. Sending these panels to the back makes
            ' them lay out in a different order against the title and footer strips, before
            ' pnlItiran and spdMaster are set to fill the remaining space.
            Me.pnlKobetu.SendToBack()
            Me.pnl1.SendToBack()
            Me.pnlSetumei.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()
            Me.pnlItiran.Dock = DockStyle.Fill
            Me.spdMaster.Dock = DockStyle.Fill

            'スプレッド初期設定
            If SetSpdDefine() <> 0 Then
                ' Returning here skips creating m_clsSirsk, filling the option lists and setting
                ' the editors, so none of the later steps that depend on them run.
                Return
            End If

            ' Both data classes are stored in MDL_M42_Main and bound to FK01.gcnnMain. The shared
            ' m_clsSirsk also carries the m_Joken search conditions filled by bgWorkerHyoji_DoWork
            ' and the m_Com01 transaction used by SirskWriteList.
            MDL_M42_Main.m_clsSirsk = New CLS_M42_Sirsk(FK01.gcnnMain)
            MDL_M42_Main.m_clsSirskBnr = New CLS_M41_SirskBnr(FK01.gcnnMain)
            Me.m_sirskData = New List(Of CLS_M42_Sirsk.gtypSirsk)()
            ' MakeSentakuList must run before the SetComboItem calls below, because those copy the
            ' option lists it fills into the detail-view combos.
            MakeSentakuList()

            '一覧変動グリッド入力コントロールを非表示にする。
            Me.cboItiranCombo.Visible = False
            ' The in-grid editors stay hidden until ShowEditor positions one of them over a cell.
            Me.cboItiranKeisyoNm.Visible = False
            Me.txtItiranMstCd.Visible = False
            Me.txtItiranNum.Visible = False
            Me.txtItiranCd.Visible = False
            Me.txtItiranStr.Visible = False
            Me.txtItiranDate.Visible = False
            Me.txtItiranKm.Visible = False
            Me.txtItiranYayoiHjo.Visible = False
            Me.txtItiranBugyoHjo.Visible = False
            Me.txtItiranBugyoTorisk.Visible = False
            Me.txtItiranDaijinHjo.Visible = False

            '入力可能桁数を設定する
            Me.txtNm1.MaxLength = 100
            ' These lengths also govern the grid. SetEditor copies MaxLength from these detail
            ' controls into txtItiranStr, and ShowSetumei prints MaxLength and MaxLength / 2 as
            ' the half-width and full-width limits.
            Me.txtNm2.MaxLength = 100
            Me.txtRm.MaxLength = 20
            Me.txtKm.MaxLength = 100
            Me.txtKeisyoNm.MaxLength = 4
            Me.txtPostNo.MaxLength = 8
            Me.txtAdr1.MaxLength = 100
            Me.txtAdr2.MaxLength = 100
            Me.txtTelno.MaxLength = 15
            Me.txtFaxno.MaxLength = 15
            Me.txtMail.MaxLength = 50
            Me.txtUrl.MaxLength = 50
            Me.txtBikou.MaxLength = 40
            Me.txtBikou2.MaxLength = 40
            Me.txtBikou3.MaxLength = 40
            Me.txtYayoiHjo.MaxLength = 24
            Me.txtItiranYayoiHjo.MaxLength = 24
            Me.txtDaijinHjo.MaxLength = 4
            Me.txtItiranDaijinHjo.MaxLength = 4
            Me.txtBugyoTorisk.MaxLength = 13
            Me.txtItiranBugyoTorisk.MaxLength = 13
            Me.txtFbBankCd.MaxLength = 4
            Me.txtFbBankNm.MaxLength = 30
            Me.txtFbBankkn.MaxLength = 15
            Me.txtFbSitenCd.MaxLength = 3
            Me.txtFbSitenNm.MaxLength = 30
            Me.txtFbSitenKn.MaxLength = 15
            Me.txtFbKozaNo.MaxLength = 7
            Me.txtFbKozaKn.MaxLength = 30

            ' The same Format is given to the detail box and to its in-grid twin, so both views
            ' accept the same input for that field.
            Me.txtYayoiHjo.Format = "Ｍ"
            Me.txtItiranYayoiHjo.Format = "Ｍ"

            'コンボボックスセット
            Call FK04.FK04_SetCombo_Jigyou(True, msg, Me.cboItiranJigyou, Me.cboJigyou)
            ' Each SetComboItem copies one MDL_M42_Main list in order, so a combo's SelectedIndex
            ' equals the index into that list. KousinSirsk and cboTesuuryoFl_SelectedIndexChanged
            ' depend on this when they read m_listX(SelectedIndex).value.
            Call FK04.FK04_SetCombo_Keisyo(True, msg, Me.cboItiranKeisyoNm, Me.cboKeisyoNm)
            Call SetComboItem(MDL_M42_Main.m_listSirskSyubetu, Me.cboSirskSyubetu)
            Call SetComboItem(MDL_M42_Main.m_listTaxProcFl, Me.cboTaxProcFl)
            Call SetComboItem(MDL_M42_Main.m_listGenkakeFl, Me.cboGenkakeFl)
            Call SetComboItem(MDL_M42_Main.m_listTaxHsuFl, Me.cboTaxHsuFl)
            Call SetComboItem(MDL_M42_Main.m_listKngHsuFL, Me.cboKngHsuFl)
            Call SetComboItem(MDL_M42_Main.m_listTkaSyurui, Me.cboTkaSyurui)
            Call SetComboItem(MDL_M42_Main.m_listTkaSyuruiRent, Me.cboTkaSyuruiRent)
            Call SetComboItem(MDL_M42_Main.m_listChuPrnFl, Me.cboChuPrnFl)
            Call SetComboItem(MDL_M42_Main.m_listTesuuryoFl, Me.cboTesuuryoFl)
            Call SetComboItem(MDL_M42_Main.m_listSiyoKbn, Me.cboSiyoKbn)

            Call SetComboItem(MDL_M42_Main.m_listFbTakoFl, Me.cboFbTakoFl)
            Call SetComboItem(MDL_M42_Main.m_listFbKozaSyu, Me.cboFbKozaSyu)
            Call SetComboItem(MDL_M42_Main.m_listFbTesuryoFl, Me.cboFbTesuryoFl)
            Call SetComboItem(MDL_M42_Main.m_listFbFuriHouFl, Me.cboFbFuriHouFl)

            '>> パネル表示処理

            '一覧を最大化
            Me.pnlKobetuBody.Dock = DockStyle.Fill

            '一覧変動グリッド入力コントロール書式設定
            With Me.txtItiranCd
                ' txtItiranCd edits the code column of new grid rows, so it takes the detail code
                ' box's length, IME mode and format.
                .MaxLength = Me.txtCd.MaxLength
                .ImeMode = Me.txtCd.ImeMode
                .Format = Me.txtCd.Format
            End With

            '画面項目状態を設定する
            Me.m_grpSyosaiHeight = Me.grpJokenSyosai.Height
            ' m_grpSyosaiHeight keeps the designed height of the detail-search group. The handler
            ' call then collapses the group to 20 pixels and shrinks the two header panels by the
            ' difference; a later click expands it back.
            btnJokenSyosai_Click(Nothing, Nothing)

            ' All closing-type and tax-processing filters start checked. bgWorkerHyoji_DoWork
            ' therefore first builds SimeType = 5 and TaxProcKbn = 31, with every bit set.
            Me.chkFindSimeTuki.Checked = True
            Me.chkFindSimeTudo.Checked = True
            Me.chkFindTaxProcIkkatu.Checked = True
            Me.chkFindTaxProcSoto.Checked = True
            Me.chkFindTaxProcUti.Checked = True
            Me.chkFindTaxProcGyoSoto.Checked = True
            Me.chkFindTaxProcNasi.Checked = True
            Me.chkFbFl.Checked = False

            Me.txtFindSihskCd.Text = ""
            Me.txtFindSimebi.Text = ""
            Me.txtFindAdr.Text = ""
            Me.txtFindSirskBnrCd.Text = ""
            Me.txtFindEigTntCd.Text = ""

            '仕入先区分名称を表示
            Me.lblSirskKbn1.Text = FK01.gstrSIRSK_KBN1
            ' The five category labels take the installation's configured names. A blank name
            ' falls back to the placeholder text.
            Me.lblSirskKbn2.Text = FK01.gstrSIRSK_KBN2
            Me.lblSirskKbn3.Text = FK01.gstrSIRSK_KBN3
            Me.lblSirskKbn4.Text = FK01.gstrSIRSK_KBN4
            Me.lblSirskKbn5.Text = FK01.gstrSIRSK_KBN5
            If Trim(Me.lblSirskKbn1.Text) = "" Then Me.lblSirskKbn1.Text = "名称未設定"
            If Trim(Me.lblSirskKbn2.Text) = "" Then Me.lblSirskKbn2.Text = "名称未設定"
            If Trim(Me.lblSirskKbn3.Text) = "" Then Me.lblSirskKbn3.Text = "名称未設定"
            If Trim(Me.lblSirskKbn4.Text) = "" Then Me.lblSirskKbn4.Text = "名称未設定"
            If Trim(Me.lblSirskKbn5.Text) = "" Then Me.lblSirskKbn5.Text = "名称未設定"

            'ログイン事業所を初期選択する
            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                ' Only the LoginJigyou setting preselects the user's office in the list filter.
                ' Otherwise the combo keeps whatever selection it already has.
                Call FK04.FK04_GetComboSelectIndex(Me.cboItiranJigyou, FK01.gstrInpJigyou, True, 0, 0)
            Else
                '初期化時、事業所選択コンボを変更しない
            End If


            Me.txtSousaiTokskCd.m_SeqSansyoGamen = True

            '<< パネル表示制御

            '詳細の科目連動を設定する
            Me.lblYayoiHjo.Visible = MDL_M42_Main.m_canUseYayoi
            ' Each accounting field is shown only for its own flag. Since the constructor sets at
            ' most one flag, at most one of these label/box pairs is visible.
            Me.txtYayoiHjo.Visible = MDL_M42_Main.m_canUseYayoi
            Me.lblBugyoTorisk.Visible = MDL_M42_Main.m_canUseBugyo_i
            Me.txtBugyoTorisk.Visible = MDL_M42_Main.m_canUseBugyo_i
            Me.lblDaijinHjo.Visible = MDL_M42_Main.m_canUseDaijin
            Me.txtDaijinHjo.Visible = MDL_M42_Main.m_canUseDaijin
            '大臣補助科目は弥生補助科目と同じ位置に表示する
            Me.lblDaijinHjo.Location = Me.lblYayoiHjo.Location
            ' The Daijin pair is moved onto the Yayoi pair's position; with at most one flag set,
            ' the two pairs are never visible together.
            Me.txtDaijinHjo.Location = Me.txtYayoiHjo.Location

            Me.lblSetumei.Dock = DockStyle.Fill

            titleMenu.Visible = True

            '動的タイトルメニュー追加
            Call SetMyTitleMenu()

        Catch ex As Exception
            ' Error pattern used throughout this class: the exception text plus the reflected type
            ' and name of frame 0 of a new StackTrace, which is the method that created the trace.
            Dim st As New StackTrace()
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Adds an "その他" menu with one "初期値設定" item after the common title-menu items. It then wires
    ''' TitleMenuItem_Click to every top-level item and to each of their direct children; deeper
    ''' levels get no handler. Headings are wired as well, so TitleMenuItem_Click tells items apart
    ''' by Tag and Text.
    ''' </summary>
    Private Sub SetMyTitleMenu()
        Dim msg As String = ""
        Try

            FK01.FK01_SetTitleMenu(Me.titleMenu)

            'その他メニュー
            Dim miSonota As New ToolStripMenuItem
            miSonota.Text = "その他(&O)"
            Me.titleMenu.Items.Add(miSonota)

            '初期値設定
            Dim mi As ToolStripMenuItem
            mi = New ToolStripMenuItem
            mi.Text = "初期値設定(&D)"
            miSonota.DropDownItems.Add(mi)

            Dim count As Integer = Me.titleMenu.Items.Count - 1
            For i As Integer = 0 To count
                If TypeOf Me.titleMenu.Items(i) Is ToolStripMenuItem Then
                    '共通のクリックハンドラ追加
                    AddHandler CType(Me.titleMenu.Items(i), ToolStripMenuItem).Click, AddressOf TitleMenuItem_Click
                    Dim tsmi = CType(Me.titleMenu.Items(i), ToolStripMenuItem)
                    '子要素を探索
                    Dim count2 As Integer = tsmi.DropDownItems.Count - 1
                    For j As Integer = 0 To count2
                        '共通のクリックハンドラ追加
                        AddHandler tsmi.DropDownItems(j).Click, AddressOf TitleMenuItem_Click
                    Next
                End If
            Next
        Catch ex As Exception
            Dim st As New StackTrace()
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Shared title-menu click handler. An item with a Tag opens the program named by that Tag
    ''' through FK01_OpenPg and waits one second under the wait cursor. An item without a Tag does
    ''' nothing unless its Text is exactly "初期値設定(&amp;D)", access-key marker included, which opens
    ''' FRM_M42_005 modally.
    ''' </summary>
    Private Sub TitleMenuItem_Click(sender As Object, e As EventArgs)
        Dim msg As String = ""
        Try
            '==========================
            '動的に追加したメニュークリックイベントハンドラ
            '見出し用メニュー（タグ無し）

            Dim mi As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
            If mi.Tag IsNot Nothing Then
                '見出し以外の場合（タグがある場合は、処理を続行する）
                Me.Cursor = Cursors.WaitCursor
                FK01.FK01_OpenPg(CType(mi.Tag, String))
                System.Threading.Thread.Sleep(1000)
                Me.Cursor = Cursors.Default
                Return
            End If

            '初期値設定
            Select Case mi.Text
                    Case "初期値設定(&D)"
                        Dim fc As New FRM_M42_005()
                        fc.ShowDialog(Me)
                        Return
            End Select
        Catch ex As Exception
            Dim st As New StackTrace()
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Registers the running program, sets shortcuts, restores the window from the program INI file
    ''' and picks the starting view. A third startup parameter (gstrAddParam(2)) opens the detail
    ''' view on that code. Otherwise SyokiGamen, written by FormClosing as CStr(m_curTaisyo),
    ''' decides: "0" (Itiran) opens the list, and any other value or a missing key opens the detail
    ''' view.
    ''' </summary>
    Private Sub FRM_M42_001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim msg As String = ""
        Dim buf As String = ""

        Try
            '<< フォーム初期処理

            '稼動中PG更新
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, msg) < 0 Then
                Exit Sub
            End If

            '■ショートカットキーセット
            CtlDef.SetShortcuts(Me, GcShortcut1, New String() {Me.txtItiranBugyoHjo.Name, Me.txtItiranDaijinHjo.Name, Me.txtItiranBugyoTorisk.Name, Me.txtItiranCd.Name, Me.txtItiranDate.Name, Me.txtItiranKm.Name, Me.txtItiranKm.Name, Me.txtItiranMstCd.Name, Me.txtItiranNum.Name, Me.txtItiranStr.Name, Me.txtItiranYayoiHjo.Name, Me.cboItiranCombo.Name, Me.cboItiranKeisyoNm.Name, Me.txtCd.Name, Me.txtEigTntCd.Name, Me.txtSihskCd.Name, Me.txtKaisyuCdTudo.Name, Me.txtKaisyuCd1.Name, Me.txtTikuCd.Name}, True)

            'ウィンドウサイズ取得
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", buf) = 0 And buf <> "" Then
                ' WindowState is stored as the number of FormWindowState. "2" (Maximized)
                ' maximizes and "1" (Minimized) restores nothing. Any other value restores width,
                ' height, top and left one by one, each only if its key reads back non-empty.
                If buf = CStr(2) Then
                    Me.WindowState = FormWindowState.Maximized
                Else
                    If buf <> CStr(1) Then
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", buf) = 0 And buf <> "" Then
                            Me.Width = CInt(buf)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", buf) = 0 And buf <> "" Then
                            Me.Height = CInt(buf)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", buf) = 0 And buf <> "" Then
                            Me.Top = CInt(buf)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", buf) = 0 And buf <> "" Then
                            Me.Left = CInt(buf)
                        End If
                    End If
                End If
            End If

            ' Index 2 is read only when the parameter array has at least three elements.
            If FK01.gstrAddParam.Length > 2 Then
                If 0 > ShowKobetuPanel(FK01.gstrAddParam(2)) Then
                    Exit Sub
                End If

            ElseIf Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SyokiGamen", buf) = 0 And buf <> "" Then
                '一覧画面で終了していたら一覧を表示
                If buf = CStr(FRM_M42_001.enmTaisyo.Itiran) Then
                    If 0 > ShowItiranPanel() Then
                        Exit Sub
                    End If
                Else
                    If 0 > ShowKobetuPanel("") Then
                        Exit Sub
                    End If
                End If
            Else
                If 0 > ShowKobetuPanel("") Then
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            msg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' While btnF5 is enabled there are unsaved edits, so closing asks for confirmation; "No"
    ''' cancels and returns focus to the grid editor or txtNm1. When the close goes ahead, the
    ''' current view and the window geometry are written to the INI keys that FRM_M42_001_Load
    ''' reads.
    ''' </summary>
    Private Sub FRM_M42_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim msg As String = ""

        If Me.btnF5.Enabled = True Then
            If MessageBox.Show("終了してよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                e.Cancel = True
                Select Case m_curTaisyo
                    Case FRM_M42_001.enmTaisyo.Itiran
                        ' m_curRow is -1 right after ShowItiranPanel, so the fallback reopens the
                        ' editor on the code column of the first row.
                        If m_curRow < 0 Then
                            ShowEditor(0, 2)
                        Else
                            ShowEditor(m_curRow, m_curCol)
                        End If
                    Case FRM_M42_001.enmTaisyo.Kobetu
                        Me.ActiveControl = txtNm1
                End Select
                Exit Sub
            End If
        End If
        'ログ出力
        FK01.FK01_WriteOpeLog("終了", "")

        ' Saved as a number: 0 for enmTaisyo.Itiran, 1 for Kobetu.
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SyokiGamen", CStr(m_curTaisyo))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
    End Sub

    '-------------------------------------------------------------------------------
    'キーショートカット処理
    '
    Private Sub FRM_M42_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        '画面項目へのキーイベントを制御 
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then
            ' Keys are ignored while a drop-down is open, so its own navigation is not
            ' intercepted. They are also ignored while the form is disabled during background
            ' work.
            Exit Sub
        End If
        If Me.Enabled = False Then
            Exit Sub
        End If

        ' Enter in txtTikuCd jumps straight to txtNm1 and is marked handled. F1 runs the list
        ' search, and only while the list view is shown.
        Select Case e.KeyCode

            Case Keys.Enter
                Select Case Me.ActiveControl.Name
                    Case "txtTikuCd"
                        '地区コードの次は名称1へ移動する
                        Me.ActiveControl = txtNm1
                        e.Handled = True
                End Select

            Case Keys.F1
                If Me.m_curTaisyo = enmTaisyo.Itiran Then
                    e.Handled = True
                    Call btnHyoji_Click(Nothing, Nothing)
                End If
        End Select

    End Sub
    '-------------------------------------------------------------------------------



#Region "定数定義"
#End Region

#Region "フィールド定義"
#End Region

#Region "マスタースプレッド設定処理"
    ''' <summary>
    ''' スプレッドフラグ設定
    ''' </summary>
    Private Function SetSpdDefine() As Integer

        ' Returns 0 on success and -255 otherwise. A failure leaves W_ErrMsg set, and the Finally
        ' block shows it. The constructor stops initialising on a non-zero result.
        Dim rtn As Integer = -255
        Dim W_ErrMsg As String = ""

        Try

            spdMaster.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always

            'キーマップ変更-------------------------------------------------
            SpdComm.SetFocusIndicator(spdMaster)

            ' Selection is limited to single cells, matching the one-floating-editor model:
            ' ShowEditor moves the active cell and lays one control over it.
            SpdComm.ChangeInputmap(spdMaster)
            spdMaster.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
            spdMaster.ActiveSheet.ReferenceStyle = Model.ReferenceStyle.R1C1

            With spdMaster.ActiveSheet.Models.Selection
                .SelectionPolicy = Model.SelectionPolicy.Single
                .SelectionUnit = Model.SelectionUnit.Cell
            End With

            spdMaster.ActiveSheet.OperationMode = Spread.OperationMode.Normal

            ' Each AddNamedStyle call reports failure with a non-zero result and W_ErrMsg. Exit
            ' Try skips the rest of the setup with rtn still -255.
            If SpdComm.AddNamedStyle_CheckBox(spdMaster, C_STYLENAME_DELCHK, W_ErrMsg, False, Spread.CellHorizontalAlignment.Center, Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try '中央寄せ

            If SpdComm.AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT, W_ErrMsg, 255, True, Spread.CellHorizontalAlignment.Left, Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try

            If SpdComm.AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT_RIGHT, W_ErrMsg, 255, True, Spread.CellHorizontalAlignment.Right, Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try

            If SpdComm.AddNamedStyle_DateTime(spdMaster, C_STYLENAME_YMD, W_ErrMsg, Spread.CellType.DateTimeFormat.LongDate, True, Spread.CellHorizontalAlignment.Center, Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try

            If SpdComm.AddNamedStyle_Currency(spdMaster, C_STYLENAME_INTEGER, 0, 0, 999999999, True, W_ErrMsg, True, True, True, Spread.CellHorizontalAlignment.Right, Spread.CellVerticalAlignment.Center, Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Try

            With spdMaster.ActiveSheet

                '列数設定
                .ColumnCount = 96
                ' 96 columns, one per enmCol member (0 to 95). Rows start at zero;
                ' ShowItiranPanel, SpdAddRow and the load completion add them.
                .RowCount = 0

                '列設定--------------------------------------------------------- 
                .Columns(0).Visible = False        '操作

                '基本情報列　変更なし
                .Columns(2).Label = "ｺｰﾄﾞ"
                ' Column 0 (change flag) is hidden. Column 1, the delete checkbox, stays visible
                ' without a caption.
                .Columns(2).Width = 110
                .Columns(3).Label = "名称１"
                .Columns(3).Width = 290
                .Columns(4).Label = "名称２"
                .Columns(4).Width = 290
                .Columns(5).Label = "敬称"
                .Columns(5).Width = 60
                .Columns(6).Label = "略名"
                .Columns(6).Width = 150
                .Columns(7).Label = "カナ"
                .Columns(7).Width = 180
                .Columns(8).Label = "郵便番号"
                .Columns(8).Width = 70
                .Columns(9).Label = "住所１"
                .Columns(9).Width = 290
                .Columns(10).Label = "住所２"
                .Columns(10).Width = 290
                .Columns(11).Label = "電話番号"
                .Columns(11).Width = 130
                .Columns(12).Label = "FAX"
                .Columns(12).Width = 130
                .Columns(13).Label = "メール"
                .Columns(13).Width = 200
                .Columns(14).Label = "URL"
                .Columns(14).Width = 200
                .Columns(15).Label = "備考"
                .Columns(15).Width = 290
                .Columns(16).Label = "備考2"
                .Columns(16).Width = 290
                .Columns(17).Label = "備考3"
                .Columns(17).Width = 290

                '仕入先区分
                .ColumnHeader.Cells(0, 18).ColumnSpan = 5
                ' The header cell of column 18 spans five columns, so one caption covers category
                ' columns 18 to 22. The code/name pairs 25-26, 27-28, 31-32, 62-63 and 64-65 share
                ' one caption the same way.
                .Columns(18).Label = "仕入先区分1～5"
                .Columns(18).Width = 25
                .Columns(19).Width = 25
                .Columns(20).Width = 25
                .Columns(21).Width = 25
                .Columns(22).Width = 25

                '検索事業所ＣＤ 非表示でよい

                .Columns(23).Visible = False '自取引先区分
                ' Hidden columns hold raw codes and the visible column to their right shows the
                ' matching name. Column 23 keeps the office code written by SpdAddRow and the
                ' load, while 24 shows its name.
                .Columns(24).Label = "事業所"
                .Columns(24).Width = 100

                '仕入先分類
                .ColumnHeader.Cells(0, 25).ColumnSpan = 2
                .Columns(25).Label = "仕入先分類"
                .Columns(25).Width = 60
                .Columns(26).Width = 100

                '営業担当
                .ColumnHeader.Cells(0, 27).ColumnSpan = 2
                .Columns(27).Label = "営業担当"
                .Columns(27).Width = 60
                .Columns(28).Width = 100

                .Columns(29).Visible = False '仕入先種別
                .Columns(30).Label = "仕入先種別"
                .Columns(30).Width = 95

                '地区
                .ColumnHeader.Cells(0, 31).ColumnSpan = 2
                .Columns(31).Label = "地区"
                .Columns(31).Width = 60
                .Columns(32).Width = 100

                ' Column 33 holds the raw OyaFl (1 = used as payee, 0 = not, per
                ' m_listSihSiyoKbn), shown as text in 34. The lock rules in
                ' SetSpdCellLock_SihskIzon and the payee checks in FncErrCheckItiran branch on
                ' this value.
                .Columns(33).Visible = False
                .Columns(34).Label = "支払先として使用"
                .Columns(34).Width = 100
                .Columns(35).Label = "支払先"
                .Columns(35).Width = 125
                ' Column 37 shows the text built by CreateSimeTypeString. The values it summarises
                ' live in hidden columns 36 and 38 to 42.
                .Columns(37).Label = "締切形式"
                .Columns(37).Width = 300
                .Columns(36).Visible = False
                .Columns(38).Visible = False
                .Columns(39).Visible = False
                .Columns(40).Visible = False
                .Columns(41).Visible = False
                .Columns(42).Visible = False
                .Columns(43).Visible = False
                .Columns(44).Label = "税処理区分"
                .Columns(44).Width = 110
                .Columns(45).Visible = False
                .Columns(46).Label = "現掛区分"
                .Columns(46).Width = 100
                .Columns(47).Visible = False
                .Columns(48).Label = "税端数区分"
                .Columns(48).Width = 90
                .Columns(49).Visible = False
                .Columns(50).Label = "金額端数区分"
                .Columns(50).Width = 95
                .Columns(51).Visible = False
                .Columns(52).Label = "販売単価種類"
                .Columns(52).Width = 120
                .Columns(53).Label = "販売単価掛率"
                .Columns(53).Width = 70
                .Columns(54).Visible = False
                .Columns(55).Label = "ﾚﾝﾀﾙ単価種類"
                .Columns(55).Width = 120
                .Columns(56).Label = "ﾚﾝﾀﾙ単価掛率"
                .Columns(56).Width = 70
                .Columns(57).Visible = False
                .Columns(58).Label = "注文書種類"
                .Columns(58).Width = 85
                .Columns(59).Visible = False
                ' Bottom alignment for column 60, whose caption spans two lines.
                .ColumnHeader.Cells(0, 60).VerticalAlignment = Spread.CellVerticalAlignment.Bottom
                .Columns(60).Label = "手数料" & vbCrLf & "負担区分"
                .Columns(60).Width = 85
                .Columns(61).Label = "手形ｻｲﾄ"
                .Columns(61).Width = 60

                .ColumnHeader.Cells(0, 62).ColumnSpan = 2
                .Columns(62).Label = "取引口座"
                .Columns(62).Width = 80
                .Columns(63).Width = 220

                '相殺得意先
                .ColumnHeader.Cells(0, 64).ColumnSpan = 2
                .Columns(64).Label = "相殺得意先"
                .Columns(64).Width = 110
                .Columns(65).Width = 140

                ' gunyKAIKEI_SOFT = 0 hides all three accounting columns; otherwise each follows
                ' its own flag. With only m_canUseBugyo set, none of the three is shown.
                If gunyKAIKEI_SOFT <> 0 Then
                    .Columns(66).Label = "弥生補助"
                    .Columns(66).Width = 200
                    .Columns(66).Visible = m_canUseYayoi
                    .Columns(67).Label = "大臣補助"
                    .Columns(67).Width = 80
                    .Columns(67).Visible = m_canUseDaijin
                    .Columns(68).Label = "奉行取引先"
                    .Columns(68).Width = 130
                    .Columns(68).Visible = m_canUseBugyo_i
                Else
                    .Columns(66).Label = "弥生補助"
                    .Columns(66).Width = 200
                    .Columns(66).Visible = False
                    .Columns(67).Label = "大臣補助"
                    .Columns(67).Width = 80
                    .Columns(67).Visible = False
                    .Columns(68).Label = "奉行取引先"
                    .Columns(68).Width = 130
                    .Columns(68).Visible = False
                End If

                .Columns(69).Visible = False
                .Columns(70).Label = "使用区分"
                .Columns(70).Width = 100

                'FB設定--------------------------------------------------------- 
                If gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                    .Columns(71).Visible = False
                    .Columns(72).Label = "FB作成区分"
                    .Columns(72).Width = 100
                    .Columns(73).Label = "FB取引銀行番号"
                    .Columns(73).Width = 80
                    .Columns(74).Label = "FB銀行名"
                    .Columns(74).Width = 220
                    .Columns(75).Label = "FB銀行カナ"
                    .Columns(75).Width = 120
                    .Columns(76).Label = "FB銀行支店番号"
                    .Columns(76).Width = 80
                    .Columns(77).Label = "FB銀行支店名"
                    .Columns(77).Width = 220
                    .Columns(78).Label = "FB銀行支店カナ"
                    .Columns(78).Width = 120
                    .Columns(79).Label = "FB口座番号"
                    .Columns(79).Width = 100
                    .Columns(80).Visible = False
                    .Columns(81).Label = "FB口座種別"
                    .Columns(81).Width = 100
                    .Columns(82).Label = "FB口座名義カナ"
                    .Columns(82).Width = 120
                    .Columns(83).Visible = False
                    .Columns(84).Label = "自社口座との関係"
                    .Columns(84).Width = 120
                    .Columns(85).Visible = False
                    .Columns(86).Label = "FB手数料計算区分"
                    .Columns(86).Width = 120
                    .Columns(87).Label = "FB手数料"
                    .Columns(87).Width = 100
                    .Columns(88).Visible = False
                    .Columns(89).Label = "FB振込方法"
                    .Columns(89).Width = 100

                Else
                    .Columns(71).Visible = False
                    .Columns(72).Visible = False
                    .Columns(72).Visible = False
                    .Columns(73).Visible = False
                    .Columns(74).Visible = False
                    .Columns(75).Visible = False
                    .Columns(76).Visible = False
                    .Columns(77).Visible = False
                    .Columns(78).Visible = False
                    .Columns(79).Visible = False
                    .Columns(80).Visible = False
                    .Columns(81).Visible = False
                    .Columns(82).Visible = False
                    .Columns(83).Visible = False
                    .Columns(84).Visible = False
                    .Columns(85).Visible = False
                    .Columns(86).Visible = False
                    .Columns(87).Visible = False
                    .Columns(88).Visible = False
                    .Columns(89).Visible = False

                End If
                '--------------------------------------------------------- FB設定

                '最終支払締切日
                .Columns(90).Label = "最終支払締切日"
                ' Columns 90 to 95 are informational, and SetSpdCellLock makes them read-only in
                ' both of its permission branches.
                .Columns(90).Width = 200
                .Columns(91).Label = "使用頻度"
                .Columns(91).Width = 50
                .Columns(92).Label = "登録日時"
                .Columns(92).Width = 140
                .Columns(93).Label = "更新日時"
                .Columns(93).Width = 140
                .Columns(94).Label = "入力担当者"
                .Columns(94).Width = 95
                .Columns(95).Label = "更新回数"
                .Columns(95).Width = 70

            End With

            ' These indices must agree with enmCol. Several methods read these fields instead of
            ' repeating the numbers.
            m_chgCol = 0
            m_delCol = 1
            m_cdCol = 2
            m_nmCol = 3
            m_rmCol = 6

            ' m_trkCol = 92 (TrkYmd) is the new-row marker: empty text means the row has not been
            ' saved.
            m_trkCol = 92

            rtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            W_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                st.GetFrame(0).GetMethod.Name
        Finally
            If W_ErrMsg <> "" Then
                MessageBox.Show(W_ErrMsg, "仕入先登録",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn
    End Function


#End Region    'マスタースプレッド設定処理

#Region "マスタースプレッドロック条件"
    '----------------------------------------------------
    '　関　数　名：SpdCellLock
    '　機能概要　：テーブル構造に応じたスプレッドの列ロック制御を行う
    '　備　　　考
    '----------------------------------------------------
    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer

        ' Sets editability for rows PI_FirstRow to PI_LastRow. The new-versus-saved decision reads
        ' column 92 of PI_FirstRow only and applies it to the whole range, so callers pass either
        ' a single row or a range of loaded rows. Returns 0, or -255 with PO_ErrMsg filled; it
        ' shows no message itself.
        Dim rtn As Integer = -255

        Dim W_sCol As Integer
        Dim W_eCol As Integer 'Integer
        Dim W_Readonly As New List(Of Point)
        Dim W_Editable As New List(Of Point)

        Try

            PO_ErrMsg = ""

            ' The delete checkbox is usable on new rows, and on saved rows only with delete
            ' permission.
            If m_kengenDel = True Or spdMaster.ActiveSheet.Cells(PI_FirstRow, 92).Text = "" Then

                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 1, PI_LastRow, 1, SpdComm.genmCellState.Editable_Skip)
                spdMaster.ActiveSheet.Cells(PI_FirstRow, 1, PI_LastRow, 1).Locked = False
            Else
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 1, PI_LastRow, 1, SpdComm.genmCellState.UnEditable_Skip)
                spdMaster.ActiveSheet.Cells(PI_FirstRow, 1, PI_LastRow, 1).Locked = True
            End If


            ' Add permission governs new rows and edit permission saved rows. Columns 2 onward are
            ' first opened, then the code of saved rows, the lookup-filled name columns (26, 28,
            ' 32, 63, 65) and columns 90 to 95 are closed again. Without the matching permission
            ' the whole row from column 1 is locked, which overrides the delete-box decision
            ' above.
            If (m_kengenAdd = True And spdMaster.ActiveSheet.Cells(PI_FirstRow, 92).Text = "") Or
            (m_kengenEdt = True And spdMaster.ActiveSheet.Cells(PI_FirstRow, 92).Text <> "") Then
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 2, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)
                'データがある場合
                If spdMaster.ActiveSheet.Cells(PI_FirstRow, 92).Text <> "" Then
                    SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 2, PI_LastRow, 2, SpdComm.genmCellState.UnEditable_Skip)
                End If
                '営業担当名ロック
                W_sCol = 28
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, W_sCol, PI_LastRow, W_sCol, SpdComm.genmCellState.UnEditable_Skip)
                '仕入先分類2ロック
                W_sCol = 26
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, W_sCol, PI_LastRow, W_sCol, SpdComm.genmCellState.UnEditable_Skip)
                '地区ロック
                W_sCol = 32
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, W_sCol, PI_LastRow, W_sCol, SpdComm.genmCellState.UnEditable_Skip)
                '取引口座名ロック
                W_sCol = 63
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, W_sCol, PI_LastRow, W_sCol, SpdComm.genmCellState.UnEditable_Skip)
                '相殺得意先名ロック
                W_sCol = 65
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, W_sCol, PI_LastRow, W_sCol, SpdComm.genmCellState.UnEditable_Skip)
                W_sCol = 90   '最終支払締切日
                W_eCol = 95   'トラックレコード除く
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, W_sCol, PI_LastRow, W_eCol, SpdComm.genmCellState.UnEditable_Skip)

                'ByLine処理
                If SetSpdCellLock_SihskIzon(PI_FirstRow, PI_LastRow, PO_ErrMsg) < 0 Then Exit Try
                If SetSpdCellLock_ByLine_Tesu(PI_FirstRow, PI_LastRow, PO_ErrMsg) < 0 Then Exit Try
                If SetSpdCellLock_ByLine_FBTesu(PI_FirstRow, PI_LastRow, PO_ErrMsg) < 0 Then Exit Try
            Else
                '更新権なしの場合
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 1, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
            End If

            rtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                            st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                            st.GetFrame(0).GetMethod.Name
        End Try

        Return rtn
    End Function
    '----------------------------------------------------
    '　関　数　名：SpdCellLock_SihskIzon
    '　機能概要　：仕入先手数等のロック制御を行う
    '　備　　　考
    '----------------------------------------------------
    Private Function SetSpdCellLock_SihskIzon(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer

        ' Per-row payee rule from column 33. With 33 = 0 (not a payee) only the payee code 35 is
        ' editable, and 29, 30, 36, 37, 64, 66-68 and 71-89 are closed. Otherwise it is the
        ' reverse: 35 is closed because CellUpdateFromEditor and FncErrCheckItiran set it to the
        ' row's own code. Cells are collected as Point(X = column, Y = row) and applied
        ' afterwards.
        Dim rtn As Integer = -255
        Dim W_Readonly As New List(Of Point)
        Dim W_Editable As New List(Of Point)

        Try

            PO_ErrMsg = ""

            For row As Integer = PI_FirstRow To PI_LastRow

                If CInt(spdMaster.ActiveSheet.Cells(row, 33).Value) = 0 Then
                    W_Editable.Add(New System.Drawing.Point(35, row))   '支払先コード
                    W_Readonly.Add(New System.Drawing.Point(36, row))   '支払先名
                    W_Readonly.Add(New System.Drawing.Point(37, row))   '締切形式
                    W_Readonly.Add(New System.Drawing.Point(29, row))   '仕入先種別
                    W_Readonly.Add(New System.Drawing.Point(30, row))   'ブランチコード
                    W_Readonly.Add(New System.Drawing.Point(64, row))   '相殺得意先コード
                    W_Readonly.Add(New System.Drawing.Point(66, row))   '会計ソフト連動（弥生補助科目コード）
                    W_Readonly.Add(New System.Drawing.Point(68, row))   '会計ソフト連動（奉行取引先コード）
                    W_Readonly.Add(New System.Drawing.Point(67, row))   '会計ソフト連動（大臣補助科目コード）
                    W_Readonly.Add(New System.Drawing.Point(71, row))   '振込人番号
                    W_Readonly.Add(New System.Drawing.Point(72, row))   'FB作成区分
                    W_Readonly.Add(New System.Drawing.Point(73, row))   'FB振込銀行番号
                    W_Readonly.Add(New System.Drawing.Point(74, row))   'FB銀行名
                    W_Readonly.Add(New System.Drawing.Point(75, row))   'FB銀行カナ
                    W_Readonly.Add(New System.Drawing.Point(76, row))   'FB支店番号
                    W_Readonly.Add(New System.Drawing.Point(77, row))   'FB支店名
                    W_Readonly.Add(New System.Drawing.Point(78, row))   'FB支店カナ
                    W_Readonly.Add(New System.Drawing.Point(79, row))   'FB口座番号
                    W_Readonly.Add(New System.Drawing.Point(80, row))   'FB当座口座番号
                    W_Readonly.Add(New System.Drawing.Point(81, row))   'FB口座種別
                    W_Readonly.Add(New System.Drawing.Point(82, row))   'FB口座カナ名
                    W_Readonly.Add(New System.Drawing.Point(83, row))   '自社口座との関係
                    W_Readonly.Add(New System.Drawing.Point(84, row))   'FB銀行手数料扱い区分
                    W_Readonly.Add(New System.Drawing.Point(85, row))   'FB手数料負担区分
                    W_Readonly.Add(New System.Drawing.Point(86, row))   'FB銀行手数料計算区分
                    W_Readonly.Add(New System.Drawing.Point(87, row))   'FB銀行手数料
                    W_Readonly.Add(New System.Drawing.Point(88, row))   'FB自行内扱い手数料
                    W_Readonly.Add(New System.Drawing.Point(89, row))   'FB新幹線料金

                Else
                    W_Editable.Add(New System.Drawing.Point(36, row))   '支払先名
                    W_Editable.Add(New System.Drawing.Point(37, row))   '締切形式
                    W_Editable.Add(New System.Drawing.Point(29, row))   '仕入先種別
                    W_Editable.Add(New System.Drawing.Point(30, row))   'ブランチコード
                    W_Editable.Add(New System.Drawing.Point(64, row))   '相殺得意先コード
                    W_Editable.Add(New System.Drawing.Point(66, row))   '会計ソフト連動（弥生補助科目コード）
                    W_Editable.Add(New System.Drawing.Point(68, row))   '会計ソフト連動（奉行取引先コード）
                    W_Editable.Add(New System.Drawing.Point(67, row))   '会計ソフト連動（大臣補助科目コード）
                    W_Editable.Add(New System.Drawing.Point(71, row))   '振込人番号
                    W_Editable.Add(New System.Drawing.Point(72, row))   'FB作成区分
                    W_Editable.Add(New System.Drawing.Point(73, row))   'FB振込銀行番号
                    W_Editable.Add(New System.Drawing.Point(74, row))   'FB銀行名
                    W_Editable.Add(New System.Drawing.Point(75, row))   'FB銀行カナ
                    W_Editable.Add(New System.Drawing.Point(76, row))   'FB支店番号
                    W_Editable.Add(New System.Drawing.Point(77, row))   'FB支店名
                    W_Editable.Add(New System.Drawing.Point(78, row))   'FB支店カナ
                    W_Editable.Add(New System.Drawing.Point(79, row))   'FB口座番号
                    W_Editable.Add(New System.Drawing.Point(80, row))   'FB当座口座番号
                    W_Editable.Add(New System.Drawing.Point(81, row))   'FB口座種別
                    W_Editable.Add(New System.Drawing.Point(82, row))   'FB口座カナ名
                    W_Editable.Add(New System.Drawing.Point(83, row))   '自社口座との関係
                    W_Editable.Add(New System.Drawing.Point(84, row))   'FB銀行手数料扱い区分
                    W_Editable.Add(New System.Drawing.Point(85, row))   'FB手数料負担区分
                    W_Editable.Add(New System.Drawing.Point(86, row))   'FB銀行手数料計算区分
                    W_Editable.Add(New System.Drawing.Point(87, row))   'FB銀行手数料
                    W_Editable.Add(New System.Drawing.Point(88, row))   'FB自行内扱い手数料
                    W_Editable.Add(New System.Drawing.Point(89, row))   'FB新幹線料金

                    W_Readonly.Add(New System.Drawing.Point(35, row))   '支払先コード

                End If
            Next

            ' Read-only cells are applied before editable ones. Within one call the two lists
            ' never hold the same cell, so the order does not change the result.
            For i1 As Integer = 0 To W_Readonly.Count - 1
                SpdComm.SetCellState(spdMaster.ActiveSheet, W_Readonly(i1).Y, W_Readonly(i1).X, SpdComm.genmCellState.UnEditable_Skip)
            Next

            For i1 As Integer = 0 To W_Editable.Count - 1
                SpdComm.SetCellState(spdMaster.ActiveSheet, W_Editable(i1).Y, W_Editable(i1).X, SpdComm.genmCellState.Editable_NoSkip)
            Next

            rtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                            st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                            st.GetFrame(0).GetMethod.Name
        End Try

        Return rtn
    End Function
    '----------------------------------------------------
    '　関　数　名：SetSpdCellLock_ByLine_Tesu
    '　機能概要　：スプレッドのロック制御　手数料科目
    '　備　　　考：１行単位で制御
    '----------------------------------------------------
    Private Function SetSpdCellLock_ByLine_Tesu(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer

        ' For payee rows (33 = 1) only. With TesuuryoFl (59) = 0, columns 85, 86 and 87 are
        ' closed. Otherwise 85 and 86 open, and 87 (the fee) opens only when FbTesuryoFl (85) is
        ' not 0. Example: 59 = 1 with 85 = 1 opens all three; 59 = 1 with 85 = 0 leaves 87 closed.
        ' Non-payee rows keep what SihskIzon set.
        Dim rtn As Integer = -255
        Dim W_Readonly As New List(Of Point)
        Dim W_Editable As New List(Of Point)

        Try

            PO_ErrMsg = ""

            For row As Integer = PI_FirstRow To PI_LastRow
                If CInt(spdMaster.ActiveSheet.Cells(row, 33).Value) = 1 Then
                    If CInt(spdMaster.ActiveSheet.Cells(row, 59).Value) = 0 Then
                        '手数料科目が空白の場合
                        W_Readonly.Add(New System.Drawing.Point(85, row))
                        W_Readonly.Add(New System.Drawing.Point(86, row))
                        W_Readonly.Add(New System.Drawing.Point(87, row))
                    Else
                        '手数料科目がある場合
                        If CInt(spdMaster.ActiveSheet.Cells(row, 85).Value) = 0 Then
                            '手数料負担区分が得意先の場合
                            W_Editable.Add(New System.Drawing.Point(85, row))
                            W_Editable.Add(New System.Drawing.Point(86, row))
                            W_Readonly.Add(New System.Drawing.Point(87, row))
                        Else
                            '手数料負担区分が自社の場合
                            W_Editable.Add(New System.Drawing.Point(85, row))
                            W_Editable.Add(New System.Drawing.Point(86, row))
                            W_Editable.Add(New System.Drawing.Point(87, row))
                        End If
                    End If
                End If
            Next

            For i1 As Integer = 0 To W_Readonly.Count - 1
                SpdComm.SetCellState(spdMaster.ActiveSheet, W_Readonly(i1).Y, W_Readonly(i1).X, SpdComm.genmCellState.UnEditable_Skip)
            Next

            For i1 As Integer = 0 To W_Editable.Count - 1
                SpdComm.SetCellState(spdMaster.ActiveSheet, W_Editable(i1).Y, W_Editable(i1).X, SpdComm.genmCellState.Editable_NoSkip)
            Next

            rtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                            st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf &
                            st.GetFrame(0).GetMethod.Name
        End Try

        Return rtn
    End Function
#End Region    'マスタースプレッドロック条件




#Region "ローカル関数"
    'ロック用
    Private Function SetSpdCellLock_ByLine_FBTesu(PI_FirstRow As Integer, PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer

        ' Narrower form of the fee rule, used after column 86 changes. For payee rows, 87 opens
        ' when 85 is non-zero and closes when it is 0, without looking at column 59.
        Const THIS_METHOD_NAME As String = "SetSpdCellLock_ByLine_FBTesu"
        Dim rtn As Integer = -255

        'LOCKとする条件
        Dim al_LockRowF99 As New List(Of Point)
        Dim al_EditRowF99 As New List(Of Point)

        Try
            PO_ErrMsg = ""

            '行ごとの操作

            For r As Integer = PI_FirstRow To PI_LastRow

                'Hさ
                If CInt(spdMaster.ActiveSheet.Cells(r, 33).Value) = 1 Then

                    If CInt(spdMaster.ActiveSheet.Cells(r, 85).Value) = 0 Then
                        '消費税繰延
                        al_LockRowF99.Add(New Point(87, r))

                    Else
                        '消費税繰延
                        al_EditRowF99.Add(New Point(87, r))

                    End If

                End If

            Next

            'F99系
            'LOCK系
            For r As Integer = 0 To al_LockRowF99.Count - 1
                SpdComm.SetCellState(spdMaster.ActiveSheet, al_LockRowF99(r).Y, al_LockRowF99(r).X, SpdComm.genmCellState.UnEditable_Skip)
            Next

            'EDIT系
            For r As Integer = 0 To al_EditRowF99.Count - 1
                SpdComm.SetCellState(spdMaster.ActiveSheet, al_EditRowF99(r).Y, al_EditRowF99(r).X, SpdComm.genmCellState.Editable_NoSkip)
            Next


            rtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name


        End Try

        Return rtn

    End Function


    Private Sub SubChangeMode(PI_Mode As MyMode)

        ' Sets the F5 to F11 buttons for a screen state and records the state in m_mode. InitErr
        ' disables everything and hides both panels. The *Changed modes touch only F5, and only
        ' while it is off, so btnF5.Enabled works as the unsaved-changes flag read by FormClosing,
        ' FncShowItiran, SubF6Syori and SubF8Syori. An unknown mode shows an error but is still
        ' stored in m_mode.
        Const THIS_METHOD_NAME As String = "SubChangeMode"
        Dim ErrMsg As String = ""


        Try

            Select Case PI_Mode

                Case MyMode.InitErr

                    pnlKobetu.Visible = False

                    pnl1.Visible = False

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.ItiranInit

                    btnF8.Text = "個別表示"

                    '一覧表示ボタン使用可否
                    If m_kengenHyj Then
                        btnHyoji.Enabled = True
                    Else
                        btnHyoji.Enabled = False
                    End If

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)

                    If m_kengenHyj Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If

                    If m_kengenAdd Then
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    End If


                Case MyMode.ItiranChanged

                    If btnF5.Enabled = False Then

                        ' In the list, save is offered if any of add, edit or delete is permitted,
                        ' since one save can carry all three kinds of change.
                        If m_kengenAdd = True Or m_kengenEdt = True Or m_kengenDel = True Then
                            '一覧画面の確定ボタン
                            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                        Else
                            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                        End If

                    End If

                Case MyMode.KobetuInit

                    btnF8.Text = "一覧表示"

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)

                    If m_kengenHyj Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If

                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)


                ' KobetuAdd is entered from txtCd_Validated for an unknown code or from
                ' SubF11Syori after a copy. F5 needs add permission, and F9 and F11 are off in
                ' this mode.
                Case MyMode.KobetuAdd

                    '新規登録データ
                    If m_kengenAdd Then
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    End If

                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)

                    If m_kengenHyj Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If

                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' KobetuEdit keeps F5 off until a field is modified. txtCd_ModifiedChanged then
                ' moves to KobetuEditChanged, which enables F5 only with edit permission.
                Case MyMode.KobetuEdit

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)

                    If m_kengenDel Then
                        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    End If

                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)

                    If m_kengenAdd Then
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    End If

                Case MyMode.KobetuEditChanged

                    If btnF5.Enabled = False Then
                        If m_kengenEdt Then
                            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                        End If
                    End If

                Case Else
                    ErrMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"

            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    '一覧を表示パネルに表示する
    Private Function ShowItiranPanel() As Integer

        ' Switches to the list view with an empty grid plus one blank input row from SpdAddRow. It
        ' passes through InitErr first, then ends in ItiranInit. Returns 0, or -255 if SpdAddRow
        ' failed or an exception occurred. m_curRow is set to -1 because no cell has been entered
        ' yet.
        Const THIS_METHOD_NAME As String = "ShowItiranPanel"
        Dim ErrMsg As String = ""
        Dim rtn As Integer = -255

        Try
            m_curTaisyo = enmTaisyo.Itiran

            SubChangeMode(MyMode.InitErr)

            spdMaster.ActiveSheetIndex = 0

            radSearchNm.Checked = True

            txtJoken.Text = ""
            lblCurrentName.Text = ""

            'スプレッドのコントロールを非表示に
            txtItiranMstCd.Visible = False
            txtItiranCd.Visible = False
            txtItiranStr.Visible = False
            cboItiranCombo.Visible = False
            txtItiranDate.Visible = False
            txtItiranKm.Visible = False
            txtItiranNum.Visible = False
            cboItiranKeisyoNm.Visible = False
            txtItiranYayoiHjo.Visible = False
            txtItiranBugyoHjo.Visible = False
            txtItiranBugyoTorisk.Visible = False
            txtItiranDaijinHjo.Visible = False

            ' Clearing RowCount discards any unsaved grid edits. SubF8Syori asks for confirmation
            ' before coming here while F5 is enabled.
            spdMaster.ActiveSheet.RowCount = 0

            If SpdAddRow() < 0 Then
                GoTo Exit_Err
            End If

            ' The active cell is set twice: (0, 4) with Top/Left brings row 0 to the top of the
            ' view, then (0, 1) with Nearest lands on the delete column without moving it again.
            spdMaster.ActiveSheet.SetActiveCell(0, 4)
            spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)

            spdMaster.ActiveSheet.SetActiveCell(0, 1)
            spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            m_curRow = -1

            pnl1.Visible = True
            pnl1.Dock = DockStyle.Fill

            pnlKobetu.Visible = False
            pnlKobetu.Dock = DockStyle.None

            Me.ActiveControl = txtJoken

            SubChangeMode(MyMode.ItiranInit)

            rtn = 0
            GoTo Exit_Sub

Exit_Err:

Exit_Sub:

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

            SubChangeMode(MyMode.InitErr)
        Finally

            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try


        Return rtn

    End Function

    '個別を表示パネルに表示する
    Private Function ShowKobetuPanel(ByVal PI_Cd As String) As Integer

        ' Switches to the detail view after KobetuInitContorl has reset every field. With a
        ' non-empty code, the code is put in txtCd and focus moves on, so txtCd_Validated looks it
        ' up and fills the form as if it had been typed. Returns 0, or -255 on an exception.
        Const THIS_METHOD_NAME As String = "ShowKobetuPanel"
        Dim ErrMsg As String = ""
        Dim rtn As Integer = -255

        Try

            PI_Cd = Trim(PI_Cd)

            m_curTaisyo = enmTaisyo.Kobetu

            KobetuInitContorl()

            ' The IME reading typed into txtNm1 is written into txtKm as hiragana.
            ImeComp.SetReadingStringOutput(txtNm1, New GrapeCity.Win.Editors.ReadingStringOutput(txtKm, ReadingStringOutputMode.Hiragana))

            pnl1.Visible = False
            pnl1.Dock = DockStyle.None

            pnlKobetu.Visible = True
            pnlKobetu.Dock = DockStyle.Fill

            SubChangeMode(MyMode.KobetuInit)

            Me.ActiveControl = txtCd


            SubChangeMode(MyMode.KobetuInit)

            If PI_Cd <> "" Then

                txtCd.Text = PI_Cd

                Me.SelectNextControl(txtCd, True, True, True, True)

            End If

            rtn = 0
            GoTo Exit_Sub

            'エラー終了
Exit_Err:

            '正常終了
Exit_Sub:

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

            SubChangeMode(MyMode.InitErr)
        Finally

            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return rtn

    End Function


#End Region


#Region "イベント"
    '一覧表示ボタン
    Private Sub btnHyoji_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHyoji.Click

        'スプレッドに一覧を表示する
        FncShowItiran()

    End Sub
    '一覧表示画面テキストボックスでのダブルクリック
    Private Sub txtItiranCd_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtItiranCd.DoubleClick

        ' Double-clicking the code editor switches to the detail view for that row, the same path
        ' as F8.
        SubF8Syori()

        Exit Sub

    End Sub
    '一覧表示画面スプレッドでのダブルクリック
    Private Sub spdMaster_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMaster.CellDoubleClick

        ' Only a double-click on the code column (2) opens the detail view.
        If e.Column <> 2 Then
            Exit Sub
        End If


        SubF8Syori()

        Exit Sub

    End Sub
#End Region

#Region "スプレッド"

    ''' <summary>
    ''' Fires for button-type cells such as the delete checkbox in column 1. SetLineBackColor locks
    ''' or unlocks the row to match the box, and ItiranChanged turns on F5 so the deletion can be
    ''' saved.
    ''' </summary>
    Private Sub spdMaster_ButtonClicked(sender As Object, e As EditorNotifyEventArgs) Handles spdMaster.ButtonClicked

        Me.SetLineBackColor(e.Row)

        Me.SubChangeMode(MyMode.ItiranChanged)

    End Sub


    Private Sub spdMaster_ColumnWidthChanged(sender As Object, e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spdMaster.ColumnWidthChanged

        ' A column or row resize moves the cell, so the floating editor is laid over it again.
        ResizeEditor()

    End Sub

    Private Sub spdMaster_RowHeightChanged(sender As Object, e As RowHeightChangedEventArgs) Handles spdMaster.RowHeightChanged

        ResizeEditor()

    End Sub

    Private Sub spdMaster_Enter(sender As Object, e As EventArgs) Handles spdMaster.Enter

        ' When the grid gains focus without a recorded mouse-down, focus goes straight to the
        ' visible editor so typing continues in it. After a click the flag is cleared and
        ' EnterCell places the editor for the clicked cell instead.
        If Not m_SpdMouseDownFlg Then
            If m_curEditor IsNot Nothing Then
                If m_curEditor.Visible AndAlso m_curEditor.Enabled Then
                    Me.ActiveControl = m_curEditor
                End If
            End If
        End If
        m_SpdMouseDownFlg = False


        ShowSetumei(m_curRow, m_curCol)

    End Sub

    Private Sub spdMaster_EnterCell(sender As Object, e As EnterCellEventArgs) Handles spdMaster.EnterCell
        ' After ShowEditor, m_curRow normally equals e.Row. The SetCurrentName call below
        ' therefore matters only when ShowEditor returned at its bounds check.
        m_SpdMouseDownFlg = False
        ShowEditor(e.Row, e.Column)
        If m_curRow <> e.Row Then
            SetCurrentName(e.Row)
        End If
    End Sub

    Private Sub spdMaster_KeyDown(sender As Object, e As KeyEventArgs) Handles spdMaster.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub

    Private Sub spdMaster_LeaveCell(sender As Object, e As LeaveCellEventArgs) Handles spdMaster.LeaveCell
        ' Leaving a cell commits the editor's value to that cell before the active cell moves.
        HideEditor(True)
    End Sub

    Private Sub spdMaster_LeftChange(sender As Object, e As LeftChangeEventArgs) Handles spdMaster.LeftChange
        ' Frozen columns do not scroll, so only an editor in a scrolling column is re-laid.
        ' ResizeEditor hides it, committing its value, once its cell leaves the view.
        If m_curEditor IsNot Nothing AndAlso m_curCol >= spdMaster.ActiveSheet.FrozenColumnCount Then
            ResizeEditor()
        End If
    End Sub

    Private Sub spdMaster_MouseDown(sender As Object, e As MouseEventArgs) Handles spdMaster.MouseDown
        ' Marks that the next Enter of the grid comes from a click; see spdMaster_Enter.
        m_SpdMouseDownFlg = True
    End Sub

    Private Sub spdMaster_TopChange(sender As Object, e As TopChangeEventArgs) Handles spdMaster.TopChange
        If m_curEditor IsNot Nothing AndAlso m_curRow >= spdMaster.ActiveSheet.FrozenRowCount Then
            ResizeEditor()
        End If
    End Sub

    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        ' Makes (PI_Row, PI_Col) the current cell and, if the user may edit it, lays the matching
        ' editor over it. Out-of-range coordinates return at once. New rows need add permission;
        ' saved rows need edit permission and never allow the code column. Exit Sub inside Try
        ' still runs Finally, so every path ends with focus on the editor if one was placed, else
        ' on the grid.
        Dim ErrMsg As String = ""
        Try
            If PI_Row < 0 Or spdMaster.ActiveSheet.RowCount <= PI_Row Or PI_Col < 0 Or spdMaster.ActiveSheet.ColumnCount <= PI_Col Then
                Exit Sub
            End If

            If m_curRow <> PI_Row Then
                SetCurrentName(PI_Row)
            End If

            ' m_curRow and m_curCol must point at the editor's cell before SetEditor runs, because
            ' SetEditor, CellUpdateFromEditor and the lock helpers all read them.
            If (m_curCol <> PI_Col Or m_curRow <> PI_Row) Then
                m_curCol = PI_Col
                m_curRow = PI_Row
                ShowSetumei(PI_Row, PI_Col)
            End If

            ' Reset so that an early exit below leaves no editor registered, and HideEditor then
            ' has nothing to commit.
            m_curEditor = Nothing

            spdMaster.ActiveSheet.SetActiveCell(PI_Row, PI_Col)
            spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            If spdMaster.ActiveSheet.Cells(PI_Row, m_trkCol).Text = "" Then

                If m_kengenAdd = False Then
                    Exit Sub
                End If

            Else
                If m_kengenEdt = False Then
                    Exit Sub
                End If

                If PI_Col = m_cdCol Then
                    Exit Sub
                End If

            End If

            SetEditor()
            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            ' Combo editors get their items and selection from SetItiranCboList inside SetEditor.
            ' Numeric editors take the cell Value, and all others take the cell Text.
            If TypeOf m_curEditor Is GcComboBox Then
                'ComboBoxの場合
            ElseIf TypeOf m_curEditor Is GcNumber Then
                CType(m_curEditor, GcNumber).Value = CDec(spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Value)
            Else
                m_curEditor.Text = spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If

            ' The honorific combo accepts free text, so its Text is loaded from the cell like a
            ' text box.
            If m_curEditor.Name = "cboItiranKeisyoNm" Then
                'ComboBoxの場合
                m_curEditor.Text = spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If

            Dim rcCell As Rectangle
            rcCell = SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, PI_Row, PI_Col)

            ' The editor is inset 2 px inside the cell rectangle. Example: a cell at Left 100, Top
            ' 40, 120 × 20 gives an editor at (102, 42) sized 116 × 16.
            m_curEditor.Top = rcCell.Top + 2
            m_curEditor.Left = rcCell.Left + 2
            m_curEditor.Width = rcCell.Width - 4
            m_curEditor.Height = rcCell.Height - 4

            m_curEditor.BringToFront()
            m_curEditor.Show()

            Me.ActiveControl = m_curEditor


            Exit Sub

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally

            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If m_curEditor IsNot Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = spdMaster
            End If

        End Try

    End Sub

    Private Sub ResizeEditor()
        ' Re-lays the editor over the current cell after a scroll or resize. A rectangle with Left
        ' or Top ≤ 0 is treated as out of view: the editor is hidden, which also commits its
        ' value. When no editor is registered, ShowEditor is called to place one.
        Dim rcCell As Rectangle
        rcCell = SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, m_curRow, m_curCol)
        If rcCell.Left <= 0 Or rcCell.Top <= 0 Then
            HideEditor(True)
            Exit Sub
        End If

        If m_curEditor Is Nothing Then
            ShowEditor(m_curRow, m_curCol)
            Exit Sub
        End If

        m_curEditor.Top = rcCell.Top + 2
        m_curEditor.Left = rcCell.Left + 2
        m_curEditor.Width = rcCell.Width - 4
        m_curEditor.Height = rcCell.Height - 4

    End Sub
#End Region



#Region "メンバー定数宣言"

#End Region
#Region "メンバー変数定義"
    'カレントセル情報
    'カレントエディター
#End Region

#Region "エディターを設定します"
    Private Sub SetEditor()
        ' Chooses the in-grid editor for m_curCol when the cell is editable; otherwise m_curEditor
        ' stays Nothing. Shared editors are reconfigured per column: txtItiranStr copies
        ' MaxLength, ImeMode and Format from the matching detail control, txtItiranNum copies
        ' digit counts and limits, and txtItiranMstCd is pointed at a master. Columns not listed,
        ' such as 26 and 90 to 95, get no editor.
        Dim WW_CellEditable As Boolean
        Dim WW_ColIndex As Integer

        '-------------------------------------------------------------------------------
        '　セルがEditable
        '-------------------------------------------------------------------------------
        WW_CellEditable = SpdComm.GetCellState_Editable(spdMaster.ActiveSheet, m_curRow, m_curCol)
        If WW_CellEditable Then
            WW_ColIndex = m_curCol
            Select Case WW_ColIndex
                Case 2
                    ' The code of a saved row gets no editor, a second guard besides the one in
                    ' ShowEditor.
                    If spdMaster.ActiveSheet.Cells(m_curRow, 92).Text = "" Then
                        m_curEditor = txtItiranCd
                    Else
                        m_curEditor = Nothing
                    End If
                Case 3
                    With txtNm1
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr

                    txtItiranKm.Text = ""
                    ' Reading output is appended, so txtItiranKm is cleared first. Otherwise the
                    ' reading from an earlier edit would be carried into this one. For column 3,
                    ' CellUpdateFromEditor puts this reading in column 7.
                    ImeComp.SetReadingStringOutput(txtItiranStr, New GrapeCity.Win.Editors.ReadingStringOutput(txtItiranKm, GrapeCity.Win.Editors.ReadingStringOutputMode.Append))
                Case 4
                    With txtNm2
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr

                    txtItiranKm.Text = ""
                    ImeComp.SetReadingStringOutput(txtItiranStr, New GrapeCity.Win.Editors.ReadingStringOutput(txtItiranKm, GrapeCity.Win.Editors.ReadingStringOutputMode.Append))
                Case 5
                    m_curEditor = cboItiranKeisyoNm
                Case 6
                    With txtRm
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr
                Case 7
                    With txtKm
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr
                Case 8
                    With txtPostNo
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr
                Case 9
                    With txtAdr1
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr
                Case 10
                    With txtAdr2
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr
                Case 11
                    With txtTelno
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr
                Case 12
                    With txtFaxno
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr
                Case 13
                    With txtMail
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr
                Case 14
                    With txtUrl
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr
                Case 15
                    With txtBikou
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr
                Case 16
                    With txtBikou2
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr
                Case 17
                    With txtBikou3
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr
                ' All five category columns share txtSirskKbn1's limits.
                Case 18, 19, 20, 21, 22
                    With txtSirskKbn1
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr
                ' Column 24 shows the office name. SetItiranCboList fills its combo from
                ' cboJigyou, and CellUpdateFromEditor writes the chosen Tag into column 23.
                Case 24 '取引区分
                    SetItiranCboList(m_curRow, m_curCol)
                    m_curEditor = cboItiranCombo
                Case 25
                    ' txtItiranMstCd serves every lookup column, and orgTargetMaster selects the
                    ' master to search. Except for column 35, CellUpdateFromEditor later writes
                    ' the looked-up name into the column to the right.
                    txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.SirskBnr
                    txtItiranMstCd.m_SeqSansyoGamen = False
                    m_curEditor = txtItiranMstCd
                Case 27
                    txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
                    txtItiranMstCd.m_SeqSansyoGamen = False
                    m_curEditor = txtItiranMstCd
                Case 31
                    txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tiku
                    txtItiranMstCd.m_SeqSansyoGamen = False
                    m_curEditor = txtItiranMstCd
                Case 35
                    txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sihsk
                    txtItiranMstCd.m_SeqSansyoGamen = False
                    m_curEditor = txtItiranMstCd
                ' Column 37 is a two-item combo: the current summary and "変更、確認". Picking the
                ' second opens the closing-type dialog through cboItiranCombo_DropDownClose.
                Case 37
                    'スタイルコンボ
                    SetItiranCboList(m_curRow, m_curCol)
                    m_curEditor = cboItiranCombo
                ' Code/name pairs edited by choosing from an option list. SetItiranCboList picks
                ' the list from the column number, and the chosen Tag goes into the column to the
                ' left.
                Case 30, 44, 46, 48, 50, 52, 55, 58, 60, 81, 86, 89
                    'スタイルコンボ
                    SetItiranCboList(m_curRow, m_curCol)
                    m_curEditor = cboItiranCombo
                ' Numeric columns copy digits and limits from the detail box, so the grid enforces
                ' the same range ShowSetumei quotes from orgMinValue and orgMaxValue.
                Case 53
                    With txtTkaKakeRate
                        txtItiranNum.SetInputFields(.orgInputIntKeta, .orgInputDecKeta, "")
                        txtItiranNum.orgMaxValue = .orgMaxValue     '最大値
                        txtItiranNum.orgMinValue = .orgMinValue     '最小値
                    End With
                    m_curEditor = txtItiranNum
                Case 56
                    With txtTkaKakeRateRent
                        txtItiranNum.SetInputFields(.orgInputIntKeta, .orgInputDecKeta, "")
                        txtItiranNum.orgMaxValue = .orgMaxValue     '最大値
                        txtItiranNum.orgMinValue = .orgMinValue     '最小値
                    End With
                    m_curEditor = txtItiranNum
                Case 61
                    With txtTegataSite
                        txtItiranNum.SetInputFields(.orgInputIntKeta, .orgInputDecKeta, "")
                        txtItiranNum.orgMaxValue = .orgMaxValue     '最大値
                        txtItiranNum.orgMinValue = .orgMinValue     '最小値
                    End With
                    m_curEditor = txtItiranNum
                Case 62
                    txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Koza
                    txtItiranMstCd.m_SeqSansyoGamen = False
                    m_curEditor = txtItiranMstCd
                Case 64 '特殊仕入先
                    txtItiranMstCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
                    ' Column 64 is the only lookup here with m_SeqSansyoGamen set True, as
                    ' txtSousaiTokskCd is in the constructor.
                    txtItiranMstCd.m_SeqSansyoGamen = True
                    m_curEditor = txtItiranMstCd
                Case 66
                    m_curEditor = txtItiranYayoiHjo
                Case 67
                    m_curEditor = txtItiranDaijinHjo
                Case 68
                    m_curEditor = txtItiranBugyoTorisk
                    txtItiranBugyoTorisk.ImeMode = Windows.Forms.ImeMode.Disable
                ' Columns 34, 70, 72 and 84 are option lists too. A change in 34 (payee use) also
                ' drives the lock cascade in CellUpdateFromEditor.
                Case 34, 70, 72, 84
                    SetItiranCboList(m_curRow, m_curCol)
                    m_curEditor = cboItiranCombo
                Case 73
                    With txtFbBankCd
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr
                Case 74
                    With txtFbBankNm
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr
                Case 75
                    With txtFbBankkn
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr
                Case 76
                    With txtFbSitenCd
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr
                Case 77
                    With txtFbSitenNm
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr
                Case 78
                    With txtFbSitenKn
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr
                Case 79
                    With txtFbKozaNo
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr
                Case 82
                    With txtFbKozaKn
                        txtItiranStr.MaxLength = .MaxLength
                        txtItiranStr.ImeMode = .ImeMode
                        txtItiranStr.Format = .Format
                    End With
                    m_curEditor = txtItiranStr
                Case 87
                    With txtFbTesuryo
                        txtItiranNum.SetInputFields(.orgInputIntKeta, .orgInputDecKeta, "")
                        txtItiranNum.orgMaxValue = .orgMaxValue     '最大値
                        txtItiranNum.orgMinValue = .orgMinValue     '最小値
                    End With
                    m_curEditor = txtItiranNum
                Case Else
                    'その他の場合
                    m_curEditor = Nothing
            End Select
        Else
            m_curEditor = Nothing
        End If
    End Sub
#End Region

#Region "エディターを隠します"
    Private Sub HideEditor(Optional PI_SpdFocus As Boolean = True)
        ' Commits and removes the floating editor. Focus moves to the grid before Hide so the
        ' hidden control does not keep it, and PI_SpdFocus = True sets it again afterwards. With
        ' no editor registered it returns at once, so callers invoke it unconditionally before
        ' reading the grid.
        Dim WW_ErrMSG As String = ""

        Try
            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            CellUpdateFromEditor()

            Me.ActiveControl = spdMaster
            m_curEditor.Hide()
            If PI_SpdFocus = True Then
                Me.ActiveControl = spdMaster
            End If
            m_curEditor = Nothing
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WW_ErrMSG = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString() & vbNewLine & sf.GetMethod().Name
        Finally
            If WW_ErrMSG <> "" Then
                MessageBox.Show(WW_ErrMSG, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
#End Region

#Region "エディターの更新をSPREADに反映します"
    Private Sub CellUpdateFromEditor()
        ' Writes the editor's value into cell (m_curRow, m_curCol) and runs the knock-on updates.
        ' A cell counts as changed only if its trimmed text differs or, for option combos, the
        ' code to the left differs from the chosen Tag. Only then is column 0 set to "1", the
        ' header coloured, dependents recalculated, a blank row added after an edit to the last
        ' row, and ItiranChanged set.
        Dim WW_ErrMSG As String = ""
        Dim WW_Update As Boolean = False
        Dim WW_Combo As GcComboBox
        Dim WW_Cnt As Integer

        Try
            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            'フォーカスを設定してLostFocusイベントを発生させる
            Me.ActiveControl = txtPostNo
            Me.ActiveControl = m_curEditor

            With spdMaster.ActiveSheet
                'コンボボックスの場合
                If TypeOf m_curEditor Is GcComboBox Then
                    WW_Combo = CType(m_curEditor, GcComboBox)

                    ' Column 37 is written by ShowSimeTypeSubGamen, not here, so its combo value
                    ' is not copied back.
                    If m_curCol <> 37 Then
                        If m_curCol = 5 Then
                            '経称の場合
                            If .Cells(m_curRow, m_curCol).Text <> Trim(WW_Combo.Text) Then
                                WW_Update = True
                                .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                            End If
                        Else
                            ' For option columns the code lives one column left. Example: choosing
                            ' "伝票毎外税" in column 44 writes its Tag "1" into 43 and the name into
                            ' 44. Re-choosing the stored item changes nothing.
                            If .Cells(m_curRow, m_curCol - 1).Text <> CStr(WW_Combo.SelectedItem.Tag) Then
                                WW_Update = True

                                .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                                .Cells(m_curRow, m_curCol - 1).Text = CStr(WW_Combo.SelectedItem.Tag)
                            End If
                        End If
                    End If
                Else
                    If m_curEditor.Name = "txtItiranMstCd" Then
                        '***このプログラム独自の条件
                        '初期行の場合、更新を行わない(CellValueChangedイベント内で更新)
                        If Not (m_curCol = 35 And .Cells(m_curRow, 92).Text = "" And .Cells(m_curRow, 2).Text = m_curEditor.Text) Then
                            'MSG410コードの値が見つからない場合、退避した名称で名称を上書きする
                            txtItiranMstCd.CdCheck()

                            ' The looked-up name goes into the next column: m_Nm1 for the account
                            ' in 62 (into 63), m_Rm otherwise, e.g. 27 into 28. Column 35 has no
                            ' name column beside it, so nothing is written for it.
                            If m_curCol <> 35 Then
                                If m_curCol = 62 Then
                                    .Cells(m_curRow, m_curCol + 1).Value = txtItiranMstCd.m_Nm1
                                Else
                                    .Cells(m_curRow, m_curCol + 1).Value = txtItiranMstCd.m_Rm
                                End If
                            End If
                        End If
                    End If

                    ' Cell and editor are compared after trimming. The column 66 editor is stored
                    ' untrimmed. txtItiranBugyoHjo and txtItiranDaijinHjo (column 67) are
                    ' right-aligned with PadLeft(4), so "12" becomes "  12", matching
                    ' KousinSirsk's PadLeft(4) on txtDaijinHjo. Every other editor, including
                    ' column 68's, is trimmed.
                    If Trim(.Cells(m_curRow, m_curCol).Text) <> Trim(m_curEditor.Text) Then
                        WW_Update = True
                        If m_curEditor Is txtItiranYayoiHjo Then
                            .Cells(m_curRow, m_curCol).Text = m_curEditor.Text
                        ElseIf m_curEditor Is txtItiranBugyoHjo Then
                            .Cells(m_curRow, m_curCol).Text = (m_curEditor.Text).PadLeft(4)
                        ElseIf m_curEditor Is txtItiranDaijinHjo Then
                            .Cells(m_curRow, m_curCol).Text = (m_curEditor.Text).PadLeft(4)
                        Else
                            .Cells(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                        End If
                    End If
                End If


                If WW_Update Then
                    ' For saved rows, this "1" is what KousinSirsk and FncErrCheckItiran read as
                    ' changed; new rows are written regardless of it.
                    .Cells(m_curRow, m_chgCol).Value = "1"           '更新フラグ
                    .RowHeader.Rows(m_curRow).BackColor = gcolorChangeRow

                    '関連項目の変更のある項目を判定する
                    Select Case m_curCol
                        ' A code change on a payee row (33 = 1) copies the code into payee column
                        ' 35, since such a row is its own payee.
                        Case 2
                            '------------------------------------------------------------------
                            '　他画面参照データの場合、外部マスタは参照専用のため、更新時
                            '------------------------------------------------------------------
                            If CType(.Cells(m_curRow, 33).Value, Integer) = 1 Then
                                .Cells(m_curRow, 35).Text = m_curEditor.Text
                            End If
                        Case 3
                            ' A first name typed into a row without a short name is copied into
                            ' column 6. For new rows it is also copied into column 66, routed
                            ' through txtYayoiHjo.
                            If Trim(m_curEditor.Text) <> "" And Trim(.Cells(m_curRow, m_rmCol).Text) = "" Then
                                txtRm.Text = Trim(m_curEditor.Text)
                                .Cells(m_curRow, m_rmCol).Text = txtRm.Text
                            End If
                            ' The reading collected during this edit replaces the kana in column
                            ' 7, as the detail view's name box does. With no reading (nothing
                            ' typed through the IME), column 7 keeps its kana.
                            If txtItiranKm.Text = "" Then txtItiranKm.Text = .Cells(m_curRow, 7).Text
                            .Cells(m_curRow, 7).Text = txtItiranKm.Text
                            If .Cells(m_curRow, 92).Text = "" Then
                                txtYayoiHjo.Text = Trim(m_curEditor.Text)
                                .Cells(m_curRow, 66).Text = txtYayoiHjo.Text
                            End If
                        Case 34
                            '　親入力制御
                            WW_Cnt = SetSpdCellLock_SihskIzon(m_curRow, m_curRow, WW_ErrMSG)
                            If WW_Cnt < 0 Then
                                Exit Sub
                            End If

                            If CType(.Cells(m_curRow, 33).Value, Integer) = 0 Then
                                'Clear
                                spdMaster.ActiveSheet.Cells(m_curRow, 35).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 64).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 65).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 73).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 74).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 75).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 76).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 77).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 78).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 79).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 82).Text = ""
                                spdMaster.ActiveSheet.Cells(m_curRow, 87).Value = 0
                            Else
                                '親が指定された場合、親を設定する
                                spdMaster.ActiveSheet.Cells(m_curRow, 35).Text = spdMaster.ActiveSheet.Cells(m_curRow, 2).Text
                            End If
                        Case 35
                            ' A new payee code pulls that payee's closing, settlement and type
                            ' settings into this row through ReadOyaIzonKoumoku. The column 37
                            ' summary is then rebuilt from those cells.
                            If .Cells(m_curRow, 35).Text <> "" Then
                                WW_Cnt = ReadOyaIzonKoumoku(.Cells(m_curRow, 35).Text, m_curRow, WW_ErrMSG)
                                If WW_Cnt < 0 Then
                                    Exit Sub
                                End If

                                '表示形態の選択
                                .Cells(m_curRow, 37).Text = CreateSimeTypeString(m_curRow)
                            End If
                        Case 60
                            '　請求書入力制御
                            WW_Cnt = SetSpdCellLock_ByLine_Tesu(m_curRow, m_curRow, WW_ErrMSG)
                            If WW_Cnt < 0 Then
                                Exit Sub
                            End If

                            If CType(.Cells(m_curRow, 59).Value, Integer) = 0 Then
                                'Clear
                                spdMaster.ActiveSheet.Cells(m_curRow, 73).Text = "" 'FB銀行コード
                                spdMaster.ActiveSheet.Cells(m_curRow, 74).Text = "" 'FB銀行名
                                spdMaster.ActiveSheet.Cells(m_curRow, 75).Text = "" 'FB銀行カナ
                                spdMaster.ActiveSheet.Cells(m_curRow, 76).Text = "" 'FB支店コード
                                spdMaster.ActiveSheet.Cells(m_curRow, 77).Text = "" 'FB支店名
                                spdMaster.ActiveSheet.Cells(m_curRow, 78).Text = "" 'FB支店カナ
                                spdMaster.ActiveSheet.Cells(m_curRow, 79).Text = "" 'FB口座番号
                                spdMaster.ActiveSheet.Cells(m_curRow, 82).Text = "" 'FB口座カナ
                                spdMaster.ActiveSheet.Cells(m_curRow, 87).Value = 0 'FB請求還元率
                            End If
                        ' After a change in column 86, a value of 0 in 85 (自動 in
                        ' m_listFbTesuryoFl) closes the fee and zeroes it.
                        Case 86
                            '　FB請求書入力制御
                            WW_Cnt = SetSpdCellLock_ByLine_FBTesu(m_curRow, m_curRow, WW_ErrMSG)
                            If WW_Cnt < 0 Then
                                Exit Sub
                            End If

                            If CType(.Cells(m_curRow, 85).Value, Integer) = 0 Then
                                'Clear
                                spdMaster.ActiveSheet.Cells(m_curRow, 87).Value = 0 'FB請求還元率
                            End If
                    End Select

                    ' Editing the trailing blank row turns it into data, so SpdAddRow appends
                    ' another. The check and save loops stop at RowCount - 2 and skip the bottom
                    ' row.
                    If m_curRow = .RowCount - 1 Then
                        Call SpdAddRow()
                    End If

                    '名称引き当て
                    If m_curCol = 2 Or m_curCol = 3 Or m_curCol = 4 Then
                        Call SetCurrentName(m_curRow)
                    End If

                    'テーブルへ反映する為に、更新された時だけタイマーを起動
                    Call SubChangeMode(MyMode.ItiranChanged)

                End If
            End With
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WW_ErrMSG = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString() & vbNewLine & sf.GetMethod().Name
        Finally
            If WW_ErrMSG <> "" Then
                MessageBox.Show(WW_ErrMSG, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
#End Region

#Region "スプレッド行背景色変更"
    Private Sub SetLineBackColor(ByVal PI_Row As Integer)

        ' Applies the delete-box state of PI_Row. Ticked locks the row from column 2 and greys it
        ' with SpdComm.spdDeathRowBackColor. Unticked reapplies the normal lock rules through
        ' SetSpdCellLock. Column 1 is left untouched, so the box can be unticked again.
        Dim WW_ErrMSG As String = ""
        Dim WW_RetCnt As Integer
        Dim WW_LockKoumoku As New List(Of Point)

        Dim WW_Sheet1 As SheetView
        Try
            WW_Sheet1 = spdMaster.ActiveSheet

            '削除された行の場合
            If CBool(WW_Sheet1.Cells(PI_Row, 1).Value) Then

                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_Row, 2, PI_Row, WW_Sheet1.ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
                WW_Sheet1.Cells(PI_Row, 2, PI_Row, WW_Sheet1.ColumnCount - 1).BackColor = SpdComm.spdDeathRowBackColor
                WW_Sheet1.RowHeader.Rows(m_curRow).BackColor = gcolorChangeRow
            Else
                WW_RetCnt = SetSpdCellLock(PI_Row, PI_Row, WW_ErrMSG)
                If WW_RetCnt < 0 Then
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            WW_ErrMSG = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString() & vbNewLine & sf.GetMethod().Name
        Finally
            If WW_ErrMSG <> "" Then
                MessageBox.Show(WW_ErrMSG, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
#End Region



#Region "メソッド定義"

    ''' <summary>
    ''' 行を追加
    ''' </summary>
    Private Function SpdAddRow() As Integer
        ' Appends one blank input row with default values and applies the new-row lock rules.
        ' Without add permission it adds nothing and still returns 0. Returns -255 on an exception
        ' or a lock failure. Columns 23 and 24 come from cboItiranJigyou's selected item, which
        ' therefore must exist.
        Dim msg As String = ""
        Dim ret As Integer = -255
        Dim typBlnk As CLS_M42_Sirsk.gtypSirsk = Nothing                                '空白セットに利用

        Try
            If m_kengenAdd = False Then
                ret = 0
                Exit Try
            End If

            With spdMaster.ActiveSheet
                .AddRows(.RowCount, 1)
                Dim row As Integer = .RowCount - 1

                'スタイルを設定
                .Cells(row, COL_DEL).StyleName = C_STYLENAME_DELCHK
                ' Every cell gets the text style first, and the numeric and right-aligned columns
                ' are overridden after. bgWorkerHyoji_RunWorkerCompleted repeats the same
                ' assignments for loaded rows.
                .Cells(row, COL_CD, row, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                .Cells(row, 61).StyleName = C_STYLENAME_INTEGER
                .Cells(row, 53).StyleName = C_STYLENAME_INTEGER
                .Cells(row, 56).StyleName = C_STYLENAME_INTEGER
                .Cells(row, 87).StyleName = C_STYLENAME_INTEGER
                .Cells(row, 91).StyleName = C_STYLENAME_INTEGER
                .Cells(row, 95).StyleName = C_STYLENAME_INTEGER
                .Cells(row, 68).StyleName = C_STYLENAME_TEXT_RIGHT
                .Cells(row, 67).StyleName = C_STYLENAME_TEXT_RIGHT


                '仕入先登録の場合の項目の初期表示を設定
                .Cells(row, 23).Text = cboItiranJigyou.SelectedItem.Tag.ToString
                .Cells(row, COL_JIGYOU_NM).Text = cboItiranJigyou.SelectedItem.Text

                '仕入先分類１は、入力をクリア
                .Cells(row, COL_SIRSK_BNR_CD).Text = ""
                .Cells(row, COL_SIRSK_BNR_NM).Text = ""

                '種別 = 販売(0)
                Dim strVal As String = 0
                ' Each option pair gets the raw value in the code column and its display name from
                ' GetValListNm. strVal is a String, so numbers assigned to it become "0", "1" and
                ' so on.
                .Cells(row, 29).Text = strVal
                .Cells(row, COL_SIRSK_SYUBETU_NM).Text = GetValListNm(MDL_M42_Main.m_listSirskSyubetu, strVal)

                '仕入先利用区分
                strVal = 1
                ' New rows default to OyaFl = 1 (used as payee), so the payee-dependent columns
                ' start editable and 35 starts locked.
                .Cells(row, 33).Text = strVal
                .Cells(row, 34).Text = GetValListNm(MDL_M42_Main.m_listSihSiyoKbn, strVal)


                '新規登録の場合は、支払先依存の項目の初期表示を設定（自分が支払先)
                .Cells(row, 36).Text = 0

                '締日 = 末日（99)※初期表示、支払先依存の項目
                .Cells(row, 40).Text = "99"

                '締形式 = リスト選択（変更・確認） ※初期表示、支払先依存の項目
                .Cells(row, COL_SIMETYPE_SELECT).Text = CreateSimeTypeString(row)

                '支払先依存の項目の初期表示を設定

                '税処理区分（本体）
                strVal = 0
                ' The closing columns above were filled before CreateSimeTypeString read them, so
                ' column 37 starts as "月締 99日締め 決済方法:".
                .Cells(row, 43).Text = strVal
                .Cells(row, COL_TAX_PROC_FL_NM).Text = GetValListNm(MDL_M42_Main.m_listTaxProcFl, strVal)

                '現掛区分
                strVal = 1
                .Cells(row, 45).Text = strVal
                .Cells(row, COL_GENKAKE_FL_NM).Text = GetValListNm(MDL_M42_Main.m_listGenkakeFl, strVal)

                '消費税端数区分
                strVal = 0
                .Cells(row, 47).Text = strVal
                .Cells(row, COL_TAX_HSU_FL_NM).Text = GetValListNm(MDL_M42_Main.m_listTaxHsuFl, strVal)

                '請求金額端数区分
                strVal = 0
                .Cells(row, 49).Text = strVal
                .Cells(row, COL_KNG_HSU_FL_NM).Text = GetValListNm(MDL_M42_Main.m_listKngHsuFL, strVal)

                '明細単価種類
                strVal = 1
                .Cells(row, 51).Text = strVal
                .Cells(row, COL_TEXT_TKA_SYURUI_NM).Text = GetValListNm(MDL_M42_Main.m_listTkaSyurui, strVal)

                '----仕入時種別価格のデフォルト=100----
                .Cells(row, COL_NUM_TKA_KAKE_RATE).Value = 100
                '----リース単価種類のデフォルト1に----
                strVal = 1
                .Cells(row, 54).Text = strVal
                .Cells(row, COL_TEXT_TKA_SYURUI_RENT_NM).Text = GetValListNm(MDL_M42_Main.m_listTkaSyuruiRent, strVal)

                '----リース時種別価格のデフォルト=100----
                .Cells(row, COL_NUM_TKA_KAKE_RATE_RENT).Value = 100

                '注文書印刷指定
                strVal = 1
                .Cells(row, 57).Text = strVal
                .Cells(row, COL_CMB_CHU_PRN_FL_NM).Text = GetValListNm(MDL_M42_Main.m_listChuPrnFl, strVal)

                '手数料負担区分
                strVal = 1
                .Cells(row, 59).Text = strVal
                .Cells(row, COL_CMB_TESUURYO_FL_NM).Text = GetValListNm(MDL_M42_Main.m_listTesuuryoFl, strVal)

                '手形サイト
                .Cells(row, COL_NUM_TEGATA_SITE).Value = 0

                '使用区分
                strVal = 1
                .Cells(row, COL_SIYOU_KBN).Text = strVal
                .Cells(row, COL_SIYOU_KBN_NM).Text = GetValListNm(MDL_M42_Main.m_listSiyoKbn, strVal)

                'FB作成区分
                strVal = 0
                .Cells(row, COL_FB_FL).Text = strVal
                .Cells(row, COL_FB_FL_NM).Text = GetValListNm(MDL_M42_Main.m_listFbFl, strVal)

                '自社口座との関係
                strVal = 2
                .Cells(row, COL_FB_TAKO_FL).Text = strVal
                .Cells(row, COL_FB_TAKO_FL_NM).Text = GetValListNm(MDL_M42_Main.m_listFbTakoFl, strVal)

                'FB手数料計算区分
                strVal = 0
                .Cells(row, COL_FB_TESURYO_FL).Text = strVal
                .Cells(row, COL_FB_TESURYO_FL_NM).Text = GetValListNm(MDL_M42_Main.m_listFbTesuryoFl, strVal)

                'FB振込方法
                strVal = 0
                .Cells(row, COL_FB_FURIHOU_FL).Text = strVal
                .Cells(row, COL_FB_FURIHOU_FL_NM).Text = GetValListNm(MDL_M42_Main.m_listFbFuriHouFl, strVal)

                'FB口座種別
                strVal = 2
                .Cells(row, COL_FB_KOZA_SYU).Text = strVal
                .Cells(row, COL_FB_KOZA_SYU_NM).Text = GetValListNm(MDL_M42_Main.m_listFbKozaSyu, strVal)

                'FB手数料
                .Cells(row, COL_FB_TESURYO).Value = 0

                '支払締切日
                .Cells(row, COL_SIME_YMD).Text = CreateSeiqSimString("", 0)

                '更新回数
                .Cells(row, COL_UPD_CNT).Text = "0"

                ' typBlnk.Initialize(True) supplies defaults that overwrite columns 43, 47 and 49
                ' set above, with their names, and fills the honorific. These later assignments
                ' are the values a new row actually starts with.
                typBlnk.Initialize(True)
                .Cells(row, COL_KEISYO_NM).Text = typBlnk.KEISYO_NM                   '敬称
                .Cells(row, 43).Text = typBlnk.TAX_PROC_FL           '税処理区分（本体）
                .Cells(row, COL_TAX_PROC_FL_NM).Text = GetValListNm(MDL_M42_Main.m_listTaxProcFl, typBlnk.TAX_PROC_FL)
                .Cells(row, 47).Text = typBlnk.TAX_HSU_FL       '消費税端数区分
                .Cells(row, COL_TAX_HSU_FL_NM).Text = GetValListNm(MDL_M42_Main.m_listTaxHsuFl, typBlnk.TAX_HSU_FL)
                .Cells(row, 49).Text = typBlnk.KNG_HSU_FL           '金額端数区分
                .Cells(row, COL_KNG_HSU_FL_NM).Text = GetValListNm(MDL_M42_Main.m_listKngHsuFL, typBlnk.KNG_HSU_FL)


                '--*-- セルのロック ----
                If SetSpdCellLock(row, row, msg) < 0 Then
                    ' A lock failure leaves msg set; the Finally block shows it and -255 is
                    ' returned.
                    Exit Try
                End If

            End With

            ret = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & _
                  st.GetMethod.ReflectedType.ToString & vbCrLf & _
                  st.GetMethod.Name

        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' 選択中のコントロールに対応する説明を表示
    ''' </summary>
    ''' <param name="PI_Row">対象行位置</param>
    ''' <param name="PI_Col">対象列位置</param>
    ''' <remarks></remarks>
    Private Sub ShowSetumei(ByVal PI_Row As Integer, ByVal PI_Col As Integer)

        ' Shows help for a grid column in lblSetumei. The detail view reuses it by passing the
        ' matching column with row 0, since PI_Row is not read. Full-width limits print as
        ' MaxLength / 2, e.g. txtNm1's 100 gives "全角50文字、半角100文字".
        Select Case PI_Col

            Case COL_DEL
                lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください"

            Case COL_CD
                lblSetumei.Text = "【ｺｰﾄﾞ】新規登録時のみ半角英数字記号" & txtCd.MaxLength & "文字まで指定できます。登録後の変更はできません"

            Case COL_NM1
                lblSetumei.Text = "【名称１】必須入力です。全角" & txtNm1.MaxLength / 2 & "文字、半角" & txtNm1.MaxLength & "文字まで指定できます"

            Case COL_NM2
                lblSetumei.Text = "【名称２】全角" & txtNm2.MaxLength / 2 & "文字、半角" & txtNm2.MaxLength & "文字まで指定できます"

            Case COL_KEISYO_NM
                lblSetumei.Text = "【敬称】全角" & txtKeisyoNm.MaxLength / 2 & "文字、半角" & txtKeisyoNm.MaxLength & "文字まで指定できます"

            Case COL_RM
                lblSetumei.Text = "【略名】必須入力です。全角" & txtRm.MaxLength / 2 & "文字、半角" & txtRm.MaxLength & "文字まで指定できます"

            Case COL_ADR1
                lblSetumei.Text = "【住所１】全角" & txtAdr1.MaxLength / 2 & "文字、半角" & txtAdr1.MaxLength & "文字まで指定できます"

            Case COL_ADR2
                lblSetumei.Text = "【住所２】全角" & txtAdr2.MaxLength / 2 & "文字、半角" & txtAdr2.MaxLength & "文字まで指定できます"

            Case COL_KM
                lblSetumei.Text = "【カナ】全角" & txtKm.MaxLength / 2 & "文字、半角" & txtKm.MaxLength & "文字まで指定できます"

            Case COL_POST_NO
                lblSetumei.Text = "【郵便番号】" & txtPostNo.MaxLength & "文字まで指定できます"

            Case COL_TELNO
                lblSetumei.Text = "【電話番号】" & txtTelno.MaxLength & "文字まで指定できます"

            Case COL_FAXNO
                lblSetumei.Text = "【FAX】" & txtFaxno.MaxLength & "文字まで指定できます"

            Case COL_MAIL
                lblSetumei.Text = "【メール】" & txtMail.MaxLength & "文字まで指定できます"

            Case COL_URL
                lblSetumei.Text = "【URL】" & txtUrl.MaxLength & "文字まで指定できます"

            Case COL_BIKOU
                lblSetumei.Text = "【備考】全角" & txtBikou.MaxLength / 2 & "文字、半角" & txtBikou.MaxLength & "文字まで指定できます"
            Case COL_BIKOU2
                lblSetumei.Text = "【備考】全角" & txtBikou2.MaxLength / 2 & "文字、半角" & txtBikou2.MaxLength & "文字まで指定できます"
            Case COL_BIKOU3
                lblSetumei.Text = "【備考】全角" & txtBikou3.MaxLength / 2 & "文字、半角" & txtBikou3.MaxLength & "文字まで指定できます"


            Case COL_SIRSK_KBN1, COL_SIRSK_KBN2, COL_SIRSK_KBN3, COL_SIRSK_KBN4, COL_SIRSK_KBN5
                lblSetumei.Text = "【仕入先区分】半角1文字を指定できます。検索に利用できます"

            Case COL_JIGYOU_NM
                lblSetumei.Text = "【事業所】事業所を指定すると検索の絞込みに利用できます。帳票によっては事業所ごとに出力・集計されます"

            Case COL_SIRSK_BNR_CD, COL_SIRSK_BNR_NM
                lblSetumei.Text = "【仕入先分類】帳票によっては仕入先分類ごとに出力・集計されます。必須項目です。"

            Case COL_EIG_TNT_CD, COL_EIG_TNT_NM
                lblSetumei.Text = "【営業担当】必須入力です。仕入先の主担当者です。帳票によってはこの担当者ごとに出力・集計されます。必須項目です。"

            Case COL_SIRSK_SYUBETU_NM
                lblSetumei.Text = "【仕入先種別】リストから選択してください。支払先依存の項目です。支払先として使用する仕入先のみ設定できます。"

            Case COL_TIKU_CD, COL_TIKU_NM
                lblSetumei.Text = "【地区】帳票によっては地区ごとに出力・集計されます"

            Case COL_SIH_SK_CD
                lblSetumei.Text = "【支払先】必須入力です。残高（買掛/前払/支払）の集計先になります。別仕入先を支払先にする場合は登録済みの仕入先コードを指定してください。"

            Case COL_SIMETYPE_SELECT
                lblSetumei.Text = "【締切形式】締切形式を選択してください。変更、確認する場合はリストの「変更、確認」を選択してください。支払先依存の項目です。支払先として使用する仕入先のみ設定できます。"

            Case COL_TAX_PROC_FL_NM
                lblSetumei.Text = "【税処理区分】リストから選択してください。支払時外税を選択した場合は現掛区分に現金は設定できません"

            Case COL_GENKAKE_FL_NM
                lblSetumei.Text = "【現掛区分】リストから選択してください。税処理区分が支払時外税の場合は現金を登録できません"

            Case COL_TAX_HSU_FL_NM
                lblSetumei.Text = "【税端数区分】消費税の端数処理方法をリストから選択してください"

            Case COL_KNG_HSU_FL_NM
                lblSetumei.Text = "【金額端数区分】金額の端数処理方法をリストから選択してください"

            Case COL_TEXT_TKA_SYURUI_NM
                lblSetumei.Text = "【販売単価種類】仕入(種別=販売)時に商品に登録されているどの単価を採用するか、リストから選択してください"

            ' The range is read from the detail box's orgMinValue and orgMaxValue, the same limits
            ' SetEditor copies into txtItiranNum.
            Case COL_NUM_TKA_KAKE_RATE
                lblSetumei.Text = "【販売単価掛率】採用単価への掛率を設定します。(種別=販売)" & _
                                  txtTkaKakeRate.orgMinValue & "～" & txtTkaKakeRate.orgMaxValue & "が指定できます"

            Case COL_TEXT_TKA_SYURUI_RENT_NM
                lblSetumei.Text = "【ﾚﾝﾀﾙ単価種類】仕入(種別=ﾚﾝﾀﾙ)時に商品に登録されているどの単価を採用するか、リストから選択してください"

            Case COL_NUM_TKA_KAKE_RATE_RENT
                lblSetumei.Text = "【ﾚﾝﾀﾙ単価掛率】採用単価への掛率を設定します。(種別=ﾚﾝﾀﾙ)" & _
                                  txtTkaKakeRateRent.orgMinValue & "～" & txtTkaKakeRateRent.orgMaxValue & "が指定できます"

            Case COL_CMB_CHU_PRN_FL_NM
                lblSetumei.Text = "【注文書種類】リストから選択してください。"

            Case COL_CMB_TESUURYO_FL_NM
                lblSetumei.Text = "【手数料負担区分】リストから選択してください。"

            Case COL_NUM_TEGATA_SITE
                lblSetumei.Text = "【手形ｻｲﾄ】" & txtTegataSite.orgMinValue & "日～" & txtTegataSite.orgMaxValue & "日が指定できます"

            Case 62, 63
                lblSetumei.Text = "【取引口座】指定した口座が支払入力で初期表示されます"

            Case 64, 65
                lblSetumei.Text = "【相殺得意先】支払入力で相殺指定時に初期表示される得意先です。支払先として使用する仕入先のみ設定できます。"

            Case COL_YAYOI_HJO
                lblSetumei.Text = "【弥生補助】弥生会計に転記する際の補助科目です。支払先依存の項目です。支払先として使用する仕入先のみ設定できます。"

            Case COL_DAIJIN_HJO
                lblSetumei.Text = "【大臣補助】大蔵大臣に転記する際の補助科目です。支払先依存の項目です。支払先として使用する仕入先のみ設定できます。"

            Case COL_BUGYO_TORISK
                lblSetumei.Text = "【奉行取引先】勘定奉行に転記する際の取引先コードです。支払先依存の項目です。支払先として使用する仕入先のみ設定できます。"

            Case COL_SIYOU_KBN, COL_SIYOU_KBN_NM
                lblSetumei.Text = "【使用区分】「仕入停止」は発注・仕入入力時に検索表示されません。「使用しない」にすると全ての伝票入力時や検索時に表示されません。"

            Case COL_FB_FL, COL_FB_FL_NM
                lblSetumei.Text = "【FB作成区分】FB作成する場合はチェックをつけます。"

            Case COL_FB_BANK_CD
                lblSetumei.Text = "【FB取引銀行番号】FB取引銀行番号を入力します。数字" & txtFbBankCd.MaxLength & "桁を指定します。"

            Case COL_FB_BANK_NM
                lblSetumei.Text = "【FB取引銀行名】FB取引銀行名を入力します。全角" & txtFbBankNm.MaxLength / 2 & "文字、半角" & txtFbBankNm.MaxLength & "文字まで指定できます。"

            Case COL_FB_BANK_KN
                ' For the kana fields the half is rounded down, so 15 / 2 = 7.5 prints as 7. The
                ' other fields use plain division, which prints whatever fraction an odd MaxLength
                ' gives.
                lblSetumei.Text = "【FB取引銀行カナ】FB取引銀行カナ名を入力します。全角" & CDec(COM07_RoundDecimal(txtFbBankkn.MaxLength / 2, 0, COM07_RoundKbn.Down, False)) & "文字、半角" & txtFbBankkn.MaxLength & "文字まで指定できます。"

            Case COL_FB_SITEN_CD
                lblSetumei.Text = "【FB取引支店番号】FB取引支店番号を入力します。数字" & txtFbSitenCd.MaxLength & "桁を指定します。"

            Case COL_FB_SITEN_NM
                lblSetumei.Text = "【FB取引支店名】FB取引支店名を入力します。全角" & txtFbSitenNm.MaxLength / 2 & "文字、半角" & txtFbSitenNm.MaxLength & "文字まで指定できます。"

            Case COL_FB_SITEN_KN
                lblSetumei.Text = "【FB取引支店カナ】FB取引支店カナ名を入力します。全角" & CDec(COM07_RoundDecimal(txtFbSitenKn.MaxLength / 2, 0, COM07_RoundKbn.Down, False)) & "文字、半角" & txtFbSitenKn.MaxLength & "文字まで指定できます。"

            Case COL_FB_KOZA_NO
                lblSetumei.Text = "【FB取引口座番号】FB取引口座番号を入力します。数字" & txtFbKozaNo.MaxLength & "桁を指定します。"

            Case COL_FB_KOZA_SYU, COL_FB_KOZA_SYU_NM
                lblSetumei.Text = "【FB取引口座種別】FB取引口座種別をリストから選択してください。"

            Case COL_FB_KOZA_KN
                lblSetumei.Text = "【FB口座名義カナ】FB口座名義カナ名を入力します。全角" & txtFbKozaKn.MaxLength / 2 & "文字、半角" & txtFbKozaKn.MaxLength & "文字まで指定できます。"

            Case COL_FB_TAKO_FL, COL_FB_TAKO_FL_NM
                lblSetumei.Text = "【自社口座との関係】仕入先のFB口座と自社口座との関係をリストから選択してください。支払手数料の算出に利用されます。"

            Case COL_FB_TESURYO_FL, COL_FB_TESURYO_FL_NM
                lblSetumei.Text = "【FB手数料計算区分】手数料負担が「先方」の場合のみ指定できます。リストから選択してください。"

            Case COL_FB_TESURYO
                lblSetumei.Text = "【FB手数料】FB手数料計算区分が「固定」の場合のみ指定できます。"

            Case COL_FB_FURIHOU_FL, COL_FB_FURIHOU_FL_NM
                lblSetumei.Text = "【FB振込方法】FB振込方法ををリストから選択してください。"

            Case COL_SIME_YMD
                lblSetumei.Text = "【最終支払締切日】最終支払締切日です"

            Case COL_CNT_RIYOU
                lblSetumei.Text = "【使用頻度】"

            Case COL_TOUROKU_PG
                lblSetumei.Text = "【登録日時】登録日時です"

            Case COL_UPD_PG
                lblSetumei.Text = "【更新日時】最終更新日時です"

            Case COL_TOUROKU_USR
                lblSetumei.Text = "【入力担当者】このデータを登録した担当者のコードです"

            Case COL_UPD_CNT
                lblSetumei.Text = "【更新回数】更新された回数です"

            Case Else
                lblSetumei.Text = ""

        End Select

    End Sub

#End Region


#Region "イベント"

    ''' <summary>
    ''' コントロールにフォーカスが移った時に入力説明を表示
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtCd_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles cboKeisyoNm.Enter,
        txtBikou.Enter, txtBikou2.Enter, txtBikou3.Enter,
        cboSiyoKbn.Enter,
         txtSirskKbn1.Enter, txtSirskKbn2.Enter, txtSirskKbn3.Enter, txtSirskKbn4.Enter, txtSirskKbn5.Enter,
         txtSirskBnrCd.Enter,
         cboSirskSyubetu.Enter,
         chkOyaFl.Enter,
         txtSihskCd.Enter,
         radSimeTuki.Enter, radSimeTudo.Enter,
         cboSimeYmd1.Enter, txtKaisyuCdTudo.Enter,
         txtKaisyuCd1.Enter, cboTaxProcFl.Enter, cboGenkakeFl.Enter, cboTaxHsuFl.Enter, cboKngHsuFl.Enter, cboTkaSyurui.Enter, txtTkaKakeRate.Enter,
         cboTkaSyuruiRent.Enter, txtTkaKakeRateRent.Enter, cboChuPrnFl.Enter, cboTesuuryoFl.Enter, txtTegataSite.Enter,
         txtKozaCd.Enter, txtSousaiTokskCd.Enter, txtYayoiHjo.Enter, txtDaijinHjo.Enter, txtBugyoTorisk.Enter,
         chkFbFl.Enter,
         txtFbBankCd.Enter, txtFbBankNm.Enter, txtFbBankkn.Enter,
         txtFbSitenCd.Enter, txtFbSitenNm.Enter, txtFbSitenKn.Enter,
         txtFbKozaNo.Enter,
         cboFbKozaSyu.Enter, txtFbKozaKn.Enter,
         cboFbTakoFl.Enter, cboFbTesuryoFl.Enter, txtFbTesuryo.Enter, cboFbFuriHouFl.Enter

        ' Maps the focused detail control to the grid column whose help it shares and calls
        ' ShowSetumei with row 0. Controls without a grid column (chkOyaFl, the closing radios,
        ' cboSimeYmd1, the settlement boxes) get their own text. The settlement boxes append the
        ' current name held in m_Rm.
        If sender Is txtCd Then
            'sql発行とかないので無制御
            ShowSetumei(0, COL_CD)

        ElseIf sender Is txtNm1 Then
            ' The name boxes write their IME reading into txtKm as katakana while they have focus.
            ShowSetumei(0, COL_NM1)
            'かな自動入力
            ImeComp.SetReadingStringOutput(txtNm1, New ReadingStringOutput(txtKm, ReadingStringOutputMode.Katakana))

        ElseIf sender Is txtNm2 Then
            ShowSetumei(0, COL_NM2)
            'かな自動入力
            ImeComp.SetReadingStringOutput(txtNm2, New ReadingStringOutput(txtKm, ReadingStringOutputMode.Katakana))

        ElseIf sender Is cboKeisyoNm Then
            ShowSetumei(0, COL_KEISYO_NM)

        ElseIf sender Is txtRm Then
            ShowSetumei(0, COL_RM)

        ElseIf sender Is txtKm Then
            ShowSetumei(0, COL_KM)

        ElseIf sender Is txtPostNo Then
            ShowSetumei(0, COL_POST_NO)

        ElseIf sender Is txtAdr1 Then
            ShowSetumei(0, COL_ADR1)

        ElseIf sender Is txtAdr2 Then
            ShowSetumei(0, COL_ADR2)

        ElseIf sender Is txtTelno Then
            ShowSetumei(0, COL_TELNO)

        ElseIf sender Is txtFaxno Then
            ShowSetumei(0, COL_FAXNO)

        ElseIf sender Is txtMail Then
            ShowSetumei(0, COL_MAIL)

        ElseIf sender Is txtUrl Then
            ShowSetumei(0, COL_URL)

        ElseIf sender Is txtBikou Then
            ShowSetumei(0, COL_BIKOU)
        ElseIf sender Is txtBikou2 Then
            ShowSetumei(0, COL_BIKOU2)
        ElseIf sender Is txtBikou3 Then
            ShowSetumei(0, COL_BIKOU3)

        ElseIf sender Is cboSiyoKbn Then
            ShowSetumei(0, COL_SIYOU_KBN)

        ElseIf sender Is txtSirskKbn1 OrElse
                sender Is txtSirskKbn2 OrElse
                sender Is txtSirskKbn3 OrElse
                sender Is txtSirskKbn4 OrElse
                sender Is txtSirskKbn5 Then
            ShowSetumei(0, COL_SIRSK_KBN1)

        ElseIf sender Is cboJigyou Then
            ShowSetumei(0, COL_JIGYOU_NM)

        ElseIf sender Is txtSirskBnrCd Then
            ShowSetumei(0, COL_SIRSK_BNR_CD)

        ElseIf sender Is txtEigTntCd Then
            ShowSetumei(0, COL_EIG_TNT_CD)

        ElseIf sender Is cboSirskSyubetu Then
            ShowSetumei(0, COL_SIRSK_SYUBETU_NM)

        ElseIf sender Is txtTikuCd Then
            ShowSetumei(0, COL_TIKU_CD)

        ElseIf sender Is chkOyaFl Then
            lblSetumei.Text = "【支払先として使用】この仕入先を支払先としても使用する場合はチェックをONにしてください。別の仕入先を支払先にする場合はその仕入先コードを右に指定して下さい。"

        ElseIf sender Is txtSihskCd Then
            ShowSetumei(0, COL_SIH_SK_CD)

        ElseIf sender Is radSimeTuki OrElse
                sender Is radSimeTudo Then
            lblSetumei.Text = "【締切形式】締切形式を選択してください。支払先依存の項目です。支払先として使用する仕入先のみ設定できます。"

        ElseIf sender Is cboSimeYmd1 Then
            lblSetumei.Text = "【締日】リストから選択してください。末日は99です。支払先依存の項目です。支払先として使用する仕入先のみ設定できます。"

        ElseIf sender Is txtKaisyuCdTudo Then
            lblSetumei.Text = "【決済方法方法】決済方法を選択してください。支払先依存の項目です。支払先として使用する仕入先のみ設定できます。[現在の設定]" & CType(sender, Ctl_GcCdBox).m_Rm

        ElseIf sender Is txtKaisyuCd1 Then
            lblSetumei.Text = "【決済方法】締めに対応する決済方法を選択してください。支払先依存の項目です。支払先として使用する仕入先のみ設定できます。[現在の設定]" & CType(sender, Ctl_GcCdBox).m_Rm

        ElseIf sender Is cboTaxProcFl Then
            ShowSetumei(0, COL_TAX_PROC_FL_NM)

        ElseIf sender Is cboGenkakeFl Then
            ShowSetumei(0, COL_GENKAKE_FL_NM)

        ElseIf sender Is cboTaxHsuFl Then
            ShowSetumei(0, COL_TAX_HSU_FL_NM)

        ElseIf sender Is cboKngHsuFl Then
            ShowSetumei(0, COL_KNG_HSU_FL_NM)

        ElseIf sender Is cboTkaSyurui Then
            ShowSetumei(0, COL_TEXT_TKA_SYURUI_NM)

        ElseIf sender Is txtTkaKakeRate Then
            ShowSetumei(0, COL_NUM_TKA_KAKE_RATE)

        ElseIf sender Is cboTkaSyuruiRent Then
            ShowSetumei(0, COL_TEXT_TKA_SYURUI_RENT_NM)

        ElseIf sender Is txtTkaKakeRateRent Then
            ShowSetumei(0, COL_NUM_TKA_KAKE_RATE_RENT)

        ElseIf sender Is cboChuPrnFl Then
            ShowSetumei(0, COL_CMB_CHU_PRN_FL_NM)

        ElseIf sender Is cboTesuuryoFl Then
            ShowSetumei(0, COL_CMB_TESUURYO_FL_NM)

        ElseIf sender Is txtTegataSite Then
            ShowSetumei(0, COL_NUM_TEGATA_SITE)

        ElseIf sender Is txtKozaCd Then
            ShowSetumei(0, 62)

        ElseIf sender Is txtSousaiTokskCd Then
            ShowSetumei(0, 64)

        ElseIf sender Is txtYayoiHjo Then
            ShowSetumei(0, COL_YAYOI_HJO)

        ElseIf sender Is txtDaijinHjo Then
            ShowSetumei(0, COL_DAIJIN_HJO)

        ElseIf sender Is txtBugyoTorisk Then
            ShowSetumei(0, COL_BUGYO_TORISK)

        ElseIf sender Is chkFbFl Then
            ShowSetumei(0, COL_FB_FL_NM)

        ElseIf sender Is txtFbBankCd Then
            ShowSetumei(0, COL_FB_BANK_CD)

        ElseIf sender Is txtFbBankNm Then
            ShowSetumei(0, COL_FB_BANK_NM)

        ElseIf sender Is txtFbBankkn Then
            ShowSetumei(0, COL_FB_BANK_KN)

        ElseIf sender Is txtFbSitenCd Then
            ShowSetumei(0, COL_FB_SITEN_CD)

        ElseIf sender Is txtFbSitenNm Then
            ShowSetumei(0, COL_FB_SITEN_NM)

        ElseIf sender Is txtFbSitenKn Then
            ShowSetumei(0, COL_FB_SITEN_KN)

        ElseIf sender Is txtFbKozaNo Then
            ShowSetumei(0, COL_FB_KOZA_NO)

        ElseIf sender Is cboFbKozaSyu Then
            ShowSetumei(0, COL_FB_KOZA_SYU_NM)

        ElseIf sender Is txtFbKozaKn Then
            ShowSetumei(0, COL_FB_KOZA_KN)

        ElseIf sender Is cboFbTakoFl Then
            ShowSetumei(0, COL_FB_TAKO_FL_NM)

        ElseIf sender Is cboFbTesuryoFl Then
            ShowSetumei(0, COL_FB_TESURYO_FL_NM)

        ElseIf sender Is txtFbTesuryo Then
            ShowSetumei(0, COL_FB_TESURYO)

        ElseIf sender Is cboFbFuriHouFl Then
            ShowSetumei(0, COL_FB_FURIHOU_FL_NM)

        Else
            lblSetumei.Text = ""

        End If

    End Sub

#End Region




    '一覧表用変数

    '一覧表の編集（コンボ）している行列

    Private Sub btnF5_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnF5.Enter, btnF6.Enter, btnF7.Enter, btnF8.Enter, _
                                                                                 btnF9.Enter, btnF10.Enter, btnF11.Enter, btnF12.Enter, _
                                                                                 btnHyoji.Enter, radSearchCd.Enter, radSearchNm.Enter, radSearchKm.Enter, cboItiranJigyou.Enter
        'フッターファンクション（処理説明）
        Select Case CType(sender, System.Windows.Forms.Control).Name
            ' Footer and search-bar help texts are keyed by control Name. F8's text follows its
            ' caption, which SubChangeMode switches between "個別表示" and "一覧表示".
            Case "btnF5" : lblSetumei.Text = "【登録】入力内容を保存します"
            Case "btnF6" : lblSetumei.Text = "【取消】入力内容を破棄して初期表示に戻ります"
            Case "btnF7" : lblSetumei.Text = ""
            Case "btnF8" : lblSetumei.Text = "【" & btnF8.Text & "】表示方法を" & btnF8.Text & "に変更します"
            Case "btnF9" : lblSetumei.Text = "【削除】表示中の仕入先を削除します"
            Case "btnF10" : lblSetumei.Text = "【印刷、出力】仕入先の印刷、エクセル出力、テキスト出力します"
            Case "btnF11" : lblSetumei.Text = "【複写】現在選択中の仕入先を新規仕入先に複写します"
            Case "btnF12" : lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"

                '一覧
            Case "cboItiranJigyou" : lblSetumei.Text = "【事業所】指定した事業所で絞り込みます"
            Case "radSearchCd" : lblSetumei.Text = "【コード】コードを指定して絞り込みます。あいまい検索します"
            Case "radSearchNm" : lblSetumei.Text = "【名称】名称を指定して絞り込みます。名称１と２をあいまい検索します"
            Case "radSearchKm" : lblSetumei.Text = "【カナ】カナを指定して絞り込みます。あいまい検索します"
            Case "txtJoken" : lblSetumei.Text = "【絞込条件】絞り込む文字を入力してください"
            Case "btnHyoji" : lblSetumei.Text = "【表示】クリックすると指定した条件で一覧表示します"

            Case Else : lblSetumei.Text = ""
        End Select
    End Sub

#Region "一覧表示"

    ''' <summary>
    ''' 一覧コンボボックスに設定する一覧を作成
    ''' </summary>
    ''' <param name="PI_Row"></param>
    ''' <param name="PI_Col"></param>
    Private Sub SetItiranCboList(ByVal PI_Row As Integer, ByVal PI_Col As Integer)

        ' Fills cboItiranCombo for the given column, preselects the item for the code stored one
        ' column left, and sets m_curRow and m_curCol. Column 24 copies cboJigyou's items. Column
        ' 37 offers the current summary (Tag "0") and "変更、確認" (Tag "1"). The other columns copy an
        ' MDL_M42_Main list, so item tags are the same values KousinSirsk expects.
        Dim wkErrMsg As String = ""

        Try

            Dim wki As Integer
            Dim wkList As List(Of MstDef.gtypValList) = Nothing    'コード（表示名, コード）　リスト

            m_curCol = PI_Col
            m_curRow = PI_Row

            '初期化
            cboItiranCombo.Items.Clear()

            Select Case m_curCol
                Case 24
                    '事業所
                    For wki = 0 To cboJigyou.Items.Count - 1
                        cboItiranCombo.AddList(cboJigyou.Items(wki).Text, cboJigyou.Items(wki).Tag)
                    Next

                Case 46
                    '原価掛区分
                    wkList = MDL_M42_Main.m_listGenkakeFl

                Case 60
                    '手数料区分
                    wkList = MDL_M42_Main.m_listTesuuryoFl

                Case 58
                    '注文書発行区分
                    wkList = MDL_M42_Main.m_listChuPrnFl

                Case 30
                    '仕入先種別
                    wkList = MDL_M42_Main.m_listSirskSyubetu

                Case 37
                    '仕入先種別（マスタがない場合）対応用
                    cboItiranCombo.AddList(spdMaster.ActiveSheet.ActiveCell.Text, "0")
                    cboItiranCombo.AddList("変更、確認", "1")

                Case 44
                    '消費税外税対象区分
                    wkList = MDL_M42_Main.m_listTaxProcFl

                Case 48
                    '税転嫁方式区分
                    wkList = MDL_M42_Main.m_listTaxHsuFl

                Case 50
                    '金額端数区分
                    wkList = MDL_M42_Main.m_listKngHsuFL

                Case 52
                    'リース車種区分
                    wkList = MDL_M42_Main.m_listTkaSyurui

                Case 55
                    'リース車種区分（レンタル）
                    wkList = MDL_M42_Main.m_listTkaSyuruiRent

                Case 34
                    '仕入計上先区分
                    wkList = MDL_M42_Main.m_listSihSiyoKbn

                Case 70
                    '仕入先使用区分(製品、商品、経費）
                    wkList = MDL_M42_Main.m_listSiyoKbn

                Case 72
                    '振込手数料負担区分
                    wkList = MDL_M42_Main.m_listFbFl

                Case 81
                    '口座種類
                    wkList = MDL_M42_Main.m_listFbKozaSyu

                Case 84
                    '振込手数料区分
                    wkList = MDL_M42_Main.m_listFbTakoFl

                Case 86
                    '消費税端数区分
                    wkList = MDL_M42_Main.m_listFbTesuryoFl

                Case 89
                    '振込振替方法区分
                    wkList = MDL_M42_Main.m_listFbFuriHouFl

            End Select

            ' Columns 24 and 37 fill their items directly and leave wkList Nothing. The
            ' preselection below then uses the cell one column left, which for 37 is the SimeType
            ' in 36.
            If wkList IsNot Nothing Then
                For wki = 0 To wkList.Count - 1
                    cboItiranCombo.AddList(wkList(wki).nm, wkList(wki).value)
                Next wki
            End If

            'コンボの選択行を設定
            FK04.FK04_GetComboSelectIndex(cboItiranCombo, spdMaster.ActiveSheet.Cells(PI_Row, PI_Col - 1).Text, True, 0, 0)

        Catch ex As Exception
            Dim objStackTrace As New diagSt.StackTrace()  '   ＳＴＡＣＫトレースオブジェクトをインスタンス化
            Dim objStackFrame As diagSt.StackFrame = objStackTrace.GetFrame(0)
            wkErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name

        Finally

            If wkErrMsg <> "" Then
                MessageBox.Show(wkErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    '一覧のセルのキーダウン
    Private Sub txtJigyouCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtItiranCd.KeyDown, txtItiranStr.KeyDown, txtItiranMstCd.KeyDown, txtItiranKm.KeyDown, txtItiranDate.KeyDown, txtItiranNum.KeyDown, txtItiranNum.KeyDownArrow, _
                                                                                                                  txtItiranBugyoTorisk.KeyDown, txtItiranBugyoHjo.KeyDown, txtItiranYayoiHjo.KeyDown, _
                                                                                                                  txtItiranDaijinHjo.KeyDown, cboItiranCombo.KeyDown, cboItiranKeisyoNm.KeyDown
        'キーダウンイベント
        FncItiranKeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' データ区分(一覧)キー制御
    ''' </summary>
    ''' <param name="keyData"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overloads Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        ' Tab inside an in-grid editor (Name starting with the nine characters "txtItiran" or
        ' "cboItiran") leaves the grid for the next control after spdMaster in tab order, instead
        ' of cycling among the hidden editors. Other keys and controls get the base handling.
        If Mid(Me.ActiveControl.Name, 1, 9) = "txtItiran" Or Mid(Me.ActiveControl.Name, 1, 9) = "cboItiran" Then
            If keyData = Keys.Tab Then
                'タブキー
                Me.SelectNextControl(spdMaster, True, True, True, True)
                Return True
            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function

    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean

        ' Grid navigation shared by the sheet and every in-grid editor. Unmodified Enter, arrow,
        ' Home and End keys commit the editor with HideEditor and open the editor on the target
        ' cell. Keys with Ctrl, Alt or Shift, and any key while a drop-down is open, are left
        ' alone. Returns e.Handled.
        Dim wki As Integer   '汎用
        Dim wkErrMsg As String = ""

        Dim wkCol As Integer
        Dim wkRow As Integer

        Try

            If CtlDef.GetCustomControlIsDroppedDown(sender) = True Then
                'ドロップダウンが表示されている場合は処理しない
                Exit Try
            End If

            Select Case e.KeyCode
                Case Keys.Enter
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        e.Handled = True

                        'エディタが表示されている場合は閉じる（対象のセルを再描画）
                        HideEditor(True)

                        '次のセルを探す
                        SpdComm.SubSearchNextCell(spdMaster.ActiveSheet, m_curRow, m_curCol, wkRow, wkCol)
                        ' Enter moves to the cell SpdComm.SubSearchNextCell picks from the current
                        ' one.
                        ShowEditor(wkRow, wkCol)
                    End If

                Case Keys.Up
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        ' Up on row 0 and Down on the last row do nothing and leave the key
                        ' unhandled.
                        If m_curRow = 0 Then Exit Try
                        e.Handled = True

                        'エディタが表示されている場合は閉じる（対象のセルを再描画）
                        HideEditor(True)

                        wkRow = m_curRow - 1
                        wkCol = m_curCol
                        ShowEditor(wkRow, wkCol)
                    End If

                Case Keys.Down
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        If m_curRow = spdMaster.ActiveSheet.RowCount - 1 Then Exit Try
                        e.Handled = True

                        'エディタが表示されている場合は閉じる（対象のセルを再描画）
                        HideEditor(True)

                        wkRow = m_curRow + 1
                        wkCol = m_curCol
                        ShowEditor(wkRow, wkCol)
                    End If

                Case Keys.Left
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        ' Left leaves the cell only when the caret is at position 0 with no
                        ' selection, so arrows still move inside text. Example: in "ABC" with the
                        ' caret after "A", Left just moves the caret.
                        If m_curCol = 0 Then Exit Try

                        'テキストボックスの場合、左端にカーソルがない場合は抜ける
                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                            With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                If .SelectionStart <> 0 Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        End If

                        '金額の場合、左端にカーソルがない場合は抜ける
                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcNumber Then
                            With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                If .SelectionStart <> 0 Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        End If

                        e.Handled = True

                        'エディタが表示されている場合は閉じる（対象のセルを再描画）
                        HideEditor(True)

                        wkRow = m_curRow
                        wkCol = m_curCol

                        '左のセルを探す
                        For wki = m_curCol - 1 To 0 Step -1
                            ' Hidden columns are skipped. Example: from column 24, Left passes
                            ' hidden 23 and lands on 22. From 2 it lands on 1, and since column 0
                            ' is hidden, Left from 1 reopens the same cell.
                            If spdMaster.ActiveSheet.Columns(wki).Visible = True Then
                                wkCol = wki
                                Exit For
                            End If
                        Next

                        ShowEditor(wkRow, wkCol)
                    End If

                Case Keys.Right
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then Exit Try

                        'テキストボックスの場合、右端にカーソルがない場合は抜ける
                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                            With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                ' Right needs the caret at the end of the text (SelectionStart =
                                ' Text.Length) with no selection.
                                If .SelectionStart <> .Text.Length Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        End If

                        '金額の場合、右端にカーソルがない場合は抜ける
                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcNumber Then
                            With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                If .SelectionStart <> .Text.Length Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        End If

                        e.Handled = True

                        'エディタが表示されている場合は閉じる（対象のセルを再描画）
                        HideEditor(True)
                        wkRow = m_curRow
                        wkCol = m_curCol

                        '右のセルを探す
                        For wki = m_curCol + 1 To spdMaster.ActiveSheet.Columns.Count - 1
                            If spdMaster.ActiveSheet.Columns(wki).Visible = True Then
                                wkCol = wki
                                Exit For
                            End If
                        Next

                        ShowEditor(wkRow, wkCol)
                    End If

                Case Keys.Home
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        If m_curCol = 0 Then Exit Try

                        'テキストボックスの場合、左端にカーソルがない場合は抜ける
                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                            With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                If .SelectionStart <> 0 Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        End If

                        '金額の場合、左端にカーソルがない場合は抜ける
                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcNumber Then
                            With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                If .SelectionStart <> 0 Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        End If

                        e.Handled = True

                        'エディタが表示されている場合は閉じる（対象のセルを再描画）
                        HideEditor(True)

                        wkRow = m_curRow
                        ' Home goes to column 1, the delete box and leftmost visible column. End
                        ' goes to 95, the last column.
                        wkCol = 1   '最左列

                        ShowEditor(wkRow, wkCol)
                    End If

                Case Keys.End
                    If e.Control = False And e.Alt = False And e.Shift = False Then
                        If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then Exit Try

                        'テキストボックスの場合、右端にカーソルがない場合は抜ける
                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                            With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                If .SelectionStart <> .Text.Length Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        End If

                        '金額の場合、右端にカーソルがない場合は抜ける
                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcNumber Then
                            With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                If .SelectionStart <> .Text.Length Or .SelectionLength <> 0 Then
                                    Exit Try
                                End If
                            End With
                        End If

                        e.Handled = True

                        'エディタが表示されている場合は閉じる（対象のセルを再描画）
                        HideEditor(True)

                        wkRow = m_curRow
                        wkCol = 95   '最右列

                        ShowEditor(wkRow, wkCol)
                    End If

            End Select

        Catch ex As Exception
            Dim objStackTrace As New diagSt.StackTrace()  '   ＳＴＡＣＫトレースオブジェクトをインスタンス化
            Dim objStackFrame As diagSt.StackFrame = objStackTrace.GetFrame(0)
            wkErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name

        Finally

            If wkErrMsg <> "" Then
                MessageBox.Show(wkErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return e.Handled

    End Function


    '参照ボタンがクリックされたときの処理
    Private Sub txtItiranMstCd_SansyoSelected(ByRef sender As Object, ByVal Cd As String) Handles txtItiranMstCd.SansyoSelected
        '選択された行の名称を一覧に表示する

        With spdMaster.ActiveSheet
            ' When a lookup dialog returns a code, the name goes at once into the neighbouring
            ' name column (28, 26, 32 or 63), so the row shows it before the editor is committed.
            Select Case m_curCol
                Case 27     '代表項目連動コード(据置)
                    .Cells(m_curRow, 28).Text = txtItiranMstCd.m_Rm

                Case 25     '代表仕入先連動コード(委託)
                    .Cells(m_curRow, 26).Text = txtItiranMstCd.m_Rm

                Case 31     '消費税率
                    .Cells(m_curRow, 32).Text = txtItiranMstCd.m_Rm

                Case 62     '立替払仕入先コード
                    .Cells(m_curRow, 63).Text = txtItiranMstCd.m_Nm1

                Case 64     '受入部門
                    .Cells(m_curRow, 64).Text = txtItiranMstCd.m_Rm

            End Select

        End With

    End Sub

    ''' <summary>
    ''' 一覧を表示
    ''' </summary>
    ''' <returns> = 0 : 正常終了 
    '''           = -1 : キャンセル</returns>
    ''' <remarks></remarks>
    Private Function FncShowItiran() As Integer

        ' Starts a list search. While F5 is enabled the user must agree to discard edits; "No"
        ' reopens the editor on the active cell. The form is disabled, the grid emptied and
        ' bgWorkerHyoji started; its completion handler re-enables the form. Returns 0 once the
        ' worker is started, not when data arrives, and -255 when cancelled or failed.
        Dim wkErrMsg As String = ""
        Dim wkRC As Integer = -255
        Dim wkCount As Integer   '件数

        Try

            If btnF5.Enabled = True Then
                If MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                    'エディタを再表示する
                    ShowEditor(spdMaster.ActiveSheet.ActiveRowIndex, spdMaster.ActiveSheet.ActiveColumnIndex)
                    Exit Try
                End If
            End If

            'オペレーションログ
            FK01.FK01_WriteOpeLog("一覧表示", "事業所: " & cboItiranJigyou.Text)

            'エディタが表示されている場合は閉じる（対象のセルを再描画）
            HideEditor(True)

            lblSetumei.Text = ""

            '一覧画面表示
            Me.Enabled = False
            ' With the form disabled, the search cannot be started again while bgWorkerHyoji runs.
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor


            Ani_ProgressRev1.StartDsp()   'プログレスバー表示

            spdMaster.ActiveSheet.RowCount = 0

            lblCurrentName.Text = ""


            Me.bgWorkerHyoji.RunWorkerAsync()   'データ抽出、一覧表示　実行

            wkRC = 0

        Catch ex As Exception
            Dim objStackTrace As New diagSt.StackTrace()  '   ＳＴＡＣＫトレースオブジェクトをインスタンス化
            Dim objStackFrame As diagSt.StackFrame = objStackTrace.GetFrame(0)
            wkErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Ani_ProgressRev1.EndDsp()   'プログレスバー非表示
        Finally

            If wkErrMsg <> "" Then
                MessageBox.Show(wkErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                '一覧画面の初期化・ファンクションキー制御
                SubChangeMode(MyMode.InitErr)
            End If
        End Try

        Return wkRC
    End Function

    ''' <summary>
    ''' Builds the search conditions in m_clsSirsk.m_Joken from the filter controls and loads
    ''' matching suppliers into m_sirskData with GetSirsk. e.Result carries GetSirsk's code, or -255
    ''' after an exception. A negative result makes the completion handler leave the grid empty with
    ''' no input row.
    ''' </summary>
    Private Sub bgWorkerHyoji_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork
        '一覧表示 においてDBの検索を行う
        Dim wkErrMsg As String = ""

        Try

            e.Result = -255

            Dim wkRC As Integer = -255

            With MDL_M42_Main.m_clsSirsk.m_Joken

                .Initialize()

                ' Filter boxes are combined as bit flags. Closing type uses 1 for monthly and 4
                ' for per-transaction; tax processing uses 1, 2, 4, 8 and 16 for the five boxes.
                ' Example: monthly plus the Soto and Uti boxes gives SimeType = 1 and TaxProcKbn =
                ' 6.
                If chkFindSimeTuki.Checked = True Then .SimeType += 1
                If chkFindSimeTudo.Checked = True Then .SimeType += 4

                If chkFindTaxProcIkkatu.Checked = True Then .TaxProcKbn += 1
                If chkFindTaxProcSoto.Checked = True Then .TaxProcKbn += 2
                If chkFindTaxProcUti.Checked = True Then .TaxProcKbn += 4
                If chkFindTaxProcGyoSoto.Checked = True Then .TaxProcKbn += 8
                If chkFindTaxProcNasi.Checked = True Then .TaxProcKbn += 16

                .SihskCd = txtFindSihskCd.Text
                .SimeYmd1 = txtFindSimebi.Text
                .Adr_Like = txtFindAdr.Text.Trim
                .SirskBnrCd = txtFindSirskBnrCd.Text
                .EigTntCd = txtFindEigTntCd.Text

                '事業所コード
                If CType(cboItiranJigyou.SelectedItem.Tag, String).Trim <> "" Then
                    .JigyouCd = CType(cboItiranJigyou.SelectedItem.Tag, String)
                End If

                txtJoken.Text = Trim(txtJoken.Text)
                ' The free-text condition goes into exactly one of Cd_Like, Km_Like or Nm_Like,
                ' chosen by the search radio buttons, with name as the fallback.
                If txtJoken.Text <> "" Then
                    If radSearchCd.Checked = True Then
                        .Cd_Like = txtJoken.Text  'コード
                    ElseIf radSearchKm.Checked = True Then
                        .Km_Like = txtJoken.Text  'カナ
                    Else
                        .Nm_Like = txtJoken.Text  '名称
                    End If
                End If
            End With

            wkRC = MDL_M42_Main.m_clsSirsk.GetSirsk(m_sirskData, wkErrMsg)

            e.Result = wkRC     '結果


        Catch ex As Exception
            Dim objStackTrace As New diagSt.StackTrace()  '   ＳＴＡＣＫトレースオブジェクトをインスタンス化
            Dim objStackFrame As diagSt.StackFrame = objStackTrace.GetFrame(0)
            wkErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name


        Finally

            If wkErrMsg <> "" Then
                MessageBox.Show(wkErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try


    End Sub

    '一覧表示実行中
    Private Sub bgWorkerHyoji_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged

    End Sub

#End Region



    ''' <summary>
    ''' Fills the grid from m_sirskData on the UI thread. Row i holds m_sirskData(i), an alignment
    ''' FncErrCheckItiran relies on when it compares FB fees with the loaded values. It then locks
    ''' the rows, adds the blank input row, opens cell (0, 1) and sets ItiranInit. Finally
    ''' re-enables the form and hides the progress bar even after an early exit.
    ''' </summary>
    Private Sub bgWorkerHyoji_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted
        Dim errMsg As String = ""
        Dim hdlFrm As IntPtr
        Dim sprSheet As SheetView
        Dim i As Integer

        Try
            'DBアクセス中にエラーが発生した場合
            If CInt(e.Result) < 0 Then
                SubChangeMode(MyMode.InitErr)
                hdlFrm = Me.Handle
                FK01.FK01_FncToTopGamenEx(hdlFrm, errMsg)
                Exit Try
            End If

            sprSheet = spdMaster.ActiveSheet
            With sprSheet
                .RowCount = m_sirskData.Count

                ' Styles are assigned to whole column ranges before the values, as SpdAddRow does
                ' for a single row.
                If .RowCount <> 0 Then
                    '削除レコードの表示を設定する.
                    .Cells(0, 1, .RowCount - 1, 1).StyleName = C_STYLENAME_DELCHK
                    .Cells(0, 2, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                    .Cells(0, 61, .RowCount - 1, 61).StyleName = C_STYLENAME_INTEGER
                    .Cells(0, 53, .RowCount - 1, 53).StyleName = C_STYLENAME_INTEGER
                    .Cells(0, 56, .RowCount - 1, 56).StyleName = C_STYLENAME_INTEGER
                    .Cells(0, 87, .RowCount - 1, 87).StyleName = C_STYLENAME_INTEGER
                    .Cells(0, 91, .RowCount - 1, 91).StyleName = C_STYLENAME_INTEGER
                    .Cells(0, 95, .RowCount - 1, 95).StyleName = C_STYLENAME_INTEGER
                    .Cells(0, 68, .RowCount - 1, 68).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(0, 67, .RowCount - 1, 67).StyleName = C_STYLENAME_TEXT_RIGHT

                    For i = 0 To m_sirskData.Count - 1
                        .Cells(i, 2).Text = Trim(m_sirskData(i).CD)
                        .Cells(i, 3).Text = Trim(m_sirskData(i).NM1)
                        .Cells(i, 4).Text = Trim(m_sirskData(i).NM2)
                        .Cells(i, 5).Text = Trim(m_sirskData(i).KEISYO_NM)
                        .Cells(i, 6).Text = Trim(m_sirskData(i).RM)
                        .Cells(i, 7).Text = Trim(m_sirskData(i).KM)
                        .Cells(i, 8).Text = Trim(m_sirskData(i).POST_NO)
                        .Cells(i, 9).Text = Trim(m_sirskData(i).ADR1)
                        .Cells(i, 10).Text = Trim(m_sirskData(i).ADR2)
                        .Cells(i, 11).Text = Trim(m_sirskData(i).TELNO)
                        .Cells(i, 12).Text = Trim(m_sirskData(i).FAXNO)
                        .Cells(i, 13).Text = Trim(m_sirskData(i).MAIL)
                        .Cells(i, 14).Text = Trim(m_sirskData(i).URL)
                        .Cells(i, 15).Text = Trim(m_sirskData(i).BIKOU)
                        .Cells(i, 16).Text = Trim(m_sirskData(i).BIKOU2)
                        .Cells(i, 17).Text = Trim(m_sirskData(i).BIKOU3)
                        '仕入先区分(1-5)
                        .Cells(i, 18).Text = Trim(m_sirskData(i).SIRSK_KBN1)
                        .Cells(i, 19).Text = Trim(m_sirskData(i).SIRSK_KBN2)
                        .Cells(i, 20).Text = Trim(m_sirskData(i).SIRSK_KBN3)
                        .Cells(i, 21).Text = Trim(m_sirskData(i).SIRSK_KBN4)
                        .Cells(i, 22).Text = Trim(m_sirskData(i).SIRSK_KBN5)
                        ' 事業区分(23-24)
                        .Cells(i, 23).Text = Trim(m_sirskData(i).JIGYOU_CD)
                        .Cells(i, 24).Text = Trim(m_sirskData(i).JIGYOU_RM)
                        .Cells(i, 25).Text = Trim(m_sirskData(i).SIRSK_BNR_CD)
                        .Cells(i, 26).Text = Trim(m_sirskData(i).SIRSK_BNR_NM)
                        '営業担当区分(27-28)
                        .Cells(i, 27).Text = Trim(m_sirskData(i).EIG_TNT_CD)
                        .Cells(i, 28).Text = Trim(m_sirskData(i).EIG_TNT_RM)
                        '仕入先種別(29-30)
                        .Cells(i, 29).Text = m_sirskData(i).SIRSK_SYUBETU
                        .Cells(i, 30).Text = MstDef.GetValListNm(MDL_M42_Main.m_listSirskSyubetu, m_sirskData(i).SIRSK_SYUBETU)
                        .Cells(i, 31).Text = Trim(m_sirskData(i).TIKU_CD)
                        .Cells(i, 32).Text = Trim(m_sirskData(i).TIKU_NM)
                        ' 親子情報(33-34)
                        .Cells(i, 33).Text = m_sirskData(i).OYA_FL
                        .Cells(i, 34).Text = MstDef.GetValListNm(MDL_M42_Main.m_listSihSiyoKbn, m_sirskData(i).OYA_FL)
                        '支払先(35)
                        .Cells(i, 35).Text = Trim(m_sirskData(i).SIHSK_CD)
                        '締め日(36)
                        .Cells(i, 36).Value = m_sirskData(i).SIME_TYPE
                        '回収月(38-39)
                        .Cells(i, 38).Text = m_sirskData(i).KAISYU_CD_TUDO.Trim()
                        .Cells(i, 39).Text = m_sirskData(i).KAISYU_NM_TUDO.Trim()
                        '回収日(40)
                        .Cells(i, 40).Value = m_sirskData(i).SIME_YMD1
                        '回収サイトコード(41-42)
                        .Cells(i, 41).Text = m_sirskData(i).KAISYU_CD1.Trim()
                        .Cells(i, 42).Text = m_sirskData(i).KAISYU_NM1.Trim()

                        ' Column 37 is built only after 36 and 38 to 42 are filled, because
                        ' CreateSimeTypeString reads those cells of row i.
                        .Cells(i, 37).Text = CreateSimeTypeString(i)

                        '税処理区分(43-44)
                        .Cells(i, 43).Text = m_sirskData(i).TAX_PROC_FL
                        .Cells(i, 44).Text = MstDef.GetValListNm(MDL_M42_Main.m_listTaxProcFl, m_sirskData(i).TAX_PROC_FL)
                        '原価掛け(45-46)
                        .Cells(i, 45).Text = m_sirskData(i).GENKAKE_FL
                        .Cells(i, 46).Text = MstDef.GetValListNm(MDL_M42_Main.m_listGenkakeFl, m_sirskData(i).GENKAKE_FL)
                        '税端数区分(47-48)
                        .Cells(i, 47).Text = m_sirskData(i).TAX_HSU_FL
                        .Cells(i, 48).Text = MstDef.GetValListNm(MDL_M42_Main.m_listTaxHsuFl, m_sirskData(i).TAX_HSU_FL)
                        '金額端数区分(49-50)
                        .Cells(i, 49).Text = m_sirskData(i).KNG_HSU_FL
                        .Cells(i, 50).Text = MstDef.GetValListNm(MDL_M42_Main.m_listKngHsuFL, m_sirskData(i).KNG_HSU_FL)
                        '単価種類(51-53)
                        .Cells(i, 51).Text = m_sirskData(i).TKA_SYURUI
                        .Cells(i, 52).Text = MstDef.GetValListNm(MDL_M42_Main.m_listTkaSyurui, m_sirskData(i).TKA_SYURUI)
                        .Cells(i, 53).Value = m_sirskData(i).TKA_KAKE_RATE
                        .Cells(i, 54).Text = m_sirskData(i).TKA_SYURUI_RENT
                        .Cells(i, 55).Text = MstDef.GetValListNm(MDL_M42_Main.m_listTkaSyuruiRent, m_sirskData(i).TKA_SYURUI_RENT)
                        .Cells(i, 56).Value = m_sirskData(i).TKA_KAKE_RATE_RENT
                        '注釈印字区分(57-58)
                        .Cells(i, 57).Text = m_sirskData(i).CHU_PRN_FL
                        .Cells(i, 58).Text = MstDef.GetValListNm(MDL_M42_Main.m_listChuPrnFl, m_sirskData(i).CHU_PRN_FL)
                        '手数料区分(59-60)
                        .Cells(i, 59).Text = m_sirskData(i).TESUURYO_FL
                        .Cells(i, 60).Text = MstDef.GetValListNm(MDL_M42_Main.m_listTesuuryoFl, m_sirskData(i).TESUURYO_FL)
                        .Cells(i, 61).Value = m_sirskData(i).TEGATA_SITE
                        '支払系情報'
                        .Cells(i, 62).Text = Trim(m_sirskData(i).KOZA_CD)
                        .Cells(i, 63).Text = Trim(m_sirskData(i).KOZA_NM)
                        .Cells(i, 64).Text = Trim(m_sirskData(i).SOUSAI_TOKSK_CD)
                        .Cells(i, 65).Text = Trim(m_sirskData(i).SOUSAI_TOKSK_RM)

                        .Cells(i, 66).Text = m_sirskData(i).YAYOI_HJO
                        .Cells(i, 68).Text = Trim(m_sirskData(i).BUGYO_TORISK)
                        .Cells(i, 67).Text = m_sirskData(i).DAIJIN_HJO

                        .Cells(i, 69).Text = m_sirskData(i).SIYO_KBN
                        .Cells(i, 70).Text = MstDef.GetValListNm(MDL_M42_Main.m_listSiyoKbn, m_sirskData(i).SIYO_KBN)

                        .Cells(i, 71).Text = m_sirskData(i).FB_FL
                        .Cells(i, 72).Text = MstDef.GetValListNm(MDL_M42_Main.m_listFbFl, m_sirskData(i).FB_FL)
                        .Cells(i, 73).Text = Trim(m_sirskData(i).FB_BANK_CD)
                        .Cells(i, 74).Text = Trim(m_sirskData(i).FB_BANK_NM)
                        .Cells(i, 75).Text = Trim(m_sirskData(i).FB_BANK_KN)
                        .Cells(i, 76).Text = Trim(m_sirskData(i).FB_SITEN_CD)
                        .Cells(i, 77).Text = Trim(m_sirskData(i).FB_SITEN_NM)
                        .Cells(i, 78).Text = Trim(m_sirskData(i).FB_SITEN_KN)
                        .Cells(i, 79).Text = Trim(m_sirskData(i).FB_KOZA_NO)
                        .Cells(i, 80).Text = m_sirskData(i).FB_KOZA_SYU
                        .Cells(i, 81).Text = MstDef.GetValListNm(MDL_M42_Main.m_listFbKozaSyu, m_sirskData(i).FB_KOZA_SYU)
                        .Cells(i, 82).Text = Trim(m_sirskData(i).FB_KOZA_KN)

                        .Cells(i, 83).Text = m_sirskData(i).FB_TAKO_FL
                        .Cells(i, 84).Text = MstDef.GetValListNm(MDL_M42_Main.m_listFbTakoFl, m_sirskData(i).FB_TAKO_FL)

                        .Cells(i, 85).Text = m_sirskData(i).FB_TESURYO_FL
                        .Cells(i, 86).Text = MstDef.GetValListNm(MDL_M42_Main.m_listFbTesuryoFl, m_sirskData(i).FB_TESURYO_FL)
                        ' The fee goes in as a string value; KousinSirsk reads it back with CDec.
                        .Cells(i, 87).Value = CStr(m_sirskData(i).FB_TESURYO)

                        .Cells(i, 88).Text = m_sirskData(i).FB_FURI_HOU_FL
                        .Cells(i, 89).Text = MstDef.GetValListNm(MDL_M42_Main.m_listFbFuriHouFl, m_sirskData(i).FB_FURI_HOU_FL)

                        .Cells(i, 90).Text = CreateSeiqSimString(m_sirskData(i).SHA_SIM_YMD, m_sirskData(i).SHA_FL)
                        .Cells(i, 91).Text = m_sirskData(i).HINDO
                        .Cells(i, 92).Text = m_sirskData(i).TRK_YMD
                        .Cells(i, 93).Text = m_sirskData(i).MNT_YMD
                        .Cells(i, 94).Text = m_sirskData(i).INPMAN
                        .Cells(i, 95).Value = m_sirskData(i).CNTER
                    Next

                    ' All loaded rows are locked in one call. SetSpdCellLock decides new versus
                    ' saved from row 0's column 92, which holds TRK_YMD here.
                    If SetSpdCellLock(0, .RowCount - 1, errMsg) < 0 Then Exit Try
                End If
            End With
            ' The blank input row goes after the loaded rows, so its index equals
            ' m_sirskData.Count.
            If SpdAddRow() < 0 Then Exit Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            With spdMaster.ActiveSheet
                SetCurrentName(.ActiveRowIndex)
            End With
            ' Same double SetActiveCell as ShowItiranPanel: first bring row 0 to the top, then
            ' settle on column 1.
            spdMaster.ActiveSheet.SetActiveCell(0, 4)

            spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
            spdMaster.ActiveSheet.SetActiveCell(0, 1)
            spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            ShowEditor(0, 1)
            ShowSetumei(0, 1)

            SubChangeMode(MyMode.ItiranInit)

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            errMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Save (F5). Commits the open editor and validates the current view. If that passes, it starts
    ''' bgWorkerKousin, whose completion handler re-enables the form and redisplays. blnBgWorkerRun
    ''' stops the Finally block from re-enabling the form while the worker owns it.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
        Dim errMsg As String = ""
        Dim blnBgWorkerRun As Boolean = False

        Try
            HideEditor(True)
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            Select Case m_curTaisyo
                Case enmTaisyo.Itiran
                    If FncErrCheckItiran() < 0 Then Exit Try
                Case enmTaisyo.Kobetu
                    If FncErrCheckKobetu() < 0 Then Exit Try
            End Select

            blnBgWorkerRun = True
            bgWorkerKousin.RunWorkerAsync()

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            errMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If blnBgWorkerRun = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Cancel (F6). With unsaved edits the user must confirm. The list is then cleared to a single
    ''' blank row, or the detail view is reset by KobetuInitContorl; nothing is reloaded from the
    ''' database.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()
        Dim errMsg As String = ""

        Try
            Select Case m_curTaisyo
                Case enmTaisyo.Itiran
                    HideEditor(True)
                    If btnF5.Enabled = True Then
                        If MessageBox.Show("表示内容を破棄してよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                            If m_curRow < 0 Then
                                ShowEditor(0, 2)
                            Else
                                ShowEditor(m_curRow, m_curCol)
                            End If
                            Exit Try
                        End If
                    End If

                    '一覧をクリア
                    spdMaster.ActiveSheet.RowCount = 0

                    SpdAddRow()

                    ' The two SetActiveCell calls position the view before ShowEditor opens the
                    ' delete column of row 0.
                    spdMaster.ActiveSheet.SetActiveCell(0, spdMaster.ActiveSheet.FrozenColumnCount + 1)
                    spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                    spdMaster.ActiveSheet.SetActiveCell(0, 1)
                    spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                    ShowEditor(0, 1)

                    lblSetumei.Text = ""
                    lblCurrentName.Text = ""
                    txtJoken.Text = ""

                    Me.ActiveControl = txtJoken
                    SubChangeMode(MyMode.ItiranInit)

                Case enmTaisyo.Kobetu
                    If btnF5.Enabled = True Then
                        If MessageBox.Show("表示内容を破棄してよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                            Me.ActiveControl = txtNm1
                            Exit Try
                        End If
                    End If

                    KobetuInitContorl()
                    Me.ActiveControl = txtCd
                    SubChangeMode(MyMode.KobetuInit)
            End Select

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            errMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' F7 has no function on this screen; the override exists because the base class declares it
    ''' overridable.
    ''' </summary>
    Protected Overrides Sub SubF7Syori()
        '再利用しないが、virtualでバインドされているため定義
    End Sub

    ''' <summary>
    ''' Switches views (F8). From the list, the detail view opens on the code in column 2 of
    ''' m_curRow, or empty when no row is current. From the detail view, the list view opens empty.
    ''' Unsaved edits must be confirmed first; on "No" focus returns to where the user was.
    ''' </summary>
    Protected Overrides Sub SubF8Syori()
        Dim errMsg As String = ""
        Dim ksrId As String

        Try
            If btnF5.Enabled = True Then
                If MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    Select Case m_curTaisyo
                        Case enmTaisyo.Itiran
                            ShowEditor(spdMaster.ActiveSheet.ActiveRowIndex, spdMaster.ActiveSheet.ActiveColumnIndex)
                        Case enmTaisyo.Kobetu
                            If txtCd.ReadOnly = False Then
                                Me.ActiveControl = txtCd
                            Else
                                Me.ActiveControl = txtNm1
                            End If
                    End Select
                    Exit Try
                End If
            End If

            If m_curTaisyo = enmTaisyo.Itiran Then
                HideEditor(True)

                If spdMaster.ActiveSheet.RowCount > m_curRow And m_curRow >= 0 Then
                    ksrId = SpdComm.GetCellValue_String(spdMaster.ActiveSheet, m_curRow, 2)
                    ShowKobetuPanel(ksrId)
                Else
                    ShowKobetuPanel("")
                End If
            Else
                ShowItiranPanel()
            End If

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            errMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the displayed detail record after confirmation. It passes True as FncDelete's second
    ''' argument, where SirskWriteList passes False inside its own transaction. On success the
    ''' detail view is reset.
    ''' </summary>
    Protected Overrides Sub SubF9Syori()
        Dim errMsg As String = ""
        Dim flt_dataAllDelete As Boolean = True

        Try
            If MessageBox.Show("表示中の仕入先を削除してもよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                Me.ActiveControl = txtNm1
                Exit Try
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '操作ログ出力
            FK01.FK01_WriteOpeLog("削除", "仕入先コード: " & txtCd.Text)

            ' On failure errMsg holds FncDelete's message and the view is left as it is.
            If MDL_M42_Main.m_clsSirsk.FncDelete(txtCd.Text, flt_dataAllDelete, errMsg) < 0 Then Exit Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ShowKobetuPanel("")

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            errMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Opens the output dialog FRM_M42_002 modally, marking F10 as in use while it is open.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        Dim p_frmM04_002 As New FRM_M42_002

        SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.InUse)
        p_frmM04_002.ShowDialog(Me)
        p_frmM04_002.Dispose()
        SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, FRM_COM01_001.SyoriBtnState.CanUse)
    End Sub

    ''' <summary>
    ''' Copy (F11). In the list, columns 2 to 70 of the active row go into the trailing blank row,
    ''' which keeps its empty column 92 and the defaults from 71 on, so it stays a new row. The copy
    ''' includes the code, so FncErrCheckItiran reports a duplicate until it is changed. In the
    ''' detail view, FRM_M42_004 asks for a new code and OK switches to "新規", keeping every other
    ''' field.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()
        Dim errMsg As String = ""
        Dim intNewRow As Integer
        Dim intActRow As Integer
        Dim i As Integer
        Dim frmM42_004 As FRM_M42_004 = Nothing

        Try
            Select Case m_curTaisyo
                Case enmTaisyo.Itiran
                    With spdMaster.ActiveSheet
                        ' Copying while the blank row is active does nothing.
                        If .ActiveRowIndex = .RowCount - 1 Then Exit Try

                        HideEditor(True)

                        intNewRow = .RowCount - 1
                        intActRow = .ActiveRowIndex
                        ' Values are copied cell by cell, including the code in 2 and the payee
                        ' code in 35.
                        For i = 2 To 70
                            .Cells(intNewRow, i).Value = .Cells(intActRow, i).Value
                        Next

                        ' The copy is locked as a new row and a fresh blank row is appended
                        ' beneath it.
                        If SetSpdCellLock(intNewRow, intNewRow, errMsg) < 0 Then Exit Try
                        If SpdAddRow() < 0 Then Exit Try
                        .RowHeader.Rows(intNewRow).BackColor = FK01.gcolorChangeRow

                        spdMaster.ActiveSheet.SetActiveCell(intNewRow, 6)
                        spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                        spdMaster.ActiveSheet.SetActiveCell(intNewRow, 1)
                        spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                        ShowEditor(intNewRow, 2)
                        ShowSetumei(intNewRow, 2)
                    End With

                    SubChangeMode(MyMode.ItiranChanged)

                Case enmTaisyo.Kobetu
                    frmM42_004 = New FRM_M42_004
                    frmM42_004.txtNewSirskCd.Text = txtCd.Text

                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.InUse)

                    If frmM42_004.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                        frmM42_004.Dispose()
                        frmM42_004 = Nothing

                        SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.CanUse)
                        Exit Try
                    End If

                    lblMode.Text = "新規"
                    lblMode.BackColor = FK01.gcolorModeNew
                    txtCd.Text = frmM42_004.txtNewSirskCd.Text
                    lblMntYmd.Text = ""
                    lblInpman.Text = ""
                    lblCnter.Text = "0回"

                    frmM42_004.Dispose()
                    frmM42_004 = Nothing

                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, FRM_COM01_001.SyoriBtnState.CanUse)

                    Me.ActiveControl = txtNm1

                    SubChangeMode(MyMode.KobetuAdd)
            End Select

        Catch ex As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            errMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Disposes the dialog when an exception skipped the disposals above.
            If frmM42_004 IsNot Nothing Then
                frmM42_004.Dispose()
                frmM42_004 = Nothing
            End If
        End Try

    End Sub



#Region "入力チェック一覧"
    Private Function FncErrCheckItiran() As Integer
        ' Validates every grid row except the trailing blank one before saving, stopping at the
        ' first error. New rows not ticked for deletion get code checks; saved rows flagged
        ' changed and not ticked get payee-use and fee checks; both then share field checks.
        ' Deleted and unchanged saved rows are skipped. Returns 0, or -255, including when the
        ' user answers No to a fee or accounting-code question.
        Dim strErrItem As String = ""
        Dim lngErrRow As Integer = -1
        Dim lngErrCol As Integer = -1
        Dim sheetObj As SheetView
        Dim wkRow As Integer
        Dim wkErrFL As Boolean
        Dim wkEnterDataFL As Boolean
        Dim wkTargetFL As Boolean
        Dim wkTestCodeList As List(Of String) = New List(Of String)
        Dim wkCls As CLS_M42_Sirsk = New CLS_M42_Sirsk(FK01.gcnnMain)

        '弥生補助コード・大臣補助コード・奉行取引先コードが同じ時のチェック
        Dim wkHjoList1 As List(Of hjoCheck) = New List(Of hjoCheck)

        Const C_RTN_OK As Integer = 0
        Const C_RTN_NG As Integer = -99
        Dim wkRtn As Integer
        Dim wkRtn2 As Integer = -255

        Try
            sheetObj = spdMaster.ActiveSheet
            For wkRow = 0 To sheetObj.RowCount - 2
                wkEnterDataFL = False
                wkTargetFL = False
                If sheetObj.Cells(wkRow, m_trkCol).Text = "" Then
                    If Not CType(sheetObj.Cells(wkRow, m_delCol).Value, Boolean) Then
                        wkEnterDataFL = True
                        If sheetObj.Cells(wkRow, m_cdCol).Text = "" Then
                            strErrItem = "仕入先ｺｰﾄﾞを入力して下さい。"
                            lngErrRow = wkRow
                            lngErrCol = m_cdCol
                            Exit Try
                        End If
                        ' GetOneSirsk returns 0 when the code exists and a negative value on
                        ' error; any other value means not found (txtCd_Validated treats 15 that
                        ' way). So 0 here is the duplicate case.
                        wkRtn = wkCls.GetOneSirsk(sheetObj.Cells(wkRow, m_cdCol).Text, strErrItem, MstDef.defFindSiyoKbn.All)
                        If wkRtn < C_RTN_OK Then
                            Exit Try
                        End If
                        If wkRtn = C_RTN_OK Then
                            strErrItem = "指定されたｺｰﾄﾞは既に登録されています。" & vbNewLine & _
                                         "同じｺｰﾄﾞで登録する事は出来ません。" & vbNewLine & vbNewLine & _
                                         "画面に同じｺｰﾄﾞの仕入先が表示されていない場合は条件に一致しないか、他の端末で登録された可能性があります。" & vbNewLine & _
                                         "一度、画面を閉じてから再度開いてください。"
                            lngErrRow = wkRow
                            lngErrCol = m_cdCol
                            Exit Try
                        End If
                        'コードチェック（1スタート）
                        wkRtn = m_clsSirsk.CheckCd_Lower(sheetObj.Cells(wkRow, m_cdCol).Text, strErrItem)
                        ' CheckCd_Lower returns -100 when the code differs from a stored one only
                        ' in letter case. Other negative results end the check with the message it
                        ' set.
                        If wkRtn < C_RTN_OK Then
                            If wkRtn = -100 Then
                                strErrItem = "大文字・小文字違いの同じコードが登録済みのため、このコードは登録できません"
                                lngErrRow = wkRow
                                lngErrCol = m_cdCol
                            End If
                            Exit Try
                        End If

                        ' Codes already checked in this pass are compared case-insensitively, so
                        ' "ab01" on one row and "AB01" on a later row stop at the later row.
                        For wkCtr As Integer = 0 To wkTestCodeList.Count - 1
                            If wkTestCodeList.Item(wkCtr).Trim.ToLower = sheetObj.Cells(wkRow, m_cdCol).Text.ToLower Then
                                strErrItem = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されています。" & vbNewLine & _
                                             "同じｺｰﾄﾞで登録する事は出来ません。"
                                lngErrRow = wkRow
                                lngErrCol = m_cdCol
                                Exit Try
                            End If

                        Next

                        wkTestCodeList.Add(sheetObj.Cells(wkRow, m_cdCol).Text)

                        ' Accounting codes are collected for the in-grid duplicate search only
                        ' when m_canUseYayoi, m_canUseBugyo or m_canUseBugyo_i is set. The code
                        ' comes from 66 with m_canUseYayoi, 67 with m_canUseDaijin, otherwise 68.
                        If m_canUseYayoi Or m_canUseBugyo Or m_canUseBugyo_i Then
                            '奉行取引先や弥生連携を利用する場合、同じ補助コードが存在するかチェックする
                            Dim wkHjoData As hjoCheck = New hjoCheck
                            If m_canUseYayoi Then
                                wkHjoData.hjoCd = sheetObj.Cells(wkRow, 66).Text
                            ElseIf m_canUseDaijin Then
                                wkHjoData.hjoCd = sheetObj.Cells(wkRow, 67).Text
                            Else
                                wkHjoData.hjoCd = sheetObj.Cells(wkRow, 68).Text
                            End If
                            wkHjoData.rowIdx = wkRow
                            wkHjoList1.Add(wkHjoData)
                        End If
                    End If
                Else
                    If Not CType(sheetObj.Cells(wkRow, m_delCol).Value, Boolean) Then
                        If CType(sheetObj.Cells(wkRow, m_chgCol).Value, Integer) = 1 Then

                            wkEnterDataFL = True
                            ' Changing a saved row to "not a payee" is refused while another
                            ' supplier uses it as its payee. FncCheckOyaSiyo returns -100 together
                            ' with that supplier's name.
                            If CType(sheetObj.Cells(wkRow, 33).Value, Integer) = 0 Then
                                Dim wkSiharSirskName As String = ""
                                wkRtn = m_clsSirsk.FncCheckOyaSiyo(sheetObj.Cells(wkRow, 2).Text, wkSiharSirskName, strErrItem)
                                If wkRtn < C_RTN_OK Then
                                    If wkRtn = -100 Then
                                        strErrItem = "この仕入先は" & vbNewLine & wkSiharSirskName & vbNewLine & "で支払先に指定されています" & vbNewLine & _
                                                     "他の仕入先から支払先に指定されている場合は支払先として「使用しない」にはできません"
                                        lngErrRow = wkRow
                                        lngErrCol = m_cdCol
                                    End If
                                    Exit Try
                                End If
                            End If

                            '振込手数料チェック
                            If CType(sheetObj.Cells(wkRow, 87).Value, Decimal) <> m_sirskData.Item(wkRow).FB_TESURYO OrElse
                               CType(sheetObj.Cells(wkRow, 83).Value, Decimal) <> m_sirskData.Item(wkRow).FB_TAKO_FL Then
                                ' A saved row's index equals its m_sirskData index, since loaded
                                ' rows keep their order. A changed fee (87) or TakoFl (83) only
                                ' warns that existing payment slips are not recalculated; "No"
                                ' stops the check without a message.
                                If System.Windows.Forms.MessageBox.Show("既に作成済みの支払伝票の振込手数料は再計算されません。" & vbCrLf & "必要に応じて支払伝票を修正してください。" & vbCrLf & "このまま続行してもよろしいですか？", "仕入先登録", _
                                        MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                                    ActiveControl = txtFbTesuryo
                                    Exit Try
                                End If
                            End If

                            If m_canUseYayoi Or m_canUseBugyo Or m_canUseBugyo_i Then
                                '奉行取引先や弥生連携を利用する場合、同じ補助コードが存在するかチェックする
                                Dim wkHjoData As hjoCheck = New hjoCheck
                                If m_canUseYayoi Then
                                    wkHjoData.hjoCd = sheetObj.Cells(wkRow, 66).Text
                                ElseIf m_canUseDaijin Then
                                    wkHjoData.hjoCd = sheetObj.Cells(wkRow, 67).Text
                                Else
                                    wkHjoData.hjoCd = sheetObj.Cells(wkRow, 68).Text
                                End If
                                wkHjoData.rowIdx = wkRow
                                wkHjoList1.Add(wkHjoData)
                            End If
                        End If
                    End If
                End If

                ' Checks shared by new and changed rows, in the order their messages appear.
                If wkEnterDataFL Or wkTargetFL Then
                    If sheetObj.Cells(wkRow, m_nmCol).Text = "" Then
                        strErrItem = "仕入先名を入力して下さい。"
                        lngErrRow = wkRow
                        lngErrCol = m_nmCol
                        Exit Try
                    End If

                    If sheetObj.Cells(wkRow, m_rmCol).Text = "" Then
                        strErrItem = "仕入先略名を入力して下さい。"
                        lngErrRow = wkRow
                        lngErrCol = m_rmCol
                        Exit Try
                    End If

                    If sheetObj.Cells(wkRow, 27).Text = "" Then
                        strErrItem = "営業担当者を入力して下さい。"
                        lngErrRow = wkRow
                        lngErrCol = 27
                        Exit Try
                    End If

                    ' A payee row's column 35 is forced to its own code before saving. A non-payee
                    ' row needs a payee code that differs from its own.
                    If CType(sheetObj.Cells(wkRow, 33).Value, Integer) = 1 Then
                        sheetObj.Cells(wkRow, 35).Text = sheetObj.Cells(wkRow, 2).Text
                    Else
                        If sheetObj.Cells(wkRow, 35).Text = "" Then
                            strErrItem = "支払先を指定してください。"
                            lngErrRow = wkRow
                            lngErrCol = 35
                            Exit Try
                        End If
                        If sheetObj.Cells(wkRow, 2).Text = sheetObj.Cells(wkRow, 35).Text Then
                            strErrItem = "支払先として使用する場合は「支払先として使用」で「使用する」を選択してください" & vbNewLine & _
                                         "別の仕入先を支払先にする場合は別コードの仕入先を支払先に指定してください"
                            lngErrRow = wkRow
                            lngErrCol = 34
                            Exit Try
                        End If
                    End If


                    ' SimeType (36) = 2 with tax type 0 is refused, and tax type 0 with GenkakeFl
                    ' (45) = 2 is refused. The editor opens on the visible name column of the
                    ' offending field.
                    If CType(sheetObj.Cells(wkRow, 36).Value, Integer) = 2 And CType(sheetObj.Cells(wkRow, 43).Value, Integer) = 0 Then
                        strErrItem = "都度支払の場合、税処理区分で支払時外税は選択できません"
                        lngErrRow = wkRow
                        lngErrCol = 44
                        Exit Try
                    End If

                    If CType(sheetObj.Cells(wkRow, 43).Value, Integer) = 0 And CType(sheetObj.Cells(wkRow, 45).Value, Integer) = 2 Then
                        strErrItem = "税処理区分が支払時一括の場合、現掛区分に現金は設定できません"
                        lngErrRow = wkRow
                        lngErrCol = 46
                        Exit Try
                    End If

                    ' The remaining checks apply to payee rows only. SimeType 0 needs a settlement
                    ' code in 41, accounting codes are checked for duplicates per flag, and FB
                    ' data needs bank, branch and account fields, with kana accepted by
                    ' Com06_IsZenginString.
                    If CType(sheetObj.Cells(wkRow, 33).Value, Integer) = 1 Then
                        '仕訳自動払いが「支払」の時は支払方法を必須とする
                        If CType(sheetObj.Cells(wkRow, 36).Value, Integer) = 0 And sheetObj.Cells(wkRow, 41).Text = "" Then
                            strErrItem = "決済方法を指定してください"
                            lngErrRow = wkRow
                            lngErrCol = 37
                            Exit Try
                        End If
                        If m_canUseYayoi And Trim(sheetObj.Cells(wkRow, 66).Text) <> "" Then
                            '弥生会計の補助コードと重複していないか確認
                            wkRtn = ErrCheckItiranYayoiHjo(wkRow, wkHjoList1)
                            If wkRtn < C_RTN_OK Then
                                Exit Try
                            End If
                        End If

                        If m_canUseBugyo_i And Trim(sheetObj.Cells(wkRow, 68).Text) <> "" Then
                            '奉行取引先コードと重複していないか確認
                            wkRtn = ErrCheckItiranBugyoTorisk(wkRow, wkHjoList1)
                            If wkRtn < C_RTN_OK Then
                                Exit Try
                            End If
                        End If

                        If m_canUseDaijin And Trim(sheetObj.Cells(wkRow, 67).Text) <> "" Then
                            '大臣補助コードと重複していないか確認
                            wkRtn = ErrCheckItiranDaijinHjo(wkRow, wkHjoList1)
                            If wkRtn < C_RTN_OK Then
                                Exit Try
                            End If
                        End If

                        'FBデータ作成　する場合　支払情報が空白での保存を不可に
                        If CType(sheetObj.Cells(wkRow, 71).Value, Integer) = 1 Then
                            'FB取引銀行番号
                            If sheetObj.Cells(wkRow, 73).Text = "" Then
                                strErrItem = "FBデータを作成する場合は" & vbNewLine & _
                                             "FB取引銀行番号を指定してください"
                                lngErrRow = wkRow
                                lngErrCol = 73
                                Exit Try
                            End If
                            'FB振込銀行カナ
                            If sheetObj.Cells(wkRow, 75).Text = "" Then
                                strErrItem = "FBデータを作成する場合は" & vbNewLine & _
                                             "FB銀行カナを指定してください"
                                lngErrRow = wkRow
                                lngErrCol = 75
                                Exit Try
                            Else
                                '全銀ﾌｫｰﾏｯﾄの対応文字チェック
                                If Com06_IsZenginString(sheetObj.Cells(wkRow, 75).Text) = False Then
                                    strErrItem = "FB銀行カナに全銀ﾌｫｰﾏｯﾄで許可されていない文字が含まれています"
                                    lngErrRow = wkRow
                                    lngErrCol = 75
                                    Exit Try
                                End If
                            End If
                            'FB振込支店番号
                            If sheetObj.Cells(wkRow, 76).Text = "" Then
                                strErrItem = "FBデータを作成する場合は" & vbNewLine & _
                                             "FB銀行支店番号を指定してください"
                                lngErrRow = wkRow
                                lngErrCol = 76
                                Exit Try
                            End If
                            'FB振込支店カナ
                            If sheetObj.Cells(wkRow, 78).Text = "" Then
                                strErrItem = "FBデータを作成する場合は" & vbNewLine & _
                                             "FB銀行支店カナを指定してください"
                                lngErrRow = wkRow
                                lngErrCol = 78
                                Exit Try
                            Else
                                '全銀ﾌｫｰﾏｯﾄの対応文字チェック
                                If Com06_IsZenginString(sheetObj.Cells(wkRow, 78).Text) = False Then
                                    strErrItem = "FB銀行支店カナに全銀ﾌｫｰﾏｯﾄで許可されていない文字が含まれています"
                                    lngErrRow = wkRow
                                    lngErrCol = 78
                                    Exit Try
                                End If
                            End If
                            'FB振込先口座番号
                            If sheetObj.Cells(wkRow, 79).Text = "" Then
                                strErrItem = "FBデータを作成する場合は" & vbNewLine & _
                                             "FB口座番号を指定してください"
                                lngErrRow = wkRow
                                lngErrCol = 79
                                Exit Try
                            End If
                            '振込先口座名義
                            If sheetObj.Cells(wkRow, 82).Text = "" Then
                                strErrItem = "FBデータを作成する場合は" & vbNewLine & _
                                             "FB口座名義カナを指定してください"
                                lngErrRow = wkRow
                                lngErrCol = 82
                                Exit Try
                            Else
                                If Com06_IsZenginString(sheetObj.Cells(wkRow, 82).Text) = False Then
                                    strErrItem = "FB口座名義カナに全銀ﾌｫｰﾏｯﾄで許可されていない文字が含まれています"
                                    lngErrRow = wkRow
                                    lngErrCol = 82
                                    Exit Try
                                End If
                            End If
                        End If
                    End If
                End If

            Next
            sheetObj = Nothing

            wkRtn2 = C_RTN_OK

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace()).GetFrame(0)
            strErrItem = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod().Name

        Finally
            ' When the failing cell is known, the form is re-enabled and the editor opened on that
            ' cell before the message. strErrItem is then cleared so the message is not shown
            ' twice.
            If lngErrRow <> -1 And lngErrCol <> -1 Then
                Me.Enabled = True
                Me.ActiveControl = spdMaster
                ShowEditor(lngErrRow, lngErrCol)
                If strErrItem <> "" Then
                    MessageBox.Show(strErrItem, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strErrItem = ""
                End If
            End If
            If strErrItem <> "" Then
                MessageBox.Show(strErrItem, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return wkRtn2

    End Function

    '取引する際の補助コードが重複していないかチェック
    Private Function ErrCheckItiranYayoiHjo(ByVal PI_RowIdx As Integer, ByRef PI_HjoList As List(Of hjoCheck)) As Integer
        ' Duplicate check for one row's column 66 code. FncCheckYayoiHjo returning -100 means
        ' another saved supplier uses it; otherwise the grid list is searched with FindSameHjoIdx.
        ' Either hit opens the editor on the cell and asks: Yes continues with the form disabled
        ' again for the rest of the save, No returns -255. Returns 0 when there is no duplicate or
        ' it is accepted.
        Dim wkErrMsg As String = ""
        Dim wkRtn As Integer

        Dim wkSirskNmRk As String = ""
        Dim wkSameHjoRowIdx As Integer
        Const C_RTN_OK As Integer = 0
        Const C_RTN_NG As Integer = -99
        Dim wkRtn2 As Integer = -255

        Try
            Dim shtMeisai As SheetView
            shtMeisai = spdMaster.ActiveSheet
            m_targetHjo = New hjoCheck
            m_targetHjo.hjoCd = shtMeisai.Cells(PI_RowIdx, 66).Text
            m_targetHjo.rowIdx = PI_RowIdx


            wkRtn = m_clsSirsk.FncCheckYayoiHjo(shtMeisai.Cells(PI_RowIdx, m_cdCol).Text, m_targetHjo.hjoCd, wkSirskNmRk, wkErrMsg)

            If wkRtn = -100 Then
                Me.Enabled = True
                Me.ActiveControl = spdMaster
                ShowEditor(PI_RowIdx, 66)
                If MessageBox.Show("弥生補助「" & m_targetHjo.hjoCd & "」は他の仕入先「" & wkSirskNmRk & "」で既に使用されていますがよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    Exit Try
                End If
                HideEditor(True)
                Me.Enabled = False
            ElseIf wkRtn < C_RTN_OK Then
                Exit Try
            Else
                ' FindIndex returns the first entry of another row with the same code. Example:
                ' rows 3 and 7 both hold "A100"; checking row 7 finds row 3's entry and names it
                ' by the code and short name in columns 2 and 6.
                wkSameHjoRowIdx = PI_HjoList.FindIndex(AddressOf FindSameHjoIdx)
                If wkSameHjoRowIdx <> -1 Then
                    wkSirskNmRk = shtMeisai.Cells(PI_HjoList.Item(wkSameHjoRowIdx).rowIdx, 2).Text & " " & shtMeisai.Cells(PI_HjoList.Item(wkSameHjoRowIdx).rowIdx, 6).Text
                    Me.Enabled = True
                    Me.ActiveControl = spdMaster
                    ShowEditor(PI_RowIdx, 66)

                    If MessageBox.Show("弥生補助「" & m_targetHjo.hjoCd & "」は他の仕入先「" & wkSirskNmRk & "」で既に使用されていますがよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                        Exit Try
                    End If
                    HideEditor(True)
                    Me.Enabled = False
                End If
            End If
            shtMeisai = Nothing

            wkRtn2 = C_RTN_OK
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace()).GetFrame(0)
            wkErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod().Name

        Finally
            If wkErrMsg <> "" Then
                MessageBox.Show(wkErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return wkRtn2

    End Function

    '大臣補助コードが重複していないかチェック
    Private Function ErrCheckItiranDaijinHjo(ByVal PI_RowIdx As Integer, ByRef PI_HjoList As List(Of hjoCheck)) As Integer
        ' Same as ErrCheckItiranYayoiHjo for column 67, using FncCheckDaijinHjo.
        Dim wkErrMsg As String = ""
        Dim wkRtn As Integer

        Const C_RTN_OK As Integer = 0
        Const C_RTN_NG As Integer = -99

        Dim wkSirskNmRk As String = ""
        Dim wkSameHjoRowIdx As Integer
        Dim wkRtn2 As Integer = -255
        Try
            Dim shtMeisai As SheetView
            shtMeisai = spdMaster.ActiveSheet
            m_targetHjo = New hjoCheck
            m_targetHjo.hjoCd = shtMeisai.Cells(PI_RowIdx, 67).Text
            m_targetHjo.rowIdx = PI_RowIdx

            wkRtn = m_clsSirsk.FncCheckDaijinHjo(shtMeisai.Cells(PI_RowIdx, m_cdCol).Text, m_targetHjo.hjoCd, wkSirskNmRk, wkErrMsg)

            If wkRtn = -100 Then
                Me.Enabled = True
                Me.ActiveControl = spdMaster
                ShowEditor(PI_RowIdx, 67)
                If MessageBox.Show("大臣補助「" & m_targetHjo.hjoCd & "」は他の仕入先「" & wkSirskNmRk & "」で既に使用されていますがよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    Exit Try
                End If
                HideEditor(True)
                Me.Enabled = False
            ElseIf wkRtn < C_RTN_OK Then
                Exit Try
            Else
                wkSameHjoRowIdx = PI_HjoList.FindIndex(AddressOf FindSameHjoIdx)
                If wkSameHjoRowIdx <> -1 Then
                    wkSirskNmRk = shtMeisai.Cells(PI_HjoList.Item(wkSameHjoRowIdx).rowIdx, 2).Text & " " & shtMeisai.Cells(PI_HjoList.Item(wkSameHjoRowIdx).rowIdx, 6).Text
                    Me.Enabled = True
                    Me.ActiveControl = spdMaster
                    ShowEditor(PI_RowIdx, 67)
                    If MessageBox.Show("大臣補助「" & m_targetHjo.hjoCd & "」は他の仕入先「" & wkSirskNmRk & "」で既に使用されていますがよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                        Exit Try
                    End If
                    HideEditor(True)
                    Me.Enabled = False
                End If
            End If

            shtMeisai = Nothing

            wkRtn2 = C_RTN_OK
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace()).GetFrame(0)
            wkErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod().Name

        Finally
            If wkErrMsg <> "" Then
                MessageBox.Show(wkErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return wkRtn2

    End Function

    ''' <summary>
    ''' Predicate for List.FindIndex: matches an entry from a different row whose code equals
    ''' m_targetHjo.hjoCd. The comparison is exact, so codes differing in padding or letter case do
    ''' not match.
    ''' </summary>
    Private Function FindSameHjoIdx(ByVal item As hjoCheck) As Boolean
        Return (item.rowIdx <> m_targetHjo.rowIdx) And (item.hjoCd = m_targetHjo.hjoCd)
    End Function

    ''' <summary>
    ''' Same pattern as ErrCheckItiranYayoiHjo for column 68, using FncCheckBugyoTorisk.
    ''' </summary>
    Private Function ErrCheckItiranBugyoTorisk(ByVal PI_RowIdx As Integer, ByRef PI_HjoList As List(Of hjoCheck)) As Integer
        Dim wkErrMsg As String = ""
        Dim wkRtn As Integer

        Const C_RTN_OK As Integer = 0
        Const C_RTN_NG As Integer = -99

        Dim wkSirskNmRk As String = ""
        Dim wkSameHjoRowIdx As Integer
        Dim wkRtn2 As Integer = -255
        Try
            Dim shtMeisai As SheetView
            shtMeisai = spdMaster.ActiveSheet
            m_targetHjo = New hjoCheck
            m_targetHjo.hjoCd = shtMeisai.Cells(PI_RowIdx, 68).Text
            m_targetHjo.rowIdx = PI_RowIdx

            wkRtn = m_clsSirsk.FncCheckBugyoTorisk(shtMeisai.Cells(PI_RowIdx, m_cdCol).Text, m_targetHjo.hjoCd, wkSirskNmRk, wkErrMsg)

            If wkRtn = -100 Then
                Me.Enabled = True
                Me.ActiveControl = spdMaster
                ShowEditor(PI_RowIdx, 68)
                If MessageBox.Show("奉行取引先「" & m_targetHjo.hjoCd & "」は他の仕入先「" & wkSirskNmRk & "」で既に使用されていますがよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    Exit Try
                End If
                HideEditor(True)
                Me.Enabled = False
            ElseIf wkRtn < C_RTN_OK Then
                Exit Try
            Else
                wkSameHjoRowIdx = PI_HjoList.FindIndex(AddressOf FindSameHjoIdx)
                If wkSameHjoRowIdx <> -1 Then
                    wkSirskNmRk = shtMeisai.Cells(PI_HjoList.Item(wkSameHjoRowIdx).rowIdx, 2).Text & " " & shtMeisai.Cells(PI_HjoList.Item(wkSameHjoRowIdx).rowIdx, 6).Text
                    Me.Enabled = True
                    Me.ActiveControl = spdMaster
                    ShowEditor(PI_RowIdx, 68)
                    If MessageBox.Show("奉行取引先「" & m_targetHjo.hjoCd & "」は他の仕入先「" & wkSirskNmRk & "」で既に使用されていますがよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                        Exit Try
                    End If
                    HideEditor(True)
                    Me.Enabled = False
                End If
            End If

            shtMeisai = Nothing

            wkRtn2 = C_RTN_OK
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace()).GetFrame(0)
            wkErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetMethod().ReflectedType.ToString & vbNewLine & st.GetMethod().Name

        Finally
            If wkErrMsg <> "" Then
                MessageBox.Show(wkErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return wkRtn2

    End Function
#End Region




#Region "メンバー変数(コントロール定義)"
#End Region

#Region " エラーチェック "
    Private Function FncErrCheckKobetu() As Integer

        ' Validates the detail form before saving and returns 0 or -255 through the function name.
        ' New records ("新規") get existence and letter-case checks on txtCd. Edited records ("修正")
        ' get the payee-use check when the payee box is being unticked, and a warning when the FB
        ' fee changed. Both then check required fields, payee and tax combinations, and, for
        ' payees, settlement, accounting codes and FB fields.
        Dim strErrMsg As String = ""
        Dim intResult As Integer     'FncDatChk、UpdateDBのreturnした値
        Dim clsMst As CLS_M42_Sirsk
        clsMst = New CLS_M42_Sirsk(FK01.gcnnMain)

        FncErrCheckKobetu = -255

        Try

            If lblMode.Text = "新規" Then
                ' A result of 0 means the code exists, so a new record with it is refused.
                intResult = clsMst.GetOneSirsk(txtCd.Text, strErrMsg, MstDef.defFindSiyoKbn.All)
                If intResult < 0 Then
                    Exit Try
                ElseIf intResult = 0 Then
                    strErrMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCr & vbLf & "同じｺｰﾄﾞで登録する事は出来ません。" & vbCr & vbLf & vbCr & vbLf & "画面に同じｺｰﾄﾞの仕入先が表示されていない場合は他の端末で登録された可能性があります。" & vbCr & vbLf & "一度、画面を閉じてから再度開いてください。"
                    ActiveControl = txtCd
                    Exit Try
                Else
                    intResult = m_clsSirsk.CheckCd_Lower(txtCd.Text, strErrMsg)
                    If intResult < 0 Then
                        If intResult = -100 Then '大文字・小文字違い重複
                            strErrMsg = "大文字・小文字違いの同じコードが登録済みのため、このコードは登録できません"
                            ActiveControl = txtCd
                        End If
                        Exit Try
                    End If
                End If
            ElseIf lblMode.Text = "修正" Then
                ' m_clsSirsk.myData holds the record loaded by txtCd_Validated, so the stored
                ' OyaFl is compared with the checkbox.
                If chkOyaFl.Checked = False And m_clsSirsk.myData.OYA_FL = FKDef.genmOyaFl.Oya Then
                    Dim strShiyouTkSrk As String = ""
                    intResult = m_clsSirsk.FncCheckOyaSiyo(txtCd.Text, strShiyouTkSrk, strErrMsg)
                    If intResult < 0 Then
                        If intResult = -100 Then
                            strErrMsg = "この仕入先は" & vbNewLine &
                                strShiyouTkSrk & vbNewLine &
                                "で支払先に指定されています" & vbNewLine &
                                "他の仕入先から支払先に指定されている場合は支払先として「使用しない」にはできません"
                            ActiveControl = chkOyaFl
                        End If
                        Exit Try
                    End If
                End If

                ' Only the fee is compared here; the grid check also compares FB_TAKO_FL.
                If txtFbTesuryo.Value <> m_clsSirsk.myData.FB_TESURYO Then
                    If MessageBox.Show(
                            "既に作成済みの支払伝票の振込手数料は再計算されません。" & vbCrLf &
                            "必要に応じて支払伝票を修正してください。" & vbCrLf &
                            "このまま続行してもよろしいですか？",
                            "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                        ActiveControl = txtFbTesuryo
                        Exit Try
                    End If
                End If
            End If


            If Trim(txtNm1.Text) = "" Then
                strErrMsg = "仕入先名を入力して下さい。"
                ActiveControl = txtNm1
                Exit Try
            End If

            If Trim(txtRm.Text) = "" Then
                strErrMsg = "仕入先略名を入力して下さい。"
                ActiveControl = txtRm
                Exit Try
            End If

            If txtEigTntCd.Text = "" Then
                strErrMsg = "営業担当者を入力して下さい。"
                ActiveControl = txtEigTntCd
                Exit Try
            End If

            '親仕入先なら支払先は自分自身
            If chkOyaFl.Checked Then
                ' A payee's payee code is its own code.
                txtSihskCd.Text = txtCd.Text
            Else
                If txtSihskCd.Text = "" Then
                    strErrMsg = "支払先を指定してください。"
                    ActiveControl = txtSihskCd
                    Exit Try
                End If
                If txtCd.Text = txtSihskCd.Text Then
                    strErrMsg = "この仕入先を支払先として使用する場合は「" & chkOyaFl.Text & "」をチェックONしてください" & vbCrLf & "別の仕入先を支払先にする場合は別コードの仕入先を支払先に指定してください"
                    ActiveControl = chkOyaFl
                    Exit Try
                End If
            End If

            ' The option value is read from SelectedItem.Tag. As in the grid check,
            ' per-transaction closing with tax type 0, and tax type 0 with GenkakeFl 2, are
            ' refused.
            If radSimeTudo.Checked And CType(cboTaxProcFl.SelectedItem.Tag, Integer) = 0 Then
                strErrMsg = "都度支払の場合、税処理区分で支払時外税は選択できません"
                ActiveControl = cboTaxProcFl
                Exit Try
            End If

            If CType(cboTaxProcFl.SelectedItem.Tag, Integer) = 0 And CType(cboGenkakeFl.SelectedItem.Tag, Integer) = 2 Then
                '支払時一括の場合、現金掛区分に現金は指定できない
                strErrMsg = "税処理区分が支払時一括の場合、現掛区分に現金は設定できません"
                ActiveControl = cboGenkakeFl
                Exit Try
            End If

            '親支払先の場合
            If chkOyaFl.Checked Then
                ' Monthly closing needs txtKaisyuCd1 and per-transaction closing needs
                ' txtKaisyuCdTudo, the box radSimeTuki_CheckedChanged leaves editable in each
                ' case.
                If radSimeTuki.Checked Then
                    '月１回払いの場合、回収方法１必須
                    If radSimeTuki.Checked And txtKaisyuCd1.Text = "" Then
                        strErrMsg = "決済方法を指定してください"
                        ActiveControl = txtKaisyuCd1
                        Exit Try
                    End If
                Else
                    '都度払いは回収方法２必須
                    If txtKaisyuCdTudo.Text = "" Then
                        strErrMsg = "決済方法を指定してください"
                        ActiveControl = txtKaisyuCdTudo
                        Exit Try
                    End If
                End If

                Dim strDataNM As String = ""
                ' Each accounting-code check runs only when its flag is set and the box is not
                ' blank. -100 means another supplier uses the code and the user decides; any other
                ' negative result stops.
                If m_canUseYayoi And Trim(txtYayoiHjo.Text) <> "" Then
                    intResult = m_clsSirsk.FncCheckYayoiHjo(txtCd.Text, txtYayoiHjo.Text, strDataNM, strErrMsg)
                    If intResult = -100 Then
                        If MessageBox.Show("弥生補助「" & txtYayoiHjo.Text & "」は他の仕入先「" & strDataNM & "」で既に使用されていますがよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then
                            ActiveControl = txtYayoiHjo
                            Exit Try
                        End If
                    ElseIf intResult < 0 Then
                        Exit Try
                    End If
                End If
                If m_canUseBugyo_i And Trim(txtBugyoTorisk.Text) <> "" Then
                    intResult = m_clsSirsk.FncCheckBugyoTorisk(txtCd.Text, txtBugyoTorisk.Text, strDataNM, strErrMsg)
                    If intResult = -100 Then
                        If MessageBox.Show("奉行取引先「" & txtBugyoTorisk.Text & "」は他の仕入先「" & strDataNM & "」で既に使用されていますがよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then
                            ActiveControl = txtBugyoTorisk
                            Exit Try
                        End If
                    ElseIf intResult < 0 Then
                        Exit Try
                    End If
                End If
                If m_canUseDaijin And Trim(txtDaijinHjo.Text) <> "" Then
                    intResult = m_clsSirsk.FncCheckDaijinHjo(txtCd.Text, txtDaijinHjo.Text, strDataNM, strErrMsg)
                    If intResult = -100 Then
                        If MessageBox.Show("大臣補助「" & txtDaijinHjo.Text & "」は他の仕入先「" & strDataNM & "」で既に使用されていますがよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then
                            ActiveControl = txtDaijinHjo
                            Exit Try
                        End If
                    ElseIf intResult < 0 Then
                        Exit Try
                    End If
                End If

                'FB関連チェック
                If chkFbFl.Checked Then
                    ' FB fields are trimmed before the blank test and before the
                    ' Com06_IsZenginString character check.
                    If txtFbBankCd.Text.Trim = "" Then
                        strErrMsg = "FBデータを作成する場合は" & _
                            vbNewLine & "FB取引銀行番号を指定してください"
                        ActiveControl = txtFbBankCd
                        Exit Try
                    End If
                    If txtFbBankkn.Text.Trim = "" Then
                        strErrMsg = "FBデータを作成する場合は" & _
                            vbNewLine & "FB銀行カナを指定してください"
                        ActiveControl = txtFbBankkn
                        Exit Try
                    End If
                    If Com06_IsZenginString(txtFbBankkn.Text.Trim) = False Then
                        strErrMsg = "FB銀行カナに全銀ﾌｫｰﾏｯﾄで許可されていない文字が含まれています"
                        ActiveControl = txtFbBankkn
                        Exit Try
                    End If
                    If txtFbSitenCd.Text.Trim = "" Then
                        strErrMsg = "FBデータを作成する場合は" & _
                            vbNewLine & "FB銀行支店番号を指定してください"
                        ActiveControl = txtFbSitenCd
                        Exit Try
                    End If
                    If txtFbSitenKn.Text.Trim = "" Then
                        strErrMsg = "FBデータを作成する場合は" & _
                            vbNewLine & "FB銀行支店カナを指定してください"
                        ActiveControl = txtFbSitenKn
                        Exit Try
                    End If
                    If Com06_IsZenginString(txtFbSitenKn.Text.Trim) = False Then
                        strErrMsg = "FB銀行支店カナに全銀ﾌｫｰﾏｯﾄで許可されていない文字が含まれています"
                        ActiveControl = txtFbSitenKn
                        Exit Try
                    End If
                    If txtFbKozaNo.Text.Trim = "" Then
                        strErrMsg = "FBデータを作成する場合は" & _
                            vbNewLine & "FB口座番号を指定してください"
                        ActiveControl = txtFbKozaNo
                        Exit Try
                    End If
                    If txtFbKozaKn.Text.Trim = "" Then
                        strErrMsg = "FBデータを作成する場合は" & _
                            vbNewLine & "FB口座名義カナを指定してください"
                        ActiveControl = txtFbKozaKn
                        Exit Try
                    End If
                    If Com06_IsZenginString(txtFbKozaKn.Text.Trim) = False Then
                        strErrMsg = "FB口座名義カナに全銀ﾌｫｰﾏｯﾄで許可されていない文字が含まれています"
                        ActiveControl = txtFbKozaKn
                        Exit Try
                    End If

                End If
            End If


            FncErrCheckKobetu = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                st.GetMethod.ReflectedType.ToString & vbCrLf &
                st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                Me.Enabled = True
                MessageBox.Show(strErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function
#End Region




    ''' <summary>
    ''' 登録情報更新処理
    ''' </summary>
    Private Function KousinSirsk() As Integer

        ' Builds the list of records to write from the current view and hands it to
        ' SirskWriteList. It is called from bgWorkerKousin_DoWork. Returns C_NORMAL on success,
        ' -255 otherwise.
        Dim strErrMsg As String = ""
        Dim i As Integer

        ''登録データリスト
        Dim listWritedata As New List(Of CLS_M42_Sirsk.gtypSirsk)
        ''登録データ
        Dim WkWritedata As New CLS_M42_Sirsk.gtypSirsk

        Dim s As Integer = -255
        Try
            Select Case m_curTaisyo
                Case enmTaisyo.Itiran
                    With spdMaster.ActiveSheet

                        For i = 0 To .RowCount - 2
                            '初期化
                            WkWritedata.Initialize()

                            ''更新種別無なら次レコードへ
                            If .Cells(i, m_trkCol).Text = "" Then
                                ' Action per grid row: new and not ticked is Add, saved and ticked
                                ' is Del, and saved with change flag 1 is Upd. A new ticked row or
                                ' a saved unchanged row gets no action here. A ticked delete wins
                                ' over the change flag, and only rows whose KousinSiji is not Skip
                                ' are written.
                                If Not CBool(.Cells(i, m_delCol).Value) Then
                                    WkWritedata.KousinSiji = MstDef.defKousin.Add
                                End If
                            ElseIf CBool(.Cells(i, m_delCol).Value) Then
                                WkWritedata.KousinSiji = MstDef.defKousin.Del
                            ElseIf CInt(.Cells(i, m_chgCol).Value) = 1 Then     '変更フラグがONなら
                                WkWritedata.KousinSiji = MstDef.defKousin.Upd
                            End If

                            If WkWritedata.KousinSiji <> MstDef.defKousin.Skip Then   'KousinSijiなし以外

                                ''設定
                                WkWritedata.CD = .Cells(i, 2).Text
                                ' Deletes carry only the code; adds and updates carry every field.
                                ' Option values are read from the hidden code columns, e.g. 43 for
                                ' TAX_PROC_FL, never from the name columns.
                                If WkWritedata.KousinSiji = MstDef.defKousin.Add _
                                Or WkWritedata.KousinSiji = MstDef.defKousin.Upd Then
                                    WkWritedata.NM1 = .Cells(i, 3).Text
                                    WkWritedata.NM2 = .Cells(i, 4).Text
                                    WkWritedata.KEISYO_NM = .Cells(i, 5).Text
                                    WkWritedata.RM = .Cells(i, 6).Text
                                    WkWritedata.KM = .Cells(i, 7).Text
                                    WkWritedata.POST_NO = .Cells(i, 8).Text
                                    WkWritedata.ADR1 = .Cells(i, 9).Text
                                    WkWritedata.ADR2 = .Cells(i, 10).Text
                                    WkWritedata.TELNO = .Cells(i, 11).Text
                                    WkWritedata.FAXNO = .Cells(i, 12).Text
                                    WkWritedata.MAIL = .Cells(i, 13).Text
                                    WkWritedata.URL = .Cells(i, 14).Text
                                    WkWritedata.BIKOU = .Cells(i, 15).Text
                                    WkWritedata.BIKOU2 = .Cells(i, 16).Text
                                    WkWritedata.BIKOU3 = .Cells(i, 17).Text
                                    WkWritedata.SIYO_KBN = CType(.Cells(i, 69).Value, genmSiyoKbn)

                                    WkWritedata.SIRSK_KBN1 = .Cells(i, 18).Text
                                    WkWritedata.SIRSK_KBN2 = .Cells(i, 19).Text
                                    WkWritedata.SIRSK_KBN3 = .Cells(i, 20).Text
                                    WkWritedata.SIRSK_KBN4 = .Cells(i, 21).Text
                                    WkWritedata.SIRSK_KBN5 = .Cells(i, 22).Text
                                    WkWritedata.JIGYOU_CD = .Cells(i, 23).Text
                                    WkWritedata.SIRSK_BNR_CD = .Cells(i, 25).Text
                                    WkWritedata.EIG_TNT_CD = .Cells(i, 27).Text
                                    WkWritedata.SIRSK_SYUBETU = CType(.Cells(i, 29).Value, genmSirskSyubetu)
                                    WkWritedata.TIKU_CD = .Cells(i, 31).Text
                                    WkWritedata.OYA_FL = CType(.Cells(i, 33).Value, genmOyaFl)
                                    WkWritedata.SIHSK_CD = .Cells(i, 35).Text
                                    WkWritedata.SIME_TYPE = CType(.Cells(i, 36).Value, genmSimeType)
                                    WkWritedata.KAISYU_CD_TUDO = .Cells(i, 38).Text
                                    WkWritedata.SIME_YMD1 = .Cells(i, 40).Value
                                    WkWritedata.KAISYU_CD1 = .Cells(i, 41).Text
                                    WkWritedata.TAX_PROC_FL = CType(.Cells(i, 43).Value, genmTaxProcFl)
                                    WkWritedata.GENKAKE_FL = CType(.Cells(i, 45).Value, genmGenKakeFl)
                                    WkWritedata.TAX_HSU_FL = CType(.Cells(i, 47).Value, genmTaxHsuFl)
                                    WkWritedata.KNG_HSU_FL = CType(.Cells(i, 49).Value, genmKngHsuFl)
                                    WkWritedata.TKA_SYURUI = CType(.Cells(i, 51).Value, genmSirskTkaSyurui)
                                    WkWritedata.TKA_KAKE_RATE = .Cells(i, 53).Value
                                    WkWritedata.TKA_SYURUI_RENT = CType(.Cells(i, 54).Value, genmSirskTkaSyurui)
                                    WkWritedata.TKA_KAKE_RATE_RENT = .Cells(i, 56).Value
                                    WkWritedata.CHU_PRN_FL = CType(.Cells(i, 57).Value, genmChuPrnFL)
                                    WkWritedata.TESUURYO_FL = CType(.Cells(i, 59).Value, genmTesuuryoFl)
                                    WkWritedata.TEGATA_SITE = .Cells(i, 61).Value
                                    WkWritedata.KOZA_CD = .Cells(i, 62).Text
                                    WkWritedata.SOUSAI_TOKSK_CD = .Cells(i, 64).Text
                                    WkWritedata.YAYOI_HJO = .Cells(i, 66).Text
                                    WkWritedata.DAIJIN_HJO = .Cells(i, 67).Text
                                    WkWritedata.BUGYO_TORISK = .Cells(i, 68).Text
                                    WkWritedata.FB_FL = CType(.Cells(i, 71).Value, genmFbFl)
                                    WkWritedata.FB_BANK_CD = .Cells(i, 73).Text
                                    WkWritedata.FB_BANK_NM = .Cells(i, 74).Text
                                    WkWritedata.FB_BANK_KN = .Cells(i, 75).Text
                                    WkWritedata.FB_SITEN_CD = .Cells(i, 76).Text
                                    WkWritedata.FB_SITEN_NM = .Cells(i, 77).Text
                                    WkWritedata.FB_SITEN_KN = .Cells(i, 78).Text
                                    WkWritedata.FB_KOZA_NO = .Cells(i, 79).Text
                                    WkWritedata.FB_KOZA_SYU = CType(.Cells(i, 80).Value, genmKozaSyu)
                                    WkWritedata.FB_KOZA_KN = .Cells(i, 82).Text
                                    WkWritedata.FB_TAKO_FL = CType(.Cells(i, 83).Value, genmFbTakoFl)
                                    WkWritedata.FB_TESURYO_FL = CType(.Cells(i, 85).Value, genmFbTesuryoFl)
                                    WkWritedata.FB_TESURYO = CDec(.Cells(i, 87).Value)
                                    WkWritedata.FB_FURI_HOU_FL = CType(.Cells(i, 88).Value, genmFbFuriHouFl)

                                    WkWritedata.INPMAN = FK01.gstrInpMan
                                    ' CNTER is the update count loaded into column 95, passed back
                                    ' as it stands.
                                    WkWritedata.CNTER = .Cells(i, 95).Value
                                End If

                                Select Case WkWritedata.KousinSiji
                                    Case MstDef.defKousin.Del
                                        Call FK01.FK01_WriteOpeLog("登録", "削除, 事業所：" & cboItiranJigyou.Text & ", 仕入先コード: " & WkWritedata.CD)
                                    Case MstDef.defKousin.Upd
                                        Call FK01.FK01_WriteOpeLog("登録", "更新, 事業所：" & cboItiranJigyou.Text & ", 仕入先コード: " & WkWritedata.CD)
                                    Case MstDef.defKousin.Add
                                        Call FK01.FK01_WriteOpeLog("登録", "追加, 事業所：" & cboItiranJigyou.Text & ", 仕入先コード: " & WkWritedata.CD)

                                End Select

                                listWritedata.Add(WkWritedata)

                            End If

                        Next
                    End With
                Case enmTaisyo.Kobetu
                    '初期化
                    WkWritedata.Initialize()

                    ' In the detail view the mode label decides: "新規" adds, anything else updates.
                    If lblMode.Text = "新規" Then
                        WkWritedata.KousinSiji = MstDef.defKousin.Add
                    Else
                        WkWritedata.KousinSiji = MstDef.defKousin.Upd
                    End If

                    ''設定
                    WkWritedata.CD = txtCd.Text
                    WkWritedata.NM1 = Trim(txtNm1.Text)
                    WkWritedata.NM2 = Trim(txtNm2.Text)
                    WkWritedata.KEISYO_NM = Trim(cboKeisyoNm.Text)
                    WkWritedata.RM = Trim(txtRm.Text)
                    WkWritedata.KM = Trim(txtKm.Text)
                    WkWritedata.POST_NO = Trim(txtPostNo.Text)
                    WkWritedata.ADR1 = Trim(txtAdr1.Text)
                    WkWritedata.ADR2 = Trim(txtAdr2.Text)
                    WkWritedata.TELNO = Trim(txtTelno.Text)
                    WkWritedata.FAXNO = Trim(txtFaxno.Text)
                    WkWritedata.MAIL = Trim(txtMail.Text)
                    WkWritedata.URL = Trim(txtUrl.Text)
                    WkWritedata.BIKOU = Trim(txtBikou.Text)
                    WkWritedata.BIKOU2 = Trim(txtBikou2.Text)
                    WkWritedata.BIKOU3 = Trim(txtBikou3.Text)
                    WkWritedata.SIYO_KBN = CType(cboSiyoKbn.SelectedItem.Tag, genmSiyoKbn)
                    WkWritedata.SIRSK_KBN1 = Trim(txtSirskKbn1.Text)
                    WkWritedata.SIRSK_KBN2 = Trim(txtSirskKbn2.Text)
                    WkWritedata.SIRSK_KBN3 = Trim(txtSirskKbn3.Text)
                    WkWritedata.SIRSK_KBN4 = Trim(txtSirskKbn4.Text)
                    WkWritedata.SIRSK_KBN5 = Trim(txtSirskKbn5.Text)
                    WkWritedata.JIGYOU_CD = CStr(cboJigyou.SelectedItem.Tag)
                    WkWritedata.SIRSK_BNR_CD = txtSirskBnrCd.Text
                    WkWritedata.EIG_TNT_CD = txtEigTntCd.Text
                    ' Option values are read from the MDL_M42_Main lists at the combo's
                    ' SelectedIndex, which relies on SetComboItem having filled each combo from
                    ' the same list in the same order.
                    WkWritedata.SIRSK_SYUBETU = CType(m_listSirskSyubetu(cboSirskSyubetu.SelectedIndex).value, genmSirskSyubetu)
                    WkWritedata.TIKU_CD = txtTikuCd.Text
                    If chkOyaFl.Checked = True Then
                        WkWritedata.OYA_FL = genmOyaFl.Oya
                    Else
                        WkWritedata.OYA_FL = genmOyaFl.Ko
                    End If
                    WkWritedata.SIHSK_CD = txtSihskCd.Text
                    If radSimeTuki.Checked = True Then
                        WkWritedata.SIME_TYPE = FKDef.genmSimeType.Tuki
                    Else
                        WkWritedata.SIME_TYPE = FKDef.genmSimeType.Tudo
                    End If
                    WkWritedata.KAISYU_CD_TUDO = txtKaisyuCdTudo.Text
                    WkWritedata.SIME_YMD1 = cboSimeYmd1.Text
                    WkWritedata.KAISYU_CD1 = txtKaisyuCd1.Text
                    WkWritedata.TAX_PROC_FL = CType(m_listTaxProcFl(cboTaxProcFl.SelectedIndex).value, genmTaxProcFl)
                    WkWritedata.GENKAKE_FL = CType(m_listGenkakeFl(cboGenkakeFl.SelectedIndex).value, genmGenKakeFl)
                    WkWritedata.TAX_HSU_FL = CType(m_listTaxHsuFl(cboTaxHsuFl.SelectedIndex).value, genmTaxHsuFl)
                    WkWritedata.KNG_HSU_FL = CType(m_listKngHsuFL(cboKngHsuFl.SelectedIndex).value, genmKngHsuFl)
                    WkWritedata.TKA_SYURUI = CType(m_listTkaSyurui(cboTkaSyurui.SelectedIndex).value, genmSirskTkaSyurui)
                    WkWritedata.TKA_KAKE_RATE = txtTkaKakeRate.Value
                    WkWritedata.TKA_SYURUI_RENT = CType(m_listTkaSyuruiRent(cboTkaSyuruiRent.SelectedIndex).value, genmSirskTkaSyurui)
                    WkWritedata.TKA_KAKE_RATE_RENT = txtTkaKakeRateRent.Value
                    WkWritedata.CHU_PRN_FL = CType(m_listChuPrnFl(cboChuPrnFl.SelectedIndex).value, genmChuPrnFL)
                    WkWritedata.TESUURYO_FL = CType(m_listTesuuryoFl(cboTesuuryoFl.SelectedIndex).value, genmTesuuryoFl)
                    WkWritedata.TEGATA_SITE = txtTegataSite.Value
                    WkWritedata.KOZA_CD = txtKozaCd.Text
                    WkWritedata.SOUSAI_TOKSK_CD = txtSousaiTokskCd.Text
                    WkWritedata.YAYOI_HJO = txtYayoiHjo.Text
                    ' DAIJIN_HJO is right-aligned to four characters, as the grid path does for
                    ' txtItiranDaijinHjo. Example: "7" is stored as "   7".
                    WkWritedata.DAIJIN_HJO = txtDaijinHjo.Text.PadLeft(4)
                    WkWritedata.BUGYO_TORISK = txtBugyoTorisk.Text
                    If chkFbFl.Checked = True Then
                        WkWritedata.FB_FL = genmFbFl.Suru
                    Else
                        WkWritedata.FB_FL = genmFbFl.Sinai
                    End If
                    WkWritedata.FB_BANK_CD = txtFbBankCd.Text
                    WkWritedata.FB_BANK_NM = txtFbBankNm.Text
                    WkWritedata.FB_BANK_KN = txtFbBankKn.Text
                    WkWritedata.FB_SITEN_CD = txtFbSitenCd.Text
                    WkWritedata.FB_SITEN_NM = txtFbSitenNm.Text
                    WkWritedata.FB_SITEN_KN = txtFbSitenKn.Text
                    WkWritedata.FB_KOZA_NO = txtFbKozaNo.Text
                    WkWritedata.FB_KOZA_SYU = CType(m_listFbKozaSyu(cboFbKozaSyu.SelectedIndex).value, genmKozaSyu)
                    WkWritedata.FB_KOZA_KN = txtFbKozaKn.Text
                    WkWritedata.FB_TAKO_FL = CType(m_listFbTakoFl(cboFbTakoFl.SelectedIndex).value, genmFbTakoFl)
                    WkWritedata.FB_TESURYO_FL = CType(m_listFbTesuryoFl(cboFbTesuryoFl.SelectedIndex).value, genmFbTesuryoFl)
                    WkWritedata.FB_TESURYO = CDec(txtFbTesuryo.Value)
                    WkWritedata.FB_FURI_HOU_FL = CType(m_listFbFuriHouFl(cboFbFuriHouFl.SelectedIndex).value, genmFbFuriHouFl)

                    WkWritedata.INPMAN = FK01.gstrInpMan

                    ' The counter label reads like "3回"; removing "回" leaves "3" for CInt.
                    WkWritedata.CNTER = CInt(Replace(lblCnter.Text, "回", ""))

                    Select Case WkWritedata.KousinSiji
                        Case MstDef.defKousin.Add
                            Call FK01.FK01_WriteOpeLog("追加", "仕入先コード: " & WkWritedata.CD)
                        Case MstDef.defKousin.Upd
                            Call FK01.FK01_WriteOpeLog("修正", "仕入先コード: " & WkWritedata.CD)
                    End Select

                    listWritedata.Add(WkWritedata)

            End Select

            ' All writes go through one transaction in SirskWriteList. Its message is shown by the
            ' Finally block.
            If SirskWriteList(listWritedata, strErrMsg) < C_NORMAL Then
                GoTo PROC_EXIT
            End If

            s = C_NORMAL

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            GoTo PROC_EXIT
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

PROC_EXIT:
        Return s

    End Function

    ''' <summary>
    ''' 選択されたレコードをまとめてＤＢに書き出す
    ''' </summary>
    ''' <param name="PI_WriteData">登録対象データのリスト</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常終了, 0以外:エラー</returns>
    Private Function SirskWriteList(ByRef PI_WriteData As List(Of CLS_M42_Sirsk.gtypSirsk), ByRef PO_ErrMsg As String) As Integer

        ' Writes all records in one transaction: BeginTrans, then FncDelete, FncInsert or
        ' FncUpdate per item in list order, then Commit. The first non-normal result jumps to
        ' PROC_EXIT; leaving the Try runs Finally, which rolls back since s is not C_NORMAL.
        ' Example: with Add, Upd, Del queued and the update failing, Del is never tried. A Nothing
        ' or empty list returns C_NORMAL with no transaction.
        Dim i As Integer
        Dim s As Integer = -255
        Dim iRet As Integer
        Dim blnTranStart As Boolean

        Dim wkWriteData As CLS_M42_Sirsk.gtypSirsk

        Try
            PO_ErrMsg = ""
            If PI_WriteData Is Nothing Then
                s = C_NORMAL
                GoTo PROC_EXIT
            End If
            If PI_WriteData.Count = 0 Then
                s = C_NORMAL
                GoTo PROC_EXIT
            End If

            If m_clsSirsk.m_Com01.BeginTrans <> C_NORMAL Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo PROC_EXIT
            End If
            blnTranStart = True

            For i = 0 To PI_WriteData.Count - 1
                wkWriteData = PI_WriteData(i)
                Select Case wkWriteData.KousinSiji
                    Case MstDef.defKousin.Del

                        iRet = m_clsSirsk.FncDelete(wkWriteData.CD, False, PO_ErrMsg)
                        If iRet <> C_NORMAL Then
                            GoTo PROC_EXIT
                        End If

                    Case MstDef.defKousin.Add

                        iRet = m_clsSirsk.FncInsert(wkWriteData, False, PO_ErrMsg)
                        If iRet <> C_NORMAL Then
                            GoTo PROC_EXIT
                        End If

                    Case MstDef.defKousin.Upd

                        iRet = m_clsSirsk.FncUpdate(wkWriteData, False, PO_ErrMsg)
                        If iRet <> C_NORMAL Then
                            GoTo PROC_EXIT
                        End If

                End Select

            Next

            ' blnTranStart is cleared only after Commit returns. If Commit throws, the flag is
            ' still True and Finally issues RollBack.
            m_clsSirsk.m_Com01.Commit()
            blnTranStart = False

            s = C_NORMAL

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            GoTo PROC_EXIT
        Finally
            If s <> C_NORMAL And blnTranStart = True Then
                m_clsSirsk.m_Com01.RollBack()
                blnTranStart = False
            End If
        End Try

PROC_EXIT:

        Return s

    End Function

    Private Sub cboItiranCombo_DropDownClose(ByVal sender As Object, ByVal e As EventArgs) Handles cboItiranCombo.DropDownClosed
        ' Choosing the second item ("変更、確認") of the column 37 combo opens the closing-type dialog
        ' instead of storing a value.
        If m_curCol = 37 AndAlso cboItiranCombo.SelectedIndex = 1 Then
            ShowSimeTypeSubGamen()
        End If
    End Sub

    ''' <summary>
    ''' 画面クリア処理(個別)
    ''' </summary>
    Private Sub KobetuInitContorl()

        ' Resets the detail view to an empty new record. Every editor in pnlKobetuBody is cleared
        ' and defaults applied. The body stays hidden until txtCd_Validated accepts a code, and
        ' Modified flags are reset so the defaults are not counted as edits.
        Dim tyHS As CLS_M42_Sirsk.gtypSirsk            '内部保存用

        tyHS = New CLS_M42_Sirsk.gtypSirsk

        ''モードラベル
        lblMode.Text = "新規"
        lblMode.BackColor = FK01.gcolorModeNew
        ''モードラベル　非表示）
        lblMode.Visible = False
        ''個別部詳細部背景
        pnlKobetuBody.Visible = False
        ''個別部明細
        Call InitContainer(pnlKobetuBody)

        txtCd.Text = ""
        txtCd.ReadOnly = False
        txtCd.TabStop = True

        ''作成区分
        cboSiyoKbn.SelectedIndex = MstDef.GetValListIdx(m_listSiyoKbn, CStr(1)) '作成区分

        ''事業所コード
        If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
            FK04.FK04_GetComboSelectIndex(cboJigyou, FK01.gstrInpJigyou, True)
        End If

        ''登録コード
        lblTanRm.Text = ""
        ''仕入先種別
        cboSirskSyubetu.SelectedIndex = MstDef.GetValListIdx(m_listSirskSyubetu, CStr(0))
        ''地区
        lblTikuRm.Text = ""
        ''仕入先分類
        lblSirskBnrNm.Text = ""
        ''親子区分
        chkOyaFl.Checked = True
        ' The handler is called directly because setting Checked to the value it already has
        ' raises no CheckedChanged, yet the payee fields still need their state.
        SetStatusOyaIzonKoumoku(chkOyaFl.Checked)
        ''支払先
        lblSihskRm.Text = ""
        lblShaSim.Text = ""

        ''締め条件

        radSimeTuki.Checked = True
        ' Called directly for the same reason: if radSimeTuki was already checked, no event fires,
        ' but the closing-day list must still be rebuilt.
        radSimeTuki_CheckedChanged(radSimeTuki, Nothing)       '締め条件月次クリック

        ''仮払方法
        cboChuPrnFl.SelectedIndex = MstDef.GetValListIdx(m_listChuPrnFl, CStr(1))
        ''仮払金額算出基準
        cboTkaSyurui.SelectedIndex = MstDef.GetValListIdx(m_listTkaSyurui, CStr(1))
        txtTkaKakeRate.Value = 100
        cboTkaSyuruiRent.SelectedIndex = MstDef.GetValListIdx(m_listTkaSyuruiRent, CStr(1))
        txtTkaKakeRateRent.Value = 100

        lblKozaNm.Text = ""

        lblSousaiTokskRm.Text = ""
        ' The accounting panel is shown for every setting except Nasi.
        If FK01.gunyKAIKEI_SOFT <> FKDef.genmKaikeiSoft.Nasi Then
            pnlKaikei.Visible = True
        Else
            pnlKaikei.Visible = False
        End If
        If (FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari) Then
            Me.pnlFB.Visible = True
        Else
            Me.pnlFB.Visible = False
        End If

        ''拡張項目　個別開放と同時の初期化

        Call FK04.FK04_GetComboSelectIndex(cboFbTakoFl, 2)       'FB他行FLDefault
        ' FB defaults are set, then the fee-lock handler runs directly so the fee controls' lock
        ' state matches the reset combos.
        Call FK04.FK04_GetComboSelectIndex(cboFbKozaSyu, 2)      'FB口座種別Default
        ''FB手数料備考設定ロジック
        Call cboTesuuryoFl_SelectedIndexChanged(Nothing, Nothing)

        lblMntYmd.Text = ""
        lblInpman.Text = ""
        lblCnter.Text = "0" + "回"


        ' Clears Modified on every editor so the defaults just set are not treated as user edits
        ' by txtCd_ModifiedChanged.
        Call InitKobetuModified()

        'コンボボックスの初期値設定
        tyHS.Initialize(True)
        ' tyHS.Initialize(True) provides the honorific and tax defaults, the same source SpdAddRow
        ' uses for a new grid row.
        Me.cboKeisyoNm.Text = tyHS.KEISYO_NM

        FK04.FK04_GetComboSelectIndex(cboTaxProcFl, CStr(tyHS.TAX_PROC_FL))
        FK04.FK04_GetComboSelectIndex(cboTaxHsuFl, CStr(tyHS.TAX_HSU_FL))
        FK04.FK04_GetComboSelectIndex(cboKngHsuFl, CStr(tyHS.KNG_HSU_FL))

    End Sub

    ''' <summary>
    ''' コンテナ内のコントロール初期化
    ''' </summary>
    Private Sub InitContainer(ByRef PI_Container As Control)

        ' Recursively clears the GrapeCity editors in the container and its Panel or GroupBox
        ' children. Text boxes and dates go empty, numbers to 0, and combos to their first item,
        ' or none when empty. All are made editable tab stops. Other control types, such as
        ' checkboxes and labels, are left as they are.
        Dim strErrMsg As String = ""
        Dim p As Control

        Try
            For Each p In PI_Container.Controls

                Select Case True
                    Case TypeOf (p) Is GrapeCity.Win.Editors.GcTextBox
                        DirectCast(p, GrapeCity.Win.Editors.GcTextBox).Text = ""
                        DirectCast(p, GrapeCity.Win.Editors.GcTextBox).ReadOnly = False
                        DirectCast(p, GrapeCity.Win.Editors.GcTextBox).TabStop = True

                    Case TypeOf (p) Is GrapeCity.Win.Editors.GcNumber
                        DirectCast(p, GrapeCity.Win.Editors.GcNumber).Value = 0
                        DirectCast(p, GrapeCity.Win.Editors.GcNumber).ReadOnly = False
                        DirectCast(p, GrapeCity.Win.Editors.GcNumber).TabStop = True

                    Case TypeOf (p) Is GrapeCity.Win.Editors.GcDateTime
                        DirectCast(p, GrapeCity.Win.Editors.GcDateTime).Text = ""
                        DirectCast(p, GrapeCity.Win.Editors.GcDateTime).ReadOnly = False
                        DirectCast(p, GrapeCity.Win.Editors.GcDateTime).TabStop = True

                    Case TypeOf (p) Is GrapeCity.Win.Editors.GcComboBox
                        If DirectCast(p, GrapeCity.Win.Editors.GcComboBox).Items.Count > 0 Then
                            DirectCast(p, GrapeCity.Win.Editors.GcComboBox).SelectedIndex = 0
                        Else
                            DirectCast(p, GrapeCity.Win.Editors.GcComboBox).SelectedIndex = -1
                        End If
                        DirectCast(p, GrapeCity.Win.Editors.GcComboBox).ReadOnly = False
                        DirectCast(p, GrapeCity.Win.Editors.GcComboBox).TabStop = True

                    Case TypeOf (p) Is Panel, TypeOf (p) Is GroupBox
                        'Panel または GroupBox の場合、再帰呼び出し
                        Call InitContainer(p)

                End Select

            Next
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            GoTo PROC_EXIT
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

PROC_EXIT:

    End Sub

    ''' <summary>
    ''' Enter in the payee box: with a code, focus moves on; when empty, the lookup opens as if F4
    ''' were pressed.
    ''' </summary>
    Private Sub txtEigTntCd_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtSihskCd.KeyDown
        If e.KeyCode = Keys.Return Then
            If CType(sender, Control).Text <> "" Then
                Me.SelectNextControl(CType(sender, Control), True, True, True, True)
                Exit Sub
            End If
            CType(sender, Ctl_GcCdBox).ShowSansyo(New KeyEventArgs(Keys.F4))
        End If
    End Sub



#Region "イベント処理"

    ''' <summary>
    ''' Enter in a settlement box opens the lookup when the per-transaction box is empty, or when
    ''' the monthly box is empty while the closing day is editable. Otherwise focus moves to the
    ''' next control.
    ''' </summary>
    Private Sub txtKaisyuCd1_KeyDown(sender As Object, e As KeyEventArgs) Handles _
        txtKaisyuCdTudo.KeyDown,
        txtKaisyuCd1.KeyDown

        Dim bSansyo As Boolean = False

        If e.KeyCode = Keys.Enter Then

            Select Case True

                Case (CType(sender, Control).Text = "") And (sender Is txtKaisyuCdTudo)
                    bSansyo = True

                Case (sender Is txtKaisyuCd1) AndAlso ((CType(sender, Control).Text = "") And (cboSimeYmd1.ReadOnly = False))
                    bSansyo = True

            End Select

            If bSansyo = True Then
                DirectCast(sender, Ctl_GcCdBox).ShowSansyo(New KeyEventArgs(Keys.F4))
            Else
                SelectNextControl(CType(sender, Control), True, True, True, True)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Enter with a code moves on, which raises txtCd_Validated; with no code the lookup opens.
    ''' </summary>
    Private Sub txtCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCd.KeyDown

        If (e.KeyCode = Keys.Enter) Then
            If txtCd.Text <> "" Then
                Me.SelectNextControl(txtCd, True, True, True, True)
            Else
                txtCd.ShowSansyo(New KeyEventArgs(Keys.F4))
            End If
        End If

    End Sub

    ''' <summary>
    ''' Loads or starts a detail record when the code box loses focus. A read-only code box means a
    ''' record is already shown. Otherwise the code is checked for letter-case clashes, then
    ''' GetOneSirsk decides: 15 starts a new record with add permission, 0 loads m_clsSirsk.myData
    ''' with view permission, and a negative result stops. The Finally block re-enables the form on
    ''' every path.
    ''' </summary>
    Private Sub txtCd_Validated(sender As Object, e As EventArgs) Handles txtCd.Validated

        Dim sMsg As String = ""

        Try
            If (txtCd.Text = "") Then
                Exit Try
            End If

            If (txtCd.ReadOnly = True) Then
                '検索ボタンから当画面を開いてコードが既に表示されて検索総ボタンから当ロジックが来る場合
                Me.ActiveControl = txtNm1
                Exit Try
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            If txtCd.ReadOnly = True Then Exit Try

            Dim ret As Integer = 0
            ret = MDL_M42_Main.m_clsSirsk.CheckCd_Lower(txtCd.Text, sMsg)

            If (ret < 0) Then
                If (ret = -100) Then    '大文字含むkmで新規登録させないため
                    MessageBox.Show("大文字・小文字違いの同じコードが登録済みのため、このコードは登録できません", "仕入先登録",
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtCd.Text = ""
                    Me.ActiveControl = txtCd
                End If
                Exit Try
            End If

            ret = MDL_M42_Main.m_clsSirsk.GetOneSirsk(txtCd.Text, sMsg, MstDef.defFindSiyoKbn.All)

            If (ret < 0) Then
                Exit Try
            ElseIf (ret = 15) Then
                If (MDL_M42_Main.m_kengenAdd = False) Then
                    MessageBox.Show("追加権限がないので新しい仕入先は登録できません", "仕入先登録",
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                End If

                '2.新規
                lblMode.Visible = True
                txtCd.ReadOnly = True

                pnlKobetuBody.Enabled = True
                Me.Enabled = True
                Me.Cursor = Cursors.Default

                pnlKobetuBody.Visible = True
                Me.ActiveControl = txtNm1

                ' A new record is its own payee by default, matching the ticked chkOyaFl left by
                ' KobetuInitContorl.
                txtSihskCd.Text = txtCd.Text

                SubChangeMode(MyMode.KobetuAdd)
            Else
                '3.修正
                If (MDL_M42_Main.m_kengenHyj = False) Then
                    MessageBox.Show("権限が無いので表示できません", "仕入先登録",
                        MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtCd.Text = ""
                    Me.ActiveControl = txtCd
                    Exit Sub
                End If

                If (MDL_M42_Main.m_kengenEdt = False) Then
                    MessageBox.Show("修正権限がないので修正後の登録はできません", "仕入先登録",
                        MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

                pnlKobetuBody.Visible = True
                lblMode.Text = "修正"
                lblMode.BackColor = gcolorModeEdt
                lblMode.Visible = True

                'データ設定
                Dim d As CLS_M42_Sirsk.gtypSirsk = MDL_M42_Main.m_clsSirsk.myData

                txtCd.ReadOnly = True
                txtNm1.Text = Trim(d.NM1)
                txtNm2.Text = Trim(d.NM2)
                txtKeisyoNm.Text = Trim(d.KEISYO_NM)
                cboKeisyoNm.Text = Trim(d.KEISYO_NM)
                txtRm.Text = Trim(d.RM)
                txtKm.Text = Trim(d.KM)
                txtPostNo.Text = Trim(d.POST_NO)
                txtAdr1.Text = Trim(d.ADR1)
                txtAdr2.Text = Trim(d.ADR2)
                txtTelno.Text = Trim(d.TELNO)
                txtFaxno.Text = Trim(d.FAXNO)
                txtMail.Text = Trim(d.MAIL)
                txtUrl.Text = Trim(d.URL)
                txtBikou.Text = Trim(d.BIKOU)
                txtBikou2.Text = Trim(d.BIKOU2)
                txtBikou3.Text = Trim(d.BIKOU3)

                FK04_GetComboSelectIndex(CObj(cboSiyoKbn), CStr(d.SIYO_KBN), True, 0, 0)

                txtSirskKbn1.Text = Trim(d.SIRSK_KBN1)
                txtSirskKbn2.Text = Trim(d.SIRSK_KBN2)
                txtSirskKbn3.Text = Trim(d.SIRSK_KBN3)
                txtSirskKbn4.Text = Trim(d.SIRSK_KBN4)
                txtSirskKbn5.Text = Trim(d.SIRSK_KBN5)

                FK04_GetComboSelectIndex(CObj(cboJigyou), d.JIGYOU_CD, True, 0, 0)

                txtSirskBnrCd.Text = Trim(d.SIRSK_BNR_CD)
                lblSirskBnrNm.Text = Trim(d.SIRSK_BNR_NM)
                txtEigTntCd.Text = Trim(d.EIG_TNT_CD)
                lblTanRm.Text = Trim(d.EIG_TNT_RM)

                ' m_listSirskSyubetu holds values 0 and 1 at indices 0 and 1, so the stored value
                ' is used directly as the index.
                cboSirskSyubetu.SelectedIndex = d.SIRSK_SYUBETU

                txtTikuCd.Text = Trim(d.TIKU_CD)
                lblTikuRm.Text = Trim(d.TIKU_NM)

                ' Changing chkOyaFl.Checked raises chkOyaFl_CheckedChanged, which for a non-payee
                ' clears the payee code and FB fields. Those fields are therefore filled after
                ' this step.
                If d.OYA_FL = FKDef.genmOyaFl.Oya Then
                    chkOyaFl.Checked = True
                Else
                    chkOyaFl.Checked = False
                End If

                txtSihskCd.Text = Trim(d.SIHSK_CD)
                lblSihskRm.Text = Trim(d.SIHSK_RM)

                ' Changing a radio runs radSimeTuki_CheckedChanged, which clears the settlement
                ' boxes and rebuilds cboSimeYmd1, so their values are filled afterwards.
                If d.SIME_TYPE = 0 Then
                    radSimeTuki.Checked = True
                Else
                    radSimeTudo.Checked = True
                End If

                txtKaisyuCdTudo.Text = d.KAISYU_CD_TUDO
                txtKaisyuCdTudo.m_Rm = d.KAISYU_NM_TUDO
                ' The closing day is chosen in the list the radio handler just built: 1 to 27 and
                ' 99 for monthly, or only 0 for per-transaction.
                FK04_GetComboSelectIndex(CObj(cboSimeYmd1), CStr(d.SIME_YMD1), True, 0, 1)
                txtKaisyuCd1.Text = d.KAISYU_CD1
                txtKaisyuCd1.m_Rm = d.KAISYU_NM1

                lblShaSim.Text = CreateSeiqSimString(d.SHA_SIM_YMD, d.SHA_FL)

                FK04_GetComboSelectIndex(CObj(cboTaxProcFl), CStr(d.TAX_PROC_FL), True, 0, 0)

                FK04_GetComboSelectIndex(CObj(cboGenkakeFl), CStr(d.GENKAKE_FL), True, 0, 0)

                FK04_GetComboSelectIndex(CObj(cboTaxHsuFl), CStr(d.TAX_HSU_FL), True, 0, 0)

                FK04_GetComboSelectIndex(CObj(cboKngHsuFl), CStr(d.KNG_HSU_FL), True, 0, 0)

                FK04_GetComboSelectIndex(CObj(cboTkaSyurui), CStr(d.TKA_SYURUI), True, 0, 0)

                txtTkaKakeRate.Value = d.TKA_KAKE_RATE

                FK04_GetComboSelectIndex(CObj(cboTkaSyuruiRent), CStr(d.TKA_SYURUI_RENT), True, 0, 0)

                txtTkaKakeRateRent.Value = d.TKA_KAKE_RATE_RENT

                FK04_GetComboSelectIndex(CObj(cboChuPrnFl), CStr(d.CHU_PRN_FL), True, 0, 0)

                FK04_GetComboSelectIndex(CObj(cboTesuuryoFl), CStr(d.TESUURYO_FL), True, 0, 0)

                txtTegataSite.Value = d.TEGATA_SITE

                txtKozaCd.Text = Trim(d.KOZA_CD)
                lblKozaNm.Text = Trim(d.KOZA_NM)
                txtSousaiTokskCd.Text = Trim(d.SOUSAI_TOKSK_CD)
                lblSousaiTokskRm.Text = Trim(d.SOUSAI_TOKSK_RM)

                txtYayoiHjo.Text = d.YAYOI_HJO
                txtDaijinHjo.Text = Trim(d.DAIJIN_HJO)
                txtBugyoTorisk.Text = Trim(d.BUGYO_TORISK)

                If (d.FB_FL) = FKDef.genmFbFl.Suru Then
                    chkFbFl.Checked = True
                Else
                    chkFbFl.Checked = False
                End If
                txtFbBankCd.Text = Trim(d.FB_BANK_CD)
                txtFbBankNm.Text = Trim(d.FB_BANK_NM)
                txtFbBankkn.Text = Trim(d.FB_BANK_KN)
                txtFbSitenCd.Text = Trim(d.FB_SITEN_CD)
                txtFbSitenNm.Text = Trim(d.FB_SITEN_NM)
                txtFbSitenKn.Text = Trim(d.FB_SITEN_KN)
                txtFbKozaNo.Text = Trim(d.FB_KOZA_NO)
                FK04_GetComboSelectIndex(CObj(cboFbKozaSyu), CStr(d.FB_KOZA_SYU), True, 0, 0)
                txtFbKozaKn.Text = Trim(d.FB_KOZA_KN)

                FK04_GetComboSelectIndex(CObj(cboFbTakoFl), CStr(d.FB_TAKO_FL), True, 0, 0)
                FK04_GetComboSelectIndex(CObj(cboFbTesuryoFl), CStr(d.FB_TESURYO_FL), True, 0, 0)
                txtFbTesuryo.Value = d.FB_TESURYO
                FK04_GetComboSelectIndex(CObj(cboFbFuriHouFl), CStr(d.FB_FURI_HOU_FL), True, 0, 0)

                lblMntYmd.Text = d.MNT_YMD
                lblInpman.Text = d.INPMAN
                lblCnter.Text = CStr(d.CNTER) & "回"

                d = Nothing

                FK01_WriteOpeLog("個別表示", "仕入先コード: " & txtCd.Text)

                'Changeイベントを発生させないための処理
                InitKobetuModified()

                Me.Enabled = True
                Me.Cursor = Cursors.Default

                pnlKobetuBody.Visible = True
                Me.ActiveControl = txtNm1
                SubChangeMode(MyMode.KobetuEdit)

            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            '現在の関数のスタックフレームを取得する 
            Dim sf As StackFrame = st.GetFrame(0)
            '現在のスタックフレームから情報を取得する 
            sMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            If sMsg <> "" Then
                MessageBox.Show(sMsg, "仕入先登録",
                       MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            Me.Enabled = True
            Me.Cursor = Cursors.Default

        End Try

    End Sub

    ''' <summary>
    ''' Leaving the name box fills an empty short name with the name. In add mode only, it also
    ''' copies the name into txtYayoiHjo, the same defaults CellUpdateFromEditor applies to grid
    ''' column 3.
    ''' </summary>
    Private Sub txtKobetuNm1_Validated(sender As Object, e As EventArgs) Handles txtNm1.Validated
        If Trim(txtRm.Text) = "" Then txtRm.Text = txtNm1.Text
        If (m_mode = MyMode.KobetuAdd) Then txtYayoiHjo.Text = txtNm1.Text
    End Sub

    ''' <summary>
    ''' After a code is picked in the lookup, focus moves on so txtCd_Validated loads it.
    ''' </summary>
    Private Sub txtCd_SansyoSelected(ByRef sender As Object, Cd As String) Handles txtCd.SansyoSelected
        '参照関数で選ばれたのを受け取る
        Me.SelectNextControl(CType(sender, Control), True, True, True, True)
    End Sub

    ''' <summary>
    ''' Switching the search field clears the condition and gives txtJoken the IME mode and format
    ''' of the field being searched; the other two radio handlers do the same.
    ''' </summary>
    Private Sub radSearchCd_CheckedChanged(sender As Object, e As EventArgs) _
        Handles radSearchCd.CheckedChanged

        If radSearchCd.Checked = True Then

            txtJoken.Text = ""
            txtJoken.ImeMode = txtCd.ImeMode
            txtJoken.Format = txtCd.Format

        End If

    End Sub

    Private Sub radSearchNm_CheckedChanged(sender As Object, e As EventArgs) _
        Handles radSearchNm.CheckedChanged

        If radSearchNm.Checked = True Then

            txtJoken.Text = ""
            txtJoken.ImeMode = txtNm1.ImeMode
            txtJoken.Format = txtNm1.Format

        End If

    End Sub

    Private Sub radSearchKm_CheckedChanged(sender As Object, e As EventArgs) _
        Handles radSearchKm.CheckedChanged

        If radSearchKm.Checked = True Then

            txtJoken.Text = ""
            txtJoken.ImeMode = txtKm.ImeMode
            txtJoken.Format = txtKm.Format

        End If

    End Sub

    ''' <summary>
    ''' Opens the URL with the shell's default handler; any failure is ignored.
    ''' </summary>
    Private Sub btnUrl_Click(sender As Object, e As EventArgs) _
        Handles btnUrl.Click

        Try
            If Trim(txtUrl.Text) <> "" Then
                System.Diagnostics.Process.Start(txtUrl.Text)
            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Starts a mailto: link for the address; any failure is ignored.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) _
        Handles btnMail.Click

        Try
            If Trim(txtMail.Text) <> "" Then
                System.Diagnostics.Process.Start("mailto:" & txtMail.Text)
            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Opens FRM_FK17 for the payee code, which must not be empty.
    ''' </summary>
    Private Sub btnYoteiKakunin_Click(sender As Object, e As EventArgs) _
        Handles btnYoteiKakunin.Click

        If txtSihskCd.Text = "" Then
            MessageBox.Show("支払先コードを指定してください", "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim frm As New FRM_FK17(False, txtSihskCd.Text, True)
        frm.ShowDialog(Me)
        frm.Dispose()

    End Sub

    ''' <summary>
    ''' Shared change tracker for detail editors. In edit mode ("修正") a control that has become
    ''' Modified moves the screen to KobetuEditChanged, which enables F5. Checkboxes have no
    ''' Modified flag, so any call for one counts; chkOyaFl and chkFbFl call this from their
    ''' CheckedChanged handlers. New records are not tracked here.
    ''' </summary>
    Private Sub txtCd_ModifiedChanged(sender As Object, e As EventArgs) _
        Handles txtBikou.ModifiedChanged,
            txtNm1.ModifiedChanged,
            txtNm2.ModifiedChanged,
            txtRm.ModifiedChanged,
            txtKm.ModifiedChanged,
            txtPostNo.ModifiedChanged,
            txtAdr1.ModifiedChanged,
            txtAdr2.ModifiedChanged,
            txtTelno.ModifiedChanged,
            txtFaxno.ModifiedChanged,
            txtMail.ModifiedChanged,
            txtUrl.ModifiedChanged,
            cboSirskSyubetu.ModifiedChanged,
            txtEigTntCd.ModifiedChanged,
            txtTikuCd.ModifiedChanged,
            txtSirskBnrCd.ModifiedChanged,
            txtSirskKbn5.ModifiedChanged,
            txtSirskKbn4.ModifiedChanged,
            txtSirskKbn3.ModifiedChanged,
            txtSirskKbn2.ModifiedChanged,
            txtSirskKbn1.ModifiedChanged,
            txtSihskCd.ModifiedChanged,
            txtTegataSite.ModifiedChanged,
            txtYayoiHjo.ModifiedChanged,
            cboTesuuryoFl.ModifiedChanged,
            cboSimeYmd1.ModifiedChanged,
            cboTaxProcFl.ModifiedChanged,
            cboGenkakeFl.ModifiedChanged,
            cboTaxHsuFl.ModifiedChanged,
            cboTkaSyurui.ModifiedChanged,
            txtTkaKakeRate.ModifiedChanged,
            cboChuPrnFl.ModifiedChanged,
            cboKngHsuFl.ModifiedChanged,
            cboJigyou.ModifiedChanged,
            txtKozaCd.ModifiedChanged,
            cboKeisyoNm.ModifiedChanged,
            txtBugyoTorisk.ModifiedChanged,
            txtKaisyuCd1.ModifiedChanged,
            txtSousaiTokskCd.ModifiedChanged,
            txtKaisyuCdTudo.ModifiedChanged,
            cboTkaSyuruiRent.ModifiedChanged,
            txtTkaKakeRateRent.ModifiedChanged,
            cboSiyoKbn.ModifiedChanged,
            txtDaijinHjo.ModifiedChanged,
            txtFbKozaNo.ModifiedChanged,
            cboFbTakoFl.ModifiedChanged,
            cboFbFuriHouFl.ModifiedChanged,
            txtFbTesuryo.ModifiedChanged,
            cboFbTesuryoFl.ModifiedChanged,
            txtFbKozaKn.ModifiedChanged,
            cboFbKozaSyu.ModifiedChanged,
            txtFbSitenKn.ModifiedChanged,
            txtFbSitenNm.ModifiedChanged,
            txtFbSitenCd.ModifiedChanged,
            txtFbBankkn.ModifiedChanged,
            txtFbBankNm.ModifiedChanged,
            txtFbBankCd.ModifiedChanged,
            txtBikou3.ModifiedChanged,
            txtBikou2.ModifiedChanged

        Select Case True
            Case TypeOf sender Is GrapeCity.Win.Editors.GcTextBox
                If DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).Modified = True Then
                    If (lblMode.Text = "修正") Then
                        SubChangeMode(MyMode.KobetuEditChanged)
                    End If
                End If
            Case TypeOf sender Is GrapeCity.Win.Editors.GcNumber
                If CType(sender, GrapeCity.Win.Editors.GcNumber).Modified = True Then
                    If (lblMode.Text = "修正") Then
                        SubChangeMode(MyMode.KobetuEditChanged)
                    End If
                End If
            Case TypeOf sender Is GrapeCity.Win.Editors.GcDateTime
                If DirectCast(sender, GrapeCity.Win.Editors.GcDateTime).Modified = True Then
                    If (lblMode.Text = "修正") Then
                        SubChangeMode(MyMode.KobetuEditChanged)
                    End If
                End If
            Case TypeOf sender Is GrapeCity.Win.Editors.GcComboBox
                If DirectCast(sender, GrapeCity.Win.Editors.GcComboBox).Modified = True Then
                    If (lblMode.Text = "修正") Then
                        SubChangeMode(MyMode.KobetuEditChanged)
                    End If
                End If
            Case TypeOf sender Is CheckBox
                If (lblMode.Text = "修正") Then
                    SubChangeMode(MyMode.KobetuEditChanged)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' In edit mode, marks the detail record as changed.
    ''' </summary>
    Private Sub radSiyoOn_CheckedChanged(sender As Object, e As EventArgs)

        If lblMode.Text = "修正" Then
            SubChangeMode(MyMode.KobetuEditChanged)
        End If
    End Sub

    ''' <summary>
    ''' Runs KousinSirsk on the worker thread and returns its code in e.Result. An exception leaves
    ''' the -255 set first, which the completion handler treats as failure.
    ''' </summary>
    Private Sub bgWorkerKousin_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork
        Try
            e.Result = CType(-255, Integer)

            Dim iRetCD As Integer = CType(-255, Integer)

            iRetCD = KousinSirsk()

            e.Result = iRetCD

            ' BackgroundWorkerThread内でUserInterfaceの変更は行わない
        Catch ex As Exception
        End Try
    End Sub

    Private Sub bgWorkerKousin_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged

    End Sub

    ''' <summary>
    ''' After a save attempt, -255 calls FK01_FncToTopGamenEx. Any other result redisplays the
    ''' current view: the list as an empty grid, the detail view as a blank record. The form is
    ''' re-enabled in every case.
    ''' </summary>
    Private Sub bgWorkerKousin_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted

        Dim sMsg As String = ""

        Try

            Select Case CInt(e.Result)
                Case -255
                    FK01_FncToTopGamenEx(Me.Handle, sMsg)
                Case Else
                    If m_curTaisyo = enmTaisyo.Itiran Then
                        '一覧画面にする
                        ShowItiranPanel()
                    Else
                        '更新時にクリアを押された場合、保持データは任せて新規で表示
                        ShowKobetuPanel("")
                    End If
            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            '現在の関数のスタックフレームを取得する 
            Dim sf As StackFrame = st.GetFrame(0)
            '現在のスタックフレームから情報を取得する 
            sMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            Ani_ProgressRev1.EndDsp()

            If sMsg <> "" Then
                MessageBox.Show(sMsg, "仕入先登録",
                       MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try


    End Sub

    ''' <summary>
    ''' 選択リスト画面にデータ設定
    ''' </summary>
    Private Sub MakeSentakuList()
        ' Fills the shared option lists as value/name pairs. Order matters, since combos are
        ' filled in this order and other code uses SelectedIndex as the list index. Example:
        ' m_listTesuuryoFl holds value 1 ("先方") at index 0 and value 0 ("当方") at index 1. Lists
        ' from m_listSiyoKbn on are cleared first; the earlier ones are appended to as they are.
        Dim l As List(Of MstDef.gtypValList)
        Dim d As MstDef.gtypValList

        l = MDL_M42_Main.m_listSirskSyubetu
        d.value = CStr(0) : d.nm = "通常仕入先" : l.Add(d)
        d.value = CStr(1) : d.nm = "自社" : l.Add(d)

        l = MDL_M42_Main.m_listTaxProcFl
        d.value = CStr(0) : d.nm = "支払時外税" : l.Add(d)
        d.value = CStr(1) : d.nm = "伝票毎外税" : l.Add(d)
        d.value = CStr(2) : d.nm = "伝票毎内税" : l.Add(d)
        d.value = CStr(9) : d.nm = "税計算なし" : l.Add(d)

        l = MDL_M42_Main.m_listGenkakeFl
        d.value = CStr(1) : d.nm = "掛仕入" : l.Add(d)
        d.value = CStr(2) : d.nm = "現金仕入" : l.Add(d)

        l = MDL_M42_Main.m_listTaxHsuFl
        d.value = CStr(0) : d.nm = "切り捨て" : l.Add(d)
        d.value = CStr(1) : d.nm = "切り上げ" : l.Add(d)
        d.value = CStr(2) : d.nm = "四捨五入" : l.Add(d)

        l = MDL_M42_Main.m_listKngHsuFL
        d.value = CStr(0) : d.nm = "切り捨て" : l.Add(d)
        d.value = CStr(1) : d.nm = "切り上げ" : l.Add(d)
        d.value = CStr(2) : d.nm = "四捨五入" : l.Add(d)

        l = MDL_M42_Main.m_listTkaSyurui
        d.value = CStr(0) : d.nm = "標準売上単価" : l.Add(d)
        d.value = CStr(1) : d.nm = "標準仕入単価" : l.Add(d)

        l = MDL_M42_Main.m_listTkaSyuruiRent
        d.value = CStr(0) : d.nm = "標準売上単価" : l.Add(d)
        d.value = CStr(1) : d.nm = "標準仕入単価" : l.Add(d)

        l = MDL_M42_Main.m_listChuPrnFl
        d.value = CStr(0) : d.nm = "不要" : l.Add(d)
        d.value = CStr(1) : d.nm = "標準" : l.Add(d)

        l = MDL_M42_Main.m_listTesuuryoFl
        d.value = CStr(1) : d.nm = "先方" : l.Add(d)
        d.value = CStr(0) : d.nm = "当方" : l.Add(d)

        l = MDL_M42_Main.m_listSiyoKbn
        l.Clear()
        d.value = CStr(1) : d.nm = "使用する" : l.Add(d)
        d.value = CStr(2) : d.nm = "仕入停止" : l.Add(d)
        d.value = CStr(0) : d.nm = "使用しない" : l.Add(d)

        l = MDL_M42_Main.m_listSihSiyoKbn
        l.Clear()
        d.value = CStr(1) : d.nm = "使用する" : l.Add(d)
        d.value = CStr(0) : d.nm = "使用しない" : l.Add(d)

        l = MDL_M42_Main.m_listFbFl
        l.Clear()
        d.value = CStr(0) : d.nm = "作成しない" : l.Add(d)
        d.value = CStr(1) : d.nm = "作成する" : l.Add(d)

        l = MDL_M42_Main.m_listFbKozaSyu
        l.Clear()
        d.value = CStr(1) : d.nm = "普通" : l.Add(d)
        d.value = CStr(2) : d.nm = "当座" : l.Add(d)

        l = MDL_M42_Main.m_listFbTakoFl
        l.Clear()
        d.value = CStr(0) : d.nm = "同行同店" : l.Add(d)
        d.value = CStr(1) : d.nm = "同行他店" : l.Add(d)
        d.value = CStr(2) : d.nm = "他行" : l.Add(d)

        l = MDL_M42_Main.m_listFbTesuryoFl
        l.Clear()
        d.value = CStr(0) : d.nm = "自動" : l.Add(d)
        d.value = CStr(1) : d.nm = "固定" : l.Add(d)

        l = MDL_M42_Main.m_listFbFuriHouFl
        l.Clear()
        d.value = CStr(0) : d.nm = "電信" : l.Add(d)
        d.value = CStr(1) : d.nm = "文書" : l.Add(d)

    End Sub

#End Region



#Region "共通関数"
    'コンボボックスにリストデータを設定する.
    'PI_List    :データリスト
    'PO_Cbo     :設定先コントロール
    Private Sub SetComboItem(ByRef PI_List As List(Of MstDef.gtypValList), ByRef PO_Cbo As Ctl_GcColorCombo)
        ' Replaces the combo's items with the list's names, keeping each value as the item's tag
        ' in list order.
        Dim i As Integer

        PO_Cbo.Items.Clear()
        For i = 0 To PI_List.Count - 1
            PO_Cbo.AddList(PI_List(i).nm, PI_List(i).value)
        Next
    End Sub

    '締め関連のコントロールの初期化を行う
    Private Sub radSimeTuki_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radSimeTuki.CheckedChanged, radSimeTudo.CheckedChanged
        ' Handles both radios; the one being unchecked returns at once, so the body runs once per
        ' switch. Monthly locks and clears the per-transaction box, lists closing days 1 to 27
        ' plus 99, and clears the monthly box. Per-transaction fixes the day to "0" and locks and
        ' clears the monthly box. Boxes become editable only for payees.
        If CType(sender, RadioButton).Checked = False Then Exit Sub

        If radSimeTuki.Checked Then
            With txtKaisyuCdTudo
                .ReadOnly = True
                .Text = ""
                .TabStop = False

            End With

            Dim i As Integer
            cboSimeYmd1.Items.Clear()

            '1～27
            For i = 1 To 27
                cboSimeYmd1.Items.Add(CStr(i))
            Next i
            '99
            cboSimeYmd1.Items.Add("99")

            With cboSimeYmd1
                '親品目なら編集可能にする
                If chkOyaFl.Checked Then
                    .ReadOnly = False
                    .TabStop = True
                End If

                ' SelectedIndex = Count - 1 picks "99", the 28th item.
                .SelectedIndex = .Items.Count - 1
            End With
            With txtKaisyuCd1
                '親品目なら編集可能にする
                If chkOyaFl.Checked Then
                    .ReadOnly = False
                    .TabStop = True
                End If
                .Text = ""
                .m_Rm = ""
            End With
        Else
            With txtKaisyuCdTudo
                '親品目なら編集可能にする
                If chkOyaFl.Checked Then
                    .ReadOnly = False
                    .TabStop = True
                End If
            End With
            cboSimeYmd1.Items.Clear()
            cboSimeYmd1.Items.Add("0")
            With cboSimeYmd1
                .ReadOnly = True
                .TabStop = False
                .SelectedIndex = 0
            End With
            With txtKaisyuCd1
                .ReadOnly = True
                .TabStop = False
                .Text = ""
                .m_Rm = ""
            End With
        End If
    End Sub

    ''' <summary>
    ''' For a record that is not its own payee, normalises the typed payee code with CdCheck. If a
    ''' code remains, that payee's closing and settlement settings are copied into the detail form;
    ''' row -1 tells ReadOyaIzonKoumoku to target the form.
    ''' </summary>
    Private Sub txtSihskCd_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSihskCd.Validated
        Dim errMsg As String = ""

        Try
            If Me.chkOyaFl.Checked Then
                Exit Try
            End If

            '正規化
            txtSihskCd.CdCheck()

            If txtSihskCd.Text <> "" Then
                Call ReadOyaIzonKoumoku(txtSihskCd.Text, -1, errMsg)
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetMethod.ReflectedType.ToString & ControlChars.CrLf & st.GetMethod.Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    '親仕入先の情報を読み込み、各コントロールにセットする
    Private Function ReadOyaIzonKoumoku(
                    ByVal PI_OyaCd As String _
                  , ByVal PI_SpdRowNo As Integer _
                  , ByRef PO_ErrMsg As String
                    ) As Integer

        ' Looks up the payee PI_OyaCd and copies its closing type, closing day, settlement codes
        ' and supplier type into the detail form (PI_SpdRowNo = -1) or into the given grid row,
        ' where the FB account type is copied too. Returns 0, or -255 when the lookup fails or
        ' finds nothing, possibly with PO_ErrMsg empty. The form is disabled during the lookup and
        ' re-enabled in Finally.
        ReadOyaIzonKoumoku = -255

        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Dim clsSirsk As New CLS_M42_Sirsk(gcnnMain)

            ' Any result other than 0, including not found, stops here.
            If clsSirsk.GetOneSirsk(PI_OyaCd, PO_ErrMsg, MstDef.defFindSiyoKbn.All) <> 0 Then
                Exit Try
            End If

            If PI_SpdRowNo = -1 Then
                '追加モード
                With clsSirsk.OyaData
                    ' Setting a radio runs radSimeTuki_CheckedChanged, which clears the settlement
                    ' boxes and rebuilds cboSimeYmd1, so the payee's values are written after it.
                    If .SIME_TYPE = 0 Then
                        Me.radSimeTuki.Checked = True
                    Else
                        Me.radSimeTudo.Checked = True
                        Me.txtKaisyuCdTudo.Text = .KAISYU_CD_TUDO
                        Me.txtKaisyuCdTudo.m_Rm = .KAISYU_NM_TUDO
                    End If

                    FK04.FK04_GetComboSelectIndex(Me.cboSimeYmd1, CStr(.SIME_YMD1), True, 0, 1)

                    Me.txtKaisyuCd1.Text = .KAISYU_CD1
                    Me.txtKaisyuCd1.m_Rm = .KAISYU_NM1

                    Me.cboSirskSyubetu.SelectedIndex = .SIRSK_SYUBETU

                End With
            Else
                '一覧変更
                Dim sh As SheetView = spdMaster.ActiveSheet
                With clsSirsk.OyaData
                    sh.Cells(PI_SpdRowNo, 36).Value = .SIME_TYPE
                    sh.Cells(PI_SpdRowNo, 38).Value = .KAISYU_CD_TUDO
                    sh.Cells(PI_SpdRowNo, 39).Text = .KAISYU_NM_TUDO
                    sh.Cells(PI_SpdRowNo, 40).Value = .SIME_YMD1
                    sh.Cells(PI_SpdRowNo, 41).Text = .KAISYU_CD1
                    sh.Cells(PI_SpdRowNo, 42).Text = .KAISYU_NM1
                    sh.Cells(PI_SpdRowNo, 29).Value = .SIRSK_SYUBETU
                    sh.Cells(PI_SpdRowNo, 30).Text = MstDef.GetValListNm(m_listSirskSyubetu, .SIRSK_SYUBETU)
                    sh.Cells(PI_SpdRowNo, 80).Value = .FB_KOZA_SYU
                    sh.Cells(PI_SpdRowNo, 81).Text = MstDef.GetValListNm(m_listFbKozaSyu, .FB_KOZA_SYU)

                End With
            End If

            ReadOyaIzonKoumoku = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetMethod.ReflectedType.ToString & ControlChars.CrLf & st.GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default

        End Try

    End Function

    ''' <summary>
    ''' Applies the payee rule to the detail form. A payee uses its own code as payee, in a locked
    ''' box, and may edit closing, tax, fee, accounting and FB fields. A non-payee gets an empty
    ''' editable payee box, disabled closing radios and cleared FB and offset fields. The dependent
    ''' fields then get ReadOnly = Not PI_IsOya, and the monthly closing controls are touched only
    ''' while radSimeTuki is checked.
    ''' </summary>
    Private Sub SetStatusOyaIzonKoumoku(ByVal PI_IsOya As Boolean)
        Dim tabStopStatus As Boolean
        Dim lockStatus As Boolean

        lockStatus = Not PI_IsOya
        tabStopStatus = PI_IsOya

        If PI_IsOya Then
            '親の場合、コードを仕入先コードにコピー
            With txtSihskCd
                .ReadOnly = True
                .Text = txtCd.Text
                .TabStop = False
            End With

            '締日関連は編集可
            Me.radSimeTuki.Enabled = True
            Me.radSimeTudo.Enabled = True
            Me.pnlSime.BackColor = Color.Transparent
            Me.chkFbFl.Enabled = True

        Else
            With txtSihskCd
                .ReadOnly = False
                .Text = ""
                .TabStop = True
            End With

            Me.lblSihskRm.Text = ""


            '締日関連の項目も子品目の場合には初期値をセットして空にする☆☆☆
            Me.radSimeTuki.Enabled = False
            Me.radSimeTudo.Enabled = False
            Me.pnlSime.BackColor = CtlDef.lockedBackColor


            '相殺仕入先コード（FB）
            Me.txtSousaiTokskCd.Text = ""

            '相殺仕入先名（FB）
            Me.lblSousaiTokskRm.Text = ""

            Me.chkFbFl.Enabled = False
            Me.chkFbFl.Checked = False

            Me.txtFbBankCd.Text = ""
            Me.txtFbBankNm.Text = ""
            Me.txtFbBankkn.Text = ""
            Me.txtFbSitenCd.Text = ""
            Me.txtFbSitenNm.Text = ""
            Me.txtFbSitenKn.Text = ""
            Me.txtFbKozaNo.Text = ""
            ' FB defaults match KobetuInitContorl: account type and TakoFl value 2, fee
            ' calculation and transfer method value 0, fee 0.
            FK04.FK04_GetComboSelectIndex(Me.cboFbKozaSyu, CStr(2), True, 0, 0)
            Me.txtFbKozaKn.Text = ""
            FK04.FK04_GetComboSelectIndex(Me.cboFbTakoFl, CStr(2), True, 0, 0)
            FK04.FK04_GetComboSelectIndex(Me.cboFbTesuryoFl, CStr(0), True, 0, 0)
            Me.txtFbTesuryo.Value = 0
            FK04.FK04_GetComboSelectIndex(Me.cboFbFuriHouFl, CStr(0), True, 0, 0)
        End If

        Me.txtKaisyuCdTudo.ReadOnly = lockStatus
        Me.txtKaisyuCdTudo.TabStop = tabStopStatus

        If Me.radSimeTuki.Checked Then
            Me.cboSimeYmd1.ReadOnly = lockStatus
            Me.cboSimeYmd1.TabStop = tabStopStatus
            Me.txtKaisyuCd1.ReadOnly = lockStatus
            Me.txtKaisyuCd1.TabStop = tabStopStatus
        End If

        Me.txtYayoiHjo.ReadOnly = lockStatus

        Me.txtBugyoTorisk.ReadOnly = lockStatus

        Me.txtDaijinHjo.ReadOnly = lockStatus

        '税計算区分
        Me.cboTaxProcFl.ReadOnly = lockStatus
        Me.cboTaxProcFl.TabStop = tabStopStatus

        '確定金額端数区分
        Me.cboKngHsuFl.ReadOnly = lockStatus
        Me.cboKngHsuFl.TabStop = tabStopStatus

        '税額端数区分
        Me.cboTaxHsuFl.ReadOnly = lockStatus
        Me.cboTaxHsuFl.TabStop = tabStopStatus

        '仕入先種別
        Me.cboSirskSyubetu.ReadOnly = lockStatus
        Me.cboSirskSyubetu.TabStop = tabStopStatus

        '手数料区分
        Me.cboTesuuryoFl.ReadOnly = lockStatus
        Me.cboTesuuryoFl.TabStop = tabStopStatus

        '手形サイト
        Me.txtTegataSite.ReadOnly = lockStatus
        Me.txtTegataSite.TabStop = tabStopStatus

        '口座コード
        Me.txtKozaCd.ReadOnly = lockStatus
        Me.txtKozaCd.TabStop = tabStopStatus

        '相殺仕入先コード（FB）
        Me.txtSousaiTokskCd.ReadOnly = lockStatus
        Me.txtSousaiTokskCd.TabStop = tabStopStatus

        '②現掛費区分
        Me.cboGenkakeFl.ReadOnly = lockStatus
        Me.cboGenkakeFl.TabStop = tabStopStatus


        Me.txtFbBankCd.ReadOnly = lockStatus              '銀行コード
        Me.txtFbBankNm.ReadOnly = lockStatus              '銀行名
        Me.txtFbBankkn.ReadOnly = lockStatus              '銀行カナ

        Me.txtFbSitenCd.ReadOnly = lockStatus             '銀行支店コード
        Me.txtFbSitenNm.ReadOnly = lockStatus             '支店名
        Me.txtFbSitenKn.ReadOnly = lockStatus             '支店カナ

        Me.txtFbKozaNo.ReadOnly = lockStatus              '振込先口座番号
        Me.cboFbKozaSyu.ReadOnly = lockStatus             '口座種類
        Me.txtFbKozaKn.ReadOnly = lockStatus              '口座カナ


        Me.cboFbTakoFl.ReadOnly = lockStatus              '他行手数料負担区分
        Me.cboFbTesuryoFl.ReadOnly = lockStatus           '手数料区分
        Me.txtFbTesuryo.ReadOnly = lockStatus             '手数料
        Me.cboFbFuriHouFl.ReadOnly = lockStatus           '振込区分

    End Sub

    'サブＧＭＥＮの各コントロールのデータ更新フラグの初期化を行う

    Private Sub InitKobetuModified()
        Call InitContainerModified(Me.pnlKobetuBody)
    End Sub

    ''' <summary>
    ''' Recursively sets Modified to False on the GrapeCity editors in the container and its Panel
    ''' or GroupBox children, so the next user edit changes Modified again and raises
    ''' ModifiedChanged.
    ''' </summary>
    Private Sub InitContainerModified(ByRef PI_Container As Control)
        Dim wkControl As Control
        Dim errMsg As String = ""

        Try
            For Each wkControl In PI_Container.Controls
                Select Case True
                    Case TypeOf wkControl Is GrapeCity.Win.Editors.GcTextBox
                        CType(wkControl, GrapeCity.Win.Editors.GcTextBox).Modified = False
                    Case TypeOf wkControl Is GrapeCity.Win.Editors.GcNumber
                        CType(wkControl, GrapeCity.Win.Editors.GcNumber).Modified = False
                    Case TypeOf wkControl Is GrapeCity.Win.Editors.GcDateTime
                        CType(wkControl, GrapeCity.Win.Editors.GcDateTime).Modified = False
                    Case TypeOf wkControl Is GrapeCity.Win.Editors.GcComboBox
                        CType(wkControl, GrapeCity.Win.Editors.GcComboBox).Modified = False
                    Case TypeOf wkControl Is Panel OrElse TypeOf wkControl Is GroupBox
                        Call InitContainerModified(wkControl)
                    Case Else

                End Select
            Next

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetMethod.ReflectedType.ToString & ControlChars.CrLf & st.GetMethod.Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Function CreateSeiqSimString(ByVal PI_ShaSimYmd As String _
                                         , ByVal PI_ShaFl As Integer) As String
        If Trim(PI_ShaSimYmd) = "" Then
            CreateSeiqSimString = "最終締切　未締処理"
        Else
            If PI_ShaFl = 1 Then
                CreateSeiqSimString = "最終締切　" _
                                        & Microsoft.VisualBasic.Left(PI_ShaSimYmd, 4) _
                                        & "/" _
                                        & Mid(PI_ShaSimYmd, 5, 2) _
                                        & "/" _
                                        & Mid(PI_ShaSimYmd, 7, 2)
            Else
                CreateSeiqSimString = "最終締切　" _
                                        & Microsoft.VisualBasic.Left(PI_ShaSimYmd, 4) _
                                        & "/" _
                                        & Mid(PI_ShaSimYmd, 5, 2) _
                                        & "/" _
                                        & Mid(PI_ShaSimYmd, 7, 2)

            End If
        End If
    End Function

    '一覧のコンボボックスに表示する文字列を生成する
    Private Function CreateSimeTypeString(ByVal PI_Row As Integer) As String
        ' Builds the column 37 summary for row PI_Row. SimeType (36) = 0 gives the monthly form,
        ' with the closing day from 40 right-aligned to two characters and the code from 41: day
        ' "5" and code "A1" give "月締  5日締め 決済方法:A1". Any other value gives "都度支払 決済方法:" plus the
        ' code in 38.
        Dim sh As SheetView = Me.spdMaster.ActiveSheet

        If CInt(sh.Cells(PI_Row, 36).Value) = 0 Then
            CreateSimeTypeString = "月締 "
            CreateSimeTypeString = CreateSimeTypeString & String.Format("{0, 2}", sh.Cells(PI_Row, 40).Text) & "日締め" _
                                                        & " " _
                                                        & "決済方法:" _
                                                        & sh.Cells(PI_Row, 41).Text
        Else
            CreateSimeTypeString = "都度支払 " _
                              & "決済方法:" _
                              & sh.Cells(PI_Row, 38).Text
        End If
        sh = Nothing
    End Function
    ''' <summary>
    ''' Edits the closing settings of m_curRow in FRM_M42_003. On OK the values go back into columns
    ''' 36 and 38 to 42 and the summary item of cboItiranCombo is rebuilt. Column 37 is updated, the
    ''' row flagged changed and F5 enabled. On cancel the combo returns to its first item, the
    ''' current summary.
    ''' </summary>
    Private Sub ShowSimeTypeSubGamen()
        Dim wkFrmSub As New FRM_M42_003
        Dim errMsg As String = ""

        Try
            '   各sub画面に値を渡す
            With Me.spdMaster.ActiveSheet

                '締め処理区分
                wkFrmSub.m_SIME_TYPE = .Cells(m_curRow, 36).Value

                '回収コード（都度）
                wkFrmSub.m_KAISYU_CD_TUDO = .Cells(m_curRow, 38).Text
                wkFrmSub.m_KAISYU_NM_TUDO = .Cells(m_curRow, 39).Text

                '締日1
                wkFrmSub.m_SIME_YMD1 = .Cells(m_curRow, 40).Value

                '回収コード1
                wkFrmSub.m_KAISYU_CD1 = .Cells(m_curRow, 41).Text
                wkFrmSub.m_KAISYU_NM1 = .Cells(m_curRow, 42).Text

            End With

            If wkFrmSub.ShowDialog() = DialogResult.OK Then
                With Me.spdMaster.ActiveSheet
                    '   一覧更新
                    .Cells(m_curRow, 36).Value = wkFrmSub.m_SIME_TYPE
                    .Cells(m_curRow, 38).Text = wkFrmSub.m_KAISYU_CD_TUDO
                    .Cells(m_curRow, 39).Text = wkFrmSub.m_KAISYU_NM_TUDO
                    .Cells(m_curRow, 40).Text = wkFrmSub.m_SIME_YMD1
                    .Cells(m_curRow, 41).Text = wkFrmSub.m_KAISYU_CD1
                    .Cells(m_curRow, 42).Text = wkFrmSub.m_KAISYU_NM1

                    '一覧用コンボ変更
                    Me.cboItiranCombo.Items.RemoveAt(0)
                    Me.cboItiranCombo.Items.Insert(0, New GrapeCity.Win.Editors.ListItem( _
                                                        New GrapeCity.Win.Editors.SubItem(CreateSimeTypeString(m_curRow), "", ContentAlignment.MiddleLeft, False, True)))
                    Me.cboItiranCombo.Items(Me.cboItiranCombo.Items.Count - 1).Tag = "0"
                    Me.cboItiranCombo.SelectedIndex = 0

                    .Cells(m_curRow, 37).Text = Me.cboItiranCombo.Text

                    '   一覧用更新フラグをセット
                    .Cells(m_curRow, m_chgCol).Value = "1"

                    '   一覧用キー項目行色変更
                    .RowHeader.Rows(m_curRow).BackColor = FK01.gcolorChangeRow

                    Call SubChangeMode(MyMode.ItiranChanged)

                End With

            Else
                CType(Me.m_curEditor, GrapeCity.Win.Editors.GcComboBox).SelectedIndex = 0

            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message _
                     & ControlChars.CrLf _
                     & ControlChars.CrLf _
                     & st.GetMethod.ReflectedType.ToString _
                     & ControlChars.CrLf _
                     & st.GetMethod.Name
        Finally
            wkFrmSub.Dispose()
            wkFrmSub = Nothing

            If errMsg <> "" Then
                MessageBox.Show(errMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '該当名称変換
    Private Sub SetCurrentName(ByVal PI_Row As Integer)
        ' Shows "code name1 name2" of the row in lblCurrentName; empty cells leave extra spaces.
        Me.lblCurrentName.Text = _
        Me.spdMaster.ActiveSheet.Cells(PI_Row, 2).Text _
        & " " _
        & Me.spdMaster.ActiveSheet.Cells(PI_Row, 3).Text _
        & " " _
        & Me.spdMaster.ActiveSheet.Cells(PI_Row, 4).Text
    End Sub

    ''' <summary>
    ''' Trims the honorific in either honorific combo and mirrors it into txtKeisyoNm, which holds
    ''' whichever was validated last.
    ''' </summary>
    Private Sub cboKeisyoNm_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboItiranKeisyoNm.Validated, cboKeisyoNm.Validated
        Dim wkCombo As Ctl_GcColorCombo = CType(sender, Ctl_GcColorCombo)

        Me.txtKeisyoNm.Text = Trim(wkCombo.Text)
        wkCombo.Text = Me.txtKeisyoNm.Text
    End Sub

    Private Sub cboKeisyoNm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboItiranKeisyoNm.KeyPress, cboKeisyoNm.KeyPress
        Dim wkCombo As Ctl_GcColorCombo = CType(sender, Ctl_GcColorCombo)

        ' A full-width space typed into either honorific combo opens or closes its drop-down and
        ' is not inserted.
        If e.KeyChar = "　" Then
            e.Handled = True
            With CType(sender, Ctl_GcColorCombo)
                .DroppedDown = Not .DroppedDown
            End With
        End If
    End Sub

    ''' <summary>
    ''' Reapplies the payee rule and passes the checkbox to txtCd_ModifiedChanged, which marks the
    ''' record changed in edit mode.
    ''' </summary>
    Private Sub chkOyaFl_CheckedChanged(sender As Object, e As EventArgs) Handles chkOyaFl.CheckedChanged
        Dim errMsg As String = ""

        Try
            Call SetStatusOyaIzonKoumoku(Me.chkOyaFl.Checked)
            Call txtCd_ModifiedChanged(sender, Nothing)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetMethod.ReflectedType.ToString & ControlChars.CrLf & st.GetMethod.Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    Private Sub chkFbFl_CheckedChanged(sender As Object, e As EventArgs) Handles chkFbFl.CheckedChanged
        Dim errMsg As String = ""

        Try
            Call txtCd_ModifiedChanged(sender, Nothing)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            errMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & st.GetMethod.ReflectedType.ToString & ControlChars.CrLf & st.GetMethod.Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Locks the fee controls from TesuuryoFl. The value is read through m_listTesuuryoFl because
    ''' index and value differ there (index 0 is value 1). Value 1 opens the fee calculation combo,
    ''' and opens the fee only when the calculation value is 1 (固定). Otherwise both are locked, the
    ''' calculation reset to index 0 (自動) and the fee set to 0.
    ''' </summary>
    Private Sub cboTesuuryoFl_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTesuuryoFl.SelectedIndexChanged
        ' 手数料区分="1"時に④手数料区分ｺﾝﾎﾞ="1"時  ＝＞手数料編集可能
        '                                 "0"時  ＝＞手数料編集不可能
        '                  "0"時             ＝＞手数料編集不可能
        If CType(m_listTesuuryoFl.Item(cboTesuuryoFl.SelectedIndex).value, Integer) = 1 Then '1の時は編集可能にする
            Me.cboFbTesuryoFl.ReadOnly = False
            Me.cboFbTesuryoFl.TabStop = True
            If CType(m_listFbTesuryoFl.Item(cboFbTesuryoFl.SelectedIndex).value, Integer) = 1 Then
                Me.txtFbTesuryo.ReadOnly = False
                Me.txtFbTesuryo.TabStop = True
            Else
                Me.txtFbTesuryo.ReadOnly = True
                Me.txtFbTesuryo.TabStop = False
                Me.txtFbTesuryo.Value = 0
            End If
        Else
            Me.cboFbTesuryoFl.ReadOnly = True
            Me.cboFbTesuryoFl.TabStop = False
            Me.cboFbTesuryoFl.SelectedIndex = 0
            Me.txtFbTesuryo.ReadOnly = True
            Me.txtFbTesuryo.TabStop = False
            Me.txtFbTesuryo.Value = 0
        End If

    End Sub

    ''' <summary>
    ''' In m_listFbTesuryoFl index equals value, so SelectedIndex is tested directly: 1 (固定) opens
    ''' the fee, 0 (自動) locks it at 0, and -1 changes nothing.
    ''' </summary>
    Private Sub cboFbTesuryoFl_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboFbTesuryoFl.SelectedIndexChanged
        If CStr(cboFbTesuryoFl.SelectedIndex) = "1" Then
            Me.txtFbTesuryo.ReadOnly = False
            Me.txtFbTesuryo.TabStop = True
        ElseIf CStr(cboFbTesuryoFl.SelectedIndex) = "0" Then
            Me.txtFbTesuryo.ReadOnly = True
            Me.txtFbTesuryo.TabStop = False
            Me.txtFbTesuryo.Value = 0
        End If

    End Sub

    '条件詳細を指定されたサイズに変更します
    Private Sub btnJokenSyosai_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnJokenSyosai.Click
        ' Toggles the detail search group between 20 px and the height saved in the constructor,
        ' moving both header panels by the same difference. Example: with a saved height of 120,
        ' collapsing shrinks each panel by 100 and expanding adds 100 back.
        Dim pnl As Panel

        If Me.grpJokenSyosai.Height = 20 Then
            grpJokenSyosai.Height = m_grpSyosaiHeight
            pnl = Me.pnlItiranHead
            pnl.Height = pnl.Height + (m_grpSyosaiHeight - 20)
            pnl = Me.pnlItiranJoken
            pnl.Height = pnl.Height + (m_grpSyosaiHeight - 20)

        Else

            grpJokenSyosai.Height = 20

            pnl = Me.pnlItiranHead
            pnl.Height = pnl.Height - (m_grpSyosaiHeight - 20)
            pnl = Me.pnlItiranJoken
            pnl.Height = pnl.Height - (m_grpSyosaiHeight - 20)

        End If

    End Sub

#End Region

    ''' <summary>
    ''' Releases the designer's component container before the base class disposes the form.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub


#Region "モジュール内 定数定義"

#End Region

#Region "モジュール内 列挙定義"

#Region "画面状態"
    ''' <summary>
    ''' Screen states passed to SubChangeMode; m_mode keeps the latest one.
    ''' </summary>
    Private Enum MyMode
        ''' <summary>初期化エラー</summary>
        InitErr
        ''' <summary>一覧 初期化</summary>
        ItiranInit
        ''' <summary>一覧 編集中</summary>
        ItiranChanged
        ''' <summary>個別 初期化</summary>
        KobetuInit
        ''' <summary>個別 新規入力</summary>
        KobetuAdd
        ''' <summary>個別 更新待ち</summary>
        KobetuEdit
        ''' <summary>個別 編集中</summary>
        KobetuEditChanged
    End Enum

#End Region

#Region "Grid列名 構造"
    ''' <summary>Grid列名</summary>
    Public Enum enmCol
        '変更フラグ
        HenkoFlg = 0
        '削除ボタン
        DelBtn

        '特殊取引先コード
        Cd
        '特殊取引先コード(副)
        Nm1
        '特殊取引先名(名称)
        Nm2
        '敬称名
        KeisyoNm
        '略称
        Rm
        '検索コード
        Km
        '〒
        PostNo
        '住所1
        Adr1
        '住所2
        Adr2
        '電話番号
        Telno
        'FAX番号
        Faxno
        'メールアドレス
        Mail
        'URL
        Url
        '備考(全角全項目)
        Bikou
        '備考2(全角全項目)
        Bikou2
        '備考3(全角全項目)
        Bikou3
        '仕訳区分1
        SirskKbn1
        '仕訳区分2
        SirskKbn2
        '仕訳区分3
        SirskKbn3
        '仕訳区分4
        SirskKbn4
        '仕訳区分5
        SirskKbn5
        '事業区分
        JigyouCd
        '事業区分
        JigyouRm
        '部門コード
        SirskBnrCd
        '部門略称
        SirskBnrNm
        '課コード
        EigTntCd
        '課略称
        EigTntRm
        '仕訳種別（コード）
        SirskSyubetu
        '仕訳種別（コード）
        SirskSyubetuNm
        '地区コード
        TikuCd
        '地区名
        TikuNm
        '親会社FL
        OyaFl
        '親会社FL（コード）
        OyaFlNm
        '支払先区分
        SihskCd
        '締処理基準日種別（コード）
        SimeType
        '締処理基準日種別（コード）
        SimeTypeNm
        '短期入金回収予定科目コード
        KaisyuCdTudo
        '短期入金回収予定科目コード
        KaisyuNmTudo
        '締処理基準日
        SimeYmd1
        '現金等コード
        KaisyuCd1
        '現金等名称
        KaisyuNm1
        '消費税処理区分（コード）
        TaxProcFl
        '消費税処理区分（コード）
        TaxProcFlNm
        '軽減税率適用（コード）
        GenkakeFl
        '軽減税率適用（コード）
        GenkakeFlNm
        '丸め処理方法
        TaxHsuFl
        '丸め処理方法
        TaxHsuFlNm
        '消費税（本体）端数処理方法
        KngHsuFl
        '消費税（本体）端数処理方法
        KngHsuFlNm
        '手数料種類（コード）
        TkaSyurui
        '手数料種類（コード）
        TkaSyuruiNm
        '掛率
        TkaKakeRate
        '手数料種類（コード）（立替入金データ用）
        TkaSyuruiRent
        '手数料種類（コード）（立替入金データ用）
        TkaSyuruiRentNm
        '掛率（立替入金データ用）
        TkaKakeRateRent
        '数字を漢数字に（コード）
        ChuPrnFl
        '数字を漢数字に（コード）
        ChuPrnFlNm
        '手数料回収（コード）
        TesuuryoFl
        '手数料回収（コード）
        TesuuryoFlNm
        'データ種類
        TegataSite
        '口座コード
        KozaCd
        '口座名称
        KozaNm
        '相殺科目
        SousaiTokskCd
        '相殺科目
        SousaiTokskRm
        '稟議フラグ
        YayoiHjo
        '代人作成処理
        DaijinHjo
        '部課長フラグ
        BugyoTorisk
        '仕入マニュフラグ
        SiyoKbn
        '仕入マニュフラグ
        SiyoKbnNm
        '振込作成（コード）
        FbFl
        '振込作成（コード）
        FbFlNm
        '振込銀行（金融機関）仕向先金融機関コード
        FbBankCd
        '振込銀行（金融機関）仕向先金融機関名称
        FbBankNm
        '振込銀行（金融機関）仕向先金融機関名称（カナ）
        FbBankKn
        '振込銀行（金融機関）仕向先支店コード
        FbSitenCd
        '振込銀行（金融機関）仕向先支店名称
        FbSitenNm
        '振込銀行（金融機関）仕向先支店名称(カナ)
        FbSitenKn
        '仕向口座番号
        FbKozaNo
        '仕向口座種類
        FbKozaSyu
        '仕向口座種類
        FbKozaSyuNm
        '仕向依頼人名称(カナ)
        FbKozaKn
        '振込手数料負担（コード）
        FbTakoFl
        '振込手数料負担（コード）
        FbTakoFlNm
        '振込手数料回収（コード）
        FbTesuryoFl
        '振込手数料回収（コード）
        FbTesuryoFlNm
        '手数料（自社手取り管理科目）
        FbTesuryo
        '振込不能時（コード）
        FbFuriHouFl
        '振込不能時（コード）
        FbFuriHouFlNm
        '車載稟議書フラグ
        ShaSimYmd
        '発行頻度
        Hindo
        '登録日時
        TrkYmd
        '更新日時
        MntYmd
        '登録者
        Inpman
        'カウンタ
        Cnter
    End Enum
#End Region

#Region "対象選択 列挙"
    ''' <summary>対象選択</summary>
    Public Enum enmTaisyo
        ''' <summary>一覧</summary>
        Itiran
        ''' <summary>個別</summary>
        Kobetu
    End Enum
#End Region

#End Region

#Region "モジュール内 構造体定義"

    ''' <summary>重複チェック</summary>
    Public Structure hjoCheck
        ''' <summary>
        ''' Code and grid row of one accounting-code entry. rowIdx lets FindSameHjoIdx skip the row
        ''' being checked.
        ''' </summary>
        Dim hjoCd As String
        Dim rowIdx As Integer
        ''' <summary>
        ''' Resets to an empty code and rowIdx -1, which matches no grid row.
        ''' </summary>
        Public Sub Initialize()
            Me.hjoCd = ""
            Me.rowIdx = -1
        End Sub
    End Structure

#End Region

#Region "モジュール内 変数定義"

#End Region

End Class
