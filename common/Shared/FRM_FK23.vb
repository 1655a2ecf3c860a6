' Shows a two-row-per-item grid of daily quantities for products over a chosen period, and lets
' the user open a related schedule program for one item. The constructor restores saved window and
' checkbox settings, prepares the grid through SetSpdDefine, reads the launch permission and runs
' the first search. A search runs FncErrCheck, then GetHinYoteiData, then ShowData, and ShowData
' calls SpdAddRow once per record. The shared state is the sheet in m_sht, the condition object
' m_Joken, and the module-level lists m_kikanList, m_meiRent and m_SetHin. A double-click builds a
' parameter string, starts the external program and polls C14_ACTIVE_PG until its window handle
' row appears.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win
Public Class FRM_FK23

    ' 定数
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    Private Const C_STYLENAME_SUR As String = "stySur"
    '-----------------------------------
    Private Const C_HIN_YOTEI_PGID As String = "LG01"
    Private Const C_HIN_YOTEI_EXENAME As String = "FkHb_LG01.exe"

    ''' <summary>
    ''' Each record fills two sheet rows, and SpdAddRow adds exactly two rows per call to match.
    ''' </summary>
    Private Const C_DSN_ROWS As Integer = 2         'データが何行で構成されるか

    '-------------------------------
    Private Enum enmCol
        ErrFl
        SetOyakoFl
        Cd
        Nm
        Nm2
        SoukoCd
        SoukoRm
        KoseiSur
        StartSur
        ListEnd
    End Enum

    ' 変数定義 
    Private m_nKyokaKbn_HinYotei As Integer '許可区分：商品予定表
    Private m_exePath_HinYotei As String
    ''' <summary>
    ''' The active sheet, captured in SetSpdDefine. Every later grid routine writes through it, so
    ''' SetSpdDefine must run before the first search.
    ''' </summary>
    Private m_sht As SheetView

    ''' <summary>
    ''' Second-row date cells are coloured by record kind: product, set, or constituent. Error
    ''' records use the gray colour on both rows from column 2 onward.
    ''' </summary>
    Private m_colorHin As Color = Color.LightYellow
    Private m_colorSet As Color = Color.LightSkyBlue
    Private m_colorKosei As Color = Color.LightCyan
    Private m_colorErr As Color = Color.LightGray

    '----------------------------------------------------------------------------
    ' 機能      : 初期表示
    ' 返り値    : なし
    '************************************************
    Public Sub New(ByVal PI_DenBnrCd As String, ByVal PI_DataNo As Integer, ByVal PI_KikanFr As String, ByVal PI_KikanTo As String)
        Const FncNm As String = "New"
        Dim strMsg As String = ""
        Dim retStr As String = ""

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Try

            ' m_startYmd is compared with each m_kikanList entry's Ymd in ShowData to pick the
            ' start column that gets the navy header.
            m_DenBnrCd = PI_DenBnrCd
            m_DataNo = PI_DataNo
            m_startYmd = PI_KikanFr
            Me.ActiveControl = btnOk

            '期間表示
            txtKikanFr.Text = PI_KikanFr
            txtKikanTo.Text = PI_KikanTo
            ' A non-empty end date preselects the specified-range radio. Otherwise the one-week
            ' radio is selected, which also leaves the end box read-only through
            ' radKikanSitei_CheckedChanged.
            If PI_KikanTo <> "" Then
                radKikanSitei.Checked = True
            Else
                radKikan1Week.Checked = True
            End If

            '現在の年月日
            m_NowYmd = Now.ToString("yyyyMMdd")
            ' The saved size and position are reapplied only when the saved state is neither
            ' maximized nor minimized. FormClosing writes the state as an integer, so it is
            ' compared with the CStr of the enum values.
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", retStr) = C_NORMAL Then
                If retStr <> "" AndAlso retStr <> CStr(FormWindowState.Maximized) AndAlso retStr <> CStr(FormWindowState.Minimized) Then
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", retStr) = C_NORMAL And retStr <> "" Then
                        Me.Width = CInt(retStr)
                    End If
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", retStr) = C_NORMAL And retStr <> "" Then
                        Me.Height = CInt(retStr)
                    End If
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", retStr) = C_NORMAL And retStr <> "" Then
                        Me.Top = CInt(retStr)
                    End If
                    If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", retStr) = C_NORMAL And retStr <> "" Then
                        Me.Left = CInt(retStr)
                    End If
                End If
            End If
            '発注残を含めるフラグ取得
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "chkHtuData", retStr) = C_NORMAL And retStr = "0" Then
                chkHtuData.Checked = False
            Else
                chkHtuData.Checked = True
            End If
            '返却予定日以降を含めるフラグ取得
            If Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "chkHenYmd", retStr) = C_NORMAL And retStr = "0" Then
                chkHenYmd.Checked = False
            Else
                chkHenYmd.Checked = True
            End If
            ' Resets the search conditions before GetHinYoteiData fills them during the first
            ' search.
            m_Joken.Initialize()

            ' Spreadの初期設定
            If SetSpdDefine() <> C_NORMAL Then Exit Try

            ' 許可区分の取得（商品予定表）
            If FK01.FK01_GetKengen(C_HIN_YOTEI_PGID, gstrInpMan, m_nKyokaKbn_HinYotei, strMsg) <> C_NORMAL Then Exit Try

            ' For商品予定表
            Com05.Com05_PathBuild(gstrExeDirNm, C_HIN_YOTEI_EXENAME, m_exePath_HinYotei)
            '画面情報読込処理
            btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            ' Every method here uses this same pattern: it builds the message from the exception
            ' text plus the type and method of the current stack frame, and shows it in Finally.
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, "売上入力", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    '----------------------------------------------------------------------------
    ' 機能      : フォームクロージング
    ' 返り値    : なし
    '************************************************
    ' Module      : FRM_FK23_FormClosing
    '************************************************
    Private Sub FRM_FK23_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Saves the window geometry and checkbox states under this form's name, and the
        ' constructor reads them back on the next open.
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CInt(Me.WindowState))
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

        'チェック
        If chkHtuData.Checked = True Then
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "chkHtuData", "1")
        Else
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "chkHtuData", "0")
        End If
        If chkHenYmd.Checked = True Then
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "chkHenYmd", "1")
        Else
            Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "chkHenYmd", "0")
        End If
    End Sub
    Private Sub FRM_FK23_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Ignores keys while a dropdown control is open or the form is disabled. btnSearch_Click
        ' disables the form, so F1 cannot start a second search while one is running.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub
        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode
            Case Keys.F1
                e.Handled = True
                btnSearch_Click(Nothing, Nothing)
        End Select
    End Sub
    '----------------------------------------------------------------------------
    ' 機能      : 閉じるボタン押下処理
    ' 返り値    : なし
    '************************************************
    ' Module      : btnOk_Click
    '************************************************
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click


        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    '----------------------------------------------------------------------------
    ' 機能      : スプレッドの初期設定
    '************************************************
    ' Module      : SetSpdDefine
    '************************************************
    Private Function SetSpdDefine() As Integer
        Const FncNm As String = "SetSpdDefine"

        Dim retStr As String = ""
        ' Stays the failure code unless every step completes. Each Exit Try jumps to Finally with
        ' this value still set.
        Dim retInt As Integer = C_SYSERR_REETRY

        Try
            m_sht = spdMain.ActiveSheet

            '   スプレッド全般設定============================================================

            'スプレッドコントロールの標準の設定を行う
            spdMain.SetCursor(CursorType.DefaultArrow, Cursors.Default)     'カーソル設定
            ' 通常行の縦幅
            m_sht.Rows.Default.Height = 18          '行高さ
            'タブストリップの位置をシートウィンドウの上にする
            spdMain.TabStripPlacement = TabStripPlacement.Top

            'フォーカス枠設定
            SpdComm.SetFocusIndicator(spdMain)      'フォーカス枠を表示する
            SpdComm.ChangeInputmap(spdMain)         'Spread操作の変更

            m_sht.ReferenceStyle = ReferenceStyle.R1C1      'セル座標の表示を変更
            With m_sht.Models.Selection
                .SelectionPolicy = SelectionPolicy.Single   '選択範囲指定モードを単一選択にする
                .SelectionUnit = SelectionUnit.Cell         '選択範囲をセルにする
            End With

            'オペレーションモードの選択(標準モード)
            m_sht.OperationMode = FarPoint.Win.Spread.OperationMode.Normal

            m_sht.RowHeader.Visible = False         '行見出し列を表示しない

            '   スタイル設定==================================================================
            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, retStr, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) _
                    <> C_NORMAL Then Exit Try
            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_RIGHT, retStr, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center) _
                    <> C_NORMAL Then Exit Try

            ' The quantity style takes its decimal places from FK01.gKetaSUR_SYOSU_DISP and limits
            ' values to the range -9999999 to 9999999.
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, -9999999.0, 9999999.0, True, retStr, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) _
                    <> C_NORMAL Then Exit Try

            ' =================================================================================

            'スプレッドの列を非表示にする
            m_sht.Columns(enmCol.ErrFl).Visible = False
            m_sht.Columns(enmCol.SetOyakoFl).Visible = False
            m_sht.Columns(enmCol.SoukoCd).Visible = False


            retInt = C_NORMAL

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            retStr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If retStr <> "" Then MessageBox.Show(retStr, "売上入力", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return retInt

    End Function

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Const FncNm As String = "btnSearch_Click"
        Dim retStr As String = ""
        Try

            ' Disables the form and shows the wait cursor for the whole search. Finally restores
            ' both on every path.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' Each called step shows its own message, so a failure here only stops the search.
            If FncErrCheck() < C_NORMAL Then
                Exit Try
            End If

            '抽出
            If GetHinYoteiData() < C_NORMAL Then
                Exit Try
            End If


            ' With zero records the dialog closes with Cancel. This also happens during the
            ' constructor's first search, so the caller sees Cancel when there is nothing to show.
            If MDL_FK23.m_meiRent.Count = 0 Then
                Me.DialogResult = DialogResult.Cancel
                Me.Close()
                Exit Try
            End If

            '画面表示
            If ShowData() < C_NORMAL Then
                Exit Try
            End If


            ' 初期カーソル設定
            spdMain.ActiveSheet.SetActiveCell(0, 1)
            spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
            spdMain.ActiveSheet.SetActiveCell(0, 0)
            spdMain.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)


            Me.Enabled = True
            Me.Cursor = Cursors.Default
            spdMain.Visible = True
            lblKikanSetumei.Visible = True

        Catch ex As Exception

            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            retStr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ' Any exception during the search hides the grid, so a partly built sheet is not left
            ' visible.
            If retStr <> "" Then
                spdMain.Visible = False
                MessageBox.Show(retStr, "売上入力", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    Private Function FncErrCheck() As Integer
        Const FncNm As String = "FncErrCheck"
        Dim retStr As String = ""

        ' Returns the failure code unless every check passes. On an input error, focus moves to
        ' the offending box.
        FncErrCheck = C_SYSERR_REETRY

        Dim errMsg As String = ""
        Try

            If Trim(txtKikanFr.Text) = "" Then
                Me.ActiveControl = txtKikanFr
                errMsg = "期間の開始日を入力してください"
                Exit Try
            End If
            If radKikanSitei.Checked Then
                If Trim(txtKikanTo.Text) = "" Then
                    Me.ActiveControl = txtKikanTo
                    errMsg = "期間の終了日を入力してください"
                    Exit Try
                ElseIf Trim(txtKikanFr.Text) > Trim(txtKikanTo.Text) Then
                    Me.ActiveControl = txtKikanTo
                    errMsg = "期間の終了日は開始日以降を指定してください"
                    Exit Try
                End If
            End If
            FncErrCheck = C_NORMAL
        Catch ex As Exception

            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            retStr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally

            ' Re-enables the form before the modal message box, because btnSearch_Click disabled
            ' it and will not reach its own re-enable until later.
            If errMsg <> "" Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                MessageBox.Show(errMsg, "売上入力", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            If retStr <> "" Then
                MessageBox.Show(retStr, "売上入力", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Function

    Private Function GetHinYoteiData() As Integer
        Const FncNm As String = "GetHinCount"
        Dim retStr As String = ""

        GetHinYoteiData = C_SYSERR_REETRY

        Try

            '検索条件設定
            m_Joken.SetKikanFr(Trim(txtKikanFr.Text.Replace("/", "")))
            ' Select Case True takes the first checked radio and sets the end to the start plus
            ' that period, with one week as the fallback. AddMonths clamps to the end of the
            ' month, so a start on the 31st plus one month can land on the 30th or on 28/29.
            Select Case True
                Case radKikan3Month.Checked
                    m_Joken.SetKikanTo(Com06.Com06_ToDate(txtKikanFr.Text, Com06.DATESTR_TYPE.YMD).AddMonths(3).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo))
                Case radKikanHalfYear.Checked
                    m_Joken.SetKikanTo(Com06.Com06_ToDate(txtKikanFr.Text, Com06.DATESTR_TYPE.YMD).AddMonths(6).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo))
                Case radKikan1Year.Checked
                    m_Joken.SetKikanTo(Com06.Com06_ToDate(txtKikanFr.Text, Com06.DATESTR_TYPE.YMD).AddYears(1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo))
                ' In specified mode the stored end is the entered end plus one day, the same
                ' start-plus-period shape the preset ranges produce.
                Case radKikanSitei.Checked
                    m_Joken.SetKikanTo(Com06.Com06_ToDate(txtKikanTo.Text, Com06.DATESTR_TYPE.YMD).AddDays(1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo))
                Case radKikan1Month.Checked
                    m_Joken.SetKikanTo(Com06.Com06_ToDate(txtKikanFr.Text, Com06.DATESTR_TYPE.YMD).AddMonths(1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo))
                Case Else
                    m_Joken.SetKikanTo(Com06.Com06_ToDate(txtKikanFr.Text, Com06.DATESTR_TYPE.YMD).AddDays(7).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo))
            End Select
            ' Stores the two checkbox flags as 0 or 1. The same values are later placed into the
            ' double-click launch parameters.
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

            ' GetData receives retStr by reference, and any message it leaves there is shown in
            ' Finally.
            If GetData(retStr) < C_NORMAL Then
                Exit Try
            End If

            GetHinYoteiData = C_NORMAL

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            retStr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If retStr <> "" Then MessageBox.Show(retStr, "売上入力", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Function

    '----------------------------------------------------------------------------
    ' 機能      : データ表示
    ' 返り値    : なし
    ' 備考      : モジュールレベル変数使用
    '************************************************
    ' Module      : ShowData
    '************************************************
    Private Function ShowData() As Integer
        Const FncNm As String = "ShowData"
        Dim retStr As String = ""

        ShowData = C_SYSERR_REETRY


        ' These lists collect the sheet column indexes of Sunday and Saturday columns during the
        ' header loop. They are used after all rows exist to draw full-height lines.
        Dim ListRed As New List(Of Integer)                     'スプレッドのインデックスで日曜が入ってる
        Dim ListBlue As New List(Of Integer)                     'スプレッドのインデックスで土曜が入ってる

        Try
            ' For example, with ListEnd 9 and 7 period days, the date columns run from 9 to 15 (9
            ' - 1 + 7).
            Dim HIDUKE1_COL As Integer = enmCol.ListEnd
            Dim HIDUKE_LAST As Integer = enmCol.ListEnd - 1 + m_kikanList.Count
            Dim colMax As Integer = HIDUKE_LAST

            Dim row As Integer
            'シートの行数
            m_sht.RowCount = 0


            'シートのカラム数
            If m_sht.Columns.Count > enmCol.ListEnd Then
                m_sht.Columns.Remove(enmCol.ListEnd, m_sht.Columns.Count - enmCol.ListEnd)
            End If
            m_sht.Columns.Add(enmCol.ListEnd, m_kikanList.Count)

            m_sht.Columns(enmCol.ListEnd, colMax).Width = 35

            'ヘッダー作成
            Dim kikanIdx As Integer = 0
            For colCnt As Integer = 0 To m_kikanList.Count - 1
                ' Header row 0 holds the month label. A ColSpan of -1 marks a column already
                ' covered by an earlier span, so it gets no label. A span of 3, for example,
                ' merges three columns and shows year and month, while a single-column span shows
                ' only the month.
                If m_kikanList(colCnt).ColSpan <> -1 Then
                    m_sht.ColumnHeader.Cells(0, colCnt + enmCol.ListEnd).ColumnSpan = m_kikanList(colCnt).ColSpan
                    If m_kikanList(colCnt).ColSpan > 1 Then
                        m_sht.ColumnHeader.Cells(0, colCnt + enmCol.ListEnd).Text = m_kikanList(colCnt).dateYmd.ToString("yyyy年MM月", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                    Else
                        m_sht.ColumnHeader.Cells(0, colCnt + enmCol.ListEnd).Text = m_kikanList(colCnt).dateYmd.ToString("MM月", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                    End If
                End If
                m_sht.ColumnHeader.Cells(1, colCnt + enmCol.ListEnd).Text = m_kikanList(colCnt).dateYmd.ToString("dd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                m_sht.ColumnHeader.Cells(2, colCnt + enmCol.ListEnd).Text = m_kikanList(colCnt).Youbi
                '本日の色つけヘッダー
                If Now.ToString("yyyyMMdd") = m_kikanList(colCnt).dateYmd.ToString("yyyyMMdd") Then
                    m_sht.ColumnHeader.Cells(1, colCnt + enmCol.ListEnd).BackColor = Color.Orange
                    m_sht.ColumnHeader.Cells(2, colCnt + enmCol.ListEnd).BackColor = Color.Orange
                End If

                '土日色かえ
                Select Case m_kikanList(colCnt).Youbi
                    Case "日"
                        m_sht.ColumnHeader.Cells(2, colCnt + enmCol.ListEnd).ForeColor = Color.Red
                        ListRed.Add(colCnt + enmCol.ListEnd)
                    Case "土"
                        m_sht.ColumnHeader.Cells(2, colCnt + enmCol.ListEnd).ForeColor = Color.Blue
                        ListBlue.Add(colCnt + enmCol.ListEnd)
                End Select
                '開始日の色つけヘッダー
                If m_kikanList(colCnt).Ymd = m_startYmd Then
                    m_sht.ColumnHeader.Cells(1, colCnt + enmCol.ListEnd).ForeColor = Color.White
                    m_sht.ColumnHeader.Cells(1, colCnt + enmCol.ListEnd).BackColor = Color.Navy
                End If

            Next

            m_sht.RowHeader.Visible = False     '行見出し列を表示しない

            ' Each record adds its two rows through SpdAddRow, and the loop stops at the first
            ' failure.
            For row = 0 To m_meiRent.Count - 1
                If SpdAddRow(m_meiRent(row), True, False) < C_NORMAL Then
                    Exit Try
                End If
            Next
            '日曜線
            For ptns As Integer = 0 To ListRed.Count - 1
                ' The range runs from row 0 over the full RowCount in a single column, with only
                ' the left side set, which draws a vertical line at the left edge of each Sunday
                ' column. It needs the rows to exist first.
                Dim SetRange As CellRange = New CellRange(0, ListRed(ptns), m_sht.RowCount, 1)
                Dim LeftSide As ComplexBorderSide = New ComplexBorderSide(ComplexBorderSideStyle.ThinLine, Color.Red)
                m_sht.SetOutlineBorder(SetRange, New ComplexBorder(LeftSide, Nothing, Nothing, Nothing))
            Next

            '土曜線
            For ptns As Integer = 0 To ListBlue.Count - 1
                Dim SetRange As CellRange = New CellRange(0, ListBlue(ptns), m_sht.RowCount, 1)
                Dim LeftSide As ComplexBorderSide = New ComplexBorderSide(ComplexBorderSideStyle.ThinLine, Color.Blue)
                m_sht.SetOutlineBorder(SetRange, New ComplexBorder(LeftSide, Nothing, Nothing, Nothing))
            Next
            ShowData = C_NORMAL

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            retStr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If retStr <> "" Then MessageBox.Show(retStr, "売上入力", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Function

    ''' <summary>
    ''' Appends one record as a pair of rows at the bottom of the sheet. The first row carries
    ''' codes, names, warehouse, quantities and each day's KASI_SUR. The second row carries each
    ''' day's EIGYO_SUR, or for set records the smallest matching m_SetHin value.
    ''' </summary>
    Private Function SpdAddRow(ByRef PI_Data As OneLine, ByVal PI_setColor As Boolean, ByVal PI_showZero As Boolean) As Integer
        Const FncNm As String = "SpdAddRow"
        Dim retStr As String = ""

        SpdAddRow = C_SYSERR_REETRY

        Try
            Dim HIDUKE1_COL As Integer = enmCol.ListEnd
            Dim HIDUKE_LAST As Integer = enmCol.ListEnd - 1 + m_kikanList.Count
            Dim row As Integer

            '行を追加
            m_sht.AddRows(m_sht.RowCount, 1)
            row = m_sht.RowCount - 1

            '行を２行目を追加
            m_sht.AddRows(m_sht.RowCount, 1)

            '普通のカラムをマージ
            m_sht.Cells(row, 2, row, 2).RowSpan = 2
            m_sht.Cells(row, 3, row, 3).RowSpan = 2
            m_sht.Cells(row, 4, row, 4).RowSpan = 2
            m_sht.Cells(row, 5, row, 5).RowSpan = 2
            m_sht.Cells(row, 6, row, 6).RowSpan = 2
            m_sht.Cells(row, 7, row, 7).RowSpan = 2
            m_sht.Cells(row, 8, row, 8).RowSpan = 2
            '品名のCELL
            m_sht.Cells(row, 2, row, 6).StyleName = C_STYLENAME_TEXT

            '日付のCELLの位置
            m_sht.Cells(row, HIDUKE1_COL, row, HIDUKE_LAST).HorizontalAlignment = CellHorizontalAlignment.Center
            m_sht.Cells(row + 1, HIDUKE1_COL, row + 1, HIDUKE_LAST).HorizontalAlignment = CellHorizontalAlignment.Center

            ' 金額のCELLの位置
            m_sht.Cells(row, 7, row, 8).StyleName = C_STYLENAME_TEXT_RIGHT

            ' 数量
            m_sht.Cells(row, 7, row, 8).StyleName = C_STYLENAME_SUR
            m_sht.Cells(row, HIDUKE1_COL, row, HIDUKE_LAST).StyleName = C_STYLENAME_SUR
            m_sht.Cells(row + 1, HIDUKE1_COL, row + 1, HIDUKE_LAST).StyleName = C_STYLENAME_SUR

            ' 色をつける
            ' 通常
            ' ERR
            ' セット
            ' 構成
            If PI_Data.ERR_FL = 1 Then
                m_sht.Cells(row, 2, row, HIDUKE_LAST).BackColor = m_colorErr
                m_sht.Cells(row + 1, 2, row + 1, HIDUKE_LAST).BackColor = m_colorErr
            ElseIf PI_Data.SET_OYAKO_FL = 0 Then
                m_sht.Cells(row + 1, HIDUKE1_COL, row + 1, HIDUKE_LAST).BackColor = m_colorHin
            ElseIf PI_Data.SET_OYAKO_FL = 1 Then
                m_sht.Cells(row + 1, HIDUKE1_COL, row + 1, HIDUKE_LAST).BackColor = m_colorSet
            Else
                m_sht.Cells(row + 1, HIDUKE1_COL, row + 1, HIDUKE_LAST).BackColor = m_colorKosei
            End If

            'コードセット
            m_sht.Cells(row, enmCol.ErrFl).Text = PI_Data.ERR_FL
            m_sht.Cells(row, enmCol.SetOyakoFl).Text = PI_Data.SET_OYAKO_FL
            '2017.01.28 構成と親、明細と同じ表示に START
            If PI_Data.SET_OYAKO_FL = 1 Then
                ' セットの場合
                m_sht.Cells(row, enmCol.Cd).Text = PI_Data.HIN_CD
                m_sht.Cells(row, enmCol.Nm).Text = "[セ]" + PI_Data.HIN_NM
            ElseIf PI_Data.SET_OYAKO_FL = 2 Then
                ' 構成の場合
                m_sht.Cells(row, enmCol.Cd).Text = "┗" + PI_Data.HIN_CD
                m_sht.Cells(row, enmCol.Nm).Text = "[構]" + PI_Data.HIN_NM
            Else
                ' 一般の場合
                m_sht.Cells(row, enmCol.Cd).Text = PI_Data.HIN_CD
                m_sht.Cells(row, enmCol.Nm).Text = PI_Data.HIN_NM
            End If
            '2017.01.28 構成と親、明細と同じ表示に END
            m_sht.Cells(row, enmCol.Nm2).Text = PI_Data.HIN_NM2

            'データを設定する
            m_sht.Cells(row, enmCol.SoukoCd).Text = PI_Data.SOUKO_CD
            m_sht.Cells(row, enmCol.SoukoRm).Text = PI_Data.SOUKO_RM
            ' A zero composition quantity shows as blank, while the start quantity is always
            ' shown.
            If PI_Data.KOUSEI_SUR = 0 Then
                m_sht.Cells(row, enmCol.KoseiSur).Value = ""
            Else
                m_sht.Cells(row, enmCol.KoseiSur).Value = PI_Data.KOUSEI_SUR.ToString(gstrFmtSurSyosuDisp)
            End If
            m_sht.Cells(row, enmCol.StartSur).Value = PI_Data.START_SUR.ToString(gstrFmtSurSyosuDisp)
            If PI_Data.KOUSEI_SUR < 0 Then
                m_sht.Cells(row, enmCol.KoseiSur).ForeColor = Color.Red
            End If
            If PI_Data.START_SUR < 0 Then
                m_sht.Cells(row, enmCol.StartSur).ForeColor = Color.Red
            End If

            ' Subtracting HIDUKE1_COL turns the column index into a day index: with the example
            ' above, column 9 is day 0 and column 15 is day 6. KASI_SUR and EIGYO_SUR therefore
            ' need at least m_kikanList.Count entries.
            For jutyu As Integer = HIDUKE1_COL To HIDUKE_LAST
                m_sht.Cells(row, jutyu).Value = PI_Data.KASI_SUR(jutyu - HIDUKE1_COL).ToString(gstrFmtSurSyosuDisp)

                'シートの親子区分が親、もしくはセットの場合は予定在庫にセット品の数がでる
                If PI_Data.SET_OYAKO_FL = 1 Then
                    Dim EIGYOSUR As String = ""
                    '一致するセット品のミニマムをセットする
                    For fff As Integer = 0 To m_SetHin.Count - 1
                        If (m_SetHin(fff).HIN_CD = PI_Data.HIN_CD And m_SetHin(fff).DAY_NO = jutyu - HIDUKE1_COL) Then
                            If EIGYOSUR = "" Then
                                EIGYOSUR = m_SetHin(fff).EIGYO_SUR
                            ElseIf CType(EIGYOSUR, Decimal) > m_SetHin(fff).EIGYO_SUR Then
                                EIGYOSUR = m_SetHin(fff).EIGYO_SUR
                            End If
                        End If
                    Next
                    If EIGYOSUR = "" Then EIGYOSUR = "0"
                    'セット品のうち一番ちいさいものを表示
                    m_sht.Cells(row + 1, jutyu).Value = CType(EIGYOSUR, Decimal).ToString(gstrFmtSurSyosuDisp)
                Else
                    m_sht.Cells(row + 1, jutyu).Value = PI_Data.EIGYO_SUR(jutyu - HIDUKE1_COL).ToString(gstrFmtSurSyosuDisp)
                End If
                ' The formatted cell text is converted back to Decimal to test its sign, and
                ' negative values are shown in red.
                If CType(m_sht.Cells(row, jutyu).Value, Decimal) < 0 Then
                    m_sht.Cells(row, jutyu).ForeColor = Color.Red
                End If
                If CType(m_sht.Cells(row + 1, jutyu).Value, Decimal) < 0 Then
                    m_sht.Cells(row + 1, jutyu).ForeColor = Color.Red
                End If


            Next
            SpdAddRow = C_NORMAL

        Catch ex As Exception

            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            retStr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally

            If retStr <> "" Then
                MessageBox.Show(retStr, "売上入力", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Function

    Private Sub spdMain_CellDoubleClick(sender As Object, e As CellClickEventArgs) Handles spdMain.CellDoubleClick
        Const FncNm As String = "spdMain_CellDoubleClick"

        Dim retStr As String = ""
        Dim hWnd As IntPtr
        Dim retSt As Integer


        Try
            '許可が無い場合には終了
            If Not FK01_Kengen_CanUse(m_nKyokaKbn_HinYotei) Then Exit Try

            Dim menuFuncId As String = C_HIN_YOTEI_PGID
            Dim menuFuncNm As String = "商品予定表"
            Dim hinCd As String
            Dim soukoCd As String
            Dim strParam As String

            ' Removes the constituent marker so the launched program receives the bare product
            ' code. A blank code stops the launch.
            hinCd = m_sht.Cells(e.Row, enmCol.Cd).Value
            If m_sht.Cells(e.Row, enmCol.SetOyakoFl).Text = "2" AndAlso Strings.Left(hinCd, 1) = "┗" Then
                hinCd = Mid(hinCd, 2)
            End If

            If hinCd = "" Then
                Exit Try
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'パラメータ生成
            Dim kikanKbn As Integer = 0
            ' Maps the selected period radio to the number 0 to 5 passed to the program, where 0
            ' covers the one-week radio or no selection.
            Select Case True
                Case radKikan1Month.Checked
                    kikanKbn = 1
                Case radKikan3Month.Checked
                    kikanKbn = 2
                Case radKikanHalfYear.Checked
                    kikanKbn = 3
                Case radKikan1Year.Checked
                    kikanKbn = 4
                Case radKikanSitei.Checked
                    kikanKbn = 5
                Case Else
                    kikanKbn = 0
            End Select
            soukoCd = ""
            soukoCd = m_sht.Cells(e.Row, enmCol.SoukoCd).Text
            ' A blank warehouse is replaced by a fixed placeholder so the space-separated
            ' parameter list keeps a value in that position.
            If soukoCd.Trim = "" Then
                soukoCd = "ZZZZZ"
            End If

            ' 起動パラメータの作成
            strParam = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName & " 0  " &
                        hinCd.Trim & " " & soukoCd & " " &
                        m_Joken.KikanFr & " 0 " & m_Joken.HtuData & " " & m_Joken.HenYmd & " " & kikanKbn & " " &
                        txtKikanTo.Text.Trim

            ' ウィンドウハンドル取得
            retSt = FK01.FK01_FncCheckHyojiPG(menuFuncId, hWnd, retStr)
            Select Case retSt

                Case Is < C_NORMAL
                    ' エラー発生
                    Exit Try
                Case C_INVALID
                    ' 既に起動中
                    MessageBox.Show(menuFuncNm & "は表示中です。先に閉じてください", "売上入力", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                Case Else
                    'スルー
            End Select

            Dim strUnqCode As String = ""
            Dim strWorkCode As String = ""

            ' A positive non-normal result means another terminal has strWorkCode running, so the
            ' user gets a message naming it.
            retSt = FK01.FK01_FncEntry_PGID(menuFuncId, strUnqCode, strWorkCode, retStr, False)
            If retSt <> C_NORMAL Then

                If retSt > 0 Then
                    retStr = "他の端末で 『" & strWorkCode & "』 が起動されているため、" & vbNewLine &
                             "この端末で 『" & menuFuncNm & "』 を起動することはできません。"
                End If
                Exit Try
            End If

            ' 商品予定表の起動
            If System.Diagnostics.Process.Start(m_exePath_HinYotei, strParam) Is Nothing Then
                retStr = "プログラムの起動に失敗しました。" & vbCrLf & retStr
                Exit Try
            End If

            ' Polls every 100 ms until ReadPgHandle finds the program's handle row. Each C_INVALID
            ' counts as a retry, and the loop gives up after the 51st, about 5 seconds in total.
            ' Any other result ends the handler. The form stays disabled throughout the polling.
            Dim cnt As Integer = 0
            Do
                System.Threading.Thread.Sleep(100)
                retSt = ReadPgHandle(menuFuncId, retStr)
                Select Case retSt
                    Case C_NORMAL
                        Exit Do
                    Case C_INVALID
                        cnt += 1
                        If cnt > 50 Then Exit Do
                    Case Else
                        Exit Try
                End Select
            Loop
        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            retStr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If retStr <> "" Then
                MessageBox.Show(retStr, "売上入力", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Returns C_NORMAL when C14_ACTIVE_PG has a row with a non-zero HWND for this program ID,
    ''' terminal and company. It returns C_INVALID when ExecuteAdapter reports Inv, and the failure
    ''' code with a message for anything else.
    ''' </summary>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        Const FncNm As String = "ReadPgHandle"

        Dim strSQL As String
        Dim ds As DataSet = Nothing

        Dim retValue As Integer = C_SYSERR_REETRY

        Try
            PO_ErrMsg = ""

            PI_PgId = Trim(PI_PgId)

            PO_ErrMsg = ""

            ' パラメータ未設定
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            strSQL = ""
            strSQL = strSQL & "SELECT HWND FROM C14_ACTIVE_PG "
            strSQL = strSQL & " WHERE"
            strSQL = strSQL & "   HWND <> 0 AND "
            ' Single quotes are doubled so the values can be embedded in the SQL as literals.
            strSQL = strSQL & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQL = strSQL & "   TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            strSQL = strSQL & "   KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ds = New DataSet
            Dim retSt As Com01Def.Com01Err = gcnnMain.ExecuteAdapter(strSQL, ds, "")

            ' A negative result is a read failure and Inv means no matching row. Any other result
            ' counts as found.
            If retSt < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Try
            ElseIf retSt = Com01Def.Com01Err.Inv Then
                retValue = C_INVALID
                Exit Try
            Else
                retValue = C_NORMAL
            End If
        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, "売上入力", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

        Return retValue

    End Function

    Private Sub radKikanSitei_CheckedChanged(sender As Object, e As EventArgs) Handles radKikanSitei.CheckedChanged
        ' The end-date box is editable and reachable by Tab only in specified-range mode.
        If radKikanSitei.Checked Then
            txtKikanTo.ReadOnly = False
            txtKikanTo.TabStop = True
        Else
            txtKikanTo.ReadOnly = True
            txtKikanTo.TabStop = False
        End If
    End Sub

    Private Sub spdMain_TextTipFetch(sender As Object, e As TextTipFetchEventArgs) Handles spdMain.TextTipFetch
        ' Wraps cell tooltips and widens them to 400.
        e.WrapText = True       ' 自動改行する
        e.TipWidth = 400        ' 表示幅(既定値は 300)
    End Sub

End Class
