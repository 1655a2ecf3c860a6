Imports System.ComponentModel

''' <summary>
''' 選択入力（InputMan GcComboBox）: AddList adds an item with its text and its value (Tag).
''' While it has the focus its background is CtlDef.focusBackColor.
''' </summary>
Public Class Ctl_GcColorCombo
    Inherits GrapeCity.Win.Editors.GcComboBox

    ''' <summary>
    ''' This starts as not focus-coloured; its state lives in this field alone.
    ''' </summary>
    Private m_focus As CtlFocusColor

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        ' The base is built without the container, and the control adds itself when a container is
        ' given.
        MyBase.New()
        If container IsNot Nothing Then container.Add(Me)
    End Sub

    ''' <summary>
    ''' 項目を追加する。
    ''' </summary>
    ''' <param name="PI_Text">表示する文字</param>
    ''' <param name="PI_Value">項目の値（SelectedItem.Tag）</param>
    ''' <returns>追加した項目の位置</returns>
    Public Function AddList(ByVal PI_Text As String, ByVal PI_Value As Object) As Integer
        ' This builds one SubItem holding the text (Nothing shows as "") and keeps the value in
        ' Tag. It returns what Items.Add returns, the new item's position.
        Dim item As New GrapeCity.Win.Editors.ListItem()
        item.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {New GrapeCity.Win.Editors.SubItem(If(PI_Text, ""))})
        item.Tag = PI_Value
        Return MyBase.Items.Add(item)
    End Function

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
        ' A read-only combo is not coloured; Enter returns False while already coloured, so a
        ' second Enter keeps the first saved colour.
        If Not Me.ReadOnly AndAlso m_focus.Enter(MyBase.BackColor) Then MyBase.BackColor = CtlDef.focusBackColor
        MyBase.OnEnter(e)
    End Sub

    Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
        ' The base runs first; Restore then gives back the set colour through BackColor.
        MyBase.OnLeave(e)
        m_focus.Restore(Me)
    End Sub

    Protected Overrides Sub OnReadOnlyChanged(ByVal e As System.EventArgs)
        ' Going read-only while focused restores the set colour before base handlers run. Going
        ' editable again does not recolour until the next Enter.
        If Me.ReadOnly Then m_focus.Restore(Me)
        MyBase.OnReadOnlyChanged(e)
    End Sub

End Class
