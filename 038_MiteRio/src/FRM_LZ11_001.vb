''' <summary>
''' Builds and shows an inventory balance list per product, warehouse or classification, then prints
''' it through an XLSX template or exports the grid to Excel. The search button path runs
''' FncErrCheck, then GetZanItiranData, then ShowData. GetZanItiranData copies the screen into the
''' shared MDL_LZ11_Main.m_Joken, fills m_ds with one DataTable per output group, and edits the rows
''' (digit aggregation, unit price, date format). ShowData clones hidden template sheet 0 of spdMain
''' once per non-empty table. F10 runs PrintCommon, PrintData, KaiPage and PrintKeisen against
''' XlsxReport1 using m_ds and the page counters. Double-clicking a row launches the LZ12 program
''' for that row's key. Both long runs report through the shared progress form
''' MDL_LZ11_Main.m_frmSyori.
''' </summary>
Public Class FRM_LZ11_001
    Inherits FRM_COM01_001

#Region " 定数 "
    'スプレッドシート定数
    Private Const C_STYLENAME_TEXT As String = "styText"
    ''' <summary>
    ''' Style names are registered on spdMain by SetSpdDefine and then assigned to cells by
    ''' ShowData, so a name must be registered before any cell refers to it.
    ''' </summary>
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_TANKA As String = "styTanka"
    Private Const C_STYLENAME_INTEGER As String = "styInteger"

    Private Const C_COLWIDTH_HINCD As Integer = 115
    Private Const C_COLWIDTH_HINNM As Integer = 290
    Private Const C_COLWIDTH_TANA_HOU As Integer = 87
    Private Const C_COLWIDTH_SUR As Integer = 100
    Private Const C_COLWIDTH_TANKA As Integer = 110
    Private Const C_COLWIDTH_KIN As Integer = 110
    Private Const C_COLWIDTH_YMD As Integer = 90

    '他PG呼出
    Private Const C_URIDAI_PGID As String = "LZ12"
    ''' <summary>
    ''' Combined with FK01.gstrExeDirNm in the constructor to give m_exePath_Zaidai, which the
    ''' double-click handler starts with a space-separated argument string.
    ''' </summary>
    Private Const C_URIDAI_EXENAME As String = "FkHb_LZ12.exe"

    'シート名称
    Private Const C_XLS_SHEET_NM As String = "帳簿在庫一覧表"

    'VBReport
    ''''XLSX Version
    Private Const C_DSN_START_ROW = 9    'テンプレート上のデータ開始行(行番号)
    ''' <summary>
    ''' Together with the start row above, PrintCommon copies these into the m_Design_* fields. Each
    ''' record takes one template row across 13 columns, and KaiPage starts a new page once the
    ''' running row reaches 47.
    ''' </summary>
    Private Const C_DSN_ROWS = 1         'データ行数
    Private Const C_DSN_COLS = 13
    Private Const C_DSN_PAGEROW = 47

    ''エクセル出力
    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

#End Region

#Region " メンバー変数 "
    ''' <summary>
    ''' Updated only by SubChangeMode, including when it is handed an unknown mode.
    ''' </summary>
    Private m_mode As MyMode   '画面モード
    ''' <summary>
    ''' One DataTable per output group, later one sheet or page group. It is replaced on every
    ''' search, and EditData_KetaSyukei_HinSouko may swap in a freshly built DataSet.
    ''' </summary>
    Private m_ds As DataSet
    ''' <summary>
    ''' Filled by FK01_GetKengen in the constructor for program LZ12 and tested with
    ''' FK01_Kengen_CanUse before a double-click launches that program.
    ''' </summary>
    Private m_nKyokaKbn_Zaidai As Integer
    Private m_exePath_Zaidai As String

    '帳票
    Private m_prtJoken As New System.Text.StringBuilder()
    ''' <summary>
    ''' Zero means no page header has been written yet. PrintData sets it to 1 on the first
    ''' non-empty table, and KaiPage adds one per page break.
    ''' </summary>
    Private m_outPageCount As Integer
    ''' <summary>
    ''' Row offset of the next record within the current page, counted in template rows. KaiPage
    ''' resets it to 0 on every break.
    ''' </summary>
    Private m_xlsOutRowCount As Integer
    ''' <summary>
    ''' Set in the constructor from the program ID and name. PrintCommon checks that the file exists
    ''' in FK01.gstrXlsDirNm, and PrintData opens it from there.
    ''' </summary>
    Public m_ExcelTemplateNm As String

    'デザイン上の行数
    Private m_Design_StartRow As Integer
    ''' <summary>
    ''' These are copied from the C_DSN_* constants by PrintCommon before PrintData runs. KaiPage,
    ''' PrintData and PrintKeisen read only these fields.
    ''' </summary>
    Private m_Design_Rows As Integer
    Private m_Design_Cols As Integer
    Private m_Design_PageRow As Integer
    Private m_Design_ShtNm As String

#End Region

#Region " Enum定義"
    '列インデックス
    Private Enum enmCol As Integer
        ''' <summary>
        ''' Grid column order used by ShowData. SetSpdDefine hides columns 0 to 4. ShowData styles
        ''' the contiguous range Sur_Zan_Start through Sur_Zan_End as quantities, so columns 9 to 14
        ''' must stay adjacent and in this order.
        ''' </summary>
        SortKey1 = 0
        SortKey2 = 1
        HinCd_Hihyoji = 2
        GrpCd = 3
        GrpNm = 4
        HinCd = 5
        HinNm = 6
        TanaHou = 7
        Sur_Tanka = 8
        Sur_Zan_Start = 9
        Sur_Sir = 10
        Sur_Uri = 11
        Sur_Nyuuko = 12
        Sur_Syukko = 13
        Sur_Zan_End = 14
        Sur_ZanKin = 15
        LastSirYmd = 16
        LastUriYmd = 17
        ListEnd = 18
    End Enum

    ''' <summary>
    ''' InitErr is set when Load fails and hides the input panel. Init shows it, and Hyoji enables
    ''' the print and Excel keys.
    ''' </summary>
    Private Enum MyMode As Integer
        InitErr = 0
        Init = 1
        Hyoji = 2
    End Enum

#End Region

#Region " 初期処理 "

    ''' <summary>
    ''' Restores saved window state, preview flag and conditions, then prepares the grid. It checks
    ''' the launch permission for LZ12 and fills default input values. strKengen also serves as the
    ''' error text: whatever it holds when the Finally block runs is shown, and the form is marked
    ''' Abort.
    ''' </summary>
    Public Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        'InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strKengen As String = ""
        Dim strSize As String = ""
        Try
            ' The window caption copies the title label, so both always show the same text.
            Me.Text = lblFrmTitle.Text
            'ウィンドウ位置復元

            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill

            ' FormClosing stores WindowState as its numeric value, and the string is compared to
            ' the enum through implicit conversion. A saved Minimized state is ignored so the form
            ' never opens minimized. Size and position are applied only for a normal state, and
            ' each key is used only when it is present and non-empty.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strSize) = 0 And strSize <> "" Then
                If strSize = System.Windows.Forms.FormWindowState.Maximized Then
                    Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                ElseIf strSize = System.Windows.Forms.FormWindowState.Minimized Then
                    '最小化の場合は無視
                Else
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strSize) = 0 And strSize <> "" Then
                        Me.Width = CInt(strSize)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strSize) = 0 And strSize <> "" Then
                        Me.Height = CInt(strSize)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strSize) = 0 And strSize <> "" Then
                        Me.Top = CInt(strSize)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strSize) = 0 And strSize <> "" Then
                        Me.Left = CInt(strSize)
                    End If
                End If
            End If

            'プレビューあり。Iniが0の場合のみオフ
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", strSize) = 0 And strSize = "0" Then
                Me.chkPreview.Checked = False
            Else
                Me.chkPreview.Checked = True
            End If

            'xlsファイルのテンプレート名を設定
            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            '抽出条件クラスの初期化(未実施だとIni値が正しく読めない)
            MDL_LZ11_Main.m_Joken.Initialize()

            '前回起動時の設定値を復元
            ReadIni()

            ' Z-order decides the order in which WinForms docks controls. Keep this sequence when
            ' adding docked panels, or the fill-docked panel and grid may cover the title or foot
            ' panel.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()
            ' The grid stays hidden until a search succeeds; btnSearch_Click and
            ' SubChangeMode(Hyoji) make it visible.
            spdMain.Visible = False
            spdMain.Dock = DockStyle.Fill

            'スプレッドの設定
            If SetSpdDefine() <> 0 Then
                Exit Sub
            End If

            '起動権限を持つかチェック
            If FK01.FK01_GetKengen(C_URIDAI_PGID, FK01.gstrInpMan, m_nKyokaKbn_Zaidai, strKengen) <> 0 Then
                Exit Sub
            End If

            '商品台帳のフルパスを組み立て
            Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_URIDAI_EXENAME, m_exePath_Zaidai)

            '帳票種別ののコンボアイテム名設定
            cboTyohyo.Items(3).Text = FK01.gstrHIN_BNR1 & "別商品順"

            ' The label takes the first product classification name, the same name given to combo
            ' item 3 just above.
            Me.Label8.Text = FK01.gstrHIN_BNR1
            ' Setting the index raises cboTyohyo_SelectedIndexChanged. That handler clears both
            ' classification range boxes and makes them read-only for every report type except
            ' Bnr1Hin.
            cboTyohyo.SelectedIndex = 0

            cboHinNarabi.SelectedIndex = 0
            ' Defaults the period start to day 01 of the current month, formatted yyyyMMdd with
            ' the invariant culture so the digits do not depend on the user's locale.
            txtKikanFr.Text = DateAndTime.Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "01" '日付初期値
            ' Appends "99" to the yyyyMM part of the start date and passes it to Com06_99toDD to
            ' build the default period end.
            txtKikanTo.Text = Com06.Com06_99toDD(txtKikanFr.Text.Substring(0, 6) & "99")
            txtHinCdFr.Text = ""
            ' CdCheck is called after each code box is cleared so the box re-evaluates its now
            ' empty text.
            txtHinCdFr.CdCheck()
            txtHinCdTo.Text = ""
            txtHinCdTo.CdCheck()

            ' The warehouse code comes from the shared condition object, so it keeps whatever
            ' value was set there before this form was built.
            txtSoukoCd.Text = MDL_LZ11_Main.m_Joken.SoukoCd
            txtSoukoCd.CdCheck()

        Catch ex As Exception
            Dim stack As New System.Diagnostics.StackTrace()
            ' The StackTrace is created inside the Catch, so frame 0 names the current method
            ' rather than the throw site. Every method in this form builds its error text the same
            ' way.
            strKengen = ex.Message & vbCrLf & vbCrLf & stack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & stack.GetFrame(0).GetMethod.Name
        Finally
            If strKengen <> "" Then
                MessageBox.Show(strKengen, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort tells whoever shows this form that construction failed.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Registers this program's window handle with FK01_UpdateActivePG, installs the shortcut keys,
    ''' then enters Init mode. A negative result stops without changing mode. Any error text
    ''' switches to InitErr, which hides the input panel and disables every function key.
    ''' </summary>
    Private Sub FRM_LZ11_001_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim ErrMsg As String = ""
        Try
            '起動PG更新
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, ErrMsg) < 0 Then
                Exit Sub
            End If

            ' The shortcuts must be installed before SubChangeMode, which enables or disables the
            ' function buttons they drive.
            CtlDef.SetShortcuts(Me, Me.GcShortcut1, Nothing, True)
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim stack As New System.Diagnostics.StackTrace()
            ErrMsg = ex.Message & vbCrLf & vbCrLf & stack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & stack.GetFrame(0).GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

