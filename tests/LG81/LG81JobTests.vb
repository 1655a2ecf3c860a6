Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace LG81

    ''' <summary>
    ''' バーコード印刷 (LG81): its jobs as a user runs them (BarcodePrintForm on the test's UI thread,
    ''' terminal TLG81, the label layouts of bin/Rep), then the mistakes it checks for. The printer is the print
    ''' server stand-in's (tools/printer.sh).
    ''' </summary>
    <Collection("LG81")>
    Public Class LG81JobTests

        ''' <summary>
        ''' Shared by every Screen in the process: the folder is made once and reused as the
        ''' settings and output folder.
        ''' </summary>
        Private Shared s_work As String

        ''' <summary>
        ''' Sets the start values of LG81, shows BarcodePrintForm and waits for it; Dispose closes
        ''' the form and releases the printer that New took.
        ''' </summary>
        Private NotInheritable Class Screen
            Implements IDisposable
            Public ReadOnly Driver As New ModalDriver
            Public ReadOnly Form As BarcodePrintForm

            Public Sub New()
                If s_work Is Nothing Then
                    s_work = Path.Combine(Path.GetTempPath(), "MiteRio.Tests.LG81." & Process.GetCurrentProcess().Id)
                    Directory.CreateDirectory(s_work)
                End If
                ' Terminal TLG81 and computer name PCLG81, with s_work as the folder.
                TestEnv.SetStartValues("TLG81", "PCLG81", "LG81", TestEnv.BinDir, s_work)
                ' Label layouts are read from bin/Rep.
                FK01.gstrRepDirNm = Path.Combine(TestEnv.BinDir, "Rep")
                FK01.gstrMyPgIniFullPath = Path.Combine(FK01.gstrMyRegDirNm, "FkHb_LG81.ini")
                ' Reuses a connection opened by an earlier test instead of opening another.
                If FK01.gcnnMain Is Nothing Then FK01.gcnnMain = TestEnv.Connect()
                TestEnv.ReadCompany()
                ' Set directly, without a look-up in C12_PROGRAM.
                FK01.gstrPgNm = "バーコード印刷"
                ' Paired with PrinterStandin.Release in Dispose, which runs even if closing the
                ' form fails.
                PrinterStandin.Use()
                Form = New BarcodePrintForm()
                Form.Show()
                ' Waits up to 10 seconds for the form to be visible with a handle, then pumps a
                ' little more for its start-up work.
                Ui.Pump(Function() Form.Visible AndAlso Form.IsHandleCreated, 10000, "the screen to show")
                Ui.PumpFor(100)
            End Sub

            Public Function Ctl(Of T As Control)(ByVal PI_Name As String) As T
                Return Ui.Find(Of T)(Form, PI_Name)
            End Function

            ''' <summary>
            ''' Pumping after the check lets the radio's handlers switch the visible conditions
            ''' before the next field is typed.
            ''' </summary>
            Public Sub Check(ByVal PI_Name As String)
                Ctl(Of RadioButton)(PI_Name).Checked = True
                Ui.PumpFor(50)
            End Sub

            Public Sub Search()
                Ctl(Of Button)("btnSearch").PerformClick()
                Ui.PumpFor(100)
            End Sub

            ''' <summary>The first column of the list, joined by spaces.</summary>
            Public Function Codes() As String
                ' spdBody is the result list; its first column holds the code of each row.
                Dim sh As FarPoint.Win.Spread.SheetView = Ctl(Of FarPoint.Win.Spread.FpSpread)("spdBody").ActiveSheet
                Dim lst As New List(Of String)
                For r As Integer = 0 To sh.RowCount - 1
                    lst.Add(sh.Cells(r, 0).Text)
                Next
                Return String.Join(" ", lst)
            End Function

            ''' <summary>F10, then the labels that the report stand-in put on its pages.</summary>
            Public Function Print() As Pao.Reports.Report
                Ui.PressKey(Form, Keys.F10)
                Ui.PumpFor(100)
                ' Reads the form's private _reportWriter field, which holds the pages of the last
                ' print.
                Return Ui.Member(Of Pao.Reports.Report)(Form, "_reportWriter")
            End Function

            Public Sub Dispose() Implements IDisposable.Dispose
                Try
                    If Not Form.IsDisposed Then
                        Form.Close()
                        Ui.PumpFor(50)
                        Form.Dispose()
                    End If
                Finally
                    Driver.Dispose()
                    PrinterStandin.Release()
                End Try
            End Sub
        End Class

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            ProgramStart.AssertShows("LG81", "TLG81")
        End Sub

        <Fact>
        Public Sub Products_SearchAndPrintBarcodeLabels()
            Ui.Run(Sub()
                       Using s As New Screen
                           s.Check("radTaisyo_Hin")
                           s.Check("radYousi_Bar")
                           s.Ctl(Of Control)("txtHinCdFr").Text = "R0001"
                           s.Ctl(Of Control)("txtHinCdTo").Text = "R0003"
                           ' The From/To range includes both ends: R0001..R0003 gives three rows.
                           s.Search()
                           s.Driver.Check()
                           Assert.Equal("R0001 R0002 R0003", s.Codes())
                           Dim rep As Pao.Reports.Report = s.Print()
                           s.Driver.Check()
                           Assert.Empty(s.Driver.Messages)
                           ' All rows are chosen after a search: three labels down the first column.
                           Assert.Equal("R0001", rep.Pages(0)("Barcode1#1"))
                           ' "#n" is the n-th label of the page, so #3 is the third row, R0003.
                           Assert.Equal("R0003", rep.Pages(0)("Barcode1#3"))
                           Assert.Equal("電動ドリル", rep.Pages(0)("nm1-1#1"))
                           ' One print gives exactly one output file.
                           Assert.Single(rep.OutputFiles)
                           Assert.True(File.Exists(rep.OutputFiles(0)))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Customers_TheirGroupShows_AndARangeNarrowsTheList()
            Ui.Run(Sub()
                       Using s As New Screen
                           s.Check("radTaisyo_Toksk")
                           Dim grp As Control = s.Ctl(Of Control)("grpToksk")
                           ' The group must be visible and tall enough to hold its From box, not
                           ' merely switched on.
                           Assert.True(grp.Visible AndAlso grp.Height >= s.Ctl(Of Control)("txtTok_TokskCdFr").Bottom, "the customers' condition group does not show")
                           s.Ctl(Of Control)("txtTok_TokskCdFr").Text = "D11001"
                           s.Ctl(Of Control)("txtTok_TokskCdTo").Text = "D13001"
                           s.Search()
                           s.Driver.Check()
                           ' The range includes both ends: D11001, D11002 and D13001.
                           Assert.Equal("D11001 D11002 D13001", s.Codes())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub FreeCodes_SerialNumbers_QrLabels()
            Ui.Run(Sub()
                       Using s As New Screen
                           s.Check("radTaisyo_Nini")
                           s.Check("radNini_Houhou_Sitei")
                           s.Check("radNini_Renban")
                           s.Check("radYousi_QR")
                           s.Ctl(Of Control)("txtNini_RenbanCdFr").Text = "TR-08"
                           ' Both codes have a two-digit number part, so the series runs 08, 09,
                           ' 10, 11 with the zero kept: four codes.
                           s.Ctl(Of Control)("txtNini_RenbanCdTo").Text = "TR-11"
                           s.Search()
                           s.Driver.Check()
                           Assert.Equal("TR-08 TR-09 TR-10 TR-11", s.Codes())
                           Dim rep As Pao.Reports.Report = s.Print()
                           s.Driver.Check()
                           Assert.Equal("", s.Driver.AllMessages())
                           Assert.Equal("TR-08", rep.Pages(0)("Barcode1#1"))
                           ' The fourth label's code text is the last code, TR-11.
                           Assert.Equal("TR-11", rep.Pages(0)("cd-1#4"))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub FreeCodes_FromAShiftJisFile()
            ' A unique file name keeps runs from reading each other's codes.
            Dim file As String = Path.Combine(Path.GetTempPath(), "LG81_" & Guid.NewGuid().ToString("N") & ".txt")
            ' Code page 932 is Shift_JIS, the encoding this test names; each line is one code.
            IO.File.WriteAllLines(file, {"DR-001", "HS-001"}, Text.Encoding.GetEncoding(932))
            Ui.Run(Sub()
                       Using s As New Screen
                           s.Check("radTaisyo_Nini")
                           s.Check("radNini_Houhou_File")
                           s.Ctl(Of Control)("txtNini_FilePath").Text = file
                           s.Search()
                           s.Driver.Check()
                           Assert.Equal("DR-001 HS-001", s.Codes())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Mistakes_SerialDigits_NoFile_NothingChosen()
            Ui.Run(Sub()
                       Using s As New Screen
                           s.Check("radTaisyo_Nini")
                           s.Check("radNini_Houhou_Sitei")
                           s.Check("radNini_Renban")
                           s.Ctl(Of Control)("txtNini_RenbanCdFr").Text = "A10"
                           s.Ctl(Of Control)("txtNini_RenbanCdTo").Text = "A5"
                           ' A10 has two digits and A5 one, so the serial search is refused with
                           ' the digit message.
                           s.Search()
                           s.Check("radNini_Houhou_File")
                           s.Ctl(Of Control)("txtNini_FilePath").Text = ""
                           ' An empty path gives the second message.
                           s.Search()
                           s.Check("radTaisyo_Hin")
                           s.Ctl(Of Control)("txtHinCdFr").Text = "R0001"
                           s.Ctl(Of Control)("txtHinCdTo").Text = "R0002"
                           s.Search()
                           ' Clears every row the search chose, so the print has nothing to output
                           ' and gives the third message.
                           s.Ctl(Of Button)("btnAllCancel").PerformClick()
                           s.Print()
                           s.Driver.Check()
                           ' The three messages, in the order the steps above made them.
                           Assert.Equal("連番を出力する場合はｺｰﾄﾞのFromとToの数字部分の桁数を合わせてください / 読み込むファイルのパスを指定してください / 出力対象データが選択されていません　一覧から出力したいデータを選択してください", s.Driver.AllMessages())
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
