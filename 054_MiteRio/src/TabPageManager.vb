''' <summary>
''' Shows or hides the pages of a TabControl by their first position (a TabPage cannot be hidden
''' itself: a hidden page is taken out of the control and put back in its place when shown again).
''' </summary>
Public Class TabPageManager

    Private ReadOnly m_tab As TabControl
    Private ReadOnly m_pages As New List(Of TabPage)
    Private ReadOnly m_visible As New List(Of Boolean)

    Public Sub New(ByVal PI_Tab As TabControl)
        m_tab = PI_Tab
        For Each pg As TabPage In PI_Tab.TabPages
            m_pages.Add(pg)
            m_visible.Add(True)
        Next
    End Sub

    ''' <summary>Shows (PI_Visible True) or hides the page that stood at PI_Index.</summary>
    Public Sub ChangeTabPageVisible(ByVal PI_Index As Integer, ByVal PI_Visible As Boolean)
        If PI_Index < 0 OrElse PI_Index >= m_pages.Count OrElse m_visible(PI_Index) = PI_Visible Then Exit Sub
        m_visible(PI_Index) = PI_Visible
        If PI_Visible Then
            ' Inserted after the shown pages that stood before it.
            Dim pos As Integer = 0
            For i As Integer = 0 To PI_Index - 1
                If m_visible(i) Then pos += 1
            Next
            m_tab.TabPages.Insert(pos, m_pages(PI_Index))
        Else
            m_tab.TabPages.Remove(m_pages(PI_Index))
        End If
    End Sub

End Class
