' Searches for estimate records, shows them in a grid and uploads the rows the user selects, all
' as part of the estimate form. A search runs btnSearch_Click, which calls FncErrCheck, then
' ReadData, then an optional filter by WebReport user, then ShowData, then SubChangeMode, in that
' order. These steps share m_dtDenpyo (the result rows), m_Joken (the search conditions), _dataSet
' and the progress form m_frmSyori, which a search creates and closes again. SubF7Syori later
' copies the selected grid rows out of m_dtDenpyo by row index and uploads them. Each function
' sets -255 first and 0 only at its end, and shows its own message box, so a caller only checks
' for a negative result and stops.
Partial Public Class EstimatePrintForm
    Inherits MiteRio.FRM_COM01_001

#Region "定数定義"
    'スタイル名称

#End Region

#Region "メンバー変数"
    ' 画面モード
    ' データセット
    '帳票用テンプレートファイル名

#End Region

#Region "コントロール"
#End Region

#Region "フォームイベント"
    '================================================================================
    '   機能：スプレッド初期設定
    '   引数：なし
    '   戻値：【正常】0:正常　負数:異常
    '================================================================================
    Private Function SetSpdDefine() As Integer
        ' Receives any error text from the style helpers; the Finally block shows it if it is not
        ' empty.
        Dim strErrMsg As String = ""
        Try
            ' Every Exit Try below leaves this -255 in place, so the caller can see which run
            ' stopped partway through the setup.
            SetSpdDefine = -255   '初期値:異常

            'タブストリップ位置の初期値を先頭とする
            spdBody.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Top '21.05.07

            'フォーカスインジケータ設定
            SpdComm.SetFocusIndicator(spdBody)

            'ＩＭＥ入力を無効にする
            SpdComm.ChangeInputmap(spdBody)

            ' 列はユーザーが好きなサイズに変更可能にする
            spdBody_Sheet1.Columns.Default.Resizable = True
            ' 行はユーザーが好きなサイズに変更可能にしない
            spdBody_Sheet1.Rows.Default.Resizable = False

            '並び替えを可能にする
            spdBody_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.ExtendedSelect    '選択後、マウスダウンで並び替え可能。 20.10.06

            '列～列を固定する。
            spdBody_Sheet1.FrozenColumnCount = 1

            '行ヘッダを非表示にする
            spdBody_Sheet1.RowHeader.Visible = False

            '文字列スタイルセット
            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try
            '文字列・右寄せスタイルセット 
            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_RIGHT, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try
            '文字列・中央寄せスタイルセット 
            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_CENTER, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try
            '通貨・スタイルセット
            If SpdComm.AddNamedStyle_Currency(spdBody, C_STYLENAME_CURRENCY, 0, -99999999999999, 99999999999999, True, strErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.No) <> 0 Then Exit Try

            ' Reached only when all four named styles were added; ShowData later applies
            ' C_STYLENAME_TEXT and C_STYLENAME_TEXT_RIGHT by name, so those styles must exist
            ' before any data is shown.
            SetSpdDefine = 0    '正常:0
        Catch ex As Exception
            ' Frame 0 is this method itself, so the message names the class and method where the
            ' exception was caught; every handler in the file builds its message the same way.
            Dim currentMethod As System.Reflection.MethodBase = New System.Diagnostics.StackTrace().GetFrame(0).GetMethod()
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & currentMethod.ReflectedType.ToString & ControlChars.CrLf & currentMethod.Name
        Finally
            If strErrMsg <> "" Then
                ' One message box covers both a style helper failure and an exception.
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    '================================================================================
    '   機能：詳細呼出し
    '   引数：なし
    '   戻値：なし
    '================================================================================
    Private Sub btnSyosai_Click(sender As System.Object, e As System.EventArgs) Handles btnSyosai.Click
        ' Holds the dialog result as an Integer and is compared with DialogResult.OK below.
        Dim rtn As Integer
        Dim strErrMsg As String = ""
        Dim frmSyosai As DetailForm = Nothing    '見積書詳細画面のインスタンス
        Try
            frmSyosai = New DetailForm()   'インスタンス化
            rtn = frmSyosai.ShowDialog(Me)
            ' Only an OK result runs the search again with the current conditions, so the grid
            ' picks up whatever the detail screen changed; any other result leaves the grid as it
            ' is.
            If rtn = Windows.Forms.DialogResult.OK Then btnSearch_Click(Nothing, Nothing) '再表示
        Catch ex As Exception
            Dim currentMethod As System.Reflection.MethodBase = New System.Diagnostics.StackTrace().GetFrame(0).GetMethod()
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & currentMethod.ReflectedType.ToString & ControlChars.CrLf & currentMethod.Name

            ' The search may have disabled the form and set a wait cursor, so both are restored
            ' here if an exception happens.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' The detail form is disposed here whether ShowDialog returned normally or threw.
            If Not frmSyosai Is Nothing Then
                frmSyosai.Dispose()
                frmSyosai = Nothing
            End If
        End Try
    End Sub

    '================================================================================
    '機能：照会ボタン押下時の処理
    '引数：なし
    '戻値：なし
    '================================================================================
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Dim strErrMsg As String = ""
        Dim rtn As Integer
        Dim strHakko As String

        ' The form stays disabled with a wait cursor until the Finally block runs, and the Finally
        ' block runs on every exit path, including Exit Sub.
        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Panel2.Visible = False
            '------------------------------------------------------------
            ' エラーチェック
            '------------------------------------------------------------
            rtn = FncErrCheck()
            ' A failed check has already shown its own message, so the search just stops.
            If rtn < 0 Then Exit Try

            '発行区分
            Select Case True
                Case rdoHakkoAlready.Checked : strHakko = "発行済"
                Case rdoHakkoAll.Checked : strHakko = "全て"
                Case Else : strHakko = "未発行"
            End Select
            FK01_WriteOpeLog("検索", "発行区分: " & strHakko & ", 更新日: " & ChangeDateFrom.Text & " ～ " & ChangeDateTo.Text)

            ' The grid stays hidden while rows are filled. The grid is shown again when rows are
            ' shown or when SubChangeMode sets the Display mode.
            spdBody.Visible = False         '描写遅延の軽減

            'プログレスバーをインスタンス化
            If m_frmSyori Is Nothing Then
                ' The progress form is created only if none is open. Its two labels match the two
                ' phases: reading data and filling the grid.
                m_frmSyori = New FRM_COM09_001(Me, True _
                    , New String() {"データ取得中", "データ表示中"})
                m_frmSyori.SetBarValue(1, 0, 0)
            End If

            '------------------------------------------------------------
            ' データ読込み
            '------------------------------------------------------------
            rtn = ReadData()
            If rtn < 0 Then Exit Try

            ' The filter runs only when the WebReport option is on and the WebReport checkbox is
            ' ticked. Rows are copied out, m_dtDenpyo is emptied, and only rows whose WR_USER_NAME
            ' is found are copied back. Example: 5 rows where GetWRUser returns Inv for 2 leaves 3
            ' rows.
            If gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari AndAlso chkWRRenkei.Checked Then
                Dim dtDenpyoOri As DataTable = m_dtDenpyo.Copy
                Dim i As Integer
                '------------------------------------------------------------
                ' WEB帳票利用時
                '------------------------------------------------------------
                'WebReportDB接続
                m_dtDenpyo.Clear()
                rtn = ConnectToWebReportDB(strErrMsg)
                If rtn <> 0 Then
                    ' Exit Sub still runs the Finally block, which shows strErrMsg. By this point
                    ' m_dtDenpyo has already been emptied.
                    Exit Sub
                End If

                'ユーザーデータ取得
                For i = 0 To dtDenpyoOri.Rows.Count - 1 '2.9
                    rtn = GetWRUser(dtDenpyoOri.Rows(i).Item("WR_USER_NAME"), strErrMsg)
                    ' Inv means no such user, so the row is dropped without any message. Any other
                    ' negative result stops the whole search.
                    If rtn = Com01Def.Com01Err.Inv Then
                        '該当ユーザー無し
                    ElseIf rtn < 0 Then
                        Exit Sub
                    Else
                        m_dtDenpyo.ImportRow(dtDenpyoOri.Rows(i))
                    End If
                Next
            End If

            'データがない場合
            If m_dtDenpyo.Rows.Count < 1 Then
                strErrMsg = "集計結果は０件でした。"
                Select Case True
                    Case rdoHakkoAlready.Checked : ActiveControl = rdoHakkoAlready
                    Case rdoHakkoAll.Checked : ActiveControl = rdoHakkoAll
                    Case Else : ActiveControl = rdoHakkoYet
                End Select
                Exit Try
            Else

                '------------------------------------------------------------
                ' 取得件数表示
                '------------------------------------------------------------
                lblDataCnt.Text = m_dtDenpyo.Rows.Count.ToString("#,##0 件")
                ' The progress form's total is set to the row count; ShowData then counts up once
                ' per row.
                If m_frmSyori IsNot Nothing Then m_frmSyori.SetBarValue(m_dtDenpyo.Rows.Count, 0, 0)

                '------------------------------------------------------------
                ' 見積書データ連携情報表示
                ' 参考　MIR010　MIR010_DispData
                '------------------------------------------------------------
                rtn = ShowData()
                If rtn < 0 Then Exit Try
                spdBody.Visible = True
                ' Showing cell (0,1) at the top left scrolls the grid back to its origin. Setting
                ' the active cell back to column 0 then puts focus on the first column without
                ' scrolling the grid again.
                spdBody.ActiveSheet.SetActiveCell(0, 1)
                spdBody.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                spdBody.ActiveSheet.SetActiveCell(0, 0)
                spdBody.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
            End If

            '３．正常終了
            ' プログレスバーをクローズ
            If m_frmSyori IsNot Nothing Then
                ' The progress form is closed here on success. The Finally block does the same for
                ' paths that exit early. FK01_FncToTopGamen is called only when m_sokuden is
                ' false.
                If Not m_sokuden Then FK01_FncToTopGamen(Me.Handle, strErrMsg)
                m_frmSyori.Close()
                m_frmSyori = Nothing
            End If

            ' For unissued estimates every row is preselected. Otherwise only the first row is
            ' selected, covering 7 columns starting at column 0.
            If rdoHakkoYet.Checked Then
                btnAllChoose_Click(Nothing, Nothing)
            Else
                spdBody.ActiveSheet.AddSelection(0, 0, 1, 7)
            End If

            '画面モード設定
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            SubChangeMode(MyMode.Display)
        Catch ex As Exception
            Dim currentMethod As System.Reflection.MethodBase = New System.Diagnostics.StackTrace().GetFrame(0).GetMethod()
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & currentMethod.ReflectedType.ToString & ControlChars.CrLf & currentMethod.Name
        Finally
            ' The inner Try ignores errors while closing the progress form, so that the form is
            ' always enabled again and the error message is still shown.
            Try
                ' プログレスバーをクローズ
                If m_frmSyori IsNot Nothing Then
                    If Not m_sokuden Then FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '================================================================================
    '   機能：エラーチェック呼び出し
    '   引数：なし
    '   戻値：【正常】0:正常　負数:異常
    '================================================================================
    Private Function FncErrCheck() As Integer
        Dim strErrMsg As String = ""

        Try
            ' Only an exception sets strErrMsg here. A range error shows its own message, sets
            ' focus to the "to" field, and returns -255.
            FncErrCheck = -255   '初期値:異常

            ' 見積Noの範囲Validated
            txtMitNoTo_Validated(Nothing, Nothing)

            '更新日異常
            If Trim(ChangeDateFrom.Text) <> "" And Trim(ChangeDateTo.Text) <> "" Then
                ' The two dates are compared as text, character by character. For example
                ' "2021/06/01" > "2021/05/30", so the range is rejected. The check runs only when
                ' both fields are filled in.
                If Me.ChangeDateFrom.Text > Me.ChangeDateTo.Text Then
                    ActiveControl = ChangeDateTo
                    MessageBox.Show("更新日の範囲指定が不正です", C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                End If
            End If

            '見積No異常
            If Trim(txtMitNoFr.Text) <> "" And Trim(txtMitNoTo.Text) <> "" Then
                ' Estimate numbers are also compared as text, and the check runs only when both
                ' ends are filled in. An open range with one end blank is accepted.
                If Me.txtMitNoFr.Text > Me.txtMitNoTo.Text Then
                    ActiveControl = txtMitNoTo
                    MessageBox.Show("見積Noの範囲指定が不正です", C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                End If
            End If

            FncErrCheck = 0     '正常:0
        Catch ex As Exception
            Dim currentMethod As System.Reflection.MethodBase = New System.Diagnostics.StackTrace().GetFrame(0).GetMethod()
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & currentMethod.ReflectedType.ToString & ControlChars.CrLf & currentMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    '================================================================================
    '   機能：帳票データ読込み
    '   引数：なし
    '   戻値：【正常】0:正常　負数:異常
    '================================================================================
    Private Function ReadData() As Integer
        Dim strErrMsg As String = ""
        Try
            ' Fills m_Joken from the screen and loads the records into a new _dataSet. The caller
            ' then reads the rows from m_dtDenpyo.
            ReadData = -255   '初期値:異常

            '条件値セット
            Select Case True
                Case rdoHakkoAll.Checked : m_Joken.HakkoKbn = QuotationReportData.IssueStatus.All
                Case rdoHakkoYet.Checked : m_Joken.HakkoKbn = QuotationReportData.IssueStatus.Yet
                Case rdoHakkoAlready.Checked : m_Joken.HakkoKbn = QuotationReportData.IssueStatus.Already
            End Select

            m_Joken.ChgYmdFr = Me.ChangeDateFrom.Text.Trim
            m_Joken.ChgYmdTo = Me.ChangeDateTo.Text.Trim

            ' The estimate numbers are passed without Trim, unlike the dates and the customer
            ' code.
            m_Joken.MitNoFr = Me.txtMitNoFr.Text '2021/6/8
            m_Joken.MitNoTo = Me.txtMitNoTo.Text '2021/6/8

            With txtTokskCd
                ' CdCheck runs before the customer code is read, so the trimmed text reflects
                ' whatever that check leaves in the field.
                .CdCheck()
                m_Joken.TokskCd = Me.txtTokskCd.Text.Trim
            End With
            ' The business code comes from the Tag of the selected item. If no item is selected,
            ' the exception goes to the Catch block and the result stays -255.
            m_Joken.JigyouCd = CType(BusinessCombo.SelectedItem.Tag, String).Trim

            m_Joken.WRRenkeiOnly = chkWRRenkei.Checked   'mod 2.7

            'プログレスバー前進
            If m_frmSyori IsNot Nothing Then m_frmSyori.SetBarValue(1, 0, 0)

            '既存データセットのクリア
            If Not _dataSet Is Nothing Then
                _dataSet.Dispose()
                _dataSet = Nothing
            End If

            _dataSet = New DataSet
            If GetData_Denpyo(_dataSet, strErrMsg) < 0 Then Exit Try

            'プログレスバー前進　'21.04.08
            If m_frmSyori IsNot Nothing Then
                m_frmSyori.CountUp(0)
                ' DoEvents lets the progress form handle a click on its cancel button before
                ' CancelClicked is read.
                System.Windows.Forms.Application.DoEvents()

                '中止されたとき
                If m_frmSyori.CancelClicked Then
                    strErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            End If

            ReadData = 0     '正常:0
        Catch ex As Exception
            Dim currentMethod As System.Reflection.MethodBase = New System.Diagnostics.StackTrace().GetFrame(0).GetMethod()
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & currentMethod.ReflectedType.ToString & ControlChars.CrLf & currentMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    '================================================================================
    '   機能：見積書データ連携情報表示
    '   引数：なし
    '   戻値：【正常】0:正常　負数:異常
    '================================================================================
    Private Function ShowData() As Integer
        Dim strErrMsg As String = ""

        Try
            ' Puts one grid row per row of m_dtDenpyo. The caller makes sure there is at least one
            ' row; with zero rows, RowCount - 1 would be -1 in the ranges below.
            ShowData = -255   '初期値:異常

            With spdBody_Sheet1

                .RowCount = m_dtDenpyo.Rows.Count
                ' All cells get the left-aligned text style first. Then only column 1, the
                ' estimate number, is switched to right alignment.
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                .Cells(0, 1, .RowCount - 1, 1).StyleName = C_STYLENAME_TEXT_RIGHT

                Dim i As Integer
                For i = 0 To m_dtDenpyo.Rows.Count - 1
                    With m_dtDenpyo.Rows(i)
                        '見積書データ連携情報を表示
                        spdBody_Sheet1.Cells(i, 0).Text = Com06.Com06_DayFmt(.Item("DEN_YMD").ToString())
                        spdBody_Sheet1.Cells(i, 1).Text = .Item("MIT_NO").ToString
                        spdBody_Sheet1.Cells(i, 2).Text = .Item("TOKSK_NM1").ToString()
                        spdBody_Sheet1.Cells(i, 3).Text = .Item("NOUNYU_NM1").ToString()
                        spdBody_Sheet1.Cells(i, 4).Text = Com06.Com06_DayFmt(.Item("START_YMD").ToString())
                        spdBody_Sheet1.Cells(i, 5).Text = Com06.Com06_DayFmt(.Item("END_YMD").ToString())
                        spdBody_Sheet1.Cells(i, 6).Text = .Item("TAN_RM").ToString()
                        spdBody_Sheet1.Cells(i, 7).Text = .Item("INPMAN_RM").ToString()
                    End With

                    'プログレスバー前進
                    If m_frmSyori IsNot Nothing Then
                        ' Counts up once per row and gives the cancel button a chance to respond.
                        ' A cancel partway through leaves the rows filled so far in the grid and
                        ' returns -255.
                        m_frmSyori.CountUp(1)
                        System.Windows.Forms.Application.DoEvents()

                        '中止されたとき
                        If m_frmSyori.CancelClicked Then
                            strErrMsg = "処理を中止しました。"
                            Exit Try
                        End If
                    End If

                Next
            End With
            ' The mode is switched to Display here, and the search switches it again at its end.
            SubChangeMode(MyMode.Display)
            ShowData = 0     '正常:0

        Catch ex As Exception
            Dim currentMethod As System.Reflection.MethodBase = New System.Diagnostics.StackTrace().GetFrame(0).GetMethod()
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & currentMethod.ReflectedType.ToString & ControlChars.CrLf & currentMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    '================================================================================
    '   機能：画面モードの設定
    '   引数：PI_Mode モード
    '   戻値：なし
    '================================================================================
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim strErrMsg As String = ""
        Try
            ' Every mode sets all seven function keys F5 to F11. Display mode enables only F10
            ' (details), plus F7 (upload) when the WebReport option is on.
            Select Case PI_Mode
                Case MyMode.InitErr                         '初期異常
                    pnl1.Visible = False    '条件ペイン  '1.1
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)   '同期(共通) 20.12.25
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)   '全選択(共通) 20.12.25
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)   'ｱｯﾌﾟﾛｰﾄﾞ
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)   ''T002 印刷
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)   'プレビュー
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)  '詳細
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)  '検索

                Case MyMode.Init                            '初期
                    pnl1.Visible = True    '条件ペイン  '1.1
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)   '同期(共通) 20.12.25
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)   '全選択(共通) 20.12.25
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)   'ｱｯﾌﾟﾛｰﾄﾞ
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)   'T002 印刷
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)   'プレビュー
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)  '詳細
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)  '検索

                    Panel2.Visible = False

                    ActiveControl = rdoHakkoYet    'カーソル位置（発行区分）

                Case MyMode.Display                         '表示
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)   '同期(共通) 21.01.07
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)   '全選択(共通) 21.01.07
                    If gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                        SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.CanUse)   'ｱｯﾌﾟﾛｰﾄﾞ
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)   'ｱｯﾌﾟﾛｰﾄﾞ 'OutOfUse→呼出し時CanUse
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)   ''T002 印刷
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)   'プレビュー
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)  '詳細
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)  '検索

                    Panel2.Visible = True
                    spdBody.Visible = True
                    ActiveControl = spdBody

                Case Else
                    ' An unknown mode only produces this message. m_mode is still set to the value
                    ' passed in.
                    strErrMsg = "入力パラメータが不正です。" & ControlChars.CrLf & "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"
            End Select

            ' The mode is stored after the buttons are set, and it is also stored when the mode
            ' was unknown.
            m_mode = PI_Mode

        Catch ex As Exception
            Dim currentMethod As System.Reflection.MethodBase = New System.Diagnostics.StackTrace().GetFrame(0).GetMethod()
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & currentMethod.ReflectedType.ToString & ControlChars.CrLf & currentMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region


