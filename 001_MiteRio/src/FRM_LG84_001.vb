' Searches product tracking records by period, tracking number, product code and sales slip
' number. It shows them in a Spread grid with one header row per product, and prints them or saves
' them to Excel through an xlsx template. A search runs FncErrCheck, then ReadData, which copies
' the inputs into the shared MDL_LG84_Main.m_Joken and refills m_ds, then ShowData. F10 and F11
' both go through PrintCommon and PrintData, which read m_ds and m_Joken from the last search, not
' from the current input boxes. The shared progress form MDL_LG84_Main.m_frmSyori is created and
' closed around each long step. Double-clicking a record starts the sales entry program for that
' record.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports GrapeCity.Win.Editors
Imports GrapeCity.Spreadsheet

''' <summary>
''' Supplies the overrides SubF5Syori to SubF11Syori that FRM_COM01_001 dispatches for the function
''' buttons; SyoriBtnChg switches those buttons on and off.
''' </summary>
Public Class FRM_LG84_001
    Inherits FRM_COM01_001

#Region "定数宣言"


    '共通関数用
    Private Const C_STYLENAME_TEXT As String = "styText"
    ''' <summary>
    ''' SetSpdDefine registers these style names in spdBody, and ShowData applies them by name, so
    ''' each string must match in both places.
    ''' </summary>
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    Private Const C_STYLENAME_SUR As String = "stySur"

    '売掛入力
    Private Const C_URIINP_PGID As String = "D11"
    ''' <summary>
    ''' C_URIINP_PGID is the program ID used for the permission lookup in the constructor and for
    ''' the running-program checks in the double-click handler; the constructor builds the full path
    ''' of this executable from the exe folder.
    ''' </summary>
    Private Const C_URIINP_EXENAME As String = "FkHb_D11.exe"

    '---------- Excel ----------
    Private Const C_XLS_SHEET_NM As String = "商品追跡表"

    ''' <summary>データ1行目</summary>
    Private Const C_DSN_START_ROW As Integer = 9
    ''' <summary>罫線を引く数</summary>
    Private Const C_DSN_COLS As Integer = 9
    ''' <summary>１ページの行数(罫線を含む)</summary>
    Private Const C_DSN_PAGEROW As Integer = 45
    ''' <summary>１ページの明細数</summary>
    Private Const C_DSN_MEI_CNT As Integer = 36

    '---------- Macro ----------
    ''' <summary>ReportBuilderから起動するマクロファイル</summary>
    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"
    ''' <summary>ReportBuilderクリア処理マクロ名</summary>
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

#End Region

#Region "列挙体"
    ''' <summary>
    ''' SubChangeMode applies these states. InitErr follows a failed load, Init is the state before
    ''' any results, and Hyoji is the state once rows are shown and print (F10) and Excel (F11) are
    ''' enabled.
    ''' </summary>
    Private Enum MyMode
        ''' <summary>
        ''' 初期化エラー
        ''' </summary>
        InitErr = 0
        ''' <summary>
        ''' 初期化
        ''' </summary>
        Init = 1
        ''' <summary>
        ''' データ表示
        ''' </summary>
        Hyoji = 2
    End Enum

    ''' <summary>
    ''' Grid column order. PrintData reuses the same values as report column positions, so DataNo +
    ''' 1 through JyuNo covers columns 1 to 9. DataNo is a hidden column that holds the record
    ''' number the double-click handler reads.
    ''' </summary>
    Private Enum enmCol
        DataNo = 0
        HinCd
        HinNm
        TuisekiCd
        HaitYmd
        TokskCd
        TokskRm
        HenkYmd
        DenNo
        JyuNo
        ListEnd
    End Enum

