' Implements a sales list screen. The user enters ranges for sales, delivery, start and return
' dates and for customer codes, and picks an office. btnSearch_Click (also run by F1) validates
' them, stores them in the shared MDL_LU81_Main.m_Joken and fills m_ds through
' SalesListQueries.GetData; ShowData then writes spdMain as one row per record plus a grand-total
' row. F10 prints that grid through a VBReport template (PrintCommon, PrintData, KaiPage,
' PrintKeisen), F11 hands the grid to Com08 for Excel output, and double-clicking a detail row
' launches the separate sales-entry program for that row. SubChangeMode decides which function
' keys are usable, and the window geometry and preview choice are kept in the program's ini file
' between runs. Most routines return 0 on success or -255 on failure and show their own error
' message in Finally.
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports AdvanceSoftware.VBReport

''' <summary>
''' Inherits the function-key framework of FRM_COM01_001; SubF5Syori to SubF11Syori below override
''' its key handlers, and SyoriBtnChg sets whether each key is usable.
''' </summary>
Public Class SalesListForm
    Inherits FRM_COM01_001

    '#########################################################################################################
    '定数
    '#########################################################################################################
    Private Const C_STYLENAME_TEXT As String = "styText"                            '通常テキスト
    ''' <summary>
    ''' SetSpdDefine registers these style names on spdMain, and ShowData and AddSpread_Gokei assign
    ''' them to cells by name, so a name here must match its registration exactly.
    ''' </summary>
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"                 '通常テキスト(右寄せ)
    Private Const C_STYLENAME_CURRENCY As String = "styCurrency"                    '通貨型
    ''' <summary>
    ''' "D11" is the sales-entry program's id: it is used to read this user's permission for that
    ''' program, to check whether it is already shown, to register its entry and to poll the
    ''' active-program table after launch.
    ''' </summary>
    Private Const C_URIINP_PGID As String = "D11"
    ''' <summary>
    ''' Joined to FK01.gstrExeDirNm in the constructor to give m_exePath_UriInp, the file
    ''' Process.Start runs on a grid double-click.
    ''' </summary>
    Private Const C_URIINP_EXENAME As String = "FkHb_D11.exe"
    ''' <summary>
    ''' Serves as the caption of every message box, the VBReport report and page name, the preview
    ''' title and the Excel output title.
    ''' </summary>
    Private Const C_XLS_SHEET_NM As String = "売上一覧表"
    ''' <summary>
    ''' Template layout: records start at row 7, take 1 row each, span 10 columns and a page is 54
    ''' rows; KaiPage uses these to give 54 - 7 = 47 record rows per page.
    ''' </summary>
    Private Const C_DSN_START_ROW As Integer = 7
    ''' <summary>
    ''' Height of one record in template rows; KaiPage and PrintKeisen add Rows - 1 to a start row
    ''' to find a record's last row.
    ''' </summary>
    Private Const C_DSN_ROWS As Integer = 1             '１行
    ''' <summary>
    ''' Used both as the last styled spread column (it equals enmCol.CashKin, 10) and as the width
    ''' of the bordered and bold range in the template, columns 1 to 10.
    ''' </summary>
    Private Const C_DSN_COLS As Integer = 10            '全列数
    ''' <summary>
    ''' Page height in template rows; KaiPage starts a new page once the next start row reaches it.
    ''' </summary>
    Private Const C_DSN_PAGEROW As Integer = 54
    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

    'スプレッドのカラム
    Private Enum enmCol
        ''' <summary>
        ''' Each member's value is its spread column index, 0 to 10. DataNo (0) is hidden by
        ''' SetSpdDefine but still holds the data number that the double-click handler reads.
        ''' </summary>
        DataNo
        DenYmd
        DenNo
        HaitKbnNm
        HaitYmd
        EndYmd
        TanRm
        TokskCd
        TokskNm1
        ''' <summary>
        ''' KakeKin (9) and CashKin (10) are the two currency columns; they are summed into m_souKei
        ''' and shown on the total row.
        ''' </summary>
        KakeKin
        CashKin
        ListEnd
    End Enum

    '小計、合計用構造体
    Public Structure KeiStruct
        ''' <summary>
        ''' Running totals for the total row. ShowData adds each record's amounts here, and
        ''' AddSpread_Gokei copies the structure to write the row.
        ''' </summary>
        Dim TanRm As String
        Dim KakeKin As Decimal
        Dim CashKin As Decimal

        ''' <summary>
        ''' Called at the start of every ShowData run so totals from an earlier search never carry
        ''' over.
        ''' </summary>
        Public Sub Initialize()
            TanRm = ""
            KakeKin = 0
            CashKin = 0
        End Sub
    End Structure

    ''' <summary>
    ''' InitErr follows a failed load, Init is the empty search screen, and Hyoji follows a search;
    ''' SubChangeMode applies each one to the panels and function keys.
    ''' </summary>
    Private Enum MyMode As Integer
        InitErr
        Init
        Hyoji
    End Enum

#Region "★変数定義"
    '#########################################################################################################
    'モジュールレベル変数定義
    '#########################################################################################################
    Private m_mode As MyMode                '画面モード
    ''' <summary>
    ''' Permission level for program D11, filled in the constructor by FK01_GetKengen; the
    ''' double-click handler passes it to FK01_Kengen_CanEdit and FK01_Kengen_CanSyokai and does
    ''' nothing when both return False.
    ''' </summary>
    Private m_nKyokaKbn_UriInp As Integer         '売上伝票入力権限
    ''' <summary>
    ''' Full path of the sales-entry executable, built once in the constructor.
    ''' </summary>
    Private m_exePath_UriInp As String
    ''' <summary>
    ''' Search result owned by the form; GetKaisyuYoteiData disposes the previous DataSet before
    ''' filling a new one, and ShowData and PrintData read Tables(0).
    ''' </summary>
    Private m_ds As DataSet         'データセット
    ''' <summary>
    ''' Condition text for print headers. PrintCommon rebuilds it on one line and SubF11Syori
    ''' rebuilds it as several lines, each time after clearing it with Length = 0.
    ''' </summary>
    Private m_prtJoken As New Text.StringBuilder       '印刷時設定項目

    ''' <summary>
    ''' Template rows already written on the current page; PrintData adds m_Design_Rows after each
    ''' record and KaiPage resets it to 0 on a new page.
    ''' </summary>
    Private m_xlsOutRowCount As Integer            'Excel出力時の、出力済行数

    ''' <summary>
    ''' Template file name, "FkHb_ListFmt" + program id + "_" + program name + ".xlsx", looked up
    ''' under FK01.gstrXlsDirNm.
    ''' </summary>
    Public m_ExcelTemplateNm As String        'Exce(VBReportl)雛形名
    ''' <summary>
    ''' Copies of the C_DSN_* constants, set by PrintCommon before PrintData; KaiPage and
    ''' PrintKeisen read only these fields.
    ''' </summary>
    Private m_Design_StartRow As Integer           '雛形データ開始行
    Private m_Design_Rows As Integer        '雛形データ出力行数
    Private m_Design_Cols As Integer        '雛形データ出力列数
    Private m_Design_PageRow As Integer     '雛形一頁の行数
    Private m_Design_ShtNm As String        '雛形シート名

    '計用
    Dim m_souKei As KeiStruct

#End Region

