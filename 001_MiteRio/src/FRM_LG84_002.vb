''' <summary>
''' 詳細設定（商品追跡表）: 印刷するプリンタを選ぶ。OK で選んだプリンタを FRM_LG84_001 の前回プリンタとして
''' ini に残し、呼び出し側は表示し直す。
''' </summary>
Public Class FRM_LG84_002

    ''' <summary>
    ''' Builds the dialog and fills the printer list before it is shown. If InitPrinter fails or
    ''' anything throws, Finally shows the collected message and sets DialogResult to Abort, so code
    ''' that checks for Abort after construction can skip showing the dialog.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化処理を追加します。
        Dim strErrMsg As String = ""
        Try
            'Shortcut
            CtlDef.SetShortcuts(Me, Me.GcShortcut1, Nothing, True)

            ' InitPrinter returns 0 on success and keeps -255 when it catches an exception, having
            ' first written the error text into strErrMsg. Exit Sub still passes through Finally,
            ' which shows that text.
            If InitPrinter(strErrMsg) < 0 Then
                Exit Sub
            End If

            Me.ActiveControl = Me.cboPrinter

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod.ReflectedType.ToString & vbCrLf _
                        & st.GetMethod.Name
            ' Exit Sub inside Catch does not skip Finally; the message and the Abort result are
            ' both set there.
            Exit Sub
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    Private Sub FRM_LG84_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Escape and F5 are not handled here while the active control's drop-down is open or while
        ' the form is disabled.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub
        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                ' The click handlers are called directly with Nothing arguments, which they do not
                ' read, so F5 acts as OK and Escape as Cancel.
                btnCancel_Click(Nothing, Nothing)
            Case Keys.F5
                e.Handled = True
                btnOk_Click(Nothing, Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' The printer is stored under the main form's section: "FRM_LG84_002" becomes "FRM_LG84_001".
    ''' InitPrinter reads the same section and key, so the two must stay in step.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOk.Click
        ' A failure while saving leaves DialogResult unchanged and the dialog open, with the error
        ' shown from Finally. Only a successful ini write reaches the OK result and Close.
        Dim strErrMsg As String = ""
        Try
            'ini設定
            Call Com05_IniSet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", Me.cboPrinter.SelectedItem.Text)

            '終了処理
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod.ReflectedType.ToString & vbCrLf _
                        & st.GetMethod.Name
            Exit Sub
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Cancel writes nothing to the ini and sets no DialogResult, so the last saved printer stays
    ''' as it was.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        '終了処理
        Me.Close()
    End Sub

    ''' <summary>
    ''' The saved printer name from the ini goes through Com02_CheckWanPrinter, the combo is filled
    ''' from FK04_GetPrinter, and the checked name is selected; when that name comes back empty,
    ''' selection falls back as below. Returns 0 on success, or -255 with PO_ErrMsg filled when an
    ''' exception is caught.
    ''' </summary>
    Private Function InitPrinter(ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer = -255
        Dim strIniSet As String = ""

        Try
            'ページ設定
            Dim PrinterNmIni As String = ""
            Dim PrinterNm As String = ""
            ' Only a successful read (return 0) with a non-empty value is used, and it is trimmed;
            ' otherwise the name passed on stays empty.
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", strIniSet) = 0 And strIniSet <> "" Then
                PrinterNmIni = Trim(strIniSet)
            End If

            Dim strFindPrinterNm As String = PrinterNmIni
            Dim strSQLerr As String = ""
            Dim blnWanPrinter As Boolean = False
            Dim strSelPrinterNm As String = Com02_CheckWanPrinter(strFindPrinterNm, strSQLerr, blnWanPrinter)
            Dim objWinPrinter As String() = FK04_GetPrinter(PrinterNm)
            'Printer名選択処理
            For intCnt As Integer = 0 To objWinPrinter.Length - 1
                ' Each printer name is added as both the shown text and the item value.
                cboPrinter.AddList(objWinPrinter(intCnt), objWinPrinter(intCnt))
            Next

            If strSelPrinterNm <> "" Then
                FK04_GetComboSelectIndex(Me.cboPrinter, strSelPrinterNm, True, 0, 1)
            Else
                FK04_GetComboSelectIndex(Me.cboPrinter, PrinterNm, True, 0, 1)
                ' When nothing matched and the list has items, the first printer is selected; an
                ' empty list leaves SelectedIndex at -1.
                If Me.cboPrinter.SelectedIndex = -1 And Me.cboPrinter.Items.Count > 0 Then
                    Me.cboPrinter.SelectedIndex = 0
                End If
            End If

            ' Set only after every step succeeds, so any exception leaves the -255 failure value.
            intRtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod.ReflectedType.ToString & vbCrLf _
                        & st.GetMethod.Name
        End Try

        Return intRtn
    End Function

End Class
