' Builds and shows a list of sales lines and their returns, filtered by date range, return state
' and optional codes, and prints the same list as a paged report from an Excel template. A search
' reads the filter controls into m_Joken, refills m_ds through ReturnQuery.GetData, and ShowData
' copies the first table into the FarPoint grid, colouring each line by its return state. Printing
' (F10) reads m_ds and the m_Joken flags again, so F10 stays out of use until a search has put the
' screen in display mode. Double-clicking a row starts a separate sales or return entry program
' for that line. Window placement, check boxes and the four state colours are loaded at
' construction and saved on closing.
Option Strict Off

Imports System.Globalization
Imports AdvanceSoftware.VBReport
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

''' <summary>
''' LU05 返却一覧表
''' </summary>
''' <remarks></remarks>
Public Class FRM_LU05_001
    Inherits MiteRio.FRM_COM01_001

#Region "列挙体・構造体"
    ''' <summary>
    ''' 画面モード定数
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum MyMode
        ''' <summary>
        ''' InitErr is set when Load fails. It hides the input panel and turns F5 to F11 out of use.
        ''' Init is the normal state after Load, and Hyoji is set after rows are shown and is the
        ''' only mode that enables F10.
        ''' </summary>
        InitErr     '初期処理エラー
        Init        '初期処理正常終了
        Hyoji       '表示中
    End Enum

    ''' <summary>
    ''' 一覧の列インデックス
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum enmCol_Henk
        ''' <summary>
        ''' Grid column indexes used by SetSpdDefine and ShowData. UriDataNo and UriMeiSeq are
        ''' hidden in SetSpdDefine but are still filled on every row, because the double-click
        ''' handler reads its launch keys from them.
        ''' </summary>
        UriDataNo = 0
        UriMeiSeq = 1
        HenState = 2
        UriDenNo = 3
        LineNo = 4
        TokskCd = 5
        TokskRm = 6
        NounyuNm1 = 7
        JigyouRm = 8
        HaitYmd = 9
        HaitKbnNm = 10
        HinCd = 11
        HinNm1 = 12
        SoukoRm = 13
        HenkKbnNm = 14
        HenkYoteiYmd = 15
        UriSur = 16
        HenkZan = 17
        HenkYmd = 18
        HenkSur = 19
        ListEnd = 20
    End Enum

    ''' <summary>
    ''' シート種別
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum enmSht
        Henk = 0
        Toksk = 1
        Hin = 2
    End Enum

    ''' <summary>
    ''' 列インデックス格納用
    ''' </summary>
    ''' <remarks></remarks>
    Private Structure typColIdx
        ''' <summary>
        ''' Holds one Integer per member of enmCol_Henk, with the same names.
        ''' </summary>
        Public UriDataNo As Integer
        Public UriMeiSeq As Integer
        Public HenState As Integer
        Public UriDenNo As Integer
        Public LineNo As Integer
        Public TokskCd As Integer
        Public TokskRm As Integer
        Public NounyuNm1 As Integer
        Public JigyouRm As Integer
        Public HaitYmd As Integer
        Public HaitKbnNm As Integer
        Public HinCd As Integer
        Public HinNm1 As Integer
        Public SoukoRm As Integer
        Public HenkKbnNm As Integer
        Public HenkYoteiYmd As Integer
        Public UriSur As Integer
        Public HenkZan As Integer
        Public HenkYmd As Integer
        Public HenkSur As Integer
        Public ListEnd As Integer
    End Structure
#End Region

#Region "定数定義"
    ''' <summary>
    ''' Named grid styles, registered in SetSpdDefine and applied by name in ShowData. stySur is the
    ''' numeric style for the three quantity columns UriSur, HenkZan and HenkSur.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_SUR As String = "stySur"

    ''' <summary>
    ''' Each program ID / exe name pair is used for the permission lookup in the constructor and, on
    ''' double click, for the already-open check and the active-program registration. The exe name
    ''' is joined to gstrExeDirNm to give the launch path.
    ''' </summary>
    Private Const C_URI_PGID As String = "D11"
    Private Const C_URI_EXENAME As String = "FkHb_D11.exe"
    Private Const C_HEN_PGID As String = "D13"
    Private Const C_HEN_EXENAME As String = "FkHb_D13.exe"

    ''' <summary>
    ''' Serves as the caption of every message box, the report name passed to Report.Start, the
    ''' design sheet name, and the key the preview uses to fetch the finished document.
    ''' </summary>
    Private Const C_XLS_SHEET_NM_HEN As String = "返却一覧表"
    Public Const C_XLS_CONVERT_FILENM As String = "\SeldaFen_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"
    ''' <summary>
    ''' Report layout. The first detail record goes on sheet row 6, each record takes 1 row across
    ''' 18 columns, and a page ends at row 60. KaiPage therefore breaks after 54 records: 6 + 54 =
    ''' 60.
    ''' </summary>
    Private Const C_DSN_START_ROW As Integer = 6
    Private Const C_DSN_ROWS As Integer = 1
    Private Const C_DSN_COLS As Integer = 18
    Private Const C_DSN_PAGEROW As Integer = 60
#End Region

#Region "変数定義"
    ''' <summary>
    ''' Last value passed to SubChangeMode. It is stored even when that call rejects the mode.
    ''' </summary>
    Private m_mode As MyMode '画面モード
    ''' <summary>
    ''' Replaced and disposed on every search; ShowData and PrintData both read its first table.
    ''' </summary>
    Private m_ds As DataSet '抽出データ格納用
    ''' <summary>
    ''' Active sheet of spdMain, cached by SetSpdDefine. The constructor calls SetSpdDefine before
    ''' any other code touches m_sht.
    ''' </summary>
    Private m_sht As SheetView
    ''' <summary>
    ''' Permission levels filled by FK01_GetKengen in the constructor. The double-click handler
    ''' checks them with FK01_Kengen_CanUse before it starts either program.
    ''' </summary>
    Private m_nKyokaKbn_Uri As Integer '売上入力起動用.プログラムアクセス権限
    Private m_nKyokaKbn_Hen As Integer '返却入力起動用.プログラムアクセス権限
    Private m_exePath_Uri As String    '売上入力起動用.パス名
    Private m_exePath_Hen As String    '返却入力起動用.パス名

    ''' <summary>
    ''' Header condition lines, emptied and rebuilt in PrintCommon, then written into the first page
    ''' header by PrintData and into each new page header by KaiPage.
    ''' </summary>
    Private m_prtJoken As System.Text.StringBuilder = New System.Text.StringBuilder
    Private m_prtJoken2 As System.Text.StringBuilder = New System.Text.StringBuilder

    ''' <summary>
    ''' Detail row offset within the current page. PrintData resets it to 0 at the start, KaiPage
    ''' resets it on each new page, and it grows by m_Design_Rows after each record.
    ''' </summary>
    Private m_xlsOutRowCount As Integer 'Excel出力行カウンタ
    ''' <summary>
    ''' Template file name built in the constructor. PrintCommon checks that it exists in
    ''' gstrXlsDirNm, and PrintData opens it from there.
    ''' </summary>
    Public m_ExcelTemplateNm As String 'テンプレートファイル名

    'デザイン位置
    Private m_Design_StartRow As Integer
    ''' <summary>
    ''' Copies of the C_DSN_ constants, set in PrintCommon before PrintData runs. KaiPage and
    ''' PrintKeisen read these fields, not the constants.
    ''' </summary>
    Private m_Design_Rows As Integer
    Private m_Design_Cols As Integer
    Private m_Design_PageRow As Integer
    Private m_Design_ShtNm As String
#End Region

    ''' <summary>
    ''' Walks each container's direct children and recurses into Panels and GroupBoxes that have
    ''' children; other container types are not entered. Drop is enabled on the dropdown of every
    ''' Ctl_GcColorText whose first side button is visible. A text box with no side buttons, or with
    ''' a hidden first button, is left alone.
    ''' </summary>
    Private Sub InitChildCtrlAllowDrop(ByVal ParamArray PI_Container() As Control)

        For iCnt As Integer = 0 To PI_Container.Length - 1
            'ダイレクト配下のコントロールの数だけループ
            For Each Ctrl As Control In PI_Container(iCnt).Controls
                Select Case True
                    Case TypeOf Ctrl Is Ctl_GcColorText
                        With DirectCast(Ctrl, Ctl_GcColorText)
                            ' Under Option Strict Off, Visible = 0 is true only when the button is
                            ' hidden, so Not ... means the first side button is visible.
                            If .SideButtons.Count > 0 AndAlso Not .SideButtons(0).Visible = 0 Then
                                'サイドボタンが存在する場合のみセットしないと例外が起きる
                                .DropDown.AllowDrop = True
                            End If
                        End With
                    Case TypeOf Ctrl Is Panel, TypeOf Ctrl Is GroupBox
                        '再帰的に自分自身をコール
                        If Ctrl.HasChildren Then InitChildCtrlAllowDrop(Ctrl)
                End Select
            Next
        Next
    End Sub

