/*
 * Describes the layout of the form's main grid and adjusts it to system settings. SetSpdInfo fills
 * m_SpdInfo with one entry per fldId value, giving each field a column (Retu), a row within its
 * two-row record (Dan), a cell style, a value for new rows and flags. It then packs the hidden
 * fields two per column to the right of the visible ones and derives the column counts.
 * DispSetting_By_DenpyoKinou reads those positions to rewrite column-header cells, so it depends
 * on SetSpdInfo having run first, and SetShortcutsAll registers the form's shortcuts with an empty
 * default list. Each returns 0 on success and -255 on failure, with the reason in PO_ErrMsg.
 */
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Linq;
using System.Windows.Forms;

namespace MiteRio
{
    public partial class FRM_D31_001 : MiteRio.FRM_COM01_001
    {

        /// <summary>
        /// The Fld array is indexed by fldId value. The enum must therefore list the visible fields
        /// from chkDelete through numYoyakuNo first and the hidden fields from numKikakuNo through
        /// numZaikoKanri after them. Every integer in each range needs a matching case here, or
        /// setup ends with -255.
        /// </summary>
        private int SetSpdInfo(ref string PO_ErrMsg)
        {

            // Stays -255 unless the end of the try block is reached, so both the early returns and
            // a caught exception report failure.
            int FUNCTION_RETURN = -255;

            try
            {
                // Cleared first so a caller sees an empty message on success.
                PO_ErrMsg = "";

                // Every record occupies two grid rows; each field's Dan picks row 0 or 1 of the
                // record and its Retu picks the column.
                m_SpdInfo.DanSuu = 2;
                // Both counts start at zero and only grow as fields are placed, ending as the
                // number of columns the layout needs.
                m_SpdInfo.ColCnt_Dsp = 0;
                m_SpdInfo.ColCnt_All = 0;
                // Counts every fldId value up to numYoyakuNo, which equals the number of visible
                // fields only when chkDelete has value 0.
                m_SpdInfo.FldCnt_Dsp = ((int)fldId.numYoyakuNo) + 1;
                m_SpdInfo.FldCnt_All = ((int)fldId.numZaikoKanri) + 1;
                // The upper bound FldCnt_All - 1 + 1 is FldCnt_All, giving one slot per fldId
                // value through numZaikoKanri.
                m_SpdInfo.Fld = new MiteRio.SpdComm2.gtypSpdFldInfo[m_SpdInfo.FldCnt_All - 1 + 1];
                // Grid cells with no field assigned get the plain text style and an empty value.
                m_SpdInfo.BlankCellStyleNm = C_STYLENAME_TEXT;
                m_SpdInfo.BlankCellValue = "";

                // Visible fields. Members that a case does not assign, such as ColSpan for every
                // field but txtShiireName, keep whatever Initialize sets.
                for (var j = (int)fldId.chkDelete; j <= (int)fldId.numYoyakuNo; j++)
                {
                    m_SpdInfo.Fld[j].Initialize();
                    // Nm stores the enum member's name as text, so renaming a fldId member changes
                    // this value.
                    m_SpdInfo.Fld[j].Nm = ((fldId)j).ToString();
                    // Defaults for the visible fields; the cases below override them where a field
                    // is hidden, skipped or editable on a new row.
                    m_SpdInfo.Fld[j].IsDisp = true;
                    m_SpdInfo.Fld[j].IsSkip = false;
                    m_SpdInfo.Fld[j].CanEditAsNewRow = false;
                    switch (j)
                    {
                        // The delete check box sits in column 0 and spans both rows of the record
                        // through RowSpan 2, so no other field uses column 0.
                        case (int)fldId.chkDelete:
                            m_SpdInfo.Fld[j].Retu = 0;
                            m_SpdInfo.Fld[j].Dan = 0;
                            m_SpdInfo.Fld[j].RowSpan = 2;
                            m_SpdInfo.Fld[j].IsSkip = true;
                            m_SpdInfo.Fld[j].CellStyleNm = C_STYLENAME_CHK;
                            m_SpdInfo.Fld[j].ValueAsNewRow = false;
                            break;
                        // Row number and kind are stacked in column 1, Dan 0 above Dan 1; most
                        // later columns follow the same pairing.
                        case (int)fldId.numGyouNo:
                            m_SpdInfo.Fld[j].Retu = 1;
                            m_SpdInfo.Fld[j].Dan = 0;
                            m_SpdInfo.Fld[j].CellStyleNm = C_STYLENAME_TEXT_RIGHT;
                            m_SpdInfo.Fld[j].ValueAsNewRow = "";
                            break;
                        case (int)fldId.numKbn:
                            m_SpdInfo.Fld[j].Retu = 1;
                            m_SpdInfo.Fld[j].Dan = 1;
                            m_SpdInfo.Fld[j].CellStyleNm = C_STYLENAME_INTEGER_HIDE_ZERO;
                            m_SpdInfo.Fld[j].ValueAsNewRow = 0;
                            break;
                        // Only txtJuchuMeisaiNo, txtShiireCode, txtBiko, txtMemo and
                        // chkShiireRowLock set CanEditAsNewRow in this loop.
                        case (int)fldId.txtJuchuMeisaiNo:
                            m_SpdInfo.Fld[j].Retu = 2;
                            m_SpdInfo.Fld[j].Dan = 0;
                            m_SpdInfo.Fld[j].CellStyleNm = C_STYLENAME_TEXT;
                            m_SpdInfo.Fld[j].ValueAsNewRow = "";
                            m_SpdInfo.Fld[j].CanEditAsNewRow = true;
                            break;
                        case (int)fldId.txtShiireCode:
                            m_SpdInfo.Fld[j].Retu = 3;
                            m_SpdInfo.Fld[j].Dan = 0;
                            m_SpdInfo.Fld[j].CellStyleNm = C_STYLENAME_TEXT;
                            m_SpdInfo.Fld[j].ValueAsNewRow = "";
                            m_SpdInfo.Fld[j].CanEditAsNewRow = true;
                            break;
                        // ColSpan 2 stretches this field over columns 3 and 4 of the lower row,
                        // which is why column 4 holds only txtKikaku in its upper row.
                        case (int)fldId.txtShiireName:
                            m_SpdInfo.Fld[j].Retu = 3;
                            m_SpdInfo.Fld[j].Dan = 1;
                            m_SpdInfo.Fld[j].ColSpan = 2;
                            m_SpdInfo.Fld[j].CellStyleNm = C_STYLENAME_TEXT;
                            m_SpdInfo.Fld[j].ValueAsNewRow = "";
                            break;
                        // The header text of this column is replaced at run time by
                        // DispSetting_By_DenpyoKinou.
                        case (int)fldId.txtKikaku:
                            m_SpdInfo.Fld[j].Retu = 4;
                            m_SpdInfo.Fld[j].Dan = 0;
                            m_SpdInfo.Fld[j].CellStyleNm = C_STYLENAME_TEXT;
                            m_SpdInfo.Fld[j].ValueAsNewRow = "";
                            break;
                        // DispSetting_By_DenpyoKinou can later mark this column not valid, hidden
                        // and skipped.
                        case (int)fldId.txtSouko:
                            m_SpdInfo.Fld[j].Retu = 5;
                            m_SpdInfo.Fld[j].Dan = 0;
                            m_SpdInfo.Fld[j].CellStyleNm = C_STYLENAME_TEXT;
                            m_SpdInfo.Fld[j].ValueAsNewRow = "";
                            break;
                        case (int)fldId.txtIro:
                            m_SpdInfo.Fld[j].Retu = 6;
                            m_SpdInfo.Fld[j].Dan = 0;
                            m_SpdInfo.Fld[j].CellStyleNm = C_STYLENAME_TEXT;
                            m_SpdInfo.Fld[j].ValueAsNewRow = "";
                            break;
                        // numSuu shares column 5 with txtSouko above it, and txtBikou below shares
                        // column 6 with txtIro.
                        case (int)fldId.numSuu:
                            m_SpdInfo.Fld[j].Retu = 5;
                            m_SpdInfo.Fld[j].Dan = 1;
                            m_SpdInfo.Fld[j].CellStyleNm = C_STYLENAME_SUR;
                            m_SpdInfo.Fld[j].ValueAsNewRow = 0M;
                            break;
                        case (int)fldId.txtBikou:
                            m_SpdInfo.Fld[j].Retu = 6;
                            m_SpdInfo.Fld[j].Dan = 1;
                            m_SpdInfo.Fld[j].CellStyleNm = C_STYLENAME_TEXT;
                            m_SpdInfo.Fld[j].ValueAsNewRow = "";
                            break;
                        // Both txtNyukaYoteiDate and txtNyukaYoteiTime keep column 7 and still
                        // count toward the width, but they are marked not valid, hidden and
                        // skipped.
                        case (int)fldId.txtNyukaYoteiDate:
                            m_SpdInfo.Fld[j].Retu = 7;
                            m_SpdInfo.Fld[j].Dan = 0;
                            m_SpdInfo.Fld[j].CellStyleNm = C_STYLENAME_YMD;
                            m_SpdInfo.Fld[j].ValueAsNewRow = "";
                            m_SpdInfo.Fld[j].IsYuko = false;
                            m_SpdInfo.Fld[j].IsDisp = false;
                            m_SpdInfo.Fld[j].IsSkip = true;
                            break;
                        case (int)fldId.txtNyukaYoteiTime:
                            m_SpdInfo.Fld[j].Retu = 7;
                            m_SpdInfo.Fld[j].Dan = 1;
                            m_SpdInfo.Fld[j].CellStyleNm = C_STYLENAME_TEXT_MID;
                            m_SpdInfo.Fld[j].ValueAsNewRow = "";
                            m_SpdInfo.Fld[j].IsYuko = false;
                            m_SpdInfo.Fld[j].IsDisp = false;
                            m_SpdInfo.Fld[j].IsSkip = true;
                            break;
                        // txtTanka and txtKin use only the lower row of columns 8 and 9; nothing
                        // in this loop is placed in their upper rows.
                        case (int)fldId.txtTanka:
                            m_SpdInfo.Fld[j].Retu = 8;
                            m_SpdInfo.Fld[j].Dan = 1;
                            m_SpdInfo.Fld[j].CellStyleNm = C_STYLENAME_TANKA;
                            m_SpdInfo.Fld[j].ValueAsNewRow = 0M;
                            break;
                        case (int)fldId.txtKin:
                            m_SpdInfo.Fld[j].Retu = 9;
                            m_SpdInfo.Fld[j].Dan = 1;
                            m_SpdInfo.Fld[j].CellStyleNm = C_STYLENAME_KIN;
                            m_SpdInfo.Fld[j].ValueAsNewRow = 0M;
                            break;
                        case (int)fldId.txtBiko:
                            m_SpdInfo.Fld[j].Retu = 10;
                            m_SpdInfo.Fld[j].Dan = 0;
                            m_SpdInfo.Fld[j].CellStyleNm = C_STYLENAME_TEXT;
                            m_SpdInfo.Fld[j].ValueAsNewRow = "";
                            m_SpdInfo.Fld[j].CanEditAsNewRow = true;
                            break;
                        case (int)fldId.txtMemo:
                            m_SpdInfo.Fld[j].Retu = 10;
                            m_SpdInfo.Fld[j].Dan = 1;
                            m_SpdInfo.Fld[j].CellStyleNm = C_STYLENAME_TEXT;
                            m_SpdInfo.Fld[j].ValueAsNewRow = "";
                            m_SpdInfo.Fld[j].CanEditAsNewRow = true;
                            break;
                        // numJuchuNo uses a right-aligned text style with an empty new-row value,
                        // while numJuchuMeisaiNo below holds an integer defaulting to 0.
                        case (int)fldId.numJuchuNo:
                            m_SpdInfo.Fld[j].Retu = 11;
                            m_SpdInfo.Fld[j].Dan = 0;
                            m_SpdInfo.Fld[j].CellStyleNm = C_STYLENAME_TEXT_RIGHT;
                            m_SpdInfo.Fld[j].ValueAsNewRow = "";
                            break;
                        case (int)fldId.numJuchuMeisaiNo:
                            m_SpdInfo.Fld[j].Retu = 11;
                            m_SpdInfo.Fld[j].Dan = 1;
                            m_SpdInfo.Fld[j].CellStyleNm = C_STYLENAME_INTEGER_HIDE_ZERO;
                            m_SpdInfo.Fld[j].ValueAsNewRow = 0;
                            break;
                        case (int)fldId.chkShiireRowLock:
                            m_SpdInfo.Fld[j].Retu = 12;
                            m_SpdInfo.Fld[j].Dan = 0;
                            m_SpdInfo.Fld[j].CellStyleNm = C_STYLENAME_CHK;
                            m_SpdInfo.Fld[j].ValueAsNewRow = false;
                            m_SpdInfo.Fld[j].CanEditAsNewRow = true;
                            break;
                        case (int)fldId.txtShiireLockTantoshaCode:
                            m_SpdInfo.Fld[j].Retu = 12;
                            m_SpdInfo.Fld[j].Dan = 1;
                            m_SpdInfo.Fld[j].CellStyleNm = C_STYLENAME_TEXT;
                            m_SpdInfo.Fld[j].ValueAsNewRow = "";
                            break;
                        // Column 13 is the last visible column, and both of its fields are
                        // skipped.
                        case (int)fldId.txtShiireNyuryokuDate:
                            m_SpdInfo.Fld[j].Retu = 13;
                            m_SpdInfo.Fld[j].Dan = 0;
                            m_SpdInfo.Fld[j].IsSkip = true;
                            m_SpdInfo.Fld[j].CellStyleNm = C_STYLENAME_YMD;
                            m_SpdInfo.Fld[j].ValueAsNewRow = "";
                            break;
                        case (int)fldId.numYoyakuNo:
                            m_SpdInfo.Fld[j].Retu = 13;
                            m_SpdInfo.Fld[j].Dan = 1;
                            m_SpdInfo.Fld[j].IsSkip = true;
                            m_SpdInfo.Fld[j].CellStyleNm = C_STYLENAME_SUR;
                            m_SpdInfo.Fld[j].ValueAsNewRow = 0M;
                            break;
                        // Reached by a fldId value in range that has no case. The message says the
                        // fldId enum and this setup logic no longer agree, and -255 is returned.
                        default:
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" + "\r\n" + "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。";
                            return FUNCTION_RETURN;
                    }

                    // Width is the furthest right edge, Retu plus ColSpan; txtShiireName at Retu 3
                    // with ColSpan 2 needs at least 5 columns. Both counts move together here, so
                    // they are equal when the visible pass ends.
                    if (m_SpdInfo.Fld[j].Retu + m_SpdInfo.Fld[j].ColSpan > m_SpdInfo.ColCnt_Dsp)
                    {
                        m_SpdInfo.ColCnt_Dsp = m_SpdInfo.Fld[j].Retu + m_SpdInfo.Fld[j].ColSpan;
                        m_SpdInfo.ColCnt_All = m_SpdInfo.Fld[j].Retu + m_SpdInfo.Fld[j].ColSpan;
                    }
                }

                //非表示列の定義---------------------------------------
                {
                    int LR__Retu = 0;
                    int LR__Dan = 0;

                    // Hidden fields start in the first column after the visible ones. Dan begins
                    // at -1 so the first increment places the first hidden field at Dan 0.
                    LR__Retu = m_SpdInfo.ColCnt_Dsp;
                    LR__Dan = -1;

                    for (var j = (int)fldId.numKikakuNo; j <= (int)fldId.numZaikoKanri; j++)
                    {
                        // Dan cycles 0, 1, 0, 1 and moves one column right each time it wraps. If
                        // ColCnt_Dsp were 14, numKikakuNo would land at column 14 row 0,
                        // numSoukoNo at 14 row 1 and numEditMode at 15 row 0.
                        LR__Dan += 1;
                        if (LR__Dan > 1)
                        {
                            LR__Dan = 0;
                            LR__Retu += 1;
                        }

                        // A ref local, so every assignment below lands in the array element
                        // itself.
                        ref var withBlock = ref m_SpdInfo.Fld[j];
                        withBlock.Initialize();
                        withBlock.Nm = ((fldId)j).ToString();
                        withBlock.Retu = LR__Retu;
                        withBlock.Dan = LR__Dan;
                        // Every hidden field is not displayed, is skipped and is not editable on a
                        // new row; the cases below only choose its style and new-row value.
                        withBlock.IsDisp = false;
                        withBlock.IsSkip = true;
                        withBlock.CanEditAsNewRow = false;
                        switch (j)
                        {
                            case (int)fldId.numKikakuNo:
                                withBlock.CellStyleNm = C_STYLENAME_INTEGER;
                                withBlock.ValueAsNewRow = 0;
                                break;
                            case (int)fldId.numSoukoNo:
                                withBlock.CellStyleNm = C_STYLENAME_INTEGER;
                                withBlock.ValueAsNewRow = 0;
                                break;
                            case (int)fldId.numEditMode:
                                withBlock.CellStyleNm = C_STYLENAME_INTEGER;
                                // numEditMode is the only hidden field whose new-row value is -1;
                                // the rest use 0, 0M, an empty string or an FKDef enum value.
                                withBlock.ValueAsNewRow = -1;
                                break;
                            case (int)fldId.chkShiireEditMode:
                                withBlock.CellStyleNm = C_STYLENAME_INTEGER;
                                withBlock.ValueAsNewRow = 0;
                                break;
                            case (int)fldId.chkShiireLockOld:
                                withBlock.CellStyleNm = C_STYLENAME_INTEGER;
                                withBlock.ValueAsNewRow = 0;
                                break;
                            case (int)fldId.chkShiireLock:
                                withBlock.CellStyleNm = C_STYLENAME_INTEGER;
                                withBlock.ValueAsNewRow = 0;
                                break;
                            case (int)fldId.numKakuteiKbn:
                                withBlock.CellStyleNm = C_STYLENAME_INTEGER;
                                withBlock.ValueAsNewRow = 0;
                                break;
                            case (int)fldId.numKakuteiJikan:
                                withBlock.CellStyleNm = C_STYLENAME_INTEGER;
                                withBlock.ValueAsNewRow = 0;
                                break;
                            case (int)fldId.txtKakuteiDate:
                                withBlock.CellStyleNm = C_STYLENAME_TEXT;
                                withBlock.ValueAsNewRow = "";
                                break;
                            case (int)fldId.txtSoukoCode:
                                withBlock.CellStyleNm = C_STYLENAME_TEXT;
                                withBlock.ValueAsNewRow = "";
                                break;
                            case (int)fldId.txtKakuteiTantoshaCode:
                                withBlock.CellStyleNm = C_STYLENAME_TEXT;
                                withBlock.ValueAsNewRow = "";
                                break;
                            case (int)fldId.numRow:
                                withBlock.CellStyleNm = C_STYLENAME_INTEGER;
                                withBlock.ValueAsNewRow = 0;
                                break;
                            case (int)fldId.numHontaiKin:
                                withBlock.CellStyleNm = C_STYLENAME_KIN;
                                withBlock.ValueAsNewRow = 0M;
                                break;
                            case (int)fldId.numShohizeiKin:
                                withBlock.CellStyleNm = C_STYLENAME_KIN;
                                withBlock.ValueAsNewRow = 0M;
                                break;
                            case (int)fldId.txtShohinCode:
                                withBlock.CellStyleNm = C_STYLENAME_TEXT;
                                withBlock.ValueAsNewRow = "";
                                break;
                            case (int)fldId.numHinSyuBnr:
                                withBlock.CellStyleNm = C_STYLENAME_INTEGER;
                                // The new-row value here is an FKDef enum member, so it is stored
                                // boxed as that enum type rather than as int.
                                withBlock.ValueAsNewRow = FKDef.genmHinSyuBnr.Hanbai;
                                break;
                            case (int)fldId.numNyuukaFl:
                                withBlock.CellStyleNm = C_STYLENAME_INTEGER;
                                withBlock.ValueAsNewRow = FKDef.genmNyuukaFl.Mi;
                                break;
                            case (int)fldId.numBisuu:
                                withBlock.CellStyleNm = C_STYLENAME_INTEGER;
                                withBlock.ValueAsNewRow = 0;
                                break;
                            case (int)fldId.numSuuOld:
                                withBlock.CellStyleNm = C_STYLENAME_SUR;
                                withBlock.ValueAsNewRow = 0M;
                                break;
                            case (int)fldId.numShiireKin:
                                withBlock.CellStyleNm = C_STYLENAME_KIN;
                                withBlock.ValueAsNewRow = 0M;
                                break;
                            case (int)fldId.numJuchuSuu:
                                withBlock.CellStyleNm = C_STYLENAME_SUR;
                                withBlock.ValueAsNewRow = 0M;
                                break;
                            case (int)fldId.numHontaiGenka:
                                withBlock.CellStyleNm = C_STYLENAME_KIN;
                                withBlock.ValueAsNewRow = 0M;
                                break;
                            case (int)fldId.txtHacchuDate:
                                withBlock.CellStyleNm = C_STYLENAME_YMD;
                                withBlock.ValueAsNewRow = "";
                                break;
                            case (int)fldId.txtHacchuNo:
                                withBlock.CellStyleNm = C_STYLENAME_TEXT;
                                withBlock.ValueAsNewRow = "";
                                break;
                            case (int)fldId.numHacchuMeisaiNo:
                                withBlock.CellStyleNm = C_STYLENAME_INTEGER;
                                withBlock.ValueAsNewRow = 0;
                                break;
                            case (int)fldId.numIrisu:
                                withBlock.CellStyleNm = C_STYLENAME_JUR;
                                withBlock.ValueAsNewRow = 0M;
                                break;
                            case (int)fldId.numShiireTanka:
                                withBlock.CellStyleNm = C_STYLENAME_TANKA;
                                withBlock.ValueAsNewRow = 0M;
                                break;
                            case (int)fldId.numGenkaTanka:
                                withBlock.CellStyleNm = C_STYLENAME_TANKA;
                                withBlock.ValueAsNewRow = 0M;
                                break;
                            case (int)fldId.numZaikoKanri:
                                withBlock.CellStyleNm = C_STYLENAME_INTEGER;
                                withBlock.ValueAsNewRow = FKDef.genmZaikoYouhi.NotNeed;
                                break;
                            // Same guard as the visible pass, for a hidden-range value without a
                            // case.
                            default:
                                PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" + "\r\n" + "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。";
                                return FUNCTION_RETURN;
                        }

                        // Hidden fields take one column slot each with no ColSpan, so ColCnt_All
                        // ends one past the last hidden column while ColCnt_Dsp stays at the
                        // visible width.
                        if (withBlock.Retu + 1 > m_SpdInfo.ColCnt_All)
                        {
                            m_SpdInfo.ColCnt_All = withBlock.Retu + 1;
                        }
                    }
                }
                //-----------------------------------------------------


                FUNCTION_RETURN = 0;    //処理終了
            }
            catch (Exception ex)
            {
                // Frame 0 of a StackTrace created here is this method, so the message ends with
                // this class and method name. ClearProjectError resets the Visual Basic error
                // state, and the result stays -255.
                System.Diagnostics.StackFrame iStackFrame = default(System.Diagnostics.StackFrame);
                iStackFrame = new System.Diagnostics.StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + iStackFrame.GetMethod().ReflectedType.ToString() + "\r\n" + iStackFrame.GetMethod().Name;
                ProjectData.ClearProjectError();
            }

            return FUNCTION_RETURN;
        }

