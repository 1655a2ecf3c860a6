' Lets the user filter sales slips by sales, delivery, start, return and update date ranges, by a
' customer code range and by office, then lists them in a Spread grid and prints a per-customer
' notice from an Excel template through VBReport. The constructor restores window layout, the
' preview flag and five notice texts from the program INI and sets default dates, and Load
' switches to Init mode. Search fills m_dtDenpyo and the grid, selects everything and enables only
' F10. F10 reads the grid selection, copies the chosen rows into m_dtPrintOn, loads detail rows
' and runs PrintData, which calls PrintDenpyo per customer and MakeNewPage per page. Search must
' therefore run before F10, and settings are written back to the INI when the form closes.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors

''' <summary>
''' 得意先ごご案内印刷
''' </summary>
''' <remarks></remarks>
Public Class CustomerNoticeForm
    Inherits FRM_COM01_001

    '===============//共通列定数
    'Spreadの列
    Private Enum enmCol
        ''' <summary>
        ''' Each member is a zero-based column index in spdBody, so the order here must match the
        ''' grid columns: TokskCd is 0, DenNo is 3, InpmanRm is 12 and ListEnd is 13.
        ''' </summary>
        TokskCd             '得意先ｺｰﾄﾞ
        TokskNm             '得意先名
        DenYmd              '伝票日付[納入予定日]
        DenNo               '伝票No
        NounyuNm            '納入先名
        StartYmd            '開始日
        HaitYmd             '納品日
        EndYmd              '返却日
        HinNm1_Line1        '１行目商品
        HinNm1_Line2        '２行目商品
        JigyouRm            '伝票事業所
        TanRm               '営業担当者名
        InpmanRm            '入力担当者名
        ListEnd
    End Enum

    ''' <summary>
    ''' Named cell styles are registered under these names in SetSpdDefine and applied by name in
    ''' ShowData, so a name must be identical in both places.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrencyTextCnter"
    '画面状態
    Private Enum MyMode
        ''' <summary>
        ''' Screen states applied by SubChangeMode: InitErr after a failed load, Init before any
        ''' search result, Display once the grid holds rows.
        ''' </summary>
        InitErr = 0
        Init = 1
        Display = 2
    End Enum

    ''' <summary>
    ''' Set at the end of SubChangeMode to whatever mode was requested.
    ''' </summary>
    Private m_mode As MyMode '画面の状態

    ''' <summary>
    ''' When True, F10 with no selected rows exits silently instead of showing an error, and
    ''' FK01_FncToTopGamen is skipped before each progress form is closed.
    ''' </summary>
    Private m_sokuden As Boolean = False '処理速度を変えるならTrue

    ''' <summary>
    ''' Recreated on every ReadData, after the previous set is disposed, and passed again to
    ''' GetData_Meisai when printing.
    ''' </summary>
    Private m_ds As DataSet
    ''' <summary>
    ''' Template file name built in the constructor from the program ID and name: for ID P and name
    ''' N it is FkHb_ListFmtP_N.xlsx, looked up under gstrXlsDirNm.
    ''' </summary>
    Public m_ExcelTemplateNm As String

    ''' <summary>
    '''  ｺﾝｽﾄﾗｸﾀ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' Serves both as the era argument for the office combo fill and as the error text buffer;
        ' the Finally block treats any non-empty value as an error.
        Dim LW_NowGengo As String = ""
        ' Receives each INI value in turn; every key below reuses it.
        Dim LW_ret As String = ""

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Try

            Me.Text = lblFrmTitle.Text

            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill

            ' The stored state is the numeric text of FormWindowState (0 Normal, 1 Minimized, 2
            ' Maximized). Maximized is restored as a state only; Minimized is ignored so the form
            ' opens at default size; only Normal restores saved size and position.
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", LW_ret) = 0 And LW_ret <> "" Then
                If LW_ret = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf LW_ret = CStr(FormWindowState.Minimized) Then
                Else
                    'あれば、ウインドウサイズ復元
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", LW_ret) = 0 And LW_ret <> "" Then
                        ' CInt throws on non-numeric INI text; the Catch turns that into a message
                        ' and a DialogResult of Abort.
                        Me.Width = CInt(LW_ret)
                    End If
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", LW_ret) = 0 And LW_ret <> "" Then
                        Me.Height = CInt(LW_ret)
                    End If
                    'あれば、ウインドウ位置復元
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", LW_ret) = 0 And LW_ret <> "" Then
                        Me.Top = CInt(LW_ret)
                    End If
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", LW_ret) = 0 And LW_ret <> "" Then
                        Me.Left = CInt(LW_ret)
                    End If
                End If
            End If

            ' Preview defaults to on; only an exact stored "0", as written by FormClosing, turns
            ' it off.
            chkPreview.Checked = True
            Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", LW_ret)
            If LW_ret = "0" Then
                chkPreview.Checked = False
            End If

            ' The five notice lines start empty and take their INI values when the key is read;
            ' they are saved again on close and printed on every page through m_Joken.
            txtAnnai1.Text = ""
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Annai1", LW_ret) = 0 Then
                txtAnnai1.Text = LW_ret
            End If
            txtAnnai2.Text = ""
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Annai2", LW_ret) = 0 Then
                txtAnnai2.Text = LW_ret
            End If
            txtAnnai3.Text = ""
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Annai3", LW_ret) = 0 Then
                txtAnnai3.Text = LW_ret
            End If
            txtAnnai4.Text = ""
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Annai4", LW_ret) = 0 Then
                txtAnnai4.Text = LW_ret
            End If
            txtAnnai5.Text = ""
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Annai5", LW_ret) = 0 Then
                txtAnnai5.Text = LW_ret
            End If

            ' For example, a program ID of P and name N give FkHb_ListFmtP_N.xlsx.
            m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"

            '初期設定
            m_Joken.Initialize() '条件をクリア

            ' Its return value is not checked here.
            ReadIni() '読み込み

            ' Docked controls are laid out from the back of the z-order forward, so sending
            ' pnlTitle to the back last makes it dock first, then pnlFoot, then pnl1 fills the
            ' rest.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            spdBody.Visible = False
            spdBody.Dock = DockStyle.Fill

            ' SetSpdDefine shows its own message on failure, so leaving the Try here shows nothing
            ' further and does not set Abort.
            If SetSpdDefine() <> 0 Then
                Exit Try
            End If

            '売上日
            txtDenYmdFr.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
            ' The from-date is the first day of the current month as yyyyMM01; the to-date passes
            ' yyyyMM followed by 99 through Com06_99toDD. Invariant culture keeps the year
            ' Gregorian whatever the user's calendar.
            txtDenYmdTo.Text = Com06_99toDD(Format(Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "99", ""))

            '納入日
            txtHaitYmdFr.Text = ""
            txtHaitYmdTo.Text = ""

            '開始日
            txtStartYmdFr.Text = ""
            txtStartYmdTo.Text = ""

            '返却日
            txtEndYmdFr.Text = ""
            txtEndYmdTo.Text = ""

            '得意先FROM
            txtTokskCdFr.Text = ""
            lblTokskRmFr.Text = ""

            '得意先TO
            txtTokskCdTo.Text = ""
            lblTokskRmTo.Text = ""

            ' Fills the office combo and selects the entry matching m_Joken.JigyouCd, which
            ' Initialize has just cleared.
            FK04_SetCombo_Jigyou(True, LW_NowGengo, _slipOfficeCombo2)
            FK04_GetComboSelectIndex(_slipOfficeCombo2, m_Joken.JigyouCd, True, -1, 0)

            '更新日
            _chgDateFromBox2.Text = ""
            _chgDateToBox2.Text = ""

            ' Print date defaults to today in yyyyMMdd, Gregorian through invariant culture.
            txtPrintYmd.Text = Now.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message ends with this
            ' class and method name; the same message pattern recurs in the methods below.
            LW_NowGengo = ex.Message & vbCrLf & vbCrLf & _
                          New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                          New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name

        Finally
            ' Any error text, from the Catch or left by the combo fill, is shown and the dialog
            ' result becomes Abort.
            If LW_NowGengo <> "" Then
                MessageBox.Show(LW_NowGengo, "得意先ご案内", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    '''  ﾌｫｰﾑ ｲﾍﾞﾝﾄ:load
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CustomerNoticeForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' FK01_UpdateActivePG reports failure by a negative return and fills this message, which
        ' the Finally block then shows.
        Dim LW_ErrMsg As String = ""

        ' Both failure paths end in the Finally block, which switches to InitErr so every function
        ' button stays disabled.
        Try
            '初期処理
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, LW_ErrMsg) < 0 Then
                Exit Try
            End If

            'ショートカットキーの使用準備
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)
            '画面初期化
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            LW_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                                      New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                                      New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name

        Finally
            ' InitErr hides the condition panel as well as disabling F5 to F11.
            If LW_ErrMsg <> "" Then
                MessageBox.Show(LW_ErrMsg, "得意先ご案内", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                '続けても多分たいていエラーになる
                SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' フォーム クローズ
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CustomerNoticeForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Logs the close, then saves size and position even when maximized; the constructor reads
        ' them back only for the Normal state.
        FK01_WriteOpeLog("終了", "")

        ' IniFileに書込む
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)

        ' Stored as "1" or "0" so the constructor's check for "0" restores it.
        If chkPreview.Checked Then
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Annai1", txtAnnai1.Text)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Annai2", txtAnnai2.Text)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Annai3", txtAnnai3.Text)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Annai4", txtAnnai4.Text)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Annai5", txtAnnai5.Text)

        ' Runs after all the direct INI writes above.
        WriteIni()
    End Sub

    ''' <summary>
    ''' キーダウン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CustomerNoticeForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Keys are ignored while a dropdown control is open, so F1 pressed during a pick does not
        ' start a search.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub

        ' A disabled form means a search or print is running; a second F1 is ignored.
        If Me.Enabled = False Then
            Exit Sub
        End If
        '出来る限シフトキーと他キーの組合せは使用しない！
        Select Case e.KeyCode
            ' F1 is marked handled first, then runs the same search as the button with Nothing
            ' arguments.
            Case Keys.F1
                e.Handled = True
                Call btnSearch_Click(Nothing, Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' スプレッドを初期化する
    ''' </summary>
    ''' <remarks></remarks>
    Private Function SetSpdDefine() As Integer
        Dim LW_ErrMsg As String = ""

        ' Stays -255 unless all four styles are registered; the first failing registration jumps
        ' to EndRtn with its message in LW_ErrMsg.
        SetSpdDefine = -255

        Try
            spdBody.TabStripPlacement = TabStripPlacement.Bottom
            SpdComm.SetFocusIndicator(spdBody)
            SpdComm.ChangeInputmap(spdBody)

            spdBody_Sheet1.Columns.Default.Resizable = True
            spdBody_Sheet1.Rows.Default.Resizable = False
            ' ExtendedSelect allows several separate row ranges at once; F10 reads them with
            ' GetSelections.
            spdBody_Sheet1.OperationMode = OperationMode.ExtendedSelect
            ' Freezes columns 0 to 2 (customer code, name and slip date) because enmCol.DenNo is
            ' 3.
            spdBody_Sheet1.FrozenColumnCount = enmCol.DenNo
            spdBody_Sheet1.RowHeader.Visible = False

            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT, LW_ErrMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then
                GoTo EndRtn
            End If


            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_RIGHT, LW_ErrMsg, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> 0 Then
                GoTo EndRtn
            End If

            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_CENTER, LW_ErrMsg, 255, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then
                GoTo EndRtn
            End If

            If SpdComm.AddNamedStyle_Currency(spdBody, C_STYLENAME_CURRENCY, 0, -99999999999999, 99999999999999, True, LW_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.No) <> 0 Then
                GoTo EndRtn
            End If

            SetSpdDefine = 0

' EndRtn sits inside the Try, so a GoTo skips the success assignment but the Finally block still
' shows the message.
EndRtn:
        Catch ex As Exception
            LW_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                      New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                      New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If LW_ErrMsg <> "" Then
                MessageBox.Show(LW_ErrMsg, "得意先ご案内", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' 詳細設定ボタンを押す
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click
        ' Any OK from the detail-condition dialog reruns the search; Cancel changes nothing.
        Dim LW_ErrMsg As String = ""
        Dim LW_JokenForm As FRM_DL16_002 = Nothing

        Try

            LW_JokenForm = New FRM_DL16_002

            If LW_JokenForm.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                Exit Try
            End If

            btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            LW_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                          New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                          New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name
            ' Restores the form in case the search raised through here with the form still
            ' disabled.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

        Finally
            If LW_ErrMsg <> "" Then
                MessageBox.Show(LW_ErrMsg, "得意先ご案内", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' The dialog is disposed on every path, including when ShowDialog throws.
            If LW_JokenForm IsNot Nothing Then
                LW_JokenForm.Dispose()
                LW_JokenForm = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' [検索]ボタンを押す
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim LW_ErrMsg As String = ""

        Try

            ' The form stays disabled for the whole search; the Finally block re-enables it on
            ' every path.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' The selection panel is hidden until Display mode shows it again.
            Panel2.Visible = False

            ' FncErrCheck shows its own message and re-enables the form, so a failure just leaves
            ' here.
            If FncErrCheck() < 0 Then
                Exit Try
            End If

            FK01_WriteOpeLog("検索", "売上日: " & txtDenYmdFr.Text & _
                                    " ～ " & txtDenYmdTo.Text & _
                                    ", 出力日: " & txtPrintYmd.Text)

            spdBody.Visible = False

            ' A progress form with two stages, fetching and displaying, is created only if none
            ' exists; it is closed and set to Nothing before the search ends.
            If m_frmSyori Is Nothing Then
                m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ表示中"})
                m_frmSyori.SetBarValue(1, 0, 0)
            End If

            'データ読込
            If ReadData() < 0 Then
                Exit Try
            End If

            ' No rows: the message is shown by the Finally block, the grid is emptied and the
            ' screen returns to Init so F10 stays disabled.
            If m_dtDenpyo.Rows.Count < 1 Then
                LW_ErrMsg = "集計結果は０件でした。"
                spdBody.ActiveSheet.RowCount = 0
                SubChangeMode(MyMode.Init)
                Exit Try
            End If
            If m_dtDenpyo.Rows.Count = 0 Then
                GoTo LBL_OWARI
            End If

            '件数表示
            lblDataCnt.Text = m_dtDenpyo.Rows.Count.ToString("#,##0 件")
            If m_frmSyori IsNot Nothing Then
                ' Passes the row count to the progress form before ShowData counts one step per
                ' row.
                m_frmSyori.SetBarValue(m_dtDenpyo.Rows.Count, 0, 0)
            End If


            '一覧表示
            If ShowData() < 0 Then
                Exit Try
            End If

            spdBody.Visible = True

            ' Jumping to column 1 with top-left alignment scrolls the grid to its top-left corner;
            ' the active cell then returns to row 0, column 0.
            spdBody.ActiveSheet.SetActiveCell(0, 1)
            spdBody.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
            spdBody.ActiveSheet.SetActiveCell(0, 0)
            spdBody.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

LBL_OWARI:
            ' FK01_FncToTopGamen is called before the progress form closes unless m_sokuden is
            ' set.
            If m_frmSyori IsNot Nothing Then
                If Not m_sokuden Then
                    FK01_FncToTopGamen(Me.Handle, LW_ErrMsg)
                End If
                m_frmSyori.Close()
                m_frmSyori = Nothing
            End If

            ' Selects every listed row, so F10 prints all slips unless the user narrows the
            ' selection.
            btnAllChoose_Click(Nothing, Nothing)

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ' Display mode enables only F10 and puts focus on the grid.
            SubChangeMode(MyMode.Display)

            Exit Try

        Catch ex As Exception
            LW_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                       New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                       New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name

        Finally
            ' Repeats the progress cleanup for early exits and exceptions; its own Try keeps a
            ' cleanup error from hiding the original message.
            Try
                If m_frmSyori IsNot Nothing Then
                    If Not m_sokuden Then
                        FK01_FncToTopGamen(Me.Handle, "")
                    End If
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If LW_ErrMsg <> "" Then
                MessageBox.Show(LW_ErrMsg, "得意先ご案内", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 条件Check
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FncErrCheck() As Integer
        Dim LW_ErrMsg As String = ""
        ' Stays -255 unless every range passes; each range is checked only when both ends are
        ' non-blank, so open-ended ranges always pass.
        FncErrCheck = -255

        Try
            '-------------------------------------------------------------------------
            '範囲指定チェック
            '-------------------------------------------------------------------------
            '売上日
            If Trim(txtDenYmdFr.Text) <> "" And Trim(txtDenYmdTo.Text) <> "" Then
                ' Dates are compared as fixed-width yyyyMMdd text, which orders the same way as
                ' the dates themselves.
                If txtDenYmdFr.Text > txtDenYmdTo.Text Then
                    Me.ActiveControl = txtDenYmdFr
                    LW_ErrMsg = "売上日の範囲指定が不正です"
                    GoTo END_PROC
                End If
            End If

            '納品日
            If Trim(txtHaitYmdFr.Text) <> "" And Trim(txtHaitYmdTo.Text) <> "" Then
                If txtHaitYmdFr.Text > txtHaitYmdTo.Text Then
                    Me.ActiveControl = txtHaitYmdFr
                    LW_ErrMsg = "納品日の範囲指定が不正です"
                    GoTo END_PROC
                End If
            End If

            '開始日
            If Trim(txtStartYmdFr.Text) <> "" And Trim(txtStartYmdTo.Text) <> "" Then
                If txtStartYmdFr.Text > txtStartYmdTo.Text Then
                    Me.ActiveControl = txtStartYmdFr
                    LW_ErrMsg = "開始日の範囲指定が不正です"
                    GoTo END_PROC
                End If
            End If


            '返却日
            If Trim(txtEndYmdFr.Text) <> "" And Trim(txtEndYmdTo.Text) <> "" Then
                If txtEndYmdFr.Text > txtEndYmdTo.Text Then
                    Me.ActiveControl = txtEndYmdFr
                    LW_ErrMsg = "返却日の範囲指定が不正です"
                    GoTo END_PROC
                End If
            End If

            '得意先コード
            If Trim(txtTokskCdFr.Text) <> "" And Trim(txtTokskCdTo.Text) <> "" Then
                ' Customer codes are compared as text under the project's Option Compare setting,
                ' not as numbers.
                If txtTokskCdFr.Text > txtTokskCdTo.Text Then
                    Me.ActiveControl = txtTokskCdFr
                    LW_ErrMsg = "得意先の範囲指定が不正です"
                    GoTo END_PROC
                End If
            End If


            '更新日
            If Trim(_chgDateFromBox2.Text) <> "" And Trim(_chgDateToBox2.Text) <> "" Then
                ' Unlike the ranges above, this one focuses the To box, shows its message directly
                ' and exits returning -255 without passing END_PROC.
                If _chgDateFromBox2.Text > _chgDateToBox2.Text Then
                    Me.ActiveControl = _chgDateToBox2
                    MessageBox.Show("更新日の範囲指定が不正です", "得意先ご案内", _
                                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Function
                End If
            End If

            FncErrCheck = 0

' Reached on a range error: the form is re-enabled because btnSearch disabled it, and the message
' is cleared so the Finally block does not show it a second time.
END_PROC:
            If LW_ErrMsg <> "" Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                MessageBox.Show(LW_ErrMsg, "得意先ご案内", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                LW_ErrMsg = ""
            End If

        Catch ex As Exception
            LW_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                      New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                      New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If LW_ErrMsg <> "" Then
                MessageBox.Show(LW_ErrMsg, "得意先ご案内", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' データを取得する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReadData() As Integer
        Dim LW_ErrMsg As String = ""

        ReadData = -255

        Try
            ' The trimmed screen conditions go into m_Joken, the condition holder that
            ' GetData_Denpyo is given through the form.
            m_Joken.DenYmdFr = Trim(txtDenYmdFr.Text)
            m_Joken.DenYmdTo = Trim(txtDenYmdTo.Text)
            m_Joken.HaitYmdFr = Trim(txtHaitYmdFr.Text)
            m_Joken.HaitYmdTo = Trim(txtHaitYmdTo.Text)
            m_Joken.StartYmdFr = Trim(txtStartYmdFr.Text)
            m_Joken.StartYmdTo = Trim(txtStartYmdTo.Text)
            m_Joken.EndYmdFr = Trim(txtEndYmdFr.Text)
            m_Joken.EndYmdTo = Trim(txtEndYmdTo.Text)
            m_Joken.TokskCdFr = Trim(txtTokskCdFr.Text)
            m_Joken.TokskCdTo = Trim(txtTokskCdTo.Text)
            ' With no office selected, SelectedItem is Nothing and this line throws; the Catch
            ' reports it and ReadData returns -255.
            m_Joken.JigyouCd = CStr(_slipOfficeCombo2.SelectedItem.Tag)
            m_Joken.ChgYmdFr = _chgDateFromBox2.Text.Trim()
            m_Joken.ChgYmdTo = _chgDateToBox2.Text.Trim()

            If m_frmSyori IsNot Nothing Then
                m_frmSyori.SetBarValue(1, 0, 0)
            End If

            ' The previous result set is disposed before a new one replaces it, so each search
            ' starts from an empty DataSet; btnSearch reads m_dtDenpyo right after this returns.
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet

            If GetData_Denpyo(m_ds, LW_ErrMsg) < 0 Then
                GoTo EndRtn
            End If

            ' DoEvents lets a click on the progress form's cancel button be processed; a cancel is
            ' reported as an error and returns -255.
            If m_frmSyori IsNot Nothing Then
                m_frmSyori.CountUp(0)
                Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    LW_ErrMsg = "処理を中止しました。"
                    GoTo EndRtn
                End If
            End If

            ReadData = 0

EndRtn:
        Catch ex As Exception
            LW_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                      New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                      New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If LW_ErrMsg <> "" Then
                MessageBox.Show(LW_ErrMsg, "得意先ご案内", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' データを表示する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ShowData() As Integer
        Dim LW_ErrMsg As String = ""

        ShowData = -255

        Try

            '行数を設定
            With spdBody_Sheet1
                ' Only called with at least one row, so RowCount - 1 below is never negative.
                .RowCount = m_dtDenpyo.Rows.Count

                ' Every cell gets the left-aligned text style first, then the slip number column
                ' is overridden with the right-aligned style.
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT

                '売上伝票NO
                .Cells(0, enmCol.DenNo, .RowCount - 1, enmCol.DenNo).StyleName = C_STYLENAME_TEXT_RIGHT


                Dim r As Integer
                Dim LW_Datarow As DataRow
                ' Row r of the grid is filled from m_dtDenpyo.Rows(r); F10 relies on that
                ' one-to-one index. Names join the trimmed first part, a space and the untrimmed
                ' second part, dates go through Com06_DayFmt, and ToString turns a DBNull field
                ' into an empty string.
                For r = 0 To m_dtDenpyo.Rows.Count - 1 Step 1
                    LW_Datarow = m_dtDenpyo.Rows(r)

                    '得意先コード
                    .Cells(r, enmCol.TokskCd).Text = LW_Datarow.Item("TOKSK_CD").ToString.Trim()

                    '得意先名  
                    .Cells(r, enmCol.TokskNm).Text = LW_Datarow.Item("TOKSK_NM1").ToString.Trim & " " & LW_Datarow.Item("TOKSK_NM2").ToString

                    '売上日   
                    .Cells(r, enmCol.DenYmd).Text = Com06_DayFmt(LW_Datarow.Item("DEN_YMD").ToString)

                    '伝票No     
                    .Cells(r, enmCol.DenNo).Text = LW_Datarow.Item("DEN_NO").ToString

                    '納入先名   
                    .Cells(r, enmCol.NounyuNm).Text = LW_Datarow.Item("NOUNYU_NM1").ToString.Trim & " " & LW_Datarow.Item("NOUNYU_NM2").ToString

                    '開始日  
                    .Cells(r, enmCol.StartYmd).Text = Com06_DayFmt(LW_Datarow.Item("START_YMD").ToString)

                    '納品日     
                    .Cells(r, enmCol.HaitYmd).Text = Com06_DayFmt(LW_Datarow.Item("HAIT_YMD").ToString)

                    '返却日    
                    .Cells(r, enmCol.EndYmd).Text = Com06_DayFmt(LW_Datarow.Item("END_YMD").ToString)

                    '１行目商品
                    .Cells(r, enmCol.HinNm1_Line1).Text = LW_Datarow.Item("HIN_NM1_Line1").ToString.Trim

                    '２行目商品
                    .Cells(r, enmCol.HinNm1_Line2).Text = LW_Datarow.Item("HIN_NM1_Line2").ToString.Trim

                    '伝票事業所
                    .Cells(r, enmCol.JigyouRm).Text = LW_Datarow.Item("JIGYOU_RM").ToString

                    '営業担当者名
                    .Cells(r, enmCol.TanRm).Text = LW_Datarow.Item("TAN_RM").ToString

                    '入力担当者名 
                    .Cells(r, enmCol.InpmanRm).Text = LW_Datarow.Item("INPMAN_RM").ToString

                    ' Checks for cancel after each row; a cancel leaves the rows filled so far and
                    ' returns -255.
                    If m_frmSyori IsNot Nothing Then
                        m_frmSyori.CountUp(1)
                        Application.DoEvents()
                        If m_frmSyori.CancelClicked = True Then
                            LW_ErrMsg = "処理を中止しました。"
                            GoTo EndRtn
                        End If
                    End If
                Next r

            End With
            ' Display mode is set here as well as by btnSearch afterwards.
            SubChangeMode(MyMode.Display)

            ShowData = 0

EndRtn:
        Catch ex As Exception
            LW_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                      New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                      New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If LW_ErrMsg <> "" Then
                MessageBox.Show(LW_ErrMsg, "得意先ご案内", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' 画面制御
    ''' </summary>
    ''' <param name="PI_Mode"></param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim LW_ErrMsg As String = ""
        Try
            ' InitErr and Init both disable F5 to F11; InitErr also hides the condition panel,
            ' while Init shows it, hides the grid and focuses the sales-date From box. Display
            ' enables only F10.
            Select Case PI_Mode
                Case MyMode.InitErr
                    'オフスクリーンにする
                    pnl1.Visible = False
                    'この画面では全てのボタンは使用不可
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                Case MyMode.Init
                    'オープン直後
                    pnl1.Visible = True
                    'この画面では全てのボタンは使用不可
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    Panel2.Visible = False

                    spdBody.Visible = False

                    '売上日
                    Me.ActiveControl = txtDenYmdFr

                Case MyMode.Display
                    '一覧表示
                    Panel2.Visible = True

                    '発行ボタンのみ使用可
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)


                    spdBody.Visible = True
                    Me.ActiveControl = spdBody

                ' An out-of-range mode only produces a message; m_mode is still updated below.
                Case Else
                    LW_ErrMsg = "入力パラメータが不正です。" & vbCrLf _
                               & "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"

            End Select

            m_mode = PI_Mode
        Catch ex As Exception
            LW_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                     New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                     New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If LW_ErrMsg <> "" Then
                MessageBox.Show(LW_ErrMsg, "得意先ご案内", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''''' <summary>
    ''''' [F5]保留 F
    ''''' </summary>
    ''''' <remarks></remarks>
    Protected Overrides Sub SubF5Syori()
    End Sub

    ''''' <summary>
    ''''' [F6]新規 F
    ''''' </summary>
    ''''' <remarks></remarks>
    Protected Overrides Sub SubF6Syori()
    End Sub

    ''''' <summary>
    ''''' [F8]削除　F 
    ''''' </summary>
    ''''' <remarks></remarks>
    Protected Overrides Sub SubF8Syori()
    End Sub

    ''''' <summary>
    ''''' [F9]訂正 F
    ''''' </summary>
    ''''' <remarks></remarks>
    Protected Overrides Sub SubF9Syori()
    End Sub

    ''' <summary>
    ''' [F10]発行 F
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF10Syori()
        Dim LW_ErrMsg As String = ""
        Dim LW_PrinterNm As String
        Dim LD_Selections As CellRange()
        Dim LW_doc As FRM_COM01_Preview
        Dim LW_Ctr As Integer
        Dim LW_Ctr2 As Integer
        Dim Lw_WorkCtr As Integer
        ' The notice texts are copied into m_Joken first because MakeNewPage reads them from there
        ' on every page.
        Try

            '案内文
            m_Joken.Annai1 = txtAnnai1.Text
            m_Joken.Annai2 = txtAnnai2.Text
            m_Joken.Annai3 = txtAnnai3.Text
            m_Joken.Annai4 = txtAnnai4.Text
            m_Joken.Annai5 = txtAnnai5.Text

            ' Each selection range covers rows Row to Row + RowCount - 1; an empty array means
            ' nothing is selected, which is an error unless m_sokuden is set.
            LD_Selections = spdBody_Sheet1.GetSelections()
            '選択対象がない場合はエラーとする
            If LD_Selections.Length = 0 Then
                '起動が速/電ならエラーとしない
                If m_sokuden Then
                    Exit Try
                End If
                LW_ErrMsg = "出力対象データが選択されていません　一覧から出力したいデータを選択してください"
                Exit Try
            End If

            ' Disabled from here on; the Finally block re-enables the form.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'デザインファイルが存在するかチェックする
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                ' The template is checked before the printer and the data, so a missing file stops
                ' printing before anything is fetched.
                LW_ErrMsg = "デザインファイルがありません" & vbCrLf _
                        & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            LW_PrinterNm = ""
            ' CheckZenkaiPritner shows its own message when no printer exists and leaves LW_ErrMsg
            ' empty, so nothing more is shown.
            If CheckZenkaiPritner(LW_PrinterNm, LW_ErrMsg) < 0 Then
                Exit Try
            End If

            ' Clone copies only the schema; ImportRow then copies each selected row. For example,
            ' a selection starting at row 2 with 3 rows plus one at row 7 imports rows 2, 3, 4 and
            ' 7 of m_dtDenpyo.
            m_dtPrintOn = m_dtDenpyo.Clone()
            For LW_Ctr = 0 To LD_Selections.Length - 1
                For LW_Ctr2 = 0 To LD_Selections(LW_Ctr).RowCount - 1
                    'ワーク番号取得
                    Lw_WorkCtr = LD_Selections(LW_Ctr).Row + LW_Ctr2
                    m_dtPrintOn.ImportRow(m_dtDenpyo.Rows(Lw_WorkCtr))
                Next
            Next

            ''set form
            m_frmSyori = New FRM_COM09_001(Me, True, {"得意先ご案内　出力中"})

            ' Logs the first selected slip number and the slip count; CInt throws on a non-numeric
            ' DEN_NO, and the Catch reports it. GetData_Meisai then loads the detail rows that
            ' PrintDenpyo reads.
            FK01_WriteOpeLog("発行", "1行目の売上No: " & CInt(m_dtPrintOn.Rows(0)("DEN_NO")) & ", 指定伝票件数: " & m_dtPrintOn.Rows.Count)

            '明細データを得る
            If GetData_Meisai(m_ds, LW_ErrMsg) < 0 Then
                Exit Try
            End If

            '全開のプリンタに印刷する
            Call FK01_SetDefaultPrinter(LW_PrinterNm)
            ' The chosen printer is made the default only for this print; the Finally block always
            ' restores gstrDefaultPrinterNm.
            If PrintData(LW_ErrMsg) < 0 Then
                Exit Try
            End If
            ' The progress form is closed before the preview opens; the later Finally check then
            ' finds Nothing.
            Try
                If m_frmSyori IsNot Nothing Then
                    If Not m_sokuden Then
                        FK01_FncToTopGamen(Me.Handle, "")
                    End If
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            ' The preview is given the document that PrintData produced under m_DocmentNm, with a
            ' temp path and the chosen printer. With preview checked it opens modally; otherwise
            ' it prints directly.
            LW_doc = New FRM_COM01_Preview(m_DocmentNm, gstrMyTmpDirNm & "\" & m_DocmentNm, LW_PrinterNm, True)
            LW_doc.ViewerControl1.OverFit = False
            LW_doc.SetDocument(XlsxReport1.GetDocument(m_DocmentNm))
            If chkPreview.Checked Then
                ''印刷プレビュー表示
                LW_doc.ShowDialog(Me)
            Else
                ''印刷実行
                LW_doc.PrintDirect()
            End If
            LW_doc.Dispose()
            LW_doc = Nothing

            Exit Try

        Catch ex As Exception
            LW_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                      New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                      New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name

        Finally
            ' Restores the default printer on every path, including failures before PrintData ran.
            FK01_SetDefaultPrinter(gstrDefaultPrinterNm)
            Try
                If m_frmSyori IsNot Nothing Then
                    If Not m_sokuden Then
                        FK01_FncToTopGamen(Me.Handle, "")
                    End If
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If LW_ErrMsg <> "" Then
                MessageBox.Show(LW_ErrMsg, "得意先ご案内", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Empty override: F11 does nothing on this screen, and SubChangeMode keeps its button
    ''' disabled.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()
    End Sub

    '''====================================================================================
    ''' <summary>
    ''' [前回使ったプリンターの名前のプリンタが存在して使用可能ならそれを返す]
    ''' </summary>
    ''' <param name="PO_PrinterNm"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckZenkaiPritner(ByRef PO_PrinterNm As String, ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 with the printer name in PO_PrinterNm; returns -255 when no printer is usable
        ' and preview is off, or when an exception occurs.
        CheckZenkaiPritner = -255

        Try
            Dim LW_WanPrinterNm As String
            PO_PrinterNm = ""

            Dim LW_PrinterNm As String = ""
            Dim LW_IniPrinterNm As String = ""
            Dim LW_FoundPrinter As Boolean = False

            'INIから前回使ったプリンターを読み込む
            Com05_IniGet(gstrMyPgIniFullPath, Me.Name, m_iniKeyPrinterNm, LW_IniPrinterNm)
            ' The last-used printer name is read from the INI key m_iniKeyPrinterNm. When
            ' Com02_CheckWanPrinter returns an empty name, the name it placed in LW_PrinterNm is
            ' used instead.
            LW_PrinterNm = ""
            LW_WanPrinterNm = Com02_CheckWanPrinter(LW_IniPrinterNm, LW_PrinterNm, LW_FoundPrinter)
            If LW_WanPrinterNm = "" Then
                LW_WanPrinterNm = LW_PrinterNm
                ' With preview on, an empty printer name is accepted and 0 is returned. With
                ' preview off, the message is shown here and PO_ErrMsg stays empty so the caller
                ' shows nothing more.
                If Not chkPreview.Checked And LW_WanPrinterNm = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf _
                                    & "プリンタを設定してください", "得意先ご案内", _
                                    MessageBoxButtons.OK)
                    Exit Try
                End If
            End If
            PO_PrinterNm = LW_WanPrinterNm

            CheckZenkaiPritner = 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                     New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                     New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' データを印刷する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function PrintData(ByRef PO_ErrMsg As String) As Integer
        ' Needs m_frmSyori to exist (F10 creates it just before); otherwise SetBarValue throws and
        ' the Catch reports it.
        PrintData = -255

        Dim LD_Rows() As DataRow
        Dim LD_Report As AdvanceSoftware.VBReport.CellReport
        ' Sentinel value meaning that no customer has been printed yet, so the first row always
        ' starts a customer.
        Dim LW_zenkaiTokuiCd As String = "***************"

        Try
            PO_ErrMsg = ""

            m_frmSyori.SetBarValue(m_dtPrintOn.Rows.Count, 0, 0)


            ' An empty filter returns all selected slips, sorted so that rows of one customer are
            ' consecutive; that makes PrintDenpyo run once per distinct code.
            LD_Rows = m_dtPrintOn.Select("", _
                                         "TOKSK_CD ASC, " _
                                         & "DEN_YMD ASC, " _
                                         & "DATA_NO ASC ")

            ' The report opens the template file in Speed mode under the document name that the
            ' preview later retrieves.
            LD_Report = XlsxReport1
            With LD_Report
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
                .Report.Start(AdvanceSoftware.VBReport.ReportMode.Speed, m_DocmentNm)
                .Report.File()

                Dim LW_index As Integer

                For LW_index = 0 To LD_Rows.Length - 1

                    ' Codes are trimmed before comparing. Sorted codes A, A, B call
                    ' PrintDenpyo("A") at index 0, skip index 1 and call PrintDenpyo("B") at index
                    ' 2.
                    If LW_zenkaiTokuiCd = "***************" Or LW_zenkaiTokuiCd <> LD_Rows(LW_index)("TOKSK_CD").ToString.Trim Then
                        ' PrintDenpyo shows its own error, so a failure here returns -255 with
                        ' PO_ErrMsg empty.
                        If PrintDenpyo(LD_Rows(LW_index)("TOKSK_CD").ToString.Trim) < 0 Then
                            GoTo EndRtn
                        End If
                    End If

                    LW_zenkaiTokuiCd = LD_Rows(LW_index)("TOKSK_CD").ToString.Trim

                    ' Progress advances once per selected slip, not per customer; a cancel returns
                    ' -255 with a message.
                    If m_frmSyori IsNot Nothing Then
                        m_frmSyori.CountUp(0)
                        Application.DoEvents()
                        If m_frmSyori.CancelClicked = True Then
                            PO_ErrMsg = "処理を中止しました。"
                            GoTo EndRtn
                        End If
                    End If

                Next

                ' Ends the report on success. The Finally block calls Page.End and Report.End
                ' again, each in its own Try, so an early exit still closes the report and errors
                ' from a repeated call are ignored.
                .Report.End()
            End With

            PrintData = 0

EndRtn:
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                     New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                     New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name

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
    End Function

    ''' <summary>
    ''' 得意先ごとの伝票出力
    ''' </summary>
    ''' <param name="PI_TOKSK_CD"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function PrintDenpyo(ByVal PI_TOKSK_CD As String) As Integer
        ' Returns 0 when the customer has no detail rows (no page is produced) or after all its
        ' pages are written, and -255 on error after showing the message.
        PrintDenpyo = -255

        Dim LW_ErrMsg As String = ""
        Dim LD_Report As AdvanceSoftware.VBReport.CellReport
        Dim LD_Rows() As DataRow

        '２列目使用時の明細行
        Dim LW_meisaiCol As Integer
        '２ページ目以降の明細行目
        Dim LW_meisaiRow As Integer
        Dim LW_PageNo As Integer
        '前行の売上日・伝票No
        Dim LW_zenkaiMEISAI_NM_YMD As String = ""
        Dim LW_zenkaiMEISAI_NM_DEN_NO As String = ""


        Try
            LD_Report = XlsxReport1

            ' Single quotes are doubled for the DataTable filter, so code O'K becomes 'O''K'. Rows
            ' are ordered by slip number, then line number.
            LD_Rows = m_dtMeisai.Select("TOKSK_CD ='" & PI_TOKSK_CD.Replace("'", "''") & "'", "DEN_NO ASC, LINE_NO ASC")

            If LD_Rows Is Nothing OrElse LD_Rows.Length = 0 Then
                'エラーとしない
                PrintDenpyo = 0
                Exit Try
            End If

            'ページをまたぐ場合などでは売上伝票が同じなら
            '同じ伝票No.は１度しか表示しない

            '最初のページ
            LW_PageNo = 1
            ' The header of the first page comes from the customer's first detail row.
            MakeNewPage(LW_PageNo, LD_Rows(0))
            ' LW_meisaiRow counts details across all pages of this customer, starting at 1;
            ' LW_meisaiCol is the detail offset on the current page, starting at 0.
            LW_meisaiRow = 1

            Dim LW_rowIndex As Integer
            For LW_rowIndex = 0 To LD_Rows.Length - 1
                Dim LD_Row As DataRow

                ' A new page starts once LW_meisaiRow reaches m_meisaiCntArr × page + 1, except on
                ' the line numbered gunyTAX_LAST_LINE_NO, which stays on the current page. With
                ' m_meisaiCntArr 10, details 1 to 10 fill page 1 and the 11th opens page 2 with
                ' the offset reset to 0.
                LD_Row = LD_Rows(LW_rowIndex)
                '２ページ目以降の1行目
                If LW_rowIndex <> 0 AndAlso LW_meisaiRow >= m_meisaiCntArr * LW_PageNo + 1 _
                   AndAlso CInt(LD_Row("LINE_NO")) <> gunyTAX_LAST_LINE_NO Then
                    LW_PageNo += 1
                    MakeNewPage(LW_PageNo, LD_Row)
                    LW_meisaiCol = 0
                End If

                ' The first detail on each page (offset 0) always prints No 1, its date and its
                ' slip number, even when they repeat the row before the break. Later details blank
                ' a date or slip number equal to the previous row.
                With LD_Report
                    '明細開始------------------------------------------------------------------------------------------
                    '
                    If LW_meisaiCol < 2 Then
                        'No
                        .Cell("**明細_NO", 0, LW_meisaiCol).Value = 1

                        '売上日
                        .Cell("**明細_売上日", 0, LW_meisaiCol).Value = Com06_DayFmt(CStr(LD_Row("DEN_YMD")).Trim())

                        '伝票№
                        .Cell("**明細_売上伝票NO", 0, LW_meisaiCol).Value = CStr(LD_Row("DEN_NO")).Trim()

                    Else
                        'No
                        .Cell("**明細_NO", 0, LW_meisaiCol).Value = CInt(LW_meisaiCol / 2) + 1

                        '改行（同日付は省略）
                        If LW_zenkaiMEISAI_NM_YMD <> Com06_DayFmt(CStr(LD_Row("DEN_YMD")).Trim()) Then
                            ' No is offset / 2 + 1 and offsets are always even, so a slip with
                            ' three lines on one page prints No 1, 2, 3, with the date and slip
                            ' number only on the first.
                            .Cell("**明細_売上日", 0, LW_meisaiCol).Value = Com06_DayFmt(CStr(LD_Row("DEN_YMD")).Trim())
                        Else
                            .Cell("**明細_売上日", 0, LW_meisaiCol).Value = ""
                        End If
                        '改行（同伝票No.は省略）
                        If LW_zenkaiMEISAI_NM_DEN_NO <> CStr(LD_Row("DEN_NO")).Trim() Then
                            .Cell("**明細_売上伝票NO", 0, LW_meisaiCol).Value = CStr(LD_Row("DEN_NO")).Trim()
                        Else
                            .Cell("**明細_売上伝票NO", 0, LW_meisaiCol).Value = ""
                        End If
                    End If
                    ' Updated after every row, including offset 0, so the next row compares
                    ' against this one.
                    LW_zenkaiMEISAI_NM_YMD = Com06_DayFmt(CStr(LD_Row("DEN_YMD")).Trim())
                    LW_zenkaiMEISAI_NM_DEN_NO = CStr(LD_Row("DEN_NO")).Trim()

                    '種別
                    .Cell("**明細_商品種別", 0, LW_meisaiCol).Value = CStr(LD_Row("HIN_SYU_RM")).Trim()

                    '品№が空白なら品コードを

                    If CStr(LD_Row("OUTHIN_CD")).Trim() = "" Then
                        ' A blank OUTHIN_CD falls back to HIN_CD.
                        .Cell("**明細_商品コード", 0, LW_meisaiCol).Value = CStr(LD_Row("HIN_CD")).Trim()
                    Else
                        .Cell("**明細_商品コード", 0, LW_meisaiCol).Value = CStr(LD_Row("OUTHIN_CD")).Trim()
                    End If

                    ' The product name falls back the same way, from OUTHIN_NM1 to HIN_NM1.
                    If CStr(LD_Row("OUTHIN_NM1")).Trim() = "" Then
                        '商品
                        .Cell("**明細_品名１", 0, LW_meisaiCol).Value = CStr(LD_Row("HIN_NM1")).Trim()
                    Else
                        '商品
                        .Cell("**明細_品名１", 0, LW_meisaiCol).Value = CStr(LD_Row("OUTHIN_NM1")).Trim()
                    End If

                    '規格
                    .Cell("**明細_規格型番", 0, LW_meisaiCol).Value = CStr(LD_Row("KIKAKU")).Trim

                    ' Unit and quantity are left blank for the line numbered gunyTAX_LAST_LINE_NO
                    ' and for DENKU_CD "590". Quantity is also blank when SUR is zero.
                    If CInt(LD_Row("LINE_NO")) <> gunyTAX_LAST_LINE_NO _
AndAlso CStr(LD_Row("DENKU_CD")) <> "590" Then

                        ''単位正式名称
                        .Cell("**明細_単位名称", 0, LW_meisaiCol).Value = CStr(LD_Row("TANI_NM")).Trim

                        ''数量
                        If CDec(LD_Row("SUR")) <> 0 Then
                            ' m_Joken.SurInjiDecZero chooses the quantity format: Zero uses
                            ' ToEffectiveDigit_Zero, Space uses ToEffectiveDigit, and any other
                            ' value depends on gKetaSUR_SYOSU_DISP.
                            Select Case m_Joken.SurInjiDecZero
                                Case enmInjiDecimalZero.Zero
                                    '無条件にゼロを出す、ゼロならゼロ
                                    .Cell("**明細_売上数量", 0, LW_meisaiCol).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(LD_Row("SUR").ToString(), gKetaSUR_SYOSU_DISP))

                                Case enmInjiDecimalZero.Space
                                    '無条件にゼロJは出さない、ゼロならゼロ
                                    .Cell("**明細_売上数量", 0, LW_meisaiCol).Value = Com06.ToCurrency(Com06.ToEffectiveDigit(LD_Row("SUR").ToString(), gKetaSUR_SYOSU_DISP))

                                ' When decimals are shown, trailing zeros and then the dot are
                                ' trimmed. "12.50" becomes "12.5", and "100.00" becomes "100",
                                ' because trimming zeros stops at the dot.
                                Case Else
                                    '0桁ならゼロを出す
                                    If gKetaSUR_SYOSU_DISP = 0 Then
                                        .Cell("**明細_売上数量", 0, LW_meisaiCol).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(LD_Row("SUR").ToString(), gKetaSUR_SYOSU_DISP))

                                    Else
                                        '必要なら末尾ゼロ＆小数点を削る
                                        .Cell("**明細_売上数量", 0, LW_meisaiCol).Value = Com06.ToCurrency(Com06.ToEffectiveDigit_Zero(LD_Row("SUR").ToString(), gKetaSUR_SYOSU_DISP)).TrimEnd(New Char() {"0"c}) _
                                                                      .TrimEnd(New Char() {"."c})

                                    End If
                            End Select
                        End If
                    End If

                    '貸出日数
                    .Cell("**明細_日数", 0, LW_meisaiCol).Value = CStr(LD_Row("KIKAN")).Trim

                    '備考１
                    .Cell("**明細_備考1", 0, LW_meisaiCol).Value = CStr(LD_Row("BIKOU")).Trim

                    '備考２
                    .Cell("**明細_備考2", 0, LW_meisaiCol).Value = CStr(LD_Row("BIKOU2")).Trim

                    ' Each detail advances the offset by 2, so the k-th detail on a page (counting
                    ' from 0) writes at offset 2k.
                    LW_meisaiCol += 2
                    LW_meisaiRow += 1
                    '明細終了------------------------------------------------------------------------------------------
                End With
            Next

            ' Closes this customer's last page; the next customer starts again at page 1 through
            ' Page.Start.
            With LD_Report
                .Page.End()
            End With

            PrintDenpyo = 0
EndRtn:
        Catch ex As Exception
            LW_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                     New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                     New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If LW_ErrMsg <> "" Then
                MessageBox.Show(LW_ErrMsg, "得意先ご案内", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' 新しいページを作る
    ''' </summary>
    ''' <param name="PI_PageNo"></param>
    ''' <param name="PI_dr"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeNewPage(ByVal PI_PageNo As Integer, ByVal PI_dr As DataRow) As Boolean
        ' Page 1 starts a page from sheet m_shtNm; later pages continue with Page.Next. Every
        ' header cell is written again on each page.
        MakeNewPage = False


        Dim LD_Cell As AdvanceSoftware.VBReport.CellReport
        LD_Cell = XlsxReport1

        With LD_Cell
            If PI_PageNo = 1 Then
                .Page.Start(m_shtNm, "1")
            Else
                .Page.Next(True)
            End If

            .Page.Repeat(1, m_pageRowArr)

            ' Page numbers restart at 1 for each customer.
            .Cell("**ページ番号", 0, 0).Value = "ﾍﾟｰｼﾞ：" & PI_PageNo
            ' Format with an empty pattern returns the text unchanged; invariant culture keeps the
            ' year Gregorian.
            .Cell("**出力日", 0, 0).Value = Format(Now.ToString("yyyy年MM月dd日", System.Globalization.DateTimeFormatInfo.InvariantInfo), "")


            ' Company, customer and address fields come from the detail row passed in, which is
            ' the first row of the page.
            .Cell("**自社名").Value = CStr(PI_dr.Item("C_KAISYA_NM")).Trim

            '印字文字
            .Cell("**印字文字１").Value = CStr(PI_dr.Item("PRINT_MOJI1"))
            .Cell("**印字文字２").Value = CStr(PI_dr.Item("PRINT_MOJI2"))
            .Cell("**印字文字３").Value = CStr(PI_dr.Item("PRINT_MOJI3"))

            .Cell("**得意先_コード", 0, 0).Value = "(" & CStr(PI_dr.Item("TOKSK_CD")).Trim & ")"


            .Cell("**得意先_名称１＋２＋敬称", 0, 0).Value = CStr(PI_dr.Item("TOKSK_NM1")).Trim _
                                          & " " & CStr(PI_dr.Item("TOKSK_NM2")).Trim _
                                          & " " & CStr(PI_dr.Item("TOKSK_KEISYO_NM")).Trim


            .Cell("**得意先_郵便番号").Value = CStr(PI_dr.Item("POST_NO")).Trim
            .Cell("**得意先_住所１").Value = CStr(PI_dr.Item("ADR1")).Trim
            .Cell("**得意先_住所２").Value = CStr(PI_dr.Item("ADR2")).Trim
            .Cell("**得意先_名称１").Value = CStr(PI_dr.Item("TOKSK_NM1")).Trim
            .Cell("**得意先_名称２").Value = CStr(PI_dr.Item("TOKSK_NM2")).Trim

            ' With a blank NM2, the honorific follows NM1 on the first line and the second line is
            ' a single space; otherwise the honorific follows NM2 on the second line.
            If CStr(PI_dr.Item("TOKSK_NM2")).Trim = "" Then
                .Cell("**得意先_名称_１段目＋敬称").Value = CStr(PI_dr.Item("TOKSK_NM1")).Trim & " " & CStr(PI_dr.Item("TOKSK_KEISYO_NM")).Trim
                .Cell("**得意先_名称_２段目＋敬称").Value = " "
            Else
                .Cell("**得意先_名称_１段目＋敬称").Value = CStr(PI_dr.Item("TOKSK_NM1")).Trim
                .Cell("**得意先_名称_２段目＋敬称").Value = CStr(PI_dr.Item("TOKSK_NM2")).Trim & " " & CStr(PI_dr.Item("TOKSK_KEISYO_NM")).Trim
            End If
            .Cell("**得意先_敬称").Value = CStr(PI_dr.Item("TOKSK_KEISYO_NM")).Trim

            .Cell("**得意先_コード").Value = "( " & CStr(PI_dr.Item("TOKSK_CD")).Trim & " )"
            .Cell("**得意先_電話番号").Value = CStr(PI_dr.Item("TELNO")).Trim
            .Cell("**得意先_FAX番号").Value = CStr(PI_dr.Item("FAXNO")).Trim

            '案内文
            .Cell("**案内文１", 0, 0).Value = m_Joken.Annai1
            .Cell("**案内文２", 0, 0).Value = m_Joken.Annai2
            .Cell("**案内文３", 0, 0).Value = m_Joken.Annai3
            .Cell("**案内文４", 0, 0).Value = m_Joken.Annai4
            .Cell("**案内文５", 0, 0).Value = m_Joken.Annai5

            '事業所名
            .Cell("**事業所名", 0, 0).Value = CStr(PI_dr.Item("JIGYOU_NM")).Trim

            ''売上日範囲
            .Cell("**売上日範囲", 0, 0).Value = "下記は、" & Com06.ToYMDFormat(txtDenYmdFr.Text, Com06.FORMAT_DATE_TYPE.JP_YMD) & "～" & Com06.ToYMDFormat(txtDenYmdTo.Text, Com06.FORMAT_DATE_TYPE.JP_YMD) & "までのご利用実績です"

        End With
    End Function

    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        ' Every VBReport error event is passed to Com02_JudgeVBReportError with the report object.
        Call Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

    ''' <summary>
    ''' INIファイルを読込む
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReadIni() As Integer
        Dim LW_ErrMsg As String = ""

        ReadIni = -255

        Try
            ' Returns 0 without reading; the constructor reads the INI keys directly.
            ReadIni = 0

            GoTo EndRtn

EndRtn:
        Catch ex As Exception
            LW_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                      New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                      New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If LW_ErrMsg <> "" Then
                MessageBox.Show(LW_ErrMsg, "得意先ご案内", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' INIファイルを書込む
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function WriteIni() As Integer
        Dim LW_ErrMsg As String = ""

        WriteIni = -255

        Try
            ' Returns 0 without writing; FormClosing writes the INI keys directly.
            WriteIni = 0

            GoTo EndRtn

EndRtn:
        Catch ex As Exception
            LW_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                      New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                      New System.Diagnostics.StackTrace().GetFrame(0).GetMethod.Name

        Finally
            If LW_ErrMsg <> "" Then
                MessageBox.Show(LW_ErrMsg, "得意先ご案内", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' 全選択ボタン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnAllChoose_Click(sender As Object, e As EventArgs) Handles btnAllChoose.Click
        ' Adds one range starting at row 0, column 0, spanning the sheet's row count and
        ' enmCol.InpmanRm (12) columns. F10 uses only its rows, so every listed slip is printed.
        spdBody.ActiveSheet.AddSelection(0, 0, spdBody_Sheet1.Rows.Count, enmCol.InpmanRm)
    End Sub

    ''' <summary>
    ''' 全解除
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnAllCancel_Click(sender As Object, e As EventArgs) Handles btnAllCancel.Click
        ' After clearing, F10 reports that nothing is selected.
        spdBody.ActiveSheet.Models.Selection.ClearSelection()
    End Sub

    ''' <summary>
    ''' 日付範囲チェック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtYmdFr_Validated(sender As Object, e As EventArgs) Handles _chgDateFromBox2.Validated, txtHaitYmdFr.Validated, txtStartYmdFr.Validated, txtEndYmdFr.Validated
        ' Handles the From boxes for update, delivery, start and return dates; the sales-date From
        ' box is not in this list. Any sender not matched below is treated as the update-date box.
        Dim LW_YmdFr As Ctl_GcColorDate
        Dim LW_YmdTo As Ctl_GcColorDate

        If sender Is txtHaitYmdFr Then
            LW_YmdFr = txtHaitYmdFr
            LW_YmdTo = txtHaitYmdTo
        ElseIf sender Is txtStartYmdFr Then
            LW_YmdFr = txtStartYmdFr
            LW_YmdTo = txtStartYmdTo
        ElseIf sender Is txtEndYmdFr Then
            LW_YmdFr = txtEndYmdFr
            LW_YmdTo = txtEndYmdTo
        Else
            LW_YmdFr = _chgDateFromBox2
            LW_YmdTo = _chgDateToBox2
        End If

        ' AndAlso binds tighter than OrElse: the From value is copied into To when To is blank, or
        ' when To is earlier than the trimmed From. A blanked From leaves a filled To unchanged.
        If LW_YmdTo.Text.Trim = "" OrElse LW_YmdTo.Text.Trim <> "" AndAlso LW_YmdTo.Text < Trim(LW_YmdFr.Text) Then
            LW_YmdTo.Text = LW_YmdFr.Text
        End If
    End Sub

End Class
