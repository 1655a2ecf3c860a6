Option Explicit On

''' <summary>
''' 伝票設定：表示項目（g_Settei.Hyoji_*）と機能（g_Settei.Kinou_*）をチェックで選ぶ。
''' OK で g_Settei に書き戻す（保存と画面への反映は呼出元の ChangeFromSettei_Hyoji / _Kinou）。
''' </summary>
Public Class FRM_D11_005
    Inherits System.Windows.Forms.Form

    Friend WithEvents clbHyoji As CheckedListBox
    Friend WithEvents clbKinou As CheckedListBox
    Friend WithEvents btnOk As Button
    Friend WithEvents btnCancel As Button

    ''' <summary>
    ''' Loads each list from g_Settei, pairing name i with value i as that item's initial check
    ''' state, so list position i stays tied to settings index i.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        With MDL_Main.g_Settei
            For i As Integer = 0 To .Hyoji_ItemName.Count - 1
                clbHyoji.Items.Add(.Hyoji_ItemName(i), .Hyoji_ItemValue(i))
            Next
            For i As Integer = 0 To .Kinou_ItemName.Count - 1
                clbKinou.Items.Add(.Kinou_ItemName(i), .Kinou_ItemValue(i))
            Next
        End With
    End Sub

    Private Sub InitializeComponent()
        Dim lblHyoji As New Label, lblKinou As New Label
        Me.clbHyoji = New CheckedListBox
        Me.clbKinou = New CheckedListBox
        Me.btnOk = New Button
        Me.btnCancel = New Button
        Me.SuspendLayout()
        lblHyoji.Text = "表示項目" : lblHyoji.Location = New Point(12, 9) : lblHyoji.AutoSize = True
        lblKinou.Text = "機能" : lblKinou.Location = New Point(232, 9) : lblKinou.AutoSize = True
        Me.clbHyoji.Name = "clbHyoji" : Me.clbHyoji.CheckOnClick = True
        Me.clbHyoji.Location = New Point(12, 28) : Me.clbHyoji.Size = New Size(200, 340)
        Me.clbKinou.Name = "clbKinou" : Me.clbKinou.CheckOnClick = True
        Me.clbKinou.Location = New Point(232, 28) : Me.clbKinou.Size = New Size(200, 100)
        Me.btnOk.Name = "btnOk" : Me.btnOk.Text = "OK" : Me.btnOk.DialogResult = DialogResult.OK
        Me.btnOk.Location = New Point(246, 340) : Me.btnOk.Size = New Size(90, 28)
        Me.btnCancel.Name = "btnCancel" : Me.btnCancel.Text = "キャンセル" : Me.btnCancel.DialogResult = DialogResult.Cancel
        Me.btnCancel.Location = New Point(342, 340) : Me.btnCancel.Size = New Size(90, 28)
        Me.ClientSize = New Size(444, 380)
        Me.Controls.AddRange(New Control() {lblHyoji, lblKinou, Me.clbHyoji, Me.clbKinou, Me.btnOk, Me.btnCancel})
        Me.AcceptButton = Me.btnOk
        Me.CancelButton = Me.btnCancel
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False : Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Name = "FRM_D11_005"
        Me.Text = "伝票設定"
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Copies check states back by position, relying on the lists still matching the name arrays
    ''' loaded in New; the OK button's DialogResult then closes the dialog, while Cancel writes
    ''' nothing.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        With MDL_Main.g_Settei
            For i As Integer = 0 To clbHyoji.Items.Count - 1
                .Hyoji_ItemValue(i) = clbHyoji.GetItemChecked(i)
            Next
            For i As Integer = 0 To clbKinou.Items.Count - 1
                .Kinou_ItemValue(i) = clbKinou.GetItemChecked(i)
            Next
        End With
    End Sub

End Class
