// The code-behind of FRM_M29_001 (担当者登録). The first commit holds the designer piece of this form and
// the classes of two of its three masters, common CLS_M20_Jigyou (事業所) and CLS_M29_Tanto (担当者): their
// sheets are joined to them as M21 補助分類登録 (AuxClassificationForm) joins its list to its masters. The
// button picks the master, its sheet lists the rows, F5 writes the added, changed and ticked-for-delete rows
// through the class. The 部課 master (M28) has no class in the first commit: its button does nothing.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;
using FarPoint.Win.Spread;
using FarPoint.Win.Spread.CellType;
using GrapeCity.Win.Editors;

namespace MiteRio
{
    public partial class FRM_M29_001
    {
        /// <summary>
        /// One spread holds three sheets, one for each master. FncShowItiran picks a sheet by
        /// casting enmTaisyo to its index, so Sheet1 is 事業所, Sheet2 部課 and Sheet3 担当者.
        /// </summary>
        internal FarPoint.Win.Spread.FpSpread spdMaster;
        internal FarPoint.Win.Spread.SheetView spdMaster_Sheet1;
        internal FarPoint.Win.Spread.SheetView spdMaster_Sheet2;
        internal FarPoint.Win.Spread.SheetView spdMaster_Sheet3;
        /// <summary>
        /// The txtItiran* boxes and cboItiranCombo are floating editors. ShowEditor lays at most
        /// one of them over the active cell, and HideEditor writes its text back into that cell and
        /// hides it.
        /// </summary>
        internal MiteRio.Ctl_GcColorText txtItiranNm;
        internal MiteRio.Ctl_GcColorText txtItiranRm;
        internal MiteRio.Ctl_GcColorText txtItiranYayoiBmn;
        internal MiteRio.Ctl_GcColorText txtItiranBugyoBmn;
        internal System.Windows.Forms.Label lblSetumei;
        internal System.Windows.Forms.Panel pnl2;
        internal System.Windows.Forms.RadioButton radTaisyo3;
        internal System.Windows.Forms.RadioButton radTaisyo2;
        internal System.Windows.Forms.RadioButton radTaisyo1;
        internal MiteRio.Ctl_GcColorText txtItiranCd;
        internal MiteRio.Ctl_GcCdBox txtItiranMstCd;
        internal System.Windows.Forms.ProgressBar progBar;
        /// <summary>
        /// Runs Kousin off the UI thread. Its completion handler re-enables the form that
        /// SubF5Syori disabled.
        /// </summary>
        internal System.ComponentModel.BackgroundWorker bgWorkerKousin;
        internal MiteRio.Ctl_GcColorCombo cboItiranCombo;
        internal MiteRio.Ani_ProgressRev Ani_ProgressRev1;
        internal MiteRio.Ctl_GcColorCombo cboJigyou;
        /// <summary>
        /// Reads the master's rows off the UI thread. Its completion handler fills the sheet and
        /// re-enables the form that FncShowItiran disabled.
        /// </summary>
        internal System.ComponentModel.BackgroundWorker bgWorkerHyoji;
        internal MiteRio.Ctl_GcColorText txtDummy;
        internal MiteRio.Ctl_GcColorText txtItiranTanPass;
        internal MiteRio.Ctl_GcColorText txtItiranBugyoBmn_i;
        internal GrapeCity.Win.Editors.GcShortcut GcShortcut1;
        internal MiteRio.Ctl_GcColorText txtItiranDaijinBmn;
        internal MiteRio.Ctl_GcColorText txtItiranStr;

        /// <summary>The masters in the order of their buttons (radTaisyo1..3, Tag 0..2) and sheets.</summary>
        private enum enmTaisyo { Jigyou = 0, Buka = 1, Tanto = 2 }
        /// <summary>
        /// These are the button states set by SubChangeMode: InitErr after a failed read, Init
        /// after a read, and Changed after any edit or delete tick.
        /// </summary>
        private enum MyMode { InitErr, Init, Changed }

        /// <summary>
        /// Named styles that the constructor registers on spdMaster and SetRowStyle gives to each
        /// row: the checkbox style for the delete column and the text style for every column after
        /// it.
        /// </summary>
        private const string C_STYLENAME_DELCHK = "styDelChk";
        private const string C_STYLENAME_TEXT = "styText";
        /// <summary>
        /// Column 0, hidden on every sheet, holds "1" once a row has been edited, and column 1 is
        /// the delete check. Both are the same on all three sheets, unlike the columns kept in
        /// m_cdCol..m_cntCol.
        /// </summary>
        private const int m_chgCol = 0;
        private const int m_delCol = 1;

        /// <summary>
        /// Both classes are built on the shared FK01.gcnnMain. Kousin takes the current master's
        /// m_Com01 for its transaction.
        /// </summary>
        private CLS_M20_Jigyou m_clsJigyou;
        private CLS_M29_Tanto m_clsTanto;
        /// <summary>
        /// GetJigyou and GetTanto fill these lists on the worker thread. The UI thread reads them
        /// only after the worker has completed, so the two threads never use them at once.
        /// </summary>
        private List<CLS_M20_Jigyou.gtypJigyou> m_lstJigyou = new List<CLS_M20_Jigyou.gtypJigyou>();
        private List<CLS_M29_Tanto.gtypTanto> m_lstTanto = new List<CLS_M29_Tanto.gtypTanto>();
        /// <summary>
        /// The Load handler shows this master first, so the form opens on 担当者.
        /// </summary>
        private enmTaisyo m_curTaisyo = enmTaisyo.Tanto;
        /// <summary>
        /// The sheet of the current master, set by FncShowItiran. It stays null until the first
        /// read, and ShowEditor checks for that.
        /// </summary>
        private SheetView _sheet;
        /// <summary>
        /// The cell under the open editor, or the one last opened. A value of -1 means none, and
        /// FncItiranKeyDown ignores keys then.
        /// </summary>
        private int m_curRow = -1;
        private int m_curCol = -1;
        /// <summary>
        /// The editor shown now, or null. HideEditor and ResizeEditor do nothing while it is null,
        /// and the spread's Enter handler passes focus to it while it is set and visible.
        /// </summary>
        private Control m_curEditor;
        /// <summary>
        /// The per-master columns for code, name, 登録日時 and 更新回数, set when a read completes: 2, 3,
        /// 18 and 21 for 事業所, and 4, 5, 10 and 13 for 担当者.
        /// </summary>
        private int m_cdCol, m_nmCol, m_trkCol, m_cntCol;
        /// <summary>
        /// The view, add, edit and delete rights. They decide which cells open (SetSpdCellLock),
        /// whether a blank row exists (SpdAddRow) and whether F5 can be enabled.
        /// </summary>
        private bool m_kengenHyj, m_kengenAdd, m_kengenEdt, m_kengenDel;
        /// <summary>
        /// Each worker's DoWork leaves its error text here and the completion handler shows it,
        /// because a message box belongs on the UI thread.
        /// </summary>
        private string m_strWorkerMsg = "";
        private readonly Color m_colorSelected = Color.DarkSlateBlue;

