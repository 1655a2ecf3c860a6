' Runs the printer-choice dialog for the unpaid sales check list. The constructor fills the
' printer list and preselects a printer. It first tries the name saved in the settings file, then
' the default name from FK04_GetPrinter, then the first entry. OK validates the choice, builds the
' conditions and saves the printer back under the same section and key for next time. Any setup
' failure sets m_blnInitFailed, which the Load handler uses so the dialog ends with Abort.
Option Explicit On

Public Class FRM_LU83_002

    ' Set when setup in the constructor fails; Load then ends the dialog with Abort.
    Private m_blnInitFailed As Boolean

    '-------------------------------------------------------
    'コンストラクタ
    '　引数：なし
    '　戻値：なし
    '-------------------------------------------------------
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Dim strMsg As String = ""
        Dim strPrinter As String = ""

        ' Every step reports through strMsg instead of letting an exception leave the constructor.
        ' The Finally block turns any non-empty message into a warning plus the Abort result, so
        ' an InitControl failure and an unexpected exception end the same way.
        Try
            ' フォームのキーイベントハンドラセット
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            ' 入力項目初期化
            If InitControl(strMsg) < 0 Then Exit Try

            ' ---------------Iniファイルからプリンタ取得
            Dim strPrintSetting As String = ""
            Dim strGetPrinter As String = ""
            Dim strCheck As String

            'Iniファイル取得
            If Com05_IniGet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", strPrinter) = 0 And strPrinter <> "" Then
                ' Reached only when the settings read returns 0 and gives a non-empty name, so
                ' strGetPrinter otherwise stays empty. The section is the form's Name with "002"
                ' changed to "001": for a form named FRM_LU83_002 that is FRM_LU83_001, the
                ' section btnOk_Click writes to.
                strGetPrinter = Trim(strPrinter)
            End If

            'プリンタがWAN環境で接続されているか確認し、設定されていればWAN接続プリンタ名を返す
            strCheck = Com02_CheckWanPrinter(strGetPrinter, "", False)

            'プリンタ情報の取得
            Dim strPrinters() As String = FK04_GetPrinter(strPrintSetting)

            ' Each printer name is used as both the item's text and its value, so the
            ' SelectedItem.Text that btnOk_Click saves is always one of these names.
            For i As Integer = 0 To strPrinters.Length - 1
                cboPrinter.AddList(strPrinters(i), strPrinters(i))
            Next

            'Iniファイルにより設定されたプリンタがあればそのプリンタを選択する
            If strCheck <> "" Then
                ' A name from Com02_CheckWanPrinter takes priority. The strPrintSetting value
                ' passed to FK04_GetPrinter is used only when that name is empty.
                FK04_GetComboSelectIndex(CObj(cboPrinter), strCheck, True, 0, 1)
            Else
                '設定されたプリンタがない場合は印刷設定のデフォルトプリンタを選択
                FK04_GetComboSelectIndex(CObj(cboPrinter), strPrintSetting, True, 0, 1)
                ' If the default name matched no entry, the index stays -1 and the first printer
                ' is chosen. With an empty list nothing is selected, and btnOk_Click then asks the
                ' user to choose.
                If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then
                    cboPrinter.SelectedIndex = 0
                End If
            End If

            Me.ActiveControl = Me.cboPrinter

        Catch ex As Exception
            ' A fresh StackTrace's frame 0 is the method that creates it, so the message names
            ' this class and the constructor rather than where the exception arose.
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString _
                                & vbCrLf & objStackFrame.GetMethod().Name
        Finally
            ' メッセージの表示
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "未収売上確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
                m_blnInitFailed = True
            End If
        End Try
    End Sub

    '-------------------------------------------------------
    'フォームロード
    '　引数：sender②e EventArgs
    '　戻値：なし
    '-------------------------------------------------------
    Private Sub FRM_LU83_002_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' ShowDialog resets DialogResult, so a setup failure is applied again here.
        If m_blnInitFailed Then Me.DialogResult = DialogResult.Abort

    End Sub

    '-------------------------------------------------------
    'フォームキーイベントハンドラ
    '　引数：sender②e KeyEventArgs
    '　戻値：なし
    '-------------------------------------------------------
    Private Sub FRM_LU83_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub 'ドロップダウン中は制御を渡す
        If Not Me.Enabled Then Exit Sub '親フォームにメッセージボックスが表示されている状態で何かキーが押されても何もしない

        ' Escape acts as Cancel and F5 as OK. Setting Handled keeps the key from reaching the
        ' focused control, and Nothing is passed because neither handler reads its arguments.
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                Me.btnCancel_Click(Nothing, Nothing)
            Case Keys.F5
                e.Handled = True
                Me.btnOk_Click(Nothing, Nothing)
        End Select
    End Sub

    '-------------------------------------------------------
    'ボタン    クリック［OK］
    '　引数：sender②e EventArgs
    '　戻値：なし
    '-------------------------------------------------------
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click

        Const THIS_METHOD_NAME As String = NameOf(btnOk_Click)
        Dim strMsg As String = ""

        Try

            'プリンタを選択せずにEnterキーが押された場合、プリンタが選択されていないことを伝える
            If Trim(cboPrinter.Text) = "" Then
                ' A blank choice stops here with focus on the list, before conditions are built or
                ' anything is saved.
                Me.ActiveControl = Me.cboPrinter
                MessageBox.Show("プリンタを選択してください", "未収売上確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Try
            End If

            ' クエリパラメータの作成
            If SetJoken(strMsg) < 0 Then Exit Try

            ' ---------------Iniファイルに選択したプリンタ名を保存
            Com05_IniSet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", cboPrinter.SelectedItem.Text)

            ' The printer is saved only after the blank check and SetJoken succeed, so the next
            ' opening preselects it. OK is set before Close so the caller sees it.
            Me.DialogResult = DialogResult.OK
            Me.Close()

        Catch ex As Exception
            ' Unlike the constructor, a failure here only shows the message and the dialog stays
            ' open for another try.
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString _
                                & vbCrLf & objStackFrame.GetMethod().Name
        Finally
            ' メッセージの表示
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "未収売上確認表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '-------------------------------------------------------
    'ボタン    クリック［キャンセル］
    '　引数：sender②e EventArgs
    '　戻値：なし
    '-------------------------------------------------------
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        ' Closing a modal form without setting DialogResult gives the caller Cancel, and the
        ' printer choice is not saved.
        Me.Close()

    End Sub

    '-------------------------------------------------------
    '項目初期化
    '　引数：PO_ErrMsg       エラーメッセージ
    '　戻値：0:正常終了  -255:異常終了
    '-------------------------------------------------------
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = NameOf(InitControl)

        ' Starts at -255 so that any exception leaves the failure code. Only finishing the With
        ' block sets 0, which the constructor checks with < 0.
        Dim rtn As Integer = -255

        Try
            With m_Joken

            End With
            rtn = 0

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString _
                                  & vbCrLf & objStackFrame.GetMethod().Name
        End Try

        Return rtn

    End Function

    '-------------------------------------------------------
    '全計処理用の条件の設定
    '　引数：PO_ErrMsg       エラーメッセージ
    '　戻値：0:正常終了  -255:異常終了
    '-------------------------------------------------------
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = NameOf(SetJoken)

        ' Same contract as InitControl. btnOk_Click stops before saving or closing when this
        ' returns a negative value.
        Dim rtn As Integer = -255

        Try

            With m_Joken
                '検索条件
            End With

            rtn = 0

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString _
                                  & vbCrLf & objStackFrame.GetMethod().Name
        End Try

        Return rtn

    End Function

End Class
