' Lists one HIN_CD's history over a range of months in a FarPoint spread, totals its amounts and
' day-weighted quantities, opens the D11 or D61 input program for a double-clicked row, and prints
' through an XlsxReport1 template or exports to Excel. The constructor restores ini settings,
' registers spread styles and reads launch permissions; Load then enters Init mode. A search runs
' FncErrCheck, GetRirekiData and ShowData, and ShowData fills rows through AddRowMeisai and
' AddRowHinKei, which accumulate into m_hinKei. Printing runs PrintCommon, PrintData,
' PrintRowMeisai, sharing m_xlsOutRowCount and the m_Design_* fields with KaiPage and the border
' functions, so PrintCommon sets those fields first.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win
Imports System.Text

''' <summary>
''' The Overrides below for SubF5Syori to SubF11Syori replace hooks declared in FRM_COM01_001; only
''' the F10 and F11 overrides do any work here, and SubChangeMode enables only those two keys once a
''' list is shown.
''' </summary>
Public Class FRM_LZ15_001
    Inherits FRM_COM01_001

#Region "定数定義"
    '---------------------------------------------------------------
    'Spreadスタイル
    Private Const C_STYLENAME_TEXT As String = "styText"                           'TEXT編集不可スタイル
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"                 'TEXT右詰編集不可スタイル
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"               'TEXT中央寄せ編集不可スタイル
    ''' <summary>
    ''' KIN, TANKA and SUR are all registered through AddNamedStyle_Currency with the same range and
    ''' flags; they differ only in the third argument, 0 for KIN and gKetaTANKA_SYOSU_DISP or
    ''' gKetaSUR_SYOSU_DISP for the other two.
    ''' </summary>
    Private Const C_STYLENAME_KIN As String = "styKin"                              '金額編集不可スタイル
    Private Const C_STYLENAME_TANKA As String = "styTanka"                          '単価編集不可スタイル
    Private Const C_STYLENAME_SUR As String = "stySur"                          '数量編集不可スタイル

    Private Const C_SPD_ROWS As Integer = 1                     'クリアー/可変行域で挿入する行数
    '---------------------------------------------------------------
    'ほかのプロセスに影響を与える定数定義
    '売上入力・修理入力
    Private Const C_URIINP_PGID As String = "D11"               '売上入力のＰＧＩＤ
    Private Const C_URIINP_EXENAME As String = "FkHb_D11.exe"   '売上入力の実行モジュール名
    Private Const C_SYUINP_PGID As String = "D61"               '修理入力のＰＧＩＤ
    Private Const C_SYUINP_EXENAME As String = "FkHb_D61.exe"   '修理入力の実行モジュール名


    ''' <summary>
    ''' Serves as the caption of every message box, the report name passed to GetDocument, the
    ''' preview caption, and, through m_Design_ShtNm, the name of the design sheet that PrintData
    ''' starts pages from.
    ''' </summary>
    Private Const C_XLS_SHEET_NM As String = "商品履歴"  'EXCEL:タイトル

    'スプレッドからエクセルを出力する時の設定
    Private Const C_DSN_START_ROW As Integer = 9                        'Excel用設計書の開始行(B1が0行0列)
    Private Const C_DSN_ROWS As Integer = 1                        'Excel用設計書の行数
    ''' <summary>
    ''' 13 equals the number of visible spread columns, HaitYmd through NounyuNm1, and sets the
    ''' right edge used by PrintKeisen and PrintKeiKeisen.
    ''' </summary>
    Private Const C_DSN_COLS As Integer = 13                       'Excel用設計書の列数
    Private Const C_DSN_PAGEROW As Integer = 57                       'Excel用設計書の印字最終行


    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"                                      'エクセルマクロNme
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"                             'エクセルマクロNme


    '---------------------------------------------------------------

#End Region

#Region "構造体宣言"
    '---------------------------------------------------------------
    Public Structure KeiStruct
        ''' <summary>
        ''' Sum of the per-row NissuNobe values, which only "0R" rows contribute.
        ''' </summary>
        Dim NissuKei As Decimal         '稼働日数
        ''' <summary>
        ''' Sum over each day of the computed stock level, built in ShowData only when cCalKado is
        ''' 1.
        ''' </summary>
        Dim ChoboSurKei As Decimal     '在庫帳簿数量
        Dim KinKei As Decimal           '金額
        Dim SyuriKinKei As Decimal           '修理金額
        ''' <summary>
        ''' Scratch sum of ZEIOFF for the current "0R" row; AddRowMeisai zeroes it after each use so
        ''' rows do not carry amounts into each other.
        ''' </summary>
        Dim Kin As Decimal           '金額

        Public Sub Initialize()
            NissuKei = 0
            ChoboSurKei = 0
            KinKei = 0
            SyuriKinKei = 0
            Kin = 0
        End Sub
    End Structure
    '---------------------------------------------------------------
    Public Structure JokenInzi
        Dim HinCd As String
        Dim HinRm As String

        Public Sub Initialize()
            HinCd = ""
            HinRm = ""
        End Sub
    End Structure


#End Region

