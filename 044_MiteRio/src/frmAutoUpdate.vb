Imports System.IO

''' <summary>
''' 自動更新設定: this terminal's settings for updating the program from a shared folder — whether
''' to update automatically, and the folder the new version is published in (it holds the
''' version file "Ver&lt;version&gt;.txt" beside the programs). Shows the version here and the one in
''' the folder. The settings are kept in the terminal's settings folder (AutoUpdate.ini,
''' section [AutoUpdate], keys Enabled 0/1 and UpdateDir).
''' </summary>
Public Class frmAutoUpdate

    Private Const C_MSGBOX_TITLE As String = "自動更新設定"
    Private Const C_INI_FILE As String = "AutoUpdate.ini"
    Private Const C_INI_SECTION As String = "AutoUpdate"

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Dim strVal As String = ""
        Com05.Com05_IniGet(IniPath(), C_INI_SECTION, "Enabled", strVal)
        chkAutoUpdate.Checked = (strVal.Trim = "1")
        Com05.Com05_IniGet(IniPath(), C_INI_SECTION, "UpdateDir", strVal)
        txtUpdateDir.Text = strVal
        lblVerNow.Text = VerName(m_VerChkFileNm)
        ShowNewVersion()

    End Sub

    ''' <summary>この端末の自動更新設定ファイル</summary>
    Public Shared Function IniPath() As String
        Return Path.Combine(gstrMyRegDirNm, C_INI_FILE)
    End Function

    ''' <summary>"Ver1.2.0.txt" → "Ver1.2.0"</summary>
    Private Shared Function VerName(ByVal PI_FileNm As String) As String
        If PI_FileNm = "" Then Return "（不明）"
        Return PI_FileNm.Replace(".txt", "")
    End Function

    ''' <summary>
    ''' The version file published in PI_Dir (the newest "Ver*.txt" by name), "" when the folder
    ''' or the file is missing.
    ''' </summary>
    Public Shared Function FindVerFile(ByVal PI_Dir As String) As String
        Try
            If PI_Dir.Trim = "" OrElse Not Directory.Exists(PI_Dir) Then Return ""
            Dim strFiles() As String = Directory.GetFiles(PI_Dir, "Ver*.txt")
            If strFiles.Length = 0 Then Return ""
            Array.Sort(strFiles, StringComparer.OrdinalIgnoreCase)
            Return Path.GetFileName(strFiles(strFiles.Length - 1))
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Private Sub ShowNewVersion()
        Dim strDir As String = ConvertFilePath(txtUpdateDir.Text)
        If txtUpdateDir.Text.Trim = "" Then
            lblVerNew.Text = ""
        ElseIf Not Directory.Exists(strDir) Then
            lblVerNew.Text = "（フォルダがありません）"
        Else
            lblVerNew.Text = VerName(FindVerFile(strDir))
        End If
    End Sub

    ''' <summary>
    ''' Checks and saves the settings: automatic updating needs an existing folder. Returns 0,
    ''' 1 when a check failed (PO_ErrMsg says which), -255 when the file could not be written.
    ''' </summary>
    Public Function SaveSetting(ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Dim strDir As String = txtUpdateDir.Text.Trim
        If chkAutoUpdate.Checked Then
            If strDir = "" Then
                PO_ErrMsg = "更新元フォルダを入力してください"
                Return 1
            End If
            If Not Directory.Exists(ConvertFilePath(strDir)) Then
                PO_ErrMsg = "更新元フォルダが見つかりません" & vbCrLf & strDir
                Return 1
            End If
        End If
        If Com05.Com05_IniSet(IniPath(), C_INI_SECTION, "Enabled", If(chkAutoUpdate.Checked, "1", "0")) <> 0 OrElse
           Com05.Com05_IniSet(IniPath(), C_INI_SECTION, "UpdateDir", strDir) <> 0 Then
            PO_ErrMsg = "自動更新設定を保存できませんでした。" & vbCrLf & IniPath()
            Return -255
        End If
        FK01_WriteOpeLog("更新", "自動更新設定 " & If(chkAutoUpdate.Checked, "する", "しない") & " " & strDir)
        Return 0
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim strErrMsg As String = ""
        Select Case SaveSetting(strErrMsg)
            Case 0
                Me.DialogResult = DialogResult.OK
                Me.Close()
            Case 1
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.ActiveControl = txtUpdateDir
            Case Else
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Select
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnRef_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRef.Click
        Using dlg As New FolderBrowserDialog
            dlg.Description = "更新元フォルダを選択してください"
            If txtUpdateDir.Text.Trim <> "" Then dlg.SelectedPath = ConvertFilePath(txtUpdateDir.Text)
            If dlg.ShowDialog(Me) = DialogResult.OK Then txtUpdateDir.Text = dlg.SelectedPath
        End Using
    End Sub

    Private Sub txtUpdateDir_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUpdateDir.Validated, txtUpdateDir.TextChanged
        ShowNewVersion()
    End Sub

    Private Sub frmAutoUpdate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                btnCancel_Click(Nothing, Nothing)
            Case Keys.F5
                btnOK_Click(Nothing, Nothing)
        End Select
    End Sub

End Class
