''' <summary>
''' 回収予定／支払予定の確認: 請求先の回収予定（R13_KAISYU_YOTEI）または支払先の決済予定
''' （R23_KESAI_YOTEI）を、締日・予定日・種類・金額の一覧で見せる（見るだけ）。
''' 得意先登録（M32）・仕入先登録（M42）の「予定確認」ボタンが開く。
''' </summary>
Public Class FRM_FK17
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' True reads R13_KAISYU_YOTEI by SEQSK_CD; False reads R23_KESAI_YOTEI by SIHSK_CD. It also
    ''' picks the date column header and the window title.
    ''' </summary>
    Private ReadOnly m_Toksk As Boolean
    Private ReadOnly m_Cd As String
    Private ReadOnly m_FromToday As Boolean

    Friend WithEvents lblCd As Label
    Friend WithEvents grdYotei As DataGridView
    Friend WithEvents btnClose As Button

    ''' <param name="PI_Toksk">True: 請求先の回収予定  False: 支払先の支払予定</param>
    ''' <param name="PI_Cd">請求先／支払先コード</param>
    ''' <param name="PI_FromToday">True: 今日以降の予定だけ</param>
    Public Sub New(ByVal PI_Toksk As Boolean, ByVal PI_Cd As String, ByVal PI_FromToday As Boolean)
        m_Toksk = PI_Toksk
        ' The code is trimmed once here, so the query parameter and the label both use it without
        ' padding.
        m_Cd = Trim(PI_Cd)
        m_FromToday = PI_FromToday
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.lblCd = New Label()
        Me.grdYotei = New DataGridView()
        Me.btnClose = New Button()
        CType(Me.grdYotei, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.lblCd.AutoSize = True
        Me.lblCd.Location = New System.Drawing.Point(12, 12)
        Me.lblCd.Name = "lblCd"
        Me.grdYotei.AllowUserToAddRows = False
        Me.grdYotei.AllowUserToDeleteRows = False
        Me.grdYotei.ReadOnly = True
        Me.grdYotei.RowHeadersVisible = False
        Me.grdYotei.Location = New System.Drawing.Point(12, 36)
        Me.grdYotei.Name = "grdYotei"
        Me.grdYotei.Size = New System.Drawing.Size(470, 300)
        Me.grdYotei.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Me.grdYotei.Columns.Add("SIME_YMD", "締日")
        Me.grdYotei.Columns.Add("KAISYU_YMD", If(m_Toksk, "回収予定日", "支払予定日"))
        Me.grdYotei.Columns.Add("KAISYU_SYU", "種類")
        Me.grdYotei.Columns.Add("KAISYU_KIN", "金額")
        Me.grdYotei.Columns("KAISYU_KIN").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Me.btnClose.Location = New System.Drawing.Point(404, 344)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(78, 30)
        Me.btnClose.Text = "閉じる"
        Me.btnClose.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me.btnClose.DialogResult = DialogResult.Cancel
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(494, 380)
        Me.Controls.Add(Me.lblCd)
        Me.Controls.Add(Me.grdYotei)
        Me.Controls.Add(Me.btnClose)
        Me.MinimizeBox = False
        Me.Name = "FRM_FK17"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = If(m_Toksk, "回収予定確認", "支払予定確認")
        CType(Me.grdYotei, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' GetYotei always sets a message on failure, so every error is shown; success shows nothing.
    ''' </summary>
    Private Sub FRM_FK17_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strMsg As String = ""
        If GetYotei(strMsg) < 0 AndAlso strMsg <> "" Then
            MessageBox.Show(strMsg, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    ''' <summary>予定を読んで一覧に並べる（0:正常 -255:エラー）</summary>
    Public Function GetYotei(ByRef PO_ErrMsg As String) As Integer
        Dim ds As New DataSet
        Dim strSql As String
        Dim strNm As String = ""
        PO_ErrMsg = ""
        Try
            If m_Toksk Then
                strSql = "SELECT SIME_YMD, KAISYU_YMD, KAISYU_SYU_FL, KAISYU_KIN FROM R13_KAISYU_YOTEI WHERE KAISYA_CD = @p0 AND SEQSK_CD = @p1"
            Else
                strSql = "SELECT SIME_YMD, KAISYU_YMD, KAISYU_SYU_FL, KAISYU_KIN FROM R23_KESAI_YOTEI WHERE KAISYA_CD = @p0 AND SIHSK_CD = @p1"
            End If
            ' The third parameter is passed on every call at the ExecuteAdapter line, but the SQL
            ' refers to it only when this condition is added. Today is compared as yyyyMMdd text
            ' against KAISYU_YMD.
            If m_FromToday Then strSql &= " AND KAISYU_YMD >= @p2"
            ' DATA_NO comes last so rows with the same due date and closing date keep a fixed
            ' order.
            strSql &= " ORDER BY KAISYU_YMD, SIME_YMD, DATA_NO"
            ' Any result other than Ok returns -255 with the connection's message and leaves the
            ' grid as it was.
            If gcnnMain.ExecuteAdapter(strSql, ds, "YOTEI", gstrKaiCd, m_Cd, Now.ToString("yyyyMMdd")) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = gcnnMain.ErrorMessage
                Return -255
            End If
            ' Old rows are cleared first, so calling GetYotei again replaces the list instead of
            ' adding to it.
            grdYotei.Rows.Clear()
            For Each row As DataRow In ds.Tables(0).Rows
                ' Both tables are read through the same column names, and the values go in the
                ' order of the four grid columns. The amount is grouped with no decimals, so
                ' 1234567 shows as "1,234,567".
                grdYotei.Rows.Add(Com06.Com06_DayFmt(CStr(row("SIME_YMD"))), Com06.Com06_DayFmt(CStr(row("KAISYU_YMD"))),
                                  SyuNm(CInt(row("KAISYU_SYU_FL"))), CDec(row("KAISYU_KIN")).ToString("#,##0"))
            Next
            ' Shows, for example, "請求先：" followed by the code, a full-width space and "3件".
            lblCd.Text = If(m_Toksk, "請求先：", "支払先：") & m_Cd & "　" & CStr(ds.Tables(0).Rows.Count) & "件"
            Return 0
        Catch ex As Exception
            ' The form and method names are appended so the message box shows where the exception
            ' was caught.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & "FRM_FK17" & vbCrLf & "GetYotei"
            Return -255
        End Try
    End Function

    ''' <summary>
    ''' A flag value outside the five listed kinds shows as an empty cell.
    ''' </summary>
    Private Shared Function SyuNm(ByVal PI_Syu As Integer) As String
        Select Case CType(PI_Syu, FKDef.genmKaisyuSyuFl)
            Case FKDef.genmKaisyuSyuFl.Furikomi : Return "振込"
            Case FKDef.genmKaisyuSyuFl.Genkin : Return "現金"
            Case FKDef.genmKaisyuSyuFl.Tegata : Return "手形"
            Case FKDef.genmKaisyuSyuFl.Kogitte : Return "小切手"
            Case FKDef.genmKaisyuSyuFl.Koufuri : Return "口座振替"
            Case Else : Return ""
        End Select
    End Function

End Class
