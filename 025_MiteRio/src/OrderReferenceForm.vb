' Provides a read-only lookup of one purchase order and its logged revisions. An order is chosen
' by typing its number into txtHtuNo or picking it in a search dialog. The readers then append
' snapshots to m_Rireki: log rows oldest first, with the current header last. Each snapshot's
' details are summed into its header totals. One snapshot at a time is shown in the header labels
' and in a spread grid that uses two rows per detail line. Load requires a header data number as
' the third startup argument and shows it through SubModeQuickDsp, without history navigation. The
' order-number path goes through SubModeRirekiDsp and lets the user browse every revision with the
' move buttons. SubChangeMode switches the panels and the F6 button between the four MyMode
' states. Because the readers only add entries, HensuuClear_On_DataInput must run before every
' load. m_nRirekiPos must point at the entry whose details fill the grid.
Option Explicit On
Option Strict Off
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Buttons
Imports GrapeCity.Win.Calendar
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model
Imports System.IO.File
Imports System.ComponentModel
Imports System.Text
Imports System.Data.SqlClient
Imports GrapeCity.Win.Editors.Fields
Imports System.Globalization
Imports GrapeCity.Framework.InputMan.Win.EventArgs
Imports FarPoint.Win
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class OrderReferenceForm
    Inherits FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents _phoneNoLabel As System.Windows.Forms.Label
    Friend WithEvents _address2Label As System.Windows.Forms.Label
    Friend WithEvents _address1Label As System.Windows.Forms.Label
    Friend WithEvents lblPostNo As System.Windows.Forms.Label
    Friend WithEvents lblKenmei As System.Windows.Forms.Label
    Friend WithEvents _areaCodeLabel As System.Windows.Forms.Label
    Friend WithEvents lblTekiNm2 As System.Windows.Forms.Label
    Friend WithEvents lblTekiNm1 As System.Windows.Forms.Label
    Friend WithEvents lblTekiCd As System.Windows.Forms.Label
    Friend WithEvents _orderNoLabel As System.Windows.Forms.Label
    Friend WithEvents lblJyuNo_Title As System.Windows.Forms.Label
    Friend WithEvents DropDownButton1 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents lblGenkakeFl_Title As System.Windows.Forms.Label
    Friend WithEvents pnlGenkakeFl As System.Windows.Forms.Panel
    ''' <summary>
    ''' Checked from the shown snapshot's GENKAKE_FL by SubModeQuickDsp and RefreshRireki: Cash
    ''' checks the cash button, and every other value checks the credit button.
    ''' </summary>
    Friend WithEvents radGenkakeFl_Cash As Ctl_ColorRadio
    Friend WithEvents radGenkakeFl_Kake As Ctl_ColorRadio
    Friend WithEvents pnlHtuState As System.Windows.Forms.Panel
    ''' <summary>
    ''' Checked from HTU_STATE: Yoyaku checks the reservation button, and any other state checks the
    ''' order button. The two display paths use the same rule.
    ''' </summary>
    Friend WithEvents radHtuState_Yyk As Ctl_ColorRadio
    Friend WithEvents radHtuState_Htu As Ctl_ColorRadio
    Friend WithEvents lblHtuState_Title As System.Windows.Forms.Label
    Friend WithEvents lblOtherSum As System.Windows.Forms.Label
    Friend WithEvents lblOtherSum_Title As System.Windows.Forms.Label
    Friend WithEvents lblHanbaiSum As System.Windows.Forms.Label
    Friend WithEvents lblHanbaiSum_Title As System.Windows.Forms.Label
    Friend WithEvents lblRentalSum As System.Windows.Forms.Label
    Friend WithEvents lblRentalSum_Title As System.Windows.Forms.Label
    Friend WithEvents lblKikan As System.Windows.Forms.Label
    Friend WithEvents lblHenkKbn As System.Windows.Forms.Label
    Friend WithEvents lblHenkTime As System.Windows.Forms.Label
    Friend WithEvents lblEndYmd As System.Windows.Forms.Label
    Friend WithEvents lblHaitKbn As System.Windows.Forms.Label
    Friend WithEvents lblHaitTime As System.Windows.Forms.Label
    Friend WithEvents lblHaitYmd As System.Windows.Forms.Label
    Friend WithEvents lblKikan_Title As System.Windows.Forms.Label
    Friend WithEvents lblEndYmd_Title As System.Windows.Forms.Label
    Friend WithEvents lblHaitYmd_Title As System.Windows.Forms.Label
    Friend WithEvents lblStartYmd_Title As System.Windows.Forms.Label
    Friend WithEvents lblStartYmd As System.Windows.Forms.Label
    ''' <summary>
    ''' Made visible only by SubModeQuickDsp, when the displayed header came from a log row whose
    ''' LOG_FL is Delete. SubModeRirekiDsp hides it because lblLogFl shows the state of each entry
    ''' instead.
    ''' </summary>
    Friend WithEvents lblNotice As System.Windows.Forms.Label
    Friend WithEvents lblJurSum_Kg As System.Windows.Forms.Label
    Friend WithEvents lblJurSum As System.Windows.Forms.Label
    Friend WithEvents lblJurSum_Title As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblSiyoNittei As System.Windows.Forms.Label
    Friend WithEvents lblHaitJoken As System.Windows.Forms.Label
    Friend WithEvents lblHenkJoken As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_7 As Panel
    Friend WithEvents lblTorihikiHou As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents ToolTip1 As ToolTip
    ''' <summary>
    ''' Both maintenance labels are visible only in RirekiDsp and QuickDsp modes. Their text is
    ''' filled only by RefreshRireki, so in QuickDsp they show whatever HensuuClear_On_DataInput
    ''' left, which is blank.
    ''' </summary>
    Friend WithEvents _maintenanceProgramIdLabel As Label
    Friend WithEvents _maintenancePcNameLabel As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    ''' <summary>
    ''' RefreshRireki fills this label with the memo flattened to one line. The full text stays in
    ''' g_sMemo.
    ''' </summary>
    Friend WithEvents lblMemo As Label
    ''' <summary>
    ''' Shown only for snapshots whose IMPORT_FL is not the "no" value. It is hidden otherwise.
    ''' </summary>
    Friend WithEvents lblImport As Label
    Friend WithEvents pnlHdLine_9 As Panel
    ''' <summary>
    ''' Acts as a link only when the stored path contains a backslash. For any other text the
    ''' display code sets a zero-length LinkArea, so nothing is clickable.
    ''' </summary>
    Friend WithEvents lblFilePath As LinkLabel
    Friend WithEvents Label6 As Label

    '=========================================================================================
    '　共通
    '=========================================================================================
    '★定数
    Private Const C_SPD_DANSUU_ONELINE As Integer = 2               'Spreadの1行=2段

    '列スタイル Name
    Private Const C_STYLENAME_CHK As String = "styChk"                          'チェックボックス
    ''' <summary>
    ''' Each style name is registered on _spreadView by SpdMakeNamedStyle in the constructor and is
    ''' referenced through CellStyleNm in SetSpdInfo. Every name that SetSpdInfo uses needs a
    ''' matching registration there.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"                        '文字列(左詰)
    Private Const C_STYLENAME_TEXT_MID As String = "styTextMid"                 '文字列(中詰)
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"             '文字列(右詰)
    Private Const C_STYLENAME_YMD As String = "styYmd"                          '年月日
    Private Const C_STYLENAME_KIN As String = "styKin"                          '金額(単価)
    Private Const C_STYLENAME_INTEGER As String = "styNum"                      '整数(右詰)(0表示)
    ''' <summary>
    ''' JLINE_NO uses this style. The detail query turns a missing linked order line into 0 with
    ''' ISNULL, so such a detail shows an empty cell instead of a zero.
    ''' </summary>
    Private Const C_STYLENAME_INTEGER_HIDE_ZERO As String = "styNum_HideZero"  '整数(右詰)(0非表示)
    Private Const C_STYLENAME_SUR As String = "stySur"                          '小数(数量)(少数2桁)
    Private Const C_STYLENAME_JUR As String = "styJur"                          '小数(重量)(少数3桁)
    Private Const C_STYLENAME_TANKA As String = "styTanka"                      '小数(単価)(少数2桁)

    '=========================================================================================
    '　モジュール変数
    '=========================================================================================
    ''' <summary>Spread作成情報</summary>
    Private m_SpdInfo As SpdComm2.gtypSpdInfo

    '画面の状態
    Private m_Mode As MyMode
    '伝票検索パネルの文字入力を可能にする

    'Keyに対応するDB上のキー

    '呼び出しもと画面のハンドル(編集を行った画面)

    '更新用クラス
    Private m_clsSirsk As CLS_M42_Sirsk
    ''' <summary>
    ''' Supplier master record for the displayed order. It is copied from m_clsSirsk.myData when
    ''' GetOneSirsk returns 0 and reset with Initialize(False) when it returns 15. A blank CD makes
    ''' the name label show the deleted-master text in red.
    ''' </summary>
    Private m_Sirsk As CLS_M42_Sirsk.gtypSirsk

    '履歴
    ''' <summary>
    ''' This is the position of the current slip within m_Rireki. It starts at 0, and m_Rireki
    ''' starts as Nothing, so indexing the history before a list is assigned raises an exception. An
    ''' empty list also has no valid position.
    ''' </summary>
    Private m_nRirekiPos As Integer

    '単価Bold/Italy用
    Private m_fntBold As Font
    ''' <summary>
    ''' Both fonts are built in Load from btnMoveFirst's font. RefreshRireki gives a move button the
    ''' bold font when a move in that direction is possible and the plain font otherwise.
    ''' </summary>
    Private m_fntUnBold As Font
    ''' <summary>
    ''' Raised only through RaiseEvent_AfterBgwKick, which passes this form as the sender.
    ''' </summary>
    Public Event AfterBgwKick As AfterBgwKickEventHandler

End Class

Partial Public Class OrderReferenceForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Detail rows alternate these colours: the upper row of each two-row detail is light blue and
    ''' the lower row is white. SpdResizeRowCount applies them only to rows it adds, so existing
    ''' rows keep their colours when the grid shrinks.
    ''' </summary>
    Private m_SpdRowBakcColor_Upper As Color = FK01.gcolorLightBlue
    Private m_SpdRowBakcColor_Lower As Color = Color.White

    ''' <summary>
    ''' Set to True when the order was picked in the search dialog and to False when the dialog was
    ''' cancelled. Typing a number and validating it leaves the flag as it was. SubModeInit reopens
    ''' the dialog on F6 only while the flag is True.
    ''' </summary>
    Private m_bAutoDenpyoBox As Boolean = False
    ''' <summary>
    ''' Header data number that ValidateOrderNo and ErrCheck_QuickDsp read by. txtHtuNo shows the
    ''' order number, but the reads key on this value. The dialog, Validating and the startup
    ''' argument therefore set both together, and every clearing path resets this to 0.
    ''' </summary>
    Private m_nDataNo As Integer = 0
    ''' <summary>
    ''' Parsed from the second startup argument. The value 0 means no caller window, so FormClosing
    ''' skips bringing one to the front.
    ''' </summary>
    Private m_Yobidasimoto_Handle As Integer = 0      '呼び出し元ハンドル
    ''' <summary>
    ''' Header snapshots of one order, held by value. The log readers add rows ordered by MNT_YMD,
    ''' and Read_D21_HTU_HD adds the current row after them. Nothing here removes entries except
    ''' ValidateOrderNo's duplicate check and HensuuClear_On_DataInput.
    ''' </summary>
    Private m_Rireki As New List(Of OrderHeader)

    'BackgroundWorker用 Event,Sub（フォーマット Event,Sub）

    Sub RaiseEvent_AfterBgwKick()
        RaiseEvent AfterBgwKick(Me)
    End Sub

    ''' <summary>
    ''' Prepares the key box, the named spread styles, the field layout and the supplier reader, in
    ''' that order. Each helper returns nonzero with its reason in Msg. Exit Sub still runs Finally,
    ''' which shows Msg and marks the dialog result Abort.
    ''' </summary>
    Sub New()

        InitializeComponent()

        Dim Msg As String = ""

        Try
            lblFrmTitle.Text = "発注参照"
            Me.Text = lblFrmTitle.Text
            lblSetumei.Text = ""

            'NrmCtlプロパティセット
            SetNrmCtlProperty()

            '汎用スタイル作成
            If SpdMakeNamedStyle(Msg) <> 0 Then Exit Sub
            '汎用スプレッド設定セット
            If SetSpdInfo(Msg) <> 0 Then Exit Sub

            ' Created only after both spread setups succeed. An early exit leaves it Nothing, and
            ' the later GetOneSirsk calls then raise inside their callers' Catch blocks, which
            ' report the error.
            m_clsSirsk = New CLS_M42_Sirsk(FK01.gcnnMain)

        Catch ex As Exception

            ' Frame 0 is this constructor, so the message names this class and method under the
            ' exception text.
            Dim st As New StackTrace()

            With ex
                Msg = .Message & vbCrLf & vbCrLf & _
                              st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                              st.GetFrame(0).GetMethod.Name
            End With

        Finally

            ' Msg is still empty on success, so nothing is shown and DialogResult is left alone.
            If Msg <> "" Then
                MessageBox.Show(Msg, "発注参照", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

End Class

Partial Public Class OrderReferenceForm
    Inherits FRM_COM01_001

    '=========================================================================================
    '   コントロール宣言
    '=========================================================================================
#Region "コントロール宣言"

#End Region

    '=========================================================================================
    '   定数宣言
    '=========================================================================================
#Region "定数宣言"

#End Region

    '=========================================================================================
    '   変数宣言
    '=========================================================================================
#Region "変数宣言"

#End Region

    '=========================================================================================
    '   フォームイベント
    '=========================================================================================
#Region "フォームイベント"

    ''' <summary>
    ''' Runs the setup steps in a fixed order, stopping at the first one that returns nonzero with
    ''' Msg set. DispSetting_By_DenpyoKinou must run before SpdInitialize because it clears IsDisp
    ''' on SOUKO_RM, which SpdInitialize reads when it decides which columns to hide. Then the saved
    ''' window state is restored and the order named by the startup arguments is displayed.
    ''' </summary>
    Private Sub OrderReferenceForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim Msg As String = ""
        Dim strIniWk As String = ""
        Dim blnSetIniInfo As Boolean = False

        Try

            '起動元ページのHWNDをアクティブ表示中フォームとして保存
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, Msg) < 0 Then Exit Sub

            '自動ｷｰ退避処理
            If SetShortcutsAll(Msg) <> 0 Then Exit Sub

            '伝票起動時に表示する欄を設定
            If DispSetting_By_DenpyoKinou(Msg) <> 0 Then Exit Sub

            'ヘッダー部の高さを縮める
            If ShrinkHeaderPanel(Msg) <> 0 Then Exit Sub

            'スプレッド初期化
            If SpdInitialize(Msg) <> 0 Then Exit Sub

            '画面の大きさを復元
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strIniWk) = 0 Then
                ' The stored value is the integer of FormWindowState. The value 1 (Minimized) is
                ' ignored so the form opens at its designer size, and 2 restores Maximized. 0 or
                ' any other number restores the saved Left, Top, Width and Height, each only when
                ' it exists and is numeric.
                If IsNumeric(strIniWk) Then
                    Select Case CInt(strIniWk)
                        Case 1
                            '最小化の保存
                        Case 2
                            '最大化の保存
                            Me.WindowState = FormWindowState.Maximized
                        Case Else
                            '通常サイズの保存
                            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strIniWk) = 0 Then
                                If IsNumeric(strIniWk) Then
                                    Me.Left = CInt(strIniWk)
                                End If
                            End If
                            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strIniWk) = 0 Then
                                If IsNumeric(strIniWk) Then
                                    Me.Top = CInt(strIniWk)
                                End If
                            End If
                            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strIniWk) = 0 Then
                                If IsNumeric(strIniWk) Then
                                    Me.Width = CInt(strIniWk)
                                End If
                            End If
                            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strIniWk) = 0 Then
                                If IsNumeric(strIniWk) Then
                                    Me.Height = CInt(strIniWk)
                                End If
                            End If
                    End Select
                End If
            End If

            'フォント調整
            m_fntBold = New System.Drawing.Font(btnMoveFirst.Font, btnMoveFirst.Font.Style Or FontStyle.Bold)
            ' Both variants are derived from the same base font, so the move buttons change only
            ' in weight when RefreshRireki swaps fonts.
            m_fntUnBold = New System.Drawing.Font(btnMoveFirst.Font, btnMoveFirst.Font.Style Xor FontStyle.Bold)

            '変数とコントロールの初期化
            m_nDataNo = 0
            txtHtuNo.Text = ""
            _orderNoLabel.Text = ""
            lblSirskCd.Text = ""
            ' Clears the supplier record so that a failed load cannot leave a previous supplier's
            ' name behind.
            m_Sirsk.Initialize(False)
            lblSirskNm.Text = ""
            TaxKindLabel.Text = ""

            '起動引数からハンドル値を取得
            If FK01.gstrAddParam.Length >= 2 Then
                ' The second startup argument is the caller's window handle. A non-numeric value
                ' leaves the handle at 0.
                If IsNumeric(FK01.gstrAddParam(1)) Then m_Yobidasimoto_Handle = CInt(FK01.gstrAddParam(1))
            End If


            ' The third argument must be a numeric header data number. For example, arguments
            ' ("x", "1234", "56") give caller handle 1234 and call SubModeQuickDsp(56). With fewer
            ' than three arguments, or a non-numeric third one, the form reports a system error
            ' instead.
            If FK01.gstrAddParam.Length >= 3 AndAlso IsNumeric(FK01.gstrAddParam(2)) Then
                SubModeQuickDsp(CInt(FK01.gstrAddParam(2)))
                ' Logs the order number and supplier code that SubModeQuickDsp has just put into
                ' the controls. After a failed load both are still the blanks set above.
                FK01.FK01_WriteOpeLog("表示", "発注No: " & txtHtuNo.Text & ", 仕入先コード: " & lblSirskCd.Text)
                ' Set even when SubModeQuickDsp failed, because that method switches to InitErr
                ' and shows its own message. The Finally here only has to handle the
                ' missing-argument and exception paths.
                blnSetIniInfo = True
            Else
                Msg = "システムエラーです。" & vbCrLf & "起動引数（データNo）を指定せずにこの画面を呼出されました。"
            End If

        Catch ex As Exception
            Dim ST As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            Msg = ex.Message & vbCrLf & vbCrLf & ST.GetMethod().ReflectedType.ToString & vbCrLf & ST.GetMethod().Name
        Finally
            ' InitErr hides every group, so a form that did not load data shows nothing usable
            ' besides the message.
            If Not blnSetIniInfo Then
                SubChangeMode(MyMode.InitErr)
            End If
            If Msg <> "" Then
                ' Shows the form first so that it is on screen behind the message box.
                Me.Show()
                MessageBox.Show(Msg, "発注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub OrderReferenceForm_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged
        ' SubModeRirekiDsp and SubModeQuickDsp disable the form while they read. This handler ties
        ' the wait cursor and the progress animation to that period and restores both when the
        ' form is re-enabled.
        If Me.Enabled Then
            Cursor = Cursors.Default
            Me.Ani_ProgressRev1.EndDsp()
        Else
            Cursor = Cursors.WaitCursor
            Me.Ani_ProgressRev1.StartDsp()
        End If
    End Sub

    Private Sub OrderReferenceForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Ctrl+Up, Ctrl+Left, Ctrl+Right and Ctrl+Down go to the first, previous, next and last
        ' entry. Each works only while its button is enabled. Focus moves to the button first, so
        ' its GotFocus handler updates the description, and then the same SubMoveBtnSyori used by
        ' clicks runs.
        Select Case e.KeyCode
            Case Keys.Up
                If e.Control And btnMoveFirst.Enabled Then
                    e.Handled = True
                    btnMoveFirst.Focus()
                    SubMoveBtnSyori(btnMoveFirst)
                End If
            Case Keys.Left
                If e.Control And btnMovePrevious.Enabled Then
                    e.Handled = True
                    btnMovePrevious.Focus()
                    SubMoveBtnSyori(btnMovePrevious)
                End If
            Case Keys.Right
                If e.Control And btnMoveNext.Enabled Then
                    e.Handled = True
                    btnMoveNext.Focus()
                    SubMoveBtnSyori(btnMoveNext)
                End If
            Case Keys.Down
                If e.Control And btnMoveLast.Enabled Then
                    e.Handled = True
                    btnMoveLast.Focus()
                    SubMoveBtnSyori(btnMoveLast)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Logs the exit, ends the order lookup helper and saves the window state and bounds for Load
    ''' to restore. It then raises the caller window when a handle was given. Any exception is
    ''' swallowed so that closing cannot be blocked.
    ''' </summary>
    Private Sub OrderReferenceForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try

            '終了操作をログ出力
            FK01.FK01_WriteOpeLog("終了", "")

            '発注参照を終了する
            FK03Htu.EndSansyo()

            '画面の大きさを保存
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))

            '起動元フォームを最前面にする
            If m_Yobidasimoto_Handle <> 0 Then
                ' The stored Integer handle is widened to IntPtr for the helper that brings the
                ' caller to the front.
                FK01.FK01_FncToTopGamenEx(CType(m_Yobidasimoto_Handle, IntPtr), "")
            End If

        Catch ex As Exception
            '閉じる　処理中のため、Try内で何かあっても何もしない
        End Try

    End Sub

#End Region

    '=========================================================================================
    '   コントロール系イベント
    '=========================================================================================
#Region "コントロール系イベント"

    ''' <summary>
    ''' Cancels the editor's own dropdown and replays the event as an F4 key press. Opening the
    ''' dropdown therefore shows the order search dialog. The name check limits this to txtHtuNo.
    ''' </summary>
    Private Sub NrmCtrl_DropDownOpening(sender As Object, e As DropDownOpeningEventArgs) Handles txtHtuNo.DropDownOpening
        e.Cancel = True
        Dim MyKey As KeyEventArgs = New KeyEventArgs(Keys.F4)

        '発注参照
        If CType(sender, Control).Name = txtHtuNo.Name Then txtHtuNo_KeyDown(sender, MyKey)

    End Sub

    ''' <summary>
    ''' One handler for every control that has a description. ShowSetumei picks the text by control
    ''' name, and -1 for row and column marks a non-grid control.
    ''' </summary>
    Private Sub NrmCtl_GotFocus(sender As Object, e As EventArgs) Handles _
        txtHtuNo.GotFocus, _
        btnMemo.GotFocus, _
        btnMoveFirst.GotFocus, btnMovePrevious.GotFocus, btnMoveLast.GotFocus, btnMoveNext.GotFocus, _
        btnF5.GotFocus, btnF6.GotFocus, btnF7.GotFocus, btnF8.GotFocus, btnF9.GotFocus, btnF10.GotFocus, btnF11.GotFocus, btnF12.GotFocus

        ShowSetumei(CType(sender, Control).Name, -1, -1)

    End Sub

    ''' <summary>
    ''' While no dropdown is open, Enter on the memo button moves focus instead of clicking it.
    ''' Shift+Enter moves backwards because the forward argument is Not e.Shift.
    ''' </summary>
    Private Sub NrmCtl_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles btnMemo.KeyDown

        'コンボボックスがドロップダウン中でないこと
        If Not CtlDef.GetCustomControlIsDroppedDown(sender) Then
            Select Case e.KeyCode
                Case Keys.Enter '改行キー操作

                    '通常操作（スペースキーと同じ動き）
                    e.Handled = True
                    ' The tab-stop-only argument follows the sender's own TabStop. Nested
                    ' containers are searched, and the search wraps past the last control.
                    Me.SelectNextControl(DirectCast(sender, Control), Not e.Shift, DirectCast(sender, Control).TabStop, True, True)

            End Select
        End If

    End Sub

    ''' <summary>
    ''' A full-width space typed in the order box is swallowed and replayed as the Space key, so it
    ''' opens the search dialog just like a normal space.
    ''' </summary>
    Private Sub txtNrmCtrl_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtHtuNo.KeyPress

        '全角スペース
        If e.KeyChar = "　" Then
            e.Handled = True
            Dim MyKey As KeyEventArgs = New KeyEventArgs(Keys.Space)
            If CType(sender, Control).Name = txtHtuNo.Name Then txtHtuNo_KeyDown(sender, MyKey)
        End If

    End Sub

    ''' <summary>
    ''' Enter resolves what was typed and, if the box is then empty, offers the search dialog. Any
    ''' resulting number loads the full history through SubModeRirekiDsp. Space and F4 always open
    ''' the dialog and load only when a row is chosen.
    ''' </summary>
    Private Sub txtHtuNo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtHtuNo.KeyDown

        Dim arTypData As List(Of FK03Htu.gtypFK03Htu) = New List(Of FK03Htu.gtypFK03Htu)

        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                ' Runs validation directly, passing Nothing for the event arguments, which the
                ' handler never reads. The typed number is therefore resolved, or cleared, before
                ' deciding whether the dialog is needed.
                txtHtuNo_Validating(sender, Nothing)
                If Trim(txtHtuNo.Text) = "" Then
                    ' A return of 0 means the user chose a row, and arTypData(0) holds it. Any
                    ' other return leaves the box empty and nothing is loaded.
                    Dim rc As Integer = FK03Htu.ShowSansyo(Me, arTypData, FK03Htu.genmFK03InitialCond_NyuukaFl.Any, 6, False, False, FK03Htu.genmFK03HtuInitialCond_LogData.Include)
                    ' The dialog can leave another window in front, so this form is raised again
                    ' before its fields are filled.
                    FK01.FK01_FncToTopGamen(Me.Handle, "")
                    If rc = 0 Then
                        With arTypData(0)
                            txtHtuNo.Text = .HTU_NO
                            txtHtuNo.Modified = False
                            m_nDataNo = .HDATA_NO
                            _orderNoLabel.Text = .JYU_NO
                            lblSirskCd.Text = .SIRSK_CD
                            lblSirskNm.Text = .SIRSK_NM1 & " " & .SIRSK_NM2
                            SetZeiKbnText(.GENKAKE_FL, .TAX_PROC_FL)
                        End With
                        ' Remembers that the dialog supplied the order, so that F6 from the
                        ' history view reopens it.
                        m_bAutoDenpyoBox = True
                    Else
                        m_bAutoDenpyoBox = False
                    End If
                End If
                ' Loads whatever number is now in the box, whether it was typed and validated or
                ' chosen in the dialog.
                If Trim(txtHtuNo.Text) <> "" Then
                    SubModeRirekiDsp()
                End If
            Case Keys.Space, Keys.F4
                ' A read-only box ignores Space and F4 without marking the key handled.
                If txtHtuNo.ReadOnly Then Exit Sub
                e.Handled = True
                Dim rc As Integer = FK03Htu.ShowSansyo(Me, arTypData, FK03Htu.genmFK03InitialCond_NyuukaFl.Any, 6, False, False, FK03Htu.genmFK03HtuInitialCond_LogData.Include)
                FK01.FK01_FncToTopGamen(Me.Handle, "")
                If rc = 0 Then
                    ' Only the first chosen row is used. Modified is reset so that a later
                    ' Validating does not look the number up again and overwrite m_nDataNo.
                    txtHtuNo.Text = arTypData(0).HTU_NO
                    txtHtuNo.Modified = False
                    m_nDataNo = arTypData(0).HDATA_NO
                    With arTypData(0)
                        _orderNoLabel.Text = .JYU_NO
                        lblSirskCd.Text = .SIRSK_CD
                        lblSirskNm.Text = .SIRSK_NM1 & " " & .SIRSK_NM2
                        SetZeiKbnText(.GENKAKE_FL, .TAX_PROC_FL)
                    End With

                    'フォーカスがコントロール間移動した際やEnterキー押下時に自動承認ウィンドウが表示されない対応
                    m_bAutoDenpyoBox = True
                    SubModeRirekiDsp()

                Else
                    ' A cancelled dialog leaves the box, m_nDataNo and the labels as they were,
                    ' and loads nothing.
                    m_bAutoDenpyoBox = False
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Looks up a typed number once per edit. Zero matches clear the key fields, one match fills
    ''' them, and several matches let the user choose. Modified is cleared at the end, so repeated
    ''' calls from Enter and from focus loss do the lookup only once.
    ''' </summary>
    Private Sub txtHtuNo_Validating(sender As Object, e As CancelEventArgs) Handles txtHtuNo.Validating

        Dim Msg As String = ""
        Dim rc As Integer

        Dim arTypData As List(Of FK03Htu.gtypFK03Htu) = New List(Of FK03Htu.gtypFK03Htu)

        '内容が変更されている/重複チェックが済んでいないフィールドでなければ何もしない
        If txtHtuNo.Modified = False Then Exit Sub

        ' An empty box skips the lookup and just clears the key fields.
        If txtHtuNo.Text <> "" Then

            '入力された値が使用できるものか調べる
            rc = FK03Htu.GetDenpyoLstWithLog(Me.txtHtuNo.Text, arTypData, Msg)
            If rc = 0 Then
                Dim idx As Integer = 0

                '件数チェック
                If arTypData.Count > 1 Then
                    '複数件存在する場合にウィンドウを表示して選択された行を選択
                    '   選択されなかった場合はNo0と見なす
                    ShowSansyoForHtuNo(arTypData, idx)

                End If

                ' idx stays 0 when only one row matched or when the chooser was cancelled, so the
                ' first match is used.
                With arTypData(idx)
                    '正常
                    txtHtuNo.Text = .HTU_NO

                    '↓都度発注の追加
                    m_nDataNo = .HDATA_NO
                    ' Fills the order, supplier and tax labels from the chosen match. The full
                    ' history is read later by SubModeRirekiDsp using m_nDataNo.
                    _orderNoLabel.Text = .JYU_NO
                    lblSirskCd.Text = .SIRSK_CD
                    lblSirskNm.Text = .SIRSK_NM1 & " " & .SIRSK_NM2
                    SetZeiKbnText(.GENKAKE_FL, .TAX_PROC_FL)

                End With

            Else
                '正常なし
                txtHtuNo.Text = ""

                '↓都度発注の追加
                m_nDataNo = 0
                ' On any failure the number and every dependent label are blanked, so no stale
                ' order stays selected.
                _orderNoLabel.Text = ""
                lblSirskCd.Text = ""
                lblSirskNm.Text = ""
                TaxKindLabel.Text = ""

                ' A plain not-found result clears the fields silently. Other return codes show the
                ' lookup's message.
                If rc <> 15 Then
                    'データなし(rc = 15)ならメッセージは表示しない
                    MessageBox.Show(Msg, "発注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

            End If

        Else

            '未入力
            txtHtuNo.Text = ""

            'フィールド情報クリア
            '↓都度発注の追加
            m_nDataNo = 0
            _orderNoLabel.Text = ""
            lblSirskCd.Text = ""
            lblSirskNm.Text = ""
            TaxKindLabel.Text = ""

        End If

        ' Marks the box as checked, so the next Validating, for example on focus loss after Enter,
        ' returns at once.
        txtHtuNo.Modified = False

    End Sub

    ''' <summary>
    ''' Shows the memo dialog modally and then puts focus on the control after the memo button.
    ''' </summary>
    Private Sub btnMemo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnMemo.Click

        Dim Msg As String = ""
        Dim frmWk As PurchaseOrderMemoForm = Nothing

        Try

            '画面生成・モーダル表示
            frmWk = New PurchaseOrderMemoForm

            frmWk.ShowDialog(Me)
            ' The dialog is disposed and the variable set to Nothing here, so the Finally block
            ' disposes it only if an exception happened between creation and this point.
            frmWk.Dispose()
            frmWk = Nothing

            'フォーカス戻し
            Me.SelectNextControl(btnMemo, True, True, True, True)

        Catch ex As Exception
            Dim ST As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            Msg = ex.Message & vbCrLf & vbCrLf & ST.GetMethod().ReflectedType.ToString & vbCrLf & ST.GetMethod().Name
        Finally
            If Not frmWk Is Nothing Then
                Try
                    frmWk.Dispose()
                    frmWk = Nothing
                Catch ex As Exception
                    '後処理　処理中のため、Try内で何かあっても何もしない
                End Try
            End If
            If Msg <> "" Then
                MessageBox.Show(Msg, "発注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Shows the grid's description when the spread view gets focus.
    ''' </summary>
    Private Sub SpreadView_GotFocus(sender As Object, e As EventArgs) Handles _spreadView.GotFocus
        ShowSetumei(CType(sender, Control).Name, -1, -1)
    End Sub

    ''' <summary>
    ''' All four move buttons share SubMoveBtnSyori, which tells them apart by control name.
    ''' </summary>
    Private Sub btnMove_Click(sender As Object, e As EventArgs) Handles btnMoveFirst.Click, btnMovePrevious.Click, btnMoveLast.Click, btnMoveNext.Click
        SubMoveBtnSyori(DirectCast(sender, Button))
    End Sub

#End Region

    '=========================================================================================
    '   F5〜F12押下処理
    '=========================================================================================
#Region "F5〜F12押下処理"

    ''' <summary>
    ''' F5 and F7 to F11 do nothing on this form; their overrides are empty.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
    End Sub

    ''' <summary>
    ''' F6 returns to order entry through SubModeInit. That method acts only from the history view,
    ''' and in QuickDsp mode SubChangeMode marks F6 out of use.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()
        '全クリ後のモード設定
        SubModeInit()
    End Sub

    Protected Overrides Sub SubF7Syori()
    End Sub

    Protected Overrides Sub SubF8Syori()
    End Sub

    Protected Overrides Sub SubF9Syori()
    End Sub

    Protected Overrides Sub SubF10Syori()
    End Sub

    Protected Overrides Sub SubF11Syori()
    End Sub

#End Region

    '=========================================================================================
    '   その他処理
    '=========================================================================================
#Region "引継ぎ項目データ取得"

#Region "通常コントロール設定"

    ''' <summary>
    ''' （ローカル処理）画面項目の初期設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetNrmCtlProperty()
        ' The order-number box takes the shared slip-number format and IME mode from FK01 and
        ' accepts at most 9 characters.
        With txtHtuNo
            .Format = FK01.gusrEditerCharSet_DenNo.Format
            .ImeMode = FK01.gusrEditerCharSet_DenNo.ImeMode
            .MaxLength = 9
        End With

        '全てのコントロールについて実行すると時間がかかり過ぎるので
        '以下の場所のコントロールのみ対象とする
        'グループボックス
        InitChildCtrlAllowDrop(grpKey)

    End Sub

    ''' <summary>
    '''  引数として渡された子項目のDropイベントに共通処理を設定する
    ''' </summary>
    ''' <param name="PI_Container"></param>
    ''' <remarks></remarks>
    Private Sub InitChildCtrlAllowDrop(ParamArray PI_Container() As Control)
        ' Walks the given containers and enables dropping on the dropdown of each text editor
        ' whose first side button is visible. Only Panel and GroupBox children are searched
        ' recursively; other containers are not entered.
        For i As Integer = 0 To PI_Container.Length - 1
            For Each ctlUser As Control In PI_Container(i).Controls
                'スイッチステートメントの中ではパターンが単一でないとthenに遷移しないので以下のようにしておく
                Select Case True
                    Case TypeOf ctlUser Is Ctl_GcColorText
                        ' AndAlso keeps SideButtons(0) from being indexed when the editor has no
                        ' side buttons.
                        If CType(ctlUser, Ctl_GcColorText).SideButtons.Count > 0 AndAlso
                           CType(ctlUser, Ctl_GcColorText).SideButtons(0).Visible Then
                            CType(ctlUser, Ctl_GcColorText).DropDown.AllowDrop = True
                        End If
                    Case TypeOf ctlUser Is Panel,
                         TypeOf ctlUser Is GroupBox
                        'Panel又はGroupBoxの場合再起呼び出し
                        If ctlUser.HasChildren Then
                            InitChildCtrlAllowDrop(ctlUser)
                        End If
                End Select
            Next
        Next
    End Sub

#End Region

#Region "スプレッド設定"

    ''' <summary>
    ''' スプレッド初期設定
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーMSG</param>
    ''' <returns>0:成功 0以外:失敗</returns>
    ''' <remarks></remarks>
    Private Function SpdMakeNamedStyle(ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 unless every style is registered.
        Dim rc As Integer = -255

        Try
            '*-----------*
            '  初期設定
            '*-----------*
            PO_ErrMsg = ""

            '*-----------*
            'スタイル追加
            '*-----------*
            'チェック
            If SpdComm.AddNamedStyle_CheckBox(_spreadView, C_STYLENAME_CHK, PO_ErrMsg, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then
                ' The first failed registration ends the sequence. Later styles are not
                ' registered, rc stays -255 and PO_ErrMsg carries SpdComm's reason.
                Exit Try
            End If

            '文字(LEFT/中央揃え)
            If SpdComm.AddNamedStyle_Text(_spreadView, C_STYLENAME_TEXT, PO_ErrMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If

            '文字(中央/中央揃え)
            If SpdComm.AddNamedStyle_Text(_spreadView, C_STYLENAME_TEXT_MID, PO_ErrMsg, 255, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If

            '文字(RIGHT)
            If SpdComm.AddNamedStyle_Text(_spreadView, C_STYLENAME_TEXT_RIGHT, PO_ErrMsg, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If

            '年月日(年は西暦/中央揃え)
            If SpdComm.AddNamedStyle_DateTime(_spreadView, C_STYLENAME_YMD, PO_ErrMsg, CellType.DateTimeFormat.ShortDate, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If

            '金額
            If SpdComm.AddNamedStyle_Currency(_spreadView, C_STYLENAME_KIN, 0, CDbl(-99999999999), CDbl(99999999999), True, PO_ErrMsg, True, True, True,
                             CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.Default) <> 0 Then
                Exit Try
            End If

            '精度なし(小数点なし)【ゼロ表示】(-999,999,999 ～ 999,999,999)
            If SpdComm.AddNamedStyle_Currency(_spreadView, C_STYLENAME_INTEGER, 0, CDbl(-999999999), CDbl(999999999), False, PO_ErrMsg, True, True, True,
                             CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.Default) <> 0 Then
                Exit Try
            End If

            '精度なし(小数点なし)【ゼロ非表示】(-999,999,999 ～ 999,999,999)
            If SpdComm.AddNamedStyle_Currency(_spreadView, C_STYLENAME_INTEGER_HIDE_ZERO, 0, CDbl(-999999999), CDbl(999999999), False, PO_ErrMsg, False, True, True,
                             CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.Hide) <> 0 Then
                Exit Try
            End If

            '数量
            If SpdComm.AddNamedStyle_Currency(_spreadView, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, -9999999, 9999999, True, PO_ErrMsg, True, True, True,
                             CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.Default) <> 0 Then
                Exit Try
            End If

            '重量
            If SpdComm.AddNamedStyle_Currency(_spreadView, C_STYLENAME_JUR, FK01.gKetaJUR_SYOSU_DISP, -9999999, 9999999, True, PO_ErrMsg, True, True, True,
                             CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.Default) <> 0 Then
                Exit Try
            End If

            '単価
            If SpdComm.AddNamedStyle_Currency(_spreadView, C_STYLENAME_TANKA, FK01.gKetaTANKA_SYOSU_DISP, CDbl(-999999999), CDbl(999999999), True, PO_ErrMsg, True, True, True,
                             CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.Default) <> 0 Then
                Exit Try
            End If

            ' Only reached when all styles were added. The ranges used are: amount ±99,999,999,999
            ' with no decimals, integers ±999,999,999, quantity and weight ±9,999,999 with
            ' decimals from FK01, and unit price ±999,999,999.
            rc = 0

        Catch ex As Exception
            Dim ST As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & ST.GetMethod().ReflectedType.ToString & vbCrLf & ST.GetMethod().Name
        End Try

        Return rc

    End Function

#End Region

#End Region

End Class

Partial Public Class OrderReferenceForm
    Inherits FRM_COM01_001

#Region "定数定義"
#End Region

#Region "変数定義"

#End Region

#Region "方法"

#Region "スプレッド関連"


#Region "スプレッドフィールド情報設定 (SetSpdInfo) "
    ''' *********************************************************************************
    '''<summary>スプレッドフィールド情報設定処理</summary>
    '''<param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    '''<returns>0=正常、0以外=異常</returns>
    '''<remarks></remarks>
    ''' *********************************************************************************
    Private Function SetSpdInfo(ByRef PO_ErrMsg As String) As Integer

        ' The function result starts at -255. Both Case Else branches leave with Exit Function, so
        ' an unmatched field returns that failure value with PO_ErrMsg set.
        SetSpdInfo = -255

        Try
            'フィールド情報設定
            PO_ErrMsg = ""
            With m_SpdInfo
                ' Two rows per detail: Dan 0 is the upper row and Dan 1 the lower. SetSpdFromList
                ' and SpdResizeRowCount multiply detail counts by DanSuu, so a change here changes
                ' the row arithmetic of both.
                .DanSuu = 2                                  '段数
                .ColCnt_Dsp = 0                              '表示列数(初期値)
                .ColCnt_All = 0                              '保有列数(初期値)
                ' Fields with an index below Count_Dsp are laid out by the first loop. Dummy
                ' is placed after them in the hidden columns.
                .FldCnt_Dsp = fldId.Count_Dsp
                .FldCnt_All = fldId.Dummy + 1
                ' The array is sized from Dummy, so Dummy must stay the highest field index
                ' used.
                ReDim .Fld(.FldCnt_All - 1)                  '項目定義配列を初期化

                'フィールドスタイル未設定時に設定する値
                .BlankCellStyleNm = C_STYLENAME_TEXT         'スタイル名
                ' Cells without a field style fall back to left-aligned text with an empty value.
                .BlankCellValue = ""                         '初期値

                Dim I_Fld As Integer
                ' Assigns each displayed field a column (Retu), a row within the pair (Dan) and a
                ' cell style. The displayed fields occupy indexes 0 to Count_Dsp - 1, in fldId
                ' order.
                For I_Fld = 0 To fldId.Count_Dsp - 1

                    .Fld(I_Fld).Initialize()

                    ' The field name is the enum member's name, for example "HIN_CD", so renaming
                    ' an enum member renames the field.
                    .Fld(I_Fld).Nm = CType(I_Fld, fldId).ToString
                    .Fld(I_Fld).IsDisp = True                'Spread表示項目かフラグ
                    .Fld(I_Fld).IsSkip = True                'SHIFT+TAB/Tabでのカーソルスキップフラグ
                    .Fld(I_Fld).CanEditAsNewRow = False      'AllowAddNew時に入力可にするかフラグ

                    ' Each index below Count_Dsp needs its own Case. A new enum member without
                    ' one reaches Case Else, and the whole setup fails with -255.
                    Select Case I_Fld
                        ' Column 0 holds the detail type on the upper row and the delivery state
                        ' on the lower row.
                        Case CInt(fldId.DENKU_RM)
                            .Fld(I_Fld).Retu = 0
                            .Fld(I_Fld).Dan = 0
                            .Fld(I_Fld).CellStyleNm = C_STYLENAME_TEXT
                            .Fld(I_Fld).ValueAsNewRow = "" 'スペース

                        Case CInt(fldId.NYUUKA_RM)
                            .Fld(I_Fld).Retu = 0
                            .Fld(I_Fld).Dan = 1
                            .Fld(I_Fld).IsSkip = True            'SHIFT+TAB/Tabでのカーソルスキップフラグ
                            .Fld(I_Fld).CellStyleNm = C_STYLENAME_TEXT
                            .Fld(I_Fld).ValueAsNewRow = "未納"

                        Case CInt(fldId.HIN_CD)
                            .Fld(I_Fld).Retu = 1
                            .Fld(I_Fld).Dan = 0
                            .Fld(I_Fld).CellStyleNm = C_STYLENAME_TEXT
                            .Fld(I_Fld).ValueAsNewRow = ""
                        Case CInt(fldId.HIN_NM1)
                            .Fld(I_Fld).Retu = 1
                            .Fld(I_Fld).Dan = 1
                            ' HIN_NM1 sits on the lower row and spans columns 1 and 2, under
                            ' HIN_CD in column 1 and KIKAKU in column 2.
                            .Fld(I_Fld).ColSpan = 2
                            .Fld(I_Fld).CellStyleNm = C_STYLENAME_TEXT
                            .Fld(I_Fld).ValueAsNewRow = ""

                        Case CInt(fldId.KIKAKU)
                            .Fld(I_Fld).Retu = 2
                            .Fld(I_Fld).Dan = 0
                            .Fld(I_Fld).CellStyleNm = C_STYLENAME_TEXT
                            .Fld(I_Fld).ValueAsNewRow = ""

                        ' DispSetting_By_DenpyoKinou can hide SOUKO_RM. Column 3 still stays
                        ' visible because SUR occupies its lower row.
                        Case CInt(fldId.SOUKO_RM)
                            .Fld(I_Fld).Retu = 3
                            .Fld(I_Fld).Dan = 0
                            .Fld(I_Fld).CellStyleNm = C_STYLENAME_TEXT
                            .Fld(I_Fld).ValueAsNewRow = ""

                        Case CInt(fldId.HIN_SYU_RM)
                            .Fld(I_Fld).Retu = 4
                            .Fld(I_Fld).Dan = 0
                            .Fld(I_Fld).CellStyleNm = C_STYLENAME_TEXT
                            .Fld(I_Fld).ValueAsNewRow = ""

                        Case CInt(fldId.SUR)
                            .Fld(I_Fld).Retu = 3
                            .Fld(I_Fld).Dan = 1
                            .Fld(I_Fld).CellStyleNm = C_STYLENAME_SUR
                            .Fld(I_Fld).ValueAsNewRow = 0D

                        Case CInt(fldId.TANI_NM)
                            .Fld(I_Fld).Retu = 4
                            .Fld(I_Fld).Dan = 1
                            .Fld(I_Fld).CellStyleNm = C_STYLENAME_TEXT
                            .Fld(I_Fld).ValueAsNewRow = ""

                        ' MEI_END_YMD and KIKAN both sit in column 5 and both have IsDisp False,
                        ' so SpdInitialize hides that column. SetSpdFromList still writes their
                        ' values into the hidden cells.
                        Case CInt(fldId.MEI_END_YMD)
                            .Fld(I_Fld).Retu = 5
                            .Fld(I_Fld).Dan = 0
                            .Fld(I_Fld).CellStyleNm = C_STYLENAME_YMD
                            .Fld(I_Fld).ValueAsNewRow = ""
                            .Fld(I_Fld).IsYuko = False          '有効／無効フラグ
                            .Fld(I_Fld).IsDisp = False
                            .Fld(I_Fld).IsSkip = True

                        Case CInt(fldId.KIKAN)
                            .Fld(I_Fld).Retu = 5
                            .Fld(I_Fld).Dan = 1
                            .Fld(I_Fld).CellStyleNm = C_STYLENAME_TEXT_MID
                            .Fld(I_Fld).ValueAsNewRow = ""
                            .Fld(I_Fld).IsYuko = False          '有効／無効フラグ
                            .Fld(I_Fld).IsDisp = False
                            .Fld(I_Fld).IsSkip = True

                        Case CInt(fldId.TANKA)
                            .Fld(I_Fld).Retu = 6
                            .Fld(I_Fld).Dan = 1
                            .Fld(I_Fld).CellStyleNm = C_STYLENAME_TANKA
                            .Fld(I_Fld).ValueAsNewRow = 0D

                        Case CInt(fldId.KIN)
                            .Fld(I_Fld).Retu = 7
                            .Fld(I_Fld).Dan = 1
                            .Fld(I_Fld).CellStyleNm = C_STYLENAME_KIN
                            .Fld(I_Fld).ValueAsNewRow = 0D

                        Case CInt(fldId.BIKOU)
                            .Fld(I_Fld).Retu = 8
                            .Fld(I_Fld).Dan = 0
                            .Fld(I_Fld).CellStyleNm = C_STYLENAME_TEXT
                            .Fld(I_Fld).ValueAsNewRow = ""

                        Case CInt(fldId.BIKOU2)
                            .Fld(I_Fld).Retu = 8
                            .Fld(I_Fld).Dan = 1
                            .Fld(I_Fld).CellStyleNm = C_STYLENAME_TEXT
                            .Fld(I_Fld).ValueAsNewRow = ""

                        Case CInt(fldId.JYU_NO)
                            .Fld(I_Fld).Retu = 9
                            .Fld(I_Fld).Dan = 0
                            .Fld(I_Fld).CellStyleNm = C_STYLENAME_TEXT_RIGHT
                            .Fld(I_Fld).ValueAsNewRow = ""

                        Case CInt(fldId.JLINE_NO)
                            .Fld(I_Fld).Retu = 9
                            .Fld(I_Fld).Dan = 1
                            .Fld(I_Fld).CellStyleNm = C_STYLENAME_INTEGER_HIDE_ZERO
                            .Fld(I_Fld).ValueAsNewRow = 0

                        ' The check mark is a checkbox cell. SetSpdFromList writes True for any
                        ' non-zero CHECK_MK.
                        Case CInt(fldId.CHECK_MK)
                            .Fld(I_Fld).Retu = 10
                            .Fld(I_Fld).Dan = 0
                            .Fld(I_Fld).CellStyleNm = C_STYLENAME_CHK
                            .Fld(I_Fld).ValueAsNewRow = False

                        Case CInt(fldId.KAZEI_RM)
                            .Fld(I_Fld).Retu = 10
                            .Fld(I_Fld).Dan = 1
                            .Fld(I_Fld).CellStyleNm = C_STYLENAME_TEXT
                            .Fld(I_Fld).ValueAsNewRow = ""

                        Case Else
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbNewLine & _
                                        "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            Exit Function
                    End Select

                    '2014.05.01 次行追加開始
                    If .Fld(I_Fld).Retu + .Fld(I_Fld).ColSpan > .ColCnt_Dsp Then
                        .ColCnt_Dsp = .Fld(I_Fld).Retu + .Fld(I_Fld).ColSpan
                        .ColCnt_All = .Fld(I_Fld).Retu + .Fld(I_Fld).ColSpan
                    End If
                    '2014.05.01 追加終了。

                Next

                Dim I_Retu As Integer
                Dim I_Dan As Integer
                ' Hidden fields start in the first column past the displayed ones. I_Dan starts at
                ' -1, so the first hidden field lands on Dan 0.
                I_Retu = .ColCnt_Dsp
                I_Dan = -1
                ' The range covers Dummy only. Another hidden field needs this range widened
                ' and a Case added below, or it reaches Case Else.
                For I_Fld = fldId.Dummy To fldId.Dummy

                    'スプレッドセル連番による設定
                    I_Dan = I_Dan + 1
                    ' Hidden fields fill both rows of a column before moving right. The first goes
                    ' to (ColCnt_Dsp, 0), the second to (ColCnt_Dsp, 1) and the third to
                    ' (ColCnt_Dsp + 1, 0).
                    If I_Dan > 1 Then
                        I_Dan = 0
                        I_Retu = I_Retu + 1
                    End If
                    .Fld(I_Fld).Initialize()

                    .Fld(I_Fld).Nm = CType(I_Fld, fldId).ToString
                    .Fld(I_Fld).Retu = I_Retu
                    .Fld(I_Fld).Dan = I_Dan
                    .Fld(I_Fld).IsDisp = False                'Spread表示項目かフラグ
                    .Fld(I_Fld).IsSkip = True                'SHIFT+TAB/Tabでのカーソルスキップフラグ
                    .Fld(I_Fld).CanEditAsNewRow = False      'AllowAddNew時に入力可にするかフラグ

                    Select Case I_Fld
                        Case CInt(fldId.Dummy)
                            ' Dummy is the only hidden field. It is an integer cell that starts at
                            ' 0.
                            .Fld(I_Fld).CellStyleNm = C_STYLENAME_INTEGER
                            .Fld(I_Fld).ValueAsNewRow = 0
                        Case Else
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbNewLine & _
                                        "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            Exit Function
                    End Select

                    ' ColCnt_All ends as the last hidden column + 1, so hidden fields occupy
                    ' columns ColCnt_Dsp to ColCnt_All - 1. With Dummy at column 11, ColCnt_All
                    ' is 12.
                    If .Fld(I_Fld).Retu + 1 > .ColCnt_All Then
                        .ColCnt_All = .Fld(I_Fld).Retu + 1
                    End If

                Next

            End With

            ' Only reached after every field index has matched a Case.
            SetSpdInfo = 0

        Catch ex As Exception
            Dim stFrm As StackFrame = New StackTrace().GetFrame(0)                  'スタックフレーム取得（0＝このメソッドのスタック情報）
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        stFrm.GetMethod().ReflectedType.ToString & vbCrLf & _
                        stFrm.GetMethod().Name                                      'ﾒｿｯﾄﾞ名
        End Try
    End Function
#End Region

#Region "ショートカットキー設定 (SetShortcutsAll) "
    ''' *********************************************************************************
    '''<summary>ショートカットキー設定処理</summary>
    '''<param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    '''<returns>0=正常、0以外=異常</returns>
    '''<remarks>全てのキーに「Enter」キーを割り当てる。「Enter」キーの動作はSelectNextControlとする</remarks>
    ''' *********************************************************************************
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer

        ' The function result is -255 until the shortcut registration returns.
        SetShortcutsAll = -255                                      '関数戻り値初期値を異常に設定

        Dim excludeKeys As New List(Of String)

        Try
            'フィールド情報設定
            PO_ErrMsg = ""

            ' An empty exclusion list is passed, so the shared setup leaves nothing out for this
            ' form.
            excludeKeys.Clear()

            Call CtlDef.SetShortcuts(Me, GcShortcut1, excludeKeys.ToArray, False)

            SetShortcutsAll = 0

        Catch ex As Exception
            Dim stFrm As StackFrame = New StackTrace().GetFrame(0)                  'スタックフレーム取得（0＝このメソッドのスタック情報）
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        stFrm.GetMethod().ReflectedType.ToString & vbCrLf & _
                        stFrm.GetMethod().Name                                      'ﾒｿｯﾄﾞ名
        End Try
    End Function
#End Region

#Region "伝票機能別の表示設定 (DispSetting_By_DenpyoKinou)"
    ''' *********************************************************************************
    '''<summary>
    ''' 伝票機能ごとの画面表示の差異を設定する
    ''' ※表示項目の設定が伝票機能で異なる場合、データ表示処理をmodeごとにオーバーライドして対応するとコーディングミスにつながりやすいため、
    '''   mode問わず、共通する処理をできるだけ極めた上で、個別機能（伝票、mode）で異なる処理は本プロシージャor内部で呼び出す別の
    '''   プロシージャで対応して下さい。
    '''</summary>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>0=正常、0以外=異常</returns>
    ''' *********************************************************************************
    Private Function DispSetting_By_DenpyoKinou(ByRef PO_ErrMsg As String) As Integer

        ' Adjusts the grid for system settings. It runs after SetSpdInfo, whose field positions it
        ' reads, and before SpdInitialize, which applies the IsDisp changes made here.
        DispSetting_By_DenpyoKinou = -255

        Try
            PO_ErrMsg = ""

            'ヘッダー部の規格のタイトルを線名称のタイトル名にする
            With m_SpdInfo.Fld(fldId.KIKAKU)
                ' Writes the system-wide title for KIKAKU into the header cell at that field's Dan
                ' and Retu, that is row 0, column 2.
                spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = FK01.gstrKIKAKU_TITLE
            End With

            '倉庫処理利用無しの場合
            If FK01.gunyUSE_SOUKO <> FKDef.genmKyokaKbn.Ari Then
                '納入先（倉庫名）の項目はクリアする
                With m_SpdInfo.Fld(fldId.SOUKO_RM)
                    ' The field is cleared before SpdInitialize counts displayed columns.
                    ' SetSpdFromList also skips filling Fld(5) under the same setting, so the cell
                    ' stays blank.
                    .IsYuko = False
                    .IsDisp = False
                    spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = ""
                End With
            End If

            DispSetting_By_DenpyoKinou = 0

        Catch ex As Exception
            Dim stFrm As StackFrame = New StackTrace().GetFrame(0)                  'スタックフレーム取得（0＝このメソッドのスタック情報）
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        stFrm.GetMethod().ReflectedType.ToString & vbCrLf & _
                        stFrm.GetMethod().Name                                      'ﾒｿｯﾄﾞ名
        End Try
    End Function

#End Region

#Region "ヘッダー部パネル縮小処理 (ShrinkHeaderPanel)"
    ''' <summary>
    ''' ヘッダーのパネルをコントロールの位置・表示非表示に合わせて縮小し縦に詰める
    ''' ※あまり乱暴に汎用化すると依存問題が発生するため、パネルのコントロールが上から下に積み重ねられている場合のみの処理とする。
    '''   パネルごとに横方向に並んでいるといった概念が入りこんでくるとかなりしっちゃかめっちゃかになる可能性あり。
    ''' </summary>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>0=正常、0以外=異常</returns>
    ''' <remarks></remarks>
    Private Function ShrinkHeaderPanel(ByRef PO_ErrMsg As String) As Integer

        Dim ocnChild As Control = New Control
        Dim ocnLastChild As Control = New Control

        Dim BlnVisibled As Boolean
        Dim IntMaxPanelBottomArea As Integer = 0
        Dim IntMaxControlRightAreaOrg As Integer = 0
        Dim IntMaxControlBottomAreaOrg As Integer = 0

        ' Shrinks the header group box to fit its visible panels. Panels are assumed to be stacked
        ' top to bottom.
        ShrinkHeaderPanel = -255

        Try

            PO_ErrMsg = ""

            'パネルの表示・非表示は、パネル内コントロールの状態に応じて設定する
            For Each ocnChild In Me._headerPanel.Controls
                ' Exact type-name match, so only plain Panel controls count. A control of a class
                ' derived from Panel is not shown, hidden or measured here.
                If ocnChild.GetType.Name = "Panel" Then
                    ' A panel stays visible when at least one of its children is visible. A panel
                    ' whose children are all hidden is hidden with them.
                    BlnVisibled = False
                    For Each ocnGrandChild As Control In ocnChild.Controls
                        If ocnGrandChild.Visible Then
                            BlnVisibled = True
                            Exit For
                        End If
                    Next
                    If BlnVisibled = False Then
                        ocnChild.Visible = False
                    Else
                        ocnChild.Visible = True
                    End If
                End If
            Next

            'パネルのコントロールが上から下に並べて入っている前提
            For Each ocnChild In Me._headerPanel.Controls
                If ocnChild.GetType.Name = "Panel" And ocnChild.Visible Then
                    With ocnChild
                        ' Finds the lowest bottom edge among visible panels. For example, panels
                        ' ending at 60 and 120 give 120, and the group box height then becomes 120
                        ' + 8 + 24 + 5 = 157.
                        If .Top + .Height > IntMaxPanelBottomArea Then
                            IntMaxPanelBottomArea = .Top + .Height
                        End If
                    End With
                End If
            Next
            'グループボックスの高さを再設定（タイトル行＋パネル領域下部の面積。本メソッドの一番上で、パネルの表示・非表示も設定しておくこと）
            grpHd.Height = IntMaxPanelBottomArea + 8 + 24 + 5
            'グループボックスの高さは「タイトル行の高さ（タイトル行が表示されている場合）、非表示の場合はゼロ＋パネル領域下部の面積」にする
            'クライアント領域の左上(8px,8px)からパネル領域下部までの面積（パネルを上から下に敷き詰めて配置している前提）に、
            '左右の枠の幅計4px、クライアント領域下端から枠下端までの距離1px、を足した4+1=5
            '今回はグループボックスのタイトル行と分けて考えているため、左右の枠幅4pxは除く

            'パネル内のコントロールが表示されている左端～右下の面積を取得
            For Each ocnChild In Me._headerPanel.Controls
                If ocnChild.GetType.Name = "Panel" Then
                    If ocnChild.Height > 0 Then             '初期化で高さをゼロにしている場合、非表示にしていても正しいcontrol.visibleの値を取得できない
                        For Each ocnGrandChild As Control In ocnChild.Controls
                            If ocnGrandChild.Visible Then
                                '右端
                                If ocnChild.Left + ocnGrandChild.Left + ocnGrandChild.Width > IntMaxControlRightAreaOrg Then
                                    IntMaxControlRightAreaOrg = ocnChild.Left + ocnGrandChild.Left + ocnGrandChild.Width
                                End If
                                '下端
                                If ocnChild.Top + ocnGrandChild.Top + ocnGrandChild.Height > IntMaxControlBottomAreaOrg Then
                                    IntMaxControlBottomAreaOrg = ocnChild.Top + ocnGrandChild.Top + ocnGrandChild.Height
                                End If
                            End If
                        Next
                    End If
                End If
            Next


            ShrinkHeaderPanel = 0

        Catch ex As Exception
            Dim stFrm As StackFrame = New StackTrace().GetFrame(0)                  'スタックフレーム取得（0＝このメソッドのスタック情報）
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        stFrm.GetMethod().ReflectedType.ToString & vbCrLf & _
                        stFrm.GetMethod().Name                                      'ﾒｿｯﾄﾞ名

        End Try

    End Function

#End Region

#Region "スプレッド初期化処理 (SpdInitialize)"
    ''' <summary>
    ''' スプレッドの初期処理を行う
    ''' </summary>
    ''' <param name="PO_ErrMsg">(OUT)エラーメッセージ</param>
    ''' <returns>0=正常、0以外=異常</returns>
    ''' <remarks>値をセットする用の、粗い初期化を行っているのみであり、外観やテンプレートを設定するまでの繊細な初期化は行っていない</remarks>
    Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer

        ' Sets up the grid as a read-only, single-cell-selection view, sizes its columns from
        ' m_SpdInfo, and hides every column that no displayed field uses.
        SpdInitialize = -255

        Try
            PO_ErrMsg = ""

            'タブはシートごとにではなくスプレッドごとに設定
            _spreadView.TabStripPolicy = TabStripPolicy.Always

            'スプレッドのドッキング
            _spreadView.Dock = DockStyle.Fill

            Dim I_Retu As Integer
            Dim BlnHyoji() As Boolean '（列単位であることに注意。行情報は保持しない）
            Dim I_Fld As Integer

            'spdフォーカスインジケータ設定
            Call SpdComm.SetFocusIndicator(_spreadView)

            'スプレッド 日本語入力対応
            Call SpdComm.ChangeInputmap(_spreadView)
            ' Block selection is turned off, which matches the single-cell selection set on the
            ' sheet.
            _spreadView.SelectionBlockOptions = SelectionBlockOptions.None

            'Main
            With spd1_Main
                .ReferenceStyle = Model.ReferenceStyle.R1C1
                .SelectionPolicy = Model.SelectionPolicy.Single
                .SelectionUnit = Model.SelectionUnit.Cell
                ' The sheet is read-only, because this form only views orders.
                .OperationMode = OperationMode.ReadOnly
                .Rows.Default.Height = 20                  'デフォルトの行の高さ
                .Rows(-1).Resizable = False                'ヘッダー部の高さ変更を不可とする
                .ColumnHeader.Rows(-1).Resizable = False

                'スプレッド表示項目数をセット
                .ColumnCount = m_SpdInfo.ColCnt_All

                '表示項目数より外は非表示
                .Columns(m_SpdInfo.ColCnt_Dsp, m_SpdInfo.ColCnt_All - 1).Visible = False
                '外見上表示項目数を超えるデータが保持されないよう、保有列数にて単純に全表示・全非表示設定がされることのないよう、
                ReDim BlnHyoji(m_SpdInfo.ColCnt_Dsp - 1)
                ' One flag per displayed column. ColCnt_Dsp was computed as the largest Retu +
                ' ColSpan, so every index set below stays inside this array.
                For I_Retu = 0 To BlnHyoji.Length - 1
                    BlnHyoji(I_Retu) = False
                Next

                'フィールド情報によるスプレッド設定（有効な列）
                For I_Fld = 0 To fldId.Count_Dsp - 1
                    With m_SpdInfo.Fld(I_Fld)
                        If .IsDisp Then                                   '表示対象項目
                            ' A spanning field marks every column it covers. HIN_NM1 at Retu 1
                            ' with ColSpan 2 marks columns 1 and 2.
                            For I_Retu = .Retu To .Retu + .ColSpan - 1    '一つのフィールドにより複数列分を占有する場合を考慮
                                BlnHyoji(I_Retu) = True
                            Next
                        End If
                    End With
                Next

                'フィールド情報によるスプレッド非表示列の設定
                '外見上表示されている、かつフィールド設定を行っていない列は、よんどころない事情がなければ初期化・非表示設定を行っておく
                For I_Retu = 0 To BlnHyoji.Length - 1
                    ' A column no displayed field uses is hidden. Column 5 holds only MEI_END_YMD
                    ' and KIKAN, so it is hidden. Column 3 keeps SUR and stays visible even when
                    ' SOUKO_RM is turned off.
                    If BlnHyoji(I_Retu) = False Then
                        spd1_Main.Columns(I_Retu).Visible = False
                    End If
                Next

            End With

            SpdInitialize = 0

        Catch ex As Exception
            Dim stFrm As StackFrame = New StackTrace().GetFrame(0)                  'スタックフレーム取得（0＝このメソッドのスタック情報）
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        stFrm.GetMethod().ReflectedType.ToString & vbCrLf & _
                        stFrm.GetMethod().Name                                      'ﾒｿｯﾄﾞ名
        End Try
    End Function

#End Region

#Region "画面モード切替処理 (SubChangeMode)"
    ''' ********************************************************************
    '''<summary>画面モード切替処理。モードに応じてコントロールを使用可／使用不可にする。</summary>
    '''<param name="PI_Mode">(IN) 切り換えるモード</param>
    ''' ********************************************************************
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        ' Sets visibility and enabled state of the key, header, body and history groups, the
        ' maintenance labels and F6 for the requested mode, then records the mode in m_Mode for
        ' SubModeInit.
        Dim ctxChild As Control
        Dim strErrMsg As String = ""

        Try

            Select Case PI_Mode

                ' Nothing is shown and F6 is unusable. Load and SubModeQuickDsp switch here after
                ' a failure.
                Case MyMode.InitErr
                    '初期化異常時、初期化未処理時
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
                    _maintenanceProgramIdLabel.Visible = False
                    _maintenancePcNameLabel.Visible = False
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                ' Only the key group is shown, with its inputs enabled so an order number can be
                ' entered.
                Case MyMode.KeyInp
                    '伝票指定入力モード
                    With grpKey
                        .Enabled = True
                        .Visible = True
                        ctxChild = pnlKey
                        Call SetChildCtrlEnabled(ctxChild, True)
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
                    _maintenanceProgramIdLabel.Visible = False
                    _maintenancePcNameLabel.Visible = False
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                ' Every group, including the history panel, is shown. The key inputs are disabled
                ' so the order cannot change while browsing, and F6 is enabled to return to entry.
                Case MyMode.RirekiDsp
                    '履歴移動モード
                    With grpKey
                        .Enabled = True
                        .Visible = True
                        ctxChild = pnlKey
                        Call SetChildCtrlEnabled(ctxChild, False)
                    End With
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
                    _maintenanceProgramIdLabel.Visible = True
                    _maintenancePcNameLabel.Visible = True
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                ' Same as the history view except that the history panel is hidden and F6 is
                ' unusable, so the startup order stays on screen.
                Case MyMode.QuickDsp
                    '直接表示
                    With grpKey
                        .Enabled = True
                        .Visible = True
                        ctxChild = pnlKey
                        Call SetChildCtrlEnabled(ctxChild, False)
                    End With
                    With grpHd
                        .Enabled = True
                        .Visible = True
                    End With
                    With grpBd
                        .Enabled = True
                        .Visible = True
                    End With
                    With pnlRireki
                        .Enabled = False
                        .Visible = False
                    End With
                    _maintenanceProgramIdLabel.Visible = True
                    _maintenancePcNameLabel.Visible = True
                    SyoriBtnChg(FRM_COM01_001.SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                ' An unknown mode only builds a message. The Finally block shows it.
                Case Else
                    '現時点で作成中の引数不正時のメッセージ
                    strErrMsg = "入力パラメータが不正です。" & vbNewLine & _
                                "PI_Mode = " & CInt(PI_Mode) & "  SubChangeModeプロシージャ"
            End Select

            '現在の変更後のモードを保持しておく
            m_Mode = PI_Mode

        Catch ex As Exception
            Dim stFrm As StackFrame = New StackTrace().GetFrame(0)                  'スタックフレーム取得（0＝このメソッドのスタック情報）
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        stFrm.GetMethod().ReflectedType.ToString & vbCrLf & _
                        stFrm.GetMethod().Name                                      'ﾒｿｯﾄﾞ名
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "発注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

#Region "配下コントロールの使用可／不可を一括設定 (SetChildCtrlEnabled)"
    ''' *********************************************************************************
    '''<summary> 配下コントロールの使用可／不可を一括設定</summary>
    '''<param name="PI_Container">(IN) コンテナークラス（Form, GroupBox, Panel等）</param>
    '''<param name="PI_ChildEnabled">(IN) 設定するEnabledの状態。状態をTrueにするか、Falseにするか</param>
    ''' *********************************************************************************
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, ByVal PI_ChildEnabled As Boolean)

        ' Sets Enabled on every input-type child, matched by exact type name, and recurses into
        ' Panel and GroupBox children. Labels and any other type keep their state.
        Dim ctlChild As Control

        For Each ctlChild In PI_Container.Controls
            Select Case TypeName(ctlChild)
                Case "Ctl_GcColorText", "Ctl_GcColorNum", "Ctl_GcColorDate", _
                     "Ctl_GcColorCombo", "Ctl_GcCdBox", _
                     "Ctl_ColorCheck", "Ctl_ColorRadio", _
                     "Button"
                    'Buttonの場合、システム的な焦点がセットされた場合（ボタンクリック前にF5３回（ボタンクリック処理が3生成）した後マウスでボタンクリック）、
                    'フォーカスセット時のCtl_Fld_GotFocusが発生しないため、ボタンは必ず使用不可にする
                    ctlChild.Enabled = PI_ChildEnabled
                ' Containers are entered only when they have children.
                Case "Panel", "GroupBox"
                    '配下にコントロールを置けないコントロールは、子供が存在しないため、SetChildCtrlEnabledは不要
                    If ctlChild.HasChildren = True Then
                        Call SetChildCtrlEnabled(ctlChild, PI_ChildEnabled)
                    End If
            End Select

        Next

    End Sub
#End Region

#Region "説明文表示処理 (ShowSetumei)"
    ''' *********************************************************************************
    '''<summary>説明文表示</summary>
    '''<param name="PI_CtrlName">(IN) 説明するコントロールの名称。コントロールの名称は一意にする必要がある</param>
    '''<param name="PI_Row">(IN) 対象の行位置(スプレッドの場合セット、その他の場合-1)</param>
    '''<param name="PI_Col">(IN)  対象の列位置(スプレッドの場合セット、その他の場合-1)</param>
    ''' *********************************************************************************
    Private Sub ShowSetumei(ByVal PI_CtrlName As String, Optional ByVal PI_Row As Integer = -1, Optional ByVal PI_Col As Integer = -1)

        ' The label is cleared first, so unlisted controls and the empty function-key cases leave
        ' it blank.
        lblSetumei.Text = ""

        Select Case PI_CtrlName
            Case txtHtuNo.Name
                lblSetumei.Text = "【発注No】対象の発注Noを入力します"
            Case btnMemo.Name
                lblSetumei.Text = "【メモ表示】メモ入力の内容を表示します"
            Case _spreadView.Name
                lblSetumei.Text = "【明細情報】明細の内容を表示しています。表示しきれていない列や行がある場合は、矢印キー等でスクロールします"
            Case btnMoveFirst.Name
                lblSetumei.Text = "【先頭に移動】最初の履歴データに移動します。ショートカットキーは Ctrl＋↑ です"
            Case btnMovePrevious.Name
                lblSetumei.Text = "【前に移動】一つ前の履歴データに移動します。ショートカットキーは Ctrl＋← です"
            Case btnMoveNext.Name
                lblSetumei.Text = "【次に移動】一つ後の履歴データに移動します。ショートカットキーは Ctrl＋→ です"
            Case btnMoveLast.Name
                lblSetumei.Text = "【最終に移動】最後の履歴データに移動します。ショートカットキーは Ctrl＋↓ です"

            ' F5 and F7 to F11 have no description, because those keys do nothing on this form.
            Case btnF5.Name
            Case btnF6.Name
                lblSetumei.Text = "【取消】伝票指定に戻ります"
            Case btnF7.Name
            Case btnF8.Name
            Case btnF9.Name
            Case btnF10.Name
            Case btnF11.Name
            Case btnF12.Name
                lblSetumei.Text = "【終了】この画面を終了します"

        End Select
    End Sub

#End Region

#End Region

#Region "モード別制御処理"

#Region "伝票指定入力モード制御処理 (SubModeKeyInp)"
    ''' *********************************************************************************
    '''<summary>伝票指定入力モード制御処理</summary>
    ''' *********************************************************************************
    Private Sub SubModeKeyInp()

        ' Clears the key, order and supplier fields, switches to KeyInp, and puts focus on the
        ' order box. If the box cannot take focus, the next control in the key panel gets it.
        ' Errors while focusing are ignored.
        Dim strMsg As String = ""
        Dim ctlExit As Control = Nothing

        Try
            '伝票キーのクリア
            With txtHtuNo
                .Text = ""
                .Modified = False
            End With

            m_nDataNo = 0
            _orderNoLabel.Text = ""      '納品書No

            '取引先（発注先）キーのクリア
            lblSirskCd.Text = ""    '取引先（発注先）コード
            m_Sirsk.Initialize(False)    '取引先（発注先）
            lblSirskNm.Text = ""    '取引先（発注先）名称帳票
            TaxKindLabel.Text = ""     '消費税率1

            ctlExit = txtHtuNo

            'モード設定
            Call SubChangeMode(MyMode.KeyInp)

        Catch ex As Exception
            Dim stFrm As StackFrame = New StackTrace().GetFrame(0)                  'スタックフレーム取得（0＝このメソッドのスタック情報）
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                        stFrm.GetMethod().ReflectedType.ToString & vbCrLf & _
                        stFrm.GetMethod().Name                                      'ﾒｿｯﾄﾞ名
        Finally
            Try
                Me.Show()

                'Show実行時にfocusが当っていなければ当てる
                If Not ctlExit Is Nothing AndAlso ctlExit.Enabled = True Then
                    ctlExit.Focus()
                Else
                    'ctlExit.Focusで当てられない場合、
                    Me.SelectNextControl(pnlKey, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
                ctlExit = Nothing
            Catch ex As Exception
            End Try

            If strMsg <> "" Then
                MessageBox.Show(strMsg, "発注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

#End Region

#End Region


#End Region

End Class

Partial Public Class OrderReferenceForm
    Inherits MiteRio.FRM_COM01_001

#Region "固有"

    '========================================================================================
    '機　能：参照操作 - 初期表示ファンクション
    '戻り値：なし
    '========================================================================================
    Private Sub SubModeRirekiDsp()

        ' Loads every header snapshot for m_nDataNo, positions on the newest one and shows it with
        ' the move buttons. It depends on txtHtuNo and m_nDataNo having been set by the dialog or
        ' by Validating.
        Dim strErrMsg As String = ""
        Dim ctlReFocus As System.Windows.Forms.Control = Nothing

        Try
            ' Disabling the form starts the wait cursor and progress animation through
            ' EnabledChanged.
            Me.Enabled = False

            ' The readers below only append to m_Rireki, so the previous order's history is
            ' cleared first.
            Call HensuuClear_On_DataInput()

            '読込チェック
            If ValidateOrderNo(ctlReFocus, strErrMsg) <> 0 Then
                ' Exit Sub still runs Finally, which re-enables the form, focuses the control
                ' ValidateOrderNo chose (txtHtuNo) and shows its message. The mode is left
                ' unchanged, so the form stays in order entry.
                Exit Sub
            End If

            ''FORM-ITEM へのセット
            ''=仕入先コード　　　　　　　　　'「仕入先コード」
            lblSirskCd.Text = m_Rireki(m_nRirekiPos).SIRSK_CD

            ' The name comes from the supplier master read in ValidateOrderNo, not from the order
            ' itself. A blank master code, meaning it was not found, shows the deleted-master text
            ' in red.
            With lblSirskNm
                If Trim(m_Sirsk.CD) = "" Then
                    .ForeColor = Color.Red
                    .Text = "（仕入先マスタが削除されています）"
                Else
                    .ForeColor = Color.Black
                    .Text = Trim(m_Sirsk.NM1) & " " & Trim(m_Sirsk.NM2)
                End If
            End With

            '「履歴No表示」
            lblRirekiCnt.Text = CStr(m_Rireki.Count)

            ' The delete notice belongs to QuickDsp. In history mode each entry's state is shown
            ' in lblLogFl by RefreshRireki.
            lblNotice.Visible = False

            FK01.FK01_WriteOpeLog("表示", "発注No: " & txtHtuNo.Text & ",  仕入先コード: " & lblSirskCd.Text)

            '下部スプレッドに表示
            If RefreshRireki(strErrMsg) <> 0 Then
                Exit Sub
            End If

            'モードを[履歴参照]表示に移行
            Call SubChangeMode(MyMode.RirekiDsp)
            ' Focus lands on the Previous button because the view starts at the newest entry,
            ' where only backward moves are possible.
            ctlReFocus = btnMovePrevious

        Catch ex As Exception
            Dim objStack As New StackTrace()
            Dim objFrame As StackFrame = objStack.GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod.ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name

        Finally

            ' Re-enabling the form in Finally covers every exit, including early returns and
            ' exceptions.
            Me.Enabled = True

            Try
                If ctlReFocus IsNot Nothing AndAlso ctlReFocus.Enabled Then
                    ctlReFocus.Focus()
                Else
                    ' If the chosen control cannot take focus, the first focusable control after
                    ' the header panel gets it. Focus errors are ignored.
                    Me.SelectNextControl(_headerPanel, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
                ctlReFocus = Nothing
            Catch exFocus As Exception
            End Try

            'メッセージがある場合、ここで表示
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, "発注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' モードセット：発注参照-初期表示
    ''' </summary>
    ''' <param name="PI_HDataNo">発注データヘッダデータNo</param>
    Private Sub SubModeQuickDsp(ByVal PI_HDataNo As Integer)

        ' Shows a single header for a known data number. The current row is used when it exists;
        ' otherwise the header comes from its delete log. The history panel stays hidden. Any
        ' failure ends in InitErr.
        Dim strErrMsg As String = ""
        Dim ctlReFocus As System.Windows.Forms.Control = Nothing
        Dim bSuccess As Boolean = False

        Try
            Me.Enabled = False

            Call HensuuClear_On_DataInput()

            ' Stored before the check, because ErrCheck_QuickDsp and the readers take the number
            ' from m_nDataNo.
            m_nDataNo = PI_HDataNo

            '読込チェック
            If ErrCheck_QuickDsp(strErrMsg) <> 0 Then
                ' bSuccess is still False, so Finally switches to InitErr and shows strErrMsg.
                Exit Sub
            End If

            ' ErrCheck_QuickDsp set m_nRirekiPos to 0, so m_Rireki(0) is the entry that
            ' SpdResizeRowCount sizes the grid for.
            With m_Rireki(0)

                '発注No
                txtHtuNo.Text = .HTU_NO

                '受注No
                _orderNoLabel.Text = .JYU_NO

                '仕入先コード
                lblSirskCd.Text = .SIRSK_CD

                With lblSirskNm
                    If Trim(m_Sirsk.CD) = "" Then
                        .ForeColor = Color.Red
                        .Text = "（仕入先マスタが削除されています）"
                    Else
                        .ForeColor = Color.Black
                        .Text = Trim(m_Sirsk.NM1) & " " & Trim(m_Sirsk.NM2)
                    End If
                End With

                ' Builds the payment and tax text from the same snapshot.
                SetZeiKbnText(.GENKAKE_FL, .TAX_PROC_FL)

            End With

            With m_Rireki(0)

                '発注状態
                Select Case .HTU_STATE
                    Case genmHtuState.Yoyaku
                        radHtuState_Yyk.Checked = True
                    Case Else
                        radHtuState_Htu.Checked = True
                End Select

                Dim D_Work As DateTime
                '伝票年月日
                D_Work = Com06.Com06_ToDate(.DEN_YMD, Com06.DATESTR_TYPE.YMD)
                ' The date is shown with invariant digits and slashes, followed by the weekday
                ' abbreviation in the current culture in parentheses.
                _voucherDateLabel.Text = D_Work.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & D_Work.ToString("(ddd)")

                '指定日程
                lblSiyoNittei.Text = .SIYO_NITTEI

                '仕入開始年月日
                If .START_YMD.Trim() <> "" Then
                    ' Blank dates are left empty and are never passed to the date parser.
                    D_Work = Com06.Com06_ToDate(.START_YMD, Com06.DATESTR_TYPE.YMD)
                    lblStartYmd.Text = D_Work.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & D_Work.ToString("(ddd)")
                Else
                    lblStartYmd.Text = ""
                End If

                '配日（必要日）
                If .HAIT_YMD.Trim() <> "" Then
                    D_Work = Com06.Com06_ToDate(.HAIT_YMD, Com06.DATESTR_TYPE.YMD)
                    lblHaitYmd.Text = D_Work.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & D_Work.ToString("(ddd)")
                Else
                    lblHaitYmd.Text = ""
                End If

                '配時間
                lblHaitTime.Text = .HAIT_TIME

                '配分類
                lblHaitKbn.Text = .HAIT_KBN_NM

                '配日条件
                lblHaitJoken.Text = .HAIT_JOKEN

                '返日（終了日）
                If .END_YMD.Trim() <> "" Then
                    D_Work = Com06.Com06_ToDate(.END_YMD, Com06.DATESTR_TYPE.YMD)
                    lblEndYmd.Text = D_Work.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & D_Work.ToString("(ddd)")
                Else
                    lblEndYmd.Text = ""
                End If

                '返時間
                lblHenkTime.Text = .HENK_TIME

                '返分類
                lblHenkKbn.Text = .HENK_KBN_NM

                '返日条件
                lblHenkJoken.Text = .HENK_JOKEN

                '期間
                lblKikan.Text = .KIKAN

                '担当者コード
                lblTanCd.Text = .TAN_CD
                '担当者
                lblTanRm.Text = .TAN_RM

                '事業所
                _businessOfficeLabel.Text = .JIGYOU_RM

                '御担当
                lblGotantou.Text = .GOTANTOU

                '直送コード
                lblChokusoCd.Text = .CHOKUSO_CD
                '直送先名１
                lblChokusoNm1.Text = .CHOKUSO_NM1
                '直送先名２
                lblChokusoNm2.Text = .CHOKUSO_NM2

                '届け先郵便番号
                lblPostNo.Text = .POST_NO
                '届け先住所１
                _address1Label.Text = .ADR1
                '届け先住所２
                _address2Label.Text = .ADR2
                '届け先電話番号
                _phoneNoLabel.Text = .TELNO

                '出庫倉庫
                _areaCodeLabel.Text = .TIKU_CD
                _areaNameLabel.Text = .TIKU_NM

                '件名
                lblKenmei.Text = .KENMEI
                '摘要コード
                lblTekiCd.Text = .TEKI_CD
                '摘要名１
                lblTekiNm1.Text = .TEKI_NM1
                '摘要名２
                lblTekiNm2.Text = .TEKI_NM2
                ' The tooltip carries the full first remarks name in case the label is too narrow
                ' to show it.
                Call ToolTip1.SetToolTip(lblTekiNm1, .TEKI_NM1)

                '現掛区分
                Select Case .GENKAKE_FL
                    Case genmGenKakeFl.Cash
                        Me.radGenkakeFl_Cash.Checked = True
                    Case Else
                        Me.radGenkakeFl_Kake.Checked = True
                End Select

                ' g_sMemo keeps the memo text for other code to use, and the label shows the same
                ' text.
                g_sMemo = .MEMO
                lblMemo.Text = .MEMO

                lblFilePath.Text = .FILE_PATH
                ' Only text containing a backslash becomes a clickable link that covers the whole
                ' path. Other text gets a zero-length link area and plain black text.
                If .FILE_PATH.Contains("\") Then
                    lblFilePath.LinkArea = New LinkArea(0, .FILE_PATH.Length)
                    lblFilePath.ForeColor = Control.DefaultForeColor
                    lblFilePath.LinkBehavior = LinkBehavior.HoverUnderline
                Else
                    lblFilePath.LinkArea = New LinkArea(0, 0)
                    lblFilePath.ForeColor = Color.Black
                    lblFilePath.LinkBehavior = LinkBehavior.NeverUnderline
                End If

                lblTorihikiHou.Text = .TORIHIKI_HOU

                ' The import marker is shown for any IMPORT_FL other than genmImportFl.No.
                If .IMPORT_FL = genmImportFl.No Then
                    lblImport.Visible = False
                Else
                    lblImport.Visible = True
                End If
            End With

            'スプレッドに明細をセット
            If SetSpdFromList(m_Rireki(0).Bd, strErrMsg) <> 0 Then
                Exit Sub
            End If

            With m_Rireki(0)
                'ログ削除された場合の表示
                If .LOG_FL = genmLogKbn.Delete Then
                    lblNotice.Visible = True
                Else
                    lblNotice.Visible = False
                End If

                'ヘッダー項目
                SetNumericLabelText(lblRentalSum, .Rental_Sum)      'レンタル金額計
                SetNumericLabelText(lblHanbaiSum, .Hanbai_Sum)      '販売金額計
                SetNumericLabelText(lblOtherSum, .Other_Sum)        'その他費用
                SetNumericLabelText(lblInpKinSum, .KIN_Sum)         '金額計
                SetNumericLabelText(lblZeiSum, .ZEI_Denpyo)         '外税

                ' Outside tax shows "外税計" and inside tax shows "内税計". Any other tax mode hides
                ' both the title and the amount. RefreshRireki uses the same mapping.
                Select Case .TAX_PROC_FL
                    Case genmTaxProcFl.DenSoto, genmTaxProcFl.DenMeisaiSoto
                        With lblZeiSum_Title
                            .Text = "外税計"
                            .Visible = True
                        End With
                        lblZeiSum.Visible = True
                    Case genmTaxProcFl.DenUti
                        With lblZeiSum_Title
                            .Text = "内税計"
                            .Visible = True
                        End With
                        lblZeiSum.Visible = True
                    Case Else
                        With lblZeiSum_Title
                            .Text = ""
                            .Visible = False
                        End With
                        lblZeiSum.Visible = False
                End Select

                SetNumericLabelText(_grandTotalLabel, .GokeiKin)         '伝票合計金額
                SetNumericLabelText(lblJurSum, .Jur_Sum)            '受注合計

            End With

            'モードを[初期表示]に移行
            Call SubChangeMode(MyMode.QuickDsp)
            ' Focus goes to F12, the close button, because nothing else can be done in this mode.
            ctlReFocus = btnF12
            bSuccess = True

        Catch ex As Exception
            Dim objStack As New StackTrace()
            Dim objFrame As StackFrame = objStack.GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod.ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name

        Finally
            ' Every path that did not reach the end, including exceptions and early exits, hides
            ' the form's content.
            If Not bSuccess Then
                Call SubChangeMode(MyMode.InitErr)
            End If

            Me.Enabled = True

            ' Shows the form even during Load, so the focus call and the message box that follow
            ' have a visible form.
            MyBase.Show()

            Try
                If ctlReFocus IsNot Nothing AndAlso ctlReFocus.Enabled Then
                    ctlReFocus.Focus()
                Else
                    Me.SelectNextControl(_headerPanel, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
                ctlReFocus = Nothing
            Catch exFocus As Exception
            End Try

            'メッセージがある場合、ここで表示
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, "発注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' モードセット - 初期化
    ''' </summary>
    Private Sub SubModeInit()

        ' Handles F6. Only from the history view does it switch back to order entry, put focus on
        ' the order box and, when the order had come from the search dialog, reopen that dialog.
        ' In any other mode it does nothing.
        Dim strErrMsg As String = ""

        Try
            '呼び出し元
            Select Case m_Mode
                Case MyMode.RirekiDsp   '履歴展開画面からの戻り

                    '状態遷移
                    Call SubChangeMode(MyMode.KeyInp)

                    ' KeyInp has just re-enabled the key inputs, so the box can take focus here.
                    ' Its text and m_nDataNo are kept.
                    txtHtuNo.Focus()

                    '自動で仕入先伝票を開く場合
                    If m_bAutoDenpyoBox Then
                        ' Replaying F4 goes through the same dialog code as a real key press,
                        ' including reloading the history when a row is chosen.
                        Call txtHtuNo_KeyDown(txtHtuNo, New System.Windows.Forms.KeyEventArgs(Keys.F4))
                    End If
            End Select

        Catch ex As Exception
            Dim objStack As New StackTrace()
            Dim objFrame As StackFrame = objStack.GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod.ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name

        Finally

            'メッセージがある場合、ここで表示
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, "発注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Empties the grid and the history list and blanks the history and maintenance labels. Every
    ''' load must start with this, because the readers only append.
    ''' </summary>
    Private Sub HensuuClear_On_DataInput()

        Dim strErrMsg As String = ""

        Try
            '明細部
            spd1_Main.RowCount = 0

            '発注データバッファ
            m_Rireki.Clear()
            ' Resets the position to the list start, so it never points past the now-empty list.
            m_nRirekiPos = 0

            lblRirekiPos.Text = ""
            lblRirekiCnt.Text = ""
            _inputStaffLabel.Text = ""
            _maintenanceDateLabel.Text = ""
            lblLogFl.Text = ""
            _maintenanceProgramIdLabel.Text = ""
            _maintenancePcNameLabel.Text = ""

        Catch ex As Exception
            Dim objStack As New StackTrace()
            Dim objFrame As StackFrame = objStack.GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod.ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name

        Finally

            'メッセージがある場合、ここで表示
            If strErrMsg <> "" Then MessageBox.Show(strErrMsg, "発注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    'F3押下時のエラーチェック
    '-------------------------------------------------------------------------------
    '   機能：F3ファンクション キーアップチェック
    '   引数：PO_FocusCtl                   入力エラー位置
    '       ：PO_ErrMsg                     入力エラーメッセージ
    '  戻り値：0=OK
    '-------------------------------------------------------------------------------
    Private Function ValidateOrderNo(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String) As Integer

        ' Loads the order's log snapshots and then its current header into m_Rireki, drops a
        ' current header identical to the latest log, moves to the newest entry and reads its
        ' supplier. It returns 0 on success, or -255 with PO_FocusCtl and PO_ErrMsg set.
        Dim nRet As Integer = -255
        Dim nRtn As Integer

        Try
            'プロパティ初期化
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            ' An empty box fails at once and sends focus back to it.
            If txtHtuNo.Text = "" Then
                PO_FocusCtl = txtHtuNo
                PO_ErrMsg = "発注Noを入力して下さい。"
                Return nRet
            End If

            '発注データヘッダー取得
            nRtn = Read_DR21_HTU_HD_LOG(m_nDataNo, PO_ErrMsg)
            ' Only negative results fail. A return of 15 means no log rows and lets the current
            ' header still be tried.
            If nRtn < 0 Then
                PO_FocusCtl = txtHtuNo
                Return nRet
            End If

            ' The current header is appended after the log rows, so it ends up last in m_Rireki.
            nRtn = Read_D21_HTU_HD(m_nDataNo, PO_ErrMsg)
            If nRtn < 0 Then
                PO_FocusCtl = txtHtuNo
                Return nRet
            End If

            ' No log rows and no current row means the number does not exist.
            If m_Rireki.Count = 0 Then
                PO_FocusCtl = txtHtuNo
                PO_ErrMsg = "入力された発注Noは存在しません。"
                Return nRet
            End If

            '履歴数が二以上であり、一番後尾が[New]である場合（完全に削除していない未確定データが発生している）
            '　[New]と[New直前]の[水増し比較]を行い、要素数が同じであれば[New]を破棄する
            '　　=過去、画面が消えても、ヘッダー・明細とも[New]レコードが残っている事象が発生したことがある
            If m_Rireki.Count > 1 AndAlso m_Rireki(m_Rireki.Count - 1).LOG_FL = genmLogKbn.None Then
                ' CompareDataList returns 50 at the first differing field of the header or of any
                ' detail, 0 when everything matches, and -255 on an exception. Only 0 removes the
                ' last entry.
                nRtn = CompareDataList(m_Rireki(m_Rireki.Count - 1), m_Rireki(m_Rireki.Count - 2), PO_ErrMsg)
                Select Case nRtn
                    Case 50
                        '要素数が異なっていれば２世代を保持し、ポジションは一番後尾を差す
                    Case 0
                        '要素数が等しければ[New]を破棄し、ポジションは一つ前を差す
                        m_Rireki.RemoveAt(m_Rireki.Count - 1)
                    Case Else
                        PO_FocusCtl = txtHtuNo
                        Return nRet
                End Select
            End If

            ' The view starts at the newest entry. For example, three log rows plus a distinct
            ' current row give position 3.
            m_nRirekiPos = m_Rireki.Count - 1

            ' The supplier is looked up from the newest entry's code and is not refreshed when
            ' moving between entries.
            nRtn = m_clsSirsk.GetOneSirsk(m_Rireki(m_nRirekiPos).SIRSK_CD, PO_ErrMsg, MstDef.defFindSiyoKbn.All)
            If nRtn = 0 Then
                m_Sirsk = m_clsSirsk.myData
            ElseIf nRtn = 15 Then
                ' A supplier that no longer exists is not an error. The blank record makes the
                ' name label show the deleted-master text.
                m_Sirsk.Initialize(False)
            Else
                PO_FocusCtl = txtHtuNo
                Return nRet
            End If

            nRet = 0

        Catch ex As Exception
            Dim objStack As New StackTrace()
            Dim objFrame As StackFrame = objStack.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod.ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name
        End Try

        Return nRet
    End Function

    '-------------------------------------------------------------------------------
    '   機能：クイック表示 - 入力チェック
    '   引数：PO_ErrMsg                     エラーメッセージ
    '　戻値：0=OK
    '-------------------------------------------------------------------------------
    Private Function ErrCheck_QuickDsp(ByRef PO_ErrMsg As String) As Integer
        ' Finds a header for m_nDataNo in the current table first, then in the delete log, and
        ' reads the supplier of the first entry. It returns 0 or -255 with PO_ErrMsg.
        Dim nRet As Integer = -255
        Dim nRtn As Integer

        Try
            PO_ErrMsg = ""

            ' When the current row exists, m_Rireki holds only that snapshot and no log rows.
            nRtn = Read_D21_HTU_HD(m_nDataNo, PO_ErrMsg)
            If nRtn = 0 Then

                'NOP
            ElseIf nRtn = 15 Then
                '発注データＨＤに存在しない場合、ログから取得
                nRtn = Read_DR21_HTU_HD_LOG(m_nDataNo, PO_ErrMsg, True)
                ' The fallback reads only log rows whose LOG_FL is Delete, ordered by MNT_YMD, so
                ' entry 0 is the oldest such row.
                If nRtn = 0 Then
                    'NOP
                ElseIf nRtn = 15 Then
                    ' Neither table has the number, so the message names the data number.
                    PO_ErrMsg = "指定された発注伝票は存在しません。" & vbNewLine & _
                                "（発注データヘッダ　データNo[" & CStr(m_nDataNo) & "]）"
                    Return nRet
                Else
                    Return nRet
                End If
            Else
                Return nRet
            End If

            ' QuickDsp always shows the first entry. SubModeQuickDsp and SpdResizeRowCount rely on
            ' this position.
            m_nRirekiPos = 0

            '---2020/01/22 INSERT Start
            nRtn = m_clsSirsk.GetOneSirsk(m_Rireki(m_nRirekiPos).SIRSK_CD, PO_ErrMsg, MstDef.defFindSiyoKbn.All)
            If nRtn = 0 Then
                m_Sirsk = m_clsSirsk.myData
            ElseIf nRtn = 15 Then
                m_Sirsk.Initialize(False)
            Else
                Return nRet
            End If
            '---2020/01/22 INSERT End

            nRet = 0

        Catch ex As Exception
            Dim objStack As New StackTrace()
            Dim objFrame As StackFrame = objStack.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod.ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name
        End Try

        Return nRet
    End Function

    ''' <summary>
    ''' 発注データヘッダー（ログ）取得
    ''' </summary>
    ''' <param name="PI_HDataNo">発注データヘッダデータNo</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <param name="PI_DelOnly">削除ログのみ取得する場合True</param>
    Private Function Read_DR21_HTU_HD_LOG(ByVal PI_HDataNo As Integer, ByRef PO_ErrMsg As String,
                                   Optional ByVal PI_DelOnly As Boolean = False) As Integer

        ' Reads every log header for a data number, joining names for the delivery and return
        ' classes, area, staff, office and input person. For each row it loads that row's log
        ' details and appends the snapshot to m_Rireki. It returns 0, 15 when the query finds no
        ' rows, or -255.
        Dim nRet As Integer = -255
        Dim rrc As Com01Def.Com01Err
        Dim strSQL As New StringBuilder()
        Dim ds As DataSet = Nothing
        Dim typWork As New OrderHeader
        Dim i As Integer
        ' Single quotes in the company code are doubled before it is placed inside the quoted SQL
        ' literals below.
        Dim strKaiCd As String = Strings.Replace(FK01.gstrKaiCd, "'", "''")

        Try
            PO_ErrMsg = ""

            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" HHL.*, ")
            '配分類名
            strSQL.AppendLine(" ISNULL(HAIHEN_1.HAIHEN_NM, '') AS HAIT_KBN_NM, ")
            '返分類名
            strSQL.AppendLine(" ISNULL(HAIHEN_2.HAIHEN_NM, '') AS HENK_KBN_NM, ")
            '出庫倉庫
            strSQL.AppendLine(" ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ")
            '担当者
            strSQL.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
            '事業所
            strSQL.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
            '入力担当者
            strSQL.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")

            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" DR21_HTU_HD_LOG AS HHL ")

            strSQL.AppendLine(" LEFT JOIN M37_HAIHEN AS HAIHEN_1 ON ")
            ' The same class master is joined twice and told apart by HAIHEN_FL:
            ' genmHaihenFl.SirHaitatu for the delivery class and SirHenkyaku for the return class.
            strSQL.AppendLine("   HAIHEN_1.HAIHEN_FL = " & genmHaihenFl.SirHaitatu & " AND ")
            strSQL.AppendLine("   HAIHEN_1.HAIHEN_CD = HHL.HAIT_KBN AND ")
            strSQL.AppendLine("   HAIHEN_1.KAISYA_CD = '" & strKaiCd & "' ")

            strSQL.AppendLine(" LEFT JOIN M37_HAIHEN AS HAIHEN_2 ON ")
            strSQL.AppendLine("   HAIHEN_2.HAIHEN_FL = " & genmHaihenFl.SirHenkyaku & " AND ")
            strSQL.AppendLine("   HAIHEN_2.HAIHEN_CD = HHL.HENK_KBN AND ")
            strSQL.AppendLine("   HAIHEN_2.KAISYA_CD = '" & strKaiCd & "' ")

            strSQL.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ")
            strSQL.AppendLine("   TI.TIKU_CD = HHL.TIKU_CD AND ")
            strSQL.AppendLine("   TI.KAISYA_CD = '" & strKaiCd & "' ")

            strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
            strSQL.AppendLine("   TN.TAN_CD = HHL.TAN_CD AND ")
            strSQL.AppendLine("   TN.KAISYA_CD = '" & strKaiCd & "' ")

            strSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
            strSQL.AppendLine("   JG.JIGYOU_CD = HHL.JIGYOU_CD AND ")
            strSQL.AppendLine("   JG.KAISYA_CD = '" & strKaiCd & "' ")

            ' The staff master is joined a second time to name the input person (INPMAN),
            ' separately from the assigned staff.
            strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
            strSQL.AppendLine("   TN2.TAN_CD = HHL.INPMAN AND ")
            strSQL.AppendLine("   TN2.KAISYA_CD = '" & strKaiCd & "' ")

            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" HHL.HDATA_NO = " & CStr(PI_HDataNo) & " AND ")
            If PI_DelOnly Then
                ' QuickDsp's fallback passes True, so only delete-log rows are read. The history
                ' view reads every log row.
                strSQL.AppendLine(" HHL.LOG_FL = " & genmLogKbn.Delete & " AND ")
            End If
            strSQL.AppendLine(" HHL.KAISYA_CD = '" & strKaiCd & "' ")

            strSQL.AppendLine("ORDER BY ")
            ' Oldest first, so m_Rireki grows in time order before the current header is added
            ' after it.
            strSQL.AppendLine(" HHL.MNT_YMD ")

            ds = New DataSet()
            rrc = gcnnMain.ExecuteAdapter(strSQL.ToString(), ds, "")
            If rrc <> 0 Then
                If rrc = Com01Def.Com01Err.Inv Then
                    ' The adapter's Inv status is reported as 15, the no-rows code the callers
                    ' test for.
                    nRet = 15
                    Return nRet
                Else
                    PO_ErrMsg = "発注履歴データヘッダの読み込みに失敗しました。"
                    Return nRet
                End If
            End If

            '発注データヘッダーが複数取得された場合
            For i = 0 To ds.Tables(0).Rows.Count - 1
                ' typWork is reused, but SetToStructHd gives it a fresh Bd list and zero totals on
                ' each pass. Every structure copy added to m_Rireki therefore owns its own detail
                ' list.
                SetToStructHd(ds.Tables(0).Rows(i), typWork)
                '下請データ取得
                If Read_DR22_HTU_BD_LOG(typWork, PO_ErrMsg) < 0 Then
                    Return nRet
                End If

                m_Rireki.Add(typWork)
            Next

            nRet = 0

        Catch ex As Exception
            Dim objStack As New StackTrace()
            Dim objFrame As StackFrame = objStack.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod.ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return nRet
    End Function

#End Region


End Class

Partial Public Class OrderReferenceForm
    Inherits FRM_COM01_001

#Region "メンバー変数の定義"

#End Region

    '発注履歴明細データ読込み(Table:DR22_HTU_BD_LOG)
    Private Function Read_DR22_HTU_BD_LOG(ByRef P_OneHd As OrderHeader, ByRef PO_ErrMsg As String) As Integer
        ' Reads the log detail lines of one header snapshot and adds each ordinary line to
        ' P_OneHd.Bd. While doing so it builds the header's totals by product kind, tax, amount
        ' and weight, and it holds lump-sum tax lines apart. The header must have been reset by
        ' SetToStructHd first, because everything here is added.
        Const Stp_SELECT_1 As String = "SELECT "
        Const Stp_SELECT_10 As String = " HBL.*, "
        Const Stp_SELECT_11 As String = " ISNULL(JB.LINE_NO, 0) AS JLINE_NO, "
        Const Stp_SELECT_12 As String = " ISNULL(DK.DENKU_RM, '') AS DENKU_RM, "
        Const Stp_SELECT_13 As String = " ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, "
        Const Stp_SELECT_14 As String = " ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, "
        ' When the line has no matching product-kind row, the class falls back to Hanbai, so that
        ' line's amount is counted in Hanbai_Sum below.
        Dim Stp_SELECT_15 As String = " ISNULL(HS.HIN_SYU_BNR, " & genmHinSyuBnr.Hanbai & ") AS HIN_SYU_BNR, "
        Const Stp_SELECT_16 As String = " ISNULL(HN.TANI_JUR, 0) AS Hin_TANI_JUR, "
        Const Stp_SELECT_17 As String = " ISNULL(KH.KAZEI_RM, '') AS KAZEI_RM "
        Const Stp_FROM_1 As String = "FROM "
        Const Stp_FROM_10 As String = " DR22_HTU_BD_LOG AS HBL "
        Const Stp_FROM_20 As String = " LEFT JOIN D07_JYU_BD AS JB ON "
        Const Stp_FROM_21 As String = "   JB.JDATA_NO = HBL.JDATA_NO AND "
        Const Stp_FROM_22 As String = "   JB.JMEI_SEQ = HBL.JMEI_SEQ AND "
        Dim Stp_FROM_23 As String = "   JB.KAISYA_CD = '" & gstrKaiCd & " '"
        Const Stp_FROM_30 As String = " LEFT JOIN C06_DENKU AS DK ON "
        Const Stp_FROM_31 As String = "   DK.DENKU_CD = HBL.DENKU_CD AND "
        Dim Stp_FROM_32 As String = "   DK.KAISYA_CD = '" & gstrKaiCd & " '"
        Const Stp_FROM_40 As String = " LEFT JOIN M50_SOUKO AS SK ON "
        Const Stp_FROM_41 As String = "   SK.SOUKO_CD = HBL.SOUKO_CD AND "
        Dim Stp_FROM_42 As String = "   SK.KAISYA_CD = '" & gstrKaiCd & " '"
        Const Stp_FROM_50 As String = " LEFT JOIN M62_HIN_SYU AS HS ON "
        Const Stp_FROM_51 As String = "   HS.HIN_SYU_CD = HBL.HIN_SYU_CD AND "
        Dim Stp_FROM_52 As String = "   HS.KAISYA_CD = '" & gstrKaiCd & " '"
        Const Stp_FROM_60 As String = " LEFT JOIN M52_HIN AS HN ON "
        Const Stp_FROM_61 As String = "   HN.HIN_CD = HBL.HIN_CD AND "
        Dim Stp_FROM_62 As String = "   HN.KAISYA_CD = '" & gstrKaiCd & " '"
        Const Stp_FROM_70 As String = " LEFT JOIN M01_KAZEI_HD AS KH ON "
        Const Stp_FROM_71 As String = "  (HBL.KAZEI_CD = KH.KAZEI) "
        Const Stp_WHERE_1 As String = "WHERE "
        Const Stp_WHERE_10 As String = " HBL.HDATA_NO = "
        Const Stp_WHERE_11 As String = " HBL.MNT_YMD = '"
        Const Stp_WHERE_12 As String = " HBL.KAISYA_CD = '"
        Const Stp_ORDERBY_1 As String = "ORDER BY "
        Const Stp_ORDERBY_10 As String = " HBL.LINE_NO "
        Dim Rtn As Integer = -255
        Dim ErrStatus As Com01Def.Com01Err
        Dim strSQL As New Text.StringBuilder()
        Dim objDs As DataSet = Nothing
        Dim OneBd As DetailRecord = Nothing

        Try
            PO_ErrMsg = ""

            '発注履歴明細データ読込み(Table:DR22_HTU_BD_LOG)
            strSQL.Length = 0
            strSQL.AppendLine(Stp_SELECT_1)
            strSQL.AppendLine(Stp_SELECT_10)
            strSQL.AppendLine(Stp_SELECT_11)
            strSQL.AppendLine(Stp_SELECT_12)
            strSQL.AppendLine(Stp_SELECT_13)
            strSQL.AppendLine(Stp_SELECT_14)
            strSQL.AppendLine(Stp_SELECT_15)
            strSQL.AppendLine(Stp_SELECT_16)
            strSQL.AppendLine(Stp_SELECT_17)
            strSQL.AppendLine(Stp_FROM_1)
            strSQL.AppendLine(Stp_FROM_10)
            strSQL.AppendLine(Stp_FROM_20)
            strSQL.AppendLine(Stp_FROM_21)
            strSQL.AppendLine(Stp_FROM_22)
            strSQL.AppendLine(Stp_FROM_23)
            strSQL.AppendLine(Stp_FROM_30)
            strSQL.AppendLine(Stp_FROM_31)
            strSQL.AppendLine(Stp_FROM_32)
            strSQL.AppendLine(Stp_FROM_40)
            strSQL.AppendLine(Stp_FROM_41)
            strSQL.AppendLine(Stp_FROM_42)
            strSQL.AppendLine(Stp_FROM_50)
            strSQL.AppendLine(Stp_FROM_51)
            strSQL.AppendLine(Stp_FROM_52)
            strSQL.AppendLine(Stp_FROM_60)
            strSQL.AppendLine(Stp_FROM_61)
            strSQL.AppendLine(Stp_FROM_62)
            strSQL.AppendLine(Stp_FROM_70)
            strSQL.AppendLine(Stp_FROM_71)
            strSQL.AppendLine(Stp_WHERE_1)
            strSQL.AppendLine(Stp_WHERE_10 & P_OneHd.HDATA_NO & " AND ")
            ' MNT_YMD ties the details to the exact header snapshot. It is the string
            ' SetToStructHd formatted from the header row.
            strSQL.AppendLine(Stp_WHERE_11 & P_OneHd.MNT_YMD & "' AND ")
            strSQL.AppendLine(Stp_WHERE_12 & P_OneHd.KAISYA_CD & "' ")
            strSQL.AppendLine(Stp_ORDERBY_1)
            strSQL.AppendLine(Stp_ORDERBY_10)
            objDs = New DataSet
            ErrStatus = gcnnMain.ExecuteAdapter(strSQL.ToString, objDs, "")

            If ErrStatus <> Com01Def.Com01Err.Ok Then
                '一覧表示レコードなし
                If ErrStatus = Com01Def.Com01Err.Inv Then
                    ' No detail rows returns 15 before the totals are set, so ZEI_Denpyo and
                    ' GokeiKin keep the zeros from SetToStructHd.
                    Rtn = 15 : Exit Try
                End If

                PO_ErrMsg = "発注履歴データボディの読み込みに失敗しました。"
                Exit Try
            End If

            '発注データボディデータ取得
            For dSet_Idx = 0 To objDs.Tables(0).Rows.Count - 1
                ' Lines at or beyond gunyTAX_LAST_LINE_NO are lump-sum tax lines. Only their
                ' IKKATUZEI is summed, and they never enter Bd or the other totals.
                If CInt(objDs.Tables(0).Rows(dSet_Idx)("LINE_NO")) >= gunyTAX_LAST_LINE_NO Then
                    '一括税の行の場合
                    '   -金額となるので"ADD"(足す)が必要
                    P_OneHd.IKKATUZEI_Sum += CDec(objDs.Tables(0).Rows(dSet_Idx)("IKKATUZEI"))
                    ' Skipping these lines keeps them out of Bd, so the grid, which is sized from
                    ' Bd.Count, never shows them.
                    Continue For
                End If

                '各合計計算
                SetToStructBd(objDs.Tables(0).Rows(dSet_Idx), OneBd)
                ' Tax-excluded amount, tax and line amount are summed over ordinary lines only.
                P_OneHd.ZEIOFF_Sum += OneBd.ZEIOFF              '消費税抜合計
                P_OneHd.ZEI_Sum += OneBd.ZEI                    '消費税額合計
                P_OneHd.KIN_Sum += OneBd.KIN                    '合計金額積上げ
                ' Lines with any of these six detail-type codes add nothing to the weight total.
                If OneBd.DENKU_CD <> "012" AndAlso OneBd.DENKU_CD <> "013" AndAlso
                    OneBd.DENKU_CD <> "022" AndAlso OneBd.DENKU_CD <> "023" AndAlso
                    OneBd.DENKU_CD <> "032" AndAlso OneBd.DENKU_CD <> "033" Then
                    ' Weight is unit weight times quantity. A unit weight of 2.5 and a quantity of
                    ' 4 add 10. A product missing from the master has unit weight 0 through ISNULL
                    ' and adds nothing.
                    P_OneHd.Jur_Sum += OneBd.Hin_TANI_JUR * OneBd.SUR
                End If

                '売上集計区分ごとに額の積上げ
                Select Case OneBd.HIN_SYU_BNR
                    ' Each line amount goes to exactly one of the sales, rental or other totals.
                    ' For example, amounts 1000 (Hanbai) and 500 (Rent_Ikkatu) give Hanbai_Sum
                    ' 1000 and Rental_Sum 500.
                    Case genmHinSyuBnr.Hanbai : P_OneHd.Hanbai_Sum += OneBd.KIN         '販売集計
                    Case genmHinSyuBnr.Rent_Ikkatu : P_OneHd.Rental_Sum += OneBd.KIN    'レンタル集計
                    Case Else : P_OneHd.Other_Sum += OneBd.KIN                          '売上集計区分に属さない発注金額積上げ
                End Select

                'レコードセット（Bd）
                P_OneHd.Bd.Add(OneBd)
            Next

            '発注伝票に表示する消費税額のセット
            Select Case P_OneHd.TAX_PROC_FL
                ' For these tax modes the displayed tax is the summed line tax. Every other mode
                ' shows 0.
                Case genmTaxProcFl.DenUti _
                    , genmTaxProcFl.DenMeisaiSoto _
                    , genmTaxProcFl.DenMeisaiUti
                    P_OneHd.ZEI_Denpyo = P_OneHd.ZEI_Sum

                Case Else
                    P_OneHd.ZEI_Denpyo = 0

            End Select
            '合計金額セット
            '（消費税外税の場合に消費税額の加算が必要）
            Select Case P_OneHd.TAX_PROC_FL
                ' For DenMeisaiSoto with KIN_Sum 10000 and ZEI_Denpyo 1000, the total is 11000.
                ' Under DenUti the total stays at KIN_Sum 10000.
                Case genmTaxProcFl.DenSoto, genmTaxProcFl.DenMeisaiSoto
                    P_OneHd.GokeiKin = P_OneHd.KIN_Sum + P_OneHd.ZEI_Denpyo
                Case Else
                    P_OneHd.GokeiKin = P_OneHd.KIN_Sum
            End Select

            'リターン値セット
            Rtn = 0
            Exit Try

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf &
                        objStackFrame.GetMethod.Name

        Finally
            Try
                If Not objDs Is Nothing Then
                    objDs.Dispose() : objDs = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return Rtn
    End Function

    '発注ヘッダデータ読込み(Table:D21_HTU_HD)
    '   -読み込んだ発注ヘッダに紐づく発注ボディデータの読み込み
    Private Function Read_D21_HTU_HD(PI_HDataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        Const Stp_SELECT_1 As String = "SELECT "
        Const Stp_SELECT_10 As String = " HH.*, "
        ' The current row has no LOG_FL column, so the query supplies 0. ValidateOrderNo's
        ' duplicate check compares this value with genmLogKbn.None.
        Const Stp_SELECT_11 As String = " 0 AS LOG_FL, " '履歴初期値設定
        Const Stp_SELECT_12 As String = " ISNULL(HAIHEN_1.HAIHEN_NM, '') AS HAIT_KBN_NM, "
        Const Stp_SELECT_13 As String = " ISNULL(HAIHEN_2.HAIHEN_NM, '') AS HENK_KBN_NM, "
        Const Stp_SELECT_14 As String = " ISNULL(TI.TIKU_NM, '') AS TIKU_NM, "
        Const Stp_SELECT_15 As String = " ISNULL(TN.TAN_RM, '') AS TAN_RM, "
        Const Stp_SELECT_16 As String = " ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, "
        Const Stp_SELECT_17 As String = " ISNULL(TN2.TAN_RM, '') AS INPMAN_RM "
        Const Stp_FROM_1 As String = "FROM "
        Const Stp_FROM_10 As String = " D21_HTU_HD AS HH "
        Const Stp_FROM_20 As String = " LEFT JOIN M37_HAIHEN AS HAIHEN_1 ON "
        Dim Stp_FROM_21 As String = "   HAIHEN_1.HAIHEN_FL = " & genmHaihenFl.SirHaitatu & " AND "
        Const Stp_FROM_22 As String = "   HAIHEN_1.HAIHEN_CD = HH.HAIT_KBN AND "
        Dim Stp_FROM_23 As String = "   HAIHEN_1.KAISYA_CD = '" & gstrKaiCd & " '"
        Const Stp_FROM_30 As String = " LEFT JOIN M37_HAIHEN AS HAIHEN_2 ON "
        Dim Stp_FROM_31 As String = "   HAIHEN_2.HAIHEN_FL = " & genmHaihenFl.SirHenkyaku & " AND "
        Const Stp_FROM_32 As String = "   HAIHEN_2.HAIHEN_CD = HH.HENK_KBN AND "
        Dim Stp_FROM_33 As String = "   HAIHEN_2.KAISYA_CD = '" & gstrKaiCd & " '"
        Const Stp_FROM_40 As String = " LEFT JOIN M27_TIKU AS TI ON "
        Const Stp_FROM_41 As String = "   TI.TIKU_CD = HH.TIKU_CD AND "
        Dim Stp_FROM_42 As String = "   TI.KAISYA_CD = '" & gstrKaiCd & " '"
        Const Stp_FROM_50 As String = " LEFT JOIN M29_TANTO AS TN ON "
        Const Stp_FROM_51 As String = "   TN.TAN_CD = HH.TAN_CD AND "
        Dim Stp_FROM_52 As String = "   TN.KAISYA_CD = '" & gstrKaiCd & " '"
        Const Stp_FROM_60 As String = " LEFT JOIN M20_JIGYOUSYO AS JG ON "
        Const Stp_FROM_61 As String = "   JG.JIGYOU_CD = HH.JIGYOU_CD AND "
        Dim Stp_FROM_62 As String = "   JG.KAISYA_CD = '" & gstrKaiCd & " '"
        Const Stp_FROM_70 As String = " LEFT JOIN M29_TANTO AS TN2 ON "
        Const Stp_FROM_71 As String = "   TN2.TAN_CD = HH.INPMAN AND "
        Dim Stp_FROM_72 As String = "   TN2.KAISYA_CD = '" & gstrKaiCd & " '"
        Const Stp_WHERE_1 As String = "WHERE "
        Const Stp_WHERE_10 As String = " HH.HDATA_NO = "
        Const Stp_WHERE_11 As String = " HH.KAISYA_CD = '"
        Dim Rtn As Integer = -255, ErrStatus As Com01Def.Com01Err
        Dim strSQL As New Text.StringBuilder()
        Dim objDs As DataSet = Nothing
        Dim OneHd As OrderHeader = Nothing

        Try
            'メッセージ
            PO_ErrMsg = ""

            '発注データヘッダの取得
            strSQL.Length = 0
            strSQL.AppendLine(Stp_SELECT_1)
            strSQL.AppendLine(Stp_SELECT_10)
            strSQL.AppendLine(Stp_SELECT_11)
            strSQL.AppendLine(Stp_SELECT_12)
            strSQL.AppendLine(Stp_SELECT_13)
            strSQL.AppendLine(Stp_SELECT_14)
            strSQL.AppendLine(Stp_SELECT_15)
            strSQL.AppendLine(Stp_SELECT_16)
            strSQL.AppendLine(Stp_SELECT_17)
            strSQL.AppendLine(Stp_FROM_1)
            strSQL.AppendLine(Stp_FROM_10)
            strSQL.AppendLine(Stp_FROM_20)
            strSQL.AppendLine(Stp_FROM_21)
            strSQL.AppendLine(Stp_FROM_22)
            strSQL.AppendLine(Stp_FROM_23)
            strSQL.AppendLine(Stp_FROM_30)
            strSQL.AppendLine(Stp_FROM_31)
            strSQL.AppendLine(Stp_FROM_32)
            strSQL.AppendLine(Stp_FROM_33)
            strSQL.AppendLine(Stp_FROM_40)
            strSQL.AppendLine(Stp_FROM_41)
            strSQL.AppendLine(Stp_FROM_42)
            strSQL.AppendLine(Stp_FROM_50)
            strSQL.AppendLine(Stp_FROM_51)
            strSQL.AppendLine(Stp_FROM_52)
            strSQL.AppendLine(Stp_FROM_60)
            strSQL.AppendLine(Stp_FROM_61)
            strSQL.AppendLine(Stp_FROM_62)
            strSQL.AppendLine(Stp_FROM_70)
            strSQL.AppendLine(Stp_FROM_71)
            strSQL.AppendLine(Stp_FROM_72)
            strSQL.AppendLine(Stp_WHERE_1)
            strSQL.AppendLine(Stp_WHERE_10 & PI_HDataNo & " AND ")
            strSQL.AppendLine(Stp_WHERE_11 & gstrKaiCd & "' ")
            objDs = New DataSet
            ErrStatus = gcnnMain.ExecuteAdapter(strSQL.ToString, objDs, "")

            If ErrStatus <> Com01Def.Com01Err.Ok Then
                '読込対象データなし
                If ErrStatus = Com01Def.Com01Err.Inv Then
                    Rtn = 15 : Exit Try
                End If

                PO_ErrMsg = "発注データヘッダの読み込みに失敗しました。"
                Exit Try
            End If

            ' Only the first row is used, since one data number is expected to have one current
            ' header. Read_D22_HTU_BD returning 15 (no details) is not negative, so the header is
            ' still added with an empty Bd and zero totals.
            SetToStructHd(objDs.Tables(0).Rows(0), OneHd)

            '発注ボディデータ取得
            If Read_D22_HTU_BD(OneHd, PO_ErrMsg) < 0 Then Exit Try

            '発注履歴としてセット
            m_Rireki.Add(OneHd)

            Rtn = 0
            Exit Try

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf &
                        objStackFrame.GetMethod.Name

        Finally
            Try
                If Not objDs Is Nothing Then
                    objDs.Dispose() : objDs = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return Rtn
    End Function

    '発注明細データ読込み(Table:D22_HTU_BD)
    Private Function Read_D22_HTU_BD(ByRef P_OneHd As OrderHeader, ByRef PO_ErrMsg As String) As Integer
        ' Reads the current detail lines of one header and accumulates the same totals as
        ' Read_DR22_HTU_BD_LOG. It matches on data number and company only, because the current
        ' table has a single version of each line.
        Const Stp_SELECT_1 As String = "SELECT "
        Const Stp_SELECT_10 As String = " HB.*, "
        Const Stp_SELECT_11 As String = " ISNULL(JB.LINE_NO, 0) AS JLINE_NO, "
        Const Stp_SELECT_12 As String = " ISNULL(DK.DENKU_RM, '') AS DENKU_RM, "
        Const Stp_SELECT_13 As String = " ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, "
        Const Stp_SELECT_14 As String = " ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, "
        ' When the line has no matching product-kind row, the class falls back to Hanbai, so that
        ' line's amount is counted in Hanbai_Sum below.
        Dim Stp_SELECT_15 As String = " ISNULL(HS.HIN_SYU_BNR, " & genmHinSyuBnr.Hanbai & ") AS HIN_SYU_BNR, "
        Const Stp_SELECT_16 As String = " ISNULL(HN.TANI_JUR, 0) AS Hin_TANI_JUR, "
        Const Stp_SELECT_17 As String = " ISNULL(KH.KAZEI_RM, '') AS KAZEI_RM "
        Const Stp_FROM_1 As String = "FROM "
        Const Stp_FROM_10 As String = " D22_HTU_BD AS HB "
        Const Stp_FROM_20 As String = " LEFT JOIN D07_JYU_BD AS JB ON "
        Const Stp_FROM_21 As String = "   JB.JDATA_NO = HB.JDATA_NO AND "
        Const Stp_FROM_22 As String = "   JB.JMEI_SEQ = HB.JMEI_SEQ AND "
        Dim Stp_FROM_23 As String = "   JB.KAISYA_CD = '" & gstrKaiCd & " '"
        Const Stp_FROM_30 As String = " LEFT JOIN C06_DENKU AS DK ON "
        Const Stp_FROM_31 As String = "   DK.DENKU_CD = HB.DENKU_CD AND "
        Dim Stp_FROM_32 As String = "   DK.KAISYA_CD = '" & gstrKaiCd & " '"
        Const Stp_FROM_40 As String = " LEFT JOIN M50_SOUKO AS SK ON "
        Const Stp_FROM_41 As String = "   SK.SOUKO_CD = HB.SOUKO_CD AND "
        Dim Stp_FROM_42 As String = "   SK.KAISYA_CD = '" & gstrKaiCd & " '"
        Const Stp_FROM_50 As String = " LEFT JOIN M62_HIN_SYU AS HS ON "
        Const Stp_FROM_51 As String = "   HS.HIN_SYU_CD = HB.HIN_SYU_CD AND "
        Dim Stp_FROM_52 As String = "   HS.KAISYA_CD = '" & gstrKaiCd & " '"
        Const Stp_FROM_60 As String = " LEFT JOIN M52_HIN AS HN ON "
        Const Stp_FROM_61 As String = "   HN.HIN_CD = HB.HIN_CD AND "
        Dim Stp_FROM_62 As String = "   HN.KAISYA_CD = '" & gstrKaiCd & " '"
        Const Stp_FROM_70 As String = " LEFT JOIN M01_KAZEI_HD AS KH ON "
        Const Stp_FROM_71 As String = "  (HB.KAZEI_CD = KH.KAZEI) "
        Const Stp_WHERE_1 As String = "WHERE "
        Const Stp_WHERE_10 As String = " HB.HDATA_NO = "
        Const Stp_WHERE_11 As String = " HB.KAISYA_CD = '"
        Const Stp_ORDERBY_1 As String = "ORDER BY "
        Const Stp_ORDERBY_10 As String = " HB.LINE_NO "
        Dim Rtn As Integer = -255
        Dim ErrStatus As Com01Def.Com01Err
        Dim strSQL As New Text.StringBuilder()
        Dim objDs As DataSet = Nothing
        Dim OneBd As DetailRecord = Nothing

        Try
            PO_ErrMsg = ""

            '発注明細データ読込み(Table:D22_HTU_BD)
            strSQL.Length = 0
            strSQL.AppendLine(Stp_SELECT_1)
            strSQL.AppendLine(Stp_SELECT_10)
            strSQL.AppendLine(Stp_SELECT_11)
            strSQL.AppendLine(Stp_SELECT_12)
            strSQL.AppendLine(Stp_SELECT_13)
            strSQL.AppendLine(Stp_SELECT_14)
            strSQL.AppendLine(Stp_SELECT_15)
            strSQL.AppendLine(Stp_SELECT_16)
            strSQL.AppendLine(Stp_SELECT_17)
            strSQL.AppendLine(Stp_FROM_1)
            strSQL.AppendLine(Stp_FROM_10)
            strSQL.AppendLine(Stp_FROM_20)
            strSQL.AppendLine(Stp_FROM_21)
            strSQL.AppendLine(Stp_FROM_22)
            strSQL.AppendLine(Stp_FROM_23)
            strSQL.AppendLine(Stp_FROM_30)
            strSQL.AppendLine(Stp_FROM_31)
            strSQL.AppendLine(Stp_FROM_32)
            strSQL.AppendLine(Stp_FROM_40)
            strSQL.AppendLine(Stp_FROM_41)
            strSQL.AppendLine(Stp_FROM_42)
            strSQL.AppendLine(Stp_FROM_50)
            strSQL.AppendLine(Stp_FROM_51)
            strSQL.AppendLine(Stp_FROM_52)
            strSQL.AppendLine(Stp_FROM_60)
            strSQL.AppendLine(Stp_FROM_61)
            strSQL.AppendLine(Stp_FROM_62)
            strSQL.AppendLine(Stp_FROM_70)
            strSQL.AppendLine(Stp_FROM_71)
            strSQL.AppendLine(Stp_WHERE_1)
            ' The data number and company code come from the header row just read, not from the
            ' form's fields.
            strSQL.AppendLine(Stp_WHERE_10 & P_OneHd.HDATA_NO & " AND ")
            strSQL.AppendLine(Stp_WHERE_11 & P_OneHd.KAISYA_CD & "' ")
            strSQL.AppendLine(Stp_ORDERBY_1)
            strSQL.AppendLine(Stp_ORDERBY_10)
            objDs = New DataSet
            ErrStatus = gcnnMain.ExecuteAdapter(strSQL.ToString, objDs, "")

            If ErrStatus <> Com01Def.Com01Err.Ok Then
                '一覧表示レコードなし
                If ErrStatus = Com01Def.Com01Err.Inv Then
                    Rtn = 15 : Exit Try
                End If

                PO_ErrMsg = "発注データボディの読み込みに失敗しました。"
                Exit Try
            End If

            '発注データボディデータ取得
            For dSet_Idx = 0 To objDs.Tables(0).Rows.Count - 1
                ' Lump-sum tax lines are summed into IKKATUZEI_Sum and left out of Bd and every
                ' other total.
                If CInt(objDs.Tables(0).Rows(dSet_Idx)("LINE_NO")) >= gunyTAX_LAST_LINE_NO Then
                    '一括税の行の場合
                    '   -金額となるので"ADD"(足す)が必要
                    P_OneHd.IKKATUZEI_Sum += CDec(objDs.Tables(0).Rows(dSet_Idx)("IKKATUZEI"))
                    Continue For
                End If

                '各合計計算
                SetToStructBd(objDs.Tables(0).Rows(dSet_Idx), OneBd)
                P_OneHd.ZEIOFF_Sum += OneBd.ZEIOFF              '消費税抜合計
                P_OneHd.ZEI_Sum += OneBd.ZEI                    '消費税額合計
                P_OneHd.KIN_Sum += OneBd.KIN                    '合計金額積上げ
                ' The same six detail-type codes are left out of the weight total here, so both
                ' readers give equal Jur_Sum for equal lines.
                If OneBd.DENKU_CD <> "012" AndAlso OneBd.DENKU_CD <> "013" AndAlso
                    OneBd.DENKU_CD <> "022" AndAlso OneBd.DENKU_CD <> "023" AndAlso
                    OneBd.DENKU_CD <> "032" AndAlso OneBd.DENKU_CD <> "033" Then
                    P_OneHd.Jur_Sum += OneBd.Hin_TANI_JUR * OneBd.SUR
                End If

                '売上集計区分ごとに額の積上げ
                Select Case OneBd.HIN_SYU_BNR
                    Case genmHinSyuBnr.Hanbai : P_OneHd.Hanbai_Sum += OneBd.KIN         '販売集計
                    Case genmHinSyuBnr.Rent_Ikkatu : P_OneHd.Rental_Sum += OneBd.KIN    'レンタル集計
                    Case Else : P_OneHd.Other_Sum += OneBd.KIN                          '売上集計区分に属さない発注金額積上げ
                End Select

                'レコードセット（Bd）
                P_OneHd.Bd.Add(OneBd)
            Next

            '発注伝票に表示する消費税額のセット
            Select Case P_OneHd.TAX_PROC_FL
                ' Displayed tax follows the same mode table as the log reader, which keeps the two
                ' kinds of snapshot comparable in CompareDataList.
                Case genmTaxProcFl.DenUti _
                    , genmTaxProcFl.DenMeisaiSoto _
                    , genmTaxProcFl.DenMeisaiUti
                    P_OneHd.ZEI_Denpyo = P_OneHd.ZEI_Sum

                Case Else
                    P_OneHd.ZEI_Denpyo = 0

            End Select
            '合計金額セット
            '（消費税外税の場合に消費税額の加算が必要）
            Select Case P_OneHd.TAX_PROC_FL
                ' Only DenSoto and DenMeisaiSoto add ZEI_Denpyo to the total. Every other mode
                ' shows KIN_Sum as the grand total.
                Case genmTaxProcFl.DenSoto, genmTaxProcFl.DenMeisaiSoto
                    P_OneHd.GokeiKin = P_OneHd.KIN_Sum + P_OneHd.ZEI_Denpyo
                Case Else
                    P_OneHd.GokeiKin = P_OneHd.KIN_Sum
            End Select

            'リターン値セット
            Rtn = 0
            Exit Try

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf &
                        objStackFrame.GetMethod.Name

        Finally
            Try
                If Not objDs Is Nothing Then
                    objDs.Dispose() : objDs = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return Rtn
    End Function

End Class

Partial Public Class OrderReferenceForm
    Inherits FRM_COM01_001

#Region "外部変数"
#End Region

#Region "内部変数"
#End Region

#Region "イベントの定義"
#End Region

#Region "定数定義"
#End Region

#Region "構造体定義"

#End Region

#Region "列挙体定義"
#End Region

#Region "プロパティの定義"
#End Region

#Region "コンストラクタ"
#End Region

#Region "メソッド"

    ''' <summary>
    ''' Copies one header row into the structure, trimming text columns, resets every computed total
    ''' to zero and gives it a new empty detail list. The readers depend on this reset, because they
    ''' add to the totals afterwards.
    ''' </summary>
    Private Sub SetToStructHd(ByRef PI_dr As DataRow, ByRef PO_Struct As OrderHeader)

        ' Casting a NULL column to String raises an exception, which the reading function's Catch
        ' turns into a message. The joined name columns are wrapped in ISNULL in the queries, so
        ' they arrive as '' instead.
        PO_Struct.KAISYA_CD = CType(PI_dr("KAISYA_CD"), String).Trim
        PO_Struct.HDATA_NO = CInt(PI_dr("HDATA_NO"))
        PO_Struct.HTU_NO = CType(PI_dr("HTU_NO"), String).Trim
        PO_Struct.JDATA_NO = CInt(PI_dr("JDATA_NO"))
        PO_Struct.JYU_NO = CType(PI_dr("JYU_NO"), String).Trim
        PO_Struct.SETL_YMD = CType(PI_dr("SETL_YMD"), String).Trim
        PO_Struct.DEN_YMD = CType(PI_dr("DEN_YMD"), String).Trim
        PO_Struct.SIYO_NITTEI = CType(PI_dr("SIYO_NITTEI"), String).Trim
        PO_Struct.START_YMD = CType(PI_dr("START_YMD"), String).Trim
        PO_Struct.HAIT_YMD = CType(PI_dr("HAIT_YMD"), String).Trim
        PO_Struct.HAIT_TIME = CType(PI_dr("HAIT_TIME"), String).Trim
        PO_Struct.HAIT_KBN = CType(PI_dr("HAIT_KBN"), String).Trim
        PO_Struct.HAIT_KBN_NM = CType(PI_dr("HAIT_KBN_NM"), String).Trim
        PO_Struct.HAIT_JOKEN = CType(PI_dr("HAIT_JOKEN"), String).Trim
        PO_Struct.END_YMD = CType(PI_dr("END_YMD"), String).Trim
        PO_Struct.HENK_TIME = CType(PI_dr("HENK_TIME"), String).Trim
        PO_Struct.HENK_KBN = CType(PI_dr("HENK_KBN"), String).Trim
        PO_Struct.HENK_KBN_NM = CType(PI_dr("HENK_KBN_NM"), String).Trim
        PO_Struct.HENK_JOKEN = CType(PI_dr("HENK_JOKEN"), String).Trim
        PO_Struct.KIKAN = CType(PI_dr("KIKAN"), String).Trim
        PO_Struct.TIKU_CD = CType(PI_dr("TIKU_CD"), String).Trim
        PO_Struct.TIKU_NM = CType(PI_dr("TIKU_NM"), String).Trim
        PO_Struct.SIRSK_CD = CType(PI_dr("SIRSK_CD"), String).Trim
        PO_Struct.GOTANTOU = CType(PI_dr("GOTANTOU"), String).Trim
        PO_Struct.GENKAKE_FL = CType(PI_dr("GENKAKE_FL"), FKDef.genmGenKakeFl)
        PO_Struct.TAX_PROC_FL = CType(PI_dr("TAX_PROC_FL"), FKDef.genmTaxProcFl)
        PO_Struct.TAN_CD = CType(PI_dr("TAN_CD"), String).Trim
        PO_Struct.TAN_RM = CType(PI_dr("TAN_RM"), String).Trim
        PO_Struct.BUKA_CD = CType(PI_dr("BUKA_CD"), String).Trim
        PO_Struct.JIGYOU_CD = CType(PI_dr("JIGYOU_CD"), String).Trim
        PO_Struct.JIGYOU_RM = CType(PI_dr("JIGYOU_RM"), String).Trim
        PO_Struct.KENMEI = CType(PI_dr("KENMEI"), String).Trim
        PO_Struct.CHOKUSO_CD = CType(PI_dr("CHOKUSO_CD"), String).Trim
        PO_Struct.CHOKUSO_NM1 = CType(PI_dr("CHOKUSO_NM1"), String).Trim
        PO_Struct.CHOKUSO_NM2 = CType(PI_dr("CHOKUSO_NM2"), String).Trim
        PO_Struct.POST_NO = CType(PI_dr("POST_NO"), String).Trim
        PO_Struct.ADR1 = CType(PI_dr("ADR1"), String).Trim
        PO_Struct.ADR2 = CType(PI_dr("ADR2"), String).Trim
        PO_Struct.TELNO = CType(PI_dr("TELNO"), String).Trim
        PO_Struct.HTU_STATE = CType(PI_dr("HTU_STATE"), FKDef.genmHtuState)
        PO_Struct.TEKI_CD = CType(PI_dr("TEKI_CD"), String).Trim
        PO_Struct.TEKI_NM1 = CType(PI_dr("TEKI_NM1"), String).Trim
        PO_Struct.TEKI_NM2 = CType(PI_dr("TEKI_NM2"), String).Trim
        PO_Struct.MEMO = CType(PI_dr("MEMO"), String).Trim
        PO_Struct.FILE_PATH = CType(PI_dr("FILE_PATH"), String).Trim
        PO_Struct.TORIHIKI_HOU = CType(PI_dr("TORIHIKI_HOU"), String).Trim
        PO_Struct.DENHA_FL = CInt(PI_dr("DENHA_FL"))
        PO_Struct.LOG_FL = CType(PI_dr("LOG_FL"), FKDef.genmLogKbn)
        PO_Struct.MNT_PG_ID = CType(PI_dr("MNT_PG_ID"), String).Trim
        PO_Struct.MNT_PC_NM = CType(PI_dr("MNT_PC_NM"), String).Trim
        ' Stored as invariant text with seconds. This exact string is placed in
        ' Read_DR22_HTU_BD_LOG's WHERE clause to find the snapshot's details, so changing the
        ' format changes that query.
        PO_Struct.MNT_YMD = CDate(PI_dr("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.INPMAN = CType(PI_dr("INPMAN"), String).Trim
        PO_Struct.INPMAN_RM = CType(PI_dr("INPMAN_RM"), String).Trim
        PO_Struct.CNTER = CInt(PI_dr("CNTER"))
        ' Option Strict Off lets the column value convert implicitly into the Integer field.
        PO_Struct.IMPORT_FL = PI_dr("IMPORT_FL")

        '画面用
        PO_Struct.ZEIOFF_Sum = 0
        ' Zeroed here because Read_D22_HTU_BD and Read_DR22_HTU_BD_LOG only add to these totals.
        PO_Struct.ZEI_Sum = 0
        PO_Struct.IKKATUZEI_Sum = 0
        PO_Struct.ZEI_Denpyo = 0
        PO_Struct.Rental_Sum = 0
        PO_Struct.Hanbai_Sum = 0
        PO_Struct.Other_Sum = 0
        PO_Struct.KIN_Sum = 0
        PO_Struct.GokeiKin = 0
        PO_Struct.Jur_Sum = 0

        ' A new list on every call keeps a reused structure from sharing details with copies
        ' already stored in m_Rireki.
        PO_Struct.Bd = New List(Of DetailRecord)
        PO_Struct.Bd.Clear()

    End Sub

    ''' <summary>
    ''' Copies one detail row into the structure, converting numbers to Decimal or Integer and
    ''' trimming text. It also derives the delivery-state name shown in the grid.
    ''' </summary>
    Private Sub SetToStructBd(ByRef PI_dr As DataRow, ByRef PO_Struct As DetailRecord)

        PO_Struct.LINE_NO = CInt(PI_dr("LINE_NO"))
        PO_Struct.DENKU_CD = CType(PI_dr("DENKU_CD"), String).Trim
        PO_Struct.DENKU_RM = CType(PI_dr("DENKU_RM"), String).Trim
        PO_Struct.NYUUKA_FL = CType(PI_dr("NYUUKA_FL"), FKDef.genmNyuukaFl)
#Region "データの内容より処理名取得"
        ' All, Itibu and Mi map to "完納", "一部" and "未納". Any other flag value leaves NYUUKA_FL_NM
        ' as the structure already held it.
        Select Case PO_Struct.NYUUKA_FL
            Case FKDef.genmNyuukaFl.All
                PO_Struct.NYUUKA_FL_NM = "完納"
            Case FKDef.genmNyuukaFl.Itibu
                PO_Struct.NYUUKA_FL_NM = "一部"
            Case FKDef.genmNyuukaFl.Mi
                PO_Struct.NYUUKA_FL_NM = "未納"
        End Select
#End Region
        PO_Struct.HIN_CD = CType(PI_dr("HIN_CD"), String).Trim
        PO_Struct.HIN_NM1 = CType(PI_dr("HIN_NM1"), String).Trim
        PO_Struct.KIKAKU = CType(PI_dr("KIKAKU"), String).Trim
        PO_Struct.SOUKO_CD = CType(PI_dr("SOUKO_CD"), String).Trim
        PO_Struct.SOUKO_RM = CType(PI_dr("SOUKO_RM"), String).Trim
        PO_Struct.HIN_SYU_CD = CType(PI_dr("HIN_SYU_CD"), String).Trim
        PO_Struct.HIN_SYU_RM = CType(PI_dr("HIN_SYU_RM"), String).Trim
        PO_Struct.HIN_SYU_BNR = CType(PI_dr("HIN_SYU_BNR"), FKDef.genmHinSyuBnr)
        PO_Struct.SUR = CDec(PI_dr("SUR"))
        PO_Struct.TANI_NM = CType(PI_dr("TANI_NM"), String).Trim
        PO_Struct.MEI_END_YMD = CType(PI_dr("MEI_END_YMD"), String).Trim
        PO_Struct.KIKAN = CType(PI_dr("KIKAN"), String).Trim
        PO_Struct.TANKA = CDec(PI_dr("TANKA"))
        PO_Struct.KIN = CDec(PI_dr("KIN"))
        PO_Struct.BIKOU = CType(PI_dr("BIKOU"), String).Trim
        PO_Struct.BIKOU2 = CType(PI_dr("BIKOU2"), String).Trim
        PO_Struct.JYU_NO = CType(PI_dr("JYU_NO"), String).Trim
        PO_Struct.JLINE_NO = CInt(PI_dr("JLINE_NO"))
        ' Kept as an Integer. The grid shows it as a checkbox that is ticked for any non-zero
        ' value.
        PO_Struct.CHECK_MK = CInt(PI_dr("CHECK_MK"))
        PO_Struct.KAZEI_CD = CType(PI_dr("KAZEI_CD"), String).Trim
        PO_Struct.KAZEI_RM = CType(PI_dr("KAZEI_RM"), String).Trim

        '画面用
        PO_Struct.ZEIOFF = CDec(PI_dr("ZEIOFF"))
        ' The tax-excluded amount, tax and lump-sum tax are read for the header totals and are not
        ' shown in the grid.
        PO_Struct.ZEI = CDec(PI_dr("ZEI"))
        PO_Struct.IKKATUZEI = CDec(PI_dr("IKKATUZEI"))

        PO_Struct.Hin_TANI_JUR = CDec(PI_dr("Hin_TANI_JUR"))

    End Sub

    '***********************************************************************
    '*  Function   : Integerを返す
    '*  Content    : 2つのデータが一致するかチェックする
    '*  Argument   : [IN] PI_OneHd1 'データ
    '*             : [IN] PI_OneHd2 'データ
    '*             : [OUT] PO_ErrMsg 'エラーメッセージ
    '*  Result     :  0 = データが一致
    '                -255 = システムエラー
    '*             : 
    '*  Caution    : なし
    '*
    '*
    '***********************************************************************
    Private Function CompareDataList(ByRef PI_OneHd1 As OrderHeader, ByRef PI_OneHd2 As OrderHeader, ByRef PO_ErrMsg As String) As Integer
        ' Starts at 50, the "different" result, so any Exit Try on a mismatch returns 50 without
        ' further assignment.
        Dim lngRet As Integer = 50
        Dim lngI As Integer

        Try

            ' Header fields are compared in turn, and the first difference ends the comparison.
            ' Key fields such as HDATA_NO and HTU_NO, and maintenance fields such as MNT_YMD, are
            ' not compared.
            PO_ErrMsg = ""
            '変更チェック
            If PI_OneHd1.DEN_YMD <> PI_OneHd2.DEN_YMD Then Exit Try
            If PI_OneHd1.SIYO_NITTEI <> PI_OneHd2.SIYO_NITTEI Then Exit Try
            If PI_OneHd1.START_YMD <> PI_OneHd2.START_YMD Then Exit Try
            If PI_OneHd1.HAIT_YMD <> PI_OneHd2.HAIT_YMD Then Exit Try
            If PI_OneHd1.HAIT_TIME <> PI_OneHd2.HAIT_TIME Then Exit Try
            If PI_OneHd1.HAIT_KBN <> PI_OneHd2.HAIT_KBN Then Exit Try
            If PI_OneHd1.HAIT_JOKEN <> PI_OneHd2.HAIT_JOKEN Then Exit Try
            If PI_OneHd1.END_YMD <> PI_OneHd2.END_YMD Then Exit Try
            If PI_OneHd1.HENK_TIME <> PI_OneHd2.HENK_TIME Then Exit Try
            If PI_OneHd1.HENK_KBN <> PI_OneHd2.HENK_KBN Then Exit Try
            If PI_OneHd1.KIKAN <> PI_OneHd2.KIKAN Then Exit Try
            If PI_OneHd1.TIKU_CD <> PI_OneHd2.TIKU_CD Then Exit Try
            If PI_OneHd1.GOTANTOU <> PI_OneHd2.GOTANTOU Then Exit Try
            If PI_OneHd1.GENKAKE_FL <> PI_OneHd2.GENKAKE_FL Then Exit Try
            If PI_OneHd1.TAX_PROC_FL <> PI_OneHd2.TAX_PROC_FL Then Exit Try
            If PI_OneHd1.TAN_CD <> PI_OneHd2.TAN_CD Then Exit Try

            If PI_OneHd1.JIGYOU_CD <> PI_OneHd2.JIGYOU_CD Then Exit Try

            If PI_OneHd1.KENMEI <> PI_OneHd2.KENMEI Then Exit Try
            If PI_OneHd1.CHOKUSO_CD <> PI_OneHd2.CHOKUSO_CD Then Exit Try
            If PI_OneHd1.CHOKUSO_NM1 <> PI_OneHd2.CHOKUSO_NM1 Then Exit Try
            If PI_OneHd1.CHOKUSO_NM2 <> PI_OneHd2.CHOKUSO_NM2 Then Exit Try
            If PI_OneHd1.POST_NO <> PI_OneHd2.POST_NO Then Exit Try
            If PI_OneHd1.ADR1 <> PI_OneHd2.ADR1 Then Exit Try
            If PI_OneHd1.ADR2 <> PI_OneHd2.ADR2 Then Exit Try
            If PI_OneHd1.TELNO <> PI_OneHd2.TELNO Then Exit Try
            If PI_OneHd1.HTU_STATE <> PI_OneHd2.HTU_STATE Then Exit Try
            If PI_OneHd1.TEKI_CD <> PI_OneHd2.TEKI_CD Then Exit Try
            If PI_OneHd1.TEKI_NM1 <> PI_OneHd2.TEKI_NM1 Then Exit Try
            If PI_OneHd1.TEKI_NM2 <> PI_OneHd2.TEKI_NM2 Then Exit Try
            If PI_OneHd1.MEMO <> PI_OneHd2.MEMO Then Exit Try
            If PI_OneHd1.FILE_PATH <> PI_OneHd2.FILE_PATH Then Exit Try
            If PI_OneHd1.TORIHIKI_HOU <> PI_OneHd2.TORIHIKI_HOU Then Exit Try
            ' The computed totals are compared too. This only makes sense when both snapshots were
            ' summed by the readers over the same kinds of lines.
            If PI_OneHd1.Rental_Sum <> PI_OneHd2.Rental_Sum Then Exit Try
            If PI_OneHd1.Hanbai_Sum <> PI_OneHd2.Hanbai_Sum Then Exit Try
            If PI_OneHd1.Other_Sum <> PI_OneHd2.Other_Sum Then Exit Try
            If PI_OneHd1.KIN_Sum <> PI_OneHd2.KIN_Sum Then Exit Try
            If PI_OneHd1.ZEI_Denpyo <> PI_OneHd2.ZEI_Denpyo Then Exit Try
            If PI_OneHd1.GokeiKin <> PI_OneHd2.GokeiKin Then Exit Try
            '上記で、空白、０は区別がつかない

            If PI_OneHd1.Bd.Count <> PI_OneHd2.Bd.Count Then Exit Try
            ' Equal detail counts are required before lines are compared by position, so every
            ' index used in the loop exists in both lists.
            If PI_OneHd1.IMPORT_FL <> PI_OneHd2.IMPORT_FL Then Exit Try

            ' Lines are compared in list order, which is the query's LINE_NO order. The same lines
            ' in a different order would count as a difference.
            For lngI = 0 To PI_OneHd1.Bd.Count - 1
                If PI_OneHd1.Bd(lngI).LINE_NO <> PI_OneHd2.Bd(lngI).LINE_NO Then Exit Try
                If PI_OneHd1.Bd(lngI).DENKU_CD <> PI_OneHd2.Bd(lngI).DENKU_CD Then Exit Try
                If PI_OneHd1.Bd(lngI).NYUUKA_FL <> PI_OneHd2.Bd(lngI).NYUUKA_FL Then Exit Try
                If PI_OneHd1.Bd(lngI).HIN_CD <> PI_OneHd2.Bd(lngI).HIN_CD Then Exit Try
                If PI_OneHd1.Bd(lngI).HIN_NM1 <> PI_OneHd2.Bd(lngI).HIN_NM1 Then Exit Try
                If PI_OneHd1.Bd(lngI).KIKAKU <> PI_OneHd2.Bd(lngI).KIKAKU Then Exit Try
                If PI_OneHd1.Bd(lngI).SOUKO_CD <> PI_OneHd2.Bd(lngI).SOUKO_CD Then Exit Try
                If PI_OneHd1.Bd(lngI).HIN_SYU_CD <> PI_OneHd2.Bd(lngI).HIN_SYU_CD Then Exit Try
                If PI_OneHd1.Bd(lngI).SUR <> PI_OneHd2.Bd(lngI).SUR Then Exit Try
                If PI_OneHd1.Bd(lngI).TANI_NM <> PI_OneHd2.Bd(lngI).TANI_NM Then Exit Try
                If PI_OneHd1.Bd(lngI).MEI_END_YMD <> PI_OneHd2.Bd(lngI).MEI_END_YMD Then Exit Try
                If PI_OneHd1.Bd(lngI).KIKAN <> PI_OneHd2.Bd(lngI).KIKAN Then Exit Try
                If PI_OneHd1.Bd(lngI).TANKA <> PI_OneHd2.Bd(lngI).TANKA Then Exit Try
                If PI_OneHd1.Bd(lngI).KIN <> PI_OneHd2.Bd(lngI).KIN Then Exit Try
                If PI_OneHd1.Bd(lngI).BIKOU <> PI_OneHd2.Bd(lngI).BIKOU Then Exit Try
                If PI_OneHd1.Bd(lngI).BIKOU2 <> PI_OneHd2.Bd(lngI).BIKOU2 Then Exit Try
                If PI_OneHd1.Bd(lngI).JYU_NO <> PI_OneHd2.Bd(lngI).JYU_NO Then Exit Try
                If PI_OneHd1.Bd(lngI).JLINE_NO <> PI_OneHd2.Bd(lngI).JLINE_NO Then Exit Try
                If PI_OneHd1.Bd(lngI).CHECK_MK <> PI_OneHd2.Bd(lngI).CHECK_MK Then Exit Try
                If PI_OneHd1.Bd(lngI).KAZEI_CD <> PI_OneHd2.Bd(lngI).KAZEI_CD Then Exit Try
            Next lngI

            ' Only reached when every header and detail field matched.
            lngRet = 0

            '*************************************

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
            lngRet = -255
        End Try

        Return lngRet

    End Function

    ''' <summary>
    ''' Writes a numeric value into a label, in red when negative and black otherwise. The weight
    ''' label uses the system weight format, and every other label uses "#,##0", for example 1234567
    ''' shows as "1,234,567". A non-numeric value leaves the text empty.
    ''' </summary>
    Private Sub SetNumericLabelText(ByVal PI_Label As Label, ByVal PI_Value As Object)

        '引数チェック
        If PI_Label Is Nothing Then Exit Sub

        With PI_Label
            ' AndAlso keeps CDec from running on a non-numeric value.
            If IsNumeric(PI_Value) AndAlso CDec(PI_Value) < 0 Then
                .ForeColor = Color.Red
            Else
                .ForeColor = Color.Black
            End If

            .Text = ""
            If IsNumeric(PI_Value) Then
                ' Labels are told apart by name, so only lblJurSum gets the decimal weight format.
                If PI_Label.Name = Me.lblJurSum.Name Then
                    .Text = Format(CDec(PI_Value), FK01.gstrFmtJurSyosuDisp)
                Else
                    .Text = Format(CDec(PI_Value), "#,##0")
                End If
            End If
        End With
    End Sub

    '***********************************************************************
    ' Function   : None
    ' Content    : 税区分ラベルテキスト表示
    ' Argument   :   [IN] PI_GenkakeFl
    '               [IN] PI_TaxProcFl
    ' Result     : None
    ' Caution    : None
    '
    '***********************************************************************
    Private Sub SetZeiKbnText(ByVal PI_GenkakeFl As FKDef.genmGenKakeFl, ByVal PI_TaxProcFl As FKDef.genmTaxProcFl)

        ' Builds "payment kind－tax timing－tax type". For example, Kake with DenUti gives
        ' "掛仕入－伝票毎－内税". A tax mode outside the four listed gives "不課税".
        Dim strText As String = ""

        Select Case PI_GenkakeFl
            Case FKDef.genmGenKakeFl.Kake
                strText = "掛仕入"
            Case FKDef.genmGenKakeFl.Cash
                strText = "現金仕"
            Case FKDef.genmGenKakeFl.Mae
                strText = "前払仕"
            Case Else
                ' An unknown payment kind becomes six spaces, so the text after the dash keeps its
                ' usual position.
                strText = "      "
        End Select

        strText &= "－"

        Select Case PI_TaxProcFl
            Case FKDef.genmTaxProcFl.SeiqSoto
                strText &= "支払時－外税"
            Case FKDef.genmTaxProcFl.DenSoto
                strText &= "伝票毎－外税"
            Case FKDef.genmTaxProcFl.DenUti
                strText &= "伝票毎－内税"
            Case FKDef.genmTaxProcFl.DenMeisaiSoto
                strText &= "明細毎－外税"
            Case Else
                strText &= "不課税"
        End Select

        TaxKindLabel.Text = strText

    End Sub

#End Region

End Class

Partial Public Class OrderReferenceForm
    Inherits FRM_COM01_001

    'キーHook押下時処理（参照）
    Private Function ShowSansyoForHtuNo(
        ByVal PI_DataLst As List(Of FK03Htu.gtypFK03Htu),
        ByRef PO_SelIdx As Integer
        ) As Integer
        ' Shows the matches for an order number in the shared chooser, with nine columns: data
        ' number, deleted mark, order number, order number of the linked sale, date, state,
        ' subject, supplier short name and first direct-delivery name. PO_SelIdx returns the
        ' chosen row. The function returns 0, or -255 when the chooser reports failure or an
        ' exception occurs.
        ShowSansyoForHtuNo = -255

        Dim sErrmsg As String = ""

        Dim sCols As New FK05.gtypFK05ColStyles
        Dim DataLst As New List(Of FK05.gtypFK05Data)
        Dim Data As New FK05.gtypFK05Data
        Try
            ' Defaults to the first row, which the caller uses when the chooser is cancelled or
            ' fails.
            PO_SelIdx = 0

            sCols.Initialize()
            ' The first five columns stay fixed while the rest scroll.
            sCols.FrozenColCnt = 5  '固定列数
            With sCols.Col_0
                .Title = "データNo"
                .HAlign = CellHorizontalAlignment.Right
                ' The data number column is kept in the data but given zero width, so it takes no
                ' space on screen.
                .Width = 0
                .Visible = True
            End With

            With sCols.Col_1
                .Title = "削除"
                .HAlign = CellHorizontalAlignment.Center
                .Width = 40
                .Visible = True
            End With
            With sCols.Col_2
                .Title = "発注No"
                .HAlign = CellHorizontalAlignment.Right
                .Width = 70
                .Visible = True
            End With
            With sCols.Col_3
                .Title = "受注No"
                .HAlign = CellHorizontalAlignment.Right
                .Width = 70
                .Visible = True
            End With
            With sCols.Col_4
                .Title = "発注日"
                .HAlign = CellHorizontalAlignment.Center
                .Width = 80
                .Visible = True
            End With

            With sCols.Col_5
                .Title = "状況"
                .HAlign = CellHorizontalAlignment.Center
                .Width = 40
                .Visible = True
            End With
            With sCols.Col_6
                .Title = "件名"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 200
                .Visible = True
            End With
            With sCols.Col_7
                .Title = "仕入先略名"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With
            With sCols.Col_8
                .Title = "直送先名１"
                .HAlign = CellHorizontalAlignment.Left
                .Width = 120
                .Visible = True
            End With

            With DataLst
                .Clear()
                For i As Integer = 0 To PI_DataLst.Count - 1
                    ' Initialize clears the previous row's values before the row object is
                    ' refilled and added again.
                    Data.Initialize()
                    Data.Fld_0 = PI_DataLst.Item(i).HDATA_NO
                    ' "■" marks a header whose LOG_FL is Delete, and "□" marks every other header.
                    If PI_DataLst.Item(i).LOG_FL = genmLogKbn.Delete Then
                        Data.Fld_1 = "■"
                    Else
                        Data.Fld_1 = "□"
                    End If
                    Data.Fld_2 = PI_DataLst.Item(i).HTU_NO
                    Data.Fld_3 = PI_DataLst.Item(i).JYU_NO
                    Data.Fld_4 = PI_DataLst.Item(i).DEN_YMD
                    ' Only an 8-character date is reformatted with slashes. Any other length is
                    ' shown as stored.
                    If Data.Fld_4.Length = 8 Then
                        Data.Fld_4 = Com06.ToYMDFormat(Data.Fld_4, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                    End If
                    ' States other than Hatyu and Yoyaku leave the state column blank.
                    Select Case PI_DataLst.Item(i).HTU_STATE
                        Case genmHtuState.Hatyu
                            Data.Fld_5 = "発注"
                        Case genmHtuState.Yoyaku
                            Data.Fld_5 = "予約"
                        Case Else
                            '何もしない
                    End Select
                    Data.Fld_6 = PI_DataLst.Item(i).KENMEI
                    Data.Fld_7 = PI_DataLst.Item(i).SIRSK_RM
                    Data.Fld_8 = PI_DataLst.Item(i).CHOKUSO_NM1
                    .Add(Data)
                Next
            End With

            ' On failure the GoTo skips the success assignment, so the result stays -255.
            If FK05.ShowSansyo(Me, "発注No", sCols, DataLst, PO_SelIdx) <> 0 Then
                GoTo PROC_EXIT
            End If

            ShowSansyoForHtuNo = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrmsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If sErrmsg <> "" Then
                MessageBox.Show(sErrmsg, "発注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
PROC_EXIT:

    End Function

    ''' <summary>
    ''' Shows the entry at m_nRirekiPos in every header label, the grid and the history and
    ''' maintenance labels, and bolds the move buttons that can still move. The supplier labels are
    ''' not touched here; they keep what SubModeRirekiDsp set.
    ''' </summary>
    Private Function RefreshRireki(ByRef PO_ErrMsg As String) As Integer

        RefreshRireki = -255

        Try
            PO_ErrMsg = ""
            ' Tooltips from a previously shown entry are removed before new ones are set.
            Me.ToolTip1.RemoveAll()
            ' appData is a copy of the stored structure, so reading from it cannot change
            ' m_Rireki.
            Dim appData As OrderHeader = m_Rireki.Item(m_nRirekiPos)

            _orderNoLabel.Text = appData.JYU_NO
            Call SetZeiKbnText(appData.GENKAKE_FL, appData.TAX_PROC_FL)

            Select Case appData.HTU_STATE
                Case genmHtuState.Yoyaku
                    radHtuState_Yyk.Checked = True
                Case Else
                    radHtuState_Htu.Checked = True
            End Select
            Dim dtm As DateTime = Com06.Com06_ToDate(appData.DEN_YMD, Com06.DATESTR_TYPE.YMD)
            _voucherDateLabel.Text = dtm.ToString("yyyy/MM/dd", DateTimeFormatInfo.InvariantInfo) & dtm.ToString("(ddd)")
            lblSiyoNittei.Text = appData.SIYO_NITTEI

            If appData.START_YMD.Trim <> "" Then
                dtm = Com06.Com06_ToDate(appData.START_YMD, Com06.DATESTR_TYPE.YMD)
                lblStartYmd.Text = dtm.ToString("yyyy/MM/dd", DateTimeFormatInfo.InvariantInfo) & dtm.ToString("(ddd)")
            Else
                lblStartYmd.Text = ""
            End If
            If appData.HAIT_YMD.Trim <> "" Then
                dtm = Com06.Com06_ToDate(appData.HAIT_YMD, Com06.DATESTR_TYPE.YMD)
                lblHaitYmd.Text = dtm.ToString("yyyy/MM/dd", DateTimeFormatInfo.InvariantInfo) & dtm.ToString("(ddd)")
            Else
                lblHaitYmd.Text = ""
            End If
            lblHaitTime.Text = appData.HAIT_TIME
            lblHaitKbn.Text = appData.HAIT_KBN_NM
            lblHaitJoken.Text = appData.HAIT_JOKEN
            If appData.END_YMD.Trim <> "" Then
                dtm = Com06.Com06_ToDate(appData.END_YMD, Com06.DATESTR_TYPE.YMD)
                lblEndYmd.Text = dtm.ToString("yyyy/MM/dd", DateTimeFormatInfo.InvariantInfo) & dtm.ToString("(ddd)")
            Else
                lblEndYmd.Text = ""
            End If
            lblHenkTime.Text = appData.HENK_TIME
            lblHenkKbn.Text = appData.HENK_KBN_NM
            lblHenkJoken.Text = appData.HENK_JOKEN
            lblKikan.Text = appData.KIKAN
            lblTanCd.Text = appData.TAN_CD
            lblTanRm.Text = appData.TAN_RM
            _businessOfficeLabel.Text = appData.JIGYOU_RM

            lblGotantou.Text = appData.GOTANTOU

            lblChokusoCd.Text = appData.CHOKUSO_CD
            lblChokusoNm1.Text = appData.CHOKUSO_NM1
            lblChokusoNm2.Text = appData.CHOKUSO_NM2
            lblPostNo.Text = appData.POST_NO
            _address1Label.Text = appData.ADR1
            _address2Label.Text = appData.ADR2
            _phoneNoLabel.Text = appData.TELNO

            _areaCodeLabel.Text = appData.TIKU_CD
            _areaNameLabel.Text = appData.TIKU_NM

            lblKenmei.Text = appData.KENMEI
            lblTekiCd.Text = appData.TEKI_CD
            lblTekiNm1.Text = appData.TEKI_NM1
            lblTekiNm2.Text = appData.TEKI_NM2
            ToolTip1.SetToolTip(lblTekiNm1, appData.TEKI_NM1)

            '※botan消去（クリア時）にgenkake使う為、さきに取り出す
            Select Case appData.GENKAKE_FL
                Case genmGenKakeFl.Cash
                    radGenkakeFl_Cash.Checked = True
                Case Else
                    radGenkakeFl_Kake.Checked = True
            End Select

            g_sMemo = appData.MEMO
            ' The label gets a single line: carriage returns and line feeds become spaces. g_sMemo
            ' keeps the original text.
            lblMemo.Text = appData.MEMO.Trim.Replace(vbCr, " ").Replace(vbLf, " ")

            lblFilePath.Text = appData.FILE_PATH
            If appData.FILE_PATH.Contains("\") Then
                lblFilePath.LinkArea = New LinkArea(0, appData.FILE_PATH.Length)
                lblFilePath.ForeColor = DefaultForeColor
                lblFilePath.LinkBehavior = LinkBehavior.HoverUnderline
            Else
                lblFilePath.LinkArea = New LinkArea(0, 0)
                lblFilePath.ForeColor = Color.Black
                lblFilePath.LinkBehavior = LinkBehavior.NeverUnderline
            End If

            lblTorihikiHou.Text = appData.TORIHIKI_HOU

            ' Any non-zero IMPORT_FL shows the import marker.
            If appData.IMPORT_FL = 0 Then
                lblImport.Visible = False
            Else
                lblImport.Visible = True
            End If

            appData = Nothing

            ' A grid failure jumps past the success assignment, so the function returns -255 with
            ' the message from SetSpdFromList.
            If SetSpdFromList(m_Rireki.Item(m_nRirekiPos).Bd, PO_ErrMsg) <> 0 Then
                GoTo PROC_EXIT
            End If


            With m_Rireki.Item(m_nRirekiPos)
                SetNumericLabelText(lblRentalSum, .Rental_Sum)
                SetNumericLabelText(lblHanbaiSum, .Hanbai_Sum)
                SetNumericLabelText(lblOtherSum, .Other_Sum)
                SetNumericLabelText(lblInpKinSum, .KIN_Sum)
                SetNumericLabelText(lblZeiSum, .ZEI_Denpyo)

                Select Case .TAX_PROC_FL
                    Case genmTaxProcFl.DenSoto, genmTaxProcFl.DenMeisaiSoto      '外消費税
                        With lblZeiSum_Title
                            .Text = "外税計"
                            .Visible = True
                        End With
                        lblZeiSum.Visible = True
                    Case genmTaxProcFl.DenUti
                        With lblZeiSum_Title
                            .Text = "内税計"
                            .Visible = True
                        End With
                        lblZeiSum.Visible = True
                    Case Else
                        lblZeiSum_Title.Text = ""
                        lblZeiSum_Title.Visible = False
                        lblZeiSum.Visible = False
                End Select
                SetNumericLabelText(_grandTotalLabel, .GokeiKin)
                SetNumericLabelText(lblJurSum, .Jur_Sum)
            End With
            ' Shown 1-based: position 0 displays "1", next to the count in lblRirekiCnt.
            lblRirekiPos.Text = m_nRirekiPos + 1

            _inputStaffLabel.Text = m_Rireki.Item(m_nRirekiPos).INPMAN_RM
            _maintenanceDateLabel.Text = m_Rireki.Item(m_nRirekiPos).MNT_YMD
            ' Maps the entry's log state to "新規" in green, "修正後" in blue, "削除前" in red, "現在" in
            ' black for the current row, and "(不明)" for anything else.
            With lblLogFl
                Select Case m_Rireki.Item(m_nRirekiPos).LOG_FL
                    Case genmLogKbn.Insert
                        .Text = "新規"
                        .ForeColor = Color.Green
                    Case genmLogKbn.Update
                        .Text = "修正後"
                        .ForeColor = Color.Blue
                    Case genmLogKbn.Delete
                        .Text = "削除前"
                        .ForeColor = Color.Red
                    Case genmLogKbn.None
                        .Text = "現在"
                        .ForeColor = Color.Black
                    Case Else
                        .Text = "(不明)"
                        .ForeColor = Color.Black
                End Select
            End With

            ' Bold means a move in that direction is possible. With 3 entries at position 0, First
            ' and Previous are plain while Next and Last are bold. At position 2 it is the other
            ' way round.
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
            _maintenanceProgramIdLabel.Text = m_Rireki.Item(m_nRirekiPos).MNT_PG_ID
            _maintenancePcNameLabel.Text = m_Rireki.Item(m_nRirekiPos).MNT_PC_NM

            RefreshRireki = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
PROC_EXIT:

    End Function

    ''' <summary>
    ''' Fills the grid with the given detail lines, two rows per line, writing each field into the
    ''' cell at its Dan and Retu. The grid is resized first from the entry at m_nRirekiPos, so PI_Bd
    ''' must be that entry's detail list.
    ''' </summary>
    Private Function SetSpdFromList(ByVal PI_Bd As List(Of DetailRecord), ByRef PO_ErrMsg As String) As Integer

        Dim nRtn As Integer = 0
        SetSpdFromList = -255

        Try

            PO_ErrMsg = ""

            ' Resizing first makes the grid hold exactly two rows per detail of the current entry
            ' before any cell is written.
            nRtn = SpdResizeRowCount(PO_ErrMsg)
            If nRtn <> 0 Then
                SetSpdFromList = -255
                GoTo PROC_EXIT
            End If


            Dim nRow As Integer
            With m_SpdInfo
                For i As Integer = 0 To PI_Bd.Count - 1    '■ループ by meisai

                    ' Each detail starts on an even row. Detail 3 uses rows 6 (Dan 0) and 7 (Dan
                    ' 1).
                    nRow = i * .DanSuu

                    ' The line number goes into the row header of the upper row only.
                    spd1_Main.RowHeader.Cells.Item(nRow, 0).Value = PI_Bd.Item(i).LINE_NO

                    With .Fld(0)               '■摘要
                        SetCellValue_String(spd1_Main, nRow + .Dan, .Retu, PI_Bd.Item(i).DENKU_RM, False)
                    End With

                    With .Fld(1)          '■入出荷
                        SetCellValue_String(spd1_Main, nRow + .Dan, .Retu, PI_Bd.Item(i).NYUUKA_FL_NM, False)
                    End With

                    With .Fld(2)               '■品名
                        SetCellValue_String(spd1_Main, nRow + .Dan, .Retu, PI_Bd.Item(i).HIN_CD, False)
                    End With

                    With .Fld(3)              '■品名
                        SetCellValue_String(spd1_Main, nRow + .Dan, .Retu, PI_Bd.Item(i).HIN_NM1, False)
                    End With

                    With .Fld(4)                    '■規格
                        SetCellValue_String(spd1_Main, nRow + .Dan, .Retu, PI_Bd.Item(i).KIKAKU, False)
                        '2017/03/21 折り返し時ノート Add Start
                        If Com06.GetByteLength(PI_Bd.Item(i).KIKAKU) > 20 Then
                            ' Text longer than 20 bytes also goes into the cell note so that it
                            ' can be read in full. Shorter text resets the note, because rows are
                            ' reused and could otherwise keep an earlier entry's note.
                            spd1_Main.Cells.Item(nRow + .Dan, .Retu).Note = PI_Bd.Item(i).KIKAKU

                        Else
                            spd1_Main.Cells.Item(nRow + .Dan, .Retu).ResetNote()                           '2017/03/23 ノート削除 Add
                        End If
                        '2017/03/21 折り返し時ノート Add End
                    End With

                    ' The warehouse cell is filled only when warehouse handling is on, the same
                    ' setting DispSetting_By_DenpyoKinou uses to hide that field.
                    If FK01.gunyUSE_SOUKO = genmKyokaKbn.Ari Then
                        With .Fld(5)                '■棚入り
                            SetCellValue_String(spd1_Main, nRow + .Dan, .Retu, PI_Bd.Item(i).SOUKO_RM, False)
                        End With
                    End If

                    With .Fld(6)
                        SetCellValue_String(spd1_Main, nRow + .Dan, .Retu, PI_Bd.Item(i).HIN_SYU_RM, False)
                    End With

                    With .Fld(7)                 '■数量
                        SetCellValue_Decimal(spd1_Main, nRow + .Dan, .Retu, PI_Bd.Item(i).SUR, False)
                    End With

                    With .Fld(8)                '■単位
                        SetCellValue_String(spd1_Main, nRow + .Dan, .Retu, PI_Bd.Item(i).TANI_NM, False)
                    End With

                    With .Fld(9)                '■完成日（明細単位の完成日を格納する）
                        SetCellValue_Date(spd1_Main, nRow + .Dan, .Retu, PI_Bd.Item(i).MEI_END_YMD, False)
                    End With

                    With .Fld(10)                 '■期間
                        SetCellValue_String(spd1_Main, nRow + .Dan, .Retu, PI_Bd.Item(i).KIKAN, False)
                    End With

                    With .Fld(11)                 '■単価
                        SetCellValue_Decimal(spd1_Main, nRow + .Dan, .Retu, PI_Bd.Item(i).TANKA, False)
                    End With

                    With .Fld(12)                '■金額
                        SetCellValue_Decimal(spd1_Main, nRow + .Dan, .Retu, PI_Bd.Item(i).KIN, False)
                    End With

                    With .Fld(13)                '■備考
                        SetCellValue_String(spd1_Main, nRow + .Dan, .Retu, PI_Bd.Item(i).BIKOU, False)
                        '2017/03/21 折り返し時ノート Add Start
                        If Com06.GetByteLength(PI_Bd.Item(i).BIKOU) > 20 Then
                            spd1_Main.Cells.Item(nRow + .Dan, .Retu).Note = PI_Bd.Item(i).BIKOU

                        Else
                            spd1_Main.Cells.Item(nRow + .Dan, .Retu).ResetNote()                           '2017/03/23 ノート削除 Add
                        End If
                        '2017/03/21 折り返し時ノート Add End
                    End With

                    With .Fld(14)                '■備考２
                        SetCellValue_String(spd1_Main, nRow + .Dan, .Retu, PI_Bd.Item(i).BIKOU2, False)
                        '2017/03/21 折り返し時ノート Add Start
                        If Com06.GetByteLength(PI_Bd.Item(i).BIKOU2) > 20 Then
                            spd1_Main.Cells.Item(nRow + .Dan, .Retu).Note = PI_Bd.Item(i).BIKOU2

                        Else
                            spd1_Main.Cells.Item(nRow + .Dan, .Retu).ResetNote()                           '2017/03/23 ノート削除 Add
                        End If
                        '2017/03/21 折り返し時ノート Add End
                    End With

                    With .Fld(15)                '■受注No
                        SetCellValue_String(spd1_Main, nRow + .Dan, .Retu, PI_Bd.Item(i).JYU_NO, False)
                    End With

                    With .Fld(16)                '■受注ライン
                        SetCellValue_Integer(spd1_Main, nRow + .Dan, .Retu, PI_Bd.Item(i).JLINE_NO, False)
                    End With

                    With .Fld(17)                '■チェック
                        ' The checkbox is ticked for any non-zero CHECK_MK.
                        SetCellValue_Boolean(spd1_Main, nRow + .Dan, .Retu, (PI_Bd.Item(i).CHECK_MK <> 0), False)
                    End With

                    '■課税
                    With .Fld(18)
                        SetCellValue_String(spd1_Main, nRow + .Dan, .Retu, PI_Bd.Item(i).KAZEI_RM, False)
                    End With

                Next i 'PI_Bd 　

            End With

            SetSpdFromList = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

PROC_EXIT:

    End Function

    ''' <summary>
    ''' Makes the row count equal twice the detail count of the entry at m_nRirekiPos, cutting extra
    ''' rows or adding missing ones. Added rows get the upper and lower background colours.
    ''' </summary>
    Private Function SpdResizeRowCount(ByRef PO_ErrMsg As String) As Integer

        SpdResizeRowCount = -255

        Try
            PO_ErrMsg = ""

            '■JOINされて想定数を超える行数から、ある場合は行削除
            Dim nRowCnt As Integer = spd1_Main.RowCount
            ' Three details need 6 rows. A grid with 8 rows is cut to 6, and a grid with 2 rows
            ' gets rows added from index 2.
            Dim nDataCenn As Integer = m_Rireki.Item(m_nRirekiPos).Bd.Count * m_SpdInfo.DanSuu
            If nRowCnt > nDataCenn Then
                spd1_Main.RowCount = nDataCenn

            ElseIf nRowCnt < nDataCenn Then

                Dim nRow As Integer = nRowCnt
                Do While nRow < nDataCenn
                    ' Each call adds a new detail row at nRow, and the two lines after it colour
                    ' that detail's upper and lower rows across the displayed columns.
                    Call AddNewRow(m_SpdInfo, spd1_Main, nRow, cellBorderType.Meisai_Top, Nothing)    '2015/10/01
                    With spd1_Main
                        .Cells(nRow, 0, nRow, m_SpdInfo.ColCnt_Dsp - 1).BackColor = m_SpdRowBakcColor_Upper
                        .Cells(nRow + 1, 0, nRow + 1, m_SpdInfo.ColCnt_Dsp - 1).BackColor = m_SpdRowBakcColor_Lower
                    End With
                    ' The loop continues from the actual row count after the addition, not from a
                    ' fixed step.
                    nRow = spd1_Main.RowCount
                Loop
            End If

            SpdResizeRowCount = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Exit Function

    End Function

    ''' <summary>
    ''' Moves m_nRirekiPos for the pressed move button, identified by name, and redraws the entry. A
    ''' move that is already at the edge beeps and changes nothing. With 4 entries at position 1,
    ''' Previous gives 0 and Last gives 3. At position 0, First and Previous only beep.
    ''' </summary>
    Private Sub SubMoveBtnSyori(ByVal PI_Button As Button)

        Dim sErrmsg As String = ""

        Try
            Dim sCtlName As String = PI_Button.Name

            '■if (SEQ 0 OrElse SEQ+1 >= Count) then BELL
            If sCtlName = btnMoveFirst.Name Then
                If m_nRirekiPos > 0 Then
                    m_nRirekiPos = 0
                Else
                    Beep()
                    Exit Sub
                End If

            ElseIf sCtlName = btnMovePrevious.Name Then
                If m_nRirekiPos > 0 Then
                    m_nRirekiPos -= 1
                Else
                    Beep()
                    Exit Sub
                End If

            ElseIf sCtlName = btnMoveNext.Name Then
                If m_nRirekiPos < m_Rireki.Count - 1 Then
                    m_nRirekiPos += 1
                Else
                    Beep()
                    Exit Sub
                End If

            ElseIf sCtlName = btnMoveLast.Name Then
                If m_nRirekiPos < m_Rireki.Count - 1 Then
                    m_nRirekiPos = m_Rireki.Count - 1
                Else
                    Beep()
                    Exit Sub
                End If

            Else
                Exit Sub
            End If

            ' Errors from the redraw come back in sErrmsg, and Finally shows them.
            Call RefreshRireki(sErrmsg)


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrmsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If sErrmsg <> "" Then
                MessageBox.Show(sErrmsg, "発注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try


    End Sub
    ''' <summary>
    ''' Opens the displayed path with the system's default handler for it. Empty text does nothing,
    ''' and a failure is shown as a message instead of being raised.
    ''' </summary>
    Private Sub lblFilePath_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblFilePath.LinkClicked
        Dim sErrmsg As String = ""

        Try
            If lblFilePath.Text.Trim <> "" Then
                System.Diagnostics.Process.Start(lblFilePath.Text.Trim)
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            sErrmsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If sErrmsg <> "" Then
                MessageBox.Show(sErrmsg, "発注参照", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
End Class

Partial Public Class OrderReferenceForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Holds one background task request: task type, target program, executable path and command
    ''' line, an index, two result flags and an error message. Initialize sets the empty state.
    ''' </summary>
    Private Structure typBgKickInfo
        Dim TaskType As bgKickType
        Dim TargetPgId As String
        Dim ExeFullPath As String
        Dim ExeCmdLine As String
        Dim DoujiHtuIdx As Integer
        Dim IsEntryOk As Boolean
        Dim IsKickOk As Boolean
        Dim ErrMsg As String

        ''' <summary>
        ''' The index starts at -1, and both flags and every string start cleared.
        ''' </summary>
        Public Sub Initialize()
            TaskType = bgKickType.Empty
            TargetPgId = ""
            ExeFullPath = ""
            ExeCmdLine = ""
            DoujiHtuIdx = -1
            IsEntryOk = False
            IsKickOk = False
            ErrMsg = ""
        End Sub
    End Structure

    ''' <summary>
    ''' Signature of AfterBgwKick. The sender is passed ByRef.
    ''' </summary>
    Public Delegate Sub AfterBgwKickEventHandler(ByRef sender As Object)

    ''' <summary>
    ''' States that SubChangeMode switches between. SubModeInit acts only when m_Mode is RirekiDsp.
    ''' </summary>
    Private Enum MyMode
        InitErr = 0
        KeyInp = 1
        RirekiDsp = 2
        QuickDsp = 3
    End Enum

    Private Enum bgKickResult
        Ok = 0
        Err = 1
    End Enum

    Private Enum bgKickType
        Empty = 0
    End Enum

    ''' <summary>
    ''' The member order is the index into m_SpdInfo.Fld. SetSpdFromList addresses fields by literal
    ''' index 0 to 18, so inserting or reordering a displayed member shifts every one of those
    ''' writes. SetSpdInfo also needs a matching Case for every displayed index.
    ''' </summary>
    Private Enum fldId
        DENKU_RM
        NYUUKA_RM
        HIN_CD
        HIN_NM1
        KIKAKU
        SOUKO_RM
        HIN_SYU_RM
        SUR
        TANI_NM
        MEI_END_YMD
        KIKAN
        TANKA
        KIN
        BIKOU '2023/05/24．追加
        BIKOU2 '2023/05/24．追加
        JYU_NO
        JLINE_NO
        CHECK_MK '2023/05/24．追加
        KAZEI_RM
        Count_Dsp
        ''' <summary>
        ''' Dummy shares Count_Dsp's value, so hidden fields start at the first index after the
        ''' displayed ones. Count_All follows as one past Dummy.
        ''' </summary>
        Dummy = Count_Dsp
        Count_All
    End Enum

    ''' <summary>
    ''' One detail line as read by SetToStructBd. It carries the grid's display values plus the
    ''' amounts the readers sum into the header.
    ''' </summary>
    Private Structure DetailRecord

        Dim LINE_NO As Integer
        Dim DENKU_CD As String
        Dim DENKU_RM As String
        Dim NYUUKA_FL As FKDef.genmNyuukaFl
        Dim NYUUKA_FL_NM As String
        Dim HIN_CD As String
        Dim HIN_NM1 As String
        Dim KIKAKU As String
        Dim SOUKO_CD As String
        Dim SOUKO_RM As String
        Dim HIN_SYU_CD As String
        Dim HIN_SYU_RM As String
        Dim HIN_SYU_BNR As FKDef.genmHinSyuBnr
        Dim SUR As Decimal
        Dim TANI_NM As String
        Dim MEI_END_YMD As String
        Dim KIKAN As String
        Dim TANKA As Decimal
        Dim KIN As Decimal
        Dim BIKOU As String
        Dim BIKOU2 As String
        Dim JYU_NO As String
        Dim JLINE_NO As Integer
        Dim CHECK_MK As Integer
        Dim KAZEI_CD As String
        Dim KAZEI_RM As String
        Dim ZEIOFF As Decimal
        Dim ZEI As Decimal
        Dim IKKATUZEI As Decimal
        Dim Hin_TANI_JUR As Decimal
    End Structure

    ''' <summary>
    ''' One header snapshot, either current or from a log. The fields from KAISYA_CD to IMPORT_FL
    ''' come from the row. The totals and Bd are built by the detail readers, not stored in the
    ''' database.
    ''' </summary>
    Private Structure OrderHeader

        Dim KAISYA_CD As String
        Dim HDATA_NO As Integer
        Dim HTU_NO As String
        Dim JDATA_NO As Integer
        Dim JYU_NO As String
        Dim SETL_YMD As String
        Dim DEN_YMD As String
        Dim SIYO_NITTEI As String
        Dim START_YMD As String
        Dim HAIT_YMD As String
        Dim HAIT_TIME As String
        Dim HAIT_KBN As String
        Dim HAIT_KBN_NM As String
        Dim HAIT_JOKEN As String
        Dim END_YMD As String
        Dim HENK_TIME As String
        Dim HENK_KBN As String
        Dim HENK_KBN_NM As String
        Dim HENK_JOKEN As String
        Dim KIKAN As String
        Dim TIKU_CD As String
        Dim TIKU_NM As String
        Dim SIRSK_CD As String
        Dim GOTANTOU As String
        Dim GENKAKE_FL As FKDef.genmGenKakeFl
        Dim TAX_PROC_FL As FKDef.genmTaxProcFl
        Dim TAN_CD As String
        Dim TAN_RM As String
        Dim BUKA_CD As String
        Dim JIGYOU_CD As String
        Dim JIGYOU_RM As String
        Dim KENMEI As String
        Dim CHOKUSO_CD As String
        Dim CHOKUSO_NM1 As String
        Dim CHOKUSO_NM2 As String
        Dim POST_NO As String
        Dim ADR1 As String
        Dim ADR2 As String
        Dim TELNO As String
        Dim HTU_STATE As FKDef.genmHtuState
        Dim TEKI_CD As String
        Dim TEKI_NM1 As String
        Dim TEKI_NM2 As String
        Dim MEMO As String
        Dim FILE_PATH As String
        Dim TORIHIKI_HOU As String
        Dim DENHA_FL As Integer
        Dim LOG_FL As FKDef.genmLogKbn
        Dim MNT_PG_ID As String
        Dim MNT_PC_NM As String
        Dim MNT_YMD As String
        Dim INPMAN As String
        Dim INPMAN_RM As String
        Dim CNTER As Integer
        Dim ZEIOFF_Sum As Decimal
        Dim ZEI_Sum As Decimal
        Dim IKKATUZEI_Sum As Decimal
        Dim ZEI_Denpyo As Decimal
        Dim Rental_Sum As Decimal
        Dim Hanbai_Sum As Decimal
        Dim Other_Sum As Decimal
        Dim KIN_Sum As Decimal
        Dim GokeiKin As Decimal
        Dim Jur_Sum As Decimal
        Dim IMPORT_FL As Integer
        ''' <summary>
        ''' Holds the ordinary detail lines in LINE_NO order. Lump-sum tax lines are never added to
        ''' it.
        ''' </summary>
        Dim Bd As List(Of DetailRecord)

    End Structure

End Class
