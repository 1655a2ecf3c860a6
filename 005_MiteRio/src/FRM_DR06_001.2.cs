using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Com4.DbUtil;
using FarPoint.Win;


namespace MiteRio
{
    partial class FRM_DR06_001 : FRM_COM01_001
    {
        #region メソッド・プロパティ

        #region ロード処理

        /// <summary>
        /// 更新日時DataTableをクラスへ読み込み
        /// </summary>
        private int RefreshRireki(ref string PO_ErrMsg)
        {
            int functionReturnValue = -255;

            try
            {
                PO_ErrMsg = "";

                // Old tooltips are cleared first so the summary tooltip from the previously shown
                // version does not stay on the label.
                ToolTip1.RemoveAll();
                // ラベルへ文字セット
                typHd Hd = m_Rireki[m_nRirekiPos];

                SetZeiKbnText(Hd.GENKAKE_FL, Hd.TAX_PROC_FL);

                if (Hd.SIME_TYPE == FKDef.genmSimeType.Tudo)
                {
                    Ani_ProgressRev1.Text = "都度";
                }
                else
                {
                    Ani_ProgressRev1.Text = "月締";
                }
                lblTokskNm1.Text = Hd.TOKSK_NM1;
                lblTokskNm2.Text = Hd.TOKSK_NM2;
                lblDenYmd.Text = Com06.ToYMDFormat(Hd.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD);
                lblSiyoNittei.Text = Hd.SIYO_NITTEI;
                // A blank date string leaves the label empty rather than going through the date
                // conversion. The date part is formatted with invariant culture so the slashes
                // stay fixed. The weekday uses the current culture.
                if (Hd.START_YMD.Trim() != "")
                {
                    DateTime wkDate = Com06.Com06_ToDate(Hd.START_YMD, Com06.DATESTR_TYPE.YMD);
                    lblStartYmd.Text = wkDate.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) + wkDate.ToString("(ddd)");
                }
                else
                {
                    lblStartYmd.Text = "";
                }

                if (Hd.KIKAN_END_YMD.Trim() != "")
                {
                    DateTime wkDate = Com06.Com06_ToDate(Hd.KIKAN_END_YMD, Com06.DATESTR_TYPE.YMD);
                    lblKikanEndYmd.Text = wkDate.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) + wkDate.ToString("(ddd)");
                }
                else
                {
                    lblKikanEndYmd.Text = "";
                }

                if (Hd.HAIT_YMD.Trim() != "")
                {
                    DateTime wkDate = Com06.Com06_ToDate(Hd.HAIT_YMD, Com06.DATESTR_TYPE.YMD);
                    lblHaitYmd.Text = wkDate.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) + wkDate.ToString("(ddd)");
                }
                else
                {
                    lblHaitYmd.Text = "";
                }
                lblHaitTime.Text = Hd.HAIT_TIME;
                lblHaitKbn.Text = Hd.HAIT_KBN_NM;
                lblHaitJoken.Text = Hd.HAIT_JOKEN;

