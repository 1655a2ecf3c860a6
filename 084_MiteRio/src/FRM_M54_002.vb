Imports System.IO
Imports OfficeOpenXml

''' <summary>
''' 得意先別商品単価の出力: the dialog that F10 of M54 opens (not in the first commit, written in its
''' plainest form from its caller). The caller puts the screen's customer into txtTokskCd, empties
''' the product range txtCd1 / txtCd2 and copies the rate option chkUseKakeRate; エクセル and テキスト
''' write the customer prices of CLS_M54_TokskTnk.GetTokskTnk for those conditions into a sheet or a
''' tab-separated text file (Shift_JIS, a heading line) that the user names (an empty customer: every
''' customer's registered prices).
''' </summary>
Public Class FRM_M54_002
    Inherits Form

    Friend WithEvents txtTokskCd As New Ctl_GcCdBox
    Friend WithEvents txtCd1 As New Ctl_GcCdBox
    Friend WithEvents txtCd2 As New Ctl_GcCdBox
    Friend WithEvents chkUseKakeRate As New Ctl_ColorCheck
    Friend WithEvents btnExcel As New Button
    Friend WithEvents btnText As New Button
    Friend WithEvents btnClose As New Button
    Private ReadOnly lblTokskNm As New Label
    Private ReadOnly lblHinNm1 As New Label
    Private ReadOnly lblHinNm2 As New Label

    ''' <summary>最後に出力したファイル</summary>
    Public m_OutFilePath As String = ""

    ''' <summary>
    ''' Builds the whole layout in code: three caption, code box and name label rows, then the rate
    ''' check and the three buttons along the bottom of a 560 by 170 client area.
    ''' </summary>
    Public Sub New()
        Me.Text = "得意先別商品単価 出力"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.MinimizeBox = False : Me.MaximizeBox = False
        ' KeyPreview lets the form's KeyDown see F9 and F10 even while a code box has the focus.
        Me.KeyPreview = True
        Me.ClientSize = New Size(560, 170)
        txtTokskCd.Name = "txtTokskCd" : txtCd1.Name = "txtCd1" : txtCd2.Name = "txtCd2"
        chkUseKakeRate.Name = "chkUseKakeRate" : btnText.Name = "btnText" : btnExcel.Name = "btnExcel" : btnClose.Name = "btnClose"
        txtTokskCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
        txtTokskCd.orgLabelNm1 = lblTokskNm
        txtTokskCd.MaxLength = 14
        txtCd1.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
        txtCd1.orgLabelNm1 = lblHinNm1
        txtCd2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
        txtCd2.orgLabelNm1 = lblHinNm2
        chkUseKakeRate.Text = "得意先の掛率を単価に反映する"
        btnExcel.Text = "エクセル(F10)"
        btnText.Text = "テキスト(F9)"
        btnClose.Text = "閉じる(Esc)"
        Dim y As Integer = 12
        ' Each row is a caption, a code box and a name label; y starts at 12 and grows by 28, so
        ' the rows sit at 12, 40 and 68 and the check box lands at 96.
        For Each row As Object() In {New Object() {"得意先", txtTokskCd, lblTokskNm}, New Object() {"商品 から", txtCd1, lblHinNm1}, New Object() {"商品 まで", txtCd2, lblHinNm2}}
            Me.Controls.Add(New Label With {.Text = CStr(row(0)), .Location = New Point(12, y + 2), .Size = New Size(80, 19)})
            Dim box As Control = DirectCast(row(1), Control)
            box.Location = New Point(96, y) : box.Size = New Size(128, 19)
            Dim nm As Label = DirectCast(row(2), Label)
            nm.Location = New Point(232, y + 2) : nm.Size = New Size(316, 19) : nm.Text = ""
            Me.Controls.Add(box) : Me.Controls.Add(nm)
            y += 28
        Next
        chkUseKakeRate.Location = New Point(96, y) : chkUseKakeRate.Size = New Size(300, 22)
        btnText.Location = New Point(188, 128) : btnText.Size = New Size(112, 30)
        btnExcel.Location = New Point(312, 128) : btnExcel.Size = New Size(112, 30)
        btnClose.Location = New Point(436, 128) : btnClose.Size = New Size(112, 30)
        Me.Controls.AddRange(New Control() {chkUseKakeRate, btnText, btnExcel, btnClose})
        ' With CancelButton set, Esc clicks btnClose, which matches the 閉じる(Esc) caption.
        Me.CancelButton = btnClose
    End Sub

    Private Sub FRM_M54_002_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F10 Then
            ' Handled keeps the key from also reaching the focused control. PerformClick runs the
            ' same handler as a mouse click, so the keys and the buttons share one path.
            e.Handled = True
            btnExcel.PerformClick()
        ElseIf e.KeyCode = Keys.F9 Then
            e.Handled = True
            btnText.PerformClick()
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnExcel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExcel.Click
        OutputList(True)
    End Sub

    Private Sub btnText_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnText.Click
        OutputList(False)
    End Sub

    ''' <summary>The list as a sheet (PI_Excel) or as a text file.</summary>
    Private Sub OutputList(ByVal PI_Excel As Boolean)
        Dim strErrMsg As String = ""
        Dim lst As New List(Of CLS_M54_TokskTnk.gtypTokskTnk)
        Try
            ' The check runs only when both ends are given, and the comparison is on strings, so
            ' "A100" > "A050" is rejected. A blank end skips the check.
            If txtCd1.Text.Trim <> "" AndAlso txtCd2.Text.Trim <> "" AndAlso txtCd1.Text.Trim > txtCd2.Text.Trim Then
                strErrMsg = "商品コードの範囲指定が不正です。"
                Exit Try
            End If
            Dim cls As New CLS_M54_TokskTnk(FK01.gcnnMain)
            cls.m_Joken.Initialize()
            cls.m_Joken.TokskCd = txtTokskCd.Text.Trim
            cls.m_Joken.HinCd1 = txtCd1.Text.Trim
            cls.m_Joken.HinCd2 = txtCd2.Text.Trim
            cls.m_Joken.UseKakeRate = chkUseKakeRate.Checked
            ' A result of 15 is taken as no matching rows and gets its own message. A negative
            ' result leaves whatever GetTokskTnk put into strErrMsg for the Finally block. Any
            ' other value goes on to the output.
            Select Case cls.GetTokskTnk(lst, strErrMsg)
                Case 15
                    strErrMsg = "出力するデータがありません"
                    Exit Try
                Case Is < 0
                    Exit Try
            End Select

            Dim strPath As String = ""
            Using dlg As New SaveFileDialog
                dlg.Filter = If(PI_Excel, "Excel ファイル (*.xlsx)|*.xlsx", "テキスト ファイル (*.txt)|*.txt")
                dlg.FileName = "得意先別商品単価リスト" & If(PI_Excel, ".xlsx", ".txt")
                ' The last saved file's folder becomes the starting folder, but only when the ini
                ' read returns 0 and gives a non-empty path.
                If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "OutPath", strPath) = 0 AndAlso strPath <> "" Then
                    dlg.InitialDirectory = Path.GetDirectoryName(strPath)
                End If
                ' Cancelling leaves through Exit Try: the Using disposes the dialog and, with
                ' strErrMsg still empty, Finally shows nothing.
                If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Try
                strPath = dlg.FileName
            End Using
            ' The full path is stored, not the folder, which is why the read above passes it
            ' through GetDirectoryName. The operation log line is written only after a file has
            ' been chosen.
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "OutPath", strPath)
            FK01.FK01_WriteOpeLog(If(PI_Excel, "エクセル", "テキスト"), "得意先: " & txtTokskCd.Text & " 商品: " & txtCd1.Text & " ～ " & txtCd2.Text)

            ' Row 0 is the heading, and each price record then becomes one row in the same column
            ' order, so both formats are written from one table.
            Dim rows As New List(Of Object())
            rows.Add(New Object() {"得意先コード", "得意先略称", "商品コード", "商品略称", "単位", "売上単価(税抜)", "売上単価(税込)", "レンタル単価(税抜)", "レンタル単価(税込)"})
            For Each t As CLS_M54_TokskTnk.gtypTokskTnk In lst
                rows.Add(New Object() {t.TOKSK_CD, t.TOKSK_RM, t.HIN_CD, t.HIN_RM, t.TANI_NM, t.URI_TNK_NUKI, t.URI_TNK_KOMI, t.URI_TNK_NUKI_RENT, t.URI_TNK_KOMI_RENT})
            Next
            ' An existing file is removed first because ExcelPackage on an existing FileInfo would
            ' load that workbook, and adding a second Sheet1 would then fail.
            If File.Exists(strPath) Then File.Delete(strPath)
            If PI_Excel Then
                Using pkg As New ExcelPackage(New FileInfo(strPath))
                    Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets.Add("Sheet1")
                    For r As Integer = 0 To rows.Count - 1
                        For c As Integer = 0 To rows(r).Length - 1
                            ' EPPlus cells are 1-based, so list row 0 (the heading) goes to sheet
                            ' row 1 and element c goes to column c + 1.
                            ws.Cells(r + 1, c + 1).Value = rows(r)(c)
                        Next
                    Next
                    pkg.Save()
                End Using
            Else
                ' String.Join turns each value into text, empty for Nothing, with tabs between the
                ' values. Every line, the heading included, is written in Shift_JIS.
                File.WriteAllLines(strPath, rows.Select(Function(r) String.Join(vbTab, r)), System.Text.Encoding.GetEncoding("Shift_JIS"))
            End If
            ' m_OutFilePath changes only after a successful write, so a cancelled or failed run
            ' keeps the previous path.
            m_OutFilePath = strPath
            MessageBox.Show("出力しました" & vbCrLf & strPath, MDL_M54_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ' Frame 0 is OutputList itself, so the message ends with this class's name and the
            ' method name.
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            ' Every outcome ends here. The range error, no data, a message from GetTokskTnk or an
            ' exception is shown; success and cancel leave strErrMsg empty and show nothing.
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, MDL_M54_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

End Class