        /// <summary>
        /// Registers this form's shortcuts on GcShortcut1 through CtlDef.SetShortcuts, passing the
        /// default-key array and false. Returns 0, or -255 with PO_ErrMsg set.
        /// </summary>
        private int SetShortcutsAll(ref string PO_ErrMsg)
        {

            int FUNCTION_RETURN = -255;
            // Holds default shortcut names; nothing is added, so SetShortcuts receives a
            // zero-length array.
            var LC_ShortcutsDefault = new System.Collections.Generic.List<string>();

            try
            {
                PO_ErrMsg = "";

                LC_ShortcutsDefault.Clear();

                // this cannot be passed by ref, so the form is placed in a local that SetShortcuts
                // can take by reference.
                System.Windows.Forms.Form LC_Form = this;
                CtlDef.SetShortcuts(ref LC_Form, ref GcShortcut1, LC_ShortcutsDefault.ToArray(), false);

                FUNCTION_RETURN = 0;    //処理終了
            }
            catch (Exception ex)
            {
                System.Diagnostics.StackFrame iStackFrame = default(System.Diagnostics.StackFrame);
                iStackFrame = new System.Diagnostics.StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + iStackFrame.GetMethod().ReflectedType.ToString() + "\r\n" + iStackFrame.GetMethod().Name;
                ProjectData.ClearProjectError();
            }
            return FUNCTION_RETURN;
        }

