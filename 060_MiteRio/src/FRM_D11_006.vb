Option Explicit On

''' <summary>
''' 消費税率別集計：g_TotalByZeirit の税区分・税率ごとの金額と消費税を表示し、伝票単位の消費税
''' （IKKATUZEI）を直せるようにする。OK で IKKATUZEI と端数（明細税との差）を書き戻す。
''' </summary>
Public Class FRM_D11_006
    Inherits System.Windows.Forms.Form

    Private ReadOnly m_TaxProcFl As FKDef.genmTaxProcFl
    Friend WithEvents grdZei As DataGridView
    Friend WithEvents btnOk As Button
    Friend WithEvents btnCancel As Button

    Public Sub New(ByVal PI_TaxProcFl As FKDef.genmTaxProcFl)
        m_TaxProcFl = PI_TaxProcFl
        InitializeComponent()
        ' Adds one row per g_TotalByZeirit entry in list order, so row i maps to entry i when OK
        ' writes back; only the IKKATUZEI column is editable.
        For Each rec As MDL_Main.typTotalByZeirit In MDL_Main.g_TotalByZeirit
            grdZei.Rows.Add(rec.KAZEI_RM, rec.ZEIRIT & "%", Format(rec.KIN, "#,##0"), rec.IKKATUZEI)
        Next
    End Sub

    Private Sub InitializeComponent()
        Me.grdZei = New DataGridView
        Me.btnOk = New Button
        Me.btnCancel = New Button
        Me.SuspendLayout()
        Me.grdZei.Name = "grdZei"
        Me.grdZei.AllowUserToAddRows = False : Me.grdZei.AllowUserToDeleteRows = False
        Me.grdZei.RowHeadersVisible = False
        Me.grdZei.Columns.Add("KAZEI_RM", "税区分")
        Me.grdZei.Columns.Add("ZEIRIT", "税率")
        Me.grdZei.Columns.Add("KIN", "金額")
        Me.grdZei.Columns.Add("IKKATUZEI", "消費税")
        For i As Integer = 0 To 2
            Me.grdZei.Columns(i).ReadOnly = True
        Next
        Me.grdZei.Columns("IKKATUZEI").ValueType = GetType(Decimal)
        Me.grdZei.Location = New Point(8, 8) : Me.grdZei.Size = New Size(424, 180)
        Me.btnOk.Name = "btnOk" : Me.btnOk.Text = "OK" : Me.btnOk.DialogResult = DialogResult.OK
        Me.btnOk.Location = New Point(246, 196) : Me.btnOk.Size = New Size(90, 28)
        Me.btnCancel.Name = "btnCancel" : Me.btnCancel.Text = "キャンセル" : Me.btnCancel.DialogResult = DialogResult.Cancel
        Me.btnCancel.Location = New Point(342, 196) : Me.btnCancel.Size = New Size(90, 28)
        Me.ClientSize = New Size(440, 234)
        Me.Controls.AddRange(New Control() {Me.grdZei, Me.btnOk, Me.btnCancel})
        Me.AcceptButton = Me.btnOk
        Me.CancelButton = Me.btnCancel
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False : Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Name = "FRM_D11_006"
        Me.Text = "消費税率別集計"
        Me.ResumeLayout(False)
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' Commits a cell still in edit so its typed value is read below.
        grdZei.EndEdit()
        For i As Integer = 0 To MDL_Main.g_TotalByZeirit.Count - 1
            Dim rec As MDL_Main.typTotalByZeirit = MDL_Main.g_TotalByZeirit(i)
            ' An empty cell becomes 0; e.g. IKKATUZEI 800 with ZEI 798 gives HasuuZei 2.
            rec.IKKATUZEI = CDec(If(grdZei.Rows(i).Cells("IKKATUZEI").Value, 0D))
            '端数＝伝票の消費税－明細の消費税合計
            rec.HasuuZei = rec.IKKATUZEI - rec.ZEI
            MDL_Main.g_TotalByZeirit(i) = rec
        Next
    End Sub

End Class
