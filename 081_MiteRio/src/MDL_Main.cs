/*
 * Starts LZ01. A named mutex blocks a second running copy, FK01 is initialized with the program ID
 * and the start is logged. FRM_LZ01_002 then runs as the main form. Any caught exception message
 * is shown in a warning box.
 */
using System;
using System.Threading;
using System.Windows.Forms;

namespace MiteRio
{
	/// <summary>入出庫明細表（LZ01）の起動: its settings screen FRM_LZ01_002 (the part holds no other screen)</summary>
	static class MDL_Main
	{
		public const string C_MSGBOX_TITLE = "入出庫明細表";
		public const string C_PG_ID = "LZ01";
		private static Mutex m_mutex;

		[STAThread]
		public static void Main()
		{
			string strErrMsg = "";
			bool fMutex = false;
			try {
				// Backslashes are removed because Windows reads them in a mutex name as a
				// namespace separator. The install folder stays in the name, so copies in
				// different folders do not block each other.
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
				Application.Run(new FRM_LZ01_002());
				FK01.FK01_Finalize();
			} catch (Exception ex) {
				strErrMsg = ex.Message;
			} finally {
				if (strErrMsg != "") MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning);
				// The mutex is released only when WaitOne acquired it.
				if (fMutex) m_mutex.ReleaseMutex();
			}
		}
	}
}
