' Edits the extraction conditions for receipts, apart from the print range, in a dialog. The
' constructor copies the values in m_Joken into the controls and fills the printer list. The OK
' path checks the input, normalizes the number ranges, writes the values back to m_Joken, saves
' the chosen printer to the ini file and returns DialogResult.OK. The first condition group starts
' collapsed and is opened or closed by btnKyouyu. DispJoken1 shifts the controls below it by the
' same amount each time.
Option Explicit On

Imports GrapeCity.Win.Editors

Public Class FRM_DL15_002

#Region "フィールド"
    '**************************************************
    ' 共有設定
    '**************************************************
    Private m_Height_Joken1 As Integer
    ''' <summary>
    ''' Tracks whether grpJoken1 is expanded, so that DispJoken1 always receives the opposite of the
    ''' current state when toggling.
    ''' </summary>
    Private m_IsDispJoken1 As Boolean = False

#End Region

#Region "コンストラクタ処理"
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strErrMsg As String = ""

        ' Each Init function returns a negative value and fills strErrMsg only when it catches an
        ' exception, so Exit Try skips the later setup and leaves the message for Finally to show.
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

            ' The designer height must be captured before DispJoken1(False) collapses the group,
            ' because DispJoken1 uses it to restore the group and to work out the shift distance.
            m_Height_Joken1 = grpJoken1.Height
            DispJoken1(m_IsDispJoken1)

            Me.ActiveControl = txtDenNoFr

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If (strErrMsg <> "") Then
                MessageBox.Show(strErrMsg, "領収書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Abort tells the caller the dialog could not be set up, even though the form
                ' object still exists.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub
#End Region

#Region "画面操作処理"

    '''<summary>
    '''フォームキー押下時の処理
    '''</summary>
    '''<remarks></remarks>
    Private Sub FRM_DL15_002_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Keys are ignored while a drop-down list is open, so Esc closes the list rather than the
        ' dialog, and they are also ignored while the form is disabled.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub
        If Not Me.Enabled Then Exit Sub

        Select Case e.KeyCode
            Case Windows.Forms.Keys.Escape
                e.Handled = True
                Call btnCancel_Click(Nothing, Nothing)
            Case Windows.Forms.Keys.F5
                e.Handled = True
                Call btnOk_Click(Nothing, Nothing)
            Case Else
                ' 処理なし
        End Select
    End Sub

    '''<summary>
    '''「OK」ボタン押下処理
    '''</summary>
    '''<remarks></remarks>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click

        Dim strErrMsg As String = ""

        ' ErrCheck reports range errors with its own message box and returns -255 with an empty
        ' message, so Finally adds nothing in that case.
        Try
            If ErrCheck(strErrMsg) < 0 Then
                Exit Try
            End If

            'フォーカスをはずす為の処理
            txtJyuNoFr_Validated(Nothing, Nothing)
            ' The Validated handlers are run explicitly so the values are padded and the To values
            ' adjusted before SetJoken copies them, even when the field still has focus.
            txtJyuNoTo_Validated(Nothing, Nothing)
            txtDenNoFr_Validated(Nothing, Nothing)

            '抽出条件取得
            If SetJoken(strErrMsg) < 0 Then
                Exit Try
            End If

            Call FK01.FK01_WriteOpeLog("設定", "詳細設定の保存")

            '共通項目を出力
            If cboPrinter_Nouhin.SelectedItem IsNot Nothing Then
                ' The section name is the form name with "002" replaced by "001", so FRM_DL15_002
                ' writes to FRM_DL15_001. The printer setting is therefore shared with that
                ' section, and InitPrinter reads the same key.
                Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), m_iniKeyPrinterNm, cboPrinter_Nouhin.SelectedItem.Text)
            End If

            'iniファイルに出力
            '出力先・プリンタ等
            Call WriteUnyo_Kyoyu()

            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If (strErrMsg <> "") Then
                MessageBox.Show(strErrMsg, "領収書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    '''<summary>
    '''「キャンセル」ボタン押下処理
    '''</summary>
    '''<remarks></remarks>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' No DialogResult is set and m_Joken is left unchanged, so the caller keeps its previous
        ' conditions.
        Me.Close()
    End Sub

#End Region

#Region "プライベート関数"
    '''<summary>
    '''入力チェック処理
    '''</summary>
    '''<param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    '''<returns>0=正常  0以外=エラー</returns>
    '''<remarks></remarks>
    Private Function ErrCheck(ByRef PO_ErrMsg As String) As Integer

        ' The function starts at -255 so any exit other than the Return 0 below counts as an
        ' error.
        ErrCheck = -255
        Try
            PO_ErrMsg = ""

            'スペース除去（前後）
            txtTokskTno.Text = Trim(txtTokskTno.Text)
            txtTekiyo.Text = Trim(txtTekiyo.Text)
            txtHinNm.Text = Trim(txtHinNm.Text)
            txtKenmei.Text = Trim(txtKenmei.Text)
            txtBikou.Text = Trim(txtBikou.Text)

            '売上No大小チェック
            If (Trim(txtDenNoFr.Text) <> "" And Trim(txtDenNoTo.Text) <> "") Then
                ' Sales numbers are compared as integers, so text that is not numeric throws here.
                ' The message then comes back through the Catch block instead of a range warning.
                If (CInt(txtDenNoFr.Text) > CInt(txtDenNoTo.Text)) Then
                    Me.ActiveControl = txtDenNoTo
                    MessageBox.Show("売上Noの範囲指定が不正です", "領収書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Try
                End If
            End If


            If (Trim(txtJyuNoFr.Text) <> "" And Trim(txtJyuNoTo.Text) <> "") Then
                ' This comparison is on strings. It matches numeric order only because the
                ' Validated handlers right-align both values to width 9. For example, "        9"
                ' is less than "       12" because a space sorts before '1'.
                If (txtJyuNoFr.Text > txtJyuNoTo.Text) Then
                    Me.ActiveControl = txtJyuNoTo
                    MessageBox.Show("受注Noの範囲指定が不正です", "領収書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Try
                End If
            End If

            Return 0 'OK

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

    End Function

    '''<summary>
    '''プリンタリスト取得処理
    '''</summary>
    '''<param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    '''<returns>0=正常  0以外=エラー</returns>
    '''<remarks></remarks>
    Private Function InitPrinter(ByRef PO_ErrMsg As String) As Integer

        '初期値設定
        InitPrinter = -255

        Dim strValue As String = ""

        Try
            '帳票プリンタ
            Dim strPrinterNm_Nouhin As String = ""
            Dim strDefaultPrinterNm As String = ""

            ' A printer name saved in the ini file is used only when the read succeeds and the
            ' value is not empty. Otherwise strPrinterNm_Nouhin stays "".
            If (Com05.Com05_IniGet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), m_iniKeyPrinterNm, strValue) = 0) _
            And (strValue <> "") Then
                strPrinterNm_Nouhin = Trim(strValue)
            End If

            '納品書
            Dim strWanPrinter As String = Com02.Com02_CheckWanPrinter(strPrinterNm_Nouhin, "", False)

            ' The combo is filled with each name as both its text and its value.
            Dim strPrinterList() As String = FK04.FK04_GetPrinter(strDefaultPrinterNm)

            For i As Integer = 0 To strPrinterList.Length - 1
                cboPrinter_Nouhin.AddList(strPrinterList(i), strPrinterList(i))
            Next

            ' The checked saved printer takes priority. Without it, the selection falls back to
            ' strDefaultPrinterNm and then to the first entry when nothing matched and the list is
            ' not empty.
            If (strWanPrinter <> "") Then
                FK04.FK04_GetComboSelectIndex(cboPrinter_Nouhin, strWanPrinter, True, 0, 1)
            Else
                FK04.FK04_GetComboSelectIndex(cboPrinter_Nouhin, strDefaultPrinterNm, True, 0, 1)

                If (cboPrinter_Nouhin.SelectedIndex = -1) And (cboPrinter_Nouhin.Items.Count > 0) Then
                    cboPrinter_Nouhin.SelectedIndex = 0
                End If
            End If

            Return 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

    End Function

    '''<summary>
    '''画面初期化
    '''</summary>
    '''<param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    '''<returns>0=正常  0以外=エラー</returns>
    '''<remarks></remarks>
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer

        '初期値設定
        InitControl = -255

        Try

            ' m_Joken is the shared condition holder that SetJoken writes back to on OK. This
            ' block only reads from it.
            With m_Joken

                txtAnnai.Text = .Annai
                txtDenNoFr.Text = .DenNoFr.Trim
                txtDenNoTo.Text = .DenNoTo.Trim
                txtJyuNoFr.Text = .JyuNoFr
                txtJyuNoTo.Text = .JyuNoTo
                txtTantoCd.Text = .TanCd
                ' CdCheck is called after each code field is filled, here and for txtHinCd and
                ' txtInpman, so that the related display is refreshed from the loaded code.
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

            End With

            Return 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

    End Function

    '''<summary>
    '''詳細設定からグローバル変数へデータを設定
    '''</summary>
    '''<param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    '''<returns>0=正常  0以外=エラー</returns>
    '''<remarks></remarks>
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer

        '初期値設定
        SetJoken = -255

        Try

            With m_Joken
                .Annai = txtAnnai.Text.Trim
                .DenNoFr = txtDenNoFr.Text.Trim
                .DenNoTo = txtDenNoTo.Text.Trim
                ' The order numbers are stored untrimmed and keep their width-9 padding. An empty
                ' entry has already been turned into nine spaces by the Validated handlers.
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
            End With

            Return 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

    End Function

#End Region

#Region "コントロールイベント"

    Private Sub txtDenNoFr_Validated(sender As Object, e As EventArgs) Handles txtDenNoFr.Validated

        ' If To is below From, To is raised to From; for example, From 150 and To 100 become 150
        ' to 150. An empty To also copies From. An empty From leaves To unchanged.
        If (Trim(txtDenNoFr.Text) <> "" And Trim(txtDenNoTo.Text) <> "") Then
            If (CInt(txtDenNoTo.Text) < CInt(txtDenNoFr.Text)) Then
                txtDenNoTo.Text = txtDenNoFr.Text
            End If
        Else
            If (Trim(txtDenNoFr.Text) <> "" And Trim(txtDenNoTo.Text) = "") Then
                txtDenNoTo.Text = txtDenNoFr.Text
            End If
        End If

    End Sub

    Private Sub txtJyuNoFr_Validated(sender As Object, e As EventArgs) Handles txtJyuNoFr.Validated
        txtJyuNoFr.Text = Trim(txtJyuNoFr.Text)
        ' The format "{0, 9}" right-aligns the value in 9 characters, so "123" becomes six spaces
        ' followed by 123. An empty value becomes nine spaces, which ErrCheck's Trim still treats
        ' as empty.
        txtJyuNoFr.Text = String.Format("{0, " & CStr(9) & "}", txtJyuNoFr.Text)

        ' An empty To field is less than any padded From value, so it takes the From value. The
        ' same happens when To is numerically smaller, because both values are padded to the same
        ' width.
        If txtJyuNoTo.Text < txtJyuNoFr.Text Then txtJyuNoTo.Text = txtJyuNoFr.Text
    End Sub

    Private Sub txtJyuNoTo_Validated(sender As Object, e As EventArgs) Handles txtJyuNoTo.Validated
        txtJyuNoTo.Text = Trim(txtJyuNoTo.Text)
        ' Only the padding is applied here. A To value below From is caught by ErrCheck when OK is
        ' pressed, not corrected.
        txtJyuNoTo.Text = String.Format("{0, " & CStr(9) & "}", txtJyuNoTo.Text)
    End Sub


    Private Sub btnKyouyu_Click(sender As System.Object, e As System.EventArgs) Handles btnKyouyu.Click
        DispJoken1(Not m_IsDispJoken1)

    End Sub

    Private Sub DispJoken1(PI_IsDisp As Boolean)
        ' The shift distance is the full group height minus the 20-pixel collapsed height. For
        ' example, a full height of 120 moves the form and the controls below by 100. Calls must
        ' alternate between True and False, or the layout drifts by that amount.
        Dim height As Integer = m_Height_Joken1 - 20

        If PI_IsDisp = True Then
            grpJoken1.Height = m_Height_Joken1
            btnKyouyu.Text = "非表示"

            ' The form grows first so that the controls moved down stay within the visible area.
            Me.Height += height

            grpJoken2.Location = New System.Drawing.Point(grpJoken2.Location.X, grpJoken2.Location.Y + height)
            grpJoken4.Location = New System.Drawing.Point(grpJoken4.Location.X, grpJoken4.Location.Y + height)
            Panel1.Location = New System.Drawing.Point(Panel1.Location.X, Panel1.Location.Y + height)
            m_IsDispJoken1 = True
        Else
            grpJoken1.Height = 20
            btnKyouyu.Text = "表示"

            ' This is the reverse of the expand branch: the form shrinks and grpJoken2, grpJoken4
            ' and Panel1 move up by the same distance.
            Me.Height -= height

            grpJoken2.Location = New System.Drawing.Point(grpJoken2.Location.X, grpJoken2.Location.Y - height)
            grpJoken4.Location = New System.Drawing.Point(grpJoken4.Location.X, grpJoken4.Location.Y - height)
            Panel1.Location = New System.Drawing.Point(Panel1.Location.X, Panel1.Location.Y - height)
            m_IsDispJoken1 = False
        End If
    End Sub

#End Region

End Class
