Imports System.IO
Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports MiteRio
Imports OfficeOpenXml
Imports Xunit

Namespace M54

    ''' <summary>
    ''' 得意先別商品単価登録 (M54): the prices of customer T1001 (db/data.sql: A0002 at 550) read with
    ''' 単価入力へ進む, a price changed, added and deleted with F5, F6's question, F10's output dialog,
    ''' and the checks of the customer and of the lines.
    ''' </summary>
    <Collection("M54")>
    Public Class M54Tests
        Implements IDisposable

        ''' <summary>
        ''' A field initializer runs before the constructor body, so the globals are captured before
        ''' SetStartValues and the assignments below change them; Dispose puts them back for the
        ''' other tests.
        ''' </summary>
        Private ReadOnly m_saved As Dictionary(Of Reflection.FieldInfo, Object) = TestEnv.SaveGlobals()

        Public Sub New()
            ' The temporary folder carries the process ID, so separate test processes never share
            ' settings or output.
            TestEnv.SetStartValues("TM54", "PCM54", "M54", TestEnv.BinDir, Path.Combine(Path.GetTempPath(), "MiteRio.Tests.M54." & Process.GetCurrentProcess().Id))
            ' The ini path is built from gstrMyRegDirNm as it stands after SetStartValues.
            FK01.gstrMyPgIniFullPath = Path.Combine(FK01.gstrMyRegDirNm, "FkHb_M54.ini")
            FK01.gcnnMain = TestEnv.Db
            TestEnv.ReadCompany()
            Undo()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Undo()
            TestEnv.RestoreGlobals(m_saved)
        End Sub

        ''' <summary>T1001's prices as db/data.sql has them.</summary>
        Private Shared Sub Undo()
            ' The two deletes together remove every T1001 row, and A0002 is then inserted afresh.
            ' This resets a changed price, adds back a deleted one, and drops lines that a test
            ' added.
            TestEnv.Exec("DELETE FROM M54_TOKSK_HIN_TNK WHERE KAISYA_CD = @p0 AND TOKSK_CD = 'T1001' AND HIN_CD <> 'A0002'", TestEnv.KaiCd)
            TestEnv.Exec("DELETE FROM M54_TOKSK_HIN_TNK WHERE KAISYA_CD = @p0 AND TOKSK_CD = 'T1001' AND HIN_CD = 'A0002'", TestEnv.KaiCd)
            TestEnv.Exec("INSERT INTO M54_TOKSK_HIN_TNK (KAISYA_CD, TOKSK_CD, HIN_CD, URI_TNK_NUKI, URI_TNK_KOMI, INPMAN) VALUES (@p0, 'T1001', 'A0002', 550, 605, '9999')", TestEnv.KaiCd)
            ' Clears any row that a previous screen left for terminal TM54 in C14_ACTIVE_PG.
            TestEnv.Exec("DELETE FROM C14_ACTIVE_PG WHERE KAISYA_CD = @p0 AND TANID = 'TM54'", TestEnv.KaiCd)
        End Sub

        ''' <summary>The screen, a driver for its messages, and the customer's prices read as a user does.</summary>
        Private NotInheritable Class Screen
            Implements IDisposable
            Public ReadOnly Form As New FRM_M54_001
            Public ReadOnly Driver As New ModalDriver

            Public Sub New()
                Form.Show()
                ' The screen is used only after it is shown and its start-up work has finished.
                WaitIdle()
            End Sub

            Public Sub WaitIdle()
                ' The short pump first lets the messages queued by the last action run before the
                ' idle test below is made.
                Ui.PumpFor(100)
                ' Idle means that the form is enabled and neither background worker is busy. The
                ' wait gives up after 20 s; the trailing pump lets the workers' completion
                ' handlers settle.
                Ui.Pump(Function() Form.Enabled AndAlso Not Ui.Member(Of System.ComponentModel.BackgroundWorker)(Form, "bgWorkerHyoji").IsBusy AndAlso Not Ui.Member(Of System.ComponentModel.BackgroundWorker)(Form, "bgWorkerKousin").IsBusy, 20000, "the screen")
                Ui.PumpFor(100)
            End Sub

            ''' <summary>Types the customer and presses 単価入力へ進む.</summary>
            Public Sub Read(ByVal PI_TokskCd As String)
                Dim box As Ctl_GcCdBox = Ui.Find(Of Ctl_GcCdBox)(Form, "txtTokskCd")
                ' Setting Text from code is not typing, so CdCheck is called directly before the
                ' button is pressed.
                box.Text = PI_TokskCd
                box.CdCheck()
                Ui.ClickControl(Ui.Find(Of Button)(Form, "btnKakutei"))
                WaitIdle()
            End Sub

            Public ReadOnly Property Sheet As SheetView
                Get
                    Return Ui.Find(Of FpSpread)(Form, "spdMeisai").ActiveSheet
                End Get
            End Property

            Public Function RowOf(ByVal PI_HinCd As String) As Integer
                ' Linear search on the code column: the first matching row is returned, and -1
                ' when the code is not listed, which tests use to assert that a product is absent.
                For r As Integer = 0 To Sheet.RowCount - 1
                    If Sheet.Cells(r, FRM_M54_001.enmCol.HinCd).Text = PI_HinCd Then Return r
                Next
                Return -1
            End Function

            ''' <summary>Enters the cell, types into its editor and leaves it, as a user does.</summary>
            Public Sub Type(ByVal PI_Row As Integer, ByVal PI_Col As FRM_M54_001.enmCol, ByVal PI_Text As String)
                ' The screen's own private editor methods are used, so its editing logic runs on
                ' the typed text as it does for a user.
                Ui.CallPrivate(Form, "ShowEditor", PI_Row, CInt(PI_Col))
                Ui.Member(Of Control)(Form, "m_curEditor").Text = PI_Text
                Ui.CallPrivate(Form, "HideEditor", True)
            End Sub

            Public Sub Key(ByVal PI_Key As Keys)
                Ui.PressKey(Form, PI_Key)
                ' Keys such as F5 start background work, so every key press waits for the screen
                ' to become idle.
                WaitIdle()
            End Sub

            Public Sub Dispose() Implements IDisposable.Dispose
                ' A Yes is queued before Close for any question the close raises; the driver is
                ' disposed last so it is still there to answer.
                Driver.Answer(DialogResult.Yes)
                Form.Close()
                Form.Dispose()
                Driver.Dispose()
            End Sub
        End Class

        ''' <summary>T1001's price of the product without tax, -1 when it has none.</summary>
        Private Shared Function Price(ByVal PI_HinCd As String) As Decimal
            Dim t As DataTable = TestEnv.Query("SELECT URI_TNK_NUKI FROM M54_TOKSK_HIN_TNK WHERE KAISYA_CD = @p0 AND TOKSK_CD = 'T1001' AND HIN_CD = @p1", TestEnv.KaiCd, PI_HinCd)
            ' -1 marks a missing row. For example, after the F5 test deletes A0001 the query finds
            ' no rows and -1 is returned.
            Return If(t.Rows.Count = 0, -1D, CDec(t.Rows(0)(0)))
        End Function

        <Fact>
        Public Sub Read_ShowsTheCustomersPrices()
            Ui.Run(Sub()
                       Using s As New Screen
                           s.Read("T1001")
                           Dim r As Integer = s.RowOf("A0002")
                           ' The screen's messages become the failure text, so a refused read
                           ' explains a missing row.
                           Assert.True(r >= 0, s.Driver.AllMessages())
                           Assert.Equal(550D, CDec(s.Sheet.Cells(r, FRM_M54_001.enmCol.UriTnkNuki).Value))
                           ' In db/data.sql T1001 has no price for A0001, so the default list
                           ' leaves it out.
                           Assert.Equal(-1, s.RowOf("A0001"))
                           ' 全商品表示 lists the products without a price too.
                           Ui.Find(Of CheckBox)(s.Form, "chkAllHin").Checked = True
                           ' The checkbox takes effect only on the next read.
                           s.Read("T1001")
                           Assert.True(s.RowOf("A0001") >= 0, s.Driver.AllMessages())
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub F5_ChangesAddsAndDeletesPrices()
            Ui.Run(Sub()
                       Using s As New Screen
                           s.Read("T1001")
                           s.Type(s.RowOf("A0002"), FRM_M54_001.enmCol.UriTnkNuki, "600")
                           ' The last row is the empty line where a new product is entered.
                           Dim r As Integer = s.Sheet.RowCount - 1
                           s.Type(r, FRM_M54_001.enmCol.HinCd, "A0001")
                           s.Type(r, FRM_M54_001.enmCol.UriTnkNuki, "90")
                           ' One F5 saves both the changed line and the added line; the database
                           ' is checked directly.
                           s.Key(Keys.F5)
                           Assert.Equal(600D, Price("A0002"))
                           Assert.Equal(90D, Price("A0001"))
                           ' Reading again lists A0001 as a saved line, so it can be deleted.
                           s.Read("T1001")
                           r = s.RowOf("A0001")
                           s.Sheet.Cells(r, FRM_M54_001.enmCol.DelBtn).Value = True
                           ' Setting a cell Value from code raises no ButtonClicked, so the
                           ' handler is called with the arguments a click on row r's delete button
                           ' would bring.
                           Ui.CallPrivate(s.Form, "spdMeisai_ButtonClicked", Ui.Find(Of FpSpread)(s.Form, "spdMeisai"), New EditorNotifyEventArgs(Nothing, Nothing, r, FRM_M54_001.enmCol.DelBtn))
                           ' Queued before F5 so that the question raised during the save gets a
                           ' Yes.
                           s.Driver.Answer(DialogResult.Yes)
                           s.Key(Keys.F5)
                           Assert.Equal(-1D, Price("A0001"))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub F6_AsksThenGoesBackToTheCustomer()
            Ui.Run(Sub()
                       Using s As New Screen
                           s.Read("T1001")
                           ' The discard question is modal and appears inside the key press, so
                           ' its answer must be queued first.
                           s.Driver.Answer(DialogResult.Yes)
                           s.Key(Keys.F6)
                           Assert.Contains("表示内容を破棄してよろしいですか？", s.Driver.AllMessages())
                           ' An editable customer box shows that the screen is back at customer
                           ' entry.
                           Assert.False(Ui.Find(Of Ctl_GcCdBox)(s.Form, "txtTokskCd").ReadOnly)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub F10_OutputsTheCustomersPrices()
            ' A GUID makes the name unique per run; the file dialog driver answers the save dialog
            ' with it.
            Dim outFile As String = Path.Combine(Path.GetTempPath(), "M54_" & Guid.NewGuid().ToString("N") & ".xlsx")
            Ui.Run(Sub()
                       Using s As New Screen, dlg As New LG83.FileDialogDriver(outFile)
                           s.Read("T1001")
                           ' When FRM_M54_002 opens, the script checks that the customer was
                           ' carried over, asks for Excel, and closes the dialog.
                           s.Driver.When(Of FRM_M54_002)(Sub(f)
                                                             Assert.Equal("T1001", Ui.Find(Of Ctl_GcCdBox)(f, "txtTokskCd").Text)
                                                             Ui.Member(Of Button)(f, "btnExcel").PerformClick()
                                                             f.Close()
                                                         End Sub)
                           Ui.PressKey(s.Form, Keys.F10)
                           ' Instead of WaitIdle, the wait is for the script to have run and the
                           ' main form to be enabled again, with a 20 s limit.
                           Ui.Pump(Function() s.Driver.ScriptsDone AndAlso s.Form.Enabled, 20000, "the output dialog")
                           s.Driver.Check()
                           Assert.True(dlg.Answered)
                       End Using
                   End Sub)
            ' The workbook is read after Ui.Run returns, once the screen is gone.
            Using p As New ExcelPackage(New FileInfo(outFile))
                Dim ws As ExcelWorksheet = p.Workbook.Worksheets(1)
                ' Row 2 is the first line under the header: A0002's code in column 3 and its price
                ' of 550 in column 6.
                Assert.Equal("A0002", ws.Cells(2, 3).Text)
                Assert.Equal("550", ws.Cells(2, 6).Text)
            End Using
        End Sub

        <Fact>
        Public Sub EndKey_GoesToTheLastVisibleColumn()
            Ui.Run(Sub()
                       Using s As New Screen
                           s.Read("T1001")
                           Dim r As Integer = s.RowOf("A0002")
                           Assert.True(r >= 0, s.Driver.AllMessages())
                           ' The editor is opened on the code cell, so End starts from a known
                           ' column.
                           Ui.CallPrivate(s.Form, "ShowEditor", r, CInt(FRM_M54_001.enmCol.HinCd))
                           Ui.PressKey(Ui.Find(Of FpSpread)(s.Form, "spdMeisai"), Keys.End)
                           Ui.PumpFor(50)
                           Dim col As Integer = Ui.Member(Of Integer)(s.Form, "m_curCol")
                           Assert.True(col > FRM_M54_001.enmCol.HinCd, CStr(col))
                           ' The column reached must lie right of the code column and be visible,
                           ' so hidden columns are skipped.
                           Assert.True(s.Sheet.Columns(col).Visible, CStr(col))
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Checks_RefuseAMissingCustomerAndBadLines()
            Ui.Run(Sub()
                       Using s As New Screen
                           ' An empty customer is refused before any prices are read.
                           s.Read("")
                           Assert.Contains("得意先を入力して下さい", s.Driver.AllMessages())
                           s.Read("T1001")
                           Dim r As Integer = s.Sheet.RowCount - 1
                           ' A0002 is already a line, so the new line duplicates it.
                           s.Type(r, FRM_M54_001.enmCol.HinCd, "A0002")
                           s.Key(Keys.F5)
                           Assert.Contains("商品ｺｰﾄﾞが重複しています", s.Driver.AllMessages())
                           ' The refused save writes nothing, so the price is still 550.
                           Assert.Equal(550D, Price("A0002"))
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
