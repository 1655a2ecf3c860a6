Option Explicit On

''' <summary>
''' 得意先債権情報（内訳）：FK20.typFK20Saiken の集計結果を表示するだけの画面。
''' </summary>
Public Class FRM_FK20_URI
    Inherits System.Windows.Forms.Form

    Private ReadOnly m_Saiken As FK20.typFK20Saiken
    Friend WithEvents lvwSaiken As ListView
    Friend WithEvents btnClose As Button

    Public Sub New(ByVal PI_Saiken As FK20.typFK20Saiken)
        ' The field is set before SetItems runs, because SetItems reads only this copy.
        m_Saiken = PI_Saiken
        InitializeComponent()
        ' Runs after InitializeComponent because it fills lvwSaiken and replaces the title set
        ' there.
        SetItems()
    End Sub

    Private Sub InitializeComponent()
        Me.lvwSaiken = New ListView
        Me.btnClose = New Button
        Me.SuspendLayout()

        Me.lvwSaiken.View = View.Details
        Me.lvwSaiken.FullRowSelect = True
        Me.lvwSaiken.GridLines = True
        Me.lvwSaiken.HeaderStyle = ColumnHeaderStyle.Nonclickable
        Me.lvwSaiken.Columns.Add("項目", 200)
        Me.lvwSaiken.Columns.Add("金額", 160, HorizontalAlignment.Right)
        Me.lvwSaiken.Location = New Point(12, 12)
        Me.lvwSaiken.Size = New Size(380, 270)
        Me.lvwSaiken.Name = "lvwSaiken"

        Me.btnClose.Text = "閉じる"
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Location = New Point(302, 292)
        Me.btnClose.Size = New Size(90, 28)
        Me.btnClose.DialogResult = DialogResult.Cancel

        Me.ClientSize = New Size(404, 332)
        Me.Controls.Add(Me.lvwSaiken)
        Me.Controls.Add(Me.btnClose)
        Me.CancelButton = Me.btnClose
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Name = "FRM_FK20_URI"
        Me.Text = "得意先債権情報"
        Me.ResumeLayout(False)
    End Sub

    Private Sub SetItems()
        With m_Saiken
            ' Code and short name are trimmed, so padded master values do not leave gaps in the
            ' title.
            Me.Text = "得意先債権情報　" & .SeqskCd.Trim & " " & .SeqskRm.Trim
            AddRow("売掛残", .UrikkZan)
            AddRow("未落受取手形", .MiotiUkete)
            AddRow("売上債権", .UrikkSaiken)
            AddRow("買掛債務（相殺）", .KaikkSaimu)
            AddRow("前受残", .MukeZan)
            AddRow("純売上債権", .JunUrikkSaiken)
            AddRow("受注残", .JyuZan)
            AddRow("営業債権", .EigyoSaiken)
            AddRow("与信限度額", .YsnLimGak)
            ' This is the only row that is not an amount: the limit date is converted by Com06 and
            ' shown with slashes.
            lvwSaiken.Items.Add(New ListViewItem(New String() {"与信限度期日", Com06.ToYMDFormat(Com06.Com06_99toDD(.YsnLimDay), Com06.FORMAT_DATE_TYPE.SLASH_YMD)}))
        End With
    End Sub

    Private Sub AddRow(ByVal PI_Nm As String, ByVal PI_Kin As Decimal)
        ' Amounts are grouped with no decimals, so 1234567 shows as "1,234,567".
        lvwSaiken.Items.Add(New ListViewItem(New String() {PI_Nm, Format(PI_Kin, "#,##0")}))
    End Sub

End Class
