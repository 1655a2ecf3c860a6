' Maintains customer master records in two views: a FarPoint sheet (spdMaster) that lists, edits,
' adds and deletes many customers at once, and a single-record panel (pnlKobetu) that loads one
' customer by code. In the sheet, ShowEditor lays one floating editor over the active cell, and
' edits set the change column so KousinToksk can sort rows into adds, updates and deletes.
' Searches run on bgWorkerHyoji into m_tokskData. Saves run on bgWorkerKousin after
' FncErrCheckItiran or FncErrCheckKobetu pass, and TokskWriteList writes everything in one
' transaction. SubChangeMode drives the function keys, and btnF5.Enabled doubles as the
' unsaved-changes flag.
Imports System.Data.SqlClient  'SQLServer接続用
Imports VBReport.Viewer
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Presentations.Layout
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports MstDef
Imports GrapeCity.Win.Editors.Fields
Imports VBReport.Document
Imports VBReport.CellReport
Imports VBReport.CellReportSetting
Imports VBReport.Shared
Imports FarPoint.Win
Imports VB = Microsoft.VisualBasic
Imports System.ComponentModel
Imports System.Security.Permissions

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CustomerMasterForm
    Inherits FRM_COM01_001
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
    ''' Row of the cell the floating grid editor belongs to. ShowItiranPanel sets it to -1 so the
    ''' first ShowEditor sees a row change and refreshes lblCurrentName. FormClosing and SubF6Syori
    ''' treat a negative value as "no cell entered yet" and fall back to row 0, column 2 when they
    ''' restore the editor.
    ''' </summary>
    Private m_curRow As Integer
    ''' <summary>
    ''' Column paired with m_curRow. ShowEditor updates both together and calls ShowSetumei only
    ''' when the pair really changes. SetItiranCboList, the lookup handler and ShowSimeTypeSubGamen
    ''' all read the pair to know which cell they write to.
    ''' </summary>
    Private m_curCol As Integer
    ''' <summary>
    ''' The one input control currently shown over the active grid cell. It is Nothing when that
    ''' cell gets no editor: outside the sheet, no add or edit permission, the code column of a
    ''' stored row, or SetEditor chose none. Scroll handlers only reposition it when it is set, and
    ''' ShowEditor's Finally focuses it or falls back to spdMaster.
    ''' </summary>
    Private m_curEditor As Control

    ''' <summary>
    ''' Index of the hidden change-flag column. An existing row holding 1 here is treated as edited:
    ''' FncErrCheckItiran validates it and KousinToksk sends it as an update. Stored rows without
    ''' the flag are ignored on save.
    ''' </summary>
    Private m_chgCol As Integer     '変更列
    ''' <summary>
    ''' Index of the delete check-box column. A checked row that has a registration stamp becomes a
    ''' delete. A checked row without one is simply skipped by both validation and saving, so
    ''' ticking it discards a typed-in row.
    ''' </summary>
    Private m_delCol As Integer     '削除
    ''' <summary>
    ''' Index of the customer code column. SetSpdCellLock locks it on rows that already carry a
    ''' registration stamp, so codes can only be typed on new rows. New codes are checked for
    ''' duplicates both in the database and among earlier new rows of the sheet.
    ''' </summary>
    Private m_cdCol As Integer      '取引先コード項目
    ''' <summary>
    ''' Name and short-name columns are two of the fields FncErrCheckItiran requires on every new or
    ''' changed row. Their indexes are kept in fields so the check and the focus-on-error use the
    ''' same numbers.
    ''' </summary>
    Private m_nmCol As Integer      '取引先名１項目
    Private m_rmCol As Integer      '取引先略称項目
    ''' <summary>
    ''' Index of the registration timestamp column, 107. Its text is the form's test for whether a
    ''' row already exists in the database. Blank means a row typed in the grid that will be
    ''' inserted; non-blank means a loaded row that can only be updated or deleted.
    ''' </summary>
    Private m_trkCol As Integer     '取引先キー項目
    ''' <summary>
    ''' Mode last passed to SubChangeMode, recorded even when the mode was not recognised.
    ''' txtKobetuNm1_Validated reads it so the name is copied into AccountingCodeBox only while a
    ''' new customer is being added.
    ''' </summary>
    Private m_mode As MyMode
    '一覧→個別画面遷移用の変数
    Private m_targetHjo As hjoCheck

    'コンポーネント デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents pnlKobetu As System.Windows.Forms.Panel
    Friend WithEvents lblTikuRm As System.Windows.Forms.Label
    ''' <summary>
    ''' Shows MNT_YMD of a loaded customer. KobetuInitContorl clears it, and so does the detail-view
    ''' copy in SubF11Syori, because a copied record has no maintenance date yet.
    ''' </summary>
    Friend WithEvents lblMntYmd As System.Windows.Forms.Label
    ''' <summary>
    ''' Runs FncShowItiran. SubChangeMode's fresh-sheet mode enables it only with view permission,
    ''' and F1 in the sheet view calls the same handler.
    ''' </summary>
    Friend WithEvents btnHyoji As System.Windows.Forms.Button
    ''' <summary>
    ''' Opens the customer's URL and mail address through the shell; both handlers do nothing while
    ''' their text box is blank or whitespace.
    ''' </summary>
    Friend WithEvents btnUrl As System.Windows.Forms.Button
    Friend WithEvents btnMail As System.Windows.Forms.Button
    ''' <summary>
    ''' Save worker. SubF5Syori starts it only after validation passes and leaves the form disabled
    ''' meanwhile. Its DoWork runs KousinToksk, and its RunWorkerCompleted re-enables the form and
    ''' reopens the current view.
    ''' </summary>
    Friend WithEvents bgWorkerKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtItiranKm As MiteRio.Ctl_GcColorText
    ''' <summary>
    ''' The three remark boxes are limited to 40 characters in the constructor; ShowSetumei quotes
    ''' that as 20 full-width or 40 half-width characters.
    ''' </summary>
    Friend WithEvents txtBikou As MiteRio.Ctl_GcColorText
    ''' <summary>
    ''' Panel holding lblSetumei, which is docked Fill. ShowSetumei and the Enter handlers write one
    ''' line of help text there for whatever control or cell has focus.
    ''' </summary>
    Friend WithEvents pnlSetumei As System.Windows.Forms.Panel
    Friend WithEvents txtTokskBnrCd As MiteRio.Ctl_GcCdBox
    ''' <summary>
    ''' Shows the classification name of a loaded customer; it is filled from TOKSK_BNR_NM in
    ''' txtCd_Validated rather than looked up again.
    ''' </summary>
    Friend WithEvents lblTokskBnrNm As System.Windows.Forms.Label
    ''' <summary>
    ''' Filled from m_listTokskSyubetu, whose values 0 and 1 sit at indexes 0 and 1. That is why
    ''' txtCd_Validated and ReadOyaIzonKoumoku can set SelectedIndex straight from the stored
    ''' TOKSK_SYUBETU value.
    ''' </summary>
    Friend WithEvents cboTokskSyubetu As MiteRio.Ctl_GcColorCombo
    ''' <summary>
    ''' The five one-character category boxes map to sheet columns 98 to 102. Enter on txtTokskKbn5,
    ''' the last one, jumps back to txtNm1 through the form KeyDown handler.
    ''' </summary>
    Friend WithEvents txtTokskKbn5 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtTokskKbn4 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtTokskKbn3 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtTokskKbn2 As MiteRio.Ctl_GcColorText
    Friend WithEvents txtTokskKbn1 As MiteRio.Ctl_GcColorText
    ''' <summary>
    ''' Billing-customer code. When chkOyaFl is checked it is read-only and forced to the customer's
    ''' own code. Otherwise it is typed, and its Validated handler copies the billing customer's
    ''' dependent settings.
    ''' </summary>
    Friend WithEvents txtSeqskCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblSeqskRm As System.Windows.Forms.Label
    ''' <summary>
    ''' Shows the last billing close and whether the invoice was issued, built by
    ''' CreateSeiqSimString from the loaded record.
    ''' </summary>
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
    ''' <summary>
    ''' Grid editors such as this one start hidden. ShowEditor moves the one SetEditor chooses over
    ''' the active cell, insets it 2 pixels inside the cell rectangle and shows it, and
    ''' ShowItiranPanel hides them all again.
    ''' </summary>
    Friend WithEvents txtItiranNum As MiteRio.Ctl_GcColorNum
    ''' <summary>
    ''' Date editor for grid cells. ShowEditor loads it with the cell text stripped of slashes,
    ''' because the sheet shows dates with separators.
    ''' </summary>
    Friend WithEvents txtItiranDate As MiteRio.Ctl_GcColorDate
    ''' <summary>
    ''' Shared combo used for every list-backed grid column. SetItiranCboList refills it per column;
    ''' for the closing column its second entry opens the closing-settings dialog when the drop-down
    ''' closes.
    ''' </summary>
    Friend WithEvents cboItiranCombo As MiteRio.Ctl_GcColorCombo
    ''' <summary>
    ''' Tax-process combo. Its tag, not its index, is saved, because the list values are 0, 1, 2 and
    ''' 9.
    ''' </summary>
    Friend WithEvents cboTaxProcFl As MiteRio.Ctl_GcColorCombo
    Friend WithEvents cboGenkakeFl As MiteRio.Ctl_GcColorCombo
    Friend WithEvents cboTaxHsuFl As MiteRio.Ctl_GcColorCombo
    Friend WithEvents cboKngHsuFl As MiteRio.Ctl_GcColorCombo
    ''' <summary>
    ''' Visible only when m_canUseYayoi is set. lblDaijinHjo is moved onto its position, since at
    ''' most one accounting option is active.
    ''' </summary>
    Friend WithEvents lblYayoiHjo As System.Windows.Forms.Label
    Friend WithEvents cboNhnPrnFl As MiteRio.Ctl_GcColorCombo
    ''' <summary>
    ''' Filled from m_listSekPrnFl, values 0 and 1 at indexes 0 and 1. ReadOyaIzonKoumoku sets its
    ''' SelectedIndex from the billing customer's SEK_PRN_FL, relying on index and value matching.
    ''' </summary>
    Friend WithEvents cboSekPrnFl As MiteRio.Ctl_GcColorCombo
    ''' <summary>
    ''' Office combo in the detail view. SetItiranCboList copies its items into the grid combo for
    ''' column 19, so both views offer the same offices.
    ''' </summary>
    Friend WithEvents cboJigyou As MiteRio.Ctl_GcColorCombo
    ''' <summary>
    ''' Trade-account code. It is required when transfer debit uses the trade account, and it
    ''' becomes read-only for customers billed through another customer.
    ''' </summary>
    Friend WithEvents txtKozaCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblKozaNm As System.Windows.Forms.Label
    ''' <summary>
    ''' Marks the customer as its own billing target. Its CheckedChanged handler runs
    ''' SetStatusOyaIzonKoumoku, which fills or clears txtSeqskCd and locks or unlocks every
    ''' billing-dependent control, so any code that sets Checked also changes those controls.
    ''' </summary>
    Friend WithEvents chkOyaFl As MiteRio.Ctl_ColorCheck
    ''' <summary>
    ''' Collection method for each-time billing. It is required for own-billing customers, and when
    ''' empty, Enter opens its lookup instead of moving on.
    ''' </summary>
    Friend WithEvents txtKaisyuCdTudo As MiteRio.Ctl_GcCdBox
    ''' <summary>
    ''' Usage combo filled from m_listSiyoKbn, whose order is 1, 2, 0. Defaults are therefore found
    ''' with GetValListIdx rather than by index.
    ''' </summary>
    Friend WithEvents cboSiyoKbn As MiteRio.Ctl_GcColorCombo
    Friend WithEvents pnlKobetu_3 As System.Windows.Forms.Panel
    Friend WithEvents pnlKobetu_4 As System.Windows.Forms.Panel
    Friend WithEvents pnlKobetu_2 As System.Windows.Forms.Panel
    Friend WithEvents pnlKobetu_1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Shown only when m_canUseDaijin is set. The constructor moves it onto AccountingCodeBox's
    ''' position, which works because at most one of the three accounting flags can be true.
    ''' </summary>
    Friend WithEvents txtDaijinHjo As MiteRio.Ctl_GcColorText
    ''' <summary>
    ''' Holds the transfer-debit controls. KobetuInitContorl hides it when gunyFB_HIKI_NYUKIN_OPTION
    ''' is 0, matching the sheet columns 65 to 76 that SetSpdDefine hides under the same setting.
    ''' </summary>
    Friend WithEvents pnlFurikae As System.Windows.Forms.Panel
    Friend WithEvents Label82 As System.Windows.Forms.Label
    ''' <summary>
    ''' Transfer-debit request flag, saved as 1 or 0. When it is checked on an own-billing customer,
    ''' FncErrCheckKobetu checks the debit account and that each collection method in use is a
    ''' single line of the Koufuri kind.
    ''' </summary>
    Friend WithEvents chkJidoHikiYouhi As MiteRio.Ctl_ColorCheck
    Friend WithEvents Label92 As System.Windows.Forms.Label
    ''' <summary>
    ''' Panel of the two debit-account radios. SetStatusOyaIzonKoumoku shades it with
    ''' CtlDef.lockedBackColor when the radios are disabled for customers billed elsewhere.
    ''' </summary>
    Friend WithEvents pnlJidoHikiKozaFl As System.Windows.Forms.Panel
    ''' <summary>
    ''' When this radio is checked, radSiyoOn_CheckedChanged makes the six debit bank boxes
    ''' read-only, removes them from the tab order and clears them. KousinToksk saves it as
    ''' JIDO_HIKI_KOZA_FL 0, which m_listJidoHikiKozaFl lists as using the trade account.
    ''' </summary>
    Friend WithEvents radJidoHikiKozaFl_KozaCd As MiteRio.Ctl_ColorRadio
    ''' <summary>
    ''' The alternative to the trade-account radio. When it is checked, all six bank boxes must be
    ''' filled, with exact lengths of 4, 3 and 7 for bank, branch and account number.
    ''' </summary>
    Friend WithEvents radJidoHikiKozaFl_Toksk As MiteRio.Ctl_ColorRadio
    Friend WithEvents pnlJidoKozaSyu As System.Windows.Forms.Panel
    ''' <summary>
    ''' Account-type radios. KousinToksk stores genmKozaSyu.Futu when radJidoKozaSyu_Futu is checked
    ''' and Toza otherwise, and loading checks whichever one matches the stored JIDO_KOZA_SYU.
    ''' </summary>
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
    ''' <summary>
    ''' Debit account number, limited to 7 characters. Both error checks demand exactly 7 after
    ''' trimming, so the limit and the check agree.
    ''' </summary>
    Friend WithEvents txtJidoKozaNo As MiteRio.Ctl_GcColorText
    Friend WithEvents txtJidoSitenNm As MiteRio.Ctl_GcColorText
    Friend WithEvents txtJidoSitenCd As MiteRio.Ctl_GcColorText
    Friend WithEvents txtJidoBankNm As MiteRio.Ctl_GcColorText
    ''' <summary>
    ''' Debit bank code, limited to 4 characters in the constructor. Both error checks require
    ''' exactly 4 after trimming when the customer supplies its own debit account.
    ''' </summary>
    Friend WithEvents txtJidoBankCd As MiteRio.Ctl_GcColorText
    ''' <summary>
    ''' These last three fields are not fully qualified. Label binds through project-level imports,
    ''' because this file does not import System.Windows.Forms. Ctl_GcColorText binds because the
    ''' class sits in the MiteRio namespace. Moving the file to another namespace or removing a
    ''' project import changes what these names resolve to.
    ''' </summary>
    Friend WithEvents Label81 As Label
    ''' <summary>
    ''' Transfer requester name, limited to 48 characters in the constructor. ShowSetumei reads that
    ''' MaxLength for its help text, and KobetuInitContorl hides the box with its caption when the
    ''' FB option setting is 0.
    ''' </summary>
    Friend WithEvents txtIraininNm As Ctl_GcColorText
    Friend WithEvents lblTitle_IraininNm As Label
End Class

Partial Public Class CustomerMasterForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Set by spdMaster_MouseDown and cleared by Enter, EnterCell and LeaveCell. spdMaster_Enter
    ''' pushes focus back to the floating editor only when this is False, so a mouse click on the
    ''' grid selects its cell instead of being redirected to the old editor.
    ''' </summary>
    Private m_SpdMouseDownFlg As Boolean = False

    ''' <summary>
    ''' Builds the form. Permissions and accounting options are read into MDL_M32_Main before
    ''' SetSpdDefine, which hides sheet columns from those flags, and MakeSentakuList runs before
    ''' SetComboItem so the combos copy filled lists. Which view appears first is decided later in
    ''' the Load handler; both panels stay hidden here.
    ''' </summary>
    Public Sub New()

        InitializeComponent()

        ' Collects any failure text. The Finally block shows it and sets DialogResult to Abort, so
        ' every failure in the constructor, including those reported by the FK04 combo fillers,
        ' ends the same way.
        Dim strErrInfo As String = ""
        ' Receives the permission level for the M35 and M36 lookups. Only a value above 0 turns on
        ' the matching carrier or sender fields.
        Dim intKengen As Integer

        Try
            ' The window caption copies the title label, so both show the same text.
            Me.Text = lblFrmTitle.Text
            lblSetumei.Text = ""
            ' Cleared before any cell is entered, so the scroll and focus handlers, which act only
            ' when an editor exists, do nothing until ShowEditor picks one.
            m_curEditor = Nothing
            ' Both views start hidden. FRM_M32_001_Load shows one of them through ShowItiranPanel
            ' or ShowKobetuPanel.
            pnl1.Visible = False
            pnlKobetu.Visible = False

            ' Permission results go into shared MDL_M32_Main fields, which SubChangeMode,
            ' SetSpdCellLock, SpdAddRow, ShowEditor and the detail handlers read later, so they
            ' must be set before any of those run.
            MDL_M32_Main.m_kengenHyj = FK01_Kengen_CanSyokai(-1)
            MDL_M32_Main.m_kengenAdd = FK01_Kengen_CanAdd(-1)
            MDL_M32_Main.m_kengenEdt = FK01_Kengen_CanEdit(-1)
            MDL_M32_Main.m_kengenDel = FK01_Kengen_CanDelete(-1)

            ' All three flags are cleared first and the ElseIf chain sets at most one. That lets
            ' lblDaijinHjo and txtDaijinHjo share the position of lblYayoiHjo and
            ' AccountingCodeBox, and lets the error checks take exactly one accounting column per
            ' row.
            MDL_M32_Main.m_canUseYayoi = False
            MDL_M32_Main.m_canUseBugyo_i = False
            MDL_M32_Main.m_canUseDaijin = False
            If gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Yayoi Then
                MDL_M32_Main.m_canUseYayoi = True
            ElseIf gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Bugyo_i Then
                MDL_M32_Main.m_canUseBugyo_i = True
            ElseIf gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Daijin Then
                MDL_M32_Main.m_canUseDaijin = True
            End If

            ' WinForms docks controls starting from the back of the z-order. Each call moves its
            ' panel to the back, so pnlTitle ends up docked first, then pnlFoot, pnlSetumei, pnl1
            ' and pnlKobetu. The edge panels therefore claim their space before the Fill panels
            ' take the rest.
            pnlKobetu.SendToBack()
            pnl1.SendToBack()
            pnlSetumei.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            ' The list panel and the sheet fill their parents so the spreadsheet grows with the
            ' window. ResizeEditor keeps the floating editor aligned when columns or rows change
            ' size.
            pnlItiran.Dock = DockStyle.Fill
            spdMaster.Dock = DockStyle.Fill

            ' On failure SetSpdDefine shows its own message and returns -255. The constructor then
            ' stops early with strErrInfo still empty, so no second message or Abort result
            ' follows.
            If SetSpdDefine() <> 0 Then
                Exit Sub
            End If

            ' The three data-access objects are built on the same gcnnMain connection and shared
            ' through MDL_M32_Main. m_clsToksk also supplies the m_Com01 object that
            ' TokskWriteList uses for its transaction.
            MDL_M32_Main.m_clsToksk = New CLS_M32_Toksk(gcnnMain)
            MDL_M32_Main.m_clsTokskBnr = New CLS_M31_TokskBnr(gcnnMain)
            MDL_M32_Main.m_clsKaisyu = New CLS_M23_Kaisyu(gcnnMain)

            ' Target list for the background search. GetToksk fills it in bgWorkerHyoji_DoWork,
            ' and the completion handler copies it into the sheet row by row.
            m_tokskData = New List(Of CLS_M32_Toksk.gtypToksk)

            ' Fills the shared value/name lists. Everything below that copies them into combos,
            ' and every later GetValListNm lookup for a sheet cell, depends on this having run.
            Call MakeSentakuList()

            ' All grid editors start hidden; ShowEditor later moves whichever one SetEditor
            ' chooses over the active cell.
            cboItiranCombo.Visible = False
            cboItiranKeisyoNm.Visible = False
            cboItiranNyukinGrpKbn.Visible = False
            txtItiranMstCd.Visible = False
            txtItiranNum.Visible = False
            txtItiranCd.Visible = False
            txtItiranStr.Visible = False
            txtItiranDate.Visible = False
            txtItiranKm.Visible = False
            txtItiranYayoiHjo.Visible = False
            txtItiranBugyoTorisk.Visible = False
            txtItiranDaijinHjo.Visible = False

            ' These lengths are also read back by ShowSetumei for its help text. txtNm1's 100 is
            ' shown as 50 full-width or 100 half-width characters, because the help divides
            ' MaxLength by 2 for full-width text.
            txtNm1.MaxLength = 100
            txtNm2.MaxLength = 100
            txtRm.MaxLength = 20
            KanaNameBox.MaxLength = 100
            txtKeisyoNm.MaxLength = 4
            txtPostNo.MaxLength = 8
            txtAdr1.MaxLength = 100
            txtAdr2.MaxLength = 100
            txtTelno.MaxLength = 27
            FaxNumberBox.MaxLength = 27
            txtMail.MaxLength = 50
            txtUrl.MaxLength = 50
            txtBikou.MaxLength = 40
            txtBikou2.MaxLength = 40
            txtBikou3.MaxLength = 40
            txtGotantou1.MaxLength = 20
            txtGotantou2.MaxLength = 20
            txtGotantou3.MaxLength = 20
            txtGotantou4.MaxLength = 20
            txtGotantou5.MaxLength = 20
            cboNyukinGrpKbn.MaxLength = 10
            txtIraininNm.MaxLength = 48
            ' The debit bank, branch and account-number limits of 4, 3 and 7 match the exact
            ' lengths both error checks demand for an own debit account.
            txtJidoBankCd.MaxLength = 4
            txtJidoBankNm.MaxLength = 15
            txtJidoSitenCd.MaxLength = 3
            txtJidoSitenNm.MaxLength = 15
            txtJidoKozaNo.MaxLength = 7
            txtJidoMeigi.MaxLength = 30
            AccountingCodeBox.MaxLength = 24
            txtItiranYayoiHjo.MaxLength = 24
            txtBugyoTorisk.MaxLength = 13
            txtItiranBugyoTorisk.MaxLength = 13
            txtDaijinHjo.MaxLength = 4
            txtItiranDaijinHjo.MaxLength = 4

            ' The detail box and its grid twin get the same Format string, so a value typed in
            ' either view passes the same input filter.
            AccountingCodeBox.Format = "Ｍ"
            txtItiranYayoiHjo.Format = "Ｍ"

            ' The FK04 fillers write any error text into strErrInfo. The Finally block then shows
            ' it before marking the form Abort, even though construction continues past these
            ' calls.
            Call FK04_SetCombo_Jigyou(True, strErrInfo, New Object() {cboItiranJigyou})
            Call FK04_SetCombo_Jigyou(True, strErrInfo, New Object() {cboJigyou})
            Call FK04_SetCombo_Keisyo(True, strErrInfo, New Object() {cboItiranKeisyoNm, cboKeisyoNm})

            ' Each combo gets the list names as item text and the values as item tags. Saving
            ' reads SelectedItem.Tag, so the tags, not the indexes, carry the stored codes.
            Call SetComboItem(MDL_M32_Main.m_listTokskSyubetu, cboTokskSyubetu)
            Call SetComboItem(MDL_M32_Main.m_listTaxProcFl, cboTaxProcFl)
            Call SetComboItem(MDL_M32_Main.m_listGenkakeFl, cboGenkakeFl)
            Call SetComboItem(MDL_M32_Main.m_listTaxHsuFl, cboTaxHsuFl)
            Call SetComboItem(MDL_M32_Main.m_listKngHsuFl, cboKngHsuFl)
            Call SetComboItem(MDL_M32_Main.m_listTkaSyurui, cboTkaSyurui)
            Call SetComboItem(MDL_M32_Main.m_listTkaSyuruiRent, cboTkaSyuruiRent)
            Call SetComboItem(MDL_M32_Main.m_listNhnPrnFl, cboNhnPrnFl)
            Call SetComboItem(MDL_M32_Main.m_listSekPrnFl, cboSekPrnFl)
            Call SetComboItem(MDL_M32_Main.m_listTesuuryoFl, cboTesuuryoFl)
            Call SetComboItem(MDL_M32_Main.m_listSiyoKbn, cboSiyoKbn)

            ' Closing-day choices are 1 through 27 plus 99. The help text for this combo gives 99
            ' for month end, and KobetuInitContorl selects the last item, 99, for a new customer.
            cboSimeYmd1.Items.Clear()
            For intDay As Integer = 1 To 27
                cboSimeYmd1.Items.Add(CStr(intDay))
            Next
            cboSimeYmd1.Items.Add("99")

            pnlKobetuBody.Dock = DockStyle.Fill

            ' The grid code editor copies the detail code box's length, IME mode and format, so
            ' codes typed in the sheet obey the same limits as codes typed in the detail view.
            With txtItiranCd
                .MaxLength = txtCd.MaxLength
                .ImeMode = txtCd.ImeMode
                .Format = txtCd.Format
            End With

            ' The full height of the detailed-criteria group is remembered, then the toggle
            ' handler is called once. Because the height is not 20, it collapses the group to 20
            ' and shrinks both header panels by the difference; a 120-pixel group would shrink
            ' them by 100.
            m_grpSyosaiHeight = grpJokenSyosai.Height
            Call btnJokenSyosai_Click(Nothing, Nothing)

            ' Default search criteria. With every closing-type and tax-type box checked,
            ' bgWorkerHyoji_DoWork builds SimeType 1 + 4 = 5 and TaxProcKbn 1 + 2 + 4 + 8 = 15,
            ' which selects all kinds.
            radSearchNm.Checked = True
            txtJoken.Text = ""
            chkFindSimeTuki.Checked = True
            chkFindSimeTudo.Checked = True
            chkFindTaxProcIkkatu.Checked = True
            chkFindTaxProcSoto.Checked = True
            chkFindTaxProcUti.Checked = True
            chkFindTaxProcIkkatu.Checked = True
            chkFindTaxProcNasi.Checked = True
            txtFindSeqskCd.Text = ""
            txtFindSimebi.Text = ""
            txtFindAdr.Text = ""
            txtFindTokskBnrCd.Text = ""
            txtFindEigTntCd.Text = ""

            ' The five category captions come from global settings. A blank caption is replaced
            ' with a fixed placeholder so the label is never empty.
            lblTokskKbn1.Text = gstrTOKSK_KBN1
            lblTokskKbn2.Text = gstrTOKSK_KBN2
            lblTokskKbn3.Text = gstrTOKSK_KBN3
            lblTokskKbn4.Text = gstrTOKSK_KBN4
            lblTokskKbn5.Text = gstrTOKSK_KBN5
            If Trim(lblTokskKbn1.Text) = "" Then
                lblTokskKbn1.Text = "名称未設定"
            End If
            If Trim(lblTokskKbn2.Text) = "" Then
                lblTokskKbn2.Text = "名称未設定"
            End If
            If Trim(lblTokskKbn3.Text) = "" Then
                lblTokskKbn3.Text = "名称未設定"
            End If
            If Trim(lblTokskKbn4.Text) = "" Then
                lblTokskKbn4.Text = "名称未設定"
            End If
            If Trim(lblTokskKbn5.Text) = "" Then
                lblTokskKbn5.Text = "名称未設定"
            End If

            ' The carrier fields are used only with a positive permission for program M35. Without
            ' it the label, code box and name label are hidden and m_canUseUnsou stays False.
            MDL_M32_Main.m_canUseUnsou = False
            Call FK01_GetKengen("M35", "9999", intKengen, strErrInfo)
            If intKengen > 0 Then
                MDL_M32_Main.m_canUseUnsou = True
            Else
                lblUnsou.Visible = False
                txtUnsouCd.Visible = False
                lblUnsouRm.Visible = False
            End If

            ' Same rule for the sender fields, keyed on program M36 and m_canUseSoufu.
            MDL_M32_Main.m_canUseSoufu = False
            Call FK01_GetKengen("M36", "9999", intKengen, strErrInfo)
            If intKengen > 0 Then
                MDL_M32_Main.m_canUseSoufu = True
            Else
                lblSoufu.Visible = False
                txtSoufuCd.Visible = False
                lblSoufuRm.Visible = False
            End If

            ' When the system is set to start on the login office, the sheet's office filter is
            ' preselected from gstrInpJigyou.
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                Call FK04_GetComboSelectIndex(CObj(cboItiranJigyou), gstrInpJigyou, True, 0, 0)
            End If

            txtSousaiSirskCd.m_SeqSansyoGamen = True

            ' Only the controls of the one accounting option in use are shown; the other two pairs
            ' stay hidden.
            lblYayoiHjo.Visible = MDL_M32_Main.m_canUseYayoi
            AccountingCodeBox.Visible = MDL_M32_Main.m_canUseYayoi
            lblBugyoTorisk.Visible = MDL_M32_Main.m_canUseBugyo_i
            txtBugyoTorisk.Visible = MDL_M32_Main.m_canUseBugyo_i
            lblDaijinHjo.Visible = MDL_M32_Main.m_canUseDaijin
            txtDaijinHjo.Visible = MDL_M32_Main.m_canUseDaijin

            ' lblDaijinHjo and txtDaijinHjo reuse the positions of lblYayoiHjo and
            ' AccountingCodeBox. Since at most one accounting flag is True, only one pair is ever
            ' visible there.
            lblDaijinHjo.Location = lblYayoiHjo.Location
            txtDaijinHjo.Location = AccountingCodeBox.Location

            lblSetumei.Dock = DockStyle.Fill

            ' The title menu is built last, after all controls are prepared, and SetMyTitleMenu
            ' wires every menu item to TitleMenuItem_Click.
            titleMenu.Visible = True
            Call SetMyTitleMenu()

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message names the form
            ' type and the constructor. Every handler in the form builds its error text the same
            ' way.
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            strErrInfo = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString() & vbCrLf & stFrame.GetMethod().Name

        Finally

            ' Any collected error ends construction with a warning and DialogResult.Abort, which a
            ' caller can test after showing the form.
            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.DialogResult = DialogResult.Abort
            End If

        End Try

    End Sub

    '------------------------------------------------------------
    'タイトルメニューの設定
    '------------------------------------------------------------
    Private Sub SetMyTitleMenu()

        ' Errors here are only shown. The menu may be left partly built, but the form carries on.
        Dim strErrInfo As String = ""

        Try

            ' FK01_SetTitleMenu supplies the shared menu items; the extra drop-down with the
            ' default-settings item is appended after them.
            Call FK01_SetTitleMenu(Me.titleMenu)

            Dim soData As New ToolStripMenuItem
            soData.Text = "その他(&O)"
            Me.titleMenu.Items.Add(soData)

            Dim soSyokiti As New ToolStripMenuItem
            soSyokiti.Text = "初期値設定(&D)"
            soData.DropDownItems.Add(soSyokiti)

            ' Every top-level ToolStripMenuItem and each of its direct drop-down items gets
            ' TitleMenuItem_Click; deeper sub-menus are not wired. This runs once from the
            ' constructor, and a second call would attach the handler twice.
            For li_count = 0 To Me.titleMenu.Items.Count - 1
                If TypeOf Me.titleMenu.Items(li_count) Is ToolStripMenuItem Then
                    AddHandler DirectCast(Me.titleMenu.Items(li_count), ToolStripMenuItem).Click, AddressOf TitleMenuItem_Click
                    Dim titleItem As ToolStripMenuItem = DirectCast(Me.titleMenu.Items(li_count), ToolStripMenuItem)
                    For li_count2 = 0 To titleItem.DropDownItems.Count - 1
                        AddHandler titleItem.DropDownItems(li_count2).Click, AddressOf TitleMenuItem_Click
                    Next
                End If
            Next

        Catch ex As Exception
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            strErrInfo = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString() & vbCrLf & stFrame.GetMethod().Name

        Finally

            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub

    'メニューのクリック
    Private Sub TitleMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim strErrInfo As String = ""

        Try
            Dim sptTitleMenuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

            ' Items that carry a Tag open another program through FK01_OpenPg, using the tag as
            ' its id. Untagged items are matched by caption, so the Case text must equal the
            ' caption given in SetMyTitleMenu exactly, access-key marker included.
            If Not sptTitleMenuItem.Tag Is Nothing Then

                Me.Cursor = Cursors.WaitCursor
                Call FK01_OpenPg(CStr(sptTitleMenuItem.Tag))
                ' The UI thread sleeps one second with the wait cursor showing before the cursor
                ' is restored.
                System.Threading.Thread.Sleep(1000)
                Me.Cursor = Cursors.Default
            Else
                Select Case sptTitleMenuItem.Text
                    Case "初期値設定(&D)"
                        ' The default-settings dialog is shown modally with this form as owner.
                        Dim frm As New DefaultSettingsForm
                        frm.ShowDialog(Me)
                End Select
            End If

        Catch ex As Exception
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            strErrInfo = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString() & vbCrLf & stFrame.GetMethod().Name

        Finally

            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Runs after construction. It registers the program as active, sets shortcuts and restores the
    ''' saved window placement. It then opens either the detail view for a code passed in the
    ''' startup parameters or the view that was open when the form last closed.
    ''' </summary>
    Private Sub FRM_M32_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim strErrInfo As String = ""
        Dim strBuf As String = ""

        Try
            ' A negative result jumps to Exit_Sub. The Finally block still runs and shows any text
            ' FK01_UpdateActivePG put in strErrInfo.
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strErrInfo) < 0 Then
                GoTo Exit_Sub
            End If

            ' The control names are passed through their Name properties, so the list follows
            ' renames. It covers the grid editors and several code boxes of the detail view.
            Call SetShortcuts(Me, GcShortcut1, New String() {
                      txtItiranBugyoTorisk.Name, txtItiranCd.Name, txtItiranDate.Name, txtItiranKm.Name, txtItiranMstCd.Name, txtItiranNum.Name, txtItiranStr.Name _
                    , txtItiranYayoiHjo.Name, txtItiranDaijinHjo.Name _
                    , cboItiranCombo.Name, cboItiranNyukinGrpKbn.Name, cboItiranKeisyoNm.Name _
                    , txtCd.Name, txtEigTntCd.Name, txtSeqskCd.Name, txtKaisyuCdTudo.Name _
                    , txtKaisyuCd1.Name, txtChuketKaisyuCd.Name, txtHonketKaisyuCd.Name, txtTokskKbn5.Name}, True)

            ' WindowState is stored as the enum's number text written by the closing handler. A
            ' saved Maximized state restores maximized and skips size and position, and Minimized
            ' is ignored so the form never reopens minimized. Any other state restores width,
            ' height, top and left, each only if its key was read and is non-empty.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strBuf) = 0 And strBuf <> "" Then
                If strBuf = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strBuf <> CStr(FormWindowState.Minimized) Then
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strBuf) = 0 And strBuf <> "" Then
                        Me.Width = CInt(strBuf)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strBuf) = 0 And strBuf <> "" Then
                        Me.Height = CInt(strBuf)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strBuf) = 0 And strBuf <> "" Then
                        Me.Top = CInt(strBuf)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strBuf) = 0 And strBuf <> "" Then
                        Me.Left = CInt(strBuf)
                    End If
                End If
            End If

            ' A third startup parameter, index 2, is taken as a customer code. The detail view
            ' opens with it, and txtCd is validated to load or start that record. Without it the
            ' last view is restored.
            If gstrAddParam.Length > 2 Then
                If ShowKobetuPanel(gstrAddParam(2)) < 0 Then
                    GoTo Exit_Sub
                End If
            Else
                ' SyokiGamen holds the CStr of m_curTaisyo saved at close. "0" (Itiran) reopens
                ' the sheet view with reset criteria; any other value or a missing key opens the
                ' empty detail view.
                If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "SyokiGamen", strBuf) = 0 And strBuf <> "" Then
                    If strBuf = CStr(0) Then
                        If ShowItiranPanel(True) < 0 Then
                            GoTo Exit_Sub
                        End If
                    Else
                        Call ShowKobetuPanel("")
                    End If
                Else
                    Call ShowKobetuPanel("")
                End If
            End If

        Catch ex As Exception
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            strErrInfo = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString() & vbCrLf & stFrame.GetMethod().Name

        Finally

            If strErrInfo <> "" Then
                MessageBox.Show(strErrInfo, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try
Exit_Sub:
    End Sub

    ''' <summary>
    ''' Asks for confirmation while btnF5 is enabled, which the form uses as its unsaved-changes
    ''' flag. On No it cancels the close and puts focus back where the user was. Otherwise it logs
    ''' the exit and saves the current view and window placement for the next Load.
    ''' </summary>
    Private Sub FRM_M32_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        '//**************************
        '//処理概要：画面が閉じる時の処理
        '//引数　　：対象イベント
        '//戻り値　：対象イベント
        '//**************************

        If btnF5.Enabled Then

            ' The default button is No, so pressing Enter on the prompt keeps the form open.
            If MessageBox.Show("終了してよろしいですか？", "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then

                e.Cancel = True
                ' Focus is restored the same way SubF6Syori does it: the grid editor at the
                ' current cell, or row 0, column 2 when no cell has been entered (m_curRow is -1),
                ' or txtNm1 in the detail view.
                Select Case m_curTaisyo
                    Case enmTaisyo.Itiran
                        If m_curRow < 0 Then
                            Call ShowEditor(0, 2)
                        Else
                            Call ShowEditor(m_curRow, m_curCol)
                        End If
                    Case enmTaisyo.Kobetu
                        Me.ActiveControl = txtNm1
                End Select

                Exit Sub
            End If

        End If

        ' These keys are exactly the ones FRM_M32_001_Load reads back. Width, height and position
        ' are written even when maximized, but Load ignores them in that case.
        Call FK01_WriteOpeLog("終了", "")

        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "SyokiGamen", CStr(m_curTaisyo))

        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))

        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))

        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

    End Sub

    ''' <summary>
    ''' Form-level key handling. It is ignored while a custom control's drop-down is open, so Enter
    ''' and arrows act inside the list, and while the form is disabled during background work.
    ''' </summary>
    Private Sub FRM_M32_001_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        If GetCustomControlIsDroppedDown(Me.ActiveControl) Then
            Exit Sub
        End If

        If Not Me.Enabled Then
            Exit Sub
        End If

        Select Case e.KeyCode
            Case Keys.Return
                ' Enter on the last category box skips straight to txtNm1 instead of the next tab
                ' stop. The key is marked handled so the box does not process it as well.
                Select Case Me.ActiveControl.Name
                    Case "txtTokskKbn5"
                        Me.ActiveControl = txtNm1
                        e.Handled = True

                End Select

            ' F1 only acts in the sheet view, where it runs the same search as the display button.
            Case Keys.F1
                If m_curTaisyo = enmTaisyo.Itiran Then
                    e.Handled = True
                    Call btnHyoji_Click(Nothing, Nothing) 'btnHyoji_Click
                End If

        End Select
    End Sub

