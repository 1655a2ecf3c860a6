using System;
using System.Threading;
using System.Windows.Forms;

namespace MiteRio
{
    /// <summary>見積明細表 (LU03): the start, in the pattern of the other programs' Sub Main.</summary>
    static class MDL_LU03_Main
    {
        public const string C_MSGBOX_TITLE = "見積明細表";
        public const string C_PG_ID = "LU03";

        [STAThread]
        static void Main()
        {
            StartForm.Run(C_PG_ID, C_MSGBOX_TITLE, () => new FRM_LU03_001());
        }
    }
}
