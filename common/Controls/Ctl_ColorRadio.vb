''' <summary>
''' 選択肢（ラジオボタン）: while it has the focus its background is CtlDef.focusBackColor; a BackColor set
''' meanwhile is kept and comes back when the focus leaves.
''' </summary>
Public Class Ctl_ColorRadio
    Inherits System.Windows.Forms.RadioButton

    Private m_focus As CtlFocusColor

    ''' <summary>背景色（フォーカス中の色ではなく、設定された色）</summary>
    Public Overrides Property BackColor() As Color
        Get
            Return MyBase.BackColor
        End Get
        Set(ByVal value As Color)
            If Not m_focus.Keep(value) Then MyBase.BackColor = value
        End Set
    End Property

    Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
        If m_focus.Enter(MyBase.BackColor) Then MyBase.BackColor = CtlDef.focusBackColor
        MyBase.OnEnter(e)
    End Sub

    Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
        MyBase.OnLeave(e)
        m_focus.Restore(Me)
    End Sub

End Class