#End Region

    ''' <summary>
    ''' Records the last mode passed to SubChangeMode, including one that reached the Case Else
    ''' branch.
    ''' </summary>
    Private m_mode As MyMode

    '起動中の他PG呼び出し用
    '権限
    Private m_nKyokaKbn_UriInp As Integer
    '実行ファイル
    Private m_exePath_UriInp As String

    ''' <summary>
    ''' Holds the result of the last search. ReadData disposes and replaces it on every search;
    ''' ShowData and PrintData lay out the rows of table 0 only.
    ''' </summary>
    Private m_ds As New DataSet
    '1)	印刷用(計のみのヘッダー)にあるデータ行数
    Private m_xlsOutRowCount As Integer

    ''' <summary>
    ''' Built in the constructor from the program ID and name. F10, F11 and PrintCommon each check
    ''' that this file exists in the xls folder before output.
    ''' </summary>
    Public m_ExcelTemplateNm As String

    'データ定義
    Private m_Design_StartRow As Integer
    ''' <summary>
    ''' PrintCommon copies the C_DSN constants into these design fields before each output.
    ''' PrintKeisen, MakeNewPage and the page-break test read them, so they are zero or empty until
    ''' the first print.
    ''' </summary>
    Private m_Design_Cols As Integer    '最終列
    Private m_Design_PageRow As Integer
    Private m_Design_MeiCnt As Integer
    Private m_Design_ShtNm As String

    ''' <summary>
    ''' Holds the criteria text written into every page header. PrintCommon rebuilds it from m_Joken
    ''' on each print.
    ''' </summary>
    Private m_prtJoken As New Text.StringBuilder
#Region "フォーム立上げ"

    ''' <summary>
    ''' Restores the window layout and preview flag from the program INI, prepares the grid, and
    ''' reads the permission level for the sales entry program. Any failure shows a message and sets
    ''' DialogResult to Abort.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' Collects the first failure message. The Finally block shows it and aborts the form, so
        ' every early exit below passes through one place.
        Dim strErr As String = ""

        Try

            '初期設定
            Me.Text = lblFrmTitle.Text

            '初期化していない項目を初期化
            pnl1.Visible = False

            '表示場所が不正な場合、起動できないことがある場合があるので、最初から最大化しない
            pnl1.Dock = DockStyle.Fill

            '************************************************************************
            '画面レイアウトのIniを読み込む
            '************************************************************************
            Dim strWinType As String = ""
            ' Only a stored state other than Maximized or Normal restores the saved width, height,
            ' top and left. Each of those values is applied only when its key reads back with
            ' status 0 and non-empty text.
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strWinType) = 0 And strWinType <> "" Then
                If strWinType = FormWindowState.Maximized Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strWinType = FormWindowState.Normal Then
                    'なにもしない
                Else
                    Dim intWK As Integer
                    If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWinType) = 0 And strWinType <> "" Then
                        ' CInt throws on non-numeric INI text; the Catch block then turns it into
                        ' the abort message.
                        intWK = CInt(strWinType)
                        Me.Width = intWK
                    End If
                    If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWinType) = 0 And strWinType <> "" Then
                        intWK = CInt(strWinType)
                        Me.Height = intWK
                    End If
                    If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strWinType) = 0 And strWinType <> "" Then
                        intWK = CInt(strWinType)
                        Me.Top = intWK
                    End If
                    If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWinType) = 0 And strWinType <> "" Then
                        intWK = CInt(strWinType)
                        Me.Left = intWK
                    End If
                End If
            End If

            '印刷プレビューのデフォルトは有り
            chkPreview.Checked = True

            ' Preview stays on unless the stored value is exactly "0", which FormClosing writes
            ' when the box is unchecked.
            Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", strWinType)
            If strWinType = "0" Then
                chkPreview.Checked = False
            End If

            'Excel雛形
            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            ' Initialized here so that PrintCommon has defined criteria values to read, since it
            ' takes them from m_Joken and not from the input boxes.
            MDL_LG84_Main.m_Joken.Initialize()

            '************************************************************************
            'フォーム入力項目Iniを読み込み、クラスに設定
            '************************************************************************
            Call ReadIni()

            ' Sending these panels back in this order sets their z-order, which decides how
            ' WinForms stacks docked controls against one another and against the Fill-docked
            ' grid.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()
            ' The grid stays hidden until a search has filled it; SubChangeMode(Hyoji) shows it
            ' again.
            spdBody.Visible = False

            spdBody.Dock = DockStyle.Fill

            'Spread定義
            If Me.SetSpdDefine() <> 0 Then Exit Sub

            '権限取得
            If (FK01.FK01_GetKengen(C_URIINP_PGID, FK01.gstrInpMan, m_nKyokaKbn_UriInp, strErr) <> 0) Then
                ' strErr is passed by reference, so a message filled by FK01_GetKengen is shown
                ' and the form is aborted by the Finally block. With an empty message, the
                ' constructor simply stops here.
                Exit Sub
            End If

            '実行ファイルパス設定
            Call Com05_PathBuild(FK01.gstrExeDirNm, C_URIINP_EXENAME, m_exePath_UriInp)

            'Dorpの許可をしておく
            Call Me.InitChildCtrlAllowDrop(Panel1)

            'クリア
            txtKikanYmdFr.Text = ""
            txtKikanYmdTo.Text = ""
            txtHinCd.Text = ""
            lblHinRm.Text = ""
            txtTuisekiCd.Text = ""
            txtDenNo.Text = ""
            chkOnlyMihen.Checked = False

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message ends with this
            ' class and method name. The same pattern repeats in every handler below.
            Dim stFrm As New StackFrame
            stFrm = New StackTrace().GetFrame(0)
            strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                   & stFrm.GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                   & stFrm.GetMethod.Name
            Exit Try
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_XLS_SHEET_NM, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort lets the code that opened this form see that initialization failed.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Registers this window in the active-program table, installs the keyboard shortcuts, and puts
    ''' the screen into Init mode. Any failure switches to InitErr, which hides the input panel and
    ''' disables all function buttons.
    ''' </summary>
    Private Sub FRM_LG84_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim strErr As String = ""

        Try

            'C14_ACTIVE_PGをTOP用に更新
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strErr) < 0 Then
                ' A negative result leaves through Finally; InitErr is applied only if the call
                ' filled strErr.
                Exit Sub
            End If

            ' CtlDef.SetShortcuts attaches the shortcuts for this form through GcShortcut1.
            Call CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            'フォーム状態初期化
            Call SubChangeMode(MyMode.Init)


        Catch ex As Exception
            Dim stFrm As New StackFrame
            stFrm = New StackTrace().GetFrame(0)
            strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                   & stFrm.GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                   & stFrm.GetMethod.Name
            Exit Try
        Finally

            If strErr <> "" Then
                MessageBox.Show(strErr, C_XLS_SHEET_NM, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' InitErr runs after the message, so the screen stays visible but unusable.
                SubChangeMode(MyMode.InitErr)
            End If

        End Try

    End Sub

#End Region

#Region "フォーム閉じる"

    ''' <summary>
    ''' Writes an exit log entry and saves the window state, size, position and preview flag. The
    ''' constructor reads these same keys back on the next start.
    ''' </summary>
    Private Sub FRM_LG84_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        '画面ログ
        FK01.FK01_WriteOpeLog("終了", "")

        '終了時の状態を保存する
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)
        ' The constructor applies these four values only when the saved WindowState is neither
        ' Maximized nor Normal.
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
        Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)

        '印刷プレビュー有
        If Me.chkPreview.Checked = True Then
            ' Written as "1" or "0"; the constructor reacts only to "0".
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        '************************************************************************
        'フォーム入力項目INIファイルへ書き込み実行
        '************************************************************************
        Call WriteIni()

    End Sub

    ''' <summary>
    ''' F1 runs the same search as the Search button.
    ''' </summary>
    Private Sub FRM_LG84_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        '終了メインメニューから終了
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Return
        ' Searches and prints disable the form, so F1 is ignored while they run; an open dropdown
        ' also keeps the key for itself.
        If Me.Enabled = False Then Return

        Select Case e.KeyCode

            '検索(F1ボタンメソッド呼び出し)
            Case Keys.F1
                e.Handled = True
                btnSearch_Click(Nothing, Nothing)

        End Select

    End Sub

#End Region

#Region "Spread定義"
    ''' <summary>
    ''' Sets up the grid's sheet, input map and named text and quantity styles, and hides the DataNo
    ''' column. It returns 0 on success and -255 on any failure, which makes the constructor stop.
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        Dim strErr As String = ""
        Dim RtnCd As Integer = -255

        Try

            spdBody.TabStripPolicy = TabStripPolicy.Never


            'Spreadに罫線を定義
            Call SetFocusIndicator(spdBody)

            Call ChangeInputmap(spdBody)
            spdBody_Sheet1.RowHeader.Visible = False

            spdBody_Sheet1.OperationMode = OperationMode.Normal

            ' AddNamedStyle_Text and AddNamedStyle_Currency return True on failure; Exit Try then
            ' leaves RtnCd at -255 and shows strErr.
            If AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT, strErr, 255, True, _
                                  CellHorizontalAlignment.Left, CellVerticalAlignment.Center) Then Exit Try
            If AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_RIGHT, strErr, 255, True, _
                                  CellHorizontalAlignment.Right, CellVerticalAlignment.Center) Then Exit Try
            If AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_CENTER, strErr, 255, True, _
                                  CellHorizontalAlignment.Center, CellVerticalAlignment.Center) Then Exit Try
            '数量
            If AddNamedStyle_Currency(spdBody, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, _
                                      -9999999, 9999999, True, strErr, _
                                      True, True, True, _
                                      CellHorizontalAlignment.Right, CellVerticalAlignment.Center, _
                                      FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) Then Exit Try


            ' DataNo stays in the sheet but hidden; spdBody_CellDoubleClick reads its text to find
            ' the record to open.
            spdBody_Sheet1.Columns(enmCol.DataNo).Visible = False


            RtnCd = 0

        Catch ex As Exception
            Dim stFrm As New StackFrame
            stFrm = New StackTrace().GetFrame(0)
            strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                   & stFrm.GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                   & stFrm.GetMethod.Name
            Exit Try
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_XLS_SHEET_NM, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return RtnCd
    End Function

#End Region