#Region "列挙変数宣言（メイン画面）"

    ''' <summary>
    ''' Column indexes of the spread sheet; ListEnd equals the column count, 16. DataType, DataNo
    ''' and HinCd are hidden in SetSpdDefine and only carry the keys that the double-click handler
    ''' reads.
    ''' </summary>
    Private Enum enmCol
        HaitYmd = 0          '00.納品日
        Syubetu              '01.種別
        SakiRm               '02.得意先/修理先
        HenkYmd              '03.最終返却日
        HenkState              '04.返却済
        DenNo
        Sur
        HenSur
        NissuNobe
        Tanka
        Kin
        SyuriKin
        NounyuNm1
        ''' <summary>
        ''' Holds the DATA_TYPE value, "1H", "0R" or "2S", which picks the program to launch on
        ''' double-click and selects the branches in AddRowMeisai.
        ''' </summary>
        DataType
        DataNo
        HinCd
        ListEnd             'リスト最終列 + 1
    End Enum


#End Region

#Region "変数定義"
    '---------------------------------------------------------------
    Private m_mode As MyMode                 'フォームの動作モード
    Private m_hinKei As KeiStruct
    ''' <summary>
    ''' Permission values filled by FK01_GetKengen in the constructor; the double-click handler
    ''' launches only when FK01_Kengen_CanEdit or FK01_Kengen_CanSyokai accepts them.
    ''' </summary>
    Private m_nKyokaKbn_UriInp As Integer       '売上入力の許可区分
    Private m_nKyokaKbn_SyuInp As Integer       '修理入力の許可区分

    Private m_exePath_UriInp As String       '売上入力の実行ファイルのパス
    Private m_exePath_SyuInp As String       '修理入力の実行ファイルのパス

    ''' <summary>
    ''' Rows appended per AddSpdRow call and the FrozenTrailingRowCount applied in ShowData;
    ''' ShowData sets it to 1 before building any row.
    ''' </summary>
    Private m_spdRows As Integer              '挿入する行数

    ''' <summary>
    ''' Rebuilt before each output, as one line in PrintCommon and as two AppendLine lines in
    ''' SubF11Syori, and written into the **条件 cell of every printed page.
    ''' </summary>
    Private m_prtJoken As New StringBuilder      '条件表示
    ''' <summary>
    ''' Detail rows written on the current report page; PrintRowMeisai adds m_Design_Rows after each
    ''' row, KaiPage resets it to 0 on a page break, and the row offset and border rows are computed
    ''' from it.
    ''' </summary>
    Private m_xlsOutRowCount As Integer         'Excel出力行数

    ''' <summary>
    ''' InitErr and Init show the condition panel state with every function key disabled; Hyoji
    ''' shows the spread and enables F10 and F11.
    ''' </summary>
    Private Enum MyMode
        InitErr = 0
        Init = 1
        Hyoji
    End Enum

    ''' <summary>
    ''' Template file name, composed in the constructor and looked up under gstrXlsDirNm by
    ''' PrintCommon and PrintData.
    ''' </summary>
    Public m_ExcelTemplateNm As String

    ''' <summary>
    ''' These five fields are copied from the C_DSN_* constants and the sheet name in PrintCommon;
    ''' KaiPage, PrintRowMeisai and the border functions read them, so they must be set before
    ''' PrintData runs.
    ''' </summary>
    Private m_Design_StartRow As Integer           '設計書開始行インデックス
    Private m_Design_Rows As Integer               '設計書の行数
    Private m_Design_Cols As Integer               '設計書の列数
    Private m_Design_PageRow As Integer             '設計書の印字最終行インデックス
    Private m_Design_ShtNm As String               '設計書名

    ''' <summary>
    ''' Set by txtHinCd_Validated to 1 unless the item's ZAIKO_YOUHI is NotNeed; GetRirekiData
    ''' enables the stock-day calculation only when this is 1 and chkCalKado is checked.
    ''' </summary>
    Private m_ZaikoKbn As Integer

#End Region

    ''' <summary>
    ''' Prepares the condition screen; any error message collected here is shown in Finally and sets
    ''' DialogResult to Abort.
    ''' </summary>
    Public Sub New()

        '　フォーム初期化処理を記述する
        Call InitializeComponent()

        Dim strMsg As String = ""
        Dim strWk As String = ""

        Try
            '共通部 初期処理（条件指定画面サイズ設定処理含む）
            Me.Text = Me.lblFrmTitle.Text       'タイトルの設定

            Me.pnl1.Visible = False
            Me.pnl1.Dock = DockStyle.Fill

            '前回の画面サイズを復元（内容によってチェック内容、処理を変更）
            If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strWk) = 0) And (strWk <> "") Then
                ' FormClosing writes the state with the same CType conversion to String, so this
                ' comparison matches what was saved.
                If strWk = CType(FormWindowState.Maximized, String) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strWk = CType(FormWindowState.Minimized, String) Then
                    'Minimizedの時は起動時の画面サイズをそのまま使うこととする
                Else
                    ' Each dimension is applied on its own, so a missing key keeps only that one
                    ' dimension at its designer value.
                    If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWk) = 0) And (strWk <> "") Then Me.Width = CType(strWk, Integer)
                    If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWk) = 0) And (strWk <> "") Then Me.Height = CType(strWk, Integer)
                    If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strWk) = 0) And (strWk <> "") Then Me.Top = CType(strWk, Integer)
                    If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWk) = 0) And (strWk <> "") Then Me.Left = CType(strWk, Integer)
                End If
            End If

            '印刷プレビューを有にする・しない（既定値は有にする）
            If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", strWk) = 0) And (strWk = "0") Then
                Me.chkPreview.Checked = False
            Else
                Me.chkPreview.Checked = True
            End If

            ' Same rule as Preview: only an explicit "0" unchecks the box; a missing key or failed
            ' read leaves it checked.
            If (Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "CalKado", strWk) = 0) And (strWk = "0") Then
                Me.chkCalKado.Checked = False
            Else
                Me.chkCalKado.Checked = True
            End If

            ' The resulting name is "FkHb_ListFmt", gstrPgID, "_", gstrPgNm and ".xlsx" joined;
            ' PrintCommon refuses to print when this file is absent.
            m_ExcelTemplateNm = "FkHb_ListFmt" + gstrPgID + "_" + gstrPgNm + ".xlsx"

            '印刷条件構造体の初期化
            m_Joken.Initialize()

            'iniファイルから各項目の既定値取得
            Call ReadIni()

            '印刷条件入力時の背景・処理ステータス部分を隠し、その分のサイズ変更を行う
            Me.pnl1.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()

            '明細行を非表示にする
            Me.spdMain.Visible = False

            '明細部を画面の大きさからはみ出さないようにする（条件入力部の設定が全て終わってから実行）
            Me.spdMain.Dock = DockStyle.Fill

            ' SetSpdDefine shows its own message on failure, so the strMsg here stays empty and
            ' the form is not set to Abort, but the permission and path steps below are skipped.
            If SetSpdDefine() <> 0 Then Exit Sub

            '売上入力の起動権限の取得
            If FK01.FK01_GetKengen(C_URIINP_PGID, gstrInpMan, m_nKyokaKbn_UriInp, strMsg) <> 0 Then Exit Sub
            ' On a failed permission lookup FK01_GetKengen fills strMsg through ByRef, Finally
            ' shows it and sets Abort; the path is built only after the lookup succeeds.
            Call Com05_PathBuild(gstrExeDirNm, C_URIINP_EXENAME, m_exePath_UriInp)

            '修理入力の起動権限の取得
            If FK01.FK01_GetKengen(C_SYUINP_PGID, gstrInpMan, m_nKyokaKbn_SyuInp, strMsg) <> 0 Then Exit Sub
            Call Com05_PathBuild(gstrExeDirNm, C_SYUINP_EXENAME, m_exePath_SyuInp)

            Me.txtHinCd.Text = ""
            txtHinCd.CdCheck()

            ' Both ends are capped at today. The From default is eleven months back, so with today
            ' in month M the window runs from M-11 to M, twelve months inclusive, and the
            ' six-digit text lets FncErrCheck compare the two ends as strings.
            Me.txtKikanFr.orgMaxValue = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            Me.txtKikanFr.Text = Now.AddMonths(-11).ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            Me.txtKikanTo.orgMaxValue = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            Me.txtKikanTo.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            ' These labels are filled later by ShowData (ratio and day totals) and by
            ' txtHinCd_Validated (acquisition date, price and life).
            Me.lblKadoRitu.Text = ""
            Me.lblKadoNissu.Text = ""
            Me.lblZaikoNissu.Text = ""

            Me.lblSyutokuYmd.Text = ""
            Me.lblSyutokuKin.Text = ""
            Me.lblTaiyoNensu.Text = ""

            Me.lblMsg.Text = ""


        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the method creating it, so the message names this
            ' constructor along with the exception text.
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

#Region "初期処理"

    '****************************************************************************
    '　機能：フォームが開かれる時の初期処理
    '　備考：
    '****************************************************************************
    Private Sub FRM_LZ15_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any failure here leaves strMsg non-empty, and Finally then shows it and switches to
        ' InitErr.
        Dim strMsg As String = ""

        Try
            'アクティブPGへのフォーム情報登録
            If FK01.FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsg) < 0 Then Exit Sub

            'フォームへのコントロール追加
            Call CtlDef.SetShortcuts(Me, Me.GcShortcut1, Nothing, True)

            'ボタン配置とかの初期化
            SubChangeMode(MyMode.Init)
        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' InitErr hides pnl1 and disables F5 to F11, leaving the form with nothing to
                ' operate.
                SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

    Private Sub FRM_LZ15_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Logs the close and then stores size, position and checkbox states under Me.Name, the
        ' same keys the constructor reads on the next start.
        Call FK01.FK01_WriteOpeLog("終了", "")

        '前回サイズ配置を記録
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CType(Me.WindowState, String))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CType(Me.Width, String))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CType(Me.Height, String))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CType(Me.Top, String))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CType(Me.Left, String))

        '印刷プレビュー
        If Me.chkPreview.Checked = True Then
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        ' Stored as "1" or "0"; the constructor unchecks the box only for "0".
        If Me.chkCalKado.Checked = True Then
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "CalKado", "1")
        Else
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "CalKado", "0")
        End If

        'iniファイル書き込み
        Call WriteIni()
    End Sub

    ''' <summary>
    ''' Turns the rows GetRirekiData loaded into spread rows plus a total row and fills the ratio
    ''' labels. Returns 0 on success; -255 on no data or error, in which case btnSearch stops and
    ''' the spread stays hidden.
    ''' </summary>
    Private Function ShowData() As Integer
        Dim strMsg As String = ""
        ShowData = -255               '関数戻り値

        Try

            ' AddSpdRow appends m_spdRows rows and the frozen trailing count below uses it too, so
            ' it must be 1 before any row is added.
            m_spdRows = 1

            Dim Sht As SheetView = spdMain.ActiveSheet

            m_frmSyori.SetBarValue(m_dtMain.Rows.Count, 0, 0)

            '各データテーブル内のデータをソート(条件にて変更)

            Dim dr() As DataRow = m_dtMain.Select("", "HIN_CD, HAIT_YMD, DATA_TYPE, " _
                                                   & " HENK_YMD,　DEN_NO")
            ' No rows at all: the message is shown here and the function returns -255 with no
            ' total row.
            If dr.Length = 0 Then
                MessageBox.Show("一覧に出力するデータが存在しません", C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            End If

            ' Totals start from zero on each search because m_hinKei is a form field that outlives
            ' previous runs.
            m_hinKei.Initialize()

            ' A row is listed when it was returned on or after KikanFr or still has unreturned
            ' quantity, and was delivered on or before KikanTo. Dates are yyyyMMdd strings, so
            ' string order is date order. Example: delivered before the range and returned inside
            ' it, listed; fully returned before KikanFr, skipped.
            For i As Integer = 0 To dr.Length - 1
                Dim drMeisai As DataRow = dr(i)

                If CStr(drMeisai.Item("HENK_YMD")).Trim >= m_Joken.KikanFr Or _
                    CDec(drMeisai.Item("SUR")) - CDec(drMeisai.Item("HENK_SUR")) > 0 Then
                    If CStr(drMeisai.Item("HAIT_YMD")).Trim <= m_Joken.KikanTo Then
                        If AddRowMeisai(drMeisai, strMsg) < 0 Then Exit Function
                    End If
                End If

            Next

            ' The total row is added after every detail, so it is always the last row; the frozen
            ' trailing row and PrintRowMeisai's last-row check rely on that.
            If AddRowHinKei(strMsg) < 0 Then Exit Function

            lblKadoNissu.Text = m_hinKei.NissuKei.ToString("#,##0") + " 日"

            ' 在庫帳簿数量計算
            If m_Joken.cCalKado = 1 Then
                Dim strChobos As String = ""
                Dim decSurChobos As Decimal = 0
                Dim strWk As String = ""

                ' ChoboSurKei becomes the sum, over every day from the stock start (clipped to
                ' KikanFr) to m_strKikanTo, of the starting quantity plus all RUI_SUR movements up
                ' to that day, per SOUKO_CD row. Example: ST_KAZN_SUR 5 over three days with +2 on
                ' day two gives 5 + 7 + 7 = 19.
                m_hinKei.ChoboSurKei = 0
                Dim drChobo() As DataRow
                ' One row per SOUKO_CD for the typed item; each warehouse's contribution is added
                ' separately.
                drChobo = m_dtKadoKaishi.Select("HIN_CD = '" & Me.txtHinCd.Text.Trim & "'", "SOUKO_CD, HIN_CD ")
                If drChobo.Length > 0 Then
                    For k As Integer = 0 To drChobo.Length - 1
                        ' A stock start before KikanFr is clipped to KikanFr; one after
                        ' m_strKikanTo adds nothing and the row is skipped.
                        strChobos = CStr(drChobo(k).Item("ST_KAZN_YMD"))
                        decSurChobos = CDec(drChobo(k).Item("ST_KAZN_SUR"))

                        '在庫帳簿数量を設定
                        If strChobos < m_Joken.KikanFr Then
                            strWk = m_Joken.KikanFr
                        ElseIf strChobos > m_strKikanTo Then
                            Continue For
                        Else
                            strWk = strChobos
                        End If
                        ' The chosen start string goes through Com06_99toDD before being parsed,
                        ' as every date string here does.
                        strWk = Com06_99toDD(strWk)

                        ' DateDiff plus the 0 lower bound makes the loop inclusive of both ends:
                        ' start and end on the same day runs once.
                        For y As Long = 0 To DateDiff(DateInterval.Day, Com06_ToDate(strWk, DATESTR_TYPE.YMD), Com06_ToDate(m_strKikanTo, DATESTR_TYPE.YMD))
                            ' Both branches add the starting quantity, because rows past
                            ' m_strKikanTo were skipped by Continue For above, so every day counts
                            ' it once.
                            If strChobos < m_Joken.KikanFr Then
                                m_hinKei.ChoboSurKei = m_hinKei.ChoboSurKei + decSurChobos
                            ElseIf strChobos <= m_strKikanTo Then
                                m_hinKei.ChoboSurKei = m_hinKei.ChoboSurKei + decSurChobos
                            End If
                            Dim dateWork As Date
                            Dim drRui() As DataRow
                            ' Each day re-sums every movement up to that day, so a movement on day
                            ' d is counted on every day from d to the end, giving the stock level
                            ' for that day.
                            dateWork = Com06_ToDate(strWk, DATESTR_TYPE.YMD).AddDays(y)
                            '在庫の推移を設定
                            drRui = m_dtKadoRui.Select("SOUKO_CD = '" & CStr(drChobo(k).Item("SOUKO_CD")) & "' AND HIN_CD = '" & Me.txtHinCd.Text.Trim & "' AND INOUT_YMD <= '" & dateWork.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "'", "INOUT_YMD")
                            If drRui.Length <> 0 Then
                                For n As Integer = 0 To drRui.Length - 1
                                    m_hinKei.ChoboSurKei = m_hinKei.ChoboSurKei + CDec(drRui(n).Item("RUI_SUR"))
                                Next
                            End If
                        Next
                    Next
                Else
                    ' No starting rows for the item leaves the total at zero, which the ratio code
                    ' below shows as "0%".
                    m_hinKei.ChoboSurKei = 0
                End If
            End If


            If m_Joken.cCalKado = 1 Then
                ' The zero check keeps the division below from running with a zero divisor.
                If m_hinKei.ChoboSurKei = 0 Then
                    lblKadoRitu.Text = "0%"
                Else
                    ' Ratio = NissuKei / ChoboSurKei × 100, passed through COM07_RoundDecimal.
                    ' Example: 150 operating days over 600 stock days gives 25, shown as "25%".
                    Dim decWork As Decimal = CDec(Com07.COM07_RoundDecimal(m_hinKei.NissuKei / m_hinKei.ChoboSurKei * 100, 1, Com07.Com07_RoundKbn.UpDown, False))
                    lblKadoRitu.Text = decWork & "%"
                End If
                ' Shown only when cCalKado is 1; otherwise both labels are blanked so an earlier
                ' search's values do not remain.
                lblZaikoNissu.Text = m_hinKei.ChoboSurKei.ToString("#,##0") + " 日"

            Else
                lblKadoRitu.Text = ""
                lblZaikoNissu.Text = ""
            End If

            '見出し行設定（固定行数設定）
            For lpRow As Integer = 0 To spdMain.Sheets.Count - 1        '固定行を設定

                ' Keeps the last row, the total added by AddRowHinKei, pinned at the bottom of
                ' every sheet while scrolling.
                spdMain.Sheets(lpRow).FrozenTrailingRowCount = m_spdRows
            Next

            ' Sheet 0 is hidden and index 1 made active; btnSearch checks the result and shows
            ' sheet 0 again when the active sheet has no rows.
            spdMain.Sheets(0).Visible = False
            spdMain.ActiveSheetIndex = 1

            Return 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

#End Region


#Region "スプレッド表示"

    '********************************************************************************
    '　機能：初期動作　スプレッド関連の設定を行う
    '　引数：
    '　戻値：  0=正常終了、-255=エラー
    '　備考：
    '********************************************************************************
    Private Function SetSpdDefine() As Integer

        ' Returns 0 on success and -255 after showing its own message if any style registration
        ' fails.
        Dim strMsg As String = ""
        SetSpdDefine = -255               '関数戻り値

        Try

            'スプレッド初期化

            With spdMain

                ' The remaining settings apply to sheet 0, the only sheet that survives
                ' btnSearch's clearing.
                .TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Bottom   'タブの位置（エクセルと同じ位置）

                Call SpdComm.SetFocusIndicator(spdMain)         'セルフォーカスの外観変更（フォーカスのあるセル枠を太くする）

                Call SpdComm.ChangeInputmap(spdMain)            'IMEオフ対応のため
                .Sheets(0).ReferenceStyle = ReferenceStyle.R1C1
                .Sheets(0).OperationMode = OperationMode.Normal
                .Sheets(0).RowHeader.Visible = False

                '---------------------------------------------------
                'スタイルを登録（グリーン系）
                If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, strMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Function               'TEXTスタイル（左詰）
                ' Each registration returns non-zero on failure and the function exits with -255,
                ' so a later style is never registered after an earlier one fails.
                If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_RIGHT, strMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Function               'TEXTスタイル（右詰）
                If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_CENTER, strMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Function               'TEXTスタイル（中央寄せ）
                If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_KIN, 0, -99999999999999.0, 99999999999999.0, True, strMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then Exit Function               '金額スタイル（右詰）
                If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_TANKA, gKetaTANKA_SYOSU_DISP, -99999999999999.0, 99999999999999.0, True, strMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then Exit Function               '単価スタイル（右詰）
                ' After this style, columns DataType through HinCd of sheet 0 are hidden; they
                ' still hold values that the double-click handler reads.
                If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, -99999999999999.0, 99999999999999.0, True, strMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then Exit Function               '数量スタイル（右詰）

                '---------------------------------------------------

                .Sheets(0).Columns(enmCol.DataType, enmCol.HinCd).Visible = False

            End With

            Return 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf &
                         st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf &
                         st.GetFrame(0).GetMethod().Name()
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function
#End Region

#Region "スプレッドダブルクリック時（入力メニューを開く）"
    ''' <summary>
    ''' Launches the input program for the clicked row: picks the program from DataType, checks
    ''' permission and whether it is already shown or in use, starts the exe with the row's DataNo,
    ''' then polls until it registers a window. The form is locked meanwhile and Finally always
    ''' unlocks it.
    ''' </summary>
    Private Sub spdMain_CellDoubleClick(ByVal sender As Object, ByVal e As CellClickEventArgs) Handles spdMain.CellDoubleClick
        Dim ptrHwnd As IntPtr = Nothing
        Dim strMsg As String = ""

        Try
            Dim intRtn As Integer
            Dim strArgs As String
            Dim strPgId As String
            Dim strPgNm As String
            Dim strExePath As String
            Dim strUseId As String
            Dim strUseNm As String
            Dim strDataNo As String

            '売上入力がダブルクリックされた
            '修理入力がダブルクリックされた

            'なみなみの行ではないならメソッドをスルー
            If e.ColumnHeader Then Exit Sub

            ' Rows with any other DataType, including the total row whose hidden cells are empty,
            ' fall to Case Else and do nothing.
            Select Case spdMain.ActiveSheet.Cells(e.Row, enmCol.DataType).Text

                Case "1H", "0R"
                    '該当する画面を開く権限が無ければ終了
                    If Not (FK01_Kengen_CanEdit(m_nKyokaKbn_UriInp) Or FK01_Kengen_CanSyokai(m_nKyokaKbn_UriInp)) Then Exit Sub
                    ' "1H" and "0R" rows both open the D11 program with its own permission; "2S"
                    ' rows below use D61.
                    strPgId = C_URIINP_PGID
                    strPgNm = "売上入力"
                    strExePath = m_exePath_UriInp

                Case "2S"
                    '該当する画面を開く権限が無ければ終了
                    If Not (FK01_Kengen_CanEdit(m_nKyokaKbn_SyuInp) Or FK01_Kengen_CanSyokai(m_nKyokaKbn_SyuInp)) Then Exit Sub
                    strPgId = C_SYUINP_PGID
                    strPgNm = "修理入力"
                    strExePath = m_exePath_SyuInp

                ' Any other DataType leaves before the form is locked.
                Case Else
                    Exit Sub
            End Select

            '画面をロックする
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            strDataNo = spdMain.ActiveSheet.Cells(e.Row, enmCol.DataNo).Text
            ' Returning here after the lock is harmless because Finally re-enables the form. The
            ' launch arguments are company, user, terminal, terminal name, "0", "即時修正" and the
            ' DataNo, separated by single spaces.
            If strDataNo = "" Or strDataNo = "0" Then Exit Sub

            '起動引数の編集
            strArgs = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName & " 0 即時修正 " & strDataNo

            '表示中チェック
            intRtn = FK01_FncCheckHyojiPG(strPgId, ptrHwnd, strMsg)
            ' A negative result exits with the message left in strMsg; 15 is the code this
            ' function treats as the program already being displayed.
            If intRtn < 0 Then Exit Sub
            If intRtn = 15 Then
                MessageBox.Show(strPgNm & "は表示中です。先に閉じてください", C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            '起動PGの登録
            strUseId = ""
            strUseNm = ""
            intRtn = FK01_FncEntry_PGID(strPgId, strUseId, strUseNm, strMsg, False)
            ' A positive result means another user holds the program; strUseNm names it in the
            ' message. A negative result keeps the message set by FK01_FncEntry_PGID.
            If intRtn <> 0 Then
                If intRtn > 0 Then
                    strMsg = "他の端末で 『" & strUseNm & "』 が起動されているため、" & vbCrLf & "この端末で 『" & strPgNm & "』 を起動することはできません。"
                End If
                Exit Sub
            End If

            'プログラムの起動
            If Process.Start(strExePath, strArgs) Is Nothing Then
                ' Process.Start returning Nothing is reported together with whatever strMsg
                ' already held.
                strMsg = "プログラムの起動に失敗しました。" & vbCrLf & strMsg
                Exit Sub
            End If

            '起動完了待ち
            Dim intCnt As Integer = 0
            ' Waits in 100 ms steps for ReadPgHandle: 0 ends the wait, 15 retries, anything else
            ' stops. After 51 results of 15, about 5.1 seconds, the loop gives up without a
            ' message.
            Do
                System.Threading.Thread.Sleep(100)
                intRtn = ReadPgHandle(strPgId, strMsg)
                Select Case intRtn
                    Case 0
                        Exit Do
                    Case 15
                        intCnt += 1
                        If intCnt > 50 Then Exit Do
                    Case Else
                        Exit Sub
                End Select
            Loop

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf &
                         st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf &
                         st.GetFrame(0).GetMethod().Name()
        Finally
            ' Unlocking here covers every Exit Sub above, including those taken after the form was
            ' disabled.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 when the query on C14_ACTIVE_PG succeeds, 15 when ExecuteAdapter reports
    ''' Com01Err.Inv, and -255 with a message on failure or an empty ID; the double-click loop polls
    ''' it.
    ''' </summary>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer

        Dim cErr As Com01Def.Com01Err              '関数戻り値
        Dim strSQL As String
        Dim ds As DataSet = Nothing             'データセット
        ReadPgHandle = -255               '関数戻り値

        Try
            PO_ErrMsg = ""

            ' The ID is trimmed first so an all-blank ID is caught by the empty check below.
            PI_PgId = Trim(PI_PgId)

            '初期処理
            PO_ErrMsg = ""

            '入力チェック
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Function
            End If

            'SQL文の編集
            strSQL = ""
            ' Single quotes in each value are doubled before being put into the literal, so a
            ' quote cannot end the string early; only rows with a non-zero HWND for this terminal
            ' and company match.
            strSQL = strSQL & "SELECT HWND FROM C14_ACTIVE_PG "
            strSQL = strSQL & " WHERE"
            strSQL = strSQL & "   HWND <> 0 AND "
            strSQL = strSQL & "   PG_ID = '" & PI_PgId.Replace("'", "''") & "' AND "
            strSQL = strSQL & "   TANID = '" & gstrTanmatu.Replace("'", "''") & "' AND "
            strSQL = strSQL & "   KAISYA_CD = '" & gstrKaiCd.Replace("'", "''") & "' "

            'SQL文の実行
            ds = New DataSet()
            cErr = FK01.gcnnMain.ExecuteAdapter(strSQL, ds, "")
            ' A negative result is a read failure; Inv is a distinct non-failure code, turned into
            ' 15 so the caller keeps waiting.
            If cErr < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Function
            ElseIf cErr = Com01Def.Com01Err.Inv Then
                Return 15
            End If

            Return 0
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            ' The message is shown here, and PO_ErrMsg is also handed back to the caller through
            ' ByRef.
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function
#End Region


#Region "スプレッド出力関連モジュール"

#Region "印刷関連以外の関数"
    '********************************************************************************
    Private Function AddSpdRow(ByRef PO_ErrMsg As String) As Integer

        ' Appends m_spdRows rows at the bottom of the active sheet and styles them; returns 0, or
        ' -255 with PO_ErrMsg set.
        Dim daysOutPut As Integer
        Dim addRow As Integer
        AddSpdRow = -255            '返り値

        Try

            PO_ErrMsg = ""

            With spdMain.ActiveSheet

                ' The old RowCount is the index of the first new row, since rows are numbered from
                ' 0.
                daysOutPut = .RowCount              '挿入開始行
                .RowCount = .RowCount + m_spdRows   '行の挿入
                ' The whole new block first gets the left-aligned text style, then the numeric
                ' columns below are overridden one by one.
                .Cells(daysOutPut, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT          '行全体スタイル設定
                ' addRow = RowCount - m_spdRows is the first new row; with m_spdRows = 1 it equals
                ' daysOutPut.
                addRow = .RowCount - m_spdRows

                '個別にスタイル設定
                .Cells(addRow, enmCol.DenNo).StyleName = C_STYLENAME_TEXT_RIGHT             '伝票No
                .Cells(addRow, enmCol.Kin).StyleName = C_STYLENAME_KIN           '金額
                .Cells(addRow, enmCol.Tanka).StyleName = C_STYLENAME_TANKA         '単価
                .Cells(addRow, enmCol.Sur).StyleName = C_STYLENAME_SUR      '数量
                .Cells(addRow, enmCol.HenSur).StyleName = C_STYLENAME_SUR      '数量
                .Cells(addRow, enmCol.NissuNobe).StyleName = C_STYLENAME_TEXT_RIGHT           '稼働日数
                .Cells(addRow, enmCol.SyuriKin).StyleName = C_STYLENAME_KIN           '金額
            End With

            Return 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                         st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf &
                         st.GetFrame(0).GetMethod().Name()
        End Try

    End Function

    ''' <summary>
    ''' Fills the row just added by AddSpdRow from one m_dtMain row and adds its amounts and days
    ''' into m_hinKei. "0R" rows also get operating days from m_dtKadoNissu and an amount from
    ''' m_dtUri; "2S" rows show SYR_KIN instead of unit price and amount.
    ''' </summary>
    Private Function AddRowMeisai(ByRef PI_row As DataRow, ByRef PO_ErrMsg As String) As Integer

        Dim curRow As Integer
        Dim intWk As Integer
        Dim intWk2 As Integer
        AddRowMeisai = -255

        Try
            PO_ErrMsg = ""

            With spdMain.ActiveSheet

                If AddSpdRow(PO_ErrMsg) < 0 Then Exit Function

                ' RowCount - m_spdRows points at the first row AddSpdRow just appended.
                curRow = .RowCount - m_spdRows                       '挿入開始行
                .Cells(curRow, enmCol.HaitYmd).Text = Com06_DayFmt(CStr(PI_row("HAIT_YMD")))
                .Cells(curRow, enmCol.SakiRm).Text = CStr(PI_row("SAKI_NM")).Trim          '得意先/修理先
                .Cells(curRow, enmCol.HenkYmd).Text = Com06_DayFmt(CStr(PI_row("HENK_YMD")))
                .Cells(curRow, enmCol.Syubetu).Text = CStr(PI_row("HIN_SYU_RM")).Trim          '種別
                ' Rows other than "2S" show TANKA and KIN and add KIN to KinKei; "2S" rows show
                ' SYR_KIN and add it to SyuriKinKei instead.
                If CStr(PI_row("DATA_TYPE")).Trim <> "2S" Then
                    .Cells(curRow, enmCol.Tanka).Value = CDec(PI_row("TANKA"))         '売上単価
                    .Cells(curRow, enmCol.Kin).Value = CDec(PI_row("KIN"))         '売上金額
                    m_hinKei.KinKei = m_hinKei.KinKei + CDec(PI_row("KIN"))
                Else
                    .Cells(curRow, enmCol.SyuriKin).Value = CDec(PI_row("SYR_KIN"))
                    m_hinKei.SyuriKinKei = m_hinKei.SyuriKinKei + CDec(PI_row("SYR_KIN"))
                End If


                ' Only "0R" and "2S" rows get a return mark: "未" while SUR - HENK_SUR is positive,
                ' "済" otherwise. Example: SUR 10, HENK_SUR 10 gives "済".
                If CStr(PI_row("DATA_TYPE")).Trim = "0R" Or CStr(PI_row("DATA_TYPE")).Trim = "2S" Then
                    If (CDec(PI_row("SUR")) - CDec(PI_row("HENK_SUR"))) > 0 Then
                        .Cells(curRow, enmCol.HenkState).Value = "未"
                    Else
                        .Cells(curRow, enmCol.HenkState).Value = "済"
                    End If
                End If

                '稼働数調整
                If CStr(PI_row("DATA_TYPE")).Trim = "0R" Then
                    ' Selects the m_dtKadoNissu rows with the same DATA_NO and MEI_SEQ as this
                    ' line.
                    intWk = CInt(PI_row("DATA_NO"))
                    intWk2 = CInt(PI_row("MEI_SEQ"))
                    Dim dr() As DataRow
                    dr = m_dtKadoNissu.Select("DATA_NO = " & intWk & " AND MEI_SEQ = " & intWk2, "DATA_NO, MEI_SEQ ")

                    Dim decWork As Decimal = 0
                    Dim decHenSurKei As Decimal = 0
                    Dim strBet As String = ""
                    ' For each matching row, HENK_SUR times the inclusive days START_DAY to
                    ' END_DAY is added; rows with either day blank add only to the returned total.
                    ' Example: 3 units over 5 days and 4 units over 2 days give 15 + 8 = 23 days,
                    ' 7 units returned.
                    If dr.Length > 0 Then
                        For i As Integer = 0 To dr.Length - 1
                            Dim strStart As String = CStr(dr(i).Item("START_DAY"))
                            Dim strEnd As String = CStr(dr(i).Item("END_DAY"))
                            Dim decHenSur As Decimal = CDec(dr(i).Item("HENK_SUR"))
                            strBet = CStr(dr(i).Item("KIJYUN_DAY"))
                            decHenSurKei = decHenSurKei + decHenSur
                            If strStart = "" Or strEnd = "" Then Continue For
                            strStart = Com06_99toDD(strStart)
                            strEnd = Com06_99toDD(strEnd)
                            decWork = decWork + decHenSur * (DateDiff(DateInterval.Day, Com06_ToDate(strStart, False), Com06_ToDate(strEnd, False)) + 1)
                        Next
                        ' Units still out, SUR minus the returned total, count from KIJYUN_DAY of
                        ' the last matching row, or from HAIT_YMD if that is later, to
                        ' m_strKikanTo inclusive. Example: 10 - 7 = 3 units over 10 days adds 30,
                        ' giving 53.
                        If CDec(PI_row("SUR")) - decHenSurKei > 0 And strBet <> "" Then
                            strBet = Com06_99toDD(strBet)
                            If CStr(PI_row("HAIT_YMD")) < strBet Then
                                decWork = decWork + ((CDec(PI_row("SUR")) - decHenSurKei) * (DateDiff(DateInterval.Day, Com06_ToDate(strBet, DATESTR_TYPE.YMD), Com06_ToDate(m_strKikanTo, DATESTR_TYPE.YMD)) + 1))
                            Else
                                ' A delivery after m_strKikanTo adds nothing for the units still
                                ' out.
                                If CStr(PI_row("HAIT_YMD")) <= m_strKikanTo Then
                                    decWork = decWork + ((CDec(PI_row("SUR")) - decHenSurKei) * (DateDiff(DateInterval.Day, Com06_ToDate(CStr(PI_row("HAIT_YMD")), False), Com06_ToDate(m_strKikanTo, False)) + 1))
                                End If

                            End If
                        End If
                    End If

                    ' Shown without separators; AddRowHinKei shows the total with "#,##0". Rows
                    ' other than "0R" get an empty cell and add nothing to NissuKei.
                    .Cells(curRow, enmCol.NissuNobe).Value = decWork.ToString("##0")
                    m_hinKei.NissuKei = m_hinKei.NissuKei + decWork
                Else
                    .Cells(curRow, enmCol.NissuNobe).Value = ""
                End If

                '金額調整
                If CStr(PI_row("DATA_TYPE")).Trim = "0R" Then
                    ' Sums ZEIOFF over every m_dtUri row for this DATA_NO and MEI_SEQ into the
                    ' scratch m_hinKei.Kin.
                    intWk = CInt(PI_row("DATA_NO"))
                    intWk2 = CInt(PI_row("MEI_SEQ"))
                    Dim dr() As DataRow
                    dr = m_dtUri.Select("DATA_NO = " & intWk & " AND MEI_SEQ = " & intWk2, "DATA_NO, MEI_SEQ, LINE_NO ")

                    Dim decZei As Decimal
                    If dr.Length > 0 Then
                        For i As Integer = 0 To dr.Length - 1
                            decZei = CDec(dr(i).Item("ZEIOFF"))
                            m_hinKei.Kin = m_hinKei.Kin + decZei      '値引税抜き
                        Next
                    End If
                    ' For "0R" rows the KIN cell written above is replaced by the ZEIOFF sum.
                    .Cells(curRow, enmCol.Kin).Value = m_hinKei.Kin      '値引税抜き

                    ' KinKei, which already received this row's KIN above, now also receives the
                    ' ZEIOFF sum; Kin is then zeroed for the next row.
                    m_hinKei.KinKei = m_hinKei.KinKei + m_hinKei.Kin
                    m_hinKei.Kin = 0
                End If

                .Cells(curRow, enmCol.DenNo).Text = CStr(PI_row.Item("DEN_NO"))
                .Cells(curRow, enmCol.Sur).Value = CDec(PI_row.Item("SUR"))           '数量
                '※ここは返却数量
                If CStr(PI_row("DATA_TYPE")).Trim = "1H" Then
                    ' "1H" rows leave the returned quantity blank; every other type shows
                    ' HENK_SUR.
                    .Cells(curRow, enmCol.HenSur).Text = ""           '数量
                Else
                    .Cells(curRow, enmCol.HenSur).Value = CDec(PI_row.Item("HENK_SUR"))           '数量
                End If
                .Cells(curRow, enmCol.NounyuNm1).Text = CStr(PI_row.Item("NOUNYU_NM1"))         '納品先1
                ' These three values go into the hidden columns and are what
                ' spdMain_CellDoubleClick reads back.
                .Cells(curRow, enmCol.DataType).Value = PI_row.Item("DATA_TYPE")         'データ種別
                .Cells(curRow, enmCol.DataNo).Value = PI_row.Item("DATA_NO")         'データNo
                .Cells(curRow, enmCol.HinCd).Value = PI_row.Item("HIN_CD")         '商品コード

            End With

            Return 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                         st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf &
                         st.GetFrame(0).GetMethod().Name()

        End Try

    End Function

    ''' <summary>
    ''' Appends the total row with the m_hinKei sums; ShowData calls it once after the last detail.
    ''' </summary>
    Private Function AddRowHinKei(ByRef PO_ErrMsg As String) As Integer

        Dim curRow As Integer
        AddRowHinKei = -255

        Try
            PO_ErrMsg = ""

            With spdMain.ActiveSheet

                If AddSpdRow(PO_ErrMsg) < 0 Then Exit Function

                ' RowCount - 1 is the appended row since m_spdRows is 1.
                curRow = .RowCount - 1                          '挿入開始行
                .Cells(curRow, 0, .RowCount - 1, .ColumnCount - 1).BackColor = gcolorGokeiBack
                .Cells(curRow, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = gcolorGokeiFore
                ' The label cell spans SakiRm, HenkYmd and HenkState, so those three cells act as
                ' one in the total row.
                .Cells(curRow, enmCol.SakiRm).ColumnSpan = 3
                .Cells(curRow, enmCol.SakiRm).Value = "＊　計　＊"
                .Cells(curRow, enmCol.Kin).Value = m_hinKei.KinKei              '金額
                .Cells(curRow, enmCol.SyuriKin).Value = m_hinKei.SyuriKinKei              '修理金額
                .Cells(curRow, enmCol.NissuNobe).Value = m_hinKei.NissuKei.ToString("#,##0")      '稼働日数

            End With

            Return 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                         st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf &
                         st.GetFrame(0).GetMethod().Name()

        End Try

    End Function
#End Region
#Region "印刷関連の関数"
    ''' <summary>
    ''' Draws a border around the given range: top and bottom use SlantedDashDot when PI_Kei is
    ''' True, otherwise a thin top and a double bottom; left and right are double. Each side whose
    ''' flag is False stays Nothing.
    ''' </summary>
    Private Function SpdWriteKeisen(ByVal PI_Kei As Boolean, ByVal PI_TopRow As Integer, ByVal PI_LeftCol As Integer, ByVal PI_RowCount As Integer, ByVal PI_ColCoount As Integer, ByVal PI_LineTop As Boolean, ByVal PI_LineLeft As Boolean, ByVal PI_LineRight As Boolean, ByVal PI_LineBottom As Boolean) As Integer

        Dim strMsg As String = ""
        SpdWriteKeisen = -255               '関数戻り値

        Try

            Dim objWk As ComplexBorderSide = Nothing
            Dim objWk2 As ComplexBorderSide = Nothing
            Dim objWk3 As ComplexBorderSide = Nothing
            Dim objWk4 As ComplexBorderSide = Nothing

            With spdMain.ActiveSheet
                ' CellRange takes top row, left column, row count and column count, in that order.
                Dim Range As New FarPoint.Win.Spread.Model.CellRange(PI_TopRow, PI_LeftCol, PI_RowCount, PI_ColCoount) '罫線範囲を設定

                If PI_LineTop = True Then
                    If PI_Kei = True Then
                        objWk = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.SlantedDashDot)
                    Else
                        objWk = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine)
                    End If
                End If

                If PI_LineLeft = True Then
                    objWk2 = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.DoubleLine)
                End If

                If PI_LineRight = True Then
                    objWk3 = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.DoubleLine)
                End If

                If PI_LineBottom = True Then
                    If PI_Kei = True Then
                        objWk4 = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.SlantedDashDot)
                    Else
                        objWk4 = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.DoubleLine)
                    End If
                End If

                ' ComplexBorder takes left, top, right and bottom sides in that order, matching
                ' objWk2, objWk, objWk3 and objWk4.
                .SetOutlineBorder(Range, New FarPoint.Win.ComplexBorder(objWk2, objWk, objWk3, objWk4))
                Dim objWk5 As ComplexBorderSide = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine)
                ' Only the first side is set for the inside border, so cells inside the range get
                ' a thin line on that side only.
                .SetInsideBorder(Range, New FarPoint.Win.ComplexBorder(objWk5, Nothing, Nothing, Nothing))

            End With

            Return 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf &
                         st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf &
                         st.GetFrame(0).GetMethod().Name()
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Builds the report from the template: a header on the first page, a forced page break before
    ''' each later sheet, and one PrintRowMeisai call per spread row. Returns 0, or -255 on error or
    ''' cancel after showing strMsg.
    ''' </summary>
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer

        Dim strMsg As String = ""
        Dim intWk As Integer
        PrintData = -255               '関数戻り値

        Try

            With XlsxReport1
                ' PrintCommon has already confirmed that this file exists.
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm                'エクセルファイルを選択する
                .Report.Start(AdvanceSoftware.VBReport.ReportMode.Preview, "商品履歴")

                .Report.File()
                ' Starts on the design sheet named by m_Design_ShtNm; rows 1 to m_Design_PageRow
                ' are repeated for each page.
                .Page.Start(m_Design_ShtNm, "1")
                .Page.Repeat(1, m_Design_PageRow)

                ' Starting at 0 means the first detail row is written at the design start row.
                m_xlsOutRowCount = 0

                m_frmSyori.SetBarValue(spdMain.Sheets.Count - 1, 0, 0)

                intWk = 0

                For iSheetCnt As Integer = 0 To spdMain.Sheets.Count - 1

                    Dim sht As FarPoint.Win.Spread.SheetView = spdMain.Sheets(iSheetCnt)
                    Dim strWork As String = txtHinCd.Text.Trim & " " & lblHinRm.Text

                    intWk = intWk + 1

                    '１ページ目
                    If intWk = 1 Then
                        ' Header cells are written by marker name; KaiPage writes the same markers
                        ' on later pages, except **グループコード, which is set only here.
                        .Cell("**会社コード").Value = gstrKaiCd
                        .Cell("**会社略名").Value = gstrKaiRyk
                        .Cell("**条件").Value = m_prtJoken
                        .Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"
                        .Cell("**グループコード").Value = txtHinCd.Text.Trim
                        .Cell("**グループ略名").Value = lblHinRm.Text
                        If lblKadoRitu.Text.Trim <> "" Then
                            .Cell("**稼働率").Value = "稼働率　： " & lblKadoRitu.Text.Trim
                        Else
                            .Cell("**稼働率").Value = ""
                        End If
                        If lblKadoNissu.Text.Trim <> "" Then
                            .Cell("**総稼働日数").Value = "総稼働日数： " & lblKadoNissu.Text.Trim
                        Else
                            .Cell("**総稼働日数").Value = ""
                        End If
                        If lblZaikoNissu.Text.Trim <> "" Then
                            .Cell("**総在庫日数").Value = "総在庫日数： " & lblZaikoNissu.Text.Trim
                        Else
                            .Cell("**総在庫日数").Value = ""
                        End If
                        .Cell("**取得日").Value = "取得日　： " & lblSyutokuYmd.Text.Trim
                        .Cell("**取得価格").Value = "取得価格： " & lblSyutokuKin.Text.Trim
                        .Cell("**耐用年数").Value = "耐用年数： " & lblTaiyoNensu.Text.Trim

                    Else
                        ' Every sheet after the first starts on a new page because KaiPage is
                        ' called with PI_MustKaiPage True.
                        Call KaiPage(True, PI_ForExcel, strWork)
                    End If


                    'データの数だけ処理する
                    For spdRow As Integer = 0 To sht.RowCount - 1

                        ' A row failure jumps to lblExit with the message already in strMsg
                        ' through ByRef.
                        If PrintRowMeisai(sht, spdRow, strMsg) < 0 Then GoTo lblExit

                    Next '行ループの終了

                    m_frmSyori.CountUp(0)

                    ' DoEvents lets the progress form process its cancel button; a cancel aborts
                    ' with a message and -255.
                    Application.DoEvents()
                    If m_frmSyori.CancelClicked = True Then
                        strMsg = "処理を中止しました。"
                        GoTo lblExit
                    End If


                Next   'シートループの終了

                ' On success the page and report are ended here, and Finally ends them again; any
                ' exception from that second end is swallowed by the inner Try.
                .Page.End()
                .Report.End()
            End With

            Return 0

' Reached by GoTo on a row failure or cancel; execution falls through to Finally, and the function
' keeps its -255 result.
lblExit:
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf &
                         st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf &
                         st.GetFrame(0).GetMethod().Name()
        Finally
            Try
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception

            End Try

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Writes one spread row into the report at offset m_xlsOutRowCount after checking for a page
    ''' break, bolds and borders the last row of the sheet as the total, then advances
    ''' m_xlsOutRowCount.
    ''' </summary>
    Private Function PrintRowMeisai(ByRef PI_nowSht As FarPoint.Win.Spread.SheetView, ByRef PI_spdRow As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim intXlsRow As Integer
        PrintRowMeisai = -255

        Try

            PO_ErrMsg = ""

            With XlsxReport1


                '改頁処理（引数の説明：改頁条件　改頁時のシート名変更）
                Call KaiPage(False, False, PI_nowSht.SheetName)

                ' Read after KaiPage, so a page break just taken makes this 0 and the row lands at
                ' the top of the new page.
                intXlsRow = m_xlsOutRowCount

                ' Each value is addressed by its marker name with a row offset, so the template's
                ' design row decides which column a field lands in.
                .Cell("**納品日", 0, intXlsRow).Value = PI_nowSht.Cells(PI_spdRow, enmCol.HaitYmd).Text()     '納品日
                .Cell("**得意先修理先", 0, intXlsRow).Value = PI_nowSht.Cells(PI_spdRow, enmCol.SakiRm).Text()     '得意先/修理先
                .Cell("**最終返却日", 0, intXlsRow).Value = PI_nowSht.Cells(PI_spdRow, enmCol.HenkYmd).Text()     '最終返却日
                .Cell("**返却済", 0, intXlsRow).Value = PI_nowSht.Cells(PI_spdRow, enmCol.HenkState).Text()
                .Cell("**伝票No", 0, intXlsRow).Value = PI_nowSht.Cells(PI_spdRow, enmCol.DenNo).Text()
                .Cell("**商品種別", 0, intXlsRow).Value = PI_nowSht.Cells(PI_spdRow, enmCol.Syubetu).Text()

                ' The format is set before the value on each numeric cell; the amount always uses
                ' "#,##0".
                .Cell("**単価", 0, intXlsRow).Attr.Format = gstrFmtTankaSyosuDisp   '売上単価
                .Cell("**単価", 0, intXlsRow).Value = PI_nowSht.Cells(PI_spdRow, enmCol.Tanka).Value  '売上単価
                .Cell("**出荷数量", 0, intXlsRow).Attr.Format = gstrFmtSurSyosuDisp   '出荷数量
                .Cell("**出荷数量", 0, intXlsRow).Value = PI_nowSht.Cells(PI_spdRow, enmCol.Sur).Value  '出荷数量
                .Cell("**返却数量", 0, intXlsRow).Attr.Format = gstrFmtSurSyosuDisp   '返却数量
                .Cell("**返却数量", 0, intXlsRow).Value = PI_nowSht.Cells(PI_spdRow, enmCol.HenSur).Value  '返却数量
                .Cell("**稼働日数", 0, intXlsRow).Value = PI_nowSht.Cells(PI_spdRow, enmCol.NissuNobe).Value  '稼働日数
                .Cell("**金額", 0, intXlsRow).Attr.Format = "#,##0"   '売上金額
                .Cell("**金額", 0, intXlsRow).Value = PI_nowSht.Cells(PI_spdRow, enmCol.Kin).Value  '売上金額

                .Cell("**修理金額", 0, intXlsRow).Value = PI_nowSht.Cells(PI_spdRow, enmCol.SyuriKin).Text()  '修理金額

                .Cell("**納入先名１", 0, intXlsRow).Value = PI_nowSht.Cells(PI_spdRow, enmCol.NounyuNm1).Text()  '納入先名１

                'フォントボールドにする

                If PI_spdRow = PI_nowSht.RowCount - 1 Then
                    Dim startrowidex As Integer
                    ' The last row of a sheet is the total row added by AddRowHinKei. Its range
                    ' starts at m_Design_StartRow + count - 1, the same row the border functions
                    ' use.
                    startrowidex = m_Design_StartRow + m_xlsOutRowCount - 1
                    .Pos(1, startrowidex, m_Design_Cols, startrowidex + (m_Design_Rows - 1)).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold
                End If

            End With

            '横罫線を追加 ※合計行の前にここに書くこと（合計行の時は別処理）
            If PI_spdRow <> PI_nowSht.RowCount - 1 Then
                ' Detail rows get a full box border; the total row gets the column separators
                ' drawn by PrintKeiKeisen.
                If PrintKeisen() < 0 Then Exit Function
            Else
                If PrintKeiKeisen() < 0 Then Exit Function
            End If

            ' Advanced after the borders, because both border functions compute their row from the
            ' current m_xlsOutRowCount.
            m_xlsOutRowCount += m_Design_Rows

            Return 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                         st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf &
                         st.GetFrame(0).GetMethod().Name()

        End Try

    End Function

    ''' <summary>
    ''' Returns True when it started a new page and rewrote the header markers, otherwise False. A
    ''' break is taken when forced, or when the next row would reach or pass m_Design_PageRow.
    ''' </summary>
    Private Function KaiPage(ByVal PI_MustKaiPage As Boolean, _
                             ByVal PI_ReplaceKaiSheetNm As Boolean, _
                             ByVal PI_GroupNm As String) As Boolean

        ' 改頁処理シート追加対応
        ' 処理内容：改頁処理後、枚数カウント変数を初期化（改頁後１ページ目から開始）
        Dim blnKaiPage As Boolean = False  '改頁条件

        Dim intWkLine As Integer
        ' With the design constants, count 47 gives 56 and stays on the page; count 48 gives 57
        ' and breaks, so 48 rows fit per page.
        intWkLine = m_xlsOutRowCount + m_Design_StartRow
        ' The last test catches a design block taller than one row that would run past the last
        ' print row; with m_Design_Rows = 1 it adds nothing to the >= test.
        If PI_MustKaiPage = True Or intWkLine >= m_Design_PageRow Or intWkLine + (m_Design_Rows - 1) > m_Design_PageRow Then
            '改頁処理
            With XlsxReport1
                ' A new page repeats the design rows again and gets the same header values as the
                ' first page, except **グループコード.
                .Page.Next()
                .Page.Repeat(1, m_Design_PageRow)
                .Cell("**会社コード").Value = gstrKaiCd
                .Cell("**会社略名").Value = gstrKaiRyk
                .Cell("**条件").Value = m_prtJoken
                .Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"
                .Cell("**グループ略名").Value = lblHinRm.Text
                If lblKadoRitu.Text.Trim <> "" Then
                    .Cell("**稼働率").Value = "稼働率　： " & lblKadoRitu.Text.Trim
                Else
                    .Cell("**稼働率").Value = ""
                End If
                If lblKadoNissu.Text.Trim <> "" Then
                    .Cell("**総稼働日数").Value = "総稼働日数： " & lblKadoNissu.Text.Trim
                Else
                    .Cell("**総稼働日数").Value = ""
                End If
                If lblZaikoNissu.Text.Trim <> "" Then
                    .Cell("**総在庫日数").Value = "総在庫日数： " & lblZaikoNissu.Text.Trim
                Else
                    .Cell("**総在庫日数").Value = ""
                End If
                .Cell("**取得日").Value = "取得日　： " & lblSyutokuYmd.Text.Trim
                .Cell("**取得価格").Value = "取得価格： " & lblSyutokuKin.Text.Trim
                .Cell("**耐用年数").Value = "耐用年数： " & lblTaiyoNensu.Text.Trim

                ' Reset so the next detail row is written at the design start row of the new page.
                m_xlsOutRowCount = 0
                blnKaiPage = True
            End With
        End If

        Return blnKaiPage

    End Function
#End Region

    ''' <summary>
    ''' Draws thin lines around the current detail row across columns 1 to m_Design_Cols; returns 0,
    ''' or -255 after showing a message.
    ''' </summary>
    Private Function PrintKeisen() As Integer
        Dim strMsg As String = ""
        PrintKeisen = -255

        Try
            With XlsxReport1
                Dim bdr As AdvanceSoftware.VBReport.BorderStyle = AdvanceSoftware.VBReport.BorderStyle.Thin
                Dim intStartRow As Integer
                Dim intStartCol As Integer
                Dim intEndRow As Integer
                Dim intEndCol As Integer

                intStartCol = 1
                ' Same row formula as PrintKeiKeisen and the bold range: with count 0 the first
                ' detail row is at m_Design_StartRow - 1, that is 8.
                intStartRow = m_Design_StartRow + m_xlsOutRowCount - 1
                intEndCol = intStartCol + (m_Design_Cols - 1)
                intEndRow = intStartRow + (m_Design_Rows - 1)
                ' Each side of the block gets its own Pos range; the first call puts a right line
                ' on every cell in the block.
                .Pos(intStartCol, intStartRow, intEndCol, intEndRow).Attr.LineRight(bdr)
                .Pos(intStartCol, intStartRow, intEndCol, intStartRow).Attr.LineTop(bdr)
                .Pos(intStartCol, intEndRow, intEndCol, intEndRow).Attr.LineBottom(bdr)
                .Pos(intStartCol, intStartRow, intStartCol, intEndRow).Attr.LineLeft(bdr)
                .Pos(intEndCol, intStartRow, intEndCol, intEndRow).Attr.LineRight(bdr)

            End With
            Return 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf &
                         st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf &
                         st.GetFrame(0).GetMethod().Name()
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Draws the total row's borders: a right line after column 1 and after each of columns 3
    ''' through 12, then the outer box. Column 2 gets no right line, so it reads as one with column
    ''' 3.
    ''' </summary>
    Private Function PrintKeiKeisen() As Integer
        Dim strMsg As String = ""
        PrintKeiKeisen = -255

        Try
            With XlsxReport1
                Dim bdr As AdvanceSoftware.VBReport.BorderStyle = AdvanceSoftware.VBReport.BorderStyle.Thin
                Dim intStartRow As Integer
                Dim intStartCol As Integer
                Dim intEndRow As Integer
                Dim intEndCol As Integer

                intStartCol = 1
                intStartRow = m_Design_StartRow + m_xlsOutRowCount - 1
                intEndCol = intStartCol + (m_Design_Cols - 1)
                intEndRow = intStartRow + (m_Design_Rows - 1)
                ' Column numbers are fixed here, so a design change to column count or spans must
                ' be matched in this list.
                .Pos(1, intStartRow, 1, intEndRow).Attr.LineRight(bdr)
                .Pos(3, intStartRow, 3, intEndRow).Attr.LineRight(bdr)
                .Pos(4, intStartRow, 4, intEndRow).Attr.LineRight(bdr)
                .Pos(5, intStartRow, 5, intEndRow).Attr.LineRight(bdr)
                .Pos(6, intStartRow, 6, intEndRow).Attr.LineRight(bdr)
                .Pos(7, intStartRow, 7, intEndRow).Attr.LineRight(bdr)
                .Pos(8, intStartRow, 8, intEndRow).Attr.LineRight(bdr)
                .Pos(9, intStartRow, 9, intEndRow).Attr.LineRight(bdr)
                .Pos(10, intStartRow, 10, intEndRow).Attr.LineRight(bdr)
                .Pos(11, intStartRow, 11, intEndRow).Attr.LineRight(bdr)
                .Pos(12, intStartRow, 12, intEndRow).Attr.LineRight(bdr)
                .Pos(intStartCol, intStartRow, intEndCol, intStartRow).Attr.LineTop(bdr)
                .Pos(intStartCol, intEndRow, intEndCol, intEndRow).Attr.LineBottom(bdr)
                .Pos(intStartCol, intStartRow, intStartCol, intEndRow).Attr.LineLeft(bdr)
                .Pos(intEndCol, intStartRow, intEndCol, intEndRow).Attr.LineRight(bdr)

            End With
            Return 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf &
                         st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf &
                         st.GetFrame(0).GetMethod().Name()
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '********************************************************************************
    '********************************************************************************
    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        ' Report errors raised by XlsxReport1 are passed to Com02_JudgeVBReportError together with
        ' the report object.
        Com02.Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub


    '********************************************************************************
#End Region

#Region "エラーチェック関数"

#Region "集計ボタン押下"
    ''' <summary>
    ''' Returns 0 when an item code and both period ends are entered and From is not after To.
    ''' Otherwise it focuses the offending control, unlocks the form, shows the message itself and
    ''' returns -255.
    ''' </summary>
    Private Function FncErrCheck() As Integer

        Dim strMsg As String = ""
        FncErrCheck = -255                   '関数戻り値

        Try

            ' CdCheck runs before the blank test, so the text is taken as CdCheck leaves it.
            Me.txtHinCd.CdCheck()

            If Trim(Me.txtHinCd.Text) = "" Then
                Me.ActiveControl = Me.txtHinCd
                strMsg = "商品を指定してください"
                GoTo lblExit
            End If

            If Trim(Me.txtKikanFr.Text) = "" Then
                Me.ActiveControl = Me.txtKikanFr
                strMsg = "期間を指定してください"
                GoTo lblExit
            End If
            If Trim(Me.txtKikanTo.Text) = "" Then
                Me.ActiveControl = Me.txtKikanTo
                strMsg = "期間を指定してください"
                GoTo lblExit
            End If

            If Trim(Me.txtKikanFr.Text) <> "" And Trim(Me.txtKikanTo.Text) <> "" Then
                ' Compared as strings; with the six-digit yyyyMM text, string order equals month
                ' order.
                If txtKikanFr.Text() > txtKikanTo.Text() Then
                    Me.ActiveControl = Me.txtKikanTo
                    strMsg = "期間の範囲指定が不正です"
                    GoTo lblExit
                End If
            End If

            Return 0

lblExit:
            ' The message is shown here and strMsg cleared so Finally does not show it again;
            ' btnSearch then exits and unlocks once more.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            strMsg = ""

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf &
                         st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf &
                         st.GetFrame(0).GetMethod().Name()
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function
#End Region


#End Region

#Region "条件指定画面でのキーイベント"

    Private Sub FRM_LZ15_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        ' F1 is ignored while a drop-down is open or the form is locked, so a running search
        ' cannot be started twice.
        If Not (CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl)) Then
            If Me.Enabled = True Then

                Select Case e.KeyCode

                    Case Keys.F1    '集計
                        e.Handled = True        'これがないとビープ鳴る
                        btnSearch_Click(Nothing, Nothing)

                End Select
            End If
        End If

    End Sub


