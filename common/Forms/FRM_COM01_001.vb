''' <summary>
''' 業務画面の基底フォーム: the title band (pnlTitle with lblFrmTitle and the title menu titleMenu),
''' the work area pnl1 that a derived designer fills, and the function-key band pnlFoot with the
''' buttons btnF5..btnF12 and their key labels lblF5..lblF12.
''' A function key (F5..F12, no modifier) presses its button when the button can be pressed:
''' the focus moves to the button first, so the field being edited is validated, then the click
''' runs SubF5Syori..SubF12Syori, which a derived form overrides. F12 closes the form unless
''' overridden. A derived form's own KeyDown handler runs first and keeps a key it marks Handled.
''' </summary>
Public Class FRM_COM01_001
    Inherits System.Windows.Forms.Form

#Region "列挙"
    ''' <summary>ファンクションボタンの番号（値はキーの番号）</summary>
    Public Enum SyoriBtnIdxCom As Integer
        F5 = 5
        F6 = 6
        F7 = 7
        F8 = 8
        F9 = 9
        F10 = 10
        F11 = 11
        F12 = 12
    End Enum

    ''' <summary>
    ''' ファンクションボタンの状態。画面は権限（Boolean）から CInt(権限) * -1 で状態を作る（True → 1
    ''' 押せる、False → 0 押せない）、CInt(今のモード) で処理中（True → -1）を作る。
    ''' </summary>
    Public Enum SyoriBtnState As Integer
        ''' <summary>使用可能（押せる）</summary>
        CanUse = 1
        ''' <summary>処理中（押されて実行中。押せない、処理中の色）</summary>
        InUse = -1
        ''' <summary>使用不可（押せない）</summary>
        OutOfUse = 0
    End Enum
#End Region

#Region "定数"
    ''' <summary>ファンクションボタンの色（通常・処理中）</summary>
    Friend Shared ReadOnly C_BTN_BACKCOLOR As Color = Color.FromArgb(51, 153, 153)
    Friend Shared ReadOnly C_BTN_FORECOLOR As Color = Color.White
    Friend Shared ReadOnly C_BTN_INUSE_BACKCOLOR As Color = Color.FromArgb(255, 153, 0)
    ''' <summary>タイトル帯の色</summary>
    Friend Shared ReadOnly C_TITLE_BACKCOLOR As Color = Color.FromArgb(40, 74, 102)
    Friend Shared ReadOnly C_TITLE_FORECOLOR As Color = Color.White
    ''' <summary>画面の背景色</summary>
    Friend Shared ReadOnly C_FORM_BACKCOLOR As Color = Color.FromArgb(240, 245, 240)

    Private Const C_TITLE_HEIGHT As Integer = 34
    Private Const C_FOOT_HEIGHT As Integer = 42
    Private Const C_BTN_WIDTH As Integer = 94
    Private Const C_BTN_HEIGHT As Integer = 26
    Private Const C_BTN_TOP As Integer = 2
    Private Const C_BTN_LEFT As Integer = 9
    Private Const C_BTN_LEFT_LAST As Integer = 685
#End Region

