/*
 * Implements a read-only inquiry screen for the change history of payment slips.
 * txtDenNo_Validating turns a typed slip number into a data number. ErrCheck_1 then loads every
 * logged version of that slip's header and body, appends the current version, and reads the
 * supplier master. RefreshRireki paints the version chosen by m_nRirekiPos, and the four move
 * buttons or Ctrl+arrow keys step through the list. When a data number is passed as the third
 * start argument, SubModeQuickDsp shows a single version with no stepping; in both paths the
 * readers only append to the shared m_Rireki, so HensuuClear_On_DataInput must empty it before
 * each load.
 */
using System.Data;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;
using System;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace MiteRio
{
    /// <summary>
/// 支払更新履歴照会
/// </summary>
    public partial class FRM_DR81_001 : MiteRio.FRM_COM01_001
    {
        /// <summary>
    /// 明細修正用の履歴情報を表示します
    /// </summary>
    /// <param name="PI_DataNo">データNo</param>
        private void SubModeQuickDsp(int PI_DataNo)
        {
            // Collects the text for the single warning box shown from the finally block. An empty
            // value means no box is shown.
            string strErrMsg = "";
            var objFocusCtl = default(Control);
            // Stays false unless every step below succeeds. The finally block uses it to switch
            // the screen to InitErr after any early return or exception.
            bool bChkFocus = false;

            try
            {
                // The form is disabled while data loads and is re-enabled in finally, whichever
                // path is taken.
                Enabled = false;
                // Empties m_Rireki and the history labels first, because the readers called by
                // ErrCheck_QuickDsp only append to the list.
                HensuuClear_On_DataInput();


                // データNoを設定
                m_nDataNo = PI_DataNo;


                // エラーチェック
                if (ErrCheck_QuickDsp(ref strErrMsg) != 0)
                {
                    // Returning here still runs finally. Because bChkFocus is still false, finally
                    // puts the screen in InitErr mode and shows strErrMsg.
                    return;
                }


                // ヘッダから画面セット
                typHd typOneHd = m_Rireki[0];

                // After ErrCheck_QuickDsp, m_Rireki[0] is either the current header or the
                // earliest deletion-log header. typHd is a struct, so typOneHd is a copy, and
                // assigning to it never changes the list entry.
                txtDenNo.Text = Conversions.ToString(typOneHd.DEN_NO);
                // The notice is visible only when the displayed version carries the Delete log
                // flag.
                lblNotice.Visible = typOneHd.LOG_FL == FKDef.genmLogKbn.Delete;

                lblSirskCd.Text = typOneHd.SIRSK_CD;
                // m_Sirsk was filled by ErrCheck_QuickDsp. A blank CD is treated as a missing
                // supplier master, so a red message replaces the two name parts.
                if (Strings.Trim(m_Sirsk.CD) == "")
                {
                    lblSirskNm.ForeColor = Color.Red;
                    lblSirskNm.Text = "（仕入先マスタが削除されています）";
                }
                else
                {
                    lblSirskNm.ForeColor = Color.Black;
                    lblSirskNm.Text = Strings.Trim(m_Sirsk.NM1) + " " + Strings.Trim(m_Sirsk.NM2);
                }
                // Sets the three slip-kind radio buttons from the flag; see Set_radShaDenSyuFl.
                Set_radShaDenSyuFl(typOneHd.SHADEN_SYU_FL);
                typOneHd = new typHd();
                typOneHd = m_Rireki[0];
                // DEN_YMD is formatted directly, while SIME_YMD first passes through Com06_99toDD
                // and is then formatted as a slash date.
                lblDenYmd.Text = Com06.ToYMDFormat(typOneHd.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD);
                lblSimeYmd.Text = Com06.ToYMDFormat(Com06.Com06_99toDD(typOneHd.SIME_YMD), Com06.FORMAT_DATE_TYPE.SLASH_YMD);
                lblTanCd.Text = typOneHd.TAN_CD;
                lblTanRm.Text = typOneHd.TAN_RM;
                lblJigyouRm.Text = typOneHd.JIGYOU_RM;
                // The bill term and the fee bearer come from the supplier master, not from the
                // slip version itself.
                lblTegataSite.Text = Conversions.ToString(m_Sirsk.TEGATA_SITE) + "日";
                if (m_Sirsk.TESUURYO_FL == FKDef.genmTesuuryoFl.Senpou)
                {
                    lblTesuuryoFl.Text = "先方負担";
                }
                else
                {
                    lblTesuuryoFl.Text = "当方負担";
                }
                lblTekiCd.Text = typOneHd.TEKI_CD;
                lblTekiNm1.Text = typOneHd.TEKI_NM1;
                lblTekiNm2.Text = typOneHd.TEKI_NM2;
                // Any non-zero FB_FL checks the box.
                chkFbFl.Checked = typOneHd.FB_FL != 0;
                // Also decides whether the path label is clickable, based on whether it contains a
                // backslash.
                Set_lblFilePath(typOneHd);
                typOneHd = new typHd();


                // 明細履歴をスプレッドにセット
                if (SetSpdFromList(m_Rireki[0].Bd, ref strErrMsg) != 0)
                {
                    // If the grid fill fails, its message is already in strErrMsg, and finally
                    // switches to InitErr.
                    return;
                }


                // 合計金額
                typOneHd = m_Rireki[0];
                // GokeiKin is the sum of the body KIN values, built while the body rows were read.
                // A negative total is shown in red.
                SetNumericLabelText(lblGokeiKin, typOneHd.GokeiKin);
                typOneHd = new typHd();


                // ｺﾝﾄﾛｰﾙ初期化
                SubChangeMode(MyMode.QuickDsp);
                // Focus target used by finally. QuickDsp mode has no history buttons, so the F12
                // button receives focus.
                objFocusCtl = btnF12;
                // Marks success. This line is reached only when every step above completed without
                // returning.
                bChkFocus = true;
            }
            catch (Exception ex)
            {
                var objFrame = new StackTrace().GetFrame(0);
                // Frame 0 of a new StackTrace is this method, so the message ends with the form
                // type and SubModeQuickDsp.
                strErrMsg = ex.Message + "\r\n\r\n" + objFrame.GetMethod().ReflectedType.ToString() + "\r\n" + objFrame.GetMethod().Name;
            }
            finally
            {
                if (!bChkFocus)
                {
                    // Any failure leaves InitErr mode, which hides the key group and both data
                    // groups.
                    SubChangeMode(MyMode.InitErr);
                }
                Enabled = true;
                // The form is shown before focusing, because a control on a hidden form cannot
                // take focus.
                Show();
                try
                {
                    // If no target was set, or the target is disabled, focus falls back to the
                    // next tab stop inside pnlHd. Focus errors are swallowed so the message box
                    // below still appears.
                    if (objFocusCtl is object && objFocusCtl.Enabled)
                    {
                        objFocusCtl.Focus();
                    }
                    else
                    {
                        _ = SelectNextControl(pnlHd, true, true, true, true);
                        _ = ActiveControl.Focus();
                    }
                }
                catch (Exception ex)
                {
                }
                // Shown last, after the form is visible and focused, so the box opens over the
                // finished screen.
                if ((strErrMsg ?? "") != "")
                {
                    _ = MessageBox.Show(strErrMsg, "支払更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
            }
        }


        /// <summary>
    /// 初期化モード
    /// </summary>
        private void SubModeInit()
        {
            string strErrMsg = "";
            try
            {
                // Only history display mode is handled. In every other mode, including QuickDsp
                // and InitErr, the method does nothing. This matches SubChangeMode, which enables
                // F6 only in RirekiDsp.
                switch (m_Mode)
                {
                    case MyMode.RirekiDsp:
                        {
                            // Returns to slip-number entry and hides the header and body groups.
                            // txtDenNo keeps its text, and m_Rireki keeps its contents until the
                            // next lookup clears them.
                            SubChangeMode(MyMode.KeyInp);
                            _ = txtDenNo.Focus();
                            if (m_bAutoDenpyoBox == true)
                            {
                                txtDenNo_KeyDown(txtDenNo, new KeyEventArgs(Keys.F4));
                            }

                            break;
                        }
                }
            }
            catch (Exception ex)
            {
                var objFrame = new StackTrace().GetFrame(0);
                // Same message layout as the other handlers: exception text, then declaring type
                // and method name.
                strErrMsg = ex.Message + "\r\n\r\n" + objFrame.GetMethod().ReflectedType.ToString() + "\r\n" + objFrame.GetMethod().Name;
            }
            finally
            {
                if ((strErrMsg ?? "") != "")
                {
                    _ = MessageBox.Show(strErrMsg, "支払更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
            }
        }


        /// <summary>
    /// ヘッダコントロール以外を初期化
    /// </summary>
        private void HensuuClear_On_DataInput()
        {
            string strErrMsg = "";
            try
            {

                // 明細グリッド初期化
                spd1_Main.RowCount = 0;


                // 領域初期化
                m_Rireki.Clear();
                // The position is reset together with the list, so no old index is left pointing
                // into an empty m_Rireki.
                m_nRirekiPos = 0;
                // Only the history counters and maintenance labels are blanked here. txtDenNo and
                // the header labels are overwritten when a version is displayed.
                lblRirekiPos.Text = "";
                lblRirekiCnt.Text = "";


                // ﾗﾍﾞﾙ初期化
                lblInpManRm.Text = "";
                // The maintenance date, log kind, program and PC labels belong to a single
                // version, so they are cleared until RefreshRireki fills them again.
                lblMntYmd.Text = "";
                lblLogFl.Text = "";
                lblMntPgId.Text = "";
                lblMntPcNm.Text = "";
            }
            catch (Exception ex)
            {
                var objFrame = new StackTrace().GetFrame(0);
                strErrMsg = ex.Message + "\r\n\r\n" + objFrame.GetMethod().ReflectedType.ToString() + "\r\n" + objFrame.GetMethod().Name;
            }
            finally
            {
                if ((strErrMsg ?? "") != "")
                {
                    _ = MessageBox.Show(strErrMsg, "支払更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
            }
        }


        /// <summary>
    /// ﾌﾟﾗｲﾏﾘｷｰ入力時の妥当性チェック
    /// </summary>
    /// <param name="PO_FocusCtl">エラー時のフォーカス先</param>
    /// <param name="PO_ErrMsg">エラーメッセージ</param>
    /// <returns>INTEGER：0  ：ｴﾗｰなし
    ///         その他：ｴﾗｰ</returns>
        private int ErrCheck_1(ref Control PO_FocusCtl, ref string PO_ErrMsg)
        {
            // Starts as the error code and becomes 0 only at the end, so every early return and
            // every caught exception reports failure.
            int functionReturnValue = (int)Com01Def.Com01Err.Ers;
            try
            {
                // Both outputs are reset first, so a success leaves no focus target or message
                // behind.
                PO_FocusCtl = null;
                PO_ErrMsg = "";
                // The text is used only to detect an empty entry. The actual key is m_nDataNo,
                // which txtDenNo_Validating set from this text.
                if ((txtDenNo.Text ?? "") == "")
                {
                    PO_FocusCtl = txtDenNo;
                    PO_ErrMsg = "伝票Noを入力して下さい。";
                    return functionReturnValue;
                }

                // データを取得
                int iRet = Read_DR81_SHA_HD_LOG(m_nDataNo, ref PO_ErrMsg);
                // Log versions are read first, ordered by MNT_YMD, so the list runs from oldest to
                // newest before the current header is appended below.
                if (iRet < 0)
                {
                    PO_FocusCtl = txtDenNo;
                    return functionReturnValue;
                }
                // The current header is appended last. Only a negative code stops the check here.
                iRet = Read_D81_SHA_HD(m_nDataNo, ref PO_ErrMsg);
                if (iRet < 0)
                {
                    PO_FocusCtl = txtDenNo;
                    return functionReturnValue;
                }
                // Neither source produced a version, so the slip number is reported as nonexistent
                // and focus returns to the entry box.
                if (m_Rireki.Count == 0)
                {
                    PO_FocusCtl = txtDenNo;
                    PO_ErrMsg = "入力された伝票Noは存在しません。";
                    return functionReturnValue;
                }
                // Runs only when there are at least two versions and the newest one carries the
                // Insert log flag. In that case the newest version is compared with the one before
                // it.
                if (m_Rireki.Count > 1 && m_Rireki[m_Rireki.Count - 1].LOG_FL == FKDef.genmLogKbn.Insert)
                {
                    // 最新版の行いずれかの行と同一であれば最新版を削除
                    var latest = m_Rireki[m_Rireki.Count - 1];
                    // The List<T> indexer returns struct copies. The two versions are copied out,
                    // passed by ref, and then written back at their positions.
                    var previous = m_Rireki[m_Rireki.Count - 2];
                    iRet = CompareDataList(ref latest, ref previous, ref PO_ErrMsg);
                    m_Rireki[m_Rireki.Count - 2] = previous;
                    m_Rireki[m_Rireki.Count - 1] = latest;
                    // CompareDataList returns 50 when the versions differ and 0 when they are
                    // equal. Any other value is treated as an error and keeps the message it set.
                    switch (iRet)
                    {
                        case 50:
                            {
                                // エラーなし
                                break;
                            }

                        // An identical newest version is removed, so the same content does not
                        // appear twice at the end of the history.
                        case 0:
                            {
                                // エラーなし
                                m_Rireki.RemoveAt(m_Rireki.Count - 1);
                                break;
                            }

                        default:
                            {
                                PO_FocusCtl = txtDenNo;
                                return functionReturnValue;
                            }
                    }
                }
                // Starts on the newest version. For example, three log rows plus the current
                // header give Count 4, so the position is 3 and the screen shows 4 of 4.
                m_nRirekiPos = m_Rireki.Count - 1;


                // 仕入先マスタ読込み
                var findSiyoKbn = MstDef.defFindSiyoKbn.All;
                // The supplier is looked up once, from the newest version's SIRSK_CD. m_Sirsk is
                // then reused for every version the user steps to.
                iRet = m_clsSirsk.GetOneSirsk(m_Rireki[m_nRirekiPos].SIRSK_CD, ref PO_ErrMsg, ref findSiyoKbn);
                if (iRet == (int)Com01Def.Com01Err.Ok)
                {
                    // Ok copies the found master record into m_Sirsk.
                    m_Sirsk = m_clsSirsk.myData;
                }
                else if (iRet == (int)Com01Def.Com01Err.Inv)
                {
                    // Not found resets m_Sirsk instead of failing. The display code shows the
                    // deleted-master message whenever m_Sirsk.CD is blank.
                    m_Sirsk.Initialize(false);
                }
                else
                {
                    // Any other lookup result is a real error; GetOneSirsk has already written the
                    // message.
                    PO_FocusCtl = txtDenNo;
                    return functionReturnValue;
                }
                functionReturnValue = 0;
            }
            catch (Exception ex)
            {
                var objFrame = new StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + objFrame.GetMethod().ReflectedType.ToString() + "\r\n" + objFrame.GetMethod().Name;
            }
            return functionReturnValue;
        }


        /// <summary>
    /// クイック照会の場合のﾌﾟﾗｲﾏﾘｷｰチェック
    /// </summary>
    /// <param name="PO_ErrMsg">エラーメッセージ</param>
    /// <returns>INTEGER：0    ：ｴﾗｰなし
    ///        その他：ｴﾗｰ</returns>
        private int ErrCheck_QuickDsp(ref string PO_ErrMsg)
        {
            int functionReturnValue = (int)Com01Def.Com01Err.Ers;
            try
            {
                PO_ErrMsg = "";


                // データを取得
                int iRet = Read_D81_SHA_HD(m_nDataNo, ref PO_ErrMsg);
                // The current header is tried first. Only a not-found result falls back to the
                // log; any other failure returns with the reader's message.
                if (iRet != (int)Com01Def.Com01Err.Ok)
                {
                    if (iRet == (int)Com01Def.Com01Err.Inv)
                    {
                        // Falls back to deletion-log rows only, because PI_DelOnly is true. A slip
                        // that still has a current header is therefore never shown here from its
                        // update logs.
                        iRet = Read_DR81_SHA_HD_LOG(m_nDataNo, ref PO_ErrMsg, true);
                        if (iRet == (int)Com01Def.Com01Err.Ok)
                        {
                            // エラーなし
                        }
                        else if (iRet == (int)Com01Def.Com01Err.Inv)
                        {
                            // Both sources are empty. The message includes the data number, so for
                            // m_nDataNo 120 it ends with [120].
                            PO_ErrMsg = "指定された支払伝票は存在しません。" + "\r\n" + "（支払データヘッダ　データNo[" + Conversions.ToString(m_nDataNo) + "]）";
                            return functionReturnValue;
                        }
                        else
                        {
                            return functionReturnValue;
                        }
                    }
                    else
                    {
                        return functionReturnValue;
                    }
                }
                // Quick display always shows the first entry: the current header or, when that is
                // gone, the earliest deletion-log row by MNT_YMD.
                m_nRirekiPos = 0;


                // 仕入先マスタ読込み
                var findSiyoKbn = MstDef.defFindSiyoKbn.All;
                // Same supplier lookup as ErrCheck_1. It has no focus output, because this path is
                // started from a start argument rather than typed input.
                iRet = m_clsSirsk.GetOneSirsk(m_Rireki[m_nRirekiPos].SIRSK_CD, ref PO_ErrMsg, ref findSiyoKbn);
                if (iRet == (int)Com01Def.Com01Err.Ok)
                {
                    m_Sirsk = m_clsSirsk.myData;
                }
                else if (iRet == (int)Com01Def.Com01Err.Inv)
                {
                    m_Sirsk.Initialize(false);
                }
                else
                {
                    return functionReturnValue;
                }
                functionReturnValue = 0;
            }
            catch (Exception ex)
            {
                var objFrame = new StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + objFrame.GetMethod().ReflectedType.ToString() + "\r\n" + objFrame.GetMethod().Name;
            }
            return functionReturnValue;
        }


        /// <summary>
    /// SQL文字列リテラル用に単一引用符をエスケープします
    /// </summary>
    /// <param name="PI_Value">値</param>
    /// <returns>エスケープ後の文字列</returns>
        private static string EscapeSqlText(string PI_Value)
        {
            // Null becomes an empty string, and every single quote is doubled, so AB'C becomes
            // AB''C and stays inside one quoted SQL literal.
            return (PI_Value ?? "").Replace("'", "''");
        }


        /// <summary>
    /// 支払データヘッダ（ログ）からデータを読み込みます
    /// </summary>
    /// <param name="PI_DataNo">データNo</param>
    /// <param name="PO_ErrMsg">エラーメッセージ</param>
    /// <param name="PI_DelOnly">削除ログのみ読み込む場合はTrue</param>
    /// <returns>0：正常　15：該当データなし　その他：エラー</returns>
        private int Read_DR81_SHA_HD_LOG(int PI_DataNo, ref string PO_ErrMsg, bool PI_DelOnly = false)
        {
            // Starts as the error code and is set to Ok only after all rows and their bodies were
            // read.
            int functionReturnValue = (int)Com01Def.Com01Err.Ers;
            Com01Def.Com01Err dbReadRet;
            string strSQL;
            DataSet objDSet = null;
            // Reused for every row. SetToStructHd replaces it with a fresh struct and a new Bd
            // list each time, so history entries never share one body list.
            var typOneHd = new typHd();
            try
            {
                PO_ErrMsg = "";

                // 支払データヘッダ（ログ）よりデータを読込み
                strSQL = "";
                strSQL = strSQL + "SELECT ";
                strSQL = strSQL + " SHL.*, ";
                // The three LEFT JOINs add the names of the person in charge, the office and the
                // input user. ISNULL turns a missing master row into an empty name.
                strSQL = strSQL + " ISNULL(TN.TAN_RM, '') AS TAN_RM, ";
                strSQL = strSQL + " ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ";
                strSQL = strSQL + " ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ";
                strSQL = strSQL + "FROM ";
                strSQL = strSQL + " DR81_SHA_HD_LOG AS SHL ";
                strSQL = strSQL + " LEFT JOIN M29_TANTO AS TN ON ";
                strSQL = strSQL + "   TN.TAN_CD = SHL.TAN_CD AND ";
                // Each joined master is limited to the same company code as the log rows, and the
                // code passes through EscapeSqlText.
                strSQL = strSQL + "   TN.KAISYA_CD = " + "'" + EscapeSqlText(FK01.gstrKaiCd) + "' ";
                strSQL = strSQL + " LEFT JOIN M20_JIGYOUSYO AS JG ON ";
                strSQL = strSQL + "   JG.JIGYOU_CD = SHL.JIGYOU_CD AND ";
                strSQL = strSQL + "   JG.KAISYA_CD = " + "'" + EscapeSqlText(FK01.gstrKaiCd) + "' ";
                strSQL = strSQL + " LEFT JOIN M29_TANTO AS TN2 ON ";
                strSQL = strSQL + "   TN2.TAN_CD = SHL.INPMAN AND ";
                strSQL = strSQL + "   TN2.KAISYA_CD = " + "'" + EscapeSqlText(FK01.gstrKaiCd) + "' ";
                strSQL = strSQL + "WHERE ";
                // DATA_NO is an int, so it is concatenated without quotes.
                strSQL = strSQL + " SHL.DATA_NO = " + Conversions.ToString(PI_DataNo) + " AND ";
                if (PI_DelOnly == true)
                {
                    // With PI_DelOnly, only rows whose LOG_FL equals the Delete value are read.
                    // The enum is cast to its integer for the SQL text.
                    strSQL = strSQL + " SHL.LOG_FL = " + Conversions.ToString((int)FKDef.genmLogKbn.Delete) + " AND ";
                }
                strSQL = strSQL + " SHL.KAISYA_CD = " + "'" + EscapeSqlText(FK01.gstrKaiCd) + "' ";
                strSQL = strSQL + "ORDER BY ";
                // Oldest first. ErrCheck_1 relies on this order when it treats the last list
                // element as the newest version.
                strSQL = strSQL + " SHL.MNT_YMD ";
                objDSet = new DataSet();
                // An Inv result from ExecuteAdapter is passed on as not found, with no message.
                // Other non-Ok results set a message and return the error code.
                dbReadRet = FK01.gcnnMain.ExecuteAdapter(strSQL, ref objDSet, "");
                if (dbReadRet != Com01Def.Com01Err.Ok)
                {
                    if (dbReadRet == Com01Def.Com01Err.Inv)
                    {
                        functionReturnValue = (int)Com01Def.Com01Err.Inv;
                        return functionReturnValue;
                    }
                    PO_ErrMsg = "支払履歴データヘッダの読み込みに失敗しました。";
                    return functionReturnValue;
                }
                // loopTo is Count - 1, so an empty table runs no iterations and still returns Ok.
                for (int p = 0, loopTo = objDSet.Tables[0].Rows.Count - 1; p <= loopTo; p++)
                {
                    var objRow = objDSet.Tables[0].Rows[p];

                    // 支払データヘッダ
                    SetToStructHd(ref objRow, ref typOneHd);


                    // 支払データボディを読込み（ログ）
                    if (Read_DR82_SHA_BD_LOG(ref typOneHd, ref PO_ErrMsg) < 0)
                    {
                        // Only a negative code from the body reader stops the loop. Versions added
                        // in earlier iterations stay in m_Rireki.
                        return functionReturnValue;
                    }


                    // 履歴リストに追加
                    m_Rireki.Add(typOneHd);
                }
                // Reached only when every row and its body were read.
                functionReturnValue = (int)Com01Def.Com01Err.Ok;
            }
            catch (Exception ex)
            {
                var objFrame = new StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + objFrame.GetMethod().ReflectedType.ToString() + "\r\n" + objFrame.GetMethod().Name;
            }
            finally
            {
                try
                {
                    if (objDSet is object)
                    {
                        // The DataSet is disposed whatever the outcome. Errors while disposing are
                        // ignored.
                        objDSet.Dispose();
                        objDSet = null;
                    }
                }
                catch (Exception ex)
                {
                }
            }
            return functionReturnValue;
        }


        /// <summary>
    /// 支払データボディ（ログ）からデータを読み込みます
    /// </summary>
        private int Read_DR82_SHA_BD_LOG(ref typHd P_OneHd, ref string PO_ErrMsg)
        {
            int functionReturnValue = (int)Com01Def.Com01Err.Ers;
            Com01Def.Com01Err dbReadRet;
            string strSQL;
            DataSet objDSet = null;
            // Rebuilt for each row by SetToStructBd. typBd is a struct, so Bd.Add stores a copy.
            var typOneBd = new typBd();
            try
            {
                PO_ErrMsg = "";

                // 支払データボディ（ログ）よりデータを読込み
                strSQL = "";
                strSQL = strSQL + "SELECT ";
                strSQL = strSQL + " SBL.*, ";
                strSQL = strSQL + " ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ";
                strSQL = strSQL + " ISNULL(KZ.KOZA_NM, '') AS KOZA_NM, ";
                strSQL = strSQL + " ISNULL(KZ.KOZA_SYU, 0) AS KOZA_SYU, ";
                strSQL = strSQL + " ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM ";
                strSQL = strSQL + "FROM ";
                strSQL = strSQL + " DR82_SHA_BD_LOG AS SBL ";
                strSQL = strSQL + " LEFT JOIN C06_DENKU AS DK ON ";
                strSQL = strSQL + "   DK.DENKU_CD = SBL.DENKU_CD AND ";
                strSQL = strSQL + "   DK.KAISYA_CD = " + "'" + EscapeSqlText(FK01.gstrKaiCd) + "' ";
                strSQL = strSQL + " LEFT JOIN M24_KOZA AS KZ ON ";
                strSQL = strSQL + "   KZ.KOZA_CD = SBL.KOZA_CD AND ";
                strSQL = strSQL + "   KZ.KAISYA_CD = " + "'" + EscapeSqlText(FK01.gstrKaiCd) + "' ";
                strSQL = strSQL + " LEFT JOIN M32_TOKSK AS TK ON ";
                strSQL = strSQL + "   TK.TOKSK_CD = SBL.TOKSK_CD AND ";
                strSQL = strSQL + "   TK.KAISYA_CD = " + "'" + EscapeSqlText(FK01.gstrKaiCd) + "' ";
                strSQL = strSQL + "WHERE ";
                // A log body belongs to one header version through DATA_NO plus MNT_YMD. MNT_YMD
                // is the text SetToStructHd produced in the yyyy/MM/dd HH:mm:ss format, so that
                // format decides which body rows match.
                strSQL = strSQL + " SBL.DATA_NO = " + Conversions.ToString(P_OneHd.DATA_NO) + " AND ";
                strSQL = strSQL + " SBL.MNT_YMD = '" + EscapeSqlText(P_OneHd.MNT_YMD) + "' AND ";
                strSQL = strSQL + " SBL.KAISYA_CD = " + "'" + EscapeSqlText(FK01.gstrKaiCd) + "' ";
                strSQL = strSQL + "ORDER BY ";
                // Rows come back in LINE_NO order, which becomes the grid row order.
                strSQL = strSQL + " SBL.LINE_NO ";
                objDSet = new DataSet();
                dbReadRet = FK01.gcnnMain.ExecuteAdapter(strSQL, ref objDSet, "");
                if (dbReadRet != Com01Def.Com01Err.Ok)
                {
                    if (dbReadRet == Com01Def.Com01Err.Inv)
                    {
                        functionReturnValue = (int)Com01Def.Com01Err.Inv;
                        return functionReturnValue;
                    }
                    PO_ErrMsg = "支払履歴データボディの読み込みに失敗しました。";
                    return functionReturnValue;
                }
                for (int p = 0, loopTo = objDSet.Tables[0].Rows.Count - 1; p <= loopTo; p++)
                {
                    var objRow = objDSet.Tables[0].Rows[p];

                    // 支払データボディ
                    SetToStructBd(ref objRow, ref typOneBd);


                    // 合計金額
                    P_OneHd.GokeiKin = decimal.Add(P_OneHd.GokeiKin, typOneBd.KIN);
                    // P_OneHd is passed by ref, so the caller's header receives both the lines and
                    // the running total. SetToStructHd starts GokeiKin at 0, so lines of 1000 and
                    // 2500 leave it at 3500.
                    P_OneHd.Bd.Add(typOneBd);
                }
                // Reached only after all body rows were added.
                functionReturnValue = (int)Com01Def.Com01Err.Ok;
            }
            catch (Exception ex)
            {
                var objFrame = new StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + objFrame.GetMethod().ReflectedType.ToString() + "\r\n" + objFrame.GetMethod().Name;
            }
            finally
            {
                try
                {
                    if (objDSet is object)
                    {
                        objDSet.Dispose();
                        objDSet = null;
                    }
                }
                catch (Exception ex)
                {
                }
            }
            return functionReturnValue;
        }


        /// <summary>
    /// 支払データヘッダからデータを読み込みます
    /// </summary>
    /// <param name="PI_DataNo">データNo</param>
    /// <param name="PO_ErrMsg">エラーメッセージ</param>
    /// <returns>INTEGER：0    ：ｴﾗｰなし
    ///        15   ：該当ﾃﾞｰﾀ無し
    ///        その他：他のｴﾗｰ</returns>
        private int Read_D81_SHA_HD(int PI_DataNo, ref string PO_ErrMsg)
        {
            int functionReturnValue = (int)Com01Def.Com01Err.Ers;
            Com01Def.Com01Err dbReadRet;
            string strSQL;
            DataSet objDSet = null;
            var typOneHd = new typHd();
            try
            {
                PO_ErrMsg = "";

                // 支払データヘッダよりデータを読込み
                strSQL = "";
                strSQL = strSQL + "SELECT ";
                strSQL = strSQL + " SH.*, ";
                // The current table has no log flag, so a constant 0 is selected. This gives
                // SetToStructHd the LOG_FL column it reads.
                strSQL = strSQL + " 0 AS LOG_FL, ";
                strSQL = strSQL + " ISNULL(TN.TAN_RM, '') AS TAN_RM, ";
                strSQL = strSQL + " ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ";
                strSQL = strSQL + " ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ";
                strSQL = strSQL + "FROM ";
                strSQL = strSQL + " D81_SHA_HD AS SH ";
                strSQL = strSQL + " LEFT JOIN M29_TANTO AS TN ON ";
                strSQL = strSQL + "   TN.TAN_CD = SH.TAN_CD AND ";
                strSQL = strSQL + "   TN.KAISYA_CD = " + "'" + EscapeSqlText(FK01.gstrKaiCd) + "' ";
                strSQL = strSQL + " LEFT JOIN M20_JIGYOUSYO AS JG ON ";
                strSQL = strSQL + "   JG.JIGYOU_CD = SH.JIGYOU_CD AND ";
                strSQL = strSQL + "   JG.KAISYA_CD = " + "'" + EscapeSqlText(FK01.gstrKaiCd) + "' ";
                strSQL = strSQL + " LEFT JOIN M29_TANTO AS TN2 ON ";
                strSQL = strSQL + "   TN2.TAN_CD = SH.INPMAN AND ";
                strSQL = strSQL + "   TN2.KAISYA_CD = " + "'" + EscapeSqlText(FK01.gstrKaiCd) + "' ";
                strSQL = strSQL + "WHERE ";
                // There is no ORDER BY here; only the first returned row is used below.
                strSQL = strSQL + " SH.DATA_NO = " + Conversions.ToString(PI_DataNo) + " AND ";
                strSQL = strSQL + " SH.KAISYA_CD = " + "'" + EscapeSqlText(FK01.gstrKaiCd) + "' ";
                objDSet = new DataSet();
                dbReadRet = FK01.gcnnMain.ExecuteAdapter(strSQL, ref objDSet, "");
                if (dbReadRet != Com01Def.Com01Err.Ok)
                {
                    if (dbReadRet == Com01Def.Com01Err.Inv)
                    {
                        functionReturnValue = (int)Com01Def.Com01Err.Inv;
                        return functionReturnValue;
                    }
                    PO_ErrMsg = "支払データヘッダの読み込みに失敗しました。";
                    return functionReturnValue;
                }
                // Only row 0 is mapped into the header.
                var objRow = objDSet.Tables[0].Rows[0];

                // 支払データヘッダ
                SetToStructHd(ref objRow, ref typOneHd);


                // 支払データボディを読込み
                if (Read_D82_SHA_BD(ref typOneHd, ref PO_ErrMsg) < 0)
                {
                    // A body read failure means this header is never added to m_Rireki.
                    return functionReturnValue;
                }


                // 履歴リストに追加
                m_Rireki.Add(typOneHd);
                // In ErrCheck_1 this header is appended after the log rows, so it becomes the last
                // entry. In ErrCheck_QuickDsp it is the first and only entry.
                functionReturnValue = (int)Com01Def.Com01Err.Ok;
            }
            catch (Exception ex)
            {
                var objFrame = new StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + objFrame.GetMethod().ReflectedType.ToString() + "\r\n" + objFrame.GetMethod().Name;
            }
            finally
            {
                try
                {
                    if (objDSet is object)
                    {
                        objDSet.Dispose();
                        objDSet = null;
                    }
                }
                catch (Exception ex)
                {
                }
            }
            return functionReturnValue;
        }


        /// <summary>
    /// 支払データボディからデータを読み込みます
    /// </summary>
        private int Read_D82_SHA_BD(ref typHd P_OneHd, ref string PO_ErrMsg)
        {
            int functionReturnValue = (int)Com01Def.Com01Err.Ers;
            Com01Def.Com01Err dbReadRet;
            string strSQL;
            DataSet objDSet = null;
            var typOneBd = new typBd();
            try
            {
                PO_ErrMsg = "";

                // 支払データボディよりデータを読込み
                strSQL = "";
                strSQL = strSQL + "SELECT ";
                strSQL = strSQL + " SB.*, ";
                strSQL = strSQL + " ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ";
                strSQL = strSQL + " ISNULL(KZ.KOZA_NM, '') AS KOZA_NM, ";
                strSQL = strSQL + " ISNULL(KZ.KOZA_SYU, 0) AS KOZA_SYU, ";
                strSQL = strSQL + " ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM ";
                strSQL = strSQL + "FROM ";
                strSQL = strSQL + " D82_SHA_BD AS SB ";
                strSQL = strSQL + " LEFT JOIN C06_DENKU AS DK ON ";
                strSQL = strSQL + "   DK.DENKU_CD = SB.DENKU_CD AND ";
                strSQL = strSQL + "  DK.KAISYA_CD = " + "'" + EscapeSqlText(FK01.gstrKaiCd) + "' ";
                strSQL = strSQL + " LEFT JOIN M24_KOZA AS KZ ON ";
                strSQL = strSQL + "   KZ.KOZA_CD = SB.KOZA_CD AND ";
                strSQL = strSQL + "   KZ.KAISYA_CD = " + "'" + EscapeSqlText(FK01.gstrKaiCd) + "' ";
                strSQL = strSQL + " LEFT JOIN M32_TOKSK AS TK ON ";
                strSQL = strSQL + "   TK.TOKSK_CD = SB.TOKSK_CD AND ";
                strSQL = strSQL + "   TK.KAISYA_CD = " + "'" + EscapeSqlText(FK01.gstrKaiCd) + "' ";
                strSQL = strSQL + "WHERE ";
                // Current bodies are keyed by DATA_NO and company only, with no MNT_YMD filter as
                // the log body reader uses.
                strSQL = strSQL + " SB.DATA_NO = " + Conversions.ToString(P_OneHd.DATA_NO) + " AND ";
                strSQL = strSQL + " SB.KAISYA_CD = " + "'" + EscapeSqlText(FK01.gstrKaiCd) + "' ";
                strSQL = strSQL + "ORDER BY ";
                strSQL = strSQL + " SB.LINE_NO ";
                objDSet = new DataSet();
                dbReadRet = FK01.gcnnMain.ExecuteAdapter(strSQL, ref objDSet, "");
                if (dbReadRet != Com01Def.Com01Err.Ok)
                {
                    if (dbReadRet == Com01Def.Com01Err.Inv)
                    {
                        functionReturnValue = (int)Com01Def.Com01Err.Inv;
                        return functionReturnValue;
                    }
                    PO_ErrMsg = "支払データボディの読み込みに失敗しました。";
                    return functionReturnValue;
                }
                for (int p = 0, loopTo = objDSet.Tables[0].Rows.Count - 1; p <= loopTo; p++)
                {
                    var objRow = objDSet.Tables[0].Rows[p];

                    // 支払データボディ
                    SetToStructBd(ref objRow, ref typOneBd);


                    // 合計金額
                    P_OneHd.GokeiKin = decimal.Add(P_OneHd.GokeiKin, typOneBd.KIN);
                    // Same accumulation as the log body reader: GokeiKin and Bd grow on the
                    // caller's header through the ref parameter.
                    P_OneHd.Bd.Add(typOneBd);
                }
                functionReturnValue = (int)Com01Def.Com01Err.Ok;
            }
            catch (Exception ex)
            {
                var objFrame = new StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + objFrame.GetMethod().ReflectedType.ToString() + "\r\n" + objFrame.GetMethod().Name;
            }
            finally
            {
                try
                {
                    if (objDSet is object)
                    {
                        objDSet.Dispose();
                        objDSet = null;
                    }
                }
                catch (Exception ex)
                {
                }
            }
            return functionReturnValue;
        }

        // ---- the rest of the screen (fields, start, keys, display), written for the pieces above ----

        private const string C_MSG_TITLE = "支払更新履歴照会";

        /// <summary>画面のモード</summary>
        private enum MyMode { InitErr, KeyInp, RirekiDsp, QuickDsp }

        /// <summary>支払ヘッダ（1 版）と、その明細・合計</summary>
        public struct typHd
        {
            /// <summary>
            /// These fields mirror the columns read by SetToStructHd, which trims every string
            /// field.
            /// </summary>
            public string KAISYA_CD; public int DATA_NO; public string SETL_YMD; public string MON_SIMYMD; public string DEN_YMD; public int DEN_NO;
            public string SIHSK_CD; public string SIRSK_CD; public string TAN_CD; public string TAN_RM; public string BUKA_CD;
            public string JIGYOU_CD; public string JIGYOU_RM; public string SIME_YMD; public FKDef.genmNyuShaDenSyuFl SHADEN_SYU_FL;
            public string TEKI_CD; public string TEKI_NM1; public string TEKI_NM2; public int FB_FL; public string FILE_PATH;
            public FKDef.genmLogKbn LOG_FL; public string MNT_PG_ID; public string MNT_PC_NM; public string MNT_YMD;
            public string INPMAN; public string INPMAN_RM; public int CNTER;
            /// <summary>
            /// Not a table column. It is the sum of the body KIN values, accumulated by the body
            /// readers.
            /// </summary>
            public decimal GokeiKin;
            /// <summary>
            /// Created empty by SetToStructHd and filled by the body readers. CompareDataList
            /// compares its elements separately from the header fields.
            /// </summary>
            public System.Collections.Generic.List<typBd> Bd;
        }

        /// <summary>支払明細 1 行</summary>
        public struct typBd
        {
            /// <summary>
            /// Mirrors the body columns plus the joined names DENKU_RM, KOZA_NM, KOZA_SYU and
            /// TOKSK_RM.
            /// </summary>
            public int LINE_NO; public string DENKU_CD; public string DENKU_RM; public string KOZA_CD; public string KOZA_NM; public int KOZA_SYU;
            public string TEG_NO; public string FUR_YMD; public string TEG_YMD; public decimal KIN; public string BIKOU;
            public string TOKSK_CD; public string TOKSK_RM; public int CHECK_MK;
        }

        /// <summary>
        /// Current screen mode. It is set only through SubChangeMode and read by SubModeInit.
        /// </summary>
        private MyMode m_Mode;
        private bool m_bAutoDenpyoBox = false;
        /// <summary>
        /// Data number of the slip being looked up. It is set by txtDenNo_Validating or
        /// SubModeQuickDsp, and is 0 when nothing was found or the text is not numeric.
        /// </summary>
        private int m_nDataNo = 0;
        /// <summary>
        /// Window handle of the calling screen, taken from start argument 1. When it is non-zero,
        /// closing this form brings that window back to the top.
        /// </summary>
        private int m_Yobidasimoto_Handle = 0;
        /// <summary>
        /// Versions of one slip, oldest first. In history mode the current header is last. The
        /// readers only append, so the list must be cleared before each load.
        /// </summary>
        private System.Collections.Generic.List<typHd> m_Rireki = new System.Collections.Generic.List<typHd>();
        /// <summary>
        /// Index into m_Rireki of the shown version. It is meaningful only while m_Rireki is
        /// non-empty.
        /// </summary>
        private int m_nRirekiPos;
        /// <summary>
        /// Supplier master reader bound to the shared main connection.
        /// </summary>
        private CLS_M42_Sirsk m_clsSirsk = new CLS_M42_Sirsk(ref FK01.gcnnMain);
        /// <summary>
        /// Supplier master of the slip being shown, read once per lookup.
        /// </summary>
        private CLS_M42_Sirsk.gtypSirsk m_Sirsk;
        /// <summary>
        /// Bold and regular copies of the move buttons' font, made in Load. RefreshRireki uses bold
        /// to mark directions that still have versions.
        /// </summary>
        private Font m_fntBold;
        private Font m_fntUnBold;

        /// <summary>
        /// Subscribes every handler after InitializeComponent, so all controls exist by the time
        /// they are wired.
        /// </summary>
        public FRM_DR81_001()
        {
            InitializeComponent();
            Load += FRM_DR81_001_Load;
            KeyDown += FRM_DR81_001_KeyDown;
            // On close, an end entry is written to the operation log and, if a caller handle was
            // given, that window is raised. Exceptions are swallowed so an error here does not
            // interrupt closing.
            FormClosing += (s, e) => {
                try {
                    FK01.FK01_WriteOpeLog("終了", "");
                    string msg = "";
                    IntPtr hw = (IntPtr)m_Yobidasimoto_Handle;
                    if (m_Yobidasimoto_Handle != 0) FK01.FK01_FncToTopGamenEx(ref hw, ref msg);
                } catch (Exception) { }
            };
            txtDenNo.KeyDown += txtDenNo_KeyDown;
            txtDenNo.Validating += txtDenNo_Validating;
            // Cancels every drop-down of the slip-number box. Lookup works only by typing the
            // number and pressing Enter.
            txtDenNo.DropDownOpening += (s, e) => e.Cancel = true;
            foreach (Button b in new[] { btnMoveFirst, btnMovePrevious, btnMoveNext, btnMoveLast })
                b.Click += (s, e) => SubMoveBtnSyori((Button)s);
            lblFilePath.LinkClicked += lblFilePath_LinkClicked;
        }

        private void FRM_DR81_001_Load(object sender, EventArgs e)
        {
            string strErrMsg = "";
            bool bInitComplete = false;
            try {
                // Registers this program as active with its window handle. A negative result
                // returns early with bInitComplete still false, so finally switches to InitErr and
                // shows strErrMsg.
                if (FK01.FK01_UpdateActivePG(FK01.gstrPgID, Handle, ref strErrMsg) < 0) return;
                // Both fonts are derived from btnMoveFirst's font, so they differ only in the Bold
                // bit.
                m_fntBold = new Font(btnMoveFirst.Font, btnMoveFirst.Font.Style | FontStyle.Bold);
                m_fntUnBold = new Font(btnMoveFirst.Font, btnMoveFirst.Font.Style & ~FontStyle.Bold);
                // 起動引数: 呼出元ハンドル、データNo（あればクイック表示）
                if (FK01.gstrAddParam.Length >= 2 && Information.IsNumeric(FK01.gstrAddParam[1]))
                    m_Yobidasimoto_Handle = Convert.ToInt32(FK01.gstrAddParam[1]);
                // A numeric third argument is taken as a data number and opens the quick display
                // directly; otherwise the screen waits for a slip number.
                if (FK01.gstrAddParam.Length >= 3 && Information.IsNumeric(FK01.gstrAddParam[2])) {
                    SubModeQuickDsp(Convert.ToInt32(FK01.gstrAddParam[2]));
                    // Logged after the display, so the entry records the slip number and supplier
                    // code that the quick display put on screen.
                    FK01.FK01_WriteOpeLog("表示", "伝票No: " + txtDenNo.Text + ",  仕入先コード: " + lblSirskCd.Text);
                } else {
                    SubModeKeyInp();
                }
                bInitComplete = true;
            } catch (Exception ex) {
                // Only the exception text is kept here, unlike the method-name layout used
                // elsewhere.
                strErrMsg = ex.Message;
            } finally {
                // Any failure before the end of the try block leaves the screen in InitErr.
                if (!bInitComplete) SubChangeMode(MyMode.InitErr);
                if (strErrMsg != "") {
                    Show();
                    MessageBox.Show(strErrMsg, C_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                }
            }
        }

        private void FRM_DR81_001_KeyDown(object sender, KeyEventArgs e)
        {
            // Ctrl+↑←→↓ は |< < > >| と同じ
            Button b = null;
            switch (e.KeyCode) {
                case Keys.Up: b = btnMoveFirst; break;
                case Keys.Left: b = btnMovePrevious; break;
                case Keys.Right: b = btnMoveNext; break;
                case Keys.Down: b = btnMoveLast; break;
            }
            // Acts only while Ctrl is held and the button is enabled. Outside RirekiDsp the
            // buttons report disabled, because their panel pnlRireki is disabled.
            if (b != null && e.Control && b.Enabled) {
                e.Handled = true;
                b.Focus();
                SubMoveBtnSyori(b);
            }
        }

        // 伝票No: Enter で表示（支払伝票の参照画面はないので F4 は何もしない）
        private void txtDenNo_KeyDown(object sender, KeyEventArgs e)
        {
            // Every key except Enter is ignored, including F4.
            if (e.KeyCode != Keys.Return) return;
            e.Handled = true;
            // Enter does not move focus, so Validating would not fire on its own. It is called
            // directly to refresh m_nDataNo before the lookup, and null is passed because the
            // handler never reads e.
            txtDenNo_Validating(sender, null);
            SubModeRirekiDsp();
        }

        /// <summary>伝票No から、その伝票（現在または履歴）のデータNoを引く</summary>
        private void txtDenNo_Validating(object sender, System.ComponentModel.CancelEventArgs e)
        {
            // Unchanged text keeps the previous m_nDataNo, so a second Enter redisplays the same
            // slip without querying again.
            if (!txtDenNo.Modified) return;
            m_nDataNo = 0;
            if (Information.IsNumeric(txtDenNo.Text)) {
                var ds = new DataSet();
                // Current and log headers are searched together. UNION removes duplicate numbers,
                // and DESC puts the largest DATA_NO in row 0, which is the one used.
                string sql = "SELECT DATA_NO FROM D81_SHA_HD WHERE KAISYA_CD = @p0 AND DEN_NO = @p1 " +
                             "UNION SELECT DATA_NO FROM DR81_SHA_HD_LOG WHERE KAISYA_CD = @p0 AND DEN_NO = @p1 ORDER BY DATA_NO DESC";
                // The company code and slip number are passed as the parameters @p0 and @p1 rather
                // than as SQL text.
                Com01Def.Com01Err ret = FK01.gcnnMain.ExecuteAdapter(sql, ref ds, "", FK01.gstrKaiCd, Convert.ToInt32(txtDenNo.Text));
                // A not-found result leaves m_nDataNo at 0 and shows no message. Only other
                // failures show the read-failure warning.
                if (ret == Com01Def.Com01Err.Ok) m_nDataNo = Convert.ToInt32(ds.Tables[0].Rows[0]["DATA_NO"]);
                else if (ret != Com01Def.Com01Err.Inv) MessageBox.Show("支払データの読み込みに失敗しました。", C_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                ds.Dispose();
            }
            // Cleared so that later Validating events do not query again until the text is edited.
            txtDenNo.Modified = false;
        }

        // F6: 伝票指定に戻る
        protected override void SubF6Syori() { SubModeInit(); }

        private void SubModeKeyInp()
        {
            txtDenNo.Text = "";
            txtDenNo.Modified = false;
            // Clears the text and the key, then KeyInp mode enables only the slip-number box.
            m_nDataNo = 0;
            SubChangeMode(MyMode.KeyInp);
            Show();
            txtDenNo.Focus();
        }

        /// <summary>伝票の全版を読んで、最新の版を表示する</summary>
        private void SubModeRirekiDsp()
        {
            string strMsg = "";
            Control ctlFocus = null;
            try {
                Enabled = false;
                // Cleared before ErrCheck_1, because the readers only append to m_Rireki.
                HensuuClear_On_DataInput();
                // On a reported failure, ctlFocus is txtDenNo and strMsg holds the message. The
                // return still runs finally, which sets focus and shows the message.
                if (ErrCheck_1(ref ctlFocus, ref strMsg) != 0) return;
                // Total number of versions. The one-based position label is set by RefreshRireki.
                lblRirekiCnt.Text = m_Rireki.Count.ToString();
                // The logged supplier code is the newest version's, because the position was just
                // set to the last entry.
                FK01.FK01_WriteOpeLog("表示", "伝票No: " + txtDenNo.Text + ",  仕入先コード: " + m_Rireki[m_nRirekiPos].SIRSK_CD);
                if (RefreshRireki(ref strMsg) != 0) return;
                SubChangeMode(MyMode.RirekiDsp);
                // The newest version is shown first, so the previous-version button receives
                // focus.
                ctlFocus = btnMovePrevious;
            } catch (Exception ex) {
                strMsg = ex.Message;
            } finally {
                // Re-enabled before focusing, because a disabled form's controls cannot take
                // focus.
                Enabled = true;
                if (ctlFocus != null && ctlFocus.Enabled) ctlFocus.Focus();
                if (strMsg != "") MessageBox.Show(strMsg, C_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }

        /// <summary>表示中の版をラベルと明細に出す</summary>
        private int RefreshRireki(ref string PO_ErrMsg)
        {
            PO_ErrMsg = "";
            try {
                // Copy of the version at m_nRirekiPos. All labels, the grid and the total come
                // from it, except the supplier name, bill term and fee bearer, which come from
                // m_Sirsk.
                typHd Hd = m_Rireki[m_nRirekiPos];
                txtDenNo.Text = Hd.DEN_NO.ToString();
                lblSirskCd.Text = Hd.SIRSK_CD;
                if (Strings.Trim(m_Sirsk.CD) == "") {
                    lblSirskNm.ForeColor = Color.Red;
                    lblSirskNm.Text = "（仕入先マスタが削除されています）";
                } else {
                    lblSirskNm.ForeColor = Color.Black;
                    lblSirskNm.Text = Strings.Trim(m_Sirsk.NM1) + " " + Strings.Trim(m_Sirsk.NM2);
                }
                Set_radShaDenSyuFl(Hd.SHADEN_SYU_FL);
                lblDenYmd.Text = Com06.ToYMDFormat(Hd.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD);
                lblSimeYmd.Text = Com06.ToYMDFormat(Com06.Com06_99toDD(Hd.SIME_YMD), Com06.FORMAT_DATE_TYPE.SLASH_YMD);
                lblTanCd.Text = Hd.TAN_CD;
                lblTanRm.Text = Hd.TAN_RM;
                lblJigyouRm.Text = Hd.JIGYOU_RM;
                lblTegataSite.Text = Conversions.ToString(m_Sirsk.TEGATA_SITE) + "日";
                lblTesuuryoFl.Text = m_Sirsk.TESUURYO_FL == FKDef.genmTesuuryoFl.Senpou ? "先方負担" : "当方負担";
                lblTekiCd.Text = Hd.TEKI_CD;
                lblTekiNm1.Text = Hd.TEKI_NM1;
                lblTekiNm2.Text = Hd.TEKI_NM2;
                chkFbFl.Checked = Hd.FB_FL != 0;
                Set_lblFilePath(Hd);
                // -255 stops painting here; labels already set keep the new version's values.
                if (SetSpdFromList(Hd.Bd, ref PO_ErrMsg) != 0) return -255;
                SetNumericLabelText(lblGokeiKin, Hd.GokeiKin);
                // One-based for display, so position 0 shows as 1.
                lblRirekiPos.Text = (m_nRirekiPos + 1).ToString();
                lblInpManRm.Text = Hd.INPMAN_RM;
                lblMntYmd.Text = Hd.MNT_YMD;
                // Maps the log flag to a label and colour. Any value outside the four known flags
                // shows as unknown in black.
                switch (Hd.LOG_FL) {
                    case FKDef.genmLogKbn.Insert: lblLogFl.Text = "新規"; lblLogFl.ForeColor = Color.Green; break;
                    case FKDef.genmLogKbn.Update: lblLogFl.Text = "修正後"; lblLogFl.ForeColor = Color.Blue; break;
                    case FKDef.genmLogKbn.Delete: lblLogFl.Text = "削除前"; lblLogFl.ForeColor = Color.Red; break;
                    case FKDef.genmLogKbn.None: lblLogFl.Text = "現在"; lblLogFl.ForeColor = Color.Black; break;
                    default: lblLogFl.Text = "(不明)"; lblLogFl.ForeColor = Color.Black; break;
                }
                // 削除された伝票の最終版
                lblNotice.Visible = m_Rireki[m_Rireki.Count - 1].LOG_FL == FKDef.genmLogKbn.Delete;
                // Bold marks directions that still have versions. With Count 4, position 0 makes
                // only Next and Last bold, and position 3 makes only First and Previous bold.
                btnMoveFirst.Font = btnMovePrevious.Font = m_nRirekiPos > 0 ? m_fntBold : m_fntUnBold;
                btnMoveLast.Font = btnMoveNext.Font = m_nRirekiPos < m_Rireki.Count - 1 ? m_fntBold : m_fntUnBold;
                lblMntPgId.Text = Hd.MNT_PG_ID;
                lblMntPcNm.Text = Hd.MNT_PC_NM;
                return 0;
            } catch (Exception ex) {
                PO_ErrMsg = ex.Message + "\r\n\r\n" + new StackTrace().GetFrame(0).GetMethod().Name;
                return -255;
            }
        }

        /// <summary>|&lt; &lt; &gt; &gt;| 押下（端ではビープ）</summary>
        private void SubMoveBtnSyori(Button PI_Button)
        {
            string wkErrMsg = "";
            if (PI_Button == btnMoveFirst || PI_Button == btnMovePrevious) {
                // At the first version the backward buttons only beep and nothing is redrawn.
                if (m_nRirekiPos <= 0) { Interaction.Beep(); return; }
                // First jumps to 0, and Previous steps back one, so from position 2 Previous gives
                // 1.
                m_nRirekiPos = PI_Button == btnMoveFirst ? 0 : m_nRirekiPos - 1;
            } else if (PI_Button == btnMoveNext || PI_Button == btnMoveLast) {
                // With Count 4, position 3 is the last version, so Next and Last beep.
                if (m_nRirekiPos >= m_Rireki.Count - 1) { Interaction.Beep(); return; }
                m_nRirekiPos = PI_Button == btnMoveLast ? m_Rireki.Count - 1 : m_nRirekiPos + 1;
            } else return;
            // Painting errors are shown here, since no caller handles the return code.
            RefreshRireki(ref wkErrMsg);
            if (wkErrMsg != "") MessageBox.Show(wkErrMsg, C_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning);
        }

        private void SubChangeMode(MyMode PI_Mode)
        {
            m_Mode = PI_Mode;
            // Only the two display modes show header and body; InitErr hides nearly everything.
            bool err = PI_Mode == MyMode.InitErr;
            bool key = PI_Mode == MyMode.KeyInp;
            bool dsp = PI_Mode == MyMode.RirekiDsp || PI_Mode == MyMode.QuickDsp;
            // Every mode except InitErr shows the key group. txtDenNo inside it is enabled only in
            // KeyInp, so display modes show the slip number read-only.
            grpKey.Enabled = grpKey.Visible = !err;
            txtDenNo.Enabled = key;
            grpHd.Enabled = grpHd.Visible = dsp;
            grpBd.Enabled = grpBd.Visible = dsp;
            // History navigation exists only in RirekiDsp. QuickDsp shows one version without it.
            pnlRireki.Enabled = pnlRireki.Visible = PI_Mode == MyMode.RirekiDsp;
            lblMntPgId.Visible = lblMntPcNm.Visible = dsp;
            // F6 returns to slip entry through SubModeInit and is usable only in RirekiDsp.
            SyoriBtnChg(SyoriBtnIdxCom.F6, PI_Mode == MyMode.RirekiDsp ? SyoriBtnState.CanUse : SyoriBtnState.OutOfUse);
            // Entering KeyInp clears the deleted notice and the supplier labels left from the last
            // display.
            if (key) {
                lblNotice.Visible = false;
                foreach (Label l in new[] { lblSirskCd, lblSirskNm }) l.Text = "";
            }
        }

        private void Set_radShaDenSyuFl(FKDef.genmNyuShaDenSyuFl PI_Fl)
        {
            // Each button is set from its own comparison, so a flag matching none of the three
            // leaves all three unchecked.
            radShaDenSyuFl_Normal.Checked = PI_Fl == FKDef.genmNyuShaDenSyuFl.Normal;
            radShaDenSyuFl_Maeuke.Checked = PI_Fl == FKDef.genmNyuShaDenSyuFl.Maeuke;
            radShaDenSyuFl_MaeFuri.Checked = PI_Fl == FKDef.genmNyuShaDenSyuFl.MaeFuri;
        }

        private void Set_lblFilePath(typHd typOneHd)
        {
            lblFilePath.Text = typOneHd.FILE_PATH;
            // A backslash is taken to mean a path, and the whole text becomes the link area.
            // Otherwise the link area is emptied and the text is styled as plain black.
            if (typOneHd.FILE_PATH.Contains(@"\"))
            {
                lblFilePath.LinkArea = new LinkArea(0, typOneHd.FILE_PATH.Length);
                lblFilePath.ForeColor = Control.DefaultForeColor;
                lblFilePath.LinkBehavior = LinkBehavior.HoverUnderline;
            }
            else
            {
                lblFilePath.LinkArea = new LinkArea(0, 0);
                lblFilePath.ForeColor = Color.Black;
                lblFilePath.LinkBehavior = LinkBehavior.NeverUnderline;
            }
        }

        private int SetSpdFromList(System.Collections.Generic.List<typBd> PI_Bd, ref string PO_ErrMsg)
        {
            PO_ErrMsg = "";
            try {
                // The row count is set first to the number of lines, so an empty list leaves an
                // empty grid.
                spd1_Main.RowCount = PI_Bd.Count;
                for (int i = 0; i < PI_Bd.Count; i++) {
                    typBd b = PI_Bd[i];
                    // The row header carries LINE_NO.
                    spd1_Main.RowHeader.Cells[i, 0].Value = b.LINE_NO;
                    // Values map to columns 0 to 8 in this order. Dates go through ToYMDFormat,
                    // the amount becomes grouped text such as 12,500, and CHECK_MK becomes true
                    // for any non-zero value.
                    object[] v = { b.DENKU_RM, b.KOZA_NM, b.TEG_NO, Com06.ToYMDFormat(b.FUR_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD),
                        Com06.ToYMDFormat(b.TEG_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD), b.KIN.ToString("#,##0"), b.BIKOU, b.TOKSK_RM, b.CHECK_MK != 0 };
                    for (int c = 0; c < v.Length; c++) spd1_Main.Cells[i, c].Value = v[c];
                }
                return 0;
            } catch (Exception ex) {
                PO_ErrMsg = ex.Message + "\r\n\r\n" + new StackTrace().GetFrame(0).GetMethod().Name;
                return -255;
            }
        }

        private void SetNumericLabelText(Label PI_Label, object PI_Value)
        {
            // A null label is ignored.
            if (PI_Label == null) return;
            bool isNumeric = Information.IsNumeric(PI_Value);
            // Non-numeric values clear the text. A value of -1500 shows as -1,500 in red, with the
            // grouping separator following the current culture.
            PI_Label.ForeColor = isNumeric && Convert.ToDecimal(PI_Value) < 0 ? Color.Red : Color.Black;
            PI_Label.Text = isNumeric ? Convert.ToDecimal(PI_Value).ToString("#,##0") : "";
        }

        /// <summary>2 つの版が同じなら 0、違えば 50（履歴の印と更新情報は比べない）</summary>
        private int CompareDataList(ref typHd PI_OneHd1, ref typHd PI_OneHd2, ref string PO_ErrMsg)
        {
            PO_ErrMsg = "";
            // a and b are struct copies, so blanking their fields below leaves the caller's
            // versions and Bd lists untouched.
            typHd a = PI_OneHd1, b = PI_OneHd2;
            // The body list and the log and maintenance fields are excluded from the header
            // comparison. The body lines are compared row by row below.
            a.Bd = b.Bd = null;
            a.LOG_FL = b.LOG_FL = 0; a.MNT_YMD = b.MNT_YMD = ""; a.MNT_PG_ID = b.MNT_PG_ID = ""; a.MNT_PC_NM = b.MNT_PC_NM = "";
            a.INPMAN = b.INPMAN = ""; a.INPMAN_RM = b.INPMAN_RM = ""; a.CNTER = b.CNTER = 0;
            // ValueType.Equals compares every remaining field, GokeiKin included. A different line
            // count alone is enough to make the versions differ.
            if (!a.Equals(b) || PI_OneHd1.Bd.Count != PI_OneHd2.Bd.Count) return 50;
            for (int i = 0; i < PI_OneHd1.Bd.Count; i++)
                if (!PI_OneHd1.Bd[i].Equals(PI_OneHd2.Bd[i])) return 50;
            return 0;
        }

        private void lblFilePath_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
        {
            try {
                // The trimmed text is passed to Process.Start. Any failure, such as a path that
                // cannot be opened, appears as a warning.
                if (lblFilePath.Text.Trim() != "") Process.Start(lblFilePath.Text.Trim());
            } catch (Exception ex) {
                MessageBox.Show(ex.Message, C_MSG_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }

        private void SetToStructHd(ref DataRow PI_dr, ref typHd PO_Struct)
        {
            DataRow r = PI_dr;
            // s reads a column as trimmed text. n converts it to int, which throws on a NULL
            // value; the exception lands in the calling reader's catch.
            Func<string, string> s = c => Convert.ToString(r[c]).Trim();
            Func<string, int> n = c => Convert.ToInt32(r[c]);
            // A fresh struct replaces the caller's, so GokeiKin restarts at 0 and each header row
            // gets a new empty Bd. MNT_YMD uses invariant format info, so the slashes stay literal
            // under any culture.
            PO_Struct = new typHd {
                KAISYA_CD = s("KAISYA_CD"), DATA_NO = n("DATA_NO"), SETL_YMD = s("SETL_YMD"), MON_SIMYMD = s("MON_SIMYMD"), DEN_YMD = s("DEN_YMD"), DEN_NO = n("DEN_NO"),
                SIHSK_CD = s("SIHSK_CD"), SIRSK_CD = s("SIRSK_CD"), TAN_CD = s("TAN_CD"), TAN_RM = s("TAN_RM"), BUKA_CD = s("BUKA_CD"),
                JIGYOU_CD = s("JIGYOU_CD"), JIGYOU_RM = s("JIGYOU_RM"), SIME_YMD = s("SIME_YMD"), SHADEN_SYU_FL = (FKDef.genmNyuShaDenSyuFl)n("SHADEN_SYU_FL"),
                TEKI_CD = s("TEKI_CD"), TEKI_NM1 = s("TEKI_NM1"), TEKI_NM2 = s("TEKI_NM2"), FB_FL = n("FB_FL"), FILE_PATH = s("FILE_PATH"),
                LOG_FL = (FKDef.genmLogKbn)n("LOG_FL"), MNT_PG_ID = s("MNT_PG_ID"), MNT_PC_NM = s("MNT_PC_NM"),
                // 明細ログを引く鍵にもなる
                MNT_YMD = Convert.ToDateTime(r["MNT_YMD"]).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo),
                INPMAN = s("INPMAN"), INPMAN_RM = s("INPMAN_RM"), CNTER = n("CNTER"),
                Bd = new System.Collections.Generic.List<typBd>()
            };
        }

        private void SetToStructBd(ref DataRow PI_dr, ref typBd PO_Struct)
        {
            DataRow r = PI_dr;
            Func<string, string> s = c => Convert.ToString(r[c]).Trim();
            Func<string, int> n = c => Convert.ToInt32(r[c]);
            // Uses the same helpers as the header mapper. KIN goes through Convert.ToDecimal, so
            // the amount keeps its exact value for the total.
            PO_Struct = new typBd {
                LINE_NO = n("LINE_NO"), DENKU_CD = s("DENKU_CD"), DENKU_RM = s("DENKU_RM"), KOZA_CD = s("KOZA_CD"), KOZA_NM = s("KOZA_NM"), KOZA_SYU = n("KOZA_SYU"),
                TEG_NO = s("TEG_NO"), FUR_YMD = s("FUR_YMD"), TEG_YMD = s("TEG_YMD"), KIN = Convert.ToDecimal(r["KIN"]), BIKOU = s("BIKOU"),
                TOKSK_CD = s("TOKSK_CD"), TOKSK_RM = s("TOKSK_RM"), CHECK_MK = n("CHECK_MK")
            };
        }
    }
}
