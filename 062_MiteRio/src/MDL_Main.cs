// The start of D31 (仕入入力), as the menu starts it (FkHb_D31.exe "KaiCd InpMan Tanmatu TanmatuName")
// and as the other programs start it with a request after the caller's window handle: D11's
// simultaneous purchase ("... <hwnd> 売上同時仕入 <売上データNo> <仕入先>", "... 売上同時発注リレー仕入 ..."),
// "即時限定修正 / 即時限定削除 <データNo>", the lists' "... 0 即時修正 <データNo>". The pattern of the
// other programs' Main (one copy per folder, FK01_Initialize, operation log); g_Settei is the slip
// setting that the save reads (the slip number is announced).
using System;
using System.Threading;
using System.Windows.Forms;

namespace MiteRio
{
    internal static class MDL_Main
    {
        public const string C_MSGBOX_TITLE = "仕入入力";
        public const string C_PG_ID = "D31";

        /// <summary>伝票設定（機能: 0 自動参照, 1 伝票No通知）</summary>
        public static typSettei g_Settei = new typSettei();

        public class typSettei
        {
            public bool[] Kinou_ItemValue = { false, true };

            public void Initialize()
            {
                Kinou_ItemValue = new bool[2];
                Kinou_ItemValue[1] = true;
            }
        }

        [STAThread]
        static void Main(string[] args)
        {
            string strMsg = "";
            using (var mutex = new Mutex(false, (Application.StartupPath + "FkHb_" + C_PG_ID + ".exe").Replace("\\", "")))
            {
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
                    g_Settei.Initialize();
                    if (FK01.FK01_Initialize(true, ref strMsg) != 0) return;
                    FK01.FK01_WriteOpeLog("起動", "");
                    string[] words = string.Join(" ", args).Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
                    using (var frm = new FRM_D31_001(words))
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
                    if (strMsg != "") MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    mutex.ReleaseMutex();
                }
            }
        }
    }
}
