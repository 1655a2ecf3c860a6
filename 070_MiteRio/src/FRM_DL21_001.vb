' Lists order documents matching search criteria in a spreadsheet grid and prints the selected
' ones onto an Excel design template as a quote-request sheet, an order sheet, or both.
' btnSearch_Click checks the input with FncErrCheck, fetches rows with ReadData and shows them
' with ShowData. SubF10Syori copies the selected rows into MDL_DL21_Main.m_dtPrintOn, fetches
' detail rows and calls PrintData once per checked document; PrintData calls PrintDenpyo for each
' document number, and PrintDenpyo starts each page with MakeNewPage. Search conditions live in
' MDL_DL21_Main.m_Joken, and one progress form in MDL_DL21_Main.m_frmSyori is shared by these
' steps. When launched with the "発注即伝" parameter, the form stays hidden and runs search and print
' for one data number, then closes.
Imports System.IO
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports GrapeCity.Win.Editors

Public Class FRM_DL21_001

#Region "変数および定数の定義"

    ''' <summary>
    ''' Named cell styles registered on spdBody by SetSpdDefine and applied to cell ranges by name
    ''' in ShowData, so each name here must match between the two methods.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"                       '追加スタイル名称
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"            '追加スタイル名称
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"          '追加スタイル名称
    Private Const C_STYLENAME_CURRENCY As String = "styCurrencyTextCnter"    '追加スタイル名称

    ''' <summary>
    ''' These two sheet names serve three purposes: template sheet names in the Excel design file,
    ''' document keys passed to XlsxReport1, and the values m_nowDocNm is compared against to choose
    ''' per-document behaviour. The order-sheet name is also used as the caption of every message
    ''' box.
    ''' </summary>
    Private Const C_XLS_SHEET_NM_CHUMON As String = "注文書"   'Excelデザインシート(正式版) 
    Private Const C_XLS_SHEET_NM_IRAI As String = "見積依頼書"   'Excelデザインシート(正式版) 

    ''' <summary>
    ''' Sheet rows repeated for one order-sheet page in MakeNewPage, and the number of detail lines
    ''' that fit on one page in PrintDenpyo.
    ''' </summary>
    Private Const C_DSN_PAGEROW_CHUMON As Integer = 60
    Private Const C_DSN_MEISAI_CNT_CHUMON As Integer = 15

    ''' <summary>
    ''' Same page-row and detail-line settings for the quote-request sheet; they are kept separate
    ''' so either layout can change on its own.
    ''' </summary>
    Private Const C_DSN_PAGEROW_IRAI As Integer = 60
    Private Const C_DSN_MEISAI_CNT_IRAI As Integer = 15

    'for SpreadColumn
    Private Enum enmCol
        ''' <summary>
        ''' Column indexes of spdBody in display order; ShowData writes each DataTable field into
        ''' the column named here.
        ''' </summary>
        HtuNo = 0
        DenYmd
        JyuNo
        SirskNm1
        ChokusoNm1
        TanNm
        InpmanRm
        ''' <summary>
        ''' Marker after the last real column, used when building whole-row selections rather than
        ''' as a data column.
        ''' </summary>
        ListEnd
    End Enum

    Private Enum MyMode
        ''' <summary>
        ''' Screen states handled by SubChangeMode: InitErr hides the criteria panel and disables
        ''' every function key, Init shows the criteria only, and Hyoji shows the result grid and
        ''' enables F10 printing.
        ''' </summary>
        InitErr
        Init
        Hyoji
    End Enum

    ''' <summary>
    ''' Last mode applied by SubChangeMode.
    ''' </summary>
    Private m_mode As MyMode
    ''' <summary>
    ''' True while the form runs the hidden one-shot print started by the "発注即伝" launch parameter;
    ''' it forces order-sheet-only output, suppresses bringing the main screen to the front and
    ''' stops WriteIni from saving the print checkboxes.
    ''' </summary>
    Private m_sokuden As Boolean = False
    ''' <summary>
    ''' Holds the DataSet filled by the search; it is passed again to MDL_DL21_001.GetData_Meisai at
    ''' print time, so it must outlive the search and is replaced only by the next ReadData.
    ''' </summary>
    Private m_ds As DataSet
    ''' <summary>
    ''' Document currently being printed, set by SubF10Syori before PrintData and read by
    ''' PrintDenpyo and MakeNewPage to choose layout, page length and which rows and totals to
    ''' print.
    ''' </summary>
    Private m_nowDocNm As String 'ドキュメント名称

    ''' <summary>
    ''' Print-on checkboxes by document index: 0 is the quote request and 1 the order sheet, the
    ''' same order as DocNm in SubF10Syori and the ini key arrays in MDL_DL21_Main.
    ''' </summary>
    Private m_chkInsatuOn() As Ctl_ColorCheck = New Ctl_ColorCheck(1) {}
    ''' <summary>
    ''' Template file name built in the constructor from the program id and name, looked up under
    ''' FK01.gstrXlsDirNm.
    ''' </summary>
    Public m_ExcelTemplateNm As String
    Private gyosu As Integer

#End Region

#Region "フォームイベント"

    ''' <summary>
    ''' Restores the saved window geometry and preview setting, wires the checkbox array, loads ini
    ''' options, sets up the grid and fills the search defaults; any failure is shown and the dialog
    ''' result is set to Abort.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        Dim Wk As String = ""
        Dim WkWinState As String = ""

        Try

            ' Window caption is taken from the title label.
            Me.Text = lblFrmTitle.Text

            'フォーム初期化
            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill

            'ウィンドウサイズ復元
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", WkWinState) = 0 And WkWinState <> "" Then
                ' The window state is stored as the numeric text of the enum, so it is compared
                ' against CStr of each enum value; a saved minimized state is ignored so the form
                ' never opens minimized, and size and position are restored only for the normal
                ' state.
                If WkWinState = CStr(Windows.Forms.FormWindowState.Maximized) Then
                    Me.WindowState = Windows.Forms.FormWindowState.Maximized
                ElseIf WkWinState = CStr(Windows.Forms.FormWindowState.Minimized) Then
                    '最小化の時は何もしない 
                Else
                    '通常 
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", WkWinState) = 0 And WkWinState <> "" Then
                        Me.Width = CInt(WkWinState)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", WkWinState) = 0 And WkWinState <> "" Then
                        Me.Height = CInt(WkWinState)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", WkWinState) = 0 And WkWinState <> "" Then
                        Me.Top = CInt(WkWinState)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", WkWinState) = 0 And WkWinState <> "" Then
                        Me.Left = CInt(WkWinState)
                    End If
                End If
            End If

            'プレビュー表示選択状態戻し
            chkPreview.Checked = True
            ' Preview defaults to on; only an ini value of exactly "0" turns it off, so a missing
            ' key keeps preview enabled.
            Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", WkWinState)
            If WkWinState = "0" Then
                chkPreview.Checked = False
            End If

            'ExcelデザインのテンプレートExcel
            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            ' The array must be filled before ReadIni, which sets these checkboxes through it.
            m_chkInsatuOn(0) = chkInsatuOn_Irai
            m_chkInsatuOn(1) = chkInsatuOn_Chumon

            ' Resets the shared search conditions before ReadIni loads the saved sort and preview
            ' options into them.
            MDL_DL21_Main.m_Joken.Initialize()

            ' Return value is not checked; ReadIni shows its own message on failure.
            ReadIni()

            ' Sending the docked panels to the back in this order decides how DockStyle.Fill
            ' panels share the client area.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            spdBody.Visible = False
            spdBody.Dock = DockStyle.Fill

            ' If the grid styles cannot be registered, the rest of the default setup is skipped;
            ' SetSpdDefine has already shown the message.
            If SetSpdDefine() <> 0 Then
                Return
            End If

            ' Default search is "not yet issued" with empty date and order-number ranges.
            rdoHakkoYet.Checked = True
            txtChgYmdFr.Text = ""
            txtChgYmdTo.Text = ""
            txtHtuNoFr.Text = ""
            txtHtuNoTo.Text = ""
            txtSirskCd.Text = ""
            txtSirskCd.CdCheck()

            ' Fills the business-unit combo and selects the entry matching m_Joken.JigyouCd;
            ' ReadData later reads the selected item's Tag as the code.
            FK04.FK04_SetCombo_Jigyou(True, Wk, cboJigyou)
            FK04.FK04_GetComboSelectIndex(cboJigyou, MDL_DL21_Main.m_Joken.JigyouCd, True, -1, 0)

        Catch ex As Exception

            ' Error text is the exception message plus the reflected type and method name from the
            ' current stack frame.
            Wk = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally

            ' Any non-empty text, from a caught exception, is treated as a failure: it is shown
            ' and the dialog is marked aborted.
            If Wk <> "" Then
                MessageBox.Show(Wk, C_XLS_SHEET_NM_CHUMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Registers the active program, sets up shortcuts, and either runs the one-shot hidden print
    ''' or switches to the criteria screen.
    ''' </summary>
    Private Sub FRM_DL21_001_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim Wk As String = ""

        Try

            ' A negative result stops loading without switching mode; any message placed in Wk is
            ' shown by the Finally block.
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, Wk) < 0 Then
                Return
            End If

            ' --- フォームのショートカットを作成
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            ' Checks the length first so that indexes 2 and 3 of the parameter array exist before
            ' they are read.
            If FK01.gstrAddParam.Length > 3 AndAlso FK01.gstrAddParam(2) = "発注即伝" Then '即時伝票発行

                ' An empty data number is reported through Wk, and the Finally block then shows it
                ' and switches to InitErr.
                If FK01.gstrAddParam(3).Trim() = "" Then
                    Wk = "即伝発行する発注データNoが指定されていません"
                    Exit Try
                End If

                Call SubChangeMode(MyMode.InitErr) 'initモードだとフォーカスセットで変になるので
                m_sokuden = True
                '本フォームは表示しないように変更 2019/04/02
                Me.Visible = False

                ' The data number becomes a search condition, and "all" issue status is selected
                ' so already-issued documents are found too.
                MDL_DL21_Main.m_Joken.HDataNo = FK01.gstrAddParam(3)
                rdoHakkoAll.Checked = True
                ' Preview for the one-shot run follows the saved SokudenPreviewOn option; the
                ' user's own checkbox value is saved here and put back afterwards so FormClosing
                ' stores that value and not the temporary one.
                Dim bkPreviewSetting As Boolean = chkPreview.Checked
                If MDL_DL21_Main.m_Joken.SokudenPreviewOn Then
                    chkPreview.Checked = True
                Else
                    chkPreview.Checked = False
                End If
                ' Search and print run synchronously, after which the form closes itself without
                ' being shown.
                btnSearch_Click(Nothing, Nothing)
                SubF10Syori()
                chkPreview.Checked = bkPreviewSetting
                Me.Close()
                Exit Try

            End If

            ' Normal start: show the criteria panel with no function keys enabled.
            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception

            Wk = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally

            ' On failure the form stays in InitErr, with the criteria panel hidden and every
            ' function key disabled.
            If Wk <> "" Then
                MessageBox.Show(Wk, C_XLS_SHEET_NM_CHUMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Call SubChangeMode(MyMode.InitErr)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Logs the end of the operation, saves window state, size, position and the preview checkbox
    ''' to the program ini, then saves the search options through WriteIni.
    ''' </summary>
    Private Sub FRM_DL21_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        'フォームサイズ保持
        Call FK01.FK01_WriteOpeLog("終了", "")

        '通常 
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(WindowState))
        ' Size and position are saved whatever the state, but the constructor applies them only
        ' when the saved state is normal.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Width))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Height))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Top))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Left))

        'プレビュー表示選択状態保持
        If chkPreview.Checked Then
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        ' WriteIni also skips the print checkboxes during the one-shot print.
        WriteIni()

    End Sub

    ''' <summary>
    ''' F1 runs the search; other keys are left to the base form.
    ''' </summary>
    Private Sub FRM_DL21_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        ' While a drop-down is open the key belongs to that control, so F1 must not start a
        ' search.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then
            Exit Sub 'ドロップダウンなら抜ける
        End If

        ' The form is disabled during search and print, so this keeps F1 from starting a second
        ' search while one is still running.
        If Not Me.Enabled Then
            Exit Sub '利用不可なら抜ける
        End If

        Select Case e.KeyCode
            Case Keys.F1
                e.Handled = True
                btnSearch_Click(Nothing, Nothing)
            Case Else

        End Select

    End Sub