        /// <summary>
        /// Uses field positions from m_SpdInfo, so SetSpdInfo must have filled them first. The
        /// grid's column header needs as many rows as the Dan values used. Returns 0, or -255 with
        /// PO_ErrMsg set.
        /// </summary>
        private int DispSetting_By_DenpyoKinou(ref string PO_ErrMsg)
        {
            int FUNCTION_RETURN = -255;

            try
            {
                PO_ErrMsg = "";

                {
                    ref var withBlock = ref m_SpdInfo.Fld[(int)fldId.txtKikaku];
                    // The header cell at the field's Dan row and Retu column takes its title from
                    // FK01.gstrKIKAKU_TITLE instead of a fixed caption.
                    spd1_Main.ColumnHeader.Cells[withBlock.Dan, withBlock.Retu].Value = FK01.gstrKIKAKU_TITLE;
                }

                // Any setting other than Ari turns the warehouse field off.
                if (FK01.gunyUSE_SOUKO != FKDef.genmKyokaKbn.Ari)
                {
                    {
                        ref var withBlock1 = ref m_SpdInfo.Fld[(int)fldId.txtSouko];
                        // The warehouse column is marked not valid, hidden and skipped, and its
                        // header text is cleared.
                        withBlock1.IsYuko = false;
                        withBlock1.IsDisp = false;
                        withBlock1.IsSkip = true;
                        spd1_Main.ColumnHeader.Cells[withBlock1.Dan, withBlock1.Retu].Value = "";
                    }

                    // The hidden txtSoukoCode field is invalidated too; its display and skip flags
                    // stay as SetSpdInfo set them.
                    m_SpdInfo.Fld[(int)fldId.txtSoukoCode].IsYuko = false;
                }
                FUNCTION_RETURN = 0;    //処理終了
            }
            catch (Exception ex)
            {
                System.Diagnostics.StackFrame iStackFrame = default(System.Diagnostics.StackFrame);
                iStackFrame = new System.Diagnostics.StackTrace().GetFrame(0);
                PO_ErrMsg = ex.Message + "\r\n\r\n" + iStackFrame.GetMethod().ReflectedType.ToString() + "\r\n" + iStackFrame.GetMethod().Name;
                ProjectData.ClearProjectError();
            }

            return FUNCTION_RETURN;
        }

    }
}
