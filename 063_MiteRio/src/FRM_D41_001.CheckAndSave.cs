/*
 * Validates a stock in/out slip before it is saved, checks stock limits for its detail lines,
 * numbers new detail lines, and runs the database insert, update or delete on a background worker.
 * ErrCheck_2 first checks the header: slip number, entry-date window, person and order number. It
 * then walks each detail line in m_NskNew.Bd and finally checks the line count, calling ZaikoCheck
 * for stock limits. ErrCheck_2 resets m_ZaikoChecked at its start, and ZaikoCheck appends to it,
 * so each warehouse and product pair is checked once per validation run. bgwKousin_DoWork reads
 * m_NskNew or m_NskOld and writes its outcome into m_BgKousin. After the worker completes,
 * FRM_D41_001_AfterBgwKousin reads those fields to show messages and then calls SubAfterKousinBtn.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Windows.Forms;
namespace MiteRio
{
	public partial class FRM_D41_001
	{

		/// <summary>
		/// 入力内容正規チェック②
		/// </summary>
		/// <param name="PO_FocusCtl">エラー時にフォーカスを移動すべきコントロールを返す</param>
		/// <param name="PO_ErrRow">エラー時にフォーカスを移動すべき行（エラー位置表示用）</param>
		/// <param name="PO_ErrCol">エラー時にフォーカスを移動すべき列（エラー位置表示用）</param>
		/// <param name="PO_ErrMsg">エラー時のメッセージ</param>
		/// <returns>戻り値 0:ＯＫ 0以外:エラー</returns>
		private int ErrCheck_2(ref Control PO_FocusCtl, ref int PO_ErrRow, ref int PO_ErrCol, ref string PO_ErrMsg)
		{
			// ret stays -255 unless every check passes and reaches the end of the try block. Every
			// goto to the error label, and every caught exception, therefore returns -255, which
			// callers treat as an error.
			int ret = -255;
			int t_Ret = default;
			List<CLS_D41_Nsk.gtypNskHd> t_NskHds = new List<CLS_D41_Nsk.gtypNskHd>();
			int i;
			int t_Row;
			int k;
			bool t_DispMsg;
			bool t_UmuCol;
			string t_Msg = "";

			try
			{
				// All outputs are cleared first. A row and column of -1 means no grid cell to
				// point at, and a null PO_FocusCtl means no form control, so a caller can tell
				// header errors from detail-cell errors.
				PO_FocusCtl = null;
				PO_ErrRow = -1;
				PO_ErrCol = -1;
				PO_ErrMsg = "";
                // 個別運用情報取得
                FK01.FK01_GetUnyoInfoComm(ref PO_ErrMsg);

                // 在庫管理フラグを初期化
                m_ZaikoChecked = new typZaikoChecked[1];

                // ① 伝票No
                if (m_Mode == MyMode.Add_2 && m_Saiban.SAIBANHOU == FKDef.genmSaibanHou.Nyuryoku)
                {
                    // 未入力
                    if (Strings.Len(txtDenNo.Text) == 0)
                    {
                        // エラー
                        PO_FocusCtl = txtDenNo;
                        // Only in Add_2 mode with manual numbering (SAIBANHOU equal to Nyuryoku)
                        // must the user type the slip number.
                        PO_ErrMsg = "伝票Noを入力して下さい。";
                        // Leaving through the label skips every later check and returns -255, with
                        // the focus target and message set here.
                        goto LABEL_ERR_CHECK_2;
                    }
                    else
                    {
                        // 入力されている
                        m_clsNsk.m_Joken.Initialize();
                        // Setting the From and To bounds to the same text restricts the lookup to
                        // exactly the typed slip number.
                        m_clsNsk.m_Joken.DenNo_Fr = txtDenNo.Text;
                        m_clsNsk.m_Joken.DenNo_To = txtDenNo.Text;
                        // Result codes from the lookup: 15 is the only value that continues
                        // silently. 0 means a slip with this number exists and the user is asked
                        // whether to continue. Any other value aborts, and PO_ErrMsg keeps
                        // whatever text the lookup put there.
                        t_Ret = m_clsNsk.GetDenpyoLst(ref t_NskHds, ref PO_ErrMsg, true);
                        if (t_Ret != 15)
                        {
                            // 既に存在する
                            if (t_Ret == 0)
                            {
                                // メッセージを表示
                                if (MessageBox.Show("入力された伝票Noは既に存在していますが、\r\nこの伝票Noで新規伝票の登録を続行しますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) == DialogResult.Yes)
                                {
                                }
                                else
                                {
                                    // Answering No aborts with focus on the slip number field.
                                    // Answering Yes falls through to the remaining checks, so a
                                    // duplicate number is allowed only by explicit consent.
                                    PO_FocusCtl = txtDenNo;
                                    // エラー
                                    goto LABEL_ERR_CHECK_2;
                                }
                            }
                            else
                            {
                                // エラー
                                goto LABEL_ERR_CHECK_2;
                            }
                        }
                    }
                }
                // ② 入出庫日の必須入力項目
                if (m_Mode == MyMode.Edit_2 | m_Mode == MyMode.Delete_2)
                {
                    // 変更前データの月切換日自
                    if (Strings.Trim(FK01.gunyINP_MIN_YMD).Equals(""))
                    {
                    }
                    else if (FK01.gunyINP_MIN_YMD.CompareTo(m_NskOld.DEN_YMD) > 0)
                    {
                        // In edit or delete mode, the date already stored on the slip
                        // (m_NskOld.DEN_YMD) must lie inside the allowed window. A blank limit,
                        // after Trim, disables that side of the check. The values are compared as
                        // strings, so the order is correct only when both share the same
                        // fixed-width digit layout.
                        PO_FocusCtl = txtDenYmd;
                        PO_ErrMsg = "変更前データの入出庫日が入力可能年月日自(" + Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) + ")より前のため、変更・削除できません";
                        goto LABEL_ERR_CHECK_2;
                    }
                    // 変更前データの月切換日至
                    if (Strings.Trim(FK01.gunyINP_MAX_YMD).Equals(""))
                    {
                    }
                    else if (m_NskOld.DEN_YMD.CompareTo(FK01.gunyINP_MAX_YMD) > 0)
                    {
                        // This is the upper bound for the stored date. It applies only when
                        // FK01.gunyINP_MAX_YMD is not blank, and it fails when the stored date
                        // sorts after it.
                        PO_FocusCtl = txtDenYmd;
                        PO_ErrMsg = "変更前データの入出庫日が入力可能年月日至(" + Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) + ")を超えているため、変更・削除できません";
                        goto LABEL_ERR_CHECK_2;
                    }
                }
                // 入出庫日
                if (txtDenYmd.Value == null)
                {
                    // エラー
                    PO_FocusCtl = txtDenYmd;
                    // A null Value means no date has been entered. This check runs in every mode,
                    // after the stored-date checks for edit and delete.
                    PO_ErrMsg = "入出庫日を入力して下さい。";
                    goto LABEL_ERR_CHECK_2;
                }
                // 入力可能年月日自
                if (Strings.Trim(FK01.gunyINP_MIN_YMD).Equals(""))
                {
                }
                else if (FK01.gunyINP_MIN_YMD.CompareTo(txtDenYmd.Text) > 0)
                {
                    // The new date is checked through txtDenYmd.Text, not Value. The string
                    // comparison therefore depends on the text having the same layout as the
                    // configured limit.
                    PO_FocusCtl = txtDenYmd;
                    PO_ErrMsg = "入出庫日には、入力可能年月日自(" + Com06.ToYMDFormat(FK01.gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) + ")以降の日付のみ入力可能です。";
                    goto LABEL_ERR_CHECK_2;
                }
                // 入力可能年月日至
                if (Strings.Trim(FK01.gunyINP_MAX_YMD).Equals(""))
                {
                }
                else if (txtDenYmd.Text.CompareTo(FK01.gunyINP_MAX_YMD) > 0)
                {
                    // This is the upper bound for the new date. A date that compares equal to the
                    // limit passes, because only a result greater than 0 fails.
                    PO_FocusCtl = txtDenYmd;
                    PO_ErrMsg = "入出庫日には、入力可能年月日至(" + Com06.ToYMDFormat(FK01.gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) + ")以下の日付のみ入力可能です。";
                    goto LABEL_ERR_CHECK_2;
                }
                // ③ 担当者
                if (Strings.Trim(txtTanCd.Text).Equals(""))
                {
                    // エラー
                    PO_FocusCtl = txtTanCd;
                    // Trim makes a field that holds only spaces count as empty.
                    PO_ErrMsg = "担当者を入力して下さい。";
                    goto LABEL_ERR_CHECK_2;
                }
                // 受注Noが入力されている
                if (this.cboSyoriKbn.SelectedIndex == 2 && Strings.Trim(this.txtJyuNo.Text).Length != 0)
                {
                    // The order check runs only when processing category index 2 is selected and
                    // the order number box is not blank. The lookup uses m_Target.JDATA_NO, not
                    // the text in txtJyuNo.
                    CLS_D06_Jyu.gtypJyuHd t_JyuHd = new CLS_D06_Jyu.gtypJyuHd();
                    t_Ret = m_clsJyu.GetOneDenpyo(m_Target.JDATA_NO, ref t_JyuHd, ref PO_ErrMsg, false);
                    // Any nonzero result stops validation with focus on the order number. Only
                    // code 15 replaces the lookup's message with the "does not exist" text.
                    if (t_Ret != 0)
                    {
                        PO_FocusCtl = txtJyuNo;
                        // エラー
                        if (t_Ret == 15)
                        {
                            // For any other nonzero code, PO_ErrMsg keeps the text returned by
                            // GetOneDenpyo.
                            PO_ErrMsg = "入力された受注Noは存在しません。";
                        }
                        goto LABEL_ERR_CHECK_2;
                    }
                }
                // 以下、明細の必須入力チェック

                int loopTo = m_NskNew.Bd.Count - 1;
                // The loop visits every entry in m_NskNew.Bd, including lines marked for deletion.
                // Those are skipped by the DelChk test, so they are never validated.
                for (i = 0; i <= loopTo; i++)
                {
                    // Each detail line spans DanSuu grid rows. For example, with DanSuu 2, detail
                    // i=3 starts at grid row 6, and a field's Dan offset is added to reach its own
                    // row.
                    t_Row = i * m_SpdInfo.DanSuu; // 明細行の先頭行

                    // 削除チェックが入っていない
                    if (m_NskNew.Bd[i].DelChk == false)
                    {
                        // k indexes m_Denku for this line's code. The quantity-sign check below
                        // runs only when k is 0 or more, so a code not found there skips it.
                        k = FK07.FK07_GetDenkuIdx(ref m_Denku, m_NskNew.Bd[i].DENKU_CD);

                        // t_UmuCol records whether the quantity cell (FLD_SUR) can be edited; the
                        // sign and zero checks only apply when it can.
                        t_UmuCol = SpdComm.GetCellState_Editable(ref this.spd1_Main, t_Row + m_SpdInfo.Fld[FLD_SUR].Dan, m_SpdInfo.Fld[FLD_SUR].Retu);

                        // Trim followed by ?? "" lets a null code reach the switch safely. An
                        // empty code matches no case, so no product or warehouse requirement
                        // applies to it.
                        switch (Strings.Trim(m_NskNew.Bd[i].DENKU_CD) ?? "")
                        {
                            // For these four codes the product code is required. Under processing
                            // category index 4, a warehouse code is required as well.
                            case "711":
                            case "712":
                            case "710":
                            case "713":
                                {
                                    // 商品コードは必須入力
                                    if (Strings.Trim(m_NskNew.Bd[i].HIN_CD).Equals(""))
                                    {
                                        // Detail errors report a grid row and column instead of
                                        // PO_FocusCtl, so the caller can select the exact cell.
                                        PO_ErrRow = t_Row + m_SpdInfo.Fld[FLD_HIN].Dan;
                                        PO_ErrCol = m_SpdInfo.Fld[FLD_HIN].Retu;
                                        PO_ErrMsg = "商品コードを入力して下さい。";
                                        goto LABEL_ERR_CHECK_2;
                                    }

                                    // 処理区分が倉庫移動の場合
                                    if (this.cboSyoriKbn.SelectedIndex == 4)
                                    {
                                        // 出倉は必須入力
                                        if (Strings.Trim(m_NskNew.Bd[i].SOUKO_CD).Equals(""))
                                        {
                                            // The row is the line's first grid row plus the
                                            // warehouse field's Dan offset, matching how the
                                            // product cell position is computed.
                                            PO_ErrRow = t_Row + m_SpdInfo.Fld[FLD_SOUKO].Dan;
                                            PO_ErrCol = m_SpdInfo.Fld[FLD_SOUKO].Retu;
                                            PO_ErrMsg = "倉庫コードを入力して下さい。";
                                            goto LABEL_ERR_CHECK_2;
                                        }
                                    }

                                    // Codes outside the four listed cases fall out of the switch
                                    // with no required-field checks.
                                    break;
                                }
                        }

                        // 商品コードが入っていて、かつ、伝区が「713」ではない場合は、
                        // 在庫管理要否をチェックする
                        // 在庫管理不要な商品の場合はエラー
                        // 在庫管理必要な商品に対して、在庫管理チェックを行う
                        if (Strings.Trim(m_NskNew.Bd[i].HIN_CD).Length != 0 && !Strings.Trim(m_NskNew.Bd[i].DENKU_CD).Equals("713"))
                        {
                            // 在庫管理必要か？
                            if (m_NskNew.Bd[i].Hin_ZAIKO_YOUHI != FKDef.genmZaikoYouhi.Need)
                            {
                                // Every line with a product code, except code 713, must use a
                                // product whose Hin_ZAIKO_YOUHI is Need. Otherwise validation
                                // stops here. The stock-level checks that follow run only when
                                // FK01.gunyCHECK_ZAIKO is not Nasi.
                                PO_ErrRow = t_Row + m_SpdInfo.Fld[FLD_HIN].Dan;
                                PO_ErrCol = m_SpdInfo.Fld[FLD_HIN].Retu;
                                PO_ErrMsg = "この商品は在庫管理不要の商品です。";
                                goto LABEL_ERR_CHECK_2;
                            }
                            // 在庫チェックを行う場合はDBからの読み込み
                            else if (!FK01.gunyCHECK_ZAIKO.Equals(FKDef.genmCheck3Type.Nasi))
                            {
                                // 入倉庫が指定されているか、倉庫移動の入庫行の場合
                                if (!Strings.Trim(m_NyuSouko.SOUKO_CD).Equals("") | (this.cboSyoriKbn.SelectedIndex == 4 && m_NskNew.Bd[i].DENKU_CD == "711"))
                                {
                                    // 現在庫数量チェック
                                    // Calc type 0 is passed for the receiving side and 1 for the
                                    // issuing side. ZaikoCheck returns 0 at once for a warehouse
                                    // and product pair already checked in this run, so each pair
                                    // is warned about only once.
                                    t_Ret = ZaikoCheck(m_NyuSouko.SOUKO_CD, m_NyuSouko.SOUKO_RM, m_NskNew.Bd[i].HIN_CD, ref PO_ErrMsg, 0);
                                    // ZaikoCheck results: 0 passes. 100 means below minimum and
                                    // 200 means above maximum; both are a warning or an error
                                    // depending on gunyCHECK_ZAIKO. Any other value is an error
                                    // carrying ZaikoCheck's message.
                                    switch (t_Ret)
                                    {
                                        case 0:
                                            {
                                                break;
                                            }

                                        case 100:
                                        case 200:
                                            {
                                                // 警告かエラーか、導入環境依存
                                                if (FK01.gunyCHECK_ZAIKO == FKDef.genmCheck3Type.Warning)
                                                {
                                                    // In Warning mode the form, which the caller keeps
                                                    // disabled during the check, is briefly enabled.
                                                    // This lets the grid take focus and show the
                                                    // offending product cell behind the question box.
                                                    // The form is disabled again afterwards.
                                                    PO_ErrRow = t_Row + m_SpdInfo.Fld[FLD_HIN].Dan;
                                                    PO_ErrCol = m_SpdInfo.Fld[FLD_HIN].Retu;
                                                    // フォームをロック解除（エラーセル表示に必要)
                                                    this.Enabled = true;
                                                    this.HideEditor(false);
                                                    this.spd1.Focus();
                                                    ShowEditor(PO_ErrRow, PO_ErrCol, true, false);
                                                    // The dialog answer is stored in t_Ret as an int and
                                                    // compared with DialogResult.Yes. Button2 (No) is
                                                    // the default, so pressing Enter does not accept the
                                                    // stock problem.
                                                    t_Ret = (int)MessageBox.Show(PO_ErrMsg + "\r\n\r\n" + "このまま続行してもよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2);
                                                    // フォームをロック
                                                    this.Enabled = false;
                                                    // The message is cleared because the user has
                                                    // already seen it in the question box, so a No
                                                    // answer returns an empty message.
                                                    PO_ErrMsg = "";
                                                    if (t_Ret == (int)DialogResult.Yes) // はい
                                                    {
                                                        // On Yes the cell position is cleared and validation
                                                        // moves on to the next check for this line.
                                                        PO_ErrRow = -1;
                                                        PO_ErrCol = -1;
                                                    }
                                                    else
                                                    {
                                                        goto LABEL_ERR_CHECK_2;
                                                    }
                                                }
                                                else
                                                {
                                                    // エラー
                                                    PO_ErrRow = t_Row + m_SpdInfo.Fld[FLD_HIN].Dan;
                                                    PO_ErrCol = m_SpdInfo.Fld[FLD_HIN].Retu;
                                                    // In Error mode the text set by ZaikoCheck stays in
                                                    // PO_ErrMsg, and the product cell becomes the error
                                                    // position.
                                                    goto LABEL_ERR_CHECK_2;
                                                }

                                                break;
                                            }

                                        default:
                                            {
                                                // エラー
                                                PO_ErrRow = t_Row + m_SpdInfo.Fld[FLD_HIN].Dan;
                                                PO_ErrCol = m_SpdInfo.Fld[FLD_HIN].Retu;
                                                // Unexpected codes, including -255 from a failed
                                                // stock lookup, abort at the product cell.
                                                goto LABEL_ERR_CHECK_2;
                                            }
                                    }
                                }

                                // 出倉庫が指定されているか、倉庫移動の出庫行の場合
                                if (!Strings.Trim(m_SyuSouko.SOUKO_CD).Equals("") | (this.cboSyoriKbn.SelectedIndex == 4 && m_NskNew.Bd[i].DENKU_CD == "712"))
                                {
                                    // 現在庫数量チェック
                                    t_Ret = ZaikoCheck(m_SyuSouko.SOUKO_CD, m_SyuSouko.SOUKO_RM, m_NskNew.Bd[i].HIN_CD, ref PO_ErrMsg, 1);
                                    // The issuing side uses calc type 1. When both warehouses are
                                    // set, one line is checked on both sides. Each side's pair is
                                    // cached separately, because the cache key is the warehouse
                                    // code plus the product code.
                                    switch (t_Ret)
                                    {
                                        case 0:
                                            {
                                                break;
                                            }

                                        case 100:
                                        case 200:
                                            {
                                                // 警告かエラーか、導入環境依存
                                                if (FK01.gunyCHECK_ZAIKO == FKDef.genmCheck3Type.Warning)
                                                {
                                                    PO_ErrRow = t_Row + m_SpdInfo.Fld[FLD_HIN].Dan;
                                                    PO_ErrCol = m_SpdInfo.Fld[FLD_HIN].Retu;
                                                    // フォームをロック解除（エラーセル表示に必要)
                                                    this.Enabled = true;
                                                    this.HideEditor(false);
                                                    this.spd1.Focus();
                                                    ShowEditor(PO_ErrRow, PO_ErrCol, true, false);
                                                    // This is the same confirm-or-abort flow as the
                                                    // receiving side. Only the warehouse named in the
                                                    // message differs.
                                                    t_Ret = (int)MessageBox.Show(PO_ErrMsg + "\r\n\r\n" + "このまま続行してもよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2);
                                                    // フォームをロック
                                                    this.Enabled = false;
                                                    PO_ErrMsg = "";
                                                    if (t_Ret == (int)DialogResult.Yes) // はい
                                                    {
                                                        PO_ErrRow = -1;
                                                        PO_ErrCol = -1;
                                                    }
                                                    else
                                                    {
                                                        goto LABEL_ERR_CHECK_2;
                                                    }
                                                }
                                                else
                                                {
                                                    // エラー
                                                    PO_ErrRow = t_Row + m_SpdInfo.Fld[FLD_HIN].Dan;
                                                    PO_ErrCol = m_SpdInfo.Fld[FLD_HIN].Retu;
                                                    // Error mode aborts at the product cell and keeps
                                                    // ZaikoCheck's message.
                                                    goto LABEL_ERR_CHECK_2;
                                                }

                                                break;
                                            }

                                        default:
                                            {
                                                // エラー
                                                PO_ErrRow = t_Row + m_SpdInfo.Fld[FLD_HIN].Dan;
                                                PO_ErrCol = m_SpdInfo.Fld[FLD_HIN].Retu;
                                                goto LABEL_ERR_CHECK_2;
                                            }
                                    }
                                }
                            }
                        }

                        // 数量のチェック（警告扱い）
                        if (k >= 0)
                        {
                            // t_DispMsg becomes true only when the quantity breaks the sign rule
                            // and the quantity cell is editable.
                            t_DispMsg = false;

                            // 伝区が「713」の場合はチェックしない
                            if (Strings.Trim(m_NskNew.Bd[i].DENKU_CD).Equals("713") == false)
                            {
                                // The SUR_FUGO of the line's code sets the expected sign. With -1
                                // a positive quantity triggers the prompt, with 1 a negative one
                                // does, and with any other value any nonzero one does. For
                                // example, SUR_FUGO -1 with SUR 5 prompts with "-".
                                switch (m_Denku[k].SUR_FUGO)
                                {
                                    case -1:
                                        {
                                            t_Msg = "-";
                                            if (t_UmuCol && m_NskNew.Bd[i].SUR > 0)
                                            {
                                                t_DispMsg = true;
                                            }

                                            break;
                                        }

                                    case 1:
                                        {
                                            // t_Msg holds the expected sign shown in the prompt
                                            // text.
                                            t_Msg = "+";
                                            if (t_UmuCol && m_NskNew.Bd[i].SUR < 0)
                                            {
                                                t_DispMsg = true;
                                            }

                                            break;
                                        }

                                    default:
                                        {
                                            // The default branch covers every SUR_FUGO value other
                                            // than -1 and 1 and expects a quantity of exactly 0.
                                            t_Msg = "0";
                                            if (t_UmuCol && m_NskNew.Bd[i].SUR != 0)
                                            {
                                                t_DispMsg = true;
                                            }
                                            break;
                                        }
                                }
                            }

                            // A sign mismatch is a warning: the code cell is highlighted and the
                            // user decides whether to continue.
                            if (t_DispMsg)
                            {
                                // The cursor goes to the code cell rather than the quantity cell,
                                // because the code decides the expected sign.
                                PO_ErrRow = t_Row + m_SpdInfo.Fld[FLD_DENKU].Dan;
                                PO_ErrCol = m_SpdInfo.Fld[FLD_DENKU].Retu;

                                // フォームをロック解除（エラーセル表示に必要)
                                this.Enabled = true;
                                this.HideEditor(false);
                                this.spd1.Focus();
                                ShowEditor(PO_ErrRow, PO_ErrCol, true, false);

                                if (Strings.Trim(m_NskNew.Bd[i].DENKU_CD).Equals("713") == false)
                                {
                                    // The prompt names the code, the expected sign and the line's
                                    // LINE_NO, so the user can find the line in the grid.
                                    t_Ret = (int)MessageBox.Show(
                                                   "伝区が " + m_Denku[k].DENKU_RM + " の場合、通常は\r\n\r\n" +
                                                      "   数量＝ " + t_Msg + "\r\n\r\n" + "で入力しておく必要があります。" +
                                                      "（行No＝" + Conversions.ToString(m_NskNew.Bd[i].LINE_NO) + "）\r\n" +
                                                      "このまま続行してもよろしいですか？",
                                                      C_GAMEN_NAME,
                                                      MessageBoxButtons.YesNo,
                                                      MessageBoxIcon.Question, MessageBoxDefaultButton.Button2);
                                }

                                // フォームをロック
                                this.Enabled = false;
                                // t_Ret holds the dialog answer. Yes clears the error position and
                                // message and continues, while No aborts with no message.
                                if (t_Ret == (int)DialogResult.Yes)
                                {
                                    // はい
                                    PO_ErrRow = -1;
                                    PO_ErrCol = -1;
                                    PO_ErrMsg = "";
                                }
                                else
                                {
                                    PO_ErrMsg = "";
                                    goto LABEL_ERR_CHECK_2;
                                }
                            }
                        }

                        // For the four listed codes, an editable quantity of zero needs explicit
                        // confirmation. This runs after the sign check, so one line can prompt
                        // twice.
                        if (Strings.Trim(m_NskNew.Bd[i].DENKU_CD) == "711" ||
                            Strings.Trim(m_NskNew.Bd[i].DENKU_CD) == "712" ||
                            Strings.Trim(m_NskNew.Bd[i].DENKU_CD) == "710" ||
                            Strings.Trim(m_NskNew.Bd[i].DENKU_CD) == "713")
                        {
                            if (t_UmuCol && m_NskNew.Bd[i].SUR == 0)
                            {
                                if (m_NskNew.Bd[i].SUR == 0)
                                {
                                    // The quantity cell of this line is highlighted before the
                                    // question box is shown.
                                    PO_ErrRow = t_Row + m_SpdInfo.Fld[FLD_SUR].Dan;
                                    PO_ErrCol = m_SpdInfo.Fld[FLD_SUR].Retu;
                                }

                                // フォームをロック解除（エラーセル表示に必要)
                                this.Enabled = true;
                                this.HideEditor(false);
                                this.spd1.Focus();
                                ShowEditor(PO_ErrRow, PO_ErrCol, true, false);

                                // The prompt identifies the line by LINE_NO and again defaults to
                                // No.
                                t_Ret = (int)MessageBox.Show(Conversions.ToString(m_NskNew.Bd[i].LINE_NO) + "行目の数量または単価が0です。\r\n\r\n" + "このまま続行してもよろしいですか？",
                                                                       C_GAMEN_NAME,
                                                                       MessageBoxButtons.YesNo,
                                                                       MessageBoxIcon.Question, MessageBoxDefaultButton.Button2);
                                // フォームをロック
                                this.Enabled = false;
                                // Yes continues with the next detail line. No aborts with an empty
                                // message, because the prompt has already been shown.
                                if (t_Ret == (int)DialogResult.Yes)
                                {
                                    // はい
                                    PO_ErrRow = -1;
                                    PO_ErrCol = -1;
                                    PO_ErrMsg = "";
                                }
                                else
                                {
                                    PO_ErrMsg = "";
                                    goto LABEL_ERR_CHECK_2;
                                }
                            }
                        }
                    }
                }

                // ④ 明細最後まで（明細が0件の場合）
                if (m_BdTotal.LineCnt == 0)
                {
                    // No counted lines at all: the cursor goes to the product cell of the first
                    // grid line, which is row 0 plus its Dan offset.
                    PO_ErrRow = 0 + m_SpdInfo.Fld[FLD_HIN].Dan;
                    PO_ErrCol = m_SpdInfo.Fld[FLD_HIN].Retu;
                    PO_ErrMsg = "明細を1行以上入力して下さい。";
                    // Outside Add_2 mode the message adds guidance on deleting the whole slip
                    // instead of emptying it.
                    if (m_Mode != MyMode.Add_2)
                    {
                        PO_ErrMsg = PO_ErrMsg + "\r\n" + "\r\n" + "伝票を削除したい場合は「取消」ボタンクリック→「削除」ボタンクリックして削除モードで伝票を表示後、「更新」ボタンをクリックしてください";
                    }
                    goto LABEL_ERR_CHECK_2;
                }

                // 明細行数チェック
                if (m_BdTotal.LineCnt > 255 && this.cboSyoriKbn.SelectedIndex != 5)
                {
                    // More than 255 counted lines is an error unless processing category index 5
                    // is selected. The cursor goes to the last line's code cell; for example, with
                    // 300 entries and DanSuu 2 the row is 598 plus the field's Dan.
                    PO_ErrRow = (m_NskNew.Bd.Count - 1) * m_SpdInfo.DanSuu + m_SpdInfo.Fld[FLD_DENKU].Dan;
                    PO_ErrCol = m_SpdInfo.Fld[FLD_DENKU].Retu;
                    PO_ErrMsg = "明細が" + Conversions.ToString(255) + "行を超えています。";
                    goto LABEL_ERR_CHECK_2;
                }

                // This is reached only when no check jumped to the label, so it is the only place
                // that reports success.
                ret = 0;
            }
            catch (Exception ex)
            {
                // GetFrame(0) of a StackTrace built here is this method, so the message names this
                // class and method after the exception text. ret stays -255.
                ProjectData.SetProjectError(ex);
                // エラー
                var st = new StackTrace();
                var sf = st.GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + sf.GetMethod().ReflectedType.ToString() + "\r\n" + sf.GetMethod().Name;
                ProjectData.ClearProjectError();
            }

            // Every failing check jumps here, skipping the success assignment.
            LABEL_ERR_CHECK_2:
            ;
            return ret;
        }

        /// <summary>
		/// 在庫チェック
		/// </summary>
		/// <param name="PI_SoukoCd">倉庫CD</param>
		/// <param name="PI_SoukoRm">倉庫RM</param>
		/// <param name="PI_HinCd">品CD</param>
		/// <param name="PO_ErrMsg">エラー文</param>
		/// <param name="PI_CalcKbn">計算区分（１：出庫）</param>
		/// <returns>戻り値:0:正常/100:最低に抵触/200:最大に抵触/その他:エラー </returns>
		private int ZaikoCheck(string PI_SoukoCd, string PI_SoukoRm, string PI_HinCd,
                               ref string PO_ErrMsg, int PI_CalcKbn = 1)
        {
            // tGenZ receives the stock figures from CalcGenZaiko.
            typGenZaiko tGenZ = default;
            // ret stays -255 on a failed calculation or an exception, which ErrCheck_2 treats as
            // an error.
            int ret = -255;

            try
            {
                PO_ErrMsg = "";
                // The inputs are trimmed before the cache lookup and before they are stored, so
                // codes that differ only by padding share one cache entry.
                PI_SoukoCd = Strings.Trim(PI_SoukoCd);
                PI_SoukoRm = Strings.Trim(PI_SoukoRm);
                PI_HinCd = Strings.Trim(PI_HinCd);
                int i;

                // 過去にチェックしたか
                for (int t_Ct = 1, loopTo = m_ZaikoChecked.Length - 1; t_Ct <= loopTo; t_Ct++)
                {
                    // The scan starts at index 1, because ErrCheck_2 creates m_ZaikoChecked with
                    // one empty slot at index 0. A matching warehouse and product pair returns 0
                    // without a second database check, so each pair is reported at most once per
                    // validation run.
                    if (m_ZaikoChecked[t_Ct].SOUKO_CD.CompareTo(PI_SoukoCd) == 0 && m_ZaikoChecked[t_Ct].HIN_CD.CompareTo(PI_HinCd) == 0)
                    {
                        ret = 0;
                        goto LABEL_ZAIKOCHECK_EXIT;
                    }
                }

                // 未チェック、現在庫数取得
                i = m_ZaikoChecked.Length;
                // The array grows by one, and the pair is recorded before the stock is calculated.
                // For example, length 1 gives i=1 and a new length of 2. Because of this order, a
                // pair that fails or warns is not checked again in the same run.
                Array.Resize(ref m_ZaikoChecked, i + 1);
                m_ZaikoChecked[i].SOUKO_CD = PI_SoukoCd;
                m_ZaikoChecked[i].SOUKO_RM = PI_SoukoRm;
                m_ZaikoChecked[i].HIN_CD = PI_HinCd;
                // The current stock is calculated as of m_KjnDate.ZaikoKjnYmd, and PI_CalcKbn
                // selects the receiving or issuing calculation.
                int t_Ret = CalcGenZaiko(PI_SoukoCd, PI_HinCd, m_KjnDate.ZaikoKjnYmd, ref tGenZ, ref PO_ErrMsg, PI_CalcKbn);
                // -255 is the failure code and leaves ret at -255. 0 means figures are available
                // for the limit checks. Any other result is treated as a pass.
                if (t_Ret != -255)
                {
                    if (t_Ret == 0)
                    {
                        // 最新実在庫
                        string t_Msg = Strings.Format(tGenZ.JituSur, FK01.gstrFmtSurSyosuDisp);

                        // 最低在庫を割り込んでいるか
                        if (tGenZ.SaiteiZai.CompareTo(tGenZ.JituSur) > 0)
                        {
                            // Below minimum: for example, a minimum of 10 with an actual stock of
                            // 7 returns 100. The minimum is tested first, so a stock that breaks
                            // both limits reports only 100.
                            ret = 100; // エラー
                            PO_ErrMsg = "倉庫＝ " + PI_SoukoRm + " 、商品コード＝ " + PI_HinCd + " の商品の最新実在庫数量が、" + "\r\n" + "最低在庫を割り込んでいます。" + "\r\n" + "（最新実在庫数量＝ " + t_Msg + " ）";
                            goto LABEL_ZAIKOCHECK_EXIT;
                        }

                        // 最大在庫を超過しているか
                        if (tGenZ.SaidaiZai.CompareTo(decimal.Zero) != 0)
                        {
                            // A maximum of zero means no maximum, so this test is skipped. For
                            // example, a maximum of 50 with an actual stock of 60 returns 200.
                            if (tGenZ.JituSur.CompareTo(tGenZ.SaidaiZai) > 0)
                            {
                                ret = 200; // エラー
                                PO_ErrMsg = "倉庫＝ " + PI_SoukoRm + " 、商品コード＝ " + PI_HinCd + " の商品の最新実在庫数量が、" + "\r\n" + "最大在庫を超過しています。" + "\r\n" + "（最新実在庫数量＝ " + t_Msg + " ）";
                                goto LABEL_ZAIKOCHECK_EXIT;
                            }
                        }
                    }
                    else
                    {
                        // Results other than 0 and -255 from CalcGenZaiko pass without any limit
                        // test.
                        ret = 0;
                        goto LABEL_ZAIKOCHECK_EXIT;
                    }
                }
                else
                {
                    // エラー
                    goto LABEL_ZAIKOCHECK_EXIT;
                }

                // This is reached only when both limit tests pass on calculated figures.
                ret = 0; // 正常
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                // エラー
                var st = new StackTrace();
                var sf = st.GetFrame(0);
                // The exception text is followed by this class and method name, taken from frame
                // 0. ret stays -255.
                PO_ErrMsg = ex.Message + "\r\n"
					+ "\r\n"
					+ sf.GetMethod().ReflectedType.ToString() + "\r\n"
					+ sf.GetMethod().Name;
                ProjectData.ClearProjectError();
            }

            LABEL_ZAIKOCHECK_EXIT:
            ;
            return ret;
        }

        /// <summary>
		/// 明細のSEQを採番
		/// </summary>
		/// <param name="PO_ErrMsg">エラーメッセージを返す</param>
		/// <returns>戻り値:0:正常　0以外:エラー</returns>
		private int UpdateBdList(ref string PO_ErrMsg)
        {
            // This returns 0 after numbering and -255 if an exception interrupts it.
            int ret = -255;

            try
            {
                PO_ErrMsg = "";
                // New lines are numbered upward from the current highest sequence: 0 in Add_2
                // mode, otherwise m_NskOld.Max_MEI_SEQ. Lines that already have a MEI_SEQ keep it,
                // so numbers used by the stored slip are not reused.
                int t_Seq;
                int i;
                // 明細通番を昇順に確認しながら採番
                if (m_Mode == MyMode.Add_2)
                {
                    // 新規の場合
                    t_Seq = 0;
                }
                else
                {
                    // 変更の場合
                    t_Seq = m_NskOld.Max_MEI_SEQ;
                }

                CLS_D41_Nsk.gtypNskBd t_Bd;
                int loopTo = m_NskNew.Bd.Count - 1;
                // This must run before the save, so every kept line has a nonzero MEI_SEQ. Lines
                // with DelChk set are left untouched.
                for (i = 0; i <= loopTo; i++)
                {
                    // 削除チェックが入っていないもののみ
                    if (m_NskNew.Bd[i].DelChk == false)
                    {
                        // The line is read into t_Bd, changed, and assigned back to the list entry
                        // so the new number is stored in m_NskNew.Bd.
                        t_Bd = m_NskNew.Bd[i];

                        // 未採番の場合は+1
                        if (t_Bd.MEI_SEQ == 0)
                        {
                            // For example, if Max_MEI_SEQ is 5 and the kept lines have sequences
                            // 3, 0 and 0, they end up as 3, 6 and 7.
                            t_Seq = t_Seq + 1;
                            t_Bd.MEI_SEQ = t_Seq;
                        }

                        // 構造体更新
                        m_NskNew.Bd[i] = t_Bd;
                    }
                }
                // Success is reported only after every entry has been visited.
                ret = 0;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                // エラー
                var st = new StackTrace();
                var sf = st.GetFrame(0);
                // The error text names this class and method and is returned through PO_ErrMsg.
                PO_ErrMsg = ex.Message + "\r\n" + "\r\n" + sf.GetMethod().ReflectedType.ToString() + "\r\n" + sf.GetMethod().Name;
                ProjectData.ClearProjectError();
            }

            return ret;
        }

        /// <summary>
		/// バックグラウンド処理 メイン
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		/// <remarks></remarks>
		private void bgwKousin_DoWork(object sender, System.ComponentModel.DoWorkEventArgs e)
        {
            // TaskType selects the operation. Every branch maps the data layer's result the same
            // way: -150 or -100 to Warikomi, 0 to Ok, and anything else to Err. Messages travel
            // back to the UI only through the m_BgKousin fields.
            switch (m_BgKousin.TaskType)
            {
                case bgKousinType.DataInsert:
                    {
                        int t_Ret;
                        // The insert takes m_NskNew by reference and fills both an error message
                        // and a separate warning message. The warning is shown after completion
                        // even when the result is not Ok.
                        t_Ret = m_clsNsk.InsertOneDenpyo(ref m_NskNew, m_BgKousin.MntYmd, true, ref m_BgKousin.ErrMsg, ref m_BgKousin.SaiWrnMsg);
                        if (t_Ret == -150 | t_Ret == -100)
                        {
                            m_BgKousin.Result = bgKousinResult.Warikomi;
                            // 割込み
                        }
                        else if (t_Ret == 0)
                        {
                            m_BgKousin.Result = bgKousinResult.Ok;
                            // 設定に応じて登録した伝票Noのメッセージを設定
                            if (MDL_Main.g_Settei.Kinou_ItemValue[0])
                            {
                                // The confirmation text is built only when the first
                                // Kinou_ItemValue setting is on. It reads DEN_NO from m_NskNew
                                // after the insert call.
                                m_BgKousin.DenNoMsg = "伝票No[" + Conversions.ToString(m_NskNew.DEN_NO) + "]で登録しました。";
                            }
                            else
                            {
                                // An empty DenNoMsg tells the completion handler to show no
                                // confirmation.
                                m_BgKousin.DenNoMsg = "";
                            }
                        }
                        else
                        {
                            m_BgKousin.Result = bgKousinResult.Err;
                            // エラー
                        }

                        break;
                    }

                case bgKousinType.DataUpdate:
                    {
                        int t_Ret;
                        // The update writes the edited slip from m_NskNew and fills only ErrMsg.
                        // This path sets no DenNoMsg or SaiWrnMsg.
                        t_Ret = m_clsNsk.UpdateOneDenpyo(ref m_NskNew, m_BgKousin.MntYmd, true, ref m_BgKousin.ErrMsg);
                        if (t_Ret == -150 | t_Ret == -100)
                        {
                            m_BgKousin.Result = bgKousinResult.Warikomi;
                            // 割込み
                        }
                        else if (t_Ret == 0)
                        {
                            m_BgKousin.Result = bgKousinResult.Ok;
                        }
                        else
                        {
                            m_BgKousin.Result = bgKousinResult.Err;
                            // エラー
                        }

                        break;
                    }

                case bgKousinType.DataDelete:
                    {
                        int t_Ret;
                        // The delete works from m_NskOld, the slip as it was loaded, not the
                        // edited copy.
                        t_Ret = m_clsNsk.DeleteOneDenpyo(ref m_NskOld, m_BgKousin.MntYmd, true, ref m_BgKousin.ErrMsg);
                        if (t_Ret == -150 | t_Ret == -100)
                        {
                            m_BgKousin.Result = bgKousinResult.Warikomi;
                            // 割込み
                        }
                        else if (t_Ret == 0)
                        {
                            m_BgKousin.Result = bgKousinResult.Ok;
                        }
                        else
                        {
                            m_BgKousin.Result = bgKousinResult.Err;
                            // エラー
                        }

                        break;
                    }
            }
        }

        /// <summary>
        /// Progress reports need no handling here.
        /// </summary>
        private void bgwKousin_ProgressChanged(object sender, System.ComponentModel.ProgressChangedEventArgs e)
        {
        }

        private void bgwKousin_RunWorkerCompleted(object sender, System.ComponentModel.RunWorkerCompletedEventArgs e)
        {
            // Completion handling goes through a form event rather than running inline in this
            // handler.
            this.RaiseEvent_AfterBgwKousin();
        }

        /// <summary>
		/// 完了後処理
		/// </summary>
		/// <param name="sender"></param>
		/// <remarks></remarks>
		private void FRM_D41_001_AfterBgwKousin(ref object sender)
        {
            // This collects only exceptions thrown in this handler. It is appended to
            // m_BgKick.ErrMsg in finally.
            string t_ErrMsg = "";
            bool t_SaiGekiFlg = false;
            try
            {
                // 警告メッセージありの場合
                if (!m_BgKousin.SaiWrnMsg.Equals(""))
                {
                    // The warning from the insert is shown before the result is examined, so it
                    // appears even when the save failed.
                    MessageBox.Show(m_BgKousin.SaiWrnMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }

                // エラーありの場合
                if (!m_BgKousin.Result.Equals(bgKousinResult.Ok))
                {
                    // A failed or interrupted result with no text gets a generic message. The
                    // early return still passes through finally, so the follow-up step runs on
                    // failure too.
                    if (m_BgKousin.ErrMsg.Equals(""))
                    {
                        m_BgKousin.ErrMsg = "バックグラウンド処理でエラーが発生しました。";
                    }

                    return;
                }
                // 登録メッセージを表示
                if (!m_BgKousin.DenNoMsg.Equals(""))
                {
                    // The slip number confirmation appears only on success and only when the
                    // insert branch built it.
                    MessageBox.Show(m_BgKousin.DenNoMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                // エラー
                var st = new StackTrace();
                var sf = st.GetFrame(0);
                // The exception text names this class and method, like the other handlers in this
                // form.
                t_ErrMsg = ex.Message + "\r\n" + "\r\n" + sf.GetMethod().ReflectedType.ToString() + "\r\n" + sf.GetMethod().Name;
                ProjectData.ClearProjectError();
            }
            finally
            {
                // Exception text is appended to any existing m_BgKick.ErrMsg, separated by a blank
                // line, so earlier messages are kept.
                if (!t_ErrMsg.Equals(""))
                {
                    if (!m_BgKick.ErrMsg.Equals(""))
                    {
                        m_BgKick.ErrMsg = m_BgKick.ErrMsg + "\r\n" + "\r\n";
                    }
                    m_BgKick.ErrMsg = m_BgKick.ErrMsg + t_ErrMsg;
                }
                if (t_SaiGekiFlg == false)
                {
                    // t_SaiGekiFlg stays false in this method, so this follow-up call runs after
                    // success, after failure and after an exception.
                    this.SubAfterKousinBtn();
                }
            }
        }
    }
}