#End Region

#Region "各コントロールイベント"


#Region "詳細設定ボタンクリック"
    ''' <summary>
    ''' Shows FRM_LZ15_002 modally and reruns the search only when it returns OK; the dialog is
    ''' disposed in Finally on every path.
    ''' </summary>
    Private Sub btnSyosai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSyosai.Click
        Dim strMsg As String = ""
        Dim frmSyosai As FRM_LZ15_002 = Nothing
        Dim frmRtn As DialogResult

        Try

            '印刷条件設定を表示
            frmSyosai = New FRM_LZ15_002()
            ' Any result other than OK leaves the current list unchanged.
            frmRtn = frmSyosai.ShowDialog(Me)
            If frmRtn <> DialogResult.OK Then Exit Sub

            'ショートカットの集計と同じ処理
            btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & st.GetFrame(0).GetMethod().Name

            '画面のロックを解除
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            '印刷条件設定処理終了
            If frmSyosai IsNot Nothing Then
                Call frmSyosai.Dispose()
                frmSyosai = Nothing
            End If

        End Try
    End Sub
#End Region

#Region "集計ボタンクリック"

    ''' <summary>
    ''' Clears the previous result, runs GetRirekiData then ShowData under a progress form, and on
    ''' success switches to Hyoji mode. Any failure leaves the spread hidden, closes the progress
    ''' form and unlocks the screen in Finally.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Dim strMsg As String = ""
        Dim intI As Integer

        Try
            '画面をロックする
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'エラーチェック
            If FncErrCheck() < 0 Then Exit Sub

            ' The log records the item code and period exactly as typed.
            Call FK01.FK01_WriteOpeLog("集計", "商品コード: " & Me.txtHinCd.Text & ", 期間: " & Me.txtKikanFr.Text & " ～ " & Me.txtKikanTo.Text)

            Me.spdMain.Visible = False

            '明細を初期化
            Me.spdMain.Sheets(0).RowCount = 0
            ' The bound is taken once, and index 1 is removed each pass, so every sheet after
            ' sheet 0 is removed.
            For intI = 1 To spdMain.Sheets.Count - 1
                Me.spdMain.Sheets.RemoveAt(1)
            Next

            lblKadoRitu.Text = ""
            lblKadoNissu.Text = ""
            lblZaikoNissu.Text = ""

            ' m_frmSyori is shared with GetRirekiData and ShowData, which update and cancel
            ' through it.
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ表示中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            'データ取得処理
            If GetRirekiData() < 0 Then Exit Sub

            'データ表示処理
            If ShowData() < 0 Then Exit Sub

            ' Jumping to column 1 and then back to column 0 scrolls the list to its top-left
            ' corner and leaves the focus on the first cell.
            If spdMain.ActiveSheetIndex > 0 AndAlso spdMain.ActiveSheet.RowCount > 0 Then
                spdMain.ActiveSheet.SetActiveCell(0, 1)
                spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)

                spdMain.ActiveSheet.SetActiveCell(0, 0)
                spdMain.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            Else
                ' No rows on the active sheet: sheet 0 is shown again and made active.
                spdMain.Sheets(0).Visible = True
                spdMain.ActiveSheetIndex = 0
            End If

            'マウスカーソルを元に戻す
            Call FK01_FncToTopGamen(Me.Handle, strMsg)

            ' The progress form is closed and cleared here, so Finally's cleanup is skipped on
            ' success.
            m_frmSyori.Close()
            m_frmSyori = Nothing

            '画面のロックを解除する
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            'ボタンの追加
            Call SubChangeMode(MyMode.Hyoji)

            Exit Sub

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            ' On failure paths the progress form may still be open, so it is closed here and any
            ' error from that cleanup is ignored.
            Try
                'カーソルを砂時計
                If Not (m_frmSyori Is Nothing) Then
                    'マウスカーソルを元に戻す
                    Dim strWk As String = ""
                    Call FK01_FncToTopGamen(Me.Handle, strWk)

                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch
            End Try

            '画面のロックを解除する
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If
        End Try
    End Sub
