Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms

''' <summary>
''' Runs the program's Windows Forms code the way the program does, without a person at the
''' screen, for every test group: Ui.Run runs a test body on the tests' one UI thread with its
''' message loop; Ui.Pump lets that loop run until a condition holds (background workers report
''' back through it); the other members reach a form's controls and members, press keys and click
''' as the keyboard and the mouse do. ModalDriver answers the modal windows.
''' </summary>
Public Module Ui

    Private m_host As Control
    Private m_context As SynchronizationContext
    Private ReadOnly m_hostLock As New Object

    ''' <summary>
    ''' The synchronization context of the tests' UI thread: what a background worker reports is
    ''' posted to that thread's message queue (through m_host), where Pump and the modal loops run
    ''' it, as the program's own thread runs it. (Mono's WindowsFormsSynchronizationContext would
    ''' post it to whichever thread first used that class.)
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
    ''' A control of the one UI thread of the test run (started on first use, a background thread
    ''' with a message loop, as a program has one): Mono's Windows Forms (X11) does not bear several
    ''' UI threads in one process, so every test's Windows Forms code runs there, one test at a time.
    ''' </summary>
    Private Function UiHost() As Control
        SyncLock m_hostLock
            If m_host IsNot Nothing Then Return m_host
            Dim ready As New ManualResetEvent(False)
            Dim t As New Thread(Sub()
                                    Dim c As New Control()
                                    c.CreateControl()
                                    Dim h As IntPtr = c.Handle
                                    m_host = c
                                    m_context = New HostContext()
                                    ready.Set()
                                    Application.Run()
                                End Sub)
            t.IsBackground = True
            t.SetApartmentState(ApartmentState.STA)
            t.Name = "Tests UI"
            t.Start()
            ready.WaitOne()
            Return m_host
        End SyncLock
    End Function

    ''' <summary>
    ''' Runs PI_Body on the tests' UI thread and waits; an exception there fails the caller. The
    ''' body runs with HostContext as its synchronization context (new controls must not put
    ''' Windows Forms' own context back meanwhile).
    ''' </summary>
    Public Sub Run(ByVal PI_Body As Action)
        Dim err As Exception = Nothing
        Dim done As New ManualResetEvent(False)
        UiHost().BeginInvoke(New Action(Sub()
                                            Dim autoInstall As Boolean = WindowsFormsSynchronizationContext.AutoInstall
                                            Dim previous As SynchronizationContext = SynchronizationContext.Current
                                            Try
                                                WindowsFormsSynchronizationContext.AutoInstall = False
                                                SynchronizationContext.SetSynchronizationContext(m_context)
                                                PI_Body()
                                            Catch ex As Exception
                                                err = ex
                                            Finally
                                                SynchronizationContext.SetSynchronizationContext(previous)
                                                WindowsFormsSynchronizationContext.AutoInstall = autoInstall
                                                done.Set()
                                            End Try
                                        End Sub))
        If Not done.WaitOne(TimeSpan.FromMinutes(3)) Then Throw New TimeoutException("UI test did not end within 3 minutes")
        If err IsNot Nothing Then Throw New Exception(err.GetType().Name & ": " & err.Message & vbLf & err.StackTrace, err)
    End Sub

    ''' <summary>Runs the message loop until PI_Until is True (fails after PI_TimeoutMs).</summary>
    Public Sub Pump(ByVal PI_Until As Func(Of Boolean), Optional ByVal PI_TimeoutMs As Integer = 20000, Optional ByVal PI_What As String = "")
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do
            Application.DoEvents()
            If PI_Until() Then Exit Sub
            If sw.ElapsedMilliseconds > PI_TimeoutMs Then Throw New TimeoutException("waited " & PI_TimeoutMs & " ms for " & PI_What)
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
    ''' A member of PI_Obj by name that code outside its class cannot reach: a control (Friend
    ''' WithEvents property) or a field.
    ''' </summary>
    Public Function Member(Of T)(ByVal PI_Obj As Object, ByVal PI_Name As String) As T
        Const bf As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.DeclaredOnly
        Dim tp As Type = PI_Obj.GetType()
        Do While tp IsNot Nothing
            Dim p As PropertyInfo = tp.GetProperty(PI_Name, bf)
            If p IsNot Nothing Then Return CType(p.GetValue(PI_Obj, Nothing), T)
            Dim f As FieldInfo = tp.GetField(PI_Name, bf)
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

    ''' <summary>
    ''' Presses a key on a control as the keyboard does: its KeyDown handlers run (through the
    ''' control's OnKeyDown, which raises the event).
    ''' </summary>
    Public Function PressKey(ByVal PI_Control As Control, ByVal PI_Key As Keys) As KeyEventArgs
        Dim e As New KeyEventArgs(PI_Key)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(PI_Control, New Object() {e})
        Return e
    End Function

    ''' <summary>
    ''' Types a code into a code box and leaves it: the box's own check runs as on leaving (a code
    ''' that the box does not take, for example a customer without a billing customer, is cleared).
    ''' </summary>
    Public Sub TypeCode(ByVal PI_Box As Control, ByVal PI_Cd As String)
        PI_Box.Text = PI_Cd
        DirectCast(PI_Box, MiteRio.Ctl_GcCdBox).CdCheck()
    End Sub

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
