' Drives the delivery-slip print screen's startup, search and result list. On load it either shows
' the normal search screen or, when started with the immediate-slip parameters, runs hidden: it
' searches one sales number, optionally uploads to WebReport, prints and closes. A search runs
' btnSearch_Click, then FncErrCheck, then ReadData, then an optional WebReport user filter, then
' ShowData; these steps share the criteria object m_Joken, the result table m_dtDenpyo and the
' progress form m_frmSyori. Each Integer helper returns 0 on success and -255 on failure after
' showing its own message, so callers just stop on a negative result.
Partial Public Class DeliveryDocumentPrintForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Names under which SetSpdDefine registers cell styles on spdBody; ShowData applies the text
    ''' and right-aligned styles by these same strings, so the two must stay in step.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrencyTextCnter"
    Private Const C_XLS_SHEET_NM_SEI As String = "納品書"

    '即伝時の印刷スキップフラグ
    '　0：WR登録済（印刷有）　1：WR未登録（印刷無）　2：WR対象外（印刷有）

    '------------------------------------------------------------
    '   画面ロードイベント
    '------------------------------------------------------------
    Private Sub FRM_DL11_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strErrMsg As String = ""
        Dim blnPreview As Boolean

        Try
            ' A negative result from registering this program as active aborts the load; any
            ' message the call puts in strErrMsg is then shown by the Finally block.
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strErrMsg) < 0 Then
                Exit Try
            End If

            Call CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            ' Immediate-slip mode needs at least four parameters: index 2 must equal the sales
            ' immediate-slip keyword and index 3 carries the sales data number. With fewer
            ' parameters or another keyword, the normal search screen is initialised instead.
            If gstrAddParam.Length > 3 AndAlso gstrAddParam(2) = "売上即伝" Then
                If gstrAddParam(3).Trim() = "" Then
                    strErrMsg = "即伝発行する売上データNoが指定されていません"
                    Exit Try
                End If

                ' The form is put in the error mode and hidden, because in this mode it only
                ' carries out search, upload and print without the user working on the screen.
                Call SubChangeMode(MyMode.InitErr)
                m_sokuden = True
                Me.Visible = False
                m_Joken.DataNo = gstrAddParam(3)
                rdoHakkoAll.Checked = True
                radKeijoAll.Checked = True

                ' The user's preview setting is saved and replaced by the immediate-slip preview
                ' option for this run. It is restored before Close, so FormClosing writes the
                ' user's own choice to the ini file, not the temporary one.
                blnPreview = chkPreview.Checked
                If m_Joken.SokudenPreviewOn Then
                    chkPreview.Checked = True
                Else
                    chkPreview.Checked = False
                End If

                ' Runs the same search as the button, with m_Joken.DataNo set and the "all" issue
                ' and recording filters selected, so that m_dtDenpyo is filled before the upload
                ' and print decisions below read it.
                Call btnSearch_Click(Nothing, Nothing)

                ' Upload is considered only when the WebReport option is on. A connection failure
                ' only warns and leaves m_PriSkipFl as it was. The upload question is asked only
                ' when the first result row's WebReport user is found, meaning GetWRUser returns
                ' 0.
                If gunyWEB_REPORT_OPTION = genmWebReportOption.Ari Then
                    If MDL_FK30_WebReport.ConnectToWebReportDB(strErrMsg) <> 0 Then
                        MessageBox.Show("WebReportデータベースに接続できません。" & vbCrLf & "アップロード処理はスキップします。", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ElseIf m_dtDenpyo.Rows.Count > 0 AndAlso MDL_FK30_WebReport.GetWRUser(CStr(m_dtDenpyo.Rows(0)("WR_USER_NAME")).Trim(), strErrMsg) = 0 Then
                        ' If any immediate-slip upload flag is on, the user chooses whether to
                        ' upload through SubF7Syori; if they decline, they choose whether to still
                        ' print: Yes sets the skip flag to 0, No sets it to 1. With every flag
                        ' off, the flag is set to 0.
                        If m_Joken.WrOn_Sei_Sd Or m_Joken.WrOn_Hikae_Sd Or m_Joken.WrOn_Juryo_Sd Or m_Joken.WrOn_Seiq_Sd Or m_Joken.WrOn_NouhiinKari_Sd Or m_Joken.WrOn_JuryoKari_Sd Then
                            If MessageBox.Show("電子帳簿「納品書」関連をアップロードしますか？", C_MSGBOX_TITLE, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                                Call SubF7Syori()
                            Else
                                If MessageBox.Show("続けて印刷処理を行いますか？？", C_MSGBOX_TITLE, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                                    m_PriSkipFl = 0
                                Else
                                    m_PriSkipFl = 1
                                End If
                            End If
                        Else
                            m_PriSkipFl = 0
                        End If
                    End If
                End If

                ' Printing through SubF10Syori runs only when the skip flag is 0.
                If m_PriSkipFl = 0 Then
                    Call SubF10Syori()
                End If

                chkPreview.Checked = blnPreview
                ' Close raises FormClosing, which saves the window geometry and the now-restored
                ' preview setting.
                Me.Close()
            Else
                Call SubChangeMode(MyMode.Init)
            End If

        Catch ex As Exception
            ' GetFrame(0) is this handler's own frame, so the message ends with this form's type
            ' and the method name, which helps locate the failure.
            Dim stkFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stkFrame.GetMethod().ReflectedType.ToString & vbCrLf & stkFrame.GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Any error, including a missing data number in immediate-slip mode, leaves the
                ' screen in the error mode after the message is shown.
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

    '------------------------------------------------------------
    '   画面クローズイベント
    '------------------------------------------------------------
    Private Sub FRM_DL11_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Logs the exit, then stores the window state as an integer, the size, the position and
        ' the preview checkbox as "1" or "0" under this form's name in the program ini, before
        ' WriteIni runs.
        FK01_WriteOpeLog("終了", "")

        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
        If chkPreview.Checked = True Then
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        Call WriteIni()

    End Sub

    '------------------------------------------------------------
    '   キー制御イベント
    '
    '   機能：F1キーで検索処理実行
    '------------------------------------------------------------
    Private Sub FRM_DL11_001_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Keys are ignored while a custom dropdown is open, so F1 does not fire from inside a
        ' list. They are also ignored while the form is disabled, as btnSearch_Click does during a
        ' search, which stops a second search from starting.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub
        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode
            Case Keys.F1
                ' Setting Handled keeps F1 from also reaching the focused control.
                e.Handled = True
                Call btnSearch_Click(Nothing, Nothing)
        End Select
    End Sub

    '------------------------------------------------------------
    '   スプレッドシート定義情報設定処理
    '
    '   機能：スプレッドの初期設定をおこなう
    '
    '   　※１度だけ実行する処理なので、（初期化時）以外
    '     では呼ばれない
    '
    '   返り値：０ ： 正常　－２５５ ： 異常　
    '------------------------------------------------------------
    Private Function SetSpdDefine() As Integer
        Dim strErrMsg As String = ""
        Dim intRtn As Integer

        ' Starts as failure. Only reaching the end of the Try after all four styles are registered
        ' sets 0, so any AddNamedStyle error returns -255 and Finally shows its message.
        SetSpdDefine = -255

        Try
            spdBody.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Bottom

            'ｽﾌﾟﾚｯﾄﾞのフォーカスを変更
            SpdComm.SetFocusIndicator(spdBody)

            ' 吸着を変更する
            SpdComm.ChangeInputmap(spdBody)

            With spdBody_Sheet1
                .Columns.Default.Resizable = True                               'ユーザによる列サイズ変更を許可
                .Rows.Default.Resizable = False                                 'ユーザによる行サイズ変更不可
                .OperationMode = FarPoint.Win.Spread.OperationMode.ExtendedSelect  '拡張選択モード
                ' Column 0 stays fixed while the sheet scrolls horizontally.
                .FrozenColumnCount = 1                                          '固定列
                .RowHeader.Visible = False                                      '行ヘッダー

                'スタイルシート
                '   通常の文字列セルスタイル
                intRtn = SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center)
                If intRtn <> 0 Then Exit Try

                '   通常の文字列・右寄せスタイル
                intRtn = SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_RIGHT, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center)
                If intRtn <> 0 Then Exit Try

                '   通常の文字列・中央スタイル
                intRtn = SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_CENTER, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center)
                If intRtn <> 0 Then Exit Try

                '   通貨住スタイル（通貨表示・マイナス赤字表示）右寄せ
                intRtn = SpdComm.AddNamedStyle_Currency(spdBody, C_STYLENAME_CURRENCY, 0, -99999999999999, 99999999999999, True, strErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes)
                If intRtn <> 0 Then Exit Try

            End With

            SetSpdDefine = 0

        Catch ex As Exception
            Dim stkFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stkFrame.GetMethod().ReflectedType.ToString & vbCrLf & stkFrame.GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    '------------------------------------------------------------
    '   詳細ボタンクリック
    '
    '   機能：詳細画面（FRM_DL11_002)を開く
    '------------------------------------------------------------
    Private Sub btnSyosai_Click(sender As System.Object, e As System.EventArgs) Handles btnSyosai.Click
        Dim strMsg As String = ""
        Dim frmDL11_002 As FRM_DL11_002 = Nothing

        Try
            ' A new detail dialog is created on each click and disposed in Finally, whether it was
            ' confirmed, cancelled or failed.
            frmDL11_002 = New FRM_DL11_002()

            ' 画面を表示する
            If frmDL11_002.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then
                Exit Try
            End If

            '再検索する
            Call btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            Dim stkFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & stkFrame.GetMethod().ReflectedType.ToString & vbCrLf & stkFrame.GetMethod().Name

            ' Restores the form and cursor in case the failure left them in the busy state.
            Me.Enabled = True                     ' 画面を使用可能にする
            Me.Cursor = Cursors.Default           ' カーソルを通常にする

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If frmDL11_002 IsNot Nothing Then
                frmDL11_002.Dispose()
                frmDL11_002 = Nothing
            End If
        End Try
    End Sub

    '------------------------------------------------------------
    '   検索ボタンクリック
    '
    '   機能：検索条件を作成し、該当結果を表示する
    '------------------------------------------------------------
    Private Sub btnSearch_Click(sender As Object, e As System.EventArgs) Handles btnSearch.Click
        Dim strMsg As String = ""
        Dim intRtn As Integer
        Dim strHakko As String
        Dim dtTmp As DataTable
        Dim i As Integer

        Try
            ' The form stays disabled with a wait cursor until Finally. KeyDown checks Enabled, so
            ' F1 cannot start a nested search in the meantime.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Panel2.Visible = False

            'エラーチェック
            intRtn = FncErrCheck()
            If intRtn < 0 Then
                Exit Try
            End If

            '発行区分操作メッセージ
            Select Case True
                Case rdoHakkoAlready.Checked
                    strHakko = "発行済"
                Case rdoHakkoAll.Checked
                    strHakko = "全て"
                Case Else
                    strHakko = "未発行"
            End Select

            '操作ログ書込み
            Call FK01_WriteOpeLog("検索", "発行区分: " & strHakko & _
                                         ", 更新日: " & txtChgYmdFr.Text & " ～ " & txtChgYmdTo.Text & _
                                         ", 得意先コード: " & txtTokskCd.Text)

            ' The spread is hidden while rows load and is shown again only after ShowData
            ' succeeds; with zero rows or on failure it stays hidden.
            spdBody.Visible = False

            ' A two-stage progress form (fetch, display) is created only if none exists. ReadData
            ' and ShowData share it, advancing its counters and polling its cancel button.
            If m_frmSyori Is Nothing Then
                m_frmSyori = New FRM_COM09_001(Me, True, _
                                                       {"データ取得中", _
                                                        "データ表示中"})
                m_frmSyori.SetBarValue(1, 0, 0)  '明細処理Bar0 合計処理Bar0
            End If

            '検索条件より該当データを取得
            intRtn = ReadData()
            If intRtn < 0 Then
                Exit Try
            End If

            '電帳法対応
            If gunyWEB_REPORT_OPTION = genmWebReportOption.Ari AndAlso _
                chkWRRenkei.Checked = True Then

                'ユーザ存在チェック用IDのm_dtDenpyoをコピー
                dtTmp = m_dtDenpyo.Copy()
                'データテーブル初期化
                m_dtDenpyo.Clear()

                intRtn = MDL_FK30_WebReport.ConnectToWebReportDB(strMsg)
                If intRtn <> 0 Then
                    Exit Try
                End If

                For i = 0 To dtTmp.Rows.Count - 1
                    intRtn = MDL_FK30_WebReport.GetWRUser(CStr(dtTmp.Rows(i).Item("WR_USER_NAME")), strMsg)
                    ' Com01Err.Inv drops the row. Any other negative result aborts the whole
                    ' search with GetWRUser's message, and any other result keeps the row by
                    ' ImportRow. For example, three rows returning 0, Inv and 0 leave two rows.
                    If intRtn = Com01Def.Com01Err.Inv Then
                        Continue For
                    ElseIf intRtn < 0 Then
                        Exit Try
                    Else
                        m_dtDenpyo.ImportRow(dtTmp.Rows(i))
                    End If

                Next

            End If

            ' Zero rows, whether from the query or after the WebReport filter, end with the
            ' no-results message and focus on the checked issue-status button. The mode is not
            ' switched to Display on this path.
            If m_dtDenpyo.Rows.Count < 1 Then
                strMsg = "集計結果は０件でした。"

                Select Case True
                    Case rdoHakkoAlready.Checked
                        Me.ActiveControl = rdoHakkoAlready

                    Case rdoHakkoAll.Checked
                        Me.ActiveControl = rdoHakkoAll

                    Case Else
                        Me.ActiveControl = rdoHakkoYet

                End Select

                Exit Try
            Else
                If m_dtDenpyo.Rows.Count <> 0 Then
                    ' The count label uses thousand separators, so 1234 rows shows as "1,234 件".
                    ' The row count is passed to the progress form before ShowData counts up once
                    ' per row.
                    lblDataCnt.Text = m_dtDenpyo.Rows.Count.ToString("#,##0 件")
                    If (m_frmSyori Is Nothing) = False Then
                        m_frmSyori.SetBarValue(m_dtDenpyo.Rows.Count, 0, 0)
                    End If

                    'スプレッドへデータを表示する
                    intRtn = ShowData()
                    If intRtn < 0 Then
                        Exit Try
                    End If
                    spdBody.Visible = True
                    ' Making cell (0,1) active and scrolling it to the top-left, then moving to
                    ' (0,0) with nearest positioning, brings the first row and the left edge into
                    ' view whatever the earlier scroll position.
                    spdBody.ActiveSheet.SetActiveCell(0, 1)
                    spdBody.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)

                    spdBody.ActiveSheet.SetActiveCell(0, 0)
                    spdBody.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
                End If
            End If

            ' On success the progress form is closed here, and outside immediate-slip mode this
            ' window is first brought back to the front. Finally repeats the same cleanup for
            ' paths that exit early.
            If m_frmSyori IsNot Nothing Then
                If Not m_sokuden Then
                    Call FK01_FncToTopGamen(Me.Handle, strMsg)
                End If
                m_frmSyori.Close()
                m_frmSyori = Nothing
            End If

            ' Not-yet-issued searches preselect every row through btnAllChoose_Click. Other
            ' searches select only the first row across seven columns, because AddSelection takes
            ' row, column, row count and column count.
            If rdoHakkoYet.Checked Then
                Call btnAllChoose_Click(Nothing, Nothing)
            Else
                '抽出結果明細の1行目にFocusを移す
                spdBody.ActiveSheet.AddSelection(0, 0, 1, 7)
            End If

            Me.Enabled = True                           '画面を使用可能にする
            Me.Cursor = Cursors.Default                 'カーソルを通常にする
            Call SubChangeMode(MyMode.Display)

        Catch ex As Exception
            Dim stkFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & stkFrame.GetMethod().ReflectedType.ToString & vbCrLf & stkFrame.GetMethod().Name

            Exit Try

        Finally
            ' Cleanup errors are swallowed so the form is still re-enabled and the earlier message
            ' still shown.
            Try
                If m_frmSyori IsNot Nothing Then
                    If Not m_sokuden Then
                        Call FK01_FncToTopGamen(Me.Handle, "")
                    End If
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Me.Enabled = True                           '画面を使用可能にする
            Me.Cursor = Cursors.Default                 'カーソルを通常にする

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    '------------------------------------------------------------
    '   エラーチェック処理
    '
    '   機能：検索条件のエラーチェックをおこなう
    '
    '   返り値：０ ： 正常　－２５５ ： 異常　
    '
    '------------------------------------------------------------
    Private Function FncErrCheck() As Integer
        Dim strErrMsg As String = ""

        FncErrCheck = -255

        Try
            'ﾌｫｰｶｽが当たった場合のValidated処理を実行する
            Call txtDenYmdFr_Validated(txtDenYmdFr, Nothing)
            Call txtDenYmdFr_Validated(txtChgYmdFr, Nothing)

            ' The customer code is checked here, and ReadData checks it again before reading it.
            txtTokskCd.CdCheck()


            ' Dates are compared as strings, which orders them correctly only when both share one
            ' fixed-width format. An empty bound on either side skips the check.
            If Trim(txtDenYmdFr.Text) <> "" And Trim(txtDenYmdTo.Text) <> "" Then
                If txtDenYmdFr.Text > txtDenYmdTo.Text Then
                    ' Range errors show their own message and leave strErrMsg empty, so Finally
                    ' adds nothing; focus moves to the To field.
                    Me.ActiveControl = txtDenYmdTo
                    MessageBox.Show("売上日の範囲指定が不正です", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                End If
            End If

            If Trim(txtChgYmdFr.Text) <> "" And Trim(txtChgYmdTo.Text) <> "" Then
                If txtChgYmdFr.Text > txtChgYmdTo.Text Then
                    Me.ActiveControl = txtChgYmdTo
                    MessageBox.Show("更新日の範囲指定が不正です", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                End If
            End If

            ' Sales numbers are compared as integers, so "9" to "10" passes even though "9" sorts
            ' after "10" as text. Non-numeric input makes CInt throw, which the Catch reports and
            ' which returns -255.
            If Trim(txtDenNoFr.Text) <> "" And Trim(txtDenNoTo.Text) <> "" Then
                If CInt(txtDenNoFr.Text) > CInt(txtDenNoTo.Text) Then
                    Me.ActiveControl = txtDenNoTo
                    MessageBox.Show("売上Noの範囲指定が不正です", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                End If
            End If

            '正常終了
            FncErrCheck = 0

        Catch ex As Exception
            Dim stkFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stkFrame.GetMethod().ReflectedType.ToString & vbCrLf & stkFrame.GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    '------------------------------------------------------------
    '   データ取得処理
    '
    '   機能：検索条件のデータを取得する
    '
    '   返り値：０ ： 正常　－２５５ ： 異常　
    '------------------------------------------------------------
    Private Function ReadData() As Integer
        Dim strErrMsg As String = ""

        ReadData = -255

        Try
            '発行区分
            Select Case True
                Case rdoHakkoAll.Checked
                    m_Joken.HakkoKbn = SlipPrintQuery.enmHakkoKbn.All

                Case rdoHakkoYet.Checked
                    m_Joken.HakkoKbn = SlipPrintQuery.enmHakkoKbn.Yet

                Case rdoHakkoAlready.Checked
                    m_Joken.HakkoKbn = SlipPrintQuery.enmHakkoKbn.Already

            End Select

            '計上区分
            Select Case True
                Case radKeijoAll.Checked
                    m_Joken.KeijoFl = SlipPrintQuery.enmKeijoFl.All

                Case radKeijoOn.Checked
                    m_Joken.KeijoFl = SlipPrintQuery.enmKeijoFl.FlgOn

                Case radKeijoOff.Checked
                    m_Joken.KeijoFl = SlipPrintQuery.enmKeijoFl.FlgOff

            End Select

            ' The criteria are trimmed copies of the boxes, so surrounding spaces never reach
            ' m_Joken.
            m_Joken.DenYmdFr = txtDenYmdFr.Text.Trim
            m_Joken.DenYmdTo = txtDenYmdTo.Text.Trim
            m_Joken.ChgYmdFr = txtChgYmdFr.Text.Trim
            m_Joken.ChgYmdTo = txtChgYmdTo.Text.Trim
            m_Joken.WRRenkeiOnly = chkWRRenkei.Checked
            m_Joken.DenNoFr = txtDenNoFr.Text.Trim
            m_Joken.DenNoTo = txtDenNoTo.Text.Trim

            ' 得意先コード
            txtTokskCd.CdCheck()
            m_Joken.TokskCd = txtTokskCd.Text.Trim

            '事業所コード
            m_Joken.JigyouCd = CStr(cboJigyou.SelectedItem.Tag).Trim

            If (m_frmSyori Is Nothing) = False Then
                m_frmSyori.SetBarValue(1, 0, 0)
            End If

            '既存dsをdispose
            If (_dataSet Is Nothing) = False Then
                _dataSet.Dispose()
                _dataSet = Nothing
            End If

            '新しいDataSet作成
            _dataSet = New DataSet()
            'データ取得
            If SlipPrintQuery.GetData_Denpyo(_dataSet, strErrMsg) < 0 Then
                Exit Try
            End If

            ' DoEvents lets the progress form handle a click on its cancel button after fetching;
            ' a cancel returns -255 with the abort message.
            If (m_frmSyori Is Nothing) = False Then
                '処理件数をカウントアップする
                m_frmSyori.CountUp(0)
                Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    ' 中止が選択された場合
                    '   閉じる　戻る　
                    strErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            End If


            '正常終了
            ReadData = 0

        Catch ex As Exception
            Dim stkFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stkFrame.GetMethod().ReflectedType.ToString & vbCrLf & stkFrame.GetMethod().Name

            Exit Try

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    '------------------------------------------------------------
    '   データ表示処理
    '
    '   機能：検索結果をスプレッドに表示する
    '
    '   返り値：０ ： 正常　－２５５ ： 異常　
    '------------------------------------------------------------
    Private Function ShowData() As Integer
        Dim strErrMsg As String = ""
        Dim row As DataRow
        Dim i As Integer

        ShowData = -255

        Try
            With spdBody_Sheet1
                '行数を設定
                .RowCount = m_dtDenpyo.Rows.Count

                '列毎にスタイルを設定
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                .Cells(0, 1, .RowCount - 1, 1).StyleName = C_STYLENAME_TEXT_RIGHT

                'スプレッドへ出力
                For i = 0 To m_dtDenpyo.Rows.Count - 1
                    row = m_dtDenpyo.Rows(i)

                    '伝票日付
                    .Cells(i, enmCol.DenYmd).Text = Com06_DayFmt(row("DEN_YMD").ToString)
                    '売上No
                    .Cells(i, enmCol.DenNo).Text = row("DEN_NO").ToString
                    '得意先
                    .Cells(i, enmCol.TokskNm1).Text = row("TOKSK_NM1").ToString
                    '納入先
                    .Cells(i, enmCol.NounyuNm1).Text = row("NOUNYU_NM1").ToString
                    '開始日付
                    .Cells(i, enmCol.StartYmd).Text = Com06_DayFmt(row("START_YMD").ToString)
                    '終了日付
                    .Cells(i, enmCol.EndYmd).Text = Com06_DayFmt(row("END_YMD").ToString)
                    '担当者名
                    .Cells(i, enmCol.TanNm).Text = row("TAN_RM").ToString
                    '入力者名
                    .Cells(i, enmCol.InpmanRm).Text = row("INPMAN_RM").ToString

                    ' Each row advances the display-stage counter and yields to the UI so cancel
                    ' can be clicked. Cancelling stops partway with some rows already written and
                    ' returns -255.
                    If (m_frmSyori Is Nothing) = False Then
                        '処理件数をカウントアップする
                        m_frmSyori.CountUp(1)
                        Application.DoEvents()
                        If m_frmSyori.CancelClicked = True Then
                            ' 中止が選択された場合
                            '   閉じる　戻る　
                            strErrMsg = "処理を中止しました。"
                            Exit Try
                        End If
                    End If
                Next
            End With

            ' Display mode is set here and again by btnSearch_Click once the whole search has
            ' finished.
            Call SubChangeMode(MyMode.Display)

            '正常終了
            ShowData = 0

        Catch ex As Exception
            Dim stkFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stkFrame.GetMethod().ReflectedType.ToString & vbCrLf & stkFrame.GetMethod().Name

            Exit Try

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

End Class
