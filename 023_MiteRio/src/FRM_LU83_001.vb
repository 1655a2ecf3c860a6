''' <summary>
''' Filters rows by closing-date range, code range, two balance check boxes, a division combo and a
''' sort choice, then loads them into m_ds through GetMisyuData. The rows are laid into spdMain with
''' a subtotal row after each run of equal TOKSK_NM and a final grand total. Double-clicking a data
''' row launches the sales entry executable with that row's hidden DataNo, then polls the
''' active-program table for its window. F10 copies the grid into an Excel template through
''' XlsxReport1 for preview or printing, and F11 exports the grid directly. Filters, window geometry
''' and the preview flag round-trip through the per-program ini between the constructor and
''' FormClosing.
''' </summary>
Public Class FRM_LU83_001
    Inherits FRM_COM01_001

    '定数定義-----------------------------------------------------------------------------
    Private Const C_STYLENAME_TEXT As String = "styText"
    ''' <summary>
    ''' Named styles registered on spdMain by SetSpdDefine and applied per cell by ShowData and
    ''' AddSpread_Gokei. Every row first gets the left text style; DenNo is then switched to the
    ''' right-aligned text style and the three amount columns to the currency style.
    ''' </summary>
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrency"
    ''' <summary>
    ''' Key for the permission lookup in the constructor, the on-screen and other-terminal checks
    ''' before launching, and the handle polling in ReadPgHandle, so all of these work on the same
    ''' program ID.
    ''' </summary>
    Private Const C_URIINP_PGID As String = "D11"             '売上入力プログラムID
    Private Const C_URIINP_EXENAME As String = "FkHb_D11.exe" '売上入力実行ファイル名
    ''' <summary>
    ''' Also serves as the caption of every message box here, the report and sheet name passed to
    ''' XlsxReport1 and the preview, and the sheet name given to the direct Excel export.
    ''' </summary>
    Const C_XLS_SHEET_NM As String = "未収売上確認表"
    ''' <summary>
    ''' Template layout copied into the m_Design_* fields by PrintCommon: output starts at row
    ''' offset 5, each grid row uses 1 template row, 13 columns get borders and a page holds 41
    ''' rows. With these numbers KaiPage breaks once 5 plus the page's written row count reaches 41,
    ''' so a page carries 36 grid rows.
    ''' </summary>
    Const C_DSN_START_ROW As Integer = 5
    Const C_DSN_ROWS As Integer = 1
    Const C_DSN_COLS As Integer = 13
    Const C_DSN_PAGEROW As Integer = 41

    Public Const C_XLS_CONVERT_FILENM As String = "\SeldaFen_HenkanMacro.xlsm"  'EXCEL変換マクロ
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"   'EXCEL変換マクロ名

    ''' <summary>
    ''' Screen state set by SubChangeMode: InitErr after a failed Load, Init after a normal Load,
    ''' Hyoji after a search has filled the grid.
    ''' </summary>
    Private Enum MyMode
        InitErr = 0
        Init
        Hyoji
    End Enum

    ''' <summary>
    ''' Column indexes of spdMain; ShowData, AddSpread_Gokei and PrintData address cells only
    ''' through these values. The currency style is applied from NyuKin to HikiKin as one range, so
    ''' anything placed between them would also get that style. DataNo is hidden but holds the value
    ''' read on double-click.
    ''' </summary>
    Private Enum enmCol As Integer
        DataNo = 0
        TokskCd
        TokskNm
        DenNo
        TanRm
        DenYmd
        SimeType
        SimeYmd
        KaisyuYmd
        KaisyuNm
        UriKin
        MaxNyuYmd
        NyuKin
        HikiKin
        ListEnd
    End Enum

    'モジュール変数定義-------------------------------------------------------------------
    Private m_mode As MyMode                '画面モード
    ''' <summary>
    ''' Permission class of the sales entry program for the current input person, filled by
    ''' FK01_GetKengen in the constructor; a double-click launches only when it allows editing or
    ''' viewing.
    ''' </summary>
    Private m_nKyokaKbn_UriInp As Integer      '売上入力PGの許可区分
    ''' <summary>
    ''' Full path of the sales entry executable, built once in the constructor from
    ''' FK01.gstrExeDirNm and C_URIINP_EXENAME and passed to Process.Start.
    ''' </summary>
    Private m_exePath_UriInp As String      '売上入力PGの実行パス

    ''' <summary>
    ''' Result of the last search. GetData disposes and recreates it on each search, and ShowData
    ''' reads only its first table.
    ''' </summary>
    Private m_ds As DataSet
    ''' <summary>
    ''' Condition summary rebuilt from the controls before each output and written into the report's
    ''' condition cell on every page. PrintCommon joins items on one line with Append, while
    ''' SubF11Syori puts each on its own line with AppendLine.
    ''' </summary>
    Private m_prtJoken As New System.Text.StringBuilder

    '印刷用
    Private m_xlsOutRowCount As Integer
    ''' <summary>
    ''' Template file name, looked up under gstrXlsDirNm. SubF10Syori and PrintCommon both stop with
    ''' a message naming the full path when the file is missing.
    ''' </summary>
    Public m_ExcelTemplateNm As String
    ''' <summary>
    ''' Layout values read by PrintData, KaiPage and PrintKeisen. PrintCommon sets them from the
    ''' C_DSN_* constants, so they are zero until the first print starts.
    ''' </summary>
    Private m_Design_StartRow As Integer
    Private m_Design_Rows As Integer
    Private m_Design_Cols As Integer
    Private m_Design_PageRow As Integer
    Private m_Design_ShtNm As String

    ''' <summary>
    ''' Running totals for the current TOKSK_NM group and for all rows. ShowData resets both and
    ''' adds every data row to each; AddSpread_Gokei writes one or the other as a total row.
    ''' </summary>
    Private m_grpKei As KeiStruct
    Private m_souKei As KeiStruct

    '構造体定義-------------------------------------------------------------------
    Public Structure KeiStruct
        Dim TokskNm As String
        Dim UriKinKei As Decimal
        Dim NyuKinKei As Decimal
        Dim HikiKinKei As Decimal
        ''' <summary>
        ''' Resets the name and the three sums. Calling it on the m_grpKei field clears that field
        ''' in place, whereas a KeiStruct assigned to a local variable is a separate copy, as in
        ''' AddSpread_Gokei.
        ''' </summary>
        Public Sub Initialize()
            TokskNm = ""
            UriKinKei = 0
            NyuKinKei = 0
            HikiKinKei = 0
        End Sub
    End Structure

    ''' <summary>
    ''' Restores layout and filters in a fixed order: window geometry and preview flag from the ini,
    ''' template name, grid styles, sales entry permission and executable path, default filter
    ''' values, and finally ini overrides for the filters. A failing step exits early and leaves the
    ''' later defaults unapplied. Any message left in strMsg is shown and the DialogResult is set to
    ''' Abort.
    ''' </summary>
    Public Sub New()

        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Dim strMsg As String = ""
        Dim strWk As String = ""
        Try
            Me.Text = lblFrmTitle.Text

            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill

            ' WindowState is stored with the same string conversion used here, so the text
            ' comparison matches what FormClosing wrote. A maximized form skips the size restore.
            ' A stored minimized state restores nothing, so the form opens at its designer size
            ' rather than minimized.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strWk) = C_OK And strWk <> "" Then
                If strWk = CStr(FormWindowState.Maximized) Then
                    'フォームを最大化するときは
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strWk <> CStr(FormWindowState.Minimized) Then
                    'サイズ復元
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWk) = C_OK And strWk <> "" Then
                        Me.Width = CInt(strWk)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWk) = C_OK And strWk <> "" Then
                        Me.Height = CInt(strWk)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strWk) = C_OK And strWk <> "" Then
                        Me.Top = CInt(strWk)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWk) = C_OK And strWk <> "" Then
                        Me.Left = CInt(strWk)
                    End If
                End If
            End If

            ' Preview stays on unless the ini explicitly holds "0"; a missing key or a failed read
            ' leaves it checked.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", strWk) = C_OK And strWk = "0" Then
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            ' Excel出力時のテンプレートファイル名
            m_ExcelTemplateNm = "SeldaFen_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            ' m_Joken holds the search conditions. GetData copies the controls into it, and the
            ' output condition text reads its dates back. It is initialized before the division
            ' combo is filled below, which selects its entry from m_Joken.JigyouCd.
            m_Joken.Initialize()
            ReadIni()

            ' Docking is laid out from the back of the z-order forward. After these three calls
            ' the title and footer panels claim their edges first, and pnl1, docked Fill, takes
            ' the remaining area.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            '初期処理
            spdMain.Visible = False
            spdMain.Dock = DockStyle.Fill

            ' SetSpdDefine shows its own message and leaves strMsg here empty, so this early exit
            ' does not set DialogResult to Abort; the filters below keep their designer values.
            If SetSpdDefine() <> C_OK Then
                Exit Sub
            End If

            '売上入力PGの権限取得
            If Not FK01.FK01_GetKengen(C_URIINP_PGID, FK01.gstrInpMan, m_nKyokaKbn_UriInp, strMsg) = C_OK Then
                Exit Sub
            End If

            '売上入力PGの実行フルパス生成
            Call Com05_PathBuild(FK01.gstrExeDirNm, C_URIINP_EXENAME, m_exePath_UriInp)

            ' The default range covers the current month. The From box gets the current year and
            ' month followed by "01"; the To box gets year, month and "99" passed through
            ' Com06_99toDD. Both are invariant-culture texts, so they compare digit by digit in
            ' FncErrCheck.
            txtSimeYmdFr.Text = Now.ToString("yyyyMM", Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
            txtSimeYmdTo.Text = Com06_99toDD(Format(Now.ToString("yyyyMM", Globalization.DateTimeFormatInfo.InvariantInfo) & "99", ""))

            chkZanAri.Checked = True
            chkZanNasi.Checked = True

            txtTokskCdFr.Text = ""
            lblTokskRmFr.Text = ""
            txtTokskCdTo.Text = ""
            lblTokskRmTo.Text = ""

            ' Fills the division combo and then selects the entry matching m_Joken.JigyouCd;
            ' GetData later reads the selected item's Tag as the division code.
            Call FK04_SetCombo_Jigyou(True, strMsg, cboJigyou)
            FK04_GetComboSelectIndex(CObj(cboJigyou), m_Joken.JigyouCd, True, -1, 0)

            radSortCd.Checked = True

            ' These keys overwrite the defaults whenever the read succeeds, even with an empty
            ' value, so a blank range saved on closing comes back blank rather than as the current
            ' month.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "txtSimeYmdFr", strWk) = C_OK Then
                txtSimeYmdFr.Text = strWk
            End If
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "txtSimeYmdTo", strWk) = C_OK Then
                txtSimeYmdTo.Text = strWk
            End If
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "chkZanAri", strWk) = C_OK Then
                If strWk = "0" Then
                    chkZanAri.Checked = False
                Else
                    chkZanAri.Checked = True
                End If
            End If
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "chkZanNasi", strWk) = C_OK Then
                If strWk = "0" Then
                    chkZanNasi.Checked = False
                Else
                    chkZanNasi.Checked = True
                End If
            End If
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "txtTokskCdFr", strWk) = C_OK Then
                txtTokskCdFr.Text = strWk
            End If
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "txtTokskCdTo", strWk) = C_OK Then
                txtTokskCdTo.Text = strWk
            End If
            ' Runs after the restored codes are placed into the two code boxes, so it acts on the
            ' ini values rather than the blanks set above.
            txtTokskCdFr.CdCheck()
            txtTokskCdTo.CdCheck()

            ' "1" selects the kana sort and any other stored value selects the code sort, matching
            ' the "0"/"1" written by FormClosing.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "radSort", strWk) = C_OK Then
                If strWk = "1" Then
                    radSortKana.Checked = True
                Else
                    radSortCd.Checked = True
                End If
            End If


        Catch ex As Exception
            ' A StackTrace created inside the catch block has the current method as frame 0, so
            ' the message names this method and its class. Every handler here builds its error
            ' text the same way.
            Dim objStackFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
            Exit Sub
        Finally
            ' Shown on any failure, including messages returned by called helpers; Abort tells the
            ' opener the form did not initialize.
            If strMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Registers this window as the active program before anything is enabled. A failure returns a
    ''' message that puts the screen into InitErr, which hides pnl1 and marks F5 through F11 out of
    ''' use.
    ''' </summary>
    Private Sub FRM_LU83_001_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim strMsg As String = ""

        Try

            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsg) < C_OK Then
                Exit Sub
            End If

            ' Binds this form's function keys through GcShortcut1 before the mode change enables
            ' or disables the matching buttons.
            Call SetShortcuts(Me, GcShortcut1, Nothing, True)

            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
            Exit Sub
        Finally
            If strMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Saves under the same keys the constructor reads, then calls WriteIni. Geometry is saved
    ''' as-is even when the form is maximized or minimized, because the constructor ignores the size
    ''' in those states.
    ''' </summary>
    Private Sub FRM_LU83_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        FK01_WriteOpeLog("終了", "")

        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CType(Me.WindowState, String))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CType(Me.Width, String))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CType(Me.Height, String))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CType(Me.Top, String))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CType(Me.Left, String))

        ' Stored as "1" or "0"; the constructor treats only "0" as off.
        If chkPreview.Checked = True Then
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "txtSimeYmdFr", txtSimeYmdFr.Text.Trim)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "txtSimeYmdTo", txtSimeYmdTo.Text.Trim)
        If chkZanAri.Checked Then
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "chkZanAri", "1")
        Else
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "chkZanAri", "0")
        End If

        If chkZanNasi.Checked Then
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "chkZanNasi", "1")
        Else
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "chkZanNasi", "0")
        End If

        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "txtTokskCdFr", txtTokskCdFr.Text.Trim)
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "txtTokskCdTo", txtTokskCdTo.Text.Trim)

        ' "0" is written for the code sort and "1" for the kana sort, the values the constructor
        ' tests.
        If radSortCd.Checked Then
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "radSort", "0")
        Else
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "radSort", "1")
        End If

        Call WriteIni()

    End Sub

    'レイアウト変更時のバグ対策
    Private Sub FRM_LU83_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Keys are ignored while a custom drop-down is open, so Enter can pick an entry, and while
        ' the form is disabled during a search or print.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub
        If Me.Enabled = False Then Exit Sub

        ' Enter on chkPreview is consumed and moves focus forward instead of reaching the check
        ' box. F1 starts the same search as the button, with FncErrCheck still applied.
        Select Case e.KeyCode
            Case Keys.Enter
                Select Case Me.ActiveControl.Name
                    Case "chkPreview"
                        e.Handled = True
                        Me.SelectNextControl(chkPreview, True, True, True, True)
                    Case Else
                End Select
            Case Keys.F1
                e.Handled = True
                Call btnSearch_Click(Nothing, Nothing)
        End Select


    End Sub

