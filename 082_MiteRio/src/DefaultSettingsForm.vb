''' <summary>
''' 初期値設定: shows the values that a new customer starts with, which come from the company's
''' operating settings (運用設定, C15_UNYO). The first commit holds no code of this screen; it only
''' shows them.
''' </summary>
Public Class DefaultSettingsForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblInfo As Label
    Friend WithEvents btnOk As Button

    Public Sub New()
        Me.lblInfo = New Label()
        Me.btnOk = New Button()
        Me.SuspendLayout()
        Me.lblInfo.Location = New Point(12, 12)
        Me.lblInfo.Size = New Size(360, 110)
        Me.lblInfo.Name = "lblInfo"
        Me.btnOk.Location = New Point(284, 130)
        Me.btnOk.Size = New Size(88, 28)
        Me.btnOk.Text = "OK"
        Me.btnOk.Name = "btnOk"
        Me.btnOk.DialogResult = DialogResult.OK
        Me.AcceptButton = Me.btnOk
        Me.CancelButton = Me.btnOk
        Me.ClientSize = New Size(384, 170)
        Me.Controls.AddRange(New Control() {Me.lblInfo, Me.btnOk})
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DefaultSettingsForm"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "初期値設定"
        Me.ResumeLayout(False)
    End Sub

    Private Sub DefaultSettingsForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        lblInfo.Text = "新規登録時の初期値（運用設定）" & vbCrLf & vbCrLf &
                       "事業：" & If(gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou, "操作している事業 " & gstrInpJigyou, "指定なし")
    End Sub

End Class
