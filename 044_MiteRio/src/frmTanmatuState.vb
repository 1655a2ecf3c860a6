''' <summary>
''' 端末稼働状況: the terminals that use the program (C01_TANMATU) with the company and login each
''' works on, whether it is logged in now, when it first logged in and when its state last changed (log-in, company switch, log-out), and how many screens it has
''' started (C14_ACTIVE_PG). 再表示 reads them again.
''' </summary>
Public Class frmTanmatuState

    Private Const C_MSGBOX_TITLE As String = "端末稼働状況"

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Dim strErrMsg As String = ""
        ' The form opens even when this first load fails, after the message has been shown.
        If LoadTanmatu(strErrMsg) < 0 Then
            MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Sub

    ''' <summary>
    ''' Reads the terminals into the list. Returns 0, or -255 with PO_ErrMsg.
    ''' </summary>
    Public Function LoadTanmatu(ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Try
            Dim ds As New DataSet
            ' PG_CNT counts only the C14_ACTIVE_PG rows that match both the terminal and its
            ' current company. The left joins keep terminals whose company or login has no master
            ' row, and the missing name becomes ''.
            Dim strSql As String =
                "SELECT T.TANMATU, T.TANMATU_NM, T.ACTKBN, T.KAISYA_CD, ISNULL(K.KAISYA_NM, '') AS KAISYA_NM," &
                " T.TAN_CD, ISNULL(N.TAN_NM, '') AS TAN_NM, T.TRK_YMD, T.MNT_YMD," &
                " (SELECT COUNT(*) FROM C14_ACTIVE_PG AS A WHERE A.TANID = T.TANMATU AND A.KAISYA_CD = T.KAISYA_CD) AS PG_CNT" &
                " FROM C01_TANMATU AS T" &
                " LEFT JOIN M02_KAISYA AS K ON K.KAISYA_CD = T.KAISYA_CD" &
                " LEFT JOIN M29_TANTO AS N ON N.KAISYA_CD = T.KAISYA_CD AND N.TAN_CD = T.TAN_CD" &
                " ORDER BY T.ACTKBN DESC, T.TANMATU"
            Select Case gcnnMain.ExecuteAdapter(strSql, ds, "")
                ' Inv is handled like Ok and goes on to fill the grid. If no table comes back, the
                ' grid is cleared and both counts show 0.
                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                Case Else
                    PO_ErrMsg = "端末稼働テーブルの読み込みに失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
                    Return -255
            End Select

            ' The rows are cleared only after a read that succeeds, so a failed read leaves the
            ' earlier list on screen.
            dgvTanmatu.Rows.Clear()
            Dim intActive As Integer = 0
            If ds.Tables.Count > 0 Then
                For Each dr As DataRow In ds.Tables(0).Rows
                    ' Only ACTKBN equal to C_ACTKBN_ACTIVE counts as active. A DBNull there makes
                    ' CInt throw, and the Catch reports it.
                    Dim blnActive As Boolean = CInt(dr("ACTKBN")) = C_ACTKBN_ACTIVE
                    If blnActive Then intActive += 1
                    ' Rows.Add returns the index of the new row, which the colouring below uses.
                    ' The code and name are joined with a space, so a blank code gives " name".
                    Dim intRow As Integer = dgvTanmatu.Rows.Add(
                        CStr(dr("TANMATU")),
                        NzStr(dr("TANMATU_NM")),
                        If(blnActive, "稼働中", "停止"),
                        NzStr(dr("KAISYA_CD")) & " " & NzStr(dr("KAISYA_NM")),
                        NzStr(dr("TAN_CD")) & " " & NzStr(dr("TAN_NM")),
                        FmtYmd(dr("TRK_YMD")),
                        FmtYmd(dr("MNT_YMD")),
                        CInt(dr("PG_CNT")))
                    ' Active rows get a pale yellow background, and stopped rows keep the default
                    ' style.
                    If blnActive Then dgvTanmatu.Rows(intRow).DefaultCellStyle.BackColor = Color.FromArgb(255, 255, 204)
                Next
            End If
            ' For example, 3 active rows out of 10 gives "稼働中の端末：3 台 ／ 登録 10 台".
            lblCount.Text = "稼働中の端末：" & intActive & " 台 ／ 登録 " & dgvTanmatu.Rows.Count & " 台"
            Return 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            ' Frame 0 is LoadTanmatu itself, so the message names this class and method.
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
            Return -255
        End Try
    End Function

    Private Shared Function NzStr(ByVal PI_Val As Object) As String
        ' A DBNull becomes "", and any other value is trimmed. For example, "A01  " becomes "A01".
        If IsDBNull(PI_Val) Then Return ""
        Return CStr(PI_Val).Trim
    End Function

    Private Shared Function FmtYmd(ByVal PI_Val As Object) As String
        If IsDBNull(PI_Val) Then Return ""
        ' A DBNull gives an empty cell. Any other value shows as a zero-padded 24-hour date and
        ' time with seconds.
        Return CDate(PI_Val).ToString("yyyy/MM/dd HH:mm:ss")
    End Function

    Private Sub btnReload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReload.Click
        Dim strErrMsg As String = ""
        If LoadTanmatu(strErrMsg) < 0 Then
            MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub frmTanmatuState_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                ' The handlers are called directly with Nothing for both arguments; neither of
                ' them reads sender or e.
                btnClose_Click(Nothing, Nothing)
            Case Keys.F5
                btnReload_Click(Nothing, Nothing)
        End Select
    End Sub

End Class
