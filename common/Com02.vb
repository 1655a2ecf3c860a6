Imports System.Drawing.Printing
Imports System.Text.RegularExpressions

''' <summary>
''' 印刷共通: finding the printer to print on, and the handling of VBReport errors.
''' </summary>
Public Module Com02

    ''' <summary>
    ''' A printer that a remote desktop session (WAN) redirects from the user's own PC carries
    ''' the session in its name, and the session changes at every logon:
    ''' "Printer (リダイレクト 3)", "Printer (redirected 3)", "Printer (PC から) セッション 3",
    ''' "Printer (from PC) in session 3". This pattern matches that suffix.
    ''' </summary>
    Private ReadOnly m_WanSuffix As New Regex("\s*\((リダイレクト|redirected)\s*\d+\)\s*$|\s*\((.+\s+から|from\s+.+)\)\s*(セッション|in\s+session)\s*\d+\s*$",
                                              RegexOptions.IgnoreCase)

    ''' <summary>
    ''' 使えるプリンタの確認: returns the name of the installed printer for the saved name
    ''' PI_PrinterNm - the same name, or, for a printer redirected into a remote desktop
    ''' session, the same printer in this session (the session number in its name may differ) -
    ''' or "" when there is none. PO_DefaultPrinterNm gets the name to use instead: the default
    ''' printer, or else the first installed printer ("" when no printer is installed).
    ''' PO_IsWan tells whether the printer returned is a redirected (WAN) one.
    ''' </summary>
    Public Function Com02_CheckWanPrinter(ByVal PI_PrinterNm As String, Optional ByRef PO_DefaultPrinterNm As String = "",
                                          Optional ByRef PO_IsWan As Boolean = False) As String
        PO_DefaultPrinterNm = ""
        PO_IsWan = False
        Dim lstPrinter As New List(Of String)
        Try
            For Each strNm As String In PrinterSettings.InstalledPrinters
                lstPrinter.Add(strNm)
            Next
            If lstPrinter.Count > 0 Then
                Dim ps As New PrinterSettings
                PO_DefaultPrinterNm = If(ps.IsDefaultPrinter AndAlso lstPrinter.Contains(ps.PrinterName), ps.PrinterName, lstPrinter(0))
            End If
        Catch ex As Exception
            '印刷の仕組みがない環境ではプリンタなし
            Return ""
        End Try

        Dim strSaved As String = If(PI_PrinterNm, "").Trim()
        If strSaved = "" Then Return ""

        '同じ名前
        For Each strNm As String In lstPrinter
            If String.Equals(strNm, strSaved, StringComparison.OrdinalIgnoreCase) Then
                PO_IsWan = m_WanSuffix.IsMatch(strNm)
                Return strNm
            End If
        Next
        'リダイレクトされたプリンタはセッション番号を除いて比べる
        Dim strBase As String = m_WanSuffix.Replace(strSaved, "")
        For Each strNm As String In lstPrinter
            If m_WanSuffix.IsMatch(strNm) AndAlso String.Equals(m_WanSuffix.Replace(strNm, ""), strBase, StringComparison.OrdinalIgnoreCase) Then
                PO_IsWan = True
                Return strNm
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' VBReport のエラー判定 (the CellReport's Error event): a cancelled print is no error and
    ''' is let pass; any other error is written to the run log and thrown as an exception, which
    ''' ends the report call inside the caller's Try, so the caller shows the message.
    ''' </summary>
    Public Sub Com02_JudgeVBReportError(ByVal PI_Report As AdvanceSoftware.VBReport.CellReport, ByVal PI_e As AdvanceSoftware.VBReport.ReportErrorEventArgs)
        If PI_e Is Nothing Then Exit Sub
        Select Case PI_e.ErrorNo
            Case AdvanceSoftware.VBReport.ErrorNo.None, AdvanceSoftware.VBReport.ErrorNo.PrintCanceled
                Exit Sub
        End Select
        Dim strMsg As String = "帳票の作成でエラーが発生しました。(" & CInt(PI_e.ErrorNo) & ": " & PI_e.ErrorNo.ToString() & ")" & vbCrLf & PI_e.ErrorMessage
        If PI_Report IsNot Nothing AndAlso PI_Report.FileName <> "" Then strMsg &= vbCrLf & PI_Report.FileName
        FK01_WriteJikkoLog(strMsg.Replace(vbCrLf, " "))
        Throw New ApplicationException(strMsg)
    End Sub

End Module
