' Windows form for looking up an inbound/outbound slip and browsing every saved state of it: the
' log headers and bodies in the DR41/DR42 tables, oldest first, followed by the live record from
' D41/D42. The user picks a slip in txtDenNo, either by typing a number that the Validating
' handler resolves or by choosing one in the FK03Nsk lookup, and that fills m_nDataNo.
' SubModeRirekiDsp then clears the old state and fills m_Rireki through CheckInputAndLoadHistory
' and the Read_* functions; RefreshRireki paints the entry at m_nRirekiPos into the header labels
' and into a spread that uses two rows per detail line. The navigation buttons and the Ctrl+arrow
' keys only move m_nRirekiPos and repaint. When a data number is passed as the third start-up
' argument, SubModeQuickDsp shows that single record without navigation instead. The constructor
' must fill m_SpdInfo before Load sets up the spread, and SubChangeMode keeps panel visibility and
' the F6 button in step with m_Mode.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.CalcEngine
Imports FarPoint.Win
Imports System.Data.SqlClient
Imports FarPoint.Win.Spread.Model
Imports System.ComponentModel
Imports System.Reflection
Imports Microsoft.VisualBasic.CompilerServices
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports GrapeCity.Win.Editors.Fields.Events
Imports SpdComm2
Imports System.Text

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class InboundHistoryForm
    Inherits FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Releases the designer container only on an explicit Dispose call (disposing True), then
        ' always passes on to the base form's Dispose.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Ani_ProgressRev1 As Ani_ProgressRev
    Friend WithEvents grpKey As System.Windows.Forms.GroupBox
    Friend WithEvents pnlKey As System.Windows.Forms.Panel
    Friend WithEvents lblDenNo_Title As System.Windows.Forms.Label
    Friend WithEvents txtDenNo As Ctl_GcColorText
    Friend WithEvents grpHd As System.Windows.Forms.GroupBox
    Friend WithEvents pnlHd As System.Windows.Forms.Panel
    Friend WithEvents pnlHdLine_1 As System.Windows.Forms.Panel
    Friend WithEvents lblDenYmd_Title As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_2 As System.Windows.Forms.Panel
    Friend WithEvents lblTanRm As System.Windows.Forms.Label
    Friend WithEvents lblTanto_Title As System.Windows.Forms.Label
    Friend WithEvents lblJigyouRm As System.Windows.Forms.Label
    Friend WithEvents lblJigyou_Title As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_3 As System.Windows.Forms.Panel
    Friend WithEvents lblTekiyou_Title As System.Windows.Forms.Label
    Friend WithEvents pnlSetumei As System.Windows.Forms.Panel
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents grpBd As System.Windows.Forms.GroupBox
    Friend WithEvents pnlBd_Total As System.Windows.Forms.Panel
    Friend WithEvents lblGokeiSur As System.Windows.Forms.Label
    Friend WithEvents lblSurSum_Title As System.Windows.Forms.Label
    Friend WithEvents pnlBd_Spd As System.Windows.Forms.Panel
    Friend WithEvents spreadView As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Main As FarPoint.Win.Spread.SheetView
    Friend WithEvents pnlRireki As System.Windows.Forms.Panel
    Friend WithEvents btnMoveFirst As System.Windows.Forms.Button
    Friend WithEvents btnMovePrevious As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblRirekiPos As System.Windows.Forms.Label
    Friend WithEvents lblInpManRm As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblRirekiCnt As System.Windows.Forms.Label
    Friend WithEvents lblLogFl As System.Windows.Forms.Label
    Friend WithEvents lblMntYmd As System.Windows.Forms.Label
    Friend WithEvents btnMoveLast As System.Windows.Forms.Button
    Friend WithEvents btnMoveNext As System.Windows.Forms.Button
    Friend WithEvents lblNyuSoukoCd As Label
    Friend WithEvents lblDenYmd As Label
    Friend WithEvents lblTanCd As Label
    Friend WithEvents lblTekiNm2 As Label
    Friend WithEvents lblTekiNm1 As Label
    Friend WithEvents lblTekiCd As Label
    Friend WithEvents lblNotice As Label
    Friend WithEvents lblJyuNo As Label
    Friend WithEvents lblJyuNo_Title As Label
    Friend WithEvents lblNyuSoukoRm As Label
    Friend WithEvents lblNyuSouko_Title As Label
    Friend WithEvents lblSyuSoukoRm As Label
    Friend WithEvents lblSyuSouko_Title As Label
    Friend WithEvents lblSyoriKbn As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents lblSyuSoukoCd As Label
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents lblMntPgId As Label
    Friend WithEvents lblMntPcNm As Label

    '***********************************************************
    '** 定数定義
    '***********************************************************
    '***スプレッド 列スタイル定数
    '----------------------------------------------------------------
    Private Const C_SPD_DANSUU_ONELINE As Integer = 2

    '--------------------------------------------------
    'スプレッド列 スタイル定数
    '--------------------------------------------------
    Private Const C_STYLENAME_CHK As String = "styChk"
    ''' <summary>
    ''' Style names that SpdMakeNamedStyle registers on spd1 and that SetSpdInfo refers to by name,
    ''' so both sides must keep using these constants.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_MID As String = "styTextMid"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_YMD As String = "styYmd"
    Private Const C_STYLENAME_KIN As String = "styKin"
    Private Const C_STYLENAME_INTEGER As String = "styNum"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_JUR As String = "styJur"
    Private Const C_STYLENAME_TANKA As String = "styTanka"


    '----------------------------------------------------------------
    '★スプレッド定義体(「Spread共通クラス」が定義する変数)
    '----------------------------------------------------------------
    Private m_SpdInfo As SpdComm2.gtypSpdInfo

    '行背景色

    '***********************************************************
    '** グローバル変数宣言
    '***********************************************************
    '▼モード設定
    Private m_Mode As MyMode

    '伝票番号の自動採番を使用するか

    '▼各種ID(連続性を保つため、データ取得を行った場合のみ値が入る→他処理を経ても値を保持する)


    '▼呼出元ハンドル

    '▼履歴用
    Private m_nRirekiPos As Integer

    '▼書体
    Private m_fntBold As System.Drawing.Font
    ''' <summary>
    ''' Both fonts are built in Load from the First button's font, and RefreshRireki swaps them onto
    ''' the four navigation buttons.
    ''' </summary>
    Private m_fntUnBold As System.Drawing.Font

    '**************************************************************************
    '** イベントの定義
    '  履歴表示で描画が完了後に発生
    '**************************************************************************
    Public Event AfterBgwKick As AfterBgwKickEventHandler



#Region "定数・変数定義"

    'スプレッドシート関連
    Private m_SpdRowBakcColor_Upper As Color = gcolorLightBlue           '行背景色（上行）
    ''' <summary>
    ''' Back colour of the lower sheet row of each two-row detail record; SpdResizeRowCount gives
    ''' the upper row m_SpdRowBakcColor_Upper when it adds rows.
    ''' </summary>
    Private m_SpdRowBakcColor_Lower As Color = Color.White               '行背景色（下行）

    ''' <summary>連続でエンターキー処理を行っているか示します。</summary>
    Private m_bAutoDenpyoBox As Boolean = False

    ''' <summary>
    ''' Data number of the chosen slip; 0 means none. It is set by the lookup, by Validating or by
    ''' the quick-display argument, and it, not the text in txtDenNo, decides which records
    ''' CheckInputAndLoadHistory and ErrCheck_QuickDsp read.
    ''' </summary>
    Private m_nDataNo As Integer = 0
    ''' <summary>
    ''' Window handle of the calling screen, taken from the second start-up argument; 0 means none,
    ''' and only a non-zero value makes FormClosing return to that window.
    ''' </summary>
    Private m_Yobidasimoto_Handle As Integer = 0
    ''' <summary>
    ''' Every state of the chosen slip in display order: log entries oldest first by MNT_YMD, then
    ''' the live record appended last unless CheckInputAndLoadHistory drops it as a duplicate.
    ''' m_nRirekiPos indexes into this list, and HensuuClear_On_DataInput empties it before each
    ''' load.
    ''' </summary>
    Private m_Rireki As New List(Of HeaderRecord)


    ''' <summary>
    ''' イベントの発生
    ''' </summary>
    Public Sub RaiseEvent_AfterBgwKick()
        ' Raises AfterBgwKick with this form as the sender.
        RaiseEvent AfterBgwKick(Me)
    End Sub
#End Region

