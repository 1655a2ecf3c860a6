' A dialog for entering a new finished-product code, accepted only after an Enter-key check. The
' check first requires the code to be in the product master, then asks the shared m_clsKouseiHin
' for existing set-product rows for that code. The code is rejected if the first returned row's
' flag equals m_KouseihinFl, so the caller must set that field before showing the form. Only after
' a successful check is OK enabled. F5 and the OK button return DialogResult.OK, and Esc and
' Cancel just close.
Option Strict On
Option Explicit On

Public Class FRM_M59_004
    ''' <summary>
    ''' Flag value a code must not already carry. The caller sets it so the same dialog can check
    ''' different kinds of registration.
    ''' </summary>
    Public m_KouseihinFl As FKDef.genmKouseiHinFl

    Private Sub FRM_M59_004_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '初期処理
        Me.lblSetumei.Text = ""
        Me.btnOk.Enabled = False
    End Sub

    Private Sub txtNewHinCd_KeyDown(ByVal sender As System.Object, _
                                  ByVal e As System.Windows.Forms.KeyEventArgs) _
                                  Handles txtNewHinCd.KeyDown
        Dim strMsg As String = ""
        Dim lstTblHin As New List(Of CLS_M59_KouseiHin.gtypKouseiHin)

        '例外処理捕捉
        Try
            Select Case e.KeyCode
                Case Keys.Enter
                    e.Handled = True
                    '商品コードが商品ファイルにあるかチェック
                    txtNewHinCd.CdCheck()
                    ' An empty text after CdCheck is treated as a code missing from the product
                    ' master.
                    If txtNewHinCd.Text = "" Then
                        lblSetumei.Text = "この完成商品コードは商品マスタに登録されていません"
                        btnOk.Enabled = False
                        Exit Sub
                    End If

                    '商品コードが登録可能か確認する
                    btnOk.Enabled = False
                    ' A negative return exits silently here. Any text GetKouseiHin put in strMsg
                    ' is still shown by the Finally block.
                    If MDL_M59_Main.m_clsKouseiHin.GetKouseiHin( _
                            txtNewHinCd.Text, lstTblHin, strMsg) < 0 Then Exit Sub
                    ' Only the first returned row is compared. Rows with another flag value do not
                    ' block the code.
                    If lstTblHin.Count <> 0 AndAlso _
                        lstTblHin(0).KOUSEIHIN_FL = m_KouseihinFl Then
                        lblSetumei.Text = "この完成商品コードは既に登録されています"
                        btnOk.Enabled = False
                        Exit Sub
                    End If

                    Me.lblSetumei.Text = ""
                    Me.btnOk.Enabled = True
                    'ボタンフォーカス移動
                    Me.ActiveControl = btnOk
            End Select

        Catch ex As Exception
            ' Frame 0 is this handler, so the message names this class and method.
            With New System.Diagnostics.StackTrace().GetFrame(0)
                strMsg = ex.Message & vbCrLf & vbCrLf & _
                         .GetMethod().ReflectedType.ToString() & vbCrLf & _
                         .GetMethod().Name
            End With

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, MDL_M59_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub FRM_M59_004_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.F5
                '確定ファンクションキー
                e.Handled = True
                ' Guarded by Enabled so F5 cannot confirm a code that has not passed the Enter
                ' check.
                If Me.btnOk.Enabled Then Me.btnOk_Click(Nothing, Nothing)
            Case Keys.Escape
                'ESC押下
                e.Handled = True
                Me.Close()
        End Select
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) _
                            Handles btnOk.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) _
                                Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
