' Shows a per-product stock ledger for a warehouse, product range and period, and prints or
' exports it. A search copies the screen conditions into MDL_LZ12_Main.m_Joken, loads detail rows
' into m_ds and per-product balances into m_dsZan. Then, for each balance row that passes the
' exclusion flags, it adds a cloned grid sheet holding a carry-forward row, detail rows with a
' running balance, and a total row. Printing repeats that walk into the XlsxReport1 template,
' starting each product on a new page. Both walks use m_hinKei as their running accumulator.
' Double-clicking a detail row starts the entry program for that slip.
Option Explicit On
Option Strict On

Imports AdvanceSoftware.VBReport
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread

''' <summary>
''' The base class declares the SubF5Syori to SubF11Syori function-key hooks that are overridden
''' further down.
''' </summary>
Public Class FRM_LZ12_001
    Inherits FRM_COM01_001


#Region "定数"
    ''' <summary>
    ''' These style names are registered on spdMain by SetSpdDefine and then applied by name in
    ''' AddSpdRow, so a style must be registered before any row is added that refers to it.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrency"
    Private Const C_STYLENAME_TANKA As String = "styTanka"
    Private Const C_STYLENAME_SUR As String = "stySur"

    Private Const C_SPD_ROWS As Integer = 1

    '売上入力
    Private Const C_URIINP_PGID As String = "D11"
    ''' <summary>
    ''' Each PGID and EXENAME pair is used in two places. The ID goes to FK01_GetKengen in the
    ''' constructor and to the running-program checks in spdMain_CellDoubleClick. The file name is
    ''' joined to gstrExeDirNm to build the launch path.
    ''' </summary>
    Private Const C_URIINP_EXENAME As String = "FkHb_D11.exe"

    '仕入入力
    Private Const C_SIRINP_PGID As String = "D31"
    Private Const C_SIRINP_EXENAME As String = "FkHb_D31.exe"

    '入出庫入力
    Private Const C_NSKINP_PGID As String = "D41"
    Private Const C_NSKINP_EXENAME As String = "FkHb_D41.exe"

    '修理入力
    Private Const C_SYUINP_PGID As String = "D61"
    Private Const C_SYUINP_EXENAME As String = "FkHb_D61.exe"

    '返却入力
    Private Const C_HENINP_PGID As String = "D13"
    Private Const C_HENINP_EXENAME As String = "FkHb_D13.exe"

    '仕入返却入力
    Private Const C_SHEINP_PGID As String = "D33"
    Private Const C_SHEINP_EXENAME As String = "FkHb_D33.exe"

    ''' <summary>
    ''' These are design sheet names inside the report template. PrintCommon picks one of them from
    ''' m_Joken.ZaikoHyoji and stores it in m_Design_ShtNm.
    ''' </summary>
    Private Const C_XLS_SHEET_NM_EIGYO As String = "商品台帳_営業在庫"
    Private Const C_XLS_SHEET_NM_TYOBO As String = "商品台帳_帳簿在庫"

    Private Const C_DSN_START_ROW As Integer = 9
    Private Const C_DSN_ROWS As Integer = 1
    ''' <summary>
    ''' These are template column counts, one per stock view. PrintCommon copies one into
    ''' m_Design_Cols, which sets the width of the border and bold ranges for every printed row.
    ''' </summary>
    Private Const C_DSN_COLS_EIGYO As Integer = 16
    Private Const C_DSN_COLS_TYOBO As Integer = 15
    ''' <summary>
    ''' This is the page row limit tested by KaiPage. With a start row of 9 and one row per record,
    ''' a page holds offsets 0 to 48 (49 rows); the 50th record starts a new page.
    ''' </summary>
    Private Const C_DSN_PAGEROW As Integer = 58

    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

#End Region

#Region "部品共通変数"

    ''' <summary>
    ''' Holds the last mode that was passed to SubChangeMode.
    ''' </summary>
    Private m_mode As MyMode

#End Region

#Region "構造体"

    ''' <summary>
    ''' Accumulator for the product currently being listed. Its identity and opening balance come
    ''' from the product's m_dsZan row. Its quantity totals grow as detail rows are added, and the
    ''' detail and total writers read them to compute balances.
    ''' </summary>
    Public Structure KeiStruct
        Public DataType As String
        Public DataNo As Integer
        Public SoukoCd As String
        Public SoukoRm As String
        Public HinCd As String
        Public HinNm As String
        Public HinKm As String
        Public Kikaku As String
        Public HinRm As String
        ''' <summary>
        ''' These are the totals of the detail quantities added so far for the current product. A
        ''' null quantity adds nothing.
        ''' </summary>
        Public SirSur As Decimal
        Public UriSur As Decimal
        Public HenkSur As Decimal
        Public NyuSur As Decimal
        Public SyuSur As Decimal
        Public ZanSur As Decimal
        ''' <summary>
        ''' Holds the opening balance from START_ZAN_SUR. Every balance that is written equals
        ''' StartZan plus the signed quantity totals.
        ''' </summary>
        Public StartZan As Decimal
        Public CurrentZan As Decimal

        ''' <summary>
        ''' ShowData and PrintData call this at the start of each product, so totals from the
        ''' previous product never carry over into the next one.
        ''' </summary>
        Public Sub Initialize()
            Me.DataType = ""
            Me.DataNo = 0
            Me.SoukoCd = ""
            Me.SoukoRm = ""
            Me.HinCd = ""
            Me.HinNm = ""
            Me.Kikaku = ""
            Me.HinRm = ""
            Me.SirSur = 0
            Me.UriSur = 0
            Me.HenkSur = 0
            Me.NyuSur = 0
            Me.SyuSur = 0
            Me.ZanSur = 0
            Me.StartZan = 0
            Me.CurrentZan = 0
        End Sub
    End Structure

#End Region

#Region "列挙体"
    ''' <summary>
    ''' Screen states handled by SubChangeMode: an error after load, initial input, and results
    ''' shown.
    ''' </summary>
    Private Enum MyMode
        InitErr = 0
        Init
        Hyoji
    End Enum

    ''' <summary>
    ''' Column order of spdMain, which must stay in step with the designer's 19 columns.
    ''' </summary>
    Private Enum enmCol As Integer
        Ymd = 0
        SakiRm
        DenNo
        LineNo
        DenkuRm
        Syubetu
        Tanka
        UriSur
        HenkSur
        SirSur
        NyuSur
        SyuSur
        ZanSur
        JyuNo
        Kikan
        Bikou
        ''' <summary>
        ''' These are the key columns. SetSpdDefine hides them on the base sheet, and every sheet
        ''' copied from it inherits the hidden state. Carry-forward and total rows set them to empty
        ''' and 0, so the double-click handler ignores those rows.
        ''' </summary>
        DataType
        DataNo
        MeiSeq
        ListEnd
    End Enum
#End Region

