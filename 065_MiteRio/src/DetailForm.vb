''' <summary>
''' A Windows Forms dialog that edits the quotation report conditions held in the shared
''' MDL_DL01_Main.m_Joken and picks two printers. The constructor loads m_Joken into the controls
''' (InitControl), fills both printer combos from the ini file and the installed printers
''' (InitPrinter), then collapses the shared-settings group. On OK the date ranges are adjusted,
''' ErrCheck validates, SetJoken writes the controls back into m_Joken, the chosen printers are
''' saved to the ini file, WriteUnyo_Kyoyu runs, and the form closes with DialogResult.OK. Cancel
''' only closes, leaving m_Joken untouched. The layout toggle relies on m_Height_Joken1 and
''' m_IsDispJoken1 staying in step with the real control positions.
''' </summary>
Public Class DetailForm

#Region "クラス内変数"
    ''' <summary>
    ''' Designed full height of grpJoken1, captured once in the constructor before the first
    ''' collapse; DispJoken1 both restores to it and derives its shift distance from it.
    ''' </summary>
    Private m_Height_Joken1 As Integer
    ''' <summary>
    ''' Whether the shared-settings group is currently expanded. It starts False, so the
    ''' constructor's DispJoken1 call collapses the designer layout.
    ''' </summary>
    Private m_IsDispJoken1 As Boolean = False
    ''' <summary>
    ''' Index 0 is cboPrinter_Sei and index 1 is cboPrinter_Hikae; each index pairs with
    ''' MDL_DL01_Main.m_iniKeyPrinterNm(i), the ini key used for loading and saving that combo.
    ''' </summary>
    Dim m_cboPrinter(1) As Ctl_GcColorCombo
#End Region

#Region "コンストラクタ"
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strMsg As String = ""
        Try
            'ショートカットキー設定
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            ' The array has to be filled before InitPrinter, which reaches the combos only through
            ' it.
            m_cboPrinter(0) = cboPrinter_Sei
            m_cboPrinter(1) = cboPrinter_Hikae

            ' A negative result skips the rest of the setup; the message the function filled is
            ' shown in Finally, which also sets Abort.
            If InitControl(strMsg) < 0 Then
                Exit Sub
            End If

            If InitPrinter(strMsg) < 0 Then
                Exit Sub
            End If

            'フォームの初期化
            m_Height_Joken1 = grpJoken1.Height
            ' With m_IsDispJoken1 False, this collapses grpJoken1, so the form opens with the
            ' shared settings hidden.
            DispJoken1(m_IsDispJoken1)

            Me.ActiveControl = txtDenYmdFr

        Catch ex As Exception
            ' Frame 0 is the method currently running, so the message names this class and method
            ' under the exception text.
            Dim objStackTrace As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message() & ControlChars.NewLine & ControlChars.NewLine & objStackTrace.GetMethod().ReflectedType.ToString() & ControlChars.NewLine & objStackTrace.GetMethod().Name
        Finally
            ' Finally runs after an early Exit Sub as well as after an exception; an empty strMsg
            ' means every step succeeded.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "見積書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Abort lets the caller distinguish a failed setup from OK or a plain close.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub
#End Region

