/*
 * Supplies context help for the focused input and prepares the estimate entry screen for its new,
 * edit and delete modes. ShowSetumei writes a help message into lblSetumei. It checks header
 * controls and function buttons by name first, and only when none match does it resolve a detail
 * grid cell to a field index. SubModeAdd_1 obtains a slip number through FK01_GetSaiban, clears
 * header and customer state, then switches to Add_1 mode. SubModeEdit_1 clears the same state only
 * when the form is not already in edit or delete mode. Both finish in a finally block that shows
 * the form, sets focus and reports any caught exception in a warning box.
 */
using System;
using System.Diagnostics;
using System.Windows.Forms;
using FarPoint.Win.Spread;
using GrapeCity.Win.Editors;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
namespace MiteRio
{
	public partial class FRM_D01_001 : FRM_COM01_001
	{

		/// <summary>
		/// PI_Row and PI_Col default to -1 and are read only when PI_CtrlName matches no header
		/// control or button, so header callers can pass just the name.
		/// </summary>
		private void ShowSetumei(string PI_CtrlName, int PI_Row = -1, int PI_Col = -1)
		{
			// Both are filled by reference by SpdComm2.GetSpdFldIdx from the grid row and column;
			// the starting zeros matter only if that call leaves them unset.
			int II_FldIdx = 0;
			int II_TopRow = 0;

			// The label is cleared before matching, so any name or grid field with no branch below
			// leaves it blank instead of showing stale help from the previous control.
			lblSetumei.Text = "";

			// 見積No
			if (PI_CtrlName == txtMitNo.Name)
			{
				lblSetumei.Text = "【見積No】新規時は自動採番されます。修正・削除時は対象の見積Noを入力します";
				return;
			}
			// 得意先
			if (PI_CtrlName == txtTokskCd.Name)
			{
				lblSetumei.Text = "【得意先】新規時のみ必須項目です。伝票登録後の変更はできません。ダブルクリックまはたＦ３ボタン押下すると得意先登録画面が表示されます。";
				return;
			}
			// 得意先名
			if (PI_CtrlName == txtTokskNm1.Name || PI_CtrlName == txtTokskNm2.Name)
			{
				lblSetumei.Text = "【得意先名】変更する場合は入力してください。（伝票の得意先名のみ変わります。マスタの得意先名は変わりません。）";
				return;
			}
			// 税処理区分
			if (PI_CtrlName == cboTaxProcFl.Name)
			{
				lblSetumei.Text = "【税処理区分】新規時のみ選択可能です";
				return;
			}
			// 得意先締
			if (PI_CtrlName == cboSimeType.Name)
			{
				lblSetumei.Text = "【締切】月締の得意先で都度請求の伝票を作成する場合は「都度」を選択してください";
				return;
			}
			// 見積状態
			if (PI_CtrlName == pnlMitState.Name)
			{
				lblSetumei.Text = "【状況】見積＝見積確定前 / 見積＝見積確定 / 失注＝見積取消 を意味しますので、適切に指定して下さい。";
				return;
			}
			// 見積日
			if (PI_CtrlName == txtDenYmd.Name)
			{
				lblSetumei.Text = "【見積日】必須項目です";
				return;
			}
			// 受注確度
			if (PI_CtrlName == txtJyuKakudo.Name)
			{
				lblSetumei.Text = "【受注確度】任意項目です";
				return;
			}
			// 終了日
			if (PI_CtrlName == txtKikanEndYmd.Name)
			{
				lblSetumei.Text = "【終了日】レンタル期間の終了日を指定します。開始日～終了日で期間と掛け率が採用されます。開始日以降の日付のみ入力可能です";
				return;
			}
			// 使用日程
			if (PI_CtrlName == txtSiyoNittei.Name)
			{
				lblSetumei.Text = "【使用日程】使用日程を入力します。見積書に印字されます";
				return;
			}
			// 開始日
			if (PI_CtrlName == txtStartYmd.Name)
			{
				lblSetumei.Text = "【開始日】レンタル期間の開始日を指定します。開始日～終了日で期間と掛け率が採用されます。必須項目です";
				return;
			}
			// 納品日
			if (PI_CtrlName == txtHaitYmd.Name)
			{
				lblSetumei.Text = "【納品日】納品日を指定します。開始日以前の日付のみ入力可能です";
				return;
			}
			// 納品時刻
			if (PI_CtrlName == txtHaitTime.Name)
			{
				lblSetumei.Text = "【納品時刻】任意項目です";
				return;
			}
			// 納品区分
			if (PI_CtrlName == cboHaitKbn.Name)
			{
				lblSetumei.Text = "【納品区分】リストから選択して下さい";
				return;
			}
			// 納品条件
			if (PI_CtrlName == txtHaitJoken.Name)
			{
				lblSetumei.Text = "【納品条件】見積書に印字されます";
				return;
			}
			// 返却日
			if (PI_CtrlName == txtEndYmd.Name)
			{
				lblSetumei.Text = "【返却日】返却日を指定します。開始日以降の日付のみ入力可能です";
				return;
			}
			// 返却時刻
			if (PI_CtrlName == txtHenkTime.Name)
			{
				lblSetumei.Text = "【返却時刻】任意項目です";
				return;
			}
			// 返却区分
			if (PI_CtrlName == cboHenkKbn.Name)
			{
				lblSetumei.Text = "【返却区分】リストから選択して下さい";
				return;
			}
			// 返却条件
			if (PI_CtrlName == txtHenkJoken.Name)
			{
				lblSetumei.Text = "【返却条件】見積書に印字されます";
				return;
			}
			// 期間
			if (PI_CtrlName == txtKikan.Name)
			{
				lblSetumei.Text = "【期間】開始日と終了日が指定されると、その日数から商品別期間単価マスタの共通設定（商品コード指定なし）の期間が採用され表示されます。手入力により変更することもできます。";
				return;
			}
			// 担当者
			if (PI_CtrlName == txtTanCd.Name)
			{
				lblSetumei.Text = "【担当者】新規時は運用設定により得意先の担当者か、ログオン担当者の何れかが初期設定されます。必須項目です";
				return;
			}
			// ご担当者名
			if (PI_CtrlName == cboGotantou.Name)
			{
				lblSetumei.Text = "【ご担当者名】先方(得意先)の担当者の名前をリストから選択するか入力します";
				return;
			}
			// 納入先コード
			if (PI_CtrlName == txtNounyuCd.Name)
			{
				lblSetumei.Text = "【納入先コード】任意項目です";
				return;
			}
			// 納入先名１
			if (PI_CtrlName == txtNounyuNm1.Name)
			{
				lblSetumei.Text = "【納入先名１】納入先コード入力時にマスタの内容で自動設定されます";
				return;
			}
			// 納入先名２
			if (PI_CtrlName == txtNounyuNm2.Name)
			{
				lblSetumei.Text = "【納入先名２】納入先コード入力時にマスタの内容で自動設定されます";
				return;
			}
			// 納入先郵便番号
			if (PI_CtrlName == txtPostNo.Name)
			{
				lblSetumei.Text = "【納入先〒】納入先コード入力時にマスタの内容で自動設定されます";
				return;
			}
			// 納入先住所１
			if (PI_CtrlName == txtAdr1.Name)
			{
				lblSetumei.Text = "【納入先住所１】納入先コード入力時にマスタの内容で自動設定されます";
				return;
			}
			// 納入先住所２
			if (PI_CtrlName == txtAdr2.Name)
			{
				lblSetumei.Text = "【納入先住所２】納入先コード入力時にマスタの内容で自動設定されます";
				return;
			}
			// 納入先電話番号
			if (PI_CtrlName == txtTelNo.Name)
			{
				lblSetumei.Text = "【納入先TEL】納入先コード入力時にマスタの内容で自動設定されます";
				return;
			}
			// 地区
			if (PI_CtrlName == txtTikuCd.Name)
			{
				lblSetumei.Text = "【地区】新規時は運用設定により得意先の地区が初期設定されます";
				return;
			}
			// 先方注文No
			if (PI_CtrlName == txtTokskTno.Name)
			{
				lblSetumei.Text = "【先方注文No】先方(得意先)側で管理している注文番号を入力します";
				return;
			}
			// 件名
			if (PI_CtrlName == txtKenmei.Name)
			{
				lblSetumei.Text = "【件名】入力しておくことで伝票検索時の条件にして絞り込むことができます";
				return;
			}
			// 摘要コード
			if (PI_CtrlName == txtTekiCd.Name)
			{
				lblSetumei.Text = "【摘要コード】事前に摘要マスタで登録しておいたコードを入力することで摘要文の入力の手間を省きます";
				return;
			}
			// 摘要１
			if (PI_CtrlName == txtTekiNm1.Name)
			{
				lblSetumei.Text = "【摘要１】摘要コード入力時にマスタの内容で自動設定されます";
				return;
			}
			// 摘要２
			if (PI_CtrlName == txtTekiNm2.Name)
			{
				lblSetumei.Text = "【摘要２】摘要コード入力時にマスタの内容で自動設定されます";
				return;
			}
			// 現掛区分
			if (PI_CtrlName == pnlGenkakeFl.Name)
			{
				lblSetumei.Text = "【現掛区分】変更すると、明細の伝区が対応するものに置き換わります";
				return;
			}
			// メモ
			if (PI_CtrlName == btnMemo.Name)
			{
				lblSetumei.Text = "【メモ】メモ入力用の小画面が表示されます";
				return;
			}
			// 取引方法
			if (PI_CtrlName == txtTorihikiHou.Name)
			{
				lblSetumei.Text = "【取引方法】見積書に印字されます";
				return;
			}
			// 支払方法
			if (PI_CtrlName == cboSiharai.Name)
			{
				lblSetumei.Text = "【支払方法】リストから選択して下さい";
				return;
			}
			// 使用目的
			if (PI_CtrlName == cboMokuteki.Name)
			{
				lblSetumei.Text = "【使用目的】リストから選択して下さい";
				return;
			}
			// 有効期限
			if (PI_CtrlName == txtYukoKigen.Name)
			{
				lblSetumei.Text = "【有効期限】見積書に印字されます";
				return;
			}
			// 即時発行チェック
			if (PI_CtrlName == chkSokuden_Mit.Name)
			{
				lblSetumei.Text = "【即時発行チェック】チェックONで伝票登録後に見積書の即時発行を行います";
				return;
			}
			// 内/外税計
			if (PI_CtrlName == txtZeiSum.Name)
			{
				lblSetumei.Text = "【内/外税計】伝票毎消費税額が自動計算されます。伝票外税の場合のみ訂正入力可能です";
				return;
			}
			// 更新ボタン
			if (PI_CtrlName == btnF5.Name)
			{
				lblSetumei.Text = "【更新】伝票の新規登録 / 伝票の修正更新 / 伝票の削除 を行います。最終的にこのボタンを押さない限り、システムには反映されません";
				return;
			}
			// 取消ボタン
			if (PI_CtrlName == btnF6.Name)
			{
				lblSetumei.Text = "【取消】入力/変更内容を破棄して伝票指定に戻ります";
				return;
			}
			// 新規ボタン
			if (PI_CtrlName == btnF7.Name)
			{
				lblSetumei.Text = "【新規】新たな伝票を入力するためのモードに移行します";
				return;
			}
			// 修正ボタン
			if (PI_CtrlName == btnF8.Name)
			{
				lblSetumei.Text = "【修正】既存の伝票を修正するためのモードに移行します";
				return;
			}
			// 削除ボタン
			if (PI_CtrlName == btnF9.Name)
			{
				lblSetumei.Text = "【削除】既存の伝票を削除するためのモードに移行します";
				return;
			}
			// 複写ボタン
			if (PI_CtrlName == btnF10.Name)
			{
				lblSetumei.Text = "【複写】この伝票をコピーして新規伝票の入力作業を行います";
				return;
			}
			// btnF11 deliberately returns with the label still empty, so this button shows no help
			// and the grid lookup below is never reached for it.
			if (PI_CtrlName == btnF11.Name)
			{
				return;
			}
			// 終了ボタン
			if (PI_CtrlName == btnF12.Name)
			{
				lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します";
				return;
			}

			// この伝票の明細
			SpdComm2.GetSpdFldIdx(ref m_SpdInfo, PI_Row, PI_Col, ref II_FldIdx, ref II_TopRow);

			// The field index comes from m_SpdInfo via GetSpdFldIdx, and each case casts a C_FLD
			// member to int to compare. For example, a cell in the quantity column yields
			// (int)C_FLD.SURYO and shows the quantity help.
			switch (II_FldIdx)
			{
				// 行削除
				case (int)C_FLD.GYO_SAKUJYO:
					lblSetumei.Text = "【行削除】この行を削除する場合はチェックをつけて下さい";
					return;
				// 失注
				case (int)C_FLD.SITYU:
					lblSetumei.Text = "【失注】この行を失注扱いにする場合はチェックをつけて下さい";
					return;
				// 伝区
				case (int)C_FLD.DENKU:
					lblSetumei.Text = "【伝区】リストから選択して下さい";
					return;
				// 受注済
				case (int)C_FLD.RELAY_JYU:
					lblSetumei.Text = "【受注済】受注リレーされると自動的にONになります";
					return;
				// 商品コード
				case (int)C_FLD.SHCD:
					lblSetumei.Text = "【商品コード】摘要、小計、中計以外の伝区で必須入力です。入力することで他の項目を入力できるようになります。ダブルクリックまはたＦ３ボタン押下すると商品登録画面が表示されます。";
					return;
				// 商品名
				case (int)C_FLD.SHNMK1:
					lblSetumei.Text = "【品名】商品コード入力時にマスタの品名１が自動設定されます。伝区が「摘要」の場合はF4キーで摘要参照画面が表示されます";
					return;
				// 型番・規格
				case (int)C_FLD.SHNMK2:
					lblSetumei.Text = "【型番・規格】商品コード入力時にマスタの品名２が自動設定されます";
					return;
				// 倉庫
				case (int)C_FLD.SOKO:
					// Warehouse help is shown only when the warehouse-use setting equals
					// genmKyokaKbn.Ari. Otherwise the label stays blank from the clearing at the
					// top.
					if (FK01.gunyUSE_SOUKO == FKDef.genmKyokaKbn.Ari)
					{
						lblSetumei.Text = "【倉庫】商品コード入力時にマスタの倉庫が自動設定されます。F2=予定在庫一覧表、F3=商品予定表、F4(space)=倉庫参照画面";
					}
					return;
				// 商品種別
				case (int)C_FLD.SHTCD:
					lblSetumei.Text = "【商品種別】商品コード入力時にマスタの商品種別が自動設定されます";
					return;
				// 見積数量
				case (int)C_FLD.SURYO:
					lblSetumei.Text = "【見積数量】入力すると原価および金額が自動的に再計算されます。F2=予定在庫一覧表、F3=商品予定表";
					return;
				// 単位
				case (int)C_FLD.TANI:
					lblSetumei.Text = "【単位】商品コード入力時にマスタの単位が自動設定されます";
					return;
				// 明細終了日
				case (int)C_FLD.DETAIL_END_YMD:
					lblSetumei.Text = "【明細終了日】ヘッダの終了日が自動設定されますので、明細ごとに終了日が異なる場合のみ訂正入力して下さい";
					return;
				// 明細期間
				case (int)C_FLD.KIKAN_SU:
					lblSetumei.Text = "【明細期間】開始日～明細終了日までの期間が自動表示されます";
					return;
				// 見積原単価
				case (int)C_FLD.GENTAN:
					lblSetumei.Text = "【見積原単価】商品コード入力時にマスタの原価計算法に応じて自動設定されます";
					return;
				// 見積原価
				case (int)C_FLD.GENKA:
					lblSetumei.Text = "【見積原価】自動的に計算されますので基本的には入力不要です";
					return;
				// 見積単価
				case (int)C_FLD.TANKA:
					lblSetumei.Text = "【見積単価】商品コード入力時に運用設定や得意先の単価種類などに応じて自動設定されます。F3=売上単価履歴画面、F4(space)=売上単価計算画面";
					return;
				// 見積金額
				case (int)C_FLD.KINGAKU:
					lblSetumei.Text = "【見積金額】自動的に計算されますので基本的には入力不要です";
					return;
				// 行備考／明細備考1
				case (int)C_FLD.TEKICHU_1:
				// TEKICHU_1 falls through to BIKO_1, so both columns share the same remarks help
				// text.
				case (int)C_FLD.BIKO_1:
					lblSetumei.Text = "【備考】この明細に関するコメント等を入力します";
					return;
				// 仕入先
				case (int)C_FLD.SIRCD:
					lblSetumei.Text = "【仕入先】この明細の商品の仕入先を入力します。仕入先を入力することで受注伝票登録時に同時発注処理の対象になります";
					return;
				// セット
				case (int)C_FLD.SET_MARK:
					lblSetumei.Text = "【セット】この明細の商品がセット品の場合、「セット」と表示します";
					return;
				// 構成数量
				case (int)C_FLD.KAAS:
					lblSetumei.Text = "【構成数量】この明細の商品がセット品の構成品の場合、構成数量を入力します";
					return;
				// 課税区分
				case (int)C_FLD.ZEIKB:
					lblSetumei.Text = "【課税区分】商品コード入力時にマスタの売上用課税区分が自動設定されます";
					return;
				// 管理チェックマーク
				case (int)C_FLD.KANRI_CHECK_MARK:
					lblSetumei.Text = "【チェックマーク】付箋代わりとして利用します";
					return;
				// 明細メモ
				case (int)C_FLD.MEISAI_MEMO:
					lblSetumei.Text = "【明細メモ】この明細行のメモを入力します";
					return;
				// Any grid field not listed, including an index that matches no C_FLD case, leaves
				// the label empty.
				default:
					return;
			}
		}

