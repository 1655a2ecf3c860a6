Imports GrapeCity.Win.Editors

''' <summary>
''' コントロール共通定義: the colours that the screens share, the keys that every input control of
''' a screen gets (Enter moves on, Shift+Enter moves back, F2 clears an InputMan editor) and the
''' question whether a control's list is dropped down.
''' </summary>
Public Module CtlDef

#Region "色"
    ''' <summary>入力できない項目・列の背景色</summary>
    Public ReadOnly lockedBackColor As Color = Color.FromArgb(224, 224, 224)
    ''' <summary>フォーカスのある入力項目の背景色</summary>
    Friend ReadOnly focusBackColor As Color = Color.FromArgb(255, 255, 192)
    ''' <summary>メモボタンの色（メモあり）</summary>
    Public ReadOnly btnColorMemoOn As Color = Color.FromArgb(255, 153, 0)
    ''' <summary>メモボタンの色（メモなし）</summary>
    Public ReadOnly btnColorMemoOff As Color = Color.FromArgb(51, 153, 153)
#End Region

#Region "列挙"
    ''' <summary>
    ''' 商品コード入力（Ctl_GcCdBox.orgNeedHinKouseihinFl）の構成品フラグ条件: no_Need (-1) reads every
    ''' product; 0 and up are the values of FKDef.genmKouseiHinFl, as FK02_Search_Hin takes them.
    ''' </summary>
    Public Enum enmNeedHinKouseihinFlag As Integer
        ''' <summary>構成品フラグで絞らない</summary>
        no_Need = -1
    End Enum
#End Region