#Region "キー押下処理"
    ''' <summary>
    ''' フォーム全体のキー押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e">KeyEventArgs（押下されたキー情報を含む）</param>
    ''' <remarks></remarks>
    Private Sub FRM_DL01_002_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Keys are ignored while a custom control's dropdown is open, so Escape closes the
        ' dropdown and not the form, and also while the form is disabled.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = False _
           AndAlso Me.Enabled = True Then
            Select Case e.KeyCode
                Case Keys.Escape
                    e.Handled = True
                    ' Escape behaves like the cancel button and F5 like OK; the handlers are
                    ' called directly with Nothing arguments, which they do not use.
                    btnCancel_Click(Nothing, Nothing)
                Case Keys.F5
                    e.Handled = True
                    btnOk_Click(Nothing, Nothing)
            End Select
        End If
    End Sub
#End Region

#Region "更新ボタン2処理"
    Private Sub btnOk_Click(sender As Object, e As System.EventArgs) Handles btnOk.Click
        Dim strMsg As String = ""

        Try

            '機能：即検時にチェック
            If txtDenYmdTo.Text.Trim <> "" Then
                ' Runs the same adjustment as leaving the From box, so an earlier To date is
                ' raised to the From date before ErrCheck. The guard keeps an empty To empty,
                ' since the handler would otherwise copy From into it.
                txtDenYmdFr_Validated(txtDenYmdFr, Nothing)
            End If

            If txtStartYmdTo.Text.Trim <> "" Then
                ' Passing txtStartYmdFr as sender makes the shared handler work on the start-date
                ' pair.
                txtDenYmdFr_Validated(txtStartYmdFr, Nothing)
            End If

            ' On a range error ErrCheck shows its own message and returns -255 with PO_ErrMsg
            ' empty, so the form stays open and Finally shows nothing more.
            If ErrCheck(strMsg) < 0 Then Exit Sub

            '処理：操作ログの書込
            FK01.FK01_WriteOpeLog("設定", "詳細設定の保存")

            ' Writes into the shared m_Joken only after validation has passed, so a cancelled or
            ' failed check leaves the stored conditions unchanged.
            If SetJoken(strMsg) < 0 Then Exit Sub

            ' The ini section is this form's Name with "002" replaced by "001", the same section
            ' InitPrinter reads. A combo with nothing selected keeps the printer already stored.
            For i As Integer = 0 To 1
                '印刷先プリンター設定保存
                If m_cboPrinter(i).SelectedItem IsNot Nothing Then
                    Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), MDL_DL01_Main.m_iniKeyPrinterNm(i), m_cboPrinter(i).SelectedItem.Text)
                End If
            Next

            '処理：F005_UNYOの共有化設定部の更新
            QuotationReportData.WriteUnyo_Kyoyu()

            ' Only reached when every step above succeeded; any failure leaves the form open with
            ' DialogResult unchanged.
            DialogResult = System.Windows.Forms.DialogResult.OK

            Me.Close()

        Catch ex As Exception
            ' An exception here is shown in Finally and the form stays open for another try.
            Dim objStackTrace As StackFrame = New StackTrace().GetFrame(0)
            strMsg = ex.Message() & ControlChars.NewLine & ControlChars.NewLine & objStackTrace.GetMethod().ReflectedType.ToString() & ControlChars.NewLine & objStackTrace.GetMethod().Name
        Finally
            '後処理
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "見積書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
#End Region

#Region "閉じるボタン２処理"
    ''' <summary>
    ''' 閉じるボタンの処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        'Me.DialogResult()は設定せず
        '閉じる動作のみ実施
        Me.Close()
    End Sub
#End Region

#Region "画面アイテムチェック処理"
    ''' <summary>
    ''' Returns 0 when the form may be saved and -255 otherwise. Range errors are reported directly
    ''' to the user; only exceptions fill PO_ErrMsg.
    ''' </summary>
    Private Function ErrCheck(ByRef PO_ErrMsg As String) As Integer
        ' Starting at -255 makes every Exit Function below a failure without setting the result
        ' again.
        ErrCheck = -255
        Try
            PO_ErrMsg = ""

            'trim処理
            txtNonyuNm.Text = Trim(txtNonyuNm.Text)
            ' The trimmed text is written back into the boxes, so the user sees the same values
            ' that SetJoken stores.
            txtTokskTno.Text = Trim(txtTokskTno.Text)
            txtTekiyo.Text = Trim(txtTekiyo.Text)
            txtHinNm.Text = Trim(txtHinNm.Text)
            txtKenmei.Text = Trim(txtKenmei.Text)
            txtBikou.Text = Trim(txtBikou.Text)

            '見積日付
            If Trim(txtDenYmdFr.Text) <> "" And Trim(txtDenYmdTo.Text) <> "" Then
                ' A plain string comparison, so it matches date order only while both boxes
                ' produce text in the same fixed format.
                If (txtDenYmdFr.Text > txtDenYmdTo.Text) Then
                    ' Focus goes to the To box, the one the user is expected to correct.
                    Me.ActiveControl = txtDenYmdTo
                    MessageBox.Show("見積日の範囲指定が不正です", "見積書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Function
                End If
            End If

            '開始日
            If Trim(txtStartYmdFr.Text) <> "" And Trim(txtStartYmdTo.Text) <> "" Then
                ' Same string-order rule as the quotation-date check above.
                If (txtStartYmdFr.Text > txtStartYmdTo.Text) Then
                    Me.ActiveControl = txtStartYmdTo
                    MessageBox.Show("開始日の範囲指定が不正です", "見積書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Function
                End If
            End If

            'チェック完了
            ErrCheck = 0
        Catch ex As Exception
            Dim objStackTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() & ControlChars.NewLine & ControlChars.NewLine & objStackTrace.GetMethod().ReflectedType.ToString() & ControlChars.NewLine & objStackTrace.GetMethod().Name
        End Try
    End Function
#End Region

#Region "プリンタ初期化処理"
    ''' <summary>
    ''' For each of the two combos, lists the installed printers and selects the ini-stored printer
    ''' if usable, else the default printer, else the first entry. Returns 0 on success and -255
    ''' with PO_ErrMsg filled on an exception.
    ''' </summary>
    Private Function InitPrinter(ByRef PO_ErrMsg As String) As Integer
        InitPrinter = -255

        Dim strbuf As String = ""

        Try
            For i As Integer = 0 To 1
                Dim cbo As Ctl_GcColorCombo = m_cboPrinter(i)
                Dim strTargetPrinter As String = "" 'iniファイルから取得する規定プリンター名
                Dim strDefaultPrinter As String = "" '.NETの既定プリンター名

                ' The stored name is used only when the read returns 0 and is non-empty; otherwise
                ' strTargetPrinter stays "" and the fallback branch is taken.
                If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), MDL_DL01_Main.m_iniKeyPrinterNm(i), strbuf) = 0 And strbuf <> "" Then
                    strTargetPrinter = Trim(strbuf)
                End If

                ' A non-empty result chooses the preferred-printer branch below; an empty one
                ' falls back to the default printer.
                Dim strUseablePrinter As String = Com02.Com02_CheckWanPrinter(strTargetPrinter, "", False)

                'ドロップダウンの初期化
                Dim strPrinterSet() As String
                ' Each printer name is added as both the display text and the value, so the ini
                ' name can be matched against either.
                strPrinterSet = FK04.FK04_GetPrinter(strDefaultPrinter)
                For j As Integer = 0 To strPrinterSet.Length - 1
                    cbo.AddList(strPrinterSet(j), strPrinterSet(j))
                Next

                ' Preferred printer first; otherwise the default printer, and if that still
                ' selects nothing, the first listed printer.
                If strUseablePrinter <> "" Then
                    '最優先
                    FK04.FK04_GetComboSelectIndex(cbo, strUseablePrinter, True, 0, 1)
                Else
                    '最優先プリンターなし
                    FK04.FK04_GetComboSelectIndex(cbo, strDefaultPrinter, True, 0, 1)
                    ' With an empty printer list, SelectedIndex stays -1, and saving then
                    ' keeps the printer stored before.
                    If cbo.SelectedIndex = -1 And cbo.Items.Count > 0 Then
                        cbo.SelectedIndex = 0
                    End If
                End If

            Next

            ' Reached only after both combos have been filled.
            InitPrinter = 0
        Catch ex As Exception
            Dim objStackTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() & ControlChars.NewLine & ControlChars.NewLine & objStackTrace.GetMethod().ReflectedType.ToString() & ControlChars.NewLine & objStackTrace.GetMethod().Name
        End Try
    End Function