#End Region

#End Region

#Region "サブファンクションキー押下時処理"
#Region "[F5]"
    '****************************************************************************
    '　機能：[F5]ボタンが押された時の処理
    '　備考：
    '****************************************************************************
    Protected Overrides Sub SubF5Syori()

    End Sub
#End Region

#Region "[F6]"
    '****************************************************************************
    '　機能：[F6]ボタンが押された時の処理
    '　備考：
    '****************************************************************************
    Protected Overrides Sub SubF6Syori()

    End Sub
#End Region

#Region "[F8]"
    '****************************************************************************
    '　機能：[F8]ボタンが押された時の処理
    '　備考：
    '****************************************************************************
    Protected Overrides Sub SubF8Syori()

    End Sub
#End Region

#Region "[F9]"
    '****************************************************************************
    '　機能：[F9]ボタンが押された時の処理
    '　備考：
    '****************************************************************************
    Protected Overrides Sub SubF9Syori()

    End Sub
#End Region

#Region "[F10]印刷ボタンクリック"
    '****************************************************************************
    '　機能：[F10]印刷が押された時の処理
    '　備考：
    '****************************************************************************
    Protected Overrides Sub SubF10Syori()
        ' Prints or previews the list: picks a usable printer, makes it the default, builds the
        ' report with PrintCommon, then shows a preview or prints directly. Finally restores
        ' gstrDefaultPrinterNm and closes any progress form left by a failed PrintCommon.
        Dim strMsg As String = ""

        Try

            ' "No data" means only sheet 0 remains and it has no rows.
            If spdMain.Sheets.Count = 1 And spdMain.Sheets(0).RowCount = 0 Then
                strMsg = "出力するデータはありません"
                Exit Sub
            End If

            '画面をロックする
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Call FK01.FK01_WriteOpeLog("印刷", "商品コード: " & Me.txtHinCd.Text & ", 期間: " & Me.txtKikanFr.Text & " ～ " & Me.txtKikanTo.Text)

            Dim strZPrinter As String = ""
            Dim blnZPrinterExist As Boolean = False
            Dim strRtn As String = ""
            ' The printer stored as ZenkaiPrinterName is tried first.
            Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", strZPrinter)
            Dim strNewPrinter As String = ""
            strNewPrinter = Com02_CheckWanPrinter(strZPrinter, strRtn, blnZPrinterExist)

            ' An empty result falls back to strRtn; printing stops only when both are empty and
            ' preview is off, so preview can still run with no printer.
            If strNewPrinter = "" Then
                strNewPrinter = strRtn

                '両方ともだめであればエラー終了
                If chkPreview.Checked = False And strNewPrinter = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & "プリンタを設定してください", C_XLS_SHEET_NM, MessageBoxButtons.OK)
                    Exit Sub
                End If
            End If

            '印刷処理
            Call FK01.FK01_SetDefaultPrinter(strNewPrinter)

            '印刷処理
            If PrintCommon(False, strMsg) < 0 Then
                ' PrintCommon reports its failure through strMsg, which Finally shows.
                Exit Sub
            End If

            '印刷ブラウザー起動（引数：キャプション、条件、FLDB名、ヘッダー）
            Dim frmPrev As FRM_COM01_Preview = New FRM_COM01_Preview(C_XLS_SHEET_NM, gstrMyTmpDirNm & "\商品履歴", strNewPrinter, True)  '印刷プレビューブラウザー
            ' The document is taken from XlsxReport1 under C_XLS_SHEET_NM, the same name used when
            ' the report was built.
            frmPrev.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM))

            ' The Preview checkbox chooses between the preview dialog and direct printing.
            If Me.chkPreview.Checked Then
                frmPrev.ShowDialog(Me)
            Else
                frmPrev.PrintDirect()
            End If
            Call frmPrev.Dispose()
            frmPrev = Nothing

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            'カレントプリンターを元に戻す
            Call FK01.FK01_SetDefaultPrinter(gstrDefaultPrinterNm)
            ' A PrintCommon that failed before its own cleanup leaves m_frmSyori open; it is
            ' closed here.
            Try
                'カーソルを元に戻す
                If Not (m_frmSyori Is Nothing) Then
                    'マウスカーソルを元に戻す
                    Dim strWk As String = ""
                    Call FK01_FncToTopGamen(Me.Handle, strWk)

                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch
            End Try

            '画面のロックを解除する
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
#End Region

