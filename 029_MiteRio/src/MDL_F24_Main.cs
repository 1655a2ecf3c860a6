/*
 * Starts the F24 program as one instance per install folder and runs its main form. MDL_F24_001
 * then builds the sales journal lines in g_UriSiwake. MakeSiwake_Uri drives that build: it empties
 * the work table WF24_SIWAKE_URI, inserts the 黒 rows, and adds 赤 rows for vouchers changed or
 * deleted after transfer when the 赤黒 setting applies. It then sets amounts and tax with one SQL
 * UPDATE per tax rule, and reads the work table once for 黒 and once for 赤, grouped as
 * g_nUriTenkiKbn selects. The screen must set the condition fields before calling it; the call
 * itself resets g_UriSiwake, the progress steps and m_nDjnDenNo.
 */
using System;
using System.Data;
using System.Threading;
using System.Windows.Forms;

namespace MiteRio
{
    /// <summary>
    /// F24 会計大臣連携設定：起動処理
    /// </summary>
    internal static class MDL_F24_Main
    {
        /// <summary>
        /// Used both as the caption of every message box Main shows and as the title passed to
        /// MessageBox in the finally block.
        /// </summary>
        public const string C_MSGBOX_TITLE = "会計大臣連携設定";
        /// <summary>
        /// Feeds two places: the mutex name ("FkHb_F24.exe" after the folder) and FK01.gstrPgID.
        /// </summary>
        public const string C_PG_ID = "F24";
        //１重起動制御用のMutex
        private static Mutex m_mutex;

        /// <summary>
        /// Windows Forms needs the UI thread in a single-threaded apartment, so Main carries this
        /// attribute.
        /// </summary>
        [STAThread]
        public static void Main(string[] args)
        {
            // Shared by all exit paths: FK01_Initialize can fill it through ref, the catch fills
            // it, and the finally shows it whenever it is not empty.
            string wstrMsg = "";
            // Set only after WaitOne succeeds, so the finally calls ReleaseMutex only when this
            // process owns the mutex; releasing an unowned mutex throws ApplicationException.
            bool wbolMutex = false;
            try
            {
                //二重起動ならエラーメッセージを表示し、起動しない。
                string wstrMutexNm = (AppDomain.CurrentDomain.BaseDirectory + "FkHb_" + C_PG_ID + ".exe").Replace("\\", "");
                // Windows treats a backslash in a mutex name as a namespace separator, so all
                // backslashes are stripped; a base folder of C:\App\ gives the name
                // "C:AppFkHb_F24.exe", and copies run from different folders get different names.
                m_mutex = new Mutex(false, wstrMutexNm);
                // A zero timeout only tests the mutex and does not wait; false means another
                // process already holds this name, so the second start shows a message and exits.
                if (!m_mutex.WaitOne(0, false))
                {
                    MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    return;
                }
                wbolMutex = true;

                // These two calls must come before any window is created;
                // SetCompatibleTextRenderingDefault throws once a window exists.
                Application.EnableVisualStyles();
                Application.SetCompatibleTextRenderingDefault(false);

                // Assigned before FK01_Initialize so the program id is already in place while
                // initialization runs.
                FK01.gstrPgID = C_PG_ID;
                // A nonzero result ends start-up; any text the initializer put in wstrMsg is shown
                // by the finally block.
                if (FK01.FK01_Initialize(true, ref wstrMsg) != 0)
                    return;

                //開始のログを書込む
                FK01.FK01_WriteOpeLog("起動", "");
                // Run blocks until the form closes, so FK01_Finalize runs only after a normal
                // close and is skipped if an exception escapes.
                Application.Run(new FRM_F24_001());

                //終了処理
                FK01.FK01_Finalize();
            }
            catch (Exception ex)
            {
                // A StackTrace built here has Main as frame 0, so the appended text is this
                // method's signature.
                wstrMsg = ex.Message + "\r\n" + "\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ToString();
            }
            finally
            {
                // Runs on every exit, including the early return after a failed FK01_Initialize,
                // so its message is not lost.
                if (wstrMsg != "")
                    MessageBox.Show(wstrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                // ReleaseMutex must run on the thread that acquired the mutex, which is this same
                // thread here.
                if (wbolMutex)
                    m_mutex.ReleaseMutex();
            }
        }
    }

