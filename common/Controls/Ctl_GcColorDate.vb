Imports System.ComponentModel
Imports System.Globalization
Imports GrapeCity.Win.Editors

''' <summary>
''' 日付入力（InputMan GcDate, yyyy/MM/dd）: the range orgMinValue..orgMaxValue ("yyyy/MM/dd"; a
''' date out of it that the user leaves is handled as orgInvalidValueAction says). While it has the
''' focus its background is CtlDef.focusBackColor.
''' </summary>
Public Class Ctl_GcColorDate
    Inherits GrapeCity.Win.Editors.GcDate

    Private m_focus As CtlFocusColor
    Private m_minValue As String = "0001/01/01"
    Private m_maxValue As String = "9999/12/31"
    Private m_invalidValueAction As ValueProcessOption = ValueProcessOption.Default

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyBase.New()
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

    ''' <summary>範囲外の日付のまま離れたときの扱い（Clear 系: 空に, Restore 系: 前の値, ほか: 範囲の端に）</summary>
    Public Property orgInvalidValueAction() As ValueProcessOption
        Get
            Return m_invalidValueAction
        End Get
        Set(ByVal value As ValueProcessOption)
            m_invalidValueAction = value
        End Set
    End Property

    ''' <summary>背景色（フォーカス中の色ではなく、設定された色）</summary>
    Public Overrides Property BackColor() As Color
        Get
            Return MyBase.BackColor
        End Get
        Set(ByVal value As Color)
            If Not m_focus.Keep(value) Then MyBase.BackColor = value
        End Set
    End Property

    ''' <summary>
    ''' 入力の値を "yyyyMMdd"（年月の欄は "yyyyMM"）で（画面は yyyy/MM/dd のまま）: the callers put this text into their
    ''' conditions and compare it with the yyyyMMdd columns. Text that holds no date is given as it is.
    ''' </summary>
    Public Overrides Property Text() As String
        Get
            Dim v As DateTime? = MyBase.Value
            If Not v.HasValue Then Return MyBase.Text
            ' A box whose fields hold no day (年月, Fields "yyyMM") gives yyyyMM, as its callers add the day.
            If MyBase.Text.Count(AddressOf Char.IsDigit) = 6 Then Return v.Value.ToString("yyyyMM", CultureInfo.InvariantCulture)
            Return v.Value.ToString("yyyyMMdd", CultureInfo.InvariantCulture)
        End Get
        Set(ByVal value As String)
            MyBase.Text = value
        End Set
    End Property

    ''' <summary>カレンダーが開いていれば True</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Friend ReadOnly Property IsDropDownOpen() As Boolean
        Get
            Return MyBase.IsDroppedDown
        End Get
    End Property
#End Region

#Region "動作"
    Protected Overrides Function TakeText(ByVal text As String, ByVal final As Boolean) As Boolean
        If Not final Then Return MyBase.TakeText(text, final)
        Dim prev As DateTime? = MyBase.Value
        Dim ok As Boolean = MyBase.TakeText(text, final)
        If ok Then CtlDef.CheckDateRange(Me, prev, m_minValue, m_maxValue, m_invalidValueAction)
        Return ok
    End Function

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
#End Region

End Class
