/*
 * Builds the search SELECT from the form's filter controls. The filters are first collected into a
 * WHERE fragment over header table NSH, and detail table NSB is joined only when a detail filter
 * is set. That fragment is wrapped in a select list with master-name lookups. When log data is
 * included, the same filters are rebuilt over the log tables, and both halves are combined by
 * UNION ALL. ORDER BY follows the sort radio buttons, and MakeSqlRead returns 0 with the SQL in
 * PO_Sql, or -255 with a message in PO_ErrMsg.
 */
using System;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace MiteRio
{
public partial class FRM_FK03_NSK : System.Windows.Forms.Form
{
/// <summary>
/// Create select SQL statement for reading
/// </summary>
private int MakeSqlRead(ref string PO_Sql, ref string PO_ErrMsg)
{
    var w_sb = new System.Text.StringBuilder();
    // -255 remains the result unless the last step is reached, so any exception leaves the caller
    // with -255 and a message.
    int w_Ret = -255;
    string w_Mae_Sql;
    string w_Ato_Sql;
    string w_Log_Where_Sql;
    // Set by each filter on a detail column. It decides the detail join in both the live and the
    // log query, so every filter must be read before either query is assembled.
    bool w_Use_Meisai = false;

    try
    {
        PO_Sql = "";
        PO_ErrMsg = "";
        w_sb.Length = 0;
        // SQL生成
        if (Strings.Trim(txtNshYmd_Fr.Text) != "")
        {
            // Each fragment ends in "AND " so any combination can be chained. The company-code
            // condition added last closes the chain and keeps WHERE from being empty.
            w_sb.AppendLine(" NSH.DEN_YMD >= '" + EscapeSqlText(txtNshYmd_Fr.Text) + "' AND ");
        }
        if (Strings.Trim(txtNshYmd_To.Text) != "")
        {
            w_sb.AppendLine(" NSH.DEN_YMD <= '" + EscapeSqlText(txtNshYmd_To.Text) + "' AND ");
        }
        if (!string.IsNullOrEmpty(txtDenNo_Fr.Text))
        {
            // The number is parsed and written back as an integer, so it needs no quotes or
            // escaping. Non-numeric text makes Conversions.ToInteger throw, and the catch turns
            // that into -255.
            w_sb.AppendLine(" NSH.DEN_NO >= " + Conversions.ToString(Conversions.ToInteger(txtDenNo_Fr.Text)) + " AND ");
        }
        if (!string.IsNullOrEmpty(txtDenNo_To.Text))
        {
            w_sb.AppendLine(" NSH.DEN_NO <= " + Conversions.ToString(Conversions.ToInteger(txtDenNo_To.Text)) + " AND ");
        }
        if (cboNskKbn.SelectedIndex > 0)
        {
            // Combo index 0 adds no filter. Any other item filters by the text of its Tag.
            w_sb.AppendLine(" NSH.DENKU_CD = '" + Strings.Trim(Conversions.ToString(cboNskKbn.SelectedItem.Tag)) + "' AND ");
        }
        if (Strings.Trim(txtNyuSoukoCd.Text) != "")
        {
            w_sb.AppendLine(" NSH.NYUSOUKO_CD = '" + EscapeSqlText(Strings.Trim(txtNyuSoukoCd.Text)) + "' AND ");
        }
        if (Strings.Trim(txtSyuSoukoCd.Text) != "")
        {
            w_sb.AppendLine(" NSH.SYUSOUKO_CD = '" + EscapeSqlText(Strings.Trim(txtSyuSoukoCd.Text)) + "' AND ");
        }
        if (Strings.Trim(txtLastChgYmd_Fr.Text) != "")
        {
            // The text is reformatted by Com06.ToYMDFormat and given a 00:00:00 time, so changes
            // at any time on that day or later match.
            w_sb.AppendLine(" NSH.CHG_YMD >= '" + Com06.ToYMDFormat(txtLastChgYmd_Fr.Text, Com06.FORMAT_DATE_TYPE.SLASH_YMD) + " 00:00:00' AND ");
        }
        if (cboJigyou.SelectedIndex > 0)
        {
            w_sb.AppendLine(" NSH.JIGYOU_CD = '" + Strings.Trim(Conversions.ToString(cboJigyou.SelectedItem.Tag)) + "' AND ");
        }
        if (Strings.Trim(txtBukaCd.Text) != "")
        {
            w_sb.AppendLine(" NSH.BUKA_CD = '" + EscapeSqlText(Strings.Trim(txtBukaCd.Text)) + "' AND ");
        }
        if (Strings.Trim(txtTanCd.Text) != "")
        {
            w_sb.AppendLine(" NSH.TAN_CD = '" + EscapeSqlText(Strings.Trim(txtTanCd.Text)) + "' AND ");
        }
        if (!string.IsNullOrEmpty(txtJyuNo.Text))
        {
            // The trimmed number is right-aligned to nine characters with leading spaces: "123"
            // becomes six spaces then "123", and longer input is unchanged. A detail column turns
            // on the detail join.
            w_sb.AppendLine(" NSB.JYU_NO = '" + EscapeSqlText(txtJyuNo.Text.Trim().PadLeft(9)) + "' AND ");
            w_Use_Meisai = true;
        }
        if (Strings.Trim(txtTekiNm_Like.Text) != "")
        {
            // The parentheses keep the OR between the two name columns apart from the surrounding
            // ANDs. The N prefix makes the pattern a Unicode literal, and % on both sides matches
            // the text anywhere.
            w_sb.AppendLine(" (NSH.TEKI_NM1 LIKE N'%" + EscapeSqlText(Strings.Trim(txtTekiNm_Like.Text)) + "%' OR NSH.TEKI_NM2 LIKE N'%" + EscapeSqlText(Strings.Trim(txtTekiNm_Like.Text)) + "%') AND ");
        }
        if (Strings.Trim(txtHinCd.Text) != "")
        {
            w_sb.AppendLine(" NSB.HIN_CD = '" + EscapeSqlText(Strings.Trim(txtHinCd.Text)) + "' AND ");
            w_Use_Meisai = true;
        }
        if (Strings.Trim(txtHinNm_Like.Text) != "")
        {
            w_sb.AppendLine(" (NSB.HIN_NM1 LIKE N'%" + EscapeSqlText(Strings.Trim(txtHinNm_Like.Text)) + "%' OR NSB.KIKAKU LIKE N'%" + EscapeSqlText(Strings.Trim(txtHinNm_Like.Text)) + "%') AND ");
            w_Use_Meisai = true;
        }
        if (Strings.Trim(txtBikou_Like.Text) != "")
        {
            w_sb.AppendLine(" (NSB.BIKOU LIKE N'%" + EscapeSqlText(Strings.Trim(txtBikou_Like.Text)) + "%') AND ");
            w_Use_Meisai = true;
        }
        // The first checked radio wins. With neither On nor Off checked, no CHECK_MK condition is
        // added and this filter does not force the detail join.
        switch (true)
        {
            case true when true == radCheckMk_On.Checked:
                {
                    w_sb.AppendLine(" NSB.CHECK_MK = 1 AND ");
                    w_Use_Meisai = true;
                    break;
                }

            case true when true == radCheckMk_Off.Checked:
                {
                    w_sb.AppendLine(" NSB.CHECK_MK = 0 AND ");
                    w_Use_Meisai = true;
                    break;
                }
        }
        if (Strings.Trim(txtInpmanCd.Text) != "")
        {
            w_sb.AppendLine(" NSH.INPMAN = '" + EscapeSqlText(Strings.Trim(txtInpmanCd.Text)) + "' AND ");
        }
        if (!string.IsNullOrEmpty(txtTotalKin_Fr.Text))
        {
            // InvariantCulture keeps the decimal point as '.' whatever the machine locale, so the
            // SQL literal reads the same everywhere.
            w_sb.AppendLine(" NSH.TOTAL_KIN >= " + Conversions.ToDecimal(txtTotalKin_Fr.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) + " AND ");
        }
        if (!string.IsNullOrEmpty(txtTotalKin_To.Text))
        {
            w_sb.AppendLine(" NSH.TOTAL_KIN <= " + Conversions.ToDecimal(txtTotalKin_To.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) + " AND ");
        }
        // The company code is always the last condition and has no trailing AND, so it closes
        // every earlier fragment.
        w_sb.AppendLine(" NSH.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");
        w_Mae_Sql = w_sb.ToString();
        w_sb.Length = 0;
        // A gunyDEN_SEARCH_TOP of 0 means no row limit; any other value n becomes TOP n.
        if (FK01.gunyDEN_SEARCH_TOP == 0)
        {
            w_sb.AppendLine(" SELECT DISTINCT ");
        }
        else
        {
            w_sb.AppendLine(" SELECT DISTINCT TOP " + Conversions.ToString(FK01.gunyDEN_SEARCH_TOP) + " ");
        }
        w_sb.AppendLine(" NSH.KAISYA_CD, ");
        w_sb.AppendLine(" NSH.DATA_NO, ");
        w_sb.AppendLine(" NSH.SETL_YMD, ");
        w_sb.AppendLine(" NSH.MON_SIMYMD, ");
        w_sb.AppendLine(" NSH.DEN_YMD, ");
        // DEN_YMD is cut into three parts joined by slashes, so an eight-character YYYYMMDD value
        // shows as YYYY/MM/DD.
        w_sb.AppendLine(" (SUBSTRING(NSH.DEN_YMD, 1, 4) + '/' + ");
        w_sb.AppendLine("  SUBSTRING(NSH.DEN_YMD, 5, 2) + '/' + ");
        w_sb.AppendLine("  SUBSTRING(NSH.DEN_YMD, 7, 2)) AS DEN_YMD_Dsp, ");
        w_sb.AppendLine(" NSH.JDATA_NO, ");
        w_sb.AppendLine(" NSH.JYU_NO, ");
        w_sb.AppendLine(" NSH.DEN_NO, ");
        w_sb.AppendLine(" NSH.DENKU_CD, ");
        w_sb.AppendLine(" NSH.NYUSOUKO_CD, ");
        w_sb.AppendLine(" NSH.SYUSOUKO_CD, ");
        w_sb.AppendLine(" NSH.TAN_CD, ");
        w_sb.AppendLine(" NSH.BUKA_CD, ");
        w_sb.AppendLine(" NSH.JIGYOU_CD, ");
        w_sb.AppendLine(" NSH.TEKI_CD, ");
        w_sb.AppendLine(" NSH.TEKI_NM1, ");
        w_sb.AppendLine(" NSH.TEKI_NM2, ");
        w_sb.AppendLine(" NSH.SYOUNIN, ");
        w_sb.AppendLine(" NSH.CHECK_FL, ");
        w_sb.AppendLine(" NSH.DENH_FL, ");
        w_sb.AppendLine(" NSH.TRK_YMD, ");
        w_sb.AppendLine(" NSH.MNT_YMD, ");
        w_sb.AppendLine(" NSH.CHG_YMD, ");
        w_sb.AppendLine(" NSH.INPMAN, ");
        w_sb.AppendLine(" NSH.CNTER, ");
        w_sb.AppendLine(" NSH.LINE_CNT, ");
        w_sb.AppendLine(" NSH.TOTAL_KIN AS DENPYO_KIN, ");
        // Live rows get a fixed LOG_FL of 0 and the '□' marker, and log rows carry their own
        // LOG_FL and '■'. This lets the two sources be told apart after the union. Both select
        // lists must keep the same columns in the same order for UNION ALL.
        w_sb.AppendLine(" 0 AS LOG_FL, ");
        w_sb.AppendLine(" '□' AS LOG_FL_Dsp, ");
        // The LEFT JOINs with ISNULL keep headers whose codes have no master row, and the missing
        // names show as empty strings.
        w_sb.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ");
        w_sb.AppendLine(" ISNULL(SK1.SOUKO_NM, '') AS NYUSOUKO_RM, ");
        w_sb.AppendLine(" ISNULL(SK1.JIGYOU_CD, '') AS NYUSOUKO_JIGYOU_CD, ");
        w_sb.AppendLine(" ISNULL(SK2.SOUKO_NM, '') AS SYUSOUKO_RM, ");
        w_sb.AppendLine(" ISNULL(SK2.JIGYOU_CD, '') AS SYUSOUKO_JIGYOU_CD, ");
        w_sb.AppendLine(" ISNULL(TN1.TAN_RM, '') AS TAN_RM, ");
        w_sb.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ");
        w_sb.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ");
        w_sb.AppendLine("FROM ");
        w_sb.AppendLine(" D41_NYUSYU_HD AS NSH ");
        // The detail join yields one row per matching detail line. The DISTINCT above folds these
        // back to one row per distinct header row.
        if (w_Use_Meisai == true)
        {
            w_sb.AppendLine(" INNER JOIN D42_NYUSYU_BD AS NSB ON ");
            w_sb.AppendLine("  (NSH.KAISYA_CD = NSB.KAISYA_CD AND ");
            w_sb.AppendLine("   NSH.DATA_NO = NSB.DATA_NO) ");
        }
        w_sb.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ");
        w_sb.AppendLine("  (NSH.KAISYA_CD = DK.KAISYA_CD AND ");
        w_sb.AppendLine("   NSH.DENKU_CD = DK.DENKU_CD) ");
        w_sb.AppendLine(" LEFT JOIN M50_SOUKO AS SK1 ON ");
        w_sb.AppendLine("  (NSH.KAISYA_CD = SK1.KAISYA_CD AND ");
        w_sb.AppendLine("   NSH.NYUSOUKO_CD = SK1.SOUKO_CD) ");
        w_sb.AppendLine(" LEFT JOIN M50_SOUKO AS SK2 ON ");
        w_sb.AppendLine("  (NSH.KAISYA_CD = SK2.KAISYA_CD AND ");
        w_sb.AppendLine("   NSH.SYUSOUKO_CD = SK2.SOUKO_CD) ");
        w_sb.AppendLine(" LEFT JOIN M29_TANTO AS TN1 ON ");
        w_sb.AppendLine("  (NSH.KAISYA_CD = TN1.KAISYA_CD AND ");
        w_sb.AppendLine("   NSH.TAN_CD = TN1.TAN_CD) ");
        w_sb.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ");
        w_sb.AppendLine("  (NSH.KAISYA_CD = JG.KAISYA_CD AND ");
        w_sb.AppendLine("   NSH.JIGYOU_CD = JG.JIGYOU_CD) ");
        w_sb.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ");
        w_sb.AppendLine("  (NSH.KAISYA_CD = TN2.KAISYA_CD AND ");
        w_sb.AppendLine("   NSH.INPMAN = TN2.TAN_CD) ");
        w_sb.AppendLine("WHERE ");
        // The fragment is appended unchanged. w_Ato_Sql is used alone when log data is excluded,
        // or as the first half of the union.
        w_sb.AppendLine(w_Mae_Sql);
        w_Ato_Sql = w_sb.ToString(); // NSH.LOG_FL = 0の抽出Sql
        // The log query repeats every filter with the NSHL/NSBL aliases instead of reusing
        // w_Mae_Sql, which names NSH and NSB. A filter added above must be repeated here too, or
        // the two halves will filter differently.
        if (radLogData_Include.Checked == true)
        {
            w_sb.Length = 0;
            if (FK01.gunyDEN_SEARCH_TOP == 0)
            {
                w_sb.AppendLine(" SELECT DISTINCT ");
            }
            else
            {
                w_sb.AppendLine(" SELECT DISTINCT TOP " + Conversions.ToString(FK01.gunyDEN_SEARCH_TOP) + " ");
            }
            w_sb.AppendLine(" NSHL.KAISYA_CD, ");
            w_sb.AppendLine(" NSHL.DATA_NO, ");
            w_sb.AppendLine(" NSHL.SETL_YMD, ");
            w_sb.AppendLine(" NSHL.MON_SIMYMD, ");
            w_sb.AppendLine(" NSHL.DEN_YMD, ");
            w_sb.AppendLine(" (SUBSTRING(NSHL.DEN_YMD, 1, 4) + '/' + ");
            w_sb.AppendLine("  SUBSTRING(NSHL.DEN_YMD, 5, 2) + '/' + ");
            w_sb.AppendLine("  SUBSTRING(NSHL.DEN_YMD, 7, 2)) AS DEN_YMD_Dsp, ");
            w_sb.AppendLine(" NSHL.JDATA_NO, ");
            w_sb.AppendLine(" NSHL.JYU_NO, ");
            w_sb.AppendLine(" NSHL.DEN_NO, ");
            w_sb.AppendLine(" NSHL.DENKU_CD, ");
            w_sb.AppendLine(" NSHL.NYUSOUKO_CD, ");
            w_sb.AppendLine(" NSHL.SYUSOUKO_CD, ");
            w_sb.AppendLine(" NSHL.TAN_CD, ");
            w_sb.AppendLine(" NSHL.BUKA_CD, ");
            w_sb.AppendLine(" NSHL.JIGYOU_CD, ");
            w_sb.AppendLine(" NSHL.TEKI_CD, ");
            w_sb.AppendLine(" NSHL.TEKI_NM1, ");
            w_sb.AppendLine(" NSHL.TEKI_NM2, ");
            w_sb.AppendLine(" NSHL.SYOUNIN, ");
            w_sb.AppendLine(" NSHL.CHECK_FL, ");
            w_sb.AppendLine(" NSHL.DENH_FL, ");
            w_sb.AppendLine(" NSHL.TRK_YMD, ");
            w_sb.AppendLine(" NSHL.MNT_YMD, ");
            w_sb.AppendLine(" NSHL.CHG_YMD, ");
            w_sb.AppendLine(" NSHL.INPMAN, ");
            w_sb.AppendLine(" NSHL.CNTER, ");
            w_sb.AppendLine(" NSHL.LINE_CNT, ");
            w_sb.AppendLine(" NSHL.TOTAL_KIN AS DENPYO_KIN, ");
            w_sb.AppendLine(" NSHL.LOG_FL, ");
            w_sb.AppendLine(" '■' AS LOG_FL_Dsp, ");
            w_sb.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ");
            w_sb.AppendLine(" ISNULL(SK1.SOUKO_NM, '') AS NYUSOUKO_RM, ");
            w_sb.AppendLine(" ISNULL(SK1.JIGYOU_CD, '') AS NYUSOUKO_JIGYOU_CD, ");
            w_sb.AppendLine(" ISNULL(SK2.SOUKO_NM, '') AS SYUSOUKO_RM, ");
            w_sb.AppendLine(" ISNULL(SK2.JIGYOU_CD, '') AS SYUSOUKO_JIGYOU_CD, ");
            w_sb.AppendLine(" ISNULL(TN1.TAN_RM, '') AS TAN_RM, ");
            w_sb.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ");
            w_sb.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ");
            w_sb.AppendLine("FROM ");
            w_sb.AppendLine(" DR41_NYUSYU_HD_LOG AS NSHL ");
            // w_Use_Meisai from the first pass decides this join, so the NSBL conditions below
            // always have their alias. The join also matches MNT_YMD, pairing each log header only
            // with detail rows of the same MNT_YMD.
            if (w_Use_Meisai == true)
            {
                w_sb.AppendLine(" INNER JOIN DR42_NYUSYU_BD_LOG AS NSBL ON ");
                w_sb.AppendLine("  (NSHL.KAISYA_CD = NSBL.KAISYA_CD AND ");
                w_sb.AppendLine("   NSHL.DATA_NO = NSBL.DATA_NO AND ");
                w_sb.AppendLine("   NSHL.MNT_YMD = NSBL.MNT_YMD) ");
            }
            w_sb.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ");
            w_sb.AppendLine("  (NSHL.KAISYA_CD = DK.KAISYA_CD AND ");
            w_sb.AppendLine("   NSHL.DENKU_CD = DK.DENKU_CD) ");
            w_sb.AppendLine(" LEFT JOIN M50_SOUKO AS SK1 ON ");
            w_sb.AppendLine("  (NSHL.KAISYA_CD = SK1.KAISYA_CD AND ");
            w_sb.AppendLine("   NSHL.NYUSOUKO_CD = SK1.SOUKO_CD) ");
            w_sb.AppendLine(" LEFT JOIN M50_SOUKO AS SK2 ON ");
            w_sb.AppendLine("  (NSHL.KAISYA_CD = SK2.KAISYA_CD AND ");
            w_sb.AppendLine("   NSHL.SYUSOUKO_CD = SK2.SOUKO_CD) ");
            w_sb.AppendLine(" LEFT JOIN M29_TANTO AS TN1 ON ");
            w_sb.AppendLine("  (NSHL.KAISYA_CD = TN1.KAISYA_CD AND ");
            w_sb.AppendLine("   NSHL.TAN_CD = TN1.TAN_CD) ");
            w_sb.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ");
            w_sb.AppendLine("  (NSHL.KAISYA_CD = JG.KAISYA_CD AND ");
            w_sb.AppendLine("   NSHL.JIGYOU_CD = JG.JIGYOU_CD) ");
            w_sb.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ");
            w_sb.AppendLine("  (NSHL.KAISYA_CD = TN2.KAISYA_CD AND ");
            w_sb.AppendLine("   NSHL.INPMAN = TN2.TAN_CD) ");
            w_sb.AppendLine("WHERE ");
            // Only log rows whose LOG_FL equals the Delete member of FKDef.genmLogKbn are taken.
            w_sb.AppendLine(" NSHL.LOG_FL = " + Conversions.ToString((int)FKDef.genmLogKbn.Delete) + " AND ");
            if (Strings.Trim(txtNshYmd_Fr.Text) != "")
            {
                w_sb.AppendLine(" NSHL.DEN_YMD >= '" + EscapeSqlText(txtNshYmd_Fr.Text) + "' AND ");
            }
            if (Strings.Trim(txtNshYmd_To.Text) != "")
            {
                w_sb.AppendLine(" NSHL.DEN_YMD <= '" + EscapeSqlText(txtNshYmd_To.Text) + "' AND ");
            }
            if (!string.IsNullOrEmpty(txtDenNo_Fr.Text))
            {
                w_sb.AppendLine(" NSHL.DEN_NO >= " + Conversions.ToString(Conversions.ToInteger(txtDenNo_Fr.Text)) + " AND ");
            }
            if (!string.IsNullOrEmpty(txtDenNo_To.Text))
            {
                w_sb.AppendLine(" NSHL.DEN_NO <= " + Conversions.ToString(Conversions.ToInteger(txtDenNo_To.Text)) + " AND ");
            }
            if (cboNskKbn.SelectedIndex > 0)
            {
                w_sb.AppendLine(" NSHL.DENKU_CD = '" + Strings.Trim(Conversions.ToString(cboNskKbn.SelectedItem.Tag)) + "' AND ");
            }
            if (Strings.Trim(txtNyuSoukoCd.Text) != "")
            {
                w_sb.AppendLine(" NSHL.NYUSOUKO_CD = '" + EscapeSqlText(Strings.Trim(txtNyuSoukoCd.Text)) + "' AND ");
            }
            if (Strings.Trim(txtSyuSoukoCd.Text) != "")
            {
                w_sb.AppendLine(" NSHL.SYUSOUKO_CD = '" + EscapeSqlText(Strings.Trim(txtSyuSoukoCd.Text)) + "' AND ");
            }
            if (Strings.Trim(txtLastChgYmd_Fr.Text) != "")
            {
                w_sb.AppendLine(" NSHL.CHG_YMD >= '" + Com06.ToYMDFormat(txtLastChgYmd_Fr.Text, Com06.FORMAT_DATE_TYPE.SLASH_YMD) + " 00:00:00' AND ");
            }
            if (cboJigyou.SelectedIndex > 0)
            {
                w_sb.AppendLine(" NSHL.JIGYOU_CD = '" + Strings.Trim(Conversions.ToString(cboJigyou.SelectedItem.Tag)) + "' AND ");
            }
            if (Strings.Trim(txtBukaCd.Text) != "")
            {
                w_sb.AppendLine(" NSHL.BUKA_CD = '" + EscapeSqlText(Strings.Trim(txtBukaCd.Text)) + "' AND ");
            }
            if (Strings.Trim(txtTanCd.Text) != "")
            {
                w_sb.AppendLine(" NSHL.TAN_CD = '" + EscapeSqlText(Strings.Trim(txtTanCd.Text)) + "' AND ");
            }
            if (!string.IsNullOrEmpty(txtJyuNo.Text))
            {
                w_sb.AppendLine(" NSBL.JYU_NO = '" + EscapeSqlText(txtJyuNo.Text.Trim().PadLeft(9)) + "' AND ");
            }
            if (Strings.Trim(txtTekiNm_Like.Text) != "")
            {
                w_sb.AppendLine(" (NSHL.TEKI_NM1 LIKE N'%" + EscapeSqlText(Strings.Trim(txtTekiNm_Like.Text)) + "%' OR NSHL.TEKI_NM2 LIKE N'%" + EscapeSqlText(Strings.Trim(txtTekiNm_Like.Text)) + "%') AND ");
            }
            if (Strings.Trim(txtHinCd.Text) != "")
            {
                w_sb.AppendLine(" NSBL.HIN_CD = '" + EscapeSqlText(Strings.Trim(txtHinCd.Text)) + "' AND ");
            }
            if (Strings.Trim(txtHinNm_Like.Text) != "")
            {
                w_sb.AppendLine(" (NSBL.HIN_NM1 LIKE N'%" + EscapeSqlText(Strings.Trim(txtHinNm_Like.Text)) + "%' OR NSBL.KIKAKU LIKE N'%" + EscapeSqlText(Strings.Trim(txtHinNm_Like.Text)) + "%') AND ");
            }
            if (Strings.Trim(txtBikou_Like.Text) != "")
            {
                w_sb.AppendLine(" (NSBL.BIKOU LIKE N'%" + EscapeSqlText(Strings.Trim(txtBikou_Like.Text)) + "%') AND ");
            }
            switch (true)
            {
                case true when true == radCheckMk_On.Checked:
                    {
                        w_sb.AppendLine(" NSBL.CHECK_MK = 1 AND ");
                        break;
                    }

                case true when true == radCheckMk_Off.Checked:
                    {
                        w_sb.AppendLine(" NSBL.CHECK_MK = 0 AND ");
                        break;
                    }
            }
            if (Strings.Trim(txtInpmanCd.Text) != "")
            {
                w_sb.AppendLine(" NSHL.INPMAN = '" + EscapeSqlText(Strings.Trim(txtInpmanCd.Text)) + "' AND ");
            }
            if (!string.IsNullOrEmpty(txtTotalKin_Fr.Text))
            {
                w_sb.AppendLine(" NSHL.TOTAL_KIN >= " + Conversions.ToDecimal(txtTotalKin_Fr.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) + " AND ");
            }
            if (!string.IsNullOrEmpty(txtTotalKin_To.Text))
            {
                w_sb.AppendLine(" NSHL.TOTAL_KIN <= " + Conversions.ToDecimal(txtTotalKin_To.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) + " AND ");
            }
            w_sb.AppendLine(" NSHL.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");
            w_Log_Where_Sql = w_sb.ToString();
        }
        else
        {
            w_Log_Where_Sql =  "";
        }

        // Both queries become subqueries joined by UNION ALL under the alias NSHA. TOP, when set,
        // is applied again to the combined rows. ORDER BY must name NSHA because NSH is not
        // visible outside the subquery.
        if (radLogData_Include.Checked == true)
        {
            w_sb.Length = 0;
            if (FK01.gunyDEN_SEARCH_TOP == 0)
            {
                w_sb.AppendLine(" SELECT DISTINCT "); // 全件表示
            }
            else
            {
                w_sb.AppendLine(" SELECT DISTINCT TOP " + Conversions.ToString(FK01.gunyDEN_SEARCH_TOP) + " "); // 指定件数
            }
            w_sb.AppendLine(" NSHA.* ");
            w_sb.AppendLine("FROM ");
            w_sb.AppendLine(" (");
            w_sb.AppendLine("(" + w_Ato_Sql + ")"); // NSH.LOG_FL = 0の抽出Sql
            w_sb.AppendLine(" UNION ALL ");
            w_sb.AppendLine("(" + w_Log_Where_Sql + ")");
            w_sb.AppendLine(" ) AS NSHA ");
            w_sb.AppendLine("ORDER BY ");
            // Sorting is by DEN_YMD or CHG_YMD with DEN_NO as tie-breaker, or by DEN_NO alone when
            // neither field radio is checked. It is descending only when radSortOrder_Desc is
            // checked.
            if (radSortField_DenYmd.Checked == true)
            {
                if (radSortOrder_Desc.Checked == true)
                {
                    w_sb.AppendLine(" NSHA.DEN_YMD DESC, NSHA.DEN_NO DESC ");
                }
                else
                {
                    w_sb.AppendLine(" NSHA.DEN_YMD ASC, NSHA.DEN_NO ASC ");
                }
            }
            else if (radSortField_ChgYmd.Checked == true)
            {
                if (radSortOrder_Desc.Checked == true)
                {
                    w_sb.AppendLine(" NSHA.CHG_YMD DESC, NSHA.DEN_NO DESC ");
                }
                else
                {
                    w_sb.AppendLine(" NSHA.CHG_YMD ASC, NSHA.DEN_NO ASC ");
                }
            }
            else if (radSortOrder_Desc.Checked == true)
            {
                w_sb.AppendLine(" NSHA.DEN_NO DESC ");
            }
            else
            {
                w_sb.AppendLine(" NSHA.DEN_NO ASC ");
            }
        }
        else
        {
            w_sb.Length = 0;
            // Without log data the live query is used directly, so ORDER BY names the NSH alias.
            w_sb.AppendLine(w_Ato_Sql); // NSH.LOG_FL = 0の抽出Sql
            w_sb.AppendLine("ORDER BY ");
            if (radSortField_DenYmd.Checked == true)
            {
                if (radSortOrder_Desc.Checked == true)
                {
                    w_sb.AppendLine(" NSH.DEN_YMD DESC, NSH.DEN_NO DESC ");
                }
                else
                {
                    w_sb.AppendLine(" NSH.DEN_YMD ASC, NSH.DEN_NO ASC ");
                }
            }
            else if (radSortField_ChgYmd.Checked == true)
            {
                if (radSortOrder_Desc.Checked == true)
                {
                    w_sb.AppendLine(" NSH.CHG_YMD DESC, NSH.DEN_NO DESC ");
                }
                else
                {
                    w_sb.AppendLine(" NSH.CHG_YMD ASC, NSH.DEN_NO ASC ");
                }
            }
            else if (radSortOrder_Desc.Checked == true)
            {
                w_sb.AppendLine(" NSH.DEN_NO DESC ");
            }
            else
            {
                w_sb.AppendLine(" NSH.DEN_NO ASC ");
            }
        }

        PO_Sql = w_sb.ToString();
        w_Ret = 0;
    }
    catch (Exception ex)
    {
        ProjectData.SetProjectError(ex);
        // Frame 0 of a new StackTrace is this method, so the message ends with its declaring type
        // and name after the exception text. PO_Sql keeps the empty string set at the start.
        var w_Trace = new System.Diagnostics.StackTrace();
        var w_st = w_Trace.GetFrame(0);
        PO_ErrMsg = ex.Message + "\r\n\r\n" + w_st.GetMethod().ReflectedType.ToString() + "\r\n" + w_st.GetMethod().Name;
        ProjectData.ClearProjectError();
    }
    return w_Ret;
}

/// <summary>
/// Doubles each single quote so the value can sit inside a '...' literal: ab'c becomes ab''c. Null
/// is returned as null.
/// </summary>
private static string EscapeSqlText(string value)
{
    return value == null ? value : value.Replace("'", "''");
}
}
}