    /// <summary>
    /// 大臣仕訳データ（売上）：条件、作成した仕訳、その作成処理
    /// </summary>
    internal static partial class MDL_F24_001
    {
        //大臣の消費税区分の空白
        private const string C_ZEIKBN_BLANK = " ";

        /// <summary>大臣の税処理（外税＝抜き、内税＝込み）</summary>
        public enum genmDjnZeiFl
        {
            /// <summary>
            /// GetKasiZeiFl chooses between these two values for the credit side.
            /// </summary>
            Nuki = 0,
            Komi = 1
        }

        /// <summary>大臣の手形種別（売上では手形なし）</summary>
        public enum genmDjnTegSyubetu
        {
            /// <summary>
            /// The only value, so TEG_SYUBETU can only ever hold None.
            /// </summary>
            None = 0
        }

        /// <summary>仕訳をまとめる単位のキー</summary>
        public struct typGrpKey
        {
            /// <summary>
            /// A plain struct, so two keys with equal field values compare equal under the default
            /// value-type Equals.
            /// </summary>
            public int DATA_NO;
            public int DEN_NO;
            public string DEN_YMD;
            public string TEKI_NM1;
            public string TEKI_NM2;
            public string TORISK_CD;
            public FKDef.genmTaxProcFl TAX_PROC_FL;
            public string TORISK_DAIJIN_HJO;
            public string BUKA_DAIJIN_BMN;
        }

        /// <summary>大臣の仕訳一行（借方・貸方）</summary>
        public struct gtypSiwakeRec
        {
            /// <summary>
            /// Each record is one 大臣 line: KARI_* fields are the debit side and KASI_* the credit
            /// side; GyakuSiwake swaps only the amounts, taxes, ZEIKBN and ZEI_FL between the
            /// sides, not the KMK, HJO or BMN codes.
            /// </summary>
            public int DATA_NO;
            public string DENPYO_YMD;
            public int DENPYO_NO;
            public string KARI_KMK;
            public string KARI_HJO;
            public string KARI_BMN;
            public string KARI_ZEI_KMK;
            public string KARI_ZEI_HJO;
            public string KARI_ZEIKBN;
            /// <summary>
            /// UpdateWkData_Uri fills the work-table columns behind these amount and tax fields,
            /// one rule per tax processing kind.
            /// </summary>
            public decimal KARI_GAK;
            public decimal KARI_ZEI;
            public genmDjnZeiFl KARI_ZEI_FL;
            public string KASI_KMK;
            public string KASI_HJO;
            public string KASI_BMN;
            public string KASI_ZEI_KMK;
            public string KASI_ZEI_HJO;
            public string KASI_ZEIKBN;
            public decimal KASI_GAK;
            public decimal KASI_ZEI;
            public genmDjnZeiFl KASI_ZEI_FL;
            public string TEKIYOU;
            public int FUSEN;
            public string DENSI_BUNSYO;
            public string TEG_NO;
            public genmDjnTegSyubetu TEG_SYUBETU;
            public string TEG_YMD;
            public string TORISK_NM;
            public string BANK_NM;
            public bool GyakuSiwakeFlg;
        }

