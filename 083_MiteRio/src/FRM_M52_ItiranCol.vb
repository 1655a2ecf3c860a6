''' <summary>
''' 一覧表示項目設定: which columns of the list (m_itiranColList) are shown, ticked in list order.
''' OK puts the ticked ones into m_itiranColSelect (the caller saves and applies them).
''' </summary>
Public Class FRM_M52_ItiranCol
    Inherits System.Windows.Forms.Form

    Friend WithEvents lstCol As CheckedListBox
    Friend WithEvents btnAll As Button
    Friend WithEvents btnNone As Button
    Friend WithEvents btnOk As Button
    Friend WithEvents btnCancel As Button

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.lstCol = New CheckedListBox()
        Me.btnAll = New Button()
        Me.btnNone = New Button()
        Me.btnOk = New Button()
        Me.btnCancel = New Button()
        Me.SuspendLayout()
        Me.lstCol.CheckOnClick = True
        Me.lstCol.Location = New Point(12, 12)
        Me.lstCol.Size = New Size(260, 340)
        Me.lstCol.Name = "lstCol"
        Me.btnAll.Location = New Point(12, 360)
        Me.btnAll.Size = New Size(80, 26)
        Me.btnAll.Text = "全選択"
        Me.btnAll.Name = "btnAll"
        Me.btnNone.Location = New Point(98, 360)
        Me.btnNone.Size = New Size(80, 26)
        Me.btnNone.Text = "全解除"
        Me.btnNone.Name = "btnNone"
        Me.btnOk.Location = New Point(104, 396)
        Me.btnOk.Size = New Size(80, 28)
        Me.btnOk.Text = "OK"
        Me.btnOk.Name = "btnOk"
        Me.btnCancel.Location = New Point(192, 396)
        Me.btnCancel.Size = New Size(80, 28)
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.Name = "btnCancel"
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New Size(284, 436)
        Me.Controls.AddRange(New Control() {Me.lstCol, Me.btnAll, Me.btnNone, Me.btnOk, Me.btnCancel})
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_M52_ItiranCol"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "一覧表示項目設定"
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Each column of m_itiranColList becomes one item in the same order, so item index i is
    ''' m_itiranColList(i), which btnOk_Click relies on. With no selection yet, every item starts
    ''' ticked.
    ''' </summary>
    Private Sub FRM_M52_ItiranCol_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        lstCol.Items.Clear()
        For Each col As typItiranItem In m_itiranColList
            Dim blnOn As Boolean = m_itiranColSelect Is Nothing OrElse m_itiranColSelect.Exists(Function(s) s.itemId = col.itemId)
            lstCol.Items.Add(col.itemNm, blnOn)
        Next
    End Sub

    ''' <summary>
    ''' Serves both buttons: sender Is btnAll ticks every item, while btnNone unticks all.
    ''' </summary>
    Private Sub btnAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAll.Click, btnNone.Click
        For i As Integer = 0 To lstCol.Items.Count - 1
            lstCol.SetItemChecked(i, sender Is btnAll)
        Next
    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOk.Click
        ' An empty choice is refused, and the earlier selection is kept unchanged.
        If lstCol.CheckedIndices.Count = 0 Then
            MessageBox.Show("表示する項目を選択してください", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        m_itiranColSelect = New List(Of typItiranItem)
        ' CheckedIndices run in list order, so the saved selection follows list order, not the
        ' order of ticking.
        For Each i As Integer In lstCol.CheckedIndices
            m_itiranColSelect.Add(m_itiranColList(i))
        Next
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
