Option Explicit On

''' <summary>
''' 締切情報（一覧の締切列から開く）: 月締／都度請求、都度の回収方法、締日と月締の回収方法、中間決算・
''' 本決算の月日と回収方法。呼び出し側が m_ の値を入れて開き、OK で閉じたときに m_ の値を読み戻す。
''' </summary>
Public Class FRM_M32_003
    '締切情報
    Public m_SIME_TYPE As FKDef.genmSimeType
    '都度請求
    Public m_KAISYU_CD_TUDO As String = ""
    ''' <summary>
    ''' Each name goes with the code above it and is put straight into the code box's m_Rm without a
    ''' lookup.
    ''' </summary>
    Public m_KAISYU_NM_TUDO As String = ""
    '締日
    Public m_SIME_YMD1 As Integer
    '回収方法
    Public m_KAISYU_CD1 As String = ""
    Public m_KAISYU_NM1 As String = ""
    '中間決算（月日 MMDD）
    Public m_CHUKET_MD As String = ""
    Public m_CHUKET_KAISYU_CD As String = ""
    Public m_CHUKET_KAISYU_NM As String = ""
    '本決算（月日 MMDD）
    Public m_HONKET_MD As String = ""
    Public m_HONKET_KAISYU_CD As String = ""
    Public m_HONKET_KAISYU_NM As String = ""

    Private Sub FRM_M32_003_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'ショートカットキー定義
        CtlDef.SetShortcuts(Me, GcShortcut1, {"txtKaisyuCd1", "txtChuketKaisyuCd", "txtHonketKaisyuCd", "txtKaisyuCdTudo"}, True)

        '締切情報
        If m_SIME_TYPE = FKDef.genmSimeType.Tuki Then
            ' Checking a radio refills the closing-day list and clears the codes, so the saved
            ' values are loaded after it.
            radSimeTuki.Checked = True
        Else
            ' Any value other than Tuki opens the form as 都度請求.
            radSimeTudo.Checked = True
        End If
        txtKaisyuCdTudo.Text = m_KAISYU_CD_TUDO
        ' The name comes from the caller as given and is not looked up again.
        txtKaisyuCdTudo.m_Rm = m_KAISYU_NM_TUDO
        '締日
        cboSimeYmd1.Text = CStr(m_SIME_YMD1)
        '回収方法
        txtKaisyuCd1.Text = m_KAISYU_CD1
        txtKaisyuCd1.m_Rm = m_KAISYU_NM1
        '中間決算・本決算（月日は２桁ずつ）
        FK04.FK04_GetComboSelectIndex(cboChuketM, Strings.Left(m_CHUKET_MD, 2), True, 0, 1)
        FK04.FK04_GetComboSelectIndex(cboChuketD, Strings.Right(m_CHUKET_MD, 2), True, 0, 1)
        txtChuketKaisyuCd.Text = m_CHUKET_KAISYU_CD
        txtChuketKaisyuCd.m_Rm = m_CHUKET_KAISYU_NM
        FK04.FK04_GetComboSelectIndex(cboHonketM, Strings.Left(m_HONKET_MD, 2), True, 0, 1)
        FK04.FK04_GetComboSelectIndex(cboHonketD, Strings.Right(m_HONKET_MD, 2), True, 0, 1)
        txtHonketKaisyuCd.Text = m_HONKET_KAISYU_CD
        txtHonketKaisyuCd.m_Rm = m_HONKET_KAISYU_NM

        ' Focus starts on whichever radio the saved type checked.
        If radSimeTuki.Checked Then
            Me.ActiveControl = radSimeTuki
        Else
            Me.ActiveControl = radSimeTudo
        End If
    End Sub

    ''' <summary>
    ''' Esc closes without setting DialogResult, so the caller does not get OK. F5 runs the same
    ''' checks as the OK button.
    ''' </summary>
    Private Sub FRM_M32_003_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                e.Handled = True
                'キャンセルボタン
                Me.Close()
            Case Keys.F5
                e.Handled = True
                'OKボタン
                btnOk_Click(Nothing, Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' Both radios share this handler. The radio being unchecked exits at once, so the list is
    ''' rebuilt once per switch.
    ''' </summary>
    Private Sub radSimeTuki_CheckedChanged(sender As Object, e As EventArgs) Handles radSimeTuki.CheckedChanged, radSimeTudo.CheckedChanged
        If Not CType(sender, RadioButton).Checked Then Exit Sub
        With cboSimeYmd1
            .Items.Clear()
            If radSimeTuki.Checked Then
                ' Closing days 1 to 27 plus "99": index 27 preselects "99".
                For idx As Integer = 1 To 27
                    .Items.Add(CStr(idx))
                Next
                .Items.Add("99")
                .ReadOnly = False
                .TabStop = True
                .SelectedIndex = .Items.Count - 1
            Else
                ' 都度請求 has the closing day 0 only.
                .Items.Add("0")
                ' 都度請求 has the single closing day 0, so the list is locked and skipped by Tab.
                .ReadOnly = True
                .TabStop = False
                .SelectedIndex = 0
            End If
        End With
        ' The 月締 collection code can be edited only under 月締, and it is cleared on every switch so
        ' a code from the other mode is not kept.
        With txtKaisyuCd1
            .ReadOnly = Not radSimeTuki.Checked
            .TabStop = radSimeTuki.Checked
            .Text = ""
            .m_Rm = ""
        End With
    End Sub

    ''' <summary>
    ''' The checks run in order, and the first one that fails sets msg, moves focus to that field
    ''' and skips the rest. The m_ fields are written only after every check passes. Finally either
    ''' shows msg or closes with OK.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim msg As String = ""

        Try
            If radSimeTuki.Checked Then
                If txtKaisyuCd1.Text = "" Then
                    msg = "月締めの回収方法を指定してください"
                    Me.ActiveControl = txtKaisyuCd1
                    Exit Try
                End If
            Else
                If txtKaisyuCdTudo.Text = "" Then
                    msg = "都度請求の回収方法を指定してください"
                    Me.ActiveControl = txtKaisyuCdTudo
                    Exit Try
                End If
            End If
            '中間・本決算は月を入れたら日も入れる
            If cboChuketM.SelectedIndex > 0 AndAlso cboChuketD.SelectedIndex <= 0 Then
                msg = "中間決算日を指定してください"
                Me.ActiveControl = cboChuketD
                Exit Try
            End If
            If cboHonketM.SelectedIndex > 0 AndAlso cboHonketD.SelectedIndex <= 0 Then
                msg = "本決算日を指定してください"
                Me.ActiveControl = cboHonketD
                Exit Try
            End If
            ' The months are compared by list index, and this applies only when a 中間 month is set.
            If cboChuketM.SelectedIndex > 0 AndAlso cboChuketM.SelectedIndex = cboHonketM.SelectedIndex Then
                msg = "中間決算と本決算の月が同じです。別の月を指定してください"
                Me.ActiveControl = cboChuketM
                Exit Try
            End If
            If cboChuketM.SelectedIndex > 0 AndAlso txtChuketKaisyuCd.Text = "" Then
                msg = "中間決算の回収方法を指定してください"
                Me.ActiveControl = txtChuketKaisyuCd
                Exit Try
            End If
            If cboHonketM.SelectedIndex > 0 AndAlso txtHonketKaisyuCd.Text = "" Then
                msg = "本決算の回収方法を指定してください"
                Me.ActiveControl = txtHonketKaisyuCd
                Exit Try
            End If

            '画面⇒パラメーター
            If radSimeTuki.Checked Then
                m_SIME_TYPE = FKDef.genmSimeType.Tuki
            Else
                m_SIME_TYPE = FKDef.genmSimeType.Tudo
            End If
            m_KAISYU_CD_TUDO = txtKaisyuCdTudo.Text
            m_KAISYU_NM_TUDO = txtKaisyuCdTudo.m_Rm
            ' The combo text becomes the closing day: "99" gives 99, and 都度請求 gives 0.
            m_SIME_YMD1 = CInt(cboSimeYmd1.Text)
            m_KAISYU_CD1 = txtKaisyuCd1.Text
            m_KAISYU_NM1 = txtKaisyuCd1.m_Rm
            ' With no month, the day is dropped as well.
            If cboChuketM.SelectedIndex > 0 Then
                ' Month "03" and day "31" join as "0331", the same MMDD form that Load splits.
                m_CHUKET_MD = cboChuketM.Text & cboChuketD.Text
            Else
                m_CHUKET_MD = ""
            End If
            ' The collection code is copied whether or not a month is set.
            m_CHUKET_KAISYU_CD = txtChuketKaisyuCd.Text
            m_CHUKET_KAISYU_NM = txtChuketKaisyuCd.m_Rm
            If cboHonketM.SelectedIndex > 0 Then
                m_HONKET_MD = cboHonketM.Text & cboHonketD.Text
            Else
                m_HONKET_MD = ""
            End If
            m_HONKET_KAISYU_CD = txtHonketKaisyuCd.Text
            m_HONKET_KAISYU_NM = txtHonketKaisyuCd.m_Rm

        Catch ex As Exception
            ' Frame 0 is btnOk_Click, so the message names this class and method.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, MDL_M32_Main.C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                ' OK is set only when msg is empty, meaning every check passed and nothing threw.
                DialogResult = DialogResult.OK
                Me.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Closes without setting DialogResult, so the caller does not read back the m_ values.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>Enter on an empty code box opens its lookup (as F4); otherwise the focus moves on.</summary>
    Private Sub txtKaisyuCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtKaisyuCd1.KeyDown, txtKaisyuCdTudo.KeyDown, txtChuketKaisyuCd.KeyDown, txtHonketKaisyuCd.KeyDown
        ' Only Enter is handled here; every other key passes through.
        If e.KeyCode <> Keys.Enter Then Exit Sub
        Dim box As Ctl_GcCdBox = CType(sender, Ctl_GcCdBox)
        ' A read-only box never opens the lookup, for example the 月締 code under 都度請求; focus moves
        ' on instead.
        If box.Text = "" AndAlso Not box.ReadOnly Then
            box.ShowSansyo(New KeyEventArgs(Keys.F4))
        Else
            ' Moves forward to the next tab stop, including nested controls, and wraps past the
            ' last one.
            Me.SelectNextControl(box, True, True, True, True)
        End If
    End Sub

End Class
