/*
 * Supplies two parts of the voucher entry form: context help text and the two starting modes.
 * ShowSetumei writes a one-line hint into lblSetumei for whichever header control, or which grid
 * cell, has focus. SubModeAdd_1 prepares a new voucher: it fetches numbering settings, resets the
 * header and key fields, then calls SubChangeMode. SubModeEdit_1 prepares edit or delete mode and
 * resets the same fields only when the form is coming from some other mode. Both routines end the
 * same way: they show the form, choose a focus target, and report any captured error message in a
 * warning box.
 */
using System;
using System.Data.OleDb;
using System.Diagnostics;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace MiteRio
{
    public partial class FRM_D31_001
    {
        #region 説明文のセット
        /// <summary>
        /// Header controls are matched by their Name, so PI_Row and PI_Col matter only in the
        /// default branch that handles the detail grid. Both default to -1 when the caller gives no
        /// cell.
        /// </summary>
        private void ShowSetumei(string PI_CtrlName, int PI_Row = -1, int PI_Col = -1)
        {
            // Filled by reference in the default branch with the grid field index that selects the
            // hint. Its sub index counterpart is not used.
            int lngIdx = default;

            // The label is cleared first, so any name or grid index without its own case leaves
            // the help area blank rather than showing the previous hint.
            lblSetumei.Text = "";

            // A null name is replaced with an empty string before the guarded cases run. The case
            // guards are tested top to bottom and the first matching Name wins. A name that
            // matches no header control goes to the grid lookup in the default branch.
            switch (PI_CtrlName ?? "")
            {
                case var ctrlName when ctrlName == txtDenNo.Name:
                    {
                        lblSetumei.Text = "【伝票No】新規時は自動採番されます。修正・削除時は対象の伝票Noを入力します";
                        break;
                    }

                case var ctrlName when ctrlName == txtHtuNo.Name:
                    {
                        lblSetumei.Text = "【発注No】新規時のみ入力可能です。発注伝票からのリレー入力の場合に入力します。伝票登録後の変更はできません";
                        break;
                    }

                case var ctrlName when ctrlName == txtJyuNo.Name:
                    {
                        lblSetumei.Text = "【受注No】新規時のみ入力可能です。受注伝票からのリレー入力の場合に入力します。伝票登録後の変更はできません";
                        break;
                    }

                case var ctrlName when ctrlName == txtSirskCd.Name:
                    {
                        lblSetumei.Text = "【仕入先】新規時のみ必須項目です。伝票登録後の変更はできません";
                        break;
                    }

                case var ctrlName when ctrlName == cboTaxProcFl.Name:
                    {
                        lblSetumei.Text = "【税処理区分】新規時のみ選択可能です";
                        break;
                    }

                case var ctrlName when ctrlName == chkKeijoFl.Name:
                    {
                        lblSetumei.Text = "【仕入計上】チェックONで仕入として計上されます";
                        break;
                    }

                case var ctrlName when ctrlName == txtDenYmd.Name:
                    {
                        lblSetumei.Text = "【仕入日】必須項目です";
                        break;
                    }

                case var ctrlName when ctrlName == txtSimeYmd.Name:
                    {
                        lblSetumei.Text = "【支払締日】仕入日に応じて自動設定されます。必須項目です";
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
                        lblSetumei.Text = "【返却条件】見積書に返却条件を入力します";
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

                // The cash/credit switch is identified by its panel's Name, so this hint appears
                // when the caller passes the panel name, not the name of an option inside the
                // panel.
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

                // The file path is shown in a label, yet it still gets a hint whenever its Name is
                // passed in.
                case var ctrlName when ctrlName == lblFilePath.Name:
                    {
                        lblSetumei.Text = "【ファイルパス】この伝票と関連するファイル（仕入先からの納品書など）のパスです。参照ボタンから指定できます";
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

                // The hint lists the file types accepted for upload. It only describes the
                // checkbox; the upload itself happens elsewhere when the voucher is saved.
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

                case var ctrlName when ctrlName == txtZeiSum.Name:
                    {
                        lblSetumei.Text = "【内/外税計】伝票毎消費税額が自動計算されます。伝票外税の場合のみ訂正入力可能です";
                        break;
                    }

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

                // btnF11 is matched but given no text, so the label stays empty. The match also
                // keeps this button's name out of the grid lookup below.
                case var ctrlName when ctrlName == btnF11.Name:
                    {
                        break;
                    }

                case var ctrlName when ctrlName == btnF12.Name:
                    {
                        lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します";
                        break;
                    }

                // Any unmatched name, including the grid's own name, arrives here. GetSpdFldIdx
                // uses m_SpdInfo to turn PI_Row and PI_Col into a field index (lngIdx) and a sub
                // index. Only the field index chooses the hint.
                default:
                    {
                        int lngSubIdx = 0;
                        // Both indexes are passed by reference and overwritten by the lookup. The
                        // -1 defaults go to it unchanged when the caller supplied no cell.
                        SpdComm2.GetSpdFldIdx(ref m_SpdInfo, PI_Row, PI_Col, ref lngIdx, ref lngSubIdx);

                        // Indexes with no case here, such as 2 and 18, leave the label blank
                        // because it was cleared at the top.
                        switch (lngIdx)
                        {
                            // Index 0 is the row-selection checkbox column used to mark a row for
                            // deletion.
                            case 0:         // 行選択
                                {
                                    lblSetumei.Text = "【行削除】この行を削除する場合はチェックをつけて下さい";
                                    break;
                                }

                            // The hint tells the user that F4 or space opens the order-detail
                            // search from this column.
                            case 1:      // 発注ＮＯ
                                {
                                    lblSetumei.Text = "【(明細)発注No＆発注行No】明細ごとに異なる発注伝票からのリレー入力を行う場合に入力します。F4(space)=発注明細検索画面";
                                    break;
                                }

                            case 3:    // 伝区
                                {
                                    lblSetumei.Text = "【伝区】リストから選択して下さい";
                                    break;
                                }

                            case 4:      // 商品コード
                                {
                                    lblSetumei.Text = "【商品コード】摘要以外の伝区で必須入力です。入力することで他の項目を入力できるようになります";
                                    break;
                                }

                            case 5:     // 品名
                                {
                                    lblSetumei.Text = "【品名】商品コード入力時にマスタの品名１が自動設定されます。伝区が「摘要」の場合はF4キーで摘要参照画面が表示されます";
                                    break;
                                }

                            case 6:      // 型番
                                {
                                    lblSetumei.Text = "【型番・規格】商品コード入力時にマスタの品名２が自動設定されます";
                                    break;
                                }

                            // The warehouse hint appears only when FK01.gunyUSE_SOUKO equals
                            // genmKyokaKbn.Ari. With any other setting the case ends with the
                            // label still empty.
                            case 7:      // 倉庫
                                {
                                    if (FK01.gunyUSE_SOUKO == FKDef.genmKyokaKbn.Ari)
                                    {
                                        lblSetumei.Text = "【倉庫】商品コード入力時にマスタの倉庫が自動設定されます。F2=予定在庫一覧表、F3=商品予定表、F4(space)=倉庫参照画面";
                                        break;
                                    }

                                    break;
                                }

                            case 8:       // 商品種別
                                {
                                    lblSetumei.Text = "【商品種別】商品コード入力時にマスタの商品種別が自動設定されます";
                                    break;
                                }

                            case 9:      // 仕入数量
                                {
                                    lblSetumei.Text = "【仕入数量】入力すると金額が自動的に再計算されます。F2=予定在庫一覧表、F3=商品予定表";
                                    break;
                                }

                            case 10:       // 単位
                                {
                                    lblSetumei.Text = "【単位】商品コード入力時にマスタの単位が自動設定されます";
                                    break;
                                }

                            // The per-line end date starts from the header end date. The hint asks
                            // for a change only when a line ends on a different day.
                            case 11:      // 終了日
                                {
                                    lblSetumei.Text = "【明細終了日】ヘッダの終了日が自動設定されますので、明細ごとに終了日が異なる場合のみ訂正入力して下さい";
                                    break;
                                }

                            case 12:      // 期間
                                {
                                    lblSetumei.Text = "【明細期間】開始日～明細終了日までの期間が自動表示されます";
                                    break;
                                }

                            // The hint lists two shortcuts: F3 opens the purchase price history
                            // and F4 or space opens the price calculation screen.
                            case 13:     // 仕入単価
                                {
                                    lblSetumei.Text = "【仕入単価】商品コード入力時に運用設定や仕入先の単価種類などに応じて自動設定されます。F3=仕入単価履歴画面、F4(space)=仕入単価計算画面";
                                    break;
                                }

                            case 14:      // 仕入金額
                                {
                                    lblSetumei.Text = "【仕入金額】自動的に計算されますので基本的には入力不要です";
                                    break;
                                }

                            // Indexes 15 and 16 both map to the remarks field and share one hint.
                            case 15:
                            case 16:      // 備考
                                {
                                    lblSetumei.Text = "【備考】この明細に関するコメント等を入力します";
                                    break;
                                }

                            // The per-line order number is optional. It is entered only to assign
                            // cost against a particular order.
                            case 17:      // 受注ＮＯ
                                {
                                    lblSetumei.Text = "【(明細)受注No＆受注行No】特定の受注に原価引当したい場合のみ入力します。F4(space)=受注明細検索画面";
                                    break;
                                }

                            case 19:       // チェックマーク
                                {
                                    lblSetumei.Text = "【チェックマーク】付箋代わりとして利用します";
                                    break;
                                }

                            case 20:     // 課税区分
                                {
                                    lblSetumei.Text = "【課税区分】商品コード入力時にマスタの仕入用課税区分が自動設定されます";
                                    break;
                                }
                        }

                        break;
                    }
            }
        }
        #endregion

        #region 初期表示モードのセット
        /// <summary>
        /// Order of steps: get numbering, choose a focus target, reset the voucher key and supplier
        /// state, set the tax combo default, switch mode. If the numbering call fails, the early
        /// return still runs the finally block. The form is then shown, focus falls to the next
        /// control after pnlKey because inputCtrl is still null, and any message from the numbering
        /// call appears as a warning.
        /// </summary>
        private void SubModeAdd_1()
        {
            string strMsg = "";
            string denNoText = "";
            Control inputCtrl = null;

            try
            {
                // The call fills m_Saiban by reference with the numbering method, data number,
                // voucher number, and the min and max range. It uses m_KjnDate.DefaultDenYmd as
                // the date, and any message it returns comes back in strMsg. A non-zero return
                // means failure, and the method stops before any field is reset.
                if (FK01.FK01_GetSaiban(false, "1", m_KjnDate.DefaultDenYmd, ref m_Saiban.SAIBANHOU, ref m_Saiban.DATA_NO, ref m_Saiban.DEN_NO, ref strMsg, ref m_Saiban.MIN_NO, ref m_Saiban.MAX_NO) != 0)
                {
                    return;
                }

                // With method Nyuryoku the user types the voucher number, so the box starts empty
                // and receives focus. Any other method displays the fetched number. Focus then
                // goes to the first of order No, received-order No, or supplier whose TabStop is
                // set, in that order.
                if (m_Saiban.SAIBANHOU == FKDef.genmSaibanHou.Nyuryoku)
                {
                    denNoText = "";
                    inputCtrl = txtDenNo;
                }
                else
                {
                    // Conversions.ToString turns the fetched number into text. For example, a
                    // DEN_NO of 1050 shows as "1050".
                    denNoText = Conversions.ToString(m_Saiban.DEN_NO);

                    if (txtHtuNo.TabStop)
                    {
                        inputCtrl = txtHtuNo;
                    }
                    else if (txtJyuNo.TabStop)
                    {
                        inputCtrl = txtJyuNo;
                    }
                    else
                    {
                        inputCtrl = txtSirskCd;
                    }
                }

                // The target record is reset before the key boxes. Each key box is emptied and its
                // Modified flag cleared, so the new voucher starts with no pending edits on those
                // fields.
                m_Target.Initialize();
                txtDenNo.Text = denNoText;
                txtDenNo.Modified = false;
                txtHtuNo.Text = "";
                txtHtuNo.Modified = false;
                txtJyuNo.Text = "";
                txtJyuNo.Modified = false;
                txtSirskCd.Text = "";
                txtSirskCd.Modified = false;
                // The supplier, closing-date check arguments and payee state are reset along with
                // the supplier code, so no data from the previous supplier remains. m_sKaisyuCd
                // and the supplier name label are cleared for the same reason.
                m_Sirsk.Initialize(false);
                m_SimeYmdChkArgs.Initialize();
                m_Sihsk.Initialize(false);
                m_sKaisyuCd = "";
                lblSirskNm.Text = "";

                // A new voucher always starts with tax processing set to SeiqSoto, whatever was
                // selected before.
                this.SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto);

                // The mode switch comes after every reset, so SubChangeMode sees a clean header.
                SubChangeMode(MyMode.Add_1);
            }
            catch (Exception ex)
            {
                // Frame 0 of a new StackTrace is the method currently running. The message
                // therefore contains the exception text, a blank line, the declaring type, and the
                // method name.
                strMsg = ex.Message + "\r\n\r\n" + new StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() + "\r\n" + new StackTrace().GetFrame(0).GetMethod().Name;
            }
            finally
            {
                // Errors from showing the form or moving focus are swallowed here, so the message
                // box below is still reached.
                try
                {

                    this.Show();

                    // Focus goes to inputCtrl only when it is non-null and enabled. In every other
                    // case, including the early return where inputCtrl stays null,
                    // SetFocusToNextControl picks a control starting from pnlKey.
                    if (inputCtrl is { Enabled: true })
                    {
                        inputCtrl.Focus();
                    }
                    else
                    {
                        Com09.SetFocusToNextControl(this, this.pnlKey, true, true, true);
                    }

                    inputCtrl = null;
                }
                catch (Exception ex)
                {
                }

                // strMsg may hold a message from the numbering call or from the catch block. An
                // empty string means nothing is reported.
                if (strMsg != "")
                {
                    MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
            }
        }
        /// <summary>
        /// PI_Mode is the mode to enter, passed to SubChangeMode. The header is reset only when the
        /// current m_Mode is neither Edit_1 nor Delete_1. For example, switching from Add_1 to
        /// Edit_1 clears the voucher number and supplier, but switching from Edit_1 to Delete_1
        /// keeps the number already typed.
        /// </summary>
        private void SubModeEdit_1(MyMode PI_Mode)
        {
            string strMsg = "";
            Control inputCtrl = null;

            try
            {

                // The check uses m_Mode before SubChangeMode changes it. Reordering these lines
                // would read the new mode instead of the previous one.
                if (!(m_Mode == MyMode.Edit_1 || m_Mode == MyMode.Delete_1))
                {
                    // This reset matches the one in SubModeAdd_1 except for the number: the
                    // voucher number is always left empty here. No numbering call is made because
                    // edit and delete work on an existing voucher number that the user enters.
                    m_Target.Initialize();
                    txtDenNo.Text = "";
                    txtDenNo.Modified = false;
                    txtHtuNo.Text = "";
                    txtHtuNo.Modified = false;
                    txtJyuNo.Text = "";
                    txtJyuNo.Modified = false;
                    txtSirskCd.Text = "";
                    txtSirskCd.Modified = false;
                    m_Sirsk.Initialize(false);
                    m_SimeYmdChkArgs.Initialize();
                    m_Sihsk.Initialize(false);
                    m_sKaisyuCd = "";
                    lblSirskNm.Text = "";

                    // The tax processing default is restored only along with the reset. When
                    // moving between edit and delete, the current selection is kept.
                    this.SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto);
                }

                // The voucher number box is the focus target in both edit and delete, since that
                // number selects the voucher to load. If the box is disabled after the mode
                // change, focus falls back to the next control after pnlKey.
                inputCtrl = txtDenNo;
                SubChangeMode(PI_Mode);


            }
            catch (Exception ex)
            {
                // Same message format as SubModeAdd_1: exception text, a blank line, then the type
                // and name of this method.
                strMsg = ex.Message + "\r\n\r\n" + new StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() + "\r\n" + new StackTrace().GetFrame(0).GetMethod().Name;
            }
            finally
            {
                // The form is shown and focus placed even after an exception. Any failure in this
                // step is ignored so that the warning below still appears.
                try
                {
                    this.Show();

                    if (inputCtrl is { Enabled: true })
                    {
                        inputCtrl.Focus();
                    }
                    else
                    {
                        Com09.SetFocusToNextControl(this, this.pnlKey, true, true, true);
                    }

                    inputCtrl = null;
                }
                catch (Exception ex)
                {
                }

                // Only a message captured by the catch block can reach this point, because this
                // method makes no other call that fills strMsg.
                if (strMsg != "")
                {
                    MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
            }
        }
        #endregion
    }
}
