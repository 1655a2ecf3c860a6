Imports System.ComponentModel
Imports System.Reflection
Imports Microsoft.VisualBasic.CompilerServices
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports GrapeCity.Win.Editors.Fields.Events

Imports SpdComm2

Partial Public Class InboundHistoryForm

    Inherits BaseForm

#Region "定数・変数"
    'スプレッド用スタイル名定数

    Friend WithEvents spd1 As FarPoint.Win.Spread.FpSpread

#End Region


#Region "フォームロード、画面終了"

    Private Sub FRM_DR41_001_Load(sender As Object, e As System.EventArgs) _
    Handles MyBase.Load
        Dim strErrMsg As String = ""
        Dim strRegKey As String = ""
        Dim bInitComplete As Boolean = False

        Try
            ' A negative result stops loading before anything else is set up. Any message in
            ' strErrMsg is shown by the Finally block.
            If AppGlobals.FK01_UpdateActivePG(AppGlobals.gstrPgID, Me.Handle, strErrMsg) < 0 Then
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
            If Com05.Com05_IniGet(AppGlobals.gstrMyPgIniFullPath, Me.Name, "WindowState", strRegKey) = 0 Then
                ' Guards CInt against a missing or non-numeric ini value.
                If IsNumeric(strRegKey) Then
                    ' Minimized is ignored so the screen never reopens minimized. Maximized skips
                    ' the saved bounds. Any other state restores each bound on its own, and a
                    ' missing key keeps the designer value.
                    Select Case CInt(strRegKey)
                        Case FormWindowState.Minimized
                            '最小化の場合は最小化しない
                        Case FormWindowState.Maximized
                            Me.WindowState = FormWindowState.Maximized
                        Case Else
                            If Com05.Com05_IniGet(AppGlobals.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strRegKey) = 0 Then
                                If IsNumeric(strRegKey) Then Me.Left = CInt(strRegKey)
                            End If
                            If Com05.Com05_IniGet(AppGlobals.gstrMyPgIniFullPath, Me.Name, "GamenTop", strRegKey) = 0 Then
                                If IsNumeric(strRegKey) Then Me.Top = CInt(strRegKey)
                            End If
                            If Com05.Com05_IniGet(AppGlobals.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strRegKey) = 0 Then
                                If IsNumeric(strRegKey) Then Me.Width = CInt(strRegKey)
                            End If
                            If Com05.Com05_IniGet(AppGlobals.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strRegKey) = 0 Then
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

            ' Starts with no slip number, no record and blank warehouse labels.
            txtDenNo.Text = ""

            lblSyoriKbn.Text = ""
            ' An empty processing type sets the warehouse labels' visibility for the case where no
            ' record is loaded.
            ChangeSoukoVisible("")
            lblNyuSoukoCd.Text = ""
            lblNyuSoukoRm.Text = ""
            lblSyuSoukoCd.Text = ""
            lblSyuSoukoRm.Text = ""
            SubModeKeyInp()

            ' Set only after every step succeeds. Any early Exit Sub or exception leaves it False,
            ' so the Finally block switches to InitErr mode.
            bInitComplete = True

        Catch ex As Exception
            ' Frame 0 is this method, so the message names this class and method.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message() & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        Finally
            ' Finally also runs after Exit Sub, so every failed step above ends here.
            If bInitComplete = False Then
                Call SubChangeMode(MyMode.InitErr)
            End If

            If strErrMsg <> "" Then
                ' The form is shown before the message box so the warning appears over a visible
                ' window while Load is still running.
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
        ' The wait cursor and the progress animation follow Enabled: both start when the form is
        ' disabled and stop when it is re-enabled.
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

    Private Sub FRM_DR41_001_KeyDown(sender As Object, e As KeyEventArgs) _
    Handles Me.KeyDown
        '現在有効になっている中で最も上位にあるコントロールにイベントが渡ってくるので
        'キー入力を一括制御する場合はフォームでキーイベントを捕捉します。

        Select Case e.KeyCode
            ' Ctrl+Up, Left, Right and Down act like First, Previous, Next and Last, and only
            ' while that button is enabled.
            Case Keys.Up
                If e.Control And btnMoveFirst.Enabled Then
                    e.Handled = True
                    ' Focus moves before the action so the button's GotFocus updates the
                    ' description for that button.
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

    Private Sub FRM_DR41_001_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) _
    Handles Me.FormClosing
        Try
            ' The whole close sequence is inside Try and every exception is swallowed, so a
            ' failure here never stops the form from closing.
            AppGlobals.FK01_WriteOpeLog("終了", "")
            Dim errMsgOnCloseing As String = "" '終了時エラーが発生しても終了します(前に警告を出しています)

            'sansyo終了
            FK03Nsk.EndSansyo()

            '画面表示位置の保存
            Com05.Com05_IniSet(AppGlobals.gstrMyPgIniFullPath, Me.Name, "WindowState", CInt(Me.WindowState))
            Com05.Com05_IniSet(AppGlobals.gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left.ToString)
            Com05.Com05_IniSet(AppGlobals.gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top.ToString)
            Com05.Com05_IniSet(AppGlobals.gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width.ToString)
            Com05.Com05_IniSet(AppGlobals.gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height.ToString)


            '呼び出し元が伝票選択画面の場合は、伝票選択後に直接呼び出し元へ遷移する
            If m_Yobidasimoto_Handle <> 0 Then
                AppGlobals.FK01_FncToTopGamenEx(CType(m_Yobidasimoto_Handle, IntPtr), errMsgOnCloseing)
            End If

        Catch oExcept As Exception
            '何もせず終了

        End Try

    End Sub

    Private Sub NrmCtrl_DropDownOpening(sender As Object, e As DropDownOpeningEventArgs) _
    Handles txtDenNo.DropDownOpening
        'ドロップダウンメニューを表示しない
        e.Cancel = True
        ' The side button's dropdown is cancelled and a synthetic F4 is sent instead, so clicking
        ' it opens the same lookup as pressing F4.
        Dim oKeyEventArgs As New KeyEventArgs(Keys.F4)
        If CType(sender, Control).Name = txtDenNo.Name Then
            Call txtDenNo_KeyDown(sender, oKeyEventArgs)
        End If
    End Sub

    Private Sub NrmCtl_GotFocus(sender As Object, e As System.EventArgs) _
    Handles txtDenNo.GotFocus, btnMoveFirst.GotFocus, btnMovePrevious.GotFocus, btnMoveLast.GotFocus, btnMoveNext.GotFocus, btnF5.GotFocus, btnF6.GotFocus, btnF7.GotFocus, btnF8.GotFocus, btnF9.GotFocus, btnF10.GotFocus, btnF11.GotFocus, btnF12.GotFocus
        ShowSetumei(CType(sender, Control).Name, -1, -1)
    End Sub

    Private Sub NrmCtl_KeyDown(sender As Object, e As KeyEventArgs)
        ' Enter moves focus only while no dropdown is open. Shift+Enter moves backward.
        If CtlDef.GetCustomControlIsDroppedDown(sender) = False Then
            Select Case e.KeyCode
                Case Keys.Enter
                    e.Handled = True
                    '他のコントロールと同様の Enter キーによるフォーカス操作を有効化
                    Me.SelectNextControl(CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True, True)
            End Select
        End If
    End Sub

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


    Private Sub txtDenNo_KeyDown(sender As Object, e As KeyEventArgs) _
    Handles txtDenNo.KeyDown
        Dim lstgtypFK03Nsk As New List(Of FK03Nsk.gtypFK03Nsk)

        Select Case e.KeyCode
            Case Keys.F4, Keys.Space
                ' A read-only box never opens the lookup.
                If txtDenNo.ReadOnly = True Then
                    Exit Sub
                End If

                'イベントを伝搬せずコントロールを開いているように見せる
                e.Handled = True
                ' A result of 0 means a selection was made, and only the first returned entry is
                ' used.
                Dim nRtn As Integer = FK03Nsk.ShowSansyo(Me, lstgtypFK03Nsk, False, False, FK03Nsk.genmFK03NskInitialCond_LogData.Include)
                ' Brings this screen back to the front after the lookup window closes.
                AppGlobals.FK01_FncToTopGamen(Me.Handle, "")
                If nRtn = 0 Then
                    With lstgtypFK03Nsk(0)
                        txtDenNo.Text = .DEN_NO
                        ' Clearing Modified here means the Validating that runs when focus leaves
                        ' does not query the slip number again and overwrite the record chosen in
                        ' the lookup.
                        txtDenNo.Modified = False
                        ' DATA_NO identifies the exact history record, which the slip number alone
                        ' may not.
                        m_nDataNo = .DATA_NO

                        lblSyoriKbn.Text = GetSyoriKbnNm(.DENKU_CD)
                        ChangeSoukoVisible(.DENKU_CD)
                        lblNyuSoukoCd.Text = .NYUSOUKO_CD
                        lblNyuSoukoRm.Text = .NYUSOUKO_RM
                        lblSyuSoukoCd.Text = .SYUSOUKO_CD
                        lblSyuSoukoRm.Text = .SYUSOUKO_RM

                    End With
                    ' Records whether the lookup supplied the record. It is False when the lookup
                    ' was cancelled.
                    m_bAutoDenpyoBox = True
                    SubModeRirekiDsp()
                Else
                    m_bAutoDenpyoBox = False
                End If

            Case Keys.Return
                e.Handled = True
                ' Validating runs first because it may clear the box when the number is not found,
                ' and an empty box then opens the lookup below. Validating never reads its event
                ' argument, so Nothing is accepted here.
                txtDenNo_Validating(sender, Nothing)

                If Trim(txtDenNo.Text) = "" Then
                    Dim nRtn As Integer = FK03Nsk.ShowSansyo(Me, lstgtypFK03Nsk, False, False, FK03Nsk.genmFK03NskInitialCond_LogData.Include)
                    AppGlobals.FK01_FncToTopGamen(Me.Handle, "")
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

                ' History is shown only when a slip number is still present. If both validation
                ' and the lookup come back empty, the screen stays as it was.
                If Trim(txtDenNo.Text) <> "" Then
                    SubModeRirekiDsp()
                End If
        End Select

    End Sub


    Private Sub txtDenNo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) _
    Handles txtDenNo.Validating
        '----------------------------------
        '検索枠、伝票番号変更時処理
        '----------------------------------
        Dim strErrMsg As String = ""
        Dim nRtn As Integer
        Dim lstgtypFK03Nsk As New List(Of FK03Nsk.gtypFK03Nsk)

        With txtDenNo
            ' Only user edits trigger a query. Code that sets Text also resets Modified, so
            ' filling the box from a lookup never runs this block.
            If .Modified Then
                If txtDenNo.Text <> "" Then
                    nRtn = FK03Nsk.GetDenpyoLstWithLog(CInt(txtDenNo.Text), lstgtypFK03Nsk, strErrMsg)
                    If nRtn = 0 Then
                        ' Defaults to the first entry. When several entries share the slip number,
                        ' the index stays 0 unless ShowSansyoForDenNo changes it.
                        Dim nTargetIdx As Integer = 0
                        '表示する内容が複数あった場合、参照一覧を表示する
                        If lstgtypFK03Nsk.Count > 1 Then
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
                        txtDenNo.Text = ""
                        m_nDataNo = 0

                        lblSyoriKbn.Text = ""
                        ChangeSoukoVisible("")
                        lblNyuSoukoCd.Text = ""
                        lblNyuSoukoRm.Text = ""
                        lblSyuSoukoCd.Text = ""
                        lblSyuSoukoRm.Text = ""

                        ' A return of 15 clears the fields without a message. Any other failure
                        ' also clears them and shows strErrMsg.
                        If nRtn <> 15 Then
                            MessageBox.Show(strErrMsg, "入出庫更新履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If

                    End If
                Else
                    ' An emptied box resets the record to none: m_nDataNo is 0 and all labels are
                    ' blank.
                    txtDenNo.Text = ""
                    m_nDataNo = 0

                    lblSyoriKbn.Text = ""
                    ChangeSoukoVisible("")
                    lblNyuSoukoCd.Text = ""
                    lblNyuSoukoRm.Text = ""
                    lblSyuSoukoCd.Text = ""
                    lblSyuSoukoRm.Text = ""
                End If

                ' Reset so that leaving the box again without editing it does nothing.
                .Modified = False
            End If
        End With

    End Sub


    Private Sub spd1_GotFocus(sender As Object, e As System.EventArgs) _
    Handles spd1.GotFocus
        ShowSetumei(CType(sender, Control).Name, -1, -1)
    End Sub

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
        ' F6 returns the screen to its initial mode.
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
        InitChildCtrlAllowDrop(grpKey)
    End Sub
    ''' <summary>
    ''' Walks nested Panel and GroupBox containers recursively. Only the first side button of each
    ''' Ctl_GcColorText decides whether its dropdown accepts drops.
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
        ' Stays -255 on any early exit or exception, with PO_ErrMsg coming from the failing helper
        ' or the caught exception.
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
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_SUR, AppGlobals.gKetaSUR_SYOSU_DISP,
                                      -9999999.0, 9999999.0, True, PO_ErrMsg, True, True, True,
                                      FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                                      FarPoint.Win.Spread.CellVerticalAlignment.Center,
                                      LeadingZero.Yes) <> 0 Then
                Exit Function
            End If

            '----重量用----
            'リセットするか否か：する
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_JUR, AppGlobals.gKetaJUR_SYOSU_DISP,
                                      -9999999.0, 9999999.0, True, PO_ErrMsg, True, True, True,
                                      FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                                      FarPoint.Win.Spread.CellVerticalAlignment.Center,
                                      LeadingZero.Yes) <> 0 Then
                Exit Function
            End If

            '----単価用----
            'リセットするか否か：する
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_TANKA, AppGlobals.gKetaTANKA_SYOSU_DISP,
                                      -999999999.0, 999999999.0, True, PO_ErrMsg, True, True, True,
                                      FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                                      FarPoint.Win.Spread.CellVerticalAlignment.Center,
                                      LeadingZero.Yes) <> 0 Then
                Exit Function
            End If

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
        ' Returns -255 if the Case Else branches below exit or an exception is caught.
        SetSpdInfo = -255

        Try
            PO_ErrMsg = ""

            With m_SpdInfo

                '----------------------------------------
                'スプレッド全体の項目数、段数、列数を定義
                '----------------------------------------
                .DanSuu = 2             '段数
                .ColCnt_Dsp = 0         '列数(表示項目数)：後続の Fld 配列に項目定義を実施時に値設定
                .ColCnt_All = 0         '列数(非表示項目数も含める)：後続の Fld 配列に項目定義を実施時に値設定
                .FldCnt_Dsp = 10        '表示する項目数
                .FldCnt_All = 11        '項目数(非表示項目数も含める)

                ' Upper bound FldCnt_All - 1, so indexes 0 through 10 hold 11 fields.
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
                For i As Integer = 0 To fldId.fldChk

                    With .Fld(i)
                        .Initialize()

                        '表示位置の定義で一意に項目名を定義してJOINがわかりやすいよう
                        '列挙型の項目名を使用
                        .Nm = CType(i, fldId).ToString
                        .IsDisp = True      '初期表示時点で表示
                        .IsSkip = True
                        .CanEditAsNewRow = False    '新規行に編集するかどうか(True:する、False：しない)


                        '各項目の表示位置を設定
                        Select Case i
                            Case fldId.fldEigyouBi
                                .Retu = 0
                                .Dan = 0
                                '基本スタイル名
                                .CellStyleNm = C_STYLENAME_TEXT
                                '新規行追加時の値
                                .ValueAsNewRow = ""

                            Case fldId.fldSyoriKbn
                                .Retu = 1
                                .Dan = 0
                                '基本スタイル名
                                .CellStyleNm = C_STYLENAME_TEXT
                                '新規行追加時の値
                                .ValueAsNewRow = ""

                            Case fldId.fldSyouhinMei
                                .Retu = 1
                                .Dan = 1
                                ' Spans columns 1 and 2 on the second row, under fldSyoriKbn and
                                ' fldNouhinJp.
                                .ColSpan = 2
                                '基本スタイル名
                                .CellStyleNm = C_STYLENAME_TEXT
                                '新規行追加時の値
                                .ValueAsNewRow = ""

                            Case fldId.fldNouhinJp
                                .Retu = 2
                                .Dan = 0
                                '基本スタイル名
                                .CellStyleNm = C_STYLENAME_TEXT
                                '新規行追加時の値
                                .ValueAsNewRow = ""

                            Case fldId.fldMakerNm
                                .Retu = 3
                                .Dan = 0
                                '基本スタイル名
                                .CellStyleNm = C_STYLENAME_TEXT
                                '新規行追加時の値
                                .ValueAsNewRow = ""

                            Case fldId.fldBackidou
                                .Retu = 3
                                .Dan = 1
                                '基本スタイル名
                                .CellStyleNm = C_STYLENAME_TEXT
                                '新規行追加時の値
                                .ValueAsNewRow = ""

                            Case fldId.fldSuu
                                .Retu = 4
                                .Dan = 1
                                '基本スタイル名
                                .CellStyleNm = C_STYLENAME_SUR
                                '新規行追加時の値
                                .ValueAsNewRow = 0D

                            Case fldId.fldNounyuSakiNm
                                .Retu = 5
                                .Dan = 1
                                '基本スタイル名
                                .CellStyleNm = C_STYLENAME_TEXT
                                '新規行追加時の値
                                .ValueAsNewRow = ""

                            Case fldId.fldBrtNm
                                .Retu = 6
                                .Dan = 0
                                '基本スタイル名
                                .CellStyleNm = C_STYLENAME_TEXT
                                '新規行追加時の値
                                .ValueAsNewRow = ""

                            Case fldId.fldChk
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
                ' Starts at -1 so the first hidden field lands on Dan 0. Every two hidden fields
                ' move one column right.
                Dim nDan As Integer = -1

                ' Runs once, for fldDataNo only.
                For i As Integer = fldId.fldDataNo To fldId.fldDataNo
                    '列、段の設定
                    nDan += 1
                    If nDan > 1 Then
                        nDan = 0
                        nRetu += 1
                    End If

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

                            Case fldId.fldDataNo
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
        SetShortcutsAll = -255

        '--------------------------
        'ショートカットキーの設定
        '--------------------------
        '除外キー（固有の画面でだけ有効にしたいキーを記述)
        Dim strExcept As New List(Of String)

        Try
            PO_ErrMsg = ""

            strExcept.Clear()

            ' The exclusion list is empty, so no shortcut keys are left out.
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
        DispSetting_By_DenpyoKinou = -255

        Try
            PO_ErrMsg = ""

            ' Reads the header cell position from m_SpdInfo.Fld, so that array must already be
            ' filled when this runs.
            With m_SpdInfo.Fld(fldId.fldNouhinJp)
                spd1_Main.ColumnHeader.Cells(.Dan, .Retu).Value = AppGlobals.gstrKIKAKU_TITLE
            End With

            DispSetting_By_DenpyoKinou = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString() & vbCrLf & sf.GetMethod.Name
        End Try

    End Function

#End Region

End Class
