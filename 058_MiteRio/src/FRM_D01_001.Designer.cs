using System;
using System.Diagnostics;
using Microsoft.VisualBasic.CompilerServices;
using MiteRio;

namespace MiteRio
{
	public partial class FRM_D01_001 : FRM_COM01_001
	{
		private int SetSpd_OneLine(int PI_FirstRow, CLS_D01_Mit.gtypMitBd PI_OneBd, ref string PO_ErrMsg)
		{
			int functionReturnValue = -255;
			decimal int_OyakoSur = default;

			try
			{
				PO_ErrMsg = "";
				SpdComm2.gtypSpdInfo argwork_SpdInfo = m_SpdInfo;
				FarPoint.Win.Spread.SheetView work_Spd = spd1_Main;
				bool work_Flg = false;
				//行No.
				spd1_Main.RowHeader.Cells[PI_FirstRow, 0].Value = PI_OneBd.LINE_NO;
				work_Flg = false;
				SpdComm.SetCellValue_Boolean(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[0].Dan, argwork_SpdInfo.Fld[0].Retu, false, ref work_Flg);

				// 非表示列設定
				work_Flg = false;
				SpdComm.SetCellValue_Boolean(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[1].Dan, argwork_SpdInfo.Fld[1].Retu, PI_OneBd.LOSS_FL == FKDef.genmMitLossFl.Sittyu, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_String(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[26].Dan, argwork_SpdInfo.Fld[26].Retu, PI_OneBd.DENKU_CD, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_String(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[2].Dan, argwork_SpdInfo.Fld[2].Retu, PI_OneBd.DENKU_RM, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_Boolean(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[3].Dan, argwork_SpdInfo.Fld[3].Retu, PI_OneBd.JYU_SUMI_FL == FKDef.genmJyuSumiFl.JyutyuZumi, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_String(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[4].Dan, argwork_SpdInfo.Fld[4].Retu, PI_OneBd.HIN_CD, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_String(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[5].Dan, argwork_SpdInfo.Fld[5].Retu, PI_OneBd.HIN_NM1, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_String(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[6].Dan, argwork_SpdInfo.Fld[6].Retu, PI_OneBd.KIKAKU, ref work_Flg);
				if (FK01.gunyUSE_SOUKO == FKDef.genmKyokaKbn.Ari)	// 使用許可ＦＬＧあり
				{
					// 非表示列設定
					work_Flg = false;
					SpdComm.SetCellValue_String(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[27].Dan, argwork_SpdInfo.Fld[27].Retu, PI_OneBd.SOUKO_CD, ref work_Flg);
					work_Flg = false;
					SpdComm.SetCellValue_String(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[7].Dan, argwork_SpdInfo.Fld[7].Retu, PI_OneBd.SOUKO_RM, ref work_Flg);
				}
				// 非表示列設定
				work_Flg = false;
				SpdComm.SetCellValue_String(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[34].Dan, argwork_SpdInfo.Fld[34].Retu, PI_OneBd.HIN_SYU_CD, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_String(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[8].Dan, argwork_SpdInfo.Fld[8].Retu, PI_OneBd.HIN_SYU_RM, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_Integer(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[35].Dan, argwork_SpdInfo.Fld[35].Retu, (int)PI_OneBd.HIN_SYU_BNR, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_Decimal(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[9].Dan, argwork_SpdInfo.Fld[9].Retu, PI_OneBd.SUR, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_String(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[10].Dan, argwork_SpdInfo.Fld[10].Retu, PI_OneBd.TANI_NM, ref work_Flg);

				// 非表示列設定
				work_Flg = false;
				SpdComm.SetCellValue_Date(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[11].Dan, argwork_SpdInfo.Fld[11].Retu, PI_OneBd.MEI_END_YMD, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_String(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[21].Dan, argwork_SpdInfo.Fld[21].Retu, PI_OneBd.KIKAN, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_Decimal(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[12].Dan, argwork_SpdInfo.Fld[12].Retu, PI_OneBd.GENTANKA, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_Decimal(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[13].Dan, argwork_SpdInfo.Fld[13].Retu, PI_OneBd.GENKA, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_Decimal(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[14].Dan, argwork_SpdInfo.Fld[14].Retu, PI_OneBd.TANKA, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_Decimal(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[15].Dan, argwork_SpdInfo.Fld[15].Retu, PI_OneBd.KIN, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_String(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[16].Dan, argwork_SpdInfo.Fld[16].Retu, PI_OneBd.BIKOU, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_String(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[17].Dan, argwork_SpdInfo.Fld[17].Retu, PI_OneBd.BIKOU2, ref work_Flg);

				// 非表示列設定
				work_Flg = false;
				SpdComm.SetCellValue_String(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[36].Dan, argwork_SpdInfo.Fld[36].Retu, PI_OneBd.SIRSK_CD, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_String(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[18].Dan, argwork_SpdInfo.Fld[18].Retu, PI_OneBd.SIRSK_RM, ref work_Flg);
				if (PI_OneBd.SET_OYAKO_FL == FKDef.genmSetOyakoFl.Oya)
				{
					work_Flg = false;
					SpdComm.SetCellValue_String(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[19].Dan, argwork_SpdInfo.Fld[19].Retu, "セット", ref work_Flg);
				}
				else
				{
					work_Flg = false;
					SpdComm.SetCellValue_String(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[19].Dan, argwork_SpdInfo.Fld[19].Retu, "", ref work_Flg);
				}
				work_Flg = false;
				SpdComm.SetCellValue_Decimal(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[20].Dan, argwork_SpdInfo.Fld[20].Retu, PI_OneBd.KOUSEI_SUR, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_Boolean(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[23].Dan, argwork_SpdInfo.Fld[23].Retu, PI_OneBd.CHECK_MK != 0, ref work_Flg);
				if (PI_OneBd.MEI_MEMO.Trim() != "")
				{
					work_Flg = false;
					SpdComm.SetCellValue_String(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[24].Dan, argwork_SpdInfo.Fld[24].Retu, PI_OneBd.MEI_MEMO.Trim().Replace("\r\n", ""), ref work_Flg);
				}
				else
				{
					work_Flg = false;
					SpdComm.SetCellValue_String(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[24].Dan, argwork_SpdInfo.Fld[24].Retu, "", ref work_Flg);
				}
				work_Flg = false;
				SpdComm.SetCellValue_String(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[37].Dan, argwork_SpdInfo.Fld[37].Retu, PI_OneBd.MEI_MEMO, ref work_Flg);
				// 非表示列設定
				work_Flg = false;
				SpdComm.SetCellValue_Integer(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[25].Dan, argwork_SpdInfo.Fld[25].Retu, PI_OneBd.MMEI_SEQ, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_String(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[28].Dan, argwork_SpdInfo.Fld[28].Retu, PI_OneBd.KAZEI_CD, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_String(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[22].Dan, argwork_SpdInfo.Fld[22].Retu, PI_OneBd.KAZEI_RM, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_Integer(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[29].Dan, argwork_SpdInfo.Fld[29].Retu, PI_OneBd.ZEIRIT, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_Decimal(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[30].Dan, argwork_SpdInfo.Fld[30].Retu, PI_OneBd.ZEIOFF, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_Decimal(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[31].Dan, argwork_SpdInfo.Fld[31].Retu, PI_OneBd.ZEI, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_Decimal(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[32].Dan, argwork_SpdInfo.Fld[32].Retu, PI_OneBd.GEN_ZEIOFF, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_Decimal(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[33].Dan, argwork_SpdInfo.Fld[33].Retu, PI_OneBd.GEN_ZEI, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_String(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[38].Dan, argwork_SpdInfo.Fld[38].Retu, PI_OneBd.Hin_JIGYOU_CD, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_Decimal(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[39].Dan, argwork_SpdInfo.Fld[39].Retu, PI_OneBd.Hin_TANI_JUR, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_Decimal(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[40].Dan, argwork_SpdInfo.Fld[40].Retu, PI_OneBd.Hin_HGEN_TNK_NUKI_RENT, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_Decimal(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[41].Dan, argwork_SpdInfo.Fld[41].Retu, PI_OneBd.Hin_MESSON_TNK_NUKI, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_Decimal(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[42].Dan, argwork_SpdInfo.Fld[42].Retu, PI_OneBd.Hin_MESSON_TNK_KOMI, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_Integer(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[43].Dan, argwork_SpdInfo.Fld[43].Retu, (int)PI_OneBd.Hin_ZAIKO_YOUHI, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_Integer(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[44].Dan, argwork_SpdInfo.Fld[44].Retu, (int)PI_OneBd.Hin_GENKA_HOU, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_Decimal(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[51].Dan, argwork_SpdInfo.Fld[51].Retu, PI_OneBd.GenTnk_Standard, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_Decimal(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[52].Dan, argwork_SpdInfo.Fld[52].Retu, PI_OneBd.GenTnk_LastSir, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_Integer(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[45].Dan, argwork_SpdInfo.Fld[45].Retu, (int)PI_OneBd.SET_OYAKO_FL, ref work_Flg);
				if (PI_OneBd.SET_OYAKO_FL != FKDef.genmSetOyakoFl.Ko)
				{
					int_OyakoSur = PI_OneBd.SUR;
				}
				// セット親子フラグが子以外は数量をセット
				work_Flg = false;
				SpdComm.SetCellValue_Decimal(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[46].Dan, argwork_SpdInfo.Fld[46].Retu, int_OyakoSur, ref work_Flg);
				work_Flg = false;
				SpdComm.SetCellValue_String(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[47].Dan, argwork_SpdInfo.Fld[47].Retu, PI_OneBd.HIN_SYU_CD, ref work_Flg);
				if (PI_OneBd.SET_OYAKO_FL != FKDef.genmSetOyakoFl.Ko)
				{
					// セット親子フラグが子以外は品種分類をセット
					work_Flg = false;
					SpdComm.SetCellValue_Integer(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[48].Dan, argwork_SpdInfo.Fld[48].Retu, (int)PI_OneBd.HIN_SYU_BNR, ref work_Flg);
				}
				work_Flg = false;
				SpdComm.SetCellValue_Integer(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[49].Dan, argwork_SpdInfo.Fld[49].Retu, PI_OneBd.SET_MMEI_SEQ, ref work_Flg);
				if (PI_OneBd.SET_OYAKO_FL == FKDef.genmSetOyakoFl.Oya)
				{
					m_SetOyaMaxSeq = m_SetOyaMaxSeq + 1;
					work_Flg = false;
					SpdComm.SetCellValue_Integer(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[50].Dan, argwork_SpdInfo.Fld[50].Retu, m_SetOyaMaxSeq, ref work_Flg);
				}
				else if (PI_OneBd.SET_OYAKO_FL == FKDef.genmSetOyakoFl.Ko)
				{
					work_Flg = false;
					SpdComm.SetCellValue_Integer(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[50].Dan, argwork_SpdInfo.Fld[50].Retu, m_SetOyaMaxSeq, ref work_Flg);
				}
				else
				{
					work_Flg = false;
					SpdComm.SetCellValue_Integer(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[50].Dan, argwork_SpdInfo.Fld[50].Retu, 0, ref work_Flg);
				}
				spd1_Main = work_Spd;
				if (m_GamenKyoka.RowDel == true)
				{
					// 行削除可能
					spd1_Main.Cells[PI_FirstRow + argwork_SpdInfo.Fld[0].Dan, argwork_SpdInfo.Fld[0].Retu].Locked = false;
					SpdComm.SetCellState_Editable(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[0].Dan, argwork_SpdInfo.Fld[0].Retu, true);
				}
				else
				{
					spd1_Main.Cells[PI_FirstRow + argwork_SpdInfo.Fld[0].Dan, argwork_SpdInfo.Fld[0].Retu].Locked = true;
					SpdComm.SetCellState_Editable(ref work_Spd, PI_FirstRow + argwork_SpdInfo.Fld[0].Dan, argwork_SpdInfo.Fld[0].Retu, false);
				}
				spd1_Main = work_Spd;

				// スプレッドのセルﾛｯｸ状態制御（単独）
				SpdSetCellState_OneLine(PI_FirstRow);

				functionReturnValue = 0;

				return functionReturnValue;
			}
			catch (Exception ex)
			{
				PO_ErrMsg = ex.Message + "\r\n\r\n" + new StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() + "\r\n" + new StackTrace().GetFrame(0).GetMethod().Name;
			}

			return functionReturnValue;

		}
	}
}