        //---- 画面で指定された条件 ----
        public static genmOutKbn g_nOutKbn;
        /// <summary>
        /// Date range of the conditions, held as strings; both start empty until the screen sets
        /// them.
        /// </summary>
        public static string g_sDenYmdFr = "";
        public static string g_sDenYmdTo = "";
        public static genmSyutuKjn g_nSyutuKjn;
        /// <summary>
        /// Starts at Denpyo, which is also the branch ReadWkData_Uri takes for any value it does
        /// not list.
        /// </summary>
        public static genmTenkiKbn g_nUriTenkiKbn = genmTenkiKbn.Denpyo;
        public static genmTekiyou g_nUriTekiyou;

        //---- 作成した仕訳 ----
        public static gtypSiwakeRec[] g_UriSiwake = new gtypSiwakeRec[0];

        /// <summary>
        /// Step 0 (max 300) advances by 100 after the 黒 insert and by 100 twice inside
        /// MakeWkData_Uri_Aka, so it reaches 300 only when the 赤 pass runs; step 1 (max 200) is for
        /// reading the work table.
        /// </summary>
        private static typStepInfo m_Step_MakeWk;
        private static typStepInfo m_Step_ReadWk;
        //大臣の伝票番号（仕訳の作成ごとに 1 から）
        private static int m_nDjnDenNo;

        /// <summary>
        /// 大臣仕訳（売上）を作成する：ワーク作成（黒、赤黒転記ありなら赤）、転記方法ごとの読込。
        /// </summary>
        /// <returns>0：正常、15：対象データなし、-100：中止、-255：エラー</returns>
        internal static int MakeSiwake_Uri(FRM_COM09_001 PI_frmSyori, ref string PO_ErrMsg)
        {
            // Shared work-table row counter for RunSql; its value is not checked.
            int nRet;
            int nRows = 0;
            PO_ErrMsg = "";
            // Emptied first, so after an early error return the array holds nothing from an
            // earlier run.
            g_UriSiwake = new gtypSiwakeRec[0];
            // Restarts 大臣 voucher numbering at 0 for every build.
            m_nDjnDenNo = 0;
            m_Step_MakeWk = new typStepInfo { StepNo = 0, PbrVal = 0, PbrMax = 300 };
            m_Step_ReadWk = new typStepInfo { StepNo = 1, PbrVal = 0, PbrMax = 200 };

            // The work table is cleared before every build, so rows from the previous run never
            // mix in; a failed delete stops everything with -255.
            if (FK01.gcnnMain.RunSql("DELETE FROM WF24_SIWAKE_URI", ref nRows) != Com01Def.Com01Err.Ok)
            {
                PO_ErrMsg = "大臣仕訳ワーク(売上)の削除に失敗しました。";
                return -255;
            }
            // Any nonzero result from the 黒 insert, including 15, is returned as is, and nothing
            // after this point runs.
            nRet = Insert_WF24_SIWAKE_URI_Kuro(ref PO_ErrMsg);
            if (nRet != 0)
                return nRet;
            m_Step_MakeWk.PbrVal += 100;
            PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax);

            // The 赤 pass needs both conditions: output kind genmOutKbn.Mi on the screen, and the
            // company's 赤黒 transfer setting set to Ari.
            bool isAkakuro = g_nOutKbn == genmOutKbn.Mi && FK01.gunyAKAKUROTENKI_KBN == FKDef.genmAkakuroTenkiKbn.Ari;
            if (isAkakuro)
            {
                // Must run before UpdateWkData_Uri: that UPDATE touches every work row matching
                // each rule, so 赤 rows inserted here get their amounts and tax set as well.
                nRet = MakeWkData_Uri_Aka(PI_frmSyori, ref PO_ErrMsg);
                if (nRet != 0)
                    return nRet;
            }

            // Rewrites the amount and tax columns of all work rows at once, for 黒 and 赤 alike.
            nRet = UpdateWkData_Uri(ref PO_ErrMsg);
            if (nRet != 0)
                return nRet;

