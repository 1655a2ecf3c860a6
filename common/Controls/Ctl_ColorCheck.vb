''' <summary>
''' チェック入力: while it has the focus its background is CtlDef.focusBackColor; BackColor keeps
''' (and returns) the colour that code or the designer set.
''' </summary>
Public Class Ctl_ColorCheck
    Inherits System.Windows.Forms.CheckBox

    Private m_backColor As Color = Color.Empty
    Private m_focusColored As Boolean = False

    ''' <summary>背景色（フォーカス中の色ではなく、設定された色）</summary>
    Public Overrides Property BackColor() As Color
        Get
            If m_focusColored Then Return m_backColor
            Return MyBase.BackColor
        End Get
        Set(ByVal value As Color)
            If m_focusColored Then
                m_backColor = value
            Else
                MyBase.BackColor = value
            End If
        End Set
    End Property

    Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
        If Not m_focusColored Then
            m_backColor = MyBase.BackColor
            m_focusColored = True
            MyBase.BackColor = CtlDef.focusBackColor
        End If
        MyBase.OnEnter(e)
    End Sub

    Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
        MyBase.OnLeave(e)
        If m_focusColored Then
            m_focusColored = False
            MyBase.BackColor = m_backColor
        End If
    End Sub

End Class
