Imports System.IO
Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports MiteRio
Imports Xunit

''' <summary>
''' The master history look-ups 得意先履歴照会 (MR32), 仕入先履歴照会 (MR42) and 商品履歴照会 (MR52):
''' one screen on three history tables, run as a user runs it (the form on the tests' UI thread,
''' terminal T&lt;PG&gt;). db/data.sql holds a master row registered and changed once (Cd: Field
''' OldVal -&gt; NewVal); a change saved through the master's own class (as its registration
''' screen saves) shows as the newest entry.
''' </summary>
Public MustInherit Class MasterHistoryTests(Of TForm As {Form, New})

    ''' <summary>
    ''' PgID builds the terminal T&lt;PgID&gt;, the PC name PC&lt;PgID&gt;, the work folder and the
    ''' settings file FkHb_&lt;PgID&gt;.ini, so MR42 runs as terminal TMR42 with FkHb_MR42.ini.
    ''' </summary>
    Protected MustOverride ReadOnly Property PgID As String
    Protected MustOverride ReadOnly Property PgNm As String
    ''' <summary>The code registered and changed once in db/data.sql, the field changed, its values before and after.</summary>
    Protected MustOverride ReadOnly Property Cd As String
    ''' <summary>
    ''' Field must be the exact text the screen puts in the hidden column 0 of the grid, since
    ''' FieldRow matches it there; OldVal and NewVal are compared with the text of columns 2 and 3.
    ''' </summary>
    Protected MustOverride ReadOnly Property Field As String
    Protected MustOverride ReadOnly Property OldVal As String
    Protected MustOverride ReadOnly Property NewVal As String
    ''' <summary>A code of db/data.sql without history, whose ChangeField the change test sets (and puts back).</summary>
    Protected MustOverride ReadOnly Property ChangeCd As String
    ''' <summary>
    ''' ChangeField picks the grid row in the change test and also names the column the cleanup
    ''' UPDATE writes on the master table, so an override must be a real column of that table.
    ''' </summary>
    Protected Overridable ReadOnly Property ChangeField As String
        Get
            Return Field
        End Get
    End Property
    ''' <summary>Saves ChangeField of PI_Cd through the master's class; returns the value it had.</summary>
    Protected MustOverride Function SaveField(ByVal PI_Cd As String, ByVal PI_Value As String) As String
    ''' <summary>The history table and its code column.</summary>
    Protected MustOverride ReadOnly Property LogTable As String
    ''' <summary>
    ''' LogTable and KeyCol go into the cleanup SQL as text, not as parameters, and TableOf derives
    ''' the master table's name from LogTable.
    ''' </summary>
    Protected MustOverride ReadOnly Property KeyCol As String

    ''' <summary>
    ''' One shown TForm with the FK01 globals set before the form is created; the tests open it in
    ''' Using, so Dispose closes the form and then the driver.
    ''' </summary>
    Protected NotInheritable Class Screen
        Implements IDisposable
        ''' <summary>
        ''' The field initializer runs before the constructor's body, so the driver already exists
        ''' when the form is shown and loads.
        ''' </summary>
        Public ReadOnly Driver As New ModalDriver
        Public ReadOnly Form As TForm

        Public Sub New(ByVal PI_PgID As String, ByVal PI_PgNm As String)
            ' Named by program and process id, so two programs or two test processes never share a
            ' folder.
            Dim work As String = Path.Combine(Path.GetTempPath(), "MiteRio.Tests." & PI_PgID & "." & Process.GetCurrentProcess().Id)
            Directory.CreateDirectory(work)
            TestEnv.SetStartValues("T" & PI_PgID, "PC" & PI_PgID, PI_PgID, TestEnv.BinDir, work)
            ' A second Screen builds this same path, and the Closing test reads it after the form
            ' is gone, which is how the column widths carry over.
            FK01.gstrMyPgIniFullPath = Path.Combine(FK01.gstrMyRegDirNm, "FkHb_" & PI_PgID & ".ini")
            ' The first Screen of the process opens the connection, and later ones reuse it.
            If FK01.gcnnMain Is Nothing Then FK01.gcnnMain = TestEnv.Connect()
            TestEnv.ReadCompany()
            FK01.gstrPgNm = PI_PgNm
            Form = New TForm()
            Form.Show()
            ' Controls are touched only once the form is visible with a handle; the extra 100 ms
            ' lets messages queued by its load run first.
            Ui.Pump(Function() Form.Visible AndAlso Form.IsHandleCreated, 10000, "the screen to show")
            Ui.PumpFor(100)
        End Sub

        Public Function Ctl(Of T As Control)(ByVal PI_Name As String) As T
            Return Ui.Find(Of T)(Form, PI_Name)
        End Function

        ''' <summary>A code typed into the code box and Enter pressed there.</summary>
        Public Sub EnterCd(ByVal PI_Cd As String)
            Dim box As Control = Ctl(Of Control)("txtCd")
            ' Focus comes first so the key lands on a focused box; the 50 ms pump lets the screen
            ' act on Enter before the caller reads labels or the grid.
            box.Focus()
            box.Text = PI_Cd
            Ui.PressKey(box, Keys.Enter)
            Ui.PumpFor(50)
        End Sub

        Public Function Text(ByVal PI_Name As String) As String
            Return Ctl(Of Control)(PI_Name).Text
        End Function

        Public ReadOnly Property Sheet As SheetView
            Get
                Return Ctl(Of FpSpread)("spd1").ActiveSheet
            End Get
        End Property

        ''' <summary>The grid row of a field (its name in the hidden column 0).</summary>
        Public Function FieldRow(ByVal PI_Field As String) As Integer
            ' The first row whose column 0 text equals the field wins; with none, the exception
            ' fails the test with the field's name instead of a bad index later.
            For r As Integer = 0 To Sheet.RowCount - 1
                If Sheet.Cells(r, 0).Text = PI_Field Then Return r
            Next
            Throw New Xunit.Sdk.XunitException("no grid row for " & PI_Field)
        End Function

        ''' <summary>
        ''' Close runs the form's own closing code, whose ini write the Closing test checks, and the
        ''' pump lets it finish before Dispose; Finally disposes the driver even if closing throws.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Try
                If Not Form.IsDisposed Then
                    Form.Close()
                    Ui.PumpFor(50)
                    Form.Dispose()
                End If
            Finally
                Driver.Dispose()
            End Try
        End Sub
    End Class

    ''' <summary>
    ''' Starts the program through ProgramStart with the id and the terminal T&lt;PgID&gt;, the same
    ''' pair the Screen constructor uses.
    ''' </summary>
    <Fact>
    Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
        ProgramStart.AssertShows(PgID, "T" & PgID)
    End Sub

    ''' <summary>
    ''' Cd has two entries, registration and one change, so the screen opens on the newest: '  2/
    ''' 2' with Next off. Prev moves to '  1/  2', where the registration has no after-image, so
    ''' column 3 is hidden and Prev turns off; Next brings the change back.
    ''' </summary>
    <Fact>
    Public Sub Code_OpensOnTheNewestEntry_AndTheButtonsBrowse()
        Ui.Run(Sub()
                   Using s As New Screen(PgID, PgNm)
                       s.EnterCd(Cd)
                       s.Driver.Check()
                       Assert.Empty(s.Driver.Messages)
                       ' The change: the value before, and after it in red.
                       Assert.Equal("変更", s.Text("lblLogFl"))
                       Assert.Equal("  2/  2", s.Text("lblCounter"))
                       Assert.Equal("システム管理者", s.Text("lblInpman"))
                       ' r is reused for the registration entry, so the field must keep the same
                       ' grid row across entries.
                       Dim r As Integer = s.FieldRow(Field)
                       Assert.Equal(OldVal, s.Sheet.Cells(r, 2).Text)
                       Assert.Equal(NewVal, s.Sheet.Cells(r, 3).Text)
                       Assert.Equal(Drawing.Color.Red, s.Sheet.Cells(r, 3).ForeColor)
                       Assert.True(s.Sheet.Columns(3).Visible)
                       Assert.False(s.Ctl(Of Button)("btnAfter").Enabled)
                       ' < : the registration, with no after-image column.
                       s.Ctl(Of Button)("btnPrev").PerformClick()
                       Assert.Equal("新規", s.Text("lblLogFl"))
                       Assert.Equal("  1/  2", s.Text("lblCounter"))
                       Assert.Equal(OldVal, s.Sheet.Cells(r, 2).Text)
                       Assert.False(s.Sheet.Columns(3).Visible)
                       Assert.False(s.Ctl(Of Button)("btnPrev").Enabled)
                       s.Ctl(Of Button)("btnAfter").PerformClick()
                       Assert.Equal("変更", s.Text("lblLogFl"))
                   End Using
               End Sub)
    End Sub

    ''' <summary>
    ''' Enter on an empty code gives no message; a code with no history, shown through the display
    ''' button, gives exactly one message, leaves the grid hidden and the form enabled.
    ''' </summary>
    <Fact>
    Public Sub NoHistory_SaysSo_AndEnterOnAnEmptyCodeDoesNothing()
        Ui.Run(Sub()
                   Using s As New Screen(PgID, PgNm)
                       s.EnterCd("")
                       Assert.Empty(s.Driver.Messages)
                       s.Ctl(Of Control)("txtCd").Text = "ZZ9999"
                       s.Ctl(Of Button)("btnHyoji").PerformClick()
                       Ui.PumpFor(50)
                       s.Driver.Check()
                       Assert.Equal("変更履歴はありませんでした", s.Driver.AllMessages())
                       Assert.False(s.Ctl(Of FpSpread)("spd1").Visible)
                       Assert.True(s.Form.Enabled)
                   End Using
               End Sub)
    End Sub

    ''' <summary>
    ''' With the code box empty the display button opens FRM_FK02_001; the first script presses its
    ''' search, the second waits for the list, marks Cd and presses OK, after which txtCd holds Cd
    ''' and the newest of its two entries shows.
    ''' </summary>
    <Fact>
    Public Sub EmptyCode_Hyoji_OpensTheLookup_AndThePickShowsItsHistory()
        Ui.Run(Sub()
                   Using s As New Screen(PgID, PgNm)
                       s.Driver.When(Of FRM_FK02_001)(
                           Sub(d) Ui.Find(Of Button)(d, "btnSearchF4").PerformClick(),
                           Sub(d)
                               Dim spd As FpSpread = Ui.Find(Of FpSpread)(d, "spdMain")
                               Ui.Pump(Function() spd.ActiveSheet.RowCount > 0, 10000, "the lookup's list")
                               Ui.PumpFor(200)
                               For row As Integer = 0 To spd.ActiveSheet.RowCount - 1
                                   For c As Integer = 0 To spd.ActiveSheet.ColumnCount - 1
                                       ' Every cell whose trimmed text equals Cd becomes active in
                                       ' turn, so the last match stands; with no match the active
                                       ' cell stays where the list put it.
                                       If spd.ActiveSheet.Cells(row, c).Text.Trim() = Cd Then spd.ActiveSheet.SetActiveCell(row, c)
                                   Next
                               Next
                               Ui.Find(Of Button)(d, "btnOk").PerformClick()
                           End Sub)
                       s.Ctl(Of Button)("btnHyoji").PerformClick()
                       Ui.Pump(Function() s.Driver.ScriptsDone, 20000, "the lookup")
                       Ui.PumpFor(100)
                       s.Driver.Check()
                       Assert.Equal(Cd, s.Text("txtCd"))
                       Assert.Equal("変更", s.Text("lblLogFl"))
                       Assert.Equal("  2/  2", s.Text("lblCounter"))
                   End Using
               End Sub)
    End Sub

    ''' <summary>
    ''' ChangeCd starts without history, so one save makes it the only entry, '  1/  1', with the
    ''' old value before and MR-TEST after.
    ''' </summary>
    <Fact>
    Public Sub ChangeSavedThroughTheMaster_IsItsNewestEntry()
        ' was stays Nothing if SaveField fails before returning; the cleanup then writes no value
        ' back but still removes the history rows.
        Dim was As String = Nothing
        Try
            Ui.Run(Sub()
                       Using s As New Screen(PgID, PgNm)
                           was = SaveField(ChangeCd, "MR-TEST")
                           s.EnterCd(ChangeCd)
                           s.Driver.Check()
                           Assert.Equal("変更", s.Text("lblLogFl"))
                           Assert.Equal("  1/  1", s.Text("lblCounter"))
                           Dim r As Integer = s.FieldRow(ChangeField)
                           Assert.Equal(was, s.Sheet.Cells(r, 2).Text)
                           Assert.Equal("MR-TEST", s.Sheet.Cells(r, 3).Text)
                       End Using
                   End Sub)
        Finally
            ' The old value goes back by plain SQL on the master table (MR42_SIRSK_LOG gives
            ' M42_SIRSK); then every history row of ChangeCd in the company, the save's included,
            ' is deleted so the next run finds none.
            If was IsNot Nothing Then TestEnv.Exec("UPDATE " & TableOf(LogTable) & " SET " & ChangeField & " = @p0 WHERE KAISYA_CD = @p1 AND " & KeyCol & " = @p2", was, TestEnv.KaiCd, ChangeCd)
            TestEnv.Exec("DELETE FROM " & LogTable & " WHERE KAISYA_CD = @p0 AND " & KeyCol & " = @p1", TestEnv.KaiCd, ChangeCd)
        End Try
    End Sub

    ''' <summary>
    ''' Column 2's width must reach the ini file, under the form's name and key ColWidthMain, when
    ''' the screen closes, and a new Screen must open with it.
    ''' </summary>
    <Fact>
    Public Sub Closing_KeepsTheWindowAndColumnSizes()
        Ui.Run(Sub()
                   Dim name As String
                   Using s As New Screen(PgID, PgNm)
                       name = s.Form.Name
                       s.Sheet.Columns(2).Width = 210
                   End Using
                   Dim v As String = ""
                   ' The test expects 0 from Com05_IniGet, with the value read into v.
                   Assert.Equal(0, Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, name, "ColWidthMain", v))
                   Assert.Equal("210", v)
                   Using s As New Screen(PgID, PgNm)
                       Assert.Equal(210, CInt(s.Sheet.Columns(2).Width))
                   End Using
               End Sub)
    End Sub

    ''' <summary>The master table of a history table (MR32_TOKSK_LOG -&gt; M32_TOKSK).</summary>
    Private Shared Function TableOf(ByVal PI_LogTable As String) As String
        ' Drops the first two characters and the last four: 'MR52_HIN_LOG' is 12 long,
        ' Substring(2, 6) gives '52_HIN', so the result is M52_HIN; a name shorter than six
        ' characters makes Substring throw.
        Return "M" & PI_LogTable.Substring(2, PI_LogTable.Length - 6)
    End Function

End Class
