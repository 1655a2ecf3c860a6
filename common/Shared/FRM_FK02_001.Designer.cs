using FarPoint.Win;
using FarPoint.Win.Spread;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Microsoft.VisualBasic.FileIO;
using System.Windows.Forms;
using STDLib;
using STDSpread;

namespace MiteRio
{
    public partial class FRM_FK02_001 : System.Windows.Forms.Form
    {
        enum enmKoza {
            Cd,
            Nm,
            KozaSyuNm,
            Kanameigi,

            ColEnd,
        }
        enum enmHin {
            Cd,
            Km,
            Nm,
            Nm2,

            ColEnd,
        }

        enum enmTeki {
            Cd,
            Nm1,
            Nm2,

            ColEnd,
        }

        enum enmUnsou {
            Cd,
            Nm,

            ColEnd,
        }

        enum enmToksk {
            Cd,
            Km,
            Nm1,
            Nm2,

            ColEnd,
        }
        enum enmSort {
            Cd,
            Km,

        }
        enum enmSortType {
            Asc,
            Desc,

        }

        enum enmNounyu {
            Cd,
            Nm1,
            Nm2,
            TokskCd,
            TokskRm,

            ColEnd,
        }

        enum enmSeqsk {
            Cd,
            Km,
            Nm1,
            Nm2,

            ColEnd,
        }

        enum enmSihsk {
            Cd,
            Km,
            Nm1,
            Nm2,

            ColEnd,
        }

        enum enmSirsk {
            Cd,
            Km,
            Nm1,
            Nm2,

            ColEnd,
        }

        enum enmSoufu {
            Cd,
            Nm1,
            Nm2,

            ColEnd,
        }


    }
}
