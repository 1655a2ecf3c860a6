' Builds the grand-total row of a sales report written through XlsxReport1, along with the
' settings and margin-rate calculation that row depends on. ReadIni loads option flags from the
' program's INI file into m_Joken and sets the preview checkbox. Tyohyo_Syu reads m_Joken.Tyohyo,
' chkKikanSiyo and KaiSheet to choose the template sheet name, its column count and its rows per
' page, and returns a sheet flag. Tyohyo_Total uses that flag to decide which template cells to
' fill at row cy from the totals in m_Kei(0). It computes margin rates with CalcArariRitu and then
' calls PrintKeisen. Each worker signals failure with -255 and shows any exception text in a
' message box.
Imports MiteRio.MDL_LU43_Main
Imports MiteRio.MDL_LU43_001
Imports MiteRio.Com_Module
Imports MiteRio.Com01
Imports MiteRio.Com02
Imports MiteRio.Com05
Imports MiteRio.Com06
Imports MiteRio.Com07
Imports AdvanceSoftware.VBReport
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors.Design

Partial Public Class FRM_LU43_001
    Inherits MiteRio.FRM_COM01_001

#Region "帳票関連"
    '=======================================================================
    '　機能：終了処理（帳票）
    '  引数：(I)  cy  行カウンタ
    '        (I)  PI_SheetFlg   シート区分
    '  戻値：(O)  0   終了
    '           -255  エラー
    '  備考：
    '=======================================================================
    Private Function Tyohyo_Total(ByRef cy As Integer,
                                  ByRef PI_SheetFlg As Integer) As Integer
        ' Stays -255 unless every step succeeds; both the exception path and the PrintKeisen
        ' failure path return this value.
        Tyohyo_Total = -255
        ' Only the Catch block fills this, and the Finally block shows a dialog only when it is
        ' non-empty, so a PrintKeisen failure returns -255 without any message.
        Dim strErr As String = ""
        ' Hold the margin rates of the _1 and _2 column sets as strings, so the 粗利率 cells get the
        ' already-rounded text rather than a raw number.
        Dim M_ArariRitu As String = ""
        Dim M_ArariRitu2 As String = ""      '粗利率2

        Try
            With XlsxReport1

                ' The flag is the one Tyohyo_Syu returned for the chosen template sheet, so each
                ' case writes only placeholder names that belong to that layout. Every cell is
                ' addressed by its template name at column 0 and row cy. cy is read but never
                ' advanced here, so the caller positions the row.
                Select Case PI_SheetFlg
                    ' Layout for the Seqsk, Tanto and Toksk reports: separate 返品額, 値引額 and 経費額
                    ' columns, with the label in KEY名称1.
                    Case E_SheetFlg.SE_Seq_Tok
                        ' The thousands-separated integer format is applied to every amount cell
                        ' before any value is written; the 粗利率 cells get no format here.
                        .Cell("**返品額1", 0, cy).Attr.Format = "#,##0"
                        .Cell("**経費額1", 0, cy).Attr.Format = "#,##0"
                        .Cell("**総売上額1", 0, cy).Attr.Format = "#,##0"
                        .Cell("**値引額1", 0, cy).Attr.Format = "#,##0"
                        .Cell("**純売上額1", 0, cy).Attr.Format = "#,##0"
                        .Cell("**粗利額1", 0, cy).Attr.Format = "#,##0"

                        .Cell("**返品額2", 0, cy).Attr.Format = "#,##0"
                        .Cell("**経費額2", 0, cy).Attr.Format = "#,##0"
                        .Cell("**総売上額2", 0, cy).Attr.Format = "#,##0"
                        .Cell("**値引額2", 0, cy).Attr.Format = "#,##0"
                        .Cell("**純売上額2", 0, cy).Attr.Format = "#,##0"
                        .Cell("**粗利額2", 0, cy).Attr.Format = "#,##0"

                        ' Both the _1 and _2 column sets are read from the single accumulator
                        ' m_Kei(0) as is; nothing here sums, checks or resets it.
                        .Cell("**KEY名称1", 0, cy).Value = " ＊  総合計  ＊"
                        .Cell("**総売上額1", 0, cy).Value = m_Kei(0).KeiUriage_1
                        .Cell("**返品額1", 0, cy).Value = m_Kei(0).KeiHenhin_1
                        .Cell("**値引額1", 0, cy).Value = m_Kei(0).KeiNebiki_1
                        .Cell("**経費額1", 0, cy).Value = m_Kei(0).KeiKeihi_1
                        .Cell("**純売上額1", 0, cy).Value = m_Kei(0).KeiJunuri_1
                        ' Example: KeiJunuri_1 = 1000 and KeiGenka_1 = 667 give a CalcArariRitu
                        ' result of 33.3, which is passed with 1 to ToEffectiveDigit_Zero before
                        ' being written.
                        M_ArariRitu = ToEffectiveDigit_Zero(CalcArariRitu(m_Kei(0).KeiJunuri_1, m_Kei(0).KeiGenka_1), 1)   '粗利率　小数1位未満切り捨て
                        .Cell("**粗利率1", 0, cy).Value = M_ArariRitu
                        .Cell("**粗利額1", 0, cy).Value = m_Kei(0).KeiArari_1

                        .Cell("**総売上額2", 0, cy).Value = m_Kei(0).KeiUriage_2
                        .Cell("**返品額2", 0, cy).Value = m_Kei(0).KeiHenhin_2
                        .Cell("**値引額2", 0, cy).Value = m_Kei(0).KeiNebiki_2
                        .Cell("**経費額2", 0, cy).Value = m_Kei(0).KeiKeihi_2
                        .Cell("**純売上額2", 0, cy).Value = m_Kei(0).KeiJunuri_2
                        M_ArariRitu2 = ToEffectiveDigit_Zero(CalcArariRitu(m_Kei(0).KeiJunuri_2, m_Kei(0).KeiGenka_2), 1)   '粗利率　小数1位未満切り捨て
                        .Cell("**粗利率2", 0, cy).Value = M_ArariRitu2
                        .Cell("**粗利額2", 0, cy).Value = m_Kei(0).KeiArari_2

                    ' Layout for the Hin and HinBnr reports: it adds three quantity columns and
                    ' folds 返品, 値引 and 経費 into one 返品値引額 column.
                    Case E_SheetFlg.SH_Hin

                        .Cell("**総売上数量1", 0, cy).Attr.Format = "#,##0" '20191029
                        .Cell("**返品数量1", 0, cy).Attr.Format = "#,##0"  '1104
                        .Cell("**純売上数量1", 0, cy).Attr.Format = "#,##0"  '1104
                        .Cell("**総売上額1", 0, cy).Attr.Format = "#,##0"
                        .Cell("**返品値引額1", 0, cy).Attr.Format = "#,##0"
                        .Cell("**純売上額1", 0, cy).Attr.Format = "#,##0"
                        .Cell("**粗利額1", 0, cy).Attr.Format = "#,##0"

                        .Cell("**総売上数量2", 0, cy).Attr.Format = "#,##0" '20191029
                        .Cell("**返品数量2", 0, cy).Attr.Format = "#,##0"  '1104
                        .Cell("**純売上数量2", 0, cy).Attr.Format = "#,##0"  '1104
                        .Cell("**総売上額2", 0, cy).Attr.Format = "#,##0"
                        .Cell("**返品値引額2", 0, cy).Attr.Format = "#,##0"
                        .Cell("**純売上額2", 0, cy).Attr.Format = "#,##0"
                        .Cell("**粗利額2", 0, cy).Attr.Format = "#,##0"

                        .Cell("**KEY名称1", 0, cy).Value = " ＊  総合計  ＊"
                        .Cell("**総売上数量1", 0, cy).Value = m_Kei(0).KeiUriagesu_1
                        .Cell("**返品数量1", 0, cy).Value = m_Kei(0).KeiHenhinsu_1
                        .Cell("**純売上数量1", 0, cy).Value = m_Kei(0).KeiJunurisu_1
                        .Cell("**総売上額1", 0, cy).Value = m_Kei(0).KeiUriage_1
                        ' Combined column for the _1 set: KeiNebiki_1 + KeiHenhin_1 + KeiKeihi_1.
                        ' For example, 500 + 200 + 100 writes 800.
                        .Cell("**返品値引額1", 0, cy).Value = (m_Kei(0).KeiNebiki_1 + m_Kei(0).KeiHenhin_1 + m_Kei(0).KeiKeihi_1)
                        .Cell("**純売上額1", 0, cy).Value = m_Kei(0).KeiJunuri_1
                        M_ArariRitu = ToEffectiveDigit_Zero(CalcArariRitu(m_Kei(0).KeiJunuri_1, m_Kei(0).KeiGenka_1), 1)   '粗利率　小数1位未満切り捨て
                        .Cell("**粗利率1", 0, cy).Value = M_ArariRitu
                        .Cell("**粗利額1", 0, cy).Value = m_Kei(0).KeiArari_1

                        .Cell("**総売上数量2", 0, cy).Value = m_Kei(0).KeiUriagesu_2
                        .Cell("**返品数量2", 0, cy).Value = m_Kei(0).KeiHenhinsu_2
                        .Cell("**純売上数量2", 0, cy).Value = m_Kei(0).KeiJunurisu_2
                        .Cell("**総売上額2", 0, cy).Value = m_Kei(0).KeiUriage_2
                        ' Same combination for the _2 set. The three parts are no longer visible
                        ' separately on this sheet.
                        .Cell("**返品値引額2", 0, cy).Value = (m_Kei(0).KeiNebiki_2 + m_Kei(0).KeiHenhin_2 + m_Kei(0).KeiKeihi_2)
                        .Cell("**純売上額2", 0, cy).Value = m_Kei(0).KeiJunuri_2
                        M_ArariRitu2 = ToEffectiveDigit_Zero(CalcArariRitu(m_Kei(0).KeiJunuri_2, m_Kei(0).KeiGenka_2), 1)   '粗利率　小数1位未満切り捨て
                        .Cell("**粗利率2", 0, cy).Value = M_ArariRitu2
                        .Cell("**粗利額2", 0, cy).Value = m_Kei(0).KeiArari_2

                    ' Uses the same amount cells as the SE_Seq_Tok case, but the label goes to
                    ' KEY名称2 instead of KEY名称1.
                    Case E_SheetFlg.SH_KaiAri, E_SheetFlg.SH_KaiNasi

                        .Cell("**返品額1", 0, cy).Attr.Format = "#,##0"
                        .Cell("**経費額1", 0, cy).Attr.Format = "#,##0"
                        .Cell("**総売上額1", 0, cy).Attr.Format = "#,##0"
                        .Cell("**値引額1", 0, cy).Attr.Format = "#,##0"
                        .Cell("**純売上額1", 0, cy).Attr.Format = "#,##0"
                        .Cell("**粗利額1", 0, cy).Attr.Format = "#,##0"
                        .Cell("**返品額2", 0, cy).Attr.Format = "#,##0"
                        .Cell("**経費額2", 0, cy).Attr.Format = "#,##0"
                        .Cell("**総売上額2", 0, cy).Attr.Format = "#,##0"
                        .Cell("**値引額2", 0, cy).Attr.Format = "#,##0"
                        .Cell("**純売上額2", 0, cy).Attr.Format = "#,##0"
                        .Cell("**粗利額2", 0, cy).Attr.Format = "#,##0"

                        .Cell("**KEY名称2", 0, cy).Value = " ＊  総合計  ＊"
                        .Cell("**総売上額1", 0, cy).Value = m_Kei(0).KeiUriage_1
                        .Cell("**返品額1", 0, cy).Value = m_Kei(0).KeiHenhin_1
                        .Cell("**値引額1", 0, cy).Value = m_Kei(0).KeiNebiki_1
                        .Cell("**経費額1", 0, cy).Value = m_Kei(0).KeiKeihi_1
                        .Cell("**純売上額1", 0, cy).Value = m_Kei(0).KeiJunuri_1
                        M_ArariRitu = ToEffectiveDigit_Zero(CalcArariRitu(m_Kei(0).KeiJunuri_1, m_Kei(0).KeiGenka_1), 1)  '粗利率　小数1位未満切り捨て
                        .Cell("**粗利率1", 0, cy).Value = M_ArariRitu
                        .Cell("**粗利額1", 0, cy).Value = m_Kei(0).KeiArari_1

                        .Cell("**総売上額2", 0, cy).Value = m_Kei(0).KeiUriage_2
                        .Cell("**返品額2", 0, cy).Value = m_Kei(0).KeiHenhin_2
                        .Cell("**値引額2", 0, cy).Value = m_Kei(0).KeiNebiki_2
                        .Cell("**経費額2", 0, cy).Value = m_Kei(0).KeiKeihi_2
                        .Cell("**純売上額2", 0, cy).Value = m_Kei(0).KeiJunuri_2
                        M_ArariRitu2 = ToEffectiveDigit_Zero(CalcArariRitu(m_Kei(0).KeiJunuri_2, m_Kei(0).KeiGenka_2), 1)   '粗利率　小数1位未満切り捨て
                        .Cell("**粗利率2", 0, cy).Value = M_ArariRitu2
                        .Cell("**粗利額2", 0, cy).Value = m_Kei(0).KeiArari_2

                    ' Quantity layout matching SH_Hin, again with the label in KEY名称2 instead of
                    ' KEY名称1.
                    Case E_SheetFlg.SH_KaiAri_S, E_SheetFlg.SH_KaiNasi_S

                        .Cell("**総売上数量1", 0, cy).Attr.Format = "#,##0"
                        .Cell("**返品数量1", 0, cy).Attr.Format = "#,##0"      '1104
                        .Cell("**純売上数量1", 0, cy).Attr.Format = "#,##0"      '1104
                        .Cell("**総売上額1", 0, cy).Attr.Format = "#,##0"
                        .Cell("**返品値引額1", 0, cy).Attr.Format = "#,##0"
                        .Cell("**純売上額1", 0, cy).Attr.Format = "#,##0"
                        .Cell("**粗利額1", 0, cy).Attr.Format = "#,##0"

                        .Cell("**総売上数量2", 0, cy).Attr.Format = "#,##0"
                        .Cell("**返品数量2", 0, cy).Attr.Format = "#,##0"      '1104
                        .Cell("**純売上数量2", 0, cy).Attr.Format = "#,##0"      '1104
                        .Cell("**総売上額2", 0, cy).Attr.Format = "#,##0"
                        .Cell("**返品値引額2", 0, cy).Attr.Format = "#,##0"
                        .Cell("**純売上額2", 0, cy).Attr.Format = "#,##0"
                        .Cell("**粗利額2", 0, cy).Attr.Format = "#,##0"

                        .Cell("**KEY名称2", 0, cy).Value = " ＊  総合計  ＊"
                        .Cell("**総売上数量1", 0, cy).Value = m_Kei(0).KeiUriagesu_1
                        .Cell("**返品数量1", 0, cy).Value = m_Kei(0).KeiHenhinsu_1
                        .Cell("**純売上数量1", 0, cy).Value = m_Kei(0).KeiJunurisu_1 '危険
                        .Cell("**総売上額1", 0, cy).Value = m_Kei(0).KeiUriage_1
                        ' Same 値引 + 返品 + 経費 sum as in the SH_Hin case, taken from the _1 totals.
                        .Cell("**返品値引額1", 0, cy).Value = (m_Kei(0).KeiNebiki_1 + m_Kei(0).KeiHenhin_1 + m_Kei(0).KeiKeihi_1)
                        .Cell("**純売上額1", 0, cy).Value = m_Kei(0).KeiJunuri_1
                        M_ArariRitu = ToEffectiveDigit_Zero(CalcArariRitu(m_Kei(0).KeiJunuri_1, m_Kei(0).KeiGenka_1), 1)   '粗利率　小数1位未満切り捨て
                        .Cell("**粗利率1", 0, cy).Value = M_ArariRitu
                        .Cell("**粗利額1", 0, cy).Value = m_Kei(0).KeiArari_1

                        .Cell("**総売上数量2", 0, cy).Value = m_Kei(0).KeiUriagesu_2
                        .Cell("**返品数量2", 0, cy).Value = m_Kei(0).KeiHenhinsu_2
                        .Cell("**純売上数量2", 0, cy).Value = m_Kei(0).KeiJunurisu_2 '危険
                        .Cell("**総売上額2", 0, cy).Value = m_Kei(0).KeiUriage_2
                        .Cell("**返品値引額2", 0, cy).Value = (m_Kei(0).KeiNebiki_2 + m_Kei(0).KeiHenhin_2 + m_Kei(0).KeiKeihi_2)
                        .Cell("**純売上額2", 0, cy).Value = m_Kei(0).KeiJunuri_2
                        M_ArariRitu2 = ToEffectiveDigit_Zero(CalcArariRitu(m_Kei(0).KeiJunuri_2, m_Kei(0).KeiGenka_2), 1)   '粗利率　小数1位未満切り捨て
                        .Cell("**粗利率2", 0, cy).Value = M_ArariRitu2
                        .Cell("**粗利額2", 0, cy).Value = m_Kei(0).KeiArari_2

                    ' An unrecognised flag writes no cells, yet PrintKeisen below still runs and
                    ' the function can still return C_NORMAL.
                    Case Else
                        '処理なし

                End Select

            End With

            ' PrintKeisen(True) runs only after all cells are filled. A negative result jumps past
            ' the success assignment, so the function returns -255 without showing a message.
            If PrintKeisen(True) < 0 Then
                GoTo Tyohyo_Total_Exit
            End If

            Tyohyo_Total = C_NORMAL

