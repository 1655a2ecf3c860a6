''' <summary>
''' Dialog that edits a closing setup: monthly closing with a closing day and settlement code, or
''' per-transaction payment with its own settlement code. The caller fills the public fields before
''' showing the form, and the Load handler copies them into the controls. The shared radio handler
''' then switches which controls can be edited. OK validates the entry, writes the controls back
''' into the same fields, sets DialogResult to OK and closes, so the caller should read the fields
''' only after an OK result. Escape closes without that result, and Enter in an empty code box opens
''' its lookup.
''' </summary>
Public Class FRM_M42_003
    '締切情報
    Public m_SIME_TYPE As FKDef.genmSimeType
    '都度支払
    Public m_KAISYU_CD_TUDO As String
    Public m_KAISYU_NM_TUDO As String
    '締日
    Public m_SIME_YMD1 As Integer
    '決済方法
    Public m_KAISYU_CD1 As String
    Public m_KAISYU_NM1 As String
    Public m_KAISYU_CD3 As String
    Public m_KAISYU_NM3 As String

    '******************************************************************
    '* [機能]  フォームロード
    '* [引数]  sender,e
    '* [戻値]  なし
    '* [備考]
    '******************************************************************
    Private Sub FRM_M42_003_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'ショートカットキー定義
        CtlDef.SetShortcuts(Me, GcShortcut1, {"txtKaisyuCd1", "txtChuketKaisyuCd", "txtHonketKaisyuCd", "txtKaisyuCdTudo"}, True)

        '締切情報
        If m_SIME_TYPE = FKDef.genmSimeType.Tuki Then
            ' Checking a radio can run radSimeTuki_CheckedChanged, which clears the code boxes and
            ' rebuilds the day list, so the saved values are assigned only after the radio is set.
            radSimeTuki.Checked = True
        Else
            radSimeTudo.Checked = True
            txtKaisyuCdTudo.Text = m_KAISYU_CD_TUDO
            txtKaisyuCdTudo.m_Rm = m_KAISYU_NM_TUDO
        End If
        '締日
        cboSimeYmd1.Text = m_SIME_YMD1
        '決済方法
        txtKaisyuCd1.Text = m_KAISYU_CD1
        txtKaisyuCd1.m_Rm = m_KAISYU_NM1

        If radSimeTuki.Checked Then
            Me.ActiveControl = radSimeTuki
        Else
            Me.ActiveControl = radSimeTudo
        End If
    End Sub

    '******************************************************************
    '* [機能]  全体KeyDownイベント
    '* [引数]  sender,e
    '* [戻値]  なし
    '* [備考]
    '******************************************************************
    Private Sub FRM_M42_003_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' Escape closes without setting DialogResult, so the caller's fields keep their old
        ' values; F5 runs the same path as clicking OK.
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

    '******************************************************************
    '* [機能]  締切ラジオボタン変更イベント
    '* [引数]  sender,e
    '* [戻値]  なし
    '* [備考]
    '******************************************************************
    Private Sub radSimeTuki_CheckedChanged(sender As Object, e As EventArgs) Handles radSimeTuki.CheckedChanged, radSimeTudo.CheckedChanged
        ' Both radios share this handler and it fires for the one being unchecked too, so only the
        ' newly checked radio does the work, once per switch.
        If CType(sender, RadioButton).Checked Then
            If (radSimeTuki.Checked) Then
                With txtKaisyuCdTudo
                    .ReadOnly = True
                    .Text = ""
                    .m_Rm = ""
                    .TabStop = False
                End With
                With cboSimeYmd1
                    .Items.Clear()
                    ' The list holds the texts "1" to "27" followed by "99", 28 items, so
                    ' SelectedIndex 27 picks "99" as the default.
                    For idx As Integer = 1 To 27
                        .Items.Add(CStr(idx))
                    Next
                    .Items.Add("99")
                    .ReadOnly = False
                    .TabStop = True
                    .SelectedIndex = .Items.Count - 1
                End With
                '決済方法
                With txtKaisyuCd1
                    .ReadOnly = False
                    .TabStop = True
                    .Text = ""
                    .m_Rm = ""
                End With
            Else
                With txtKaisyuCdTudo
                    .ReadOnly = False
                    .TabStop = True
                End With
                With cboSimeYmd1
                    .Items.Clear()
                    ' In per-transaction mode the only day is "0", and OK later converts it to the
                    ' integer 0.
                    .Items.Add("0")
                    .ReadOnly = True
                    .TabStop = False
                    .SelectedIndex = 0
                End With
                '決済方法
                With txtKaisyuCd1
                    .ReadOnly = True
                    .TabStop = False
                    .Text = ""
                    .m_Rm = ""
                End With
            End If
        End If
    End Sub

    '******************************************************************
    '* [機能]  OKボタンクリックイベント
    '* [引数]  sender,e
    '* [戻値]  なし
    '* [備考]
    '******************************************************************
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim msg As String = ""

        Try
            '***********************************
            '締切形式
            '月締め
            If radSimeTuki.Checked = True Then
                ' Exit Try skips writing any field and goes straight to Finally, where the
                ' non-empty msg shows a warning and the dialog stays open.
                If (radSimeTuki.Checked = True And txtKaisyuCd1.Text = "") Then
                    msg = "決済方法方法を指定してください"
                    Me.ActiveControl = txtKaisyuCd1
                    Exit Try
                End If
                '都度支払い
            Else
                If txtKaisyuCdTudo.Text = "" Then
                    msg = "決済方法を指定してください"
                    Me.ActiveControl = txtKaisyuCdTudo
                    Exit Try
                End If
            End If
            '***********************************
            '画面⇒パラメーター

            '締切形式
            '月締め
            If radSimeTuki.Checked = True Then
                m_SIME_TYPE = FKDef.genmSimeType.Tuki
                '都度支払い
            Else
                m_SIME_TYPE = FKDef.genmSimeType.Tudo
            End If

            '都度支払
            m_KAISYU_CD_TUDO = txtKaisyuCdTudo.Text
            m_KAISYU_NM_TUDO = txtKaisyuCdTudo.m_Rm
            '締日
            m_SIME_YMD1 = CType(cboSimeYmd1.Text, Integer)
            '決済方法
            m_KAISYU_CD1 = txtKaisyuCd1.Text
            m_KAISYU_NM1 = txtKaisyuCd1.m_Rm

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method, so the message names btnOk_Click and
            ' its class after the error text.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            ' Finally is the single exit point: any message keeps the form open, and an empty msg
            ' means validation and copying succeeded.
            If msg <> "" Then
                MessageBox.Show(msg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                DialogResult = DialogResult.OK
                Me.Close()
            End If
        End Try
    End Sub

    '******************************************************************
    '* [機能]  コードテキストでのエンターキー処理
    '* [引数]  sender,e
    '* [戻値]  なし
    '* [備考]
    '******************************************************************
    Private Sub txtKaisyuCd1_KeyDown(sender As Object, e As KeyEventArgs) Handles txtKaisyuCd1.KeyDown, txtKaisyuCdTudo.KeyDown
        Dim kensakuChk As Boolean = False

        If e.KeyCode = Keys.Enter Then
            Select Case True
                ' An empty per-transaction code box always opens the lookup on Enter. The monthly
                ' code box does so only while the day list is editable, that is, in monthly mode.
                Case (CType(sender, Control).Text = "" And CType(sender, Control) Is txtKaisyuCdTudo)
                    kensakuChk = True
                Case (CType(sender, Control) Is txtKaisyuCd1 _
                    AndAlso CType(sender, Control).Text = "" _
                    And cboSimeYmd1.ReadOnly = False)
                    kensakuChk = True
            End Select
            If kensakuChk Then
                ' Passing a synthetic F4 key lets the code box open its lookup as though F4 had
                ' been pressed.
                CType(sender, Ctl_GcCdBox).ShowSansyo(New KeyEventArgs(Keys.F4))
            Else
                ' Otherwise Enter behaves like Tab, moving forward through tab stops, including
                ' nested controls, and wrapping at the end.
                Me.SelectNextControl(CType(sender, Control), True, True, True, True)
            End If
        End If
    End Sub

End Class