#Region "詳細設定"

    ''' <summary>
    ''' Opens FRM_LG84_002 as a modal dialog and searches again only when it closes with OK.
    ''' </summary>
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click

        Dim strErr As String = ""
        Dim frm As FRM_LG84_002 = Nothing

        Try

            frm = New FRM_LG84_002()

            Dim myRet As DialogResult
            myRet = frm.ShowDialog(Me)
            ' Exit Sub inside Try still runs Finally, so the dialog is disposed on every path.
            If myRet <> DialogResult.OK Then
                Exit Sub
            End If

            Call btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            Dim stFrm As New StackFrame
            stFrm = New StackTrace().GetFrame(0)
            strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                   & stFrm.GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                   & stFrm.GetMethod.Name
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Exit Try
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_XLS_SHEET_NM, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Disposing here covers the normal, cancel and exception paths alike.
            If frm IsNot Nothing Then
                frm.Dispose()
                frm = Nothing
            End If
        End Try

    End Sub

#End Region

#Region "検索ボタンクリック"
    ''' <summary>
    ''' Validates the input, fetches the data, fills the grid and switches to Hyoji mode. The form
    ''' stays disabled with a wait cursor throughout, and Finally re-enables it and shows any
    ''' message.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim strErr As String = ""
        Try

            ' Disabled first so that F1, buttons and grid clicks cannot start a second search
            ' while DoEvents runs inside the loops.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' FncErrCheck has already shown its own message and focused the bad field, so this
            ' exits with strErr empty.
            If FncErrCheck() < 0 Then Exit Try

            FK01.FK01_WriteOpeLog("検索", _
                                  "追跡番号: " & Me.txtTuisekiCd.Text & ", " & _
                                  "貸出中期間: " & Me.txtKikanYmdFr.Text & " ～ " & Me.txtKikanYmdTo.Text & ", " & _
                                  "商品コード: " & Me.txtHinCd.Text)

            spdBody.Visible = False

            ' The progress form gets one label per phase: fetching (ReadData) and displaying
            ' (ShowData).
            MDL_LG84_Main.m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ表示中"})

            If ReadData() < 0 Then
                Exit Try
            End If

            '該当データなし
            If m_ds.Tables(0).Rows.Count = 0 Then
                ' An empty result is reported through the Finally message box like an error. The
                ' grid is cleared and the screen returns to Init, so F10 and F11 stay disabled.
                strErr = "集計結果は０件でした。"
                spdBody.ActiveSheet.RowCount = 0
                Call SubChangeMode(MyMode.Init)
                Exit Try
            End If

            If ShowData() < 0 Then Exit Try

            spdBody.Visible = True

            '明細の先頭行を選択
            Call spdBody.ActiveSheet.SetActiveCell(0, 1)
            Call spdBody.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            ' Column 1 is activated and scrolled into view first because column 0 is hidden. The
            ' active cell then moves back to row 0, column 0, which is the first product header
            ' row.
            Call spdBody.ActiveSheet.SetActiveCell(0, 0)
            Call spdBody.ShowActiveCell(VerticalPosition.Bottom, HorizontalPosition.Right)

            ' strErr passed here can receive a message that Finally then shows.
            Call FK01.FK01_FncToTopGamen(Me.Handle, strErr)

            '進捗BARを消す
            MDL_LG84_Main.m_frmSyori.Close()
            ' Set to Nothing here, so the Close in Finally throws on the success path and the
            ' empty Catch swallows it.
            MDL_LG84_Main.m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            Call SubChangeMode(MyMode.Hyoji)
        Catch ex As Exception
            Dim stFrm As New StackFrame
            stFrm = New StackTrace().GetFrame(0)
            strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                   & stFrm.GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                   & stFrm.GetMethod.Name
            Exit Try
        Finally
            ' The progress form is closed again here for the error paths; its own Try keeps a
            ' missing form from raising a second error.
            Try
                Call FK01.FK01_FncToTopGamen(Me.Handle, "")
                MDL_LG84_Main.m_frmSyori.Close()
                MDL_LG84_Main.m_frmSyori = Nothing
            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strErr <> "" Then
                MessageBox.Show(strErr, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If


        End Try

    End Sub

    ''' <summary>
    ''' Runs the product code check and the period range check. It returns 0 when both pass and -255
    ''' otherwise, after showing the message itself.
    ''' </summary>
    Private Function FncErrCheck() As Integer


        Dim strErr As String = ""
        Dim rtn As Integer = -255

        Try

            '論理チェック済みフラグ
            Call txtHinCd.CdCheck()

            '相関チェック
            If Trim(txtKikanYmdFr.Text) <> "" And Trim(txtKikanYmdTo.Text) <> "" _
                AndAlso txtKikanYmdFr.Text > txtKikanYmdTo.Text Then

                '貸出中期間
                ActiveControl = txtKikanYmdTo

                ' Reached only when both period fields are filled and From sorts after To as text.
                ' With the same yyyy/MM/dd layout on both sides, text order follows date order.
                strErr = "貸出中期間の範囲指定が不正です"

            Else

                ' Exit Try skips the message block below, so valid input returns 0 silently.
                rtn = 0
                Exit Try

            End If

            ' The caller disabled the form, so it is re-enabled before the message box and before
            ' focus returns to txtKikanYmdTo.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            MessageBox.Show(strErr, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            ' Cleared so that Finally does not show the same message a second time; rtn stays
            ' -255.
            strErr = ""

        Catch ex As Exception
            Dim stFrm As New StackFrame
            stFrm = New StackTrace().GetFrame(0)
            strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                   & stFrm.GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                   & stFrm.GetMethod.Name
            Exit Try
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_XLS_SHEET_NM, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn


    End Function

    ''' <summary>
    ''' Copies the screen criteria into MDL_LG84_Main.m_Joken, gives GetData a fresh DataSet to
    ''' fill, and checks for cancel. It returns 0 on success; on failure or cancel it returns -255
    ''' after showing the message itself.
    ''' </summary>
    Private Function ReadData() As Integer

        Dim strErr As String = ""
        Dim RtnCd As Integer = -255

        Try
            ' Slashes are removed and spaces trimmed, so a date entered as yyyy/MM/dd is stored as
            ' yyyyMMdd.
            MDL_LG84_Main.m_Joken.KikanYmdFr = Me.txtKikanYmdFr.Text.Replace("/", "").Trim
            MDL_LG84_Main.m_Joken.KikanYmdTo = Me.txtKikanYmdTo.Text.Replace("/", "").Trim
            MDL_LG84_Main.m_Joken.TuisekiCd = Me.txtTuisekiCd.Text
            MDL_LG84_Main.m_Joken.HinCd = Me.txtHinCd.Text
            MDL_LG84_Main.m_Joken.DenNo = Me.txtDenNo.Text
            MDL_LG84_Main.m_Joken.OnlyMihen = Me.chkOnlyMihen.Checked

            '進捗BAR初期設定
            MDL_LG84_Main.m_frmSyori.SetBarValue(1, 0, 0)

            ' The previous result is disposed before a new DataSet is made, so m_ds never points
            ' at a disposed set after this block.
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet

            ' GetData reports through strErr; Finally shows that message here.
            If GetData(m_ds, strErr) < 0 Then Exit Try

            ' The progress bar was sized to 1 step, so this single CountUp marks the fetch as done
            ' before the cancel check.
            MDL_LG84_Main.m_frmSyori.CountUp(0)
            Application.DoEvents()
            If MDL_LG84_Main.m_frmSyori.CancelClicked Then
                strErr = "処理を中止しました。"
                Exit Try
            End If

            RtnCd = 0
        Catch ex As Exception
            Dim stFrm As New StackFrame
            stFrm = New StackTrace().GetFrame(0)
            strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                   & stFrm.GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                   & stFrm.GetMethod.Name
            Exit Try
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_XLS_SHEET_NM, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return RtnCd

    End Function

    ''' <summary>
    ''' Fills the grid from table 0 of m_ds, inserting a product header row each time HIN_CD
    ''' changes. Each record's grid row is its record index plus the number of headers written
    ''' before it.
    ''' </summary>
    Private Function ShowData() As Integer

        Dim strErr As String = ""
        Dim RtnCd As Integer = -255


        Try

            '進捗BAR初期設定
            MDL_LG84_Main.m_frmSyori.SetBarValue(m_ds.Tables(0).Rows.Count, 0, 0)

            ' All cell writes below go to the active sheet.
            Dim sheet As SheetView = spdBody.ActiveSheet

            With sheet
                .RowCount = 0
                ' The grid starts with one row per record; each header row later appends one more
                ' row, so the final count is records plus product groups.
                .RowCount = m_ds.Tables(0).Rows.Count

                ' Columns 0 to 9 get left-aligned text, then columns 8 (DenNo) and 9 (JyuNo) are
                ' switched to right alignment. This needs at least one record, which
                ' btnSearch_Click checks before calling.
                .Cells(0, 0, .RowCount - 1, 9).StyleName = C_STYLENAME_TEXT
                .Cells(0, 8, .RowCount - 1, 8).StyleName = C_STYLENAME_TEXT_RIGHT
                .Cells(0, 9, .RowCount - 1, 9).StyleName = C_STYLENAME_TEXT_RIGHT

                Dim iDspRow As Integer = 0
                ' Example: records A1, A2 and B1, where the letter is the product code. They
                ' become grid rows header A, A1, A2, header B, B1: five rows from three records.
                For i As Integer = 0 To m_ds.Tables(0).Rows.Count - 1

                    Dim dr As DataRow = m_ds.Tables(0).Rows(i)

                    ' The first record, or a record whose trimmed HIN_CD differs from the previous
                    ' one, starts a new group. That group gets its own header row.
                    If i = 0 OrElse CStr(m_ds.Tables(0).Rows(i - 1).Item("HIN_CD")).Trim <> CStr(dr.Item("HIN_CD")).Trim Then

                        .Cells(iDspRow, enmCol.HinCd).Text = CStr(dr.Item("HIN_CD")).Trim
                        .Cells(iDspRow, enmCol.HinNm).Text = CStr(dr.Item("HIN_NM1")).Trim

                        ' Header rows are coloured across HinCd to JyuNo. Their DataNo cell stays
                        ' empty, so a double-click on a header does nothing.
                        .Cells(iDspRow, enmCol.HinCd, iDspRow, enmCol.JyuNo).BackColor = Color.Lavender
                        .Cells(iDspRow, enmCol.HinCd, iDspRow, enmCol.JyuNo).ForeColor = Color.Blue

                        iDspRow += 1
                        ' The extra row is appended at the bottom. Rows shift down as headers are
                        ' added, so the last row is always still unwritten.
                        .RowCount += 1

                        ' The appended row receives the same styles as the original rows,
                        ' including right alignment for DenNo and JyuNo.
                        .Cells(.RowCount - 1, enmCol.DataNo, .RowCount - 1, enmCol.JyuNo).StyleName = C_STYLENAME_TEXT
                        .Cells(.RowCount - 1, enmCol.DenNo).StyleName = C_STYLENAME_TEXT_RIGHT
                        .Cells(.RowCount - 1, enmCol.JyuNo).StyleName = C_STYLENAME_TEXT_RIGHT

                    End If

                    ' The record number goes into the hidden DataNo column, where the double-click
                    ' handler reads it.
                    .Cells(iDspRow, enmCol.DataNo).Value = CInt(dr.Item("DATA_NO"))

                    ' The tracking number is written only where it differs from the previous
                    ' record or a new product starts. Example: three records with tracking number
                    ' T show T on the first row only.
                    If i = 0 OrElse CStr(m_ds.Tables(0).Rows(i - 1).Item("HIN_CD")).Trim <> CStr(dr.Item("HIN_CD")).Trim OrElse CStr(m_ds.Tables(0).Rows(i - 1).Item("TUISEKI_CD")).Trim <> CStr(dr.Item("TUISEKI_CD")).Trim Then
                        .Cells(iDspRow, enmCol.TuisekiCd).Text = CStr(dr.Item("TUISEKI_CD")).Trim
                    End If

                    .Cells(iDspRow, enmCol.HaitYmd).Text = Com06_DayFmt(CStr(dr.Item("HAIT_YMD")).Trim)
                    .Cells(iDspRow, enmCol.TokskCd).Text = CStr(dr.Item("TOKSK_CD")).Trim
                    .Cells(iDspRow, enmCol.TokskRm).Text = CStr(dr.Item("TOKSK_RM")).Trim
                    .Cells(iDspRow, enmCol.HenkYmd).Text = Com06_DayFmt(CStr(dr.Item("HENK_YMD")).Trim)

                    ' An empty formatted return date marks an item not yet returned, and that cell
                    ' is tinted LavenderBlush.
                    If .Cells(iDspRow, enmCol.HenkYmd).Text = "" Then
                        .Cells(iDspRow, enmCol.HenkYmd).BackColor = Color.LavenderBlush
                    End If

                    .Cells(iDspRow, enmCol.DenNo).Text = CStr(dr.Item("DEN_NO")).Trim
                    .Cells(iDspRow, enmCol.JyuNo).Text = CStr(dr.Item("JYU_NO")).Trim
                    ' A blank order number is shown as "-"; PrintData uses the same rule.
                    If .Cells(iDspRow, enmCol.JyuNo).Text = "" Then
                        .Cells(iDspRow, enmCol.JyuNo).Text = "-"
                    End If

                    '画面表示中に処理の中止が入力されたときの処理
                    MDL_LG84_Main.m_frmSyori.CountUp(1)
                    ' DoEvents lets the progress form's cancel button be clicked between records.
                    ' Cancelling leaves a partly filled grid and returns -255.
                    Application.DoEvents()
                    If MDL_LG84_Main.m_frmSyori.CancelClicked Then
                        strErr = "処理を中止しました。"
                        Exit Try
                    End If

                    ' Advances past the record just written; header rows were counted when they
                    ' were inserted.
                    iDspRow += 1
                Next

            End With

            ' Hyoji enables F10 and F11 and shows the grid. btnSearch_Click applies it again after
            ' the search finishes.
            SubChangeMode(MyMode.Hyoji)

            RtnCd = 0

        Catch ex As Exception
            Dim stFrm As New StackFrame
            stFrm = New StackTrace().GetFrame(0)
            strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                   & stFrm.GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                   & stFrm.GetMethod.Name
            Exit Try

        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return RtnCd

    End Function

#End Region

#Region "フォーム状態遷移処理"
    ''' <summary>
    ''' Applies one of the three screen states: it shows or hides the input panel, switches function
    ''' buttons F5 to F11, and moves focus. An unknown value only produces a message.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim strErr As String = ""
        Try

            Select Case PI_Mode

                '初期化失敗
                Case MyMode.InitErr

                    ' After a failed load the input panel is hidden and every function button is
                    ' disabled, leaving the screen unusable.
                    pnl1.Visible = False

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init

                    ' Before any result, all function buttons stay disabled and focus starts on
                    ' the tracking number field.
                    pnl1.Visible = True

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    'フォーカス設定
                    Me.ActiveControl = txtTuisekiCd

                ' With results on screen, only F10 (print) and F11 (Excel) are enabled, and focus
                ' moves to the grid.
                Case MyMode.Hyoji
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                    spdBody.Visible = True
                    ActiveControl = spdBody

                Case Else
                    ' Reached only by a value outside the enum. m_mode below is still updated.
                    strErr = "入力パラメータが不正です。" & ControlChars.CrLf _
                           & "PI_Mode = " & CInt(PI_Mode) & "  SubChangeModeプロシージャ"

            End Select

            '最後に保持
            m_mode = PI_Mode

        Catch ex As Exception
            Dim stFrm As New StackFrame
            stFrm = New StackTrace().GetFrame(0)
            strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                   & stFrm.GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                   & stFrm.GetMethod.Name
            Exit Try

        Finally

            If strErr <> "" Then
                MessageBox.Show(strErr, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

#End Region

#Region "ボタン制御"
    ''' <summary>
    ''' SubChangeMode sets F5 to F9 to OutOfUse in every mode.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()

    End Sub

    Protected Overrides Sub SubF6Syori()

    End Sub

    Protected Overrides Sub SubF7Syori()

    End Sub

    Protected Overrides Sub SubF8Syori()

    End Sub

    Protected Overrides Sub SubF9Syori()

    End Sub

    ''' <summary>
    ''' Prints the current result. It picks a printer, makes that printer the default, builds the
    ''' report through PrintCommon, then previews or prints directly according to chkPreview. The
    ''' default printer is restored in Finally.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()

        Dim strErr As String = ""

        Dim strPrintNm As String = ""

        Try

            '最後一行が空行ならば終了
            If spdBody.ActiveSheet.RowCount = 0 Then
                ' An empty grid means no search result; the message is shown by Finally.
                strErr = "出力するデータがありません"
                Exit Try
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'テンプレートファイルがあるかのチェック
            If Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                ' Output needs the template from the xls folder; PrintCommon checks for it again
                ' before building.
                strErr = "デザインファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            FK01.FK01_WriteOpeLog("印刷", _
                                  "追跡番号: " & Me.txtTuisekiCd.Text & ", " & _
                                  "貸出中期間: " & Me.txtKikanYmdFr.Text & " ～ " & Me.txtKikanYmdTo.Text & ", " & _
                                  "商品コード: " & Me.txtHinCd.Text)

            ' A negative result can come with an empty strErr when CheckZenkaiPritner has already
            ' shown its own message, and the print stops silently here.
            If CheckZenkaiPritner(strPrintNm, strErr) < 0 Then Exit Try

            ' The printer becomes the system default only for this print; Finally resets it to
            ' FK01.gstrDefaultPrinterNm on every path.
            FK01.FK01_SetDefaultPrinter(strPrintNm)

            ' PI_ForExcel False keeps the Excel sheet-name cell unwritten on each page.
            If PrintCommon(False, strErr) < 0 Then Exit Try

            ' The preview form gets the sheet title, a path in the temp folder and the printer
            ' chosen above.
            Dim frm As New FRM_COM01_Preview(C_XLS_SHEET_NM,
                                             FK01.gstrMyTmpDirNm & "\" & C_XLS_SHEET_NM,
                                             strPrintNm, True)

            ' XlsxReport1 still holds the document built by PrintData, which is fetched by the
            ' sheet name.
            frm.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM))
            ' chkPreview decides between an interactive preview and sending straight to the
            ' printer.
            If chkPreview.Checked Then
                frm.ShowDialog(Me)
            Else
                frm.PrintDirect()
            End If
            frm.Dispose()
            frm = Nothing

        Catch ex As Exception
            Dim stFrm As New StackFrame
            stFrm = New StackTrace().GetFrame(0)
            strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                   & stFrm.GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                   & stFrm.GetMethod.Name
            Exit Try
        Finally

            ' The default printer is restored even after a failure or cancel, so other programs
            ' are not left printing to this report's printer.
            FK01.FK01_SetDefaultPrinter(FK01.gstrDefaultPrinterNm)

            ' The progress form is usually already closed by PrintCommon; the inner Try absorbs
            ' the resulting error.
            Try
                Call FK01.FK01_FncToTopGamen(Me.Handle, "")
                MDL_LG84_Main.m_frmSyori.Close()
                MDL_LG84_Main.m_frmSyori = Nothing
            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strErr <> "" Then
                MessageBox.Show(strErr, C_XLS_SHEET_NM, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Saves the current result as an Excel file. It asks for a path, builds the report through
    ''' PrintCommon with the Excel flag, writes the file, runs the conversion macro on it, then
    ''' opens it.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()

        Dim strErr As String = ""

        Dim strXlsFullPath As String

        Try

            '最後一行が空行ならば終了
            If spdBody.ActiveSheet.RowCount = 0 Then
                ' An empty grid means no search result; the message is shown by Finally.
                strErr = "出力するデータがありません"
                Exit Try
            End If

            strXlsFullPath = ""
            ' The dialog starts in the temp folder with the sheet name as default file name; a
            ' negative result ends here.
            If COM08_ShowOpenFileDialog("保存先のファイルを指定してください", _
                                        C_XLS_SHEET_NM & ".xlsx", _
                                        FK01.gstrMyTmpDirNm, strXlsFullPath, strErr) < 0 Then
                Exit Try
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'テンプレートファイルがあるかのチェック
            If Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                strErr = "デザインファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            FK01.FK01_WriteOpeLog("エクセル", _
                                  "追跡番号: " & Me.txtTuisekiCd.Text & ", " & _
                                  "貸出中期間: " & Me.txtKikanYmdFr.Text & " ～ " & Me.txtKikanYmdTo.Text & ", " & _
                                  "商品コード: " & Me.txtHinCd.Text)

            ' True makes MakeNewPage fill the sheet-name cell on each page.
            If PrintCommon(True, strErr) < 0 Then Exit Try

            ' The preview form writes the built document to the chosen path without showing
            ' itself.
            Dim frm As New FRM_COM01_Preview(C_XLS_SHEET_NM, strXlsFullPath, "", True)
            frm.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM))
            frm.ExcelOutDirect()
            frm.Dispose()

            Call FK01.FK01_FncToTopGamen(Me.Handle, "")

            '進捗バーを表示
            MDL_LG84_Main.m_frmSyori = New FRM_COM09_001(Me, True, {"エクセル編集中"})
            ' The progress bar has one step, which is counted after the macro. The macro receives
            ' the saved path, the page height of 45 rows and the first data row of 9 as arguments.
            MDL_LG84_Main.m_frmSyori.SetBarValue(1, 0, 0)

            'マクロを実行する
            If COM08_RunMacro2(FK01.gstrXlsDirNm, _
                                C_XLS_CONVERT_FILENM, _
                                C_XLS_CONVERT_MACRONM, _
                                strXlsFullPath, strErr, _
                                {strXlsFullPath, _
                                        m_Design_PageRow, _
                                        m_Design_StartRow}) <> 0 Then
                Exit Try
            End If

            ' Reached only when COM08_RunMacro2 returned 0.
            MDL_LG84_Main.m_frmSyori.CountUp(0)
            Call FK01.FK01_FncToTopGamen(Me.Handle, strErr)

            '進捗BARを消す
            MDL_LG84_Main.m_frmSyori.Close()
            ' After the progress form closes, Process.Start opens the saved file with the
            ' application associated with it.
            MDL_LG84_Main.m_frmSyori = Nothing

            '（必要なユーザー操作）
            System.Diagnostics.Process.Start(strXlsFullPath)

        Catch ex As Exception
            Dim stFrm As New StackFrame
            stFrm = New StackTrace().GetFrame(0)
            strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                   & stFrm.GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                   & stFrm.GetMethod.Name
            Exit Try
        Finally
            Try
                Call FK01.FK01_FncToTopGamen(Me.Handle, "")
                MDL_LG84_Main.m_frmSyori.Close()
                MDL_LG84_Main.m_frmSyori = Nothing
            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErr <> "" Then
                MessageBox.Show(strErr, C_XLS_SHEET_NM, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Chooses the printer for F10 from the name stored under MDL_LG84_Main.m_iniKeyPrinterNm. It
    ''' returns 0 with the name in PO_PrinterNm, which may be empty when preview is on, or -255
    ''' after showing its own message.
    ''' </summary>
    Private Function CheckZenkaiPritner(ByRef PO_PrinterNm As String, ByRef PO_ErrMsg As String) As Integer

        Dim RtnCd As Integer = -255

        Try

            'ⅱ)	全てのプリンタに対する処理を行う
            PO_PrinterNm = ""

            Dim strPrinterNmSet As String = ""
            Dim strPrinterNmIni As String = ""
            Dim bRet As Boolean = False

            Call Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, MDL_LG84_Main.m_iniKeyPrinterNm, strPrinterNmIni)

            Dim strPrintNm As String = ""
            ' The stored name is checked by Com02_CheckWanPrinter; when that returns an empty
            ' name, the name it placed in strPrinterNmSet is used instead.
            strPrintNm = Com02.Com02_CheckWanPrinter(strPrinterNmIni, strPrinterNmSet, bRet)
            If strPrintNm = "" Then
                ' With preview on, an empty name is still accepted here because the preview form
                ' handles printer choice.
                strPrintNm = strPrinterNmSet
                'プレビュー表示無にしているのに、標準プリンターすらなければエラーにする
                If chkPreview.Checked = False _
                    And strPrintNm = "" Then
                    ' This message is shown directly and PO_ErrMsg stays empty, so the caller
                    ' stops without a second box.
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & _
                                    "プリンタを設定してください",
                                    C_XLS_SHEET_NM, MessageBoxButtons.OK)
                    Exit Try
                End If
            End If

            ' Only success paths assign the output; a failure leaves it empty from the top of the
            ' method.
            PO_PrinterNm = strPrintNm

            RtnCd = 0

        Catch ex As Exception
            Dim stFrm As New StackFrame
            stFrm = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                   & stFrm.GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                   & stFrm.GetMethod.Name
        End Try

        Return RtnCd

    End Function

    ''' <summary>
    ''' Builds the report for both F10 and F11. It checks the template, opens a progress form,
    ''' rebuilds the criteria text and the page design fields, and runs PrintData. It returns 0 on
    ''' success, or -255 with PO_ErrMsg filled by the template check or an exception.
    ''' </summary>
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer

        Dim RtnCd As Integer = -255

        Try

            PO_ErrMsg = ""

            'テンプレートファイルがあるかのチェック
            If Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                ' The template check here guards callers that skip their own check.
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If


            ' This progress form is used by PrintData's counter and cancel checks and closed below
            ' on success.
            MDL_LG84_Main.m_frmSyori = New FRM_COM09_001(Me, True, {"データ出力中"})


            ' Setting Length to 0 empties the builder, so each print starts from fresh text.
            m_prtJoken.Length = 0
            m_prtJoken.Append("期間:" & Com06_DayFmt(MDL_LG84_Main.m_Joken.KikanYmdFr) & "～" & Com06_DayFmt(MDL_LG84_Main.m_Joken.KikanYmdTo))
            m_prtJoken.Append("　追跡番号:" & MDL_LG84_Main.m_Joken.TuisekiCd)
            m_prtJoken.Append("　商品ｺｰﾄﾞ:" & MDL_LG84_Main.m_Joken.HinCd)
            m_prtJoken.Append("　売上伝票No:" & MDL_LG84_Main.m_Joken.DenNo)
            ' The unreturned-only flag appears in the criteria text only when it is set.
            If MDL_LG84_Main.m_Joken.OnlyMihen Then
                m_prtJoken.Append("　未返却のみ")
            End If

            ' The constants are copied into fields because PrintKeisen, MakeNewPage and the macro
            ' arguments in F11 read the fields.
            m_Design_StartRow = C_DSN_START_ROW
            m_Design_ShtNm = C_XLS_SHEET_NM
            m_Design_Cols = C_DSN_COLS
            m_Design_PageRow = C_DSN_PAGEROW
            m_Design_MeiCnt = C_DSN_MEI_CNT

            '（共通処理）
            If PrintData(PI_ForExcel) < 0 Then Exit Try

            ' On a PrintData failure this close is skipped, and the caller's Finally closes the
            ' progress form instead.
            Call FK01.FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)
            MDL_LG84_Main.m_frmSyori.Close()
            MDL_LG84_Main.m_frmSyori = Nothing

            RtnCd = 0

        Catch ex As Exception
            Dim stFrm As New StackFrame
            stFrm = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                   & stFrm.GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                   & stFrm.GetMethod.Name
        End Try

        Return RtnCd

    End Function

    ''' <summary>
    ''' Writes table 0 of m_ds into XlsxReport1 page by page from the template. Each product starts
    ''' with a shaded header line, and each line gets borders from PrintKeisen. It returns 0 when
    ''' done and -255 on error or cancel.
    ''' </summary>
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer

        Dim strErr As String = ""
        Dim RtnCd As Integer = -255

        Try

            With Me.XlsxReport1

                Dim iPageNo As Integer
                Dim iKenCount As Integer

                '進捗BAR初期設定
                Dim iMaxCnt As Integer = 0
                ' The bar size adds rows from every table, while the loop below lays out table 0
                ' only.
                For i As Integer = 0 To m_ds.Tables.Count - 1
                    iMaxCnt += m_ds.Tables(i).Rows.Count
                Next
                MDL_LG84_Main.m_frmSyori.SetBarValue(iMaxCnt, 0, 0)


                ' Loading the template here sets which file the report is built from.
                .FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm
                .Report.Start(C_XLS_SHEET_NM)
                .Report.File()

                'ページ番号
                iPageNo = 1
                ' Page 1 receives the first row and table 0's name for the sheet-name cell; later
                ' pages receive an empty name.
                Call MakeNewPage(iPageNo, m_ds.Tables(0).Rows(0), m_ds.Tables(0).TableName, PI_ForExcel)

                '1)	印刷用(計のみのヘッダー)にあるデータ行数をクリア
                m_xlsOutRowCount = 0

                ' iKenCount counts lines used on the current page, headers included, and starts at
                ' 0 as a VB local. It and m_xlsOutRowCount are reset and incremented together, so
                ' they always hold the same value.
                For i As Integer = 0 To m_ds.Tables(0).Rows.Count - 1

                    Dim dr As DataRow = m_ds.Tables(0).Rows(i)

                    ' A break happens when 36 lines are used, or when 35 are used and a new
                    ' product starts. Example: at 35 lines, a new product's header and first
                    ' record need two slots, so both move to the next page. For i = 0, Math.Max
                    ' compares row 0 with itself, so this second test cannot fire.
                    If iKenCount >= m_Design_MeiCnt OrElse _
                            (iKenCount + 1 >= m_Design_MeiCnt AndAlso _
                             CStr(m_ds.Tables(0).Rows(Math.Max(i - 1, 0)).Item("HIN_CD")).Trim <> CStr(dr.Item("HIN_CD")).Trim) Then
                        '１ページの明細数が定義数を超えたら、改ページする
                        iPageNo += 1
                        ' Later pages get an empty sheet-name value, then the line counters
                        ' restart at 0.
                        Call MakeNewPage(iPageNo, dr, "", PI_ForExcel)
                        iKenCount = 0

                        ' 1)	印刷用(計のみのヘッダー)にあるデータ行数をクリア
                        m_xlsOutRowCount = 0
                    End If

                    ' The first line of a page lands on row 9 + 0 - 1 = 8 in Pos coordinates, and
                    ' each later line one row lower.
                    Dim iCellRow As Integer = m_Design_StartRow + m_xlsOutRowCount - 1
                    ' The same group test as ShowData: the first record or a changed trimmed
                    ' HIN_CD writes a product header line.
                    If i = 0 OrElse CStr(m_ds.Tables(0).Rows(i - 1).Item("HIN_CD")).Trim <> CStr(dr.Item("HIN_CD")).Trim Then
                        .Cell("**商品コード", 0, iKenCount).Value = CStr(dr.Item("HIN_CD")).Trim
                        .Cell("**品名", 0, iKenCount).Value = CStr(dr.Item("HIN_NM1")).Trim

                        ' The header line is shaded across columns 1 to 9, from enmCol.DataNo + 1
                        ' to enmCol.JyuNo.
                        .Pos(enmCol.DataNo + 1, iCellRow, enmCol.JyuNo, iCellRow).Attr.BackColor = Color.Gainsboro

                        '罫線
                        If PrintKeisen() < 0 Then Exit Try

                        ' The header uses one line slot, so the record below it goes one row
                        ' lower.
                        iKenCount += 1

                        '1)	印刷用(計のみのヘッダー)にあるデータ行数をカウントup
                        m_xlsOutRowCount += 1
                    End If

                    ' The tracking number is printed only where it changes or a new product
                    ' starts, as on screen.
                    If i = 0 OrElse _
                            CStr(m_ds.Tables(0).Rows(i - 1).Item("HIN_CD")).Trim <> CStr(dr.Item("HIN_CD")).Trim OrElse _
                            CStr(m_ds.Tables(0).Rows(i - 1).Item("TUISEKI_CD")).Trim <> CStr(dr.Item("TUISEKI_CD")).Trim Then
                        .Cell("**追跡番号", 0, iKenCount).Value = CStr(dr.Item("TUISEKI_CD")).Trim
                    End If
                    .Cell("**納品日", 0, iKenCount).Value = Com06_DayFmt(CStr(dr.Item("HAIT_YMD")).Trim)
                    .Cell("**返却日", 0, iKenCount).Value = Com06_DayFmt(CStr(dr.Item("HENK_YMD")).Trim)
                    .Cell("**得意先コード", 0, iKenCount).Value = CStr(dr.Item("TOKSK_CD")).Trim
                    .Cell("**得意先略名", 0, iKenCount).Value = CStr(dr.Item("TOKSK_RM")).Trim

                    ' A blank order number prints as "-".
                    If CStr(dr.Item("JYU_NO")).Trim <> "" Then
                        .Cell("**受注No", 0, iKenCount).Value = CStr(dr.Item("JYU_NO"))
                    Else
                        .Cell("**受注No", 0, iKenCount).Value = "-"
                    End If
                    .Cell("**売上伝票No", 0, iKenCount).Value = CStr(dr.Item("DEN_NO")).Trim

                    '罫線
                    If PrintKeisen() < 0 Then Exit Try

                    ' PrintKeisen must run before this increment because it derives the row from
                    ' m_xlsOutRowCount.
                    iKenCount += 1

                    '1)	印刷用(計のみのヘッダー)にあるデータ行数をカウントup
                    m_xlsOutRowCount += 1

                    '画面で確認できる最低限のみでいい
                    MDL_LG84_Main.m_frmSyori.CountUp(0)

                    Application.DoEvents()
                    ' A cancel leaves the loop with -255 before Report.End; Finally still ends the
                    ' page and report.
                    If MDL_LG84_Main.m_frmSyori.CancelClicked Then
                        strErr = "処理を中止しました。"
                        Exit Try
                    End If

                Next

                ' Ends the report once all rows are written; Finally calls Report.End again as a
                ' guard.
                .Report.End()

            End With

            RtnCd = 0

        Catch ex As Exception
            Dim stFrm As New StackFrame
            stFrm = New StackTrace().GetFrame(0)
            strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                   & stFrm.GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                   & stFrm.GetMethod.Name
            Exit Try

        Finally

            ' Each End call has its own Try, so both are attempted after an error and any failure
            ' in them is ignored.
            Try
                Me.XlsxReport1.Page.End()
            Catch ex As Exception

            End Try
            Try
                Me.XlsxReport1.Report.End()
            Catch ex As Exception

            End Try

            If strErr <> "" Then
                MessageBox.Show(strErr, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return RtnCd

    End Function

    ''' <summary>
    ''' 新ページを作成する
    ''' </summary>
    ''' <param name="PI_PageNo">ページ番号</param>
    ''' <param name="PI_dr">見出し設定に使用するレコード</param>
    ''' <param name="PI_GroupRm">見出し設定に使用する文字列、Nothingの時はPI_drより設定する</param>
    ''' <param name="PI_ReplaceKaiSheetNm">新シートを入れる場合はTrue</param>
    ''' <returns></returns>
    Private Function MakeNewPage( _
                                ByVal PI_PageNo As Integer, _
                                ByVal PI_dr As DataRow, _
                                ByVal PI_GroupRm As String, _
                                ByVal PI_ReplaceKaiSheetNm As Boolean) As Boolean

        ' bRet is never set, so the method always returns False; PrintData ignores the result.
        Dim bRet As Boolean = False

        With Me.XlsxReport1

            ' Page 1 starts the template sheet named m_Design_ShtNm; every later page continues
            ' with Page.Next(True).
            If PI_PageNo = 1 Then
                .Page.Start(m_Design_ShtNm, "1")
            Else
                .Page.Next(True)
            End If

            ' Repeat gets rows 1 to m_Design_PageRow, the 45-row page height including borders.
            .Page.Repeat(1, m_Design_PageRow)

            .Cell("**会社コード", 0, 0).Value = FK01.gstrKaiCd
            .Cell("**会社略名", 0, 0).Value = FK01.gstrKaiRyk

            ' Each page repeats the company, the criteria text built in PrintCommon, and the
            ' creation date in invariant yyyy/MM/dd form.
            .Cell("**条件", 0, 0).Value = m_prtJoken.ToString
            .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

            ' PrintData passes its Excel flag here, so the sheet-name cell is written only for F11
            ' output.
            If PI_ReplaceKaiSheetNm Then
                .Cell("**エクセル出力時改シート名", 0, 0).Value = PI_GroupRm
            End If

        End With

        Return bRet

    End Function
    ''' <summary>
    ''' Draws thin black borders around the current report line. The row comes from
    ''' m_xlsOutRowCount, so this must be called after a line is written and before the counter is
    ''' advanced.
    ''' </summary>
    Private Function PrintKeisen() As Integer

        Dim strErr As String = ""
        Dim RtnCd As Integer = -255

        Try

            With Me.XlsxReport1
                ' Same formula as iCellRow in PrintData; with 9 and a counter of 2 it gives row
                ' 10.
                Dim iRow1 As Integer = m_Design_StartRow + m_xlsOutRowCount - 1
                ' 1 + m_Design_Cols - 1 is column 9. Right borders across columns 1 to 9 make the
                ' vertical lines between all cells of the line.
                .Pos(1, iRow1, 1 + m_Design_Cols - 1, iRow1).Attr.LineRight( _
                                                           AdvanceSoftware.VBReport8.BorderStyle.Thin, AdvanceSoftware.VBReport8.xlColor.Black)

                .Pos(1, iRow1, 1 + m_Design_Cols - 1, iRow1).Attr.LineTop( _
                                                           AdvanceSoftware.VBReport8.BorderStyle.Thin, AdvanceSoftware.VBReport8.xlColor.Black)

                .Pos(1, iRow1, 1 + m_Design_Cols - 1, iRow1).Attr.LineBottom( _
                                                           AdvanceSoftware.VBReport8.BorderStyle.Thin, AdvanceSoftware.VBReport8.xlColor.Black)

                ' The left border on column 1 closes the line's left edge; the right border on
                ' column 9 closes its right edge.
                .Pos(1, iRow1, 1, iRow1).Attr.LineLeft( _
                                                           AdvanceSoftware.VBReport8.BorderStyle.Thin, AdvanceSoftware.VBReport8.xlColor.Black)

                .Pos(1 + m_Design_Cols - 1, iRow1, 1 + m_Design_Cols - 1, iRow1).Attr.LineRight( _
                                                           AdvanceSoftware.VBReport8.BorderStyle.Thin, AdvanceSoftware.VBReport8.xlColor.Black)
            End With

            RtnCd = 0

        Catch ex As Exception
            Dim stFrm As New StackFrame
            stFrm = New StackTrace().GetFrame(0)
            strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                   & stFrm.GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                   & stFrm.GetMethod.Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_XLS_SHEET_NM, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return RtnCd

    End Function

    ''' <summary>
    ''' Report errors from XlsxReport1 are handed to COM02_JudgeVBReportError together with the
    ''' component.
    ''' </summary>
    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport8.ReportErrorEventArgs) Handles XlsxReport1.Error
        Call COM02_JudgeVBReportError(XlsxReport1, e)
    End Sub

