Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace LU82

    ''' <summary>The checks before the export (their own messages, no file) and the month range's rules.</summary>
    <Collection("LU82")>
    Public Class LU82RuleTests

        <Fact>
        Public Sub Excel_RefusesAMissingOrReversedMonth()
            Ui.Run(Sub()
                       Using s As New LU82Screen
                           s.Conditions("202612", "202611", "")
                           s.Excel(Path.Combine(FK01.gstrMyTmpDirNm, "x.xlsx"))
                           ' Leaving the From month moves a smaller To month up to it.
                           Ui.CallPrivate(s.Form, "txtDenYmFr_Validated", s.Ctl(Of Control)("txtDenYmFr"), EventArgs.Empty)
                           Assert.Equal("202612/202612", s.Ctl(Of Control)("txtDenYmFr").Text & "/" & s.Ctl(Of Control)("txtDenYmTo").Text)
                           s.Conditions("202611", "", "")
                           Assert.Equal("202611/", s.Ctl(Of Control)("txtDenYmFr").Text & "/" & s.Ctl(Of Control)("txtDenYmTo").Text)
                           s.Excel(Path.Combine(FK01.gstrMyTmpDirNm, "x.xlsx"))
                           Assert.Equal("伝票月の範囲指定が不正です / 伝票月は必須入力です", s.Driver.AllMessages())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Excel_CancelledOrNothingFound_WritesNoFile()
            Ui.Run(Sub()
                       Using s As New LU82Screen
                           s.Conditions("202901", "202901", "0080")
                           ' A year past the sales years that are set up: no budget, no slips.
                           s.Excel(Nothing)
                           Assert.Equal("", s.Driver.AllMessages())
                           Dim outPath As String = Path.Combine(FK01.gstrMyTmpDirNm, "empty.xlsx")
                           s.Excel(outPath)
                           Assert.Equal("集計結果は０件でした。", s.Driver.AllMessages())
                           Assert.False(File.Exists(outPath))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Excel_WithoutTheTemplate_SaysSo()
            Ui.Run(Sub()
                       Using s As New LU82Screen
                           ' The program's name picks the macro book; another name finds none.
                           s.Form.m_ExcelTemplateNm = "SeldaFen_ListFmtLU82_none.xlsm"
                           s.Conditions("202611", "202611", "0080")
                           s.Excel(Path.Combine(FK01.gstrMyTmpDirNm, "x.xlsx"))
                           Assert.StartsWith("デザインファイルがありません", s.Driver.AllMessages())
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
