/*
 * Fills the help line lblSetumei for FRM_D21_001 and moves its key fields into new, edit or delete
 * mode. ShowSetumei compares a control name with each control's Name. When none matches, it looks
 * up the spread field at the given row and column through SpdComm2.GetSpdFldIdx and m_SpdInfo.
 * SubModeAdd_1 draws numbering through FK01.FK01_GetSaiban into m_Saiban, clears the key fields,
 * m_Sirsk and m_Sihsk, and switches to Add_1. SubModeEdit_1 clears them only when coming from a
 * mode other than Edit_1 and Delete_1. Both finish the same way: they show the form, set focus and
 * report any error.
 */
using System;
using System.Diagnostics;
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;

namespace MiteRio
{
    public partial class FRM_D21_001 : FRM_COM01_001
    {
        /// <summary>
        /// Clears the text first, so a name or field without a case leaves the line blank. The
        /// cases are tried in order, and each guard compares against the control's current Name, so
        /// the first control whose Name equals PI_CtrlName wins.
        /// </summary>
        private void ShowSetumei(string PI_CtrlName, int PI_Row = -1, int PI_Col = -1)
        {
            // Filled by GetSpdFldIdx in the default branch; the control-name cases never read
            // them.
            int intFldIdx = 0, intTopRow = 0;
            lblSetumei.Text = "";
            // A null name becomes empty and, like the empty name sent for spread cells, falls
            // through to the default branch.
            switch (PI_CtrlName ?? "")
            {
                // Each case sets one fixed text and breaks, with no state involved. Giving help to
                // another control means adding one case keyed on its Name.
                case var ctrlName when ctrlName == txtHtuNo.Name:
                    {
                        lblSetumei.Text = "【発注No】新規時は自動採番されます。修正・削除時は対象の発注Noを入力します";
                        break;
                    }

                case var ctrlName when ctrlName == txtJyuNo.Name:
                    {
                        lblSetumei.Text = "【受注No】新規時のみ入力可能です。受注伝票からのリレー入力の場合に入力します。伝票登録後の変更はできません";
                        break;
                    }

                case var ctrlName when ctrlName == txtSirskCd.Name:
                    {
                        lblSetumei.Text = "【仕入先】新規時のみ必須項目です。伝票登録後の変更はできません。ダブルクリックまはたＦ３ボタン押下すると仕入先登録画面が表示されます。";
                        break;
                    }

                case var ctrlName when ctrlName == cboTaxProcFl.Name:
                    {
                        lblSetumei.Text = "【税処理区分】新規時のみ選択可能です";
                        break;
                    }

                // Only a caller passing the panel's own Name reaches this text; the names of its
                // option buttons do not match.
                case var ctrlName when ctrlName == pnlHtuState.Name:
                    {
                        lblSetumei.Text = "【状況】予約の場合、発注扱いにはなりませんが、予定在庫に反映されます";
                        break;
                    }

                case var ctrlName when ctrlName == txtDenYmd.Name:
                    {
                        lblSetumei.Text = "【発注日】必須項目です";
                        break;
                    }

                case var ctrlName when ctrlName == txtSiyoNittei.Name:
                    {
                        lblSetumei.Text = "【使用日程】使用日程を入力します";
                        break;
                    }

                case var ctrlName when ctrlName == txtStartYmd.Name:
                    {
                        lblSetumei.Text = "【開始日】必須項目です";
                        break;
                    }

                case var ctrlName when ctrlName == txtHaitYmd.Name:
                    {
                        lblSetumei.Text = "【納品日】開始日以前の日付のみ入力可能です";
                        break;
                    }

                case var ctrlName when ctrlName == txtHaitTime.Name:
                    {
                        lblSetumei.Text = "【配達時刻】任意項目です";
                        break;
                    }

                case var ctrlName when ctrlName == cboHaitKbn.Name:
                    {
                        lblSetumei.Text = "【配達区分】リストから選択して下さい";
                        break;
                    }

                case var ctrlName when ctrlName == txtHaitJoken.Name:
                    {
                        lblSetumei.Text = "【配達条件】配達条件を入力します";
                        break;
                    }

                case var ctrlName when ctrlName == txtEndYmd.Name:
                    {
                        lblSetumei.Text = "【返却日】開始日以降の日付のみ入力可能です。必須項目です";
                        break;
                    }

                case var ctrlName when ctrlName == txtHenkTime.Name:
                    {
                        lblSetumei.Text = "【返却時刻】任意項目です";
                        break;
                    }

                case var ctrlName when ctrlName == cboHenkKbn.Name:
                    {
                        lblSetumei.Text = "【返却区分】リストから選択して下さい";
                        break;
                    }

                case var ctrlName when ctrlName == txtHenkJoken.Name:
                    {
                        lblSetumei.Text = "【返却条件】返却条件を入力します";
                        break;
                    }

                case var ctrlName when ctrlName == txtKikan.Name:
                    {
                        lblSetumei.Text = "【期間】開始日～返却日までの期間が自動表示されます";
                        break;
                    }

                case var ctrlName when ctrlName == txtTanCd.Name:
                    {
                        lblSetumei.Text = "【担当者】新規時は運用設定により仕入先の担当者か、ログオン担当者の何れかが初期設定されます。必須項目です";
                        break;
                    }

                case var ctrlName when ctrlName == txtGotantou.Name:
                    {
                        lblSetumei.Text = "【先方担当者】先方(仕入先)の担当者の名前を入力します";
                        break;
                    }

                case var ctrlName when ctrlName == txtChokusoCd.Name:
                    {
                        lblSetumei.Text = "【直送先コード】任意項目です";
                        break;
                    }

                case var ctrlName when ctrlName == txtChokusoNm1.Name:
                    {
                        lblSetumei.Text = "【直送先名１】直送先コード入力時にマスタの内容で自動設定されます";
                        break;
                    }

                case var ctrlName when ctrlName == txtChokusoNm2.Name:
                    {
                        lblSetumei.Text = "【直送先名２】直送先コード入力時にマスタの内容で自動設定されます";
                        break;
                    }

                case var ctrlName when ctrlName == txtPostNo.Name:
                    {
                        lblSetumei.Text = "【直送先〒】直送先コード入力時にマスタの内容で自動設定されます";
                        break;
                    }

                case var ctrlName when ctrlName == txtAdr1.Name:
                    {
                        lblSetumei.Text = "【直送先住所１】直送先コード入力時にマスタの内容で自動設定されます";
                        break;
                    }

                case var ctrlName when ctrlName == txtAdr2.Name:
                    {
                        lblSetumei.Text = "【直送先住所２】直送先コード入力時にマスタの内容で自動設定されます";
                        break;
                    }

                case var ctrlName when ctrlName == txtTelNo.Name:
                    {
                        lblSetumei.Text = "【直送先TEL】直送先コード入力時にマスタの内容で自動設定されます";
                        break;
                    }

                case var ctrlName when ctrlName == txtTikuCd.Name:
                    {
                        lblSetumei.Text = "【地区】新規時は運用設定により仕入先の地区が初期設定されます";
                        break;
                    }

                case var ctrlName when ctrlName == txtKenmei.Name:
                    {
                        lblSetumei.Text = "【件名】入力しておくことで伝票検索時の条件にして絞り込むことができます";
                        break;
                    }

                case var ctrlName when ctrlName == txtTekiCd.Name:
                    {
                        lblSetumei.Text = "【摘要コード】事前に摘要マスタで登録しておいたコードを入力することで摘要文の入力の手間を省きます";
                        break;
                    }

                case var ctrlName when ctrlName == txtTekiNm1.Name:
                    {
                        lblSetumei.Text = "【摘要１】摘要コード入力時にマスタの内容で自動設定されます";
                        break;
                    }

                case var ctrlName when ctrlName == txtTekiNm2.Name:
                    {
                        lblSetumei.Text = "【摘要２】摘要コード入力時にマスタの内容で自動設定されます";
                        break;
                    }

                // As with pnlHtuState, only the panel's Name matches here, not its buttons'.
                case var ctrlName when ctrlName == pnlGenkakeFl.Name:
                    {
                        lblSetumei.Text = "【現掛区分】変更すると、明細の伝区が対応するものに置き換わります";
                        break;
                    }

                case var ctrlName when ctrlName == btnMemo.Name:
                    {
                        lblSetumei.Text = "【メモ】メモ入力用の小画面が表示されます";
                        break;
                    }

                case var ctrlName when ctrlName == lblFilePath.Name:
                    {
                        lblSetumei.Text = "【ファイルパス】この伝票と関連するファイル（仕入先からの見積書など）のパスです。参照ボタンから指定できます";
                        break;
                    }

                case var ctrlName when ctrlName == btnFileSansyo.Name:
                    {
                        lblSetumei.Text = "【ファイル　参照】ファイル選択画面を表示します";
                        break;
                    }

                case var ctrlName when ctrlName == btnFileClear.Name:
                    {
                        lblSetumei.Text = "【ファイル　クリア】指定されているファイルパスを指定無しにします";
                        break;
                    }

                case var ctrlName when ctrlName == chkDenchoUpload.Name:
                    {
                        lblSetumei.Text = "【電帳(pdf/png/bmp/jpg/jpeg/csv/txt)アップロード】チェックONで更新すると指定されているファイルをAzureストレージにアップロードします";
                        break;
                    }

                case var ctrlName when ctrlName == txtTorihikiHou.Name:
                    {
                        lblSetumei.Text = "【取引方法】取引方法を入力します";
                        break;
                    }

                case var ctrlName when ctrlName == chkSokuden_Chu.Name:
                    {
                        lblSetumei.Text = "【即時発行チェック】チェックONで伝票登録後に注文書/見積依頼書の即時発行を行います";
                        break;
                    }

                case var ctrlName when ctrlName == txtZeiSum.Name:
                    {
                        lblSetumei.Text = "【内/外税計】伝票毎消費税額が自動計算されます。伝票外税の場合のみ訂正入力可能です";
                        break;
                    }

                // The function-key buttons have cases of their own so that their help never falls
                // through to the spread lookup.
                case var ctrlName when ctrlName == btnF5.Name:
                    {
                        lblSetumei.Text = "【更新】伝票の新規登録 / 伝票の修正更新 / 伝票の削除 を行います。最終的にこのボタンを押さない限り、システムには反映されません";
                        break;
                    }

                case var ctrlName when ctrlName == btnF6.Name:
                    {
                        lblSetumei.Text = "【取消】入力/変更内容を破棄して伝票指定に戻ります";
                        break;
                    }

                case var ctrlName when ctrlName == btnF7.Name:
                    {
                        lblSetumei.Text = "【新規】新たな伝票を入力するためのモードに移行します";
                        break;
                    }

                case var ctrlName when ctrlName == btnF8.Name:
                    {
                        lblSetumei.Text = "【修正】既存の伝票を修正するためのモードに移行します";
                        break;
                    }

                case var ctrlName when ctrlName == btnF9.Name:
                    {
                        lblSetumei.Text = "【削除】既存の伝票を削除するためのモードに移行します";
                        break;
                    }

                case var ctrlName when ctrlName == btnF10.Name:
                    {
                        lblSetumei.Text = "【複写】この伝票をコピーして新規伝票の入力作業を行います";
                        break;
                    }

                // F11 shows no text, but this case is still needed. Without it the F11 button
                // would reach the default branch, and its text would depend on the spread lookup
                // for row -1 and column -1.
                case var ctrlName when ctrlName == btnF11.Name:
                    {
                        break;
                    }

                case var ctrlName when ctrlName == btnF12.Name:
                    {
                        lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します";
                        break;
                    }

                // Reached for the empty name of a spread cell and for any control without a case.
                // When the default row and column of -1 are passed, the result depends on what
                // GetSpdFldIdx returns for them.
                default:
                    {
                        // Turns the sheet row and column into a field index and a top row through
                        // the layout in m_SpdInfo; this method uses only the field index.
                        SpdComm2.GetSpdFldIdx(ref m_SpdInfo, PI_Row, PI_Col, ref intFldIdx, ref intTopRow);
                        // These field indexes are this screen's own numbering. 14 and 15 share the
                        // 備考 text, while 17 and every index above 19 leave the line blank.
                        switch (intFldIdx)
                        {
                            case 0:
                                {
                                    lblSetumei.Text = "【行削除】この行を削除する場合はチェックをつけて下さい";
                                    break;
                                }

                            case 1:
                                {
                                    lblSetumei.Text = "【伝区】リストから選択して下さい";
                                    break;
                                }

                            case 2:
                                {
                                    lblSetumei.Text = "【入荷区分】発注数に対する仕入数の割合を、未納/一部/完納 として表示されます";
                                    break;
                                }

                            case 3:
                                {
                                    lblSetumei.Text = "【商品コード】摘要以外の伝区で必須入力です。入力することで他の項目を入力できるようになります。伝票登録後の変更はできません。ダブルクリックまはたＦ３ボタン押下すると商品登録画面が表示されます。";
                                    break;
                                }

                            case 4:
                                {
                                    lblSetumei.Text = "【品名】商品コード入力時にマスタの品名１が自動設定されます。伝区が「摘要」の場合はF4キーで摘要参照画面が表示されます";
                                    break;
                                }

                            case 5:
                                {
                                    lblSetumei.Text = "【型番・規格】商品コード入力時にマスタの品名２が自動設定されます";
                                    break;
                                }

                            case 6:
                                {
                                    // The 倉庫 text appears only when gunyUSE_SOUKO is Ari;
                                    // otherwise the line stays empty.
                                    if (FK01.gunyUSE_SOUKO == FKDef.genmKyokaKbn.Ari)
                                    {
                                        lblSetumei.Text = "【倉庫】商品コード入力時にマスタの倉庫が自動設定されます。F2=予定在庫一覧表、F3=商品予定表、F4(space)=倉庫参照画面";
                                    }

                                    break;
                                }

                            case 7:
                                {
                                    lblSetumei.Text = "【商品種別】商品コード入力時にマスタの商品種別が自動設定されます";
                                    break;
                                }

                            case 8:
                                {
                                    lblSetumei.Text = "【発注数量】入力すると金額が自動的に再計算されます。F2=予定在庫一覧表、F3=商品予定表";
                                    break;
                                }

                            case 9:
                                {
                                    lblSetumei.Text = "【単位】商品コード入力時にマスタの単位が自動設定されます";
                                    break;
                                }

                            case 10:
                                {
                                    lblSetumei.Text = "【明細終了日】ヘッダの終了日が自動設定されますので、明細ごとに終了日が異なる場合のみ訂正入力して下さい";
                                    break;
                                }

                            case 11:
                                {
                                    lblSetumei.Text = "【明細期間】開始日～明細終了日までの期間が自動表示されます";
                                    break;
                                }

                            case 12:
                                {
                                    lblSetumei.Text = "【発注単価】商品コード入力時に運用設定や仕入先の単価種類などに応じて自動設定されます。F3=仕入単価履歴画面、F4(space)=仕入単価計算画面";
                                    break;
                                }

                            case 13:
                                {
                                    lblSetumei.Text = "【発注金額】自動的に計算されますので基本的には入力不要です";
                                    break;
                                }

                            case 14:
                            case 15:
                                {
                                    lblSetumei.Text = "【備考】この明細に関するコメント等を入力します";
                                    break;
                                }

                            case 16:
                                {
                                    lblSetumei.Text = "【(明細)受注No＆受注行No】特定の受注に原価引当したい場合のみ入力します。F4(space)=受注明細検索画面";
                                    break;
                                }

                            case 18:
                                {
                                    lblSetumei.Text = "【チェックマーク】付箋代わりとして利用します";
                                    break;
                                }

                            case 19:
                                {
                                    lblSetumei.Text = "【課税区分】商品コード入力時にマスタの仕入用課税区分が自動設定されます";
                                    break;
                                }
                        }

                        break;
                    }
            }
        }

