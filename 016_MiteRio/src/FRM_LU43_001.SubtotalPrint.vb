' Writes one subtotal row of a sales report into the XlsxReport1 cell report, then rolls that
' subtotal into a running total. Tyohyo_Kei reads the current group's figures from m_Kei(1) and
' places them on the row held in m_xlsOutRowCount. The sheet flag chooses one of two column
' layouts. It then adds every field it handles into m_Kei(0) and clears m_Kei(1) for the next
' group. Last, it calls PrintKeisen and reports 0 only if both the cell writing and that call
' succeed, so m_Kei(1) must hold the group's figures before each call.
Imports AdvanceSoftware.VBReport

Partial Public Class FRM_LU43_001
    Inherits FRM_COM01_001

    '小計出力処理
    '----------------------------------------------------------------------
    ' 機能      : 小計の出力処理を行う
    ' 返り値    : 0:正常、-255:エラー
    '----------------------------------------------------------------------
    Private Function Tyohyo_Kei(ByRef PI_SheetFlg As Integer, ByRef PI_preSyuNm1 As String) As Integer
        ' Starts as the error code -255 and becomes 0 only after every step has succeeded, so an
        ' exception or a failing PrintKeisen both leave -255.
        Dim rtn As Integer = -255
        ' Filled only in the Catch block; the Finally block shows a message box when it is
        ' non-empty.
        Dim errMsg As String = ""
        Dim strArariRitu1 As String = ""
        Dim strArariRitu2 As String = ""

        Try

            Dim lngRow As Integer
            Dim xlbIns As CellReport

            ' The row is read but not advanced here, and neither argument is written to, even
            ' though both are passed ByRef.
            lngRow = m_xlsOutRowCount
            xlbIns = Me.XlsxReport1

            With xlbIns
                ' Sheet flags 2 and 4 use the amount-only layout, with separate return, expense
                ' and discount columns. Any other value uses the layout with quantity columns and
                ' one combined return/discount column.
                If PI_SheetFlg = 4 Or PI_SheetFlg = 2 Then
                    ' "#,##0" groups thousands and drops decimals, so 1234567 shows as 1,234,567.
                    ' Formats are set before values on the same cells.
                    .Cell("**返品額1", 0, lngRow).Attr.Format = "#,##0"
                    .Cell("**経費額1", 0, lngRow).Attr.Format = "#,##0"
                    .Cell("**総売上額1", 0, lngRow).Attr.Format = "#,##0"
                    .Cell("**値引額1", 0, lngRow).Attr.Format = "#,##0"
                    .Cell("**純売上額1", 0, lngRow).Attr.Format = "#,##0"
                    .Cell("**粗利額1", 0, lngRow).Attr.Format = "#,##0"
                    .Cell("**返品額2", 0, lngRow).Attr.Format = "#,##0"
                    .Cell("**経費額2", 0, lngRow).Attr.Format = "#,##0"
                    .Cell("**総売上額2", 0, lngRow).Attr.Format = "#,##0"
                    .Cell("**値引額2", 0, lngRow).Attr.Format = "#,##0"
                    .Cell("**純売上額2", 0, lngRow).Attr.Format = "#,##0"
                    .Cell("**粗利額2", 0, lngRow).Attr.Format = "#,##0"


                    ' The label is the group name passed in followed by " 計", so "A" becomes "A
                    ' 計".
                    .Cell("**KEY名称2", 0, lngRow).Value = PI_preSyuNm1 & " 計"
                    .Cell("**総売上額1", 0, lngRow).Value = m_Kei(1).KeiUriage_1
                    .Cell("**返品額1", 0, lngRow).Value = m_Kei(1).KeiHenhin_1
                    .Cell("**値引額1", 0, lngRow).Value = m_Kei(1).KeiNebiki_1
                    .Cell("**経費額1", 0, lngRow).Value = m_Kei(1).KeiKeihi_1
                    .Cell("**純売上額1", 0, lngRow).Value = m_Kei(1).KeiJunuri_1
                    ' The margin rate comes from net sales and cost via CalcArariRitu, then
                    ' Com06.ToEffectiveDigit_Zero turns it into a string with argument 1. Cost
                    ' itself is never written to a cell.
                    strArariRitu1 = Com06.ToEffectiveDigit_Zero(CalcArariRitu(m_Kei(1).KeiJunuri_1, m_Kei(1).KeiGenka_1), 1)
                    .Cell("**粗利率1", 0, lngRow).Value = strArariRitu1
                    .Cell("**粗利額1", 0, lngRow).Value = m_Kei(1).KeiArari_1
                    .Cell("**総売上額2", 0, lngRow).Value = m_Kei(1).KeiUriage_2
                    .Cell("**返品額2", 0, lngRow).Value = m_Kei(1).KeiHenhin_2
                    .Cell("**値引額2", 0, lngRow).Value = m_Kei(1).KeiNebiki_2
                    .Cell("**経費額2", 0, lngRow).Value = m_Kei(1).KeiKeihi_2
                    .Cell("**純売上額2", 0, lngRow).Value = m_Kei(1).KeiJunuri_2
                    strArariRitu2 = Com06.ToEffectiveDigit_Zero(CalcArariRitu(m_Kei(1).KeiJunuri_2, m_Kei(1).KeiGenka_2), 1)
                    .Cell("**粗利率2", 0, lngRow).Value = strArariRitu2
                    .Cell("**粗利額2", 0, lngRow).Value = m_Kei(1).KeiArari_2

                    'squid:S2757 軽減税対応 UPD START 増減税比較対象計追加
                    m_Kei(0).KeiUriage_1 += m_Kei(1).KeiUriage_1
                    ' Together with the line above, these additions carry the subtotal into
                    ' m_Kei(0) field by field, including cost, which is not displayed. They must
                    ' run before Initialize below, or the group's figures would be lost from the
                    ' total.
                    m_Kei(0).KeiHenhin_1 += m_Kei(1).KeiHenhin_1
                    m_Kei(0).KeiNebiki_1 += m_Kei(1).KeiNebiki_1
                    m_Kei(0).KeiKeihi_1 += m_Kei(1).KeiKeihi_1
                    m_Kei(0).KeiJunuri_1 += m_Kei(1).KeiJunuri_1
                    m_Kei(0).KeiArari_1 += m_Kei(1).KeiArari_1
                    m_Kei(0).KeiGenka_1 += m_Kei(1).KeiGenka_1
                    m_Kei(0).KeiUriage_2 += m_Kei(1).KeiUriage_2
                    m_Kei(0).KeiHenhin_2 += m_Kei(1).KeiHenhin_2
                    m_Kei(0).KeiNebiki_2 += m_Kei(1).KeiNebiki_2
                    m_Kei(0).KeiKeihi_2 += m_Kei(1).KeiKeihi_2
                    m_Kei(0).KeiJunuri_2 += m_Kei(1).KeiJunuri_2
                    m_Kei(0).KeiArari_2 += m_Kei(1).KeiArari_2
                    m_Kei(0).KeiGenka_2 += m_Kei(1).KeiGenka_2
                    'squid:S2757 軽減税対応 UPD END

                    m_Kei(1).Initialize()
                Else
                    ' Same formatting rule as the other layout, extended to the three quantity
                    ' columns of each column set.
                    .Cell("**総売上数量1", 0, lngRow).Attr.Format = "#,##0"
                    .Cell("**返品数量1", 0, lngRow).Attr.Format = "#,##0"
                    .Cell("**純売上数量1", 0, lngRow).Attr.Format = "#,##0"
                    .Cell("**総売上額1", 0, lngRow).Attr.Format = "#,##0"
                    .Cell("**返品値引額1", 0, lngRow).Attr.Format = "#,##0"
                    .Cell("**純売上額1", 0, lngRow).Attr.Format = "#,##0"
                    .Cell("**粗利額1", 0, lngRow).Attr.Format = "#,##0"
                    .Cell("**総売上数量2", 0, lngRow).Attr.Format = "#,##0"
                    .Cell("**返品数量2", 0, lngRow).Attr.Format = "#,##0"
                    .Cell("**純売上数量2", 0, lngRow).Attr.Format = "#,##0"
                    .Cell("**総売上額2", 0, lngRow).Attr.Format = "#,##0"
                    .Cell("**返品値引額2", 0, lngRow).Attr.Format = "#,##0"
                    .Cell("**純売上額2", 0, lngRow).Attr.Format = "#,##0"
                    .Cell("**粗利額2", 0, lngRow).Attr.Format = "#,##0"


                    .Cell("**KEY名称2", 0, lngRow).Value = PI_preSyuNm1 & " 計"
                    .Cell("**総売上数量1", 0, lngRow).Value = m_Kei(1).KeiUriagesu_1
                    .Cell("**返品数量1", 0, lngRow).Value = m_Kei(1).KeiHenhinsu_1
                    .Cell("**純売上数量1", 0, lngRow).Value = m_Kei(1).KeiJunurisu_1
                    .Cell("**総売上額1", 0, lngRow).Value = m_Kei(1).KeiUriage_1
                    ' This combined column is the sum of the discount, return and expense amounts;
                    ' for example, 100 discount, 50 returns and 20 expenses show as 170.
                    .Cell("**返品値引額1", 0, lngRow).Value = m_Kei(1).KeiNebiki_1 + m_Kei(1).KeiHenhin_1 + m_Kei(1).KeiKeihi_1
                    .Cell("**純売上額1", 0, lngRow).Value = m_Kei(1).KeiJunuri_1
                    strArariRitu1 = Com06.ToEffectiveDigit_Zero(CalcArariRitu(m_Kei(1).KeiJunuri_1, m_Kei(1).KeiGenka_1), 1)
                    .Cell("**粗利率1", 0, lngRow).Value = strArariRitu1
                    .Cell("**粗利額1", 0, lngRow).Value = m_Kei(1).KeiArari_1
                    .Cell("**総売上数量2", 0, lngRow).Value = m_Kei(1).KeiUriagesu_2
                    .Cell("**返品数量2", 0, lngRow).Value = m_Kei(1).KeiHenhinsu_2
                    .Cell("**純売上数量2", 0, lngRow).Value = m_Kei(1).KeiJunurisu_2
                    .Cell("**総売上額2", 0, lngRow).Value = m_Kei(1).KeiUriage_2
                    .Cell("**返品値引額2", 0, lngRow).Value = m_Kei(1).KeiNebiki_2 + m_Kei(1).KeiHenhin_2 + m_Kei(1).KeiKeihi_2
                    .Cell("**純売上額2", 0, lngRow).Value = m_Kei(1).KeiJunuri_2
                    strArariRitu2 = Com06.ToEffectiveDigit_Zero(CalcArariRitu(m_Kei(1).KeiJunuri_2, m_Kei(1).KeiGenka_2), 1)
                    .Cell("**粗利率2", 0, lngRow).Value = strArariRitu2
                    .Cell("**粗利額2", 0, lngRow).Value = m_Kei(1).KeiArari_2

                    'squid:S2757 軽減税対応 UPD START 増減税比較対象計追加
                    m_Kei(0).KeiUriagesu_1 += m_Kei(1).KeiUriagesu_1
                    ' Quantities as well as amounts are accumulated here, so m_Kei(0) receives
                    ' every field this layout prints, plus cost.
                    m_Kei(0).KeiHenhinsu_1 += m_Kei(1).KeiHenhinsu_1
                    m_Kei(0).KeiJunurisu_1 += m_Kei(1).KeiJunurisu_1
                    m_Kei(0).KeiUriage_1 += m_Kei(1).KeiUriage_1
                    m_Kei(0).KeiNebiki_1 += m_Kei(1).KeiNebiki_1
                    m_Kei(0).KeiHenhin_1 += m_Kei(1).KeiHenhin_1
                    m_Kei(0).KeiKeihi_1 += m_Kei(1).KeiKeihi_1
                    m_Kei(0).KeiJunuri_1 += m_Kei(1).KeiJunuri_1
                    m_Kei(0).KeiArari_1 += m_Kei(1).KeiArari_1
                    m_Kei(0).KeiGenka_1 += m_Kei(1).KeiGenka_1
                    m_Kei(0).KeiUriagesu_2 += m_Kei(1).KeiUriagesu_2
                    m_Kei(0).KeiHenhinsu_2 += m_Kei(1).KeiHenhinsu_2
                    m_Kei(0).KeiJunurisu_2 += m_Kei(1).KeiJunurisu_2
                    m_Kei(0).KeiUriage_2 += m_Kei(1).KeiUriage_2
                    m_Kei(0).KeiNebiki_2 += m_Kei(1).KeiNebiki_2
                    m_Kei(0).KeiHenhin_2 += m_Kei(1).KeiHenhin_2
                    m_Kei(0).KeiKeihi_2 += m_Kei(1).KeiKeihi_2
                    m_Kei(0).KeiJunuri_2 += m_Kei(1).KeiJunuri_2
                    m_Kei(0).KeiArari_2 += m_Kei(1).KeiArari_2
                    m_Kei(0).KeiGenka_2 += m_Kei(1).KeiGenka_2
                    'squid:S2757 軽減税対応 UPD END

                    m_Kei(1).Initialize()

                End If
            End With
            ' Runs after the row is filled in either layout. A negative result jumps past the
            ' success assignment, so the method returns -255 without showing a message.
            If Me.PrintKeisen(False) < 0 Then
                GoTo PROC_EXIT
            End If

            rtn = 0
        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New System.Diagnostics.StackTrace()
            'エラー情報
            errMsg = ex.Message & vbCrLf & vbCrLf _
            & st.GetFrame(0).GetMethod().ReflectedType.ToString & vbCrLf _
            & st.GetFrame(0).GetMethod().Name
        Finally
            '終了処理
            If errMsg <> "" Then
                ' The error text holds the exception message plus the type and method name of
                ' frame 0 of a stack trace taken inside this method, so it names this form class
                ' and Tyohyo_Kei.
                MessageBox.Show(errMsg, "売上実績表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
PROC_EXIT:
        ' Both the normal path and the jump from a failed PrintKeisen arrive here. After an
        ' exception, execution also reaches here once the Finally block has run.
        Return rtn
    End Function

End Class