#Region "★メイン処理"
    '#########################################################################################################
    'コンストラクタ
    '#########################################################################################################
    Public Sub New()
        '
        ' Windows フォーム デザイナ のために必要です。
        '
        InitializeComponent()

        ' Any message left in strMSG by the end of construction is shown in Finally and sets
        ' DialogResult to Abort.
        Dim strMSG As String = ""
        Dim strWork As String = ""
        Try
            'フォームタイトル
            Me.Text = Me.lblFrmTitle.Text

            ' The search panel stays hidden until SubChangeMode(Init) runs on Load.
            Me.pnl1.Visible = False
            Me.pnl1.Dock = DockStyle.Fill

            '位置・サイズをiniファイルから読込む
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strWork) = 0 And strWork <> "" Then
                If strWork = CType(FormWindowState.Maximized, String) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strWork <> CType(FormWindowState.Minimized, String) Then
                    ' Each of the four geometry keys is applied separately; a missing or empty key
                    ' leaves that dimension at its designer value.
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWork) = 0 And strWork <> "" Then
                        Me.Width = CType(strWork, Integer)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWork) = 0 And strWork <> "" Then
                        Me.Height = CType(strWork, Integer)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strWork) = 0 And strWork <> "" Then
                        Me.Top = CType(strWork, Integer)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWork) = 0 And strWork <> "" Then
                        Me.Left = CType(strWork, Integer)
                    End If
                End If
            End If

            '印刷プレビューありをiniファイルから読込む
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", strWork) = 0 And strWork = "0" Then
                Me.chkPreview.Checked = False
            Else
                Me.chkPreview.Checked = True
            End If
            '印刷時、使用テンプレートの設定
            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            'メモリー上の印刷条件クラスをクリア
            MDL_LU81_Main.m_Joken.Initialize()

            'データ取得設定をiniファイルから読込む 
            Me.ReadIni()

            'パネルを見えない位置にする
            Me.pnl1.SendToBack()
            ' WinForms docks controls from the back of the z-order first, so after pnl1 the footer
            ' and title panels are pushed further back, take their edges first, and leave the
            ' filled panel the space between them.
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()

            'スプレ以外の見えない位置にする
            Me.spdMain.Visible = False
            ' The grid fills its container but stays hidden until a search has rows to show or
            ' Hyoji mode displays it.
            Me.spdMain.Dock = DockStyle.Fill

            ' SetSpdDefine shows its own error, so only the early exit happens here; strMSG is
            ' still empty, and Finally neither shows a message nor sets Abort on this path.
            If SetSpdDefine() <> 0 Then
                Exit Sub
            End If

            '売上入力権限取得
            If FK01.FK01_GetKengen(C_URIINP_PGID, FK01.gstrInpMan, m_nKyokaKbn_UriInp, strMSG) <> 0 Then
                ' If FK01_GetKengen left a message in strMSG, Finally shows it and marks the form
                ' Abort.
                Exit Sub
            End If

            'PG存在確認
            Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_URIINP_EXENAME, m_exePath_UriInp)

            '画面初期値セット
            Me.txtDenYmdFr.Text = DateAndTime.Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) + "01"
            Me.txtDenYmdTo.Text = Com06.Com06_99toDD(Format(DateAndTime.Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) + "99", ""))
            ' The other ranges and the customer name labels start empty, and FncErrCheck skips
            ' empty pairs.
            Me.txtHaitYmdFr.Text = ""
            Me.txtHaitYmdTo.Text = ""
            Me.txtStartYmdFr.Text = ""
            Me.txtStartYmdTo.Text = ""
            Me.txtEndYmdFr.Text = ""
            Me.txtEndYmdTo.Text = ""
            Me.txtTokskCdFr.Text = ""
            Me.lblTokskRmFr.Text = ""
            Me.txtTokskCdTo.Text = ""
            Me.lblTokskRmTo.Text = ""

            ' Fills the office combo, then selects the entry matching m_Joken.JigyouCd, which was
            ' reset by Initialize above.
            FK04.FK04_SetCombo_Jigyou(True, strMSG, JigyouCombo)
            FK04.FK04_GetComboSelectIndex(Me.JigyouCombo, MDL_LU81_Main.m_Joken.JigyouCd, True, -1, 0)


        Catch ex As Exception
            ' Builds the message from the exception text plus the declaring type and method of the
            ' current frame; every routine in this form uses the same pattern.
            Dim objStack As New StackTrace(0)
            strMSG = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
            & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & Chr(13) _
            & Chr(10) & objStack.GetFrame(0).GetMethod.Name
        Finally
            ' Abort tells a caller that opened this form as a dialog that construction failed.
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Registers this program with its window handle before switching to Init mode; any failure
    ''' turns the screen to InitErr so every function key stays unusable.
    ''' </summary>
    Private Sub SalesListForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strMSG As String = ""

        Try
            'PG起動登録
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strMSG) < 0 Then
                ' Exit Sub inside Try still runs Finally, so a message returned by
                ' FK01_UpdateActivePG is shown there and the mode becomes InitErr.
                Exit Sub
            End If

            '初期画面モード設定
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)                       'ショートカットキー設定
            ' Init shows the search panel; the shortcut keys are bound before it.
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim objStack As New StackTrace(0)
            strMSG = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
            & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & Chr(13) _
            & Chr(10) & objStack.GetFrame(0).GetMethod.Name
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' InitErr hides the search panel and disables F5 to F11.
                SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Writes the same keys the constructor reads, so the next start reopens with this geometry and
    ''' preview choice.
    ''' </summary>
    Private Sub SalesListForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        FK01.FK01_WriteOpeLog("終了", "")
        '位置・サイズをiniファイルに書込む
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CType(Me.WindowState, String))
        ' The size and position are saved even when the window is maximized or minimized; on the
        ' next start the constructor ignores them in those two states.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CType(Me.Width, String))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CType(Me.Height, String))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CType(Me.Top, String))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CType(Me.Left, String))
        '印刷プレビューありをiniファイルに書込む
        If Me.chkPreview.Checked = True Then
            ' Stored as "1" or "0" to match the constructor's test for "0".
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If
        'データ取得設定をiniファイルに書込む 
        Me.WriteIni()
    End Sub

    ''' <summary>
    ''' Form-level shortcuts: F1 runs the search, and Enter on the preview checkbox moves focus on
    ''' instead of toggling it.
    ''' </summary>
    Private Sub SalesListForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Leaves keys alone while a drop-down is open, so Enter there picks an item rather than
        ' moving focus.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then
            Exit Sub
        End If
        ' The form is disabled while a search or print runs, so F1 cannot start a second search
        ' during one.
        If Me.Enabled = False Then
            Exit Sub
        End If
        Select Case e.KeyCode
            Case Keys.Enter
                Select Case Me.ActiveControl.Name
                    Case "chkPreview"                  '印刷プレビューあり
                        e.Handled = True
                        Me.SelectNextControl(Me.chkPreview, True, True, True, True)
                End Select
            ' Passes Nothing for sender and e; btnSearch_Click reads neither.
            Case Keys.F1                               '(F1)：集計
                e.Handled = True
                btnSearch_Click(Nothing, Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' Sets up spdMain once from the constructor: tab strip, focus indicator and key map through
    ''' SpdComm, R1C1 references, no row header, three named cell styles, and a hidden column 0.
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        '''=========================================================================
        '''<summary>Spred初期処理</summary>
        '''<returns>0=正常, 0以外=エラー</returns>
        '''=========================================================================
        Dim strMSG As String = ""

        ' Stays -255 unless every step below succeeds; Exit Try skips the assignment of 0.
        SetSpdDefine = -255
        Try
            '******* 共通部の設定 *******
            Me.spdMain.TabStripPlacement = TabStripPlacement.Bottom
            ' SpdComm helpers apply the program-wide focus look and key mapping to this grid.
            SpdComm.SetFocusIndicator(Me.spdMain)
            SpdComm.ChangeInputmap(Me.spdMain)

            'スプレッドのアクティブシートを得る
            With Me.spdMain.ActiveSheet
                ' R1C1 references keep cell addresses in row/column numbers, matching the numeric
                ' indexes in enmCol.
                .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
                .OperationMode = OperationMode.Normal

                '行ヘッダを消す
                .RowHeader.Visible = False

                '******* スタイルの設定 *******
                If SpdComm.AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT, strMSG, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then
                    Exit Try
                End If
                If SpdComm.AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT_RIGHT, strMSG, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> 0 Then
                    Exit Try
                End If
                ' Currency cells allow whole numbers only (0 decimals) in the range
                ' ±99,999,999,999,999.
                If SpdComm.AddNamedStyle_Currency(Me.spdMain, C_STYLENAME_CURRENCY, 0, -99999999999999.0, 99999999999999.0, True, strMSG, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.UseRegional) <> 0 Then
                    Exit Try
                End If
                '最初の列を非表示
                .Columns(0).Visible = False
            End With

            ' Column 0 (DataNo) was hidden just above; it is still written and read through cell
            ' text.
            SetSpdDefine = 0

        Catch ex As Exception
            Dim objStack As New StackTrace(0)
            strMSG = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
            & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & Chr(13) _
            & Chr(10) & objStack.GetFrame(0).GetMethod.Name
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Opens the printer settings dialog and, on OK only, reruns the search so the grid is
    ''' refreshed.
    ''' </summary>
    Private Sub btnSyosai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSyosai.Click
        Dim strMSG As String = ""
        Dim frm As PrinterSettingsForm = Nothing

        Try
            frm = New PrinterSettingsForm()
            ' Cancel or closing the dialog leaves the grid untouched; Finally still disposes the
            ' dialog.
            If frm.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub

            '集計ボタンをクリックする（Enter）
            btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            Dim objStack As New StackTrace(0)
            strMSG = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
            & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & Chr(13) _
            & Chr(10) & objStack.GetFrame(0).GetMethod.Name
            ' Restores the form in case the exception came from btnSearch_Click after it had
            ' disabled the form.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' The settings form is disposed on every path, including after an exception.
            If frm IsNot Nothing Then
                frm.Dispose()
                frm = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs a search: validate, log, clear the grid, fetch into m_ds, show rows, then switch to
    ''' Hyoji mode. The progress window is opened here and closed on success or in Finally.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSearch.Click
        '処理を行うボタンクリック時処理
        Dim strMSG As String = ""
        Dim hWnd As IntPtr

        Try
            ' Disabling the form blocks input and, through KeyDown's Enabled check, blocks a
            ' repeated F1 until Finally re-enables it.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '入力チェック
            If FncErrCheck() < 0 Then                                  'エラーチェック
                ' FncErrCheck has already shown its message; Finally only re-enables the form,
                ' because strMSG is empty.
                Exit Sub
            End If

            ' Logs the sales-date range and office text as entered, before any conversion.
            FK01.FK01_WriteOpeLog("集計", "売上日: " & Me.txtDenYmdFr.Text & " ～ " & Me.txtDenYmdTo.Text _
                  & ", 事業所: " & Me.JigyouCombo.Text)

            ' The grid is emptied and hidden first, so a failed fetch leaves no stale rows behind.
            Me.spdMain.ActiveSheet.RowCount = 0
            Me.spdMain.Visible = False

            ' 進捗画面表示 ###############################################################
            MDL_LU81_Main.m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ表示中"})
            ' 進捗バー設定（データ取得数を設定）
            MDL_LU81_Main.m_frmSyori.SetBarValue(1, 0, 0)

            ' GetKaisyuYoteiData shows its own errors, so only an exit is needed here.
            If Me.GetKaisyuYoteiData() < 0 Then
                Exit Sub
            End If

            ' No tables means the query returned no table; a table with zero rows instead falls
            ' through to Hyoji mode, which shows the empty grid and keeps F10 and F11 unusable
            ' because RowCount is 0.
            If m_ds.Tables.Count < 1 Then
                strMSG = "集計結果は０件でした。"
                Exit Sub
            ElseIf m_ds.Tables(0).Rows.Count = 0 Then
                'エラーとせず、空のSprを表示する
            Else
                ' 進捗バー設定（データ表示数を設定）
                MDL_LU81_Main.m_frmSyori.SetBarValue(1, 0, 0)

                'データをスプレッドに表示する
                If Me.ShowData < 0 Then
                    Exit Sub
                End If
                ' ShowData has appended n records plus one total row, so RowCount is n + 1.
                Me.spdMain.Visible = True

                ' 進捗バー増加
                MDL_LU81_Main.m_frmSyori.CountUp(1)
                ' DoEvents lets the progress window paint and register a Cancel click before
                ' CancelClicked is read.
                System.Windows.Forms.Application.DoEvents() '画面の描画処理を実行
                If MDL_LU81_Main.m_frmSyori.CancelClicked = True Then
                    strMSG = "処理を中止しました。"
                    Exit Sub
                End If

                'スプレッドの１行目をアクティブにする
                spdMain.ActiveSheet.SetActiveCell(0, 1)
                ' The first call scrolls row 0, column 1 to the top-left corner; the second then
                ' moves the active cell to the hidden column 0.
                spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)

                'フォーカスは左上にする
                spdMain.ActiveSheet.SetActiveCell(0, 0)
                spdMain.ShowActiveCell(VerticalPosition.Bottom, HorizontalPosition.Right)
            End If

            ' Brings this form to the front before closing the progress window, so focus returns
            ' here.
            hWnd = Me.Handle
            FK01.FK01_FncToTopGamen(hWnd, strMSG)
            ' 進捗画面閉じ ###############################################################
            MDL_LU81_Main.m_frmSyori.Close()
            MDL_LU81_Main.m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ' Hyoji enables F10 and F11 only when the grid has rows, shows the grid and focuses
            ' it; ShowData has already set this mode once.
            Me.SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim objStack As New StackTrace(0)
            strMSG = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
            & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & Chr(13) _
            & Chr(10) & objStack.GetFrame(0).GetMethod.Name
        Finally
            ' Closes the progress window if an early exit or exception left it open; any error
            ' while closing is swallowed so the form is always re-enabled.
            Try
                ' 進捗画面閉じ ###############################################################
                If MDL_LU81_Main.m_frmSyori IsNot Nothing Then
                    hWnd = Me.Handle
                    FK01.FK01_FncToTopGamen(hWnd, "")
                    MDL_LU81_Main.m_frmSyori.Close()
                    MDL_LU81_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Checks that each of the five From/To pairs is in order. On the first pair out of order it
    ''' focuses its From box, shows the message itself and returns -255.
    ''' </summary>
    Private Function FncErrCheck() As Integer
        '''=========================================================================
        '''<summary>エラーチェック処理</summary>
        '''<returns>0=正常, 0以外=エラー</returns>
        '''=========================================================================
        Dim strMSG As String = ""

        FncErrCheck = -255
        Try

            ' A pair is checked only when both boxes are non-blank. The comparison is on the raw
            ' text, so dates in the fixed yyyy/MM/dd form order chronologically, while codes
            ' compare character by character (for example "100" sorts before "20").
            If Trim(Me.txtDenYmdFr.Text) <> "" And Trim(Me.txtDenYmdTo.Text) <> "" AndAlso Me.txtDenYmdFr.Text > Me.txtDenYmdTo.Text Then
                ActiveControl = txtDenYmdFr
                strMSG = "売上日の範囲指定が不正です"
            ElseIf Trim(Me.txtHaitYmdFr.Text) <> "" And Trim(Me.txtHaitYmdTo.Text) <> "" AndAlso Me.txtHaitYmdFr.Text > Me.txtHaitYmdTo.Text Then
                ActiveControl = txtHaitYmdFr
                strMSG = "納品日の範囲指定が不正です"
            ElseIf Trim(Me.txtStartYmdFr.Text) <> "" And Trim(Me.txtStartYmdTo.Text) <> "" AndAlso Me.txtStartYmdFr.Text > Me.txtStartYmdTo.Text Then
                ActiveControl = txtStartYmdFr
                strMSG = "開始日の範囲指定が不正です"
            ElseIf Trim(Me.txtEndYmdFr.Text) <> "" And Trim(Me.txtEndYmdTo.Text) <> "" AndAlso Me.txtEndYmdFr.Text > Me.txtEndYmdTo.Text Then
                ActiveControl = txtEndYmdFr
                strMSG = "返却日の範囲指定が不正です"
            ElseIf Trim(Me.txtTokskCdFr.Text) <> "" And Trim(Me.txtTokskCdTo.Text) <> "" AndAlso Me.txtTokskCdFr.Text > Me.txtTokskCdTo.Text Then
                ActiveControl = txtTokskCdFr
                strMSG = "得意先の範囲指定が不正です"
            End If

            'エラー発生時はコントロールを活性にしMSG表示
            If strMSG <> "" Then
                ' The caller disabled the form before calling, so it is re-enabled before the
                ' message box appears.
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                MessageBox.Show(strMSG, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Cleared so the Finally block does not show the same message a second time.
                strMSG = ""
                Exit Function
            End If

            FncErrCheck = 0

        Catch ex As Exception
            Dim objStack As New StackTrace(0)
            strMSG = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
                     & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & Chr(13) _
                     & Chr(10) & objStack.GetFrame(0).GetMethod.Name
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Copies the screen conditions into MDL_LU81_Main.m_Joken, replaces m_ds with a new DataSet
    ''' filled by SalesListQueries.GetData, then advances the progress bar and honours Cancel. The
    ''' print and Excel headers read these stored ranges back later.
    ''' </summary>
    Private Function GetKaisyuYoteiData() As Integer
        '''=========================================================================
        '''<summary>データ取得処理</summary>
        '''<returns>0=正常, 0以外=エラー</returns>
        '''=========================================================================
        Dim strMSG As String = ""

        GetKaisyuYoteiData = -255
        Try
            'メモリー上の印刷条件クラスに検索条件を設定
            ' The date boxes show yyyy/MM/dd; the slips keep yyyyMMdd.
            MDL_LU81_Main.m_Joken.DenYmdFr = Replace(Trim(Me.txtDenYmdFr.Text), "/", "")
            MDL_LU81_Main.m_Joken.DenYmdTo = Replace(Trim(Me.txtDenYmdTo.Text), "/", "")
            MDL_LU81_Main.m_Joken.HaitYmdFr = Replace(Trim(Me.txtHaitYmdFr.Text), "/", "")
            MDL_LU81_Main.m_Joken.HaitYmdTo = Replace(Trim(Me.txtHaitYmdTo.Text), "/", "")
            MDL_LU81_Main.m_Joken.StartYmdFr = Replace(Trim(Me.txtStartYmdFr.Text), "/", "")
            MDL_LU81_Main.m_Joken.StartYmdTo = Replace(Trim(Me.txtStartYmdTo.Text), "/", "")
            MDL_LU81_Main.m_Joken.EndYmdFr = Replace(Trim(Me.txtEndYmdFr.Text), "/", "")
            MDL_LU81_Main.m_Joken.EndYmdTo = Replace(Trim(Me.txtEndYmdTo.Text), "/", "")
            MDL_LU81_Main.m_Joken.TokskCdFr = Trim(Me.txtTokskCdFr.Text)
            MDL_LU81_Main.m_Joken.TokskCdTo = Trim(Me.txtTokskCdTo.Text)
            ' The office code is the Tag of the selected combo item, not its display text.
            MDL_LU81_Main.m_Joken.JigyouCd = CStr(Me.JigyouCombo.SelectedItem.Tag)

            ' 進捗バー設定（データ取得数を設定）
            MDL_LU81_Main.m_frmSyori.SetBarValue(1, 0, 0)
            ' The previous result set is released before a new one is created, so m_ds never holds
            ' two searches.
            If Not (m_ds Is Nothing) Then
                m_ds.Dispose()
                m_ds = Nothing
            End If

            m_ds = New DataSet
            ' GetData fills m_ds in place; a negative result ends the fetch, and any message it
            ' returns is shown in Finally.
            If SalesListQueries.GetData(m_ds, strMSG) < 0 Then
                Exit Try
            End If
            ' 進捗バー増加
            MDL_LU81_Main.m_frmSyori.CountUp(0)
            ' Cancel is checked only after the whole fetch, so it stops the display, not the
            ' query.
            System.Windows.Forms.Application.DoEvents() '画面の描画処理を実行
            If MDL_LU81_Main.m_frmSyori.CancelClicked = True Then
                strMSG = "処理を中止しました。"
                Exit Try
            End If

            GetKaisyuYoteiData = 0

        Catch ex As Exception
            Dim objStack As New StackTrace(0)
            strMSG = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
            & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & Chr(13) _
            & Chr(10) & objStack.GetFrame(0).GetMethod.Name
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    '#########################################################################################################
    'データ表示処理
    '#########################################################################################################
    Private Function ShowData() As Integer
        ' Rebuilds the grid from m_ds.Tables(0): one styled row per record, with the two amounts
        ' summed into m_souKei, then one total row from AddSpread_Gokei. With records of 1,000/0
        ' and 500/200 (credit/cash), the total row shows 1,500 and 200.
        Dim strMSG As String = ""
        ShowData = -255
        Try
            ' The caller calls this only when Tables(0) has at least one row.
            Dim dt As DataTable = m_ds.Tables(0)

            With Me.spdMain.ActiveSheet
                ' Clearing RowCount means the rows are rebuilt from scratch on every search rather
                ' than appended.
                .RowCount = 0

                '２．初期化
                m_souKei.Initialize()

                Dim newRow As Integer = 0

                ' Rows are appended one at a time at the end, so the grid keeps the order of the
                ' query result.
                For loopCnt As Integer = 0 To dt.Rows.Count - 1

                    '明細行追加
                    .AddRows(.RowCount, 1)
                    ' AddRows inserted at the old RowCount, so the new row's index is RowCount -
                    ' 1.
                    newRow = .RowCount - 1

                    'スタイルシート設定
                    .Cells(newRow, 0, newRow, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                    ' The whole row gets the text style first; the slip number is then
                    ' right-aligned and columns 9 to 10 (KakeKin to C_DSN_COLS) get the currency
                    ' style.
                    .Cells(newRow, enmCol.DenNo).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(newRow, enmCol.KakeKin, newRow, C_DSN_COLS).StyleName = C_STYLENAME_CURRENCY

                    'データセット
                    .Cells(newRow, enmCol.DataNo).Text = dt.Rows(loopCnt)("DATA_NO").ToString        'データNo
                    ' Date columns are passed through Com06_DayFmt for display; the stored
                    ' yyyyMMdd form exists only in the DataSet.
                    .Cells(newRow, enmCol.DenYmd).Text = Com06.Com06_DayFmt(dt.Rows(loopCnt)("DEN_YMD").ToString)  '売上日
                    .Cells(newRow, enmCol.DenNo).Text = dt.Rows(loopCnt)("DEN_NO").ToString                      '伝票No
                    .Cells(newRow, enmCol.HaitKbnNm).Text = dt.Rows(loopCnt)("HAIT_KBN_NM").ToString                 '配区名
                    ' These columns are set through Value rather than Text, but they receive the
                    ' same kind of strings.
                    .Cells(newRow, enmCol.HaitYmd).Value = Com06.Com06_DayFmt(dt.Rows(loopCnt)("HAIT_YMD").ToString)   '配達日
                    .Cells(newRow, enmCol.EndYmd).Value = Com06.Com06_DayFmt(dt.Rows(loopCnt)("END_YMD").ToString)    '返却日
                    .Cells(newRow, enmCol.TanRm).Value = dt.Rows(loopCnt)("TAN_RM").ToString               '担当者名
                    .Cells(newRow, enmCol.TokskCd).Value = dt.Rows(loopCnt)("TOKSK_CD").ToString             '得意先コード
                    .Cells(newRow, enmCol.TokskNm1).Value = dt.Rows(loopCnt)("TOKSK_NM1").ToString            '得意先名１
                    ' The amounts are stored as Decimal in the grid; PrintData later copies these
                    ' Values straight into the report.
                    .Cells(newRow, enmCol.KakeKin).Value = CDec(dt.Rows(loopCnt)("KAKE_KIN"))                      '掛売上
                    .Cells(newRow, enmCol.CashKin).Value = CDec(dt.Rows(loopCnt)("CASH_KIN"))                     '現金売上

                    '３．合計セット
                    m_souKei.KakeKin += CDec(dt.Rows(loopCnt)("KAKE_KIN"))  '掛金額
                    ' The totals use the same CDec conversions as the cells, so the total row
                    ' equals the sum of the displayed amounts.
                    m_souKei.CashKin += CDec(dt.Rows(loopCnt)("CASH_KIN"))  '現金額

                Next

                '合計を表示
                If Me.AddSpread_Gokei(True) < 0 Then
                    ' AddSpread_Gokei shows its own error, and ShowData then returns -255.
                    Exit Try
                End If
            End With

            ' Sets Hyoji here as well as in the caller, so button states follow the grid's new row
            ' count.
            SubChangeMode(MyMode.Hyoji)

            ShowData = 0

        Catch ex As Exception
            Dim objStack As New StackTrace(0)
            strMSG = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
            & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & Chr(13) _
            & Chr(10) & objStack.GetFrame(0).GetMethod.Name
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function


#End Region

#Region "★単票毎処理"
    ''' <summary>
    ''' 合計行表示処理()
    ''' </summary>
    ''' <param name="PI_IsAllKei">True=最終/False=途中</param>
    ''' <returns>0=正常, 0以外=エラー</returns>
    ''' <remarks>合計行を追加します</remarks>
    Private Function AddSpread_Gokei(ByVal PI_IsAllKei As Boolean) As Integer
        ' Appends one summary row styled like a detail row but coloured with FK01.gcolorGokeiBack
        ' and gcolorGokeiFore. True labels it "合 計"; False labels it with KeiStruct.TanRm followed
        ' by " 計". Its amounts come from a copy of m_souKei.
        Dim strMSG As String = ""

        AddSpread_Gokei = -255

        Try
            With Me.spdMain.ActiveSheet
                Dim newRow As Integer = 0

                '行追加
                .AddRows(.RowCount, 1)
                ' Same append-at-end pattern as ShowData, so the summary row always follows the
                ' last detail row.
                newRow = .RowCount - 1

                'スタイルシート設定
                .Cells(newRow, 0, newRow, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                .Cells(newRow, enmCol.DenNo).StyleName = C_STYLENAME_TEXT_RIGHT
                .Cells(newRow, enmCol.KakeKin, newRow, C_DSN_COLS).StyleName = C_STYLENAME_CURRENCY

                '合計行コピー
                Dim kei As KeiStruct
                ' KeiStruct is a value type, so this assignment copies the totals and later
                ' changes to m_souKei do not affect this row.
                kei = m_souKei

                '見出しに色をつける
                .Cells(newRow, 0, newRow, .ColumnCount - 1).BackColor = FK01.gcolorGokeiBack
                ' The whole row is coloured, from column 0 to the last column.
                .Cells(newRow, 0, newRow, .ColumnCount - 1).ForeColor = FK01.gcolorGokeiFore

                .Cells(newRow, enmCol.DataNo).Text = ""

                ' The label goes in the sales-date column; PrintData later finds summary rows by
                ' looking for "計" in that column's text.
                If PI_IsAllKei Then
                    .Cells(newRow, enmCol.DenYmd).Text = "合 計"
                Else
                    .Cells(newRow, enmCol.DenYmd).Text = kei.TanRm & " 計"
                End If


                .Cells(newRow, enmCol.DenNo).Text = ""
                .Cells(newRow, enmCol.HaitKbnNm).Text = ""

                .Cells(newRow, enmCol.HaitYmd).Text = ""
                .Cells(newRow, enmCol.EndYmd).Text = ""
                .Cells(newRow, enmCol.TanRm).Text = ""
                .Cells(newRow, enmCol.TokskCd).Text = ""
                .Cells(newRow, enmCol.TokskNm1).Text = ""

                ' DataNo was set to "" above, so double-clicking this row finds no data number and
                ' does nothing.
                .Cells(newRow, enmCol.KakeKin).Value = kei.KakeKin    '掛金額小計
                .Cells(newRow, enmCol.CashKin).Value = kei.CashKin  '現金額小計

            End With

            AddSpread_Gokei = 0

        Catch ex As Exception
            Dim objStack As New StackTrace(0)
            strMSG = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
            & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & Chr(13) _
            & Chr(10) & objStack.GetFrame(0).GetMethod.Name
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Applies a screen mode: InitErr hides the search panel, Init shows it, and Hyoji shows and
    ''' focuses the grid. F5 to F9 are unusable in every mode; F10 and F11 become usable only in
    ''' Hyoji with at least one grid row. The mode is then stored in m_mode.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        '''=========================================================================
        '''<summary>画面モードの設定</summary>
        '''<param name="PI_Mode"> (INP)設定する画面モード</param>
        '''=========================================================================
        Dim strMSG As String = ""

        Try
            Select Case PI_Mode
                ' A failed load leaves only the disabled keys, so nothing can be printed or
                ' exported.
                Case MyMode.InitErr
                    Me.pnl1.Visible = False
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse) '処理可：真／不可：偽 (F5)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse) '処理可：真／不可：偽 (F6)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse) '処理可：真／不可：偽 (F7)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse) '処理可：真／不可：偽 (F8)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse) '処理可：真／不可：偽 (F9)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse) '処理可：真／不可：偽 (F10)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse) '処理可：真／不可：偽 (F11)

                ' Before any search every function key is off; searching is done with the button
                ' or F1, which SyoriBtnChg does not govern.
                Case MyMode.Init
                    Me.pnl1.Visible = True
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse) '処理可：真／不可：偽 (F5)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse) '処理可：真／不可：偽 (F6)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse) '処理可：真／不可：偽 (F7)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse) '処理可：真／不可：偽 (F8)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse) '処理可：真／不可：偽 (F9)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse) '処理可：真／不可：偽 (F10)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse) '処理可：真／不可：偽 (F11)
                ' F5 to F9 stay unusable here as well; their overrides below are empty.
                Case MyMode.Hyoji
                    'ボタン制御（データ表示後）
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse) '処理可：真／不可：偽 (F5)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse) '処理可：真／不可：偽 (F6)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse) '処理可：真／不可：偽 (F7)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse) '処理可：真／不可：偽 (F8)
                    Me.SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse) '処理可：真／不可：偽 (F9)

                    ' RowCount counts the total row too, so any grid with data has at least 2
                    ' rows, while an empty result leaves 0.
                    If spdMain.ActiveSheet.RowCount > 0 Then
                        Me.SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse) '処理可：真／不可：偽 (F10)
                    Else
                        Me.SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse) '処理可：真／不可：偽 (F10)
                    End If
                    If spdMain.ActiveSheet.RowCount > 0 Then
                        Me.SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse) '処理可：真／不可：偽 (F11)
                    Else
                        Me.SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse) '処理可：真／不可：偽 (F11)
                    End If

                    ' Focus moves to the grid so the arrow keys work at once after a search.
                    Me.spdMain.Visible = True
                    Me.ActiveControl = Me.spdMain

                ' The mode is stored even after this message, because the assignment below follows
                ' the Select.
                Case Else
                    strMSG = "入力パラメータが不正です。" & Chr(13) & Chr(10) _
                           & "PI_Mode = " & CType(PI_Mode, String) _
                           & "  SubChangeModeプロシージャ"
            End Select

            ' Recorded after the controls are updated.
            m_mode = PI_Mode

        Catch ex As Exception
            Dim objStack As New StackTrace(0)
            strMSG = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
            & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & Chr(13) _
            & Chr(10) & objStack.GetFrame(0).GetMethod.Name
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '''=========================================================================
    '''<summary>
    ''' スプレッドのセルダブルクリック時処理
    ''' </summary>
    '''<param name="sender"></param>
    '''<param name="e"></param>
    '''=========================================================================
    Private Sub spdMain_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick
        ' Opens the sales-entry program for the row's data number in "即時修正" mode. It requires edit
        ' or view permission, refuses when that program is already shown, registers the entry,
        ' starts the executable, then polls every 100 ms until it appears in the active-program
        ' table.
        Dim strMSG As String = ""
        Dim strDenNo As String
        Dim hWnd As IntPtr
        Dim nRet As Integer

        Try
            'メニュー（起動したPG）制御
            If FK01.FK01_Kengen_CanEdit(Me.m_nKyokaKbn_UriInp) = False And _
               FK01.FK01_Kengen_CanSyokai(Me.m_nKyokaKbn_UriInp) = False Then
                'エントリー権限／照会権限なし
                'メニュー（起動したPG）制御により使用できない
                Exit Sub
            End If


            ' Header clicks carry no data row.
            If e.ColumnHeader Then
                Exit Try
            End If
            ' Reads the hidden DataNo column; the total row holds "" there, so it is skipped.
            strDenNo = Trim(spdMain.ActiveSheet.Cells(e.Row, enmCol.DataNo).Text)
            If strDenNo = "" Then
                Exit Try
            End If

            ' The form stays disabled until Finally, including the wait loop below. The command
            ' line is space-separated: company, input user, terminal id, terminal name, "0",
            ' "即時修正", then the data number.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '起動パラメータを作る
            Dim shellname As String = FK01.gstrKaiCd & " " & _
                                      FK01.gstrInpMan & " " & _
                                      FK01.gstrTanmatu & " " & _
                                      FK01.gstrTanmatuName & " " & _
                                      "0" & " " & _
                                      "即時修正" & " " & _
                                      strDenNo

            'すでに起動しているかチェック（作業中のみ）
            nRet = FK01.FK01_FncCheckHyojiPG(C_URIINP_PGID, hWnd, strMSG)
            ' A negative result is an error whose message, if any, is shown in Finally.
            If nRet < 0 Then
                Exit Try
            ElseIf nRet = 15 Then
                MessageBox.Show("売上入力画面は表示中です。先に売上入力画面を閉じてください", _
                                C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Try
            Else
                'エントリーテーブルに登録する
                Dim strCurPgid As String = ""
                Dim strMePgNm As String = ""
                ' Registers D11 in the entry table before launching; a positive result is reported
                ' as the program already running on another terminal, named by strMePgNm.
                nRet = FK01.FK01_FncEntry_PGID(C_URIINP_PGID, strCurPgid, strMePgNm, strMSG, False)
                If nRet <> 0 Then
                    ' A negative result exits with whatever message the registration call
                    ' returned.
                    If nRet > 0 Then
                        strMSG = "他の端末で 『" & strMePgNm & "』 が起動されているため、" & vbCrLf _
                               & "この端末で 『売上入力』 を起動することはできません。"
                    End If
                    Exit Try
                End If
            End If

            'エントリーPG起動
            If System.Diagnostics.Process.Start(m_exePath_UriInp, shellname) Is Nothing Then
                ' Process.Start returns Nothing when no new process was started, which is reported
                ' here together with any earlier message.
                strMSG = "プログラムの起動に失敗しました。" & vbCrLf & strMSG
                Exit Try
            End If

            ' Polls the active-program table every 100 ms; each 15 (not yet registered) adds 1 to
            ' nLoopCnt, and the 51st gives up, about 5.1 seconds in all.
            Dim nLoopCnt As Integer = 0
            Do
                Threading.Thread.Sleep(100)
                nRet = ReadPgHandle(C_URIINP_PGID, strMSG)
                If nRet = 0 Then
                    '起動した
                    Exit Do
                ElseIf nRet = 15 Then
                    nLoopCnt = nLoopCnt + 1
                    ' The timeout exits silently: ReadPgHandle leaves strMSG empty when it returns
                    ' 15.
                    If nLoopCnt > 50 Then
                        Exit Try
                    End If
                Else
                    Exit Try
                End If
            Loop

        Catch ex As Exception
            Dim objStack As New StackTrace(0)
            strMSG = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
            & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & Chr(13) _
            & Chr(10) & objStack.GetFrame(0).GetMethod.Name
        Finally
            ' Re-enables the form on every exit path, including the permission exit above.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Looks up rows in C14_ACTIVE_PG with a non-zero HWND for the given program id, this terminal
    ''' and this company. Returns 0 when some are found, 15 when the read succeeds but finds none
    ''' (Com01Err.Inv), and -255 on an empty id or a failed read, after showing the message itself.
    ''' </summary>
    Private Function ReadPgHandle(ByVal PI_PgId As String, _
                                  ByRef PO_ErrMsg As String) As Integer
        '''=========================================================================
        '''<summary>起動PGテーブルに指定PGが登録されているかを確認する</summary>
        '''<param name="PI_PgId"> (INP)プログラムID　例)"A01"</param>
        '''<param name="PO_ErrMsg"> (OUT)エラーメッセージ</param>
        '''<returns>0=起動した, 15=未起動, それ以外=エラー</returns>
        '''=========================================================================
        Dim DsKid1 As DataSet = Nothing
        Dim strSQL As String
        Dim ret As Com01Def.Com01Err
        Dim retErr As Integer = -255

        ' The id is trimmed before the empty check, so a blank id counts as missing.
        PO_ErrMsg = ""
        PI_PgId = Trim(PI_PgId)

        Try
            PO_ErrMsg = ""
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            strSQL = ""
            ' Each value has its single quotes doubled so that it stays inside its SQL string
            ' literal.
            strSQL = strSQL & "SELECT HWND FROM C14_ACTIVE_PG "
            strSQL = strSQL & " WHERE"
            strSQL = strSQL & "   HWND <> 0 AND "
            strSQL = strSQL & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQL = strSQL & "   TANID = '" & Replace(FK01.gstrTanmatu, "'", "''") & "' AND "
            strSQL = strSQL & "   KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            DsKid1 = New DataSet
            ' A negative result from ExecuteAdapter means the read itself failed.
            ret = FK01.gcnnMain.ExecuteAdapter(strSQL, DsKid1, "")
            If ret < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Try
            End If

            ' Return inside Try still runs Finally, but PO_ErrMsg is empty, so no message appears
            ' for the not-yet-started case.
            If ret = Com01Def.Com01Err.Inv Then
                '読込んだが、対象のレコードがない
                Return 15
            End If

            ' Any other non-negative result counts as found; the HWND values themselves are not
            ' read.
            retErr = 0
        Catch ex As Exception
            Dim objStack As New StackTrace(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
           & objStack.GetFrame(0).GetMethod.ReflectedType.ToString() & Chr(13) & Chr(10) _
           & objStack.GetFrame(0).GetMethod.Name
        Finally
            ' On failure the message is both shown here and returned to the caller in PO_ErrMsg.
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' retErr stays -255 on every error path and becomes 0 only after a successful lookup.
        Return retErr
    End Function


#End Region

#Region " 印刷処理系 "

    ''' <summary>
    ''' F5, F6, F8 and F9 do nothing on this screen; SubChangeMode also keeps those keys unusable in
    ''' every mode.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
        'Nothing
    End Sub

    Protected Overrides Sub SubF6Syori()
        'Nothing
    End Sub

    Protected Overrides Sub SubF8Syori()
        'Nothing
    End Sub

    Protected Overrides Sub SubF9Syori()
        'Nothing
    End Sub

    ''' <summary>
    ''' Prints the grid through VBReport. It checks for the template, picks a printer (the ini key
    ''' ZenkaiPrinterName first, then the alternative from Com02_CheckWanPrinter), makes it the
    ''' default, builds the report with PrintCommon, then previews or prints directly. Finally
    ''' restores FK01.gstrDefaultPrinterNm as the default printer.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        Dim strMSG As String = ""

        Try
            ' Disabled before the template check, so every exit below depends on Finally to
            ' re-enable the form.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'テンプレートファイル存在チェック
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & Me.m_ExcelTemplateNm, False) <> 0 Then
                ' A missing template ends the print with its full path in the message.
                strMSG = "デザインファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\" & Me.m_ExcelTemplateNm & ")"
                Exit Try
            End If

            ' Com02_CheckWanPrinter returns the usable printer name or "", may give an alternative
            ' name through strAltPrinterName, and sets blnDevModeFlg.
            Dim strPrinterName As String = ""
            Dim blnDevModeFlg As Boolean = False
            Dim strZenkaiPrinterName As String = ""
            Dim strAltPrinterName As String = ""

            ' Logged under the same label as the Excel output in SubF11Syori.
            FK01.FK01_WriteOpeLog("印刷", "売上日: " & Me.txtDenYmdFr.Text & " ～ " & Me.txtDenYmdTo.Text _
                  & ", 事業所: " & Me.JigyouCombo.Text)

            'デフォルトプリンター名称をiniファイルから読込む（前回使用したプリンター）
            Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", strZenkaiPrinterName)

            'プリンターチェック
            strPrinterName = Com02.Com02_CheckWanPrinter(strZenkaiPrinterName, strAltPrinterName, blnDevModeFlg)
            ' When the checked printer is unusable the alternative is used; with preview on, an
            ' empty name is allowed to continue.
            If strPrinterName = "" Then
                strPrinterName = strAltPrinterName

                ' Direct printing needs a printer, so with preview off and no name the print is
                ' abandoned.
                If (Not chkPreview.Checked) And strPrinterName = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & _
                                    "プリンタを設定してください", C_XLS_SHEET_NM, MessageBoxButtons.OK)
                    ' Exit Sub inside Try still runs Finally, which restores the default printer
                    ' and re-enables the form.
                    Exit Sub
                End If

            End If
            'デフォルトプリンタ変更
            FK01.FK01_SetDefaultPrinter(strPrinterName)

            'VBReport　印刷
            If PrintCommon(False, strMSG) < 0 Then
                ' PrintCommon returns its message in strMSG, and Finally shows it.
                Exit Try
            End If

            'VbReportプレビュー
            Dim frm As FRM_COM01_Preview
            ' The preview receives the sheet name as its title, a temp-directory path built from
            ' "売上一覧表", and the chosen printer.
            frm = New FRM_COM01_Preview(C_XLS_SHEET_NM, FK01.gstrMyTmpDirNm & "\" & "売上一覧表", strPrinterName, True)
            ' The report built by PrintData is taken from XlsxReport1 by the same sheet name it
            ' was started with.
            frm.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM))
            ' The checkbox decides between interactive preview and sending straight to the
            ' printer.
            If chkPreview.Checked = True Then
                frm.ShowDialog(Me)
            Else
                frm.PrintDirect()
            End If

            ' The preview form is disposed only on the normal path.
            frm.Dispose()
            frm = Nothing

        Catch ex As Exception
            Dim objStack As New StackTrace(0)
            strMSG = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
            & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & Chr(13) _
            & Chr(10) & objStack.GetFrame(0).GetMethod.Name

        Finally
            'デフォルトプリンタを戻す
            FK01.FK01_SetDefaultPrinter(FK01.gstrDefaultPrinterNm)

            ' 進捗画面閉じ ###############################################################
            Try
                ' Closes the progress window that PrintCommon opened if PrintCommon exited early
                ' and left it open.
                If MDL_LU81_Main.m_frmSyori IsNot Nothing Then
                    Dim hWnd As IntPtr = Me.Handle
                    Dim GMsg As String = ""
                    FK01.FK01_FncToTopGamen(hWnd, GMsg)
                    MDL_LU81_Main.m_frmSyori.Close()
                    MDL_LU81_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            ' Re-enabled on every path, matching the disable at the top.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Exports the grid to Excel through Com08.SetExceDirectOut, with a multi-line condition
    ''' header. The date ranges come from m_Joken as stored by the last search, while the office and
    ''' customer parts are read from the controls as they are now.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()

        Dim strMSG As String = ""

        Try
            'エクセルに出力する。
            '出力データがない場合は終了
            If Me.spdMain.ActiveSheet.RowCount = 0 Then
                ' An empty grid is reported and nothing is written; in Hyoji mode F11 is unusable
                ' in that case anyway.
                strMSG = "出力するデータがありません"
                Exit Try
            End If

            ' Logged under the same label as printing.
            FK01.FK01_WriteOpeLog("印刷", "売上日: " & Me.txtDenYmdFr.Text & " ～ " & Me.txtDenYmdTo.Text _
                  & ", 事業所: " & Me.JigyouCombo.Text)

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '印刷項目データの設定
            m_prtJoken.Length = 0
            ' AppendLine puts each condition on its own line, unlike the single-line text
            ' PrintCommon builds for the VBReport header.
            m_prtJoken.AppendLine("事業所: " & JigyouCombo.SelectedItem.Text & " ")
            m_prtJoken.AppendLine("売上日: " & Com06.Com06_DayFmt(MDL_LU81_Main.m_Joken.DenYmdFr) & "～" & Com06.Com06_DayFmt(MDL_LU81_Main.m_Joken.DenYmdTo) & " ")
            m_prtJoken.AppendLine("納品日: " & Com06.Com06_DayFmt(MDL_LU81_Main.m_Joken.HaitYmdFr) & "～" & Com06.Com06_DayFmt(MDL_LU81_Main.m_Joken.HaitYmdTo) & " ")
            m_prtJoken.AppendLine("開始日: " & Com06.Com06_DayFmt(MDL_LU81_Main.m_Joken.StartYmdFr) & "～" & Com06.Com06_DayFmt(MDL_LU81_Main.m_Joken.StartYmdTo) & " ")
            m_prtJoken.AppendLine("返却日: " & Com06.Com06_DayFmt(MDL_LU81_Main.m_Joken.EndYmdFr) & "～" & Com06.Com06_DayFmt(MDL_LU81_Main.m_Joken.EndYmdTo) & " ")
            ' Customer codes and names come straight from the screen, not from m_Joken.
            m_prtJoken.AppendLine("得意先: " & txtTokskCdFr.Text & " " & lblTokskRmFr.Text _
                                  & "～" & txtTokskCdTo.Text & " " & lblTokskRmTo.Text)

            ' The spread itself is passed, so the output matches the displayed rows, including the
            ' total row.
            Com08.SetExceDirectOut(Me, C_XLS_SHEET_NM, Me.spdMain, m_prtJoken, strMSG)

        Catch ex As Exception
            Dim objStack As New StackTrace(0)
            strMSG = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
            & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & Chr(13) _
            & Chr(10) & objStack.GetFrame(0).GetMethod.Name

        Finally
            ' 進捗画面閉じ ###############################################################
            Try
                ' Nothing in this handler opens the progress window; this only closes one left
                ' open elsewhere.
                If MDL_LU81_Main.m_frmSyori IsNot Nothing Then
                    Dim hWnd As IntPtr = Me.Handle
                    Dim GMsg As String = ""
                    FK01.FK01_FncToTopGamen(hWnd, GMsg)
                    MDL_LU81_Main.m_frmSyori.Close()
                    MDL_LU81_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            ' Restores the form on every path, including the empty-grid exit, which happens before
            ' the form is disabled.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '''=========================================================================
    '''<summary>
    ''' 印刷共通処理()
    ''' </summary>
    ''' <param name="PI_ForExcel">True=Excel出力,False=印刷</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=正常,0以外=エラー</returns>
    '''=========================================================================
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Shared print setup: checks the template, opens the progress window, builds the
        ' single-line condition text, copies the C_DSN_* layout into the m_Design_* fields, then
        ' calls PrintData. It shows no message itself; errors go back in PO_ErrMsg.
        PrintCommon = -255

        Try
            ' Cleared first, so the caller treats any non-empty value as this call's error.
            PO_ErrMsg = ""

            'テンプレートファイル存在チェック
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & Me.m_ExcelTemplateNm, False) <> 0 Then
                ' Checked again here because PrintCommon can be called on its own.
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\" & Me.m_ExcelTemplateNm & ")"
                Exit Try
            End If

            ' 進捗画面表示 ###############################################################
            MDL_LU81_Main.m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ出力中"})
            ' The progress window is created before PrintData, which resets the bar to the grid's
            ' row count.
            MDL_LU81_Main.m_frmSyori.SetBarValue(1, 0, 0)

            '印刷項目データの設定
            m_prtJoken.Length = 0
            ' Append (not AppendLine) keeps the header on one line, each part ending in a space.
            m_prtJoken.Append("事業所: " & JigyouCombo.SelectedItem.Text & " ")
            m_prtJoken.Append("売上日: " & Com06.Com06_DayFmt(MDL_LU81_Main.m_Joken.DenYmdFr) & "～" & Com06.Com06_DayFmt(MDL_LU81_Main.m_Joken.DenYmdTo) & " ")
            m_prtJoken.Append("納品日: " & Com06.Com06_DayFmt(MDL_LU81_Main.m_Joken.HaitYmdFr) & "～" & Com06.Com06_DayFmt(MDL_LU81_Main.m_Joken.HaitYmdTo) & " ")
            m_prtJoken.Append("開始日: " & Com06.Com06_DayFmt(MDL_LU81_Main.m_Joken.StartYmdFr) & "～" & Com06.Com06_DayFmt(MDL_LU81_Main.m_Joken.StartYmdTo) & " ")
            m_prtJoken.Append("返却日: " & Com06.Com06_DayFmt(MDL_LU81_Main.m_Joken.EndYmdFr) & "～" & Com06.Com06_DayFmt(MDL_LU81_Main.m_Joken.EndYmdTo) & " ")
            m_prtJoken.Append("得意先: " & txtTokskCdFr.Text & " " & lblTokskRmFr.Text _
                              & "～" & txtTokskCdTo.Text & " " & lblTokskRmTo.Text & " ")

            '雛形定義
            m_Design_StartRow = C_DSN_START_ROW
            ' PrintData, KaiPage and PrintKeisen read these fields, so they must be set before
            ' PrintData runs.
            m_Design_Rows = C_DSN_ROWS
            m_Design_Cols = C_DSN_COLS
            m_Design_PageRow = C_DSN_PAGEROW
            m_Design_ShtNm = C_XLS_SHEET_NM

            'データ印刷
            If PrintData(PI_ForExcel) < 0 Then
                ' On failure the progress window is left open; the caller's Finally closes it.
                Exit Try
            End If

            ' 進捗画面閉じ ###############################################################
            Dim hWnd As IntPtr = Me.Handle
            ' PO_ErrMsg doubles as the output of FK01_FncToTopGamen here.
            FK01.FK01_FncToTopGamen(hWnd, PO_ErrMsg)
            MDL_LU81_Main.m_frmSyori.Close()
            MDL_LU81_Main.m_frmSyori = Nothing

            PrintCommon = 0

        Catch ex As Exception
            ' Unlike other routines, the exception message is only returned, for the caller to
            ' show.
            Dim objStack As New StackTrace(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
            & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & Chr(13) _
            & Chr(10) & objStack.GetFrame(0).GetMethod.Name
        End Try
    End Function

    '########################################################################################################
    'データ印刷処理
    '########################################################################################################
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer
        ' Writes every spread row, detail and total alike, into the VBReport template. A page is
        ' started with its header cells; before each row between the first and the last, KaiPage
        ' may start a new page. Each row gets its values, bold if it is a summary row, and a
        ' border box. m_xlsOutRowCount advances by one template row per record.
        Dim strMSG As String = ""
        PrintData = -255

        Try
            ' Used only for the sheet-name cell when PI_ForExcel is True; the printed rows come
            ' from the spread.
            Dim dt As DataTable = m_ds.Tables(0)

            With XlsxReport1
                'ＰＧ側で作成した一覧表スプレッド件数分ループする。
                ' 進捗バー設定（ページ処理のループ数を設定）
                MDL_LU81_Main.m_frmSyori.SetBarValue(spdMain.ActiveSheet.RowCount, 0, 0)

                'VBReport設定
                .FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm      'エクセルファイルオープン
                ' Speed mode, with the sheet name as the report name that SubF10Syori later passes
                ' to GetDocument.
                .Report.Start(ReportMode.Speed, C_XLS_SHEET_NM)    'レポート処理開始（単頁出力）  
                .Report.File()                       'ファイル作成開始

                ' Page 1 uses the template sheet; Repeat repeats template rows 1 to 54 for the
                ' page.
                .Page.Start(m_Design_ShtNm, CType(1, String))           '１頁目開始
                .Page.Repeat(1, m_Design_PageRow)
                ' Header cells are found by "**" marker names in the template; KaiPage writes the
                ' same four on every new page.
                .Cell("**会社コード", 0, 0).Value = FK01.gstrKaiCd
                .Cell("**会社略名", 0, 0).Value = FK01.gstrKaiRyk
                .Cell("**条件", 0, 0).Value = m_prtJoken
                .Cell("**作成日", 0, 0).Value = DateAndTime.Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"
                ' When exporting, the sheet-name cell takes GRP_RM from the first record of m_ds.
                If PI_ForExcel Then
                    .Cell("**エクセル出力時改シート名", 0, 0).Value = dt.Rows(0)("GRP_RM")
                End If
                ' Each report starts writing at the first record row of page 1.
                m_xlsOutRowCount = 0

                Dim sht As SheetView = spdMain.ActiveSheet
                For loopCnt As Integer = 0 To sht.RowCount - 1
                    ' The first row needs no check on a fresh page, and the last row (the total
                    ' from AddSpread_Gokei) is written without the check, so it always stays on
                    ' the current page.
                    If loopCnt <> 0 And loopCnt <> sht.Rows.Count - 1 Then
                        '先頭行以外、最終行以外---改ページ(前データの過不足チェック)
                        Call KaiPage(False, False)
                    End If
                    ' Rows are addressed by their offset from the template's record row, which
                    ' resets to 0 on each new page.
                    Dim PrintRow As Integer = m_xlsOutRowCount
                    '掛売上
                    .Cell("**掛売上", 0, PrintRow).Attr.Format = "#,##0"
                    '現金売上
                    .Cell("**現金売上", 0, PrintRow).Attr.Format = "#,##0"

                    '１.明細行追加
                    .Cell("**売上日", 0, PrintRow).Value = sht.Cells(loopCnt, enmCol.DenYmd).Text             '売上日
                    ' Text is copied as formatted on screen, so dates print as Com06_DayFmt
                    ' displayed them.
                    .Cell("**伝票No", 0, PrintRow).Value = sht.Cells(loopCnt, enmCol.DenNo).Text             '伝票No
                    .Cell("**配区", 0, PrintRow).Value = sht.Cells(loopCnt, enmCol.HaitKbnNm).Text                '配区
                    .Cell("**納品日", 0, PrintRow).Value = sht.Cells(loopCnt, enmCol.HaitYmd).Text                  '納品日
                    .Cell("**返却日", 0, PrintRow).Value = sht.Cells(loopCnt, enmCol.EndYmd).Text                  '返却日
                    .Cell("**担当者略名", 0, PrintRow).Value = sht.Cells(loopCnt, enmCol.TanRm).Text             '担当者略名
                    .Cell("**得意先コード", 0, PrintRow).Value = sht.Cells(loopCnt, enmCol.TokskCd).Text        '得意先コード
                    .Cell("**得意先名１", 0, PrintRow).Value = sht.Cells(loopCnt, enmCol.TokskNm1).Text        '得意先名１
                    ' Amounts are copied as Decimal Values and shown through the "#,##0" format
                    ' set above, e.g. 1500 prints as 1,500.
                    .Cell("**掛売上", 0, PrintRow).Value = sht.Cells(loopCnt, enmCol.KakeKin).Value                  '掛売上
                    .Cell("**現金売上", 0, PrintRow).Value = sht.Cells(loopCnt, enmCol.CashKin).Value                '現金売上

                    ' Rows whose sales-date text contains "計" are summary rows ("合 計" or "name 計")
                    ' and print in bold.
                    If sht.Cells(loopCnt, enmCol.DenYmd).Text.LastIndexOf("計") <> -1 Then
                        ' The same row formula as PrintKeisen: for the first record on a page r =
                        ' 7 + 0 - 1 = 6, spanning columns 1 to 10.
                        Dim r As Integer = m_Design_StartRow + m_xlsOutRowCount - 1
                        .Pos(1, r, m_Design_Cols, r + (m_Design_Rows - 1)).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold
                    End If

                    ' PrintKeisen shows its own error; this ends the report without one.
                    If Me.PrintKeisen() < 0 Then
                        Exit Try
                    End If

                    '次の雛形行セット
                    m_xlsOutRowCount += m_Design_Rows

                    ' 進捗バー増加
                    MDL_LU81_Main.m_frmSyori.CountUp(0)
                    ' Cancel is checked after each row; Exit Try still ends the page and report in
                    ' Finally.
                    System.Windows.Forms.Application.DoEvents() '画面の描画処理を実行
                    If MDL_LU81_Main.m_frmSyori.CancelClicked = True Then
                        strMSG = "処理を中止しました。"
                        Exit Try
                    End If
                Next

                ' On the normal path the page and report are ended here, and Finally then repeats
                ' both calls.
                .Page.[End]()                               '最終頁終了

                .Report.[End]()                             'レポート終了
            End With

            PrintData = 0

        Catch ex As Exception
            Dim objStack As New StackTrace(0)
            strMSG = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
            & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & Chr(13) _
            & Chr(10) & objStack.GetFrame(0).GetMethod.Name
        Finally
            ' Makes sure the report is closed on early exits; any exception from ending it again
            ' is swallowed.
            Try
                XlsxReport1.Page.[End]()                               '最終頁終了
                XlsxReport1.Report.[End]()                             'レポート終了
            Catch ex As Exception

            End Try
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    '''=========================================================================
    '''<summary>
    ''' 印刷前Page判定処理()
    ''' </summary>
    '''<param name="PI_MustKaiPage">True=必ず改ページ/False=必要なら改ページ</param>
    '''<param name="PI_ReplaceKaiSheetNm">True=改シート名変更を反映/False=物品毎に改シート</param>
    '''<returns>True=改ページした/False=改ページしていない</returns>
    '''=========================================================================
    Private Function KaiPage(ByVal PI_MustKaiPage As Boolean, ByVal PI_ReplaceKaiSheetNm As Boolean) As Boolean
        ' Starts a new page when forced or when the next record would reach the page end, then
        ' writes the header cells again and resets m_xlsOutRowCount to 0. Returns True only when a
        ' page was started.
        KaiPage = False

        '次の雛形行セット
        Dim nextStartRow As Integer = m_xlsOutRowCount + m_Design_StartRow
        With XlsxReport1
            ' With start row 7 and page 54, a page break happens once m_xlsOutRowCount reaches 47
            ' (7 + 47 = 54), so each page holds 47 records. With one row per record the second
            ' test adds nothing beyond the first.
            If PI_MustKaiPage Or _
               nextStartRow >= m_Design_PageRow Or _
               nextStartRow + (m_Design_Rows - 1) > m_Design_PageRow Then
                ' Next(True) moves to a new page, and Repeat re-applies the 54-row template so the
                ' header cells exist again.
                .Page.[Next](True)
                .Page.Repeat(1, m_Design_PageRow)
                .Cell("**会社コード", 0, 0).Value = FK01.gstrKaiCd
                .Cell("**会社略名", 0, 0).Value = FK01.gstrKaiRyk
                .Cell("**条件", 0, 0).Value = m_prtJoken
                .Cell("**作成日", 0, 0).Value = DateAndTime.Now.ToString("yyyy/MM/dd", _
                                                                  System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"
                ' The next record goes to the first record row of the new page.
                m_xlsOutRowCount = 0
                KaiPage = True
            End If
        End With
    End Function

    '罫線を引く
    Private Function PrintKeisen() As Integer
        ' Draws a thin black box around the template rows of the record being written, columns 1
        ' to m_Design_Cols. It must be called before m_xlsOutRowCount is advanced, because it uses
        ' the current offset.
        Dim strMSG As String = ""

        PrintKeisen = -255

        Try
            '罫線を印字
            With Me.XlsxReport1
                ' The same border style and colour are used for all four sides.
                Dim bs As AdvanceSoftware.VBReport.BorderStyle = AdvanceSoftware.VBReport.BorderStyle.Thin
                Dim c As Integer = 1
                ' For the first record on a page r = 7 + 0 - 1 = 6 and br = r + 0, so the box is
                ' one row high and ten columns wide.
                Dim r As Integer = m_Design_StartRow + m_xlsOutRowCount - 1
                Dim bc As Integer = c + m_Design_Cols - 1
                Dim br As Integer = r + (m_Design_Rows - 1)
                ' Each edge is set on its own range: top on the first row, bottom on the last,
                ' left on column c, right on column bc.
                .Pos(c, r, bc, br).Attr.LineRight(bs, xlColor.Black)          '範囲線(外枠)
                .Pos(c, r, bc, r).Attr.LineTop(bs, xlColor.Black)     '罫線色
                .Pos(c, br, bc, br).Attr.LineBottom(bs, xlColor.Black)  '罫線色
                .Pos(c, r, c, br).Attr.LineLeft(bs, xlColor.Black)    '罫線色
                .Pos(bc, r, bc, br).Attr.LineRight(bs, xlColor.Black) '罫線色
            End With
            PrintKeisen = 0

        Catch ex As Exception
            Dim objStack As New StackTrace(0)
            strMSG = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
            & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & Chr(13) _
            & Chr(10) & objStack.GetFrame(0).GetMethod.Name
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' VBReport raises its errors here, and Com02_JudgeVBReportError decides how to handle them.
    ''' </summary>
    Private Sub XlsxReport1_Error(ByVal sender As Object, ByVal e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        Com02.Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

#End Region

#Region " その他イベント処理 "
    ''' <summary>
    ''' ＴＥＸＴ，得意先(自)ロストフォーカス処理
    ''' </summary>
    Private Sub txtTokskCdFr_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTokskCdFr.Validated
        '得意先Toに得意先Fromより小さい値は設定できない
        If Me.txtTokskCdTo.Text < Me.txtTokskCdFr.Text Then
            ' Raises the To code to the From code when it is lower, and copies the name label too.
            ' An empty To counts as lower, so entering From "A10" with To blank fills To with
            ' "A10"; an empty From changes nothing.
            Me.txtTokskCdTo.Text = Me.txtTokskCdFr.Text
            Me.lblTokskRmTo.Text = Me.lblTokskRmFr.Text
        End If
    End Sub

    ''' <summary>
    ''' 売上日(自)，納品日(自)，開始日(自)，返却日(自) ロストフォーカス処理
    ''' </summary>
    Private Sub txtYmdFr_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDenYmdFr.Validated, txtHaitYmdFr.Validated, txtStartYmdFr.Validated, txtEndYmdFr.Validated
        ' One handler serves all four From date boxes; each branch compares only its own pair and
        ' returns.
        If sender Is Me.txtDenYmdFr Then
            ' The trimmed text is compared, so a blank To is filled with the From date, and a To
            ' earlier than From is raised to match it.
            If Trim(Me.txtDenYmdTo.Text) < Trim(Me.txtDenYmdFr.Text) Then Me.txtDenYmdTo.Text = Me.txtDenYmdFr.Text
            Return
        End If
        If sender Is Me.txtHaitYmdFr Then
            If Trim(Me.txtHaitYmdTo.Text) < Trim(Me.txtHaitYmdFr.Text) Then Me.txtHaitYmdTo.Text = Me.txtHaitYmdFr.Text
            Return
        End If
        If sender Is Me.txtStartYmdFr Then
            If Trim(Me.txtStartYmdTo.Text) < Trim(Me.txtStartYmdFr.Text) Then Me.txtStartYmdTo.Text = Me.txtStartYmdFr.Text
            Return
        End If
        If sender Is Me.txtEndYmdFr Then
            If Trim(Me.txtEndYmdTo.Text) < Trim(Me.txtEndYmdFr.Text) Then Me.txtEndYmdTo.Text = Me.txtEndYmdFr.Text
        End If
    End Sub
#End Region


#Region " iniファイル書込み、読込み "
    '###########################################################################################################
    'iniファイル読込み処理
    '###########################################################################################################
    Private Function ReadIni() As Integer
        ' Called from the constructor. As written it sets 0 and reads nothing, so it returns 0.
        Dim strMSG As String = ""

        ReadIni = -255
        Try
            ' The -255 default is replaced before anything else runs.
            ReadIni = 0
        Catch ex As Exception
            Dim objStack As New StackTrace(0)
            strMSG = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
            & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & Chr(13) _
            & Chr(10) & objStack.GetFrame(0).GetMethod.Name
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    '###########################################################################################################
    'iniファイル書込み処理
    '###########################################################################################################
    Private Function WriteIni() As Integer
        ' Called from FormClosing after the geometry keys are saved. As written it writes nothing
        ' and returns 0.
        Dim strMSG As String = ""
        WriteIni = -255
        Try

            WriteIni = 0
        Catch ex As Exception
            Dim objStack As New StackTrace(0)
            strMSG = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) _
            & objStack.GetFrame(0).GetMethod.ReflectedType.ToString & Chr(13) _
            & Chr(10) & objStack.GetFrame(0).GetMethod.Name
        Finally
            If strMSG <> "" Then
                MessageBox.Show(strMSG, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Function

#End Region
End Class
