/*
 * Starts the 締日・決算月変更 program (F71). A named mutex built from the install folder stops a second
 * copy from running, and FK01 is initialised with the program id. A start entry goes into the
 * operation log, then FRM_F71_001 runs until it is closed, and FK01 is finalised after that.
 */
using System;
using System.Threading;
using System.Windows.Forms;

namespace MiteRio
{
    /// <summary>
    /// F71 締日・決算月変更：起動処理
    /// </summary>
    internal static class MDL_F71_Main
    {
        public const string C_MSGBOX_TITLE = "締日・決算月変更";
        public const string C_PG_ID = "F71";
        //１重起動制御用のMutex
        private static Mutex m_mutex;

        [STAThread]
        public static void Main(string[] args)
        {
            string wstrMsg = "";
            bool wbolMutex = false;
            try
            {
                //二重起動ならエラーメッセージを表示し、起動しない。
                string wstrMutexNm = (AppDomain.CurrentDomain.BaseDirectory + "FkHb_" + C_PG_ID + ".exe").Replace("\\", "");
                // Backslashes are removed because Windows reads a backslash in a mutex name as a
                // namespace prefix such as Global\. For example, a base of C:\App\ gives the name
                // C:AppFkHb_F71.exe.
                m_mutex = new Mutex(false, wstrMutexNm);
                // A timeout of 0 tests the mutex without waiting. The call returns false while
                // another process owns it.
                if (!m_mutex.WaitOne(0, false))
                {
                    MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    return;
                }
                // With this flag set, the finally releases the mutex only in the process that owns
                // it, because releasing an unowned mutex throws.
                wbolMutex = true;

                Application.EnableVisualStyles();
                Application.SetCompatibleTextRenderingDefault(false);

                FK01.gstrPgID = C_PG_ID;
                if (FK01.FK01_Initialize(true, ref wstrMsg) != 0)
                    return;

                //開始のログを書込む
                FK01.FK01_WriteOpeLog("起動", "");
                Application.Run(new FRM_F71_001());

                //終了処理
                FK01.FK01_Finalize();
            }
            catch (Exception ex)
            {
                // Frame 0 is Main itself, so the message ends with its signature, Void
                // Main(System.String[]).
                wstrMsg = ex.Message + "\r\n" + "\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ToString();
            }
            finally
            {
                if (wstrMsg != "")
                    MessageBox.Show(wstrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                if (wbolMutex)
                    m_mutex.ReleaseMutex();
            }
        }
    }
}
