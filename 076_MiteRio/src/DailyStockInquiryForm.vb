' Implements a Windows Forms screen that shows, for each item, daily lent quantities and projected
' stock over a chosen period in a FarPoint Spread grid. It can export the same view to an Excel
' template, and it launches the 商品予定表 program for a double-clicked row. The search button or F1
' validates the period and copies the form's conditions into the shared MDL_LG04_Main.m_Joken. It
' then calls RentalReport.GetData, and ShowData rebuilds the grid from RentalReport.m_kikanList
' (one column per day) and m_meiRent (two rows per item). F10 is enabled by SubChangeMode only
' after a search succeeds, and renders those same RentalReport lists through ExcelOut and
' ExcelAddRow. A progress form in MDL_LG04_Main.m_frmSyori is shared by these steps and must be
' closed and set to Nothing on every exit path.
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports MiteRio.RentalReport

Public Class DailyStockInquiryForm
    Inherits FRM_COM01_001

    '-------------------------------------------------------------------------------
    '   定数定義
    '-------------------------------------------------------------------------------
    Private Const C_STYLENAME_TEXT = "styText"                               '文字列表示用スタイル
    ''' <summary>
    ''' The style names registered on spdMain in SetSpdDefine and applied to cells in SpdAddRow; a
    ''' name used in SpdAddRow must be registered there first.
    ''' </summary>
    Private Const C_STYLENAME_TEXT_RIGHT = "styTextRight"                     '文字列表示用スタイル
    Private Const C_STYLENAME_TEXT_CENTER = "styTextCenter"                   '文字列表示用スタイル
    Private Const C_STYLENAME_SUR = "stySur"                                  '数量表示用スタイル

    ''' <summary>
    ''' Program ID and executable of the 商品予定表 program: the ID is used both for the permission
    ''' lookup in New and for the active-program checks before and after the launch in
    ''' spdMain_CellDoubleClick.
    ''' </summary>
    Private Const C_HIN_YOTEI_PGID = "LG01"
    Private Const C_HIN_YOTEI_EXENAME = "FkHb_LG01.exe"
    ''' <summary>
    ''' Serves as the caption of every message box, the Excel report and page name, and the preview
    ''' document name.
    ''' </summary>
    Private Const C_XLS_SHEET_NM As String = "日別在庫照会"
    ''' <summary>
    ''' Layout of the Excel template: period columns start at template column 6, the year-month
    ''' header sits on row 3, and each record occupies two rows.
    ''' </summary>
    Private Const C_DSN_START_ROW = 7
    Private Const C_DSN_KIKAN_START_COL = 6
    Private Const C_DSN_KIKAN_YM_ROW = 3
    Private Const C_DSN_ROWS = 2
    '-------------------------------------------------------------------------------
    '   列挙体定義
    '-------------------------------------------------------------------------------
    Private Enum MyMode
        ''' <summary>
        ''' InitErr hides the input panel after a failed load, Init shows it with no result, and
        ''' Hyoji shows the result grid and enables only F10.
        ''' </summary>
        InitErr = 0
        Init
        Hyoji
    End Enum

    ''' <summary>
    ''' Positions of the fixed grid columns. ErrFl and SetOyakoFl are hidden, and Cd through
    ''' StartSur are the columns 2 to 6 that SpdAddRow fills from conColBaseHin. ListEnd equals the
    ''' first period column, 7.
    ''' </summary>
    Private Enum enmCol
        ErrFl = 0
        SetOyakoFl
        Cd
        Nm
        Nm2
        KoseiSur
        StartSur
        ListEnd

    End Enum
    '-------------------------------------------------------------------------------
    '   メンバ定義
    '-------------------------------------------------------------------------------
    Dim m_mode As MyMode
    ''' <summary>
    ''' Permission level for the 商品予定表 program, obtained in New and checked on each grid
    ''' double-click before anything is launched.
    ''' </summary>
    Private m_nKyokaKbn_HinYotei As Integer
    Private m_exePath_HinYotei As String
    ''' <summary>
    ''' Next free record offset in the Excel output: ExcelOut resets it to 0 and ExcelAddRow adds 2
    ''' per record, so the third record starts at offset 4.
    ''' </summary>
    Private m_xlsOutRowCount As Integer
    ''' <summary>
    ''' The active sheet of spdMain, captured in SetSpdDefine; every grid read and write goes
    ''' through it, so SetSpdDefine must run before ShowData or the double-click handler.
    ''' </summary>
    Private m_sht As SheetView
    ''' <summary>
    ''' A period column whose Ymd equals this value gets a white-on-navy day header in both the grid
    ''' and the Excel output.
    ''' </summary>
    Private m_startYmd As String = ""

    ''' <summary>
    ''' Template file name built from the running program ID; SubF10Syori checks that it exists in
    ''' gstrXlsDirNm, and ExcelOut loads it.
    ''' </summary>
    Public m_ExcelTemplateNm As String
    '================================================================================
    '   コンストラクタ｜デストラクタ
    '================================================================================
    Public Sub New()

        '' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strErrMsg As String = ""
        ' strValue is reused as the output buffer for every INI read below, so each check reads
        ' the value just fetched.
        Dim strValue As String = ""
        Try

            '画面タイトル
            '------------------------------------------------------------
            Me.Text = Me.lblFrmTitle.Text
            '------------------------------------------------------------

            Me.pnl1.Visible = False


            '前回の状態を復元
            '------------------------------------------------------------

            Me.pnl1.Dock = DockStyle.Fill

            ' The saved WindowState is the integer form of FormWindowState written in FormClosing.
            ' "2" (Maximized) maximizes, "1" (Minimized) keeps the designer state, and any other
            ' value restores the saved size and position. Each of those four values is applied
            ' only if its own read succeeds with a non-empty result.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strValue) = 0 And strValue <> "" Then
                If strValue = "2" Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strValue = "1" Then
                Else
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strValue) = 0 And strValue <> "" Then
                        Me.Width = strValue
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strValue) = 0 And strValue <> "" Then
                        Me.Height = strValue
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strValue) = 0 And strValue <> "" Then
                        Me.Top = strValue
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strValue) = 0 And strValue <> "" Then
                        Me.Left = strValue
                    End If
                End If
            End If
            ''発注残含む
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "chkHtuData", strValue) = 0 And strValue = "0" Then
                ' Only a stored value of exactly "0" leaves the box unchecked; a missing key, a
                ' failed read or any other value checks it. The same rule applies to
                ' ConsiderReturnDateCheck below.
                Me.chkHtuData.Checked = False
            Else
                Me.chkHtuData.Checked = True
            End If
            ''予定在庫を計算するときに、返却予定日を考慮する
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "chkHenYmd", strValue) = 0 And strValue = "0" Then
                Me.ConsiderReturnDateCheck.Checked = False
            Else
                Me.ConsiderReturnDateCheck.Checked = True
            End If
            '------------------------------------------------------------
            Me.m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_日別在庫照会.xlsx"

            '-------------------------------------------------------------------------------
            '   ローカル変数の初期化
            '-------------------------------------------------------------------------------
            MDL_LG04_Main.m_Joken.Initialize()
            ' Each SendToBack pushes its panel behind the previous one, leaving pnlTitle furthest
            ' back, then pnlFoot, then pnl1. WinForms lays out docked controls from the back of
            ' the z-order forward, so the Fill-docked pnl1 is sized last and takes the remaining
            ' space.
            Me.pnl1.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()

            '-------------------------------------------------------------------------------
            '   spread部の初期設定
            '-------------------------------------------------------------------------------
            If SetSpdDefine() <> 0 Then

                ' SetSpdDefine has already shown its own message and leaves strErrMsg here empty.
                ' As a result, Finally neither shows a second message nor sets DialogResult to
                ' Abort.
                Exit Sub

            End If

            '------------------------------------------------------------
            '拡張子（INP画面）呼び出
            '------------------------------------------------------------
            '権限を取得する
            If FK01.FK01_GetKengen(C_HIN_YOTEI_PGID, FK01.gstrInpMan, m_nKyokaKbn_HinYotei, strErrMsg) <> 0 Then
                ' On failure the rest of the setup is skipped. A message returned in strErrMsg
                ' is shown by Finally, which also sets DialogResult to Abort.
                Exit Sub
            End If

            ' The launch path for the 商品予定表 program is resolved once here and reused by every
            ' double-click.
            Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_HIN_YOTEI_EXENAME, m_exePath_HinYotei)
            '------------------------------------------------------------
            ''ラベル設定
            '/*--------------------------------------------------------------*/

            Me.lblHinBnrTitle1.Text = FK01.gstrHIN_BNR1
            Me.lblHinBnrTitle2.Text = FK01.gstrHIN_BNR2
            Me.lblHinBnrTitle3.Text = FK01.gstrHIN_BNR3

            Me.ItemKind1NameLabel.Text = FK01.gstrHIN_KBN1
            Me.ItemKind2NameLabel.Text = FK01.gstrHIN_KBN2
            Me.ItemKind3NameLabel.Text = FK01.gstrHIN_KBN3
            Me.ItemKind4NameLabel.Text = FK01.gstrHIN_KBN4
            Me.ItemKind5NameLabel.Text = FK01.gstrHIN_KBN5
            '/*--------------------------------------------------------------*/
            Me.txtKikanFr.Text = Now.ToString("yyyyMMdd")
            ' From defaults to today and To to one month later, formatted with the invariant
            ' calendar. To is only editable when 期間指定 is chosen, but FncErrCheck and
            ' GetHinYoteiData read it only in that case.
            Me.txtKikanTo.Text = Now.AddMonths(1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            ' RentalReport.m_NowYmd is fixed at construction, so a form left open past midnight
            ' keeps the earlier day in it, while ShowData compares each column against Now
            ' directly.
            RentalReport.m_NowYmd = Now.ToString("yyyyMMdd")

            Me.radKikan1Week.Checked = True

            Me.txtHinCd.Text = ""
            Me.ItemNameLabel.Text = ""
            Me.txtHinmei.Text = ""
            Me.txtHinKbn1.Text = ""
            Me.txtHinKbn2.Text = ""
            Me.txtHinKbn3.Text = ""
            Me.txtHinKbn4.Text = ""
            Me.txtHinKbn5.Text = ""

            Me.txtHinBnrCd1.Text = ""
            Me.ItemCategory1NameLabel.Text = ""
            Me.txtHinBnrCd2.Text = ""
            Me.ItemCategory2NameLabel.Text = ""
            Me.txtHinBnrCd3.Text = ""
            Me.ItemCategory3NameLabel.Text = ""

            Me.txtSoukoCd.Text = ""
            Me.lblSoukoRm.Text = ""
            Me.rdoAllHin.Checked = True

            ''/*--------------------------------------------------------------*/
            SubChangeMode(MyMode.Init)
            '------------------------------------------------------------

        Catch ex As Exception

            ' The message combines the exception text, two blank lines, and the type and method
            ' names of stack frame 0, which is the method building the message. Every handler in
            ' this form uses the same shape.
            strErrMsg = ex.Message &
                "" & vbNewLine &
                "" & vbNewLine &
                New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbNewLine &
                New StackTrace().GetFrame(0).GetMethod().Name

        Finally

            If strErrMsg <> "" Then

                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Only errors raised inside this constructor reach here; setting Abort lets a
                ' caller that inspects DialogResult see that setup failed.
                Me.DialogResult = DialogResult.Abort

            End If

        End Try

    End Sub

    '================================================================================
    '   画面ロード
    '================================================================================
    Private Sub DailyStockInquiryForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim strErrMsg As String = ""

        Try

            '-------------------------------------------------------------------------------
            '   画面更新処理
            '-------------------------------------------------------------------------------
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strErrMsg) < 0 Then

                ' Exit Sub still runs Finally. A message returned by FK01_UpdateActivePG puts the
                ' form into InitErr, and a failure with no message leaves the earlier Init state
                ' in place.
                Exit Sub

            End If

            '-------------------------------------------------------------------------------
            '   ショートカットキー設定
            '-------------------------------------------------------------------------------
            Call CtlDef.SetShortcuts(Me, Me.GcShortcut1, Nothing, True)

            ' Repeats the Init state set at the end of New so the input panel is visible and focus
            ' lands on txtHinCd once the form has a handle.
            SubChangeMode(MyMode.Init)

        Catch ex As Exception

            strErrMsg = ex.Message &
                "" & vbNewLine &
                "" & vbNewLine &
                New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbNewLine &
                New StackTrace().GetFrame(0).GetMethod().Name

        Finally

            If strErrMsg <> "" Then

                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                SubChangeMode(MyMode.InitErr)

            End If

        End Try

    End Sub

    '================================================================================
    '   画面クローズ
    '================================================================================
    Private Sub DailyStockInquiryForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        FK01.FK01_WriteOpeLog("終了", "")
        ' WindowState, Width, Height, Top and Left are stored as integers, matching what New reads
        ' back. Size and position are written even when the form is maximized, so they come from
        ' the maximized bounds in that case.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", WindowState)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", Width)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", Height)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", Top)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", Left)

        ' Writes "1" or "0" explicitly because New treats only "0" as unchecked.
        If Me.chkHtuData.Checked Then
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "chkHtuData", "1")
        Else
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "chkHtuData", "0")
        End If
        If Me.ConsiderReturnDateCheck.Checked Then
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "chkHenYmd", "1")
        Else
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "chkHenYmd", "0")
        End If
    End Sub
    '================================================================================
    '   キー制御
    '================================================================================
    Private Sub DailyStockInquiryForm_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' F1 runs a search unless a custom control's drop-down is open or the form is disabled.
        ' btnSearch_Click disables the form while it works, so a second F1 cannot start an
        ' overlapping search.
        If Not CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) AndAlso Me.Enabled = True Then

            Select Case e.KeyCode
                Case Keys.F1
                    e.Handled = True
                    Call btnSearch_Click(Nothing, Nothing)
            End Select

        End If
    End Sub
    '================================================================================
    '   spread関連の定義
    '   【変 数】
    '   【戻り値】
    '       0: 設定完了
    '       0以外：失敗
    '================================================================================
    Private Function SetSpdDefine() As Integer

        Dim strErrMsg As String = ""
        ' Starts at -255 so any Exit Try or exception returns non-zero; only the final assignment
        ' after all three styles succeed sets 0.
        Dim nFncRtn As Integer = -255

        Try


            '-------------------------------------------------------------------------------
            '   シートコピー
            '-------------------------------------------------------------------------------
            m_sht = spdMain.ActiveSheet

            '-------------------------------------------------------------------------------
            '   共通設定
            '-------------------------------------------------------------------------------
            ''マウスカーソル
            spdMain.SetCursor(CursorType.MultiCellArea, Cursors.Default)

            ''行高さ（一応）
            m_sht.Rows.Default.Height = 18

            ''タブ表示位置
            spdMain.TabStripPlacement = TabStripPlacement.Top

            ''フォーカスインジケータ
            SpdComm.SetFocusIndicator(spdMain)

            ''入力マップ設定
            SpdComm.ChangeInputmap(spdMain)

            '' 参照形式（R1C1）
            m_sht.ReferenceStyle = ReferenceStyle.R1C1

            ''選択禁止
            With m_sht.Models.Selection
                ' Only one cell can be selected at a time, and R1C1 references are used for the
                ' sheet.
                .SelectionPolicy = SelectionPolicy.Single
                .SelectionUnit = SelectionUnit.Cell
            End With

            m_sht.OperationMode = OperationMode.Normal
            m_sht.RowHeader.Visible = False

            '-------------------------------------------------------------------------------
            '   名前定義スタイル設定
            '-------------------------------------------------------------------------------
            ''テキスト用
            nFncRtn = SpdComm.AddNamedStyle_Text(spdMain, _
                                                 C_STYLENAME_TEXT, _
                                                 strErrMsg, 255, True, _
                                                 FarPoint.Win.Spread.CellHorizontalAlignment.Left, _
                                                 FarPoint.Win.Spread.CellVerticalAlignment.Center)
            ' On failure it returns the -255 set above, and the helper's message in strErrMsg
            ' is shown by Finally.
            If nFncRtn <> 0 Then
                Exit Try
            End If
            ''テキスト用　右寄せ
            nFncRtn = SpdComm.AddNamedStyle_Text(spdMain, _
                                                    C_STYLENAME_TEXT_RIGHT, _
                                                    strErrMsg, 255, True, _
                                                    FarPoint.Win.Spread.CellHorizontalAlignment.Right, _
                                                    FarPoint.Win.Spread.CellVerticalAlignment.Center)
            ' Each AddNamedStyle call overwrites strErrMsg, so on failure the message shown by
            ' Finally is the one from the helper that failed.
            If nFncRtn <> 0 Then
                Exit Try
            End If

            ''数値用（数量１）
            nFncRtn = SpdComm.AddNamedStyle_Currency(spdMain, _
                                                    C_STYLENAME_SUR, _
                                                    FK01.gKetaSUR_SYOSU_DISP, _
                                                    -9999999.0, 9999999.0, _
                                                    True, _
                                                    strErrMsg, _
                                                    True, True, True, _
                                                    FarPoint.Win.Spread.CellHorizontalAlignment.Right, _
                                                    FarPoint.Win.Spread.CellVerticalAlignment.Center, _
                                                    CellType.LeadingZero.UseRegional)

            ' The quantity style accepts values from -9999999 to 9999999 and shows
            ' gKetaSUR_SYOSU_DISP decimal places, right-aligned.
            If nFncRtn <> 0 Then
                Exit Try
            End If

            '-------------------------------------------------------------------------------
            '   スプレッド列設定
            '-------------------------------------------------------------------------------
            '' 内部用の列は非表示に設定
            m_sht.Columns(enmCol.ErrFl).Visible = False
            ' These hidden columns carry the record's ERR_FL and SET_OYAKO_FL as text so each row
            ' keeps its flags alongside the visible cells.
            m_sht.Columns(enmCol.SetOyakoFl).Visible = False


            ' Reached only when all three named styles were added and the columns configured.
            nFncRtn = 0

        Catch ex As Exception

            strErrMsg = ex.Message &
                "" & vbNewLine &
                "" & vbNewLine &
                New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbNewLine &
                New StackTrace().GetFrame(0).GetMethod().Name


        Finally

            If strErrMsg <> "" Then

                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If

        End Try

        Return nFncRtn

    End Function


    '================================================================================
    '　検索ボタンクリック
    '================================================================================
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click

        Dim strErrMsg As String = ""

        Try

            ' The form is disabled for the whole search, and Finally re-enables it and restores
            ' the cursor on every path, including the early Exit Sub returns.
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor


            '------------------------------------------------------------
            If FncErrCheck() < 0 Then
                ' FncErrCheck has already shown the validation message and re-enabled the form; no
                ' progress form exists yet, so Finally has nothing to close.
                Exit Sub
            End If
            FK01.FK01_WriteOpeLog("検索", _
                                  "期間: " & txtKikanFr.Text & "から, " &
                                  "商品コード: " & txtHinCd.Text.Trim & ", " &
                                  "倉庫コード: " & txtSoukoCd.Text.Trim)

            ' The previous result stays hidden while data is fetched, so a failed or cancelled
            ' search leaves no stale grid on view.
            ResultPanel.Visible = False
            ''------------------------------------------------------------
            '   進捗表示画面設定
            '------------------------------------------------------------

            MDL_LG04_Main.m_frmSyori = New FRM_COM09_001(Me, True, New String() {"対象商品取得中",
                                                                   "データ取得中",
                                                                   "データ表示中"})
            ' The progress form lists three stages. GetHinYoteiData and ShowData later advance
            ' stages 1 and 2 through CountUp and poll its CancelClicked flag.
            MDL_LG04_Main.m_frmSyori.SetBarValue(1, 0, 0)

            ''-----------------------------------------------------------------------------
            ''　対象在庫取得
            ''-----------------------------------------------------------------------------
            If GetHinYoteiData() < 0 Then

                ' Both helpers show their own messages and leave strErrMsg here empty. Finally
                ' then only closes the progress form and re-enables input, and the mode stays as
                ' it was, so F10 keeps its previous state.
                Exit Sub

            End If

            ''-----------------------------------------------------------------------------
            ''　データセット(Grid)
            ''-----------------------------------------------------------------------------

            If ShowData() < 0 Then

                Exit Sub

            End If

            ' SubChangeMode(Hyoji) below makes ResultPanel visible again, after the progress form
            ' has been closed.
            Me.ResultPanel.Visible = False

            ' First scrolls so row 0 sits at the top-left of the view, then puts the active cell
            ' at (0,0) using Nearest, which scrolls only as far as needed.
            spdMain.ActiveSheet.SetActiveCell(0, 1)
            spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
            spdMain.ActiveSheet.SetActiveCell(0, 0)
            spdMain.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            ' Brings this form to the front before the progress form is closed and cleared;
            ' clearing it to Nothing tells Finally there is nothing left to close.
            FK01.FK01_FncToTopGamen(Me.Handle, strErrMsg)

            '------------------------------------------------------------
            MDL_LG04_Main.m_frmSyori.Close()
            MDL_LG04_Main.m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            ''------------------------------------------------------------

            SubChangeMode(MyMode.Hyoji)

            ' lblKikanSetumei stays hidden until the first successful search.
            Me.lblKikanSetumei.Visible = True

            ''------------------------------------------------------------

        Catch ex As Exception

            strErrMsg = ex.Message &
                "" & vbNewLine &
                "" & vbNewLine &
                New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbNewLine &
                New StackTrace().GetFrame(0).GetMethod().Name

        Finally

            Try
                ' Runs on every exit path; the nested Try keeps a failure while closing the
                ' progress form from replacing the message in strErrMsg.
                If Not MDL_LG04_Main.m_frmSyori Is Nothing Then
                    FK01.FK01_FncToTopGamen(Me.Handle, "")

                    MDL_LG04_Main.m_frmSyori.Close()
                    MDL_LG04_Main.m_frmSyori = Nothing
                End If

            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            If strErrMsg <> "" Then

                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If

        End Try

    End Sub

    ''================================================================================
    ''   エラーチェック
    ''   【返り値】
    ''       0:エラーなし
    ''      その他：異常
    ''================================================================================

    Private Function FncErrCheck() As Integer

        Dim strErrMsg As String = ""
        Dim nFncRtn As Integer = -255

        Try

            '----------------------------------------------------------------
            '期間（FROM）
            '----------------------------------------------------------------
            If Trim(txtKikanFr.Text) = "" Then

                ' Focus is moved to the field at fault before the message is shown, so the user
                ' lands on it after closing the box.
                Me.ActiveControl = Me.txtKikanFr
                strErrMsg = "期間の開始日を入力してください"

            Else
                ''期間指定
                If Me.radKikanSitei.Checked Then
                    '----------------------------------------------------------------
                    '期間（TO）
                    '----------------------------------------------------------------
                    If Trim(txtKikanTo.Text) = "" Then

                        Me.ActiveControl = Me.txtKikanTo
                        strErrMsg = "期間の終了日を入力してください"

                    ElseIf Trim(txtKikanFr.Text) > Trim(txtKikanTo.Text) Then

                        ' A string comparison of the trimmed texts, which matches date order only
                        ' while both are written the same way, such as eight-digit yyyyMMdd. The
                        ' end date is checked only for 期間指定, because every other button derives it
                        ' from the start date.
                        Me.ActiveControl = Me.txtKikanTo
                        strErrMsg = "期間の終了日は開始日以降を指定してください"

                    End If
                End If
            End If

            'アラートに詳細が設定されているならエラー
            If strErrMsg <> "" Then

                ' The caller disabled the form, so it is re-enabled before the message box.
                ' Clearing strErrMsg keeps Finally from showing the same message again.
                Me.Enabled = True
                Me.Cursor = System.Windows.Forms.Cursors.Default
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                strErrMsg = ""
                Exit Try

            End If

            'エラーなし
            nFncRtn = 0

            ' Returns 0 only when neither message was set. Every failure returns -255 after one
            ' message box: either here or, for an exception, in Finally.
            Exit Try

        Catch ex As Exception

            strErrMsg = ex.Message &
                "" & vbNewLine &
                "" & vbNewLine &
                New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbNewLine &
                New StackTrace().GetFrame(0).GetMethod().Name

        Finally

            If strErrMsg <> "" Then

                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If

        End Try

        Return nFncRtn

    End Function
    ''================================================================================
    ''　対象在庫取得
    ''   【返り値】
    ''      0:正常終了
    ''      その他：異常
    ''================================================================================
    Private Function GetHinYoteiData() As Integer

        Dim strErrMsg As String = ""
        Dim nFncRtn As Integer = -255

        Try

            ''-----------------------------------------------------------------------------
            ''　在庫取得
            ''-----------------------------------------------------------------------------
            MDL_LG04_Main.m_frmSyori.SetBarValue(1, 0, 0)

            '条件設定
            MDL_LG04_Main.m_Joken.SetKikanFr(Trim(txtKikanFr.Text.Replace("/", "")))


            ' Select Case True takes the first checked button. The default branch is the 1-week
            ' case, adding 7 days to From. With 3 months, a From on the 10th gives a To on the
            ' 10th three months later. For 期間指定 the typed end date is stored one day later, so a
            ' To on the last day of a month becomes the 1st of the next month.
            Select Case True
                Case radKikan3Month.Checked
                    MDL_LG04_Main.m_Joken.SetKikanTo(Com06.Com06_ToDate(txtKikanFr.Text, Com06.DATESTR_TYPE.YMD).AddMonths(3).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo))
                Case radKikanHalfYear.Checked
                    MDL_LG04_Main.m_Joken.SetKikanTo(Com06.Com06_ToDate(txtKikanFr.Text, Com06.DATESTR_TYPE.YMD).AddMonths(6).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo))
                Case radKikan1Year.Checked
                    MDL_LG04_Main.m_Joken.SetKikanTo(Com06.Com06_ToDate(txtKikanFr.Text, Com06.DATESTR_TYPE.YMD).AddYears(1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo))
                Case radKikanSitei.Checked
                    MDL_LG04_Main.m_Joken.SetKikanTo(Com06.Com06_ToDate(txtKikanTo.Text, Com06.DATESTR_TYPE.YMD).AddDays(1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo))
                Case radKikan1Month.Checked
                    MDL_LG04_Main.m_Joken.SetKikanTo(Com06.Com06_ToDate(txtKikanFr.Text, Com06.DATESTR_TYPE.YMD).AddMonths(1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo))
                Case Else
                    MDL_LG04_Main.m_Joken.SetKikanTo(Com06.Com06_ToDate(txtKikanFr.Text, Com06.DATESTR_TYPE.YMD).AddDays(7).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo))
            End Select
            ' Code fields are trimmed, but the five HinKbn values are copied as typed, so leading
            ' or trailing spaces in those boxes stay in the condition.
            MDL_LG04_Main.m_Joken.HinCd = Trim(txtHinCd.Text)

            MDL_LG04_Main.m_Joken.HinBnrCd1 = Trim(txtHinBnrCd1.Text)
            MDL_LG04_Main.m_Joken.HinBnrCd2 = Trim(txtHinBnrCd2.Text)
            MDL_LG04_Main.m_Joken.HinBnrCd3 = Trim(txtHinBnrCd3.Text)
            MDL_LG04_Main.m_Joken.SoukoCd = Trim(txtSoukoCd.Text)

            MDL_LG04_Main.m_Joken.HinNm_Like = Trim(txtHinmei.Text)
            MDL_LG04_Main.m_Joken.HinKbn1 = txtHinKbn1.Text
            MDL_LG04_Main.m_Joken.HinKbn2 = txtHinKbn2.Text
            MDL_LG04_Main.m_Joken.HinKbn3 = txtHinKbn3.Text
            MDL_LG04_Main.m_Joken.HinKbn4 = txtHinKbn4.Text
            MDL_LG04_Main.m_Joken.HinKbn5 = txtHinKbn5.Text

            If rdoAllHin.Checked Then
                ' rdoAllHin selects HIN_ALL; any other state of the item-type buttons selects
                ' SETHIN.
                MDL_LG04_Main.m_Joken.SetHin = RentalReport.ENUM_HIN_SETHIN.HIN_ALL
            Else
                MDL_LG04_Main.m_Joken.SetHin = RentalReport.ENUM_HIN_SETHIN.SETHIN
            End If

            ' The two checkboxes map to HTU_INCULDE and HENYMD_UM values that
            ' spdMain_CellDoubleClick later passes to the launched program, and that ExcelOut
            ' prints in its condition text.
            If chkHtuData.Checked = False Then
                MDL_LG04_Main.m_Joken.HtuData = HTU_INCULDE.NO
            Else
                MDL_LG04_Main.m_Joken.HtuData = HTU_INCULDE.YES
            End If
            If ConsiderReturnDateCheck.Checked = False Then
                MDL_LG04_Main.m_Joken.HenYmd = HENYMD_UM.NG
            Else
                MDL_LG04_Main.m_Joken.HenYmd = HENYMD_UM.OK
            End If
            '出力パラメータ
            If RentalReport.GetData(strErrMsg) < 0 Then

                ' All of m_Joken is set before GetData runs. On failure, GetData's message in
                ' strErrMsg is shown by Finally and -255 is returned.
                Exit Try

            End If

            ' Completes stage 1 of the progress form. DoEvents then lets the form process a
            ' pending Cancel click before the flag is read.
            MDL_LG04_Main.m_frmSyori.CountUp(1)

            '------------------------------------------------------------------------------
            ' 他操作受付（キャンセルボタン押下チェック）
            '------------------------------------------------------------------------------
            System.Windows.Forms.Application.DoEvents()
            If MDL_LG04_Main.m_frmSyori.CancelClicked = True Then
                strErrMsg = "処理を中止しました。"
                Exit Try

            End If

            ' On success, the later steps read RentalReport.m_kikanList, m_meiRent and m_SetHin.
            nFncRtn = 0

        Catch ex As Exception

            strErrMsg = ex.Message &
                "" & vbNewLine &
                "" & vbNewLine &
                New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbNewLine &
                New StackTrace().GetFrame(0).GetMethod().Name

        Finally

            If strErrMsg <> "" Then

                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If

        End Try

        Return nFncRtn

    End Function
    ''================================================================================
    ''   データセット(Grid)
    ''   【返り値】
    ''      0:正常終了
    ''      その他：異常
    ''================================================================================
    Private Function ShowData() As Integer

        Dim strErrMsg As String = ""
        Dim nFncRtn As Integer = -255
        ' Grid column indexes of the Sunday and Saturday columns, collected while the headers are
        ' written and used for the border pass after all rows exist.
        Dim nnSheetIdx As New List(Of Integer)
        Dim nnSheetIdxYoubi As New List(Of Integer)
        Dim i As Integer
        ' First period column; it matches enmCol.ListEnd and conColBaseKoseig in SpdAddRow. With 8
        ' entries in m_kikanList the periods fill columns 7 to 14 and xColEnd is 14.
        Const conKikanKaisiCol As Integer = 7
        Try

            Dim xColEnd As Integer = conKikanKaisiCol + RentalReport.m_kikanList.Count - 1


            ''-----------------------------------------------------------------------------
            ''　項目データセット
            ''-----------------------------------------------------------------------------
            MDL_LG04_Main.m_frmSyori.SetBarValue(RentalReport.m_meiRent.Count - 1, 0, 0)


            ' Clearing rows and removing every column from index 7 onward lets a new search with a
            ' different period length start from the fixed columns only.
            Me.m_sht.RowCount = 0
            ''期間
            If m_sht.Columns.Count > conKikanKaisiCol Then

                Me.m_sht.Columns.Remove(conKikanKaisiCol, m_sht.Columns.Count - conKikanKaisiCol)

            End If

            ' Adds one 35-wide column per period entry, so the column count always equals 7 plus
            ' m_kikanList.Count.
            Me.m_sht.Columns.Add(conKikanKaisiCol, RentalReport.m_kikanList.Count)
            m_sht.Columns(conKikanKaisiCol, xColEnd).Width = 35


            For i = 0 To RentalReport.m_kikanList.Count - 1
                ' An entry with ColSpan -1 writes no month header and lies inside a span started
                ' by an earlier entry. A span longer than 1 gets year and month, a single column
                ' only the month. For example, spans of 3 and then 5 merge header row 0 over
                ' columns 7–9 and 10–14.
                If RentalReport.m_kikanList(i).ColSpan <> -1 Then
                    m_sht.ColumnHeader.Cells(0, i + conKikanKaisiCol).ColumnSpan = RentalReport.m_kikanList(i).ColSpan
                    If RentalReport.m_kikanList(i).ColSpan > 1 Then
                        Me.m_sht.ColumnHeader.Cells(0, i + conKikanKaisiCol).Text = RentalReport.m_kikanList(i).dateYmd.ToString("yyyy年MM月", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                    Else
                        Me.m_sht.ColumnHeader.Cells(0, i + conKikanKaisiCol).Text = RentalReport.m_kikanList(i).dateYmd.ToString("MM月", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                    End If
                End If
                Me.m_sht.ColumnHeader.Cells(1, i + conKikanKaisiCol).Text = RentalReport.m_kikanList(i).dateYmd.ToString("dd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                Me.m_sht.ColumnHeader.Cells(2, i + conKikanKaisiCol).Text = RentalReport.m_kikanList(i).Youbi

                ' Today's column has orange day and weekday headers. Weekday text 日 is red and 土
                ' is blue, and their columns are queued for the border pass.
                If Now.ToString("yyyyMMdd") = RentalReport.m_kikanList(i).dateYmd.ToString("yyyyMMdd") Then
                    Me.m_sht.ColumnHeader.Cells(1, i + conKikanKaisiCol).BackColor = System.Drawing.Color.Orange
                    Me.m_sht.ColumnHeader.Cells(2, i + conKikanKaisiCol).BackColor = System.Drawing.Color.Orange
                End If
                Select Case RentalReport.m_kikanList(i).Youbi
                    Case "日"
                        Me.m_sht.ColumnHeader.Cells(2, i + conKikanKaisiCol).ForeColor = Color.Red
                        nnSheetIdx.Add(i + conKikanKaisiCol)
                    Case "土"
                        Me.m_sht.ColumnHeader.Cells(2, i + conKikanKaisiCol).ForeColor = Color.Blue
                        nnSheetIdxYoubi.Add(i + conKikanKaisiCol)
                    Case Else

                End Select

                If RentalReport.m_kikanList(i).Ymd = m_startYmd Then
                    Me.m_sht.ColumnHeader.Cells(1, i + conKikanKaisiCol).ForeColor = System.Drawing.Color.White
                    Me.m_sht.ColumnHeader.Cells(1, i + conKikanKaisiCol).BackColor = System.Drawing.Color.Navy
                End If
            Next

            Me.m_sht.RowHeader.Visible = False
            ' SpdAddRow appends two rows per record; a failure there has already shown its own
            ' message, so Exit Try returns -255 without a second box.
            For i = 0 To RentalReport.m_meiRent.Count - 1
                ' Stage 2 of the progress form was sized to m_meiRent.Count - 1 above, and
                ' CountUp(2) advances it once per record.
                If SpdAddRow(RentalReport.m_meiRent(i), True, False) < 0 Then
                    Exit Try

                End If

                ' 次の作業準備
                MDL_LG04_Main.m_frmSyori.CountUp(2)

                '------------------------------------------------------------------------------
                ' 他操作受付（キャンセルボタン押下チェック）
                '------------------------------------------------------------------------------
                System.Windows.Forms.Application.DoEvents()
                ' Cancelling leaves the rows added so far in the grid, but btnSearch_Click then
                ' stops before switching to Hyoji mode.
                If MDL_LG04_Main.m_frmSyori.CancelClicked Then
                    strErrMsg = "処理を中止しました。"
                    Exit Try

                End If

            Next i

            For i = 0 To nnSheetIdx.Count - 1

                ' Each weekend column gets a thin line on its left side only, from row 0 across
                ' all RowCount rows. C_DSN_ROWS - 1 makes the range one column wide.
                Dim region As FarPoint.Win.Spread.Model.CellRange = New FarPoint.Win.Spread.Model.CellRange(0, nnSheetIdx(i), m_sht.RowCount, C_DSN_ROWS - 1)
                Dim red As FarPoint.Win.ComplexBorderSide = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine, Color.Red)
                m_sht.SetOutlineBorder(region, New FarPoint.Win.ComplexBorder(red, Nothing, Nothing, Nothing))
            Next

            For i = 0 To nnSheetIdxYoubi.Count - 1

                Dim region As FarPoint.Win.Spread.Model.CellRange = New FarPoint.Win.Spread.Model.CellRange(0, nnSheetIdxYoubi(i), m_sht.RowCount, C_DSN_ROWS - 1)
                Dim red As FarPoint.Win.ComplexBorderSide = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine, Color.Blue)
                m_sht.SetOutlineBorder(region, New FarPoint.Win.ComplexBorder(red, Nothing, Nothing, Nothing))
            Next
            With Me.m_sht
                ' Locks and vertically centres every period cell in all rows at once, rather than
                ' per row in SpdAddRow.
                .Cells(0, conKikanKaisiCol, .RowCount - 1, .ColumnCount - 1).Locked = True
                .Cells(0, conKikanKaisiCol, .RowCount - 1, .ColumnCount - 1).VerticalAlignment = CellVerticalAlignment.Center
            End With

            nFncRtn = 0

        Catch ex As Exception

            strErrMsg = ex.Message &
                "" & vbNewLine &
                "" & vbNewLine &
                New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbNewLine &
                New StackTrace().GetFrame(0).GetMethod().Name

        Finally

            If strErrMsg <> "" Then

                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If

        End Try

        Return nFncRtn

    End Function
    ''================================================================================
    ''   行追加
    ''   【返り値】
    ''       0: 設定完了
    ''       0以外：失敗
    ''================================================================================
    Private Function SpdAddRow(ByRef PI_Data As RentalReport.OneLine, PI_setColor As Boolean, PI_showZero As Boolean) As Integer

        ' Appends one record as two grid rows. The first row shows KASI_SUR per period, and the
        ' second shows EIGYO_SUR, or for a set parent the set's minimum. Columns 2 to 6 are merged
        ' over both rows. The second row's period cells are coloured by record type: error, plain
        ' item (0), set parent (1) or component (anything else). An error record also colours its
        ' first row from column 2.
        Dim strErrMsg As String = ""
        Dim nFncRtn As Integer = -255
        Try
            Const conColBaseHin = 2
            Const conColBaseKoseig = 7


            ''期間開始列
            Dim xColStart As Integer = conColBaseKoseig

            ''期間終了列
            Dim xColEnd As Integer = conColBaseKoseig + RentalReport.m_kikanList.Count - 1

            ' Adds both rows before any cell is written. For an empty sheet xRow is 0 and the
            ' record uses rows 0 and 1; the next record uses rows 2 and 3.
            Me.m_sht.AddRows(Me.m_sht.RowCount, 1)
            Dim xRow As Integer = Me.m_sht.RowCount - 1

            Me.m_sht.AddRows(m_sht.RowCount, 1)

            ''マスタ
            Me.m_sht.Cells(xRow, conColBaseHin, xRow, conColBaseHin).RowSpan = 2
            ' Each master column from code to start quantity spans two rows so it lines up with
            ' the pair of period rows.
            Me.m_sht.Cells(xRow, conColBaseHin + 1, xRow, conColBaseHin + 1).RowSpan = 2
            Me.m_sht.Cells(xRow, conColBaseHin + 2, xRow, conColBaseHin + 2).RowSpan = 2
            Me.m_sht.Cells(xRow, conColBaseHin + 3, xRow, conColBaseHin + 3).RowSpan = 2
            Me.m_sht.Cells(xRow, conColBaseHin + 4, xRow, conColBaseHin + 4).RowSpan = 2
            ''テキスト項目
            Me.m_sht.Cells(xRow, conColBaseHin, xRow, conColBaseHin + 2).StyleName = C_STYLENAME_TEXT
            ''中央寄せ項目
            Me.m_sht.Cells(xRow, xColStart, xRow, xColEnd).HorizontalAlignment = CellHorizontalAlignment.Center
            ' Quantities in both period rows are centred. KASI_SUR and EIGYO_SUR are indexed by i
            ' - xColStart, so each needs at least m_kikanList.Count entries.
            Me.m_sht.Cells(xRow + 1, xColStart, xRow + 1, xColEnd).HorizontalAlignment = CellHorizontalAlignment.Center
            ''右寄せ項目
            Me.m_sht.Cells(xRow, conColBaseHin + 3, xRow, conColBaseHin + 4).StyleName = C_STYLENAME_TEXT_RIGHT
            ''数量用（数量１）
            Me.m_sht.Cells(xRow, conColBaseHin + 3, xRow, conColBaseHin + 4).StyleName = C_STYLENAME_SUR


            ''セル背景色
            If PI_Data.ERR_FL = 1 Then
                ''エラー
                Me.m_sht.Cells(xRow, conColBaseHin, xRow, xColEnd).BackColor = MDL_LG04_Main.m_colorErr

                ''エラー
                Me.m_sht.Cells(xRow + 1, conColBaseHin, xRow + 1, xColEnd).BackColor = MDL_LG04_Main.m_colorErr
            ElseIf PI_Data.SET_OYAKO_FL = 0 Then
                ''商品
                Me.m_sht.Cells(xRow + 1, xColStart, xRow + 1, xColEnd).BackColor = MDL_LG04_Main.m_colorHin

            ElseIf PI_Data.SET_OYAKO_FL = 1 Then
                ''セット
                Me.m_sht.Cells(xRow + 1, xColStart, xRow + 1, xColEnd).BackColor = MDL_LG04_Main.m_colorSet
            Else
                ''構成品
                Me.m_sht.Cells(xRow + 1, xColStart, xRow + 1, xColEnd).BackColor = MDL_LG04_Main.m_colorKosei
            End If
            ''固定項目
            Me.m_sht.Cells(xRow, enmCol.ErrFl).Text = PI_Data.ERR_FL
            ' The flags are stored as text in the hidden columns. A set parent's name gets the [セ]
            ' prefix, and a component (flag 2) gets ┗ before its code and [構] before its name;
            ' spdMain_CellDoubleClick trims that ┗ back off.
            Me.m_sht.Cells(xRow, enmCol.SetOyakoFl).Text = PI_Data.SET_OYAKO_FL
            If PI_Data.SET_OYAKO_FL = 1 Then
                '' 親
                Me.m_sht.Cells(xRow, conColBaseHin).Text = PI_Data.HIN_CD
                Me.m_sht.Cells(xRow, conColBaseHin + 1).Text = "[セ]" & PI_Data.HIN_NM
            ElseIf PI_Data.SET_OYAKO_FL = 2 Then
                '' 子
                Me.m_sht.Cells(xRow, conColBaseHin).Text = "┗" & PI_Data.HIN_CD
                Me.m_sht.Cells(xRow, conColBaseHin + 1).Text = "[構]" & PI_Data.HIN_NM
            Else
                Me.m_sht.Cells(xRow, conColBaseHin).Text = PI_Data.HIN_CD
                Me.m_sht.Cells(xRow, conColBaseHin + 1).Text = PI_Data.HIN_NM
            End If

            Me.m_sht.Cells(xRow, conColBaseHin + 2).Text = PI_Data.HIN_NM2
            ' A component quantity of zero is left blank; a negative quantity, and a negative
            ' start quantity, are drawn in red.
            If PI_Data.KOUSEI_SUR = 0 Then
                Me.m_sht.Cells(xRow, conColBaseHin + 3).Value = ""
            Else
                Me.m_sht.Cells(xRow, conColBaseHin + 3).Value = PI_Data.KOUSEI_SUR.ToString(FK01.gstrFmtSurSyosuDisp)
            End If
            Me.m_sht.Cells(xRow, conColBaseHin + 4).Value = PI_Data.START_SUR.ToString(FK01.gstrFmtSurSyosuDisp)
            If PI_Data.KOUSEI_SUR < 0 Then
                Me.m_sht.Cells(xRow, conColBaseHin + 3).ForeColor = Color.Red
            End If
            If PI_Data.START_SUR < 0 Then
                Me.m_sht.Cells(xRow, conColBaseHin + 4).ForeColor = Color.Red
            End If
            ''項目
            For i = xColStart To xColEnd
                ' Walks the period columns from 7 to xColEnd, writing the lent quantity on the
                ' first row and the stock quantity on the second.
                Me.m_sht.Cells(xRow, i).Value = PI_Data.KASI_SUR(i - xColStart).ToString(FK01.gstrFmtSurSyosuDisp)

                ' For a set parent, the stock row shows the smallest EIGYO_SUR among m_SetHin
                ' entries with the same HIN_CD and a DAY_NO equal to the period index. For
                ' example, matching values 5, 2 and 7 show 2, and no match shows 0.
                If PI_Data.SET_OYAKO_FL = 1 Then
                    Dim eigyoSur As String = ""
                    For k = 0 To RentalReport.m_SetHin.Count - 1
                        If RentalReport.m_SetHin(k).HIN_CD = PI_Data.HIN_CD And RentalReport.m_SetHin(k).DAY_NO = i - xColStart Then
                            If eigyoSur = "" Then
                                eigyoSur = RentalReport.m_SetHin(k).EIGYO_SUR
                            ElseIf CDec(eigyoSur) > RentalReport.m_SetHin(k).EIGYO_SUR Then
                                eigyoSur = RentalReport.m_SetHin(k).EIGYO_SUR
                            End If

                        End If

                    Next
                    If eigyoSur = "" Then
                        eigyoSur = "0"
                    End If
                    Me.m_sht.Cells(xRow + 1, i).Value = CDec(eigyoSur).ToString(FK01.gstrFmtSurSyosuDisp)
                Else
                    Me.m_sht.Cells(xRow + 1, i).Value = PI_Data.EIGYO_SUR(i - xColStart).ToString(FK01.gstrFmtSurSyosuDisp)
                End If

                ' The cells hold formatted text, so CDec parses them back to decide red text. This
                ' needs the gstrFmtSurSyosuDisp output to be parseable as a decimal.
                If CDec(Me.m_sht.Cells(xRow, i).Value) < 0 Then
                    Me.m_sht.Cells(xRow, i).ForeColor = Color.Red
                End If

                If CDec(Me.m_sht.Cells(xRow + 1, i).Value) < 0 Then
                    Me.m_sht.Cells(xRow + 1, i).ForeColor = Color.Red
                End If
            Next i

            nFncRtn = 0

        Catch ex As Exception

            strErrMsg = ex.Message &
                "" & vbNewLine &
                "" & vbNewLine &
                New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbNewLine &
                New StackTrace().GetFrame(0).GetMethod().Name

        Finally

            If strErrMsg <> "" Then

                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If

        End Try

        Return nFncRtn

    End Function

    ''================================================================================
    ''　モード制御
    ''================================================================================
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        ' Sets the function-key buttons and panels for the requested mode. F10 (Excel export) is
        ' enabled only in Hyoji, after a successful search.
        Dim strErrMsg As String = ""

        Try

            With Me

                Select Case PI_Mode

                    Case MyMode.InitErr                     '' 初期処理NG

                        ' After a failed load the input panel is hidden and every function-key
                        ' button is out of use, so the screen accepts no further work.
                        Me.pnl1.Visible = False
                        '============================================================================================================
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                        SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                        SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                        SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                        '============================================================================================================

                    Case MyMode.Init

                        ' The Init state shows the input panel, hides the result and puts focus on
                        ' the item code field.
                        Me.pnl1.Visible = True

                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                        SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                        SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                        SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                        Me.ActiveControl = Me.txtHinCd

                        Me.ResultPanel.Visible = False

                    Case MyMode.Hyoji

                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                        SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                        SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                        SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                        ' F10 (Excel export) is the only function key enabled, and only in Hyoji,
                        ' which btnSearch_Click enters after a successful search.
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                        Me.ResultPanel.Visible = True

                        Me.ActiveControl = Me.spdMain

                    Case Else

                        ' An unknown mode only reports a message; the Select does not change any
                        ' control.
                        strErrMsg = "入力パラメータが不正です。" & vbNewLine &
                            "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"

                End Select

            End With

            ' The mode is recorded even when it fell into the error branch above.
            m_mode = PI_Mode

            Exit Try

        Catch ex As Exception

            strErrMsg = ex.Message &
                "" & vbNewLine &
                "" & vbNewLine &
                New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbNewLine &
                New StackTrace().GetFrame(0).GetMethod().Name

        Finally

            If strErrMsg <> "" Then

                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)


            End If

        End Try

    End Sub

    ''================================================================================
    ''　商品予定表起動
    ''================================================================================
    Private Sub spdMain_CellDoubleClick(sender As Object, e As CellClickEventArgs) Handles spdMain.CellDoubleClick

        ' Opens the 商品予定表 program for the double-clicked row's item, using the conditions of the
        ' last search from m_Joken rather than the current form values, apart from the period
        ' button and the To text.
        Dim strErrMsg As String = ""

        '起動PGのハンドル
        Dim lngPgHandle As IntPtr
        Dim HIN_PG_ARGS As String

        '既に起動中の確認
        Dim nLngRtn As Integer
        Dim strPG_ID As String
        Dim strEXE_NAME As String

        '起動PG
        '---------------------------

        Dim strDispPgNm As String
        Dim strBefPgId As String
        Dim strBefMsg As String

        Dim SourceCd As String

        ' Period code passed to the launched program: 0 one week, 1 one month, 2 three months, 3
        ' half year, 4 one year, 5 specified range.
        Dim typAryKikan As Integer

        Try

            '------------------------------------------------------------------
            '----
            '行ダブルクリック時に商品予定表を起動
            'ﾀﾞﾌﾞﾙｸﾘｯｸされた行の商品をセット
            '----
            ''------------------------------------------------------------------
            If FK01.FK01_Kengen_CanUse(m_nKyokaKbn_HinYotei) = False Then
                ' Without use permission the double-click is ignored silently; Finally runs but
                ' has nothing to show.
                Exit Sub
            End If

            '------------------------------------------------------------------

            strPG_ID = C_HIN_YOTEI_PGID
            strEXE_NAME = C_HIN_YOTEI_EXENAME
            strDispPgNm = "商品予定表"

            ' Reads the code column of the clicked row and strips the leading ┗ that SpdAddRow
            ' puts on component codes.
            SourceCd = Me.m_sht.Cells(e.Row, enmCol.Cd).Text.TrimStart("┗"c)
            ' An empty code cell means there is no item to open, and Exit Try leaves before the
            ' form is disabled.
            If SourceCd = "" Then
                Exit Try
            End If

            ' The form stays disabled until Finally, which covers the whole wait for the launched
            ' program.
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            Select Case True
                Case radKikan1Month.Checked
                    typAryKikan = 1
                Case radKikan3Month.Checked
                    typAryKikan = 2
                Case radKikanHalfYear.Checked
                    typAryKikan = 3
                Case radKikan1Year.Checked
                    typAryKikan = 4
                Case radKikanSitei.Checked
                    typAryKikan = 5
                Case Else  ''1week

                    typAryKikan = 0
            End Select

            ''◆倉庫指定がない場合はZZZZZ（先頭１位置のみ）
            Dim strSoukoCd As String = ""
            ' An empty warehouse code is replaced with ZZZZZ, so that position in the
            ' space-separated argument list is never empty and the later arguments do not shift.
            If MDL_LG04_Main.m_Joken.SoukoCd.Trim = "" Then
                strSoukoCd = "ZZZZZ"
            Else
                strSoukoCd = MDL_LG04_Main.m_Joken.SoukoCd.Trim
            End If

            ' The arguments are positional and space-separated, in this order: company, operator,
            ' terminal, terminal name, window mode, item code, warehouse, start date, month/year
            ' flag, order backlog flag, return-date flag, period code and specified end date.
            HIN_PG_ARGS = FK01.gstrKaiCd & " " &
                        FK01.gstrInpMan & " " &
                        FK01.gstrTanmatu & " " &
                        FK01.gstrTanmatuName & " " &
                        "0" & "  " & 'ウィンドウモード （別ウィンドウ）
                        SourceCd.Trim & " " &   '読み取り部品コード
                        strSoukoCd & " " &   '倉庫コード
                        MDL_LG04_Main.m_Joken.KikanFr & " " &     '開始日
                        "0" & "  " & '月、年の指定
                        MDL_LG04_Main.m_Joken.HtuData & " " & '発注残
                        MDL_LG04_Main.m_Joken.HenYmd & " " & '返却予定日
                        typAryKikan & " " &    '期間  1WEEK,1MONTH,3MONTH,HALF,1YEAR,SITEI
                        txtKikanTo.Text.Trim        '期間指定の時の終了日

            ' A negative result ends the handler, and the message returned in strErrMsg is shown
            ' by Finally.
            nLngRtn = FK01.FK01_FncCheckHyojiPG(strPG_ID, lngPgHandle, strErrMsg)

            '他の端末操作、または読み込みエラー
            If nLngRtn < 0 Then

                Exit Try

            End If

            ' 15 means the program is already displayed. The handler tells the user and stops, and
            ' Finally re-enables the form.
            If nLngRtn = 15 Then

                MessageBox.Show(strDispPgNm & "は表示中です。先に閉じてください", C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Exit Sub
            End If

            ''自分のPG登録
            strBefPgId = ""

            strBefMsg = ""
            ' LG01 is registered for this terminal before it is started. A positive result means
            ' another terminal has it registered, and strErrMsg is replaced with a message
            ' naming both programs.
            nLngRtn = FK01.FK01_FncEntry_PGID(strPG_ID, strBefPgId, strBefMsg, strErrMsg, False)

            '他の端末操作、または読み込みエラー
            If nLngRtn <> 0 Then

                If nLngRtn > 0 Then
                    strErrMsg = "他の端末で 『" & strBefMsg & "』 が起動されているため、" & vbNewLine & _
                             "この端末で 『" & strDispPgNm & "』 を起動することはできません。"
                End If
                Exit Sub
            End If

            ' Process.Start returns Nothing when no new process was started; the earlier strErrMsg
            ' text is kept beneath the failure line.
            If Process.Start(m_exePath_HinYotei, HIN_PG_ARGS) Is Nothing Then

                strErrMsg = "プログラムの起動に失敗しました。" & vbNewLine & strErrMsg

                Exit Try
            End If

            ' Polls every 100 ms until the launched program has a non-zero HWND row for this
            ' terminal. After 51 reads, about five seconds, the wait ends without an error.
            Dim nCount As Integer = 0

            While True

                ''進捗ゲージの表示を行なっている為
                System.Threading.Thread.Sleep(100)

                ' ReadPgHandle returns 0 once the row exists and 15 while it is still missing.
                nLngRtn = ReadPgHandle(strPG_ID, strErrMsg)

                '読み込み完了
                If nLngRtn = 0 Then

                    Exit While

                    '他の端末操作、または読み込みエラー
                ElseIf nLngRtn <> 15 Then

                    ' Any result other than 0 or 15 ends the wait. ReadPgHandle has already shown
                    ' its message, so it is cleared here.
                    strErrMsg = ""
                    Exit Sub

                End If

                nCount += 1

                If nCount > 50 Then

                    Exit While

                End If

            End While


            Exit Try

        Catch ex As Exception

            strErrMsg = ex.Message &
                "" & vbNewLine &
                "" & vbNewLine &
                New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbNewLine &
                New StackTrace().GetFrame(0).GetMethod().Name

        Finally

            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            If strErrMsg <> "" Then

                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If

        End Try

    End Sub

    ''================================================================================
    ''　PG起動登録番号読込起動(終了している場合：0、起動していた場合：終了するまで永久ループ、エラーの場合：0以外)
    ''================================================================================
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer

        ' Checks whether C14_ACTIVE_PG has a row with a non-zero window handle for the given
        ' program ID, this terminal and this company. It returns 0 if found, 15 if not, and -255
        ' on an empty ID, a read failure or an exception.
        Dim nFncRtn As Integer = -255

        '结果数据集
        Dim dsFind As DataSet = Nothing

        Dim nLngRtn As Com01Def.Com01Err
        Dim strSQL As String

        Try

            '戻り値初期化
            PO_ErrMsg = ""

            ''パラメータ初期化
            PI_PgId = Trim$(PI_PgId)

            '戻り値初期化
            PO_ErrMsg = ""

            ' An empty program ID after trimming is reported and returns -255 without querying.
            If PI_PgId = "" Then

                PO_ErrMsg = "プログラムIDが指定されていません。"

                Exit Try

            End If

            strSQL = ""
            strSQL = strSQL & "SELECT HWND FROM C14_ACTIVE_PG "
            strSQL = strSQL & " WHERE"
            strSQL = strSQL & "   HWND <> 0 AND "
            ' Single quotes in each value are doubled so the value stays within its SQL string
            ' literal.
            strSQL = strSQL & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQL = strSQL & "   TANID = '" & Replace(FK01.gstrTanmatu, "'", "''") & "' AND "
            strSQL = strSQL & "   KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            dsFind = New DataSet

            ' ExecuteAdapter's return doubles as status: negative is a read failure, and
            ' Com01Err.Inv means no matching row.
            nLngRtn = FK01.gcnnMain.ExecuteAdapter(strSQL, dsFind, "")

            ' A failed read returns -255 with a message that Finally shows here; the caller treats
            ' it as the end of the wait.
            If nLngRtn < 0 Then

                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"

                Exit Try

            End If

            ''キーデータがない場合
            If nLngRtn = Com01Def.Com01Err.Inv Then

                ' No row yet is not an error: 15 tells the caller to keep polling, and PO_ErrMsg
                ' stays empty so no message box appears.
                nFncRtn = 15

                Exit Try
            End If

            ' Any other result means the launched program has registered its window.
            nFncRtn = 0

        Catch ex As Exception

            PO_ErrMsg = ex.Message &
                "" & vbNewLine &
                "" & vbNewLine &
                New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbNewLine &
                New StackTrace().GetFrame(0).GetMethod().Name

        Finally

            ' Every message is shown here as well as returned through PO_ErrMsg, so callers should
            ' not show it again.
            If PO_ErrMsg <> "" Then

                MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If

        End Try

        Return nFncRtn

    End Function

#Region "印刷実行・プレビュー処理オーバーライド"
    ''' <summary>
    ''' The F5, F6, F8, F9 and F11 handlers are overridden to do nothing; SubChangeMode keeps those
    ''' buttons out of use in every mode.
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
    ''' Asks for the output file, starting from the path stored in the INI or a default in the
    ''' temporary directory. It then checks that the template exists, opens a one-stage progress
    ''' form and calls ExcelOut. It relies on the RentalReport lists of the last search, which is
    ''' why F10 is enabled only in Hyoji.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()


        Dim strErrMsg As String = ""
        Dim strXlsIniValue As String = ""
        Dim strXlsDir As String = ""
        Dim strXlsFile As String = ""
        Dim ret As Integer

        Try

            ' INIファイルよりExcel出力パス取得
            '================================================================================================

            Dim strSaveNm As String = ""

            ' A stored XlsPath is split into directory and file for the dialog; if splitting fails
            ' the dialog starts in the temporary directory with the default file name.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "XlsPath", strXlsIniValue) = 0 And strXlsIniValue <> "" Then
                ''イニファイルから読み込んだパス
                strSaveNm = strXlsIniValue
                If Com05.Com05_PathSeparate(strSaveNm, strXlsDir, strXlsFile) < 0 Then

                    strXlsDir = FK01.gstrMyTmpDirNm
                    strXlsFile = "日別在庫照会.xlsx"

                End If

            Else
                '仮で '文書ディレクトリ\日別在庫照会.xlsx'をセット
                strSaveNm = FK01.gstrMyTmpDirNm & "\" & "日別在庫照会.xlsx"
            End If

            ' strSaveNm, with the directory and file name, seeds the save dialog. A negative
            ' result (for example, the user cancelling) ends here before the form is disabled.
            ret = Com08.COM08_ShowOpenFileDialog("保存先のファイルを指定してください", strXlsFile, strXlsDir, strSaveNm, strErrMsg)

            If ret < 0 Then
                Exit Sub

            End If

            ' Disabled only after the dialog, so the user can still interact while choosing a
            ' file; Finally restores it.
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' A missing template is reported through Finally; no progress form has been created
            ' yet at this point.
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                strErrMsg = "デザインファイルがありません" & vbNewLine & _
                    "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If


            'データ作成開始
            '-----------------------------------------------------------
            FK01.FK01_WriteOpeLog("エクセル", _
                                  "期間: " & txtKikanFr.Text & "から, " &
                                  "商品コード: " & txtHinCd.Text.Trim & ", " &
                                  "倉庫コード: " & txtSoukoCd.Text.Trim)

            ' ExcelOut closes and clears this progress form itself on success; otherwise Finally
            ' closes it.
            MDL_LG04_Main.m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ出力中"})
            MDL_LG04_Main.m_frmSyori.SetBarValue(1, 0, 0)

            ' Excel出力処理
            ExcelOut(strSaveNm)

        Catch ex As Exception

            strErrMsg = ex.Message & vbNewLine & vbNewLine &
                New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbNewLine &
                New StackTrace().GetFrame(0).GetMethod().Name

        Finally
            '----------------------------------------------------------------------
            '　進捗表示クローズ（くるくる表示）
            '----------------------------------------------------------------------
            Try
                ' Same cleanup as in btnSearch_Click: it runs whether or not ExcelOut got as far
                ' as closing the progress form.
                If Not MDL_LG04_Main.m_frmSyori Is Nothing Then
                    FK01.FK01_FncToTopGamen(Me.Handle, "")

                    MDL_LG04_Main.m_frmSyori.Close()
                    MDL_LG04_Main.m_frmSyori = Nothing
                End If

            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    Protected Overrides Sub SubF11Syori()
    End Sub


#End Region

#Region "エクセル出力"
    ''' <summary>
    ''' Fills the template's named cells (the ** names) with the title, conditions and period
    ''' headers, and writes every record through ExcelAddRow. It then draws the closing borders and
    ''' ends the report. A preview form writes the document to PI_FilePath, and the path is saved to
    ''' the INI for the next export.
    ''' </summary>
    Private Function ExcelOut(PI_FilePath As String) As Integer

        Dim strErrMsg As String = ""
        Dim nFncRtn As Integer = -255

        Const KOUMOKU_TITLE1 As Integer = 0

        Const KOUMOKU_COL As Integer = 0

        Dim HIN_BNR_NM1 As String
        Dim HIN_BNR_NM2 As String
        Dim HIN_BNR_NM3 As String

        Dim HIN_BNR_CD1 As String
        Dim HIN_BNR_CD2 As String
        Dim HIN_BNR_CD3 As String
        Try

            With Me.XlsxReport1

                ''整列する
                Me.m_xlsOutRowCount = 0

                ' The template loaded is the same file SubF10Syori checked for existence.
                .FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm

                'EXCEL出力開始
                .Report.Start(AdvanceSoftware.VBReport.ReportMode.Full, C_XLS_SHEET_NM)
                ' Report.Start and Page.Start must come before any Cell call; Finally ends them
                ' again if a failure stops the normal End calls.
                .Report.File()

                'タイトル
                .Page.Start(C_XLS_SHEET_NM, "1")
                ' A single page repeat, so all records go onto one sheet.
                .Page.Repeat(1)

                '管理番号タイトル
                .Cell("**管理番号タイトル", KOUMOKU_TITLE1, KOUMOKU_COL).Value = FK01.gstrKIKAKU_TITLE
                ''会社コード
                .Cell("**会社コード", KOUMOKU_TITLE1, KOUMOKU_COL).Value = FK01.gstrKaiCd
                ''会社略名
                .Cell("**会社略名", KOUMOKU_TITLE1, KOUMOKU_COL).Value = FK01.gstrKaiRyk
                ' The printed period uses the stored KikanFr and KikanTo of the search. For 期間指定
                ' KikanTo is the day after the typed end date.
                .Cell("**期間", KOUMOKU_TITLE1, KOUMOKU_COL).Value = "期間：" & Com06.Com06_DayFmt(MDL_LG04_Main.m_Joken.KikanFr) & "～" & Com06.Com06_DayFmt(MDL_LG04_Main.m_Joken.KikanTo)

                Dim strHINMEI_JYOKEN As String = ""
                Dim setHin As Integer = MDL_LG04_Main.m_Joken.SetHin
                ' The condition text is built in a fixed order: product code, product name, three
                ' categories, five kinds, backlog and return-date options. A comma is added before
                ' each part once the text is non-empty.
                If MDL_LG04_Main.m_Joken.HinCd <> "" Then
                    strHINMEI_JYOKEN = "商品：" & txtHinCd.Text & " " & Me.ItemNameLabel.Text
                End If

                If MDL_LG04_Main.m_Joken.HinNm_Like <> "" Then
                    If strHINMEI_JYOKEN.Trim <> "" Then
                        strHINMEI_JYOKEN = strHINMEI_JYOKEN & ","
                    End If
                    strHINMEI_JYOKEN = strHINMEI_JYOKEN + "商品名：" & Me.txtHinmei.Text & "　含む "
                End If
                HIN_BNR_CD1 = MDL_LG04_Main.m_Joken.HinBnrCd1
                HIN_BNR_NM1 = Me.ItemCategory1NameLabel.Text
                If HIN_BNR_CD1 <> "" Then
                    If strHINMEI_JYOKEN.Trim <> "" Then
                        strHINMEI_JYOKEN = strHINMEI_JYOKEN & ","
                    End If
                    strHINMEI_JYOKEN = strHINMEI_JYOKEN & FK01.gstrHIN_BNR1 & "：" & txtHinBnrCd1.Text & " " & HIN_BNR_NM1 & " "
                End If

                HIN_BNR_CD2 = MDL_LG04_Main.m_Joken.HinBnrCd2
                HIN_BNR_NM2 = Me.ItemCategory2NameLabel.Text
                If HIN_BNR_CD2 <> "" Then
                    If strHINMEI_JYOKEN.Trim <> "" Then
                        strHINMEI_JYOKEN = strHINMEI_JYOKEN & ","
                    End If
                    strHINMEI_JYOKEN = strHINMEI_JYOKEN & FK01.gstrHIN_BNR2 & "：" & txtHinBnrCd2.Text & " " & HIN_BNR_NM2 & " "
                End If

                HIN_BNR_CD3 = MDL_LG04_Main.m_Joken.HinBnrCd3
                HIN_BNR_NM3 = Me.ItemCategory3NameLabel.Text
                If HIN_BNR_CD3 <> "" Then
                    If strHINMEI_JYOKEN.Trim <> "" Then
                        strHINMEI_JYOKEN = strHINMEI_JYOKEN & ","
                    End If
                    strHINMEI_JYOKEN = strHINMEI_JYOKEN & FK01.gstrHIN_BNR3 & "：" & txtHinBnrCd3.Text & " " & HIN_BNR_NM3 & " "
                End If

                If MDL_LG04_Main.m_Joken.HinKbn1 <> "" Then
                    If strHINMEI_JYOKEN.Trim <> "" Then
                        strHINMEI_JYOKEN = strHINMEI_JYOKEN & ","
                    End If
                    strHINMEI_JYOKEN = strHINMEI_JYOKEN & FK01.gstrHIN_KBN1 & ":" & txtHinKbn1.Text & " "
                End If

                If MDL_LG04_Main.m_Joken.HinKbn2 <> "" Then
                    If strHINMEI_JYOKEN.Trim <> "" Then
                        strHINMEI_JYOKEN = strHINMEI_JYOKEN & ","
                    End If
                    strHINMEI_JYOKEN = strHINMEI_JYOKEN & FK01.gstrHIN_KBN2 & ":" & txtHinKbn2.Text & " "
                End If

                If MDL_LG04_Main.m_Joken.HinKbn3 <> "" Then
                    If strHINMEI_JYOKEN.Trim <> "" Then
                        strHINMEI_JYOKEN = strHINMEI_JYOKEN & ","
                    End If
                    strHINMEI_JYOKEN = strHINMEI_JYOKEN & FK01.gstrHIN_KBN3 & ":" & txtHinKbn3.Text & " "
                End If

                If MDL_LG04_Main.m_Joken.HinKbn4 <> "" Then
                    If strHINMEI_JYOKEN.Trim <> "" Then
                        strHINMEI_JYOKEN = strHINMEI_JYOKEN & ","
                    End If
                    strHINMEI_JYOKEN = strHINMEI_JYOKEN & FK01.gstrHIN_KBN4 & ":" & txtHinKbn4.Text & " "
                End If

                If MDL_LG04_Main.m_Joken.HinKbn5 <> "" Then
                    If strHINMEI_JYOKEN.Trim <> "" Then
                        strHINMEI_JYOKEN = strHINMEI_JYOKEN & ","
                    End If
                    strHINMEI_JYOKEN = strHINMEI_JYOKEN & FK01.gstrHIN_KBN5 & ":" & txtHinKbn5.Text & " "
                End If
                ' The backlog and return-date parts are always appended. With only a product code
                ' set, the text reads 商品：code name, then 発注残データ：含む and 返却予定日：考慮する separated by
                ' commas.
                If strHINMEI_JYOKEN.Trim <> "" Then
                    strHINMEI_JYOKEN = strHINMEI_JYOKEN & ","
                End If
                ' HtuData and HenYmd are compared with 0 here, while GetHinYoteiData stores them
                ' as enum members.
                If MDL_LG04_Main.m_Joken.HtuData = 0 Then
                    strHINMEI_JYOKEN = strHINMEI_JYOKEN & "発注残データ：含まない "
                Else
                    strHINMEI_JYOKEN = strHINMEI_JYOKEN & "発注残データ：含む "
                End If
                If strHINMEI_JYOKEN.Trim <> "" Then
                    strHINMEI_JYOKEN = strHINMEI_JYOKEN & ","
                End If
                If MDL_LG04_Main.m_Joken.HenYmd = 0 Then
                    strHINMEI_JYOKEN = strHINMEI_JYOKEN & "返却予定日：考慮しない "
                Else
                    strHINMEI_JYOKEN = strHINMEI_JYOKEN & "返却予定日：考慮する "
                End If

                .Cell("**条件", KOUMOKU_TITLE1, KOUMOKU_COL).Value = "出力条件：　" & strHINMEI_JYOKEN

                ' An empty warehouse condition prints 全て; otherwise the code and label from the
                ' form are printed.
                If MDL_LG04_Main.m_Joken.SoukoCd = "" Then
                    .Cell("**倉庫", KOUMOKU_TITLE1, KOUMOKU_COL).Value = "倉庫：　全て"
                Else
                    .Cell("**倉庫", KOUMOKU_TITLE1, KOUMOKU_COL).Value = "倉庫：　" & txtSoukoCd.Text & " " & Me.lblSoukoRm.Text
                End If

                ' Template column 6 is copied into each period column 6 + i, so every day uses the
                ' template's formatting; for i = 0 the column is pasted onto itself.
                For i As Integer = 0 To RentalReport.m_kikanList.Count - 1
                    .ColumnCopy(C_DSN_KIKAN_START_COL)
                    .ColumnPaste(C_DSN_KIKAN_START_COL + i)
                Next

                For i = 0 To RentalReport.m_kikanList.Count - 1
                    If RentalReport.m_kikanList(i).ColSpan <> -1 Then
                        If RentalReport.m_kikanList(i).ColSpan > 1 Then
                            ' A month spanning several days is merged on header row 3 across
                            ' ColSpan columns. For example, a span of 4 starting at period 2
                            ' merges columns 8 to 11.
                            .Pos(C_DSN_KIKAN_START_COL + i, C_DSN_KIKAN_YM_ROW,
                             C_DSN_KIKAN_START_COL + i + CInt(RentalReport.m_kikanList(i).ColSpan) - 1, C_DSN_KIKAN_YM_ROW).Attr.MergeCells = True
                            .Cell("**期間月", i, KOUMOKU_COL).Value = RentalReport.m_kikanList(i).dateYmd.ToString("yyyy年MM月", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                        Else
                            .Cell("**期間月", i, KOUMOKU_COL).Value = RentalReport.m_kikanList(i).dateYmd.ToString("MM月", System.Globalization.DateTimeFormatInfo.InvariantInfo)

                        End If
                    End If
                    .Cell("**期間日", i, KOUMOKU_COL).Value = RentalReport.m_kikanList(i).dateYmd.ToString("dd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                    .Cell("**期間曜日", i, KOUMOKU_COL).Value = RentalReport.m_kikanList(i).Youbi

                    ' The header colours follow the same rules as ShowData: orange for today, red
                    ' for 日, blue for 土, and white on navy for m_startYmd.
                    If Now.ToString("yyyyMMdd") = RentalReport.m_kikanList(i).dateYmd.ToString("yyyyMMdd") Then
                        .Cell("**期間日", i, KOUMOKU_COL).Attr.BackColor = System.Drawing.Color.Orange
                        .Cell("**期間曜日", i, KOUMOKU_COL).Attr.BackColor = System.Drawing.Color.Orange
                    End If
                    Select Case RentalReport.m_kikanList(i).Youbi
                        Case "日"
                            .Cell("**期間曜日", i, KOUMOKU_COL).Attr.FontColor = System.Drawing.Color.Red
                        Case "土"
                            .Cell("**期間曜日", i, KOUMOKU_COL).Attr.FontColor = System.Drawing.Color.Blue
                    End Select

                    If RentalReport.m_kikanList(i).Ymd = m_startYmd Then
                        .Cell("**期間日", i, KOUMOKU_COL).Attr.FontColor = System.Drawing.Color.White
                        .Cell("**期間日", i, KOUMOKU_COL).Attr.BackColor = System.Drawing.Color.Navy
                    End If
                Next

                For i = 0 To RentalReport.m_meiRent.Count - 1
                    ' Each ExcelAddRow failure has already shown its message, so Exit Try skips
                    ' the closing steps and Finally only ends the report.
                    If ExcelAddRow(RentalReport.m_meiRent(i), True, False) < 0 Then
                        Exit Try

                    End If
                Next i
                ' Row of the closing borders, computed from the record offset. With three records
                ' m_xlsOutRowCount is 6 and xRow1 is 13.
                Dim xRow1 As Integer = 7 + Me.m_xlsOutRowCount
                Dim colStart As Integer = C_DSN_KIKAN_START_COL
                Dim colEnd As Integer = C_DSN_KIKAN_START_COL + RentalReport.m_kikanList.Count - 1
                '横線
                .Pos(1, colStart, colEnd, xRow1).Attr.LineBottom(AdvanceSoftware.VBReport.BorderStyle.Hair, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(1, colStart, colEnd, xRow1).Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(1, colStart, 1, xRow1).Attr.LineLeft(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)

                .Pos(colEnd, colStart, colEnd, xRow1).Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)

                .Pos(1, xRow1, colEnd, xRow1).Attr.LineBottom(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                ''終了
                .Page.End()
                ' The report must end before GetDocument can hand the finished workbook to the
                ' preview form.
                .Report.End()

                '------------------------------------------------------------
                ' 　進捗表示クローズ（くるくる表示）
                '------------------------------------------------------------
                FK01.FK01_FncToTopGamen(Me.Handle, strErrMsg)

                ' The progress form is closed here, before the preview and the file open, and set
                ' to Nothing so SubF10Syori's Finally skips it.
                MDL_LG04_Main.m_frmSyori.Close()
                MDL_LG04_Main.m_frmSyori = Nothing

                ' ExcelOutDirect writes the document to PI_FilePath; the path is stored in the INI
                ' only after that call returns.
                Dim frmPre As New FRM_COM01_Preview(C_XLS_SHEET_NM, PI_FilePath, "", True)
                frmPre.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM))
                frmPre.ExcelOutDirect()

                '''' INIファイルにExcel出力パス書き込み
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "XlsPath", PI_FilePath)
                frmPre.Dispose()

            End With

            ''開く
            If Com05.Com05_CheckFileExist(PI_FilePath, False) = 0 Then
                ' Opens the written file with its associated application when it exists.
                Process.Start(PI_FilePath)
            End If

            nFncRtn = 0

        Catch ex As Exception

            strErrMsg = ex.Message &
                "" & vbNewLine &
                "" & vbNewLine &
                New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbNewLine &
                New StackTrace().GetFrame(0).GetMethod().Name

        Finally

            Try
                ' Ends the page and report again in case a failure stopped the normal End calls;
                ' errors from ending an already ended report are ignored.
                Me.XlsxReport1.Page.End()
                Me.XlsxReport1.Report.End()
            Catch ex As Exception

            End Try

            If strErrMsg <> "" Then

                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If

        End Try

        Return nFncRtn

    End Function
    ''================================================================================
    ''   行追加
    ''   【返り値】
    ''       0: 設定完了
    ''       0以外：失敗
    ''================================================================================
    Private Function ExcelAddRow(ByRef PI_Data As RentalReport.OneLine, PI_setColor As Boolean, PI_showZero As Boolean) As Integer

        ' Writes one record into the template at row offset m_xlsOutRowCount. The master cells go
        ' on the first row; per period i it writes the lent quantity and the stock quantity at
        ' column offset i. The offset then advances by 2.
        Dim strErrMsg As String = ""
        Dim nFncRtn As Integer = -255
        Dim mFirstRowSet As Integer
        Const KOUMOKU_COL As Integer = 0
        Dim decHinSur As Decimal = 0
        Try
            mFirstRowSet = m_xlsOutRowCount
            With Me.XlsxReport1
                ' Labels follow SpdAddRow: [セ] for set parents (flag 1), and ┗ with [構成] for
                ' components. Any flag other than 0 or 1 is treated as a component.
                If PI_Data.SET_OYAKO_FL = 0 Then
                    .Cell("**コード", KOUMOKU_COL, mFirstRowSet).Value = PI_Data.HIN_CD
                    .Cell("**品名", KOUMOKU_COL, mFirstRowSet).Value = PI_Data.HIN_NM
                ElseIf PI_Data.SET_OYAKO_FL = 1 Then
                    .Cell("**コード", KOUMOKU_COL, mFirstRowSet).Value = PI_Data.HIN_CD
                    .Cell("**品名", KOUMOKU_COL, mFirstRowSet).Value = "[セ]" & PI_Data.HIN_NM
                Else
                    .Cell("**コード", KOUMOKU_COL, mFirstRowSet).Value = "┗" & PI_Data.HIN_CD
                    .Cell("**品名", KOUMOKU_COL, mFirstRowSet).Value = "[構成]" & PI_Data.HIN_NM
                End If
                .Cell("**管理番号", KOUMOKU_COL, mFirstRowSet).Value = PI_Data.HIN_NM2
                If PI_Data.KOUSEI_SUR = 0 Then
                    .Cell("**構成数", KOUMOKU_COL, mFirstRowSet).Value = ""
                Else
                    .Cell("**構成数", KOUMOKU_COL, mFirstRowSet).Value = PI_Data.KOUSEI_SUR.ToString(FK01.gstrFmtSurSyosuDisp)
                End If

                .Cell("**構成数", KOUMOKU_COL, mFirstRowSet).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                .Cell("**開始数", KOUMOKU_COL, mFirstRowSet).Value = PI_Data.START_SUR.ToString(FK01.gstrFmtSurSyosuDisp)
                .Cell("**開始数", KOUMOKU_COL, mFirstRowSet).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                ' Red text is applied only when the formatted value is non-blank and negative, for
                ' the component and start quantities and for each lent quantity.
                If PI_Data.KOUSEI_SUR.ToString(FK01.gstrFmtSurSyosuDisp).Trim <> "" AndAlso PI_Data.KOUSEI_SUR < 0 Then
                    .Cell("**構成数", KOUMOKU_COL, mFirstRowSet).Attr.FontColor = System.Drawing.Color.Red
                End If
                If PI_Data.START_SUR.ToString(FK01.gstrFmtSurSyosuDisp).Trim <> "" AndAlso PI_Data.START_SUR < 0 Then
                    .Cell("**開始数", KOUMOKU_COL, mFirstRowSet).Attr.FontColor = System.Drawing.Color.Red
                End If
                ' Sheet rows of this record: offset 0 uses rows 9 and 10, and offset 2 uses rows
                ' 11 and 12. Columns B to F of the first row get the fixed font.
                Dim strRow1 As String = CStr(9 + mFirstRowSet)
                Dim strRow2 As String = CStr(10 + mFirstRowSet)
                .Cell("B" & strRow1 & ":F" & strRow1).Attr.FontName = "ＭＳ ゴシック"
                .Cell("B" & strRow1 & ":F" & strRow1).Attr.FontPoint = 10
                .Cell("G9", RentalReport.m_kikanList.Count, 1).Attr.Format = FK01.gstrFmtSurSyosuDisp
                .Cell("G9", RentalReport.m_kikanList.Count, 1).Attr.FontName = "ＭＳ ゴシック"
                .Cell("G9", RentalReport.m_kikanList.Count, 1).Attr.FontPoint = 10



                '' 'エラー背景色（エラー
                If PI_Data.ERR_FL = 1 Then
                    ' An error record gets the error colour over columns B to F of both its rows;
                    ' its period cells are coloured inside the loop.
                    .Cell("B" & strRow1 & ":F" & strRow2).Attr.BackColor = MDL_LG04_Main.m_colorErr
                End If


                ' KASI_SUR and EIGYO_SUR are indexed directly by the period index i, so each must
                ' have at least m_kikanList.Count entries.
                For i = 0 To RentalReport.m_kikanList.Count - 1
                    ''■貸出数編集
                    .Cell("**貸出数", i, mFirstRowSet).Value = PI_Data.KASI_SUR(i).ToString(FK01.gstrFmtSurSyosuDisp)
                    .Cell("**貸出数", i, mFirstRowSet).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Center

                    ''■予定在庫数編集
                    decHinSur = 0
                    ' For a set parent the stock is the minimum EIGYO_SUR among m_SetHin entries
                    ' with the same HIN_CD and a DAY_NO equal to i, or 0 if none match, as in
                    ' SpdAddRow.
                    If PI_Data.SET_OYAKO_FL = 1 Then
                        Dim eigyoSur As String = ""
                        For k = 0 To RentalReport.m_SetHin.Count - 1
                            If RentalReport.m_SetHin(k).HIN_CD = PI_Data.HIN_CD And RentalReport.m_SetHin(k).DAY_NO = i Then
                                If eigyoSur = "" Then
                                    eigyoSur = RentalReport.m_SetHin(k).EIGYO_SUR
                                ElseIf CDec(eigyoSur) > RentalReport.m_SetHin(k).EIGYO_SUR Then
                                    eigyoSur = RentalReport.m_SetHin(k).EIGYO_SUR
                                End If

                            End If

                        Next
                        If eigyoSur = "" Then
                            eigyoSur = "0"
                        End If
                        .Cell("**予定在庫数", i, mFirstRowSet).Value = CDec(eigyoSur).ToString(FK01.gstrFmtSurSyosuDisp)
                        ' decHinSur records the stock shown in this cell, and only it decides red
                        ' text below. It stays 0 when the formatted value is blank.
                        If CDec(eigyoSur).ToString(FK01.gstrFmtSurSyosuDisp).Trim <> "" Then
                            decHinSur = CDec(eigyoSur)
                        End If
                    Else
                        .Cell("**予定在庫数", i, mFirstRowSet).Value = PI_Data.EIGYO_SUR(i).ToString(FK01.gstrFmtSurSyosuDisp)
                        If PI_Data.EIGYO_SUR(i).ToString(FK01.gstrFmtSurSyosuDisp).Trim <> "" Then
                            decHinSur = PI_Data.EIGYO_SUR(i)
                        End If
                    End If

                    .Cell("**予定在庫数", i, mFirstRowSet).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Center
                    '' 'エラー背景色（エラー）
                    If PI_Data.ERR_FL = 1 Then
                        .Cell("**貸出数", i, mFirstRowSet).Attr.BackColor = MDL_LG04_Main.m_colorErr
                        .Cell("**予定在庫数", i, mFirstRowSet).Attr.BackColor = MDL_LG04_Main.m_colorErr
                    ElseIf PI_Data.SET_OYAKO_FL = 0 Then
                        '' 商品 エラーなしの時
                        .Cell("**予定在庫数", i, mFirstRowSet).Attr.BackColor = MDL_LG04_Main.m_colorHin
                    ElseIf PI_Data.SET_OYAKO_FL = 1 Then
                        '' セット
                        .Cell("**予定在庫数", i, mFirstRowSet).Attr.BackColor = MDL_LG04_Main.m_colorSet
                    Else
                        '' 構成品 エラーなしの時
                        .Cell("**予定在庫数", i, mFirstRowSet).Attr.BackColor = MDL_LG04_Main.m_colorKosei
                    End If
                    ' Background colour is chosen per cell: the error colour for both cells of an
                    ' error record, or else the stock cell's colour by record type. Negative
                    ' values are then drawn in red.
                    If decHinSur < 0 Then
                        .Cell("**予定在庫数", i, mFirstRowSet).Attr.FontColor = System.Drawing.Color.Red
                    End If
                    If PI_Data.KASI_SUR(i).ToString(FK01.gstrFmtSurSyosuDisp).Trim <> "" AndAlso PI_Data.KASI_SUR(i) < 0 Then
                        .Cell("**貸出数", i, mFirstRowSet).Attr.FontColor = System.Drawing.Color.Red
                    End If

                Next i

            End With

            ' Advances by two rows only after the whole record was written; a failure leaves the
            ' offset unchanged.
            m_xlsOutRowCount += 2
            nFncRtn = 0

        Catch ex As Exception

            strErrMsg = ex.Message &
                "" & vbNewLine &
                "" & vbNewLine &
                New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbNewLine &
                New StackTrace().GetFrame(0).GetMethod().Name

        Finally

            If strErrMsg <> "" Then

                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If

        End Try

        Return nFncRtn

    End Function


    ''' <summary>
    ''' Report errors raised by XlsxReport1 are passed to Com02_JudgeVBReportError together with the
    ''' report component.
    ''' </summary>
    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        Com02.Com02_JudgeVBReportError(Me.XlsxReport1, e)
    End Sub
#End Region

    ''' <summary>
    ''' The To field is editable and reachable by Tab only while 期間指定 is selected, since the other
    ''' period buttons derive the end date from From.
    ''' </summary>
    Private Sub radKikanSitei_CheckedChanged(sender As Object, e As EventArgs) Handles radKikanSitei.CheckedChanged
        If Me.radKikanSitei.Checked Then
            Me.txtKikanTo.ReadOnly = False
            Me.txtKikanTo.TabStop = True
        Else
            Me.txtKikanTo.ReadOnly = True
            Me.txtKikanTo.TabStop = False

        End If

    End Sub

    ''' <summary>
    ''' Grid tooltips wrap within 400 pixels.
    ''' </summary>
    Private Sub spdMain_TextTipFetch(sender As Object, e As TextTipFetchEventArgs) Handles spdMain.TextTipFetch
        e.WrapText = True
        e.TipWidth = 400
    End Sub
End Class
