Imports System.ComponentModel
Imports GrapeCity.Win.Editors

''' <summary>
''' 日付・時刻入力（InputMan GcDateTime）whose fields the designer gives (Fields / DisplayFields, for
''' example minutes and seconds): the same range check as Ctl_GcColorDate, and with
''' orgDisableArrowKeys the arrow keys raise KeyDownArrow instead of stepping the value. While it
''' has the focus its background is CtlDef.focusBackColor.
''' </summary>
Public Class Ctl_GcColorDate_NoFormat
    Inherits GrapeCity.Win.Editors.GcDateTime

    ''' <summary>矢印キー（orgDisableArrowKeys のとき、KeyDown の代わり）</summary>
    Public Event KeyDownArrow As KeyEventHandler

    ''' <summary>
    ''' Focus-colour state shared by BackColor, OnEnter, OnLeave and OnReadOnlyChanged. Enter
    ''' decides whether the focus colour is painted, Keep decides whether a new BackColor is applied
    ''' at once, and Restore gives the control its colour back.
    ''' </summary>
    Private m_focus As CtlFocusColor
    ''' <summary>
    ''' Read by CtlDef.CheckDateRange as yyyy/MM/dd, yyyyMMdd or yyyy/MM/dd HH:mm:ss. A string it
    ''' cannot parse leaves this end of the range open.
    ''' </summary>
    Private m_minValue As String = "0001/01/01"
    ''' <summary>
    ''' The maximum counts up to the last tick of that day. For example, "2026/03/31" accepts
    ''' 2026/03/31 23:59:59.
    ''' </summary>
    Private m_maxValue As String = "9999/12/31"
    Private m_invalidValueAction As ValueProcessOption = ValueProcessOption.Default
    Private m_disableArrowKeys As Boolean = False

    Public Sub New()
        MyBase.New()
        ' The designer's Fields.AddRange gives the whole input form.
        MyBase.Fields.Clear()
    End Sub

    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        ' Chaining to Me.New() makes this constructor also clear Fields.
        Me.New()
        If container IsNot Nothing Then container.Add(Me)
    End Sub

#Region "プロパティ"
    ''' <summary>最小値（yyyy/MM/dd）</summary>
    <DefaultValue("0001/01/01")>
    Public Property orgMinValue() As String
        Get
            Return m_minValue
        End Get
        Set(ByVal value As String)
            ' Nothing becomes "", which CheckDateRange cannot parse, so the minimum is removed.
            m_minValue = If(value, "")
        End Set
    End Property

    ''' <summary>最大値（yyyy/MM/dd）</summary>
    <DefaultValue("9999/12/31")>
    Public Property orgMaxValue() As String
        Get
            Return m_maxValue
        End Get
        Set(ByVal value As String)
            m_maxValue = If(value, "")
        End Set
    End Property

    ''' <summary>範囲外の日付のまま離れたときの扱い</summary>
    Public Property orgInvalidValueAction() As ValueProcessOption
        Get
            Return m_invalidValueAction
        End Get
        Set(ByVal value As ValueProcessOption)
            m_invalidValueAction = value
        End Set
    End Property

    ''' <summary>True: 矢印キーは値を変えず KeyDownArrow を起こす</summary>
    <DefaultValue(False)>
    Public Property orgDisableArrowKeys() As Boolean
        Get
            Return m_disableArrowKeys
        End Get
        Set(ByVal value As Boolean)
            m_disableArrowKeys = value
        End Set
    End Property

    ''' <summary>背景色（フォーカス中の色ではなく、設定された色）</summary>
    Public Overrides Property BackColor() As Color
        Get
            Return MyBase.BackColor
        End Get
        Set(ByVal value As Color)
            ' While Keep returns True, the value is not painted now, so the focus colour stays on
            ' screen.
            If Not m_focus.Keep(value) Then MyBase.BackColor = value
        End Set
    End Property

    ''' <summary>カレンダーが開いていれば True</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Friend ReadOnly Property IsDropDownOpen() As Boolean
        Get
            ' CtlDef.GetCustomControlIsDroppedDown reads this to tell whether the calendar is
            ' open.
            Return MyBase.IsDroppedDown
        End Get
    End Property
#End Region

#Region "動作"
    Protected Overrides Function TakeText(ByVal text As String, ByVal final As Boolean) As Boolean
        ' Intermediate text is passed straight through. Only the final text, when the user leaves,
        ' is range-checked.
        If Not final Then Return MyBase.TakeText(text, final)
        ' The previous value is captured before the base class takes the text, so a Restore-kind
        ' action can put it back.
        Dim prev As DateTime? = MyBase.Value
        Dim ok As Boolean = MyBase.TakeText(text, final)
        ' The range check runs only when the base class accepted the text.
        If ok Then CtlDef.CheckDateRange(Me, prev, m_minValue, m_maxValue, m_invalidValueAction)
        Return ok
    End Function

    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        ' IsArrowKey(e) excludes Alt, so Alt+arrow keeps the base behaviour.
        If m_disableArrowKeys AndAlso CtlDef.IsArrowKey(e) Then
            RaiseEvent KeyDownArrow(Me, e)
            e.Handled = True
            Exit Sub
        End If
        MyBase.OnKeyDown(e)
    End Sub

    Protected Overrides Function IsInputKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' This overload ignores modifiers. Returning True makes the form hand arrow keys to
        ' OnKeyDown instead of using them for focus navigation.
        If m_disableArrowKeys AndAlso CtlDef.IsArrowKey(keyData) Then Return True
        Return MyBase.IsInputKey(keyData)
    End Function

    Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
        ' A read-only control keeps its own colour.
        If Not Me.ReadOnly AndAlso m_focus.Enter(MyBase.BackColor) Then MyBase.BackColor = CtlDef.focusBackColor
        MyBase.OnEnter(e)
    End Sub

    Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
        ' The base class handles leaving before the original colour is restored.
        MyBase.OnLeave(e)
        m_focus.Restore(Me)
    End Sub

    Protected Overrides Sub OnReadOnlyChanged(ByVal e As System.EventArgs)
        ' Becoming read-only while focused drops the focus colour at once, matching OnEnter.
        If Me.ReadOnly Then m_focus.Restore(Me)
        MyBase.OnReadOnlyChanged(e)
    End Sub
#End Region

End Class