		/// <summary>
		/// Prepares a fresh slip for new entry. The number is taken first, then the header fields
		/// and customer objects are reset, and the mode is switched last. Errors are caught and
		/// shown only after the form has been displayed and focused.
		/// </summary>
		private void SubModeAdd_1()
		{

			string wMsgTmp;
			string wMitNo;
			Control objFocus;

			wMsgTmp = "";
			wMitNo = "";

			objFocus = null;

			try
			{

				// 採番
				if (FK01.FK01_GetSaiban(false, "C", m_KjnDate.DefaultDenYmd, ref MDL_Main.g_Saiban.SAIBANHOU, ref MDL_Main.g_Saiban.DATA_NO, ref MDL_Main.g_Saiban.DEN_NO, ref wMsgTmp, ref MDL_Main.g_Saiban.MIN_NO, ref MDL_Main.g_Saiban.MAX_NO) != 0)
				{
					// A nonzero result ends the method early, but the finally block still shows
					// the form and focuses the next control. Because wMsgTmp was passed by
					// reference, any message the call put there is displayed.
					return;
				}

				// Under manual numbering (Nyuryoku) the number field is left blank and receives
				// focus so the user can type a number. Under any other method DEN_NO is shown as
				// text and focus moves straight to the customer code.
				switch (MDL_Main.g_Saiban.SAIBANHOU)
				{
					case FKDef.genmSaibanHou.Nyuryoku:
						wMitNo = "";
						objFocus = txtMitNo;
						break;
					default:
						wMitNo = Conversions.ToString(MDL_Main.g_Saiban.DEN_NO);
						objFocus = txtTokskCd;
						break;
				}

				// 初期化
				m_Target.Initialize();

				// 見積番号
				txtMitNo.Text = wMitNo;
				// Clearing Modified after the assignment makes the number read as unedited, so the
				// new value is not treated as user input.
				txtMitNo.Modified = false;

				// 受注リレーの色
				lblJyuRelayFl.Visible = false;

				// 得意先
				txtTokskCd.Text = "";
				txtTokskCd.Modified = false;

				// 得意先情報
				m_Toksk.Initialize(false);
				// Customer and related customer state are reset together, so nothing from a
				// previously loaded slip carries into the new one.
				m_Seqsk.Initialize(false);

				// 得意先名
				txtTokskNm1.Text = "";
				txtTokskNm2.Text = "";

				// 伝票外税
				SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto);

				// 締切
				cboSimeType.SelectedIndex = 0;

				// The mode change comes after every field is reset, so the mode handler sees an
				// empty slip.
				SubChangeMode(MyMode.Add_1);

			}
			catch (Exception ex)
			{

				// StackFrame(0) is this method's own frame, so the message ends with the declaring
				// type and this method's name for the warning box.
				StackFrame st = new StackFrame(0);
				wMsgTmp = ex.Message + "\r\n\r\n" + st.GetMethod().ReflectedType + "\r\n" + st.GetMethod().Name;

			}
			finally
			{

				// The inner try swallows any exception from showing or focusing, so the collected
				// message below is still shown.
				try
				{

					base.Show();

					// If focus was never chosen (objFocus still null after an early return or an
					// exception) or the target is disabled, focus falls to the next control in
					// pnlKey instead.
					if (objFocus != null && objFocus.Enabled == true)
					{
						objFocus.Focus();
					}
					else
					{
						Com09.SetFocusToNextControl(this, pnlKey, true, true, true);
					}

					objFocus = null;

				}
				catch (Exception)
				{
				}

				// The warning appears only when a message was collected by the number call or the
				// catch block; a clean run shows nothing.
				if (!(wMsgTmp == ""))
				{
					MessageBox.Show(wMsgTmp, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning);
				}

			}

		}