' This label is reached both by falling through on success and by the GoTo. Because it sits inside
' the Try, the Finally block runs on both paths.
Tyohyo_Total_Exit:
        Catch ex As Exception
            ' GetFrame(0) is the current method's frame, so the message names this class and
            ' Tyohyo_Total after the exception text.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErr = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "売上実績表",
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    '=======================================================================
    '　機能：Excel出力設計関数
    '  引数：
    '        (I)  PI_SheetFlg   シート区分
    '  戻値：(O)  0   終了
    '  備考： 20191023
    '=======================================================================
    Private Function Tyohyo_Syu(ByRef PI_SheetFlg As Integer) As Integer
        ' Acts as a lookup keyed on report kind, chkKikanSiyo and KaiSheet. It sets the shared
        ' m_Design_* fields that describe the template block and passes the matching sheet flag
        ' back through the ByRef PI_SheetFlg for Tyohyo_Total. Every path ends at Return C_NORMAL,
        ' so no error ever comes back from it.
        With m_Joken
            ' Every layout uses the same start row and a 2-row design block; only the sheet name,
            ' column count and rows per page change between branches.
            m_Design_StartRow = C_DSN_START
            m_Design_Rows = 2
            ' Or evaluates all three comparisons; a match on any one of them selects the
            ' SE_Seq_Tok family.
            If .Tyohyo = TyohyoKind.Seqsk Or .Tyohyo = TyohyoKind.Tanto Or .Tyohyo = TyohyoKind.Toksk Then
                ' With chkKikanSiyo on, the wider template is used (13 columns, 53 rows per page);
                ' with it off, the narrower one (9 columns, 75 rows per page). The same 13/53
                ' versus 9/75 split repeats for the Hin and KaiAri families.
                If .chkKikanSiyo = True Then
                    m_Design_ShtNm = C_XLS_SHEET_NM_1
                    m_Design_Cols = 13
                    m_Design_PageRow = 53
                Else
                    m_Design_ShtNm = C_XLS_SHEET_NM_1_OFF
                    m_Design_Cols = 9
                    m_Design_PageRow = 75
                End If
                PI_SheetFlg = E_SheetFlg.SE_Seq_Tok
            ElseIf .Tyohyo = TyohyoKind.Hin Or .Tyohyo = TyohyoKind.HinBnr Then     '1104
                If .chkKikanSiyo = True Then
                    m_Design_ShtNm = C_XLS_SHEET_NM_1_Hin
                    m_Design_Cols = 13
                    m_Design_PageRow = 53
                Else
                    m_Design_ShtNm = C_XLS_SHEET_NM_1_Hin_OFF
                    m_Design_Cols = 9
                    m_Design_PageRow = 75
                End If
                PI_SheetFlg = E_SheetFlg.SH_Hin                                      '1104
            ' TanSeq and TanToksk split further on KaiSheet, which ReadIni loads from the INI
            ' file.
            ElseIf .Tyohyo = TyohyoKind.TanSeq Or .Tyohyo = TyohyoKind.TanToksk Then
                If .KaiSheet = True Then
                    If .chkKikanSiyo = True Then
                        m_Design_ShtNm = C_XLS_SHEET_NM_2_KaiAri
                        m_Design_Cols = 13
                        m_Design_PageRow = 53
                    Else
                        m_Design_ShtNm = C_XLS_SHEET_NM_2_KaiAri_OFF
                        m_Design_Cols = 9
                        m_Design_PageRow = 75
                    End If
                    PI_SheetFlg = E_SheetFlg.SH_KaiAri
                Else
                    ' KaiNasi sheets have one more column than the matching KaiAri sheets and hold
                    ' more rows per page: 14/61 when on, 10/85 when off.
                    If .chkKikanSiyo = True Then
                        m_Design_ShtNm = C_XLS_SHEET_NM_2_KaiNasi
                        m_Design_Cols = 14
                        m_Design_PageRow = 61

                    Else
                        m_Design_ShtNm = C_XLS_SHEET_NM_2_KaiNasi_OFF
                        m_Design_Cols = 10
                        m_Design_PageRow = 85
                    End If
                    PI_SheetFlg = E_SheetFlg.SH_KaiNasi
                End If
            Else
                ' Any Tyohyo value not matched above ends up here, including values outside the
                ' listed kinds, and gets a quantity layout flagged SH_KaiAri_S or SH_KaiNasi_S.
                If .KaiSheet = True Then
                    If .chkKikanSiyo = True Then
                        m_Design_ShtNm = C_XLS_SHEET_NM_2_HinKaiAri               '1104
                        m_Design_Cols = 13
                        m_Design_PageRow = 53
                    Else
                        m_Design_ShtNm = C_XLS_SHEET_NM_2_HinKaiAri_OFF               '1104
                        m_Design_Cols = 9
                        m_Design_PageRow = 75
                    End If
                    PI_SheetFlg = E_SheetFlg.SH_KaiAri_S
                Else
                    ' Same 14/61 versus 10/85 split as the non-quantity KaiNasi branch.
                    If .chkKikanSiyo = True Then
                        m_Design_ShtNm = C_XLS_SHEET_NM_2_HinKaiNasi              '1104
                        m_Design_Cols = 14
                        m_Design_PageRow = 61
                    Else
                        m_Design_ShtNm = C_XLS_SHEET_NM_2_HinKaiNasi_OFF             '1104
                        m_Design_Cols = 10
                        m_Design_PageRow = 85
                    End If

                    PI_SheetFlg = E_SheetFlg.SH_KaiNasi_S
                End If
            End If
            Return C_NORMAL

        End With

    End Function
