Imports System.ComponentModel
Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports MiteRio

Namespace M59

    ''' <summary>
    ''' The M59 screen as the menu starts it (SetProductForm shown on the test's UI thread), a
    ''' ModalDriver for its questions and dialogs, and the waits that its background workers need.
    ''' </summary>
    Public NotInheritable Class M59Screen
        Implements IDisposable

        Public Const ColDel As Integer = SetProductForm.enmCol.DelBtn
        Public Const ColHin As Integer = SetProductForm.enmCol.HinCd
        Public Const ColSur As Integer = SetProductForm.enmCol.KouseiSur

        Public ReadOnly Form As SetProductForm
        Public ReadOnly Driver As New ModalDriver

        Public Sub New()
            M59Env.Init()
            Form = New SetProductForm()
            Form.Show()
            Ui.Pump(Function() Form.Visible AndAlso Form.IsHandleCreated, 10000, "the screen to show")
            Ui.PumpFor(100)
        End Sub

        Public Function Ctl(Of T As Control)(ByVal PI_Name As String) As T
            Return Ui.Find(Of T)(Form, PI_Name)
        End Function

        Public ReadOnly Property SetCd As Ctl_GcCdBox
            Get
                Return Ctl(Of Ctl_GcCdBox)("txtKanseiHinCd")
            End Get
        End Property

        Public ReadOnly Property Sheet As SheetView
            Get
                Return Ctl(Of FpSpread)("spdMeisai").ActiveSheet
            End Get
        End Property

        Public ReadOnly Property Mode As String
            Get
                Return Ctl(Of Label)("lblMode").Text
            End Get
        End Property

        Private Function Worker(ByVal PI_Name As String) As BackgroundWorker
            Dim p As Reflection.PropertyInfo = GetType(SetProductForm).GetProperty(PI_Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public)
            Return DirectCast(p.GetValue(Form, Nothing), BackgroundWorker)
        End Function

        Public Sub WaitIdle(Optional ByVal PI_What As String = "the screen's workers")
            Ui.Pump(Function() Not Worker("bgWorkerHyoji").IsBusy AndAlso Not Worker("bgWorkerKousin").IsBusy, 30000, PI_What)
            Ui.PumpFor(100)
        End Sub

        Public Sub Key(ByVal PI_Key As Keys)
            Ui.PressKey(Form, PI_Key)
            WaitIdle(PI_Key.ToString())
        End Sub

        ''' <summary>The set code typed into its box and Enter pressed; leaving the box loads the set.</summary>
        Public Sub Confirm(ByVal PI_SetCd As String)
            SetCd.Focus()
            SetCd.Text = PI_SetCd
            Ui.PressKey(SetCd, Keys.Enter)
            Ui.PumpFor(100)
            WaitIdle("the set " & PI_SetCd)
        End Sub

        ''' <summary>Types a value into a cell through the screen's editor there (Enter commits it).</summary>
        Public Sub TypeInCell(ByVal PI_Row As Integer, ByVal PI_Col As Integer, ByVal PI_Value As Object)
            Ui.CallPrivate(Form, "ShowEditor", PI_Row, PI_Col)
            Dim ed As Control = Ui.Member(Of Control)(Form, "m_curEditor")
            If TypeOf ed Is GrapeCity.Win.Editors.GcNumber Then
                DirectCast(ed, GrapeCity.Win.Editors.GcNumber).Value = CDec(PI_Value)
            Else
                ed.Text = CStr(PI_Value)
            End If
            Ui.PressKey(ed, Keys.Enter)
            Ui.PumpFor(50)
        End Sub

        ''' <summary>The grid as "code x qty" per row (deleted rows marked with "-").</summary>
        Public Function Rows() As String
            Dim parts As New List(Of String)
            For r As Integer = 0 To Sheet.RowCount - 1
                Dim del As Boolean = CBool(If(Sheet.Cells(r, ColDel).Value, False))
                parts.Add(If(del, "-", "") & Sheet.Cells(r, ColHin).Text & "x" & CDec(If(Sheet.Cells(r, ColSur).Value, 0D)).ToString("0"))
            Next
            Return String.Join(" ", parts)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Try
                If Not Form.IsDisposed Then
                    WaitIdle("the workers before closing")
                    ' Closing moves the focus out of the code box; a code left there would start a load on a closing screen.
                    SetCd.Text = ""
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
