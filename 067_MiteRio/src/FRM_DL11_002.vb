''' <summary>
''' Settings dialog that edits the shared print-condition object MDL_DL11_Main.m_Joken and the
''' printer for each of six slip types. The constructor fills the controls from m_Joken
''' (InitControl), fills the six printer combo boxes from the installed printers and the INI file
''' (InitPrinter), then collapses the shared-settings group. On OK (button or F5), the range
''' handlers re-run, ErrCheck validates, SetJoken copies the controls back into m_Joken, each
''' selected printer is written to the INI section also read at startup, and the shared part is
''' saved before the form closes with DialogResult.OK. Every helper returns 0 on success or -255 on
''' failure and passes any exception text back through its ByRef message.
''' </summary>
Public Class FRM_DL11_002
    '========================================================================================
    'プロパティ
    '========================================================================================
    Private m_Height_Joken1 As Integer                   '条件部１の高さ
    ''' <summary>
    ''' Starts False so the constructor's DispJoken1 call collapses the group; DispJoken1 keeps it
    ''' in step with what is shown, and btnKyouyu toggles it.
    ''' </summary>
    Private m_IsDispJoken1 As Boolean = False            '条件部１(共有設定)を表示状態であるか否かを表す


    ''' <summary>
    ''' Six combo boxes (indexes 0 to 5) in a fixed order; index idx must match
    ''' MDL_DL11_Main.m_iniKeyPrinterNm(idx) in both InitPrinter and btnOk_Click, or printers are
    ''' read from and saved to the wrong key.
    ''' </summary>
    Private m_cboPrinter(5) As Ctl_GcColorCombo     'プリンタコンボボックス配列

    Public Sub New()

        Const FCNAME As String = "FRM_DL11_002.New"

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strErrMsg As String = ""

        ' Any failure leaves strErrMsg non-empty, and the Finally block then shows it and sets
        ' DialogResult.Abort so the caller can tell the dialog did not open properly.
        Try
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            ' The array must be filled before InitPrinter, which reaches each combo only through
            ' m_cboPrinter.
            m_cboPrinter(0) = cboPrinter_Sei
            m_cboPrinter(1) = cboPrinter_Hikae
            m_cboPrinter(2) = cboPrinter_Juryo
            m_cboPrinter(3) = cboPrinter_Seiq
            m_cboPrinter(4) = cboPrinter_Nouhin_Kari
            m_cboPrinter(5) = cboPrinter_Juryo_Kari

            ' On a -255 result the helper has already put the exception text into strErrMsg, so
            ' Exit Try leads straight to the message and Abort in Finally.
            If InitControl(strErrMsg) < 0 Then
                Exit Try
            End If
            If InitPrinter(strErrMsg) < 0 Then
                Exit Try
            End If

            ' Captured while grpJoken1 still has its full layout height; DispJoken1 works out its
            ' shift from this value, so it must be stored before the first DispJoken1 call.
            m_Height_Joken1 = grpJoken1.Height    '共有設定部の高さを記憶（表示サイズ変更用）

            DispJoken1(m_IsDispJoken1)        '共有設定部を非表示に

            Me.ActiveControl = txtJyuNoFr

        Catch ex As Exception
            ' Frame 0 of a trace built inside the handler is the current method, so the message
            ' names this class and method after the exception text.
            Dim st As New StackTrace()      'スタックトレースオブジェクトの作成
            Dim sf As StackFrame = st.GetFrame(0)  'フレームオブジェクトを作成
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Escape acts like Cancel and F5 like OK. Keys are ignored while a custom drop-down is open,
    ''' so Escape can close the list without closing the form, and also while the form is disabled.
    ''' </summary>
    Private Sub FRM_DL11_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then      'ドロップダウン中は関与しない
            Return
        End If
        If Me.Enabled = False Then Exit Sub
        With e
            Select Case .KeyCode
                Case Keys.Escape
                    .Handled = True
                    Call btnCancel_Click(Nothing, Nothing)
                Case Keys.F5
                    .Handled = True
                    Call btnOk_Click(Nothing, Nothing)
            End Select
        End With
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click

        Const FCNAME As String = "btnOk_Click"

        Dim strErrMsg As String = ""

        Try
            ' The Validated handlers run directly, because focus may still be in a range box when
            ' OK is pressed. This pads the order numbers and fills empty To values before ErrCheck
            ' compares them.
            Call txtJyuNoFr_Validated(Nothing, Nothing)      '受注Noのバリデート呼び出し
            Call txtJyuNoTo_Validated(Nothing, Nothing)      '受注Noのバリデート呼び出し
            Call txtStartYmdFr_Validated(txtStartYmdFr, Nothing)     '開始日のバリデート呼び出し

            ' If ErrCheck finds a bad range, it shows its own message and leaves strErrMsg empty.
            ' The form stays open with no second message and no Abort.
            If ErrCheck(strErrMsg) < 0 Then
                Exit Try
            End If

            If SetJoken(strErrMsg) < 0 Then
                Exit Try
            End If

            ' Reached only after validation and SetJoken succeed, so the log line records a save
            ' that has taken effect in m_Joken.
            FK01.FK01_WriteOpeLog("設定", "詳細設定の保存")

            '入力されたプリンタをINIファイルに書き出す
            For idx As Integer = 0 To 6 - 1
                ' Index idx must match between m_cboPrinter and m_iniKeyPrinterNm. If no item is
                ' selected, the printer stored before is kept.
                If m_cboPrinter(idx).SelectedItem IsNot Nothing Then
                    ' The INI section is the form name with "002" replaced by "001" (FRM_DL11_002
                    ' becomes FRM_DL11_001), the same section InitPrinter reads, so the next
                    ' opening of this dialog selects these printers again.
                    Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001", 1), MDL_DL11_Main.m_iniKeyPrinterNm(idx), m_cboPrinter(idx).SelectedItem.Text)
                End If
            Next

            '共有部分をINIファイルに書き出す
            Call SlipPrintQuery.WriteUnyo_Kyoyu()

            ' DialogResult is set before Close so the caller sees OK, whereas Cancel and Escape
            ' just close the form.
            Me.DialogResult = DialogResult.OK

            Me.Close()

        Catch ex As Exception
            Dim st As New StackTrace()      'スタックトレースオブジェクトの作成
            Dim sf As StackFrame = st.GetFrame(0)  'フレームオブジェクトを作成
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Trims the free-text boxes in place, then checks that each From/To pair is in order when both
    ''' ends are given. A bad pair moves focus to its To box and shows a message, returning -255
    ''' with PO_ErrMsg still empty; PO_ErrMsg is set only when an exception occurs.
    ''' </summary>
    Private Function ErrCheck(ByRef PO_ErrMsg As String) As Integer
        '機能:エラーチェック
        '引数:PO_ErrMsg　OUT エラーメッセージ
        '戻値:0:正常 -255:異常

        Const FCNAME As String = "ErrCheck"      '機能名称
        Dim iRtn As Integer = -255    '戻り値　0:正常 -255:異常

        Try
            'エラーメッセージの初期化
            PO_ErrMsg = ""

            '文字列中のスペースをカット
            txtNonyuNm.Text = Trim(txtNonyuNm.Text)
            ' These trimmed values are what SetJoken later stores, so the stored criteria never
            ' have leading or trailing spaces.
            txtTokskTno.Text = Trim(txtTokskTno.Text)
            txtTekiyo.Text = Trim(txtTekiyo.Text)
            txtHinNm.Text = Trim(txtHinNm.Text)
            txtKenmei.Text = Trim(txtKenmei.Text)
            txtBikou.Text = Trim(txtBikou.Text)


            '受注Noは指定されているか
            If Trim(txtJyuNoFr.Text) <> "" And Trim(txtJyuNoTo.Text) <> "" Then
                ' The comparison is on text. It follows numeric order because both values have
                ' been right-aligned to width 9: "12" becomes seven spaces plus "12" and "100" six
                ' spaces plus "100", and a space sorts before a digit, so 12 < 100, whereas
                ' unpadded "12" > "100". A blank end (nine spaces after padding) trims to "" and
                ' skips the check.
                If txtJyuNoFr.Text > txtJyuNoTo.Text Then
                    Me.ActiveControl = txtJyuNoTo
                    MessageBox.Show("受注Noの範囲指定が不正です", "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                End If
            End If

            '開始日は指定されているか
            If Trim(txtStartYmdFr.Text) <> "" And Trim(txtStartYmdTo.Text) <> "" Then
                ' Dates are also compared as text, so the check is only as good as the control's
                ' text form sorting in date order; an empty end on either side skips it.
                If txtStartYmdFr.Text > txtStartYmdTo.Text Then
                    Me.ActiveControl = txtStartYmdTo
                    MessageBox.Show("開始日の範囲指定が不正です", "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                End If
            End If


            iRtn = 0 'エラーなし

        Catch ex As Exception
            Dim st As New StackTrace()      'スタックトレースオブジェクトの作成
            Dim sf As StackFrame = st.GetFrame(0)  'フレームオブジェクトを作成
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        End Try

        Return iRtn
    End Function

    ''' <summary>
    ''' For each of the six slip types, the combo gets the full installed printer list and then has
    ''' an entry selected. The INI value is used only through Com02_CheckWanPrinter. When that
    ''' yields a name it is selected; otherwise the selection falls to the name FK04_GetPrinter
    ''' returned through sGetPrinterNm, and failing that to the first entry.
    ''' </summary>
    Private Function InitPrinter(ByRef PO_ErrMsg As String) As Integer
        '機能：プリンタ(コンボボックス)を初期化
        '引数：PO_ErrMsg　OUT エラーメッセージ
        '戻値：0:正常 -255:異常
        Const FCNAME As String = "InitPrinter"
        Dim iRtn As Integer = -255    '戻り値　0:正常 -255:異常
        Dim strIniRet As String = ""
        Try
            Dim cbo As Ctl_GcColorCombo
            For idx As Integer = 0 To 6 - 1 '各プリンタ種類毎に、プリンタコンボボックスの選択項目を決定
                cbo = m_cboPrinter(idx)     'idx番目
                'iniファイルから、前回設定したプリンタ名を取得
                Dim sBackupIniprint_name As String = ""
                Dim sGetPrinterNm As String = ""
                ' A failed read or an empty INI value leaves sBackupIniprint_name as "", which is
                ' then passed on as is.
                If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001", 1), MDL_DL11_Main.m_iniKeyPrinterNm(idx), strIniRet) = 0 And strIniRet <> "" Then
                    sBackupIniprint_name = Trim(strIniRet)
                End If

                Dim sWan As String = Com02.Com02_CheckWanPrinter(sBackupIniprint_name, "", False)    '一太郎用プリンタで、現在のPCにインストールされている一太郎用プリンター名（インストールされていない場合は、"" を返す）

                'インストール済みの一覧を、プリンタコンボボックスに追加
                Dim aryPrinter As String() = FK04.FK04_GetPrinter(sGetPrinterNm)
                ' The list is fetched again for each combo, and each combo gets its own items.
                For i As Integer = 0 To aryPrinter.Length - 1 '追加
                    cbo.AddList(aryPrinter(i), aryPrinter(i))
                Next i

                If sWan <> "" Then
                    FK04.FK04_GetComboSelectIndex(cbo, sWan, True, 0, 1)     '前回設定した一太郎用プリンタがインストールされている場合は、それを選択
                Else
                    FK04.FK04_GetComboSelectIndex(cbo, sGetPrinterNm, True, 0, 1)    'プリンタ一覧取得時に得たプリンタ名を選択
                    ' Only the fallback branch forces the first item; with an empty printer list
                    ' the combo stays unselected, and btnOk_Click then skips saving that slot.
                    If cbo.SelectedIndex = -1 And cbo.Items.Count > 0 Then
                        cbo.SelectedIndex = 0   'いずれも選択されていない場合は、先頭選択
                    End If
                End If
            Next idx


            iRtn = 0 'エラーなし

        Catch ex As Exception
            Dim st As New StackTrace()      'スタックトレースオブジェクトの作成
            Dim sf As StackFrame = st.GetFrame(0)  'フレームオブジェクトを作成
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        End Try

        Return iRtn
    End Function

    ''' <summary>
    ''' Copies each field of MDL_DL11_Main.m_Joken into its control; SetJoken does the reverse,
    ''' field for field, so a new condition needs a line in both.
    ''' </summary>
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer
        '機能：コントロールを初期化
        '引数：PO_ErrMsg　OUT エラーメッセージ
        '戻値：0:正常 -255:異常

        Const FCNAME As String = "InitControl"      '機能名称
        Dim iRtn As Integer = -255    '戻り値　0:正常 -255:異常

        Try
            With MDL_DL11_Main.m_Joken

                '案内文
                txtAnnai.Text = .Annai

                ' Any enum value other than Zero or Space checks the "none" radio button, and
                ' SetJoken maps an unchecked Zero/Space pair back to Nasi.
                Select Case .SurInjiDecZero
                Case SlipPrintQuery.enmInjiDecimalZero.Zero
                    radSurDecInjiZero.Checked = True
                Case SlipPrintQuery.enmInjiDecimalZero.Space
                    radSurDecInjiSpace.Checked = True
                Case Else
                    radSurDecInjiNasi.Checked = True
                End Select
                Select Case .TankaInjiDecZero
                Case SlipPrintQuery.enmInjiDecimalZero.Zero
                    radTankaDecInjiZero.Checked = True
                Case SlipPrintQuery.enmInjiDecimalZero.Space
                    radTankaDecInjiSpace.Checked = True
                Case Else
                    radTankaDecInjiNasi.Checked = True
                End Select

                'chkInjiHinCd
                chkInjiHinCd.Checked = .InjiHinCd

                'chkInjiHinNm2
                chkInjiHinNm2.Checked = .InjiHinNm2
                ' The caption comes from a program-wide title rather than the designer text.
                chkInjiHinNm2.Text = FK01.gstrKIKAKU_TITLE

                'chkInjiKubunKisai
                chkInjiKubunKisai.Checked = .injiKubunKisai
                'chkInjiTaxInvoiceNo
                chkInjiTaxInvoiceNo.Checked = .injiTaxInvoiceNo

                'chkWrOn_Sei
                chkWrOn_Sei.Checked = .WrOn_Sei
                'chkWrOn_Hikae
                chkWrOn_Hikae.Checked = .WrOn_Hikae
                'chkWrOn_Juryo
                chkWrOn_Juryo.Checked = .WrOn_Juryo
                'chkWrOn_Seiq
                chkWrOn_Seiq.Checked = .WrOn_Seiq
                'chkWrOn_NouhiinKari
                chkWrOn_NouhiinKari.Checked = .WrOn_NouhiinKari
                'chkWrOn_JuryoKari
                chkWrOn_JuryoKari.Checked = .WrOn_JuryoKari
                'chkWrOn_Sei_Sd
                chkWrOn_Sei_Sd.Checked = .WrOn_Sei_Sd
                'chkWrOn_Hikae_Sd
                chkWrOn_Hikae_Sd.Checked = .WrOn_Hikae_Sd
                'chkWrOn_Juryo_Sd
                chkWrOn_Juryo_Sd.Checked = .WrOn_Juryo_Sd
                'chkWrOn_Seiq_Sd
                chkWrOn_Seiq_Sd.Checked = .WrOn_Seiq_Sd
                'chkWrOn_NouhiinKari_Sd
                chkWrOn_NouhiinKari_Sd.Checked = .WrOn_NouhiinKari_Sd
                'chkWrOn_JuryoKari_Sd
                chkWrOn_JuryoKari_Sd.Checked = .WrOn_JuryoKari_Sd

                ' Values are assigned as stored; the order numbers keep the 9-wide padding
                ' SetJoken saved, since SetJoken does not trim them.
                txtStartYmdFr.Text = .StartYmdFr
                txtStartYmdTo.Text = .StartYmdTo
                txtJyuNoFr.Text = .JyuNoFr
                txtJyuNoTo.Text = .JyuNoTo
                txtNonyuCd.Text = .NounyuCd
                ' CdCheck runs right after each code is assigned, so each code box is checked
                ' against the loaded value without waiting for the user to edit it.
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
                ' Any value other than MarkOn or MarkOff selects the "all" radio button, matching
                ' the All default in SetJoken.
                Select Case .Mark
                Case SlipPrintQuery.enmMark.MarkOn
                    radMarkOn.Checked = True
                Case SlipPrintQuery.enmMark.MarkOff
                    radoMarkOff.Checked = True
                Case Else
                    radMarkAll.Checked = True
                End Select
                txtInpman.Text = .Inpman
                txtInpman.CdCheck()
                chkPrintKin.Checked = .printKin
                chkSortTokskCd.Checked = .SortTokskCd
                chkSokudenPreviewOn.Checked = .SokudenPreviewOn


                'WebReport 対象にする行を条件に応じて隠す
                If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                    lblWebReport.Visible = True
                    chkWrOn_Sei.Visible = True
                    chkWrOn_Hikae.Visible = True
                    chkWrOn_Juryo.Visible = True
                    chkWrOn_Seiq.Visible = True
                    chkWrOn_NouhiinKari.Visible = True
                    chkWrOn_JuryoKari.Visible = True

                    lblWebReport_Sd.Visible = True
                    chkWrOn_Sei_Sd.Visible = True
                    chkWrOn_Hikae_Sd.Visible = True
                    chkWrOn_Juryo_Sd.Visible = True
                    chkWrOn_Seiq_Sd.Visible = True
                    chkWrOn_NouhiinKari_Sd.Visible = True
                    chkWrOn_JuryoKari_Sd.Visible = True
                Else
                    lblWebReport.Visible = False
                    chkWrOn_Sei.Visible = False
                    chkWrOn_Hikae.Visible = False
                    chkWrOn_Juryo.Visible = False
                    chkWrOn_Seiq.Visible = False
                    chkWrOn_NouhiinKari.Visible = False
                    chkWrOn_JuryoKari.Visible = False

                    lblWebReport_Sd.Visible = False
                    chkWrOn_Sei_Sd.Visible = False
                    chkWrOn_Hikae_Sd.Visible = False
                    chkWrOn_Juryo_Sd.Visible = False
                    chkWrOn_Seiq_Sd.Visible = False
                    chkWrOn_NouhiinKari_Sd.Visible = False
                    chkWrOn_JuryoKari_Sd.Visible = False
                End If

            End With
            iRtn = 0 'エラーなし

        Catch ex As Exception
            Dim st As New StackTrace()      'スタックトレースオブジェクトの作成
            Dim sf As StackFrame = st.GetFrame(0)  'フレームオブジェクトを作成
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        End Try

        Return iRtn
    End Function

    ''' <summary>
    ''' Runs only after ErrCheck succeeds and writes the controls straight into the shared
    ''' MDL_DL11_Main.m_Joken, so later readers of that object see the new conditions even before
    ''' the INI write in btnOk_Click.
    ''' </summary>
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer
        '機能：条件をセット
        '引数：PO_ErrMsg　OUT エラーメッセージ
        '戻値：0:正常 -255:異常

        Const FCNAME As String = "SetJoken"      '機能名称
        Dim iRtn As Integer = -255    '戻り値　0:正常 -255:異常

        Try
            With MDL_DL11_Main.m_Joken
                '案内文
                .Annai = txtAnnai.Text.Trim()

                ' Select Case True takes the first checked radio button; if none is checked, the
                ' value falls to Nasi.
                Select Case True
                Case radSurDecInjiZero.Checked
                    .SurInjiDecZero = SlipPrintQuery.enmInjiDecimalZero.Zero
                Case radSurDecInjiSpace.Checked
                    .SurInjiDecZero = SlipPrintQuery.enmInjiDecimalZero.Space
                Case Else
                    .SurInjiDecZero = SlipPrintQuery.enmInjiDecimalZero.Nasi
                End Select
                Select Case True
                Case radTankaDecInjiZero.Checked
                    .TankaInjiDecZero = SlipPrintQuery.enmInjiDecimalZero.Zero
                Case radTankaDecInjiSpace.Checked
                    .TankaInjiDecZero = SlipPrintQuery.enmInjiDecimalZero.Space
                Case Else
                    .TankaInjiDecZero = SlipPrintQuery.enmInjiDecimalZero.Nasi
                End Select

                'chkInjiHinCd
                .InjiHinCd = chkInjiHinCd.Checked

                'chkInjiHinNm2
                .InjiHinNm2 = chkInjiHinNm2.Checked

                '区分記載請求書
                .injiKubunKisai = chkInjiKubunKisai.Checked

                ' Printing of the tax invoice number follows its check box.
                .injiTaxInvoiceNo = chkInjiTaxInvoiceNo.Checked


                'chkWrOn_Sei
                .WrOn_Sei = chkWrOn_Sei.Checked
                'chkWrOn_Hikae
                .WrOn_Hikae = chkWrOn_Hikae.Checked
                'chkWrOn_Juryo
                .WrOn_Juryo = chkWrOn_Juryo.Checked
                'chkWrOn_Seiq
                .WrOn_Seiq = chkWrOn_Seiq.Checked
                'chkWrOn_NouhiinKari
                .WrOn_NouhiinKari = chkWrOn_NouhiinKari.Checked
                'chkWrOn_JuryoKari
                .WrOn_JuryoKari = chkWrOn_JuryoKari.Checked
                'chkWrOn_Sei_Sd
                .WrOn_Sei_Sd = chkWrOn_Sei_Sd.Checked
                'chkWrOn_Hikae_Sd
                .WrOn_Hikae_Sd = chkWrOn_Hikae_Sd.Checked
                'chkWrOn_Juryo_Sd
                .WrOn_Juryo_Sd = chkWrOn_Juryo_Sd.Checked
                'chkWrOn_Seiq_Sd
                .WrOn_Seiq_Sd = chkWrOn_Seiq_Sd.Checked
                'chkWrOn_NouhiinKari_Sd
                .WrOn_NouhiinKari_Sd = chkWrOn_NouhiinKari_Sd.Checked
                'chkWrOn_JuryoKari_Sd
                .WrOn_JuryoKari_Sd = chkWrOn_JuryoKari_Sd.Checked

                '納品開始年月日_自
                .StartYmdFr = txtStartYmdFr.Text.Trim()
                '納品開始年月日_至
                .StartYmdTo = txtStartYmdTo.Text.Trim()

                '受注№_自
                .JyuNoFr = txtJyuNoFr.Text
                '受注№_至
                .JyuNoTo = txtJyuNoTo.Text

                'NounyuCd
                .NounyuCd = txtNonyuCd.Text.Trim()
                'NounyuNm_Like
                .NounyuNm_Like = txtNonyuNm.Text.Trim()

                'BukaCd
                .BukaCd = txtBukaCd.Text.Trim()

                'TanCd
                .TanCd = txtTantoCd.Text.Trim()

                'Tekiyou_Like
                .Tekiyou_Like = txtTekiyo.Text.Trim()

                '注文No_Like
                .TokskTno_Like = txtTokskTno.Text.Trim()

                'HinCd
                .HinCd = txtHinCd.Text.Trim()

                'HinNm_Like
                .HinNm_Like = txtHinNm.Text.Trim()

                'Kenmei_Like
                .Kenmei_Like = txtKenmei.Text.Trim()

                'Bikou_Like
                .Bikou_Like = txtBikou.Text.Trim()

                'マーク
                Select Case True
                ' Same pattern: MarkOn, then MarkOff, otherwise All.
                Case radMarkOn.Checked
                    .Mark = SlipPrintQuery.enmMark.MarkOn
                Case radoMarkOff.Checked
                    .Mark = SlipPrintQuery.enmMark.MarkOff
                Case Else
                    .Mark = SlipPrintQuery.enmMark.All
                End Select


                'Inpman
                .Inpman = txtInpman.Text.Trim()

                '金額印字
                .printKin = chkPrintKin.Checked

                '得意先コード順
                .SortTokskCd = chkSortTokskCd.Checked

                '即伝時プレビュー
                .SokudenPreviewOn = chkSokudenPreviewOn.Checked

            End With

            iRtn = 0 'エラーなし

        Catch ex As Exception
            Dim st As New StackTrace()      'スタックトレースオブジェクトの作成
            Dim sf As StackFrame = st.GetFrame(0)  'フレームオブジェクトを作成
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        End Try

        Return iRtn
    End Function

    ''' <summary>
    ''' Trims the From order number and right-aligns it to 9 characters so text comparisons follow
    ''' numeric order. If the To box sorts lower, it is overwritten with From; an empty To ("" sorts
    ''' before anything) therefore becomes a copy of From, e.g. From "5" fills both boxes with eight
    ''' spaces and "5".
    ''' </summary>
    Private Sub txtJyuNoFr_Validated(sender As Object, e As EventArgs) Handles txtJyuNoFr.Validated
        '状態：受注Noバリデート
        Const FCNAME As String = "txtJyuNoFr_Validated"

        Me.txtJyuNoFr.Text = Trim(Me.txtJyuNoFr.Text)
        ' Input longer than 9 characters is not cut, so the ordering holds only for numbers of up
        ' to 9 digits.
        Me.txtJyuNoFr.Text = String.Format("{0, " & 9 & "}", Me.txtJyuNoFr.Text)

        If Me.txtJyuNoTo.Text < Me.txtJyuNoFr.Text Then
            Me.txtJyuNoTo.Text = Me.txtJyuNoFr.Text
        End If
    End Sub

    ''' <summary>
    ''' Only pads; it does not push From down when To is lower, so a reversed range is left for
    ''' ErrCheck to reject. An empty To becomes nine spaces, which ErrCheck trims back to blank.
    ''' </summary>
    Private Sub txtJyuNoTo_Validated(sender As Object, e As EventArgs) Handles txtJyuNoTo.Validated
        '状態：受注Noバリデート
        Const FCNAME As String = "txtJyuNoTo_Validated"

        Me.txtJyuNoTo.Text = Trim(Me.txtJyuNoTo.Text)
        Me.txtJyuNoTo.Text = String.Format("{0, " & 9 & "}", Me.txtJyuNoTo.Text)

    End Sub

    ''' <summary>
    ''' The sender is ignored and the two date controls are used directly, so btnOk_Click can call
    ''' this with Nothing for the event arguments. An empty or lower To date is replaced by the From
    ''' text.
    ''' </summary>
    Private Sub txtStartYmdFr_Validated(sender As Object, e As EventArgs) Handles txtStartYmdFr.Validated
        '状態：開始日バリデート
        Const FCNAME As String = "txtStartYmdFr_Validated"

        Dim tmpFr As Ctl_GcColorDate = txtStartYmdFr
        Dim tmpTo As Ctl_GcColorDate = txtStartYmdTo

        If Trim(tmpTo.Text) < Trim(tmpFr.Text) Then
            tmpTo.Text = tmpFr.Text
        End If
    End Sub
    Private Sub btnKyouyu_Click(sender As Object, e As EventArgs) Handles btnKyouyu.Click
        '機能:「共有設定」部を表示または非表示にする
        Const FCNAME As String = "btnKyouyu_Click" '機能名称
        ' Passing the opposite of the current state makes each click alternate between expanded
        ' and collapsed.
        DispJoken1(Not m_IsDispJoken1)
    End Sub
    ''' <summary>
    ''' Expands or collapses grpJoken1 and moves the form height, grpJoken2 to grpJoken4 and Panel1
    ''' by the same amount. The shift is relative, so calls must alternate: calling twice with the
    ''' same value would shift everything twice while m_IsDispJoken1 stays put.
    ''' </summary>
    Private Sub DispJoken1(ByVal PI_IsDisp As Boolean)
        '機能:「共有設定」部を表示または非表示にする
        Const FCNAME As String = "DispJoken1"   '機能名称

        ' Shift is the full height minus the 20-pixel collapsed height, e.g. a 150-pixel group
        ' gives 130: collapsing shrinks the form by 130 and lifts the later groups by 130, and
        ' expanding reverses this exactly.
        Dim iShukusyouShita As Integer = m_Height_Joken1 - 20 '縮小したY方向の大きさ
        If PI_IsDisp = True Then    '表示する
            grpJoken1.Height = m_Height_Joken1   '高さ
            btnKyouyu.Text = "非表示"
            Me.Height = Me.Height + (iShukusyouShita) '全体の高さを拡大

            'Y座標を拡大した分下にずらす
            grpJoken2.Location = New Point(grpJoken2.Location.X, grpJoken2.Location.Y + (iShukusyouShita))
            grpJoken3.Location = New Point(grpJoken3.Location.X, grpJoken3.Location.Y + (iShukusyouShita))
            grpJoken4.Location = New Point(grpJoken4.Location.X, grpJoken4.Location.Y + (iShukusyouShita))
            Panel1.Location = New Point(Panel1.Location.X, Panel1.Location.Y + (iShukusyouShita))

            m_IsDispJoken1 = True
        Else                        '表示しない
            grpJoken1.Height = 20        '高さ
            btnKyouyu.Text = "表示"
            Me.Height = Me.Height - (iShukusyouShita) '全体の高さを縮小

            'Y座標を縮小した分上にずらす
            grpJoken2.Location = New Point(grpJoken2.Location.X, grpJoken2.Location.Y - (iShukusyouShita))
            grpJoken3.Location = New Point(grpJoken3.Location.X, grpJoken3.Location.Y - (iShukusyouShita))
            grpJoken4.Location = New Point(grpJoken4.Location.X, grpJoken4.Location.Y - (iShukusyouShita))
            Panel1.Location = New Point(Panel1.Location.X, Panel1.Location.Y - (iShukusyouShita))

            m_IsDispJoken1 = False
        End If
    End Sub

End Class
