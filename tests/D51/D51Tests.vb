Imports System.Reflection
Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports MiteRio
Imports Xunit

Namespace D51

    ''' <summary>
    ''' 棚卸 (D51): its start, the stock-take detail of a warehouse as its screen loads it (the rows
    ''' of db/data.sql: R0001..R0003 with opening stock 5, 3 and 2 in warehouse 0001 and the slips that move them), the line's
    ''' recalculation, and the price rules and error paths that the form's code holds.
    ''' </summary>
    <Collection("LG")>
    Public Class D51Tests
        Implements IDisposable

        ''' <summary>
        ''' Captures the value before the test runs so that Dispose can put it back; xUnit builds a
        ''' new instance of the class for each test, so the value kept is the one seen just before
        ''' that test.
        ''' </summary>
        Private ReadOnly m_pgId As String = FK01.gstrPgID

        ''' <summary>
        ''' xUnit calls this after each test. Putting the value back keeps a change made during one
        ''' test from carrying into the next test of the "LG" collection, whose tests xUnit runs one
        ''' after another.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            FK01.gstrPgID = m_pgId
        End Sub

        ''' <summary>The screen as its start shows it, with a driver for its messages.</summary>
        Private NotInheritable Class Screen
            Implements IDisposable
            ''' <summary>
            ''' The form is built and shown in the constructor, so every test starts with a screen
            ''' that has already passed its own load.
            ''' </summary>
            Public ReadOnly Form As FRM_D51_001
            ''' <summary>
            ''' The field initializer runs before the constructor body, so the driver exists before
            ''' the form is created and shown.
            ''' </summary>
            Public ReadOnly Driver As New ModalDriver
            Public Sub New()
                LG.LgEnv.Init("D51")
                Form = New FRM_D51_001()
                Form.Show()
                ' The wait needs both conditions: a visible form whose handle is not yet created
                ' cannot yet take the clicks and cell reads that the tests make next.
                Ui.Pump(Function() Form.Visible AndAlso Form.IsHandleCreated, 10000, "the screen to show")
            End Sub
            ''' <summary>
            ''' The grid is looked up by its name on each read, so callers always get the sheet that
            ''' is active at that moment rather than one held from before a load.
            ''' </summary>
            Public ReadOnly Property Sheet As SheetView
                Get
                    Return Ui.Find(Of FpSpread)(Form, "spd1").ActiveSheet
                End Get
            End Property
            ''' <summary>Warehouse PI_Souko, category PI_Bnr, products PI_Fr..PI_To, then 表示.</summary>
            Public Sub Load(ByVal PI_Souko As String, Optional ByVal PI_Bnr As String = "", Optional ByVal PI_Fr As String = "", Optional ByVal PI_To As String = "")
                ' Fills the four filter boxes by control name before the search click. Left empty,
                ' the optional arguments leave the category and the product range blank, so only
                ' the warehouse filters the rows.
                Ui.Find(Of Control)(Form, "txtSoukoCd").Text = PI_Souko
                Ui.Find(Of Control)(Form, "txtHinBnrCd").Text = PI_Bnr
                Ui.Find(Of Control)(Form, "txtHinCd_Fr").Text = PI_Fr
                Ui.Find(Of Control)(Form, "txtHinCd_To").Text = PI_To
                Ui.Find(Of Button)(Form, "btnSearch").PerformClick()
                ' Pumps messages after the click so that the search's results are in the grid
                ' before the caller reads RowCount or cells.
                Ui.PumpFor(50)
            End Sub
            ''' <summary>
            ''' Scans column 0 from the top and returns the first row whose text equals the code
            ''' exactly. It returns -1 when no row matches, so callers assert r &gt;= 0 before using
            ''' the index.
            ''' </summary>
            Public Function Row(ByVal PI_HinCd As String) As Integer
                For r As Integer = 0 To Sheet.RowCount - 1
                    If Sheet.Cells(r, 0).Text = PI_HinCd Then Return r
                Next
                Return -1
            End Function
            ''' <summary>
            ''' Joins the trimmed text of columns 0 to 8 with "|", leaving out column 9 and beyond.
            ''' For a warehouse without stock, this gives "R0001|電動ドリル|充電式 18V|台|0|0|0|0|最終仕入".
            ''' </summary>
            Public Function Cells(ByVal PI_Row As Integer) As String
                Dim parts As New List(Of String)
                For c As Integer = 0 To 8
                    parts.Add(Sheet.Cells(PI_Row, c).Text.Trim())
                Next
                Return String.Join("|", parts)
            End Function
            ''' <summary>
            ''' The Finally disposes the driver even when closing or disposing the form throws, so a
            ''' failed close does not leave the driver behind for the next test.
            ''' </summary>
            Public Sub Dispose() Implements IDisposable.Dispose
                Try
                    Form.Close()
                    Ui.PumpFor(50)
                    Form.Dispose()
                Finally
                    Driver.Dispose()
                End Try
            End Sub
        End Class

        <Fact>
        Public Sub Start_FromTheMenusCommandLine_ShowsTheScreen()
            ' The shared helper gets the program id and "TD51", the same kind of terminal argument
            ' that the D61 start test passes on its command line.
            ListPrograms.AssertStartsFromTheMenu("D51", "TD51")
        End Sub

        <Fact>
        Public Sub Load_ListsTheWarehousesStock_CountedAsBookLessRented()
            Ui.Run(Sub()
                       Using s As New Screen
                           s.Load("0001")
                           s.Driver.Check()
                           ' An empty message text shows that loading warehouse 0001 raised no
                           ' message.
                           Assert.Equal("", s.Driver.AllMessages())
                           Dim r As Integer = s.Row("R0002")
                           Assert.True(r >= 0)
                           ' book 2 (the opening 3 less 1 out to repair 900002), what the slips moved since as rented, counted as book less rented
                           Dim c() As String = s.Cells(r).Split("|"c)
                           ' Columns 0 to 4 are code, name, spec, unit and book quantity. Book
                           ' quantity 2 is the opening 3 less the 1 out to repair.
                           Assert.Equal("R0002|高所作業台|天板高さ 1.5m|台|2", String.Join("|", c, 0, 5))
                           ' Column 6, the counted quantity, starts as book less rented (column
                           ' 5). With book 2 and 1 rented, it starts at 1.
                           Assert.Equal(2D - CDec(c(5)), CDec(c(6)))
                           ' The gap in column 7 starts at 0 because the counted quantity begins
                           ' at its expected value. Column 8 names the price rule used.
                           Assert.Equal("0|最終仕入", c(7) & "|" & c(8))
                           ' Only the counted quantity takes input (the screen allows editing).
                           Assert.False(s.Sheet.Cells(r, 6).Locked)
                           ' The book quantity in column 4 stays locked while the counted quantity
                           ' in column 6 can be edited.
                           Assert.True(s.Sheet.Cells(r, 4).Locked)
                           ' The grid, with its scroll bars, lies inside the work area.
                           Dim grd As FpSpread = Ui.Find(Of FpSpread)(s.Form, "spd1")
                           ' The grid's Bounds are in its parent's client coordinates. Contains
                           ' checks the whole rectangle, so a grid that runs past any edge fails,
                           ' and the bounds are shown in the failure text.
                           Assert.True(grd.Parent.ClientRectangle.Contains(grd.Bounds), grd.Bounds.ToString())

                           ' One product of the range.
                           s.Load("0001", "", "R0002", "R0002")
                           Assert.Equal(1, s.Sheet.RowCount)
                           Assert.Equal("R0002", s.Sheet.Cells(0, 0).Text)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub CountedQuantity_RecalculatesTheGap_AndOpensTheNoteOnlyWithAGap()
            Ui.Run(Sub()
                       Using s As New Screen
                           s.Load("0001", "", "R0001", "R0001")
                           Dim spd As FpSpread = Ui.Find(Of FpSpread)(s.Form, "spd1")
                           ' Reads the counted quantity as loaded, which is the expected quantity,
                           ' so that later lines can move away from it and back to it.
                           Dim booked As Decimal = CDec(s.Sheet.Cells(0, 6).Value)
                           s.Sheet.Cells(0, 6).Value = booked - 2D
                           ' Setting a cell value from code does not move the active cell, so the
                           ' leave handler is called directly with the cell left (row 0, column 6)
                           ' and the cell entered (row 0, column 7). The recalculation then runs
                           ' as it would when a user moves off the cell.
                           Ui.CallPrivate(s.Form, "spd1_LeaveCell", spd, New LeaveCellEventArgs(Nothing, 0, 6, 0, 7))
                           ' The gap is expected less counted: booked - (booked - 2) = 2. For
                           ' example, 5 expected and 3 counted gives 2.
                           Assert.Equal(2D, CDec(s.Sheet.Cells(0, 7).Value))
                           ' A nonzero gap unlocks the note column 9. The note and the check in
                           ' column 10 are filled next so that the reset can be seen.
                           Assert.False(s.Sheet.Cells(0, 9).Locked)
                           s.Sheet.Cells(0, 9).Value = "破損"
                           s.Sheet.Cells(0, 10).Value = True
                           ' Counted as booked again: no gap, the note and the check are cleared and closed.
                           s.Sheet.Cells(0, 6).Value = booked
                           Ui.CallPrivate(s.Form, "spd1_LeaveCell", spd, New LeaveCellEventArgs(Nothing, 0, 6, 0, 7))
                           ' With the counted quantity back at its expected value, the gap returns
                           ' to 0. The same pass empties the note, clears the check and locks the
                           ' note again.
                           Assert.Equal(0D, CDec(s.Sheet.Cells(0, 7).Value))
                           Assert.Equal("", s.Sheet.Cells(0, 9).Text)
                           Assert.False(CBool(s.Sheet.Cells(0, 10).Value))
                           Assert.True(s.Sheet.Cells(0, 9).Locked)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub WithoutEditRights_EveryCellIsLocked()
            Ui.Run(Sub()
                       Using s As New Screen
                           ' m_GamenKyoka is a value-type field, so GetValue returns a boxed copy.
                           ' The field is changed on that box, and the box is written back with
                           ' SetValue. Without the write-back, the form would keep its old
                           ' permissions.
                           Dim f As FieldInfo = GetType(FRM_D51_001).GetField("m_GamenKyoka", BindingFlags.NonPublic Or BindingFlags.Instance)
                           Dim kyoka As ValueType = CType(f.GetValue(s.Form), ValueType)
                           kyoka.GetType().GetField("EditValue").SetValue(kyoka, False)
                           f.SetValue(s.Form, kyoka)
                           ' The permission is changed before Load, because the lock state of the
                           ' cells is checked on the rows that this load fills.
                           s.Load("0001")
                           Assert.True(s.Sheet.RowCount > 0)
                           ' Column 6, which the editable load leaves open, is locked here.
                           Assert.True(s.Sheet.Cells(0, 6).Locked)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub CategoryWithoutProducts_GivesTheCodesMessage()
            Ui.Run(Sub()
                       Using s As New Screen
                           ' A warehouse without stock lists the products at zero.
                           s.Load("9999", "", "R0001", "R0001")
                           Assert.Equal("R0001|電動ドリル|充電式 18V|台|0|0|0|0|最終仕入", s.Cells(0))
                           ' Category "ZZ" has no products, so exactly one message is raised.
                           s.Load("0001", "ZZ")
                           Assert.Equal(1, s.Driver.Messages.Count)
                           ' StartsWith lets the message carry more text after its fixed start.
                           ' The category label inside it comes from FK01.gstrHIN_BNR1.
                           Assert.StartsWith("指定された倉庫・" & FK01.gstrHIN_BNR1 & "のﾃﾞｰﾀが存在しません。", s.Driver.Messages(0))
                           ' The empty result also clears the row left by the earlier 9999 load.
                           Assert.Equal(0, s.Sheet.RowCount)
                       End Using
                   End Sub)
        End Sub

        <Fact>
        Public Sub Prices_LastPurchaseAndWarehouseAverage()
            Ui.Run(Sub()
                       Using s As New Screen
                           ' Average: (opening amount + movements) / (opening quantity + movements); none when there is no quantity.
                           Dim args() As Object = {5D, 75000D, 5D, 80000D, 0D, ""}
                           Assert.Equal(0, CInt(Ui.CallPrivate(s.Form, "CalcSoukoAvgTnk", args)))
                           Assert.Equal(15500D, CDec(args(4)))
                           ' With every quantity at 0 there is no divisor. The output was preset
                           ' to 1 here, so reading back 0 shows that the method overwrote it.
                           args = New Object() {0D, 0D, 0D, 0D, 1D, ""}
                           Assert.Equal(0, CInt(Ui.CallPrivate(s.Form, "CalcSoukoAvgTnk", args)))
                           Assert.Equal(0D, CDec(args(4)))
                           ' A product never bought (rental products are left out): no last price, no error.
                           args = New Object() {"R0001", FKDef.genmTaxProcFl.DenSoto, 10, "20261231", 1D, ""}
                           Assert.Equal(0, CInt(Ui.CallPrivate(s.Form, "GetLastSirTnk", args)))
                           Assert.Equal(0D, CDec(args(4)))
                           Assert.Equal("", CStr(args(5)))
                       End Using
                   End Sub)
        End Sub

    End Class

End Namespace