#End Region

#Region " 終了処理 "

    ''' <summary>
    ''' Logs the exit and saves window geometry, the preview flag and the search options. The
    ''' constructor and ReadIni read these keys back on the next start. Geometry is written whatever
    ''' the window state is, but the constructor ignores it when the saved state is maximized.
    ''' </summary>
    Private Sub FRM_LZ11_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        FK01.FK01_WriteOpeLog("終了", "")
        'ウィンドウ位置保存
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)

        'プレビュー
        If chkPreview.Checked = True Then
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        'IniFile書込
        WriteIni()

    End Sub

#End Region

#Region " イベント "

    ''' <summary>
    ''' F1 starts the same search as the search button. The key is ignored while a custom drop-down
    ''' is open, so the drop-down keeps the key. It is also ignored while the form is disabled,
    ''' which is the case during any long operation.
    ''' </summary>
    Private Sub FRM_LZ11_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If GetCustomControlIsDroppedDown(ActiveControl) Then Exit Sub
        If Not Me.Enabled Then Exit Sub
        Dim PF_Key As Keys = e.KeyCode

        Select Case PF_Key
            Case Keys.F1
                e.Handled = True
                btnSearch_Click(Nothing, Nothing)
        End Select
    End Sub

#End Region

#Region " ユーザー定義関数 "

    ''' <summary>
    ''' Returns 0 on success and -255 on any failure. Each GoTo PROC_EXIT skips the final
    ''' assignment, keeps -255, and leaves strMsg as filled by SpdComm. Sheet 0 configured here
    ''' becomes the template that ShowData clones for every result sheet.
    ''' </summary>
    Private Function SetSpdDefine() As Integer

        Dim strMsg As String = ""
        SetSpdDefine = -255
        Try
            spdMain.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Bottom
            SpdComm.SetFocusIndicator(spdMain)
            SpdComm.ChangeInputmap(spdMain)
            ' R1C1 reference style is set only on the template. Clones made by ShowData carry it
            ' over through serialization.
            spdMain.Sheets(0).ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            spdMain.Sheets(0).OperationMode = FarPoint.Win.Spread.OperationMode.Normal
            spdMain.Sheets(0).RowHeader.Visible = False

            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, strMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then GoTo PROC_EXIT
            If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_RIGHT, strMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then GoTo PROC_EXIT
            ' Quantity style: decimal places come from FK01.gKetaSUR_SYOSU_DISP, and values are
            ' limited to plus or minus 9999999.
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, -9999999, 9999999, True, strMsg,
                                             True, True, True,
                                             FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center,
                                             FarPoint.Win.Spread.CellType.LeadingZero.No) <> 0 Then GoTo PROC_EXIT
            ' Unit price style uses FK01.gKetaTANKA_SYOSU_DISP decimals and a wider range than
            ' quantities.
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_TANKA, FK01.gKetaTANKA_SYOSU_DISP, -999999999, 999999999, True, strMsg,
                                             True, True, True,
                                             FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center,
                                             FarPoint.Win.Spread.CellType.LeadingZero.No) <> 0 Then GoTo PROC_EXIT
            ' Balance amounts use zero decimals, so the amount column always shows whole numbers.
            If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_INTEGER, 0, -99999999999999, 99999999999999, True, strMsg,
                                             True, True, True,
                                             FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center,
                                             FarPoint.Win.Spread.CellType.LeadingZero.No) <> 0 Then GoTo PROC_EXIT

            With spdMain.Sheets(0)
                'グリッド行列数確定
                .Columns(enmCol.SortKey1).Visible = False
                .Columns(enmCol.SortKey2).Visible = False
                .Columns(enmCol.HinCd_Hihyoji).Visible = False
                .Columns(enmCol.GrpCd).Visible = False
                .Columns(enmCol.GrpNm).Visible = False

                ' The template sheet stays hidden and empty. btnSearch_Click deletes every sheet
                ' after index 0, so this one survives between searches.
                .Visible = False
                .RowCount = 0
            End With
            SetSpdDefine = 0

' The label sits inside the Try, so jumping to it goes straight to the Finally block with the
' result still -255.
PROC_EXIT:
        Catch ex As Exception
            Dim stack As New System.Diagnostics.StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf & stack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & stack.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>ShowData
    ''' 画面表示処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Function ShowData() As Integer
        ' Returns 0 after adding one visible sheet per non-empty table in m_ds, and -255 on clone
        ' failure, cancel or exception. Column headers are set on the template first, so every
        ' clone inherits the captions chosen for the current report type and sort order.
        Dim ErrMsg As String = ""
        ShowData = -255

        Try

            With spdMain.Sheets(0)
                .Visible = False
                .SheetName = C_XLS_SHEET_NM
                ' For the HinSouko type the code and name columns hold warehouse values, so the
                ' headers switch to warehouse captions. Otherwise the code caption follows the
                ' sort order (code or kana).
                If MDL_LZ11_Main.m_Joken.Tyohyo = TyohyoSyu.HinSouko Then
                    .ColumnHeader.Cells(0, enmCol.HinCd).Text = "倉庫コード"
                    .ColumnHeader.Cells(0, enmCol.HinNm).Text = "倉庫略名"
                Else
                    If MDL_LZ11_Main.m_Joken.HinJun = HinNarabi.Cd Then
                        .ColumnHeader.Cells(0, enmCol.HinCd).Text = "商品コード"
                    Else
                        .ColumnHeader.Cells(0, enmCol.HinCd).Text = "商品カナ"
                    End If
                    .ColumnHeader.Cells(0, enmCol.HinNm).Text = "商品名"
                End If
            End With

            ' The bar maximum is the table count minus 1. CountUp(2) is called once per table
            ' below.
            MDL_LZ11_Main.m_frmSyori.SetBarValue(m_ds.Tables.Count - 1, 0, 0)
            Dim row As Integer
            Dim curDt As DataTable
            Dim sheetIdx As Integer = 0

            Dim spd As FarPoint.Win.Spread.SheetView

            For i As Integer = 0 To m_ds.Tables.Count - 1

                ' Tables with no rows get no sheet. sheetIdx counts only added sheets, so with
                ' tables of 3, 0 and 5 rows the data lands in sheets 1 and 2.
                If m_ds.Tables(i).Rows.Count = 0 Then
                    '対象外（明細なし）
                Else
                    sheetIdx = sheetIdx + 1
                    spd = Nothing

                    'spdのﾃﾝﾌﾟﾚｰﾄをロード
                    spd = CType(FarPoint.Win.Serializer.LoadObjectXml(GetType(FarPoint.Win.Spread.SheetView),
                                                                FarPoint.Win.Serializer.GetObjectXml(spdMain.Sheets(0), "CopySheet"), "CopySheet"), FarPoint.Win.Spread.SheetView)
                    ' The clone is an XML serialize-and-load round trip of sheet 0. It copies
                    ' styles, headers, hidden columns and the R1C1 setting along with the sheet.
                    If spd Is Nothing Then
                        ErrMsg = "シートのコピーに失敗しました"
                        GoTo PROC_EXIT
                    End If

                    '新しく追加するシート毎にシート名を設定
                    If MDL_LZ11_Main.m_Joken.Tyohyo <> TyohyoSyu.Hin Then
                        ' The sheet is named after GROUP_NM of the table's first row, and
                        ' CheckSameSheetNm checks it against the names already in spdMain. The Hin
                        ' type uses a full-width space as its base name instead.
                        spd.SheetName = SpdComm.CheckSameSheetNm(spdMain, m_ds.Tables(i).Rows(0).Item("GROUP_NM"), False, 0)
                    Else
                        spd.SheetName = SpdComm.CheckSameSheetNm(spdMain, "　", False, 0)
                    End If

                    spd.Visible = True
                    spdMain.Sheets.Add(spd)

                    ' Index sheetIdx matches the sheet just added, because the template always
                    ' occupies index 0.
                    With spdMain.Sheets(sheetIdx)
                        curDt = m_ds.Tables(i)
                        row = 0
                        For j As Integer = 0 To curDt.Rows.Count - 1    '商品毎の処理
                            ' Rows are appended one at a time, so row is always the last index of
                            ' the sheet.
                            .AddRows(.RowCount, 1)
                            row = .RowCount - 1

                            '   文字
                            .Cells(row, enmCol.HinCd_Hihyoji, row, enmCol.HinNm).StyleName = C_STYLENAME_TEXT  '商品コード･商品名
                            ' The range styled just above spans HinCd_Hihyoji through HinNm, so
                            ' the hidden group columns also get the text style.
                            .Cells(row, enmCol.TanaHou).StyleName = C_STYLENAME_TEXT
                            .Cells(row, enmCol.LastSirYmd).StyleName = C_STYLENAME_TEXT
                            .Cells(row, enmCol.LastUriYmd).StyleName = C_STYLENAME_TEXT
                            '   数量
                            .Cells(row, enmCol.Sur_Zan_Start, row, enmCol.Sur_Zan_End).StyleName = C_STYLENAME_SUR
                            .Cells(row, enmCol.Sur_Tanka).StyleName = C_STYLENAME_TANKA
                            .Cells(row, enmCol.Sur_ZanKin).StyleName = C_STYLENAME_INTEGER

                            ' HIN_CD_HIHYOJI goes to a hidden column and is the key the
                            ' double-click handler reads. The visible HinCd column may hold a kana
                            ' value or a warehouse code, depending on the report type and sort
                            ' order.
                            .Cells(row, enmCol.HinCd_Hihyoji).Text = curDt.Rows(j).Item("HIN_CD_HIHYOJI").ToString()
                            .Cells(row, enmCol.GrpCd).Text = curDt.Rows(j).Item("GROUP_CD").ToString
                            .Cells(row, enmCol.GrpNm).Text = curDt.Rows(j).Item("GROUP_NM").ToString
                            .Cells(row, enmCol.HinCd).Text = curDt.Rows(j).Item("HIN_CD").ToString
                            .Cells(row, enmCol.HinNm).Text = curDt.Rows(j).Item("HIN_NM").ToString
                            .Cells(row, enmCol.TanaHou).Text = curDt.Rows(j).Item("TANA_HOU_NM").ToString
                            ' Numeric fields are assigned through Value rather than Text, so the
                            ' named currency styles format them with the configured decimals.
                            .Cells(row, enmCol.Sur_Tanka).Value = curDt.Rows(j).Item("TANKA")
                            .Cells(row, enmCol.Sur_Zan_Start).Value = curDt.Rows(j).Item("ZEN_ZAN_SUR")
                            .Cells(row, enmCol.Sur_Sir).Value = curDt.Rows(j).Item("SIR_SUR")
                            .Cells(row, enmCol.Sur_Uri).Value = curDt.Rows(j).Item("URI_SUR")
                            .Cells(row, enmCol.Sur_Nyuuko).Value = curDt.Rows(j).Item("NYU_SUR")
                            .Cells(row, enmCol.Sur_Syukko).Value = curDt.Rows(j).Item("SYU_SUR")
                            .Cells(row, enmCol.Sur_Zan_End).Value = curDt.Rows(j).Item("KON_ZAN_SUR")
                            .Cells(row, enmCol.Sur_ZanKin).Value = curDt.Rows(j).Item("KON_ZAN_KIN")
                            .Cells(row, enmCol.LastSirYmd).Text = curDt.Rows(j).Item("LAST_SIR_YMD").ToString
                            .Cells(row, enmCol.LastUriYmd).Text = curDt.Rows(j).Item("LAST_URI_YMD").ToString
                        Next

                        ' For every type except Hin, the last table ends with two total rows; all
                        ' other tables end with one. Those trailing rows are frozen and coloured.
                        ' For example, a last sheet of 12 rows freezes rows 10 and 11.
                        ' EditData_Tanka_SoukoBetu relies on the same layout.
                        If MDL_LZ11_Main.m_Joken.Tyohyo <> TyohyoSyu.Hin And i = m_ds.Tables.Count - 1 Then
                            .FrozenTrailingRowCount = 2
                            .Cells(.RowCount - 2, 0, .RowCount - 1, .ColumnCount - 1).BackColor = FK01.gcolorGokeiBack
                            .Cells(.RowCount - 2, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = FK01.gcolorGokeiFore
                        Else
                            .FrozenTrailingRowCount = 1
                            .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).BackColor = FK01.gcolorGokeiBack
                            .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = FK01.gcolorGokeiFore
                        End If
                    End With
                End If

                ' Index 2 is the third step label given to the progress form by btnSearch_Click.
                ' DoEvents below lets the Cancel click be processed, and cancel is checked once
                ' per table.
                MDL_LZ11_Main.m_frmSyori.CountUp(2)
                Windows.Forms.Application.DoEvents()
                'キャンセル確認
                If MDL_LZ11_Main.m_frmSyori.CancelClicked = True Then
                    ErrMsg = "処理を中止しました。"
                    GoTo PROC_EXIT
                End If
            Next

            ' Reached only when every table is done without cancel; cancel jumps past this line
            ' and leaves -255.
            ShowData = 0

