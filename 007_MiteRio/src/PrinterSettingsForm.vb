''' <summary>
''' Dialog for choosing the print target. The constructor fills cboPrinter from FK04_GetPrinter and
''' preselects a printer. It first tries the one Com02_CheckWanPrinter derives from the printer
''' saved in the INI, then the one FK04 reports. Pressing OK or F5 requires a printer, calls
''' SetJoken, saves the choice under the same INI key and closes with DialogResult.OK. Pressing Esc
''' or Cancel just closes. A constructor error sets DialogResult to Abort.
''' </summary>
Public Class PrinterSettingsForm

    ''' <summary>
    ''' クラスのコンストラクタ
    ''' </summary>
    Public Sub New()

        ' この呼び出しはデザイナで必要です。
        InitializeComponent()

        Dim strMsg As String = ""
        Dim strVal As String = ""

        Try
            'ショートカットキー対応
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            '初期コントロール設定
            If InitControl(strMsg) < 0 Then
                Exit Try
            End If

            Dim strSetPrinter As String = ""
            Dim strZenkaiPrinter As String = ""
            Dim strWanPrinter As String

            ' The section is the form name with "002" replaced by "001", and btnOk_Click writes to
            ' the same section and key. The saved value is used only when the read returns 0 and
            ' gives a non-empty string.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", strVal) = 0 And strVal <> "" Then
                strZenkaiPrinter = Trim(strVal)
            End If

            strWanPrinter = Com02.Com02_CheckWanPrinter(strZenkaiPrinter, "", False)

            'プリンタの設定
            Dim strPrinter() As String = Nothing
            ' strSetPrinter starts empty and serves below as the fallback selection, so any value
            ' it holds is set by this call.
            strPrinter = FK04.FK04_GetPrinter(strSetPrinter)

            '一覧のアイテムを作成
            For i As Integer = 0 To strPrinter.Length - 1
                cboPrinter.AddList(strPrinter(i), strPrinter(i))
            Next

            ' The printer from Com02_CheckWanPrinter takes priority. Only when it is empty does
            ' selection use strSetPrinter, and if that matches nothing, the first item is
            ' selected.
            If strWanPrinter <> "" Then
                FK04.FK04_GetComboSelectIndex(cboPrinter, strWanPrinter, True, 0, 1)
            Else
                FK04.FK04_GetComboSelectIndex(cboPrinter, strSetPrinter, True, 0, 1)

                If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then
                    cboPrinter.SelectedIndex = 0
                End If
            End If

            Me.ActiveControl = cboPrinter

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)

            strMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString & vbNewLine _
                            & sf.GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, MDL_LU81_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                ' Abort marks a failed construction for the code that opens this dialog.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' フォームのキー処理
    ''' </summary>
    Private Sub FRM_LU81_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Shortcut keys are ignored while a custom control's dropdown is open, so that Esc and F5
        ' reach the list first. They are also ignored while the form is disabled.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = False AndAlso Me.Enabled = True Then
            Select Case e.KeyCode
                Case Keys.Escape            'Esc キー（キャンセルボタンと同等処理）
                    e.Handled = True
                    ' Both handlers ignore sender and e, so passing Nothing has the same effect as
                    ' clicking the button.
                    btnCancel_Click(Nothing, Nothing)
                Case Keys.F5                 'F5キー（OKボタンと同等処理）
                    e.Handled = True
                    btnOk_Click(Nothing, Nothing)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' OkButton【クリック】
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim strMsg As String = ""
        Try
            ' Blank or whitespace-only text counts as no selection, and focus returns to the
            ' combo.
            If Trim(cboPrinter.Text) = "" Then
                Me.ActiveControl = cboPrinter
                MessageBox.Show("プリンタを選択してください", MDL_LU81_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            '条件の設定
            If SetJoken(strMsg) < 0 Then
                Exit Try
            End If
            'INIファイル書込
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", Me.cboPrinter.SelectedItem.Text)

            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)

            strMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString & vbNewLine _
                            & sf.GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, MDL_LU81_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' CancelButton【クリック】
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    '''  初期コントロール設定
    ''' </summary>
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer
        ' The result stays at -255 if an exception occurs before iRet = 0, and callers treat any
        ' negative result as failure.
        Dim iRet As Integer = -255

        Try
            With MDL_LU81_Main.m_Joken

            End With

            iRet = 0
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString & vbNewLine _
                            & sf.GetMethod().Name
        End Try

        Return iRet

    End Function

    ''' <summary>
    ''' 条件設定
    ''' </summary>
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer
        ' The result follows the same convention as InitControl: 0 on success and -255 if an
        ' exception occurs, with the text put in PO_ErrMsg.
        Dim iRet As Integer = -255

        Try
            With MDL_LU81_Main.m_Joken

            End With

            iRet = 0
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString & vbNewLine _
                            & sf.GetMethod().Name
        End Try

        Return iRet

    End Function
End Class
