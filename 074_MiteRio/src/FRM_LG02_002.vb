''' <summary>
''' Shows a dialog where the user picks two printers and sets two check boxes. The constructor
''' copies the check states from the shared condition record MDL_LG02_Main.m_Joken, fills both
''' printer combos and preselects each one from the last-used name saved in the INI file. OK or F5
''' requires both printers to be chosen. It then writes the check states back to that record through
''' SetJoken, saves both printer names to the INI file and closes with DialogResult.OK. Cancel or
''' Escape closes without saving anything, and an error during construction shows a message and sets
''' DialogResult.Abort.
''' </summary>
Public Class FRM_LG02_002

    Private Const C_HEIGHT_KYOYU_BOX As Integer = 20

    Private m_printerCombo() As Ctl_GcColorCombo '印刷設定コンボボックスコントロールの配列


    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Dim strMsg As String = ""
        Dim iniValue As String = ""

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Try

            ' ショートカットキー設定
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            '初期化
            If InitControl(strMsg) < 0 Then
                Exit Try
            End If

            ' The array order fixes index 0 as the Haiso combo and index 1 as the Syaryo combo.
            ' The loops below and the INI keys ZenkaiPrinterName0 and ZenkaiPrinterName1 depend on
            ' that order.
            Me.m_printerCombo = New Ctl_GcColorCombo() {cboPrinter_Haiso, cboPrinter_Syaryo}

            For Idx As Integer = 0 To 1 'プリンタコンボボックス分繰り返し

                Dim defaultPrinterName As String = ""
                Dim zenkaiPrinterName As String = ""
                Dim cbo As Ctl_GcColorCombo = Me.m_printerCombo(Idx)

                ' The INI section is the form name with "002" replaced by "001", e.g. FRM_LG02_002
                ' becomes FRM_LG02_001. A saved name is used only when the read returns 0 and the
                ' value is non-empty.
                If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName" & Idx, iniValue) = 0 And iniValue <> "" Then
                    zenkaiPrinterName = Trim(iniValue)
                End If

                Dim printerName As String
                Dim arrPrinter() As String
                Dim defaultWanPrinterName As String = ""
                Dim blManagedWanPrinter As Boolean = False

                printerName = Com02.Com02_CheckWanPrinter(zenkaiPrinterName, defaultWanPrinterName, blManagedWanPrinter)
                arrPrinter = FK04.FK04_GetPrinter(defaultPrinterName)

                For i As Integer = 0 To arrPrinter.Length - 1
                    cbo.AddList(arrPrinter(i), arrPrinter(i))
                Next i

                ' The selection prefers the name returned from the saved printer check. It
                ' otherwise falls back to defaultPrinterName, and then to the first list entry if
                ' neither matched.
                If printerName <> "" Then
                    FK04.FK04_GetComboSelectIndex(CObj(cbo), printerName, True, 0, 1)
                Else
                    FK04.FK04_GetComboSelectIndex(CObj(cbo), defaultPrinterName, True, 0, 1)
                    If cbo.SelectedIndex = -1 And cbo.Items.Count > 0 Then
                        cbo.SelectedIndex = 0
                    End If
                End If

            Next Idx

            Me.ActiveControl = Me.m_printerCombo(0)

        Catch ex As Exception

            Dim mth As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            Dim mfrm As System.Diagnostics.StackFrame = mth.GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + mfrm.GetMethod.ReflectedType.ToString + vbCrLf + mfrm.GetMethod.Name

        Finally

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "入出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If

        End Try

    End Sub

    Private Sub FRM_LG02_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        ' While a custom control's drop-down is open, Escape and F5 are left to that control
        ' instead of closing or confirming the dialog.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub

        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode

            Case Keys.Escape

                e.Handled = True
                ' The handlers are called directly with Nothing arguments, so they must not rely
                ' on sender or e.
                btnCancel_Click(Nothing, Nothing)

            Case Keys.F5

                e.Handled = True
                btnOk_Click(Nothing, Nothing)

        End Select

    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click

        Dim strMsg As String = ""

        Try
            If Trim(cboPrinter_Haiso.Text) = "" Then
                'プリンタを選択してください
                Me.ActiveControl = cboPrinter_Haiso
                MessageBox.Show("プリンタを選択してください", "入出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Exit Try leaves strMsg empty, so the Finally block does not show a second
                ' message.
                Exit Try
            End If

            If Trim(cboPrinter_Syaryo.Text) = "" Then
                'プリンタを選択してください
                Me.ActiveControl = cboPrinter_Syaryo
                MessageBox.Show("プリンタを選択してください", "入出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Try
            End If

            '条件セット
            If SetJoken(strMsg) < 0 Then
                Exit Try
            End If

            ' The printer names are saved only after validation and SetJoken have succeeded. This
            ' means a rejected OK keeps the previously stored names.
            For Idx As Integer = 0 To 1 'プリンタコンボボックス分繰り返し

                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName" & Idx, Me.m_printerCombo(Idx).SelectedItem.Text)

            Next Idx

            Me.DialogResult = DialogResult.OK
            Me.Close()

        Catch ex As Exception

            Dim mth As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            Dim mfrm As System.Diagnostics.StackFrame = mth.GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + mfrm.GetMethod.ReflectedType.ToString + vbCrLf + mfrm.GetMethod.Name


        Finally

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "入出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        Me.Close()

    End Sub

    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer

        ' The function starts as -255 and becomes 0 only after every assignment succeeds, so
        ' callers treat any negative result as failure, with the text in PO_ErrMsg.
        InitControl = -255

        Try

            '//検索条件を設定

            With MDL_LG02_Main.m_Joken

                Me.chkHaiso.Checked = .chkHaiso
                Me.chkSyaryo.Checked = .chkSyaryo

            End With

            InitControl = 0

        Catch ex As Exception

            Dim mth As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            Dim mfrm As System.Diagnostics.StackFrame = mth.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + mfrm.GetMethod.ReflectedType.ToString + vbCrLf + mfrm.GetMethod.Name

        End Try

    End Function

    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer

        ' Uses the same -255/0 result convention as InitControl. Here the check box states are
        ' copied back into the shared record that InitControl read from.
        SetJoken = -255


        Try


            '********************************************************************************
            '　検索条件を設定
            '********************************************************************************
            With MDL_LG02_Main.m_Joken

                .chkHaiso = Me.chkHaiso.Checked
                .chkSyaryo = Me.chkSyaryo.Checked

            End With

            SetJoken = 0

        Catch ex As Exception

            Dim mth As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            Dim mfrm As System.Diagnostics.StackFrame = mth.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + mfrm.GetMethod.ReflectedType.ToString + vbCrLf + mfrm.GetMethod.Name

        End Try

    End Function

End Class