		/// <summary>
		/// Enters the mode given in PI_Mode. Focus always goes to the slip number field so the user
		/// can specify the existing slip to work on.
		/// </summary>
		private void SubModeEdit_1(MyMode PI_Mode)
		{

			string wMsgTmp;
			Control objFocus;

			wMsgTmp = "";

			objFocus = null;

			try
			{

				// Clearing happens only when entering from a mode other than Edit_1 or Delete_1.
				// Switching between those two keeps the number and customer already on screen.
				if (m_Mode != MyMode.Edit_1 && m_Mode != MyMode.Delete_1)
				{

					// 初期化
					m_Target.Initialize();

					// 見積No
					txtMitNo.Text = "";
					txtMitNo.Modified = false;

					// 受注リレーの色
					lblJyuRelayFl.Visible = false;

					// 得意先
					txtTokskCd.Text = "";
					txtTokskCd.Modified = false;

					// 得意先情報
					m_Toksk.Initialize(false);
					m_Seqsk.Initialize(false);

					// 得意先名
					txtTokskNm1.Text = "";
					txtTokskNm2.Text = "";

					// 伝票外税
					SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto);

					// 締切
					cboSimeType.SelectedIndex = 0;

				}

				// Focus is set before SubChangeMode, so even if the mode change throws, the
				// finally block still tries the number field first.
				objFocus = txtMitNo;

				SubChangeMode(PI_Mode);

				// The return still runs the finally block, so the form is shown and focused on
				// success as well.
				return;
			}
			catch (Exception ex)
			{

				// Same diagnostic as in SubModeAdd_1: the message names this method and its
				// declaring type.
				StackFrame st = new StackFrame(0);
				wMsgTmp = ex.Message + "\r\n\r\n" + st.GetMethod().ReflectedType + "\r\n" + st.GetMethod().Name;

			}
			finally
			{

				// Showing and focusing are guarded separately, so a failure there cannot stop the
				// warning below.
				try
				{

					base.Show();

					if (objFocus != null && objFocus.Enabled == true)
					{
						objFocus.Focus();
					}
					else
					{
						Com09.SetFocusToNextControl(this, pnlKey, true, true, true);
					}

					objFocus = null;

				}
				catch (Exception)
				{
				}

				// The box appears only when the catch block set a message; a normal mode change
				// shows no dialog.
				if (!(wMsgTmp == ""))
				{
					MessageBox.Show(wMsgTmp, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning);
				}

			}

		}
	}
}