#End Region

#Region "画面コントロール初期処理"
    ''' <summary>
    ''' Copies every field of m_Joken into its control, in the groups shared, per-use and fixed.
    ''' SetJoken performs the reverse mapping.
    ''' </summary>
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer
        InitControl = -255
        Try
            With MDL_DL01_Main.m_Joken

                '共有設定部
                txtAnnai.Text = .Annai
                ' Any value other than Zero or Space selects the Nasi radio, and SetJoken maps
                ' Nasi back, so the three values round-trip unchanged.
                Select Case .SurInjiDecZero
                    Case QuotationReportData.enmInjiDecimalZero.Zero
                        radSurDecInjiZero.Checked = True
                    Case QuotationReportData.enmInjiDecimalZero.Space
                        radSurDecInjiSpace.Checked = True
                    Case Else
                        radSurDecInjiNasi.Checked = True
                End Select

                Select Case .TankaInjiDecZero
                    Case QuotationReportData.enmInjiDecimalZero.Zero
                        radTankaDecInjiZero.Checked = True
                    Case QuotationReportData.enmInjiDecimalZero.Space
                        radTankaDecInjiSpace.Checked = True
                    Case Else
                        radTankaDecInjiNasi.Checked = True
                End Select

                chkInjiHinCd.Checked = .InjiHinCd
                chkInjiHinNm2.Checked = .InjiHinNm2
                ' The checkbox caption comes from FK01.gstrKIKAKU_TITLE at run time, replacing the
                ' designer text.
                chkInjiHinNm2.Text = FK01.gstrKIKAKU_TITLE
                chkInjiKubunKisai.Checked = .injiKubunKisai
                chkInjiTaxInvoiceNo.Checked = .injiTaxInvoiceNo
                chkWrOn_Mitumori_Sd.Checked = .WrOn_Mitumori_Sd

                '都度指定
                txtDenYmdFr.Text = .DenYmdFr
                txtDenYmdTo.Text = .DenYmdTo
                txtStartYmdFr.Text = .StartYmdFr
                txtStartYmdTo.Text = .StartYmdTo
                txtNonyuCd.Text = .NounyuCd
                ' Each code box gets CdCheck right after its text is loaded; the partial-match
                ' name boxes do not.
                txtNonyuCd.CdCheck()
                txtNonyuNm.Text = .NounyuNm_Like

                txtBukaCd.Text = .BukaCd
                txtBukaCd.CdCheck()
                txtTantoCd.Text = .TanCd
                txtTantoCd.CdCheck()
                txtTekiyo.Text = .Tekiyou_Like
                txtTokskTno.Text = .TokskTno_Like

                txtHinCd.Text = .HinCd
                txtHinCd.CdCheck()

                txtHinNm.Text = .HinNm_Like
                txtKenmei.Text = .Kenmei_Like
                txtBikou.Text = .Bikou_Like
                ' Values other than MarkOn and MarkOff show as All, matching SetJoken's fallback.
                Select Case .Mark
                    Case QuotationReportData.enmMark.MarkOn
                        radMarkOn.Checked = True
                    Case QuotationReportData.enmMark.MarkOff
                        radoMarkOff.Checked = True
                    Case Else
                        radMarkAll.Checked = True
                End Select
                txtInpman.Text = .Inpman
                txtInpman.CdCheck()

                '固定
                chkSortTokskCd.Checked = .SortTokskCd
                chkSokudenPreviewOn.Checked = .SokudenPreviewOn
            End With

            ' Only the visibility depends on the web-report option; the checkbox value is still
            ' loaded above and saved by SetJoken either way.
            If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                lblWebReport_Sd.Visible = True
                chkWrOn_Mitumori_Sd.Visible = True
            Else
                lblWebReport_Sd.Visible = False
                chkWrOn_Mitumori_Sd.Visible = False
            End If

            InitControl = 0

        Catch ex As Exception
            Dim objStackTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() & ControlChars.NewLine & ControlChars.NewLine & objStackTrace.GetMethod().ReflectedType.ToString() & ControlChars.NewLine & objStackTrace.GetMethod().Name
        End Try
    End Function