#Region "[F11]エクセル出力"
    '****************************************************************************
    '　機能：[F11]EXCELが押された時の処理
    '　備考：
    '****************************************************************************
    Protected Overrides Sub SubF11Syori()
        ' Exports the spread to Excel through SetExceDirectOut with a two-line condition text,
        ' after the same no-data check as printing.
        Dim strMsg As String = ""

        Try

            If spdMain.Sheets.Count = 1 And spdMain.Sheets(0).RowCount = 0 Then
                strMsg = "出力するデータはありません"
                Exit Sub
            End If

            Call FK01.FK01_WriteOpeLog("エクセル", "商品コード: " & Me.txtHinCd.Text & ", 期間: " & Me.txtKikanFr.Text & " ～ " & Me.txtKikanTo.Text)

            '画面をロックする
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' Setting Length to 0 clears whatever the last print or export put in the builder.
            m_prtJoken.Length = 0
            ' The period line uses m_Joken.KikanFr from the last search but the current text of
            ' txtKikanTo.
            m_prtJoken.AppendLine("商品: " & txtHinCd.Text.Trim & " " & lblHinRm.Text)
            m_prtJoken.AppendLine("期間: " & Com06_DayFmt(m_Joken.KikanFr.ToString) & " ～ " & Com06_DayFmt(Com06_99toDD(Trim(Me.txtKikanTo.Text) & "99")))

            ' Any error message from the export comes back through strMsg and is shown in Finally.
            Call SetExceDirectOut(Me, C_XLS_SHEET_NM, spdMain, m_prtJoken, strMsg)

            Exit Sub

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf &
                         st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf &
                         st.GetFrame(0).GetMethod().Name()
        Finally
            Try
                'カーソルを元に戻す
                If Not (m_frmSyori Is Nothing) Then
                    'マウスカーソルを元に戻す
                    Dim strWk As String = ""
                    Call FK01_FncToTopGamen(Me.Handle, strWk)

                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch
            End Try

            '画面のロックを解除する
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If
        End Try

    End Sub