#End Region

#Region "荒利率計算"
    '--------------------------------------------------------------------------------
    '機能：粗利率を計算する
    '機能説明
    '　　（売上額 - 売上原価）/ 売上額
    '引数
    'PI_Kin   :(I) 売上額
    'PI_Genka :(I) 売上原価
    '戻り値
    ' 粗利率（％）　売上額がゼロの場合は0
    '--------------------------------------------------------------------------------
    Public Function CalcArariRitu(ByVal PI_Kin As Decimal, ByVal PI_Genka As Decimal) As Decimal

        '売上がゼロの場合計算しない
        If PI_Kin = 0 Then
            ' Zero sales would divide by zero, so 0 is returned immediately whatever the cost.
            ' Otherwise (sales - cost) / sales is rounded to 3 decimal places using the Down mode
            ' of COM07_RoundDecimal and multiplied by 100, giving a percentage with one decimal
            ' place. Sales 3000 and cost 2000 give 0.3333..., which becomes 0.333 and returns
            ' 33.3. Cost above sales gives a negative rate: sales 1000 and cost 1200 return -20.
            CalcArariRitu = 0
            Exit Function
        End If

        'マジックナンバー処理 20180824　コンパイラでチェック
        CalcArariRitu = CDec(COM07_RoundDecimal(((PI_Kin - PI_Genka) / PI_Kin), 3, Com07.Com07_RoundKbn.Down, False)) * 100

    End Function
