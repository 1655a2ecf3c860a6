// 入出庫入力 (D41): the screen of the fragments' code, in its plainest working form: the controls, the
// members and the helpers that the fragments read (mode change, key checks, grid with its floating
// editors, totals, the save worker), and the keys that start the fragments' jobs (F5 更新, F6 取消,
// F7 新規, F8 修正, F9 削除, F10 複写, F12 終了; Enter / F4 in the key fields).
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;
using FarPoint.Win.Spread;
using GrapeCity.Win.Editors;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace MiteRio
{
    public partial class FRM_D41_001 : FRM_COM01_001
    {
        public const string C_GAMEN_NAME = "入出庫入力";

        #region 型
        /// <summary>画面のモード</summary>
        public enum MyMode
        {
            InitErr = 0,
            Add_1 = 1,
            Edit_1 = 2,
            Delete_1 = 3,
            Add_2 = 4,
            Edit_2 = 5,
            Delete_2 = 6
        }

        /// <summary>
        /// TaskType is chosen in SubF5Syori from the mode (Delete_2 gives DataDelete, Add_2
        /// DataInsert, Edit_2 DataUpdate). SubAfterKousinBtn reads it after a successful save to
        /// decide which key-entry mode the screen goes back to.
        /// </summary>
        private enum bgKousinType { None, DataInsert, DataUpdate, DataDelete }
        /// <summary>
        /// SubAfterKousinBtn branches on this. Ok leaves the input step, Warikomi shows the
        /// interruption message followed by ErrMsg, and any other value shows ErrMsg alone.
        /// </summary>
        private enum bgKousinResult { None, Ok, Warikomi, Err }

        /// <summary>更新処理（バックグラウンド）の受け渡し</summary>
        private struct typBgKousin
        {
            public bgKousinType TaskType;
            public bgKousinResult Result;
            /// <summary>
            /// Server time read at the start of F5, before the worker starts, so every part of one
            /// save carries the same maintenance time.
            /// </summary>
            public string MntYmd;
            public string ErrMsg;
            public string SaiWrnMsg;
            public string DenNoMsg;
            /// <summary>
            /// Called at the start of each F5 so that a result or message left from an earlier save
            /// cannot show up after this one.
            /// </summary>
            public void Initialize()
            {
                TaskType = bgKousinType.None; Result = bgKousinResult.None;
                MntYmd = ""; ErrMsg = ""; SaiWrnMsg = ""; DenNoMsg = "";
            }
        }

        /// <summary>
        /// Its ErrMsg is cleared in the constructor and on each F5. SubAfterKousinBtn appends it
        /// after the save's own message, separated by a blank line.
        /// </summary>
        private struct typBgKick
        {
            public string ErrMsg;
        }

        /// <summary>
        /// DATA_NO is the stock document read for edit or delete, set by the F4 lookup, the
        /// document-number search or the quick-edit parameter. JDATA_NO is the order's data No: 0
        /// when the order No is blank, -1 when no order matched.
        /// </summary>
        private struct typTarget
        {
            public int DATA_NO;
            public int JDATA_NO;
            public void Initialize() { DATA_NO = 0; JDATA_NO = 0; }
        }

        /// <summary>
        /// ResetKjnDate always sets both fields together. They are set to today in the constructor,
        /// to the document's date when one is read for edit, and to the saved date after an insert.
        /// </summary>
        private struct typKjnDate
        {
            /// <summary>伝票日付(新規値) yyyyMMdd</summary>
            public string DefaultDenYmd;
            /// <summary>在庫を見る基準日 yyyyMMdd</summary>
            public string ZaikoKjnYmd;
        }

        /// <summary>
        /// Initialize sets all four to true. They gate value editing, the trailing blank row and
        /// the insert menu, the delete-mark column, and the up/down row moves.
        /// </summary>
        private struct typGamenKyoka
        {
            public bool EditValue;
            public bool RowAdd;
            public bool RowDel;
            public bool RowMov;
            public void Initialize() { EditValue = true; RowAdd = true; RowDel = true; RowMov = true; }
        }

        /// <summary>
        /// Filled only when the permission lookup in the constructor returns 0. Otherwise the three
        /// flags keep the struct default, false.
        /// </summary>
        private struct typKengen
        {
            public bool Add;
            public bool Edit;
            public bool Delete;
        }

        /// <summary>
        /// Set from the staff record whenever a staff code passes validation.
        /// </summary>
        private struct typPreVal
        {
            public string JigyouCd;
        }

        /// <summary>
        /// RefreshTotal rebuilds this from scratch on every call and never adjusts it
        /// incrementally.
        /// </summary>
        private struct typBdTotal
        {
            /// <summary>有効な明細の行数</summary>
            public int LineCnt;
            /// <summary>数量の計</summary>
            public decimal Sur;
            public void Initialize() { LineCnt = 0; Sur = 0; }
        }

        /// <summary>在庫を確かめた倉庫・商品</summary>
        private struct typZaikoChecked
        {
            public string SOUKO_CD;
            public string SOUKO_RM;
            public string HIN_CD;
        }

        /// <summary>
        /// Filled by CalcGenZaiko. JituSur is the projected stock quantity; SaiteiZai and SaidaiZai
        /// come straight from the warehouse-item record.
        /// </summary>
        private struct typGenZaiko
        {
            public decimal JituSur;
            public decimal SaiteiZai;
            public decimal SaidaiZai;
            public void Initialize() { JituSur = 0; SaiteiZai = 0; SaidaiZai = 0; }
        }

        /// <summary>
        /// The sender is passed by reference; RaiseEvent_AfterBgwKousin passes the form itself.
        /// </summary>
        public delegate void AfterBgwKousinEventHandler(ref object sender);
        /// <summary>
        /// The constructor subscribes the form's own FRM_D41_001_AfterBgwKousin handler to this
        /// event.
        /// </summary>
        public event AfterBgwKousinEventHandler AfterBgwKousin;
        #endregion

        /// <summary>明細の項目（m_SpdInfo.Fld の番号、ShowSetumei の順）</summary>
        private static readonly string[] C_FLD_NM = { "削除", "伝区", "商品コード", "品名", "型番・規格", "倉庫", "倉庫名", "数量", "単位", "備考", "チェック" };
        /// <summary>
        /// Each constant must equal the position of its name in C_FLD_NM. For example, FLD_SUR = 7
        /// is "数量" and FLD_CHECK = 10 is "チェック".
        /// </summary>
        private const int FLD_DEL = 0, FLD_DENKU = 1, FLD_HIN = 2, FLD_HINNM = 3, FLD_KIKAKU = 4, FLD_SOUKO = 5, FLD_SOUKORM = 6,
            FLD_SUR = 7, FLD_TANI = 8, FLD_BIKOU = 9, FLD_CHECK = 10;

        #region メンバー
        /// <summary>
        /// Drives the enabling of panels, buttons and grid cells. SubChangeMode sets it together
        /// with all those states.
        /// </summary>
        private MyMode m_Mode;
        /// <summary>
        /// When SAIBANHOU is Nyuryoku, the document No is typed by hand and sent as typed.
        /// Otherwise txtDenNo is disabled in Add_1 and 0 is sent as the No.
        /// </summary>
        private FK01.typSaiban m_Saiban;
        private CLS_D41_Nsk m_clsNsk;
        private CLS_D06_Jyu m_clsJyu;
        /// <summary>
        /// m_NskNew is the working copy that the screen edits and sends. m_NskOld holds the
        /// document as read; SetHdFromScreen checks its rows by MEI_SEQ to tell stored rows from
        /// new ones.
        /// </summary>
        private CLS_D41_Nsk.gtypNskHd m_NskNew;
        private CLS_D41_Nsk.gtypNskHd m_NskOld;
        private typTarget m_Target;
        private typKjnDate m_KjnDate;
        private typGamenKyoka m_GamenKyoka;
        private typKengen m_Kengen;
        private typPreVal m_PreVal;
        private typBdTotal m_BdTotal;
        private typBgKousin m_BgKousin;
        private typBgKick m_BgKick;
        private typZaikoChecked[] m_ZaikoChecked = new typZaikoChecked[1];
        /// <summary>
        /// Starts empty. Every index into it (the default index, the combo index) is range-checked
        /// against its length before use.
        /// </summary>
        private FK07.gtypFK07Denku[] m_Denku = new FK07.gtypFK07Denku[0];
        /// <summary>
        /// -1 means there is no default line type, so new rows get none. In CellUpdateFromEditor, a
        /// type combo still sitting at this index counts as no input on a new row.
        /// </summary>
        private int m_nInitDenkuIdx = -1;
        private int m_nInitSyoriKbnIdx = 1;
        private FK02.gtypSouko_Rec m_NyuSouko;
        private FK02.gtypSouko_Rec m_SyuSouko;
        private FK02.gtypTanto_Rec m_Tanto;
        /// <summary>
        /// Built once by InitSpdInfo: one tier, every field shown, field i in column i.
        /// </summary>
        private SpdComm2.gtypSpdInfo m_SpdInfo;
        /// <summary>
        /// m_curRow and m_curCol hold the cell of the floating editor, -1 for none. m_curEditor is
        /// null whenever no editor is open, and both HideEditor and CellUpdateFromEditor return at
        /// once when it is null.
        /// </summary>
        private int m_curRow = -1;
        private int m_curCol = -1;
        private Control m_curEditor;
        /// <summary>
        /// True when the document was picked with the F4 lookup, false when a No was typed and
        /// Enter pressed.
        /// </summary>
        private bool m_bAutoDenpyoBox;
        #endregion

        /// <summary>
        /// The order matters. Controls are built first, because the handler loops below walk the
        /// controls that InitializeComponent creates.
        /// </summary>
        public FRM_D41_001()
        {
            InitializeComponent();
            // Both data classes get the same main connection, passed by reference.
            m_clsNsk = new CLS_D41_Nsk(ref FK01.gcnnMain);
            m_clsJyu = new CLS_D06_Jyu(ref FK01.gcnnMain);
            m_NskNew.Initialize();
            m_NskOld.Initialize();
            m_Target.Initialize();
            m_NyuSouko.Initialize();
            m_SyuSouko.Initialize();
            m_GamenKyoka.Initialize();
            m_BdTotal.Initialize();
            m_BgKousin.Initialize();
            m_BgKick.ErrMsg = "";
            m_PreVal.JigyouCd = "";
            ResetKjnDate(DateTime.Today.ToString("yyyyMMdd"));
            int kyoka = 0;
            string err = "";
            // A return of 0 means the lookup succeeded. Only then are the add, edit and delete
            // permissions decoded from the value it returns.
            if (FK01.FK01_GetKengen(MDL_Main.C_PG_ID, FK01.gstrInpMan, ref kyoka, ref err) == 0)
            {
                m_Kengen.Add = FK01.FK01_Kengen_CanAdd(kyoka);
                m_Kengen.Edit = FK01.FK01_Kengen_CanEdit(kyoka);
                m_Kengen.Delete = FK01.FK01_Kengen_CanDelete(kyoka);
            }
            InitSpdInfo();
            AfterBgwKousin += FRM_D41_001_AfterBgwKousin;
            bgwKousin.DoWork += bgwKousin_DoWork;
            bgwKousin.ProgressChanged += bgwKousin_ProgressChanged;
            bgwKousin.RunWorkerCompleted += bgwKousin_RunWorkerCompleted;
            // Each control's Enter shows its help text by control name. The grid panel and the
            // editors inside it are skipped, because ShowEditor shows the help for each cell
            // instead.
            foreach (Control c in AllControls(this))
            {
                if (c == pnlBd_Spd || pnlBd_Spd.Contains(c)) continue;
                c.Enter += (s, e) => ShowSetumei(((Control)s).Name);
            }
            // Enter moves through these key and header fields via Key_KeyDown.
            foreach (Control c in new Control[] { txtDenNo, cboSyoriKbn, txtNyuSoukoCd, txtSyuSoukoCd, txtDenYmd, txtJyuNo, txtTanCd, txtTekiCd, txtTekiNm1, txtTekiNm2 })
                c.KeyDown += Key_KeyDown;
            // txtDenNo has two handlers. Key_KeyDown returns at once for txtDenNo in
            // Edit_1/Delete_1, and txtDenNo_KeyDown returns at once in every other mode, so only
            // one of them acts on a given key.
            txtDenNo.KeyDown += txtDenNo_KeyDown;
            // Each item's Tag holds a header line type code, which decides which warehouse fields
            // show. Index -1 (nothing selected) is ignored.
            cboSyoriKbn.SelectedIndexChanged += (s, e) => { if (cboSyoriKbn.SelectedIndex >= 0) ChangeSoukoVisible(Conversions.ToString(cboSyoriKbn.SelectedItem.Tag)); };
            txtTanCd.Validating += txtTanCd_Validating;
            txtTekiCd.Validating += txtTekiCd_Validating;
            txtJyuNo.Validating += txtJyuNo_Validating;
            // Entering a cell opens its editor with focus. Leaving it commits and hides the editor
            // without pulling focus back to the grid.
            spd1.EnterCell += (s, e) => ShowEditor(e.Row, e.Column, true, false);
            spd1.LeaveCell += (s, e) => HideEditor(false);
            spd1.CellClick += spd1_CellClick;
            // The grid and every floating editor send their keys to the same list-key handler, so
            // grid navigation keys work while an editor has focus.
            spd1.KeyDown += (s, e) => FncItiranKeyDown(s, e);
            foreach (Control ed in new Control[] { txtEditorStr, txtEditorNum, cboEditor_Denku, chkEditor })
                ed.KeyDown += (s, e) => FncItiranKeyDown(s, e);
            mnuRowIns.Click += mnuRowIns_Click;
            mnuRowUp.Click += mnuRowUp_Click;
            mnuRowDown.Click += mnuRowDown_Click;
        }

        /// <summary>
        /// Depth-first and recursive: each control is yielded before its own children, then the
        /// walk moves to its next sibling.
        /// </summary>
        private static IEnumerable<Control> AllControls(Control PI_Parent)
        {
            foreach (Control c in PI_Parent.Controls)
            {
                yield return c;
                foreach (Control cc in AllControls(c)) yield return cc;
            }
        }

        /// <summary>
        /// The quick-edit start needs at least four parameters, with "即時修正" at index 2 and a
        /// numeric data No at index 3. Any other start opens new entry.
        /// </summary>
        protected override void OnLoad(EventArgs e)
        {
            base.OnLoad(e);
            // 在庫の一覧（LZ12）から: "<handle> 即時修正 <データNo>"
            if (FK01.gstrAddParam != null && FK01.gstrAddParam.Length > 3 && FK01.gstrAddParam[2] == "即時修正" && Information.IsNumeric(FK01.gstrAddParam[3]))
                SubModeQuickEdit_2(Conversions.ToInteger(FK01.gstrAddParam[3]));
            else
                SubModeAdd_1();
        }

        #region ファンクションキー
        /// <summary>
        /// Save. It only acts in the three input modes. The checks run in a fixed order, and a
        /// nonzero result from any of them stops the save with its message. Delete skips all checks
        /// and sends the document as read.
        /// </summary>
        protected override void SubF5Syori()
        {
            string strMsg = "";
            Control ctlFocus = null;
            int errRow = -1, errCol = -1;
            if (m_Mode != MyMode.Add_2 && m_Mode != MyMode.Edit_2 && m_Mode != MyMode.Delete_2) return;
            try
            {
                // Commits the open cell editor first so its value is in m_NskNew before the checks
                // and the header build read the rows.
                HideEditor(false);
                // The form stays disabled while the worker runs. SubAfterKousinBtn enables it
                // again once the worker has finished.
                this.Enabled = false;
                m_BgKousin.Initialize();
                m_BgKick.ErrMsg = "";
                m_BgKousin.MntYmd = FK01.gcnnMain.GetSvrTime(false);
                if (m_Mode == MyMode.Delete_2)
                {
                    m_BgKousin.TaskType = bgKousinType.DataDelete;
                }
                else
                {
                    // ErrCheck_2 can return a header control or a grid cell to focus. UpdateBdList
                    // and SetHdFromScreen only return a message.
                    if (ErrCheck_2(ref ctlFocus, ref errRow, ref errCol, ref strMsg) != 0) return;
                    if (UpdateBdList(ref strMsg) != 0) return;
                    if (SetHdFromScreen(ref strMsg) != 0) return;
                    m_BgKousin.TaskType = m_Mode == MyMode.Add_2 ? bgKousinType.DataInsert : bgKousinType.DataUpdate;
                }
                // On success the method returns here. The finally block then sees the worker busy
                // and leaves the form disabled.
                bgwKousin.RunWorkerAsync();
                return;
            }
            catch (Exception ex)
            {
                // Frame 0 is this method, so the message gets the exception text followed by the
                // class and method name.
                StackFrame sf = new StackTrace().GetFrame(0);
                strMsg = ex.Message + "\r\n\r\n" + sf.GetMethod().ReflectedType.ToString() + "\r\n" + sf.GetMethod().Name;
            }
            finally
            {
                // This block only runs the cleanup when no save was started, that is after a
                // failed check or an exception.
                if (!bgwKousin.IsBusy)
                {
                    this.Enabled = true;
                    if (strMsg != "") MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    // A header control that can take focus wins. Otherwise a grid error cell is
                    // focused and its editor reopened.
                    if (ctlFocus != null && ctlFocus.Enabled) ctlFocus.Focus();
                    else if (errRow >= 0 && errCol >= 0) { spd1.Focus(); ShowEditor(errRow, errCol, true, false); }
                }
            }
        }

        protected override void SubF6Syori() { HideEditor(false); SubModeInit(); }
        protected override void SubF7Syori() { SubModeAdd_1(); }
        protected override void SubF8Syori() { SubModeEdit_1(MyMode.Edit_1); }
        protected override void SubF9Syori() { SubModeEdit_1(MyMode.Delete_1); }
        /// <summary>
        /// Copy works only from a document shown in Edit_2/Delete_2, the same modes in which
        /// SubChangeMode enables F10.
        /// </summary>
        protected override void SubF10Syori()
        {
            if (m_Mode != MyMode.Edit_2 && m_Mode != MyMode.Delete_2) return;
            HideEditor(false);
            SubModeCopyAdd_2();
        }
        #endregion

        #region 伝票指定
        /// <summary>Enter は次の項目へ。伝票指定の最後の項目では入力へ進む。</summary>
        private void Key_KeyDown(object sender, KeyEventArgs e)
        {
            // Only a plain Enter, or Shift+Enter to go back, is handled. Ctrl or Alt combinations
            // go through to the control.
            if (e.KeyCode != Keys.Return || e.Control || e.Alt) return;
            if (sender == txtDenNo && (m_Mode == MyMode.Edit_1 || m_Mode == MyMode.Delete_1)) return; // txtDenNo_KeyDown
            // While a drop-down list is open, Enter is left to the list so it can take the choice.
            if (CtlDef.GetCustomControlIsDroppedDown(sender)) return;
            e.Handled = true;
            e.SuppressKeyPress = true;
            Control ctl = (Control)sender;
            // In new entry, forward Enter on the last visible, enabled key field opens the input
            // step. For example, with 入庫処理 (711) only the entry warehouse shows, so Enter on
            // txtNyuSoukoCd starts input.
            if (m_Mode == MyMode.Add_1 && ctl.Parent == pnlKey && !e.Shift && IsLastKeyField(ctl))
            {
                SubModeAdd_2();
                return;
            }
            Com09.SetFocusToNextControl(this, ctl, !e.Shift, ctl.TabStop, true);
        }

        /// <summary>
        /// Scans the four key fields in screen order and keeps the last one that is visible and
        /// enabled. If none qualifies, the result is null and no control matches.
        /// </summary>
        private bool IsLastKeyField(Control PI_Ctl)
        {
            Control last = null;
            foreach (Control c in new Control[] { txtDenNo, cboSyoriKbn, txtNyuSoukoCd, txtSyuSoukoCd })
                if (c.Visible && c.Enabled) last = c;
            return last == PI_Ctl;
        }

        /// <summary>伝票No: Enter で伝票を表示、F4 で入出庫伝票の参照</summary>
        private void txtDenNo_KeyDown(object sender, KeyEventArgs e)
        {
            // The document is only looked up in edit or delete key entry.
            if (m_Mode != MyMode.Edit_1 && m_Mode != MyMode.Delete_1) return;
            switch (e.KeyCode)
            {
                case Keys.Return:
                    e.Handled = true;
                    e.SuppressKeyPress = true;
                    m_bAutoDenpyoBox = false;
                    // A blank No does nothing. Edit_1 goes to Edit_2 and Delete_1 to Delete_2.
                    if (Strings.Trim(txtDenNo.Text) != "") SubModeEdit_2(m_Mode == MyMode.Edit_1 ? MyMode.Edit_2 : MyMode.Delete_2);
                    break;
                case Keys.F4:
                    e.Handled = true;
                    var lst = new List<FK03Nsk.gtypFK03Nsk>();
                    Form owner = this;
                    // A return of 0 with at least one picked row opens the first picked document.
                    // Its data No goes into m_Target and its No into the box.
                    if (FK03Nsk.ShowSansyo(ref owner, ref lst) == 0 && lst.Count > 0)
                    {
                        txtDenNo.Text = Conversions.ToString(lst[0].DEN_NO);
                        // Marked unmodified, so the filled-in No is not treated as a typed change.
                        txtDenNo.Modified = false;
                        m_Target.DATA_NO = lst[0].DATA_NO;
                        m_bAutoDenpyoBox = true;
                        SubModeEdit_2(m_Mode == MyMode.Edit_1 ? MyMode.Edit_2 : MyMode.Delete_2);
                    }
                    break;
            }
        }

        /// <summary>
        /// 新規の伝票指定の確認: 手入力採番の伝票No、処理区分の倉庫（入庫・出庫）が入力されマスタにあること。
        /// </summary>
        private int ErrCheck_Add_1(ref Control PO_FocusCtl, ref string PO_ErrMsg)
        {
            // Returns 0 or -1. The first check that fails sets the control to focus and the
            // message, and stops the remaining checks.
            PO_FocusCtl = null;
            PO_ErrMsg = "";
            if (m_Saiban.SAIBANHOU == FKDef.genmSaibanHou.Nyuryoku && Strings.Trim(txtDenNo.Text) == "")
            {
                PO_FocusCtl = txtDenNo;
                PO_ErrMsg = "伝票Noを入力して下さい。";
                return -1;
            }
            // Index 0 is the blank item added first in InitializeComponent, so any index of 0 or
            // less means no type was chosen.
            if (cboSyoriKbn.SelectedIndex <= 0)
            {
                PO_FocusCtl = cboSyoriKbn;
                PO_ErrMsg = "処理区分を選択して下さい。";
                return -1;
            }
            // Only the warehouse fields shown for the chosen type are checked. A hidden one has
            // its record cleared, so a code typed under another type is not sent.
            if (txtNyuSoukoCd.Visible && CheckSouko(txtNyuSoukoCd, lblNyuSoukoRm, "入庫倉庫", ref m_NyuSouko, ref PO_ErrMsg) != 0)
            {
                PO_FocusCtl = txtNyuSoukoCd;
                return -1;
            }
            if (!txtNyuSoukoCd.Visible) m_NyuSouko.Initialize();
            if (txtSyuSoukoCd.Visible && CheckSouko(txtSyuSoukoCd, lblSyuSoukoRm, "出庫倉庫", ref m_SyuSouko, ref PO_ErrMsg) != 0)
            {
                PO_FocusCtl = txtSyuSoukoCd;
                return -1;
            }
            if (!txtSyuSoukoCd.Visible) m_SyuSouko.Initialize();
            return 0;
        }

        /// <summary>
        /// Clears the record and the name label first, so any failure leaves both empty. The record
        /// and name are only filled from FK02.gusrFK02_Souko after a search returns 0.
        /// </summary>
        private int CheckSouko(Control PI_Txt, Label PI_Lbl, string PI_Nm, ref FK02.gtypSouko_Rec PO_Souko, ref string PO_ErrMsg)
        {
            PO_Souko.Initialize();
            PI_Lbl.Text = "";
            if (Strings.Trim(PI_Txt.Text) == "")
            {
                PO_ErrMsg = PI_Nm + "を入力して下さい。";
                return -1;
            }
            if (FK02.FK02_Search_Souko(PI_Txt.Text, false) != 0)
            {
                PO_ErrMsg = "入力された" + PI_Nm + "コードは存在しません。";
                return -1;
            }
            PO_Souko = FK02.gusrFK02_Souko;
            PI_Lbl.Text = Strings.Trim(PO_Souko.SOUKO_RM);
            return 0;
        }

        /// <summary>
        /// 修正・削除の伝票指定の確認: 伝票No（即時修正ではデータNo）の伝票を読み、m_NskOld / m_NskNew と
        /// 伝票指定の項目（処理区分・倉庫）に置く。
        /// </summary>
        private int ErrCheck_Edit_1(ref Control PO_FocusCtl, ref string PO_ErrMsg, bool PI_ByDataNo)
        {
            PO_FocusCtl = null;
            PO_ErrMsg = "";
            // With PI_ByDataNo the number search is skipped and the data No already in m_Target is
            // used, as in the F4 lookup or quick edit.
            if (!PI_ByDataNo)
            {
                if (Strings.Trim(txtDenNo.Text) == "")
                {
                    PO_FocusCtl = txtDenNo;
                    PO_ErrMsg = "伝票Noを入力して下さい。";
                    return -1;
                }
                var lst = new List<CLS_D41_Nsk.gtypNskHd>();
                m_clsNsk.m_Joken.Initialize();
                // Equal from and to values make the range search an exact match on the typed No.
                m_clsNsk.m_Joken.DenNo_Fr = Strings.Trim(txtDenNo.Text);
                m_clsNsk.m_Joken.DenNo_To = Strings.Trim(txtDenNo.Text);
                int ret = m_clsNsk.GetDenpyoLst(ref lst, ref PO_ErrMsg, true);
                // A result of 15, or a 0 with no rows, is reported as an unknown No. Any other
                // nonzero result keeps the message that the search returned.
                if (ret == 15 || (ret == 0 && lst.Count == 0))
                {
                    PO_FocusCtl = txtDenNo;
                    PO_ErrMsg = "入力された伝票Noは存在しません。";
                    return -1;
                }
                if (ret != 0)
                {
                    PO_FocusCtl = txtDenNo;
                    return -1;
                }
                m_Target.DATA_NO = lst[0].DATA_NO;
            }
            // Reads the whole document by data No into m_NskOld. A 15 result here is also reported
            // as an unknown No.
            int r = m_clsNsk.GetOneDenpyo(m_Target.DATA_NO, ref m_NskOld, ref PO_ErrMsg);
            if (r != 0)
            {
                PO_FocusCtl = txtDenNo;
                if (r == 15) PO_ErrMsg = "入力された伝票Noは存在しません。";
                return -1;
            }
            // Editing starts from m_NskOld.Clone(). m_NskOld stays as read, because
            // SetHdFromScreen compares against its rows.
            m_NskNew = m_NskOld.Clone();
            txtDenNo.Text = Conversions.ToString(m_NskOld.DEN_NO);
            txtDenNo.Modified = false;
            // Selects the combo item whose Tag equals the stored type code. With no match the
            // selection is left as it was.
            for (int i = 0; i < cboSyoriKbn.Items.Count; i++)
                if (Conversions.ToString(cboSyoriKbn.Items[i].Tag) == Strings.Trim(m_NskOld.DENKU_CD)) cboSyoriKbn.SelectedIndex = i;
            ChangeSoukoVisible(Strings.Trim(m_NskOld.DENKU_CD));
            // The warehouse records are rebuilt from the codes and names stored on the header,
            // with no master lookup. Fields other than code, name and business unit are left
            // initialized.
            m_NyuSouko.Initialize();
            m_NyuSouko.SOUKO_CD = m_NskOld.NYUSOUKO_CD;
            m_NyuSouko.SOUKO_RM = m_NskOld.NYUSOUKO_RM;
            m_NyuSouko.JIGYOU_CD = m_NskOld.NYUSOUKO_JIGYOU_CD;
            txtNyuSoukoCd.Text = Strings.Trim(m_NskOld.NYUSOUKO_CD);
            lblNyuSoukoRm.Text = Strings.Trim(m_NskOld.NYUSOUKO_RM);
            m_SyuSouko.Initialize();
            m_SyuSouko.SOUKO_CD = m_NskOld.SYUSOUKO_CD;
            m_SyuSouko.SOUKO_RM = m_NskOld.SYUSOUKO_RM;
            m_SyuSouko.JIGYOU_CD = m_NskOld.SYUSOUKO_JIGYOU_CD;
            txtSyuSoukoCd.Text = Strings.Trim(m_NskOld.SYUSOUKO_CD);
            lblSyuSoukoRm.Text = Strings.Trim(m_NskOld.SYUSOUKO_RM);
            // Default and stock base dates follow the document's own date instead of today.
            ResetKjnDate(m_NskOld.DEN_YMD);
            return 0;
        }

        /// <summary>処理区分（伝区）で入庫倉庫・出庫倉庫を出す: 711 入庫, 712 出庫・713 棚卸は出庫倉庫, 710 移動は両方</summary>
        private void ChangeSoukoVisible(string PI_HdDenkuCd)
        {
            // Other codes show neither field. For example, 714 (在庫振替) or a blank code hides both
            // warehouse fields, and 710 shows both.
            bool nyu = PI_HdDenkuCd == "711" || PI_HdDenkuCd == "710";
            bool syu = PI_HdDenkuCd == "712" || PI_HdDenkuCd == "710" || PI_HdDenkuCd == "713";
            lblNyuSouko_Title.Visible = txtNyuSoukoCd.Visible = lblNyuSoukoRm.Visible = nyu;
            lblSyuSouko_Title.Visible = txtSyuSoukoCd.Visible = lblSyuSoukoRm.Visible = syu;
        }

        private void ResetKjnDate(string PI_DenYmd)
        {
            m_KjnDate.DefaultDenYmd = PI_DenYmd;
            m_KjnDate.ZaikoKjnYmd = PI_DenYmd;
        }
        #endregion

        #region ヘッダ
        private void txtTanCd_Validating(object sender, CancelEventArgs e)
        {
            // Runs only when the text has changed. Modified is cleared so leaving the field again
            // does not repeat the lookup.
            if (!txtTanCd.Modified) return;
            txtTanCd.Modified = false;
            lblTanRm.Text = "";
            lblJigyouRm.Text = "";
            // A blank code leaves the name and business-unit labels empty and is accepted.
            if (Strings.Trim(txtTanCd.Text) == "") return;
            if (FK02.FK02_Search_Tanto(txtTanCd.Text, false, FK02.FK02Siyokbn.SiyoAll) != 0)
            {
                MessageBox.Show("入力された担当者コードは存在しません。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                // Cancel keeps focus in the staff field until a known code or a blank is entered.
                e.Cancel = true;
                return;
            }
            // The record kept here supplies BUKA_CD and JIGYOU_CD to the header in
            // SetHdFromScreen.
            m_Tanto = FK02.gusrFK02_Tanto;
            lblTanRm.Text = Strings.Trim(m_Tanto.TAN_RM);
            lblJigyouRm.Text = m_Tanto.JIGYOU_RM;
            m_PreVal.JigyouCd = m_Tanto.JIGYOU_CD;
        }

        private void txtTekiCd_Validating(object sender, CancelEventArgs e)
        {
            // An unchanged or blank code is ignored. An unknown code leaves the two summary names
            // as they were typed, and only a found code overwrites them.
            if (!txtTekiCd.Modified || Strings.Trim(txtTekiCd.Text) == "") return;
            txtTekiCd.Modified = false;
            if (FK02.FK02_Search_Tekiyou(txtTekiCd.Text, false) == 0)
            {
                txtTekiNm1.Text = FK02.gusrFK02_Tekiyou.TEKI_NM1;
                txtTekiNm2.Text = FK02.gusrFK02_Tekiyou.TEKI_NM2;
            }
        }

        /// <summary>受注No: その受注のデータNo（空なら 0）</summary>
        private void txtJyuNo_Validating(object sender, CancelEventArgs e)
        {
            if (!txtJyuNo.Modified) return;
            txtJyuNo.Modified = false;
            // Reset to 0 first, so a blank order No ends up as 0.
            m_Target.JDATA_NO = 0;
            if (Strings.Trim(txtJyuNo.Text) == "") return;
            var lst = new List<CLS_D06_Jyu.gtypJyuHd>();
            string msg = "";
            m_clsJyu.m_Joken.Initialize();
            m_clsJyu.m_Joken.JyuNo_Fr = Strings.Trim(txtJyuNo.Text);
            m_clsJyu.m_Joken.JyuNo_To = Strings.Trim(txtJyuNo.Text);
            // -1: no order has this No (the save's check then reads no order and says so)
            m_Target.JDATA_NO = m_clsJyu.GetDenpyoLst(ref lst, ref msg, true) == 0 && lst.Count > 0 ? lst[0].JDATA_NO : -1;
        }

        /// <summary>画面の入力を更新するヘッダに置く</summary>
        private int SetHdFromScreen(ref string PO_ErrMsg)
        {
            PO_ErrMsg = "";
            m_NskNew.KAISYA_CD = FK01.gstrKaiCd;
            // The date box's value is read directly, with no null check here. It is formatted as
            // yyyyMMdd, as every stored date on this screen is.
            m_NskNew.DEN_YMD = txtDenYmd.Value.Value.ToString("yyyyMMdd");
            // The month-close date is only computed when the settlement date succeeded. A failure
            // in either gives the same out-of-range message.
            int nErr = FK01.FK01_CalcKessanYmd(m_NskNew.DEN_YMD, ref m_NskNew.SETL_YMD);
            if (nErr == 0) nErr = FK01.FK01_CalcMonSimYmd(m_NskNew.DEN_YMD, ref m_NskNew.MON_SIMYMD);
            if (nErr != 0)
            {
                PO_ErrMsg = "登録されている販売年度情報の範囲外の日付です。";
                return -1;
            }
            // Only a new document takes its No, type and warehouses from the key fields. In edit
            // these keep the values that were read.
            if (m_Mode == MyMode.Add_2)
            {
                // Conversion.Val reads the leading number, so "00123" gives 123 and text with no
                // leading digits gives 0.
                m_NskNew.DEN_NO = m_Saiban.SAIBANHOU == FKDef.genmSaibanHou.Nyuryoku ? Conversions.ToInteger(Conversion.Val(txtDenNo.Text)) : 0;
                m_NskNew.DENKU_CD = Conversions.ToString(cboSyoriKbn.SelectedItem.Tag);
                m_NskNew.NYUSOUKO_CD = m_NyuSouko.SOUKO_CD;
                m_NskNew.SYUSOUKO_CD = m_SyuSouko.SOUKO_CD;
                m_NskNew.KousinSiji = CLS_D41_Nsk.enmKouSiji.Add;
            }
            else
            {
                m_NskNew.KousinSiji = CLS_D41_Nsk.enmKouSiji.Upd;
            }
            // The order No is used only when its field is visible. A blank No forces JDATA_NO to 0
            // whatever m_Target holds, so -1 only reaches the header when a No was typed.
            m_NskNew.JYU_NO = txtJyuNo.Visible ? Strings.Trim(txtJyuNo.Text) : "";
            m_NskNew.JDATA_NO = m_NskNew.JYU_NO == "" ? 0 : m_Target.JDATA_NO;
            m_NskNew.TAN_CD = Strings.Trim(txtTanCd.Text);
            // ?? turns a code that is null, because no staff record was loaded, into an empty
            // string.
            m_NskNew.BUKA_CD = m_Tanto.BUKA_CD ?? "";
            m_NskNew.JIGYOU_CD = m_Tanto.JIGYOU_CD ?? "";
            m_NskNew.TEKI_CD = Strings.Trim(txtTekiCd.Text);
            m_NskNew.TEKI_NM1 = txtTekiNm1.Text;
            m_NskNew.TEKI_NM2 = txtTekiNm2.Text;
            m_NskNew.INPMAN = FK01.gstrInpMan;
            // 明細: 新しい行は追加、読んだ行は更新、削除の印の行は削除
            for (int i = 0; i < m_NskNew.Bd.Count; i++)
            {
                CLS_D41_Nsk.gtypNskBd bd = m_NskNew.Bd[i];
                // A row counts as stored only outside Add_2, with CNTER not negative, and with its
                // MEI_SEQ present among the rows as read. A marked row that was never stored
                // becomes Skip instead of Delete.
                bool stored = m_Mode != MyMode.Add_2 && bd.CNTER >= 0 && m_NskOld.Bd.Exists(o => o.MEI_SEQ == bd.MEI_SEQ);
                if (bd.DelChk) bd.KousinSiji = stored ? CLS_D41_Nsk.enmKouSiji.Del : CLS_D41_Nsk.enmKouSiji.Skip;
                else bd.KousinSiji = stored ? CLS_D41_Nsk.enmKouSiji.Upd : CLS_D41_Nsk.enmKouSiji.Add;
                // Rows to add always go with counter 0.
                if (bd.KousinSiji == CLS_D41_Nsk.enmKouSiji.Add) bd.CNTER = 0;
                bd.INPMAN = FK01.gstrInpMan;
                bd.JDATA_NO = m_NskNew.JDATA_NO; bd.JYU_NO = m_NskNew.JYU_NO;
                m_NskNew.Bd[i] = bd;
            }
            // Kept rows are numbered 1, 2, … in list order, and marked rows keep their old
            // LINE_NO. For example, rows A, B (marked), C give A = 1 and C = 2.
            int line = 0;
            for (int i = 0; i < m_NskNew.Bd.Count; i++)
            {
                CLS_D41_Nsk.gtypNskBd bd = m_NskNew.Bd[i];
                if (!bd.DelChk) { bd.LINE_NO = ++line; m_NskNew.Bd[i] = bd; }
            }
            return 0;
        }
        #endregion

        #region モード
        /// <summary>
        /// モードを変える: 伝票指定（_1）は伝票No・処理区分・倉庫だけ、入力（_2）はヘッダと明細が入力できる。
        /// </summary>
        private void SubChangeMode(MyMode PI_Mode)
        {
            m_Mode = PI_Mode;
            // The _1 modes are the key-entry step and the _2 modes the input step. Delete_2
            // enables neither the header panel nor the key panel, so the document is shown
            // read-only.
            bool key = PI_Mode == MyMode.Add_1 || PI_Mode == MyMode.Edit_1 || PI_Mode == MyMode.Delete_1;
            pnlKey.Enabled = key;
            // The No box is off only in new entry with automatic numbering, where the No is
            // assigned at save.
            txtDenNo.Enabled = PI_Mode != MyMode.Add_1 || m_Saiban.SAIBANHOU == FKDef.genmSaibanHou.Nyuryoku;
            cboSyoriKbn.Enabled = PI_Mode == MyMode.Add_1;
            txtNyuSoukoCd.Enabled = PI_Mode == MyMode.Add_1;
            txtSyuSoukoCd.Enabled = PI_Mode == MyMode.Add_1;
            pnlHd.Enabled = PI_Mode == MyMode.Add_2 || PI_Mode == MyMode.Edit_2;
            spd1.Enabled = !key;
            // Back in the key-entry step, the open editor is committed and closed, the grid
            // emptied and the total cleared.
            if (key)
            {
                HideEditor(false);
                spd1_Main.RowCount = 0;
                lblTotalSur.Text = "";
            }
            switch (PI_Mode)
            {
                case MyMode.Add_1: case MyMode.Add_2: lblMode.Text = "新規"; break;
                case MyMode.Edit_1: case MyMode.Edit_2: lblMode.Text = "修正"; break;
                case MyMode.Delete_1: case MyMode.Delete_2: lblMode.Text = "削除"; break;
                default: lblMode.Text = ""; break;
            }
            // F5 and F6 work only in the input step. F7–F9 show InUse for the current key-entry
            // mode, are usable in the other key-entry modes and are off in input. F11 is always
            // off.
            SyoriBtnChg(SyoriBtnIdxCom.F5, key ? SyoriBtnState.OutOfUse : SyoriBtnState.CanUse);
            SyoriBtnChg(SyoriBtnIdxCom.F6, key ? SyoriBtnState.OutOfUse : SyoriBtnState.CanUse);
            SyoriBtnChg(SyoriBtnIdxCom.F7, PI_Mode == MyMode.Add_1 ? SyoriBtnState.InUse : key ? SyoriBtnState.CanUse : SyoriBtnState.OutOfUse);
            SyoriBtnChg(SyoriBtnIdxCom.F8, PI_Mode == MyMode.Edit_1 ? SyoriBtnState.InUse : key ? SyoriBtnState.CanUse : SyoriBtnState.OutOfUse);
            SyoriBtnChg(SyoriBtnIdxCom.F9, PI_Mode == MyMode.Delete_1 ? SyoriBtnState.InUse : key ? SyoriBtnState.CanUse : SyoriBtnState.OutOfUse);
            SyoriBtnChg(SyoriBtnIdxCom.F10, PI_Mode == MyMode.Edit_2 || PI_Mode == MyMode.Delete_2 ? SyoriBtnState.CanUse : SyoriBtnState.OutOfUse);
            SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse);
        }

        /// <summary>
        /// Only the direct children are changed; nested controls keep their own Enabled value.
        /// </summary>
        private void SetChildCtrlEnabled(ref Control PI_Container, bool PI_ChildEnabled)
        {
            foreach (Control c in PI_Container.Controls) c.Enabled = PI_ChildEnabled;
        }

        /// <summary>
        /// Walks every nested control of each container and resets Modified on each one that is a
        /// TextBox, so the Validating handlers see those fields as unchanged.
        /// </summary>
        private void InitChildCtrlModified(params Control[] PI_Container)
        {
            foreach (Control p in PI_Container)
                foreach (Control c in AllControls(p))
                    if (c is TextBox) ((TextBox)c).Modified = false;
        }

        /// <summary>複写: 明細を新しい行にする（明細Seq・カウンタを消す）</summary>
        private int ClearBdList_ForCopyAdd(ref string PO_ErrMsg)
        {
            // Each row becomes a new row to add: sequence, counter, dates and inputter are
            // cleared. Rows that carried a delete mark are included again as live rows.
            PO_ErrMsg = "";
            for (int i = 0; i < m_NskNew.Bd.Count; i++)
            {
                CLS_D41_Nsk.gtypNskBd bd = m_NskNew.Bd[i].Clone();
                bd.MEI_SEQ = 0;
                bd.CNTER = 0;
                bd.DelChk = false;
                bd.TRK_YMD = ""; bd.MNT_YMD = ""; bd.CHG_YMD = ""; bd.INPMAN = "";
                bd.KousinSiji = CLS_D41_Nsk.enmKouSiji.Add;
                m_NskNew.Bd[i] = bd;
            }
            // With the sequence counter reset, the copied rows get fresh sequence numbers from 0.
            // The method always returns 0.
            m_NskNew.Max_MEI_SEQ = 0;
            return 0;
        }

        public void RaiseEvent_AfterBgwKousin()
        {
            object sender = this;
            // Raised only when at least one handler is attached.
            if (AfterBgwKousin != null) AfterBgwKousin(ref sender);
        }

        /// <summary>更新の後: 成功なら伝票指定へ戻り、失敗・割込みはそのメッセージ</summary>
        private void SubAfterKousinBtn()
        {
            // Re-enables the form that SubF5Syori disabled, before any message box or mode change.
            this.Enabled = true;
            string msg = "";
            switch (m_BgKousin.Result)
            {
                case bgKousinResult.Ok:
                    switch (m_BgKousin.TaskType)
                    {
                        case bgKousinType.DataInsert:
                            // After an insert the saved date becomes the default, so the next new
                            // document starts on the same date.
                            ResetKjnDate(m_NskNew.DEN_YMD);
                            SubModeAdd_1();
                            break;
                        case bgKousinType.DataUpdate:
                            SubChangeMode(MyMode.Edit_1);
                            txtDenNo.Focus();
                            break;
                        case bgKousinType.DataDelete:
                            SubChangeMode(MyMode.Delete_1);
                            txtDenNo.Focus();
                            break;
                    }
                    break;
                case bgKousinResult.Warikomi:
                    msg = "他の端末で更新されたため、更新できませんでした。（割込み）" + (m_BgKousin.ErrMsg != "" ? "\r\n\r\n" + m_BgKousin.ErrMsg : "");
                    break;
                default:
                    msg = m_BgKousin.ErrMsg;
                    break;
            }
            // The kick message comes last, after a blank line. For example, a save error "X" and a
            // kick message "Y" show as "X", a blank line, then "Y".
            if (m_BgKick.ErrMsg != "") msg = (msg != "" ? msg + "\r\n\r\n" : "") + m_BgKick.ErrMsg;
            if (msg != "") MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
        }
        #endregion

        #region 在庫
        /// <summary>
        /// 倉庫・商品の最新実在庫（開始残 + この伝票を除く入出庫 + 画面の数量: PI_CalcKbn 0 入庫で加算、1 出庫で減算）
        /// と最低・最大在庫。0 正常、-150 倉庫か商品が空、-255 エラー。
        /// </summary>
        private int CalcGenZaiko(string PI_SoukoCd, string PI_HinCd, string PI_KjnYmd, ref typGenZaiko PO_GenZaiko, ref string PO_ErrMsg, int PI_CalcKbn)
        {
            // Returns 0, -150 when either code is blank after trimming, or -255 on a read failure.
            // A 15 from the warehouse-item read is let through like 0, with m53 as that read left
            // it.
            PO_ErrMsg = "";
            PO_GenZaiko.Initialize();
            PI_SoukoCd = Strings.Trim(PI_SoukoCd);
            PI_HinCd = Strings.Trim(PI_HinCd);
            if (PI_SoukoCd == "" || PI_HinCd == "") return -150;
            var m53 = new FK11.gtypFK11ZaikoM();
            var sum = new FK11.gtypFK11RuikeiSum();
            var youhi = FKDef.genmZaikoYouhi.Need;
            int r = FK11.Read_M53_SOUKO_HIN(PI_SoukoCd, PI_HinCd, ref m53, ref youhi, ref PO_ErrMsg);
            if (r != 0 && r != 15) return -255;
            PO_GenZaiko.SaiteiZai = m53.SAITEI_ZAI;
            PO_GenZaiko.SaidaiZai = m53.SAIDAI_ZAI;
            // In new entry nothing is stored yet, so 0 is passed. Otherwise the document's data No
            // is passed so its stored rows are left out and the screen's rows are counted instead.
            int dataNo = m_Mode == MyMode.Add_2 ? 0 : m_NskOld.DATA_NO;
            if (FK11.GetRuikeiSum(PI_SoukoCd, PI_HinCd, m53.ST_KAZN_YMD, PI_KjnYmd, ref sum, ref PO_ErrMsg, "7", dataNo, true, false) < 0) return -255;
            decimal screen = 0;
            foreach (var bd in m_NskNew.Bd)
                if (!bd.DelChk && Strings.Trim(bd.HIN_CD) == PI_HinCd) screen += bd.SUR;
            // Start balance plus the stored movements plus or minus the screen quantity. For
            // example, a start of 100, stored movements of 20 and a screen total of 30 with
            // PI_CalcKbn 1 give 100 + 20 − 30 = 90.
            PO_GenZaiko.JituSur = m53.ST_KAZN_SUR + sum.SUR + (PI_CalcKbn == 0 ? screen : -screen);
            return 0;
        }
        #endregion

        #region 明細
        private void InitSpdInfo()
        {
            int n = C_FLD_NM.Length;
            // One tier, and every field is both counted and displayed, so field i sits in column
            // i.
            m_SpdInfo.DanSuu = 1;
            m_SpdInfo.FldCnt_All = n;
            m_SpdInfo.FldCnt_Dsp = n;
            m_SpdInfo.ColCnt_All = n;
            m_SpdInfo.ColCnt_Dsp = n;
            m_SpdInfo.Fld = new SpdComm2.gtypSpdFldInfo[n];
            spd1_Main.ColumnCount = n;
            spd1_Main.RowCount = 0;
            // One width per column, in the same order as C_FLD_NM; the array needs the same 11
            // entries.
            int[] width = { 40, 80, 100, 220, 140, 70, 100, 90, 50, 200, 60 };
            for (int i = 0; i < n; i++)
            {
                m_SpdInfo.Fld[i].Initialize();
                m_SpdInfo.Fld[i].Nm = C_FLD_NM[i];
                m_SpdInfo.Fld[i].Retu = i;
                // Delete, warehouse name, unit and check are marked IsSkip.
                m_SpdInfo.Fld[i].IsSkip = i == FLD_DEL || i == FLD_SOUKORM || i == FLD_TANI || i == FLD_CHECK;
                spd1_Main.ColumnHeader.Cells[0, i].Value = C_FLD_NM[i];
                spd1_Main.Columns[i].Width = width[i];
            }
            // Only the delete and check columns are check-box cells. Their values are bools, as
            // ShowEditor expects.
            spd1_Main.Columns[FLD_DEL].CellType = new FarPoint.Win.Spread.CellType.CheckBoxCellType();
            spd1_Main.Columns[FLD_CHECK].CellType = new FarPoint.Win.Spread.CellType.CheckBoxCellType();
        }

        /// <summary>明細の一覧を表示する（入力できるときは最後に新しい行を1行）</summary>
        private int SetSpdFromList(List<CLS_D41_Nsk.gtypNskBd> PI_Bd, ref string PO_ErrMsg)
        {
            PO_ErrMsg = "";
            try
            {
                spd1_Main.RowCount = 0;
                // One extra blank row for typing is added when rows can be added and the mode is
                // not Delete_1. For example, 3 rows give 4 grid rows.
                spd1_Main.RowCount = PI_Bd.Count + (m_GamenKyoka.RowAdd && m_Mode != MyMode.Delete_1 ? 1 : 0);
                // Every row is drawn from m_NskNew.Bd, which all callers pass as PI_Bd.
                for (int i = 0; i < spd1_Main.RowCount; i++) SetSpd_OneLine(i);
                return 0;
            }
            catch (Exception ex)
            {
                PO_ErrMsg = ex.Message;
                // Any exception becomes -255 with its message instead of being thrown on.
                return -255;
            }
        }

        /// <summary>明細 1 行を表示し、入力できるセルを決める</summary>
        private void SetSpd_OneLine(int PI_Row)
        {
            // A row past the list end is the blank entry row. It shows an initialized row, with an
            // empty type and quantity instead of the defaults.
            bool exists = PI_Row < m_NskNew.Bd.Count;
            CLS_D41_Nsk.gtypNskBd bd = exists ? m_NskNew.Bd[PI_Row] : default(CLS_D41_Nsk.gtypNskBd);
            if (!exists) bd.Initialize();
            spd1_Main.RowHeader.Cells[PI_Row, 0].Value = PI_Row + 1;
            spd1_Main.Cells[PI_Row, FLD_DEL].Value = bd.DelChk;
            spd1_Main.Cells[PI_Row, FLD_DENKU].Value = exists ? bd.DENKU_RM : "";
            spd1_Main.Cells[PI_Row, FLD_HIN].Value = bd.HIN_CD;
            spd1_Main.Cells[PI_Row, FLD_HINNM].Value = bd.HIN_NM1;
            spd1_Main.Cells[PI_Row, FLD_KIKAKU].Value = bd.KIKAKU;
            spd1_Main.Cells[PI_Row, FLD_SOUKO].Value = bd.SOUKO_CD;
            spd1_Main.Cells[PI_Row, FLD_SOUKORM].Value = bd.SOUKO_RM;
            spd1_Main.Cells[PI_Row, FLD_SUR].Value = exists ? (object)bd.SUR : null;
            spd1_Main.Cells[PI_Row, FLD_TANI].Value = bd.TANI_NM;
            spd1_Main.Cells[PI_Row, FLD_BIKOU].Value = bd.BIKOU;
            spd1_Main.Cells[PI_Row, FLD_CHECK].Value = bd.CHECK_MK != 0;
            // In Delete_2 nothing is editable. The delete mark only applies to rows that exist.
            // The warehouse is typed per row only at index 4, which is 在庫振替 (714) in the type
            // list. Warehouse name and unit are never editable.
            bool edit = m_GamenKyoka.EditValue && m_Mode != MyMode.Delete_2;
            SheetView sheet = spd1_Main;
            for (int c = 0; c < C_FLD_NM.Length; c++)
            {
                bool can;
                switch (c)
                {
                    case FLD_DEL: can = edit && exists && m_GamenKyoka.RowDel; break;
                    case FLD_SOUKO: can = edit && cboSyoriKbn.SelectedIndex == 4; break;
                    case FLD_SOUKORM: case FLD_TANI: can = false; break;
                    default: can = edit; break;
                }
                SpdComm.SetCellState_Editable(ref sheet, PI_Row, c, can);
            }
        }

        /// <summary>行数と数量の計（PI_Row: 変わった行、-1 は全行）</summary>
        private void RefreshTotal(int PI_Row = -1)
        {
            // PI_Row is not used. Every call recounts all rows, skipping marked ones. For example,
            // quantities 5, 3 (marked) and 2 give 2 rows and a total of 7.
            m_BdTotal.Initialize();
            foreach (var bd in m_NskNew.Bd)
            {
                if (bd.DelChk) continue;
                m_BdTotal.LineCnt++;
                m_BdTotal.Sur += bd.SUR;
            }
            lblTotalSur.Text = "明細 " + m_BdTotal.LineCnt + " 行　数量計 " + Strings.Format(m_BdTotal.Sur, FK01.gstrFmtSurSyosuDisp);
        }

        /// <summary>行 PI_Row の明細（最後の新しい行なら明細を足す）</summary>
        private CLS_D41_Nsk.gtypNskBd GetOrAddBd(int PI_Row)
        {
            // An existing row is returned as is. Otherwise a row is appended, and the caller
            // writes its changes back to the same index.
            if (PI_Row < m_NskNew.Bd.Count) return m_NskNew.Bd[PI_Row];
            var bd = new CLS_D41_Nsk.gtypNskBd();
            bd.Initialize();
            // The new row's line number follows the current count, for example 4 when 3 rows
            // exist.
            bd.LINE_NO = m_NskNew.Bd.Count + 1;
            bd.CNTER = 0;
            if (m_nInitDenkuIdx >= 0 && m_nInitDenkuIdx < m_Denku.Length)
            {
                bd.DENKU_CD = m_Denku[m_nInitDenkuIdx].DENKU_CD;
                bd.DENKU_RM = m_Denku[m_nInitDenkuIdx].DENKU_RM;
            }
            // Outside 在庫振替 the row's warehouse comes from the header: the entry warehouse if it
            // has a code, else the exit warehouse.
            if (cboSyoriKbn.SelectedIndex != 4)
            {
                FK02.gtypSouko_Rec s = Strings.Trim(m_NyuSouko.SOUKO_CD) != "" ? m_NyuSouko : m_SyuSouko;
                bd.SOUKO_CD = s.SOUKO_CD ?? "";
                bd.SOUKO_RM = s.SOUKO_RM ?? "";
            }
            m_NskNew.Bd.Add(bd);
            return bd;
        }

        /// <summary>セルに合うエディタを出す</summary>
        private void ShowEditor(int PI_Row, int PI_Col, bool PI_EditorFocus = true, bool PI_AutoSansyo = false)
        {
            // The cell is recorded even when no editor opens. Row and column menus and moves read
            // these values.
            m_curRow = PI_Row;
            m_curCol = PI_Col;
            m_curEditor = null;
            if (PI_EditorFocus) ShowSetumei("", PI_Row, PI_Col);
            // When the cell is out of range or not editable, the method returns with m_curEditor
            // null, so a later HideEditor does nothing.
            if (PI_Row < 0 || PI_Col < 0 || PI_Row >= spd1_Main.RowCount) return;
            spd1_Main.SetActiveCell(PI_Row, PI_Col);
            SheetView sheet = spd1_Main;
            if (!SpdComm.GetCellState_Editable(ref sheet, PI_Row, PI_Col)) return;
            object v = spd1_Main.Cells[PI_Row, PI_Col].Value;
            switch (PI_Col)
            {
                case FLD_DEL:
                case FLD_CHECK:
                    chkEditor.Checked = v is bool && (bool)v;
                    m_curEditor = chkEditor;
                    break;
                case FLD_DENKU:
                    // An existing row shows its own line type. The blank row shows the default
                    // index, which may be -1, meaning nothing selected.
                    int idx = PI_Row < m_NskNew.Bd.Count ? FK07.FK07_GetDenkuIdx(ref m_Denku, m_NskNew.Bd[PI_Row].DENKU_CD) : m_nInitDenkuIdx;
                    cboEditor_Denku.SelectedIndex = idx;
                    m_curEditor = cboEditor_Denku;
                    break;
                case FLD_SUR:
                    // An empty cell gives a null number instead of 0, so an untouched quantity on
                    // a new row still counts as empty.
                    txtEditorNum.Value = v == null ? (decimal?)null : Conversions.ToDecimal(v);
                    m_curEditor = txtEditorNum;
                    break;
                default:
                    txtEditorStr.Text = Conversions.ToString(v);
                    // Item and warehouse codes allow 20 characters; the other text fields allow
                    // 60.
                    txtEditorStr.MaxLength = PI_Col == FLD_HIN || PI_Col == FLD_SOUKO ? 20 : 60;
                    m_curEditor = txtEditorStr;
                    break;
            }
            m_curEditor.Tag = PI_Col;
            Rectangle r = SpdComm.GetCellRectangle(ref spd1, ref sheet, PI_Row, PI_Col);
            // The editor sits 1 pixel inside the cell and is never smaller than 20 × 16, even for
            // a very narrow or short cell.
            m_curEditor.SetBounds(r.Left + 1, r.Top + 1, Math.Max(20, r.Width - 2), Math.Max(16, r.Height - 2));
            if (m_curEditor is TextBox) ((TextBox)m_curEditor).Modified = false;
            m_curEditor.Show();
            m_curEditor.BringToFront();
            if (PI_EditorFocus) m_curEditor.Focus();
        }

        /// <summary>エディタを閉じる（値はセルと明細へ）</summary>
        private void HideEditor(bool PI_SpdFocus = true)
        {
            // With no open editor there is nothing to commit.
            if (m_curEditor == null) return;
            // The editor's value is written to the row and cell before the editor is hidden.
            CellUpdateFromEditor(null);
            // m_curEditor is checked again before Hide because the commit may show a message box.
            if (m_curEditor != null) m_curEditor.Hide();
            m_curEditor = null;
            if (PI_SpdFocus) spd1.Focus();
        }

        /// <summary>エディタの値を明細とセルへ: 商品・倉庫はマスタを読む</summary>
        private void CellUpdateFromEditor(Control PI_NewFocusCtl)
        {
            // A missing editor or a row below 0 means there is nothing to write.
            if (m_curEditor == null || m_curRow < 0) return;
            int row = m_curRow, col = m_curCol;
            object old = spd1_Main.Cells[row, col].Value;
            string msg = "";
            bool isNewRow = row >= m_NskNew.Bd.Count;
            // 新しい行は何か入れたときだけ明細になる
            if (isNewRow)
            {
                bool empty = (m_curEditor == txtEditorStr && Strings.Trim(txtEditorStr.Text) == "")
                    || (m_curEditor == txtEditorNum && txtEditorNum.Value == null)
                    || (m_curEditor == chkEditor && !chkEditor.Checked)
                    || m_curEditor == cboEditor_Denku && cboEditor_Denku.SelectedIndex == m_nInitDenkuIdx;
                if (empty) return;
            }
            CLS_D41_Nsk.gtypNskBd bd = GetOrAddBd(row);
            switch (col)
            {
                case FLD_DEL: bd.DelChk = chkEditor.Checked; break;
                case FLD_CHECK: bd.CHECK_MK = chkEditor.Checked ? 1 : 0; break;
                case FLD_DENKU:
                    int k = cboEditor_Denku.SelectedIndex;
                    if (k >= 0 && k < m_Denku.Length) { bd.DENKU_CD = m_Denku[k].DENKU_CD; bd.DENKU_RM = m_Denku[k].DENKU_RM; }
                    break;
                case FLD_SUR: bd.SUR = txtEditorNum.Value ?? 0; break;
                case FLD_HINNM: bd.HIN_NM1 = txtEditorStr.Text; break;
                case FLD_KIKAKU: bd.KIKAKU = txtEditorStr.Text; break;
                case FLD_BIKOU: bd.BIKOU = txtEditorStr.Text; break;
                case FLD_HIN:
                    string hin = Strings.Trim(txtEditorStr.Text);
                    // An unchanged code keeps the row's names and other item data. A changed code
                    // first clears every field that depends on the item.
                    if (hin == Strings.Trim(bd.HIN_CD)) break;
                    bd.HIN_CD = hin; bd.HIN_NM1 = ""; bd.KIKAKU = ""; bd.TANI_NM = ""; bd.HIN_SYU_CD = ""; bd.KAZEI_CD = "";
                    bd.Hin_ZAIKO_YOUHI = FKDef.genmZaikoYouhi.NotNeed;
                    if (hin == "") break;
                    // For an unknown code the typed code is kept with blank names, and the message
                    // is shown after the grid has been redrawn.
                    if (FK02.FK02_Search_Hin(hin, false) != 0)
                    {
                        msg = "入力された商品コードは存在しません。";
                        break;
                    }
                    FK02.gtypHin_Rec h = FK02.gusrFK02_Hin;
                    bd.HIN_CD = h.HIN_CD;
                    bd.HIN_NM1 = h.HIN_NM;
                    bd.KIKAKU = h.HIN_NM2;
                    bd.TANI_NM = h.TANI_NM;
                    bd.HIN_SYU_CD = h.HIN_SYU_CD;
                    bd.HIN_SYU_RM = h.HIN_SYU_RM;
                    bd.KAZEI_CD = h.KAZEI_SIRCD;
                    bd.Hin_JIGYOU_CD = h.JIGYOU_CD;
                    bd.Hin_ZAIKO_YOUHI = (FKDef.genmZaikoYouhi)h.ZAIKO_YOUHI;
                    bd.Hin_GENKA_HOU = h.GENKA_HOU;
                    bd.Hin_HGEN_TNK_NUKI = h.HGEN_TNK_NUKI;
                    break;
                case FLD_SOUKO:
                    // Each row's warehouse is checked against the master. An unknown code is kept
                    // with a blank name and gives a message.
                    string souko = Strings.Trim(txtEditorStr.Text);
                    bd.SOUKO_CD = souko; bd.SOUKO_RM = "";
                    if (souko == "") break;
                    if (FK02.FK02_Search_Souko(souko, false) != 0) { msg = "入力された倉庫コードは存在しません。"; break; }
                    bd.SOUKO_RM = Strings.Trim(FK02.gusrFK02_Souko.SOUKO_RM);
                    break;
            }
            m_NskNew.Bd[row] = bd;
            // Filling in the blank row adds a fresh blank row below it, which keeps one entry row
            // at the end.
            if (isNewRow && m_GamenKyoka.RowAdd)
            {
                spd1_Main.RowCount = m_NskNew.Bd.Count + 1;
                SetSpd_OneLine(m_NskNew.Bd.Count);
            }
            SetSpd_OneLine(row);
            RefreshTotal(row);
            // The message is shown last, so the grid and total already show the new state.
            if (msg != "") MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
        }

        private void spd1_CellClick(object sender, CellClickEventArgs e)
        {
            // The row menu only opens for a right click on the row header while values can be
            // edited.
            if (e.RowHeader && e.Button == MouseButtons.Right && m_GamenKyoka.EditValue)
            {
                string msg = "";
                if (ChangeMenuEnabled(e.Row, ref msg) == 0) mnuSpd.Show(spd1, e.X, e.Y);
            }
        }

        /// <summary>行メニュー（挿入・上へ・下へ）の使用可否</summary>
        private int ChangeMenuEnabled(int PI_Row, ref string PO_ErrMsg)
        {
            // Always returns 0. It also sets m_curRow to the clicked row, which the menu handlers
            // use. For example, with 3 rows, "up" is off on row 0, "down" is off on row 2, and all
            // items are off on blank row 3.
            PO_ErrMsg = "";
            m_curRow = PI_Row;
            bool edit = m_Mode == MyMode.Add_2 || m_Mode == MyMode.Edit_2;
            int cnt = m_NskNew.Bd.Count;
            mnuRowIns.Enabled = edit && m_GamenKyoka.RowAdd && PI_Row >= 0 && PI_Row < cnt;
            mnuRowUp.Enabled = edit && m_GamenKyoka.RowMov && PI_Row > 0 && PI_Row < cnt;
            mnuRowDown.Enabled = edit && m_GamenKyoka.RowMov && PI_Row >= 0 && PI_Row < cnt - 1;
            return 0;
        }

        private void mnuRowIns_Click(object sender, EventArgs e)
        {
            // The row is taken before HideEditor, because committing the open cell can add a row.
            int row = m_curRow;
            HideEditor(false);
            var bd = new CLS_D41_Nsk.gtypNskBd();
            bd.Initialize();
            bd.CNTER = 0;
            if (m_nInitDenkuIdx >= 0 && m_nInitDenkuIdx < m_Denku.Length) { bd.DENKU_CD = m_Denku[m_nInitDenkuIdx].DENKU_CD; bd.DENKU_RM = m_Denku[m_nInitDenkuIdx].DENKU_RM; }
            // The blank row, with the default type, goes at the clicked position and pushes that
            // row down. The item code cell of the new row then opens.
            m_NskNew.Bd.Insert(row, bd);
            RedrawRows(row, FLD_HIN);
        }

        private void mnuRowUp_Click(object sender, EventArgs e) { MoveRow(m_curRow, -1); }
        private void mnuRowDown_Click(object sender, EventArgs e) { MoveRow(m_curRow, 1); }

        private void MoveRow(int PI_Row, int PI_Dir)
        {
            // The column is kept so the editor reopens in the same column, defaulting to the item
            // code column.
            int col = m_curCol < 0 ? FLD_HIN : m_curCol;
            HideEditor(false);
            var bd = m_NskNew.Bd[PI_Row];
            // Remove then insert moves the row one place. For example, row 2 moved up ends at
            // index 1, and the editor follows it.
            m_NskNew.Bd.RemoveAt(PI_Row);
            m_NskNew.Bd.Insert(PI_Row + PI_Dir, bd);
            RedrawRows(PI_Row + PI_Dir, col);
        }

        /// <summary>
        /// Redraws the whole grid from the list and recounts, then reopens the editor on the given
        /// cell.
        /// </summary>
        private void RedrawRows(int PI_Row, int PI_Col)
        {
            string msg = "";
            SetSpdFromList(m_NskNew.Bd, ref msg);
            RefreshTotal();
            spd1.Focus();
            ShowEditor(PI_Row, PI_Col, true, false);
        }
        #endregion

        #region 画面
        /// <summary>
        /// These controls are created in code by InitializeComponent, not by a designer file.
        /// </summary>
        private Panel pnlKey, pnlHd, pnlBd_Spd, pnlBd_Total;
        private Label lblSetumei, lblMode, lblNyuSouko_Title, lblSyuSouko_Title, lblNyuSoukoRm, lblSyuSoukoRm, lblJyuNo_Title, lblTanRm, lblJigyouRm, lblTotalSur;
        private GcTextBox txtDenNo, txtNyuSoukoCd, txtSyuSoukoCd, txtJyuNo, txtTanCd, txtTekiCd, txtTekiNm1, txtTekiNm2, txtEditorStr;
        private GcComboBox cboSyoriKbn;
        private GcDate txtDenYmd;
        private GcNumber txtEditorNum;
        private Ctl_GcColorCombo cboEditor_Denku;
        private CheckBox chkEditor;
        private FpSpread spd1;
        private SheetView spd1_Main;
        private ContextMenuStrip mnuSpd;
        private ToolStripMenuItem mnuRowIns, mnuRowUp, mnuRowDown;
        private BackgroundWorker bgwKousin;

        /// <summary>
        /// The type combo's first item is blank with an empty Tag, followed by 711, 712, 710, 714
        /// and 713 at indexes 1–5; the index checks in the grid code rely on this order. The
        /// editors are children of the grid panel, which is why the constructor's help-text loop
        /// skips them.
        /// </summary>
        private void InitializeComponent()
        {
            SuspendLayout();
            lblFrmTitle.Text = C_GAMEN_NAME;
            Text = "";
            ClientSize = new Size(1260, 860);
            pnl1.Dock = DockStyle.Fill;
            bgwKousin = new BackgroundWorker { WorkerReportsProgress = true };

            pnlKey = new Panel { Name = "pnlKey", Location = new Point(8, 8), Size = new Size(1240, 34) };
            lblMode = new Label { Name = "lblMode", Location = new Point(4, 5), Size = new Size(60, 24), TextAlign = ContentAlignment.MiddleCenter, BackColor = Color.FromArgb(255, 153, 0), ForeColor = Color.White };
            pnlKey.Controls.Add(lblMode);
            int x = 70;
            txtDenNo = AddText(pnlKey, "txtDenNo", "伝票No", ref x, 5, 90);
            AddLabel(pnlKey, "処理区分", ref x, 5);
            cboSyoriKbn = new GcComboBox { Name = "cboSyoriKbn", Location = new Point(x, 5), Size = new Size(120, 24) };
            foreach (var kv in new[] { new[] { "", "" }, new[] { "入庫処理", "711" }, new[] { "出庫処理", "712" }, new[] { "倉庫間移動", "710" }, new[] { "在庫振替", "714" }, new[] { "棚卸処理", "713" } })
            {
                var item = new ListItem(new SubItem(kv[0])) { Tag = kv[1] };
                cboSyoriKbn.Items.Add(item);
            }
            pnlKey.Controls.Add(cboSyoriKbn);
            x += 128;
            lblNyuSouko_Title = AddLabel(pnlKey, "入庫倉庫", ref x, 5);
            txtNyuSoukoCd = AddText(pnlKey, "txtNyuSoukoCd", "", ref x, 5, 70);
            lblNyuSoukoRm = new Label { Name = "lblNyuSoukoRm", Location = new Point(x, 9), Size = new Size(150, 20) };
            pnlKey.Controls.Add(lblNyuSoukoRm);
            x += 156;
            lblSyuSouko_Title = AddLabel(pnlKey, "出庫倉庫", ref x, 5);
            txtSyuSoukoCd = AddText(pnlKey, "txtSyuSoukoCd", "", ref x, 5, 70);
            lblSyuSoukoRm = new Label { Name = "lblSyuSoukoRm", Location = new Point(x, 9), Size = new Size(150, 20) };
            pnlKey.Controls.Add(lblSyuSoukoRm);

            pnlHd = new Panel { Name = "pnlHd", Location = new Point(8, 46), Size = new Size(1240, 64) };
            x = 4;
            AddLabel(pnlHd, "入出庫日", ref x, 2);
            txtDenYmd = new GcDate { Name = "txtDenYmd", Location = new Point(x, 2), Size = new Size(110, 24) };
            txtDenYmd.Fields.AddRange("yyyyMMdd");
            txtDenYmd.DisplayFields.AddRange("yyyy/MM/dd");
            pnlHd.Controls.Add(txtDenYmd);
            x += 118;
            lblJyuNo_Title = AddLabel(pnlHd, "受注No", ref x, 2);
            txtJyuNo = AddText(pnlHd, "txtJyuNo", "", ref x, 2, 90);
            txtTanCd = AddText(pnlHd, "txtTanCd", "担当者", ref x, 2, 60);
            lblTanRm = new Label { Name = "lblTanRm", Location = new Point(x, 6), Size = new Size(120, 20) };
            lblJigyouRm = new Label { Name = "lblJigyouRm", Location = new Point(x + 124, 6), Size = new Size(120, 20) };
            pnlHd.Controls.Add(lblTanRm);
            pnlHd.Controls.Add(lblJigyouRm);
            x = 4;
            txtTekiCd = AddText(pnlHd, "txtTekiCd", "摘要", ref x, 32, 60);
            txtTekiNm1 = AddText(pnlHd, "txtTekiNm1", "", ref x, 32, 300);
            txtTekiNm2 = AddText(pnlHd, "txtTekiNm2", "", ref x, 32, 300);

            pnlBd_Spd = new Panel { Name = "pnlBd_Spd", Location = new Point(8, 114), Size = new Size(1240, 590) };
            spd1 = new FpSpread { Name = "spd1", Location = new Point(0, 0), Size = new Size(1240, 590) };
            spd1_Main = new SheetView { SheetName = "Sheet1" };
            spd1.Sheets.Add(spd1_Main);
            txtEditorStr = new GcTextBox { Name = "txtEditorStr", Visible = false };
            txtEditorNum = new GcNumber { Name = "txtEditorNum", Visible = false };
            cboEditor_Denku = new Ctl_GcColorCombo { Name = "cboEditor_Denku", Visible = false };
            chkEditor = new CheckBox { Name = "chkEditor", Visible = false, BackColor = Color.White };
            pnlBd_Spd.Controls.AddRange(new Control[] { txtEditorStr, txtEditorNum, cboEditor_Denku, chkEditor, spd1 });
            mnuSpd = new ContextMenuStrip();
            mnuRowIns = new ToolStripMenuItem("行挿入 (Ctrl+I)");
            mnuRowUp = new ToolStripMenuItem("上へ移動 (Ctrl+U)");
            mnuRowDown = new ToolStripMenuItem("下へ移動 (Ctrl+D)");
            mnuSpd.Items.AddRange(new ToolStripItem[] { mnuRowIns, mnuRowUp, mnuRowDown });

            pnlBd_Total = new Panel { Name = "pnlBd_Total", Location = new Point(8, 708), Size = new Size(1240, 26) };
            lblTotalSur = new Label { Name = "lblTotalSur", Location = new Point(900, 4), Size = new Size(330, 20), TextAlign = ContentAlignment.MiddleRight };
            pnlBd_Total.Controls.Add(lblTotalSur);
            lblSetumei = new Label { Name = "lblSetumei", Location = new Point(8, 738), Size = new Size(1240, 40), BorderStyle = BorderStyle.FixedSingle };

            pnl1.Controls.AddRange(new Control[] { pnlKey, pnlHd, pnlBd_Spd, pnlBd_Total, lblSetumei });
            btnF5.Text = "更新"; btnF6.Text = "取消"; btnF7.Text = "新規"; btnF8.Text = "修正";
            btnF9.Text = "削除"; btnF10.Text = "複写"; btnF11.Text = ""; btnF12.Text = "終了";
            ResumeLayout(false);
        }

        private static Label AddLabel(Control PI_Parent, string PI_Text, ref int x, int y)
        {
            // An empty text makes no label and leaves x unchanged, and null is returned.
            if (PI_Text == "") return null;
            var lbl = new Label { Text = PI_Text, Location = new Point(x, y + 4), AutoSize = true };
            PI_Parent.Controls.Add(lbl);
            // Moves x past the measured text plus a 4-pixel gap, so the next control starts just
            // after the label.
            x += TextRenderer.MeasureText(PI_Text, lbl.Font).Width + 4;
            return lbl;
        }

        /// <summary>
        /// Places the optional label, then the box, then moves x past the box plus 8 pixels. For
        /// example, with x = 70 and a label 40 pixels wide, the box starts at 114 and x ends at 114
        /// + 90 + 8 = 212.
        /// </summary>
        private static GcTextBox AddText(Control PI_Parent, string PI_Name, string PI_Label, ref int x, int y, int w)
        {
            AddLabel(PI_Parent, PI_Label, ref x, y);
            var c = new GcTextBox { Name = PI_Name, Location = new Point(x, y), Size = new Size(w, 24) };
            PI_Parent.Controls.Add(c);
            x += w + 8;
            return c;
        }
        #endregion
    }
}
