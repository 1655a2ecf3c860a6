''' <summary>
''' 商品台帳　詳細設定: the conditions of MDL_LZ12_Main.m_Joken that the list screen has no box for
''' (warehouse office, non-direct warehouses, product classes 1..5, stock in/out slips, the zero
''' exclusions, products without stock management) and the printer that F10 prints on
''' (ZenkaiPrinterName of FRM_LZ12_001). OK (F5) writes them, Esc/キャンセル closes without writing.
''' </summary>
Public Class FRM_LZ12_002
    Inherits Form

    Private components As System.ComponentModel.IContainer
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents cboJigyou As Ctl_GcColorCombo
    Friend WithEvents chkSoukoKbn_NotChokuso As Ctl_ColorCheck
    ''' <summary>
    ''' The five class boxes are held in an array rather than as WithEvents fields.
    ''' InitializeComponent creates them and labels them with gstrHIN_KBN1 to gstrHIN_KBN5.
    ''' </summary>
    Friend txtHinKbn(4) As Ctl_GcColorText
    Friend WithEvents chkNskData As Ctl_ColorCheck
    Friend WithEvents chkJogai_Hassei0 As Ctl_ColorCheck
    Friend WithEvents chkJogai_StartZan0 As Ctl_ColorCheck
    Friend WithEvents chkJogai_EndZan0 As Ctl_ColorCheck
    Friend WithEvents chkJogai_All0 As Ctl_ColorCheck
    Friend WithEvents chkFukumu_ZaikoYouhi_NotNeed As Ctl_ColorCheck
    Friend WithEvents cboPrinter As Ctl_GcColorCombo
    Friend WithEvents btnOk As Button
    Friend WithEvents btnCancel As Button

    Public Sub New()
        InitializeComponent()

        Dim strErrMsg As String = ""
        Dim strPrinter As String = ""
        Try
            Call SetShortcuts(Me, GcShortcut1, Nothing, True)
            ' A negative result leaves the combo's error in strErrMsg. Finally shows it and sets
            ' DialogResult to Abort.
            If FK04_SetCombo_Jigyou(True, strErrMsg, cboJigyou) < 0 Then Exit Try

            ' 前回の条件
            With MDL_LZ12_Main.m_Joken
                ' Every control starts from the values last written to m_Joken, so an OK without
                ' changes writes the same conditions back.
                Call FK04_GetComboSelectIndex(cboJigyou, .SokJigyouCd, True, -1, 0)
                chkSoukoKbn_NotChokuso.Checked = .SoukoKbn_NotChokuso
                txtHinKbn(0).Text = .HinKbn1
                txtHinKbn(1).Text = .HinKbn2
                txtHinKbn(2).Text = .HinKbn3
                txtHinKbn(3).Text = .HinKbn4
                txtHinKbn(4).Text = .HinKbn5
                chkNskData.Checked = .NskData
                chkJogai_Hassei0.Checked = .Jogai_Hassei0
                chkJogai_StartZan0.Checked = .Jogai_StartZan0
                chkJogai_EndZan0.Checked = .Jogai_EndZan0
                chkJogai_All0.Checked = .Jogai_All0
                chkFukumu_ZaikoYouhi_NotNeed.Checked = .Fukumu_ZaikoYouhi_NotNeed
            End With

            ' 前回のプリンタ（使えなければ使えるもの）、なければ通常使うプリンタを選ぶ
            Call Com05_IniGet(gstrMyPgIniFullPath, "FRM_LZ12_001", "ZenkaiPrinterName", strPrinter)
            ' The saved printer name is trimmed and passed through Com02_CheckWanPrinter. An empty
            ' result selects the default printer instead.
            Dim strWan As String = Com02_CheckWanPrinter(Trim(strPrinter), "", False)
            Dim strDefault As String = ""
            ' strDefault is read after this call as the fallback name, and the combo holds each
            ' name returned.
            For Each strNm As String In FK04_GetPrinter(strDefault)
                cboPrinter.AddList(strNm, strNm)
            Next
            Call FK04_GetComboSelectIndex(cboPrinter, If(strWan <> "", strWan, strDefault), True, 0, 1)
            ' When neither the saved nor the default name is in the list, the first printer is
            ' chosen, so the box starts empty only when there are no printers.
            If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then cboPrinter.SelectedIndex = 0

            Me.ActiveControl = cboJigyou
        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Setting Abort in the constructor marks the form as failed for whoever creates
                ' it.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>The controls, one under the other: a label on the left, its box on the right.</summary>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(components)
        Me.Font = New Font("ＭＳ ゴシック", 9.75!)
        Me.Text = "商品台帳　詳細設定"
        Me.Name = "FRM_LZ12_002"
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.KeyPreview = True
        Me.StartPosition = FormStartPosition.CenterParent
        Me.BackColor = Color.FromArgb(240, 245, 240)

        Dim y As Integer = 10
        Dim addRow = Sub(ByVal PI_Label As String, ByVal PI_Ctl As Control)
                         Dim lbl As New Label With {.Text = PI_Label, .Location = New Point(10, y), .Size = New Size(150, 19),
                                                    .BackColor = Color.FromArgb(153, 221, 187), .TextAlign = ContentAlignment.MiddleCenter}
                         PI_Ctl.Location = New Point(165, y)
                         Me.Controls.Add(lbl)
                         Me.Controls.Add(PI_Ctl)
                         y += 25
                     End Sub
        cboJigyou = New Ctl_GcColorCombo(components) With {.Name = "cboJigyou", .Size = New Size(250, 19), .DropDownStyle = ComboBoxStyle.DropDownList}
        addRow("倉庫事業所", cboJigyou)
        chkSoukoKbn_NotChokuso = New Ctl_ColorCheck With {.Name = "chkSoukoKbn_NotChokuso", .Text = "直送倉庫以外", .AutoSize = True}
        addRow("倉庫区分", chkSoukoKbn_NotChokuso)
        Dim kbnNm() As String = {gstrHIN_KBN1, gstrHIN_KBN2, gstrHIN_KBN3, gstrHIN_KBN4, gstrHIN_KBN5}
        For i As Integer = 0 To 4
            txtHinKbn(i) = New Ctl_GcColorText(components) With {.Name = "txtHinKbn" & (i + 1), .Size = New Size(120, 19), .MaxLength = 10}
            addRow(kbnNm(i), txtHinKbn(i))
        Next
        chkNskData = New Ctl_ColorCheck With {.Name = "chkNskData", .Text = "入出庫伝票を含む", .AutoSize = True}
        addRow("入出庫", chkNskData)
        chkJogai_Hassei0 = New Ctl_ColorCheck With {.Name = "chkJogai_Hassei0", .Text = "発生なしを除く", .AutoSize = True}
        addRow("除外", chkJogai_Hassei0)
        chkJogai_StartZan0 = New Ctl_ColorCheck With {.Name = "chkJogai_StartZan0", .Text = "前残ゼロを除く", .AutoSize = True}
        addRow("", chkJogai_StartZan0)
        chkJogai_EndZan0 = New Ctl_ColorCheck With {.Name = "chkJogai_EndZan0", .Text = "残高ゼロを除く", .AutoSize = True}
        addRow("", chkJogai_EndZan0)
        chkJogai_All0 = New Ctl_ColorCheck With {.Name = "chkJogai_All0", .Text = "全てゼロを除く", .AutoSize = True}
        addRow("", chkJogai_All0)
        chkFukumu_ZaikoYouhi_NotNeed = New Ctl_ColorCheck With {.Name = "chkFukumu_ZaikoYouhi_NotNeed", .Text = "在庫管理不要の商品を含む", .AutoSize = True}
        addRow("在庫管理", chkFukumu_ZaikoYouhi_NotNeed)
        cboPrinter = New Ctl_GcColorCombo(components) With {.Name = "cboPrinter", .Size = New Size(400, 19), .DropDownStyle = ComboBoxStyle.DropDownList}
        addRow("プリンタ", cboPrinter)

        btnOk = New Button With {.Name = "btnOk", .Text = "OK(F5)", .Location = New Point(365, y + 5), .Size = New Size(100, 27)}
        btnCancel = New Button With {.Name = "btnCancel", .Text = "ｷｬﾝｾﾙ(Esc)", .Location = New Point(470, y + 5), .Size = New Size(100, 27)}
        For Each btn As Button In {btnOk, btnCancel}
            btn.BackColor = Color.FromArgb(51, 153, 153)
            btn.ForeColor = Color.White
            Me.Controls.Add(btn)
        Next
        Me.ClientSize = New Size(580, y + 40)
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Disposing components also disposes the GcShortcut and the controls that were created
        ' with that container.
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private Sub FRM_LZ12_002_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' Keys are left to the control while its drop-down list is open, so Escape or F5 there do
        ' not close the form.
        If GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                Call btnCancel_Click(Nothing, Nothing)
            Case Keys.F5
                e.Handled = True
                Call btnOk_Click(Nothing, Nothing)
        End Select
    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOk.Click
        ' A printer is required because the choice is saved for the list screen's F10 print.
        If Trim(cboPrinter.Text) = "" Then
            Me.ActiveControl = cboPrinter
            MessageBox.Show("プリンタを選択してください", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        With MDL_LZ12_Main.m_Joken
            ' The office code is taken from the selected item's Tag. No selection stores "".
            .SokJigyouCd = If(cboJigyou.SelectedItem Is Nothing, "", CStr(cboJigyou.SelectedItem.Tag))
            .SoukoKbn_NotChokuso = chkSoukoKbn_NotChokuso.Checked
            ' Class codes are trimmed before they are stored, so blank boxes store "".
            .HinKbn1 = txtHinKbn(0).Text.Trim
            .HinKbn2 = txtHinKbn(1).Text.Trim
            .HinKbn3 = txtHinKbn(2).Text.Trim
            .HinKbn4 = txtHinKbn(3).Text.Trim
            .HinKbn5 = txtHinKbn(4).Text.Trim
            .NskData = chkNskData.Checked
            .Jogai_Hassei0 = chkJogai_Hassei0.Checked
            .Jogai_StartZan0 = chkJogai_StartZan0.Checked
            .Jogai_EndZan0 = chkJogai_EndZan0.Checked
            .Jogai_All0 = chkJogai_All0.Checked
            .Fukumu_ZaikoYouhi_NotNeed = chkFukumu_ZaikoYouhi_NotNeed.Checked
        End With
        ' The printer is saved in the list screen's section, the same key the constructor reads,
        ' so the next opening and F10 share one choice.
        Call Com05_IniSet(gstrMyPgIniFullPath, "FRM_LZ12_001", "ZenkaiPrinterName", cboPrinter.SelectedItem.Text)
        ' Only OK sets DialogResult.OK. Cancel and Escape just close, which a modal form reports
        ' as Cancel, and m_Joken is left unchanged.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