                if (Hd.END_YMD.Trim() != "")
                {
                    DateTime wkDate = Com06.Com06_ToDate(Hd.END_YMD, Com06.DATESTR_TYPE.YMD);
                    lblEndYmd.Text = wkDate.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) + wkDate.ToString("(ddd)");
                }
                else
                {
                    lblEndYmd.Text = "";
                }

                lblHenkTime.Text = Hd.HENK_TIME;
                lblHenkKbn.Text = Hd.HENK_KBN_NM;
                lblHenkJoken.Text = Hd.HENK_JOKEN;
                lblKikan.Text = Hd.KIKAN;
                lblTanCd.Text = Hd.TAN_CD;
                lblTanRm.Text = Hd.TAN_RM;
                lblJigyouRm.Text = Hd.JIGYOU_RM;
                lblGotantou.Text = Hd.GOTANTOU;
                lblNounyuCd.Text = Hd.NOUNYU_CD;
                lblNounyuNm1.Text = Hd.NOUNYU_NM1;
                lblNounyuNm2.Text = Hd.NOUNYU_NM2;
                lblPostNo.Text = Hd.POST_NO;
                lblAdr1.Text = Hd.ADR1;
                lblAdr2.Text = Hd.ADR2;
                lblTelNo.Text = Hd.TELNO;
                lblTikuCd.Text = Hd.TIKU_CD;
                lblTikuNm.Text = Hd.TIKU_NM;
                lblTokskTno.Text = Hd.TOKSK_TNO; // 取引先担当者
                lblKenmei.Text = Hd.KENMEI; // 件名
                lblTekiCd.Text = Hd.TEKI_CD; // 摘要
                lblTekiNm1.Text = Hd.TEKI_NM1; // 摘要
                lblTekiNm2.Text = Hd.TEKI_NM2; // 摘要
                ToolTip1.SetToolTip(lblTekiNm1, Hd.TEKI_NM1);

                // Any value other than Cash or Mae, including unknown ones, checks the Kake
                // option.
                switch (Hd.GENKAKE_FL)
                {
                    case FKDef.genmGenKakeFl.Cash:
                        {
                            radGenkakeFl_Cash.Checked = true;
                            break;
                        }

                    case FKDef.genmGenKakeFl.Mae:
                        {
                            radGenkakeFl_Mae.Checked = true;
                            break;
                        }
                    default:
                        {
                            radGenkakeFl_Kake.Checked = true;
                            break;
                        }
                }

                // The untouched memo is kept in MDL_Main.g_sMemo, while the label gets a
                // single-line form. CR and LF each become a space, so "a\r\nb" shows as "a  b".
                MDL_Main.g_sMemo = Hd.MEMO; // メモ
                lblMemo.Text = Hd.MEMO.Trim().Replace("\r", " ").Replace("\n", " "); // メモ

                lblTorihikiHou.Text = Hd.TORIHIKI_HOU; // 取引方法
                lblSiharai.Text = Hd.SIHARAI_NM; // 支払条件名
                lblMokuteki.Text = Hd.MOKUTEKI_NM; // 目的名

                if (Hd.IMPORT_FL == 0)
                {
                    lblImport.Visible = false; // 取り込みラベル
                }
                else
                {
                    lblImport.Visible = true; // 取り込みラベル
                }

                lblFilePath.Text = Hd.FILE_PATH;  // 添付ファイル名
                // The path is only clickable when it contains a backslash. A bare file name gets
                // an empty link area and plain black text, so clicking it does nothing.
                if (Hd.FILE_PATH.Contains(@"\")) // \で区切られているかどうか
                {
                    lblFilePath.LinkArea = new LinkArea(0, Hd.FILE_PATH.Length);
                    lblFilePath.ForeColor = LinkLabel.DefaultForeColor;
                    lblFilePath.LinkBehavior = LinkBehavior.HoverUnderline; // カーソルが合ったら下線付加する

                }
                else
                {
                    lblFilePath.LinkArea = new LinkArea(0, 0);
                    lblFilePath.ForeColor = Color.Black;
                    lblFilePath.LinkBehavior = LinkBehavior.NeverUnderline;
                }

                Hd = default(typHd);

                // 明細
                if (SetSpdFromList(m_Rireki[m_nRirekiPos].Bd, ref PO_ErrMsg) != 0)
                {
                    return functionReturnValue;
                }

                // 金額
                typHd KIN_Def = m_Rireki[m_nRirekiPos];

                SetNumericLabelText(lblRentalSum, KIN_Def.Rental_Sum); // レンタル金額計
                SetNumericLabelText(lblHanbaiSum, KIN_Def.Hanbai_Sum); // 販売金額計
                SetNumericLabelText(lblOtherSum, KIN_Def.Other_Sum); // その他金額計
                SetNumericLabelText(lblArariGak, KIN_Def.ArariGak); // 粗利額
                SetNumericLabelText(lblArariRitu, KIN_Def.ArariRit); // 粗利率
                SetNumericLabelText(lblInpKinSum, KIN_Def.KIN_Sum); // 入力金額計
                SetNumericLabelText(lblZeiSum, KIN_Def.ZEI_Denpyo); // 見積単位消費税金額
                // Tax-exempt and any other modes hide both the total and its caption. The value is
                // still written to lblZeiSum before this.
                switch (KIN_Def.TAX_PROC_FL)
                {
                    case FKDef.genmTaxProcFl.DenSoto: // 「見積単位外税」か
                    case FKDef.genmTaxProcFl.DenMeisaiSoto: // 「明細単位外税」か
                        {
                            lblZeiSum_Title.Text = "外税計"; // 見積単位外税 //見積金額
                            lblZeiSum_Title.Visible = true;
                            lblZeiSum.Visible = true;
                            break;
                        }

                    case FKDef.genmTaxProcFl.DenUti: // 見積単位内税
                        {
                            lblZeiSum_Title.Text = "内税計"; // 見積単位内税 //見積金額内税
                            lblZeiSum_Title.Visible = true;
                            lblZeiSum.Visible = true;
                            break;
                        }

                    default:
                        {
                            lblZeiSum_Title.Text = ""; // 課せざる場合は見積金額外税を表示しない
                            lblZeiSum_Title.Visible = false;
                            lblZeiSum.Visible = false;
                            break;
                        }
                }
                SetNumericLabelText(lblGokeiKin, KIN_Def.GokeiKin); // 見積金額合計
                SetNumericLabelText(lblJurSum, KIN_Def.Jur_Sum); // 受注金額計

                KIN_Def = default(typHd);

                // The position is shown one-based, so index 0 appears as 1.
                lblRirekiPos.Text = (m_nRirekiPos + 1).ToString();
                lblInpManRm.Text = m_Rireki[m_nRirekiPos].INPMAN_RM;
                lblMntYmd.Text = m_Rireki[m_nRirekiPos].MNT_YMD;
                switch (m_Rireki[m_nRirekiPos].LOG_FL)
                {
                    case FKDef.genmLogKbn.Insert:
                        {
                            lblLogFl.Text = "新規";
                            lblLogFl.ForeColor = Color.Green;
                            break;
                        }

                    case FKDef.genmLogKbn.Update:
                        {
                            lblLogFl.Text = "修正後";
                            lblLogFl.ForeColor = Color.Blue;
                            break;
                        }

                    case FKDef.genmLogKbn.Delete:
                        {
                            lblLogFl.Text = "削除前";
                            lblLogFl.ForeColor = Color.Red;
                            break;
                        }

                    // This enum's MAX value is used as the mark for the current live record, not
                    // for a saved log entry.
                    case FKDef.genmLogKbn.MAX_FKDef_genmLogKbn:
                        {
                            lblLogFl.Text = "現在";
                            lblLogFl.ForeColor = Color.Black;
                            break;
                        }
                    default:
                        {
                            lblLogFl.Text = "(不明)";
                            lblLogFl.ForeColor = Color.Black;
                            break;
                        }
                }

                //ボタンの太字非太字
                if (m_nRirekiPos > 0)
                {
                    btnMoveFirst.Font = m_fntBold;
                    btnMovePrevious.Font = m_fntBold;
                }
                else
                {
                    btnMoveFirst.Font = m_fntUnBold;
                    btnMovePrevious.Font = m_fntUnBold;
                }

                if (m_nRirekiPos < (m_Rireki.Count - 1))
                {
                    btnMoveLast.Font = m_fntBold;
                    btnMoveNext.Font = m_fntBold;
                }
                else
                {
                    btnMoveLast.Font = m_fntUnBold;
                    btnMoveNext.Font = m_fntUnBold;
                }

                lblMntPgId.Text = m_Rireki[m_nRirekiPos].MNT_PG_ID;
                lblMntPcNm.Text = m_Rireki[m_nRirekiPos].MNT_PC_NM;

                // The method returns 0 only after every step has run. Any exception leaves -255
                // and fills PO_ErrMsg with the message and method name.
                functionReturnValue = 0;
            }

            catch (Exception ex)
            {
                // Frame 0 of a new stack trace is this method itself, so the message names this
                // method even though the exception came from deeper down.
                StackFrame stackFrame = new System.Diagnostics.StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + stackFrame.GetMethod().ReflectedType.ToString() + "\r\n" + stackFrame.GetMethod().Name;
            }
            return functionReturnValue;
        }

        /// <summary>
        /// 見積明細からSPREADへ
        /// </summary>
        private int SetSpdFromList(List<typBd> PI_Bd, ref string PO_ErrMsg)
        {
            int functionReturnValue = -255;

            try
            {
                PO_ErrMsg = "";
                int i;
                int wkRow;
                bool wkb;
                string wkMemoStr;
                FarPoint.Win.Spread.SheetView wkSpd;
                bool wkFlg;

                // The sheet must be resized before any cell is written, because rows past the old
                // row count would not exist yet.
                if (SpdResizeRowCount(ref PO_ErrMsg) != 0)
                {
                    return functionReturnValue;
                }

                // This is a ref to the field, so changes to m_SpdInfo show through and its layout
                // is not copied for each line.
                ref SpdComm2.gtypSpdInfo refSpdInfo = ref m_SpdInfo;
                // An empty Bd writes nothing, and the resize above has already cleared the sheet,
                // so an empty version shows no rows.
                for (i = 0; i <= PI_Bd.Count - 1; i++)
                {
                    // This is the first sheet row of line i. Each field then adds its own Dan
                    // offset inside the line. For example, with DanSuu 2, line 3 starts at row 6
                    // and a field with Dan 1 goes to row 7.
                    wkRow = i * refSpdInfo.DanSuu; // 段によって行位置自動計算

                    spd1_Main.RowHeader.Cells[wkRow, 0].Value = PI_Bd[i].LINE_NO;

                    // 伝票摘要
                    ref SpdComm2.gtypSpdFldInfo refSpdFldInfo = ref refSpdInfo.Fld[0];
                    // Each cell write works on a local copy of the sheet reference, because the
                    // helper takes the sheet by ref. The possibly replaced reference is then
                    // written back to spd1_Main. The changed flag is reset before every call and
                    // never read.
                    wkSpd = spd1_Main; wkFlg = false;
                    SpdComm.SetCellValue_String(ref wkSpd, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, PI_Bd[i].DENKU_RM, ref wkFlg);
                    spd1_Main = wkSpd;

                    refSpdFldInfo = ref refSpdInfo.Fld[1];
                    wkSpd = spd1_Main; wkFlg = false;
                    SpdComm.SetCellValue_String(ref wkSpd, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, PI_Bd[i].SYUKKA_FL_NM, ref wkFlg);
                    spd1_Main = wkSpd;
                    refSpdFldInfo = ref refSpdInfo.Fld[2];
                    wkSpd = spd1_Main; wkFlg = false;
                    SpdComm.SetCellValue_String(ref wkSpd, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, PI_Bd[i].HIN_CD, ref wkFlg);
                    spd1_Main = wkSpd;
                    refSpdFldInfo = ref refSpdInfo.Fld[3];
                    wkSpd = spd1_Main; wkFlg = false;
                    SpdComm.SetCellValue_String(ref wkSpd, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, PI_Bd[i].HIN_NM1, ref wkFlg);
                    spd1_Main = wkSpd;
                    refSpdFldInfo = ref refSpdInfo.Fld[4];
                    wkSpd = spd1_Main; wkFlg = false;
                    SpdComm.SetCellValue_String(ref wkSpd, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, PI_Bd[i].KIKAKU, ref wkFlg);
                    spd1_Main = wkSpd;
                    // A cell note holding the full text is only attached when the value runs past
                    // 20 bytes. Otherwise any note left from a previous version in the same reused
                    // row is removed.
                    if (Com06.GetByteLength(PI_Bd[i].KIKAKU) > 20)
                    {
                        spd1_Main.Cells[wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu].Note = PI_Bd[i].KIKAKU;
                    }
                    else
                    {
                        spd1_Main.Cells[wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu].ResetNote();
                    }

                    // The warehouse column is only filled when warehouses are in use. If they are
                    // not, that cell keeps whatever it held before.
                    if (FK01.gunyUSE_SOUKO == FKDef.genmKyokaKbn.Ari) // 倉庫使用する場合
                    {
                        refSpdFldInfo = ref refSpdInfo.Fld[5];
                        wkSpd = spd1_Main; wkFlg = false;
                        SpdComm.SetCellValue_String(ref wkSpd, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, PI_Bd[i].SOUKO_RM, ref wkFlg);
                        spd1_Main = wkSpd;
                    }

                    refSpdFldInfo = ref refSpdInfo.Fld[6];
                    wkSpd = spd1_Main; wkFlg = false;
                    SpdComm.SetCellValue_String(ref wkSpd, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, PI_Bd[i].HIN_SYU_RM, ref wkFlg);
                    spd1_Main = wkSpd;
                    refSpdFldInfo = ref refSpdInfo.Fld[7];
                    wkSpd = spd1_Main; wkFlg = false;
                    SpdComm.SetCellValue_Decimal(ref wkSpd, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, PI_Bd[i].SUR, ref wkFlg);
                    spd1_Main = wkSpd;
                    refSpdFldInfo = ref refSpdInfo.Fld[8];
                    wkSpd = spd1_Main; wkFlg = false;
                    SpdComm.SetCellValue_String(ref wkSpd, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, PI_Bd[i].TANI_NM, ref wkFlg);
                    spd1_Main = wkSpd;
                    refSpdFldInfo = ref refSpdInfo.Fld[9];
                    wkSpd = spd1_Main; wkFlg = false;
                    SpdComm.SetCellValue_Date(ref wkSpd, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, PI_Bd[i].MEI_END_YMD, ref wkFlg);
                    spd1_Main = wkSpd;
                    // Fld[19] is written between Fld[9] and Fld[10]. Each field goes to its own
                    // Dan and Retu, so the order of writing does not change where a value lands.
                    refSpdFldInfo = ref refSpdInfo.Fld[19];
                    wkSpd = spd1_Main; wkFlg = false;
                    SpdComm.SetCellValue_String(ref wkSpd, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, PI_Bd[i].KIKAN, ref wkFlg);
                    spd1_Main = wkSpd;
                    refSpdFldInfo = ref refSpdInfo.Fld[10];
                    wkSpd = spd1_Main; wkFlg = false;
                    SpdComm.SetCellValue_Decimal(ref wkSpd, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, PI_Bd[i].GENTANKA, ref wkFlg);
                    spd1_Main = wkSpd;
                    refSpdFldInfo = ref refSpdInfo.Fld[11];
                    wkSpd = spd1_Main; wkFlg = false;
                    SpdComm.SetCellValue_Decimal(ref wkSpd, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, PI_Bd[i].GENKA, ref wkFlg);
                    spd1_Main = wkSpd;
                    refSpdFldInfo = ref refSpdInfo.Fld[12];
                    wkSpd = spd1_Main; wkFlg = false;
                    SpdComm.SetCellValue_Decimal(ref wkSpd, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, PI_Bd[i].TANKA, ref wkFlg);
                    spd1_Main = wkSpd;
                    refSpdFldInfo = ref refSpdInfo.Fld[13];
                    wkSpd = spd1_Main; wkFlg = false;
                    SpdComm.SetCellValue_Decimal(ref wkSpd, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, PI_Bd[i].KIN, ref wkFlg);
                    spd1_Main = wkSpd;
                    refSpdFldInfo = ref refSpdInfo.Fld[14];
                    wkSpd = spd1_Main; wkFlg = false;
                    SpdComm.SetCellValue_String(ref wkSpd, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, PI_Bd[i].BIKOU, ref wkFlg);
                    spd1_Main = wkSpd;
                    if (Com06.GetByteLength(PI_Bd[i].BIKOU) > 20)
                    {
                        spd1_Main.Cells[wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu].Note = PI_Bd[i].BIKOU;
                    }
                    else
                    {
                        spd1_Main.Cells[wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu].ResetNote();
                    }
                    refSpdFldInfo = ref refSpdInfo.Fld[15];
                    wkSpd = spd1_Main; wkFlg = false;
                    SpdComm.SetCellValue_String(ref wkSpd, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, PI_Bd[i].BIKOU2, ref wkFlg);
                    spd1_Main = wkSpd;
                    if (Com06.GetByteLength(PI_Bd[i].BIKOU2) > 20)
                    {
                        spd1_Main.Cells[wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu].Note = PI_Bd[i].BIKOU2;
                    }
                    else
                    {
                        spd1_Main.Cells[wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu].ResetNote();
                    }
                    refSpdFldInfo = ref refSpdInfo.Fld[16];
                    wkSpd = spd1_Main; wkFlg = false;
                    SpdComm.SetCellValue_String(ref wkSpd, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, PI_Bd[i].SIRSK_RM, ref wkFlg);
                    spd1_Main = wkSpd;
                    refSpdFldInfo = ref refSpdInfo.Fld[17];
                    string wkOYAKO = "";
                    // Only parent set lines get the label. Child lines and plain lines both show
                    // an empty cell.
                    if (PI_Bd[i].SET_OYAKO_FL == FKDef.genmSetOyakoFl.Oya)
                    {
                        wkOYAKO = "セット";
                    }
                    else
                    {
                        wkOYAKO = "";
                    }
                    wkSpd = spd1_Main; wkFlg = false;
                    SpdComm.SetCellValue_String(ref wkSpd, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, wkOYAKO, ref wkFlg);
                    spd1_Main = wkSpd;
                    refSpdFldInfo = ref refSpdInfo.Fld[18];
                    wkSpd = spd1_Main; wkFlg = false;
                    SpdComm.SetCellValue_Decimal(ref wkSpd, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, PI_Bd[i].KOUSEI_SUR, ref wkFlg);
                    spd1_Main = wkSpd;
                    refSpdFldInfo = ref refSpdInfo.Fld[20];
                    wkSpd = spd1_Main; wkFlg = false;
                    SpdComm.SetCellValue_String(ref wkSpd, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, PI_Bd[i].KAZEI_RM, ref wkFlg);
                    spd1_Main = wkSpd;
                    refSpdFldInfo = ref refSpdInfo.Fld[21];
                    // Any CHECK_MK other than 0 shows as checked.
                    wkb = PI_Bd[i].CHECK_MK == 0 ? false : true;
                    wkSpd = spd1_Main; wkFlg = false;
                    SpdComm.SetCellValue_Boolean(ref wkSpd, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, wkb, ref wkFlg);
                    spd1_Main = wkSpd;

                    refSpdFldInfo = ref refSpdInfo.Fld[22];
                    // The line breaks are stripped for the cell itself, while the note keeps the
                    // memo exactly as stored. A memo that is only whitespace is treated as empty,
                    // and its cell and note are cleared.
                    if (PI_Bd[i].MEI_MEMO.Trim() != "")
                    {
                        wkMemoStr = PI_Bd[i].MEI_MEMO.Replace("\r\n", "");
                        wkSpd = spd1_Main; wkFlg = false;
                        SpdComm.SetCellValue_String(ref wkSpd, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, wkMemoStr, ref wkFlg);
                        spd1_Main = wkSpd;
                        spd1_Main.Cells[wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu].Note = PI_Bd[i].MEI_MEMO;
                    }
                    else
                    {
                        wkSpd = spd1_Main; wkFlg = false;
                        SpdComm.SetCellValue_String(ref wkSpd, wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu, "", ref wkFlg);
                        spd1_Main = wkSpd;
                        spd1_Main.Cells[wkRow + refSpdFldInfo.Dan, refSpdFldInfo.Retu].ResetNote();
                    }


                }
                functionReturnValue = 0;
            }

            catch (Exception ex)
            {
                StackFrame stackFrame = new System.Diagnostics.StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + stackFrame.GetMethod().ReflectedType.ToString() + "\r\n" + stackFrame.GetMethod().Name;
            }
            return functionReturnValue;
        }

        // SPREADの行数を、クラスの明細数に合わせる
        private int SpdResizeRowCount(ref string PO_ErrMsg)
        {
            int functionReturnValue = -255;

            try
            {
                PO_ErrMsg = "";

                int wkSpdSuu = spd1_Main.RowCount;
                int wkSetSuu;

                // Each history line takes DanSuu sheet rows, so the sheet needs Bd.Count × DanSuu
                // rows. For example, 3 lines at 2 rows each need 6 rows. When Bd is empty the
                // target is 0 and every row is removed.
                wkSetSuu = m_Rireki[m_nRirekiPos].Bd.Count * m_SpdInfo.DanSuu;

                if (wkSpdSuu > wkSetSuu)
                {
                    // Spread明細数 > 明細クラス数　→　Spread明細数 = 明細数
                    spd1_Main.RowCount = wkSetSuu;
                }
                else if (wkSpdSuu < wkSetSuu)
                {
                    // Spread明細数 < 明細クラス数　→　Spread明細数を増やして、Spread明細数 = 明細数
                    for (int i = wkSpdSuu; i < wkSetSuu; i = spd1_Main.RowCount)
                    {
                        ref SpdComm2.gtypSpdInfo refInfo = ref m_SpdInfo;
                        FarPoint.Win.Spread.SheetView wkSpd = spd1_Main;
                        SpdComm2.AddNewRow(ref refInfo, ref wkSpd, i, SpdComm2.cellBorderType.Meisai_Top, null);
                        spd1_Main = wkSpd;


                        // 背景色
                        spd1_Main.Cells[i, 0, i, m_SpdInfo.ColCnt_Dsp - 1].BackColor = m_SpdRowBakcColor_Upper;
                        // This colours row i + 1 as the lower half of the pair just added, so it
                        // assumes each AddNewRow call adds at least two rows. With DanSuu of 1
                        // this row would lie past the target.
                        spd1_Main.Cells[i + 1, 0, i + 1, m_SpdInfo.ColCnt_Dsp - 1].BackColor = m_SpdRowBakcColor_Lower;

                    }
                }

                functionReturnValue = 0;
            }

            catch (Exception ex)
            {
                StackFrame stackFrame = new System.Diagnostics.StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + stackFrame.GetMethod().ReflectedType.ToString() + "\r\n" + stackFrame.GetMethod().Name;
            }
            return functionReturnValue;
        }

        /// <summary>
        /// 見積/受注 レコード移動ボタン処理
        /// </summary>
        private void SubMoveBtnSyori(System.Windows.Forms.Button PI_Button)
        {
            string wkErrMsg = "";
            try
            {
                // The button is matched by its Name. A button not listed here returns without
                // doing anything.
                switch (PI_Button.Name)
                {
                    case var @case when @case == btnMoveFirst.Name:
                        {
                            // When the move is already at the edge, it beeps and returns before
                            // the redraw. The screen is not refreshed and no message is shown.
                            if (m_nRirekiPos > 0)
                                m_nRirekiPos = 0;
                            else
                            {
                                Interaction.Beep();
                                return;
                            }

                            break;
                        }

                    case var case1 when case1 == btnMovePrevious.Name:
                        {
                            if (m_nRirekiPos > 0)
                                m_nRirekiPos -= 1;
                            else
                            {
                                Interaction.Beep();
                                return;
                            }

                            break;
                        }

                    case var case2 when case2 == btnMoveNext.Name:
                        {
                            if (m_nRirekiPos < (m_Rireki.Count - 1))
                                m_nRirekiPos += 1;
                            else
                            {
                                Interaction.Beep();
                                return;
                            }

                            break;
                        }

                    case var case3 when case3 == btnMoveLast.Name:
                        {
                            if (m_nRirekiPos < (m_Rireki.Count - 1))
                                m_nRirekiPos = m_Rireki.Count - 1;
                            else
                            {
                                Interaction.Beep();
                                return;
                            }

                            break;
                        }
                    default:
                        {
                            return;
                        }
                }

                // The return code is ignored. A failure shows up only through wkErrMsg, which the
                // finally block shows.
                RefreshRireki(ref wkErrMsg);

            }
            catch (Exception ex)
            {
                StackFrame stackFrame = new System.Diagnostics.StackTrace().GetFrame(0);
                wkErrMsg = ex.Message + "\r\n\r\n" + stackFrame.GetMethod().ReflectedType.ToString() + "\r\n" + stackFrame.GetMethod().Name;
            }
            finally
            {
                // The finally block also runs on the early beep returns. wkErrMsg is still empty
                // then, so no dialog appears.
                if (wkErrMsg != "")
                {
                    MessageBox.Show(wkErrMsg, "見積受注更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
            }
        }

        /// <summary>
        /// Long tip text wraps at a fixed 200-pixel width instead of running off as one wide line.
        /// </summary>
        private void spd1_TextTipFetch(object sender, FarPoint.Win.Spread.TextTipFetchEventArgs e)
        {
            e.WrapText = true;
            e.TipWidth = 200;
        }

        #endregion

        // リンクラベルクリック処理
        private void lblFilePath_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
        {
            string wkErrMsg = "";

            try
            {
                if (lblFilePath.Text.Trim() != "")
                {
                    // The label text is handed to the shell, so the program tied to that file type
                    // opens it. A missing file or missing program ends up in the catch below and
                    // is shown as a warning.
                    System.Diagnostics.Process.Start(lblFilePath.Text.Trim());
                }
            }

            catch (Exception ex)
            {
                StackFrame stackFrame = new System.Diagnostics.StackTrace().GetFrame(0);
                wkErrMsg = ex.Message + "\r\n\r\n" + stackFrame.GetMethod().ReflectedType.ToString() + "\r\n" + stackFrame.GetMethod().Name;
            }

            finally
            {
                if (wkErrMsg != "")
                {
                    MessageBox.Show(wkErrMsg, "見積受注更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
            }
        }

        #region ファンクションキー（オーバーライド）

        /// <summary>
        /// The override moves the GotFocus handler when the button is swapped. The old button's
        /// handler is removed first so it is never attached twice and never left on a replaced
        /// button.
        /// </summary>
        public override Button btnF5
        {
            set
            {
                if (this.btnF5 != null)
                {
                    this.btnF5.GotFocus -= NrmCtl_GotFocus;
                }

                // The base property is set between the two checks, so the second check reads the
                // new button and the first one reads the old.
                base.btnF5 = value;

                if (this.btnF5 != null)
                {
                    this.btnF5.GotFocus += NrmCtl_GotFocus;
                }
            }
            get
            {
                return base.btnF5;
            }
        }

        public override Button btnF6
        {
            set
            {
                if (this.btnF6 != null)
                {
                    this.btnF6.GotFocus -= NrmCtl_GotFocus;
                }

                base.btnF6 = value;

                if (this.btnF6 != null)
                {
                    this.btnF6.GotFocus += NrmCtl_GotFocus;
                }
            }
            get
            {
                return base.btnF6;
            }
        }

        public override Button btnF7
        {
            set
            {
                if (this.btnF7 != null)
                {
                    this.btnF7.GotFocus -= NrmCtl_GotFocus;
                }

                base.btnF7 = value;

                if (this.btnF7 != null)
                {
                    this.btnF7.GotFocus += NrmCtl_GotFocus;
                }
            }
            get
            {
                return base.btnF7;
            }
        }

        public override Button btnF8
        {
            set
            {
                if (this.btnF8 != null)
                {
                    this.btnF8.GotFocus -= NrmCtl_GotFocus;
                }

                base.btnF8 = value;

                if (this.btnF8 != null)
                {
                    this.btnF8.GotFocus += NrmCtl_GotFocus;
                }
            }
            get
            {
                return base.btnF8;
            }
        }

        public override Button btnF9
        {
            set
            {
                if (this.btnF9 != null)
                {
                    this.btnF9.GotFocus -= NrmCtl_GotFocus;
                }

                base.btnF9 = value;
                if (this.btnF9 != null)
                {
                    this.btnF9.GotFocus += NrmCtl_GotFocus;
                }
            }
            get
            {
                return base.btnF9;
            }
        }
        #endregion
        #endregion
    }
}
