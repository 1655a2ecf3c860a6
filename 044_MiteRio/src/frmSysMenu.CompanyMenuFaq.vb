Partial Public Class frmSysMenu
    Inherits System.Windows.Forms.Form

#Region " 処理会社 : 処理会社CToolStripMenuItem_Click "
    ''' <summary>
    ''' 機能        : メニューの処理会社がクリックされた場合の処理
    ''' The items that need a company other than the logged-in one (switch, company data delete)
    ''' are enabled only while the company table holds one.
    ''' </summary>
    Private Sub 処理会社CToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 処理会社CToolStripMenuItem.Click

        Dim strMessage As String = ""

        Try
            Dim ds As New DataSet
            Dim blnOther As Boolean
            ' Any row whose code differs from gstrKaiCd counts as another company. Ok is taken as
            ' at least one such row and Inv as none, the same reading ChangeKaisya gives these
            ' results.
            Select Case gcnnMain.ExecuteAdapter("SELECT KAISYA_CD FROM M02_KAISYA WHERE KAISYA_CD <> @p0", ds, "", gstrKaiCd)
                Case Com01Def.Com01Err.Ok
                    blnOther = True
                Case Com01Def.Com01Err.Inv
                    blnOther = False
                Case Else
                    strMessage = "会社マスタの読み込みに失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
                    ' Exit Sub still runs Finally, so the message is shown, and both items keep
                    ' whatever Enabled state they had before this click.
                    Exit Sub
            End Select

            ' One flag drives both items, so a single other company is enough to enable switching
            ' and deleting alike.
            menuItemKaisya.Enabled = blnOther
            menuItemDelKaisya.Enabled = blnOther

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            ' GetFrame(0) is this handler itself, so the message names it and not the method that
            ' threw.
            strMessage = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod.ReflectedType.ToString & vbCrLf &
                sf.GetMethod.Name
        Finally
            If strMessage <> "" Then MessageBox.Show(strMessage, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub
#End Region
#Region " FAQ : ToolStripMenuItem_FAQ_Click "
    ''' <summary>
    ''' 機能        : メニューのFAQがクリックされた場合の処理
    ''' </summary>
    Private Sub ToolStripMenuItem_FAQ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem_FAQ.Click

        Dim strMessage As String = ""

        ' The relative path is taken from the process's current directory, so a missing file comes
        ' back as an exception message.
        Try
            ' Resolved the same way as the manuals.
            System.Diagnostics.Process.Start("..\Manual\FAQ(rental).htm")
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strMessage = ex.Message & vbCrLf & vbCrLf &
                sf.GetMethod.ReflectedType.ToString & vbCrLf &
                sf.GetMethod.Name
        Finally
            ' Only a failed start sets strMessage. A successful launch shows nothing.
            If strMessage <> "" Then MessageBox.Show(strMessage, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub
#End Region

End Class
