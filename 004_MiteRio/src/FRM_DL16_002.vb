Option Explicit On

''' <summary>
''' 得意先ご案内 詳細設定: the search conditions beyond the main screen (売上No, 受注No, 担当者,
''' 摘要, 得意先伝票No, 商品, 品名, 件名, 備考, 入力者), the shared setting 数量端数の印字 and the
''' printer. OK (F5) checks the ranges, puts the conditions into m_Joken, saves the printer to the
''' main screen's INI section and the shared setting (WriteUnyo_Kyoyu); Esc / キャンセル closes.
''' </summary>
Public Class FRM_DL16_002

#Region "フィールド"
    '共有設定
    Private m_Height_Joken1 As Integer
    ''' <summary>
    ''' Whether the shared-settings group is expanded. It starts False, so the constructor's
    ''' DispJoken1 call collapses the group, and each btnKyouyu click flips it.
    ''' </summary>
    Private m_IsDispJoken1 As Boolean = False
#End Region

#Region "コンストラクタ処理"
    ''' <summary>
    ''' Fills the boxes from m_Joken and the printer list, then collapses the shared group. A
    ''' failure in either loader skips the remaining steps, shows the message and sets DialogResult
    ''' to Abort.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Dim strErrMsg As String = ""

        Try
            'ショートカット設定
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            '画面初期化
            If (InitControl(strErrMsg) < 0) Then
                Exit Try
            End If

            'プリンタの初期化
            If (InitPrinter(strErrMsg) < 0) Then
                Exit Try
            End If

            ' The designer height must be captured before DispJoken1 runs, because DispJoken1 uses
            ' it both to restore the group and to work out how far the controls below it move.
            m_Height_Joken1 = grpJoken1.Height
            DispJoken1(m_IsDispJoken1)

            Me.ActiveControl = txtDenNoFr

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame(0).GetMethod().Name
        Finally
            If (strErrMsg <> "") Then
                MessageBox.Show(strErrMsg, "得意先ご案内", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub
#End Region

#Region "画面操作処理"
    ''' <summary>
    ''' Esc and F5 are handled only when CtlDef.GetCustomControlIsDroppedDown returns False for the
    ''' active control and the form is enabled; otherwise the key is left alone.
    ''' </summary>
    Private Sub FRM_DL16_002_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub
        If Not Me.Enabled Then Exit Sub

        Select Case e.KeyCode
            Case Windows.Forms.Keys.Escape
                e.Handled = True
                Call btnCancel_Click(Nothing, Nothing)
            Case Windows.Forms.Keys.F5
                e.Handled = True
                Call btnOk_Click(Nothing, Nothing)
        End Select
    End Sub

    '''<summary>「OK」ボタン押下処理</summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click

        Dim strErrMsg As String = ""

        Try
            ' ErrCheck shows its own message for a reversed range and leaves strErrMsg empty, so
            ' the Finally below stays silent and the dialog stays open with focus on the To box.
            If ErrCheck(strErrMsg) < 0 Then
                Exit Try
            End If

            ' The Validated handlers are called directly so the values are normalised even when
            ' focus never left those boxes: 受注No is padded to 9 characters, and an empty or
            ' smaller To is filled from From, before SetJoken copies them.
            txtJyuNoFr_Validated(Nothing, Nothing)
            txtJyuNoTo_Validated(Nothing, Nothing)
            txtDenNoFr_Validated(Nothing, Nothing)

            If SetJoken(strErrMsg) < 0 Then
                Exit Try
            End If

            Call FK01_WriteOpeLog("設定", "詳細設定の保存")

            'プリンタは親画面の INI セクションに保存する
            If cboPrinter.SelectedItem IsNot Nothing Then
                ' Replace turns FRM_DL16_002 into FRM_DL16_001, so the printer is written under
                ' the main screen's section, under the same key that InitPrinter reads back.
                ' Nothing is written when no printer is selected.
                Call Com05_IniSet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), m_iniKeyPrinterNm, cboPrinter.SelectedItem.Text)
            End If

            Call WriteUnyo_Kyoyu()

            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame(0).GetMethod().Name
        Finally
            If (strErrMsg <> "") Then
                MessageBox.Show(strErrMsg, "得意先ご案内", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnKyouyu_Click(sender As System.Object, e As System.EventArgs) Handles btnKyouyu.Click
        ' The negated flag is passed, so each click alternates; DispJoken1 records the new state
        ' itself.
        DispJoken1(Not m_IsDispJoken1)
    End Sub
#End Region

#Region "プライベート関数"
    ''' <summary>範囲の逆転を調べる（メッセージはここで出す）。0=正常</summary>
    Private Function ErrCheck(ByRef PO_ErrMsg As String) As Integer

        ' -255 stays the result on every path that does not reach Return 0, both a reversed range
        ' and an exception; only the exception fills PO_ErrMsg.
        ErrCheck = -255
        Try
            PO_ErrMsg = ""

            ' Compared with Val, so 売上No is ordered as a number: From 50 with To 120 passes, and
            ' From 120 with To 50 stops. The check runs only when both boxes hold text.
            If (Trim(txtDenNoFr.Text) <> "" And Trim(txtDenNoTo.Text) <> "") Then
                If (Val(txtDenNoFr.Text) > Val(txtDenNoTo.Text)) Then
                    Me.ActiveControl = txtDenNoTo
                    MessageBox.Show("売上Noの範囲指定が不正です", "得意先ご案内", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Try
                End If
            End If

            If (Trim(txtJyuNoFr.Text) <> "" And Trim(txtJyuNoTo.Text) <> "") Then
                ' 受注No is compared as text after both are right-aligned to 9 characters, which
                ' makes digit strings of different lengths sort like numbers: "99" becomes seven
                ' spaces plus 99 and sorts before six spaces plus 100.
                If (Trim(txtJyuNoFr.Text).PadLeft(9) > Trim(txtJyuNoTo.Text).PadLeft(9)) Then
                    Me.ActiveControl = txtJyuNoTo
                    MessageBox.Show("受注Noの範囲指定が不正です", "得意先ご案内", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Try
                End If
            End If

            Return 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame(0).GetMethod().Name
        End Try

    End Function

    ''' <summary>プリンタ一覧（前回のプリンタ、なければ既定のプリンタを選ぶ）</summary>
    Private Function InitPrinter(ByRef PO_ErrMsg As String) As Integer

        InitPrinter = -255

        Try
            Dim strValue As String = ""
            Dim strPrinterNm As String = ""
            Dim strDefaultPrinterNm As String = ""

            ' The saved name is read from the main screen's section (FRM_DL16_001), where
            ' btnOk_Click writes it; a failed read or an empty value leaves strPrinterNm empty.
            If (Com05_IniGet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), m_iniKeyPrinterNm, strValue) = 0) And (strValue <> "") Then
                strPrinterNm = Trim(strValue)
            End If

            Dim strWanPrinter As String = Com02_CheckWanPrinter(strPrinterNm, "", False)
            ' strDefaultPrinterNm is handed to FK04_GetPrinter and then used as the fallback
            ' choice below.
            Dim strPrinterList() As String = FK04.FK04_GetPrinter(strDefaultPrinterNm)

            For i As Integer = 0 To strPrinterList.Length - 1
                cboPrinter.AddList(strPrinterList(i), strPrinterList(i))
            Next

            ' When Com02_CheckWanPrinter returns a name, that entry is selected. Otherwise the
            ' name left in strDefaultPrinterNm is looked up, and if it is not in the list, the
            ' first entry is selected.
            If (strWanPrinter <> "") Then
                FK04.FK04_GetComboSelectIndex(cboPrinter, strWanPrinter, True, 0, 1)
            Else
                FK04.FK04_GetComboSelectIndex(cboPrinter, strDefaultPrinterNm, True, 0, 1)
                If (cboPrinter.SelectedIndex = -1) And (cboPrinter.Items.Count > 0) Then
                    cboPrinter.SelectedIndex = 0
                End If
            End If

            Return 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame(0).GetMethod().Name
        End Try

    End Function

    ''' <summary>m_Joken の条件を画面に出す</summary>
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer

        InitControl = -255

        Try
            With m_Joken
                txtDenNoFr.Text = .DenNoFr
                txtDenNoTo.Text = .DenNoTo
                txtJyuNoFr.Text = .JyuNoFr
                txtJyuNoTo.Text = .JyuNoTo
                txtTantoCd.Text = .TanCd
                txtTantoCd.CdCheck()
                txtTekiyo.Text = .Tekiyou_Like
                txtTokskTno.Text = .TokskTno
                txtHinCd.Text = .HinCd
                txtHinCd.CdCheck()
                txtHinNm.Text = .HinNm_Like
                txtKenmei.Text = .Kenmei_Like
                txtBikou.Text = .Bikou_Like
                txtInpman.Text = .Inpman
                txtInpman.CdCheck()

                ' Any value other than Nasi or Zero selects the space option. This matches
                ' SetJoken, which writes Space whenever neither of the first two buttons is
                ' checked.
                Select Case .SurInjiDecZero
                    Case enmInjiDecimalZero.Nasi
                        rdoSurNasi.Checked = True
                    Case enmInjiDecimalZero.Zero
                        rdoSurZero.Checked = True
                    Case Else
                        rdoSurSpace.Checked = True
                End Select
            End With

            Return 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame(0).GetMethod().Name
        End Try

    End Function

    ''' <summary>画面の条件を m_Joken へ</summary>
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer

        SetJoken = -255

        Try
            With m_Joken
                .DenNoFr = txtDenNoFr.Text.Trim
                .DenNoTo = txtDenNoTo.Text.Trim
                ' 受注No is stored untrimmed so that the 9-character right alignment done by the
                ' Validated handlers reaches m_Joken; the other text conditions are trimmed.
                .JyuNoFr = txtJyuNoFr.Text
                .JyuNoTo = txtJyuNoTo.Text
                .TanCd = txtTantoCd.Text.Trim
                .Tekiyou_Like = txtTekiyo.Text.Trim
                .TokskTno = txtTokskTno.Text.Trim
                .HinCd = txtHinCd.Text.Trim
                .HinNm_Like = txtHinNm.Text.Trim
                .Kenmei_Like = txtKenmei.Text.Trim
                .Bikou_Like = txtBikou.Text.Trim
                .Inpman = txtInpman.Text.Trim

                If rdoSurNasi.Checked Then
                    .SurInjiDecZero = enmInjiDecimalZero.Nasi
                ElseIf rdoSurZero.Checked Then
                    .SurInjiDecZero = enmInjiDecimalZero.Zero
                Else
                    .SurInjiDecZero = enmInjiDecimalZero.Space
                End If
            End With

            Return 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame(0).GetMethod().Name
        End Try

    End Function

    ''' <summary>共有設定の表示・非表示（交互に呼ぶ）</summary>
    Private Sub DispJoken1(PI_IsDisp As Boolean)
        ' The distance the controls below move is the full group height minus the 20 pixels the
        ' group keeps when collapsed. With a group 140 high, hiding shrinks the form and lifts
        ' grpJoken2, grpJoken4 and Panel1 by 120, and showing undoes it.
        Dim height As Integer = m_Height_Joken1 - 20

        If PI_IsDisp = True Then
            grpJoken1.Height = m_Height_Joken1
            btnKyouyu.Text = "非表示"
            Me.Height += height
            grpJoken2.Top += height
            grpJoken4.Top += height
            Panel1.Top += height
            m_IsDispJoken1 = True
        Else
            grpJoken1.Height = 20
            btnKyouyu.Text = "表示"
            Me.Height -= height
            grpJoken2.Top -= height
            grpJoken4.Top -= height
            Panel1.Top -= height
            m_IsDispJoken1 = False
        End If
    End Sub
#End Region

#Region "コントロールイベント"
    ''' <summary>売上No To が空か From より小さければ From に合わせる</summary>
    Private Sub txtDenNoFr_Validated(sender As Object, e As EventArgs) Handles txtDenNoFr.Validated
        If Trim(txtDenNoFr.Text) = "" Then Exit Sub
        ' To is filled from From when it is empty or smaller by Val: From 30 with To 10 gives To
        ' 30, and From 30 with To 40 is left alone.
        If Trim(txtDenNoTo.Text) = "" OrElse Val(txtDenNoTo.Text) < Val(txtDenNoFr.Text) Then
            txtDenNoTo.Text = txtDenNoFr.Text
        End If
    End Sub

    ''' <summary>受注No は右寄せ 9 桁で比べる（D12.JYU_NO と同じ形）</summary>
    Private Sub txtJyuNoFr_Validated(sender As Object, e As EventArgs) Handles txtJyuNoFr.Validated
        If Trim(txtJyuNoFr.Text) = "" Then Exit Sub
        txtJyuNoFr.Text = Trim(txtJyuNoFr.Text).PadLeft(9)
        ' Compared as text against the padded From. An empty To is smaller than any padded value,
        ' so From "123" makes both boxes six spaces plus 123, while an unpadded To is compared
        ' character by character as it stands.
        If txtJyuNoTo.Text < txtJyuNoFr.Text Then txtJyuNoTo.Text = txtJyuNoFr.Text
    End Sub

    Private Sub txtJyuNoTo_Validated(sender As Object, e As EventArgs) Handles txtJyuNoTo.Validated
        If Trim(txtJyuNoTo.Text) = "" Then Exit Sub
        ' Pads To the same way, so the text comparison in ErrCheck and the value stored by
        ' SetJoken share the 9-character form.
        txtJyuNoTo.Text = Trim(txtJyuNoTo.Text).PadLeft(9)
    End Sub
#End Region

End Class
