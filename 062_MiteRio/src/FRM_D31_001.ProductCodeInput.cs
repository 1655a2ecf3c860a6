/*
 * When a product code is entered on a purchase-entry grid line, this fills that line from the
 * product record. It first clears the cells that depend on the product and copies in the name,
 * unit, tax and other product values. Then the slip code already on the line decides the purchase
 * category, the warehouse and where the unit price comes from. The quantity and price signs always
 * follow the slip type. Once the cells are written, it reruns the quantity handling, resets which
 * cells can be edited, adds a blank line if this was the last line, and refreshes totals when
 * asked to.
 */
using System;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using FarPoint.Win.Spread;
using FarPoint.Win.Spread.CellType;
using GrapeCity.Win.Editors;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace MiteRio
{
    public partial class FRM_D31_001 : FRM_COM01_001
    {
        /// <summary>
        /// Fills one entry-grid line from the product record after a code is typed. PI_FirstRow is
        /// the first sheet row of the line; each line spans m_SpdInfo.DanSuu sheet rows, and a
        /// field's cell is PI_FirstRow + Fld[n].Dan at column Fld[n].Retu. Pass PI_RefreshTotal =
        /// false when filling several lines in a row, then refresh totals once.
        /// </summary>
        private void SpdInput_On_HinCd_Input(int PI_FirstRow, FK02.gtypHin_Rec PI_HinStruct, bool PI_RefreshTotal = true)
        {
            // 品コード入力
            decimal wk_SirTnk = 0;
            // 仕入単価

            string PP_Context = "";
            // Any exception is shown as a message built from its text and this method's name, and
            // is not rethrown. Cells written before the failure keep their new values.
            try
            {
                // ------------------------------
                // 変数定義
                // ------------------------------
                string wk_Denku;
                // 伝区

                int wk_DenkuIdx;
                // 伝区配列インデックス

                decimal wk_SirSuu;
                // 仕入数量

                int wk_HinsyuKbn;
                // 品種区分

                string wk_KazeiSirCd;
                // 仕入税区分

                int wk_Zeirit;
                // 消費税率

                string wk_HinsyuCd;
                // 仕入品種コード

                int wk_HinsyuIdx;
                // 仕入品種配列インデックス

                int wk_KazeiIdx;
                // 仕入税区分配列インデックス

                string wk_Ymd;
                // 終了年月日

                FKDef.genmHinSyuBnr wk_HinSyuBnr;
                // 品種分類

                FarPoint.Win.Spread.SheetView wk_Spd = spd1_Main;
                // wk_Flg is passed by reference to every SetCellValue call. It is set back to
                // false before each call, so each write starts from false whatever the previous
                // call left in it.
                bool wk_Flg = false;

                // ------------------------------
                // 画面クリア
                // ------------------------------
                // 伝区
                wk_Denku = SpdComm.GetCellValue_String(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[31].Dan, m_SpdInfo.Fld[31].Retu);
                // The slip-type index is looked up from the slip code already on the line. Its
                // quantity and price sign factors are applied below, so a line changes sign with
                // its slip type.
                wk_DenkuIdx = FK07.FK07_GetDenkuIdx(ref m_DenkuSir, wk_Denku);

                // 仕入数量
                wk_SirSuu = SpdComm.GetCellValue_Decimal(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[9].Dan, m_SpdInfo.Fld[9].Retu);

                // 品種区分
                wk_HinsyuKbn = SpdComm.GetCellValue_Integer(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[30].Dan, m_SpdInfo.Fld[30].Retu);

                // 仕入税区分
                wk_KazeiSirCd = Strings.Trim(PI_HinStruct.KAZEI_SIRCD);

                // 消費税率
                wk_Zeirit = MDL_FK14.FK14_GetZeirit(ref m_KazeiAll, wk_KazeiSirCd, m_KjnDate.TaxKjnYmd);

                // 品名
                wk_Flg = false;
                // Product names are trimmed before they are stored, so trailing padding from the
                // record does not reach the grid.
                SpdComm.SetCellValue_String(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[5].Dan, m_SpdInfo.Fld[5].Retu, Strings.Trim(PI_HinStruct.HIN_NM), ref wk_Flg);

                // 品名２
                wk_Flg = false;
                SpdComm.SetCellValue_String(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[6].Dan, m_SpdInfo.Fld[6].Retu, Strings.Trim(PI_HinStruct.HIN_NM2), ref wk_Flg);

                // The warehouse cells are only touched when the warehouse option gunyUSE_SOUKO is
                // Ari. Otherwise they keep whatever the line already held.
                if (FK01.gunyUSE_SOUKO == FKDef.genmKyokaKbn.Ari)
                {
                    // 倉庫コード
                    wk_Flg = false;
                    // The warehouse is cleared first so that a line whose slip type sets no
                    // warehouse does not keep the one from the product entered before.
                    SpdComm.SetCellValue_String(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[32].Dan, m_SpdInfo.Fld[32].Retu, "", ref wk_Flg);

                    // 倉庫名
                    wk_Flg = false;
                    SpdComm.SetCellValue_String(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[7].Dan, m_SpdInfo.Fld[7].Retu, "", ref wk_Flg);
                }

                // 仕入品種コード
                wk_HinsyuCd = "";
                // The purchase category code is cleared here and is only set again inside the
                // slip-code switch below. For a slip code that matches no case, the category code,
                // name and class stay empty and 0.
                wk_Flg = false;
                SpdComm.SetCellValue_String(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[37].Dan, m_SpdInfo.Fld[37].Retu, wk_HinsyuCd, ref wk_Flg);

                // 仕入品種名称
                wk_Flg = false;
                SpdComm.SetCellValue_String(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[8].Dan, m_SpdInfo.Fld[8].Retu, "", ref wk_Flg);

                // 品種分類
                wk_Flg = false;
                // The category class is reset to 0. The switch below writes the real class only
                // for slip codes it handles.
                SpdComm.SetCellValue_Integer(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[38].Dan, m_SpdInfo.Fld[38].Retu, 0, ref wk_Flg);

                // 仕入数量
                wk_SirSuu = Math.Abs(wk_SirSuu) * new decimal(m_DenkuSir[wk_DenkuIdx].SUR_FUGO);
                // The typed sign is dropped and the slip type's sign is applied. A quantity of -3
                // becomes 3 when SUR_FUGO is 1, and -3 when SUR_FUGO is -1.
                wk_Flg = false;
                SpdComm.SetCellValue_Decimal(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[9].Dan, m_SpdInfo.Fld[9].Retu, wk_SirSuu, ref wk_Flg);

                // 単位名
                wk_Flg = false;
                SpdComm.SetCellValue_String(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[10].Dan, m_SpdInfo.Fld[10].Retu, Strings.Trim(PI_HinStruct.TANI_NM), ref wk_Flg);

                // 終了年月日
                wk_Ymd = "";
                // The end date and period name are cleared. They are filled again only for a
                // rental category class in the first slip group below.
                wk_Flg = false;
                SpdComm.SetCellValue_Date(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[11].Dan, m_SpdInfo.Fld[11].Retu, wk_Ymd, ref wk_Flg);

                // 期間名
                wk_Flg = false;
                SpdComm.SetCellValue_String(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[12].Dan, m_SpdInfo.Fld[12].Retu, "", ref wk_Flg);

                // 仕入単価
                wk_Flg = false;
                // The unit price is zeroed and is refilled only by the first two case groups of
                // the switch. The amount is left at 0 by this method.
                SpdComm.SetCellValue_Decimal(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[13].Dan, m_SpdInfo.Fld[13].Retu, 0, ref wk_Flg);

                // 仕入金額
                wk_Flg = false;
                SpdComm.SetCellValue_Decimal(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[14].Dan, m_SpdInfo.Fld[14].Retu, 0, ref wk_Flg);

                // ------------------------------
                // 明細行データの取得（前行から引き継ぐ）
                // ------------------------------
                if (wk_HinsyuKbn == 0 && PI_FirstRow > 0)
                {
                    // The previous line starts DanSuu sheet rows above; with DanSuu = 2 and
                    // PI_FirstRow = 4 it starts at row 2. The guard PI_FirstRow > 0 keeps this
                    // from reading above the first line.
                    int wk_PrevRow = PI_FirstRow - m_SpdInfo.DanSuu;

                    // 入数
                    int wk_Irisu = SpdComm.GetCellValue_Integer(ref wk_Spd, wk_PrevRow + m_SpdInfo.Fld[29].Dan, m_SpdInfo.Fld[29].Retu);

                    // 入数単位コード
                    string wk_IritaniCd = SpdComm.GetCellValue_String(ref wk_Spd, wk_PrevRow + m_SpdInfo.Fld[17].Dan, m_SpdInfo.Fld[17].Retu);

                    // 品種区分
                    int wk_PrevHinsyuKbn = SpdComm.GetCellValue_Integer(ref wk_Spd, wk_PrevRow + m_SpdInfo.Fld[30].Dan, m_SpdInfo.Fld[30].Retu);

                    // 入数単位区分
                    int wk_IritaniKb = SpdComm.GetCellValue_Integer(ref wk_Spd, wk_PrevRow + m_SpdInfo.Fld[18].Dan, m_SpdInfo.Fld[18].Retu);

                    // 入数を引き継ぎ
                    wk_Flg = false;
                    // These four values are copied from the previous line only when Fld[30] on
                    // this line held 0. A line that already has a value there keeps its own
                    // values.
                    SpdComm.SetCellValue_Integer(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[29].Dan, m_SpdInfo.Fld[29].Retu, wk_Irisu, ref wk_Flg);

                    // 入数単位コードを引き継ぎ
                    wk_Flg = false;
                    SpdComm.SetCellValue_String(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[17].Dan, m_SpdInfo.Fld[17].Retu, wk_IritaniCd, ref wk_Flg);

                    // 品種区分を引き継ぎ
                    wk_Flg = false;
                    SpdComm.SetCellValue_Integer(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[30].Dan, m_SpdInfo.Fld[30].Retu, wk_PrevHinsyuKbn, ref wk_Flg);

                    // 入数単位区分を引き継ぎ
                    wk_Flg = false;
                    SpdComm.SetCellValue_Integer(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[18].Dan, m_SpdInfo.Fld[18].Retu, wk_IritaniKb, ref wk_Flg);
                }

                // 仕入税区分
                wk_Flg = false;
                // The tax code comes from the product record, trimmed, and also sets the rate
                // found above from m_KazeiAll using the tax reference date m_KjnDate.TaxKjnYmd.
                SpdComm.SetCellValue_String(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[33].Dan, m_SpdInfo.Fld[33].Retu, wk_KazeiSirCd, ref wk_Flg);

                // 仕入税区分名
                wk_KazeiIdx = FK07.FK07_GetKazeiIdx(ref m_KazeiSir, PI_HinStruct.KAZEI_SIRCD.Trim());
                // The tax code is looked up in m_KazeiSir so its short name can be shown beside
                // the code.
                wk_Flg = false;
                SpdComm.SetCellValue_String(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[20].Dan, m_SpdInfo.Fld[20].Retu, m_KazeiSir[wk_KazeiIdx].KAZEI_RM, ref wk_Flg);

                // 消費税率
                wk_Flg = false;
                SpdComm.SetCellValue_Integer(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[34].Dan, m_SpdInfo.Fld[34].Retu, wk_Zeirit, ref wk_Flg);

                // 伝票消費税額
                wk_Flg = false;
                // Both line tax amounts are reset to 0. This method does not recompute them.
                SpdComm.SetCellValue_Decimal(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[35].Dan, m_SpdInfo.Fld[35].Retu, 0, ref wk_Flg);

                // 登録消費税額
                wk_Flg = false;
                SpdComm.SetCellValue_Decimal(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[36].Dan, m_SpdInfo.Fld[36].Retu, 0, ref wk_Flg);

                // 事業区分コード
                wk_Flg = false;
                // The values from here to the stock flag are copied from the product record
                // unchanged. Unlike the names, only the business code is trimmed.
                SpdComm.SetCellValue_String(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[46].Dan, m_SpdInfo.Fld[46].Retu, Strings.Trim(PI_HinStruct.JIGYOU_CD), ref wk_Flg);

                // 諸経費フラグ
                wk_Flg = false;
                SpdComm.SetCellValue_Integer(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[47].Dan, m_SpdInfo.Fld[47].Retu, PI_HinStruct.SYOKEIHI_FL, ref wk_Flg);

                // 単位重量
                wk_Flg = false;
                SpdComm.SetCellValue_Decimal(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[48].Dan, m_SpdInfo.Fld[48].Retu, PI_HinStruct.TANI_JUR, ref wk_Flg);

                // メッソン単価(抜）
                wk_Flg = false;
                SpdComm.SetCellValue_Decimal(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[49].Dan, m_SpdInfo.Fld[49].Retu, PI_HinStruct.MESSON_TNK_NUKI, ref wk_Flg);

                // メッソン単価(込）
                wk_Flg = false;
                SpdComm.SetCellValue_Decimal(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[50].Dan, m_SpdInfo.Fld[50].Retu, PI_HinStruct.MESSON_TNK_KOMI, ref wk_Flg);

                // 在庫要否
                wk_Flg = false;
                SpdComm.SetCellValue_Integer(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[51].Dan, m_SpdInfo.Fld[51].Retu, PI_HinStruct.ZAIKO_YOUHI, ref wk_Flg);

                // ------------------------------
                // 伝区別の処理
                // ------------------------------
                switch (wk_Denku)
                {
                    // In this slip group the warehouse comes from m_Tanto, and the category comes
                    // from the product with a fallback. The price source depends on the category
                    // class.
                    case "110":
                    case "120":
                    case "130":
                        if (FK01.gunyUSE_SOUKO == FKDef.genmKyokaKbn.Ari)
                        {
                            // 倉庫コード
                            wk_Flg = false;
                            SpdComm.SetCellValue_String(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[32].Dan, m_SpdInfo.Fld[32].Retu, Strings.Trim(m_Tanto.SOUKO_CD), ref wk_Flg);

                            // 倉庫名
                            wk_Flg = false;
                            SpdComm.SetCellValue_String(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[7].Dan, m_SpdInfo.Fld[7].Retu, Strings.Trim(m_Tanto.SOUKO_RM), ref wk_Flg);
                        }

                        // 仕入品種コード
                        wk_HinsyuCd = Strings.Trim(PI_HinStruct.HIN_SYU_CD);
                        // A product with no purchase category falls back to category "001".
                        if (Operators.CompareString(wk_HinsyuCd, "", false) == 0)
                        {
                            wk_HinsyuCd = "001";
                        }
                        wk_Flg = false;
                        // The code written here is the final one, after the fallback, so the name
                        // and class looked up next belong to the same code.
                        SpdComm.SetCellValue_String(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[37].Dan, m_SpdInfo.Fld[37].Retu, wk_HinsyuCd, ref wk_Flg);

                        // 仕入品種名称
                        wk_HinsyuIdx = FK07.FK07_GetHinsyuIdx(ref m_Hinsyu, wk_HinsyuCd, 0);
                        // The category index is looked up with the code actually written. m_Hinsyu
                        // then gives both the short name and the class used to pick the price.
                        wk_Flg = false;
                        SpdComm.SetCellValue_String(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[8].Dan, m_SpdInfo.Fld[8].Retu, m_Hinsyu[wk_HinsyuIdx].HIN_SYU_RM, ref wk_Flg);

                        // 品種分類
                        wk_HinSyuBnr = m_Hinsyu[wk_HinsyuIdx].HIN_SYU_BNR;
                        wk_Flg = false;
                        SpdComm.SetCellValue_Integer(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[38].Dan, m_SpdInfo.Fld[38].Retu, (int)m_Hinsyu[wk_HinsyuIdx].HIN_SYU_BNR, ref wk_Flg);

                        // For this category class the unit price comes from the product record,
                        // not from a price lookup. The tax-included price is taken when tax is
                        // handled per slip line, and the tax-excluded price otherwise.
                        if (wk_HinSyuBnr == FKDef.genmHinSyuBnr.Messon)
                        {
                            // TAX_PROC_FL on m_Target decides which of the two product prices is
                            // taken.
                            if (m_Target.TAX_PROC_FL == FKDef.genmTaxProcFl.DenUti)
                            {
                                wk_SirTnk = PI_HinStruct.MESSON_TNK_KOMI;
                            }
                            else
                            {
                                wk_SirTnk = PI_HinStruct.MESSON_TNK_NUKI;
                            }
                        }
                        else if (wk_HinSyuBnr == FKDef.genmHinSyuBnr.Rent_Ikkatu)
                        {
                            // 終了年月日
                            wk_Ymd = Strings.Trim(txtEndYmd.Text);
                            // The end date comes from the form's end-date box, and the period name
                            // is built from the form's start and end dates. A rental line
                            // therefore shares the slip's period.
                            wk_Flg = false;
                            SpdComm.SetCellValue_Date(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[11].Dan, m_SpdInfo.Fld[11].Retu, wk_Ymd, ref wk_Flg);

                            // 期間名
                            wk_Flg = false;
                            SpdComm.SetCellValue_String(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[12].Dan, m_SpdInfo.Fld[12].Retu, GetKikanName(txtStartYmd.Text, wk_Ymd), ref wk_Flg);

                            // The rental price lookup is keyed by the product code and
                            // m_FK08SirTnkArg. It writes its result into wk_SirTnk by reference.
                            FK08.GetSirTnk_Rental(m_FK08SirTnkArg, PI_HinStruct.HIN_CD, ref wk_SirTnk);
                        }
                        else
                        {
                            // Any other category class uses the sales price lookup. The product's
                            // KAKERITU_YOUHI value is passed as the enum to that lookup.
                            FK08.GetSirTnk_Hanbai(m_FK08SirTnkArg, PI_HinStruct.HIN_CD, ref wk_SirTnk, (FKDef.genmKakerituYouhi)PI_HinStruct.KAKERITU_YOUHI);
                        }

                        // 仕入単価
                        wk_SirTnk = Math.Abs(wk_SirTnk) * new decimal(m_DenkuSir[wk_DenkuIdx].TANKA_FUGO);
                        // The slip type's sign replaces the sign of the looked-up price. A price
                        // of 500 becomes -500 when TANKA_FUGO is -1.
                        wk_Flg = false;
                        SpdComm.SetCellValue_Decimal(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[13].Dan, m_SpdInfo.Fld[13].Retu, wk_SirTnk, ref wk_Flg);
                        break;

                    // In this slip group the category is always "002" whatever the product says.
                    // The price always comes from the sales lookup, with no check on category
                    // class.
                    case "111":
                    case "121":
                    case "131":
                        if (FK01.gunyUSE_SOUKO == FKDef.genmKyokaKbn.Ari)
                        {
                            // 倉庫コード
                            wk_Flg = false;
                            SpdComm.SetCellValue_String(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[32].Dan, m_SpdInfo.Fld[32].Retu, Strings.Trim(m_Tanto.SOUKO_CD), ref wk_Flg);

                            // 倉庫名
                            wk_Flg = false;
                            SpdComm.SetCellValue_String(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[7].Dan, m_SpdInfo.Fld[7].Retu, Strings.Trim(m_Tanto.SOUKO_RM), ref wk_Flg);
                        }

                        // 仕入品種コード
                        wk_HinsyuCd = "002";
                        wk_Flg = false;
                        SpdComm.SetCellValue_String(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[37].Dan, m_SpdInfo.Fld[37].Retu, wk_HinsyuCd, ref wk_Flg);

                        // 仕入品種名称
                        wk_HinsyuIdx = FK07.FK07_GetHinsyuIdx(ref m_Hinsyu, wk_HinsyuCd, 0);
                        wk_Flg = false;
                        SpdComm.SetCellValue_String(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[8].Dan, m_SpdInfo.Fld[8].Retu, m_Hinsyu[wk_HinsyuIdx].HIN_SYU_RM, ref wk_Flg);

                        // 品種分類
                        wk_HinSyuBnr = m_Hinsyu[wk_HinsyuIdx].HIN_SYU_BNR;
                        wk_Flg = false;
                        SpdComm.SetCellValue_Integer(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[38].Dan, m_SpdInfo.Fld[38].Retu, (int)m_Hinsyu[wk_HinsyuIdx].HIN_SYU_BNR, ref wk_Flg);

                        // 仕入単価
                        FK08.GetSirTnk_Hanbai(m_FK08SirTnkArg, PI_HinStruct.HIN_CD, ref wk_SirTnk, (FKDef.genmKakerituYouhi)PI_HinStruct.KAKERITU_YOUHI);
                        // As in the first group, the absolute price is given the slip type's price
                        // sign.
                        wk_SirTnk = Math.Abs(wk_SirTnk) * new decimal(m_DenkuSir[wk_DenkuIdx].TANKA_FUGO);
                        wk_Flg = false;
                        SpdComm.SetCellValue_Decimal(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[13].Dan, m_SpdInfo.Fld[13].Retu, wk_SirTnk, ref wk_Flg);
                        break;

                    // This slip group sets only the category, fixed at "002". The warehouse stays
                    // cleared and the unit price stays 0.
                    case "112":
                    case "122":
                    case "132":
                    case "113":
                    case "123":
                    case "133":
                    case "114":
                        // 仕入品種コード
                        wk_HinsyuCd = "002";
                        wk_Flg = false;
                        SpdComm.SetCellValue_String(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[37].Dan, m_SpdInfo.Fld[37].Retu, wk_HinsyuCd, ref wk_Flg);

                        // 仕入品種名称
                        wk_HinsyuIdx = FK07.FK07_GetHinsyuIdx(ref m_Hinsyu, wk_HinsyuCd, 0);
                        wk_Flg = false;
                        SpdComm.SetCellValue_String(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[8].Dan, m_SpdInfo.Fld[8].Retu, m_Hinsyu[wk_HinsyuIdx].HIN_SYU_RM, ref wk_Flg);

                        // 品種分類
                        wk_HinSyuBnr = m_Hinsyu[wk_HinsyuIdx].HIN_SYU_BNR;
                        wk_Flg = false;
                        SpdComm.SetCellValue_Integer(ref wk_Spd, PI_FirstRow + m_SpdInfo.Fld[38].Dan, m_SpdInfo.Fld[38].Retu, (int)m_Hinsyu[wk_HinsyuIdx].HIN_SYU_BNR, ref wk_Flg);
                        // Slip codes that match no case fill no category, warehouse or price. The
                        // line keeps the cleared values from above.
                        break;
                }

                // The cell writes went through the local SheetView reference, so it is assigned
                // back before the helpers below read spd1_Main.
                spd1_Main = wk_Spd;

                // ------------------------------
                // 出力区分の編集
                // ------------------------------
                SpdInput_On_Sur(PI_FirstRow, false);

                // ------------------------------
                // 入力可否セル書式設定
                // ------------------------------
                SpdSetCellState_OneLine(PI_FirstRow);

                // ------------------------------
                // 最終行であれば行追加
                // ------------------------------
                if (m_GamenKyoka.RowAdd && PI_FirstRow == (spd1_Main.RowCount - m_SpdInfo.DanSuu))
                {
                    // The new line makes this one no longer the last, so its delete cell is
                    // unlocked for editing when deleting is allowed.
                    if (m_GamenKyoka.RowDel)
                    {
                        // 削除区分セルを入力可能にする
                        spd1_Main.Cells[PI_FirstRow + m_SpdInfo.Fld[0].Dan, m_SpdInfo.Fld[0].Retu].Locked = false;
                        // The cell is both unlocked and marked editable, so the delete cell on
                        // this line can now be changed.
                        SpdComm.SetCellState_Editable(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[0].Dan, m_SpdInfo.Fld[0].Retu, true);
                    }

                    // 空行を追加
                    SpdAddNewRow(spd1_Main.RowCount, "");

                    // 行番号を再設定
                    SpdReNumber();
                }

                // 合計を再表示
                if (PI_RefreshTotal)
                {
                    // The totals refresh starts from this line. A caller filling many lines passes
                    // false and refreshes once at the end.
                    RefreshTotal(PI_FirstRow);
                }
            }
            catch (Exception ex)
            {
                // The message is the exception text, a blank line, then the type and name of the
                // method. GetFrame(0) of a stack trace built here is this method's own frame.
                ProjectData.SetProjectError(ex);
                StackFrame ObjStack = new StackTrace().GetFrame(0);
                PP_Context = ex.Message + "\r\n\r\n" + ObjStack.GetMethod().ReflectedType.ToString() + "\r\n" + ObjStack.GetMethod().Name;
                ProjectData.ClearProjectError();
            }
            finally
            {
                // PP_Context is only set in the catch block, so the message box appears only after
                // an exception.
                if (!string.IsNullOrEmpty(PP_Context))
                {
                    MessageBox.Show(PP_Context, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
            }
        }
    }
}
