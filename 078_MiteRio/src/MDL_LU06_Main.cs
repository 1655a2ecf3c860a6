using System;
using System.Threading;
using System.Windows.Forms;

namespace MiteRio
{
    /// <summary>受注明細表 (LU06): the start, in the pattern of the other programs' Sub Main.</summary>
    static class MDL_LU06_Main
    {
        public const string C_MSGBOX_TITLE = "受注明細表";
        public const string C_PG_ID = "LU06";

        [STAThread]
        static void Main()
        {
            StartForm.Run(C_PG_ID, C_MSGBOX_TITLE, () => new FRM_LU06_001());
        }
    }
}