#Region "見積書データデータ連携情報アップロード処理"

    ''' <summary>
    ''' Left empty, so F5 does nothing on this screen; Display mode also marks it out of use.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
    End Sub
    ''' <summary>
    ''' 共通画面　F6/F7/F8/F11キー押下・クリック時処理　主処理
    ''' </summary>
    Protected Overrides Sub SubF6Syori()
    End Sub
    ''' <summary>
    ''' Uploads the rows selected in the grid. It sets m_PriSkipFl to 1 when the user declines to go
    ''' on to printing, and to 0 otherwise.
    ''' </summary>
    Protected Overrides Sub SubF7Syori()
        Dim strErrMsg As String = ""
        Dim strSubWinLbls() As String = {C_XLS_SHEET_NM_COMMON}
        Dim rtn As Integer

        Try

            m_PriSkipFl = 0
            ' Nothing is uploaded unless at least one grid range is selected.
            If spdBody_Sheet1.GetSelections.Length = 0 Then
                strErrMsg = "アップロード対象データが選択されていません　一覧からアップロードしたいデータを選択してください"
                Exit Try
            End If

            '即伝でかつ帳票印刷メニューA-5がオフのときは処理を行わずそのまま印刷処理へ移行
            If m_sokuden AndAlso m_Joken.WrOn_Mitumori_Sd = False Then
                If MessageBox.Show("見積書メニューにある詳細設定の" & _
                    "「WebReport即伝」チェックがすべてオフとなっているためアップロードはスキップします" & ControlChars.CrLf & _
                    "続けて印刷処理を行いますか？", C_XLS_SHEET_NM_COMMON, _
                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) _
                    <> Windows.Forms.DialogResult.Yes Then
                    m_PriSkipFl = 1
                    Exit Sub
                Else
                    m_PriSkipFl = 0
                    Exit Sub
                End If
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' The template file must exist before anything is written to the temporary folder.
            If Com05.Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                strErrMsg = "デザインファイルがありません" & ControlChars.CrLf & _
                        "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Sub
            End If

            ' The working folder is emptied of files, or created, so each upload starts with no
            ' leftover files.
            Dim tmpDirPath As String = gstrMyTmpDirNm & "\" & "WRUploadTemp"
            If System.IO.Directory.Exists(tmpDirPath) = True Then
                For Each tmpFile As String In System.IO.Directory.GetFiles(tmpDirPath)
                    System.IO.File.Delete(tmpFile)
                Next
            Else
                System.IO.Directory.CreateDirectory(tmpDirPath)
            End If

            '選択行を新テーブルに取得する
            m_dtPrintOn = m_dtDenpyo.Clone
            Dim range As FarPoint.Win.Spread.Model.CellRange
            Dim k As Integer
            For Each range In spdBody_Sheet1.GetSelections()
                For k = 0 To range.RowCount - 1
                    Dim j As Integer = range.Row + k
                    m_dtPrintOn.ImportRow(m_dtDenpyo.Rows(j))
                Next
            Next

            '明細内容セット
            rtn = GetData_Meisai(_dataSet, strErrMsg)
            If rtn < 0 Then Exit Sub

            FK01_WriteOpeLog("ｱｯﾌﾟﾛｰﾄﾞ", "1行目の見積No: " & CType(m_dtMeisai.Rows(0).Item("MIT_NO"), String).Trim & ", 指定伝票件数: " & m_dtPrintOn.Rows.Count)

            m_nowDocNm = strSubWinLbls(0)

            Dim intUploadFl As Integer = 0
            ' Returns through the Finally block on any nonzero result; the error text is shown
            ' there.
            If Upload_WR_Denpyo(tmpDirPath, intUploadFl, strErrMsg) <> 0 Then Exit Sub

            ' The completion message and the print question appear only when at least one estimate
            ' was uploaded (the upload flag is 1).
            If intUploadFl = 1 Then
                ' With m_sokuden set, the user can choose to skip printing, which sets m_PriSkipFl
                ' to 1. Otherwise only a completion notice is shown.
                If m_sokuden Then
                    If MessageBox.Show("電子帳簿「見積書（正）」をアップロードしました。" & ControlChars.CrLf & _
                        "続けて印刷処理を行いますか？", C_XLS_SHEET_NM_COMMON, _
                        MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) _
                        <> Windows.Forms.DialogResult.Yes Then
                        m_PriSkipFl = 1
                    End If
                Else
                    MessageBox.Show("電子帳簿「見積書（正）」をアップロードしました", C_XLS_SHEET_NM_COMMON, _
                        MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

        Catch ex As Exception
            Dim currentMethod As System.Reflection.MethodBase = New System.Diagnostics.StackTrace().GetFrame(0).GetMethod()
            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & currentMethod.ReflectedType.ToString & ControlChars.CrLf & currentMethod.Name

        Finally
            ' Closes any progress form still open and restores the form on every exit path,
            ' including the early Exit Sub paths.
            Try
                ' プログレスバーをクローズ
                If m_frmSyori IsNot Nothing Then
                    If Not m_sokuden Then FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_COMMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Left empty, so F8 does nothing here.
    ''' </summary>
    Protected Overrides Sub SubF8Syori()
    End Sub
    ''' <summary>
    ''' Left empty, so F9 does nothing here.
    ''' </summary>
    Protected Overrides Sub SubF9Syori()
    End Sub

#End Region


End Class
