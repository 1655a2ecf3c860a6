// The start of D81 (支払入力), as the menu starts it: FkHb_D81.exe "KaiCd InpMan Tanmatu TanmatuName",
// in the pattern of the other programs' Main. Receipt entry's payment offset starts it with
// "<handle> 入金同時支払相殺 <receipt data no> <supplier>" (SubModeDoujiSousai).
using System;
using System.Threading;
using System.Windows.Forms;

namespace MiteRio
{
    static class MDL_Main
    {
        public const string C_PG_ID = "D81";

        [STAThread]
        static void Main()
        {
            string strMsg = "";
            using (var mutex = new Mutex(false, (Application.StartupPath + "FkHb_" + C_PG_ID + ".exe").Replace("\\", "")))
            {
                if (!mutex.WaitOne(0, false))
                {
                    MessageBox.Show("このアプリケーションを複数起動することはできません", FRM_D81_001.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    return;
                }
                try
                {
                    Application.EnableVisualStyles();
                    Application.SetCompatibleTextRenderingDefault(false);
                    FK01.gstrPgID = C_PG_ID;
                    if (FK01.FK01_Initialize(true, ref strMsg) != 0) return;
                    FK01.FK01_WriteOpeLog("起動", "");
                    using (var frm = new FRM_D81_001())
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
                    if (strMsg != "") MessageBox.Show(strMsg, FRM_D81_001.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    mutex.ReleaseMutex();
                }
            }
        }
    }
}
