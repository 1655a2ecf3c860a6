// The pieces of FRM_D31_001 (仕入入力) that its code uses and the first commit does not hold: the
// controls in their plainest form, the fields and types the pieces read, the mode switch, the
// function keys, reading a slip onto the screen and the screen back into m_SirNew, and the small
// grid and total members that the pieces call. Each is written from its callers.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;
using FarPoint.Win.Spread;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace MiteRio
{
    public partial class FRM_D31_001 : FRM_COM01_001
    {
        /// <summary>
        /// Screen name that is used as the title label, the window text and the caption of every
        /// message box this form shows.
        /// </summary>
        private const string C_GAMEN_NAME = "仕入入力";

        /// <summary>
        /// Style names that SpdMakeNamedStyle registers on spd1: the four text and date styles at
        /// length 255, the six numeric styles right-aligned at length 20, and styChk as a check box
        /// style.
        /// </summary>
        private const string C_STYLENAME_CHK = "styChk";
        private const string C_STYLENAME_TEXT = "styText";
        private const string C_STYLENAME_TEXT_MID = "styTextMid";
        private const string C_STYLENAME_TEXT_RIGHT = "styTextRight";
        private const string C_STYLENAME_YMD = "styYmd";
        private const string C_STYLENAME_KIN = "styKin";
        private const string C_STYLENAME_INTEGER = "styNum";
        private const string C_STYLENAME_INTEGER_HIDE_ZERO = "styNum_HideZero";
        private const string C_STYLENAME_SUR = "stySur";
        private const string C_STYLENAME_JUR = "styJur";
        private const string C_STYLENAME_TANKA = "styTanka";

        /// <summary>
        /// The _1 modes are key entry, where only pnlKey is enabled, and the _2 modes edit the
        /// slip. DoujiSir and DoujiHtuSir come from StartByArgs. SubF6Syori closes the form in the
        /// two simultaneous modes and the two Quick modes instead of going back to key entry.
        /// </summary>
        private enum MyMode
        {
            InitErr = 0,
            Add_1 = 1,
            Edit_1 = 2,
            Delete_1 = 3,
            Add_2 = 4,
            Edit_2 = 5,
            Delete_2 = 6,
            DoujiSir = 7,
            DoujiHtuSir = 8,
            QuickEditWithAutoUnload = 9,
            QuickDeleteWithAutoUnload = 10,
        }

        // The grid's fields in the order that SetSpdInfo lays them out (visible, then hidden).
        private enum fldId
        {
            chkDelete, numGyouNo, numKbn, txtJuchuMeisaiNo, txtShiireCode, txtShiireName, txtKikaku, txtSouko, txtIro,
            numSuu, txtBikou, txtNyukaYoteiDate, txtNyukaYoteiTime, txtTanka, txtKin, txtBiko, txtMemo, numJuchuNo,
            numJuchuMeisaiNo, chkShiireRowLock, txtShiireLockTantoshaCode, txtShiireNyuryokuDate, numYoyakuNo,
            numKikakuNo, numSoukoNo, numEditMode, chkShiireEditMode, chkShiireLockOld, chkShiireLock, numKakuteiKbn,
            numKakuteiJikan, txtKakuteiDate, txtSoukoCode, txtKakuteiTantoshaCode, numRow, numHontaiKin, numShohizeiKin,
            txtShohinCode, numHinSyuBnr, numNyuukaFl, numBisuu, numSuuOld, numShiireKin, numJuchuSuu, numHontaiGenka,
            txtHacchuDate, txtHacchuNo, numHacchuMeisaiNo, numIrisu, numShiireTanka, numGenkaTanka, numZaikoKanri,
        }

        // The grid fields as the checks name them (the positions of ShowSetumei's help texts).
        private enum spdCol
        {
            Col_DENKU = 3, Col_SYOHIN = 4, Col_SOUKO = 7, Col_SURYO = 9, Col_MEI_END_YMD = 11,
            Col_TANKA = 13, Col_KIN = 14, Col_KAZEI = 20,
        }

        // What the line fields hold (by their positions, as SpdInput_On_HinCd_Input writes them).
        private const int F_DEL = 0, F_HTU = 1, F_LINE = 2, F_DENKU_RM = 3, F_HIN = 4, F_HINNM = 5, F_KIKAKU = 6,
            F_SOUKO_RM = 7, F_HINSYU_RM = 8, F_SUR = 9, F_TANI = 10, F_MEI_END = 11, F_KIKAN = 12, F_TANKA = 13,
            F_KIN = 14, F_BIKOU = 15, F_BIKOU2 = 16, F_JYU = 17, F_CHECK = 19, F_KAZEI_RM = 20, F_DENKU = 31,
            F_SOUKO = 32, F_KAZEI = 33, F_ZEIRIT = 34, F_ZEIOFF = 35, F_ZEI = 36, F_HINSYU = 37, F_HINSYU_BNR = 38;

        /// <summary>
        /// SubF5Syori chooses the type from m_Mode. SubAfterKousinBtn then chooses the next screen
        /// from it: DataInsert returns to new-slip key entry, the two DataUpdate types return to
        /// Edit_1, and every other type falls to the default branch, which returns to Delete_1.
        /// </summary>
        private enum bgKousinType
        {
            Empty = 0,
            DataInsert = 1,
            DataInsert_DoujiSir = 2,
            DataInsert_DoujiHtuSir = 3,
            DataUpdate = 4,
            DataUpdate_IkkatuZei = 5,
            DataDelete = 6,
            DataDelete_IkkatuZei = 7,
        }

        /// <summary>
        /// typBgKousinInfo.Initialize starts Result at Err. A save therefore counts as done only
        /// when Result is explicitly set to Ok.
        /// </summary>
        private enum bgKousinResult
        {
            Ok = 0,
            Warikomi = 1,
            Err = 2,
        }

        private enum bgKickType
        {
            Empty = 0,
            KickYoteiLst = 1,
            KickNyu = 2,
        }

        /// <summary>
        /// The save request and its outcome. SubDataKousin fills it before bgwKousin starts, and
        /// SubAfterKousinBtn reads it once the worker has finished.
        /// </summary>
        private struct typBgKousinInfo
        {
            public bgKousinType TaskType;
            public string MntYmd;
            public bgKousinResult Result;
            public string ErrMsg;
            public string SaiWrnMsg;
            public string DenNoMsg;

            public void Initialize()
            {
                TaskType = bgKousinType.Empty;
                MntYmd = "";
                Result = bgKousinResult.Err;
                ErrMsg = "";
                SaiWrnMsg = "";
                DenNoMsg = "";
            }
        }

        /// <summary>
        /// SubAfterKousinBtn shows ErrMsg once and then clears it. It tests for null first because
        /// a default instance that has never had Initialize called holds null strings.
        /// </summary>
        private struct typBgKickInfo
        {
            public bgKickType TaskType;
            public string TargetPgId;
            public string ExeFullPath;
            public string ExeCmdLine;
            public bool IsEntryOk;
            public bool IsKickOk;
            public string ErrMsg;

            public void Initialize()
            {
                TaskType = bgKickType.Empty;
                TargetPgId = "";
                ExeFullPath = "";
                ExeCmdLine = "";
                IsEntryOk = false;
                IsKickOk = false;
                ErrMsg = "";
            }
        }

        /// <summary>
        /// FRM_D31_001_Load sets every date to the server date as yyyyMMdd. TaxKjnYmd is the date
        /// that tax-rate lookups use. After a successful DataInsert, DefaultDenYmd becomes the
        /// saved slip's DEN_YMD, so the next new slip starts on that date.
        /// </summary>
        private struct typKjnDate
        {
            public string StartUpSysYmd;
            public string TaxKjnYmd;
            public string ZaikoKjnYmd;
            public string DefaultDenYmd;
        }

        private struct typPreVal
        {
            public string TaxKjnYmd;
            public string ZaikoKjnYmd;
        }

        /// <summary>
        /// The numbers and flags of the slip being worked on. Initialize resets it to no data
        /// numbers, Kake and SeiqSoto before ReadDenpyo copies in the read slip's values.
        /// </summary>
        private struct typTarget
        {
            public int DATA_NO;
            public int HDATA_NO;
            public int JDATA_NO;
            public FKDef.genmGenKakeFl GENKAKE_FL;
            public FKDef.genmTaxProcFl TAX_PROC_FL;

            public void Initialize()
            {
                DATA_NO = 0;
                HDATA_NO = 0;
                JDATA_NO = 0;
                GENKAKE_FL = FKDef.genmGenKakeFl.Kake;
                TAX_PROC_FL = FKDef.genmTaxProcFl.SeiqSoto;
            }
        }

        private struct typGamenKyoka
        {
            public bool RowAdd;
            public bool RowDel;
        }

        /// <summary>
        /// RefreshTotal and ReadScreenToStruct both rebuild this from default before they add up
        /// the lines. Only RefreshTotal sets ZEI.
        /// </summary>
        private struct typBdTotal
        {
            public int LineCnt;
            public decimal KIN;
            public decimal ZEI;
        }

        private struct typZaikoChecked
        {
            public string SOUKO_CD;
            public string HIN_CD;
        }

        // One purchase-order line not yet received in full, read for a simultaneous purchase.
        public struct typMeiHLineNoInput
        {
            /// <summary>
            /// MakeSirDataFromHtu matches an order line on this number together with Bd_HMEI_SEQ.
            /// Only Read_D22_HTU_BD_Minyuuka fills the other fields.
            /// </summary>
            public int Hd_HDATA_NO;
            public string Hd_HTU_NO;
            public int Bd_HMEI_SEQ;
            public int Bd_HLINE_NO;
            public decimal Bd_SUR;
        }

        // 税率別の集計
        private struct typTotalByZeirit
        {
            /// <summary>
            /// AddToTotalByZeirit keys a row on KAZEI_CD and ZEIRIT together. Two lines with the
            /// same code and rate share one row, while the same code at two different rates gives
            /// two rows.
            /// </summary>
            public string KAZEI_CD;
            public string KAZEI_RM;
            public int ZEIRIT;
            public decimal KIN;
            public decimal ZEIOFF;
            public decimal ZEI;
            /// <summary>
            /// Only CalcDenpyoZei writes this field. RefreshTotal adds it up across all rows to get
            /// the tax total it shows.
            /// </summary>
            public decimal IKKATUZEI;
        }

        /// <summary>
        /// Only SubChangeMode sets this field. The function keys, F4 and the grid's LeaveCell
        /// handler all branch on it.
        /// </summary>
        private MyMode m_Mode;
        private FK01.typSaiban m_Saiban;
        private typKjnDate m_KjnDate;
        private typPreVal m_PreVal;
        private typTarget m_Target;
        private typGamenKyoka m_GamenKyoka;
        private typBdTotal m_BdTotal;
        private typZaikoChecked[] m_ZaikoChecked;
        /// <summary>
        /// Shared by RefreshTotal, ReadScreenToStruct and MakeSirDataFromHtu, and each of them
        /// clears it before rebuilding it. Its contents reflect whichever of them ran last.
        /// </summary>
        private readonly List<typTotalByZeirit> m_TotalByZeirit = new List<typTotalByZeirit>();
        /// <summary>
        /// The grid layout that SetSpdInfo builds. DanSuu is the number of rows one slip line
        /// spans, and each field's Dan and Retu give its row offset within the line and its column.
        /// </summary>
        private SpdComm2.gtypSpdInfo m_SpdInfo;

        private CLS_D31_Sir m_clsSir;
        private CLS_D21_Htu m_clsHtu;
        private CLS_D06_Jyu m_clsJyu;
        private CLS_D11_Uri m_clsUri;
        private CLS_M42_Sirsk m_clsSirsk;
        /// <summary>
        /// m_SirOld holds the slip as it was read. m_SirNew starts as m_SirOld.Clone(), or as an
        /// empty slip when adding, and ReadScreenToStruct rebuilds it from the screen before a
        /// save.
        /// </summary>
        private CLS_D31_Sir.gtypSirHd m_SirNew;
        private CLS_D31_Sir.gtypSirHd m_SirOld;
        /// <summary>
        /// GetSirskStruct fills both m_Sirsk and m_Sihsk. CalcSimeYmd and SetSimeYmdChkArgs read
        /// m_Sihsk, while the prices, rounding and tax flags come from m_Sirsk.
        /// </summary>
        private CLS_M42_Sirsk.gtypSirsk m_Sirsk;
        private CLS_M42_Sirsk.gtypSirsk m_Sihsk;
        /// <summary>
        /// SetSirTnkArg fills this from m_Sirsk and m_Target. It must therefore run after
        /// m_Target.TAX_PROC_FL is set, because it reads that flag to choose ZeiType.
        /// </summary>
        private FK08.gtypFK08SirTnkArg m_FK08SirTnkArg;
        private FK07.gtypFK07Denku[] m_DenkuSir;
        private FK07.gtypFK07Hinsyu[] m_Hinsyu;
        private FK07.gtypFK07Kazei[] m_KazeiSir;
        private MDL_FK14.gtypFK14Kazei[] m_KazeiAll;
        private FK02.gtypTanto_Rec m_Tanto;
        private FK01.gtypSimeYmdChkArgs m_SimeYmdChkArgs;
        private string m_sKaisyuCd = "";
        private int m_DataNo;
        /// <summary>
        /// When true, SubAfterKousinBtn closes the form after showing any messages. StartByArgs
        /// sets it when a start request fails, just before it closes the form.
        /// </summary>
        private bool m_bAutoUnload;
        /// <summary>
        /// SubDataKousin sets this only for a save that is not a delete and only when
        /// chkSokuden_Nyu is checked. It is cleared at the start of every save.
        /// </summary>
        private bool m_bLetSokudenNyu;
        /// <summary>
        /// Set by the file reference and clear buttons. DispDenpyo resets both flags to false
        /// whenever a slip is shown.
        /// </summary>
        private bool m_WRFileChangeFl;
        private bool m_WRFileClearFl;
        private bool m_IsSkip_GenkakeFl;
        private typBgKousinInfo m_BgKousin;
        private typBgKickInfo m_BgKick;
        // The start's request (the sixth argument on): "売上同時仕入", "売上同時発注リレー仕入",
        // "即時限定修正", "即時限定削除", "即時修正" and its numbers.
        private readonly string[] m_StartArgs;

        /// <summary>
        /// Holds GcShortcut1, which is created with this container.
        /// </summary>
        private System.ComponentModel.IContainer components;
        internal Panel pnlKey;
        internal Panel pnlHd;
        internal Panel pnlSetumei;
        internal Label lblSetumei;
        internal Label lblDenNo_Title;
        internal Ctl_GcColorText txtDenNo;
        internal Ctl_GcColorText txtHtuNo;
        internal Ctl_GcColorText txtJyuNo;
        internal Ctl_GcCdBox txtSirskCd;
        internal Label lblSirskNm;
        internal Ctl_GcColorCombo cboTaxProcFl;
        internal Ctl_GcColorDate txtDenYmd;
        internal Ctl_GcColorText txtSiyoNittei;
        internal Ctl_GcColorDate txtStartYmd;
        internal Ctl_GcColorDate txtHaitYmd;
        internal Ctl_GcColorText txtHaitTime;
        internal Ctl_GcColorCombo cboHaitKbn;
        internal Ctl_GcColorText txtHaitJoken;
        internal Ctl_GcColorDate txtEndYmd;
        internal Ctl_GcColorText txtHenkTime;
        internal Ctl_GcColorCombo cboHenkKbn;
        internal Ctl_GcColorText txtHenkJoken;
        internal Ctl_GcColorText txtKikan;
        internal Ctl_GcCdBox txtTanCd;
        internal Ctl_GcColorText txtGotantou;
        internal Ctl_GcCdBox txtChokusoCd;
        internal Ctl_GcColorText txtChokusoNm1;
        internal Ctl_GcColorText txtChokusoNm2;
        internal Ctl_GcColorText txtPostNo;
        internal Ctl_GcColorText txtAdr1;
        internal Ctl_GcColorText txtAdr2;
        internal Ctl_GcColorText txtTelNo;
        internal Ctl_GcCdBox txtTikuCd;
        internal Ctl_GcColorText txtKenmei;
        internal Ctl_GcColorText txtTekiCd;
        internal Ctl_GcColorText txtTekiNm1;
        internal Ctl_GcColorText txtTekiNm2;
        internal Ctl_GcColorDate txtSimeYmd;
        internal Ctl_ColorCheck chkKeijoFl;
        internal Panel pnlGenkakeFl;
        internal Ctl_ColorRadio radGenkakeFl_Kake;
        internal Ctl_ColorRadio radGenkakeFl_Cash;
        internal Button btnMemo;
        internal Label lblFilePath;
        internal Button btnFileSansyo;
        internal Button btnFileClear;
        internal Ctl_ColorCheck chkDenchoUpload;
        internal Ctl_GcColorText txtTorihikiHou;
        internal Ctl_ColorCheck chkSokuden_Nyu;
        internal Ctl_GcColorNum txtZeiSum;
        internal Label lblKinSum;
        internal Label lblJurSum;
        internal FpSpread spd1;
        internal SheetView spd1_Main;
        internal Ctl_GcColorCombo cboEditor_Denku;
        internal GrapeCity.Win.Editors.GcShortcut GcShortcut1;
        internal BackgroundWorker bgwKousin;
        internal BackgroundWorker bgwKick;

        /// <summary>
        /// The sender is passed by reference. RaiseEvent_AfterBgwKousin and RaiseEvent_AfterBgwKick
        /// pass a local that holds this form.
        /// </summary>
        public delegate void AfterBgwEventHandler(ref object sender);
        public event AfterBgwEventHandler AfterBgwKousin;
        public event AfterBgwEventHandler AfterBgwKick;

        /// <summary>
        /// With no arguments StartByArgs finds no request, so the form opens in new-slip key entry.
        /// </summary>
        public FRM_D31_001() : this(new string[0]) { }

        /// <summary>
        /// A null argument array is replaced by an empty one so that the Array.FindIndex call in
        /// StartByArgs does not throw. The after-worker handlers are attached once the controls
        /// exist.
        /// </summary>
        public FRM_D31_001(string[] PI_StartArgs)
        {
            m_StartArgs = PI_StartArgs ?? new string[0];
            InitializeComponent();
            AfterBgwKousin += FRM_D31_001_AfterBgwKousin;
            AfterBgwKick += FRM_D31_001_AfterBgwKick;
        }

        /// <summary>
        /// Builds the whole screen in code. Put lays out the key fields in pnlKey and the header
        /// fields in pnlHd, left to right. Enter in a key field goes through KeyCtl_KeyDown to
        /// SubKeyEnter. The four cboTaxProcFl items are added in the index order that
        /// SetSelectedIndex_CboTaxProcFl and GetCboTaxProcFl use. The hidden cboEditor_Denku lives
        /// inside spd1 so that spd1_EnterCell can place it over a cell. On close, the
        /// active-program record is updated with IntPtr.Zero, while Load passes the form's Handle.
        /// </summary>
        private void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
            GcShortcut1 = new GrapeCity.Win.Editors.GcShortcut(components);
            bgwKousin = new BackgroundWorker();
            bgwKousin.DoWork += bgwKousin_DoWork;
            bgwKousin.ProgressChanged += bgwKousin_ProgressChanged;
            bgwKousin.RunWorkerCompleted += bgwKousin_RunWorkerCompleted;
            bgwKick = new BackgroundWorker();
            bgwKick.DoWork += bgwKick_DoWork;
            bgwKick.ProgressChanged += bgwKick_ProgressChanged;
            bgwKick.RunWorkerCompleted += bgwKick_RunWorkerCompleted;

            pnlKey = new Panel { Name = "pnlKey", Location = new Point(4, 4), Size = new Size(1000, 30) };
            pnlHd = new Panel { Name = "pnlHd", Location = new Point(4, 36), Size = new Size(1000, 204) };
            pnlSetumei = new Panel { Name = "pnlSetumei", Location = new Point(4, 242), Size = new Size(1000, 22), BorderStyle = BorderStyle.FixedSingle };
            lblSetumei = new Label { Name = "lblSetumei", Dock = DockStyle.Fill };
            pnlSetumei.Controls.Add(lblSetumei);

            int x = 8, y = 4;
            lblDenNo_Title = new Label { Name = "lblDenNo_Title", Text = "伝票No", Location = new Point(x, y + 3), Size = new Size(68, 20) };
            pnlKey.Controls.Add(lblDenNo_Title);
            x += 70;
            txtDenNo = Put(pnlKey, new Ctl_GcColorText(), "txtDenNo", "", ref x, ref y, 90);
            txtHtuNo = Put(pnlKey, new Ctl_GcColorText(), "txtHtuNo", "発注No", ref x, ref y, 90);
            txtJyuNo = Put(pnlKey, new Ctl_GcColorText(), "txtJyuNo", "受注No", ref x, ref y, 90);
            txtSirskCd = Put(pnlKey, new Ctl_GcCdBox { orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Sirsk, orgNeedValidCheck = false }, "txtSirskCd", "仕入先", ref x, ref y, 80);
            lblSirskNm = Put(pnlKey, new Label(), "lblSirskNm", "", ref x, ref y, 170);
            cboTaxProcFl = Put(pnlKey, new Ctl_GcColorCombo(), "cboTaxProcFl", "税処理区分", ref x, ref y, 100);
            foreach (Control c in new Control[] { txtDenNo, txtHtuNo, txtJyuNo, txtSirskCd, cboTaxProcFl }) c.KeyDown += KeyCtl_KeyDown;
            foreach (string t in new[] { "支払時外税", "伝票外税", "伝票内税", "非課税" })
            {
                cboTaxProcFl.Items.AddRange(new[] { new GrapeCity.Win.Editors.ListItem(new GrapeCity.Win.Editors.SubItem(t)) });
            }

            x = 8; y = 4;
            txtDenYmd = Put(pnlHd, new Ctl_GcColorDate(), "txtDenYmd", "仕入日", ref x, ref y, 100);
            txtSimeYmd = Put(pnlHd, new Ctl_GcColorDate(), "txtSimeYmd", "支払締日", ref x, ref y, 100);
            chkKeijoFl = Put(pnlHd, new Ctl_ColorCheck { Text = "計上" }, "chkKeijoFl", "", ref x, ref y, 60);
            txtSiyoNittei = Put(pnlHd, new Ctl_GcColorText(), "txtSiyoNittei", "使用日程", ref x, ref y, 150);
            txtStartYmd = Put(pnlHd, new Ctl_GcColorDate(), "txtStartYmd", "開始日", ref x, ref y, 100);
            txtHaitYmd = Put(pnlHd, new Ctl_GcColorDate(), "txtHaitYmd", "納品日", ref x, ref y, 100);
            txtHaitTime = Put(pnlHd, new Ctl_GcColorText(), "txtHaitTime", "納品時間", ref x, ref y, 60);
            cboHaitKbn = Put(pnlHd, new Ctl_GcColorCombo(), "cboHaitKbn", "納品区分", ref x, ref y, 90);
            txtHaitJoken = Put(pnlHd, new Ctl_GcColorText(), "txtHaitJoken", "納品条件", ref x, ref y, 150);
            txtEndYmd = Put(pnlHd, new Ctl_GcColorDate(), "txtEndYmd", "返却日", ref x, ref y, 100);
            txtHenkTime = Put(pnlHd, new Ctl_GcColorText(), "txtHenkTime", "返却時間", ref x, ref y, 60);
            cboHenkKbn = Put(pnlHd, new Ctl_GcColorCombo(), "cboHenkKbn", "返却区分", ref x, ref y, 90);
            txtHenkJoken = Put(pnlHd, new Ctl_GcColorText(), "txtHenkJoken", "返却条件", ref x, ref y, 150);
            txtKikan = Put(pnlHd, new Ctl_GcColorText(), "txtKikan", "期間", ref x, ref y, 80);
            txtTanCd = Put(pnlHd, new Ctl_GcCdBox { orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto }, "txtTanCd", "担当者", ref x, ref y, 60);
            txtGotantou = Put(pnlHd, new Ctl_GcColorText(), "txtGotantou", "ご担当", ref x, ref y, 120);
            txtChokusoCd = Put(pnlHd, new Ctl_GcCdBox { orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Chokuso }, "txtChokusoCd", "直送先", ref x, ref y, 80);
            txtChokusoNm1 = Put(pnlHd, new Ctl_GcColorText(), "txtChokusoNm1", "直送先名1", ref x, ref y, 150);
            txtChokusoNm2 = Put(pnlHd, new Ctl_GcColorText(), "txtChokusoNm2", "直送先名2", ref x, ref y, 150);
            txtPostNo = Put(pnlHd, new Ctl_GcColorText(), "txtPostNo", "〒", ref x, ref y, 80);
            txtAdr1 = Put(pnlHd, new Ctl_GcColorText(), "txtAdr1", "住所1", ref x, ref y, 200);
            txtAdr2 = Put(pnlHd, new Ctl_GcColorText(), "txtAdr2", "住所2", ref x, ref y, 200);
            txtTelNo = Put(pnlHd, new Ctl_GcColorText(), "txtTelNo", "TEL", ref x, ref y, 110);
            txtTikuCd = Put(pnlHd, new Ctl_GcCdBox { orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tiku }, "txtTikuCd", "地区", ref x, ref y, 60);
            txtKenmei = Put(pnlHd, new Ctl_GcColorText(), "txtKenmei", "件名", ref x, ref y, 200);
            txtTekiCd = Put(pnlHd, new Ctl_GcColorText(), "txtTekiCd", "摘要", ref x, ref y, 60);
            txtTekiNm1 = Put(pnlHd, new Ctl_GcColorText(), "txtTekiNm1", "摘要1", ref x, ref y, 200);
            txtTekiNm2 = Put(pnlHd, new Ctl_GcColorText(), "txtTekiNm2", "摘要2", ref x, ref y, 200);
            pnlGenkakeFl = Put(pnlHd, new Panel(), "pnlGenkakeFl", "現掛区分", ref x, ref y, 130);
            radGenkakeFl_Kake = new Ctl_ColorRadio { Name = "radGenkakeFl_Kake", Text = "掛", Location = new Point(0, 0), Size = new Size(60, 20), Checked = true };
            radGenkakeFl_Cash = new Ctl_ColorRadio { Name = "radGenkakeFl_Cash", Text = "現金", Location = new Point(62, 0), Size = new Size(60, 20) };
            pnlGenkakeFl.Controls.AddRange(new Control[] { radGenkakeFl_Kake, radGenkakeFl_Cash });
            foreach (Control c in new Control[] { radGenkakeFl_Kake, radGenkakeFl_Cash }) c.Click += radGenkakeFl_Click;
            btnMemo = Put(pnlHd, new Button { Text = "メモ" }, "btnMemo", "", ref x, ref y, 60);
            lblFilePath = Put(pnlHd, new Label(), "lblFilePath", "ファイル", ref x, ref y, 200);
            btnFileSansyo = Put(pnlHd, new Button { Text = "参照" }, "btnFileSansyo", "", ref x, ref y, 60);
            btnFileClear = Put(pnlHd, new Button { Text = "クリア" }, "btnFileClear", "", ref x, ref y, 60);
            chkDenchoUpload = Put(pnlHd, new Ctl_ColorCheck { Text = "電帳" }, "chkDenchoUpload", "", ref x, ref y, 60);
            txtTorihikiHou = Put(pnlHd, new Ctl_GcColorText(), "txtTorihikiHou", "取引方法", ref x, ref y, 120);
            chkSokuden_Nyu = Put(pnlHd, new Ctl_ColorCheck { Text = "即時発行" }, "chkSokuden_Nyu", "", ref x, ref y, 90);
            txtZeiSum = Put(pnlHd, new Ctl_GcColorNum(), "txtZeiSum", "内/外税計", ref x, ref y, 100);
            lblKinSum = Put(pnlHd, new Label { TextAlign = ContentAlignment.MiddleRight }, "lblKinSum", "金額計", ref x, ref y, 100);
            lblJurSum = Put(pnlHd, new Label { TextAlign = ContentAlignment.MiddleRight }, "lblJurSum", "重量計", ref x, ref y, 80);
            btnFileSansyo.Click += btnFileSansyo_Click;
            btnFileClear.Click += (s, e) => { if (lblFilePath.Text != "") { lblFilePath.Text = ""; m_WRFileClearFl = true; } };

            spd1 = new FpSpread { Name = "spd1", Location = new Point(4, 266), Size = new Size(1000, 330) };
            spd1_Main = new SheetView { SheetName = "Main" };
            spd1.Sheets.AddRange(new SheetView[] { spd1_Main });
            spd1.EnterCell += spd1_EnterCell;
            spd1.LeaveCell += spd1_LeaveCell;
            // 伝区: a list over the cell (as D11's cboEditor_Denku) that SetDenkuLst fills
            cboEditor_Denku = new Ctl_GcColorCombo { Name = "cboEditor_Denku", Visible = false, DropDownStyle = ComboBoxStyle.DropDownList };
            cboEditor_Denku.SelectedIndexChanged += cboEditor_Denku_SelectedIndexChanged;
            spd1.Controls.Add(cboEditor_Denku);

            pnl1.Dock = DockStyle.Fill;
            pnl1.Controls.Add(spd1);
            pnl1.Controls.Add(pnlSetumei);
            pnl1.Controls.Add(pnlHd);
            pnl1.Controls.Add(pnlKey);
            foreach (Button b in new[] { btnF5, btnF6, btnF7, btnF8, btnF9, btnF10, btnF11, btnF12 })
            {
                b.Enter += (s, e) => ShowSetumei(((Control)s).Name);
            }
            btnF5.Text = "更新";
            btnF6.Text = "取消";
            btnF7.Text = "新規";
            btnF8.Text = "修正";
            btnF9.Text = "削除";
            btnF10.Text = "";
            btnF11.Text = "";
            btnF12.Text = "終了";
            lblFrmTitle.Text = C_GAMEN_NAME;
            Text = C_GAMEN_NAME;
            ClientSize = new Size(1010, 700);
            Load += FRM_D31_001_Load;
            FormClosed += (s, e) => { string msg = ""; FK01.FK01_UpdateActivePG(FK01.gstrPgID, IntPtr.Zero, ref msg); };
        }

        // Places a field (and its title) in the panel, left to right, wrapping at the panel's width.
        private T Put<T>(Panel PI_Pnl, T PI_Ctl, string PI_Name, string PI_Title, ref int x, ref int y, int PI_Width) where T : Control
        {
            // A field with a title gets a 66-pixel label slot in front of it; a field without one
            // starts right at x.
            int titleW = PI_Title == "" ? 0 : 66;
            // Wraps to a new row when the label and field would pass the panel's right margin. In
            // the 1000-wide pnlHd, x=900 with a title and a width of 100 gives 1066, which is more
            // than 992, so the field moves to x=8 and y grows by 25.
            if (x + titleW + PI_Width > PI_Pnl.Width - 8)
            {
                x = 8;
                y += 25;
            }
            if (titleW > 0)
            {
                // The title label sits 3 pixels lower than the field and is 2 pixels narrower than
                // its slot, which keeps a gap before the field.
                PI_Pnl.Controls.Add(new Label { Text = PI_Title, Location = new Point(x, y + 3), Size = new Size(titleW - 2, 20) });
            }
            PI_Ctl.Name = PI_Name;
            PI_Ctl.Location = new Point(x + titleW, y);
            PI_Ctl.Size = new Size(PI_Width, 22);
            // Each field shows its own help text on Enter, looked up by the field's name.
            PI_Ctl.Enter += (s, e) => ShowSetumei(PI_Name);
            PI_Pnl.Controls.Add(PI_Ctl);
            // Advances past the label and the field plus a 6-pixel gap, so the next call starts
            // there.
            x += titleW + PI_Width + 6;
            return PI_Ctl;
        }

#region "開始"
        private void FRM_D31_001_Load(object sender, EventArgs e)
        {
            string strErrMsg = "";
            int ret;
            try
            {
                // Registers this form as the active program. A negative result ends loading, and
                // the finally block shows any message the call set.
                if (FK01.FK01_UpdateActivePG(FK01.gstrPgID, Handle, ref strErrMsg) < 0) return;
                // Every data class here is built on the shared FK01.gcnnMain connection.
                m_clsSir = new CLS_D31_Sir(ref FK01.gcnnMain);
                m_clsHtu = new CLS_D21_Htu(ref FK01.gcnnMain);
                m_clsJyu = new CLS_D06_Jyu(ref FK01.gcnnMain);
                m_clsUri = new CLS_D11_Uri(ref FK01.gcnnMain);
                m_clsSirsk = new CLS_M42_Sirsk(ref FK01.gcnnMain);
                // The layout and the named styles must both exist before the column count is set
                // from m_SpdInfo.ColCnt_All.
                if (SetSpdInfo(ref strErrMsg) != 0) return;
                if (SpdMakeNamedStyle(ref strErrMsg) != 0) return;
                spd1_Main.ColumnCount = m_SpdInfo.ColCnt_All;
                spd1_Main.RowCount = 0;
                // Builds one header per column. When two displayed fields share a column, their
                // texts are joined with "/" and the Dan 0 field comes first, whichever order the
                // loop meets them in.
                var heads = new string[m_SpdInfo.ColCnt_All];
                for (int i = 0; i < m_SpdInfo.FldCnt_Dsp; i++)
                {
                    string h = HeadText(i);
                    int c = m_SpdInfo.Fld[i].Retu;
                    // Trace: the first field found for a column sets the header to its text h. A
                    // later field adds "/" and its text after the existing header, unless that
                    // later field is the Dan 0 one, in which case its text goes in front.
                    if (h != "") heads[c] = heads[c] == null ? h : (m_SpdInfo.Fld[i].Dan == 0 ? h + "/" + heads[c] : heads[c] + "/" + h);
                }
                for (int c = 0; c < heads.Length; c++) spd1_Main.ColumnHeader.Cells[0, c].Value = heads[c] ?? "";
                // Columns from ColCnt_Dsp up to ColCnt_All hold the hidden fields, such as the
                // codes, tax rate and tax, that the lines carry without showing them.
                for (int c = m_SpdInfo.ColCnt_Dsp; c < m_SpdInfo.ColCnt_All; c++) spd1_Main.Columns[c].Visible = false;
                if (SetShortcutsAll(ref strErrMsg) != 0) return;
                if (DispSetting_By_DenpyoKinou(ref strErrMsg) != 0) return;
                ret = MDL_FK14.FK14_SetKazeiInfo(ref m_KazeiAll, ref strErrMsg);
                if (ret != 0)
                {
                    // A result of 15 means the master was empty. It is given its own message; any
                    // other non-zero result keeps the message the callee wrote.
                    if (ret == 15) strErrMsg = "システムエラーです。\r\n（課税区分マスタのデータが空です。）";
                    return;
                }
                Ctl_GcColorCombo noCombo = null;
                // Fills m_DenkuSir and the cboEditor_Denku items together. spd1_EnterCell relies
                // on item i matching m_DenkuSir[i].
                ret = FK07.FK07_SetDenkuLst("1", ref m_DenkuSir, ref cboEditor_Denku, ref strErrMsg, 1, "", false);
                if (ret != 0)
                {
                    if (ret == 15) strErrMsg = "システムエラーです。\r\n（伝区マスタのデータが不足しています。）";
                    return;
                }
                // Loading stops only on a negative result from these two list loads; a positive
                // result lets loading carry on.
                if (FK07.FK07_SetHinsyuLst(ref m_Hinsyu, ref noCombo, ref strErrMsg, false) < 0) return;
                if (FK07.FK07_SetKazeiLst(FKDef.genmZeibun.Sir, ref m_KazeiSir, ref noCombo, ref strErrMsg, false) < 0) return;
                // The server date with its slashes removed, so it is compared and stored as
                // yyyyMMdd.
                m_KjnDate.StartUpSysYmd = FK01.gcnnMain.GetSvrTime(true).Replace("/", "");
                m_KjnDate.DefaultDenYmd = m_KjnDate.StartUpSysYmd;
                m_KjnDate.TaxKjnYmd = m_KjnDate.StartUpSysYmd;
                m_KjnDate.ZaikoKjnYmd = m_KjnDate.StartUpSysYmd;
                m_GamenKyoka.RowAdd = true;
                m_GamenKyoka.RowDel = true;
                m_IsSkip_GenkakeFl = false;
                // m_Tanto is filled only when the person who is signed in is found. Otherwise it
                // keeps its default, and ReadScreenToStruct falls back to FK01.gstrInpJigyou.
                if (FK02.FK02_Search_Tanto(FK01.gstrInpMan, false) == 0) m_Tanto = FK02.gusrFK02_Tanto;
                // Clears any message left over from the look-ups above, so that a message is shown
                // only when something actually failed.
                strErrMsg = "";
                // Runs last because the start requests read the lists, dates and data classes set
                // up above.
                StartByArgs();
            }
            catch (Exception ex)
            {
                strErrMsg = ex.Message;
            }
            finally
            {
                if (strErrMsg != "") MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }

        private static string HeadText(int PI_Fld)
        {
            // Fields that are not listed here get an empty header, and an empty header adds
            // nothing to its column's combined text.
            switch (PI_Fld)
            {
                case F_DEL: return "削";
                case F_HTU: return "発注No-行";
                case F_LINE: return "行";
                case F_DENKU_RM: return "伝区";
                case F_HIN: return "商品コード";
                case F_HINNM: return "品名";
                case F_KIKAKU: return "型番・規格";
                case F_SOUKO_RM: return "倉庫";
                case F_HINSYU_RM: return "商品種別";
                case F_SUR: return "数量";
                case F_TANI: return "単位";
                case F_MEI_END: return "明細終了日";
                case F_KIKAN: return "期間";
                case F_TANKA: return "単価";
                case F_KIN: return "金額";
                case F_BIKOU: return "備考";
                case F_JYU: return "受注No-行";
                case F_CHECK: return "ﾁｪｯｸ";
                case F_KAZEI_RM: return "課税区分";
            }
            return "";
        }

        // The start's request: a sale's simultaneous purchase ("売上同時仕入 <売上データNo> <仕入先>"),
        // its relay of purchase orders ("売上同時発注リレー仕入 <売上データNo> <仕入先> <発注データNo>..."),
        // one slip to change or delete and close ("即時限定修正/即時限定削除 <データNo>", the lists'
        // "即時修正 <データNo>"); else new-slip key entry.
        private void StartByArgs()
        {
            string strErrMsg = "";
            // The first argument that names a request wins. The arguments after it are read by
            // their position relative to it.
            int i = Array.FindIndex(m_StartArgs, a => a == "売上同時仕入" || a == "売上同時発注リレー仕入" || a == "即時限定修正" || a == "即時限定削除" || a == "即時修正");
            if (i < 0)
            {
                SubModeAdd_1();
                return;
            }
            string req = m_StartArgs[i];
            // A position past the end gives "", and Conversion.Val("") is 0, so a missing number
            // becomes data number 0.
            string Arg(int n) => i + n < m_StartArgs.Length ? m_StartArgs[i + n] : "";
            if (req == "即時限定修正" || req == "即時限定削除" || req == "即時修正")
            {
                // 即時限定削除 maps to QuickDeleteWithAutoUnload, 即時修正 maps to the ordinary Edit_2, and
                // 即時限定修正 maps to QuickEditWithAutoUnload.
                MyMode mode = req == "即時限定削除" ? MyMode.QuickDeleteWithAutoUnload : (req == "即時修正" ? MyMode.Edit_2 : MyMode.QuickEditWithAutoUnload);
                m_clsSir.m_Joken.Initialize();
                // Fr and To are set to the same number so that the list read returns just that one
                // slip.
                m_clsSir.m_Joken.DataNo_Fr = (int)Conversion.Val(Arg(1));
                m_clsSir.m_Joken.DataNo_To = m_clsSir.m_Joken.DataNo_Fr;
                // Key entry of the matching kind is set up first, so that a failed read leaves a
                // usable key screen; on success ReadDenpyo switches into the slip mode.
                SubModeEdit_1(mode == MyMode.QuickDeleteWithAutoUnload ? MyMode.Delete_1 : MyMode.Edit_1);
                if (ReadDenpyo(mode, ref strErrMsg) != 0)
                {
                    if (strErrMsg != "") MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    // 即時修正 leaves the form open in key entry when the read fails. The other two
                    // requests close the form. BeginInvoke defers the Close because this code
                    // still runs inside Load.
                    if (mode != MyMode.Edit_2) { m_bAutoUnload = true; BeginInvoke(new Action(Close)); }
                }
                return;
            }
            // Both simultaneous flows start from new-slip key entry and switch into their own slip
            // mode only when the data has been built.
            SubModeAdd_1();
            int uriDataNo = (int)Conversion.Val(Arg(1));
            string sirskCd = Arg(2);
            int ret;
            if (req == "売上同時仕入")
            {
                ret = DoujiSir_1(uriDataNo, sirskCd, ref strErrMsg);
                if (ret == 0) SubModeAdd_2(MyMode.DoujiSir);
            }
            else
            {
                var hDataNoLst = new List<int>();
                // Every argument from the third one after the request onwards is read as an order
                // data number; text that is not a number reads as 0.
                for (int n = 3; i + n < m_StartArgs.Length; n++) hDataNoLst.Add((int)Conversion.Val(Arg(n)));
                ret = ErrCheck_DoujiHtuSir_1(uriDataNo, sirskCd, ref hDataNoLst, ref strErrMsg);
                if (ret == 0) SubModeAdd_2(MyMode.DoujiHtuSir);
            }
            // When a simultaneous start fails, its message is shown and the form closes itself.
            if (ret != 0)
            {
                if (strErrMsg != "") MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                m_bAutoUnload = true;
                BeginInvoke(new Action(Close));
            }
        }

        // 売上同時仕入: the sale and the supplier that D11 names become the new purchase slip.
        private int DoujiSir_1(int PI_UriDataNo, string PI_SirskCd, ref string PO_ErrMsg)
        {
            var uriHd = default(CLS_D11_Uri.gtypUriHd);
            // Unless numbering is by manual entry, the key field shows the number taken from
            // m_Saiban.
            if (m_Saiban.SAIBANHOU != FKDef.genmSaibanHou.Nyuryoku)
            {
                txtDenNo.Text = Conversions.ToString(m_Saiban.DEN_NO);
            }
            int ret = m_clsUri.GetOneDenpyo(PI_UriDataNo, ref uriHd, ref PO_ErrMsg, false);
            if (ret != 0)
            {
                // A result of 15 here means the sale was removed between its own save and this
                // purchase.
                if (ret == 15) PO_ErrMsg = "売上データ登録後に同時仕入処理をするまでの間に、他端末もしくは自端末で\r\n当該の売上データが削除されました。";
                return ret;
            }
            // GetSirskStruct shows any message from its own look-up itself, and this code then
            // replaces PO_ErrMsg when the result is 15.
            ret = GetSirskStruct(PI_SirskCd, "", MstDef.defFindSiyoKbn.All);
            if (ret != 0)
            {
                if (ret == 15) PO_ErrMsg = "入力された仕入先コードは存在しません。";
                return ret;
            }
            txtSirskCd.Text = Strings.Trim(m_Sirsk.CD);
            lblSirskNm.Text = Strings.Trim(m_Sirsk.NM1) + " " + Strings.Trim(m_Sirsk.NM2);
            SetSelectedIndex_CboTaxProcFl(m_Sirsk.TAX_PROC_FL);
            // The slip's cash or credit flag and tax handling start from the master, and
            // SetSirTnkArg reads them straight afterwards.
            m_Target.GENKAKE_FL = m_Sirsk.GENKAKE_FL;
            m_Target.TAX_PROC_FL = m_Sirsk.TAX_PROC_FL;
            SetSirTnkArg();
            // The reference dates are reset from the sale's dates before the lines are built,
            // because their tax rates are looked up by TaxKjnYmd.
            ResetKjnDate(uriHd.DEN_YMD, uriHd.START_YMD, uriHd.HAIT_YMD, false);
            return MakeSirData_From_UriData_DoujiSir(ref uriHd, PI_SirskCd, ref m_SirNew, ref PO_ErrMsg);
        }

        private void SetSirTnkArg()
        {
            m_FK08SirTnkArg.SIRSK_CD = m_Sirsk.CD;
            m_FK08SirTnkArg.TKA_SYURUI = m_Sirsk.TKA_SYURUI;
            m_FK08SirTnkArg.TKA_KAKE_RATE = (int)m_Sirsk.TKA_KAKE_RATE;
            m_FK08SirTnkArg.TKA_SYURUI_RENT = m_Sirsk.TKA_SYURUI_RENT;
            m_FK08SirTnkArg.TKA_KAKE_RATE_RENT = (int)m_Sirsk.TKA_KAKE_RATE_RENT;
            // Prices are taken tax-included only when tax is handled inside the slip (DenUti).
            // Every other flag, including Nasi, takes them tax-excluded.
            m_FK08SirTnkArg.ZeiType = m_Target.TAX_PROC_FL != FKDef.genmTaxProcFl.DenUti ? FK08.FK08ZeiType.Nuki : FK08.FK08ZeiType.Komi;
            m_FK08SirTnkArg.TAX_HSU_FL = m_Sirsk.TAX_HSU_FL;
            m_FK08SirTnkArg.KNG_HSU_FL = m_Sirsk.KNG_HSU_FL;
            m_FK08SirTnkArg.SIRHIN_TANKA_KBN = FK01.gunySIRHIN_TANKA_KBN;
        }

        private int SpdMakeNamedStyle(ref string PO_ErrMsg)
        {
            foreach (string nm in new[] { C_STYLENAME_TEXT, C_STYLENAME_TEXT_MID, C_STYLENAME_TEXT_RIGHT, C_STYLENAME_YMD })
            {
                // The first style that fails to register ends the method with -255. The check box
                // style's own result is returned as it is.
                if (SpdComm.AddNamedStyle_Text(spd1, nm, ref PO_ErrMsg, 255, false) != 0) return -255;
            }
            foreach (string nm in new[] { C_STYLENAME_KIN, C_STYLENAME_INTEGER, C_STYLENAME_INTEGER_HIDE_ZERO, C_STYLENAME_SUR, C_STYLENAME_JUR, C_STYLENAME_TANKA })
            {
                if (SpdComm.AddNamedStyle_Text(spd1, nm, ref PO_ErrMsg, 20, false, FarPoint.Win.Spread.CellHorizontalAlignment.Right) != 0) return -255;
            }
            return SpdComm.AddNamedStyle_CheckBox(spd1, C_STYLENAME_CHK, ref PO_ErrMsg, false);
        }
#endregion

#region "モード"
        private void SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl PI_TaxProcFl)
        {
            // The indexes follow the order in which InitializeComponent adds the items. Any flag
            // other than the first three selects index 3.
            switch (PI_TaxProcFl)
            {
                case FKDef.genmTaxProcFl.SeiqSoto: cboTaxProcFl.SelectedIndex = 0; break;
                case FKDef.genmTaxProcFl.DenSoto: cboTaxProcFl.SelectedIndex = 1; break;
                case FKDef.genmTaxProcFl.DenUti: cboTaxProcFl.SelectedIndex = 2; break;
                default: cboTaxProcFl.SelectedIndex = 3; break;
            }
        }

        private FKDef.genmTaxProcFl GetCboTaxProcFl()
        {
            // Index 0, and -1 when nothing is selected, both give SeiqSoto.
            switch (cboTaxProcFl.SelectedIndex)
            {
                case 1: return FKDef.genmTaxProcFl.DenSoto;
                case 2: return FKDef.genmTaxProcFl.DenUti;
                case 3: return FKDef.genmTaxProcFl.Nasi;
            }
            return FKDef.genmTaxProcFl.SeiqSoto;
        }

        // Key entry (Add_1, Edit_1, Delete_1): only the key fields; the slip modes: the header and the
        // grid (read only when deleting); F5 saves, F6 goes back to key entry.
        private void SubChangeMode(MyMode PI_Mode)
        {
            m_Mode = PI_Mode;
            cboEditor_Denku.Visible = false;
            // key covers the three key-entry modes. del covers both delete slip modes, which show
            // the slip with the header disabled and the grid read-only.
            bool key = PI_Mode == MyMode.Add_1 || PI_Mode == MyMode.Edit_1 || PI_Mode == MyMode.Delete_1;
            bool add = PI_Mode == MyMode.Add_1;
            bool del = PI_Mode == MyMode.Delete_2 || PI_Mode == MyMode.QuickDeleteWithAutoUnload;
            pnlKey.Enabled = key;
            pnlHd.Enabled = !key && !del;
            spd1.Enabled = !key;
            // spd1_EnterCell checks for ReadOnly, so the 伝区 list never opens on a slip that is
            // being deleted.
            spd1_Main.OperationMode = del ? OperationMode.ReadOnly : OperationMode.Normal;
            if (key)
            {
                // When adding with automatic numbering, the number shown is provisional, so the
                // field is titled 仮伝票No and cannot be typed into.
                lblDenNo_Title.Text = add && m_Saiban.SAIBANHOU != FKDef.genmSaibanHou.Nyuryoku ? "仮伝票No" : "伝票No";
                txtDenNo.ReadOnly = add && m_Saiban.SAIBANHOU != FKDef.genmSaibanHou.Nyuryoku;
                txtHtuNo.Enabled = add;
                txtJyuNo.Enabled = add;
                txtSirskCd.Enabled = add;
                cboTaxProcFl.Enabled = add;
                // Entering key entry empties the grid, so no lines from a previous slip are left
                // showing.
                spd1_Main.RowCount = 0;
            }
            // For example, in Edit_1, F8 is marked InUse, F7 and F9 CanUse, and F5 and F6
            // OutOfUse; in any slip mode, F5 and F6 become usable while F7 to F9 are not.
            SyoriBtnChg(SyoriBtnIdxCom.F5, key ? SyoriBtnState.OutOfUse : SyoriBtnState.CanUse);
            SyoriBtnChg(SyoriBtnIdxCom.F6, key ? SyoriBtnState.OutOfUse : SyoriBtnState.CanUse);
            SyoriBtnChg(SyoriBtnIdxCom.F7, !key ? SyoriBtnState.OutOfUse : (add ? SyoriBtnState.InUse : SyoriBtnState.CanUse));
            SyoriBtnChg(SyoriBtnIdxCom.F8, !key ? SyoriBtnState.OutOfUse : (PI_Mode == MyMode.Edit_1 ? SyoriBtnState.InUse : SyoriBtnState.CanUse));
            SyoriBtnChg(SyoriBtnIdxCom.F9, !key ? SyoriBtnState.OutOfUse : (PI_Mode == MyMode.Delete_1 ? SyoriBtnState.InUse : SyoriBtnState.CanUse));
            SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse);
            SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse);
            SyoriBtnChg(SyoriBtnIdxCom.F12, SyoriBtnState.CanUse);
        }

        // F4 on a line's 発注No: the purchase-order line look-up (FRM_FK03_HTU_MEI); the chosen
        // order line fills the line.
        protected override void OnKeyDown(KeyEventArgs e)
        {
            int fld = -1, top = 0;
            // Only a plain F4 is handled, and only when the grid has focus and has rows. Any other
            // key goes straight to the base form.
            if (e.KeyCode == Keys.F4 && e.Modifiers == Keys.None && spd1.ContainsFocus && spd1_Main.RowCount > 0)
            {
                // Maps the active cell to its field and to the first row of its line.
                SpdComm2.GetSpdFldIdx(ref m_SpdInfo, spd1_Main.ActiveRowIndex, spd1_Main.ActiveColumnIndex, ref fld, ref top);
                // Only in Add_2 and Edit_2. F4 in the simultaneous or Quick modes falls through to
                // the base handler.
                if (fld == F_HTU && (m_Mode == MyMode.Add_2 || m_Mode == MyMode.Edit_2))
                {
                    e.Handled = true;
                    SelectHtuMei(top);
                    return;
                }
            }
            base.OnKeyDown(e);
        }

        private void SelectHtuMei(int PI_Top)
        {
            string strErrMsg = "";
            // The look-up dialog is given m_Sirsk.CD.
            using (var frm = new FRM_FK03_HTU_MEI(m_Sirsk.CD))
            {
                if (frm.ShowDialog(this) != DialogResult.OK) return;
                var htu = default(CLS_D21_Htu.gtypHtuHd);
                var sir = default(CLS_D31_Sir.gtypSirHd);
                // A list with one entry limits MakeSirDataFromHtu to the single order line that
                // was chosen.
                var lst = new List<typMeiHLineNoInput> { new typMeiHLineNoInput { Hd_HDATA_NO = frm.SelHDataNo, Bd_HMEI_SEQ = frm.SelHMeiSeq } };
                // MakeSirDataFromHtu also clears m_TotalByZeirit, and the RefreshTotal call below
                // rebuilds it from the grid.
                if (m_clsHtu.GetOneDenpyo(frm.SelHDataNo, ref htu, ref strErrMsg, false) == 0 && MakeSirDataFromHtu(ref htu, lst, ref sir, ref strErrMsg) == 0)
                {
                    // Bd[0] exists here because MakeSirDataFromHtu returns 15 when it builds no
                    // lines.
                    var bd = sir.Bd[0];
                    SetLine(PI_Top, bd);
                    // SetLine stores the line in this Tag. Clearing it keeps ReadScreenToStruct
                    // from treating the line as one that was already saved.
                    Fld(PI_Top, F_DEL).Tag = null;
                    // Recording the code as already looked up stops spd1_LeaveCell from replacing
                    // the order's values with the product master's.
                    Fld(PI_Top, F_HIN).Tag = Strings.Trim(bd.HIN_CD);
                    // ReadScreenToStruct takes the line from here, so the saved line keeps its
                    // link to the order line.
                    m_HtuLine[PI_Top] = bd;
                    // When the line filled was the last, blank one, a new blank line is added
                    // below it and the lines are renumbered. For example, with DanSuu 2 and 6
                    // rows, the last line starts at row 4.
                    if (PI_Top == spd1_Main.RowCount - m_SpdInfo.DanSuu) { SpdAddNewRow(spd1_Main.RowCount, ""); SpdReNumber(); }
                    RefreshTotal(PI_Top);
                }
                else if (strErrMsg != "")
                {
                    MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
            }
        }

        // The order lines chosen with F4 (by the line's first row): what the line was made from.
        private readonly Dictionary<int, CLS_D31_Sir.gtypSirBd> m_HtuLine = new Dictionary<int, CLS_D31_Sir.gtypSirBd>();

        // The key fields: Enter in one of them goes on to the slip.
        private void KeyCtl_KeyDown(object sender, KeyEventArgs e)
        {
            // Only a plain Enter counts, and only while the key panel is enabled.
            if (e.KeyCode != Keys.Enter || e.Modifiers != Keys.None || !pnlKey.Enabled) return;
            e.Handled = true;
            // Stops the key from going on to the field as well.
            e.SuppressKeyPress = true;
            SubKeyEnter();
        }

        private void SubKeyEnter()
        {
            Control ctl = null;
            string strErrMsg = "";
            int ret;
            if (m_Mode == MyMode.Add_1)
            {
                // The tax handling chosen in the key panel becomes the slip's, and any data
                // numbers from an earlier order or sale are cleared.
                m_Target.TAX_PROC_FL = GetCboTaxProcFl();
                m_Target.HDATA_NO = 0;
                m_Target.JDATA_NO = 0;
                // 発注No takes precedence; 受注No is looked up only when 発注No is empty. The look-up
                // stores its data number in m_Target.
                if (txtHtuNo.Text.Trim() != "" && (ret = SeekHtuNo(txtHtuNo.Text, ref strErrMsg)) != 0)
                {
                    ctl = txtHtuNo;
                    if (ret == 15) strErrMsg = "入力された発注Noは存在しません。";
                }
                else if (txtHtuNo.Text.Trim() == "" && txtJyuNo.Text.Trim() != "" && (ret = SeekJyuNo(txtJyuNo.Text, ref strErrMsg)) != 0)
                {
                    ctl = txtJyuNo;
                    if (ret == 15) strErrMsg = "入力された受注Noは存在しません。";
                }
                else
                {
                    // A new slip starts from an empty struct and empty totals before
                    // ErrCheck_Add_1 runs, and it moves on to Add_2 only when the checks pass.
                    m_SirNew.Initialize();
                    m_TotalByZeirit.Clear();
                    if (ErrCheck_Add_1(ref ctl, ref strErrMsg) == 0)
                    {
                        SubModeAdd_2(MyMode.Add_2);
                        return;
                    }
                }
            }
            else if (m_Mode == MyMode.Edit_1 || m_Mode == MyMode.Delete_1)
            {
                if (txtDenNo.Text.Trim() == "")
                {
                    ctl = txtDenNo;
                    strErrMsg = "伝票Noを入力して下さい。";
                }
                else
                {
                    m_clsSir.m_Joken.Initialize();
                    m_clsSir.m_Joken.DenNo_Fr = txtDenNo.Text.Trim();
                    m_clsSir.m_Joken.DenNo_To = txtDenNo.Text.Trim();
                    // The key mode picks the slip mode: Edit_1 reads into Edit_2 and Delete_1
                    // reads into Delete_2.
                    ret = ReadDenpyo(m_Mode == MyMode.Edit_1 ? MyMode.Edit_2 : MyMode.Delete_2, ref strErrMsg);
                    if (ret == 0) return;
                    ctl = txtDenNo;
                    if (ret == 15) strErrMsg = "入力された伝票Noは存在しません。";
                }
            }
            // The message is shown first; focus then returns to the field at fault if that field
            // can take it.
            if (strErrMsg != "") MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            if (ctl != null && ctl.Enabled) ctl.Focus();
        }

        // 発注No / 受注No → their data numbers (0 / 15 not found / -255).
        private int SeekHtuNo(string PI_HtuNo, ref string PO_ErrMsg)
        {
            var lst = new List<CLS_D21_Htu.gtypHtuHd>();
            m_clsHtu.m_Joken.Initialize();
            m_clsHtu.m_Joken.HtuNo_Fr = PI_HtuNo.Trim();
            m_clsHtu.m_Joken.HtuNo_To = PI_HtuNo.Trim();
            // Fr and To hold the same number, and the first header returned gives HDATA_NO.
            int ret = m_clsHtu.GetDenpyoLst(ref lst, ref PO_ErrMsg, true);
            if (ret == 0) m_Target.HDATA_NO = lst[0].HDATA_NO;
            return ret;
        }

        private int SeekJyuNo(string PI_JyuNo, ref string PO_ErrMsg)
        {
            var ds = new System.Data.DataSet();
            // A value of Inv from the query is taken to mean no row and gives 15; any other
            // failure gives -255. The first row's JDATA_NO becomes the target.
            var err = FK01.gcnnMain.ExecuteAdapter("SELECT JDATA_NO FROM D06_JYU_HD WHERE KAISYA_CD = @p0 AND JYU_NO = @p1", ref ds, "JYU", FK01.gstrKaiCd, PI_JyuNo.Trim());
            if (err == Com01Def.Com01Err.Inv) return 15;
            if (err != Com01Def.Com01Err.Ok) { PO_ErrMsg = "受注データヘッダの読み込みに失敗しました。"; return -255; }
            m_Target.JDATA_NO = Conversions.ToInteger(ds.Tables[0].Rows[0][0]);
            return 0;
        }

        // New slip (after the key checks): the slip's default header and the lines that were made
        // from the order, the sale or the purchase order.
        private void SubModeAdd_2(MyMode PI_Mode)
        {
            // The struct is edited as a copy and then stored back into m_SirNew.
            var sir = m_SirNew;
            if (sir.Bd == null) sir.Initialize();
            // Blank dates default to DefaultDenYmd, and HAIT_YMD falls back to START_YMD. A slip
            // with no dates at all therefore gets the default date three times.
            sir.DEN_YMD = Strings.Trim(sir.DEN_YMD) == "" ? m_KjnDate.DefaultDenYmd : sir.DEN_YMD;
            if (Strings.Trim(sir.START_YMD) == "") sir.START_YMD = m_KjnDate.DefaultDenYmd;
            if (Strings.Trim(sir.HAIT_YMD) == "") sir.HAIT_YMD = sir.START_YMD;
            sir.SIRSK_CD = m_Sirsk.CD;
            // When the master names no separate payee, the supplier's own code is stored as the
            // payee.
            sir.SIHSK_CD = Strings.Trim(m_Sirsk.SIHSK_CD) == "" ? m_Sirsk.CD : m_Sirsk.SIHSK_CD;
            sir.GENKAKE_FL = m_Target.GENKAKE_FL;
            sir.TAX_PROC_FL = m_Target.TAX_PROC_FL;
            sir.TAX_HSU_FL = m_Sirsk.TAX_HSU_FL;
            sir.KNG_HSU_FL = m_Sirsk.KNG_HSU_FL;
            sir.CNTER_Sir = m_Sirsk.CNTER;
            sir.TAN_CD = Strings.Trim(sir.TAN_CD) == "" ? FK01.gstrInpMan : sir.TAN_CD;
            // A new slip always starts with KEIJO_FL set to Sumi, so chkKeijoFl shows checked.
            sir.KEIJO_FL = FKDef.genmKeijoFl.Sumi;
            m_SirNew = sir;
            // The closing arguments must come from m_Sihsk before the slip is shown.
            SetSimeYmdChkArgs();
            DispDenpyo(m_SirNew);
            // DispDenpyo has shown the stored SIME_YMD; for a new slip, that value is replaced by
            // the date computed from the slip date.
            txtSimeYmd.Text = CalcSimeYmd(m_SirNew.DEN_YMD);
            SubChangeMode(PI_Mode);
            txtDenYmd.Focus();
        }

        // The payee's closing settings that the closing-date check reads.
        private void SetSimeYmdChkArgs()
        {
            m_SimeYmdChkArgs.Initialize();
            m_SimeYmdChkArgs.SIME_TYPE = m_Sihsk.SIME_TYPE;
            // Slot 0 holds the per-slip close and the interim settlement, and slot 1 holds the day
            // close and the final settlement.
            m_SimeYmdChkArgs.KAISYU_CD[0] = Strings.Trim(m_Sihsk.KAISYU_CD_TUDO);
            m_SimeYmdChkArgs.KAISYU_NM[0] = Strings.Trim(m_Sihsk.KAISYU_NM_TUDO);
            // The closing day is padded to two digits, so 5 becomes "05".
            m_SimeYmdChkArgs.SIME_YMD[1] = Conversions.ToString(m_Sihsk.SIME_YMD1).PadLeft(2, '0');
            m_SimeYmdChkArgs.KAISYU_CD[1] = Strings.Trim(m_Sihsk.KAISYU_CD1);
            m_SimeYmdChkArgs.KAISYU_NM[1] = Strings.Trim(m_Sihsk.KAISYU_NM1);
            m_SimeYmdChkArgs.KET_MD[0] = Strings.Trim(m_Sihsk.CHUKET_MD);
            m_SimeYmdChkArgs.KET_KAISYU_CD[0] = Strings.Trim(m_Sihsk.CHUKET_KAISYU_CD);
            m_SimeYmdChkArgs.KET_MD[1] = Strings.Trim(m_Sihsk.HONKET_MD);
            m_SimeYmdChkArgs.KET_KAISYU_CD[1] = Strings.Trim(m_Sihsk.HONKET_KAISYU_CD);
        }

        // The closing day of the payee for a slip date (month end when the master has 0 or 31).
        private string CalcSimeYmd(string PI_DenYmd)
        {
            DateTime d;
            // A slip date that is not yyyyMMdd is returned unchanged, as is every slip date when
            // the payee closes per slip (Tudo).
            if (!DateTime.TryParseExact(PI_DenYmd, "yyyyMMdd", null, System.Globalization.DateTimeStyles.None, out d)) return PI_DenYmd;
            if (m_Sihsk.SIME_TYPE == FKDef.genmSimeType.Tudo) return PI_DenYmd;
            int day = m_Sihsk.SIME_YMD1;
            int last = DateTime.DaysInMonth(d.Year, d.Month);
            // A closing day of 0 or less, or one at or past the month's last day, gives month end.
            // For example, day 31 in a 30-day month gives the 30th.
            if (day <= 0 || day >= last) return new DateTime(d.Year, d.Month, last).ToString("yyyyMMdd");
            var s = new DateTime(d.Year, d.Month, day);
            // When the closing day has already passed it moves to the next month. With closing day
            // 20, a slip dated the 25th closes on the next month's 20th, and a slip dated the 10th
            // closes on the same month's 20th.
            if (s < d) s = s.AddMonths(1);
            return s.ToString("yyyyMMdd");
        }

        // Edit / delete: the slip that m_clsSir.m_Joken names is read onto the screen.
        private int ReadDenpyo(MyMode PI_Mode, ref string PO_ErrMsg)
        {
            var lst = new List<CLS_D31_Sir.gtypSirHd>();
            // The caller must set m_clsSir.m_Joken first. The first slip in the list is the one
            // used.
            int ret = m_clsSir.GetDenpyoLst(ref lst, ref PO_ErrMsg, false);
            if (ret != 0) return ret;
            m_SirOld = lst[0];
            m_SirNew = m_SirOld.Clone();
            // m_Target is reset before the read slip's numbers and flags are copied in, so nothing
            // from a previous slip carries over.
            m_Target.Initialize();
            m_Target.DATA_NO = m_SirOld.DATA_NO;
            m_Target.HDATA_NO = m_SirOld.HDATA_NO;
            m_Target.JDATA_NO = m_SirOld.JDATA_NO;
            m_Target.GENKAKE_FL = m_SirOld.GENKAKE_FL;
            m_Target.TAX_PROC_FL = m_SirOld.TAX_PROC_FL;
            // The slip's own payee code is passed so that a payee stored on the slip is used
            // instead of the master's. Any failure becomes -255, so callers do not show "伝票No does
            // not exist" when it is the supplier that is missing.
            ret = GetSirskStruct(m_SirOld.SIRSK_CD, m_SirOld.SIHSK_CD, MstDef.defFindSiyoKbn.All);
            if (ret != 0)
            {
                if (ret == 15) PO_ErrMsg = "システムエラーです。\r\n処理対象の仕入データの仕入先のマスタのデータが削除されています。";
                return -255;
            }
            // The price arguments, closing arguments and reference dates are set up before the
            // slip is displayed, because the grid and totals read them.
            SetSirTnkArg();
            SetSimeYmdChkArgs();
            ResetKjnDate(m_SirOld.DEN_YMD, m_SirOld.START_YMD, m_SirOld.HAIT_YMD, false);
            txtDenNo.Text = Conversions.ToString(m_SirOld.DEN_NO);
            txtHtuNo.Text = Strings.Trim(m_SirOld.HTU_NO);
            txtJyuNo.Text = Strings.Trim(m_SirOld.JYU_NO);
            txtSirskCd.Text = Strings.Trim(m_SirOld.SIRSK_CD);
            lblSirskNm.Text = Strings.Trim(m_Sirsk.NM1) + " " + Strings.Trim(m_Sirsk.NM2);
            SetSelectedIndex_CboTaxProcFl(m_SirOld.TAX_PROC_FL);
            DispDenpyo(m_SirOld);
            SubChangeMode(PI_Mode);
            // The header can take focus only when it is enabled, which is not the case when
            // deleting.
            if (pnlHd.Enabled) txtDenYmd.Focus();
            return 0;
        }

        private void DispDenpyo(CLS_D31_Sir.gtypSirHd PI_Sir)
        {
            txtDenYmd.Text = Strings.Trim(PI_Sir.DEN_YMD);
            txtSimeYmd.Text = Com06.Com06_99toDD(PI_Sir.SIME_YMD);
            // Any value other than Mi shows the box checked.
            chkKeijoFl.Checked = PI_Sir.KEIJO_FL != FKDef.genmKeijoFl.Mi;
            txtSiyoNittei.Text = PI_Sir.SIYO_NITTEI ?? "";
            txtStartYmd.Text = Strings.Trim(PI_Sir.START_YMD);
            txtHaitYmd.Text = Strings.Trim(PI_Sir.HAIT_YMD);
            txtHaitTime.Text = PI_Sir.HAIT_TIME ?? "";
            txtHaitJoken.Text = PI_Sir.HAIT_JOKEN ?? "";
            txtEndYmd.Text = Strings.Trim(PI_Sir.END_YMD);
            txtHenkTime.Text = PI_Sir.HENK_TIME ?? "";
            txtHenkJoken.Text = PI_Sir.HENK_JOKEN ?? "";
            txtKikan.Text = PI_Sir.KIKAN ?? "";
            txtTanCd.Text = Strings.Trim(PI_Sir.TAN_CD);
            txtGotantou.Text = PI_Sir.GOTANTOU ?? "";
            txtChokusoCd.Text = Strings.Trim(PI_Sir.CHOKUSO_CD);
            txtChokusoNm1.Text = PI_Sir.CHOKUSO_NM1 ?? "";
            txtChokusoNm2.Text = PI_Sir.CHOKUSO_NM2 ?? "";
            txtPostNo.Text = PI_Sir.POST_NO ?? "";
            txtAdr1.Text = PI_Sir.ADR1 ?? "";
            txtAdr2.Text = PI_Sir.ADR2 ?? "";
            txtTelNo.Text = PI_Sir.TELNO ?? "";
            txtTikuCd.Text = Strings.Trim(PI_Sir.TIKU_CD);
            txtKenmei.Text = PI_Sir.KENMEI ?? "";
            txtTekiCd.Text = Strings.Trim(PI_Sir.TEKI_CD);
            txtTekiNm1.Text = PI_Sir.TEKI_NM1 ?? "";
            txtTekiNm2.Text = PI_Sir.TEKI_NM2 ?? "";
            txtTorihikiHou.Text = PI_Sir.TORIHIKI_HOU ?? "";
            lblFilePath.Text = Strings.Trim(PI_Sir.FILE_PATH);
            SetRadGenkakeFl(PI_Sir.GENKAKE_FL);
            // The flags and the F4 map refer to the grid that is being rebuilt, so they are
            // cleared together with the rows.
            m_WRFileChangeFl = false;
            m_WRFileClearFl = false;
            m_HtuLine.Clear();
            spd1_Main.RowCount = 0;
            if (PI_Sir.Bd != null)
            {
                foreach (var bd in PI_Sir.Bd)
                {
                    // Lines at or past FK01.gunyTAX_LAST_LINE_NO are left off the screen when that
                    // limit is positive. They stay in the struct, and ReadScreenToStruct keeps
                    // them.
                    if (bd.LINE_NO >= FK01.gunyTAX_LAST_LINE_NO && FK01.gunyTAX_LAST_LINE_NO > 0) continue;
                    // Each new line starts at the current row count, so the lines follow one
                    // another down the grid.
                    int top = spd1_Main.RowCount;
                    SpdAddNewRow(top, "");
                    SetLine(top, bd);
                }
            }
            // A blank line is always left at the end for entry.
            SpdAddNewRow(spd1_Main.RowCount, "");
            SpdReNumber();
            RefreshTotal(-1);
        }

        private void SetLine(int PI_Top, CLS_D31_Sir.gtypSirBd PI_Bd)
        {
            var sh = spd1_Main;
            bool f = false;
            // This Tag marks the line as already saved. ReadScreenToStruct reads it as the line to
            // update or delete.
            Fld(PI_Top, F_DEL).Tag = PI_Bd;
            // The code is first written into the display field as well. ShowDenkuRm then replaces
            // it with the code and its name.
            SpdComm.SetCellValue_String(ref sh, Row(PI_Top, F_DENKU), Col(F_DENKU), Strings.Trim(PI_Bd.DENKU_CD), ref f);
            SpdComm.SetCellValue_String(ref sh, Row(PI_Top, F_DENKU_RM), Col(F_DENKU_RM), Strings.Trim(PI_Bd.DENKU_CD), ref f);
            SpdComm.SetCellValue_String(ref sh, Row(PI_Top, F_HTU), Col(F_HTU), PI_Bd.HDATA_NO != 0 ? Strings.Trim(PI_Bd.HTU_NO) + "-" + PI_Bd.HLINE_NO : "", ref f);
            SpdComm.SetCellValue_String(ref sh, Row(PI_Top, F_HIN), Col(F_HIN), Strings.Trim(PI_Bd.HIN_CD), ref f);
            SpdComm.SetCellValue_String(ref sh, Row(PI_Top, F_HINNM), Col(F_HINNM), PI_Bd.HIN_NM1 ?? "", ref f);
            SpdComm.SetCellValue_String(ref sh, Row(PI_Top, F_KIKAKU), Col(F_KIKAKU), PI_Bd.KIKAKU ?? "", ref f);
            SpdComm.SetCellValue_String(ref sh, Row(PI_Top, F_SOUKO), Col(F_SOUKO), Strings.Trim(PI_Bd.SOUKO_CD), ref f);
            SpdComm.SetCellValue_String(ref sh, Row(PI_Top, F_SOUKO_RM), Col(F_SOUKO_RM), PI_Bd.SOUKO_RM ?? "", ref f);
            SpdComm.SetCellValue_String(ref sh, Row(PI_Top, F_HINSYU), Col(F_HINSYU), Strings.Trim(PI_Bd.HIN_SYU_CD), ref f);
            SpdComm.SetCellValue_String(ref sh, Row(PI_Top, F_HINSYU_RM), Col(F_HINSYU_RM), PI_Bd.HIN_SYU_RM ?? "", ref f);
            SpdComm.SetCellValue_Integer(ref sh, Row(PI_Top, F_HINSYU_BNR), Col(F_HINSYU_BNR), (int)PI_Bd.HIN_SYU_BNR, ref f);
            SpdComm.SetCellValue_Decimal(ref sh, Row(PI_Top, F_SUR), Col(F_SUR), PI_Bd.SUR, ref f);
            SpdComm.SetCellValue_String(ref sh, Row(PI_Top, F_TANI), Col(F_TANI), PI_Bd.TANI_NM ?? "", ref f);
            SpdComm.SetCellValue_String(ref sh, Row(PI_Top, F_MEI_END), Col(F_MEI_END), Strings.Trim(PI_Bd.MEI_END_YMD), ref f);
            SpdComm.SetCellValue_String(ref sh, Row(PI_Top, F_KIKAN), Col(F_KIKAN), PI_Bd.KIKAN ?? "", ref f);
            SpdComm.SetCellValue_Decimal(ref sh, Row(PI_Top, F_TANKA), Col(F_TANKA), PI_Bd.TANKA, ref f);
            SpdComm.SetCellValue_Decimal(ref sh, Row(PI_Top, F_KIN), Col(F_KIN), PI_Bd.KIN, ref f);
            SpdComm.SetCellValue_String(ref sh, Row(PI_Top, F_BIKOU), Col(F_BIKOU), PI_Bd.BIKOU ?? "", ref f);
            SpdComm.SetCellValue_String(ref sh, Row(PI_Top, F_BIKOU2), Col(F_BIKOU2), PI_Bd.BIKOU2 ?? "", ref f);
            SpdComm.SetCellValue_String(ref sh, Row(PI_Top, F_JYU), Col(F_JYU), PI_Bd.JDATA_NO != 0 ? Strings.Trim(PI_Bd.JYU_NO) + "-" + PI_Bd.JLINE_NO : "", ref f);
            SpdComm.SetCellValue_String(ref sh, Row(PI_Top, F_KAZEI), Col(F_KAZEI), Strings.Trim(PI_Bd.KAZEI_CD), ref f);
            SpdComm.SetCellValue_String(ref sh, Row(PI_Top, F_KAZEI_RM), Col(F_KAZEI_RM), PI_Bd.KAZEI_RM ?? "", ref f);
            SpdComm.SetCellValue_Integer(ref sh, Row(PI_Top, F_ZEIRIT), Col(F_ZEIRIT), PI_Bd.ZEIRIT, ref f);
            SpdComm.SetCellValue_Decimal(ref sh, Row(PI_Top, F_ZEIOFF), Col(F_ZEIOFF), PI_Bd.ZEIOFF, ref f);
            SpdComm.SetCellValue_Decimal(ref sh, Row(PI_Top, F_ZEI), Col(F_ZEI), PI_Bd.ZEI, ref f);
            SpdComm.SetCellValue_Boolean(ref sh, Row(PI_Top, F_CHECK), Col(F_CHECK), PI_Bd.CHECK_MK != 0, ref f);
            // The sheet passed by reference is stored back so that spd1_Main refers to the sheet
            // that was edited.
            spd1_Main = sh;
            ShowDenkuRm(PI_Top);
            SpdSetCellState_OneLine(PI_Top);
        }

        private Cell Fld(int PI_Top, int PI_Fld) { return spd1_Main.Cells[Row(PI_Top, PI_Fld), Col(PI_Fld)]; }
        /// <summary>
        /// The row is the line's first row plus the field's Dan. A field with Dan 1 on a line that
        /// starts at row 4 sits on row 5.
        /// </summary>
        private int Row(int PI_Top, int PI_Fld) { return PI_Top + m_SpdInfo.Fld[PI_Fld].Dan; }
        private int Col(int PI_Fld) { return m_SpdInfo.Fld[PI_Fld].Retu; }
        /// <summary>
        /// The text that is read back is trimmed, so blank-padded cells compare as "".
        /// </summary>
        private string Str(int PI_Top, int PI_Fld) { var sh = spd1_Main; return SpdComm.GetCellValue_String(ref sh, Row(PI_Top, PI_Fld), Col(PI_Fld)).Trim(); }
        private decimal Dec(int PI_Top, int PI_Fld) { var sh = spd1_Main; return SpdComm.GetCellValue_Decimal(ref sh, Row(PI_Top, PI_Fld), Col(PI_Fld)); }
        private void SetDec(int PI_Top, int PI_Fld, decimal PI_Value) { var sh = spd1_Main; bool f = false; SpdComm.SetCellValue_Decimal(ref sh, Row(PI_Top, PI_Fld), Col(PI_Fld), PI_Value, ref f); }
        private void SetStr(int PI_Top, int PI_Fld, string PI_Value) { var sh = spd1_Main; bool f = false; SpdComm.SetCellValue_String(ref sh, Row(PI_Top, PI_Fld), Col(PI_Fld), PI_Value, ref f); }

        private void ShowDenkuRm(int PI_Top)
        {
            int idx = FK07.FK07_GetDenkuIdx(ref m_DenkuSir, Str(PI_Top, F_DENKU));
            // A 伝区 code that is not in m_DenkuSir is shown as the bare code.
            SetStr(PI_Top, F_DENKU_RM, idx >= 0 ? Strings.Trim(m_DenkuSir[idx].DENKU_CD) + " " + m_DenkuSir[idx].DENKU_RM : Str(PI_Top, F_DENKU));
        }

        private void SetRadGenkakeFl_Value(FKDef.genmGenKakeFl PI_Fl) { SetRadGenkakeFl(PI_Fl); }

        // 現掛区分の現金／掛のクリック (D11's radGenkakeFl_Click): the slip's 現掛, each line's 伝区 turned
        // into the kind of the new 現掛 (11x / 12x, as the lines made from an order map them), and the
        // 伝区 list hidden (entering a 伝区 shows it with the new 現掛's kinds).
        private void radGenkakeFl_Click(object sender, EventArgs e)
        {
            // Each click sets the slip's flag from whichever button was clicked and hides the 伝区
            // list, so it cannot show the kinds of the old flag.
            m_Target.GENKAKE_FL = sender == radGenkakeFl_Cash ? FKDef.genmGenKakeFl.Cash : FKDef.genmGenKakeFl.Kake;
            cboEditor_Denku.Visible = false;
            for (int top = 0; top < spd1_Main.RowCount; top += m_SpdInfo.DanSuu)
            {
                string d = Str(top, F_DENKU);
                // Only three-digit codes 110 to 113, 120 to 123 and 130 to 133 match. The last
                // digit is kept and the first two are replaced, so 132 becomes 112 on Kake and 122
                // on Cash.
                if (!System.Text.RegularExpressions.Regex.IsMatch(d, "^1[123][0-3]$")) continue;
                SetStr(top, F_DENKU, (m_Target.GENKAKE_FL == FKDef.genmGenKakeFl.Cash ? "12" : "11") + d.Substring(2));
                ShowDenkuRm(top);
            }
        }

        protected override void SubF5Syori()
        {
            switch (m_Mode)
            {
                case MyMode.Add_2:
                case MyMode.DoujiSir:
                case MyMode.DoujiHtuSir:
                    // The three add modes pass their own insert types, so the simultaneous saves
                    // can be told apart from a plain new slip.
                    SubDataKousin(m_Mode == MyMode.DoujiSir ? bgKousinType.DataInsert_DoujiSir : (m_Mode == MyMode.DoujiHtuSir ? bgKousinType.DataInsert_DoujiHtuSir : bgKousinType.DataInsert));
                    break;
                case MyMode.Edit_2:
                case MyMode.QuickEditWithAutoUnload:
                    // A slip whose DEN_NO equals 999999999 takes the _IkkatuZei variant of the
                    // update and of the delete.
                    SubDataKousin(m_SirOld.DEN_NO == 999999999 ? bgKousinType.DataUpdate_IkkatuZei : bgKousinType.DataUpdate);
                    break;
                case MyMode.Delete_2:
                case MyMode.QuickDeleteWithAutoUnload:
                    SubDataKousin(m_SirOld.DEN_NO == 999999999 ? bgKousinType.DataDelete_IkkatuZei : bgKousinType.DataDelete);
                    break;
            }
        }

        protected override void SubF6Syori()
        {
            // The simultaneous and Quick modes were opened for one slip only, so cancelling closes
            // the form.
            if (m_Mode == MyMode.QuickEditWithAutoUnload || m_Mode == MyMode.QuickDeleteWithAutoUnload || m_Mode == MyMode.DoujiSir || m_Mode == MyMode.DoujiHtuSir)
            {
                Close();
                return;
            }
            // Edit_2 and Delete_2 go back to their own key entry; every other mode goes to
            // new-slip key entry.
            if (m_Mode == MyMode.Edit_2) SubModeEdit_1(MyMode.Edit_1);
            else if (m_Mode == MyMode.Delete_2) SubModeEdit_1(MyMode.Delete_1);
            else SubModeAdd_1();
        }

        protected override void SubF7Syori() { SubModeAdd_1(); }
        protected override void SubF8Syori() { SubModeEdit_1(MyMode.Edit_1); }
        protected override void SubF9Syori() { SubModeEdit_1(MyMode.Delete_1); }

        // 更新: the screen into m_SirNew, its checks, then the save in the background.
        private void SubDataKousin(bgKousinType PI_Type)
        {
            Control ctl = null;
            int errRow = -1, errCol = -1;
            string strErrMsg = "";
            // Marks whether the worker started. The finally block cleans up only when it did not,
            // which includes the early returns from inside try.
            bool started = false;
            try
            {
                m_bLetSokudenNyu = false;
                // A delete skips reading the screen and the checks, and saves the slip as it was
                // read.
                bool del = PI_Type == bgKousinType.DataDelete || PI_Type == bgKousinType.DataDelete_IkkatuZei;
                if (!del)
                {
                    if (ReadScreenToStruct(ref strErrMsg) != 0) return;
                    if (ErrCheck_2(ref ctl, ref errRow, ref errCol, ref strErrMsg) != 0) return;
                }
                // Immediate issuing applies only to a save that is not a delete and only when its
                // box is checked.
                m_bLetSokudenNyu = !del && chkSokuden_Nyu.Checked;
                FK01.FK01_WriteOpeLog(del ? "削除" : (PI_Type == bgKousinType.DataUpdate || PI_Type == bgKousinType.DataUpdate_IkkatuZei ? "修正" : "追加"),
                    "仕入先コード: " + txtSirskCd.Text + ", 伝票日付: " + txtDenYmd.Text.Trim());
                // A fresh request starts with Result at Err, so an outcome left over from an
                // earlier save cannot be read as success.
                m_BgKousin.Initialize();
                m_BgKousin.TaskType = PI_Type;
                m_BgKousin.MntYmd = FK01.gcnnMain.GetSvrTime(false);
                if (FK01.gunyWEB_REPORT_OPTION == FKDef.genmWebReportOption.Ari)
                {
                    MDL_FK30_WebReport.GetC12Program(FK01.gstrPgID, ref strErrMsg);
                    // Any message from fetching the web report program is dropped, so that step
                    // never stops a save.
                    strErrMsg = "";
                }
                // The whole form stays disabled while the worker runs, and SubAfterKousinBtn
                // enables it again.
                Enabled = false;
                // RunWorkerAsync throws InvalidOperationException when the worker is already busy;
                // the catch block below shows that message.
                bgwKousin.RunWorkerAsync();
                started = true;
            }
            catch (Exception ex)
            {
                strErrMsg = ex.Message;
            }
            finally
            {
                if (!started)
                {
                    Enabled = true;
                    if (strErrMsg != "") MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    // A failed check that named a grid cell focuses that cell; otherwise focus
                    // goes to the header control that was at fault.
                    if (errRow >= 0) ShowEditor(errRow, errCol, true, false);
                    else if (ctl != null && ctl.Enabled) ctl.Focus();
                }
            }
        }

        // The screen's header and lines into m_SirNew (new lines Add, changed Upd, marked deleted Del).
        private int ReadScreenToStruct(ref string PO_ErrMsg)
        {
            PO_ErrMsg = "";
            var sir = m_SirNew;
            if (sir.Bd == null) sir.Initialize();
            sir.KAISYA_CD = FK01.gstrKaiCd;
            // DEN_NO is taken from the key field only when numbering is by manual entry or the
            // slip is being edited. Otherwise the number already in the struct is kept.
            sir.DEN_NO = m_Saiban.SAIBANHOU == FKDef.genmSaibanHou.Nyuryoku || m_Mode == MyMode.Edit_2 || m_Mode == MyMode.QuickEditWithAutoUnload
                ? (int)Conversion.Val(txtDenNo.Text) : sir.DEN_NO;
            sir.DEN_YMD = txtDenYmd.Text.Trim();
            sir.SIME_YMD = Com06.Com06_DDto99(txtSimeYmd.Text);
            sir.KEIJO_FL = chkKeijoFl.Checked ? FKDef.genmKeijoFl.Sumi : FKDef.genmKeijoFl.Mi;
            sir.SIYO_NITTEI = txtSiyoNittei.Text;
            sir.START_YMD = txtStartYmd.Text.Trim();
            sir.HAIT_YMD = txtHaitYmd.Text.Trim();
            sir.HAIT_TIME = txtHaitTime.Text;
            sir.HAIT_JOKEN = txtHaitJoken.Text;
            sir.END_YMD = txtEndYmd.Text.Trim();
            sir.HENK_TIME = txtHenkTime.Text;
            sir.HENK_JOKEN = txtHenkJoken.Text;
            sir.KIKAN = txtKikan.Text;
            sir.TAN_CD = txtTanCd.Text.Trim();
            sir.GOTANTOU = txtGotantou.Text;
            sir.CHOKUSO_CD = txtChokusoCd.Text.Trim();
            sir.CHOKUSO_NM1 = txtChokusoNm1.Text;
            sir.CHOKUSO_NM2 = txtChokusoNm2.Text;
            sir.POST_NO = txtPostNo.Text;
            sir.ADR1 = txtAdr1.Text;
            sir.ADR2 = txtAdr2.Text;
            sir.TELNO = txtTelNo.Text;
            sir.TIKU_CD = txtTikuCd.Text.Trim();
            sir.KENMEI = txtKenmei.Text;
            sir.TEKI_CD = txtTekiCd.Text.Trim();
            sir.TEKI_NM1 = txtTekiNm1.Text;
            sir.TEKI_NM2 = txtTekiNm2.Text;
            sir.TORIHIKI_HOU = txtTorihikiHou.Text;
            sir.INPMAN = FK01.gstrInpMan;
            sir.FILE_PATH = lblFilePath.Text.Trim();
            sir.GENKAKE_FL = m_Target.GENKAKE_FL;
            sir.TAX_PROC_FL = m_Target.TAX_PROC_FL;
            // An empty JIGYOU_CD falls back to the signed-in person's value, then to
            // FK01.gstrInpJigyou. An empty BUKA_CD is filled from the record of the person in
            // txtTanCd, when that person is found.
            if (Strings.Trim(sir.JIGYOU_CD) == "") sir.JIGYOU_CD = Strings.Trim(m_Tanto.JIGYOU_CD) != "" ? m_Tanto.JIGYOU_CD : FK01.gstrInpJigyou;
            if (Strings.Trim(sir.BUKA_CD) == "" && FK02.FK02_Search_Tanto(sir.TAN_CD, false) == 0) sir.BUKA_CD = FK02.gusrFK02_Tanto.BUKA_CD;
            var oldLines = new List<CLS_D31_Sir.gtypSirBd>();
            if (sir.Bd != null)
            {
                // lines that the screen does not show (the tax lines) stay as they are
                foreach (var b in sir.Bd) if (b.LINE_NO >= FK01.gunyTAX_LAST_LINE_NO && FK01.gunyTAX_LAST_LINE_NO > 0) oldLines.Add(b);
            }
            // The screen lines replace the struct's line list completely. The kept tax lines are
            // appended after the loop.
            sir.Bd = new List<CLS_D31_Sir.gtypSirBd>();
            m_TotalByZeirit.Clear();
            int lineNo = 0;
            // new lines are numbered above the largest MEI_SEQ read (from 1 on a new slip)
            bool addMode = m_Mode == MyMode.Add_2 || m_Mode == MyMode.DoujiSir || m_Mode == MyMode.DoujiHtuSir;
            // When adding, the numbers start from 0, so new lines get MEI_SEQ 1, 2 and so on. When
            // editing they continue above the largest number that was read: with Max_MEI_SEQ 7,
            // two new lines get 8 and 9.
            int maxMeiSeq = addMode ? 0 : m_SirOld.Max_MEI_SEQ;
            m_BdTotal = default(typBdTotal);
            for (int top = 0; top < spd1_Main.RowCount; top += m_SpdInfo.DanSuu)
            {
                object tag = Fld(top, F_DEL).Tag;
                bool exists = tag is CLS_D31_Sir.gtypSirBd;
                string hinCd = Str(top, F_HIN);
                // A line that was never saved is skipped only when its code and name are empty and
                // its quantity and amount are both 0.
                if (!exists && hinCd == "" && Str(top, F_HINNM) == "" && Dec(top, F_SUR) == 0 && Dec(top, F_KIN) == 0) continue;
                // A line filled by F4 is built from its order line, so the saved line keeps the
                // order link.
                if (!exists && m_HtuLine.ContainsKey(top)) { tag = m_HtuLine[top]; }
                var bd = exists ? (CLS_D31_Sir.gtypSirBd)tag : (tag is CLS_D31_Sir.gtypSirBd ? (CLS_D31_Sir.gtypSirBd)tag : NewBd());
                var sh = spd1_Main;
                // The delete box decides below whether a saved line is updated or deleted.
                bd.DelChk = SpdComm.GetCellValue_Boolean(ref sh, Row(top, F_DEL), Col(F_DEL));
                // Only the lines that are kept are counted. With three lines where the second is
                // blank, the saved lines are numbered 1 and 2.
                lineNo++;
                bd.LINE_NO = lineNo;
                bd.DENKU_CD = Str(top, F_DENKU);
                int dIdx = FK07.FK07_GetDenkuIdx(ref m_DenkuSir, bd.DENKU_CD);
                if (dIdx >= 0)
                {
                    bd.DENKU_RM = m_DenkuSir[dIdx].DENKU_RM;
                    // TANKA_UPD_FL is copied from the line's 伝区 kind.
                    bd.TANKA_UPD_FL = m_DenkuSir[dIdx].TANKA_UPD_FL;
                }
                bd.HIN_CD = hinCd;
                bd.HIN_NM1 = Str(top, F_HINNM);
                bd.KIKAKU = Str(top, F_KIKAKU);
                bd.SOUKO_CD = Str(top, F_SOUKO);
                bd.SOUKO_RM = Str(top, F_SOUKO_RM);
                bd.HIN_SYU_CD = Str(top, F_HINSYU);
                bd.HIN_SYU_RM = Str(top, F_HINSYU_RM);
                bd.HIN_SYU_BNR = (FKDef.genmHinSyuBnr)(int)Dec(top, F_HINSYU_BNR);
                bd.SUR = Dec(top, F_SUR);
                bd.TANI_NM = Str(top, F_TANI);
                // The end date is stored without slashes.
                bd.MEI_END_YMD = Str(top, F_MEI_END).Replace("/", "");
                bd.KIKAN = Str(top, F_KIKAN);
                bd.TANKA = Dec(top, F_TANKA);
                bd.KIN = Dec(top, F_KIN);
                bd.BIKOU = Str(top, F_BIKOU);
                bd.BIKOU2 = Str(top, F_BIKOU2);
                bd.INPMAN = FK01.gstrInpMan;
                bd.CHECK_MK = SpdComm.GetCellValue_Boolean(ref sh, Row(top, F_CHECK), Col(F_CHECK)) ? 1 : 0;
                bd.KAZEI_CD = Str(top, F_KAZEI);
                int kIdx = FK07.FK07_GetKazeiIdx(ref m_KazeiSir, bd.KAZEI_CD);
                if (kIdx >= 0) bd.KAZEI_RM = m_KazeiSir[kIdx].KAZEI_RM;
                // The tax rate is looked up from the line's KAZEI_CD at TaxKjnYmd, and the line's
                // tax then follows the slip's tax handling and rounding.
                bd.ZEIRIT = MDL_FK14.FK14_GetZeirit(ref m_KazeiAll, bd.KAZEI_CD, m_KjnDate.TaxKjnYmd);
                decimal zeioff = 0, zei = 0;
                AutoCalc_LineZei(bd.KIN, m_Target.TAX_PROC_FL, sir.TAX_HSU_FL, bd.ZEIRIT, ref zeioff, ref zei);
                bd.ZEIOFF = zeioff;
                bd.ZEI = zei;
                // lines of a new slip (also those made from an order or a sale) are added
                bool saved = exists && !addMode;
                // A line that is not saved is added. A saved line is deleted when its box is
                // checked and updated otherwise.
                bd.KousinSiji = !saved ? CLS_D31_Sir.enmKouSiji.Add : (bd.DelChk ? CLS_D31_Sir.enmKouSiji.Del : CLS_D31_Sir.enmKouSiji.Upd);
                // A new line that is marked deleted is dropped before it takes a MEI_SEQ.
                if (!saved && bd.DelChk) continue;
                if (!saved) bd.MEI_SEQ = ++maxMeiSeq;
                // Saved lines that are marked deleted stay in Bd so they can be deleted, but they
                // are left out of the totals.
                if (!bd.DelChk)
                {
                    AddToTotalByZeirit(bd.DENKU_CD, bd.KAZEI_CD, bd.KAZEI_RM, bd.ZEIRIT, bd.KIN, bd.ZEIOFF, bd.ZEI);
                    m_BdTotal.LineCnt++;
                    m_BdTotal.KIN += bd.KIN;
                }
                sir.Bd.Add(bd);
            }
            sir.Bd.AddRange(oldLines);
            // The slip tax is recomputed from the totals that were just rebuilt.
            CalcDenpyoZei(false);
            m_SirNew = sir;
            return 0;
        }

        private static CLS_D31_Sir.gtypSirBd NewBd()
        {
            var bd = new CLS_D31_Sir.gtypSirBd();
            bd.Initialize();
            return bd;
        }

        private void SubAfterKousinBtn()
        {
            try
            {
                // The form is enabled again first, so messages and the next screen work even when
                // the save failed.
                Enabled = true;
                if (m_BgKousin.Result != bgKousinResult.Ok && m_BgKousin.ErrMsg != "")
                {
                    MessageBox.Show(m_BgKousin.ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
                if (m_BgKick.ErrMsg != null && m_BgKick.ErrMsg != "")
                {
                    MessageBox.Show(m_BgKick.ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    m_BgKick.ErrMsg = "";
                }
                // A form opened to close by itself does so whether or not the save succeeded.
                if (m_bAutoUnload)
                {
                    Close();
                    return;
                }
                // After a failed save, the slip stays on screen so it can be corrected.
                if (m_BgKousin.Result != bgKousinResult.Ok) return;
                switch (m_BgKousin.TaskType)
                {
                    case bgKousinType.DataInsert:
                        // The next new slip starts on the date of the slip just saved.
                        m_KjnDate.DefaultDenYmd = m_SirNew.DEN_YMD;
                        SubModeAdd_1();
                        break;
                    case bgKousinType.DataUpdate:
                    case bgKousinType.DataUpdate_IkkatuZei:
                        txtDenNo.Text = "";
                        SubModeEdit_1(MyMode.Edit_1);
                        break;
                    default:
                        txtDenNo.Text = "";
                        SubModeEdit_1(MyMode.Delete_1);
                        break;
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }

        private void RaiseEvent_AfterBgwKousin()
        {
            object sender = this;
            // The null-conditional call lets this run even when no handler is attached; the
            // constructor attaches the form's own handlers.
            AfterBgwKousin?.Invoke(ref sender);
        }

        private void RaiseEvent_AfterBgwKick()
        {
            object sender = this;
            AfterBgwKick?.Invoke(ref sender);
        }

        private void Sleep(int PI_Ms) { System.Threading.Thread.Sleep(PI_Ms); }

        private void btnFileSansyo_Click(object sender, EventArgs e)
        {
            using (var dlg = new OpenFileDialog())
            {
                if (dlg.ShowDialog(this) == DialogResult.OK)
                {
                    // The path and the change flag are set only when a file is actually chosen.
                    lblFilePath.Text = dlg.FileName;
                    m_WRFileChangeFl = true;
                }
            }
        }
#endregion

#region "マスタ"
        // 仕入先（と支払先）を m_Sirsk / m_Sihsk に読む。0 / 15 該当なし / -255
        private int GetSirskStruct(string PI_SirskCd, string PI_SihskCd, MstDef.defFindSiyoKbn PI_FindSiyoKbn)
        {
            string msg = "";
            // Both records are reset, so a failed look-up leaves neither holding the previous
            // supplier.
            m_Sirsk.Initialize(false);
            m_Sihsk.Initialize(false);
            int ret = m_clsSirsk.GetOneSirsk(PI_SirskCd, ref msg, ref PI_FindSiyoKbn);
            if (ret != 0)
            {
                // Any message from GetOneSirsk is shown here before the result is returned.
                if (msg != "") MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                return ret;
            }
            m_Sirsk = m_clsSirsk.myData;
            m_Sihsk = m_clsSirsk.OyaData;
            // A different payee code is read only when it differs from both the master's SIHSK_CD
            // and the supplier's own code. Otherwise OyaData from the first look-up stays as the
            // payee.
            if (Strings.Trim(PI_SihskCd) != "" && Strings.Trim(PI_SihskCd) != Strings.Trim(m_Sirsk.SIHSK_CD) && Strings.Trim(PI_SihskCd) != Strings.Trim(m_Sirsk.CD))
            {
                // The second look-up reuses m_clsSirsk, so m_Sirsk is restored afterwards. When
                // that look-up fails, m_Sihsk keeps OyaData.
                var keep = m_Sirsk;
                var all = MstDef.defFindSiyoKbn.All;
                if (m_clsSirsk.GetOneSirsk(PI_SihskCd, ref msg, ref all) == 0) m_Sihsk = m_clsSirsk.myData;
                m_Sirsk = keep;
            }
            return 0;
        }

        // 受注No がすでに発注入力されているか（0: ある / 15: ない）
        private int Seek_D21_HTU_HD_JDataNo(int PI_JDataNo, ref string PO_ErrMsg)
        {
            return SeekRow("SELECT HDATA_NO FROM D21_HTU_HD WHERE KAISYA_CD = @p0 AND JDATA_NO = @p1", PI_JDataNo, "発注データヘッダの読み込みに失敗しました。", ref PO_ErrMsg);
        }

        // 受注No がすでに売上同時仕入されているか（0: ある / 15: ない）
        private int Seek_D12_URI_BD_JDataNo(int PI_JDataNo, ref string PO_ErrMsg)
        {
            // Only sale lines with SIR_DATA_NO other than 0 count.
            return SeekRow("SELECT DATA_NO FROM D12_URI_BD WHERE KAISYA_CD = @p0 AND JDATA_NO = @p1 AND SIR_DATA_NO <> 0", PI_JDataNo, "売上データボディの読み込みに失敗しました。", ref PO_ErrMsg);
        }

        private int SeekRow(string PI_Sql, int PI_No, string PI_Err, ref string PO_ErrMsg)
        {
            PO_ErrMsg = "";
            var ds = new System.Data.DataSet();
            var err = FK01.gcnnMain.ExecuteAdapter(PI_Sql, ref ds, "T", FK01.gstrKaiCd, PI_No);
            // Ok gives 0 and Inv gives 15. Any other result sets the caller's message and gives
            // -255.
            if (err == Com01Def.Com01Err.Ok) return 0;
            if (err == Com01Def.Com01Err.Inv) return 15;
            PO_ErrMsg = PI_Err;
            return -255;
        }

        // 仕入先の発注のうち、まだ全数入荷していない明細（PI_HDataNoLst の発注に限る）。0 / 15 / -255
        private int Read_D22_HTU_BD_Minyuuka(string PI_SirskCd, ref List<int> PI_HDataNoLst, ref List<typMeiHLineNoInput> PO_Lst, ref int PO_HtuMaiSum, ref string PO_ErrMsg)
        {
            // The outputs are reset first, so a failure never leaves an earlier list behind.
            PO_ErrMsg = "";
            PO_Lst.Clear();
            PO_HtuMaiSum = 0;
            var ds = new System.Data.DataSet();
            var err = FK01.gcnnMain.ExecuteAdapter(
                "SELECT H.HDATA_NO, H.HTU_NO, B.HMEI_SEQ, B.LINE_NO, B.SUR FROM D21_HTU_HD H INNER JOIN D22_HTU_BD B ON B.KAISYA_CD = H.KAISYA_CD AND B.HDATA_NO = H.HDATA_NO" +
                " WHERE H.KAISYA_CD = @p0 AND H.SIRSK_CD = @p1 AND B.NYUUKA_FL <> 2 ORDER BY H.HDATA_NO, B.LINE_NO", ref ds, "HTU", FK01.gstrKaiCd, PI_SirskCd);
            if (err == Com01Def.Com01Err.Inv) return 15;
            if (err != Com01Def.Com01Err.Ok) { PO_ErrMsg = "発注データボディの読み込みに失敗しました。"; return -255; }
            var hd = new HashSet<int>();
            foreach (System.Data.DataRow r in ds.Tables[0].Rows)
            {
                int h = Conversions.ToInteger(r["HDATA_NO"]);
                // A null or empty list of order numbers means every order of the supplier;
                // otherwise only the orders in the list are taken.
                if (PI_HDataNoLst != null && PI_HDataNoLst.Count > 0 && !PI_HDataNoLst.Contains(h)) continue;
                hd.Add(h);
                PO_Lst.Add(new typMeiHLineNoInput { Hd_HDATA_NO = h, Hd_HTU_NO = Conversions.ToString(r["HTU_NO"]), Bd_HMEI_SEQ = Conversions.ToInteger(r["HMEI_SEQ"]), Bd_HLINE_NO = Conversions.ToInteger(r["LINE_NO"]), Bd_SUR = Conversions.ToDecimal(r["SUR"]) });
            }
            // The number of distinct orders whose lines were kept.
            PO_HtuMaiSum = hd.Count;
            // Gives 15 when the filter leaves no lines, even though the query itself returned
            // rows.
            return PO_Lst.Count == 0 ? 15 : 0;
        }

        // 発注の未入荷明細から仕入を作る（発注入力からのリレー: 全明細 / 同時発注仕入: PI_Lst の明細）
        private int MakeSirData_From_HtuData(ref CLS_D21_Htu.gtypHtuHd PI_HtuData, ref CLS_D31_Sir.gtypSirHd PO_SirData, ref string PO_ErrMsg)
        {
            // A null list takes every order line that has not been fully received.
            return MakeSirDataFromHtu(ref PI_HtuData, null, ref PO_SirData, ref PO_ErrMsg);
        }

        private int MakeSirData_From_HtuData_DoujiHtuSir(ref CLS_D11_Uri.gtypUriHd PI_UriData, ref CLS_D21_Htu.gtypHtuHd PI_HtuData, ref List<typMeiHLineNoInput> PI_Lst, int PI_HtuMaiSum, ref CLS_D31_Sir.gtypSirHd PO_SirData, ref string PO_ErrMsg)
        {
            // the order's lines (the check read its header only)
            var htu = default(CLS_D21_Htu.gtypHtuHd);
            // The order is read again in full because the check read only its header.
            int ret = m_clsHtu.GetOneDenpyo(PI_HtuData.HDATA_NO, ref htu, ref PO_ErrMsg, false);
            if (ret == 0) ret = MakeSirDataFromHtu(ref htu, PI_Lst, ref PO_SirData, ref PO_ErrMsg);
            if (ret == 0)
            {
                // The slip takes the sale's date and is linked to the sale's data number and
                // counter.
                PO_SirData.DEN_YMD = PI_UriData.DEN_YMD;
                PO_SirData.URI_DATA_NO = PI_UriData.DATA_NO;
                PO_SirData.URI_CNTER = PI_UriData.CNTER;
            }
            return ret;
        }

        private int MakeSirDataFromHtu(ref CLS_D21_Htu.gtypHtuHd PI_HtuData, List<typMeiHLineNoInput> PI_Lst, ref CLS_D31_Sir.gtypSirHd PO_SirData, ref string PO_ErrMsg)
        {
            PO_ErrMsg = "";
            // The output and the shared totals are both reset, so the totals hold only this
            // build's lines.
            PO_SirData.Initialize();
            m_TotalByZeirit.Clear();
            PO_SirData.KAISYA_CD = PI_HtuData.KAISYA_CD;
            PO_SirData.HDATA_NO = PI_HtuData.HDATA_NO;
            PO_SirData.HTU_NO = PI_HtuData.HTU_NO;
            PO_SirData.JDATA_NO = PI_HtuData.JDATA_NO;
            PO_SirData.JYU_NO = PI_HtuData.JYU_NO ?? "";
            PO_SirData.CNTER_Htu = PI_HtuData.CNTER;
            PO_SirData.START_YMD = PI_HtuData.START_YMD;
            PO_SirData.HAIT_YMD = PI_HtuData.HAIT_YMD;
            PO_SirData.END_YMD = PI_HtuData.END_YMD;
            PO_SirData.KENMEI = PI_HtuData.KENMEI;
            PO_SirData.GENKAKE_FL = m_Target.GENKAKE_FL;
            PO_SirData.TAX_PROC_FL = m_Target.TAX_PROC_FL;
            PO_SirData.KNG_HSU_FL = m_Sirsk.KNG_HSU_FL;
            PO_SirData.TAX_HSU_FL = m_Sirsk.TAX_HSU_FL;
            PO_SirData.CNTER_Sir = m_Sirsk.CNTER;
            int line = 0;
            int hDataNo = PI_HtuData.HDATA_NO;
            foreach (var h in PI_HtuData.Bd)
            {
                // Lines that have been fully received are skipped. With a list given, only the
                // lines it names for this order are kept.
                if (h.NYUUKA_FL == FKDef.genmNyuukaFl.All) continue;
                if (PI_Lst != null && !PI_Lst.Exists(m => m.Hd_HDATA_NO == hDataNo && m.Bd_HMEI_SEQ == h.HMEI_SEQ)) continue;
                var bd = NewBd();
                line++;
                bd.LINE_NO = line;
                // The 伝区 follows the slip's cash or credit flag: 120 for Cash, 130 for Mae, and
                // 110 otherwise, the same as a blank grid line.
                bd.DENKU_CD = m_Target.GENKAKE_FL == FKDef.genmGenKakeFl.Cash ? "120" : (m_Target.GENKAKE_FL == FKDef.genmGenKakeFl.Mae ? "130" : "110");
                int dIdx = FK07.FK07_GetDenkuIdx(ref m_DenkuSir, bd.DENKU_CD);
                if (dIdx >= 0) bd.DENKU_RM = m_DenkuSir[dIdx].DENKU_RM;
                bd.HDATA_NO = PI_HtuData.HDATA_NO;
                bd.HTU_NO = PI_HtuData.HTU_NO;
                bd.HMEI_SEQ = h.HMEI_SEQ;
                bd.HLINE_NO = h.LINE_NO;
                bd.CNTER_Htu = PI_HtuData.CNTER;
                bd.JDATA_NO = h.JDATA_NO;
                bd.JYU_NO = h.JYU_NO ?? "";
                bd.JMEI_SEQ = h.JMEI_SEQ;
                bd.JLINE_NO = h.JLINE_NO;
                bd.SOUKO_CD = h.SOUKO_CD;
                bd.HIN_CD = h.HIN_CD;
                bd.HIN_NM1 = h.HIN_NM1;
                bd.KIKAKU = h.KIKAKU;
                bd.HIN_SYU_CD = h.HIN_SYU_CD;
                // The quantity still to receive: ordered 10 with 4 received gives 6.
                bd.SUR = h.SUR - h.NyuukaSur;
                bd.TANI_NM = h.TANI_NM;
                bd.TANKA = h.TANKA;
                // Rounded to whole units by the slip's KNG_HSU_FL. For example, 3 × 33.5 = 100.5
                // becomes 100 or 101 depending on that flag.
                bd.KIN = Conversions.ToDecimal(Com07.COM07_RoundDecimal(bd.SUR * bd.TANKA, 0, (Com07.Com07_RoundKbn)PO_SirData.KNG_HSU_FL, true));
                bd.MEI_END_YMD = h.MEI_END_YMD;
                bd.BIKOU = h.BIKOU;
                bd.KAZEI_CD = Strings.Trim(h.KAZEI_CD);
                // A line with no tax code takes the product's purchase tax code when the product
                // is found.
                if (bd.KAZEI_CD == "" && FK02.FK02_Search_Hin(bd.HIN_CD, false) == 0) bd.KAZEI_CD = Strings.Trim(FK02.gusrFK02_Hin.KAZEI_SIRCD);
                int kIdx = FK07.FK07_GetKazeiIdx(ref m_KazeiSir, bd.KAZEI_CD);
                if (kIdx >= 0) bd.KAZEI_RM = m_KazeiSir[kIdx].KAZEI_RM;
                bd.ZEIRIT = MDL_FK14.FK14_GetZeirit(ref m_KazeiAll, bd.KAZEI_CD, m_KjnDate.TaxKjnYmd);
                AutoCalc_LineZei(bd.KIN, m_Target.TAX_PROC_FL, PO_SirData.TAX_HSU_FL, bd.ZEIRIT, ref bd.ZEIOFF, ref bd.ZEI);
                AddToTotalByZeirit(bd.DENKU_CD, bd.KAZEI_CD, bd.KAZEI_RM, bd.ZEIRIT, bd.KIN, bd.ZEIOFF, bd.ZEI);
                // Each line built here is marked fully received and is to be added.
                bd.NYUUKA_FL = FKDef.genmNyuukaFl.All;
                bd.KousinSiji = CLS_D31_Sir.enmKouSiji.Add;
                PO_SirData.Bd.Add(bd);
            }
            // Returns 15 when no line was left.
            if (PO_SirData.Bd.Count == 0) return 15;
            CalcDenpyoZei(false);
            return 0;
        }
#endregion

#region "明細と合計"
        private void ShowEditor(int PI_Row, int PI_Col, bool PI_EditorFocus = true, bool PI_AutoSansyo = false)
        {
            // A row outside the grid is ignored.
            if (PI_Row < 0 || PI_Row >= spd1_Main.RowCount) return;
            spd1_Main.SetActiveCell(PI_Row, PI_Col);
            if (PI_EditorFocus) spd1.Focus();
        }

        private void HideEditor(bool PI_SpdFocus = true)
        {
            if (PI_SpdFocus) spd1.Focus();
        }

        // A new line at PI_RowPos: its fields as SetSpdInfo gives them, the default 伝区.
        private void SpdAddNewRow(int PI_RowPos, string PI_Border)
        {
            var sh = spd1_Main;
            SpdComm2.AddNewRow(ref m_SpdInfo, ref sh, PI_RowPos);
            spd1_Main = sh;
            // A blank line gets the 伝区 of the slip's cash or credit flag, with the same choice
            // that MakeSirDataFromHtu makes.
            string denku = m_Target.GENKAKE_FL == FKDef.genmGenKakeFl.Cash ? "120" : (m_Target.GENKAKE_FL == FKDef.genmGenKakeFl.Mae ? "130" : "110");
            SetStr(PI_RowPos, F_DENKU, denku);
            ShowDenkuRm(PI_RowPos);
            SpdSetCellState_OneLine(PI_RowPos);
        }

        private void SpdReNumber()
        {
            int n = 0;
            // Steps through the grid one line at a time, DanSuu rows per line, numbering the lines
            // from 1.
            for (int top = 0; top < spd1_Main.RowCount; top += m_SpdInfo.DanSuu)
            {
                n++;
                SetStr(top, F_LINE, n.ToString());
            }
        }

        // What a line takes: the product code, quantity, price, amount, remarks and marks (not the
        // read-only fields the product fills in).
        private void SpdSetCellState_OneLine(int PI_FirstRow)
        {
            var sh = spd1_Main;
            foreach (int f in new[] { F_DEL, F_HIN, F_HINNM, F_KIKAKU, F_SUR, F_TANI, F_MEI_END, F_TANKA, F_KIN, F_BIKOU, F_BIKOU2, F_CHECK })
            {
                // Only these fields are unlocked and shown white; the other fields keep the state
                // that AddNewRow gives them.
                spd1_Main.Cells[Row(PI_FirstRow, f), Col(f)].Locked = false;
                SpdComm.SetCellState_Editable(ref sh, Row(PI_FirstRow, f), Col(f), true);
                spd1_Main.Cells[Row(PI_FirstRow, f), Col(f)].BackColor = Color.White;
            }
            spd1_Main = sh;
        }

        // On the 伝区 of a line that can be changed: the list of the kinds of the slip's 現掛 (as D11's
        // ChangeVisible_cboDenkuList shows them) over the cell, on the line's kind.
        private void spd1_EnterCell(object sender, EnterCellEventArgs e)
        {
            int fld = -1, top = 0;
            ShowSetumei(spd1.Name, e.Row, e.Column);
            SpdComm2.GetSpdFldIdx(ref m_SpdInfo, e.Row, e.Column, ref fld, ref top);
            // Only the 伝区 display field opens the list, and never on a read-only grid.
            if (fld != F_DENKU_RM || spd1_Main.OperationMode == OperationMode.ReadOnly) return;
            for (int i = 0; i < m_DenkuSir.Length; i++)
            {
                // A kind is offered when it belongs to no cash or credit flag, or to the slip's
                // current one.
                cboEditor_Denku.Items[i].Visible = (m_DenkuSir[i].GENKAKE_FL == FKDef.genmGenKakeFl.None || m_DenkuSir[i].GENKAKE_FL == m_Target.GENKAKE_FL);
            }
            // m_DenkuTop is set to -1 while the selection is set, so the SelectedIndexChanged that
            // setting it raises does not write back into the line.
            m_DenkuTop = -1;
            cboEditor_Denku.SelectedIndex = FK07.FK07_GetDenkuIdx(ref m_DenkuSir, Str(top, F_DENKU));
            m_DenkuTop = top;
            // The list is laid exactly over the cell that was entered.
            cboEditor_Denku.Bounds = spd1.GetCellRectangle(0, 0, e.Row, e.Column);
            cboEditor_Denku.BringToFront();
            cboEditor_Denku.Show();
            cboEditor_Denku.Focus();
        }

        // The line whose 伝区 the list shows (-1: none).
        private int m_DenkuTop = -1;

        // A kind chosen: the line's 伝区, its 数量 and 単価 signed as the kind has them (as a product's
        // input does), and the amount.
        private void cboEditor_Denku_SelectedIndexChanged(object sender, EventArgs e)
        {
            int i = cboEditor_Denku.SelectedIndex;
            // Ignored while no line is targeted or nothing is selected.
            if (m_DenkuTop < 0 || i < 0) return;
            SetStr(m_DenkuTop, F_DENKU, m_DenkuSir[i].DENKU_CD);
            ShowDenkuRm(m_DenkuTop);
            SignByDenku(m_DenkuTop, true);
            // The amount and tax are recomputed only for a line that has a product code.
            if (Str(m_DenkuTop, F_HIN) != "") SpdInput_On_Sur(m_DenkuTop, true);
        }

        // The line's 数量 and 単価 minus where its 伝区 has them minus (返品, 値引), and with PI_Plus
        // plus where it has them plus.
        private void SignByDenku(int PI_Top, bool PI_Plus)
        {
            int d = FK07.FK07_GetDenkuIdx(ref m_DenkuSir, Str(PI_Top, F_DENKU));
            if (d < 0) return;
            // Each pair is a field and the sign that the kind gives it: -1, 0 or +1.
            foreach (var f in new[] { new[] { F_SUR, m_DenkuSir[d].SUR_FUGO }, new[] { F_TANKA, m_DenkuSir[d].TANKA_FUGO } })
            {
                // With sign -1, a quantity of 5 becomes -5. With sign +1 and PI_Plus, -5 becomes
                // 5. Sign 0 leaves the value as it is, and without PI_Plus only minus signs are
                // applied.
                if (f[1] < 0 || (PI_Plus && f[1] > 0)) SetDec(PI_Top, f[0], Math.Abs(Dec(PI_Top, f[0])) * f[1]);
            }
        }

        private void spd1_LeaveCell(object sender, LeaveCellEventArgs e)
        {
            int fld = -1, top = 0;
            // The list is hidden whenever a cell is left, so it never stays over another cell.
            cboEditor_Denku.Visible = false;
            SpdComm2.GetSpdFldIdx(ref m_SpdInfo, e.Row, e.Column, ref fld, ref top);
            // Lines react to input only in the modes that edit a slip.
            if (m_Mode != MyMode.Add_2 && m_Mode != MyMode.Edit_2 && m_Mode != MyMode.DoujiSir && m_Mode != MyMode.DoujiHtuSir && m_Mode != MyMode.QuickEditWithAutoUnload) return;
            switch (fld)
            {
                case F_HIN:
                    string cd = Str(top, F_HIN);
                    // The Tag holds the last code that was looked up. Leaving the cell with the
                    // same code does nothing, so values the user typed are not overwritten.
                    string was = Convert.ToString(Fld(top, F_HIN).Tag ?? "");
                    if (cd == was) return;
                    Fld(top, F_HIN).Tag = cd;
                    // A cleared code only resets the Tag; the rest of the line stays as it was.
                    if (cd == "") return;
                    // A code that is found is replaced by the master's form of the code and fills
                    // the line. A code that is not found is left as typed.
                    if (FK02.FK02_Search_Hin(cd, false) == 0)
                    {
                        SetStr(top, F_HIN, Strings.Trim(FK02.gusrFK02_Hin.HIN_CD));
                        Fld(top, F_HIN).Tag = Strings.Trim(FK02.gusrFK02_Hin.HIN_CD);
                        SpdInput_On_HinCd_Input(top, FK02.gusrFK02_Hin, true);
                    }
                    break;
                case F_SUR:
                case F_TANKA:
                    // Only a kind's minus sign is applied here, so a quantity typed as negative
                    // stays negative. The amount then follows.
                    SignByDenku(top, false);
                    SpdInput_On_Sur(top, true);
                    break;
                case F_KIN:
                    SpdInput_On_Kin(top, true);
                    break;
                case F_MEI_END:
                    SpdInput_On_MeiEndYmd(top);
                    break;
            }
        }

        // 数量・単価 → 金額と行の消費税
        private void SpdInput_On_Sur(int PI_FirstRow, bool PI_RefreshTotal)
        {
            // The amount is quantity times price, rounded to whole units by the supplier's
            // KNG_HSU_FL; 3 × 33.5 gives 100 or 101.
            decimal kin = Conversions.ToDecimal(Com07.COM07_RoundDecimal(Dec(PI_FirstRow, F_SUR) * Dec(PI_FirstRow, F_TANKA), 0, (Com07.Com07_RoundKbn)m_Sirsk.KNG_HSU_FL, true));
            SetDec(PI_FirstRow, F_KIN, kin);
            SpdInput_On_Kin(PI_FirstRow, PI_RefreshTotal);
        }

        // 金額 → 行の消費税
        private void SpdInput_On_Kin(int PI_FirstRow, bool PI_RefreshTotal)
        {
            decimal zeioff = 0, zei = 0;
            // The rate is stored in the hidden field so that RefreshTotal and the totals use the
            // same rate as the line's tax.
            int zeirit = MDL_FK14.FK14_GetZeirit(ref m_KazeiAll, Str(PI_FirstRow, F_KAZEI), m_KjnDate.TaxKjnYmd);
            SetDec(PI_FirstRow, F_ZEIRIT, zeirit);
            AutoCalc_LineZei(Dec(PI_FirstRow, F_KIN), m_Target.TAX_PROC_FL, m_Sirsk.TAX_HSU_FL, zeirit, ref zeioff, ref zei);
            SetDec(PI_FirstRow, F_ZEIOFF, zeioff);
            SetDec(PI_FirstRow, F_ZEI, zei);
            if (PI_RefreshTotal) RefreshTotal(PI_FirstRow);
        }

        // 明細終了日 → 明細期間
        private void SpdInput_On_MeiEndYmd(int PI_FirstRow)
        {
            SetStr(PI_FirstRow, F_KIKAN, GetKikanName(txtStartYmd.Text, Str(PI_FirstRow, F_MEI_END)));
        }

        // The totals of the lines (amount, tax by rate) on the header.
        private void RefreshTotal(int PI_FirstRow)
        {
            // The totals are rebuilt from nothing on every call. The row argument is not used.
            m_TotalByZeirit.Clear();
            m_BdTotal = default(typBdTotal);
            for (int top = 0; top < spd1_Main.RowCount; top += m_SpdInfo.DanSuu)
            {
                // Lines without a product code, and lines marked for deletion, are left out of the
                // totals.
                if (Str(top, F_HIN) == "") continue;
                var sh = spd1_Main;
                if (SpdComm.GetCellValue_Boolean(ref sh, Row(top, F_DEL), Col(F_DEL))) continue;
                m_BdTotal.LineCnt++;
                m_BdTotal.KIN += Dec(top, F_KIN);
                AddToTotalByZeirit(Str(top, F_DENKU), Str(top, F_KAZEI), Str(top, F_KAZEI_RM), (int)Dec(top, F_ZEIRIT), Dec(top, F_KIN), Dec(top, F_ZEIOFF), Dec(top, F_ZEI));
            }
            CalcDenpyoZei(false);
            decimal zei = 0;
            // The slip tax shown is the sum of the rounded per-rate slip taxes.
            foreach (var t in m_TotalByZeirit) zei += t.IKKATUZEI;
            m_BdTotal.ZEI = zei;
            SetNumericLabelText(lblKinSum, m_BdTotal.KIN);
            txtZeiSum.Value = zei;
        }

        private void AutoCalc_LineZei(decimal PI_Kin, FKDef.genmTaxProcFl PI_TaxProcFl, FKDef.genmTaxHsuFl PI_TaxHsuFl, int PI_Zeirit, ref decimal PO_Zeioff, ref decimal PO_Zei)
        {
            // Both outputs start at 0 so that every branch leaves defined values.
            PO_Zei = 0;
            PO_Zeioff = 0;
            switch (PI_TaxProcFl)
            {
                case FKDef.genmTaxProcFl.DenUti:
                    Com07.COM07_CalcZeiOff(PI_Kin, PI_Zeirit, Com07.Com07_Zeikbn.Uti, (Com07.Com07_RoundKbn)PI_TaxHsuFl, ref PO_Zeioff, ref PO_Zei);
                    break;
                case FKDef.genmTaxProcFl.SeiqSoto:
                case FKDef.genmTaxProcFl.DenSoto:
                case FKDef.genmTaxProcFl.DenMeisaiSoto:
                    Com07.COM07_CalcZeiOff(PI_Kin, PI_Zeirit, Com07.Com07_Zeikbn.Soto, (Com07.Com07_RoundKbn)PI_TaxHsuFl, ref PO_Zeioff, ref PO_Zei);
                    break;
                default:
                    // With any other tax handling, the whole amount counts as tax-excluded and no
                    // tax is added.
                    PO_Zeioff = PI_Kin;
                    break;
            }
        }

        // 税区分・税率ごとの集計に 1 行を足す
        private void AddToTotalByZeirit(string PI_DenkuCd, string PI_KazeiCd, string PI_KazeiRm, int PI_Zeirit, decimal PI_Kin, decimal PI_Zeioff, decimal PI_Zei)
        {
            int idx = m_TotalByZeirit.FindIndex(t => t.ZEIRIT == PI_Zeirit && t.KAZEI_CD == PI_KazeiCd);
            if (idx < 0)
            {
                m_TotalByZeirit.Add(new typTotalByZeirit { KAZEI_CD = PI_KazeiCd, KAZEI_RM = PI_KazeiRm, ZEIRIT = PI_Zeirit, KIN = PI_Kin, ZEIOFF = PI_Zeioff, ZEI = PI_Zei });
                return;
            }
            // The list holds structs and its indexer returns a copy, so the row is changed on a
            // copy and then written back.
            var r = m_TotalByZeirit[idx];
            r.KIN += PI_Kin;
            r.ZEIOFF += PI_Zeioff;
            r.ZEI += PI_Zei;
            m_TotalByZeirit[idx] = r;
        }

        // 税率別の伝票消費税（伝票単位: 集計額から、明細単位: 行の税の合計）
        private void CalcDenpyoZei(bool PI_HasuuOnly)
        {
            for (int i = 0; i < m_TotalByZeirit.Count; i++)
            {
                var r = m_TotalByZeirit[i];
                decimal zei;
                // DenUti takes the tax out of the included amount: 1100 at 10 gives 100.
                // DenMeisaiSoto adds up the lines' own tax. Any other flag adds tax on top: 1234
                // at 10 gives 123.4. PI_HasuuOnly only rounds the value already there.
                if (PI_HasuuOnly) zei = r.IKKATUZEI;
                else if (m_Target.TAX_PROC_FL == FKDef.genmTaxProcFl.DenUti) zei = r.KIN * r.ZEIRIT / (100 + r.ZEIRIT);
                else if (m_Target.TAX_PROC_FL == FKDef.genmTaxProcFl.DenMeisaiSoto) zei = r.ZEI;
                else zei = r.KIN * r.ZEIRIT / 100;
                // Every result is rounded to whole units by the supplier's TAX_HSU_FL, so 123.4
                // becomes 123 or 124 depending on that flag.
                r.IKKATUZEI = Conversions.ToDecimal(Com07.COM07_RoundDecimal(zei, 0, (Com07.Com07_RoundKbn)m_Sirsk.TAX_HSU_FL, false));
                m_TotalByZeirit[i] = r;
            }
        }
#endregion
    }
}
