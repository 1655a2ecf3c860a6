namespace MiteRio
{
    using Microsoft.VisualBasic;
    using Microsoft.VisualBasic.CompilerServices;
    using System;
    using System.Collections.Generic;
    using System.Diagnostics;
    using System.Drawing;
    using System.Runtime.CompilerServices;
    using System.Windows.Forms;

    public partial class FRM_D31_001 : FRM_COM01_001
    {
        private int ErrCheck_DoujiHtuSir_1(
            int PI_UriDataNo,
            string PI_SirskCd,
            ref List<int> PI_HDataNoLst,
            ref string PO_ErrMsg)
        {
            int htuMaiSum = default;
            var result = -255;
            int returnValue;
            var uriHd = default(CLS_D11_Uri.gtypUriHd);
            var htuHd = default(CLS_D21_Htu.gtypHtuHd);
            var meiLineNoLst = new List<FRM_D31_001.typMeiHLineNoInput>();
            try
            {
                PO_ErrMsg = "";
                if (m_Saiban.SAIBANHOU != FKDef.genmSaibanHou.Nyuryoku)
                {
                    txtDenNo.Text = Conversions.ToString(m_Saiban.DEN_NO);
                    txtDenNo.Modified = false;
                }
                returnValue = m_clsUri.GetOneDenpyo(PI_UriDataNo, ref uriHd, ref PO_ErrMsg, true);
                if (returnValue != 0)
                {
                    if (returnValue == 15)
                    {
                        result = 15;
                        PO_ErrMsg = "売上データ登録後に同時仕入処理をするまでの間に、他端末もしくは自端末で\r\n当該の売上データが削除されました。";
                    }
                    return result;
                }
                returnValue = GetSirskStruct(PI_SirskCd, "", MstDef.defFindSiyoKbn.All);
                if (returnValue == 0)
                {
                    if (m_Sirsk.SIYO_KBN != FKDef.genmSiyoKbn.SiyoOn)
                    {
                        PO_ErrMsg = "入力された仕入先コードは使用区分が「使用する」に設定されていないため、指定できません。";
                        return result;
                    }
                }
                else
                {
                    if (returnValue == 15)
                    {
                        result = 15;
                        PO_ErrMsg = "システムエラーです。\r\n対象発注伝票の仕入先コード（" + PI_SirskCd + "）が仕入先マスタから削除されています。";
                    }
                    return result;
                }
                txtSirskCd.Text = Strings.Trim(m_Sirsk.CD);
                txtSirskCd.Modified = false;
                lblSirskNm.Text = Strings.Trim(m_Sirsk.NM1) + " " + Strings.Trim(m_Sirsk.NM2);
                SetSelectedIndex_CboTaxProcFl(m_Sirsk.TAX_PROC_FL);
                m_Target.GENKAKE_FL = m_Sirsk.GENKAKE_FL;
                m_Target.TAX_PROC_FL = m_Sirsk.TAX_PROC_FL;
                m_FK08SirTnkArg.SIRSK_CD = m_Sirsk.CD;
                m_FK08SirTnkArg.TKA_SYURUI = m_Sirsk.TKA_SYURUI;
                m_FK08SirTnkArg.TKA_KAKE_RATE = (int)m_Sirsk.TKA_KAKE_RATE;
                m_FK08SirTnkArg.TKA_SYURUI_RENT = m_Sirsk.TKA_SYURUI_RENT;
                m_FK08SirTnkArg.TKA_KAKE_RATE_RENT = (int)m_Sirsk.TKA_KAKE_RATE_RENT;
                if (m_Target.TAX_PROC_FL == FKDef.genmTaxProcFl.DenUti)
                {
                    m_FK08SirTnkArg.ZeiType = FK08.FK08ZeiType.Komi;
                }
                else
                {
                    m_FK08SirTnkArg.ZeiType = FK08.FK08ZeiType.Nuki;
                }
                m_FK08SirTnkArg.TAX_HSU_FL = m_Sirsk.TAX_HSU_FL;
                m_FK08SirTnkArg.KNG_HSU_FL = m_Sirsk.KNG_HSU_FL;
                m_FK08SirTnkArg.SIRHIN_TANKA_KBN = FK01.gunySIRHIN_TANKA_KBN;
                returnValue = Read_D22_HTU_BD_Minyuuka(PI_SirskCd, ref PI_HDataNoLst, ref meiLineNoLst, ref htuMaiSum, ref PO_ErrMsg);
                if (returnValue != 0)
                {
                    if (returnValue == 15)
                    {
                        result = 15;
                        PO_ErrMsg = "売上データ登録後に同時仕入処理をするまでの間に、他端末もしくは自端末で\r\n対象の発注データが削除されたか、もしくは全ての発注明細が全数入荷されました。";
                    }
                    return result;
                }
                returnValue = m_clsHtu.GetOneDenpyo(meiLineNoLst[0].Hd_HDATA_NO, ref htuHd, ref PO_ErrMsg, true);
                if (returnValue != 0)
                {
                    if (returnValue == 15)
                    {
                        result = 15;
                        PO_ErrMsg = "売上データ登録後に同時仕入処理をするまでの間に、他端末もしくは自端末で\r\n対象の発注データが削除されました。";
                    }
                    return result;
                }
                txtHtuNo.Text = htuHd.HTU_NO;
                txtHtuNo.Modified = false;
                txtJyuNo.Text = htuHd.JYU_NO;
                txtJyuNo.Modified = false;
                m_Target.HDATA_NO = htuHd.HDATA_NO;
                m_Target.JDATA_NO = htuHd.JDATA_NO;
                ResetKjnDate(uriHd.DEN_YMD, htuHd.START_YMD, htuHd.HAIT_YMD, false);
                returnValue = MakeSirData_From_HtuData_DoujiHtuSir(ref uriHd, ref htuHd, ref meiLineNoLst, htuMaiSum, ref m_SirNew, ref PO_ErrMsg);
                if (returnValue != 0)
                {
                    return result;
                }
                result = 0;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                Exception ex2 = ex;
                StackFrame frame = new StackTrace().GetFrame(0);
                PO_ErrMsg = ex2.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
                ProjectData.ClearProjectError();
            }
            return result;
        }

        private void SetRadGenkakeFl(FKDef.genmGenKakeFl PI_GenkakeFl)
        {
            switch (PI_GenkakeFl)
            {
                case FKDef.genmGenKakeFl.Cash:
                    radGenkakeFl_Cash.Checked = true;
                    break;
                default:
                    radGenkakeFl_Kake.Checked = true;
                    break;
            }
            if (m_IsSkip_GenkakeFl)
            {
                radGenkakeFl_Kake.TabStop = false;
                radGenkakeFl_Cash.TabStop = false;
            }
        }

        private void SetNumericLabelText(Label PI_Label, object PI_Value)
        {
            if (PI_Label != null)
            {
                var label = PI_Label;
                if (Versioned.IsNumeric(RuntimeHelpers.GetObjectValue(PI_Value)) && Conversions.ToDecimal(PI_Value) < 0m)
                {
                    label.ForeColor = Color.Red;
                }
                else
                {
                    label.ForeColor = Color.Black;
                }
                label.Text = "";
                if (Versioned.IsNumeric(RuntimeHelpers.GetObjectValue(PI_Value)))
                {
                    if (Operators.CompareString(PI_Label.Name, lblJurSum.Name, false) == 0)
                    {
                        label.Text = Strings.Format(Conversions.ToDecimal(PI_Value), FK01.gstrFmtJurSyosuDisp);
                    }
                    else
                    {
                        label.Text = Strings.Format(Conversions.ToDecimal(PI_Value), "#,##0");
                    }
                }

                label = null;
            }
        }

        private string GetKikanName(string PI_StartYmd, string PI_EndYmd)
        {
            var text = "";
            if (Com06.Com06_CheckYmd(PI_StartYmd) == 0 && Com06.Com06_CheckYmd(PI_EndYmd) == 0)
            {
                var startDay_ = Com06.Com06_ToDate(PI_StartYmd, false);
                var endDay_ = Com06.Com06_ToDate(PI_EndYmd, false);
                var text2 = "";
                if (Operators.CompareString(PI_StartYmd, PI_EndYmd, false) == 0)
                {
                    text2 = "当日";
                }
                else if (Operators.CompareString(PI_StartYmd, PI_EndYmd, false) < 0)
                {
                    var num = checked(DateAndTime.DateDiff("d", startDay_, endDay_, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) + 1L);
                    if (num < 9999L)
                    {
                        text2 = Conversions.ToString(checked(num - 1L)) + "泊";
                    }
                    else
                    {
                        text2 = Conversions.ToString(checked(DateAndTime.DateDiff("m", startDay_, endDay_, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) + 1L)) + "ヵ月";
                    }
                }

                text = text2;
            }

            return text;
        }

        private void ResetKjnDate(string PI_DenYmd, string PI_StartYmd, string PI_HaitYmd, bool PI_ResetZeiritAndKikan_AllLine = true)
        {
            var text = "";
            var flag = false;
            try
            {
                PI_DenYmd = PI_DenYmd.Trim();
                PI_StartYmd = PI_StartYmd.Trim();
                PI_HaitYmd = PI_HaitYmd.Trim();
                if (Operators.CompareString(PI_DenYmd, "", false) != 0)
                {
                    m_KjnDate.TaxKjnYmd = PI_DenYmd;
                }
                else
                {
                    m_KjnDate.TaxKjnYmd = m_KjnDate.StartUpSysYmd;
                }

                if (FK01.gunyZAIKO_KJN == FKDef.genmZaikoKjn.HaitYmd && Operators.CompareString(PI_HaitYmd, "", false) != 0)
                {
                    m_KjnDate.ZaikoKjnYmd = PI_HaitYmd;
                }
                else if (Operators.CompareString(PI_DenYmd, "", false) != 0)
                {
                    m_KjnDate.ZaikoKjnYmd = PI_DenYmd;
                }
                else
                {
                    m_KjnDate.ZaikoKjnYmd = m_KjnDate.StartUpSysYmd;
                }

                if (Operators.CompareString(m_PreVal.TaxKjnYmd, m_KjnDate.TaxKjnYmd, false) != 0)
                {
                    m_PreVal.TaxKjnYmd = m_KjnDate.TaxKjnYmd;
                    if (PI_ResetZeiritAndKikan_AllLine && SpdResetZeiritAndKikan_AllLine(m_KjnDate.TaxKjnYmd) > 0)
                    {
                        flag = true;
                    }
                }

                if (Operators.CompareString(m_PreVal.ZaikoKjnYmd, m_KjnDate.ZaikoKjnYmd, false) != 0)
                {
                    m_PreVal.ZaikoKjnYmd = m_KjnDate.ZaikoKjnYmd;
                }

                if (flag)
                {
                    RefreshTotal(-1);
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                var ex2 = ex;
                var frame = new StackTrace().GetFrame(0);
                text = ex2.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
                ProjectData.ClearProjectError();
            }

            if (Operators.CompareString(text, "", false) != 0)
            {
                MessageBox.Show(text, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }

        private int SpdResetZeiritAndKikan_AllLine(string PI_TaxKjnYmd)
        {
            bool IsChanged = default;
            var text = "";
            checked
            {
                var result = 0;
                try
                {
                    var num = spd1_Main.RowCount - 1;
                    if (m_GamenKyoka.RowAdd)
                    {
                        num -= m_SpdInfo.DanSuu;
                    }

                    var danSuu = m_SpdInfo.DanSuu;
                    for (var i = 0; i <= num - m_SpdInfo.DanSuu + 1; i += danSuu)
                    {
                        var sheetView = spd1_Main;
                        var cellValue_Boolean = SpdComm.GetCellValue_Boolean(ref sheetView, i + m_SpdInfo.Fld[0].Dan, m_SpdInfo.Fld[0].Retu);
                        spd1_Main = sheetView;
                        sheetView = spd1_Main;
                        var cellValue_Date = SpdComm.GetCellValue_Date(ref sheetView, i + m_SpdInfo.Fld[11].Dan, m_SpdInfo.Fld[11].Retu);
                        spd1_Main = sheetView;
                        sheetView = spd1_Main;
                        var cellValue_ = SpdComm.GetCellValue_String(ref sheetView, i + m_SpdInfo.Fld[33].Dan, m_SpdInfo.Fld[33].Retu);
                        spd1_Main = sheetView;
                        sheetView = spd1_Main;
                        var cellValue_2 = SpdComm.GetCellValue_String(ref sheetView, i + m_SpdInfo.Fld[37].Dan, m_SpdInfo.Fld[37].Retu);
                        spd1_Main = sheetView;
                        sheetView = spd1_Main;
                        var cellValue_Integer = SpdComm.GetCellValue_Integer(ref sheetView, i + m_SpdInfo.Fld[38].Dan, m_SpdInfo.Fld[38].Retu);
                        spd1_Main = sheetView;
                        if (cellValue_Integer == 101 && Operators.CompareString(cellValue_Date.Trim(), "", false) != 0)
                        {
                            sheetView = spd1_Main;
                            var row = i + m_SpdInfo.Fld[12].Dan;
                            var retu = m_SpdInfo.Fld[12].Retu;
                            var text2 = GetKikanName(PI_TaxKjnYmd, cellValue_Date);
                            var kikanChanged = false;
                            SpdComm.SetCellValue_String(ref sheetView, row, retu, text2, ref kikanChanged);
                            spd1_Main = sheetView;
                        }

                        var num3 = MDL_FK14.FK14_GetZeirit(ref m_KazeiAll, cellValue_, PI_TaxKjnYmd);
                        sheetView = spd1_Main;
                        SpdComm.SetCellValue_Integer(ref sheetView, i + m_SpdInfo.Fld[34].Dan, m_SpdInfo.Fld[34].Retu, num3, ref IsChanged);
                        spd1_Main = sheetView;
                        if (!IsChanged)
                        {
                            continue;
                        }

                        if (!cellValue_Boolean)
                        {
                            result++;
                        }

                        SpdInput_On_Kin(i, false);
                    }
                }
                catch (Exception ex)
                {
                    ProjectData.SetProjectError(ex);
                    var ex2 = ex;
                    var frame = new StackTrace().GetFrame(0);
                    text = ex2.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
                    ProjectData.ClearProjectError();
                }

                if (Operators.CompareString(text, "", false) != 0)
                {
                    MessageBox.Show(text, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }

                return result;
            }
        }

        private int SpdResetMeiEndYmd_AllLine(string PI_EndYmd)
        {
            bool IsChanged = default;
            var text = "";
            checked
            {
                int num2 = default;
                try
                {
                    var num = spd1_Main.RowCount - 1;
                    if (m_GamenKyoka.RowAdd)
                    {
                        num -= m_SpdInfo.DanSuu;
                    }

                    var danSuu = m_SpdInfo.DanSuu;
                    for (var i = 0; i <= num - m_SpdInfo.DanSuu + 1; i += danSuu)
                    {
                        var sheetView = spd1_Main;
                        var cellValue_Boolean = SpdComm.GetCellValue_Boolean(ref sheetView, i + m_SpdInfo.Fld[0].Dan, m_SpdInfo.Fld[0].Retu);
                        spd1_Main = sheetView;
                        sheetView = spd1_Main;
                        var cellValue_ = SpdComm.GetCellValue_String(ref sheetView, i + m_SpdInfo.Fld[37].Dan, m_SpdInfo.Fld[37].Retu);
                        spd1_Main = sheetView;
                        sheetView = spd1_Main;
                        var cellValue_Integer = SpdComm.GetCellValue_Integer(ref sheetView, i + m_SpdInfo.Fld[38].Dan, m_SpdInfo.Fld[38].Retu);
                        spd1_Main = sheetView;
                        if (cellValue_Integer != 101)
                        {
                            continue;
                        }

                        sheetView = spd1_Main;
                        var row = i + m_SpdInfo.Fld[11].Dan;
                        var retu = m_SpdInfo.Fld[11].Retu;
                        var text2 = PI_EndYmd.Trim();
                        SpdComm.SetCellValue_Date(ref sheetView, row, retu, text2, ref IsChanged);
                        spd1_Main = sheetView;
                        if (!IsChanged)
                        {
                            continue;
                        }

                        if (!cellValue_Boolean)
                        {
                            num2++;
                        }

                        SpdInput_On_MeiEndYmd(i);
                    }
                }
                catch (Exception ex)
                {
                    ProjectData.SetProjectError(ex);
                    var ex2 = ex;
                    var frame = new StackTrace().GetFrame(0);
                    text = ex2.Message + "\r\n\r\n" + frame.GetMethod().ReflectedType.ToString() + "\r\n" + frame.GetMethod().Name;
                    ProjectData.ClearProjectError();
                }

                if (Operators.CompareString(text, "", false) != 0)
                {
                    MessageBox.Show(text, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }

                return num2;
            }
        }
    }
}
