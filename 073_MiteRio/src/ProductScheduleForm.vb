' Shows a day-by-day schedule of quantities for one item code over a chosen period, and can export
' the same layout to an Excel workbook built from a template. A search first runs FncErrCheck.
' GetHinYoteiData then fills the shared condition holder m_Joken from the inputs and calls
' GetData. After that, ShowData and ExcelOut both read the period list m_kikanList and the detail
' and summary lists. So an export needs a completed search first, and SubChangeMode enables F10
' only at the end of a successful search. Double-clicking a grid row launches an entry program
' chosen by the row's status text and waits for its window handle. Window bounds, three checkbox
' states and eight status colors are restored in the constructor and saved when the form closes.
Option Explicit On
Imports System.Globalization
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model

Public Class ProductScheduleForm
    Inherits FRM_COM01_001

#Region "定数"
    ''' <summary>
    ''' Named cell styles that SetSpdDefine registers on spdMain. SpdAddRow applies them by name:
    ''' the left-aligned text style goes on fixed columns 1 to 7 and the quantity style goes on
    ''' every day column.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_SUR As String = "stySur"

    Private Const C_COLWIDTH_YMD As Integer = 80
    Private Const C_COLWIDTH_TOKSKCD As Integer = 115
    Private Const C_COLWIDTH_KIN As Integer = 105

    ''' <summary>
    ''' Program IDs and executable file names for the three entry programs that a row double-click
    ''' can open. The ID is used for the permission lookup and for the running-program checks. The
    ''' file name is joined with gstrExeDirNm in the constructor.
    ''' </summary>
    Private Const C_JYU_PGID As String = "D06"
    Private Const C_JYU_EXENAME As String = "FkHb_D06.exe"
    Private Const C_URI_PGID As String = "D11"
    Private Const C_URI_EXENAME As String = "FkHb_D11.exe"
    Private Const C_SYU_PGID As String = "D61"
    Private Const C_SYU_EXENAME As String = "FkHb_D61.exe"

    ''' <summary>
    ''' Number of summary rows at the bottom of the grid. SetSpdDefine freezes this many trailing
    ''' rows so the summaries stay in view while detail rows scroll. ShowData's footer colors reach
    ''' back from the last row by up to this many rows.
    ''' </summary>
    Private Const C_LINES_GOKEI As Integer = 5

    ''' <summary>
    ''' Serves as the report and sheet name for the export and as the caption of every message box
    ''' on this form.
    ''' </summary>
    Private Const C_XLS_SHEET_NM As String = "商品予定表"

    ''' <summary>
    ''' Template coordinates for the Excel export. Detail rows start at sheet row 10 in A1 terms,
    ''' which is zero-based row 9 in the Pos calls. Day columns start at zero-based column 8, and
    ''' the month header row is zero-based row 6.
    ''' </summary>
    Private Const C_DSN_START_ROW As Integer = 10
    Private Const C_DSN_KIKAN_START_COL As Integer = 8
    Private Const C_DSN_KIKAN_YM_ROW As Integer = 6

#End Region

#Region "列挙体"
    ''' <summary>
    ''' Screen states. InitErr follows a failure during Load, Init applies before any search, and
    ''' Hyoji applies once results are displayed. SubChangeMode switches controls for each state and
    ''' records it in m_mode.
    ''' </summary>
    Private Enum MyMode
        InitErr
        Init
        Hyoji
    End Enum

    ''' <summary>
    ''' Fixed grid columns, in display order. DataNo in column 0 is hidden by SetSpdDefine but still
    ''' holds the internal record number that spdMain_CellDoubleClick reads. ListEnd has the value
    ''' 8, the same as C_DSN_KIKAN_START_COL, where the day columns begin.
    ''' </summary>
    Private Enum enmCol As Integer
        DataNo = 0
        DataSyu
        DenNo
        TokskCd
        TokskRm
        HaitYmd
        EndYmd
        SoukoRm
        ListEnd
    End Enum
#End Region


#Region "変数"
    Private m_mode As MyMode

    ''' <summary>
    ''' Permission level and full executable path for each launchable program. The constructor fills
    ''' these, and spdMain_CellDoubleClick checks the level with FK01_Kengen_CanUse before it
    ''' launches anything.
    ''' </summary>
    Private m_nKyokaKbn_Jyu As Integer
    Private m_exePath_Jyu As String
    Private m_nKyokaKbn_Uri As Integer
    Private m_exePath_Uri As String
    Private m_nKyokaKbn_Syu As Integer
    Private m_exePath_Syu As String

    ''' <summary>
    ''' Zero-based index of the next detail row in the Excel export. ExcelOut resets it to 0, and
    ''' each successful ExcelAddRow writes at this index and then adds one. After an export it
    ''' therefore equals the number of rows written, and ExcelOut uses that value to place the
    ''' footer.
    ''' </summary>
    Private m_xlsOutRowCount As Integer

    ''' <summary>
    ''' Active sheet of spdMain, captured by SetSpdDefine. ShowData, SpdAddRow and the double-click
    ''' handler all go through it, so SetSpdDefine must run before any of them.
    ''' </summary>
    Private m_sht As FarPoint.Win.Spread.SheetView

    ''' <summary>
    ''' Template file name built from gstrPgID and gstrPgNm. It is looked up under gstrXlsDirNm by
    ''' both SubF10Syori and ExcelOut.
    ''' </summary>
    Public m_ExcelTemplateNm As String

#End Region

#Region "コンストラクタ"
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     初期処理</summary>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Public Sub New()
        InitializeComponent()

        ' Receives any error text. The Finally shows it and sets DialogResult to Abort, so an
        ' exception or a failed permission lookup leaves the form marked as aborted.
        Dim sErrMsg As String = ""
        Dim sTmp As String = ""

        Try
            Me.Text = Me.lblFrmTitle.Text

            '操作エリアを非表示とする
            Me.pnl1.Visible = False

            ' The operation panel fills the client area but stays hidden until SubChangeMode(Init)
            ' makes it visible.
            Me.pnl1.Dock = DockStyle.Fill

            '★Windows状態・サイズのINIファイルからの取得＆設定
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", sTmp) = 0 And sTmp <> "" Then
                ' FormClosing saves WindowState as its number, and CStr of the enum gives the same
                ' digits, so the strings compare directly. A saved Maximized restores only the
                ' state. A saved Minimized restores nothing, so the form keeps its designer
                ' bounds. Any other state applies each of the four bounds only if that key was
                ' read and is not empty.
                If sTmp = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf sTmp <> CStr(FormWindowState.Minimized) Then
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", sTmp) = 0 And sTmp <> "" Then
                        Me.Width = CInt(sTmp)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", sTmp) = 0 And sTmp <> "" Then
                        Me.Height = CInt(sTmp)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", sTmp) = 0 And sTmp <> "" Then
                        Me.Top = CInt(sTmp)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", sTmp) = 0 And sTmp <> "" Then
                        Me.Left = CInt(sTmp)
                    End If
                End If
            End If

            ' A checkbox starts unchecked only when the INI read succeeds and the value is exactly
            ' "0". A missing key, a failed read or any other value leaves it checked. This matches
            ' the "1" and "0" written in FormClosing.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "chkMitData", sTmp) = 0 And sTmp = "0" Then
                chkMitData.Checked = False
            Else
                chkMitData.Checked = True
            End If
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "chkHtuData", sTmp) = 0 And sTmp = "0" Then
                chkHtuData.Checked = False
            Else
                chkHtuData.Checked = True
            End If
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "chkHenYmd", sTmp) = 0 And sTmp = "0" Then
                chkHenYmd.Checked = False
            Else
                chkHenYmd.Checked = True
            End If

            ' Must be set before SubF10Syori checks whether the template exists. For example, with
            ' program ID P and name N it becomes FkHb_ListFmtP_N.xlsx.
            m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"

            '条件格納領域の初期化
            m_Joken.Initialize()

            ReadIni()

            ' Each SendToBack puts the control behind the one before, so pnlTitle ends up
            ' rearmost, then pnlFoot, then pnl1. WinForms lays out docked controls from the
            ' rearmost forward, so pnl1, which fills, is laid out after the other two.
            pnl1.SendToBack()         '操作エリア背面化
            pnlFoot.SendToBack()      'フッターエリア背面化
            pnlTitle.SendToBack()     'タイトルエリア背面化

            'スプレッドの内容定義
            If SetSpdDefine() <> 0 Then
                Exit Try
            End If

            ' Each permission lookup must succeed before its executable path is built. The first
            ' failure skips everything after it, including the default dates, the color restore
            ' and the switch to Init mode.
            If FK01_GetKengen(C_JYU_PGID, gstrInpMan, m_nKyokaKbn_Jyu, sErrMsg) <> 0 Then
                Exit Try
            End If
            Call Com05_PathBuild(gstrExeDirNm, C_JYU_EXENAME, m_exePath_Jyu)
            If FK01_GetKengen(C_URI_PGID, gstrInpMan, m_nKyokaKbn_Uri, sErrMsg) <> 0 Then
                Exit Try
            End If
            Call Com05_PathBuild(gstrExeDirNm, C_URI_EXENAME, m_exePath_Uri)
            If FK01_GetKengen(C_SYU_PGID, gstrInpMan, m_nKyokaKbn_Syu, sErrMsg) <> 0 Then
                Exit Try
            End If
            Call Com05_PathBuild(gstrExeDirNm, C_SYU_EXENAME, m_exePath_Syu)

            ' Default period is today through one month ahead, with the one-week option selected.
            ' txtKikanTo can be edited only in the specified-range option. For the other options,
            ' GetHinYoteiData computes the end date from the start and ignores this box.
            Me.txtKikanFr.Text = DateAndTime.Now.ToString("yyyyMMdd")
            Me.txtKikanTo.Text = DateAndTime.Now.AddMonths(1).ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo)
            Me.radKikan1Week.Checked = True
            m_NowYmd = DateAndTime.Now.ToString("yyyyMMdd")

            txtHinCd.Text = ""
            lblHinRm.Text = ""
            txtSoukoCd.Text = ""
            lblSoukoRm.Text = ""

            '前回起動時の色を取得
            Call FK01_GetUnyoInfoOne("LG01", "", "ColorMitumori", sTmp, sErrMsg, "", "", "")
            If sTmp <> "" Then
                Try
                    m_colorMitumori = System.Drawing.Color.FromArgb(CInt(sTmp))
                Catch ex As Exception

                End Try
            End If
            Call FK01_GetUnyoInfoOne("LG01", "", "ColorYoyaku", sTmp, sErrMsg, "", "", "")
            If sTmp <> "" Then
                Try
                    m_colorYoyaku = System.Drawing.Color.FromArgb(CInt(sTmp))
                Catch ex As Exception

                End Try
            End If
            Call FK01_GetUnyoInfoOne("LG01", "", "ColorJyuZan", sTmp, sErrMsg, "", "", "")
            If sTmp <> "" Then
                Try
                    m_colorJyuZan = System.Drawing.Color.FromArgb(CInt(sTmp))
                Catch ex As Exception

                End Try
            End If
            Call FK01_GetUnyoInfoOne("LG01", "", "ColorUri", sTmp, sErrMsg, "", "", "")
            If sTmp <> "" Then
                Try
                    m_colorUri = System.Drawing.Color.FromArgb(CInt(sTmp))
                Catch ex As Exception

                End Try
            End If
            Call FK01_GetUnyoInfoOne("LG01", "", "ColorUriHen", sTmp, sErrMsg, "", "", "")
            If sTmp <> "" Then
                Try
                    m_colorUriHen = System.Drawing.Color.FromArgb(CInt(sTmp))
                Catch ex As Exception

                End Try
            End If
            Call FK01_GetUnyoInfoOne("LG01", "", "ColorSyuYoyaku", sTmp, sErrMsg, "", "", "")
            If sTmp <> "" Then
                Try
                    m_colorSyuYoyaku = System.Drawing.Color.FromArgb(CInt(sTmp))
                Catch ex As Exception

                End Try
            End If
            Call FK01_GetUnyoInfoOne("LG01", "", "ColorSyu", sTmp, sErrMsg, "", "", "")
            If sTmp <> "" Then
                Try
                    m_colorSyu = System.Drawing.Color.FromArgb(CInt(sTmp))
                Catch ex As Exception

                End Try
            End If
            Call FK01_GetUnyoInfoOne("LG01", "", "ColorSyuSumi", sTmp, sErrMsg, "", "", "")
            If sTmp <> "" Then
                Try
                    m_colorSyuSumi = System.Drawing.Color.FromArgb(CInt(sTmp))
                Catch ex As Exception

                End Try
            End If

            ' The eight labels are both the on-screen color legend and the editors used by
            ' lblColorMitumori_Click. That handler copies their colors back into these fields, so
            ' labels and fields start out in agreement here.
            lblColorMitumori.BackColor = m_colorMitumori
            lblColorJyuYoyaku.BackColor = m_colorYoyaku
            lblColorJyuZan.BackColor = m_colorJyuZan
            lblColorUri.BackColor = m_colorUri
            lblColorUriHen.BackColor = m_colorUriHen
            lblColorSyuYoyaku.BackColor = m_colorSyuYoyaku
            lblColorSyu.BackColor = m_colorSyu
            lblColorSyuSumi.BackColor = m_colorSyuSumi

            ' モード初期化
            SubChangeMode(MyMode.Init)

            Exit Try
            '例外が発生した時の処理
        Catch ex As Exception
            'スタックトレースから発生場所を特定する
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ' GetFrame(0) of a new StackTrace is the method running this Catch, so the message
            ' names this class and method rather than the place where the exception was first
            ' thrown. Every handler in this form builds its error text the same way.
            sErrMsg = ex.Message + ControlChars.NewLine + ControlChars.NewLine + _
                      st.GetMethod().ReflectedType.ToString() + ControlChars.NewLine + _
                      st.GetMethod().Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

