Imports System.ComponentModel
Imports GrapeCity.Win.Editors

''' <summary>
''' 数値入力（InputMan GcNumber）: the range orgMinValue..orgMaxValue (a value out of it that the
''' user leaves is handled as orgInvalidValueAction says), the digits (SetInputFields) and the
''' display (SetDisplayFields). With orgDisableArrowKeys the arrow keys do not spin or move the
''' caret; they raise KeyDownArrow instead (a grid editor moves to the next cell). While it has the
''' focus its background is CtlDef.focusBackColor.
''' </summary>
Public Class Ctl_GcColorNum
    Inherits GrapeCity.Win.Editors.GcNumber

    ''' <summary>矢印キー（orgDisableArrowKeys のとき、KeyDown の代わり）</summary>
    Public Event KeyDownArrow As KeyEventHandler

    Private m_focus As CtlFocusColor
    Private m_minValue As Decimal = -999999999999999999D
    Private m_maxValue As Decimal = 999999999999999999D
    Private m_invalidValueAction As ValueProcessOption = ValueProcessOption.Default
    Private m_disableArrowKeys As Boolean = False

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyBase.New()
        If container IsNot Nothing Then container.Add(Me)
    End Sub

#Region "プロパティ"
    ''' <summary>最小値</summary>
    Public Property orgMinValue() As Decimal
        Get
            Return m_minValue
        End Get
        Set(ByVal value As Decimal)
            m_minValue = value
            MyBase.MinValue = value
        End Set
    End Property

    ''' <summary>最大値</summary>
    Public Property orgMaxValue() As Decimal
        Get
            Return m_maxValue
        End Get
        Set(ByVal value As Decimal)
            m_maxValue = value
            MyBase.MaxValue = value
        End Set
    End Property

    ''' <summary>範囲外の値のまま離れたときの扱い（Clear 系: 空に, Restore 系: 前の値, ほか: 範囲の端に）</summary>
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

    ''' <summary>整数部の桁数</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property orgInputIntKeta() As Integer
        Get
            Return MyBase.Fields.IntegerPart.MaxDigits
        End Get
        Set(ByVal value As Integer)
            MyBase.Fields.IntegerPart.MaxDigits = Math.Max(1, value)
        End Set
    End Property

    ''' <summary>小数部の桁数</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property orgInputDecKeta() As Integer
        Get
            Return MyBase.Fields.DecimalPart.MaxDigits
        End Get
        Set(ByVal value As Integer)
            MyBase.Fields.DecimalPart.MaxDigits = Math.Max(0, value)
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

    ''' <summary>一覧（ドロップダウン）が開いていれば True</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Friend ReadOnly Property IsDropDownOpen() As Boolean
        Get
            Return MyBase.IsDroppedDown
        End Get
    End Property
#End Region

#Region "書式"
    ''' <summary>
    ''' 入力できる桁数を決める。
    ''' </summary>
    ''' <param name="PI_IntKeta">整数部の桁数</param>
    ''' <param name="PI_DecKeta">小数部の桁数（0 は整数だけ）</param>
    ''' <param name="PI_NegativePrefix">負の数の記号（空は "-"）</param>
    Public Sub SetInputFields(ByVal PI_IntKeta As Integer, ByVal PI_DecKeta As Integer, Optional ByVal PI_NegativePrefix As String = "")
        With MyBase.Fields
            .IntegerPart.MaxDigits = Math.Max(1, PI_IntKeta)
            .IntegerPart.MinDigits = 1
            .DecimalPart.MaxDigits = Math.Max(0, PI_DecKeta)
            .DecimalPart.MinDigits = 0
        End With
        ' A value with more decimals than now allowed is rounded to them.
        If MyBase.Value.HasValue Then MyBase.Value = Math.Round(MyBase.Value.Value, Math.Max(0, PI_DecKeta), MidpointRounding.AwayFromZero)
    End Sub

    ''' <summary>
    ''' 表示の書式を決める: 小数部は PI_DecKeta 桁そろえ、整数部は PI_GroupSeparator で 3 桁ごと区切る。
    ''' </summary>
    ''' <param name="PI_DecKeta">表示する小数部の桁数</param>
    ''' <param name="PI_GroupSeparator">桁区切り（空は区切らない）</param>
    Public Sub SetDisplayFields(ByVal PI_DecKeta As Integer, Optional ByVal PI_GroupSeparator As String = ",")
        With MyBase.Fields
            .IntegerPart.GroupSizes = If(String.IsNullOrEmpty(PI_GroupSeparator), New Integer() {}, New Integer() {3})
            If Not String.IsNullOrEmpty(PI_GroupSeparator) Then .IntegerPart.GroupSeparator = PI_GroupSeparator(0)
            .DecimalPart.MinDigits = Math.Max(0, PI_DecKeta)
            If .DecimalPart.MaxDigits < PI_DecKeta Then .DecimalPart.MaxDigits = PI_DecKeta
        End With
        MyBase.DisplayFields.Clear()
    End Sub
#End Region

#Region "動作"
    ''' <summary>
    ''' The text that the user leaves is checked against orgMinValue..orgMaxValue here, before
    ''' GcNumber would put it to the nearest end of the range.
    ''' </summary>
    Protected Overrides Function TakeText(ByVal text As String, ByVal final As Boolean) As Boolean
        If final Then
            Dim v As Decimal
            Dim t As String = text.Replace(",", "").Replace(MyBase.Fields.IntegerPart.GroupSeparator.ToString(), "").Trim()
            If t <> "" AndAlso Decimal.TryParse(t, Globalization.NumberStyles.AllowLeadingSign Or Globalization.NumberStyles.AllowDecimalPoint, Globalization.CultureInfo.InvariantCulture, v) Then
                If v < m_minValue OrElse v > m_maxValue Then
                    Select Case CtlDef.InvalidValueKind(m_invalidValueAction)
                        Case CtlDef.enmInvalidValueKind.Clear
                            Return MyBase.TakeText("", True)
                        Case CtlDef.enmInvalidValueKind.Restore
                            ' the last value stays and is shown again
                            Return False
                    End Select
                End If
            End If
        End If
        Return MyBase.TakeText(text, final)
    End Function

    ''' <summary>With orgDisableArrowKeys an arrow key raises KeyDownArrow and does nothing else.</summary>
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        If m_disableArrowKeys AndAlso CtlDef.IsArrowKey(e) Then
            RaiseEvent KeyDownArrow(Me, e)
            e.Handled = True
            Exit Sub
        End If
        MyBase.OnKeyDown(e)
    End Sub

    Protected Overrides Function IsInputKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If m_disableArrowKeys AndAlso CtlDef.IsArrowKey(keyData) Then Return True
        Return MyBase.IsInputKey(keyData)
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
