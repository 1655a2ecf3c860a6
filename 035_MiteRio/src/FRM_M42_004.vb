Option Explicit On

''' <summary>
''' 仕入先複写（F11、個別表示）: 複写先の新しい仕入先コードを指定する。Enter でコードを確かめ、
''' 仕入先マスタにないコードのときだけ OK を押せる。OK で閉じると呼び出し側が txtNewSirskCd を読む。
''' </summary>
Public Class FRM_M42_004

    Private Sub FRM_M42_004_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '初期処理
        Me.lblSetumei.Text = ""
        ' OK stays disabled until Enter has checked the code.
        Me.btnOk.Enabled = False
        Me.ActiveControl = txtNewSirskCd
    End Sub

    ''' <summary>
    ''' Only Enter runs the check. Setting Handled stops the key from being processed any further.
    ''' </summary>
    Private Sub txtNewSirskCd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNewSirskCd.KeyDown
        Dim strMsg As String = ""
        Dim intRtn As Integer

        Try
            If e.KeyCode <> Keys.Enter Then Exit Try
            e.Handled = True

            If Trim(txtNewSirskCd.Text) = "" Then
                lblSetumei.Text = "仕入先ｺｰﾄﾞを入力して下さい。"
                btnOk.Enabled = False
                Exit Try
            End If

            '仕入先コードが登録済みかチェック
            intRtn = MDL_M42_Main.m_clsSirsk.GetOneSirsk(txtNewSirskCd.Text, strMsg)
            ' A negative result is an error, and Finally shows its strMsg. A result of 0 means the
            ' code is already registered. Any other result falls through and enables OK.
            If intRtn < 0 Then Exit Try
            If intRtn = 0 Then
                lblSetumei.Text = "この仕入先コードは既に登録されています"
                btnOk.Enabled = False
                Exit Try
            End If

            Me.lblSetumei.Text = ""
            Me.btnOk.Enabled = True
            ' Focus moves to OK, so pressing Enter again presses the button.
            Me.ActiveControl = btnOk

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this handler itself, so the message names this class
            ' and this method.
            With New System.Diagnostics.StackTrace().GetFrame(0)
                strMsg = ex.Message & vbCrLf & vbCrLf & .GetMethod().ReflectedType.ToString() & vbCrLf & .GetMethod().Name
            End With
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, MDL_M42_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub txtNewSirskCd_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNewSirskCd.TextChanged
        ' A code typed after the check has to be checked again.
        Me.btnOk.Enabled = False
    End Sub

    ''' <summary>
    ''' F5 acts as OK only while OK is enabled, that is, after a successful check. Escape closes the
    ''' form without the OK result.
    ''' </summary>
    Private Sub FRM_M42_004_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.F5
                e.Handled = True
                If btnOk.Enabled Then Me.btnOk_Click(Nothing, Nothing)
            Case Keys.Escape
                e.Handled = True
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' The OK result tells the caller that txtNewSirskCd holds a checked code.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closing a modal form without setting DialogResult returns Cancel, so the caller does not
    ''' read the code.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
