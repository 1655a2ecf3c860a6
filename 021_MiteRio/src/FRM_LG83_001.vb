' Searches lent items by delivery date range and other conditions and shows them in a grid grouped
' by customer. Search copies the screen values into MDL_LG83_Main.m_Joken, MDL_LG83_001.GetData
' fills m_ds, and both ShowData and PrintData read m_ds table 0, writing customer, slip and
' product fields only when they change from the previous row. F10 prints and F11 saves an Excel
' file, both through PrintCommon and a template workbook. Each long step creates the shared
' progress form MDL_LG83_Main.m_frmSyori, then closes it and sets it to Nothing. Double-clicking a
' row launches the sales entry program.
Imports FarPoint.Win.Spread.CellType
Imports System.Text

Public Class FRM_LG83_001

    '================================================================================
    '  定数・変数定義
    '================================================================================
    '-- スタイル名
    Private Const C_STYLENAME_TEXT As String = "styText"
    ''' <summary>
    ''' These named styles are registered on the grid by SetSpdDefine and assigned to cell ranges by
    ''' ShowData, so a style must be registered before ShowData refers to it by name.
    ''' </summary>
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    Private Const C_STYLENAME_SUR As String = "stySur"

    ''' <summary>
    ''' Program ID of the sales entry program. It is used for the permission lookup in the
    ''' constructor, for the running check on double-click, and as the PG_ID key in ReadPgHandle's
    ''' query.
    ''' </summary>
    Private Const C_URIINP_PGID As String = "D11"  '売上入力
    Private Const C_URIINP_EXENAME As String = "FkHb_D11.exe"  '起動する売上入力EXE名称

    ''' <summary>
    ''' Serves as the caption of every message box, as the sheet name started in the template, and
    ''' as the document name fetched from the report for the preview form.
    ''' </summary>
    Private Const C_XLS_SHEET_NM As String = "得意先貸出追跡表"

    'デザイン設定
    Private Const C_DSN_START_ROW As Integer = 9    '開始行番号
    ''' <summary>
    ''' Right edge of the printed line: PrintKeisen starts at column 1, so its borders and the
    ''' customer-line shading cover columns 1 to 11.
    ''' </summary>
    Private Const C_DSN_COLS As Integer = 11        '最終列
    ''' <summary>
    ''' Rows in one printed page block. It is passed to Page.Repeat for each page and, as text, to
    ''' the Excel conversion macro.
    ''' </summary>
    Private Const C_DSN_PAGEROW As Integer = 44 '1ページ内の行数
    ''' <summary>
    ''' Maximum lines per page in PrintData, counting customer heading lines as well as data lines;
    ''' reaching it starts a new page.
    ''' </summary>
    Private Const C_DSN_MEI_CNT As Integer = 36 '1ページ内の最大データ行数

    '変換マクロ
    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"
    ''' <summary>
    ''' Macro run by F11 in the conversion workbook in the Excel folder. It receives the saved file
    ''' path, the page row count and the start row.
    ''' </summary>
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

    ''' <summary>
    ''' Screen modes applied by SubChangeMode: InitErr after a failed load, Init for entering
    ''' conditions, and Hyoji once a result is shown, which is the only mode that enables F10 and
    ''' F11.
    ''' </summary>
    Private Enum MyMode
        InitErr
        Init
        Hyoji
    End Enum

    ''' <summary>
    ''' Grid column indexes. DataNo is column 0, is hidden, and holds the key passed to the sales
    ''' entry program; style ranges in ShowData run from column 0 to HenkYmd.
    ''' </summary>
    Private Enum enmCol
        DataNo = 0
        TokskCd        '得意先ｺｰﾄﾞ
        TokskRm         '得意先略名
        DenNo        '売上伝票No
        HaitYmd        '納品日
        StartYmd         '開始日
        EndYmd        '返却予定日
        HinCd        '商品ｺｰﾄﾞ
        HinNm        '品名
        Sur         '数量
        TuisekiNo        '追跡番号
        HenkYmd          '返却日
        ListEnd         '--ダミー項目
    End Enum

    ''' <summary>
    ''' Set by SubChangeMode after the function keys have been switched.
    ''' </summary>
    Private m_mode As MyMode   '画面モード

    '売上入力起動時用
    Private m_nKyokaKbn_UriInp As Integer   '権限区分（売上入力）
    ''' <summary>
    ''' Full path of the sales entry executable, built once in the constructor from the program
    ''' folder and C_URIINP_EXENAME.
    ''' </summary>
    Private m_exePath_UriInp As String      '起動する売上入力EXEパス（フルパス）

    ''' <summary>
    ''' Result of the last search. It starts as an empty DataSet, so Tables.Count is 0 before any
    ''' search, which is what the F10 and F11 guards test first.
    ''' </summary>
    Private m_ds As New DataSet
    ''' <summary>
    ''' Business unit name captured at search time, so the printed conditions name the unit the rows
    ''' were fetched for even if the combo changes later.
    ''' </summary>
    Private m_JigyouNm As String = ""

    ''' <summary>
    ''' Lines written on the current printed page. It is reset to 0 on each new page and, added to
    ''' the start row, gives the sheet row that PrintKeisen and the heading shading use.
    ''' </summary>
    Private m_xlsOutRowCount As Integer
    ''' <summary>
    ''' File name only; PrintCommon, F10 and F11 join it to FK01.gstrXlsDirNm to check and open the
    ''' template.
    ''' </summary>
    Public m_ExcelTemplateNm As String  '出力するエクセルテンプレート名（フォルダパス含まず）
    ''' <summary>
    ''' Layout values filled by PrintCommon just before PrintData; PrintData, MakeNewPage,
    ''' PrintKeisen and the F11 macro call all read them.
    ''' </summary>
    Private m_Design_StartRow As Integer
    Private m_Design_Cols As Integer
    Private m_Design_PageRow As Integer
    Private m_Design_MeiCnt As Integer
    Private m_Design_ShtNm As String


    '================================================================================
    ' プロパティ生成
    '================================================================================
    Private m_prtJoken As New System.Text.StringBuilder

    '================================================================================
    '  フォーム処理
    '================================================================================
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strMsg As String = ""
        ' Reused for every ini read, so each read overwrites the previous value.
        Dim i取得値 As String = ""      '取得した設定値を格納する：汎用

        Try
            ' The window caption is taken from the title label shown on the form.
            Me.Text = lblFrmTitle.Text

            ' The condition panel stays hidden until Init mode shows it, so it stays hidden if
            ' loading fails.
            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill      'ここで一度フィットさせる

            '-- フォームロード
            If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", i取得値) = 0 And i取得値 <> "") Then
                ' WindowState is stored as the enum's number in text. Maximized restores only the
                ' state; a stored Minimized restores nothing, so the form never opens minimized;
                ' any other state restores size and position. Each value is applied only when its
                ' read returns 0 and is not empty.
                If i取得値 = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf i取得値 <> CStr(FormWindowState.Minimized) Then
                    '--位置設定
                    If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", i取得値) = 0 And i取得値 <> "") Then
                        ' A stored value that is not numeric makes CInt throw; the Catch builds
                        ' the message, and Finally shows it and sets DialogResult to Abort.
                        Me.Width = CInt(i取得値)
                    End If
                    If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", i取得値) = 0 And i取得値 <> "") Then
                        Me.Height = CInt(i取得値)
                    End If
                    If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", i取得値) = 0 And i取得値 <> "") Then
                        Me.Top = CInt(i取得値)
                    End If
                    If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", i取得値) = 0 And i取得値 <> "") Then
                        Me.Left = CInt(i取得値)
                    End If
                End If
            End If

            ' Preview is on by default; only a stored value of exactly "0" turns it off.
            chkPreview.Checked = True
            Call Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", i取得値)
            If i取得値 = "0" Then
                chkPreview.Checked = False
            End If

            '   エクセルテンプレート名称設定
            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            '画面共通初期設定
            Call MDL_LG83_Main.m_Joken.Initialize() '条件クラスの初期化
            ReadIni()

            ' After these three calls pnlTitle is at the back of the z-order, then pnlFoot, then
            ' pnl1. Windows Forms docks from the back, so the title and footer panels take their
            ' space before pnl1 fills what remains. Keep this order.
            pnl1.SendToBack()       'Fillに設定したので奥に
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            'スプレッド表示設定
            spdBody.Visible = False
            spdBody.Dock = DockStyle.Fill       'ここで一度フィットさせる

            ' SetSpdDefine shows its own message on failure, so strMsg is still empty here: the
            ' constructor stops without setting DialogResult, and the later setup steps are
            ' skipped.
            If SetSpdDefine() <> 0 Then Exit Sub

            '利用機能の権限を取得する：画面で使うものだけ
            If (FK01.FK01_GetKengen(C_URIINP_PGID, FK01.gstrInpMan, m_nKyokaKbn_UriInp, strMsg) <> 0) Then
                ' If the permission lookup fails, the constructor stops here, and Finally shows
                ' the lookup's message and sets DialogResult to Abort.
                Exit Sub
            End If

            '起動プログラムの実行パスを作成
            Call Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_URIINP_EXENAME, m_exePath_UriInp)

            '画面のドロップダウン設定
            Call InitChildCtrlAllowDrop(Me.Panel1)

            '初期値設定　'こだわる部分だけ
            Me.txtHaitYmdFr.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
            ' The default range is the current month: the from date is yyyyMM followed by 01, and
            ' the to date is yyyyMM followed by 99, which is passed to Com06_99toDD.
            Me.txtHaitYmdTo.Text = Com06.Com06_99toDD(Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "99")
            ' Fills the business unit combo; ReadData later reads SelectedItem's Tag as the code
            ' and its Text as the name.
            Call FK04.FK04_SetCombo_Jigyou(True, strMsg, Me.cboJigyou)

            Me.txtTokskCd.Text = ""
            Me.lblTokskRm.Text = ""
            Me.txtHinCd.Text = ""
            Me.lblHinRm.Text = ""
            Me.txtDenNo.Text = ""
            Me.chkOnlyMihen.Checked = False

        Catch ex As Exception
            ' GetFrame(0) is the frame of the running method, so the message names this class and
            ' method. Every handler below builds its message the same way.
            With New System.Diagnostics.StackTrace().GetFrame(0)
                '呼び出し元表示用ルーチン
                strMsg = ex.Message & vbCrLf & vbCrLf &
                         .GetMethod.ReflectedType.ToString & vbCrLf &
                         .GetMethod.Name
            End With

        Finally

            If strMsg <> "" Then
                ' An error during construction sets DialogResult to Abort, in addition to the
                ' warning.
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub
    ''' <summary>
    ''' UpdateActivePG records this program and the form's handle. If it returns a negative value,
    ''' the handler exits with its message, and Finally shows it and switches to InitErr, so the
    ''' condition panel never appears.
    ''' </summary>
    Private Sub FRM_LG83_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim strMsg As String = ""

        Try

            'アクティブPG情報更新（起動したPGのHWNDなどを記録している） 引数：プログラムID、フォームのハンドル
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strMsg) < 0 Then
                Exit Sub
            End If

            '初期化処理
            Call CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            ' Init shows the condition panel, disables F5 to F11 and puts focus on the from date.
            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                '呼び出し元表示用ルーチン
                strMsg = ex.Message & vbCrLf & vbCrLf &
                         .GetMethod.ReflectedType.ToString & vbCrLf &
                         .GetMethod.Name
            End With

        Finally

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Saves the values the constructor reads back; a minimized state is saved as well, but the
    ''' constructor does not restore it. Preview is written as "1" or "0" to match the constructor's
    ''' test for "0".
    ''' </summary>
    Private Sub FRM_LG83_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        FK01_WriteOpeLog("終了", "")

        '-- フォームクローズ
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
        Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)
        If chkPreview.Checked = True Then
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If
        Call WriteIni()


    End Sub

    ''' <summary>
    ''' フォームキーダウン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_LG83_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' A key press is ignored while a dropdown is open or the form is disabled, so F1 cannot
        ' start a second search while one is running.
        If GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub
        If Not Me.Enabled Then Exit Sub


        Select Case e.KeyCode

            Case Keys.F1
                e.Handled = True
                ' F1 runs the same path as the search button; the handler does not use sender or
                ' e, so Nothing is passed.
                btnSearch_Click(Nothing, Nothing)
        End Select

    End Sub

    '================================================================================
    '  スプレッド処理
    '================================================================================

    '=========================================================== 
    'NAME I/F  SetSpdDefine
    ' 機能      : スプレッドの定義処理
    '  Function　 SetSpdDefine()
    ' 返り値    :   0:成功、0以外:失敗
    ' 機能説明  : スプレッドに見出し、属性を定義する
    ' 備考      : 
    '============================================================
    Private Function SetSpdDefine() As Integer

        Dim strMsg As String = ""
        Dim i返り値 As Integer = -255

        Try
            ' Registers the named styles, hides the row header and hides the DataNo column. It
            ' returns 0 only when every step succeeds; a failed style helper leaves -255 and its
            ' message in strMsg for Finally to show.
            spdBody.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always

            'フォーカス設定
            Call SpdComm.SetFocusIndicator(spdBody)

            '入力マップの作成
            Call SpdComm.ChangeInputmap(spdBody)

            spdBody_Sheet1.RowHeader.Visible = False '行見出し

            '編集モードとする
            With Me.spdBody_Sheet1
                .OperationMode = FarPoint.Win.Spread.OperationMode.Normal
            End With

            'スタイルセット
            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT, strMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                ' Exit Try skips the remaining styles and leaves the result at -255, and the
                ' constructor then stops.
                Exit Try
            End If

            '-- 右寄せスタイル
            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_RIGHT, strMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If

            '-- 中央寄せスタイル
            If SpdComm.AddNamedStyle_Text(spdBody, C_STYLENAME_TEXT_CENTER, strMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If

            '-- 数量用
            If SpdComm.AddNamedStyle_Currency(spdBody, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, -9999999.0, 9999999.0, True, strMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.No) <> 0 Then
                ' Quantity cells accept -9999999 to 9999999, with the number of decimals given by
                ' FK01.gKetaSUR_SYOSU_DISP. ShowData writes CDec values into them.
                Exit Try
            End If

            ' The column is hidden but still holds each row's data number, which the double-click
            ' handler reads.
            Me.spdBody_Sheet1.Columns(enmCol.DataNo).Visible = False 'データNo


            i返り値 = 0 '成功

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                '呼び出し元表示用ルーチン
                strMsg = ex.Message & vbCrLf & vbCrLf &
                         .GetMethod.ReflectedType.ToString & vbCrLf &
                         .GetMethod.Name
            End With

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return i返り値
    End Function
    ''' <summary>
    ''' The search runs again only when the detail dialog returns OK. Finally disposes the dialog in
    ''' every path.
    ''' </summary>
    Private Sub btnSyosai_Click(sender As Object, e As System.EventArgs) Handles btnSyosai.Click
        Dim strMsg As String = ""
        Dim frm As FRM_LG83_002 = Nothing

        Try
            frm = New FRM_LG83_002()

            If frm.ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then
                Exit Try
            End If

            Call btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                '呼び出し元表示用ルーチン
                strMsg = ex.Message & vbCrLf & vbCrLf &
                         .GetMethod.ReflectedType.ToString & vbCrLf &
                         .GetMethod.Name
            End With

            ' Re-enables the form in the Catch path, because Finally here does not.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            If frm IsNot Nothing Then
                frm.Dispose()
                frm = Nothing
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Runs the search: validate the conditions, fetch into m_ds, then show the rows in the grid.
    ''' Any early exit still reaches Finally, which closes the progress form, re-enables the form
    ''' and shows strMsg.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim strMsg As String = ""

        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' FncErrCheck shows its own message and returns a negative value, so strMsg stays
            ' empty here.
            If Me.FncErrCheck < 0 Then
                Exit Try
            End If
            FK01_WriteOpeLog("集計", "納品日: " & txtHaitYmdFr.Text & " ～ " & txtHaitYmdTo.Text & ", 得意先コード: " & txtTokskCd.Text)

            ' The grid is hidden while it is filled. It stays hidden if the result is empty or a
            ' step fails. The progress form created next has two step labels, for the fetch and
            ' for the display.
            Me.spdBody.Visible = False  '一度見えなくて早く

            'ｻｰｸﾙ、ボタン画像表示
            MDL_LG83_Main.m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ表示中"})

            '★★★データ取得
            If Me.ReadData() < 0 Then
                Exit Try
            End If

            ' An empty result is shown as a message, not as an error. The mode is not changed, but
            ' F10 and F11 check the row count themselves and report that there is no data.
            If m_ds.Tables(0).Rows.Count = 0 Then
                strMsg = "集計結果は０件でした。"
                Exit Try
            End If

            'データ表示
            If Me.ShowData() < 0 Then
                Exit Try
            End If
            Me.spdBody.Visible = True

            ' First scrolls row 0 to the top-left through a visible column, then moves the active
            ' cell to the hidden DataNo column of row 0 with Nearest positioning, so the view does
            ' not scroll again.
            Me.spdBody.ActiveSheet.SetActiveCell(0, enmCol.TokskCd)
            Me.spdBody.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
            Me.spdBody.ActiveSheet.SetActiveCell(0, enmCol.DataNo)
            Me.spdBody.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            ' Closing and clearing the progress form here means the Close in Finally acts on
            ' Nothing; that Close sits in a Try with an empty Catch, so the exception it raises is
            ' ignored.
            Call FK01.FK01_FncToTopGamen(Me.Handle, strMsg)  '画面をToTopへ
            MDL_LG83_Main.m_frmSyori.Close()
            MDL_LG83_Main.m_frmSyori = Nothing      'これを入れておかないとカバーが残る

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ' Hyoji enables F10 and F11 and moves focus to the grid.
            Call SubChangeMode(MyMode.Hyoji)
        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                '呼び出し元表示用ルーチン
                strMsg = ex.Message & vbCrLf & vbCrLf &
                         .GetMethod.ReflectedType.ToString & vbCrLf &
                         .GetMethod.Name
            End With

        Finally
            ' Runs in every path, including failures before the progress form exists; any
            ' exception from Close is discarded.
            Try
                Call FK01.FK01_FncToTopGamen(Me.Handle, "")  '画面をToTopへ
                MDL_LG83_Main.m_frmSyori.Close()
                MDL_LG83_Main.m_frmSyori = Nothing      'これを入れておかないとカバーが残る
            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 when the date range is acceptable and -255 otherwise. An empty from or to date is
    ''' accepted.
    ''' </summary>
    Private Function FncErrCheck() As Integer

        Dim strMsg As String = ""
        Dim i返り値 As Integer = -255

        Try

            ' The dates are compared as text, which orders correctly only when both have the same
            ' fixed-width format. For example, a from date ending in 31 and a to date ending in 01
            ' of the same month compares greater and is rejected.
            If Trim(Me.txtHaitYmdFr.Text) <> "" And Trim(Me.txtHaitYmdTo.Text) <> "" AndAlso txtHaitYmdFr.Text > txtHaitYmdTo.Text Then
                ' Focus is put on the to date so the user can correct it.
                Me.ActiveControl = txtHaitYmdTo
                strMsg = "納品日の範囲指定が不正です"
            Else
                i返り値 = 0 '成功
                Exit Try
            End If

            ' The caller disabled the form, so it is re-enabled before the message appears. strMsg
            ' is then cleared so Finally does not show the same message again.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            strMsg = ""

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                '呼び出し元表示用ルーチン
                strMsg = ex.Message & vbCrLf & vbCrLf &
                         .GetMethod.ReflectedType.ToString & vbCrLf &
                         .GetMethod.Name
            End With

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return i返り値
    End Function

    '=========================================================== 
    'NAME I/F Function ReadData()
    ' 機能     : 取得するデータを呼び出すModuleのFunctionの実行とその他機能
    ' ReadData() As Integer
    ' 返り値   : 0：成功、0以外：失敗（キャンセルした時など）
    ' 機能説明 : 画面の検索条件を、取得条件を設定するModuleのプロパティにセットしてからModuleのFunctionを実行する
    ' 備考     : 
    '============================================================
    Private Function ReadData() As Integer

        ' Copies the conditions into the shared condition object, replaces m_ds and runs
        ' MDL_LG83_001.GetData. It returns 0 on success and -255 on failure or cancel, and shows
        ' its own messages in Finally.
        Dim strMsg As String = ""
        Dim i返り値 As Integer = -255


        Try

            'コード値入力があったときに名称を表示していないこともありそうなので
            Call txtTokskCd.CdCheck
            ' Both code fields run their own check before their text is copied, so the conditions
            ' are taken after that check.
            Call txtHinCd.CdCheck

            '検索条件をセットする
            MDL_LG83_Main.m_Joken.HaitYmdFr = txtHaitYmdFr.Text.Replace("/", "")
            ' Both dates are stored without slashes; PrintCommon formats them again with
            ' Com06_DayFmt for the printed conditions.
            MDL_LG83_Main.m_Joken.HaitYmdTo = txtHaitYmdTo.Text.Replace("/", "")
            ' If no business unit is selected, SelectedItem is Nothing and this line throws; the
            ' Catch turns that into the shown message.
            MDL_LG83_Main.m_Joken.JigyouCd = CStr(cboJigyou.SelectedItem.Tag)
            m_JigyouNm = cboJigyou.SelectedItem.Text
            MDL_LG83_Main.m_Joken.TokskCd = txtTokskCd.Text
            MDL_LG83_Main.m_Joken.HinCd = txtHinCd.Text
            MDL_LG83_Main.m_Joken.DenNo = txtDenNo.Text
            MDL_LG83_Main.m_Joken.OnlyMihen = chkOnlyMihen.Checked

            ' The fetch is reported as a single step.
            MDL_LG83_Main.m_frmSyori.SetBarValue(1, 0, 0)

            '実行
            If m_ds IsNot Nothing Then
                ' The earlier result is disposed before the fetch, so it is gone even if GetData
                ' then fails.
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet  '前データをクリア

            ' GetData fills m_ds from the conditions in MDL_LG83_Main.m_Joken. A negative return
            ' ends ReadData with the message GetData placed in strMsg.
            If MDL_LG83_001.GetData(m_ds, strMsg) < 0 Then
                Exit Try
            End If

            Call MDL_LG83_Main.m_frmSyori.CountUp(0)
            ' DoEvents lets a pending cancel click be processed. Cancel is checked only after
            ' GetData returns, so it cannot stop the fetch itself.
            Call Application.DoEvents()         '処理を動かす

            'キャンセルが押されたかを判別
            If MDL_LG83_Main.m_frmSyori.CancelClicked Then
                strMsg = "処理を中止しました。"
                Exit Try
            End If

            i返り値 = 0 '成功
        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                '呼び出し元表示用ルーチン
                strMsg = ex.Message & vbCrLf & vbCrLf &
                         .GetMethod.ReflectedType.ToString & vbCrLf &
                         .GetMethod.Name
            End With


        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try
        Return i返り値
    End Function

    ''' <summary>
    ''' スプレッドにデータを表示する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ShowData() As Integer
        ' Writes m_ds table 0 into the grid, adding a heading row before each customer's rows,
        ' then draws the column border and switches to Hyoji. It returns -255 on cancel or error,
        ' which leaves the grid partly filled and hidden.
        Dim strMsg As String = ""
        Dim i返り値 As Integer = -255

        Try
            ' The progress maximum is the number of data rows; heading rows are not counted.
            Call MDL_LG83_Main.m_frmSyori.SetBarValue(m_ds.Tables(0).Rows.Count, 0, 0)

            With Me.spdBody.ActiveSheet
                ' Setting RowCount to 0 first clears the previous result; the grid is then sized
                ' to the data rows only, and each customer heading adds one row later.
                .RowCount = 0
                .RowCount = m_ds.Tables(0).Rows.Count

                '-- スタイル設定-- 
                .Cells(0, 0, .RowCount - 1, enmCol.HenkYmd).StyleName = C_STYLENAME_TEXT
                ' With the initial rows styled by range calls, the rows appended for customer
                ' headings get the same three styles one at a time further down. The search only
                ' reaches ShowData with at least one row, so RowCount - 1 is never -1 here.
                .Cells(0, enmCol.DenNo, .RowCount - 1, enmCol.DenNo).StyleName = C_STYLENAME_TEXT_RIGHT
                .Cells(0, enmCol.Sur, .RowCount - 1, enmCol.Sur).StyleName = C_STYLENAME_SUR

                ' spdRow advances once per data row and once per customer heading. With customers
                ' A, A, B, grid rows 0 to 4 hold heading A, row 0, row 1, heading B and row 2, and
                ' RowCount ends at 3 + 2 = 5.
                Dim spdRow As Integer = 0       '表示行位置カウント用
                For i As Integer = 0 To m_ds.Tables(0).Rows.Count - 1
                    Dim row As DataRow = m_ds.Tables(0).Rows(i)

                    ' A heading is written whenever the trimmed customer code differs from the
                    ' previous data row. The rows of one customer must therefore be adjacent in
                    ' m_ds; a customer that appears again later gets a second heading.
                    If i = 0 OrElse Not m_ds.Tables(0).Rows(i - 1).Item("TOKSK_CD").ToString.Trim = row.Item("TOKSK_CD").ToString.Trim Then
                        '-- 前行と異なる得意先コードの場合、得意先行を表示
                        .Cells(spdRow, enmCol.TokskCd).Text = row.Item("TOKSK_CD").ToString.Trim
                        .Cells(spdRow, enmCol.TokskRm).Text = row.Item("TOKSK_RM").ToString.Trim
                        .Cells(spdRow, enmCol.TokskCd, spdRow, enmCol.HenkYmd).BackColor = Color.Lavender
                        .Cells(spdRow, enmCol.TokskCd, spdRow, enmCol.HenkYmd).ForeColor = Color.Blue

                        spdRow += 1         '-- Cells表示行位置カウントを加算
                        ' Every heading adds one row at the end. Rows are written in order, so the
                        ' total row count exactly matches the heading and data rows written. The
                        ' new last row needs its own styles because the range calls above covered
                        ' only the original count.
                        .RowCount += 1
                        .Cells(.RowCount - 1, 0, .RowCount - 1, enmCol.HenkYmd).StyleName = C_STYLENAME_TEXT
                        .Cells(.RowCount - 1, enmCol.DenNo).StyleName = C_STYLENAME_TEXT_RIGHT
                        .Cells(.RowCount - 1, enmCol.Sur).StyleName = C_STYLENAME_SUR
                    End If

                    ' Only data rows receive a data number, so heading rows keep DataNo empty and
                    ' a double-click on them does nothing.
                    .Cells(spdRow, enmCol.DataNo).Value = CInt(row.Item("DATA_NO"))
                    ' Slip fields are written only when the trimmed slip number differs from the
                    ' previous data row. A new customer heading alone does not make them repeat.
                    If i = 0 OrElse Not m_ds.Tables(0).Rows(i - 1).Item("DEN_NO").ToString.Trim = row.Item("DEN_NO").ToString.Trim Then
                        .Cells(spdRow, enmCol.DenNo).Text = row.Item("DEN_NO").ToString.Trim
                        .Cells(spdRow, enmCol.HaitYmd).Text = Com06.Com06_DayFmt(row.Item("HAIT_YMD").ToString.Trim)
                        .Cells(spdRow, enmCol.StartYmd).Text = Com06.Com06_DayFmt(row.Item("START_YMD").ToString.Trim)
                        .Cells(spdRow, enmCol.EndYmd).Text = Com06.Com06_DayFmt(row.Item("END_YMD").ToString.Trim)
                    End If
                    ' Product and quantity are written when either the slip number or the line
                    ' number changes. If one slip line has two tracking numbers, the second row
                    ' shows only the tracking number and the return date.
                    If i = 0 OrElse Not m_ds.Tables(0).Rows(i - 1).Item("DEN_NO").ToString.Trim = row.Item("DEN_NO").ToString.Trim OrElse
                                     Not m_ds.Tables(0).Rows(i - 1).Item("LINE_NO").ToString.Trim = row.Item("LINE_NO").ToString.Trim Then
                        .Cells(spdRow, enmCol.HinCd).Text = row.Item("HIN_CD").ToString.Trim
                        .Cells(spdRow, enmCol.HinNm).Text = row.Item("HIN_NM1").ToString.Trim
                        ' CDec of a DBNull quantity throws, and the Catch reports it.
                        .Cells(spdRow, enmCol.Sur).Value = CDec(row.Item("SUR"))
                    End If
                    .Cells(spdRow, enmCol.TuisekiNo).Text = row.Item("TUISEKI_CD").ToString.Trim
                    .Cells(spdRow, enmCol.HenkYmd).Text = Com06.Com06_DayFmt(row.Item("HENK_YMD").ToString.Trim)


                    '-- 未返却セルの色変更処理を追加 20220406
                    If .Cells(spdRow, enmCol.HenkYmd).Text = "" Then '未返却
                        ' A row whose return-date cell is empty is treated as not yet returned,
                        ' and only that cell is tinted.
                        .Cells(spdRow, enmCol.HenkYmd).BackColor = Color.LavenderBlush
                    End If

                    ' Progress advances once per data row. A cancel stops the loop with the
                    ' message set, so the search ends with the grid partly filled and hidden.
                    Call MDL_LG83_Main.m_frmSyori.CountUp(1)
                    Call Application.DoEvents()         '処理を動かす

                    'キャンセルが押されたかを判別
                    If MDL_LG83_Main.m_frmSyori.CancelClicked Then
                        strMsg = "処理を中止しました。"
                        Exit Try
                    End If

                    spdRow += 1
                Next
                ' The border is drawn once, after all rows exist, so it spans the final row count.
                If SpdWriteKeisen() < 0 Then
                    Exit Try
                End If
            End With

            Call SubChangeMode(MyMode.Hyoji)
            i返り値 = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                '呼び出し元表示用ルーチン
                strMsg = ex.Message & vbCrLf & vbCrLf &
                         .GetMethod.ReflectedType.ToString & vbCrLf &
                         .GetMethod.Name
            End With

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return i返り値
    End Function

    Private Function SpdWriteKeisen() As Integer
        Dim strMsg As String = ""
        Dim i返り値 As Integer = -255

        Try
            ' Only the right side is set; the other three sides stay Nothing, so only the right
            ' edge of the range is drawn.
            Dim BorderTop As FarPoint.Win.ComplexBorderSide = Nothing
            Dim BorderLeft As FarPoint.Win.ComplexBorderSide = Nothing
            Dim BorderRight As FarPoint.Win.ComplexBorderSide = Nothing
            Dim BorderBottom As FarPoint.Win.ComplexBorderSide = Nothing

            With Me.spdBody_Sheet1
                BorderRight = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.DashDotDot, Color.Blue)
                ' The range starts at row 0 in the EndYmd column, spans .RowCount rows and is one
                ' column wide, giving a dash-dot-dot line down the right edge of the
                ' return-due-date column.
                Call .SetOutlineBorder(New FarPoint.Win.Spread.Model.CellRange(0, enmCol.EndYmd, .RowCount, 1), New FarPoint.Win.ComplexBorder(BorderLeft, BorderTop, BorderRight, BorderBottom))
            End With

            i返り値 = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                '呼び出し元表示用ルーチン
                strMsg = ex.Message & vbCrLf & vbCrLf &
                         .GetMethod.ReflectedType.ToString & vbCrLf &
                         .GetMethod.Name
            End With

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return i返り値
    End Function

    ''' <summary>
    ''' F5 to F9 are disabled in every mode; F10 and F11 are enabled only in Hyoji. m_mode is set
    ''' after the Select, and any error is shown in Finally.
    ''' </summary>
    Private Sub SubChangeMode(PI_Mode As MyMode)

        Dim strMsg As String = ""

        Try
            Select Case PI_Mode
                Case MyMode.InitErr
                    '何もさせない、001ロードからのみ
                    pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)


                Case MyMode.Init
                    '　初期化処理（ロード時、キャンセル時）
                    pnl1.Visible = True
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    '納品日から
                    Me.ActiveControl = Me.txtHaitYmdFr

                Case MyMode.Hyoji
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                    Me.spdBody.Visible = True
                    Me.ActiveControl = Me.spdBody

                Case Else
                    strMsg = "入力パラメータが不正です。" & vbCrLf & _
                             "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"
            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                '呼び出し元表示用ルーチン
                strMsg = ex.Message & vbCrLf & vbCrLf &
                         .GetMethod.ReflectedType.ToString & vbCrLf &
                         .GetMethod.Name
            End With

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    '================================================================================
    '  オーバーライド
    '================================================================================
    Protected Overrides Sub SubF5Syori()
    End Sub

    ''' <summary>
    ''' Like F5 above, F6 to F9 are disabled by SubChangeMode in every mode, so these overrides do
    ''' nothing.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()

    End Sub

    Protected Overrides Sub SubF7Syori()

    End Sub

    Protected Overrides Sub SubF8Syori()

    End Sub

    Protected Overrides Sub SubF9Syori()

    End Sub

    ''' <summary>
    ''' Prints the last result. It checks for data and the template, picks the printer, builds the
    ''' report through PrintCommon, then previews or prints it directly. Finally restores the
    ''' default printer and re-enables the form in every path.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()

        Dim strMsg As String = ""
        Dim strPrintNm As String = ""

        Try
            ' Counts the rows of the last result. PrintData reads row 0 of the last result without
            ' its own check, so this guard must stay before it.
            If m_ds.Tables.Count = 0 OrElse m_ds.Tables(0).Rows.Count = 0 Then
                strMsg = "出力するデータがありません"
                Exit Try
            End If

            ' The form stays disabled until Finally.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'テンプレートExcelの存在チェック
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                ' Checking the template here reports a missing file before a printer is chosen;
                ' PrintCommon checks it again.
                strMsg = "デザインファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            FK01_WriteOpeLog("印刷", "納品日: " & txtHaitYmdFr.Text & " ～ " & txtHaitYmdTo.Text & ", 得意先コード: " & txtTokskCd.Text)

            ' The printer is chosen before the report is built. The default printer is then
            ' switched to it, and Finally switches back to FK01.gstrDefaultPrinterNm even when an
            ' earlier step failed.
            If CheckZenkaiPritner(strPrintNm, strMsg) < 0 Then
                Exit Try
            End If

            'プリンタ印刷時、デフォルトのプリンタを変更する
            Call FK01.FK01_SetDefaultPrinter(strPrintNm)

            '印刷処理
            If PrintCommon(False, strMsg) < 0 Then
                Exit Try
            End If

            ' The preview form receives the sheet name, a file path in the temp folder, the chosen
            ' printer and the document that PrintData built under C_XLS_SHEET_NM.
            Dim frm整理区分 As New FRM_COM01_Preview(C_XLS_SHEET_NM, FK01.gstrMyTmpDirNm & "\" & "得意先貸出追跡表", strPrintNm, True)
            frm整理区分.SetDocument(Me.XlsxReport1.GetDocument(C_XLS_SHEET_NM))

            Try
                ' With preview checked, the user prints from the preview dialog; otherwise the
                ' document goes straight to the printer.
                If chkPreview.Checked = True Then
                    frm整理区分.ShowDialog(Me)
                Else
                    'printするだけ
                    frm整理区分.PrintDirect()
                End If
            Finally
                ' The preview form is disposed even if showing or printing throws.
                frm整理区分.Dispose()
            End Try
            frm整理区分 = Nothing

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                '呼び出し元表示用ルーチン
                strMsg = ex.Message & vbCrLf & vbCrLf &
                         .GetMethod.ReflectedType.ToString & vbCrLf &
                         .GetMethod.Name
            End With

        Finally
            ' Restores the default printer in every path.
            Call FK01.FK01_SetDefaultPrinter(FK01.gstrDefaultPrinterNm)

            Try
                ' The progress form may already be closed and set to Nothing by PrintCommon, so
                ' this Close sits in its own Try whose exceptions are discarded.
                Call FK01.FK01_FncToTopGamen(Me.Handle, "")  '画面をToTopへ
                MDL_LG83_Main.m_frmSyori.Close()
                MDL_LG83_Main.m_frmSyori = Nothing      'これを入れておかないとカバーが残る
            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Saves the last result as an Excel file. It asks for a path, builds the report through
    ''' PrintCommon, writes the file, runs the conversion macro on it and then opens it.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()

        Dim strMsg As String = ""

        Try
            If m_ds.Tables.Count = 0 OrElse m_ds.Tables(0).Rows.Count = 0 Then
                strMsg = "出力するデータがありません"
                Exit Try
            End If

            Dim strXlsSaveFPath As String = ""     'エクセルファイル保存パス
            ' If the save dialog returns a negative value, the handler exits, and any message it
            ' set is shown in Finally.
            If Com08.COM08_ShowOpenFileDialog("保存先のファイルを指定してください", "得意先貸出追跡表.xlsx", FK01.gstrMyTmpDirNm, strXlsSaveFPath, strMsg) < 0 Then
                Exit Try
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'テンプレートExcelの存在チェック
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                strMsg = "デザインファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            FK01_WriteOpeLog("エクセル", "納品日: " & txtHaitYmdFr.Text & " ～ " & txtHaitYmdTo.Text & ", 得意先コード: " & txtTokskCd.Text)

            If PrintCommon(True, strMsg) < 0 Then
                Exit Try
            End If

            ' The save path chosen above is the output file; no printer is given because nothing
            ' is printed.
            Dim frm整理区分 As New FRM_COM01_Preview(C_XLS_SHEET_NM, strXlsSaveFPath, "", True)

            frm整理区分.SetDocument(Me.XlsxReport1.GetDocument(C_XLS_SHEET_NM))

            frm整理区分.ExcelOutDirect()
            frm整理区分.Dispose()

            Call FK01.FK01_FncToTopGamen(Me.Handle, "")  '画面をToTopへ

            ' A new progress form is created for the macro step, because PrintCommon closed its
            ' own.
            MDL_LG83_Main.m_frmSyori = New FRM_COM09_001(Me, True, {"エクセル編集中"})

            MDL_LG83_Main.m_frmSyori.SetBarValue(1, 0, 0)
            ' The macro receives the page row count and start row as text. They come from the
            ' design fields PrintCommon set, so PrintCommon must run before this call; with the
            ' current values they are "44" and "9".
            If Com08.COM08_RunMacro2(FK01.gstrXlsDirNm, C_XLS_CONVERT_FILENM, C_XLS_CONVERT_MACRONM, strXlsSaveFPath, strMsg, {strXlsSaveFPath, CStr(m_Design_PageRow), CStr(m_Design_StartRow)}) <> 0 Then
                Exit Try
            End If

            MDL_LG83_Main.m_frmSyori.CountUp(0)
            ' The progress form is closed here, and the Close in Finally then acts on Nothing and
            ' is ignored.
            Call FK01.FK01_FncToTopGamen(Me.Handle, strMsg)  '処理中を消す
            MDL_LG83_Main.m_frmSyori.Close()
            MDL_LG83_Main.m_frmSyori = Nothing

            '保存したエクセルを開く
            System.Diagnostics.Process.Start(strXlsSaveFPath)

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                '呼び出し元表示用ルーチン
                strMsg = ex.Message & vbCrLf & vbCrLf &
                         .GetMethod.ReflectedType.ToString & vbCrLf &
                         .GetMethod.Name
            End With

        Finally
            ' Runs in every path; exceptions from closing a progress form that is already gone are
            ' discarded.
            Try
                Call FK01.FK01_FncToTopGamen(Me.Handle, "")  '画面をToTopへ
                MDL_LG83_Main.m_frmSyori.Close()
                MDL_LG83_Main.m_frmSyori = Nothing      'これを入れておかないとカバーが残る
            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Reads the printer last used by this form from the ini file and passes it to
    ''' Com02_CheckWanPrinter. PO_PrinterNm receives the result, and the function returns 0 once it
    ''' is set.
    ''' </summary>
    Private Function CheckZenkaiPritner(ByRef PO_PrinterNm As String, ByRef PO_ErrMsg As String) As Integer
        Dim i返り値 As Integer = -255

        Try
            PO_PrinterNm = ""   '初期化

            '共通のINIから前回使ったプリンタ名称を取得（プログラムIDのkeyそのまま）
            Dim strWkPrinterNm As String = ""
            Dim strUsePrintNm As String = ""
            Dim bln規定使用 As Boolean = False
            Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, MDL_LG83_Main.m_iniKeyPrinterNm, strWkPrinterNm)

            Dim strMsg As String = ""
            strMsg = Com02.Com02_CheckWanPrinter(strWkPrinterNm, strUsePrintNm, bln規定使用)

            If strMsg = "" Then
                '指定されたプリンターで印刷できる場合
                'ここのプリンタ名はネットワークOFF、バーチャルプリンタOFF
                strMsg = strUsePrintNm

                ' An empty printer name stops printing only when printing directly; with preview
                ' on, the empty name is passed on.
                If chkPreview.Checked = False And strMsg = "" Then
                    System.Windows.Forms.MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & _
                                                         "プリンタを設定してください", C_XLS_SHEET_NM, MessageBoxButtons.OK)
                    Exit Try
                End If
            End If

            PO_PrinterNm = strMsg

            '戻り値セット
            i返り値 = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                '呼び出し元表示用ルーチン
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                         .GetMethod.ReflectedType.ToString & vbCrLf &
                         .GetMethod.Name
            End With
        End Try

        Return i返り値
    End Function

    '================================================================================
    '  印刷処理
    '================================================================================
    ''' <summary>
    ''' セルレポート印刷を実行する部分　印刷系処理はこれを呼ぶ
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Shared by F10 and F11. It checks the template, opens the progress form, builds the
        ' condition text and the layout values, then runs PrintData; PI_ForExcel is passed on to
        ' MakeNewPage. It returns 0 on success and -255 otherwise, with PO_ErrMsg holding any
        ' message not already shown.
        Dim i返り値 As Integer = -255

        Try

            'PreviewやPrintは必要なし
            PO_ErrMsg = ""

            'テンプレートExcelの存在チェック
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            ' On success this progress form is closed below; on failure it is left open for the
            ' caller's Finally to close.
            MDL_LG83_Main.m_frmSyori = New FRM_COM09_001(Me, True, {"データ出力中"})

            '----- 印刷条件 -----
            m_prtJoken.Length = 0
            ' Uses the values saved at the last search, so the printed conditions always describe
            ' the rows being printed. The office name is the one taken from the combo at that
            ' search.
            m_prtJoken.Append("納品日:" & Com06.Com06_DayFmt(MDL_LG83_Main.m_Joken.HaitYmdFr) & "～" & Com06.Com06_DayFmt(MDL_LG83_Main.m_Joken.HaitYmdTo))
            m_prtJoken.Append("　事業所:" & m_JigyouNm)
            m_prtJoken.Append("　得意先ｺｰﾄﾞ:" & MDL_LG83_Main.m_Joken.TokskCd)
            m_prtJoken.Append("　商品ｺｰﾄﾞ:" & MDL_LG83_Main.m_Joken.HinCd)
            m_prtJoken.Append("　売上伝票No:" & MDL_LG83_Main.m_Joken.DenNo)
            If MDL_LG83_Main.m_Joken.OnlyMihen Then
                m_prtJoken.Append("　未返却のみ")
            End If
            '----- デザイン設定 -----
            m_Design_StartRow = 9
            ' These values must be set before PrintData, which computes sheet rows from
            ' m_Design_StartRow and page breaks from m_Design_MeiCnt, and before F11's macro call,
            ' which sends the page rows and the start row.
            m_Design_ShtNm = C_XLS_SHEET_NM
            m_Design_Cols = C_DSN_COLS
            m_Design_PageRow = C_DSN_PAGEROW
            m_Design_MeiCnt = C_DSN_MEI_CNT
            '--------------------
            '実行
            If PrintData(PI_ForExcel) < 0 Then
                Exit Try
            End If
            ' Reached only when PrintData succeeded; PO_ErrMsg is empty at this point.
            Call FK01.FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)  '画面をToTopへ
            MDL_LG83_Main.m_frmSyori.Close()
            MDL_LG83_Main.m_frmSyori = Nothing
            i返り値 = 0
        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                '呼び出し元表示用ルーチン
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                         .GetMethod.ReflectedType.ToString & vbCrLf &
                         .GetMethod.Name
            End With
        End Try

        Return i返り値
    End Function

    ''' <summary>
    ''' 主処理：発行データ検索と帳票操作
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer
        ' Fills the template from m_ds table 0 using the same rules as ShowData. It adds a
        ' customer line before each customer's rows and starts a new page when the line count
        ' reaches m_Design_MeiCnt. It reads row 0 without checking, so it needs at least one row.
        Dim strMsg As String = ""
        Dim i返り値 As Integer = -255

        ' Line index within the current page's repeated block. It starts at 0 and counts customer
        ' lines as well as data lines.
        Dim i指定行 As Integer
        Dim xls As AdvanceSoftware.VBReport8.CellReport = Me.XlsxReport1
        Dim iCountKensu As Integer = 0
        Dim iPageNo As Integer 'データがあるページ位置

        Try

            '全データ件数を求める
            For i As Integer = 0 To m_ds.Tables.Count - 1
                ' The progress maximum counts the rows of every table, while the loop below writes
                ' only table 0.
                iCountKensu += m_ds.Tables(i).Rows.Count
            Next

            MDL_LG83_Main.m_frmSyori.SetBarValue(iCountKensu, 0, 0)

            xls.FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm

            xls.Report.Start(C_XLS_SHEET_NM)
            ' The report is started on C_XLS_SHEET_NM in the template before the first page is
            ' created.
            xls.Report.File()               'サマリー情報

            iPageNo = 1

            ' The first page gets the table name for the Excel sheet-name marker; later pages pass
            ' an empty name.
            Me.MakeNewPage(iPageNo, m_ds.Tables(0).Rows(0), m_ds.Tables(0).TableName, PI_ForExcel)
            m_xlsOutRowCount = 0


            For i As Integer = 0 To m_ds.Tables(0).Rows.Count - 1
                Dim row As DataRow = m_ds.Tables(0).Rows(i)

                ' Checked once per data row. A new customer needs room for its customer line and
                ' its detail line, so it starts a new page when only one line is left.
                If i指定行 >= m_Design_MeiCnt OrElse (i指定行 >= m_Design_MeiCnt - 1 AndAlso i > 0 AndAlso Not m_ds.Tables(0).Rows(i - 1).Item("TOKSK_CD").ToString.Trim = row.Item("TOKSK_CD").ToString.Trim) Then
                    iPageNo += 1
                    Me.MakeNewPage(iPageNo, row, "", PI_ForExcel)
                    i指定行 = 0
                    m_xlsOutRowCount = 0
                End If

                ' Sheet row for shading a customer line. With start row 9, the first line on a
                ' page gives 8 and the second gives 9. It is taken before the counters advance, so
                ' it marks the customer line.
                Dim i印字位置 As Integer = m_Design_StartRow + m_xlsOutRowCount - 1

                If i = 0 OrElse Not m_ds.Tables(0).Rows(i - 1).Item("TOKSK_CD").ToString.Trim = row.Item("TOKSK_CD").ToString.Trim Then
                    ' Each field is found by its marker text in the template plus a row offset, so
                    ' i指定行 selects the line within the current page.
                    xls.Cell("**得意先コード", 0, i指定行).Value = row.Item("TOKSK_CD").ToString.Trim          '得意先コード
                    xls.Cell("**得意先略名", 0, i指定行).Value = row.Item("TOKSK_RM").ToString.Trim          '得意先略名
                    ' Customer lines are shaded from column 1 to C_DSN_COLS.
                    xls.Pos(1, i印字位置, C_DSN_COLS, i印字位置).Attr.BackColor = System.Drawing.Color.Gainsboro
                    If PrintKeisen() < 0 Then
                        Exit Try
                    End If
                    ' The customer line uses one line, so the data line for this row goes on the
                    ' next line.
                    i指定行 += 1
                    m_xlsOutRowCount += 1
                End If
                ' Slip and product fields follow the same change rules as the grid: slip fields
                ' when the slip number changes, product fields when the slip or line number
                ' changes.
                If i = 0 OrElse Not m_ds.Tables(0).Rows(i - 1).Item("DEN_NO").ToString.Trim = row.Item("DEN_NO").ToString.Trim Then
                    xls.Cell("**売上伝票No", 0, i指定行).Value = row.Item("DEN_NO").ToString.Trim
                    xls.Cell("**納品日", 0, i指定行).Value = Com06.Com06_DayFmt(row.Item("HAIT_YMD").ToString.Trim)
                    xls.Cell("**開始日", 0, i指定行).Value = Com06.Com06_DayFmt(row.Item("START_YMD").ToString.Trim)
                    xls.Cell("**返却予定日", 0, i指定行).Value = Com06.Com06_DayFmt(row.Item("END_YMD").ToString.Trim)
                End If
                If i = 0 OrElse Not m_ds.Tables(0).Rows(i - 1).Item("DEN_NO").ToString.Trim = row.Item("DEN_NO").ToString.Trim OrElse
                                 Not m_ds.Tables(0).Rows(i - 1).Item("LINE_NO").ToString.Trim = row.Item("LINE_NO").ToString.Trim Then
                    xls.Cell("**商品コード", 0, i指定行).Value = row.Item("HIN_CD").ToString.Trim
                    xls.Cell("**品名", 0, i指定行).Value = row.Item("HIN_NM1").ToString.Trim
                    xls.Cell("**数量", 0, i指定行).Value = CDec(row.Item("SUR"))
                End If

                xls.Cell("**追跡番号", 0, i指定行).Value = row.Item("TUISEKI_CD").ToString.Trim
                xls.Cell("**返却日", 0, i指定行).Value = Com06.Com06_DayFmt(row.Item("HENK_YMD").ToString.Trim)

                ' PrintKeisen reads m_xlsOutRowCount, so it is called before the counters advance
                ' and boxes the line just written.
                If PrintKeisen() < 0 Then
                    Exit Try
                End If


                i指定行 += 1
                m_xlsOutRowCount += 1

                ' A cancel leaves the report unfinished and returns -255. PrintCommon then fails
                ' with an empty message, because the cancel message is shown here.
                Call MDL_LG83_Main.m_frmSyori.CountUp(0)
                Call Application.DoEvents()         '処理を動かす

                'キャンセルが押されたかを判別
                If MDL_LG83_Main.m_frmSyori.CancelClicked Then
                    strMsg = "処理を中止しました。"
                    Exit Try
                End If

            Next

            ' The report is ended here on success; Finally ends the page and the report again, and
            ' discards any errors from that.
            xls.Report.End() '項目出力処理終端

            xls = Nothing

            i返り値 = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                '呼び出し元表示用ルーチン
                strMsg = ex.Message & vbCrLf & vbCrLf &
                         .GetMethod.ReflectedType.ToString & vbCrLf &
                         .GetMethod.Name
            End With

        Finally

            Try
                ' Ends the page and the report in every path; exceptions, for example when the
                ' report has already ended, are discarded.
                XlsxReport1.Page.End()
            Catch ex As Exception
            End Try

            Try
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return i返り値
    End Function

    ''' <summary>
    ''' Page 1 opens the template sheet under the name "1"; each later page calls Page.Next(True).
    ''' Each page then gets the company code and name, the condition text built by PrintCommon,
    ''' today's date and, for Excel output, the group name for the sheet-name marker. It returns
    ''' False in every path.
    ''' </summary>
    Private Function MakeNewPage(ByVal PI_PageNo As Integer, ByVal PI_dr As DataRow, ByVal PI_GroupRm As String, ByVal PI_ReplaceKaiSheetNm As Boolean) As Boolean
        MakeNewPage = False

        With XlsxReport1
            If PI_PageNo = 1 Then
                .Page.Start(m_Design_ShtNm, "1")
            Else
                .Page.Next(True)        '改シートする
            End If
            .Page.Repeat(1, m_Design_PageRow) '一枚目以外の一行目はスキップ
            .Cell("**会社コード", 0, 0).Value = FK01.gstrKaiCd
            .Cell("**会社略名", 0, 0).Value = FK01.gstrKaiRyk

            ' m_prtJoken is built by PrintCommon, so it has to be filled before the first page is
            ' made.
            .Cell("**条件", 0, 0).Value = m_prtJoken.ToString


            .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

            '****改シートするシート名を変換
            If PI_ReplaceKaiSheetNm Then
                .Cell("**エクセル出力時改シート名", 0, 0).Value = PI_GroupRm
            End If

        End With
    End Function

    ''' <summary>
    ''' Draws hairline borders around the current line from column 1 to column C_DSN_COLS. With
    ''' start row 9 and two lines already written, the row is 9 + 2 - 1 = 10. It returns 0 on
    ''' success and -255 with a shown message on error.
    ''' </summary>
    Private Function PrintKeisen() As Integer
        Dim strMsg As String = ""
        Dim i返り値 As Integer = -255

        Try

            With XlsxReport1
                Dim lineStyle As AdvanceSoftware.VBReport8.BorderStyle = AdvanceSoftware.VBReport8.BorderStyle.Hair
                Dim iLeft As Integer = 1
                Dim iTop As Integer = m_Design_StartRow + m_xlsOutRowCount - 1
                Dim iRight As Integer = iLeft + m_Design_Cols - 1
                Dim iBottom As Integer = iTop
                ' Setting the right edge across the whole range draws the separators between
                ' columns; the next four calls draw the top, bottom, left and right outline of the
                ' line.
                .Pos(iLeft, iTop, iRight, iBottom).Attr.LineRight(lineStyle, AdvanceSoftware.VBReport8.xlColor.Black)
                .Pos(iLeft, iTop, iRight, iTop).Attr.LineTop(lineStyle, AdvanceSoftware.VBReport8.xlColor.Black)
                .Pos(iLeft, iBottom, iRight, iBottom).Attr.LineBottom(lineStyle, AdvanceSoftware.VBReport8.xlColor.Black)
                .Pos(iLeft, iTop, iLeft, iBottom).Attr.LineLeft(lineStyle, AdvanceSoftware.VBReport8.xlColor.Black)
                .Pos(iRight, iTop, iRight, iBottom).Attr.LineRight(lineStyle, AdvanceSoftware.VBReport8.xlColor.Black)
            End With


            i返り値 = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                '呼び出し元表示用ルーチン
                strMsg = ex.Message & vbCrLf & vbCrLf &
                         .GetMethod.ReflectedType.ToString & vbCrLf &
                         .GetMethod.Name
            End With

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return i返り値
    End Function

    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport8.ReportErrorEventArgs) Handles XlsxReport1.Error
        ' Report component errors are handed to the common error handler together with the report.
        Call Com02.Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

    '================================================================================
    '  その他処理
    '================================================================================
    Private Function ReadIni() As Integer

        Dim strMsg As String = ""
        Dim i返り値 As Integer = -255

        Try
            i返り値 = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                '呼び出し元表示用ルーチン
                strMsg = ex.Message & vbCrLf & vbCrLf &
                         .GetMethod.ReflectedType.ToString & vbCrLf &
                         .GetMethod.Name
            End With

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return i返り値

    End Function

    Private Function WriteIni() As Integer

        Dim strMsg As String = ""
        Dim i返り値 As Integer = -255

        Try

            i返り値 = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                '呼び出し元表示用ルーチン
                strMsg = ex.Message & vbCrLf & vbCrLf &
                         .GetMethod.ReflectedType.ToString & vbCrLf &
                         .GetMethod.Name
            End With

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return i返り値

    End Function

    '================================================================================
    '  売上伝票参照
    '================================================================================

    Private Sub txtDenNo_DropDownOpen(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles txtDenNo.DropDownOpening
        ' The editor's own dropdown is cancelled and replaced by the F4 key path, so the side
        ' button opens the sales slip lookup.
        e.Cancel = True
        txtDenNo_KeyDown(sender, New KeyEventArgs(Keys.F4))
    End Sub
    Private Sub txtDenNo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtDenNo.KeyDown
        Dim strMsg As String = ""

        Try
            Dim JMst As Ctl_GcColorText = DirectCast(sender, Ctl_GcColorText)

            ' A read-only field ignores F4 and Space.
            If JMst.ReadOnly Then Exit Sub

            Dim lst As New List(Of FK03Uri.gtypFK03Uri)

            Select Case e.KeyCode
                Case Keys.F4, Keys.Space
                    e.Handled = True
                    ' Any open lookup is ended first. A return of 0 from ShowSansyo means a slip
                    ' was chosen, and the first entry's DEN_NO is used.
                    Call FK03Uri.EndSansyo()
                    If FK03Uri.ShowSansyo(Me, lst, FK03Uri.genmFK03InitialCond_KeijoFl.Any, False, False, FK03Uri.genmFK03UriInitialCond_LogData.OutOfUse) = 0 Then
                        JMst.Text = CStr(lst(0).DEN_NO)
                    End If
            End Select

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                '呼び出し元表示用ルーチン
                strMsg = ex.Message & vbCrLf & vbCrLf &
                         .GetMethod.ReflectedType.ToString & vbCrLf &
                         .GetMethod.Name
            End With

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub


    '---------------------------------------------------------------------------------
    Private Sub spdBody_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdBody.CellDoubleClick
        Dim strMsg As String = ""

        Dim strArg As String = ""       '引数組み立て用

        Dim i起動判定値 As Integer
        Dim iRet As Integer

        Try
            ' Sales entry is launched only for users who may edit or view it.
            If Not (FK01.FK01_Kengen_CanEdit(m_nKyokaKbn_UriInp) = True Or FK01.FK01_Kengen_CanSyokai(m_nKyokaKbn_UriInp) = True) Then
                Exit Sub
            End If

            '引数組み立て　データNO（キー）以外用のフォーマット
            Dim strDataNo As String = Trim(Me.spdBody.ActiveSheet.Cells(e.Row, enmCol.DataNo).Text)   'データNo列
            ' Heading rows have no data number, so a double-click on them does nothing.
            If strDataNo = "" Then Exit Sub

            ' The form is disabled while the program starts and is re-enabled in Finally. The
            ' argument string is separated by spaces: company code, user, terminal, terminal name,
            ' a fixed 0, the processing word, then the data number.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '引数は[会社コード] [入力者] [端末名] [処理名称] [参照リストに送る順indexのPos（固定部分）] [処理指定引数]
            strArg = FK01.gstrKaiCd & " " & FK01.gstrInpMan & " " & FK01.gstrTanmatu & " " & FK01.gstrTanmatuName & " 0 即時修正 " & strDataNo


            '起動判定
            Dim hwnd As IntPtr = IntPtr.Zero
            ' A negative result stops the launch. A result of 15 is handled below as the sales
            ' entry screen already being shown.
            i起動判定値 = FK01.FK01_FncCheckHyojiPG(C_URIINP_PGID, hwnd, strMsg)

            If i起動判定値 < 0 Then
                Exit Sub
            End If

            If i起動判定値 = 15 Then
                '実行中
                MessageBox.Show("売上入力画面は表示中です。先に売上入力画面を閉じてください", C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            Dim PgNm As String = ""
            Dim PgNm_Kidou As String = ""
            ' A positive result means another terminal is running the program named in PgNm_Kidou;
            ' a negative one stops with the message from the call.
            iRet = FK01.FK01_FncEntry_PGID(C_URIINP_PGID, PgNm, PgNm_Kidou, strMsg, False)

            If iRet <> 0 Then
                If iRet > 0 Then
                    strMsg = "他の端末で 『" & PgNm_Kidou & "』 が起動されているため、" & vbCrLf & _
                             "この端末で 『売上入力』 を起動することはできません。"
                End If
                Exit Sub
            End If

            '起動開始
            If Process.Start(m_exePath_UriInp, strArg) Is Nothing Then
                'プロセスの取得に失敗？
                strMsg = "プログラムの起動に失敗しました。" & vbCrLf & strMsg
                ' Process.Start returning Nothing is reported as a launch failure, together with
                ' any earlier message.
                Exit Sub
            End If

            '起動するまでループ
            Dim intLoop As Integer = 0
            ' The loop waits for the new program to record its handle, polling every 100 ms. A
            ' result of 15 retries until intLoop passes 50, so the wait gives up quietly after
            ' about 51 polls, or 5.1 seconds. Any other non-zero result clears strMsg and exits,
            ' because ReadPgHandle has already shown its message.
            Do
                Threading.Thread.Sleep(100)

                iRet = ReadPgHandle(C_URIINP_PGID, strMsg)
                Select Case iRet
                    Case 0
                        Exit Do
                    Case 15
                        intLoop += 1
                        If intLoop <= 50 Then
                            Continue Do
                        Else
                            Exit Do
                        End If
                    Case Else
                        strMsg = ""
                        Exit Sub
                End Select
            Loop


        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                '呼び出し元表示用ルーチン
                strMsg = ex.Message & vbCrLf & vbCrLf &
                         .GetMethod.ReflectedType.ToString & vbCrLf &
                         .GetMethod.Name
            End With
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Looks up a non-zero window handle in C14_ACTIVE_PG for the program ID, this terminal and the
    ''' company. It returns 0 when ExecuteAdapter succeeds with a result, 15 when it returns Inv,
    ''' and -255 on failure, showing any message itself.
    ''' </summary>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        Dim strSql As String = ""
        Dim Com01Err As Com01Def.Com01Err
        Dim ds As DataSet = Nothing

        ReadPgHandle = -255

        Try

            PO_ErrMsg = ""
            PI_PgId = Trim(PI_PgId)
            PO_ErrMsg = ""

            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            '起動されているPgId検索
            strSql = ""
            strSql = strSql & "SELECT HWND FROM C14_ACTIVE_PG "
            strSql = strSql & " WHERE"
            strSql = strSql & "   HWND <> 0 AND "
            ' Single quotes are doubled so each value stays inside its SQL string literal.
            strSql = strSql & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSql = strSql & "   TANID = '" & Replace(FK01.gstrTanmatu, "'", "''") & "' AND "
            strSql = strSql & "   KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            ds = New DataSet
            Com01Err = FK01.gcnnMain.ExecuteAdapter(strSql, ds, "")
            If Com01Err < 0 Then
                '実行に失敗
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Try
            End If

            If Com01Err = Com01Def.Com01Err.Inv Then
                ' The launch loop treats 15 as "not started yet" and polls again.
                ReadPgHandle = 15
                Exit Try
            End If

            '戻り値セット
            ReadPgHandle = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                '呼び出し元表示用ルーチン
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                         .GetMethod.ReflectedType.ToString & vbCrLf &
                         .GetMethod.Name
            End With

        Finally
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Function

    ''' <summary>
    ''' コンテナ内のテキスト部品で、サイドボタンが表示されるもののドロップダウンにドロップを許可する
    ''' </summary>
    ''' <param name="PI_Container">対象となるコントロールコンテナ群</param>
    ''' <remarks>パネルやグループボックス内ならMe.Panel1、のように対象範囲を指定する</remarks>
    Private Sub InitChildCtrlAllowDrop(ByVal ParamArray PI_Container() As Control)
        ' Walks the given containers and goes into nested Panel and GroupBox controls only.
        ' Controls inside other container types are not visited. Only Ctl_GcColorText fields whose
        ' first side button is shown get drops allowed on their dropdown.
        For intA As Integer = 0 To PI_Container.Length - 1
            For Each ctrl As Control In PI_Container(intA).Controls
                Select Case True
                    Case TypeOf ctrl Is Ctl_GcColorText
                        If CType(ctrl, Ctl_GcColorText).SideButtons.Count > 0 Then
                            If CType(ctrl, Ctl_GcColorText).SideButtons(0).Visible <> GrapeCity.Win.Editors.ButtonVisibility.NotShown Then
                                CType(ctrl, Ctl_GcColorText).DropDown.AllowDrop = True
                            End If
                        End If
                    Case TypeOf ctrl Is System.Windows.Forms.Panel,
                         TypeOf ctrl Is System.Windows.Forms.GroupBox
                        'コンテナの場合は再帰的にコールしてサブコンテナ内も設定
                        If ctrl.HasChildren Then
                            ' The nested container is passed as a one-element ParamArray, so its
                            ' children get the same treatment.
                            Call InitChildCtrlAllowDrop(ctrl)
                        End If
                End Select
            Next
        Next
    End Sub
End Class
