Imports System.IO
Imports System.Windows.Forms
Imports MiteRio
Imports Xunit

Namespace M29

    ''' <summary>
    ''' 担当者登録 (M29): its 担当者 and 事業所 sheets as a user runs them (FRM_M29_001 on the test's UI
    ''' thread, terminal TM29), on the staff and the office of db/data.sql; the tests' own codes (T9xx,
    ''' 9x) and the customer M29C1 are removed first.
    ''' </summary>
    <Collection("M29")>
    Public Class M29Tests

        ''' <summary>
        ''' Runs 担当者登録 (FRM_M29_001) in-process and checks each F5 against rows read straight from
        ''' M29_TANTO and M20_JIGYOUSYO. The nested Screen wraps one open form. It sets the start
        ''' values, reuses one connection, and shows the form. After each key or master switch it
        ''' waits until both background workers are idle and the form is enabled again. Rows and
        ''' RowOf find the code column through the form's m_cdCol, so the same helpers serve both
        ''' the staff and the office sheets. Most tests call Screen.Clean first, and Tanto and
        ''' Jigyou flatten a stored row into one slash-joined string that a single assertion
        ''' compares.
        ''' </summary>
        Private NotInheritable Class Screen
            Implements IDisposable
            Public ReadOnly Driver As New ModalDriver
            Public ReadOnly Form As FRM_M29_001

            Public Sub New()
                ' The work directory name carries the process id, so separate test processes get
                ' separate folders. The start values are set before the form is built.
                TestEnv.SetStartValues("TM29", "PCM29", "M29", TestEnv.BinDir, Path.Combine(Path.GetTempPath(), "MiteRio.Tests.M29." & Process.GetCurrentProcess().Id))
                ' The connection is opened by the first screen and kept in FK01.gcnnMain for every
                ' later one in the process.
                If FK01.gcnnMain Is Nothing Then FK01.gcnnMain = TestEnv.Connect()
                TestEnv.ReadCompany()
                Form = New FRM_M29_001()
                Form.Show()
                ' Waits until the form is shown with a handle, then until its first list load has
                ' finished, before any test reads the sheet.
                Ui.Pump(Function() Form.Visible AndAlso Form.IsHandleCreated, 10000, "the screen to show")
                WaitIdle()
            End Sub

            ''' <summary>The tests' own rows removed.</summary>
            Public Shared Sub Clean()
                ' Deletes only the tests' own rows: the customer M29C1, staff codes starting with
                ' T9 and office codes starting with 9, all for the current company.
                TestEnv.Exec("DELETE FROM M32_TOKSK WHERE KAISYA_CD = @p0 AND TOKSK_CD = 'M29C1'", TestEnv.KaiCd)
                TestEnv.Exec("DELETE FROM M29_TANTO WHERE KAISYA_CD = @p0 AND TAN_CD LIKE 'T9%'", TestEnv.KaiCd)
                TestEnv.Exec("DELETE FROM M20_JIGYOUSYO WHERE KAISYA_CD = @p0 AND JIGYOU_CD LIKE '9%'", TestEnv.KaiCd)
            End Sub

            Public Sub WaitIdle()
                ' Polls until neither background worker is busy and the form is enabled again,
                ' then pumps a little longer so work posted back to the UI thread can run.
                Ui.Pump(Function() Not Ui.Member(Of System.ComponentModel.BackgroundWorker)(Form, "bgWorkerHyoji").IsBusy AndAlso
                                   Not Ui.Member(Of System.ComponentModel.BackgroundWorker)(Form, "bgWorkerKousin").IsBusy AndAlso Form.Enabled, 30000, "the screen's workers")
                Ui.PumpFor(100)
            End Sub

            Public ReadOnly Property Sheet As FarPoint.Win.Spread.SheetView
                Get
                    Return Ui.Member(Of FarPoint.Win.Spread.FpSpread)(Form, "spdMaster").ActiveSheet
                End Get
            End Property

            ''' <summary>Picks the master by its button.</summary>
            Public Sub Pick(ByVal PI_Radio As String)
                Ui.Member(Of RadioButton)(Form, PI_Radio).Checked = True
                WaitIdle()
            End Sub

            ''' <summary>The codes and names of the list as "code:name".</summary>
            Public Function Rows() As String
                ' m_cdCol is read from the form on every call because the code column depends on
                ' the master picked. The name is taken from the column right after it. Rows with a
                ' blank code, such as the trailing new row, are skipped; offices 01 and 91 give
                ' "01:本社 91:試験事業所".
                Dim cd As Integer = Ui.Member(Of Integer)(Form, "m_cdCol")
                Dim lst As New List(Of String)
                For r As Integer = 0 To Sheet.RowCount - 1
                    If Cell(r, cd) <> "" Then lst.Add(Cell(r, cd) & ":" & Cell(r, cd + 1))
                Next
                Return String.Join(" ", lst)
            End Function

            Public Function Cell(ByVal PI_Row As Integer, ByVal PI_Col As Integer) As String
                Return Sheet.Cells(PI_Row, PI_Col).Text
            End Function

            ''' <summary>
            ''' Uses the same m_cdCol lookup as Rows. It returns -1 when the code is absent, and
            ''' callers pass the result on unchecked.
            ''' </summary>
            Public Function RowOf(ByVal PI_Cd As String) As Integer
                Dim cd As Integer = Ui.Member(Of Integer)(Form, "m_cdCol")
                For r As Integer = 0 To Sheet.RowCount - 1
                    If Cell(r, cd) = PI_Cd Then Return r
                Next
                Return -1
            End Function

            Public ReadOnly Property NewRow As Integer
                Get
                    Return Sheet.RowCount - 1
                End Get
            End Property

            ''' <summary>Enters the cell and types each text into its editor with Enter, as a user does.</summary>
            Public Sub Type(ByVal PI_Row As Integer, ByVal PI_Col As Integer, ParamArray PI_Texts() As String)
                Ui.CallPrivate(Form, "ShowEditor", PI_Row, PI_Col)
                For Each t As String In PI_Texts
                    Dim ed As Control = Ui.Member(Of Control)(Form, "m_curEditor")
                    ed.Text = t
                    Ui.PressKey(ed, Keys.Enter)
                Next
            End Sub

            ''' <summary>Ticks the row's delete box with the space key.</summary>
            Public Sub TickDelete(ByVal PI_Row As Integer)
                ' Column 1 is the delete box. The space key is sent to the spread's inner MainGrid
                ' control, not to the form, after which the cell's Value reads True.
                Ui.CallPrivate(Form, "ShowEditor", PI_Row, 1)
                Ui.PressKey(Ui.Member(Of Control)(Ui.Member(Of Control)(Form, "spdMaster"), "MainGrid"), Keys.Space)
            End Sub

            Public Sub Key(ByVal PI_Key As Keys)
                ' The key goes to the form, so the form's own key handling runs the action; the
                ' wait then covers any list read or write it starts.
                Ui.PressKey(Form, PI_Key)
                WaitIdle()
            End Sub

            Public Sub Dispose() Implements IDisposable.Dispose
                ' Yes is queued before Close, so a question raised while closing is answered.
                Driver.Answer(DialogResult.Yes)
                Form.Close()
                Form.Dispose()
                Driver.Dispose()
            End Sub
        End Class

        Private Shared Function Value(ByVal PI_Sql As String, ByVal PI_Cd As String) As String
            Dim dt As DataTable = TestEnv.Query(PI_Sql, TestEnv.KaiCd, PI_Cd)
            Return If(dt.Rows.Count = 0, Nothing, CStr(dt.Rows(0)(0)))
        End Function

        Private Shared Function Tanto(ByVal PI_Cd As String) As String
            Return Value("SELECT TAN_NM + '/' + BUKA_CD + '/' + CAST(SIYO_KBN AS VARCHAR) + '/' + CAST(CNTER AS VARCHAR) FROM M29_TANTO WHERE KAISYA_CD = @p0 AND TAN_CD = @p1", PI_Cd)
        End Function

        Private Shared Function Jigyou(ByVal PI_Cd As String) As String
            ' Same shape as Tanto: name, SOUKO_CD and CNTER. Office 91 on warehouse 0001 reads
            ' "試験事業所/0001/0" after the insert.
            Return Value("SELECT JIGYOU_NM + '/' + SOUKO_CD + '/' + CAST(CNTER AS VARCHAR) FROM M20_JIGYOUSYO WHERE KAISYA_CD = @p0 AND JIGYOU_CD = @p1", PI_Cd)
        End Function

        <Fact>
        Public Sub Staff_ListAddChangeAndDelete()
            Ui.Run(Sub()
                       Screen.Clean()
                       Using s As New Screen
                           ' StartsWith leaves room for any further seeded staff after these two.
                           Assert.StartsWith("9999:システム管理者 T080:日計　太郎", s.Rows())
                           Assert.Equal("営業部", s.Cell(s.RowOf("9999"), 3))
                           Dim r As Integer = s.NewRow
                           ' Entering section code 0080 in column 2 fills its name into column 3
                           ' at once, before any F5.
                           s.Type(r, 2, "0080")
                           Assert.Equal("レンタル課", s.Cell(r, 3))
                           s.Type(r, 4, "T901", "試験　一郎")
                           s.Key(Keys.F5)
                           ' The insert stores the section 0080, SIYO_KBN 1 and CNTER 0.
                           Assert.Equal("試験　一郎/0080/1/0", Tanto("T901"))
                           Assert.StartsWith("9999:システム管理者 T080:日計　太郎 T901:試験　一郎", s.Rows())
                           ' Column 5 is the staff name. The second F5 updates the row and raises
                           ' CNTER to 1.
                           s.Type(s.RowOf("T901"), 5, "試験　次郎")
                           s.Key(Keys.F5)
                           Assert.Equal("試験　次郎/0080/1/1", Tanto("T901"))
                           ' The third F5 deletes the ticked row with no message, and the row is
                           ' gone from both the table and the sheet.
                           s.TickDelete(s.RowOf("T901"))
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.Equal("", s.Driver.AllMessages())
                           Assert.Null(Tanto("T901"))
                           Assert.DoesNotContain("T901", s.Rows())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Staff_DeleteOfStaffThatACustomerNames_IsRefusedByTheClass()
            Ui.Run(Sub()
                       Screen.Clean()
                       TestEnv.Exec("INSERT INTO M29_TANTO (KAISYA_CD, TAN_CD, TAN_NM, TAN_RM, BUKA_CD, SIYO_KBN) VALUES (@p0, 'T902', N'得意先の担当', N'担当', '0001', 1)", TestEnv.KaiCd)
                       ' The customer's EIG_TNT_CD names T902. The screen's refusal to delete
                       ' depends on this link.
                       TestEnv.Exec("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_RM, SEQSK_CD, EIG_TNT_CD, SIYO_KBN) VALUES (@p0, 'M29C1', N'試験得意先', N'試験', 'M29C1', 'T902', 1)", TestEnv.KaiCd)
                       Using s As New Screen
                           s.TickDelete(s.RowOf("T902"))
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.Equal("この担当者は得意先マスタで使用されているため削除できません(担当者コード[T902])", s.Driver.AllMessages())
                           ' The refused delete leaves the stored row as inserted, with CNTER
                           ' still 0.
                           Assert.Equal("得意先の担当/0001/1/0", Tanto("T902"))
                           Assert.True(CBool(s.Sheet.Cells(s.RowOf("T902"), 1).Value), "the tick stays for another try")
                       End Using
                       ' Cleans again so the customer that blocks deletion does not stay until the
                       ' next test's Clean.
                       Screen.Clean()
                   End Sub)
        End Sub

        <Fact>
        Public Sub Offices_ListAddChangeAndDelete()
            Ui.Run(Sub()
                       Screen.Clean()
                       Using s As New Screen
                           ' radTaisyo1 switches to offices. Column 6 of seeded office 01 shows
                           ' 本社倉庫.
                           s.Pick("radTaisyo1")
                           Assert.Equal("01:本社", s.Rows())
                           Assert.Equal("本社倉庫", s.Cell(0, 6))
                           Dim r As Integer = s.NewRow
                           ' Fills columns 2 to 5 of the new row. The last text, 0001, becomes the
                           ' stored SOUKO_CD.
                           s.Type(r, 2, "91", "試験事業所", "試験", "0001")
                           s.Key(Keys.F5)
                           Assert.Equal("試験事業所/0001/0", Jigyou("91"))
                           Assert.Equal("01:本社 91:試験事業所", s.Rows())
                           ' On the office sheet the name is column 3, not column 5 as on the
                           ' staff sheet. The update raises CNTER to 1.
                           s.Type(s.RowOf("91"), 3, "試験営業所")
                           s.Key(Keys.F5)
                           Assert.Equal("試験営業所/0001/1", Jigyou("91"))
                           s.TickDelete(s.RowOf("91"))
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.Equal("", s.Driver.AllMessages())
                           Assert.Null(Jigyou("91"))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Offices_DeleteOfAnOfficeInUse_IsRefusedByTheClass()
            Ui.Run(Sub()
                       ' No Clean here: only seeded office 01 is touched, and the refused delete
                       ' writes nothing.
                       Using s As New Screen
                           s.Pick("radTaisyo1")
                           s.TickDelete(s.RowOf("01"))
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           ' A pattern is used because the text between the office and the usage
                           ' phrase is not fixed; the frame and code 01 are.
                           Assert.Matches("^この事業所は.+で使用されているため削除できません\(事業所コード\[01\]\)$", s.Driver.AllMessages())
                           Assert.Equal("本社/0001/0", Jigyou("01"))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Staff_F5_KeepsATypedPasswordAndAnUnchangedOne()
            Ui.Run(Sub()
                       Screen.Clean()
                       ' Seeds T905 with the stored password abc1.
                       TestEnv.Exec("INSERT INTO M29_TANTO (KAISYA_CD, TAN_CD, TAN_NM, TAN_RM, BUKA_CD, PASS, SIYO_KBN) VALUES (@p0, 'T905', N'試験　五郎', N'五郎', '0001', 'abc1', 1)", TestEnv.KaiCd)
                       Using s As New Screen
                           ' The new row T904 is filled across columns 4 to 7, ending with the
                           ' password PASS1234 in column 7.
                           s.Type(s.NewRow, 4, "T904", "試験　四郎", "四郎", "PASS1234")
                           ' T905 is changed only in column 6, so its update must keep the stored
                           ' password abc1.
                           s.Type(s.RowOf("T905"), 6, "五")
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.Equal("PASS1234", Value("SELECT PASS FROM M29_TANTO WHERE KAISYA_CD = @p0 AND TAN_CD = @p1", "T904"))
                           Assert.Equal("abc1", Value("SELECT PASS FROM M29_TANTO WHERE KAISYA_CD = @p0 AND TAN_CD = @p1", "T905"))
                       End Using
                       Screen.Clean()
                   End Sub)
        End Sub

        <Fact>
        Public Sub Staff_NewWithoutName_IsRefusedAndNothingIsWritten()
            Ui.Run(Sub()
                       Screen.Clean()
                       Using s As New Screen
                           ' Only the code is typed in column 4, with no name. F5 refuses the row
                           ' and writes nothing.
                           s.Type(s.NewRow, 4, "T903")
                           s.Key(Keys.F5)
                           s.Driver.Check()
                           Assert.Equal("担当者名を入力して下さい。", s.Driver.AllMessages())
                           Assert.Null(Tanto("T903"))
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
