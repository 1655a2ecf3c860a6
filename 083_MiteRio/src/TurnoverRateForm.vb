''' <summary>
''' Shows how many times a product was lent out within a date range, together with a list of the
''' loan entries. Leaving the end-date box or clicking the display button runs FncErrCheck, logs the
''' operation and then calls RentalCountQuery.GetKasidasiKaisu, which fills the count and the list.
''' Any error message is shown in an exclamation box, and Escape closes the form.
''' </summary>
Public Class TurnoverRateForm
    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        txtHinCd.Text = ""
        lblHinRm.Text = ""
        txtKikanFr.Text = ""
        txtKikanTo.Text = ""
        ' The count starts at "0" so the label is never blank, and btnHyoji_Click resets it the
        ' same way before each search.
        lblKaisu.Text = "0"
        lstKasidasi.Items.Clear()

    End Sub

    Private Sub FRM_M52_005_Load(sender As Object, e As EventArgs) Handles Me.Load
        CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)
    End Sub

    Private Sub FRM_M52_005_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                ' Escape is routed through the close handler, and e.Handled stops the key from
                ' being processed further.
                Call btnCancel_Click(Nothing, Nothing)
        End Select
    End Sub

    '************************************************************************************************
    '処理内容  ：閉じるボタンクリック
    '************************************************************************************************
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub txtKikanTo_Validated(sender As Object, e As EventArgs) Handles txtKikanTo.Validated
        ' Leaving the end-date box redisplays the results at once, so validation messages can also
        ' appear when focus moves.
        Call btnHyoji_Click(Nothing, Nothing)
    End Sub

    Private Sub btnHyoji_Click(sender As Object, e As EventArgs) Handles btnHyoji.Click

        Dim MsgString As String = ""
        Dim KasidasiKaisu As Integer
        Dim Lst As New List(Of String)
        Try

            ' The results are cleared before validation so a failed check or query leaves no stale
            ' data from the previous search.
            Me.lblKaisu.Text = "0"
            Me.lstKasidasi.Items.Clear()

            If Me.FncErrCheck() < 0 Then Exit Sub

            FK01.FK01_WriteOpeLog("表示", "貸出回数の表示, 商品コード: " & txtHinCd.Text & ", 期間: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text)

            ' A negative return means failure; MsgString filled in by the query is shown in
            ' Finally.
            If RentalCountQuery.GetKasidasiKaisu(txtHinCd.Text, txtKikanFr.Text.Trim, txtKikanTo.Text.Trim, KasidasiKaisu, Lst, MsgString) < 0 Then
                Exit Sub
            End If

            ' The format groups thousands, so 1234 shows as "1,234".
            Me.lblKaisu.Text = KasidasiKaisu.ToString("#,##0")

            For s As Integer = 0 To Lst.Count - 1
                Me.lstKasidasi.Items.Add(Lst(s))
            Next

            Exit Sub

        Catch ex As Exception
            Dim MyFrame As StackFrame = New StackTrace().GetFrame(0)
            MsgString = ex.Message & vbCrLf & vbCrLf & MyFrame.GetMethod.ReflectedType.ToString & vbCrLf & MyFrame.GetMethod.Name
        Finally
            If MsgString <> "" Then
                MessageBox.Show(MsgString, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    Private Function FncErrCheck() As Integer

        Dim MsgString As String = ""
        Dim R_Rtn As Integer = -255

        Try

            If Me.txtHinCd.Text = "" Then
                MsgString = "検索対象の商品を指定してください"
                Me.ActiveControl = Me.txtHinCd
                Exit Try
            End If

            ' The dates are compared as text, so the order only holds for zero-padded strings of
            ' equal width.
            If Me.txtKikanFr.Text <> "" And Me.txtKikanTo.Text <> "" AndAlso Me.txtKikanFr.Text > Me.txtKikanTo.Text Then
                MsgString = "期間の範囲指定が不正です"
                Me.ActiveControl = Me.txtKikanFr
                Exit Try
            End If

            R_Rtn = 0

        Catch ex As Exception
            Dim MyFrame As StackFrame = New StackTrace().GetFrame(0)
            MsgString = ex.Message & vbCrLf & vbCrLf & MyFrame.GetMethod.ReflectedType.ToString & vbCrLf & MyFrame.GetMethod.Name
        Finally
            If MsgString <> "" Then
                MessageBox.Show(MsgString, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        ' Returns -255 when any check fails or an exception occurs, and 0 otherwise; the caller
        ' only tests for a value below zero.
        FncErrCheck = R_Rtn

    End Function
End Class
