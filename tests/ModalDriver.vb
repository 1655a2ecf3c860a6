Imports System.Reflection
Imports System.Windows.Forms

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