            // 15 (nothing to read) is not an error here, because the 赤 pass may still produce
            // lines.
            nRet = ReadWkData_Uri(PI_frmSyori, false, ref PO_ErrMsg);
            if (nRet != 0 && nRet != 15)
                return nRet;
            // Result combination: 15 is returned only if both passes return 15; for example 黒
            // gives 15 and 赤 gives 0, so the build returns 0.
            if (isAkakuro)
            {
                int nRetAka = ReadWkData_Uri(PI_frmSyori, true, ref PO_ErrMsg);
                if (nRetAka != 0 && nRetAka != 15)
                    return nRetAka;
                if (nRetAka == 0)
                    nRet = 0;
            }
            return nRet;
        }

        /// <summary>
        /// 仕訳ワークの借方・貸方の金額と消費税を税処理ごとに設定する（請求外税は消費税の算出が行単位か否かで分ける）。
        /// </summary>
        private static int UpdateWkData_Uri(ref string PO_ErrMsg)
        {
            // True when the company computes consumption tax per line; this changes the two 請求外税
            // rules below.
            bool isGyou = FK01.gunyZEI_SANSYUTU == FKDef.genmZeiSansyutu.Gyou;
            // Each entry is { tax processing kind, 税伝 flag, KARI_GAK expression, KARI_ZEI
            // expression, KASI_GAK expression, KASI_ZEI expression }. For example, DenSoto on a
            // normal line with ZEIOFF 1000 and ZEI 100 gives KARI_GAK 1100, KARI_ZEI 0, KASI_GAK
            // 1100, KASI_ZEI 100. Without per-line tax, a SeiqSoto normal line carries only ZEIOFF
            // and no tax, and the SeiqSoto tax line carries IKKATUZEI on every column but
            // KARI_ZEI.
            object[][] rules = {
                new object[] { FKDef.genmTaxProcFl.DenSoto, FKDef.genmZeidenFl.NrmLine, "(ZEIOFF + ZEI)", "0", "(ZEIOFF + ZEI)", "ZEI" },
                new object[] { FKDef.genmTaxProcFl.DenMeisaiSoto, FKDef.genmZeidenFl.NrmLine, "(ZEIOFF + ZEI)", "0", "(ZEIOFF + ZEI)", "ZEI" },
                new object[] { FKDef.genmTaxProcFl.DenUti, FKDef.genmZeidenFl.NrmLine, "(ZEIOFF + ZEI)", "0", "(ZEIOFF + ZEI)", "ZEI" },
                isGyou ? new object[] { FKDef.genmTaxProcFl.SeiqSoto, FKDef.genmZeidenFl.NrmLine, "(ZEIOFF + ZEI)", "0", "(ZEIOFF + ZEI)", "ZEI" }
                       : new object[] { FKDef.genmTaxProcFl.SeiqSoto, FKDef.genmZeidenFl.NrmLine, "ZEIOFF", "0", "ZEIOFF", "0" },
                isGyou ? new object[] { FKDef.genmTaxProcFl.SeiqSoto, FKDef.genmZeidenFl.ZeiLine, "ZEI", "0", "ZEI", "ZEI" }
                       : new object[] { FKDef.genmTaxProcFl.SeiqSoto, FKDef.genmZeidenFl.ZeiLine, "IKKATUZEI", "0", "IKKATUZEI", "IKKATUZEI" },
                new object[] { FKDef.genmTaxProcFl.Nasi, FKDef.genmZeidenFl.NrmLine, "ZEIOFF", "0", "ZEIOFF", "0" },
            };
            // One UPDATE per entry, in table order. A work row whose pair matches no entry is left
            // untouched by this method.
            foreach (object[] r in rules)
            {
                int nRows = 0;
                // The column expressions come only from the fixed table above and are spliced into
                // the SQL; the two filter values travel as parameters @p0 and @p1.
                string sSQL = "UPDATE WF24_SIWAKE_URI SET KARI_GAK = " + r[2] + ", KARI_ZEI = " + r[3] + ", KASI_GAK = " + r[4] + ", KASI_ZEI = " + r[5] +
                              " WHERE TAX_PROC_FL = @p0 AND ZEIDEN_FL = @p1";
                // The first failing UPDATE ends the loop with -255; updates that already ran are
                // not undone here.
                if (FK01.gcnnMain.RunSql(sSQL, ref nRows, (int)r[0], (int)r[1]) != Com01Def.Com01Err.Ok)
                {
                    PO_ErrMsg = "大臣仕訳ワーク(売上)の更新に失敗しました。";
                    return -255;
                }
            }
            return 0;
        }

