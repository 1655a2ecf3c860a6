using System;
using System.Diagnostics;
using System.Threading;
using System.Windows.Forms;

namespace MiteRio
{
	/// <summary>The start of 棚卸 (D51), in the pattern of the other programs' Main.</summary>
	static class MDL_D51_Main
	{
		public const string C_PG_ID = "D51";

		[STAThread]
		public static void Main()
		{
			string strErrMsg = "";
			Mutex mutex = null;
			bool flgMutex = false;
			try
			{
				// 同一アプリケーション二重起動チェック
				string strMutexNm = (AppDomain.CurrentDomain.BaseDirectory.TrimEnd('\\', '/') + typeof(MDL_D51_Main).Assembly.GetName().Name + ".exe").Replace("\\", "");
				mutex = new Mutex(false, strMutexNm);
				if (!mutex.WaitOne(0, false))
				{
					MessageBox.Show("このアプリケーションを複数起動することはできません", FRM_D51_001.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
					return;
				}
				flgMutex = true;

				Application.EnableVisualStyles();
				Application.SetCompatibleTextRenderingDefault(false);

				FK01.gstrPgID = C_PG_ID;
				if (FK01.FK01_Initialize(true, ref strErrMsg) != 0) return;
				FK01.FK01_WriteOpeLog("起動", "");

				using (FRM_D51_001 frm = new FRM_D51_001())
				{
					if (frm.DialogResult != DialogResult.Abort) Application.Run(frm);
				}

				FK01.FK01_Finalize();
			}
			catch (Exception ex)
			{
				strErrMsg = ex.Message + "\r\n\r\n" + new StackTrace().GetFrame(0).GetMethod().ToString();
			}
			finally
			{
				if (strErrMsg != "") MessageBox.Show(strErrMsg, FRM_D51_001.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
				if (flgMutex) mutex.ReleaseMutex();
			}
		}
	}
}
