''' <summary>
''' 締処理タイプ（一覧の締めの欄）: edits the closing of one row of the list: 月締め (締日, 回収方法,
''' 中間・本決算の月日と回収方法) or 都度請求 (回収方法). The caller fills the m_ values and reads
''' them back after OK.
''' </summary>
Public Class FRM_M32_003
    Inherits System.Windows.Forms.Form

    Public m_SIME_TYPE As Integer
    Public m_KAISYU_CD_TUDO As String = ""
    Public m_KAISYU_NM_TUDO As String = ""
    Public m_SIME_YMD1 As String = ""
    Public m_KAISYU_CD1 As String = ""
    Public m_KAISYU_NM1 As String = ""
    Public m_CHUKET_MD As String = ""
    Public m_CHUKET_KAISYU_CD As String = ""
    Public m_CHUKET_KAISYU_NM As String = ""
    Public m_HONKET_MD As String = ""
    Public m_HONKET_KAISYU_CD As String = ""
    Public m_HONKET_KAISYU_NM As String = ""

    Friend WithEvents radSimeTuki As RadioButton
    Friend WithEvents radSimeTudo As RadioButton
    Friend WithEvents txtSimeYmd1 As TextBox
    Friend WithEvents txtKaisyuCd1 As Ctl_GcCdBox
    Friend WithEvents txtChuketMd As TextBox
    Friend WithEvents txtChuketKaisyuCd As Ctl_GcCdBox
    Friend WithEvents txtHonketMd As TextBox
    Friend WithEvents txtHonketKaisyuCd As Ctl_GcCdBox
    Friend WithEvents txtKaisyuCdTudo As Ctl_GcCdBox
    Friend WithEvents btnOk As Button
    Friend WithEvents btnCancel As Button

    Public Sub New()
        Me.radSimeTuki = New RadioButton() With {.Name = "radSimeTuki", .Text = "月締め", .Location = New Point(12, 10), .Size = New Size(90, 20)}
        Me.radSimeTudo = New RadioButton() With {.Name = "radSimeTudo", .Text = "都度請求", .Location = New Point(110, 10), .Size = New Size(90, 20)}
        Me.txtSimeYmd1 = New TextBox() With {.Name = "txtSimeYmd1", .MaxLength = 2}
        Me.txtKaisyuCd1 = NewKaisyuBox("txtKaisyuCd1")
        Me.txtChuketMd = New TextBox() With {.Name = "txtChuketMd", .MaxLength = 4}
        Me.txtChuketKaisyuCd = NewKaisyuBox("txtChuketKaisyuCd")
        Me.txtHonketMd = New TextBox() With {.Name = "txtHonketMd", .MaxLength = 4}
        Me.txtHonketKaisyuCd = NewKaisyuBox("txtHonketKaisyuCd")
        Me.txtKaisyuCdTudo = NewKaisyuBox("txtKaisyuCdTudo")
        Me.btnOk = New Button() With {.Name = "btnOk", .Text = "OK", .Location = New Point(180, 200), .Size = New Size(80, 28)}
        Me.btnCancel = New Button() With {.Name = "btnCancel", .Text = "キャンセル", .Location = New Point(268, 200), .Size = New Size(80, 28), .DialogResult = DialogResult.Cancel}
        Me.SuspendLayout()
        Me.Controls.AddRange(New Control() {Me.radSimeTuki, Me.radSimeTudo, Me.btnOk, Me.btnCancel})
        AddRow(0, "締日（99=末日）", Me.txtSimeYmd1, Me.txtKaisyuCd1, "回収方法")
        AddRow(1, "中間決算（月日）", Me.txtChuketMd, Me.txtChuketKaisyuCd, "回収方法")
        AddRow(2, "本決算（月日）", Me.txtHonketMd, Me.txtHonketKaisyuCd, "回収方法")
        AddRow(3, "都度請求", Nothing, Me.txtKaisyuCdTudo, "回収方法")
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New Size(360, 240)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_M32_003"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "締処理タイプ"
        Me.ResumeLayout(False)
    End Sub

    Private Shared Function NewKaisyuBox(ByVal PI_Name As String) As Ctl_GcCdBox
        Dim box As New Ctl_GcCdBox()
        box.Name = PI_Name
        box.MaxLength = 3
        box.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Kaisyu
        box.orgNeedValidCheck = True
        Return box
    End Function

    Private Sub AddRow(ByVal PI_Row As Integer, ByVal PI_Title As String, ByVal PI_Value As Control, ByVal PI_Cd As Control, ByVal PI_CdTitle As String)
        Dim y As Integer = 40 + PI_Row * 36
        Me.Controls.Add(New Label() With {.Text = PI_Title, .Location = New Point(12, y + 3), .Size = New Size(110, 18)})
        If PI_Value IsNot Nothing Then
            PI_Value.Location = New Point(124, y)
            PI_Value.Size = New Size(50, 20)
            Me.Controls.Add(PI_Value)
        End If
        Me.Controls.Add(New Label() With {.Text = PI_CdTitle, .Location = New Point(184, y + 3), .Size = New Size(60, 18)})
        PI_Cd.Location = New Point(248, y)
        PI_Cd.Size = New Size(80, 20)
        Me.Controls.Add(PI_Cd)
    End Sub

    Private Sub FRM_M32_003_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        radSimeTudo.Checked = (m_SIME_TYPE = FKDef.genmSimeType.Tudo)
        radSimeTuki.Checked = Not radSimeTudo.Checked
        txtSimeYmd1.Text = m_SIME_YMD1
        txtKaisyuCd1.Text = m_KAISYU_CD1
        txtChuketMd.Text = m_CHUKET_MD
        txtChuketKaisyuCd.Text = m_CHUKET_KAISYU_CD
        txtHonketMd.Text = m_HONKET_MD
        txtHonketKaisyuCd.Text = m_HONKET_KAISYU_CD
        txtKaisyuCdTudo.Text = m_KAISYU_CD_TUDO
    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOk.Click
        m_SIME_TYPE = If(radSimeTudo.Checked, FKDef.genmSimeType.Tudo, FKDef.genmSimeType.Tuki)
        m_SIME_YMD1 = txtSimeYmd1.Text.Trim
        m_CHUKET_MD = txtChuketMd.Text.Trim
        m_HONKET_MD = txtHonketMd.Text.Trim
        TakeKaisyu(txtKaisyuCd1, m_KAISYU_CD1, m_KAISYU_NM1)
        TakeKaisyu(txtChuketKaisyuCd, m_CHUKET_KAISYU_CD, m_CHUKET_KAISYU_NM)
        TakeKaisyu(txtHonketKaisyuCd, m_HONKET_KAISYU_CD, m_HONKET_KAISYU_NM)
        TakeKaisyu(txtKaisyuCdTudo, m_KAISYU_CD_TUDO, m_KAISYU_NM_TUDO)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>回収方法コードとその名称（コードがなければどちらも空）</summary>
    Private Shared Sub TakeKaisyu(ByVal PI_Box As Ctl_GcCdBox, ByRef PO_Cd As String, ByRef PO_Nm As String)
        PI_Box.CdCheck()
        PO_Cd = PI_Box.Text.Trim
        PO_Nm = If(PO_Cd = "", "", PI_Box.m_Nm1)
    End Sub

End Class
