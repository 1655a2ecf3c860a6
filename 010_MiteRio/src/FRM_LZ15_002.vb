''' <summary>
''' 商品履歴　詳細設定: the printer that F10 prints on. FRM_LZ15_001 reads it as ZenkaiPrinterName
''' of its section; only OK (F5) writes it there, Esc/キャンセル closes without writing.
''' </summary>
Public Class FRM_LZ15_002

    Public Sub New()
        InitializeComponent()

        Dim strErrMsg As String = ""
        Dim strPrinter As String = ""
        Try
            Call SetShortcuts(Me, GcShortcut1, Nothing, True)

            ' 前回のプリンタ（使えなければ使えるもの）、なければ通常使うプリンタを選ぶ
            Call Com05_IniGet(gstrMyPgIniFullPath, "FRM_LZ15_001", "ZenkaiPrinterName", strPrinter)
            Dim strWan As String = Com02_CheckWanPrinter(Trim(strPrinter), "", False)
            Dim strDefault As String = ""
            For Each strNm As String In FK04_GetPrinter(strDefault)
                Me.cboPrinter.AddList(strNm, strNm)
            Next
            ' A name from Com02_CheckWanPrinter takes priority; otherwise the name FK04_GetPrinter
            ' left in strDefault is looked up.
            Call FK04_GetComboSelectIndex(Me.cboPrinter, If(strWan <> "", strWan, strDefault), True, 0, 1)
            ' If neither name is in the list, the first printer is chosen, so the combo has a
            ' selection whenever any printer exists.
            If Me.cboPrinter.SelectedIndex = -1 And Me.cboPrinter.Items.Count > 0 Then Me.cboPrinter.SelectedIndex = 0

            Me.ActiveControl = Me.cboPrinter
        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort signals to the caller that setup failed.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    Private Sub FRM_LZ15_002_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' Esc and F5 are ignored while GetCustomControlIsDroppedDown returns True for the active
        ' control.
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
        ' Empty combo text stops OK with focus on the combo, so nothing is written to the INI.
        If Trim(Me.cboPrinter.Text) = "" Then
            Me.ActiveControl = Me.cboPrinter
            MessageBox.Show("プリンタを選択してください", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Call Com05_IniSet(gstrMyPgIniFullPath, "FRM_LZ15_001", "ZenkaiPrinterName", Me.cboPrinter.SelectedItem.Text)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