#Region "ショートカット"
    ''' <summary>
    ''' 画面のすべての入力項目にショートカットキーを設定する: Enter = 次の項目, Shift+Enter = 前の
    ''' 項目, F2 = 入力のクリア (InputMan), and with PI_ArrowKey also Down / Up = next / previous item
    ''' on one-line text boxes. Buttons, grids, labels and multi-line boxes keep their keys; a
    ''' container is searched to its last child.
    ''' </summary>
    ''' <param name="PI_Form">画面</param>
    ''' <param name="PI_Shortcut">画面の GcShortcut</param>
    ''' <param name="PI_ExceptCtlNm">設定しない項目の名前（その項目はキーを自分で扱う。コンテナなら中も）</param>
    ''' <param name="PI_ArrowKey">True: ↑↓ でも項目を移る</param>
    Public Sub SetShortcuts(ByRef PI_Form As Form, ByRef PI_Shortcut As GcShortcut, Optional ByVal PI_ExceptCtlNm() As String = Nothing, Optional ByVal PI_ArrowKey As Boolean = True)
        If PI_Form Is Nothing OrElse PI_Shortcut Is Nothing Then Exit Sub
        For Each ctl As Control In PI_Form.Controls
            SetShortcutsTree(ctl, PI_Shortcut, PI_ExceptCtlNm, PI_ArrowKey)
        Next
    End Sub

    ''' <summary>
    ''' 1 項目（コンテナならその中の全項目）にショートカットキーを設定する（SetShortcuts と同じキー）。
    ''' </summary>
    Public Sub SetShortcuts_Control(ByRef PI_Control As Control, ByRef PI_Shortcut As GcShortcut, Optional ByVal PI_ExceptCtlNm() As String = Nothing, Optional ByVal PI_ArrowKey As Boolean = True)
        If PI_Control Is Nothing OrElse PI_Shortcut Is Nothing Then Exit Sub
        SetShortcutsTree(PI_Control, PI_Shortcut, PI_ExceptCtlNm, PI_ArrowKey)
    End Sub

    ''' <summary>日付入力項目にショートカットキーを設定する（↑↓ は日付の増減に残す）</summary>
    Public Sub SetShortcuts_Date(ByRef PI_Control As Control, ByRef PI_Shortcut As GcShortcut, Optional ByVal PI_ExceptCtlNm() As String = Nothing, Optional ByVal PI_ArrowKey As Boolean = False)
        If PI_Control Is Nothing OrElse PI_Shortcut Is Nothing OrElse IsExcept(PI_Control, PI_ExceptCtlNm) Then Exit Sub
        AddMoveKeys(PI_Control, PI_Shortcut, PI_ArrowKey)
    End Sub

    ''' <summary>数値入力項目にショートカットキーを設定する（↑↓ は値の増減に残す）</summary>
    Public Sub SetShortcuts_Number(ByRef PI_Control As Control, ByRef PI_Shortcut As GcShortcut, Optional ByVal PI_ExceptCtlNm() As String = Nothing, Optional ByVal PI_ArrowKey As Boolean = False)
        If PI_Control Is Nothing OrElse PI_Shortcut Is Nothing OrElse IsExcept(PI_Control, PI_ExceptCtlNm) Then Exit Sub
        AddMoveKeys(PI_Control, PI_Shortcut, PI_ArrowKey)
    End Sub

    ''' <summary>PI_Control とその中の項目に、種類に合ったキーを設定する</summary>
    Private Sub SetShortcutsTree(ByVal PI_Control As Control, ByVal PI_Shortcut As GcShortcut, ByVal PI_ExceptCtlNm() As String, ByVal PI_ArrowKey As Boolean)
        If IsExcept(PI_Control, PI_ExceptCtlNm) Then Exit Sub
        If TypeOf PI_Control Is GcDateTime OrElse TypeOf PI_Control Is DateTimePicker Then
            SetShortcuts_Date(PI_Control, PI_Shortcut, Nothing, False)
        ElseIf TypeOf PI_Control Is GcNumber OrElse TypeOf PI_Control Is NumericUpDown Then
            SetShortcuts_Number(PI_Control, PI_Shortcut, Nothing, False)
        ElseIf TypeOf PI_Control Is GcComboBox OrElse TypeOf PI_Control Is ComboBox OrElse TypeOf PI_Control Is RadioButton Then
            ' arrows choose the item
            AddMoveKeys(PI_Control, PI_Shortcut, False)
        ElseIf TypeOf PI_Control Is TextBoxBase Then
            Dim txt As TextBoxBase = DirectCast(PI_Control, TextBoxBase)
            ' a box that takes line breaks keeps Enter and the arrows
            If txt.Multiline AndAlso (Not (TypeOf txt Is TextBox) OrElse DirectCast(txt, TextBox).AcceptsReturn OrElse TypeOf txt Is EditBase) Then Exit Sub
            AddMoveKeys(PI_Control, PI_Shortcut, PI_ArrowKey)
        ElseIf TypeOf PI_Control Is CheckBox Then
            AddMoveKeys(PI_Control, PI_Shortcut, PI_ArrowKey)
        ElseIf TypeOf PI_Control Is ButtonBase OrElse TypeOf PI_Control Is Label OrElse TypeOf PI_Control Is FarPoint.Win.Spread.FpSpread Then
            ' keys of their own
        Else
            For Each child As Control In PI_Control.Controls
                SetShortcutsTree(child, PI_Shortcut, PI_ExceptCtlNm, PI_ArrowKey)
            Next
        End If
    End Sub

    ''' <summary>Enter / Shift+Enter（と ↓↑）で項目を移るキー、InputMan には F2 のクリア</summary>
    Private Sub AddMoveKeys(ByVal PI_Control As Control, ByVal PI_Shortcut As GcShortcut, ByVal PI_ArrowKey As Boolean)
        Dim sc As ShortcutCollection = PI_Shortcut.GetShortcuts(PI_Control)
        sc.Add(Keys.Enter, PI_Control, "NextControl")
        sc.Add(Keys.Enter Or Keys.Shift, PI_Control, "PreviousControl")
        If PI_ArrowKey Then
            sc.Add(Keys.Down, PI_Control, "NextControl")
            sc.Add(Keys.Up, PI_Control, "PreviousControl")
        End If
        If TypeOf PI_Control Is EditBase Then
            sc.Add(Keys.F2, PI_Control, "ShortcutClear")
        End If
    End Sub

    ''' <summary>↑↓←→ のキー（修飾キーは問わない）なら True</summary>
    Friend Function IsArrowKey(ByVal PI_KeyData As Keys) As Boolean
        Select Case PI_KeyData And Keys.KeyCode
            Case Keys.Up, Keys.Down, Keys.Left, Keys.Right
                Return True
        End Select
        Return False
    End Function

    ''' <summary>Alt なしで押された ↑↓←→ なら True（orgDisableArrowKeys の入力項目が KeyDownArrow を起こすキー）</summary>
    Friend Function IsArrowKey(ByVal e As KeyEventArgs) As Boolean
        Return Not e.Alt AndAlso IsArrowKey(e.KeyCode)
    End Function

    ''' <summary>名前が除外リストにあれば True</summary>
    Private Function IsExcept(ByVal PI_Control As Control, ByVal PI_ExceptCtlNm() As String) As Boolean
        If PI_ExceptCtlNm Is Nothing OrElse PI_Control Is Nothing Then Return False
        For Each nm As String In PI_ExceptCtlNm
            If nm IsNot Nothing AndAlso String.Equals(nm, PI_Control.Name, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function
#End Region

#Region "ドロップダウン"
    ''' <summary>
    ''' 項目の一覧（コンボのリスト・日付のカレンダー・数値の電卓）が開いていれば True。A form or a
    ''' container is asked about its focused control; other controls answer False.
    ''' </summary>
    ''' <param name="sender">項目（KeyDown の sender、ActiveControl など）</param>
    Public Function GetCustomControlIsDroppedDown(ByVal sender As Object) As Boolean
        Try
            Dim ctl As Control = TryCast(sender, Control)
            While TypeOf ctl Is ContainerControl AndAlso DirectCast(ctl, ContainerControl).ActiveControl IsNot Nothing
                ctl = DirectCast(ctl, ContainerControl).ActiveControl
            End While
            If ctl Is Nothing Then Return False
            If TypeOf ctl Is Ctl_GcColorText Then Return DirectCast(ctl, Ctl_GcColorText).IsDropDownOpen
            If TypeOf ctl Is Ctl_GcColorNum Then Return DirectCast(ctl, Ctl_GcColorNum).IsDropDownOpen
            If TypeOf ctl Is Ctl_GcColorDate Then Return DirectCast(ctl, Ctl_GcColorDate).IsDropDownOpen
            If TypeOf ctl Is Ctl_GcColorDate_NoFormat Then Return DirectCast(ctl, Ctl_GcColorDate_NoFormat).IsDropDownOpen
            If TypeOf ctl Is GcComboBox Then Return DirectCast(ctl, GcComboBox).DroppedDown
            If TypeOf ctl Is ComboBox Then Return DirectCast(ctl, ComboBox).DroppedDown
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region "範囲外の値"
    ''' <summary>範囲外の値の扱いの種類（orgInvalidValueAction を読んだもの）</summary>
    Friend Enum enmInvalidValueKind
        ''' <summary>範囲の端の値にする</summary>
        Nearest = 0
        ''' <summary>空にする</summary>
        Clear = 1
        ''' <summary>前の値に戻す</summary>
        Restore = 2
    End Enum

    ''' <summary>
    ''' InputMan の ValueProcessOption（designers name it by many names）を 3 種類に分ける:
    ''' clearing names → Clear, names that keep or bring back the old value → Restore, the rest
    ''' (Default, Correction, nearest/maximum ...) → Nearest.
    ''' </summary>
    Friend Function InvalidValueKind(ByVal PI_Action As GrapeCity.Win.Editors.ValueProcessOption) As enmInvalidValueKind
        Dim nm As String = [Enum].GetName(GetType(GrapeCity.Win.Editors.ValueProcessOption), PI_Action)
        Select Case nm
            Case "Clear", "ClearValueAndText", "MaskClear", "Nullify", "AllowOrClear", "AllowEmpty", "Discard"
                Return enmInvalidValueKind.Clear
            Case "Restore", "Revert", "RevertValue", "RestorePreviousValue", "ResetPrevious", "UsePrevious", "Rollback",
                 "ReturnToCurrentOrDefault", "PreserveValue", "Remain", "Keep", "Reset", "ResetAndError", "Refuse",
                 "Block", "Error", "Raise", "Prompt", "Message", "BeepOnly", "Ignore", "Nothing"
                Return enmInvalidValueKind.Restore
        End Select
        Return enmInvalidValueKind.Nearest
    End Function
#End Region

#Region "日付の範囲"
    ''' <summary>
    ''' 日付入力の値を範囲 PI_Min..PI_Max（"yyyy/MM/dd"、空は制限なし）で確かめ、外れていれば
    ''' PI_Action のとおり空にする・PI_Prev に戻す・範囲の端にする。
    ''' </summary>
    Friend Sub CheckDateRange(ByVal PI_Ctl As GrapeCity.Win.Editors.GcDateTime, ByVal PI_Prev As DateTime?, ByVal PI_Min As String, ByVal PI_Max As String, ByVal PI_Action As GrapeCity.Win.Editors.ValueProcessOption)
        If Not PI_Ctl.Value.HasValue Then Exit Sub
        Dim v As DateTime = PI_Ctl.Value.Value
        Dim dMin As DateTime = DateTime.MinValue
        Dim dMax As DateTime = DateTime.MaxValue
        Dim d As DateTime
        If DateTime.TryParseExact(PI_Min, New String() {"yyyy/MM/dd", "yyyyMMdd", "yyyy/MM/dd HH:mm:ss"}, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then dMin = d
        If DateTime.TryParseExact(PI_Max, New String() {"yyyy/MM/dd", "yyyyMMdd", "yyyy/MM/dd HH:mm:ss"}, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then dMax = If(d.Date = DateTime.MaxValue.Date, DateTime.MaxValue, d.Date.AddDays(1).AddTicks(-1))
        If v >= dMin AndAlso v <= dMax Then Exit Sub
        Select Case InvalidValueKind(PI_Action)
            Case enmInvalidValueKind.Clear
                PI_Ctl.Value = Nothing
            Case enmInvalidValueKind.Restore
                PI_Ctl.Value = PI_Prev
            Case Else
                PI_Ctl.Value = If(v < dMin, dMin, dMax)
        End Select
    End Sub
#End Region

End Module
