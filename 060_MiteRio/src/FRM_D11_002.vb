''' <summary>
''' メモ入力画面
''' </summary>
Public Class FRM_D11_002

    ''' <summary>
    ''' Loads the shared MDL_Main.g_sMemo into the text box for editing.
    ''' </summary>
    Private Sub FRM_D11_002_Load(sender As Object, e As EventArgs) Handles Me.Load
        txtMemo.ContentAlignment = ContentAlignment.TopLeft
        txtMemo.Text = MDL_Main.g_sMemo
    End Sub

    ''' <summary>
    ''' Only OK writes the edited text back to g_sMemo.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        MDL_Main.g_sMemo = txtMemo.Text
        DialogResult = DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' Cancel leaves g_sMemo unchanged.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

End Class
