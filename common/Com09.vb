''' <summary>
''' 画面共通: moving the focus on with Enter and placing a form on the screen.
''' </summary>
Public Module Com09

    ''' <summary>COM09_LocateForm の横位置</summary>
    Public Enum Com09_PosH
        Left = 0
        Center = 1
        Right = 2
    End Enum

    ''' <summary>COM09_LocateForm の縦位置</summary>
    Public Enum Com09_PosV
        Top = 0
        Center = 1
        Bottom = 2
    End Enum

    ''' <summary>
    ''' 次のコントロールへ移動: gives the focus to the control after PI_Ctl (before it when
    ''' PI_Forward is False) in PI_Form's tab order, as Tab / Shift+Tab would. PI_TabStopOnly
    ''' skips controls that are no tab stop; with PI_Nested the search goes into containers, so
    ''' passing a panel moves to its first control. The order wraps round at the end. Returns
    ''' True when a control got the focus.
    ''' </summary>
    Public Function SetFocusToNextControl(ByVal PI_Form As Control, ByVal PI_Ctl As Control, Optional ByVal PI_Forward As Boolean = True,
                                          Optional ByVal PI_TabStopOnly As Boolean = True, Optional ByVal PI_Nested As Boolean = True) As Boolean
        If PI_Form Is Nothing Then Return False
        Return PI_Form.SelectNextControl(PI_Ctl, PI_Forward, PI_TabStopOnly, PI_Nested, True)
    End Function

    ''' <summary>
    ''' 画面の表示位置: puts PI_Form at the left, centre or right and the top, centre or bottom of
    ''' the working area of the screen it is on (the taskbar left free), and shows it in the
    ''' normal window state.
    ''' </summary>
    Public Sub COM09_LocateForm(ByVal PI_Form As Form, ByVal PI_PosH As Com09_PosH, ByVal PI_PosV As Com09_PosV)
        If PI_Form Is Nothing Then Exit Sub
        PI_Form.StartPosition = FormStartPosition.Manual
        If PI_Form.WindowState <> FormWindowState.Normal Then PI_Form.WindowState = FormWindowState.Normal
        Dim rctArea As Rectangle = Screen.FromControl(PI_Form).WorkingArea
        Dim intLeft, intTop As Integer
        Select Case PI_PosH
            Case Com09_PosH.Center
                intLeft = rctArea.Left + (rctArea.Width - PI_Form.Width) \ 2
            Case Com09_PosH.Right
                intLeft = rctArea.Right - PI_Form.Width
            Case Else
                intLeft = rctArea.Left
        End Select
        Select Case PI_PosV
            Case Com09_PosV.Center
                intTop = rctArea.Top + (rctArea.Height - PI_Form.Height) \ 2
            Case Com09_PosV.Bottom
                intTop = rctArea.Bottom - PI_Form.Height
            Case Else
                intTop = rctArea.Top
        End Select
        '画面より大きいときは左上を合わせる
        PI_Form.Location = New Point(Math.Max(rctArea.Left, intLeft), Math.Max(rctArea.Top, intTop))
    End Sub

    ''' <summary>
    ''' 呼出元へフォーカスを戻す: once a dialog is hidden, gives its owner's active field the focus again,
    ''' from the owner's message loop (when it takes input again). Under Mono with no window manager
    ''' nothing activates the caller again, and its keys stay with the closed dialog until a field is
    ''' clicked.
    ''' </summary>
    Public Sub COM09_FocusOwnerLater(ByVal PI_Dialog As Form)
        Dim frmOwner As Form = PI_Dialog.Owner
        If frmOwner Is Nothing OrElse Not frmOwner.IsHandleCreated Then Exit Sub
        frmOwner.BeginInvoke(New MethodInvoker(Sub()
                                                   Dim ctl As Control = frmOwner.ActiveControl
                                                   If ctl IsNot Nothing AndAlso ctl.CanFocus AndAlso Not frmOwner.IsDisposed Then ctl.Focus()
                                               End Sub))
    End Sub

End Module
