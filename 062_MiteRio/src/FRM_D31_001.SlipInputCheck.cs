/*
 * Validates the purchase slip form before it is saved, and returns 0 only when every check passes;
 * any other exit returns -255. Header fields are checked first: the slip number (in the add modes
 * with manual numbering), the allowed input-date window, the closing, start, delivery and end
 * dates, the person code and the upload file size. Each detail line is then checked for DENKU_CD
 * rules, product type, tax code, warehouse, sign rules and zero quantity or price. Returned-item
 * dates, the KEIJO checkbox and the line count come last. A failure is reported through the ref
 * outputs as a focus control or a grid cell, plus a message; some checks ask a Yes/No question and
 * let the user continue.
 */
using System;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace MiteRio
{
    public partial class FRM_D31_001 : FRM_COM01_001
    {
        /// <summary>
        /// The caller reads PO_FocusCtl for header errors and PO_ErrRow/PO_ErrCol for grid cell
        /// errors, both measured in m_SpdInfo spreadsheet coordinates, and PO_ErrMsg for the text.
        /// A Yes/No prompt answered No returns failure with an empty PO_ErrMsg, so the caller must
        /// not assume a failure always carries a message.
        /// </summary>
        private int ErrCheck_2(ref System.Windows.Forms.Control PO_FocusCtl, ref int PO_ErrRow, ref int PO_ErrCol, ref string PO_ErrMsg)
        {
            // Starts as the failure code, so every early return and the catch block yield -255; it
            // becomes 0 only after the last check is passed.
            int functionReturnValue = -255;
            int bRC;
            // Only serves as the output list for the duplicate slip-number lookup; its contents
            // are never read afterwards.
            System.Collections.Generic.List<CLS_D31_Sir.gtypSirHd> ilstSir = new System.Collections.Generic.List<CLS_D31_Sir.gtypSirHd>();

            int w;
            int x;
            // Holds the earliest HENK_YMD_Min seen among lease-type lines. Despite its name it is
            // replaced whenever a smaller value appears, and the post-loop date checks compare
            // against it.
            string sMaxHENK_YMD = "";
            // The LINE_NO of the line that supplied sMaxHENK_YMD, used only to name that line in
            // the post-loop error messages.
            int iHENK_LINE_NO = 0;

            try
            {
                // Outputs are reset first so that a successful run, or a prompt the user accepts,
                // leaves no stale focus target or cell; -1 means no grid cell.
                PO_FocusCtl = null;
                PO_ErrRow = -1;
                PO_ErrCol = -1;
                PO_ErrMsg = "";

                // Called before the date-window checks below, which read FK01.gunyINP_MIN_YMD and
                // gunyINP_MAX_YMD.
                FK01.FK01_GetUnyoInfoComm(ref PO_ErrMsg);
                // Reset to a fresh one-element array on every validation run.
                m_ZaikoChecked = new typZaikoChecked[1];

                // Slip-number checks apply only when a new slip is being created: plain add, and
                // the two Douji add modes.
                if (m_Mode == MyMode.Add_2 | m_Mode == MyMode.DoujiSir | m_Mode == MyMode.DoujiHtuSir)
                {
                    // Only the Nyuryoku numbering method lets the user type the slip number, so
                    // the number is checked only in that case.
                    if (m_Saiban.SAIBANHOU == FKDef.genmSaibanHou.Nyuryoku)
                    {
                        //伝票Noチェック
                        if (txtDenNo.Text == "")
                        {
                            PO_FocusCtl = txtDenNo;
                            PO_ErrMsg = "伝票Noを入力して下さい。";
                            return functionReturnValue;
                        }
                        // Conversions.ToInteger throws on non-numeric text. That exception lands
                        // in the catch block, which returns -255 with the exception text in
                        // PO_ErrMsg.
                        if ((Conversions.ToInteger(txtDenNo.Text) == 999999999))
                        {
                            PO_FocusCtl = txtDenNo;
                            PO_ErrMsg = "入力された伝票Noは、消費税伝票の伝票Noとしてシステムで使用されています。\r\n" + "他の番号を入力して下さい。";
                            return functionReturnValue;
                        }

                        //伝票Noが重複して登録されていないか
                        m_clsSir.m_Joken.Initialize();
                        m_clsSir.m_Joken.DenNo_Fr = txtDenNo.Text;
                        m_clsSir.m_Joken.DenNo_To = txtDenNo.Text;
                        bRC = m_clsSir.GetDenpyoLst(ref ilstSir, ref PO_ErrMsg, true);
                        // Any result other than 15 leads away from the silent pass. A result of 0
                        // is treated as "number already exists" and the user is asked whether to
                        // continue; any other result fails at once with whatever message
                        // GetDenpyoLst put in PO_ErrMsg.
                        if (bRC != 15)
                        {
                            if (bRC == 0)
                            {
                                // Default button is No, so pressing Enter cancels the save and
                                // returns focus to the slip number box.
                                if (MessageBox.Show("入力された伝票Noは既に存在していますが、\r\n" + "この伝票Noで新規伝票の登録を続行しますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) == DialogResult.Yes)
                                {
                                    // OK 
                                }
                                else
                                {
                                    PO_FocusCtl = txtDenNo;
                                    return functionReturnValue;
                                }
                            }
                            else
                            {
                                return functionReturnValue;
                            }
                        }
                    }
                }

                // 入力可能年月日
                if (true)
                {
                    // In edit and delete modes, the original slip date m_SirOld.DEN_YMD must also
                    // lie inside the allowed window. A slip stored outside that window therefore
                    // cannot be changed or deleted, even if the user moves the new date inside it.
                    if (m_Mode == MyMode.Edit_2 | m_Mode == MyMode.Delete_2 | m_Mode == MyMode.QuickEditWithAutoUnload | m_Mode == MyMode.QuickDeleteWithAutoUnload)
                    {
                        //入力可能年月日過去チェック
                        if ((Strings.Trim(FK01.gunyINP_MIN_YMD) != "") && string.CompareOrdinal(FK01.gunyINP_MIN_YMD, m_SirOld.DEN_YMD) > 0)
                        {
                            {
                                PO_FocusCtl = txtDenYmd;
                                PO_ErrMsg = "変更前データの仕入日が入力可能年月日自(" + Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) + ")より前のため、変更・削除できません";
                                return functionReturnValue;
                            }
                        }

                        //入力可能年月日未来チェック
                        if ((Strings.Trim(FK01.gunyINP_MAX_YMD) != "") && string.CompareOrdinal(m_SirOld.DEN_YMD, FK01.gunyINP_MAX_YMD) > 0)
                        {
                            {
                                PO_FocusCtl = txtDenYmd;
                                PO_ErrMsg = "変更前データの仕入日が入力可能年月日至(" + Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) + ")を超えているため、変更・削除できません";
                                return functionReturnValue;
                            }
                        }
                    }

                    //入力可能年月日過去チェック
                    if (!txtDenYmd.Value.HasValue)
                    {
                        PO_FocusCtl = txtDenYmd;
                        PO_ErrMsg = "仕入日を入力して下さい。";
                        return functionReturnValue;
                    }
                    else
                    {
                        // Rejects a slip date earlier than the minimum bound when that bound is
                        // set.
                        if ((Strings.Trim(FK01.gunyINP_MIN_YMD) != "") && string.CompareOrdinal(FK01.gunyINP_MIN_YMD, txtDenYmd.Text) > 0)
                        {
                            {
                                PO_FocusCtl = txtDenYmd;
                                PO_ErrMsg = "仕入日には、入力可能年月日自(" + Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) + ")以降の日付のみ入力可能です。";
                                return functionReturnValue;
                            }
                        }
                    }

                    //入力可能年月日未来チェック
                    if ((Strings.Trim(FK01.gunyINP_MAX_YMD) != ""))
                    {
                        if (string.CompareOrdinal(txtDenYmd.Text, FK01.gunyINP_MAX_YMD) > 0)
                        {
                            {
                                PO_FocusCtl = txtDenYmd;
                                PO_ErrMsg = "仕入日には、入力可能年月日至(" + Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) + ")以下の日付のみ入力可能です。";
                                return functionReturnValue;
                            }
                        }
                    }
                }

                // 無条件
                if (true)
                {
                    //締日チェック
                    if (!txtSimeYmd.Value.HasValue)
                    {
                        PO_FocusCtl = txtSimeYmd;
                        PO_ErrMsg = "支払締日を入力して下さい。";
                        return functionReturnValue;
                    }
                    else
                    {
                        if (string.CompareOrdinal(txtSimeYmd.Text, txtDenYmd.Text) < 0)
                        {
                            {
                                PO_FocusCtl = txtSimeYmd;
                                PO_ErrMsg = "支払締日には仕入日以降の日付を入力して下さい。";
                                return functionReturnValue;
                            }
                        }
                        else
                        {
                            string sSimeChkWork = "";
                            // Only runs when the closing date is on or after the slip date.
                            // FK01_CheckSimeYmd receives m_SimeYmdChkArgs and may write
                            // m_sKaisyuCd. Any non-zero result fails with the message it left in
                            // PO_ErrMsg, and focus goes to the closing date.
                            bRC = FK01.FK01_CheckSimeYmd(txtSimeYmd.Text, m_SimeYmdChkArgs, ref m_sKaisyuCd, ref sSimeChkWork, ref PO_ErrMsg);
                            if (bRC != 0)
                            {
                                PO_FocusCtl = txtSimeYmd;
                                return functionReturnValue;
                            }
                        }
                    }


                    //返却日・業務日チェック・開始日終了日を入力済みか
                    if (!txtStartYmd.Value.HasValue)
                    {
                        PO_FocusCtl = txtStartYmd;
                        PO_ErrMsg = "開始日を入力して下さい。";
                        return functionReturnValue;
                    }

                    //納品日入力済みか
                    if (!txtHaitYmd.Value.HasValue)
                    {
                        PO_FocusCtl = txtHaitYmd;
                        PO_ErrMsg = "納品日を入力して下さい。";
                        return functionReturnValue;
                    }

                    //納品日未満チェック
                    if (string.CompareOrdinal(txtHaitYmd.Text, txtStartYmd.Text) > 0)
                    {
                        if ((MessageBox.Show("納品日が開始日より後となっていますが、このまま登録しますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) != DialogResult.Yes))
                        {
                            PO_FocusCtl = txtHaitYmd;
                            return functionReturnValue;
                        }
                    }

                    //開始日終了日未満チェック
                    if (txtEndYmd.Value.HasValue)
                    {
                        if (string.CompareOrdinal(txtEndYmd.Text, txtStartYmd.Text) < 0)
                        {
                            {
                                PO_FocusCtl = txtEndYmd;
                                PO_ErrMsg = "返却日には開始日以降の日付を入力して下さい。";
                                return functionReturnValue;
                            }
                        }
                    }

                    //担当者コードチェック
                    if (Strings.Trim(txtTanCd.Text) == "")
                    {
                        PO_FocusCtl = txtTanCd;
                        PO_ErrMsg = "担当者を入力して下さい。";
                        return functionReturnValue;
                    }



                    //電子帳簿アップロードファイルサイズチェック
                    if (FK01.gunyWEB_REPORT_OPTION == FKDef.genmWebReportOption.Ari && chkDenchoUpload.Checked == true && lblFilePath.Text != "")
                    {
                        System.IO.FileInfo myFileInfo = new System.IO.FileInfo(lblFilePath.Text);
                        // Bytes are converted to megabytes with a 1024×1024 divisor. A file of
                        // 20,971,520 bytes gives exactly 20.0 and passes; 25,000,000 bytes gives
                        // about 23.84 and fails. No focus control is set for this error.
                        if (Conversion.Val(myFileInfo.Length / 1024.0 / 1024.0) > 20)
                        {
                            PO_ErrMsg = "アップロードできるファイルサイズは２０ＭＢまでです。処理を終了します";
                            return functionReturnValue;
                        }
                    }

                    //明細行単位に
                    bool bSUR_G_0_ok;
                    bool bTANKA_G_0_ok;
                    bool bKIN_G_0_ok;
                    // Collects the result of the sign checks for one line so that a line with
                    // several sign mismatches raises a single prompt; it is reset at the start of
                    // each line's sign checks.
                    bool bMsgChk = false;

                    string sSur_Fugo;
                    string sTanka_Fugo;
                    string sKin_Fugo;

                    // Walks every detail line in m_SirNew.Bd. Every return inside the loop stops
                    // validation of all later lines.
                    for (int intLine = 0; intLine <= m_SirNew.Bd.Count - 1; intLine++)
                    {
                        // Each detail line takes DanSuu grid rows, so w is the first grid row of
                        // the line. With DanSuu 2, line index 3 starts at row 6, and a field with
                        // Dan 1 is reported at row 7.
                        w = intLine * m_SpdInfo.DanSuu;

                        // 伝区の index
                        x = FK07.FK07_GetDenkuIdx(ref m_DenkuSir, m_SirNew.Bd[intLine].DENKU_CD);

                        //明細行削除された行はOK
                        if (m_SirNew.Bd[intLine].DelChk)
                        {
                            // 新規登録かつ既存データの削除　はOK
                            if (Strings.Trim(m_SirNew.Bd[intLine].HENK_YMD_Min) != "")
                            {
                                // Points the error at the line's delete-mark cell so that
                                // ShowEditor can open it while the question is shown.
                                PO_ErrRow = w + m_SpdInfo.Fld[F_DEL].Dan;
                                PO_ErrCol = m_SpdInfo.Fld[F_DEL].Retu;
                                // The form is enabled so the grid can take focus and show the
                                // editor during the prompt, then disabled again once the user
                                // answers.
                                this.Enabled = true;
                                HideEditor(false);
                                spd1.Focus();                                  //必ずGotFocus発生実行

                                ShowEditor(PO_ErrRow, PO_ErrCol, true, false);
                                bRC = Convert.ToInt32(MessageBox.Show("この行は既に返却入力されています。\r\n" + "（行削除すると、返却データも自動的に削除されます。）\r\n\r\n" + "このまま続行してもよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2));
                                this.Enabled = false;
                                if (bRC == (int)DialogResult.Yes)
                                {
                                    // OK 
                                    PO_ErrRow = -1;
                                    PO_ErrCol = -1;
                                    PO_ErrMsg = "";
                                    continue;
                                }
                                else
                                {
                                    PO_ErrMsg = "";
                                    return functionReturnValue;
                                }
                            }
                            continue;
                        }


                        // GetCellState_Editable is queried with each field's grid row (w plus its
                        // Dan) and its column (Retu).
                        bSUR_G_0_ok = SpdComm.GetCellState_Editable(ref spd1_Main, w + m_SpdInfo.Fld[(int)spdCol.Col_SURYO].Dan, m_SpdInfo.Fld[(int)spdCol.Col_SURYO].Retu);
                        bTANKA_G_0_ok = SpdComm.GetCellState_Editable(ref spd1_Main, w + m_SpdInfo.Fld[(int)spdCol.Col_TANKA].Dan, m_SpdInfo.Fld[(int)spdCol.Col_TANKA].Retu);
                        bKIN_G_0_ok = SpdComm.GetCellState_Editable(ref spd1_Main, w + m_SpdInfo.Fld[(int)spdCol.Col_KIN].Dan, m_SpdInfo.Fld[(int)spdCol.Col_KIN].Retu);

                        // A DENKU_CD entry with GENKAKE_FL 0 is allowed on any slip. A non-zero
                        // GENKAKE_FL must match the slip's m_Target.GENKAKE_FL, otherwise the line
                        // is rejected at its DENKU cell.
                        if (m_DenkuSir[x].GENKAKE_FL != 0 && m_DenkuSir[x].GENKAKE_FL != m_Target.GENKAKE_FL)
                        {
                            PO_ErrRow = w + m_SpdInfo.Fld[(int)spdCol.Col_DENKU].Dan;
                            PO_ErrCol = m_SpdInfo.Fld[(int)spdCol.Col_DENKU].Retu;
                            PO_ErrMsg = "この伝票の現掛区分では、伝区に「" + m_DenkuSir[x].DENKU_RM + "」を指定することはできません。";
                            return functionReturnValue;
                        }


                        //発注行No・商品コードチェック
                        switch (Strings.Trim(m_SirNew.Bd[intLine].DENKU_CD))
                        {
                            case "110":
                            case "120":
                            case "130":
                            case "111":
                            case "121":
                            case "131":
                            case "112":
                            case "122":
                            case "132":
                            case "113":
                            case "123":
                            case "133":
                            case "114":
                                if (Strings.Trim(m_SirNew.Bd[intLine].HIN_CD) == "")
                                {
                                    if (m_SirNew.Bd[intLine].HDATA_NO == 0)
                                    {
                                        PO_ErrRow = w + m_SpdInfo.Fld[(int)spdCol.Col_SYOHIN].Dan;
                                        PO_ErrCol = m_SpdInfo.Fld[(int)spdCol.Col_SYOHIN].Retu;
                                        PO_ErrMsg = "商品コードを入力して下さい。";
                                        return functionReturnValue;
                                    }
                                    else
                                    {
                                        PO_ErrRow = w + m_SpdInfo.Fld[2].Dan;
                                        PO_ErrCol = m_SpdInfo.Fld[2].Retu;
                                        PO_ErrMsg = "発注行Noを入力して下さい。";
                                        return functionReturnValue;
                                    }
                                }
                                break;
                        }

                        //諸経費伝区では商品コードに仕入経費用商品しか指定できない
                        if (Strings.Trim(m_SirNew.Bd[intLine].HIN_CD) != "")
                        {
                            if (Strings.Trim(m_SirNew.Bd[intLine].DENKU_CD) == "114")
                            {
                                if (m_SirNew.Bd[intLine].Hin_SYOKEIHI_FL != 1)
                                {
                                    PO_ErrRow = w + m_SpdInfo.Fld[(int)spdCol.Col_SYOHIN].Dan;
                                    PO_ErrCol = m_SpdInfo.Fld[(int)spdCol.Col_SYOHIN].Retu;
                                    PO_ErrMsg = "諸経費伝区の場合、商品コードには仕入経費用商品を入力して下さい。";
                                    return functionReturnValue;
                                }
                            }
                            else
                            {
                                if (m_SirNew.Bd[intLine].Hin_SYOKEIHI_FL == 1)
                                {
                                    PO_ErrRow = w + m_SpdInfo.Fld[(int)spdCol.Col_SYOHIN].Dan;
                                    PO_ErrCol = m_SpdInfo.Fld[(int)spdCol.Col_SYOHIN].Retu;
                                    PO_ErrMsg = "この商品コードは仕入経費用商品のため、諸経費伝区以外では入力できません。";
                                    return functionReturnValue;
                                }
                            }
                        }

                        //税区分を使用できているか
                        if (Strings.Trim(m_SirNew.Bd[intLine].DENKU_CD) == "110" || Strings.Trim(m_SirNew.Bd[intLine].DENKU_CD) == "120" || Strings.Trim(m_SirNew.Bd[intLine].DENKU_CD) == "130")
                        {
                            if (m_SirNew.Bd[intLine].HIN_SYU_BNR == FKDef.genmHinSyuBnr.Rent_Ikkatu)
                            {
                                {
                                    if (Strings.Trim(m_SirNew.Bd[intLine].HENK_YMD_Min) != "")
                                    {
                                        if ((sMaxHENK_YMD == "" || string.CompareOrdinal(m_SirNew.Bd[intLine].HENK_YMD_Min, sMaxHENK_YMD) < 0))
                                        {
                                            sMaxHENK_YMD = m_SirNew.Bd[intLine].HENK_YMD_Min;
                                            iHENK_LINE_NO = m_SirNew.Bd[intLine].LINE_NO;
                                        }
                                    }
                                }

                                // The purchased quantity may not drop below the total already
                                // returned. SUR 3 with HENK_SUR_Total 5 fails; SUR 5 with 5
                                // passes.
                                if (decimal.Compare(m_SirNew.Bd[intLine].SUR, m_SirNew.Bd[intLine].HENK_SUR_Total) < 0)
                                {
                                    PO_ErrRow = w + m_SpdInfo.Fld[(int)spdCol.Col_SURYO].Dan;
                                    PO_ErrCol = m_SpdInfo.Fld[(int)spdCol.Col_SURYO].Retu;
                                    PO_ErrMsg = "仕入数量が返却済数量より少なくなっています。";
                                    return functionReturnValue;
                                }

                                //供用品で明細終了日を入力している場合は開始日以上であること
                                if (Strings.Trim(m_SirNew.Bd[intLine].MEI_END_YMD) != "")
                                {
                                    if (string.CompareOrdinal(m_SirNew.Bd[intLine].MEI_END_YMD, txtStartYmd.Text) < 0)
                                    {
                                        PO_ErrRow = w + m_SpdInfo.Fld[(int)spdCol.Col_MEI_END_YMD].Dan;
                                        PO_ErrCol = m_SpdInfo.Fld[(int)spdCol.Col_MEI_END_YMD].Retu;
                                        PO_ErrMsg = "明細終了日には開始日以降の日付を入力して下さい。";
                                        return functionReturnValue;
                                    }
                                }
                            }
                        }

                        bool bWorkKazei;
                        string sENG_YMD;
                        // Tax code checks run only for lines that have a KAZEI_CD.
                        if (!string.IsNullOrEmpty(m_SirNew.Bd[intLine].KAZEI_CD))
                        {
                            //使用しない=>改訂による施工対応のみ
                            bWorkKazei = false;
                            sENG_YMD = "";
                            // Linear search of m_KazeiSir for the line's tax code. The first match
                            // supplies MinSEKOU, and marks the code usable only when SIYO_KBN is
                            // SiyoOn. With no match, bWorkKazei stays false and sENG_YMD stays
                            // empty.
                            for (int intCnt = 0; intCnt <= m_KazeiSir.Length - 1; intCnt++)
                            {
                                if (m_SirNew.Bd[intLine].KAZEI_CD == m_KazeiSir[intCnt].KAZEI)
                                {
                                    sENG_YMD = m_KazeiSir[intCnt].MinSEKOU;
                                    if ((m_KazeiSir[intCnt].SIYO_KBN == FKDef.genmSiyoKbn.SiyoOn))
                                    {
                                        bWorkKazei = true;
                                    }
                                    break;
                                }
                            }

                            // An unusable or unknown tax code is only a warning. The prompt opens
                            // the product cell; Yes clears the cell pointer and the remaining tax
                            // checks for this line still run.
                            if (!bWorkKazei)
                            {
                                PO_ErrRow = w + m_SpdInfo.Fld[(int)spdCol.Col_SYOHIN].Dan;
                                PO_ErrCol = m_SpdInfo.Fld[(int)spdCol.Col_SYOHIN].Retu;

                                this.Enabled = true;
                                HideEditor(false);
                                spd1.Focus();                                  //必ずGotFocus発生実行
                                ShowEditor(PO_ErrRow, PO_ErrCol, true, false);
                                bRC = Convert.ToInt32(MessageBox.Show("指定されている税区分が「使用しない」に設定されています。\r\n\r\n" + "このまま続行してもよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2));
                                this.Enabled = false;
                                PO_ErrMsg = "";
                                if (bRC == (int)DialogResult.Yes)
                                {
                                    PO_ErrRow = -1;
                                    PO_ErrCol = -1;
                                }
                                else
                                {
                                    return functionReturnValue;
                                }
                            }

                            // The slip date may not fall before the earliest effective date of the
                            // tax code. When no entry matched, sENG_YMD is empty and any non-empty
                            // slip date compares as greater, so this check passes.
                            if (string.CompareOrdinal(txtDenYmd.Text, sENG_YMD) < 0)
                            {
                                PO_ErrRow = w + m_SpdInfo.Fld[(int)spdCol.Col_KAZEI].Dan;
                                PO_ErrCol = m_SpdInfo.Fld[(int)spdCol.Col_KAZEI].Retu;
                                PO_ErrMsg = "指定した税区分の" + "施工日(" + Com06.Com06_DayFmt(sENG_YMD) + ")より仕入日が古い日付になっているため、登録できません。";
                                return functionReturnValue;
                            }

                            // When the slip's tax handling is Nasi, every line must carry a zero
                            // tax rate (ZEIRIT).
                            if (m_Target.TAX_PROC_FL == FKDef.genmTaxProcFl.Nasi)
                            {
                                if (m_SirNew.Bd[intLine].ZEIRIT != 0)
                                {
                                    PO_ErrRow = w + m_SpdInfo.Fld[(int)spdCol.Col_KAZEI].Dan;
                                    PO_ErrCol = m_SpdInfo.Fld[(int)spdCol.Col_KAZEI].Retu;
                                    PO_ErrMsg = "税処理区分が「税計算なし」の場合は課税対象の税区分を登録できません。";
                                    return functionReturnValue;
                                }
                            }
                        }


                        //倉庫
                        if (FK01.gunyUSE_SOUKO == FKDef.genmKyokaKbn.Ari && Strings.Trim(m_SirNew.Bd[intLine].SOUKO_CD) == "")
                        {
                            switch (Strings.Trim(m_SirNew.Bd[intLine].DENKU_CD))
                            {
                                case "110":
                                case "120":
                                case "130":
                                case "111":
                                case "121":
                                case "131":
                                    {
                                        PO_ErrRow = w + m_SpdInfo.Fld[(int)spdCol.Col_SOUKO].Dan;
                                        PO_ErrCol = m_SpdInfo.Fld[(int)spdCol.Col_SOUKO].Retu;
                                        PO_ErrMsg = "倉庫を入力して下さい。（在庫管理しない商品でも指定してください）";
                                        return functionReturnValue;
                                    }
                            }
                        }


                        //伝区の符号チェック
                        if (x >= 0)
                        {
                            bMsgChk = false;

                            // For example, a SUR_FUGO of -1 with an editable quantity of 4 sets
                            // bMsgChk, while a quantity of 0 passes under any sign setting except
                            // none.
                            switch (m_DenkuSir[x].SUR_FUGO)
                            {
                                case 1:
                                    {
                                        sSur_Fugo = "+";
                                        if (bSUR_G_0_ok)
                                        {
                                            if (decimal.Compare(m_SirNew.Bd[intLine].SUR, 0) < 0)
                                            {
                                                bMsgChk = true;
                                            }
                                        }

                                        break;
                                    }

                                default:
                                    {
                                        sSur_Fugo = "0";
                                        if (bSUR_G_0_ok)
                                        {
                                            if (decimal.Compare(m_SirNew.Bd[intLine].SUR, 0) != 0)
                                            {
                                                bMsgChk = true;
                                            }
                                        }

                                        break;
                                    }

                                case -1:
                                    {
                                        sSur_Fugo = "-";
                                        if (bSUR_G_0_ok)
                                        {
                                            if (decimal.Compare(m_SirNew.Bd[intLine].SUR, 0) > 0)
                                            {
                                                bMsgChk = true;
                                            }
                                        }

                                        break;
                                    }
                            }
                            // Unit price follows the same rule, driven by TANKA_FUGO.
                            switch (m_DenkuSir[x].TANKA_FUGO)
                            {
                                case 1:
                                    {
                                        sTanka_Fugo = "+";
                                        if (bTANKA_G_0_ok)
                                        {
                                            if (decimal.Compare(m_SirNew.Bd[intLine].TANKA, 0) < 0)
                                            {
                                                bMsgChk = true;
                                            }
                                        }

                                        break;
                                    }

                                default:
                                    {
                                        sTanka_Fugo = "0";
                                        if (bTANKA_G_0_ok)
                                        {
                                            if (decimal.Compare(m_SirNew.Bd[intLine].TANKA, 0) != 0)
                                            {
                                                bMsgChk = true;
                                            }
                                        }

                                        break;
                                    }

                                case -1:
                                    {
                                        sTanka_Fugo = "-";
                                        if (bTANKA_G_0_ok)
                                        {
                                            if (decimal.Compare(m_SirNew.Bd[intLine].TANKA, 0) > 0)
                                            {
                                                bMsgChk = true;
                                            }
                                        }

                                        break;
                                    }
                            }

                            // When quantity or price is fixed at zero, the amount cannot be
                            // derived from them, so its own KNG_FUGO decides the required sign
                            // directly.
                            if ((m_DenkuSir[x].SUR_FUGO == 0) || (m_DenkuSir[x].TANKA_FUGO == 0))
                            {
                                switch (m_DenkuSir[x].KNG_FUGO)
                                {
                                    case 1:
                                        {
                                            sKin_Fugo = "+";
                                            if (bKIN_G_0_ok)
                                            {
                                                if (decimal.Compare(m_SirNew.Bd[intLine].KIN, 0) < 0)
                                                {
                                                    bMsgChk = true;
                                                }
                                            }

                                            break;
                                        }

                                    default:
                                        {
                                            sKin_Fugo = "0";
                                            if (bKIN_G_0_ok)
                                            {
                                                if (decimal.Compare(m_SirNew.Bd[intLine].KIN, 0) != 0)
                                                {
                                                    bMsgChk = true;
                                                }
                                            }

                                            break;
                                        }

                                    case -1:
                                        {
                                            sKin_Fugo = "-";
                                            if (bKIN_G_0_ok)
                                            {
                                                if (decimal.Compare(m_SirNew.Bd[intLine].KIN, 0) > 0)
                                                {
                                                    bMsgChk = true;
                                                }
                                            }

                                            break;
                                        }
                                }
                            }
                            else
                            {
                                // Otherwise a KNG_FUGO of ±1 only says the amount must be signed,
                                // and the expected sign is the product of the quantity and price
                                // signs. SUR_FUGO -1 and TANKA_FUGO 1 give -1, so the amount must
                                // be zero or less and is labelled "-"; -1 times -1 gives "+".
                                switch (m_DenkuSir[x].KNG_FUGO)
                                {
                                    case 1:
                                    case -1:
                                        {
                                            if ((m_DenkuSir[x].SUR_FUGO * m_DenkuSir[x].TANKA_FUGO) == 1)
                                            {
                                                sKin_Fugo = "+";
                                                if (bKIN_G_0_ok)
                                                {
                                                    if (decimal.Compare(m_SirNew.Bd[intLine].KIN, 0) < 0)
                                                        bMsgChk = true;
                                                }
                                            }
                                            else
                                            {
                                                sKin_Fugo = "-";
                                                if (bKIN_G_0_ok)
                                                {
                                                    if (decimal.Compare(m_SirNew.Bd[intLine].KIN, 0) > 0)
                                                        bMsgChk = true;
                                                }
                                            }

                                            break;
                                        }

                                    // Any other KNG_FUGO requires a zero amount.
                                    default:
                                        {
                                            sKin_Fugo = "0";
                                            if (bKIN_G_0_ok)
                                            {
                                                if (decimal.Compare(m_SirNew.Bd[intLine].KIN, 0) != 0)
                                                    bMsgChk = true;
                                            }

                                            break;
                                        }
                                }
                            }


                            // One confirmation per line covers every sign mismatch, shows all
                            // three expected signs and the line number, and opens the DENKU cell.
                            // Yes clears the pointer and the loop carries on with the zero check.
                            if ((bMsgChk))
                            {
                                PO_ErrRow = w + m_SpdInfo.Fld[(int)spdCol.Col_DENKU].Dan;
                                PO_ErrCol = m_SpdInfo.Fld[(int)spdCol.Col_DENKU].Retu;

                                this.Enabled = true;
                                HideEditor(false);
                                spd1.Focus();                                  //必ずGotFocus発生実行
                                ShowEditor(PO_ErrRow, PO_ErrCol, true, false);
                                bRC = Convert.ToInt32(MessageBox.Show("伝区が " + m_DenkuSir[x].DENKU_RM + " の場合、通常は" + "\r\n\r\n" + "   数量＝ " + sSur_Fugo + " 、単価＝ " + sTanka_Fugo + " 、金額＝ " + sKin_Fugo + "\r\n\r\n" + "で入力しておく必要があります。（行No＝" + Conversions.ToString(m_SirNew.Bd[intLine].LINE_NO) + "）" + "\r\n" + "このまま続行してもよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2));
                                this.Enabled = false;
                                if (bRC == (int)DialogResult.Yes)
                                {
                                    // OK 
                                    PO_ErrRow = -1;
                                    PO_ErrCol = -1;
                                    PO_ErrMsg = "";
                                }
                                else
                                {
                                    PO_ErrMsg = "";
                                    return functionReturnValue;
                                }
                            }
                        }


                        // The zero check covers these ten codes; 112, 122 and 132 are not
                        // included.
                        switch (Strings.Trim(m_SirNew.Bd[intLine].DENKU_CD))
                        {
                            case "110":
                            case "120":
                            case "130":
                            case "111":
                            case "121":
                            case "131":
                            case "113":
                            case "123":
                            case "133":
                            case "114":
                                {
                                    // △グレーで数量入力○ = ×
                                    if ((bSUR_G_0_ok && (decimal.Compare(m_SirNew.Bd[intLine].SUR, 0) == 0)) || (bTANKA_G_0_ok && (decimal.Compare(m_SirNew.Bd[intLine].TANKA, 0) == 0)))
                                    {
                                        // エディットモードでのスクロールを避けるためにSurフィールドにカーソルを合わせる
                                        if ((decimal.Compare(m_SirNew.Bd[intLine].SUR, 0) == 0))
                                        {
                                            PO_ErrRow = w + m_SpdInfo.Fld[(int)spdCol.Col_SURYO].Dan;
                                            PO_ErrCol = m_SpdInfo.Fld[(int)spdCol.Col_SURYO].Retu;
                                        }
                                        else
                                        {
                                            PO_ErrRow = w + m_SpdInfo.Fld[(int)spdCol.Col_TANKA].Dan;
                                            PO_ErrCol = m_SpdInfo.Fld[(int)spdCol.Col_TANKA].Retu;
                                        }

                                        this.Enabled = true;
                                        HideEditor(false);
                                        spd1.Focus();                                  //必ずGotFocus発生実行

                                        ShowEditor(PO_ErrRow, PO_ErrCol, true, false);
                                        // The prompt names the line by LINE_NO, not by its grid
                                        // row; Yes clears the outputs and moves to the next line.
                                        bRC = Convert.ToInt32(MessageBox.Show(Conversions.ToString(m_SirNew.Bd[intLine].LINE_NO) + "行目の数量または単価が0です。\r\n\r\n" + "このまま続行してもよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2));
                                        this.Enabled = false;
                                        if (bRC == (int)DialogResult.Yes)
                                        {
                                            // OK 
                                            PO_ErrRow = -1;
                                            PO_ErrCol = -1;
                                            PO_ErrMsg = "";
                                        }
                                        else
                                        {
                                            PO_ErrMsg = "";
                                            return functionReturnValue;
                                        }
                                    }

                                    break;
                                }
                        }
                    }

                    //明細行単位チェックここまで
                }

                // 返却明細で使用されている期間があるか
                if (Strings.Trim(sMaxHENK_YMD) != "")
                {
                    //開始日は初回返却日より後ではいけない
                    if (string.CompareOrdinal(txtStartYmd.Text, sMaxHENK_YMD) > 0)
                    {
                        PO_FocusCtl = txtStartYmd;
                        // The message names the line and the date that set the limit, taken from
                        // iHENK_LINE_NO and sMaxHENK_YMD.
                        PO_ErrMsg = "開始日を最古(初回)の返却日より後の日付にすることはできません。" + "\r\n" + "（行No＝" + Conversions.ToString(iHENK_LINE_NO) + "の初回返却日は " + Com06.ToYMDFormat(sMaxHENK_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) + " です。）";
                        return functionReturnValue;
                    }

                    //業務日入力の場合同じ考え　それ以外の場合は仕入日が基準
                    if (txtHaitYmd.Value.HasValue)
                    {
                        // 納品日入力あるので納品日を基準にチェックする
                        if (string.CompareOrdinal(txtHaitYmd.Text, sMaxHENK_YMD) > 0)
                        {
                            PO_FocusCtl = txtHaitYmd;
                            PO_ErrMsg = "納品日を最古(初回)の返却日より後の日付にすることはできません。" + "\r\n" + "（行No＝" + Conversions.ToString(iHENK_LINE_NO) + "の初回返却日は " + Com06.ToYMDFormat(sMaxHENK_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) + " です。）";
                            return functionReturnValue;
                        }
                    }
                    else
                    {
                        if (string.CompareOrdinal(txtDenYmd.Text, sMaxHENK_YMD) > 0)
                        {
                            PO_FocusCtl = txtDenYmd;
                            PO_ErrMsg = "納品日を省略する場合には、" + "\r\n" + "仕入日を最古(初回)の返却日より後の日付にすることはできません。" + "\r\n" + "（行No＝" + Conversions.ToString(iHENK_LINE_NO) + "の初回返却日は " + Com06.ToYMDFormat(sMaxHENK_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) + " です。）";
                            return functionReturnValue;
                        }
                    }


                    //返却入力済みの場合は計上外に出来ない
                    if (chkKeijoFl.Checked == false)
                    {
                        PO_FocusCtl = chkKeijoFl;
                        PO_ErrMsg = "返却入力済みの明細があるため、計上チェックをOFFにすることはできません。";
                        return functionReturnValue;
                    }
                }

                // 計上しない確認時
                if (chkKeijoFl.Checked == false)
                {
                    if (MessageBox.Show("計上チェックOFFです。そのまま登録しますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) != DialogResult.Yes)
                    {
                        PO_FocusCtl = chkKeijoFl;
                        return functionReturnValue;
                    }
                }

                // 最低限必要な明細が入力されているか
                if (m_BdTotal.LineCnt == 0)
                {
                    // Row offset 0 points the cursor at the product cell of the first line.
                    PO_ErrRow = 0 + m_SpdInfo.Fld[(int)spdCol.Col_SYOHIN].Dan;
                    PO_ErrCol = m_SpdInfo.Fld[(int)spdCol.Col_SYOHIN].Retu;
                    PO_ErrMsg = "明細を1行以上入力して下さい。";
                    if (m_Mode != MyMode.Add_2)
                    {
                        PO_ErrMsg = PO_ErrMsg + "\r\n\r\n伝票を削除したい場合は「取消」ボタンクリック→「削除」ボタンクリックして削除モードで伝票を表示後、「更新」ボタンをクリックしてください";
                    }
                    return functionReturnValue;
                }

                // 上限値を超えていないか
                if (m_BdTotal.LineCnt > 255)
                {
                    PO_ErrRow = (m_SirNew.Bd.Count - 1) * m_SpdInfo.DanSuu + m_SpdInfo.Fld[(int)spdCol.Col_DENKU].Dan;
                    PO_ErrCol = m_SpdInfo.Fld[(int)spdCol.Col_DENKU].Retu;
                    PO_ErrMsg = "明細が" + Conversions.ToString(255) + "行を超えています。";
                    return functionReturnValue;
                }


                // Only reached when no check returned early; every accepted prompt along the way
                // has cleared the outputs, so success leaves them at their reset values.
                functionReturnValue = 0;
            }
            catch (Exception e)
            {
                // ProjectData records and then clears the VB runtime error state around the
                // handler.
                ProjectData.SetProjectError(e);
                // Frame 0 of a stack trace taken inside the catch is this method, so the message
                // ends with this class and ErrCheck_2. PO_FocusCtl and the cell outputs keep
                // whatever values earlier steps set.
                System.Diagnostics.StackFrame oStackFrame = new System.Diagnostics.StackTrace().GetFrame(0);
                PO_ErrMsg = e.Message + "\r\n\r\n" + oStackFrame.GetMethod().ReflectedType.ToString() + "\r\n" + oStackFrame.GetMethod().Name;
                ProjectData.ClearProjectError();
            }

            // Reached only after an exception, which leaves the -255 failure code in place;
            // successful runs also fall through here with 0.
            return functionReturnValue;
        }

    }

}