        public FRM_M29_001()
        {
            InitializeComponent();
            string errMsg = "";
            try
            {
                this.Text = lblFrmTitle.Text;
                lblSetumei.Text = "";
                // The rights are asked once, with -1 as the argument, and the four answers are
                // kept for the life of the form.
                m_kengenHyj = FK01.FK01_Kengen_CanSyokai(-1);
                m_kengenAdd = FK01.FK01_Kengen_CanAdd(-1);
                m_kengenEdt = FK01.FK01_Kengen_CanEdit(-1);
                m_kengenDel = FK01.FK01_Kengen_CanDelete(-1);
                spdMaster.Dock = DockStyle.Fill;
                spdMaster.TabStripPolicy = TabStripPolicy.Never;    // the buttons pick the sheet
                SpdComm.SetFocusIndicator(spdMaster);
                SpdComm.ChangeInputmap(spdMaster);
                // Every sheet edits in place with its change column hidden, so the user never sees
                // the flag.
                foreach (SheetView sht in spdMaster.Sheets)
                {
                    sht.OperationMode = OperationMode.Normal;
                    sht.Columns[m_chgCol].Visible = false;
                }
                spdMaster_Sheet3.Columns[8].Visible = false;    // 使用区分値 (the code behind 使用区分)
                // If a style cannot be added, the constructor stops here. The message is shown in
                // finally, and the combo items, the classes and all the event wiring below are
                // never set.
                if (SpdComm.AddNamedStyle_CheckBox(spdMaster, C_STYLENAME_DELCHK, ref errMsg) != 0) return;
                if (SpdComm.AddNamedStyle_Text(spdMaster, C_STYLENAME_TEXT, ref errMsg) != 0) return;
                // Each item's Tag is the code stored in column 8: "1" or "0", the same values that
                // SiyoKbnNm and CellUpdateFromEditor use.
                cboItiranCombo.Items.Add(new ListItem(new SubItem("使用する")) { Tag = "1" });
                cboItiranCombo.Items.Add(new ListItem(new SubItem("使用しない")) { Tag = "0" });
                m_clsJigyou = new CLS_M20_Jigyou(ref FK01.gcnnMain);
                m_clsTanto = new CLS_M29_Tanto(ref FK01.gcnnMain);

                // The first read waits for Load, so bgWorkerHyoji's completion handler works on a
                // form that already exists.
                this.Load += (s, e) => FncShowItiran(m_curTaisyo);
                this.FormClosing += FRM_M29_001_FormClosing;
                radTaisyo1.CheckedChanged += radTaisyo_CheckedChanged;
                radTaisyo3.CheckedChanged += radTaisyo_CheckedChanged;
                bgWorkerHyoji.DoWork += bgWorkerHyoji_DoWork;
                bgWorkerHyoji.RunWorkerCompleted += bgWorkerHyoji_RunWorkerCompleted;
                bgWorkerKousin.DoWork += bgWorkerKousin_DoWork;
                bgWorkerKousin.RunWorkerCompleted += bgWorkerKousin_RunWorkerCompleted;
                // A click on a button cell (the delete check) recolours the row, locks or unlocks
                // it, and marks the list as changed.
                spdMaster.ButtonClicked += (s, e) => { SetLineBackColor(e.Row); SubChangeMode(MyMode.Changed); };
                // Entering a cell opens its editor and leaving the cell writes the editor back, so
                // the spread and the floating editor move together.
                spdMaster.EnterCell += (s, e) => ShowEditor(e.Row, e.Column);
                spdMaster.LeaveCell += (s, e) => HideEditor(true);
                spdMaster.KeyDown += (s, e) => FncItiranKeyDown(s, e);
                // When focus comes back to the spread while an editor is open, it is handed on to
                // the editor.
                spdMaster.Enter += (s, e) => { if (m_curEditor != null && m_curEditor.Visible) this.ActiveControl = m_curEditor; };
                // Scrolling moves the open editor with its cell, or closes the editor once the
                // cell leaves view.
                spdMaster.LeftChange += (s, e) => ResizeEditor();
                spdMaster.TopChange += (s, e) => ResizeEditor();
                // Every editor shares the Enter and arrow handling of FncItiranKeyDown with the
                // spread.
                foreach (Control ed in new Control[] { txtItiranCd, txtItiranNm, txtItiranRm, txtItiranMstCd, txtItiranStr, txtItiranTanPass, cboItiranCombo })
                    ed.KeyDown += (s, e) => FncItiranKeyDown(s, e);
            }
            catch (Exception ex)
            {
                // Frame 0 is this constructor, so the message ends with the form's type name and
                // ".ctor".
                StackFrame sf = new StackTrace().GetFrame(0);
                errMsg = ex.Message + "\r\n\r\n" + sf.GetMethod().ReflectedType.ToString() + "\r\n" + sf.GetMethod().Name;
            }
            finally
            {
                if (errMsg != "") MessageBox.Show(errMsg, MDL_M29_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }

        private void FRM_M29_001_FormClosing(object sender, FormClosingEventArgs e)
        {
            // Asks before closing only while F5 is enabled, that is, while edits are unsaved. No,
            // the default button, keeps the form open.
            if (btnF5.Enabled && MessageBox.Show("終了してよろしいですか？", MDL_M29_Main.C_MSGBOX_TITLE, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) == DialogResult.No)
                e.Cancel = true;
        }

        /// <summary>
        /// InitErr disables both F5 and F6, and Init disables F5 and enables F6. Changed enables F5
        /// only for a user with at least one write right and leaves F6 as it was.
        /// </summary>
        private void SubChangeMode(MyMode PI_Mode)
        {
            switch (PI_Mode)
            {
                case MyMode.InitErr:
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse);
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse);
                    break;
                case MyMode.Init:
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse);
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse);
                    break;
                case MyMode.Changed:
                    if (m_kengenAdd || m_kengenEdt || m_kengenDel) SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse);
                    break;
            }
        }

        #region 対象の切り替え・一覧表示
        private void radTaisyo_CheckedChanged(object sender, EventArgs e)
        {
            RadioButton objRad = (RadioButton)sender;
            // CheckedChanged fires for the button being turned off as well as the one being turned
            // on. Only the checked one goes on.
            if (!objRad.Checked) return;
            // The open editor is written back first, so its input counts as a change in the btnF5
            // test below.
            HideEditor(true);
            enmTaisyo taisyo = (enmTaisyo)Convert.ToInt32(objRad.Tag);
            if (btnF5.Enabled)
            {
                // On No, re-checking the old button comes back here with taisyo equal to
                // m_curTaisyo and F5 still on. This return stops that from starting a second read.
                if (taisyo == m_curTaisyo) return;
                if (MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？", MDL_M29_Main.C_MSGBOX_TITLE,
                                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) == DialogResult.No)
                {
                    TaisyoRadio(m_curTaisyo).Checked = true;
                    // HideEditor above closed the editor, so it is reopened on the active cell.
                    ShowEditor(_sheet.ActiveRowIndex, _sheet.ActiveColumnIndex);
                    return;
                }
            }
            // With nothing unsaved, or after Yes, the new master is read, and any edits on the old
            // sheet are dropped along with its rows.
            FncShowItiran(taisyo);
        }

        private RadioButton TaisyoRadio(enmTaisyo PI_Taisyo)
        {
            // Jigyou gives radTaisyo1, Buka gives radTaisyo2, and any other value gives
            // radTaisyo3.
            return PI_Taisyo == enmTaisyo.Jigyou ? radTaisyo1 : PI_Taisyo == enmTaisyo.Buka ? radTaisyo2 : radTaisyo3;
        }

        /// <summary>Reads the master's rows (bgWorkerHyoji) into its sheet.</summary>
        private void FncShowItiran(enmTaisyo PI_Taisyo)
        {
            // m_curTaisyo must be set before the worker starts. DoWork reads it to choose the
            // class, and the completion handler reads it to choose the columns.
            m_curTaisyo = PI_Taisyo;
            // Only these two buttons are recoloured: the chosen one in dark slate blue and the
            // other in the normal button colour.
            radTaisyo1.BackColor = PI_Taisyo == enmTaisyo.Jigyou ? m_colorSelected : FK01.gcolorButtonBack;
            radTaisyo3.BackColor = PI_Taisyo == enmTaisyo.Tanto ? m_colorSelected : FK01.gcolorButtonBack;
            lblSetumei.Text = "";
            // The form stays disabled until bgWorkerHyoji_RunWorkerCompleted, whose finally
            // enables it after both success and failure.
            this.Enabled = false;
            this.Cursor = Cursors.WaitCursor;
            Ani_ProgressRev1.StartDsp();
            spdMaster.ActiveSheetIndex = (int)PI_Taisyo;
            _sheet = spdMaster.ActiveSheet;
            // Clearing the rows and the cell position first means a failed read leaves an empty
            // sheet with no editor target.
            _sheet.RowCount = 0;
            m_curRow = -1;
            m_curCol = -1;
            bgWorkerHyoji.RunWorkerAsync();
        }

        private void bgWorkerHyoji_DoWork(object sender, DoWorkEventArgs e)
        {
            string strErrMsg = "";
            // The result stays -255 unless the class returns 0 or more. An exception also leaves
            // it at -255, with the exception's text in strErrMsg.
            e.Result = -255;
            try
            {
                // all rows: the classes' GetOne* (F5's check) leave their search on one code
                m_clsJigyou.m_Joken.Initialize();
                m_clsTanto.m_Joken.Initialize();
                // Jigyou reads 事業所 rows and every other value of m_curTaisyo reads 担当者 rows. The
                // list passed by ref is refilled by the class.
                int iRtn = m_curTaisyo == enmTaisyo.Jigyou ? m_clsJigyou.GetJigyou(ref m_lstJigyou, ref strErrMsg) : m_clsTanto.GetTanto(ref m_lstTanto, ref strErrMsg);
                if (iRtn >= 0) e.Result = 0;
            }
            catch (Exception ex)
            {
                StackFrame sf = new StackTrace().GetFrame(0);
                strErrMsg = ex.Message + "\r\n\r\n" + sf.GetMethod().ReflectedType.ToString() + "\r\n" + sf.GetMethod().Name;
            }
            m_strWorkerMsg = strErrMsg;
        }

        private void bgWorkerHyoji_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            string strErrMsg = m_strWorkerMsg;
            try
            {
                // A failed read sets InitErr and returns, and the finally below still enables the
                // form and shows the worker's message.
                if (e.Error != null || Convert.ToInt32(e.Result) < 0)
                {
                    SubChangeMode(MyMode.InitErr);
                    return;
                }
                if (m_curTaisyo == enmTaisyo.Jigyou)
                {
                    // 変更 0, 削除 1, コード 2, 名称 3, 略名 4, 倉庫 5-6, 印字文字 7-9, 口座 10-17, 登録日時 18 ... 更新回数 21
                    m_cdCol = 2; m_nmCol = 3; m_trkCol = 18; m_cntCol = 21;
                    // There are 22 columns: the 20 values below go to columns 2 to 21, after the
                    // change flag and the delete check.
                    _sheet.ColumnCount = 22;
                }
                else
                {
                    // 変更 0, 削除 1, 部課 2-3, コード 4, 名称 5, 略名 6, パスワード 7, 使用区分 8-9, 登録日時 10 ... 更新回数 13
                    m_cdCol = 4; m_nmCol = 5; m_trkCol = 10; m_cntCol = 13;
                    // There are 14 columns: the 12 values below go to columns 2 to 13.
                    _sheet.ColumnCount = 14;
                }
                // A user with none of the view, edit or delete rights sees no rows. With the add
                // right, SpdAddRow below still gives a blank row to enter.
                if (!m_kengenHyj && !m_kengenEdt && !m_kengenDel)
                {
                    MessageBox.Show("権限がないのでデータを表示できません", MDL_M29_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
                else
                {
                    _sheet.RowCount = m_curTaisyo == enmTaisyo.Jigyou ? m_lstJigyou.Count : m_lstTanto.Count;
                    for (int ii = 0; ii < _sheet.RowCount; ii++)
                    {
                        // The style comes before the values, so every row gets the delete check
                        // and, on 担当者, the password cell type.
                        SetRowStyle(ii);
                        if (m_curTaisyo == enmTaisyo.Jigyou)
                        {
                            CLS_M20_Jigyou.gtypJigyou d = m_lstJigyou[ii];
                            object[] vals = { d.CD, d.NM, d.RM, d.SOUKO_CD, d.SOUKO_RM, d.PRINT_MOJI1, d.PRINT_MOJI2, d.PRINT_MOJI3,
                                              d.KOZA_CD_1, d.KOZA_NM_1, d.KOZA_CD_2, d.KOZA_NM_2, d.KOZA_CD_3, d.KOZA_NM_3, d.KOZA_CD_4, d.KOZA_NM_4,
                                              d.TRK_YMD, d.MNT_YMD, d.INPMAN, d.CNTER };
                            // Value c goes to column c + 2, because the first two columns are the
                            // change flag and the delete check.
                            for (int c = 0; c < vals.Length; c++) _sheet.SetValue(ii, c + 2, vals[c]);
                        }
                        else
                        {
                            CLS_M29_Tanto.gtypTanto d = m_lstTanto[ii];
                            // The 使用区分 code and its name go side by side into columns 8 and 9.
                            object[] vals = { d.BUKA_CD, d.BUKA_RM, d.CD, d.NM, d.RM, d.PASS, d.SIYO_KBN, SiyoKbnNm(d.SIYO_KBN),
                                              d.TRK_YMD, d.MNT_YMD, d.INPMAN, d.CNTER };
                            for (int c = 0; c < vals.Length; c++) _sheet.SetValue(ii, c + 2, vals[c]);
                        }
                    }
                    // The locks depend on each row's 登録日時, so they are set only after the values
                    // are in.
                    if (_sheet.RowCount > 0) SetSpdCellLock(0, _sheet.RowCount - 1);
                }
                // The blank row comes after the data. LastDataRow relies on it being the last row.
                SpdAddRow();
                _sheet.SetActiveCell(0, m_delCol);
                spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left);
                // Init disables F5, so a fresh read starts with nothing to save.
                SubChangeMode(MyMode.Init);
                this.Enabled = true;
                // The cursor starts on the delete check of row 0. ShowEditor does nothing when the
                // sheet has no row.
                ShowEditor(0, m_delCol);
            }
            catch (Exception ex)
            {
                StackFrame sf = new StackTrace().GetFrame(0);
                strErrMsg = ex.Message + "\r\n\r\n" + sf.GetMethod().ReflectedType.ToString() + "\r\n" + sf.GetMethod().Name;
            }
            finally
            {
                this.Enabled = true;
                this.Cursor = Cursors.Default;
                Ani_ProgressRev1.EndDsp();
                if (strErrMsg != "") MessageBox.Show(strErrMsg, MDL_M29_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }

        /// <summary>使用区分の名 as the class's read names it (CLS_M29_Tanto: SIYO_KBN_NM).</summary>
        private static string SiyoKbnNm(int PI_SiyoKbn)
        {
            // 1 gives 使用する and every other value gives 使用しない, matching the combo's Tags "1" and
            // "0".
            return PI_SiyoKbn == 1 ? "使用する" : "使用しない";
        }
        #endregion

        #region 一覧の行・セル
        /// <summary>The columns that take input on the current master (the code only on a new row).</summary>
        private int[] EditCols()
        {
            // For 事業所: code 2, name 3, 略名 4, 倉庫 code 5, print texts 7-9, and 口座 codes 10/12/14/16.
            // For 担当者: 部課 code 2, code 4, name 5, 略名 6, password 7 and 使用区分 name 9. The name
            // columns beside the code boxes are filled from the box and are never typed.
            return m_curTaisyo == enmTaisyo.Jigyou ? new[] { 2, 3, 4, 5, 7, 8, 9, 10, 12, 14, 16 } : new[] { 2, 4, 5, 6, 7, 9 };
        }

        private void SetRowStyle(int PI_Row)
        {
            // The delete check goes in column 1 and the text style on every column from 2 to the
            // last. On 担当者, the password column then gets its own text type, which shows '*' for
            // each character.
            _sheet.Cells[PI_Row, m_delCol].StyleName = C_STYLENAME_DELCHK;
            _sheet.Cells[PI_Row, m_delCol + 1, PI_Row, _sheet.ColumnCount - 1].StyleName = C_STYLENAME_TEXT;
            if (m_curTaisyo == enmTaisyo.Tanto) _sheet.Cells[PI_Row, 7].CellType = new TextCellType { PasswordChar = '*' };
        }

        /// <summary>Sets which cells of the rows take input, from the user's rights and whether the row is saved.</summary>
        private void SetSpdCellLock(int PI_FirstRow, int PI_LastRow)
        {
            for (int r = PI_FirstRow; r <= PI_LastRow; r++)
            {
                // A row counts as new while its 登録日時 cell is empty: either the blank row or a row
                // typed but not yet saved.
                bool isNew = _sheet.Cells[r, m_trkCol].Text == "";
                // Every cell from the delete check on is locked first, and the rules below only
                // open cells.
                SpdComm.SetCellState(ref _sheet, r, m_delCol, r, _sheet.ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip);
                // The delete check opens with the delete right, and always on a new row. An
                // unsaved row can therefore be ticked away, and RowKousin then skips it.
                if (m_kengenDel || isNew) SpdComm.SetCellState(ref _sheet, r, m_delCol, SpdComm.genmCellState.Editable_Skip);
                // A new row needs the add right, and a saved row the edit right, for any further
                // input.
                if (isNew ? !m_kengenAdd : !m_kengenEdt) continue;
                foreach (int c in EditCols())
                    if (c != m_cdCol || isNew) SpdComm.SetCellState(ref _sheet, r, c, SpdComm.genmCellState.Editable_NoSkip);
            }
        }

        /// <summary>A row ticked for delete takes no other input; unticked it takes it again.</summary>
        private void SetLineBackColor(int PI_Row)
        {
            if (PI_Row < 0 || PI_Row >= _sheet.RowCount) return;
            bool del = Convert.ToBoolean(_sheet.Cells[PI_Row, m_delCol].Value);
            if (del)
                SpdComm.SetCellState(ref _sheet, PI_Row, m_delCol + 1, PI_Row, _sheet.ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip);
            else
                SetSpdCellLock(PI_Row, PI_Row);
            // Ticked rows get the delete back colour, and Color.Empty returns the others to the
            // sheet's default.
            _sheet.Cells[PI_Row, m_delCol + 1, PI_Row, _sheet.ColumnCount - 1].BackColor = del ? SpdComm.spdDeathRowBackColor : Color.Empty;
            // The row header is marked as changed whether the tick was set or cleared.
            _sheet.RowHeader.Rows[PI_Row].BackColor = FK01.gcolorChangeRow;
        }

        /// <summary>Adds the blank row for a new entry (with the add right).</summary>
        private void SpdAddRow()
        {
            // Without the add right there is no blank row, and LastDataRow subtracts one row
            // fewer.
            if (!m_kengenAdd) return;
            _sheet.AddRows(_sheet.RowCount, 1);
            int row = _sheet.RowCount - 1;
            SetRowStyle(row);
            if (m_curTaisyo == enmTaisyo.Tanto)
            {
                // A new 担当者 starts as 使用する: code 1 in the hidden column 8 and its name in column
                // 9.
                _sheet.Cells[row, 8].Value = 1;
                _sheet.Cells[row, 9].Text = SiyoKbnNm(1);
            }
            // Its 登録日時 is empty, so SetSpdCellLock treats the row as new and opens the code
            // column.
            SetSpdCellLock(row, row);
        }

        private void ShowSetumei(int PI_Col)
        {
            // The lengths shown come from the editors' MaxLength. For example, a name box with
            // MaxLength 20 reads 全角10文字、半角20文字.
            if (PI_Col == m_delCol)
                lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください";
            else if (PI_Col == m_cdCol)
                lblSetumei.Text = "【ｺｰﾄﾞ】新規登録時のみ半角英数字" + txtItiranCd.MaxLength + "文字まで指定できます。登録後の変更はできません";
            else if (PI_Col == m_nmCol)
                lblSetumei.Text = "【名称】全角" + txtItiranNm.MaxLength / 2 + "文字、半角" + txtItiranNm.MaxLength + "文字まで指定できます";
            else
                lblSetumei.Text = "";
        }

        /// <summary>The editor of a column: its control, and for a code box its master and length.</summary>
        private Control SetEditor(int PI_Col)
        {
            // MaxLength is set on every call because the same boxes serve both masters:
            // txtItiranCd takes 2 characters on 事業所 and 4 on 担当者.
            if (m_curTaisyo == enmTaisyo.Jigyou)
            {
                switch (PI_Col)
                {
                    case 2: txtItiranCd.MaxLength = 2; return txtItiranCd;
                    case 3: txtItiranNm.MaxLength = 20; return txtItiranNm;
                    case 4: txtItiranRm.MaxLength = 10; return txtItiranRm;
                    case 5: return CdBox(Ctl_GcCdBox.CdBoxMstType.Souko, 4);
                    // The three print texts share one box.
                    case 7: case 8: case 9: txtItiranStr.MaxLength = 50; return txtItiranStr;
                    case 10: case 12: case 14: case 16: return CdBox(Ctl_GcCdBox.CdBoxMstType.Koza, 7);
                }
            }
            else
            {
                switch (PI_Col)
                {
                    case 2: return CdBox(Ctl_GcCdBox.CdBoxMstType.Buka, 4);
                    case 4: txtItiranCd.MaxLength = 4; return txtItiranCd;
                    case 5: txtItiranNm.MaxLength = 20; return txtItiranNm;
                    case 6: txtItiranRm.MaxLength = 10; return txtItiranRm;
                    case 7: txtItiranTanPass.MaxLength = 8; return txtItiranTanPass;
                    case 9: return cboItiranCombo;
                }
            }
            // Null means the column has no editor (names beside code boxes, dates, counts), and
            // ShowEditor then leaves focus on the spread.
            return null;
        }

        /// <summary>
        /// One code box serves every master lookup. Each call retargets it at the 倉庫, 口座 or 部課
        /// master and sets its length to 4, 7 or 4.
        /// </summary>
        private Control CdBox(Ctl_GcCdBox.CdBoxMstType PI_Mst, int PI_MaxLength)
        {
            txtItiranMstCd.orgTargetMaster = PI_Mst;
            txtItiranMstCd.MaxLength = PI_MaxLength;
            return txtItiranMstCd;
        }

        private void ShowEditor(int PI_Row, int PI_Col)
        {
            // Nothing happens before the first read (_sheet is null) or for a cell outside the
            // sheet.
            if (_sheet == null || PI_Row < 0 || PI_Row >= _sheet.RowCount || PI_Col < 0 || PI_Col >= _sheet.ColumnCount) return;
            m_curRow = PI_Row;
            m_curCol = PI_Col;
            ShowSetumei(PI_Col);
            // m_curEditor is cleared before the early returns below, so a locked or editor-less
            // cell leaves no editor registered.
            m_curEditor = null;
            _sheet.SetActiveCell(PI_Row, PI_Col);
            spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest);
            // The spread toggles the delete check itself, and a locked cell takes no input, so
            // both keep focus on the spread.
            if (PI_Col == m_delCol || !SpdComm.GetCellState_Editable(ref _sheet, PI_Row, PI_Col)) { this.ActiveControl = spdMaster; return; }
            m_curEditor = SetEditor(PI_Col);
            if (m_curEditor == null) { this.ActiveControl = spdMaster; return; }
            // The editor starts from the cell's text, and CellUpdateFromEditor compares against
            // that text again when the editor closes.
            m_curEditor.Text = _sheet.Cells[PI_Row, PI_Col].Text;
            if (m_curEditor == txtItiranMstCd) txtItiranMstCd.CdCheck();
            // The editor is placed before it is shown, so it never appears over its old cell.
            PlaceEditor();
            m_curEditor.BringToFront();
            m_curEditor.Show();
            this.ActiveControl = m_curEditor;
        }

        private void PlaceEditor()
        {
            Rectangle r = SpdComm.GetCellRectangle(ref spdMaster, ref _sheet, m_curRow, m_curCol);
            // The editor sits 2 pixels inside the cell on each side: a cell at (100, 40) of 80 ×
            // 20 gives bounds (102, 42) of 76 × 16.
            m_curEditor.SetBounds(r.Left + 2, r.Top + 2, r.Width - 4, r.Height - 4);
        }

        /// <summary>The editor follows its cell when the sheet scrolls; out of sight it is closed.</summary>
        private void ResizeEditor()
        {
            if (m_curEditor == null) return;
            Rectangle r = SpdComm.GetCellRectangle(ref spdMaster, ref _sheet, m_curRow, m_curCol);
            // Once a scroll takes the cell out of view, its rectangle has a Left or Top of 0 or
            // less. The editor is then written back and closed instead of moved.
            if (r.Left <= 0 || r.Top <= 0) HideEditor(true);
            else PlaceEditor();
        }

        /// <summary>Writes the editor's value into the cell, then hides it.</summary>
        private void HideEditor(bool PI_SpdFocus)
        {
            if (m_curEditor == null) return;
            Control ed = m_curEditor;
            // The value is written back while m_curEditor still names the editor, because
            // CellUpdateFromEditor reads it.
            CellUpdateFromEditor();
            // m_curEditor is cleared before focus moves: focusing spdMaster raises its Enter
            // handler, which would otherwise hand focus straight back to this editor. Clearing it
            // also makes any LeaveCell call that follows a no-op.
            m_curEditor = null;
            if (PI_SpdFocus) this.ActiveControl = spdMaster;
            ed.Hide();
        }

        private void CellUpdateFromEditor()
        {
            bool changed = false;
            if (m_curEditor == cboItiranCombo)
            {
                // 使用区分: the code goes into the column to its left
                ListItem item = cboItiranCombo.SelectedItem;
                // Only a picked item that differs from the code in the column to its left counts.
                // For example, on 担当者, picking 使用しない on a row with 1 in column 8 writes 0 there
                // and 使用しない in column 9.
                if (item != null && _sheet.Cells[m_curRow, m_curCol - 1].Text != Convert.ToString(item.Tag))
                {
                    changed = true;
                    _sheet.Cells[m_curRow, m_curCol - 1].Value = Convert.ToInt32(item.Tag);
                    _sheet.Cells[m_curRow, m_curCol].Text = item.Text;
                }
            }
            else
            {
                // a code box checks its code first: the name of its master goes into the column to its right
                if (m_curEditor == txtItiranMstCd) txtItiranMstCd.CdCheck();
                // Both sides are compared after trimming, so " AB " over "AB" is no change, and a
                // changed value is stored trimmed.
                if (_sheet.Cells[m_curRow, m_curCol].Text.Trim() != m_curEditor.Text.Trim())
                {
                    changed = true;
                    _sheet.Cells[m_curRow, m_curCol].Text = m_curEditor.Text.Trim();
                    // The code box also writes its master's name into the next column: 5 to 6 and
                    // 10 to 11 on 事業所, or 2 to 3 on 担当者.
                    if (m_curEditor == txtItiranMstCd) _sheet.Cells[m_curRow, m_curCol + 1].Text = txtItiranMstCd.m_Rm;
                }
            }
            if (!changed) return;
            // This flag in the hidden column makes FncErrCheck check the row and makes RowKousin
            // update it.
            _sheet.Cells[m_curRow, m_chgCol].Value = "1";
            _sheet.RowHeader.Rows[m_curRow].BackColor = FK01.gcolorChangeRow;
            // Typing into the blank last row adds a fresh blank row below it (with the add right),
            // so one row is always left for entry.
            if (m_curRow == _sheet.RowCount - 1) SpdAddRow();
            SubChangeMode(MyMode.Changed);
        }

        /// <summary>Enter moves to the next cell that takes input; the arrows move by one cell.</summary>
        private void FncItiranKeyDown(object sender, KeyEventArgs e)
        {
            // Keys with a modifier, keys while a drop-down is open, and keys before any cell has
            // been opened are left to the control.
            if (e.Control || e.Alt || e.Shift || m_curRow < 0 || CtlDef.GetCustomControlIsDroppedDown(sender)) return;
            int row = m_curRow, col = m_curCol;
            // box is null for an editor that is not a TextBox, and Left and Right then move
            // without looking at the caret.
            TextBox box = sender as TextBox;
            switch (e.KeyCode)
            {
                case Keys.Enter:
                    // Enter writes the value back first, then SubSearchNextCell puts the next cell
                    // into row and col.
                    HideEditor(true);
                    SpdComm.SubSearchNextCell(ref _sheet, m_curRow, m_curCol, ref row, ref col);
                    break;
                // At the first or last row the key is not handled and does nothing here.
                case Keys.Up: if (row == 0) return; row--; break;
                case Keys.Down: if (row == _sheet.RowCount - 1) return; row++; break;
                case Keys.Left:
                    // Left leaves the cell only when the caret is at the start and nothing is
                    // selected. It never moves left of the delete check.
                    if (col <= m_delCol || (box != null && (box.SelectionStart != 0 || box.SelectionLength != 0))) return;
                    // Hidden columns are stepped over. For example, on 担当者, Left from column 9
                    // passes the hidden column 8 and lands on 7.
                    do col--; while (col > m_delCol && !_sheet.Columns[col].Visible);
                    break;
                case Keys.Right:
                    if (col == _sheet.ColumnCount - 1 || (box != null && (box.SelectionStart != box.Text.Length || box.SelectionLength != 0))) return;
                    // Right from column 7 likewise passes 8 and lands on 9. The loop stops at the
                    // last column even if that column is hidden.
                    do col++; while (col < _sheet.ColumnCount - 1 && !_sheet.Columns[col].Visible);
                    break;
                default:
                    return;
            }
            // Handled keys are swallowed so that neither the editor nor the spread acts on them as
            // well. After Enter, this HideEditor finds no editor and does nothing.
            e.Handled = true;
            e.SuppressKeyPress = true;
            HideEditor(true);
            ShowEditor(row, col);
        }
        #endregion

        #region F5 登録・F6 取消
        protected override void SubF5Syori()
        {
            bool blnRunWorker = false;
            try
            {
                // The open editor is written back first, so its value is both checked and saved.
                HideEditor(true);
                lblSetumei.Text = "";
                this.Enabled = false;
                this.Cursor = Cursors.WaitCursor;
                Ani_ProgressRev1.StartDsp();
                // FncErrCheck shows its own message and reopens the wrong cell, and finally then
                // re-enables the form.
                if (FncErrCheck() < 0) return;
                // Once the worker has started, bgWorkerKousin_RunWorkerCompleted re-enables the
                // form instead of finally.
                blnRunWorker = true;
                bgWorkerKousin.RunWorkerAsync();
            }
            finally
            {
                if (!blnRunWorker)
                {
                    this.Enabled = true;
                    this.Cursor = Cursors.Default;
                    Ani_ProgressRev1.EndDsp();
                }
            }
        }

        protected override void SubF6Syori()
        {
            HideEditor(true);
            // Asks only when there are unsaved edits, with Yes as the default here. No keeps the
            // edits and reopens the editor on the last cell.
            if (btnF5.Enabled && MessageBox.Show("入力内容を破棄し、再読み込みを行います。よろしいですか？", MDL_M29_Main.C_MSGBOX_TITLE,
                                                 MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) == DialogResult.No)
            {
                ShowEditor(m_curRow, m_curCol);
                return;
            }
            // Rereading the current master drops every edit and sets F5 back to its Init state.
            FncShowItiran(m_curTaisyo);
        }

        /// <summary>
        /// 入力チェック: a new row needs a code that is neither registered nor given twice in the list, every
        /// new or changed row a name.
        /// </summary>
        private int FncErrCheck()
        {
            string strMsg = "";
            string strMst = m_curTaisyo == enmTaisyo.Jigyou ? "事業所" : "担当者";
            int intErrRow = -1, intErrCol = -1;
            // Holds the codes of the new rows seen so far, while saved codes are checked against
            // the database instead.
            List<string> lstCode = new List<string>();
            try
            {
                // LastDataRow keeps the blank row out: with the add right and 5 rows, rows 0 to 3
                // are checked.
                for (int intRow = 0; intRow <= LastDataRow(); intRow++)
                {
                    // Ticked rows are skipped whether new or saved, because they are either not
                    // written at all or only deleted.
                    if (Convert.ToBoolean(_sheet.Cells[intRow, m_delCol].Value)) continue;
                    string cd = _sheet.Cells[intRow, m_cdCol].Text;
                    if (_sheet.Cells[intRow, m_trkCol].Text == "")
                    {
                        if (cd == "")
                        {
                            strMsg = strMst + "ｺｰﾄﾞを入力して下さい。";
                            intErrRow = intRow; intErrCol = m_cdCol;
                            return -255;
                        }
                        int intRes;
                        if (m_curTaisyo == enmTaisyo.Jigyou)
                        {
                            CLS_M20_Jigyou.gtypJigyou one = new CLS_M20_Jigyou.gtypJigyou();
                            // GetOne* returns 0 when the code exists and a negative value on
                            // error, with its text in strMsg. Any other value means the code is
                            // free.
                            intRes = m_clsJigyou.GetOneJigyou(cd, ref one, ref strMsg);
                        }
                        else
                        {
                            CLS_M29_Tanto.gtypTanto one = new CLS_M29_Tanto.gtypTanto();
                            // With All, the 担当者 code is looked up whatever its 使用区分.
                            MstDef.defFindSiyoKbn siyo = MstDef.defFindSiyoKbn.All;
                            intRes = m_clsTanto.GetOneTanto(cd, ref one, ref strMsg, ref siyo);
                        }
                        if (intRes < 0) return -255;
                        if (intRes == 0)
                        {
                            strMsg = "指定されたｺｰﾄﾞは既に登録されています。\r\n同じｺｰﾄﾞで登録する事は出来ません。\r\n\r\n" +
                                     "画面に同じｺｰﾄﾞの" + strMst + "が表示されていない場合は他の端末で登録された可能性があります。\r\n" +
                                     "一度、画面を閉じてから再度開いてください。";
                            intErrRow = intRow; intErrCol = m_cdCol;
                            return -255;
                        }
                        // When two new rows share a code, the first passes and the later one stops
                        // here. For example, a second "A1" after an earlier "A1" is rejected.
                        if (lstCode.Contains(cd))
                        {
                            strMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。\r\n同じｺｰﾄﾞで登録する事は出来ません。";
                            intErrRow = intRow; intErrCol = m_cdCol;
                            return -255;
                        }
                        lstCode.Add(cd);
                    }
                    else if (Convert.ToString(_sheet.Cells[intRow, m_chgCol].Value) != "1")
                    {
                        // Saved rows without the change flag are not checked.
                        continue;
                    }
                    // Only new rows and changed saved rows reach this point, and both need a name.
                    if (_sheet.Cells[intRow, m_nmCol].Text == "")
                    {
                        strMsg = strMst + "名を入力して下さい。";
                        intErrRow = intRow; intErrCol = m_nmCol;
                        return -255;
                    }
                }
                return 0;
            }
            catch (Exception ex)
            {
                StackFrame sf = new StackTrace().GetFrame(0);
                strMsg = ex.Message + "\r\n\r\n" + sf.GetMethod().ReflectedType.ToString() + "\r\n" + sf.GetMethod().Name;
                return -255;
            }
            finally
            {
                // Only a row error reopens a cell. The form is enabled first so ShowEditor can
                // focus the editor.
                if (intErrRow != -1)
                {
                    this.Enabled = true;
                    ShowEditor(intErrRow, intErrCol);
                }
                // Every failure path leaves its text in strMsg, and it is shown here once.
                if (strMsg != "") MessageBox.Show(strMsg, MDL_M29_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }

        /// <summary>What F5 does with a row: added, changed, ticked for delete, or nothing.</summary>
        private MstDef.defKousin RowKousin(int PI_Row)
        {
            // A new, ticked row gives Skip and a new row gives Add. A saved, ticked row gives Del,
            // a saved row with the flag "1" gives Upd, and a saved, unflagged row gives Skip.
            bool del = Convert.ToBoolean(_sheet.Cells[PI_Row, m_delCol].Value);
            if (_sheet.Cells[PI_Row, m_trkCol].Text == "") return del ? MstDef.defKousin.Skip : MstDef.defKousin.Add;
            if (del) return MstDef.defKousin.Del;
            return Convert.ToString(_sheet.Cells[PI_Row, m_chgCol].Value) == "1" ? MstDef.defKousin.Upd : MstDef.defKousin.Skip;
        }

        /// <summary>The last row of the list before the blank row for a new entry (there is none without the add right).</summary>
        private int LastDataRow()
        {
            // With the add right, the last row is the blank one, so RowCount 6 gives 4; without
            // the right it gives 5. A sheet holding only the blank row gives -1, so loops over the
            // rows do nothing.
            return _sheet.RowCount - (m_kengenAdd ? 2 : 1);
        }

        private string Cell(int PI_Row, int PI_Col)
        {
            return _sheet.Cells[PI_Row, PI_Col].Text;
        }

        /// <summary>
        /// 更新: the rows' writes through the master's class in one transaction, in the order of the list;
        /// the first that fails (its message, e.g. the class's delete check) rolls all back.
        /// </summary>
        private int Kousin(ref string PO_ErrMsg)
        {
            // The current master's class lends its Com01 for the one transaction around all the
            // writes.
            Com01 com = m_curTaisyo == enmTaisyo.Jigyou ? m_clsJigyou.m_Com01 : m_clsTanto.m_Com01;
            // The button's text names the master in the operation log.
            string strMst = m_curTaisyo == enmTaisyo.Jigyou ? radTaisyo1.Text : radTaisyo3.Text;
            bool canCommit = false;
            bool blnTran = false;
            int intRtn = -255;
            try
            {
                for (int row = 0; row <= LastDataRow(); row++)
                {
                    MstDef.defKousin kousin = RowKousin(row);
                    if (kousin == MstDef.defKousin.Skip) continue;
                    // The transaction begins at the first row that needs a write. When no row
                    // needs one, nothing is opened and the result is still 0.
                    if (!blnTran)
                    {
                        if (com.BeginTrans() != Com01Def.Com01Err.Ok)
                        {
                            PO_ErrMsg = "トランザクションの開始に失敗しました。";
                            return -255;
                        }
                        blnTran = true;
                    }
                    string cd = Cell(row, m_cdCol);
                    // The entry is logged before the write, so a row whose write fails is logged
                    // as well.
                    FK01.FK01_WriteOpeLog("登録", (kousin == MstDef.defKousin.Del ? "削除" : kousin == MstDef.defKousin.Add ? "追加" : "更新") +
                                                  ", 対象マスタ名: " + strMst + ", コード：" + cd);
                    int ret;
                    if (m_curTaisyo == enmTaisyo.Jigyou)
                    {
                        CLS_M20_Jigyou.gtypJigyou d = new CLS_M20_Jigyou.gtypJigyou();
                        // For a delete, only the code is set and the other fields keep their
                        // Initialize values.
                        d.Initialize();
                        d.CD = cd;
                        if (kousin != MstDef.defKousin.Del)
                        {
                            // For 倉庫 and 口座, only the code columns (5, 10, 12, 14, 16) are sent;
                            // the name columns beside them are not.
                            d.NM = Cell(row, 3); d.RM = Cell(row, 4); d.SOUKO_CD = Cell(row, 5);
                            d.PRINT_MOJI1 = Cell(row, 7); d.PRINT_MOJI2 = Cell(row, 8); d.PRINT_MOJI3 = Cell(row, 9);
                            d.KOZA_CD_1 = Cell(row, 10); d.KOZA_CD_2 = Cell(row, 12); d.KOZA_CD_3 = Cell(row, 14); d.KOZA_CD_4 = Cell(row, 16);
                            d.INPMAN = FK01.gstrInpMan;
                            // The 更新回数 read with the row is sent back to the class along with it.
                            d.CNTER = Convert.ToInt32(_sheet.Cells[row, m_cntCol].Value);
                        }
                        ret = kousin == MstDef.defKousin.Del ? m_clsJigyou.FncDelete(cd, ref canCommit, ref PO_ErrMsg)
                            : kousin == MstDef.defKousin.Add ? m_clsJigyou.FncInsert(ref d, ref canCommit, ref PO_ErrMsg)
                            : m_clsJigyou.FncUpdate(ref d, ref canCommit, ref PO_ErrMsg);
                    }
                    else
                    {
                        CLS_M29_Tanto.gtypTanto d = new CLS_M29_Tanto.gtypTanto();
                        d.Initialize();
                        d.CD = cd;
                        if (kousin != MstDef.defKousin.Del)
                        {
                            // The 部課 code comes from column 2, the password from column 7's Value,
                            // and 使用区分 as the integer in the hidden column 8.
                            d.BUKA_CD = Cell(row, 2); d.NM = Cell(row, 5); d.RM = Cell(row, 6); d.PASS = Convert.ToString(_sheet.Cells[row, 7].Value);
                            d.SIYO_KBN = Convert.ToInt32(_sheet.Cells[row, 8].Value);
                            d.INPMAN = FK01.gstrInpMan;
                            d.CNTER = Convert.ToInt32(_sheet.Cells[row, m_cntCol].Value);
                        }
                        ret = kousin == MstDef.defKousin.Del ? m_clsTanto.FncDelete(cd, ref canCommit, ref PO_ErrMsg)
                            : kousin == MstDef.defKousin.Add ? m_clsTanto.FncInsert(ref d, ref canCommit, ref PO_ErrMsg)
                            : m_clsTanto.FncUpdate(ref d, ref canCommit, ref PO_ErrMsg);
                    }
                    // A failed write returns with blnTran still true, so finally rolls back every
                    // earlier row. The class's text is in PO_ErrMsg.
                    if (ret != (int)Com01Def.Com01Err.Ok) return -255;
                }
                if (blnTran) com.Commit();
                // blnTran is cleared after the commit, so finally does not roll back.
                blnTran = false;
                intRtn = 0;
            }
            catch (Exception ex)
            {
                StackFrame sf = new StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + sf.GetMethod().ReflectedType.ToString() + "\r\n" + sf.GetMethod().Name;
            }
            finally
            {
                // This runs on the early return and on an exception while a transaction is open.
                if (blnTran) com.RollBack();
            }
            return intRtn;
        }

        private void bgWorkerKousin_DoWork(object sender, DoWorkEventArgs e)
        {
            string strErrMsg = "";
            // Kousin runs on the worker thread, and its 0 or -255 becomes e.Result.
            e.Result = Kousin(ref strErrMsg);
            m_strWorkerMsg = strErrMsg;
        }

        private void bgWorkerKousin_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            string strErrMsg = m_strWorkerMsg;
            // An exception that escaped DoWork replaces the worker's message.
            if (e.Error != null) strErrMsg = e.Error.Message;
            this.Enabled = true;
            this.Cursor = Cursors.Default;
            Ani_ProgressRev1.EndDsp();
            if (strErrMsg != "") MessageBox.Show(strErrMsg, MDL_M29_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            // Success rereads the list, which clears the flags and F5. On failure the edits stay,
            // and the editor reopens on the last cell.
            if (e.Error == null && Convert.ToInt32(e.Result) == 0) FncShowItiran(m_curTaisyo);
            else ShowEditor(m_curRow, m_curCol);
        }
        #endregion
    }
}
