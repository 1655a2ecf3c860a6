Imports System.ComponentModel
Imports System.Windows.Forms
Imports FarPoint.Win.Spread
Imports MiteRio

Namespace M42

    ''' <summary>
    ''' The M42 screen as the menu starts it (FRM_M42_001 shown on the test's UI thread), a
    ''' ModalDriver for its questions and dialogs, and the waits that its background workers need.
    ''' </summary>
    Public NotInheritable Class M42Screen
        Implements IDisposable

        Public ReadOnly Form As FRM_M42_001
        Public ReadOnly Driver As New ModalDriver

        Public Sub New()
            M42Env.Init()
            Form = New FRM_M42_001()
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

        Public ReadOnly Property Sheet As SheetView
            Get
                Return Ctl(Of FpSpread)("spdMaster").ActiveSheet
            End Get
        End Property

        Public ReadOnly Property Mode As String
            Get
                Return Ctl(Of Label)("lblMode").Text
            End Get
        End Property

        Private Function Worker(ByVal PI_Name As String) As BackgroundWorker
            Dim p As Reflection.PropertyInfo = GetType(FRM_M42_001).GetProperty(PI_Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public)
            Return DirectCast(p.GetValue(Form, Nothing), BackgroundWorker)
        End Function

        Public Sub WaitIdle(Optional ByVal PI_What As String = "the screen's workers")
            Ui.Pump(Function() Not Worker("bgWorkerHyoji").IsBusy AndAlso Not Worker("bgWorkerKousin").IsBusy AndAlso Form.Enabled, 30000, PI_What)
            Ui.PumpFor(100)
        End Sub

        Public Sub Key(ByVal PI_Key As Keys)
            Ui.PressKey(Form, PI_Key)
            WaitIdle(PI_Key.ToString())
        End Sub

        ''' <summary>The code typed into the detail view's code box and Enter pressed: leaving it loads the supplier or starts a new one.</summary>
        Public Sub EnterCode(ByVal PI_Cd As String)
            Dim box As Ctl_GcCdBox = Ctl(Of Ctl_GcCdBox)("txtCd")
            box.Focus()
            box.Text = PI_Cd
            Ui.PressKey(box, Keys.Enter)
            Ui.PumpFor(100)
            WaitIdle("the supplier " & PI_Cd)
        End Sub

        ''' <summary>Sets the text of a detail box and leaves it, as typing does.</summary>
        Public Sub Type(ByVal PI_Name As String, ByVal PI_Text As String)
            Dim c As Control = Ctl(Of Control)(PI_Name)
            c.Focus()
            c.Text = PI_Text
            Dim m As Reflection.PropertyInfo = c.GetType().GetProperty("Modified")
            If m IsNot Nothing AndAlso m.CanWrite Then m.SetValue(c, True, Nothing)
            Ui.PumpFor(20)
        End Sub

        ''' <summary>The list's search: a kind of search chosen, the text typed and 表示 clicked.</summary>
        Public Sub Search(ByVal PI_Radio As String, ByVal PI_Text As String)
            Ctl(Of RadioButton)(PI_Radio).Checked = True
            Ctl(Of Control)("txtJoken").Text = PI_Text
            Ui.ClickControl(Ctl(Of Button)("btnHyoji"))
            Ui.PumpFor(100)
            WaitIdle("the list")
        End Sub

        ''' <summary>Types a value into a cell through the screen's editor there (Enter commits it).</summary>
        Public Sub TypeInCell(ByVal PI_Row As Integer, ByVal PI_Col As Integer, ByVal PI_Value As Object)
            Sheet.SetActiveCell(PI_Row, PI_Col)
            Ui.CallPrivate(Form, "ShowEditor", PI_Row, PI_Col)
            Dim ed As Control = Ui.Member(Of Control)(Form, "m_curEditor")
            If TypeOf ed Is GrapeCity.Win.Editors.GcNumber Then
                DirectCast(ed, GrapeCity.Win.Editors.GcNumber).Value = CDec(PI_Value)
            Else
                ed.Text = CStr(PI_Value)
            End If
            Dim m As Reflection.PropertyInfo = ed.GetType().GetProperty("Modified")
            If m IsNot Nothing AndAlso m.CanWrite Then m.SetValue(ed, True, Nothing)
            Ui.PressKey(ed, Keys.Enter)
            Ui.PumpFor(50)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Try
                If Not Form.IsDisposed Then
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