        /// <summary>
        /// Draws the numbering first, and only if that succeeds are the key fields reset and the
        /// mode set to Add_1. Whatever happens, finally shows the form, places focus and shows any
        /// message.
        /// </summary>
        private void SubModeAdd_1()
        {
            // Gathers a message from GetSaiban or from a caught exception. finally shows it once,
            // at the very end.
            string strErrMsg = "";
            string strDenNo;
            // Stays null when GetSaiban fails, which sends focus to the fallback in finally.
            Control ctlSetFocus = null;
            try
            {
                // A nonzero result ends the method before any field is touched. finally still
                // runs, though: the form is shown, focus falls back through pnlKey, and any
                // message GetSaiban left in strErrMsg is displayed.
                if (FK01.FK01_GetSaiban(false, "0", m_KjnDate.DefaultDenYmd, ref m_Saiban.SAIBANHOU, ref m_Saiban.DATA_NO, ref m_Saiban.DEN_NO, ref strErrMsg, ref m_Saiban.MIN_NO, ref m_Saiban.MAX_NO) != 0)
                {
                    return;
                }

                // With Nyuryoku the number box is left empty and gets focus. Otherwise the drawn
                // DEN_NO is shown (DEN_NO 1234 becomes the text "1234") and focus skips the number
                // box.
                if (m_Saiban.SAIBANHOU == FKDef.genmSaibanHou.Nyuryoku)
                {
                    strDenNo = "";
                    ctlSetFocus = this.txtHtuNo;
                }
                else
                {
                    strDenNo = Conversions.ToString(m_Saiban.DEN_NO);
                    // txtJyuNo receives focus only while it is a tab stop; otherwise the
                    // txtSirskCd box is next.
                    if (this.txtJyuNo.TabStop)
                    {
                        ctlSetFocus = this.txtJyuNo;
                    }
                    else
                    {
                        ctlSetFocus = this.txtSirskCd;
                    }
                }

                // Drops the previous m_Target, m_Sirsk and m_Sihsk values before the new slip
                // starts.
                m_Target.Initialize();
                this.txtHtuNo.Text = strDenNo;
                // Modified is cleared after every Text assignment made here, so the flag reflects
                // only what is typed afterwards.
                this.txtHtuNo.Modified = false;
                this.txtJyuNo.Text = "";
                this.txtJyuNo.Modified = false;
                this.txtSirskCd.Text = "";
                this.txtSirskCd.Modified = false;
                this.m_Sirsk.Initialize(false);
                this.m_Sihsk.Initialize(false);
                this.lblSirskNm.Text = "";
                SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto);
                // The mode changes last, after every key field holds its new-slip value.
                SubChangeMode(MyMode.Add_1);
            }
            catch (Exception ex)
            {
                // ProjectData sets and then clears the Visual Basic runtime's Err state for this
                // exception, and its message is kept in strErrMsg.
                ProjectData.SetProjectError(ex);
                // Frame 0 of a fresh StackTrace is this method, so the message ends with the
                // form's type name and SubModeAdd_1.
                var stkTrace = new StackTrace().GetFrame(0);
                strErrMsg = ex.Message + "\r\n\r\n" + stkTrace.GetMethod().ReflectedType.ToString() + "\r\n" + stkTrace.GetMethod().Name;
                ProjectData.ClearProjectError();
            }
            finally
            {
                // Showing and focusing get their own try block, so a failure there cannot stop the
                // error message below from appearing.
                try
                {
                    Show();
                    // Focus goes to the chosen control only if there is one and it is enabled.
                    // Otherwise Com09.SetFocusToNextControl is called with pnlKey.
                    if (ctlSetFocus is object && ctlSetFocus.Enabled)
                    {
                        ctlSetFocus.Focus();
                    }
                    else
                    {
                        Com09.SetFocusToNextControl(this, pnlKey, true, true, true);
                    }

                    ctlSetFocus = null;
                }
                catch (Exception ex)
                {
                    // Errors raised while showing or focusing are cleared and dropped.
                    ProjectData.SetProjectError(ex);
                    ProjectData.ClearProjectError();
                }

                // A null message counts as empty, so the box appears only when there is text to
                // show.
                if ((strErrMsg ?? "") != "")
                {
                    MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
            }
        }

