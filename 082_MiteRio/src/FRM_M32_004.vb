''' <summary>
''' 複写（個別）: asks for the code of the new customer that the shown customer is copied to. OK (or
''' F5) is taken only for a code that is not empty and not yet in the customer master; Esc and
''' キャンセル close without it.
''' </summary>
Public Class FRM_M32_004
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblNewTokskCd As Label
    Friend WithEvents txtNewTokskCd As Ctl_GcColorText
    Friend WithEvents lblSetumei As Label
    Friend WithEvents btnOk As Button
    Friend WithEvents btnCancel As Button

    Public Sub New()
        Me.lblNewTokskCd = New Label()
        Me.txtNewTokskCd = New Ctl_GcColorText()
        Me.lblSetumei = New Label()
        Me.btnOk = New Button()
        Me.btnCancel = New Button()
        Me.SuspendLayout()
        Me.lblNewTokskCd.BackColor = Color.FromArgb(153, 221, 187)
        Me.lblNewTokskCd.Location = New Point(12, 16)
        Me.lblNewTokskCd.Size = New Size(110, 19)
        Me.lblNewTokskCd.Text = "新しい得意先ｺｰﾄﾞ"
        Me.lblNewTokskCd.TextAlign = ContentAlignment.MiddleCenter
        Me.txtNewTokskCd.Location = New Point(123, 16)
        Me.txtNewTokskCd.Size = New Size(140, 19)
        Me.txtNewTokskCd.MaxLength = 14
        Me.txtNewTokskCd.ImeMode = ImeMode.Disable
        Me.txtNewTokskCd.Name = "txtNewTokskCd"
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
        Me.Controls.AddRange(New Control() {Me.lblNewTokskCd, Me.txtNewTokskCd, Me.lblSetumei, Me.btnOk, Me.btnCancel})
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_M32_004"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "複写"
        Me.ResumeLayout(False)
    End Sub

    Private Sub FRM_M32_004_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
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

        txtNewTokskCd.Text = txtNewTokskCd.Text.Trim
        If txtNewTokskCd.Text = "" Then
            lblSetumei.Text = "得意先ｺｰﾄﾞを入力して下さい。"
            Me.ActiveControl = txtNewTokskCd
            Exit Sub
        End If
        Select Case New CLS_M32_Toksk(gcnnMain).GetOneToksk(txtNewTokskCd.Text, strMsg)
            Case 0
                lblSetumei.Text = "この得意先コードは既に登録されています"
                Me.ActiveControl = txtNewTokskCd
                Exit Sub
            Case 15
            Case Else
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
        End Select
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
