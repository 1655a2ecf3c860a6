Imports System.Threading
Imports System.Windows.Forms

''' <summary>
''' The one UI thread of the test run, with a message loop, as a program has one: Mono's Windows
''' Forms (X11) does not bear several UI threads in one process, so every test's Windows Forms
''' code runs here, one test at a time.
''' </summary>
Public Module TestUiThread

    Private m_host As Control
    Private ReadOnly m_hostLock As New Object

    ''' <summary>A control of the UI thread (started on first use, a background thread).</summary>
    Public Function UiHost() As Control
        SyncLock m_hostLock
            If m_host IsNot Nothing Then Return m_host
            Dim ready As New ManualResetEvent(False)
            Dim t As New Thread(Sub()
                                    Dim c As New Control()
                                    c.CreateControl()
                                    Dim h As IntPtr = c.Handle
                                    m_host = c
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
    ''' Runs PI_Body on the UI thread and waits; an exception there fails the caller. Windows Forms'
    ''' own synchronization context is not installed meanwhile (the caller sets its own).
    ''' </summary>
    Public Sub RunOnUiThread(ByVal PI_Body As Action)
        Dim err As Exception = Nothing
        Dim done As New ManualResetEvent(False)
        UiHost().BeginInvoke(New Action(Sub()
                                            Dim autoInstall As Boolean = WindowsFormsSynchronizationContext.AutoInstall
                                            Dim previous As SynchronizationContext = SynchronizationContext.Current
                                            Try
                                                WindowsFormsSynchronizationContext.AutoInstall = False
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

End Module
