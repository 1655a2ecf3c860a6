Imports System.ComponentModel
Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports MiteRio

Namespace M61

    ''' <summary>
    ''' The M61 screen as the menu starts it (PeriodPriceForm shown on the test's UI thread), with its
    ''' controls found by name, a ModalDriver for its questions and dialogs, and the waits that its
    ''' background workers need.
    ''' </summary>
    Public NotInheritable Class M61Screen
        Implements IDisposable

        ''' <summary>The grid columns (PeriodPriceForm.enmCol).</summary>
        Public Const ColDel As Integer = PeriodPriceForm.enmCol.DelBtn
        Public Const ColMon As Integer = PeriodPriceForm.enmCol.ToMon
        Public Const ColDay As Integer = PeriodPriceForm.enmCol.ToDay
        Public Const ColNm As Integer = PeriodPriceForm.enmCol.KikanNm
        Public Const ColRit As Integer = PeriodPriceForm.enmCol.Kakerit
        Public Const ColNuki As Integer = PeriodPriceForm.enmCol.TnkNuki
        Public Const ColKomi As Integer = PeriodPriceForm.enmCol.TnkKomi
        Public Const ColCnter As Integer = PeriodPriceForm.enmCol.Cnter

        Public ReadOnly Form As PeriodPriceForm
        Public ReadOnly Driver As New ModalDriver

        Public Sub New()
            M61Env.Init()
            Form = New PeriodPriceForm()
            Form.Show()
            Ui.Pump(Function() Form.Visible AndAlso Form.IsHandleCreated, 10000, "the screen to show")
            Ui.PumpFor(100)
        End Sub

        Public Function Ctl(Of T As Control)(ByVal PI_Name As String) As T
            Return Ui.Find(Of T)(Form, PI_Name)
        End Function

        Public ReadOnly Property HinCd As Ctl_GcCdBox
            Get
                Return Ctl(Of Ctl_GcCdBox)("txtHinCd")
            End Get
        End Property

        Public ReadOnly Property Grid As FpSpread
            Get
                Return Ctl(Of FpSpread)("spdMeisai")
            End Get
        End Property

        Public ReadOnly Property Sheet As SheetView
            Get
                Return Grid.ActiveSheet
            End Get
        End Property

        Public ReadOnly Property RadRit As RadioButton
            Get
                Return Ctl(Of RadioButton)("radKikanFl_Rit")
            End Get
        End Property

        Public ReadOnly Property RadTnk As RadioButton
            Get
                Return Ctl(Of RadioButton)("radKikanFl_Tnk")
            End Get
        End Property

        ''' <summary>True while the period grid (input stage) is shown.</summary>
        Public ReadOnly Property InInput As Boolean
            Get
                Return Ctl(Of Control)("grpMeisai").Visible
            End Get
        End Property

        ''' <summary>The overlay editor over the active cell (the visible txtItiran* box), or Nothing.</summary>
        Public ReadOnly Property Editor As Control
            Get
                Return Ui.Member(Of Control)(Form, "m_curEditor")
            End Get
        End Property

        Private Function Worker(ByVal PI_Name As String) As BackgroundWorker
            Dim p As Reflection.PropertyInfo = GetType(PeriodPriceForm).GetProperty(PI_Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public)
            Return DirectCast(p.GetValue(Form, Nothing), BackgroundWorker)
        End Function

        ''' <summary>Lets the screen's loop run until its display and save workers are idle.</summary>
        Public Sub WaitIdle(Optional ByVal PI_What As String = "the screen's workers")
            Ui.Pump(Function() Not Worker("bgWorkerHyoji").IsBusy AndAlso Not Worker("bgWorkerKousin").IsBusy, 30000, PI_What)
            Ui.PumpFor(100)
        End Sub

        ''' <summary>A function key pressed on the screen (the button's job runs), then the workers finish.</summary>
        Public Sub Key(ByVal PI_Key As Keys)
            Ui.PressKey(Form, PI_Key)
            WaitIdle(PI_Key.ToString())
        End Sub

        ''' <summary>
        ''' 商品を指定して「入力へ進む」: the code typed into the product box and Enter pressed there,
        ''' then the period prices load (a blank code asks first; queue its answer before).
        ''' </summary>
        Public Sub Confirm(ByVal PI_HinCd As String)
            HinCd.Focus()
            HinCd.Text = PI_HinCd
            Ui.PressKey(HinCd, Keys.Enter)
            WaitIdle("the period prices of " & PI_HinCd)
        End Sub

        ''' <summary>Clicks a button of the screen by name (行追加, 行削除, ▲, ▼, 入力へ進む ...).</summary>
        Public Sub Click(ByVal PI_Name As String)
            Ctl(Of Button)(PI_Name).PerformClick()
            WaitIdle(PI_Name)
        End Sub

        ''' <summary>
        ''' Types into the editor over the active cell and presses Enter there, as a user does: the
        ''' value goes into the cell and the editor moves on to the next cell.
        ''' </summary>
        Public Sub TypeInCell(ByVal PI_Value As Object)
            Dim ed As Control = Editor
            If ed Is Nothing Then Throw New InvalidOperationException("no editor is shown over the active cell")
            If TypeOf ed Is GrapeCity.Win.Editors.GcNumber Then
                DirectCast(ed, GrapeCity.Win.Editors.GcNumber).Value = CDec(PI_Value)
            Else
                ed.Text = CStr(PI_Value)
            End If
            Ui.PressKey(ed, Keys.Enter)
            Ui.PumpFor(50)
        End Sub

        ''' <summary>Moves the editor with a key pressed in it (Up, Down, Left, Right, Home, End).</summary>
        Public Sub MoveInGrid(ByVal PI_Key As Keys)
            Dim ed As Control = Editor
            If ed Is Nothing Then Throw New InvalidOperationException("no editor is shown over the active cell")
            If TypeOf ed Is TextBoxBase Then
                ' The arrows leave the cell only with the caret at the edge.
                Dim tb As TextBoxBase = DirectCast(ed, TextBoxBase)
                tb.SelectionLength = 0
                tb.SelectionStart = If(PI_Key = Keys.Left OrElse PI_Key = Keys.Home, 0, tb.Text.Length)
            End If
            Ui.PressKey(ed, PI_Key)
            Ui.PumpFor(50)
        End Sub

        ''' <summary>Makes a cell the active one (the row that 行削除 / ▲ / ▼ act on).</summary>
        Public Sub SelectCell(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
            Sheet.SetActiveCell(PI_Row, PI_Col)
        End Sub

        Public ReadOnly Property RowCount As Integer
            Get
                Return Sheet.RowCount
            End Get
        End Property

        Public Function CellText(ByVal PI_Row As Integer, ByVal PI_Col As Integer) As String
            Return Sheet.Cells(PI_Row, PI_Col).Text
        End Function

        Public Function CellValue(ByVal PI_Row As Integer, ByVal PI_Col As Integer) As Object
            Return Sheet.Cells(PI_Row, PI_Col).Value
        End Function

        ''' <summary>The grid as "mon/day/name" per row (deleted rows marked with "x").</summary>
        Public Function Periods() As String
            Dim parts As New List(Of String)
            For r As Integer = 0 To Sheet.RowCount - 1
                Dim del As Boolean = CBool(If(Sheet.Cells(r, ColDel).Value, False))
                parts.Add(If(del, "x", "") & CellText(r, ColMon) & "/" & CellText(r, ColDay) & "/" & CellText(r, ColNm))
            Next
            Return String.Join(" ", parts)
        End Function

        ''' <summary>Closes the screen without its question (the test answers none).</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Try
                If Not Form.IsDisposed Then
                    Driver.Answer(DialogResult.Yes)
                    Form.Close()
                    Ui.PumpFor(50)
                    Form.Dispose()
                End If
            Finally
                Driver.Dispose()
            End Try
        End Sub

    End Class

End Namespace