#Region "コントロール"
    ''' <summary>
    ''' Prepares spdMain once from the constructor: sheet options, the three named styles used for
    ''' every row, and the hidden DataNo column. Any failing style call jumps to ExitPoint with
    ''' C_ERROR after its message has been shown.
    ''' </summary>
    Private Function SetSpdDefine() As Integer

        Dim strMsg As String = ""
        Dim intRtn As Integer = C_ERROR

        Try

            spdMain.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Top

            Call SetFocusIndicator(spdMain)
            Call ChangeInputmap(spdMain)

            Dim sheet1 As FarPoint.Win.Spread.SheetView = spdMain.ActiveSheet
            ' With R1C1 referencing and the row header hidden, only the data columns are visible.
            sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.Normal
            sheet1.RowHeader.Visible = False

            If AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, strMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> C_OK Then GoTo ExitPoint

            If AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_RIGHT, strMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> C_OK Then GoTo ExitPoint

            ' Currency style with 0 decimal places and a range of plus or minus 99999999999999,
            ' covering the amounts written by ShowData and the total rows.
            If AddNamedStyle_Currency(spdMain, C_STYLENAME_CURRENCY, 0, -99999999999999.0, 99999999999999.0, True, strMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> C_OK Then GoTo ExitPoint

            ' DataNo stays in the sheet but hidden. The double-click handler reads it, and total
            ' rows leave it blank.
            spdMain.ActiveSheet.Columns(enmCol.DataNo).Visible = False

            intRtn = C_OK

        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
        Finally
            If strMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

ExitPoint:
        Return intRtn

    End Function
#End Region

#Region "詳細設定"
    ''' <summary>
    ''' Opens FRM_LU83_002 modally; only an OK result reruns the search with the current filters.
    ''' The child form is disposed in Finally whatever the outcome.
    ''' </summary>
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click

        Const THIS_METHOD_NAME As String = "btnSyosai_Click"

        Dim strMsg As String = ""
        Dim objChildFrm As FRM_LU83_002 = Nothing

        Try
            objChildFrm = New FRM_LU83_002
            If objChildFrm.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If

            Call btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Return
        Finally
            If strMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If objChildFrm IsNot Nothing Then
                objChildFrm.Dispose()
                objChildFrm = Nothing
            End If
        End Try

    End Sub
#End Region

#Region "検索"
    ''' <summary>
    ''' Validates the filters, clears and hides the grid, fetches through GetData and displays
    ''' through ShowData under the progress dialog, then switches to Hyoji. The form is disabled
    ''' throughout; Finally re-enables it and closes the dialog if an early exit left it open.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click

        Const THIS_METHOD_NAME As String = "btnSearch_Click"
        Dim strMsg As String = ""

        Try

            '第一引数へ選択肢プログラム名、メッセージ１,２を渡す
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' FncErrCheck shows its own message and re-enables the form, so strMsg stays empty and
            ' nothing is shown twice.
            If FncErrCheck() < C_OK Then Exit Sub

            FK01_WriteOpeLog("集計", "請求締日: " & txtSimeYmdFr.Text & " ～ " & txtSimeYmdTo.Text & ", " & "得意先コード: " & txtTokskCdFr.Text & " ～ " & txtTokskCdTo.Text)

            ' Clearing first means a failed or cancelled search leaves an empty, hidden grid
            ' instead of stale rows.
            spdMain.ActiveSheet.RowCount = 0
            spdMain.Visible = False

            '処理中メッセージを表示
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ表示中"})
            ' The dialog gets two step captions. GetData advances index 0 after fetching, and the
            ' display branch below advances index 1; Cancel is checked after each step.
            m_frmSyori.SetBarValue(1, 0, 0)

            If GetData() < C_OK Then Exit Sub

            ' No table gives the zero-result message. A table with no rows shows nothing and,
            ' through SubChangeMode, leaves F10 and F11 out of use because the grid is empty.
            If m_ds.Tables.Count < 1 Then
                strMsg = "集計結果は０件でした。"
                Exit Sub
            ElseIf m_ds.Tables(0).Rows.Count = 0 Then
            Else
                m_frmSyori.SetBarValue(1, 0, 0)

                If ShowData() < C_OK Then Exit Sub
                spdMain.Visible = True

                m_frmSyori.CountUp(1)
                Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    strMsg = "処理を中止しました。"
                    Exit Sub
                End If

                ' Brings the view back to the top-left of row 0 and leaves the active cell on the
                ' hidden DataNo column of row 0.
                spdMain.ActiveSheet.SetActiveCell(0, enmCol.TokskCd)
                spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
                spdMain.ActiveSheet.SetActiveCell(0, enmCol.DataNo)
                spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Bottom, FarPoint.Win.Spread.HorizontalPosition.Right)

            End If

            '処理中メッセージボックスが隠されてしまう不具合対策
            Call FK01_FncToTopGamen(Me.Handle, strMsg)

            ' Closing and clearing the dialog here lets the Finally block's cleanup skip it on the
            ' normal path.
            m_frmSyori.Close()
            m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ' Runs for both the filled and the empty result, so the function keys follow the
            ' grid's row count.
            Call SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
            Exit Sub
        Finally
            ' Errors while closing the dialog are swallowed, so re-enabling the form and showing
            ' the message still happen.
            Try
                If m_frmSyori IsNot Nothing Then
                    Call FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Returns C_OK when the filters are usable. Each failure focuses the offending control,
    ''' re-enables the form and shows the message itself, then clears strMsg so the Finally block
    ''' does not show it again; the result stays C_ERROR.
    ''' </summary>
    Private Function FncErrCheck() As Integer

        Const THIS_METHOD_NAME As String = "FncErrCheck"

        Dim strMsg As String = ""
        Dim intRtn As Integer = C_ERROR

        Try

            '納品日範囲指定チェック
            If Trim(txtSimeYmdFr.Text) <> "" And Trim(txtSimeYmdTo.Text) <> "" Then
                ' Range checks run only when both ends are filled, and they compare the texts.
                ' This matches numeric order for equal-length digit strings: From "0100" with To
                ' "0099" is rejected.
                If txtSimeYmdFr.Text > txtSimeYmdTo.Text Then
                    Me.ActiveControl = txtSimeYmdFr
                    strMsg = "納品日の範囲指定が不正です"
                    GoTo ErrPoint
                End If
            End If

            If Trim(txtTokskCdFr.Text) <> "" And Trim(txtTokskCdTo.Text) <> "" Then
                If txtTokskCdFr.Text > txtTokskCdTo.Text Then
                    Me.ActiveControl = txtTokskCdFr
                    strMsg = "得意先の範囲指定が不正です"
                    GoTo ErrPoint
                End If
            End If

            ' At least one of the two balance boxes must be checked; GetData sends each as 1 or 0.
            If Not chkZanAri.Checked And Not chkZanNasi.Checked Then
                Me.ActiveControl = chkZanAri
                strMsg = "差引残高は１つ以上チェックをしてください。"
                GoTo ErrPoint
            End If


            intRtn = C_OK
            GoTo ExitPoint

