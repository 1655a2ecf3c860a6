/*
 * Saves a purchase slip and runs its follow-up steps through two BackgroundWorker chains that
 * share state in m_BgKousin and m_BgKick. bgwKousin_DoWork inserts, updates or deletes the slip
 * through m_clsSir and records the outcome in m_BgKousin. When the web-report option is on, it
 * also updates the electronic book. Its completion raises AfterBgwKousin, which shows messages,
 * opens the stock dialog and may start an immediate DL31 launch through Sokuden_Nyu and bgwKick.
 * SubAfterKousinBtn runs from AfterBgwKousin unless that launch was started, in which case
 * AfterBgwKick runs it.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.ComponentModel;
using System.Data;
using System.Diagnostics;
using System.Windows.Forms;

namespace MiteRio;

public partial class FRM_D31_001 : FRM_COM01_001
{
	/// <summary>
	/// Picks the m_clsSir operation from m_BgKousin.TaskType and maps its return code into
	/// m_BgKousin.Result: -150 or -100 give Warikomi, 0 gives Ok, and any other value gives Err.
	/// Error text comes back by ref in m_BgKousin.ErrMsg.
	/// </summary>
	private void bgwKousin_DoWork(object sender, DoWorkEventArgs e)
	{
		// Reset so that the completion handler sees 0 unless an insert or plain update succeeded.
		// The IkkatuZei and delete branches never set it, so no stock dialog follows them.
		m_DataNo = 0;
		int ret = 0;
		bgKousinType taskType = m_BgKousin.TaskType;
		MDL_FK30_WebReport.gtypWRUploadData upData;
		int wrResult;
		int lastIdx;
		int i;
		switch (taskType)
		{
		case bgKousinType.DataInsert:
			ret = m_clsSir.InsertOneDenpyo(ref m_SirNew, m_BgKousin.MntYmd, true, ref m_BgKousin.ErrMsg, ref m_BgKousin.SaiWrnMsg);
			if (ret == -150 || ret == -100)
			{
				m_BgKousin.Result = bgKousinResult.Warikomi;
			}
			else if (ret == 0)
			{
				m_BgKousin.Result = bgKousinResult.Ok;
				// The slip-number message is built only when the first Kinou_ItemValue flag is on;
				// an empty DenNoMsg makes AfterBgwKousin skip that message box.
				if (MDL_Main.g_Settei.Kinou_ItemValue[1])
				{
					m_BgKousin.DenNoMsg = "伝票No[" + Conversions.ToString(m_SirNew.DEN_NO) + "]で登録しました。";
				}
				else
				{
					m_BgKousin.DenNoMsg = "";
				}
				m_DataNo = m_SirNew.DATA_NO;
			}
			else
			{
				m_BgKousin.Result = bgKousinResult.Err;
			}
			break;
		case bgKousinType.DataInsert_DoujiSir:
			ret = m_clsSir.InsertOneDenpyo(ref m_SirNew, m_BgKousin.MntYmd, true, ref m_BgKousin.ErrMsg, ref m_BgKousin.SaiWrnMsg);
			if (ret == -150 || ret == -100)
			{
				m_BgKousin.Result = bgKousinResult.Warikomi;
				// For the simultaneous-entry paths, both Warikomi and Ok set m_bAutoUnload; only
				// Err leaves it unchanged. The appended text tells the user how to enter the
				// purchase later from the menu.
				m_bAutoUnload = true;
				m_BgKousin.ErrMsg += "\r\n\r\nこの仕入先に対する仕入入力を行うには、\r\n売上入力画面の終了後に、メニューから仕入入力を開き、\r\n仕入入力の新規登録で、仕入先コードを入力して下さい。";
			}
			else if (ret == 0)
			{
				m_BgKousin.Result = bgKousinResult.Ok;
				m_bAutoUnload = true;
				m_DataNo = m_SirNew.DATA_NO;
			}
			else
			{
				m_BgKousin.Result = bgKousinResult.Err;
			}
			break;
		case bgKousinType.DataInsert_DoujiHtuSir:
			ret = m_clsSir.InsertOneDenpyo(ref m_SirNew, m_BgKousin.MntYmd, true, ref m_BgKousin.ErrMsg, ref m_BgKousin.SaiWrnMsg);
			if (ret == -150 || ret == -100)
			{
				m_BgKousin.Result = bgKousinResult.Warikomi;
				m_bAutoUnload = true;
				m_BgKousin.ErrMsg += "\r\n\r\nこの発注Noに対する仕入入力を行うには、\r\n売上入力画面の終了後に、メニューから仕入入力を開き、\r\n仕入入力の新規登録で、発注Noを入力して下さい。";
			}
			else if (ret == 0)
			{
				m_BgKousin.Result = bgKousinResult.Ok;
				m_bAutoUnload = true;
				m_DataNo = m_SirNew.DATA_NO;
			}
			else
			{
				m_BgKousin.Result = bgKousinResult.Err;
			}
			break;
		case bgKousinType.DataUpdate:
			ret = m_clsSir.UpdateOneDenpyo(ref m_SirNew, m_BgKousin.MntYmd, true, ref m_BgKousin.ErrMsg);
			if (ret == -150 || ret == -100)
			{
				m_BgKousin.Result = bgKousinResult.Warikomi;
				// In the update and delete branches, auto-unload is set only in the matching quick
				// mode, and never after Err.
				if (m_Mode == MyMode.QuickEditWithAutoUnload)
				{
					m_bAutoUnload = true;
				}
			}
			else if (ret == 0)
			{
				m_BgKousin.Result = bgKousinResult.Ok;
				if (m_Mode == MyMode.QuickEditWithAutoUnload)
				{
					m_bAutoUnload = true;
				}
				m_DataNo = m_SirNew.DATA_NO;
			}
			else
			{
				m_BgKousin.Result = bgKousinResult.Err;
			}
			break;
		case bgKousinType.DataUpdate_IkkatuZei:
			ret = m_clsSir.UpdateOneDenpyo_IkkatuZei(ref m_SirNew, m_BgKousin.MntYmd, true, ref m_BgKousin.ErrMsg);
			if (ret == -150 || ret == -100)
			{
				m_BgKousin.Result = bgKousinResult.Warikomi;
				if (m_Mode == MyMode.QuickEditWithAutoUnload)
				{
					m_bAutoUnload = true;
				}
			}
			else if (ret == 0)
			{
				m_BgKousin.Result = bgKousinResult.Ok;
				if (m_Mode == MyMode.QuickEditWithAutoUnload)
				{
					m_bAutoUnload = true;
				}
			}
			else
			{
				m_BgKousin.Result = bgKousinResult.Err;
			}
			break;
		case bgKousinType.DataDelete:
			ret = m_clsSir.DeleteOneDenpyo(ref m_SirOld, m_BgKousin.MntYmd, true, ref m_BgKousin.ErrMsg);
			if (ret == -150 || ret == -100)
			{
				m_BgKousin.Result = bgKousinResult.Warikomi;
				if (m_Mode == MyMode.QuickDeleteWithAutoUnload)
				{
					m_bAutoUnload = true;
				}
			}
			else if (ret == 0)
			{
				m_BgKousin.Result = bgKousinResult.Ok;
				if (m_Mode == MyMode.QuickDeleteWithAutoUnload)
				{
					m_bAutoUnload = true;
				}
			}
			else
			{
				m_BgKousin.Result = bgKousinResult.Err;
			}
			break;
		case bgKousinType.DataDelete_IkkatuZei:
			ret = m_clsSir.DeleteOneDenpyo_IkkatuZei(ref m_SirOld, m_BgKousin.MntYmd, true, ref m_BgKousin.ErrMsg);
			if (ret == -150 || ret == -100)
			{
				m_BgKousin.Result = bgKousinResult.Warikomi;
				if (m_Mode == MyMode.QuickDeleteWithAutoUnload)
				{
					m_bAutoUnload = true;
				}
			}
			else if (ret == 0)
			{
				m_BgKousin.Result = bgKousinResult.Ok;
				if (m_Mode == MyMode.QuickDeleteWithAutoUnload)
				{
					m_bAutoUnload = true;
				}
			}
			else
			{
				m_BgKousin.Result = bgKousinResult.Err;
			}
			break;
		}
		// The web-report step runs only when the option is Ari and the save succeeded; Warikomi
		// and Err stop here.
		if (FK01.gunyWEB_REPORT_OPTION != FKDef.genmWebReportOption.Ari || m_BgKousin.Result != bgKousinResult.Ok)
		{
			return;
		}
		wrResult = 0;
		// Header fields are filled the same way for every task type; only GokeiKin depends on the
		// branch below.
		upData = default(MDL_FK30_WebReport.gtypWRUploadData);
		upData.initialize();
		upData.TKbn = "in";
		upData.DataNo = Conversions.ToString(m_SirNew.DATA_NO);
		upData.DenNo = Conversions.ToString(m_SirNew.DEN_NO);
		upData.DenYmd = m_SirNew.DEN_YMD;
		upData.TorihikiskCd = m_SirNew.SIRSK_CD;
		upData.TorihikiskNm1 = m_Sirsk.NM1;
		upData.TorihikiskNm2 = m_Sirsk.NM2;
		upData.FilePath = lblFilePath.Text.Trim();
		upData.PgId = MDL_FK30_WebReport.m_PgTableInfo.PG_ID;
		upData.PgNm = MDL_FK30_WebReport.m_PgTableInfo.PG_NM;
		upData.Inpman = FK01.gstrInpMan;
		switch (m_BgKousin.TaskType)
		{
		case bgKousinType.DataInsert:
		case bgKousinType.DataInsert_DoujiSir:
		case bgKousinType.DataInsert_DoujiHtuSir:
			if (chkDenchoUpload.Checked)
			{
				// GokeiKin sums ZEIOFF plus IKKATUZEI over detail lines that are neither marked
				// Del nor DelChk. For example, lines (1000, 100), (500, 50 with DelChk) and (200,
				// 20) give 1320.
				lastIdx = checked(m_SirNew.Bd.Count - 1);
				for (i = 0; i <= lastIdx; i = checked(i + 1))
				{
					if (m_SirNew.Bd[i].KousinSiji != CLS_D31_Sir.enmKouSiji.Del && !m_SirNew.Bd[i].DelChk)
					{
						upData.GokeiKin = decimal.Add(upData.GokeiKin, decimal.Add(m_SirNew.Bd[i].ZEIOFF, m_SirNew.Bd[i].IKKATUZEI));
					}
				}
				MDL_FK30_WebReport.SubWRUpdateDencho(upData, bHenkou: true, ref wrResult);
			}
			break;
		case bgKousinType.DataUpdate:
			// On update, a changed file with upload unchecked, or a cleared file, sends bHenkou
			// false with no total. Otherwise a checked box re-sends with the recomputed total, and
			// with neither condition nothing is called.
			if ((m_WRFileChangeFl && !chkDenchoUpload.Checked) || m_WRFileClearFl)
			{
				MDL_FK30_WebReport.SubWRUpdateDencho(upData, bHenkou: false, ref wrResult);
			}
			else if (chkDenchoUpload.Checked)
			{
				lastIdx = checked(m_SirNew.Bd.Count - 1);
				for (int j = 0; j <= lastIdx; j = checked(j + 1))
				{
					if (m_SirNew.Bd[j].KousinSiji != CLS_D31_Sir.enmKouSiji.Del && !m_SirNew.Bd[j].DelChk)
					{
						upData.GokeiKin = decimal.Add(upData.GokeiKin, decimal.Add(m_SirNew.Bd[j].ZEIOFF, m_SirNew.Bd[j].IKKATUZEI));
					}
				}
				MDL_FK30_WebReport.SubWRUpdateDencho(upData, bHenkou: true, ref wrResult);
			}
			break;
		case bgKousinType.DataDelete:
			// Deletes always send bHenkou false. DataUpdate_IkkatuZei and DataDelete_IkkatuZei
			// make no call, so wrResult stays 0 and no message appears.
			MDL_FK30_WebReport.SubWRUpdateDencho(upData, bHenkou: false, ref wrResult);
			break;
		}
		// wrResult is filled by SubWRUpdateDencho: 1 reports an upload, 2 the disabling of the
		// published book and 3 a deletion. Other values show nothing.
		switch (wrResult)
		{
		case 1:
			MessageBox.Show("電子帳簿をアップロードしました", "仕入入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
			break;
		case 2:
			MessageBox.Show("公開済みの電子帳簿を無効にしました", "仕入入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
			break;
		case 3:
			MessageBox.Show("電子帳簿を削除しました", "仕入入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
			break;
		}
	}

	private void bgwKousin_ProgressChanged(object sender, ProgressChangedEventArgs e)
	{
	}

	private void bgwKousin_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
	{
		// Hands off to the AfterBgwKousin handler, so the follow-up dialogs run from the
		// completion event rather than inside DoWork.
		RaiseEvent_AfterBgwKousin();
	}

	/// <summary>
	/// Runs the steps after a save in a fixed order: re-check warning, result check, stock dialog,
	/// slip-number message, then the optional immediate arrival-slip launch.
	/// </summary>
	private void FRM_D31_001_AfterBgwKousin(ref object sender)
	{
		string msgbuf = "";
		bool bIsKick = false;
		try
		{
			// The re-check warning is shown whatever the result, before the early return on
			// failure.
			if (Operators.CompareString(m_BgKousin.SaiWrnMsg, "", TextCompare: false) != 0)
			{
				MessageBox.Show(m_BgKousin.SaiWrnMsg, "仕入入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
			}
			if (m_BgKousin.Result != bgKousinResult.Ok)
			{
				// A blank error gets a generic text so there is always something to report. The
				// return still passes through finally, so SubAfterKousinBtn runs.
				if (Operators.CompareString(m_BgKousin.ErrMsg, "", TextCompare: false) == 0)
				{
					m_BgKousin.ErrMsg = "バックグラウンド処理でエラーが発生しました。";
				}
				return;
			}
			// m_DataNo is non-zero only after a successful insert or plain update. The dialog is
			// skipped when its constructor has already set DialogResult to Cancel, and it is
			// disposed either way.
			if (m_DataNo != 0 && FK01.gunyCHECK_ZAIKO != FKDef.genmCheck3Type.Nasi)
			{
				FRM_FK23 frmZaiko = new FRM_FK23("1", m_DataNo, txtHaitYmd.Text.Trim(), txtEndYmd.Text.Trim());
				if (frmZaiko.DialogResult != DialogResult.Cancel)
				{
					frmZaiko.ShowDialog();
				}
				frmZaiko.Dispose();
				frmZaiko = null;
			}
			if (Operators.CompareString(m_BgKousin.DenNoMsg, "", TextCompare: false) != 0)
			{
				MessageBox.Show(m_BgKousin.DenNoMsg, "仕入入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
			}
			if (m_bLetSokudenNyu)
			{
				// True means bgwKick was started; finally then leaves SubAfterKousinBtn to
				// AfterBgwKick, so it does not run twice.
				bIsKick = Sokuden_Nyu(ref msgbuf);
			}
		}
		catch (Exception ex)
		{
			ProjectData.SetProjectError(ex);
			StackFrame frame = new StackTrace().GetFrame(0);
			// Frame 0 of a new StackTrace is the current method, so the message ends with its
			// declaring type and method name; the other catch blocks build their text the same
			// way.
			msgbuf = ex.Message + "\r\n\r\n" + Conversions.ToString(frame.GetMethod().ReflectedType) + "\r\n" + frame.GetMethod().Name;
			ProjectData.ClearProjectError();
		}
		finally
		{
			// Any error here is appended to m_BgKick.ErrMsg, separated from earlier text by a
			// blank line.
			if (Operators.CompareString(msgbuf, "", TextCompare: false) != 0)
			{
				if (Operators.CompareString(m_BgKick.ErrMsg, "", TextCompare: false) != 0)
				{
					m_BgKick.ErrMsg += "\r\n\r\n";
				}
				m_BgKick.ErrMsg += msgbuf;
			}
			if (!bIsKick)
			{
				SubAfterKousinBtn();
			}
		}
	}

	/// <summary>
	/// Offers to print the arrival slip at once by launching DL31. Returns true only when the
	/// registration succeeded and bgwKick was started; otherwise PO_ErrMsg explains why, or stays
	/// empty if the user declined.
	/// </summary>
	private bool Sokuden_Nyu(ref string PO_ErrMsg)
	{
		bool result = false;
		int ret = 0;
		string tanmatuNm = "";
		string kaiKeyNm = "";
		try
		{
			PO_ErrMsg = "";
			m_BgKick.Initialize();
			m_BgKick.TaskType = bgKickType.KickNyu;
			m_BgKick.TargetPgId = "DL31";
			// Brings this form forward and shows it, so that the Yes/No prompt appears over it.
			nint topGamenHandle = base.Handle;
			string msgbuf = "";
			FK01.FK01_FncToTopGamenEx(ref topGamenHandle, ref msgbuf);
			Show();
			if (MessageBox.Show("入荷伝票を即時発行しますか？", "仕入入力", MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
			{
				return result;
			}
			Com05.Com05_PathBuild(FK01.gstrExeDirNm, "FkHb_DL31.exe", ref m_BgKick.ExeFullPath);
			// The command line is space-separated: company code, input person, terminal, terminal
			// name, this window's handle, a fixed label and the slip's DATA_NO.
			m_BgKick.ExeCmdLine = FK01.gstrKaiCd + " " + FK01.gstrInpMan + " " + FK01.gstrTanmatu + " " + FK01.gstrTanmatuName + " " + Conversions.ToString(base.Handle.ToInt32()) + " 仕入即伝 " + Conversions.ToString(m_SirNew.DATA_NO);
			// Blocks while a DL31 window is open; any non-zero result, including the user's
			// Cancel, abandons the launch.
			if (CheckHyojiPG("DL31", "入荷伝票", "入荷伝票の即時発行", ref PO_ErrMsg) != 0)
			{
				return result;
			}
			bool doubleFl = false;
			// Registers DL31 as running for this terminal. A positive return puts kaiKeyNm into
			// the refusal message, and any non-zero return adds an instruction to process the slip
			// later from the menu.
			ret = FK01.FK01_FncEntry_PGID(m_BgKick.TargetPgId, ref tanmatuNm, ref kaiKeyNm, ref PO_ErrMsg, ref doubleFl);
			if (ret != 0)
			{
				if (ret > 0)
				{
					PO_ErrMsg = "他端末もしくは自端末で 『" + kaiKeyNm + "』 が起動されているため、\r\nこの端末で 『入荷伝票』 を起動することはできません。";
				}
				PO_ErrMsg += "\r\n\r\n即時発行できませんので、後で[メニュー]→[入荷伝票]で処理して下さい。";
			}
			else
			{
				// IsEntryOk records that a registration exists, to be released if the process
				// never starts.
				m_BgKick.IsEntryOk = true;
				bgwKick.RunWorkerAsync();
				result = true;
			}
		}
		catch (Exception ex)
		{
			ProjectData.SetProjectError(ex);
			StackFrame frame = new StackTrace().GetFrame(0);
			PO_ErrMsg = ex.Message + "\r\n\r\n" + Conversions.ToString(frame.GetMethod().ReflectedType) + "\r\n" + frame.GetMethod().Name;
			ProjectData.ClearProjectError();
		}
		return result;
	}

	/// <summary>
	/// Returns 0 once FK01_FncCheckHyojiPG reports success. A return of 15 brings that window
	/// forward and asks the user to close it, retrying on OK. Cancel, a failed bring-forward, any
	/// other code or an exception leave -255.
	/// </summary>
	private int CheckHyojiPG(string PI_TargetPgId, string PI_TargetPgNm, string PI_SyoriNm, ref string PO_ErrMsg)
	{
		nint hWnd = default(nint);
		int result = -255;
		try
		{
			PO_ErrMsg = "";
			int ret;
			while (true)
			{
				ret = FK01.FK01_FncCheckHyojiPG(PI_TargetPgId, ref hWnd, ref PO_ErrMsg);
				if (ret == 0)
				{
					result = 0;
					break;
				}
				if (ret != 15)
				{
					break;
				}
				if (FK01.FK01_FncToTopGamen(ref hWnd, ref PO_ErrMsg) >= 0)
				{
					if (MessageBox.Show(PI_TargetPgNm + "画面は表示中です。" + PI_TargetPgNm + "画面を閉じてからOKボタンをクリックしてください。\r\n" + PI_SyoriNm + "をしない場合は「キャンセル」をクリックしてください", "仕入入力", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) != DialogResult.Cancel)
					{
						continue;
					}
					break;
				}
				return result;
			}
		}
		catch (Exception ex)
		{
			ProjectData.SetProjectError(ex);
			StackFrame frame = new StackTrace().GetFrame(0);
			PO_ErrMsg = ex.Message + "\r\n\r\n" + Conversions.ToString(frame.GetMethod().ReflectedType) + "\r\n" + frame.GetMethod().Name;
			ProjectData.ClearProjectError();
		}
		return result;
	}

	/// <summary>
	/// Doubles single quotes for use inside a quoted SQL literal, so it's becomes it''s; null stays
	/// null.
	/// </summary>
	private static string EscapeSqlText(string value)
	{
		return value == null ? null : value.Replace("'", "''");
	}

	/// <summary>
	/// Returns 0 when the query on C14_ACTIVE_PG runs without error and 15 when ExecuteAdapter
	/// reports Inv. A blank id, any other error or an exception gives -255. The KickYoteiLst loop
	/// retries on 15.
	/// </summary>
	private int ReadPgHandle(string PI_PgId, ref string PO_ErrMsg)
	{
		int result = -255;
		DataSet boxDse = null;
		try
		{
			Com01Def.Com01Err err = default(Com01Def.Com01Err);
			PO_ErrMsg = "";
			PI_PgId = Strings.Trim(PI_PgId);
			if (Operators.CompareString(PI_PgId, "", TextCompare: false) == 0)
			{
				PO_ErrMsg = "プログラムIDが指定されていません。";
			}
			else
			{
				string SQL = "";
				SQL += "SELECT HWND ";
				SQL += "FROM C14_ACTIVE_PG ";
				SQL += "WHERE ";
				SQL += " HWND <> 0 AND ";
				SQL = SQL + " PG_ID = '" + EscapeSqlText(PI_PgId) + "' AND ";
				SQL = SQL + " TANID = '" + EscapeSqlText(FK01.gstrTanmatu) + "' AND ";
				SQL = SQL + " KAISYA_CD = '" + EscapeSqlText(FK01.gstrKaiCd) + "' ";
				// Disposed in finally on every path, including after an exception.
				boxDse = new DataSet();
				err = FK01.gcnnMain.ExecuteAdapter(SQL, ref boxDse);
				if (err != 0)
				{
					if (err == Com01Def.Com01Err.Inv)
					{
						result = 15;
					}
					else
					{
						PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。";
					}
				}
				else
				{
					result = 0;
				}
			}
		}
		catch (Exception ex)
		{
			ProjectData.SetProjectError(ex);
			StackFrame frame = new StackTrace().GetFrame(0);
			PO_ErrMsg = ex.Message + "\r\n\r\n" + Conversions.ToString(frame.GetMethod().ReflectedType) + "\r\n" + frame.GetMethod().Name;
			ProjectData.ClearProjectError();
		}
		finally
		{
			try
			{
				if (boxDse != null)
				{
					boxDse.Dispose();
					boxDse = null;
				}
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				ProjectData.ClearProjectError();
			}
		}
		return result;
	}

	private void bgwKick_DoWork(object sender, DoWorkEventArgs e)
	{
		string PO_ErrMsg = "";
		try
		{
			switch (m_BgKick.TaskType)
			{
			case bgKickType.KickYoteiLst:
			{
				// Starts at -255, so an early return leaves failure as the result.
				e.Result = -255;
				int retryCount = 0;
				while (true)
				{
					// Polls every 100 ms. Code 15 retries up to 500 times, about 50 seconds, and
					// any code other than 0 or 15 returns with -255.
					Sleep(100);
					switch (ReadPgHandle(m_BgKick.TargetPgId, ref PO_ErrMsg))
					{
					case 0:
						break;
					case 15:
						retryCount = checked(retryCount + 1);
						if (retryCount <= 500)
						{
							continue;
						}
						break;
					default:
						return;
					}
					break;
				}
				e.Result = 0;
				break;
			}
			case bgKickType.KickNyu:
			{
				// WaitForExit blocks this worker thread until DL31 ends, so RunWorkerCompleted
				// fires only after it closes.
				Process process = Process.Start(m_BgKick.ExeFullPath, m_BgKick.ExeCmdLine);
				m_BgKick.IsKickOk = true;
				process.WaitForExit();
				m_BgKick.IsKickOk = false;
				m_BgKick.IsEntryOk = false;
				break;
			}
			}
		}
		catch (Exception ex)
		{
			ProjectData.SetProjectError(ex);
			StackFrame frame = new StackTrace().GetFrame(0);
			PO_ErrMsg = ex.Message + "\r\n\r\n" + Conversions.ToString(frame.GetMethod().ReflectedType) + "\r\n" + frame.GetMethod().Name;
			ProjectData.ClearProjectError();
		}
		finally
		{
			// Errors from either task are appended to m_BgKick.ErrMsg rather than thrown, so the
			// completion handler still runs.
			if (Operators.CompareString(PO_ErrMsg, "", TextCompare: false) != 0)
			{
				if (Operators.CompareString(m_BgKick.ErrMsg, "", TextCompare: false) != 0)
				{
					m_BgKick.ErrMsg += "\r\n\r\n";
				}
				m_BgKick.ErrMsg += PO_ErrMsg;
			}
		}
	}

	private void bgwKick_ProgressChanged(object sender, ProgressChangedEventArgs e)
	{
	}

	private void bgwKick_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
	{
		// KickYoteiLst finishes here by enabling the form and showing any error; other tasks
		// continue in AfterBgwKick.
		if (m_BgKick.TaskType == bgKickType.KickYoteiLst)
		{
			string strErrMsg = "";
			if (Conversions.ToInteger(e.Result) != 0)
			{
				// A non-zero result with no recorded text gets the generic background error
				// message.
				strErrMsg = ((Operators.CompareString(m_BgKick.ErrMsg, "", TextCompare: false) == 0) ? "バックグラウンド処理でエラーが発生しました。" : m_BgKick.ErrMsg);
			}
			Enabled = true;
			if (Operators.CompareString(strErrMsg, "", TextCompare: false) != 0)
			{
				MessageBox.Show(strErrMsg, "仕入入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
			}
		}
		else
		{
			RaiseEvent_AfterBgwKick();
		}
	}

	/// <summary>
	/// Releases a DL31 registration left behind, collects any error into m_BgKick.ErrMsg, then runs
	/// SubAfterKousinBtn, which AfterBgwKousin skipped when the launch started.
	/// </summary>
	private void FRM_D31_001_AfterBgwKick(ref object sender)
	{
		string msgbuf = "";
		bool bIsKick = false;
		try
		{
			// This branch runs only when the entry was made and DL31 never started: Process.Start
			// threw before IsKickOk was set. After a normal run DoWork has cleared both flags, and
			// DL31 released its own entry when it ended (FK01_Finalize), as with D11, D61 and F32.
			if (m_BgKick.IsEntryOk && !m_BgKick.IsKickOk)
			{
				m_BgKick.IsKickOk = false;
				m_BgKick.IsEntryOk = false;
				// The message from FK01_FncClear_PGID is moved into ErrMsg and cleared, so finally
				// does not append it a second time.
				FK01.FK01_FncClear_PGID(m_BgKick.TargetPgId, ref msgbuf);
				if (Operators.CompareString(msgbuf, "", TextCompare: false) != 0)
				{
					if (Operators.CompareString(m_BgKick.ErrMsg, "", TextCompare: false) != 0)
					{
						m_BgKick.ErrMsg += "\r\n\r\n";
					}
					m_BgKick.ErrMsg += msgbuf;
					msgbuf = "";
				}
			}
		}
		catch (Exception ex)
		{
			ProjectData.SetProjectError(ex);
			StackFrame frame = new StackTrace().GetFrame(0);
			msgbuf = ex.Message + "\r\n\r\n" + Conversions.ToString(frame.GetMethod().ReflectedType) + "\r\n" + frame.GetMethod().Name;
			ProjectData.ClearProjectError();
		}
		finally
		{
			if (Operators.CompareString(msgbuf, "", TextCompare: false) != 0)
			{
				if (Operators.CompareString(m_BgKick.ErrMsg, "", TextCompare: false) != 0)
				{
					m_BgKick.ErrMsg += "\r\n\r\n";
				}
				m_BgKick.ErrMsg += msgbuf;
			}
			if (!bIsKick)
			{
				SubAfterKousinBtn();
			}
		}
	}
}
