''' <summary>
''' Lists sales slips that match date ranges, a customer code range and an office, and prints a
''' receipt page for each slip the user selects, using an Excel template. A search runs FncErrCheck,
''' then ReadData, which copies the criteria into m_Joken and rebuilds m_ds, then ShowData, which
''' writes m_dtDenpyo into the grid; all rows are then selected and F10 is enabled. F10 copies the
''' selected rows into m_dtPrintOn, calls GetData_Meisai, and PrintData writes pages through
''' PrintDenpyo and MakeNewPage before previewing or printing directly. A progress dialog held in
''' m_frmSyori is shared by these steps, and each step returns 0 on success and a negative value on
''' failure.
''' </summary>
Public Class ReceiptIssueForm
    Inherits FRM_COM01_001
    '-----------------------------------------------------------------------
    '  定 数 定 義                                                       '
    '-----------------------------------------------------------------------
    Public m_ExcelTemplateNm As String

    '画面処理モード
    Private Enum MyMode As Integer
        ''' <summary>
        ''' Set when Load fails: the criteria panel is hidden and every function key from F5 to F11
        ''' is set OutOfUse.
        ''' </summary>
        InitErr                 '初期処理中にエラー発生
        ''' <summary>
        ''' Criteria entry: the result panel and grid are hidden and focus goes to the From sales
        ''' date.
        ''' </summary>
        Init                    '初期処理中
        ''' <summary>
        ''' Results shown: the grid gets focus and F10 is the only function key set CanUse.
        ''' </summary>
        Display                 '一覧表示
    End Enum

    ''' <summary>
    ''' Column order must match the designer columns, which ShowData fills through these members.
    ''' ListEnd equals the designer ColumnCount of 12.
    ''' </summary>
    Private Enum enmCol As Integer
        ''' <summary>
        ''' Members are zero-based grid column indexes, so DenNo is column 1, the column ShowData
        ''' right-aligns.
        ''' </summary>
        DenYmd = 0              '売上日
        DenNo                   '伝票番号
        TokskNm                 '得意先名
        NounyuNm                '納入先名
        StartYmd                '開始日
        HaitYmd                 '納品日
        EndYmd                  '終了日
        HinNm1_Line1            '商品名１段目
        HinNm1_Line2            '商品名２段目
        JigyouRm                '伝票事業所
        TanRm                   '営業担当者名
        InpmanRm                '入力担当者名
        ''' <summary>
        ''' btnAllChoose_Click and btnAllCancel_Click pass ListEnd - 1 as the column extent of their
        ''' selection.
        ''' </summary>
        ListEnd
    End Enum

    ''' <summary>
    ''' SetSpdDefine registers each of these style names on the grid; ShowData applies the text
    ''' style to every cell and the right-aligned style to the slip number.
    ''' </summary>
    Private Const C_STYLENAME_TEXT = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT = "styTextRight"
    Private Const C_STYLENAME_TEXT_CENTER = "styTextCenter"
    Private Const C_STYLENAME_CURRENCY = "styCurrencyTextCnter"

    '-----------------------------------------------------------------------
    '  変 数   定 義                                                       '
    '-----------------------------------------------------------------------
    Private m_mode As MyMode
    ''' <summary>
    ''' While False, closing the progress dialog also calls FK01_FncToTopGamen, and an empty
    ''' selection in SubF10Syori is reported instead of being ignored.
    ''' </summary>
    Private m_sokuden As Boolean = False

    ''' <summary>
    ''' Rebuilt on every search; SubF10Syori passes the same set to GetData_Meisai, so printing
    ''' works from the data of the last search.
    ''' </summary>
    Private m_ds As DataSet

    ''' <summary>
    ''' Window layout and the two checkbox settings are restored from the program INI file before
    ''' the form is shown. Any exception here is shown as a warning and sets DialogResult to Abort.
    ''' </summary>
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Dim strMsg As String = ""
        Dim strTmp As String = ""

        Try
            Me.Text = lblFrmTitle.Text
            pnl1.Visible = False

            pnl1.Dock = DockStyle.Fill

            ' The stored value is compared with CStr of the enum, which is its number as text, for
            ' example "2" for Maximized. A maximized window reopens maximized and its saved size
            ' and position are skipped.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strTmp) = 0 And strTmp <> "" Then
                If strTmp = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strTmp = CStr(FormWindowState.Minimized) Then
                Else
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strTmp) = 0 And strTmp <> "" Then
                        ' The string is converted to an integer implicitly; a non-numeric INI
                        ' value throws and is reported through the Catch.
                        Me.Width = strTmp
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strTmp) = 0 And strTmp <> "" Then
                        Me.Height = strTmp
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strTmp) = 0 And strTmp <> "" Then
                        Me.Top = strTmp
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strTmp) = 0 And strTmp <> "" Then
                        Me.Left = strTmp
                    End If
                End If
            End If

            ' Preview defaults to on; only a stored "0" turns it off, so a missing key keeps it
            ' on.
            chkPreview.Checked = True
            Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", strTmp)
            If strTmp = "0" Then
                chkPreview.Checked = False
            End If

            ' PriYmd is checked unless stored as "0". SubF10Syori copies it into m_Joken.PriYmd,
            ' which decides whether MakeNewPage prints the sales date.
            Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "PriYmd", strTmp)
            If strTmp = "0" Then
                chkPriYmd.Checked = False
            Else
                chkPriYmd.Checked = True
            End If

            ' SubF10Syori checks that this file exists under gstrXlsDirNm, and PrintData opens it
            ' as the report template.
            m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"


            ' m_Joken is reset before the office combo reads m_Joken.JigyouCd to choose its
            ' initial item.
            m_Joken.Initialize()
            Call ReadIni()

            ' Docking follows z-order from the back: after these calls pnlTitle docks first, then
            ' pnlFoot, and pnl1 fills whatever space is left.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            ' The grid stays hidden until a search succeeds. When SetSpdDefine fails it has
            ' already shown its message; strMsg stays empty here, so the constructor stops without
            ' setting Abort.
            spdBody.Visible = False
            spdBody.Dock = DockStyle.Fill
            If SetSpdDefine() <> 0 Then Exit Sub

            '初期値
            txtDenYmdFr.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
            ' The sales-date range defaults to the current month: From is yyyyMM followed by "01",
            ' and To is yyyyMM followed by "99", passed through Com06_99toDD. InvariantInfo keeps
            ' the year Gregorian whatever the user's culture is.
            txtDenYmdTo.Text = Com06_99toDD(Format(Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "99", ""))
            txtHaitYmdFr.Text = ""
            txtHaitYmdTo.Text = ""
            txtStartYmdFr.Text = ""
            txtStartYmdTo.Text = ""
            txtEndYmdFr.Text = ""
            txtEndYmdTo.Text = ""

            txtTokskCdFr.Text = ""
            lblTokskRmFr.Text = ""
            txtTokskCdTo.Text = ""
            lblTokskRmTo.Text = ""

            ' The combo is filled first, then its selection is taken from m_Joken.JigyouCd, which
            ' ReadData later reads back from the selected item's Tag.
            FK04_SetCombo_Jigyou(True, strMsg, cboJigyou)
            FK04_GetComboSelectIndex(cboJigyou, m_Joken.JigyouCd, True, -1, 0)

            txtChgYmdFr.Text = ""
            txtChgYmdTo.Text = ""
        Catch ex As Exception
            ' The warning text holds the exception message followed by the declaring type and
            ' method name from StackFrame(0). Every method in this form reports errors in this
            ' format.
            strMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame(0).GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "領収書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Registers this program as active, then sets up the shortcuts and enters Init mode. A
    ''' negative return stops before Init; the Finally switches to InitErr only when strMsg holds
    ''' text.
    ''' </summary>
    Private Sub ReceiptIssueForm_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim strMsg As String = ""

        Try
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsg) < 0 Then
                Exit Sub
            End If

            ' Binds the form's function-key shortcuts through GcShortcut1 before SubChangeMode
            ' updates the state of the F5 to F11 buttons.
            Call CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            SubChangeMode(MyMode.Init)
        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame(0).GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "領収書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Saves the window state, bounds and checkbox values in the keys that the constructor reads
    ''' back. Bounds saved while minimized or maximized are written but skipped on restore.
    ''' </summary>
    Private Sub ReceiptIssueForm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Call FK01_WriteOpeLog("終了", "")

        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)

        ' "1" and "0" match the constructor, which treats only "0" as off.
        If chkPreview.Checked Then
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        If chkPriYmd.Checked Then
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "PriYmd", "1")
        Else
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "PriYmd", "0")
        End If


        Call WriteIni()


    End Sub

    ''' <summary>
    ''' F1 runs a search. Keys are ignored while a drop-down of the active control is open or while
    ''' the form is disabled during a search or print, so a search cannot start while another one is
    ''' running.
    ''' </summary>
    Private Sub ReceiptIssueForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If GetCustomControlIsDroppedDown(Me.ActiveControl) Then
            Exit Sub
        End If
        If Not Me.Enabled Then
            Exit Sub
        End If

        Select Case e.KeyCode
            Case Keys.F1
                e.Handled = True
                btnSearch_Click(Nothing, Nothing)
        End Select

    End Sub

    ''' <summary>
    ''' Returns 0 only after all four named styles are registered. The first failure leaves -255,
    ''' and the Finally shows whatever message strMsg then holds.
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        Dim strMsg As String = ""
        Dim rtn As Integer = -255

        Try
            spdBody.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Top
            Call SetFocusIndicator(spdBody)
            Call ChangeInputmap(spdBody)

            With spdBody_Sheet1
                .Columns.Default.Resizable = True
                .Rows.Default.Resizable = False
                ' ExtendedSelect allows several separate row ranges at once; SubF10Syori reads
                ' each of them through GetSelections.
                .OperationMode = FarPoint.Win.Spread.OperationMode.ExtendedSelect
                ' The first column, the sales date, stays in view during horizontal scrolling.
                .FrozenColumnCount = 1
                .RowHeader.Visible = False

                If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT, strMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try
                If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_RIGHT, strMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try
                If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_CENTER, strMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try

                If SpdComm.AddNamedStyle_Currency(spdBody, C_STYLENAME_CURRENCY, 0, -99999999999999.0, 99999999999999.0, True, strMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then Exit Try

            End With

            rtn = 0
        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame(0).GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "領収書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' Opens FRM_DL15_002 as a modal dialog. Only an OK result re-runs the search, and the dialog
    ''' is disposed in the Finally on every path.
    ''' </summary>
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click

        Dim frm As FRM_DL15_002 = Nothing
        Dim strMsg As String = ""

        Try
            If IsNothing(frm) Then
                frm = New FRM_DL15_002()
            End If
            If frm.ShowDialog(Me) <> DialogResult.OK Then
                Exit Sub
            End If
            Call btnSearch_Click(Nothing, Nothing)
        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame(0).GetMethod().Name

            ' The form is re-enabled and the cursor restored, in case the failure happened after a
            ' search had disabled them.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "領収書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            If Not IsNothing(frm) Then
                frm.Dispose()
                frm = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Validates the criteria, reads the slips, fills the grid and switches to Display mode. The
    ''' Finally re-enables the form and closes the progress dialog on every exit, including early
    ''' Exit Sub.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim strMsg As String = ""

        Try

            ' Disabling the form blocks F1 and the buttons, so the search cannot be started again
            ' while it runs.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' Panel2 is hidden until Display mode shows it again.
            Panel2.Visible = False

            '入力チェック
            If FncErrCheck() < 0 Then
                ' FncErrCheck has already shown its message, so strMsg stays empty and the Finally
                ' only re-enables the form.
                Exit Sub
            End If

            Call FK01_WriteOpeLog("検索", "得意先コード: " & txtTokskCdFr.Text & ", 売上日: " & txtDenYmdFr.Text & " ～ " & txtDenYmdTo.Text)

            spdBody.Visible = False


            ' A progress dialog is created for the search when none is open yet.
            If m_frmSyori Is Nothing Then
                ' The bar is set to 1 before ReadData's single CountUp(0), and to the row count
                ' before ShowData calls CountUp(1) once per row.
                m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ表示中"})
                m_frmSyori.SetBarValue(1, 0, 0)
            End If

            ' ReadData shows its own errors, including cancellation, so exiting here only runs the
            ' cleanup in the Finally.
            If ReadData() < 0 Then Exit Sub


            ' With no rows, the zero-result message is shown by the Finally and Init mode hides
            ' the grid. ShowData is never called with zero rows, where RowCount - 1 would be -1.
            If m_dtDenpyo.Rows.Count < 1 Then
                strMsg = "集計結果は０件でした。"
                SubChangeMode(MyMode.Init)
                Exit Sub
            Else
                ' The count gets thousands separators and a suffix, so 1234 rows show as "1,234
                ' 件".
                lblDataCnt.Text = m_dtDenpyo.Rows.Count.ToString("#,##0 件")

                If Not m_frmSyori Is Nothing Then
                    m_frmSyori.SetBarValue(m_dtDenpyo.Rows.Count, 0, 0)
                End If

                If ShowData() < 0 Then Exit Sub

                spdBody.Visible = True

                ' The first pair scrolls the view to row 0 and the left edge. The second moves the
                ' active cell to column 0 using Nearest, which keeps the view set by the first
                ' pair.
                spdBody.ActiveSheet.SetActiveCell(0, 1)
                spdBody.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                spdBody.ActiveSheet.SetActiveCell(0, 0)
                spdBody.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
            End If


            ' The dialog is closed before the rows are selected and the mode changes. The Finally
            ' repeats this check and finds the field already Nothing.
            If m_frmSyori IsNot Nothing Then
                If m_sokuden = False Then
                    Call FK01_FncToTopGamen(Me.Handle, strMsg)
                End If
                m_frmSyori.Close()
                m_frmSyori = Nothing
            End If

            ' Every row starts selected, so F10 prints every listed slip unless the user narrows
            ' the selection.
            Call btnAllChoose_Click(Nothing, Nothing)

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            SubChangeMode(MyMode.Display)

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame(0).GetMethod().Name

        Finally
            ' Cleanup has its own Try so that a failure while closing the dialog cannot hide the
            ' original message or keep the form disabled.
            Try
                If m_frmSyori IsNot Nothing Then
                    If m_sokuden = False Then
                        Call FK01_FncToTopGamen(Me.Handle, "")
                    End If
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "領収書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 only when each range with both ends filled is in order; a range with one end empty
    ''' passes. Ends are compared as strings, which puts fixed-width digit strings in numeric order:
    ''' From "00500" with To "00300" is rejected.
    ''' </summary>
    Private Function FncErrCheck() As Integer
        Dim rtn As Integer = -255
        Dim strMsg As String = ""

        Try
            ' Emptiness is tested on trimmed text, but the comparison uses the raw Text values.
            If Trim(txtDenYmdFr.Text) <> "" And Trim(txtDenYmdTo.Text) <> "" AndAlso txtDenYmdFr.Text > txtDenYmdTo.Text Then
                Me.ActiveControl = txtDenYmdFr

                strMsg = "売上日の範囲指定が不正です"

            ElseIf Trim(txtHaitYmdFr.Text) <> "" And Trim(txtHaitYmdTo.Text) <> "" AndAlso txtHaitYmdFr.Text > txtHaitYmdTo.Text Then
                Me.ActiveControl = txtHaitYmdFr

                strMsg = "納品日の範囲指定が不正です"

            ElseIf Trim(txtStartYmdFr.Text) <> "" And Trim(txtStartYmdTo.Text) <> "" AndAlso txtStartYmdFr.Text > txtStartYmdTo.Text Then
                Me.ActiveControl = txtStartYmdFr

                strMsg = "開始日の範囲指定が不正です"

            ElseIf Trim(txtEndYmdFr.Text) <> "" And Trim(txtEndYmdTo.Text) <> "" AndAlso txtEndYmdFr.Text > txtEndYmdTo.Text Then
                Me.ActiveControl = txtEndYmdFr

                strMsg = "返却日の範囲指定が不正です"

            ElseIf Trim(txtTokskCdFr.Text) <> "" And Trim(txtTokskCdTo.Text) <> "" AndAlso txtTokskCdFr.Text > txtTokskCdTo.Text Then
                Me.ActiveControl = txtTokskCdFr

                strMsg = "得意先の範囲指定が不正です"

            ElseIf Trim(txtChgYmdFr.Text) <> "" And Trim(txtChgYmdTo.Text) <> "" AndAlso txtChgYmdFr.Text > txtChgYmdTo.Text Then
                ' Unlike the other ranges, an update-date error focuses the To box and shows its
                ' message at once, leaving rtn at -255.
                Me.ActiveControl = txtChgYmdTo
                MessageBox.Show("更新日の範囲指定が不正です", "領収書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Try

            Else
                rtn = 0
                Exit Try
            End If

            ' btnSearch_Click has disabled the form; enabling it before the message lets the
            ' focused field take input once the box closes.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            MessageBox.Show(strMsg, "領収書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Cleared so the Finally does not show the same text a second time as a warning.
            strMsg = ""

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame(0).GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "領収書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' Copies the trimmed criteria into m_Joken, replaces m_ds and fills it through GetData_Denpyo.
    ''' Returns -255 on failure or cancel after showing the message.
    ''' </summary>
    Private Function ReadData() As Integer
        Dim strMsg As String = ""
        Dim rtn As Integer = -255

        Try
            m_Joken.DenYmdFr = Trim(txtDenYmdFr.Text)          '伝票年月日From
            m_Joken.DenYmdTo = Trim(txtDenYmdTo.Text)          '伝票年月日To
            m_Joken.HaitYmdFr = Trim(txtHaitYmdFr.Text)          '納品年月日From
            m_Joken.HaitYmdTo = Trim(txtHaitYmdTo.Text)          '納品年月日To
            m_Joken.StartYmdFr = Trim(txtStartYmdFr.Text)          '開始年月日From
            m_Joken.StartYmdTo = Trim(txtStartYmdTo.Text)          '開始年月日To
            m_Joken.EndYmdFr = Trim(txtEndYmdFr.Text)          '終了年月日From
            m_Joken.EndYmdTo = Trim(txtEndYmdTo.Text)          '終了年月日To
            m_Joken.TokskCdFr = Trim(txtTokskCdFr.Text)          '得意先CDFrom
            m_Joken.TokskCdTo = Trim(txtTokskCdTo.Text)          '得意先CDTo
            ' When no office item is selected, SelectedItem is Nothing; the resulting exception is
            ' reported through the Catch and ReadData returns -255.
            m_Joken.JigyouCd = cboJigyou.SelectedItem.Tag
            m_Joken.ChgYmdFr = txtChgYmdFr.Text.Trim()
            m_Joken.ChgYmdTo = txtChgYmdTo.Text.Trim()

            If Not m_frmSyori Is Nothing Then
                m_frmSyori.SetBarValue(1, 0, 0)
            End If

            ' The previous DataSet is disposed so that each search starts from an empty set.
            If Not m_ds Is Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If

            m_ds = New DataSet

            If GetData_Denpyo(m_ds, strMsg) < 0 Then Exit Try

            If Not m_frmSyori Is Nothing Then
                ' DoEvents lets the progress dialog process a Cancel click. A cancel becomes a
                ' message and a -255 return, and btnSearch_Click then stops.
                m_frmSyori.CountUp(0)
                System.Windows.Forms.Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    strMsg = "処理を中止しました。"
                    Exit Try
                End If
            End If

            rtn = 0
            Exit Try

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame(0).GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "領収書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' Sizes the sheet to m_dtDenpyo and writes one grid row per data row in the same order.
    ''' SubF10Syori depends on that order when it maps selected grid rows back to m_dtDenpyo by
    ''' index. The caller must ensure at least one row.
    ''' </summary>
    Private Function ShowData() As Integer
        Dim strMsg As String = ""
        Dim rtn As Integer = -255

        Try
            With spdBody_Sheet1

                .RowCount = m_dtDenpyo.Rows.Count
                ' Every cell first gets the left-aligned text style; the slip number column is
                ' then switched to right alignment.
                With .Cells(0, 0, .RowCount - 1, .ColumnCount - 1)
                    .StyleName = C_STYLENAME_TEXT
                End With

                .Cells(0, enmCol.DenNo, .RowCount - 1, enmCol.DenNo).StyleName = C_STYLENAME_TEXT_RIGHT

                For i As Integer = 0 To m_dtDenpyo.Rows.Count - 1
                    Dim dr As DataRow = m_dtDenpyo.Rows(i)

                    .Cells(i, enmCol.DenYmd).Text = Com06.Com06_DayFmt(dr("DEN_YMD").ToString)
                    .Cells(i, enmCol.DenNo).Text = dr("DEN_NO").ToString
                    ' The first name part is trimmed and joined to the second with a single space;
                    ' the second part keeps its trailing blanks.
                    .Cells(i, enmCol.TokskNm).Text = dr("TOKSK_NM1").ToString.Trim & " " & dr("TOKSK_NM2").ToString
                    .Cells(i, enmCol.NounyuNm).Text = dr("NOUNYU_NM1").ToString.Trim & " " & dr("NOUNYU_NM2").ToString

                    .Cells(i, enmCol.StartYmd).Text = Com06.Com06_DayFmt(dr("START_YMD").ToString)
                    .Cells(i, enmCol.HaitYmd).Text = Com06.Com06_DayFmt(dr("HAIT_YMD").ToString)
                    .Cells(i, enmCol.EndYmd).Text = Com06.Com06_DayFmt(dr("END_YMD").ToString)

                    .Cells(i, enmCol.HinNm1_Line1).Text = dr("HIN_NM1_Line1").ToString.Trim

                    .Cells(i, enmCol.HinNm1_Line2).Text = dr("HIN_NM1_Line2").ToString.Trim

                    .Cells(i, enmCol.JigyouRm).Text = dr("JIGYOU_RM").ToString
                    .Cells(i, enmCol.TanRm).Text = dr("TAN_RM").ToString
                    .Cells(i, enmCol.InpmanRm).Text = dr("INPMAN_RM").ToString

                    ' A cancel during the loop leaves the grid partly filled and returns -255, and
                    ' btnSearch_Click then stops without entering Display mode.
                    If Not m_frmSyori Is Nothing Then
                        m_frmSyori.CountUp(1)
                        System.Windows.Forms.Application.DoEvents()
                        If m_frmSyori.CancelClicked Then
                            strMsg = "処理を中止しました。"
                            Exit Try
                        End If
                    End If
                Next

            End With

            ' Display mode is also set here, before btnSearch_Click hides the progress dialog and
            ' sets the same mode again.
            SubChangeMode(MyMode.Display)

            rtn = 0
            Exit Try

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame(0).GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "領収書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' Each known mode sets the visibility of the panels and the F5 to F11 button states. An
    ''' unknown value only produces a warning, and m_mode is still assigned.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim strMsg As String = ""

        Try

            Select Case PI_Mode
                Case MyMode.InitErr
                    pnl1.Visible = False

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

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
                    spdBody.Visible = False

                    Me.ActiveControl = txtDenYmdFr

                Case MyMode.Display
                    Panel2.Visible = True

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    spdBody.Visible = True
                    Me.ActiveControl = spdBody

                Case Else
                    strMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"

            End Select

            m_mode = PI_Mode
        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame(0).GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "領収書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' F5, F6, F8, F9 and F11 do nothing on this form; SubChangeMode keeps their buttons OutOfUse
    ''' in every mode.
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
    ''' Prints receipts for the selected rows. It checks the selection, the template and the
    ''' printer, collects the rows, builds the report and then previews or prints directly. The
    ''' Finally restores the default printer, closes the progress dialog and re-enables the form on
    ''' every path.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        Dim strMsg As String = ""

        Dim strPrinterNm As String

        Try
            ' The checkbox is read at print time, so a change made after the search still applies
            ' to this print.
            If chkPriYmd.Checked Then
                m_Joken.PriYmd = "1"
            Else
                m_Joken.PriYmd = "0"
            End If

            Dim selRngs() As FarPoint.Win.Spread.Model.CellRange = spdBody_Sheet1.GetSelections()
            If selRngs.Length = 0 Then
                ' With m_sokuden True an empty selection returns silently; otherwise the message
                ' is shown by the Finally.
                If m_sokuden Then Exit Sub
                strMsg = "出力対象データが選択されていません" & "　" & "一覧から出力したいデータを選択してください"
                Exit Try
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                strMsg = "デザインファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            strPrinterNm = ""
            ' CheckZenkaiPritner shows its own message when no printer is usable, so strMsg stays
            ' empty on that path.
            If CheckZenkaiPritner(strPrinterNm, strMsg) < 0 Then Exit Try

            ' Clone copies only the table structure; the loop below imports the selected rows.
            ' Ranges covering rows 2–4 and row 7 import four rows, and a row covered by two ranges
            ' is imported twice.
            m_dtPrintOn = m_dtDenpyo.Clone

            For i1 As Integer = 0 To selRngs.Length - 1
                For row As Integer = 0 To selRngs(i1).RowCount - 1
                    ' A grid row index is used directly as an m_dtDenpyo row index, which holds
                    ' because ShowData writes rows in table order.
                    Dim nRow As Integer = selRngs(i1).Row + row
                    m_dtPrintOn.ImportRow(m_dtDenpyo.Rows(nRow))
                Next
            Next

            If m_dtPrintOn.Rows.Count > 0 Then
                ' The log records the slip number of the first collected row and the number of
                ' rows collected.
                Call FK01_WriteOpeLog("発行", "1行目の伝票No: " & CInt(m_dtPrintOn.Rows(0)("DEN_NO")) & ", 指定伝票件数: " & m_dtPrintOn.Rows.Count)
            End If

            ' A new progress dialog with one stage is created here; PrintData sets its count and
            ' advances it once per slip.
            m_frmSyori = New FRM_COM09_001(Me, True, {"領収書" & "　" & "出力中"})

            If GetData_Meisai(m_ds, strMsg) < 0 Then Exit Try

            ' The resolved printer becomes the default only for this print; the Finally switches
            ' back to gstrDefaultPrinterNm.
            Call FK01_SetDefaultPrinter(strPrinterNm)

            If PrintData(strMsg) < 0 Then Exit Try

            ' The progress dialog is closed before the preview opens, so it cannot stay on top of
            ' the preview window.
            Try
                If m_frmSyori IsNot Nothing Then
                    If m_sokuden = False Then
                        Call FK01_FncToTopGamen(Me.Handle, "")
                    End If
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            Dim frmPreview As FRM_COM01_Preview = Nothing
            frmPreview = New FRM_COM01_Preview(m_DocmentNm, gstrMyTmpDirNm & "\" & m_DocmentNm, strPrinterNm, True)

            frmPreview.ViewerControl1.OverFit = False
            ' The preview shows the document that PrintData built under m_DocmentNm in
            ' XlsxReport1.
            frmPreview.SetDocument(XlsxReport1.GetDocument(m_DocmentNm))

            Try
                ' The preview checkbox chooses between a modal preview and printing directly; the
                ' preview form is disposed in both cases.
                If chkPreview.Checked Then
                    frmPreview.ShowDialog(Me)
                Else
                    frmPreview.PrintDirect()
                End If
            Finally
                frmPreview.Dispose()
            End Try
            frmPreview = Nothing
            Exit Try

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame(0).GetMethod().Name

        Finally
            FK01_SetDefaultPrinter(gstrDefaultPrinterNm)

            Try
                If m_frmSyori IsNot Nothing Then
                    If m_sokuden = False Then
                        Call FK01_FncToTopGamen(Me.Handle, "")
                    End If
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "領収書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    Protected Overrides Sub SubF11Syori()
    End Sub

    ''' <summary>
    ''' Resolves the printer for the receipt. The name saved under m_iniKeyPrinterNm goes to
    ''' Com02_CheckWanPrinter; if that returns empty, the default it supplied is used. Both empty is
    ''' a failure only when printing directly, so a preview can go ahead with an empty name.
    ''' </summary>
    Private Function CheckZenkaiPritner(ByRef PO_PrinterNm As String, ByRef PO_ErrMsg As String) As Integer
        Dim rtn As Integer = -255

        Try
            PO_PrinterNm = ""

            Dim strDfltPrinterNm As String = ""
            Dim strPrinterNm As String = ""
            Dim blnJyusin As Boolean = False

            Com05_IniGet(gstrMyPgIniFullPath, Me.Name, m_iniKeyPrinterNm, strPrinterNm)

            Dim strWanPrinterNm As String = ""

            strWanPrinterNm = Com02_CheckWanPrinter(strPrinterNm, strDfltPrinterNm, blnJyusin)
            If strWanPrinterNm = "" Then
                strWanPrinterNm = strDfltPrinterNm
                If chkPreview.Checked = False And strWanPrinterNm = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & "プリンタを設定してください", "領収書", MessageBoxButtons.OK)
                    ' The message box here is the only report, and PO_ErrMsg stays unchanged, so
                    ' the caller shows nothing more.
                    Exit Try
                End If
            End If

            PO_PrinterNm = strWanPrinterNm

            rtn = 0
            Exit Try

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame(0).GetMethod().Name
        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' Writes one receipt per selected slip into a report opened from the template. Requires
    ''' m_frmSyori to be set, as SubF10Syori does just before the call. The Finally ends the page
    ''' and the report in separate Try blocks, so cleanup still runs after a failure.
    ''' </summary>
    Protected Function PrintData(ByRef PO_ErrMsg As String) As Integer
        Dim rtn As Integer = -255

        Try

            PO_ErrMsg = ""

            m_frmSyori.SetBarValue(m_dtPrintOn.Rows.Count, 0, 0)

            ' ************** 帳票オープン　*************************
            Dim drMeisai() As DataRow
            ' An empty filter returns every row, sorted by sales date and then DATA_NO, both
            ' descending; of two slips on the same date, the larger DATA_NO prints first.
            drMeisai = m_dtPrintOn.Select("", "DEN_YMD DESC, DATA_NO DESC ")

            With XlsxReport1

                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
                .Report.Start(m_DocmentNm)
                .Report.File()

                For i As Integer = 0 To drMeisai.Length - 1
                    ' A negative return from PrintDenpyo, which has already shown its error, ends
                    ' the loop with PO_ErrMsg empty.
                    If PrintDenpyo(drMeisai(i)("DATA_NO")) < 0 Then
                        Exit Try
                    End If

                    If Not m_frmSyori Is Nothing Then
                        m_frmSyori.CountUp(0)
                        System.Windows.Forms.Application.DoEvents()
                        If m_frmSyori.CancelClicked Then
                            PO_ErrMsg = "処理を中止しました。"
                            Exit Try
                        End If
                    End If
                Next

                .Report.End()
            End With

            rtn = 0
            Exit Try

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame(0).GetMethod().Name
        Finally
            Try
                XlsxReport1.Page.End()
            Catch ex As Exception
            End Try
            Try
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try
        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' Builds one page for a slip from the m_dtMeisai rows whose DATA_NO matches. Returns 0 without
    ''' a page when no rows match, so that slip is silently skipped.
    ''' </summary>
    Private Function PrintDenpyo(ByVal PI_DataNo As Integer) As Integer
        Dim strMsg As String = ""
        Dim rtn As Integer = -255

        Try
            Dim nPageNo As Integer

            With XlsxReport1

                'データ無しのチェック
                Dim dtMeisai() As DataRow = m_dtMeisai.Select("DATA_NO =" & PI_DataNo, "")
                If dtMeisai Is Nothing OrElse dtMeisai.Length = 0 Then
                    rtn = 0
                    Exit Try
                End If

                nPageNo = 1

                ' nPageNo is always 1 here, so MakeNewPage starts the sheet as page "1" for this
                ' slip.
                Call MakeNewPage(nPageNo, dtMeisai(0))

                Dim dcSumZeibetu As Decimal = 0
                Dim dcSumZeikomi As Decimal = 0

                For i As Integer = 0 To dtMeisai.Length - 1

                    ' Rows with ZEIOFF 1000 and 2000 and one IKKATUZEI of 300 give 消費税 "300" and
                    ' 合計 "\3,300 －". A DBNull amount makes CDec throw, which is reported through
                    ' the Catch.
                    dcSumZeibetu = dcSumZeibetu + CDec(dtMeisai(i).Item("ZEIOFF"))
                    dcSumZeikomi = dcSumZeikomi + CDec(dtMeisai(i).Item("IKKATUZEI"))

                Next

                .Cell("**消費税", 0, 0).Value = dcSumZeikomi.ToString("#,##0")
                .Cell("**合計", 0, 0).Value = "\" & (dcSumZeibetu + dcSumZeikomi).ToString("#,##0") & " －"

                .Page.End()
            End With

            rtn = 0
        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame(0).GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "領収書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
        Return rtn

    End Function

    ''' <summary>
    ''' Starts the sheet on page 1 and moves to the next page otherwise, then fills the header cells
    ''' from the first detail row and m_Joken. CStr on a DBNull column throws, and PrintDenpyo
    ''' reports the exception.
    ''' </summary>
    Private Function MakeNewPage(ByVal PI_PageNo As Integer, ByVal PI_dr As DataRow) As Boolean
        Dim rtn As Boolean = False

        With XlsxReport1
            If PI_PageNo = 1 Then
                .Page.Start(m_shtNm, "1")
            Else
                Call .Page.Next(True)
            End If
            Call .Page.Repeat(1, m_pageRowArr)

            .Cell("**伝票NO", 0, 0).Value = "伝票番号：" & CInt(PI_dr("DEN_NO"))

            ' With PriYmd "1" the slip date is printed in Japanese date format; otherwise only the
            ' year, month and day labels are printed, with blank spaces between them.
            If m_Joken.PriYmd = "1" Then
                .Cell("**売上日", 0, 0).Value = Com06.ToYMDFormat(CStr(PI_dr("DEN_YMD")), Com06.FORMAT_DATE_TYPE.JP_YMD)
            Else
                .Cell("**売上日", 0, 0).Value = "年　　　月　　　日"
            End If

            ' The company header is taken from the detail row, so each receipt carries the company
            ' data returned with its own slip.
            .Cell("**自社名").Value = CStr(PI_dr("C_KAISYA_NM")).Trim
            .Cell("**自社_郵便番号").Value = CStr(PI_dr("C_POST_NO")).Trim
            .Cell("**自社_住所１").Value = CStr(PI_dr("C_ADR1")).Trim
            .Cell("**自社_住所２").Value = CStr(PI_dr("C_ADR2")).Trim
            .Cell("**自社_TEL").Value = CStr(PI_dr("C_TELNO")).Trim
            .Cell("**自社_FAX").Value = CStr(PI_dr("C_FAXNO")).Trim

            .Cell("**得意先_コード", 0, 0).Value = "(" & CStr(PI_dr("TOKSK_CD")).Trim & ")"
            .Cell("**得意先_名称１＋２＋敬称", 0, 0).Value = CStr(PI_dr("TOKSK_NM1")).Trim & " " & CStr(PI_dr("TOKSK_NM2")).Trim & " " & CStr(PI_dr("TOKSK_KEISYO_NM")).Trim
            .Cell("**得意先_名称１").Value = CStr(PI_dr("TOKSK_NM1")).Trim
            .Cell("**得意先_名称２").Value = CStr(PI_dr("TOKSK_NM2")).Trim
            If CStr(PI_dr("TOKSK_NM2")).Trim = "" Then
                .Cell("**得意先_名称_１段目＋敬称").Value = CStr(PI_dr("TOKSK_NM1")).Trim & " " & CStr(PI_dr("TOKSK_KEISYO_NM")).Trim
                .Cell("**得意先_名称_２段目＋敬称").Value = " "
            Else
                .Cell("**得意先_名称_１段目＋敬称").Value = CStr(PI_dr("TOKSK_NM1")).Trim
                .Cell("**得意先_名称_２段目＋敬称").Value = CStr(PI_dr("TOKSK_NM2")).Trim & " " & CStr(PI_dr("TOKSK_KEISYO_NM")).Trim
            End If
            .Cell("**得意先_敬称").Value = CStr(PI_dr("TOKSK_KEISYO_NM")).Trim

            .Cell("**得意先_コード").Value = "( " & CStr(PI_dr("TOKSK_CD")).Trim & " )"

            .Cell("**事業所名", 0, 0).Value = CStr(PI_dr("JIGYOU_NM")).Trim

            .Cell("**案内文", 0, 0).Value = m_Joken.Annai

        End With

        Return rtn
    End Function

    ''' <summary>
    ''' Report errors raised by XlsxReport1 are passed on to Com02_JudgeVBReportError.
    ''' </summary>
    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport8.ReportErrorEventArgs) Handles XlsxReport1.Error
        Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

    ''' <summary>
    ''' Returns 0 without reading anything; the constructor itself handles this form's INI keys.
    ''' </summary>
    Private Function ReadIni() As Integer
        Dim strMsg As String = ""
        Dim rtn As Integer = -255

        Try
            rtn = 0
            Exit Try

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame(0).GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "領収書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' Returns 0 without writing anything; FormClosing writes this form's INI keys itself before
    ''' this call.
    ''' </summary>
    Private Function WriteIni() As Integer
        Dim strMsg As String = ""
        Dim rtn As Integer = -255

        Try
            rtn = 0
            Exit Try

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & New StackFrame(0).GetMethod().ReflectedType.ToString & vbCrLf & New StackFrame(0).GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "領収書", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' Selects every grid row. SubF10Syori reads only the rows of each range, so every listed slip
    ''' becomes a print target.
    ''' </summary>
    Private Sub btnAllChoose_Click(sender As Object, e As EventArgs) Handles btnAllChoose.Click
        spdBody.ActiveSheet.AddSelection(0, 0, spdBody_Sheet1.Rows.Count, enmCol.ListEnd - 1)
    End Sub

    ''' <summary>
    ''' Clears the selection; F10 then reports that nothing is selected until the user selects rows.
    ''' </summary>
    Private Sub btnAllCancel_Click(sender As Object, e As EventArgs) Handles btnAllCancel.Click
        spdBody.ActiveSheet.RemoveSelection(0, 0, spdBody_Sheet1.Rows.Count, enmCol.ListEnd - 1)
    End Sub

    ''' <summary>
    ''' After a From date is validated, its To date is set to match when it is blank or earlier. The
    ''' sales-date From box is not handled here, so its To box is never adjusted.
    ''' </summary>
    Private Sub txtYmdFr_Validated(sender As Object, e As EventArgs) Handles txtHaitYmdFr.Validated, _
                                                                                txtStartYmdFr.Validated, _
                                                                                txtEndYmdFr.Validated, _
                                                                                txtChgYmdFr.Validated

        Dim cntl As Ctl_GcColorDate
        Dim cntlTo As Ctl_GcColorDate

        If sender Is txtHaitYmdFr Then
            cntl = txtHaitYmdFr
            cntlTo = txtHaitYmdTo
        ElseIf sender Is txtStartYmdFr Then
            cntl = txtStartYmdFr
            cntlTo = txtStartYmdTo
        ElseIf sender Is txtEndYmdFr Then
            cntl = txtEndYmdFr
            cntlTo = txtEndYmdTo
        Else
            ' The only remaining handled sender is txtChgYmdFr.
            cntl = txtChgYmdFr
            cntlTo = txtChgYmdTo
        End If


        ' A blank To is filled with From; a To lower than From as a string is replaced; a later To
        ' is kept.
        If cntlTo.Text.Trim = "" OrElse (cntlTo.Text.Trim <> "" AndAlso cntlTo.Text < Trim(cntl.Text)) Then
            cntlTo.Text = cntl.Text
        End If


    End Sub

End Class