        /// <summary>転記方法（g_nUriTenkiKbn）ごとに仕訳ワークを読み込む</summary>
        private static int ReadWkData_Uri(FRM_COM09_001 PI_frmSyori, bool PI_IsAkaTenki, ref string PO_ErrMsg)
        {
            // Chooses the read routine by transfer method; PI_IsAkaTenki tells it whether it reads
            // the 黒 or the 赤 rows.
            switch (g_nUriTenkiKbn)
            {
                case genmTenkiKbn.DayGrp:
                    return ReadWkData_Uri_2_DayGrp(ref PI_frmSyori, PI_IsAkaTenki, ref PO_ErrMsg);
                case genmTenkiKbn.ToriskGrp:
                    return ReadWkData_Uri_3_ToriskGrp(ref PI_frmSyori, PI_IsAkaTenki, ref PO_ErrMsg);
                case genmTenkiKbn.Gokei:
                    return ReadWkData_Uri_4_Gokei(ref PI_frmSyori, PI_IsAkaTenki, ref PO_ErrMsg);
                default:
                    return ReadWkData_Uri_1_Denpyo(ref PI_frmSyori, PI_IsAkaTenki, ref PO_ErrMsg);
            }
        }

        /// <summary>
        /// 転記済みの後で修正・削除された売上の赤仕訳をワークに追加する（売上履歴 DR11/DR12 から）
        /// </summary>
        private static int MakeWkData_Uri_Aka(FRM_COM09_001 PI_frmSyori, ref string PO_ErrMsg)
        {
            // A fresh DataSet per query, so rows from the first query do not carry into the
            // second.
            DataSet ds = new DataSet();
            //修正されたデータ：ワークの黒のうち、転記済みの後に修正されたもの（TENSO_FL 変更）
            Com01Def.Com01Err lErr = FK01.gcnnMain.ExecuteAdapter(
                "SELECT DISTINCT SW.DATA_NO FROM WF24_SIWAKE_URI AS SW WHERE SW.TENSO_FL = @p0 AND SW.DATA_KBN = @p1",
                ref ds, "", (int)FKDef.genmTensoFl.Henko, (int)enmDataKbn.Tenki);
            // Inv is not an error here; it falls through to the loop like an empty result.
            if (lErr != Com01Def.Com01Err.Ok && lErr != Com01Def.Com01Err.Inv)
            {
                PO_ErrMsg = "大臣仕訳ワーク(売上)の読み込みに失敗しました。";
                return -255;
            }
            foreach (DataRow dr in ds.Tables[0].Rows)
            {
                // SeekLastLog returns null on a read error (stop with -255), an empty string when
                // the voucher has no version that is both transferred and posted (skip it), or
                // otherwise that version's timestamp, which the 赤 insert uses.
                string sMntYmd = SeekLastLog(Convert.ToInt32(dr["DATA_NO"]), ref PO_ErrMsg);
                if (sMntYmd == null)
                    return -255;
                if (sMntYmd == "")
                    continue;
                if (Insert_WF24_SIWAKE_URI_Aka(Convert.ToInt32(dr["DATA_NO"]), sMntYmd, enmDataKbn.Rireki_NotDel, ref PO_ErrMsg) != 0)
                    return -255;
                // DoEvents lets a click on the cancel button be processed between vouchers; the
                // flag is checked after each one and ends the build with -100.
                Application.DoEvents();
                if (PI_frmSyori.CancelClicked)
                {
                    PO_ErrMsg = "処理を中止しました。";
                    return -100;
                }
            }
            // Second 100 of step 0 (200 of 300 after the 黒 insert).
            m_Step_MakeWk.PbrVal += 100;
            PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax);

