/*
 * Loads an existing slip into the form's header controls and detail grid for edit, delete,
 * copy-add and quick-edit, and steps the screen back from its slip-entry modes. Each loader
 * disables the form and resets per-input state through HensuuClear_On_DataInput. It then runs
 * ErrCheck_Edit_1, or FK01_GetSaiban for copy-add, and only after that reads the header from
 * m_NskNew into controls and m_Tanto. Next it rebuilds the grid's slip-type list from
 * cboSyoriKbn.SelectedIndex, relabels the quantity column, fills rows with SetSpdFromList,
 * recomputes totals and calls SubChangeMode. Every failure lands in WW_Errmsg, which finally shows
 * once, after the form is re-enabled and focus has moved.
 */
using System;
using System.Diagnostics;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using FarPoint.Win.Spread;
using FarPoint.Win.Spread.CellType;
using FarPoint.Win.Spread.Model;
using GrapeCity.Win.Editors.Fields;
using static MiteRio.FKDef;
using MiteRio;

namespace MiteRio
{
    public partial class FRM_D41_001 : FRM_COM01_001
    {
        #region  クラス内関数

        /// <summary>
        /// 編集モード 伝票指定時更新
        /// </summary>
        /// <param name="PI_Mode"></param>
        /// <remarks></remarks>
        private void SubModeEdit_2(MyMode PI_Mode)
        {
            // Helpers receive this by ref, so when one of them returns nonzero, its own message is
            // still shown by the finally block.
            string WW_Errmsg = "";
            // ErrCheck_Edit_1 may set this to the control to focus; finally focuses it if it is
            // enabled, otherwise the next control in pnlHd.
            System.Windows.Forms.Control WW_Control = null;

            try
            {
                // ***** 初期化処理 *****
                this.Enabled = false;

                // The form stays disabled from the line above until finally re-enables it, on
                // every path including early returns. This call resets m_NskNew, m_GamenKyoka,
                // m_BdTotal, the grid rows and the current cell.
                HensuuClear_On_DataInput();

                // m_NskOld is reset here because HensuuClear_On_DataInput does not touch it.
                m_NskOld.Initialize();

                // m_GamenKyoka starts each load at its defaults after Initialize, and these flags
                // are lowered before the check runs. Example: Delete_2 is locked even with edit
                // rights, and Edit_2 without edit rights is locked too.
                if ((PI_Mode == MyMode.Edit_2 & !m_Kengen.Edit) || PI_Mode == MyMode.Delete_2)
                {
                    m_GamenKyoka.EditValue = false;
                    m_GamenKyoka.RowAdd = false;
                    m_GamenKyoka.RowDel = false;
                    m_GamenKyoka.RowMov = false;
                }
                // ***** エラーチェック *****
                if (ErrCheck_Edit_1(ref WW_Control, ref WW_Errmsg, false) != 0)
                {
                    // A nonzero result stops loading before any header or grid display. Whatever
                    // the check put into WW_Control and WW_Errmsg is used in finally.
                    return;
                }
                // Example: Edit_2 with edit rights and index 5 clears only RowAdd and RowMov.
                // EditValue and RowDel keep the values set above.
                if (PI_Mode == MyMode.Edit_2 & m_Kengen.Edit & cboSyoriKbn.SelectedIndex == 5)    // 20150710 差異の場合は行追加/移動不可
                {
                    m_GamenKyoka.RowAdd = false;
                    m_GamenKyoka.RowMov = false;
                }

                // ***** 画面表示：ヘッダ項目 *****
                ref CLS_D41_Nsk.gtypNskHd WW_Nsk = ref m_NskNew;
                // WW_Nsk is a ref alias of m_NskNew, so reads see the loaded slip itself. Modified
                // is cleared after each programmatic set so that loading is not counted as user
                // input.
                txtDenYmd.Text = WW_Nsk.DEN_YMD;
                txtDenYmd.Modified = false;
                // ReadOnly is set in both branches because the same text box outlives each load;
                // without the else, a previous index-5 load would leave it locked.
                if (cboSyoriKbn.SelectedIndex == 5)      // 20150710 差異の場合は伝票日付を変更不可
                {
                    txtDenYmd.ReadOnly = true;
                }
                else
                {
                    txtDenYmd.ReadOnly = false;
                }
                this.txtJyuNo.Text = m_NskNew.JYU_NO;
                this.txtJyuNo.Modified = false;
                // JDATA_NO is taken from the slip first and may be zeroed again just below when
                // the order-number field is hidden.
                m_Target.JDATA_NO = WW_Nsk.JDATA_NO;
                // The order-number field appears only for index 2 with the first display flag of
                // g_Settei on. Example: index 1 hides it, blanks its text and sets
                // m_Target.JDATA_NO to 0 even if the slip carried one.
                if (this.cboSyoriKbn.SelectedIndex == 2 && MDL_Main.g_Settei.Hyoji_ItemValue[0] == true)
                {
                    this.txtJyuNo.Enabled = true;
                    this.txtJyuNo.Visible = true;
                    this.lblJyuNo_Title.Visible = true;
                }
                else
                {
                    this.txtJyuNo.Enabled = false;
                    this.txtJyuNo.Visible = false;
                    this.lblJyuNo_Title.Visible = false;
                    this.txtJyuNo.Text = "";
                    this.txtJyuNo.Modified = false;
                    m_Target.JDATA_NO = 0;
                }

                // WW_Tanto is a ref alias of m_Tanto, so these assignments update the form's staff
                // record itself rather than a copy.
                ref FK02.gtypTanto_Rec WW_Tanto = ref m_Tanto;
                WW_Tanto.TAN_CD = m_NskNew.TAN_CD;
                WW_Tanto.TAN_RM = m_NskNew.TAN_RM;
                WW_Tanto.BUKA_CD = m_NskNew.BUKA_CD;
                WW_Tanto.JIGYOU_CD = m_NskNew.JIGYOU_CD;
                WW_Tanto.JIGYOU_RM = m_NskNew.JIGYOU_RM;

                // The staff code and name are trimmed for display, while the business-unit name is
                // shown as stored.
                txtTanCd.Text = WW_Tanto.TAN_CD.Trim();
                txtTanCd.Modified = false;
                lblTanRm.Text = WW_Tanto.TAN_RM.Trim();
                lblJigyouRm.Text = WW_Tanto.JIGYOU_RM;
                // Records the loaded business-unit code in m_PreVal as its previous value.
                m_PreVal.JigyouCd = WW_Tanto.JIGYOU_CD;

                // The summary code and both summary-name lines come straight from the loaded
                // header.
                txtTekiCd.Text = WW_Nsk.TEKI_CD;
                txtTekiCd.Modified = false;
                txtTekiNm1.Text = WW_Nsk.TEKI_NM1;
                txtTekiNm2.Text = WW_Nsk.TEKI_NM2;

                int WW_Ret;
                // The slip-type list in the grid editor depends on the processing type: index 5
                // lists only the type in the selected item's Tag, index 4 lists a fixed set of
                // three codes, and all others list the Tag code plus '790'.
                if (this.cboSyoriKbn.SelectedIndex == 5)
                {
                    // The filter text is built from the selected item's Tag through
                    // Conversions.ToString, giving (C06.DENKU_CD IN ('<tag>')).
                    FK07.FK07_SetDenkuLst("7", ref m_Denku, ref this.cboEditor_Denku, ref WW_Errmsg,
                        1, "(C06.DENKU_CD IN ('" + Conversions.ToString(this.cboSyoriKbn.SelectedItem.Tag) + "'))");
                }
                else if (this.cboSyoriKbn.SelectedIndex == 4)
                {
                    // A negative return aborts the load with the message placed in WW_Errmsg.
                    WW_Ret = FK07.FK07_SetDenkuLst("7", ref m_Denku, ref this.cboEditor_Denku, ref WW_Errmsg,
                        1, "(C06.DENKU_CD IN ('711','712', '790'))");
                    if (WW_Ret < 0)
                    {  // 20150710 手入力の出庫部分だけ複数表示とする
                        return;
                    }
                    // The index of code 711 within m_Denku becomes m_nInitDenkuIdx for this
                    // index-4 layout.
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(ref m_Denku, "711");
                }
                else
                {
                    // Example: with Tag "X", the filter becomes (C06.DENKU_CD IN ('X', '790')).
                    WW_Ret = FK07.FK07_SetDenkuLst("7", ref m_Denku, ref this.cboEditor_Denku, ref WW_Errmsg,
                        1, "(C06.DENKU_CD IN ('" + Conversions.ToString(this.cboSyoriKbn.SelectedItem.Tag) + "', '790'))");
                    if (WW_Ret < 0)
                    {
                        return;
                    }
                    // The Tag code's position in m_Denku becomes m_nInitDenkuIdx.
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(ref m_Denku, Conversions.ToString(this.cboSyoriKbn.SelectedItem.Tag));
                }

                // 倉庫区分の列は処理区分により表示を切り替える
                if (cboSyoriKbn.SelectedIndex == 4)
                {
                    // Retu is the grid column that holds the FLD_SOUKO field. That column is
                    // visible only for processing index 4 and hidden for all others.
                    spd1_Main.Columns[m_SpdInfo.Fld[FLD_SOUKO].Retu].Visible = true;
                }
                else
                {
                    spd1_Main.Columns[m_SpdInfo.Fld[FLD_SOUKO].Retu].Visible = false;
                }
                // ***** 画面表示：明細項目 *****
                SpdComm2.gtypSpdFldInfo WW_Fld = m_SpdInfo.Fld[FLD_SUR];
                // The quantity header cell is addressed by the FLD_SUR field's header row (Dan)
                // and column (Retu). Its caption follows the processing index, and any index not
                // listed, such as 0 or 4, gets the plain caption.
                switch (cboSyoriKbn.SelectedIndex)
                {
                    case 3:
                        this.spd1_Main.ColumnHeader.Cells[WW_Fld.Dan, WW_Fld.Retu].Value = "入出庫数量";
                        break;
                    case 1:    // 20150710 入庫検収表示対応
                        this.spd1_Main.ColumnHeader.Cells[WW_Fld.Dan, WW_Fld.Retu].Value = "入庫数量";
                        break;
                    case 2:    // 20150710 出庫検収表示対応
                        this.spd1_Main.ColumnHeader.Cells[WW_Fld.Dan, WW_Fld.Retu].Value = "出庫数量";
                        break;
                    case 5:    // 20150710 差異表示対応
                        this.spd1_Main.ColumnHeader.Cells[WW_Fld.Dan, WW_Fld.Retu].Value = "差異(出庫)数量";
                        break;
                    default:
                        this.spd1_Main.ColumnHeader.Cells[WW_Fld.Dan, WW_Fld.Retu].Value = "数量";
                        break;
                }

                // Rows come from m_NskNew.Bd. A nonzero result returns before totals and
                // SubChangeMode, so the screen mode is left unchanged.
                if (SetSpdFromList(m_NskNew.Bd, ref WW_Errmsg) != 0)
                {
                    return;
                }

                // 合計行の設定
                RefreshTotal();

                // ***** 画面変更 *****
                SubChangeMode(PI_Mode);

                // After the mode switch, control still passes through finally for re-enable and
                // focus.
                return;
            }
            catch (Exception ex)
            {
                // The VB project-error state is set and cleared around building the text.
                // GetFrame(0) of a new StackTrace is this method, so the message ends with its
                // declaring type and name.
                ProjectData.SetProjectError(ex);
                StackFrame callStack = new StackTrace().GetFrame(0);
                WW_Errmsg = ex.Message + "\r\n\r\n" + callStack.GetMethod().ReflectedType.ToString() + "\r\n" + callStack.GetMethod().Name;
                ProjectData.ClearProjectError();
            }
            finally
            {
                // The form is re-enabled first, because controls on a disabled form cannot take
                // focus.
                this.Enabled = true;

                // A focus failure is swallowed here so that the error message below is still
                // shown.
                try
                {
                    if (WW_Control != null && WW_Control.Enabled)
                    {
                        WW_Control.Focus();
                    }
                    else
                    {
                        Com09.SetFocusToNextControl(this, this.pnlHd, true, true, true);
                    }
                    WW_Control = null;
                }
                catch (Exception ex)
                {
                    ProjectData.SetProjectError(ex);
                    ProjectData.ClearProjectError();
                }
                // The message is shown only after focus has moved, so one box covers a helper's
                // failure and an exception alike.
                if (WW_Errmsg != "")
                {
                    MessageBox.Show(WW_Errmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
            }
        }

        /// <summary>
        /// 複写追加モード 伝票指定時更新
        /// </summary>
        /// <remarks></remarks>
        private void SubModeCopyAdd_2()
        {
            // The same single-message pattern applies here as in the edit loader.
            string WW_Errmsg = "";
            System.Windows.Forms.Control WW_Control = null;
            // This stays empty when numbering is by manual input, leaving txtDenNo blank for the
            // user to fill in.
            string WW_DenNo = "";

            try
            {
                // ***** 初期化処理 *****
                this.Enabled = false;

                // This call resets m_NskNew but not m_NskOld, which still holds the slip being
                // copied and is cloned below.
                HensuuClear_On_DataInput();

                // 伝票番号の採番（登録ボタンをクリックした時に使用）
                if (FK01.FK01_GetSaiban(false, "7", m_KjnDate.DefaultDenYmd,
                    ref m_Saiban.SAIBANHOU, ref m_Saiban.DATA_NO, ref m_Saiban.DEN_NO, ref WW_Errmsg, ref m_Saiban.MIN_NO, ref m_Saiban.MAX_NO) != 0)
                {
                    // A nonzero result from numbering aborts before the copy is made. The
                    // numbering method, numbers and range are written into m_Saiban by ref.
                    return;
                }

                // A number is prefilled only when the numbering method is not Nyuryoku.
                if (m_Saiban.SAIBANHOU != FKDef.genmSaibanHou.Nyuryoku)
                {
                    WW_DenNo = Conversions.ToString(m_Saiban.DEN_NO);
                }

                // The number is displayed here and later used at registration, according to the
                // comment above the call.
                this.txtDenNo.Text = WW_DenNo;
                this.txtDenNo.Modified = false;

                // 選択できない様に設定
                this.cboSyoriKbn.Items[0].Visible = false;
                // Items 0 and 5 are hidden so that copy-add cannot pick them; SubModeQuickEdit_2
                // makes them visible again.
                this.cboSyoriKbn.Items[5].Visible = false;

                // The mode is set to Add_1 before the copy and moved to Add_2 at the end once the
                // grid is filled.
                SubChangeMode(MyMode.Add_1);

                // The order matters: the clone must be taken before m_NskOld is reset on the next
                // line, or the copy would be empty. Afterwards the source data lives only in
                // m_NskNew.
                m_NskNew = m_NskOld.Clone();

                m_NskOld.Initialize();
                // ***** クリア項目 *****
                ref CLS_D41_Nsk.gtypNskHd WW_Nsk = ref m_NskNew;
                // The record number, slip number, approval, check flag, slip flag, timestamps and
                // entry user are cleared so that the copy is saved as a new slip. CNTER is set to
                // -1.
                WW_Nsk.DATA_NO = 0;
                WW_Nsk.DEN_NO = 0;
                WW_Nsk.SYOUNIN = 0;
                WW_Nsk.CHECK_FL = 0;
                WW_Nsk.DENH_FL = 0;
                WW_Nsk.TRK_YMD = "";
                WW_Nsk.MNT_YMD = "";
                WW_Nsk.CHG_YMD = "";
                WW_Nsk.INPMAN = "";
                WW_Nsk.CNTER = -1;

                // The target keys are zeroed, and JDATA_NO is then re-derived from the copy a few
                // lines below.
                m_Target.DATA_NO = 0;
                m_Target.JDATA_NO = 0;

                // The reference date is reset to the copied slip's date before the detail list is
                // cleared.
                ResetKjnDate(m_NskNew.DEN_YMD);
                // ***** 画面表示：ヘッダ項目 *****
                if (ClearBdList_ForCopyAdd(ref WW_Errmsg) != 0)
                {
                    // A nonzero result from ClearBdList_ForCopyAdd aborts before any header is
                    // displayed.
                    return;
                }
                txtDenYmd.Text = WW_Nsk.DEN_YMD;
                txtDenYmd.Modified = false;
                // The date is always editable in copy-add, unlike the edit loaders, which lock it
                // for index 5.
                txtDenYmd.ReadOnly = false;
                this.txtJyuNo.Text = m_NskNew.JYU_NO;
                this.txtJyuNo.Modified = false;
                m_Target.JDATA_NO = WW_Nsk.JDATA_NO;
                // The same rule as in edit applies: the order-number field shows only for index 2
                // with the display flag on.
                if (this.cboSyoriKbn.SelectedIndex == 2 && MDL_Main.g_Settei.Hyoji_ItemValue[0] == true)
                {
                    this.txtJyuNo.Enabled = true;
                    this.txtJyuNo.Visible = true;
                    this.lblJyuNo_Title.Visible = true;
                }
                else
                {
                    this.txtJyuNo.Enabled = false;
                    this.txtJyuNo.Visible = false;
                    this.lblJyuNo_Title.Visible = false;
                    this.txtJyuNo.Text = "";
                    this.txtJyuNo.Modified = false;
                    m_Target.JDATA_NO = 0;
                }

                // Staff fields are taken over from the copied header through a ref alias of
                // m_Tanto.
                ref FK02.gtypTanto_Rec WW_Tanto = ref m_Tanto;
                WW_Tanto.TAN_CD = m_NskNew.TAN_CD;
                WW_Tanto.TAN_RM = m_NskNew.TAN_RM;
                WW_Tanto.BUKA_CD = m_NskNew.BUKA_CD;
                WW_Tanto.JIGYOU_CD = m_NskNew.JIGYOU_CD;
                WW_Tanto.JIGYOU_RM = m_NskNew.JIGYOU_RM;

                txtTanCd.Text = WW_Tanto.TAN_CD.Trim();
                txtTanCd.Modified = false;
                lblTanRm.Text = WW_Tanto.TAN_RM.Trim();
                lblJigyouRm.Text = WW_Tanto.JIGYOU_RM;
                m_PreVal.JigyouCd = WW_Tanto.JIGYOU_CD;

                txtTekiCd.Text = WW_Nsk.TEKI_CD;
                txtTekiCd.Modified = false;
                txtTekiNm1.Text = WW_Nsk.TEKI_NM1;
                txtTekiNm2.Text = WW_Nsk.TEKI_NM2;

                int WW_Ret;
                // Copy-add has no index-5 branch, so every index except 4 lists the Tag code plus
                // 790.
                if (this.cboSyoriKbn.SelectedIndex == 4)
                {
                    WW_Ret = FK07.FK07_SetDenkuLst("7", ref m_Denku, ref this.cboEditor_Denku, ref WW_Errmsg,
                        1, "(C06.DENKU_CD IN ('711','712', '790'))");
                    if (WW_Ret < 0)
                    {  // 20150710 手入力の出庫部分だけ複数表示とする
                        return;
                    }
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(ref m_Denku, "711");
                }
                else
                {
                    WW_Ret = FK07.FK07_SetDenkuLst("7", ref m_Denku, ref this.cboEditor_Denku, ref WW_Errmsg,
                        1, "(C06.DENKU_CD IN ('" + Conversions.ToString(this.cboSyoriKbn.SelectedItem.Tag) + "', '790'))");
                    if (WW_Ret < 0)
                    {
                        return;
                    }
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(ref m_Denku, Conversions.ToString(this.cboSyoriKbn.SelectedItem.Tag));
                }

                // ***** 画面表示：明細項目 *****
                SpdComm2.gtypSpdFldInfo WW_Fld = m_SpdInfo.Fld[FLD_SUR];
                // The labels match the edit loader, including the case-5 caption.
                switch (cboSyoriKbn.SelectedIndex)
                {
                    case 3:
                        this.spd1_Main.ColumnHeader.Cells[WW_Fld.Dan, WW_Fld.Retu].Value = "入出庫数量";
                        break;
                    case 1:    // 20150710 入庫検収表示対応
                        this.spd1_Main.ColumnHeader.Cells[WW_Fld.Dan, WW_Fld.Retu].Value = "入庫数量";
                        break;
                    case 2:    // 20150710 出庫検収表示対応
                        this.spd1_Main.ColumnHeader.Cells[WW_Fld.Dan, WW_Fld.Retu].Value = "出庫数量";
                        break;
                    case 5:    // 20150710 差異表示対応
                        this.spd1_Main.ColumnHeader.Cells[WW_Fld.Dan, WW_Fld.Retu].Value = "差異(出庫)数量";
                        break;
                    default:
                        this.spd1_Main.ColumnHeader.Cells[WW_Fld.Dan, WW_Fld.Retu].Value = "数量";
                        break;
                }

                // Rows come from the copied detail list. On failure the mode stays Add_1, set
                // earlier.
                if (SetSpdFromList(m_NskNew.Bd, ref WW_Errmsg) != 0)
                {
                    return;
                }

                // 合計行の設定
                RefreshTotal();

                // ***** 画面変更 *****
                SubChangeMode(MyMode.Add_2);

                // On success, SubChangeMode has just moved the screen to Add_2.
                return;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                StackFrame callStack = new StackTrace().GetFrame(0);
                WW_Errmsg = ex.Message + "\r\n\r\n" + callStack.GetMethod().ReflectedType.ToString() + "\r\n" + callStack.GetMethod().Name;
                ProjectData.ClearProjectError();
            }
            finally
            {
                // Cleanup here matches the edit loader: re-enable, focus, then show the message.
                this.Enabled = true;

                try
                {
                    // WW_Control is never assigned in this method, so focus always goes to the
                    // next control in pnlHd.
                    if (WW_Control != null && WW_Control.Enabled)
                    {
                        WW_Control.Focus();
                    }
                    else
                    {
                        Com09.SetFocusToNextControl(this, this.pnlHd, true, true, true);
                    }
                    WW_Control = null;
                }
                catch (Exception ex)
                {
                    ProjectData.SetProjectError(ex);
                    ProjectData.ClearProjectError();
                }

                if (WW_Errmsg != "")
                {
                    MessageBox.Show(WW_Errmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
            }
        }

        /// <summary>
        /// クイック編集モード 情報指定時更新
        /// </summary>
        /// <param name="PI_DataNo"></param>
        /// <remarks></remarks>
        private void SubModeQuickEdit_2(int PI_DataNo)
        {
            // Quick edit loads the slip directly from a record number rather than from the
            // slip-number field.
            string WW_Errmsg = "";
            System.Windows.Forms.Control WW_Control = null;

            try
            {
                // ***** 初期化処理 *****
                this.Enabled = false;

                HensuuClear_On_DataInput();

                // m_NskOld is reset for the same reason as in SubModeEdit_2.
                m_NskOld.Initialize();

                // ***** 画面変更 *****
                this.cboSyoriKbn.Items[0].Visible = true;
                // Both items are made visible again because copy-add hides them.
                this.cboSyoriKbn.Items[5].Visible = true;


                // The screen is put into Edit_1 first. m_Target.DATA_NO is then set to PI_DataNo
                // before ErrCheck_Edit_1 runs, which here receives true.
                SubChangeMode(MyMode.Edit_1);

                // **** 対象情報設定 *****
                m_Target.DATA_NO = PI_DataNo;

                // Only the edit right is checked here, since this path never runs in a delete
                // mode.
                if (!m_Kengen.Edit)
                {
                    m_GamenKyoka.EditValue = false;
                    m_GamenKyoka.RowAdd = false;
                    m_GamenKyoka.RowDel = false;
                    m_GamenKyoka.RowMov = false;
                }
                // ***** エラーチェック *****
                if (ErrCheck_Edit_1(ref WW_Control, ref WW_Errmsg, true) != 0)
                {
                    // On failure the screen stays in Edit_1, which was set above.
                    return;
                }
                // Example: with edit rights and index 5, RowAdd and RowMov are cleared while
                // RowDel and EditValue stay allowed.
                if (m_Kengen.Edit & cboSyoriKbn.SelectedIndex == 5)    // 20150710 差異の場合は行追加/移動不可
                {
                    m_GamenKyoka.RowAdd = false;
                    m_GamenKyoka.RowMov = false;
                }

                // ***** 画面表示：ヘッダ項目 *****
                ref CLS_D41_Nsk.gtypNskHd WW_Nsk = ref m_NskNew;
                txtDenYmd.Text = WW_Nsk.DEN_YMD;
                txtDenYmd.Modified = false;
                // The date is locked for index 5 and unlocked otherwise, as in SubModeEdit_2.
                if (cboSyoriKbn.SelectedIndex == 5)   // 20150710 差異の場合は伝票日付を変更不可
                {
                    txtDenYmd.ReadOnly = true;
                }
                else
                {
                    txtDenYmd.ReadOnly = false;
                }
                this.txtJyuNo.Text = m_NskNew.JYU_NO;
                this.txtJyuNo.Modified = false;
                m_Target.JDATA_NO = WW_Nsk.JDATA_NO;
                // The order-number field follows the same index-2 and display-flag rule as in the
                // other loaders.
                if (this.cboSyoriKbn.SelectedIndex == 2 && MDL_Main.g_Settei.Hyoji_ItemValue[0] == true)
                {
                    this.txtJyuNo.Enabled = true;
                    this.txtJyuNo.Visible = true;
                    this.lblJyuNo_Title.Visible = true;
                }
                else
                {
                    this.txtJyuNo.Enabled = false;
                    this.txtJyuNo.Visible = false;
                    this.lblJyuNo_Title.Visible = false;
                    this.txtJyuNo.Text = "";
                    this.txtJyuNo.Modified = false;
                    m_Target.JDATA_NO = 0;
                }

                ref FK02.gtypTanto_Rec WW_Tanto = ref m_Tanto;
                WW_Tanto.TAN_CD = m_NskNew.TAN_CD;
                WW_Tanto.TAN_RM = m_NskNew.TAN_RM;
                WW_Tanto.BUKA_CD = m_NskNew.BUKA_CD;
                WW_Tanto.JIGYOU_CD = m_NskNew.JIGYOU_CD;
                WW_Tanto.JIGYOU_RM = m_NskNew.JIGYOU_RM;

                txtTanCd.Text = WW_Tanto.TAN_CD.Trim();
                txtTanCd.Modified = false;
                lblTanRm.Text = WW_Tanto.TAN_RM.Trim();
                lblJigyouRm.Text = WW_Tanto.JIGYOU_RM;
                m_PreVal.JigyouCd = WW_Tanto.JIGYOU_CD;

                txtTekiCd.Text = WW_Nsk.TEKI_CD;
                txtTekiCd.Modified = false;
                txtTekiNm1.Text = WW_Nsk.TEKI_NM1;
                txtTekiNm2.Text = WW_Nsk.TEKI_NM2;

                int WW_Ret;
                // The slip-type list is rebuilt with the same three branches as SubModeEdit_2.
                if (this.cboSyoriKbn.SelectedIndex == 5)
                {
                    FK07.FK07_SetDenkuLst("7", ref m_Denku, ref this.cboEditor_Denku, ref WW_Errmsg,
                        1, "(C06.DENKU_CD IN ('" + Conversions.ToString(this.cboSyoriKbn.SelectedItem.Tag) + "'))");
                }
                else if (this.cboSyoriKbn.SelectedIndex == 4)
                {
                    WW_Ret = FK07.FK07_SetDenkuLst("7", ref m_Denku, ref this.cboEditor_Denku, ref WW_Errmsg,
                        1, "(C06.DENKU_CD IN ('711','712', '790'))");
                    if (WW_Ret < 0)
                    {  // 20150710 手入力の出庫部分だけ複数表示とする
                        return;
                    }
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(ref m_Denku, "711");
                }
                else
                {
                    WW_Ret = FK07.FK07_SetDenkuLst("7", ref m_Denku, ref this.cboEditor_Denku, ref WW_Errmsg,
                        1, "(C06.DENKU_CD IN ('" + Conversions.ToString(this.cboSyoriKbn.SelectedItem.Tag) + "', '790'))");
                    if (WW_Ret < 0)
                    {
                        return;
                    }
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(ref m_Denku, Conversions.ToString(this.cboSyoriKbn.SelectedItem.Tag));
                }
                // ***** 画面表示：明細項目 *****
                SpdComm2.gtypSpdFldInfo WW_Fld = m_SpdInfo.Fld[FLD_SUR];
                switch (cboSyoriKbn.SelectedIndex)
                {
                    case 3:
                        this.spd1_Main.ColumnHeader.Cells[WW_Fld.Dan, WW_Fld.Retu].Value = "入出庫数量";
                        break;
                    case 1:    // 20150710 入庫検収表示対応
                        this.spd1_Main.ColumnHeader.Cells[WW_Fld.Dan, WW_Fld.Retu].Value = "入庫数量";
                        break;
                    case 2:    // 20150710 出庫検収表示対応
                        this.spd1_Main.ColumnHeader.Cells[WW_Fld.Dan, WW_Fld.Retu].Value = "出庫数量";
                        break;
                    case 5:    // 20150710 差異表示対応
                        this.spd1_Main.ColumnHeader.Cells[WW_Fld.Dan, WW_Fld.Retu].Value = "差異(出庫)数量";
                        break;
                    default:
                        this.spd1_Main.ColumnHeader.Cells[WW_Fld.Dan, WW_Fld.Retu].Value = "数量";
                        break;
                }

                // On failure the mode stays Edit_1, and finally still shows the form.
                if (SetSpdFromList(m_NskNew.Bd, ref WW_Errmsg) != 0)
                {
                    return;
                }

                // 合計行の設定
                RefreshTotal();

                // ***** 画面変更 *****
                SubChangeMode(MyMode.Edit_2);

                return;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                StackFrame callStack = new StackTrace().GetFrame(0);
                WW_Errmsg = ex.Message + "\r\n\r\n" + callStack.GetMethod().ReflectedType.ToString() + "\r\n" + callStack.GetMethod().Name;
                ProjectData.ClearProjectError();
            }
            finally
            {
                this.Enabled = true;
                // The form is shown in finally, so it appears even when loading fails or throws.
                this.Show();
                try
                {
                    if (WW_Control != null && WW_Control.Enabled)
                    {
                        WW_Control.Focus();
                    }
                    else
                    {
                        Com09.SetFocusToNextControl(this, this.pnlHd, true, true, true);
                    }
                    WW_Control = null;
                }
                catch (Exception ex)
                {
                    ProjectData.SetProjectError(ex);
                    ProjectData.ClearProjectError();
                }
                if (WW_Errmsg != "")
                {
                    MessageBox.Show(WW_Errmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
            }
        }

        /// <summary>
        /// 画面初期化（戻る）
        /// </summary>
        /// <remarks></remarks>
        private void SubModeInit()
        {
            // The same single-message pattern applies to the return path.
            string WW_Errmsg = "";
            // If this stays null, finally moves focus to the next control in pnlHd.
            Control WW_FocusCtl = null;

            try
            {
                // Only Add_2, Edit_2 and Delete_2 step back; any other mode changes nothing except
                // focus in finally.
                switch (m_Mode)
                {
                    case MyMode.Add_2:
                        // Confirmation is asked only while btnF5 is enabled. Answering No returns
                        // before the mode change, and finally then focuses the next control in
                        // pnlHd.
                        if (btnF5.Enabled &&
                            MessageBox.Show("入力内容を破棄し、倉庫指定へ戻ります。よろしいですか？", C_GAMEN_NAME,
                                     MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
                        {
                            return;
                        }

                        // Focus goes to txtDenNo under manual numbering, where a number must be
                        // typed, and to the processing type otherwise.
                        SubChangeMode(MyMode.Add_1);

                        // ***** 画面上のフォーカス移動 *****
                        if (m_Saiban.SAIBANHOU == FKDef.genmSaibanHou.Nyuryoku)
                        {
                            WW_FocusCtl = this.txtDenNo;
                        }
                        else
                        {
                            WW_FocusCtl = this.cboSyoriKbn;
                        }
                        break;

                    case MyMode.Edit_2:

                        // The same confirmation rule applies on the way back to slip selection.
                        if (btnF5.Enabled &&
                            MessageBox.Show("入力内容を破棄し、伝票指定へ戻ります。よろしいですか？", C_GAMEN_NAME,
                                     MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
                        {
                            return;
                        }

                        SubChangeMode(MyMode.Edit_1);

                        // ***** 画面上のフォーカス移動 *****
                        WW_FocusCtl = this.txtDenNo;
                        // When m_bAutoDenpyoBox is set, the F4 handler of txtDenNo is called
                        // directly as if the key had been pressed, before finally moves focus.
                        if (m_bAutoDenpyoBox)
                        {
                            txtDenNo_KeyDown(txtDenNo, new KeyEventArgs(Keys.F4));
                        }

                        break;

                    // Delete_2 returns to Delete_1 without asking for confirmation.
                    case MyMode.Delete_2:

                        // ***** 画面変更 *****
                        SubChangeMode(MyMode.Delete_1);

                        // ***** 画面上のフォーカス移動 *****
                        WW_FocusCtl = this.txtDenNo;
                        if (m_bAutoDenpyoBox)
                        {
                            txtDenNo_KeyDown(txtDenNo, new KeyEventArgs(Keys.F4));
                        }
                        break;
                }

                // Focus and any error message are handled in finally for every case.
                return;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                StackFrame callStack = new StackTrace().GetFrame(0);
                WW_Errmsg = ex.Message + "\r\n\r\n" + callStack.GetMethod().ReflectedType.ToString() + "\r\n" + callStack.GetMethod().Name;
                ProjectData.ClearProjectError();
            }
            finally
            {
                try
                {
                    if (WW_FocusCtl != null && WW_FocusCtl.Enabled)
                    {
                        WW_FocusCtl.Focus();
                    }
                    else
                    {
                        Com09.SetFocusToNextControl(this, this.pnlHd, true, true, true);
                    }
                    WW_FocusCtl = null;
                }
                catch (Exception ex)
                {
                    ProjectData.SetProjectError(ex);
                    ProjectData.ClearProjectError();
                }

                if (WW_Errmsg != "")
                {
                    MessageBox.Show(WW_Errmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
            }
        }

        /// <summary>
        /// データ入力処理の変数をクリアします。
        /// </summary>
        /// <remarks></remarks>
        private void HensuuClear_On_DataInput()
        {
            // Any exception here is shown in its own message box, separate from the caller's.
            string WW_Errmsg = "";

            try
            {
                // 画面入力項目
                Control WW_ctrl = this.pnlHd;
                // A local variable is used because SetChildCtrlEnabled takes its control by ref;
                // it re-enables every child of pnlHd.
                SetChildCtrlEnabled(ref WW_ctrl, true);

                // Modifiedフラグクリア
                InitChildCtrlModified(pnlHd, pnlBd_Total);

                // カレント情報クリア
                m_curRow = -1;
                // -1 for both the row and the column means no current cell.
                m_curCol = -1;
                // An open cell editor is hidden before the reference is dropped, so that it is not
                // left on screen.
                if (m_curEditor != null)
                {
                    this.m_curEditor.Hide();
                }
                // The editor reference is cleared so the next load starts with no active editor.
                m_curEditor = null;

                // SPREAD行クリア
                this.spd1_Main.RowCount = 0;

                // 画面表示制限クリア
                m_GamenKyoka.Initialize();

                // 伝票項目クリア
                m_NskNew.Initialize();

                // 合計項目クリア
                m_BdTotal.Initialize();

                // m_NskOld is not reset here; callers that need it cleared do so themselves.
                return;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                StackFrame callStack = new StackTrace().GetFrame(0);
                WW_Errmsg = ex.Message + "\r\n\r\n" + callStack.GetMethod().ReflectedType.ToString() + "\r\n" + callStack.GetMethod().Name;
                ProjectData.ClearProjectError();
            }
            finally
            {
                if (WW_Errmsg != "")
                {
                    MessageBox.Show(WW_Errmsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
            }
        }
        #endregion

    }
}
