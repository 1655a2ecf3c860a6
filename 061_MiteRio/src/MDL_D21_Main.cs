// The start of D21 (発注入力), as the menu and the lists (LG02, LU54) start it:
// FkHb_D21.exe "KaiCd InpMan Tanmatu TanmatuName [...]", in the pattern of the other programs' Main.
using System;
using System.Threading;
using System.Windows.Forms;

namespace MiteRio
{
    static class MDL_D21_Main
    {
        /// <summary>
        /// Caption of both message boxes that Main can show.
        /// </summary>
        public const string C_MSGBOX_TITLE = "発注入力";
        public const string C_PG_ID = "D21";

        [STAThread]
        static void Main()
        {
            string strMsg = "";
            // The name is built from the install folder plus the exe name, with backslashes
            // removed because a backslash in a mutex name is read as a namespace prefix. This
            // allows one instance per install folder.
            using (var mutex = new Mutex(false, (Application.StartupPath + "FkHb_" + C_PG_ID + ".exe").Replace("\\", "")))
            {
                // A zero timeout returns false at once when another process already holds the
                // mutex.
                if (!mutex.WaitOne(0, false))
                {
                    MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    return;
                }
                try
                {
                    Application.EnableVisualStyles();
                    Application.SetCompatibleTextRenderingDefault(false);
                    FK01.gstrPgID = C_PG_ID;
                    // A failed initialisation returns through the finally block, which still shows
                    // strMsg and releases the mutex.
                    if (FK01.FK01_Initialize(true, ref strMsg) != 0) return;
                    FK01.FK01_WriteOpeLog("起動", "");
                    using (var frm = new FRM_D21_001())
                    {
                        Application.Run(frm);
                    }
                    // Skipped when the form throws, because control passes to the catch block.
                    FK01.FK01_Finalize();
                }
                catch (Exception ex)
                {
                    strMsg = ex.Message;
                }
                finally
                {
                    if (strMsg != "") MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    mutex.ReleaseMutex();
                }
            }
        }
    }
}