#End Region


#Region "ＩＮＩファイル読込み関数"
    '=======================================================================
    '機能：ＩＮＩファイル読込み関数
    '引数：なし
    '戻値：0   :    正常
    '　　：-255 :    エラー
    '=======================================================================
    Private Function ReadIni() As Integer

        ' Reused for every key. A value left over from an earlier key cannot decide a later flag,
        ' because each test also requires that read to return C_NORMAL.
        Dim strErr As String = ""
        Dim strIniName As String = ""                           '20181011
        ' Stays -255 if an exception interrupts the reads; it becomes C_NORMAL only after all five
        ' settings are applied.
        Dim iRtn As Integer = -255

        ' Each setting is read from the section named after this form in the file at
        ' gstrMyPgIniFullPath. A flag is turned off only when the read succeeds and the value is
        ' exactly "0". A missing key, a failed read or any other text turns it on, so on is the
        ' default.
        Try

            '20181011
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "chkKikanSiyo", strIniName) = C_NORMAL And strIniName = "0" Then
                ' chkKikanSiyo later decides in Tyohyo_Syu between the wider and the narrower
                ' template sheet of each family.
                m_Joken.chkKikanSiyo = False
            Else
                m_Joken.chkKikanSiyo = True
            End If
            '20190827 END
            'レンタル計
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Rental", strIniName) = C_NORMAL And strIniName = "0" Then
                ' chkRental and Jogai_0 follow the same rule: they are off only for a successful
                ' read of "0".
                m_Joken.chkRental = False
            Else
                m_Joken.chkRental = True
            End If
            '20190827 END
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Jogai_0", strIniName) = C_NORMAL And strIniName = "0" Then
                m_Joken.Jogai_0 = False
            Else
                m_Joken.Jogai_0 = True
            End If

            ' KaiSheet decides in Tyohyo_Syu whether TanSeq, TanToksk and the remaining report
            ' kinds use a KaiAri or a KaiNasi sheet.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "KaiSheet", strIniName) = C_NORMAL And strIniName = "0" Then
                m_Joken.KaiSheet = False
            Else
                m_Joken.KaiSheet = True
            End If

            ' The preview setting is applied directly to the form's chkPreview checkbox instead of
            ' being stored in m_Joken.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "chkPreview", strIniName) = C_NORMAL And strIniName = "0" Then
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            iRtn = C_NORMAL

        Catch ex As Exception
            ' The frame of the current method supplies the class and method name added to the
            ' dialog text.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErr = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "売上実績表",
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' Returned after the Finally block. On error, -255 comes back only after the user closes
        ' the modal message box.
        Return iRtn

    End Function
#End Region


End Class
