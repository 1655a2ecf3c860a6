' Shows a small settings dialog for two values stored under the "LU82" key, "12Holiday" and
' "1Holiday", and writes them back when the user confirms. The constructor loads both values
' through InitControl; if that fails, it shows an alert and sets DialogResult to Abort. OK or F5
' logs the action and then calls SetJoken, which saves each value and returns a status; only a
' non-negative status sets DialogResult to OK and closes the form. Escape or Cancel closes the
' form without saving.
Option Explicit On
Option Strict Off

Imports System.Diagnostics
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports GrapeCity.Win
Imports GrapeCity.Win.Editors

Public Class FRM_LU82_002

    Public Sub New()

        InitializeComponent()

        ' StrErr goes to InitControl by reference, so any message left in it is still shown by
        ' Finally after the early Return.
        Dim StrErr As String = ""

        Try
            'ショートカットキー作成
            SetShortcuts(Me, GcShortcut1, Nothing, True)

            '画面項目の初期化
            If InitControl(StrErr) < 0 Then
                Return
            End If

            '画面初期表示------------------------------------------
            ActiveControl = txt12Holiday    '先頭検索・設定条件へ
        Catch ex As Exception
            ' GetFrame(0) is the current method's frame, so the alert names this class and method.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            StrErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If StrErr <> "" Then
                '初期化失敗アラート
                MessageBox.Show(StrErr, "売上日計表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort lets the caller tell a failed setup apart from a normal OK or cancel.
                DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

#Region "画面イベント"

    Private Sub FRM_LU82_002_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' While GetCustomControlIsDroppedDown reports the active control as open, Escape and F5
        ' are left to that control.
        If GetCustomControlIsDroppedDown(Me.ActiveControl) Then
            Exit Sub
        End If

        If Not Me.Enabled Then
            Exit Sub
        End If

        With e
            Select Case .KeyCode
                Case Keys.Escape
                    .Handled = True
                    ' The handlers ignore sender and e, so passing Nothing makes the keys act
                    ' exactly like the buttons.
                    Call btnCancel_Click(Nothing, Nothing)
                Case Keys.F5
                    .Handled = True
                    Call btnOk_Click(Nothing, Nothing)
            End Select
        End With
    End Sub


    ''' <summary>
    ''' 保存処理（OK押下）
    ''' </summary>
    Private Sub btnOk_Click(sender As System.Object, e As System.EventArgs) Handles btnOk.Click
        Dim StrErr As String = ""

        Try
            Call FK01.FK01_WriteOpeLog("設定", "詳細設定の保存")
            ' Exit Sub still runs Finally, so a failed save shows SetJoken's message and leaves
            ' the form open.
            If SetJoken(StrErr) < 0 Then
                Exit Sub
            End If

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            StrErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If StrErr <> "" Then
                '保存失敗アラート
                MessageBox.Show(StrErr, "売上日計表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

#End Region

#Region "画面初期設定処理"
    ''' <summary>
    ''' 項目欄初期化処理
    ''' </summary>
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer
        ' -255 remains the result only if the first lookup throws; otherwise each call's status
        ' overwrites it.
        InitControl = -255
        Dim wRtn As String = ""
        Try
            InitControl = FK01_GetUnyoInfoOne("LU82", String.Empty, "12Holiday", wRtn, PO_ErrMsg, "", "", "")
            If InitControl < 0 Then Return InitControl
            txt12Holiday.Text = wRtn

            ' Clearing wRtn keeps the first value from showing in the second box if the lookup
            ' leaves the variable unchanged.
            wRtn = ""
            InitControl = FK01_GetUnyoInfoOne("LU82", String.Empty, "1Holiday", wRtn, PO_ErrMsg, "", "", "")
            If InitControl < 0 Then Return InitControl
            txt1Holiday.Text = wRtn

            ' Zero is set only after both boxes are filled.
            InitControl = 0
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
            Return InitControl
        End Try
    End Function

#End Region

#Region "入力条件保存処理"
    ''' <summary>
    ''' 入力条件保存処理
    ''' </summary>
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer
        SetJoken = -255
        Try
            ' Trim makes whitespace count as blank, so "  " is saved as "0", and the box is
            ' updated to show it.
            If Trim(txt12Holiday.Text) = "" Then
                txt12Holiday.Text = "0"
            End If

            SetJoken = FK01_WriteUnyoInfo("LU82", String.Empty, "12Holiday", txt12Holiday.Text, PO_ErrMsg, True, True, "", "", "", "")
            ' If the first write fails, the method returns before "1Holiday" is written, so that
            ' setting keeps its stored value.
            If SetJoken < 0 Then Return SetJoken

            If Trim(txt1Holiday.Text) = "" Then
                txt1Holiday.Text = "0"
            End If

            SetJoken = FK01_WriteUnyoInfo("LU82", String.Empty, "1Holiday", txt1Holiday.Text, PO_ErrMsg, True, True, "", "", "", "")
            If SetJoken < 0 Then Return SetJoken

            SetJoken = 0
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try
    End Function

#End Region

End Class
