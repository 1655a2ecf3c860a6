/*
 * Handles keyboard navigation, help text and mode changes for a slip-entry form whose labels
 * describe stock receipts, stock issues and moves between warehouses. FncItiranKeyDown moves the
 * editor between cells of the grid spd1_Main, using the shared cursor fields m_curRow and m_curCol
 * and the layout in m_SpdInfo. It also maps Ctrl+I, Ctrl+U and Ctrl+D to the row menu handlers.
 * ShowSetumei writes one help sentence into lblSetumei for a header control, a button or a grid
 * field. SubModeAdd_1 and SubModeEdit_1 reset the key area (m_Target, warehouse codes, combo
 * items), and SubModeAdd_2 validates that key and opens detail entry; each then calls
 * SubChangeMode. Every method collects its error text in strMsg and shows it once, from finally,
 * in a message box titled C_GAMEN_NAME.
 */
using System;
using System.Diagnostics;
using System.Windows.Forms;
using GrapeCity.Win.Editors;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using static MiteRio.FK02;
using static MiteRio.MDL_Main;

namespace MiteRio
{
    public partial class FRM_D41_001 : FRM_COM01_001
    {

        // 園芸進行管理 / 入出庫(FkHb_D41)

        private bool FncItiranKeyDown(System.Object sender, KeyEventArgs e)
        {
            // SearchNextCell writes the target cell into these two variables; if they come back
            // equal to m_curRow and m_curCol, no move is possible and the key is left to default
            // handling.
            int intTmpRow = 0;
            int intTmpCol = 0;
            // A non-empty strMsg is shown in finally. Besides the catch block, ChangeMenuEnabled
            // can fill it through its ref argument.
            string strMsg = "";

            // The method returns e.Handled. It becomes true only when the editor was moved to
            // another cell or a Ctrl shortcut was matched, so returning early leaves the flag as
            // the caller passed it.
            try
            {

                // ｺﾝｺﾞが表示中は Enter のみ
                if (CtlDef.GetCustomControlIsDroppedDown(sender))
                    return e.Handled;

                // Arrow keys and Enter with any modifier held fall through with e.Handled
                // untouched, leaving them to the grid or editor.
                switch (e.KeyCode)
                {
                    case Keys.Return:
                        if (e.Control | e.Alt | e.Shift)
                            break;

                        // Enter first pushes the editor's current value into the cell, then
                        // searches with NextEditableNoSkip; arrow keys skip this step.
                        this.CellUpdateFromEditor(null);
                        SpdComm2.SearchNextCell(ref m_SpdInfo, ref spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.NextEditableNoSkip, ref intTmpRow, ref intTmpCol);
                        // No other editable cell was found, so the active cell and editor stay as
                        // they are.
                        if (intTmpRow == m_curRow && intTmpCol == m_curCol) return e.Handled;

                        e.Handled = true;
                        // The editor is hidden before the active cell changes and shown again at
                        // the new cell. Enter passes true as the last ShowEditor argument, while
                        // the arrow keys pass false.
                        HideEditor(true);
                        this.spd1_Main.SetActiveCell(intTmpRow, intTmpCol);
                        ShowEditor(intTmpRow, intTmpCol, true, true);
                        break;

                    case Keys.Up:
                        if (e.Control | e.Alt | e.Shift)
                            break;

                        // Row 0 is the top row, so Up does nothing here and the key is not marked
                        // handled.
                        if (this.m_curRow == 0)  // 上に行けない
                            break;

                        SpdComm2.SearchNextCell(ref m_SpdInfo, ref spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.Up, ref intTmpRow, ref intTmpCol);
                        if (intTmpRow == m_curRow && intTmpCol == m_curCol) return e.Handled;

                        e.Handled = true;
                        HideEditor(true);
                        this.spd1_Main.SetActiveCell(intTmpRow, intTmpCol);
                        ShowEditor(intTmpRow, intTmpCol, true, false);
                        break;

                    case Keys.Down:
                        if (e.Control | e.Alt | e.Shift)
                            break;

                        // RowCount - 1 is the last grid row; Down from there is not handled.
                        if (this.m_curRow == spd1_Main.RowCount - 1)  // 下に行けない
                            break;

                        SpdComm2.SearchNextCell(ref m_SpdInfo, ref spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.Down, ref intTmpRow, ref intTmpCol);
                        if (intTmpRow == m_curRow && intTmpCol == m_curCol) return e.Handled;

                        e.Handled = true;
                        HideEditor(true);
                        this.spd1_Main.SetActiveCell(intTmpRow, intTmpCol);
                        ShowEditor(intTmpRow, intTmpCol, true, false);
                        break;

                    case Keys.Left:
                        if (e.Control | e.Alt | e.Shift)
                            break;

                        // Column 0 is the leftmost cell, so Left is not handled.
                        if (this.m_curCol == 0) // 左に行けない
                            break;

                        // **ｺﾝｺﾞが編集中の時はコンボ内で左移動を有効にする)**
                        //   →EditorTriggerKeysプロパティにLeftを追加しておく
                        //     →FncItiranKeyDown側にカーソル位置制御を追加しておく
                        //Editorがテキスト編集中は特殊処理
                        if (sender is GcTextBox)
                        {
                            GcTextBox work = (GcTextBox)sender;
                            // Note: 選択位置から左に行ける時も入力中でない時は無視して以降を処理したいので、
                            //       メモ: 何文字目の左かで選択位置を表すと、
                            //             abc|  の時 SelectionStart=3、 SelectionLength=0
                            //             a|bc  の時 SelectionStart=1、 SelectionLength=0
                            //             ab|c  の時 SelectionStart=2、 SelectionLength=0
                            //            |abc  の時 SelectionStart=0、 SelectionLength=0
                            //             a[b]c    SelectionStart=1、 SelectionLength=1
                            if (!(work.ReadOnly | (work.SelectionStart == 0 & work.SelectionLength == 0)))
                                // 編集中で選択位置が最初の以外の時、こちらで処理はしない
                                break;
                        }
                        else if (sender is GcNumber)
                        {
                            GcNumber work = (GcNumber)sender;
                            // A GcNumber editor follows the same rule: Left leaves the cell only
                            // when it is read-only or the caret is at position 0 with no
                            // selection.
                            if (!(work.ReadOnly | (work.SelectionStart == 0 & work.SelectionLength == 0)))
                                break;
                        }

                        SpdComm2.SearchNextCell(ref m_SpdInfo, ref spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.Left, ref intTmpRow, ref intTmpCol);
                        if (intTmpRow == m_curRow && intTmpCol == m_curCol) return e.Handled;

                        e.Handled = true;
                        HideEditor(true);
                        this.spd1_Main.SetActiveCell(intTmpRow, intTmpCol);
                        ShowEditor(intTmpRow, intTmpCol, true, false);
                        break;

                    case Keys.Right:
                        if (e.Control | e.Alt | e.Shift)
                            break;

                        // ColCnt_Dsp - 1 is the last displayed column, so Right is not handled
                        // there.
                        if (this.m_curCol == (m_SpdInfo.ColCnt_Dsp - 1)) // 右に行けない
                            break;

                        // **ｺﾝｺﾞが編集中の時はコンボ内で右移動を有効にする)**
                        //   →EditorTriggerKeysプロパティにRightを追加しておく
                        //     →FncItiranKeyDown側にカーソル位置制御を追加しておく
                        //Editorがテキスト編集中は特殊処理
                        if (sender is GcTextBox)
                        {
                            GcTextBox work = (GcTextBox)sender;
                            // This mirrors the Left rule at the other end. For "abc" the cell
                            // changes only when SelectionStart=3 and SelectionLength=0, or when
                            // the box is ReadOnly; a selection such as a[b]c keeps the key in the
                            // text box.
                            if (!(work.ReadOnly | (work.SelectionStart == work.Text.Length & work.SelectionLength == 0)))
                                // 編集中で選択位置が最後以外の時、こちらで処理はしない
                                break;
                        }
                        else if (sender is GcNumber)
                        {
                            GcNumber work = (GcNumber)sender;
                            // A GcNumber editor uses the same end-of-text test before Right moves
                            // to the next cell.
                            if (!(work.ReadOnly | (work.SelectionStart == (work.Text.Length) & work.SelectionLength == 0)))
                                break;
                        }

                        SpdComm2.SearchNextCell(ref m_SpdInfo, ref spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.Right, ref intTmpRow, ref intTmpCol);
                        if (intTmpRow == m_curRow && intTmpCol == m_curCol) return e.Handled;

                        e.Handled = true;
                        HideEditor(true);
                        this.spd1_Main.SetActiveCell(intTmpRow, intTmpCol);
                        ShowEditor(intTmpRow, intTmpCol, true, false);
                        break;

                    // メニューショートカットキーの擬似対応
                    case Keys.I:
                        if (e.Control == true & e.Alt == false & e.Shift == false)
                        {
                            e.Handled = true;
                            // A non-zero result stops here. Any text it put into strMsg is shown
                            // by the finally block.
                            if (ChangeMenuEnabled(m_curRow, ref strMsg) != 0)
                                break;
                            if (this.mnuRowIns.Enabled)
                                mnuRowIns_Click(mnuRowIns, null);
                        }
                        break;

                    case Keys.U:
                        // Ctrl+U works like Ctrl+I, but calls mnuRowUp_Click and only does so if
                        // that menu item is enabled after ChangeMenuEnabled.
                        if (e.Control == true & e.Alt == false & e.Shift == false)
                        {
                            e.Handled = true;
                            if (ChangeMenuEnabled(m_curRow, ref strMsg) != 0)
                                break;
                            if (this.mnuRowUp.Enabled)
                                mnuRowUp_Click(mnuRowUp, null);
                        }
                        break;

                    case Keys.D:
                        // Ctrl+D works the same way with mnuRowDown.
                        if (e.Control == true & e.Alt == false & e.Shift == false)
                        {
                            e.Handled = true;
                            if (ChangeMenuEnabled(m_curRow, ref strMsg) != 0)
                                break;
                            if (this.mnuRowDown.Enabled)
                                mnuRowDown_Click(mnuRowDown, null);
                        }
                        break;
                }

            }
            catch (Exception ex)
            {
                // Frame 0 of a new StackTrace is this method itself, so the message ends with this
                // class's type name and this method's name.
                StackFrame sf = new StackTrace().GetFrame(0);
                strMsg = ex.Message + "\r\n\r\n" + sf.GetMethod().ReflectedType.ToString() + "\r\n" + sf.GetMethod().Name;
            }
            finally
            {
                // This single exit point means any error from the try block, whether caught or
                // returned by ChangeMenuEnabled, gets exactly one message box.
                if (strMsg != "")
                {
                    MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
            }

            return e.Handled;

        }

        private void ShowSetumei(string PI_CtrlName, int PI_Row = -1, int PI_Col = -1)
        {
            // The label is cleared first. Any control without a case here, btnF11, or a grid field
            // with no matching FLD_ constant therefore leaves it empty.
            lblSetumei.Text = "";

            switch (PI_CtrlName)
            {
                // Control names are not compile-time constants, so each case uses a var pattern
                // with a when guard to compare against the live Name property.
                case var ctrlName when ctrlName == txtDenNo.Name:
                    lblSetumei.Text = "【伝票No】新規時は自動採番されます。修正・削除時は対象の伝票Noを入力します";
                    break;
                case var ctrlName when ctrlName == cboSyoriKbn.Name:
                    lblSetumei.Text = "【処理区分】新規伝票登録時のみ必須項目です。伝票登録後の変更はできません";
                    break;
                case var ctrlName when ctrlName == txtNyuSoukoCd.Name:
                    lblSetumei.Text = "【入庫倉庫】入庫処理/倉庫間移動時の入庫先の倉庫を入力します。必須項目です。伝票登録後の変更はできません";
                    break;
                case var ctrlName when ctrlName == txtSyuSoukoCd.Name:
                    lblSetumei.Text = "【出庫倉庫】出庫処理/倉庫間移動時の出庫元の倉庫を入力します。必須項目です。伝票登録後の変更はできません";
                    break;
                case var ctrlName when ctrlName == txtDenYmd.Name:
                    lblSetumei.Text = "【入出庫日】必須項目です";
                    break;
                case var ctrlName when ctrlName == txtJyuNo.Name:
                    lblSetumei.Text = "【受注No】出庫時のみ入力可能です。入力することで受注No別原価表の集計にこの出庫データが加味されます";
                    break;
                case var ctrlName when ctrlName == txtTanCd.Name:
                    lblSetumei.Text = "【担当者】新規時はログオン担当者が初期設定されます。必須項目です";
                    break;
                case var ctrlName when ctrlName == txtTekiCd.Name:
                    lblSetumei.Text = "【摘要コード】事前に摘要マスタで登録しておいたコードを入力することで摘要文の入力の手間を省きます";
                    break;
                case var ctrlName when ctrlName == txtTekiNm1.Name:
                    lblSetumei.Text = "【摘要１】摘要コード入力時にマスタの内容で自動設定されます";
                    break;
                case var ctrlName when ctrlName == txtTekiNm2.Name:
                    lblSetumei.Text = "【摘要２】摘要コード入力時にマスタの内容で自動設定されます";
                    break;

                // 明細左下ボタン
                case var ctrlName when ctrlName == btnF5.Name:
                    lblSetumei.Text = "【更新】伝票の新規登録 / 伝票の修正更新 / 伝票の削除 を行います。最終的にこのボタンを押さない限り、システムには反映されません";
                    break;
                case var ctrlName when ctrlName == btnF6.Name:
                    lblSetumei.Text = "【取消】入力/変更内容を破棄して伝票指定に戻ります";
                    break;
                case var ctrlName when ctrlName == btnF7.Name:
                    lblSetumei.Text = "【新規】新たな伝票を入力するためのモードに移行します";
                    break;
                case var ctrlName when ctrlName == btnF8.Name:
                    lblSetumei.Text = "【修正】既存の伝票を修正するためのモードに移行します";
                    break;
                case var ctrlName when ctrlName == btnF9.Name:
                    lblSetumei.Text = "【削除】既存の伝票を削除するためのモードに移行します";
                    break;
                case var ctrlName when ctrlName == btnF10.Name:
                    lblSetumei.Text = "【複写】この伝票をコピーして新規伝票の入力作業を行います";
                    break;
                case var ctrlName when ctrlName == btnF11.Name:
                    // btnF11 matches so it does not fall into the grid default branch, but it sets
                    // no text.
                    break;
                case var ctrlName when ctrlName == btnF12.Name:
                    lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します";
                    break;

                // 明細
                default:
                    {
                        // A PI_CtrlName that matches no header control or button is treated as the
                        // grid. PI_Row and PI_Col must then be a real grid cell, and GetSpdFldIdx
                        // turns them into a logical field index in iFld.
                        int iFld = 0;
                        int iTopRow = 0;
                        SpdComm2.GetSpdFldIdx(ref m_SpdInfo, PI_Row, PI_Col, ref iFld, ref iTopRow);
                        // iFld starts at 0; if GetSpdFldIdx leaves a value that matches no case,
                        // the label stays cleared.
                        switch (iFld)
                        {
                            case FLD_DEL:
                                lblSetumei.Text = "【行削除】この行を削除する場合はチェックをつけて下さい";
                                break;
                            case FLD_DENKU:
                                lblSetumei.Text = "【伝区】リストから選択して下さい";
                                break;
                            case FLD_HIN:
                                lblSetumei.Text = "【商品コード】摘要以外の伝区で必須入力です。入力することで他の項目を入力できるようになります";
                                break;
                            case FLD_HINNM:
                                lblSetumei.Text = "【品名】商品コード入力時にマスタの品名１が自動設定されます";
                                break;
                            case FLD_KIKAKU:
                                lblSetumei.Text = "【型番・規格】商品コード入力時にマスタの品名２が自動設定されます";
                                break;
                            case FLD_SOUKO:
                                lblSetumei.Text = "【倉庫】在庫を増減する倉庫を指定します。F4、Space=倉庫参照";
                                break;
                            case FLD_SUR:
                                lblSetumei.Text = "【数量】入力すると金額が自動的に再計算されます";
                                break;
                            case FLD_TANI:
                                lblSetumei.Text = "【単位】商品コード入力時にマスタの単位が自動設定されます";
                                break;
                            case FLD_BIKOU:
                                lblSetumei.Text = "【備考】この明細に関するコメント等を入力します";
                                break;
                            case FLD_CHECK:
                                lblSetumei.Text = "【チェックマーク】付箋代わりとして利用します";
                                break;
                        }
                    }

                    break;
            }

        }

        // メニュー  新規
        private void SubModeAdd_1()
        {
            string strMsg = "";
            System.Windows.Forms.Control objNext = null;

            // FK01_GetSaiban loads the numbering method and the next number for kind "7" on the
            // default slip date into m_Saiban. A non-zero result returns early with objNext still
            // null, so finally moves focus to the control after pnlKey.
            try
            {
                // 再採番対応
                if (FK01.FK01_GetSaiban(false, "7", m_KjnDate.DefaultDenYmd, ref m_Saiban.SAIBANHOU, ref m_Saiban.DATA_NO, ref m_Saiban.DEN_NO, ref strMsg, ref m_Saiban.MIN_NO, ref m_Saiban.MAX_NO) != 0)
                    return;

                // 入出庫伝票番号の採番
                string strNewDenNo;
                // With manual numbering (Nyuryoku) the slip number starts blank and focus goes to
                // txtDenNo. Otherwise the issued DEN_NO is filled in and focus skips to the
                // processing-category combo.
                if (m_Saiban.SAIBANHOU == FKDef.genmSaibanHou.Nyuryoku)
                {
                    strNewDenNo = "";
                    objNext = txtDenNo;
                }
                else
                {
                    strNewDenNo = Conversions.ToString(m_Saiban.DEN_NO);
                    objNext = cboSyoriKbn;
                }

                // New slips hide combo items 0 and 5. The comment names item 5 as "その他" ("other").
                // SubModeEdit_1 makes both visible again for existing slips.
                cboSyoriKbn.Items[0].Visible = false;
                cboSyoriKbn.Items[5].Visible = false;  // 新規登録では「その他」はなしとする
                m_Target.Initialize();
                this.txtDenNo.Text = strNewDenNo;
                this.txtDenNo.Modified = false;
                // m_nInitSyoriKbnIdx is updated at the end of a successful SubModeAdd_2, so a new
                // slip starts with the category last used for entry.
                this.cboSyoriKbn.SelectedIndex = m_nInitSyoriKbnIdx;
                // The selected item's Tag drives which warehouse fields are visible. SubModeAdd_2
                // uses the same Tag as a detail-type code.
                ChangeSoukoVisible(Conversions.ToString(this.cboSyoriKbn.SelectedItem.Tag));
                this.txtNyuSoukoCd.Text = "";
                this.txtNyuSoukoCd.Modified = false;
                m_NyuSouko.Initialize();
                this.lblNyuSoukoRm.Text = "";
                this.txtSyuSoukoCd.Text = "";
                this.txtSyuSoukoCd.Modified = false;
                m_SyuSouko.Initialize();
                this.lblSyuSoukoRm.Text = "";
                // The mode changes only after all key fields and the m_Target, m_NyuSouko and
                // m_SyuSouko records have been reset.
                SubChangeMode(MyMode.Add_1);
            }
            catch (Exception ex)
            {
                StackFrame sf = new StackTrace().GetFrame(0);
                strMsg = ex.Message + "\r\n\r\n" + sf.GetMethod().ReflectedType.ToString() + "\r\n" + sf.GetMethod().Name;
            }
            finally
            {
                try
                {
                    // Focus errors are swallowed so that the message box below still appears. The
                    // "is object" test is a null check on objNext.
                    Show();
                    if (objNext is object && objNext.Enabled == true)
                    {
                        objNext.Focus();
                    }
                    else
                    {
                        Com09.SetFocusToNextControl(this, pnlKey);
                    }

                    objNext = null;
                }
                catch (Exception ex)
                {
                    // ignore
                }

                if (strMsg != "")
                {
                    MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
            }

        }

        // メニュー  修正/削除
        private void SubModeEdit_1(MyMode PI_Mode)
        {
            string strMsg = "";
            System.Windows.Forms.Control objNext = null;

            try
            {
                // 最初の処理か？

                if (this.m_Mode != MyMode.Edit_1 & this.m_Mode != MyMode.Delete_1)
                {
                    // Both items hidden for new slips are made visible, because an existing slip
                    // may carry any category.
                    cboSyoriKbn.Items[0].Visible = true;
                    cboSyoriKbn.Items[5].Visible = true;
                    m_Target.Initialize();
                    this.txtDenNo.Text = "";
                    this.txtDenNo.Modified = false;
                    this.cboSyoriKbn.SelectedIndex = 0;
                    this.txtNyuSoukoCd.Text = "";
                    this.txtNyuSoukoCd.Modified = false;
                    m_NyuSouko.Initialize();
                    this.lblNyuSoukoRm.Text = "";
                    this.txtSyuSoukoCd.Text = "";
                    this.txtSyuSoukoCd.Modified = false;
                    m_SyuSouko.Initialize();
                    this.lblSyuSoukoRm.Text = "";
                }

                // Edit and delete always start at the slip number, whatever the numbering method.
                objNext = this.txtDenNo;
                SubChangeMode(PI_Mode);
            }
            catch (Exception ex)
            {
                StackFrame sf = new StackTrace().GetFrame(0);
                strMsg = ex.Message + "\r\n\r\n" + sf.GetMethod().ReflectedType.ToString() + "\r\n" + sf.GetMethod().Name;
            }
            finally
            {
                try
                {
                    Show();
                    if (objNext is object && objNext.Enabled == true)
                    {
                        objNext.Focus();
                    }
                    else
                    {
                        Com09.SetFocusToNextControl(this, pnlKey);
                    }

                    objNext = null;
                }
                catch (Exception ex)
                {
                    // ignore
                }

                if (strMsg != "")
                {
                    MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
            }


        }

        // メニュー  入力開始  新規
        private void SubModeAdd_2()
        {
            string strMsg = "";
            System.Windows.Forms.Control objNext = null;

            try
            {
                // The whole form is disabled during setup to block input. finally re-enables it on
                // every path, including the early returns.
                this.Enabled = false;

                HensuuClear_On_DataInput();

                m_NskOld.Initialize();

                // ErrCheck_Add_1 checks the key area. On failure it returns its message and can
                // set objNext through ref, so finally focuses the offending control.
                if (ErrCheck_Add_1(ref objNext, ref strMsg) != 0)
                    return;
                // The date gets the default slip date and stays editable. The receipt-order number
                // and m_Target.JDATA_NO are cleared.
                txtDenYmd.Text = m_KjnDate.DefaultDenYmd;
                txtDenYmd.Modified = false;
                txtDenYmd.ReadOnly = false;
                txtJyuNo.Text = "";
                txtJyuNo.Modified = false;

                m_Target.JDATA_NO = 0;

                // The order-number field is shown only for category index 2, whose quantity header
                // is "出庫数量", and only when g_Settei.Hyoji_ItemValue[0] is true. The help text
                // likewise says the field is for issues only.
                if (this.cboSyoriKbn.SelectedIndex == 2 && g_Settei.Hyoji_ItemValue[0])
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
                }

                this.txtTanCd.Text = FK01.gstrInpMan;
                this.txtTanCd.Modified = false;
                // The logged-on person's code is looked up. A negative result returns, leaving the
                // form in its previous mode. On success the record is read from
                // FK02.gusrFK02_Tanto, so it must be copied right after this call.
                if (FK02.FK02_Search_Tanto(this.txtTanCd.Text, false, FK02.FK02Siyokbn.SiyoAll) < 0)
                    return;
                m_Tanto = FK02.gusrFK02_Tanto;
                lblTanRm.Text = m_Tanto.TAN_RM.Trim();
                lblJigyouRm.Text = m_Tanto.JIGYOU_RM;
                // The person's business-unit code is kept in m_PreVal, and the description code
                // and texts are cleared.
                m_PreVal.JigyouCd = m_Tanto.JIGYOU_CD;
                this.txtTekiCd.Text = "";
                this.txtTekiCd.Modified = false;
                txtTekiNm1.Text = "";
                txtTekiNm2.Text = "";
                int intRet;
                // For index 4 the detail-type list is limited to codes 711, 712 and 790, with 711
                // as the initial entry. For any other index it holds the category Tag plus 790,
                // with the Tag as the initial entry. A negative result aborts with the message in
                // strMsg.
                if (this.cboSyoriKbn.SelectedIndex == 4)
                {
                    intRet = FK07.FK07_SetDenkuLst("7", ref m_Denku, ref cboEditor_Denku, ref strMsg, 1, "(C06.DENKU_CD IN ('711','712', '790'))");
                    if (intRet < 0)
                        return;
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(ref m_Denku, "711");
                }
                else
                {
                    // The filter is built by string concatenation. For a Tag of T it reads
                    // "(C06.DENKU_CD IN ('T', '790'))".
                    intRet = FK07.FK07_SetDenkuLst("7", ref m_Denku, ref cboEditor_Denku, ref strMsg, 1, "(C06.DENKU_CD IN ('" + Conversions.ToString(cboSyoriKbn.SelectedItem.Tag) + "', '790'))");
                    if (intRet < 0)
                        return;
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(ref m_Denku, Conversions.ToString(cboSyoriKbn.SelectedItem.Tag));
                }
                // The per-line warehouse column appears only for category index 4. Other
                // categories hide it.
                if (this.cboSyoriKbn.SelectedIndex == 4)
                    spd1_Main.Columns[m_SpdInfo.Fld[FLD_SOUKO].Retu].Visible = true;
                else
                    spd1_Main.Columns[m_SpdInfo.Fld[FLD_SOUKO].Retu].Visible = false;
                // Dan and Retu give the header row and column of the quantity field. The header
                // text follows the category: 1, 2, 3 and 5 get their own labels, and 0 and 4 fall
                // to the plain "数量".
                var surFld = m_SpdInfo.Fld[FLD_SUR];
                switch (this.cboSyoriKbn.SelectedIndex)
                {
                    case 3:
                        {
                            spd1_Main.ColumnHeader.Cells[surFld.Dan, surFld.Retu].Value = "入出庫数量";
                            break;
                        }

                    case 1:
                        {
                            spd1_Main.ColumnHeader.Cells[surFld.Dan, surFld.Retu].Value = "入庫数量";
                            break;
                        }

                    case 2:
                        {
                            spd1_Main.ColumnHeader.Cells[surFld.Dan, surFld.Retu].Value = "出庫数量";
                            break;
                        }

                    case 5:
                        {
                            spd1_Main.ColumnHeader.Cells[surFld.Dan, surFld.Retu].Value = "差異(出庫)数量";
                            break;
                        }

                    default:
                        {
                            spd1_Main.ColumnHeader.Cells[surFld.Dan, surFld.Retu].Value = "数量";
                            break;
                        }
                }

                // The grid is loaded from m_NskNew.Bd. On failure strMsg holds the reason and the
                // mode does not change.
                if (SetSpdFromList(m_NskNew.Bd, ref strMsg) != 0)
                    return;
                // Totals are recomputed for the freshly loaded grid before the mode switch;
                // RefreshTotal is passed -1.
                RefreshTotal(-1);
                SubChangeMode(MyMode.Add_2);
                // The category index is remembered only after every step has succeeded. Any early
                // return skips it, so the next new slip keeps the previous default.
                m_nInitSyoriKbnIdx = this.cboSyoriKbn.SelectedIndex;
            }
            catch (Exception ex)
            {
                StackFrame sf = new StackTrace().GetFrame(0);
                strMsg = ex.Message + "\r\n\r\n" + sf.GetMethod().ReflectedType.ToString() + "\r\n" + sf.GetMethod().Name;
            }
            finally
            {
                // The form is re-enabled before focusing, because a control inside a disabled form
                // cannot take focus.
                this.Enabled = true;
                try
                {
                    // フォーカスコントロールを元に戻す
                    if (objNext is object && objNext.Enabled == true)
                    {
                        objNext.Focus();
                    }
                    else
                    {
                        // Without a target control, focus moves to the first control after pnlHd,
                        // not pnlKey as in the two methods above.
                        Com09.SetFocusToNextControl(this, pnlHd);
                    }

                    objNext = null;
                }
                catch (Exception ex)
                {
                    // ignore
                }

                if (strMsg != "")
                {
                    MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
            }

        }
    }
}
