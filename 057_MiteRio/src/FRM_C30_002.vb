''' <summary>
''' データ削除処理の実行確認：削除の内容を示し、「実行」で OK を返す（呼び出し側は OK のときだけ
''' 続ける）。「キャンセル」・Esc は Cancel。
''' </summary>
Public Class FRM_C30_002
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblMsg As Label
    Friend WithEvents btnOk As Button
    Friend WithEvents btnCancel As Button

    ''' <summary>
    ''' Builds the whole dialog in code, with a label and two buttons, and suspends layout until
    ''' every property is set.
    ''' </summary>
    Public Sub New()
        Me.lblMsg = New Label()
        Me.btnOk = New Button()
        Me.btnCancel = New Button()
        Me.SuspendLayout()
        Me.lblMsg.Location = New System.Drawing.Point(12, 12)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(400, 70)
        Me.lblMsg.Text = "選択した決算年月日までの伝票（受注・見積・売上・入金・発注・仕入・支払・入出庫・修理）を削除し、" &
                         "請求・支払・在庫の残高を繰り越します。"
        Me.btnOk.Location = New System.Drawing.Point(216, 92)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(95, 30)
        Me.btnOk.Text = "実行"
        ' Setting DialogResult on the button is enough to close the dialog with Cancel, so the
        ' button needs no click handler.
        Me.btnCancel.DialogResult = DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(317, 92)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(95, 30)
        Me.btnCancel.Text = "キャンセル"
        ' With CancelButton set, Esc presses the same button and also returns Cancel.
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(424, 134)
        Me.Controls.AddRange(New Control() {Me.lblMsg, Me.btnOk, Me.btnCancel})
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_C30_002"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "データ削除処理"
        Me.ResumeLayout(False)
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' btnOk has no DialogResult of its own, so the handler sets OK here. The caller goes on
        ' only when it sees OK.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