#End Region

#Region "条件格納処理"
    ''' <summary>
    ''' Writes the controls back into the shared m_Joken, trimming every text value. Returns 0 on
    ''' success and -255 with PO_ErrMsg filled on an exception.
    ''' </summary>
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer
        SetJoken = -255
        Try
            With MDL_DL01_Main.m_Joken

                '共有設定部
                .Annai = txtAnnai.Text.Trim
                ' Select Case True takes the first checked radio in order; if none is checked, the
                ' Else branch stores Nasi.
                Select Case True
                    Case radSurDecInjiZero.Checked
                        .SurInjiDecZero = QuotationReportData.enmInjiDecimalZero.Zero
                    Case radSurDecInjiSpace.Checked
                        .SurInjiDecZero = QuotationReportData.enmInjiDecimalZero.Space
                    Case Else
                        .SurInjiDecZero = QuotationReportData.enmInjiDecimalZero.Nasi
                End Select

                Select Case True
                    Case radTankaDecInjiZero.Checked
                        .TankaInjiDecZero = QuotationReportData.enmInjiDecimalZero.Zero
                    Case radTankaDecInjiSpace.Checked
                        .TankaInjiDecZero = QuotationReportData.enmInjiDecimalZero.Space
                    Case Else
                        .TankaInjiDecZero = QuotationReportData.enmInjiDecimalZero.Nasi
                End Select

                .InjiHinCd = chkInjiHinCd.Checked
                .InjiHinNm2 = chkInjiHinNm2.Checked
                .injiKubunKisai = chkInjiKubunKisai.Checked
                .injiTaxInvoiceNo = chkInjiTaxInvoiceNo.Checked
                .WrOn_Mitumori_Sd = chkWrOn_Mitumori_Sd.Checked

                '都度指定
                .DenYmdFr = txtDenYmdFr.Text.Trim
                .DenYmdTo = txtDenYmdTo.Text.Trim
                .StartYmdFr = txtStartYmdFr.Text.Trim
                .StartYmdTo = txtStartYmdTo.Text.Trim
                .NounyuCd = txtNonyuCd.Text.Trim
                .NounyuNm_Like = txtNonyuNm.Text.Trim

                .BukaCd = txtBukaCd.Text.Trim
                .TanCd = txtTantoCd.Text.Trim
                .Tekiyou_Like = txtTekiyo.Text.Trim
                .TokskTno_Like = txtTokskTno.Text.Trim

                .HinCd = txtHinCd.Text.Trim
                .HinNm_Like = txtHinNm.Text.Trim
                .Kenmei_Like = txtKenmei.Text.Trim
                .Bikou_Like = txtBikou.Text.Trim
                ' With no Mark radio checked, All is stored, the same default InitControl shows
                ' for unknown values.
                Select Case True
                    Case radMarkOn.Checked
                        .Mark = QuotationReportData.enmMark.MarkOn
                    Case radoMarkOff.Checked
                        .Mark = QuotationReportData.enmMark.MarkOff
                    Case Else
                        .Mark = QuotationReportData.enmMark.All
                End Select

                .Inpman = txtInpman.Text.Trim

                '固定
                .SortTokskCd = chkSortTokskCd.Checked
                .SokudenPreviewOn = chkSokudenPreviewOn.Checked
            End With

            SetJoken = 0

        Catch ex As Exception
            Dim objStackTrace As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() & ControlChars.NewLine & ControlChars.NewLine & objStackTrace.GetMethod().ReflectedType.ToString() & ControlChars.NewLine & objStackTrace.GetMethod().Name
        End Try
    End Function
