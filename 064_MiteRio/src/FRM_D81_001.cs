/*
 * Runs the in-cell editors of the detail grid spd1_Main, which groups DanSuu physical rows into
 * one record block. SetEditor picks and configures an editor control for the current cell and
 * stores the field index in its Tag. EditorUpdateFromCell loads the cell value into that editor,
 * and ResizeEditor lays it over the cell. CellUpdateFromEditor writes a changed value back into
 * the block and updates the cells that depend on it, and HideEditor commits, hides and releases
 * the editor. All of them share m_curEditor, m_curRow, m_curCol and m_SpdInfo, so SetEditor must
 * run before the others can do any work.
 */
using System;
using System.Diagnostics;
using System.Globalization;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using GrapeCity.Win.Editors;

namespace MiteRio
{
    public partial class FRM_D81_001
    {
        /// <summary>スプレッドの現在行列を検知し、エディタを即時セットする</summary>
        /// <remarks>初期値セットは行わない</remarks>
        /// <remarks>可変で設けられるエディタは、Editor.Tag = Spd列Idxを属性として持つ</remarks>
        private void SetEditor()
        {
            // Stays 0 unless GetSpdFldIdx fills it; the final value is copied into the chosen
            // editor's Tag.
            int Wk_FldIdx = 0;
            // Any non-empty text here is shown in a message box by the finally block; an empty
            // string means no error.
            string wMsg = "";
            try
            {
                // 現在セルが編集可であれば、対応した独自エディタを設定
                bool fl_Editable = false;
                // A negative row or column means no current cell, so the editable check is skipped
                // and no editor is chosen.
                if (m_curRow >= 0 && m_curCol >= 0)
                {
                    fl_Editable = SpdComm.GetCellState_Editable(ref spd1_Main, m_curRow, m_curCol);
                }
                if (fl_Editable)
                {
                    int Wk_TopCurRow = 0;
                    // Turns the physical row and column into a logical field index, and also
                    // returns the first row of the record block, which is not used here.
                    SpdComm2.GetSpdFldIdx(ref m_SpdInfo, m_curRow, m_curCol, ref Wk_FldIdx, ref Wk_TopCurRow);
                    switch (Wk_FldIdx)
                    {
                        case (int)SPD_D81_Meisai.GyoNo:
                            break;
                        // The combo and date editors are taken as they are, with no per-field
                        // setup, unlike the text and numeric editors below.
                        case (int)SPD_D81_Meisai.DenkuCd:
                            m_curEditor = cboEditor_Denku;
                            break;
                        case (int)SPD_D81_Meisai.KozaCode:
                            m_curEditor = cboEditor_Koza;
                            break;
                        case (int)SPD_D81_Meisai.DenkuNm:
                            {
                                // txtEditorStr_Nm serves three fields, so each case sets the
                                // properties that field needs before the editor is shown.
                                var vEditor = txtEditorStr_Nm;
                                vEditor.MaxLength = 10;
                                vEditor.Format = "H";
                                vEditor.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None;
                                vEditor.ImeMode = ImeMode.Off;
                                vEditor.SideButtons[0].Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown;
                                vEditor.ReadOnly = false;
                                m_curEditor = txtEditorStr_Nm;
                                break;
                            }
                        case (int)SPD_D81_Meisai.FurikomiBi:
                        case (int)SPD_D81_Meisai.ShiharaiJitsuseki:
                            m_curEditor = txtEditorYmd;
                            break;
                        case (int)SPD_D81_Meisai.ShiharaiKingaku:
                        case (int)SPD_D81_Meisai.Tesuuryou:
                            {
                                var vEditor = txtEditorNum;
                                // The range of plus or minus 99999999999 matches the 11 integer
                                // digits and 0 decimals passed to SetInputFields, and the display
                                // groups thousands with commas.
                                vEditor.orgMinValue = -99999999999M;
                                vEditor.orgMaxValue = 99999999999M;
                                vEditor.SetInputFields(11, 0, "");
                                vEditor.SetDisplayFields(0, ",");
                                vEditor.SideButtons[0].Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown;
                                vEditor.ReadOnly = false;
                                m_curEditor = txtEditorNum;
                                break;
                            }
                        case (int)SPD_D81_Meisai.FurikomiKokyakuCd:
                            {
                                var vEditor = txtEditorStr_Nm;
                                vEditor.MaxLength = 20;
                                vEditor.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
                                vEditor.Format = "";
                                vEditor.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Both;
                                vEditor.ImeMode = ImeMode.Hiragana;
                                vEditor.SideButtons[0].Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown;
                                vEditor.ReadOnly = false;
                                m_curEditor = txtEditorStr_Nm;
                                break;
                            }
                        case (int)SPD_D81_Meisai.FurikomiKokyakuKn:
                            {
                                // The kana name field is read-only, but its side button stays
                                // visible and enabled, so the value is picked through the button
                                // rather than typed; CellUpdateFromEditor writes it from
                                // m_MeisaiInput_Toksk, not from the editor text.
                                var vEditor = txtEditorStr_Nm;
                                vEditor.MaxLength = 20;
                                vEditor.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft;
                                vEditor.Format = "";
                                vEditor.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Both;
                                vEditor.ImeMode = ImeMode.Disable;
                                vEditor.SideButtons[0].Visible = GrapeCity.Win.Editors.ButtonVisibility.ShowAlways;
                                vEditor.ReadOnly = true;
                                vEditor.SideButtons[0].Enabled = true; // 編集禁止でもサイドボタンは使用可
                                m_curEditor = txtEditorStr_Nm;
                                break;
                            }
                        default:
                            // Editable fields with no editor here leave m_curEditor null, so the
                            // later methods return at once for that cell.
                            m_curEditor = null;
                            break;
                    }
                }
                else
                {
                    // A cell that is not editable also clears the editor, so a previous cell's
                    // editor is not reused.
                    m_curEditor = null;
                }
                // Only text editors whose first side button is shown accept drops; of the cases
                // above, only the kana name field shows it.
                if (m_curEditor == txtEditorStr_Cd || m_curEditor == txtEditorStr_Nm)
                {
                    var vCurEditor = (Ctl_GcColorText)m_curEditor;
                    if (vCurEditor.SideButtons.Count > 0 && vCurEditor.SideButtons[0].Visible != GrapeCity.Win.Editors.ButtonVisibility.NotShown)
                    {
                        vCurEditor.DropDown.AllowDrop = true;
                    }
                }

                // 独自エディタが見つかった時は、同定文脈解析の判定のためTag変数へFldIdxを格納
                if (!(m_curEditor == null))
                {
                    // CellUpdateFromEditor reads this Tag back to decide which field it is
                    // writing, and it stops with an error message if the Tag is not numeric.
                    m_curEditor.Tag = Wk_FldIdx;
                }
            }
            catch (Exception ex)
            {
                // Frame 0 is this method, so the message names the class and method where the
                // exception was caught.
                StackFrame wFrame = new StackTrace().GetFrame(0);
                wMsg = ex.Message + "\r\n\r\n" + wFrame.GetMethod().ReflectedType.ToString() + "\r\n" + wFrame.GetMethod().Name;
            }
            finally
            {
                if ("" != wMsg)
                {
                    MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
            }
        }

        /// <summary>現在セルの内容をエディタへ表示する</summary>
        private void EditorUpdateFromCell()
        {
            // Wk_TopCurRow receives the first row of the record block from GetSpdFldIdx, and
            // related fields are addressed from it by their Dan offset.
            int Wk_FldIdx = 0, Wk_TopCurRow = 0;
            string wMsg = "";
            int fl_ComboBox = 0;
            string Wk_DenkuCd;
            int DenkuIndex;
            string Wk_KozaCd;
            decimal fl_Num;
            GrapeCity.Win.Editors.ValueSignControl fl_ValueSign = GrapeCity.Win.Editors.ValueSignControl.Both;
            try
            {
                // Nothing to load when SetEditor chose no editor.
                if (m_curEditor == null) { return; }
                SpdComm2.GetSpdFldIdx(ref m_SpdInfo, m_curRow, m_curCol, ref Wk_FldIdx, ref Wk_TopCurRow);
                // The code in field 14 of the block is read for every editor type, because the
                // combo index and the numeric sign both depend on its position in m_Denku.
                Wk_DenkuCd = SpdComm.GetCellValue_String(ref spd1_Main, Wk_TopCurRow + m_SpdInfo.Fld[14].Dan, m_SpdInfo.Fld[14].Retu);
                DenkuIndex = FK07.FK07_GetDenkuIdx(ref m_Denku, Wk_DenkuCd);

                // エディタの種類ごとにセル内容を表示
                switch (Information.TypeName(m_curEditor))
                {
                    case "Ctl_GcColorText":
                        {
                            var vEditor = (Ctl_GcColorText)m_curEditor;
                            vEditor.Text = SpdComm.GetCellValue_String(ref spd1_Main, m_curRow, m_curCol);
                            vEditor.Modified = false;
                            break;
                        }

                    case "Ctl_GcColorNum":
                        {
                            fl_Num = SpdComm.GetCellValue_Decimal(ref spd1_Main, m_curRow, m_curCol);
                            if (Wk_FldIdx == (int)SPD_D81_Meisai.ShiharaiKingaku
                                || Wk_FldIdx == (int)SPD_D81_Meisai.Tesuuryou)
                            {
                                // The sign rule is the product of SUR_FUGO and TANKA_FUGO, and
                                // KNG_FUGO is used when that product is 0. For example, -1 times 1
                                // gives -1, and with a cell value of 0 or less the editor then
                                // allows only negative input; a positive value keeps both signs
                                // allowed.
                                int wFugo = m_Denku[DenkuIndex].SUR_FUGO * m_Denku[DenkuIndex].TANKA_FUGO;
                                if (wFugo == 0)
                                {
                                    wFugo = m_Denku[DenkuIndex].KNG_FUGO;
                                }
                                // A positive value under a -1 rule still gets Both, so an existing
                                // value outside the rule can still be shown and edited.
                                if (wFugo == -1 && fl_Num <= 0M)
                                {
                                    fl_ValueSign = GrapeCity.Win.Editors.ValueSignControl.Negative;
                                }
                                else
                                {
                                    fl_ValueSign = GrapeCity.Win.Editors.ValueSignControl.Both;
                                }
                            }
                            var vEditor = (Ctl_GcColorNum)m_curEditor;
                            vEditor.ValueSign = fl_ValueSign;
                            vEditor.Value = fl_Num;
                            vEditor.Modified = false;
                            break;
                        }

                    case "Ctl_GcColorDate":
                        {
                            var vEditor = (Ctl_GcColorDate)m_curEditor;
                            vEditor.Text = SpdComm.GetCellValue_Date(ref spd1_Main, m_curRow, m_curCol);
                            vEditor.Modified = false;
                            break;
                        }

                    case "Ctl_GcColorCombo":
                        {
                            var vEditor = (Ctl_GcColorCombo)m_curEditor;
                            switch (Wk_FldIdx)
                            {
                                case (int)SPD_D81_Meisai.DenkuCd:
                                    // The Denku combo is set by position, so its items must be in
                                    // the same order as m_Denku.
                                    fl_ComboBox = DenkuIndex;
                                    vEditor.SelectedIndex = fl_ComboBox;
                                    vEditor.Modified = false;
                                    break;
                                case (int)SPD_D81_Meisai.KozaCode:
                                    Wk_KozaCd = SpdComm.GetCellValue_String(ref spd1_Main, Wk_TopCurRow + m_SpdInfo.Fld[16].Dan, m_SpdInfo.Fld[16].Retu);
                                    // The Koza code comes from field 16 of the block, not from the
                                    // displayed cell; a code not found (negative index) falls back
                                    // to the first item.
                                    fl_ComboBox = FK07.FK07_GetKozaIdx(ref m_Koza, Wk_KozaCd, 0);
                                    if (fl_ComboBox < 0)
                                    {
                                        fl_ComboBox = 0;
                                    }
                                    vEditor.SelectedIndex = fl_ComboBox;
                                    vEditor.Modified = false;
                                    break;
                            }
                            break;
                        }
                }

                // Both input holders are reinitialized after every load that gets this far, so the
                // new cell starts from their initialized state.
                m_MeisaiInput_Koza.Initialize();
                m_MeisaiInput_Toksk.Initialize();
            }
            catch (Exception ex)
            {
                StackFrame wFrame = new StackTrace().GetFrame(0);
                wMsg = ex.Message + "\r\n\r\n" + wFrame.GetMethod().ReflectedType.ToString() + "\r\n" + wFrame.GetMethod().Name;
            }
            finally
            {
                if ("" != wMsg)
                {
                    MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
            }
        }

        /// <summary>Editorの残コントロール位置をセルに合わせて移動</summary>
        private void ResizeEditor()
        {
            System.Drawing.Rectangle GridRect;
            GridRect = new System.Drawing.Rectangle();
            if (m_curEditor != null)
            {
                // Example: a cell at left 100, top 40, 80 wide and 20 high puts the editor at
                // 102,42 with size 76 by 16, a 2-pixel inset on every side.
                GridRect = SpdComm.GetCellRectangle(ref spd1, ref spd1_Main, m_curRow, m_curCol);
                var vBase = m_curEditor;
                vBase.Width = GridRect.Width - 4;  // の分を調整
                vBase.Height = GridRect.Height - 4;
                vBase.Left = GridRect.Left + 2;
                vBase.Top = GridRect.Top + 2;
            }
        }

        /// <summary>Editorのアクティブ状態を解除後、非表示</summary>
        /// <param name="PI_SpdFocus">
        /// Editor非表示後にフォーカスをスプレッドにセットするか
        /// </param>
        private void HideEditor(bool PI_SpdFocus = true)
        {
            string wMsg = "";
            try
            {
                // With no active editor there is nothing to commit or hide.
                if (m_curEditor == null) { return; }
                // The value is committed before hiding, while m_curEditor and its Tag are still
                // set, because CellUpdateFromEditor needs both.
                CellUpdateFromEditor();
                m_curEditor.Hide();
                // スプレッドへフォーカス、現在のEditorを解除
                if (PI_SpdFocus)
                {
                    this.spd1.Focus();
                }
                // Cleared last, so if a step above throws, m_curEditor stays set and the message
                // box reports the error.
                m_curEditor = null;
            }
            catch (Exception ex)
            {
                StackFrame wFrame = new StackTrace().GetFrame(0);
                wMsg = ex.Message + "\r\n\r\n" + wFrame.GetMethod().ReflectedType.ToString() + "\r\n" + wFrame.GetMethod().Name;
            }
            finally
            {
                if ("" != wMsg)
                {
                    MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
            }
        }

        /// <summary>
        /// Editorの表示内容を各スプレッドセル(Sheet.Value)へ格納
        /// </summary>
        /// <remarks>m_curRow, m_curColはスプレッドの引数とする場合もあるが、あくまで認識はカレントセルとする</remarks>
        private void CellUpdateFromEditor(Control PI_NewFocusCtl = null)
        {
            string wMsg = "";
            // Starts at -1 so an editor whose Tag is not numeric is caught by the check below.
            int Wk_FldIdx = -1;
            int Wk_TopCurRow;
            bool fl_Modified = false;
            string fl_Text = "";
            decimal fl_Num;
            fl_Num = 0M;
            int fl_ComboBox = 0;
            string fl_ComboBoxText = "";
            string fl_ComboBoxValue = "";
            bool Flg;
            Flg = false;
            bool FlgSub;

            try
            {
                if (m_curEditor == null) { return; }

                // メインスプレッドの表示行の入力支援エディタ時は、これへフォーカスをセットして(ロストフォーカスを発生)にして表示内容反映
                this.ActiveControl = btnF12;
                // When the caller names the control that should get focus next, focus goes there
                // instead of back to the editor.
                if (PI_NewFocusCtl == null)
                {
                    this.ActiveControl = m_curEditor;
                } else
                {
                    this.ActiveControl = PI_NewFocusCtl;
                }

                // Rounds down to the first row of the record block; for example, with DanSuu 2 and
                // current row 5, 5 minus 1 gives 4. All writes below use this row plus each
                // field's Dan offset.
                Wk_TopCurRow = m_curRow - (m_curRow % m_SpdInfo.DanSuu);

                // 制御用タグ値の取得(これは参照のみで変更は厳禁)
                if (Information.IsNumeric(m_curEditor.Tag))
                {
                    Wk_FldIdx = Conversions.ToInteger(m_curEditor.Tag);
                }
                if (Wk_FldIdx == -1)
                {
                    wMsg = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)\r\n"
                        + "m_curEditor.Tag = " + Conversions.ToString(m_curEditor.Tag);
                    // The early return still reaches the finally block, which shows this message.
                    return;
                }

                // エディタの種類ごとに内容取得を分岐
                switch (Microsoft.VisualBasic.Information.TypeName(m_curEditor))
                {
                    case "Ctl_GcColorText":
                        {
                            var vEditor = (Ctl_GcColorText)m_curEditor;
                            fl_Modified = vEditor.Modified;
                            // Text is trimmed before it is stored, so leading and trailing spaces
                            // are never written back.
                            fl_Text = Strings.Trim(vEditor.Text);
                            break;
                        }

                    case "Ctl_GcColorNum":
                        {
                            var vEditor = (Ctl_GcColorNum)m_curEditor;
                            fl_Modified = vEditor.Modified;
                            fl_Num = vEditor.Value.Value;
                            break;
                        }

                    case "Ctl_GcColorDate":
                        {
                            var vEditor = (Ctl_GcColorDate)m_curEditor;
                            fl_Modified = vEditor.Modified;
                            // An empty date leaves fl_Text as "", so the cell is written with an
                            // empty string and cleared.
                            if (vEditor.Value != null)
                            {
                                fl_Text = Strings.Trim(vEditor.Text);
                            }

                            break;
                        }

                    case "Ctl_GcColorCombo":
                        {
                            var vEditor = (Ctl_GcColorCombo)m_curEditor;
                            fl_Modified = vEditor.Modified;
                            // A list-style combo yields its index, its item Tag as the code and
                            // its item text as the name; other styles yield only the trimmed text.
                            if (vEditor.DropDownStyle == ComboBoxStyle.DropDownList)
                            {
                                fl_ComboBox = vEditor.SelectedIndex;
                                fl_ComboBoxValue = Conversions.ToString(vEditor.SelectedItem.Tag);
                                fl_ComboBoxText = vEditor.SelectedItem.Text;
                            }
                            else
                            {
                                fl_Text = Strings.Trim(vEditor.Text);
                            }
                            break;
                        }
                }

                // 変更なしならば終了
                if (!fl_Modified) { return; }

                // 制御用タグ値からスプレッド項目固有の入力検証
                string Wk_DenkuCd;
                // The block's code in field 14 is read before the switch, so for a DenkuCd change
                // it still holds the previous code; the fee check at the end uses this value too.
                Wk_DenkuCd = SpdComm.GetCellValue_String(ref spd1_Main, Wk_TopCurRow + m_SpdInfo.Fld[14].Dan, m_SpdInfo.Fld[14].Retu);
                int DenkuIndex = FK07.FK07_GetDenkuIdx(ref m_Denku, Wk_DenkuCd);

                switch (Wk_FldIdx)
                {
                    case (int)SPD_D81_Meisai.DenkuCd:
                        // The selected code goes into field 14 of the block; the name, the second
                        // write and SpdInput_On_Denku follow only when this write leaves Flg true.
                        SpdComm.SetCellValue_String(ref spd1_Main, Wk_TopCurRow + m_SpdInfo.Fld[14].Dan, m_SpdInfo.Fld[14].Retu, fl_ComboBoxValue, ref Flg);
                        if (Flg)
                        {
                            FlgSub = false;
                            SpdComm.SetCellValue_String(ref spd1_Main, Wk_TopCurRow + m_SpdInfo.Fld[(int)SPD_D81_Meisai.DenkuCd].Dan, m_SpdInfo.Fld[(int)SPD_D81_Meisai.DenkuCd].Retu, fl_ComboBoxText, ref FlgSub);
                            // 強制的に預金科目マスタの文脈を参照させるため、現在値はnothingとして扱う
                            SpdInput_On_Denku(Wk_TopCurRow, true);
                        }
                        break;
                    case (int)SPD_D81_Meisai.KozaCode:
                        // The combo index is used directly as an index into m_Koza, so the Koza
                        // combo items must be in the same order as m_Koza.
                        SpdComm.SetCellValue_String(ref spd1_Main, Wk_TopCurRow + m_SpdInfo.Fld[16].Dan, m_SpdInfo.Fld[16].Retu, m_Koza[fl_ComboBox].KOZA_CD, ref Flg);
                        if (Flg)
                        {
                            FlgSub = false;
                            SpdComm.SetCellValue_String(ref spd1_Main, Wk_TopCurRow + m_SpdInfo.Fld[(int)SPD_D81_Meisai.KozaCode].Dan, m_SpdInfo.Fld[(int)SPD_D81_Meisai.KozaCode].Retu, m_Koza[fl_ComboBox].KOZA_NM, ref FlgSub);
                            FlgSub = false;
                            // Field 7 gets the name that GetKozaSyuNm returns for the chosen
                            // account's KOZA_SYU.
                            SpdComm.SetCellValue_String(ref spd1_Main, Wk_TopCurRow + m_SpdInfo.Fld[7].Dan, m_SpdInfo.Fld[7].Retu, GetKozaSyuNm(m_Koza[fl_ComboBox].KOZA_SYU), ref FlgSub);
                        }
                        break;
                    case (int)SPD_D81_Meisai.FurikomiBi:
                        // Flg is passed by reference to each write; the code after it treats a
                        // true value as a change that has been stored.
                        SpdComm.SetCellValue_Date(ref spd1_Main, Wk_TopCurRow + m_SpdInfo.Fld[(int)SPD_D81_Meisai.FurikomiBi].Dan, m_SpdInfo.Fld[(int)SPD_D81_Meisai.FurikomiBi].Retu, fl_Text, ref Flg);
                        if (Flg && fl_Text.Trim() != "")
                        {
                            string Wk_KijituYmd;
                            // The text is parsed as year-month-day and moved forward by
                            // TEGATA_SITE days; the result, formatted as yyyyMMdd, becomes the
                            // ShiharaiJitsuseki date. A blank date skips this, so the second date
                            // keeps its value.
                            var Wk_Kijitu = Com06.Com06_ToDate(fl_Text, Com06.DATESTR_TYPE.YMD).AddDays(m_Sirsk.TEGATA_SITE);
                            Wk_KijituYmd = Wk_Kijitu.ToString("yyyyMMdd", CultureInfo.InvariantCulture);
                            FlgSub = false;
                            SpdComm.SetCellValue_Date(ref spd1_Main, Wk_TopCurRow + m_SpdInfo.Fld[(int)SPD_D81_Meisai.ShiharaiJitsuseki].Dan, m_SpdInfo.Fld[(int)SPD_D81_Meisai.ShiharaiJitsuseki].Retu, Wk_KijituYmd, ref FlgSub);
                        }
                        break;
                    case (int)SPD_D81_Meisai.ShiharaiJitsuseki:
                        SpdComm.SetCellValue_Date(ref spd1_Main, Wk_TopCurRow + m_SpdInfo.Fld[(int)SPD_D81_Meisai.ShiharaiJitsuseki].Dan, m_SpdInfo.Fld[(int)SPD_D81_Meisai.ShiharaiJitsuseki].Retu, fl_Text, ref Flg);
                        break;
                    case (int)SPD_D81_Meisai.ShiharaiKingaku:
                        SpdComm.SetCellValue_Decimal(ref spd1_Main, Wk_TopCurRow + m_SpdInfo.Fld[(int)SPD_D81_Meisai.ShiharaiKingaku].Dan, m_SpdInfo.Fld[(int)SPD_D81_Meisai.ShiharaiKingaku].Retu, fl_Num, ref Flg);
                        break;
                    case (int)SPD_D81_Meisai.Tesuuryou:
                        SpdComm.SetCellValue_Decimal(ref spd1_Main, Wk_TopCurRow + m_SpdInfo.Fld[(int)SPD_D81_Meisai.Tesuuryou].Dan, m_SpdInfo.Fld[(int)SPD_D81_Meisai.Tesuuryou].Retu, fl_Num, ref Flg);
                        break;
                    case (int)SPD_D81_Meisai.FurikomiKokyakuKn:
                        // The code goes to field 17 from m_MeisaiInput_Toksk, not from the editor
                        // text, and the short name is written to the visible cell only when the
                        // code write leaves Flg true.
                        SpdComm.SetCellValue_String(ref spd1_Main, Wk_TopCurRow + m_SpdInfo.Fld[17].Dan, m_SpdInfo.Fld[17].Retu, m_MeisaiInput_Toksk.TOKSK_CD, ref Flg);
                        if (Flg)
                        {
                            FlgSub = false;
                            SpdComm.SetCellValue_String(ref spd1_Main, Wk_TopCurRow + m_SpdInfo.Fld[(int)SPD_D81_Meisai.FurikomiKokyakuKn].Dan, m_SpdInfo.Fld[(int)SPD_D81_Meisai.FurikomiKokyakuKn].Retu, m_MeisaiInput_Toksk.TOKSK_RM, ref FlgSub);
                        }
                        break;
                    case (int)SPD_D81_Meisai.DenkuNm:
                    case (int)SPD_D81_Meisai.FurikomiKokyakuCd:
                        // These two fields are written straight to their own cell through the
                        // field index held in the Tag.
                        SpdComm.SetCellValue_String(ref spd1_Main, Wk_TopCurRow + m_SpdInfo.Fld[Wk_FldIdx].Dan, m_SpdInfo.Fld[Wk_FldIdx].Retu, fl_Text, ref Flg);
                        break;
                    case (int)SPD_D81_Meisai.GyoNo:
                        break;
                    default:
                        {
                            // スプレッド記入明細項目Idxが検知できない場合
                            wMsg = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)\r\n"
                                + "m_curEditor.Tag = " + Conversions.ToString(m_curEditor.Tag);
                            // Reached only by a field index that no case above handles; the
                            // finally block shows the message.
                            return;
                        }
                }

                // 変更確定時の共通処理
                if (Flg)
                {
                    // エディタで強制的に行追加していた場合は通常へ戻す
                    if (m_GamenKyoka.RowAdd && Wk_TopCurRow == spd1_Main.RowCount - m_SpdInfo.DanSuu)
                    {
                        // When deleting rows is allowed, the row-number cell of the block just
                        // filled is unlocked and made editable.
                        if (m_GamenKyoka.RowDel)
                        {
                            ref var vGyoNoFld = ref m_SpdInfo.Fld[(int)SPD_D81_Meisai.GyoNo];
                            spd1_Main.Cells[Wk_TopCurRow + vGyoNoFld.Dan, vGyoNoFld.Retu].Locked = false;
                            SpdComm.SetCellState_Editable(ref spd1_Main, Wk_TopCurRow + vGyoNoFld.Dan, vGyoNoFld.Retu, true);
                        }

                        // The new block starts with the entry of m_Denku at m_nInitDenkuIdx.
                        FK07.gtypFK07Denku initDenku = m_Denku[m_nInitDenkuIdx];
                        SpdAddNewRow(spd1_Main.RowCount, initDenku.DENKU_CD, initDenku.DENKU_RM);
                        SpdReNumber();  // 行追加に伴う再テキスト入力
                    }

                    // Totals are recalculated only after a change to the amount or the fee.
                    if (Wk_FldIdx == (int)SPD_D81_Meisai.ShiharaiKingaku
                        || Wk_FldIdx == (int)SPD_D81_Meisai.Tesuuryou)
                    {
                        RefreshTotal(Wk_TopCurRow);
                    }
                    // Every stored change enables the update button, including changes that need
                    // no total.
                    ChangeKosinBtnStateToCanUse(); // 更新ボタン有効
                }

                // Fee detail rows are added only when TESUURYO_FL is Senpou, chkFbFl is checked
                // and the block's code read before the switch equals "310".
                if (m_Sirsk.TESUURYO_FL == FKDef.genmTesuuryoFl.Senpou && chkFbFl.Checked && Wk_DenkuCd == "310")
                {
                    if (Wk_FldIdx == (int)SPD_D81_Meisai.ShiharaiKingaku 
                        || Wk_FldIdx == (int)SPD_D81_Meisai.KozaCode)
                    {
                        // Flg must be true, so an amount or Koza edit that stored nothing adds no
                        // fee detail.
                        if (Flg)
                        {
                            SpdAutoAdd_TesuuryoMeisai(Wk_TopCurRow);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                StackFrame wFrame = new StackTrace().GetFrame(0);
                wMsg = ex.Message + "\r\n\r\n" + wFrame.GetMethod().ReflectedType.ToString() + "\r\n" + wFrame.GetMethod().Name;
            }
            finally
            {
                if ("" != wMsg)
                {
                    MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
            }
        }

        /// <summary>エディタ上でTabキーが押された時、スプレッドの次のコントロールへフォーカスを移す</summary>
        protected override bool ProcessDialogKey(Keys keyData)
        {
            // Mid is 1-based, so this takes characters 4 to 9 of the control name; for example,
            // "txtEditorNum" and "cboEditor_Denku" both give "Editor".
            switch (Strings.Mid(ActiveControl.Name, 4, 6) ?? "")
            {
                case "Editor":
                    {
                        switch (keyData)
                        {
                            case Keys.Tab:
                                {
                                    // On an editor, Tab moves focus to the next control after spd1
                                    // through Com09.SetFocusToNextControl instead of the default
                                    // dialog-key handling.
                                    Com09.SetFocusToNextControl(this, spd1, true, true, true);
                                    break;
                                }

                            default:
                                return base.ProcessDialogKey(keyData);
                        }

                        break;
                    }

                default:
                    {
                        return base.ProcessDialogKey(keyData);
                    }

            }

            // Returning true marks the Tab key as handled, so the base class does not move focus
            // as well.
            return true;
        }
    }
}
