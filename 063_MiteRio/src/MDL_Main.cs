// The start of D41 (入出庫入力), as the menu starts it: FkHb_D41.exe "KaiCd InpMan Tanmatu TanmatuName",
// in the pattern of the other programs' Main; the slip list of stock (LZ12) adds "0 即時修正 <data no>".
// g_Settei: the slip settings that the screen reads (order No shown, slip No told after saving).
using System;
using System.Threading;
using System.Windows.Forms;

namespace MiteRio
{
    static class MDL_Main
    {
        public const string C_PG_ID = "D41";

        /// <summary>伝票設定（表示項目・機能）</summary>
        public static typSettei g_Settei = new typSettei();

        public class typSettei
        {
            /// <summary>表示項目: 0 受注No</summary>
            public bool[] Hyoji_ItemValue = { true };
            /// <summary>機能: 0 登録した伝票Noを知らせる</summary>
            public bool[] Kinou_ItemValue = { true };
        }

        [STAThread]
        static void Main()
        {
            string strMsg = "";
            using (var mutex = new Mutex(false, (Application.StartupPath + "FkHb_" + C_PG_ID + ".exe").Replace("\\", "")))
            {
                if (!mutex.WaitOne(0, false))
                {
                    MessageBox.Show("このアプリケーションを複数起動することはできません", FRM_D41_001.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    return;
                }
                try
                {
                    Application.EnableVisualStyles();
                    Application.SetCompatibleTextRenderingDefault(false);
                    FK01.gstrPgID = C_PG_ID;
                    if (FK01.FK01_Initialize(true, ref strMsg) != 0) return;
                    FK01.FK01_WriteOpeLog("起動", "");
                    using (var frm = new FRM_D41_001())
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
                    if (strMsg != "") MessageBox.Show(strMsg, FRM_D41_001.C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    mutex.ReleaseMutex();
                }
            }
        }
    }
}
