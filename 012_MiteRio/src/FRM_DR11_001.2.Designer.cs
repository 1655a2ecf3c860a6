using MiteRio;
using GrapeCity.Win.Editors;
using System;
using System.Windows.Forms;

namespace MiteRio
{
    [Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class FRM_DR11_001 : FRM_COM01_001
    {
        // 入力項目のクリア
        private void SubModeKeyInp()
        {
            string strMsg = "";
            Control ctlFocus = null;

            try
            {
                // 伝票No
                txtDenNo.Text = "";
                (txtDenNo).Modified = false;

                // データNo
                m_nDataNo = 0;

                // 受注No
                lblJyuNo.Text = "";

                // 得意先コード
                lblTokskCd.Text = "";
                m_Toksk.Initialize();
                // 得意先名１
                lblTokskNm1.Text = "";
                // 得意先名２
                lblTokskNm2.Text = "";

                // 税区分
                lblZeiKbn.Text = "";

                // 締区分
                lblSimeType.Text = "";

                ctlFocus = txtDenNo;
                SubChangeMode(MyMode.KeyInp);
            }
            catch (Exception ex)
            {
                strMsg = ex.Message + "\r\n\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType + "\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name;
            }
            finally
            {
                try
                {
                    Show();
                    if (ctlFocus != null && ctlFocus.Enabled)
                        ctlFocus.Focus();
                    else
                    {
                        SelectNextControl(pnlKey, true, true, true, true);
                        ActiveControl.Focus();
                    }
                    ctlFocus = null;
                }
                catch (Exception ex)
                {
                }

                if (strMsg != "")
                    MessageBox.Show(strMsg, "売上参照", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }

        // 売上問合せ表示
        private void SubModeRirekiDsp()
        {
            string strMsg = "";
            Control ctlFocus = null;

            try
            {
                Enabled = false;
                // 項目ｸﾘｱ
                HensuuClear_On_DataInput();
                // エラーチェック 1
                if (ErrCheck_1(ref ctlFocus, ref strMsg) != 0)
                    return;

                // 得意先コード
                lblTokskCd.Text = m_Rireki[m_nRirekiPos].TOKSK_CD;
                // 得意先名１
                lblTokskNm1.Text = m_Rireki[m_nRirekiPos].TOKSK_NM1;
                // 得意先名２
                lblTokskNm2.Text = m_Rireki[m_nRirekiPos].TOKSK_NM2;

                // 履歴件数
                lblRirekiCnt.Text = m_Rireki.Count.ToString();
                // 最終状態
                lblNotice.Visible = false;

                FK01.FK01_WriteOpeLog("表示", "売上No: " + txtDenNo.Text + ",  得意先コード: " + lblTokskCd.Text);

                // 履歴を更新
                if (RefreshRireki(ref strMsg) != 0)
                    return;

                SubChangeMode(MyMode.RirekiDsp);
                ctlFocus = btnMovePrevious;
            }
            catch (Exception ex)
            {
                strMsg = ex.Message + "\r\n\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType + "\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name;
            }
            finally
            {
                Enabled = true;
                try
                {
                    if (ctlFocus != null && ctlFocus.Enabled)
                        ctlFocus.Focus();
                    else
                    {
                        SelectNextControl(pnlHd, true, true, true, true);
                        ActiveControl.Focus();
                    }
                    ctlFocus = null;
                }
                catch (Exception ex)
                {
                }

                if (strMsg != "")
                    MessageBox.Show(strMsg, "売上参照", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }

        // クイック
        private void SubModeQuickDsp(int PI_DataNo)
        {
            string strMsg = "";
            Control ctlFocus = null;

            bool bFocusNG = false;

            try
            {
                Enabled = false;
                // 項目ｸﾘｱ
                HensuuClear_On_DataInput();

                m_nDataNo = PI_DataNo;
                // エラーチェック
                if (ErrCheck_QuickDsp(ref strMsg) != 0)
                    return;

                // 伝票No
                FRM_DR11_001.typHd pHd;
                pHd = m_Rireki[0];
                txtDenNo.Text = pHd.DEN_NO.ToString();
                // 受注No
                lblJyuNo.Text = pHd.JYU_NO;
                // 得意先コード
                lblTokskCd.Text = pHd.TOKSK_CD;
                // 得意先名１
                lblTokskNm1.Text = pHd.TOKSK_NM1;
                // 得意先名２
                lblTokskNm2.Text = pHd.TOKSK_NM2;
                // 税区分
                SetZeiKbnText(pHd.GENKAKE_FL, pHd.TAX_PROC_FL);
                if (pHd.SIME_TYPE == FKDef.genmSimeType.Tudo)
                    Ani_ProgressRev1.Text = "都度";
                else
                    Ani_ProgressRev1.Text = "月締";
                pHd = default;

                FRM_DR11_001.typHd p1 = m_Rireki[0];
                chkKeijoFl.Checked = p1.KEIJO_FL != 0;
                // 伝票日
                lblDenYmd.Text = WinUtil.Com06.ToYMDFormat(p1.DEN_YMD, WinUtil.Com06.FORMAT_DATE_TYPE.SLASH_YMD);
                // 締日
                lblSimeYmd.Text = WinUtil.Com06.ToYMDFormat(WinUtil.Com06.Com06_99toDD(p1.SIME_YMD), WinUtil.Com06.FORMAT_DATE_TYPE.SLASH_YMD);

                // 締区分
                if ((int)p1.SIME_TYPE == 0)
                {
                    // 都度
                    lblKaisyuYmd_Title.Visible = false;
                    lblKaisyuYmd.Visible = false;
                }
                else
                {
                    // 月締
                    lblKaisyuYmd_Title.Visible = true;
                    lblKaisyuYmd.Visible = true;
                    if (p1.KAISYU_YMD.Trim() != "")
                        lblKaisyuYmd.Text = WinUtil.Com06.ToYMDFormat(WinUtil.Com06.Com06_99toDD(p1.KAISYU_YMD), WinUtil.Com06.FORMAT_DATE_TYPE.SLASH_YMD);
                    else
                        lblKaisyuYmd.Text = "";
                }

                // 使用日程
                lblSiyoNittei.Text = p1.SIYO_NITTEI;

                // 着日
                lblStartYmd.Text = p1.START_YMD.Trim() != "" ? WinUtil.Com06.Com06_ToDate(p1.START_YMD).ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) + WinUtil.Com06.Com06_ToDate(p1.START_YMD).ToString("(ddd)") : "";

                // 直接搬入　＝　回収期間終了日
                lblKikanEndYmd.Text = p1.KIKAN_END_YMD.Trim() != "" ? WinUtil.Com06.Com06_ToDate(p1.KIKAN_END_YMD).ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) + WinUtil.Com06.Com06_ToDate(p1.KIKAN_END_YMD).ToString("(ddd)") : "";

                // 配送日
                lblHaitYmd.Text = p1.HAIT_YMD.Trim() != "" ? WinUtil.Com06.Com06_ToDate(p1.HAIT_YMD).ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) + WinUtil.Com06.Com06_ToDate(p1.HAIT_YMD).ToString("(ddd)") : "";
                // 配送時間帯
                lblHaitTime.Text = p1.HAIT_TIME;
                // 配送区分
                lblHaitKbn.Text = p1.HAIT_KBN_NM;
                // 配送条件
                lblHaitJoken.Text = p1.HAIT_JOKEN;

                // 終了日
                lblEndYmd.Text = p1.END_YMD.Trim() != "" ? WinUtil.Com06.Com06_ToDate(p1.END_YMD).ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) + WinUtil.Com06.Com06_ToDate(p1.END_YMD).ToString("(ddd)") : "";
                // 返却時間帯
                lblHenkTime.Text = p1.HENK_TIME;
                // 返却区分
                lblHenkKbn.Text = p1.HENK_KBN_NM;
                // 返却条件
                lblHenkJoken.Text = p1.HENK_JOKEN;

                // 期間
                lblKikan.Text = p1.KIKAN;

                // 担当者
                lblTanCd.Text = p1.TAN_CD;
                // 担当者
                lblTanRm.Text = p1.TAN_RM;
                // 事業所
                lblJigyouRm.Text = p1.JIGYOU_RM;

                // 御担当者
                lblGotantou.Text = p1.GOTANTOU;

                // 納入先コード
                lblNounyuCd.Text = p1.NOUNYU_CD;
                // 納入先名１
                lblNounyuNm1.Text = p1.NOUNYU_NM1;
                // 納入先名２
                lblNounyuNm2.Text = p1.NOUNYU_NM2;
                // 郵便番号
                lblPostNo.Text = p1.POST_NO;
                // 納入先住所１
                lblAdr1.Text = p1.ADR1;
                // 納入先住所２
                lblAdr2.Text = p1.ADR2;

                // 納入先電話番号
                lblTelNo.Text = p1.TELNO;

                // 地区
                lblTikuCd.Text = p1.TIKU_CD;
                lblTikuNm.Text = p1.TIKU_NM;

                // 得意先Ｔ番号
                lblTokskTno.Text = p1.TOKSK_TNO;

                // 件名
                lblKenmei.Text = p1.KENMEI;

                // 出荷検品状態
                lblSyukkaKenpinFl.Text = (p1.SYUKKA_KENPIN_FL == FKDef.genmSyukkaKenpinFl.Sumi) ? "済" : "未";

                // 適用
                lblTekiCd.Text = p1.TEKI_CD;
                lblTekiNm1.Text = p1.TEKI_NM1;
                lblTekiNm2.Text = p1.TEKI_NM2;

                // 現掛区分
                switch (p1.GENKAKE_FL)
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

                // 摘要
                MDL_Main.g_sMemo = p1.MEMO;
                lblMemo.Text = p1.MEMO.Trim().Replace("\r", " ").Replace("\n", " ");

                // 取引方法
                lblTorihikiHou.Text = p1.TORIHIKI_HOU;

                // 支払条件
                lblSiharai.Text = p1.SIHARAI_NM;
                // 目的
                lblMokuteki.Text = p1.MOKUTEKI_NM;
                // Import
                if (p1.IMPORT_FL == 0)
                    lblImport.Visible = false;
                else
                    lblImport.Visible = true;
                p1 = default;

                // 順番 を 返品時に表示、それ以外は非表示にする
                spd1_Main.Columns[m_SpdInfo.Fld[(int)m_enm_spd1_Main.JDATA_NO].Retu].Visible = m_Rireki[0].JDATA_NO != 0;

                if (SetSpdFromList(m_Rireki[0].Bd, ref strMsg) != 0)
                    return;

                FRM_DR11_001.typHd ws_P1 = m_Rireki[0];

                // 訂正済み
                lblNotice.Visible = ws_P1.LOG_FL == FKDef.genmLogKbn.Delete;

                SetNumericLabelText(lblRentalSum, ws_P1.Rental_Sum);
                SetNumericLabelText(lblHanbaiSum, ws_P1.Hanbai_Sum);
                SetNumericLabelText(lblOtherSum, ws_P1.Other_Sum);
                SetNumericLabelText(lblArariGak, ws_P1.ArariGak);
                SetNumericLabelText(lblArariRitu, ws_P1.ArariRit);

                // 入金対象
                SetNumericLabelText(lblInpKinSum, ws_P1.KIN_Sum);

                // 消費税額 或は 外税
                SetNumericLabelText(lblZeiSum, ws_P1.ZEI_Denpyo);
                switch (ws_P1.TAX_PROC_FL)
                {
                    case var @case when @case == FKDef.genmTaxProcFl.DenSoto || @case == FKDef.genmTaxProcFl.DenMeisaiSoto:
                        {
                            // 外税
                            var withBlock = lblZeiSum_Title;
                            withBlock.Text = "外税計";
                            withBlock.Visible = true;
                            lblZeiSum.Visible = true;
                            break;
                        }

                    case FKDef.genmTaxProcFl.DenUti:
                        {
                            // 内税
                            var withBlock1 = lblZeiSum_Title;
                            withBlock1.Text = "内税計";
                            withBlock1.Visible = true;
                            lblZeiSum.Visible = true;
                            break;
                        }

                    default:
                        {
                            // 非課税
                            var withBlock2 = lblZeiSum_Title;
                            withBlock2.Text = "";
                            withBlock2.Visible = false;
                            lblZeiSum.Visible = false;
                            break;
                        }
                }

                // 合計額
                SetNumericLabelText(lblGokeiKin, ws_P1.GokeiKin);
                // 充当残高
                SetNumericLabelText(lblJurSum, ws_P1.Jur_Sum);

                ws_P1 = default;
                SubChangeMode(MyMode.QuickDsp);
                ctlFocus = btnF12;
                bFocusNG = true;
            }
            catch (Exception ex)
            {
                strMsg = ex.Message + "\r\n\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType + "\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name;
            }
            finally
            {
                if (!bFocusNG)
                    SubChangeMode(MyMode.InitErr);
                Enabled = true;

                Show();
                try
                {
                    if (ctlFocus != null && ctlFocus.Enabled)
                        ctlFocus.Focus();
                    else
                    {
                        SelectNextControl(pnlHd, true, true, true, true);
                        ActiveControl.Focus();
                    }
                    ctlFocus = null;
                }
                catch (Exception ex)
                {
                }

                if (strMsg != "")
                    MessageBox.Show(strMsg, "売上参照", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }

        // 初期表示に戻る
        private void SubModeInit()
        {
            string strMsg = "";

            try
            {
                var withBlock = m_Mode;
                if (withBlock == MyMode.RirekiDsp)
                {
                    // 入力モードへ移行
                    SubChangeMode(MyMode.KeyInp);
                    txtDenNo.Focus();

                    // 強制でF4処理を行う
                    if (m_bAutoDenpyoBox)
                    {
                        txtDenNo_KeyDown(txtDenNo, new KeyEventArgs(Keys.F4));
                    }
                }
            }
            catch (Exception ex)
            {
                strMsg = ex.Message + "\r\n\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType + "\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name;
            }
            finally
            {
                if (strMsg != "")
                    MessageBox.Show(strMsg, "売上参照", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }

        // データ入力エリアの変数クリア & 画面クリア
        private void HensuuClear_On_DataInput()
        {
            string strMsg = "";

            try
            {
                // スプレッド
                spd1_Main.RowCount = 0;

                // リスト
                m_Rireki.Clear();

                // 履歴位置
                m_nRirekiPos = 0;

                // 履歴件数
                lblRirekiPos.Text = "";
                lblRirekiCnt.Text = "";

                // 入力者
                lblInpManRm.Text = "";

                // 最終更新日時
                lblMntYmd.Text = "";

                // 訂正区分
                lblLogFl.Text = "";

                // プログラムID
                lblMntPgId.Text = "";

                // PC名
                lblMntPcNm.Text = "";
            }
            catch (Exception ex)
            {
                strMsg = ex.Message + "\r\n\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType + "\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name;
            }
            finally
            {
                if (strMsg != "")
                    MessageBox.Show(strMsg, "売上参照", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }

        /// <summary>入力チェック 
    /// </summary>
        private int ErrCheck_1(ref Control PO_FocusCtl, ref string PO_ErrMsg)
        {
            int functionReturnValue = -255;
            try
            {
                PO_FocusCtl = null;
                PO_ErrMsg = "";

                if (txtDenNo.Text == "")
                {
                    PO_FocusCtl = txtDenNo;
                    PO_ErrMsg = "伝票Noを入力して下さい。";
                    goto FuncEnd;
                }

                // データヘッダ＿ログ読込み
                int iRet = Read_DR11_URI_HD_LOG(m_nDataNo, ref PO_ErrMsg);
                if (iRet < 0)
                {
                    PO_FocusCtl = txtDenNo;
                    goto FuncEnd;
                }

                // データヘッダ読込み
                iRet = Read_D11_URI_HD(m_nDataNo, ref PO_ErrMsg);
                if (iRet < 0)
                {
                    PO_FocusCtl = txtDenNo;
                    goto FuncEnd;
                }

                // 無かったら終了
                if (m_Rireki.Count == 0)
                {
                    PO_FocusCtl = txtDenNo;
                    PO_ErrMsg = "入力された伝票Noは存在しません。";
                    goto FuncEnd;
                }

                // 最終データが削除行ならば
                if (m_Rireki.Count > 1 && (int)m_Rireki[m_Rireki.Count - 1].LOG_FL == 0)
                {
                    FRM_DR11_001.typHd lastHd = m_Rireki[m_Rireki.Count - 1];
                    FRM_DR11_001.typHd prevHd = m_Rireki[m_Rireki.Count - 2];
                    iRet = CompareDataList(ref lastHd, ref prevHd, ref PO_ErrMsg);
                    m_Rireki[m_Rireki.Count - 2] = prevHd;
                    m_Rireki[m_Rireki.Count - 1] = lastHd;
                    switch (iRet)
                    {
                        case 50:
                            {
                                // 削除モード内容表示で終了 (削除ログのままで)
                                break;
                            }

                        case 0:
                            {
                                // 削除ログを消す
                                // 最終データと、その一つ前が同じならば削除行而己である
                                m_Rireki.RemoveAt(m_Rireki.Count - 1);
                                break;
                            }

                        default:
                            {
                                PO_FocusCtl = txtDenNo;
                                goto FuncEnd;
                            }
                    }
                }

                // 得意先名称取得
                m_nRirekiPos = m_Rireki.Count - 1;
                MstDef.defFindSiyoKbn findSiyoKbn = MstDef.defFindSiyoKbn.All;
                iRet = m_clsToksk
                           .GetOneToksk(m_Rireki[m_nRirekiPos].TOKSK_CD, ref PO_ErrMsg,
                                        ref findSiyoKbn);
                if (iRet == 0)
                    m_Toksk = m_clsToksk.myData;
                else if (iRet == M00_EndCode.NF_END)
                    m_Toksk.Initialize();
                else
                {
                    PO_FocusCtl = txtDenNo;
                    goto FuncEnd;
                }

                functionReturnValue = 0;
            }
            catch (Exception ex)
            {
                PO_ErrMsg = ex.Message + "\r\n\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType + "\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name;
            }

        FuncEnd:
            ;
            return functionReturnValue;
        }

        /// <summary>入力チェック - クイック表示
    /// </summary>
        private int ErrCheck_QuickDsp(ref string PO_ErrMsg)
        {
            int functionReturnValue = -255;
            try
            {
                PO_ErrMsg = "";

                // データヘッダ読込み
                int iRet = Read_D11_URI_HD(m_nDataNo, ref PO_ErrMsg);
                if (iRet != 0)
                {
                    if (iRet == M00_EndCode.NF_END)
                    {
                        // 前月以前
                        iRet = Read_DR11_URI_HD_LOG(m_nDataNo, ref PO_ErrMsg, PI_DelOnly: true);
                        if (iRet == 0)
                            goto iOK;
                        if (iRet == M00_EndCode.NF_END)
                            PO_ErrMsg = "指定された売上伝票は存在しません。" + "\r\n" + "（売上データヘッダ　データNo[" + m_nDataNo.ToString() + "]）";
                    }
                    goto FuncEnd;
                }

                iOK:
                m_nRirekiPos = 0;
                MstDef.defFindSiyoKbn findSiyoKbn = MstDef.defFindSiyoKbn.All;
                iRet = m_clsToksk
                           .GetOneToksk(m_Rireki[m_nRirekiPos].TOKSK_CD, ref PO_ErrMsg,
                                        ref findSiyoKbn);
                if (iRet == 0)
                    m_Toksk = m_clsToksk.myData;
                else if (iRet == M00_EndCode.NF_END)
                    m_Toksk.Initialize();
                else
                    goto FuncEnd;

                functionReturnValue = 0;
            }
            catch (Exception ex)
            {
                PO_ErrMsg = ex.Message + "\r\n\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType + "\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name;
            }

        FuncEnd:
            ;
            return functionReturnValue;
        }

        /// <summary>データを読み込む  データヘッダログ
    /// </summary>
        private int Read_DR11_URI_HD_LOG(int PI_DataNo, ref string PO_ErrMsg, bool PI_DelOnly = false)
        {
            int functionReturnValue = -255;
            Com01Def.Com01Err iRet;

            System.Text.StringBuilder SbSQL = new System.Text.StringBuilder();
            System.Data.DataSet Ds = null;
            FRM_DR11_001.typHd RH = default;

            try
            {
                PO_ErrMsg = "";

                // ヘッダ
                SbSQL.Length = 0;
                SbSQL.AppendLine("SELECT ");
                SbSQL.AppendLine(" UHL.*, ");
                SbSQL.AppendLine(" ISNULL(HAIHEN_1.HAIHEN_NM, '') AS HAIT_KBN_NM, ");
                SbSQL.AppendLine(" ISNULL(HAIHEN_2.HAIHEN_NM, '') AS HENK_KBN_NM, ");
                SbSQL.AppendLine(" ISNULL(M70.SIHARAI_NM, '') AS SIHARAI_NM, ");
                SbSQL.AppendLine(" ISNULL(M71.MOKUTEKI_NM, '') AS MOKUTEKI_NM, ");
                SbSQL.AppendLine(" ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ");
                SbSQL.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ");
                SbSQL.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ");
                SbSQL.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ");
                SbSQL.AppendLine("FROM ");
                SbSQL.AppendLine(" DR11_URI_HD_LOG AS UHL ");
                SbSQL.AppendLine(" LEFT JOIN M37_HAIHEN AS HAIHEN_1 ON ");
                SbSQL.AppendLine("   HAIHEN_1.HAIHEN_FL = " + Convert.ToInt32(FKDef.genmHaihenFl.HAKO) + " AND ");
                SbSQL.AppendLine("   HAIHEN_1.HAIHEN_CD = UHL.HAIT_KBN AND ");
                SbSQL.AppendLine("   HAIHEN_1.KAISYA_CD = '" + FK01.gstrKaiCd + "'");
                SbSQL.AppendLine(" LEFT JOIN M37_HAIHEN AS HAIHEN_2 ON ");
                SbSQL.AppendLine("   HAIHEN_2.HAIHEN_FL = " + Convert.ToInt32(FKDef.genmHaihenFl.HENKYAKU) + " AND ");
                SbSQL.AppendLine("   HAIHEN_2.HAIHEN_CD = UHL.HENK_KBN AND ");
                SbSQL.AppendLine("   HAIHEN_2.KAISYA_CD = '" + FK01.gstrKaiCd + "'");
                SbSQL.AppendLine(" LEFT JOIN M70_SIHARAI AS M70 ON ");
                SbSQL.AppendLine("   M70.SIHARAI_CD = UHL.SIHARAI_CD AND ");
                SbSQL.AppendLine("   M70.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");
                SbSQL.AppendLine(" LEFT JOIN M71_MOKUTEKI AS M71 ON ");
                SbSQL.AppendLine("   M71.MOKUTEKI_CD = UHL.MOKUTEKI_CD AND ");
                SbSQL.AppendLine("   M71.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");
                SbSQL.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ");
                SbSQL.AppendLine("   TI.TIKU_CD = UHL.TIKU_CD AND ");
                SbSQL.AppendLine("   TI.KAISYA_CD = '" + FK01.gstrKaiCd + "'");
                SbSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ");
                SbSQL.AppendLine("   TN.TAN_CD = UHL.TAN_CD AND ");
                SbSQL.AppendLine("   TN.KAISYA_CD = '" + FK01.gstrKaiCd + "'");
                SbSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ");
                SbSQL.AppendLine("   JG.JIGYOU_CD = UHL.JIGYOU_CD AND ");
                SbSQL.AppendLine("   JG.KAISYA_CD = '" + FK01.gstrKaiCd + "'");
                SbSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ");
                SbSQL.AppendLine("   TN2.TAN_CD = UHL.INPMAN AND ");
                SbSQL.AppendLine("   TN2.KAISYA_CD = '" + FK01.gstrKaiCd + "'");
                SbSQL.AppendLine("WHERE ");
                SbSQL.AppendLine(" UHL.DATA_NO = " + Convert.ToString(PI_DataNo) + " AND ");
                if (PI_DelOnly)
                    SbSQL.AppendLine(" UHL.LOG_FL = " + Convert.ToInt32(FKDef.genmLogKbn.Delete) + " AND ");
                SbSQL.AppendLine(" UHL.KAISYA_CD = '" + FK01.gstrKaiCd + "' ");
                SbSQL.AppendLine("ORDER BY ");
                SbSQL.AppendLine(" UHL.MNT_YMD ");

                Ds = new System.Data.DataSet();
                iRet = FK01.gcnnMain.ExecuteAdapter(SbSQL.ToString(), ref Ds);
                if (iRet != 0)
                {
                    if (iRet == Com01Def.Com01Err.Inv)
                        functionReturnValue = M00_EndCode.NF_END;
                    else
                        // DBエラー
                        PO_ErrMsg = "売上履歴データヘッダの読み込みに失敗しました。";
                    goto FuncEnd;
                }

                // データ格納
                for (int i = 0, loopTo = Ds.Tables[0].Rows.Count - 1; i <= loopTo; i++)
                {
                    var row = Ds.Tables[0].Rows[i];
                    SetToStructHd(ref row, ref RH);

                    // 明細ＳＥＬＥＣＴ
                    if (Read_DR12_URI_BD_LOG(ref RH, ref PO_ErrMsg) < 0)
                        goto FuncEnd;

                    // リストに追加
                    m_Rireki.Add(RH);
                }

                functionReturnValue = 0;
            }
            catch (Exception ex)
            {
                PO_ErrMsg = ex.Message + "\r\n\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType + "\r\n" + new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name;
            }

        FuncEnd:
            ;
            try
            {
                if (Ds != null)
                {
                    Ds.Dispose();
                    Ds = null;
                }
            }
            catch (Exception ex)
            {
            }

            return functionReturnValue;
        }
    }
}