End Class

Partial Public Class CustomerMasterForm
    Inherits FRM_COM01_001

#Region " 定数定義 "

#End Region

#Region " スプレッドの定義 "
    ''' <summary>スプレッドの表示スタイルを定義する【ヘッダー処理】</summary> 
    Private Function SetSpdDefine() As Integer
        ' Collects style-creation failure text from SpdComm and any exception text; Finally shows
        ' it once.
        Dim strMsg As String = ""
        ' Stays -255 unless every step reaches the end. Each style helper that returns non-zero
        ' exits the Try with strMsg already filled, and the constructor stops on that result.
        Dim intRtn As Integer = -255

        Try

            'スプレッドのタブ表示設定
            spdMaster.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always

            'フォーカスインディケータの設定
            SpdComm.SetFocusIndicator(spdMaster)

            '日本語入力モード初期化
            SpdComm.ChangeInputmap(spdMaster)

            'ブロック選択の設定
            spdMaster.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None

            'セル参照形式をR1C1形式にする
            spdMaster.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

            ' Only one cell can be selected at a time, which matches the single floating editor
            ' that follows the active cell.
            With spdMaster.ActiveSheet.Models.Selection
                '選択ポリシー：単一選択
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                '選択単位：ｾﾙ単位
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
            End With
            '操作モード
            spdMaster.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.Normal

            'ﾁｪｯｸﾎﾞｯｸｽｽﾀｲﾙ(SpdComm内共通関数を利用）
            If SpdComm.AddNamedStyle_CheckBox(spdMaster, C_STYLENAME_DELCHK, strMsg, False, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try

            '文字列[CHAR]
            If SpdComm.AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT, strMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try
            '文字列[CHAR](右寄せ）
            If SpdComm.AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT_RIGHT, strMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try
            '金額型
            If SpdComm.AddNamedStyle_Currency(spdMaster, C_STYLENAME_INTEGER, 0, 0.0, 999999999.0, True, strMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Try

            '■列幅の設定
            With spdMaster.ActiveSheet
                '列・行数指定（列数には必ず行選択ヘッダ分の１列を加える）
                .ColumnCount = 111
                ' Rows are created later by SpdAddRow and the search completion handler, never
                ' here. The 111 columns, 0 to 110, line up one-to-one with the members of enmCol.
                .RowCount = 0
                '----各　列幅設定----
                '行選択ヘッダ(dummy)
                .Columns(0).Visible = False
                'ｺｰﾄﾞ
                With .Columns(2)
                    ' Column 2 is the customer code. Double-clicking it opens the detail view, and
                    ' it is editable only on rows without a registration stamp.
                    .Label = "ｺｰﾄﾞ"
                    .Width = 110
                End With
                '名称１
                With .Columns(3)
                    .Label = "名称１"
                    ' The two name columns are 290 pixels wide. Name 1 is required on every new or
                    ' changed row; name 2 is optional.
                    .Width = 290
                End With
                '名称２
                With .Columns(4)
                    .Label = "名称２"
                    .Width = 290
                End With
                '敬称
                With .Columns(5)
                    .Label = "敬称"
                    .Width = 60
                End With
                '略名
                With .Columns(6)
                    .Label = "略名"
                    .Width = 150
                End With
                'カナ
                With .Columns(7)
                    .Label = "カナ"
                    .Width = 180
                End With
                '郵便番号
                With .Columns(8)
                    .Label = "郵便番号"
                    .Width = 70
                End With
                '住所１
                With .Columns(9)
                    .Label = "住所１"
                    .Width = 290
                End With
                '住所２
                With .Columns(10)
                    .Label = "住所２"
                    .Width = 290
                End With
                '電話番号
                With .Columns(11)
                    .Label = "電話番号"
                    .Width = 130
                End With
                'FAX
                With .Columns(12)
                    .Label = "FAX"
                    .Width = 130
                End With
                'ﾒｰﾙ
                With .Columns(13)
                    .Label = "メール"
                    .Width = 200
                End With
                'URL
                With .Columns(14)
                    .Label = "URL"
                    .Width = 200
                End With
                '備考
                With .Columns(15)
                    .Label = "備考"
                    .Width = 290
                End With
                '備考2
                With .Columns(16)
                    .Label = "備考2"
                    .Width = 290
                End With
                '備考3
                With .Columns(17)
                    .Label = "備考3"
                    .Width = 290
                End With
                '得意先区分5
                .ColumnHeader.Cells(0, 98).ColumnSpan = 5
                ' Columns 98 to 102 share one header caption through ColumnSpan 5. Each holds a
                ' one-character category and is 25 pixels wide.
                With .Columns(98)
                    .Label = "得意先区分1～5"
                    .Width = 25
                End With
                .Columns(99).Width = 25
                .Columns(100).Width = 25
                .Columns(101).Width = 25
                .Columns(102).Width = 25
                '事業所ｺｰﾄﾞ戻し
                .Columns(18).Visible = False
                ' Columns 18 and 19 follow the pattern used across the sheet: a hidden left column
                ' holds the stored code and the visible right column its display name.
                ' SetItiranCboList selects the combo entry by reading the cell at PI_Col - 1, so
                ' every list-backed column must sit just right of its code column.
                With .Columns(19)
                    .Label = "事業所"
                    .Width = 100
                End With
                '分類
                .ColumnHeader.Cells(0, 96).ColumnSpan = 2
                ' Classification, sales rep and area are code/name pairs under one spanned header.
                ' The name columns 97, 21 and 95 are locked by SetSpdCellLock and filled by
                ' txtItiranMstCd_SansyoSelected after a lookup.
                With .Columns(96)
                    .Label = "得意先分類"
                    .Width = 60
                End With
                .Columns(97).Width = 100
                '担当者
                .ColumnHeader.Cells(0, 20).ColumnSpan = 2
                ' Sales-rep code in 20 is required on every new or changed row; the rep's short
                ' name goes into 21.
                With .Columns(20)
                    .Label = "営業担当"
                    .Width = 60
                End With
                .Columns(21).Width = 100
                '得意先種別（ｺｰﾄﾞ戻し)
                .Columns(45).Visible = False
                ' Column 45 keeps the customer-type value and 46 shows its name from
                ' m_listTokskSyubetu.
                With .Columns(46)
                    .Label = "得意先種別"
                    .Width = 95
                End With
                '地区
                .ColumnHeader.Cells(0, 94).ColumnSpan = 2
                With .Columns(94)
                    .Label = "地区"
                    .Width = 60
                End With
                .Columns(95).Width = 100
                '代金請求先
                .Columns(22).Visible = False
                ' Column 22 holds the use-as-billing value, 1 or 0 per m_listSeqSiyoKbn, and
                ' drives SetSpdCellLock_ByLine. A 0 opens the billing-customer code in column 24
                ' and locks the billing-dependent columns; a 1 does the reverse.
                With .Columns(23)
                    .Label = "請求先として使用"
                    .Width = 100
                End With
                ' Billing-customer code. Own-billing rows get it overwritten with their own code
                ' during validation; other rows must name a different customer.
                With .Columns(24)
                    .Label = "請求先"
                    .Width = 125
                End With
                '入金グループ
                With .Columns(25)
                    ' Payment group. It is editable only on own-billing rows, and the grid edits
                    ' it through cboItiranNyukinGrpKbn, whose choices are reloaded after each
                    ' search.
                    .Label = "入金ｸﾞﾙｰﾌﾟ"
                    .Width = 110
                End With
                '締切形式
                With .Columns(27)
                    ' Column 27 only shows a summary that CreateSimeTypeString builds from the
                    ' hidden closing columns 26 and 28 to 38. Changes go through its combo, where
                    ' the second entry opens FRM_M32_003.
                    .Label = "締切形式"
                    .Width = 300
                End With
                ' Hidden closing detail: 26 holds SIME_TYPE, 28-29 KAISYU_CD_TUDO and its name, 30
                ' SIME_YMD1, 31-32 KAISYU_CD1 and its name, 33-35 the CHUKET values and 36-38 the
                ' HONKET values. KousinToksk saves from these cells, not from the visible summary.
                .Columns(26).Visible = False
                .Columns(28).Visible = False
                .Columns(29).Visible = False
                .Columns(30).Visible = False
                .Columns(31).Visible = False
                .Columns(32).Visible = False
                .Columns(33).Visible = False
                .Columns(34).Visible = False
                .Columns(35).Visible = False
                .Columns(36).Visible = False
                .Columns(37).Visible = False
                .Columns(38).Visible = False
                '与信常備終了日
                With .Columns(39)
                    ' Credit columns 39 to 42. The dates are shown formatted by Com06_DayFmt and
                    ' saved with slashes removed. The amounts 40 and 42 use the integer style on
                    ' new and loaded rows.
                    .Label = "与信常備終了日"
                    .Width = 110
                End With
                '与信常備限度額
                With .Columns(40)
                    .Label = "与信常備限度額"
                    .Width = 110
                End With
                With .Columns(41)
                    .Label = "与信臨時終了日"
                    .Width = 120
                End With
                With .Columns(42)
                    .Label = "与信臨時限度額"
                    .Width = 110
                End With
                '出荷先用・非表示
                .Columns(47).Visible = False
                '税処理区分
                With .Columns(48)
                    .Label = "税処理区分"
                    .Width = 110
                End With
                '現行欄非表示
                .Columns(49).Visible = False
                '消費税現掛区分
                With .Columns(50)
                    ' The cash/credit choice is checked against the tax value: tax value 0 cannot
                    ' be paired with cash/credit value 2.
                    .Label = "現掛区分"
                    .Width = 100
                End With
                '端数処理区分
                .Columns(51).Visible = False
                With .Columns(52)
                    .Label = "税端数区分"
                    .Width = 90
                End With
                '金額端数処理区分
                .Columns(53).Visible = False
                With .Columns(54)
                    .Label = "金額端数区分"
                    .Width = 95
                End With
                '基準単価用（非表示）
                .Columns(82).Visible = False
                '販売単価種類
                With .Columns(83)
                    .Label = "販売単価種類"
                    .Width = 120
                End With
                '販売単価掛け率
                With .Columns(84)
                    ' The sales and rental rate columns 84 and 87 use the integer style and start
                    ' at 100 on new rows. 82 and 85 hold the hidden price-type values.
                    .Label = "販売単価掛率"
                    .Width = 70
                End With
                .Columns(85).Visible = False
                'レンタル単価種類
                With .Columns(86)
                    .Label = "ﾚﾝﾀﾙ単価種類"
                    .Width = 120
                End With
                'レンタル単価掛け率
                With .Columns(87)
                    .Label = "ﾚﾝﾀﾙ単価掛率"
                    .Width = 70
                End With
                .Columns(88).Visible = False
                '納品書区分(ｺｰﾄﾞ戻し)
                With .Columns(89)
                    ' Delivery-note and invoice print settings: 88 and 43 hold the values, 89 and
                    ' 44 the names. The invoice setting is one of the columns that depend on the
                    ' billing customer.
                    .Label = "納品書種類"
                    .Width = 85
                End With
                '請求書区分(ｺｰﾄﾞ戻し)
                .Columns(43).Visible = False
                With .Columns(44)
                    .Label = "請求書種類"
                    .Width = 85
                End With
                '運送会社
                .ColumnHeader.Cells(0, 90).ColumnSpan = 2
                With .Columns(90)
                    ' Carrier and sender are code/name pairs whose name columns, 91 and 93, are
                    ' always locked and filled by lookups.
                    .Label = "運送会社"
                    .Width = 125
                End With
                .Columns(91).Width = 160
                ' The carrier pair is hidden when m_canUseUnsou is False; the sender pair below
                ' follows m_canUseSoufu the same way.
                If m_canUseUnsou = False Then
                    .Columns(90).Visible = False
                    .Columns(91).Visible = False
                End If
                '送付元
                .ColumnHeader.Cells(0, 92).ColumnSpan = 2
                With .Columns(92)
                    .Label = "送付元"
                    .Width = 125
                End With
                .Columns(93).Width = 160
                If m_canUseSoufu = False Then
                    .Columns(92).Visible = False
                    .Columns(93).Visible = False
                End If
                '手数料負担区分
                .Columns(55).Visible = False
                ' This header cell is aligned to the bottom because its caption spans two lines.
                .ColumnHeader.Cells(0, 56).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Bottom
                With .Columns(56)
                    .Label = "手数料" & vbCrLf & "負担区分"
                    .Width = 85
                End With
                '手形サイト
                With .Columns(57)
                    .Label = "手形ｻｲﾄ"
                    .Width = 60
                End With
                '取引口座
                .ColumnHeader.Cells(0, 58).ColumnSpan = 2
                ' Trade account code in 58 with the locked account name in 59. The lookup fills 59
                ' from m_Nm1 rather than m_Rm.
                With .Columns(58)
                    .Label = "取引口座"
                    .Width = 80
                End With
                .Columns(59).Width = 220
                'FB振替
                With .Columns(65)
                    .Label = "振込依頼人名"
                    .Width = 200
                End With
                With .Columns(66)
                    .Label = "FB" & vbCrLf & "振替依頼"
                    .Width = 70
                End With
                .Columns(67).Visible = False
                With .Columns(68)
                    ' Column 68 shows the debit-account choice whose value sits in hidden column
                    ' 67. A value of 0 keeps the bank columns 69 to 76 locked.
                    .Label = "引落口座指定"
                    .Width = 140
                End With
                'FB引き落とし
                With .Columns(69)
                    ' Bank, branch, type, number and holder columns 69 to 76 must all be filled,
                    ' with lengths 4, 3 and 7 for the codes and number, when the row supplies its
                    ' own debit account.
                    .Label = "引落銀行" & vbCrLf & "ｺｰﾄﾞ"
                    .Width = 70
                End With
                With .Columns(70)
                    .Label = "引落銀行名"
                    .Width = 120
                End With
                With .Columns(71)
                    .Label = "引落支店" & vbCrLf & "ｺｰﾄﾞ"
                    .Width = 70
                End With
                With .Columns(72)
                    .Label = "引落支店名"
                    .Width = 120
                End With
                '金融機関
                .Columns(73).Visible = False
                With .Columns(74)
                    .Label = "引落口座" & vbCrLf & "種別"
                    .Width = 70
                End With
                With .Columns(75)
                    .Label = "引落口座" & vbCrLf & "番号"
                    .Width = 70
                End With
                With .Columns(76)
                    .Label = "引落口座名義"
                    .Width = 180
                End With
                ' With the FB option setting at 0, every visible transfer column from 65 to 76 is
                ' hidden; 67 and 73 stay hidden in every case.
                If FK01.gunyFB_HIKI_NYUKIN_OPTION = 0 Then
                    .Columns(65).Visible = False
                    .Columns(66).Visible = False
                    .Columns(68).Visible = False
                    .Columns(69).Visible = False
                    .Columns(70).Visible = False
                    .Columns(71).Visible = False
                    .Columns(72).Visible = False
                    .Columns(74).Visible = False
                    .Columns(75).Visible = False
                    .Columns(76).Visible = False
                End If
                '相殺仕入先
                .ColumnHeader.Cells(0, 60).ColumnSpan = 2
                ' Offset supplier code in 60 with its locked short name in 61.
                With .Columns(60)
                    .Label = "相殺仕入先"
                    .Width = 110
                End With
                .Columns(61).Width = 140
                '先方担当者
                With .Columns(77)
                    ' Contact names 77 to 81 are free text saved as GOTANTOU1 to GOTANTOU5.
                    .Label = "先方担当者１"
                    .Width = 150
                End With
                With .Columns(78)
                    .Label = "先方担当者２"
                    .Width = 150
                End With
                With .Columns(79)
                    .Label = "先方担当者３"
                    .Width = 150
                End With
                With .Columns(80)
                    .Label = "先方担当者４"
                    .Width = 150
                End With
                With .Columns(81)
                    .Label = "先方担当者５"
                    .Width = 150
                End With
                '弥生補助科目
                With .Columns(62)
                    ' Only the accounting column matching the single enabled option is visible.
                    ' All three are still loaded from and saved to the record.
                    .Label = "弥生補助"
                    .Width = 200
                End With
                .Columns(62).Visible = m_canUseYayoi
                '奉行取引先
                With .Columns(63)
                    .Label = "奉行取引先"
                    .Width = 130
                End With
                .Columns(63).Visible = m_canUseBugyo_i
                '大臣補助ｺｰﾄﾞ
                With .Columns(64)
                    .Label = "大臣補助"
                    .Width = 80
                End With
                .Columns(64).Visible = m_canUseDaijin
                'id確認
                .Columns(103).Visible = False
                '使用区分
                With .Columns(104)
                    ' Column 103 holds the usage value, listed in the order 1, 2, 0, and 104 its
                    ' name.
                    .Label = "使用区分"
                    .Width = 100
                End With
                With .Columns(105)
                    .Label = "最終請求締切日"
                    .Width = 200
                End With
                With .Columns(106)
                    .Label = "最終請求確定日"
                    .Width = 200
                End With
                'stamp類
                With .Columns(107)
                    ' Columns 107 to 110 are system stamps that SetSpdCellLock always locks. The
                    ' text in 107 is the stored-row marker, and the counter in 110 is passed back
                    ' on update.
                    .Label = "登録日時"
                    .Width = 140
                End With
                With .Columns(108)
                    .Label = "更新日時"
                    .Width = 140
                End With
                With .Columns(109)
                    .Label = "入力担当者"
                    .Width = 95
                End With
                With .Columns(110)
                    .Label = "更新回数"
                    .Width = 70
                End With


            End With


            '列=0 以外を表示対象とする
            m_chgCol = 0
            ' Named indexes for the columns the rest of the form treats specially. They equal
            ' enmCol.HenkoFlg, DelBtn, Cd, Nm1, Rm and TrkYmd.
            m_delCol = 1
            m_cdCol = 2
            m_nmCol = 3
            m_rmCol = 6
            m_trkCol = 107
            ' Reached only after every style and column setting succeeded.
            intRtn = 0

        Catch ex As Exception
            'エラー時処理
            Dim Trace As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = Trace.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                     sf.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' 0 on success, -255 when any step failed; the message has already been shown.
        Return intRtn

    End Function
#End Region

    ''' <summary>スプレッドのセルのロック状態を設定する</summary> 
    ''' <param name="PI_FirstRow">開始行(必須）</param>
    ''' <param name="PI_LastRow">終了行(必須）</param>
    Private Function SetSpdCellLock(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer

        Dim iCol As Integer
        Dim iColL As Integer

        Dim lstLock As New List(Of System.Drawing.Point)
        Dim lstAble As New List(Of System.Drawing.Point)    'ロック状態が決定する時のみ状態を変更する

        SetSpdCellLock = -255

        Try
            PO_ErrMsg = ""
            'マスタでコード抜は新規操作領域とする。

            '1.マスタの削除権限がある場合
            If m_kengenDel = True Or spdMaster.ActiveSheet.Cells(PI_FirstRow, 107).Text = "" Then	'新規・分類変更投入行対応
                '1-1.行選択セルの状態を入力可にする。
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 1, PI_LastRow, 1, SpdComm.genmCellState.Editable_Skip)
                '1-2.行選択セルを入力可化する。
                spdMaster.ActiveSheet.Cells(PI_FirstRow, 1, PI_LastRow, 1).Locked = False
            Else
                '1-3.行選択セルの状態を入力不可にする。
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 1, PI_LastRow, 1, SpdComm.genmCellState.UnEditable_Skip)
                '1-4.行選択セルを入力不可化する。
                spdMaster.ActiveSheet.Cells(PI_FirstRow, 1, PI_LastRow, 1).Locked = True
            End If

            '２.マスタの追加権限、更新権限がある場合
            If (m_kengenAdd = True And spdMaster.ActiveSheet.Cells(PI_FirstRow, 107).Text = "") Or (m_kengenEdt = True And spdMaster.ActiveSheet.Cells(PI_FirstRow, 107).Text <> "") Then	'新規・分類変更投入行対応
                '各セルを入力可に戻す
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 2, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)

                If spdMaster.ActiveSheet.Cells(PI_FirstRow, 107).Text <> "" Then  '新規・ｺｰﾄﾞ変更投入行対応
                    'ｺｰﾄﾞ
                    SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 2, PI_LastRow, 2, SpdComm.genmCellState.UnEditable_Skip)
                End If

                iCol = 21 '担当者名
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, iCol, PI_LastRow, iCol, SpdComm.genmCellState.UnEditable_Skip)
                iCol = 97 '分類名
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, iCol, PI_LastRow, iCol, SpdComm.genmCellState.UnEditable_Skip)
                iCol = 95 '地区
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, iCol, PI_LastRow, iCol, SpdComm.genmCellState.UnEditable_Skip)
                iCol = 91 '運送会社
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, iCol, PI_LastRow, iCol, SpdComm.genmCellState.UnEditable_Skip)
                iCol = 93 '送付元
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, iCol, PI_LastRow, iCol, SpdComm.genmCellState.UnEditable_Skip)
                iCol = 59   '取引口座名
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, iCol, PI_LastRow, iCol, SpdComm.genmCellState.UnEditable_Skip)
                iCol = 61   '相殺仕入先名
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, iCol, PI_LastRow, iCol, SpdComm.genmCellState.UnEditable_Skip)

                iCol = 105 '請求締切最終日
                iColL = 110
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, iCol, PI_LastRow, iColL, SpdComm.genmCellState.UnEditable_Skip)
                If SetSpdCellLock_ByLine(PI_FirstRow, PI_LastRow, PO_ErrMsg) < 0 Then Exit Function
            Else
                '２-3.上記のIFが全てNoのとき、全セルを入力不可化する。
                SpdComm.SetCellState(spdMaster.ActiveSheet, PI_FirstRow, 1, PI_LastRow, spdMaster.ActiveSheet.ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)

            End If

            SetSpdCellLock = 0

        Catch ex As Exception
            'エラー時処理
            Dim Trace As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = Trace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                     sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                     sf.GetMethod.Name
        End Try

    End Function

    Private Function SetSpdCellLock_ByLine(ByVal PI_FirstRow As Integer, ByVal PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer

        SetSpdCellLock_ByLine = -255

        Dim lstLock As New List(Of System.Drawing.Point)
        Dim lstAble As New List(Of System.Drawing.Point)    'ロック状態が決定する時のみ状態を変更する

        Try
            PO_ErrMsg = ""

            For i As Integer = PI_FirstRow To PI_LastRow

                'd)請求先が「請求先として使用」の場合
                If CInt(spdMaster.ActiveSheet.Cells(i, 22).Value) = 0 Then
                    lstAble.Add(New System.Drawing.Point(24, i)) '請求先名称１
                    lstLock.Add(New System.Drawing.Point(25, i)) '入金グループ
                    lstLock.Add(New System.Drawing.Point(26, i)) '売掛締区分
                    lstLock.Add(New System.Drawing.Point(27, i)) '売掛締日
                    lstLock.Add(New System.Drawing.Point(43, i)) '請求書区分
                    lstLock.Add(New System.Drawing.Point(44, i)) '請求書種類
                    lstLock.Add(New System.Drawing.Point(53, i)) '端数処理区分
                    lstLock.Add(New System.Drawing.Point(54, i)) '金額処理区分
                    lstLock.Add(New System.Drawing.Point(47, i)) '出荷先
                    lstLock.Add(New System.Drawing.Point(48, i)) '税処理区分
                    lstLock.Add(New System.Drawing.Point(51, i)) '端数処理区分
                    lstLock.Add(New System.Drawing.Point(52, i)) '端数処理区分
                    lstLock.Add(New System.Drawing.Point(49, i)) '消費税現掛区分
                    lstLock.Add(New System.Drawing.Point(50, i)) '消費税現掛区分
                    lstLock.Add(New System.Drawing.Point(45, i)) '得意先種別
                    lstLock.Add(New System.Drawing.Point(46, i)) '得意先種別
                    lstLock.Add(New System.Drawing.Point(55, i)) '手数料負担区分
                    lstLock.Add(New System.Drawing.Point(56, i)) '手数料負担区分
                    lstLock.Add(New System.Drawing.Point(57, i)) '手形サイト
                    lstLock.Add(New System.Drawing.Point(58, i)) '取引口座
                    lstLock.Add(New System.Drawing.Point(59, i)) '取引口座
                    lstLock.Add(New System.Drawing.Point(60, i)) '相殺仕入先
                    lstLock.Add(New System.Drawing.Point(61, i)) '相殺仕入先
                    lstLock.Add(New System.Drawing.Point(62, i)) '弥生補助科目
                    lstLock.Add(New System.Drawing.Point(64, i)) '大臣補助科目
                    lstLock.Add(New System.Drawing.Point(63, i)) '奉行取引先
                    lstLock.Add(New System.Drawing.Point(39, i)) '与信限度額
                    lstLock.Add(New System.Drawing.Point(40, i)) '与信限度額
                    lstLock.Add(New System.Drawing.Point(41, i)) '与信限度額
                    lstLock.Add(New System.Drawing.Point(42, i)) '与信限度額

                    'FB振替
                    lstLock.Add(New System.Drawing.Point(65, i)) 'FB振替
                    spdMaster.ActiveSheet.Cells(i, 66).Locked = True   '振替依頼
                    lstLock.Add(New System.Drawing.Point(66, i)) 'FB振替

                    lstLock.Add(New System.Drawing.Point(68, i)) '引落指定
                    lstLock.Add(New System.Drawing.Point(69, i)) '引落銀行
                    lstLock.Add(New System.Drawing.Point(70, i)) '引落銀行
                    lstLock.Add(New System.Drawing.Point(71, i)) '引落支店
                    lstLock.Add(New System.Drawing.Point(72, i)) '引落支店
                    lstLock.Add(New System.Drawing.Point(73, i)) '引落口座
                    lstLock.Add(New System.Drawing.Point(74, i)) '引落口座
                    lstLock.Add(New System.Drawing.Point(75, i)) '引落口座
                    lstLock.Add(New System.Drawing.Point(76, i)) '引落口座
                Else
                    lstAble.Add(New System.Drawing.Point(25, i)) '入金グループ
                    lstAble.Add(New System.Drawing.Point(26, i)) '売掛締区分
                    lstAble.Add(New System.Drawing.Point(27, i)) '売掛締日
                    lstAble.Add(New System.Drawing.Point(43, i)) '請求書区分
                    lstAble.Add(New System.Drawing.Point(44, i)) '請求書種類
                    lstAble.Add(New System.Drawing.Point(53, i)) '端数処理区分
                    lstAble.Add(New System.Drawing.Point(54, i)) '金額処理区分
                    lstAble.Add(New System.Drawing.Point(47, i)) '出荷先
                    lstAble.Add(New System.Drawing.Point(48, i)) '税処理区分
                    lstAble.Add(New System.Drawing.Point(51, i)) '端数処理区分
                    lstAble.Add(New System.Drawing.Point(52, i)) '端数処理区分
                    lstAble.Add(New System.Drawing.Point(49, i)) '消費税現掛区分
                    lstAble.Add(New System.Drawing.Point(50, i)) '消費税現掛区分
                    lstAble.Add(New System.Drawing.Point(45, i)) '得意先種別
                    lstAble.Add(New System.Drawing.Point(46, i)) '得意先種別
                    lstAble.Add(New System.Drawing.Point(55, i)) '手数料負担区分
                    lstAble.Add(New System.Drawing.Point(56, i)) '手数料負担区分
                    lstAble.Add(New System.Drawing.Point(57, i)) '手形サイト
                    lstAble.Add(New System.Drawing.Point(58, i)) '取引口座
                    lstAble.Add(New System.Drawing.Point(60, i)) '相殺仕入先
                    lstAble.Add(New System.Drawing.Point(62, i)) '弥生補助科目
                    lstAble.Add(New System.Drawing.Point(64, i)) '大臣補助科目
                    lstAble.Add(New System.Drawing.Point(63, i)) '奉行取引先
                    lstAble.Add(New System.Drawing.Point(39, i)) '与信限度額
                    lstAble.Add(New System.Drawing.Point(40, i)) '与信限度額
                    lstAble.Add(New System.Drawing.Point(41, i)) '与信限度額
                    lstAble.Add(New System.Drawing.Point(42, i)) '与信限度額

                    'FB依頼
                    lstAble.Add(New System.Drawing.Point(65, i)) 'FB振込依頼人名
                    spdMaster.ActiveSheet.Cells(i, 66).Locked = False   '振替依頼
                    lstAble.Add(New System.Drawing.Point(66, i)) 'FB振替依頼
                    lstAble.Add(New System.Drawing.Point(68, i)) '引落指定

                    If CInt(spdMaster.ActiveSheet.Cells(i, 67).Value) = 0 Then
                        'FB引き落とし
                        lstLock.Add(New System.Drawing.Point(69, i)) '引落銀行
                        lstLock.Add(New System.Drawing.Point(70, i)) '引落銀行
                        lstLock.Add(New System.Drawing.Point(71, i)) '引落支店
                        lstLock.Add(New System.Drawing.Point(72, i)) '引落支店
                        lstLock.Add(New System.Drawing.Point(73, i)) '金融機関
                        lstLock.Add(New System.Drawing.Point(74, i)) '引落口座
                        lstLock.Add(New System.Drawing.Point(75, i)) '引落口座
                        lstLock.Add(New System.Drawing.Point(76, i)) '引落口座
                    Else
                        lstAble.Add(New System.Drawing.Point(69, i)) '引落銀行
                        lstAble.Add(New System.Drawing.Point(70, i)) '引落銀行
                        lstAble.Add(New System.Drawing.Point(71, i)) '引落支店
                        lstAble.Add(New System.Drawing.Point(72, i)) '引落支店
                        lstAble.Add(New System.Drawing.Point(73, i)) '金融機関
                        lstAble.Add(New System.Drawing.Point(74, i)) '引落口座
                        lstAble.Add(New System.Drawing.Point(75, i)) '引落口座
                        lstAble.Add(New System.Drawing.Point(76, i)) '引落口座
                    End If
                    lstLock.Add(New System.Drawing.Point(24, i)) '請求先名称１
                End If

            Next

            'ロック対象のセルを入力不可で確定
            For i As Integer = 0 To lstLock.Count - 1
                SpdComm.SetCellState(spdMaster.ActiveSheet, lstLock(i).Y, lstLock(i).X, SpdComm.genmCellState.UnEditable_Skip)
            Next

            'ロック解除対象のセルを入力可で確定
            For i As Integer = 0 To lstAble.Count - 1
                SpdComm.SetCellState(spdMaster.ActiveSheet, lstAble(i).Y, lstAble(i).X, SpdComm.genmCellState.Editable_NoSkip)
            Next

            SetSpdCellLock_ByLine = 0

        Catch ex As Exception
            'エラー時処理
            Dim Trace As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = Trace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                     sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                     sf.GetMethod.Name
        End Try

    End Function


End Class 'CustomerMasterForm

Partial Public Class CustomerMasterForm
    Inherits FRM_COM01_001

    'コントロール

    '画面モード

    '***********************************
    '機　能　: フォームモード変更
    '
    '引　数　: [PI_Mode]  I/O 変更モード
    '
    '戻り値　: 
    '
    '備　考　: 
    '
    '***********************************
    Private Sub SubChangeMode(PI_Mode As MyMode)
        Dim LP_ErrMsg As String = ""

        Try

            '画面モード設定
            Select Case PI_Mode
                Case MyMode.InitErr
                    '初期化処理中にエラーが発生した場合
                    pnlKobetu.Visible = False
                    pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)      '登録
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)      '追加
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)      '修正
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)      '表示
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)      '削除
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)     '一覧印刷
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)     '個別印刷

                Case MyMode.ItiranInit
                    btnF8.Text = "個別表示"
                    If MDL_M32_Main.m_kengenHyj = True Then
                        btnHyoji.Enabled = True
                    Else
                        btnHyoji.Enabled = False
                    End If
                    '一覧表示
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)      '登録：使用不可
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)        '追加：使用可
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)      '修正：使用不可
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)        '表示：使用可
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)      '削除：使用不可
                    If MDL_M32_Main.m_kengenHyj = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)   '一覧印刷：使用可
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)   '一覧印刷：使用不可
                    End If
                    If MDL_M32_Main.m_kengenAdd = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)   '個別印刷：使用可
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)   '個別印刷：使用不可
                    End If

                Case MyMode.ItiranChanged
                    If btnF5.Enabled = False Then
                        If MDL_M32_Main.m_kengenAdd = True Or MDL_M32_Main.m_kengenEdt = True Or MDL_M32_Main.m_kengenDel = True Then
                            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)   '登録：使用可
                        Else
                            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)   '登録：使用不可
                        End If
                    End If

                Case MyMode.KobetuInit
                    btnF8.Text = "一覧表示"
                    '個別初期
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)  '登録：使用不可
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)  '追加：使用不可
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)  '修正：使用不可
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)    '表示：使用可
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)  '削除：使用不可
                    If MDL_M32_Main.m_kengenHyj = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)   '一覧印刷：使用可
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)   '一覧印刷：使用不可
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)   '個別印刷：使用不可
                Case MyMode.KobetuAdd
                    '個別追加中
                    If MDL_M32_Main.m_kengenAdd = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)  '登録：使用可
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)  '登録：使用不可
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)  '追加：使用可(初期化として)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)  '修正：使用不可
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)    '表示：使用可
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)  '削除：使用不可
                    If MDL_M32_Main.m_kengenHyj = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)   '一覧印刷：使用可
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)   '一覧印刷：使用不可
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)   '個別印刷：使用不可


                Case MyMode.KobetuEdit
                    '個別編集
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)  '登録：使用不可
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)    '追加：使用可
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)  '修正：使用不可
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)    '表示：使用可
                    If MDL_M32_Main.m_kengenDel = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)  '削除：使用可
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)  '削除：使用不可
                    End If
                    If MDL_M32_Main.m_kengenHyj = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)   '一覧印刷：使用可
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)   '一覧印刷：使用不可
                    End If
                    If MDL_M32_Main.m_kengenAdd = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)   '個別印刷：使用可
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)   '個別印刷：使用不可
                    End If

                Case MyMode.KobetuEditChanged
                    '個別変更あり
                    If btnF5.Enabled = False Then
                        If MDL_M32_Main.m_kengenEdt = True Then
                            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)  '登録：使用可
                        End If
                    End If

                Case Else
                    LP_ErrMsg = "入力パラメータが不正です。PI_Mode = " & PI_Mode
            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            Dim LP_Frame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            LP_ErrMsg = ex.Message & vbCrLf & vbCrLf & LP_Frame.GetMethod().ReflectedType.ToString() & vbCrLf & LP_Frame.GetMethod().Name
        Finally
            If LP_ErrMsg <> "" Then
                MessageBox.Show(LP_ErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '***********************************
    '機　能　: 一覧画面の表示
    '
    '引　数　: [PI_JokenSyokika]  I/O 条件欄を初期化するかしないか
    '
    '戻り値　: 0       ：正常
    '          -255    ：例外エラー発生  
    '
    '備　考　: 
    '
    '***********************************
    Private Function ShowItiranPanel(Optional PI_JokenSyokika As Boolean = True) As Integer
        Dim LI_Ret As Integer
        Dim LP_ErrMsg As String = ""

        '初期化
        ShowItiranPanel = -255

        Try

            '一覧表示をセット
            m_curTaisyo = enmTaisyo.Itiran

            '画面をLoading状態にする
            SubChangeMode(MyMode.InitErr)

            '一覧シートを表示
            spdMaster.ActiveSheetIndex = 0

            '条件欄の初期化をするかしないか
            If PI_JokenSyokika = True Then
                radSearchNm.Checked = True      '「名称検索」をセット
                txtJoken.Text = ""              '検索条件
            End If
            lblCurrentName.Text = ""            '選択行の名称
            txtItiranMstCd.Visible = False      '編集コントロールを隠す
            txtItiranCd.Visible = False         '編集コントロールを隠す
            txtItiranStr.Visible = False        '編集コントロールを隠す
            cboItiranCombo.Visible = False      '編集コントロールを隠す
            txtItiranDate.Visible = False       '編集コントロールを隠す
            txtItiranKm.Visible = False         '編集コントロールを隠す
            txtItiranNum.Visible = False        '編集コントロールを隠す
            cboItiranKeisyoNm.Visible = False   '編集コントロールを隠す
            cboItiranNyukinGrpKbn.Visible = False   '編集コントロールを隠す
            txtItiranYayoiHjo.Visible = False   '編集コントロールを隠す
            txtItiranDaijinHjo.Visible = False   '編集コントロールを隠す
            txtItiranBugyoTorisk.Visible = False   '編集コントロールを隠す

            '一覧シートの再初期化
            spdMaster.ActiveSheet.RowCount = 0                              '一旦クリア
            LI_Ret = SpdAddRow()                                            'とりあえず行追加
            If LI_Ret < 0 Then Exit Try                                '関数が異常終了した場合

            spdMaster.ActiveSheet.SetActiveCell(0, 4)    '先頭セルからactiveにしないと、最下行移動後にSpreadに制御が移ったときに列移動で先頭列に戻れん
            spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
            spdMaster.ActiveSheet.SetActiveCell(0, 1)
            spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            m_curRow = -1

            '一覧パネルを表示
            pnl1.Dock = DockStyle.Fill
            pnl1.Visible = True

            '個別パネルを隠す
            pnlKobetu.Visible = False
            pnlKobetu.Dock = DockStyle.None

            '検索条件にカーソル
            Me.ActiveControl = txtJoken

            '画面の状態を変更
            SubChangeMode(MyMode.ItiranInit)

            '正常終了
            ShowItiranPanel = 0

        Catch ex As Exception
            Dim LP_Frame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            LP_ErrMsg = ex.Message & vbCrLf & vbCrLf & LP_Frame.GetMethod().ReflectedType.ToString() & vbCrLf & LP_Frame.GetMethod().Name
            SubChangeMode(MyMode.InitErr)
            Exit Try
        Finally
            If LP_ErrMsg <> "" Then
                MessageBox.Show(LP_ErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    '***********************************
    '機　能　: 個別画面を表示する関数
    '
    '引　数　: PI_Cd : コード
    '
    '戻り値　: 0       ：正常
    '          -255    ：例外エラー発生  
    '
    '備　考　: 
    '
    '***********************************
    Private Function ShowKobetuPanel(ByVal PI_Cd As String) As Integer
        Dim LP_ErrMsg As String = ""

        '初期化
        ShowKobetuPanel = -255

        Try

            PI_Cd = Trim(PI_Cd)

            '個別表示をセット
            m_curTaisyo = enmTaisyo.Kobetu

            '対象の内容表示
            KobetuInitContorl()

            ImeComp.SetReadingStringOutput(txtNm1, New ReadingStringOutput(KanaNameBox, ReadingStringOutputMode.Replace))

            '一覧パネルを隠す
            pnl1.Visible = False
            pnl1.Dock = DockStyle.None

            '個別パネルを表示
            pnlKobetu.Dock = DockStyle.Fill
            pnlKobetu.Visible = True
            Me.ActiveControl = txtCd

            '画面の状態を変更
            SubChangeMode(MyMode.KobetuInit)

            If PI_Cd <> "" Then
                txtCd.Text = PI_Cd     'コードをセット
                '個別エリアの表示
                Me.SelectNextControl(txtCd, True, True, True, True)     'Enterキーを自動的に押し、編集モードに入る
            End If

            '正常終了
            ShowKobetuPanel = 0

        Catch ex As Exception
            Dim LP_Frame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            LP_ErrMsg = ex.Message & vbCrLf & vbCrLf & LP_Frame.GetMethod().ReflectedType.ToString() & vbCrLf & LP_Frame.GetMethod().Name
            SubChangeMode(MyMode.InitErr)
            Exit Try
        Finally
            If LP_ErrMsg <> "" Then
                MessageBox.Show(LP_ErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    '***********************************
    '機　能　: 「表示」ボタンをクリックしたときにSpread画面を再作成する関数
    '
    '引　数　: なし
    '
    '戻り値　: 
    '
    '備　考　: 
    '
    '***********************************
    Private Sub btnHyoji_Click(sender As System.Object, e As System.EventArgs) Handles btnHyoji.Click
        FncShowItiran()
    End Sub


    '***********************************
    '機　能　: 一覧画面内のコード検索のテキスト上でマウスをダブルクリックしてしまった際の処理
    '
    '引　数　: なし
    '
    '戻り値　: 
    '
    '備　考　: 
    '
    '***********************************
    Private Sub txtItiranCd_DoubleClick(sender As Object, e As EventArgs) Handles txtItiranCd.DoubleClick

        SubF8Syori()
    End Sub

    '***********************************
    '機　能　: 一覧画面内のセルをダブルクリックしたときの処理
    '
    '引　数　:
    '
    '戻り値　: 
    '
    '備　考　: 
    '
    '***********************************
    Private Sub spdMaster_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMaster.CellDoubleClick

        If e.Column = 2 Then
            SubF8Syori()
        End If

    End Sub

    '***********************************
    '機　能　: 一覧画面で使用するコンボボックス・日付
    '
    '引　数　: 
    '
    '戻り値　: 
    '
    '備　考　: 
    '
    '***********************************
    Private Sub spdMaster_ButtonClicked(sender As Object, e As EditorNotifyEventArgs) Handles spdMaster.ButtonClicked
        Dim LP_SS As SheetView = spdMaster.ActiveSheet

        If LP_SS.ActiveColumnIndex = 66 Then

            '日付欄をプルダウンで選択後、行の使用フラグを「変更中」に変える
            LP_SS.Cells(spdMaster.ActiveSheet.ActiveRowIndex, m_chgCol).Value = "1"

            LP_SS.RowHeader.Rows(m_curRow).BackColor = gcolorChangeRow
        Else

            SetLineBackColor(e.Row)
        End If

        LP_SS = Nothing

        SubChangeMode(MyMode.ItiranChanged)

    End Sub


    '***********************************
    '機　能　: spreadの列幅調整
    '
    '引　数　:
    '
    '戻り値　: 
    '
    '備　考　: 
    '
    '***********************************
    Private Sub spdMaster_ColumnWidthChanged(sender As Object, e As ColumnWidthChangedEventArgs) Handles spdMaster.ColumnWidthChanged
        ResizeEditor()
    End Sub

    '***********************************
    '機　能　: spreadの行幅調整
    '
    '引　数　: なし
    '
    '戻り値　: 
    '
    '備　考　: 
    '
    '***********************************
    Private Sub spdMaster_RowHeightChanged(sender As Object, e As RowHeightChangedEventArgs) Handles spdMaster.RowHeightChanged
        ResizeEditor()
    End Sub

    '***********************************
    '機　能　: スプレッドにフォーカスしたときの処理
    '
    '引　数　: 
    '
    '戻り値　: 
    '
    '備　考　: 
    '
    '***********************************
    Private Sub spdMaster_Enter(sender As Object, e As EventArgs) Handles spdMaster.Enter
        'コントロールが最初にフォーカスを受け取った時にここに来る。移動中の解説表示をここから制御する

        If Not m_SpdMouseDownFlg Then
            'マウス押下でなかった時
            If Not m_curEditor Is Nothing Then
                If m_curEditor.Visible = True AndAlso m_curEditor.Enabled = True Then
                    Me.ActiveControl = m_curEditor
                End If
            End If
        End If
        m_SpdMouseDownFlg = False
        ShowSetumei(m_curRow, m_curCol)
    End Sub


    '***********************************
    '機　能　: スプレッド内の「F4」または「Enter」を押すと編集モードになり、
    '           値を入力したらその隣の欄に自動的に移る
    '
    '引　数　:
    '
    '戻り値　: 
    '
    '備　考　: 
    '
    '***********************************
    Private Sub spdMaster_EnterCell(sender As Object, e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdMaster.EnterCell
        m_SpdMouseDownFlg = False
        ShowEditor(e.Row, e.Column)

        '名称表示
        If m_curRow <> e.Row Then
            SetCurrentName(e.Row)
        End If

    End Sub


    '***********************************
    '機　能　: スプレッドのキーイベント処理（行移動処理のため、スプレッドのkeydown拡張処理）
    '
    '引　数　:
    '
    '戻り値　: 
    '
    '備　考　: 
    '
    '***********************************
    Private Sub spdMaster_KeyDown(sender As Object, e As KeyEventArgs) Handles spdMaster.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub


    '***********************************
    '機　能　: スプレッドを押して、他のセルに移っていくときの処理
    '
    '引　数　:
    '
    '戻り値　: 
    '
    '備　考　: 
    '
    '***********************************
    Private Sub spdMaster_LeaveCell(sender As Object, e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spdMaster.LeaveCell
        m_SpdMouseDownFlg = False
        HideEditor(True)
    End Sub


    '***********************************
    '機　能　: スプレッド左右スクロール時の処理
    '
    '引　数　: 
    '
    '戻り値　: 
    '
    '備　考　: 
    '
    '***********************************
    Private Sub spdMaster_LeftChange(sender As Object, e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spdMaster.LeftChange
        If Not m_curEditor Is Nothing AndAlso m_curCol >= spdMaster.ActiveSheet.FrozenColumnCount Then
            ResizeEditor()
        End If
    End Sub

    '***********************************
    '機　能　: マウスボタン押下時の処理
    '
    '引　数　: 
    '
    '戻り値　: 
    '
    '備　考　: 
    '
    '***********************************
    Private Sub spdMaster_MouseDown(sender As Object, e As MouseEventArgs) Handles spdMaster.MouseDown
        m_SpdMouseDownFlg = True
    End Sub


    '***********************************
    '機　能　: スプレッド上下スクロール時の処理
    '
    '引　数　: 
    '
    '戻り値　: 
    '
    '備　考　: 
    '
    '***********************************
    Private Sub spdMaster_TopChange(sender As Object, e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spdMaster.TopChange
        If Not m_curEditor Is Nothing AndAlso m_curRow >= spdMaster.ActiveSheet.FrozenRowCount Then
            ResizeEditor()
        End If
    End Sub


    '***********************************
    '機　能　:スプレッドのカレントセル変更処理（スプレッドのenter拡張処理）
    '
    '引　数　:  PI_Row : 行数
    '           PI_Col : 列数
    '
    '戻り値　: 
    '
    '備　考　: 
    '
    '***********************************
    Private Sub ShowEditor(PI_Row As Integer, PI_Col As Integer)
        Dim LP_ErrMsg As String = ""

        Try

            '範囲外のセルは対象外
            If PI_Row < 0 Or spdMaster.ActiveSheet.RowCount <= PI_Row Or
                PI_Col < 0 Or spdMaster.ActiveSheet.ColumnCount <= PI_Col Then
                Exit Try
            End If

            '名称表示を行う
            If m_curRow <> PI_Row Then
                SetCurrentName(PI_Row)
            End If

            If Not (m_curCol = PI_Col And m_curRow = PI_Row) Then
                m_curCol = PI_Col
                m_curRow = PI_Row
                ShowSetumei(PI_Row, PI_Col)
            End If

            m_curEditor = Nothing
            spdMaster.ActiveSheet.SetActiveCell(PI_Row, PI_Col)
            spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            'コードが入っていない行は追加されることを想定している、常に新規レコード表示状態
            If spdMaster.ActiveSheet.Cells(PI_Row, m_trkCol).Text = "" Then
                If MDL_M32_Main.m_kengenAdd = False Then Exit Try
            Else
                '修正権限なし、かつコード列はエディタを作らない
                If MDL_M32_Main.m_kengenEdt = False Then Exit Try
                If PI_Col = m_cdCol Then Exit Try
            End If

            SetEditor()

            If m_curEditor Is Nothing Then Exit Try

            'グリットコントロール属性
            If TypeOf m_curEditor Is GrapeCity.Win.Editors.GcComboBox Then

            ElseIf TypeOf m_curEditor Is GrapeCity.Win.Editors.GcNumber Then
                DirectCast(m_curEditor, GrapeCity.Win.Editors.GcNumber).Value = CDec(spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Value)
            ElseIf TypeOf m_curEditor Is GrapeCity.Win.Editors.GcDateTime Then
                DirectCast(m_curEditor, GrapeCity.Win.Editors.GcDateTime).Text = Replace(spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text, "/", "")
            Else
                m_curEditor.Text = spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If
            If m_curEditor Is cboItiranKeisyoNm OrElse m_curEditor Is cboItiranNyukinGrpKbn Then
                m_curEditor.Text = spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If

            'エディタを作るセル
            Dim LP_DRect As Drawing.Rectangle = SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, PI_Row, PI_Col)
            m_curEditor.Top = LP_DRect.Top + 2
            m_curEditor.Left = LP_DRect.Left + 2
            m_curEditor.Width = LP_DRect.Width - 4
            m_curEditor.Height = LP_DRect.Height - 4
            m_curEditor.BringToFront()
            m_curEditor.Show()

            Me.ActiveControl = m_curEditor

        Catch ex As Exception
            Dim LP_Frame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            LP_ErrMsg = ex.Message & vbCrLf & vbCrLf & LP_Frame.GetMethod().ReflectedType.ToString() & vbCrLf & LP_Frame.GetMethod().Name
            Exit Try
        Finally
            If LP_ErrMsg <> "" Then
                MessageBox.Show(LP_ErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            '必ず可視のコントロールを持つこと
            If Not m_curEditor Is Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = spdMaster
            End If
        End Try
    End Sub


    '***********************************
    '機　能　: コントロールのサイズ変更が起こった時の処理
    '
    '引　数　: なし
    '
    '戻り値　: 
    '
    '備　考　: 
    '
    '***********************************
    Private Sub ResizeEditor()
        Dim LP_DRect As Drawing.Rectangle = SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, m_curRow, m_curCol)
        If LP_DRect.Left <= 0 Or LP_DRect.Top <= 0 Then
            HideEditor(True)
        Else
            If m_curEditor Is Nothing Then
                ShowEditor(m_curRow, m_curCol)
            Else
                m_curEditor.Top = LP_DRect.Top + 2
                m_curEditor.Left = LP_DRect.Left + 2
                m_curEditor.Width = LP_DRect.Width - 4
                m_curEditor.Height = LP_DRect.Height - 4
            End If
        End If

    End Sub

End Class

Partial Public Class CustomerMasterForm
    Inherits FRM_COM01_001

    '====================================
    '定数宣言
    '====================================
    '行追加時のセルスタイル用
    Private Const C_STYLENAME_DELCHK As String = "styDelChk"
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_INTEGER As String = "styNum"

    '***************************************************************************************
    '*  Module Name     : CustomerMasterForm.vb
    '*  Function Name   : 行追加
    '*  Create          : 2013/05/22
    '***************************************************************************************
    Private Function SpdAddRow() As Integer
        Dim errMsg As String = ""
        Dim rtn As Integer = -255

        Dim typToksk As New CLS_M32_Toksk.gtypToksk

        Try
            'アクセス許可がされていない場合
            If (Not m_kengenAdd) Then
                Return 0
            End If

            'スプレッド参照取得
            With Me.spdMaster.ActiveSheet

                '行追加実行
                .AddRows(.RowCount, 1)

                Dim rowNo As Integer = .RowCount - 1

                'スタイルの設定
                .Cells(rowNo, 1).StyleName = Me.C_STYLENAME_DELCHK
                .Cells(rowNo, 2, rowNo, .ColumnCount - 1).StyleName = Me.C_STYLENAME_TEXT
                .Cells(rowNo, 40).StyleName = Me.C_STYLENAME_INTEGER      '与信常備終了日
                .Cells(rowNo, 42).StyleName = Me.C_STYLENAME_INTEGER      '与信臨時終了日
                .Cells(rowNo, 57).StyleName = Me.C_STYLENAME_INTEGER      '手形サイト
                .Cells(rowNo, 84).StyleName = Me.C_STYLENAME_INTEGER      '販売単価掛率
                .Cells(rowNo, 87).StyleName = Me.C_STYLENAME_INTEGER      'レンタル単価掛率
                .Cells(rowNo, 110).StyleName = Me.C_STYLENAME_INTEGER     '更新回数
                .Cells(rowNo, 63).StyleName = Me.C_STYLENAME_TEXT_RIGHT   '郵便番号

                '各セルに初期値設定・選択されているデータを取得
                .Cells(rowNo, 66).StyleName = C_STYLENAME_DELCHK  'FB振替依頼作成フラグ

                '得意先区分(Tag) 事業所
                .Cells(rowNo, 18).Text = cboItiranJigyou.SelectedItem.Tag
                .Cells(rowNo, 19).Text = cboItiranJigyou.SelectedItem.Text

                '得意先種別
                Dim typeComboValue As String = CStr(0)
                .Cells(rowNo, 45).Text = typeComboValue
                .Cells(rowNo, 46).Text = MstDef.GetValListNm(m_listTokskSyubetu, typeComboValue)

                '販売先
                typeComboValue = CStr(1)
                .Cells(rowNo, 22).Text = typeComboValue
                .Cells(rowNo, 23).Text = MstDef.GetValListNm(m_listSeqSiyoKbn, typeComboValue)

                '請求先
                .Cells(rowNo, 26).Text = 0

                '入金グループ
                .Cells(rowNo, 30).Text = "99"

                '弥生補助、大臣補助、奉行取引先、相殺仕入先
                .Cells(rowNo, 33).Text = "    "
                .Cells(rowNo, 36).Text = "    "

                '締切形式
                .Cells(rowNo, 27).Text = CreateSimeTypeString(rowNo)

                '与信常備終了日
                .Cells(rowNo, 39).Text = "        "

                '与信常備限度額
                .Cells(rowNo, 40).Value = 0

                '与信臨時終了日
                .Cells(rowNo, 41).Text = "        "

                '与信臨時限度額
                .Cells(rowNo, 42).Value = 0

                '税処理区分
                typeComboValue = CStr(0)
                .Cells(rowNo, 47).Text = typeComboValue
                .Cells(rowNo, 48).Text = MstDef.GetValListNm(m_listTaxProcFl, typeComboValue)

                '現掛区分
                typeComboValue = CStr(1)
                .Cells(rowNo, 49).Text = typeComboValue
                .Cells(rowNo, 50).Text = MstDef.GetValListNm(m_listGenkakeFl, typeComboValue)

                '消費税端数区分
                typeComboValue = CStr(0)
                .Cells(rowNo, 51).Text = typeComboValue
                .Cells(rowNo, 52).Text = MstDef.GetValListNm(m_listTaxHsuFl, typeComboValue)

                '金額端数区分
                typeComboValue = CStr(0)
                .Cells(rowNo, 53).Text = typeComboValue
                .Cells(rowNo, 54).Text = MstDef.GetValListNm(m_listKngHsuFl, typeComboValue)

                '販売単価種類
                typeComboValue = CStr(0)
                .Cells(rowNo, 82).Text = typeComboValue
                .Cells(rowNo, 83).Text = MstDef.GetValListNm(m_listTkaSyurui, typeComboValue)

                '販売掛率
                .Cells(rowNo, 84).Value = 100

                'レンタル単価種類
                typeComboValue = CStr(0)
                .Cells(rowNo, 85).Text = typeComboValue
                .Cells(rowNo, 86).Text = MstDef.GetValListNm(m_listTkaSyuruiRent, typeComboValue)

                '掛率
                .Cells(rowNo, 87).Value = 100

                '納品書種類
                typeComboValue = CStr(1)
                .Cells(rowNo, 88).Text = typeComboValue
                .Cells(rowNo, 89).Text = MstDef.GetValListNm(m_listNhnPrnFl, typeComboValue)

                '請求書種類
                typeComboValue = CStr(1)
                .Cells(rowNo, 43).Text = typeComboValue
                .Cells(rowNo, 44).Text = MstDef.GetValListNm(m_listSekPrnFl, typeComboValue)

                '手数料負担区分
                typeComboValue = CStr(0)
                .Cells(rowNo, 55).Text = typeComboValue
                .Cells(rowNo, 56).Text = MstDef.GetValListNm(m_listTesuuryoFl, typeComboValue)

                '手形サイト
                .Cells(rowNo, 57).Value = 0

                '使用区分
                typeComboValue = CStr(1)
                .Cells(rowNo, 103).Text = typeComboValue
                .Cells(rowNo, 104).Text = MstDef.GetValListNm(m_listSiyoKbn, typeComboValue)

                'FB振替依頼
                .Cells(rowNo, 66).Value = False

                '引落口座指定
                typeComboValue = "1"
                .Cells(rowNo, 67).Value = typeComboValue
                .Cells(rowNo, 68).Text = MstDef.GetValListNm(m_listJidoHikiKozaFl, typeComboValue)

                '引落口座種別
                typeComboValue = CStr(1)
                .Cells(rowNo, 73).Value = typeComboValue
                .Cells(rowNo, 74).Text = MstDef.GetValListNm(m_listJidoKozaSyu, typeComboValue)


                '最終請求締切日
                .Cells(rowNo, 105).Text = CreateSeiqSimString("", 0)
                '最終請求確定日
                .Cells(rowNo, 106).Text = CreateSeiqKakuteiString("")

                '更新回数
                .Cells(rowNo, 110).Text = "0"

                '規定値を取得してから格納する
                typToksk.Initialize(True)

                '敬称
                .Cells(rowNo, 5).Text = typToksk.KEISYO_NM

                '税処理区分
                .Cells(rowNo, 47).Text = typToksk.TAX_PROC_FL
                .Cells(rowNo, 48).Text = MstDef.GetValListNm(m_listTaxProcFl, typToksk.TAX_PROC_FL)

                '消費税端数区分
                .Cells(rowNo, 51).Text = typToksk.TAX_HSU_FL
                .Cells(rowNo, 52).Text = MstDef.GetValListNm(m_listTaxHsuFl, typToksk.TAX_HSU_FL)

                '金額端数区分
                .Cells(rowNo, 53).Text = typToksk.KNG_HSU_FL
                .Cells(rowNo, 54).Text = MstDef.GetValListNm(m_listKngHsuFl, typToksk.KNG_HSU_FL)

                'セルのロックを変更

                If (SetSpdCellLock(rowNo, rowNo, errMsg) < 0) Then
                    Return rtn
                End If

            End With

            Return 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            errMsg = ex.Message + vbCrLf + vbCrLf + st.GetMethod().ReflectedType.ToString() + vbCrLf + st.GetMethod().Name

            Return rtn
        Finally
            'エラー発生時はメッセージを表示
            If Not (errMsg = "") Then
                MessageBox.Show(errMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    Private Sub ShowSetumei(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        Select Case PI_Col
            Case 1
                lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください"
            Case 2
                lblSetumei.Text = "【ｺｰﾄﾞ】新規登録時のみ半角英数字記号" & txtCd.MaxLength & "文字まで指定できます。登録後の変更はできません"
            Case 3
                lblSetumei.Text = "【名称１】必須入力です。全角" & txtNm1.MaxLength / 2 & "文字、半角" & txtNm1.MaxLength & "文字まで指定できます"
            Case 4
                lblSetumei.Text = "【名称２】全角" & txtNm2.MaxLength / 2 & "文字、半角" & txtNm2.MaxLength & "文字まで指定できます"
            Case 5
                lblSetumei.Text = "【敬称】全角" & txtKeisyoNm.MaxLength / 2 & "文字、半角" & txtKeisyoNm.MaxLength & "文字まで指定できます"
            Case 6
                lblSetumei.Text = "【略名】必須入力です。全角" & txtRm.MaxLength / 2 & "文字、半角" & txtRm.MaxLength & "文字まで指定できます"
            Case 9
                lblSetumei.Text = "【住所１】全角" & txtAdr1.MaxLength / 2 & "文字、半角" & txtAdr1.MaxLength & "文字まで指定できます"
            Case 10
                lblSetumei.Text = "【住所２】全角" & txtAdr2.MaxLength / 2 & "文字、半角" & txtAdr2.MaxLength & "文字まで指定できます"
            Case 7
                lblSetumei.Text = "【カナ】全角" & KanaNameBox.MaxLength / 2 & "文字、半角" & KanaNameBox.MaxLength & "文字まで指定できます"
            Case 8
                lblSetumei.Text = "【郵便番号】" & txtPostNo.MaxLength & "文字まで指定できます"
            Case 11
                lblSetumei.Text = "【電話番号】" & txtTelno.MaxLength & "文字まで指定できます"
            Case 12
                lblSetumei.Text = "【FAX】" & FaxNumberBox.MaxLength & "文字まで指定できます"
            Case 13
                lblSetumei.Text = "【メール】" & txtMail.MaxLength & "文字まで指定できます"
            Case 14
                lblSetumei.Text = "【URL】" & txtUrl.MaxLength & "文字まで指定できます"
            Case 15
                lblSetumei.Text = "【備考】全角" & txtBikou.MaxLength / 2 & "文字、半角" & txtBikou.MaxLength & "文字まで指定できます"
            Case 16
                lblSetumei.Text = "【備考】全角" & txtBikou2.MaxLength / 2 & "文字、半角" & txtBikou2.MaxLength & "文字まで指定できます"
            Case 17
                lblSetumei.Text = "【備考】全角" & txtBikou3.MaxLength / 2 & "文字、半角" & txtBikou3.MaxLength & "文字まで指定できます"
            Case 98, 99, 100, 101, 102
                lblSetumei.Text = "【得意先区分】半角1文字を指定できます。検索に利用します"
            Case 19
                lblSetumei.Text = "【事業所】事業所を指定すると検索の絞込みに利用できます。帳票によっては事業所ごとに出力・集計されます"
            Case 96, 97
                lblSetumei.Text = "【得意先分類】帳票によっては得意先分類ごとに出力・集計されます"
            Case 20, 21
                lblSetumei.Text = "【営業担当】必須入力です。得意先の主担当者です。帳票によってはこの担当者ごとに出力・集計されます"
            Case 46
                lblSetumei.Text = "【得意先種別】リストから選択してください。請求先依存の項目です。請求先として使用する得意先のみ設定できます。"
            Case 94, 95
                lblSetumei.Text = "【地区】帳票によっては地区ごとに出力・集計されます"
            Case 24
                lblSetumei.Text = "【請求先】必須入力です。請求書の宛先や残高（売掛/前受/請求）の集計単位になります。別得意先を請求先にする場合は登録済みの得意先コードを指定してください。"
            Case 25
                lblSetumei.Text = "【入金ｸﾞﾙｰﾌﾟ】本社がまとめて入金するなど、本社・支店に同じ値を設定してグループ化すると、合計請求書の発行や入金振替処理ができます。"
            Case 27
                lblSetumei.Text = "【締切形式】締切形式を選択してください。変更、確認する場合はリストの「変更、確認」を選択してください。請求先依存の項目です。請求先として使用する得意先のみ設定できます。"
            Case 39
                lblSetumei.Text = "【与信常備終了日】通常の与信管理終了日を入力してください。請求先として使用する得意先のみ設定できます。"
            Case 40
                lblSetumei.Text = "【与信常備限度額】入力画面に表示されます。請求先として使用する得意先のみ設定できます。" & String.Format("{0:N0}", txtYsn_t_gak.orgMinValue) & "～" & String.Format("{0:N0}", txtYsn_t_gak.orgMaxValue) & "が指定できます"
            Case 41
                lblSetumei.Text = "【与信臨時終了日】臨時の与信管理終了日を入力してください。請求先として使用する得意先のみ設定できます。"
            Case 42
                lblSetumei.Text = "【与信臨時限度額】入力画面に表示されます。請求先として使用する得意先のみ設定できます。" & String.Format("{0:N0}", txtYsn_r_gak.orgMinValue) & "～" & String.Format("{0:N0}", txtYsn_r_gak.orgMaxValue) & "が指定できます"
            Case 48
                lblSetumei.Text = "【税処理区分】リストから選択してください。請求時外税を選択した場合は現掛区分に現金は設定できません"
            Case 50
                lblSetumei.Text = "【現掛区分】リストから選択してください。税処理区分が請求時外税の場合は現金を登録できません"
            Case 52
                lblSetumei.Text = "【税端数区分】消費税の端数処理方法をリストから選択してください"
            Case 54
                lblSetumei.Text = "【金額端数区分】金額の端数処理方法をリストから選択してください"
            Case 83
                lblSetumei.Text = "【販売単価種類】売上(種別=販売)時に商品に登録されているどの単価を採用するか、リストから選択してください"
            Case 84
                lblSetumei.Text = "【販売単価掛率】採用単価への掛率を設定します。(種別=販売)" & txtTkaKakeRate.orgMinValue & "～" & txtTkaKakeRate.orgMaxValue & "が指定できます"
            Case 86
                lblSetumei.Text = "【ﾚﾝﾀﾙ単価種類】売上(種別=ﾚﾝﾀﾙ)時に商品に登録されているどの単価を採用するか、リストから選択してください"
            Case 87
                lblSetumei.Text = "【ﾚﾝﾀﾙ単価掛率】採用単価への掛率を設定します。(種別=ﾚﾝﾀﾙ)" & txtTkaKakeRateRent.orgMinValue & "～" & txtTkaKakeRateRent.orgMaxValue & "が指定できます"
            Case 89
                lblSetumei.Text = "【納品書種類】リストから選択してください。"
            Case 44
                lblSetumei.Text = "【請求書種類】リストから選択してください。請求先依存の項目です。請求先として使用する得意先のみ設定できます。"
            Case 90, 91
                lblSetumei.Text = "【運送会社】売上入力時に初期設定される運送会社です"
            Case 92, 93
                lblSetumei.Text = "【送付元】売上入力時に初期設定される送付元です"
            Case 56
                lblSetumei.Text = "【手数料負担区分】リストから選択してください。"
            Case 57
                lblSetumei.Text = "【手形ｻｲﾄ】" & txtTegataSite.orgMinValue & "日～" & txtTegataSite.orgMaxValue & "日が指定できます"
            Case 58, 59
                lblSetumei.Text = "【取引口座】指定した口座が入金入力で初期表示されます"
            Case 60, 61
                lblSetumei.Text = "【相殺仕入先】入金入力で相殺指定時に初期表示される仕入先です。請求先として使用する得意先のみ設定できます。"
            Case 77, 78, 79, 80, 81
                lblSetumei.Text = "【先方担当者】登録しておくと入力画面でご担当者をリストから選択できます"
            Case 65
                lblSetumei.Text = "【振込依頼人名】FB入金ｲﾝﾎﾟｰﾄで請求先引当に利用します。半角" & txtIraininNm.MaxLength & "文字まで指定できます"
            Case 66
                lblSetumei.Text = "【FB振替依頼】FB振替依頼作成を作成する得意先の場合はチェックをつけます"
            Case 67, 68
                lblSetumei.Text = "【引落口座指定】振替依頼（引落）をする口座の指定方法を選択します"
            Case 69
                lblSetumei.Text = "【引落銀行ｺｰﾄﾞ】振替依頼（引落）をする口座の銀行ｺｰﾄﾞを指定します。半角数字 " & txtJidoBankCd.MaxLength & "文字を指定します"
            Case 70
                lblSetumei.Text = "【引落銀行名】振替依頼（引落）をする口座の銀行名を指定します。半角英数字ｶﾅ " & txtJidoBankNm.MaxLength & "文字まで指定できます"
            Case 71
                lblSetumei.Text = "【引落支店ｺｰﾄﾞ】振替依頼（引落）をする口座の支店ｺｰﾄﾞを指定します。半角数字 " & txtJidoSitenCd.MaxLength & "文字を指定します"
            Case 72
                lblSetumei.Text = "【引落支店名】振替依頼（引落）をする口座の支店名を指定します。半角英数字ｶﾅ " & txtJidoSitenNm.MaxLength & "文字まで指定できます"
            Case 73, 74
                lblSetumei.Text = "【引落口座種別】振替依頼（引落）をする口座の種別を指定します"
            Case 75
                lblSetumei.Text = "【引落口座番号】振替依頼（引落）をする口座の口座番号を指定します。半角数字 " & txtJidoKozaNo.MaxLength & "文字まで指定できます"
            Case 76
                lblSetumei.Text = "【引落口座名義】振替依頼（引落）をする口座の名義を指定します。半角英数字ｶﾅ " & txtJidoMeigi.MaxLength & "文字まで指定できます"
            Case 62
                lblSetumei.Text = "【弥生補助】弥生会計に転記する際の補助科目です。請求先依存の項目です。請求先として使用する得意先のみ設定できます。"
            Case 64
                lblSetumei.Text = "【大臣補助】大蔵大臣に転記する際の補助科目です。請求先依存の項目です。請求先として使用する得意先のみ設定できます。"
            Case 63
                lblSetumei.Text = "【奉行取引先】勘定奉行に転記する際の取引先コードです。請求先依存の項目です。請求先として使用する得意先のみ設定できます。"
            Case 103, 104
                lblSetumei.Text = "【使用区分】「売上停止」は受注・売上入力時に検索表示されません。「使用しない」にすると伝票入力時や検索時に表示されません"
            Case 105
                lblSetumei.Text = "【最終請求締切日】最終請求締切日と請求書発行状況です"
            Case 106
                lblSetumei.Text = "【最終請求確定日】最終請求確定日です"
            Case 107
                lblSetumei.Text = "【登録日時】登録日時です"
            Case 108
                lblSetumei.Text = "【更新日時】最終更新日時です"
            Case 109
                lblSetumei.Text = "【入力担当者】このデータを登録した担当者のコードです"
            Case 110
                lblSetumei.Text = "【更新回数】更新された回数です"
            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub

End Class

Partial Public Class CustomerMasterForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' @機能      : 処理概要の説明表示
    ''' </summary>
    Private Sub txtCd_Enter(sender As System.Object, e As System.EventArgs) _
        Handles _
            txtCd.Enter, txtNm1.Enter, txtNm2.Enter, cboKeisyoNm.Enter, txtRm.Enter, KanaNameBox.Enter,
            txtPostNo.Enter, txtAdr1.Enter, txtAdr2.Enter, txtTelno.Enter, FaxNumberBox.Enter,
            txtMail.Enter, txtUrl.Enter, txtBikou.Enter, txtBikou2.Enter, txtBikou3.Enter,
            cboSiyoKbn.Enter, txtTokskKbn1.Enter, txtTokskKbn2.Enter, txtTokskKbn3.Enter,
            txtTokskKbn4.Enter, txtTokskKbn5.Enter,
            cboJigyou.Enter, txtTokskBnrCd.Enter, txtEigTntCd.Enter, cboTokskSyubetu.Enter,
            txtTikuCd.Enter, chkOyaFl.Enter,
            txtSeqskCd.Enter, txtYsn_t_day.Enter, txtYsn_t_gak.Enter,
            txtYsn_r_day.Enter, txtYsn_r_gak.Enter, radSimeTuki.Enter, radSimeTudo.Enter,
            cboSimeYmd1.Enter, txtKaisyuCdTudo.Enter,
            txtKaisyuCd1.Enter, txtChuketKaisyuCd.Enter, txtHonketKaisyuCd.Enter,
            cboChuketM.Enter, cboChuketD.Enter, cboHonketM.Enter, cboHonketD.Enter,
            cboTaxProcFl.Enter, cboGenkakeFl.Enter,
            cboTaxHsuFl.Enter, cboKngHsuFl.Enter, cboTkaSyurui.Enter, txtTkaKakeRate.Enter,
            cboTkaSyuruiRent.Enter, txtTkaKakeRateRent.Enter,
            cboNhnPrnFl.Enter, cboSekPrnFl.Enter, txtSoufuCd.Enter, cboTesuuryoFl.Enter, txtTegataSite.Enter,
            txtKozaCd.Enter, txtSousaiSirskCd.Enter, txtBugyoTorisk.Enter, AccountingCodeBox.Enter,
            txtDaijinHjo.Enter,
            txtIraininNm.Enter, chkJidoHikiYouhi.Enter, radJidoHikiKozaFl_KozaCd.Enter,
            radJidoHikiKozaFl_Toksk.Enter, txtJidoBankCd.Enter, txtJidoBankNm.Enter, txtJidoSitenCd.Enter,
            txtJidoSitenNm.Enter, txtJidoMeigi.Enter, txtJidoKozaNo.Enter

        Select Case True
            Case sender Is txtCd : ShowSetumei(0, 2)

            Case sender Is txtNm1
                ShowSetumei(0, 3)
                ImeComp.SetReadingStringOutput(
                    txtNm1, New ReadingStringOutput(KanaNameBox, ReadingStringOutputMode.Katakana))

            Case sender Is txtNm2
                ShowSetumei(0, 4)
                ImeComp.SetReadingStringOutput(
                    txtNm2, New ReadingStringOutput(KanaNameBox, ReadingStringOutputMode.Katakana))

            Case sender Is cboKeisyoNm : ShowSetumei(0, 5)
            Case sender Is txtRm : ShowSetumei(0, 6)
            Case sender Is KanaNameBox : ShowSetumei(0, 7)
            Case sender Is txtPostNo : ShowSetumei(0, 8)
            Case sender Is txtAdr1 : ShowSetumei(0, 9)
            Case sender Is txtAdr2 : ShowSetumei(0, 10)
            Case sender Is txtTelno : ShowSetumei(0, 11)
            Case sender Is FaxNumberBox : ShowSetumei(0, 12)
            Case sender Is txtMail : ShowSetumei(0, 13)
            Case sender Is txtUrl : ShowSetumei(0, 14)
            Case sender Is txtBikou : ShowSetumei(0, 15)
            Case sender Is txtBikou2 : ShowSetumei(0, 16)
            Case sender Is txtBikou3 : ShowSetumei(0, 17)
            Case sender Is cboSiyoKbn : ShowSetumei(0, 103)

            Case sender Is txtTokskKbn1 OrElse
                 sender Is txtTokskKbn2 OrElse
                 sender Is txtTokskKbn3 OrElse
                 sender Is txtTokskKbn4 OrElse
                 sender Is txtTokskKbn5 : ShowSetumei(0, 98)

            Case sender Is cboJigyou : ShowSetumei(0, 19)
            Case sender Is txtTokskBnrCd : ShowSetumei(0, 96)
            Case sender Is txtEigTntCd : ShowSetumei(0, 20)
            Case sender Is cboTokskSyubetu : ShowSetumei(0, 46)
            Case sender Is txtTikuCd : ShowSetumei(0, 94)

            Case sender Is chkOyaFl
                lblSetumei.Text = "【請求先として使用】" &
                                  "この得意先を請求先としても使用する場合はチェックをONにしてください。" &
                                  "別の得意先を請求先にする場合はその得意先コードを右に指定して下さい。"

            Case sender Is txtSeqskCd : ShowSetumei(0, 24)
            Case sender Is txtYsn_t_day : ShowSetumei(0, 39)
            Case sender Is txtYsn_t_gak : ShowSetumei(0, 40)
            Case sender Is txtYsn_r_day : ShowSetumei(0, 41)
            Case sender Is txtYsn_r_gak : ShowSetumei(0, 42)
            Case sender Is radSimeTuki OrElse
                 sender Is radSimeTudo
                lblSetumei.Text = "【締切形式】" &
                                  "締切形式を選択してください。" &
                                  "請求先依存の項目です。請求先として使用する得意先のみ設定できます。"

            Case sender Is cboSimeYmd1
                lblSetumei.Text = "【締日】リストから選択してください。末日は99です。" &
                                  "請求先依存の項目です。請求先として使用する得意先のみ設定できます。"

            Case sender Is txtKaisyuCdTudo : lblSetumei.Text = "【回収方法】都度請求時の回収方法を選択してください。" &
                                                               "請求先依存の項目です。請求先として使用する得意先のみ設定できます。" &
                                                               "[現在の設定]" & CType(sender, Ctl_GcCdBox).m_Rm
            Case sender Is txtKaisyuCd1 OrElse
                 sender Is txtChuketKaisyuCd OrElse
                 sender Is txtHonketKaisyuCd : lblSetumei.Text = "【回収方法】締めに対応する回収方法を選択してください。" &
                                                                 "請求先依存の項目です。請求先として使用する得意先のみ設定できます。" &
                                                                 "[現在の設定]" & CType(sender, Ctl_GcCdBox).m_Rm
            Case sender Is cboChuketM OrElse
                 sender Is cboChuketD
                lblSetumei.Text = "【中間決算日】通常の締日と別に締切を行う場合は中間決算日を指定してください。" &
                                  "末日は99です。" &
                                  "請求先依存の項目です。請求先として使用する得意先のみ設定できます。"

            Case sender Is cboHonketM OrElse
                 sender Is cboHonketD
                lblSetumei.Text = "【本決算日】通常の締日と別に締切を行う場合は本決算日を指定してください。" &
                                  "末日は99です。" &
                                  "請求先依存の項目です。請求先として使用する得意先のみ設定できます。"

            Case sender Is cboTaxProcFl : ShowSetumei(0, 48)
            Case sender Is cboGenkakeFl : ShowSetumei(0, 50)
            Case sender Is cboTaxHsuFl : ShowSetumei(0, 52)
            Case sender Is cboKngHsuFl : ShowSetumei(0, 54)
            Case sender Is cboTkaSyurui : ShowSetumei(0, 83)
            Case sender Is txtTkaKakeRate : ShowSetumei(0, 84)
            Case sender Is cboTkaSyuruiRent : ShowSetumei(0, 86)
            Case sender Is txtTkaKakeRateRent : ShowSetumei(0, 87)
            Case sender Is cboNhnPrnFl : ShowSetumei(0, 89)
            Case sender Is cboSekPrnFl : ShowSetumei(0, 44)
            Case sender Is txtUnsouCd : ShowSetumei(0, 90)
            Case sender Is txtSoufuCd : ShowSetumei(0, 92)
            Case sender Is cboTesuuryoFl : ShowSetumei(0, 56)
            Case sender Is txtTegataSite : ShowSetumei(0, 57)
            Case sender Is txtKozaCd : ShowSetumei(0, 58)
            Case sender Is txtSousaiSirskCd : ShowSetumei(0, 60)
            Case sender Is txtGotantou1 OrElse
                 sender Is txtGotantou2 OrElse
                 sender Is txtGotantou3 OrElse
                 sender Is txtGotantou4 OrElse
                 sender Is txtGotantou5 : ShowSetumei(0, 77)

            Case sender Is txtIraininNm : ShowSetumei(0, 65)
            Case sender Is chkJidoHikiYouhi : ShowSetumei(0, 66)
            Case sender Is radJidoHikiKozaFl_KozaCd OrElse
                 sender Is radJidoHikiKozaFl_Toksk : ShowSetumei(0, 67)

            Case sender Is txtJidoBankCd : ShowSetumei(0, 69)
            Case sender Is txtJidoBankNm : ShowSetumei(0, 70)
            Case sender Is txtJidoSitenCd : ShowSetumei(0, 71)
            Case sender Is txtJidoSitenNm : ShowSetumei(0, 72)
            Case sender Is radJidoKozaSyu_Toza OrElse
                 sender Is radJidoKozaSyu_Futu : ShowSetumei(0, 74)

            Case sender Is txtJidoKozaNo : ShowSetumei(0, 75)
            Case sender Is txtJidoMeigi : ShowSetumei(0, 76)
            Case sender Is AccountingCodeBox : ShowSetumei(0, 62)
            Case sender Is txtDaijinHjo : ShowSetumei(0, 64)
            Case sender Is txtBugyoTorisk : ShowSetumei(0, 63)
            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub

    ''' <summary>
    ''' @機能      : F5〜F12のボタンでEnter時に説明表示
    ''' </summary>
    Private Sub btnF5_Enter(sender As Object, e As System.EventArgs) _
        Handles _
            btnF5.Enter, btnF6.Enter, btnF7.Enter,
            btnF8.Enter, btnF9.Enter, btnF10.Enter,
            btnF11.Enter, btnF12.Enter, txtJoken.Enter,
            btnHyoji.Enter, cboItiranJigyou.Enter,
            radSearchCd.Enter, radSearchNm.Enter, radSearchKm.Enter

        Select Case CType(sender, Control).Name
            Case "btnF5" : lblSetumei.Text = "【登録】入力内容を保存します"
            Case "btnF6" : lblSetumei.Text = "【取消】入力内容を破棄して初期表示に戻ります"
            Case "btnF7" : lblSetumei.Text = ""
            Case "btnF8" : lblSetumei.Text = "【" & btnF8.Text & "】表示方法を" & btnF8.Text & "に変更します"
            Case "btnF9" : lblSetumei.Text = "【削除】表示中の得意先を削除します"
            Case "btnF10" : lblSetumei.Text = "【印刷、出力】得意先の印刷、エクセル出力、テキスト出力します"
            Case "btnF11" : lblSetumei.Text = "【複写】現在選択中の得意先を新規得意先に複写します"
            Case "btnF12" : lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            Case "cboItiranJigyou" : lblSetumei.Text = "【事業所】指定した事業所で絞り込みます"
            Case "radSearchCd" : lblSetumei.Text = "【コード】コードを指定して絞り込みます。あいまい検索します"
            Case "radSearchNm" : lblSetumei.Text = "【名称】名称を指定して絞り込みます。名称１と２をあいまい検索します"
            Case "radSearchKm" : lblSetumei.Text = "【カナ】カナを指定して絞り込みます。あいまい検索します"
            Case "txtJoken" : lblSetumei.Text = "【絞込条件】絞り込む文字を入力してください"
            Case "btnHyoji" : lblSetumei.Text = "【表示】クリックすると指定した条件で一覧表示します"
            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub

    Private Sub SetItiranCboList(PI_Row As Integer, PI_Col As Integer)
        Dim wt As String = ""
        Dim wi As Integer
        Dim w_List As List(Of MstDef.gtypValList) = Nothing

        Try
            ' 現在の行列を記録
            m_curCol = PI_Col
            m_curRow = PI_Row

            ' リストクリア
            cboItiranCombo.Items.Clear()

            Select Case m_curCol
                Case 19 '事業所
                    For wi = 0 To cboJigyou.Items.Count - 1
                        cboItiranCombo.AddList(cboJigyou.Items(wi).Text, cboJigyou.Items(wi).Tag)
                    Next
                Case 50 'メイン取引マスタ．現掛区分
                    w_List = MDL_M32_Main.m_listGenkakeFl
                Case 56
                    w_List = MDL_M32_Main.m_listTesuuryoFl
                Case 89
                    w_List = MDL_M32_Main.m_listNhnPrnFl
                Case 44 '請求書単位敬称印刷有無
                    w_List = MDL_M32_Main.m_listSekPrnFl
                Case 46 '得意先種別
                    w_List = MDL_M32_Main.m_listTokskSyubetu

                Case 27
                    cboItiranCombo.AddList(spdMaster.ActiveSheet.ActiveCell.Text, "0")
                    cboItiranCombo.AddList("変更、確認", "1")

                Case 48 'メイン取引マスタ．課税処理区分
                    w_List = MDL_M32_Main.m_listTaxProcFl
                Case 52 'メイン取引マスタ．消費税計算方式
                    w_List = MDL_M32_Main.m_listTaxHsuFl
                Case 54 'メイン取引マスタ．金額端数処理区分
                    w_List = MDL_M32_Main.m_listKngHsuFl
                Case 83 'メイン取引マスタ．単価種類
                    w_List = MDL_M32_Main.m_listTkaSyurui
                Case 86
                    w_List = MDL_M32_Main.m_listTkaSyuruiRent
                Case 23
                    w_List = MDL_M32_Main.m_listSeqSiyoKbn
                Case 104 '使用区分
                    w_List = MDL_M32_Main.m_listSiyoKbn
                Case 68 'メイン取引マスタ．自動引落とし区分
                    w_List = MDL_M32_Main.m_listJidoHikiKozaFl
                Case 74 'メイン取引マスタ．預金種別１
                    w_List = MDL_M32_Main.m_listJidoKozaSyu
            End Select

            If w_List IsNot Nothing Then
                For wi = 0 To w_List.Count - 1
                    cboItiranCombo.AddList(w_List(wi).nm, w_List(wi).value)
                Next
            End If
            FK04.FK04_GetComboSelectIndex(cboItiranCombo, spdMaster.ActiveSheet.Cells(PI_Row, PI_Col - 1).Text, True, 0, 0)

        Catch ex As Exception
            wt = ex.Message & vbCrLf & vbCrLf
            Dim st As New System.Diagnostics.StackTrace()
            wt = wt & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf
            wt = wt & st.GetFrame(0).GetMethod().Name
        Finally
            '--- エラー処理（メッセージ） -----------------------------------------------------------------
            If wt <> "" Then
                MessageBox.Show(wt, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 一覧のKeyDowon
    ''' </summary>
    ''' <param name="sender">
    ''' 対象のコントロール
    ''' </param>
    ''' <param name="e">
    ''' eKeyCodeに入力されたキーの値が格納される
    ''' </param>
    Private Sub txtJigyouCd_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) _
        Handles _
        txtItiranCd.KeyDown,
        txtItiranMstCd.KeyDown,
        txtItiranYmd.KeyDown,
        txtItiranDate.KeyDown,
        txtItiranStr.KeyDown,
        txtItiranNum.KeyDown,
        txtItiranNum.KeyDownArrow,
        txtItiranYayoiHjo.KeyDown,
        txtItiranDaijinHjo.KeyDown,
        txtItiranBugyoTorisk.KeyDown,
        cboItiranCombo.KeyDown,
        cboItiranKeisyoNm.KeyDown,
        cboItiranNyukinGrpKbn.KeyDown

        FncItiranKeyDown(sender, e)
    End Sub

    ''' <summary>
    ''' KeyDownイベントを横取りする
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As System.Windows.Forms.Keys) As Boolean
        If Mid(ActiveControl.Name, 1, 9) = "txtItiran" Or Mid(ActiveControl.Name, 1, 9) = "cboItiran" Then
            If keyData = Keys.Tab Then
                Call SelectNextControl(spdMaster, True, True, True, True)
                Return True
            End If
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' 一覧のキーダウンイベント
    ''' </summary>
    ''' <param name="sender">コントロール</param>
    ''' <param name="e">キーイベント</param>
    ''' <remarks>フォーカスの移動</remarks>
    Private Function FncItiranKeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) As Boolean
        Dim wt As String = ""
        Dim Row As Integer
        Dim Col As Integer

        Try
            '// コンボボックスならドロップダウンを表示していないこと

            If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Try

            Select Case e.KeyCode
                Case Keys.Enter

                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        e.Handled = True
                        ''現在表示中のエディタ非表示
                        HideEditor(True)
                        ''次の入力セルを検索
                        SpdComm.SubSearchNextCell(spdMaster.ActiveSheet, m_curRow, m_curCol, Row, Col)
                        ShowEditor(Row, Col)
                    End If

                Case Keys.Up
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '上移動処理を行ったことをコントロールに認識させる
                        If m_curRow = 0 Then Exit Try
                        e.Handled = True
                        ''現在表示中のエディタ非表示
                        HideEditor(True)
                        Row = m_curRow - 1
                        Col = m_curCol
                        ShowEditor(Row, Col)
                    End If

                Case Keys.Down
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '下移動処理を行ったことをコントロールに認識させる
                        If m_curRow = spdMaster.ActiveSheet.RowCount - 1 Then Exit Try
                        e.Handled = True
                        ''現在表示中のエディタ非表示
                        HideEditor(True)
                        Row = m_curRow + 1
                        Col = m_curCol
                        ShowEditor(Row, Col)
                    End If

                Case Keys.Left
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '左移動処理を行ったことをコントロールに認識させる
                        If m_curCol = 0 Then Exit Try
                        'テキストボックスならテキストの開始位置にカーソルが位置していること
                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                            Dim txt As GrapeCity.Win.Editors.GcTextBox = CType(sender, GrapeCity.Win.Editors.GcTextBox)
                            If txt.SelectionStart = 0 And txt.SelectionLength = 0 Then
                                '処理継続
                            Else
                                Exit Try
                            End If
                        ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcNumber Then
                            Dim txt As GrapeCity.Win.Editors.GcNumber = CType(sender, GrapeCity.Win.Editors.GcNumber)
                            If txt.SelectionStart = 0 And txt.SelectionLength = 0 Then
                                '処理継続
                            Else
                                Exit Try
                            End If
                        ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcDate Then
                            Dim txt As GrapeCity.Win.Editors.GcDate = CType(sender, GrapeCity.Win.Editors.GcDate)
                            If txt.SelectionStart = 0 And txt.SelectionLength = 0 Then
                                '処理継続
                            Else
                                Exit Try
                            End If
                        End If
                        e.Handled = True
                        ''現在表示中のエディタ非表示
                        HideEditor(True)
                        Row = m_curRow
                        Col = m_curCol
                        ''一覧コントロールの左隣のタブストップコントロールを選択(非表示の列は飛ばす)
                        For wi As Integer = m_curCol - 1 To 0 Step -1
                            If Me.spdMaster.ActiveSheet.Columns(wi).Visible = True Then
                                Col = wi
                                Exit For
                            End If
                        Next
                        ShowEditor(Row, Col)
                    End If

                Case Keys.Right
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '右移動処理を行ったことをコントロールに認識させる
                        If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then Exit Try
                        'テキストボックスならテキストの終端位置にカーソルが位置していること
                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                            Dim txt As GrapeCity.Win.Editors.GcTextBox = CType(sender, GrapeCity.Win.Editors.GcTextBox)
                            If txt.SelectionStart = txt.Text.Length And txt.SelectionLength = 0 Then
                                '処理継続
                            Else
                                Exit Try
                            End If
                        ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcNumber Then
                            Dim txt As GrapeCity.Win.Editors.GcNumber = CType(sender, GrapeCity.Win.Editors.GcNumber)
                            If txt.SelectionStart = txt.Text.Length And txt.SelectionLength = 0 Then
                                '処理継続
                            Else
                                Exit Try
                            End If
                        ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcDate Then
                            Dim txt As GrapeCity.Win.Editors.GcDate = CType(sender, GrapeCity.Win.Editors.GcDate)
                            If txt.SelectionStart = txt.Text.Length And txt.SelectionLength = 0 Then
                                '処理継続
                            Else
                                Exit Try
                            End If
                        End If
                        e.Handled = True
                        ''現在表示中のエディタ非表示
                        HideEditor(True)
                        Row = m_curRow
                        Col = m_curCol
                        ''一覧コントロールの右隣のタブストップコントロールを選択(非表示の列は飛ばす)
                        For wi As Integer = m_curCol + 1 To spdMaster.ActiveSheet.Columns.Count - 1
                            If Me.spdMaster.ActiveSheet.Columns(wi).Visible = True Then
                                Col = wi
                                Exit For
                            End If
                        Next
                        ShowEditor(Row, Col)
                    End If

                Case Keys.Home
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '左移動処理を行ったことをコントロールに認識させる
                        If m_curCol = 0 Then Exit Try
                        'テキストボックスならテキストの開始位置にカーソルが位置していること
                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                            Dim txt As GrapeCity.Win.Editors.GcTextBox = CType(sender, GrapeCity.Win.Editors.GcTextBox)
                            If txt.SelectionStart = 0 And txt.SelectionLength = 0 Then
                                '処理継続
                            Else
                                Exit Try
                            End If
                        ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcNumber Then
                            Dim txt As GrapeCity.Win.Editors.GcNumber = CType(sender, GrapeCity.Win.Editors.GcNumber)
                            If txt.SelectionStart = 0 And txt.SelectionLength = 0 Then
                                '処理継続
                            Else
                                Exit Try
                            End If
                        ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcDate Then
                            Dim txt As GrapeCity.Win.Editors.GcDate = CType(sender, GrapeCity.Win.Editors.GcDate)
                            If txt.SelectionStart = 0 And txt.SelectionLength = 0 Then
                                '処理継続
                            Else
                                Exit Try
                            End If
                        End If
                        e.Handled = True
                        ''現在表示中のエディタ非表示
                        HideEditor(True)
                        Row = m_curRow
                        Col = 1
                        ShowEditor(Row, Col)
                    End If

                Case Keys.End
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        '右移動処理を行ったことをコントロールに認識させる
                        If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then Exit Try
                        'テキストボックスならテキストの終端位置にカーソルが位置していること
                        If TypeOf (sender) Is GrapeCity.Win.Editors.GcTextBox Then
                            Dim txt As GrapeCity.Win.Editors.GcTextBox = CType(sender, GrapeCity.Win.Editors.GcTextBox)
                            If txt.SelectionStart = txt.Text.Length And txt.SelectionLength = 0 Then
                                '処理継続
                            Else
                                Exit Try
                            End If
                        ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcNumber Then
                            Dim txt As GrapeCity.Win.Editors.GcNumber = CType(sender, GrapeCity.Win.Editors.GcNumber)
                            If txt.SelectionStart = txt.Text.Length And txt.SelectionLength = 0 Then
                                '処理継続
                            Else
                                Exit Try
                            End If
                        ElseIf TypeOf (sender) Is GrapeCity.Win.Editors.GcDate Then
                            Dim txt As GrapeCity.Win.Editors.GcDate = CType(sender, GrapeCity.Win.Editors.GcDate)
                            If txt.SelectionStart = txt.Text.Length And txt.SelectionLength = 0 Then
                                '処理継続
                            Else
                                Exit Try
                            End If
                        End If
                        e.Handled = True
                        ''現在表示中のエディタ非表示
                        HideEditor(True)
                        Row = m_curRow
                        Col = 110
                        ShowEditor(Row, Col)
                    End If

            End Select

        Catch ex As Exception
            wt = ex.Message & vbCrLf & vbCrLf
            Dim st As New System.Diagnostics.StackTrace()
            wt = wt & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf
            wt = wt & st.GetFrame(0).GetMethod().Name
        Finally
            '--- エラー処理（メッセージ） -----------------------------------------------------------------
            If wt <> "" Then
                MessageBox.Show(wt, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return e.Handled
    End Function

    Private Sub txtItiranMstCd_SansyoSelected(ByRef sender As Object, Cd As String) _
        Handles _
            txtItiranMstCd.SansyoSelected

        With spdMaster.ActiveSheet
            Select Case m_curCol
                Case 20 '営業担当者CD
                    .Cells(m_curRow, 21).Text = txtItiranMstCd.m_Rm
                Case 96
                    .Cells(m_curRow, 97).Text = txtItiranMstCd.m_Rm
                Case 94 '地区CD
                    .Cells(m_curRow, 95).Text = txtItiranMstCd.m_Rm
                Case 90 '運送CD
                    .Cells(m_curRow, 91).Text = txtItiranMstCd.m_Rm
                Case 92 '送付CD
                    .Cells(m_curRow, 93).Text = txtItiranMstCd.m_Rm
                Case 58 '口座CD
                    .Cells(m_curRow, 59).Text = txtItiranMstCd.m_Nm1
                Case 60
                    .Cells(m_curRow, 61).Text = txtItiranMstCd.m_Rm
            End Select
        End With
    End Sub

End Class

Partial Public Class CustomerMasterForm
    Inherits FRM_COM01_001

#Region "定数定義"
#End Region

#Region "変数宣言"

#End Region

    ''' <summary>
    ''' 一覧表示処理を開始する
    ''' </summary>
    Private Function FncShowItiran() As Integer

        Dim strErrMsg As String = ""

        FncShowItiran = -255

        Try

            If btnF5.Enabled = True Then
                If MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？", "得意先登録",
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then

                    ShowEditor(spdMaster.ActiveSheet.ActiveRowIndex, spdMaster.ActiveSheet.ActiveColumnIndex)
                    Exit Try
                End If
            End If

            FK01.FK01_WriteOpeLog("一覧表示", "事業所: " & cboItiranJigyou.Text)

            HideEditor(True)
            lblSetumei.Text = ""
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()


            spdMaster.ActiveSheet.RowCount = 0
            lblCurrentName.Text = ""

            bgWorkerHyoji.RunWorkerAsync()

            FncShowItiran = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                            st.GetMethod.ReflectedType.ToString & vbCrLf &
                            st.GetMethod.Name
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "得意先登録", MessageBoxButtons.OK,
                                                Windows.Forms.MessageBoxIcon.Exclamation)
                SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Function

    Private Sub bgWorkerHyoji_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerHyoji.DoWork

        Dim strErrMsg As String = ""

        Try

            e.Result = -255

            With MDL_M32_Main.m_clsToksk.m_Joken
                .Initialize()

                .SiyoKbn = MstDef.defFindSiyoKbn.All

                If chkFindSimeTuki.Checked = True Then .SimeType += 1
                If chkFindSimeTudo.Checked = True Then .SimeType += 4

                If chkFindTaxProcIkkatu.Checked = True Then .TaxProcKbn += 1
                If chkFindTaxProcSoto.Checked = True Then .TaxProcKbn += 2
                If chkFindTaxProcUti.Checked = True Then .TaxProcKbn += 4
                If chkFindTaxProcNasi.Checked = True Then .TaxProcKbn += 8

                .SeqskCd = txtFindSeqskCd.Text

                .SimeYmd1 = txtFindSimebi.Text

                .Adr_Like = txtFindAdr.Text.Trim()

                .TokskBnrCd = txtFindTokskBnrCd.Text
                .EigTntCd = txtFindEigTntCd.Text

                If CStr(cboItiranJigyou.SelectedItem.Tag).Trim <> "" Then
                    .JigyouCd = CStr(cboItiranJigyou.SelectedItem.Tag)
                End If

                txtJoken.Text = Trim(txtJoken.Text)

                If txtJoken.Text <> "" Then
                    If radSearchCd.Checked = True Then
                        .Cd_Like = txtJoken.Text
                    ElseIf radSearchKm.Checked = True Then
                        .Km_Like = txtJoken.Text
                    Else
                        .Nm_Like = txtJoken.Text
                    End If
                End If
            End With

            '一覧取得
            If MDL_M32_Main.m_clsToksk.GetToksk(Me.m_tokskData, strErrMsg) < 0 Then
                Exit Try
            End If

            e.Result = 0


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                            st.GetMethod.ReflectedType.ToString & vbCrLf &
                            st.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "得意先登録", MessageBoxButtons.OK,
                                                Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub bgWorkerHyoji_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged

    End Sub

    Private Sub bgWorkerHyoji_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerHyoji.RunWorkerCompleted

        Dim strErrMsg As String = ""

        Try
            If CInt(e.Result) < 0 Then
                SubChangeMode(MyMode.InitErr)

                FK01.FK01_FncToTopGamenEx(Me.Handle, strErrMsg)
                Exit Try
            End If
            Dim v As FarPoint.Win.Spread.SheetView = Me.spdMaster.ActiveSheet
            Dim i As Integer

            v.RowCount = Me.m_tokskData.Count

            If v.RowCount <> 0 Then
                v.Cells(0, 1, v.RowCount - 1, 1).StyleName = C_STYLENAME_DELCHK
                v.Cells(0, 2, v.RowCount - 1, v.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                v.Cells(0, 40, v.RowCount - 1, 40).StyleName = C_STYLENAME_INTEGER
                v.Cells(0, 42, v.RowCount - 1, 42).StyleName = C_STYLENAME_INTEGER
                v.Cells(0, 57, v.RowCount - 1, 57).StyleName = C_STYLENAME_INTEGER
                v.Cells(0, 84, v.RowCount - 1, 84).StyleName = C_STYLENAME_INTEGER
                v.Cells(0, 87, v.RowCount - 1, 87).StyleName = C_STYLENAME_INTEGER
                v.Cells(0, 110, v.RowCount - 1, 110).StyleName = C_STYLENAME_INTEGER
                v.Cells(0, 63, v.RowCount - 1, 63).StyleName = C_STYLENAME_TEXT_RIGHT
                v.Cells(0, 66, v.RowCount - 1, 66).StyleName = C_STYLENAME_DELCHK

                For i = 0 To Me.m_tokskData.Count - 1

                    v.Cells(i, 2).Text = Trim(Me.m_tokskData(i).CD)
                    v.Cells(i, 3).Text = Trim(Me.m_tokskData(i).NM1)
                    v.Cells(i, 4).Text = Trim(Me.m_tokskData(i).NM2)
                    v.Cells(i, 5).Text = Trim(Me.m_tokskData(i).KEISYO_NM)
                    v.Cells(i, 6).Text = Trim(Me.m_tokskData(i).RM)
                    v.Cells(i, 7).Text = Trim(Me.m_tokskData(i).KM)
                    v.Cells(i, 8).Text = Trim(Me.m_tokskData(i).POST_NO)
                    v.Cells(i, 9).Text = Trim(Me.m_tokskData(i).ADR1)
                    v.Cells(i, 10).Text = Trim(Me.m_tokskData(i).ADR2)
                    v.Cells(i, 11).Text = Trim(Me.m_tokskData(i).TELNO)
                    v.Cells(i, 12).Text = Trim(Me.m_tokskData(i).FAXNO)
                    v.Cells(i, 13).Text = Trim(Me.m_tokskData(i).MAIL)
                    v.Cells(i, 14).Text = Trim(Me.m_tokskData(i).URL)
                    v.Cells(i, 15).Text = Trim(Me.m_tokskData(i).BIKOU)
                    v.Cells(i, 16).Text = Trim(Me.m_tokskData(i).BIKOU2)
                    v.Cells(i, 17).Text = Trim(Me.m_tokskData(i).BIKOU3)
                    v.Cells(i, 98).Text = Trim(Me.m_tokskData(i).TOKSK_KBN1)
                    v.Cells(i, 99).Text = Trim(Me.m_tokskData(i).TOKSK_KBN2)
                    v.Cells(i, 100).Text = Trim(Me.m_tokskData(i).TOKSK_KBN3)
                    v.Cells(i, 101).Text = Trim(Me.m_tokskData(i).TOKSK_KBN4)
                    v.Cells(i, 102).Text = Trim(Me.m_tokskData(i).TOKSK_KBN5)
                    v.Cells(i, 18).Text = Trim(Me.m_tokskData(i).JIGYOU_CD)
                    v.Cells(i, 19).Text = Trim(Me.m_tokskData(i).JIGYOU_RM)
                    v.Cells(i, 96).Text = Trim(Me.m_tokskData(i).TOKSK_BNR_CD)
                    v.Cells(i, 97).Text = Trim(Me.m_tokskData(i).TOKSK_BNR_NM)
                    v.Cells(i, 20).Text = Trim(Me.m_tokskData(i).EIG_TNT_CD)
                    v.Cells(i, 21).Text = Trim(Me.m_tokskData(i).EIG_TNT_RM)
                    v.Cells(i, 45).Text = CStr(Me.m_tokskData(i).TOKSK_SYUBETU)
                    v.Cells(i, 46).Text = MstDef.GetValListNm(MDL_M32_Main.m_listTokskSyubetu, CInt(Me.m_tokskData(i).TOKSK_SYUBETU))
                    v.Cells(i, 94).Text = Trim(Me.m_tokskData(i).TIKU_CD)
                    v.Cells(i, 95).Text = Trim(Me.m_tokskData(i).TIKU_NM)
                    v.Cells(i, 22).Text = CStr(Me.m_tokskData(i).OYA_FL)
                    v.Cells(i, 23).Text = MstDef.GetValListNm(MDL_M32_Main.m_listSeqSiyoKbn, CInt(Me.m_tokskData(i).OYA_FL))
                    v.Cells(i, 24).Text = Trim(Me.m_tokskData(i).SEQSK_CD)
                    v.Cells(i, 25).Text = Trim(Me.m_tokskData(i).NYUKIN_GRP_KBN)
                    v.Cells(i, 26).Value = Me.m_tokskData(i).SIME_TYPE
                    v.Cells(i, 28).Text = Me.m_tokskData(i).KAISYU_CD_TUDO.Trim
                    v.Cells(i, 29).Text = Me.m_tokskData(i).KAISYU_NM_TUDO.Trim
                    v.Cells(i, 30).Value = Me.m_tokskData(i).SIME_YMD1
                    v.Cells(i, 31).Text = Me.m_tokskData(i).KAISYU_CD1.Trim
                    v.Cells(i, 32).Text = Me.m_tokskData(i).KAISYU_NM1.Trim
                    v.Cells(i, 33).Value = Me.m_tokskData(i).CHUKET_MD
                    v.Cells(i, 34).Text = Me.m_tokskData(i).CHUKET_KAISYU_CD.Trim
                    v.Cells(i, 35).Text = Me.m_tokskData(i).CHUKET_KAISYU_NM.Trim
                    v.Cells(i, 36).Value = Me.m_tokskData(i).HONKET_MD
                    v.Cells(i, 37).Text = Me.m_tokskData(i).HONKET_KAISYU_CD.Trim
                    v.Cells(i, 38).Text = Me.m_tokskData(i).HONKET_KAISYU_NM.Trim
                    v.Cells(i, 27).Text = CreateSimeTypeString(i)
                    v.Cells(i, 39).Text = Com06.Com06_DayFmt(Trim(Me.m_tokskData(i).YSN_T_DAY))
                    v.Cells(i, 40).Value = Me.m_tokskData(i).YSN_T_GAK
                    v.Cells(i, 41).Text = Com06.Com06_DayFmt(Trim(Me.m_tokskData(i).YSN_R_DAY))
                    v.Cells(i, 42).Value = Me.m_tokskData(i).YSN_R_GAK
                    v.Cells(i, 47).Text = CStr(Me.m_tokskData(i).TAX_PROC_FL)
                    v.Cells(i, 48).Text = MstDef.GetValListNm(MDL_M32_Main.m_listTaxProcFl, CInt(Me.m_tokskData(i).TAX_PROC_FL))
                    v.Cells(i, 49).Text = CStr(Me.m_tokskData(i).GENKAKE_FL)
                    v.Cells(i, 50).Text = MstDef.GetValListNm(MDL_M32_Main.m_listGenkakeFl, CInt(Me.m_tokskData(i).GENKAKE_FL))
                    v.Cells(i, 51).Text = CStr(Me.m_tokskData(i).TAX_HSU_FL)
                    v.Cells(i, 52).Text = MstDef.GetValListNm(MDL_M32_Main.m_listTaxHsuFl, CInt(Me.m_tokskData(i).TAX_HSU_FL))
                    v.Cells(i, 53).Text = CStr(Me.m_tokskData(i).KNG_HSU_FL)
                    v.Cells(i, 54).Text = MstDef.GetValListNm(MDL_M32_Main.m_listKngHsuFl, CInt(Me.m_tokskData(i).KNG_HSU_FL))
                    v.Cells(i, 82).Text = CStr(Me.m_tokskData(i).TKA_SYURUI)
                    v.Cells(i, 83).Text = MstDef.GetValListNm(MDL_M32_Main.m_listTkaSyurui, CInt(Me.m_tokskData(i).TKA_SYURUI))
                    v.Cells(i, 84).Value = Me.m_tokskData(i).TKA_KAKE_RATE
                    v.Cells(i, 85).Text = CStr(Me.m_tokskData(i).TKA_SYURUI_RENT)
                    v.Cells(i, 86).Text = MstDef.GetValListNm(MDL_M32_Main.m_listTkaSyuruiRent, CInt(Me.m_tokskData(i).TKA_SYURUI_RENT))
                    v.Cells(i, 87).Value = Me.m_tokskData(i).TKA_KAKE_RATE_RENT
                    v.Cells(i, 88).Text = CStr(Me.m_tokskData(i).NHN_PRN_FL)
                    v.Cells(i, 89).Text = MstDef.GetValListNm(MDL_M32_Main.m_listNhnPrnFl, CInt(Me.m_tokskData(i).NHN_PRN_FL))
                    v.Cells(i, 43).Text = CStr(Me.m_tokskData(i).SEK_PRN_FL)
                    v.Cells(i, 44).Text = MstDef.GetValListNm(MDL_M32_Main.m_listSekPrnFl, CInt(Me.m_tokskData(i).SEK_PRN_FL))
                    v.Cells(i, 90).Text = Trim(Me.m_tokskData(i).UNSOU_CD)
                    v.Cells(i, 91).Text = Trim(Me.m_tokskData(i).UNSOU_NM)
                    v.Cells(i, 92).Text = Trim(Me.m_tokskData(i).SOUFU_CD)
                    v.Cells(i, 93).Text = Trim(Me.m_tokskData(i).SOUFU_RM)
                    v.Cells(i, 55).Text = CStr(Me.m_tokskData(i).TESUURYO_FL)
                    v.Cells(i, 56).Text = MstDef.GetValListNm(MDL_M32_Main.m_listTesuuryoFl, CInt(Me.m_tokskData(i).TESUURYO_FL))
                    v.Cells(i, 57).Value = Me.m_tokskData(i).TEGATA_SITE
                    v.Cells(i, 58).Text = Trim(Me.m_tokskData(i).KOZA_CD)
                    v.Cells(i, 59).Text = Trim(Me.m_tokskData(i).KOZA_NM)
                    v.Cells(i, 60).Text = Trim(Me.m_tokskData(i).SOUSAI_SIRSK_CD)
                    v.Cells(i, 61).Text = Trim(Me.m_tokskData(i).SOUSAI_SIRSK_RM)
                    v.Cells(i, 77).Text = Trim(Me.m_tokskData(i).GOTANTOU1)
                    v.Cells(i, 78).Text = Trim(Me.m_tokskData(i).GOTANTOU2)
                    v.Cells(i, 79).Text = Trim(Me.m_tokskData(i).GOTANTOU3)
                    v.Cells(i, 80).Text = Trim(Me.m_tokskData(i).GOTANTOU4)
                    v.Cells(i, 81).Text = Trim(Me.m_tokskData(i).GOTANTOU5)
                    v.Cells(i, 65).Text = Trim(Me.m_tokskData(i).IRAININ_NM)
                    v.Cells(i, 66).Value = Me.m_tokskData(i).JIDO_HIKI_YOUHI
                    v.Cells(i, 67).Value = Me.m_tokskData(i).JIDO_HIKI_KOZA_FL
                    v.Cells(i, 68).Text = MstDef.GetValListNm(MDL_M32_Main.m_listJidoHikiKozaFl, Me.m_tokskData(i).JIDO_HIKI_KOZA_FL)
                    v.Cells(i, 69).Text = Me.m_tokskData(i).JIDO_BANK_CD.Trim
                    v.Cells(i, 70).Text = Me.m_tokskData(i).JIDO_BANK_NM.Trim
                    v.Cells(i, 71).Text = Me.m_tokskData(i).JIDO_SITEN_CD.Trim
                    v.Cells(i, 72).Text = Me.m_tokskData(i).JIDO_SITEN_NM.Trim
                    v.Cells(i, 73).Text = CStr(Me.m_tokskData(i).JIDO_KOZA_SYU)
                    v.Cells(i, 74).Text = MstDef.GetValListNm(MDL_M32_Main.m_listJidoKozaSyu, CInt(Me.m_tokskData(i).JIDO_KOZA_SYU))
                    v.Cells(i, 75).Text = Me.m_tokskData(i).JIDO_KOZA_NO.Trim
                    v.Cells(i, 76).Text = Me.m_tokskData(i).JIDO_MEIGI.Trim
                    v.Cells(i, 62).Text = Me.m_tokskData(i).YAYOI_HJO
                    v.Cells(i, 64).Text = Trim(Me.m_tokskData(i).DAIJIN_HJO)
                    v.Cells(i, 63).Text = Trim(Me.m_tokskData(i).BUGYO_TORISK)
                    v.Cells(i, 103).Text = CStr(Me.m_tokskData(i).SIYO_KBN)
                    v.Cells(i, 104).Text = MstDef.GetValListNm(MDL_M32_Main.m_listSiyoKbn, CInt(Me.m_tokskData(i).SIYO_KBN))
                    v.Cells(i, 105).Text = CreateSeiqSimString(Me.m_tokskData(i).SEIQ_SIM_YMD, Me.m_tokskData(i).SEIQ_FL)
                    v.Cells(i, 106).Text = CreateSeiqKakuteiString(Me.m_tokskData(i).SEIQ_KAKUTEI_YMD)
                    v.Cells(i, 107).Text = Me.m_tokskData(i).TRK_YMD
                    v.Cells(i, 108).Text = Me.m_tokskData(i).MNT_YMD
                    v.Cells(i, 109).Text = Me.m_tokskData(i).INPMAN
                    v.Cells(i, 110).Value = Me.m_tokskData(i).CNTER
                Next i

                If SetSpdCellLock(0, v.RowCount - 1, strErrMsg) < 0 Then
                    Exit Try
                End If

            End If

            Me.cboItiranNyukinGrpKbn.Items.Clear()
            Call FK04.FK04_SetCombo_NyukinGrp(True, strErrMsg, cboItiranNyukinGrpKbn)

            If SpdAddRow() < 0 Then
                Exit Try
            End If

            SetCurrentName(spdMaster.ActiveSheet.ActiveRowIndex)

            spdMaster.ActiveSheet.SetActiveCell(0, 4)
            spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
            spdMaster.ActiveSheet.SetActiveCell(0, 1)
            spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            ShowEditor(0, 1)
            ShowSetumei(0, 1)
            SubChangeMode(MyMode.ItiranInit)
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                            st.GetMethod.ReflectedType.ToString & vbCrLf &
                            st.GetMethod.Name

        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "得意先登録", MessageBoxButtons.OK,
                                                Windows.Forms.MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' F5:登録処理
    ''' </summary>
    Protected Overrides Sub SubF5Syori()

        Dim strErrMsg As String = ""
        Dim changStatus As Boolean = False

        Try
            Call HideEditor(True)
            lblSetumei.Text = ""

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Call Ani_ProgressRev1.StartDsp()

            Select Case m_curTaisyo
                Case enmTaisyo.Itiran
                    If Me.FncErrCheckItiran < 0 Then
                        Exit Try
                    End If
                Case enmTaisyo.Kobetu
                    If (Me.FncErrCheckKobetu < 0) Then
                        Exit Try
                    End If
            End Select

            changStatus = True
            Me.bgWorkerKousin.RunWorkerAsync()

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                            st.GetMethod.ReflectedType.ToString & vbCrLf &
                            st.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "得意先登録", MessageBoxButtons.OK,
                                Windows.Forms.MessageBoxIcon.Exclamation)
            End If

            If Not changStatus Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default

                Call Ani_ProgressRev1.EndDsp()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' F6:破棄
    ''' </summary>
    Protected Overrides Sub SubF6Syori()

        Dim strErrMsg As String = ""

        Try
            Select Case Me.m_curTaisyo

                Case enmTaisyo.Itiran

                    Call HideEditor(True)

                    If btnF5.Enabled = True Then
                        If MessageBox.Show("表示内容を破棄してよろしいですか？", "得意先登録",
                                           MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then

                            If Me.m_curRow < 0 Then
                                Call ShowEditor(0, 2)
                            Else
                                Call ShowEditor(Me.m_curRow, Me.m_curCol)
                            End If
                            Exit Try
                        End If
                    End If

                    Me.spdMaster.ActiveSheet.RowCount = 0
                    Call SpdAddRow()
                    spdMaster.ActiveSheet.SetActiveCell(0, 4)
                    spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                    spdMaster.ActiveSheet.SetActiveCell(0, 1)
                    spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                    Call ShowEditor(0, 1)

                    Me.lblSetumei.Text = ""
                    Me.lblCurrentName.Text = ""
                    Me.txtJoken.Text = ""
                    Me.ActiveControl = Me.txtJoken

                    Call SubChangeMode(MyMode.ItiranInit)

                Case enmTaisyo.Kobetu

                    If btnF5.Enabled = True Then
                        If MessageBox.Show("表示内容を破棄してよろしいですか？", "得意先登録",
                                           MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.No Then
                            Me.ActiveControl = Me.txtNm1
                            Exit Try
                        End If
                    End If

                    Call KobetuInitContorl()

                    Me.ActiveControl = Me.txtCd

                    Call SubChangeMode(MyMode.KobetuInit)

            End Select

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                            st.GetMethod.ReflectedType.ToString & vbCrLf &
                            st.GetMethod.Name

        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            Call Ani_ProgressRev1.EndDsp()

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "得意先登録", MessageBoxButtons.OK,
                                                Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Protected Overrides Sub SubF7Syori()

    End Sub
End Class

Partial Public Class CustomerMasterForm
    Inherits FRM_COM01_001

    'Spreadの列Index

#Region "FKキー処理"

    Protected Overrides Sub SubF8Syori()
        Dim wkMsg As String = ""

        Try
            If btnF5.Enabled Then
                If MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？", "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                    Select Case m_curTaisyo
                        Case enmTaisyo.Itiran
                            ShowEditor(Me.spdMaster.ActiveSheet.ActiveRowIndex, Me.spdMaster.ActiveSheet.ActiveColumnIndex)
                        Case enmTaisyo.Kobetu
                            If Me.txtCd.ReadOnly = False Then
                                Me.ActiveControl = Me.txtCd
                            Else
                                Me.ActiveControl = Me.txtNm1
                            End If
                    End Select

                    Exit Sub
                End If
            End If

            Select Case m_curTaisyo
                Case enmTaisyo.Itiran
                    '対象コードを閉じる
                    HideEditor(True)
                    If spdMaster.ActiveSheet.RowCount > m_curRow And m_curRow >= 0 Then
                        Dim wkCd As String = SpdComm.GetCellValue_String(spdMaster.ActiveSheet, m_curRow, 2)
                        ShowKobetuPanel(wkCd)
                    Else
                        '一覧の表示も解除
                        ShowKobetuPanel("")
                    End If
                Case Else
                    '一覧の再表示
                    ShowItiranPanel(True)
            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim callerFrame As StackFrame
            callerFrame = st.GetFrame(0)

            wkMsg = ex.Message & vbCrLf & vbCrLf & callerFrame.GetMethod.ReflectedType.ToString & vbCrLf & callerFrame.GetMethod.Name


        Finally

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Sub

    Protected Overrides Sub SubF9Syori()
        '得意先コードを削除
        Dim wkMsg As String = ""

        Try

            If MessageBox.Show("表示中の得意先を削除してもよろしいですか？", "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                Me.ActiveControl = Me.txtNm1
                Exit Sub
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor


            FK01_WriteOpeLog("削除", "得意先コード: " & txtCd.Text)

            If m_clsToksk.FncDelete(txtCd.Text, True, wkMsg) < 0 Then
                Exit Sub
            End If


            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ShowKobetuPanel("")

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim callerFrame As StackFrame
            callerFrame = st.GetFrame(0)

            wkMsg = ex.Message & vbCrLf & vbCrLf & callerFrame.GetMethod.ReflectedType.ToString & vbCrLf & callerFrame.GetMethod.Name

        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            Ani_ProgressRev1.EndDsp()

            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Protected Overrides Sub SubF10Syori()
        '項目移動を実行
        Dim F10Frm As New FRM_M32_002


        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.InUse)
        F10Frm.ShowDialog(Me)
        F10Frm.Dispose()
        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)

    End Sub

    Protected Overrides Sub SubF11Syori()
        '行追加を実行
        Dim wkMsg As String = ""
        Dim F11Frm As FRM_M32_004 = Nothing

        Try
            Select Case m_curTaisyo
                Case enmTaisyo.Itiran
                    With spdMaster.ActiveSheet

                        If .ActiveRowIndex = .RowCount - 1 Then
                            Exit Try
                        End If

                        HideEditor(True)

                        Dim wkNextRow As Integer
                        Dim wkClone As Integer

                        wkNextRow = .RowCount - 1
                        wkClone = .ActiveRowIndex

                        For i As Integer = 2 To 104
                            .Cells(wkNextRow, i).Value = .Cells(wkClone, i).Value
                        Next

                        If SetSpdCellLock(wkNextRow, wkNextRow, wkMsg) < 0 Then
                            Exit Sub
                        End If

                        If SpdAddRow() < 0 Then
                            Exit Sub
                        End If

                        .RowHeader.Rows(wkNextRow).BackColor = gcolorChangeRow

                        spdMaster.ActiveSheet.SetActiveCell(wkNextRow, 6)
                        spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                        spdMaster.ActiveSheet.SetActiveCell(wkNextRow, 1)
                        spdMaster.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

                        ShowEditor(wkNextRow, 2)

                        ShowSetumei(wkNextRow, 2)

                    End With

                    SubChangeMode(MyMode.ItiranChanged)

                Case enmTaisyo.Kobetu

                    F11Frm = New FRM_M32_004
                    F11Frm.txtNewTokskCd.Text = txtCd.Text

                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.InUse)
                    If F11Frm.ShowDialog(Me) <> DialogResult.OK Then
                        F11Frm.Dispose()
                        F11Frm = Nothing
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                        Exit Try
                    End If

                    lblMode.Text = "新規"
                    lblMode.BackColor = gcolorModeNew

                    txtCd.Text = F11Frm.txtNewTokskCd.Text

                    lblMntYmd.Text = ""
                    lblInpman.Text = ""
                    lblCnter.Text = "0回"

                    F11Frm.Dispose()
                    F11Frm = Nothing

                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                    Me.ActiveControl = Me.txtNm1
                    SubChangeMode(MyMode.KobetuAdd)

            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim callerFrame As StackFrame
            callerFrame = st.GetFrame(0)

            wkMsg = ex.Message & vbCrLf & vbCrLf & callerFrame.GetMethod.ReflectedType.ToString & vbCrLf & callerFrame.GetMethod.Name


        Finally

            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If F11Frm IsNot Nothing Then
                F11Frm.Dispose()
                F11Frm = Nothing
            End If

        End Try
    End Sub

#End Region

#Region "エラーチェック"

    Private Function FncErrCheckItiran() As Integer
        Dim wkMsg As String = ""
        Dim wkRet As Integer
        Dim retVal As Integer = -255

        Dim wkRowIdx As Integer = -1
        Dim wkColIdx As Integer = -1

        Dim i As Integer

        Dim wkErrChk As Boolean
        Dim wkChgFlg As Boolean

        Dim wkCdList As New List(Of String)

        Dim clsToksk As New CLS_M32_Toksk(gcnnMain)

        Dim wkHjoList As New List(Of hjoCheck)
        Dim wkHjo As hjoCheck

        Try

            With spdMaster.ActiveSheet

                For i = 0 To .RowCount - 2

                    wkErrChk = False
                    wkChgFlg = False

                    If .Cells(i, m_trkCol).Text = "" Then
                        '新規データ

                        If CBool(.Cells(i, m_delCol).Value) Then
                            '削除行
                            '新規で削除もない
                            '処理なし

                        Else
                            '新規更新行
                            wkErrChk = True

                            '得意先ｺｰﾄﾞ
                            If .Cells(i, m_cdCol).Text = "" Then
                                wkMsg = "得意先ｺｰﾄﾞを入力して下さい。"
                                wkRowIdx = i
                                wkColIdx = Me.m_cdCol
                                GoTo NextStep
                            End If

                            wkRet = clsToksk.GetOneToksk(.Cells(i, m_cdCol).Text, wkMsg, MstDef.defFindSiyoKbn.All)

                            If wkRet < 0 Then
                                GoTo NextStep
                            End If

                            If wkRet = 0 Then
                                '重複する得意先マスタあり
                                wkMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf & _
                                        "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf & vbCrLf & _
                                        "画面に同じｺｰﾄﾞの得意先が表示されていない場合は検索条件に一致しないため表示されていないか、" & vbCrLf & _
                                        "他の端末で登録された可能性があります。" & vbCrLf & _
                                        "検索条件を確認後、表示ボタンをクリックして再表示してください。"

                                wkRowIdx = i
                                wkColIdx = Me.m_cdCol
                                GoTo NextStep

                            End If

                            '大文字・小文字違いの同じコードが登録済みでないか？
                            wkRet = m_clsToksk.CheckCd_Lower(.Cells(i, m_cdCol).Text, wkMsg)
                            If wkRet < 0 Then
                                If wkRet = -100 Then
                                    wkMsg = "大文字・小文字違いの同じコードが登録済みのため、このコードは登録できません"
                                    wkRowIdx = i
                                    wkColIdx = Me.m_cdCol
                                End If
                                GoTo NextStep
                            End If

                            '同一行で同じＣＤが登録されていないか(大文字は区別せず)
                            For k As Integer = 0 To wkCdList.Count - 1
                                If wkCdList(k).Trim.ToLower = .Cells(i, m_cdCol).Text.ToLower Then
                                    wkMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されています。" & vbCrLf & _
                                            "同じｺｰﾄﾞで登録する事は出来ません。"
                                    wkRowIdx = i
                                    wkColIdx = Me.m_cdCol
                                    GoTo NextStep
                                End If
                            Next

                            wkCdList.Add(.Cells(i, m_cdCol).Text)


                            '弥生科目を使用する場合、重複する弥生科目と部門が無いか
                            If MDL_M32_Main.m_canUseYayoi = True Or MDL_M32_Main.m_canUseBugyo_i = True Or MDL_M32_Main.m_canUseDaijin = True Then
                                wkHjo = New hjoCheck
                                If MDL_M32_Main.m_canUseYayoi = True Then
                                    wkHjo.hjoCd = .Cells(i, 62).Text
                                ElseIf MDL_M32_Main.m_canUseBugyo_i = True Then
                                    wkHjo.hjoCd = .Cells(i, 63).Text
                                Else
                                    wkHjo.hjoCd = .Cells(i, 64).Text
                                End If

                                wkHjo.rowIdx = i
                                wkHjoList.Add(wkHjo)
                            End If

                        End If

                    Else
                        '既存データ

                        If CBool(.Cells(i, m_delCol).Value) Then

                            '削除行
                            '既存で削除

                        ElseIf CInt(.Cells(i, m_chgCol).Value) = 1 Then
                            '更新行
                            wkErrChk = True

                            '使用しないに変えた場合、請求先に指定されていないか
                            If CInt(.Cells(i, 22).Value) = 0 Then
                                Dim wkParentCd As String = ""

                                wkRet = m_clsToksk.FncCheckOyaSiyo(.Cells(i, 2).Text, wkParentCd, wkMsg)
                                If wkRet < 0 Then
                                    If wkRet = -100 Then
                                        wkMsg = "この得意先は" & vbCrLf & _
                                                 wkParentCd & vbCrLf & _
                                                "で請求先に指定されています" & vbCrLf & _
                                                "他の得意先から請求先に指定されている場合は請求先として「使用しない」にはできません"
                                        wkRowIdx = i
                                        wkColIdx = Me.m_cdCol

                                    End If

                                    GoTo NextStep

                                End If

                            End If

                            '弥生科目を使用する場合、重複する弥生科目が無いか
                            If MDL_M32_Main.m_canUseYayoi = True Or MDL_M32_Main.m_canUseBugyo_i = True Or MDL_M32_Main.m_canUseDaijin = True Then
                                wkHjo = New hjoCheck
                                If MDL_M32_Main.m_canUseYayoi = True Then
                                    wkHjo.hjoCd = .Cells(i, 62).Text
                                ElseIf MDL_M32_Main.m_canUseBugyo_i = True Then
                                    wkHjo.hjoCd = .Cells(i, 63).Text
                                ElseIf MDL_M32_Main.m_canUseDaijin = True Then
                                    wkHjo.hjoCd = .Cells(i, 64).Text
                                End If

                                wkHjo.rowIdx = i
                                wkHjoList.Add(wkHjo)
                            End If

                        Else
                            '未更新行
                            '変更がないので無視

                        End If
                    End If

                    If (wkErrChk = True) Or (wkChgFlg = True) Then

                        If .Cells(i, m_nmCol).Text = "" Then
                            wkMsg = "得意先名を入力して下さい。"
                            wkRowIdx = i
                            wkColIdx = Me.m_nmCol
                            GoTo NextStep
                        End If

                        If .Cells(i, m_rmCol).Text = "" Then
                            wkMsg = "得意先略名を入力して下さい。"
                            wkRowIdx = i
                            wkColIdx = Me.m_rmCol
                            GoTo NextStep
                        End If

                        If .Cells(i, 20).Text = "" Then
                            wkMsg = "営業担当者を入力して下さい。"
                            wkRowIdx = i
                            wkColIdx = 20
                            GoTo NextStep
                        End If

                        If CInt(.Cells(i, 22).Value) = 1 Then
                            '請求先として使用する場合は
                            .Cells(i, 24).Text = .Cells(i, 2).Text '請求先を自分に強制的に設定
                        Else
                            '得意先の請求先を必ず設定させる
                            If .Cells(i, 24).Text = "" Then
                                wkMsg = "請求先を指定してください。"
                                wkRowIdx = i
                                wkColIdx = 24
                                GoTo NextStep
                            End If

                            '請求先に自分と異なるコードが設定されているか
                            If .Cells(i, 2).Text = .Cells(i, 24).Text Then
                                wkMsg = "請求先として使用する場合は「請求先として使用」で「使用する」を選択してください" & vbCrLf & _
                                        "別の得意先を請求先にする場合は別コードの得意先を請求先に指定してください"
                                wkRowIdx = i
                                wkColIdx = 23
                                GoTo NextStep
                            End If


                        End If

                        '都度請求なのに外税や売単価処理区分に現金になっていないか
                        If CInt(.Cells(i, 26).Value) = 2 And CInt(.Cells(i, 47).Value) = 0 Then
                            wkMsg = "都度請求の場合、税処理区分で請求時外税は選択できません"
                            wkRowIdx = i
                            wkColIdx = 48
                            GoTo NextStep
                        End If

                        If CInt(.Cells(i, 47).Value) = 0 And CInt(.Cells(i, 49).Value) = 2 Then
                            wkMsg = "税処理区分が請求時一括の場合、現掛区分に現金は設定できません"
                            wkRowIdx = i
                            wkColIdx = 50
                            GoTo NextStep
                        End If


                        '請求先として使用する得意先の場合
                        If CInt(.Cells(i, 22).Value) = 1 Then

                            '月合算請求で回収方法が未選択
                            If CInt(.Cells(i, 26).Value) = 0 And .Cells(i, 31).Text = "" Then
                                wkMsg = "回収方法を指定してください"
                                wkRowIdx = i
                                wkColIdx = 27
                                GoTo NextStep
                            End If

                            If MDL_M32_Main.m_canUseYayoi = True And Trim(.Cells(i, 62).Text) <> "" Then
                                '弥生を使用し、請求先として使用する場合
                                '弥生補助は請求先の場合のみ必須なので、ここでチェック
                                wkRet = ErrCheckItiranYayoiHjo(i, wkHjoList)

                                If wkRet < 0 Then
                                    GoTo NextStep
                                End If

                            End If

                            If MDL_M32_Main.m_canUseBugyo_i = True And Trim(.Cells(i, 63).Text) <> "" Then
                                '奉行を使用し、請求先として使用する場合
                                '取引先は請求先の場合のみ必須なので、ここでチェック
                                wkRet = ErrCheckItiranBugyoTorisk(i, wkHjoList)

                                If wkRet < 0 Then
                                    GoTo NextStep
                                End If
                            End If

                            If MDL_M32_Main.m_canUseDaijin = True And Trim(.Cells(i, 64).Text) <> "" Then
                                '大臣を使用し、請求先として使用する場合
                                '補助は請求先の場合のみ必須なので、ここでチェック
                                wkRet = ErrCheckItiranDaijinHjo(i, wkHjoList)

                                If wkRet < 0 Then
                                    GoTo NextStep
                                End If

                            End If

                            If Trim(.Cells(i, 39).Text) <> "" AndAlso Trim(.Cells(i, 41).Text) <> "" Then
                                '通常終了日と臨時終了日
                                '日付で入力されているので文字列で大小比較可能
                                If Trim(.Cells(i, 39).Text) <= Trim(.Cells(i, 41).Text) Then
                                    wkMsg = "与信臨時終了日には、与信通常終了日より前の日付を指定してください"
                                    wkRowIdx = i
                                    wkColIdx = 41
                                    GoTo NextStep
                                End If
                            End If

                            '引落チェック
                            If CBool(.Cells(i, 66).Value) = True Then

                                If CInt(.Cells(i, 67).Value) = 0 Then

                                    If .Cells(i, 58).Text.Trim <> "" Then
                                        GoTo Step60
                                    Else

                                        '引落の口座に取引口座を使用する場合
                                        '回収方法で取引口座が指定されていなければエラー
                                        wkMsg = "振替依頼で引落の口座に取引口座を使用する場合は取引口座を指定してください"
                                        wkRowIdx = i
                                        wkColIdx = 58
                                        GoTo NextStep
                                    End If

                                Else

                                    '各項目に値が指定されているか確認
                                    If .Cells(i, 69).Text.Trim = "" OrElse _
                                        .Cells(i, 70).Text.Trim = "" OrElse _
                                        .Cells(i, 71).Text.Trim = "" OrElse _
                                        .Cells(i, 72).Text.Trim = "" OrElse _
                                        .Cells(i, 75).Text.Trim = "" OrElse _
                                        .Cells(i, 76).Text.Trim = "" Then

                                        wkMsg = "引落口座の情報が抜けています。銀行コード～口座名義まで全て指定してください"
                                        wkRowIdx = i
                                        wkColIdx = 69
                                        GoTo NextStep
                                    End If

                                    '指定されている銀行や支店等の桁数チェック
                                    If .Cells(i, 69).Text.Trim.Length <> 4 Then
                                        wkMsg = "引落口座の銀行ｺｰﾄﾞは" & 4 & "桁を指定してください"
                                        wkRowIdx = i
                                        wkColIdx = 69
                                        GoTo NextStep
                                    End If

                                    If .Cells(i, 71).Text.Trim.Length <> 3 Then
                                        wkMsg = "引落口座の支店ｺｰﾄﾞは" & 3 & "桁を指定してください"
                                        wkRowIdx = i
                                        wkColIdx = 71
                                        GoTo NextStep
                                    End If

                                    If .Cells(i, 75).Text.Trim.Length <> 7 Then
                                        wkMsg = "引落口座の口座番号は" & 7 & "桁を指定してください"
                                        wkRowIdx = i
                                        wkColIdx = 75
                                        GoTo NextStep
                                    End If

                                End If

Step60:

                                '回収方法に口振が指定されている得意先についてはチェックを行う
                                For k As Integer = 0 To 5

                                    Dim stepTarget As Integer

                                    Select Case k
                                        Case 0
                                            '1行目
                                            If CInt(.Cells(i, 30).Value) = 0 Then
                                                GoTo NextKaisyu
                                            Else
                                                stepTarget = 31
                                            End If
                                        Case 3
                                            '2行目
                                            If .Cells(i, 33).Text.Trim = "" Then
                                                GoTo NextKaisyu
                                            Else
                                                stepTarget = 34
                                            End If
                                        Case 4
                                            '3行目
                                            If .Cells(i, 36).Text.Trim = "" Then
                                                GoTo NextKaisyu
                                            Else
                                                stepTarget = 37
                                            End If
                                        Case 5
                                            '4行目
                                            If CInt(.Cells(i, 26).Value) <> 2 Then
                                                GoTo NextKaisyu
                                            Else
                                                stepTarget = 28
                                            End If
                                        Case 1, 2
                                            GoTo NextKaisyu
                                    End Select


                                    Dim wkKaisyu As New List(Of CLS_M23_Kaisyu.gtypKaisyu)

                                    wkRet = m_clsKaisyu.GetKaisyu(wkKaisyu, wkMsg, .Cells(i, stepTarget).Text.Trim, 0D)
                                    If wkRet <> 0 Then
                                        wkMsg = "回収方法マスタのチェックに失敗しました"
                                        wkRowIdx = i
                                        wkColIdx = 27
                                        GoTo NextStep
                                    End If

                                    '対象の回収方法コードが行が１つだけでないとダメ
                                    If wkKaisyu.Count > 1 Then
                                        wkMsg = "口座振替をする得意先の場合、回収方法コードには回収方法が１行のみのコードを指定してください"
                                        wkRowIdx = i
                                        wkColIdx = 27
                                        GoTo NextStep
                                    End If

                                    '更に回収種別に口振が含まれていないとダメ
                                    If wkKaisyu(0).KAISYU_SYU_FL_1 <> FKDef.genmKaisyuSyuFl.Koufuri Then
                                        wkMsg = "口座振替をする得意先の場合、回収種別が「口振」の回収方法コードを指定してください"
                                        wkRowIdx = i
                                        wkColIdx = 27
                                        GoTo NextStep
                                    End If


NextKaisyu:

                                Next

                            End If


                        End If


                    End If

                Next

            End With

            retVal = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim callerFrame As StackFrame
            callerFrame = st.GetFrame(0)

            wkMsg = ex.Message & vbCrLf & vbCrLf & callerFrame.GetMethod.ReflectedType.ToString & vbCrLf & callerFrame.GetMethod.Name

            GoTo NextStep

        Finally

            If wkRowIdx <> -1 And wkColIdx <> -1 Then

                Me.Enabled = True
                Me.ActiveControl = Me.spdMaster
                ShowEditor(wkRowIdx, wkColIdx)


                If wkMsg <> "" Then
                    MessageBox.Show(wkMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    wkMsg = ""
                End If

            End If

            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If


        End Try

NextStep:
        Return retVal

    End Function

    Private Function ErrCheckItiranYayoiHjo(ByVal PI_RowIdx As Integer, _
                                        ByRef PI_HjoList As List(Of hjoCheck)) As Integer

        Dim retVal As Integer = -255

        Dim wkMsg As String = ""
        Dim wkRet As Integer

        Dim wkHjoName1 As String = ""

        Dim wkSameHjoIdx As Integer

        Try
            With spdMaster.ActiveSheet

                m_targetHjo = New hjoCheck

                m_targetHjo.hjoCd = .Cells(PI_RowIdx, 62).Text
                m_targetHjo.rowIdx = PI_RowIdx

                wkRet = m_clsToksk.FncCheckYayoiHjo(.Cells(PI_RowIdx, m_cdCol).Text, m_targetHjo.hjoCd, wkHjoName1, wkMsg)

                If wkRet = -100 Then
                    '他得意先で使用されている
                    Me.Enabled = True
                    Me.ActiveControl = Me.spdMaster
                    ShowEditor(PI_RowIdx, 62)

                    If MessageBox.Show("弥生補助「" & m_targetHjo.hjoCd & "」は他の得意先「" & wkHjoName1 & "」で既に使用されていますがよろしいですか？", "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                        GoTo NextStep
                    Else
                        '確認OK
                        HideEditor(True)
                        Me.Enabled = False
                    End If

                ElseIf wkRet < 0 Then
                    GoTo NextStep

                Else

                    '入力画面に同じ弥生補助が既に設定されている場合も確認
                    wkSameHjoIdx = PI_HjoList.FindIndex(AddressOf FindSameHjoIdx)

                    If wkSameHjoIdx <> -1 Then
                        wkHjoName1 = .Cells(PI_HjoList(wkSameHjoIdx).rowIdx, 2).Text & " " & .Cells(PI_HjoList(wkSameHjoIdx).rowIdx, 6).Text

                        Me.Enabled = True
                        Me.ActiveControl = Me.spdMaster
                        ShowEditor(PI_RowIdx, 62)

                        If MessageBox.Show("弥生補助「" & m_targetHjo.hjoCd & "」は他の得意先「" & wkHjoName1 & "」で既に使用されていますがよろしいですか？", "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                            GoTo NextStep
                        Else
                            '確認OK
                            HideEditor(True)
                            Me.Enabled = False
                        End If

                    End If

                End If

            End With

            retVal = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim callerFrame As StackFrame
            callerFrame = st.GetFrame(0)

            wkMsg = ex.Message & vbCrLf & vbCrLf & callerFrame.GetMethod.ReflectedType.ToString & vbCrLf & callerFrame.GetMethod.Name

            GoTo NextStep


        Finally

            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

NextStep:
        Return retVal

    End Function

    Private Function FindSameHjoIdx(ByVal item As hjoCheck) As Boolean
        Return item.rowIdx <> m_targetHjo.rowIdx And item.hjoCd = m_targetHjo.hjoCd
    End Function

#End Region

End Class

Partial Public Class CustomerMasterForm
    Inherits FRM_COM01_001

    '一覧入力時の奉行取引先有効チェック
    Private Function ErrCheckItiranBugyoTorisk(ByVal PI_RowIdx As Integer, ByRef PI_HjoList As List(Of hjoCheck)) As Integer
        Dim errMsg As String = ""
        Dim intFuncKekka As Integer

        Dim userName As String = ""
        Dim userIdx As Integer
        Dim FncRtn As Integer = -255

        Try
            Dim sheet As FarPoint.Win.Spread.SheetView = spdMaster.ActiveSheet

            m_targetHjo = New hjoCheck
            m_targetHjo.hjoCd = sheet.Cells(PI_RowIdx, 63).Text
            m_targetHjo.rowIdx = PI_RowIdx

            '内容をチェック
            intFuncKekka = m_clsToksk.FncCheckBugyoTorisk(sheet.Cells(PI_RowIdx, m_cdCol).Text, m_targetHjo.hjoCd, userName, errMsg)

            If intFuncKekka = -100 Then
                '別の得意先で使用されている
                Me.Enabled = True
                Me.ActiveControl = spdMaster
                ShowEditor(PI_RowIdx, 63)
                Dim rtn As Windows.Forms.DialogResult
                rtn = MessageBox.Show("奉行取引先「" & m_targetHjo.hjoCd & "」は他の得意先「" & userName & "」で既に使用されていますがよろしいですか？",
                                "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If rtn = Windows.Forms.DialogResult.No Then
                    Exit Try
                End If
                HideEditor(True)

                Me.Enabled = False
            ElseIf intFuncKekka < 0 Then
                Exit Try
            Else
                '=== 他の行で使用されているかをチェック ===
                userIdx = PI_HjoList.FindIndex(AddressOf FindSameHjoIdx)
                If userIdx <> -1 Then
                    '別の得意先で使用されている
                    userName = sheet.Cells(PI_HjoList(userIdx).rowIdx, enmCol.Cd).Text & " " & sheet.Cells(PI_HjoList(userIdx).rowIdx, enmCol.Nm1).Text

                    Me.Enabled = True
                    Me.ActiveControl = spdMaster
                    Call ShowEditor(PI_RowIdx, 63)
                    Dim rtn As Windows.Forms.DialogResult
                    rtn = MessageBox.Show("奉行取引先「" & m_targetHjo.hjoCd & "」は他の得意先「" & userName & "」で既に使用されていますがよろしいですか？",
                                    "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                    If rtn = Windows.Forms.DialogResult.No Then
                        Exit Try
                    End If
                    HideEditor(True)

                    Me.Enabled = False

                End If
            End If

            sheet = Nothing
            'OK
            FncRtn = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            errMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return FncRtn
    End Function

    '一覧入力時の大臣補助有効チェック
    Private Function ErrCheckItiranDaijinHjo(ByVal PI_RowIdx As Integer, ByRef PI_HjoList As List(Of hjoCheck)) As Integer
        Dim errMsg As String = ""
        Dim intFuncKekka As Integer

        Dim userName As String = ""
        Dim userIdx As Integer
        Dim FncRtn As Integer = -255

        Try
            Dim sheet As FarPoint.Win.Spread.SheetView = spdMaster.ActiveSheet

            m_targetHjo = New hjoCheck
            m_targetHjo.hjoCd = sheet.Cells(PI_RowIdx, 64).Text
            m_targetHjo.rowIdx = PI_RowIdx

            '内容をチェック
            intFuncKekka = m_clsToksk.FncCheckDaijinHjo(sheet.Cells(PI_RowIdx, m_cdCol).Text, m_targetHjo.hjoCd, userName, errMsg)

            If intFuncKekka = -100 Then
                '別の得意先で使用されている
                Me.Enabled = True
                Me.ActiveControl = spdMaster
                ShowEditor(PI_RowIdx, 64)
                Dim rtn As Windows.Forms.DialogResult
                rtn = MessageBox.Show("大臣補助「" & m_targetHjo.hjoCd & "」は他の得意先「" & userName & "」で既に使用されていますがよろしいですか？",
                                "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If rtn = Windows.Forms.DialogResult.No Then
                    Exit Try
                End If
                HideEditor(True)

                Me.Enabled = False
            ElseIf intFuncKekka < 0 Then
                Exit Try
            Else
                '=== 他の行で使用されているかをチェック ===
                userIdx = PI_HjoList.FindIndex(AddressOf FindSameHjoIdx)
                If userIdx <> -1 Then
                    '別の得意先で使用されている
                    userName = sheet.Cells(PI_HjoList(userIdx).rowIdx, enmCol.Cd).Text & " " & sheet.Cells(PI_HjoList(userIdx).rowIdx, enmCol.Nm1).Text

                    Me.Enabled = True
                    Me.ActiveControl = spdMaster
                    Call ShowEditor(PI_RowIdx, 64)
                    Dim rtn As Windows.Forms.DialogResult
                    rtn = MessageBox.Show("大臣補助「" & m_targetHjo.hjoCd & "」は他の得意先「" & userName & "」で既に使用されていますがよろしいですか？",
                                    "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                    If rtn = Windows.Forms.DialogResult.No Then
                        Exit Try
                    End If
                    HideEditor(True)

                    Me.Enabled = False
                End If
            End If

            sheet = Nothing
            'OK
            FncRtn = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            errMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return FncRtn
    End Function

    '詳細入力時のエラーチェックを行う
    Private Function FncErrCheckKobetu() As Integer
        Dim errMsg As String = ""
        Dim intFuncKekka As Integer
        Dim clsToksk As New CLS_M32_Toksk(FK01.gcnnMain)

        Dim FncRtn As Integer = -255
        Try
            '入力項目のチェックを行う
            If lblMode.Text = "新規" Then
                '新規の場合は既存データがないか唯一チェック
                intFuncKekka = clsToksk.GetOneToksk(txtCd.Text, errMsg, MstDef.defFindSiyoKbn.All)
                If intFuncKekka < 0 Then
                    Exit Try
                ElseIf intFuncKekka = 0 Then
                    '既に使用されている場合
                    errMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf &
                        "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf &
                        vbCrLf &
                        "画面に同じｺｰﾄﾞの得意先が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf &
                        "一度、画面を閉じてから再度開いてください。"

                    Me.ActiveControl = txtCd
                    Exit Try
                End If

                intFuncKekka = m_clsToksk.CheckCd_Lower(txtCd.Text, errMsg)
                If intFuncKekka < 0 Then
                    If intFuncKekka = -100 Then
                        errMsg = "大文字・小文字違いの同じコードが登録済みのため、このコードは登録できません"
                        Me.ActiveControl = txtCd
                    End If

                    Exit Try
                End If

            ElseIf lblMode.Text = "修正" AndAlso (chkOyaFl.Checked = False And m_clsToksk.myData.OYA_FL = FKDef.genmOyaFl.Oya) Then
                '========================================================
                '得意先が請求先に設定されていないかチェック
                '※請求先の場合、去年先区分を変更するとデータ不整合になるため
                '========================================================
                Dim toksk As String = ""
                intFuncKekka = m_clsToksk.FncCheckOyaSiyo(txtCd.Text, toksk, errMsg)
                If intFuncKekka < 0 Then
                    If intFuncKekka = -100 Then
                        errMsg = "この得意先は" & vbCrLf &
                            toksk & vbCrLf &
                            "で請求先に指定されています" & vbCrLf &
                            "他の得意先から請求先に指定されている場合は請求先として「使用しない」にはできません"
                        Me.ActiveControl = chkOyaFl
                    End If
                    Exit Try
                End If
            End If

            '必須項目が未入力の場合はエラー
            If Trim(txtNm1.Text) = "" Then
                errMsg = "得意先名を入力して下さい。"
                Me.ActiveControl = txtNm1
                Exit Try
            End If
            If Trim(txtRm.Text) = "" Then
                errMsg = "得意先略名を入力して下さい。"
                Me.ActiveControl = txtRm
                Exit Try
            End If
            If txtEigTntCd.Text = "" Then
                errMsg = "営業担当者を入力して下さい。"
                Me.ActiveControl = txtEigTntCd
                Exit Try
            End If
            If chkOyaFl.Checked = True Then
                txtSeqskCd.Text = txtCd.Text
            Else
                If txtSeqskCd.Text = "" Then
                    errMsg = "請求先を指定してください。"
                    Me.ActiveControl = txtSeqskCd
                    Exit Try
                ElseIf txtCd.Text = txtSeqskCd.Text Then
                    errMsg = "この得意先を請求先として使用する場合は「" & chkOyaFl.Text & "」をチェックONしてください" & vbCrLf &
                        "別の得意先を請求先にする場合は別コードの得意先を請求先に指定してください"
                    Me.ActiveControl = chkOyaFl
                    Exit Try
                End If
            End If

            If radSimeTudo.Checked = True And CInt(cboTaxProcFl.SelectedItem.Tag) = genmTaxProcFl.SeiqSoto Then
                errMsg = "都度請求の場合、税処理区分で請求時外税は選択できません"
                Me.ActiveControl = cboTaxProcFl
                Exit Try
            End If

            If CInt(cboTaxProcFl.SelectedItem.Tag) = genmTaxProcFl.SeiqSoto And CInt(cboGenkakeFl.SelectedItem.Tag) = genmGenKakeFl.Cash Then
                errMsg = "税処理区分が請求時一括の場合、現掛区分に現金は設定できません"
                Me.ActiveControl = cboGenkakeFl
                Exit Try
            End If

            '========================================================================
            If chkOyaFl.Checked = True Then
                '親の場合はいろいろチェックする
                '月締の回収方法は必ず入力
                '都度請求の場合は都度時の回収方法は必ず入力
                '中間・本決算は、月は必ず入力
                If cboChuketM.SelectedIndex <> 0 Then
                    '中間を入れた場合は必ず日も入れてもらう
                    If cboChuketD.SelectedIndex = 0 Then
                        errMsg = "中間決算日を指定してください"
                        Me.ActiveControl = cboChuketD
                        Exit Try
                    End If
                Else
                    Me.cboChuketD.SelectedIndex = 0
                End If

                If cboHonketM.SelectedIndex <> 0 Then
                    '本決算を入れた場合は必ず日も入れてもらう
                    If cboHonketD.SelectedIndex = 0 Then
                        errMsg = "本決算日を指定してください"
                        Me.ActiveControl = cboHonketD
                        Exit Try
                    End If
                Else
                    Me.cboHonketD.SelectedIndex = 0
                End If

                If cboChuketM.SelectedIndex <> 0 And cboHonketM.SelectedIndex <> 0 Then
                    If cboChuketM.SelectedIndex = cboHonketM.SelectedIndex Then
                        errMsg = "中間決算と本決算の月が同じです。別の月を指定してください"
                        Me.ActiveControl = cboChuketM
                        Exit Try
                    End If
                End If

                If txtKaisyuCd1.Text = "" Then
                    errMsg = "月締めの回収方法を指定してください"
                    Me.ActiveControl = txtKaisyuCd1
                    Exit Try
                End If
                If txtKaisyuCdTudo.Text = "" Then
                    errMsg = "都度請求の回収方法を指定してください"
                    Me.ActiveControl = txtKaisyuCdTudo
                    Exit Try
                End If
                If cboChuketD.SelectedIndex <> 0 And txtChuketKaisyuCd.Text = "" Then
                    errMsg = "中間決算の回収方法を指定してください"
                    Me.ActiveControl = txtChuketKaisyuCd
                    Exit Try
                End If
                If cboHonketM.SelectedIndex <> 0 And txtHonketKaisyuCd.Text = "" Then
                    errMsg = "本決算の回収方法を指定してください"
                    Me.ActiveControl = txtHonketKaisyuCd
                    Exit Try
                End If

                '弥生補助チェック
                Dim birInUseName As String = ""
                If m_canUseYayoi = True And Trim(AccountingCodeBox.Text) <> "" Then
                    intFuncKekka = m_clsToksk.FncCheckYayoiHjo(txtCd.Text, AccountingCodeBox.Text, birInUseName, errMsg)
                    If intFuncKekka = -100 Then
                        If MessageBox.Show("弥生補助「" & AccountingCodeBox.Text & "」は他の得意先「" & birInUseName & "」で既に使用されていますがよろしいですか？",
                                        "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                            Me.ActiveControl = AccountingCodeBox
                            Exit Try
                        End If
                    ElseIf intFuncKekka < 0 Then
                        Exit Try
                    End If
                End If

                '奉行取引先
                If m_canUseBugyo_i = True And Trim(txtBugyoTorisk.Text) <> "" Then
                    intFuncKekka = m_clsToksk.FncCheckBugyoTorisk(txtCd.Text, txtBugyoTorisk.Text, birInUseName, errMsg)
                    If intFuncKekka = -100 Then
                        If MessageBox.Show("奉行取引先「" & txtBugyoTorisk.Text & "」は他の得意先「" & birInUseName & "」で既に使用されていますがよろしいですか？",
                                        "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                            Me.ActiveControl = txtBugyoTorisk
                            Exit Try
                        End If
                    ElseIf intFuncKekka < 0 Then
                        Exit Try
                    End If
                End If

                '大臣補助
                If m_canUseDaijin = True And Trim(txtDaijinHjo.Text) <> "" Then
                    intFuncKekka = m_clsToksk.FncCheckDaijinHjo(txtCd.Text, txtDaijinHjo.Text, birInUseName, errMsg)
                    If intFuncKekka = -100 Then
                        If MessageBox.Show("大臣補助「" & txtDaijinHjo.Text & "」は他の得意先「" & birInUseName & "」で既に使用されていますがよろしいですか？",
                                        "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                            Me.ActiveControl = txtDaijinHjo
                            Exit Try
                        End If
                    ElseIf intFuncKekka < 0 Then
                        Exit Try
                    End If
                End If

                '与信臨時終了日は与信通常終了日より前の日付でないとOKにしない
                If Trim(txtYsn_t_day.Text) <> "" AndAlso Trim(txtYsn_r_day.Text) <> "" AndAlso
                    Trim(txtYsn_t_day.Text) <= Trim(txtYsn_r_day.Text) Then
                    errMsg = "与信臨時終了日には、与信通常終了日より前の日付を指定してください"
                    Me.ActiveControl = txtYsn_r_day
                    Exit Try
                End If

                '請求一覧表の弥生対応等でチェック
                If chkJidoHikiYouhi.Checked = True Then
                    '自動引落「使用する」場合はチェック

                    '引落口座のチェック
                    If radJidoHikiKozaFl_KozaCd.Checked = True Then
                        '取引口座使用
                        If txtKozaCd.Text.Trim = "" Then
                            errMsg = "振替依頼で引落の口座に取引口座を使用する場合は取引口座を指定してください"
                            Me.ActiveControl = txtKozaCd
                            Exit Try
                        End If
                    Else
                        If txtJidoBankCd.Text.Trim = "" OrElse txtJidoBankNm.Text.Trim = "" OrElse txtJidoSitenCd.Text.Trim = "" OrElse txtJidoSitenNm.Text.Trim = "" _
                         OrElse txtJidoKozaNo.Text.Trim = "" OrElse txtJidoMeigi.Text.Trim = "" Then
                            errMsg = "引落口座の情報が抜けています。引落銀行コード～引落口座名義まで全て指定してください"
                            Me.ActiveControl = txtJidoBankCd
                            Exit Try
                        End If

                        If txtJidoBankCd.Text.Trim.Length <> 4 Then
                            errMsg = "引落口座の銀行ｺｰﾄﾞは" & 4 & "桁を指定してください"
                            Me.ActiveControl = txtJidoBankCd
                            Exit Try
                        End If
                        If txtJidoSitenCd.Text.Trim.Length <> 3 Then
                            errMsg = "引落口座の支店ｺｰﾄﾞは" & 3 & "桁を指定してください"
                            Me.ActiveControl = txtJidoSitenCd
                            Exit Try
                        End If
                        If txtJidoKozaNo.Text.Trim.Length <> 7 Then
                            errMsg = "引落口座の口座番号は" & 7 & "桁を指定してください"
                            Me.ActiveControl = txtJidoKozaNo
                            Exit Try
                        End If
                    End If

                    ' Indexes 1 and 2 are always skipped. Every index that is not skipped sets
                    ' ctlKaisyuCd, so GetKaisyu never runs with ctlKaisyuCd unset.
                    For intLop As Integer = 0 To 5
                        '0:月締め,3:中間決算,4:本決算,5:都度請求
                        '各締め毎に回収方法を指定していれば回収種別のチェック
                        Dim ctlKaisyuCd As Control = Nothing
                        Select Case intLop
                            Case 0
                                '月締めの場合、締日があれば回収コードが必須
                                If CInt(cboSimeYmd1.Text) = 0 Then
                                    Continue For
                                Else
                                    ctlKaisyuCd = txtKaisyuCd1
                                End If
                            Case 1
                                Continue For
                            Case 2
                                Continue For
                            Case 3
                                '中間決算
                                '日付選択されていたら回収コードが必須
                                If cboChuketM.Text.Trim = "" Then
                                    Continue For
                                Else
                                    ctlKaisyuCd = txtChuketKaisyuCd
                                End If
                            Case 4
                                '本決算
                                '日付選択されていたら回収コードが必須
                                If cboHonketM.Text.Trim = "" Then
                                    Continue For
                                Else
                                    ctlKaisyuCd = txtHonketKaisyuCd
                                End If
                            Case 5
                                '都度ラジオチェックされていたら必須
                                If radSimeTudo.Checked = False Then
                                    Continue For
                                Else
                                    ctlKaisyuCd = txtKaisyuCdTudo
                                End If
                        End Select

                        '紐ずく回収方法が１行の自振・口振であるか
                        Dim listKaisyu As New List(Of CLS_M23_Kaisyu.gtypKaisyu)
                        intFuncKekka = m_clsKaisyu.GetKaisyu(listKaisyu, errMsg, ctlKaisyuCd.Text.Trim, 0)
                        If intFuncKekka <> 0 Then
                            errMsg = "回収方法マスタのチェックに失敗しました"
                            Me.ActiveControl = ctlKaisyuCd
                            Exit Try
                        End If
                        If listKaisyu.Count > 1 Then
                            errMsg = "振替依頼する得意先の場合、回収方法コードには回収方法が１行のみのコードを指定してください"
                            Me.ActiveControl = ctlKaisyuCd
                            Exit Try
                        Else
                            If listKaisyu(0).KAISYU_SYU_FL_1 <> FKDef.genmKaisyuSyuFl.Koufuri Then
                                errMsg = "振替依頼する得意先の場合、回収種別が「口振」の回収方法コードを指定してください"
                                Me.ActiveControl = ctlKaisyuCd
                                Exit Try
                            End If
                        End If
                    Next
                End If

                '奉行M・鉄人はOK　不要
            End If

            'OK!
            FncRtn = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            errMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If errMsg <> "" Then
                Me.Enabled = True
                MessageBox.Show(errMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return FncRtn
    End Function


End Class

Partial Public Class CustomerMasterForm
    Inherits FRM_COM01_001

    Private Function KousinToksk() As Integer
        Dim strErrMsg As String = ""
        Dim rec As Integer
        Dim listToksk As New List(Of CLS_M32_Toksk.gtypToksk)
        Dim rtypToksk As New CLS_M32_Toksk.gtypToksk

        KousinToksk = -255

        Try
            '------------------------------------------------------------
            '得意先情報を一覧モードのスプレッドから配列型に編集
            '------------------------------------------------------------
            Select Case m_curTaisyo
                Case enmTaisyo.Itiran

                    With spdMaster.ActiveSheet
                        For rec = 0 To .RowCount - 2
                            rtypToksk.Initialize()

                            If .Cells(rec, m_trkCol).Text = "" Then
                                '追加行の処理
                                If Not CBool(.Cells(rec, m_delCol).Value) Then
                                    rtypToksk.KousinSiji = MstDef.defKousin.Add
                                End If
                            Else
                                If CBool(.Cells(rec, m_delCol).Value) Then
                                    '削除行
                                    rtypToksk.KousinSiji = MstDef.defKousin.Del
                                ElseIf CInt(.Cells(rec, m_chgCol).Value) = 1 Then
                                    rtypToksk.KousinSiji = MstDef.defKousin.Upd
                                End If
                            End If


                            If rtypToksk.KousinSiji <> 0 Then
                                rtypToksk.CD = .Cells(rec, 2).Text

                                If rtypToksk.KousinSiji = MstDef.defKousin.Add Or rtypToksk.KousinSiji = MstDef.defKousin.Upd Then
                                    rtypToksk.NM1 = .Cells(rec, 3).Text            '名称1
                                    rtypToksk.NM2 = .Cells(rec, 4).Text            '名称2
                                    rtypToksk.KEISYO_NM = .Cells(rec, 5).Text            '敬称名
                                    rtypToksk.RM = .Cells(rec, 6).Text            '略称
                                    rtypToksk.KM = .Cells(rec, 7).Text            '検索キー
                                    rtypToksk.POST_NO = .Cells(rec, 8).Text            '郵便番号
                                    rtypToksk.ADR1 = .Cells(rec, 9).Text            '住所1
                                    rtypToksk.ADR2 = .Cells(rec, 10).Text           '住所2
                                    rtypToksk.TELNO = .Cells(rec, 11).Text           '電話番号
                                    rtypToksk.FAXNO = .Cells(rec, 12).Text           'FAX番号
                                    rtypToksk.MAIL = .Cells(rec, 13).Text           'Email
                                    rtypToksk.URL = .Cells(rec, 14).Text           'URL
                                    rtypToksk.BIKOU = .Cells(rec, 15).Text           '備考
                                    rtypToksk.BIKOU2 = .Cells(rec, 16).Text           '備考
                                    rtypToksk.BIKOU3 = .Cells(rec, 17).Text           '備考
                                    rtypToksk.SIYO_KBN = .Cells(rec, 103).Value        '使用区分
                                    rtypToksk.TOKSK_KBN1 = .Cells(rec, 98).Text          '得意先区分1
                                    rtypToksk.TOKSK_KBN2 = .Cells(rec, 99).Text          '得意先区分2
                                    rtypToksk.TOKSK_KBN3 = .Cells(rec, 100).Text         '得意先区分3
                                    rtypToksk.TOKSK_KBN4 = .Cells(rec, 101).Text         '得意先区分4
                                    rtypToksk.TOKSK_KBN5 = .Cells(rec, 102).Text         '得意先区分5
                                    rtypToksk.JIGYOU_CD = .Cells(rec, 18).Text           '事業所コード
                                    rtypToksk.TOKSK_BNR_CD = .Cells(rec, 96).Text        '得意先バナーコード
                                    rtypToksk.EIG_TNT_CD = .Cells(rec, 20).Text          '営業担当者コード
                                    rtypToksk.TOKSK_SYUBETU = .Cells(rec, 45).Value       '得意先種別

                                    rtypToksk.TIKU_CD = .Cells(rec, 94).Text          '地区コード
                                    rtypToksk.OYA_FL = .Cells(rec, 22).Value      '親子区分
                                    rtypToksk.SEQSK_CD = .Cells(rec, 24).Text          '請求先コード
                                    rtypToksk.NYUKIN_GRP_KBN = .Cells(rec, 25).Text          '入金グループ区分
                                    rtypToksk.SIME_TYPE = .Cells(rec, 26).Value        '締処理タイプ
                                    rtypToksk.KAISYU_CD_TUDO = .Cells(rec, 28).Text          '回収区分（月度）
                                    rtypToksk.SIME_YMD1 = .Cells(rec, 30).Value          '締日１
                                    rtypToksk.KAISYU_CD1 = .Cells(rec, 31).Text          '回収区分１
                                    rtypToksk.CHUKET_MD = .Cells(rec, 33).Text          '中決算月
                                    rtypToksk.CHUKET_KAISYU_CD = .Cells(rec, 34).Text          '中決算回収区分コード
                                    rtypToksk.HONKET_MD = .Cells(rec, 36).Text          '本決算月
                                    rtypToksk.HONKET_KAISYU_CD = .Cells(rec, 37).Text          '本決算回収区分コード


                                    '2019/10/09 与信編集
                                    rtypToksk.YSN_T_DAY = Replace(.Cells(rec, 39).Text, "/", "")    '与信動的【取引開始日】
                                    rtypToksk.YSN_T_GAK = .Cells(rec, 40).Value                                   '与信動的【取引金額】
                                    rtypToksk.YSN_R_DAY = Replace(.Cells(rec, 41).Text, "/", "")   '与信動的【与信限度金額登録日】
                                    rtypToksk.YSN_R_GAK = .Cells(rec, 42).Value                                   '与信動的【与信限度金額】

                                    rtypToksk.TAX_PROC_FL = .Cells(rec, 47).Value      '消費税処理区分
                                    rtypToksk.GENKAKE_FL = .Cells(rec, 49).Value      '現金掛区分
                                    rtypToksk.TAX_HSU_FL = .Cells(rec, 51).Value      '端数区分
                                    rtypToksk.KNG_HSU_FL = .Cells(rec, 53).Value      '金額端数区分

                                    rtypToksk.TKA_SYURUI = .Cells(rec, 82).Value             '単価適用種類１
                                    rtypToksk.TKA_KAKE_RATE = .Cells(rec, 84).Value             '単価掛け率１
                                    rtypToksk.TKA_SYURUI_RENT = .Cells(rec, 85).Value             '単価適用種類（レンタル）
                                    rtypToksk.TKA_KAKE_RATE_RENT = .Cells(rec, 87).Value             '単価掛け率（レンタル）
                                    rtypToksk.NHN_PRN_FL = .Cells(rec, 88).Value             '日本円印字区分
                                    rtypToksk.SEK_PRN_FL = .Cells(rec, 43).Value             '赤印字区分
                                    rtypToksk.UNSOU_CD = .Cells(rec, 90).Text             '運送コード
                                    rtypToksk.SOUFU_CD = .Cells(rec, 92).Text             '送付コード

                                    rtypToksk.TESUURYO_FL = .Cells(rec, 55).Value             '手数料区分（自動引落）
                                    rtypToksk.TEGATA_SITE = .Cells(rec, 57).Value             '手形サイト
                                    rtypToksk.KOZA_CD = .Cells(rec, 58).Text             '口座コード
                                    rtypToksk.SOUSAI_SIRSK_CD = .Cells(rec, 60).Text             '相殺仕入先コード
                                    rtypToksk.GOTANTOU1 = .Cells(rec, 77).Text               '御担当１
                                    rtypToksk.GOTANTOU2 = .Cells(rec, 78).Text               '御担当２
                                    rtypToksk.GOTANTOU3 = .Cells(rec, 79).Text               '御担当３
                                    rtypToksk.GOTANTOU4 = .Cells(rec, 80).Text               '御担当４
                                    rtypToksk.GOTANTOU5 = .Cells(rec, 81).Text               '御担当５
                                    rtypToksk.IRAININ_NM = .Cells(rec, 65).Text                                                    '依頼人名
                                    rtypToksk.JIDO_HIKI_YOUHI = If(.Cells(rec, 66).Value, 1, 0)                                    '引落しフラグ
                                    rtypToksk.JIDO_HIKI_KOZA_FL = .Cells(rec, 67).Value                                            '引落し用口座フラグ
                                    rtypToksk.JIDO_BANK_CD = .Cells(rec, 69).Text                                                  '銀行コード
                                    rtypToksk.JIDO_BANK_NM = .Cells(rec, 70).Text                                                  '銀行名称
                                    rtypToksk.JIDO_SITEN_CD = .Cells(rec, 71).Text                                                 '支店コード
                                    rtypToksk.JIDO_SITEN_NM = .Cells(rec, 72).Text                                                 '支店名称
                                    rtypToksk.JIDO_KOZA_SYU = .Cells(rec, 73).Value                                                '預金種別
                                    rtypToksk.JIDO_KOZA_NO = .Cells(rec, 75).Text                                                 '口座番号
                                    rtypToksk.JIDO_MEIGI = .Cells(rec, 76).Text                                                 '名義

                                    rtypToksk.YAYOI_HJO = .Cells(rec, 62).Text          '弥生補助
                                    rtypToksk.DAIJIN_HJO = .Cells(rec, 64).Text          '大臣補助
                                    rtypToksk.BUGYO_TORISK = .Cells(rec, 63).Text          '奉行取引先

                                    rtypToksk.INPMAN = FK01.gstrInpMan          '入力者
                                    rtypToksk.CNTER = .Cells(rec, 110).Value    'カウンター
                                End If

                                'ログ書き込み
                                Select Case rtypToksk.KousinSiji
                                    Case MstDef.defKousin.Del
                                        FK01.FK01_WriteOpeLog("登録", "削除" & ", " & "事業所：" & Me.cboItiranJigyou.Text & ", " & "得意先コード:" & rtypToksk.CD)
                                    Case MstDef.defKousin.Upd
                                        FK01.FK01_WriteOpeLog("登録", "更新" & ", " & "事業所：" & Me.cboItiranJigyou.Text & ", " & "得意先コード:" & rtypToksk.CD)
                                    Case MstDef.defKousin.Add
                                        FK01.FK01_WriteOpeLog("登録", "追加" & ", " & "事業所：" & Me.cboItiranJigyou.Text & ", " & "得意先コード:" & rtypToksk.CD)
                                End Select

                                '配列に追加
                                listToksk.Add(rtypToksk)

                            End If

                        Next rec
                    End With

                Case enmTaisyo.Kobetu
                    '------------------------------------------------------------
                    'コントロールの値を配列に設定（個別モード）
                    '------------------------------------------------------------
                    With rtypToksk
                        'ヘッダー部分
                        rtypToksk.Initialize()

                        'キー部
                        If lblMode.Text = "新規" Then
                            .KousinSiji = MstDef.defKousin.Add
                        Else
                            .KousinSiji = MstDef.defKousin.Upd
                        End If

                        .CD = txtCd.Text            'コード

                        '一般

                        .NM1 = Trim(txtNm1.Text)        '名称1
                        .NM2 = Trim(txtNm2.Text)        '名称2
                        .KEISYO_NM = Trim(cboKeisyoNm.Text)     '敬称名
                        .RM = Trim(txtRm.Text)        '略称
                        .KM = Trim(KanaNameBox.Text)        '検索キー
                        .POST_NO = Trim(txtPostNo.Text)     '郵便番号
                        .ADR1 = Trim(txtAdr1.Text)       '住所
                        .ADR2 = Trim(txtAdr2.Text)       '住所
                        .TELNO = Trim(txtTelno.Text)      'TEL番号
                        .FAXNO = Trim(FaxNumberBox.Text)      'FAX番号
                        .MAIL = Trim(txtMail.Text)       'E-MAIL
                        .URL = Trim(txtUrl.Text)        'URL
                        '備考
                        .BIKOU = Trim(txtBikou.Text)
                        .BIKOU2 = Trim(txtBikou2.Text)
                        .BIKOU3 = Trim(txtBikou3.Text)

                        .SIYO_KBN = CInt(cboSiyoKbn.SelectedItem.Tag)  '使用区分
                        .TOKSK_KBN1 = Trim(txtTokskKbn1.Text)            '得意先区分1
                        .TOKSK_KBN2 = Trim(txtTokskKbn2.Text)            '得意先区分2
                        .TOKSK_KBN3 = Trim(txtTokskKbn3.Text)            '得意先区分3
                        .TOKSK_KBN4 = Trim(txtTokskKbn4.Text)            '得意先区分4
                        .TOKSK_KBN5 = Trim(txtTokskKbn5.Text)            '得意先区分5

                        .JIGYOU_CD = CStr(cboJigyou.SelectedItem.Tag)
                        .TOKSK_BNR_CD = txtTokskBnrCd.Text          '得意先バナーコード
                        .EIG_TNT_CD = txtEigTntCd.Text              '営業担当者
                        .TOKSK_SYUBETU = CInt(cboTokskSyubetu.SelectedItem.Tag)       '得意先種別

                        .TIKU_CD = txtTikuCd.Text       '地区コード

                        If chkOyaFl.Checked Then                'OYA_FL
                            .OYA_FL = FKDef.genmOyaFl.Oya
                        Else
                            .OYA_FL = FKDef.genmOyaFl.Ko
                        End If

                        .SEQSK_CD = txtSeqskCd.Text                                             '請求先コード
                        .NYUKIN_GRP_KBN = cboNyukinGrpKbn.Text.Trim                             '入金グループ区分
                        If radSimeTuki.Checked Then                'SIME_TYPE
                            .SIME_TYPE = FKDef.genmSimeType.Tuki
                        Else
                            .SIME_TYPE = FKDef.genmSimeType.Tudo
                        End If

                        .KAISYU_CD_TUDO = txtKaisyuCdTudo.Text          '回収区分（月度）
                        .SIME_YMD1 = CInt(cboSimeYmd1.Text)                   '締日１
                        .KAISYU_CD1 = txtKaisyuCd1.Text                 '回収区分１
                        .CHUKET_MD = cboChuketM.Text & cboChuketD.Text
                        .CHUKET_KAISYU_CD = txtChuketKaisyuCd.Text      '中決算回収区分
                        .HONKET_MD = cboHonketM.Text & cboHonketD.Text
                        .HONKET_KAISYU_CD = txtHonketKaisyuCd.Text      '本決算回収区分

                        '与信項目
                        .YSN_T_DAY = Trim(txtYsn_t_day.Text)
                        .YSN_T_GAK = CDec(txtYsn_t_gak.Value)                 '2019/10/09 追加
                        .YSN_R_DAY = Trim(txtYsn_r_day.Text)
                        .YSN_R_GAK = CDec(txtYsn_r_gak.Value)                 '2019/10/09 追加

                        .TAX_PROC_FL = CInt(cboTaxProcFl.SelectedItem.Tag)    '消費税処理区分
                        .GENKAKE_FL = CInt(cboGenkakeFl.SelectedItem.Tag)     '現金掛区分
                        .TAX_HSU_FL = CInt(cboTaxHsuFl.SelectedItem.Tag)      '端数区分
                        .KNG_HSU_FL = CInt(cboKngHsuFl.SelectedItem.Tag)      '金額端数区分

                        .TKA_SYURUI = CInt(cboTkaSyurui.SelectedItem.Tag)     '単価適用種類１
                        .TKA_KAKE_RATE = CInt(txtTkaKakeRate.Value)           '単価掛け率１
                        .TKA_SYURUI_RENT = CInt(cboTkaSyuruiRent.SelectedItem.Tag)                               '単価適用種類（レンタル）
                        .TKA_KAKE_RATE_RENT = CInt(txtTkaKakeRateRent.Value)  '単価掛け率（レンタル）

                        .NHN_PRN_FL = CInt(cboNhnPrnFl.SelectedItem.Tag)      '日本円印字区分
                        .SEK_PRN_FL = CInt(cboSekPrnFl.SelectedItem.Tag)      '赤印字区分
                        .UNSOU_CD = txtUnsouCd.Text                     '運送コード
                        .SOUFU_CD = txtSoufuCd.Text                     '送付コード

                        .TESUURYO_FL = CInt(cboTesuuryoFl.SelectedItem.Tag)   '手数料区分（自動引落）
                        .TEGATA_SITE = CInt(txtTegataSite.Value)              '手形サイト
                        .KOZA_CD = txtKozaCd.Text                       '口座コード
                        .SOUSAI_SIRSK_CD = txtSousaiSirskCd.Text        '相殺仕入先コード
                        .GOTANTOU1 = txtGotantou1.Text                  '御担当1
                        .GOTANTOU2 = txtGotantou2.Text                  '御担当2
                        .GOTANTOU3 = txtGotantou3.Text                  '御担当3
                        .GOTANTOU4 = txtGotantou4.Text                  '御担当4
                        .GOTANTOU5 = txtGotantou5.Text                  '御担当5

                        .IRAININ_NM = txtIraininNm.Text.Trim
                        .JIDO_HIKI_YOUHI = If(chkJidoHikiYouhi.Checked, 1, 0)
                        .JIDO_HIKI_KOZA_FL = If(radJidoHikiKozaFl_KozaCd.Checked, 0, 1)

                        .JIDO_BANK_CD = txtJidoBankCd.Text
                        .JIDO_BANK_NM = txtJidoBankNm.Text
                        .JIDO_SITEN_CD = txtJidoSitenCd.Text
                        .JIDO_SITEN_NM = txtJidoSitenNm.Text
                        .JIDO_KOZA_SYU = If(radJidoKozaSyu_Futu.Checked, FKDef.genmKozaSyu.Futu, FKDef.genmKozaSyu.Toza)
                        .JIDO_KOZA_NO = txtJidoKozaNo.Text
                        .JIDO_MEIGI = txtJidoMeigi.Text

                        .YAYOI_HJO = Me.AccountingCodeBox.Text           '弥生補助
                        .DAIJIN_HJO = Me.txtDaijinHjo.Text          '大臣補助
                        .BUGYO_TORISK = Me.txtBugyoTorisk.Text      '奉行取引先

                        .INPMAN = FK01.gstrInpMan          '入力者
                        .CNTER = CInt(Replace(lblCnter.Text, "回", ""))      'カウンター

                        'ログ書き込み
                        Select Case rtypToksk.KousinSiji
                            Case MstDef.defKousin.Upd
                                FK01.FK01_WriteOpeLog("修正", "得意先コード: " & rtypToksk.CD)
                            Case MstDef.defKousin.Add
                                FK01.FK01_WriteOpeLog("追加", "得意先コード: " & rtypToksk.CD)
                        End Select

                        '配列に追加
                        listToksk.Add(rtypToksk)
                    End With

            End Select

            '------------------------------------------------------------
            'データベースに情報更新を掛ける
            '------------------------------------------------------------
            If TokskWriteList(listToksk, strErrMsg) < 0 Then
                GoTo ExitFunction
            End If

            KousinToksk = 0

            '============================================================
            '終了処理
            '============================================================
ExitFunction:

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                    & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                    & sf.GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function


    Private Function TokskWriteList(ByRef PI_WriteData As List(Of CLS_M32_Toksk.gtypToksk), ByRef PO_ErrMsg As String) As Integer
        Dim TransFlg As Boolean
        Dim i As Integer
        Dim rtn As Integer
        Dim recTmp As CLS_M32_Toksk.gtypToksk

        TokskWriteList = -255

        Try
            PO_ErrMsg = ""
            If PI_WriteData Is Nothing Then
                TokskWriteList = 0 : GoTo ExitFunction
            End If

            If PI_WriteData.Count = 0 Then
                TokskWriteList = 0 : GoTo ExitFunction
            End If

            If MDL_M32_Main.m_clsToksk.m_Com01.BeginTrans <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo ExitFunction
            End If
            TransFlg = True

            '------------------------------------------------------------
            '更新処理
            '------------------------------------------------------------
            For i = 0 To PI_WriteData.Count - 1
                recTmp = PI_WriteData(i)
                Select Case recTmp.KousinSiji
                    Case MstDef.defKousin.Del
                        rtn = MDL_M32_Main.m_clsToksk.FncDelete(recTmp.CD, False, PO_ErrMsg)
                        If rtn <> 0 Then
                            GoTo ExitFunction
                        End If
                    Case MstDef.defKousin.Add
                        rtn = MDL_M32_Main.m_clsToksk.FncInsert(recTmp, False, PO_ErrMsg)
                        If rtn <> 0 Then
                            GoTo ExitFunction
                        End If
                    Case MstDef.defKousin.Upd
                        rtn = MDL_M32_Main.m_clsToksk.FncUpdate(recTmp, False, PO_ErrMsg)
                        If rtn <> 0 Then
                            GoTo ExitFunction
                        End If
                End Select
            Next i

            '============================================================
            '終了処理
            '============================================================
            MDL_M32_Main.m_clsToksk.m_Com01.Commit()
            TransFlg = False

            TokskWriteList = 0

ExitFunction:

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                    & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                    & sf.GetMethod().Name

        Finally
            If (TokskWriteList <> 0) And TransFlg = True Then
                MDL_M32_Main.m_clsToksk.m_Com01.RollBack()
                TransFlg = False
            End If
        End Try
    End Function

    Private Sub cboItiranCombo_DropDownClosed(sender As Object, e As EventArgs) Handles cboItiranCombo.DropDownClosed
        If m_curCol = 27 AndAlso cboItiranCombo.SelectedIndex = 1 Then
            Me.ShowSimeTypeSubGamen()
        End If
    End Sub

    Private Sub KobetuInitContorl()
        Dim strErrMsg As String = ""
        Dim rtyp As New CLS_M32_Toksk.gtypToksk

        Try
            ' 新規モード
            Me.lblMode.Text = "新規"
            Me.lblMode.BackColor = FK01.gcolorModeNew
            Me.lblMode.Visible = False

            '個別モードの本体を非表示にします
            Me.pnlKobetuBody.Visible = False

            InitContainer(Me.pnlKobetuBody)

            'コード
            Me.txtCd.Text = ""                      'コード
            Me.txtCd.ReadOnly = False               'コードのREADONLY属性を解除
            Me.txtCd.TabStop = True                 'コードのタブストップを設定
            '基本項目の初期化
            Me.cboSiyoKbn.SelectedIndex = MstDef.GetValListIdx(MDL_M32_Main.m_listSiyoKbn, 1) '使用区分

            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                FK04.FK04_GetComboSelectIndex(Me.cboJigyou, FK01.gstrInpJigyou)        '事業所
            End If

            Call txtTokskBnrCd.CdCheck()                    'バナーコード

            Me.lblTanRm.Text = ""           '営業担当者

            Me.cboTokskSyubetu.SelectedIndex = MstDef.GetValListIdx(MDL_M32_Main.m_listTokskSyubetu, 0) '得意先種別
            Me.lblTikuRm.Text = ""                              '地区名称

            '親子区分
            Me.chkOyaFl.Checked = True
            Call SetStatusOyaIzonKoumoku(Me.chkOyaFl.Checked)

            Me.lblSeqskRm.Text = ""

            Me.cboNyukinGrpKbn.Items.Clear()
            Call FK04.FK04_SetCombo_NyukinGrp(True, strErrMsg, Me.cboNyukinGrpKbn)
            Me.cboNyukinGrpKbn.Text = ""
            Me.cboNyukinGrpKbn.SelectedIndex = -1

            '請求関連項目
            Me.lblSeiqSim.Text = ""
            Me.lblSeiqKakutei.Text = ""
            Me.radSimeTuki.Checked = True
            Me.cboSimeYmd1.SelectedIndex = cboSimeYmd1.Items.Count - 1

            '日本円と赤印字フラグ
            Me.cboNhnPrnFl.SelectedIndex = MstDef.GetValListIdx(MDL_M32_Main.m_listNhnPrnFl, 1)
            Me.cboSekPrnFl.SelectedIndex = MstDef.GetValListIdx(MDL_M32_Main.m_listSekPrnFl, 1)

            '単価適用種類１
            Me.cboTkaSyurui.SelectedIndex = MstDef.GetValListIdx(MDL_M32_Main.m_listTkaSyurui, 0)
            Me.txtTkaKakeRate.Value = 100
            '単価適用種類（レンタル）
            Me.cboTkaSyuruiRent.SelectedIndex = MstDef.GetValListIdx(MDL_M32_Main.m_listTkaSyuruiRent, 0)
            Me.txtTkaKakeRateRent.Value = 100

            '運送コード
            Me.lblUnsouRm.Text = ""
            '送付コード
            Me.lblSoufuRm.Text = ""
            Me.lblKozaNm.Text = ""      '口座名
            Me.lblSousaiSirskRm.Text = ""    '相殺仕入先の略称

            Me.lblMntYmd.Text = ""      '保守日付
            Me.lblInpman.Text = ""      '入力者
            Me.lblCnter.Text = "0回"    'カウンター

            Me.chkJidoHikiYouhi.Checked = False

            '自動引落 口座タイプ
            radJidoHikiKozaFl_Toksk.Checked = True
            Me.radSiyoOn_CheckedChanged(radJidoHikiKozaFl_Toksk, Nothing)  'If文で Senderのnullで発生するエラーを防ぐため

            '自動引落 口座種類
            Me.radJidoKozaSyu_Futu.Checked = True

            ' 請求<->回収<->調査依頼 表示用　20191231
            If FK01.gunyFB_HIKI_NYUKIN_OPTION = 0 Then
                Me.lblTitle_IraininNm.Visible = False
                Me.txtIraininNm.Visible = False
                Me.pnlFurikae.Visible = False
            End If

            '登録の各項目について初期化を実施
            InitKobetuModified()

            Call rtyp.Initialize(True)
            Me.cboKeisyoNm.Text = rtyp.KEISYO_NM  '敬称名
            FK04.FK04_GetComboSelectIndex(Me.cboTaxProcFl, rtyp.TAX_PROC_FL)   '消費税処理区分
            FK04.FK04_GetComboSelectIndex(Me.cboTaxHsuFl, rtyp.TAX_HSU_FL)      '端数区分
            FK04.FK04_GetComboSelectIndex(Me.cboKngHsuFl, rtyp.KNG_HSU_FL)     '金額端数区分

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                    & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                    & sf.GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class

Partial Public Class CustomerMasterForm
    Inherits FRM_COM01_001


    '---------------------------------------------------------------------------
    '   機      能：コントロールの初期化
    '---------------------------------------------------------------------------
    Private Sub InitContainer(ByRef PI_Container As Windows.Forms.Control)
        Dim strErrMsg As String = ""

        Try
            For Each ctl As Windows.Forms.Control In PI_Container.Controls
                Select Case True
                    Case TypeOf ctl Is GcTextBox
                        CType(ctl, GcTextBox).Text = ""
                        CType(ctl, GcTextBox).ReadOnly = False
                        CType(ctl, GcTextBox).TabStop = True

                    Case TypeOf ctl Is GcNumber
                        CType(ctl, GcNumber).Value = 0
                        CType(ctl, GcNumber).ReadOnly = False
                        CType(ctl, GcNumber).TabStop = True

                    Case TypeOf ctl Is GcDateTime
                        CType(ctl, GcDateTime).Text = ""
                        CType(ctl, GcDateTime).ReadOnly = False
                        CType(ctl, GcDateTime).TabStop = True

                    Case TypeOf ctl Is GcComboBox
                        If CType(ctl, GcComboBox).Items.Count > 0 Then
                            CType(ctl, GcComboBox).SelectedIndex = 0
                        Else
                            CType(ctl, GcComboBox).SelectedIndex = -1
                        End If
                        CType(ctl, GcComboBox).ReadOnly = False
                        CType(ctl, GcComboBox).TabStop = True

                    Case TypeOf ctl Is Panel, TypeOf ctl Is GroupBox
                        InitContainer(ctl)
                End Select
            Next
        Catch ex As Exception
            Dim trace As New StackTrace()
            Dim frame As StackFrame = trace.GetFrame(0)
            strErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine &
            frame.GetMethod.ReflectedType.ToString & ControlChars.NewLine &
            frame.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    '---------------------------------------------------------------------------
    '   機      能：エンターが押された時点で他のコントロールにフォーカスしないように
    '---------------------------------------------------------------------------
    Private Sub txtEigTntCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEigTntCd.KeyDown, txtSeqskCd.KeyDown
        If e.KeyCode = Keys.Enter Then
            If CType(sender, Control).Text <> "" Then
                SelectNextControl(CType(sender, Control), True, True, True, True)
            Else
                '参照表示
                CType(sender, Ctl_GcCdBox).ShowSansyo(New KeyEventArgs(Keys.F4))
            End If
        End If
    End Sub

    '---------------------------------------------------------------------------
    '   機      能：Enter,F4が押された場合参照表示
    '---------------------------------------------------------------------------
    Private Sub txtKaisyuCd1_KeyDown(sender As Object, e As KeyEventArgs) Handles txtKaisyuCd1.KeyDown, txtHonketKaisyuCd.KeyDown, txtChuketKaisyuCd.KeyDown, txtKaisyuCdTudo.KeyDown
        Dim bFlag As Boolean = False

        If e.KeyCode = Keys.Enter Then
            '①末締めの締日（0の場合）＆②締回数の場合（他のコントロールも）
            Select Case True
                Case CType(sender, Control).Text = "" And sender Is txtKaisyuCdTudo
                    bFlag = True
                Case sender Is txtKaisyuCd1
                    If CType(sender, Control).Text = "" And cboSimeYmd1.ReadOnly = False Then
                        bFlag = True
                    End If
                Case sender Is txtChuketKaisyuCd
                    If CType(sender, Control).Text = "" And cboChuketM.Text <> "" Then
                        bFlag = True
                    End If
                Case sender Is txtHonketKaisyuCd
                    If CType(sender, Control).Text = "" And cboHonketM.Text <> "" Then
                        bFlag = True
                    End If
            End Select

            If bFlag = True Then
                '参照表示
                CType(sender, Ctl_GcCdBox).ShowSansyo(New KeyEventArgs(Keys.F4))
            Else
                SelectNextControl(CType(sender, Control), True, True, True, True)
            End If
        End If

    End Sub

    '---------------------------------------------------------------------------
    '   機      能：得意先コードがエンターで遷移したらコード未入力か確認
    '---------------------------------------------------------------------------
    Private Sub txtCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCd.KeyDown
        If e.KeyCode = Keys.Enter Then
            If txtCd.Text <> "" Then
                SelectNextControl(txtCd, True, True, True, True)
            Else
                '参照表示
                txtCd.ShowSansyo(New KeyEventArgs(Keys.F4))
            End If
        End If
    End Sub

    '---------------------------------------------------------------------------
    '   機      能：個別得意先を参照または新規追加するためのコードを入力
    '---------------------------------------------------------------------------
    Private Sub txtCd_Validated(sender As Object, e As EventArgs) Handles txtCd.Validated
        Dim strErrMsg As String = ""

        Try
            If txtCd.Text = "" Then Exit Sub

            '読み取り専用なら編集できない(マスタ利用されている場合)
            If CType(txtCd, GcTextBox).ReadOnly = True Then
                Me.ActiveControl = txtNm1
                Exit Sub
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            If CType(txtCd, GcTextBox).ReadOnly = True Then Exit Sub

            '両方で含まれる。このコードで複数件あるかも知れない（同じコードで大文字と小文字で2件）が
            '重複をチェック
            Dim rtn As Integer = m_clsToksk.CheckCd_Lower(txtCd.Text, strErrMsg)
            If rtn < 0 Then
                If rtn = -100 Then
                    MessageBox.Show("大文字・小文字違いの同じコードが登録済みのため、このコードは登録できません", "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    txtCd.Text = ""
                    Me.ActiveControl = txtCd
                End If
                Exit Sub
            End If


            '存在確認、存在する場合は内容表示
            rtn = m_clsToksk.GetOneToksk(txtCd.Text, strErrMsg, MstDef.defFindSiyoKbn.All)
            If rtn < 0 Then Exit Sub

            If rtn = 15 Then
                '新規追加
                If MDL_M32_Main.m_kengenAdd = False Then
                    MessageBox.Show("追加権限がないので新しい得意先は登録できません", "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    txtCd.Text = ""
                    Me.ActiveControl = txtCd
                Else
                    lblMode.Visible = True
                    CType(txtCd, GcTextBox).ReadOnly = True
                    txtCd.TabStop = False
                    pnlKobetuBody.Enabled = True
                    Me.Enabled = True
                    Me.Cursor = Cursors.Default
                    pnlKobetuBody.Visible = True
                    Me.ActiveControl = txtNm1
                    '請求先コードをデフォーユーザーとする
                    txtSeqskCd.Text = txtCd.Text
                    Call SubChangeMode(MyMode.KobetuAdd)
                End If
            Else
                '表示
                If MDL_M32_Main.m_kengenHyj = False Then
                    MessageBox.Show("権限が無いので表示できません", "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtCd.Text = ""
                    Me.ActiveControl = txtCd
                Else
                    If MDL_M32_Main.m_kengenEdt = False Then
                        MessageBox.Show("修正権限がないので修正後の登録はできません", "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    End If
                    pnlKobetuBody.Visible = True

                    '修正モード
                    lblMode.Text = "修正"
                    lblMode.BackColor = FK01.gcolorModeEdt
                    lblMode.Visible = True

                    Dim soToksk As CLS_M32_Toksk.gtypToksk
                    soToksk = m_clsToksk.myData

                    CType(txtCd, GcTextBox).ReadOnly = True
                    txtCd.TabStop = False

                    txtNm1.Text = Trim(soToksk.NM1)
                    txtNm2.Text = Trim(soToksk.NM2)
                    txtKeisyoNm.Text = Trim(soToksk.KEISYO_NM)
                    cboKeisyoNm.Text = Trim(soToksk.KEISYO_NM)
                    txtRm.Text = Trim(soToksk.RM)
                    KanaNameBox.Text = Trim(soToksk.KM)
                    txtPostNo.Text = Trim(soToksk.POST_NO)
                    txtAdr1.Text = Trim(soToksk.ADR1)
                    txtAdr2.Text = Trim(soToksk.ADR2)
                    txtTelno.Text = Trim(soToksk.TELNO)
                    FaxNumberBox.Text = Trim(soToksk.FAXNO)
                    txtMail.Text = Trim(soToksk.MAIL)
                    txtUrl.Text = Trim(soToksk.URL)
                    txtBikou.Text = Trim(soToksk.BIKOU)
                    txtBikou2.Text = Trim(soToksk.BIKOU2)
                    txtBikou3.Text = Trim(soToksk.BIKOU3)
                    FK04_GetComboSelectIndex(cboSiyoKbn, soToksk.SIYO_KBN, True, 0, 0)
                    txtTokskKbn1.Text = Trim(soToksk.TOKSK_KBN1)
                    txtTokskKbn2.Text = Trim(soToksk.TOKSK_KBN2)
                    txtTokskKbn3.Text = Trim(soToksk.TOKSK_KBN3)
                    txtTokskKbn4.Text = Trim(soToksk.TOKSK_KBN4)
                    txtTokskKbn5.Text = Trim(soToksk.TOKSK_KBN5)
                    FK04_GetComboSelectIndex(cboJigyou, soToksk.JIGYOU_CD, True, 0, 0)
                    txtTokskBnrCd.Text = Trim(soToksk.TOKSK_BNR_CD)
                    lblTokskBnrNm.Text = Trim(soToksk.TOKSK_BNR_NM)
                    txtEigTntCd.Text = Trim(soToksk.EIG_TNT_CD)
                    lblTanRm.Text = Trim(soToksk.EIG_TNT_RM)
                    '得意先種別
                    cboTokskSyubetu.SelectedIndex = soToksk.TOKSK_SYUBETU
                    '地区コードチェンジイベント発生
                    txtTikuCd.Text = Trim(soToksk.TIKU_CD)
                    lblTikuRm.Text = Trim(soToksk.TIKU_NM)
                    If soToksk.OYA_FL = FKDef.genmOyaFl.Oya Then
                        chkOyaFl.Checked = True
                    Else
                        chkOyaFl.Checked = False
                    End If
                    txtSeqskCd.Text = Trim(soToksk.SEQSK_CD)
                    lblSeqskRm.Text = Trim(soToksk.SEQSK_RM)
                    cboNyukinGrpKbn.Text = Trim(soToksk.NYUKIN_GRP_KBN)
                    If soToksk.SIME_TYPE = FKDef.genmSimeType.Tuki Then
                        Me.radSimeTuki.Checked = True
                    Else
                        Me.radSimeTudo.Checked = True
                    End If
                    txtKaisyuCdTudo.Text = soToksk.KAISYU_CD_TUDO
                    txtKaisyuCdTudo.m_Rm = soToksk.KAISYU_NM_TUDO
                    FK04_GetComboSelectIndex(cboSimeYmd1, soToksk.SIME_YMD1, True, cboSimeYmd1.Items.Count - 1, 1)
                    txtKaisyuCd1.Text = soToksk.KAISYU_CD1
                    txtKaisyuCd1.m_Rm = soToksk.KAISYU_NM1
                    FK04_GetComboSelectIndex(cboChuketM, Strings.Left(soToksk.CHUKET_MD, 2), True, 0, 1)
                    FK04_GetComboSelectIndex(cboChuketD, Strings.Right(soToksk.CHUKET_MD, 2), True, 0, 1)
                    txtChuketKaisyuCd.Text = soToksk.CHUKET_KAISYU_CD
                    txtChuketKaisyuCd.m_Rm = soToksk.CHUKET_KAISYU_NM

                    FK04_GetComboSelectIndex(cboHonketM, Strings.Left(soToksk.HONKET_MD, 2), True, 0, 1)
                    FK04_GetComboSelectIndex(cboHonketD, Strings.Right(soToksk.HONKET_MD, 2), True, 0, 1)
                    txtHonketKaisyuCd.Text = soToksk.HONKET_KAISYU_CD
                    txtHonketKaisyuCd.m_Rm = soToksk.HONKET_KAISYU_NM

                    txtYsn_t_day.Text = Trim(soToksk.YSN_T_DAY)
                    txtYsn_t_gak.Value = soToksk.YSN_T_GAK
                    txtYsn_r_day.Text = Trim(soToksk.YSN_R_DAY)
                    txtYsn_r_gak.Value = soToksk.YSN_R_GAK

                    lblSeiqSim.Text = CreateSeiqSimString(soToksk.SEIQ_SIM_YMD, soToksk.SEIQ_FL)
                    lblSeiqKakutei.Text = CreateSeiqKakuteiString(soToksk.SEIQ_KAKUTEI_YMD)

                    FK04_GetComboSelectIndex(cboTaxProcFl, soToksk.TAX_PROC_FL, True, 0, 0)
                    FK04_GetComboSelectIndex(cboGenkakeFl, soToksk.GENKAKE_FL, True, 0, 0)
                    FK04_GetComboSelectIndex(cboTaxHsuFl, soToksk.TAX_HSU_FL, True, 0, 0)
                    FK04_GetComboSelectIndex(cboKngHsuFl, soToksk.KNG_HSU_FL, True, 0, 0)
                    FK04_GetComboSelectIndex(cboTkaSyurui, soToksk.TKA_SYURUI, True, 0, 0)
                    txtTkaKakeRate.Value = soToksk.TKA_KAKE_RATE
                    FK04_GetComboSelectIndex(cboTkaSyuruiRent, soToksk.TKA_SYURUI_RENT, True, 0, 0)    ' RentalPriceRateType 20240325
                    txtTkaKakeRateRent.Value = soToksk.TKA_KAKE_RATE_RENT                  ' RentalPrice掛率 20240325
                    FK04_GetComboSelectIndex(cboNhnPrnFl, soToksk.NHN_PRN_FL, True, 0, 0)
                    FK04_GetComboSelectIndex(cboSekPrnFl, soToksk.SEK_PRN_FL, True, 0, 0)
                    txtUnsouCd.Text = Trim(soToksk.UNSOU_CD)
                    lblUnsouRm.Text = Trim(soToksk.UNSOU_NM)
                    txtSoufuCd.Text = Trim(soToksk.SOUFU_CD)
                    lblSoufuRm.Text = Trim(soToksk.SOUFU_RM)
                    FK04_GetComboSelectIndex(cboTesuuryoFl, soToksk.TESUURYO_FL, True, 0, 0)
                    txtTegataSite.Value = soToksk.TEGATA_SITE
                    txtKozaCd.Text = Trim(soToksk.KOZA_CD)
                    lblKozaNm.Text = Trim(soToksk.KOZA_NM)
                    txtSousaiSirskCd.Text = Trim(soToksk.SOUSAI_SIRSK_CD)   '相殺仕入先コード追加 20240302
                    lblSousaiSirskRm.Text = Trim(soToksk.SOUSAI_SIRSK_RM)   '相殺仕入先コード追加 20240302
                    txtGotantou1.Text = Trim(soToksk.GOTANTOU1)
                    txtGotantou2.Text = Trim(soToksk.GOTANTOU2)
                    txtGotantou3.Text = Trim(soToksk.GOTANTOU3)
                    txtGotantou4.Text = Trim(soToksk.GOTANTOU4)
                    txtGotantou5.Text = Trim(soToksk.GOTANTOU5)

                    txtIraininNm.Text = Trim(soToksk.IRAININ_NM)
                    chkJidoHikiYouhi.Checked = (soToksk.JIDO_HIKI_YOUHI = 1)
                    If soToksk.JIDO_HIKI_KOZA_FL = genmJidoHikiKozaFl.KozaCd Then
                        radJidoHikiKozaFl_KozaCd.Checked = True
                    Else
                        radJidoHikiKozaFl_Toksk.Checked = True
                    End If
                    txtJidoBankCd.Text = Trim(soToksk.JIDO_BANK_CD)
                    txtJidoBankNm.Text = Trim(soToksk.JIDO_BANK_NM)
                    txtJidoSitenCd.Text = Trim(soToksk.JIDO_SITEN_CD)
                    txtJidoSitenNm.Text = Trim(soToksk.JIDO_SITEN_NM)
                    If soToksk.JIDO_KOZA_SYU = FKDef.genmKozaSyu.Futu Then
                        radJidoKozaSyu_Futu.Checked = True
                    Else
                        radJidoKozaSyu_Toza.Checked = True
                    End If
                    txtJidoKozaNo.Text = Trim(soToksk.JIDO_KOZA_NO)
                    txtJidoMeigi.Text = Trim(soToksk.JIDO_MEIGI)
                    AccountingCodeBox.Text = soToksk.YAYOI_HJO
                    txtDaijinHjo.Text = Trim(soToksk.DAIJIN_HJO)
                    txtBugyoTorisk.Text = Trim(soToksk.BUGYO_TORISK)

                    lblMntYmd.Text = soToksk.MNT_YMD
                    lblInpman.Text = soToksk.INPMAN
                    lblCnter.Text = soToksk.CNTER & "回"
                    soToksk = Nothing

                    'ログ出力
                    Call FK01_WriteOpeLog("個別表示", "得意先コード: " & txtCd.Text)

                    'カナ、漢字のログ出力用
                    InitKobetuModified()

                    Me.Enabled = True
                    Me.Cursor = Cursors.Default
                    pnlKobetuBody.Visible = True
                    Me.ActiveControl = txtNm1
                    Call SubChangeMode(MyMode.KobetuEdit)
                End If
            End If


        Catch ex As Exception
            Dim trace As New StackTrace()
            Dim frame As StackFrame = trace.GetFrame(0)
            strErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine &
            frame.GetMethod.ReflectedType.ToString & ControlChars.NewLine &
            frame.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub


    '---------------------------------------------------------------------------
    '   機      能：利用時に移行の時に摘要があればセット、なければ自動作成
    '---------------------------------------------------------------------------
    Private Sub txtKobetuNm1_Validated(sender As Object, e As EventArgs) Handles txtNm1.Validated
        If Trim(txtRm.Text) = "" Then
            txtRm.Text = txtNm1.Text
        End If
        If m_mode = MyMode.KobetuAdd Then
            AccountingCodeBox.Text = txtNm1.Text
        End If
    End Sub

    Private Sub txtCd_SansyoSelected(ByRef sender As Object, Cd As String) Handles txtCd.SansyoSelected
        SelectNextControl(CType(sender, Control), True, True, True, True)
    End Sub

    '---------------------------------------------------------------------------
    '   機      能：検索ラジオスイッチ
    '---------------------------------------------------------------------------
    Private Sub radSearchCd_CheckedChanged(sender As Object, e As EventArgs) Handles radSearchCd.CheckedChanged
        If radSearchCd.Checked = True Then
            txtJoken.Text = ""
            txtJoken.ImeMode = txtCd.ImeMode
            txtJoken.Format = txtCd.Format
        End If
    End Sub

    Private Sub radSearchNm_CheckedChanged(sender As Object, e As EventArgs) Handles radSearchNm.CheckedChanged
        If radSearchNm.Checked = True Then
            txtJoken.Text = ""
            txtJoken.ImeMode = txtNm1.ImeMode
            txtJoken.Format = txtNm1.Format
        End If
    End Sub

    Private Sub radSearchKm_CheckedChanged(sender As Object, e As EventArgs) Handles radSearchKm.CheckedChanged
        If radSearchKm.Checked = True Then
            txtJoken.Text = ""
            txtJoken.ImeMode = KanaNameBox.ImeMode
            txtJoken.Format = KanaNameBox.Format
        End If
    End Sub

    Private Sub btnUrl_Click(sender As Object, e As EventArgs) Handles btnUrl.Click
        If Trim(txtUrl.Text) <> "" Then
            Process.Start(txtUrl.Text)
        End If
    End Sub

    Private Sub btnMail_Click(sender As Object, e As EventArgs) Handles btnMail.Click
        If Trim(txtMail.Text) <> "" Then

            System.Diagnostics.Process.Start("mailto:" & txtMail.Text)

        End If
    End Sub

    '---------------------------------------------------------------------------
    '   機      能：請求予定確認ボタンクリック
    '---------------------------------------------------------------------------
    Private Sub btnYoteiKakunin_Click(sender As Object, e As EventArgs) Handles btnYoteiKakunin.Click
        If txtSeqskCd.Text = "" Then
            MessageBox.Show("請求先コードを指定してください", "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim frm As FRM_FK17
        frm = New FRM_FK17(True, txtSeqskCd.Text, True)
        frm.ShowDialog(Me)
        frm.Dispose()

    End Sub

    '---------------------------------------------------------------------------
    '   機      能：変更がある場合"修正↑"に変更する
    '---------------------------------------------------------------------------
    Private Sub txtCd_ModifiedChanged(sender As Object, e As EventArgs) Handles _
    txtNm1.ModifiedChanged, txtNm2.ModifiedChanged, txtRm.ModifiedChanged, KanaNameBox.ModifiedChanged, txtPostNo.ModifiedChanged, txtAdr1.ModifiedChanged, txtAdr2.ModifiedChanged, txtTelno.ModifiedChanged, FaxNumberBox.ModifiedChanged, cboKeisyoNm.ModifiedChanged,
    txtMail.ModifiedChanged, txtUrl.ModifiedChanged, txtBikou.ModifiedChanged, txtBikou2.ModifiedChanged, txtBikou3.ModifiedChanged, txtTokskBnrCd.ModifiedChanged, cboTokskSyubetu.ModifiedChanged, cboSiyoKbn.ModifiedChanged,
    txtTokskKbn1.ModifiedChanged, txtTokskKbn2.ModifiedChanged, txtTokskKbn3.ModifiedChanged, txtTokskKbn4.ModifiedChanged, txtTokskKbn5.ModifiedChanged, cboJigyou.ModifiedChanged,
    txtEigTntCd.ModifiedChanged, txtTikuCd.ModifiedChanged, txtSeqskCd.ModifiedChanged, cboNyukinGrpKbn.ModifiedChanged, txtKaisyuCdTudo.ModifiedChanged, cboSimeYmd1.ModifiedChanged, txtKaisyuCd1.ModifiedChanged,
    cboChuketM.ModifiedChanged, cboChuketD.ModifiedChanged, txtChuketKaisyuCd.ModifiedChanged, cboHonketM.ModifiedChanged, cboHonketD.ModifiedChanged,
    txtYsn_t_gak.ModifiedChanged, txtYsn_r_gak.ModifiedChanged, txtYsn_t_day.ModifiedChanged, txtYsn_r_day.ModifiedChanged, cboTaxProcFl.ModifiedChanged, cboGenkakeFl.ModifiedChanged, cboTaxHsuFl.ModifiedChanged, cboKngHsuFl.ModifiedChanged,
    cboTkaSyurui.ModifiedChanged, txtTkaKakeRate.ModifiedChanged, cboTkaSyuruiRent.ModifiedChanged, txtTkaKakeRateRent.ModifiedChanged,
    cboNhnPrnFl.ModifiedChanged, cboSekPrnFl.ModifiedChanged, txtSoufuCd.ModifiedChanged,
    cboTesuuryoFl.ModifiedChanged, txtTegataSite.ModifiedChanged, txtKozaCd.ModifiedChanged, txtSousaiSirskCd.ModifiedChanged,
    txtGotantou1.ModifiedChanged, txtGotantou2.ModifiedChanged, txtGotantou3.ModifiedChanged, txtGotantou4.ModifiedChanged, txtGotantou5.ModifiedChanged, txtIraininNm.ModifiedChanged,
    txtJidoBankCd.ModifiedChanged, txtJidoBankNm.ModifiedChanged, txtJidoSitenCd.ModifiedChanged, txtJidoSitenNm.ModifiedChanged, txtJidoKozaNo.ModifiedChanged, txtJidoMeigi.ModifiedChanged, AccountingCodeBox.ModifiedChanged, txtDaijinHjo.ModifiedChanged, txtBugyoTorisk.ModifiedChanged

        If lblMode.Text = "修正" Then

            Select Case True
                Case TypeOf sender Is GcTextBox
                    If CType(sender, GcTextBox).Modified = True Then SubChangeMode(MyMode.KobetuEditChanged)
                Case TypeOf sender Is GcNumber
                    If CType(sender, GcNumber).Modified = True Then SubChangeMode(MyMode.KobetuEditChanged)
                Case TypeOf sender Is GcDateTime
                    If CType(sender, GcDateTime).Modified = True Then SubChangeMode(MyMode.KobetuEditChanged)
                Case TypeOf sender Is GcComboBox
                    If CType(sender, GcComboBox).Modified = True Then SubChangeMode(MyMode.KobetuEditChanged)
                Case TypeOf sender Is CheckBox
                    SubChangeMode(MyMode.KobetuEditChanged)

            End Select
        End If
    End Sub

    '---------------------------------------------------------------------------
    '   機      能：ラジオスイッチ
    '---------------------------------------------------------------------------
    Private Sub radSiyoOn_CheckedChanged(sender As Object, e As EventArgs) Handles radJidoKozaSyu_Futu.CheckedChanged, radJidoHikiKozaFl_KozaCd.CheckedChanged, radJidoKozaSyu_Toza.CheckedChanged,
        radJidoHikiKozaFl_Toksk.CheckedChanged, chkJidoHikiYouhi.CheckedChanged, radSimeTuki.CheckedChanged, radSimeTudo.CheckedChanged

        If TypeOf sender Is Ctl_ColorRadio Then
            If CType(sender, Ctl_ColorRadio) Is radJidoHikiKozaFl_KozaCd Then
                '自動引落 口座コードの場合に口座情報入力ON/OFF
                Dim bFlag As Boolean
                If CType(sender, Ctl_ColorRadio).Checked = True Then
                    bFlag = True
                Else
                    bFlag = False
                End If
                Dim argCtl() As Ctl_GcColorText = {txtJidoBankCd, txtJidoBankNm, txtJidoSitenCd, txtJidoSitenNm, txtJidoKozaNo, txtJidoMeigi}
                For i As Integer = 0 To argCtl.Count - 1
                    argCtl(i).ReadOnly = bFlag
                    argCtl(i).TabStop = Not bFlag
                    If bFlag = True Then
                        argCtl(i).Text = ""
                    End If
                Next
            End If
        End If

        If lblMode.Text = "修正" Then
            SubChangeMode(MyMode.KobetuEditChanged)
        End If

    End Sub

    '---------------------------------------------------------------------------
    '   機      能：非同期処理
    '---------------------------------------------------------------------------
    Private Sub bgWorkerKousin_DoWork(sender As Object, e As ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork
        Dim strErrMsg As String = ""

        Try
            e.Result = -255
            Dim intRtn As Integer = -255


            intRtn = KousinToksk()

            '戻り値セット
            e.Result = intRtn
        Catch ex As Exception
            Dim trace As New StackTrace()
            Dim frame As StackFrame = trace.GetFrame(0)
            strErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine &
            frame.GetMethod.ReflectedType.ToString & ControlChars.NewLine &
            frame.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    '---------------------------------------------------------------------------
    '   機      能：ワーカー進捗ごと
    '---------------------------------------------------------------------------
    Private Sub bgWorkerKousin_ProgressChanged(sender As Object, e As ComponentModel.ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged

    End Sub

End Class

Partial Public Class CustomerMasterForm
    Inherits FRM_COM01_001


#Region "コントロールイベント、関連処理"

    ''' <summary>
    ''' データ更新Thread完了時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgWorkerKousin_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted
        Dim ErrMsg As String = ""
        Dim hld As System.IntPtr
        Try
            If CInt(e.Result) = -255 Then
                'MSGCTR起動中にシステムクローズ指示出力
                hld = Me.Handle
                FK01.FK01_FncToTopGamenEx(hld, ErrMsg)

            ElseIf m_curTaisyo = 0 Then
                ShowItiranPanel(False)
            Else
                ShowKobetuPanel("")
            End If

        Catch ex As Exception
            Dim stk As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & stk.GetMethod().ReflectedType.ToString & vbCrLf & stk.GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 区分リスト作成（請求を除く）
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub MakeSentakuList()
        Dim list As MstDef.gtypValList
        Dim wkList As List(Of MstDef.gtypValList)

        wkList = m_listTokskSyubetu
        wkList.Clear()
        With list
            .value = CStr(0) : .nm = "通常得意先"
        End With
        wkList.Add(list)
        With list
            .value = CStr(1) : .nm = "自社"
        End With
        wkList.Add(list)

        wkList = m_listTaxProcFl
        wkList.Clear()
        With list
            .value = CStr(0) : .nm = "請求時外税"
        End With
        wkList.Add(list)
        With list
            .value = CStr(1) : .nm = "伝票毎外税"
        End With
        wkList.Add(list)
        With list
            .value = CStr(2) : .nm = "伝票毎内税"
        End With
        wkList.Add(list)
        With list
            .value = CStr(9) : .nm = "税計算なし"
        End With
        wkList.Add(list)

        wkList = m_listGenkakeFl
        wkList.Clear()
        With list
            .value = CStr(1) : .nm = "掛売上"
        End With
        wkList.Add(list)
        With list
            .value = CStr(2) : .nm = "現金売上"
        End With
        wkList.Add(list)

        wkList = m_listTaxHsuFl
        wkList.Clear()
        With list
            .value = CStr(0) : .nm = "切り捨て"
        End With
        wkList.Add(list)
        With list
            .value = CStr(1) : .nm = "切り上げ"
        End With
        wkList.Add(list)
        With list
            .value = CStr(2) : .nm = "四捨五入"
        End With
        wkList.Add(list)

        wkList = m_listKngHsuFl
        wkList.Clear()
        With list
            .value = CStr(0) : .nm = "切り捨て"
        End With
        wkList.Add(list)
        With list
            .value = CStr(1) : .nm = "切り上げ"
        End With
        wkList.Add(list)
        With list
            .value = CStr(2) : .nm = "四捨五入"
        End With
        wkList.Add(list)

        wkList = m_listTkaSyurui
        wkList.Clear()
        With list
            .value = CStr(0) : .nm = "標準売上単価"
        End With
        wkList.Add(list)
        With list
            .value = CStr(1) : .nm = "売上単価1"
        End With
        wkList.Add(list)
        With list
            .value = CStr(2) : .nm = "売上単価2"
        End With
        wkList.Add(list)
        With list
            .value = CStr(3) : .nm = "売上単価3"
        End With
        wkList.Add(list)
        With list
            .value = CStr(4) : .nm = "売上単価4"
        End With
        wkList.Add(list)

        wkList = m_listTkaSyuruiRent
        wkList.Clear()
        With list
            .value = CStr(0) : .nm = "標準売上単価"
        End With
        wkList.Add(list)
        With list
            .value = CStr(1) : .nm = "売上単価1"
        End With
        wkList.Add(list)
        With list
            .value = CStr(2) : .nm = "売上単価2"
        End With
        wkList.Add(list)
        With list
            .value = CStr(3) : .nm = "売上単価3"
        End With
        wkList.Add(list)
        With list
            .value = CStr(4) : .nm = "売上単価4"
        End With
        wkList.Add(list)

        wkList = m_listNhnPrnFl
        wkList.Clear()
        With list
            .value = CStr(0) : .nm = "不要"
        End With
        wkList.Add(list)
        With list
            .value = CStr(1) : .nm = "標準"
        End With
        wkList.Add(list)

        wkList = m_listSekPrnFl
        wkList.Clear()
        With list
            .value = CStr(0) : .nm = "不要"
        End With
        wkList.Add(list)
        With list
            .value = CStr(1) : .nm = "標準"
        End With
        wkList.Add(list)

        wkList = m_listTesuuryoFl
        wkList.Clear()
        With list
            .value = CStr(0) : .nm = "当方"
        End With
        wkList.Add(list)
        With list
            .value = CStr(1) : .nm = "先方"
        End With
        wkList.Add(list)

        wkList = m_listSiyoKbn
        wkList.Clear()
        With list
            .value = CStr(1) : .nm = "使用する"
        End With
        wkList.Add(list)
        With list
            .value = CStr(2) : .nm = "売上停止"
        End With
        wkList.Add(list)
        With list
            .value = CStr(0) : .nm = "使用しない"
        End With
        wkList.Add(list)

        'シーケンス使用区分
        wkList = m_listSeqSiyoKbn
        wkList.Clear()
        With list
            .value = CStr(1) : .nm = "使用する"
        End With
        wkList.Add(list)
        With list
            .value = CStr(0) : .nm = "使用しない"
        End With
        wkList.Add(list)

        '自動引落口座区分
        wkList = m_listJidoHikiKozaFl
        wkList.Clear()
        With list
            .value = "0" : .nm = "取引口座を使用"
        End With
        wkList.Add(list)
        With list
            .value = "1" : .nm = "得意先で設定"
        End With
        wkList.Add(list)

        '自動引落口座－口座種別
        wkList = m_listJidoKozaSyu
        wkList.Clear()
        With list
            .value = CStr(2) : .nm = "当座"
        End With
        wkList.Add(list)
        With list
            .value = CStr(1) : .nm = "普通"
        End With
        wkList.Add(list)
    End Sub

    Private Sub SetComboItem(ByRef PI_List As List(Of MstDef.gtypValList), ByRef PO_Cbo As Ctl_GcColorCombo)
        Dim ix As Integer

        PO_Cbo.Items.Clear()
        For ix = 0 To PI_List.Count - 1
            PO_Cbo.AddList(PI_List(ix).nm, PI_List(ix).value)
        Next
    End Sub

    ''' <summary>
    ''' 系列コード入力後Validated
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtSeqskCd_Validated(sender As Object, e As EventArgs) Handles txtSeqskCd.Validated
        Dim ErrMsg As String = ""

        Try
            If chkOyaFl.Checked Then
                Exit Sub
            End If
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'コードにゼロ埋め設定
            txtSeqskCd.CdCheck()

            If txtSeqskCd.Text <> "" Then
                ReadOyaIzonKoumoku(txtSeqskCd.Text, -1, ErrMsg)
            End If

        Catch ex As Exception
            Dim stk As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & stk.GetMethod().ReflectedType.ToString & vbCrLf & stk.GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub


    ''' <summary>
    ''' 親の締切より前の項目読込
    ''' </summary>
    ''' <param name="PI_OyaCd">親コード</param>
    ''' <param name="PI_SpdRowNo">スプレッドの行インデックス（-1:子一覧部）</param>
    ''' <param name="PO_ErrMsg">メッセージ（正常復帰の場合は長さ０）</param>
    ''' <returns>0:正常終了、-255:エラー</returns>
    ''' <remarks></remarks>
    Private Function ReadOyaIzonKoumoku(ByVal PI_OyaCd As String _
                                      , ByVal PI_SpdRowNo As Integer _
                                      , ByRef PO_ErrMsg As String _
                                             ) As Integer
        Dim RtnCd As Integer = -255
        Dim objOya As CLS_M32_Toksk
        Dim sht As SheetView

        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '親データ取得
            objOya = New CLS_M32_Toksk(FK01.gcnnMain)

            If objOya.GetOneToksk(PI_OyaCd, PO_ErrMsg, MstDef.defFindSiyoKbn.All) <> 0 Then
                Exit Try
            End If

            If PI_SpdRowNo = -1 Then
                With objOya.OyaData

                    FK04.FK04_GetComboSelectIndex(cboNyukinGrpKbn, .NYUKIN_GRP_KBN, True, 0, 1)

                    If .SIME_TYPE = 0 Then
                        radSimeTuki.Checked = True
                    Else
                        radSimeTudo.Checked = True
                    End If
                    txtKaisyuCdTudo.Text = .KAISYU_CD_TUDO
                    txtKaisyuCdTudo.m_Rm = .KAISYU_NM_TUDO

                    FK04.FK04_GetComboSelectIndex(cboSimeYmd1, CStr(.SIME_YMD1), True, 0, 1)

                    txtKaisyuCd1.Text = .KAISYU_CD1
                    txtKaisyuCd1.m_Rm = .KAISYU_NM1

                    FK04.FK04_GetComboSelectIndex(cboChuketM, VB.Left(.CHUKET_MD, 2), True, 0, 1)
                    FK04.FK04_GetComboSelectIndex(cboChuketD, VB.Right(.CHUKET_MD, 2), True, 0, 1)
                    txtChuketKaisyuCd.Text = .CHUKET_KAISYU_CD
                    txtChuketKaisyuCd.m_Rm = .CHUKET_KAISYU_NM

                    FK04.FK04_GetComboSelectIndex(cboHonketM, VB.Left(.HONKET_MD, 2), True, 0, 1)
                    FK04.FK04_GetComboSelectIndex(cboHonketD, VB.Right(.HONKET_MD, 2), True, 0, 1)
                    txtHonketKaisyuCd.Text = .HONKET_KAISYU_CD
                    txtHonketKaisyuCd.m_Rm = .HONKET_KAISYU_NM

                    cboTokskSyubetu.SelectedIndex = .TOKSK_SYUBETU
                    cboSekPrnFl.SelectedIndex = .SEK_PRN_FL

                    '依頼人
                    txtIraininNm.Text = .IRAININ_NM.Trim

                    '自動引落
                    chkJidoHikiYouhi.Checked = CBool(.JIDO_HIKI_YOUHI = 1)
                    radJidoHikiKozaFl_KozaCd.Checked = (.JIDO_HIKI_KOZA_FL = 0)
                    txtJidoBankCd.Text = .JIDO_BANK_CD.Trim
                    txtJidoBankNm.Text = .JIDO_BANK_NM.Trim
                    txtJidoSitenCd.Text = .JIDO_SITEN_CD.Trim
                    txtJidoSitenNm.Text = .JIDO_SITEN_NM.Trim
                    radJidoKozaSyu_Futu.Checked = .JIDO_KOZA_SYU = FKDef.genmKozaSyu.Futu
                    txtJidoKozaNo.Text = .JIDO_KOZA_NO.Trim
                    txtJidoMeigi.Text = .JIDO_MEIGI.Trim
                End With
            Else
                'スプレッドの更新

                sht = Me.spdMaster.ActiveSheet

                With objOya.OyaData
                    sht.Cells(PI_SpdRowNo, 25).Value = .NYUKIN_GRP_KBN

                    sht.Cells(PI_SpdRowNo, 26).Value = .SIME_TYPE
                    sht.Cells(PI_SpdRowNo, 28).Value = .KAISYU_CD_TUDO
                    sht.Cells(PI_SpdRowNo, 29).Text = .KAISYU_NM_TUDO
                    sht.Cells(PI_SpdRowNo, 30).Value = .SIME_YMD1

                    sht.Cells(PI_SpdRowNo, 31).Text = .KAISYU_CD1
                    sht.Cells(PI_SpdRowNo, 32).Text = .KAISYU_NM1

                    sht.Cells(PI_SpdRowNo, 33).Text = .CHUKET_MD
                    sht.Cells(PI_SpdRowNo, 34).Text = .CHUKET_KAISYU_CD
                    sht.Cells(PI_SpdRowNo, 35).Text = .CHUKET_KAISYU_NM

                    sht.Cells(PI_SpdRowNo, 36).Text = .HONKET_MD
                    sht.Cells(PI_SpdRowNo, 37).Text = .HONKET_KAISYU_CD
                    sht.Cells(PI_SpdRowNo, 38).Text = .HONKET_KAISYU_NM

                    cboTokskSyubetu.SelectedIndex = .TOKSK_SYUBETU
                    cboSekPrnFl.SelectedIndex = .SEK_PRN_FL

                    sht.Cells(PI_SpdRowNo, 45).Value = .TOKSK_SYUBETU
                    sht.Cells(PI_SpdRowNo, 46).Text = MstDef.GetValListNm(m_listTokskSyubetu, .TOKSK_SYUBETU)
                    sht.Cells(PI_SpdRowNo, 43).Value = .SEK_PRN_FL
                    sht.Cells(PI_SpdRowNo, 44).Text = MstDef.GetValListNm(m_listSekPrnFl, .SEK_PRN_FL)

                    '依頼人
                    sht.Cells(PI_SpdRowNo, 65).Text = .IRAININ_NM.Trim

                    '自動引落
                    sht.Cells(PI_SpdRowNo, 66).Value = CBool(.JIDO_HIKI_YOUHI = 1)
                    sht.Cells(PI_SpdRowNo, 67).Value = .JIDO_HIKI_KOZA_FL
                    sht.Cells(PI_SpdRowNo, 69).Text = .JIDO_BANK_CD
                    sht.Cells(PI_SpdRowNo, 70).Text = .JIDO_BANK_NM
                    sht.Cells(PI_SpdRowNo, 71).Text = .JIDO_SITEN_CD
                    sht.Cells(PI_SpdRowNo, 72).Text = .JIDO_SITEN_NM
                    sht.Cells(PI_SpdRowNo, 73).Value = .JIDO_KOZA_SYU
                    sht.Cells(PI_SpdRowNo, 74).Text = MstDef.GetValListNm(m_listJidoKozaSyu, .JIDO_KOZA_SYU)
                    sht.Cells(PI_SpdRowNo, 75).Text = .JIDO_KOZA_NO.Trim
                    sht.Cells(PI_SpdRowNo, 76).Text = .JIDO_MEIGI.Trim
                End With
            End If

            RtnCd = 0
        Catch ex As Exception
            Dim stk As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stk.GetMethod().ReflectedType.ToString & vbCrLf & stk.GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        End Try

        Return RtnCd
    End Function


    Private Sub SetStatusOyaIzonKoumoku(ByVal PI_IsOya As Boolean)
        Dim flg As Boolean
        Dim nega As Boolean

        nega = Not PI_IsOya
        flg = PI_IsOya

        If PI_IsOya Then
            txtSeqskCd.ReadOnly = True
            txtSeqskCd.Text = txtCd.Text
            txtSeqskCd.TabStop = False

            cboNyukinGrpKbn.ReadOnly = False
            cboNyukinGrpKbn.TabStop = True

            radSimeTuki.Enabled = True
            radSimeTudo.Enabled = True
            pnlSime.BackColor = Color.Transparent

        Else
            txtSeqskCd.ReadOnly = False
            txtSeqskCd.Text = ""
            txtSeqskCd.TabStop = True
            lblSeqskRm.Text = ""

            cboNyukinGrpKbn.ReadOnly = True
            cboNyukinGrpKbn.TabStop = False

            radSimeTuki.Enabled = False
            radSimeTudo.Enabled = False
            pnlSime.BackColor = CtlDef.lockedBackColor

            '要請情報
            txtYsn_t_day.Text = ""      ''要請日(月単位)
            txtYsn_t_gak.Value = 0      ''要請額(月単位)
            txtYsn_r_day.Text = ""      ''要請日(累計単位)
            txtYsn_r_gak.Value = 0      ''要請額(累計単位)

            '相殺先
            txtSousaiSirskCd.Text = ""
            lblSousaiSirskRm.Text = ""

        End If

        If radSimeTuki.Checked Then
            cboChuketM.ReadOnly = nega
            cboChuketM.TabStop = flg
            cboChuketD.ReadOnly = nega
            cboChuketD.TabStop = flg
            txtChuketKaisyuCd.ReadOnly = nega
            txtChuketKaisyuCd.TabStop = flg

            cboHonketM.ReadOnly = nega
            cboHonketM.TabStop = flg
            cboHonketD.ReadOnly = nega
            cboHonketD.TabStop = flg
            txtHonketKaisyuCd.ReadOnly = nega
            txtHonketKaisyuCd.TabStop = flg
        End If

        txtKaisyuCdTudo.ReadOnly = nega
        txtKaisyuCdTudo.TabStop = flg

        cboSimeYmd1.ReadOnly = nega
        cboSimeYmd1.TabStop = flg
        txtKaisyuCd1.ReadOnly = nega
        txtKaisyuCd1.TabStop = flg

        '要請情報
        txtYsn_t_day.ReadOnly = nega      ''要請日(月単位)
        txtYsn_t_day.TabStop = flg
        txtYsn_t_gak.ReadOnly = nega      ''要請額(月単位)
        txtYsn_t_gak.TabStop = flg
        txtYsn_r_day.ReadOnly = nega      ''要請日(累計単位)
        txtYsn_r_day.TabStop = flg
        txtYsn_r_gak.ReadOnly = nega      ''要請額(累計単位)
        txtYsn_r_gak.TabStop = flg

        btnYoteiKakunin.Enabled = Not nega

        cboTaxProcFl.ReadOnly = nega
        cboKngHsuFl.ReadOnly = nega
        cboTaxHsuFl.ReadOnly = nega

        cboTokskSyubetu.ReadOnly = nega
        cboTokskSyubetu.TabStop = flg
        cboSekPrnFl.ReadOnly = nega
        cboSekPrnFl.TabStop = flg

        cboGenkakeFl.ReadOnly = nega
        cboTesuuryoFl.ReadOnly = nega
        txtTegataSite.ReadOnly = nega
        txtKozaCd.ReadOnly = nega
        '相殺先コード
        txtSousaiSirskCd.ReadOnly = nega

        txtIraininNm.ReadOnly = nega
        txtIraininNm.TabStop = flg

        '自動引落
        chkJidoHikiYouhi.Enabled = Not nega
        If nega Then
            chkJidoHikiYouhi.BackColor = CtlDef.lockedBackColor
        Else
            chkJidoHikiYouhi.BackColor = Color.Transparent
        End If
        radJidoHikiKozaFl_KozaCd.Enabled = Not nega
        radJidoHikiKozaFl_Toksk.Enabled = Not nega
        If nega Then
            pnlJidoHikiKozaFl.BackColor = CtlDef.lockedBackColor
        Else
            pnlJidoHikiKozaFl.BackColor = Color.Transparent
        End If
        txtJidoBankCd.ReadOnly = nega
        txtJidoBankCd.TabStop = flg
        txtJidoBankCd.ReadOnly = nega
        txtJidoBankCd.TabStop = flg
        txtJidoBankNm.ReadOnly = nega
        txtJidoBankNm.TabStop = flg
        txtJidoSitenCd.ReadOnly = nega
        txtJidoSitenCd.TabStop = flg
        txtJidoSitenNm.ReadOnly = nega
        txtJidoSitenNm.TabStop = flg
        radJidoKozaSyu_Toza.Enabled = Not nega
        radJidoKozaSyu_Futu.Enabled = Not nega
        If nega Then
            pnlJidoKozaSyu.BackColor = CtlDef.lockedBackColor
        Else
            pnlJidoKozaSyu.BackColor = Color.Transparent
        End If
        txtJidoKozaNo.ReadOnly = nega
        txtJidoKozaNo.TabStop = flg
        txtJidoMeigi.ReadOnly = nega
        txtJidoMeigi.TabStop = flg

        AccountingCodeBox.ReadOnly = nega
        txtBugyoTorisk.ReadOnly = nega
        txtDaijinHjo.ReadOnly = nega

    End Sub

    Private Sub InitKobetuModified()
        InitContainerModified(pnlKobetuBody)
    End Sub

    ''' <summary>
    ''' コンテナに含まれるコントロールのEditModifiedMode解除
    ''' </summary>
    ''' <param name="PI_Container">対象Container</param>
    ''' <remarks></remarks>
    Private Sub InitContainerModified(ByRef PI_Container As Control)
        Dim ErrMsg As String = ""
        Dim MyCtl As Control

        Try
            For Each MyCtl In PI_Container.Controls
                Select Case True
                    Case TypeOf MyCtl Is GrapeCity.Win.Editors.GcTextBox
                        CType(MyCtl, GrapeCity.Win.Editors.GcTextBox).Modified = False

                    Case TypeOf MyCtl Is GrapeCity.Win.Editors.GcNumber
                        CType(MyCtl, GrapeCity.Win.Editors.GcNumber).Modified = False

                    Case TypeOf MyCtl Is GrapeCity.Win.Editors.GcDateTime
                        CType(MyCtl, GrapeCity.Win.Editors.GcDateTime).Modified = False

                    Case TypeOf MyCtl Is GrapeCity.Win.Editors.GcComboBox
                        CType(MyCtl, GrapeCity.Win.Editors.GcComboBox).Modified = False

                    Case TypeOf MyCtl Is Panel, TypeOf MyCtl Is GroupBox
                        InitContainerModified(MyCtl)
                End Select
            Next
        Catch ex As Exception
            Dim stk As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & stk.GetMethod().ReflectedType.ToString & vbCrLf & stk.GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Function CreateSeiqSimString(ByVal PI_SeiqSimYmd As String, PI_SeiqFl As Integer) As String

        If Trim(PI_SeiqSimYmd) = "" Then
            CreateSeiqSimString = "最終締切　未締処理"

        ElseIf PI_SeiqFl = 1 Then
            CreateSeiqSimString = "最終締切　" & VB.Left(PI_SeiqSimYmd, 4) & "/" & Mid(PI_SeiqSimYmd, 5, 2) & "/" & Mid(PI_SeiqSimYmd, 7, 2) & " " _
                                & "請求書発行済み"

        Else
            CreateSeiqSimString = "最終締切　" & VB.Left(PI_SeiqSimYmd, 4) & "/" & Mid(PI_SeiqSimYmd, 5, 2) & "/" & Mid(PI_SeiqSimYmd, 7, 2) & " " _
                                & "請求書未発行"

        End If
    End Function

    Private Function CreateSeiqKakuteiString(ByVal PI_SeiqSimYmd As String) As String
        If Trim(PI_SeiqSimYmd) = "" Then
            CreateSeiqKakuteiString = "最終請求確定　未確定"

        Else
            CreateSeiqKakuteiString = "最終請求確定　" & VB.Left(PI_SeiqSimYmd, 4) & "/" & Mid(PI_SeiqSimYmd, 5, 2) & "/" & Mid(PI_SeiqSimYmd, 7, 2)

        End If
    End Function


#End Region

End Class

Partial Public Class CustomerMasterForm
    Inherits FRM_COM01_001

#Region "内部変数"

#End Region

#Region "自分自身の制御系イベント"

    Private Function CreateSimeTypeString(ByVal PI_Row As Integer) As String
        Dim s As String
        With spdMaster.ActiveSheet
            If CInt(.Cells(PI_Row, 26).Value) = 0 Then
                '月締
                s = "月締 "
                s = s & (String.Format("{0, 2}", .Cells(PI_Row, 30).Text)) & "日締め 回収方法:" & .Cells(PI_Row, 31).Text

            Else
                '都度請求
                s = "都度請求 回収方法:" & .Cells(PI_Row, 28).Text

            End If
        End With
        Return s
    End Function

    Private Sub ShowSimeTypeSubGamen()

        Dim frm As New FRM_M32_003
        Dim msg As String = ""

        Try
            With spdMaster.ActiveSheet
                frm.m_SIME_TYPE = .Cells(m_curRow, 26).Value
                frm.m_KAISYU_CD_TUDO = .Cells(m_curRow, 28).Text
                frm.m_KAISYU_NM_TUDO = .Cells(m_curRow, 29).Text
                frm.m_SIME_YMD1 = .Cells(m_curRow, 30).Value
                frm.m_KAISYU_CD1 = .Cells(m_curRow, 31).Text
                frm.m_KAISYU_NM1 = .Cells(m_curRow, 32).Text
                frm.m_CHUKET_MD = .Cells(m_curRow, 33).Text
                frm.m_CHUKET_KAISYU_CD = .Cells(m_curRow, 34).Text
                frm.m_CHUKET_KAISYU_NM = .Cells(m_curRow, 35).Text
                frm.m_HONKET_MD = .Cells(m_curRow, 36).Text
                frm.m_HONKET_KAISYU_CD = .Cells(m_curRow, 37).Text
                frm.m_HONKET_KAISYU_NM = .Cells(m_curRow, 38).Text
            End With

            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then

                With spdMaster.ActiveSheet
                    .Cells(m_curRow, 26).Value = frm.m_SIME_TYPE
                    .Cells(m_curRow, 28).Text = frm.m_KAISYU_CD_TUDO
                    .Cells(m_curRow, 29).Text = frm.m_KAISYU_NM_TUDO
                    .Cells(m_curRow, 30).Text = frm.m_SIME_YMD1
                    .Cells(m_curRow, 31).Text = frm.m_KAISYU_CD1
                    .Cells(m_curRow, 32).Text = frm.m_KAISYU_NM1
                    .Cells(m_curRow, 33).Text = frm.m_CHUKET_MD
                    .Cells(m_curRow, 34).Text = frm.m_CHUKET_KAISYU_CD
                    .Cells(m_curRow, 35).Text = frm.m_CHUKET_KAISYU_NM
                    .Cells(m_curRow, 36).Text = frm.m_HONKET_MD
                    .Cells(m_curRow, 37).Text = frm.m_HONKET_KAISYU_CD
                    .Cells(m_curRow, 38).Text = frm.m_HONKET_KAISYU_NM

                    cboItiranCombo.Items.RemoveAt(0)
                    cboItiranCombo.Items.Insert(0, New GrapeCity.Win.Editors.ListItem(
                                                               New GrapeCity.Win.Editors.SubItem(CreateSimeTypeString(m_curRow), "", System.Drawing.ContentAlignment.MiddleLeft, False, True)))
                    cboItiranCombo.Items(cboItiranCombo.Items.Count - 1).Tag = "0"

                    cboItiranCombo.SelectedIndex = 0
                    .Cells(m_curRow, 27).Text = cboItiranCombo.Text

                    .Cells(m_curRow, m_chgCol).Value = "1"
                    .RowHeader.Rows(m_curRow).BackColor = FK01.gcolorChangeRow

                    SubChangeMode(MyMode.ItiranChanged)

                End With
            Else
                '取消
                CType(m_curEditor, GrapeCity.Win.Editors.GcComboBox).SelectedIndex = 0
            End If


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            frm.Dispose()
            frm = Nothing
            If msg <> "" Then
                MessageBox.Show(msg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    Private Sub SetCurrentName(ByVal PI_Row As Integer)
        lblCurrentName.Text = spdMaster.ActiveSheet.Cells(PI_Row, 2).Text & " " & _
                            spdMaster.ActiveSheet.Cells(PI_Row, 3).Text & " " & _
                            spdMaster.ActiveSheet.Cells(PI_Row, 4).Text
    End Sub
#End Region

#Region "呼び出しイベント"

    Private Sub cboKeisyoNm_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboKeisyoNm.Validated, cboItiranKeisyoNm.Validated
        Dim cl_gcCombo As GrapeCity.Win.Editors.GcComboBox
        cl_gcCombo = CType(sender, GrapeCity.Win.Editors.GcComboBox)
        txtKeisyoNm.Text = Trim(cl_gcCombo.Text)
        cl_gcCombo.Text = txtKeisyoNm.Text
    End Sub

    Private Sub cboKeisyoNm_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cboKeisyoNm.KeyPress, cboItiranKeisyoNm.KeyPress, cboItiranNyukinGrpKbn.KeyPress
        Dim cl_gcCombo As GrapeCity.Win.Editors.GcComboBox
        cl_gcCombo = CType(sender, GrapeCity.Win.Editors.GcComboBox)
        If e.KeyChar = "　" Then
            e.Handled = True
            Dim cl_cbo As Ctl_GcColorCombo
            cl_cbo = CType(sender, Ctl_GcColorCombo)
            cl_cbo.DroppedDown = Not cl_cbo.DroppedDown
        End If

    End Sub

    Private Sub cboChuketM_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboChuketM.SelectedIndexChanged, cboChuketD.SelectedIndexChanged
        If cboChuketM.SelectedIndex = 0 And cboChuketD.SelectedIndex = 0 Then
            txtChuketKaisyuCd.Text = ""
        End If
    End Sub

    Private Sub cboHonketM_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboHonketD.SelectedIndexChanged, cboHonketM.SelectedIndexChanged
        If cboHonketM.SelectedIndex = 0 And cboHonketD.SelectedIndex = 0 Then
            txtHonketKaisyuCd.Text = ""
        End If
    End Sub

    Private Sub chkOya_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOyaFl.CheckedChanged

        Dim msg As String = ""

        Try

            SetStatusOyaIzonKoumoku(chkOyaFl.Checked)
            txtCd_ModifiedChanged(sender, Nothing)
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    Private Sub btnJokenSyosai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJokenSyosai.Click
        If grpJokenSyosai.Height = 20 Then
            grpJokenSyosai.Height = m_grpSyosaiHeight
            pnlItiranHead.Height += (m_grpSyosaiHeight - 20)
            pnlItiranJoken.Height += (m_grpSyosaiHeight - 20)
        Else
            grpJokenSyosai.Height = 20
            pnlItiranHead.Height -= (m_grpSyosaiHeight - 20)
            pnlItiranJoken.Height -= (m_grpSyosaiHeight - 20)
        End If

    End Sub

#End Region

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class

Partial Public Class CustomerMasterForm
    Inherits FRM_COM01_001

    Friend WithEvents automaticDebitCheck As Ctl_ColorCheck
    Friend WithEvents automaticDebitAccountPanel As System.Windows.Forms.Panel
    Friend WithEvents automaticDebitTypePanel As System.Windows.Forms.Panel

    '------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Structure hjoCheck
        Dim hjoCd As String
        Dim rowIdx As Integer
        Public Sub Initialize()
            hjoCd = ""
            rowIdx = -1
        End Sub
    End Structure

    '------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Private Enum MyMode As Integer
        InitErr

        ItiranInit          '一覧画面初期状態
        ItiranChanged       '一覧画面入力済状態

        KobetuInit          '個別画面初期状態
        KobetuAdd           '個別画面新規追加状態
        KobetuEdit          '個別画面編集状態
        KobetuEditChanged   '個別画面編集入力済状態

    End Enum

    '------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Enum enmCol As Integer
        HenkoFlg
        DelBtn
        Cd
        Nm1
        Nm2
        KeisyoNm
        Rm
        Km
        PostNo
        Adr1
        Adr2
        Telno
        Faxno
        Mail
        Url
        Bikou
        Bikou2
        Bikou3
        JigyouCd
        JigyouRm
        EigTntCd
        EigTntRm
        OyaFl
        OyaFlNm
        SeqskCd
        NyukinGrpKbn
        SimeType
        SimeTypeNm
        KaisyuCdTudo
        KaisyuNmTudo
        SimeYmd1
        KaisyuCd1
        KaisyuNm1
        ChuketMd
        ChuketKaisyuCd
        ChuketKaisyuNm
        HonketMd
        HonketKaisyuCd
        HonketKaisyuNm
        Ysn_t_day
        Ysn_t_gak
        Ysn_r_day
        Ysn_r_gak
        SekPrnFl
        SekPrnFlNm
        TokskSyubetu
        TokskSyubetuNm
        TaxProcFl
        TaxProcFlNm
        GenkakeFl
        GenkakeFlNm
        TaxHsuFl
        TaxHsuFlNm
        KngHsuFl
        KngHsuFlNm
        TesuuryoFl
        TesuuryoFlNm
        TegataSite
        KozaCd
        KozaNm
        SousaiSirskCd
        SousaiSirskRm
        YayoiHjo
        BugyoTorisk
        DaijinHjo

        IraininNm
        JidoHikiYouhi
        JidoHikiKozaFl
        JidoHikiKozaFlNm
        JidoBankCd
        JidoBankNm
        JidoSitenCd
        JidoSitenNm
        JidoKozaSyu
        JidoKozaSyuNm
        JidoKozaNo
        JidoMeigi

        Gotantou1
        Gotantou2
        Gotantou3
        Gotantou4
        Gotantou5
        TkaSyurui
        TkaSyuruiNm
        TkaKakeRate
        TkaSyuruiRent
        TkaSyuruiRentNm
        TkaKakeRateRent
        NhnPrnFl
        NhnPrnFlNm
        UnsouCd
        UnsouNm
        SoufuCd
        SoufuRm
        TikuCd
        TikuNm
        TokskBnrCd
        TokskBnrNm
        TokskKbn1
        TokskKbn2
        TokskKbn3
        TokskKbn4
        TokskKbn5
        SiyoKbn
        SiyoKbnNm
        SeiqSimYmd
        SeiqKakuteiYmd
        TrkYmd
        MntYmd
        Inpman
        Cnter
    End Enum

    '------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Enum enmTaisyo

        Itiran
        Kobetu
    End Enum
    '------------------------------------------------------------------------------------------------------------------------------------------------------------------------

End Class
