// The start of D01 (見積入力), as the menu starts it: FkHb_D01.exe "KaiCd InpMan Tanmatu TanmatuName",
// in the pattern of the other programs' Main; g_Saiban holds the numbering that the screen draws.
using System;
using System.Threading;
using System.Windows.Forms;

namespace MiteRio
{
    /// <summary>
    /// Starts the D01 program. A named mutex keeps to one running copy; FK01 is then initialised,
    /// the start is logged, and FRM_D01_001 runs until it is closed before FK01_Finalize. Any
    /// message from initialisation or from an exception is shown in finally, and the mutex is
    /// released there.
    /// </summary>
    static class MDL_Main
    {
        public const string C_PG_ID = "D01";

        /// <summary>採番結果（新規時に次の見積Noを引く）</summary>
        public static FK01.typSaiban g_Saiban;

        [STAThread]
        static void Main()
        {
            string strMsg = "";
            // Backslashes are removed because Windows reads a backslash in a mutex name as a
            // namespace separator.
            using (var mutex = new Mutex(false, (Application.StartupPath + "FkHb_" + C_PG_ID + ".exe").Replace("\\", "")))
            {
                // WaitOne(0) does not wait. A second copy warns and returns before the try block,
                // so it never releases the mutex.
                if (!mutex.WaitOne(0, false))
                {
                    MessageBox.Show("このアプリケーションを複数起動することはできません", FRM_D01_001.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    return;
                }
                try
                {
                    Application.EnableVisualStyles();
                    Application.SetCompatibleTextRenderingDefault(false);
                    FK01.gstrPgID = C_PG_ID;
                    if (FK01.FK01_Initialize(true, ref strMsg) != 0) return;
                    FK01.FK01_WriteOpeLog("起動", "");
                    using (var frm = new FRM_D01_001())
                    {
                        Application.Run(frm);
                    }
                    FK01.FK01_Finalize();
                }
                catch (Exception ex)
                {
                    strMsg = ex.Message;
                }
                finally
                {
                    if (strMsg != "") MessageBox.Show(strMsg, FRM_D01_001.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    mutex.ReleaseMutex();
                }
            }
        }
    }
}