ErrPoint:
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            System.Windows.Forms.MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            strMsg = ""

        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
        Finally
            If strMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

ExitPoint:
        Return intRtn

    End Function

    ''' <summary>
    ''' Copies the current controls into m_Joken, replaces m_ds with a fresh DataSet and fills it
    ''' through GetMisyuData. It requires m_frmSyori to exist, since it advances and polls that
    ''' dialog. A cancel click after the fetch returns C_ERROR with the stop message.
    ''' </summary>
    Private Function GetData() As Integer

        Const THIS_METHOD_NAME As String = "GetData"
        Dim strMsg As String = ""
        Dim intRtn As Integer = C_ERROR

        Try

            m_Joken.SimeYmdFr = Trim(txtSimeYmdFr.Text)
            m_Joken.SimeYmdTo = Trim(txtSimeYmdTo.Text)

            ' Each balance box becomes 1 when checked and 0 otherwise; FncErrCheck has already
            ' ensured at least one is 1.
            If chkZanAri.Checked Then
                m_Joken.ZanAri = 1
            Else
                m_Joken.ZanAri = 0
            End If
            If chkZanNasi.Checked Then
                m_Joken.ZanNasi = 1
            Else
                m_Joken.ZanNasi = 0
            End If

            m_Joken.TokskCdFr = Trim(txtTokskCdFr.Text)
            m_Joken.TokskCdTo = Trim(txtTokskCdTo.Text)

            ' The selected combo item's Tag carries the division code, so an entry must be
            ' selected when the search runs.
            m_Joken.JigyouCd = CType(cboJigyou.SelectedItem.Tag, String)

            ' SordTye 0 means code order and 1 means kana order, the same mapping the output
            ' condition text uses.
            If radSortCd.Checked Then
                m_Joken.SordTye = 0
            Else
                m_Joken.SordTye = 1
            End If

            m_frmSyori.SetBarValue(1, 0, 0)
            ' The previous result is disposed before being replaced, so no other code should keep
            ' a reference to an earlier m_ds table.
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet

            ' GetMisyuData fills strMsg on failure, and the Finally block shows it.
            If GetMisyuData(m_ds, strMsg) < C_OK Then GoTo ExitPoint

            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                strMsg = "処理を中止しました。"
                GoTo ExitPoint
            End If

            intRtn = C_OK

        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
        Finally
            If strMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

ExitPoint:
        Return intRtn

    End Function

#End Region

#Region "表示"

    ''' <summary>
    ''' Rebuilds the grid from m_ds.Tables(0) with control-break totals: when TOKSK_NM differs from
    ''' the previous row, a subtotal row for the finished group is appended before the new row.
    ''' Names A, A, B produce A, A, "A 計", B, "B 計", "合 計", so the grid holds the data rows, one row
    ''' per group and one more. The break compares names, not codes, so rows with equal names must
    ''' arrive adjacent.
    ''' </summary>
    Private Function ShowData() As Integer

        Const THIS_METHOD_NAME As String = "ShowData"
        Dim strMsg As String = ""
        Dim intRtn As Integer = C_ERROR

        Try

            Dim dt As DataTable = m_ds.Tables(0)
            Dim sheet1 As FarPoint.Win.Spread.SheetView = spdMain.ActiveSheet
            sheet1.RowCount = 0

            ' Both totals restart at zero for every search.
            m_grpKei.Initialize()
            m_souKei.Initialize()
            Dim nDtRow As Integer = 0

            For i As Integer = 0 To dt.Rows.Count - 1

                If i = 0 Then
                    Call m_grpKei.Initialize()
                    m_grpKei.TokskNm = dt.Rows(i).Item("TOKSK_NM").ToString
                Else
                    ' Each name is compared with the previous data row, so a name that reappears
                    ' after another group starts a new group with its own subtotal.
                    If dt.Rows(i - 1).Item("TOKSK_NM").ToString <> dt.Rows(i).Item("TOKSK_NM").ToString Then
                        If AddSpread_Gokei(False) < C_OK Then GoTo ExitPoint
                        Call m_grpKei.Initialize()
                        m_grpKei.TokskNm = dt.Rows(i).Item("TOKSK_NM").ToString
                    End If
                End If

                ' Each data row is appended at the end and nDtRow is its index; subtotal rows
                ' added by AddSpread_Gokei also raise the row count.
                sheet1.AddRows(sheet1.RowCount, 1)
                nDtRow = sheet1.RowCount - 1

                ' The left text style is set on the whole row first, so the narrower style
                ' assignments after it take precedence for DenNo and the amount columns.
                sheet1.Cells(nDtRow, 0, nDtRow, sheet1.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                sheet1.Cells(nDtRow, enmCol.DenNo).StyleName = C_STYLENAME_TEXT_RIGHT
                sheet1.Cells(nDtRow, enmCol.UriKin).StyleName = C_STYLENAME_CURRENCY
                sheet1.Cells(nDtRow, enmCol.NyuKin, nDtRow, enmCol.HikiKin).StyleName = C_STYLENAME_CURRENCY

                sheet1.Cells(nDtRow, enmCol.DenYmd).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                sheet1.Cells(nDtRow, enmCol.KaisyuYmd).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                sheet1.Cells(nDtRow, enmCol.MaxNyuYmd).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center

                sheet1.Cells(nDtRow, enmCol.DataNo).Text = dt.Rows(i).Item("DATA_NO").ToString
                sheet1.Cells(nDtRow, enmCol.TokskCd).Value = dt.Rows(i).Item("TOKSK_CD").ToString
                sheet1.Cells(nDtRow, enmCol.TokskNm).Value = dt.Rows(i).Item("TOKSK_NM").ToString
                sheet1.Cells(nDtRow, enmCol.SimeType).Text = dt.Rows(i).Item("SIME_TYPE").ToString
                sheet1.Cells(nDtRow, enmCol.DenYmd).Text = Com06_DayFmt(dt.Rows(i).Item("DEN_YMD").ToString)
                ' SIME_YMD and KAISYU_YMD pass through Com06_99toDD before formatting, while
                ' DEN_YMD and MAX_NYU_YMD are formatted directly.
                sheet1.Cells(nDtRow, enmCol.SimeYmd).Text = Com06_DayFmt(Com06_99toDD(dt.Rows(i).Item("SIME_YMD").ToString))
                sheet1.Cells(nDtRow, enmCol.DenNo).Text = dt.Rows(i).Item("DEN_NO").ToString
                ' Amount columns are converted with CType to Decimal, so a database null in
                ' URI_KIN, NYU_KIN or HIKI_KIN raises an exception that ends the display with the
                ' error message.
                sheet1.Cells(nDtRow, enmCol.UriKin).Value = CType(dt.Rows(i).Item("URI_KIN"), Decimal)
                sheet1.Cells(nDtRow, enmCol.TanRm).Value = dt.Rows(i).Item("TAN_RM").ToString
                sheet1.Cells(nDtRow, enmCol.KaisyuYmd).Value = Com06_DayFmt(Com06_99toDD(dt.Rows(i).Item("KAISYU_YMD").ToString))
                sheet1.Cells(nDtRow, enmCol.KaisyuNm).Text = dt.Rows(i).Item("KAISYU_NM").ToString()
                sheet1.Cells(nDtRow, enmCol.MaxNyuYmd).Text = Com06_DayFmt(dt.Rows(i).Item("MAX_NYU_YMD").ToString)
                sheet1.Cells(nDtRow, enmCol.NyuKin).Value = CType(dt.Rows(i).Item("NYU_KIN"), Decimal)
                sheet1.Cells(nDtRow, enmCol.HikiKin).Value = CType(dt.Rows(i).Item("HIKI_KIN"), Decimal)

                ' Each amount goes into both the group total and the grand total, so the grand
                ' total row equals the sum of all subtotal rows.
                m_grpKei.UriKinKei += CType(dt.Rows(i).Item("URI_KIN"), Decimal)
                m_grpKei.NyuKinKei += CType(dt.Rows(i).Item("NYU_KIN"), Decimal)
                m_grpKei.HikiKinKei += CType(dt.Rows(i).Item("HIKI_KIN"), Decimal)

                m_souKei.UriKinKei += CType(dt.Rows(i).Item("URI_KIN"), Decimal)
                m_souKei.NyuKinKei += CType(dt.Rows(i).Item("NYU_KIN"), Decimal)
                m_souKei.HikiKinKei += CType(dt.Rows(i).Item("HIKI_KIN"), Decimal)

            Next

            ' The first call closes the last group, which the loop never closes because it only
            ' closes a group when the next name differs. The second call appends the grand total.
            If AddSpread_Gokei(False) < C_OK Then GoTo ExitPoint
            If AddSpread_Gokei(True) < C_OK Then GoTo ExitPoint

            sheet1 = Nothing

            ' The grid has rows here, so Hyoji enables F10 and F11.
            Call SubChangeMode(MyMode.Hyoji)

            intRtn = C_OK

        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
        Finally
            If strMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

ExitPoint:
        Return intRtn

    End Function

    ''' <summary>
    ''' Appends one total row. False writes m_grpKei, labelled with its name plus " 計", in blue on
    ''' lavender; True writes m_souKei, labelled "合 計", in the shared total colors. Both labels end
    ''' with " 計", which PrintData uses to bold total rows.
    ''' </summary>
    Private Function AddSpread_Gokei(ByVal PI_IsAllKei As Boolean) As Integer

        Const THIS_METHOD_NAME As String = "AddSpread_Gokei"
        Dim strMsg As String = ""
        Dim intRtn As Integer = C_ERROR
        Dim nDtRow As Integer = 0

        Try

            Dim sheet1 As FarPoint.Win.Spread.SheetView = spdMain.ActiveSheet
            sheet1.AddRows(sheet1.RowCount, 1)
            nDtRow = sheet1.RowCount - 1

            sheet1.Cells(nDtRow, 0, nDtRow, sheet1.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
            sheet1.Cells(nDtRow, enmCol.DenNo).StyleName = C_STYLENAME_TEXT_RIGHT
            sheet1.Cells(nDtRow, enmCol.UriKin).StyleName = C_STYLENAME_CURRENCY
            sheet1.Cells(nDtRow, enmCol.NyuKin, nDtRow, enmCol.HikiKin).StyleName = C_STYLENAME_CURRENCY

            ' KeiStruct is a structure, so this holds a copy of the chosen totals and writing the
            ' row leaves the fields unchanged.
            Dim objKeiInfo As KeiStruct
            If PI_IsAllKei Then
                objKeiInfo = m_souKei
                sheet1.Cells(nDtRow, 0, nDtRow, sheet1.ColumnCount - 1).BackColor = gcolorGokeiBack
                sheet1.Cells(nDtRow, 0, nDtRow, sheet1.ColumnCount - 1).ForeColor = gcolorGokeiFore
            Else
                objKeiInfo = m_grpKei
                sheet1.Cells(nDtRow, 0, nDtRow, sheet1.ColumnCount - 1).ForeColor = Color.Blue
                sheet1.Cells(nDtRow, 0, nDtRow, sheet1.ColumnCount - 1).BackColor = Color.Lavender
            End If

            ' DataNo, the codes and the dates are blank on total rows, so a double-click on a
            ' total row stops at the empty DataNo check.
            sheet1.Cells(nDtRow, enmCol.DataNo).Text = ""
            sheet1.Cells(nDtRow, enmCol.TokskCd).Text = ""
            If PI_IsAllKei Then
                sheet1.Cells(nDtRow, enmCol.TokskNm).Text = "合 計"
            Else
                sheet1.Cells(nDtRow, enmCol.TokskNm).Text = objKeiInfo.TokskNm & " 計"
            End If
            sheet1.Cells(nDtRow, enmCol.SimeType).Text = ""
            sheet1.Cells(nDtRow, enmCol.DenYmd).Text = ""
            sheet1.Cells(nDtRow, enmCol.SimeYmd).Text = ""
            sheet1.Cells(nDtRow, enmCol.DenNo).Text = ""
            sheet1.Cells(nDtRow, enmCol.UriKin).Value = objKeiInfo.UriKinKei
            sheet1.Cells(nDtRow, enmCol.TanRm).Text = ""
            sheet1.Cells(nDtRow, enmCol.KaisyuYmd).Text = ""
            sheet1.Cells(nDtRow, enmCol.KaisyuNm).Text = ""
            sheet1.Cells(nDtRow, enmCol.MaxNyuYmd).Text = ""
            sheet1.Cells(nDtRow, enmCol.NyuKin).Value = objKeiInfo.NyuKinKei
            sheet1.Cells(nDtRow, enmCol.HikiKin).Value = objKeiInfo.HikiKinKei

            sheet1 = Nothing
            intRtn = C_OK
        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
        Finally
            If strMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function

#End Region

    ''' <summary>
    ''' F5 to F9 are out of use in every mode, and F10 and F11 are usable only in Hyoji when the
    ''' grid has at least one row. InitErr hides pnl1, Init shows it, and Hyoji shows the grid and
    ''' focuses it.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Const THIS_METHOD_NAME As String = "SubChangeMode"
        Dim strMsg As String = ""

        Try

            Select Case PI_Mode
                Case MyMode.InitErr
                    pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                Case MyMode.Init
                    pnl1.Visible = True

                    '初期モード
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                Case MyMode.Hyoji
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)

                    ' The row count includes total rows, which exist only after ShowData ran, so
                    ' an empty search result keeps printing and export disabled.
                    If spdMain.ActiveSheet.RowCount > 0 Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    End If
                    spdMain.Visible = True

                    Me.ActiveControl = spdMain
                Case Else
                    strMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & CStr(PI_Mode) & "  " & THIS_METHOD_NAME & "プロシージャ"
            End Select

            ' m_mode is set even for an unrecognized value, after the parameter message has been
            ' prepared.
            m_mode = PI_Mode

        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
            Exit Sub
        Finally
            If strMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Launches the sales entry program for the clicked row. The steps are a permission check, an
    ''' empty DataNo check, an already-shown check, an other-terminal check, Process.Start with a
    ''' space-separated argument line, then polling for the new window's handle. The form is
    ''' disabled while this runs, and Finally re-enables it.
    ''' </summary>
    Private Sub spdMain_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick

        Const THIS_METHOD_NAME As String = "spdMain_CellDoubleClick"

        Dim strMsg As String = ""
        Dim lngForeground As IntPtr
        Dim streigyoLine As String
        Dim intRtn As Integer

        Try
            ' Either edit or view permission allows launching.
            If Not (FK01_Kengen_CanEdit(m_nKyokaKbn_UriInp) Or FK01_Kengen_CanSyokai(m_nKyokaKbn_UriInp)) Then Exit Sub

            ' Total rows carry an empty DataNo and are ignored here, so only data rows launch
            ' anything.
            Dim strDenNo As String = Trim(spdMain.ActiveSheet.Cells(e.Row, enmCol.DataNo).Text)
            If strDenNo = "" Then Exit Sub

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '売上入力にコマンドライン引数で（会社コード　起動者名　デン番　）を渡す
            streigyoLine = FK01.gstrKaiCd & " " & FK01.gstrInpMan & " " & FK01.gstrTanmatu & " " & FK01.gstrTanmatuName & " " & "0" & " " & "即時修正" & " " & strDenNo

            '売上入力が開いている状態で再度開けれないようにする
            intRtn = FK01_FncCheckHyojiPG(C_URIINP_PGID, lngForeground, strMsg)
            ' WARNING_CODE_EX means the sales entry screen is already shown on this terminal, and
            ' the user is told to close it first.
            If intRtn < C_OK Then
                GoTo ExitPoint
            ElseIf intRtn = WARNING_CODE_EX Then
                MessageBox.Show("売上入力画面は表示中です。先に売上入力画面を閉じてください", C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                GoTo ExitPoint
            End If

            '現在このプログラムが動作中かどうかチェックする
            Dim strHTanBusyoCd As String = ""
            Dim strFullPath As String = ""
            ' A positive result means the program is running on another terminal, named by
            ' strFullPath in the message; a negative result keeps the message supplied by the
            ' callee.
            intRtn = FK01_FncEntry_PGID(C_URIINP_PGID, strHTanBusyoCd, strFullPath, strMsg, False)
            If intRtn <> C_OK Then
                If intRtn > C_OK Then
                    strMsg = "他の端末で 『" & strFullPath & "』 が起動されているため、" & vbCrLf & "この端末で 『売上入力』 を起動することはできません。"
                End If
                GoTo ExitPoint
            End If

            ' The argument line holds, in order, company code, input person, terminal, terminal
            ' name, "0", a fixed mode word and the DataNo, separated by single spaces.
            Dim p As System.Diagnostics.Process = System.Diagnostics.Process.Start(m_exePath_UriInp, streigyoLine)
            If p Is Nothing Then
                '起動失敗
                strMsg = "プログラムの起動に失敗しました。" & vbCrLf & strMsg
                Exit Sub
            Else
                Dim nTimeOut As Integer = 0

                ' Polls every 100 ms until ReadPgHandle finds a row with a nonzero HWND. Each
                ' WARNING_CODE_EX counts as a miss; after 51 misses, about 5.1 seconds, the loop
                ' ends without a message.
                Do
                    System.Threading.Thread.Sleep(100)

                    intRtn = ReadPgHandle(C_URIINP_PGID, strMsg)
                    Select Case intRtn
                        Case C_OK
                            Exit Do
                        Case WARNING_CODE_EX
                            nTimeOut += 1
                            If nTimeOut > 50 Then
                                '５秒たってもみつからない時
                                Exit Do
                            End If
                        ' Any other result has already been shown by ReadPgHandle, so strMsg is
                        ' cleared to avoid a second message box.
                        Case Else
                            strMsg = ""
                            Exit Sub
                    End Select
                Loop
            End If

        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If
        End Try

ExitPoint:
        Return

    End Sub

    ''' <summary>
    ''' Checks whether C14_ACTIVE_PG has a row with a nonzero HWND for the given program on this
    ''' terminal and company. It returns C_OK when found, WARNING_CODE_EX when the query reports
    ''' Com01Err.Inv, and C_ERROR on an empty ID or a read failure. Errors are shown here and also
    ''' returned in PO_ErrMsg.
    ''' </summary>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = "ReadPgHandle"

        Dim intRtn As Integer = C_ERROR
        Dim objDs As DataSet = Nothing
        Dim strSql As String
        Dim retCd As Com01Def.Com01Err

        Try
            PO_ErrMsg = ""
            ' The ID is trimmed first, so an ID made only of blanks counts as missing.
            PI_PgId = Trim(PI_PgId)
            PO_ErrMsg = ""

            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                GoTo ExitPoint
            End If

            ' Each value is embedded as a literal with single quotes doubled, so a quote in an ID
            ' or code stays inside its literal.
            strSql = ""
            strSql &= "SELECT HWND FROM C14_ACTIVE_PG "
            strSql &= " WHERE"
            strSql &= "   HWND <> 0 AND "
            strSql &= "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSql &= "   TANID = '" & Replace(FK01.gstrTanmatu, "'", "''") & "' AND "
            strSql &= "   KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            objDs = New DataSet()

            retCd = FK01.gcnnMain.ExecuteAdapter(strSql, objDs, "")

            ' Com01Err.Inv is treated as "no matching row" rather than as an error, so the caller
            ' keeps polling.
            If retCd < Com01Err.Ok Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                GoTo ExitPoint
            ElseIf retCd = Com01Err.Inv Then
                intRtn = WARNING_CODE_EX
                GoTo ExitPoint
            Else
                intRtn = C_OK
            End If

        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
        Finally
            If PO_ErrMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

ExitPoint:
        Return intRtn
    End Function

#Region "ボタン"
    ''' <summary>
    ''' SubChangeMode marks F5 to F9 out of use in every mode, and these overrides do nothing.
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
    ''' Checks the template, picks a printer and temporarily makes it the default, then builds the
    ''' report through PrintCommon. The result is shown in the preview or sent straight to the
    ''' printer. Finally restores gstrDefaultPrinterNm, closes any progress dialog left open by a
    ''' failed PrintCommon and re-enables the form.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()

        Const THIS_METHOD_NAME As String = "SubF10Syori"
        Dim strMsg As String = ""
        Dim strPrinterName As String = ""


        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> C_OK Then
                strMsg = "デザインファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Sub
            End If

            Call FK01_WriteOpeLog("印刷", "請求締日: " & txtSimeYmdFr.Text & " ～ " & txtSimeYmdTo.Text & ", " & "得意先コード: " & txtTokskCdFr.Text & " ～ " & txtTokskCdTo.Text)

            Dim strPreviousPrinterNm As String = ""
            Dim blnIsDefaultPrinter As Boolean = False
            Dim strDefaultPrinterNm As String = ""
            ' The last printer name stored under ZenkaiPrinterName is checked by
            ' Com02_CheckWanPrinter; an empty result falls back to the default printer name it
            ' reports.
            Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", strPreviousPrinterNm)
            strPrinterName = Com02_CheckWanPrinter(strPreviousPrinterNm, strDefaultPrinterNm, blnIsDefaultPrinter)
            If strPrinterName = "" Then
                strPrinterName = strDefaultPrinterNm
                ' Without any printer the run stops only when preview is off, since the preview
                ' can open with an empty printer name.
                If chkPreview.Checked = False And strPrinterName = "" Then
                    System.Windows.Forms.MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & "プリンタを設定してください", C_XLS_SHEET_NM, MessageBoxButtons.OK)
                    Exit Sub
                End If
            End If

            ' The chosen printer is the default only for the duration of the output; the Finally
            ' block puts back gstrDefaultPrinterNm on every exit path.
            Call FK01_SetDefaultPrinter(strPrinterName)

            '帳票印刷
            If PrintCommon(False, strMsg) < C_OK Then Exit Sub

            ' The preview takes a work file name under gstrMyTmpDirNm and the finished document
            ' from XlsxReport1 by sheet name, so PrintCommon must have completed first.
            Dim buf As New FRM_COM01_Preview(C_XLS_SHEET_NM, gstrMyTmpDirNm & "\" & "未収売上確認表", strPrinterName, True)
            buf.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM))


            If chkPreview.Checked Then
                buf.ShowDialog(Me)
            Else
                buf.PrintDirect()
            End If

            buf.Dispose()
            buf = Nothing

        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
            Exit Sub
        Finally

            Call FK01_SetDefaultPrinter(gstrDefaultPrinterNm)
            Try
                If m_frmSyori IsNot Nothing Then
                    Call FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Builds a multi-line condition text and hands it with spdMain to SetExceDirectOut, which
    ''' writes the grid, total rows included, to Excel. An empty grid gives the no-data message
    ''' instead.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()

        Const THIS_METHOD_NAME As String = "SubF11Syori"
        Dim strMsg As String = ""

        Try

            If spdMain.ActiveSheet.RowCount = 0 Then
                strMsg = "出力するデータがありません"
                Exit Sub
            End If

            Call FK01_WriteOpeLog("エクセル", "請求締日: " & txtSimeYmdFr.Text & " ～ " & txtSimeYmdTo.Text & ", " & "得意先コード: " & txtTokskCdFr.Text & " ～ " & txtTokskCdTo.Text)

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' Reset before appending, since m_prtJoken still holds the text from the last output.
            m_prtJoken.Length = 0
            ' The division line is added only when an entry other than index 0 is selected.
            If cboJigyou.SelectedIndex <> 0 Then
                m_prtJoken.AppendLine("得意先事業所: " & cboJigyou.SelectedItem.Text & " 　")
            End If
            ' The date line prints the dates stored in m_Joken at the last search, while the code
            ' line below reads the text boxes and name labels directly.
            If txtSimeYmdFr.Text.Trim <> "" Or txtSimeYmdTo.Text.Trim <> "" Then
                m_prtJoken.AppendLine("請求締日: " & Com06_DayFmt(m_Joken.SimeYmdFr) & "～" & Com06_DayFmt(m_Joken.SimeYmdTo) & " 　")
            End If
            If txtTokskCdFr.Text.Trim <> "" Or txtTokskCdTo.Text.Trim <> "" Then
                m_prtJoken.AppendLine("得意先: " & txtTokskCdFr.Text & " " & lblTokskRmFr.Text & "～～" & txtTokskCdTo.Text & " " & lblTokskRmTo.Text & " 　")
            End If
            '差引残高が入る
            If chkZanAri.Checked Then
                ' Both balance boxes always produce an item, with a filled or an empty square
                ' marking checked and unchecked.
                m_prtJoken.AppendLine("差引残高: ■あり ")
            Else
                m_prtJoken.AppendLine("差引残高: □あり ")
            End If
            If chkZanNasi.Checked Then
                m_prtJoken.AppendLine("■なし 　")
            Else
                m_prtJoken.AppendLine("□なし 　")
            End If

            ' The sort line follows the radio choice, code order or kana order.
            If radSortCd.Checked Then
                m_prtJoken.AppendLine("並び順: 得意先ｺｰﾄﾞ＋売上日＋伝票No順 ")
            Else
                m_prtJoken.AppendLine("並び順: 得意先ｶﾅ＋売上日＋伝票No順 ")
            End If

            'エクセル出力
            SetExceDirectOut(Me, C_XLS_SHEET_NM, Me.spdMain, m_prtJoken, strMsg)

        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
            Exit Sub
        Finally
            Try
                If m_frmSyori IsNot Nothing Then
                    Call FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If
        End Try

    End Sub


#End Region
#Region "印刷"
    '印刷処理共通
    '   PI_ForExcel      I  エクセル出力用かどうか
    '   PO_ErrMsg        O  エラーメッセージ
    '   戻り値           C_OK:正常終了、C_ERROR:エラー発生
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Rebuilds the one-line condition text, copies the layout constants into m_Design_* and
        ' runs PrintData under a new progress dialog. PrintData shows its own errors, so a failure
        ' can return C_ERROR with PO_ErrMsg empty; the dialog is then left for the caller's
        ' Finally to close.
        Const THIS_METHOD_NAME As String = "PrintCommon"
        Dim intRtn As Integer = C_ERROR

        Try
            PO_ErrMsg = ""

            'デザインファイル確認
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> C_OK Then
                ' The same check as in SubF10Syori, made here so PrintCommon stops on its own when
                ' the template is missing.
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                GoTo ExitPoint
            End If
            '印刷処理開始
            '処理中メッセージを表示
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ出力中"})
            ' PrintData resets the bar maximum to the grid's row count before its loop.
            m_frmSyori.SetBarValue(1, 0, 0)

            ' The same items as in SubF11Syori, but joined on one line because the result is
            ' written into a single report cell.
            m_prtJoken.Length = 0
            If cboJigyou.SelectedIndex <> 0 Then
                m_prtJoken.Append("得意先事業所: " & cboJigyou.SelectedItem.Text & " 　")
            End If
            If txtSimeYmdFr.Text.Trim <> "" Or txtSimeYmdTo.Text.Trim <> "" Then
                m_prtJoken.Append("請求締日: " & Com06_DayFmt(m_Joken.SimeYmdFr) & "～" & Com06_DayFmt(m_Joken.SimeYmdTo) & " 　")
            End If
            If txtTokskCdFr.Text.Trim <> "" Or txtTokskCdTo.Text.Trim <> "" Then
                m_prtJoken.Append("得意先: " & txtTokskCdFr.Text & " " & lblTokskRmFr.Text & "～～" & txtTokskCdTo.Text & " " & lblTokskRmTo.Text & " 　")
            End If

            '差引残高が入る
            If chkZanAri.Checked Then
                m_prtJoken.Append("差引残高: ■あり ")
            Else
                m_prtJoken.Append("差引残高: □あり ")
            End If
            If chkZanNasi.Checked Then
                m_prtJoken.Append("■なし 　")
            Else
                m_prtJoken.Append("□なし 　")
            End If

            If radSortCd.Checked Then
                m_prtJoken.Append("並び順: 得意先ｺｰﾄﾞ＋売上日＋伝票No順 ")
            Else
                m_prtJoken.Append("並び順: 得意先ｶﾅ＋売上日＋伝票No順 ")
            End If


            'エクセル出力時のデザインシートとページ設定
            'データを読み込む開始行(0オリジン)
            m_Design_StartRow = C_DSN_START_ROW
            'データを読み込む行数
            m_Design_Rows = C_DSN_ROWS
            'データを読み込む列数
            m_Design_Cols = C_DSN_COLS
            'デザイン時1シートの行数
            m_Design_PageRow = C_DSN_PAGEROW
            'デザイン時使用シート名
            m_Design_ShtNm = C_XLS_SHEET_NM

            'データ印刷
            If PrintData(PI_ForExcel) < C_OK Then GoTo ExitPoint
            '印刷処理終了

            '処理中メッセージボックスが隠されてしまう不具合対策
            Call FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)

            ' Reached only on success; closing here lets SubF10Syori's Finally skip the dialog.
            m_frmSyori.Close()
            m_frmSyori = Nothing

            intRtn = C_OK

        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
        End Try

ExitPoint:
        Return intRtn

    End Function

    ''' <summary>
    ''' Writes every spdMain row, total rows included, into the design sheet. It opens the template
    ''' and starts the first page with the header cells. For each row it checks for a page break,
    ''' fills the named cells at the current offset, bolds total rows and draws borders. Page and
    ''' report are closed here on success, and again with errors swallowed in Finally, so a
    ''' cancelled or failed run does not leave the report open.
    ''' </summary>
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer

        Const THIS_METHOD_NAME As String = "PrintData"
        Dim strMsg As String = ""
        Dim intDtRow As Integer
        Dim intRtn As Integer = C_ERROR

        Try
            Dim dt As DataTable = m_ds.Tables(0)
            Dim rep As AdvanceSoftware.VBReport.CellReport = XlsxReport1
            ' One progress step per grid row; CountUp(0) advances it inside the loop.
            m_frmSyori.SetBarValue(spdMain.ActiveSheet.RowCount, 0, 0)

            rep.FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
            ' The report name given here is the one SubF10Syori passes to GetDocument for the
            ' preview.
            rep.Report.Start(AdvanceSoftware.VBReport.ReportMode.Speed, C_XLS_SHEET_NM)
            rep.Report.File()
            rep.Page.Start(m_Design_ShtNm, "1")
            ' Each page repeats design rows 1 to m_Design_PageRow, and KaiPage repeats them again
            ' for every new page.
            rep.Page.Repeat(1, m_Design_PageRow)
            ' Header cells are addressed by name at offset 0, and KaiPage sets them again on each
            ' new page.
            rep.Cell("**会社コード", 0, 0).Value = FK01.gstrKaiCd
            rep.Cell("**会社略名", 0, 0).Value = FK01.gstrKaiRyk
            rep.Cell("**条件", 0, 0).Value = m_prtJoken
            rep.Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

            ' m_xlsOutRowCount is the row offset within the current page; KaiPage resets it to 0
            ' when it starts a page.
            m_xlsOutRowCount = 0
            Dim sheet1 As FarPoint.Win.Spread.SheetView = spdMain.ActiveSheet

            ' KaiPage is skipped for the first row, which always goes at offset 0 of the first
            ' page.
            For i As Integer = 0 To sheet1.RowCount - 1
                If i > 0 And Not i = sheet1.Rows.Count - 1 Then
                    Call KaiPage(False, False)
                End If

                ' intDtRow is the page-relative offset passed to every named cell on this row.
                intDtRow = m_xlsOutRowCount

                rep.Cell("**得意先コード", 0, intDtRow).Value = sheet1.Cells(i, enmCol.TokskCd).Text
                rep.Cell("**得意先名１＋２", 0, intDtRow).Value = sheet1.Cells(i, enmCol.TokskNm).Text
                rep.Cell("**締切", 0, intDtRow).Value = sheet1.Cells(i, enmCol.SimeType).Text
                rep.Cell("**売上日", 0, intDtRow).Value = sheet1.Cells(i, enmCol.DenYmd).Text
                rep.Cell("**請求締日", 0, intDtRow).Value = sheet1.Cells(i, enmCol.SimeYmd).Text
                rep.Cell("**伝票No", 0, intDtRow).Value = sheet1.Cells(i, enmCol.DenNo).Text
                rep.Cell("**請求金額", 0, intDtRow).Value = sheet1.Cells(i, enmCol.UriKin).Value
                rep.Cell("**担当者略名", 0, intDtRow).Value = sheet1.Cells(i, enmCol.TanRm).Text
                rep.Cell("**回収予定日", 0, intDtRow).Value = sheet1.Cells(i, enmCol.KaisyuYmd).Text
                rep.Cell("**回収条件", 0, intDtRow).Value = sheet1.Cells(i, enmCol.KaisyuNm).Text
                rep.Cell("**最終入金日", 0, intDtRow).Value = sheet1.Cells(i, enmCol.MaxNyuYmd).Text
                rep.Cell("**入金合計", 0, intDtRow).Value = sheet1.Cells(i, enmCol.NyuKin).Value
                rep.Cell("**差引残高", 0, intDtRow).Value = sheet1.Cells(i, enmCol.HikiKin).Value

                ' Any row whose name ends in " 計" is bolded across columns 1 to 13, and both the
                ' subtotal labels and "合 計" match. The row index is m_Design_StartRow +
                ' m_xlsOutRowCount - 1, for example 4 for the first row of a page.
                If sheet1.Cells(i, enmCol.TokskNm).Text.EndsWith(" 計") Then
                    Dim intRow As Integer = m_Design_StartRow + m_xlsOutRowCount - 1
                    rep.Pos(1, intRow, m_Design_Cols, intRow + (m_Design_Rows - 1)).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold

                End If

                ' Must run before m_xlsOutRowCount advances, since PrintKeisen frames the row at
                ' the current offset.
                If PrintKeisen() < C_OK Then GoTo ExitPoint
                ' Advances by m_Design_Rows, which is 1 here, so the next grid row lands one
                ' design row lower.
                m_xlsOutRowCount += m_Design_Rows                       'デザインシートの東出行数
                m_frmSyori.CountUp(0)
                Application.DoEvents()
                If m_frmSyori.CancelClicked Then
                    strMsg = "処理を中止しました。"
                    GoTo ExitPoint
                End If
            Next
            rep.Page.End()
            rep.Report.End()
            rep = Nothing
            intRtn = C_OK
        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
        Finally
            ' The second close after a successful run sits in a swallowing Try, so only the
            ' failure path depends on it.
            Try
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try
            If strMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

ExitPoint:
        Return intRtn

    End Function

    '指定された行位置が改ページするかどうか判定し改ページ処理を行う
    Private Function KaiPage(ByVal PI_MustKaiPage As Boolean, ByVal PI_ReplaceKaiSheetNm As Boolean) As Boolean

        ' Starts a new page when forced, when the next output row lies at or beyond
        ' m_Design_PageRow, or when a block of m_Design_Rows rows starting there would run past
        ' it. With start row 5, page row 41 and 1 row per block, an offset of 36 gives row 41 and
        ' breaks. Returns True when a page was started.
        KaiPage = False

        Dim intRow As Integer = m_xlsOutRowCount + m_Design_StartRow   '出力開始行

        Dim rep As AdvanceSoftware.VBReport.CellReport = XlsxReport1
        If PI_MustKaiPage Or intRow >= m_Design_PageRow Or intRow + (m_Design_Rows - 1) > m_Design_PageRow Then
            '改ページする
            rep.Page.Next(True)
            ' A new page repeats the same design rows, so its header cells must be filled again
            ' before data is written.
            rep.Page.Repeat(1, m_Design_PageRow)

            rep.Cell("**会社コード", 0, 0).Value = FK01.gstrKaiCd
            rep.Cell("**会社略名", 0, 0).Value = FK01.gstrKaiRyk
            rep.Cell("**条件", 0, 0).Value = m_prtJoken
            rep.Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

            ' Output on the new page restarts at the first data row.
            m_xlsOutRowCount = 0
            KaiPage = True
        End If
        rep = Nothing
    End Function


    ''' <summary>
    ''' Draws hair borders around the grid row just written: the block's top, bottom, left and right
    ''' edges, plus a right border on every cell of the range, which forms the column separators.
    ''' For the first row of a page, with start row 5 and 13 columns, the range is row 4, columns 1
    ''' to 13.
    ''' </summary>
    Private Function PrintKeisen() As Integer

        Const THIS_METHOD_NAME As String = "PrintKeisen"
        Dim strMsg As String = ""
        Dim intRtn As Integer = C_ERROR

        Try
            Dim rep As AdvanceSoftware.VBReport.CellReport = XlsxReport1
            Dim bdrStyle As AdvanceSoftware.VBReport.BorderStyle = AdvanceSoftware.VBReport.BorderStyle.None Or AdvanceSoftware.VBReport.BorderStyle.Hair
            Dim intColFr As Integer = 1
            ' Uses the same row formula as the bolding in PrintData, so both act on the same
            ' design row.
            Dim intRowFr As Integer = m_Design_StartRow + m_xlsOutRowCount - 1
            Dim intColTo As Integer = intColFr + m_Design_Cols - 1
            Dim intRowTo As Integer = intRowFr + (m_Design_Rows - 1)

            rep.Pos(intColFr, intRowFr, intColTo, intRowTo).Attr.LineRight(bdrStyle, AdvanceSoftware.VBReport.xlColor.Black)
            rep.Pos(intColFr, intRowFr, intColTo, intRowFr).Attr.LineTop(bdrStyle, AdvanceSoftware.VBReport.xlColor.Black)
            rep.Pos(intColFr, intRowTo, intColTo, intRowTo).Attr.LineBottom(bdrStyle, AdvanceSoftware.VBReport.xlColor.Black)
            rep.Pos(intColFr, intRowFr, intColFr, intRowTo).Attr.LineLeft(bdrStyle, AdvanceSoftware.VBReport.xlColor.Black)
            rep.Pos(intColTo, intRowFr, intColTo, intRowTo).Attr.LineRight(bdrStyle, AdvanceSoftware.VBReport.xlColor.Black)

            intRtn = C_OK

        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
        Finally
            If strMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn

    End Function
#End Region

    ''' <summary>
    ''' Report errors are passed to Com02_JudgeVBReportError together with XlsxReport1.
    ''' </summary>
    Private Sub XlsxReport1_Error(ByVal sender As Object, ByVal e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

    ''' <summary>
    ''' After the From code is left, a To code that sorts before it is replaced by the From code,
    ''' and its name label is copied too. A blank To always sorts first, so leaving From "100" with
    ''' To blank fills To with "100".
    ''' </summary>
    Private Sub txtTokskCdFr_Validated(sender As Object, e As EventArgs) Handles txtTokskCdFr.Validated
        If Me.txtTokskCdTo.Text < Me.txtTokskCdFr.Text Then
            Me.txtTokskCdTo.Text = Me.txtTokskCdFr.Text
            Me.lblTokskRmTo.Text = Me.lblTokskRmFr.Text
        End If
    End Sub
    ''' <summary>
    ''' The same rule for the date range, comparing trimmed texts: a blank or earlier To date is
    ''' replaced by the From date.
    ''' </summary>
    Private Sub txtSimeYmdFr_Validated(sender As Object, e As EventArgs) Handles txtSimeYmdFr.Validated


        If sender Is txtSimeYmdFr Then
            With txtSimeYmdFr
                With txtSimeYmdTo
                    If Trim(.Text) < Trim(txtSimeYmdFr.Text) Then
                        .Text = txtSimeYmdFr.Text
                    End If
                End With
            End With
        End If


    End Sub

    Private Function ReadIni() As Integer

        ReadIni = C_ERROR
        Dim strMsg As String = ""

        Try

            ReadIni = C_OK

        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
        Finally
            If strMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    Private Function WriteIni() As Integer

        WriteIni = C_ERROR
        Dim strMsg As String = ""

        Try

            WriteIni = C_OK

        Catch ex As Exception
            Dim objStackFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & objStackFrame.GetMethod.Name
        Finally
            If strMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

End Class