#Region "コントロール"
    Private components As System.ComponentModel.IContainer

    ''' <summary>タイトル帯</summary>
    Public WithEvents pnlTitle As System.Windows.Forms.Panel
    ''' <summary>画面タイトル</summary>
    Public WithEvents lblFrmTitle As System.Windows.Forms.Label
    ''' <summary>タイトルメニュー（既定は非表示。FK01_SetTitleMenu が項目を作る）</summary>
    Public WithEvents titleMenu As System.Windows.Forms.MenuStrip
    ''' <summary>業務領域（派生フォームのコントロールを置く）</summary>
    Public WithEvents pnl1 As System.Windows.Forms.Panel
    ''' <summary>ファンクションキー帯</summary>
    Public WithEvents pnlFoot As System.Windows.Forms.Panel

    Public WithEvents btnF5 As System.Windows.Forms.Button
    Public WithEvents btnF6 As System.Windows.Forms.Button
    Public WithEvents btnF7 As System.Windows.Forms.Button
    Public WithEvents btnF8 As System.Windows.Forms.Button
    Public WithEvents btnF9 As System.Windows.Forms.Button
    Public WithEvents btnF10 As System.Windows.Forms.Button
    Public WithEvents btnF11 As System.Windows.Forms.Button
    Public WithEvents btnF12 As System.Windows.Forms.Button

    Public WithEvents lblF5 As System.Windows.Forms.Label
    Public WithEvents lblF6 As System.Windows.Forms.Label
    Public WithEvents lblF7 As System.Windows.Forms.Label
    Public WithEvents lblF8 As System.Windows.Forms.Label
    Public WithEvents lblF9 As System.Windows.Forms.Label
    Public WithEvents lblF10 As System.Windows.Forms.Label
    Public WithEvents lblF11 As System.Windows.Forms.Label
    Public WithEvents lblF12 As System.Windows.Forms.Label
#End Region

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the three bands. pnl1 is not docked: a derived designer docks it (Fill) or places
    ''' it, and sets the form's size.
    ''' </summary>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.pnlTitle = New System.Windows.Forms.Panel()
        Me.lblFrmTitle = New System.Windows.Forms.Label()
        Me.titleMenu = New System.Windows.Forms.MenuStrip()
        Me.pnl1 = New System.Windows.Forms.Panel()
        Me.pnlFoot = New System.Windows.Forms.Panel()
        Me.btnF5 = New System.Windows.Forms.Button()
        Me.btnF6 = New System.Windows.Forms.Button()
        Me.btnF7 = New System.Windows.Forms.Button()
        Me.btnF8 = New System.Windows.Forms.Button()
        Me.btnF9 = New System.Windows.Forms.Button()
        Me.btnF10 = New System.Windows.Forms.Button()
        Me.btnF11 = New System.Windows.Forms.Button()
        Me.btnF12 = New System.Windows.Forms.Button()
        Me.lblF5 = New System.Windows.Forms.Label()
        Me.lblF6 = New System.Windows.Forms.Label()
        Me.lblF7 = New System.Windows.Forms.Label()
        Me.lblF8 = New System.Windows.Forms.Label()
        Me.lblF9 = New System.Windows.Forms.Label()
        Me.lblF10 = New System.Windows.Forms.Label()
        Me.lblF11 = New System.Windows.Forms.Label()
        Me.lblF12 = New System.Windows.Forms.Label()
        Me.pnlTitle.SuspendLayout()
        Me.pnlFoot.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTitle
        '
        Me.pnlTitle.BackColor = C_TITLE_BACKCOLOR
        Me.pnlTitle.Controls.Add(Me.titleMenu)
        Me.pnlTitle.Controls.Add(Me.lblFrmTitle)
        Me.pnlTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTitle.Location = New System.Drawing.Point(0, 0)
        Me.pnlTitle.Name = "pnlTitle"
        Me.pnlTitle.Size = New System.Drawing.Size(792, C_TITLE_HEIGHT)
        Me.pnlTitle.TabIndex = 0
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.AutoSize = True
        Me.lblFrmTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblFrmTitle.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFrmTitle.ForeColor = C_TITLE_FORECOLOR
        Me.lblFrmTitle.Location = New System.Drawing.Point(8, 8)
        Me.lblFrmTitle.Name = "lblFrmTitle"
        Me.lblFrmTitle.Size = New System.Drawing.Size(120, 19)
        Me.lblFrmTitle.TabIndex = 0
        Me.lblFrmTitle.Text = "画面タイトル"
        '
        'titleMenu
        '
        Me.titleMenu.AutoSize = True
        Me.titleMenu.BackColor = System.Drawing.Color.Transparent
        Me.titleMenu.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.titleMenu.Dock = System.Windows.Forms.DockStyle.None
        Me.titleMenu.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.titleMenu.Location = New System.Drawing.Point(200, 6)
        Me.titleMenu.Name = "titleMenu"
        Me.titleMenu.TabIndex = 1
        Me.titleMenu.Visible = False
        '
        'pnl1
        '
        Me.pnl1.Location = New System.Drawing.Point(0, C_TITLE_HEIGHT)
        Me.pnl1.Name = "pnl1"
        Me.pnl1.Size = New System.Drawing.Size(792, 490)
        Me.pnl1.TabIndex = 1
        '
        'pnlFoot
        '
        Me.pnlFoot.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFoot.Location = New System.Drawing.Point(0, 524)
        Me.pnlFoot.Name = "pnlFoot"
        Me.pnlFoot.Size = New System.Drawing.Size(792, C_FOOT_HEIGHT)
        Me.pnlFoot.TabIndex = 2
        Dim btns() As Button = FuncButtons()
        Dim lbls() As Label = FuncLabels()
        Dim texts() As String = {"更新", "取消", "新規", "修正", "削除", "印刷", "エクセル", "終了"}
        For i As Integer = 0 To btns.Length - 1
            Dim x As Integer = C_BTN_LEFT + CInt(Math.Round(i * (C_BTN_LEFT_LAST - C_BTN_LEFT) / (btns.Length - 1)))
            With btns(i)
                .BackColor = C_BTN_BACKCOLOR
                .ForeColor = C_BTN_FORECOLOR
                .Location = New System.Drawing.Point(x, C_BTN_TOP)
                .Name = "btnF" & CStr(i + 5)
                .Size = New System.Drawing.Size(C_BTN_WIDTH, C_BTN_HEIGHT)
                .TabIndex = i
                .TabStop = True
                .Text = texts(i)
                .UseVisualStyleBackColor = False
            End With
            With lbls(i)
                .AutoSize = False
                .BackColor = System.Drawing.Color.Transparent
                .Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
                .Location = New System.Drawing.Point(x, C_BTN_TOP + C_BTN_HEIGHT + 1)
                .Name = "lblF" & CStr(i + 5)
                .Size = New System.Drawing.Size(C_BTN_WIDTH, 12)
                .Text = "F" & CStr(i + 5)
                .TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            End With
            Me.pnlFoot.Controls.Add(lbls(i))
        Next
        For i As Integer = 0 To btns.Length - 1
            Me.pnlFoot.Controls.Add(btns(i))
        Next
        '
        'FRM_COM01_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = C_FORM_BACKCOLOR
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Controls.Add(Me.pnl1)
        Me.Controls.Add(Me.pnlFoot)
        Me.Controls.Add(Me.pnlTitle)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyPreview = True
        Me.Name = "FRM_COM01_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnlFoot.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

#Region "ファンクションボタン"
    ''' <summary>btnF5..btnF12 の順の配列</summary>
    Private Function FuncButtons() As Button()
        Return New Button() {btnF5, btnF6, btnF7, btnF8, btnF9, btnF10, btnF11, btnF12}
    End Function

    ''' <summary>lblF5..lblF12 の順の配列</summary>
    Private Function FuncLabels() As Label()
        Return New Label() {lblF5, lblF6, lblF7, lblF8, lblF9, lblF10, lblF11, lblF12}
    End Function

    ''' <summary>ファンクションボタン（番号から）。該当なしは Nothing。</summary>
    Protected Function GetSyoriBtn(ByVal PI_Idx As SyoriBtnIdxCom) As Button
        Select Case PI_Idx
            Case SyoriBtnIdxCom.F5 : Return btnF5
            Case SyoriBtnIdxCom.F6 : Return btnF6
            Case SyoriBtnIdxCom.F7 : Return btnF7
            Case SyoriBtnIdxCom.F8 : Return btnF8
            Case SyoriBtnIdxCom.F9 : Return btnF9
            Case SyoriBtnIdxCom.F10 : Return btnF10
            Case SyoriBtnIdxCom.F11 : Return btnF11
            Case SyoriBtnIdxCom.F12 : Return btnF12
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' ファンクションボタンの状態を変える。CanUse: 押せる; InUse: 実行中の色で押せない（処理の
    ''' 終わりに CanUse へ戻す）; OutOfUse: 押せない。表示・非表示は変えない。
    ''' </summary>
    ''' <param name="PI_Idx">ボタン</param>
    ''' <param name="PI_State">状態</param>
    Public Sub SyoriBtnChg(ByVal PI_Idx As SyoriBtnIdxCom, ByVal PI_State As SyoriBtnState)
        Dim btn As Button = GetSyoriBtn(PI_Idx)
        If btn Is Nothing Then Exit Sub
        Select Case PI_State
            Case SyoriBtnState.CanUse
                btn.BackColor = C_BTN_BACKCOLOR
                btn.Enabled = True
            Case SyoriBtnState.InUse
                btn.BackColor = C_BTN_INUSE_BACKCOLOR
                btn.Enabled = False
            Case Else
                btn.BackColor = C_BTN_BACKCOLOR
                btn.Enabled = False
        End Select
        ' Repainted at once: the run that follows often keeps the UI thread busy.
        btn.Refresh()
    End Sub

    ''' <summary>
    ''' ファンクションキー（F5..F12）を押したときと同じ: the button must be visible and enabled;
    ''' the focus moves to it (so the edited field validates and may refuse), then it is clicked.
    ''' Returns True when the click ran.
    ''' </summary>
    Protected Function PressSyoriBtn(ByVal PI_Idx As SyoriBtnIdxCom) As Boolean
        Dim btn As Button = GetSyoriBtn(PI_Idx)
        If btn Is Nothing OrElse Not btn.CanSelect Then Return False
        If Not btn.Focused Then
            btn.Focus()
            ' A Validating handler that cancels keeps the focus in the field: the key does nothing.
            If Not btn.Focused AndAlso Me.ContainsFocus Then Return False
        End If
        If Not btn.CanSelect Then Return False
        btn.PerformClick()
        Return True
    End Function

    ''' <summary>
    ''' Raises KeyDown first (the derived form's handlers, KeyPreview is on); a function key that
    ''' none of them handled presses its button.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyDown(e)
        If e.Handled OrElse e.Modifiers <> Keys.None Then Exit Sub
        Dim idx As Integer = FuncKeyIdx(e.KeyCode)
        If idx = 0 Then Exit Sub
        Dim btn As Button = GetSyoriBtn(CType(idx, SyoriBtnIdxCom))
        If btn Is Nothing OrElse Not btn.CanSelect Then Exit Sub
        ' A list that is dropped down keeps its keys.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub
        e.Handled = True
        e.SuppressKeyPress = True
        PressSyoriBtn(CType(idx, SyoriBtnIdxCom))
    End Sub

    ''' <summary>F5..F12 → 5..12; other keys → 0</summary>
    Private Shared Function FuncKeyIdx(ByVal PI_Key As Keys) As Integer
        Select Case PI_Key
            Case Keys.F5 : Return 5
            Case Keys.F6 : Return 6
            Case Keys.F7 : Return 7
            Case Keys.F8 : Return 8
            Case Keys.F9 : Return 9
            Case Keys.F10 : Return 10
            Case Keys.F11 : Return 11
            Case Keys.F12 : Return 12
        End Select
        Return 0
    End Function

    Private Sub btnFunc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnF5.Click, btnF6.Click, btnF7.Click, btnF8.Click, btnF9.Click, btnF10.Click, btnF11.Click, btnF12.Click
        Select Case True
            Case sender Is btnF5 : SubF5Syori()
            Case sender Is btnF6 : SubF6Syori()
            Case sender Is btnF7 : SubF7Syori()
            Case sender Is btnF8 : SubF8Syori()
            Case sender Is btnF9 : SubF9Syori()
            Case sender Is btnF10 : SubF10Syori()
            Case sender Is btnF11 : SubF11Syori()
            Case sender Is btnF12 : SubF12Syori()
        End Select
    End Sub

    ''' <summary>
    ''' The function-key band spreads its eight buttons (and their key labels) evenly over its
    ''' width, up to F12 where the designers put it (C_BTN_LEFT_LAST), so they fit a narrower form and
    ''' stand where a wider screen's own controls in the band expect them. A button or key label
    ''' lower than its caption's lines grows to them (Mono draws no caption that does not fit whole),
    ''' and the key labels sit under the buttons inside the band.
    ''' </summary>
    Private Sub pnlFoot_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlFoot.Resize
        LayoutFuncButtons()
    End Sub


    Private Sub LayoutFuncButtons()
        If pnlFoot Is Nothing Then Exit Sub
        Dim btns() As Button = FuncButtons()
        Dim lbls() As Label = FuncLabels()
        Const GAP As Integer = 3
        ' A derived screen's own control in the right half of the band (the slip's registration
        ' info ...) keeps its place: the buttons end before it.
        Dim right As Integer = Math.Min(pnlFoot.ClientSize.Width - C_BTN_LEFT, C_BTN_LEFT_LAST + C_BTN_WIDTH)
        For Each c As Control In pnlFoot.Controls
            If c.Visible AndAlso Array.IndexOf(btns, c) < 0 AndAlso Array.IndexOf(lbls, c) < 0 AndAlso c.Left > pnlFoot.ClientSize.Width \ 2 Then right = Math.Min(right, c.Left - GAP)
        Next
        Dim pitch As Double = (right - C_BTN_LEFT + GAP) / btns.Length
        If pitch < 20 Then Exit Sub
        ' The buttons are as high as the caption of most lines.
        Dim intCaption As Integer = 0
        For Each btn As Button In btns
            If btn IsNot Nothing Then intCaption = Math.Max(intCaption, CaptionHeight(btn))
        Next
        For i As Integer = 0 To btns.Length - 1
            Dim x As Integer = C_BTN_LEFT + CInt(Math.Round(i * pitch))
            Dim w As Integer = CInt(Math.Round((i + 1) * pitch)) - CInt(Math.Round(i * pitch)) - GAP
            If btns(i) Is Nothing OrElse lbls(i) Is Nothing Then Continue For
            Dim bh As Integer = Math.Max(btns(i).Height, intCaption)
            Dim lh As Integer = KeyLabelHeight(lbls(i))
            Dim ly As Integer = Math.Min(btns(i).Top + bh + 1, pnlFoot.ClientSize.Height - lh)
            btns(i).SetBounds(x, btns(i).Top, w, Math.Min(bh, ly - 1 - btns(i).Top))
            lbls(i).SetBounds(x, ly, w, lh)
        Next
    End Sub

    ''' <summary>The height a button needs for its caption's lines (one line when it has none).</summary>
    Private Shared Function CaptionHeight(ByVal PI_Btn As Button) As Integer
        Return TextRenderer.MeasureText(If(PI_Btn.Text = "", "更新", PI_Btn.Text), PI_Btn.Font).Height + 8
    End Function

    ''' <summary>The height a key label needs for its line ("F12").</summary>
    Private Shared Function KeyLabelHeight(ByVal PI_Lbl As Label) As Integer
        Return Math.Max(PI_Lbl.Height, TextRenderer.MeasureText("F12", PI_Lbl.Font).Height)
    End Function

    ''' <summary>
    ''' The band grows to a caption of several lines (LU42's "F5", "", "ﾄｯﾌﾟ"), and the window with it,
    ''' so that the work area keeps its height.
    ''' </summary>
    Private Sub FitFuncBand()
        Dim btns() As Button = FuncButtons()
        Dim lbls() As Label = FuncLabels()
        Dim intNeed As Integer = 0
        For i As Integer = 0 To btns.Length - 1
            intNeed = Math.Max(intNeed, btns(i).Top + CaptionHeight(btns(i)) + 1 + KeyLabelHeight(lbls(i)))
        Next
        Dim intGrow As Integer = intNeed - pnlFoot.ClientSize.Height
        If intGrow <= 0 OrElse Me.WindowState <> FormWindowState.Normal Then Exit Sub
        Me.ClientSize = New Size(Me.ClientSize.Width, Me.ClientSize.Height + intGrow)
        pnlFoot.Height += intGrow
    End Sub

    ''' <summary>A click on a key label presses the button above it.</summary>
    Private Sub lblFunc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblF5.Click, lblF6.Click, lblF7.Click, lblF8.Click, lblF9.Click, lblF10.Click, lblF11.Click, lblF12.Click
        Dim lbls() As Label = FuncLabels()
        For i As Integer = 0 To lbls.Length - 1
            If sender Is lbls(i) Then
                PressSyoriBtn(CType(i + 5, SyoriBtnIdxCom))
                Exit For
            End If
        Next
    End Sub

    ''' <summary>F5 の処理（派生フォームが上書きする）</summary>
    Protected Overridable Sub SubF5Syori()
    End Sub

    ''' <summary>F6 の処理（派生フォームが上書きする）</summary>
    Protected Overridable Sub SubF6Syori()
    End Sub

    ''' <summary>F7 の処理（派生フォームが上書きする）</summary>
    Protected Overridable Sub SubF7Syori()
    End Sub

    ''' <summary>F8 の処理（派生フォームが上書きする）</summary>
    Protected Overridable Sub SubF8Syori()
    End Sub

    ''' <summary>F9 の処理（派生フォームが上書きする）</summary>
    Protected Overridable Sub SubF9Syori()
    End Sub

    ''' <summary>F10 の処理（派生フォームが上書きする）</summary>
    Protected Overridable Sub SubF10Syori()
    End Sub

    ''' <summary>F11 の処理（派生フォームが上書きする）</summary>
    Protected Overridable Sub SubF11Syori()
    End Sub

    ''' <summary>F12 の処理: 画面を閉じる（FormClosing で止められる）</summary>
    Protected Overridable Sub SubF12Syori()
        Me.Close()
    End Sub
#End Region

#Region "タイトル"
    ''' <summary>
    ''' The window caption, when the derived form set none, is the screen title and the company
    ''' (FK01.gstrFormCaption).
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        If Not Me.DesignMode AndAlso String.IsNullOrEmpty(Me.Text) Then
            Me.Text = Trim(lblFrmTitle.Text & "    " & FK01.gstrFormCaption)
        End If
        PlaceTitleMenu()
        ' The derived designer's scaling has run by now (it may not resize the band).
        FitFuncBand()
        LayoutFuncButtons()
        MyBase.OnLoad(e)
        ' After the derived screen's Load (its font and saved size).
        FitTitleMenu()
        If m_inCreateHandle AndAlso Not Me.Enabled Then
            m_disabledInLoad = True
            Me.Enabled = True
        End If
    End Sub

    ''' <summary>True while CreateHandle runs: Mono raises Load inside it (the window is shown as it is made).</summary>
    Private m_inCreateHandle As Boolean
    ''' <summary>Load disabled the form while CreateHandle ran (a screen that waits for its first read).</summary>
    Private m_disabledInLoad As Boolean

    ''' <summary>
    ''' Mono gives the window the form's Enabled state at the end of CreateHandle, after Load, and never
    ''' passes a later change of Enabled on to the window of a main form (Application.Run): a screen that
    ''' disables itself in Load until a background read ends would take no input ever after. So the
    ''' window is made enabled, and the form is disabled again as Load left it.
    ''' </summary>
    Protected Overrides Sub CreateHandle()
        m_inCreateHandle = True
        Try
            MyBase.CreateHandle()
        Finally
            m_inCreateHandle = False
        End Try
        If m_disabledInLoad Then
            m_disabledInLoad = False
            Me.Enabled = False
        End If
    End Sub

    ''' <summary>タイトルメニューはタイトルの右、派生画面がタイトル帯に置いた項目（D11 のモード表示等）の後に置く</summary>
    Private Sub PlaceTitleMenu()
        If titleMenu Is Nothing OrElse lblFrmTitle Is Nothing Then Exit Sub
        Dim x As Integer = lblFrmTitle.Right + 16
        For Each ctl As Control In pnlTitle.Controls
            If ctl IsNot titleMenu AndAlso ctl IsNot lblFrmTitle AndAlso ctl.Visible AndAlso ctl.Left < x + titleMenu.Width AndAlso ctl.Right > x Then x = ctl.Right + 8
        Next
        titleMenu.Location = New Point(x, Math.Max(0, (pnlTitle.Height - titleMenu.Height) \ 2))
    End Sub

    ''' <summary>
    ''' The window widens (as far as the screen allows) where the title menu would run past the band's
    ''' right edge: a narrow screen (D61) cut its last items.
    ''' </summary>
    Private Sub FitTitleMenu()
        If Not titleMenu.Visible OrElse Me.WindowState <> FormWindowState.Normal OrElse titleMenu.Right <= pnlTitle.ClientSize.Width Then Exit Sub
        Dim rctArea As Rectangle = Screen.FromControl(Me).WorkingArea
        Me.Width = Math.Min(Me.Width + titleMenu.Right - pnlTitle.ClientSize.Width, rctArea.Width)
        If Me.Right > rctArea.Right Then Me.Left = Math.Max(rctArea.Left, rctArea.Right - Me.Width)
    End Sub

    Private Sub lblFrmTitle_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblFrmTitle.SizeChanged, lblFrmTitle.LocationChanged, titleMenu.VisibleChanged, titleMenu.SizeChanged
        PlaceTitleMenu()
    End Sub
#End Region

End Class
