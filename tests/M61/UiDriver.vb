Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms

Namespace M61

    ''' <summary>
    ''' Runs Windows Forms code the way the program does, without a person at the screen: Ui.Run runs
    ''' the test body on the tests' UI thread with its message loop; Ui.Pump lets that loop run until a
    ''' condition holds (background workers report back through it); ModalDriver answers the message
    ''' boxes and dialogs that the code shows modally, from inside their own loops, and keeps what they
    ''' said.
    ''' </summary>
    Public Module Ui

        Private m_host As Control
        Private m_context As SynchronizationContext

        ''' <summary>
        ''' The synchronization context of the tests' UI thread: what a background worker reports is
        ''' posted to that thread's message queue (through m_host), where Pump runs it, as the
        ''' program's own thread runs it. (Mono's WindowsFormsSynchronizationContext would post it to
        ''' whichever thread first used that class.)
        ''' </summary>
        Private NotInheritable Class HostContext
            Inherits SynchronizationContext

            Public Overrides Sub Post(ByVal d As SendOrPostCallback, ByVal state As Object)
                m_host.BeginInvoke(d, state)
            End Sub

            Public Overrides Sub Send(ByVal d As SendOrPostCallback, ByVal state As Object)
                If m_host.InvokeRequired Then
                    m_host.Invoke(d, state)
                Else
                    d(state)
                End If
            End Sub

            Public Overrides Function CreateCopy() As SynchronizationContext
                Return Me
            End Function
        End Class

        ''' <summary>
        ''' Runs PI_Body on the tests' UI thread (TestUiThread) and waits, with its own
        ''' synchronization context (HostContext) while the body runs.
        ''' </summary>
        Public Sub Run(ByVal PI_Body As Action)
            If m_host Is Nothing Then
                m_host = UiHost()
                m_context = New HostContext()
            End If
            RunOnUiThread(Sub()
                              SynchronizationContext.SetSynchronizationContext(m_context)
                              PI_Body()
                          End Sub)
        End Sub

        ''' <summary>Runs the message loop until PI_Until is True (fails after PI_TimeoutMs).</summary>
        Public Sub Pump(ByVal PI_Until As Func(Of Boolean), Optional ByVal PI_TimeoutMs As Integer = 20000, Optional ByVal PI_What As String = "")
            Dim sw As Stopwatch = Stopwatch.StartNew()
            Do
                Application.DoEvents()
                If PI_Until() Then Exit Sub
                If sw.ElapsedMilliseconds > PI_TimeoutMs Then
                    Throw New TimeoutException("waited " & PI_TimeoutMs & " ms for " & PI_What)
                End If
                Thread.Sleep(10)
            Loop
        End Sub

        ''' <summary>Runs the message loop for PI_Ms milliseconds.</summary>
        Public Sub PumpFor(ByVal PI_Ms As Integer)
            Dim sw As Stopwatch = Stopwatch.StartNew()
            Do While sw.ElapsedMilliseconds < PI_Ms
                Application.DoEvents()
                Thread.Sleep(10)
            Loop
        End Sub

        ''' <summary>The control named PI_Name inside PI_Parent (searched through all levels).</summary>
        Public Function Find(Of T As Control)(ByVal PI_Parent As Control, ByVal PI_Name As String) As T
            Dim found() As Control = PI_Parent.Controls.Find(PI_Name, True)
            If found.Length = 0 Then Throw New ArgumentException("no control " & PI_Name & " in " & PI_Parent.Name)
            Return DirectCast(found(0), T)
        End Function

        ''' <summary>
        ''' Presses a key on a control as the keyboard does: its KeyDown handlers run (through the
        ''' control's OnKeyDown, which raises the event).
        ''' </summary>
        Public Function PressKey(ByVal PI_Control As Control, ByVal PI_Key As Keys) As KeyEventArgs
            Dim e As New KeyEventArgs(PI_Key)
            Dim m As MethodInfo = GetType(Control).GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic)
            m.Invoke(PI_Control, New Object() {e})
            Return e
        End Function

        ''' <summary>Calls a method of the object that code outside its class cannot reach.</summary>
        Public Function CallPrivate(ByVal PI_Obj As Object, ByVal PI_Name As String, ParamArray PI_Args() As Object) As Object
            Dim tp As Type = PI_Obj.GetType()
            Do While tp IsNot Nothing
                Dim m As MethodInfo = tp.GetMethod(PI_Name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.DeclaredOnly)
                If m IsNot Nothing Then Return m.Invoke(PI_Obj, PI_Args)
                tp = tp.BaseType
            Loop
            Throw New MissingMethodException(PI_Obj.GetType().Name, PI_Name)
        End Function

        ''' <summary>A field of the object that code outside its class cannot reach.</summary>
        Public Function GetPrivate(ByVal PI_Obj As Object, ByVal PI_Name As String) As Object
            Dim tp As Type = PI_Obj.GetType()
            Do While tp IsNot Nothing
                Dim f As FieldInfo = tp.GetField(PI_Name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.DeclaredOnly)
                If f IsNot Nothing Then Return f.GetValue(PI_Obj)
                tp = tp.BaseType
            Loop
            Throw New MissingFieldException(PI_Obj.GetType().Name, PI_Name)
        End Function

    End Module

    ''' <summary>
    ''' Answers the modal windows that appear while it is alive, from a Windows Forms timer of the
    ''' test's UI thread (its ticks also run inside the modal loops): a message box with only OK is
    ''' acknowledged; a question takes the next answer queued with Answer (No when none is queued,
    ''' counted in Unanswered); a form for which When(Of T) registered steps gets them one after the
    ''' other, each posted to the form's own loop once the one before has returned (so a step may
    ''' itself open a message box that the driver answers). Messages lists the text of every message
    ''' box in order.
    ''' </summary>
    Public NotInheritable Class ModalDriver
        Implements IDisposable

        Private NotInheritable Class Script
            Public FormType As Type
            Public Steps As New Queue(Of Action(Of Form))
            Public Target As Form
            Public Running As Boolean
        End Class

        Private ReadOnly m_timer As New System.Windows.Forms.Timer()
        Private ReadOnly m_answers As New Queue(Of DialogResult)
        Private ReadOnly m_scripts As New List(Of Script)
        Private ReadOnly m_boxes As New HashSet(Of Form)
        Public ReadOnly Messages As New List(Of String)
        Public Unanswered As Integer
        ''' <summary>An exception that a step threw (the test fails on it in Check).</summary>
        Public StepError As Exception

        Public Sub New()
            m_timer.Interval = 40
            AddHandler m_timer.Tick, AddressOf OnTick
            m_timer.Start()
        End Sub

        ''' <summary>Queues the answers of the next questions (Yes / No ...), in order.</summary>
        Public Sub Answer(ParamArray PI_Results() As DialogResult)
            For Each r As DialogResult In PI_Results
                m_answers.Enqueue(r)
            Next
        End Sub

        ''' <summary>Answers still queued.</summary>
        Public ReadOnly Property Pending As Integer
            Get
                Return m_answers.Count
            End Get
        End Property

        ''' <summary>Runs PI_Steps in order on the next shown form of type T.</summary>
        Public Sub [When](Of T As Form)(ParamArray PI_Steps() As Action(Of T))
            Dim sc As New Script With {.FormType = GetType(T)}
            For Each st As Action(Of T) In PI_Steps
                Dim s As Action(Of T) = st
                sc.Steps.Enqueue(Sub(f) s(DirectCast(f, T)))
            Next
            m_scripts.Add(sc)
        End Sub

        ''' <summary>True when every registered script has run all its steps.</summary>
        Public ReadOnly Property ScriptsDone As Boolean
            Get
                Return m_scripts.Count = 0
            End Get
        End Property

        ''' <summary>The messages joined by " / " (for assertion texts).</summary>
        Public Function AllMessages() As String
            Return String.Join(" / ", Messages)
        End Function

        Private Sub OnTick(ByVal sender As Object, ByVal e As EventArgs)
            Dim forms As New List(Of Form)
            For Each f As Form In Application.OpenForms
                forms.Add(f)
            Next
            For Each f As Form In forms
                If f.IsDisposed OrElse Not f.Visible Then Continue For
                If f.GetType().Name = "MessageBoxForm" Then
                    If m_boxes.Contains(f) Then Continue For
                    m_boxes.Add(f)
                    AnswerBox(f)
                    Continue For
                End If
                For Each sc As Script In m_scripts
                    If sc.Target Is Nothing AndAlso sc.FormType.IsInstanceOfType(f) AndAlso Not m_scripts.Exists(Function(o) o.Target Is f) Then
                        sc.Target = f
                    End If
                Next
            Next
            For Each sc As Script In m_scripts.ToArray()
                If sc.Target Is Nothing OrElse sc.Running Then Continue For
                If sc.Steps.Count = 0 OrElse sc.Target.IsDisposed Then
                    m_scripts.Remove(sc)
                    Continue For
                End If
                If Not sc.Target.Visible Then Continue For
                Dim stp As Action(Of Form) = sc.Steps.Dequeue()
                Dim target As Form = sc.Target
                Dim script As Script = sc
                sc.Running = True
                target.BeginInvoke(New Action(Sub()
                                                  Try
                                                      stp(target)
                                                  Catch ex As Exception
                                                      If StepError Is Nothing Then StepError = ex
                                                  Finally
                                                      script.Running = False
                                                  End Try
                                              End Sub))
            Next
        End Sub

        Private Sub AnswerBox(ByVal f As Form)
            Dim text As String = CStr(ReadField(f, "msgbox_text"))
            Messages.Add(If(text, f.Text))
            Dim buttons As MessageBoxButtons = MessageBoxButtons.OK
            Dim b As Object = ReadField(f, "msgbox_buttons")
            If b IsNot Nothing Then buttons = CType(b, MessageBoxButtons)
            Dim result As DialogResult
            If buttons = MessageBoxButtons.OK Then
                result = DialogResult.OK
            ElseIf m_answers.Count > 0 Then
                result = m_answers.Dequeue()
            Else
                Unanswered += 1
                result = If(buttons = MessageBoxButtons.OKCancel OrElse buttons = MessageBoxButtons.RetryCancel, DialogResult.Cancel, DialogResult.No)
            End If
            If f.InvokeRequired Then
                f.BeginInvoke(New Action(Sub() f.DialogResult = result))
            Else
                f.DialogResult = result
            End If
        End Sub

        ''' <summary>Fails when a step threw or a question found no queued answer.</summary>
        Public Sub Check()
            If StepError IsNot Nothing Then Throw New Exception("dialog step failed: " & StepError.Message, StepError)
            If Unanswered > 0 Then Throw New Exception(Unanswered & " question(s) without an answer: " & AllMessages())
        End Sub

        Private Shared Function ReadField(ByVal PI_Obj As Object, ByVal PI_Name As String) As Object
            Dim f As FieldInfo = PI_Obj.GetType().GetField(PI_Name, BindingFlags.Instance Or BindingFlags.NonPublic)
            If f Is Nothing Then Return Nothing
            Return f.GetValue(PI_Obj)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            m_timer.Stop()
            m_timer.Dispose()
        End Sub
    End Class

End Namespace