#End Region

#End Region

#Region "その他作成関数"

    '****************************************************************************
    '　機能：印刷・プレビュー処理
    '　備考：
    '****************************************************************************
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Checks the template, opens a progress form, builds the one-line condition text, loads
        ' the design constants and calls PrintData. Returns 0, or -255 with PO_ErrMsg set; on
        ' failure the progress form is left open for the caller to close.
        PrintCommon = -255               '関数戻り値

        Try

            PO_ErrMsg = ""

            'デザインファイルの存在チェック
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                ' The missing path is put in the message so the user can see where the template
                ' was expected.
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & _
                            "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Function
            End If


            'プログレスバー表示
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ出力中"})
            ' One step is set because the row count is not known at this point.
            m_frmSyori.SetBarValue(1, 0, 0)      'この処理ではメインデータの数がわからないため非表示にしておく


            'Excel出力▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼▼

            'プレビュー処理
            m_prtJoken.Length = 0
            ' One line here, unlike the two-line version built for Excel export.
            m_prtJoken.Append("商品: " & txtHinCd.Text.Trim & " " & lblHinRm.Text & " 期間： " & Com06_DayFmt(m_Joken.KikanFr.ToString) & " ～ " & Com06_DayFmt(Com06_99toDD(Trim(Me.txtKikanTo.Text) & "99")))

            'Excel出力時に使用する、設計書のセル情報を設定

            m_Design_StartRow = C_DSN_START_ROW
            ' These must be set before PrintData, since KaiPage, PrintRowMeisai and the border
            ' functions compute rows and columns from them.
            m_Design_Rows = C_DSN_ROWS
            m_Design_PageRow = C_DSN_PAGEROW
            m_Design_Cols = C_DSN_COLS
            m_Design_ShtNm = C_XLS_SHEET_NM


            ' PrintData shows its own message; PO_ErrMsg stays empty in that case.
            If PrintData(PI_ForExcel) < 0 Then Exit Function

            'マウスカーソルを元に戻す
            Call FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)

            ' Closed only on success; the callers' Finally blocks close it otherwise.
            m_frmSyori.Close()
            m_frmSyori = Nothing

            Return 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & st.GetFrame(0).GetMethod().Name

        End Try

    End Function

    '****************************************************************************
    '　機能：モードに応じた画面の遷移を行う
    '　引数：PI_Mode　(I)  MyMode型（画面モードデータ）
    '　備考：
    '****************************************************************************
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        ' Applies a screen mode: shows or hides the panels and spread and enables or disables F5
        ' to F11. Unknown values are reported, and m_mode is still updated afterwards.
        Dim strMsg As String = ""

        Try
            Select Case PI_Mode

                ' Used when Load fails: the condition panel is hidden and every function key is
                ' disabled.
                Case MyMode.InitErr                                     '初期状態　エラー終了
                    Me.pnl1.Visible = False

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Condition entry: the panel is shown and every function key stays disabled until
                ' a search succeeds.
                Case MyMode.Init                                     '初期状態

                    '初期時の配置(条件入力画面)
                    Me.pnl1.Visible = True

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                ' After a successful search only F10 (print) and F11 (Excel) are enabled.
                Case MyMode.Hyoji

                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)

                    ' The spread was hidden during the search; it is shown and focused only here.
                    Me.spdMain.Visible = True
                    Me.ActiveControl = Me.spdMain

                Case Else
                    ' An out-of-range mode only produces a message; button states are left as they
                    ' were.
                    strMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & CStr(PI_Mode) & "  SubChangeModeプロシージャ"
            End Select

            m_mode = PI_Mode        '現在のモードを保存

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & st.GetFrame(0).GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '****************************************************************************
    '　機能：ini ファイルから配置情報を復元する
    '　引数：
    '　備考：
    '****************************************************************************
    Private Function ReadIni() As Integer

        Dim strMsg As String = ""
        ReadIni = -255               '関数戻り値

        Try

            ' Returns 0 without reading the ini file; the window and checkbox settings are read in
            ' the constructor.
            Return 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf &
                         st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf &
                         st.GetFrame(0).GetMethod().Name()
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '****************************************************************************
    '　機能：iniファイルに配置情報を保存する
    '****************************************************************************
    Private Function WriteIni() As Integer

        Dim strMsg As String = ""
        WriteIni = -255               '関数戻り値

        Try

            ' Returns 0 without writing; FormClosing writes the settings itself before calling
            ' this.
            Return 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf &
                         st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf &
                         st.GetFrame(0).GetMethod().Name()
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