#Region "部品メンバー変数"

    ''' <summary>
    ''' Holds the detail rows from MDL_LZ12_001.GetData, plus the YMD_FIRST_LINE, YMD_LAST_LINE and
    ''' DEN_FIRST_LINE marker columns that GetDaityoData adds. It is disposed and replaced on every
    ''' search.
    ''' </summary>
    Private m_ds As DataSet
    ''' <summary>
    ''' Holds one row per warehouse and product from MDL_LZ12_001.GetZandaka, including
    ''' START_ZAN_SUR and END_ZAN_SUR. This table decides which products are listed and in what
    ''' order.
    ''' </summary>
    Private m_dsZan As DataSet
    ''' <summary>
    ''' ShowData and PrintData both write this, and so do the row writers they call. Only one walk
    ''' may run at a time, because each walk overwrites the other's totals.
    ''' </summary>
    Private m_hinKei As KeiStruct

    ''' <summary>
    ''' Permission values that FK01_GetKengen returns for each entry program.
    ''' spdMain_CellDoubleClick checks them for edit or view rights before it launches anything.
    ''' </summary>
    Private m_nKyokaKbn_UriInp As Integer
    Private m_nKyokaKbn_SirInp As Integer
    Private m_nKyokaKbn_NskInp As Integer
    Private m_nKyokaKbn_SyuInp As Integer
    Private m_nKyokaKbn_HenInp As Integer
    Private m_nKyokaKbn_SheInp As Integer

    ''' <summary>
    ''' Full paths of the six entry programs, built by Com05_PathBuild in the constructor from
    ''' gstrExeDirNm.
    ''' </summary>
    Private m_exePath_UriInp As String
    Private m_exePath_SirInp As String
    Private m_exePath_NskInp As String
    Private m_exePath_SyuInp As String
    Private m_exePath_HenInp As String
    Private m_exePath_SheInp As String

    ''' <summary>
    ''' Number of grid rows per record, set to 1 in ShowData. AddSpdRow grows the sheet by this
    ''' amount, and ShowData freezes this many trailing rows on every sheet.
    ''' </summary>
    Private m_spdRows As Integer
    ''' <summary>
    ''' Condition text written to the printed header cell "**条件" and passed to Excel output. It is
    ''' emptied and rebuilt before each print or export.
    ''' </summary>
    Private m_prtJoken As New System.Text.StringBuilder

    'VBReportエクセル出力用
    Private m_xlsOutRowCount As Integer
    ''' <summary>
    ''' Template file name built in the constructor from the program ID and name. PrintCommon checks
    ''' that this file exists under gstrXlsDirNm before printing.
    ''' </summary>
    Public m_ExcelTemplateNm As String
    ''' <summary>
    ''' Template layout values that PrintCommon sets before calling PrintData: the first data row,
    ''' rows per record, the page row limit, the column count and the design sheet name. KaiPage,
    ''' PrintKeisen and PrintRowKei all compute their positions from these values.
    ''' </summary>
    Private m_Design_StartRow As Integer
    Private m_Design_Rows As Integer
    Private m_Design_Cols As Integer
    Private m_Design_PageRow As Integer
    Private m_Design_ShtNm As String

#End Region

#Region "イベント"

    ''' <summary>
    ''' Restores the window geometry and preview choice from the per-program ini file, loads the
    ''' saved conditions and prepares the grid. It then reads permissions and builds paths for the
    ''' six entry programs. If any permission read fails, the constructor exits early and the later
    ''' defaults are never set. An exception, or any error text left in strErr, shows a message and
    ''' sets DialogResult to Abort.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strErr As String = ""
        Dim strBuf As String = ""

        Try
            'タイトル設定
            Me.Text = Me.lblFrmTitle.Text

            'FK01標準共通パネルをいったん隠す
            Me.pnl1.Visible = False
            'フォームが大きくなるとき、背後が見えるのでとりあえずこれで誤魔化す
            Me.pnl1.Dock = DockStyle.Fill

            'ウィンドウの高さデフォルト設定処理 +++++++++++++++
            If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strBuf) = 0) And (strBuf <> "") Then
                ' Compared as the enum's numeric text, the same form FormClosing writes. Minimized
                ' keeps the designer size. Any other non-maximized value restores the saved size
                ' and position.
                If strBuf = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strBuf = CStr(FormWindowState.Minimized) Then
                Else
                    ' Each saved value is applied only when the read succeeds and returns
                    ' non-empty text. CInt throws on non-numeric text, and the Catch block reports
                    ' it.
                    If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strBuf) = 0) And (strBuf <> "") Then
                        Me.Width = CInt(strBuf)
                    End If

                    If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strBuf) = 0) And (strBuf <> "") Then
                        Me.Height = CInt(strBuf)
                    End If

                    If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strBuf) = 0) And (strBuf <> "") Then
                        Me.Top = CInt(strBuf)
                    End If

                    If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strBuf) = 0) And (strBuf <> "") Then
                        Me.Left = CInt(strBuf)
                    End If
                End If
            End If

            'プレビューdefault
            If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", strBuf) = 0) And (strBuf = "0") Then
                ' Preview stays on unless the ini explicitly holds "0", so a missing key means
                ' preview.
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            ' PrintCommon looks for this file under gstrXlsDirNm and refuses to print when it is
            ' absent.
            m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"

            ' The conditions are reset before ReadIni fills in the saved flags. The stock-view
            ' radio buttons further down read ZaikoHyoji, so ReadIni must run before them.
            MDL_LZ12_Main.m_Joken.Initialize()
            '前回起動時条件区分を変数に代入
            ReadIni()

            ' Z-order matters for docking. These panels are moved to the back so they dock first,
            ' and the Fill-docked grid then sizes itself to the space they leave.
            Me.pnl1.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()

            ' The grid stays hidden until a search succeeds and SubChangeMode(Hyoji) shows it.
            Me.spdMain.Visible = False
            Me.spdMain.Dock = DockStyle.Fill

            ' SetSpdDefine shows its own error message, so the constructor just stops here. Each
            ' FK01_GetKengen call below that returns non-zero also exits the constructor. Whatever
            ' text that call placed in strErr is then shown by the Finally block, which also sets
            ' DialogResult to Abort.
            If Me.SetSpdDefine <> 0 Then Exit Sub

            ' 連携外部プログラム呼出時　セキュリティチェック
            If FK01_GetKengen(C_URIINP_PGID, gstrInpMan, m_nKyokaKbn_UriInp, strErr) <> 0 Then
                Exit Sub
            Else
                Call Com05_PathBuild(gstrExeDirNm, C_URIINP_EXENAME, m_exePath_UriInp)
            End If
            If FK01_GetKengen(C_SIRINP_PGID, gstrInpMan, m_nKyokaKbn_SirInp, strErr) <> 0 Then
                Exit Sub
            Else
                Call Com05_PathBuild(gstrExeDirNm, C_SIRINP_EXENAME, m_exePath_SirInp)
            End If
            If FK01_GetKengen(C_NSKINP_PGID, gstrInpMan, m_nKyokaKbn_NskInp, strErr) <> 0 Then
                Exit Sub
            Else
                Call Com05_PathBuild(gstrExeDirNm, C_NSKINP_EXENAME, m_exePath_NskInp)
            End If
            If FK01_GetKengen(C_SYUINP_PGID, gstrInpMan, m_nKyokaKbn_SyuInp, strErr) <> 0 Then
                Exit Sub
            Else
                Call Com05_PathBuild(gstrExeDirNm, C_SYUINP_EXENAME, m_exePath_SyuInp)
            End If
            If FK01_GetKengen(C_HENINP_PGID, gstrInpMan, m_nKyokaKbn_HenInp, strErr) <> 0 Then
                Exit Sub
            Else
                Call Com05_PathBuild(gstrExeDirNm, C_HENINP_EXENAME, m_exePath_HenInp)
            End If
            If FK01_GetKengen(C_SHEINP_PGID, gstrInpMan, m_nKyokaKbn_SheInp, strErr) <> 0 Then
                Exit Sub
            Else
                Call Com05_PathBuild(gstrExeDirNm, C_SHEINP_EXENAME, m_exePath_SheInp)
            End If

            Me.cboHinNarabi.SelectedIndex = 0 '商品コード順

            ' The default period starts on the first of the current month. It is formatted with
            ' the invariant calendar, so the digits do not depend on the user's culture settings.
            ' The end date is formed by passing the same month with day "99" to Com06_99toDD.
            Me.txtKikanFr.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
            Me.txtKikanTo.Text = Com06_99toDD(Me.txtKikanFr.Text.Substring(0, 6) & "99")

            ' The radio buttons reflect the ZaikoHyoji value loaded by ReadIni. GetDaityoData
            ' writes the checked button back into m_Joken on every search.
            If MDL_LZ12_Main.m_Joken.ZaikoHyoji = ZaikoHyouji.CyoboZaiko Then
                Me.radCyoboZaiko.Checked = True
            Else
                Me.radEigyoZaiko.Checked = True
            End If

            ' Each code box is cleared and CdCheck is run on the empty value. Load makes the same
            ' call when a caller presets the codes.
            Me.txtSoukoCd.Text = "" : Me.txtSoukoCd.CdCheck()
            Me.txtHinCdFr.Text = "" : Me.txtHinCdFr.CdCheck()
            Me.txtHinCdTo.Text = "" : Me.txtHinCdTo.CdCheck()

        Catch ex As Exception
            ' Every Catch block in this form builds its message the same way: the exception text
            ' followed by the declaring type and name of the current method. The Finally block
            ' then shows it.
            With New System.Diagnostics.StackTrace().GetFrame(0)
                strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                    & .GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                    & .GetMethod.Name
            End With
            Exit Sub
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "商品台帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    'フォームロード
    Private Sub FRM_LZ12_001_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Registers this program as active and binds the shortcut keys. When the program is
        ' started with exactly 8 or 9 extra parameters, it presets the conditions and runs a
        ' search at once; with any other count it only enters Init mode.
        Dim strErr As String = ""

        Try
            '更新アクティブPG情報レコード作成
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strErr) < 0 Then
                ' A negative result skips all remaining setup, including SubChangeMode. If the
                ' call also filled strErr, the Finally block switches the screen to InitErr.
                Exit Sub
            End If

            'ショートカットキー一括設定処理
            SetShortcuts(Me, GcShortcut1, Nothing, True)

            ' gstrAddParam　必要項目が設定されている場合、直接集計処理にいく
            ' gstrAddParam()項目説明
            '"2" ：　倉庫コード
            '"3" ：　商品コード
            '"4" ：　期間From
            '"5" ：　期間To
            '"6" ：　商品並び順
            '"7" ：　倉庫事業所コード
            '"8" ：　呼び出し元(帳簿在庫)
            If gstrAddParam.Length = 8 Then  '在庫表示(帳簿在庫)が項目にない場合
                ' Sort order accepts only "0" or "1". Any other text falls back to index 0 instead
                ' of reaching CInt and throwing.
                If gstrAddParam(6) = CStr(0) Or gstrAddParam(6) = CStr(1) Then
                    Me.cboHinNarabi.SelectedIndex = CInt(gstrAddParam(6))
                Else
                    Me.cboHinNarabi.SelectedIndex = 0   '商品コード順
                End If

                Me.txtSoukoCd.Text = gstrAddParam(2)
                Me.txtSoukoCd.CdCheck()
                ' Both ends of the product range receive the same code, so the search covers
                ' exactly one product.
                Me.txtHinCdFr.Text = gstrAddParam(3)
                Me.txtHinCdFr.CdCheck()
                Me.txtHinCdTo.Text = gstrAddParam(3)
                Me.txtHinCdTo.CdCheck()

                Me.txtKikanFr.Text = gstrAddParam(4)
                Me.txtKikanTo.Text = gstrAddParam(5)

                ' The literal "Blank" maps to an empty office code. SokJigyouCd is set only in
                ' these two branches.
                If gstrAddParam(7) = "Blank" Then
                    MDL_LZ12_Main.m_Joken.SokJigyouCd = ""
                Else
                    MDL_LZ12_Main.m_Joken.SokJigyouCd = gstrAddParam(7)
                End If

                ' Init mode is set before the search. If the search fails, the screen stays in
                ' input mode; if it succeeds, btnSearch_Click switches to Hyoji.
                Call SubChangeMode(MyMode.Init)
                Call Me.btnSearch_Click(Nothing, Nothing)

            ElseIf gstrAddParam.Length = 9 Then '在庫表示(帳簿在庫)がある場合
                If gstrAddParam(6) = CStr(0) Or gstrAddParam(6) = CStr(1) Then
                    Me.cboHinNarabi.SelectedIndex = CInt(gstrAddParam(6))
                Else
                    Me.cboHinNarabi.SelectedIndex = 0   '商品コード順
                End If

                Me.txtSoukoCd.Text = gstrAddParam(2)
                Me.txtSoukoCd.CdCheck()
                Me.txtHinCdFr.Text = gstrAddParam(3)
                Me.txtHinCdFr.CdCheck()
                Me.txtHinCdTo.Text = gstrAddParam(3)
                Me.txtHinCdTo.CdCheck()

                Me.txtKikanFr.Text = gstrAddParam(4)
                Me.txtKikanTo.Text = gstrAddParam(5)

                If gstrAddParam(7) = "Blank" Then
                    MDL_LZ12_Main.m_Joken.SokJigyouCd = ""
                Else
                    MDL_LZ12_Main.m_Joken.SokJigyouCd = gstrAddParam(7)
                End If

                ' Only the caller value "LZ11" checks radCyoboZaiko; any other value checks
                ' radEigyoZaiko. Either way, this overrides the view loaded by ReadIni.
                If gstrAddParam(8) = "LZ11" Then  '帳簿在庫なら
                    Me.radCyoboZaiko.Checked = True
                Else
                    Me.radEigyoZaiko.Checked = True
                End If

                Call SubChangeMode(MyMode.Init)
                Call Me.btnSearch_Click(Nothing, Nothing)
            Else
                Call SubChangeMode(MyMode.Init)
            End If

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                    & .GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                    & .GetMethod.Name
            End With
            Exit Sub
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "商品台帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' InitErr hides the input panel and marks every function key from F5 to F11 as out
                ' of use.
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

    'フォームが閉じられた時
    Private Sub FRM_LZ12_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'ログ出力
        FK01_WriteOpeLog("終了", "")

        'フォームサイズ、位置 記憶処理+++++++++++++++++++++++++
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))

        ' Size and position are saved in every window state. The constructor applies them only
        ' when the saved state is neither maximized nor minimized. As a result, a maximized window
        ' reopens maximized and a minimized one reopens at designer size.
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

        If chkPreview.Checked = True Then
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        ' Persists the condition flags currently held in m_Joken, which ReadIni reloads at the
        ' next start.
        Call Me.WriteIni()
    End Sub

#End Region

#Region "部品メソッド"

    ''' <summary>
    ''' Builds one grid sheet per listed product from m_dsZan and m_ds, which GetDaityoData must
    ''' fill first. Each sheet is a copy of hidden base sheet 0, so styles and hidden key columns
    ''' carry over. Returns 0 on success. On an error or a cancel it returns -255 after showing a
    ''' message, leaving the sheets built so far in place.
    ''' </summary>
    Private Function ShowData() As Integer
        Dim strErr As String = ""
        Dim nRtn As Integer = -255
        Dim tblSrc As DataTable
        Dim tblJyoken As DataTable
        Dim rowFind As DataRow
        Dim rowAdd As DataRow

        Dim sv As SheetView
        Dim i As Integer
        Dim j As Integer

        Try
            ' One grid row per record. AddSpdRow and the frozen-row setup at the end both read
            ' this value.
            m_spdRows = 1
            tblSrc = m_ds.Tables(0)
            tblJyoken = m_dsZan.Tables(0)
            sv = Me.spdMain.ActiveSheet

            m_hinKei.HinCd = "12345678901234567890"

            ' The processing dialog's bar is sized to the number of balance rows and advanced once
            ' per balance row, whether or not that row is listed.
            MDL_LZ12_Main.m_frmSyori.SetBarValue(tblJyoken.Rows.Count(), 0, 0)
            ' The outer loop follows m_dsZan order, so sheet order matches the balance query's
            ' order, not the detail order.
            For i = 0 To tblJyoken.Rows.Count - 1
                '抽出条件に入るべきデータがデータセットにあったらそのデータをセット
                rowFind = Nothing
                ' A linear search finds the first detail row with the same trimmed warehouse and
                ' product codes. The cost grows with balance rows times detail rows.
                For j = 0 To tblSrc.Rows.Count - 1
                    If Trim(CStr(tblJyoken.Rows(i)("SOUKO_CD"))) = Trim(CStr(tblSrc.Rows(j)("SOUKO_CD"))) And _
                                Trim(CStr(tblJyoken.Rows(i)("HIN_CD"))) = Trim(CStr(tblSrc.Rows(j)("HIN_CD"))) Then
                        rowFind = tblSrc.Rows(j)
                        Exit For
                    End If
                Next
                '条件に合ったものを登録
                If MDL_LZ12_Main.m_Joken.Jogai_StartZan0 = True And CDec(tblJyoken.Rows(i)("START_ZAN_SUR")) = 0 Then
                    'do nothing
                Else
                    ' This is the exclusion chain, together with the opening-balance test just
                    ' above. Jogai_StartZan0 skips a zero opening balance, Jogai_Hassei0 skips a
                    ' product with no detail rows, Jogai_EndZan0 skips a zero closing balance, and
                    ' Jogai_All0 skips a product with no details and zero at both ends. Example:
                    ' with only Jogai_Hassei0 set, a product with opening 5, no movement and
                    ' closing 5 is skipped.
                    If MDL_LZ12_Main.m_Joken.Jogai_Hassei0 = False OrElse Not (rowFind Is Nothing) Then
                        If MDL_LZ12_Main.m_Joken.Jogai_EndZan0 = True And CDec(tblJyoken.Rows(i)("END_ZAN_SUR")) = 0 Then
                            'do nothing
                        Else
                            ' Jogai_All0 only matters when the earlier flags have let the product
                            ' through. The AndAlso group is evaluated as a whole before the
                            ' trailing And on END_ZAN_SUR.
                            If (MDL_LZ12_Main.m_Joken.Jogai_All0 = True AndAlso rowFind Is Nothing AndAlso CDec(tblJyoken.Rows(i)("START_ZAN_SUR")) = 0) And CDec(tblJyoken.Rows(i)("END_ZAN_SUR")) = 0 Then
                                'do nothing
                            Else
                                ' Resets the accumulator, then loads identity and opening balance.
                                ' CurrentZan starts equal to StartZan.
                                m_hinKei.Initialize()
                                m_hinKei.SoukoCd = Trim(CStr(tblJyoken.Rows(i)("SOUKO_CD")))
                                m_hinKei.SoukoRm = Trim(CStr(tblJyoken.Rows(i)("SOUKO_RM")))
                                m_hinKei.HinCd = Trim(CStr(tblJyoken.Rows(i)("HIN_CD")))
                                m_hinKei.HinNm = Trim(CStr(tblJyoken.Rows(i)("HIN_NM")))
                                m_hinKei.HinKm = Trim(CStr(tblJyoken.Rows(i)("HIN_KM")))
                                m_hinKei.Kikaku = Trim(CStr(tblJyoken.Rows(i)("KIKAKU")))
                                m_hinKei.HinRm = Trim(CStr(tblJyoken.Rows(i)("HIN_RM")))
                                m_hinKei.StartZan = CDec(tblJyoken.Rows(i)("START_ZAN_SUR"))
                                m_hinKei.CurrentZan = m_hinKei.StartZan
                                'シートのコピー追加
                                Dim sv_new As SheetView = Nothing
                                '基本シートをオブジェクト化し、そのオブジェクトをコピー
                                sv_new = DirectCast(FarPoint.Win.Serializer.LoadObjectXml( _
                                             GetType(FarPoint.Win.Spread.SheetView), _
                                             FarPoint.Win.Serializer.GetObjectXml(Me.spdMain.Sheets(0), "CopySheet"), _
                                             "CopySheet"), SheetView)

                                If sv_new Is Nothing Then
                                    strErr = "シートのコピーに失敗しました"
                                    Exit Try
                                End If
                                ' The tab name joins the warehouse short name and product short
                                ' name with an underscore, and passes the result through
                                ' CheckSameSheetNm before use.
                                sv_new.SheetName = CheckSameSheetNm(Me.spdMain, m_hinKei.SoukoRm & "_" & m_hinKei.HinRm, False, 0)
                                sv_new.Visible = True
                                Me.spdMain.Sheets.Add(sv_new)

                                ' The new sheet is made active because AddSpdRow and every row
                                ' writer always write to ActiveSheet.
                                Me.spdMain.ActiveSheet = Me.spdMain.Sheets(Me.spdMain.Sheets.Count - 1)
                                ' Ensures the copy starts with no rows, whatever the base sheet
                                ' held.
                                Me.spdMain.ActiveSheet.RowCount = 0

                                '在庫表示により非表示にする列を切り替える
                                If MDL_LZ12_Main.m_Joken.ZaikoHyoji = ZaikoHyouji.EigyoZaiko Then
                                    ' When ZaikoHyoji is EigyoZaiko, the Tanka column is hidden;
                                    ' otherwise HenkSur and Kikan are hidden. This applies only to
                                    ' the copied sheet; the base sheet keeps these columns
                                    ' visible.
                                    Me.spdMain.ActiveSheet.Columns(enmCol.Tanka).Visible = False
                                Else
                                    Me.spdMain.ActiveSheet.Columns(enmCol.HenkSur).Visible = False
                                    Me.spdMain.ActiveSheet.Columns(enmCol.Kikan).Visible = False
                                End If

                                ' Each product gets its rows in a fixed order: carry-forward,
                                ' details, then total. The detail and total balances depend on
                                ' m_hinKei being reset and filled in exactly this order.
                                If AddRowKurikosi(strErr) < 0 Then Exit Try
                                If Not (rowFind Is Nothing) Then
                                    '同じ倉庫・商品の明細が続く間、追加する
                                    j = tblSrc.Rows.IndexOf(rowFind)
                                    ' Walks forward from the first match while the warehouse and
                                    ' product stay the same. This relies on m_ds keeping each
                                    ' product's rows adjacent. Matching rows that appear after a
                                    ' different product are not listed.
                                    Do While tblSrc.Rows.Count > j AndAlso _
                                        (m_hinKei.SoukoCd = Trim(CStr(tblSrc.Rows(j)("SOUKO_CD"))) And _
                                        m_hinKei.HinCd = Trim(CStr(tblSrc.Rows(j)("HIN_CD"))))
                                        rowAdd = tblSrc.Rows(j)
                                        ' The row is written before its quantities are added to
                                        ' m_hinKei. AddRowMeisai's running balance adds the row's
                                        ' own quantities on top of the totals so far, so adding
                                        ' them first would count the row twice.
                                        If AddRowMeisai(rowAdd, strErr) < 0 Then Exit Try
                                        If Not IsDBNull(tblSrc.Rows(j)("SIR_SUR")) Then m_hinKei.SirSur += CDec(tblSrc.Rows(j)("SIR_SUR"))
                                        If Not IsDBNull(tblSrc.Rows(j)("URI_SUR")) Then m_hinKei.UriSur += CDec(tblSrc.Rows(j)("URI_SUR"))
                                        If Not IsDBNull(tblSrc.Rows(j)("HENK_SUR")) Then m_hinKei.HenkSur += CDec(tblSrc.Rows(j)("HENK_SUR"))
                                        If Not IsDBNull(tblSrc.Rows(j)("NYU_SUR")) Then m_hinKei.NyuSur += CDec(tblSrc.Rows(j)("NYU_SUR"))
                                        If Not IsDBNull(tblSrc.Rows(j)("SYU_SUR")) Then m_hinKei.SyuSur += CDec(tblSrc.Rows(j)("SYU_SUR"))
                                        j += 1
                                    Loop
                                End If
                                ' The total row closes the product sheet. With one row per record
                                ' it is the last row, and the frozen trailing rows set after the
                                ' loop keep it in view.
                                If AddRowHinKei(strErr) < 0 Then Exit Try
                            End If
                        End If
                    End If
                End If
                MDL_LZ12_Main.m_frmSyori.CountUp(1)
                System.Windows.Forms.Application.DoEvents()
                ' DoEvents lets the dialog's cancel button be processed. A cancel ends the loop
                ' with a message and returns -255.
                If MDL_LZ12_Main.m_frmSyori.CancelClicked Then
                    strErr = "処理を中止しました。"
                    Exit Try
                End If
            Next

            Dim cnt As Integer
            For cnt = 0 To Me.spdMain.Sheets.Count - 1
                ' Freezing m_spdRows trailing rows pins each sheet's total row at the bottom while
                ' the user scrolls.
                Me.spdMain.Sheets(cnt).FrozenTrailingRowCount = m_spdRows
            Next
            '基本シートは隠す
            Me.spdMain.Sheets(0).Visible = False
            ' Shows the first product sheet. btnSearch_Click falls back to sheet 0 when no product
            ' sheet has rows.
            Me.spdMain.ActiveSheetIndex = 1

            nRtn = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                    & .GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                    & .GetMethod.Name
            End With
            Exit Try
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "商品台帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRtn
    End Function

    ''' <summary>
    ''' Sets up the hidden base sheet 0 that ShowData copies for each product. It places the tab
    ''' strip at the bottom, applies the focus indicator and input map, uses R1C1 references, hides
    ''' the row header and registers the named styles. Returns 0 on success, or -255 after showing a
    ''' message; when a style helper returns non-zero, the message is whatever that helper left in
    ''' strErr.
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        Dim strErr As String = ""
        Dim nRtn As Integer = -255

        Try
            Me.spdMain.TabStripPlacement = TabStripPlacement.Bottom

            Call SetFocusIndicator(Me.spdMain)
            Call ChangeInputmap(Me.spdMain)

            '非表示シート
            Me.spdMain.Sheets(0).ReferenceStyle = ReferenceStyle.R1C1
            Me.spdMain.Sheets(0).OperationMode = OperationMode.Normal
            Me.spdMain.Sheets(0).RowHeader.Visible = False
            If AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT, strErr, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then Exit Try
            If AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT_RIGHT, strErr, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> 0 Then Exit Try
            If AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT_CENTER, strErr, 255, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Try
            ' The currency style has 0 decimals and a range of ±99999999999999. The Tanka and
            ' quantity styles below differ only in taking their decimal places from FK01.
            If AddNamedStyle_Currency(Me.spdMain, C_STYLENAME_CURRENCY, 0, -99999999999999, 99999999999999, True, strErr, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then Exit Try
            If AddNamedStyle_Currency(Me.spdMain, C_STYLENAME_TANKA, FK01.gKetaTANKA_SYOSU_DISP, -99999999999999, 99999999999999, True, strErr, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then Exit Try
            If AddNamedStyle_Currency(Me.spdMain, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, -99999999999999, 99999999999999, True, strErr, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then Exit Try

            'キー列(DATA_TYPE, DATA_NO, MEI_SEQ)は非表示
            Me.spdMain.Sheets(0).Columns(enmCol.DataType, enmCol.MeiSeq).Visible = False

            nRtn = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                    & .GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                    & .GetMethod.Name
            End With
            Exit Try
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "商品台帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRtn
    End Function

    ''' <summary>
    ''' Launches the entry program for the slip behind a double-clicked detail row. It passes
    ''' company, inputter, terminal, terminal name, "0", "即時修正" and DATA_NO as space-separated
    ''' arguments, and adds MEI_SEQ for the two return programs. It then waits, with the form
    ''' disabled, until the started program has registered a window handle.
    ''' </summary>
    Private Sub spdMain_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick
        Dim lHandle As IntPtr
        Dim strErr As String = ""

        '明細行のデータ区分に応じた入力プログラムを起動する
        Try
            Dim intRtn As Integer
            Dim strParam As String
            Dim strPgId As String
            Dim strMenu As String
            Dim strExePath As String
            Dim strPgIdAlready As String
            Dim strPgNmAlready As String
            Dim strDataNo As String

            ' DATA_TYPE selects the program, and each branch requires edit or view permission for
            ' that program. Carry-forward and total rows hold an empty DATA_TYPE, so they fall to
            ' Case Else and nothing starts.
            Select Case Me.spdMain.ActiveSheet.Cells(e.Row, enmCol.DataType).Text
                Case "5"
                    If Not (FK01_Kengen_CanEdit(m_nKyokaKbn_UriInp) Or FK01_Kengen_CanSyokai(m_nKyokaKbn_UriInp)) Then
                        Exit Sub
                    End If
                    strPgId = C_URIINP_PGID
                    strMenu = "売上入力"
                    strExePath = m_exePath_UriInp
                Case "1"
                    If Not (FK01_Kengen_CanEdit(m_nKyokaKbn_SirInp) Or FK01_Kengen_CanSyokai(m_nKyokaKbn_SirInp)) Then
                        Exit Sub
                    End If
                    strPgId = C_SIRINP_PGID
                    strMenu = "仕入入力"
                    strExePath = m_exePath_SirInp
                Case "711", "712"
                    If Not (FK01_Kengen_CanEdit(m_nKyokaKbn_NskInp) Or FK01_Kengen_CanSyokai(m_nKyokaKbn_NskInp)) Then
                        Exit Sub
                    End If
                    strPgId = C_NSKINP_PGID
                    strMenu = "入出庫入力"
                    strExePath = m_exePath_NskInp
                Case "A11", "A12"
                    If Not (FK01_Kengen_CanEdit(m_nKyokaKbn_SyuInp) Or FK01_Kengen_CanSyokai(m_nKyokaKbn_SyuInp)) Then
                        Exit Sub
                    End If
                    strPgId = C_SYUINP_PGID
                    strMenu = "修理入力"
                    strExePath = m_exePath_SyuInp
                Case "8"
                    If Not (FK01_Kengen_CanEdit(m_nKyokaKbn_HenInp) Or FK01_Kengen_CanSyokai(m_nKyokaKbn_HenInp)) Then
                        Exit Sub
                    End If
                    strPgId = C_HENINP_PGID
                    strMenu = "返却入力"
                    strExePath = m_exePath_HenInp
                Case "8_SIR"
                    If Not (FK01_Kengen_CanEdit(m_nKyokaKbn_SheInp) Or FK01_Kengen_CanSyokai(m_nKyokaKbn_SheInp)) Then
                        Exit Sub
                    End If
                    strPgId = C_SHEINP_PGID
                    strMenu = "仕入返却入力"
                    strExePath = m_exePath_SheInp
                Case Else   'do nothing
                    Exit Sub
            End Select

            ' The form stays disabled from here on. The Finally block re-enables the form and
            ' restores the cursor on every exit path, including the early ones below.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'データNoがはっきりしないデータは起動しない
            strDataNo = Me.spdMain.ActiveSheet.Cells(e.Row, enmCol.DataNo).Text
            ' A DATA_NO of "" or "0" means there is no slip to open.
            If strDataNo = "" Or strDataNo = "0" Then
                Exit Sub
            End If

            strParam = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName _
                        & " 0 即時修正 " & strDataNo
            ' Only the return and purchase-return programs receive MEI_SEQ as an extra argument.
            If strPgId = C_HENINP_PGID Or strPgId = C_SHEINP_PGID Then
                strParam = strParam & " " & Me.spdMain.ActiveSheet.Cells(e.Row, enmCol.MeiSeq).Text
            End If

            '同一プログラムが表示中か
            intRtn = FK01_FncCheckHyojiPG(strPgId, lHandle, strErr)
            ' A negative result means the check itself failed. A result of 15 means the target is
            ' already displayed, and the user must close it first.
            If intRtn < 0 Then Exit Sub
            If intRtn = 15 Then
                MessageBox.Show(strMenu & "は表示中です。先に閉じてください", "商品台帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            '起動PGが他の端末で起動されていないか
            strPgIdAlready = ""
            strPgNmAlready = ""
            ' A positive result means another terminal holds the program. The program name it
            ' returns is used in the message.
            intRtn = FK01_FncEntry_PGID(strPgId, strPgIdAlready, strPgNmAlready, strErr, False)
            If intRtn <> 0 Then
                If intRtn > 0 Then
                    strErr = "他の端末で 『" & strPgNmAlready & "』 が起動されているため、" & ControlChars.CrLf & _
                            "この端末で 『" & strMenu & "』 を起動することはできません。"
                End If
                Exit Sub
            End If

            ' Process.Start returns Nothing when it did not start a new process. The message then
            ' also includes any text already in strErr.
            If System.Diagnostics.Process.Start(strExePath, strParam) Is Nothing Then
                strErr = "プログラムの起動に失敗しました。" & ControlChars.CrLf & strErr
                Exit Sub
            End If

            ' Polls C14_ACTIVE_PG every 100 ms. After 51 "not found" answers, about 5.1 seconds,
            ' it stops waiting without a message. Example: a program that registers after 2
            ' seconds ends the loop on roughly the 20th poll. Any other result ends the handler
            ' after ReadPgHandle has shown its own message.
            Dim nLoopCnt As Integer = 0
            Do While (True)
                System.Threading.Thread.Sleep(100)
                intRtn = ReadPgHandle(strPgId, strErr)
                If intRtn = 0 Then
                    Exit Do '検索成功
                ElseIf intRtn = 15 Then
                    nLoopCnt = nLoopCnt + 1
                    If nLoopCnt > 50 Then
                        '検索失敗
                        Exit Do
                    End If
                Else
                    '起動PGレコードを読むのに失敗した時
                    Exit Sub
                End If
            Loop

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                    & .GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                    & .GetMethod.Name
            End With
            Exit Sub
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErr <> "" Then
                MessageBox.Show(strErr, "商品台帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Checks whether the program ID has a row with a non-zero HWND for this terminal and company
    ''' in C14_ACTIVE_PG. Returns 0 when a row is found and 15 when the query reports Com01Err.Inv.
    ''' Returns -255 for an empty ID, a negative query result or an exception. Any error message is
    ''' shown here before returning.
    ''' </summary>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        'PO_ErrMsg(Output):エラーメッセージ
        'RetVal:0:正常終了  15:起動PGレコードなし  -255:異常終了
        Dim comErr As Com01Def.Com01Err
        Dim strSql As String
        Dim dsTmp As DataSet = Nothing
        Dim nRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            PI_PgId = Trim(PI_PgId)

            '未入力チェック
            PO_ErrMsg = ""
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            '起動PGのレコード読込
            strSql = ""
            strSql = strSql & "SELECT HWND FROM C14_ACTIVE_PG " 'テーブル
            strSql = strSql & " WHERE"
            strSql = strSql & "   HWND <> 0 AND "    '起動していない
            ' Each value is embedded with its single quotes doubled, which is how SQL writes a
            ' quote inside a string literal.
            strSql = strSql & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSql = strSql & "   TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            strSql = strSql & "   KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            dsTmp = New DataSet
            'レコード取得
            comErr = gcnnMain.ExecuteAdapter(strSql, dsTmp, "")
            ' Only the result code matters here; the handle value itself is never read.
            If comErr < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Try
            ElseIf comErr = Com01Def.Com01Err.Inv Then
                'レコード無し
                nRtn = 15
                Exit Try
            End If

            '検索完了
            nRtn = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                    & .GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                    & .GetMethod.Name
            End With
            Exit Try
        Finally
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, "商品台帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRtn
    End Function

    ''' <summary>
    ''' Appends m_spdRows rows to the active sheet. All their cells get the left-aligned text style,
    ''' slip, line and order numbers get right-aligned text, and unit price and quantities get the
    ''' numeric styles. SpdWriteKeisen then draws a thin top border with thin lines between cells.
    ''' Returns 0, or -255 with PO_ErrMsg set; this function shows no message itself.
    ''' </summary>
    Private Function AddSpdRow(ByRef PO_ErrMsg As String) As Integer
        '行追加
        '0:成功  -255:失敗

        Dim sv As SheetView
        Dim nRowOld As Integer
        Dim nRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            sv = Me.spdMain.ActiveSheet

            nRowOld = sv.RowCount
            sv.RowCount = sv.RowCount + m_spdRows

            ' The base style is applied first so the per-column styles below override it.
            sv.Cells(nRowOld, 0, sv.RowCount - 1, sv.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
            With sv
                Dim nNewRow As Integer
                ' Index of the first new row. With m_spdRows = 1 it equals nRowOld.
                nNewRow = sv.RowCount - m_spdRows

                .Cells(nNewRow, enmCol.LineNo).StyleName = C_STYLENAME_TEXT_RIGHT   '行No
                .Cells(nNewRow, enmCol.DenNo).StyleName = C_STYLENAME_TEXT_RIGHT   '伝票No
                .Cells(nNewRow, enmCol.JyuNo).StyleName = C_STYLENAME_TEXT_RIGHT  '受注No

                .Cells(nNewRow, enmCol.Tanka).StyleName = C_STYLENAME_TANKA    '単価
                .Cells(nNewRow, enmCol.UriSur).StyleName = C_STYLENAME_SUR     '売上数量
                .Cells(nNewRow, enmCol.SirSur).StyleName = C_STYLENAME_SUR     '仕入数量
                .Cells(nNewRow, enmCol.HenkSur).StyleName = C_STYLENAME_SUR     '返却数量
                .Cells(nNewRow, enmCol.NyuSur).StyleName = C_STYLENAME_SUR    '入庫数量
                .Cells(nNewRow, enmCol.SyuSur).StyleName = C_STYLENAME_SUR    '出庫数量
                .Cells(nNewRow, enmCol.ZanSur).StyleName = C_STYLENAME_SUR    '残高数量

            End With

            '罫線設定
            If SpdWriteKeisen(False, nRowOld, 0, m_spdRows, sv.ColumnCount, True, False, False, False) < 0 Then
                Exit Try
            End If


            sv = Nothing

            nRtn = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                    & .GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                    & .GetMethod.Name
            End With
            Exit Try
        End Try

        Return nRtn
    End Function

    ''' <summary>
    ''' Writes one detail row from m_ds. The date and slip number appear only on the first row of
    ''' their group, and the balance only on the last row of a date, following the markers set by
    ''' GetDaityoData. It must be called before the row's quantities are added to m_hinKei.
    ''' </summary>
    Private Function AddRowMeisai(ByRef PI_row As DataRow, ByRef PO_ErrMsg As String) As Integer
        Dim nNewRow As Integer
        Dim nRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            Dim sv As SheetView
            sv = Me.spdMain.ActiveSheet

            If AddSpdRow(PO_ErrMsg) < 0 Then Exit Try

            nNewRow = sv.RowCount - m_spdRows

            ' YMD_FIRST_LINE is "1" only on the first row of a warehouse, product and date group,
            ' so repeated dates stay blank.
            If CStr(PI_row.Item("YMD_FIRST_LINE")) = "1" Then
                sv.Cells(nNewRow, enmCol.Ymd).Text = Com06_DayFmt(CStr(PI_row.Item("YMD")))    '日付
            End If
            sv.Cells(nNewRow, enmCol.SakiRm).Text = CStr(PI_row.Item("SAKI_NM"))    '入出庫先
            If CStr(PI_row.Item("DEN_FIRST_LINE")) = "1" Then
                sv.Cells(nNewRow, enmCol.DenNo).Text = CStr(PI_row.Item("DEN_NO"))    '伝票No
            End If
            ' Numbers are set through Value rather than Text, so the cell types registered for
            ' these columns format them.
            sv.Cells(nNewRow, enmCol.LineNo).Value = PI_row.Item("LINE_NO")    '行No
            sv.Cells(nNewRow, enmCol.DenkuRm).Text = CStr(PI_row.Item("DENKU_RM"))    '伝区
            sv.Cells(nNewRow, enmCol.Syubetu).Text = CStr(PI_row.Item("HIN_SYU_RM"))    '種別
            sv.Cells(nNewRow, enmCol.Tanka).Value = PI_row.Item("TANKA")    '単価
            sv.Cells(nNewRow, enmCol.SirSur).Value = PI_row.Item("SIR_SUR")    '仕入数量
            sv.Cells(nNewRow, enmCol.UriSur).Value = PI_row.Item("URI_SUR")    '売上数量
            sv.Cells(nNewRow, enmCol.HenkSur).Value = PI_row.Item("HENK_SUR")    '返却数量
            sv.Cells(nNewRow, enmCol.NyuSur).Value = PI_row.Item("NYU_SUR")    '入庫数量
            sv.Cells(nNewRow, enmCol.SyuSur).Value = PI_row.Item("SYU_SUR")    '出庫数量
            ' The balance at the end of a date is opening + purchases − sales + incoming −
            ' outgoing + returns. It uses m_hinKei's totals for earlier rows plus this row's own
            ' quantities, with nulls counted as zero. Example: opening 10, earlier purchases 5 and
            ' sales 3, and this row's sales 2 give 10 + 5 − 3 − 2 = 10.
            If CStr(PI_row.Item("YMD_LAST_LINE")) = "1" Then
                Dim decSir As Decimal = 0
                Dim decUri As Decimal = 0
                Dim decHenk As Decimal = 0
                Dim decNyu As Decimal = 0
                Dim decSyu As Decimal = 0
                If Not IsDBNull(PI_row.Item("SIR_SUR")) Then decSir = CDec(PI_row.Item("SIR_SUR"))
                If Not IsDBNull(PI_row.Item("URI_SUR")) Then decUri = CDec(PI_row.Item("URI_SUR"))
                If Not IsDBNull(PI_row.Item("HENK_SUR")) Then decHenk = CDec(PI_row.Item("HENK_SUR"))
                If Not IsDBNull(PI_row.Item("NYU_SUR")) Then decNyu = CDec(PI_row.Item("NYU_SUR"))
                If Not IsDBNull(PI_row.Item("SYU_SUR")) Then decSyu = CDec(PI_row.Item("SYU_SUR"))
                sv.Cells(nNewRow, enmCol.ZanSur).Value = m_hinKei.StartZan + m_hinKei.SirSur - m_hinKei.UriSur + m_hinKei.NyuSur - m_hinKei.SyuSur + m_hinKei.HenkSur + decSir - decUri + decNyu - decSyu + decHenk
            End If
            sv.Cells(nNewRow, enmCol.JyuNo).Text = CStr(PI_row.Item("JYU_NO_LINE_NO"))  '受注No

            ' The period is shown only when MEI_START_YMD is non-blank. The end date is formatted
            ' without a check of its own.
            If Not Trim(CStr(PI_row.Item("MEI_START_YMD"))) = "" Then
                '期間
                sv.Cells(nNewRow, enmCol.Kikan).Text = Com06_DayFmt(CStr(PI_row.Item("MEI_START_YMD"))) & " ～ " & Com06_DayFmt(CStr(PI_row.Item("MEI_END_YMD")))
            End If
            ' C_DSN_COLS_TYOBO is 15, the same position as enmCol.Bikou.
            sv.Cells(nNewRow, C_DSN_COLS_TYOBO).Text = CStr(PI_row.Item("BIKOU")) '備考

            ' The key values go on every row of the record, so a double-click on any of those rows
            ' finds DATA_TYPE, DATA_NO and MEI_SEQ.
            For i As Integer = 0 To m_spdRows - 1
                sv.Cells(nNewRow + i, enmCol.DataType).Value = PI_row.Item("DATA_TYPE")
                sv.Cells(nNewRow + i, enmCol.DataNo).Value = PI_row.Item("DATA_NO")
                sv.Cells(nNewRow + i, enmCol.MeiSeq).Value = PI_row.Item("MEI_SEQ")
            Next
            sv = Nothing

            nRtn = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                    & .GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                    & .GetMethod.Name
            End With
            Exit Try
        End Try


        Return nRtn
    End Function


    ''' <summary>
    ''' Appends the product total row with the totals colours, a label built from the product short
    ''' name, the five quantity totals and the closing balance. Example: opening 10, purchases 5,
    ''' sales 3, incoming 2, outgoing 1 and returns 1 give 10 + 5 − 3 + 2 − 1 + 1 = 14.
    ''' </summary>
    Private Function AddRowHinKei(ByRef PO_ErrMsg As String) As Integer
        Dim nNewRow As Integer
        Dim nRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            Dim sv As SheetView
            sv = Me.spdMain.ActiveSheet

            If AddSpdRow(PO_ErrMsg) < 0 Then Exit Try

            nNewRow = sv.RowCount - m_spdRows

            With sv
                ' The colours from gcolorGokeiBack and gcolorGokeiFore cover every column of the
                ' record's rows.
                .Cells(nNewRow, 0, sv.RowCount - 1, sv.ColumnCount - 1).BackColor = gcolorGokeiBack
                .Cells(nNewRow, 0, sv.RowCount - 1, sv.ColumnCount - 1).ForeColor = gcolorGokeiFore

                '合計行
                .Cells(nNewRow, enmCol.SakiRm).Value = "＊　" & m_hinKei.HinRm & "計　＊"

                .Cells(nNewRow, enmCol.SirSur).Value = m_hinKei.SirSur
                .Cells(nNewRow, enmCol.UriSur).Value = m_hinKei.UriSur
                .Cells(nNewRow, enmCol.HenkSur).Value = m_hinKei.HenkSur
                .Cells(nNewRow, enmCol.NyuSur).Value = m_hinKei.NyuSur
                .Cells(nNewRow, enmCol.SyuSur).Value = m_hinKei.SyuSur
                .Cells(nNewRow, enmCol.ZanSur).Value = m_hinKei.StartZan + m_hinKei.SirSur - m_hinKei.UriSur + m_hinKei.NyuSur - _
                                        m_hinKei.SyuSur + m_hinKei.HenkSur

                ' An empty type and a zero number make spdMain_CellDoubleClick ignore this row.
                .Cells(nNewRow, enmCol.DataType).Value = ""
                .Cells(nNewRow, enmCol.DataNo).Value = 0
                .Cells(nNewRow, enmCol.MeiSeq).Value = 0
            End With

            sv = Nothing

            nRtn = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                    & .GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                    & .GetMethod.Name
            End With
            Exit Try
        End Try

        Return nRtn
    End Function

    ''' <summary>
    ''' Appends the carry-forward row that opens each product sheet. It shows only the label and
    ''' StartZan as the balance. Its key cells are blanked, so a double-click on it does nothing.
    ''' </summary>
    Private Function AddRowKurikosi(ByRef PO_ErrMsg As String) As Integer
        Dim nNewRow As Integer
        Dim nRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            Dim sv As SheetView
            sv = Me.spdMain.ActiveSheet

            If AddSpdRow(PO_ErrMsg) < 0 Then Exit Try

            nNewRow = sv.RowCount - m_spdRows

            '繰越残高行
            sv.Cells(nNewRow, enmCol.SakiRm).Value = "【繰越】"
            sv.Cells(nNewRow, enmCol.ZanSur).Value = m_hinKei.StartZan      '残高
            sv.Cells(nNewRow, enmCol.DataType).Value = ""
            sv.Cells(nNewRow, enmCol.DataNo).Value = 0
            sv.Cells(nNewRow, enmCol.MeiSeq).Value = 0

            sv = Nothing

            nRtn = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                    & .GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                    & .GetMethod.Name
            End With
            Exit Try
        End Try

        Return nRtn
    End Function


    ''' <summary>
    ''' Draws borders on the active sheet over PI_RowCount rows and PI_ColCoount columns from the
    ''' given top-left cell. Top and bottom are SlantedDashDot when PI_Kei is True; otherwise the
    ''' top is thin and the bottom double. Left and right are double. A side that is not requested
    ''' gets no border object. Inner cells get thin lines on their left side. Returns 0, or -255
    ''' after showing a message.
    ''' </summary>
    Private Function SpdWriteKeisen(ByVal PI_Kei As Boolean, ByVal PI_TopRow As Integer, _
            ByVal PI_LeftCol As Integer, ByVal PI_RowCount As Integer, ByVal PI_ColCoount As Integer, _
            ByVal PI_LineTop As Boolean, ByVal PI_LineLeft As Boolean, _
            ByVal PI_LineRight As Boolean, ByVal PI_LineBottom As Boolean) As Integer
        Dim strErr As String = ""
        Dim nRtn As Integer = -255

        Try
            Dim bcsTop As FarPoint.Win.ComplexBorderSide = Nothing
            Dim bcsLeft As FarPoint.Win.ComplexBorderSide = Nothing
            Dim bcsRight As FarPoint.Win.ComplexBorderSide = Nothing
            Dim bcsBottom As FarPoint.Win.ComplexBorderSide = Nothing
            Dim sv As SheetView = Me.spdMain.ActiveSheet
            Dim cr As New FarPoint.Win.Spread.Model.CellRange(PI_TopRow, PI_LeftCol, PI_RowCount, PI_ColCoount)

            If PI_LineTop = True Then
                If PI_Kei = True Then
                    bcsTop = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.SlantedDashDot)
                Else
                    bcsTop = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine)
                End If
            End If
            If PI_LineLeft = True Then bcsLeft = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.DoubleLine)
            If PI_LineRight = True Then bcsRight = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.DoubleLine)
            If PI_LineBottom = True Then
                If PI_Kei = True Then
                    bcsBottom = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.SlantedDashDot)
                Else
                    bcsBottom = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.DoubleLine)
                End If
            End If
            sv.SetOutlineBorder(cr, New FarPoint.Win.ComplexBorder(bcsLeft, bcsTop, bcsRight, bcsBottom))

            Dim bcsInside As New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine)
            sv.SetInsideBorder(cr, New FarPoint.Win.ComplexBorder(bcsInside, Nothing, Nothing, Nothing))

            nRtn = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                    & .GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                    & .GetMethod.Name
            End With
            Exit Try
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "商品台帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRtn
    End Function

    ''' <summary>
    ''' Repeats ShowData's product walk and exclusion flags, but writes into the XlsxReport1
    ''' template sheet m_Design_ShtNm instead of grid sheets. PrintCommon must set the m_Design_
    ''' fields and m_prtJoken before this runs. Returns 0, or -255 after showing a message, which
    ''' includes a cancel.
    ''' </summary>
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer
        Dim strErr As String = ""
        Dim nRtn As Integer = -255
        Dim tblSrc As DataTable
        Dim tblJyoken As DataTable
        Dim rowFind As DataRow
        Dim rowAdd As DataRow

        Dim i As Integer
        Dim j As Integer

        Try
            tblSrc = m_ds.Tables(0)
            tblJyoken = m_dsZan.Tables(0)
            With XlsxReport1


                MDL_LZ12_Main.m_frmSyori.SetBarValue(tblJyoken.Rows.Count(), 0, 0)

                ' The template is read from gstrXlsDirNm. SubF10Syori later passes the document
                ' name given to Report.Start to GetDocument.
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
                .Report.Start(AdvanceSoftware.VBReport.ReportMode.Screen, "商品台帳")
                .Report.File()
                ' KaiPage issues this same Repeat call again after every page break, so every page
                ' uses the same range up to m_Design_PageRow.
                .Page.Start(m_Design_ShtNm, "1")
                .Page.Repeat(1, m_Design_PageRow)
                ' Zero marks that no product has been printed yet; the first-product check below
                ' tests for it.
                m_xlsOutRowCount = 0
                m_hinKei.HinCd = "12345678901234567890"

                MDL_LZ12_Main.m_frmSyori.SetBarValue(tblJyoken.Rows.Count(), 0, 0)
                For i = 0 To tblJyoken.Rows.Count - 1
                    '抽出条件に入るべきデータがデータセットにあったらそのデータをセット
                    rowFind = Nothing
                    ' Uses the same matching and exclusion rules as ShowData, so the screen and
                    ' the printout list the same products in the same order.
                    For j = 0 To tblSrc.Rows.Count - 1
                        If Trim(CStr(tblJyoken.Rows(i)("SOUKO_CD"))) = Trim(CStr(tblSrc.Rows(j)("SOUKO_CD"))) And _
                                    Trim(CStr(tblJyoken.Rows(i)("HIN_CD"))) = Trim(CStr(tblSrc.Rows(j)("HIN_CD"))) Then
                            rowFind = tblSrc.Rows(j)
                            Exit For
                        End If
                    Next
                    '条件に合ったものを登録
                    If MDL_LZ12_Main.m_Joken.Jogai_StartZan0 = True And CDec(tblJyoken.Rows(i)("START_ZAN_SUR")) = 0 Then
                        'do nothing
                    Else
                        If MDL_LZ12_Main.m_Joken.Jogai_Hassei0 = False OrElse Not (rowFind Is Nothing) Then
                            If MDL_LZ12_Main.m_Joken.Jogai_EndZan0 = True And CDec(tblJyoken.Rows(i)("END_ZAN_SUR")) = 0 Then
                                'do nothing
                            Else
                                If (MDL_LZ12_Main.m_Joken.Jogai_All0 = True AndAlso rowFind Is Nothing AndAlso CDec(tblJyoken.Rows(i)("START_ZAN_SUR")) = 0) And CDec(tblJyoken.Rows(i)("END_ZAN_SUR")) = 0 Then
                                    'do nothing
                                Else
                                    m_hinKei.Initialize()
                                    m_hinKei.SoukoCd = Trim(CStr(tblJyoken.Rows(i)("SOUKO_CD")))
                                    m_hinKei.SoukoRm = Trim(CStr(tblJyoken.Rows(i)("SOUKO_RM")))
                                    m_hinKei.HinCd = Trim(CStr(tblJyoken.Rows(i)("HIN_CD")))
                                    m_hinKei.HinNm = Trim(CStr(tblJyoken.Rows(i)("HIN_NM")))
                                    m_hinKei.HinKm = Trim(CStr(tblJyoken.Rows(i)("HIN_KM")))
                                    m_hinKei.Kikaku = Trim(CStr(tblJyoken.Rows(i)("KIKAKU")))
                                    m_hinKei.HinRm = Trim(CStr(tblJyoken.Rows(i)("HIN_RM")))
                                    m_hinKei.StartZan = CDec(tblJyoken.Rows(i)("START_ZAN_SUR"))
                                    m_hinKei.CurrentZan = m_hinKei.StartZan

                                    ' Only the first printed product writes onto page 1 directly.
                                    ' Every later product forces a new page through KaiPage(True),
                                    ' so each product starts on its own page, or its own sheet in
                                    ' Excel.
                                    If m_xlsOutRowCount = 0 Then
                                        'Page 1
                                        .Cell("**会社コード", 0, 0).Value = gstrKaiCd 'ヘッダー
                                        .Cell("**会社略名", 0, 0).Value = gstrKaiRyk 'ヘッダー
                                        .Cell("**倉庫コード", 0, 0).Value = m_hinKei.SoukoCd 'ヘッダー
                                        .Cell("**倉庫略名", 0, 0).Value = m_hinKei.SoukoRm 'ヘッダー
                                        .Cell("**条件", 0, 0).Value = m_prtJoken 'ヘッダー
                                        .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成" 'ヘッダー
                                        .Cell("**商品コード", 0, 0).Value = m_hinKei.HinCd 'ヘッダー
                                        .Cell("**商品カナ", 0, 0).Value = m_hinKei.HinKm 'ヘッダー
                                        .Cell("**商品名_規格・型番", 0, 0).Value = m_hinKei.HinNm & " " & m_hinKei.Kikaku 'ヘッダー
                                        If PI_ForExcel Then
                                            ' For Excel output only, this cell receives the same
                                            ' warehouse_product name that is used for the grid
                                            ' tabs.
                                            .Cell("**エクセル出力時改シート名", 0, 0).Value = m_hinKei.SoukoRm & "_" & m_hinKei.HinRm
                                        End If
                                    Else
                                        Call KaiPage(True, PI_ForExcel)
                                    End If

                                    ' The carry-forward row always lands at offset 0 of a fresh
                                    ' page: page 1 for the first product, or the page just opened
                                    ' by KaiPage(True) for any later one.
                                    If PrintRowKurikosi(strErr) < 0 Then Exit Try

                                    If Not (rowFind Is Nothing) Then
                                        '同じ倉庫・商品の明細が続く間、出力する
                                        j = tblSrc.Rows.IndexOf(rowFind)
                                        Do While tblSrc.Rows.Count > j AndAlso _
                                            (m_hinKei.SoukoCd = Trim(CStr(tblSrc.Rows(j)("SOUKO_CD"))) And _
                                            m_hinKei.HinCd = Trim(CStr(tblSrc.Rows(j)("HIN_CD"))))
                                            rowAdd = tblSrc.Rows(j)
                                            ' As in ShowData, the row is printed before its
                                            ' quantities enter m_hinKei, because the running
                                            ' balance depends on that order.
                                            If PrintRowMeisai(rowAdd, strErr) < 0 Then Exit Try
                                            If Not IsDBNull(tblSrc.Rows(j)("SIR_SUR")) Then m_hinKei.SirSur += CDec(tblSrc.Rows(j)("SIR_SUR"))
                                            If Not IsDBNull(tblSrc.Rows(j)("URI_SUR")) Then m_hinKei.UriSur += CDec(tblSrc.Rows(j)("URI_SUR"))
                                            If Not IsDBNull(tblSrc.Rows(j)("HENK_SUR")) Then m_hinKei.HenkSur += CDec(tblSrc.Rows(j)("HENK_SUR"))
                                            If Not IsDBNull(tblSrc.Rows(j)("NYU_SUR")) Then m_hinKei.NyuSur += CDec(tblSrc.Rows(j)("NYU_SUR"))
                                            If Not IsDBNull(tblSrc.Rows(j)("SYU_SUR")) Then m_hinKei.SyuSur += CDec(tblSrc.Rows(j)("SYU_SUR"))
                                            j += 1
                                        Loop
                                    End If

                                    If PrintRowKei(strErr) < 0 Then Exit Try
                                End If
                            End If
                        End If
                    End If

                    'process bar+++++++++++++++++++++++++++++++++++++++++++++
                    MDL_LZ12_Main.m_frmSyori.CountUp(0)
                    ' Cancel is checked after each balance row. Even after a cancel, the Finally
                    ' block closes the page and the report.
                    System.Windows.Forms.Application.DoEvents()
                    If MDL_LZ12_Main.m_frmSyori.CancelClicked Then
                        strErr = "処理を中止しました。"
                        Exit Try
                    End If
                    'process bar end++++++++++++++++++++++++++++++++++++++++++
                Next
                ' This is the normal end of the page and the report. The Finally block calls both
                ' again and discards any exception, so the report is also closed after an
                ' exception raised mid-report.
                .Page.End()

                .Report.End()
            End With

            nRtn = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                    & .GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                    & .GetMethod.Name
            End With
            Exit Try
        Finally
            'デスティネーション開始後に例外が発生した時、デスティネーション終了処理を保証する
            Try
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
                'ここで起きる例外は捨てる
            End Try

            If strErr <> "" Then
                MessageBox.Show(strErr, "商品台帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRtn
    End Function

    'VBReportエクセル出力用
    Private Function PrintRowMeisai(ByRef PI_row As DataRow, ByRef PO_ErrMsg As String) As Integer
        ' Prints one detail row at offset m_xlsOutRowCount. It first breaks the page if the row
        ' would pass the limit, then draws the row's borders and advances the offset by
        ' m_Design_Rows. The layout rules mirror AddRowMeisai, including the end-of-date balance.
        Dim nNewRow As Integer
        Dim nRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            With XlsxReport1

                ' Automatic breaks pass False for the sheet-name flag. Within a product,
                ' therefore, only its first page sets the Excel sheet-name cell.
                Call KaiPage(False, False)

                nNewRow = m_xlsOutRowCount

                If CStr(PI_row.Item("YMD_FIRST_LINE")) = "1" Then
                    .Cell("**日付", 0, nNewRow).Value = Com06_DayFmt(CStr(PI_row.Item("YMD")))    '日付
                End If
                .Cell("**入出庫先", 0, nNewRow).Value = CStr(PI_row.Item("SAKI_NM"))    '入出庫先
                If CStr(PI_row.Item("DEN_FIRST_LINE")) = "1" Then
                    .Cell("**伝票No", 0, nNewRow).Value = PI_row.Item("DEN_NO")    '伝票No
                End If
                .Cell("**行No", 0, nNewRow).Value = PI_row.Item("LINE_NO")    '行No
                .Cell("**伝区", 0, nNewRow).Value = CStr(PI_row.Item("DENKU_RM"))    '伝区
                .Cell("**種別", 0, nNewRow).Value = CStr(PI_row.Item("HIN_SYU_RM"))    '種別
                ' Each numeric format comes from FK01's display-format strings and is set on the
                ' cell before its value.
                .Cell("**単価", 0, nNewRow).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                .Cell("**単価", 0, nNewRow).Value = PI_row.Item("TANKA")    '単価
                .Cell("**売上数量", 0, nNewRow).Attr.Format = FK01.gstrFmtSurSyosuDisp
                .Cell("**売上数量", 0, nNewRow).Value = PI_row.Item("URI_SUR")    '売上数量
                .Cell("**返却数量", 0, nNewRow).Attr.Format = FK01.gstrFmtSurSyosuDisp
                .Cell("**返却数量", 0, nNewRow).Value = PI_row.Item("HENK_SUR")    '返却数量
                .Cell("**仕入数量", 0, nNewRow).Attr.Format = FK01.gstrFmtSurSyosuDisp
                .Cell("**仕入数量", 0, nNewRow).Value = PI_row.Item("SIR_SUR")    '仕入数量
                .Cell("**入庫数量", 0, nNewRow).Attr.Format = FK01.gstrFmtSurSyosuDisp
                .Cell("**入庫数量", 0, nNewRow).Value = PI_row.Item("NYU_SUR")    '入庫数量
                .Cell("**出庫数量", 0, nNewRow).Attr.Format = FK01.gstrFmtSurSyosuDisp
                .Cell("**出庫数量", 0, nNewRow).Value = PI_row.Item("SYU_SUR")    '出庫数量

                If CStr(PI_row.Item("YMD_LAST_LINE")) = "1" Then
                    Dim decSir As Decimal = 0
                    Dim decUri As Decimal = 0
                    Dim decHenk As Decimal = 0
                    Dim decNyu As Decimal = 0
                    Dim decSyu As Decimal = 0
                    If Not IsDBNull(PI_row.Item("SIR_SUR")) Then decSir = CType(PI_row.Item("SIR_SUR"), Decimal)
                    If Not IsDBNull(PI_row.Item("URI_SUR")) Then decUri = CType(PI_row.Item("URI_SUR"), Decimal)
                    If Not IsDBNull(PI_row.Item("HENK_SUR")) Then decHenk = CType(PI_row.Item("HENK_SUR"), Decimal)
                    If Not IsDBNull(PI_row.Item("NYU_SUR")) Then decNyu = CType(PI_row.Item("NYU_SUR"), Decimal)
                    If Not IsDBNull(PI_row.Item("SYU_SUR")) Then decSyu = CType(PI_row.Item("SYU_SUR"), Decimal)
                    .Cell("**残高数量", 0, nNewRow).Attr.Format = FK01.gstrFmtSurSyosuDisp
                    .Cell("**残高数量", 0, nNewRow).Value = m_hinKei.StartZan + m_hinKei.SirSur - m_hinKei.UriSur + m_hinKei.NyuSur - m_hinKei.SyuSur + m_hinKei.HenkSur + decSir - decUri + decNyu - decSyu + decHenk
                End If

                .Cell("**受注No", 0, nNewRow).Value = CStr(PI_row.Item("JYU_NO_LINE_NO"))  '受注No

                ' The period shows both formatted dates, each cut by Mid to eight characters
                ' starting at the third.
                If Not Trim(CStr(PI_row.Item("MEI_START_YMD"))) = "" Then
                    '期間
                    .Cell("**期間", 0, nNewRow).Value = Mid(Com06_DayFmt(CStr(PI_row.Item("MEI_START_YMD"))), 3, 8) & " ～ " & Mid(Com06_DayFmt(CStr(PI_row.Item("MEI_END_YMD"))), 3, 8)
                End If
                .Cell("**備考", 0, nNewRow).Value = CStr(PI_row.Item("BIKOU")) '備考

            End With

            ' PrintKeisen draws at the current offset, so it must run before m_xlsOutRowCount
            ' advances.
            If PrintKeisen() < 0 Then Exit Try

            m_xlsOutRowCount += m_Design_Rows
            nRtn = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                    & .GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                    & .GetMethod.Name
            End With
            Exit Try
        End Try

        Return nRtn
    End Function

    'VBReportエクセル出力用
    Private Function PrintRowKei(ByRef PO_ErrMsg As String) As Integer
        ' Prints the product total row after a possible page break. It uses the same
        ' closing-balance formula as AddRowHinKei, then makes the row bold and draws its borders.
        Dim nNewRow As Integer
        Dim nRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            With XlsxReport1

                Call KaiPage(False, False)

                nNewRow = m_xlsOutRowCount

                '合計行
                .Cell("**入出庫先", 0, nNewRow).Value = "＊　" & m_hinKei.HinRm & "計　＊"
                .Cell("**仕入数量", 0, nNewRow).Attr.Format = FK01.gstrFmtSurSyosuDisp
                .Cell("**仕入数量", 0, nNewRow).Value = m_hinKei.SirSur
                .Cell("**売上数量", 0, nNewRow).Attr.Format = FK01.gstrFmtSurSyosuDisp
                .Cell("**売上数量", 0, nNewRow).Value = m_hinKei.UriSur
                .Cell("**返却数量", 0, nNewRow).Attr.Format = FK01.gstrFmtSurSyosuDisp
                .Cell("**返却数量", 0, nNewRow).Value = m_hinKei.HenkSur
                .Cell("**入庫数量", 0, nNewRow).Attr.Format = FK01.gstrFmtSurSyosuDisp
                .Cell("**入庫数量", 0, nNewRow).Value = m_hinKei.NyuSur
                .Cell("**出庫数量", 0, nNewRow).Attr.Format = FK01.gstrFmtSurSyosuDisp
                .Cell("**出庫数量", 0, nNewRow).Value = m_hinKei.SyuSur
                .Cell("**残高数量", 0, nNewRow).Attr.Format = FK01.gstrFmtSurSyosuDisp
                .Cell("**残高数量", 0, nNewRow).Value = m_hinKei.StartZan + m_hinKei.SirSur - m_hinKei.UriSur + _
                                        m_hinKei.NyuSur - _
                                        m_hinKei.SyuSur + m_hinKei.HenkSur


                '太字
                Dim nRowAddrAbs As Integer = m_Design_StartRow + m_xlsOutRowCount - 1
                ' The absolute template row is m_Design_StartRow + m_xlsOutRowCount − 1, the same
                ' formula PrintKeisen uses. With start row 9 and offset 3, the bold range is row
                ' 11, columns 1 to m_Design_Cols.
                .Pos(1, nRowAddrAbs, m_Design_Cols, nRowAddrAbs + (m_Design_Rows - 1)).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold
            End With

            If PrintKeisen() < 0 Then Exit Try

            m_xlsOutRowCount += m_Design_Rows
            nRtn = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                    & .GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                    & .GetMethod.Name
            End With
            Exit Try
        End Try

        Return nRtn

    End Function

    'VBReportエクセル出力用
    Private Function PrintRowKurikosi(ByRef PO_ErrMsg As String) As Integer
        ' Prints the carry-forward row without calling KaiPage, because PrintData only calls this
        ' at offset 0 of a new page. The balance uses the fixed format "#,##0" rather than FK01's
        ' quantity format.
        Dim nNewRow As Integer
        Dim nRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            With XlsxReport1

                nNewRow = m_xlsOutRowCount

                .Cell("**入出庫先", 0, nNewRow).Value = "【繰越】"
                .Cell("**残高数量", 0, nNewRow).Attr.Format = "#,##0"
                .Cell("**残高数量", 0, nNewRow).Value = m_hinKei.StartZan
            End With

            If PrintKeisen() < 0 Then Exit Try


            m_xlsOutRowCount += m_Design_Rows
            nRtn = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                    & .GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                    & .GetMethod.Name
            End With
            Exit Try
        End Try

        Return nRtn
    End Function


    ''' <summary>
    ''' Starts a new report page when forced, or when the next record would not fit. With i =
    ''' m_xlsOutRowCount + m_Design_StartRow, it breaks if i ≥ m_Design_PageRow or if the record's
    ''' last row would exceed that limit. Example: with start 9, limit 58 and one row per record,
    ''' the page breaks at offset 49. After a break it returns True; callers ignore the result.
    ''' </summary>
    Private Function KaiPage(ByVal PI_MustKaiPage As Boolean, ByVal PI_ReplaceKaiSheetNm As Boolean) As Boolean
        KaiPage = False
        Dim i As Integer = Me.m_xlsOutRowCount + Me.m_Design_StartRow
        Dim excel As AdvanceSoftware.VBReport.CellReport
        excel = XlsxReport1
        If PI_MustKaiPage Or i >= Me.m_Design_PageRow Or i + (Me.m_Design_Rows - 1) > Me.m_Design_PageRow Then
            ' After opening the next page, the header cells are filled from the current m_hinKei,
            ' so a product that runs onto several pages repeats its own header on each one.
            excel.Page.Next(True)
            excel.Page.Repeat(1, m_Design_PageRow)
            excel.Cell("**会社コード", 0, 0).Value = gstrKaiCd 'ヘッダー
            excel.Cell("**会社略名", 0, 0).Value = gstrKaiRyk 'ヘッダー
            excel.Cell("**倉庫コード", 0, 0).Value = m_hinKei.SoukoCd 'ヘッダー
            excel.Cell("**倉庫略名", 0, 0).Value = m_hinKei.SoukoRm 'ヘッダー
            excel.Cell("**条件", 0, 0).Value = m_prtJoken 'ヘッダー
            excel.Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成" 'ヘッダー
            excel.Cell("**商品コード", 0, 0).Value = m_hinKei.HinCd 'ヘッダー
            excel.Cell("**商品カナ", 0, 0).Value = m_hinKei.HinKm 'ヘッダー
            excel.Cell("**商品名_規格・型番", 0, 0).Value = m_hinKei.HinNm & " " & m_hinKei.Kikaku 'ヘッダー
            If PI_ReplaceKaiSheetNm Then
                excel.Cell("**エクセル出力時改シート名", 0, 0).Value = m_hinKei.SoukoRm & "_" & m_hinKei.HinRm
            End If
            ' Resetting the offset lets the caller write at the top of the new page.
            m_xlsOutRowCount = 0
            KaiPage = True
        End If
        excel = Nothing
        Return KaiPage
    End Function

    ''' <summary>
    ''' Draws thin black borders around the record at the current offset. The range covers columns 1
    ''' to m_Design_Cols and m_Design_Rows rows, starting at row m_Design_StartRow +
    ''' m_xlsOutRowCount − 1. Returns 0, or -255 after showing a message.
    ''' </summary>
    Private Function PrintKeisen() As Integer
        '罫線設定
        Dim strErr As String = ""
        Dim nRtn As Integer = -255

        Try
            With XlsxReport1
                Dim lPattern As AdvanceSoftware.VBReport.BorderStyle
                lPattern = AdvanceSoftware.VBReport.BorderStyle.Thin
                Dim objPositionTopLeft_tyou As Integer = 1
                Dim objPositionTopTop_tyou As Integer = (m_Design_StartRow + m_xlsOutRowCount - 1)
                Dim objPositionBottomRight_tyou As Integer = (objPositionTopLeft_tyou + m_Design_Cols - 1)
                Dim objPositionBottomBottom_tyou As Integer = (objPositionTopTop_tyou + (m_Design_Rows - 1))

                .Pos(objPositionTopLeft_tyou, objPositionTopTop_tyou, objPositionBottomRight_tyou, objPositionBottomBottom_tyou).Attr.LineRight(lPattern, AdvanceSoftware.VBReport.xlColor.clBlack)
                .Pos(objPositionTopLeft_tyou, objPositionTopTop_tyou, objPositionBottomRight_tyou, objPositionTopTop_tyou).Attr.LineTop(lPattern, AdvanceSoftware.VBReport.xlColor.clBlack) 'Top
                .Pos(objPositionTopLeft_tyou, objPositionBottomBottom_tyou, objPositionBottomRight_tyou, objPositionBottomBottom_tyou).Attr.LineBottom(lPattern, AdvanceSoftware.VBReport.xlColor.clBlack) 'Bottom
                .Pos(objPositionTopLeft_tyou, objPositionTopTop_tyou, objPositionTopLeft_tyou, objPositionBottomBottom_tyou).Attr.LineLeft(lPattern, AdvanceSoftware.VBReport.xlColor.clBlack) 'Left
                .Pos(objPositionBottomRight_tyou, objPositionTopTop_tyou, objPositionBottomRight_tyou, objPositionBottomBottom_tyou).Attr.LineRight(lPattern, AdvanceSoftware.VBReport.xlColor.clBlack) 'Right
            End With

            nRtn = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                    & .GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                    & .GetMethod.Name
            End With
            Exit Try
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "商品台帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRtn
    End Function

    ''' <summary>
    ''' Errors raised by VBReport are passed to the shared handler Com02_JudgeVBReportError.
    ''' </summary>
    Private Sub XlsxReport1_Error(ByVal sender As Object, ByVal e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        Com02_JudgeVBReportError(Me.XlsxReport1, e)
    End Sub

    '画面上の選択条件に入力誤りがないかをチェックする
    Private Function FncErrCheck() As Integer
        ' Both period ends are required, and From must not exceed To. Product codes are checked
        ' only when both are filled. All comparisons are plain string comparisons. On a validation
        ' error the offending control is focused, the form is re-enabled and the message is shown
        ' here. strErr is then cleared so the Finally block does not show it a second time, and
        ' -255 is returned.
        Dim strErr As String = ""
        Dim nRtn As Integer = -255
        Try
            If Trim(Me.txtKikanFr.Text) = "" Then
                Me.ActiveControl = Me.txtKikanFr
                strErr = "期間を指定してください"
                GoTo ERR_MESSAGE
            End If
            If Trim(Me.txtKikanTo.Text) = "" Then
                Me.ActiveControl = Me.txtKikanTo
                strErr = "期間を指定してください"
                GoTo ERR_MESSAGE
            End If
            If Trim(Me.txtKikanFr.Text) <> "" And Trim(Me.txtKikanTo.Text) <> "" Then
                If Me.txtKikanFr.Text > Me.txtKikanTo.Text Then
                    Me.ActiveControl = Me.txtKikanTo
                    strErr = "期間の範囲指定が不正です"
                    GoTo ERR_MESSAGE
                End If
            End If
            If Trim(Me.txtHinCdFr.Text) <> "" And Trim(Me.txtHinCdTo.Text) <> "" Then
                If Me.txtHinCdFr.Text > Me.txtHinCdTo.Text Then
                    Me.ActiveControl = Me.txtHinCdFr
                    strErr = "商品の範囲指定が不正です"
                    GoTo ERR_MESSAGE
                End If
            End If

            '検索完了
            nRtn = 0
            Exit Try
ERR_MESSAGE:
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            MessageBox.Show(strErr, "商品台帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            strErr = ""
            Exit Try

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                    & .GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                    & .GetMethod.Name
            End With
            Exit Try
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "商品台帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRtn
    End Function

    ''' <summary>
    ''' F1 runs the same search as the button. It is skipped while a code box dropdown is open, and
    ''' also while the form is disabled, as it is during a search, so the key cannot start a second
    ''' search while one is running.
    ''' </summary>
    Private Sub FRM_LZ12_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If GetCustomControlIsDroppedDown(Me.ActiveControl) Then
            Exit Sub        'Ctl_GcCdBoxでポップアップしてるときは反応しないようにする
        End If

        If Me.Enabled = True Then
            'ファンクションキー
            Select Case e.KeyCode
                Case Keys.F1
                    e.Handled = True
                    Call Me.btnSearch_Click(Nothing, Nothing)

            End Select
        End If
    End Sub

    '詳細設定
    Private Sub btnSyosai_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSyosai.Click
        ' Opens FRM_LZ12_002 as a modal dialog and reruns the search only when it returns OK. The
        ' dialog is disposed in Finally on every path.
        Dim strErr As String = ""
        Dim frm As FRM_LZ12_002 = Nothing

        Try
            frm = New FRM_LZ12_002()

            If frm.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If

            btnSearch_Click(Nothing, Nothing)
        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                    & .GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                    & .GetMethod.Name
            End With
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Exit Sub

        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "商品台帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If frm IsNot Nothing Then
                frm.Dispose()
                frm = Nothing
            End If
        End Try
    End Sub

    '集計押下
    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSearch.Click
        ' Runs a full search: validate, log, clear the previous results, fetch the data, build the
        ' sheets, then switch to Hyoji. The form stays disabled throughout and is re-enabled in
        ' Finally on every path. On any failure the grid stays hidden and the mode is left
        ' unchanged.
        Dim strErr As String = ""
        Dim i As Integer

        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            If Me.FncErrCheck < 0 Then Exit Sub
            FK01_WriteOpeLog("集計", "期間: " & Me.txtKikanFr.Text & " ～ " & Me.txtKikanTo.Text & ", 商品コード: " & Me.txtHinCdFr.Text & " ～ " & Me.txtHinCdTo.Text)

            Me.lblCase.Visible = False
            '前回抽出データの残りがあればすべてクリア
            Me.spdMain.Visible = False
            ' Sheet 0 is emptied and every copied sheet is removed, always at index 1, because the
            ' remaining sheets shift down after each removal.
            Me.spdMain.Sheets(0).RowCount = 0
            For i = Me.spdMain.Sheets.Count - 1 To 1 Step -1
                Me.spdMain.Sheets.RemoveAt(1)
            Next

            '処理中ダイアログ起動
            MDL_LZ12_Main.m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ表示中"})

            ' The processing dialog lives in MDL_LZ12_Main.m_frmSyori, where GetDaityoData and
            ' ShowData also update it. It is closed below on success and by the Finally block on
            ' any other exit.
            MDL_LZ12_Main.m_frmSyori.SetBarValue(1, 0, 0)

            '商品台帳
            If Me.GetDaityoData < 0 Then Exit Sub
            If Me.ShowData() < 0 Then Exit Sub

            ' Scrolls the first product sheet to its top-left corner by activating column 1 and
            ' then column 0. When there is no product sheet, or it has no rows, the empty base
            ' sheet is shown instead.
            If Me.spdMain.ActiveSheetIndex > 0 AndAlso Me.spdMain.ActiveSheet.RowCount > 0 Then
                Me.spdMain.ActiveSheet.SetActiveCell(0, 1)
                Me.spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                Me.spdMain.ActiveSheet.SetActiveCell(0, 0)
                Me.spdMain.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            Else
                Me.spdMain.Sheets(0).Visible = True
                Me.spdMain.ActiveSheetIndex = 0
            End If


            '処理中ダイアログ閉じる-----
            FK01_FncToTopGamen(Me.Handle, strErr)
            MDL_LZ12_Main.m_frmSyori.Close()
            MDL_LZ12_Main.m_frmSyori = Nothing
            '---------------------------

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ' Hyoji makes F10 (print) and F11 (Excel output) usable, shows the grid and moves
            ' focus to it.
            SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                    & .GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                    & .GetMethod.Name
            End With
            Exit Sub
        Finally
            '処理中ダイアログを閉じる
            Try
                ' The dialog is still set only when the work exited before closing it above.
                ' Errors while closing it are ignored.
                If MDL_LZ12_Main.m_frmSyori IsNot Nothing Then
                    '表示フォームをフォアグラウンドにする
                    Dim strDummy As String = ""
                    FK01_FncToTopGamen(Me.Handle, strDummy)

                    MDL_LZ12_Main.m_frmSyori.Close()
                    MDL_LZ12_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strErr <> "" Then
                MessageBox.Show(strErr, "商品台帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' F5, F6, F8 and F9 do nothing on this screen, and SubChangeMode keeps them marked as out of
    ''' use in every mode.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
    End Sub

    Protected Overrides Sub SubF6Syori()

    End Sub

    Protected Overrides Sub SubF8Syori()
    End Sub

    Protected Overrides Sub SubF9Syori()
    End Sub

    '印刷
    Protected Overrides Sub SubF10Syori()
        ' Prints the ledger. It chooses a printer, makes it the default while the report is built,
        ' renders the report with PrintCommon(False), then shows a preview or prints directly
        ' according to chkPreview. The Finally block restores gstrDefaultPrinterNm as the default
        ' on every path.
        Dim strErr As String = ""

        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            FK01_WriteOpeLog("印刷", "期間: " & Me.txtKikanFr.Text & " ～ " & Me.txtKikanTo.Text & ", 商品コード: " & Me.txtHinCdFr.Text & " ～ " & Me.txtHinCdTo.Text)

            Dim strZenkaiPrinterName As String = ""
            Dim Wrk_PreView As Boolean = False
            Dim Wrk_Printer_WanPrinterNmMachinePlus As String = ""

            '前回プリンタ取得
            Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", strZenkaiPrinterName)

            Dim strSetPrinterName As String = ""
            ' Com02_CheckWanPrinter receives the last-used printer from the ini. When it returns
            ' empty, its second output is used instead. If both are empty, printing stops unless
            ' preview is on.
            strSetPrinterName = Com02_CheckWanPrinter(strZenkaiPrinterName, Wrk_Printer_WanPrinterNmMachinePlus, Wrk_PreView)

            If strSetPrinterName = "" Then
                strSetPrinterName = Wrk_Printer_WanPrinterNmMachinePlus
                If Me.chkPreview.Checked = False And strSetPrinterName = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & ControlChars.CrLf & _
                        "プリンタを設定してください", _
                            "商品台帳", MessageBoxButtons.OK)
                    Exit Sub
                End If
            End If

            '処理中はプリンタ名を指定
            Call FK01_SetDefaultPrinter(strSetPrinterName)
            ' On failure, PrintCommon may leave its processing dialog open; the Finally block
            ' below closes it.
            If PrintCommon(False, strErr) < 0 Then Exit Sub

            ' A single preview form serves both paths. It receives the title, a path under
            ' gstrMyTmpDirNm, the chosen printer and a True flag.
            Dim frm As New FRM_COM01_Preview("商品台帳", gstrMyTmpDirNm & "\商品台帳", strSetPrinterName, True)

            ' The document name must match the name PrintData passed to Report.Start.
            frm.SetDocument(XlsxReport1.GetDocument("商品台帳"))

            If chkPreview.Checked = True Then
                frm.ShowDialog(Me)
            Else
                frm.PrintDirect()
            End If

            frm.Dispose()
            frm = Nothing

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                    & .GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                    & .GetMethod.Name
            End With
            Exit Sub

        Finally
            ' This runs even when PrintCommon or the preview fails, so the temporary default
            ' printer is always switched back.
            Call FK01_SetDefaultPrinter(gstrDefaultPrinterNm)

            '処理中ダイアログを閉じる
            Try
                If MDL_LZ12_Main.m_frmSyori IsNot Nothing Then
                    '表示フォームをフォアグラウンドにする
                    Dim strDummy As String = ""
                    FK01_FncToTopGamen(Me.Handle, strDummy)

                    MDL_LZ12_Main.m_frmSyori.Close()
                    MDL_LZ12_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            '--------------------

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            'エラー表示------
            If strErr <> "" Then
                MessageBox.Show(strErr, "商品台帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            'エラー表示終了--
        End Try
    End Sub

    'エクセル出力
    Protected Overrides Sub SubF11Syori()
        ' Exports the grid to Excel through SetExceDirectOut, passing the condition text with one
        ' condition per line. It refuses to run when the active sheet has no rows.
        Dim strErr As String = ""

        Try

            ' This check runs before the form is disabled. The Finally block still runs afterwards
            ' and shows the message.
            If Me.spdMain.ActiveSheet.RowCount = 0 Then
                strErr = "出力するデータがありません"
                Exit Sub
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            FK01_WriteOpeLog("エクセル", "期間: " & Me.txtKikanFr.Text & " ～ " & Me.txtKikanTo.Text & ", 商品コード: " & Me.txtHinCdFr.Text & " ～ " & Me.txtHinCdTo.Text)

            ' Setting Length to 0 empties the shared StringBuilder before it is rebuilt.
            m_prtJoken.Length = 0

            ' AppendLine puts each condition on its own line here, whereas PrintCommon uses Append
            ' to build a single-line header.
            m_prtJoken.AppendLine("期間: " & Com06_DayFmt(MDL_LZ12_Main.m_Joken.KikanFr) & "～" & Com06_DayFmt(MDL_LZ12_Main.m_Joken.KikanTo) & " ")
            If MDL_LZ12_Main.m_Joken.ZaikoHyoji = ZaikoHyouji.EigyoZaiko Then
                m_prtJoken.AppendLine("在庫表示: 営業在庫 ")
            Else
                m_prtJoken.AppendLine("在庫表示: 帳簿在庫 ")
            End If
            m_prtJoken.AppendLine("倉庫: " & txtSoukoCd.Text & " " & lblSoukoNm.Text & " ")
            m_prtJoken.AppendLine("商品: " & txtHinCdFr.Text & " " & lblHinRmFr.Text & "～" & txtHinCdTo.Text & " " & lblHinRmTo.Text)
            Call SetExceDirectOut(Me, "商品台帳", Me.spdMain, m_prtJoken, strErr)

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                    & .GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                    & .GetMethod.Name
            End With
            Exit Sub
        Finally
            '処理中ダイアログを閉じる
            Try
                If MDL_LZ12_Main.m_frmSyori IsNot Nothing Then
                    '表示フォームをフォアグラウンドにする
                    Dim strDummy As String = ""
                    FK01_FncToTopGamen(Me.Handle, strDummy)

                    MDL_LZ12_Main.m_frmSyori.Close()
                    MDL_LZ12_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            'エラー表示------
            If strErr <> "" Then
                MessageBox.Show(strErr, "商品台帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            'エラー表示終了--
        End Try
    End Sub

    'PI_ForExcel False:印刷　True:エクセル出力
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Prepares and runs the report. It checks that the template file exists, opens the
        ' processing dialog, builds the single-line condition text for the header, sets the
        ' template layout fields from the stock view, and calls PrintData. On success it closes
        ' the dialog and returns 0. On failure it returns -255 and leaves any opened dialog for
        ' the caller's Finally block to close.
        Dim nRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            '帳票ファイル存在チェック
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & ControlChars.CrLf & _
                            "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If


            '処理中ダイアログ起動
            MDL_LZ12_Main.m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ出力中"})

            MDL_LZ12_Main.m_frmSyori.SetBarValue(1, 0, 0)

            m_prtJoken.Length = 0
            m_prtJoken.Append("期間: " & Com06_DayFmt(MDL_LZ12_Main.m_Joken.KikanFr) & "～" & Com06_DayFmt(MDL_LZ12_Main.m_Joken.KikanTo) & " ")
            If MDL_LZ12_Main.m_Joken.ZaikoHyoji = ZaikoHyouji.EigyoZaiko Then
                m_prtJoken.Append("在庫表示: 営業在庫 ")
            Else
                m_prtJoken.Append("在庫表示: 帳簿在庫 ")
            End If
            m_prtJoken.Append("倉庫: " & Me.txtSoukoCd.Text & " " & Me.lblSoukoNm.Text & " ")
            m_prtJoken.Append("商品: " & Me.txtHinCdFr.Text & " " & Me.lblHinRmFr.Text & "～" & Me.txtHinCdTo.Text & " " & Me.lblHinRmTo.Text)

            ' Start row 9 and one row per record match C_DSN_START_ROW and C_DSN_ROWS. The column
            ' count and design sheet follow ZaikoHyoji.
            m_Design_StartRow = 9
            m_Design_Rows = 1
            m_Design_PageRow = C_DSN_PAGEROW

            If MDL_LZ12_Main.m_Joken.ZaikoHyoji = ZaikoHyouji.EigyoZaiko Then
                m_Design_Cols = C_DSN_COLS_EIGYO
                m_Design_ShtNm = C_XLS_SHEET_NM_EIGYO
            Else
                m_Design_Cols = C_DSN_COLS_TYOBO
                m_Design_ShtNm = C_XLS_SHEET_NM_TYOBO
            End If

            If PrintData(PI_ForExcel) < 0 Then
                Exit Try
            End If

            '表示フォームをフォアグラウンドにする
            FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)

            MDL_LZ12_Main.m_frmSyori.Close()
            MDL_LZ12_Main.m_frmSyori = Nothing
            nRtn = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                    & .GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                    & .GetMethod.Name
            End With
            Exit Try
        End Try

        Return nRtn
    End Function

    '画面モード制御
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        ' Sets the panel visibility and function-key states for the mode, then records the mode in
        ' m_mode. Only Hyoji makes F10 and F11 usable and shows the grid. InitErr hides the input
        ' panel, and Init shows it.
        Dim strErr As String = ""

        Try

            Select Case PI_Mode
                Case MyMode.InitErr
                    Me.pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                Case MyMode.Init
                    Me.pnl1.Visible = True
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
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                    Me.spdMain.Visible = True
                    Me.ActiveControl = Me.spdMain
                Case Else
                    strErr = "入力パラメータが不正です。" & ControlChars.CrLf & _
                             "PI_Mode = " & CInt(PI_Mode) & "  SubChangeModeプロシージャ"
            End Select
            m_mode = PI_Mode

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                    & .GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                    & .GetMethod.Name
            End With
            Exit Sub
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "商品台帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' After the From code loses focus, To is raised to match From whenever To sorts lower as text,
    ''' and the name label is copied too. An empty To always sorts lower, so entering only From sets
    ''' both ends to the same product.
    ''' </summary>
    Private Sub txtHinCdFr_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHinCdFr.Validated
        If Me.txtHinCdTo.Text < Me.txtHinCdFr.Text Then
            Me.txtHinCdTo.Text = Me.txtHinCdFr.Text
            Me.lblHinRmTo.Text = Me.lblHinRmFr.Text
        End If
    End Sub

    '前回起動時条件区分を変数に代入
    Private Function ReadIni() As Integer
        ' Loads the saved condition flags into m_Joken. A missing or unreadable key gives the
        ' default. NskData is True unless the key holds "0". ZaikoHyoji is EigyoZaiko only for "1"
        ' and CyoboZaiko otherwise. Every other flag is True only for "1".
        Dim strErr As String = ""
        Dim strBuf As String = ""
        Dim nRtn As Integer = -255

        Try
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "NskData", strBuf) = 0 And strBuf = "0" Then
                MDL_LZ12_Main.m_Joken.NskData = False
            Else
                MDL_LZ12_Main.m_Joken.NskData = True
            End If

            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", strBuf) = 0 And strBuf = "1" Then
                MDL_LZ12_Main.m_Joken.Jogai_Hassei0 = True
            Else
                MDL_LZ12_Main.m_Joken.Jogai_Hassei0 = False
            End If
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Jogai_StartZan0", strBuf) = 0 And strBuf = "1" Then
                MDL_LZ12_Main.m_Joken.Jogai_StartZan0 = True
            Else
                MDL_LZ12_Main.m_Joken.Jogai_StartZan0 = False
            End If
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Jogai_EndZan0", strBuf) = 0 And strBuf = "1" Then
                MDL_LZ12_Main.m_Joken.Jogai_EndZan0 = True
            Else
                MDL_LZ12_Main.m_Joken.Jogai_EndZan0 = False
            End If
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Jogai_All0", strBuf) = 0 And strBuf = "1" Then
                MDL_LZ12_Main.m_Joken.Jogai_All0 = True
            Else
                MDL_LZ12_Main.m_Joken.Jogai_All0 = False
            End If
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZaikoHyoji", strBuf) = 0 And strBuf = "1" Then
                MDL_LZ12_Main.m_Joken.ZaikoHyoji = ZaikoHyouji.EigyoZaiko
            Else
                MDL_LZ12_Main.m_Joken.ZaikoHyoji = ZaikoHyouji.CyoboZaiko
            End If
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Fukumu_ZaikoYouhi_NotNeed", strBuf) = 0 And strBuf = "1" Then
                MDL_LZ12_Main.m_Joken.Fukumu_ZaikoYouhi_NotNeed = True
            Else
                MDL_LZ12_Main.m_Joken.Fukumu_ZaikoYouhi_NotNeed = False
            End If
            nRtn = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                    & .GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                    & .GetMethod.Name
            End With
            Exit Try
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "商品台帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRtn
    End Function

    '今回の条件区分を出力
    Private Function WriteIni() As Integer
        ' Saves the same keys ReadIni reads, as "1" or "0". ZaikoHyoji is written as "1" for
        ' EigyoZaiko, which is the value ReadIni maps back to EigyoZaiko.
        Dim strErr As String = ""
        Dim nRtn As Integer = -255

        Try
            If MDL_LZ12_Main.m_Joken.NskData = True Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "NskData", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "NskData", "0")
            End If
            If MDL_LZ12_Main.m_Joken.Jogai_Hassei0 = True Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", "0")
            End If
            If MDL_LZ12_Main.m_Joken.Jogai_StartZan0 = True Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_StartZan0", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_StartZan0", "0")
            End If
            If MDL_LZ12_Main.m_Joken.Jogai_EndZan0 = True Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_EndZan0", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_EndZan0", "0")
            End If
            If MDL_LZ12_Main.m_Joken.Jogai_All0 = True Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_All0", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Jogai_All0", "0")
            End If
            If MDL_LZ12_Main.m_Joken.ZaikoHyoji = ZaikoHyouji.EigyoZaiko Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "ZaikoHyoji", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "ZaikoHyoji", "0")
            End If
            If MDL_LZ12_Main.m_Joken.Fukumu_ZaikoYouhi_NotNeed = True Then
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Fukumu_ZaikoYouhi_NotNeed", "1")
            Else
                Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Fukumu_ZaikoYouhi_NotNeed", "0")
            End If

            nRtn = 0
        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                    & .GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                    & .GetMethod.Name

            End With
            Exit Try

        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "商品台帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRtn
    End Function

    Private Function GetDaityoData() As Integer
        ' Copies the screen conditions into m_Joken, including casting the cboHinNarabi index
        ' directly to HinNarabi. It refills m_ds through MDL_LZ12_001.GetData and m_dsZan through
        ' GetZandaka, checking for a cancel after each, then adds three marker columns to the
        ' detail table. Returns 0, or -255 after showing a message.
        Dim strErr As String = ""
        Dim nRtn As Integer = -255
        Dim tbl As DataTable
        Dim i As Integer
        Try

            '条件の代入
            MDL_LZ12_Main.m_Joken.HinJun = CType(Me.cboHinNarabi.SelectedIndex, HinNarabi)
            MDL_LZ12_Main.m_Joken.KikanFr = Trim(Me.txtKikanFr.Text)
            MDL_LZ12_Main.m_Joken.KikanTo = Trim(Me.txtKikanTo.Text)
            MDL_LZ12_Main.m_Joken.SoukoCd = Trim(Me.txtSoukoCd.Text)
            MDL_LZ12_Main.m_Joken.HinCdFr = Trim(Me.txtHinCdFr.Text)
            MDL_LZ12_Main.m_Joken.HinCdTo = Trim(Me.txtHinCdTo.Text)
            If Me.radCyoboZaiko.Checked = True Then
                MDL_LZ12_Main.m_Joken.ZaikoHyoji = ZaikoHyouji.CyoboZaiko
            Else
                MDL_LZ12_Main.m_Joken.ZaikoHyoji = ZaikoHyouji.EigyoZaiko
            End If


            MDL_LZ12_Main.m_frmSyori.SetBarValue(2, 0, 0)
            ' The previous datasets are disposed before being refilled, so each search starts from
            ' new tables.
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If

            m_ds = New DataSet

            If MDL_LZ12_001.GetData(m_ds, strErr) < 0 Then
                Exit Try
            End If

            MDL_LZ12_Main.m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If MDL_LZ12_Main.m_frmSyori.CancelClicked Then
                strErr = "処理を中止しました。"
                Exit Try
            End If

            If m_dsZan IsNot Nothing Then
                m_dsZan.Dispose()
                m_dsZan = Nothing
            End If
            m_dsZan = New DataSet

            If MDL_LZ12_001.GetZandaka(m_dsZan, strErr) < 0 Then
                Exit Try
            End If

            MDL_LZ12_Main.m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If MDL_LZ12_Main.m_frmSyori.CancelClicked Then
                strErr = "処理を中止しました。"
                Exit Try
            End If

            '日付・伝票の先頭行、日付の最終行の印を付ける
            tbl = m_ds.Tables(0)
            ' The markers are added only when rows exist. ShowData and PrintData read them only
            ' from rows they found in m_ds, so an empty table never needs them.
            If tbl.Rows.Count > 0 Then
                ' The marker columns are typed String. By the end of the loop below, every row
                ' holds a value in each of the three columns, so later CStr calls never meet
                ' DBNull.
                tbl.Columns.Add(New DataColumn("YMD_FIRST_LINE", System.Type.GetType("System.String")))
                tbl.Rows(0).Item("YMD_FIRST_LINE") = "1"
                tbl.Columns.Add(New DataColumn("YMD_LAST_LINE", System.Type.GetType("System.String")))
                tbl.Rows(tbl.Rows.Count - 1).Item("YMD_LAST_LINE") = "1"
                tbl.Columns.Add(New DataColumn("DEN_FIRST_LINE", System.Type.GetType("System.String")))
                tbl.Rows(0).Item("DEN_FIRST_LINE") = "1"
                ' Each row is compared with the row before it. If the warehouse, product and YMD
                ' are the same, this row's YMD_FIRST_LINE and the previous row's YMD_LAST_LINE are
                ' cleared; if any of them changes, both are set. If the warehouse, product,
                ' DATA_TYPE and DATA_NO are the same, DEN_FIRST_LINE is cleared. Example: three
                ' rows of one product, the first two sharing a date, give YMD_FIRST_LINE 1, "", 1
                ' and YMD_LAST_LINE "", 1, 1.
                For i = 1 To tbl.Rows.Count - 1
                    If CStr(tbl.Rows(i - 1).Item("SOUKO_CD")) = CStr(tbl.Rows(i).Item("SOUKO_CD")) And CStr(tbl.Rows(i - 1).Item("HIN_CD")) = CStr(tbl.Rows(i).Item("HIN_CD")) And CStr(tbl.Rows(i - 1).Item("YMD")) = CStr(tbl.Rows(i).Item("YMD")) Then
                        tbl.Rows(i).Item("YMD_FIRST_LINE") = ""
                        tbl.Rows(i - 1).Item("YMD_LAST_LINE") = ""
                    Else
                        tbl.Rows(i).Item("YMD_FIRST_LINE") = "1"
                        tbl.Rows(i - 1).Item("YMD_LAST_LINE") = "1"
                    End If
                    If CStr(tbl.Rows(i - 1).Item("SOUKO_CD")) = CStr(tbl.Rows(i).Item("SOUKO_CD")) And CStr(tbl.Rows(i - 1).Item("HIN_CD")) = CStr(tbl.Rows(i).Item("HIN_CD")) And CStr(tbl.Rows(i - 1).Item("DATA_TYPE")) = CStr(tbl.Rows(i).Item("DATA_TYPE")) And CStr(tbl.Rows(i - 1).Item("DATA_NO")) = CStr(tbl.Rows(i).Item("DATA_NO")) Then
                        tbl.Rows(i).Item("DEN_FIRST_LINE") = ""
                    Else
                        tbl.Rows(i).Item("DEN_FIRST_LINE") = "1"
                    End If
                Next
            End If
            nRtn = 0

        Catch ex As Exception
            With New System.Diagnostics.StackTrace().GetFrame(0)
                strErr = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                    & .GetMethod.ReflectedType.ToString & ControlChars.CrLf _
                    & .GetMethod.Name

            End With
            Exit Try

        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "商品台帳", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return nRtn
    End Function

#End Region

End Class