#End Region


#Region "INIファイル"

    Private Function ReadIni() As Integer

        Dim strErr As String = ""
        Dim RtnCd As Integer = -255

        Try

            RtnCd = 0

        Catch ex As Exception
            Dim stFrm As New StackFrame
            stFrm = New StackTrace().GetFrame(0)
            strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                   & stFrm.GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                   & stFrm.GetMethod.Name
            Exit Try
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_XLS_SHEET_NM, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return RtnCd

    End Function

    Private Function WriteIni() As Integer

        Dim strErr As String = ""
        Dim RtnCd As Integer = -255

        Try

            RtnCd = 0

        Catch ex As Exception
            Dim stFrm As New StackFrame
            stFrm = New StackTrace().GetFrame(0)
            strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                   & stFrm.GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                   & stFrm.GetMethod.Name
            Exit Try
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_XLS_SHEET_NM, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return RtnCd

    End Function

#End Region

#Region "読み込みファイル"

    ''' <summary>
    ''' The normal dropdown is cancelled and treated as F4, so the button opens the sales slip
    ''' lookup instead.
    ''' </summary>
    Private Sub txtDenNo_DropDownOpen(sender As Object, e As DropDownOpeningEventArgs) Handles txtDenNo.DropDownOpening
        e.Cancel = True
        Call txtDenNo_KeyDown(sender, New KeyEventArgs(Keys.F4))
    End Sub

    ''' <summary>
    ''' Space or F4 on the slip number field opens the sales slip lookup, and a selection fills the
    ''' field. The key is ignored when the field is read-only.
    ''' </summary>
    Private Sub txtDenNo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtDenNo.KeyDown
        Dim strErr As String = ""

        Try
            Dim ctl As Ctl_GcColorText = CType(sender, Ctl_GcColorText)
            ' A read-only field never opens the lookup, whether reached by key or by the dropdown
            ' button.
            If ctl.ReadOnly = True Then Exit Try

            Dim dtSansyo As New List(Of FK03Uri.gtypFK03Uri)
            Dim myRet As Integer

            Select Case e.KeyCode
                Case Keys.Space, Keys.F4
                    e.Handled = True
                    ' EndSansyo runs before ShowSansyo opens a new lookup with any posting state
                    ' and the log-data condition OutOfUse.
                    FK03Uri.EndSansyo()
                    myRet = FK03Uri.ShowSansyo(Me, dtSansyo, FK03Uri.genmFK03InitialCond_KeijoFl.Any, False, False, FK03Uri.genmFK03UriInitialCond_LogData.OutOfUse)
                    If myRet = 0 Then
                        ' A return of 0 means a selection was made; only the first entry's slip
                        ' number is used.
                        ctl.Text = dtSansyo(0).DEN_NO
                    End If

            End Select

        Catch ex As Exception
            Dim stFrm As New StackFrame
            stFrm = New StackTrace().GetFrame(0)
            strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                   & stFrm.GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                   & stFrm.GetMethod.Name
            Exit Try
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region "売上入力へリンク"
    ' 売上入力を起動します
    Private Sub spdBody_CellDoubleClick(sender As Object, e As CellClickEventArgs) Handles spdBody.CellDoubleClick
        ' Starts the sales entry program for the double-clicked record, then polls the
        ' active-program table until the program appears there or about five seconds pass. Every
        ' exit, including Exit Sub inside Try, re-enables the form in Finally.
        Dim intRtn As Integer
        Dim strErr As String = ""
        Try

            ' Either edit or view permission allows the launch; without both the double-click does
            ' nothing.
            If Not (FK01.FK01_Kengen_CanEdit(m_nKyokaKbn_UriInp) _
                Or FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_UriInp)) Then
                ' ダブルクリック不可
                Exit Sub
            End If

            ' The record number comes from the hidden DataNo column; product header rows leave it
            ' empty.
            Dim strDenNum As String = Trim(spdBody.ActiveSheet.Cells(e.Row, enmCol.DataNo).Text)

            ' 売上データNO ブランクの場合、即終了
            If strDenNum = "" Then
                Exit Sub
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' Arguments are separated by spaces: company, operator, terminal, terminal name, then
            ' the fixed values "0" and the immediate-edit mode text, then the record number.
            Dim strCmdLine As String
            ' コマンドライン作成
            strCmdLine = FK01.gstrKaiCd _
                    & " " & FK01.gstrInpMan _
                    & " " & FK01.gstrTanmatu _
                    & " " & FK01.gstrTanmatuName _
                    & " " & "0" _
                    & " " & "即時修正" _
                    & " " & strDenNum

            ' 起動中確認
            Dim hpg As IntPtr
            ' A return of 15 means the sales entry window is already shown on this terminal; a
            ' negative return is an error already placed in strErr.
            intRtn = FK01.FK01_FncCheckHyojiPG(C_URIINP_PGID, hpg, strErr)
            If intRtn < 0 Then
                ' ERROR
                Exit Sub

            ElseIf intRtn = 15 Then
                ' PG起動中
                MessageBox.Show("売上入力画面は表示中です。先に売上入力画面を閉じてください", _
                                    C_XLS_SHEET_NM, _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' 終了
                Exit Sub
            End If

            ' PGID 消し込み （Acticve PGテーブル）
            Dim sFunc As String = ""
            Dim sTanmatuNm As String = ""

            ' Registers the program ID before launch. A positive return means another terminal
            ' holds it, and that terminal's name in sTanmatuNm goes into the message.
            intRtn = FK01.FK01_FncEntry_PGID(C_URIINP_PGID, sFunc, sTanmatuNm, strErr, False)
            If intRtn <> 0 Then
                '更新失敗
                'エラーが無かった場合、ほかの端末で起動中
                If intRtn > 0 Then
                    ' The message is shown by Finally when Exit Sub leaves.
                    strErr = "他の端末で 『" & sTanmatuNm & "』 が起動されているため、" & ControlChars.CrLf _
                                        & "この端末で 『売上入力』 を起動することはできません。"
                End If
                Exit Sub
            End If

            ' 起動
            If Process.Start(m_exePath_UriInp, strCmdLine) Is Nothing Then
                'エラー
                strErr = "プログラムの起動に失敗しました。" & vbCrLf & strErr
                Exit Sub
            End If

            ' Polls every 100 ms. A result of 0 means the launched program's row is in the table
            ' and the wait ends. A result of 15 means no row yet, and after 51 such polls (about
            ' 5.1 seconds) the wait also ends.
            Dim iErr As Integer
            Dim sCounter As Integer = 0

            ' 終了待ち
            Do
                ' この端末で起動中の場合 5秒待ち
                Threading.Thread.Sleep(100)

                ' 起動中PGテーブルでチェック
                iErr = ReadPgHandle(C_URIINP_PGID, strErr)
                ' ReadPgHandle returns 0 when a matching row exists.
                If iErr = 0 Then
                    'まだ生存中
                    Exit Do

                ElseIf iErr = 15 Then
                    ' 終了
                    sCounter = sCounter + 1

                    ' The counter passes 50 on the 51st empty poll.
                    If sCounter > 50 Then
                        Exit Do
                    End If

                Else
                    ' Any other result is an error; ReadPgHandle has filled strErr and Finally
                    ' shows it.
                    Exit Sub
                End If
            Loop

        Catch ex As Exception
            ' Exit Sub in Catch still runs Finally, which re-enables the form and shows the
            ' message.
            Dim stFrm As StackFrame = New StackTrace().GetFrame(0)
            strErr = ex.Message & vbCrLf _
                    & vbCrLf _
                    & stFrm.GetMethod.ReflectedType.ToString & vbCrLf _
                    & stFrm.GetMethod.Name

            Exit Sub
        Finally
            ' Restores the form after every path, including the early exits.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strErr <> "" Then
                MessageBox.Show(strErr, _
                                C_XLS_SHEET_NM, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ' 起動中PGテーブルでチェック
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        ' Looks for this terminal's and company's row for the given program ID with a non-zero
        ' window handle. It returns 0 when found, 15 when none, and -255 on error, and it shows
        ' any error message itself.
        Dim RtnCd As Integer = -255

        Dim retc As Com01Def.Com01Err
        Dim strSQL As String

        Dim ds As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            '引数のチェック(サブルーチン内に残すべき項目)
            PI_PgId = Trim(PI_PgId)

            PO_ErrMsg = ""

            ' A blank or all-space ID is rejected before any query runs.
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            '起動中PGテーブルから自分を読む
            strSQL = ""
            ' Each single quote in the values is doubled before they are placed inside the quoted
            ' SQL literals.
            strSQL = strSQL & "SELECT HWND FROM C14_ACTIVE_PG "
            strSQL = strSQL & " WHERE"
            strSQL = strSQL & "   HWND <> 0 AND "
            strSQL = strSQL & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQL = strSQL & "   TANID = '" & Replace(FK01.gstrTanmatu, "'", "''") & "' AND "
            strSQL = strSQL & "   KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            ds = New DataSet
            retc = FK01.gcnnMain.ExecuteAdapter(strSQL, ds, "")

            ' A negative status is a read failure; Com01Err.Inv is the status for no matching
            ' data.
            If retc < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Try
            ElseIf retc = Com01Def.Com01Err.Inv Then
                ' 15 is the no-data code that spdBody_CellDoubleClick counts while waiting.
                RtnCd = 15 'データなし
                Exit Try
            End If

            '存在すれば、終了
            RtnCd = 0

        Catch ex As Exception
            Dim stFrm As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf _
                    & ControlChars.CrLf _
                    & stFrm.GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                    & stFrm.GetMethod.Name
        Finally
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return RtnCd

    End Function
#End Region

    ''' <summary>
    ''' Walks the given containers and their nested Panels and GroupBoxes, turning on drop for the
    ''' dropdown of every Ctl_GcColorText whose first side button is visible.
    ''' </summary>
    Private Sub InitChildCtrlAllowDrop(ParamArray PI_Container() As Control)
        Dim ctl As Control

        For i As Integer = 0 To PI_Container.Length - 1
            For Each ctl In PI_Container(i).Controls

                Select Case True

                    Case TypeOf ctl Is Ctl_GcColorText

                        ' Text boxes without side buttons, or with the first one hidden, are left
                        ' unchanged.
                        If CType(ctl, Ctl_GcColorText).SideButtons.Count > 0 Then
                            If CType(ctl, Ctl_GcColorText).SideButtons(0).Visible Then
                                CType(ctl, Ctl_GcColorText).DropDown.AllowDrop = True
                            End If
                        End If

                    Case TypeOf ctl Is Panel, TypeOf ctl Is GroupBox

                        ' Nested containers are handled by recursion, so controls at any depth
                        ' under Panel1 are reached.
                        If ctl.HasChildren Then
                            Me.InitChildCtrlAllowDrop(ctl)
                        End If

                End Select

            Next
        Next

    End Sub

    Private Sub spdBody_EnterCell(sender As Object, e As EnterCellEventArgs) Handles spdBody.EnterCell
        If spdBody.ActiveSheet.Cells(e.Row, enmCol.TuisekiCd).Text <> "" Then
            If e.Column = enmCol.TuisekiCd Then

            End If
        End If
    End Sub
End Class
