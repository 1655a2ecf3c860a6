/*
 * Starts the DR06 screen the same way: one instance per executable path, FK01 initialised with the
 * program ID, the start logged, and the main form run unless it already reports Abort. It also
 * holds the memo text that the memo form reads. Errors are shown once in the finally block, which
 * releases the mutex only when it was acquired.
 */
using System;
using System.Threading;
using System.Windows.Forms;

namespace MiteRio
{
	/// <summary>受注更新履歴照会（DR06）の起動</summary>
	static class MDL_Main
	{
		public const string C_MSGBOX_TITLE = "受注更新履歴照会";
		public const string C_PG_ID = "DR06";
		/// <summary>表示中の版のメモ（メモ画面が読む）</summary>
		public static string g_sMemo = "";
		private static Mutex m_mutex;

		[STAThread]
		public static void Main()
		{
			string strErrMsg = "";
			bool fMutex = false;
			try {
				string name = (AppDomain.CurrentDomain.BaseDirectory + System.Reflection.Assembly.GetExecutingAssembly().GetName().Name + ".exe").Replace("\\", "");
				m_mutex = new Mutex(false, name);
				// A zero timeout tests ownership without waiting, so a second launch warns and
				// exits immediately.
				if (!m_mutex.WaitOne(0, false)) {
					MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning);
					return;
				}
				fMutex = true;
				Application.EnableVisualStyles();
				Application.SetCompatibleTextRenderingDefault(false);
				FK01.gstrPgID = C_PG_ID;
				if (FK01.FK01_Initialize(true, ref strErrMsg) != 0) return;
				FK01.FK01_WriteOpeLog("起動", "");
				var f = new FRM_DR06_001();
				// A form that already reports Abort is disposed without running a message loop.
				if (f.DialogResult != DialogResult.Abort) Application.Run(f);
				else f.Dispose();
				FK01.FK01_Finalize();
			} catch (Exception ex) {
				strErrMsg = ex.Message;
			} finally {
				if (strErrMsg != "") MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning);
				if (fMutex) m_mutex.ReleaseMutex();
			}
		}
	}

	/// <summary>受注参照－メモ（MDL_Main.g_sMemo を表示する）</summary>
	public class FRM_DR06_002 : Form
	{
		public FRM_DR06_002()
		{
			Text = "受注参照－メモ";
			StartPosition = FormStartPosition.CenterParent;
			ClientSize = new System.Drawing.Size(420, 220);
			// The memo is copied into the text box when the form is built, so g_sMemo must be set
			// before the form is created.
			var txt = new TextBox { Name = "lblMemo", Multiline = true, ReadOnly = true, ScrollBars = ScrollBars.Vertical, Dock = DockStyle.Fill, Text = MDL_Main.g_sMemo };
			var btn = new Button { Name = "btnCancel", Text = "閉じる", Dock = DockStyle.Bottom, DialogResult = DialogResult.Cancel };
			Controls.Add(txt);
			Controls.Add(btn);
			// Esc presses the close button, whose Cancel result closes the form when it is shown
			// modally.
			CancelButton = btn;
		}
	}
}
