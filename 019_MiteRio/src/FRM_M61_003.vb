''' <summary>
''' Dialog that takes a new product code and allows confirmation only after that code passes a check
''' against the period price data. Pressing Enter in the code box runs the check through the shared
''' m_clsKikanTnk object. Only a return of 15 enables OK and moves focus to it; editing the text
''' disables OK again. OK, or F5 while OK is enabled, closes the dialog with DialogResult.OK, while
''' Cancel and Escape close it without setting that result.
''' </summary>
Public Class FRM_M61_003

    Private Sub FRM_M61_003_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' ------------------------------------------------------------------------------------------------------
        ' 画面初期表示
        ' ------------------------------------------------------------------------------------------------------

        txtNewHinCd.CdCheck()

        ' Start with no message and OK disabled, so the dialog cannot be confirmed until an Enter
        ' check succeeds.
        lblSetumei.Text = ""
        btnOk.Enabled = False

    End Sub


    Private Sub txtNewHinCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtNewHinCd.KeyDown

        Dim lngRtn As Integer
        Dim strErrMsg As String = ""

        Try

            Select Case e.KeyCode

                Case Keys.Enter
                    e.Handled = True

                    ' ----------------------------------------------------------------------
                    ' 商品の期間単価マスタを取得し存在するかをチェックする
                    ' ----------------------------------------------------------------------

                    txtNewHinCd.CdCheck()

                    ' An empty box after CdCheck keeps OK disabled; Exit Sub still runs Finally,
                    ' which shows nothing because strErrMsg is empty.
                    If txtNewHinCd.Text = "" Then
                        btnOk.Enabled = False
                        Exit Sub
                    End If

                    ' Only the return code is used here. A negative return leaves the label and
                    ' button unchanged, and Finally shows any text the call left in strErrMsg.
                    lngRtn = m_clsKikanTnk.GetKikanTnk(txtNewHinCd.Text, New DataSet, "", strErrMsg)
                    If lngRtn < 0 Then
                        Exit Sub
                    ElseIf lngRtn = 15 Then
                        lblSetumei.Text = ""
                        btnOk.Enabled = True
                        ' With focus on OK, a second Enter press confirms the dialog.
                        Me.ActiveControl = btnOk
                    Else
                        lblSetumei.Text = "この商品の期間単価は登録済みです"
                        btnOk.Enabled = False
                    End If

            End Select

        Catch ex As Exception

            ' Frame 0 is this handler, so the message names this form's class and its KeyDown
            ' method, and Finally shows it.
            Dim clsStackFrame As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                        clsStackFrame.GetMethod.ReflectedType.ToString & vbCrLf &
                        clsStackFrame.GetMethod.Name

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub


    Private Sub txtNewHinCd_TextChanged(sender As Object, e As EventArgs) Handles txtNewHinCd.TextChanged

        ' A changed code must be checked with Enter again before OK.
        btnOk.Enabled = False

    End Sub


    Private Sub FRM_M61_003_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode

            Case Keys.Escape
                e.Handled = True
                Me.Close()

            Case Keys.F5
                e.Handled = True
                ' F5 goes through the same gate as the button, so it cannot confirm a code that
                ' has not passed the check.
                If btnOk.Enabled Then
                    btnOk_Click(Nothing, Nothing)
                End If

        End Select

    End Sub


    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' ------------------------------------------------------------------------------------------------------
        ' ＯＫクリック時処理
        ' ------------------------------------------------------------------------------------------------------


        Me.DialogResult = Windows.Forms.DialogResult.OK

        Me.Close()

    End Sub


    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' ------------------------------------------------------------------------------------------------------
        ' ＣＡＮＣＥＬクリック時処理
        ' ------------------------------------------------------------------------------------------------------

        Me.Close()

    End Sub

End Class