PROC_EXIT:
        Catch ex As Exception
            Dim stack As New System.Diagnostics.StackTrace()
            ErrMsg = ex.Message & vbCrLf & vbCrLf & stack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & stack.GetFrame(0).GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Launches the LZ12 program for the double-clicked row. It first checks the permission, then
    ''' picks the warehouse and product key by report type. It refuses if that screen is already
    ''' shown or is held exclusively by another terminal. After starting the program it polls for up
    ''' to about 5 seconds until the program registers a window handle.
    ''' </summary>
    Private Sub spdMain_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick

        Dim ErrMsg As String = ""
        Try
            '起動権限を持たない場合処理終了
            If FK01.FK01_Kengen_CanUse(m_nKyokaKbn_Zaidai) = False Then
                Exit Sub
            End If

            Dim strJoken As String
            Dim strHinCd As String
            Dim strSoukoCd As String
            Dim nRet As Integer
            Dim nExWinHandle As System.IntPtr


            '帳票種別が”倉庫別商品順”の場合、主キーの組み合わせは(倉庫、商品)
            If MDL_LZ11_Main.m_Joken.Tyohyo = TyohyoSyu.SoukoHin Then
                ' For SoukoHin the row's group code is the warehouse, and the hidden code column
                ' is the product.
                strSoukoCd = Trim(spdMain.ActiveSheet.Cells(e.Row, enmCol.GrpCd).Text)
                strHinCd = Trim(spdMain.ActiveSheet.Cells(e.Row, enmCol.HinCd_Hihyoji).Text)
                If strHinCd = "" Then Exit Sub

                '帳票種別が”商品別倉庫順”の場合
            ElseIf MDL_LZ11_Main.m_Joken.Tyohyo = TyohyoSyu.HinSouko Then
                strHinCd = Trim(spdMain.ActiveSheet.Cells(e.Row, enmCol.HinCd_Hihyoji).Text)
                If strHinCd = "" Then Exit Sub

                ' For HinSouko the visible code column holds the warehouse code, which is why
                ' ShowData captions it as a warehouse column.
                strSoukoCd = Trim(spdMain.ActiveSheet.Cells(e.Row, enmCol.HinCd).Text)
                'それ以外は、主キーは(商品)
            Else
                ' The literal is two double-quote characters. Standard Windows command-line
                ' parsing reads them as one empty argument, so the product and later arguments
                ' keep their positions.
                strSoukoCd = """"""
                strHinCd = Trim(spdMain.ActiveSheet.Cells(e.Row, enmCol.HinCd_Hihyoji).Text)
                If strHinCd = "" Then Exit Sub
            End If

            ' The form is disabled for the whole launch and wait. The Finally block re-enables it
            ' on every exit path.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '倉庫事業CDが空文字の場合、"Blank"という文字列を使う
            Dim sokJigyouCd As String = ""
            ' An empty business code is replaced by "Blank". An empty value would vanish from the
            ' space-separated argument list and shift every argument after it.
            If MDL_LZ11_Main.m_Joken.SokJigyouCd = "" Then
                sokJigyouCd = "Blank"
            Else
                sokJigyouCd = MDL_LZ11_Main.m_Joken.SokJigyouCd
            End If

            ' Single spaces join the values in a fixed order: company, input user, terminal,
            ' terminal name, literal 0, warehouse, product, period from, period to, sort order,
            ' warehouse business code, and this program's ID LZ11. Changing the order changes how
            ' each value lines up for the launched program.
            strJoken = "" _
                    & FK01.gstrKaiCd _
                    & " " & FK01.gstrInpMan _
                    & " " & FK01.gstrTanmatu _
                    & " " & FK01.gstrTanmatuName _
                    & " " & "0" _
                    & " " & strSoukoCd _
                    & " " & strHinCd _
                    & " " & MDL_LZ11_Main.m_Joken.KikanFr _
                    & " " & MDL_LZ11_Main.m_Joken.KikanTo _
                    & " " & MDL_LZ11_Main.m_Joken.HinJun _
                    & " " & sokJigyouCd _
                    & " " & "LZ11"

            '呼出し画面の表示状態を取得
            nRet = FK01.FK01_FncCheckHyojiPG(C_URIDAI_PGID, nExWinHandle, ErrMsg)

            ' A negative result stops without launching, and any text the check returned is shown
            ' by the Finally block. A result of 15 is treated as that screen already being open.
            If nRet < 0 Then
                Exit Sub
            ElseIf nRet = 15 Then
                MessageBox.Show("商品台帳は表示中です。先に閉じてください", C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            '排他
            '排他オブジェクトは日付け"yyyyMMddHHmmss"+PCNAME
            Dim strHaita As String = ""     '日付け+自身のＰＣ名
            Dim strHaitaOld As String = ""  '復元用ＰＧ起動ワークの更新前内容
            ' A positive result means another terminal holds the entry, and the message names the
            ' program recorded in strHaitaOld. A negative result exits with whatever text the call
            ' returned.
            nRet = FK01.FK01_FncEntry_PGID(C_URIDAI_PGID, strHaita, strHaitaOld, ErrMsg, False)
            If nRet <> 0 Then
                If nRet > 0 Then
                    ErrMsg = "他の端末で 『" & strHaitaOld & "』 が起動されているため、" & vbCrLf & _
                             "この端末で 『商品台帳』 を起動することはできません。"
                Else
                    '排他失敗
                End If
                Exit Sub
            End If

            '商品台帳起動
            If Process.Start(m_exePath_Zaidai, strJoken) Is Nothing Then
                ErrMsg = "プログラムの起動に失敗しました。" & vbCrLf & ErrMsg
                Exit Sub
            End If

            ' Polls every 100 ms until the started program has a row in the active program table.
            ' A result of 0 ends the wait, and 15 means not yet registered. After 51 misses, about
            ' 5.1 seconds, it stops waiting. Any other result leaves the handler. The form stays
            ' disabled while this runs.
            Dim nCnt As Integer = 0
            Do
                System.Threading.Thread.Sleep(100)
                nRet = ReadPgHandle(C_URIDAI_PGID, ErrMsg)
                Select Case nRet
                    Case Is = 0
                        Exit Do

                    Case Is = 15
                        nCnt = nCnt + 1
                        If nCnt > 50 Then
                            '５秒経過したら以降のチェックは行わない
                            Exit Do
                        End If

                    Case Else
                        Exit Sub
                End Select

            Loop

        Catch ex As Exception
            Dim stack As New System.Diagnostics.StackTrace()
            ErrMsg = ex.Message & vbCrLf & vbCrLf & stack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & stack.GetFrame(0).GetMethod.Name
        Finally

            ' Re-enabling here also covers the permission and empty-key exits that happen before
            ' the form was disabled; resetting an enabled form has no effect.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Returns 0 when C14_ACTIVE_PG has a non-zero HWND for this program, terminal and company. It
    ''' returns 15 when ExecuteAdapter reports Inv (no matching row) and -255 on any error. Errors
    ''' are shown here and are also passed back in PO_ErrMsg.
    ''' </summary>
    Private Function ReadPgHandle(PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        Dim ErrCode As Com01Def.Com01Err

        Dim strSql As String

        Dim ds As DataSet = Nothing
        ReadPgHandle = -255

        Try
            PO_ErrMsg = ""
            ' The ID is trimmed before the empty check, so an all-space ID is rejected like an
            ' empty one.
            PI_PgId = Trim(PI_PgId)
            PO_ErrMsg = ""
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Function
            End If

            strSql = ""
            strSql = strSql & "SELECT HWND FROM C14_ACTIVE_PG "
            strSql = strSql & " WHERE"

            strSql = strSql & "   HWND <> 0 AND "
            ' Single quotes are doubled in every value placed in the SQL text so they stay inside
            ' their string literals.
            strSql = strSql & "   PG_ID = '" & PI_PgId.Replace("'", "''") & "' AND "
            strSql = strSql & "   TANID = '" & FK01.gstrTanmatu.Replace("'", "''") & "' AND "
            strSql = strSql & "   KAISYA_CD = '" & FK01.gstrKaiCd.Replace("'", "''") & "' "

            ds = New DataSet()
            ErrCode = FK01.gcnnMain.ExecuteAdapter(strSql, ds, "")
            ' Any code below Ok is a read failure. Inv is the "no row" case that the polling loop
            ' in the double-click handler keeps waiting on.
            If ErrCode < Com01Err.Ok Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Function
            ElseIf ErrCode = Com01Err.Inv Then
                ReadPgHandle = 15
                '該当無し
                Exit Function
            End If

            ReadPgHandle = 0
        Catch ex As Exception
            Dim stack As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & stack.GetFrame(0).GetMethod.Name
        Finally
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>GetZanItiranData
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetZanItiranData() As Integer
        ' Returns 0 after filling and editing m_ds, or -255. The order matters: the work table is
        ' built before the per-type read, and digit aggregation runs before the unit price step so
        ' prices come from the aggregated totals. Dates are formatted last, so the earlier steps
        ' see the raw values.
        Dim ErrMsg As String = ""
        Dim nRet As Integer
        GetZanItiranData = -255

        Try
            ' The combo indexes are stored directly as the report type and sort order, so the item
            ' order in cboTyohyo and cboHinNarabi must match the TyohyoSyu and HinNarabi values.
            MDL_LZ11_Main.m_Joken.Tyohyo = cboTyohyo.SelectedIndex
            MDL_LZ11_Main.m_Joken.HinJun = cboHinNarabi.SelectedIndex
            MDL_LZ11_Main.m_Joken.KikanFr = Trim(txtKikanFr.Text)
            MDL_LZ11_Main.m_Joken.KikanTo = Trim(txtKikanTo.Text)
            MDL_LZ11_Main.m_Joken.HinCdFr = Trim(txtHinCdFr.Text)
            MDL_LZ11_Main.m_Joken.HinCdTo = Trim(txtHinCdTo.Text)
            MDL_LZ11_Main.m_Joken.BnrCdFr = Trim(txtBnrCdFr.Text)
            MDL_LZ11_Main.m_Joken.BnrCdTo = Trim(txtBnrCdTo.Text)
            MDL_LZ11_Main.m_Joken.SoukoCd = Trim(txtSoukoCd.Text)


            'ワーク作成(全項目)
            nRet = FncMakeWkTbl_1(ErrMsg)
            ' Any non-zero result from the work table step stops the search. Text it put in ErrMsg
            ' is shown by the Finally block.
            If nRet <> 0 Then
                Exit Function
            End If
            ' Resets the progress bar to a single step for the data read that follows.
            MDL_LZ11_Main.m_frmSyori.SetBarValue(1, 0, 0)

            '一覧データ取得
            If Not m_ds Is Nothing Then
                ' The previous result set is disposed before a new one is created, so earlier
                ' tables do not stay alive between searches.
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet

            ' If the report type matches none of these cases, nRet keeps the 0 from the work table
            ' step and m_ds stays empty. btnSearch_Click then reports zero results.
            Select Case MDL_LZ11_Main.m_Joken.Tyohyo
            Case TyohyoSyu.Hin
                nRet = GetData_Hin(m_ds, ErrMsg)

            Case TyohyoSyu.SoukoHin
                nRet = GetData_SoukoHin(m_ds, ErrMsg)

            Case TyohyoSyu.HinSouko
                nRet = GetData_HinSouko(m_ds, ErrMsg)

            Case TyohyoSyu.Bnr1Hin
                nRet = GetData_Bnr1Hin(m_ds, ErrMsg)

            End Select

            ' Only negative results fail here, so a positive status from a data reader still
            ' continues to the edit steps.
            If nRet < 0 Then
                Exit Function
            End If
            MDL_LZ11_Main.m_frmSyori.CountUp(1)
            Windows.Forms.Application.DoEvents()
            'キャンセル確認
            If MDL_LZ11_Main.m_frmSyori.CancelClicked = True Then
                ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            'データ編集
            '桁集計
            If MDL_LZ11_Main.m_Joken.Keta <> "" Then
                ' Digit aggregation runs only when a digit count is set. HinSouko has its own
                ' routine because its tables first need merging and re-sorting.
                If MDL_LZ11_Main.m_Joken.Tyohyo = TyohyoSyu.HinSouko Then
                    EditData_KetaSyukei_HinSouko()
                Else
                    EditData_KetaSyukei()
                End If
            End If

            '単価計算
            If MDL_LZ11_Main.m_Joken.Tyohyo = TyohyoSyu.Hin Or MDL_LZ11_Main.m_Joken.Tyohyo = TyohyoSyu.Bnr1Hin Then
                ' Hin and Bnr1Hin recompute the price per row. The warehouse-based types recompute
                ' it only on their total rows.
                EditData_Tanka()
            Else
                EditData_Tanka_SoukoBetu()
            End If

            '日付ﾌｫｰﾏｯﾄ変換
            EditData_DayFormat()

            '正常終了
            GetZanItiranData = 0
            ' Exit Function here still runs the Finally block, which shows nothing because ErrMsg
            ' is empty.
            Exit Function
        Catch ex As Exception
            Dim stack As New System.Diagnostics.StackTrace()
            ErrMsg = ex.Message & vbCrLf & vbCrLf & stack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & stack.GetFrame(0).GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>EditData_KetaSyukei
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub EditData_KetaSyukei()
        ' For each table, consecutive rows whose HIN_CD share the first Keta characters are folded
        ' into the first row of the run, and the rest are removed. The loop stops at the first
        ' blank HIN_CD. Example with Keta 2 and codes 1001, 1002, 2001, 2002, blank: the result is
        ' 10, 20, blank, each holding summed quantities and amounts. TANKA is then recomputed. The
        ' initial OldHinCd value is replaced before it is used.
        Dim OldHinCd As String = "12345678901234567890"
        Dim nMotoRowNum As Integer = 0      '元行
        Dim i As Integer

        '-----------------------------------------------------------------------------------------
        '･残高数量、残高金額を加算する。
        '-----------------------------------------------------------------------------------------
        For j As Integer = 0 To m_ds.Tables.Count - 1

            With m_ds.Tables(j)
                nMotoRowNum = 0
                ' Keta is passed to Strings.Left, which converts it to an Integer, so it must hold
                ' a number.
                OldHinCd = Strings.Left(.Rows(0).Item("HIN_CD"), MDL_LZ11_Main.m_Joken.Keta)
                i = 1

                ' i advances only on a break. After RemoveAt, the next row slides into index i and
                ' is compared on the next pass.
                Do Until i >= .Rows.Count
                    If Trim(.Rows(i).Item("HIN_CD")) = "" Then
                        Exit Do
                    End If

                    '行ブレーク判定
                    If OldHinCd <> Strings.Left(.Rows(i).Item("HIN_CD"), MDL_LZ11_Main.m_Joken.Keta) Then
                        '最終行でなければ新しい商品コードでカウントを始める
                        If i < .Rows.Count - 2 Then
                            ' A differing row becomes the new base only when at least two rows
                            ' follow it. Near the end of the table the base stays on the previous
                            ' run, but the row itself is still skipped.
                            nMotoRowNum = i
                            OldHinCd = Strings.Left(.Rows(nMotoRowNum).Item("HIN_CD"), MDL_LZ11_Main.m_Joken.Keta)
                        End If

                        i = i + 1
                    Else

                        '元行に加算
                        .Rows(nMotoRowNum).Item("ZEN_ZAN_SUR") = CDec(.Rows(nMotoRowNum).Item("ZEN_ZAN_SUR")) + CDec(.Rows(i).Item("ZEN_ZAN_SUR"))
                        .Rows(nMotoRowNum).Item("SIR_SUR") = CDec(.Rows(nMotoRowNum).Item("SIR_SUR")) + CDec(.Rows(i).Item("SIR_SUR"))
                        .Rows(nMotoRowNum).Item("URI_SUR") = CDec(.Rows(nMotoRowNum).Item("URI_SUR")) + CDec(.Rows(i).Item("URI_SUR"))
                        .Rows(nMotoRowNum).Item("NYU_SUR") = CDec(.Rows(nMotoRowNum).Item("NYU_SUR")) + CDec(.Rows(i).Item("NYU_SUR"))
                        .Rows(nMotoRowNum).Item("SYU_SUR") = CDec(.Rows(nMotoRowNum).Item("SYU_SUR")) + CDec(.Rows(i).Item("SYU_SUR"))
                        .Rows(nMotoRowNum).Item("KON_ZAN_SUR") = CDec(.Rows(nMotoRowNum).Item("KON_ZAN_SUR")) + CDec(.Rows(i).Item("KON_ZAN_SUR"))
                        .Rows(nMotoRowNum).Item("KON_ZAN_KIN") = CDec(.Rows(nMotoRowNum).Item("KON_ZAN_KIN")) + CDec(.Rows(i).Item("KON_ZAN_KIN"))
                        ' Removing the folded row is what makes the run collapse. Its quantities
                        ' and amount have already been added to the base row.
                        .Rows.RemoveAt(i)
                    End If
                Loop

                '集計した項目は決められた桁までになる為置き換え
                For i = 0 To .Rows.Count - 1
                    ' Every remaining row, totals included, is cut to the digit count.
                    ' Strings.Left returns a shorter or blank code unchanged.
                    .Rows(i).Item("HIN_CD") = Strings.Left(.Rows(i).Item("HIN_CD"), MDL_LZ11_Main.m_Joken.Keta)
                    ' Rows with zero balance quantity keep their current TANKA. Otherwise the
                    ' price is amount divided by quantity, rounded down to the display decimals;
                    ' with two decimals, 1000 / 3 gives 333.33.
                    If CDec(.Rows(i).Item("KON_ZAN_SUR")) <> 0 Then
                        .Rows(i).Item("TANKA") = Com07.COM07_RoundDecimal(CDec(.Rows(i).Item("KON_ZAN_KIN")) / CDec(.Rows(i).Item("KON_ZAN_SUR")), FK01.gKetaTANKA_SYOSU_DISP, Com07.Com07_RoundKbn.Down, False)
                    End If
                Next
            End With
        Next
    End Sub

    ''' <summary>
    ''' Runs in two passes. First, consecutive tables whose first-row GROUP_CD share the first Keta
    ''' characters are merged. Each merged group is re-sorted by SORT_KEY2 then HIN_CD into a new
    ''' DataSet that replaces m_ds. Second, consecutive rows with equal HIN_CD are folded into the
    ''' first of their run, stopping at SORT_KEY2 = 10, and TANKA is recomputed.
    ''' </summary>
    Private Sub EditData_KetaSyukei_HinSouko()
        Dim OldHinCd As String = "12345678901234567890"
        Dim nMotoRowNum As Integer = 0      '元行
        Dim i As Integer
        Dim nTbl As Integer

        '-----------------------------------------------------------------------------------------
        '･　並び順(倉庫別商品順)によってすでにソートされているので桁でコード列のみソートする
        '-----------------------------------------------------------------------------------------
        If MDL_LZ11_Main.m_Joken.Tyohyo = TyohyoSyu.HinSouko Then
            '桁数展開
            Dim dsSort = New DataSet

            nMotoRowNum = 0
            OldHinCd = Strings.Left(m_ds.Tables(nMotoRowNum).Rows(0)("GROUP_CD"), MDL_LZ11_Main.m_Joken.Keta)
            For nTbl = 1 To m_ds.Tables.Count - 1
                ' Merge copies the later table's rows into the current base table. The base stays
                ' at nMotoRowNum until a table with a different prefix appears.
                If OldHinCd = Strings.Left(m_ds.Tables(nTbl).Rows(0)("GROUP_CD"), MDL_LZ11_Main.m_Joken.Keta) Then
                    '次のテーブルを結合
                    m_ds.Tables(nMotoRowNum).Merge(m_ds.Tables(nTbl))
                Else
                    '明細行の並び順を調整
                    Dim dv = New DataView(m_ds.Tables(nMotoRowNum))
                    ' Sorting by SORT_KEY2 before HIN_CD keeps detail rows ahead of total rows and
                    ' puts equal codes next to each other, which the folding pass needs.
                    dv.Sort = "SORT_KEY2, HIN_CD"

                    '   ソートされた行を追加
                    Dim dtSort As DataTable = m_ds.Tables(0).Clone()
                    ' Clone copies only the schema of table 0. Naming each table after the running
                    ' count gives the new DataSet unique names 0, 1, 2 and so on.
                    dtSort.TableName = dsSort.Tables.Count
                    For Each drv As DataRowView In dv
                        dtSort.ImportRow(drv.Row)
                    Next
                    '   テーブル追加
                    dsSort.Tables.Add(dtSort)

                    If i < m_ds.Tables.Count - 1 Then
                        ' The differing table becomes the base of the next merged group.
                        nMotoRowNum = nTbl
                        OldHinCd = Strings.Left(m_ds.Tables(nMotoRowNum).Rows(0)("GROUP_CD"), MDL_LZ11_Main.m_Joken.Keta)
                    End If
                End If
            Next

            '明細行の並び順を調整(最後のセット)
            Dim dv2 = New DataView(m_ds.Tables(nMotoRowNum))
            dv2.Sort = "SORT_KEY2, HIN_CD"

            Dim dtSort2 As DataTable = m_ds.Tables(0).Clone()
            dtSort2.TableName = dsSort.Tables.Count
            For Each drv As DataRowView In dv2
                dtSort2.ImportRow(drv.Row)
            Next

            dsSort.Tables.Add(dtSort2)
            ' --------------------------------------------------------------------------------------------------------
            '置き換え
            m_ds.Dispose()
            m_ds = Nothing
            m_ds = dsSort

        End If

        '-----------------------------------------------------------------------------------------
        '･残高数量、残高金額を加算する。
        '-----------------------------------------------------------------------------------------
        OldHinCd = "12345678901234567890"
        ' HIN_CD is compared whole and is not cut to the digit count in this pass, unlike
        ' EditData_KetaSyukei.
        For j As Integer = 0 To m_ds.Tables.Count - 1

            With m_ds.Tables(j)
                nMotoRowNum = 0
                OldHinCd = .Rows(0).Item("HIN_CD")

                i = 1
                Do Until i >= .Rows.Count
                    ' The first row whose SORT_KEY2 is 10 ends the folding, so it and every row
                    ' after it stay unchanged.
                    If CInt(.Rows(i).Item("SORT_KEY2")) = 10 Then
                        Exit Do
                    End If
                    If OldHinCd = CStr(.Rows(i).Item("HIN_CD")) Then
                        '元行に加算
                        .Rows(nMotoRowNum).Item("ZEN_ZAN_SUR") = CDec(.Rows(nMotoRowNum).Item("ZEN_ZAN_SUR")) + CDec(.Rows(i).Item("ZEN_ZAN_SUR"))
                        .Rows(nMotoRowNum).Item("SIR_SUR") = CDec(.Rows(nMotoRowNum).Item("SIR_SUR")) + CDec(.Rows(i).Item("SIR_SUR"))
                        .Rows(nMotoRowNum).Item("URI_SUR") = CDec(.Rows(nMotoRowNum).Item("URI_SUR")) + CDec(.Rows(i).Item("URI_SUR"))
                        .Rows(nMotoRowNum).Item("NYU_SUR") = CDec(.Rows(nMotoRowNum).Item("NYU_SUR")) + CDec(.Rows(i).Item("NYU_SUR"))
                        .Rows(nMotoRowNum).Item("SYU_SUR") = CDec(.Rows(nMotoRowNum).Item("SYU_SUR")) + CDec(.Rows(i).Item("SYU_SUR"))
                        .Rows(nMotoRowNum).Item("KON_ZAN_SUR") = CDec(.Rows(nMotoRowNum).Item("KON_ZAN_SUR")) + CDec(.Rows(i).Item("KON_ZAN_SUR"))
                        .Rows(nMotoRowNum).Item("KON_ZAN_KIN") = CDec(.Rows(nMotoRowNum).Item("KON_ZAN_KIN")) + CDec(.Rows(i).Item("KON_ZAN_KIN"))
                        ' As in EditData_KetaSyukei, i is not advanced after RemoveAt, because the
                        ' next row has moved into index i.
                        .Rows.RemoveAt(i)

                    Else
                        '最終行でなければブレーク
                        If i < .Rows.Count - 2 Then
                            ' Rows with at least two rows after them start a new run. Rows closer
                            ' to the end are only stepped over.
                            nMotoRowNum = i
                            OldHinCd = .Rows(nMotoRowNum).Item("HIN_CD")
                        End If
                        i = i + 1
                    End If

                Loop

                '単価を再計算する。
                For i = 0 To .Rows.Count - 1
                    ' A zero balance quantity keeps the current TANKA and avoids dividing by zero.
                    If CDec(.Rows(i).Item("KON_ZAN_SUR")) <> 0 Then
                        .Rows(i).Item("TANKA") = Com07.COM07_RoundDecimal(CDec(.Rows(i).Item("KON_ZAN_KIN")) / CDec(.Rows(i).Item("KON_ZAN_SUR")), FK01.gKetaTANKA_SYOSU_DISP, Com07.Com07_RoundKbn.Down, False)
                    End If
                Next
            End With
        Next
    End Sub

    ''' <summary>
    ''' Recomputes TANKA only on total rows: the last two rows of the last table and the last row of
    ''' every other table. This matches the frozen totals in ShowData. For a last table of 8 rows,
    ''' rows 6 and 7 are updated. DBNull and zero quantities are skipped.
    ''' </summary>
    Private Sub EditData_Tanka_SoukoBetu()
        Dim i As Integer
        For j As Integer = 0 To m_ds.Tables.Count - 1
            With m_ds.Tables(j)
                '合計は最後の２行にセットされている
                If j = m_ds.Tables.Count - 1 Then
                    i = .Rows.Count - 2
                    If IsDBNull(.Rows(i).Item("KON_ZAN_SUR")) = False AndAlso CDec(.Rows(i).Item("KON_ZAN_SUR")) <> 0 Then
                        .Rows(i).Item("TANKA") = Com07.COM07_RoundDecimal(CDec(.Rows(i).Item("KON_ZAN_KIN")) / CDec(.Rows(i).Item("KON_ZAN_SUR")), FK01.gKetaTANKA_SYOSU_DISP, Com07.Com07_RoundKbn.Down, False)
                    End If
                    i = .Rows.Count - 1
                    If IsDBNull(.Rows(i).Item("KON_ZAN_SUR")) = False AndAlso CDec(.Rows(i).Item("KON_ZAN_SUR")) <> 0 Then
                        .Rows(i).Item("TANKA") = Com07.COM07_RoundDecimal(CDec(.Rows(i).Item("KON_ZAN_KIN")) / CDec(.Rows(i).Item("KON_ZAN_SUR")), FK01.gKetaTANKA_SYOSU_DISP, Com07.Com07_RoundKbn.Down, False)
                    End If
                Else    '合計は最後の行にセットされている
                    i = .Rows.Count - 1
                    If IsDBNull(.Rows(i).Item("KON_ZAN_SUR")) = False AndAlso CDec(.Rows(i).Item("KON_ZAN_SUR")) <> 0 Then
                        .Rows(i).Item("TANKA") = Com07.COM07_RoundDecimal(CDec(.Rows(i).Item("KON_ZAN_KIN")) / CDec(.Rows(i).Item("KON_ZAN_SUR")), FK01.gKetaTANKA_SYOSU_DISP, Com07.Com07_RoundKbn.Down, False)
                    End If
                End If
            End With
        Next
    End Sub

    ''' <summary>EditData_Tanka
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub EditData_Tanka()
        ' For rows priced by the warehouse moving-average method, TANKA is recalculated as balance
        ' amount over balance quantity, using the rounding named by KNG_HSU_FL. Other rows are
        ' recalculated, always rounding down, only when SORT_KEY2 is "1" or SORT_KEY1 is "10".
        ' Rows with a null or zero quantity keep their TANKA.
        For j As Integer = 0 To m_ds.Tables.Count - 1
            With m_ds.Tables(j)
                For i = 0 To .Rows.Count - 1
                    '-----------------------------------------------------------------------------------------
                    '･倉庫別移動平均の場合、単価を再計算する。
                    '-----------------------------------------------------------------------------------------
                    If IsDBNull(.Rows(i).Item("KON_ZAN_SUR")) = False AndAlso CDec(.Rows(i).Item("KON_ZAN_SUR")) <> 0 AndAlso CStr(.Rows(i).Item("TANA_HOU_NM")) = "倉庫移動平均" Then
                        ' The column text is compared with the enum member's name, so KNG_HSU_FL
                        ' must hold "Up" or "UpDown" to match. Any other value falls through to
                        ' rounding down.
                        If .Rows(i).Item("KNG_HSU_FL").ToString = FKDef.genmKngHsuFl.Up.ToString Then
                            .Rows(i).Item("TANKA") = Com07.COM07_RoundDecimal(CDec(.Rows(i).Item("KON_ZAN_KIN")) / CDec(.Rows(i).Item("KON_ZAN_SUR")), FK01.gKetaTANKA_SYOSU_DISP, Com07.Com07_RoundKbn.Up, False)
                        ElseIf .Rows(i).Item("KNG_HSU_FL").ToString = FKDef.genmKngHsuFl.UpDown.ToString Then
                            .Rows(i).Item("TANKA") = Com07.COM07_RoundDecimal(CDec(.Rows(i).Item("KON_ZAN_KIN")) / CDec(.Rows(i).Item("KON_ZAN_SUR")), FK01.gKetaTANKA_SYOSU_DISP, Com07.Com07_RoundKbn.UpDown, False)
                        Else
                            .Rows(i).Item("TANKA") = Com07.COM07_RoundDecimal(CDec(.Rows(i).Item("KON_ZAN_KIN")) / CDec(.Rows(i).Item("KON_ZAN_SUR")), FK01.gKetaTANKA_SYOSU_DISP, Com07.Com07_RoundKbn.Down, False)
                        End If
                    ElseIf (CStr(.Rows(i).Item("SORT_KEY2")) = "1" Or CStr(.Rows(i).Item("SORT_KEY1")) = "10") AndAlso Com06.isNull(.Rows(i).Item("KON_ZAN_SUR")) = False AndAlso CDec(.Rows(i).Item("KON_ZAN_SUR")) <> 0 Then
                        ' The first branch is tried first, so a moving-average row never reaches
                        ' this test.
                        .Rows(i).Item("TANKA") = Com07.COM07_RoundDecimal(CDec(.Rows(i).Item("KON_ZAN_KIN")) / CDec(.Rows(i).Item("KON_ZAN_SUR")), FK01.gKetaTANKA_SYOSU_DISP, Com07.Com07_RoundKbn.Down, False)
                    End If
                Next
            End With
        Next
    End Sub

    ''' <summary>EditData_DayFormat
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub EditData_DayFormat()
        ' Runs after every numeric step. It rewrites both last-date columns in place with
        ' Com06_DayFmt, and ShowData and PrintData copy the formatted values as they are.
        Dim i As Integer
        '日付ﾌｫｰﾏｯﾄ変換
        For j As Integer = 0 To m_ds.Tables.Count - 1
            With m_ds.Tables(j)
                For i = 0 To .Rows.Count - 1
                    .Rows(i).Item("LAST_SIR_YMD") = Com06.Com06_DayFmt(.Rows(i).Item("LAST_SIR_YMD"))
                    .Rows(i).Item("LAST_URI_YMD") = Com06.Com06_DayFmt(.Rows(i).Item("LAST_URI_YMD"))
                Next
            End With
        Next
    End Sub

    ''' <summary>PrintData
    ''' </summary>
    ''' <param name="PI_ForExcel"></param>
    ''' <remarks></remarks>
    Private Function PrintData(
                                ByVal PI_ForExcel As Boolean
                            ) As Integer

        ' Returns 0 after writing every non-empty table into the template report, or -255. The
        ' first non-empty table fills the page 1 header. Each later table forces a new page
        ' through KaiPage. Each row first calls KaiPage to break a full page, then is written at
        ' m_xlsOutRowCount and gets its borders. Cancel is checked once per table.
        Dim strBuf As String = ""
        Dim dt As DataTable
        Dim nRow As Integer

        PrintData = -255
        Try

            With XlsxReport1
                MDL_LZ11_Main.m_frmSyori.SetBarValue(m_ds.Tables.Count - 1, 0, 0)

                ' PrintCommon has already confirmed that this file exists before PrintData is
                ' called.
                .FileName = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm
                .Report.Start(AdvanceSoftware.VBReport.ReportMode.Xlsx, C_XLS_SHEET_NM)
                .Report.File()
                ' Page 1 of the template sheet is opened, and the header rows are repeated as they
                ' will be on every later page.
                .Page.Start(m_Design_ShtNm, "1") 'シート名,ページNo
                .Page.Repeat(1, m_Design_PageRow)  'ﾍｯﾀﾞｰ行数

                ' Both counters start at 0. A page count of 0 is what makes the first non-empty
                ' table write the page 1 header instead of breaking.
                m_xlsOutRowCount = 0
                m_outPageCount = 0

                For k As Integer = 0 To m_ds.Tables.Count - 1
                    dt = m_ds.Tables(k)

                    If dt.Rows.Count = 0 Then
                        '対象外(明細がない)
                    Else
                        If m_outPageCount = 0 Then
                            m_outPageCount = 1
                            .Cell("**会社コード", 0, 0).Value = FK01.gstrKaiCd
                            .Cell("**会社略名", 0, 0).Value = FK01.gstrKaiRyk
                            .Cell("**条件", 0, 0).Value = m_prtJoken.ToString
                            .Cell("**作成日", 0, 0).Value = DateAndTime.Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                            .Cell("**グループコード", 0, 0).Value = dt.Rows(0).Item("GROUP_CD")
                            .Cell("**グループ略名", 0, 0).Value = dt.Rows(0).Item("GROUP_NM")

                            If MDL_LZ11_Main.m_Joken.Tyohyo = TyohyoSyu.HinSouko Then
                                .Cell("**商品コードタイトル", 0, 0).Value = "倉庫コード"
                                .Cell("**商品名タイトル", 0, 0).Value = "倉庫略名"
                            Else
                                If MDL_LZ11_Main.m_Joken.HinJun = HinNarabi.Cd Then
                                    .Cell("**商品コードタイトル", 0, 0).Value = "商品コード"
                                Else
                                    .Cell("**商品コードタイトル", 0, 0).Value = "商品カナ"
                                End If
                                .Cell("**商品名タイトル", 0, 0).Value = "商品名"
                            End If

                            ' The sheet name cell is filled only for Excel output, so a converted
                            ' workbook can split sheets by group name.
                            If PI_ForExcel = True Then
                                '改シート単位でコピーする名前(グループ名をセット)
                                .Cell("**エクセル出力時改シート名", 0, 0).Value = dt.Rows(0).Item("GROUP_NM")
                            End If
                        Else
                            '改シート
                            Call KaiPage(dt.Rows(0).Item("GROUP_CD"), dt.Rows(0).Item("GROUP_NM"), True, PI_ForExcel)
                        End If

                        ' The per-row call never forces a break or sets the sheet name. It breaks
                        ' only when the next record would not fit on the page.
                        For i As Integer = 0 To dt.Rows.Count - 1
                            '改シート
                            Call KaiPage(dt.Rows(i).Item("GROUP_CD"), dt.Rows(i).Item("GROUP_NM"), False, False)

                            ' The template cells are addressed by name, and nRow selects the
                            ' record's row offset below the named cell.
                            nRow = m_xlsOutRowCount

                            ' Number formats are set per row, before the values, using the same
                            ' display decimals as the grid styles.
                            .Cell("**単価", 0, nRow).Attr.Format = FK01.gstrFmtTankaSyosuDisp
                            .Cell("**繰越数量", 0, nRow).Attr.Format = FK01.gstrFmtSurSyosuDisp
                            .Cell("**仕入数量", 0, nRow).Attr.Format = FK01.gstrFmtSurSyosuDisp
                            .Cell("**売上数量", 0, nRow).Attr.Format = FK01.gstrFmtSurSyosuDisp
                            .Cell("**入庫数量", 0, nRow).Attr.Format = FK01.gstrFmtSurSyosuDisp
                            .Cell("**出庫数量", 0, nRow).Attr.Format = FK01.gstrFmtSurSyosuDisp
                            .Cell("**残高数量", 0, nRow).Attr.Format = FK01.gstrFmtSurSyosuDisp
                            .Cell("**残高金額", 0, nRow).Attr.Format = "#,##0"

                            .Cell("**商品コード", 0, nRow).Value = dt.Rows(i).Item("HIN_CD")
                            .Cell("**商品名", 0, nRow).Value = dt.Rows(i).Item("HIN_NM")
                            .Cell("**棚卸評価法", 0, nRow).Value = dt.Rows(i).Item("TANA_HOU_NM")
                            .Cell("**単価", 0, nRow).Value = dt.Rows(i).Item("TANKA")
                            .Cell("**繰越数量", 0, nRow).Value = dt.Rows(i).Item("ZEN_ZAN_SUR")
                            .Cell("**仕入数量", 0, nRow).Value = dt.Rows(i).Item("SIR_SUR")
                            .Cell("**売上数量", 0, nRow).Value = dt.Rows(i).Item("URI_SUR")
                            .Cell("**入庫数量", 0, nRow).Value = dt.Rows(i).Item("NYU_SUR")
                            .Cell("**出庫数量", 0, nRow).Value = dt.Rows(i).Item("SYU_SUR")
                            .Cell("**残高数量", 0, nRow).Value = dt.Rows(i).Item("KON_ZAN_SUR")
                            .Cell("**残高金額", 0, nRow).Value = dt.Rows(i).Item("KON_ZAN_KIN")
                            .Cell("**最終仕入日", 0, nRow).Value = dt.Rows(i).Item("LAST_SIR_YMD")
                            .Cell("**最終売上日", 0, nRow).Value = dt.Rows(i).Item("LAST_URI_YMD")

                            '計項目を太字にする
                            If CInt(dt.Rows(i).Item("SORT_KEY2")) <> 0 Then
                                Dim TotalRowNum As Integer
                                ' The -1 adjustment matches PrintKeisen, so the bold range covers
                                ' the same rows that get the border. For example, start row 9 and
                                ' offset 3 give 11.
                                TotalRowNum = m_Design_StartRow + m_xlsOutRowCount - 1
                                .Pos(1, TotalRowNum, m_Design_Cols, TotalRowNum + (m_Design_Rows - 1)).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold
                            End If

                            ' PrintKeisen has already shown its own message, so this just stops
                            ' with -255.
                            If PrintKeisen() < 0 Then
                                Exit Function
                            End If

                            ' The offset moves by one record height, and KaiPage compares it with
                            ' the page limit before the next row.
                            m_xlsOutRowCount += m_Design_Rows 'デザイン上の表行数をセット
                        Next
                    End If
                    ' Index 0 refers to the single "データ出力中" step created by PrintCommon.
                    MDL_LZ11_Main.m_frmSyori.CountUp(0)
                    Windows.Forms.Application.DoEvents()
                    'キャンセル確認
                    If MDL_LZ11_Main.m_frmSyori.CancelClicked Then
                        strBuf = "処理を中止しました。"
                        Exit Function
                    End If
                Next

                ' Reached only when all tables are done. Cancel and errors leave the Try earlier,
                ' and the Finally block ends the report for them.
                .Page.End()
                .Report.End()
            End With
            PrintData = 0

        Catch ex As Exception
            Dim stack As New System.Diagnostics.StackTrace()
            strBuf = ex.Message & vbCrLf & vbCrLf & stack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & stack.GetFrame(0).GetMethod.Name
        Finally
            ' This runs on every exit path, so an unfinished report is always closed. When the
            ' normal path has already ended it, the exception from ending it again is swallowed.
            Try
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
                '二重Endは、エラーの原因
            End Try

            If strBuf <> "" Then
                MessageBox.Show(strBuf, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Starts a new page when forced or when the next record would reach or cross the page row
    ''' limit. It then rewrites the page header cells, resets the row offset, counts the page and
    ''' returns True. With start 9, one row per record and a limit of 47, offsets 0 to 37 fit, so a
    ''' page holds 38 records.
    ''' </summary>
    Private Function KaiPage(PI_GroupCd As String, PI_GroupRm As String, PI_MustKaiPage As Boolean, PI_ReplaceKaiSheetNm As Boolean) As Boolean
        Dim nRow As Integer

        KaiPage = False
        nRow = m_xlsOutRowCount + m_Design_StartRow

        With XlsxReport1

            If PI_MustKaiPage = True Or (nRow >= m_Design_PageRow) _
            Or (nRow + (m_Design_Rows - 1) > m_Design_PageRow) Then
                ' A new page repeats the header rows just as PrintData does for page 1. The header
                ' cells are then filled again because they are per-page values.
                .Page.Next(True)
                .Page.Repeat(1, m_Design_PageRow)  'ﾍｯﾀﾞｰ行数
                .Cell("**会社コード", 0, 0).Value = FK01.gstrKaiCd
                .Cell("**会社略名", 0, 0).Value = FK01.gstrKaiRyk
                .Cell("**条件", 0, 0).Value = m_prtJoken.ToString
                .Cell("**作成日", 0, 0).Value = DateAndTime.Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"
                .Cell("**グループコード", 0, 0).Value = PI_GroupCd
                .Cell("**グループ略名", 0, 0).Value = PI_GroupRm

                If MDL_LZ11_Main.m_Joken.Tyohyo = TyohyoSyu.HinSouko Then
                    .Cell("**商品コードタイトル", 0, 0).Value = "倉庫コード"
                    .Cell("**商品名タイトル", 0, 0).Value = "倉庫略名"
                Else
                    If MDL_LZ11_Main.m_Joken.HinJun = HinNarabi.Cd Then
                        .Cell("**商品コードタイトル", 0, 0).Value = "商品コード"
                    Else
                        .Cell("**商品コードタイトル", 0, 0).Value = "商品カナ"
                    End If
                    .Cell("**商品名タイトル", 0, 0).Value = "商品名"
                End If


                ' The sheet name cell is set only on forced group breaks in Excel mode. Row-driven
                ' breaks pass False, so they keep the group's name.
                If PI_ReplaceKaiSheetNm = True Then
                    '改シート単位でコピーする名前(グループ名をセット)
                    .Cell("**エクセル出力時改シート名", 0, 0).Value = PI_GroupRm
                End If

                ' Resetting the offset lets the record that triggered the break go to the first
                ' data row of the new page.
                m_xlsOutRowCount = 0
                m_outPageCount += 1
                KaiPage = True
            End If
        End With
    End Function

    ''' <summary>
    ''' Draws thin black borders around the record at the current offset. The box spans columns 1 to
    ''' m_Design_Cols and m_Design_Rows rows starting at m_Design_StartRow + offset - 1. For start
    ''' 9, offset 0 and 13 columns, that is row 8, columns 1 to 13. Returns 0, or -255 after showing
    ''' the error.
    ''' </summary>
    Private Function PrintKeisen() As Integer
        Dim strMsg As String = ""
        PrintKeisen = -255
        Try
            Dim nRow As Integer
            Dim nStartCol As Integer = 1
            Dim nEndCol As Integer
            Dim nEndRow As Integer
            Dim nBorderTp As AdvanceSoftware.VBReport.BorderStyle
            Dim nColor As AdvanceSoftware.VBReport.xlColor

            With XlsxReport1
                nRow = m_Design_StartRow + m_xlsOutRowCount - 1

                nEndCol = nStartCol + m_Design_Cols - 1
                nEndRow = nRow + (m_Design_Rows - 1)
                nBorderTp = AdvanceSoftware.VBReport.BorderStyle.Thin
                nColor = AdvanceSoftware.VBReport.xlColor.xBlack

                ' Setting a right border on every cell in the box also draws the vertical lines
                ' between columns. The lines after it add the top, bottom and left edges and set
                ' the outer right edge again.
                .Pos(nStartCol, nRow, nEndCol, nEndRow).Attr.LineRight(nBorderTp, nColor)
                .Pos(nStartCol, nRow, nEndCol, nRow).Attr.LineTop(nBorderTp, nColor)
                .Pos(nStartCol, nEndRow, nEndCol, nEndRow).Attr.LineBottom(nBorderTp, nColor)
                .Pos(nStartCol, nRow, nStartCol, nEndRow).Attr.LineLeft(nBorderTp, nColor)
                .Pos(nEndCol, nRow, nEndCol, nEndRow).Attr.LineRight(nBorderTp, nColor)
            End With
            PrintKeisen = 0
        Catch ex As Exception
            Dim stack As New System.Diagnostics.StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf & stack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & stack.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Report errors are passed to Com02_JudgeVBReportError, which receives both the report object
    ''' and the event data.
    ''' </summary>
    Private Sub XlsxReport1_Error(sender As Object, e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        Com02.Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub

#End Region
#Region " 抽出条件ボタンクリック"
    ''' <summary>
    ''' Opens the condition dialog modally and reruns the search only when it closes with OK. The
    ''' dialog is disposed in the Finally block on every path.
    ''' </summary>
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click
        Dim strErrMsg As String = ""
        Dim frm As FRM_LZ11_002 = Nothing

        Try
            frm = New FRM_LZ11_002
            If frm.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If
            btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            Dim stack As New System.Diagnostics.StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & stack.GetFrame(0).GetMethod.Name
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If Not frm Is Nothing Then
                frm.Dispose()
                frm = Nothing
            End If

        End Try
    End Sub

#End Region

#Region " 集計ボタンクリック"

    ''' <summary>btnSearch_Click
    ''' 検索ボタンクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        ' Validates the input, clears old result sheets, then runs GetZanItiranData and ShowData
        ' under a three-step progress form. It selects the first result sheet and enters Hyoji
        ' mode. Every early exit leaves the progress form open, and the Finally block closes it
        ' and re-enables the form.
        Dim ErrMsg As String = ""
        Dim nHwnd As IntPtr

        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            If FncErrCheck() < 0 Then
                Exit Sub
            End If

            FK01.FK01_WriteOpeLog("集計", _
                                  "期間: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text & ", " & _
                                  "商品コード: " & txtHinCdFr.Text & " ～ " & txtHinCdTo.Text)
            '　スプレットシートは初期状態に戻しておく
            spdMain.Visible = False
            ' Index 1 is removed Count - 1 times, so only template sheet 0 remains; with 4 sheets,
            ' three removals run.
            For i As Integer = 1 To spdMain.Sheets.Count - 1
                spdMain.Sheets.RemoveAt(1)
            Next

            ' The labels are in step order. CountUp(1) in GetZanItiranData and CountUp(2) in
            ' ShowData advance the second and third steps.
            MDL_LZ11_Main.m_frmSyori = New FRM_COM09_001(Me, True,
                                                         New String() {"ワーク１作成中", "データ取得中", "データ表示中"})

            MDL_LZ11_Main.m_frmSyori.SetBarValue(1, 0, 0)
            '残高データ取得
            If GetZanItiranData() < 0 Then : Exit Sub : End If

            ' A search can succeed with no tables, for example for an unhandled report type. That
            ' case is reported as zero results and not as an error.
            If m_ds.Tables.Count = 0 Then
                ErrMsg = "集計結果は０件でした。"
                Exit Sub
            End If

            If ShowData() < 0 Then : Exit Sub : End If

            ' More than one sheet means at least one result sheet exists. Otherwise the empty
            ' template sheet is made visible so the grid does not appear blank.
            If spdMain.Sheets.Count() > 1 Then
                spdMain.ActiveSheet = spdMain.Sheets(1)

                'アクティブセルを移動して表示位置を強制的に更新する
                spdMain.ActiveSheet.SetActiveCell(0, 1)
                spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                spdMain.ActiveSheet.SetActiveCell(0, 0)
                spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
            Else
                ' Only reached when every table was empty, so the user sees the empty template
                ' with the current headers.
                spdMain.Sheets(0).Visible = True
                spdMain.ActiveSheet = spdMain.Sheets(0)
            End If

            spdMain.Visible = True

            ''最前面へ
            nHwnd = Me.Handle
            ' Brings this form back to the front, because the progress form was shown over it.
            FK01.FK01_FncToTopGamen(nHwnd, ErrMsg)

            MDL_LZ11_Main.m_frmSyori.Close()
            MDL_LZ11_Main.m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ' Hyoji mode is what enables F10 printing and F11 Excel output for the result just
            ' shown.
            SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim stack As New System.Diagnostics.StackTrace()
            ErrMsg = ex.Message & vbCrLf & vbCrLf & stack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & stack.GetFrame(0).GetMethod.Name
        Finally

            '最前面へ
            Try
                ' A non-empty m_frmSyori means the search left early or failed before the normal
                ' close. Errors while closing are ignored so the form is always re-enabled.
                If MDL_LZ11_Main.m_frmSyori IsNot Nothing Then
                    nHwnd = Me.Handle
                    FK01.FK01_FncToTopGamen(nHwnd, "")
                    MDL_LZ11_Main.m_frmSyori.Close()
                    MDL_LZ11_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 when the inputs pass, or -255 after focusing the offending box and showing a
    ''' message. Only the first failing check is reported. Ranges are compared as raw text, so
    ''' eight-digit yyyyMMdd values order correctly and codes compare character by character.
    ''' </summary>
    Private Function FncErrCheck() As Integer
        Dim strMsgText As String = ""

        FncErrCheck = -255
        Try


            If Trim(txtKikanFr.Text) = "" Then
                Me.ActiveControl = txtKikanFr
                strMsgText = "期間を指定してください"

            ElseIf Trim(txtKikanTo.Text) = "" Then
                Me.ActiveControl = txtKikanTo
                strMsgText = "期間を指定してください"
            ElseIf Trim(txtKikanFr.Text) <> "" And Trim(txtKikanTo.Text) <> "" AndAlso
                    txtKikanFr.Text > txtKikanTo.Text Then
                Me.ActiveControl = txtKikanTo
                strMsgText = "期間の範囲指定が不正です"
                '商品
            ElseIf Trim(txtHinCdFr.Text) <> "" And Trim(txtHinCdTo.Text) <> "" AndAlso
                   txtHinCdFr.Text > txtHinCdTo.Text Then
                Me.ActiveControl = txtHinCdFr
                strMsgText = "商品の範囲指定が不正です"
                '分類
            ElseIf Trim(txtBnrCdFr.Text) <> "" And Trim(txtBnrCdTo.Text) <> "" AndAlso
                   txtBnrCdFr.Text > txtBnrCdTo.Text Then
                Me.ActiveControl = txtBnrCdFr
                strMsgText = FK01.gstrHIN_BNR1 & "の範囲指定が不正です"
            Else
                FncErrCheck = 0
                Exit Function
            End If

            ' The form is re-enabled before the message because btnSearch_Click disabled it.
            ' Clearing the text afterwards stops the Finally block from showing the same message
            ' again.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            MessageBox.Show(strMsgText, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            strMsgText = ""

        Catch ex As Exception
            Dim stack As New System.Diagnostics.StackTrace()
            strMsgText = ex.Message & vbCrLf & vbCrLf & stack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & stack.GetFrame(0).GetMethod.Name
        Finally
            If strMsgText <> "" Then
                MessageBox.Show(strMsgText, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

#End Region

#Region " 画面コントロール関連処理 "

    ''' <summary>SubChangeMode
    ''' 画面モード変更
    ''' </summary>
    ''' <param name="PI_Mode">モード</param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        ' F5 to F9 are disabled in every mode. F10 and F11 become usable only in Hyoji mode, after
        ' a successful search. An unknown mode shows an error, but m_mode is still set to it.
        Dim strErrMsg As String = ""
        Try

            Select Case PI_Mode
                Case MyMode.InitErr
                    pnl1.Visible = False

                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init              '初期処理モード

                    pnl1.Visible = True

                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    Me.ActiveControl = cboTyohyo
                Case MyMode.Hyoji
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                    spdMain.Visible = True

                    Me.ActiveControl = spdMain
                Case Else
                    strErrMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & PI_Mode & "  " & "SubChangeModeプロシージャ"
            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            Dim stack As New System.Diagnostics.StackTrace()
            strErrMsg = ex.Message & vbCrLf & vbCrLf & stack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & stack.GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' These function keys have no action, which matches SubChangeMode keeping them disabled in
    ''' every mode.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()

    End Sub

    Protected Overrides Sub SubF6Syori()

    End Sub

    Protected Overrides Sub SubF8Syori()

    End Sub

    Protected Overrides Sub SubF9Syori()

    End Sub

#End Region

#Region " 印刷ボタンクリック"

    ''' <summary>
    ''' Resolves a printer, builds the report through PrintCommon, then previews or prints it
    ''' directly depending on chkPreview. Without any usable printer, printing is refused unless
    ''' preview is on. Any progress form left open by a failed PrintCommon is closed in the Finally
    ''' block.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        Dim strMsg As String = ""

        Try
            Me.Enabled = False
            Me.Cursor = Windows.Forms.Cursors.WaitCursor

            FK01.FK01_WriteOpeLog("印刷", _
                                  "期間: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text & ", " & _
                                  "商品コード: " & txtHinCdFr.Text & " ～ " & txtHinCdTo.Text)

            Dim strZenkaiPrinterNm As String = ""
            Dim blnIsWan As Boolean = False
            Dim strDfltPrinterNm As String = ""

            '環境設定ファイルから前回使用プリンター名読込
            Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", strZenkaiPrinterNm)

            Dim strPrinterNm As String = ""

            'プリンター存在チェック
            strPrinterNm = Com02.Com02_CheckWanPrinter(strZenkaiPrinterNm, strDfltPrinterNm, blnIsWan)

            ' An empty name from Com02_CheckWanPrinter falls back to the default printer it
            ' reports. Preview is still allowed with no printer at all.
            If strPrinterNm = "" Then
                strPrinterNm = strDfltPrinterNm
                If chkPreview.Checked = False And strPrinterNm = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & "プリンタを設定してください",
                                    C_XLS_SHEET_NM, MessageBoxButtons.OK)

                    Exit Sub
                End If
            End If

            ' PrintCommon does not show its own errors; its message comes back in strMsg and is
            ' shown by the Finally block.
            If PrintCommon(False, strMsg) < 0 Then
                Exit Sub
            End If

            Dim P As New FRM_COM01_Preview(
                C_XLS_SHEET_NM, FK01.gstrMyTmpDirNm & "\帳簿在庫一覧表", strPrinterNm, True)
            ' The document is fetched by the same name passed to Report.Start in PrintData, so the
            ' two names must stay equal.
            P.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM))

            If chkPreview.Checked = True Then
                P.ShowDialog(Me)
            Else
                P.PrintDirect()
            End If
            P.Dispose()
            P = Nothing

        Catch ex As Exception
            Dim stack As New System.Diagnostics.StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf & stack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & stack.GetFrame(0).GetMethod.Name
        Finally

            '最前面へ
            Try
                If MDL_LZ11_Main.m_frmSyori IsNot Nothing Then
                    Dim nHwnd As IntPtr
                    nHwnd = Me.Handle
                    FK01.FK01_FncToTopGamen(nHwnd, "")
                    MDL_LZ11_Main.m_frmSyori.Close()
                    MDL_LZ11_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = Windows.Forms.Cursors.Default

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


#End Region

#Region " エクセルボタンクリック"

    ''' <summary>
    ''' Refuses when the active sheet has no rows. Otherwise it rebuilds the condition text, one
    ''' item per line, and passes the grid and that text to Com08.SetExceDirectOut for Excel output.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()
        Dim strMsg As String = ""
        Try

            If spdMain.ActiveSheet.RowCount = 0 Then
                '一覧に一行も表示されていない場合、Errorに
                strMsg = "出力するデータがありません"
                Exit Sub
            End If

            Me.Enabled = False
            Me.Cursor = Windows.Forms.Cursors.WaitCursor

            FK01.FK01_WriteOpeLog("エクセル", _
                                  "期間: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text & ", " & _
                                  "商品コード: " & txtHinCdFr.Text & " ～ " & txtHinCdTo.Text)

            ' Setting Length to 0 clears any text left by an earlier print or export before the
            ' new condition is appended.
            m_prtJoken.Length = 0
            m_prtJoken.AppendLine(cboTyohyo.SelectedItem.Text & " ")
            m_prtJoken.AppendLine("期間: " & Com06.Com06_DayFmt(MDL_LZ11_Main.m_Joken.KikanFr) & _
                                  "～" & Com06.Com06_DayFmt(MDL_LZ11_Main.m_Joken.KikanTo) & " ")
            m_prtJoken.AppendLine("商品: " & txtHinCdFr.Text & " " & lblHinRmFr.Text & _
                                  "～" & txtHinCdTo.Text & " " & lblTokskRmTo.Text)

            Call Com08.SetExceDirectOut(Me, C_XLS_SHEET_NM, spdMain, m_prtJoken, strMsg)
        Catch ex As Exception
            Dim stack As New System.Diagnostics.StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf & stack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & stack.GetFrame(0).GetMethod.Name
        Finally
            '最前面へ
            Try
                If MDL_LZ11_Main.m_frmSyori IsNot Nothing Then
                    Dim nHwnd As IntPtr
                    nHwnd = Me.Handle
                    FK01.FK01_FncToTopGamen(nHwnd, "")
                    MDL_LZ11_Main.m_frmSyori.Close()
                    MDL_LZ11_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = Windows.Forms.Cursors.Default

            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region " 印刷共通処理 "

    ''' <summary>PrintCommon
    ''' 印刷共通処理
    ''' </summary>
    ''' <param name="PI_ForExcel">エクセルからの呼出しかどうか</param>
    ''' <param name="PO_ErrMsg">ｴﾗｰﾒｯｾｰｼﾞ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 after PrintData succeeds, or -255 with the reason in PO_ErrMsg. It shows no
        ' message itself. It checks that the template exists, opens a one-step progress form, and
        ' builds the one-line condition text. It loads the layout constants into the m_Design_*
        ' fields, which PrintData and KaiPage need, before printing.
        PrintCommon = -255

        Try

            PO_ErrMsg = ""

            'デザインファイルがない
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Function
            End If

            MDL_LZ11_Main.m_frmSyori = New FRM_COM09_001(Me, True, _
                                                         New String() {"データ出力中"})


            MDL_LZ11_Main.m_frmSyori.SetBarValue(1, 0, 0)

            '帳票用項目の初期化
            m_outPageCount = 0

            '印字用パラメータ設定
            m_prtJoken.Length = 0
            m_prtJoken.Append(cboTyohyo.SelectedItem.Text & " ")
            m_prtJoken.Append("期間: " & Com06.Com06_DayFmt(MDL_LZ11_Main.m_Joken.KikanFr) & _
                              "～" & Com06.Com06_DayFmt(MDL_LZ11_Main.m_Joken.KikanTo) & " ")
            m_prtJoken.Append("商品: " & txtHinCdFr.Text & " " & lblHinRmFr.Text & _
                              "～" & txtHinCdTo.Text & " " & lblTokskRmTo.Text)

            'デザイン上セル範囲
            m_Design_StartRow = C_DSN_START_ROW
            ' These must be set before PrintData, because KaiPage and PrintKeisen use them for
            ' every row.
            m_Design_Rows = C_DSN_ROWS
            m_Design_Cols = C_DSN_COLS

            m_Design_PageRow = C_DSN_PAGEROW
            m_Design_ShtNm = C_XLS_SHEET_NM

            'データ
            If PrintData(PI_ForExcel) < 0 Then Exit Function

            '最前面へ
            Dim nHwnd As IntPtr
            nHwnd = Me.Handle
            FK01.FK01_FncToTopGamen(nHwnd, PO_ErrMsg)
            MDL_LZ11_Main.m_frmSyori.Close()
            MDL_LZ11_Main.m_frmSyori = Nothing

            PrintCommon = 0

        Catch ex As Exception
            Dim stack As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & stack.GetFrame(0).GetMethod.Name
        End Try
    End Function


#End Region

#Region " テキストボックスバリデート処理 "

    ''' <summary>
    ''' When the To code sorts before the From code, including an empty To, the From code and its
    ''' name are copied into To. An empty To with From A100 becomes A100.
    ''' </summary>
    Private Sub txtHinCdFr_Validated(sender As Object, e As EventArgs) Handles txtHinCdFr.Validated
        If Me.txtHinCdTo.Text < Me.txtHinCdFr.Text Then
            Me.txtHinCdTo.Text = Me.txtHinCdFr.Text
            Me.lblTokskRmTo.Text = Me.lblHinRmFr.Text
        End If
    End Sub

    ''' <summary>
    ''' Same rule for the classification range, so leaving To empty after entering From gives a
    ''' one-value range.
    ''' </summary>
    Private Sub txtBnrCdFr_Validated(sender As Object, e As EventArgs) Handles txtBnrCdFr.Validated
        If Me.txtBnrCdTo.Text < Me.txtBnrCdFr.Text Then
            Me.txtBnrCdTo.Text = Me.txtBnrCdFr.Text
            Me.lblBnrNmTo.Text = Me.lblBnrNmFr.Text
        End If
    End Sub

#End Region

#Region " Ini "
    ''' <summary>ReadIni
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReadIni() As Integer
        ' Loads the search options saved by WriteIni into the shared condition object. It runs in
        ' the constructor after m_Joken.Initialize. Zaiko is taken only when present, and each
        ' flag is True only for the exact value "1". A non-numeric Zaiko makes CInt throw, which
        ' shows the error and returns -255.
        Dim ErrMsg As String = ""
        Dim strParam As String = ""
        ReadIni = -255
        Try
            '在庫状況
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Zaiko", strParam) = 0 And strParam <> "" Then
                MDL_LZ11_Main.m_Joken.Zaiko = CInt(strParam)
            End If

            ''除外_発生のみ0
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", strParam) = 0 And strParam = "1" Then
                MDL_LZ11_Main.m_Joken.Jogai_Hassei0 = True
            Else
                MDL_LZ11_Main.m_Joken.Jogai_Hassei0 = False
            End If

            ''除外_期首0
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_StartZan0", strParam) = 0 And strParam = "1" Then
                MDL_LZ11_Main.m_Joken.Jogai_StartZan0 = True
            Else
                MDL_LZ11_Main.m_Joken.Jogai_StartZan0 = False
            End If

            ''除外_期末0
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_EndZan0", strParam) = 0 And strParam = "1" Then
                MDL_LZ11_Main.m_Joken.Jogai_EndZan0 = True
            Else
                MDL_LZ11_Main.m_Joken.Jogai_EndZan0 = False
            End If

            ''除外_期首期末0
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_All0", strParam) = 0 And strParam = "1" Then
                MDL_LZ11_Main.m_Joken.Jogai_All0 = True
            Else
                MDL_LZ11_Main.m_Joken.Jogai_All0 = False
            End If

            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Fukumu_ZaikoYouhi_NotNeed", strParam) = 0 And strParam = "1" Then
                MDL_LZ11_Main.m_Joken.Fukumu_ZaikoYouhi_NotNeed = True
            Else
                MDL_LZ11_Main.m_Joken.Fukumu_ZaikoYouhi_NotNeed = False
            End If
            ReadIni = 0

        Catch ex As Exception
            Dim stack As New System.Diagnostics.StackTrace()
            ErrMsg = ex.Message & vbCrLf & vbCrLf & stack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & stack.GetFrame(0).GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function
    ''' <summary>WriteIni
    '''
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function WriteIni() As Integer
        ' Writes the same keys ReadIni reads. Zaiko is written as an integer string, and each flag
        ' as "1" or "0", so the next start restores them exactly.
        Dim ErrMsg As String = ""
        WriteIni = -255

        Try

            ''在庫状況
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Zaiko", CStr(MDL_LZ11_Main.m_Joken.Zaiko))

            ''除外_発生のみ0
            If MDL_LZ11_Main.m_Joken.Jogai_Hassei0 = True Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_Hassei0", "0")
            End If

            ''除外_期首0
            If MDL_LZ11_Main.m_Joken.Jogai_StartZan0 = True Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_StartZan0", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_StartZan0", "0")
            End If

            ''除外_期末0
            If MDL_LZ11_Main.m_Joken.Jogai_EndZan0 = True Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_EndZan0", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_EndZan0", "0")
            End If

            ''除外_期首期末0
            If MDL_LZ11_Main.m_Joken.Jogai_All0 = True Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_All0", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Jogai_All0", "0")
            End If

            If MDL_LZ11_Main.m_Joken.Fukumu_ZaikoYouhi_NotNeed = True Then
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Fukumu_ZaikoYouhi_NotNeed", "1")
            Else
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Fukumu_ZaikoYouhi_NotNeed", "0")
            End If
            WriteIni = 0

        Catch ex As Exception
            Dim stack As New System.Diagnostics.StackTrace()
            ErrMsg = ex.Message & vbCrLf & vbCrLf & stack.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & stack.GetFrame(0).GetMethod.Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

#End Region

#Region "帳票種別によるコントロール制御 "
    ''' <summary>
    ''' Only the Bnr1Hin type enables the classification range boxes and points them at the first
    ''' classification master. Every change clears both boxes and their name labels, so switching
    ''' types never keeps an old range.
    ''' </summary>
    Private Sub cboTyohyo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTyohyo.SelectedIndexChanged
        Select Case CType(cboTyohyo.SelectedIndex, TyohyoSyu)
            Case TyohyoSyu.Bnr1Hin
                txtBnrCdFr.Text = "" : lblBnrNmFr.Text = ""
                txtBnrCdFr.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
                txtBnrCdFr.ReadOnly = False

                txtBnrCdTo.Text = "" : lblBnrNmTo.Text = ""
                txtBnrCdTo.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
                txtBnrCdTo.ReadOnly = False
            Case Else
                txtBnrCdFr.Text = "" : lblBnrNmFr.Text = ""
                txtBnrCdFr.ReadOnly = True
                txtBnrCdTo.Text = "" : lblBnrNmTo.Text = ""
                txtBnrCdTo.ReadOnly = True

        End Select

    End Sub
#End Region
End Class