#End Region

    ''' <summary>
    ''' Copies the screen conditions into m_Joken, picks the calculation end date, replaces m_ds and
    ''' calls GetData. Returns 0, or -255 after showing a message on error or cancel.
    ''' </summary>
    Private Function GetRirekiData() As Integer

        Dim strMsg As String = ""
        GetRirekiData = -255               '関数戻り値

        Try

            'スプレッドのタイトル以下の条件をそれぞれ構造体変数にセットする（後で各プロシージャの引数に用いる）
            '印刷条件構造体の初期化
            m_Joken.Initialize()

            ' m_Joken is reinitialised and refilled on every search, so ShowData always works from
            ' the current inputs.
            m_Joken.HinCd = Trim(Me.txtHinCd.Text)
            m_JokenInzi.HinCd = Trim(Me.txtHinCd.Text)
            m_JokenInzi.HinRm = Trim(Me.lblHinRm.Text)

            ' The From month gets "01" appended, making a yyyyMMdd string that ShowData compares
            ' with HENK_YMD.
            m_Joken.KikanFr = Trim(Me.txtKikanFr.Text) + "01"
            ' The To month gets "99" appended and goes through Com06_99toDD; the same expression
            ' is used for the labels and the period text.
            m_Joken.KikanTo = Com06_99toDD(Trim(Me.txtKikanTo.Text) & "99")

            ' The stock-day calculation runs only when the checkbox is on and the item's
            ' m_ZaikoKbn is 1; otherwise cCalKado is 0 and ShowData blanks the ratio labels.
            If Me.chkCalKado.Checked = True Then
                If m_ZaikoKbn = 1 Then
                    m_Joken.cCalKado = 1
                Else
                    m_Joken.cCalKado = 0
                End If
            Else
                m_Joken.cCalKado = 0
            End If

            ' When today lies inside the range, m_strKikanTo becomes today, so day counts in
            ' ShowData and AddRowMeisai stop at today; otherwise they run to KikanTo.
            If Now.ToString("yyyyMMdd") <= m_Joken.KikanTo And Now.ToString("yyyyMMdd") >= m_Joken.KikanFr Then
                m_strKikanTo = Now.ToString("yyyyMMdd")
            Else
                m_strKikanTo = m_Joken.KikanTo
            End If


            'プログレスバー表示（取得、集計、表示）
            m_frmSyori.SetBarValue(2, 0, 0)

            'データセットを破棄
            If m_ds IsNot Nothing Then
                ' The previous result set is disposed before a new DataSet is created for GetData.
                Call m_ds.Dispose()
                m_ds = Nothing
            End If

            m_ds = New DataSet()

            'データ取得
            If GetData(m_ds, strMsg) < 0 Then Exit Function

            ' The cancel check comes after GetData, so a cancel takes effect only once the data
            ' has been read.
            m_frmSyori.CountUp(0)

            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                strMsg = "処理を中止しました。"
                GoTo lblExit
            End If

            Return 0

