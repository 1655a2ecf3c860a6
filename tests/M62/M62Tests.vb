Imports System.IO
Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports MiteRio
Imports OfficeOpenXml
Imports Xunit

Namespace M62

    ''' <summary>
    ''' 商品種別登録 (M62): the screen as FkHb_M62.exe shows it (the product types of db/data.sql),
    ''' a new type saved with F5, changed and deleted, F6's reload, F10's sheet, and the checks of F5.
    ''' </summary>
    <Collection("M62")>
    Public Class M62Tests
        Implements IDisposable

        ''' <summary>
        ''' Field initialisers run before the constructor body, so the globals are captured before
        ''' SetStartValues changes them, and Dispose puts them back once the test is done.
        ''' </summary>
        Private ReadOnly m_saved As Dictionary(Of Reflection.FieldInfo, Object) = TestEnv.SaveGlobals()

        Public Sub New()
            ' The last argument is a folder path under the temp directory that carries this
            ' process's id, so test runs in separate processes get separate folders.
            TestEnv.SetStartValues("TM62", "PCM62", "M62", TestEnv.BinDir, Path.Combine(Path.GetTempPath(), "MiteRio.Tests.M62." & Process.GetCurrentProcess().Id))
            ' Built from gstrMyRegDirNm as it stands after SetStartValues, so this line must stay
            ' below that call.
            FK01.gstrMyPgIniFullPath = Path.Combine(FK01.gstrMyRegDirNm, "FkHb_M62.ini")
            ' The shared connection is set before ReadCompany and before any screen opens.
            FK01.gcnnMain = TestEnv.Db
            TestEnv.ReadCompany()
            ' Undo also runs at the start, so rows that an earlier run stopped short of removing
            ' do not change what these tests see.
            Undo()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Undo()
            TestEnv.RestoreGlobals(m_saved)
        End Sub

        ''' <summary>
        ''' Undo removes only product type 901, the one code the tests add, and the active-program
        ''' row whose TANID matches the first value given to SetStartValues. The rows of db/data.sql
        ''' are left alone.
        ''' </summary>
        Private Shared Sub Undo()
            TestEnv.Exec("DELETE FROM M62_HIN_SYU WHERE KAISYA_CD = @p0 AND HIN_SYU_CD = '901'", TestEnv.KaiCd)
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TM62'", TestEnv.KaiCd)
        End Sub

        ''' <summary>The screen with its list read, and a driver for its messages.</summary>
        Private NotInheritable Class Screen
            Implements IDisposable
            ''' <summary>
            ''' The form is created with the Screen object but is not shown until the constructor
            ''' runs.
            ''' </summary>
            Public ReadOnly Form As New FRM_M62_001
            Public ReadOnly Driver As New ModalDriver

            ''' <summary>
            ''' The constructor waits until the list has been read, so every test starts on a filled
            ''' sheet.
            ''' </summary>
            Public Sub New()
                Form.Show()
                WaitIdle()
            End Sub

            ''' <summary>
            ''' A short pump lets the form start its work. The pump then waits, with a limit of
            ''' 20000, until the form is enabled and both background workers are idle. A last short
            ''' pump runs whatever those workers posted back after they finished.
            ''' </summary>
            Public Sub WaitIdle()
                Ui.PumpFor(100)
                Ui.Pump(Function() Form.Enabled AndAlso Not Ui.Member(Of System.ComponentModel.BackgroundWorker)(Form, "bgWorkerHyoji").IsBusy AndAlso Not Ui.Member(Of System.ComponentModel.BackgroundWorker)(Form, "bgWorkerKousin").IsBusy, 20000, "the list")
                Ui.PumpFor(100)
            End Sub

            ''' <summary>
            ''' The sheet is looked up again on each read, so a sheet that a reload replaces is
            ''' never held past that reload.
            ''' </summary>
            Public ReadOnly Property Sheet As SheetView
                Get
                    Return Ui.Find(Of FpSpread)(Form, "spdMaster").ActiveSheet
                End Get
            End Property

            ''' <summary>
            ''' Rows are matched by the text of the code column, and the first match wins. The
            ''' result is -1 when no row has the code, and callers must check for that before they
            ''' index the sheet.
            ''' </summary>
            Public Function RowOf(ByVal PI_Cd As String) As Integer
                For r As Integer = 0 To Sheet.RowCount - 1
                    If Sheet.Cells(r, FRM_M62_001.enmCol.Cd).Text = PI_Cd Then Return r
                Next
                Return -1
            End Function

            ''' <summary>Enters the cell, types into its editor and leaves it, as a user does.</summary>
            Public Sub Type(ByVal PI_Row As Integer, ByVal PI_Col As FRM_M62_001.enmCol, ByVal PI_Text As String)
                ' The form's private editor methods are used instead of cell values, so the form's
                ' own code runs on each edit.
                Ui.CallPrivate(Form, "ShowEditor", PI_Row, CInt(PI_Col))
                ' m_curEditor is the control that ShowEditor has just put over the cell. Its text
                ' is what HideEditor reads back when True is passed.
                Ui.Member(Of Control)(Form, "m_curEditor").Text = PI_Text
                Ui.CallPrivate(Form, "HideEditor", True)
            End Sub

            ''' <summary>
            ''' Each key press waits for the form to become idle, so a save or reload started by F5
            ''' or F6 has ended before the test asserts.
            ''' </summary>
            Public Sub Key(ByVal PI_Key As Keys)
                Ui.PressKey(Form, PI_Key)
                WaitIdle()
            End Sub

            ''' <summary>
            ''' A Yes answer is queued first, so any confirmation that Close raises is answered. The
            ''' driver is disposed last, after the form is gone.
            ''' </summary>
            Public Sub Dispose() Implements IDisposable.Dispose
                Driver.Answer(DialogResult.Yes)
                Form.Close()
                Form.Dispose()
                Driver.Dispose()
            End Sub
        End Class

        ''' <summary>
        ''' Returns no rows once type 901 has been deleted, and the delete test relies on this.
        ''' </summary>
        Private Shared Function Saved() As DataTable
            Return TestEnv.Query("SELECT HIN_SYU_NM, HIN_SYU_RM FROM M62_HIN_SYU WHERE KAISYA_CD = @p0 AND HIN_SYU_CD = '901'", TestEnv.KaiCd)
        End Function

        <Fact>
        Public Sub Open_ListsTheProductTypes()
            Ui.Run(Sub()
                       Using s As New Screen
                           ' Row 001 comes from db/data.sql. Opening the screen must raise no
                           ' message at all.
                           Dim r As Integer = s.RowOf("001")
                           Assert.True(r >= 0)
                           Assert.Equal("レンタル商品", s.Sheet.Cells(r, FRM_M62_001.enmCol.Nm).Text)
                           Assert.Equal("使用する", s.Sheet.Cells(r, FRM_M62_001.enmCol.SiyoKbnNm).Text)
                           Assert.Equal("", s.Driver.AllMessages())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub F5_AddsChangesAndDeletesAType()
            Ui.Run(Sub()
                       Using s As New Screen
                           ' The last row of the sheet is the blank row that takes new input.
                           Dim r As Integer = s.Sheet.RowCount - 1
                           s.Type(r, FRM_M62_001.enmCol.Cd, "901")
                           s.Type(r, FRM_M62_001.enmCol.Nm, "滅損品")
                           s.Type(r, FRM_M62_001.enmCol.Rm, "滅損")
                           s.Key(Keys.F5)
                           Assert.Equal("滅損品", CStr(Saved().Rows(0)("HIN_SYU_NM")))
                           ' The row is looked up again after each save, because the position of
                           ' 901 may change once the list is read again.
                           r = s.RowOf("901")
                           s.Type(r, FRM_M62_001.enmCol.Nm, "滅損商品")
                           s.Key(Keys.F5)
                           Assert.Equal("滅損商品", CStr(Saved().Rows(0)("HIN_SYU_NM")))
                           r = s.RowOf("901")
                           ' The delete tick of the row (as its click raises ButtonClicked), then F5.
                           s.Sheet.Cells(r, FRM_M62_001.enmCol.DelBtn).Value = True
                           ' The event args carry no editor, only the row and column, which is
                           ' what the handler is given here.
                           Ui.CallPrivate(s.Form, "spdMaster_ButtonClicked", Ui.Find(Of FpSpread)(s.Form, "spdMaster"),
                                          New EditorNotifyEventArgs(Nothing, Nothing, r, FRM_M62_001.enmCol.DelBtn))
                           ' Yes is queued before F5, so the save's confirmation is accepted.
                           ' Otherwise the row would stay.
                           s.Driver.Answer(DialogResult.Yes)
                           s.Key(Keys.F5)
                           ' If the delete did not happen, the collected messages are shown as the
                           ' failure text.
                           Assert.True(Saved().Rows.Count = 0, s.Driver.AllMessages())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub WithEditButNoDeleteRight_TheDeleteTickIsLocked()
            ' Rights 15: use, view, add and edit, no delete.
            TestEnv.Exec("INSERT INTO M30_KENGEN (KAISYA_CD, TAN_CD, PG_ID, KYOKA_KBN) VALUES (@p0, 'M6T1', 'M62', 15)", TestEnv.KaiCd)
            ' The rights row is removed in Finally, so a failed assertion does not leave user M6T1
            ' with rights.
            Try
                ' The operator is set before the screen opens, so the rights are read when the
                ' list is built.
                FK01.gstrInpMan = "M6T1"
                Ui.Run(Sub()
                           Using s As New Screen
                               Dim r As Integer = s.RowOf("001")
                               ' Without the delete right only the delete tick is locked. The name
                               ' cell stays open for editing.
                               Assert.True(s.Sheet.Cells(r, FRM_M62_001.enmCol.DelBtn).Locked)
                               Assert.False(s.Sheet.Cells(r, FRM_M62_001.enmCol.Nm).Locked)
                           End Using
                       End Sub)
            Finally
                TestEnv.Exec("DELETE FROM M30_KENGEN WHERE KAISYA_CD = @p0 AND TAN_CD = 'M6T1'", TestEnv.KaiCd)
            End Try
        End Sub

        <Fact>
        Public Sub F5_AnEmptyAbbreviationTakesTheNameAsItsBoxHoldsIt()
            Ui.Run(Sub()
                       Using s As New Screen
                           Dim r As Integer = s.Sheet.RowCount - 1
                           ' The abbreviation column is never typed, so it is still empty when F5
                           ' runs.
                           s.Type(r, FRM_M62_001.enmCol.Cd, "901")
                           s.Type(r, FRM_M62_001.enmCol.Nm, "SHOMO")
                           s.Key(Keys.F5)
                           ' An empty abbreviation must not cause any message.
                           Assert.Equal("", s.Driver.AllMessages())
                           ' 略名 holds 4 characters: the name comes in cut to them.
                           Assert.Equal("SHOM", CStr(Saved().Rows(0)("HIN_SYU_RM")))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub F6_AsksThenReadsTheListAgain()
            Ui.Run(Sub()
                       Using s As New Screen
                           Dim r As Integer = s.RowOf("001")
                           ' This edit makes the sheet dirty, so F6 has to ask before it reloads.
                           s.Type(r, FRM_M62_001.enmCol.Nm, "貸出品")
                           ' Answering No to F6's question keeps the edit on the sheet.
                           s.Driver.Answer(DialogResult.No)
                           s.Key(Keys.F6)
                           Assert.Equal("貸出品", s.Sheet.Cells(s.RowOf("001"), FRM_M62_001.enmCol.Nm).Text)
                           ' Answering Yes throws the edit away and reads the saved name again.
                           s.Driver.Answer(DialogResult.Yes)
                           s.Key(Keys.F6)
                           Assert.Contains("入力内容を破棄し、再読み込みを行います。よろしいですか？", s.Driver.AllMessages())
                           Assert.Equal("レンタル商品", s.Sheet.Cells(s.RowOf("001"), FRM_M62_001.enmCol.Nm).Text)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub F10_Excel_ListsTheTypes()
            ' A unique name in the temp directory, so the File.Exists check can only pass for this
            ' run's output.
            Dim outFile As String = Path.Combine(Path.GetTempPath(), "M62_" & Guid.NewGuid().ToString("N") & ".xlsx")
            Ui.Run(Sub()
                       ' The file dialog driver answers F10's save dialog with outFile and records
                       ' that it was asked.
                       Using s As New Screen, dlg As New LG83.FileDialogDriver(outFile)
                           s.Key(Keys.F10)
                           Assert.True(dlg.Answered)
                           Assert.True(File.Exists(outFile), s.Driver.AllMessages())
                       End Using
                   End Sub)
            ' The workbook is read after Ui.Run has returned, so the screen and its output are
            ' already closed.
            Using p As New ExcelPackage(New FileInfo(outFile))
                ' The texts of all cells are joined with "|", so each Contains check can match a
                ' name in any cell.
                Dim text As String = String.Join("|", p.Workbook.Worksheets(1).Cells.Select(Function(c) c.Text))
                Assert.Contains("レンタル商品", text)
                Assert.Contains("販売商品", text)
            End Using
        End Sub

        <Fact>
        Public Sub F5_RefusesARowWithoutCodeOrName()
            Ui.Run(Sub()
                       Using s As New Screen
                           Dim r As Integer = s.Sheet.RowCount - 1
                           ' A row with only a name must be refused, with the message about the
                           ' missing code.
                           s.Type(r, FRM_M62_001.enmCol.Nm, "名前だけ")
                           s.Key(Keys.F5)
                           Assert.Contains("商品種別コードを入力してください。", s.Driver.AllMessages())
                           ' The same row is given a code and its name is cleared, so the second
                           ' F5 meets the missing-name check instead.
                           s.Type(r, FRM_M62_001.enmCol.Cd, "901")
                           s.Type(r, FRM_M62_001.enmCol.Nm, "")
                           s.Key(Keys.F5)
                           ' Messages build up across both F5 presses, which is why Contains is
                           ' used rather than Equal.
                           Assert.Contains("商品種別名を入力して下さい。", s.Driver.AllMessages())
                           ' Neither refused save may write type 901.
                           Assert.Equal(0, Saved().Rows.Count)
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
