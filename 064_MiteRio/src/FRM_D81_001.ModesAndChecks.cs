/*
 * Holds the payment-slip form's mode entry points and the checks they rely on. It opens the
 * simultaneous payment offset input from a deposit slip, steps back from the second stage of a
 * mode (Add_2, Edit_2, Delete_2) to its first, fills the slip-category combo and picks its
 * starting index, clears the input state, and validates the supplier step of a new slip.
 * SubModeDoujiSousai clears state first, then runs its check, then builds the combo and the grid
 * from m_ShaNew. The int-returning methods give 0 on success and -255 on failure, with the text in
 * the ref message; a lookup result of 15 means nothing was found. Exceptions are caught, turned
 * into a message naming the current method, and shown or passed back.
 */
using System;
using System.Diagnostics;
using System.Collections.Generic;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace MiteRio
{
	public partial class FRM_D81_001 : FRM_COM01_001
	{
		#region "入金同時支払相殺入力関連"
		/// <summary>
		/// 入金同時支払相殺入力を開始します。
		/// </summary>
		/// <param name="PI_NykDataNo">入金関連の共通で使用するNykDataNo値</param>
		/// <param name="PI_SirskCd">同時相殺データを作成するための仕入先コード。</param>
		private void SubModeDoujiSousai(int PI_NykDataNo, string PI_SirskCd)
		{
			int nRetCd = 0;
			string strErrmsg = "";
			string strSimeYmd = "";
			//初期化に失敗したときにインスタンス初期化を取り消しにするための変数
			bool bInitDone = false;
			//ErrCheckクラスの中断で、メッセージを出さないで中断するのか
			bool bShowMsg = true;

			try {
				lblFrmTitle.Text = "入金同時支払相殺入力";

				// The form stays disabled during setup; finally re-enables it on both the success
				// path and the failure path.
				Enabled = false;

				//入力関連の変数の初期化
				HensuuClear_On_DataInput();

				//m_ShaOldは使ってないはずだが、念のために初期化しておく
				m_ShaOld.Initialize();

				// The offset slip keeps its grid rows fixed, so rows cannot be added, deleted or
				// moved.
				m_GamenKyoka.RowAdd = false;
				m_GamenKyoka.RowDel = false;
				m_GamenKyoka.RowMov = false;

				//同時支払相殺用のインスタンスの初期化・入力チェック、初期表示の設定
				nRetCd = ErrCheck_DoujiSousai_1(PI_NykDataNo, PI_SirskCd, ref strErrmsg);
				// Any nonzero code leaves bInitDone false, so finally switches to InitErr. A code
				// of 15 still shows the failure message, but without the paragraph that points the
				// user to the payment input screen.
				if (nRetCd != 0) {
					if (nRetCd == 15) {
						bShowMsg = false;
					}
					return;
				}

				//伝票日付は、入金伝票の日付を入れる。編集も可能とする
				//変更してもオートフィルはしない。締日の算出を行います。
				txtDenYmd.Text = m_ShaNew.DEN_YMD;
				txtDenYmd.Modified = false;

				// Derives the closing date from the slip date and the supplier's closing type, and
				// also writes SIME_YMD and KET_MD into m_SimeYmdChkArgs by ref.
				nRetCd = FK01.FK01_CalcSimeYmd(txtDenYmd.Text, ref m_Sirsk.SIME_TYPE, ref m_SimeYmdChkArgs.SIME_YMD, ref m_SimeYmdChkArgs.KET_MD, ref strSimeYmd);

				txtSimeYmd.Text = strSimeYmd;
				txtSimeYmd.Modified = false;

				//計上担当者の初期化
				m_Tanto.TAN_CD = m_ShaNew.TAN_CD;
				m_Tanto.TAN_RM = m_ShaNew.TAN_RM;
				m_Tanto.BUKA_CD = m_ShaNew.BUKA_CD;
				m_Tanto.JIGYOU_CD = m_ShaNew.JIGYOU_CD;
				m_Tanto.JIGYOU_RM = m_ShaNew.JIGYOU_RM;
				txtTanCd.Text = m_Tanto.TAN_CD.Trim();
				txtTanCd.Modified = false;
				lblTanRm.Text = m_Tanto.TAN_RM.Trim();
				lblJigyouRm.Text = m_Tanto.JIGYOU_RM;

				//支払先情報の設定
				lblTegataSite.Text = Conversions.ToString(m_Sirsk.TEGATA_SITE) + "日";
				// Only Senpou is shown as the other party bearing the fee; every other value is
				// shown as this side bearing it.
				if ((m_Sirsk.TESUURYO_FL == FKDef.genmTesuuryoFl.Senpou)) {
					lblTesuuryoFl.Text = "先方負担";
				} else {
					lblTesuuryoFl.Text = "当方負担";
				}

				//摘要の初期化
				txtTekiCd.Text = "";
				txtTekiCd.Modified = false;
				txtTekiNm1.Text = "";
				txtTekiNm2.Text = "";

				// The upload checkbox is shown only when the web report option is on. In both
				// cases it starts unchecked and disabled.
				if (FK01.gunyWEB_REPORT_OPTION == FKDef.genmWebReportOption.Ari) {
					chkDenchoUpload.Visible = true;
					chkDenchoUpload.Checked = false;
					chkDenchoUpload.Enabled = false;
				} else {
					chkDenchoUpload.Visible = false;
					chkDenchoUpload.Checked = false;
					chkDenchoUpload.Enabled = false;
				}
				lblFilePath.Text = "";
				lblFilePath.Tag = "";

				// This reads m_Target.SHADEN_SYU_FL and m_Sirsk.TESUURYO_FL, so both must already
				// be filled by this point.
				nRetCd = SetDenkuCboLst_and_InitDenkuIdx(ref strErrmsg);
				if (nRetCd != 0) {
					return;
				}

				//Spd1初期化
				nRetCd = SetSpdFromList(m_ShaNew.Bd, ref strErrmsg, true);
				if (nRetCd != 0) {
					return;
				}

				// 当月支払額を取得し設定
				nRetCd = GetTougetuSiharaiGak(m_Sirsk.CD, txtDenYmd.Text, ref m_nTougetuSiharai, ref strErrmsg, 0);
				if (nRetCd != 0) {
					strErrmsg = "当月支払額の算出に失敗しました。\r\n\r\n" + strErrmsg;
					return;
				}

				// 支払予定額を取得し設定
				nRetCd = GetSiharaiYoteiGak(m_Sirsk.SIHSK_CD, txtDenYmd.Text, ref m_nSiharaiYotei, ref strErrmsg);
				if (nRetCd != 0) {
					strErrmsg = "支払予定額の算出に失敗しました。\r\n\r\n" + strErrmsg;
					return;
				}

				SetNumericLabelText(lblSiharaiYotei, m_nSiharaiYotei);

				//合計の再計算
				RefreshTotal(-1);

				// The mode changes before bInitDone is set. If SubChangeMode throws, finally
				// treats the start as failed.
				SubChangeMode(MyMode.DoujiSousai);
				bInitDone = true;

			} catch (Exception ex) {
				ProjectData.SetProjectError(ex);

				// Frame 0 is this method, so the message names SubModeDoujiSousai and its class.
				StackFrame sfrm = new StackTrace().GetFrame(0);

				strErrmsg = ex.Message + "\r\n\r\n" + sfrm.GetMethod().ReflectedType.ToString() + "\r\n" + sfrm.GetMethod().Name;
				ProjectData.ClearProjectError();
			} finally {
				if (bInitDone) {
					Enabled = true;
					Show();
					// A focus failure is swallowed so that it cannot hide the result of the setup.
					try {
						btnF5.Focus();
					} catch (Exception e1) {
						ProjectData.SetProjectError(e1);

						ProjectData.ClearProjectError();
					}
				} else {
					string strMsg = "";

					// The form is put into InitErr and still shown, so the user can close it with
					// F12 after reading the message.
					SubChangeMode(MyMode.InitErr);

					strMsg = "入金同時支払相殺入力を開始できませんでした。" + "\r\n（仕入先コード＝ " + PI_SirskCd + "）";
					if (bShowMsg)
						strMsg += "\r\n\r\nこの仕入先に対する支払入力を行うには、\r\n入金入力画面の終了後に、メニューから支払入力を開き、\r\n支払入力の新規登録で、仕入先コードを入力して下さい。";
					if (Operators.CompareString(strErrmsg, "", false) != 0)
						strMsg += "\r\n\r\n\r\n【 -------- エラーの詳細 -------- 】\r\n\r\n" + strErrmsg;

					Enabled = true;
					Show();
					try {
						btnF12.Focus();
					} catch (Exception e1) {
						ProjectData.SetProjectError(e1);

						ProjectData.ClearProjectError();
					}
					// The form is shown again if it is still hidden, so it is visible before the
					// message box opens.
					if ((Visible == false))
						Show();

					MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
				}
			}
		}

		#endregion

		private void SubModeInit()
		{
			string strMsg = "";

			Control focusControl = null;

			try {
				// Only the three second-stage modes are handled. Any other mode changes nothing,
				// and only the focus step in finally runs.
				switch (m_Mode) {
					//新規登録の入力モードから、仕入先指定へ戻る
					case MyMode.Add_2:
						// The discard confirmation appears only while F5 is enabled; otherwise the
						// form returns to the first stage without asking.
						if (btnF5.Enabled) {
							if (MessageBox.Show("入力内容を破棄し、仕入先指定へ戻ります。" + "よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
								return;
						}
						SubChangeMode(MyMode.Add_1);

						// When the number is entered at save time the slip No comes first;
						// otherwise the supplier code is the first field.
						if (m_Saiban.SAIBANHOU == FKDef.genmSaibanHou.Nyuryoku) {
							//登録時採番の場合
							focusControl = txtDenNo;
						} else {
							//自動採番の場合
							focusControl = txtSirskCd;
						}
						break;

					//編集の入力モードで、伝票指定モード(モード_1)へ戻る
					case MyMode.Edit_2:
						if (btnF5.Enabled) {
							if (MessageBox.Show("入力内容を破棄し、伝票指定へ戻ります。" + "よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
								return;
						}
						SubChangeMode(MyMode.Edit_1);
						focusControl = txtDenNo;
						// With the automatic slip box on, an F4 keypress is simulated so the slip
						// search opens again right away.
						if (m_bAutoDenpyoBox) {
							txtDenNo_KeyDown(txtDenNo, new KeyEventArgs(Keys.F4));
						}
						break;

					//削除の確認モードから、伝票指定モード(モード_1)へ戻る
					case MyMode.Delete_2:
						SubChangeMode(MyMode.Delete_1);
						focusControl = txtDenNo;
						if (m_bAutoDenpyoBox) {
							txtDenNo_KeyDown(txtDenNo, new KeyEventArgs(Keys.F4));
						}
						break;
				}
			} catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				StackFrame sfrm = new StackTrace().GetFrame(0);

				strMsg = ex.Message + "\r\n\r\n" + sfrm.GetMethod().ReflectedType.ToString() + "\r\n" + sfrm.GetMethod().Name;
				ProjectData.ClearProjectError();
			} finally {
				try {
					// If the chosen control is missing or disabled, focus moves to the next
					// focusable control in pnlHd instead.
					if ((focusControl != null) && focusControl.Enabled) {
						focusControl.Focus();
					} else {
						Com09.SetFocusToNextControl(this, pnlHd, true, true, true);
					}
					focusControl = null;
				} catch (Exception e1) {
					ProjectData.SetProjectError(e1);

					ProjectData.ClearProjectError();
				}
				if (Operators.CompareString(strMsg, "", false) != 0)
					MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
			}
		}

		#region "明細部関連"
		/// <summary>
		/// Loads the slip-category list into cboEditor_Denku, filtered by the slip kind, and stores
		/// that kind's default category index in m_nInitDenkuIdx. Returns 0, or -255 with PO_ErrMsg
		/// filled.
		/// </summary>
		private int SetDenkuCboLst_and_InitDenkuIdx(ref string PO_ErrMsg)
		{
			int result = -255;
			string strWhr = "";

			//コンボボックスのリストを作る。

			try {
				PO_ErrMsg = "";

				//条件をつくる Start
				switch (m_Target.SHADEN_SYU_FL) {
					case FKDef.genmNyuShaDenSyuFl.Maeuke:
						strWhr = "(C06.DENKU_CD IN ('380', '381', '382', '383', '384', '387'))";
						break;
					case FKDef.genmNyuShaDenSyuFl.MaeFuri:
						strWhr = "(C06.DENKU_CD = '389')";
						break;
					default:
						strWhr = "(C06.DENKU_CD IN ('310', '311', '312', '313', '314', '317', '318'))";
						break;
				}

				int nSetRet = FK07.FK07_SetDenkuLst("3", ref m_Denku, ref cboEditor_Denku, ref PO_ErrMsg, 1, strWhr, false);
				// A negative count from FK07_SetDenkuLst is a failure; its message is already in
				// PO_ErrMsg.
				if (nSetRet < 0) {
					return result;
				}

				//運賃のみの行を使える仕入先の場合は運賃の伝区を使用可能にする
				int loopTo = (cboEditor_Denku.Items.Count - 1);
				for (int i = 0; i <= loopTo; i++) {
					if (Operators.CompareString(Conversions.ToString(cboEditor_Denku.Items[i].Tag), "311", false) == 0)
						cboEditor_Denku.Items[i].Visible = (m_Sirsk.TESUURYO_FL == FKDef.genmTesuuryoFl.Senpou);
				}

				//条件つくり End

				//呼び出し側からでは状態を適切に判断できず、
				//間違ったデータを読み込んでしまうので
				//必要なデータを読み込んでおく
				switch (m_Target.SHADEN_SYU_FL) {
					// The default index is looked up by code in m_Denku. Each code here is the
					// first code in its matching filter above.
					case FKDef.genmNyuShaDenSyuFl.Maeuke:
						m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(ref m_Denku, "380");
						break;
					case FKDef.genmNyuShaDenSyuFl.MaeFuri:
						m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(ref m_Denku, "389");
						break;
					default:
						m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(ref m_Denku, "310");
						break;
				}

				// A missing default code means the category master lacks rows, which is reported
				// as a system error.
				if (m_nInitDenkuIdx < 0) {
					PO_ErrMsg = "システムエラーです。\r\n（伝区マスタのデータが不足しています。）";
					return result;
				}

				result = 0;

			} catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				StackFrame sfrm = new StackTrace().GetFrame(0);

				PO_ErrMsg = ex.Message + "\r\n\r\n" + sfrm.GetMethod().ReflectedType.ToString() + "\r\n" + sfrm.GetMethod().Name;
				ProjectData.ClearProjectError();
			}
			return result;
		}
		#endregion

		#region "変数消去系（入力画面用）"
		/// <summary>
		/// Resets the header and total panels and the grid, and clears the slip, total and
		/// permission structures, before an input mode is set up.
		/// </summary>
		private void HensuuClear_On_DataInput()
		{
			string strMsg = "";

			try {
				//全IsModifiedをリセットする
				Control c = pnlHd;
				SetChildCtrlEnabled(ref c, true);
				InitChildCtrlModified(new Control[] { pnlHd, pnlBd_Total });

				//明細部
				m_curRow = -1;
				m_curCol = -1;
				// An open in-cell editor is hidden before the rows are cleared, so it cannot
				// remain over a row that no longer exists.
				if (m_curEditor != null) {
					m_curEditor.Hide();
					m_curEditor = null;
				}
				spd1_Main.RowCount = 0;

				m_GamenKyoka.Initialize();
				m_ShaNew.Initialize();
				m_BdTotal.Initialize();
				// The offset list is replaced with a new one-element array rather than emptied.
				m_DoujiSousai = new typDoujiSousai[1];
				m_bCopyAddExMode = false;

			} catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				StackFrame sfrm = new StackTrace().GetFrame(0);

				strMsg = ex.Message + "\r\n\r\n" + sfrm.GetMethod().ReflectedType.ToString() + "\r\n" + sfrm.GetMethod().Name;
				ProjectData.ClearProjectError();
			} finally {
				if (Operators.CompareString(strMsg, "", false) != 0)
					MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
			}
		}
		#endregion

		#region "仕入先指定関連"
		/// <summary>
		/// Validates the supplier step of a new slip and loads m_Sirsk. On failure it returns -255,
		/// sets PO_FocusCtl where a field should take focus, and sets PO_ErrMsg when there is text
		/// to show.
		/// </summary>
		private int ErrCheck_Add_1(ref Control PO_FocusCtl, ref string PO_ErrMsg)
		{
			int result = -255;
			int nRetCd;

			//検索用リスト
			List<CLS_D81_Sha.gtypShaHd> lstRec = new List<CLS_D81_Sha.gtypShaHd>();

			try {
				PO_FocusCtl = null;
				PO_ErrMsg = "";

				FK01.FK01_GetUnyoInfoComm(ref PO_ErrMsg);

				//採番方法が『登録時採番』伝票Noを入力させる
				if (m_Saiban.SAIBANHOU == FKDef.genmSaibanHou.Nyuryoku) {
					if (Operators.CompareString(txtDenNo.Text, "", false) == 0) {
						PO_FocusCtl = txtDenNo;
						PO_ErrMsg = "伝票Noを入力して下さい。";
						return result;
					}

					//同じ伝票がないか
					m_clsSha.m_Joken.Initialize();
					m_clsSha.m_Joken.DenNo_Fr = txtDenNo.Text;
					m_clsSha.m_Joken.DenNo_To = txtDenNo.Text;
					nRetCd = m_clsSha.GetDenpyoLst(ref lstRec, ref PO_ErrMsg, true);
					// 対象データなしをエラーにしないので、PO_Errmsgのチェックは行いません。
					if (nRetCd != 15) {
						// A result of 0 means the number is already used; the user may still go
						// on, with No as the default button. Other codes fail with the message
						// from GetDenpyoLst.
						if (nRetCd == 0) {
							//伝票が既に存在していても、確認の上で作成を続行できる
							if (MessageBox.Show("入力された伝票Noは既に存在していますが、" + "\r\nこの伝票Noで新規伝票の作成を続行しますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) != DialogResult.Yes) {
								PO_FocusCtl = txtDenNo;
								return result;
							}
						} else {
							return result;
						}
					}
				}

				//仕入先コードを入力させる
				if (Operators.CompareString(txtSirskCd.Text, "", false) == 0) {
					PO_FocusCtl = txtSirskCd;
					PO_ErrMsg = "仕入先コードを入力して下さい。";
					return result;
				}

				nRetCd = GetSirskStruct(txtSirskCd.Text, MstDef.defFindSiyoKbn.All);
				if (nRetCd != 0) {
					PO_FocusCtl = txtSirskCd;
					// Only "not found" (15) gets its own text here; other failure codes return
					// without setting a new message.
					if ((nRetCd == 15)) {
						PO_ErrMsg = "入力された仕入先コードは存在しません。";
					}
					return result;
				} else {
					//マスタで、余計なスペースがあったら削っておく
					txtSirskCd.Text = Strings.Trim(m_Sirsk.CD);
					txtSirskCd.Modified = false;
					lblSirskNm.Text = Strings.Trim(m_Sirsk.NM1) + " " + Strings.Trim(m_Sirsk.NM2);

					// A supplier marked not-in-use blocks the new slip. Its own message box is
					// shown, and no focus control is set.
					if ((m_Sirsk.SIYO_KBN == FKDef.genmSiyoKbn.SiyoOff)) {
						MessageBox.Show("入力された支払先は使用区分が「使用しない」に設定されているため、新規伝票を作成できません。" + "\r\n新規伝票を作成するには、仕入先登録で使用区分を変更して下さい。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
						return result;
					}
					//支払先についての確認
					if (Operators.CompareString(m_Sirsk.CD.Trim(), m_Sirsk.SIHSK_CD.Trim(), false) != 0) {
						if (MessageBox.Show("入力された支払先は仕入先登録時に支払先として設定されていません。" + "\r\n\r\n" + "このまま続行した場合は、これから登録する伝票についてのみ、" + "\r\n" + "支払先を仕入先自身として扱います。" + "\r\n" + "（仕入先マスタの支払先は自動的に変更されません。）" + "\r\n\r\n" + "このまま新規伝票の登録を続行しますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes) {
							PO_FocusCtl = txtSirskCd;
							return result;
						}
					}

					if ((m_Sirsk.GENKAKE_FL == FKDef.genmGenKakeFl.Cash)) {
						if (MessageBox.Show("この支払先は仕入先登録時に現金仕入に設定されているため、" + "\r\n" + "基本的には支払入力を行う必要はありません。" + "\r\n\r\n" + "このまま新規伝票の作成を続行しますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes) {
							PO_FocusCtl = txtSirskCd;
							return result;
						}
					}
				}

				result = 0;

			} catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				StackFrame sfrm = new StackTrace().GetFrame(0);

				PO_ErrMsg = ex.Message + "\r\n\r\n" + sfrm.GetMethod().ReflectedType.ToString() + "\r\n" + sfrm.GetMethod().Name;
				ProjectData.ClearProjectError();
			}

			return result;
		}
		#endregion
	}
}
