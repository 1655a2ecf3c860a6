/*
 * Starts the DR31 screen as a single instance: a named mutex built from the executable's full path
 * blocks a second launch, then FK01 is initialised with the program ID, the start is logged and
 * the main form runs. Any error message, whether from initialisation or an exception, is shown in
 * the finally block, which releases the mutex only if it was taken.
 */
using System;
using System.Threading;
using System.Windows.Forms;

namespace MiteRio
{
	/// <summary>仕入更新履歴照会（DR31）の起動</summary>
	static class MDL_Main
	{
		public const string C_MSGBOX_TITLE = "仕入更新履歴照会";
		public const string C_PG_ID = "DR31";
		private static Mutex m_mutex;

		[STAThread]
		public static void Main()
		{
			string strErrMsg = "";
			bool fMutex = false;
			try {
				// Backslashes are removed because a mutex name treats a backslash as a namespace
				// separator, so C:\App\X.exe becomes C:AppX.exe.
				string name = (AppDomain.CurrentDomain.BaseDirectory + System.Reflection.Assembly.GetExecutingAssembly().GetName().Name + ".exe").Replace("\\", "");
				m_mutex = new Mutex(false, name);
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
				var f = new FRM_DR31_001();
				if (f.DialogResult != DialogResult.Abort) Application.Run(f);
				else f.Dispose();
				FK01.FK01_Finalize();
			} catch (Exception ex) {
				strErrMsg = ex.Message;
			} finally {
				if (strErrMsg != "") MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning);
				// ReleaseMutex throws on a mutex this thread does not own, hence the flag.
				if (fMutex) m_mutex.ReleaseMutex();
			}
		}
	}
}
