Imports System.ComponentModel

''' <summary>
''' 文字入力（InputMan GcTextBox）: while it has the focus and can be typed in, its background is
''' CtlDef.focusBackColor; a BackColor
''' set meanwhile is kept and comes back when the focus leaves.
''' </summary>
Public Class Ctl_GcColorText
    Inherits GrapeCity.Win.Editors.GcTextBox

    Private m_focus As CtlFocusColor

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
            Return MyBase.BackColor
        End Get
        Set(ByVal value As Color)
            If Not m_focus.Keep(value) Then MyBase.BackColor = value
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
        If Not Me.ReadOnly AndAlso m_focus.Enter(MyBase.BackColor) Then MyBase.BackColor = CtlDef.focusBackColor
        MyBase.OnEnter(e)
    End Sub

    Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
        MyBase.OnLeave(e)
        m_focus.Restore(Me)
    End Sub

    Protected Overrides Sub OnReadOnlyChanged(ByVal e As System.EventArgs)
        If Me.ReadOnly Then m_focus.Restore(Me)
        MyBase.OnReadOnlyChanged(e)
    End Sub

End Class
