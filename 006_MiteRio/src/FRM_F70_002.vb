''' <summary>
''' コード変更履歴（F10）：対象を選ぶと、その対象のコード変更の履歴（日時・担当者、内容、名称）を新しい順に
''' 一覧にする（MDL_F70_001.ReadRireki）。空白の対象はすべての履歴。
''' </summary>
Public Class FRM_F70_002
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblTaisyo As Label
    Friend WithEvents cboTaisyo As ComboBox
    Friend WithEvents grdRireki As DataGridView
    Friend WithEvents btnClose As Button

    ''' <summary>
    ''' Builds its four controls in code; layout is suspended while they are set up and resumed once
    ''' all of them are added.
    ''' </summary>
    Public Sub New()
        Me.lblTaisyo = New Label()
        Me.cboTaisyo = New ComboBox()
        Me.grdRireki = New DataGridView()
        Me.btnClose = New Button()
        Me.SuspendLayout()
        Me.lblTaisyo.AutoSize = True
        Me.lblTaisyo.Location = New System.Drawing.Point(12, 15)
        Me.lblTaisyo.Text = "対象"
        Me.cboTaisyo.DropDownStyle = ComboBoxStyle.DropDownList
        Me.cboTaisyo.Location = New System.Drawing.Point(60, 12)
        Me.cboTaisyo.Name = "cboTaisyo"
        Me.cboTaisyo.Size = New System.Drawing.Size(200, 20)
        Me.grdRireki.AllowUserToAddRows = False
        Me.grdRireki.ReadOnly = True
        Me.grdRireki.RowHeadersVisible = False
        Me.grdRireki.Location = New System.Drawing.Point(12, 44)
        Me.grdRireki.Name = "grdRireki"
        Me.grdRireki.Size = New System.Drawing.Size(660, 330)
        ' cboTaisyo_SelectedIndexChanged fills the three columns by position: date and person,
        ' content, then name. The widths 230 + 260 + 150 = 640 fit inside the 660-wide grid.
        Me.grdRireki.Columns.Add("DATE_INPMAN", "日時・担当者")
        Me.grdRireki.Columns.Add("INFO", "内容")
        Me.grdRireki.Columns.Add("NM", "名称")
        Me.grdRireki.Columns(0).Width = 230
        Me.grdRireki.Columns(1).Width = 260
        Me.grdRireki.Columns(2).Width = 150
        ' With this button as CancelButton and its DialogResult set to Cancel, either Esc or a
        ' click closes the dialog without a handler.
        Me.btnClose.DialogResult = DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(582, 382)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(90, 30)
        Me.btnClose.Text = "閉じる"
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(684, 424)
        Me.Controls.AddRange(New Control() {Me.lblTaisyo, Me.cboTaisyo, Me.grdRireki, Me.btnClose})
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_F70_002"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "コード変更履歴"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private Sub cboTaisyo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTaisyo.SelectedIndexChanged
        Dim lstDate As New List(Of String)
        Dim lstInfo As New List(Of String)
        Dim lstNm As New List(Of String)
        Dim strErr As String = ""
        ' The grid is cleared before the read, so a failed read leaves it empty rather than
        ' showing the previous target's history.
        grdRireki.Rows.Clear()
        If MDL_F70_001.ReadRireki(CStr(cboTaisyo.SelectedItem), lstDate, lstInfo, lstNm, strErr) < 0 Then
            MessageBox.Show(strErr, MDL_F70_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' The three lists are read index by index, and lstDate gives the row count.
        For i As Integer = 0 To lstDate.Count - 1
            grdRireki.Rows.Add(lstDate(i), lstInfo(i), lstNm(i))
        Next
    End Sub

End Class
