/*
 * Builds and runs INSERT … SELECT statements that fill the sales journal work table
 * WF24_SIWAKE_URI. Insert_WF24_SIWAKE_URI_Kuro reads the live sales header and body tables
 * (D11/D12) and filters them through the module-level settings g_nOutKbn, g_nSyutuKjn,
 * g_sDenYmdFr/To and g_nUriTenkiKbn. Insert_WF24_SIWAKE_URI_Aka reads the log tables (DR11/DR12)
 * for one data number and maintenance date, and tags the rows with a data kind that the caller
 * passes in. Both methods use the same rule to derive the debit and credit accounts, the same
 * company filter and the same error mapping. They return 0 on success or -255 with a message in
 * PO_ErrMsg, and every string literal they embed goes through SqlEscape.
 */
using System;
using System.Diagnostics;
using System.Text;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace MiteRio
{
	internal static partial class MDL_F24_001
	{
		/// <summary>
		/// 大臣仕訳ワークに売上情報を追加する（黒）
		/// </summary>
		/// <returns>-255：エラー、0：正常</returns>
		private static int Insert_WF24_SIWAKE_URI_Kuro(ref string PO_ErrMsg)
		{
			// Starts as the error code, so any path that does not reach the Ok branch returns
			// -255, including one that throws.
			int functionReturnValue = -255;

			string sSQL;
			int nRecordsAffected = 0;
			System.Text.StringBuilder sbSQL = new System.Text.StringBuilder();
			try
			{
				Com01Def.Com01Err lErr;
				PO_ErrMsg = "";
				sbSQL.Length = 0;
				sbSQL.AppendLine("INSERT INTO WF24_SIWAKE_URI (");
				sbSQL.AppendLine(" DATA_KBN, ");
				sbSQL.AppendLine(" DATA_NO, ");
				sbSQL.AppendLine(" MEI_SEQ, ");
				sbSQL.AppendLine(" DEN_YMD, ");
				sbSQL.AppendLine(" DEN_NO, ");
				sbSQL.AppendLine(" TOKSK_CD, ");
				sbSQL.AppendLine(" TAX_PROC_FL, ");
				sbSQL.AppendLine(" M32_DAIJIN_HJO, ");
				sbSQL.AppendLine(" M28_DAIJIN_BMN, ");
				sbSQL.AppendLine(" TEKI_NM1, ");
				sbSQL.AppendLine(" TEKI_NM2, ");
				sbSQL.AppendLine(" KEIJO_FL, ");
				sbSQL.AppendLine(" TENSO_FL, ");
				sbSQL.AppendLine(" LOG_FL, ");
				sbSQL.AppendLine(" MNT_YMD, ");
				sbSQL.AppendLine(" DENKU_CD, ");
				sbSQL.AppendLine(" DENKU_RM, ");
				sbSQL.AppendLine(" ZEIDEN_FL, ");
				sbSQL.AppendLine(" GENKAKE_FL, ");
				sbSQL.AppendLine(" SUR_FUGO, ");
				sbSQL.AppendLine(" TANKA_FUGO, ");
				sbSQL.AppendLine(" KNG_FUGO, ");
				sbSQL.AppendLine(" DAIJIN_ZEIKBN, ");
				sbSQL.AppendLine(" KIN, ");
				sbSQL.AppendLine(" ZEIOFF, ");
				sbSQL.AppendLine(" ZEI, ");
				sbSQL.AppendLine(" IKKATUZEI, ");
				sbSQL.AppendLine(" KARI_KMK, ");
				sbSQL.AppendLine(" KASI_KMK, ");
				sbSQL.AppendLine(" KASI_HJO, ");
				sbSQL.AppendLine(" KARI_ZEI_KMK, ");
				sbSQL.AppendLine(" KASI_ZEI_KMK, ");
				sbSQL.AppendLine(" KARI_ZEI_HJO_FL, ");
				sbSQL.AppendLine(" KASI_ZEI_HJO_FL ");
				sbSQL.AppendLine(") ");
				sbSQL.AppendLine("SELECT ");
				// DATA_KBN is always 0 for rows taken from the live tables, and LOG_FL below is
				// likewise fixed at 0. The log-based method writes the caller's data kind here
				// instead.
				sbSQL.AppendLine(" " + Conversions.ToString(0) + " AS DATA_KBN, ");
				sbSQL.AppendLine(" UH.DATA_NO, ");
				sbSQL.AppendLine(" UB.MEI_SEQ, ");
				sbSQL.AppendLine(" UH.DEN_YMD, ");
				sbSQL.AppendLine(" UH.DEN_NO, ");
				sbSQL.AppendLine(" UH.TOKSK_CD, ");
				sbSQL.AppendLine(" UH.TAX_PROC_FL, ");
				sbSQL.AppendLine(" TK.DAIJIN_HJO AS M32_DAIJIN_HJO, ");
				sbSQL.AppendLine(" BK.DAIJIN_BMN AS M28_DAIJIN_BMN, ");
				sbSQL.AppendLine(" UH.TEKI_NM1, ");
				sbSQL.AppendLine(" UH.TEKI_NM2, ");
				sbSQL.AppendLine(" UH.KEIJO_FL, ");
				sbSQL.AppendLine(" UH.TENSO_FL, ");
				sbSQL.AppendLine(" " + Conversions.ToString(0) + " AS LOG_FL, ");
				sbSQL.AppendLine(" UH.MNT_YMD, ");
				sbSQL.AppendLine(" UB.DENKU_CD, ");
				sbSQL.AppendLine(" DK.DENKU_RM, ");
				sbSQL.AppendLine(" DK.ZEIDEN_FL, ");
				sbSQL.AppendLine(" DK.GENKAKE_FL, ");
				sbSQL.AppendLine(" DK.SUR_FUGO, ");
				sbSQL.AppendLine(" DK.TANKA_FUGO, ");
				sbSQL.AppendLine(" DK.KNG_FUGO, ");
				// When the body's tax code has no match in M01_KAZEI_HD, the column gets a single
				// space instead of NULL.
				sbSQL.AppendLine(" ISNULL(KH.DAIJIN_ZEIKBN, ' ') AS DAIJIN_ZEIKBN, ");
				sbSQL.AppendLine(" UB.KIN, ");
				sbSQL.AppendLine(" UB.ZEIOFF, ");
				sbSQL.AppendLine(" UB.ZEI, ");
				sbSQL.AppendLine(" UB.IKKATUZEI, ");
				sbSQL.AppendLine(" DSM.KARI_KMK, ");
				sbSQL.AppendLine("/*  貸方科目 */");
				sbSQL.AppendLine("/*  売上伝区のみ商品種別Mから取得 */");
				// For slip codes 510 and 520, the credit account comes from the product type
				// master when that master holds a non-blank value. For example, code 510 with
				// HNS.DAIJIN_KASI_KMK NULL or '' falls back to DSM.KASI_KMK. Every other code
				// always uses DSM.KASI_KMK.
				sbSQL.AppendLine(" (CASE WHEN (UB.DENKU_CD = '510' OR UB.DENKU_CD = '520') THEN ");
				sbSQL.AppendLine("   (CASE WHEN ISNULL(HNS.DAIJIN_KASI_KMK, '') <> '' THEN HNS.DAIJIN_KASI_KMK ELSE DSM.KASI_KMK END ) ");
				sbSQL.AppendLine(" ELSE DSM.KASI_KMK END ) AS KASI_KMK, ");
				sbSQL.AppendLine("/*  貸方補助 */");
				sbSQL.AppendLine("/*  売上伝区のみ商品種別Mから取得 */");
				sbSQL.AppendLine(" (CASE WHEN (UB.DENKU_CD = '510' OR UB.DENKU_CD = '520') THEN ");
				// Only the THEN branch for codes 510/520 depends on the transfer unit. Denpyo and
				// ToriskGrp try the product type sub-account first, then the customer's
				// sub-account when DSM.KASI_HJO_FL is 1, then DSM.KASI_HJO. Every other unit keeps
				// the product type value or writes ''.
				switch (g_nUriTenkiKbn)
				{
					case genmTenkiKbn.Denpyo:
					case genmTenkiKbn.ToriskGrp:
						{
						sbSQL.AppendLine("   (CASE ");
						sbSQL.AppendLine("         WHEN ISNULL(HNS.DAIJIN_KASI_HJO, '') <> '' THEN HNS.DAIJIN_KASI_HJO  ");
						sbSQL.AppendLine("         WHEN ISNULL(DSM.KASI_HJO_FL, 0) = 1 THEN TK.DAIJIN_HJO ");
						sbSQL.AppendLine("         ELSE ISNULL(DSM.KASI_HJO, '') ");
						sbSQL.AppendLine("         END ) ");
						break;
					}
					default:
						{
						sbSQL.AppendLine("     (CASE WHEN ISNULL(HNS.DAIJIN_KASI_HJO, '') <> '' THEN HNS.DAIJIN_KASI_HJO ELSE '' END ) ");
						break;
					}
				}
				// These outer WHEN/ELSE arms close the CASE opened above and apply only to codes
				// other than 510/520. Such rows get TK.DAIJIN_HJO when KASI_HJO_FL is 1 and
				// DSM.KASI_HJO otherwise, whatever the transfer unit.
				sbSQL.AppendLine(" WHEN ISNULL(DSM.KASI_HJO_FL, 0) = 1 THEN TK.DAIJIN_HJO ");
				sbSQL.AppendLine(" ELSE ISNULL(DSM.KASI_HJO, '') ");
				sbSQL.AppendLine(" END ) AS KASI_HJO, ");
				// The tax-side debit and credit accounts reuse the DSM accounts, and both tax
				// sub-account flags are set to the constant 1.
				sbSQL.AppendLine(" DSM.KARI_KMK AS KARI_ZEI_KMK, ");
				sbSQL.AppendLine(" DSM.KASI_KMK AS KASI_ZEI_KMK, ");
				sbSQL.AppendLine(" 1 AS KARI_ZEI_HJO_FL, ");
				sbSQL.AppendLine(" 1 AS KASI_ZEI_HJO_FL ");
				sbSQL.AppendLine("FROM ");
				sbSQL.AppendLine(" D11_URI_HD AS UH ");
				// All joins are LEFT, but the WHERE clause requires DK.SIWAKE_FL = 1 and a
				// DSM.TENKI_KBN value. A header with no body row, or a body row whose slip code
				// has no C06/C84 entry, therefore yields NULLs that fail those tests and is not
				// inserted.
				sbSQL.AppendLine(" LEFT JOIN D12_URI_BD AS UB ON ");
				sbSQL.AppendLine("  (UH.DATA_NO = UB.DATA_NO AND ");
				sbSQL.AppendLine("   UB.KAISYA_CD = '" + SqlEscape(FK01.gstrKaiCd) + "') ");
				sbSQL.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ");
				sbSQL.AppendLine("  (UB.DENKU_CD = DK.DENKU_CD AND ");
				sbSQL.AppendLine("   DK.KAISYA_CD = '" + SqlEscape(FK01.gstrKaiCd) + "') ");
				sbSQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KH ON ");
				// This is the only join with no company condition; tax headers are matched on the
				// code alone.
				sbSQL.AppendLine("  (UB.KAZEI_CD = KH.KAZEI) ");
				sbSQL.AppendLine(" LEFT JOIN C84_DAIJIN AS DSM ON ");
				sbSQL.AppendLine("  (DK.DENKU_CD = DSM.DENKU_CD AND ");
				sbSQL.AppendLine("   DSM.KAISYA_CD = '" + SqlEscape(FK01.gstrKaiCd) + "') ");
				sbSQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ");
				sbSQL.AppendLine("  (UH.TOKSK_CD = TK.TOKSK_CD AND ");
				sbSQL.AppendLine("   TK.KAISYA_CD = '" + SqlEscape(FK01.gstrKaiCd) + "') ");
				sbSQL.AppendLine(" LEFT JOIN M28_BUKA AS BK ON ");
				sbSQL.AppendLine("  (UH.BUKA_CD = BK.BUKA_CD AND ");
				sbSQL.AppendLine("   BK.KAISYA_CD = '" + SqlEscape(FK01.gstrKaiCd) + "') ");
				sbSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ");
				sbSQL.AppendLine("  (HNS.HIN_SYU_CD = UB.HIN_SYU_CD AND ");
				sbSQL.AppendLine("   HNS.KAISYA_CD = '" + SqlEscape(FK01.gstrKaiCd) + "') ");
				sbSQL.AppendLine("WHERE ");
				// Each WHERE condition ends in " AND " and the final company condition has none.
				// Any new condition must be appended before that last line and must end in AND.
				sbSQL.AppendLine(" DK.SIWAKE_FL = " + Conversions.ToString(1) + " AND ");
				// The three branches choose rows by the header flags. Sumi takes TENSO_FL = 1 and
				// KEIJO_FL = 1. With red/black transfer set to Ari, it takes either TENSO_FL <> 1
				// with KEIJO_FL = 1, or TENSO_FL = 2 with KEIJO_FL = 0. Otherwise it takes only
				// TENSO_FL <> 1 with KEIJO_FL = 1.
				if (g_nOutKbn == genmOutKbn.Sumi)
				{
					sbSQL.AppendLine(" UH.TENSO_FL = " + Conversions.ToString(1) + " AND ");
					sbSQL.AppendLine(" UH.KEIJO_FL = " + Conversions.ToString(1) + " AND ");
				}
				else if (FK01.gunyAKAKUROTENKI_KBN == FKDef.genmAkakuroTenkiKbn.Ari)
				{
					sbSQL.AppendLine(" (");
					sbSQL.AppendLine(" (");
					sbSQL.AppendLine(" UH.TENSO_FL <> " + Conversions.ToString(1) + " AND ");
					sbSQL.AppendLine(" UH.KEIJO_FL = " + Conversions.ToString(1) + " ");
					sbSQL.AppendLine(" ) OR ( ");
					sbSQL.AppendLine(" UH.TENSO_FL = " + Conversions.ToString(2) + " AND ");
					sbSQL.AppendLine(" UH.KEIJO_FL = " + Conversions.ToString(0) + " ");
					sbSQL.AppendLine(" )");
					sbSQL.AppendLine(" ) AND ");
				}
				else
				{
					sbSQL.AppendLine(" UH.TENSO_FL <> " + Conversions.ToString(1) + " AND ");
					sbSQL.AppendLine(" UH.KEIJO_FL = " + Conversions.ToString(1) + " AND ");
				}
				// In slip-date mode each bound is optional and inclusive, and a blank bound after
				// Trim adds no condition. In the other mode only g_sDenYmdFr is used, converted by
				// Com06_DDto99 and matched exactly against SIME_YMD, so g_sDenYmdTo is ignored. A
				// null g_sDenYmdFr makes Trim throw, and the catch returns -255.
				if (g_nSyutuKjn == genmSyutuKjn.DenYmd)
				{
					if (Operators.CompareString(g_sDenYmdFr.Trim(), "", false) != 0)
					{
						sbSQL.AppendLine(" UH.DEN_YMD >= '" + SqlEscape(g_sDenYmdFr) + "' AND ");
					}
					if (Operators.CompareString(g_sDenYmdTo.Trim(), "", false) != 0)
					{
						sbSQL.AppendLine(" UH.DEN_YMD <= '" + SqlEscape(g_sDenYmdTo) + "' AND ");
					}
				}
				else
				{
					if (Operators.CompareString(g_sDenYmdFr.Trim(), "", false) != 0)
					{
						sbSQL.AppendLine(" UH.SIME_YMD = '" + SqlEscape(Com06.Com06_DDto99(g_sDenYmdFr)) + "' AND ");
					}
				}
				// The enum is written as its integer value. The same g_nUriTenkiKbn also picks the
				// sub-account branch above, so the DSM rows and the CASE logic always agree.
				sbSQL.AppendLine(" DSM.TENKI_KBN = " + Conversions.ToString((int)g_nUriTenkiKbn) + " AND ");
				sbSQL.AppendLine(" UH.KAISYA_CD = '" + SqlEscape(FK01.gstrKaiCd) + "' ");
				sSQL = sbSQL.ToString();
				// nRecordsAffected is never examined, so an insert that matches no rows still
				// returns 0.
				lErr = FK01.gcnnMain.RunSql(sSQL, ref nRecordsAffected);
				// Duplicate-key and lock failures get their own messages naming the sales work
				// table. Any other non-Ok result gets a generic failure message.
				if (lErr == Com01Def.Com01Err.PrKeyErr)
				{
					PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" + "\r\n" + "(大臣仕訳ワーク(売上))";
				}
				else if (lErr == Com01Def.Com01Err.LockErr)
				{
					PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" + "\r\n" + "(大臣仕訳ワーク(売上))";
				}
				else if (lErr != Com01Def.Com01Err.Ok)
				{
					PO_ErrMsg = "大臣仕訳ワーク(売上)の追加に失敗しました。";
				}
				else
				{
					functionReturnValue = 0;
				}
			}
			catch (Exception ex)
			{
				// The VB runtime error state is set and then cleared around building the message.
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
				// Frame 0 of a new StackTrace is this method, so the message ends with the
				// declaring type and the method name.
				StackFrame st = new StackTrace().GetFrame(0);
				PO_ErrMsg = ex.Message + "\r\n" + "\r\n" + st.GetMethod().ReflectedType.ToString() + "\r\n" + st.GetMethod().Name;
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
			return functionReturnValue;
		}

		/// <summary>
		/// 大臣仕訳ワークに売上情報を追加する（赤）
		/// </summary>
		/// <returns>-255：エラー、0：正常</returns>
		private static int Insert_WF24_SIWAKE_URI_Aka(int PI_DataNo, string PI_MntYmd, enmDataKbn PI_DataKbn, ref string PO_ErrMsg, string PI_MntYmd_Del = "")
		{
			// Starts as the error code; only an Ok result from RunSql changes it to 0.
			int fncRet = -255;

			string sSQL;
			int nRecordsAffected = 0;
			System.Text.StringBuilder sbSQL = new System.Text.StringBuilder();
			try
			{
				Com01Def.Com01Err lErr;
				PO_ErrMsg = "";
				sbSQL.Length = 0;
				sbSQL.AppendLine("INSERT INTO WF24_SIWAKE_URI (");
				sbSQL.AppendLine(" DATA_KBN, ");
				sbSQL.AppendLine(" DATA_NO, ");
				sbSQL.AppendLine(" MEI_SEQ, ");
				sbSQL.AppendLine(" DEN_YMD, ");
				sbSQL.AppendLine(" DEN_NO, ");
				sbSQL.AppendLine(" TOKSK_CD, ");
				sbSQL.AppendLine(" TAX_PROC_FL, ");
				sbSQL.AppendLine(" M32_DAIJIN_HJO, ");
				sbSQL.AppendLine(" M28_DAIJIN_BMN, ");
				sbSQL.AppendLine(" TEKI_NM1, ");
				sbSQL.AppendLine(" TEKI_NM2, ");
				sbSQL.AppendLine(" KEIJO_FL, ");
				sbSQL.AppendLine(" TENSO_FL, ");
				sbSQL.AppendLine(" LOG_FL, ");
				sbSQL.AppendLine(" MNT_YMD, ");
				sbSQL.AppendLine(" DENKU_CD, ");
				sbSQL.AppendLine(" DENKU_RM, ");
				sbSQL.AppendLine(" ZEIDEN_FL, ");
				sbSQL.AppendLine(" GENKAKE_FL, ");
				sbSQL.AppendLine(" SUR_FUGO, ");
				sbSQL.AppendLine(" TANKA_FUGO, ");
				sbSQL.AppendLine(" KNG_FUGO, ");
				sbSQL.AppendLine(" DAIJIN_ZEIKBN, ");
				sbSQL.AppendLine(" KIN, ");
				sbSQL.AppendLine(" ZEIOFF, ");
				sbSQL.AppendLine(" ZEI, ");
				sbSQL.AppendLine(" IKKATUZEI, ");
				sbSQL.AppendLine(" KARI_KMK, ");
				sbSQL.AppendLine(" KASI_KMK, ");
				sbSQL.AppendLine(" KASI_HJO, ");
				sbSQL.AppendLine(" KARI_ZEI_KMK, ");
				sbSQL.AppendLine(" KASI_ZEI_KMK, ");
				sbSQL.AppendLine(" KARI_ZEI_HJO_FL, ");
				sbSQL.AppendLine(" KASI_ZEI_HJO_FL ");
				sbSQL.AppendLine(") ");
				sbSQL.AppendLine("SELECT ");
				// DATA_KBN carries the caller's enmDataKbn value as an integer, unlike the fixed 0
				// used for live rows.
				sbSQL.AppendLine(" " + Conversions.ToString((int)PI_DataKbn) + " AS DATA_KBN, ");
				sbSQL.AppendLine(" UHL.DATA_NO, ");
				sbSQL.AppendLine(" UBL.MEI_SEQ, ");
				sbSQL.AppendLine(" UHL.DEN_YMD, ");
				sbSQL.AppendLine(" UHL.DEN_NO, ");
				sbSQL.AppendLine(" UHL.TOKSK_CD, ");
				sbSQL.AppendLine(" UHL.TAX_PROC_FL, ");
				sbSQL.AppendLine(" TK.DAIJIN_HJO AS M32_DAIJIN_HJO, ");
				sbSQL.AppendLine(" BK.DAIJIN_BMN AS M28_DAIJIN_BMN, ");
				sbSQL.AppendLine(" UHL.TEKI_NM1, ");
				sbSQL.AppendLine(" UHL.TEKI_NM2, ");
				sbSQL.AppendLine(" UHL.KEIJO_FL, ");
				// For Rireki_Del, TENSO_FL is forced to 2 and LOG_FL to 4, and MNT_YMD is taken
				// from PI_MntYmd_Del rather than from the log header. The log row itself is still
				// selected by PI_MntYmd. Every other data kind copies all three values from the
				// log header.
				if (PI_DataKbn == enmDataKbn.Rireki_Del)
				{
					// 取消 伝送
					sbSQL.AppendLine(" " + Conversions.ToString(2) + " AS TENSO_FL, ");
					sbSQL.AppendLine(" " + Conversions.ToString(4) + " AS LOG_FL, ");
					sbSQL.AppendLine(" '" + SqlEscape(PI_MntYmd_Del) + "' AS MNT_YMD, ");
				}
				else
				{
					sbSQL.AppendLine(" UHL.TENSO_FL, ");
					sbSQL.AppendLine(" UHL.LOG_FL, ");
					sbSQL.AppendLine(" UHL.MNT_YMD, ");
				}
				sbSQL.AppendLine(" UBL.DENKU_CD, ");
				sbSQL.AppendLine(" DK.DENKU_RM, ");
				sbSQL.AppendLine(" DK.ZEIDEN_FL, ");
				sbSQL.AppendLine(" DK.GENKAKE_FL, ");
				sbSQL.AppendLine(" DK.SUR_FUGO, ");
				sbSQL.AppendLine(" DK.TANKA_FUGO, ");
				sbSQL.AppendLine(" DK.KNG_FUGO, ");
				sbSQL.AppendLine(" ISNULL(KH.DAIJIN_ZEIKBN, ' ') AS DAIJIN_ZEIKBN, ");
				sbSQL.AppendLine(" UBL.KIN, ");
				sbSQL.AppendLine(" UBL.ZEIOFF, ");
				sbSQL.AppendLine(" UBL.ZEI, ");
				sbSQL.AppendLine(" UBL.IKKATUZEI, ");
				sbSQL.AppendLine(" DSM.KARI_KMK, ");
				sbSQL.AppendLine("/*  貸方科目 */");
				sbSQL.AppendLine("/*  売上伝区のみ商品種別Mから取得 */");
				// This uses the same credit account and sub-account derivation as the live-table
				// insert, applied to the log body's slip code.
				sbSQL.AppendLine(" (CASE WHEN (UBL.DENKU_CD = '510' OR UBL.DENKU_CD = '520') THEN ");
				sbSQL.AppendLine("   (CASE WHEN ISNULL(HNS.DAIJIN_KASI_KMK, '') <> '' THEN HNS.DAIJIN_KASI_KMK ELSE DSM.KASI_KMK END ) ");
				sbSQL.AppendLine(" ELSE DSM.KASI_KMK END ) AS KASI_KMK, ");
				sbSQL.AppendLine("/*  貸方補助 */");
				sbSQL.AppendLine("/*  売上伝区のみ商品種別Mから取得 */");
				sbSQL.AppendLine(" (CASE WHEN (UBL.DENKU_CD = '510' OR UBL.DENKU_CD = '520') THEN ");
				switch (g_nUriTenkiKbn)
				{
					case genmTenkiKbn.Denpyo:
					case genmTenkiKbn.ToriskGrp:
						{
							sbSQL.AppendLine("   (CASE ");
							sbSQL.AppendLine("         WHEN ISNULL(HNS.DAIJIN_KASI_HJO, '') <> '' THEN HNS.DAIJIN_KASI_HJO  ");
							sbSQL.AppendLine("         WHEN ISNULL(DSM.KASI_HJO_FL, 0) = 1 THEN TK.DAIJIN_HJO ");
							sbSQL.AppendLine("         ELSE ISNULL(DSM.KASI_HJO, '') ");
							sbSQL.AppendLine("         END ) ");
							break;
						}

					default:
						{
							sbSQL.AppendLine("     (CASE WHEN ISNULL(HNS.DAIJIN_KASI_HJO, '') <> '' THEN HNS.DAIJIN_KASI_HJO ELSE '' END ) ");
							break;
						}
				}
				sbSQL.AppendLine(" WHEN ISNULL(DSM.KASI_HJO_FL, 0) = 1 THEN TK.DAIJIN_HJO ");
				sbSQL.AppendLine(" ELSE ISNULL(DSM.KASI_HJO, '') ");
				sbSQL.AppendLine(" END ) AS KASI_HJO, ");
				sbSQL.AppendLine(" DSM.KARI_KMK AS KARI_ZEI_KMK, ");
				sbSQL.AppendLine(" DSM.KASI_KMK AS KASI_ZEI_KMK, ");
				sbSQL.AppendLine(" 1 AS KARI_ZEI_HJO_FL, ");
				sbSQL.AppendLine(" 1 AS KASI_ZEI_HJO_FL ");
				sbSQL.AppendLine("FROM ");
				// The log body is joined on both DATA_NO and MNT_YMD, so only the lines of the
				// same maintenance snapshot pair with a header.
				sbSQL.AppendLine(" DR11_URI_HD_LOG AS UHL ");
				sbSQL.AppendLine(" LEFT JOIN DR12_URI_BD_LOG AS UBL ON ");
				sbSQL.AppendLine("  (UHL.DATA_NO = UBL.DATA_NO AND ");
				sbSQL.AppendLine("   UHL.MNT_YMD = UBL.MNT_YMD AND ");
				sbSQL.AppendLine("   UBL.KAISYA_CD = '" + SqlEscape(FK01.gstrKaiCd) + "') ");
				sbSQL.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ");
				sbSQL.AppendLine("  (UBL.DENKU_CD = DK.DENKU_CD AND ");
				sbSQL.AppendLine("   DK.KAISYA_CD = '" + SqlEscape(FK01.gstrKaiCd) + "') ");
				sbSQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KH ON ");
				// As in the live query, the tax header join has no company condition.
				sbSQL.AppendLine("  (UBL.KAZEI_CD = KH.KAZEI) ");
				sbSQL.AppendLine(" LEFT JOIN C84_DAIJIN AS DSM ON ");
				sbSQL.AppendLine("  (DK.DENKU_CD = DSM.DENKU_CD AND ");
				sbSQL.AppendLine("   DSM.KAISYA_CD = '" + SqlEscape(FK01.gstrKaiCd) + "') ");
				sbSQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ");
				sbSQL.AppendLine("  (UHL.TOKSK_CD = TK.TOKSK_CD AND ");
				sbSQL.AppendLine("   TK.KAISYA_CD = '" + SqlEscape(FK01.gstrKaiCd) + "') ");
				sbSQL.AppendLine(" LEFT JOIN M28_BUKA AS BK ON ");
				sbSQL.AppendLine("  (UHL.BUKA_CD = BK.BUKA_CD AND ");
				sbSQL.AppendLine("   BK.KAISYA_CD = '" + SqlEscape(FK01.gstrKaiCd) + "') ");
				sbSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ");
				sbSQL.AppendLine("  (HNS.HIN_SYU_CD = UBL.HIN_SYU_CD AND ");
				sbSQL.AppendLine("   HNS.KAISYA_CD = '" + SqlEscape(FK01.gstrKaiCd) + "') ");
				sbSQL.AppendLine("WHERE ");
				// There is no TENSO_FL, KEIJO_FL or date filter here. Selection rests only on the
				// slip-code flag, the one DATA_NO/MNT_YMD snapshot, the transfer unit and the
				// company.
				sbSQL.AppendLine(" DK.SIWAKE_FL = " + Conversions.ToString(1) + " AND ");
				// PI_DataNo is an int, so it is embedded unquoted and needs no escaping.
				sbSQL.AppendLine(" UHL.DATA_NO = " + Conversions.ToString(PI_DataNo) + " AND ");
				sbSQL.AppendLine(" UHL.MNT_YMD = '" + SqlEscape(PI_MntYmd) + "' AND ");
				sbSQL.AppendLine(" DSM.TENKI_KBN = " + Conversions.ToString((int)g_nUriTenkiKbn) + " AND ");
				sbSQL.AppendLine(" UHL.KAISYA_CD = '" + SqlEscape(FK01.gstrKaiCd) + "' ");
				sSQL = sbSQL.ToString();
				// As in the live-table insert, the affected-row count is ignored, so a snapshot
				// with no qualifying lines still returns 0.
				lErr = FK01.gcnnMain.RunSql(sSQL, ref nRecordsAffected);
				if (lErr == Com01Def.Com01Err.PrKeyErr)
				{
					PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" + "\r\n" + "(大臣仕訳ワーク(売上))";
				}
				else if (lErr == Com01Def.Com01Err.LockErr)
				{
					PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" + "\r\n" + "(大臣仕訳ワーク(売上))";
				}
				else if (lErr != Com01Def.Com01Err.Ok)
				{
					PO_ErrMsg = "大臣仕訳ワーク(売上)の追加に失敗しました。";
				}
				else
				{
					fncRet = 0;
				}
			}
			catch (Exception ex)
			{
				Microsoft.VisualBasic.CompilerServices.ProjectData.SetProjectError(ex);
				StackFrame st = new StackTrace().GetFrame(0);
				// The message has the same form as in the other method: exception text, a blank
				// line, then the declaring type and the method name.
				PO_ErrMsg = ex.Message + "\r\n" + "\r\n" + st.GetMethod().ReflectedType.ToString() + "\r\n" + st.GetMethod().Name;
				Microsoft.VisualBasic.CompilerServices.ProjectData.ClearProjectError();
			}
			return fncRet;
		}

		/// <summary>
		/// SQL文字列リテラル用に引用符をエスケープする
		/// </summary>
		private static string SqlEscape(string value)
		{
			// Each single quote is doubled so the value can sit inside a '…' literal; for example,
			// A'B becomes A''B. A null input returns null, and string concatenation turns it into
			// nothing, which leaves an empty '' literal in the SQL.
			return value == null ? null : value.Replace("'", "''");
		}
	}
}