#End Region


#Region "フォームイベント"
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     初回画面表示時処理</summary>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub ProductScheduleForm_Load( _
                ByVal sender As Object, _
                ByVal e As System.EventArgs _
            ) Handles MyBase.Load

        Dim sErrMsg As String = ""

        Try
            'アクティブPG更新
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, sErrMsg) < 0 Then
                Exit Try
            End If

            'ファンクションボタン設定
            Call CtlDef.SetShortcuts(Me, Me.GcShortcut1, Nothing, True)

            '実行ログ
            For i As Integer = 0 To gstrAddParam.Length - 1
                ' Every launch argument is written to the execution log with its index before any
                ' of them is applied.
                FK01_WriteJikkoLog("引数" & i & " [" & gstrAddParam(i) & "] ")
            Next

            '引数があれば、それで設定
            If gstrAddParam.Length >= 10 Then
                ' With ten or more arguments, index 9 sets the end date here. It is applied again
                ' at the end of the nested chain below, after the period option has been set.
                txtKikanTo.Text = gstrAddParam(9)
            End If
            ' With at least three arguments, the form is driven from them and a search runs at
            ' once. Index 2 is the item code, 3 the warehouse, 4 the start date, 5 to 7 the three
            ' checkboxes, 8 the period option and 9 the end date. Each later index is read only
            ' when all earlier ones exist. A non-numeric value at index 5 to 8 makes CInt throw,
            ' which lands in the Catch and switches the form to InitErr.
            If gstrAddParam.Length >= 3 Then
                txtHinCd.Text = gstrAddParam(2)
                txtHinCd.CdCheck()
                If gstrAddParam.Length >= 4 Then
                    ' The value "ZZZZZ" clears the warehouse code, which makes the search cover
                    ' all warehouses. CdCheck runs either way.
                    If gstrAddParam(3) = "ZZZZZ" Then
                        ' ZZZZZが指定された場合は、CLEARする
                        txtSoukoCd.Text = ""
                    Else
                        txtSoukoCd.Text = gstrAddParam(3)
                    End If
                    txtSoukoCd.CdCheck()
                    If gstrAddParam.Length >= 5 Then
                        txtKikanFr.Text = gstrAddParam(4)
                        If gstrAddParam.Length >= 6 Then
                            ' For each checkbox argument, 0 means unchecked and any other number
                            ' means checked. For example, "2" checks the box.
                            If CInt(gstrAddParam(5)) = 0 Then
                                chkMitData.Checked = False
                            Else
                                chkMitData.Checked = True
                            End If
                            If gstrAddParam.Length >= 7 Then
                                If CInt(gstrAddParam(6)) = 0 Then
                                    chkHtuData.Checked = False
                                Else
                                    chkHtuData.Checked = True
                                End If
                                If gstrAddParam.Length >= 8 Then
                                    If CInt(gstrAddParam(7)) = 0 Then
                                        chkHenYmd.Checked = False
                                    Else
                                        chkHenYmd.Checked = True
                                    End If
                                    If gstrAddParam.Length >= 9 Then
                                        ' Period option codes: 1 one month, 2 three months, 3 half
                                        ' year, 4 one year, 5 specified range, and anything else
                                        ' one week. For example, "5" checks radKikanSitei, whose
                                        ' CheckedChanged makes txtKikanTo editable, so the end
                                        ' date at index 9 is used in the search.
                                        Select Case CInt(gstrAddParam(8))
                                            Case 1
                                                radKikan1Month.Checked = True
                                            Case 2
                                                radKikan3Month.Checked = True
                                            Case 3
                                                radKikanHalfYear.Checked = True
                                            Case 4
                                                radKikan1Year.Checked = True
                                            Case 5
                                                radKikanSitei.Checked = True
                                            Case Else
                                                radKikan1Week.Checked = True
                                        End Select
                                        If gstrAddParam.Length >= 10 Then
                                            txtKikanTo.Text = gstrAddParam(9)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                ' Runs the same path as the search button, which does not use its arguments. If
                ' the search fails, it shows its own message and the mode stays as the constructor
                ' left it.
                Call btnSearch_Click(Nothing, Nothing)
            Else
                ' モード初期化
                SubChangeMode(MyMode.Init)
            End If

            Exit Try

        Catch ex As Exception
            'スタックトレースから発生場所を特定する
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            sErrMsg = ex.Message + ControlChars.NewLine + ControlChars.NewLine + _
                      st.GetMethod().ReflectedType.ToString() + ControlChars.NewLine + _
                      st.GetMethod().Name
        Finally

            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                ' モード初期化（エラー発生時）
                SubChangeMode(MyMode.InitErr)
            End If

        End Try

    End Sub

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     閉じる（X）ボタン押下時処理</summary>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub ProductScheduleForm_FormClosing( _
                        ByVal sender As Object, _
                        ByVal e As System.Windows.Forms.FormClosingEventArgs _
            ) Handles MyBase.FormClosing
        Dim cBASE As String = ""

        ''終了ログ
        FK01_WriteOpeLog("終了", "")

        '★Windows状態・サイズのINIファイルへの記録
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

        ' Written as "1" or "0". On the next start, only "0" turns the box off again.
        If chkMitData.Checked = True Then
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "chkMitData", "1")
        Else
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "chkMitData", "0")
        End If

        If chkHtuData.Checked = True Then
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "chkHtuData", "1")
        Else
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "chkHtuData", "0")
        End If

        If chkHenYmd.Checked = True Then
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "chkHenYmd", "1")
        Else
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "chkHenYmd", "0")
        End If

        ' Stored as ARGB integer text so that the constructor can rebuild each color with
        ' Color.FromArgb(CInt(...)). These values include any changes made through the color
        ' labels in this session.
        Call FK01_WriteUnyoInfo("LG01", "", "ColorMitumori", m_colorMitumori.ToArgb().ToString(), cBASE, True, True, "", "", "", "")
        Call FK01_WriteUnyoInfo("LG01", "", "ColorYoyaku", m_colorYoyaku.ToArgb().ToString(), cBASE, True, True, "", "", "", "")
        Call FK01_WriteUnyoInfo("LG01", "", "ColorJyuZan", m_colorJyuZan.ToArgb().ToString(), cBASE, True, True, "", "", "", "")
        Call FK01_WriteUnyoInfo("LG01", "", "ColorUri", m_colorUri.ToArgb().ToString(), cBASE, True, True, "", "", "", "")
        Call FK01_WriteUnyoInfo("LG01", "", "ColorUriHen", m_colorUriHen.ToArgb().ToString(), cBASE, True, True, "", "", "", "")
        Call FK01_WriteUnyoInfo("LG01", "", "ColorSyuYoyaku", m_colorSyuYoyaku.ToArgb().ToString(), cBASE, True, True, "", "", "", "")
        Call FK01_WriteUnyoInfo("LG01", "", "ColorSyu", m_colorSyu.ToArgb().ToString(), cBASE, True, True, "", "", "", "")
        Call FK01_WriteUnyoInfo("LG01", "", "ColorSyuSumi", m_colorSyuSumi.ToArgb().ToString(), cBASE, True, True, "", "", "", "")

        Call WriteIni()

    End Sub

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     フォームキー押下時処理</summary>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub ProductScheduleForm_KeyDown( _
                ByVal sender As Object, _
                ByVal e As System.Windows.Forms.KeyEventArgs _
            ) Handles Me.KeyDown

        ' Leaves keys to an open drop-down, so F1 pressed inside its list does not also start a
        ' search.
        If GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then
            Exit Sub
        End If

        ' The form is disabled while a search or export runs, so a repeated F1 during that time
        ' does nothing.
        If Me.Enabled = False Then
            Exit Sub
        End If

        Select Case e.KeyCode
            Case Keys.F1                    '検索ボタン
                ' Marked handled before searching, so the key is not processed further once the
                ' search has been triggered.
                e.Handled = True
                Call btnSearch_Click(Nothing, Nothing)
        End Select
    End Sub

