Imports System.Windows.Forms

Namespace LG83

    ''' <summary>
    ''' Answers the next save dialog (Mono's FileDialog form) with PI_Path, as a user types the
    ''' file name and presses Save.
    ''' </summary>
    Public NotInheritable Class FileDialogDriver
        Implements IDisposable

        ''' <summary>
        ''' A Windows Forms timer ticks on the UI thread, so OnTick can work the dialog's controls
        ''' while the dialog's own modal loop runs.
        ''' </summary>
        Private ReadOnly m_timer As New Timer()
        Private ReadOnly m_path As String
        Public Answered As Boolean

        Public Sub New(ByVal PI_Path As String)
            m_path = PI_Path
            m_timer.Interval = 50
            AddHandler m_timer.Tick, AddressOf OnTick
            m_timer.Start()
        End Sub

        Private Sub OnTick(ByVal sender As Object, ByVal e As EventArgs)
            ' One answer per driver; later ticks do nothing.
            If Answered Then Exit Sub
            For Each f As Form In Application.OpenForms
                ' Only a visible form whose type is named DialogForm is answered.
                If Not f.Visible OrElse f.GetType().Name <> "DialogForm" Then Continue For
                Dim ok As Button = TryCast(f.AcceptButton, Button)
                For Each c As Control In AllControls(f)
                    ' Every editable combo box gets the path; the accept button is used when set,
                    ' else the first button labelled Save or 保存.
                    If TypeOf c Is ComboBox AndAlso DirectCast(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then c.Text = m_path
                    If ok Is Nothing AndAlso TypeOf c Is Button AndAlso (c.Text.Contains("Save") OrElse c.Text.Contains("保存")) Then ok = DirectCast(c, Button)
                Next
                ' Set before the click, so ticks that come while the click is handled do not
                ' answer twice.
                Answered = True
                ok.PerformClick()
                Exit Sub
            Next
        End Sub

        ''' <summary>
        ''' Depth first, each control before its children.
        ''' </summary>
        Private Shared Iterator Function AllControls(ByVal PI_Parent As Control) As IEnumerable(Of Control)
            For Each c As Control In PI_Parent.Controls
                Yield c
                For Each cc As Control In AllControls(c)
                    Yield cc
                Next
            Next
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            m_timer.Stop()
            m_timer.Dispose()
        End Sub
    End Class

End Namespace
