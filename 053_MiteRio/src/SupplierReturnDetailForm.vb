''' <summary>
''' Dialog that takes print settings for the supplier-return list and closes with OK or Cancel. The
''' constructor registers shortcuts, calls InitControl and fills the printer combo box. It
''' preselects the printer saved in the program's ini file, or falls back to the name from
''' FK04_GetPrinter or the first entry. F5 and Esc route to the OK and Cancel handlers. OK runs
''' SetJoken, requires a printer, saves the choice back to the ini file and closes with
''' DialogResult.OK. Errors are shown in a message box with the exception text and method name.
''' </summary>
Public Class SupplierReturnDetailForm
    '機能：コンストラクタ 
    '引数：None
    '戻値：None
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Dim strErrMsg As String = ""
        Dim strPrinter_Ini As String = ""

        Try
            '初期処理
            Call CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            '画面初期化
            If (InitControl(strErrMsg) < 0) Then
                Exit Sub
            End If

            Dim strPrtName As String = ""
            Dim strWP As String = ""
            Dim strCallPid As String = ""
            Dim strPrinter_Set As String = ""
            ' Reads the saved printer under a section named after the form Name, with "002"
            ' replaced by "001"; a name like X002 reads section X001. The value is used only when
            ' the read returns 0 and is non-empty.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Replace(Name, "002", "001"), "ZenkaiPrinterName", strPrinter_Ini) = 0 And strPrinter_Ini <> "" Then strPrinter_Set = Trim(strPrinter_Ini)
            strWP = Com02.Com02_CheckWanPrinter(strPrinter_Set, "", False)

            Dim mstrPrinters() As String = FK04.FK04_GetPrinter(strPrtName)
            For intCnt As Integer = 0 To mstrPrinters.Length - 1
                Me.cboPrinter.AddList(mstrPrinters(intCnt), mstrPrinters(intCnt))
            Next

            ' A non-empty strWP takes priority over strPrtName for the preselected item.
            If strWP <> "" Then
                Call FK04.FK04_GetComboSelectIndex(Me.cboPrinter, strWP, True, 0, 1)
            Else
                Call FK04.FK04_GetComboSelectIndex(Me.cboPrinter, strPrtName, True, 0, 1)
                'Initializeで選択されなかったとき対応　２０１５／１０／２７
                If Me.cboPrinter.SelectedIndex = -1 And Me.cboPrinter.Items.Count > 0 Then
                    Me.cboPrinter.SelectedIndex = 0
                End If
            End If

            'コントロールセット
            Me.ActiveControl = Me.cboPrinter

        Catch ex As Exception

            Dim objStFrm As New StackFrame
            objStFrm = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & objStFrm.GetMethod.ReflectedType.ToString & vbCrLf & objStFrm.GetMethod.Name

        Finally
            '終了処理

            If strErrMsg <> "" Then
                ' Runs after Exit Sub too, so an InitControl error message is also shown. Setting
                ' Abort tells the caller the dialog could not be prepared.
                MessageBox.Show(strErrMsg, "仕入返却一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If

        End Try

    End Sub

    Private Sub SupplierReturnDetailForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Keys are ignored while a dropdown is open, so Esc closes the list rather than the
        ' dialog.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub
        If Me.Enabled = False Then Exit Sub

        '-----------------------
        'ファンクションキー操作
        '-----------------------
        Select Case e.KeyCode

            ' The handlers ignore sender and e, so passing Nothing for them is harmless.
            Case Keys.Escape
                e.Handled = True
                Call btnCancel_Click(Nothing, Nothing)
            Case Keys.F5
                e.Handled = True
                Call btnOk_Click(Nothing, Nothing)
            Case Else
        End Select
    End Sub
    Private Sub btnOk_Click(sender As System.Object, e As System.EventArgs) Handles btnOk.Click
        Dim strErrMsg As String = ""

        Try
            '入力チェック処理
            If SetJoken(strErrMsg) < 0 Then Exit Sub

            ' Checked after SetJoken, so a condition error is reported before a missing printer.
            If Trim(Me.cboPrinter.Text) = "" Then
                Me.ActiveControl = Me.cboPrinter
                MessageBox.Show("プリンタを選択してください", "仕入返却一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' Written to the same section and key the constructor reads, so this printer is
            ' preselected next time.
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Replace(Name, "002", "001"), "ZenkaiPrinterName", Me.cboPrinter.SelectedItem.Text)

            Me.DialogResult = Windows.Forms.DialogResult.OK

            Me.Close()

        Catch ex As Exception

            Dim objStFrm As New StackFrame
            objStFrm = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & objStFrm.GetMethod.ReflectedType.ToString & vbCrLf & objStFrm.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "仕入返却一覧表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''機能：画面初期化処理
    ''引数：String : エラーメッセージ
    ''戻値：エラーコード
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer
        Dim intRtn As Integer = -255

        ' Joken is a Structure, so this assignment copies it. Changes to JikoJoken do not reach
        ' MDL_LS05_Main.m_Joken.
        Dim JikoJoken As ReturnListDataAccess.Joken = MDL_LS05_Main.m_Joken

        Try
            '初期処理

            intRtn = 0
        Catch ex As Exception
            Dim objStFrm As New StackFrame
            objStFrm = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStFrm.GetMethod.ReflectedType.ToString & vbCrLf & objStFrm.GetMethod.Name

        End Try

        Return intRtn
    End Function
    ''機能：画面条件チェック
    ''引数：String : エラーメッセージ
    ''戻値：エラーコード
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer
        Dim intRtn As Integer = -255

        Dim JikoJoken As ReturnListDataAccess.Joken = MDL_LS05_Main.m_Joken

        Try
            ' As written, this returns 0, so btnOk_Click goes straight on to the printer check.
            intRtn = 0
        Catch ex As Exception

            Dim objStFrm As New StackFrame
            objStFrm = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStFrm.GetMethod.ReflectedType.ToString & vbCrLf & objStFrm.GetMethod.Name

        End Try

        Return intRtn
    End Function


End Class
