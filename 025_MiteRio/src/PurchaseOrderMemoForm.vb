' Shows the memo text from the shared g_sMemo field in a label; Cancel closes the dialog with a
' Cancel result.
Imports Microsoft.VisualBasic.FileIO

Public Class PurchaseOrderMemoForm

    Private Sub PurchaseOrderMemoForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '----------初期処理開始----------
        Me.Text = "発注参照－メモ"
        lblMemo.Text = g_sMemo
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
