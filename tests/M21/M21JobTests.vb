Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports OfficeOpenXml
Imports Xunit

Namespace M21

    ''' <summary>
    ''' 補助分類登録 (M21): its jobs as a user runs them (AuxClassificationForm on the test's UI
    ''' thread, terminal TM21), on the units of measure (M21_TANI: 001 個 ... 005 箱 of db/data.sql)
    ''' and the customer classes; the tests' own codes (9x) are removed first.
    ''' </summary>
    <Collection("M21")>
    Public Class M21JobTests

        ''' <summary>
        ''' The work directory is shared by every test in this class and named after the process id.
        ''' Prepare creates it on first use and passes it as the last start value.
        ''' </summary>
        Private Shared s_work As String

        Private NotInheritable Class Screen
            Implements IDisposable
            Public ReadOnly Driver As New ModalDriver
            Public ReadOnly Form As AuxClassificationForm

            ''' <summary>
            ''' Prepare runs before the form is built, so the start values and the cleaned tables
            ''' are in place before the form's own start code sees them.
            ''' </summary>
            Public Sub New()
                Prepare()
                Form = New AuxClassificationForm()
                Form.Show()
                Ui.Pump(Function() Form.Visible AndAlso Form.IsHandleCreated, 10000, "the screen to show")
                ' The form reads its first list on a worker. WaitIdle makes sure that read has
                ' finished before a test touches the grid.
                WaitIdle()
            End Sub

            ''' <summary>FK01 as the start leaves it; the tests' own codes (9x) removed.</summary>
            Public Shared Sub Prepare()
                ' The directory is created only once per process, on the first Prepare. Later
                ' calls reuse it.
                If s_work Is Nothing Then
                    s_work = Path.Combine(Path.GetTempPath(), "MiteRio.Tests.M21." & Process.GetCurrentProcess().Id)
                    Directory.CreateDirectory(s_work)
                End If
                TestEnv.SetStartValues("TM21", "PCM21", "M21", TestEnv.BinDir, s_work)
                ' This is set after SetStartValues, so it builds on whatever directory that call
                ' leaves in FK01.gstrMyRegDirNm.
                FK01.gstrMyPgIniFullPath = Path.Combine(FK01.gstrMyRegDirNm, "FkHb_M21.ini")
                ' One connection is opened on first need and then kept for all later tests in the
                ' process.
                If FK01.gcnnMain Is Nothing Then FK01.gcnnMain = TestEnv.Connect()
                TestEnv.ReadCompany()
                FK01.gstrPgNm = "補助分類登録"
                ' Every code beginning with 9 is deleted for the company from both masters. This
                ' way rows added by earlier runs, such as 901, 902 or 9001, neither collide with
                ' new inserts nor appear in lists.
                TestEnv.Exec("DELETE FROM M21_TANI WHERE KAISYA_CD = @p0 AND TANI_CD LIKE '9%'", TestEnv.KaiCd)
                TestEnv.Exec("DELETE FROM M31_TOKSK_BNR WHERE KAISYA_CD = @p0 AND TOKSK_BNR_CD LIKE '9%'", TestEnv.KaiCd)
            End Sub

            ''' <summary>
            ''' The condition handed over is true only when neither the list worker nor the update
            ''' worker is busy. The limit is 30000 ms, followed by a further 100 ms.
            ''' </summary>
            Public Sub WaitIdle()
                Ui.Pump(Function() Not Ui.Member(Of System.ComponentModel.BackgroundWorker)(Form, "bgWorkerHyoji").IsBusy AndAlso
                                   Not Ui.Member(Of System.ComponentModel.BackgroundWorker)(Form, "bgWorkerKousin").IsBusy, 30000, "the screen's workers")
                Ui.PumpFor(100)
            End Sub

            Public Function Ctl(Of T As Control)(ByVal PI_Name As String) As T
                Return Ui.Find(Of T)(Form, PI_Name)
            End Function

            Public ReadOnly Property Sheet As FarPoint.Win.Spread.SheetView
                Get
                    ' The grid is read through the form's spdMaster member, rather than found by
                    ' name as Ctl does.
                    Return Ui.Member(Of FarPoint.Win.Spread.FpSpread)(Form, "spdMaster").ActiveSheet
                End Get
            End Property

            ''' <summary>Picks the master to edit by its button.</summary>
            Public Sub Pick(ByVal PI_Radio As String)
                ' Checking a radio button switches the master being edited, which starts a list
                ' read. WaitIdle is therefore needed before the rows are read.
                Ctl(Of RadioButton)(PI_Radio).Checked = True
                WaitIdle()
            End Sub

            ''' <summary>The codes and names of the list as "code:name".</summary>
            Public Function Rows() As String
                ' The code and name column indexes are read from the form's fields rather than
                ' fixed here.
                Dim cd As Integer = Ui.Member(Of Integer)(Form, "m_cdCol")
                Dim nm As Integer = Ui.Member(Of Integer)(Form, "m_nmCol")
                Dim lst As New List(Of String)
                For r As Integer = 0 To Sheet.RowCount - 1
                    ' Rows with an empty code, such as the blank row for new input, are skipped.
                    ' With the seed data the result begins "001:個 002:本 ...".
                    If Sheet.Cells(r, cd).Text <> "" Then lst.Add(Sheet.Cells(r, cd).Text & ":" & Sheet.Cells(r, nm).Text)
                Next
                Return String.Join(" ", lst)
            End Function

            ''' <summary>Types a code and a name into the last (new) row, as a user does with Enter.</summary>
            Public Sub AddRow(ByVal PI_Cd As String, ByVal PI_Nm As String)
                ' The editor opens on the last row's code cell. The second TypeInCell relies on
                ' Enter having moved the editor on to the name cell.
                Ui.CallPrivate(Form, "ShowEditor", Sheet.RowCount - 1, Ui.Member(Of Integer)(Form, "m_cdCol"))
                TypeInCell(PI_Cd)
                TypeInCell(PI_Nm)
            End Sub

            Public Sub TypeInCell(ByVal PI_Text As String)
                ' m_curEditor is read again on each call, because the control it holds changes as
                ' the editor moves from cell to cell.
                Dim ed As Control = Ui.Member(Of Control)(Form, "m_curEditor")
                ed.Text = PI_Text
                Ui.PressKey(ed, Keys.Enter)
                Ui.PumpFor(50)
            End Sub

            ''' <summary>
            ''' Keys are sent to the form itself, and the method then waits for the workers, since
            ''' F5, F6 and F8 can start reads or updates.
            ''' </summary>
            Public Sub Key(ByVal PI_Key As Keys)
                Ui.PressKey(Form, PI_Key)
                WaitIdle()
            End Sub

            Public Sub Dispose() Implements IDisposable.Dispose
                Try
                    If Not Form.IsDisposed Then
                        ' Two Yes answers are queued before Close, so that questions the form may
                        ' ask while closing, for example about unsaved input, are answered rather
                        ' than left waiting.
                        Driver.Answer(DialogResult.Yes, DialogResult.Yes)
                        Form.Close()
                        Ui.PumpFor(50)
                        Form.Dispose()
                    End If
                Finally
                    Driver.Dispose()
                End Try
            End Sub
        End Class

        Private Shared Function Tani(ByVal PI_Cd As String) As String
            Dim dt As DataTable = TestEnv.Query("SELECT TANI_NM FROM M21_TANI WHERE KAISYA_CD = @p0 AND TANI_CD = @p1", TestEnv.KaiCd, PI_Cd)
            ' Returns Nothing when there is no row, which lets tests assert that a code was never
            ' saved or has been deleted.
            Return If(dt.Rows.Count = 0, Nothing, CStr(dt.Rows(0)(0)))
        End Function

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            ' The program id and the second argument are handed to ProgramStart unchanged.
            ProgramStart.AssertShows("M21", "TM21")
        End Sub

        ''' <summary>
        ''' Started as MDL_M21_Main starts it, the main form of Application.Run (Mono marks that with
        ''' the form's context before it shows it; a second message loop would end the tests' own),
        ''' the screen disables itself in Load until its first list is read; once read, its window
        ''' must take clicks and keys again (Mono's window state, which its X11 driver checks before
        ''' it delivers them).
        ''' </summary>
        <Fact>
        Public Sub Start_AsTheMainForm_TakesInputOnceTheFirstListIsRead()
            Ui.Run(Sub()
                       Using d As New ModalDriver
                           Screen.Prepare()
                           Dim f As New AuxClassificationForm()
                           ' The form's private context field is set, as the summary describes,
                           ' before the form is shown.
                           Dim ctx As Reflection.FieldInfo = GetType(Form).GetField("context", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                           ctx.SetValue(f, New ApplicationContext())
                           Try
                               f.Show()
                               ' Enabled must be true as well as the list worker being idle. That
                               ' is the point at which the screen has re-enabled itself after
                               ' reading its first list.
                               Ui.Pump(Function() f.Visible AndAlso f.Enabled AndAlso Not Ui.Member(Of System.ComponentModel.BackgroundWorker)(f, "bgWorkerHyoji").IsBusy, 20000, "the first list")
                               Dim xplat As Type = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUI")
                               ' XplatUI.IsEnabled is called through reflection with the form's
                               ' handle, because it is internal to the library.
                               Dim takesInput As Boolean = CBool(xplat.GetMethod("IsEnabled", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).Invoke(Nothing, New Object() {f.Handle}))
                               Assert.True(takesInput, "the screen's window takes no input after its first list is read")
                           Finally
                               ' The context field set above is cleared again before the form is
                               ' closed.
                               ctx.SetValue(f, Nothing)
                               f.Close()
                               f.Dispose()
                               ' Active-program rows for terminal TM21 are removed in Finally, so
                               ' none outlive this test.
                               TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TM21'", TestEnv.KaiCd)
                           End Try
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Units_ListAddAndDelete()
            Ui.Run(Sub()
                       Using s As New Screen
                           s.Pick("radTani")
                           ' StartsWith is used because codes other than the seeded five may
                           ' follow them.
                           Assert.StartsWith("001:個 002:本 003:台 004:式 005:箱", s.Rows())
                           s.AddRow("901", "ペア")
                           ' The Yes is queued before F5, ready for the question the save asks.
                           s.Driver.Answer(DialogResult.Yes)
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.Equal("ペア", Tani("901"))
                           Assert.Contains("901:ペア", s.Rows())
                           ' The delete tick of the row, then F5.
                           Dim r As Integer = Array.IndexOf(s.Rows().Split(" "c), "901:ペア")
                           Dim del As Integer = Ui.Member(Of Integer)(s.Form, "m_delCol")
                           ' Setting the tick's value is not a click. The private ButtonClicked
                           ' handler is therefore called directly with the same row and column, as
                           ' a real click would call it.
                           s.Sheet.Cells(r, del).Value = True
                           Ui.CallPrivate(s.Form, "spdMaster_ButtonClicked", Ui.Member(Of Control)(s.Form, "spdMaster"),
                                          New FarPoint.Win.Spread.EditorNotifyEventArgs(Nothing, Nothing, r, del))
                           s.Driver.Answer(DialogResult.Yes)
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.Null(Tani("901"))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub CustomerClasses_Add()
            Ui.Run(Sub()
                       Using s As New Screen
                           ' BannerRadioTk is the radio button that picks the customer classes.
                           ' Its code is four digits, hence 9001.
                           s.Pick("BannerRadioTk")
                           s.AddRow("9001", "テスト分類")
                           s.Driver.Answer(DialogResult.Yes)
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           ' Exactly one row with the new code and name must exist for the
                           ' company.
                           Assert.Equal(1, TestEnv.Query("SELECT 1 FROM M31_TOKSK_BNR WHERE KAISYA_CD = @p0 AND TOKSK_BNR_CD = '9001' AND TOKSK_BNR_NM = @p1", TestEnv.KaiCd, "テスト分類").Rows.Count)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Mistakes_NoName_SameCode_AndF6DropsTheInput()
            Ui.Run(Sub()
                       Using s As New Screen
                           s.Pick("radTani")
                           ' Code 001 already exists, so this F5 must be refused with the
                           ' duplicate-code message and save nothing.
                           s.AddRow("001", "重複")
                           s.Key(Keys.F5)
                           ' The Yes is queued before F6 and answers its discard-and-reload
                           ' question. The reload also clears the rejected 001 row before 902 is
                           ' typed.
                           s.Driver.Answer(DialogResult.Yes)
                           s.Key(Keys.F6)
                           s.AddRow("902", "")
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           ' A row with an empty name is refused, so 902 must not reach the table.
                           Assert.Null(Tani("902"))
                           Dim msgs As String = s.Driver.AllMessages()
                           Assert.Contains("単位名を入力して下さい。", msgs)
                           Assert.Contains("指定されたｺｰﾄﾞは既に登録されています。", msgs)
                           Assert.Contains("入力内容を破棄し、再読み込みを行います。よろしいですか？", msgs)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub F8_ChangesTheMaster()
            Ui.Run(Sub()
                       Using s As New Screen
                           ' When FRM_M21_002 appears, the script picks the units radio button
                           ' there and presses OK. The main screen must then show the units.
                           s.Driver.When(Of FRM_M21_002)(
                               Sub(d)
                                   Ui.Find(Of RadioButton)(d, "radTani").Checked = True
                                   Ui.Find(Of Button)(d, "btnOK").PerformClick()
                               End Sub)
                           s.Key(Keys.F8)
                           s.Driver.Check()
                           Assert.True(s.Ctl(Of RadioButton)("radTani").Checked)
                           Assert.StartsWith("001:個", s.Rows())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub F10_Excel_ListsTheMaster()
            ' The path is made outside the Ui.Run body, so the workbook can be read after that
            ' body has returned.
            Dim outFile As String = Path.Combine(Path.GetTempPath(), "M21_" & Guid.NewGuid().ToString("N") & ".xlsx")
            Ui.Run(Sub()
                       Using s As New Screen
                           s.Pick("radTani")
                           ' The dialog driver is given the path the save dialog should return.
                           ' Answered shows that F10 actually opened the dialog.
                           Using dlg As New LG83.FileDialogDriver(outFile)
                               s.Key(Keys.F10)
                               Assert.True(dlg.Answered)
                           End Using
                       End Using
                   End Sub)
            Using p As New ExcelPackage(New FileInfo(outFile))
                Dim ws As ExcelWorksheet = p.Workbook.Worksheets(1)
                ' Row 2 holds the first unit, 001 個, with its code in column 1 and its name in
                ' column 2.
                Assert.Equal("001", ws.Cells(2, 1).Text)
                Assert.Equal("個", ws.Cells(2, 2).Text)
            End Using
        End Sub

    End Class

End Namespace
