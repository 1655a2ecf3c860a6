''' <summary>
''' 回収予定確認: for a billing customer (請求先), the closing dates of the next months and the
''' collection dates that its closing and collection method (M32_TOKSK 締日・回収方法, M23_KAISYU
''' 回収加算月・回収日) give them, from the current month on. A customer billed at each slip
''' (都度請求) has no closing; its collection method is shown.
''' </summary>
Public Class FRM_FK17
    Inherits System.Windows.Forms.Form

    ''' <summary>表示する月数</summary>
    Private Const C_MONTHS As Integer = 6

    Private ReadOnly m_SeqskFl As Boolean
    Private ReadOnly m_TokskCd As String

    Friend WithEvents lblToksk As Label
    Friend WithEvents lstYotei As ListBox
    Friend WithEvents btnClose As Button

    ''' <param name="PI_SeqskFl">True: PI_TokskCd は請求先（そのものの締めを見る）; False: 得意先（その請求先の締めを見る）</param>
    ''' <param name="PI_TokskCd">得意先（請求先）コード</param>
    ''' <param name="PI_HyojiOnly">表示だけ（この画面は表示だけで、閉じるボタンのみ）</param>
    Public Sub New(ByVal PI_SeqskFl As Boolean, ByVal PI_TokskCd As String, ByVal PI_HyojiOnly As Boolean)
        m_SeqskFl = PI_SeqskFl
        m_TokskCd = If(PI_TokskCd, "").Trim
        Me.lblToksk = New Label() With {.Name = "lblToksk", .Location = New Point(12, 10), .Size = New Size(400, 20)}
        Me.lstYotei = New ListBox() With {.Name = "lstYotei", .Location = New Point(12, 36), .Size = New Size(400, 150)}
        Me.btnClose = New Button() With {.Name = "btnClose", .Text = "閉じる", .Location = New Point(332, 196), .Size = New Size(80, 28), .DialogResult = DialogResult.Cancel}
        Me.SuspendLayout()
        Me.Controls.AddRange(New Control() {Me.lblToksk, Me.lstYotei, Me.btnClose})
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New Size(424, 236)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_FK17"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "回収予定確認"
        Me.ResumeLayout(False)
    End Sub

    Private Sub FRM_FK17_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim strMsg As String = ""
        Try
            lstYotei.Items.Clear()
            Dim clsToksk As New CLS_M32_Toksk(FK01.gcnnMain)
            Dim intRtn As Integer = clsToksk.GetOneToksk(m_TokskCd, strMsg)
            If intRtn = 15 Then
                strMsg = "得意先が登録されていません。(" & m_TokskCd & ")"
                Exit Try
            ElseIf intRtn <> 0 Then
                Exit Try
            End If
            Dim typSeq As CLS_M32_Toksk.gtypToksk = If(m_SeqskFl, clsToksk.myData, clsToksk.OyaData)
            lblToksk.Text = "請求先：" & typSeq.CD & " " & typSeq.NM1

            Dim clsKaisyu As New CLS_M23_Kaisyu(FK01.gcnnMain)
            Dim typKaisyu As New CLS_M23_Kaisyu.gtypKaisyu
            If typSeq.SIME_TYPE = FKDef.genmSimeType.Tudo Then
                lstYotei.Items.Add("都度請求（締めなし）　回収方法：" & typSeq.KAISYU_CD_TUDO & " " & typSeq.KAISYU_NM_TUDO)
                Exit Try
            End If
            If typSeq.KAISYU_CD1 = "" OrElse clsKaisyu.GetOneKaisyu(typSeq.KAISYU_CD1, 0D, typKaisyu, strMsg) <> 0 Then
                If strMsg = "" Then strMsg = "回収方法が設定されていません。"
                Exit Try
            End If
            Dim dtMonth As New Date(Today.Year, Today.Month, 1)
            For i As Integer = 0 To C_MONTHS - 1
                Dim dtSime As Date = DayOfMonth(dtMonth.AddMonths(i), typSeq.SIME_YMD1)
                Dim dtKaisyu As Date = DayOfMonth(New Date(dtSime.Year, dtSime.Month, 1).AddMonths(typKaisyu.KAISYU_MON_1), typKaisyu.KAISYU_DAY_1)
                lstYotei.Items.Add(dtSime.ToString("yyyy/MM/dd") & " 締め → " & dtKaisyu.ToString("yyyy/MM/dd") & " 回収（" & typKaisyu.KAISYU_NM & "）")
            Next
        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>その月の PI_Day 日（99 またはその月にない日は末日）</summary>
    Private Shared Function DayOfMonth(ByVal PI_Month As Date, ByVal PI_Day As Integer) As Date
        Dim intLast As Integer = Date.DaysInMonth(PI_Month.Year, PI_Month.Month)
        Return New Date(PI_Month.Year, PI_Month.Month, If(PI_Day <= 0 OrElse PI_Day > intLast, intLast, PI_Day))
    End Function

End Class