        /// <summary>
        /// Edit and delete share this routine; PI_Mode is the target mode handed to SubChangeMode.
        /// </summary>
        private void SubModeEdit_1(MyMode PI_Mode)
        {
            string strErrMsg = "";
            Control ctlSetFocus = null;
            try
            {
                // m_Mode is read before SubChangeMode changes it. Coming from Add_1 or any other
                // mode, the key fields are cleared and the number box left empty. Switching
                // between Edit_1 and Delete_1 keeps what was typed: a 発注No entered in Edit_1 is
                // still there after moving to Delete_1.
                if (m_Mode != MyMode.Edit_1 && m_Mode != MyMode.Delete_1)
                {
                    m_Target.Initialize();
                    this.txtHtuNo.Text = "";
                    this.txtHtuNo.Modified = false;
                    this.txtJyuNo.Text = "";
                    this.txtJyuNo.Modified = false;
                    this.txtSirskCd.Text = "";
                    this.txtSirskCd.Modified = false;
                    this.m_Sirsk.Initialize(false);
                    this.m_Sihsk.Initialize(false);
                    this.lblSirskNm.Text = "";
                    SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto);
                }

                // Focus always targets the number box, since edit and delete begin by entering the
                // number of an existing slip.
                ctlSetFocus = this.txtHtuNo;
                // No numbering is drawn here, so unlike SubModeAdd_1 nothing returns early before
                // the mode changes.
                SubChangeMode(PI_Mode);
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                var stkTrace = new StackTrace().GetFrame(0);
                strErrMsg = ex.Message + "\r\n\r\n" + stkTrace.GetMethod().ReflectedType.ToString() + "\r\n" + stkTrace.GetMethod().Name;
                ProjectData.ClearProjectError();
            }
            finally
            {
                try
                {
                    Show();
                    if (ctlSetFocus is object && ctlSetFocus.Enabled)
                    {
                        ctlSetFocus.Focus();
                    }
                    else
                    {
                        // Used when the number box is disabled after the mode change, so focus
                        // still lands on a control through pnlKey.
                        Com09.SetFocusToNextControl(this, pnlKey, true, true, true);
                    }

                    ctlSetFocus = null;
                }
                catch (Exception ex)
                {
                    ProjectData.SetProjectError(ex);
                    ProjectData.ClearProjectError();
                }

                if ((strErrMsg ?? "") != "")
                {
                    MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
            }
        }
    }
}
