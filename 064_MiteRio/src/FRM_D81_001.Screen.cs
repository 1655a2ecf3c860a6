// 支払入力 (D81): the screen of the fragments' code, in its plainest working form: the controls,
// members and helpers that the fragments read (supplier key, header, payment lines with their
// floating editors, totals), the new slip's steps (F7 新規, Enter on the supplier: ErrCheck_Add_1
// then the input), F8 修正 / F9 削除 (Enter on the 伝票No reads the slip with CLS_D81_Sha's
// GetOneDenpyo), F5 更新 (InsertOneDenpyo / UpdateOneDenpyo / DeleteOneDenpyo), F6 back
// (SubModeInit), F12 終了, and the payment offset that receipt entry starts
// ("<handle> 入金同時支払相殺 <receipt data no> <supplier>", SubModeDoujiSousai).
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using FarPoint.Win.Spread;
using GrapeCity.Win.Editors;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace MiteRio
{
    public partial class FRM_D81_001 : FRM_COM01_001
    {
        /// <summary>
        /// Caption for every message box this screen shows; InitializeComponent also puts it in the
        /// title label.
        /// </summary>
        public const string C_GAMEN_NAME = "支払入力";

        #region 型
        /// <summary>
        /// The *_1 stages take the key (slip number, or supplier for a new slip) and the *_2 stages
        /// hold the slip for input or delete confirmation. InitErr follows a numbering failure, and
        /// DoujiSousai is the offset input started from receipt entry. SubChangeMode turns a stage
        /// into panel enablement and button states.
        /// </summary>
        public enum MyMode
        {
            InitErr = 0,
            Add_1 = 1,
            Edit_1 = 2,
            Delete_1 = 3,
            Add_2 = 4,
            Edit_2 = 5,
            Delete_2 = 6,
            /// <summary>入金同時支払相殺入力</summary>
            DoujiSousai = 7
        }

        /// <summary>明細の項目（m_SpdInfo.Fld の番号）</summary>
        private enum SPD_D81_Meisai
        {
            /// <summary>
            /// Values are column indexes in spd1_Main. Much of the code uses the raw numbers
            /// instead (8 amount, 9 fee, 12 line sequence, 14 to 17 hidden codes), so C_FLD_NM,
            /// C_FLD_W and these values must stay in step.
            /// </summary>
            GyoNo = 0,
            DenkuCd = 2,
            KozaCode = 3,
            DenkuNm = 4,
            FurikomiBi = 5,
            ShiharaiJitsuseki = 6,
            ShiharaiKingaku = 8,
            Tesuuryou = 9,
            FurikomiKokyakuCd = 10,
            FurikomiKokyakuKn = 11
        }

        /// <summary>明細の見出し（0..11 表示、12.. 隠し）</summary>
        private static readonly string[] C_FLD_NM = { "行", "課税", "伝区", "口座", "手形番号", "振出日", "期日", "種別", "金額", "手数料", "備考", "相殺得意先",
            "明細Seq", "", "伝区コード", "課税コード", "口座コード", "得意先コード" };
        /// <summary>
        /// Widths, one per entry of C_FLD_NM (18 each). The hidden columns 12 to 17 get width 0;
        /// InitSpdInfo also sets them invisible.
        /// </summary>
        private static readonly int[] C_FLD_W = { 40, 70, 90, 130, 90, 90, 90, 50, 100, 80, 160, 130, 0, 0, 0, 0, 0, 0 };
        /// <summary>
        /// Columns 0 to 11 are shown. SpdSetCellState_OneLine also sets editability only for these.
        /// </summary>
        private const int C_FLD_DSP = 12;

        /// <summary>仕入先（支払先）の読んだ内容</summary>
        private struct typSirsk
        {
            /// <summary>
            /// Filled by GetSirskStruct. SIHSK_CD falls back to CD when the master leaves it blank.
            /// </summary>
            public string CD, NM1, NM2, SIHSK_CD;
            public FKDef.genmSiyoKbn SIYO_KBN;
            public FKDef.genmGenKakeFl GENKAKE_FL;
            public FKDef.genmSimeType SIME_TYPE;
            public FKDef.genmTesuuryoFl TESUURYO_FL;
            public int TEGATA_SITE;
            public string KOZA_CD, KOZA_NM;
            public FKDef.genmKozaSyu KOZA_SYU;
            public string SOUSAI_TOKSK_CD, SOUSAI_TOKSK_RM;
            /// <summary>
            /// Resets to blank codes and the defaults below. ErrCheck_DoujiSousai_1 and the headers
            /// use these when the supplier cannot be read, such as a 0 day note site and the 当方負担
            /// fee text.
            /// </summary>
            public void Initialize()
            {
                CD = ""; NM1 = ""; NM2 = ""; SIHSK_CD = ""; KOZA_CD = ""; KOZA_NM = ""; SOUSAI_TOKSK_CD = ""; SOUSAI_TOKSK_RM = "";
                SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn; GENKAKE_FL = FKDef.genmGenKakeFl.Kake; SIME_TYPE = FKDef.genmSimeType.Tuki;
                TESUURYO_FL = FKDef.genmTesuuryoFl.Touhou; TEGATA_SITE = 0; KOZA_SYU = FKDef.genmKozaSyu.Futu;
            }
        }

        /// <summary>
        /// DATA_NO of the slip being edited or deleted; 0 while a new slip is keyed.
        /// </summary>
        private struct typTarget
        {
            public int DATA_NO;
            public FKDef.genmNyuShaDenSyuFl SHADEN_SYU_FL;
            public void Initialize() { DATA_NO = 0; SHADEN_SYU_FL = FKDef.genmNyuShaDenSyuFl.Normal; }
        }

        /// <summary>
        /// Of these flags, only RowAdd is read here, by SetSpdFromList before it appends the blank
        /// row.
        /// </summary>
        private struct typGamenKyoka
        {
            public bool RowAdd, RowDel, RowMov;
            public void Initialize() { RowAdd = true; RowDel = true; RowMov = true; }
        }

        /// <summary>
        /// Rebuilt from zero by each RefreshTotal call; a row whose amount and fee are both 0 adds
        /// neither to LineCnt nor to the sums.
        /// </summary>
        private struct typBdTotal
        {
            public int LineCnt;
            public decimal Kin;
            public decimal Tesuuryo;
            public void Initialize() { LineCnt = 0; Kin = 0; Tesuuryo = 0; }
        }

        /// <summary>明細で選んだ口座・相殺得意先（参照で選ばれたもの）</summary>
        private struct typMeisaiInput_Koza
        {
            public string KOZA_CD, KOZA_NM;
            public void Initialize() { KOZA_CD = ""; KOZA_NM = ""; }
        }

        private struct typMeisaiInput_Toksk
        {
            public string TOKSK_CD, TOKSK_RM;
            public void Initialize() { TOKSK_CD = ""; TOKSK_RM = ""; }
        }

        /// <summary>入金同時支払相殺: 元の入金と仕入先</summary>
        private struct typDoujiSousai
        {
            /// <summary>
            /// Only element 0 of m_DoujiSousai is filled: the receipt's data number, the supplier
            /// and the summed 718 offset amount.
            /// </summary>
            public int NYK_DATA_NO;
            public string SIRSK_CD;
            public decimal SOUSAI_KIN;
        }
        #endregion

        #region メンバー
        /// <summary>
        /// Changed only through SubChangeMode, which also sets enablement and function keys to
        /// match.
        /// </summary>
        private MyMode m_Mode;
        /// <summary>
        /// Filled by FK01_GetSaiban in SubModeAdd_1. SAIBANHOU decides whether the slip number is
        /// typed (Nyuryoku) or shown from DEN_NO.
        /// </summary>
        private FK01.typSaiban m_Saiban;
        private CLS_D81_Sha m_clsSha;
        /// <summary>
        /// m_ShaNew is the slip being built for insert or update. SetShaFromScreen compares the
        /// grid rows against m_ShaOld's lines by MEI_SEQ.
        /// </summary>
        private CLS_D81_Sha.gtypShaHd m_ShaNew;
        /// <summary>
        /// The slip as read by SubModeEdit_2. DeleteOneDenpyo is given this, not the screen
        /// contents.
        /// </summary>
        private CLS_D81_Sha.gtypShaHd m_ShaOld;
        private typSirsk m_Sirsk;
        private typTarget m_Target;
        private typGamenKyoka m_GamenKyoka;
        private typBdTotal m_BdTotal;
        private FK02.gtypTanto_Rec m_Tanto;
        private FK01.gtypSimeYmdChkArgs m_SimeYmdChkArgs;
        /// <summary>
        /// Transaction-kind list; m_nInitDenkuIdx indexes it, and FK07_GetDenkuIdx searches it for
        /// 311 and 318.
        /// </summary>
        private FK07.gtypFK07Denku[] m_Denku = new FK07.gtypFK07Denku[0];
        /// <summary>
        /// Account list built by SetKozaLst. Element 0 is the blank entry, so indexes line up with
        /// cboEditor_Koza's items.
        /// </summary>
        private FK07.gtypFK07Koza[] m_Koza = new FK07.gtypFK07Koza[0];
        /// <summary>
        /// Tax lists for purchase and sales, loaded once in the constructor.
        /// </summary>
        private FK07.gtypFK07Kazei[] m_Zeiku_Sir = new FK07.gtypFK07Kazei[0];
        private FK07.gtypFK07Kazei[] m_Zeiku_Uri = new FK07.gtypFK07Kazei[0];
        private typMeisaiInput_Koza m_MeisaiInput_Koza;
        private typMeisaiInput_Toksk m_MeisaiInput_Toksk;
        private typDoujiSousai[] m_DoujiSousai = new typDoujiSousai[1];
        /// <summary>
        /// Index into m_Denku for the kind of a new blank row. While it is -1, SetSpdFromList
        /// appends no blank row.
        /// </summary>
        private int m_nInitDenkuIdx = -1;
        /// <summary>
        /// This month's payments to the supplier and the open balance, shown in the totals panel
        /// and read back in SubModeEdit_2 / SubModeAdd_2.
        /// </summary>
        private decimal m_nTougetuSiharai;
        private decimal m_nSiharaiYotei;
        private bool m_bAutoDenpyoBox;
        private bool m_bCopyAddExMode;
        private SpdComm2.gtypSpdInfo m_SpdInfo;
        /// <summary>
        /// Cell of the floating editor; ShowEditor sets it even when the cell is out of range.
        /// Editor_KeyDown reads it to find the next cell.
        /// </summary>
        private int m_curRow = -1;
        private int m_curCol = -1;
        private Control m_curEditor;
        #endregion

        public FRM_D81_001()
        {
            // Must run first: the controls it creates are used by InitSpdInfo, SetKozaLst and the
            // event wiring below.
            InitializeComponent();
            // The slip class works on the shared main connection, as do the other reads in this
            // screen.
            m_clsSha = new CLS_D81_Sha(ref FK01.gcnnMain);
            m_ShaNew.Initialize();
            m_ShaOld.Initialize();
            m_Sirsk.Initialize();
            m_Target.Initialize();
            m_GamenKyoka.Initialize();
            m_BdTotal.Initialize();
            m_SimeYmdChkArgs.Initialize();
            m_MeisaiInput_Koza.Initialize();
            m_MeisaiInput_Toksk.Initialize();
            InitSpdInfo();
            string msg = "";
            Ctl_GcColorCombo none = null;
            // Only the arrays are wanted, so no combo is passed; msg is not checked.
            FK07.FK07_SetKazeiLst(FKDef.genmZeibun.Sir, ref m_Zeiku_Sir, ref none, ref msg);
            FK07.FK07_SetKazeiLst(FKDef.genmZeibun.Uri, ref m_Zeiku_Uri, ref none, ref msg);
            // Loads m_Koza before any supplier is read, because GetSirskStruct looks the account
            // kind up in it.
            SetKozaLst();
            // Supplier Enter goes through Key_KeyDown, which opens input in Add_1. The slip number
            // has its own handler, because Enter there reads a slip.
            txtSirskCd.KeyDown += Key_KeyDown;
            txtDenNo.KeyDown += txtDenNo_KeyDown;
            // Header fields move focus on Enter and, through Hd_Changed, make F5 usable once
            // edited.
            foreach (Control c in new Control[] { txtDenYmd, txtSimeYmd, txtTanCd, txtTekiCd, txtTekiNm1, txtTekiNm2 })
            {
                c.KeyDown += Key_KeyDown;
                c.TextChanged += Hd_Changed;
            }
            chkFbFl.CheckedChanged += Hd_Changed;
            // Entering a cell shows the matching floating editor; leaving it hides the editor.
            spd1.EnterCell += (s, e) => ShowEditor(e.Row, e.Column);
            spd1.LeaveCell += (s, e) => HideEditor(false);
            foreach (Control ed in new Control[] { txtEditorNum, txtEditorStr_Cd, txtEditorStr_Nm, txtEditorYmd, cboEditor_Denku, cboEditor_Koza })
                ed.KeyDown += Editor_KeyDown;
        }

        protected override void OnLoad(EventArgs e)
        {
            // Expects at least five parameters, with the marker word at index 2, a numeric receipt
            // data number at 3 and the supplier code at 4. For example, index 3 = "1234" starts
            // SubModeDoujiSousai(1234, p[4]). Any other shape starts a normal new slip.
            base.OnLoad(e);
            // 入金入力から: "<handle> 入金同時支払相殺 <入金データNo> <仕入先コード>"
            string[] p = FK01.gstrAddParam;
            if (p != null && p.Length > 4 && p[2] == "入金同時支払相殺" && Information.IsNumeric(p[3]))
                SubModeDoujiSousai(Conversions.ToInteger(p[3]), p[4]);
            else
                SubModeAdd_1();
        }

        #region ファンクションキー
        /// <summary>
        /// Closes any open cell editor before SubModeInit resets the screen.
        /// </summary>
        protected override void SubF6Syori() { HideEditor(false); SubModeInit(); }
        /// <summary>
        /// F7 is ignored during offset input, so that slip can only be saved (F5) or closed.
        /// </summary>
        protected override void SubF7Syori() { if (m_Mode != MyMode.DoujiSousai) SubModeAdd_1(); }
        protected override void SubF8Syori() { SubModeEdit_1(MyMode.Edit_1); }
        protected override void SubF9Syori() { SubModeEdit_1(MyMode.Delete_1); }

        /// <summary>
        /// 更新: 新規・相殺は InsertOneDenpyo、修正は UpdateOneDenpyo、削除は DeleteOneDenpyo（読んだ伝票）。
        /// 失敗はクラスのメッセージ（ロック、他端末の更新、削除済み）で、画面はそのまま。
        /// </summary>
        protected override void SubF5Syori()
        {
            string msg = "", wrn = "";
            // F5 does nothing in key stages or InitErr; the insert, update and delete calls need a
            // slip in hand.
            if (m_Mode != MyMode.Add_2 && m_Mode != MyMode.Edit_2 && m_Mode != MyMode.Delete_2 && m_Mode != MyMode.DoujiSousai) return;
            try
            {
                HideEditor(false);
                // Blocks input while the database is written. The finally block turns it back on
                // for every path, including the early return below.
                Enabled = false;
                // Server time string passed to each write call, so every terminal uses the same
                // clock.
                string mnt = FK01.gcnnMain.GetSvrTime(false);
                int r;
                if (m_Mode == MyMode.Delete_2)
                    r = m_clsSha.DeleteOneDenpyo(ref m_ShaOld, mnt, true, ref msg);
                else
                {
                    // Builds m_ShaNew, lines and their Add/Upd/Del marks, from the screen right
                    // before insert or update.
                    SetShaFromScreen();
                    if (m_Mode == MyMode.Edit_2)
                        r = m_clsSha.UpdateOneDenpyo(ref m_ShaNew, mnt, true, ref msg);
                    else
                        r = m_clsSha.InsertOneDenpyo(ref m_ShaNew, mnt, true, ref msg, ref wrn);
                }
                // A non-zero result leaves the screen as it is. msg, set by the class, is shown in
                // finally.
                if (r != 0) return;
                Enabled = true;
                // Only InsertOneDenpyo can fill wrn; it is shown after a successful write.
                if (wrn != "") MessageBox.Show(wrn, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                // After saving, a new slip starts the next new slip, offset input closes the form,
                // and edit or delete returns to the slip-number stage of the same kind.
                switch (m_Mode)
                {
                    case MyMode.Add_2: SubModeAdd_1(); break;
                    case MyMode.DoujiSousai: Close(); break;
                    default: SubModeEdit_1(m_Mode == MyMode.Edit_2 ? MyMode.Edit_1 : MyMode.Delete_1); break;
                }
            }
            catch (Exception ex)
            {
                msg = ex.Message;
            }
            finally
            {
                Enabled = true;
                if (msg != "") MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }
        #endregion

        #region 仕入先指定
        /// <summary>新規の仕入先指定: 次の伝票No（手入力採番では空）</summary>
        private void SubModeAdd_1()
        {
            string msg = "";
            HideEditor(false);
            // Asks numbering for kind "3" at today's date. A non-zero result leaves the screen in
            // InitErr with the keys off.
            if (FK01.FK01_GetSaiban(false, "3", DateTime.Today.ToString("yyyyMMdd"), ref m_Saiban.SAIBANHOU, ref m_Saiban.DATA_NO, ref m_Saiban.DEN_NO, ref msg, ref m_Saiban.MIN_NO, ref m_Saiban.MAX_NO) != 0)
            {
                SubChangeMode(MyMode.InitErr);
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                return;
            }
            m_Target.Initialize();
            // With manual numbering the user types the number, so the box starts empty; otherwise
            // the next number is only shown.
            txtDenNo.Text = m_Saiban.SAIBANHOU == FKDef.genmSaibanHou.Nyuryoku ? "" : Conversions.ToString(m_Saiban.DEN_NO);
            // Cleared so that setting the text here is not taken as user input.
            txtDenNo.Modified = false;
            txtSirskCd.Text = "";
            txtSirskCd.Modified = false;
            lblSirskNm.Text = "";
            m_Sirsk.Initialize();
            SubChangeMode(MyMode.Add_1);
            Show();
            // txtDenNo is enabled only with manual numbering (see SubChangeMode), so focus falls
            // to the supplier otherwise.
            if (txtDenNo.Enabled) txtDenNo.Focus(); else txtSirskCd.Focus();
        }

        /// <summary>仕入先コードの Enter で入力へ、ほかの項目は次へ</summary>
        private void Key_KeyDown(object sender, KeyEventArgs e)
        {
            // Only plain Enter or Shift+Enter is handled. Other keys and Ctrl/Alt combinations go
            // through unchanged.
            if (e.KeyCode != Keys.Return || e.Control || e.Alt) return;
            e.Handled = true;
            e.SuppressKeyPress = true;
            // Enter on the supplier in Add_1 checks the supplier and opens input. Shift+Enter just
            // moves focus back.
            if (sender == txtSirskCd && m_Mode == MyMode.Add_1 && !e.Shift)
            {
                SubModeAdd_2();
                return;
            }
            // Shift reverses the direction of the move.
            Com09.SetFocusToNextControl(this, (Control)sender, !e.Shift, true, true);
        }

        /// <summary>伝票No: 修正・削除では Enter で伝票を読む、新規では次の項目へ</summary>
        private void txtDenNo_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode != Keys.Return || e.Control || e.Alt) return;
            e.Handled = true;
            e.SuppressKeyPress = true;
            // In edit or delete, Enter reads the slip. A blank number is ignored and focus stays.
            if (m_Mode == MyMode.Edit_1 || m_Mode == MyMode.Delete_1)
            {
                if (Strings.Trim(txtDenNo.Text) != "") SubModeEdit_2(m_Mode == MyMode.Edit_1 ? MyMode.Edit_2 : MyMode.Delete_2);
            }
            else
                Com09.SetFocusToNextControl(this, txtDenNo, !e.Shift, true, true);
        }

        /// <summary>修正・削除の伝票指定: 伝票Noから</summary>
        private void SubModeEdit_1(MyMode PI_Mode)
        {
            // Clears the previous slip's key fields and supplier so the next Enter reads fresh
            // data; SubChangeMode also empties the grid.
            HideEditor(false);
            m_Target.Initialize();
            txtDenNo.Text = "";
            txtDenNo.Modified = false;
            txtSirskCd.Text = "";
            lblSirskNm.Text = "";
            m_Sirsk.Initialize();
            SubChangeMode(PI_Mode);
            txtDenNo.Focus();
        }

        /// <summary>
        /// 伝票Noの伝票を読み（GetDenpyoLst でデータNo、GetOneDenpyo でヘッダと明細）、画面に出す。
        /// 修正は最後に新しい行を足して入力へ、削除は確認（F5）へ。
        /// </summary>
        private void SubModeEdit_2(MyMode PI_Mode)
        {
            string msg = "";
            // Set only when every step succeeds. finally uses it to choose where focus goes.
            bool done = false;
            try
            {
                Enabled = false;
                // Clears values left by the previous slip before anything is read.
                HensuuClear_On_DataInput();
                m_ShaOld.Initialize();
                var lst = new List<CLS_D81_Sha.gtypShaHd>();
                // A condition with From = To on the typed number, so GetDenpyoLst returns that
                // slip. GetOneDenpyo then reads the full header and lines by the first entry's
                // DATA_NO.
                m_clsSha.m_Joken.Initialize();
                m_clsSha.m_Joken.DenNo_Fr = Strings.Trim(txtDenNo.Text);
                m_clsSha.m_Joken.DenNo_To = Strings.Trim(txtDenNo.Text);
                int r = m_clsSha.GetDenpyoLst(ref lst, ref msg, true);
                if (r == 0) r = m_clsSha.GetOneDenpyo(lst[0].DATA_NO, ref m_ShaOld, ref msg);
                // Result 15 is reported as "number does not exist", replacing the class's text.
                if (r == 15) msg = "入力された伝票Noは存在しません。";
                if (r != 0) return;
                // m_ShaNew starts from a Clone of the read slip. The header keeps fields the
                // screen doesn't set, while m_ShaOld stays as read for the line comparison and for
                // delete.
                m_ShaNew = m_ShaOld.Clone();
                m_Target.DATA_NO = m_ShaOld.DATA_NO;
                m_Target.SHADEN_SYU_FL = m_ShaOld.SHADEN_SYU_FL;
                // Read with All so a supplier no longer in use still loads. On failure the
                // supplier resets to defaults and the slip's own stored names are still shown.
                if (GetSirskStruct(m_ShaOld.SIRSK_CD, MstDef.defFindSiyoKbn.All) != 0) m_Sirsk.Initialize();
                txtDenNo.Text = Conversions.ToString(m_ShaOld.DEN_NO);
                txtSirskCd.Text = m_ShaOld.SIRSK_CD;
                lblSirskNm.Text = m_ShaOld.SIRSK_NM1 + " " + m_ShaOld.SIRSK_NM2;
                txtDenYmd.Text = m_ShaOld.DEN_YMD;
                // The stored closing date is converted back for display; SetShaFromScreen converts
                // it again with Com06_DDto99.
                txtSimeYmd.Text = Com06.Com06_99toDD(m_ShaOld.SIME_YMD);
                // m_Tanto takes the stored section and business codes; SetShaFromScreen writes
                // them back unless the person is changed.
                m_Tanto.TAN_CD = m_ShaOld.TAN_CD;
                m_Tanto.TAN_RM = m_ShaOld.TAN_RM;
                m_Tanto.BUKA_CD = m_ShaOld.BUKA_CD;
                m_Tanto.JIGYOU_CD = m_ShaOld.JIGYOU_CD;
                m_Tanto.JIGYOU_RM = m_ShaOld.JIGYOU_RM;
                txtTanCd.Text = m_ShaOld.TAN_CD;
                lblTanRm.Text = m_ShaOld.TAN_RM;
                lblJigyouRm.Text = m_ShaOld.JIGYOU_RM;
                lblTegataSite.Text = Conversions.ToString(m_Sirsk.TEGATA_SITE) + "日";
                lblTesuuryoFl.Text = m_Sirsk.TESUURYO_FL == FKDef.genmTesuuryoFl.Senpou ? "先方負担" : "当方負担";
                txtTekiCd.Text = m_ShaOld.TEKI_CD;
                txtTekiNm1.Text = m_ShaOld.TEKI_NM1;
                txtTekiNm2.Text = m_ShaOld.TEKI_NM2;
                // Any non-zero FB_FL shows as checked; saving writes 1 or 0.
                chkFbFl.Checked = m_ShaOld.FB_FL != 0;
                chkDenchoUpload.Visible = FK01.gunyWEB_REPORT_OPTION == FKDef.genmWebReportOption.Ari;
                chkDenchoUpload.Checked = false;
                lblFilePath.Text = m_ShaOld.FILE_PATH;
                // Tag keeps the stored path next to the shown text.
                lblFilePath.Tag = m_ShaOld.FILE_PATH;
                // Loads the transaction kinds before the grid, because SetSpdFromList uses
                // m_nInitDenkuIdx for the extra blank row.
                if (SetDenkuCboLst_and_InitDenkuIdx(ref msg) != 0) return;
                // Only edit gets an extra blank row for new lines; delete shows the stored lines
                // alone.
                if (SetSpdFromList(m_ShaOld.Bd, ref msg, PI_Mode == MyMode.Edit_2) != 0) return;
                // This slip's own data number is excluded, so the month's payments show what other
                // slips paid.
                if (GetTougetuSiharaiGak(m_Sirsk.CD, txtDenYmd.Text, ref m_nTougetuSiharai, ref msg, m_ShaOld.DATA_NO) != 0) return;
                // Uses the payee code stored on the slip.
                if (GetSiharaiYoteiGak(m_ShaOld.SIHSK_CD, txtDenYmd.Text, ref m_nSiharaiYotei, ref msg) != 0) return;
                SetNumericLabelText(lblSiharaiYotei, m_nSiharaiYotei);
                SetNumericLabelText(lblTougetuSiharai, m_nTougetuSiharai);
                RefreshTotal(-1);
                SubChangeMode(PI_Mode);
                done = true;
            }
            catch (Exception ex)
            {
                msg = ex.Message;
            }
            finally
            {
                Enabled = true;
                // Edit opens the amount editor on the first row, delete puts focus on F5 to
                // confirm, and failure returns to the slip number.
                if (done && PI_Mode == MyMode.Edit_2) { spd1.Focus(); ShowEditor(0, (int)SPD_D81_Meisai.ShiharaiKingaku); }
                else if (done) btnF5.Focus();
                else txtDenNo.Focus();
                if (msg != "") MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }

        /// <summary>新規の入力へ: 仕入先の確認の後、ヘッダを初期値で、明細を新しい 1 行で</summary>
        private void SubModeAdd_2()
        {
            string msg = "";
            Control focus = null;
            bool done = false;
            try
            {
                Enabled = false;
                HensuuClear_On_DataInput();
                m_ShaOld.Initialize();
                // Checks the typed supplier and fills m_Sirsk. On error it also gives the control
                // to focus.
                if (ErrCheck_Add_1(ref focus, ref msg) != 0) return;
                m_ShaNew.KAISYA_CD = FK01.gstrKaiCd;
                m_ShaNew.DEN_YMD = DateTime.Today.ToString("yyyyMMdd");
                m_ShaNew.SIRSK_CD = m_Sirsk.CD;
                m_ShaNew.SIHSK_CD = m_Sirsk.CD;
                txtDenYmd.Text = m_ShaNew.DEN_YMD;
                txtDenYmd.Modified = false;
                string sime = "";
                // Closing date from today's date and the supplier's closing type; the result
                // string goes to txtSimeYmd.
                FK01.FK01_CalcSimeYmd(txtDenYmd.Text, ref m_Sirsk.SIME_TYPE, ref m_SimeYmdChkArgs.SIME_YMD, ref m_SimeYmdChkArgs.KET_MD, ref sime);
                txtSimeYmd.Text = sime;
                txtSimeYmd.Modified = false;
                txtTanCd.Text = FK01.gstrInpMan;
                txtTanCd.Modified = false;
                // 0 means the login person was found, and its global record is copied so the
                // section and business names can be shown and saved.
                if (FK02.FK02_Search_Tanto(FK01.gstrInpMan, false, FK02.FK02Siyokbn.SiyoAll) == 0)
                {
                    m_Tanto = FK02.gusrFK02_Tanto;
                    lblTanRm.Text = Strings.Trim(m_Tanto.TAN_RM);
                    lblJigyouRm.Text = m_Tanto.JIGYOU_RM;
                }
                lblTegataSite.Text = Conversions.ToString(m_Sirsk.TEGATA_SITE) + "日";
                lblTesuuryoFl.Text = m_Sirsk.TESUURYO_FL == FKDef.genmTesuuryoFl.Senpou ? "先方負担" : "当方負担";
                txtTekiCd.Text = ""; txtTekiNm1.Text = ""; txtTekiNm2.Text = "";
                chkDenchoUpload.Visible = FK01.gunyWEB_REPORT_OPTION == FKDef.genmWebReportOption.Ari;
                chkDenchoUpload.Checked = false;
                lblFilePath.Text = "";
                lblFilePath.Tag = "";
                if (SetDenkuCboLst_and_InitDenkuIdx(ref msg) != 0) return;
                if (SetSpdFromList(m_ShaNew.Bd, ref msg, true) != 0) return;
                // 0 is passed as the excluded data number, because the new slip is not stored yet.
                if (GetTougetuSiharaiGak(m_Sirsk.CD, txtDenYmd.Text, ref m_nTougetuSiharai, ref msg, 0) != 0) return;
                if (GetSiharaiYoteiGak(m_Sirsk.SIHSK_CD, txtDenYmd.Text, ref m_nSiharaiYotei, ref msg) != 0) return;
                SetNumericLabelText(lblSiharaiYotei, m_nSiharaiYotei);
                SetNumericLabelText(lblTougetuSiharai, m_nTougetuSiharai);
                RefreshTotal(-1);
                SubChangeMode(MyMode.Add_2);
                done = true;
            }
            catch (Exception ex)
            {
                msg = ex.Message;
            }
            finally
            {
                Enabled = true;
                // On success the amount editor opens on the first row. On failure focus goes to
                // the control that ErrCheck_Add_1 named, if it is enabled.
                if (done) { spd1.Focus(); ShowEditor(0, (int)SPD_D81_Meisai.ShiharaiKingaku); }
                else if (focus != null && focus.Enabled) focus.Focus();
                if (msg != "") MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }

        /// <summary>仕入先を読む（口座の種別は口座マスタから）。0 / 15 なし / -255</summary>
        private int GetSirskStruct(string PI_SirskCd, MstDef.defFindSiyoKbn PI_SiyoKbn)
        {
            string msg = "";
            var cls = new CLS_M42_Sirsk(ref FK01.gcnnMain);
            // Returns the class result unchanged (0 found, 15 per the summary above). On any
            // non-zero result m_Sirsk and the closing arguments are left as they were.
            int r = cls.GetOneSirsk(Strings.Trim(PI_SirskCd), ref msg, ref PI_SiyoKbn);
            if (r != 0) return r;
            CLS_M42_Sirsk.gtypSirsk d = cls.myData;
            m_Sirsk.Initialize();
            m_Sirsk.CD = d.CD ?? ""; m_Sirsk.NM1 = d.NM1 ?? ""; m_Sirsk.NM2 = d.NM2 ?? "";
            // A blank payee code, even all spaces, means the supplier pays itself. For example
            // SIHSK_CD "   " gives SIHSK_CD = CD.
            m_Sirsk.SIHSK_CD = string.IsNullOrEmpty(Strings.Trim(d.SIHSK_CD)) ? m_Sirsk.CD : d.SIHSK_CD;
            m_Sirsk.SIYO_KBN = d.SIYO_KBN; m_Sirsk.GENKAKE_FL = d.GENKAKE_FL; m_Sirsk.SIME_TYPE = d.SIME_TYPE;
            m_Sirsk.TESUURYO_FL = d.TESUURYO_FL; m_Sirsk.TEGATA_SITE = d.TEGATA_SITE;
            m_Sirsk.KOZA_CD = d.KOZA_CD ?? ""; m_Sirsk.KOZA_NM = d.KOZA_NM ?? "";
            m_Sirsk.SOUSAI_TOKSK_CD = d.SOUSAI_TOKSK_CD ?? ""; m_Sirsk.SOUSAI_TOKSK_RM = d.SOUSAI_TOKSK_RM ?? "";
            // The account kind comes from the account master list. If the code isn't in m_Koza,
            // KOZA_SYU keeps the Futu default from Initialize.
            int k = FK07.FK07_GetKozaIdx(ref m_Koza, m_Sirsk.KOZA_CD, 0);
            if (k >= 0) m_Sirsk.KOZA_SYU = m_Koza[k].KOZA_SYU;
            m_SimeYmdChkArgs.Initialize();
            m_SimeYmdChkArgs.SIME_TYPE = d.SIME_TYPE;
            // Only the first closing day comes from the master, as two digits (5 gives "05");
            // entries 2 and 3 are fixed at "00".
            m_SimeYmdChkArgs.SIME_YMD[1] = Strings.Format(d.SIME_YMD1, "00");
            m_SimeYmdChkArgs.SIME_YMD[2] = "00";
            m_SimeYmdChkArgs.SIME_YMD[3] = "00";
            m_SimeYmdChkArgs.KET_MD[0] = Strings.Trim(d.CHUKET_MD);
            m_SimeYmdChkArgs.KET_MD[1] = Strings.Trim(d.HONKET_MD);
            return 0;
        }

        /// <summary>
        /// 入金同時支払相殺の確認: 仕入先（15: ない）と元の入金を読み、支払を入金の日付・担当者で、
        /// 相殺の明細（318、入金の相殺 718 の金額）1 行で用意する。
        /// </summary>
        private int ErrCheck_DoujiSousai_1(int PI_NykDataNo, string PI_SirskCd, ref string PO_ErrMsg)
        {
            PO_ErrMsg = "";
            // A supplier read failure returns its code (15 when not found) before anything else is
            // set.
            int r = GetSirskStruct(PI_SirskCd, MstDef.defFindSiyoKbn.All);
            if (r != 0) return r;
            txtSirskCd.Text = m_Sirsk.CD;
            lblSirskNm.Text = Strings.Trim(m_Sirsk.NM1) + " " + Strings.Trim(m_Sirsk.NM2);
            var nyk = new CLS_D71_Nyk.gtypNykHd();
            // Any failure to read the receipt is returned as -255. A default message naming the
            // data number is used when the class gave none.
            if (new CLS_D71_Nyk(ref FK01.gcnnMain).GetOneDenpyo(PI_NykDataNo, ref nyk, ref PO_ErrMsg) != 0)
            {
                if (PO_ErrMsg == "") PO_ErrMsg = "入金データ（データNo＝ " + PI_NykDataNo + "）を読めませんでした。";
                return -255;
            }
            // Adds up every 718 line of the receipt; for example 30,000 and 20,000 give 50,000. A
            // receipt with no lines gives 0.
            decimal kin = 0;
            if (nyk.Bd != null)
                foreach (var bd in nyk.Bd)
                    if (Strings.Trim(bd.DENKU_CD) == "718") kin += bd.KIN;
            m_DoujiSousai[0].NYK_DATA_NO = PI_NykDataNo;
            m_DoujiSousai[0].SIRSK_CD = m_Sirsk.CD;
            m_DoujiSousai[0].SOUSAI_KIN = kin;
            m_ShaNew.KAISYA_CD = FK01.gstrKaiCd;
            // The payment is dated and credited the same as the receipt it offsets.
            m_ShaNew.DEN_YMD = nyk.DEN_YMD;
            m_ShaNew.SIRSK_CD = m_Sirsk.CD;
            m_ShaNew.SIHSK_CD = m_Sirsk.SIHSK_CD;
            m_ShaNew.TAN_CD = nyk.TAN_CD ?? "";
            m_ShaNew.TAN_RM = nyk.TAN_RM ?? "";
            m_ShaNew.BUKA_CD = nyk.BUKA_CD ?? "";
            m_ShaNew.JIGYOU_CD = nyk.JIGYOU_CD ?? "";
            m_ShaNew.JIGYOU_RM = "";
            string msg = "";
            // The offset line is added only when the kind list loads. Otherwise 0 is still
            // returned with no lines, and msg is dropped.
            if (SetDenkuCboLst_and_InitDenkuIdx(ref msg) == 0)
            {
                var line = new CLS_D81_Sha.gtypShaBd();
                line.Initialize();
                line.LINE_NO = 1;
                line.DENKU_CD = "318";
                int k = FK07.FK07_GetDenkuIdx(ref m_Denku, "318");
                // The kind name stays blank if 318 is missing from m_Denku.
                line.DENKU_RM = k >= 0 ? m_Denku[k].DENKU_RM : "";
                line.KIN = kin;
                // The offset customer comes from the supplier master; the grid shows it in column
                // 11.
                line.TOKSK_CD = m_Sirsk.SOUSAI_TOKSK_CD;
                line.TOKSK_RM = m_Sirsk.SOUSAI_TOKSK_RM;
                m_ShaNew.Bd.Add(line);
            }
            return 0;
        }
        #endregion

        #region 金額
        /// <summary>当月（伝票日の月）の、この仕入先への支払額（PI_JogaiDataNo の伝票を除く）</summary>
        private int GetTougetuSiharaiGak(string PI_SirskCd, string PI_DenYmd, ref decimal PO_Gak, ref string PO_ErrMsg, int PI_JogaiDataNo)
        {
            PO_ErrMsg = "";
            PO_Gak = 0;
            // Slashes are removed and the first six characters (year and month) kept. The range
            // then runs from day "01" to day "31" of that month, as string comparison on DEN_YMD.
            string ym = Strings.Left(Strings.Replace(PI_DenYmd, "/", ""), 6);
            var ds = new DataSet();
            var r = FK01.gcnnMain.ExecuteAdapter("SELECT ISNULL(SUM(BD.KIN), 0) AS KIN FROM D81_SHA_HD AS HD INNER JOIN D82_SHA_BD AS BD ON BD.KAISYA_CD = HD.KAISYA_CD AND BD.DATA_NO = HD.DATA_NO" +
                " WHERE HD.KAISYA_CD = @p0 AND HD.SIRSK_CD = @p1 AND HD.DEN_YMD >= @p2 AND HD.DEN_YMD <= @p3 AND HD.DATA_NO <> @p4",
                ref ds, "", FK01.gstrKaiCd, Strings.Trim(PI_SirskCd), ym + "01", ym + "31", PI_JogaiDataNo);
            // An Inv result is treated as no payments: 0 is returned with PO_Gak at 0.
            if (r == Com01Def.Com01Err.Inv) return 0;
            if (r != Com01Def.Com01Err.Ok) { PO_ErrMsg = "支払データの読み込みに失敗しました。"; return -255; }
            // ISNULL makes the sum 0 rather than null when no line matches.
            PO_Gak = Conversions.ToDecimal(ds.Tables[0].Rows[0][0]);
            return 0;
        }

        /// <summary>支払予定額: 伝票日までのこの支払先の仕入額（税込）から支払額を引いた残り</summary>
        private int GetSiharaiYoteiGak(string PI_SihskCd, string PI_DenYmd, ref decimal PO_Gak, ref string PO_ErrMsg)
        {
            PO_ErrMsg = "";
            PO_Gak = 0;
            // Both sums run up to and including the slip date. For example, purchases 100,000 plus
            // 10,000 tax and payments 80,000 give 30,000. Payments above purchases give a negative
            // balance.
            string ymd = Strings.Replace(PI_DenYmd, "/", "");
            var ds = new DataSet();
            var r = FK01.gcnnMain.ExecuteAdapter(
                "SELECT (SELECT ISNULL(SUM(BD.KIN + BD.ZEI), 0) FROM D31_SIR_HD AS HD INNER JOIN D32_SIR_BD AS BD ON BD.KAISYA_CD = HD.KAISYA_CD AND BD.DATA_NO = HD.DATA_NO" +
                "  WHERE HD.KAISYA_CD = @p0 AND HD.SIHSK_CD = @p1 AND HD.DEN_YMD <= @p2) -" +
                " (SELECT ISNULL(SUM(BD.KIN), 0) FROM D81_SHA_HD AS HD INNER JOIN D82_SHA_BD AS BD ON BD.KAISYA_CD = HD.KAISYA_CD AND BD.DATA_NO = HD.DATA_NO" +
                "  WHERE HD.KAISYA_CD = @p0 AND HD.SIHSK_CD = @p1 AND HD.DEN_YMD <= @p2) AS ZAN",
                ref ds, "", FK01.gstrKaiCd, Strings.Trim(PI_SihskCd), ymd);
            // As in GetTougetuSiharaiGak, Inv yields 0 with no message.
            if (r == Com01Def.Com01Err.Inv) return 0;
            if (r != Com01Def.Com01Err.Ok) { PO_ErrMsg = "仕入・支払データの読み込みに失敗しました。"; return -255; }
            PO_Gak = Conversions.ToDecimal(ds.Tables[0].Rows[0][0]);
            return 0;
        }

        private static void SetNumericLabelText(Label PI_Label, decimal PI_Value)
        {
            // Thousands separators and no decimals; for example 1234567 shows as "1,234,567".
            PI_Label.Text = Strings.Format(PI_Value, "#,##0");
        }

        private static string GetKozaSyuNm(FKDef.genmKozaSyu PI_KozaSyu)
        {
            // Any kind other than 普通 and 当座 shows blank in the kind column.
            switch (PI_KozaSyu)
            {
                case FKDef.genmKozaSyu.Futu: return "普通";
                case FKDef.genmKozaSyu.Toza: return "当座";
                default: return "";
            }
        }

        /// <summary>口座の一覧（口座コンボと m_Koza、先頭は空）</summary>
        private void SetKozaLst()
        {
            // The blank entry goes first in both the combo and the array, so index 0 means no
            // account and the other indexes match.
            var lst = new List<FK07.gtypFK07Koza>();
            cboEditor_Koza.Items.Clear();
            cboEditor_Koza.AddList("", "");
            lst.Add(new FK07.gtypFK07Koza { KOZA_CD = "", KOZA_NM = "", KOZA_SYU = FKDef.genmKozaSyu.Futu });
            var ds = new DataSet();
            // If the query fails, only the blank entry remains and no message is shown.
            if (FK01.gcnnMain.ExecuteAdapter("SELECT KOZA_CD, KOZA_NM, KOZA_SYU FROM M24_KOZA WHERE KAISYA_CD = @p0 ORDER BY KOZA_CD", ref ds, "", FK01.gstrKaiCd) == Com01Def.Com01Err.Ok)
            {
                foreach (DataRow r in ds.Tables[0].Rows)
                {
                    // KOZA_SYU is stored as an integer and cast to the enum.
                    var k = new FK07.gtypFK07Koza { KOZA_CD = Strings.Trim(Conversions.ToString(r["KOZA_CD"])), KOZA_NM = Strings.Trim(Conversions.ToString(r["KOZA_NM"])), KOZA_SYU = (FKDef.genmKozaSyu)Conversions.ToInteger(r["KOZA_SYU"]) };
                    lst.Add(k);
                    cboEditor_Koza.AddList(k.KOZA_NM, k.KOZA_CD);
                }
            }
            m_Koza = lst.ToArray();
        }
        #endregion

        #region モード
        private void SubChangeMode(MyMode PI_Mode)
        {
            m_Mode = PI_Mode;
            // key: a stage waiting for the slip number or supplier. input: the header and lines
            // can be edited.
            bool key = PI_Mode == MyMode.Add_1 || PI_Mode == MyMode.Edit_1 || PI_Mode == MyMode.Delete_1;
            bool input = PI_Mode == MyMode.Add_2 || PI_Mode == MyMode.Edit_2 || PI_Mode == MyMode.DoujiSousai;
            pnlKey.Enabled = key;
            // The slip number is closed only in Add_1 with automatic numbering.
            txtDenNo.Enabled = PI_Mode != MyMode.Add_1 || m_Saiban.SAIBANHOU == FKDef.genmSaibanHou.Nyuryoku;
            txtSirskCd.Enabled = PI_Mode == MyMode.Add_1;
            pnlHd.Enabled = input;
            // The grid stays enabled for Delete_2 so the lines can be looked at before F5.
            spd1.Enabled = input || PI_Mode == MyMode.Delete_2;
            // Leaving input drops the open editor and all rows, so no old lines show under a new
            // key.
            if (key || PI_Mode == MyMode.InitErr)
            {
                HideEditor(false);
                spd1_Main.RowCount = 0;
            }
            switch (PI_Mode)
            {
                case MyMode.Add_1: case MyMode.Add_2: lblMode.Text = "新規"; break;
                case MyMode.Edit_1: case MyMode.Edit_2: lblMode.Text = "修正"; break;
                case MyMode.Delete_1: case MyMode.Delete_2: lblMode.Text = "削除"; break;
                case MyMode.DoujiSousai: lblMode.Text = "相殺"; break;
                default: lblMode.Text = ""; break;
            }
            // 更新: 削除の確認と相殺はすぐ、新規・修正は入力が変わってから（ChangeKosinBtnStateToCanUse）
            SyoriBtnChg(SyoriBtnIdxCom.F5, PI_Mode == MyMode.Delete_2 || PI_Mode == MyMode.DoujiSousai ? SyoriBtnState.CanUse : SyoriBtnState.OutOfUse);
            // F6 is unusable in key stages, in offset input (which F7 can't leave either) and
            // after a numbering failure.
            SyoriBtnChg(SyoriBtnIdxCom.F6, key || PI_Mode == MyMode.DoujiSousai || PI_Mode == MyMode.InitErr ? SyoriBtnState.OutOfUse : SyoriBtnState.CanUse);
            // The active key stage's own button is marked InUse. The other two stay usable while a
            // key is being entered.
            SyoriBtnChg(SyoriBtnIdxCom.F7, PI_Mode == MyMode.Add_1 ? SyoriBtnState.InUse : key ? SyoriBtnState.CanUse : SyoriBtnState.OutOfUse);
            SyoriBtnChg(SyoriBtnIdxCom.F8, PI_Mode == MyMode.Edit_1 ? SyoriBtnState.InUse : key ? SyoriBtnState.CanUse : SyoriBtnState.OutOfUse);
            SyoriBtnChg(SyoriBtnIdxCom.F9, PI_Mode == MyMode.Delete_1 ? SyoriBtnState.InUse : key ? SyoriBtnState.CanUse : SyoriBtnState.OutOfUse);
            SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse);
            SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse);
        }

        /// <summary>ヘッダの入力が変わった（入力のときだけ）</summary>
        private void Hd_Changed(object sender, EventArgs e)
        {
            // Guarded by pnlHd.Enabled, so texts set by code before SubChangeMode opens the header
            // do not make F5 usable.
            if (pnlHd.Enabled) ChangeKosinBtnStateToCanUse();
        }

        /// <summary>入力が変わった: 更新ボタンを押せる状態に</summary>
        private void ChangeKosinBtnStateToCanUse()
        {
            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse);
        }

        private void SetChildCtrlEnabled(ref Control PI_Container, bool PI_ChildEnabled)
        {
            // Only direct children are changed; nested containers keep their children's states.
            foreach (Control c in PI_Container.Controls) c.Enabled = PI_ChildEnabled;
        }

        private void InitChildCtrlModified(Control[] PI_Container)
        {
            // Clears Modified only on direct children that are TextBox.
            foreach (Control p in PI_Container)
                foreach (Control c in p.Controls)
                    if (c is TextBox) ((TextBox)c).Modified = false;
        }
        #endregion

        #region 明細
        private void InitSpdInfo()
        {
            // 18 fields in one tier: columns 0 to 11 shown, 12 to 17 hidden for the line sequence
            // and codes.
            int n = C_FLD_NM.Length;
            m_SpdInfo.DanSuu = 1;
            m_SpdInfo.FldCnt_All = n;
            m_SpdInfo.FldCnt_Dsp = C_FLD_DSP;
            m_SpdInfo.ColCnt_All = n;
            m_SpdInfo.ColCnt_Dsp = C_FLD_DSP;
            m_SpdInfo.Fld = new SpdComm2.gtypSpdFldInfo[n];
            spd1_Main.ColumnCount = n;
            spd1_Main.RowCount = 0;
            for (int i = 0; i < n; i++)
            {
                m_SpdInfo.Fld[i].Initialize();
                m_SpdInfo.Fld[i].Nm = C_FLD_NM[i];
                m_SpdInfo.Fld[i].Retu = i;
                m_SpdInfo.Fld[i].IsDisp = i < C_FLD_DSP;
                spd1_Main.ColumnHeader.Cells[0, i].Value = C_FLD_NM[i];
                spd1_Main.Columns[i].Width = C_FLD_W[i];
                spd1_Main.Columns[i].Visible = i < C_FLD_DSP;
            }
            string msg = "";
            SpdComm.AddNamedStyle_DateTime(spd1, "styYmd", ref msg);
            // Amount style: no decimals, limited to ±99,999,999,999.
            SpdComm.AddNamedStyle_Currency(spd1, "styKin", 0, -99999999999, 99999999999, true, ref msg);
            // Columns 5 and 6 take dates; columns 8 and 9 take the amount and the fee.
            foreach (int c in new[] { 5, 6 }) spd1_Main.Columns[c].StyleName = "styYmd";
            foreach (int c in new[] { 8, 9 }) spd1_Main.Columns[c].StyleName = "styKin";
        }

        /// <summary>明細を表示する（PI_AddNewRow: 最後に新しい行）</summary>
        private int SetSpdFromList(List<CLS_D81_Sha.gtypShaBd> PI_Bd, ref string PO_ErrMsg, bool PI_AddNewRow)
        {
            PO_ErrMsg = "";
            try
            {
                // The grid is rebuilt from scratch each time, in PI_Bd's order.
                spd1_Main.RowCount = 0;
                foreach (var bd in PI_Bd)
                {
                    int row = spd1_Main.RowCount;
                    // SpdAddNewRow sets the kind and its cell states first; the values follow.
                    SpdAddNewRow(row, bd.DENKU_CD, bd.DENKU_RM);
                    SheetView s = spd1_Main;
                    bool f = false;
                    SpdComm.SetCellValue_Decimal(ref s, row, 8, bd.KIN, ref f);
                    SpdComm.SetCellValue_String(ref s, row, 4, bd.TEG_NO ?? "", ref f);
                    // 振出日 FUR_YMD, 期日 TEG_YMD (手形期日, as the journal link F23 reads it)
                    SpdComm.SetCellValue_Date(ref s, row, 5, bd.FUR_YMD ?? "", ref f);
                    SpdComm.SetCellValue_Date(ref s, row, 6, bd.TEG_YMD ?? "", ref f);
                    SpdComm.SetCellValue_String(ref s, row, 10, bd.BIKOU ?? "", ref f);
                    // The account, tax and customer cells are filled only when the line has that
                    // code. The visible name sits next to the hidden code read back on save.
                    if (!string.IsNullOrEmpty(bd.KOZA_CD))
                    {
                        SpdComm.SetCellValue_String(ref s, row, 16, bd.KOZA_CD, ref f);
                        SpdComm.SetCellValue_String(ref s, row, 3, bd.KOZA_NM ?? "", ref f);
                        SpdComm.SetCellValue_String(ref s, row, 7, GetKozaSyuNm(bd.KOZA_SYU), ref f);
                    }
                    if (!string.IsNullOrEmpty(bd.KAZEI_CD))
                    {
                        SpdComm.SetCellValue_String(ref s, row, 15, bd.KAZEI_CD, ref f);
                        SpdComm.SetCellValue_String(ref s, row, 1, bd.KAZEI_RM ?? "", ref f);
                    }
                    if (!string.IsNullOrEmpty(bd.TOKSK_CD))
                    {
                        SpdComm.SetCellValue_String(ref s, row, 17, bd.TOKSK_CD, ref f);
                        SpdComm.SetCellValue_String(ref s, row, 11, bd.TOKSK_RM ?? "", ref f);
                    }
                    // The hidden sequence links the row to its stored line when SetShaFromScreen
                    // matches rows; an added row has none.
                    SpdComm.SetCellValue_Integer(ref s, row, 12, bd.MEI_SEQ, ref f);
                }
                // The blank row is added only when asked, when row adding is allowed and when a
                // default kind is known.
                if (PI_AddNewRow && m_GamenKyoka.RowAdd && m_nInitDenkuIdx >= 0)
                    SpdAddNewRow(spd1_Main.RowCount, m_Denku[m_nInitDenkuIdx].DENKU_CD, m_Denku[m_nInitDenkuIdx].DENKU_RM);
                SpdReNumber();
                return 0;
            }
            catch (Exception ex)
            {
                // Any exception is turned into -255 with its text.
                PO_ErrMsg = ex.Message;
                return -255;
            }
        }

        /// <summary>
        /// 画面の入力を m_ShaNew に置く。明細: 読んだ行（明細Seq）は更新、金額のある新しい行は追加
        /// （明細Seq は読んだ最大の次から）、画面にない読んだ行は削除。
        /// </summary>
        private void SetShaFromScreen()
        {
            var hd = m_ShaNew;
            hd.KAISYA_CD = FK01.gstrKaiCd;
            hd.DEN_YMD = Strings.Trim(txtDenYmd.Text);
            // Settlement and monthly closing dates are derived from the payment date, not entered.
            FK01.FK01_CalcKessanYmd(hd.DEN_YMD, ref hd.SETL_YMD);
            FK01.FK01_CalcMonSimYmd(hd.DEN_YMD, ref hd.MON_SIMYMD);
            // The typed number is used only for a new or offset slip with manual numbering. Val
            // turns non-numeric text into 0.
            if (m_Mode != MyMode.Edit_2 && m_Saiban.SAIBANHOU == FKDef.genmSaibanHou.Nyuryoku) hd.DEN_NO = Conversions.ToInteger(Conversion.Val(txtDenNo.Text));
            hd.TAN_CD = Strings.Trim(txtTanCd.Text);
            hd.BUKA_CD = m_Tanto.BUKA_CD ?? "";
            hd.JIGYOU_CD = m_Tanto.JIGYOU_CD ?? "";
            hd.SIME_YMD = Com06.Com06_DDto99(txtSimeYmd.Text);
            hd.TEKI_CD = Strings.Trim(txtTekiCd.Text);
            hd.TEKI_NM1 = txtTekiNm1.Text;
            hd.TEKI_NM2 = txtTekiNm2.Text;
            hd.FB_FL = chkFbFl.Checked ? 1 : 0;
            hd.FILE_PATH = lblFilePath.Text;
            hd.INPMAN = FK01.gstrInpMan;
            // In edit, a working copy of the stored lines; each match is removed from it. New and
            // offset slips start empty, so every row counts as added.
            var old = m_Mode == MyMode.Edit_2 ? new List<CLS_D81_Sha.gtypShaBd>(m_ShaOld.Bd) : new List<CLS_D81_Sha.gtypShaBd>();
            // New lines number on from the highest stored sequence; with Max_MEI_SEQ 5, two added
            // rows get 6 and 7.
            int seq = m_Mode == MyMode.Edit_2 ? m_ShaOld.Max_MEI_SEQ : 0;
            hd.Bd = new List<CLS_D81_Sha.gtypShaBd>();
            SheetView s = spd1_Main;
            for (int r = 0; r < spd1_Main.RowCount; r++)
            {
                int meiSeq = SpdComm.GetCellValue_Integer(ref s, r, 12);
                // Rows are matched to stored lines by the hidden sequence in column 12; 0 or a
                // missing sequence means a new row.
                int k = meiSeq > 0 ? old.FindIndex(o => o.MEI_SEQ == meiSeq) : -1;
                CLS_D81_Sha.gtypShaBd bd;
                if (k >= 0)
                {
                    bd = old[k];
                    old.RemoveAt(k);
                    bd.KousinSiji = CLS_D81_Sha.enmKouSiji.Upd;
                }
                else
                {
                    // A new row with amount and fee both 0, such as the trailing blank row, is not
                    // saved. Matched rows are kept even when zero.
                    if (SpdComm.GetCellValue_Decimal(ref s, r, 8) == 0 && SpdComm.GetCellValue_Decimal(ref s, r, 9) == 0) continue;
                    bd = new CLS_D81_Sha.gtypShaBd();
                    bd.Initialize();
                    bd.MEI_SEQ = ++seq;
                    bd.KousinSiji = CLS_D81_Sha.enmKouSiji.Add;
                }
                // Line numbers are renumbered 1, 2, … over the kept rows in screen order.
                bd.LINE_NO = hd.Bd.Count + 1;
                bd.DENKU_CD = SpdComm.GetCellValue_String(ref s, r, 14);
                bd.DENKU_RM = SpdComm.GetCellValue_String(ref s, r, 2);
                bd.KIN = SpdComm.GetCellValue_Decimal(ref s, r, 8);
                bd.KAZEI_CD = SpdComm.GetCellValue_String(ref s, r, 15);
                bd.TEG_NO = SpdComm.GetCellValue_String(ref s, r, 4);
                bd.FUR_YMD = SpdComm.GetCellValue_Date(ref s, r, 5);
                bd.TEG_YMD = SpdComm.GetCellValue_Date(ref s, r, 6);
                bd.KOZA_CD = SpdComm.GetCellValue_String(ref s, r, 16);
                bd.BIKOU = SpdComm.GetCellValue_String(ref s, r, 10);
                bd.TOKSK_CD = SpdComm.GetCellValue_String(ref s, r, 17);
                bd.INPMAN = FK01.gstrInpMan;
                hd.Bd.Add(bd);
            }
            // Stored lines no longer on the screen are appended last and marked for delete.
            foreach (var o in old)
            {
                var d = o;
                d.KousinSiji = CLS_D81_Sha.enmKouSiji.Del;
                hd.Bd.Add(d);
            }
            m_ShaNew = hd;
        }

        /// <summary>行 PI_Row に伝区 PI_DenkuCd の新しい行を入れる</summary>
        private void SpdAddNewRow(int PI_Row, string PI_DenkuCd, string PI_DenkuRm)
        {
            // Inserts at PI_Row and pushes later rows down. Callers renumber afterwards with
            // SpdReNumber.
            spd1_Main.AddRows(PI_Row, 1);
            SheetView s = spd1_Main;
            bool f = false;
            // Column 14 holds the kind code read on save and by SpdSetCellState_OneLine; column 2
            // shows the name.
            SpdComm.SetCellValue_String(ref s, PI_Row, 14, PI_DenkuCd, ref f);
            SpdComm.SetCellValue_String(ref s, PI_Row, 2, PI_DenkuRm, ref f);
            SpdInput_On_Denku(PI_Row, false);
        }

        /// <summary>行番号を振り直す</summary>
        private void SpdReNumber()
        {
            // Row numbers go both in the row header and in column 0.
            for (int r = 0; r < spd1_Main.RowCount; r++)
            {
                spd1_Main.RowHeader.Cells[r, 0].Value = r + 1;
                spd1_Main.Cells[r, 0].Value = r + 1;
            }
        }

        /// <summary>伝区で入力できるセルを決める: 口座は振込・手数料・小切手・手形、手形番号と日付は手形、相殺得意先は相殺</summary>
        private void SpdSetCellState_OneLine(int PI_Row, bool PI_Dummy)
        {
            SheetView s = spd1_Main;
            // Editability follows the hidden kind code in column 14, so it must be set before this
            // runs.
            string denku = SpdComm.GetCellValue_String(ref s, PI_Row, 14);
            // For example, kind 314 opens the account, note number and both date columns but not
            // the fee. Kind 310 opens the account and the fee.
            bool koza = Array.IndexOf(new[] { "310", "311", "313", "314", "380", "381", "383", "384" }, denku) >= 0;
            bool tegata = denku == "314" || denku == "384";
            for (int c = 0; c < C_FLD_DSP; c++)
            {
                bool can;
                switch (c)
                {
                    // Kind, amount and remarks are always editable; every column not listed stays
                    // closed.
                    case 2: case 8: case 10: can = true; break;
                    case 3: can = koza; break;
                    case 4: case 5: case 6: can = tegata; break;
                    case 9: can = denku == "310" || denku == "380"; break;
                    case 11: can = denku == "318"; break;
                    default: can = false; break;
                }
                SpdComm.SetCellState_Editable(ref s, PI_Row, c, can);
            }
        }

        /// <summary>先方負担の振込: 振込の行の下に手数料（311）の行を足す（まだないとき）</summary>
        private void SpdAutoAdd_TesuuryoMeisai(int PI_Row)
        {
            SheetView s = spd1_Main;
            // Does nothing when the next row is already a 311 line, so repeated calls add just one
            // fee row.
            if (PI_Row + 1 < spd1_Main.RowCount && SpdComm.GetCellValue_String(ref s, PI_Row + 1, 14) == "311") return;
            int k = FK07.FK07_GetDenkuIdx(ref m_Denku, "311");
            // No fee row is added if 311 is not in the kind list.
            if (k < 0) return;
            SpdAddNewRow(PI_Row + 1, "311", m_Denku[k].DENKU_RM);
            bool f = false;
            // The fee row takes the account code and name of the row above it.
            SpdComm.SetCellValue_String(ref s, PI_Row + 1, 16, SpdComm.GetCellValue_String(ref s, PI_Row, 16), ref f);
            SpdComm.SetCellValue_String(ref s, PI_Row + 1, 3, SpdComm.GetCellValue_String(ref s, PI_Row, 3), ref f);
            SpdReNumber();
        }

        /// <summary>金額の計（PI_Row: 変わった行、-1 は全行）</summary>
        private void RefreshTotal(int PI_Row)
        {
            // Sums every row each time.
            m_BdTotal.Initialize();
            SheetView s = spd1_Main;
            for (int r = 0; r < spd1_Main.RowCount; r++)
            {
                decimal kin = SpdComm.GetCellValue_Decimal(ref s, r, 8);
                decimal fee = SpdComm.GetCellValue_Decimal(ref s, r, 9);
                if (kin == 0 && fee == 0) continue;
                m_BdTotal.LineCnt++;
                m_BdTotal.Kin += kin;
                m_BdTotal.Tesuuryo += fee;
            }
            // The total shows amount plus fee; for example 100,000 and 660 give 100,660.
            SetNumericLabelText(lblTotalKin, m_BdTotal.Kin + m_BdTotal.Tesuuryo);
        }

        /// <summary>セルに合うエディタを出す</summary>
        private void ShowEditor(int PI_Row, int PI_Col)
        {
            m_curRow = PI_Row;
            m_curCol = PI_Col;
            m_curEditor = null;
            // Out-of-range cells, including an empty grid, leave no editor shown.
            if (PI_Row < 0 || PI_Col < 0 || PI_Row >= spd1_Main.RowCount) return;
            spd1_Main.SetActiveCell(PI_Row, PI_Col);
            SetEditor();
            // SetEditor picks the editor for the cell; if none fits, the cell is shown without
            // one.
            if (m_curEditor == null) return;
            // The value is loaded before the editor is sized and shown, so it opens with the
            // cell's content.
            EditorUpdateFromCell();
            ResizeEditor();
            m_curEditor.Show();
            m_curEditor.BringToFront();
            m_curEditor.Focus();
        }

        /// <summary>エディタの Enter / 矢印: 値を置いて次のセルへ</summary>
        private void Editor_KeyDown(object sender, KeyEventArgs e)
        {
            // Only Enter, Up and Down move between cells; other keys stay with the editor.
            if (e.Control || e.Alt) return;
            SpdComm2.SearchDirection dir;
            switch (e.KeyCode)
            {
                case Keys.Return: dir = SpdComm2.SearchDirection.NextEditableNoSkip; break;
                case Keys.Up: dir = SpdComm2.SearchDirection.Up; break;
                case Keys.Down: dir = SpdComm2.SearchDirection.Down; break;
                default: return;
            }
            // While a dropdown is open, the keys belong to the list.
            if (CtlDef.GetCustomControlIsDroppedDown(sender)) return;
            e.Handled = true;
            e.SuppressKeyPress = true;
            // The cell is taken before HideEditor, since the next cell is searched from it.
            int row = m_curRow, col = m_curCol;
            HideEditor(false);
            int nr = row, nc = col;
            SheetView s = spd1_Main;
            // Enter looks for the next editable cell and the arrows move by row. nr and nc start
            // at the current cell.
            SpdComm2.SearchNextCell(ref m_SpdInfo, ref s, row, col, dir, ref nr, ref nc);
            spd1.Focus();
            ShowEditor(nr, nc);
        }
        #endregion

        #region 画面
        /// <summary>
        /// Built in code by InitializeComponent.
        /// </summary>
        private Panel pnlKey, pnlHd, pnlBd_Total;
        private Label lblMode, lblSirskNm, lblTanRm, lblJigyouRm, lblTegataSite, lblTesuuryoFl, lblFilePath, lblSiharaiYotei, lblTougetuSiharai, lblTotalKin;
        private GcTextBox txtDenNo, txtSirskCd, txtTanCd, txtTekiCd, txtTekiNm1, txtTekiNm2;
        private GcDate txtDenYmd, txtSimeYmd;
        private CheckBox chkFbFl, chkDenchoUpload;
        private Ctl_GcColorNum txtEditorNum;
        private Ctl_GcColorText txtEditorStr_Cd, txtEditorStr_Nm;
        private Ctl_GcColorDate txtEditorYmd;
        private Ctl_GcColorCombo cboEditor_Denku, cboEditor_Koza;
        private FpSpread spd1;
        private SheetView spd1_Main;

        /// <summary>
        /// Lays out from top to bottom the key panel, the header panel (rows at y 2, 32 and 62),
        /// the grid and the totals panel. The hidden floating editors are added to pnl1 ahead of
        /// the panels. It also names the function keys.
        /// </summary>
        private void InitializeComponent()
        {
            SuspendLayout();
            lblFrmTitle.Text = C_GAMEN_NAME;
            Text = "";
            ClientSize = new Size(1260, 820);
            pnl1.Dock = DockStyle.Fill;

            pnlKey = new Panel { Name = "pnlKey", Location = new Point(8, 8), Size = new Size(1240, 34) };
            lblMode = new Label { Name = "lblMode", Location = new Point(4, 5), Size = new Size(60, 24), TextAlign = ContentAlignment.MiddleCenter, BackColor = Color.FromArgb(255, 153, 0), ForeColor = Color.White };
            pnlKey.Controls.Add(lblMode);
            int x = 70;
            txtDenNo = AddText(pnlKey, "txtDenNo", "伝票No", ref x, 5, 90);
            txtSirskCd = AddText(pnlKey, "txtSirskCd", "仕入先", ref x, 5, 100);
            lblSirskNm = AddLabel(pnlKey, "lblSirskNm", ref x, 5, 400);

            pnlHd = new Panel { Name = "pnlHd", Location = new Point(8, 46), Size = new Size(1240, 94) };
            x = 4;
            txtDenYmd = AddDate(pnlHd, "txtDenYmd", "支払日", ref x, 2);
            txtSimeYmd = AddDate(pnlHd, "txtSimeYmd", "締日", ref x, 2);
            txtTanCd = AddText(pnlHd, "txtTanCd", "担当者", ref x, 2, 60);
            lblTanRm = AddLabel(pnlHd, "lblTanRm", ref x, 2, 120);
            lblJigyouRm = AddLabel(pnlHd, "lblJigyouRm", ref x, 2, 120);
            x = 4;
            AddCaption(pnlHd, "手形サイト", ref x, 32);
            lblTegataSite = AddLabel(pnlHd, "lblTegataSite", ref x, 32, 60);
            AddCaption(pnlHd, "振込手数料", ref x, 32);
            lblTesuuryoFl = AddLabel(pnlHd, "lblTesuuryoFl", ref x, 32, 80);
            chkFbFl = new CheckBox { Name = "chkFbFl", Text = "FB作成", Location = new Point(x, 32), Size = new Size(90, 24) };
            chkDenchoUpload = new CheckBox { Name = "chkDenchoUpload", Text = "電帳アップロード", Location = new Point(x + 96, 32), Size = new Size(150, 24), Visible = false };
            pnlHd.Controls.Add(chkFbFl);
            pnlHd.Controls.Add(chkDenchoUpload);
            x += 252;
            lblFilePath = AddLabel(pnlHd, "lblFilePath", ref x, 32, 300);
            x = 4;
            txtTekiCd = AddText(pnlHd, "txtTekiCd", "摘要", ref x, 62, 60);
            txtTekiNm1 = AddText(pnlHd, "txtTekiNm1", "", ref x, 62, 300);
            txtTekiNm2 = AddText(pnlHd, "txtTekiNm2", "", ref x, 62, 300);

            spd1 = new FpSpread { Name = "spd1", Location = new Point(8, 144), Size = new Size(1240, 500) };
            spd1_Main = new SheetView { SheetName = "Sheet1" };
            spd1.Sheets.Add(spd1_Main);
            txtEditorNum = new Ctl_GcColorNum { Name = "txtEditorNum", Visible = false };
            txtEditorStr_Cd = new Ctl_GcColorText { Name = "txtEditorStr_Cd", Visible = false };
            txtEditorStr_Nm = new Ctl_GcColorText { Name = "txtEditorStr_Nm", Visible = false };
            txtEditorYmd = new Ctl_GcColorDate { Name = "txtEditorYmd", Visible = false };
            cboEditor_Denku = new Ctl_GcColorCombo { Name = "cboEditor_Denku", Visible = false, DropDownStyle = ComboBoxStyle.DropDownList };
            cboEditor_Koza = new Ctl_GcColorCombo { Name = "cboEditor_Koza", Visible = false, DropDownStyle = ComboBoxStyle.DropDownList };
            foreach (EditBase b in new EditBase[] { txtEditorStr_Cd, txtEditorStr_Nm, txtEditorNum })
                b.SideButtons.AddRange(new SideButtonBase[] { new DropDownButton { Visible = ButtonVisibility.NotShown } });

            pnlBd_Total = new Panel { Name = "pnlBd_Total", Location = new Point(8, 648), Size = new Size(1240, 28) };
            x = 4;
            AddCaption(pnlBd_Total, "当月支払額", ref x, 2);
            lblTougetuSiharai = AddLabel(pnlBd_Total, "lblTougetuSiharai", ref x, 2, 120);
            AddCaption(pnlBd_Total, "支払予定額", ref x, 2);
            lblSiharaiYotei = AddLabel(pnlBd_Total, "lblSiharaiYotei", ref x, 2, 120);
            AddCaption(pnlBd_Total, "今回支払計", ref x, 2);
            lblTotalKin = AddLabel(pnlBd_Total, "lblTotalKin", ref x, 2, 120);

            pnl1.Controls.AddRange(new Control[] { txtEditorNum, txtEditorStr_Cd, txtEditorStr_Nm, txtEditorYmd, cboEditor_Denku, cboEditor_Koza, pnlKey, pnlHd, spd1, pnlBd_Total });
            btnF5.Text = "更新"; btnF6.Text = "取消"; btnF7.Text = "新規"; btnF8.Text = "修正";
            btnF9.Text = "削除"; btnF10.Text = "複写"; btnF11.Text = ""; btnF12.Text = "終了";
            ResumeLayout(false);
        }

        private static void AddCaption(Control PI_Parent, string PI_Text, ref int x, int y)
        {
            // Offset 4 down to line up with the 24-high boxes on the same row.
            var lbl = new Label { Text = PI_Text, Location = new Point(x, y + 4), AutoSize = true };
            PI_Parent.Controls.Add(lbl);
            // Moves x past the measured caption width plus a 4 pixel gap.
            x += TextRenderer.MeasureText(PI_Text, lbl.Font).Width + 4;
        }

        private static Label AddLabel(Control PI_Parent, string PI_Name, ref int x, int y, int w)
        {
            var lbl = new Label { Name = PI_Name, Location = new Point(x, y + 4), Size = new Size(w, 20) };
            PI_Parent.Controls.Add(lbl);
            // Leaves an 8 pixel gap after the label.
            x += w + 8;
            return lbl;
        }

        private static GcTextBox AddText(Control PI_Parent, string PI_Name, string PI_Label, ref int x, int y, int w)
        {
            // A blank caption places the box straight at x, as for the two remark fields after 摘要.
            if (PI_Label != "") AddCaption(PI_Parent, PI_Label, ref x, y);
            var c = new GcTextBox { Name = PI_Name, Location = new Point(x, y), Size = new Size(w, 24) };
            PI_Parent.Controls.Add(c);
            x += w + 8;
            return c;
        }

        private static GcDate AddDate(Control PI_Parent, string PI_Name, string PI_Label, ref int x, int y)
        {
            AddCaption(PI_Parent, PI_Label, ref x, y);
            var c = new GcDate { Name = PI_Name, Location = new Point(x, y), Size = new Size(110, 24) };
            // Typed as yyyyMMdd and shown as yyyy/MM/dd, which is why the queries strip slashes.
            c.Fields.AddRange("yyyyMMdd");
            c.DisplayFields.AddRange("yyyy/MM/dd");
            PI_Parent.Controls.Add(c);
            // Fixed 110 width plus an 8 pixel gap.
            x += 118;
            return c;
        }
        #endregion
    }
}
