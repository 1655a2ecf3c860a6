''' <summary>
''' 複写（個別）: asks for the code of the new product that the shown product is copied to. OK (or
''' F5) is taken only for a code that is not empty and not yet in the product master; Esc and
''' キャンセル close without it.
''' </summary>
Public Class NewProductDialog
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblNewHinCd As Label
    Friend WithEvents txtNewHinCd As Ctl_GcColorText
    Friend WithEvents lblSetumei As Label
    Friend WithEvents btnOk As Button
    Friend WithEvents btnCancel As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.lblNewHinCd = New Label()
        Me.txtNewHinCd = New Ctl_GcColorText()
        Me.lblSetumei = New Label()
        Me.btnOk = New Button()
        Me.btnCancel = New Button()
        Me.SuspendLayout()
        Me.lblNewHinCd.BackColor = Color.FromArgb(153, 221, 187)
        Me.lblNewHinCd.Location = New Point(12, 16)
        Me.lblNewHinCd.Size = New Size(100, 19)
        Me.lblNewHinCd.Text = "新しい商品ｺｰﾄﾞ"
        Me.lblNewHinCd.TextAlign = ContentAlignment.MiddleCenter
        Me.txtNewHinCd.Location = New Point(113, 16)
        Me.txtNewHinCd.Size = New Size(140, 19)
        Me.txtNewHinCd.MaxLength = 14
        Me.txtNewHinCd.ImeMode = ImeMode.Disable
        Me.txtNewHinCd.Name = "txtNewHinCd"
        Me.lblSetumei.Location = New Point(12, 44)
        Me.lblSetumei.Size = New Size(330, 19)
        Me.lblSetumei.ForeColor = Color.Red
        Me.lblSetumei.Name = "lblSetumei"
        Me.btnOk.Location = New Point(160, 72)
        Me.btnOk.Size = New Size(88, 28)
        Me.btnOk.Text = "OK"
        Me.btnOk.Name = "btnOk"
        Me.btnCancel.Location = New Point(254, 72)
        Me.btnCancel.Size = New Size(88, 28)
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.Name = "btnCancel"
        Me.ClientSize = New Size(354, 112)
        Me.Controls.AddRange(New Control() {Me.lblNewHinCd, Me.txtNewHinCd, Me.lblSetumei, Me.btnOk, Me.btnCancel})
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "NewProductDialog"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "複写"
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' KeyPreview lets the form see these keys before the focused control, and F5 runs the same
    ''' checks as OK.
    ''' </summary>
    Private Sub NewProductDialog_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F5
                e.Handled = True
                btnOk_Click(Nothing, Nothing)
            Case Keys.Escape
                e.Handled = True
                Me.Close()
        End Select
    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOk.Click
        Dim strMsg As String = ""
        Dim typHin As New CLS_M52_Hin.gtypHin

        ' The trimmed code is written back, so the caller reads the code without surrounding
        ' spaces.
        txtNewHinCd.Text = txtNewHinCd.Text.Trim
        If txtNewHinCd.Text = "" Then
            lblSetumei.Text = "商品ｺｰﾄﾞを入力して下さい。"
            Me.ActiveControl = txtNewHinCd
            Exit Sub
        End If
        ' Only a result of 15 lets the dialog close with OK. A result of 0 shows the
        ' already-registered message beside the field, and any other result shows strMsg in a
        ' message box. Both keep the dialog open.
        Select Case New CLS_M52_Hin(gcnnMain).GetOneHin(txtNewHinCd.Text, typHin, strMsg)
            Case 0
                lblSetumei.Text = "この商品コードは既に登録されています"
                Me.ActiveControl = txtNewHinCd
                Exit Sub
            Case 15
            Case Else
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
        End Select
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without setting DialogResult to OK, the same as Escape.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