            //削除されたデータ：売上履歴の削除行のうち、転記済みの後に削除されたもの（TENSO_FL 変更）
            ds = new DataSet();
            // Deleted vouchers are no longer in the work table, so they are found in the history
            // header's delete rows instead; only rows with TENSO_FL Henko for the current company
            // qualify.
            lErr = FK01.gcnnMain.ExecuteAdapter(
                "SELECT UHL.DATA_NO, UHL.MNT_YMD FROM DR11_URI_HD_LOG AS UHL WHERE UHL.LOG_FL = @p0 AND UHL.TENSO_FL = @p1 AND UHL.KAISYA_CD = @p2",
                ref ds, "", (int)FKDef.genmLogKbn.Delete, (int)FKDef.genmTensoFl.Henko, FK01.gstrKaiCd);
            if (lErr != Com01Def.Com01Err.Ok && lErr != Com01Def.Com01Err.Inv)
            {
                PO_ErrMsg = "売上履歴データヘッダの読み込みに失敗しました。";
                return -255;
            }
            foreach (DataRow dr in ds.Tables[0].Rows)
            {
                string sMntYmd = SeekLastLog(Convert.ToInt32(dr["DATA_NO"]), ref PO_ErrMsg);
                if (sMntYmd == null)
                    return -255;
                if (sMntYmd == "")
                    continue;
                // Besides the last transferred version's timestamp, the delete row's own MNT_YMD
                // is passed, in the same millisecond text format.
                if (Insert_WF24_SIWAKE_URI_Aka(Convert.ToInt32(dr["DATA_NO"]), sMntYmd, enmDataKbn.Rireki_Del, ref PO_ErrMsg, Convert.ToDateTime(dr["MNT_YMD"]).ToString("yyyy-MM-dd HH:mm:ss.fff")) != 0)
                    return -255;
                Application.DoEvents();
                if (PI_frmSyori.CancelClicked)
                {
                    PO_ErrMsg = "処理を中止しました。";
                    return -100;
                }
            }
            // Third 100, bringing step 0 to its 300 maximum.
            m_Step_MakeWk.PbrVal += 100;
            PI_frmSyori.ShowProgress(m_Step_MakeWk.StepNo, m_Step_MakeWk.PbrVal, m_Step_MakeWk.PbrMax);
            return 0;
        }

        /// <summary>売上履歴ヘッダから、転記済み・計上済みの最新の修正日時を得る（なければ ""、エラーは null）</summary>
        private static string SeekLastLog(int PI_DataNo, ref string PO_ErrMsg)
        {
            // TOP 1 with ORDER BY MNT_YMD DESC picks the newest version that is both transferred
            // (TENSO_FL Sumi) and posted (KEIJO_FL Sumi).
            DataSet ds = new DataSet();
            Com01Def.Com01Err lErr = FK01.gcnnMain.ExecuteAdapter(
                "SELECT TOP 1 UHL.MNT_YMD FROM DR11_URI_HD_LOG AS UHL WHERE UHL.DATA_NO = @p0 AND UHL.TENSO_FL = @p1 AND UHL.KEIJO_FL = @p2 AND UHL.KAISYA_CD = @p3 ORDER BY UHL.MNT_YMD DESC",
                ref ds, "", PI_DataNo, (int)FKDef.genmTensoFl.Sumi, (int)FKDef.genmKeijoFl.Sumi, FK01.gstrKaiCd);
            // Inv (no such version) becomes the empty string that callers treat as "skip", which
            // keeps it apart from the null used for errors.
            if (lErr == Com01Def.Com01Err.Inv)
                return "";
            if (lErr != Com01Def.Com01Err.Ok)
            {
                PO_ErrMsg = "売上履歴データヘッダの読み込みに失敗しました。";
                return null;
            }
            // Ok is taken to mean at least one row; the "yyyy-MM-dd HH:mm:ss.fff" text keeps
            // milliseconds, so the value can be used to match the exact log row.
            return Convert.ToDateTime(ds.Tables[0].Rows[0]["MNT_YMD"]).ToString("yyyy-MM-dd HH:mm:ss.fff");
        }