#Region "画面起動"

    ''' <summary>
    ''' Prepares everything Load depends on: control properties, then the named cell styles, then
    ''' the layout table m_SpdInfo through SetSpdInfo. Load's DispSetting_By_DenpyoKinou and
    ''' SpdInitialize read m_SpdInfo, so this order must hold. Any failure leaves text in ErMsg,
    ''' which the Finally block shows before setting DialogResult to Abort.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim ErMsg As String = ""

        Try
            Me.Text = lblFrmTitle.Text
            lblSetumei.Text = ""

            '項目名並びに桁数値等の属性を設定
            SetNrmCtlProperty()

            ' A failed style registration leaves the Try early, and ErMsg already holds the
            ' helper's message, so the Finally block still reports it. Any error text that
            ' SetSpdInfo leaves in ErMsg is reported the same way.
            If SpdMakeNamedStyle(ErMsg) <> Com01Def.Com01Err.Ok Then Exit Sub

            'スプレッドな項目の定義
            SetSpdInfo(ErMsg)

        Catch ex As Exception

            ' GetFrame(0) is the frame of the method running the Catch, so the message ends with
            ' this type and method name rather than the place the exception was thrown; every
            ' handler in this form builds its messages this way.
            Dim StFrame As StackFrame = New StackTrace().GetFrame(0)
            ErMsg = ex.Message & vbCrLf & vbCrLf &
                    StFrame.GetMethod().ReflectedType.ToString & vbCrLf &
                    StFrame.GetMethod().Name

        Finally
            If ErMsg <> "" Then                                             'エラー有り時
                MessageBox.Show(ErMsg, "入出庫更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

#End Region



#Region "定数・変数"
    'スプレッド用スタイル名定数

    Friend WithEvents spd1 As FarPoint.Win.Spread.FpSpread

#End Region


#Region "フォームロード、画面終了"

    ''' <summary>
    ''' Runs start-up in a fixed order, and each step returns non-zero to stop: register this
    ''' program as active, set the shortcut keys, caption the KIKAKU column, shrink the header
    ''' panel, set up the spread, restore the window position, build the fonts, blank the key labels
    ''' and enter the start mode. If a step stops early or throws, bInitComplete stays False and the
    ''' Finally block switches to InitErr mode, which hides every input group.
    ''' </summary>
    Private Sub FRM_DR41_001_Load(sender As Object, e As System.EventArgs) _
    Handles MyBase.Load
        Dim strErrMsg As String = ""
        Dim strRegKey As String = ""
        Dim bInitComplete As Boolean = False

        Try
            ' A negative result ends Load here and the screen falls into InitErr mode; a message
            ' appears only if the call filled strErrMsg.
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strErrMsg) < 0 Then
                Exit Sub
            End If


            'ショートカットキー設定
            If SetShortcutsAll(strErrMsg) <> 0 Then Exit Sub

            '----------------------------------------------
            '伝票機能によってファンクションキーの表示制御
            '----------------------------------------------
            If DispSetting_By_DenpyoKinou(strErrMsg) <> 0 Then Exit Sub


            '----------------------------------
            'ヘッダーパネル縮小
            '----------------------------------
            If ShrinkHeaderPanel(strErrMsg) <> 0 Then Exit Sub

            '--- Spreadの設定を行う
            If SpdInitialize(strErrMsg) <> 0 Then Exit Sub

            '----------------------------------
            '画面表示位置の復元
            '----------------------------------
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strRegKey) = 0 Then
                ' Each saved value is applied only if the INI read returns 0 and the text is
                ' numeric, so a missing or damaged entry keeps the designer default.
                If IsNumeric(strRegKey) Then
                    Select Case CInt(strRegKey)
                        ' A form that was saved while minimized reopens in its default state, with
                        ' no saved position or size applied.
                        Case FormWindowState.Minimized
                            '最小化の場合は最小化しない
                        Case FormWindowState.Maximized
                            Me.WindowState = FormWindowState.Maximized
                        ' Normal state: position and size are restored key by key. For example, a
                        ' valid GamenLeft with a missing GamenTop moves the form sideways only.
                        Case Else
                            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strRegKey) = 0 Then
                                If IsNumeric(strRegKey) Then Me.Left = CInt(strRegKey)
                            End If
                            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strRegKey) = 0 Then
                                If IsNumeric(strRegKey) Then Me.Top = CInt(strRegKey)
                            End If
                            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strRegKey) = 0 Then
                                If IsNumeric(strRegKey) Then Me.Width = CInt(strRegKey)
                            End If
                            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strRegKey) = 0 Then
                                If IsNumeric(strRegKey) Then Me.Height = CInt(strRegKey)
                            End If
                    End Select
                End If
            End If

            '----------------------------------
            '更新処理に関する設定
            '----------------------------------

            m_fntBold = New System.Drawing.Font(btnMoveFirst.Font, btnMoveFirst.Font.Style Or System.Drawing.FontStyle.Bold)
            m_fntUnBold = New System.Drawing.Font(btnMoveFirst.Font, btnMoveFirst.Font.Style Xor System.Drawing.FontStyle.Bold)

            'フッター部
            m_nDataNo = 0

            txtDenNo.Text = ""

            lblSyoriKbn.Text = ""
            ChangeSoukoVisible("")
            lblNyuSoukoCd.Text = ""
            lblNyuSoukoRm.Text = ""
            lblSyuSoukoCd.Text = ""
            lblSyuSoukoRm.Text = ""
            ' 起動引数: 呼出元ハンドル、データNo（あればクイック表示）
            If FK01.gstrAddParam.Length >= 2 AndAlso IsNumeric(FK01.gstrAddParam(1)) Then m_Yobidasimoto_Handle = CInt(FK01.gstrAddParam(1))
            ' A numeric third argument opens quick display of that data number straight away and
            ' logs the viewed slip. The log line uses txtDenNo and lblSyoriKbn as SubModeQuickDsp
            ' left them, and both are still blank from the resets above if it failed.
            If FK01.gstrAddParam.Length >= 3 AndAlso IsNumeric(FK01.gstrAddParam(2)) Then
                SubModeQuickDsp(CInt(FK01.gstrAddParam(2)))
                FK01.FK01_WriteOpeLog("表示", "入出庫No: " & txtDenNo.Text & ", 処理区分: " & lblSyoriKbn.Text)
            Else
                ' Without a data number the screen starts at slip-number entry.
                SubModeKeyInp()
            End If

            ' Set only after every step above has passed; the Finally block uses it to decide
            ' whether to fall back to InitErr.
            bInitComplete = True

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message() & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        Finally
            If bInitComplete = False Then
                Call SubChangeMode(MyMode.InitErr)
            End If

            If strErrMsg <> "" Then
                Me.Show()
                MessageBox.Show(strErrMsg, "入出庫更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 選択日画面Enableフラグが変更されたとき、カーソルを制御します。
    ''' ※ロード中にでEnable=Falseにしないと、ロード中にもかかわらずマウス操作を有効にしてしまうため。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FRM_DR41_001_EnabledChanged(sender As Object, e As System.EventArgs) _
    Handles Me.EnabledChanged
        ' SubModeRirekiDsp and SubModeQuickDsp disable the form around their loads. This handler
        ' turns that into a wait cursor plus the progress animation and restores both when the
        ' form is enabled again.
        If Me.Enabled = True Then
            'カーソル表示を通常に
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            'カーソル表示を待機中に
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If
    End Sub

    ''' <summary>
    ''' Ctrl+Up, Ctrl+Left, Ctrl+Right and Ctrl+Down act as the First, Previous, Next and Last
    ''' buttons, but only while the matching button is enabled. The button takes focus first, so its
    ''' GotFocus help text appears before the move runs.
    ''' </summary>
    Private Sub FRM_DR41_001_KeyDown(sender As Object, e As KeyEventArgs) _
    Handles Me.KeyDown
        '現在有効になっている中で最も上位にあるコントロールにイベントが渡ってくるので
        'キー入力を一括制御する場合はフォームでキーイベントを捕捉します。

        Select Case e.KeyCode
            Case Keys.Up
                If e.Control And btnMoveFirst.Enabled Then
                    e.Handled = True
                    btnMoveFirst.Focus()
                    Call SubMoveBtnSyori(btnMoveFirst)
                End If
            Case Keys.Left
                If e.Control And btnMovePrevious.Enabled Then
                    e.Handled = True
                    btnMovePrevious.Focus()
                    Call SubMoveBtnSyori(btnMovePrevious)
                End If
            Case Keys.Right
                If e.Control And btnMoveNext.Enabled Then
                    e.Handled = True
                    btnMoveNext.Focus()
                    Call SubMoveBtnSyori(btnMoveNext)
                End If
            Case Keys.Down
                If e.Control And btnMoveLast.Enabled Then
                    e.Handled = True
                    btnMoveLast.Focus()
                    Call SubMoveBtnSyori(btnMoveLast)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Closing is never blocked. The operation log, the lookup shutdown, saving the window state,
    ''' position and size to the program's INI file, and the return to the calling screen all sit in
    ''' one Try whose exceptions are swallowed. Position and size are saved even when the form is
    ''' maximized, but Load applies them only when the saved state is normal.
    ''' </summary>
    Private Sub FRM_DR41_001_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) _
    Handles Me.FormClosing
        Try
            FK01.FK01_WriteOpeLog("終了", "")
            Dim errMsgOnCloseing As String = "" '終了時エラーが発生しても終了します(前に警告を出しています)

            'sansyo終了
            FK03Nsk.EndSansyo()

            '画面表示位置の保存
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CInt(Me.WindowState))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left.ToString)
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top.ToString)
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width.ToString)
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height.ToString)


            '呼び出し元が伝票選択画面の場合は、伝票選択後に直接呼び出し元へ遷移する
            If m_Yobidasimoto_Handle <> 0 Then
                FK01.FK01_FncToTopGamenEx(CType(m_Yobidasimoto_Handle, IntPtr), errMsgOnCloseing)
            End If

        Catch oExcept As Exception
            '何もせず終了

        End Try

    End Sub

    ''' <summary>
    ''' The side-button dropdown never opens. The request is turned into the same F4 handling as the
    ''' keyboard, which shows the FK03Nsk slip lookup.
    ''' </summary>
    Private Sub NrmCtrl_DropDownOpening(sender As Object, e As DropDownOpeningEventArgs) _
    Handles txtDenNo.DropDownOpening
        'ドロップダウンメニューを表示しない
        e.Cancel = True
        Dim oKeyEventArgs As New KeyEventArgs(Keys.F4)
        If CType(sender, Control).Name = txtDenNo.Name Then
            Call txtDenNo_KeyDown(sender, oKeyEventArgs)
        End If
    End Sub

    ''' <summary>
    ''' The slip box, the navigation buttons and the function buttons share this handler, so the
    ''' help line always describes the control that has focus.
    ''' </summary>
    Private Sub NrmCtl_GotFocus(sender As Object, e As System.EventArgs) _
    Handles txtDenNo.GotFocus, btnMoveFirst.GotFocus, btnMovePrevious.GotFocus, btnMoveLast.GotFocus, btnMoveNext.GotFocus, btnF5.GotFocus, btnF6.GotFocus, btnF7.GotFocus, btnF8.GotFocus, btnF9.GotFocus, btnF10.GotFocus, btnF11.GotFocus, btnF12.GotFocus
        ShowSetumei(CType(sender, Control).Name, -1, -1)
    End Sub

    ''' <summary>
    ''' While the control's own dropdown is closed, Enter moves focus to the next control in tab
    ''' order and Shift+Enter to the previous one; the sender's TabStop value is passed as the
    ''' tab-stop-only flag.
    ''' </summary>
    Private Sub NrmCtl_KeyDown(sender As Object, e As KeyEventArgs)
        If CtlDef.GetCustomControlIsDroppedDown(sender) = False Then
            Select Case e.KeyCode
                Case Keys.Enter
                    e.Handled = True
                    '他のコントロールと同様の Enter キーによるフォーカス操作を有効化
                    Me.SelectNextControl(CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True, True)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Only the full-width space character is intercepted here; every other character, including
    ''' the half-width space, is left to the control's normal handling.
    ''' </summary>
    Private Sub txtNrmCtrl_KeyPress(sender As Object, e As KeyPressEventArgs) _
    Handles txtDenNo.KeyPress
        'スペースキーだとトリガーイベントをコールしてしまいドロップダウンウィンドウが開かれてしまう(バグ扱い)。
        '暫定処置としてトリガーイベントを発生せずに他のウィンドウを開くがi操作が認識しないような特殊なキーに差し替えている

        '全角スペース
        If CStr(e.KeyChar) = ChrW(&H3000) Then
            'イベントを伝搬せずウィンドウを開く
            e.Handled = True
            Dim oKeyEventArgs As New KeyEventArgs(Keys.Space)
            If CType(sender, Control).Name = txtDenNo.Name Then
                Call txtDenNo_KeyDown(sender, oKeyEventArgs)
            End If
        End If
    End Sub


    ''' <summary>
    ''' A slip can be picked in two ways. F4 or Space opens the FK03Nsk lookup with log data
    ''' included; on a selection, the first selected entry is copied into the key area and history
    ''' is shown at once. Enter first runs the same validation as leaving the box, opens the lookup
    ''' only if the box is still blank, and then shows history whenever a slip number is present.
    ''' m_bAutoDenpyoBox records whether the slip came from the lookup, so that F6 can reopen it.
    ''' </summary>
    Private Sub txtDenNo_KeyDown(sender As Object, e As KeyEventArgs) _
    Handles txtDenNo.KeyDown
        Dim lstgtypFK03Nsk As New List(Of FK03Nsk.gtypFK03Nsk)

        Select Case e.KeyCode
            Case Keys.F4, Keys.Space
                ' A read-only box ignores F4 and Space; e.Handled stays False, so the key goes on
                ' to the control.
                If txtDenNo.ReadOnly = True Then
                    Exit Sub
                End If

                'イベントを伝搬せずコントロールを開いているように見せる
                e.Handled = True
                ' A return of 0 means an entry was picked, and lstgtypFK03Nsk(0) is that entry;
                ' any other return counts as a cancel.
                Dim nRtn As Integer = FK03Nsk.ShowSansyo(Me, lstgtypFK03Nsk, False, False, FK03Nsk.genmFK03NskInitialCond_LogData.Include)
                FK01.FK01_FncToTopGamen(Me.Handle, "")
                If nRtn = 0 Then
                    With lstgtypFK03Nsk(0)
                        txtDenNo.Text = .DEN_NO
                        ' Clearing Modified marks the text as already resolved, so the Validating
                        ' handler will not look the number up again and overwrite m_nDataNo when
                        ' focus leaves the box.
                        txtDenNo.Modified = False
                        m_nDataNo = .DATA_NO

                        lblSyoriKbn.Text = GetSyoriKbnNm(.DENKU_CD)
                        ChangeSoukoVisible(.DENKU_CD)
                        lblNyuSoukoCd.Text = .NYUSOUKO_CD
                        lblNyuSoukoRm.Text = .NYUSOUKO_RM
                        lblSyuSoukoCd.Text = .SYUSOUKO_CD
                        lblSyuSoukoRm.Text = .SYUSOUKO_RM

                    End With
                    m_bAutoDenpyoBox = True
                    SubModeRirekiDsp()
                Else
                    m_bAutoDenpyoBox = False
                End If

            Case Keys.Return
                e.Handled = True
                ' Validating is called directly with Nothing as its event arguments, which it
                ' never reads. A typed number is resolved to m_nDataNo here, or the box is cleared
                ' when the number isn't found.
                txtDenNo_Validating(sender, Nothing)

                ' The box is still blank after validation, either because nothing was typed or
                ' because the number was rejected, so the lookup is offered. A typed number that
                ' resolved leaves m_bAutoDenpyoBox as it was.
                If Trim(txtDenNo.Text) = "" Then
                    Dim nRtn As Integer = FK03Nsk.ShowSansyo(Me, lstgtypFK03Nsk, False, False, FK03Nsk.genmFK03NskInitialCond_LogData.Include)
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    If nRtn = 0 Then
                        With lstgtypFK03Nsk(0)
                            txtDenNo.Text = .DEN_NO
                            txtDenNo.Modified = False
                            m_nDataNo = .DATA_NO

                            lblSyoriKbn.Text = GetSyoriKbnNm(.DENKU_CD)
                            ChangeSoukoVisible(.DENKU_CD)
                            lblNyuSoukoCd.Text = .NYUSOUKO_CD
                            lblNyuSoukoRm.Text = .NYUSOUKO_RM
                            lblSyuSoukoCd.Text = .SYUSOUKO_CD
                            lblSyuSoukoRm.Text = .SYUSOUKO_RM

                        End With
                        m_bAutoDenpyoBox = True
                    Else
                        m_bAutoDenpyoBox = False
                    End If
                End If

                ' Runs both for a typed number that validated and for a lookup selection; a
                ' cancelled lookup on a blank box shows nothing.
                If Trim(txtDenNo.Text) <> "" Then
                    SubModeRirekiDsp()
                End If
        End Select

    End Sub


    ''' <summary>
    ''' Resolves a typed slip number only when the text was edited since the last resolution. A hit
    ''' fills m_nDataNo and the key labels from the matching entry, and the user chooses when
    ''' several entries share the number; a miss or a blank box clears everything. Modified is reset
    ''' at the end so the same text is not looked up twice.
    ''' </summary>
    Private Sub txtDenNo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) _
    Handles txtDenNo.Validating
        '----------------------------------
        '検索枠、伝票番号変更時処理
        '----------------------------------
        Dim strErrMsg As String = ""
        Dim nRtn As Integer
        Dim lstgtypFK03Nsk As New List(Of FK03Nsk.gtypFK03Nsk)

        With txtDenNo
            If .Modified Then
                If txtDenNo.Text <> "" Then
                    ' The text goes through CInt, so the lookup is by numeric slip number; for
                    ' example, 00123 and 123 find the same entries. Log entries are included in
                    ' the result list.
                    nRtn = FK03Nsk.GetDenpyoLstWithLog(CInt(txtDenNo.Text), lstgtypFK03Nsk, strErrMsg)
                    If nRtn = 0 Then
                        Dim nTargetIdx As Integer = 0
                        '表示する内容が複数あった場合、参照一覧を表示する
                        If lstgtypFK03Nsk.Count > 1 Then
                            ' ShowSansyoForDenNo starts the index at 0, so the first entry is used
                            ' unless the dialog hands back another. The code below uses whatever
                            ' index comes back, whatever the function's return code.
                            ShowSansyoForDenNo(lstgtypFK03Nsk, nTargetIdx)
                        End If

                        With lstgtypFK03Nsk(nTargetIdx)
                            txtDenNo.Text = .DEN_NO
                            m_nDataNo = .DATA_NO

                            lblSyoriKbn.Text = GetSyoriKbnNm(.DENKU_CD)
                            ChangeSoukoVisible(.DENKU_CD)
                            lblNyuSoukoCd.Text = .NYUSOUKO_CD
                            lblNyuSoukoRm.Text = .NYUSOUKO_RM
                            lblSyuSoukoCd.Text = .SYUSOUKO_CD
                            lblSyuSoukoRm.Text = .SYUSOUKO_RM

                        End With

                    Else
                        ' Not found, or a read failure: every key field is cleared so that no
                        ' earlier m_nDataNo survives.
                        txtDenNo.Text = ""
                        m_nDataNo = 0

                        lblSyoriKbn.Text = ""
                        ChangeSoukoVisible("")
                        lblNyuSoukoCd.Text = ""
                        lblNyuSoukoRm.Text = ""
                        lblSyuSoukoCd.Text = ""
                        lblSyuSoukoRm.Text = ""

                        ' Code 15 is treated as a silent miss, with the fields cleared and no
                        ' message; every other failure code shows strErrMsg.
                        If nRtn <> 15 Then
                            MessageBox.Show(strErrMsg, "入出庫更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If

                    End If
                Else
                    ' A blank box also resets the chosen data number and the key labels.
                    txtDenNo.Text = ""
                    m_nDataNo = 0

                    lblSyoriKbn.Text = ""
                    ChangeSoukoVisible("")
                    lblNyuSoukoCd.Text = ""
                    lblNyuSoukoRm.Text = ""
                    lblSyuSoukoCd.Text = ""
                    lblSyuSoukoRm.Text = ""
                End If

                .Modified = False
            End If
        End With

    End Sub


    ''' <summary>
    ''' Shows the detail-sheet help text when the spread gets focus.
    ''' </summary>
    Private Sub spd1_GotFocus(sender As Object, e As System.EventArgs) _
    Handles spd1.GotFocus
        ShowSetumei(CType(sender, Control).Name, -1, -1)
    End Sub

    ''' <summary>
    ''' The four navigation buttons share one handler; SubMoveBtnSyori tells them apart by control
    ''' name.
    ''' </summary>
    Private Sub btnMove_Click(sender As System.Object, e As System.EventArgs) _
    Handles btnMoveFirst.Click, btnMovePrevious.Click, btnMoveLast.Click, btnMoveNext.Click
        SubMoveBtnSyori(CType(sender, Button))
    End Sub

#End Region


#Region "ファンクションキー制御"
    'F5
    Protected Overrides Sub SubF5Syori()

    End Sub

    'F6
    Protected Overrides Sub SubF6Syori()
        ' F6 returns from history display to slip entry; SubModeInit ignores it in every other
        ' mode.
        SubModeInit()
    End Sub

    'F7
    Protected Overrides Sub SubF7Syori()

    End Sub

    'F8
    Protected Overrides Sub SubF8Syori()

    End Sub

    'F9
    Protected Overrides Sub SubF9Syori()

    End Sub

    'F10
    Protected Overrides Sub SubF10Syori()

    End Sub

    'F11
    Protected Overrides Sub SubF11Syori()
    End Sub

#End Region

#Region "設定 関数・プロシージャ-"
    ''' <summary>
    ''' コントロールのプロパティを設定します。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetNrmCtlProperty()
        ' Only the key group box is walked; the header and body groups keep their default
        ' AllowDrop.
        InitChildCtrlAllowDrop(grpKey)
    End Sub
    ''' <summary>
    ''' Walks containers depth-first and recurses into nested Panels and GroupBoxes. A
    ''' Ctl_GcColorText whose first side button is shown gets AllowDrop on its dropdown; text boxes
    ''' with no side button, or with a hidden first button, are left alone.
    ''' </summary>
    Private Sub InitChildCtrlAllowDrop(ByVal ParamArray PI_Container() As Control)
        For Each wkContainer As Control In PI_Container
            For Each wkControl As Control In wkContainer.Controls
                Select Case True
                    Case TypeOf wkControl Is Ctl_GcColorText
                        With DirectCast(wkControl, Ctl_GcColorText)
                            If .SideButtons.Count > 0 Then
                                If .SideButtons(0).Visible <> ButtonVisibility.NotShown Then
                                    .DropDown.AllowDrop = True
                                End If
                            End If
                        End With
                    Case TypeOf wkControl Is Panel, TypeOf wkControl Is GroupBox
                        If wkControl.HasChildren Then
                            InitChildCtrlAllowDrop(wkControl)
                        End If
                    Case Else
                        '処理なし
                End Select
            Next
        Next
    End Sub

    ''' <summary>
    ''' Spreadのセルスタイルを設定します
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラー内容</param>
    ''' <returns> = 0 : 正常終了
    '''           ≠ 0 : エラー</returns>
    ''' <remarks></remarks>
    Private Function SpdMakeNamedStyle(ByRef PO_ErrMsg As String) As Integer
        ' Registers ten named cell styles on spd1 in a fixed order and stops at the first helper
        ' that returns non-zero, leaving -255 and that helper's message. The numeric styles differ
        ' in decimals and range: styKin and styNum have no decimals and limits of ±99,999,999,999
        ' and ±999,999,999, stySur and styJur use FK01's quantity and weight decimal settings
        ' within ±9,999,999, and styTanka uses the unit-price decimals within ±999,999,999.
        SpdMakeNamedStyle = -255

        Try
            PO_ErrMsg = ""

            '----チェックボックス用----
            'ターゲットセルの水平位置：中央
            If SpdComm.AddNamedStyle_CheckBox(spd1, C_STYLENAME_CHK, PO_ErrMsg, True,
                                                   FarPoint.Win.Spread.CellHorizontalAlignment.Center,
                                                   FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Function
            End If

            '----テキスト列用----
            'ターゲットセルの水平位置：左寄せ
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT, PO_ErrMsg, 255, True,
                                                   FarPoint.Win.Spread.CellHorizontalAlignment.Left,
                                                   FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Function
            End If

            '----テキスト列用(中寄せ)----
            'ターゲットセルの水平位置：中寄せ
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_MID, PO_ErrMsg, 255, True,
                                                   FarPoint.Win.Spread.CellHorizontalAlignment.Center,
                                                   FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Function
            End If


            '----テキスト列用(右寄せ)----
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_RIGHT, PO_ErrMsg, 255, True,
                                                   FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                                                   FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Function
            End If

            '----日付用----
            'ターゲットセルの水平位置：中寄せ
            If SpdComm.AddNamedStyle_DateTime(spd1, C_STYLENAME_YMD, PO_ErrMsg,
                                      DateTimeFormat.ShortDate, True,
                                      FarPoint.Win.Spread.CellHorizontalAlignment.Center,
                                      FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                Exit Function
            End If

            '----金額用----
            'リセットするか否か：する
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_KIN, 0,
                                      -99999999999.0, 99999999999.0, True, PO_ErrMsg, True, True, True,
                                      FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                                      FarPoint.Win.Spread.CellVerticalAlignment.Center,
                                      LeadingZero.Yes) <> 0 Then
                Exit Function
            End If

            '----数量用----
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_INTEGER, 0,
                                      -999999999.0, 999999999.0, False, PO_ErrMsg, True, True, True,
                                      FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                                      FarPoint.Win.Spread.CellVerticalAlignment.Center,
                                      LeadingZero.Yes) <> 0 Then
                Exit Function
            End If

            '----数量用----
            'リセットするか否か：する
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP,
                                      -9999999.0, 9999999.0, True, PO_ErrMsg, True, True, True,
                                      FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                                      FarPoint.Win.Spread.CellVerticalAlignment.Center,
                                      LeadingZero.Yes) <> 0 Then
                Exit Function
            End If

            '----重量用----
            'リセットするか否か：する
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_JUR, FK01.gKetaJUR_SYOSU_DISP,
                                      -9999999.0, 9999999.0, True, PO_ErrMsg, True, True, True,
                                      FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                                      FarPoint.Win.Spread.CellVerticalAlignment.Center,
                                      LeadingZero.Yes) <> 0 Then
                Exit Function
            End If

            '----単価用----
            'リセットするか否か：する
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_TANKA, FK01.gKetaTANKA_SYOSU_DISP,
                                      -999999999.0, 999999999.0, True, PO_ErrMsg, True, True, True,
                                      FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                                      FarPoint.Win.Spread.CellVerticalAlignment.Center,
                                      LeadingZero.Yes) <> 0 Then
                Exit Function
            End If

            ' Reached only when every registration above succeeded.
            SpdMakeNamedStyle = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        End Try

    End Function


    ''' <summary>
    ''' スプレッドの項目位置を定義します
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラー内容</param>
    ''' <returns> = 0 : 正常終了
    '''           ≠ 0 : エラー</returns>
    ''' <remarks></remarks>
    Private Function SetSpdInfo(ByRef PO_ErrMsg As String) As Integer
        ' Fills m_SpdInfo, the layout table that SpdComm2.AddNewRow and this form use to map each
        ' field to a sheet column (Retu) and to a row within a record (Dan). Displayed fields are
        ' placed first, then hidden fields after the last displayed column, and ColCnt_Dsp and
        ' ColCnt_All grow as fields are placed. Returns 0, or -255 with a message when fldId and
        ' the Case lists disagree.
        SetSpdInfo = -255

        Try
            PO_ErrMsg = ""

            With m_SpdInfo

                '----------------------------------------
                'スプレッド全体の項目数、段数、列数を定義
                '----------------------------------------
                .DanSuu = 2             '段数
                ' Both column counts start at 0 and only grow, through the Retu + ColSpan checks
                ' inside the loops below.
                .ColCnt_Dsp = 0         '列数(表示項目数)：後続の Fld 配列に項目定義を実施時に値設定
                .ColCnt_All = 0         '列数(非表示項目数も含める)：後続の Fld 配列に項目定義を実施時に値設定
                ' These counts must match fldId: Count_Dsp is 10 and Count_All is 11, so Fld gets
                ' eleven slots, indices 0 to 10.
                .FldCnt_Dsp = 10        '表示する項目数
                .FldCnt_All = 11        '項目数(非表示項目数も含める)

                ReDim .Fld(.FldCnt_All - 1)
                '----------------------------------------
                '列の内容が行追加時にすべて空欄にする場合、
                '以下のように設定を行う
                '----------------------------------------
                .BlankCellStyleNm = C_STYLENAME_TEXT         '初期化するセルのスタイル
                .BlankCellValue = ""                        '初期化する値


                '----------------------------------------
                'スプレッドに表示する項目の位置を定義
                '----------------------------------------
                For i As Integer = 0 To fldId.CHECK_MK

                    ' Each displayed field, from DENKU_RM (0) to CHECK_MK (9) in enum order, gets
                    ' its defaults from Initialize and then its position and style.
                    With .Fld(i)
                        .Initialize()

                        '表示位置の定義で一意に項目名を定義してJOINがわかりやすいよう
                        '列挙型の項目名を使用
                        .Nm = CType(i, fldId).ToString
                        ' All ten displayed fields start visible; SpdInitialize later hides any
                        ' display column that no visible field covers.
                        .IsDisp = True      '初期表示時点で表示
                        .IsSkip = True
                        .CanEditAsNewRow = False    '新規行に編集するかどうか(True:する、False：しない)


                        '各項目の表示位置を設定
                        Select Case i
                            ' Layout of one record over two sheet rows. Row 0 holds DENKU_RM,
                            ' HIN_CD, KIKAKU, SOUKO_CD, BIKOU and CHECK_MK in columns 0, 1, 2, 3,
                            ' 6 and 7. Row 1 holds HIN_NM1 across columns 1–2, SOUKO_RM in 3, SUR
                            ' in 4 and TANI_NM in 5.
                            Case fldId.DENKU_RM
                                .Retu = 0
                                .Dan = 0
                                '基本スタイル名
                                .CellStyleNm = C_STYLENAME_TEXT
                                '新規行追加時の値
                                .ValueAsNewRow = ""

                            Case fldId.HIN_CD
                                .Retu = 1
                                .Dan = 0
                                '基本スタイル名
                                .CellStyleNm = C_STYLENAME_TEXT
                                '新規行追加時の値
                                .ValueAsNewRow = ""

                            Case fldId.HIN_NM1
                                .Retu = 1
                                .Dan = 1
                                ' Spans columns 1 and 2 on the second row, under HIN_CD and
                                ' KIKAKU.
                                .ColSpan = 2
                                '基本スタイル名
                                .CellStyleNm = C_STYLENAME_TEXT
                                '新規行追加時の値
                                .ValueAsNewRow = ""

                            Case fldId.KIKAKU
                                .Retu = 2
                                .Dan = 0
                                '基本スタイル名
                                .CellStyleNm = C_STYLENAME_TEXT
                                '新規行追加時の値
                                .ValueAsNewRow = ""

                            Case fldId.SOUKO_CD
                                .Retu = 3
                                .Dan = 0
                                '基本スタイル名
                                .CellStyleNm = C_STYLENAME_TEXT
                                '新規行追加時の値
                                .ValueAsNewRow = ""

                            Case fldId.SOUKO_RM
                                .Retu = 3
                                .Dan = 1
                                '基本スタイル名
                                .CellStyleNm = C_STYLENAME_TEXT
                                '新規行追加時の値
                                .ValueAsNewRow = ""

                            ' SUR is the only numeric displayed field; its new-row value is a
                            ' Decimal zero, matching the stySur style and the SetCellValue_Decimal
                            ' call in SetSpdFromList.
                            Case fldId.SUR
                                .Retu = 4
                                .Dan = 1
                                '基本スタイル名
                                .CellStyleNm = C_STYLENAME_SUR
                                '新規行追加時の値
                                .ValueAsNewRow = 0D

                            Case fldId.TANI_NM
                                .Retu = 5
                                .Dan = 1
                                '基本スタイル名
                                .CellStyleNm = C_STYLENAME_TEXT
                                '新規行追加時の値
                                .ValueAsNewRow = ""

                            Case fldId.BIKOU
                                .Retu = 6
                                .Dan = 0
                                '基本スタイル名
                                .CellStyleNm = C_STYLENAME_TEXT
                                '新規行追加時の値
                                .ValueAsNewRow = ""

                            ' The check mark uses the checkbox style with False for new rows;
                            ' SetSpdFromList fills it from CHECK_MK <> 0.
                            Case fldId.CHECK_MK
                                .Retu = 7
                                .Dan = 0
                                '基本スタイル名
                                .CellStyleNm = C_STYLENAME_CHK
                                '新規行追加時の値
                                .ValueAsNewRow = False

                            Case Else
                                'ここに処理が移るのは不具合という位置付け

                                'メモ：列挙体「fldId」の定義内容と本Select文の各Case文の記述内容を
                                'ご確認下さい。何れかの修正もれでこの不具合が発生している可能性があります。
                                PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf &
                                            "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                                Exit Function
                        End Select


                        '列数加算
                        If (.Retu + .ColSpan) > m_SpdInfo.ColCnt_Dsp Then
                            ' The widest extent wins: HIN_NM1 at column 1 with span 2 reaches 3,
                            ' and the field furthest right sets the display count. ColCnt_All is
                            ' kept equal here and grows further only in the hidden-field loop.
                            m_SpdInfo.ColCnt_Dsp = .Retu + .ColSpan      '列数(表示項目数)：後続の Fld 配列に項目定義を実施時に値設定
                            m_SpdInfo.ColCnt_All = .Retu + .ColSpan      '列数(表示項目数)：後続の Fld 配列に項目定義を実施時に値設定
                        End If

                    End With

                Next

                '----------------------------------------
                'スプレッドには表示しないが、項目としては定義しておく必要がある
                'データなどを定義
                '----------------------------------------
                Dim nRetu = m_SpdInfo.ColCnt_Dsp
                ' Hidden fields are packed two per column after the displayed ones. nDan starts at
                ' -1, so the first lands in row 0 of column ColCnt_Dsp, the second in row 1, and a
                ' third would wrap to row 0 of the next column.
                Dim nDan As Integer = -1

                ' Runs once, for the hidden field (Dummy) only.
                For i As Integer = fldId.Dummy To fldId.Dummy
                    '列、段の設定
                    nDan += 1
                    If nDan > 1 Then
                        nDan = 0
                        nRetu += 1
                    End If

                    ' Defined like a displayed field but with IsDisp False; its column lies at or
                    ' beyond ColCnt_Dsp, and SpdInitialize hides those columns outright.
                    With .Fld(i)
                        .Initialize()
                        .Nm = CType(i, fldId).ToString
                        .Retu = nRetu
                        .Dan = nDan
                        .IsDisp = False     '表示するか否か
                        .IsSkip = True      '項目間をスキップするか否か
                        .CanEditAsNewRow = False    '新規行に編集するかどうか(True:する、False：しない)


                        '各項目の表示位置を設定
                        Select Case i

                            ' Dummy uses the integer style with 0 for new rows.
                            Case fldId.Dummy
                                '基本スタイル名
                                .CellStyleNm = C_STYLENAME_INTEGER
                                '新規行追加時の値
                                .ValueAsNewRow = 0

                            Case Else
                                '不具合
                                PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf &
                                            "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                                Exit Function

                        End Select


                        '列数更新
                        If (.Retu + 1) > m_SpdInfo.ColCnt_All Then
                            ' ColCnt_All is extended to cover the hidden column. For example, if
                            ' the displayed columns end at 7 and ColCnt_Dsp is 8, Dummy sits in
                            ' column 8 and ColCnt_All becomes 9.
                            m_SpdInfo.ColCnt_All = .Retu + 1
                        End If

                    End With
                Next

            End With

            SetSpdInfo = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        End Try

    End Function


#End Region


#Region "ショートカットおよびその他ファンクションキー設定の関数"

    ''' <summary>
    ''' すべてのショートカットキーを設定します
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラー内容</param>
    ''' <returns> = 0 : 正常終了
    '''           ≠ 0 : エラー</returns>
    ''' <remarks></remarks>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        ' Passes an empty exclusion list to CtlDef.SetShortcuts for this form and GcShortcut1.
        ' Returns 0, or -255 with the exception text.
        SetShortcutsAll = -255

        '--------------------------
        'ショートカットキーの設定
        '--------------------------
        '除外キー（固有の画面でだけ有効にしたいキーを記述)
        Dim strExcept As New List(Of String)

        Try
            PO_ErrMsg = ""

            strExcept.Clear()

            Call CtlDef.SetShortcuts(Me, GcShortcut1, strExcept.ToArray, False)


            SetShortcutsAll = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 伝票機能によるファンクションキーの表示制御
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラー内容</param>
    ''' <returns> = 0 : 正常終了
    '''           ≠ 0 : エラー</returns>
    ''' <remarks></remarks>
    Private Function DispSetting_By_DenpyoKinou(ByRef PO_ErrMsg As String) As Integer
        ' The only work here is writing FK01's caption into the KIKAKU column header, at header
        ' row 0, column 2. It reads m_SpdInfo.Fld(KIKAKU), which the constructor must already have
        ' filled.
        DispSetting_By_DenpyoKinou = -255

        Try
            PO_ErrMsg = ""

            With m_SpdInfo.Fld(fldId.KIKAKU)
                spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = FK01.gstrKIKAKU_TITLE
            End With

            DispSetting_By_DenpyoKinou = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        End Try

    End Function

#End Region



#Region "画面共通処理"
    ''' <summary>
    ''' Hides each direct Panel child of pnlHd that has no visible control inside it and shows the
    ''' others, then sets grpHd's height to the lowest bottom edge among the visible panels plus 37
    ''' pixels. Only controls whose type name is exactly Panel are handled, so derived panel types
    ''' keep their state.
    ''' </summary>
    Private Function ShrinkHeaderPanel(ByRef PO_ErrMsg As String) As Integer

        ShrinkHeaderPanel = -255

        '復帰値初期化
        PO_ErrMsg = ""

        Try

            Dim cCTL As New System.Windows.Forms.Control
            Dim cTmp As New System.Windows.Forms.Control

            Dim bVisibleExist As Boolean
            Dim nTate As Integer = 0
            Dim nYoko As Integer = 0
            Dim nYokoMax As Integer = 0
            Dim nTateMax As Integer = 0


            For Each cCTL In pnlHd.Controls
                If cCTL.GetType().Name = "Panel" Then
                    bVisibleExist = False
                    For Each cTmp In cCTL.Controls
                        If cTmp.Visible Then
                            bVisibleExist = True
                            Exit For
                        End If
                    Next
                    If bVisibleExist = False Then
                        cCTL.Visible = False
                    Else
                        cCTL.Visible = True
                    End If
                End If
            Next

            For Each cCTL In pnlHd.Controls
                If cCTL.GetType().Name = "Panel" And cCTL.Visible = True Then
                    With cCTL
                        If .Top + .Height > nTate Then
                            nTate = .Top + .Height
                        End If
                    End With
                End If
            Next

            ' Example: visible panels whose bottoms are at 40 and 65 pixels give a group box
            ' height of 65 + 37 = 102.
            grpHd.Height = nTate + 37

            For Each cCTL In pnlHd.Controls
                If cCTL.GetType().Name = "Panel" AndAlso cCTL.Height > 0 Then
                    For Each cTmp In cCTL.Controls
                        If cTmp.Visible Then
                            If cCTL.Left + cTmp.Left + cTmp.Width > nYokoMax Then
                                nYokoMax = cCTL.Left + cTmp.Left + cTmp.Width
                            End If
                            If cCTL.Top + cTmp.Top + cTmp.Height > nTateMax Then
                                nTateMax = cCTL.Top + cTmp.Top + cTmp.Height
                            End If
                        End If
                    Next
                End If
            Next

            ShrinkHeaderPanel = 0

        Catch ex As Exception

            Dim objStkTrc As New System.Diagnostics.StackTrace()
            Dim objStkFrm As System.Diagnostics.StackFrame = objStkTrc.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + objStkFrm.GetMethod.ReflectedType.ToString() + vbCrLf + objStkFrm.GetMethod.Name

        End Try

    End Function
    ''' <summary>
    ''' Sets up spd1 and its main sheet as a read-only viewer: single-cell selection, no block
    ''' selection, R1C1 references, and fixed 20-pixel rows that cannot be resized. It then sizes
    ''' the sheet to ColCnt_All columns, hides the hidden-field columns, and also hides any display
    ''' column that no visible field covers. Needs m_SpdInfo from SetSpdInfo.
    ''' </summary>
    Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer

        Dim i As Integer

        SpdInitialize = -255

        '復帰値初期化
        PO_ErrMsg = ""

        Try
            '-----------------------------------
            'SPDの初期設定
            '-----------------------------------
            '-----------------------------------
            '常に表示の項目
            '-----------------------------------
            'スプレッドの初期化

            spd1.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            spd1.Dock = DockStyle.Fill

            'スプレッドのフォーカス位置設定
            Call SpdComm.SetFocusIndicator(spd1)

            'スプレッドの入力モードを設定
            Call SpdComm.ChangeInputmap(spd1)

            spd1.SelectionBlockOptions = SelectionBlockOptions.None

            'アクティブシートに設定
            With spd1_Main
                '行/列ヘッダの基本設定
                .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

                '行選択可能
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single

                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell

                ' ReadOnly operation mode lets the history be viewed and scrolled but not edited.
                .OperationMode = OperationMode.ReadOnly

                .Rows.Default.Height = 20

                ' Index -1 addresses every row, so the user cannot resize data rows; the next step
                ' does the same for the column header rows.
                .Rows(-1).Resizable = False

                '列見出しの設定
                .ColumnHeader.Rows(-1).Resizable = False

                '総列数設定
                .ColumnCount = m_SpdInfo.ColCnt_All

                '非表示の列は隠しておく
                .Columns(m_SpdInfo.ColCnt_Dsp, m_SpdInfo.ColCnt_All - 1).Visible = False
            End With


            'ヘッダ情報を参照し、表示したい列のフラグをTrueにする
            Dim lCol As Boolean() = New Boolean(m_SpdInfo.ColCnt_Dsp - 1) {}
            For i = 0 To lCol.Length - 1
                ' 列数分ループ処理
                lCol(i) = False
            Next i

            ' Fields 0 to 9 are the displayed fldId entries. Each visible field marks every column
            ' from Retu to Retu + ColSpan - 1; for example, HIN_NM1 marks columns 1 and 2.
            For i = 0 To 9 Step 1
                With m_SpdInfo.Fld(i)
                    If .IsDisp Then
                        For j As Integer = .Retu To .Retu + .ColSpan - 1
                            lCol(j) = True
                        Next j
                    End If
                End With

            Next

            ' A column is hidden only when no displayed field, in either row of the record, covers
            ' it.
            For i = 0 To lCol.Length - 1
                ' 列数分ループ処理
                If lCol(i) = False Then
                    spd1_Main.Columns(i).Visible = False
                    ' 表示フラグFalse
                End If

            Next i

            SpdInitialize = 0

        Catch ex As Exception

            Dim objStkTrc As New System.Diagnostics.StackTrace()
            Dim objStkFrm As System.Diagnostics.StackFrame = objStkTrc.GetFrame(0)

            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + objStkFrm.GetMethod.ReflectedType.ToString() + vbCrLf + objStkFrm.GetMethod.Name

        End Try

    End Function
    ''' <summary>
    ''' Maps the slip-type code to the process name shown in lblSyoriKbn: 711 inbound, 712 outbound,
    ''' 710 transfer between warehouses, 714 stock transfer, 713 stocktaking. Any other code,
    ''' including an empty string, gives the unknown marker.
    ''' </summary>
    Private Function GetSyoriKbnNm(ByVal PI_HdDenkuCd As String) As String

        Select Case PI_HdDenkuCd
            Case "711" : GetSyoriKbnNm = "入庫処理"
            Case "712" : GetSyoriKbnNm = "出庫処理"
            Case "710" : GetSyoriKbnNm = "倉庫間移動"
            Case "714" : GetSyoriKbnNm = "在庫振替"
            Case "713" : GetSyoriKbnNm = "棚卸処理"
            Case Else : GetSyoriKbnNm = "(不明)"
        End Select

    End Function
    ''' <summary>
    ''' Shows only the warehouse labels that a slip type uses: inbound (711) shows the receiving
    ''' warehouse, outbound (712) and stocktaking (713) the issuing one, and transfer (710) both.
    ''' Stock transfer (714), an empty code and any other code hide both, which is how the key area
    ''' is blanked between slips.
    ''' </summary>
    Private Sub ChangeSoukoVisible(ByVal PI_HdDenkuCd As String)

        '処理区分により入庫倉庫コード、出庫倉庫コードの表示/非表示を制御する。

        Select Case PI_HdDenkuCd
            Case "711" '入庫処理
                lblNyuSouko_Title.Visible = True
                lblNyuSoukoCd.Visible = True
                lblNyuSoukoRm.Visible = True
                lblSyuSouko_Title.Visible = False
                lblSyuSoukoCd.Visible = False
                lblSyuSoukoRm.Visible = False
            Case "712" '出庫処理
                lblNyuSouko_Title.Visible = False
                lblNyuSoukoCd.Visible = False
                lblNyuSoukoRm.Visible = False
                lblSyuSouko_Title.Visible = True
                lblSyuSoukoCd.Visible = True
                lblSyuSoukoRm.Visible = True
            Case "710" '倉庫間移動
                lblNyuSouko_Title.Visible = True
                lblNyuSoukoCd.Visible = True
                lblNyuSoukoRm.Visible = True
                lblSyuSouko_Title.Visible = True
                lblSyuSoukoCd.Visible = True
                lblSyuSoukoRm.Visible = True
            Case "713" '棚卸処理
                lblNyuSouko_Title.Visible = False
                lblNyuSoukoCd.Visible = False
                lblNyuSoukoRm.Visible = False
                lblSyuSouko_Title.Visible = True
                lblSyuSoukoCd.Visible = True
                lblSyuSoukoRm.Visible = True
            Case Else
                lblNyuSouko_Title.Visible = False
                lblNyuSoukoCd.Visible = False
                lblNyuSoukoRm.Visible = False
                lblSyuSouko_Title.Visible = False
                lblSyuSoukoCd.Visible = False
                lblSyuSoukoRm.Visible = False
        End Select

    End Sub
    ''' <summary>
    ''' Sets which groups are visible and usable in each screen mode and records the mode in m_Mode.
    ''' InitErr hides everything, and KeyInp shows only the key group with its inputs enabled.
    ''' RirekiDsp and QuickDsp show the key, header and detail groups and the maintenance labels
    ''' with the key inputs disabled, but only RirekiDsp shows the navigation panel and enables F6.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim strErrMsg As String = ""

        Dim cTmp As System.Windows.Forms.Control

        Try

            Select Case PI_Mode
                Case MyMode.InitErr
                    '初期エラー時
                    With grpKey
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpHd
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With
                    With pnlRireki
                        .Enabled = False
                        .Visible = False
                    End With

                    lblMntPgId.Visible = False
                    lblMntPcNm.Visible = False

                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)

                Case MyMode.KeyInp
                    '入力(キー)モード
                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    cTmp = pnlKey
                    ' Re-enables the entry controls inside pnlKey that history or quick mode
                    ' disabled.
                    SetChildCtrlEnabled(cTmp, True)         '内包コントロールにタブを設定

                    With grpHd
                        .Enabled = False
                        .Visible = False
                    End With

                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With
                    With pnlRireki
                        .Enabled = False
                        .Visible = False
                    End With

                    lblMntPgId.Visible = False
                    lblMntPcNm.Visible = False

                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)


                Case MyMode.RirekiDsp
                    '履歴表示モード
                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    cTmp = pnlKey
                    ' The key box stays visible so the chosen slip and its warehouses remain on
                    ' screen, but its inputs are disabled until F6 returns to KeyInp.
                    SetChildCtrlEnabled(cTmp, False)        '内包コントロールからタブを外す

                    With grpHd
                        .Enabled = True
                        .Visible = True
                    End With
                    With grpBd
                        .Enabled = True
                        .Visible = True
                    End With
                    With pnlRireki

                        .Enabled = True
                        .Visible = True
                    End With

                    lblMntPgId.Visible = True
                    lblMntPcNm.Visible = True

                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)


                Case MyMode.QuickDsp
                    '明細クイック表示モード
                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    cTmp = pnlKey
                    SetChildCtrlEnabled(cTmp, False)        '内包コントロールからタブを外す

                    With grpHd
                        .Enabled = True
                        .Visible = True
                    End With
                    With grpBd
                        .Enabled = True
                        .Visible = True
                    End With
                    With pnlRireki
                        ' Quick display holds a single record, so the navigation panel stays
                        ' hidden and F6 is out of use.
                        .Enabled = False
                        .Visible = False
                    End With

                    lblMntPgId.Visible = True
                    lblMntPcNm.Visible = True

                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)


                ' An unknown mode only produces a message; no group is changed.
                Case Else
                    strErrMsg = "入力パラメータが不正です。" & vbCrLf _
                              & "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"

            End Select

            ' SubModeInit checks m_Mode to decide whether F6 does anything.
            m_Mode = PI_Mode

        Catch ex As Exception

            Dim objStkTrc As New System.Diagnostics.StackTrace()
            'まずスタック※もとのエラーが発生しても、行わないと大変なことに
            Dim objStkFrm As System.Diagnostics.StackFrame = objStkTrc.GetFrame(0)

            strErrMsg = ex.Message + vbCrLf + vbCrLf + objStkFrm.GetMethod.ReflectedType.ToString() + vbCrLf + objStkFrm.GetMethod.Name

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "入出庫更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Sets Enabled on entry controls and buttons, found by type name, and recurses into Panels and
    ''' GroupBoxes; labels and other controls keep their state. Matching is by TypeName, so a
    ''' subclass with a different name is not touched.
    ''' </summary>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As System.Windows.Forms.Control, ByVal PI_ChildEnabled As Boolean)

        Dim cCTL As System.Windows.Forms.Control

        For Each cCTL In PI_Container.Controls
            Select Case TypeName(cCTL)
                Case "Ctl_GcColorText", "Ctl_GcColorNum", "Ctl_GcColorDate", _
                     "Ctl_GcColorCombo", "Ctl_GcCdBox", _
                     "Ctl_ColorCheck", "Ctl_ColorRadio", "Button"
                    cCTL.Enabled = PI_ChildEnabled
                Case "Panel", "GroupBox"
                    If cCTL.HasChildren Then
                        SetChildCtrlEnabled(cCTL, PI_ChildEnabled)          '再帰呼び出し
                    End If
            End Select
        Next

    End Sub
    ''' <summary>
    ''' Puts a one-line help text for the focused control into lblSetumei, chosen by control name.
    ''' The label is cleared first, so F5, F7–F11 and any unlisted control leave it empty.
    ''' </summary>
    Private Sub ShowSetumei(ByVal PI_CtrlName As String, Optional ByVal PI_Row As Integer = -1, Optional ByVal PI_Col As Integer = -1)

        lblSetumei.Text = ""

        Select Case PI_CtrlName

            Case txtDenNo.Name
                lblSetumei.Text = "【伝票No】対象の伝票Noを入力します"

            Case spd1.Name
                lblSetumei.Text = "【明細情報】明細の内容を表示しています。表示しきれていない列や行がある場合は、矢印キー等でスクロールします"

            Case btnMoveFirst.Name
                lblSetumei.Text = "【先頭に移動】最初の履歴データに移動します。ショートカットキーは Ctrl＋↑ です"

            Case btnMovePrevious.Name
                lblSetumei.Text = "【前に移動】一つ前の履歴データに移動します。ショートカットキーは Ctrl＋← です"

            Case btnMoveNext.Name
                lblSetumei.Text = "【次に移動】一つ後の履歴データに移動します。ショートカットキーは Ctrl＋→ です"

            Case btnMoveLast.Name
                lblSetumei.Text = "【最終に移動】最後の履歴データに移動します。ショートカットキーは Ctrl＋↓ です"

            Case btnF5.Name
                'F5は不可

            Case btnF6.Name
                lblSetumei.Text = "【取消】伝票指定に戻ります"

            Case btnF7.Name
                'F7は不可

            Case btnF8.Name
                'F8は不可

            Case btnF9.Name
                'F9は不可

            Case btnF10.Name
                'F10は不可

            Case btnF11.Name
                'F11は不可

            Case btnF12.Name
                lblSetumei.Text = "【終了】この画面を終了します"

        End Select

    End Sub
    ''' <summary>
    ''' Resets the slip box and the key labels, switches to KeyInp, and in the Finally block shows
    ''' the form and focuses txtDenNo. If txtDenNo cannot take focus, the next control after pnlKey
    ''' is selected instead; focus errors are swallowed so they never hide the real error message.
    ''' </summary>
    Private Sub SubModeKeyInp()

        Dim strErrMsg As String = ""
        Dim cFcs As System.Windows.Forms.Control = Nothing

        Try

            '画面項目の初期化
            With txtDenNo
                .Text = ""
                .Modified = False
            End With

            m_nDataNo = 0
            lblSyoriKbn.Text = ""
            ChangeSoukoVisible("")
            lblNyuSoukoCd.Text = ""
            lblNyuSoukoRm.Text = ""
            lblSyuSoukoCd.Text = ""
            lblSyuSoukoRm.Text = ""

            '入力(キー)モードに
            cFcs = txtDenNo
            SubChangeMode(MyMode.KeyInp)


        Catch ex As Exception

            Dim objStkTrc As New System.Diagnostics.StackTrace()
            'まずスタック※もとのエラーが発生しても、行わないと大変なことに
            Dim objStkFrm As System.Diagnostics.StackFrame = objStkTrc.GetFrame(0)

            strErrMsg = ex.Message + vbCrLf + vbCrLf + objStkFrm.GetMethod.ReflectedType.ToString() + vbCrLf + objStkFrm.GetMethod.Name

        Finally

            Try
                ' Focus works only on a displayed control, and this method also runs from Load, so
                ' the form is shown first.
                MyBase.Show()
                If Not cFcs Is Nothing AndAlso cFcs.Enabled Then
                    cFcs.Focus()
                Else
                    Me.SelectNextControl(pnlKey, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If

                cFcs = Nothing

            Catch ex As Exception

            End Try

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "入出庫更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Loads and shows the history of the slip chosen in m_nDataNo. The form is disabled meanwhile,
    ''' which gives the wait cursor and animation, and the previous data is cleared.
    ''' CheckInputAndLoadHistory fills m_Rireki and points at its last entry, the header labels are
    ''' filled, RefreshRireki paints the rest, and only then does the mode switch to RirekiDsp. On a
    ''' failure the mode stays as it was and the message is shown after the form is enabled again.
    ''' </summary>
    Private Sub SubModeRirekiDsp()

        Dim strErrMsg As String = ""
        Dim cFcs As System.Windows.Forms.Control = Nothing
        Dim typHd As HeaderRecord


        Try

            Me.Enabled = False

            '画面項目の初期化
            HensuuClear_On_DataInput()

            '入力チェック
            If CheckInputAndLoadHistory(cFcs, strErrMsg) <> 0 Then
                ' Focus then goes to the control CheckInputAndLoadHistory named (txtDenNo); the
                ' previous data is already cleared at this point.
                Exit Try
            End If

            ' m_nRirekiPos points at the newest entry, which is the live record unless it was
            ' dropped as a copy of the last log entry.
            typHd = m_Rireki(m_nRirekiPos)
            'ヘッダ情報セット
            lblSyoriKbn.Text = GetSyoriKbnNm(typHd.DENKU_CD)
            ChangeSoukoVisible(typHd.DENKU_CD)
            lblNyuSoukoCd.Text = typHd.NYUSOUKO_CD
            lblNyuSoukoRm.Text = typHd.NYUSOUKO_RM
            lblSyuSoukoCd.Text = typHd.SYUSOUKO_CD
            lblSyuSoukoRm.Text = typHd.SYUSOUKO_RM

            typHd = Nothing

            ' The order number applies only to outbound slips (712); for other types its title and
            ' value are hidden.
            If m_Rireki(m_nRirekiPos).DENKU_CD = "712" Then
                lblJyuNo_Title.Visible = True
                lblJyuNo.Visible = True
            Else
                lblJyuNo_Title.Visible = False
                lblJyuNo.Visible = False
            End If

            '総件数
            lblRirekiCnt.Text = m_Rireki.Count

            ' The deleted-slip notice is used only by quick display.
            lblNotice.Visible = False
            FK01.FK01_WriteOpeLog("表示", "入出庫No: " & txtDenNo.Text _
                                   & ", 処理区分: " & lblSyoriKbn.Text)

            '履歴関連項目集計
            If RefreshRireki(strErrMsg) <> 0 Then
                Exit Try
            End If

            '履歴表示モードに
            SubChangeMode(MyMode.RirekiDsp)

            ' The newest entry is shown, so stepping back is the only move possible and Previous
            ' gets focus.
            cFcs = btnMovePrevious

        Catch ex As Exception

            Dim objStkTrc As New System.Diagnostics.StackTrace()
            'まずスタック※もとのエラーが発生しても、行わないと大変なことに
            Dim objStkFrm As System.Diagnostics.StackFrame = objStkTrc.GetFrame(0)

            strErrMsg = ex.Message + vbCrLf + vbCrLf + objStkFrm.GetMethod.ReflectedType.ToString() + vbCrLf + objStkFrm.GetMethod.Name

        Finally

            ' Enabled is restored before focusing, because controls on a disabled form cannot take
            ' focus.
            Me.Enabled = True

            Try
                If Not cFcs Is Nothing AndAlso cFcs.Enabled Then
                    cFcs.Focus()
                Else
                    Me.SelectNextControl(pnlHd, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If

                cFcs = Nothing

            Catch ex As Exception

            End Try

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "入出庫更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Shows one record, for a data number given at start-up, without history navigation.
    ''' ErrCheck_QuickDsp reads the live record or, if none exists, the deletion log entries, and
    ''' m_Rireki(0) is then shown in full. If any step fails, the Finally block switches to InitErr
    ''' so the screen offers no input, and the message is shown.
    ''' </summary>
    Private Sub SubModeQuickDsp(ByVal PI_DataNo As Integer)

        Dim strErrMsg As String = ""
        Dim cFcs As System.Windows.Forms.Control = Nothing
        Dim bQuickDspMode As Boolean = False

        Try

            Me.Enabled = False

            '画面項目の初期化
            HensuuClear_On_DataInput()

            ' Set before the check, because ErrCheck_QuickDsp reads the data number from this
            ' field.
            m_nDataNo = PI_DataNo

            '入力チェック
            If ErrCheck_QuickDsp(strErrMsg) <> 0 Then
                Exit Try
            End If

            '表示
            With m_Rireki(0)
                ' Here the slip number comes from the record itself, since nothing was typed.
                txtDenNo.Text = .DEN_NO
                lblSyoriKbn.Text = GetSyoriKbnNm(.DENKU_CD)
                ChangeSoukoVisible(.DENKU_CD)
                lblNyuSoukoCd.Text = .NYUSOUKO_CD
                lblNyuSoukoRm.Text = .NYUSOUKO_RM
                lblSyuSoukoCd.Text = .SYUSOUKO_CD
                lblSyuSoukoRm.Text = .SYUSOUKO_RM
            End With
            If m_Rireki(0).DENKU_CD = "712" Then
                lblJyuNo_Title.Visible = True
                lblJyuNo.Visible = True
            Else
                lblJyuNo_Title.Visible = False
                lblJyuNo.Visible = False
            End If

            With m_Rireki(0)
                lblDenYmd.Text = Com06.ToYMDFormat(.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                lblJyuNo.Text = .JYU_NO
                lblTanCd.Text = .TAN_CD
                lblTanRm.Text = .TAN_RM
                lblJigyouRm.Text = .JIGYOU_RM
                lblTekiCd.Text = .TEKI_CD
                lblTekiNm1.Text = .TEKI_NM1
                lblTekiNm2.Text = .TEKI_NM2
            End With

            '明細
            If SetSpdFromList(m_Rireki(0).Body, strErrMsg) <> 0 Then
                ' Index 0 matches m_nRirekiPos, which ErrCheck_QuickDsp set to 0, and
                ' SpdResizeRowCount sizes the sheet from that entry.
                Exit Try
            End If

            'フッター
            With m_Rireki(0)
                ' The notice appears only when the record shown is a deletion log entry.
                lblNotice.Visible = (.LOG_FL = FKDef.genmLogKbn.Delete)
                SetNumericLabelText(lblGokeiSur, .TotalQuantity)
            End With

            '明細クイック表示モードに
            SubChangeMode(MyMode.QuickDsp)

            ' bQuickDspMode is set last, so any early exit above triggers the InitErr fallback.
            cFcs = btnF12
            bQuickDspMode = True

        Catch ex As Exception

            Dim objStkTrc As New System.Diagnostics.StackTrace()
            'まずスタック※もとのエラーが発生しても、行わないと大変なことに
            Dim objStkFrm As System.Diagnostics.StackFrame = objStkTrc.GetFrame(0)

            strErrMsg = ex.Message + vbCrLf + vbCrLf + objStkFrm.GetMethod.ReflectedType.ToString() + vbCrLf + objStkFrm.GetMethod.Name

        Finally

            If Not bQuickDspMode Then
                SubChangeMode(MyMode.InitErr)
            End If

            Me.Enabled = True
            MyBase.Show()

            Try
                If Not cFcs Is Nothing AndAlso cFcs.Enabled Then
                    cFcs.Focus()
                Else
                    Me.SelectNextControl(pnlHd, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If

                cFcs = Nothing

            Catch ex As Exception

            End Try

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "入出庫更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Handles F6, which acts only in history display by returning to slip entry. Unlike
    ''' SubModeKeyInp, the text and m_nDataNo are kept, so Enter on the unchanged box shows the same
    ''' slip again. If the slip came from the lookup, the lookup reopens at once through a simulated
    ''' F4.
    ''' </summary>
    Private Sub SubModeInit()

        Dim strErrMsg As String = ""

        Try

            Select Case m_Mode
                Case MyMode.RirekiDsp
                    SubChangeMode(MyMode.KeyInp)
                    txtDenNo.Focus()

                    If m_bAutoDenpyoBox = True Then
                        Call txtDenNo_KeyDown(txtDenNo, New KeyEventArgs(Keys.F4))
                    End If
            End Select

        Catch ex As Exception

            Dim objStkTrc As New System.Diagnostics.StackTrace()
            'まずスタック※もとのエラーが発生しても、行わないと大変なことに
            Dim objStkFrm As System.Diagnostics.StackFrame = objStkTrc.GetFrame(0)

            strErrMsg = ex.Message + vbCrLf + vbCrLf + objStkFrm.GetMethod.ReflectedType.ToString() + vbCrLf + objStkFrm.GetMethod.Name

        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "入出庫更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
#End Region




#Region "クリア処理(データ入力初期化時)"
    ''' <summary>
    ''' Clears the previous slip's data before a load: the sheet rows, m_Rireki, the position, and
    ''' the history and maintenance labels. The Exit Sub inside Try still runs the Finally block,
    ''' which shows nothing unless an exception occurred.
    ''' </summary>
    Private Sub HensuuClear_On_DataInput()
        Const THIS_METHOD_NAME As String = "HensuuClear_On_DataInput"

        Dim wstrErrMsg As String = ""
        Try
            '*****************************************************************************************************************************
            '初期化（共通部分）
            '*****************************************************************************************************************************

            '*****************************************************************************************************************************
            '個別部分
            '*****************************************************************************************************************************
            spd1_Main.RowCount = 0
            m_Rireki.Clear()
            m_nRirekiPos = 0

            lblRirekiPos.Text = ""
            lblRirekiCnt.Text = ""
            lblInpManRm.Text = ""
            lblMntYmd.Text = ""
            lblLogFl.Text = ""
            lblMntPgId.Text = ""
            lblMntPcNm.Text = ""

            Exit Sub

        Catch ex As System.Exception
            Dim w_Sf As StackFrame = New StackTrace().GetFrame(0)
            wstrErrMsg = ex.Message & vbCrLf & vbCrLf & w_Sf.GetMethod().ReflectedType.ToString & vbCrLf & w_Sf.GetMethod().Name
        Finally
            If wstrErrMsg <> "" Then
                MessageBox.Show(wstrErrMsg, "入出庫更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "エラーチェック(定型チェック)"
    '-------------------------------------------------------------------------------
    '   エラーチェック(定型チェック)
    '   【引  数】PO_FocusCtl   : OUT フォーカスセットすべきコントロールを返す
    '           ：PO_ErrMsg     : OUT エラーメッセージを返す
    '   【戻り値】0             : エラー無し
    '           ：-255          : エラー有り
    '-------------------------------------------------------------------------------
    Private Function CheckInputAndLoadHistory(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String) As Integer
        ' Checks that a slip is chosen and builds m_Rireki from every log entry for m_nDataNo,
        ' oldest first, followed by the live record. A live read that returns 15 is not negative
        ' and does not stop the load, so a data number with no live record shows its log alone. A
        ' live record equal to the last log entry is removed; for example, logs [new, update] plus
        ' an identical live record leave two entries, and the screen opens at the update.
        Const THIS_METHOD_NAME As String = "CheckInputAndLoadHistory"

        Dim lw_ErrCode As Integer = -255
        Dim lw_Ret As Integer

        Try
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            '-------------------------------
            '   伝票Noチェック
            '-------------------------------
            If txtDenNo.Text = "" Then
                ' Only the emptiness of the text is checked; which records load is decided by
                ' m_nDataNo.
                PO_FocusCtl = Me.txtDenNo
                PO_ErrMsg = "伝票Noを入力して下さい。"
                Return lw_ErrCode
            End If

            '-------------------------------
            '   個別エラーチェック１
            '   ・入出庫履歴データヘッダー読込
            '-------------------------------
            lw_Ret = Me.Read_DR41_NYUSYU_HD_LOG(m_nDataNo, PO_ErrMsg, False)
            ' Only a negative code stops here; 15 (nothing logged) carries on to the live read.
            If lw_Ret < 0 Then
                PO_FocusCtl = Me.txtDenNo
                Return lw_ErrCode
            End If

            '-------------------------------
            '   個別エラーチェック２
            '   ・入出庫データヘッダー読込
            '-------------------------------
            lw_Ret = Me.Read_D41_NYUSYU_HD(m_nDataNo, PO_ErrMsg)
            ' Only a negative code fails; a missing live record carries on with the log entries
            ' alone.
            If lw_Ret < 0 Then
                PO_FocusCtl = Me.txtDenNo
                Return lw_ErrCode
            End If

            ' Neither table had a row for this data number.
            If m_Rireki.Count = 0 Then
                PO_FocusCtl = Me.txtDenNo
                PO_ErrMsg = "入力された伝票Noは存在しません。"
                Return lw_ErrCode

            ElseIf m_Rireki.Count > 1 Then
                ' Only the live record (flag None) is compared, and only with the entry just
                ' before it.
                If m_Rireki(m_Rireki.Count - 1).LOG_FL = FKDef.genmLogKbn.None Then
                    lw_Ret = Me.CompareDataList(m_Rireki(m_Rireki.Count - 1), m_Rireki(m_Rireki.Count - 2), PO_ErrMsg)
                    Select Case lw_Ret
                        ' 50 means the two records differ, so the live record stays as the last
                        ' entry.
                        Case 50
                        Case 0
                            ' 0 means the two are identical: the live record is dropped and the
                            ' last log entry becomes the newest shown.
                            m_Rireki.RemoveAt(m_Rireki.Count - 1)
                        Case Else
                            PO_FocusCtl = Me.txtDenNo
                            Return lw_ErrCode
                    End Select
                End If
            End If

            '-------------------------------
            '   最新の更新履歴をセット
            '-------------------------------
            m_nRirekiPos = m_Rireki.Count - 1
            lw_ErrCode = 0

        Catch ex As System.Exception
            Dim w_Sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & w_Sf.GetMethod().ReflectedType.ToString & vbCrLf & w_Sf.GetMethod().Name
        End Try

        Return lw_ErrCode
    End Function
#End Region

#Region "エラーチェック(再表示：履歴単独) ※主に軽量化"
    '-------------------------------------------------------------------------------
    '   エラーチェック(再表示：履歴単独)
    '   【引  数】PO_ErrMsg     : OUT エラーメッセージを返す
    '   【戻り値】0             : エラー無し
    '           ：-255          : エラー有り
    '-------------------------------------------------------------------------------
    Private Function ErrCheck_QuickDsp(ByRef PO_ErrMsg As String) As Integer
        ' Checks the record for quick display and loads it into m_Rireki. The live record is tried
        ' first; on 15, only deletion log entries for the data number are read, so a record
        ' without a live row shows its logged state at deletion. Any other failure, or no deletion
        ' entry either, returns -255.
        Const THIS_METHOD_NAME As String = "ErrCheck_QuickDsp"

        Dim lw_ErrCode As Integer = -255
        Dim lw_Ret As Integer

        Try
            PO_ErrMsg = ""

            '-------------------------------
            '   削除済みかチェック
            '-------------------------------
            lw_Ret = Me.Read_D41_NYUSYU_HD(m_nDataNo, PO_ErrMsg)
            ' A non-zero live result other than 15 is a read error and ends the check.
            If lw_Ret <> 0 Then
                If lw_Ret = 15 Then
                    ' m_Rireki is still empty at this point, so after this read index 0 is the
                    ' oldest deletion entry.
                    lw_Ret = Me.Read_DR41_NYUSYU_HD_LOG(m_nDataNo, PO_ErrMsg, True)
                    Select Case lw_Ret
                        Case 0      'OK!
                        Case 15     'データ無しエラー
                            PO_ErrMsg = "指定された入出庫伝票は存在しません。" & Chr(13) & Chr(10) _
                                      & "（入出庫データヘッダ　データNo[" & m_nDataNo & "]）"
                            Return lw_ErrCode
                        Case Else
                            Return lw_ErrCode
                    End Select
                Else
                    Return lw_ErrCode
                End If
            End If

            '-------------------------------
            '   最新の更新履歴をセット
            '-------------------------------
            m_nRirekiPos = 0

            ' Quick display always shows index 0, which is the only entry when the live record
            ' exists.
            lw_ErrCode = 0

        Catch ex As System.Exception
            Dim w_Sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & w_Sf.GetMethod().ReflectedType.ToString & vbCrLf & w_Sf.GetMethod().Name
        End Try

        Return lw_ErrCode
    End Function
#End Region

#Region "入出庫履歴データヘッダー・データボディー読込"
    ''' <summary>
    ''' Reads every log header for the data number, oldest maintenance time first. It joins the
    ''' slip-type, warehouse, staff and office masters for display names and appends each header,
    ''' with its body lines, to m_Rireki. PI_DelOnly limits the rows to deletion entries. Returns 0,
    ''' 15 when the query reports Inv, or -255 with a message; headers already appended stay in
    ''' m_Rireki if a later body read fails.
    ''' </summary>
    Private Function Read_DR41_NYUSYU_HD_LOG(ByVal PI_DataNo As Integer, ByRef PO_ErrMsg As String, Optional ByVal PI_DelOnly As Boolean = False) As Integer
        Const THIS_METHOD_NAME As String = "Read_DR41_NYUSYU_HD_LOG"

        Dim lw_ErrCode As Integer = -255
        Dim lw_Err As Com01Def.Com01Err
        Dim lw_Sql As New System.Text.StringBuilder
        Dim lw_Ds As DataSet = Nothing
        Dim Ors_Hd As DataRow
        ' The company code is pasted into the SQL text, so any single quote in it is doubled
        ' first.
        Dim lw_KaiCd As String = Replace(FK01.gstrKaiCd, "'", "''")

        Dim w_OneHd As New HeaderRecord
        w_OneHd = Nothing

        Try
            PO_ErrMsg = ""
            lw_Sql.Length = 0
            '-------------------------------
            '   入出庫履歴データヘッダー読込
            '-------------------------------
            lw_Sql.AppendLine("SELECT ")
            lw_Sql.AppendLine(" NSHL.*, ")
            ' Every joined name is wrapped in ISNULL(..., ''), because SetToStructHd converts each
            ' column with CStr, which throws on DBNull; a header whose master row is missing gets
            ' an empty name instead.
            lw_Sql.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ")
            lw_Sql.AppendLine(" ISNULL(SK1.SOUKO_RM, '') AS NYUSOUKO_RM, ")
            lw_Sql.AppendLine(" ISNULL(SK2.SOUKO_RM, '') AS SYUSOUKO_RM, ")
            lw_Sql.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
            lw_Sql.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
            lw_Sql.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")
            lw_Sql.AppendLine("FROM ")
            lw_Sql.AppendLine(" DR41_NYUSYU_HD_LOG AS NSHL ")
            lw_Sql.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")
            lw_Sql.AppendLine("   DK.DENKU_CD = NSHL.DENKU_CD AND ")
            lw_Sql.AppendLine("   DK.KAISYA_CD = '" & lw_KaiCd & "' ")
            lw_Sql.AppendLine(" LEFT JOIN M50_SOUKO AS SK1 ON ")
            lw_Sql.AppendLine("   SK1.SOUKO_CD = NSHL.NYUSOUKO_CD AND ")
            lw_Sql.AppendLine("   SK1.KAISYA_CD = '" & lw_KaiCd & "' ")
            lw_Sql.AppendLine(" LEFT JOIN M50_SOUKO AS SK2 ON ")
            lw_Sql.AppendLine("   SK2.SOUKO_CD = NSHL.SYUSOUKO_CD AND ")
            lw_Sql.AppendLine("   SK2.KAISYA_CD = '" & lw_KaiCd & "' ")
            lw_Sql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
            lw_Sql.AppendLine("   TN.TAN_CD = NSHL.TAN_CD AND ")
            lw_Sql.AppendLine("   TN.KAISYA_CD = '" & lw_KaiCd & "' ")
            lw_Sql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
            lw_Sql.AppendLine("   JG.JIGYOU_CD = NSHL.JIGYOU_CD AND ")
            lw_Sql.AppendLine("   JG.KAISYA_CD = '" & lw_KaiCd & "' ")
            lw_Sql.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
            lw_Sql.AppendLine("   TN2.TAN_CD = NSHL.INPMAN AND ")
            lw_Sql.AppendLine("   TN2.KAISYA_CD = '" & lw_KaiCd & "' ")
            lw_Sql.AppendLine("WHERE ")
            lw_Sql.AppendLine(" NSHL.DATA_NO = " & PI_DataNo & " AND ")
            ' Quick display uses deletion-only mode when the live record is gone.
            If PI_DelOnly = True Then
                lw_Sql.AppendLine(" NSHL.LOG_FL = " & FKDef.genmLogKbn.Delete & " AND ")
            End If
            lw_Sql.AppendLine(" NSHL.KAISYA_CD = '" & lw_KaiCd & "' ")
            lw_Sql.AppendLine("ORDER BY ")
            ' Ordering by MNT_YMD makes index 0 the oldest entry, which the First button and the
            ' position label rely on.
            lw_Sql.AppendLine(" NSHL.MNT_YMD ")
            lw_Ds = New DataSet
            ' An Inv result from ExecuteAdapter maps to 15; any other non-Ok result maps to -255
            ' with a message.
            lw_Err = FK01.gcnnMain.ExecuteAdapter(lw_Sql.ToString, lw_Ds, "")
            If lw_Err <> Com01Def.Com01Err.Ok Then
                If lw_Err = Com01Def.Com01Err.Inv Then
                    lw_ErrCode = 15
                Else
                    PO_ErrMsg = "入出庫履歴データヘッダの読み込みに失敗しました。"
                End If
                Return lw_ErrCode
            End If
            For li_Row As Integer = 0 To lw_Ds.Tables(0).Rows.Count - 1
                Ors_Hd = lw_Ds.Tables(0).Rows(li_Row)
                Call SetToStructHd(Ors_Hd, w_OneHd)

                ' A negative body result aborts the load; a 15 from the body read is not negative,
                ' so the header is kept.
                If Me.Read_DR42_NYUSYU_BD_LOG(w_OneHd, PO_ErrMsg) < 0 Then Return lw_ErrCode

                m_Rireki.Add(w_OneHd)
            Next

            lw_ErrCode = 0

        Catch ex As System.Exception
            Dim w_Sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & w_Sf.GetMethod().ReflectedType.ToString & vbCrLf & w_Sf.GetMethod().Name
        Finally
            Try
                ' The DataSet is disposed on every path, and errors while disposing are ignored.
                If lw_Ds IsNot Nothing Then
                    lw_Ds.Dispose()
                    lw_Ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return lw_ErrCode
    End Function
#End Region
#Region "入出庫履歴データボディー読込"
    ''' <summary>
    ''' Reads the log body lines of one log header in LINE_NO order, adds each to its Body list and
    ''' adds its SUR to TotalQuantity. P_OneHd is passed ByRef because the header is updated in
    ''' place.
    ''' </summary>
    Private Function Read_DR42_NYUSYU_BD_LOG(ByRef P_OneHd As HeaderRecord, ByRef PO_ErrMsg As String) As Integer
        Const THIS_METHOD_NAME As String = "Read_DR42_NYUSYU_BD_LOG"

        Dim lw_ErrCode As Integer = -255
        Dim lw_Err As Com01Def.Com01Err
        Dim lw_Sql As New System.Text.StringBuilder
        Dim lw_Ds As DataSet = Nothing
        Dim Ors_Bd As DataRow
        Dim lw_KaiCd As String = Replace(FK01.gstrKaiCd, "'", "''")

        Dim w_OneBd As New BodyRecord
        w_OneBd = Nothing

        Try
            PO_ErrMsg = ""
            lw_Sql.Length = 0
            '-------------------------------
            '   入出庫履歴データボディー読込
            '-------------------------------
            lw_Sql.AppendLine("SELECT ")
            lw_Sql.AppendLine(" NSBL.*, ")
            lw_Sql.AppendLine(" ISNULL(SO.SOUKO_RM, '') AS SOUKO_RM, ")
            lw_Sql.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM ")
            lw_Sql.AppendLine("FROM ")
            lw_Sql.AppendLine(" DR42_NYUSYU_BD_LOG AS NSBL ")
            lw_Sql.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON ")
            lw_Sql.AppendLine(" SO.SOUKO_CD = NSBL.SOUKO_CD AND  ")
            lw_Sql.AppendLine(" SO.KAISYA_CD = '" & lw_KaiCd & "' ")
            lw_Sql.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")
            lw_Sql.AppendLine("   DK.DENKU_CD = NSBL.DENKU_CD AND ")
            lw_Sql.AppendLine("   DK.KAISYA_CD = '" & lw_KaiCd & "' ")
            lw_Sql.AppendLine("WHERE ")
            lw_Sql.AppendLine(" NSBL.DATA_NO = " & P_OneHd.DATA_NO & " AND ")
            ' Log bodies are tied to their header by data number plus the maintenance timestamp,
            ' passed as the text that SetToStructHd produced.
            lw_Sql.AppendLine(" NSBL.MNT_YMD = '" & P_OneHd.MNT_YMD & "' AND ")
            lw_Sql.AppendLine(" NSBL.KAISYA_CD = '" & lw_KaiCd & "' ")
            lw_Sql.AppendLine("ORDER BY ")
            lw_Sql.AppendLine(" NSBL.LINE_NO ")
            lw_Ds = New DataSet
            lw_Err = FK01.gcnnMain.ExecuteAdapter(lw_Sql.ToString, lw_Ds, "")
            If lw_Err <> Com01Def.Com01Err.Ok Then
                If lw_Err = Com01Def.Com01Err.Inv Then
                    lw_ErrCode = 15
                Else
                    PO_ErrMsg = "入出庫履歴データボディの読み込みに失敗しました。"
                End If
                Return lw_ErrCode
            End If
            For li_Row As Integer = 0 To lw_Ds.Tables(0).Rows.Count - 1
                Ors_Bd = lw_Ds.Tables(0).Rows(li_Row)
                Call SetToStructBd(Ors_Bd, w_OneBd)

                ' Example: lines with SUR 10, -2.5 and 4 give a TotalQuantity of 11.5.
                P_OneHd.TotalQuantity += w_OneBd.SUR
                ' BodyRecord is a structure, so Add stores a copy and reusing w_OneBd for the next
                ' row is harmless.
                P_OneHd.Body.Add(w_OneBd)
            Next

            lw_ErrCode = 0

        Catch ex As System.Exception
            Dim w_Sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & w_Sf.GetMethod().ReflectedType.ToString & vbCrLf & w_Sf.GetMethod().Name
        Finally
            Try
                If lw_Ds IsNot Nothing Then
                    lw_Ds.Dispose()
                    lw_Ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return lw_ErrCode
    End Function
#End Region

#Region "入出庫データヘッダー・データボディー読込"
    ''' <summary>
    ''' Reads the live header for the data number, with the same joins as the log read, and appends
    ''' it with its body as the last entry of m_Rireki. Only the first row is used. Returns 15 when
    ''' the query reports Inv, which callers treat as a missing live record.
    ''' </summary>
    Private Function Read_D41_NYUSYU_HD(ByVal PI_DataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        Const THIS_METHOD_NAME As String = "Read_D41_NYUSYU_HD"

        Dim lw_ErrCode As Integer = -255
        Dim lw_Err As Com01Def.Com01Err
        Dim lw_Sql As New System.Text.StringBuilder
        Dim lw_Ds As DataSet = Nothing
        Dim Ors_Hd As DataRow
        Dim lw_KaiCd As String = Replace(FK01.gstrKaiCd, "'", "''")

        Dim w_OneHd As New HeaderRecord
        w_OneHd = Nothing

        Try
            PO_ErrMsg = ""
            lw_Sql.Length = 0
            '-------------------------------
            '   入出庫データヘッダー読込
            '-------------------------------
            lw_Sql.AppendLine("SELECT ")
            lw_Sql.AppendLine(" NSH.*, ")
            ' The live table has no log flag, so a constant 0 is selected as LOG_FL and
            ' SetToStructHd reads it like a log row.
            lw_Sql.AppendLine(" 0 AS LOG_FL, ")
            lw_Sql.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ")
            lw_Sql.AppendLine(" ISNULL(SK1.SOUKO_RM, '') AS NYUSOUKO_RM, ")
            lw_Sql.AppendLine(" ISNULL(SK2.SOUKO_RM, '') AS SYUSOUKO_RM, ")
            lw_Sql.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
            lw_Sql.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
            lw_Sql.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")
            lw_Sql.AppendLine("FROM ")
            lw_Sql.AppendLine(" D41_NYUSYU_HD AS NSH ")
            lw_Sql.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")
            lw_Sql.AppendLine("   DK.DENKU_CD = NSH.DENKU_CD AND ")
            lw_Sql.AppendLine("   DK.KAISYA_CD = '" & lw_KaiCd & "' ")
            lw_Sql.AppendLine(" LEFT JOIN M50_SOUKO AS SK1 ON ")
            lw_Sql.AppendLine("   SK1.SOUKO_CD = NSH.NYUSOUKO_CD AND ")
            lw_Sql.AppendLine("   SK1.KAISYA_CD = '" & lw_KaiCd & "' ")
            lw_Sql.AppendLine(" LEFT JOIN M50_SOUKO AS SK2 ON ")
            lw_Sql.AppendLine("   SK2.SOUKO_CD = NSH.SYUSOUKO_CD AND ")
            lw_Sql.AppendLine("   SK2.KAISYA_CD = '" & lw_KaiCd & "' ")
            lw_Sql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
            lw_Sql.AppendLine("   TN.TAN_CD = NSH.TAN_CD AND ")
            lw_Sql.AppendLine("   TN.KAISYA_CD = '" & lw_KaiCd & "' ")
            lw_Sql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
            lw_Sql.AppendLine("   JG.JIGYOU_CD = NSH.JIGYOU_CD AND ")
            lw_Sql.AppendLine("   JG.KAISYA_CD = '" & lw_KaiCd & "' ")
            lw_Sql.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
            lw_Sql.AppendLine("   TN2.TAN_CD = NSH.INPMAN AND ")
            lw_Sql.AppendLine("   TN2.KAISYA_CD = '" & lw_KaiCd & "' ")
            lw_Sql.AppendLine("WHERE ")
            lw_Sql.AppendLine(" NSH.DATA_NO = " & PI_DataNo & " AND ")
            lw_Sql.AppendLine(" NSH.KAISYA_CD = '" & lw_KaiCd & "' ")
            lw_Ds = New DataSet
            lw_Err = FK01.gcnnMain.ExecuteAdapter(lw_Sql.ToString, lw_Ds, "")
            If lw_Err <> Com01Def.Com01Err.Ok Then
                If lw_Err = Com01Def.Com01Err.Inv Then
                    lw_ErrCode = 15
                Else
                    PO_ErrMsg = "入出庫データヘッダの読み込みに失敗しました。"
                End If
                Return lw_ErrCode
            End If
            Ors_Hd = lw_Ds.Tables(0).Rows(0)
            Call SetToStructHd(Ors_Hd, w_OneHd)

            If Me.Read_D42_NYUSYU_BD(w_OneHd, PO_ErrMsg) < 0 Then Return lw_ErrCode

            m_Rireki.Add(w_OneHd)

            lw_ErrCode = 0

        Catch ex As System.Exception
            Dim w_Sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & w_Sf.GetMethod().ReflectedType.ToString & vbCrLf & w_Sf.GetMethod().Name
        Finally
            Try
                If lw_Ds IsNot Nothing Then
                    lw_Ds.Dispose()
                    lw_Ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return lw_ErrCode
    End Function
#End Region
#Region "入出庫データボディー読込"
    ''' <summary>
    ''' Reads the live body lines of one header. It matches by data number and the header's own
    ''' company code, with no timestamp, and builds the total and the list the same way as the log
    ''' version.
    ''' </summary>
    Private Function Read_D42_NYUSYU_BD(ByRef P_OneHd As HeaderRecord, ByRef PO_ErrMsg As String) As Integer
        Const THIS_METHOD_NAME As String = "Read_D42_NYUSYU_BD"

        Dim lw_ErrCode As Integer = -255
        Dim lw_Err As Com01Def.Com01Err
        Dim lw_Sql As New System.Text.StringBuilder
        Dim lw_Ds As DataSet = Nothing
        Dim Ors_Bd As DataRow
        Dim lw_KaiCd As String = Replace(FK01.gstrKaiCd, "'", "''")

        Dim w_OneBd As New BodyRecord
        w_OneBd = Nothing

        Try
            PO_ErrMsg = ""
            lw_Sql.Length = 0
            '-------------------------------
            '   入出庫データボディー読込
            '-------------------------------
            lw_Sql.AppendLine("SELECT ")
            lw_Sql.AppendLine(" NSB.*, ")
            lw_Sql.AppendLine(" ISNULL(SO.SOUKO_RM, '') AS SOUKO_RM, ")
            lw_Sql.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM ")
            lw_Sql.AppendLine("FROM ")
            lw_Sql.AppendLine(" D42_NYUSYU_BD AS NSB ")
            lw_Sql.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON ")
            lw_Sql.AppendLine(" SO.SOUKO_CD = NSB.SOUKO_CD AND  ")
            lw_Sql.AppendLine(" SO.KAISYA_CD = '" & lw_KaiCd & "' ")
            lw_Sql.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")
            lw_Sql.AppendLine("   DK.DENKU_CD = NSB.DENKU_CD AND ")
            lw_Sql.AppendLine("   DK.KAISYA_CD = '" & lw_KaiCd & "' ")
            lw_Sql.AppendLine("WHERE ")
            lw_Sql.AppendLine(" NSB.DATA_NO = " & P_OneHd.DATA_NO & " AND ")
            lw_Sql.AppendLine(" NSB.KAISYA_CD = '" & Replace(P_OneHd.KAISYA_CD, "'", "''") & "' ")
            lw_Sql.AppendLine("ORDER BY ")
            lw_Sql.AppendLine(" NSB.LINE_NO ")
            lw_Ds = New DataSet
            lw_Err = FK01.gcnnMain.ExecuteAdapter(lw_Sql.ToString, lw_Ds, "")
            If lw_Err <> Com01Def.Com01Err.Ok Then
                If lw_Err = Com01Def.Com01Err.Inv Then
                    lw_ErrCode = 15
                Else
                    PO_ErrMsg = "入出庫データボディの読み込みに失敗しました。"
                End If
                Return lw_ErrCode
            End If
            For li_Row As Integer = 0 To lw_Ds.Tables(0).Rows.Count - 1
                Ors_Bd = lw_Ds.Tables(0).Rows(li_Row)
                Call SetToStructBd(Ors_Bd, w_OneBd)

                P_OneHd.TotalQuantity += w_OneBd.SUR
                P_OneHd.Body.Add(w_OneBd)
            Next

            lw_ErrCode = 0

        Catch ex As System.Exception
            Dim w_Sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & w_Sf.GetMethod().ReflectedType.ToString & vbCrLf & w_Sf.GetMethod().Name
        Finally
            Try
                If lw_Ds IsNot Nothing Then
                    lw_Ds.Dispose()
                    lw_Ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return lw_ErrCode
    End Function
#End Region

#Region "データ構造変換"
    ''' <summary>
    ''' Copies one header row into the record and trims the text columns. Every column read here
    ''' must exist in both the log and the live queries, since a missing or NULL column throws.
    ''' TotalQuantity and Body are reset so the body readers start from zero and an empty list.
    ''' </summary>
    Private Sub SetToStructHd(ByRef PI_dr As DataRow, ByRef PO_Struct As HeaderRecord)
        PO_Struct.KAISYA_CD = CStr(PI_dr("KAISYA_CD")).Trim
        PO_Struct.DATA_NO = CInt(PI_dr("DATA_NO"))
        PO_Struct.SETL_YMD = CStr(PI_dr("SETL_YMD")).Trim
        PO_Struct.MON_SIMYMD = CStr(PI_dr("MON_SIMYMD")).Trim
        PO_Struct.JDATA_NO = CInt(PI_dr("JDATA_NO"))
        PO_Struct.JYU_NO = CStr(PI_dr("JYU_NO")).Trim
        PO_Struct.DEN_YMD = CStr(PI_dr("DEN_YMD")).Trim
        PO_Struct.DEN_NO = CInt(PI_dr("DEN_NO"))
        PO_Struct.DENKU_CD = CStr(PI_dr("DENKU_CD")).Trim
        PO_Struct.DENKU_RM = CStr(PI_dr("DENKU_RM")).Trim
        PO_Struct.NYUSOUKO_CD = CStr(PI_dr("NYUSOUKO_CD")).Trim
        PO_Struct.NYUSOUKO_RM = CStr(PI_dr("NYUSOUKO_RM")).Trim
        PO_Struct.SYUSOUKO_CD = CStr(PI_dr("SYUSOUKO_CD")).Trim
        PO_Struct.SYUSOUKO_RM = CStr(PI_dr("SYUSOUKO_RM")).Trim
        PO_Struct.TAN_CD = CStr(PI_dr("TAN_CD")).Trim
        PO_Struct.TAN_RM = CStr(PI_dr("TAN_RM")).Trim
        PO_Struct.BUKA_CD = CStr(PI_dr("BUKA_CD")).Trim
        PO_Struct.JIGYOU_CD = CStr(PI_dr("JIGYOU_CD")).Trim
        PO_Struct.JIGYOU_RM = CStr(PI_dr("JIGYOU_RM")).Trim
        PO_Struct.TEKI_CD = CStr(PI_dr("TEKI_CD")).Trim
        PO_Struct.TEKI_NM1 = CStr(PI_dr("TEKI_NM1")).Trim
        PO_Struct.TEKI_NM2 = CStr(PI_dr("TEKI_NM2")).Trim
        PO_Struct.DENH_FL = CInt(PI_dr("DENH_FL"))
        PO_Struct.LOG_FL = CType(CInt(PI_dr("LOG_FL")), FKDef.genmLogKbn)
        PO_Struct.MNT_PG_ID = CStr(PI_dr("MNT_PG_ID")).Trim
        PO_Struct.MNT_PC_NM = CStr(PI_dr("MNT_PC_NM")).Trim
        ' The timestamp becomes text with the invariant culture, so '/' and ':' stay literal
        ' whatever the regional settings. This string is shown in lblMntYmd and is also the key in
        ' the log body query.
        PO_Struct.MNT_YMD = CDate(PI_dr("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.INPMAN = CStr(PI_dr("INPMAN")).Trim
        PO_Struct.INPMAN_RM = CStr(PI_dr("INPMAN_RM")).Trim
        PO_Struct.CNTER = CInt(PI_dr("CNTER"))
        PO_Struct.TotalQuantity = 0
        PO_Struct.Body = New List(Of BodyRecord)
        PO_Struct.Body.Clear()
    End Sub
    ''' <summary>
    ''' Copies one body row. The warehouse code and name are the only text columns left untrimmed,
    ''' and CompareDataList compares them as read.
    ''' </summary>
    Private Sub SetToStructBd(ByRef PI_dr As DataRow, ByRef PO_Struct As BodyRecord)
        PO_Struct.LINE_NO = CInt(PI_dr("LINE_NO"))
        PO_Struct.DENKU_CD = CStr(PI_dr("DENKU_CD")).Trim
        PO_Struct.DENKU_RM = CStr(PI_dr("DENKU_RM")).Trim
        PO_Struct.HIN_CD = CStr(PI_dr("HIN_CD")).Trim
        PO_Struct.HIN_NM1 = CStr(PI_dr("HIN_NM1")).Trim
        PO_Struct.KIKAKU = CStr(PI_dr("KIKAKU")).Trim
        PO_Struct.SOUKO_CD = CStr(PI_dr("SOUKO_CD"))
        PO_Struct.SOUKO_RM = CStr(PI_dr("SOUKO_RM"))
        PO_Struct.SUR = CDec(PI_dr("SUR"))
        PO_Struct.TANI_NM = CStr(PI_dr("TANI_NM")).Trim
        PO_Struct.BIKOU = CStr(PI_dr("BIKOU")).Trim
        PO_Struct.JDATA_NO = CInt(PI_dr("JDATA_NO"))
        PO_Struct.JYU_NO = CStr(PI_dr("JYU_NO")).Trim
        PO_Struct.CHECK_MK = CInt(PI_dr("CHECK_MK"))
    End Sub
#End Region



    ''' <summary>
    ''' One detail line as read from a body table; since it is a structure, each copy stored in a
    ''' Body list is independent.
    ''' </summary>
    Private Structure BodyRecord
        Public LINE_NO As Integer
        Public DENKU_CD As String
        Public DENKU_RM As String
        Public HIN_CD As String
        Public HIN_NM1 As String
        Public KIKAKU As String
        Public SOUKO_CD As String
        Public SOUKO_RM As String
        Public SUR As Decimal
        Public TANI_NM As String
        Public BIKOU As String
        Public JDATA_NO As Integer
        Public JYU_NO As String
        Public CHECK_MK As Integer
    End Structure

    ''' <summary>
    ''' Signature of AfterBgwKick; the sender is passed ByRef.
    ''' </summary>
    Public Delegate Sub AfterBgwKickEventHandler(ByRef sender As Object)

    '****************************************************************
    'bgwKickのアイドリング中にTimerで行う追加処理を戻すための定義群 -start-
    '****************************************************************
    Private Enum bgKickType
        Empty
    End Enum
    Private Enum bgKickResult
        Ok
        Err
    End Enum
    ''' <summary>
    ''' Groups the settings for launching another program (target id, executable path, command line)
    ''' with success flags and an error text; Initialize resets every field to empty, False or the
    ''' Empty task type.
    ''' </summary>
    Private Structure typBgKickInfo
        Public TaskType As bgKickType
        Public TargetPgId As String
        Public ExeFullPath As String
        Public ExeCmdLine As String
        Public IsEntryOk As Boolean
        Public IsKickOk As Boolean
        Public ErrMsg As String

        Public Sub Initialize()
            TaskType = bgKickType.Empty
            TargetPgId = ""
            ExeFullPath = ""
            ExeCmdLine = ""
            IsEntryOk = False
            IsKickOk = False
            ErrMsg = ""
        End Sub
    End Structure
    '****************************************************************
    '****************************************************************
    '****************************************************************

    Private Enum fldId
        ''' <summary>
        ''' Indices into m_SpdInfo.Fld. The displayed fields 0 to 9 must stay in step with
        ''' SetSpdInfo's Case lists and with SpdInitialize's loop up to 9.
        ''' </summary>
        DENKU_RM
        HIN_CD
        HIN_NM1
        KIKAKU
        SOUKO_CD
        SOUKO_RM
        SUR
        TANI_NM
        BIKOU
        CHECK_MK

        ''' <summary>
        ''' Count_Dsp (10) equals FldCnt_Dsp, and Dummy shares that value, so hidden fields start
        ''' right after the displayed ones.
        ''' </summary>
        Count_Dsp
        Dummy = Count_Dsp

        ''' <summary>
        ''' Count_All follows Dummy and is 11, matching FldCnt_All.
        ''' </summary>
        Count_All
    End Enum

    ''' <summary>
    ''' Screen modes; SubChangeMode applies them and m_Mode holds the current one.
    ''' </summary>
    Private Enum MyMode
        InitErr = 0
        KeyInp
        RirekiDsp
        QuickDsp
    End Enum

    ''' <summary>
    ''' Returns 0 when two headers match on the listed header fields, on the total quantity and on
    ''' every listed field of each body line, in order; 50 at the first difference; -255 with a
    ''' message on an exception. Fields not listed, such as the header's warehouse codes, slip type
    ''' or order number, take no part, so records that differ only there count as equal.
    ''' </summary>
    Private Function CompareDataList(ByRef PI_OneHd1 As HeaderRecord, ByRef PI_OneHd2 As HeaderRecord, ByRef PO_ErrMsg As String) As Integer

        ' Starts as "different"; each Exit Try leaves that result in place.
        CompareDataList = 50

        Try
            PO_ErrMsg = ""

            With PI_OneHd1

                If .JDATA_NO <> PI_OneHd2.JDATA_NO Then Exit Try
                If .DEN_YMD <> PI_OneHd2.DEN_YMD Then Exit Try
                If .TAN_CD <> PI_OneHd2.TAN_CD Then Exit Try
                If .JIGYOU_CD <> PI_OneHd2.JIGYOU_CD Then Exit Try
                If .TEKI_CD <> PI_OneHd2.TEKI_CD Then Exit Try
                If .TEKI_NM1 <> PI_OneHd2.TEKI_NM1 Then Exit Try
                If .TEKI_NM2 <> PI_OneHd2.TEKI_NM2 Then Exit Try
                If .TotalQuantity <> PI_OneHd2.TotalQuantity Then Exit Try

                ' Line counts are compared before the loop, so Body(i) of the second record is
                ' always in range.
                If .Body.Count <> PI_OneHd2.Body.Count Then Exit Try

                Dim i As Integer
                For i = 0 To .Body.Count - 1

                    If .Body(i).LINE_NO <> PI_OneHd2.Body(i).LINE_NO Then Exit Try
                    If .Body(i).DENKU_CD <> PI_OneHd2.Body(i).DENKU_CD Then Exit Try
                    If .Body(i).HIN_CD <> PI_OneHd2.Body(i).HIN_CD Then Exit Try
                    If .Body(i).HIN_NM1 <> PI_OneHd2.Body(i).HIN_NM1 Then Exit Try
                    If .Body(i).KIKAKU <> PI_OneHd2.Body(i).KIKAKU Then Exit Try
                    If .Body(i).SOUKO_CD <> PI_OneHd2.Body(i).SOUKO_CD Then Exit Try
                    If .Body(i).SOUKO_RM <> PI_OneHd2.Body(i).SOUKO_RM Then Exit Try
                    If .Body(i).SUR <> PI_OneHd2.Body(i).SUR Then Exit Try
                    If .Body(i).TANI_NM <> PI_OneHd2.Body(i).TANI_NM Then Exit Try
                    If .Body(i).BIKOU <> PI_OneHd2.Body(i).BIKOU Then Exit Try

                    If .Body(i).JDATA_NO <> PI_OneHd2.Body(i).JDATA_NO Then Exit Try

                    If .Body(i).CHECK_MK <> PI_OneHd2.Body(i).CHECK_MK Then Exit Try

                Next

            End With


            CompareDataList = 0

        Catch ex As Exception
            Dim stkFrm As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        stkFrm.GetMethod().ReflectedType.ToString & vbNewLine & _
                        stkFrm.GetMethod().Name
            CompareDataList = -255
        End Try

    End Function

    Private Sub SetNumericLabelText(ByVal PI_Label As Label, ByVal PI_Value As Object)

        If PI_Label Is Nothing Then Exit Sub

        With PI_Label

            ' Negative numbers show in red; other numbers and non-numeric values show in black.
            If IsNumeric(PI_Value) AndAlso CDec(PI_Value) < 0 Then
                .ForeColor = Color.Red
            Else
                .ForeColor = Color.Black
            End If

            .Text = ""

            If IsNumeric(PI_Value) Then
                Dim strLblName As String = PI_Label.Name
                ' The value is rounded to a whole number with thousands separators; for example,
                ' 12345.6 shows as 12,346 and -1200 as -1,200. A non-numeric value leaves the
                ' label empty.
                .Text = Format(CDec((PI_Value)), "#,##0")
            End If

        End With

    End Sub

    ''' <summary>
    ''' Lets the user choose among entries that share a slip number, listed in the FK05 lookup with
    ''' data number, deleted marker, slip number, date, slip type, warehouses, staff and order
    ''' number. The chosen row index comes back in PO_SelIdx. Exceptions are shown here, and the
    ''' result is 0 only if the lookup returned 0.
    ''' </summary>
    Private Function ShowSansyoForDenNo(ByVal PI_DataLst As List(Of FK03Nsk.gtypFK03Nsk), _
                                        ByRef PO_SelIdx As Integer) As Integer

        ShowSansyoForDenNo = -255

        Dim strErrMsg As String = ""
        Const CONST_TITLE As String = "入出庫更新履歴照会"
        Try
            PO_SelIdx = 0

            Dim tColStyles As FK05.gtypFK05ColStyles = Nothing
            tColStyles.Initialize()

            ' The first five columns stay fixed while the rest scroll.
            tColStyles.FrozenColCnt = 5

            With tColStyles.Col_0
                .Title = "データNo"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 0
                .Visible = True
            End With

            With tColStyles.Col_1
                .Title = "削除"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                .Width = 40
                .Visible = True
            End With

            With tColStyles.Col_2
                .Title = "伝票No"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 75
                .Visible = True
            End With
            With tColStyles.Col_3
                .Title = "入出庫日"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Center
                .Width = 90
                .Visible = True
            End With
            With tColStyles.Col_4
                .Title = "伝区"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 50
                .Visible = True
            End With
            With tColStyles.Col_5
                .Title = "入庫倉庫"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 85
                .Visible = True
            End With
            With tColStyles.Col_6
                .Title = "出庫倉庫"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 85
                .Visible = True
            End With
            With tColStyles.Col_7
                .Title = "担当者略名"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Left
                .Width = 85
                .Visible = True
            End With
            With tColStyles.Col_8
                .Title = "受注No"
                .HAlign = FarPoint.Win.Spread.CellHorizontalAlignment.Right
                .Width = 75
                .Visible = True
            End With

            Dim tLst As New List(Of FK05.gtypFK05Data)
            With tLst
                .Clear()

                Dim tData As FK05.gtypFK05Data = Nothing

                For i As Integer = 0 To PI_DataLst.Count - 1
                    tData.Initialize()
                    tData.Fld_0 = CStr(PI_DataLst(i).DATA_NO)       'データNo

                    ' A filled square marks deletion log entries; an empty square marks all
                    ' others.
                    If PI_DataLst(i).LOG_FL = FKDef.genmLogKbn.Delete Then
                        tData.Fld_1 = "■"
                    Else
                        tData.Fld_1 = "□"
                    End If
                    tData.Fld_2 = CStr(PI_DataLst(i).DEN_NO)        '伝票No
                    tData.Fld_3 = PI_DataLst(i).DEN_YMD             '入出庫日
                    ' Only an eight-character date string is reformatted with slashes; any other
                    ' value is listed as stored.
                    If tData.Fld_3.Length = 8 Then
                        tData.Fld_3 = Com06.ToYMDFormat(tData.Fld_3, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                    End If

                    tData.Fld_4 = PI_DataLst(i).DENKU_RM            '伝区名称
                    tData.Fld_5 = PI_DataLst(i).NYUSOUKO_RM         '入庫倉庫名称
                    tData.Fld_6 = PI_DataLst(i).SYUSOUKO_RM         '出庫倉庫名称
                    tData.Fld_7 = PI_DataLst(i).TAN_RM              '担当者略名
                    tData.Fld_8 = PI_DataLst(i).JYU_NO              '受注No

                    .Add(tData)
                Next

            End With

            ' A non-zero return from the lookup leaves this function at -255 without a message of
            ' its own.
            If FK05.ShowSansyo(Me, "伝票No", tColStyles, tLst, PO_SelIdx) <> 0 Then Exit Try

            ShowSansyoForDenNo = 0

        Catch ex As Exception
            Dim stkFrm As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        stkFrm.GetMethod().ReflectedType.ToString & vbNewLine & _
                        stkFrm.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, CONST_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Paints the entry at m_nRirekiPos: header labels, detail sheet, total quantity, the 1-based
    ''' position, who made the change and when, the program and PC used, and a coloured label for
    ''' the kind of change. Navigation buttons turn bold only in directions where another entry
    ''' exists. Callers set m_nRirekiPos first, and it must be a valid index into m_Rireki.
    ''' </summary>
    Private Function RefreshRireki(ByRef PO_ErrMsg As String) As Integer

        RefreshRireki = -255

        Try
            PO_ErrMsg = ""

            With m_Rireki(m_nRirekiPos)

                lblDenYmd.Text = Com06.ToYMDFormat(.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                lblJyuNo.Text = .JYU_NO
                lblTanCd.Text = .TAN_CD
                lblTanRm.Text = .TAN_RM
                lblJigyouRm.Text = .JIGYOU_RM
                lblTekiCd.Text = .TEKI_CD
                lblTekiNm1.Text = .TEKI_NM1
                lblTekiNm2.Text = .TEKI_NM2

            End With

            'メインデータ・・・SpreadSheet
            If SetSpdFromList(m_Rireki(m_nRirekiPos).Body, PO_ErrMsg) <> 0 Then
                Exit Try
            End If

            With m_Rireki(m_nRirekiPos)
                '合計数
                SetNumericLabelText(Me.lblGokeiSur, .TotalQuantity)
            End With

            lblRirekiPos.Text = CStr(m_nRirekiPos + 1)

            lblInpManRm.Text = m_Rireki(m_nRirekiPos).INPMAN_RM
            lblMntYmd.Text = m_Rireki(m_nRirekiPos).MNT_YMD

            With lblLogFl
                ' Insert shows as new (green), Update as after the change (blue), Delete as before
                ' deletion (red) and None as current (black); any other flag shows as unknown.
                Select Case m_Rireki(m_nRirekiPos).LOG_FL
                    Case FKDef.genmLogKbn.Insert
                        .Text = "新規"
                        .ForeColor = Color.Green
                    Case FKDef.genmLogKbn.Update
                        .Text = "修正後"
                        .ForeColor = Color.Blue
                    Case FKDef.genmLogKbn.Delete
                        .Text = "削除前"
                        .ForeColor = Color.Red
                    Case FKDef.genmLogKbn.None
                        .Text = "現在"
                        .ForeColor = Color.Black
                    Case Else
                        .Text = "(不明)"
                        .ForeColor = Color.Black
                End Select
            End With

            ' Example with three entries: at position 0, First and Previous are normal while Next
            ' and Last are bold; at position 2 it is the reverse; at position 1 all four are bold.
            If m_nRirekiPos > 0 Then
                btnMoveFirst.Font = m_fntBold
                btnMovePrevious.Font = m_fntBold
            Else
                btnMoveFirst.Font = m_fntUnBold
                btnMovePrevious.Font = m_fntUnBold
            End If

            If m_nRirekiPos < m_Rireki.Count - 1 Then
                btnMoveLast.Font = m_fntBold
                btnMoveNext.Font = m_fntBold
            Else
                btnMoveLast.Font = m_fntUnBold
                btnMoveNext.Font = m_fntUnBold
            End If

            lblMntPgId.Text = m_Rireki(m_nRirekiPos).MNT_PG_ID
            lblMntPcNm.Text = m_Rireki(m_nRirekiPos).MNT_PC_NM

            RefreshRireki = 0

        Catch ex As Exception
            Dim stkFrm As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        stkFrm.GetMethod().ReflectedType.ToString & vbNewLine & _
                        stkFrm.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' Writes the detail lines into the sheet, DanSuu rows per line, with each field at the Dan and
    ''' Retu set in m_SpdInfo. SpdResizeRowCount sizes the sheet from the entry at m_nRirekiPos, so
    ''' PI_Bd must be that entry's Body.
    ''' </summary>
    Private Function SetSpdFromList(ByVal PI_Bd As List(Of BodyRecord), ByRef PO_ErrMsg As String) As Integer

        SetSpdFromList = -255

        Try
            PO_ErrMsg = ""

            If SpdResizeRowCount(PO_ErrMsg) <> 0 Then Exit Try

            Dim nDan As Integer
            With m_SpdInfo

                For i As Integer = 0 To PI_Bd.Count - 1
                    nDan = i * .DanSuu

                    ' The line number appears once, in the row header of the record's first row.
                    spd1_Main.RowHeader.Cells(nDan, 0).Value = PI_Bd(i).LINE_NO

                    SpdComm.SetCellValue_String(spd1_Main, nDan + .Fld(fldId.DENKU_RM).Dan, .Fld(fldId.DENKU_RM).Retu, PI_Bd(i).DENKU_RM, False)

                    SpdComm.SetCellValue_String(spd1_Main, nDan + .Fld(fldId.HIN_CD).Dan, .Fld(fldId.HIN_CD).Retu, PI_Bd(i).HIN_CD, False)

                    SpdComm.SetCellValue_String(spd1_Main, nDan + .Fld(fldId.HIN_NM1).Dan, .Fld(fldId.HIN_NM1).Retu, PI_Bd(i).HIN_NM1, False)

                    SpdComm.SetCellValue_String(spd1_Main, nDan + .Fld(fldId.KIKAKU).Dan, .Fld(fldId.KIKAKU).Retu, PI_Bd(i).KIKAKU, False)

                    SpdComm.SetCellValue_String(spd1_Main, nDan + .Fld(fldId.SOUKO_CD).Dan, .Fld(fldId.SOUKO_CD).Retu, PI_Bd(i).SOUKO_CD, False)

                    SpdComm.SetCellValue_String(spd1_Main, nDan + .Fld(fldId.SOUKO_RM).Dan, .Fld(fldId.SOUKO_RM).Retu, PI_Bd(i).SOUKO_RM, False)

                    SpdComm.SetCellValue_Decimal(spd1_Main, nDan + .Fld(fldId.SUR).Dan, .Fld(fldId.SUR).Retu, PI_Bd(i).SUR, False)

                    SpdComm.SetCellValue_String(spd1_Main, nDan + .Fld(fldId.TANI_NM).Dan, .Fld(fldId.TANI_NM).Retu, PI_Bd(i).TANI_NM, False)

                    SpdComm.SetCellValue_String(spd1_Main, nDan + .Fld(fldId.BIKOU).Dan, .Fld(fldId.BIKOU).Retu, PI_Bd(i).BIKOU, False)

                    ' Any non-zero CHECK_MK shows as a ticked box.
                    SpdComm.SetCellValue_Boolean(spd1_Main, nDan + .Fld(fldId.CHECK_MK).Dan, .Fld(fldId.CHECK_MK).Retu, (PI_Bd(i).CHECK_MK <> 0), False)

                Next
            End With

            SetSpdFromList = 0

        Catch ex As Exception
            Dim stkFrm As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        stkFrm.GetMethod().ReflectedType.ToString & vbNewLine & _
                        stkFrm.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' Makes the sheet exactly Body.Count × DanSuu rows for the current entry. Extra rows are cut
    ''' off; missing ones are added from the current end through SpdComm2.AddNewRow, with the new
    ''' upper row light blue and the one below it white. Example: two lines need 4 rows, so a 10-row
    ''' sheet is cut to 4 and an empty sheet grows from row 0.
    ''' </summary>
    Private Function SpdResizeRowCount(ByRef PO_ErrMsg As String) As Integer

        SpdResizeRowCount = -255

        Try
            PO_ErrMsg = ""

            Dim nRowCnt_SpdMain As Integer = spd1_Main.RowCount
            Dim nNeedRows As Integer = m_Rireki(m_nRirekiPos).Body.Count * m_SpdInfo.DanSuu

            If nRowCnt_SpdMain > nNeedRows Then
                spd1_Main.RowCount = nNeedRows
            ElseIf nRowCnt_SpdMain < nNeedRows Then
                Dim nRow As Integer = nRowCnt_SpdMain
                Do While nRow < nNeedRows
                    SpdComm2.AddNewRow(m_SpdInfo, spd1_Main, nRow, SpdComm2.cellBorderType.Meisai_Top, Nothing)

                    With spd1_Main
                        .Cells(nRow, 0, nRow, m_SpdInfo.ColCnt_Dsp - 1).BackColor = m_SpdRowBakcColor_Upper
                        .Cells(nRow + 1, 0, nRow + 1, m_SpdInfo.ColCnt_Dsp - 1).BackColor = m_SpdRowBakcColor_Lower
                    End With
                    ' The loop resumes from the sheet's new row count after each AddNewRow call,
                    ' until the needed count is reached.
                    nRow = spd1_Main.RowCount
                Loop
            End If

            SpdResizeRowCount = 0

        Catch ex As Exception
            Dim stkFrm As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        stkFrm.GetMethod().ReflectedType.ToString & vbNewLine & _
                        stkFrm.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' Moves m_nRirekiPos for the pressed navigation button and repaints through RefreshRireki. At
    ''' either end the move is refused with a beep and nothing is redrawn; for example, Previous at
    ''' position 0 only beeps.
    ''' </summary>
    Private Sub SubMoveBtnSyori(ByVal PI_Button As Button)

        Const CONST_TITLE As String = "入出庫更新履歴照会"
        Dim strErrMsg As String = ""

        Try
            Select Case PI_Button.Name

                Case btnMoveFirst.Name
                    If m_nRirekiPos > 0 Then
                        m_nRirekiPos = 0
                    Else
                        Beep() : Exit Sub
                    End If

                Case btnMovePrevious.Name
                    If m_nRirekiPos > 0 Then
                        m_nRirekiPos -= 1
                    Else
                        Beep() : Exit Sub
                    End If

                Case btnMoveNext.Name
                    If m_nRirekiPos < m_Rireki.Count - 1 Then
                        m_nRirekiPos += 1
                    Else
                        Beep() : Exit Sub
                    End If

                Case btnMoveLast.Name
                    If m_nRirekiPos < m_Rireki.Count - 1 Then
                        m_nRirekiPos = m_Rireki.Count - 1
                    Else
                        Beep() : Exit Sub
                    End If

                Case Else
                    Exit Sub
            End Select

            ' Any error text from RefreshRireki comes back in strErrMsg, and the Finally block
            ' shows it.
            RefreshRireki(strErrMsg)

        Catch ex As Exception
            Dim stkFrm As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        stkFrm.GetMethod().ReflectedType.ToString & vbNewLine & _
                        stkFrm.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, CONST_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

End Class
