/*
 * Copies one line record of type CLS_D01_Mit.gtypMitBd into the spd1_Main grid, starting at row
 * PI_FirstRow. Each value goes to row PI_FirstRow plus the field's Dan and to its Retu column,
 * both read from m_SpdInfo.Fld, indexed either by a C_FLD member or by a plain number. Along the
 * way it advances the form's m_SetOyaMaxSeq counter, so lines must be written in order for set
 * children to get their parent's group number. It ends by setting the delete cell's lock from
 * m_GamenKyoka.RowDel and calling SpdSetCellState_OneLine for the same row. It returns 0, or -255
 * with PO_ErrMsg filled if anything throws.
 */
using System;
using System.Diagnostics;
using MiteRio;

namespace MiteRio
{
	public partial class FRM_D01_001 : FRM_COM01_001
	{
		/// <summary>
		/// PI_FirstRow is the first grid row of the line's block, so a field with Dan 1 written for
		/// PI_FirstRow 6 lands in row 7. PO_ErrMsg is cleared on entry and filled only on failure.
		/// </summary>
		private int SetSpd_OneLine(int PI_FirstRow, CLS_D01_Mit.gtypMitBd PI_OneBd, ref string PO_ErrMsg)
		{
			// Stays -255 unless every write completes, because any exception skips the assignment
			// of 0.
			int functionReturnValue = -255;
			// Starts at 0 and is later written to the Fld[46] cell; only lines that are not set
			// children replace it with SUR.
			decimal wOyakoSur = default;

			try
			{
				PO_ErrMsg = "";
				// Reset to false before every SetCellValue call, so each call starts from false
				// rather than from whatever the previous call left in it.
				bool work_Flg = false;
				//行No.
				spd1_Main.RowHeader.Cells[PI_FirstRow, 0].Value = PI_OneBd.LINE_NO;
				work_Flg = false;
				// A line is always written with its delete box unticked.
				SpdComm.SetCellValue_Boolean(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[(int)C_FLD.GYO_SAKUJYO].Dan, m_SpdInfo.Fld[(int)C_FLD.GYO_SAKUJYO].Retu, false, ref work_Flg);

				// 非表示列設定
				work_Flg = false;
				// Flags become ticks: SITYU only for LOSS_FL Sittyu, RELAY_JYU only for
				// JYU_SUMI_FL JyutyuZumi, and further down KANRI_CHECK_MARK for any non-zero
				// CHECK_MK.
				SpdComm.SetCellValue_Boolean(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[(int)C_FLD.SITYU].Dan, m_SpdInfo.Fld[(int)C_FLD.SITYU].Retu, PI_OneBd.LOSS_FL == FKDef.genmMitLossFl.Sittyu, ref work_Flg);
				work_Flg = false;
				// Numbered Fld indexes address cells by their position in m_SpdInfo.Fld rather
				// than by a C_FLD name, so they must keep pointing at the same fields if the
				// layout of Fld changes.
				SpdComm.SetCellValue_String(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[26].Dan, m_SpdInfo.Fld[26].Retu, PI_OneBd.DENKU_CD, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_String(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[(int)C_FLD.DENKU].Dan, m_SpdInfo.Fld[(int)C_FLD.DENKU].Retu, PI_OneBd.DENKU_RM, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_Boolean(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[(int)C_FLD.RELAY_JYU].Dan, m_SpdInfo.Fld[(int)C_FLD.RELAY_JYU].Retu, PI_OneBd.JYU_SUMI_FL == FKDef.genmJyuSumiFl.JyutyuZumi, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_String(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[(int)C_FLD.SHCD].Dan, m_SpdInfo.Fld[(int)C_FLD.SHCD].Retu, PI_OneBd.HIN_CD, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_String(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[(int)C_FLD.SHNMK1].Dan, m_SpdInfo.Fld[(int)C_FLD.SHNMK1].Retu, PI_OneBd.HIN_NM1, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_String(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[(int)C_FLD.SHNMK2].Dan, m_SpdInfo.Fld[(int)C_FLD.SHNMK2].Retu, PI_OneBd.KIKAKU, ref work_Flg);
				// When the setting is not Ari, neither warehouse cell is written, so both keep
				// whatever the row already held.
				if (FK01.gunyUSE_SOUKO == FKDef.genmKyokaKbn.Ari)	// 使用許可ＦＬＧあり
				{
					// 非表示列設定
					work_Flg = false;
					SpdComm.SetCellValue_String(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[27].Dan, m_SpdInfo.Fld[27].Retu, PI_OneBd.SOUKO_CD, ref work_Flg);
					work_Flg = false;
					SpdComm.SetCellValue_String(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[(int)C_FLD.SOKO].Dan, m_SpdInfo.Fld[(int)C_FLD.SOKO].Retu, PI_OneBd.SOUKO_RM, ref work_Flg);
				}
				// 非表示列設定
				work_Flg = false;
				SpdComm.SetCellValue_String(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[34].Dan, m_SpdInfo.Fld[34].Retu, PI_OneBd.HIN_SYU_CD, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_String(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[(int)C_FLD.SHTCD].Dan, m_SpdInfo.Fld[(int)C_FLD.SHTCD].Retu, PI_OneBd.HIN_SYU_RM, ref work_Flg);
				work_Flg = false;
				// HIN_SYU_BNR is cast to int because it goes through SetCellValue_Integer; the
				// other (int) casts below serve the same purpose.
				SpdComm.SetCellValue_Integer(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[35].Dan, m_SpdInfo.Fld[35].Retu, (int)PI_OneBd.HIN_SYU_BNR, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_Decimal(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[(int)C_FLD.SURYO].Dan, m_SpdInfo.Fld[(int)C_FLD.SURYO].Retu, PI_OneBd.SUR, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_String(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[(int)C_FLD.TANI].Dan, m_SpdInfo.Fld[(int)C_FLD.TANI].Retu, PI_OneBd.TANI_NM, ref work_Flg);

				// 非表示列設定
				work_Flg = false;
				SpdComm.SetCellValue_Date(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[(int)C_FLD.DETAIL_END_YMD].Dan, m_SpdInfo.Fld[(int)C_FLD.DETAIL_END_YMD].Retu, PI_OneBd.MEI_END_YMD, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_String(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[(int)C_FLD.KIKAN_SU].Dan, m_SpdInfo.Fld[(int)C_FLD.KIKAN_SU].Retu, PI_OneBd.KIKAN, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_Decimal(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[(int)C_FLD.GENTAN].Dan, m_SpdInfo.Fld[(int)C_FLD.GENTAN].Retu, PI_OneBd.GENTANKA, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_Decimal(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[(int)C_FLD.GENKA].Dan, m_SpdInfo.Fld[(int)C_FLD.GENKA].Retu, PI_OneBd.GENKA, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_Decimal(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[(int)C_FLD.TANKA].Dan, m_SpdInfo.Fld[(int)C_FLD.TANKA].Retu, PI_OneBd.TANKA, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_Decimal(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[(int)C_FLD.KINGAKU].Dan, m_SpdInfo.Fld[(int)C_FLD.KINGAKU].Retu, PI_OneBd.KIN, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_String(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[(int)C_FLD.TEKICHU_1].Dan, m_SpdInfo.Fld[(int)C_FLD.TEKICHU_1].Retu, PI_OneBd.BIKOU, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_String(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[(int)C_FLD.BIKO_1].Dan, m_SpdInfo.Fld[(int)C_FLD.BIKO_1].Retu, PI_OneBd.BIKOU2, ref work_Flg);

				// 非表示列設定
				work_Flg = false;
				SpdComm.SetCellValue_String(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[36].Dan, m_SpdInfo.Fld[36].Retu, PI_OneBd.SIRSK_CD, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_String(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[(int)C_FLD.SIRCD].Dan, m_SpdInfo.Fld[(int)C_FLD.SIRCD].Retu, PI_OneBd.SIRSK_RM, ref work_Flg);
				// Lines that are not parents get an explicit empty string, so the cell is cleared
				// rather than left holding an earlier "セット".
				if (PI_OneBd.SET_OYAKO_FL == FKDef.genmSetOyakoFl.Oya)
				{
					work_Flg = false;
					SpdComm.SetCellValue_String(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[(int)C_FLD.SET_MARK].Dan, m_SpdInfo.Fld[(int)C_FLD.SET_MARK].Retu, "セット", ref work_Flg);
				}
				else
				{
					work_Flg = false;
					SpdComm.SetCellValue_String(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[(int)C_FLD.SET_MARK].Dan, m_SpdInfo.Fld[(int)C_FLD.SET_MARK].Retu, "", ref work_Flg);
				}
				work_Flg = false;
				SpdComm.SetCellValue_Decimal(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[(int)C_FLD.KAAS].Dan, m_SpdInfo.Fld[(int)C_FLD.KAAS].Retu, PI_OneBd.KOUSEI_SUR, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_Boolean(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[(int)C_FLD.KANRI_CHECK_MARK].Dan, m_SpdInfo.Fld[(int)C_FLD.KANRI_CHECK_MARK].Retu, PI_OneBd.CHECK_MK != 0, ref work_Flg);
				// The visible memo is trimmed and has its CRLF pairs removed, so "  a\r\nb "
				// becomes "ab", while a lone LF is kept. A null MEI_MEMO makes Trim throw, and the
				// method then returns -255.
				if (PI_OneBd.MEI_MEMO.Trim() != "")
				{
					work_Flg = false;
					SpdComm.SetCellValue_String(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[(int)C_FLD.MEISAI_MEMO].Dan, m_SpdInfo.Fld[(int)C_FLD.MEISAI_MEMO].Retu, PI_OneBd.MEI_MEMO.Trim().Replace("\r\n", ""), ref work_Flg);
				}
				else
				{
					work_Flg = false;
					SpdComm.SetCellValue_String(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[(int)C_FLD.MEISAI_MEMO].Dan, m_SpdInfo.Fld[(int)C_FLD.MEISAI_MEMO].Retu, "", ref work_Flg);
				}
				work_Flg = false;
				// Fld[37] receives the memo exactly as stored, untrimmed and with its line breaks.
				SpdComm.SetCellValue_String(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[37].Dan, m_SpdInfo.Fld[37].Retu, PI_OneBd.MEI_MEMO, ref work_Flg);
				// 非表示列設定
				work_Flg = false;
				SpdComm.SetCellValue_Integer(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[25].Dan, m_SpdInfo.Fld[25].Retu, PI_OneBd.MMEI_SEQ, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_String(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[28].Dan, m_SpdInfo.Fld[28].Retu, PI_OneBd.KAZEI_CD, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_String(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[(int)C_FLD.ZEIKB].Dan, m_SpdInfo.Fld[(int)C_FLD.ZEIKB].Retu, PI_OneBd.KAZEI_RM, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_Integer(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[29].Dan, m_SpdInfo.Fld[29].Retu, PI_OneBd.ZEIRIT, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_Decimal(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[30].Dan, m_SpdInfo.Fld[30].Retu, PI_OneBd.ZEIOFF, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_Decimal(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[31].Dan, m_SpdInfo.Fld[31].Retu, PI_OneBd.ZEI, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_Decimal(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[32].Dan, m_SpdInfo.Fld[32].Retu, PI_OneBd.GEN_ZEIOFF, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_Decimal(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[33].Dan, m_SpdInfo.Fld[33].Retu, PI_OneBd.GEN_ZEI, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_String(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[38].Dan, m_SpdInfo.Fld[38].Retu, PI_OneBd.Hin_JIGYOU_CD, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_Decimal(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[39].Dan, m_SpdInfo.Fld[39].Retu, PI_OneBd.Hin_TANI_JUR, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_Decimal(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[40].Dan, m_SpdInfo.Fld[40].Retu, PI_OneBd.Hin_HGEN_TNK_NUKI_RENT, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_Decimal(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[41].Dan, m_SpdInfo.Fld[41].Retu, PI_OneBd.Hin_MESSON_TNK_NUKI, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_Decimal(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[42].Dan, m_SpdInfo.Fld[42].Retu, PI_OneBd.Hin_MESSON_TNK_KOMI, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_Integer(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[43].Dan, m_SpdInfo.Fld[43].Retu, (int)PI_OneBd.Hin_ZAIKO_YOUHI, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_Integer(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[44].Dan, m_SpdInfo.Fld[44].Retu, (int)PI_OneBd.Hin_GENKA_HOU, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_Decimal(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[51].Dan, m_SpdInfo.Fld[51].Retu, PI_OneBd.GenTnk_Standard, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_Decimal(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[52].Dan, m_SpdInfo.Fld[52].Retu, PI_OneBd.GenTnk_LastSir, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_Integer(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[45].Dan, m_SpdInfo.Fld[45].Retu, (int)PI_OneBd.SET_OYAKO_FL, ref work_Flg);
				// For a parent with SUR 5, the Fld[46] cell gets 5; a plain line gets its own SUR;
				// a child gets 0, because wOyakoSur keeps its default.
				if (PI_OneBd.SET_OYAKO_FL != FKDef.genmSetOyakoFl.Ko)
				{
					wOyakoSur = PI_OneBd.SUR;
				}
				// セット親子フラグが子以外は数量をセット
				work_Flg = false;
				SpdComm.SetCellValue_Decimal(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[46].Dan, m_SpdInfo.Fld[46].Retu, wOyakoSur, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_String(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[47].Dan, m_SpdInfo.Fld[47].Retu, PI_OneBd.HIN_SYU_CD, ref work_Flg);
				// For a child line the Fld[48] cell is not written and keeps its current content.
				if (PI_OneBd.SET_OYAKO_FL != FKDef.genmSetOyakoFl.Ko)
				{
					// セット親子フラグが子以外は品種分類をセット
					work_Flg = false;
					SpdComm.SetCellValue_Integer(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[48].Dan, m_SpdInfo.Fld[48].Retu, (int)PI_OneBd.HIN_SYU_BNR, ref work_Flg);
				}
				work_Flg = false;
				SpdComm.SetCellValue_Integer(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[49].Dan, m_SpdInfo.Fld[49].Retu, PI_OneBd.SET_MMEI_SEQ, ref work_Flg);
				// Each parent increments the shared counter and writes the new value, a child
				// writes the current value, and a plain line writes 0. Written in the order
				// parent, child, child, plain, parent, child from a counter of 0, the Fld[50]
				// cells read 1, 1, 1, 0, 2, 2. This method only ever increments the counter; it
				// never resets it.
				if (PI_OneBd.SET_OYAKO_FL == FKDef.genmSetOyakoFl.Oya)
				{
					m_SetOyaMaxSeq = m_SetOyaMaxSeq + 1;
					work_Flg = false;
					SpdComm.SetCellValue_Integer(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[50].Dan, m_SpdInfo.Fld[50].Retu, m_SetOyaMaxSeq, ref work_Flg);
				}
				else if (PI_OneBd.SET_OYAKO_FL == FKDef.genmSetOyakoFl.Ko)
				{
					work_Flg = false;
					SpdComm.SetCellValue_Integer(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[50].Dan, m_SpdInfo.Fld[50].Retu, m_SetOyaMaxSeq, ref work_Flg);
				}
				else
				{
					work_Flg = false;
					SpdComm.SetCellValue_Integer(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[50].Dan, m_SpdInfo.Fld[50].Retu, 0, ref work_Flg);
				}
				// When rows may be deleted, the delete box is unlocked and made editable;
				// otherwise it is locked and made read-only. Both the cell's Locked flag and
				// SpdComm's editable state are set.
				if (m_GamenKyoka.RowDel == true)
				{
					// 行削除可能
					spd1_Main.Cells[PI_FirstRow + m_SpdInfo.Fld[(int)C_FLD.GYO_SAKUJYO].Dan, m_SpdInfo.Fld[(int)C_FLD.GYO_SAKUJYO].Retu].Locked = false;
					SpdComm.SetCellState_Editable(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[(int)C_FLD.GYO_SAKUJYO].Dan, m_SpdInfo.Fld[(int)C_FLD.GYO_SAKUJYO].Retu, true);
				}
				else
				{
					spd1_Main.Cells[PI_FirstRow + m_SpdInfo.Fld[(int)C_FLD.GYO_SAKUJYO].Dan, m_SpdInfo.Fld[(int)C_FLD.GYO_SAKUJYO].Retu].Locked = true;
					SpdComm.SetCellState_Editable(ref spd1_Main, PI_FirstRow + m_SpdInfo.Fld[(int)C_FLD.GYO_SAKUJYO].Dan, m_SpdInfo.Fld[(int)C_FLD.GYO_SAKUJYO].Retu, false);
				}

				// スプレッドのセルﾛｯｸ状態制御（単独）
				SpdSetCellState_OneLine(PI_FirstRow);

				// Set only after SpdSetCellState_OneLine, the last step, has returned.
				functionReturnValue = 0;

				return functionReturnValue;
			}
			catch (Exception ex)
			{
				// Frame 0 of a new StackTrace is this method, so the text is the exception
				// message, a blank line, then "MiteRio.FRM_D01_001" and "SetSpd_OneLine" on
				// separate lines.
				PO_ErrMsg = ex.Message + "\r\n\r\n" + new StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() + "\r\n" + new StackTrace().GetFrame(0).GetMethod().Name;
			}

			// Reached only after an exception, and returns the -255 set at the start.
			return functionReturnValue;

		}
	}
}