        /// <summary>
        /// 貸方の税処理：伝票単位・取引先単位では内税（または請求外税の税行）が込み、それ以外は抜き。日単位・合計は込み。
        /// </summary>
        private static genmDjnZeiFl GetKasiZeiFl(genmTenkiKbn PI_TenkiKbn, FKDef.genmTaxProcFl PI_TaxProcFl, FKDef.genmZeidenFl PI_ZeidenFl, bool PI_IsGyakuSiwake)
        {
            // Cases: DayGrp or Gokei always give Komi. Under Denpyo or ToriskGrp, DenUti gives
            // Komi, SeiqSoto on a tax line gives Komi, and every other pair gives Nuki; for
            // example Denpyo with DenSoto gives Nuki.
            if (PI_TenkiKbn != genmTenkiKbn.Denpyo && PI_TenkiKbn != genmTenkiKbn.ToriskGrp)
                return genmDjnZeiFl.Komi;
            if (PI_TaxProcFl == FKDef.genmTaxProcFl.DenUti)
                return genmDjnZeiFl.Komi;
            if (PI_TaxProcFl == FKDef.genmTaxProcFl.SeiqSoto && PI_ZeidenFl == FKDef.genmZeidenFl.ZeiLine)
                return genmDjnZeiFl.Komi;
            return genmDjnZeiFl.Nuki;
        }

        /// <summary>
        /// 逆仕訳：金額・消費税の符号を反転し、借方と貸方の金額・消費税・税区分・税処理を入れ替える。
        /// </summary>
        private static void GyakuSiwake(ref gtypSiwakeRec P_SiwakeRec)
        {
            // Negate first, then swap. Example: KARI_GAK 1100, KASI_GAK 1100, KARI_ZEI 0, KASI_ZEI
            // 100 become -1100, -1100, 0, -100 after negation, and after the swap KARI_ZEI is -100
            // and KASI_ZEI is 0.
            decimal decTmp;
            P_SiwakeRec.KARI_GAK *= -1;
            P_SiwakeRec.KASI_GAK *= -1;
            P_SiwakeRec.KARI_ZEI *= -1;
            P_SiwakeRec.KASI_ZEI *= -1;

            decTmp = P_SiwakeRec.KARI_GAK;
            P_SiwakeRec.KARI_GAK = P_SiwakeRec.KASI_GAK;
            P_SiwakeRec.KASI_GAK = decTmp;

            decTmp = P_SiwakeRec.KARI_ZEI;
            P_SiwakeRec.KARI_ZEI = P_SiwakeRec.KASI_ZEI;
            P_SiwakeRec.KASI_ZEI = decTmp;

            // Tax kind and tax processing move with the amounts, so each side keeps the tax
            // attributes that belong to its figures.
            string strTmp = P_SiwakeRec.KARI_ZEIKBN;
            P_SiwakeRec.KARI_ZEIKBN = P_SiwakeRec.KASI_ZEIKBN;
            P_SiwakeRec.KASI_ZEIKBN = strTmp;

            genmDjnZeiFl flTmp = P_SiwakeRec.KARI_ZEI_FL;
            P_SiwakeRec.KARI_ZEI_FL = P_SiwakeRec.KASI_ZEI_FL;
            P_SiwakeRec.KASI_ZEI_FL = flTmp;
        }
    }
}