lblExit:
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf &
                     st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf &
                     st.GetFrame(0).GetMethod().Name()
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Shows the inclusive day count from the first day of the From month to the end of the To
    ''' month, or to now if that is earlier. Parse failures leave a date at the Date default, and a
    ''' non-positive span leaves the label empty.
    ''' </summary>
    Private Sub txtKikan_ValueChanged(sender As Object, e As EventArgs) Handles txtKikanFr.ValueChanged, txtKikanTo.ValueChanged
        Dim dateFr As Date = Nothing
        Dim dateTo As Date = Nothing
        Try
            ' Each parse has its own Try, so a half-typed value only blanks the result instead of
            ' raising.
            dateFr = Com06_ToDate(Trim(Me.txtKikanFr.Text) & "01", DATESTR_TYPE.YMD)
        Catch ex As Exception

        End Try
        Try
            ' The end of the range is capped at now, matching the m_strKikanTo cap used in the
            ' calculations.
            If Now > Com06_ToDate(Com06_99toDD(Trim(Me.txtKikanTo.Text) & "99"), DATESTR_TYPE.YMD) Then
                dateTo = Com06_ToDate(Com06_99toDD(Trim(Me.txtKikanTo.Text) & "99"), DATESTR_TYPE.YMD)
            Else
                dateTo = Now
            End If

        Catch ex As Exception

        End Try

        Try
            If dateFr < dateTo Then
                Me.lblKikanNissu.Text = ""
                ' Example: From and To 30 days apart gives DateDiff 30, plus 1, shown as "31 日".
                Me.lblKikanNissu.Text = CStr(DateDiff(DateInterval.Day, dateFr, dateTo) + 1)
                If Me.lblKikanNissu.Text <> "" Then
                    Me.lblKikanNissu.Text = Me.lblKikanNissu.Text & " 日"
                End If
            Else
                Me.lblKikanNissu.Text = ""
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Looks up the typed code in M52_HIN for the company and fills the acquisition labels and
    ''' m_ZaikoKbn. When the code is empty or not found, only the three labels are cleared;
    ''' m_ZaikoKbn and lblMsg keep their previous values.
    ''' </summary>
    Private Sub txtHinCd_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHinCd.Validated
        Dim sbSQL As New StringBuilder
        Dim ds As DataSet = Nothing             'データセット

        If txtHinCd.Text.Trim <> "" Then
            sbSQL.Length = 0
            sbSQL.AppendLine("SELECT ")
            sbSQL.AppendLine(" M52.ZAIKO_YOUHI, ")
            sbSQL.AppendLine(" M52.SYUTOKU_YMD, ")
            sbSQL.AppendLine(" M52.SYUTOKU_KIN, ")
            sbSQL.AppendLine(" M52.TAIYO_NENSU ")
            sbSQL.AppendLine("FROM ")
            sbSQL.AppendLine(" M52_HIN AS M52 ")
            sbSQL.AppendLine("WHERE")
            ' Single quotes in the code and company are doubled before being placed in the
            ' literal.
            sbSQL.AppendLine(" M52.HIN_CD = '" & Me.txtHinCd.Text.Trim.Replace("'", "''") & "' AND ")
            sbSQL.AppendLine(" M52.KAISYA_CD = '" & gstrKaiCd.Replace("'", "''") & "' ")

            'SQL文の実行
            ds = New DataSet()
            ' OrElse stops at the first true test, so the table and row are only touched after the
            ' query succeeded and returned a row.
            If FK01.gcnnMain.ExecuteAdapter(sbSQL.ToString, ds, "") < 0 OrElse ds.Tables.Count = 0 OrElse ds.Tables(0).Rows.Count = 0 Then
                Me.lblSyutokuYmd.Text = ""
                Me.lblSyutokuKin.Text = ""
                Me.lblTaiyoNensu.Text = ""
            Else
                Me.lblSyutokuYmd.Text = Com06_DayFmt(CStr(ds.Tables(0).Rows(0).Item("SYUTOKU_YMD")))
                Me.lblSyutokuKin.Text = CDec(ds.Tables(0).Rows(0).Item("SYUTOKU_KIN")).ToString("#,##0") & " 円"
                Me.lblTaiyoNensu.Text = CInt(ds.Tables(0).Rows(0).Item("TAIYO_NENSU")).ToString("#,##0") & " 年"
                ' NotNeed sets m_ZaikoKbn to 0, which later makes GetRirekiData turn cCalKado off,
                ' and the message explains why no ratio is shown.
                If CInt(ds.Tables(0).Rows(0).Item("ZAIKO_YOUHI")) = FKDef.genmZaikoYouhi.NotNeed Then
                    Me.lblMsg.Text = "在庫管理「不要」の商品のため、稼働率計算はできません"
                    Me.m_ZaikoKbn = 0
                Else
                    Me.lblMsg.Text = ""
                    Me.m_ZaikoKbn = 1
                End If
            End If
        Else
            Me.lblSyutokuYmd.Text = ""
            Me.lblSyutokuKin.Text = ""
            Me.lblTaiyoNensu.Text = ""

        End If
        ' The DataSet exists only when a code was entered, hence the Nothing check before Dispose.
        If ds IsNot Nothing Then
            Call ds.Dispose()
        End If
        ds = Nothing

    End Sub

End Class
