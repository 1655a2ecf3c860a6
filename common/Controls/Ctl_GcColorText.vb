Imports System.ComponentModel

''' <summary>
''' 文字入力（InputMan GcTextBox）: while it has the focus and can be typed in, its background is
''' CtlDef.focusBackColor; BackColor keeps (and returns) the colour that code or the designer set.
''' </summary>
Public Class Ctl_GcColorText
    Inherits GrapeCity.Win.Editors.GcTextBox

    Private m_backColor As Color = Color.Empty
    Private m_focusColored As Boolean = False

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyBase.New()
        If container IsNot Nothing Then container.Add(Me)
    End Sub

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

    ''' <summary>一覧（ドロップダウン）が開いていれば True</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Friend ReadOnly Property IsDropDownOpen() As Boolean
        Get
            Return MyBase.IsDroppedDown
        End Get
    End Property

    Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
        If Not m_focusColored AndAlso Not Me.ReadOnly Then
            m_backColor = MyBase.BackColor
            m_focusColored = True
            MyBase.BackColor = CtlDef.focusBackColor
        End If
        MyBase.OnEnter(e)
    End Sub

    Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
        MyBase.OnLeave(e)
        RestoreBackColor()
    End Sub

    Protected Overrides Sub OnReadOnlyChanged(ByVal e As System.EventArgs)
        If Me.ReadOnly Then RestoreBackColor()
        MyBase.OnReadOnlyChanged(e)
    End Sub

    Private Sub RestoreBackColor()
        If m_focusColored Then
            m_focusColored = False
            MyBase.BackColor = m_backColor
        End If
    End Sub

End Class
