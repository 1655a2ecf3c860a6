Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports OfficeOpenXml
Imports Xunit

Namespace ML61

    ''' <summary>
    ''' ラベル発行 (ML61): customer and supplier labels of db/data.sql filled into the label sheet
    ''' (F10, preview kept as Excel), the checks of the conditions, and the settings that closing
    ''' keeps for the next start.
    ''' </summary>
    <Collection("ML61")>
    Public Class ML61Tests
        Implements IDisposable

        ''' <summary>
        ''' The program id as it was before the tests, restored in Dispose.
        ''' </summary>
        Private ReadOnly m_pgId As String = FK01.gstrPgID

        Public Sub New()
            SlipEnv.Init("ML61")
            ' The settings file is removed at both start and end, so the settings kept by the
            ' close test reach no other test.
            If File.Exists(FK01.gstrMyPgIniFullPath) Then File.Delete(FK01.gstrMyPgIniFullPath)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Init runs again first, so gstrMyPgIniFullPath names this screen's file before it is
            ' deleted.
            SlipEnv.Init("ML61")
            If File.Exists(FK01.gstrMyPgIniFullPath) Then File.Delete(FK01.gstrMyPgIniFullPath)
            FK01.gstrPgID = m_pgId
        End Sub

        ''' <summary>
        ''' Finds a control by name on the form, typed as T.
        ''' </summary>
        Private Shared Function Ctl(Of T As Control)(ByVal f As Form, ByVal PI_Name As String) As T
            Return Ui.Find(Of T)(f, PI_Name)
        End Function

        ''' <summary>
        ''' The screen as its start shows it: the start's settings read (MDL_ML61_Main.ReadIniData),
        ''' then the screen's own set-up. Its Load runs FK01_Initialize on this process's command line,
        ''' which is not the menu's, so the start values are put back and the set-up steps after it run.
        ''' </summary>
        Private Shared Function Open(ByVal drv As ModalDriver) As FRM_ML61_001
            ' The module is found through the form's assembly, and its shared ReadIniData is
            ' called with no arguments, as the program's start calls it.
            GetType(FRM_ML61_001).Assembly.GetType("MiteRio.MDL_ML61_Main").GetMethod("ReadIniData").Invoke(Nothing, Nothing)
            Dim f As New FRM_ML61_001()
            SlipEnv.Show(f)
            ' Init puts back the start values that the form's Load replaced, and the set-up steps
            ' run in the order given.
            SlipEnv.Init("ML61")
            For Each m As String In New String() {"InitFormInfo", "ClearHeader", "ClearDetail", "ClearButton", "ClearPrinter"}
                Ui.CallPrivate(f, m)
            Next
            ' Messages raised while the screen opened are dropped, so the tests see only the ones
            ' their own actions cause.
            drv.Messages.Clear()
            Return f
        End Function

        ''' <summary>
        ''' The radio button picks customers or suppliers. The two kinds use different names for
        ''' their code boxes.
        ''' </summary>
        Private Shared Sub Range(ByVal f As Form, ByVal PI_Fr As String, ByVal PI_To As String, ByVal PI_Kind As String)
            Ctl(Of RadioButton)(f, "rdo" & PI_Kind).Checked = True
            ' Customer boxes end in _Fr and _To, supplier boxes in _F and _T.
            Dim names As String() = If(PI_Kind = "Toksk", New String() {"txtTokskCd_Fr", "txtTokskCd_To"}, New String() {"txtSirskCd_F", "txtSirskCd_T"})
            Ctl(Of Control)(f, names(0)).Text = PI_Fr
            Ctl(Of Control)(f, names(1)).Text = PI_To
        End Sub

        ''' <summary>F10 with preview: the label sheet kept as Excel, the texts that show (hidden columns left out).</summary>
        Private Shared Function IssueLabels(ByVal PI_Set As Action(Of FRM_ML61_001)) As String
            Dim texts As New List(Of String)
            ' The preview writes to a fixed name in the temp folder, which is deleted first so
            ' that only this run's output is read.
            Dim xlsx As String = Path.Combine(FK01.gstrMyTmpDirNm, "ラベル.xlsx")
            If File.Exists(xlsx) Then File.Delete(xlsx)
            Ui.Run(Sub()
                       PrinterStandin.Use()
                       Try
                           Using drv As New ModalDriver
                               Dim f As FRM_ML61_001 = Open(drv)
                               PI_Set(f)
                               Ctl(Of CheckBox)(f, "chkPrintPrev").Checked = True
                               ' The preview script asserts that the Excel output returns 0, then
                               ' closes the preview so F10 can finish.
                               drv.When(Of FRM_COM01_Preview)(
                                   Sub(pv)
                                       Assert.Equal(0, pv.ExcelOutDirect())
                                       pv.Close()
                                   End Sub)
                               f.btnF10.PerformClick()
                               Ui.PumpFor(100)
                               drv.Check()
                               ' A label run that succeeds must raise no message.
                               Assert.Equal("", drv.AllMessages())
                               Assert.True(drv.ScriptsDone)
                               SlipEnv.Close(f)
                           End Using
                       Finally
                           PrinterStandin.Release()
                       End Try
                   End Sub)
            ' Each visible, non-empty cell is listed as address=text, for example E1=530-0001, in
            ' the order the range enumerates its cells.
            Using p As New ExcelPackage(New FileInfo(xlsx))
                For Each ws As ExcelWorksheet In p.Workbook.Worksheets
                    ' A sheet with no cells has no Dimension and is skipped.
                    If ws.Dimension Is Nothing Then Continue For
                    For Each c As ExcelRangeBase In ws.Cells(ws.Dimension.Address)
                        If c.Text <> "" AndAlso Not ws.Column(c.Start.Column).Hidden Then texts.Add(c.Address & "=" & c.Text)
                    Next
                Next
            End Using
            Return String.Join("|", texts)
        End Function

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            ' The shared check that the screen starts from the menu's command line.
            SlipEnv.AssertStartsFromMenu("ML61")
        End Sub

        <Fact>
        Public Sub F10_FillsTheCustomersLabelsFromTheStartPosition()
            Dim all As String = IssueLabels(Sub(f)
                                                Range(f, "T1001", "T1002", "Toksk")
                                                ' Column 1 and row 2 set the starting label,
                                                ' described in the comment below.
                                                Ctl(Of Control)(f, "cboCol").Text = "1"
                                                Ctl(Of Control)(f, "cboRow").Text = "2"
                                            End Sub)
            ' 6×2 sheet (4 columns, 8 rows a label), start at the second label of the first line: T1001
            ' there, T1002 on the next line; each label once: postcode, address, the name lines with the
            ' customer's own honorific, the code.
            Assert.Equal("E1=530-0001|E2=大阪府大阪市北区梅田1-1|E5=株式会社テスト商店 御中|E7=( T1001 )|" &
                         "A9=460-0001|A10=愛知県名古屋市中区三の丸1-1|A13=山田工務店|A14=資材部 様|A15=( T1002 )", all)
        End Sub

        <Fact>
        Public Sub F10_WithDestinations_OnlyTheMostFrequentOnePrints()
            ' Frequencies 10 and 9: the query sorts them as numbers, and the label of 9 is left out.
            TestEnv.Exec("INSERT INTO M33_NOUNYUSAKI (KAISYA_CD, TOKSK_CD, NOUNYU_CD, NOUNYU_NM1, HINDO) VALUES (@p0, 'T1001', 'ML61N1', '納入先十', 10), (@p0, 'T1001', 'ML61N2', '納入先九', 9)", TestEnv.KaiCd)
            Try
                Dim all As String = IssueLabels(Sub(f)
                                                    Range(f, "T1001", "T1001", "Toksk")
                                                    ' Unticking this lets delivery destinations print
                                                    ' instead of only the customer.
                                                    Ctl(Of CheckBox)(f, "chkTokskOnly").Checked = False
                                                    Ctl(Of Control)(f, "cboCol").Text = "1"
                                                    Ctl(Of Control)(f, "cboRow").Text = "1"
                                                End Sub)
                ' Only the destination with frequency 10 prints, and its name keeps a trailing
                ' space.
                Assert.Equal("A5=納入先十 |A7=( ML61N1 )", all)
            Finally
                TestEnv.Exec("DELETE FROM M33_NOUNYUSAKI WHERE KAISYA_CD = @p0 AND NOUNYU_CD LIKE 'ML61N%'", TestEnv.KaiCd)
            End Try
        End Sub

        <Fact>
        Public Sub F10_FillsTheSuppliersLabelsOnTheSevenByThreeSheet()
            Dim all As String = IssueLabels(Sub(f)
                                                Range(f, "D21S01", "D21S01", "Sirsk")
                                                ' Index 1 selects the seven-by-three label sheet.
                                                Ctl(Of Ctl_GcColorCombo)(f, "cboYousi").SelectedIndex = 1
                                                Ctl(Of Control)(f, "cboCol").Text = "1"
                                                Ctl(Of Control)(f, "cboRow").Text = "1"
                                                Ctl(Of Control)(f, "txtMaisuu").Text = "4"
                                            End Sub)
            ' Four copies, each once (the supplier has no address or honorific): three on the first line,
            ' the fourth on the second (7 rows down).
            Assert.Equal("A4=発注参照文具株式会社 |E4=発注参照文具株式会社 |I4=発注参照文具株式会社 |A6=( D21S01 )|E6=( D21S01 )|I6=( D21S01 )|" &
                         "A11=発注参照文具株式会社 |A13=( D21S01 )", all)
        End Sub

        <Fact>
        Public Sub F10_Checks_GiveTheCodesMessages()
            ' Four F10 presses, each made to fail a different check, gather four messages in
            ' order.
            Dim msgs As String = ""
            Ui.Run(Sub()
                       Using drv As New ModalDriver
                           Dim f As FRM_ML61_001 = Open(drv)
                           ' The range runs backwards (T1002 to T1001), which the range check
                           ' refuses.
                           Range(f, "T1002", "T1001", "Toksk")
                           f.btnF10.PerformClick()
                           Range(f, "T1001", "T1002", "Toksk")
                           ' A copy count of 0 is refused. The count is set back to 1 before the
                           ' next press.
                           Ctl(Of Control)(f, "txtMaisuu").Text = "0"
                           f.btnF10.PerformClick()
                           Ctl(Of Control)(f, "txtMaisuu").Text = "1"
                           ' Codes that match no customer produce the no-data message.
                           Range(f, "ZZ0001", "ZZ0002", "Toksk")
                           f.btnF10.PerformClick()
                           ' A template name that does not exist makes F10 report the missing
                           ' design file with its full path.
                           f.m_ExcelTemplateNm = "none.xlsx"
                           f.btnF10.PerformClick()
                           Ui.PumpFor(50)
                           msgs = drv.AllMessages()
                           SlipEnv.Close(f)
                       End Using
                   End Sub)
            ' AllMessages joins the messages with " / ", so this checks both their order and their
            ' text.
            Assert.Equal(ML61_Const.CMSG_W_RANGE_DEN_T & " / " & ML61_Const.CMSG_W_RANGE_MAISU & " / " & ML61_Const.CMSG_I_NO_DATA & " / デザインファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\none.xlsx)", msgs)
        End Sub

        <Fact>
        Public Sub Close_KeepsTheSettingsThatTheNextStartReads()
            Ui.Run(Sub()
                       Using drv As New ModalDriver
                           Dim f As FRM_ML61_001 = Open(drv)
                           ' The first start shows the default, because the constructor removed
                           ' the settings file.
                           Assert.False(Ctl(Of CheckBox)(f, "chkPrintPrev").Checked)
                           Ctl(Of CheckBox)(f, "chkPrintPrev").Checked = True
                           Ctl(Of Ctl_GcColorCombo)(f, "cboYousi").SelectedIndex = 1
                           ' Closing the screen writes the settings. The next Open reads them back
                           ' through ReadIniData.
                           SlipEnv.Close(f)
                           f = Open(drv)
                           Assert.True(Ctl(Of CheckBox)(f, "chkPrintPrev").Checked)
                           Assert.Equal(1, Ctl(Of Ctl_GcColorCombo)(f, "cboYousi").SelectedIndex)
                           SlipEnv.Close(f)
                           Assert.Equal("", drv.AllMessages())
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
