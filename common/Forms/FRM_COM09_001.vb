''' <summary>
''' 処理中画面（進捗表示）: one row per step of the run, each with its name, a mark and a progress
''' bar, and a 中止 button. The window shows itself, over its owner, when it is made, and stays
''' until Close. The run moves it on:
''' <list type="bullet">
''' <item>SetBarValue(max, style, value) sets the bar of the current step (the first step not yet
''' full), so a run calls it once before each step's work;</item>
''' <item>CountUp(step) adds one to that step's bar (earlier steps are shown done, and a full bar
''' makes the next step current);</item>
''' <item>ShowProgress(step, value, max) sets a step's bar directly;</item>
''' <item>CancelClicked is True once the user pressed 中止 and confirmed it.</item>
''' </list>
''' The window repaints at each call; the caller's Application.DoEvents lets the 中止 click in.
''' </summary>
Public Class FRM_COM09_001
    Inherits System.Windows.Forms.Form

    Private Const C_ROW_HEIGHT As Integer = 26
    Private Const C_MARK_DONE As String = "済"
    Private Const C_MARK_NOW As String = "▶"
    Private Const C_TITLE As String = "処理中"

    Private components As System.ComponentModel.IContainer
    Private WithEvents lblMsg As System.Windows.Forms.Label
    Private WithEvents pnlSteps As System.Windows.Forms.Panel
    Private WithEvents btnCancel As System.Windows.Forms.Button

    Private m_lblMark() As Label
    Private m_lblStep() As Label
    Private m_pbr() As ProgressBar
    ''' <summary>各ステップの最大値・現在値（最大値 0 は未設定）</summary>
    Private m_max() As Integer
    Private m_val() As Integer
    Private m_curStep As Integer = 0
    Private m_blnCancel As Boolean = False
    Private m_blnCanCancel As Boolean = True

    ''' <summary>
    ''' 処理中画面を作って表示する。
    ''' </summary>
    ''' <param name="PI_OwnerForm">呼び出し元画面（その中央に出す。Nothing は画面中央）</param>
    ''' <param name="PI_CanCancel">True: 中止ボタンを出す</param>
    ''' <param name="PI_StepNm">ステップ名（1 つ以上、表示順）</param>
    Public Sub New(ByVal PI_OwnerForm As Form, ByVal PI_CanCancel As Boolean, ByVal ParamArray PI_StepNm() As String)
        MyBase.New()
        InitializeComponent()
        m_blnCanCancel = PI_CanCancel
        If PI_StepNm Is Nothing OrElse PI_StepNm.Length = 0 Then PI_StepNm = New String() {C_TITLE}
        BuildSteps(PI_StepNm)
        btnCancel.Visible = PI_CanCancel
        Dim h As Integer = pnlSteps.Top + PI_StepNm.Length * C_ROW_HEIGHT + 8 + If(PI_CanCancel, btnCancel.Height + 8, 0)
        Me.ClientSize = New Size(Me.ClientSize.Width, h)
        btnCancel.Top = Me.ClientSize.Height - btnCancel.Height - 8

        If PI_OwnerForm IsNot Nothing AndAlso Not PI_OwnerForm.IsDisposed AndAlso PI_OwnerForm.Visible Then
            Me.StartPosition = FormStartPosition.Manual
            Dim rc As Rectangle = PI_OwnerForm.Bounds
            Me.Location = New Point(rc.Left + Math.Max(0, (rc.Width - Me.Width) \ 2), rc.Top + Math.Max(0, (rc.Height - Me.Height) \ 2))
            Me.Show(PI_OwnerForm)
        Else
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.Show()
        End If
        ShowSteps()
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

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.pnlSteps = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblMsg
        '
        Me.lblMsg.Location = New System.Drawing.Point(12, 10)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(376, 18)
        Me.lblMsg.Text = "処理中です。しばらくお待ちください。"
        '
        'pnlSteps
        '
        Me.pnlSteps.Location = New System.Drawing.Point(12, 34)
        Me.pnlSteps.Name = "pnlSteps"
        Me.pnlSteps.Size = New System.Drawing.Size(376, C_ROW_HEIGHT)
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = FRM_COM01_001.C_BTN_BACKCOLOR
        Me.btnCancel.ForeColor = FRM_COM01_001.C_BTN_FORECOLOR
        Me.btnCancel.Location = New System.Drawing.Point(154, 70)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(92, 26)
        Me.btnCancel.TabIndex = 0
        Me.btnCancel.Text = "中止"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'FRM_COM09_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = FRM_COM01_001.C_FORM_BACKCOLOR
        Me.ClientSize = New System.Drawing.Size(400, 110)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.pnlSteps)
        Me.Controls.Add(Me.lblMsg)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_COM09_001"
        Me.ShowInTaskbar = False
        Me.Text = C_TITLE
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>ステップごとの行（印・名前・バー）を作る</summary>
    Private Sub BuildSteps(ByVal PI_StepNm() As String)
        Dim n As Integer = PI_StepNm.Length
        ReDim m_lblMark(n - 1)
        ReDim m_lblStep(n - 1)
        ReDim m_pbr(n - 1)
        ReDim m_max(n - 1)
        ReDim m_val(n - 1)
        pnlSteps.SuspendLayout()
        pnlSteps.Height = n * C_ROW_HEIGHT
        For i As Integer = 0 To n - 1
            Dim y As Integer = i * C_ROW_HEIGHT
            m_lblMark(i) = New Label With {.Location = New Point(0, y + 4), .Size = New Size(22, 18), .TextAlign = ContentAlignment.MiddleCenter}
            m_lblStep(i) = New Label With {.Location = New Point(22, y + 4), .Size = New Size(190, 18), .Text = PI_StepNm(i), .AutoEllipsis = True, .TextAlign = ContentAlignment.MiddleLeft}
            m_pbr(i) = New ProgressBar With {.Location = New Point(214, y + 4), .Size = New Size(162, 18), .Minimum = 0, .Maximum = 1, .Value = 0, .Style = ProgressBarStyle.Blocks}
            pnlSteps.Controls.Add(m_lblMark(i))
            pnlSteps.Controls.Add(m_lblStep(i))
            pnlSteps.Controls.Add(m_pbr(i))
        Next
        pnlSteps.ResumeLayout(False)
    End Sub

    ''' <summary>印と太字で、済んだステップ・今のステップを示し、画面を描き直す</summary>
    Private Sub ShowSteps()
        If Me.IsDisposed Then Exit Sub
        For i As Integer = 0 To m_lblStep.Length - 1
            If i < m_curStep Then
                m_lblMark(i).Text = C_MARK_DONE
                m_lblStep(i).Font = Me.Font
            ElseIf i = m_curStep Then
                m_lblMark(i).Text = C_MARK_NOW
                m_lblStep(i).Font = New Font(Me.Font, FontStyle.Bold)
            Else
                m_lblMark(i).Text = ""
                m_lblStep(i).Font = Me.Font
            End If
            Dim max As Integer = Math.Max(1, m_max(i))
            Dim val As Integer = Math.Max(0, Math.Min(m_val(i), max))
            If m_pbr(i).Maximum <> max Then
                If m_pbr(i).Value > max Then m_pbr(i).Value = 0
                m_pbr(i).Maximum = max
            End If
            m_pbr(i).Value = val
        Next
        Me.Refresh()
    End Sub

    ''' <summary>ステップ番号を範囲内へ</summary>
    Private Function ClampStep(ByVal PI_Step As Integer) As Integer
        Return Math.Max(0, Math.Min(PI_Step, m_lblStep.Length - 1))
    End Function

    ''' <summary>PI_Step より前のステップを済みにして、PI_Step を今のステップにする</summary>
    Private Sub MoveTo(ByVal PI_Step As Integer)
        If PI_Step <= m_curStep Then Exit Sub
        For i As Integer = m_curStep To PI_Step - 1
            If m_max(i) <= 0 Then m_max(i) = 1
            m_val(i) = m_max(i)
        Next
        m_curStep = PI_Step
    End Sub

    ''' <summary>今のステップのバーが満ちたら次のステップへ</summary>
    Private Sub NextIfFull()
        If m_max(m_curStep) > 0 AndAlso m_val(m_curStep) >= m_max(m_curStep) AndAlso m_curStep < m_lblStep.Length - 1 Then
            m_curStep += 1
        End If
    End Sub

    ''' <summary>
    ''' 今のステップ（まだ満ちていない最初のステップ）のバーを設定する。
    ''' </summary>
    ''' <param name="PI_Max">件数（最大値）</param>
    ''' <param name="PI_Style">バーの形（Marquee は件数の分からない処理）</param>
    ''' <param name="PI_Value">現在値</param>
    Public Sub SetBarValue(ByVal PI_Max As Integer, Optional ByVal PI_Style As ProgressBarStyle = ProgressBarStyle.Blocks, Optional ByVal PI_Value As Integer = 0)
        If Me.IsDisposed Then Exit Sub
        m_max(m_curStep) = Math.Max(0, PI_Max)
        m_val(m_curStep) = Math.Max(0, PI_Value)
        m_pbr(m_curStep).Style = If(PI_Style = ProgressBarStyle.Marquee, ProgressBarStyle.Marquee, ProgressBarStyle.Blocks)
        ShowSteps()
    End Sub

    ''' <summary>
    ''' ステップ PI_Step のバーを 1 進める（前のステップは済みになる）。
    ''' </summary>
    ''' <param name="PI_Step">ステップ番号（0 から）</param>
    Public Sub CountUp(Optional ByVal PI_Step As Integer = 0)
        If Me.IsDisposed Then Exit Sub
        Dim s As Integer = ClampStep(PI_Step)
        MoveTo(s)
        m_val(s) += 1
        ' A step whose size was never set grows with its count (the bar stays full).
        If m_max(s) <= 0 OrElse m_val(s) > m_max(s) Then
            If m_max(s) <= 0 Then m_max(s) = m_val(s) Else m_val(s) = m_max(s)
        End If
        If s = m_curStep Then NextIfFull()
        ShowSteps()
    End Sub

    ''' <summary>
    ''' ステップ PI_Step のバーを PI_Value / PI_Max にする（前のステップは済みになる）。
    ''' </summary>
    Public Sub ShowProgress(ByVal PI_Step As Integer, ByVal PI_Value As Integer, ByVal PI_Max As Integer)
        If Me.IsDisposed Then Exit Sub
        Dim s As Integer = ClampStep(PI_Step)
        MoveTo(s)
        m_max(s) = Math.Max(0, PI_Max)
        m_val(s) = Math.Max(0, Math.Min(PI_Value, m_max(s)))
        ShowSteps()
    End Sub

    ''' <summary>中止ボタンが押され、中止が確かめられたら True</summary>
    Public ReadOnly Property CancelClicked() As Boolean
        Get
            Return m_blnCancel
        End Get
    End Property

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        If Not m_blnCanCancel OrElse m_blnCancel Then Exit Sub
        If MessageBox.Show(Me, "処理を中止してもよろしいですか？", C_TITLE, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            m_blnCancel = True
            btnCancel.Enabled = False
            lblMsg.Text = "中止しています。しばらくお待ちください。"
            lblMsg.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' A window that goes away before the run ends (the owner closes, Alt+F4) stops the run: the
    ''' caller's next CancelClicked is True. Calls after that do nothing.
    ''' </summary>
    Protected Overrides Sub OnFormClosed(ByVal e As System.Windows.Forms.FormClosedEventArgs)
        m_blnCancel = True
        MyBase.OnFormClosed(e)
    End Sub

End Class