#Region "フォーム全般"
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        'この呼び出しはデザイナで必要です。
        InitializeComponent()

        ' strMsg also receives the error text from the FK01_/FK04_ helpers. Any Exit Sub below
        ' passes through Finally, so a message one of them left in strMsg is shown and the dialog
        ' result is set to Abort.
        Dim strMsg As String = ""
        Dim strBuf As String = ""

        Try
            Me.Text = lblFrmTitle.Text   'フォーム名セット
            Me.pnl1.Visible = False         '領域２非表示
            ' pnl1 fills the client area but stays hidden until SubChangeMode(Init) shows it from
            ' Load.
            pnl1.Dock = DockStyle.Fill      '領域２全領域指定
            'フォーム位置サイズのセット
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strBuf) = 0 And strBuf <> "" Then
                If strBuf = FormWindowState.Maximized Then
                    '前回終了時が最大化なら、最大化で起動
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strBuf <> FormWindowState.Minimized Then
                    '画面の読み込み　横幅
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strBuf) = 0 And strBuf <> "" Then
                        ' CInt throws on a non-numeric saved value; the Catch below turns that
                        ' into a message and an Abort result.
                        Me.Width = CInt(strBuf)
                    End If
                    '画面の読み込み　縦幅
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strBuf) = 0 And strBuf <> "" Then
                        Me.Height = CInt(strBuf)
                    End If
                    '画面の読み込み　上
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strBuf) = 0 And strBuf <> "" Then
                        Me.Top = CInt(strBuf)
                    End If
                    '画面の読み込み　左
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strBuf) = 0 And strBuf <> "" Then
                        Me.Left = CInt(strBuf)
                    End If
                End If
            End If
            ' Each check box is cleared only when its key reads back exactly "0". A missing key or
            ' a failed read leaves it checked, so all three return states are on for a first run.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", strBuf) = 0 And strBuf = "0" Then
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "MiHen", strBuf) = 0 And strBuf = "0" Then
                chkMiHen.Checked = False
            Else
                chkMiHen.Checked = True
            End If
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "IchibuHen", strBuf) = 0 And strBuf = "0" Then
                chkIchibuHen.Checked = False
            Else
                chkIchibuHen.Checked = True
            End If
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "AllHen", strBuf) = 0 And strBuf = "0" Then
                chkAllHen.Checked = False
            Else
                chkAllHen.Checked = True
            End If

            ' The template name joins the program ID and program name. For example, an ID of LU05
            ' gives SeldaFen_ListFmtLU05_, then the program name, then .xlsx.
            m_ExcelTemplateNm = "SeldaFen_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"

            '条件クリア
            m_Joken.Initialize()

            ' WinForms docks controls from the back of the z-order forward. Sending pnl1, then
            ' pnlFoot, then pnlTitle to the back lets the title and footer claim their edges
            ' first; the filling pnl1 and spdMain then take the space that remains.
            Me.pnl1.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()

            ' The grid stays hidden until a search returns rows; btnSearch_Click hides it again at
            ' the start of each search.
            Me.spdMain.Visible = False
            Me.spdMain.Dock = DockStyle.Fill

            'スプレッドの初期設定
            If SetSpdDefine() <> 0 Then
                Exit Sub
            End If

            '売上入力起動用の権限取得
            If FK01_GetKengen(C_URI_PGID, gstrInpMan, m_nKyokaKbn_Uri, strMsg) <> 0 Then Exit Sub
            ' Com05_PathBuild joins the exe directory and exe name into m_exePath_Uri, which the
            ' double click later passes to Process.Start.
            Call Com05_PathBuild(gstrExeDirNm, C_URI_EXENAME, m_exePath_Uri)

            '返却入力起動用の権限取得
            If FK01_GetKengen(C_HEN_PGID, gstrInpMan, m_nKyokaKbn_Hen, strMsg) <> 0 Then Exit Sub
            Call Com05_PathBuild(gstrExeDirNm, C_HEN_EXENAME, m_exePath_Hen)

            ' The same global caption is used again in the second print condition line in
            ' PrintCommon.
            lblHinBnrCd1Title.Text = gstrHIN_BNR1

            '初期表示       
            txtHenkYmdFr.Text = Now.ToString("yyyyMMdd")
            txtHenkYmdTo.Text = Now.ToString("yyyyMMdd")
            txtUriDenNo.Text = ""

            '事業所コンボの設定
            If FK04_SetCombo_Jigyou(True, strMsg, cboJigyou) < 0 Then
                Exit Sub
            End If
            ' The global setting chooses whether the office combo starts on the login office or on
            ' the entry with an empty code.
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                Call FK04_GetComboSelectIndex(CObj(cboJigyou), gstrInpJigyou, True, 0, 0)
            Else
                Call FK04_GetComboSelectIndex(CObj(cboJigyou), "", True, 0, 0)
            End If

            With txtTanCd
                '営業担当者の初期化
                .Text = ""
                .CdCheck()
            End With
            txtSoukoCd.Text = ""
            lblSoukoRm.Text = ""
            txtTokskCd.Text = ""
            txtTokskCd.CdCheck()
            txtNounyuNm.Text = ""
            txtHinBnrCd1.Text = ""
            txtHinBnrCd1.CdCheck()
            txtHinCd.Text = ""
            txtHinCd.CdCheck()

            ' Only Panel1 and the panels and group boxes nested in it are scanned.
            Call InitChildCtrlAllowDrop(Panel1)

            '文字色の読み込み
            Call FK01_GetUnyoInfoOne("LU05", "", "ColorMihen", strBuf, strMsg, "", "", "")
            If strBuf <> "" Then
                Try
                    m_colorMiHen = System.Drawing.Color.FromArgb(CInt(strBuf))
                Catch ex As Exception
                End Try
            End If
            Call FK01_GetUnyoInfoOne("LU05", "", "ColorIchibuhen", strBuf, strMsg, "", "", "")
            If strBuf <> "" Then
                Try
                    m_colorIchibuHen = System.Drawing.Color.FromArgb(CInt(strBuf))
                Catch ex As Exception
                End Try
            End If
            Call FK01_GetUnyoInfoOne("LU05", "", "ColorAllhen", strBuf, strMsg, "", "", "")
            If strBuf <> "" Then
                Try
                    m_colorAllHen = System.Drawing.Color.FromArgb(CInt(strBuf))
                Catch ex As Exception
                End Try
            End If
            Call FK01_GetUnyoInfoOne("LU05", "", "ColorKeikoku", strBuf, strMsg, "", "", "")
            If strBuf <> "" Then
                Try
                    m_colorKeikoku = System.Drawing.Color.FromArgb(CInt(strBuf))
                Catch ex As Exception
                End Try
            End If

            'ラベル色も変える
            lblColorMihen.BackColor = m_colorMiHen
            lblColorIchibuhen.BackColor = m_colorIchibuHen
            lblColorAllhen.BackColor = m_colorAllHen
            lblColorKeikoku.BackColor = m_colorKeikoku

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New StackTrace(True)
            ' Frame 0 of a new StackTrace is the current method, so the message ends with this
            ' class and method name.
            strMsg = ex.Message & vbNewLine & vbNewLine & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & st.GetFrame(0).GetMethod.Name
        Finally
            'エラー時画面閉じる
            If strMsg <> "" Then
                'メッセージの表示
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_HEN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Callers that show the form as a dialog can test for Abort to learn that setup
                ' failed.
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 画面ロード
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FRM_LU05_001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strMsg As String = ""

        Try
            'アクティブ画面更新
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsg) < 0 Then
                Exit Sub
            End If

            '-- ショートカットキーの設定
            Call CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            ' Init shows the input panel, keeps F5 to F11 out of use and puts focus on the From
            ' date.
            Call SubChangeMode(MyMode.Init)

        Catch ex As Exception
            ' 例外が発生した時の処理
            Dim st As StackTrace = New StackTrace(True)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            ' エラーがあればメッセージ表示
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_HEN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                'コントロールを使用できなくする
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 画面クローズ
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_LU05_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim strMsg As String = ""

        ' Placement is saved in whatever state the window closes in. The constructor reads the
        ' bounds back only when that state was neither maximized nor minimized.
        Call FK01_WriteOpeLog("終了", "")

        'フォーム位置サイズの保存
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", WindowState)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)
        ' Check boxes are saved as "1" or "0"; the constructor treats anything but "0" as checked.
        If chkPreview.Checked Then
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If
        If chkMiHen.Checked Then
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "MiHen", "1")
        Else
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "MiHen", "0")
        End If
        If chkIchibuHen.Checked Then
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "IchibuHen", "1")
        Else
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "IchibuHen", "0")
        End If
        If chkAllHen.Checked Then
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "AllHen", "1")
        Else
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "AllHen", "0")
        End If
        ' ToArgb().ToString() is the inverse of the FromArgb(CInt(...)) read in the constructor,
        ' so colours chosen on the labels carry over to the next run. strMsg is filled by these
        ' calls but not shown.
        Call FK01_WriteUnyoInfo("LU05", "", "ColorMihen", m_colorMiHen.ToArgb().ToString(), strMsg, True, True, "", "", "", "")
        Call FK01_WriteUnyoInfo("LU05", "", "ColorIchibuhen", m_colorIchibuHen.ToArgb().ToString(), strMsg, True, True, "", "", "", "")
        Call FK01_WriteUnyoInfo("LU05", "", "ColorAllhen", m_colorAllHen.ToArgb().ToString(), strMsg, True, True, "", "", "", "")
        Call FK01_WriteUnyoInfo("LU05", "", "ColorKeikoku", m_colorKeikoku.ToArgb().ToString(), strMsg, True, True, "", "", "", "")
    End Sub

    ''' <summary>
    ''' フォームの一部キー押下処理(詳細後検索有り
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_LU05_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' F1 is ignored while a custom control's dropdown is open, and while the form is disabled
        ' during a running search or launch.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) OrElse Not Me.Enabled Then Exit Sub
        Select Case e.KeyCode
            Case Keys.F1 'F1：検索
                e.Handled = True
                ' The click handler is called directly with Nothing arguments, as btnSyosai_Click
                ' also does; neither argument is read.
                Call btnSearch_Click(Nothing, Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' スプレッド（フレックス）初期定義
    ''' </summary>
    ''' <remarks></remarks>
    Private Function SetSpdDefine() As Integer
        Dim strMsg As String = ""
        ' Stays -255 unless the end of the Try is reached, so an early exit from a failed style
        ' registration reports failure to the constructor after Finally shows its message.
        SetSpdDefine = -255

        Try
            With Me.spdMain
                m_sht = .ActiveSheet

                'グレー領域のカーソル設定
                Call .SetCursor(FarPoint.Win.Spread.CursorType.GrayArea, Cursors.Default)
                'シートタブ表示指定
                .TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Top
                'フォーカスインジケータ表示
                Call SpdComm.SetFocusIndicator(Me.spdMain)

                '-- ENTERキーを入力すると、行優先で次のセルへ移動するように設定
                Call SpdComm.ChangeInputmap(Me.spdMain)

                'スプレッドの基本設定
                'セル指定は「R1C1で表現する」
                m_sht.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

                '選択対象の設定--単一セルを選択可能に
                With m_sht.Models.Selection
                    ' Only one cell can be selected at a time.
                    .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                    .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
                End With

                '操作モードのセット
                m_sht.OperationMode = FarPoint.Win.Spread.OperationMode.Normal

                m_sht.RowHeader.Visible = False

                'スタイルのセット
                If SpdComm.AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT, strMsg, 255, True, _
                                              CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then
                    Exit Function
                End If

                If SpdComm.AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT_RIGHT, strMsg, 255, True, _
                                              CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> 0 Then
                    Exit Function
                End If

                ' Quantities show gKetaSUR_SYOSU_DISP decimals, with input limited to -9999999
                ' through 9999999.
                If SpdComm.AddNamedStyle_Currency(Me.spdMain, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP _
                            , -9999999, 9999999, True, strMsg, True, True, True, CellHorizontalAlignment.Right _
                            , CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then
                    Exit Function
                End If

                ' The key columns are hidden but stay on every row; spdMain_CellDoubleClick reads
                ' UriDataNo and UriMeiSeq from them.
                m_sht.Columns(enmCol_Henk.UriDataNo).Visible = False
                m_sht.Columns(enmCol_Henk.UriMeiSeq).Visible = False

            End With

            SetSpdDefine = 0
        Catch ex As Exception
            Dim st As New StackTrace(True)
            strMsg = ex.Message + vbNewLine + vbNewLine + st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine + st.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_HEN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

#End Region


    ''' <summary>
    ''' 詳細設定ボタンクリック処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSyosai_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSyosai.Click
        Dim strMsg As String = ""
        ' Declared outside the Try so Finally can dispose the dialog whether it returns OK, is
        ' cancelled, or throws.
        Dim Form2 As FRM_LU05_002 = Nothing
        Dim dlgResult As DialogResult

        Try
            '画面項目の集約処理
            Form2 = New FRM_LU05_002

            dlgResult = Form2.ShowDialog(Me)
            ' Only OK runs a new search; a cancel leaves the current list as it is.
            If dlgResult <> System.Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If

            'プレビュー表示
            'ボタン押下を演出
            Call btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            ' 例外が発生した時の処理
            Dim st As StackTrace = New StackTrace(True)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        Finally
            If strMsg <> "" Then
                'メッセージの表示
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_HEN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If Not Form2 Is Nothing Then
                Form2.Dispose()
                Form2 = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 検索ボタンクリック処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Dim strMsg As String = ""
        Dim strBuf As String

        Try
            ' The form stays disabled until Finally. Every exit, including validation failure,
            ' zero rows and cancel, passes through there to re-enable it and close the progress
            ' window.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '入力チェック
            If FncErrCheck() < 0 Then
                Exit Sub
            End If

            Me.spdMain.Visible = False

            '-----------------------------------------------------------------------------------------
            ' 処理進捗状況 画面の表示 
            '-----------------------------------------------------------------------------------------
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ表示中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            ' Builds the state list for the log line. For example, unreturned plus fully returned
            ' checked gives "未返却・全数返却済".
            strBuf = ""
            If chkMiHen.Checked Then
                strBuf = "未返却"
            End If
            If chkIchibuHen.Checked Then
                If strBuf <> "" Then
                    strBuf = strBuf & "・"
                End If
                strBuf = strBuf & "一部返却済"
            End If
            If chkAllHen.Checked Then
                If strBuf <> "" Then
                    strBuf = strBuf & "・"
                End If
                strBuf = strBuf & "全数返却済"
            End If
            Call FK01_WriteOpeLog("集計", _
                                  "返却状況: " & strBuf & _
                                  ", 返却予定日: " & txtHenkYmdFr.Text & " ～ " & txtHenkYmdTo.Text & _
                                  ", 得意先コード: " & txtTokskCd.Text)

            'データの抽出
            '条件入力したデータの取得
            If GetHenkItiranData() < 0 Then
                Exit Sub
            End If
            ' With no rows, the grid stays hidden, the message is shown from Finally, and the mode
            ' is left as it was.
            If m_ds.Tables(0).Rows.Count = 0 Then
                'データなしの場合
                strMsg = "集計結果は０件でした。"
                Exit Sub
            End If

            If m_ds.Tables(0).Rows.Count <> 0 Then
                '-----------------------------------------------------------------------------------------
                ' 処理進捗状況 画面の 進捗状況設定 
                '-----------------------------------------------------------------------------------------
                m_frmSyori.SetBarValue(1, 0, 0)

                'データの表示
                If ShowData() < 0 Then
                    Exit Sub
                End If

                Me.spdMain.Visible = True

                '-----------------------------------------------------------------------------------------
                ' 処理進捗状況 画面の 進捗状況設定 
                '-----------------------------------------------------------------------------------------
                'データセットへのセットの処理完了をプログレスバーに反映
                Call m_frmSyori.CountUp(1)
                'プログレスバーの描画を実行。
                Application.DoEvents()

                '処理中止ボタンが押された時に処理を中断する。
                If m_frmSyori.CancelClicked = True Then
                    strMsg = "処理を中止しました。"
                    Exit Sub
                End If

                'スプレッドの先頭ヘスクロールバーを移動
                spdMain.ActiveSheet.SetActiveCell(0, 1)
                spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                spdMain.ActiveSheet.SetActiveCell(0, 0)
                spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
            End If

            ' Brings this form back in front of the progress window before that window is closed.
            Call FK01_FncToTopGamen(Me.Handle, strMsg)

            '-----------------------------------------------------------------------------------------
            ' 処理進捗状況画面を閉じる 
            '-----------------------------------------------------------------------------------------
            m_frmSyori.Close()
            m_frmSyori = Nothing
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            Call SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            ' 例外が発生した時の処理
            Dim st As StackTrace = New StackTrace(True)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            ' Closing the progress window sits in its own Try so that a failure there cannot hide
            ' the main error message shown below.
            Try
                If Not m_frmSyori Is Nothing Then
                    Call FK01_FncToTopGamen(Me.Handle, "")
                    '-----------------------------------------------------------------------------------------
                    ' 処理進捗状況画面を閉じる 
                    '-----------------------------------------------------------------------------------------
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_HEN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 検索時のエラーチェック処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FncErrCheck() As Integer
        Dim strMsg As String = ""
        ' Returns 0 only when both checks pass. Otherwise it returns -255 after showing the reason
        ' and moving focus to the control at fault.
        FncErrCheck = -255

        'エラーチェック
        Try
            '----- 検索日付の範囲は正しいか
            If (Trim(txtHenkYmdFr.Text) <> "" And Trim(txtHenkYmdTo.Text) <> "") AndAlso txtHenkYmdFr.Text > txtHenkYmdTo.Text Then
                Me.ActiveControl = txtHenkYmdTo
                strMsg = "返却日の範囲指定が不正です"
                '----- 返却状況のチェックはちゃんと設定されているか
            ElseIf chkMiHen.Checked = False And chkIchibuHen.Checked = False And chkAllHen.Checked = False Then
                Me.ActiveControl = chkMiHen
                strMsg = "返却状況はどれか１つ以上チェックＯＮにしてください"
            Else
                '戻り値の設定（正常終了）
                FncErrCheck = 0
                Exit Function
            End If

            'エラー時
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            MessageBox.Show(strMsg, C_XLS_SHEET_NM_HEN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            strMsg = ""
        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New StackTrace(True)
            strMsg = ex.Message + vbNewLine + vbNewLine + st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine + st.GetFrame(0).GetMethod.Name
        Finally
            'エラーメッセージがある場合
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_HEN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function


    ''' <summary>
    ''' 全件データの取得処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetHenkItiranData() As Integer
        Dim strMsg As String = ""

        ' Returns 0 only after the query succeeds and the user has not cancelled; any other exit
        ' leaves -255 for btnSearch_Click.
        GetHenkItiranData = -255

        Try
            ' The three check boxes become 1/0 flags in m_Joken. PrintCommon builds the first
            ' header line from these flags, so a printout reflects the states of the last search.
            ' Its other header items are read from the controls at print time.
            If chkMiHen.Checked = True Then
                m_Joken.ChkMiHen = 1
            Else
                m_Joken.ChkMiHen = 0
            End If
            If chkIchibuHen.Checked = True Then
                m_Joken.ChkIchibuHen = 1
            Else
                m_Joken.ChkIchibuHen = 0
            End If
            If chkAllHen.Checked = True Then
                m_Joken.ChkAllHen = 1
            Else
                m_Joken.ChkAllHen = 0
            End If
            ' The date boxes show yyyy/MM/dd; END_YMD is stored as yyyyMMdd.
            m_Joken.HenkYmdFr = Replace(Trim(txtHenkYmdFr.Text), "/", "")
            m_Joken.HenkYmdTo = Replace(Trim(txtHenkYmdTo.Text), "/", "")

            m_Joken.UriDenNo = txtUriDenNo.Text
            ' The office code comes from the Tag of the selected combo item, not from its display
            ' text.
            m_Joken.JigyouCd = Trim(cboJigyou.SelectedItem.Tag)
            m_Joken.TanCd = txtTanCd.Text.Trim
            m_Joken.SoukoCd = txtSoukoCd.Text.Trim
            ' Code and name filters are trimmed; the sales slip number is copied as typed.
            m_Joken.TokskCd = Trim(txtTokskCd.Text)
            m_Joken.NounyuNm = Trim(txtNounyuNm.Text)
            m_Joken.HinCd = Trim(txtHinCd.Text)
            m_Joken.HinBnrCd1 = Trim(txtHinBnrCd1.Text)

            '-----------------------------------------------------------------------------------------
            ' 処理進捗状況 画面の 進捗状況設定 
            '-----------------------------------------------------------------------------------------
            m_frmSyori.SetBarValue(1, 0, 0)

            ' The previous result set is disposed before a new one is built, so only one DataSet
            ' is held at a time.
            If Not m_ds Is Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If

            m_ds = New DataSet()
            ' ReturnQuery.GetData fills m_ds. On a negative result its message is already in
            ' strMsg, and Finally shows it.
            If ReturnQuery.GetData(m_ds, strMsg) < 0 Then
                Exit Function
            End If

            '-----------------------------------------------------------------------------------------
            ' 処理進捗状況 画面の 進捗状況設定 
            '-----------------------------------------------------------------------------------------
            'データセットへのセットの処理完了をプログレスバーに反映
            Call m_frmSyori.CountUp(0)
            'プログレスバーの描画を実行。
            Application.DoEvents()

            '処理中止ボタンが押された時に処理を中断する。
            If m_frmSyori.CancelClicked = True Then
                strMsg = "処理を中止しました。"
                Exit Function
            End If

            '戻り値の設定（正常終了）
            GetHenkItiranData = 0
        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New StackTrace(True)
            strMsg = ex.Message + vbNewLine + vbNewLine + st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine + st.GetFrame(0).GetMethod.Name
        Finally
            'エラーメッセージがある場合
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_HEN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' 取得データの表示処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ShowData() As Integer
        Dim strMsg As String = ""
        Dim dt As DataTable

        ' Returns 0 only after every row is written; an exception leaves -255, and btnSearch_Click
        ' then exits.
        ShowData = -255

        ' Holds the "URI_DATA_NO-URI_MEI_SEQ" key of the previous row. A row with the same key is
        ' shown as a continuation of the line above it.
        Dim strMeiKey As String = "" '２行目以降は売上番号が繰返しになっている為チェック用の文字列

        Try
            ' Dropping all rows before setting the new count discards earlier cell text and
            ' colours, so nothing from a previous search is left behind.
            m_sht.RowCount = 0
            m_sht.Visible = True

            dt = m_ds.Tables(0)

            With m_sht


                .RowCount = 0
                .RowCount = dt.Rows.Count

                ' Every cell first gets the left-aligned text style, then the three quantity
                ' columns are switched to the numeric style. This runs only with at least one row;
                ' btnSearch_Click does not call ShowData for an empty result.
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT '文字列設定
                .Cells(0, enmCol_Henk.UriSur, .RowCount - 1, enmCol_Henk.UriSur).StyleName = C_STYLENAME_SUR
                .Cells(0, enmCol_Henk.HenkZan, .RowCount - 1, enmCol_Henk.HenkZan).StyleName = C_STYLENAME_SUR
                .Cells(0, enmCol_Henk.HenkSur, .RowCount - 1, enmCol_Henk.HenkSur).StyleName = C_STYLENAME_SUR

                For iCnt As Integer = 0 To dt.Rows.Count - 1
                    ' The hidden keys are written on every row, continuation rows included, so a
                    ' double click anywhere in a run still finds its sales data.
                    .Cells(iCnt, enmCol_Henk.UriDataNo).Text = dt.Rows(iCnt).Item("URI_DATA_NO").ToString
                    .Cells(iCnt, enmCol_Henk.UriMeiSeq).Text = dt.Rows(iCnt).Item("URI_MEI_SEQ").ToString
                    ' Rows are grouped only against the row just before them, so the query must
                    ' return rows with the same key next to each other. With keys 10-1, 10-1,
                    ' 10-2, rows 0 and 2 show the full line and row 1 shows only its return date
                    ' and quantity.
                    If strMeiKey = "" Or strMeiKey <> dt.Rows(iCnt).Item("URI_DATA_NO").ToString & "-" & dt.Rows(iCnt).Item("URI_MEI_SEQ").ToString Then
                        ' HEN_STATE_KBN 0 is unreturned and 1 is partly returned; any other value
                        ' is shown as fully returned. The state colour covers the HenState through
                        ' HenkZan columns.
                        If CInt(dt.Rows(iCnt).Item("HEN_STATE_KBN")) = 0 Then
                            .Cells(iCnt, enmCol_Henk.HenState).Text = "未返却"
                            .Cells(iCnt, enmCol_Henk.HenState, iCnt, enmCol_Henk.HenkZan).ForeColor = m_colorMiHen
                        ElseIf CInt(dt.Rows(iCnt).Item("HEN_STATE_KBN")) = 1 Then
                            .Cells(iCnt, enmCol_Henk.HenState).Text = "一部返却済"
                            .Cells(iCnt, enmCol_Henk.HenState, iCnt, enmCol_Henk.HenkZan).ForeColor = m_colorIchibuHen
                        Else
                            .Cells(iCnt, enmCol_Henk.HenState).Text = "全数返却済"
                            .Cells(iCnt, enmCol_Henk.HenState, iCnt, enmCol_Henk.HenkZan).ForeColor = m_colorAllHen
                        End If

                        .Cells(iCnt, enmCol_Henk.UriDenNo).Text = dt.Rows(iCnt).Item("DEN_NO").ToString
                        .Cells(iCnt, enmCol_Henk.LineNo).Value = CInt(dt.Rows(iCnt).Item("LINE_NO"))
                        .Cells(iCnt, enmCol_Henk.TokskCd).Text = dt.Rows(iCnt).Item("TOKSK_CD").ToString
                        .Cells(iCnt, enmCol_Henk.TokskRm).Text = dt.Rows(iCnt).Item("TOKSK_RM").ToString
                        .Cells(iCnt, enmCol_Henk.NounyuNm1).Text = dt.Rows(iCnt).Item("NOUNYU_NM1").ToString
                        .Cells(iCnt, enmCol_Henk.JigyouRm).Text = dt.Rows(iCnt).Item("JIGYOU_RM").ToString
                        .Cells(iCnt, enmCol_Henk.HaitYmd).Text = Com06_DayFmt(dt.Rows(iCnt).Item("HAIT_YMD").ToString)
                        .Cells(iCnt, enmCol_Henk.HaitKbnNm).Text = dt.Rows(iCnt).Item("HAIT_KBN_NM").ToString
                        .Cells(iCnt, enmCol_Henk.HinCd).Text = dt.Rows(iCnt).Item("HIN_CD").ToString
                        .Cells(iCnt, enmCol_Henk.HinNm1).Text = dt.Rows(iCnt).Item("HIN_NM1").ToString
                        .Cells(iCnt, enmCol_Henk.SoukoRm).Text = dt.Rows(iCnt).Item("SOUKO_RM").ToString
                        .Cells(iCnt, enmCol_Henk.HenkKbnNm).Text = dt.Rows(iCnt).Item("HENK_KBN_NM").ToString
                        .Cells(iCnt, enmCol_Henk.HenkYoteiYmd).Text = Com06_DayFmt(dt.Rows(iCnt).Item("HENK_YOTEI_YMD").ToString)
                        .Cells(iCnt, enmCol_Henk.UriSur).Value = CDec(dt.Rows(iCnt).Item("URI_SUR"))
                        .Cells(iCnt, enmCol_Henk.HenkZan).Value = CDec(dt.Rows(iCnt).Item("HENK_ZAN"))

                        ' A line is overdue when it is unreturned or partly returned, its planned
                        ' return date is before today, and quantity is still outstanding. The
                        ' warning colour then replaces the state colour. The date is compared as
                        ' text against today's yyyyMMdd, so the column must hold the same
                        ' eight-digit form.
                        If (CInt(dt.Rows(iCnt).Item("HEN_STATE_KBN")) = 0 Or CInt(dt.Rows(iCnt).Item("HEN_STATE_KBN")) = 1) _
                        And dt.Rows(iCnt).Item("HENK_YOTEI_YMD").ToString < Now.ToString("yyyyMMdd") _
                        And CDec(dt.Rows(iCnt).Item("HENK_ZAN")) > 0 Then
                            .Cells(iCnt, enmCol_Henk.HenState, iCnt, enmCol_Henk.HenkZan).ForeColor = m_colorKeikoku
                        End If
                    Else
                        ' Continuation rows clear the sales columns and take the m_colorMeiKo
                        ' background. HenState is left empty, which makes a double click on such a
                        ' row open return entry.
                        .Cells(iCnt, enmCol_Henk.HenState).Text = ""
                        .Cells(iCnt, enmCol_Henk.UriDenNo).Text = ""
                        .Cells(iCnt, enmCol_Henk.LineNo).Text = ""
                        .Cells(iCnt, enmCol_Henk.TokskCd).Text = ""
                        .Cells(iCnt, enmCol_Henk.TokskRm).Text = ""
                        .Cells(iCnt, enmCol_Henk.NounyuNm1).Text = ""
                        .Cells(iCnt, enmCol_Henk.JigyouRm).Text = ""
                        .Cells(iCnt, enmCol_Henk.HaitYmd).Text = ""
                        .Cells(iCnt, enmCol_Henk.HaitKbnNm).Text = ""
                        .Cells(iCnt, enmCol_Henk.HinCd).Text = ""
                        .Cells(iCnt, enmCol_Henk.HinNm1).Text = ""
                        .Cells(iCnt, enmCol_Henk.SoukoRm).Text = ""
                        .Cells(iCnt, enmCol_Henk.HenkKbnNm).Text = ""
                        .Cells(iCnt, enmCol_Henk.HenkYoteiYmd).Text = ""
                        .Cells(iCnt, enmCol_Henk.UriSur).Text = ""
                        .Cells(iCnt, enmCol_Henk.HenkZan).Text = ""

                        .Cells(iCnt, enmCol_Henk.HenState, iCnt, enmCol_Henk.HenkZan).BackColor = m_colorMeiKo
                    End If

                    ' Return date and quantity are filled on every row that has a return,
                    ' continuation rows included, so each return appears on its own line.
                    ' Unreturned lines blank them and use the m_colorMeiHenNashi background.
                    If CInt(dt.Rows(iCnt).Item("HEN_STATE_KBN")) = 0 Then
                        .Cells(iCnt, enmCol_Henk.HenkYmd).Text = ""
                        .Cells(iCnt, enmCol_Henk.HenkSur).Text = ""
                        .Cells(iCnt, enmCol_Henk.HenkYmd, iCnt, enmCol_Henk.HenkSur).BackColor = m_colorMeiHenNashi
                    Else
                        .Cells(iCnt, enmCol_Henk.HenkYmd).Text = Com06_DayFmt(dt.Rows(iCnt).Item("HENK_YMD").ToString)
                        .Cells(iCnt, enmCol_Henk.HenkSur).Value = CDec(dt.Rows(iCnt).Item("HENK_SUR"))
                    End If


                    'アライメント移植
                    .Cells(iCnt, enmCol_Henk.HenState).HorizontalAlignment = CellHorizontalAlignment.Left
                    .Cells(iCnt, enmCol_Henk.UriDenNo).HorizontalAlignment = CellHorizontalAlignment.Left
                    .Cells(iCnt, enmCol_Henk.LineNo).HorizontalAlignment = CellHorizontalAlignment.Right
                    .Cells(iCnt, enmCol_Henk.TokskCd).HorizontalAlignment = CellHorizontalAlignment.Left
                    .Cells(iCnt, enmCol_Henk.TokskRm).HorizontalAlignment = CellHorizontalAlignment.Left
                    .Cells(iCnt, enmCol_Henk.NounyuNm1).HorizontalAlignment = CellHorizontalAlignment.Left
                    .Cells(iCnt, enmCol_Henk.JigyouRm).HorizontalAlignment = CellHorizontalAlignment.Left
                    .Cells(iCnt, enmCol_Henk.HaitYmd).HorizontalAlignment = CellHorizontalAlignment.Center
                    .Cells(iCnt, enmCol_Henk.HaitKbnNm).HorizontalAlignment = CellHorizontalAlignment.Center
                    .Cells(iCnt, enmCol_Henk.HinCd).HorizontalAlignment = CellHorizontalAlignment.Left
                    .Cells(iCnt, enmCol_Henk.HinNm1).HorizontalAlignment = CellHorizontalAlignment.Left
                    .Cells(iCnt, enmCol_Henk.SoukoRm).HorizontalAlignment = CellHorizontalAlignment.Left
                    .Cells(iCnt, enmCol_Henk.HenkKbnNm).HorizontalAlignment = CellHorizontalAlignment.Center
                    .Cells(iCnt, enmCol_Henk.HenkYoteiYmd).HorizontalAlignment = CellHorizontalAlignment.Center
                    .Cells(iCnt, enmCol_Henk.UriSur).HorizontalAlignment = CellHorizontalAlignment.Right
                    .Cells(iCnt, enmCol_Henk.HenkZan).HorizontalAlignment = CellHorizontalAlignment.Right
                    .Cells(iCnt, enmCol_Henk.HenkYmd).HorizontalAlignment = CellHorizontalAlignment.Center
                    .Cells(iCnt, enmCol_Henk.HenkSur).HorizontalAlignment = CellHorizontalAlignment.Right

                    ' The key is updated at the end of each pass, so the next row is compared with
                    ' this one.
                    strMeiKey = dt.Rows(iCnt).Item("URI_DATA_NO").ToString & "-" & dt.Rows(iCnt).Item("URI_MEI_SEQ").ToString
                Next
            End With

            Call SubChangeMode(MyMode.Hyoji)

            '戻り値の設定（正常終了）
            ShowData = 0

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New StackTrace(True)
            strMsg = ex.Message & vbNewLine & vbNewLine & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & st.GetFrame(0).GetMethod.Name

        Finally
            'エラー時とエラーメッセージがある場合
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_HEN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function
    ''' <summary>
    ''' In every mode F5 to F9 and F11 stay out of use; only Hyoji enables F10, the print key. An
    ''' unknown mode shows a message, but m_mode is still updated.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim strMsg As String = ""
        Try
            Select Case PI_Mode
                Case MyMode.InitErr
                    '使用不可
                    Me.pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init
                    '初期処理正常終了
                    Me.pnl1.Visible = True
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    ' Init also sets focus, so after Load the cursor starts in the From date.
                    Me.ActiveControl = txtHenkYmdFr

                Case MyMode.Hyoji
                    '表示中
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    Me.spdMain.Visible = True
                    Me.ActiveControl = spdMain
                Case Else
                    strMsg = "入力パラメータが不正です。" & vbCrLf & _
                             "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"

            End Select

            ' 処理モード記憶
            m_mode = PI_Mode

        Catch ex As Exception
            ' 例外が発生した時の処理
            Dim st As StackTrace = New StackTrace(True)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            ' エラーがあればメッセージ表示
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_HEN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If
        End Try

    End Sub

    ''' <summary>
    ''' When To is less than From as text, To is set to From. A blank To also counts as less than
    ''' any non-blank From, so it gets filled as well.
    ''' </summary>
    Private Sub txtHenkYmdFr_Validated(sender As Object, e As EventArgs) Handles txtHenkYmdFr.Validated
        If Trim(Me.txtHenkYmdTo.Text) < Trim(Me.txtHenkYmdFr.Text) Then
            Me.txtHenkYmdTo.Text = Me.txtHenkYmdFr.Text
        End If
    End Sub

    ''' <summary>
    ''' ダブルクリック押下時に入力画面にジャンプ
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spdMain_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick
        Dim strErrMsg As String = ""
        Dim hwnd As IntPtr

        Try
            Dim ret As Integer
            Dim strCmdLine As String
            Dim UriDataNo As String
            Dim HenDataSEQ As String
            Dim pgId As String
            Dim exeNm As String
            Dim title As String
            Dim strUseTanmatu As String
            Dim strUsePgNm As String

            ' The state text in the clicked row picks the program. "未返却" opens sales entry for the
            ' sales data number; any other text, including a blank continuation row, opens return
            ' entry with the data number and line sequence.
            If m_sht.Cells(e.Row, enmCol_Henk.HenState).Text = "未返却" Then
                ' Without permission the handler returns silently, before the form is disabled.
                If FK01_Kengen_CanUse(m_nKyokaKbn_Uri) = False Then Exit Sub
                pgId = C_URI_PGID
                exeNm = m_exePath_Uri
                title = "売上入力"
                UriDataNo = spdMain.ActiveSheet.Cells(e.Row, enmCol_Henk.UriDataNo).Text.Trim()
                If UriDataNo = "" Then
                    'データ０件時
                    Exit Sub
                End If

                Me.Enabled = False
                Me.Cursor = Cursors.WaitCursor
                ' The command line is space-separated: company code, input user, terminal,
                ' terminal name, "0", "即時修正" and the sales data number. The return branch appends
                ' the line sequence as one more argument.
                strCmdLine = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName & " " & "0" & " " & "即時修正" & " " & UriDataNo
            Else
                If FK01_Kengen_CanUse(m_nKyokaKbn_Hen) = False Then Exit Sub
                pgId = C_HEN_PGID
                exeNm = m_exePath_Hen
                title = "返却入力"
                UriDataNo = spdMain.ActiveSheet.Cells(e.Row, enmCol_Henk.UriDataNo).Text.Trim()
                If UriDataNo = "" Then
                    'データ０件時
                    Exit Sub
                End If
                HenDataSEQ = spdMain.ActiveSheet.Cells(e.Row, enmCol_Henk.UriMeiSeq).Text.Trim()

                Me.Enabled = False
                Me.Cursor = Cursors.WaitCursor
                strCmdLine = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName & " " & "0" & " " & "即時修正" & " " & UriDataNo & " " & HenDataSEQ
            End If

            '連続起動防止(起動済画面が有れば終了)
            ret = FK01_FncCheckHyojiPG(pgId, hwnd, strErrMsg)
            If ret < 0 Then
                Exit Sub
            Else
                If ret = CInt(Com01Def.Com01Err.Inv) Then
                    Dim strMsg As String
                    strMsg = title & "は表示中です。先に閉じてください"
                    MessageBox.Show(strMsg, C_XLS_SHEET_NM_HEN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            End If

            'アクティブPG登録
            strUseTanmatu = ""
            strUsePgNm = ""
            ' A positive result means another terminal holds the program. That builds a message
            ' naming the holder; a negative result keeps the helper's own message.
            ret = FK01_FncEntry_PGID(pgId, strUseTanmatu, strUsePgNm, strErrMsg, False)
            If ret <> 0 Then
                If ret > 0 Then
                    strErrMsg = "他の端末で 『" & strUsePgNm & "』 が起動されているため、" & vbCrLf & _
                                "この端末で 『" & title & "』 を起動することはできません。"
                End If
                Exit Sub
            End If

            '起動---------------------------------
            Dim prc As Process = Process.Start(exeNm, strCmdLine)
            If prc Is Nothing Then
                strErrMsg = "プログラムの起動に失敗しました。" & vbCrLf & strErrMsg
                Exit Sub
            End If
            prc.Dispose()

            'プログラムタイトル出現待ち
            Dim intCnt As Integer = 0

            ' Polls every 100 ms until the new program has recorded a window handle in the active
            ' program table. Inv counts one miss, and after 51 misses (about five seconds) the
            ' wait ends with no message. Any other result ends the handler. The form stays
            ' disabled until Finally.
            Do
                System.Threading.Thread.Sleep(100)

                'ハンドルの取得(読込)
                ret = ReadPgHandle(pgId, strErrMsg)

                Select Case ret
                    Case 0  '起動済
                        Exit Do

                    Case CInt(Com01Def.Com01Err.Inv)
                        intCnt = intCnt + 1
                        If intCnt > 50 Then
                            Exit Do
                        End If

                    Case Else

                        Exit Sub
                End Select
            Loop

        Catch ex As Exception
            ' 例外が発生した時の処理
            Dim st As StackTrace = New StackTrace(True)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_HEN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns 0 when an active-program row with a nonzero HWND exists for this program, terminal
    ''' and company; Com01Err.Inv when there is none; and -255 with a message otherwise. The no-row
    ''' path sets no message, so polling shows nothing on each miss.
    ''' </summary>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As String
        Dim dsAcv As DataSet = Nothing
        Dim ret As Com01Def.Com01Err

        ReadPgHandle = -255

        Try
            'エラー初期化
            PO_ErrMsg = ""

            PI_PgId = Trim(PI_PgId)
            PO_ErrMsg = ""

            ' GoTo Err_Exit jumps to the label at the end of the Try block, so Finally still runs
            ' and shows any message.
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                GoTo Err_Exit
            End If

            strSQL = ""
            strSQL = strSQL & "SELECT HWND FROM C14_ACTIVE_PG "
            strSQL = strSQL & " WHERE"
            strSQL = strSQL & "   HWND <> 0 AND "
            ' Single quotes in each value are doubled before the value is placed in the SQL text
            ' literal.
            strSQL = strSQL & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSQL = strSQL & "   TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            strSQL = strSQL & "   KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            '取得
            dsAcv = New DataSet

            ' ExecuteAdapter returns a negative value on failure and Com01Err.Inv when no rows
            ' match.
            ret = gcnnMain.ExecuteAdapter(strSQL, dsAcv, "")
            If ret < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                GoTo Err_Exit
            End If

            If ret = Com01Def.Com01Err.Inv Then
                'データ無し
                ReadPgHandle = CInt(Com01Def.Com01Err.Inv)
                GoTo Err_Exit
            End If

            ReadPgHandle = 0
Err_Exit:
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace(True)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf + st.GetFrame(0).GetMethod.Name
        Finally
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, C_XLS_SHEET_NM_HEN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function
    ''' <summary>
    ''' The F5, F6, F8, F9 and F11 overrides are empty; SubChangeMode keeps those keys out of use in
    ''' every mode.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
    End Sub

    ''' <summary>
    ''' F6処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF6Syori()
    End Sub

    ''' <summary>
    ''' F8処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF8Syori()
    End Sub

    ''' <summary>
    ''' F9処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF9Syori()
    End Sub

    ''' <summary>
    ''' F10処理（印刷）
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF10Syori()

        ' Any message left here, including the one PrintCommon returns through strMsg, is shown
        ' from Finally once the default printer has been restored.
        Dim strMsg As String = ""

        Dim strPrinterNm As String '前回選択されたプリンタ名
        Dim bolNeedKin As Boolean 'メニューに設定されていた全幅プリンタに切り替えたかどうか

        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' Logs the same state list and filters as the search log, under the print operation.
            Dim strBuf As String = ""
            If chkMiHen.Checked Then
                strBuf = "未返却"
            End If
            If chkIchibuHen.Checked Then
                If strBuf <> "" Then
                    strBuf = strBuf & "・"
                End If
                strBuf = strBuf & "一部返却済"
            End If
            If chkAllHen.Checked Then
                If strBuf <> "" Then
                    strBuf = strBuf & "・"
                End If
                strBuf = strBuf & "全数返却済"
            End If
            Call FK01_WriteOpeLog("印刷", _
                                  "返却状況: " & strBuf & _
                                  ", 返却予定日: " & txtHenkYmdFr.Text & " ～ " & txtHenkYmdTo.Text & _
                                  ", 得意先コード: " & txtTokskCd.Text)

            '前回設定されていたプリンタ名の取得
            strPrinterNm = ""
            bolNeedKin = False
            ' Reads the printer saved under ZenkaiPrinterName. Com02_CheckWanPrinter returns it
            ' when it can be used, and otherwise returns "" with another usable printer in
            ' strWrkPrinter.
            Call Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", strPrinterNm)
            '前回選択プリンタチェック
            Dim strWrkPrinter As String = "" '使えるプリンタの名称
            strPrinterNm = Com02_CheckWanPrinter(strPrinterNm, strWrkPrinter, bolNeedKin)
            If strPrinterNm = "" Then
                strPrinterNm = strWrkPrinter
                ' With no usable printer, printing stops unless preview is on, because the preview
                ' can still open without a printer.
                If Not chkPreview.Checked And strPrinterNm = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & _
                                    "プリンタを設定してください", C_XLS_SHEET_NM_HEN, MessageBoxButtons.OK)
                    Exit Sub
                End If
            End If

            'デフォルトプリンタを切り替える 「*既定プリンター」をデバイス名で設定
            Call FK01_SetDefaultPrinter(strPrinterNm)

            'エクセルファイル出力実行
            If PrintCommon(False, strMsg) < 0 Then
                Exit Sub
            End If

            Dim prevu As FRM_COM01_Preview
            prevu = New FRM_COM01_Preview(C_XLS_SHEET_NM_HEN, gstrMyTmpDirNm & "\" & "返却一覧表", strPrinterNm, True)
            ' The finished document is taken from the report by the same sheet name that PrintData
            ' used to start the report.
            prevu.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM_HEN))
            ' With preview checked the user prints from the preview dialog; otherwise the document
            ' goes straight to strPrinterNm.
            If chkPreview.Checked Then
                prevu.ShowDialog(Me)
            Else
                '直接印刷
                prevu.PrintDirect()
            End If

            'プレビュー画面をDispose
            prevu.Dispose()
            prevu = Nothing

        Catch ex As Exception
            ' 例外が発生した時の処理
            Dim st As StackTrace = New StackTrace(True)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name

        Finally
            'デフォルトプリンタを元に戻す 「*既定プリンター」をデバイス名で設定
            Call FK01_SetDefaultPrinter(gstrDefaultPrinterNm)

            Try
                ' PrintCommon leaves its progress window open when PrintData fails, so it is
                ' closed here.
                If Not m_frmSyori Is Nothing Then
                    Call FK01_FncToTopGamen(Me.Handle, "")
                    '-----------------------------------------------------------------------------------------
                    ' 処理進捗状況画面を閉じる 
                    '-----------------------------------------------------------------------------------------
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_HEN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' F11処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF11Syori()
    End Sub

    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Shows no message itself. It returns -255 with the reason in PO_ErrMsg, and SubF10Syori
        ' shows that reason. The Err_Exit label sits after the Try, so both GoTo jumps skip
        ' closing the progress window.
        PrintCommon = -255
        Try
            Dim ret As Integer
            PO_ErrMsg = ""
            'デザインファイルのチェック
            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbNewLine & _
                            "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                GoTo Err_Exit
            End If

            '-----------------------------------------------------------------------------------------
            ' 処理進捗状況 画面の表示 
            '-----------------------------------------------------------------------------------------
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ出力中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            ' The first condition line marks each state ■ when its search flag was 1 and □ when it
            ' was 0. For example, flags 1, 0, 1 give "■未返却 □一部返却済 ■全数返却済 ".
            m_prtJoken.Length = 0
            If m_Joken.ChkMiHen = 0 Then
                m_prtJoken.Append("□未返却 ")
            Else
                m_prtJoken.Append("■未返却 ")
            End If
            If m_Joken.ChkIchibuHen = 0 Then
                m_prtJoken.Append("□一部返却済 ")
            Else
                m_prtJoken.Append("■一部返却済 ")
            End If
            If m_Joken.ChkAllHen = 0 Then
                m_prtJoken.Append("□全数返却済 ")
            Else
                m_prtJoken.Append("■全数返却済 ")
            End If
            m_prtJoken.Append(",返却予定日: " & Com06_DayFmt(m_Joken.HenkYmdFr) & "～" & Com06_DayFmt(m_Joken.HenkYmdTo) & " ")
            m_prtJoken.Append(",売上伝票No: " & m_Joken.UriDenNo & " ")
            m_prtJoken.Append(",伝票事業所: " & cboJigyou.Text & " ")
            m_prtJoken.Append(",営業担当者: " & lblTanRm.Text & " ")
            m_prtJoken.Append(",倉庫: " & lblSoukoRm.Text & " ")
            ' The second condition line takes customer, delivery name, item and item class
            ' straight from the current controls and labels.
            m_prtJoken2.Length = 0
            m_prtJoken2.Append("得意先: " & txtTokskCd.Text & " " & lblTokskRm.Text & " ")
            m_prtJoken2.Append(",納入先名: " & txtNounyuNm.Text & " を含む ")
            m_prtJoken2.Append(",商品: " & txtHinCd.Text & " " & lblHinRm.Text & " ")
            m_prtJoken2.Append("," & gstrHIN_BNR1 & ": " & lblHinBnrNm1.Text & " ")

            ' Layout values are copied into fields here. PrintData, KaiPage and PrintKeisen read
            ' only the fields, so this must run before PrintData.
            m_Design_StartRow = C_DSN_START_ROW
            m_Design_Rows = C_DSN_ROWS
            m_Design_Cols = C_DSN_COLS
            m_Design_PageRow = C_DSN_PAGEROW
            m_Design_ShtNm = C_XLS_SHEET_NM_HEN

            '-----------------------------------------------------------------------------------------
            ' 処理データ出力   
            '-----------------------------------------------------------------------------------------
            ret = PrintData(PI_ForExcel)
            ' PrintData has already shown its own message, so PO_ErrMsg stays empty on this path.
            If ret < 0 Then
                GoTo Err_Exit
            End If

            '----- 画面を最前面に表示する
            Call FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)

            '-----------------------------------------------------------------------------------------
            ' 処理進捗状況画面を閉じる 
            '-----------------------------------------------------------------------------------------
            m_frmSyori.Close()
            m_frmSyori = Nothing

            PrintCommon = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace(True)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf + st.GetFrame(0).GetMethod.Name
        End Try
Err_Exit:
        Exit Function
    End Function
    ''' <summary>
    ''' Writes every row of m_ds into the template one record at a time, breaking pages through
    ''' KaiPage and drawing borders through PrintKeisen. It returns 0 only when all rows are written
    ''' and the report is ended.
    ''' </summary>
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer
        Dim strErrMsg As String = ""
        Dim dt As DataTable
        Dim intOffset As Integer
        Dim RowIdx As Integer
        Dim strMeiKey As String = ""
        Dim strMeiRow As String = ""

        PrintData = -255

        Try
            dt = m_ds.Tables(0)

            With Me.XlsxReport1
                ' The progress bar maximum is the row count; each record advances it by one with
                ' CountUp(0).
                Call m_frmSyori.SetBarValue(dt.Rows.Count, 0, 0)
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm

                ' Starts the report from the template file named just above, in page mode, and
                ' opens page "1" of the design sheet.
                .Report.Start(ReportMode.R_PAGE, C_XLS_SHEET_NM_HEN)
                .Report.File()
                .Page.Start(m_Design_ShtNm, "1") 'ページスタート

                ' The first page's Repeat call and header cells here are repeated in KaiPage for
                ' each new page, so changes to the header must be made in both places.
                .Page.Repeat(1, m_Design_PageRow)
                .Cell("**会社コード").Value = gstrKaiCd
                .Cell("**会社略名").Value = gstrKaiRyk
                .Cell("**条件１").Value = m_prtJoken
                .Cell("**条件２").Value = m_prtJoken2
                .Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", DateTimeFormatInfo.InvariantInfo) & "作成"

                .Cell("**未返却").Value = "未返却文字色"
                .Cell("**未返却").Attr.FontColor = m_colorMiHen

                .Cell("**一部返却済").Value = "一部返却済文字色"
                .Cell("**一部返却済").Attr.FontColor = m_colorIchibuHen

                .Cell("**全数返却済").Value = "全数返却済文字色"
                .Cell("**全数返却済").Attr.FontColor = m_colorAllHen

                .Cell("**返却遅延").Value = "返却遅延文字色"
                .Cell("**返却遅延").Attr.FontColor = m_colorKeikoku

                ' Row offsets start at 0 on the first page, which puts the first record on sheet
                ' row 6.
                m_xlsOutRowCount = 0

                For RowIdx = 0 To dt.Rows.Count - 1

                    '指定行数超えたら改頁
                    Call KaiPage(False)

                    '出力位置を決定
                    intOffset = m_xlsOutRowCount

                    ' The quantity formats are applied to every record, continuation rows
                    ' included, before the values are written.
                    .Cell("**出荷数", 0, intOffset).Attr.Format = gstrFmtSurSyosuDisp
                    .Cell("**未返却数", 0, intOffset).Attr.Format = gstrFmtSurSyosuDisp
                    .Cell("**返却数", 0, intOffset).Attr.Format = gstrFmtSurSyosuDisp

                    ' Same grouping rule as ShowData: only the first record of each
                    ' "URI_DATA_NO-URI_MEI_SEQ" run prints the sales columns.
                    If strMeiKey = "" Or strMeiKey <> dt.Rows(RowIdx).Item("URI_DATA_NO").ToString & "-" & dt.Rows(RowIdx).Item("URI_MEI_SEQ").ToString Then
                        '基準行を決定
                        strMeiRow = CStr(C_DSN_START_ROW + intOffset)
                        If CInt(dt.Rows(RowIdx).Item("HEN_STATE_KBN")) = 0 Then
                            .Cell("**返却状況", 0, intOffset).Value = "未返却"
                            .Cell("B" & strMeiRow & ":Q" & strMeiRow).Attr.FontColor = m_colorMiHen
                        ElseIf CInt(dt.Rows(RowIdx).Item("HEN_STATE_KBN")) = 1 Then
                            .Cell("**返却状況", 0, intOffset).Value = "一部返却済"
                            .Cell("B" & strMeiRow & ":Q" & strMeiRow).Attr.FontColor = m_colorIchibuHen
                        Else
                            .Cell("**返却状況", 0, intOffset).Value = "全数返却済"
                            .Cell("B" & strMeiRow & ":Q" & strMeiRow).Attr.FontColor = m_colorAllHen
                        End If
                        .Cell("**売上伝票No", 0, intOffset).Value = dt.Rows(RowIdx).Item("DEN_NO")
                        .Cell("**行No", 0, intOffset).Value = CInt(dt.Rows(RowIdx).Item("LINE_NO"))
                        .Cell("**得意先コード", 0, intOffset).Value = dt.Rows(RowIdx).Item("TOKSK_CD")
                        .Cell("**得意先略名", 0, intOffset).Value = dt.Rows(RowIdx).Item("TOKSK_RM")
                        .Cell("**納入先名１", 0, intOffset).Value = dt.Rows(RowIdx).Item("NOUNYU_NM1")
                        If dt.Rows(RowIdx).Item("JIGYOU_RM").ToString.Trim = "" Then
                            .Cell("**事業所", 0, intOffset).Value = " " '空文字だとブラウザのクエスト文字になる
                        Else
                            .Cell("**事業所", 0, intOffset).Value = dt.Rows(RowIdx).Item("JIGYOU_RM").ToString
                        End If
                        .Cell("**納品日", 0, intOffset).Value = Com06_DayFmt(dt.Rows(RowIdx).Item("HAIT_YMD").ToString)
                        .Cell("**配区", 0, intOffset).Value = dt.Rows(RowIdx).Item("HAIT_KBN_NM").ToString
                        .Cell("**商品コード", 0, intOffset).Value = dt.Rows(RowIdx).Item("HIN_CD")
                        .Cell("**品名", 0, intOffset).Value = dt.Rows(RowIdx).Item("HIN_NM1")
                        If dt.Rows(RowIdx).Item("SOUKO_RM").ToString.Trim = "" Then
                            .Cell("**倉庫略名", 0, intOffset).Value = " " '空文字だとブラウザのクエスト文字になる
                        Else
                            .Cell("**倉庫略名", 0, intOffset).Value = dt.Rows(RowIdx).Item("SOUKO_RM").ToString
                        End If
                        .Cell("**返区", 0, intOffset).Value = dt.Rows(RowIdx).Item("HENK_KBN_NM")
                        .Cell("**返却予定日", 0, intOffset).Value = Com06_DayFmt(CStr(dt.Rows(RowIdx).Item("HENK_YOTEI_YMD")))
                        .Cell("**出荷数", 0, intOffset).Value = dt.Rows(RowIdx).Item("URI_SUR")
                        .Cell("**未返却数", 0, intOffset).Value = CDec(dt.Rows(RowIdx).Item("HENK_ZAN"))

                        ' Same overdue rule as the grid. The warning colour then replaces the
                        ' state colour across B:Q of this record.
                        If (CInt(dt.Rows(RowIdx).Item("HEN_STATE_KBN")) = 0 Or CInt(dt.Rows(RowIdx).Item("HEN_STATE_KBN")) = 1) And _
                            dt.Rows(RowIdx).Item("HENK_YOTEI_YMD").ToString < Now.ToString("yyyyMMdd") And _
                            CDec(dt.Rows(RowIdx).Item("HENK_ZAN")) > 0 Then
                            .Cell("B" & strMeiRow & ":Q" & strMeiRow).Attr.FontColor = m_colorKeikoku
                        End If
                    Else
                        ' Continuation records blank the sales columns and take the m_colorMeiKo
                        ' background across B:Q.
                        .Cell("**返却状況", 0, intOffset).Value = ""
                        .Cell("**売上伝票No", 0, intOffset).Value = ""
                        .Cell("**行No", 0, intOffset).Value = ""
                        .Cell("**得意先コード", 0, intOffset).Value = ""
                        .Cell("**得意先略名", 0, intOffset).Value = ""
                        .Cell("**納入先名１", 0, intOffset).Value = ""
                        .Cell("**事業所", 0, intOffset).Value = ""
                        .Cell("**納品日", 0, intOffset).Value = ""
                        .Cell("**配区", 0, intOffset).Value = ""
                        .Cell("**商品コード", 0, intOffset).Value = ""
                        .Cell("**品名", 0, intOffset).Value = ""
                        .Cell("**倉庫略名", 0, intOffset).Value = ""
                        .Cell("**返区", 0, intOffset).Value = ""
                        .Cell("**返却予定日", 0, intOffset).Value = ""
                        .Cell("**出荷数", 0, intOffset).Value = ""
                        .Cell("**未返却数", 0, intOffset).Value = ""
                        strMeiRow = CStr(C_DSN_START_ROW + intOffset)
                        .Cell("B" & strMeiRow & ":Q" & strMeiRow).Attr.BackColor = m_colorMeiKo
                    End If

                    ' Unreturned records leave the return date and quantity empty and shade R:S,
                    ' the two columns to the right of B:Q. Any other state prints the return on
                    ' every record.
                    If CInt(dt.Rows(RowIdx).Item("HEN_STATE_KBN")) = 0 Then
                        .Cell("**返却日", 0, intOffset).Value = ""
                        .Cell("**返却数", 0, intOffset).Value = ""
                        strMeiRow = CStr(C_DSN_START_ROW + intOffset)
                        .Cell("R" & strMeiRow & ":S" & strMeiRow).Attr.BackColor = m_colorMeiHenNashi
                    Else
                        .Cell("**返却日", 0, intOffset).Value = Com06_DayFmt(CStr(dt.Rows(RowIdx).Item("HENK_YMD")))
                        .Cell("**返却数", 0, intOffset).Value = dt.Rows(RowIdx).Item("HENK_SUR")
                    End If

                    'アライメント移植
                    .Cell("**返却状況", 0, intOffset).Attr.HorizontalAlignment = 21
                    .Cell("**売上伝票No", 0, intOffset).Attr.HorizontalAlignment = 21
                    .Cell("**行No", 0, intOffset).Attr.HorizontalAlignment = 23
                    .Cell("**得意先コード", 0, intOffset).Attr.HorizontalAlignment = 21
                    .Cell("**得意先略名", 0, intOffset).Attr.HorizontalAlignment = 21
                    .Cell("**納入先名１", 0, intOffset).Attr.HorizontalAlignment = 21
                    .Cell("**事業所", 0, intOffset).Attr.HorizontalAlignment = 21
                    .Cell("**納品日", 0, intOffset).Attr.HorizontalAlignment = 22
                    .Cell("**配区", 0, intOffset).Attr.HorizontalAlignment = 22
                    .Cell("**商品コード", 0, intOffset).Attr.HorizontalAlignment = 21
                    .Cell("**品名", 0, intOffset).Attr.HorizontalAlignment = 21
                    .Cell("**倉庫略名", 0, intOffset).Attr.HorizontalAlignment = 21
                    .Cell("**返区", 0, intOffset).Attr.HorizontalAlignment = 22
                    .Cell("**返却予定日", 0, intOffset).Attr.HorizontalAlignment = 22
                    .Cell("**出荷数", 0, intOffset).Attr.HorizontalAlignment = 23
                    .Cell("**未返却数", 0, intOffset).Attr.HorizontalAlignment = 23
                    .Cell("**返却日", 0, intOffset).Attr.HorizontalAlignment = 22
                    .Cell("**返却数", 0, intOffset).Attr.HorizontalAlignment = 23

                    '罫線出力
                    If PrintKeisen() < 0 Then
                        Exit Function
                    End If

                    '処理基準Excelセルの加算
                    m_xlsOutRowCount += m_Design_Rows

                    strMeiKey = dt.Rows(RowIdx).Item("URI_DATA_NO").ToString & "-" & dt.Rows(RowIdx).Item("URI_MEI_SEQ").ToString

                    '----- 中断ボタンがクリックされていたら終了
                    '-----------------------------------------------------------------------------------------
                    ' 処理進捗状況 画面の 進捗状況設定 
                    '-----------------------------------------------------------------------------------------
                    Call m_frmSyori.CountUp(0)
                    'プログレスバーの描画を実行。
                    Application.DoEvents()
                    '処理中止ボタンが押された時に処理を中断する。
                    If m_frmSyori.CancelClicked = True Then
                        ' A cancel click ends the report early with -255, and the partial document
                        ' is not previewed.
                        strErrMsg = "処理を中止しました。"
                        Exit Function
                    End If
                Next

                'ページエンド
                .Page.End()
                .Report.End()
            End With
            PrintData = 0
        Catch ex As Exception
            Dim st As StackTrace = New StackTrace(True)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf + st.GetFrame(0).GetMethod.Name
        Finally
            Try
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception
            End Try
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_HEN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function
    ''' <summary>
    ''' Returns True when it started a new page. A break happens when forced, when the next record's
    ''' start row reaches m_Design_PageRow, or when its last row would pass that row. With one-row
    ''' records, offset 54 gives 6 + 54 = 60, so the 55th record starts a new page at offset 0.
    ''' </summary>
    Private Function KaiPage(ByVal PI_MustKaiPage As Boolean) As Boolean
        Dim RngRow As Integer

        KaiPage = False

        RngRow = m_Design_StartRow + m_xlsOutRowCount '（ブラウザ上）基準記載行数を求める

        With XlsxReport1
            If PI_MustKaiPage = True Or RngRow >= m_Design_PageRow Or RngRow + (m_Design_Rows - 1) > m_Design_PageRow Then
                ' A new page gets the same header cells as the first page in PrintData, and the
                ' offset is reset so the next record goes back to row 6.
                .Page.Next(True)
                .Page.Repeat(1, m_Design_PageRow)
                .Cell("**会社コード").Value = gstrKaiCd
                .Cell("**会社略名").Value = gstrKaiRyk
                .Cell("**条件１").Value = m_prtJoken
                .Cell("**条件２").Value = m_prtJoken2
                .Cell("**作成日").Value = Now.ToString("yyyy/MM/dd", DateTimeFormatInfo.InvariantInfo) & "作成"

                .Cell("**未返却").Value = "未返却文字色"
                .Cell("**未返却").Attr.FontColor = m_colorMiHen

                .Cell("**一部返却済").Value = "一部返却済文字色"
                .Cell("**一部返却済").Attr.FontColor = m_colorIchibuHen

                .Cell("**全数返却済").Value = "全数返却済文字色"
                .Cell("**全数返却済").Attr.FontColor = m_colorAllHen

                .Cell("**返却遅延").Value = "返却遅延文字色"
                .Cell("**返却遅延").Attr.FontColor = m_colorKeikoku


                m_xlsOutRowCount = 0

                KaiPage = True

            End If

        End With

    End Function
    ''' <summary>
    ''' 罫線の出力
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function PrintKeisen() As Integer
        Dim strErrMsg As String = ""
        PrintKeisen = -255

        Try
            With Me.XlsxReport1
                Dim LineStyle As AdvanceSoftware.VBReport.BorderStyle = AdvanceSoftware.VBReport.BorderStyle.Thin  ' 罫線の種類
                Dim KeisenCol As Integer = 1                     ' 罫線出力開始列インデックス値
                ' Border positions are 0-based. Offset 0 gives row index 5, sheet row 6, and
                ' columns 1 to 18 span B through S, the full width of one record.
                Dim KeisenRow As Integer = (m_Design_StartRow + m_xlsOutRowCount) - 1  ' 罫線出力開始行インデックス値
                Dim KeisenColMax As Integer = KeisenCol + (m_Design_Cols - 1)                  ' 罫線出力終了列インデックス値
                Dim KeisenRowMax As Integer = KeisenRow + (m_Design_Rows - 1)       ' 罫線出力終了行インデックス値

                ' 罫線(外枠付き)
                .Pos(KeisenCol, KeisenRow, KeisenColMax, KeisenRowMax).Attr.LineRight(LineStyle, xlColor.Black)      ' 右                    
                ' Thin black lines are drawn on the top, bottom, left and right of the record
                ' block, plus right-hand lines over the whole block.
                .Pos(KeisenCol, KeisenRow, KeisenColMax, KeisenRow).Attr.LineTop(LineStyle, xlColor.Black)         ' 上
                .Pos(KeisenCol, KeisenRowMax, KeisenColMax, KeisenRowMax).Attr.LineBottom(LineStyle, xlColor.Black)    ' 下
                .Pos(KeisenCol, KeisenRow, KeisenCol, KeisenRowMax).Attr.LineLeft(LineStyle, xlColor.Black)       ' 左
                .Pos(KeisenColMax, KeisenRow, KeisenColMax, KeisenRowMax).Attr.LineRight(LineStyle, xlColor.Black)      ' 右
            End With

            PrintKeisen = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace(True)
            strErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf + st.GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_XLS_SHEET_NM_HEN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function
    ''' <summary>
    ''' Report errors raised by XlsxReport1 are passed on to Com02_JudgeVBReportError.
    ''' </summary>
    Private Sub XlsxReport1_Error(sender As Object, e As ReportErrorEventArgs) Handles XlsxReport1.Error
        Call Com02_JudgeVBReportError(Me.XlsxReport1, e)
    End Sub

#Region "売上伝票番号"

    ''' <summary>
    ''' 検索画面をドロップダウンから起動する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtUriDenNo_DropDownOpen(ByVal sender As Object, ByVal e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles txtUriDenNo.DropDownOpening
        ' The dropdown is cancelled and handled as an F4 key press, so the mouse and the keyboard
        ' open the same search dialog.
        e.Cancel = True
        Call txtUriDenNo_KeyDown(sender, New System.Windows.Forms.KeyEventArgs(Keys.F4))
    End Sub
    Private Sub txtUriDenNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUriDenNo.KeyDown
        Dim strMsg As String = ""

        Try
            Dim txt As Ctl_GcColorText = DirectCast(sender, Ctl_GcColorText)
            ' A read-only box ignores the keys, so no search dialog opens.
            If txt.ReadOnly Then Exit Sub

            Dim ListFK03Uri As New List(Of FK03Uri.gtypFK03Uri)

            Select Case e.KeyCode
                ' Space and F4 are marked handled so the space is not typed into the box. When the
                ' search dialog returns 0, the slip number of the first chosen entry replaces the
                ' text.
                Case Keys.Space, Keys.F4
                    e.Handled = True

                    If FK03Uri.ShowSansyo(Me, ListFK03Uri, FK03Uri.genmFK03InitialCond_KeijoFl.Any, False, False, FK03Uri.genmFK03UriInitialCond_LogData.OutOfUse) = 0 Then
                        txt.Text = ListFK03Uri(0).DEN_NO
                    End If

            End Select
        Catch ex As Exception
            ' 例外が発生した時の処理
            Dim st As StackTrace = New StackTrace(True)
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            ' エラーがあればメッセージ表示
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_HEN, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' One handler serves all four colour labels. The dialog starts from the clicked label's
    ''' colour, and OK changes only that label. All four colour fields are then re-read from the
    ''' labels, so the next ShowData or PrintData uses the new colours, and FormClosing saves them.
    ''' </summary>
    Private Sub lblColorMihen_Click(sender As Object, e As EventArgs) Handles lblColorKeikoku.Click, lblColorMihen.Click, lblColorAllhen.Click, lblColorIchibuhen.Click
        Dim Lbl As Label = DirectCast(sender, Label)
        Dim colDialog As ColorDialog = New ColorDialog()

        colDialog.Color = Lbl.BackColor

        If colDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

            Lbl.BackColor = colDialog.Color
        End If
        m_colorMiHen = lblColorMihen.BackColor
        m_colorIchibuHen = lblColorIchibuhen.BackColor
        m_colorAllHen = lblColorAllhen.BackColor
        m_colorKeikoku = lblColorKeikoku.BackColor

    End Sub

    Private Sub Label12_Click(sender As Object, e As EventArgs) Handles Label12.Click

    End Sub

    Private Sub Label13_Click(sender As Object, e As EventArgs) Handles Label13.Click

    End Sub

    Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs) Handles Panel1.Paint

    End Sub

    Private Sub Label15_Click(sender As Object, e As EventArgs) Handles Label15.Click

    End Sub
End Class
