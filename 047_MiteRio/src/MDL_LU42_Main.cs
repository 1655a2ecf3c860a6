using System;
using System.Threading;
using System.Windows.Forms;

namespace MiteRio
{
    /// <summary>合計集計表 (LU42): the start, in the pattern of the other programs' Sub Main.</summary>
    static class MDL_LU42_Main
    {
        public const string C_MSGBOX_TITLE = "合計集計表";
        public const string C_PG_ID = "LU42";

        [STAThread]
        static void Main()
        {
            StartForm.Run(C_PG_ID, C_MSGBOX_TITLE, () => new FRM_LU42_001());
        }
    }
}
