Imports System.ComponentModel
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

Partial Public Class OrderReferenceForm
    Inherits CommonBaseForm

    '=========================================================================================
    '   コントロール宣言
    '=========================================================================================
#Region "コントロール宣言"

#End Region

    '=========================================================================================
    '   定数宣言
    '=========================================================================================
#Region "定数宣言"

#End Region

    '=========================================================================================
    '   変数宣言
    '=========================================================================================
#Region "変数宣言"

#End Region

    '=========================================================================================
    '   フォームイベント
    '=========================================================================================
#Region "フォームイベント"

    Private Sub OrderReferenceForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim Msg As String = ""
        Dim strIniWk As String = ""
        Dim blnSetIniInfo As Boolean = False

        Try

            '起動元ページのHWNDをアクティブ表示中フォームとして保存
            If AppColors.FK01_UpdateActivePG(AppColors.gstrPgID, Me.Handle, Msg) < 0 Then Exit Sub

            '自動ｷｰ退避処理
            If SetShortcutsAll(Msg) <> 0 Then Exit Sub

            '伝票起動時に表示する欄を設定
            If DispSetting_By_DenpyoKinou(Msg) <> 0 Then Exit Sub

            'ヘッダー部の高さを縮める
            If ShrinkHeaderPanel(Msg) <> 0 Then Exit Sub

            'スプレッド初期化
            If SpdInitialize(Msg) <> 0 Then Exit Sub

            '画面の大きさを復元
            If IniFileHelper.Com05_IniGet(AppColors.gstrMyPgIniFullPath, Me.Name, "WindowState", strIniWk) = 0 Then
                ' IsNumeric guards CInt, which throws on text such as an empty value from a
                ' missing key.
                If IsNumeric(strIniWk) Then
                    Select Case CInt(strIniWk)
                        ' FormWindowState is 0 for Normal, 1 for Minimized and 2 for Maximized. A
                        ' form closed while minimized is not restored minimized, and its saved
                        ' bounds are not read either, so it opens at its designer size and
                        ' position.
                        Case 1
                            '最小化の保存
                        Case 2
                            '最大化の保存
                            Me.WindowState = FormWindowState.Maximized
                        ' State 0 and any other number restore the bounds. Each key is read on its
                        ' own, so a missing or non-numeric value keeps the designer value for that
                        ' edge only.
                        Case Else
                            '通常サイズの保存
                            If IniFileHelper.Com05_IniGet(AppColors.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strIniWk) = 0 Then
                                If IsNumeric(strIniWk) Then
                                    Me.Left = CInt(strIniWk)
                                End If
                            End If
                            If IniFileHelper.Com05_IniGet(AppColors.gstrMyPgIniFullPath, Me.Name, "GamenTop", strIniWk) = 0 Then
                                If IsNumeric(strIniWk) Then
                                    Me.Top = CInt(strIniWk)
                                End If
                            End If
                            If IniFileHelper.Com05_IniGet(AppColors.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strIniWk) = 0 Then
                                If IsNumeric(strIniWk) Then
                                    Me.Width = CInt(strIniWk)
                                End If
                            End If
                            If IniFileHelper.Com05_IniGet(AppColors.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strIniWk) = 0 Then
                                If IsNumeric(strIniWk) Then
                                    Me.Height = CInt(strIniWk)
                                End If
                            End If
                    End Select
                End If
            End If

            'フォント調整
            m_fntBold = New System.Drawing.Font(btnMoveFirst.Font, btnMoveFirst.Font.Style Or FontStyle.Bold)
            m_fntUnBold = New System.Drawing.Font(btnMoveFirst.Font, btnMoveFirst.Font.Style Xor FontStyle.Bold)

            '変数とコントロールの初期化
            m_nDataNo = 0
            txtHtuNo.Text = ""
            _orderNoLabel.Text = ""
            lblSirskCd.Text = ""
            m_Sirsk.Initialize(False)
            lblSirskNm.Text = ""
            TaxKindLabel.Text = ""

            '起動引数からハンドル値を取得
            If AppColors.gstrAddParam.Length >= 2 Then
                ' The second startup argument is the caller's window handle. It stays 0 when
                ' absent or not numeric, and FormClosing then skips bringing the caller to the
                ' front.
                If IsNumeric(AppColors.gstrAddParam(1)) Then m_Yobidasimoto_Handle = CInt(AppColors.gstrAddParam(1))
            End If


            ' The third startup argument must be a number. Only then is a record shown and
            ' blnSetIniInfo set; otherwise Msg is filled and Finally switches to InitErr.
            If AppColors.gstrAddParam.Length >= 3 AndAlso IsNumeric(AppColors.gstrAddParam(2)) Then
                SubModeQuickDsp(CInt(AppColors.gstrAddParam(2)))
                ' The log is written after SubModeQuickDsp so it records the order number and
                ' supplier code that were just loaded.
                AppColors.FK01_WriteOpeLog("表示", "発注No: " & txtHtuNo.Text & ", 仕入先コード: " & lblSirskCd.Text)
                blnSetIniInfo = True
            Else
                Msg = "システムエラーです。" & vbCrLf & "起動引数（データNo）を指定せずにこの画面を呼出されました。"
            End If

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this handler itself, so the message names Load, not
            ' the method that threw.
            Dim ST As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            Msg = ex.Message & vbCrLf & vbCrLf & ST.GetMethod().ReflectedType.ToString & vbCrLf & ST.GetMethod().Name
        Finally
            ' Finally also runs after every early Exit Sub above, so any failed start-up step,
            ' exception or missing data number leaves the form in InitErr mode.
            If Not blnSetIniInfo Then
                SubChangeMode(MyMode.InitErr)
            End If
            If Msg <> "" Then
                ' The form is shown before the message box, so the message appears over this
                ' window while Load is still running.
                Me.Show()
                MessageBox.Show(Msg, "発注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub OrderReferenceForm_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged
        ' Disabling the form anywhere shows the wait cursor and starts the progress animation.
        ' Enabling it again stops both.
        If Me.Enabled Then
            Cursor = Cursors.Default
            Me.Ani_ProgressRev1.EndDsp()
        Else
            Cursor = Cursors.WaitCursor
            Me.Ani_ProgressRev1.StartDsp()
        End If
    End Sub

    Private Sub OrderReferenceForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Moving focus to the button first takes it off the order-number box, so its
                ' Validating runs before the record move, just as it would for a mouse click.
                If e.Control And btnMoveFirst.Enabled Then
                    e.Handled = True
                    btnMoveFirst.Focus()
                    SubMoveBtnSyori(btnMoveFirst)
                End If
            Case Keys.Left
                If e.Control And btnMovePrevious.Enabled Then
                    e.Handled = True
                    btnMovePrevious.Focus()
                    SubMoveBtnSyori(btnMovePrevious)
                End If
            Case Keys.Right
                If e.Control And btnMoveNext.Enabled Then
                    e.Handled = True
                    btnMoveNext.Focus()
                    SubMoveBtnSyori(btnMoveNext)
                End If
            Case Keys.Down
                If e.Control And btnMoveLast.Enabled Then
                    e.Handled = True
                    btnMoveLast.Focus()
                    SubMoveBtnSyori(btnMoveLast)
                End If
        End Select
    End Sub

    Private Sub OrderReferenceForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try

            '終了操作をログ出力
            AppColors.FK01_WriteOpeLog("終了", "")

            '発注参照を終了する
            PurchaseOrderLookup.EndSansyo()

            '画面の大きさを保存
            IniFileHelper.Com05_IniSet(AppColors.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))
            IniFileHelper.Com05_IniSet(AppColors.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
            IniFileHelper.Com05_IniSet(AppColors.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
            IniFileHelper.Com05_IniSet(AppColors.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
            IniFileHelper.Com05_IniSet(AppColors.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))

            '起動元フォームを最前面にする
            If m_Yobidasimoto_Handle <> 0 Then
                AppColors.FK01_FncToTopGamenEx(CType(m_Yobidasimoto_Handle, IntPtr), "")
            End If

        Catch ex As Exception
            '閉じる　処理中のため、Try内で何かあっても何もしない
        End Try

    End Sub

#End Region

    '=========================================================================================
    '   コントロール系イベント
    '=========================================================================================
#Region "コントロール系イベント"

    Private Sub NrmCtrl_DropDownOpening(sender As Object, e As DropDownOpeningEventArgs) Handles txtHtuNo.DropDownOpening
        ' Cancelling the built-in dropdown makes the side button act like F4, which opens the
        ' order search list instead.
        e.Cancel = True
        Dim MyKey As KeyEventArgs = New KeyEventArgs(Keys.F4)

        '発注参照
        If CType(sender, Control).Name = txtHtuNo.Name Then txtHtuNo_KeyDown(sender, MyKey)

    End Sub

    Private Sub NrmCtl_GotFocus(sender As Object, e As EventArgs) Handles _
        txtHtuNo.GotFocus, _
        btnMemo.GotFocus, _
        btnMoveFirst.GotFocus, btnMovePrevious.GotFocus, btnMoveLast.GotFocus, btnMoveNext.GotFocus, _
        btnF5.GotFocus, btnF6.GotFocus, btnF7.GotFocus, btnF8.GotFocus, btnF9.GotFocus, btnF10.GotFocus, btnF11.GotFocus, btnF12.GotFocus

        ShowSetumei(CType(sender, Control).Name, -1, -1)

    End Sub

    Private Sub NrmCtl_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles btnMemo.KeyDown

        'コンボボックスがドロップダウン中でないこと
        If Not ControlDefinitions.GetCustomControlIsDroppedDown(sender) Then
            Select Case e.KeyCode
                Case Keys.Enter '改行キー操作

                    '通常操作（スペースキーと同じ動き）
                    e.Handled = True
                    ' Shift+Enter moves backward. The last argument turns on wrap, so focus cycles
                    ' past the last control.
                    Me.SelectNextControl(DirectCast(sender, Control), Not e.Shift, DirectCast(sender, Control).TabStop, True, True)

            End Select
        End If

    End Sub

    Private Sub txtNrmCtrl_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtHtuNo.KeyPress

        '全角スペース
        If e.KeyChar = "　" Then
            e.Handled = True
            Dim MyKey As KeyEventArgs = New KeyEventArgs(Keys.Space)
            If CType(sender, Control).Name = txtHtuNo.Name Then txtHtuNo_KeyDown(sender, MyKey)
        End If

    End Sub

    Private Sub txtHtuNo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtHtuNo.KeyDown

        Dim arTypData As List(Of PurchaseOrderLookup.OrderRecord) = New List(Of PurchaseOrderLookup.OrderRecord)

        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                ' e is passed as Nothing, so the Validating handler must never read or cancel
                ' through e.
                txtHtuNo_Validating(sender, Nothing)
                ' The search list opens only when validation left the box blank, either because
                ' nothing was typed or because the typed number was not found.
                If Trim(txtHtuNo.Text) = "" Then
                    Dim rc As Integer = PurchaseOrderLookup.ShowSansyo(Me, arTypData, PurchaseOrderLookup.genmFK03InitialCond_NyuukaFl.Any, 6, False, False, PurchaseOrderLookup.genmFK03HtuInitialCond_LogData.Include)
                    AppColors.FK01_FncToTopGamen(Me.Handle, "")
                    ' rc = 0 is taken to mean at least one record came back; element 0 is read
                    ' without a count check.
                    If rc = 0 Then
                        With arTypData(0)
                            txtHtuNo.Text = .HTU_NO
                            ' Clearing Modified stops the next Validating from querying the same
                            ' number again.
                            txtHtuNo.Modified = False
                            m_nDataNo = .HDATA_NO
                            _orderNoLabel.Text = .JYU_NO
                            lblSirskCd.Text = .SIRSK_CD
                            lblSirskNm.Text = .SIRSK_NM1 & " " & .SIRSK_NM2
                            SetZeiKbnText(.GENKAKE_FL, .TAX_PROC_FL)
                        End With
                        m_bAutoDenpyoBox = True
                    Else
                        m_bAutoDenpyoBox = False
                    End If
                End If
                If Trim(txtHtuNo.Text) <> "" Then
                    SubModeRirekiDsp()
                End If
            Case Keys.Space, Keys.F4
                ' A read-only box ignores Space and F4 and leaves the key unhandled.
                If txtHtuNo.ReadOnly Then Exit Sub
                e.Handled = True
                Dim rc As Integer = PurchaseOrderLookup.ShowSansyo(Me, arTypData, PurchaseOrderLookup.genmFK03InitialCond_NyuukaFl.Any, 6, False, False, PurchaseOrderLookup.genmFK03HtuInitialCond_LogData.Include)
                AppColors.FK01_FncToTopGamen(Me.Handle, "")
                If rc = 0 Then
                    txtHtuNo.Text = arTypData(0).HTU_NO
                    txtHtuNo.Modified = False
                    m_nDataNo = arTypData(0).HDATA_NO
                    With arTypData(0)
                        _orderNoLabel.Text = .JYU_NO
                        lblSirskCd.Text = .SIRSK_CD
                        lblSirskNm.Text = .SIRSK_NM1 & " " & .SIRSK_NM2
                        SetZeiKbnText(.GENKAKE_FL, .TAX_PROC_FL)
                    End With

                    'フォーカスがコントロール間移動した際やEnterキー押下時に自動承認ウィンドウが表示されない対応
                    m_bAutoDenpyoBox = True
                    SubModeRirekiDsp()

                Else
                    m_bAutoDenpyoBox = False
                End If
        End Select

    End Sub

    Private Sub txtHtuNo_Validating(sender As Object, e As CancelEventArgs) Handles txtHtuNo.Validating

        Dim Msg As String = ""
        Dim rc As Integer

        Dim arTypData As List(Of PurchaseOrderLookup.OrderRecord) = New List(Of PurchaseOrderLookup.OrderRecord)

        '内容が変更されている/重複チェックが済んでいないフィールドでなければ何もしない
        If txtHtuNo.Modified = False Then Exit Sub

        If txtHtuNo.Text <> "" Then

            '入力された値が使用できるものか調べる
            rc = PurchaseOrderLookup.GetDenpyoLstWithLog(Me.txtHtuNo.Text, arTypData, Msg)
            If rc = 0 Then
                Dim idx As Integer = 0

                '件数チェック
                If arTypData.Count > 1 Then
                    '複数件存在する場合にウィンドウを表示して選択された行を選択
                    '   選択されなかった場合はNo0と見なす
                    ShowSansyoForHtuNo(arTypData, idx)

                End If

                With arTypData(idx)
                    '正常
                    txtHtuNo.Text = .HTU_NO

                    '↓都度発注の追加
                    m_nDataNo = .HDATA_NO
                    _orderNoLabel.Text = .JYU_NO
                    lblSirskCd.Text = .SIRSK_CD
                    lblSirskNm.Text = .SIRSK_NM1 & " " & .SIRSK_NM2
                    SetZeiKbnText(.GENKAKE_FL, .TAX_PROC_FL)

                End With

            Else
                '正常なし
                txtHtuNo.Text = ""

                '↓都度発注の追加
                m_nDataNo = 0
                _orderNoLabel.Text = ""
                lblSirskCd.Text = ""
                lblSirskNm.Text = ""
                TaxKindLabel.Text = ""

                ' rc 15 means no data, and the fields are cleared silently. Any other non-zero rc
                ' shows Msg.
                If rc <> 15 Then
                    'データなし(rc = 15)ならメッセージは表示しない
                    MessageBox.Show(Msg, "発注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

            End If

        Else

            '未入力
            txtHtuNo.Text = ""

            'フィールド情報クリア
            '↓都度発注の追加
            m_nDataNo = 0
            _orderNoLabel.Text = ""
            lblSirskCd.Text = ""
            lblSirskNm.Text = ""
            TaxKindLabel.Text = ""

        End If

        ' Modified is reset on every path, including the clear paths, so leaving the box again
        ' does not query again.
        txtHtuNo.Modified = False

    End Sub

    Private Sub btnMemo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnMemo.Click

        Dim Msg As String = ""
        Dim frmWk As PurchaseOrderMemoForm = Nothing

        Try

            '画面生成・モーダル表示
            frmWk = New PurchaseOrderMemoForm

            ' The dialog is disposed and cleared here, so Finally disposes it only when ShowDialog
            ' or Dispose threw.
            frmWk.ShowDialog(Me)
            frmWk.Dispose()
            frmWk = Nothing

            'フォーカス戻し
            Me.SelectNextControl(btnMemo, True, True, True, True)

        Catch ex As Exception
            Dim ST As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            Msg = ex.Message & vbCrLf & vbCrLf & ST.GetMethod().ReflectedType.ToString & vbCrLf & ST.GetMethod().Name
        Finally
            If Not frmWk Is Nothing Then
                Try
                    frmWk.Dispose()
                    frmWk = Nothing
                Catch ex As Exception
                    '後処理　処理中のため、Try内で何かあっても何もしない
                End Try
            End If
            If Msg <> "" Then
                MessageBox.Show(Msg, "発注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub SpreadView_GotFocus(sender As Object, e As EventArgs) Handles _spreadView.GotFocus
        ShowSetumei(CType(sender, Control).Name, -1, -1)
    End Sub

    Private Sub btnMove_Click(sender As Object, e As EventArgs) Handles btnMoveFirst.Click, btnMovePrevious.Click, btnMoveLast.Click, btnMoveNext.Click
        SubMoveBtnSyori(DirectCast(sender, Button))
    End Sub

#End Region

    '=========================================================================================
    '   F5〜F12押下処理
    '=========================================================================================
#Region "F5〜F12押下処理"

    Protected Overrides Sub SubF5Syori()
    End Sub

    ''' <summary>
    ''' F6 is the only function key here with an action. It resets the screen to its initial mode.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()
        '全クリ後のモード設定
        SubModeInit()
    End Sub

    Protected Overrides Sub SubF7Syori()
    End Sub

    Protected Overrides Sub SubF8Syori()
    End Sub

    Protected Overrides Sub SubF9Syori()
    End Sub

    Protected Overrides Sub SubF10Syori()
    End Sub

    Protected Overrides Sub SubF11Syori()
    End Sub

#End Region

    '=========================================================================================
    '   その他処理
    '=========================================================================================
#Region "引継ぎ項目データ取得"

#Region "通常コントロール設定"

    ''' <summary>
    ''' （ローカル処理）画面項目の初期設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetNrmCtlProperty()
        With txtHtuNo
            .Format = AppColors.gusrEditerCharSet_DenNo.Format
            .ImeMode = AppColors.gusrEditerCharSet_DenNo.ImeMode
            ' Order numbers longer than 9 characters cannot be typed.
            .MaxLength = 9
        End With

        '全てのコントロールについて実行すると時間がかかり過ぎるので
        '以下の場所のコントロールのみ対象とする
        'グループボックス
        InitChildCtrlAllowDrop(grpKey)

    End Sub

    ''' <summary>
    '''  引数として渡された子項目のDropイベントに共通処理を設定する
    ''' </summary>
    ''' <param name="PI_Container"></param>
    ''' <remarks></remarks>
    Private Sub InitChildCtrlAllowDrop(ParamArray PI_Container() As Control)
        ' Panels and GroupBoxes are searched recursively. Only colour text boxes whose first side
        ' button is visible get AllowDrop on their dropdown.
        For i As Integer = 0 To PI_Container.Length - 1
            For Each ctlUser As Control In PI_Container(i).Controls
                'スイッチステートメントの中ではパターンが単一でないとthenに遷移しないので以下のようにしておく
                Select Case True
                    Case TypeOf ctlUser Is Ctl_GcColorText
                        If CType(ctlUser, Ctl_GcColorText).SideButtons.Count > 0 AndAlso
                           CType(ctlUser, Ctl_GcColorText).SideButtons(0).Visible Then
                            CType(ctlUser, Ctl_GcColorText).DropDown.AllowDrop = True
                        End If
                    Case TypeOf ctlUser Is Panel,
                         TypeOf ctlUser Is GroupBox
                        'Panel又はGroupBoxの場合再起呼び出し
                        If ctlUser.HasChildren Then
                            InitChildCtrlAllowDrop(ctlUser)
                        End If
                End Select
            Next
        Next
    End Sub

#End Region

#Region "スプレッド設定"

    ''' <summary>
    ''' スプレッド初期設定
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーMSG</param>
    ''' <returns>0:成功 0以外:失敗</returns>
    ''' <remarks></remarks>
    Private Function SpdMakeNamedStyle(ByRef PO_ErrMsg As String) As Integer

        ' -255 stays the result unless every style is added. Exit Try skips straight to Return
        ' with the helper's message in PO_ErrMsg.
        Dim rc As Integer = -255

        Try
            '*-----------*
            '  初期設定
            '*-----------*
            PO_ErrMsg = ""

            '*-----------*
            'スタイル追加
            '*-----------*
            'チェック
            If SpdComm.AddNamedStyle_CheckBox(_spreadView, C_STYLENAME_CHK, PO_ErrMsg, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If

            '文字(LEFT/中央揃え)
            If SpdComm.AddNamedStyle_Text(_spreadView, C_STYLENAME_TEXT, PO_ErrMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If

            '文字(中央/中央揃え)
            If SpdComm.AddNamedStyle_Text(_spreadView, C_STYLENAME_TEXT_MID, PO_ErrMsg, 255, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If

            '文字(RIGHT)
            If SpdComm.AddNamedStyle_Text(_spreadView, C_STYLENAME_TEXT_RIGHT, PO_ErrMsg, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If

            '年月日(年は西暦/中央揃え)
            If SpdComm.AddNamedStyle_DateTime(_spreadView, C_STYLENAME_YMD, PO_ErrMsg, CellType.DateTimeFormat.ShortDate, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If

            '金額
            If SpdComm.AddNamedStyle_Currency(_spreadView, C_STYLENAME_KIN, 0, CDbl(-99999999999), CDbl(99999999999), True, PO_ErrMsg, True, True, True,
                             CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.Default) <> 0 Then
                Exit Try
            End If

            '精度なし(小数点なし)【ゼロ表示】(-999,999,999 ～ 999,999,999)
            If SpdComm.AddNamedStyle_Currency(_spreadView, C_STYLENAME_INTEGER, 0, CDbl(-999999999), CDbl(999999999), False, PO_ErrMsg, True, True, True,
                             CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.Default) <> 0 Then
                Exit Try
            End If

            '精度なし(小数点なし)【ゼロ非表示】(-999,999,999 ～ 999,999,999)
            If SpdComm.AddNamedStyle_Currency(_spreadView, C_STYLENAME_INTEGER_HIDE_ZERO, 0, CDbl(-999999999), CDbl(999999999), False, PO_ErrMsg, False, True, True,
                             CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.Hide) <> 0 Then
                Exit Try
            End If

            '数量
            If SpdComm.AddNamedStyle_Currency(_spreadView, C_STYLENAME_SUR, AppColors.gKetaSUR_SYOSU_DISP, -9999999, 9999999, True, PO_ErrMsg, True, True, True,
                             CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.Default) <> 0 Then
                Exit Try
            End If

            '重量
            If SpdComm.AddNamedStyle_Currency(_spreadView, C_STYLENAME_JUR, AppColors.gKetaJUR_SYOSU_DISP, -9999999, 9999999, True, PO_ErrMsg, True, True, True,
                             CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.Default) <> 0 Then
                Exit Try
            End If

            '単価
            If SpdComm.AddNamedStyle_Currency(_spreadView, C_STYLENAME_TANKA, AppColors.gKetaTANKA_SYOSU_DISP, CDbl(-999999999), CDbl(999999999), True, PO_ErrMsg, True, True, True,
                             CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.Default) <> 0 Then
                Exit Try
            End If

            rc = 0

        Catch ex As Exception
            Dim ST As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & ST.GetMethod().ReflectedType.ToString & vbCrLf & ST.GetMethod().Name
        End Try

        Return rc

    End Function

#End Region

#End Region

End Class
