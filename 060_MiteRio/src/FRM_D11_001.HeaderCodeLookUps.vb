' Handles the header input fields and in-grid editors of the FRM_D11_001 form: code lookups for
' the 部門, 納入先 and 摘要 fields, the 現金/掛 switch, the memo dialog and the tax-summary dialog. Each
' code field follows the same pattern. Space or F4 opens a search by calling an FK02_Search_*
' function, where zero means success, and the result is read from a shared gusrFK02_* variable.
' Validating re-checks only codes the user typed, because a lookup clears Modified. Any change
' that must be saved calls ChangeKosinBtnStateToCanUse, and errors are collected in msg and shown
' from Finally.
Imports System.ComponentModel
Imports GrapeCity.Win.Editors

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

#Region "定数(ローカル)"
#End Region
#Region "変数(ローカル)"
#End Region

    '部門コード入力欄での操作
    Private Sub txtTikuCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTikuCd.KeyDown
        ' Enter moves focus; the third argument is True for plain Enter and False when Shift is
        ' held.
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                Com09.SetFocusToNextControl(Me, sender, (e.Shift = False), DirectCast(sender, Control).TabStop, True)
            Case Keys.Space, Keys.F4
                ' On a read-only field e.Handled stays False, so Space and F4 reach the control as
                ' ordinary keys.
                If txtTikuCd.ReadOnly = True Then
                    Exit Sub
                End If
                e.Handled = True
                ' True marks the interactive lookup, while Validating passes False; a non-zero
                ' result leaves the field and the update button unchanged.
                If FK02_Search_Tiku(txtTikuCd.Text, True) <> 0 Then
                    Exit Sub
                End If
                ' The comparison runs before the text is overwritten, so a lookup that returns the
                ' code already typed (for example "01" picked while "01" is shown) does not enable
                ' the update button.
                If txtTikuCd.Text <> gusrFK02_Tiku.BNR_CD Then
                    ChangeKosinBtnStateToCanUse()
                End If
                ' m_Tiku keeps the chosen record after the shared gusrFK02_Tiku variable is reused
                ' by later searches.
                m_Tiku = gusrFK02_Tiku
                With m_Tiku
                    txtTikuCd.Text = .BNR_CD
                    ' Clearing Modified stops Validating from searching the same code again when
                    ' focus leaves.
                    txtTikuCd.Modified = False
                    lblTikuNm.Text = .BNR_NM
                End With
        End Select
    End Sub
    '部門コード入力時の整合チェック
    Private Sub txtTikuCd_Validating(sender As Object, e As CancelEventArgs) Handles txtTikuCd.Validating
        ' Runs only for text typed since the last lookup or validation.
        If txtTikuCd.Modified = True Then
            If txtTikuCd.Text <> "" Then
                If FK02_Search_Tiku(txtTikuCd.Text, False) = 0 Then
                    m_Tiku = gusrFK02_Tiku
                    With m_Tiku
                        txtTikuCd.Text = .BNR_CD
                        lblTikuNm.Text = .BNR_NM
                    End With
                Else
                    ' An unknown code is blanked along with its name, without a message and
                    ' without e.Cancel, so focus still leaves the field.
                    m_Tiku.Initialize()
                    txtTikuCd.Text = ""
                    lblTikuNm.Text = ""
                End If
            Else
                m_Tiku.Initialize()
                txtTikuCd.Text = ""
                lblTikuNm.Text = ""
            End If
            ' Reset so leaving the field again does not repeat the check.
            txtTikuCd.Modified = False
        End If
    End Sub
    '納入先／取引先入力欄での操作
    Private Sub txtNounyuCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtNounyuCd.KeyDown
        ' A fresh condition object is built on each key press, so no filter is carried over from
        ' an earlier lookup.
        Dim jKNSK_INIT As typNounyuKnskInitJoken = New typNounyuKnskInitJoken
        ' The text is captured before the search and handed over through gusrFK02_NounyuCdTop.
        Dim prevStr As String = txtNounyuCd.Text
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                Com09.SetFocusToNextControl(Me, sender, (e.Shift = False), DirectCast(sender, Control).TabStop, True)
            Case Keys.Space, Keys.F4
                If txtNounyuCd.ReadOnly Then
                    Exit Sub
                End If
                e.Handled = True
                jKNSK_INIT.Initialize()
                ' The setting gunyKNSK_INIT_URI_NOUNYU chooses the filter: TanJigyou uses the
                ' staff member's JIGYOU_CD, Toksk uses the 得意先 code on screen, and any other value
                ' keeps both filters as set by Initialize.
                Select Case gunyKNSK_INIT_URI_NOUNYU
                    Case genmKnskInitUriNounyu.TanJigyou
                        jKNSK_INIT.JigyouCd = m_Tanto.JIGYOU_CD
                    Case genmKnskInitUriNounyu.Toksk
                        jKNSK_INIT.TokskCd = txtTokskCd.Text
                End Select
                gusrFK02_NounyuCdTop = prevStr
                If FK02_Search_Nounyusaki(jKNSK_INIT.TokskCd, txtNounyuCd.Text, True, FK02Siyokbn.SiyoOn,
                                          jKNSK_INIT.JigyouCd) <> 0 Then
                    Exit Sub
                End If
                ' Unlike the 部門 lookup, the record is not kept in a member; the name, post code,
                ' address and phone fields are filled straight from gusrFK02_Nounyu.
                If txtNounyuCd.Text <> gusrFK02_Nounyu.NOUNYU_CD Then
                    ChangeKosinBtnStateToCanUse()
                End If
                With gusrFK02_Nounyu
                    txtNounyuCd.Text = .NOUNYU_CD
                    txtNounyuCd.Modified = False
                    txtNounyuNm1.Text = .NOUNYU_NM1
                    txtNounyuNm2.Text = .NOUNYU_NM2
                    txtPostNo.Text = .POST_NO
                    txtAdr1.Text = .ADR1
                    txtAdr2.Text = .ADR2
                    txtTelNo.Text = .TELNO
                End With
        End Select
    End Sub
    '納入先／取引先入力時の整合チェック
    Private Sub txtNounyuCd_Validating(sender As Object, e As CancelEventArgs) Handles txtNounyuCd.Validating
        If txtNounyuCd.Modified = True Then
            If txtNounyuCd.Text <> "" Then
                ' Validation passes empty 得意先 and 事業 codes, so a typed code is checked without the
                ' filter that the F4 lookup applies.
                If FK02_Search_Nounyusaki("", txtNounyuCd.Text, False, FK02Siyokbn.SiyoOn, "") = 0 Then
                    With gusrFK02_Nounyu
                        txtNounyuCd.Text = .NOUNYU_CD
                        txtNounyuNm1.Text = .NOUNYU_NM1
                        txtNounyuNm2.Text = .NOUNYU_NM2
                        txtPostNo.Text = .POST_NO
                        txtAdr1.Text = .ADR1
                        txtAdr2.Text = .ADR2
                        txtTelNo.Text = .TELNO
                    End With
                Else
                    ' An unknown code clears the code and all six detail fields.
                    txtNounyuCd.Text = ""
                    txtNounyuNm1.Text = ""
                    txtNounyuNm2.Text = ""
                    txtPostNo.Text = ""
                    txtAdr1.Text = ""
                    txtAdr2.Text = ""
                    txtTelNo.Text = ""
                End If
            Else
                ' A blank code asks before clearing the details; answering No keeps the name and
                ' address text beside an empty code.
                If MessageBox.Show("コード以外の納入先情報も表示クリアしますか？", C_GAMEN_NAME,
                                      MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    txtNounyuNm1.Text = ""
                    txtNounyuNm2.Text = ""
                    txtPostNo.Text = ""
                    txtAdr1.Text = ""
                    txtAdr2.Text = ""
                    txtTelNo.Text = ""
                End If
            End If
            txtNounyuCd.Modified = False
        End If
    End Sub
    '摘要コード入力欄での操作
    Private Sub txtTekiCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTekiCd.KeyDown
        ' Same key handling as the 部門 field; the 摘要 record is copied into the fields and not kept
        ' in a member.
        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                Com09.SetFocusToNextControl(Me, sender, (e.Shift = False), DirectCast(sender, Control).TabStop, True)
            Case Keys.Space, Keys.F4
                If txtTekiCd.ReadOnly = True Then
                    Exit Sub
                End If
                e.Handled = True
                If FK02_Search_Tekiyou(txtTekiCd.Text, True) <> 0 Then
                    Exit Sub
                End If
                If txtTekiCd.Text <> gusrFK02_Tekiyou.TEKI_CD Then
                    ChangeKosinBtnStateToCanUse()
                End If
                With gusrFK02_Tekiyou
                    txtTekiCd.Text = .TEKI_CD
                    txtTekiCd.Modified = False
                    txtTekiNm1.Text = .TEKI_NM1
                    txtTekiNm2.Text = .TEKI_NM2
                End With
        End Select
    End Sub
    '摘要コード入力時の整合チェック
    Private Sub txtTekiCd_Validating(sender As Object, e As CancelEventArgs) Handles txtTekiCd.Validating
        If txtTekiCd.Modified = True Then
            ' A blank 摘要 code leaves both name fields as they are, without asking.
            If txtTekiCd.Text <> "" Then
                If FK02_Search_Tekiyou(txtTekiCd.Text, False) = 0 Then
                    With gusrFK02_Tekiyou
                        txtTekiCd.Text = .TEKI_CD
                        txtTekiNm1.Text = .TEKI_NM1
                        txtTekiNm2.Text = .TEKI_NM2
                    End With
                Else
                    txtTekiCd.Text = ""
                    txtTekiNm1.Text = ""
                    txtTekiNm2.Text = ""
                End If
            End If
            txtTekiCd.Modified = False
        End If
    End Sub
    '現掛区分の現金／掛のクリック時の処理
    Private Sub radGenkakeFl_Click(sender As Object, e As EventArgs) Handles radGenkakeFl_Cash.Click, radGenkakeFl_Kake.Click
        ' bOk stays False until every step succeeds; Finally uses it to switch the screen into
        ' InitErr mode.
        Dim msg As String = ""
        Dim genkakeFl As genmGenKakeFl
        Dim bOk As Boolean = False

        Try
            ' The option is chosen by control name; any sender other than the cash button is
            ' treated as 掛.
            If DirectCast(sender, Control).Name = radGenkakeFl_Cash.Name Then
                genkakeFl = genmGenKakeFl.Cash
            Else
                genkakeFl = genmGenKakeFl.Kake
            End If

            ' Clicking the option already in effect changes nothing; bOk is set first so Finally
            ' does not treat the early exit as a failure.
            If m_Target.GENKAKE_FL = genkakeFl Then
                bOk = True
                Exit Sub
            End If

            '現掛区分の設定
            m_Target.GENKAKE_FL = genkakeFl

            '当画面全体の使用不可
            Me.Enabled = False

            '伝票区分のコンボリストの入れ替え
            ChangeVisible_cboDenkuList(m_Target.GENKAKE_FL)

            ' Each GENKAKE_FL value passes a different code to FK07_GetDenkuIdx to choose the
            ' default 伝区 index; 掛 falls into Case Else.
            Select Case m_Target.GENKAKE_FL
                Case genmGenKakeFl.Cash
                    m_nInitDenkuIdx = FK07_GetDenkuIdx(m_DenkuUri, "520")
                Case genmGenKakeFl.Mae
                    m_nInitDenkuIdx = FK07_GetDenkuIdx(m_DenkuUri, "530")
                Case Else
                    m_nInitDenkuIdx = FK07_GetDenkuIdx(m_DenkuUri, "510")
            End Select
            ' On a non-zero result GENKAKE_FL has already been changed, bOk stays False, and
            ' Finally disables further work and asks the user to reopen the screen.
            If SpdReplaceDenku_ForGenkakeFlChanging(msg) <> 0 Then
                'エラーメッセージの出力と初期起動もどき
                Exit Sub
            End If

            'データ行の伝区が変更されたことに対する保護／スタックとカーソル戻し
            ShowEditor(m_curRow, m_curCol, False, False)

            ChangeKosinBtnStateToCanUse()
            bOk = True

        Catch ex As Exception
            ' Frame 0 is this handler, so the message shows the class and method name where the
            ' exception was caught.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf &
                                st.GetMethod.Name
        Finally
            ' When m_IsSkip_GenkakeFl is set, both option buttons are taken out of the tab order
            ' every time the handler ends, whether it failed or not.
            If m_IsSkip_GenkakeFl Then
                radGenkakeFl_Kake.TabStop = False
                radGenkakeFl_Cash.TabStop = False
            End If

            '当画面全体の使用不可の解除
            Me.Enabled = True

            ' Order matters: the mode switches to InitErr first, then any error text is shown,
            ' then the restart instruction.
            If bOk = False Then
                SubChangeMode(MyMode.InitErr)
            End If

            If msg <> "" Then
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If bOk = False Then
                MessageBox.Show("この画面での処理を継続できない状態となりましたので、一旦終了ボタンを押して、" & vbCrLf &
                                "メニューから再度この画面を呼び出して下さい。", C_GAMEN_NAME, MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    'メモ入力ボタンのクリック時の処理
    Private Sub btnMemo_Click(sender As Object, e As EventArgs) Handles btnMemo.Click
        Dim msg As String = ""
        Dim frmInput As FRM_D11_002 = Nothing

        Try
            ' The memo goes to FRM_D11_002 and comes back through the global g_sMemo, which is
            ' read only after OK.
            g_sMemo = m_Target.MEMO
            frmInput = New FRM_D11_002
            Call frmInput.ShowDialog(Me)

            If frmInput.DialogResult = DialogResult.OK Then
                ' Cancel, or OK with unchanged text, leaves the button, the label and the update
                ' state untouched.
                If g_sMemo <> m_Target.MEMO Then
                    'メモ情報が変更された場合の手続き
                    'メモ情報の格納
                    m_Target.MEMO = g_sMemo

                    ' Trim makes a memo of only spaces or line breaks count as 無.
                    If m_Target.MEMO.Trim = "" Then
                        btnMemo.Text = "メモ 無"
                        btnMemo.BackColor = btnColorMemoOff
                    Else
                        btnMemo.Text = "メモ 有"
                        btnMemo.BackColor = btnColorMemoOn
                    End If

                    '明細／メモのメモを表示する行の表示
                    lblMemo.Text = m_Target.MEMO.Trim.Replace(vbCr, " ").Replace(vbLf, " ")

                    '更新ボタンへの変更
                    ChangeKosinBtnStateToCanUse()
                End If
            End If

            ' Setting frmInput to Nothing after disposing keeps Finally from disposing it a second
            ' time; Finally disposes it only when an exception skipped this line.
            frmInput.Dispose()
            frmInput = Nothing
            Com09.SetFocusToNextControl(Me, btnMemo, True, btnMemo.TabStop, True)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf &
                                st.GetMethod.Name
        Finally
            If Not frmInput Is Nothing Then
                Try
                    frmInput.Dispose()
                    frmInput = Nothing
                Catch ex As Exception

                End Try
            End If
            If msg <> "" Then
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    '外税サマリ入力ボタンの押下処理
    Private Sub txtZeiSum_KeyDown(sender As Object, e As KeyEventArgs) Handles txtZeiSum.KeyDown
        Dim msg As String = ""

        Try
            Select Case e.KeyCode
                Case Keys.Enter
                    e.Handled = True
                    Com09.SetFocusToNextControl(Me, sender, (e.Shift = False), DirectCast(sender, Control).TabStop, True)
                Case Keys.Space, Keys.F4
                    ' A hidden side button means the dialog is not offered for this slip, and the
                    ' key is left unhandled.
                    If txtZeiSum.SideButtons(0).Visible = ButtonVisibility.NotShown Then
                        Exit Sub
                    End If
                    e.Handled = True
                    'インスタンス化のタイミングにもご注意を
                    Dim dlgResult As DialogResult
                    ' The dialog receives TAX_PROC_FL and is disposed before its results are used;
                    ' the totals are read from the global g_TotalByZeirit, not from the form.
                    Using frmInput As New FRM_D11_006(m_Target.TAX_PROC_FL)
                        dlgResult = frmInput.ShowDialog(Me)
                    End Using
                    If dlgResult <> DialogResult.OK Then
                        Exit Sub
                    End If

                    ' The field becomes the sum of IKKATUZEI over every row, for example 80 and
                    ' 100 give 180; an empty list gives 0.
                    txtZeiSum.Value = 0
                    Dim i As Integer
                    For i = 0 To g_TotalByZeirit.Count - 1
                        txtZeiSum.Value += g_TotalByZeirit(i).IKKATUZEI
                    Next

                    ' Setting Modified makes the direct call below run instead of exiting early; e
                    ' is Nothing, so the overflow branch skips e.Cancel.
                    txtZeiSum.Modified = True

                    txtZeiSum_Validating(Nothing, Nothing)

                    ChangeKosinBtnStateToCanUse()
            End Select

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf &
                                st.GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    '外税計(SpdMeisaiのMIJIKA)が変化した時や外税額試算サマリーが変化した時の確定時の整合チェック
    Private Sub txtZeiSum_Validating(sender As Object, e As CancelEventArgs) Handles txtZeiSum.Validating
        Dim msg As String = ""

        Try
            If txtZeiSum.Modified = False Then Exit Sub

            ' Only DenSoto and DenMeisaiSoto add the tax to the total, for example KIN 1000 plus
            ' 80 shows 1080; other flags leave lblGokeiKin as it is.
            Select Case m_Target.TAX_PROC_FL
                Case genmTaxProcFl.DenSoto, genmTaxProcFl.DenMeisaiSoto
                    SetNumericLabelText(lblGokeiKin, m_BdTotal.KIN + txtZeiSum.Value.Value)
            End Select
            txtZeiSum.Modified = False
        Catch ex As OverflowException
            ' When the addition overflows, the tax is reset to 0 and the total is shown as KIN
            ' alone; e.Cancel keeps focus in the field when the control raised the event.
            msg = "入力した外税計が大きすぎます。"
            txtZeiSum.Value = 0
            SetNumericLabelText(lblGokeiKin, m_BdTotal.KIN + txtZeiSum.Value.Value)
            If Not e Is Nothing Then
                e.Cancel = True
            End If
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            msg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf &
                  st.GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    'マスタの登録起動(第一引数だから、ShowEditor内での処理で見つけ出す)
    Private Sub txtEditorStr_Cd_DoubleClick(sender As Object, e As EventArgs) Handles txtEditorStr_Cd.DoubleClick
        ' The editor's Tag holds a column index set elsewhere; only the value 4 continues.
        Dim index As Integer = DirectCast(txtEditorStr_Cd, Control).Tag
        If index <> 4 Then Exit Sub
        ' Without the permission given by m_nKyokaKbn_HinMst, the double-click does nothing.
        If FK01_Kengen_CanUse(m_nKyokaKbn_HinMst) = False Then
            Exit Sub
        End If
        ' The trimmed code in the editor is passed to the master-registration program.
        KickMstExe_NoWait("商品登録", C_HINMST_PGID, C_HINMST_EXENAME, txtEditorStr_Cd.Text.Trim)
    End Sub
    '5.入力項目欄のドロップダウン起動
    Private Sub txtEditor_DropDownOpen(sender As Object, e As DropDownOpeningEventArgs) Handles _
    txtEditorStr_Cd.DropDownOpening, txtEditorNum.DropDownOpening, txtEditorStr_Nm.DropDownOpening
        '商品マスタ参照を起動する
        e.Cancel = True
        ' The editor's own dropdown is cancelled, and an F4 key event is routed to the matching
        ' KeyDown handler, so the dropdown button and F4 run the same lookup.
        Dim MyF4 As New KeyEventArgs(Keys.F4)
        Select Case DirectCast(sender, Control).Name
            Case txtEditorStr_Cd.Name
                txtEditorStr_Cd_KeyDown(sender, MyF4)
            Case txtEditorStr_Nm.Name
                txtEditorStr_Nm_KeyDown(sender, MyF4)
            Case txtEditorNum.Name
                txtEditorNum_KeyDown(sender, MyF4)
        End Select
    End Sub
    '5.入力項目欄のGotFocus
    Private Sub txtEditor_GotFocus(sender As Object, e As EventArgs) Handles txtEditorStr_Cd.GotFocus, cboEditor_Tani.GotFocus _
    , cboEditor_Hinsyu.GotFocus, cboEditor_Denku.GotFocus, txtEditorYmd.GotFocus _
    , txtEditorNum.GotFocus, txtEditorStr_Nm.GotFocus, cboEditor_Syukka.GotFocus _
    , cboEditor_Kazei.GotFocus
        ' The explanation text is refreshed for the current cell each time any editor gains focus.
        Call ShowSetumei("", m_curRow, m_curCol)

        ' TypeName compares the runtime class name; only the date editor with a value gets two
        ' characters selected from index 4, so typing replaces just those.
        If TypeName(sender) = "Ctl_GcColorDate" Then
            Dim ymdEditor As Ctl_GcColorDate
            ymdEditor = DirectCast(sender, Ctl_GcColorDate)
            If Not IsNothing(ymdEditor.Value) Then
                ymdEditor.SelectionStart = 4
                ymdEditor.SelectionLength = 2
            End If
            ymdEditor = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Serves the combo and date editors; the code, name and number editors have their own KeyDown
    ''' handlers.
    ''' </summary>
    Private Sub txtEditor_KeyDown(sender As Object, e As KeyEventArgs) Handles cboEditor_Tani.KeyDown,
        cboEditor_Hinsyu.KeyDown, cboEditor_Denku.KeyDown, txtEditorYmd.KeyDown,
        cboEditor_Syukka.KeyDown, cboEditor_Kazei.KeyDown

        ' While a dropdown list is open, keys are left to the list, and keys already handled are
        ' skipped; the rest go to FncItiranKeyDown.
        If GetCustomControlIsDroppedDown(sender) = True Then
            Exit Sub
        End If
        If e.Handled <> False Then
            Exit Sub
        End If
        FncItiranKeyDown(sender, e)
    End Sub
End Class