#End Region

#Region "ファンクションプロシージャ"

    ''' <summary>
    ''' Sets the grid's look and behaviour and registers the named cell styles used by ShowData;
    ''' returns 0 on success and -255 when a style cannot be added or an exception occurs.
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        ' ## 機能 :   スプレッドの定義情報を設定する
        '              ※データ格納列(非表示列含む)の設定も行う
        '
        '   引数 :   None
        '   戻値 :   正常:0、異常:<>0

        Dim ErrMsg As String = ""

        ' Starts as failure so every early exit, whether a GoTo or an exception, returns -255
        ' unless the last step is reached.
        SetSpdDefine = -255

        Try

            ' The tab strip placement is set from its numeric enum value.
            spdBody.TabStripPlacement = CType(1, FarPoint.Win.Spread.TabStripPlacement)

            Call SpdComm.SetFocusIndicator(spdBody)
            Call SpdComm.ChangeInputmap(spdBody)

            '列のリサイズは可
            spdBody_Sheet1.Columns.Default.Resizable = True

            '行のリサイズは不可
            spdBody_Sheet1.Rows.Default.Resizable = False

            '行の選択
            spdBody_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.ExtendedSelect

            'スクロール固定列数
            spdBody_Sheet1.FrozenColumnCount = 2

            '行ヘッダー非表示
            spdBody_Sheet1.RowHeader.Visible = False

            ' Each style helper returns non-zero on failure and fills ErrMsg; jumping to Exit_Try
            ' leaves the result at -255, and Finally shows the message.
            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT, ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then GoTo Exit_Try
            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_RIGHT, ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then GoTo Exit_Try
            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_CENTER, ErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then GoTo Exit_Try
            ' Currency style accepts -99999999999999 to 99999999999999; it is registered here but
            ' none of the columns shown by ShowData uses it.
            If SpdComm.AddNamedStyle_Currency(spdBody, C_STYLENAME_CURRENCY, 0, -99999999999999, 99999999999999, True, ErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, CType(2, FarPoint.Win.Spread.CellType.LeadingZero)) <> 0 Then GoTo Exit_Try

            ' Reached only when all four styles were registered.
            SetSpdDefine = 0

Exit_Try:

        Catch ex As Exception

            ErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally

            If ErrMsg <> "" Then MessageBox.Show(ErrMsg, C_XLS_SHEET_NM_CHUMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Function

#End Region

#Region "ボタンイベント"

    ''' <summary>
    ''' Opens the detail-settings dialog modally; only an OK result triggers a new search, and any
    ''' other result leaves the current list as it is.
    ''' </summary>
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click

        Dim ErrMsg As String = ""
        Dim w_frm As FRM_DL21_002 = Nothing

        Try

            w_frm = New FRM_DL21_002()

            ' Cancelling the dialog exits without searching.
            If w_frm.ShowDialog(Me) <> DialogResult.OK Then Exit Try

            btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception

            ErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
            Me.Enabled = True
            Me.Cursor = Cursors.Default

        Finally

            If ErrMsg <> "" Then MessageBox.Show(ErrMsg, C_XLS_SHEET_NM_CHUMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' The dialog is disposed in every case, including after an exception.
            If w_frm IsNot Nothing Then w_frm.Dispose() : w_frm = Nothing

        End Try

    End Sub

    ''' <summary>
    ''' Validates criteria, fetches the list, fills the grid and preselects rows; the form is
    ''' disabled and shows the wait cursor throughout, and is re-enabled in Finally whatever the
    ''' outcome.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click

        Dim Wk As String = ""

        Dim ModeStr As String
        Dim FrMode As Boolean

        Try

            ' Disabling the form also makes F1 a no-op until the search finishes.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Panel2.Visible = False

            ' FncErrCheck has already shown its message, so the search stops quietly here.
            If FncErrCheck() < 0 Then Exit Try

            ' Comparing True with each radio's Checked finds the selected issue status for the log
            ' line; if neither "issued" nor "all" is checked, the label falls back to "not
            ' issued".
            ModeStr = ""
            FrMode = True
            If FrMode = rdoHakkoAlready.Checked Then
                ModeStr = "発行済"
            ElseIf FrMode = rdoHakkoAll.Checked Then
                ModeStr = "全て"
            Else
                ModeStr = "未発行"
            End If
            Call FK01.FK01_WriteOpeLog("検索", "発行区分: " & ModeStr & ", 更新日: " & txtChgYmdFr.Text & " ～ " & txtChgYmdTo.Text)

            '先にvisible=falseもしておかないと、再検索時に非表示データが見えてしまう問題あり2019/03/20
            spdBody.Visible = False
            ' The progress form is created with two stages, one for fetching and one for display,
            ' and is reused if one already exists.
            If MDL_DL21_Main.m_frmSyori Is Nothing Then 'プログレスバー使いまわし
                MDL_DL21_Main.m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ表示中"})
                MDL_DL21_Main.m_frmSyori.SetBarValue(1, 0, 0)
            End If

            ' ReadData shows its own errors, including user cancellation.
            If ReadData() < 0 Then Exit Try

            ' An empty result is reported as a message and focus returns to the issue-status
            ' panel; the grid stays hidden, so ShowData is never called with zero rows.
            If MDL_DL21_Main.m_dtDenpyo.Rows.Count < 1 Then
                Wk = "集計結果は０件でした。"
                Me.ActiveControl = pnlHakkoKbn
                Exit Try
            End If

            ' Example: 1234 rows display as "1,234 件".
            lblDataCnt.Text = MDL_DL21_Main.m_dtDenpyo.Rows.Count.ToString("#,##0 件")

            ' Hands the row count to the progress form before ShowData, which counts up once per
            ' row.
            If MDL_DL21_Main.m_frmSyori IsNot Nothing Then 'プログレスバー使いまわし
                MDL_DL21_Main.m_frmSyori.SetBarValue(MDL_DL21_Main.m_dtDenpyo.Rows.Count, 0, 0)
            End If

            If ShowData() < 0 Then Exit Try

            spdBody.Visible = True
            ' Activating column 1 at the top-left and then column 0 scrolls a re-searched grid
            ' back to the first row and leftmost columns, and leaves the cursor on the first cell.
            spdBody.ActiveSheet.SetActiveCell(0, 1)
            spdBody.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
            spdBody.ActiveSheet.SetActiveCell(0, 0)
            spdBody.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            ' On the normal screen the main window is brought back to the front before the
            ' progress form closes; the hidden one-shot run skips this.
            If MDL_DL21_Main.m_frmSyori IsNot Nothing Then
                If m_sokuden = False Then
                    Call FK01.FK01_FncToTopGamen(Me.Handle, Wk)
                End If
                MDL_DL21_Main.m_frmSyori.Close() : MDL_DL21_Main.m_frmSyori = Nothing
            End If

            ' For "not issued" every row is preselected so F10 prints them all; for other statuses
            ' only the first row is selected.
            If rdoHakkoYet.Checked = True Then
                btnAllChoose_Click(Nothing, Nothing)
            Else
                spdBody.ActiveSheet.AddSelection(0, 0, 1, enmCol.ListEnd - 1)
            End If

            ' Re-enabled here as well as in Finally so the Hyoji mode switch that follows can move
            ' focus to the grid.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            Call SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception

            Wk = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally

            ' Closes a progress form left open by an early exit; errors from closing are ignored
            ' so the form is always re-enabled afterwards.
            Try
                If MDL_DL21_Main.m_frmSyori IsNot Nothing Then
                    If m_sokuden = False Then
                        Call FK01.FK01_FncToTopGamen(Me.Handle, "")
                    End If
                    MDL_DL21_Main.m_frmSyori.Close() : MDL_DL21_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ' Covers both caught exceptions and the zero-result notice.
            If Wk <> "" Then
                MessageBox.Show(Wk, C_XLS_SHEET_NM_CHUMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Checks that the update-date and order-number ranges are not reversed; returns 0 if valid and
    ''' -255 otherwise, and shows its own message in either failure case.
    ''' </summary>
    Private Function FncErrCheck() As Integer
        ' ## 機能 :   画面入力のチェック処理
        '   引数 :   None
        '   戻値 :   正常:0
        '           入力不備:1
        '           異常    :<0

        Dim ErrMsg As String = ""

        ' A reversed range leaves -255, so btnSearch_Click's "< 0" test stops the search.
        FncErrCheck = -255

        Try

            ' Runs the supplier-code control's code check before the search uses its value.
            txtSirskCd.CdCheck()

            '★比較データ入力確認
            If Trim(txtChgYmdFr.Text) <> "" And Trim(txtChgYmdTo.Text) <> "" Then
                ' Dates are compared as text; both sides are eight-digit strings such as
                ' "20240105", so text order equals date order. An open-ended range (either side
                ' empty) is never rejected.
                If txtChgYmdFr.Text > txtChgYmdTo.Text Then
                    Me.ActiveControl = txtChgYmdTo
                    MessageBox.Show("更新日の範囲指定が不正です", C_XLS_SHEET_NM_CHUMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                End If
            End If

            ' Order numbers are compared as text too; the Validated handlers right-align both to
            ' nine characters, so "99" against "100" compares as "       99" against "      100"
            ' and gives numeric order.
            If Trim(txtHtuNoFr.Text) <> "" And Trim(txtHtuNoTo.Text) <> "" Then
                If txtHtuNoFr.Text > txtHtuNoTo.Text Then
                    Me.ActiveControl = txtHtuNoTo
                    MessageBox.Show("発注Noの範囲指定が不正です", C_XLS_SHEET_NM_CHUMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                End If
            End If

            ' Reached only when neither range was rejected.
            FncErrCheck = 0

        Catch ex As Exception

            ErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally

            If ErrMsg <> "" Then MessageBox.Show(ErrMsg, C_XLS_SHEET_NM_CHUMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Function

    ''' <summary>
    ''' Copies the screen criteria into MDL_DL21_Main.m_Joken and fetches the order list into a new
    ''' DataSet; btnSearch_Click then reads MDL_DL21_Main.m_dtDenpyo. Returns 0 on success and -255
    ''' on failure or cancellation.
    ''' </summary>
    Private Function ReadData() As Integer
        ' ## 機能 :   対象データ取得
        '   引数 :   None
        '   戻値 :   正常:0
        '            異常:<0
        '        対象無し:1

        Dim ErrMsg As String = ""

        ReadData = -255

        Try

            ' Same True-against-Checked pattern as the search log; if no radio is checked, the
            ' previous HakkoKbn stays.
            Dim ModeVal As Boolean = True

            If ModeVal = rdoHakkoAll.Checked Then
                MDL_DL21_Main.m_Joken.HakkoKbn = MDL_DL21_001.enmHakkoKbn.All
            ElseIf ModeVal = rdoHakkoYet.Checked Then
                MDL_DL21_Main.m_Joken.HakkoKbn = MDL_DL21_001.enmHakkoKbn.Yet
            ElseIf ModeVal = rdoHakkoAlready.Checked Then
                MDL_DL21_Main.m_Joken.HakkoKbn = MDL_DL21_001.enmHakkoKbn.Already
            End If
            ' Dates are trimmed, but the order numbers keep the padding added by their Validated
            ' handlers.
            MDL_DL21_Main.m_Joken.ChgYmdFr = txtChgYmdFr.Text.Trim
            MDL_DL21_Main.m_Joken.ChgYmdTo = txtChgYmdTo.Text.Trim
            ' Order numbers are stored nine characters wide; an emptied field still holds nine
            ' spaces after validation.
            MDL_DL21_Main.m_Joken.HtuNoFr = txtHtuNoFr.Text
            MDL_DL21_Main.m_Joken.HtuNoTo = txtHtuNoTo.Text
            MDL_DL21_Main.m_Joken.SirskCd = txtSirskCd.Text.Trim
            ' The combo item's Tag holds the business-unit code.
            MDL_DL21_Main.m_Joken.JigyouCd = CStr(cboJigyou.SelectedItem.Tag).Trim()

            If MDL_DL21_Main.m_frmSyori IsNot Nothing Then 'プログレスバー使いまわし
                MDL_DL21_Main.m_frmSyori.SetBarValue(1, 0, 0)
            End If

            ' The previous search's DataSet is disposed before it is replaced, so one search's
            ' data never carries over into the next.
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet

            ' GetData_Denpyo fills ErrMsg on failure, and Finally shows it.
            If MDL_DL21_001.GetData_Denpyo(m_ds, ErrMsg) < 0 Then
                Exit Try
            End If

            ' DoEvents lets a click on the progress form's cancel button be processed before
            ' CancelClicked is read.
            If MDL_DL21_Main.m_frmSyori IsNot Nothing Then 'プログレスバー使いまわし
                MDL_DL21_Main.m_frmSyori.CountUp(0)
                Application.DoEvents()

                If MDL_DL21_Main.m_frmSyori.CancelClicked = True Then
                    ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            End If

            ' Reached only after a successful fetch that was not cancelled.
            ReadData = 0

        Catch ex As Exception

            ErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally

            If ErrMsg <> "" Then

                MessageBox.Show(ErrMsg, C_XLS_SHEET_NM_CHUMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

    End Function

    ''' <summary>
    ''' Writes MDL_DL21_Main.m_dtDenpyo into spdBody one row per DataTable row in the same order, so
    ''' grid row i is always table row i; SubF10Syori relies on this when it maps selected grid rows
    ''' back to table rows.
    ''' </summary>
    Private Function ShowData() As Integer
        ' ## 機能 :  データテーブルの値をスプレッドに表示する
        '   引数 :   None
        '   戻値 :   正常:0
        '            異常:<0
        '        対象無し:1

        Dim ErrMsg As String = ""

        ' Stays -255 if the loop is cancelled or throws.
        ShowData = -255

        Try

            With spdBody_Sheet1

                'スプレッドの表示行数セット
                .RowCount = MDL_DL21_Main.m_dtDenpyo.Rows.Count

                '基本列のスタイル設定
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                ' Order and receiving numbers are right-aligned over the default left-aligned text
                ' style applied to the whole sheet.
                .Cells(0, enmCol.HtuNo, .RowCount - 1, enmCol.HtuNo).StyleName = C_STYLENAME_TEXT_RIGHT
                .Cells(0, enmCol.JyuNo, .RowCount - 1, enmCol.JyuNo).StyleName = C_STYLENAME_TEXT_RIGHT

                ' The caller guarantees at least one row, so the style ranges above never cover an
                ' empty sheet.
                For i As Integer = 0 To MDL_DL21_Main.m_dtDenpyo.Rows.Count - 1
                    Dim dr As DataRow = MDL_DL21_Main.m_dtDenpyo.Rows(i)

                    'データテーブル→スプレッドに表示
                    .Cells(i, enmCol.HtuNo).Text = dr("HTU_NO").ToString
                    ' Document date is reformatted for display through Com06.Com06_DayFmt.
                    .Cells(i, enmCol.DenYmd).Text = Com06.Com06_DayFmt(dr("DEN_YMD").ToString)
                    .Cells(i, enmCol.JyuNo).Text = dr("JYU_NO").ToString
                    .Cells(i, enmCol.SirskNm1).Text = dr("SIRSK_NM1").ToString
                    .Cells(i, enmCol.ChokusoNm1).Text = dr("CHOKUSO_NM1").ToString
                    .Cells(i, enmCol.TanNm).Text = dr("TAN_RM").ToString
                    .Cells(i, enmCol.InpmanRm).Text = dr("INPMAN_RM").ToString
                    ' A comma in HDATA_NO_CSV marks a row that covers several order data numbers;
                    ' no single order or receiving number applies to it, so those cells are left
                    ' blank.
                    If CStr(dr("HDATA_NO_CSV")).IndexOf(",") >= 0 Then
                        .Cells(i, enmCol.HtuNo).Text = ""
                        .Cells(i, enmCol.JyuNo).Text = ""
                    End If

                    ' Progress advances in stage 1, display, once per row; a cancel stops filling
                    ' part way, and the partly filled grid stays hidden because the caller exits.
                    If MDL_DL21_Main.m_frmSyori IsNot Nothing Then 'プログレスバー使いまわし
                        MDL_DL21_Main.m_frmSyori.CountUp(1)
                        Application.DoEvents()

                        If MDL_DL21_Main.m_frmSyori.CancelClicked = True Then
                            ErrMsg = "処理を中止しました。"
                            Exit Try
                        End If
                    End If

                Next i

            End With 'spdBody_Sheet1

            ' Switches to the result screen; btnSearch_Click repeats this after selecting rows.
            SubChangeMode(MyMode.Hyoji)

            ShowData = 0

        Catch ex As Exception

            ErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally

            If ErrMsg <> "" Then MessageBox.Show(ErrMsg, C_XLS_SHEET_NM_CHUMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Function

    ''' <summary>
    ''' Shows or hides panels, enables or disables function keys and moves focus according to the
    ''' requested mode, then records it in m_mode.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        ' ## 機能 :   フォームの画面モードを変更する
        '              画面項目制御関数 モード別共通処理
        '   引数 :   PI_Mode    :(input) 変更対象のモード
        '   備考 :   なし
        Dim Wk As String = ""

        Try ' <-ERR

            Select Case PI_Mode

                ' Used after load errors and during the hidden one-shot run: everything disabled,
                ' criteria panel hidden.
                Case MyMode.InitErr
                    pnl1.Visible = False
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                ' Criteria screen: every function key disabled and the result panel hidden, focus
                ' on the issue-status panel.
                Case MyMode.Init
                    pnl1.Visible = True
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    Panel2.Visible = False

                    Me.ActiveControl = pnlHakkoKbn
                ' Result screen: F10 (print) is the only function key enabled; the grid and result
                ' panel are shown and receive focus.
                Case MyMode.Hyoji
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    Panel2.Visible = True
                    spdBody.Visible = True
                    Me.ActiveControl = spdBody
                ' Reached only if a value outside the three modes is passed; the message is shown,
                ' and m_mode is still set to that value.
                Case Else
                    Wk = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"
            End Select

            ' Recorded even for an unknown mode; nothing in this class reads m_mode back.
            m_mode = PI_Mode

        Catch ex As Exception

            Wk = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally

            If Wk <> "" Then
                MessageBox.Show(Wk, C_XLS_SHEET_NM_CHUMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

#End Region

#Region "ファンクションボタン（オーバーライド）"

    ''' <summary>
    ''' Function keys F5, F6, F8, F9 and F11 have no action on this screen; SubChangeMode keeps them
    ''' disabled.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
    End Sub
    Protected Overrides Sub SubF6Syori()
    End Sub
    Protected Overrides Sub SubF8Syori()
    End Sub
    Protected Overrides Sub SubF9Syori()
    End Sub

    ''' <summary>
    ''' F10 prints the selected list rows: it validates the selection, checkboxes, template and
    ''' printers, builds MDL_DL21_Main.m_dtPrintOn, fetches details, then for each checked document
    ''' sets the default printer, renders it with PrintData and previews or prints it. The default
    ''' printer is restored in Finally whatever the outcome.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()

        Dim ErrMsg As String = ""
        ' Printer name per document index, filled by CheckZenkaiPritner; an empty entry means that
        ' document is skipped.
        Dim PrinterNm() As String = {"", ""}
        ' Document names by index, matching m_chkInsatuOn: quote request first, order sheet
        ' second.
        Dim DocNm As String() = {C_XLS_SHEET_NM_IRAI, C_XLS_SHEET_NM_CHUMON}
        Try

            '出力対象のデータを選択(データの更新処理のときは一旦これは出力削除)2018/10/19
            Dim selectedRanges() As CellRange = spdBody_Sheet1.GetSelections()
            ' Nothing selected stops printing with a message asking for a row selection.
            If selectedRanges.Length = 0 Then
                ErrMsg = "出力対象データが選択されていません　一覧から出力したいデータを選択してください"
                Exit Try
            End If

            ' The one-shot run always prints only the order sheet, whatever the saved checkbox
            ' states.
            If m_sokuden = True Then
                m_chkInsatuOn(0).Checked = False
                m_chkInsatuOn(1).Checked = True
            End If
            ' At least one document must be turned on.
            If Not m_chkInsatuOn(0).Checked AndAlso Not m_chkInsatuOn(1).Checked Then
                ErrMsg = "出力チェックのいずれかをONにしてください"
                Exit Try
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'デザインファイルの存在チェック
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                ' The full template path is included in the message so the missing file can be
                ' located.
                ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            '当画面表示中に増えたプリンタを拾うように印刷が必要になったときに都度プリンタ利用可否をチェックする
            If CheckZenkaiPritner(PrinterNm, ErrMsg) < 0 Then
                ' CheckZenkaiPritner shows its own "no printer" message and leaves ErrMsg empty in
                ' that case, so nothing further is shown here.
                Exit Try
            End If

            'デフォルトプリンタ設定は最後に変える（印刷時にデフォルトプリンタにしておかないと印刷失敗する可能性があるため）
            '書式おうじ（見積依頼書？注文書？）にデフォルトプリンタ設定する

            '印刷対象データ（選択行のみ）抽出作成
            MDL_DL21_Main.m_dtPrintOn = MDL_DL21_Main.m_dtDenpyo.Clone 'スキーマだけコピー
            ' Every row of every selected range is copied; the grid row index is used directly as
            ' the m_dtDenpyo row index because ShowData kept both in the same order.
            For i As Integer = 0 To selectedRanges.Length - 1
                For ii As Integer = 0 To selectedRanges(i).RowCount - 1
                    ' Example: a range starting at row 3 with RowCount 2 imports table rows 3 and
                    ' 4.
                    Dim selectedIx As Integer = selectedRanges(i).Row + ii
                    MDL_DL21_Main.m_dtPrintOn.ImportRow(MDL_DL21_Main.m_dtDenpyo.Rows(selectedIx))
                Next
            Next
            ' The normal log records the first selected order number and the number of selected
            ' documents; the one-shot log records the data number it was launched with.
            If m_sokuden = False Then
                FK01.FK01_WriteOpeLog("発行", "1行目の発注No: " & CStr(MDL_DL21_Main.m_dtPrintOn.Rows(0)("HTU_NO")).Trim & ", 指定伝票件数: " & MDL_DL21_Main.m_dtPrintOn.Rows.Count)
            Else
                FK01.FK01_WriteOpeLog("発行", "即伝, 発注データNo: " & MDL_DL21_Main.m_Joken.HDataNo)
            End If

            'データ取得(明細情報を取得する)
            If MDL_DL21_001.GetData_Meisai(m_ds, ErrMsg) < 0 Then
                ' Returning still runs Finally, which restores the default printer, re-enables the
                ' form and shows ErrMsg.
                Return
            End If

            ' Index 0 (quote request) is printed before index 1 (order sheet).
            For i As Integer = 0 To 1

                ' An empty printer name means the document's checkbox was off.
                If PrinterNm(i) = "" Then
                    '印刷がONじゃない場合は抜ける
                    Continue For
                End If

                ' Must be set before PrintData, because PrintDenpyo and MakeNewPage read it to
                ' choose the sheet and layout.
                m_nowDocNm = DocNm(i) '現在のドキュメント名称ハンドリング用
                FK01.FK01_SetDefaultPrinter(PrinterNm(i))
                ' The chosen printer is made the system default before rendering.
                If PrintData(ErrMsg) < 0 Then
                    Exit Try
                End If

                ' The preview form is built for the printer picked for this document and is
                ' disposed even if preview or printing throws.
                Dim frmPreview As FRM_COM01_Preview = New FRM_COM01_Preview(C_XLS_SHEET_NM_CHUMON, FK01.gstrMyTmpDirNm & "\注文書", PrinterNm(i), False)
                Try
                    frmPreview.SetDocument(XlsxReport1.GetDocument(m_nowDocNm))
                    ' With preview on the user sees the rendered document and decides; with
                    ' preview off it goes straight to the printer.
                    If chkPreview.Checked Then
                        frmPreview.ShowDialog(Me)
                    Else
                        frmPreview.PrintDirect()
                    End If
                Finally
                    frmPreview.Dispose()
                    frmPreview = Nothing
                End Try

                ' Only the order sheet updates the issued flag, so "issued" searches are driven by
                ' order-sheet output alone; a failed update stops any further document.
                If m_nowDocNm <> C_XLS_SHEET_NM_IRAI Then
                    If MDL_DL21_001.UpdateFl_DENHA_FL(ErrMsg) < 0 Then Exit Try
                End If

            Next

        Catch ex As Exception

            ErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally

            ' Puts back the default printer remembered in FK01 even after errors or early exits.
            FK01.FK01_SetDefaultPrinter(FK01.gstrDefaultPrinterNm)

            ' Closes a progress form PrintData may have left open after an error or cancel;
            ' failures while closing are ignored.
            Try
                If MDL_DL21_Main.m_frmSyori IsNot Nothing Then
                    If Not m_sokuden Then
                        Call FK01.FK01_FncToTopGamen(Me.Handle, "")
                    End If
                    MDL_DL21_Main.m_frmSyori.Close() : MDL_DL21_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            ' Re-enabled last so the form is usable whether printing succeeded or not.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_XLS_SHEET_NM_CHUMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub


    ''' <summary>
    ''' F11 has no action on this screen.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()
    End Sub

    ''' <summary>
    ''' For each document whose print checkbox is on, reads the saved printer name for that index
    ''' and checks it with Com02.Com02_CheckWanPrinter, storing the result in PO_PrinterNm;
    ''' documents that are off get an empty name. Returns 0 on success and -255 after the "no
    ''' printer" notice or an exception.
    ''' </summary>
    Private Function CheckZenkaiPritner(ByRef PO_PrinterNm() As String, ByRef PO_ErrMsg As String) As Integer
        CheckZenkaiPritner = -255
        Try
            For i As Integer = 0 To 1

                ' Cleared first, so a document that is turned off is skipped by the caller's loop.
                PO_PrinterNm(i) = ""

                Dim WanPrtNm As String = ""
                Dim iniPrtName As String = ""
                ' Printers are checked only for documents that will be printed, and are re-checked
                ' on every print so printers added while the screen is open are found.
                If m_chkInsatuOn(i).Checked = True Then
                    Dim UseFl As Boolean = False
                    ' Each document has its own ini key for its printer name, indexed like
                    ' m_chkInsatuOn.
                    Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, MDL_DL21_Main.m_iniKeyPrinterNm(i), iniPrtName)

                    Dim RtnMsg As String = ""
                    ' An empty return means the check succeeded and WanPrtNm holds the usable
                    ' printer name.
                    RtnMsg = Com02.Com02_CheckWanPrinter(iniPrtName, WanPrtNm, UseFl)
                    If RtnMsg = "" Then
                        RtnMsg = WanPrtNm
                        ' With preview off, having no printer cannot work, so printing is
                        ' abandoned after a message; with preview on, an empty printer name is
                        ' allowed.
                        If chkPreview.Checked = False And RtnMsg = "" Then
                            MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & "プリンタを設定してください", C_XLS_SHEET_NM_CHUMON, MessageBoxButtons.OK)
                            Exit Function
                        End If
                    End If
                    ' The value stored for this document is the one left in RtnMsg.
                    PO_PrinterNm(i) = RtnMsg
                End If

            Next

            ' Reached only when no document was abandoned.
            CheckZenkaiPritner = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' Renders the current document (m_nowDocNm) for every row in MDL_DL21_Main.m_dtPrintOn into
    ''' XlsxReport1, sorted by the chosen output order and one document per row; returns 0 on
    ''' success and -255 with PO_ErrMsg set on failure or cancel.
    ''' </summary>
    Protected Function PrintData(ByRef PO_ErrMsg As String) As Integer

        PrintData = -255

        Try
            ' Cleared so the caller sees an empty message after success.
            PO_ErrMsg = ""

            'プログレスバー生成
            MDL_DL21_Main.m_frmSyori = New FRM_COM09_001(Me, True, {"データ出力中"})
            ' The bar is scaled to the number of print rows; CountUp(0) advances it once per
            ' document below.
            MDL_DL21_Main.m_frmSyori.SetBarValue(MDL_DL21_Main.m_dtPrintOn.Rows.Count, 0, 0)

            With XlsxReport1
                ' Template path combines the Excel directory with the name built in the
                ' constructor.
                .FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm
                ' Report mode is passed as its numeric enum value; the current document name tells
                ' XlsxReport1 which document to produce.
                .Report.Start(CType(0, AdvanceSoftware.VBReport.ReportMode), m_nowDocNm)
                .Report.File()

                '出力順選択に応じてソート設定
                Dim DRS As DataRow()
                ' With supplier ordering on, documents are grouped by supplier code and then
                ' newest first; otherwise newest date first, then highest data number.
                If MDL_DL21_Main.m_Joken.SortSirskCd = True Then
                    DRS = MDL_DL21_Main.m_dtPrintOn.Select("", "SIRSK_CD ASC, DEN_YMD DESC, HDATA_NO DESC ")
                Else
                    DRS = MDL_DL21_Main.m_dtPrintOn.Select("", "DEN_YMD DESC, HDATA_NO DESC ")
                End If

                ' HDATA_NO_CSV may list several data numbers separated by commas, and PrintDenpyo
                ' merges them into one document.
                For ii As Integer = 0 To DRS.Length - 1
                    If PrintDenpyo(CStr(DRS(ii)("HDATA_NO_CSV"))) < 0 Then
                        Exit Try
                    End If

                    ' DoEvents lets the cancel button be noticed between documents.
                    If MDL_DL21_Main.m_frmSyori IsNot Nothing Then 'プログレスバー使いまわし
                        MDL_DL21_Main.m_frmSyori.CountUp(0)
                        Application.DoEvents()

                        If MDL_DL21_Main.m_frmSyori.CancelClicked = True Then
                            PO_ErrMsg = "処理を中止しました。"
                            Exit Try
                        End If
                    End If

                Next ii

                ' Ends the report only after every document's pages have been closed by
                ' PrintDenpyo.
                .Report.End()

            End With

            ' On success the progress form is closed here; on failure it stays open and
            ' SubF10Syori closes it.
            If MDL_DL21_Main.m_frmSyori IsNot Nothing Then
                If m_sokuden = False Then
                    Call FK01.FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)
                End If
                MDL_DL21_Main.m_frmSyori.Close() : MDL_DL21_Main.m_frmSyori = Nothing
            End If

            ' Reached only when every document rendered and no cancel occurred.
            PrintData = 0

        Catch ex As Exception

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally

            ' Ending a page and the report again after an abort closes whatever was left open;
            ' errors are swallowed because on success these are already ended.
            Try
                XlsxReport1.Page.End()
            Catch ex As Exception

            End Try

            Try
                XlsxReport1.Report.End()
            Catch ex As Exception

            End Try

        End Try

    End Function

    ''' <summary>
    ''' Prints one document, possibly several pages, for the data numbers in PI_HDataNo: it totals
    ''' amounts and tax over all detail rows, then writes each printable row into the detail area,
    ''' starting a new page every YSNO printed rows, and fills the grand total on the order sheet.
    ''' Returns 0 on success and -255 after showing a message.
    ''' </summary>
    Private Function PrintDenpyo(ByVal PI_HDataNo As String) As Integer

        Dim YSROW As Integer
        Dim ErrMsg As String = ""
        PrintDenpyo = -255

        Dim YSLINE As Integer
        Dim YSNO As Integer
        Dim PageNo As Integer
        Dim GokeiKin, TaxKin As Decimal

        ' Both totals start at zero for every document.
        GokeiKin = 0
        TaxKin = 0

        Try

            ' Detail lines per page depend on the document; both layouts currently allow 15.
            If m_nowDocNm = C_XLS_SHEET_NM_IRAI Then
                YSNO = C_DSN_MEISAI_CNT_IRAI '1ページ内の明細行数
            Else
                YSNO = C_DSN_MEISAI_CNT_CHUMON '1ページ内の明細行数
            End If

            With XlsxReport1

                Dim DRS As DataRow()

                ' PI_HDataNo is put straight into an IN list, so "101,102" selects the details of
                ' both data numbers, ordered by data number and then line number.
                DRS = MDL_DL21_Main.m_dtMeisai.Select("HDATA_NO IN (" & PI_HDataNo & ") ", "HDATA_NO ASC, LINE_NO ASC")

                ' YSLINE counts printed detail rows starting at 1; YSROW starts at its default of
                ' 0, the first detail slot.
                YSLINE = 1

                '総ページ数は算出したいのだが算出しずらいのでデータのループで金額を集計しておく
                For ii As Integer = 0 To DRS.Length - 1
                    ' The first pass only totals and prints nothing; totals must be known before
                    ' the last page is closed.
                    Dim dr As DataRow = DRS(ii)

                    '総計額算出
                    GokeiKin = GokeiKin + CType(dr("KIN"), Decimal)

                    ' LINE_NO at or above FK01.gunyTAX_LAST_LINE_NO marks a tax line. Ordinary
                    ' lines always add their IKKATUZEI; tax lines add it only on the order sheet
                    ' when unit price and amount printing is not suppressed. Example: lines with
                    ' KIN 1000 and 2000 and IKKATUZEI 100 and 200 give GokeiKin 3000 and TaxKin
                    ' 300.
                    If CInt(dr("LINE_NO")) < FK01.gunyTAX_LAST_LINE_NO OrElse (m_nowDocNm <> C_XLS_SHEET_NM_IRAI AndAlso (m_nowDocNm <> C_XLS_SHEET_NM_CHUMON OrElse MDL_DL21_Main.m_Joken.Chumon_NotPrint_TnkKin = False)) Then
                        TaxKin = TaxKin + CType(dr("IKKATUZEI"), Decimal)
                    End If

                Next

                ' DRS(0) needs at least one detail row; with none, the indexing throws and the
                ' Catch reports it.
                PageNo = 1

                ' The header comes from the first detail row; a comma in PI_HDataNo means several
                ' orders are merged, which hides the single order number in MakeNewPage.
                Call MakeNewPage(PageNo, DRS(0), (PI_HDataNo.IndexOf(",") >= 0)) '新しいシートを作成 'dvをわたしたらこの時点ではレコード数がとれず常に1件として認識される。

                ' Second pass writes the detail lines; rows skipped here do not advance YSLINE, so
                ' they take no slot on the page.
                For ii As Integer = 0 To DRS.Length - 1
                    Dim dr As DataRow = DRS(ii)

                    '印刷除外パターンに合致した場合は抜ける
                    If m_nowDocNm = C_XLS_SHEET_NM_IRAI AndAlso MDL_DL21_Main.m_Joken.Irai_NotPrint_Nebiki = True AndAlso (CStr(dr("DENKU_CD")) = "012" OrElse CStr(dr("DENKU_CD")) = "022") Then
                        ' On the quote request, rows with DENKU_CD 012 or 022 are left out when
                        ' the Irai_NotPrint_Nebiki option is on; they still count toward GokeiKin,
                        ' which only the order sheet prints.
                        Continue For
                    End If

                    ' Uses the same test as the tax total, so a tax line is printed exactly when
                    ' its tax was counted.
                    If CInt(dr("LINE_NO")) < FK01.gunyTAX_LAST_LINE_NO OrElse (m_nowDocNm <> C_XLS_SHEET_NM_IRAI AndAlso (m_nowDocNm <> C_XLS_SHEET_NM_CHUMON OrElse MDL_DL21_Main.m_Joken.Chumon_NotPrint_TnkKin = False)) Then

                        ' Paging rule: YSLINE starts at 1 and counts printed rows, so with 15
                        ' details per page the break comes when YSLINE reaches 16, 31, 46 and so
                        ' on. The first printed row sits at offset 0. Each later printed row moves
                        ' two sheet rows down, so one page uses offsets 0 to 28 before the offset
                        ' is reset to 0.
                        If YSLINE <> 1 Then
                            '明細最大行まで出力済みならPAGEを追加

                            If YSLINE = YSNO * PageNo + 1 Then
                                ' PageNo also feeds the next break test, so with 15 lines per page
                                ' the breaks land at YSLINE 16, 31 and 46.
                                PageNo = PageNo + 1
                                ' The row passed here supplies the new page's header; MakeNewPage
                                ' ends the previous page before starting this one.
                                Call MakeNewPage(PageNo, dr, (PI_HDataNo.IndexOf(",") >= 0)) 'この時点で次ページようのデータ作成が完了している 'dvをわたしたらこの時点ではレコード数がとれず常に1件として認識される。
                                ' The new page's first detail goes into the first slot.
                                YSROW = 0
                            Else
                                ' Each detail occupies two sheet rows, so the next slot is two
                                ' rows down.
                                YSROW = YSROW + 2
                            End If
                        End If

                        ' The product code column is printed only when InjiHinCd is on; an
                        ' output-specific code, when not blank, replaces the regular code.
                        If MDL_DL21_Main.m_Joken.InjiHinCd = True Then
                            If CStr(dr("OUTHIN_CD")).Trim = "" Then
                                .Cell("**明細_商品コード", 0, YSROW).Value = CStr(dr("HIN_CD"))
                            Else
                                .Cell("**明細_商品コード", 0, YSROW).Value = CStr(dr("OUTHIN_CD"))
                            End If
                        End If
                        ' Output-specific names and specs follow the same rule: a non-blank OUTHIN
                        ' value replaces the master value.
                        If CStr(dr("OUTHIN_NM1")).Trim = "" Then
                            .Cell("**明細_品名１", 0, YSROW).Value = CStr(dr("HIN_NM1"))
                        Else
                            .Cell("**明細_品名１", 0, YSROW).Value = CStr(dr("OUTHIN_NM1"))
                        End If
                        ' With InjiHinNm2 off, the spec column stays empty for normal lines,
                        ' though tax lines below still write into it.
                        If MDL_DL21_Main.m_Joken.InjiHinNm2 = True Then
                            If CStr(dr("OUTHIN_NM2")).Trim = "" Then
                                .Cell("**明細_規格型番", 0, YSROW).Value = CStr(dr("KIKAKU"))
                            Else
                                .Cell("**明細_規格型番", 0, YSROW).Value = CStr(dr("OUTHIN_NM2"))
                            End If
                        End If

                        ' Tax lines show their tax category and rate in the spec column, for
                        ' example "(" & KAZEI_RM & "10%)" when ZEIRIT is 10, and put IKKATUZEI in
                        ' the amount column.
                        If CInt(dr("LINE_NO")) >= FK01.gunyTAX_LAST_LINE_NO Then
                            If CInt(dr("ZEIRIT")) <> 0 Then
                                .Cell("**明細_規格型番", 0, YSROW).Value = "(" & CStr(dr("KAZEI_RM")) & CStr(dr("ZEIRIT")) & "%)"
                            Else
                                .Cell("**明細_規格型番", 0, YSROW).Value = "(" & CStr(dr("KAZEI_RM")) & ")"
                            End If

                            ' For tax lines the amount is the tax itself, not KIN.
                            .Cell("**明細_入力金額", 0, YSROW).Value = CType(dr("IKKATUZEI"), Decimal)

                        Else

                            ' Rows with DENKU_CD 090 print only name, spec, product type and
                            ' remarks, with no unit, quantity, price, amount or tax rate.
                            If CStr(dr("DENKU_CD")) <> "090" Then

                                '単位
                                .Cell("**単位", 0, YSROW).Value = CStr(dr("TANI_NM"))

                                '数量(行ﾒﾓ以外)
                                If CType(dr("SUR"), Decimal) <> 0 Then
                                    ' Quantity formatting follows SurInjiDecZero: Zero and Space
                                    ' each call their own Com06 digit helper; any other setting
                                    ' strips trailing decimal zeros.
                                    If MDL_DL21_Main.m_Joken.SurInjiDecZero = MDL_DL21_001.enmInjiDecimalZero.Zero Then
                                        .Cell("**明細_発注数量", 0, YSROW).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(dr("SUR").ToString, FK01.gKetaSUR_SYOSU_DISP))
                                    ElseIf MDL_DL21_Main.m_Joken.SurInjiDecZero = MDL_DL21_001.enmInjiDecimalZero.Space Then
                                        .Cell("**明細_発注数量", 0, YSROW).Value = Com06.ToCurrency(Com06.ToEffectiveDigit(dr("SUR").ToString, FK01.gKetaSUR_SYOSU_DISP))
                                    Else
                                        ' Stripping is skipped when no decimals are displayed, so
                                        ' integer zeros are never cut, and a value such as 1,200
                                        ' is never shortened to 1,2.
                                        If FK01.gKetaSUR_SYOSU_DISP = 0 Then
                                            .Cell("**明細_発注数量", 0, YSROW).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(dr("SUR").ToString, FK01.gKetaSUR_SYOSU_DISP))
                                        Else
                                            ' Example with decimals shown: "12.500" becomes "12.5"
                                            ' and "12.000" becomes "12" after trailing zeros and
                                            ' then the point are removed.
                                            .Cell("**明細_発注数量", 0, YSROW).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(dr("SUR").ToString, FK01.gKetaSUR_SYOSU_DISP)).TrimEnd("0"c).TrimEnd("."c)
                                        End If
                                    End If
                                End If

                                '発注単価（行ﾒﾓ以外）
                                If MDL_DL21_Main.m_Joken.Chumon_NotPrint_TnkKin = False Then
                                    ' Zero unit prices are left blank, and the decimal-zero
                                    ' handling mirrors the quantity column using the TANKA setting
                                    ' and digit count.
                                    If CType(dr("TANKA"), Decimal) <> 0 Then
                                        If MDL_DL21_Main.m_Joken.TankaInjiDecZero = MDL_DL21_001.enmInjiDecimalZero.Zero Then
                                            .Cell("**明細_発注単価", 0, YSROW).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(dr("TANKA").ToString, FK01.gKetaTANKA_SYOSU_DISP))
                                        ElseIf MDL_DL21_Main.m_Joken.TankaInjiDecZero = MDL_DL21_001.enmInjiDecimalZero.Space Then
                                            .Cell("**明細_発注単価", 0, YSROW).Value = Com06.ToCurrency(Com06.ToEffectiveDigit(dr("TANKA").ToString, FK01.gKetaTANKA_SYOSU_DISP))
                                        Else
                                            If FK01.gKetaTANKA_SYOSU_DISP = 0 Then
                                                .Cell("**明細_発注単価", 0, YSROW).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(dr("TANKA").ToString, FK01.gKetaTANKA_SYOSU_DISP))
                                            Else
                                                .Cell("**明細_発注単価", 0, YSROW).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(dr("TANKA").ToString, FK01.gKetaTANKA_SYOSU_DISP)).TrimEnd("0"c).TrimEnd("."c)
                                            End If
                                        End If
                                    End If
                                End If

                                '発注金額(行ﾒﾓ以外)
                                If MDL_DL21_Main.m_Joken.Chumon_NotPrint_TnkKin = False Then
                                    ' Zero amounts are left blank; non-zero amounts get thousands
                                    ' separators.
                                    If CType(dr("KIN"), Decimal) <> 0 Then
                                        .Cell("**明細_入力金額", 0, YSROW).Attr.Format = "#,##0"
                                        .Cell("**明細_入力金額", 0, YSROW).Value = dr("KIN")
                                    End If
                                End If

                                ' The tax category is shown with the rate when the rate is
                                ' non-zero, for example "(" & KAZEI_RM & "8%)", and alone
                                ' otherwise.
                                If CInt(dr("ZEIRIT")) <> 0 Then
                                    .Cell("**明細_課税+税率", 0, YSROW).Value = "(" & CStr(dr("KAZEI_RM")) & CStr(dr("ZEIRIT")) & "%)"
                                Else
                                    .Cell("**明細_課税+税率", 0, YSROW).Value = "(" & CStr(dr("KAZEI_RM")) & ")"
                                End If

                            End If

                        End If
                        ' Product type and both remarks are written for every printed row,
                        ' including tax and 090 lines.
                        .Cell("**明細_商品種別", 0, YSROW).Value = dr("HIN_SYU_RM")

                        .Cell("**明細_備考１", 0, YSROW).Value = dr("BIKOU")
                        .Cell("**明細_備考２", 0, YSROW).Value = dr("BIKOU2")

                        ' Only printed rows advance the counter that drives page breaks.
                        YSLINE = YSLINE + 1

                    End If

                Next ii

                '総計
                If m_nowDocNm <> C_XLS_SHEET_NM_IRAI Then
                    ' The grand total is printed only on the order sheet and only when amounts are
                    ' not suppressed.
                    If m_nowDocNm <> C_XLS_SHEET_NM_CHUMON OrElse MDL_DL21_Main.m_Joken.Chumon_NotPrint_TnkKin = False Then
                        ' Unless the first row's TAX_PROC_FL equals genmTaxProcFl.DenUti, the
                        ' counted tax is added: with the example totals above that prints 3300,
                        ' and with DenUti it prints 3000.
                        If CInt(DRS(0)("TAX_PROC_FL")) <> genmTaxProcFl.DenUti Then
                            .Cell("**合計", 0, 0).Attr.Format = "\\#,##0"
                            .Cell("**合計", 0, 0).Value = GokeiKin + TaxKin
                        Else
                            .Cell("**合計", 0, 0).Attr.Format = "\\#,##0"
                            .Cell("**合計", 0, 0).Value = GokeiKin
                        End If
                    End If
                End If

                ' Closes the document's last page; PrintData ends the report after all documents.
                .Page.End()
            End With

            ' Reached only after every detail was written and the last page closed.
            PrintDenpyo = 0

        Catch ex As Exception

            ErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally

            If ErrMsg <> "" Then MessageBox.Show(ErrMsg, C_XLS_SHEET_NM_CHUMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

    End Function

    ''' <summary>
    ''' Ends the previous page (except for page 1), starts a new page of the current document's
    ''' sheet and fills the header cells from PI_dr: page number, order number, dates, supplier,
    ''' direct-delivery destination, own company and staff, schedule fields, comment and remarks.
    ''' </summary>
    Private Function MakeNewPage(ByVal PI_PageNo As Integer, ByVal PI_dr As DataRow, ByVal PI_SyuyakuOn As Boolean) As Boolean

        MakeNewPage = False

        With XlsxReport1

            ' Page 1 has no open page yet; every later page closes the one before it.
            If PI_PageNo <> 1 Then
                .Page.End()
            End If

            Dim PageCode As String = ""
            Dim PageRow As Integer = 0

            ' Sheet and page length follow the current document; any name other than the quote
            ' request uses the order-sheet layout.
            If m_nowDocNm = C_XLS_SHEET_NM_IRAI Then
                PageCode = C_XLS_SHEET_NM_IRAI
                PageRow = C_DSN_PAGEROW_IRAI
            Else
                PageCode = C_XLS_SHEET_NM_CHUMON
                PageRow = C_DSN_PAGEROW_CHUMON
            End If

            ' Every page starts from the same template sheet, and its rows are repeated once per
            ' page.
            .Page.Start(PageCode, "1")
            ' Repeats template rows 1 to PageRow, 60 for both documents, as the block for this
            ' page.
            .Page.Repeat(1, PageRow)

            ' Example: page 3 prints "Page. 3".
            .Cell("**ページ番号").Value = "Page. " & PI_PageNo

            ' Merged documents have several order numbers, so the single order-number cell is left
            ' empty.
            If PI_SyuyakuOn = False Then 'Falseの場合は必ず発注件数を1で渡してくるようになっている
                .Cell("**発注No", 0, 0).Value = "注文No. " & CStr(PI_dr("HTU_NO"))
            End If

            ' Order date and request date both come from DEN_YMD, so whichever cell the template
            ' uses gets the same date.
            .Cell("**発注日", 0, 0).Value = Com06.ToYMDFormat(CStr(PI_dr("DEN_YMD")), Com06.FORMAT_DATE_TYPE.JP_YMD)
            .Cell("**依頼日", 0, 0).Value = Com06.ToYMDFormat(CStr(PI_dr("DEN_YMD")), Com06.FORMAT_DATE_TYPE.JP_YMD)

            .Cell("**仕入先_郵便番号").Value = CStr(PI_dr("SIRSK_POST_NO")).Trim
            .Cell("**仕入先_住所１").Value = CStr(PI_dr("SIRSK_ADR1")).Trim
            .Cell("**仕入先_住所２").Value = CStr(PI_dr("SIRSK_ADR2")).Trim
            .Cell("**仕入先_名称１").Value = CStr(PI_dr("SIRSK_NM1")).Trim
            .Cell("**仕入先_名称２").Value = CStr(PI_dr("SIRSK_NM2")).Trim

            ' When the second name line is blank, the honorific follows the first line; otherwise
            ' it follows the second line and the first line prints alone.
            If CStr(PI_dr("SIRSK_NM2")).Trim = "" Then
                .Cell("**仕入先_名称_１段目＋敬称").Value = CStr(PI_dr("SIRSK_NM1")).Trim & " " & CStr(PI_dr("KEISYO_NM")).Trim
            Else
                .Cell("**仕入先_名称_１段目＋敬称").Value = CStr(PI_dr("SIRSK_NM1")).Trim
                .Cell("**仕入先_名称_２段目＋敬称").Value = CStr(PI_dr("SIRSK_NM2")).Trim & " " & CStr(PI_dr("KEISYO_NM")).Trim
            End If

            .Cell("**仕入先_コード").Value = "( " & CStr(PI_dr("SIRSK_CD")).Trim & " )"
            '2011/10/11仕入先"電話番号"が2つあるがCSVの出力処理を見ると明らかに1が営業所TEL
            .Cell("**仕入先_電話番号").Value = CStr(PI_dr("SIRSK_TELNO")).Trim
            .Cell("**仕入先_FAX番号").Value = CStr(PI_dr("SIRSK_FAXNO")).Trim

            .Cell("**直送先_コード").Value = "( " & CStr(PI_dr("CHOKUSO_CD")).Trim & " )"
            .Cell("**直送先_名称１").Value = CStr(PI_dr("CHOKUSO_NM1")).Trim
            .Cell("**直送先_名称２").Value = CStr(PI_dr("CHOKUSO_NM2")).Trim
            .Cell("**直送先_敬称").Value = CStr(PI_dr("CHOKUSO_KEISYO_NM")).Trim
            .Cell("**直送先備考").Value = CStr(PI_dr("CHOKUSO_BIKOU")).Trim

            ' Same one-or-two-line rule for the direct-delivery name and its honorific.
            If CStr(PI_dr("CHOKUSO_NM2")).Trim = "" Then
                .Cell("**直送先_名称_１段目＋敬称").Value = CStr(PI_dr("CHOKUSO_NM1")).Trim & " " & CStr(PI_dr("CHOKUSO_KEISYO_NM")).Trim
            Else
                .Cell("**直送先_名称_１段目＋敬称").Value = CStr(PI_dr("CHOKUSO_NM1")).Trim
                .Cell("**直送先_名称_２段目＋敬称").Value = CStr(PI_dr("CHOKUSO_NM2")).Trim & " " & CStr(PI_dr("CHOKUSO_KEISYO_NM")).Trim
            End If

            .Cell("**直送先_郵便番号").Value = CStr(PI_dr("CHOKUSO_POST_NO")).Trim
            .Cell("**直送先_住所１").Value = CStr(PI_dr("CHOKUSO_ADR1")).Trim
            .Cell("**直送先_住所２").Value = CStr(PI_dr("CHOKUSO_ADR2")).Trim
            .Cell("**直送先_TEL").Value = CStr(PI_dr("CHOKUSO_TEL")).Trim


            .Cell("**自社名").Value = CStr(PI_dr("KAISYA_NM"))

            .Cell("**印字文字１").Value = CStr(PI_dr("PRINT_MOJI1"))
            .Cell("**印字文字２").Value = CStr(PI_dr("PRINT_MOJI2"))
            .Cell("**印字文字３").Value = CStr(PI_dr("PRINT_MOJI3"))
            ' The business-unit name is bracketed and printed only when present.
            If CStr(PI_dr("JIGYOU_NM")).Trim <> "" Then
                .Cell("**担当者_事業所名").Value = "[ " & CStr(PI_dr("JIGYOU_NM")) & " ]"
            End If
            .Cell("**自社_担当者名").Value = CStr(PI_dr("TAN_NM"))

            ' Delivery date is formatted as a slash date with weekday, followed by the delivery
            ' time text.
            If CStr(PI_dr("HAIT_YMD")).Trim <> "" Then
                .Cell("**配達日時").Value = Com06.ToYMDFormat(CStr(PI_dr("HAIT_YMD")), Com06.FORMAT_DATE_TYPE.SLASH_YMD_WEEKDAY) & CStr(PI_dr("HAIT_TIME"))
            End If
            ' Usage period prints "start ～ end" when both dates exist and the start date alone
            ' when END_YMD is blank; nothing prints without a start date.
            If CStr(PI_dr("START_YMD")).Trim <> "" Then
                If CStr(PI_dr("END_YMD")).Trim <> "" Then
                    .Cell("**使用日").Value = Com06.ToYMDFormat(CStr(PI_dr("START_YMD")), Com06.FORMAT_DATE_TYPE.SLASH_YMD_WEEKDAY) & " ～ " & Com06.ToYMDFormat(CStr(PI_dr("END_YMD")), Com06.FORMAT_DATE_TYPE.SLASH_YMD_WEEKDAY)
                Else
                    .Cell("**使用日").Value = Com06.ToYMDFormat(CStr(PI_dr("START_YMD")), Com06.FORMAT_DATE_TYPE.SLASH_YMD_WEEKDAY)
                End If
            End If
            ' Collection date reuses END_YMD with the return time appended.
            If CStr(PI_dr("END_YMD")).Trim <> "" Then
                .Cell("**回収日時").Value = Com06.ToYMDFormat(CStr(PI_dr("END_YMD")), Com06.FORMAT_DATE_TYPE.SLASH_YMD_WEEKDAY) & CStr(PI_dr("HENK_TIME"))
            End If

            .Cell("**ヘッダ期間").Value = CStr(PI_dr("KIKAN"))

            .Cell("**配送区分").Value = CStr(PI_dr("HAI_NM"))
            .Cell("**返却区分").Value = CStr(PI_dr("HEN_NM"))
            .Cell("**使用日程").Value = CStr(PI_dr("SIYO_NITTEI"))
            .Cell("**納品条件").Value = CStr(PI_dr("HAIT_JOKEN"))
            .Cell("**返却条件").Value = CStr(PI_dr("HENK_JOKEN"))
            .Cell("**取引方法").Value = CStr(PI_dr("TORIHIKI_HOU"))
            .Cell("**ご担当者名").Value = CStr(PI_dr("GOTANTOU"))
            .Cell("**ご担当者名＋様").Value = CStr(PI_dr("GOTANTOU")) & " 様"
            .Cell("**件名").Value = CStr(PI_dr("KENMEI")).Trim
            ' The comment comes from the search conditions rather than the row, so every document
            ' in the run gets the same comment.
            .Cell("**コメント", 0, 0).Value = MDL_DL21_Main.m_Joken.Comment1

            '2014/03/31 摘要の２つめ（2行式）に対応
            .Cell("**摘要１＋２").Value = CStr(PI_dr("TEKI_NM1")).Trim & " " & CStr(PI_dr("TEKI_NM2")).Trim
            .Cell("**摘要１").Value = CStr(PI_dr("TEKI_NM1")).Trim
            .Cell("**摘要２").Value = CStr(PI_dr("TEKI_NM2")).Trim

            ' The spec column heading is the common title held in FK01.
            .Cell("**明細ヘッダ_規格型番").Value = FK01.gstrKIKAKU_TITLE
        End With

    End Function

    ''' <summary>
    ''' Report errors raised by XlsxReport1 are handed to the shared Com02 judging routine.
    ''' </summary>
    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        Com02.Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

    ''' <summary>
    ''' Loads the sort order, one-shot preview option and both print checkboxes from the program ini
    ''' into MDL_DL21_Main.m_Joken and m_chkInsatuOn; returns 0 or -255 and shows its own error.
    ''' </summary>
    Private Function ReadIni() As Integer
        Dim ErrMsg As String = ""
        Dim wkBuf As String = ""

        ReadIni = -255

        Try
            '並び順選択状態戻し
            wkBuf = ""
            ' Supplier-code sorting is on only for exactly "1", so a missing key means date order.
            Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SortSirskCd", wkBuf)
            If wkBuf = "1" Then
                MDL_DL21_Main.m_Joken.SortSirskCd = True
            Else
                MDL_DL21_Main.m_Joken.SortSirskCd = False
            End If

            '即伝プレビュー表示あり状態戻し
            wkBuf = ""
            ' One-shot preview is off only for exactly "0"; a missing key leaves it on.
            Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SokudenPreviewOn", wkBuf)
            If wkBuf = "0" Then
                MDL_DL21_Main.m_Joken.SokudenPreviewOn = False
            Else
                MDL_DL21_Main.m_Joken.SokudenPreviewOn = True
            End If

            '印刷するON/OFFログ
            For i As Integer = 0 To 1
                ' Each checkbox defaults to on unless its key holds "0"; the constructor must have
                ' filled m_chkInsatuOn first.
                Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, MDL_DL21_Main.m_iniKeyInsatuOn(i), wkBuf)
                If wkBuf.Trim() = "0" Then
                    m_chkInsatuOn(i).Checked = False
                Else
                    m_chkInsatuOn(i).Checked = True
                End If
            Next

            ' Reached only when every value was read without an exception.
            ReadIni = 0

        Catch ex As Exception
            ErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If ErrMsg <> "" Then MessageBox.Show(ErrMsg, C_XLS_SHEET_NM_CHUMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Function

    ''' <summary>
    ''' Saves the options ReadIni loads, as "1" or "0"; returns 0 or -255 and shows its own error.
    ''' </summary>
    Private Function WriteIni() As Integer
        Dim ErrMsg As String = ""

        WriteIni = -255

        Try
            '並び順選択状態戻し
            If MDL_DL21_Main.m_Joken.SortSirskCd = True Then
                ' Each boolean is stored as "1" or "0", which ReadIni reads back.
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SortSirskCd", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SortSirskCd", "0")
            End If

            '即伝プレビュー表示あり状態戻し
            If MDL_DL21_Main.m_Joken.SokudenPreviewOn = True Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SokudenPreviewOn", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SokudenPreviewOn", "0")
            End If

            '即伝のときのON/OFFログは書き換えなし
            If m_sokuden = False Then
                '印刷するON/OFFログ
                For i As Integer = 0 To 1
                    ' Only written outside the one-shot run, because SubF10Syori forced the
                    ' checkboxes during that run and saving them would overwrite the user's
                    ' choice.
                    If m_chkInsatuOn(i).Checked = True Then
                        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, MDL_DL21_Main.m_iniKeyInsatuOn(i), "1")
                    Else
                        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, MDL_DL21_Main.m_iniKeyInsatuOn(i), "0")
                    End If
                Next
            End If

            WriteIni = 0

        Catch ex As Exception
            ErrMsg = ex.Message & vbCrLf & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If ErrMsg <> "" Then MessageBox.Show(ErrMsg, C_XLS_SHEET_NM_CHUMON, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Function

    ''' <summary>
    ''' Selects every row across the data columns; F10 prints the selected rows.
    ''' </summary>
    Private Sub btnAllChoose_Click(sender As Object, e As EventArgs) Handles btnAllChoose.Click
        spdBody.ActiveSheet.AddSelection(0, 0, spdBody_Sheet1.Rows.Count, enmCol.ListEnd - 1)
    End Sub

    ''' <summary>
    ''' Clears all selections, so F10 will then report that nothing is selected.
    ''' </summary>
    Private Sub btnAllCancel_Click(sender As Object, e As EventArgs) Handles btnAllCancel.Click
        spdBody.ActiveSheet.Models.Selection.ClearSelection()
    End Sub

    ''' <summary>
    ''' Choosing "issued" with no start date fills a default one-month update-date range ending
    ''' today.
    ''' </summary>
    Private Sub rdoHakkoAlready_CheckedChanged(sender As Object, e As EventArgs) Handles rdoHakkoAlready.CheckedChanged
        '発行済を選択し、更新日指定が空なら、今日から1か月前の期間をセット
        If rdoHakkoAlready.Checked = True AndAlso txtChgYmdFr.Text.Trim = "" Then
            ' Dates are written as yyyyMMdd with invariant formatting; for example, on 20240315
            ' the range becomes 20240215 to 20240315.
            txtChgYmdTo.Text = Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            txtChgYmdFr.Text = Now.AddMonths(-1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        End If
    End Sub

    ''' <summary>
    ''' Keeps the update-date range in order: a non-empty end date earlier than the new start date
    ''' is replaced by the start date.
    ''' </summary>
    Private Sub txtDenYmdFr_Validated(sender As Object, e As EventArgs) _
        Handles txtChgYmdFr.Validated

        Dim wkFr As Ctl_GcColorDate = txtChgYmdFr
        With txtChgYmdTo
            ' An empty end date is left empty, so an open-ended range stays open.
            If .Text.Trim <> "" Then
                If .Text < Trim(wkFr.Text) Then
                    .Text = wkFr.Text
                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' Right-aligns the start order number to nine characters and pulls the end number up when it
    ''' sorts below the start.
    ''' </summary>
    Private Sub txtHtuNoFr_Validated(sender As Object, e As EventArgs) _
        Handles txtHtuNoFr.Validated

        '空白詰めセット
        txtHtuNoFr.Text = Trim(txtHtuNoFr.Text)
        ' Example: "123" becomes six spaces followed by "123", so text comparison matches numeric
        ' order; an empty field becomes nine spaces.
        txtHtuNoFr.Text = String.Format("{0, " & 9 & "}", txtHtuNoFr.Text)

        ' An empty end number sorts below any padded start, so it takes the start value too.
        If txtHtuNoTo.Text < txtHtuNoFr.Text Then
            txtHtuNoTo.Text = txtHtuNoFr.Text
        End If

    End Sub

    ''' <summary>
    ''' Pads the end order number to the same nine-character width so range checks compare like with
    ''' like.
    ''' </summary>
    Private Sub txtHtuNoTo_Validated(sender As Object, e As EventArgs) _
        Handles txtHtuNoTo.Validated

        '空白詰めセット
        txtHtuNoTo.Text = Trim(txtHtuNoTo.Text)
        ' Example: "45" becomes seven spaces followed by "45".
        txtHtuNoTo.Text = String.Format("{0, " & 9 & "}", txtHtuNoTo.Text)

    End Sub

#End Region


End Class