#End Region


#Region "スプレッドControlイベント(環境依存メソッド)"

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     スプレッド書式設定定義</summary>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------------------
    Private Function SetSpdDefine() As Integer

        Dim cERR As String = ""

        ' Stays -255 unless every step finishes. The constructor treats any nonzero result as
        ' failure and stops initializing.
        SetSpdDefine = -255

        Try
            m_sht = Me.spdMain.ActiveSheet()

            ' Shows the normal arrow over locked cells instead of the grid's own locked-cell
            ' cursor.
            Me.spdMain.SetCursor(CursorType.LockedCell, Cursors.Default)

            m_sht.Rows.Default.Height = 18

            Me.spdMain.TabStripPlacement = TabStripPlacement.Top

            SpdComm.SetFocusIndicator(Me.spdMain)
            SpdComm.ChangeInputmap(Me.spdMain)

            ' Switches the sheet to R1C1 reference style.
            m_sht.ReferenceStyle = Model.ReferenceStyle.R1C1

            ' Only one cell can be selected at a time, and whole rows or columns cannot be
            ' selected.
            With m_sht.Models.Selection
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
            End With
            m_sht.OperationMode = OperationMode.Normal

            m_sht.RowHeader.Visible = False


            'フッター
            m_sht.FrozenTrailingRowCount = C_LINES_GOKEI


            ' **************************
            '  テキスト
            ' **************************
            'Left, Center, Shrink
            If SpdComm.AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT, cERR, 255, True, _
                        CellHorizontalAlignment.Left, _
                        CellVerticalAlignment.Center _
                        ) <> 0 Then
                Exit Try
            End If

            ' Right, Center, Shrink
            If SpdComm.AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT_RIGHT, cERR, 255, True, _
                        CellHorizontalAlignment.Right, _
                        CellVerticalAlignment.Center _
                        ) <> 0 Then
                Exit Try
            End If


            ' **************************
            '  数量キー行
            ' **************************
            If SpdComm.AddNamedStyle_Currency(Me.spdMain, C_STYLENAME_SUR, _
                        gKetaSUR_SYOSU_DISP, _
                        -9999999, 9999999, True, cERR, True, True, True, _
                        CellHorizontalAlignment.Right, _
                        CellVerticalAlignment.Center, _
                        FarPoint.Win.Spread.CellType.LeadingZero.No _
                        ) <> 0 Then
                Exit Try
            End If

            ' Column 0 is enmCol.DataNo. It is hidden from view, but the double-click handler
            ' still reads its value.
            m_sht.Columns(0).Visible = False

            SetSpdDefine = 0

            Exit Try

        Catch ex As Exception
            'スタックトレースから発生場所を特定する
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            cERR = ex.Message + ControlChars.NewLine + ControlChars.NewLine + _
                      st.GetMethod().ReflectedType.ToString() + ControlChars.NewLine + _
                      st.GetMethod().Name

        Finally
            If cERR <> "" Then
                MessageBox.Show(cERR, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function

#End Region

#Region "その他イベント"

    Private Sub btnSyosai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     検索ボタン押下時処理</summary>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click

        Dim cERR As String = ""

        Try

            ' The form stays disabled for the whole search, which also stops the F1 handler. The
            ' Finally re-enables it on every exit path.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' 入力チェック
            If FncErrCheck() < 0 Then
                Exit Try
            End If

            ''操作ログ
            FK01_WriteOpeLog("検索", "期間: " & Me.txtKikanFr.Text & "から" &
                                   ", 商品コード: " & Me.txtHinCd.Text.Trim() &
                                   ", 倉庫コード: " & Me.txtSoukoCd.Text.Trim()
                             )

            pnl2.Visible = False

            'バーの表示
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ表示中"})
            m_frmSyori.SetBarValue(1, 0, 0)


            '予定在庫のデータを取得
            If GetHinYoteiData() < 0 Then
                Exit Try
            End If

            m_frmSyori.SetBarValue(1, 0, 0)

            '画面データ表示処理
            If ShowData() < 0 Then
                Exit Try
            End If

            pnl2.Visible = False
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            ' A cancel during display is reported with the fixed text. The mode is not changed on
            ' this path, so F10 keeps its previous state.
            If m_frmSyori.CancelClicked = True Then
                cERR = "処理を中止しました。"
                Exit Try
            End If

            'フォーカスセット
            Me.spdMain.ActiveSheet.SetActiveCell(0, 1)
            Me.spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
            Me.spdMain.ActiveSheet.SetActiveCell(0, 0)
            Me.spdMain.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            ' Brings this window to the front before the progress window closes.
            Call FK01_FncToTopGamen(Me.Handle, cERR)

            m_frmSyori.Close()
            m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ' モード設定
            SubChangeMode(MyMode.Hyoji)

            Exit Try
            '例外が発生した時の処理
        Catch ex As Exception
            'スタックトレースから発生場所を特定する
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            cERR = ex.Message + ControlChars.NewLine + ControlChars.NewLine + _
                      st.GetMethod().ReflectedType.ToString() + ControlChars.NewLine + _
                      st.GetMethod().Name

        Finally
            Try
                ' On an early exit the progress window is still open, so it is closed here. This
                ' sits inside its own Try so that a failure while closing cannot stop the main
                ' message from being shown.
                If m_frmSyori IsNot Nothing Then
                    Call FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If cERR <> "" Then
                MessageBox.Show(cERR, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     検索時のエラーチェック</summary>
    ''' <returns>0:チェックOK/0以外:チェックエラー</returns>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------------------
    Private Function FncErrCheck() As Integer
        Dim strMsg As String = ""

        ' Stays -255 for any failed check or exception. btnSearch_Click treats a negative result
        ' as "stop, message already shown".
        FncErrCheck = -255

        Try

            ' Checks run in order, and the first failure moves focus to the box involved and picks
            ' its message. For example, a blank start date is reported even when the item code is
            ' also blank.
            If Trim(txtKikanFr.Text) = "" Then
                Me.ActiveControl = txtKikanFr
                strMsg = "期間の開始日を入力してください"
            ElseIf radKikanSitei.Checked = True AndAlso Trim(txtKikanTo.Text) = "" Then
                Me.ActiveControl = txtKikanTo
                strMsg = "期間の終了日を入力してください"
            ElseIf radKikanSitei.Checked = True AndAlso Trim(txtKikanFr.Text) > Trim(txtKikanTo.Text) Then
                Me.ActiveControl = txtKikanTo
                strMsg = "期間の終了日は開始日以降を指定してください"
            ElseIf Trim(txtHinCd.Text) = "" Then
                Me.ActiveControl = txtHinCd
                strMsg = "商品を指定してください"
            Else
                FncErrCheck = 0
                Exit Try
            End If

            ' btnSearch_Click disabled the form, so it is re-enabled before the modal message.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            ' Cleared so that the Finally does not show the same message a second time. The
            ' function still returns -255.
            strMsg = "" ' エラーを出さない

        Catch ex As Exception
            'スタックトレースから発生場所を特定する
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message + ControlChars.NewLine + ControlChars.NewLine +
                     st.GetMethod().ReflectedType.ToString() + ControlChars.NewLine +
                     st.GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function


    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     データの取得</summary>
    ''' <returns>0未満:エラー/0:正常</returns>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Private Function GetHinYoteiData() As Integer

        Dim sERR As String = ""

        GetHinYoteiData = -255

        Try
            ''条件設定
            m_Joken.SetKikanFr(Trim(txtKikanFr.Text.Replace("/", "")))
            ' Select Case True takes the first checked option, and one week is the fallback. Fixed
            ' options add to the start date: a start on the 10th with one week gives the 17th. The
            ' specified range stores the entered end date plus one day, so an entered end on the
            ' 20th is stored as the 21st.
            Select Case True
                Case Me.radKikan3Month.Checked
                    m_Joken.SetKikanTo(Com06_ToDate(txtKikanFr.Text, Com06.DATESTR_TYPE.YMD).AddMonths(3).ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo))
                Case Me.radKikanHalfYear.Checked
                    m_Joken.SetKikanTo(Com06_ToDate(txtKikanFr.Text, Com06.DATESTR_TYPE.YMD).AddMonths(6).ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo))
                Case Me.radKikan1Year.Checked
                    m_Joken.SetKikanTo(Com06_ToDate(txtKikanFr.Text, Com06.DATESTR_TYPE.YMD).AddYears(1).ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo))
                Case Me.radKikanSitei.Checked
                    m_Joken.SetKikanTo(Com06_ToDate(txtKikanTo.Text, Com06.DATESTR_TYPE.YMD).AddDays(1).ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo))
                Case Me.radKikan1Month.Checked
                    m_Joken.SetKikanTo(Com06_ToDate(txtKikanFr.Text, Com06.DATESTR_TYPE.YMD).AddMonths(1).ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo))
                Case Else
                    m_Joken.SetKikanTo(Com06_ToDate(txtKikanFr.Text, Com06.DATESTR_TYPE.YMD).AddDays(7).ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo))
            End Select

            ' Codes are trimmed. ShowData and ExcelOut later match each record's HIN_CD against
            ' this exact value, so surrounding spaces would otherwise exclude every row.
            m_Joken.HinCd = Trim(txtHinCd.Text)
            m_Joken.SoukoCd = Trim(txtSoukoCd.Text)
            ' The checkboxes become 0 or 1 flags. ExcelOut reads them back to print the condition
            ' line.
            If chkHtuData.Checked = False Then
                m_Joken.HtuData = 0
            Else
                m_Joken.HtuData = 1
            End If
            If chkHenYmd.Checked = False Then
                m_Joken.HenYmd = 0
            Else
                m_Joken.HenYmd = 1
            End If

            m_frmSyori.SetBarValue(1, 0, 0)
            ' GetData works from the conditions just set. Any text it leaves in sERR is shown by
            ' the Finally.
            If GetData(sERR) < 0 Then
                Exit Try
            End If

            ' Marks the loading step complete before checking whether the user pressed cancel.
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                sERR = "処理を中止しました。"
                Exit Try
            End If

            GetHinYoteiData = 0

            Exit Try
            '例外が発生した時の処理
        Catch ex As Exception
            'スタックトレースから発生場所を特定する
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            sERR = ex.Message + ControlChars.NewLine + ControlChars.NewLine + _
                      st.GetMethod().ReflectedType.ToString() + ControlChars.NewLine + _
                      st.GetMethod().Name

        Finally

            If sERR <> "" Then
                MessageBox.Show(sERR, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     表示処理</summary>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Private Function ShowData() As Integer
        Dim cERR As String = ""

        Dim lstSun As New List(Of Integer)
        Dim lstSat As New List(Of Integer)

        ShowData = -255

        Try

            ' Index of the last day column. For example, 31 period entries give day columns 8
            ' through 38.
            Dim nColCount As Integer = C_DSN_KIKAN_START_COL + m_kikanList.Count - 1

            m_sht.RowCount = 0

            ' Removes the day columns left by an earlier search before adding new ones. Fixed
            ' columns 0 to 7 stay, and the number of day columns always equals m_kikanList.Count.
            If m_sht.Columns.Count > C_DSN_KIKAN_START_COL Then m_sht.Columns.Remove(C_DSN_KIKAN_START_COL, m_sht.Columns.Count - C_DSN_KIKAN_START_COL)
            'カラム追加
            m_sht.Columns.Add(C_DSN_KIKAN_START_COL, m_kikanList.Count)

            ' Sets one width of 35 on every day column at once.
            m_sht.Columns(C_DSN_KIKAN_START_COL, nColCount).Width = 35

            '列名
            For ii As Integer = 0 To m_kikanList.Count - 1
                ' A ColSpan of -1 means the header cell is covered by an earlier month label and
                ' is left alone. A span over 1 merges that many header cells and shows year and
                ' month, and a span of 1 shows only the month. For example, a span of 12 at index
                ' 0 merges header columns 8 through 19.
                If m_kikanList(ii).ColSpan <> -1 Then
                    m_sht.ColumnHeader.Cells(0, ii + C_DSN_KIKAN_START_COL).ColumnSpan = CInt(m_kikanList(ii).ColSpan)
                    If m_kikanList(ii).ColSpan > 1 Then
                        m_sht.ColumnHeader.Cells(0, ii + C_DSN_KIKAN_START_COL).Text = m_kikanList(ii).dateYmd.ToString("yyyy年MM月", DateTimeFormatInfo.InvariantInfo)
                    Else
                        m_sht.ColumnHeader.Cells(0, ii + C_DSN_KIKAN_START_COL).Text = m_kikanList(ii).dateYmd.ToString("MM月", DateTimeFormatInfo.InvariantInfo)
                    End If
                End If
                m_sht.ColumnHeader.Cells(1, ii + C_DSN_KIKAN_START_COL).Text = m_kikanList(ii).dateYmd.ToString("dd", DateTimeFormatInfo.InvariantInfo)
                m_sht.ColumnHeader.Cells(2, ii + C_DSN_KIKAN_START_COL).Text = m_kikanList(ii).Youbi
                ' Today's day and weekday header cells are highlighted in orange. The comparison
                ' is on yyyyMMdd text.
                If DateAndTime.Now.ToString("yyyyMMdd") = m_kikanList(ii).dateYmd.ToString("yyyyMMdd") Then
                    m_sht.ColumnHeader.Cells(1, ii + C_DSN_KIKAN_START_COL).BackColor = Color.Orange
                    m_sht.ColumnHeader.Cells(2, ii + C_DSN_KIKAN_START_COL).BackColor = Color.Orange
                End If
                ' Weekday text "日" turns the header red and "土" turns it blue. Their column
                ' indexes are saved so borders can be drawn after all rows exist.
                Select Case m_kikanList(ii).Youbi
                    Case "日"
                        m_sht.ColumnHeader.Cells(2, ii + C_DSN_KIKAN_START_COL).ForeColor = Color.Red
                        lstSun.Add(ii + C_DSN_KIKAN_START_COL)

                    Case "土"
                        m_sht.ColumnHeader.Cells(2, ii + C_DSN_KIKAN_START_COL).ForeColor = Color.Blue
                        lstSat.Add(ii + C_DSN_KIKAN_START_COL)

                End Select
            Next

            m_sht.RowHeader.Visible = False

            'レンタル明細データ
            For ii As Integer = 0 To m_meiRent.Count - 1
                If m_Joken.HinCd = m_meiRent(ii).HIN_CD Then
                    If SpdAddRow(m_meiRent(ii), True, False, 0) < 0 Then
                        Exit Try
                    End If
                End If
            Next

            '発注残データ（合計）レンタル
            For ii As Integer = 0 To m_ftRent.Count - 1
                If m_Joken.HinCd = m_ftRent(ii).HIN_CD Then
                    If SpdAddRow(m_ftRent(ii), False, False, 1) < 0 Then
                        Exit Try
                    End If
                    Exit For
                End If
            Next

            '発注残データ（合計）販売
            For ii As Integer = 0 To m_ftSale.Count - 1
                If m_Joken.HinCd = m_ftSale(ii).HIN_CD Then
                    If SpdAddRow(m_ftSale(ii), False, False, 2) < 0 Then
                        Exit Try
                    End If
                    Exit For
                End If
            Next

            '発注残データ（合計完了）
            For ii As Integer = 0 To m_ftGokei.Count - 1
                If m_Joken.HinCd = m_ftGokei(ii).HIN_CD Then
                    If SpdAddRow(m_ftGokei(ii), False, True, 3) < 0 Then
                        Exit Try
                    End If
                    Exit For
                End If
            Next

            '発注残データ（その他）
            For ii As Integer = 0 To m_ftHoka.Count - 1
                If m_Joken.HinCd = m_ftHoka(ii).HIN_CD Then
                    If SpdAddRow(m_ftHoka(ii), False, False, 4) < 0 Then
                        Exit Try
                    End If
                    Exit For
                End If
            Next

            '発注残データ（予定在庫）
            For ii As Integer = 0 To m_ftYotei.Count - 1
                If m_Joken.HinCd = m_ftYotei(ii).HIN_CD Then
                    If SpdAddRow(m_ftYotei(ii), False, True, 5) < 0 Then
                        Exit Try
                    End If
                    Exit For
                End If
            Next

            '予定在庫行を太字
            m_sht.Cells(m_sht.RowCount - 1, C_DSN_KIKAN_START_COL, m_sht.RowCount - 1, m_sht.ColumnCount - 1).Font = New Font(Me.Font.Name, 10, FontStyle.Bold)

            '予定在庫行
            m_sht.Cells(m_sht.RowCount - 1, 4).Note = "予定在庫 ＝ 開始数 － 合計 ＋ 発注・仕入・入出庫"
            ' Column 3 of the planned-stock row shows the starting quantity. Its note lists the
            ' terms that make up that quantity, and every value shown is element 0 of its list.
            m_sht.Cells(m_sht.RowCount - 1, 3).Text = "(開始数 " & m_kaisiSur(0).ToString(gstrFmtSurSyosuDisp) & ")"
            m_sht.Cells(m_sht.RowCount - 1, 3).HorizontalAlignment = CellHorizontalAlignment.Right
            m_sht.Cells(m_sht.RowCount - 1, 3).Note = "開始数 ＝ 前日営業在庫(" & m_zaikoSur(0).ToString(gstrFmtSurSyosuDisp) & ")" & vbNewLine _
                                        & "   ＋ 期間前からの売上レンタル (" & m_keizokuUri(0).ToString(gstrFmtSurSyosuDisp) & ")" & vbNewLine _
                                        & "   － 期間前からの仕入レンタル (" & m_keizokuSir(0).ToString(gstrFmtSurSyosuDisp) & ")" & vbNewLine _
                                        & "   ＋ 期間前からの修理(除く予約） (" & m_keizokuSyuri(0).ToString(gstrFmtSurSyosuDisp) & ")" & vbNewLine _
                                        & "   － 期間前の受注残＆予約残（レンタルを除く） (" & m_zanJyu(0).ToString(gstrFmtSurSyosuDisp) & ")" & vbNewLine _
                                        & "   ＋ 期間前の発注残＆予約残（レンタルを除く）(" & m_zanHtu(0).ToString(gstrFmtSurSyosuDisp) & ")" & vbNewLine

            ' Each weekend column gets a thin line on the left side of a range that covers all
            ' rows: red for the "日" columns and blue for the "土" columns. The other three sides
            ' are passed as Nothing.
            For ii As Integer = 0 To lstSun.Count - 1
                Dim rng As New FarPoint.Win.Spread.Model.CellRange(0, lstSun(ii), m_sht.RowCount, 1)
                Dim xyz As New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine, Color.Red)
                m_sht.SetOutlineBorder(rng, New FarPoint.Win.ComplexBorder(xyz, Nothing, Nothing, Nothing))
            Next
            For ii As Integer = 0 To lstSat.Count - 1
                Dim rng As New FarPoint.Win.Spread.Model.CellRange(0, lstSat(ii), m_sht.RowCount, 1)
                Dim xyz As New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine, Color.Blue)
                m_sht.SetOutlineBorder(rng, New FarPoint.Win.ComplexBorder(xyz, Nothing, Nothing, Nothing))
            Next

            'フッター
            m_sht.Cells(m_sht.RowCount - 4, 0, m_sht.RowCount - 2, m_sht.ColumnCount - 1).BackColor = Color.LightYellow
            m_sht.Cells(m_sht.RowCount - 5, 0, m_sht.RowCount - 5, m_sht.ColumnCount - 1).BackColor = Color.Khaki
            m_sht.Cells(m_sht.RowCount - 1, 0, m_sht.RowCount - 1, m_sht.ColumnCount - 1).BackColor = Color.Khaki

            ShowData = 0

            Exit Try
            '例外が発生した時の処理
        Catch ex As Exception
            'スタックトレースから発生場所を特定する
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            cERR = ex.Message + ControlChars.NewLine + ControlChars.NewLine +
                      st.GetMethod().ReflectedType.ToString() + ControlChars.NewLine +
                      st.GetMethod().Name

        Finally
            If cERR <> "" Then
                MessageBox.Show(cERR, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     SPREAD一行分データセット</summary>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Private Function SpdAddRow(ByRef PI_Data As OneLine, PI_setColor As Boolean, PI_showZero As Boolean, PI_MeiKbn As Integer) As Integer
        Dim cERR As String = ""

        SpdAddRow = -255

        Try
            ' Day columns for this row, the same range that ShowData created. Day offset d sits in
            ' column 8 + d and reads PI_Data.SUR(d).
            Dim nCol1 As Integer = C_DSN_KIKAN_START_COL
            Dim nCol2 As Integer = C_DSN_KIKAN_START_COL + m_kikanList.Count - 1

            '行追加
            m_sht.AddRows(m_sht.RowCount, 1)
            Dim nRowIdx As Integer = m_sht.RowCount - 1

            m_sht.Cells(nRowIdx, 1, nRowIdx, 7).StyleName = C_STYLENAME_TEXT
            m_sht.Cells(nRowIdx, 2, nRowIdx, 2).StyleName = C_STYLENAME_TEXT

            ' Day cells take the quantity style, so values are clamped and formatted the same way
            ' on every row.
            m_sht.Cells(nRowIdx, nCol1, nRowIdx, nCol2).StyleName = C_STYLENAME_SUR


            ' The record number goes into hidden column 0, which the double-click handler uses to
            ' open the record.
            m_sht.Cells(nRowIdx, enmCol.DataNo).Value = PI_Data.DATA_NO                                 'データNo
            m_sht.Cells(nRowIdx, enmCol.DataSyu).Text = PI_Data.DATA_SYU                                'データ種別
            m_sht.Cells(nRowIdx, enmCol.DenNo).Text = PI_Data.DEN_NO                                    '伝票No.
            m_sht.Cells(nRowIdx, enmCol.TokskCd).Text = PI_Data.TOKSK_CD
            ' The name column holds a fixed label for summary kinds 1 to 5 and the customer name
            ' for detail rows (kind 0). Kind 5 also mentions the set count whenever m_SetHin has
            ' entries.
            Select Case PI_MeiKbn
                Case 1
                    m_sht.Cells(nRowIdx, enmCol.TokskRm).Text = "貸出"
                Case 2
                    m_sht.Cells(nRowIdx, enmCol.TokskRm).Text = "販売"
                Case 3
                    m_sht.Cells(nRowIdx, enmCol.TokskRm).Text = "合計"
                Case 4
                    m_sht.Cells(nRowIdx, enmCol.TokskRm).Text = "△発注・仕入・入出庫"
                Case 5
                    If m_SetHin.Count > 0 Then
                        m_sht.Cells(nRowIdx, enmCol.TokskRm).Text = "予定在庫(ｾｯﾄ可能数)"
                    Else
                        m_sht.Cells(nRowIdx, enmCol.TokskRm).Text = "予定在庫"
                    End If
                Case Else
                    m_sht.Cells(nRowIdx, enmCol.TokskRm).Text = PI_Data.TOKSK_RM
            End Select


            ' Delivery and return-schedule dates are converted to display form by Com06_DayFmt.
            m_sht.Cells(nRowIdx, enmCol.HaitYmd).Text = Com06_DayFmt(PI_Data.HAIT_YMD)                  '納品日
            m_sht.Cells(nRowIdx, enmCol.EndYmd).Value = Com06_DayFmt(PI_Data.HYOJI_END_YMD)             '返却予定日
            m_sht.Cells(nRowIdx, enmCol.SoukoRm).Value = PI_Data.SOUKO_RM                               '倉庫略名

            ' Columns 1 to 7 take the status color for six status texts. Any other status keeps
            ' the default text color. Day cells get the same color below, but only when nonzero.
            Select Case PI_Data.DATA_SYU
                Case "受残"
                    m_sht.Cells(nRowIdx, 1, nRowIdx, 7).ForeColor = m_colorJyuZan
                Case "貸中"
                    m_sht.Cells(nRowIdx, 1, nRowIdx, 7).ForeColor = m_colorUri
                Case "返済"
                    m_sht.Cells(nRowIdx, 1, nRowIdx, 7).ForeColor = m_colorUriHen
                Case "修予"
                    m_sht.Cells(nRowIdx, 1, nRowIdx, 7).ForeColor = m_colorSyuYoyaku
                Case "修中"
                    m_sht.Cells(nRowIdx, 1, nRowIdx, 7).ForeColor = m_colorSyu
                Case "修済"
                    m_sht.Cells(nRowIdx, 1, nRowIdx, 7).ForeColor = m_colorSyuSumi
            End Select
            For ii As Integer = nCol1 To nCol2
                ' On the planned-stock row, when m_SetHin has entries, each day shows the smallest
                ' EIGYO_SUR among entries with this item code and DAY_NO equal to the day offset.
                ' An empty strSur means no entry has matched yet, and no match at all shows 0.
                ' Example: entries of 4 and 2 for offset 3 show 2. The value is stored as
                ' formatted text.
                If m_SetHin.Count > 0 And PI_MeiKbn = 5 Then
                    Dim strSur As String = ""
                    'セット可能数セット
                    For jj As Integer = 0 To m_SetHin.Count - 1
                        ' The item and day conditions are joined with And, so both are always
                        ' evaluated.
                        If m_SetHin(jj).HIN_CD = PI_Data.HIN_CD And _
                            m_SetHin(jj).DAY_NO = ii - nCol1 Then
                            If strSur = "" Then
                                strSur = CStr(m_SetHin(jj).EIGYO_SUR)
                            Else
                                If CDec(strSur) > m_SetHin(jj).EIGYO_SUR Then
                                    strSur = CStr(m_SetHin(jj).EIGYO_SUR)
                                End If
                            End If
                        End If
                    Next
                    If strSur = "" Then strSur = "0"
                    m_sht.Cells(nRowIdx, ii).Value = CDec(strSur).ToString(gstrFmtSurSyosuDisp)
                Else
                    ' A zero is written only when PI_showZero is set, so other rows show blanks on
                    ' days with nothing scheduled. A nonzero value also gets its memo as a cell
                    ' note, pink when PI_setColor is set, and the status color.
                    If PI_Data.SUR(ii - nCol1) = 0 Then
                        If PI_showZero = True Then
                            m_sht.Cells(nRowIdx, ii).Value = PI_Data.SUR(ii - nCol1)
                        End If
                    Else
                        m_sht.Cells(nRowIdx, ii).Value = PI_Data.SUR(ii - nCol1)
                        ' The length check comes first, and AndAlso stops there, so a memo list
                        ' shorter than the period simply gives those days no note.
                        If PI_Data.memo.Count > ii - nCol1 AndAlso
                           PI_Data.memo(ii - nCol1) <> "" Then
                            m_sht.Cells(nRowIdx, ii).Note = PI_Data.memo(ii - nCol1)
                        End If
                        If PI_setColor = True Then
                            m_sht.Cells(nRowIdx, ii).BackColor = Color.Pink
                        End If
                        Select Case PI_Data.DATA_SYU
                            Case "受残"
                                m_sht.Cells(nRowIdx, ii).ForeColor = m_colorJyuZan
                            Case "貸中"
                                m_sht.Cells(nRowIdx, ii).ForeColor = m_colorUri
                            Case "返済"
                                m_sht.Cells(nRowIdx, ii).ForeColor = m_colorUriHen
                            Case "修予"
                                m_sht.Cells(nRowIdx, ii).ForeColor = m_colorSyuYoyaku
                            Case "修中"
                                m_sht.Cells(nRowIdx, ii).ForeColor = m_colorSyu
                            Case "修済"
                                m_sht.Cells(nRowIdx, ii).ForeColor = m_colorSyuSumi
                        End Select
                    End If
                End If
            Next
            ' Rows added without pink highlighting, which are the five summary rows, have their
            ' label right-aligned.
            If PI_setColor = False Then
                m_sht.Cells(nRowIdx, enmCol.TokskRm).HorizontalAlignment = CellHorizontalAlignment.Right
            End If

            SpdAddRow = 0

            Exit Try
            '例外が発生した時の処理
        Catch ex As Exception
            'スタックトレースから発生場所を特定する
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            cERR = ex.Message + ControlChars.NewLine + ControlChars.NewLine +
                      st.GetMethod().ReflectedType.ToString() + ControlChars.NewLine +
                      st.GetMethod().Name

        Finally
            If cERR <> "" Then
                MessageBox.Show(cERR, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function


    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     モード変更処理</summary>
    ''' <param name="PI_Mode">I/ モード</param>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim cERR As String = ""

        Try
            ' F5 to F11 are all marked out of use, except F10 (Excel) in the Hyoji state.
            Select Case PI_Mode
                Case MyMode.InitErr                 ' 初期表示(エラー発生時)
                    ' 操作エリアを非表示とする
                    pnl1.Visible = False
                    'ファンクションボタン
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Before any search, focus starts on the item code and the result panel pnl2 stays
                ' hidden.
                Case MyMode.Init                    ' 初期表示(エラー無し)
                    ' 操作エリアを表示する
                    pnl1.Visible = True

                    'ファンクションボタン
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)           'F10:エクセル
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    ' フォーカスセット
                    Me.ActiveControl = txtHinCd

                    pnl2.Visible = False

                ' After a search, the result panel is shown, export is enabled and the grid
                ' receives focus.
                Case MyMode.Hyoji                   ' 検索結果表示

                    'ファンクションボタン
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)             'F10:エクセル
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    pnl2.Visible = True

                    ' フォーカスセット
                    Me.ActiveControl = spdMain

                ' An unknown mode produces a message. m_mode is still set to the value passed.
                Case Else
                    cERR = "入力パラメータが不正です。" & ControlChars.NewLine _
                                & "PI_Mode = " & CStr(PI_Mode) & _
                                "  " & "SubChangeModeプロシージャ"
            End Select

            m_mode = PI_Mode

            Exit Try
            '例外が発生した時の処理
        Catch ex As Exception
            'スタックトレースから発生場所を特定する
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            cERR = ex.Message + ControlChars.NewLine + ControlChars.NewLine + _
                      st.GetMethod().ReflectedType.ToString() + ControlChars.NewLine + _
                      st.GetMethod().Name
        Finally
            If cERR <> "" Then
                MessageBox.Show(cERR, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region "スプレッドイベント"
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     グリッドコントロールセルダブルクリック時処理</summary>
    ''' <param name="sender">I/ イベント オブジェクト</param>
    ''' <param name="e">I/ イベント引数</param>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------------------
    Private Sub spdMain_CellDoubleClick(sender As Object, e As CellClickEventArgs) Handles spdMain.CellDoubleClick
        Dim cERR As String = ""

        Dim nRet As Integer
        Dim cPARAM As String
        Dim cPgId As String = ""
        Dim cPgNm As String = ""
        Dim lngHwnd As IntPtr

        Try
            Dim strPgID As String
            Dim strExePath As String
            Dim strPgNm As String
            Dim intDataNo As Integer

            ' The target program is chosen by the status text in column 1. "貸中" and "返済" open D11,
            ' "修予", "修中" and "修済" open D61, and any other text opens D06. When the user lacks
            ' permission, the click does nothing and shows no message.
            If m_sht.Cells(e.Row, enmCol.DataSyu).Text = "貸中" Or
               m_sht.Cells(e.Row, enmCol.DataSyu).Text = "返済" Then

                If FK01_Kengen_CanUse(m_nKyokaKbn_Uri) = False Then
                    Exit Try
                End If
                strPgID = C_URI_PGID
                strExePath = m_exePath_Uri
                strPgNm = "売上入力"

            ElseIf m_sht.Cells(e.Row, enmCol.DataSyu).Text = "修予" Or
               m_sht.Cells(e.Row, enmCol.DataSyu).Text = "修中" Or
               m_sht.Cells(e.Row, enmCol.DataSyu).Text = "修済" Then
                If FK01_Kengen_CanUse(m_nKyokaKbn_Syu) = False Then
                    Exit Try
                End If
                strPgID = C_SYU_PGID
                strExePath = m_exePath_Syu
                strPgNm = "修理入力"

            Else

                If FK01_Kengen_CanUse(m_nKyokaKbn_Jyu) = False Then
                    Exit Try
                End If
                strPgID = C_JYU_PGID
                strExePath = m_exePath_Jyu
                strPgNm = "見積受注入力"

            End If

            ' Reads the hidden record number. An empty cell converts to 0, and a value of 0
            ' launches nothing, so rows without a number are ignored.
            intDataNo = CInt(m_sht.Cells(e.Row, enmCol.DataNo).Value)    '内部データNo
            If intDataNo = 0 Then Exit Try

            ' The form stays disabled and busy until the Finally, which restores it on every path.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' The command line joins company code, operator, terminal, terminal name, "0", "即時修正"
            ' and the record number with single spaces, in that fixed order.
            cPARAM =
               gstrKaiCd & " " & _
               gstrInpMan & " " & _
               gstrTanmatu & " " & _
               gstrTanmatuName & " " & _
               "0" & " " &
               "即時修正" & " " &
               intDataNo
            ' A result of 15 means the target program is already displayed on this terminal. The
            ' user must close it first, and nothing is launched.
            nRet = FK01_FncCheckHyojiPG(strPgID, lngHwnd, cERR)
            If nRet < 0 Then
                Exit Try
            ElseIf nRet = 15 Then
                MessageBox.Show(strPgNm & "は表示中です。" &
                                "先に閉じてください" &
                                "", C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Try
            End If

            'PG起動テーブルに書き込む
            nRet = FK01_FncEntry_PGID(strPgID, cPgId, cPgNm, cERR, False)
            If nRet <> 0 Then
                If nRet > 0 Then
                    cERR = "他の端末で 『" & cPgNm & "』 が起動されているため、" &
                           ControlChars.NewLine &
                           "この端末で 『" & strPgNm & "』 を起動することはできません。"
                End If
                Exit Try
            End If

            Dim pi As Process
            ' Process.Start can return Nothing when no new process is started. That is reported
            ' together with any earlier error text.
            pi = Process.Start(strExePath, cPARAM)
            If pi Is Nothing Then
                cERR = "プログラムの起動に失敗しました。" &
                   ControlChars.NewLine & cERR
                Exit Try
            Else
                '起動したプログラムのハンドル取得

                Dim nCount As Integer = 0
                ' This polls every 100 ms. After more than 50 misses (about 5 seconds) it stops
                ' waiting without a handle and without an error message. Any other result leaves
                ' through Exit Try. ReadPgHandle has already shown its message.
                Do While True
                    Threading.Thread.Sleep(100)

                    ' Returns 0 once the launched program's row with a nonzero handle for this
                    ' terminal exists.
                    nRet = ReadPgHandle(strPgID, cERR)
                    If nRet = 0 Then
                        '起動したPGのハンドル取得済みの場合
                        Exit Do
                    ElseIf nRet = 15 Then
                        '起動したPGのハンドル取得してない場合
                        nCount += 1
                        If nCount > 50 Then    '5秒以上起動してない場合はあきらめる
                            Exit Do
                        End If
                    Else
                        cERR = ""
                        Exit Try
                    End If
                Loop

            End If
            Exit Try
        Catch ex As Exception
            'スタックトレースから発生場所を特定する
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            cERR = ex.Message + ControlChars.NewLine + ControlChars.NewLine +
                      st.GetMethod().ReflectedType.ToString() + ControlChars.NewLine +
                      st.GetMethod().Name

        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If cERR <> "" Then
                MessageBox.Show(cERR, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Sub

#End Region

#Region "PG起動プログラムから起動したプロジェクトのハンドル取得"
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     PG起動プログラムから起動したプロジェクトのハンドル取得</summary>
    ''' <param name="PI_PgId">I/　プログラムID</param>
    ''' <returns>-255:エラー/0:読み込み完了/15:起動中のＰＧがない</returns>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Private Function ReadPgHandle( _
                ByVal PI_PgId As String, _
                ByRef PO_ErrMsg As String _
            ) As Integer
        Dim rtn As Com01Def.Com01Err

        Dim dsList As DataSet = Nothing
        Dim strSQL As String


        ' Stays -255 for a missing ID, a read failure or an exception. All three paths show their
        ' message in the Finally.
        ReadPgHandle = -255

        Try
            ' Cleared at the start so that the Finally shows only messages produced by this call.
            PO_ErrMsg = ""
            PI_PgId = Trim(PI_PgId)

            PO_ErrMsg = ""

            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            strSQL = ""
            ' Finds rows in the active-program table with a nonzero handle for this program,
            ' terminal and company. Single quotes in each value are doubled so they stay inside
            ' their string literals.
            strSQL = strSQL & "SELECT HWND FROM C14_ACTIVE_PG " & ""
            strSQL = strSQL & " WHERE"
            strSQL = strSQL & "   HWND <> 0 AND "
            strSQL = strSQL & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQL = strSQL & "   TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            strSQL = strSQL & "   KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "


            ' PG起動テーブルの読み込みは、PG起動テーブル0件時でも
            ' データセットを生成しておく
            dsList = New DataSet
            rtn = gcnnMain.ExecuteAdapter(strSQL, dsList, "")
            ' A negative result from ExecuteAdapter is a read failure. Com01Err.Inv returns 15,
            ' and anything else returns 0. Only whether a row exists matters, because the handle
            ' value itself is not returned. The Return statements still run the Finally, where the
            ' empty PO_ErrMsg shows nothing.
            If rtn < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Try
            ElseIf rtn = Com01Def.Com01Err.Inv Then
                Return 15
            End If

            Return 0

            '例外が発生した時の処理
        Catch ex As Exception
            'スタックトレースから発生場所を特定する
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + ControlChars.NewLine + ControlChars.NewLine + _
                      st.GetMethod().ReflectedType.ToString() + ControlChars.NewLine + _
                      st.GetMethod().Name
        Finally
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

#End Region

#Region "ベース追加ボタン処理"

#Region "F5"
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     F5</summary>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------------------
    Protected Overrides Sub SubF5Syori()

    End Sub

#End Region

#Region "F6"
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     F6</summary>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------------------
    Protected Overrides Sub SubF6Syori()

    End Sub
#End Region

#Region "F8"
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     F8</summary>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------------------
    Protected Overrides Sub SubF8Syori()

    End Sub
#End Region

#Region "F9"
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     F9</summary>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------------------
    Protected Overrides Sub SubF9Syori()


    End Sub
#End Region

#Region "F10:エクセル"
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     F10:エクセル</summary>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------------------
    Protected Overrides Sub SubF10Syori()
        Dim cERR As String = ""

        Dim s_INI As String = ""
        Dim sPath As String = ""
        Dim sName As String = ""

        Try
            Dim sOutPath As String = ""

            ' A saved output path supplies the folder, but the file name is always reset to the
            ' fixed name. If the path cannot be split, the temporary folder is used. Without a
            ' saved path, the temporary folder and fixed name are used too.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "XlsPath", s_INI) = 0 And s_INI <> "" Then
                sOutPath = s_INI
                Dim nRet As Integer = Com05_PathSeparate(sOutPath, sPath, sName)
                sName = "商品予定表.xlsx"
                If nRet < 0 Then
                    sPath = gstrMyTmpDirNm
                    sName = "商品予定表.xlsx"
                End If
            Else
                sOutPath = gstrMyTmpDirNm & "\" & "商品予定表.xlsx"
                sPath = gstrMyTmpDirNm
                sName = "商品予定表.xlsx"
            End If

            ' A negative result, whether from a cancel or an error, leaves without exporting. Any
            ' text in cERR is shown by the Finally.
            If COM08_ShowOpenFileDialog("保存先のファイルを指定してください", sName, sPath, sOutPath, cERR) < 0 Then
                Exit Try
            End If

            ' The chosen path is saved before the export starts, so it is remembered even if the
            ' export then fails.
            Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "XlsPath", sOutPath)

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'デザインファイルの存在確認
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                cERR = "デザインファイルがありません" & vbNewLine & "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            '操作ログ
            FK01.FK01_WriteOpeLog("エクセル", "期間: " & Me.txtKikanFr.Text & "から" &
                                   ", 商品コード: " & Me.txtHinCd.Text.Trim() &
                                   ", 倉庫コード: " & Me.txtSoukoCd.Text.Trim()
                             )

            'バーの表示
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)


            'EXCEL出力
            ExcelOut(sOutPath)


            Exit Try
        Catch ex As Exception
            'スタックトレースから発生場所を特定する
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            cERR = ex.Message + ControlChars.NewLine + ControlChars.NewLine +
                      st.GetMethod().ReflectedType.ToString() + ControlChars.NewLine +
                      st.GetMethod().Name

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

            If cERR <> "" Then
                MessageBox.Show(cERR, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "F11"
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     F11</summary>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------------------
    Protected Overrides Sub SubF11Syori()

    End Sub



#End Region


#End Region

#Region "Excelファイル出力"
    Private Function ExcelOut(ByVal PI_FilePath As String) As Integer
        Dim cERR As String = ""

        '戻り値
        ExcelOut = -255

        Dim cWhere As String = ""
        Try
            Dim xlsRep = XlsxReport1

            ' Resets the row counter, which ExcelAddRow uses to place each row and ExcelOut uses
            ' afterward to place the footer.
            m_xlsOutRowCount = 0

            'テンプレート読込
            xlsRep.FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm

            ' Opens the template in create mode under the sheet name. Page.Start and Repeat(1)
            ' produce a single page.
            xlsRep.Report.Start(AdvanceSoftware.VBReport.ReportMode.Create, C_XLS_SHEET_NM)

            xlsRep.Report.File()
            xlsRep.Page.Start(C_XLS_SHEET_NM, "1") '1ページ1シートという考え
            xlsRep.Page.Repeat(1)

            '固定行セット
            xlsRep.Cell("**会社コード", 0, 0).Value = gstrKaiCd
            xlsRep.Cell("**会社略名", 0, 0).Value = gstrKaiRyk
            xlsRep.Cell("**期間", 0, 0).Value = "期間：" & Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06_DayFmt(m_Joken.KikanTo)
            ' Builds the condition text: the item, then the order-remaining flag, then the
            ' return-date flag, each separated by a comma. With an item entered and both flags at
            ' 1, it reads "商品：code name ,発注残データ：含む ,返却予定日：考慮する ".
            If m_Joken.HinCd <> "" Then
                cWhere = "商品：" & txtHinCd.Text & " " & lblHinRm.Text
            End If
            If cWhere.Trim() <> "" Then
                cWhere &= ","
            End If
            If m_Joken.HtuData = 0 Then
                cWhere &= "発注残データ：含まない "
            Else
                cWhere &= "発注残データ：含む "
            End If
            If cWhere.Trim() <> "" Then
                cWhere &= ","
            End If
            If m_Joken.HenYmd = 0 Then
                cWhere &= "返却予定日：考慮しない "
            Else
                cWhere &= "返却予定日：考慮する "
            End If

            xlsRep.Cell("**条件", 0, 0).Value = "出力条件：　" & cWhere

            ' A blank warehouse code prints as all warehouses.
            If m_Joken.SoukoCd = "" Then
                xlsRep.Cell("**倉庫", 0, 0).Value = "倉庫：　全て"
            Else
                xlsRep.Cell("**倉庫", 0, 0).Value = "倉庫：　" & txtSoukoCd.Text & " " & lblSoukoRm.Text
            End If

            ' Legend markers take all eight colors, including the estimate and reservation colors
            ' that no row in this export uses.
            xlsRep.Cell("**見積", 0, 0).Value = "■見積"
            xlsRep.Cell("**見積", 0, 0).Attr.FontColor = m_colorMitumori
            xlsRep.Cell("**予約", 0, 0).Value = "■予約"
            xlsRep.Cell("**予約", 0, 0).Attr.FontColor = m_colorYoyaku
            xlsRep.Cell("**受注残", 0, 0).Value = "■受注残"
            xlsRep.Cell("**受注残", 0, 0).Attr.FontColor = m_colorJyuZan
            xlsRep.Cell("**貸出中", 0, 0).Value = "■貸出中"
            xlsRep.Cell("**貸出中", 0, 0).Attr.FontColor = m_colorUri
            xlsRep.Cell("**返却済", 0, 0).Value = "■返却済"
            xlsRep.Cell("**返却済", 0, 0).Attr.FontColor = m_colorUriHen
            xlsRep.Cell("**修理予約", 0, 0).Value = "■修理予約"
            xlsRep.Cell("**修理予約", 0, 0).Attr.FontColor = m_colorSyuYoyaku
            xlsRep.Cell("**修理中", 0, 0).Value = "■修理中"
            xlsRep.Cell("**修理中", 0, 0).Attr.FontColor = m_colorSyu
            xlsRep.Cell("**修理済", 0, 0).Value = "■修理済"
            xlsRep.Cell("**修理済", 0, 0).Attr.FontColor = m_colorSyuSumi

            '期間カラム必要数列複写
            For ii As Integer = 0 To m_kikanList.Count - 1
                xlsRep.ColumnCopy(C_DSN_KIKAN_START_COL)
                xlsRep.ColumnPaste(C_DSN_KIKAN_START_COL + ii)
            Next

            ' Header rules match ShowData. When a span is over 1, the month-row cells from this
            ' column across ColSpan columns are merged. For example, a span of 5 at index 2 merges
            ' zero-based columns 10 through 14.
            For ii As Integer = 0 To m_kikanList.Count - 1
                If m_kikanList(ii).ColSpan <> -1 Then
                    If m_kikanList(ii).ColSpan > 1 Then
                        xlsRep.Pos(C_DSN_KIKAN_START_COL + ii, C_DSN_KIKAN_YM_ROW, C_DSN_KIKAN_START_COL + ii + CInt(m_kikanList(ii).ColSpan) - 1, C_DSN_KIKAN_YM_ROW).Attr.MergeCells = True
                        xlsRep.Cell("**期間月", ii, 0).Value = m_kikanList(ii).dateYmd.ToString("yyyy年MM月", DateTimeFormatInfo.InvariantInfo)
                    Else
                        xlsRep.Cell("**期間月", ii, 0).Value = m_kikanList(ii).dateYmd.ToString("MM月", DateTimeFormatInfo.InvariantInfo)
                    End If
                End If
                xlsRep.Cell("**期間日", ii, 0).Value = m_kikanList(ii).dateYmd.ToString("dd", DateTimeFormatInfo.InvariantInfo)
                xlsRep.Cell("**期間曜日", ii, 0).Value = m_kikanList(ii).Youbi
                If DateAndTime.Now.ToString("yyyyMMdd") = m_kikanList(ii).dateYmd.ToString("yyyyMMdd") Then
                    xlsRep.Cell("**期間日", ii, 0).Attr.BackColor = Color.Orange
                    xlsRep.Cell("**期間曜日", ii, 0).Attr.BackColor = Color.Orange
                End If
                Select Case m_kikanList(ii).Youbi
                    Case "日"
                        xlsRep.Cell("**期間曜日", ii, 0).Attr.FontColor = Color.Red
                    Case "土"
                        xlsRep.Cell("**期間曜日", ii, 0).Attr.FontColor = Color.Blue
                End Select
            Next
            'レンタル明細データ
            For ii As Integer = 0 To m_meiRent.Count - 1
                If m_Joken.HinCd = m_meiRent(ii).HIN_CD Then
                    If ExcelAddRow(m_meiRent(ii), True, False, 0) < 0 Then
                        Exit Try
                    End If
                End If
            Next

            '発注残データ（合計）レンタル
            For ii As Integer = 0 To m_ftRent.Count - 1
                If m_Joken.HinCd = m_ftRent(ii).HIN_CD Then
                    If ExcelAddRow(m_ftRent(ii), False, False, 1) < 0 Then
                        Exit Try
                    End If
                    Exit For
                End If
            Next

            '発注残データ（合計）販売
            For ii As Integer = 0 To m_ftSale.Count - 1
                If m_Joken.HinCd = m_ftSale(ii).HIN_CD Then
                    If ExcelAddRow(m_ftSale(ii), False, False, 2) < 0 Then
                        Exit Try
                    End If
                    Exit For
                End If
            Next


            '発注残データ（合計完了）
            For ii As Integer = 0 To m_ftGokei.Count - 1
                If m_Joken.HinCd = m_ftGokei(ii).HIN_CD Then
                    If ExcelAddRow(m_ftGokei(ii), False, False, 3) < 0 Then
                        Exit Try
                    End If
                    Exit For
                End If
            Next

            '発注残データ（その他）
            For ii As Integer = 0 To m_ftHoka.Count - 1
                If m_Joken.HinCd = m_ftHoka(ii).HIN_CD Then
                    If ExcelAddRow(m_ftHoka(ii), False, False, 4) < 0 Then
                        Exit Try
                    End If
                    Exit For
                End If
            Next

            '発注残データ（予定在庫）
            For ii As Integer = 0 To m_ftYotei.Count - 1
                If m_Joken.HinCd = m_ftYotei(ii).HIN_CD Then
                    If ExcelAddRow(m_ftYotei(ii), False, False, 5) < 0 Then
                        Exit Try
                    End If
                    Exit For
                End If
            Next

            With XlsxReport1
                ' m_xlsOutRowCount - 1 is the last written row, the planned-stock row. Its
                ' customer-code cell shows the starting quantity right-aligned.
                .Cell("**得意先コード", 0, m_xlsOutRowCount - 1).Value = "(開始数 " & m_kaisiSur(0).ToString(gstrFmtSurSyosuDisp) & ")"
                .Cell("**得意先コード", 0, m_xlsOutRowCount - 1).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
            End With
            ' Zero-based index of the last written row, 9 + (m_xlsOutRowCount - 1). Example: 3
            ' detail rows plus 5 summary rows give 16, and the first summary row is rowStart - 4 =
            ' 12.
            Dim rowStart As Integer = C_DSN_KIKAN_YM_ROW + 3 + m_xlsOutRowCount - 1
            Dim colEnd As Integer = C_DSN_KIKAN_START_COL + m_kikanList.Count - 1

            'フッター背景色
            xlsRep.Pos(1, rowStart - 5 + 2, colEnd, rowStart - 5 + 4).Attr.BackColor = Color.LightYellow
            xlsRep.Pos(1, rowStart - 5 + 1, colEnd, rowStart - 5 + 1).Attr.BackColor = Color.Khaki
            xlsRep.Pos(1, rowStart - 5 + 5, colEnd, rowStart - 5 + 5).Attr.BackColor = Color.Khaki

            'ボーダー
            xlsRep.Pos(1, 9, colEnd, rowStart).Attr.LineBottom(AdvanceSoftware.VBReport.BorderStyle.Hair, AdvanceSoftware.VBReport.xlColor.LightGray)    '明細下線
            xlsRep.Pos(1, 9, colEnd, rowStart).Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.LightGray)    '明細右線
            xlsRep.Pos(1, 9, 1, rowStart).Attr.LineLeft(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.LightGray)    '明細左線
            xlsRep.Pos(colEnd, 9, colEnd, rowStart).Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.LightGray)    '明細右線

            'ボーダー（見出し行）
            xlsRep.Pos(1, rowStart - 5, colEnd, rowStart - 5).Attr.LineBottom(AdvanceSoftware.VBReport.BorderStyle.Double, AdvanceSoftware.VBReport.xlColor.LightGray)    '見出し下線

            ' The page and report are ended before the document is taken from the report.
            xlsRep.Page.End()
            xlsRep.Report.End()

            '進捗メータ制御
            Call FK01_FncToTopGamen(Me.Handle, cERR)
            m_frmSyori.Close()
            m_frmSyori = Nothing
            'レポートの出力
            Dim prev = New FRM_COM01_Preview(C_XLS_SHEET_NM, _
                                             PI_FilePath, "", True)
            prev.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM))
            '直接出力
            prev.ExcelOutDirect()
            prev.Dispose()
            xlsRep = Nothing

            '出力されたらファイルを開く
            If Com05_CheckFileExist(PI_FilePath, False) = 0 Then
                System.Diagnostics.Process.Start(PI_FilePath)
            End If

            ExcelOut = 0

            Exit Try
        Catch ex As Exception
            'スタックトレースから発生場所を特定する
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            cERR = ex.Message + ControlChars.NewLine + ControlChars.NewLine + _
                      st.GetMethod().ReflectedType.ToString() + ControlChars.NewLine + _
                      st.GetMethod().Name

        Finally
            ' Ends the page and report on every path. When they were already ended, the resulting
            ' error is swallowed.
            Try
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try


            If cERR <> "" Then
                MessageBox.Show(cERR, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     Excel一行追加</summary>
    ''' <param name="PI_Data">行データ</param>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    ''' --------------------------------------------------------------------------------
    Private Function ExcelAddRow(ByRef PI_Data As OneLine, PI_setColor As Boolean, PI_showZero As Boolean, PI_MeiKbn As Integer) As Integer
        Dim cERR As String = ""

        Dim rowIdx As Integer
        ExcelAddRow = -255

        Try
            ' Writes at the current counter, so each successful call lands one row below the
            ' previous one.
            rowIdx = m_xlsOutRowCount

            With XlsxReport1
                ' Each marker takes rowIdx as its row offset, which places the value on this row's
                ' line of the sheet.
                .Cell("**状況", 0, rowIdx).Value = PI_Data.DATA_SYU
                .Cell("**伝票No", 0, rowIdx).Value = PI_Data.DEN_NO
                .Cell("**得意先コード", 0, rowIdx).Value = PI_Data.TOKSK_CD
                Select Case PI_MeiKbn
                    Case 1
                        .Cell("**得意先略名", 0, rowIdx).Value = "貸出"
                    Case 2
                        .Cell("**得意先略名", 0, rowIdx).Value = "販売"
                    Case 3
                        .Cell("**得意先略名", 0, rowIdx).Value = "合計"
                    Case 4
                        .Cell("**得意先略名", 0, rowIdx).Value = "△発注・仕入・入出庫"
                    Case 5
                        If m_SetHin.Count > 0 Then
                            .Cell("**得意先略名", 0, rowIdx).Value = "予定在庫(ｾｯﾄ可能数)"
                        Else
                            .Cell("**得意先略名", 0, rowIdx).Value = "予定在庫"
                        End If
                    Case Else
                        .Cell("**得意先略名", 0, rowIdx).Value = PI_Data.TOKSK_RM
                End Select

                .Cell("**納品日", 0, rowIdx).Value = Com06_DayFmt(PI_Data.HAIT_YMD)
                .Cell("**返却予定日", 0, rowIdx).Value = Com06_DayFmt(PI_Data.HYOJI_END_YMD)
                .Cell("**倉庫", 0, rowIdx).Value = PI_Data.SOUKO_RM

                ' Sheet row number in A1 form. Example: rowIdx 2 gives row 12, so the range is
                ' "B12:H12".
                Dim lineRowIdx As String = CStr(C_DSN_START_ROW + rowIdx)
                Select Case PI_Data.DATA_SYU
                    Case "受残"
                        .Cell("B" + lineRowIdx + ":H" + lineRowIdx).Attr.FontColor = m_colorJyuZan
                    Case "貸中"
                        .Cell("B" + lineRowIdx + ":H" + lineRowIdx).Attr.FontColor = m_colorUri
                    Case "返済"
                        .Cell("B" + lineRowIdx + ":H" + lineRowIdx).Attr.FontColor = m_colorUriHen
                    Case "修予"
                        .Cell("B" + lineRowIdx + ":H" + lineRowIdx).Attr.FontColor = m_colorSyuYoyaku
                    Case "修中"
                        .Cell("B" + lineRowIdx + ":H" + lineRowIdx).Attr.FontColor = m_colorSyu
                    Case "修済"
                        .Cell("B" + lineRowIdx + ":H" + lineRowIdx).Attr.FontColor = m_colorSyuSumi
                End Select



                ' Columns B to H of this row get a fixed font and size, whatever the status.
                .Cell("B" + lineRowIdx + ":H" + lineRowIdx).Attr.FontName = "ＭＳ ゴシック"
                .Cell("B" + lineRowIdx + ":H" + lineRowIdx).Attr.FontPoint = 10

                ' Formats the current row's day block from column I (zero-based column 8) across
                ' m_kikanList.Count columns.
                .Pos(C_DSN_KIKAN_START_COL, C_DSN_START_ROW - 1 + rowIdx, C_DSN_KIKAN_START_COL + m_kikanList.Count - 1, C_DSN_START_ROW - 1 + rowIdx).Attr.Format = gstrFmtSurSyosuDisp
                .Pos(C_DSN_KIKAN_START_COL, C_DSN_START_ROW - 1 + rowIdx, C_DSN_KIKAN_START_COL + m_kikanList.Count - 1, C_DSN_START_ROW - 1 + rowIdx).Attr.FontName = "ＭＳ ゴシック"
                .Pos(C_DSN_KIKAN_START_COL, C_DSN_START_ROW - 1 + rowIdx, C_DSN_KIKAN_START_COL + m_kikanList.Count - 1, C_DSN_START_ROW - 1 + rowIdx).Attr.FontPoint = 10

                For ii As Integer = 0 To m_kikanList.Count - 1
                    ' Same set rule as SpdAddRow: the smallest EIGYO_SUR for this item and day
                    ' offset, or 0 when none matches. The value is rounded through the display
                    ' format and stored back as a decimal, so the cell keeps a number rounded to
                    ' the displayed places.
                    If m_SetHin.Count > 0 And PI_MeiKbn = 5 Then
                        Dim strSur As String = ""
                        'セット可能数セット
                        For jj As Integer = 0 To m_SetHin.Count - 1
                            If m_SetHin(jj).HIN_CD = PI_Data.HIN_CD And _
                            m_SetHin(jj).DAY_NO = ii Then
                                If strSur = "" Then
                                    strSur = CStr(m_SetHin(jj).EIGYO_SUR)
                                Else
                                    If CDec(strSur) > m_SetHin(jj).EIGYO_SUR Then
                                        strSur = CStr(m_SetHin(jj).EIGYO_SUR)
                                    End If
                                End If
                            End If
                        Next
                        If strSur = "" Then strSur = "0"
                        .Cell("**数量", ii, rowIdx).Value = CDec(CDec(strSur).ToString(gstrFmtSurSyosuDisp))
                    Else
                        ' Zero is written only with PI_showZero. Nonzero values on detail rows get
                        ' a pink background, and no memo notes are added in the export.
                        If PI_Data.SUR(ii) = 0 Then
                            If PI_showZero = True Then
                                .Cell("**数量", ii, rowIdx).Value = PI_Data.SUR(ii)
                            End If
                        Else
                            .Cell("**数量", ii, rowIdx).Value = PI_Data.SUR(ii)
                            If PI_setColor = True Then
                                .Cell("**数量", ii, rowIdx).Attr.BackColor = Color.Pink
                            End If
                        End If
                    End If

                    ' The status font color is set on every day cell of the row, including blank
                    ' ones.
                    Select Case PI_Data.DATA_SYU
                        Case "受残"
                            .Cell("**数量", ii, rowIdx).Attr.FontColor = m_colorJyuZan
                        Case "貸中"
                            .Cell("**数量", ii, rowIdx).Attr.FontColor = m_colorUri
                        Case "返済"
                            .Cell("**数量", ii, rowIdx).Attr.FontColor = m_colorUriHen
                        Case "修予"
                            .Cell("**数量", ii, rowIdx).Attr.FontColor = m_colorSyuYoyaku
                        Case "修中"
                            .Cell("**数量", ii, rowIdx).Attr.FontColor = m_colorSyu
                        Case "修済"
                            .Cell("**数量", ii, rowIdx).Attr.FontColor = m_colorSyuSumi
                    End Select
                Next
                If PI_setColor = False Then
                    .Cell("**得意先略名", 0, rowIdx).Attr.HorizontalAlignment = AdvanceSoftware.VBReport.HorizontalAlignment.Right
                End If
            End With

            ' The counter advances only after the whole row has been written.
            m_xlsOutRowCount += 1

            ExcelAddRow = 0

            Exit Try
            '例外が発生した時の処理
        Catch ex As Exception
            'スタックトレースから発生場所を特定する
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            cERR = ex.Message + ControlChars.NewLine + ControlChars.NewLine +
                      st.GetMethod().ReflectedType.ToString() + ControlChars.NewLine +
                      st.GetMethod().Name

        Finally
            If cERR <> "" Then
                MessageBox.Show(cERR, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Function

#End Region

#Region "VBReport ERRイベント"
    Private Sub XlsxReport1_Error( _
                ByVal sender As Object, _
                ByVal e As AdvanceSoftware.VBReport.ReportErrorEventArgs _
            ) Handles XlsxReport1.Error

        '共通関数
        Call Com02_JudgeVBReportError(Me.XlsxReport1, e)

    End Sub
#End Region

#Region "ini・イベント"
    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     iniファイルの読み込み処理</summary>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------------------
    Private Function ReadIni() As Integer
        Dim cERR As String = ""

        ReadIni = -255

        Try

            ReadIni = 0

            Exit Try
            '例外が発生した時の処理
        Catch ex As Exception
            'スタックトレースから発生場所を特定する
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            cERR = ex.Message + ControlChars.NewLine + ControlChars.NewLine +
                      st.GetMethod().ReflectedType.ToString() + ControlChars.NewLine +
                      st.GetMethod().Name
        Finally
            If cERR <> "" Then
                MessageBox.Show(cERR, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    '''     iniファイルの保存処理</summary>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------------------
    Private Function WriteIni() As Integer
        Dim cERR As String = ""

        WriteIni = -255

        Try

            WriteIni = 0

            Exit Try
            '例外が発生した時の処理
        Catch ex As Exception
            'スタックトレースから発生場所を特定する
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            cERR = ex.Message + ControlChars.NewLine + ControlChars.NewLine +
                      st.GetMethod().ReflectedType.ToString() + ControlChars.NewLine +
                      st.GetMethod().Name
        Finally
            If cERR <> "" Then
                MessageBox.Show(cERR, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    Private Sub radKikanSitei_CheckedChanged( _
                        ByVal sender As Object, _
                        ByVal e As System.EventArgs _
                    ) Handles radKikanSitei.CheckedChanged

        ' The end date can be typed only in the specified-range option. Otherwise it is read-only
        ' and skipped when tabbing, because GetHinYoteiData computes the end from the start date.
        If Me.radKikanSitei.Checked = True Then
            Me.txtKikanTo.ReadOnly = False
            Me.txtKikanTo.TabStop = True
        Else
            Me.txtKikanTo.ReadOnly = True
            Me.txtKikanTo.TabStop = False
        End If

    End Sub

    Private Sub spdMain_TextTipFetch( _
                    ByVal sender As System.Object, _
                    ByVal e As FarPoint.Win.Spread.TextTipFetchEventArgs _
                ) Handles spdMain.TextTipFetch

        ' Text tips wrap at 400 pixels wide, so long multi-line text stays readable.
        e.WrapText = True
        e.TipWidth = 400

    End Sub

    ''' <summary>
    ''' One handler serves all eight color labels. The dialog opens at the clicked label's current
    ''' color, and Cancel leaves that label unchanged.
    ''' </summary>
    Private Sub lblColorMitumori_Click(sender As Object, e As EventArgs) Handles lblColorMitumori.Click, lblColorJyuZan.Click, lblColorJyuYoyaku.Click, lblColorUri.Click, lblColorUriHen.Click, lblColorSyuYoyaku.Click, lblColorSyu.Click, lblColorSyuSumi.Click
        Dim lblClicked As Label = CType(sender, Label)

        Dim cdgColor As New ColorDialog()
        cdgColor.Color = lblClicked.BackColor

        If cdgColor.ShowDialog() = Windows.Forms.DialogResult.OK Then
            lblClicked.BackColor = cdgColor.Color
        End If

        ' All eight fields are reloaded from the labels after any click, so the fields always
        ' mirror the legend. New colors apply to the next search or export and are saved on
        ' closing, and rows already in the grid keep their old colors.
        m_colorMitumori = lblColorMitumori.BackColor
        m_colorYoyaku = lblColorJyuYoyaku.BackColor
        m_colorJyuZan = lblColorJyuZan.BackColor
        m_colorUri = lblColorUri.BackColor
        m_colorUriHen = lblColorUriHen.BackColor
        m_colorSyuYoyaku = lblColorSyuYoyaku.BackColor
        m_colorSyu = lblColorSyu.BackColor
        m_colorSyuSumi = lblColorSyuSumi.BackColor
    End Sub



#End Region

End Class
