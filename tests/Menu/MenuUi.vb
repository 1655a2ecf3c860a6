Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms

''' <summary>
''' Runs the menu's Windows Forms code without a person at the screen: Run gives the test body a
''' UI thread with a message loop and a synchronization context of its own, Pump lets
''' that loop run until a condition holds, Member reads a control or field of a form that code
''' outside the form cannot reach, ClickControl and ClickItem raise a Click as the mouse does.
''' </summary>
Public Module MenuUi

    <ThreadStatic> Private m_context As PumpContext

    ''' <summary>
    ''' Runs PI_Body on the tests' UI thread (TestUiThread) and waits, with a PumpContext that Pump
    ''' and PumpFor run: Mono's Windows Forms context sends every report of a background worker to
    ''' the first UI thread that used it, so without it the menu's background worker would not
    ''' report back to the thread of its form as it does in the program.
    ''' </summary>
    Public Sub Run(ByVal PI_Body As Action)
        RunOnUiThread(Sub()
                          Try
                              m_context = New PumpContext()
                              SynchronizationContext.SetSynchronizationContext(m_context)
                              PI_Body()
                          Finally
                              m_context = Nothing
                          End Try
                      End Sub)
    End Sub

    ''' <summary>Runs the Windows Forms messages and the callbacks posted to this thread once.</summary>
    Public Sub DoEvents()
        Application.DoEvents()
        If m_context IsNot Nothing Then m_context.RunPosted()
    End Sub

    ''' <summary>Runs the message loop until PI_Until is True (fails after PI_TimeoutMs).</summary>
    Public Sub Pump(ByVal PI_Until As Func(Of Boolean), Optional ByVal PI_TimeoutMs As Integer = 20000, Optional ByVal PI_What As String = "")
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do
            DoEvents()
            If PI_Until() Then Exit Sub
            If sw.ElapsedMilliseconds > PI_TimeoutMs Then Throw New TimeoutException("waited " & PI_TimeoutMs & " ms for " & PI_What)
            Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>Runs the message loop for PI_Ms milliseconds.</summary>
    Public Sub PumpFor(ByVal PI_Ms As Integer)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do While sw.ElapsedMilliseconds < PI_Ms
            DoEvents()
            Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>A member of PI_Obj by name: a control (Friend WithEvents property) or a field.</summary>
    Public Function Member(Of T)(ByVal PI_Obj As Object, ByVal PI_Name As String) As T
        Const bf As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
        Dim tp As Type = PI_Obj.GetType()
        Do While tp IsNot Nothing
            Dim p As PropertyInfo = tp.GetProperty(PI_Name, bf Or BindingFlags.DeclaredOnly)
            If p IsNot Nothing Then Return CType(p.GetValue(PI_Obj, Nothing), T)
            Dim f As FieldInfo = tp.GetField(PI_Name, bf Or BindingFlags.DeclaredOnly)
            If f IsNot Nothing Then Return CType(f.GetValue(PI_Obj), T)
            tp = tp.BaseType
        Loop
        Throw New MissingMemberException(PI_Obj.GetType().Name, PI_Name)
    End Function

    ''' <summary>Calls a method of PI_Obj that code outside its class cannot reach.</summary>
    Public Function CallPrivate(ByVal PI_Obj As Object, ByVal PI_Name As String, ParamArray PI_Args() As Object) As Object
        Dim tp As Type = PI_Obj.GetType()
        Do While tp IsNot Nothing
            Dim m As MethodInfo = tp.GetMethod(PI_Name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.DeclaredOnly)
            If m IsNot Nothing Then Return m.Invoke(PI_Obj, PI_Args)
            tp = tp.BaseType
        Loop
        Throw New MissingMethodException(PI_Obj.GetType().Name, PI_Name)
    End Function

    ''' <summary>Raises the Click of a control (through its OnClick, as a mouse click does).</summary>
    Public Sub ClickControl(ByVal PI_Control As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(PI_Control, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>Raises the Click of a menu item, also of one that is hidden or in a closed menu.</summary>
    Public Sub ClickItem(ByVal PI_Item As ToolStripItem)
        GetType(ToolStripItem).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(PI_Item, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>Whether the control is set visible itself (whatever its parents show).</summary>
    Public Function OwnVisible(ByVal PI_Control As Control) As Boolean
        Dim m As MethodInfo = GetType(Control).GetMethod("GetState", BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, New Type() {GetType(Integer)}, Nothing)
        If m IsNot Nothing Then Return CBool(m.Invoke(PI_Control, New Object() {2}))
        Dim f As FieldInfo = GetType(Control).GetField("is_visible", BindingFlags.Instance Or BindingFlags.NonPublic)
        Return CBool(f.GetValue(PI_Control))
    End Function

End Module

''' <summary>
''' The synchronization context of a test's UI thread: callbacks posted from other threads wait
''' in a queue until the thread runs them (MenuUi.DoEvents, and MenuModal's timer inside modal
''' loops); a callback sent from another thread waits until it has run.
''' </summary>
Public NotInheritable Class PumpContext
    Inherits SynchronizationContext

    Private ReadOnly m_queue As New Collections.Concurrent.ConcurrentQueue(Of KeyValuePair(Of SendOrPostCallback, Object))
    Private ReadOnly m_thread As Thread = Thread.CurrentThread

    Public Overrides Sub Post(ByVal d As SendOrPostCallback, ByVal state As Object)
        m_queue.Enqueue(New KeyValuePair(Of SendOrPostCallback, Object)(d, state))
    End Sub

    Public Overrides Sub Send(ByVal d As SendOrPostCallback, ByVal state As Object)
        If Thread.CurrentThread Is m_thread Then
            d(state)
            Exit Sub
        End If
        Using done As New ManualResetEventSlim(False)
            Post(Sub(s)
                     Try
                         d(s)
                     Finally
                         done.Set()
                     End Try
                 End Sub, state)
            done.Wait()
        End Using
    End Sub

    Public Overrides Function CreateCopy() As SynchronizationContext
        Return Me
    End Function

    ''' <summary>Runs the callbacks posted so far (on the context's own thread only).</summary>
    Public Sub RunPosted()
        If Thread.CurrentThread IsNot m_thread Then Exit Sub
        Dim item As KeyValuePair(Of SendOrPostCallback, Object)
        Do While m_queue.TryDequeue(item)
            item.Key.Invoke(item.Value)
        Loop
    End Sub
End Class

''' <summary>
''' Answers the modal windows that appear while it is alive (a Windows Forms timer of the test's
''' UI thread, which also ticks inside their modal loops): a message box with only OK is
''' acknowledged; a question takes the next answer queued with Answer (No when none is queued);
''' a form for which When(Of T) registered an action gets that action once. Messages lists the text
''' of every message box in order.
''' </summary>
Public NotInheritable Class MenuModal
    Implements IDisposable

    Private ReadOnly m_timer As New System.Windows.Forms.Timer()
    Private ReadOnly m_answers As New Queue(Of DialogResult)
    Private ReadOnly m_actions As New List(Of KeyValuePair(Of Type, Action(Of Form)))
    Private ReadOnly m_done As New HashSet(Of Form)
    Public ReadOnly Messages As New List(Of String)

    Public Sub New()
        m_timer.Interval = 30
        AddHandler m_timer.Tick, AddressOf OnTick
        m_timer.Start()
    End Sub

    ''' <summary>Queues the answers of the next questions (Yes / No ...), in order.</summary>
    Public Sub Answer(ParamArray PI_Results() As DialogResult)
        For Each r As DialogResult In PI_Results
            m_answers.Enqueue(r)
        Next
    End Sub

    ''' <summary>Runs PI_Action once on the next shown form of type T.</summary>
    Public Sub [When](Of T As Form)(ByVal PI_Action As Action(Of T))
        m_actions.Add(New KeyValuePair(Of Type, Action(Of Form))(GetType(T), Sub(f) PI_Action(DirectCast(f, T))))
    End Sub

    ''' <summary>The messages joined by " / " (for assertion texts).</summary>
    Public Function AllMessages() As String
        Return String.Join(" / ", Messages)
    End Function

    Private Sub OnTick(ByVal sender As Object, ByVal e As EventArgs)
        Dim ctx As PumpContext = TryCast(SynchronizationContext.Current, PumpContext)
        If ctx IsNot Nothing Then ctx.RunPosted()
        Dim forms As New List(Of Form)
        For Each f As Form In Application.OpenForms
            forms.Add(f)
        Next
        For Each f As Form In forms
            If m_done.Contains(f) OrElse f.IsDisposed OrElse Not f.Visible Then Continue For
            If f.GetType().Name = "MessageBoxForm" Then
                m_done.Add(f)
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
                    result = If(buttons = MessageBoxButtons.OKCancel OrElse buttons = MessageBoxButtons.RetryCancel, DialogResult.Cancel, DialogResult.No)
                End If
                f.DialogResult = result
                Continue For
            End If
            For i As Integer = 0 To m_actions.Count - 1
                If m_actions(i).Key.IsInstanceOfType(f) Then
                    Dim act As Action(Of Form) = m_actions(i).Value
                    m_actions.RemoveAt(i)
                    m_done.Add(f)
                    act(f)
                    Exit For
                End If
            Next
        Next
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