#End Region

#Region "基本型格納処理"
    ''' <summary>
    ''' 見積日・開始日From To値物理チェック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtDenYmdFr_Validated(sender As Object, e As EventArgs) Handles txtDenYmdFr.Validated, txtStartYmdFr.Validated
        ' Shared by both From boxes, and called from btnOk_Click as well; the sender decides which
        ' From/To pair is adjusted.
        Dim txtYmdFr As Ctl_GcColorDate
        Dim txtYmdTo As Ctl_GcColorDate

        If sender Is txtStartYmdFr Then
            txtYmdFr = txtStartYmdFr
            txtYmdTo = txtStartYmdTo
        Else
            txtYmdFr = txtDenYmdFr
            txtYmdTo = txtDenYmdTo
        End If

        ' Trimmed string comparison: an empty To is less than any non-empty From, so it gets
        ' filled in, while an empty From never changes To.
        If Trim(txtYmdTo.Text) < Trim(txtYmdFr.Text) Then
            txtYmdTo.Text = txtYmdFr.Text
        End If
    End Sub
#End Region

#Region "共有設定表示処理"
    ''' <summary>
    ''' Each click passes the opposite of the current state, which keeps m_IsDispJoken1 in step with
    ''' the layout.
    ''' </summary>
    Private Sub btnKyouyu_Click(sender As Object, e As EventArgs) Handles btnKyouyu.Click

        DispJoken1(Not m_IsDispJoken1)
    End Sub

    Private Sub DispJoken1(ByVal PI_IsDisp As Boolean)

        Dim intHeight As Integer

        '非表示の場合に縮める高さを求める
        intHeight = m_Height_Joken1 - 20

        ' Moves are relative, so each call must flip the state. Example: a full height of 180
        ' gives a shift of 160, so showing grows the form by 160 and moves grpJoken2-4 and Panel1
        ' down 160, and hiding sets the group to 20 and moves everything back up 160.
        If PI_IsDisp = True Then
            '可視

            '共有設定パンルの高さを表示状態にする
            grpJoken1.Height = m_Height_Joken1

            'ボタン文字
            btnKyouyu.Text = "非表示"

            'フォームの高さを元に戻す
            Me.Height = Me.Height + intHeight

            '詳細設定欄の位置を下にする
            grpJoken2.Location = New System.Drawing.Point(grpJoken2.Location.X, grpJoken2.Location.Y + intHeight)
            ' grpJoken3 and grpJoken4 move by the same amount as grpJoken2, keeping their spacing.
            grpJoken3.Location = New System.Drawing.Point(grpJoken3.Location.X, grpJoken3.Location.Y + intHeight)
            grpJoken4.Location = New System.Drawing.Point(grpJoken4.Location.X, grpJoken4.Location.Y + intHeight)

            '決定・キャンセルボタン欄の位置を下にする
            Panel1.Location = New System.Drawing.Point(Panel1.Location.X, Panel1.Location.Y + intHeight)

            ' Recorded last, after the layout change, so btnKyouyu's next click reverses it.
            m_IsDispJoken1 = True
        Else
            '非表示

            '共有設定パンルの高さを非表示状態にする
            grpJoken1.Height = 20

            'ボタン文字
            btnKyouyu.Text = "表示"

            'フォームの高さを上に縮める
            Me.Height = Me.Height - intHeight

            '詳細設定欄の位置を上にする
            grpJoken2.Location = New System.Drawing.Point(grpJoken2.Location.X, grpJoken2.Location.Y - intHeight)
            ' The same upward shift is applied to each group below, keeping their relative
            ' positions.
            grpJoken3.Location = New System.Drawing.Point(grpJoken3.Location.X, grpJoken3.Location.Y - intHeight)
            grpJoken4.Location = New System.Drawing.Point(grpJoken4.Location.X, grpJoken4.Location.Y - intHeight)

            '決定・キャンセルボタン欄の位置を上にする
            Panel1.Location = New System.Drawing.Point(Panel1.Location.X, Panel1.Location.Y - intHeight)

            ' Recorded last so the next toggle expands the group again.
            m_IsDispJoken1 = False
        End If

    End Sub
#End Region

End Class
