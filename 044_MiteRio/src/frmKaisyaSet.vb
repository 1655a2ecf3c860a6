''' <summary>
''' 会社選択: the dialog of the menu's company switch. Lists the companies (M02_KAISYA); on OK the
''' chosen company becomes the one this menu works on: the company globals of FK01 (code, short
''' name, title, the login's unit, the sales year), the login's name and this terminal's log-in
''' row. DialogResult is OK when the company changed.
''' </summary>
Public Class frmKaisyaSet

    Private Const C_MSGBOX_TITLE As String = "会社選択"

    ''' <summary>会社一覧（KAISYA_CD, KAISYA_NM, KAISYA_RYK）、コンボの並びと同じ順</summary>
    Private m_dtKaisya As DataTable

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Dim strErrMsg As String = ""
        Try
            Dim ds As New DataSet
            Dim clsKaisya As New CLS_M02_Kaisya(gcnnMain)
            If clsKaisya.GetKaisya(ds, "", strErrMsg) <> 0 Then
                If strErrMsg = "" Then strErrMsg = "会社マスタの読み込みに失敗しました。"
                Exit Sub
            End If
            m_dtKaisya = ds.Tables(0)
            For Each dr As DataRow In m_dtKaisya.Rows
                Dim intIdx As Integer = cboKaisya.Items.Add(CStr(dr("KAISYA_CD")).Trim & ":" & CStr(dr("KAISYA_NM")).Trim)
                If CStr(dr("KAISYA_CD")).Trim = gstrKaiCd Then cboKaisya.SelectedIndex = intIdx
            Next
            lblNowKaisya.Text = gstrFormCaption

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                btnOK.Enabled = False
            End If
        End Try

    End Sub

    ''' <summary>選択中の会社コード（未選択は ""）</summary>
    Public ReadOnly Property SelectedKaisyaCd As String
        Get
            If cboKaisya.SelectedIndex < 0 Then Return ""
            Return CStr(m_dtKaisya.Rows(cboKaisya.SelectedIndex)("KAISYA_CD")).Trim
        End Get
    End Property

    ''' <summary>
    ''' Selects company PI_KaisyaCd in the list; False when the list has no such company.
    ''' </summary>
    Public Function SelectKaisya(ByVal PI_KaisyaCd As String) As Boolean
        If m_dtKaisya Is Nothing Then Return False
        For i As Integer = 0 To m_dtKaisya.Rows.Count - 1
            If CStr(m_dtKaisya.Rows(i)("KAISYA_CD")).Trim = PI_KaisyaCd Then
                cboKaisya.SelectedIndex = i
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Makes the selected company the one this menu works on. Returns 0 when switched, 1 when
    ''' the selection is the company already logged in (nothing to do), -1 when nothing is
    ''' selected, -255 on error (PO_ErrMsg).
    ''' </summary>
    Public Function ChangeKaisya(ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Dim strOldCd As String = gstrKaiCd
        Try
            Dim strCd As String = SelectedKaisyaCd
            If strCd = "" Then Return -1
            If strCd = gstrKaiCd Then Return 1

            Dim dr As DataRow = m_dtKaisya.Rows(cboKaisya.SelectedIndex)
            gstrKaiCd = strCd
            gstrKaiRyk = If(IsDBNull(dr("KAISYA_RYK")), "", CStr(dr("KAISYA_RYK")))
            gstrFormCaption = "[" & strCd & "] " & CStr(dr("KAISYA_NM"))

            'ログイン担当者の事業・部課と名前
            gstrInpJigyou = "" : gstrInpBuka = ""
            Dim ds As New DataSet
            Select Case gcnnMain.ExecuteAdapter("SELECT JIGYOU_CD, BUKA_CD FROM M29_TANTO WHERE KAISYA_CD = @p0 AND TAN_CD = @p1", ds, "", gstrKaiCd, gstrInpMan)
                Case Com01Def.Com01Err.Ok
                    gstrInpJigyou = CStr(ds.Tables(0).Rows(0)("JIGYOU_CD"))
                    gstrInpBuka = CStr(ds.Tables(0).Rows(0)("BUKA_CD"))
                Case Com01Def.Com01Err.Inv
                Case Else
                    PO_ErrMsg = "担当者マスタの読み込みに失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
                    Exit Try
            End Select
            If ReadInpManNm(PO_ErrMsg) < 0 Then Exit Try

            '今の販売年度の決算年月日
            FK01_CalcKessanYmd(gcnnMain.GetSvrTime(True), gstrSetlYmd)

            If TanmatuSetKaisya(PO_ErrMsg) < 0 Then Exit Try

            FK01_WriteOpeLog("会社切替", "[" & strOldCd & "] → " & gstrFormCaption)
            Return 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try

        ' A failed switch leaves the company as it was.
        If gstrKaiCd <> strOldCd Then
            Dim strDummy As String = ""
            gstrKaiCd = strOldCd
            Dim ds As New DataSet
            If gcnnMain.ExecuteAdapter("SELECT KAISYA_NM, KAISYA_RYK FROM M02_KAISYA WHERE KAISYA_CD = @p0", ds, "", gstrKaiCd) = Com01Def.Com01Err.Ok Then
                gstrKaiRyk = CStr(ds.Tables(0).Rows(0)("KAISYA_RYK"))
                gstrFormCaption = "[" & gstrKaiCd & "] " & CStr(ds.Tables(0).Rows(0)("KAISYA_NM"))
            End If
            ReadInpManNm(strDummy)
        End If
        Return -255
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Dim strErrMsg As String = ""

        Select Case ChangeKaisya(strErrMsg)
            Case 0
                Me.DialogResult = DialogResult.OK
                Me.Close()
            Case 1
                Me.DialogResult = DialogResult.Cancel
                Me.Close()
            Case -1
                MessageBox.Show("会社を選択してください", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.ActiveControl = cboKaisya
            Case Else
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Select

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmKaisyaSet_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                btnCancel_Click(Nothing, Nothing)
            Case Keys.F5
                btnOK_Click(Nothing, Nothing)
        End Select
    End Sub

End Class
