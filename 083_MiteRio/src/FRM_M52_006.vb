''' <summary>
''' 初期値設定: shows the values that a new product starts with (事業, 課税売上・仕入区分, 原価方法,
''' 棚卸方法), which come from the company's operating settings (運用設定, C15_UNYO). The first
''' commit holds no code of this screen; it only shows them.
''' </summary>
Public Class FRM_M52_006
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
        Me.Name = "FRM_M52_006"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "初期値設定"
        Me.ResumeLayout(False)
    End Sub

    Private Sub FRM_M52_006_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        lblInfo.Text = "新規登録時の初期値（運用設定）" & vbCrLf & vbCrLf &
                       "事業：" & If(gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou, "操作している事業 " & gstrInpJigyou, "指定なし") & vbCrLf &
                       "課税売上区分：" & gunyKAZEI_URI_CD & "　課税仕入区分：" & gunyKAZEI_SIR_CD & vbCrLf &
                       "原価方法：" & GetValListNm(m_listGenkaHou, CInt(gunyGENKA_HOU)) & "　棚卸方法：" & GetValListNm(m_listTanaHou, CInt(gunyTANA_HOU))
    End Sub

End Class
