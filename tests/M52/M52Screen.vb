Imports System.ComponentModel
Imports System.Windows.Forms
Imports MiteRio

Namespace M52

    ''' <summary>
    ''' The M52 screen as the menu starts it (ProductMasterForm shown on the test's UI thread), a
    ''' ModalDriver for its questions and dialogs, and the waits that its background workers need.
    ''' </summary>
    Public NotInheritable Class M52Screen
        Implements IDisposable

        Public ReadOnly Form As ProductMasterForm
        Public ReadOnly Driver As New ModalDriver

        Public Sub New()
            M52Env.Init()
            Form = New ProductMasterForm()
            Form.Show()
            Ui.Pump(Function() Form.Visible AndAlso Form.IsHandleCreated, 10000, "the screen to show")
            Ui.PumpFor(100)
        End Sub

        Public Function Ctl(Of T As Control)(ByVal PI_Name As String) As T
            Return Ui.Find(Of T)(Form, PI_Name)
        End Function

        Public Function Text(ByVal PI_Name As String) As String
            Return Ctl(Of Control)(PI_Name).Text
        End Function

        Public Sub SetText(ByVal PI_Name As String, ByVal PI_Value As String)
            Dim c As Control = Ctl(Of Control)(PI_Name)
            c.Focus()
            c.Text = PI_Value
            ' Typing marks the box modified (a value set by code does not), and the screen counts it as a change.
            If TypeOf c Is TextBoxBase Then DirectCast(c, TextBoxBase).Modified = True
        End Sub

        Public ReadOnly Property Mode As String
            Get
                Return Text("lblMode")
            End Get
        End Property

        Private Function Worker(ByVal PI_Name As String) As BackgroundWorker
            Dim p As Reflection.PropertyInfo = GetType(ProductMasterForm).GetProperty(PI_Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public)
            Return DirectCast(p.GetValue(Form, Nothing), BackgroundWorker)
        End Function

        Public Sub WaitIdle(Optional ByVal PI_What As String = "the screen's workers")
            Ui.Pump(Function() Not Worker("bgWorkerHyoji").IsBusy AndAlso Not Worker("bgWorkerKousin").IsBusy, 30000, PI_What)
            Ui.PumpFor(150)
        End Sub

        Public Sub Key(ByVal PI_Key As Keys)
            Ui.PressKey(Form, PI_Key)
            WaitIdle(PI_Key.ToString())
        End Sub

        ''' <summary>個別: the product code typed into its box and Enter pressed (leaving the box reads it).</summary>
        Public Sub Confirm(ByVal PI_HinCd As String)
            Dim cd As Control = Ctl(Of Control)("txtCd")
            cd.Focus()
            cd.Text = PI_HinCd
            Ui.PressKey(cd, Keys.Enter)
            WaitIdle("the product " & PI_HinCd)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Try
                If Not Form.IsDisposed Then
                    WaitIdle("the workers before closing")
                    ' Closing moves the focus out of the code box; a code left there would start a load on a closing screen.
                    Ctl(Of Control)("txtCd").Text = ""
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

End Namespace
