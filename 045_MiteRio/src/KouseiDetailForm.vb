' Shows the component rows of a return entry in a grid and lets the user type return tracking
' numbers for rows that need them. On OK it writes those numbers back to
' UriReturnModule.g_KouseiHinTmp. The constructor registers the named styles and builds m_SpdInfo,
' the table that maps each field to a grid column. Load applies that layout, restores the window
' placement from the ini file and fills one row per list item. All columns are locked, so typing
' goes into a single floating text editor placed over an editable tracking cell; the editor's text
' is copied back when focus leaves the cell or the grid panel.
Imports FarPoint.Win.Spread

Public Class KouseiDetailForm

    ''' <summary>
    ''' Caption used for every warning message box on this form, so errors from any method appear
    ''' under the same title.
    ''' </summary>
    Private Const C_GAMEN_NAME As String = "返却入力－構成品"

    'スプレッドのnamedSyle追加用
    Private Const C_STYLENAME_CHK As String = "styChk"
    ''' <summary>
    ''' These style names are the keys shared by two methods: SpdMakeNamedStyle registers each one
    ''' on spd1, and SetSpdInfo assigns them to fields. SpdInitialize then applies the name to each
    ''' column, so a name must be registered before any column uses it.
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

    '----------------------------------------------------------------------------
    'フォーム共通定義宣言
    '----------------------------------------------------------------------------
    '画面情報----------------------------------------
    Private m_SpdInfo As SpdComm2.gtypSpdInfo    'スプレッド情報
    ''' <summary>
    ''' Enum ordinals double as indexes into m_SpdInfo.Fld. The seven displayed fields take 0 to 6
    ''' and Count_Dsp is 7. Dummy is pinned to 7 as well, so the hidden fields follow straight on:
    ''' Dummy 7, Hin_TUISEKI_FL 8, Henk_TUISEKI_CD 9, and Count_All 10. Adding a field means
    ''' updating both loops in SetSpdInfo, whose Case Else branches reject any index they do not
    ''' list.
    ''' </summary>
    Private Enum fldId                                          'スプレッドのフィールドID
        HIN_CD
        HIN_NM1
        KIKAKU
        URI_SUR
        KON_HENK_SUR
        Syukka_TUISEKI_CD
        KON_TUISEKI_CD
        Count_Dsp
        Dummy = 7
        Hin_TUISEKI_FL
        Henk_TUISEKI_CD
        Count_All
    End Enum
    '当フォーム特有定義宣言
    Private m_curRow As Integer = -1   '表示中エディタがあるセルの列Index
    Private m_curCol As Integer = -1   '表示中エディタがあるセルの行Index
    ''' <summary>
    ''' Nothing whenever the current cell has no editor, which is every cell except an editable
    ''' KON_TUISEKI_CD cell. HideEditor, CellUpdateFromEditor and the scroll handlers all test it
    ''' before using it.
    ''' </summary>
    Private m_curEditor As System.Windows.Forms.Control = Nothing  '現在表示されているエディタコントロール
    ''' <summary>
    ''' Set by a mouse press on the grid and cleared by Enter, EnterCell and LeaveCell. While it is
    ''' set, spd1_Enter does not push focus into the floating editor, so a click lands on the grid
    ''' itself.
    ''' </summary>
    Private m_SpdMouseDownFlg As Boolean = False                         'スプレッドのMouseDownイベントが走っているのかを識別
    ''' <summary>
    ''' Entry-mode flag from the caller. ChangeOkBtnState turns the OK button on only when this is
    ''' True, so in inquiry mode an edit cannot enable OK.
    ''' </summary>
    Private m_bCanEdit As Boolean = False
    Private m_nIdx As Integer


    '----------------------------------------------------------------------------
    '初期処理
    '   PI_CanEdit：入力 or 照会
    '   PI_Idx:m_Bd配列の管理インデックス
    '----------------------------------------------------------------------------
    Public Sub New(ByVal PI_CanEdit As Boolean, ByVal PI_Idx As Integer)

        ' Construction builds everything that does not need the form on screen: the named styles
        ' and the m_SpdInfo layout table. Each helper returns non-zero and fills wkMsg on failure.
        ' Exit Sub inside the Try still runs the Finally block, so every failure reaches the
        ' warning box and the Abort result.
        Call InitializeComponent()

        Dim wkMsg As String = ""
        Try
            'パラメータ引数保存
            m_bCanEdit = PI_CanEdit
            m_nIdx = PI_Idx
            '動的スプレッドスタイル作成
            If SpdMakeNamedStyle(wkMsg) <> 0 Then Exit Sub
            '画面情報設定
            If SetSpdInfo(wkMsg) <> 0 Then Exit Sub

            '今の所実装方法がなかったため、動的変更により対応
            Dim wkFld As SpdComm2.gtypSpdFldInfo
            ' The header text comes from FK01.gstrKIKAKU_TITLE at run time. This needs
            ' m_SpdInfo.Fld filled by SetSpdInfo, so it must stay after that call.
            wkFld = m_SpdInfo.Fld(fldId.KIKAKU)
            spd1_Main.ColumnHeader.Cells(wkFld.Dan, wkFld.Retu).Value = FK01.gstrKIKAKU_TITLE

        Catch ex As Exception
            ' Error text pattern used across the form: the exception message, a blank line, then
            ' the type and name of stack frame 0. Frame 0 is the method that created this
            ' StackTrace, so the box names the method whose handler caught the error, not
            ' necessarily the one that threw it.
            Dim oSt As New System.Diagnostics.StackTrace()
            wkMsg = ex.Message + vbCrLf & vbCrLf & _
                    oSt.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                    oSt.GetFrame(0).GetMethod.Name
        Finally
            ' A non-empty wkMsg is the only failure signal here. Abort is put on DialogResult so
            ' the caller can see that the form was not fully built.
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Applies the constructor's layout, restores placement, fills the rows and then shows the form
    ''' even on failure, so the warning box has the form behind it. formShownFlg turns True only
    ''' when every step succeeds, and Finally uses it to decide whether the working area stays
    ''' usable.
    ''' </summary>
    Private Sub KouseiDetailForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim wkMsg As String = ""
        Dim wkState As String = ""
        Dim ctlSetFocus As Control = Nothing
        Dim formShownFlg As Boolean = False

        ' Order matters here. SpdInitialize needs the m_SpdInfo built in the constructor,
        ' SetSpdFromList refills the rows, resets cell states and, through SpdSetCellState, opens the
        ' tracking cells before it looks for the first editable cell.
        Try
            'フォームショートカットキーの使用許諾を取得
            If SetShortcutsAll(wkMsg) <> 0 Then Exit Sub

            'スプレッド初期化
            If SpdInitialize(wkMsg) <> 0 Then Exit Sub

            '-----------------------------------------------------------
            ' 自フォームのフォームステートを復元
            '-----------------------------------------------------------
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", wkState) = 0 _
                    AndAlso IsNumeric(wkState) Then
                ' The saved value is the FormWindowState number written in FormClosing. Minimized
                ' (1) is ignored, so the form opens in its default state. Maximized (2) restores
                ' only the state. Any other number, such as Normal (0), restores the saved bounds
                ' instead.
                Select Case CInt(wkState)
                    Case System.Windows.Forms.FormWindowState.Minimized '=1
                        '最小化状態は復元しない
                    Case System.Windows.Forms.FormWindowState.Maximized '=2
                        Me.WindowState = FormWindowState.Maximized
                    Case Else
                        ' Each bound is read and applied on its own, and only when it is numeric.
                        ' A missing GamenTop therefore still lets GamenLeft, GamenWidth and
                        ' GamenHeight apply; for example, a saved Left of 120 with no Top moves
                        ' the form across but keeps its current Top.
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", wkState) = 0 _
                            AndAlso IsNumeric(wkState) Then
                            Me.Left = CInt(wkState)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", wkState) = 0 _
                            AndAlso IsNumeric(wkState) Then
                            Me.Top = CInt(wkState)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", wkState) = 0 _
                            AndAlso IsNumeric(wkState) Then
                            Me.Width = CInt(wkState)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", wkState) = 0 _
                            AndAlso IsNumeric(wkState) Then
                            Me.Height = CInt(wkState)
                        End If
                End Select
            Else
                ' Reached when the ini holds no numeric WindowState, such as on first use. The
                ' form is then centered through Com09 rather than placed from saved values.
                Com09.COM09_LocateForm(Me, Com09.Com09_PosH.Center, Com09.Com09_PosV.Center)
            End If
            '-----------------------------------------------------------

            'スプレッド明細行設定
            If SetSpdFromList(wkMsg) <> 0 Then Exit Sub

            ' Reached only after SetSpdFromList succeeds. The grid becomes the focus target, and
            ' formShownFlg tells Finally not to disable the panel.
            ctlSetFocus = Me.spd1
            formShownFlg = True

        Catch ex As Exception
            Dim oSt As New System.Diagnostics.StackTrace()
            wkMsg = ex.Message + vbCrLf & vbCrLf & _
                    oSt.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                    oSt.GetFrame(0).GetMethod.Name
        Finally
            ' On any failure pnl1 is hidden and disabled and OK is disabled, so the user can only
            ' cancel. F5 also checks btnOk.Enabled, so a half-filled grid cannot be passed to
            ' SubOkSyori.
            If formShownFlg = False Then
                'Initd:=False  Form非表示
                With pnl1
                    .Enabled = False
                    .Visible = False
                End With
                Me.btnOk.Enabled = False
            End If

            'Form表示
            Try
                ' The form is shown explicitly so that focus can be set. Any focus error is
                ' swallowed so it cannot replace the message already held in wkMsg.
                Me.Show()
                'フォーカス設定
                If ctlSetFocus IsNot Nothing AndAlso ctlSetFocus.Enabled Then
                    ctlSetFocus.Focus()
                Else
                    ' Fallback when the grid is not focusable: the first tab stop after pnlTitle
                    ' in tab order is selected and focused.
                    Me.SelectNextControl(pnlTitle, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
                ctlSetFocus = Nothing
            Catch ex As Exception
            End Try

            ' The warning comes after Show so it appears over the visible form, which stays open
            ' in whatever state Finally left it.
            If wkMsg <> "" Then
                Me.Show()
                MessageBox.Show(wkMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    '画面の非活性に伴う砂時計表示・進捗状況表示スレッドの起動・停止
    Private Sub KouseiDetailForm_EnabledChanged(sender As Object, e As EventArgs) Handles MyBase.EnabledChanged
        '画面の非活性 ⇔ 砂時計表示
        If Me.Enabled Then
            ' Ties the busy display to Me.Enabled. SubOkSyori sets Enabled to False before reading
            ' the grid, which shows the wait cursor and starts the progress animation; setting it
            ' back in Finally ends both.
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If
    End Sub


    'グローバルキーイベント
    Private Sub KouseiDetailForm_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape acts like Cancel and F5 like OK, each only while the matching button is enabled.
        ' Focus moves to the button first; when focus was inside the grid panel, that raises
        ' pnlDenpyo_Spd.Leave, which commits the editor text before SubOkSyori reads the cells.
        Select Case e.KeyCode
            Case Keys.Escape
                If Me.btnCancel.Enabled Then
                    e.Handled = True
                    Me.btnCancel.Focus()
                    Me.Close()
                End If
            Case Keys.F5
                If Me.btnOk.Enabled Then
                    e.Handled = True
                    Me.btnOk.Focus()
                    Call SubOkSyori()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Saves the window state and bounds under the form name in the program ini file, using the
    ''' keys Load reads back. An ini write error is swallowed so it does not stop the close.
    ''' </summary>
    Private Sub KouseiDetailForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            '-----------------------------------------------------------
            ' 自フォームのフォームステートを保存
            '-----------------------------------------------------------
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)
        Catch ex As Exception
        End Try
    End Sub

    'Gotfocus共通処理(コントロールの種類別）
    Private Sub NrmCtl_GotFocus(ByVal sender As Object, ByVal e As EventArgs) _
             Handles btnOk.GotFocus, btnCancel.GotFocus

        ' Dispatches on the runtime class name from TypeName. Only the date-control case does
        ' anything, and only when that control holds a value.
        Select Case TypeName(sender)
            Case "Ctl_GcColorDate"  '日付の場合は、日が選択状態になるように、
                'TypeName(sender)が名称なのは、他サブルーチンとの整合を取るため、、、
                With DirectCast(sender, Ctl_GcColorDate)
                    If Not IsNothing(.Value) Then
                        '          0         1
                        '          012345678901
                        '初期値 → YYYY/MM/DD
                        .SelectionStart = 4
                        .SelectionLength = 2
                    End If
                End With
        End Select

    End Sub

    Private Sub spd1_ButtonClicked(sender As Object, e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles spd1.ButtonClicked
        Dim blockRow As Integer
        Dim blockCol As Integer
        Call SpdComm2.GetSpdFldIdx(m_SpdInfo, e.Row, e.Column, blockRow, blockCol)
    End Sub

    'Gotfocus共通処理(コントロールの種類別）
    Private Sub txtEditor_GotFocus(ByVal sender As Object, ByVal e As EventArgs) _
            Handles txtEditorStr_Nm.GotFocus

        ' Refreshes the help label whenever the editor gains focus. It uses the stored current
        ' cell rather than the sender, because the editor is not a cell itself.
        ShowSetumei("", m_curRow, m_curCol)

        Select Case TypeName(sender)
            Case "Ctl_GcColorDate"  '日付の場合は、日が選択状態になるように、
                'TypeName(sender)が名称なのは、他サブルーチンとの整合を取るため、、、
                With DirectCast(sender, Ctl_GcColorDate)
                    If Not IsNothing(.Value) Then
                        '          0         1
                        '          012345678901
                        '初期値 → YYYY/MM/DD
                        .SelectionStart = 4
                        .SelectionLength = 2
                    End If
                End With
        End Select
    End Sub
    'txtEditor系KeyDown時処理
    Private Sub txtEditor_KeyDown(sender As Object, e As KeyEventArgs) _
            Handles txtEditorStr_Nm.KeyDown

        ' Key presses in the editor go through the same navigation as the grid. They are skipped
        ' while a drop-down is open or when another handler has already handled the key.
        If Not CtlDef.GetCustomControlIsDroppedDown(sender) AndAlso Not e.Handled Then
            FncItiranKeyDown(sender, e)
        End If

    End Sub

    ''' <summary>
    ''' Keyboard focus arriving at the grid is forwarded to the floating editor when it is visible
    ''' and enabled, so typing goes straight into it. The flag is then cleared so the next entry is
    ''' judged afresh.
    ''' </summary>
    Private Sub spd1_Enter(sender As Object, e As EventArgs) Handles spd1.Enter
        'スプレッドにフォーカス来たときに実行
        If m_SpdMouseDownFlg = False AndAlso _
            m_curEditor IsNot Nothing AndAlso _
            m_curEditor.Visible AndAlso _
            m_curEditor.Enabled Then
            m_curEditor.Focus()
        End If
        m_SpdMouseDownFlg = False
    End Sub

    Private Sub spd1_EnterCell(sender As Object, e As EnterCellEventArgs) Handles spd1.EnterCell
        m_SpdMouseDownFlg = False
        ' Each cell entry rebuilds the editor for the new cell; LeaveCell has already committed
        ' and hidden the previous one.
        Call ShowEditor(e.Row, e.Column)
    End Sub
    Private Sub spd1_KeyDown(sender As Object, e As KeyEventArgs) Handles spd1.KeyDown
        Call FncItiranKeyDown(sender, e)
    End Sub
    Private Sub spd1_LeaveCell(sender As Object, e As LeaveCellEventArgs) Handles spd1.LeaveCell
        m_SpdMouseDownFlg = False
        ' HideEditor commits the editor text into the cell before hiding it, so leaving a cell
        ' keeps the typed tracking number.
        Call HideEditor()
    End Sub
    Private Sub spd1_LeftChange(sender As Object, e As LeftChangeEventArgs) Handles spd1.LeftChange
        ' Only cells right of the frozen columns move when the grid scrolls sideways, so the
        ' editor is repositioned only for those; a frozen cell stays in place.
        If m_curEditor IsNot Nothing AndAlso m_curCol >= spd1_Main.FrozenColumnCount Then
            Call ResizeEditor()
        End If
    End Sub
    Private Sub spd1_MouseDown(sender As Object, e As MouseEventArgs) Handles spd1.MouseDown
        ' Records that focus is coming from a mouse press, which spd1_Enter checks before
        ' forwarding focus.
        m_SpdMouseDownFlg = True
    End Sub
    Private Sub spd1_TopChange(sender As Object, e As TopChangeEventArgs) Handles spd1.TopChange
        ' Vertical counterpart of spd1_LeftChange: rows at or below FrozenRowCount scroll, so only
        ' then does the editor need to move.
        If m_curEditor IsNot Nothing AndAlso m_curRow >= spd1_Main.FrozenRowCount Then
            Call ResizeEditor()
        End If
    End Sub

    'スプレッド明細以外からのFocus移動時イベント　⇒　エディタ値をセルに転写
    Private Sub pnlDenpyo_Spd_Leave(sender As Object, e As System.EventArgs) Handles pnlDenpyo_Spd.Leave
        ' Focus leaving the grid panel, for example to OK, commits the editor. The new
        ' ActiveControl is passed on so CellUpdateFromEditor hands focus back to it instead of to
        ' the editor.
        Call CellUpdateFromEditor(Me.ActiveControl)
    End Sub
    '----------------------------------------------------------------------------
    'スプレッド外イベント処理(スプレッドのValidatingはチェックエラーフラグによる制約を入れているため。)
    '----------------------------------------------------------------------------
    'OKボタン押下
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click

        ' Same path as F5 in KouseiDetailForm_KeyDown.
        Call SubOkSyori()

    End Sub

    'キャンセルボタン押下
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        '画面を閉じる
        Me.Close()
    End Sub


    '------------------------------------------------------------------
    '   スプレッド制御関連（初期処理）
    '------------------------------------------------------------------
    '----------------------------------------------------------------------------
    '機能      :使用する名前付きスタイルを追加
    '
    '
    '引数      :なし
    '
    '
    '
    '戻り値    :0 = 正常　それ以外 = 異常
    '
    '機能説明  :
    '
    '備考      :
    '
    '
    '
    '
    '----------------------------------------------------------------------------
    Private Function SpdMakeNamedStyle(ByRef PO_ErrMsg As String) As Integer

        ' Starts at -255 and becomes 0 only after every style has been registered. The first
        ' helper that returns non-zero stops the chain, with PO_ErrMsg as that helper left it.
        SpdMakeNamedStyle = -255
        Try
            PO_ErrMsg = ""

            'チェックボックス
            If SpdComm.AddNamedStyle_CheckBox(spd1, C_STYLENAME_CHK, PO_ErrMsg, False, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Try
            '文字列
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT, PO_ErrMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_MID, PO_ErrMsg, 255, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_RIGHT, PO_ErrMsg, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> 0 Then Exit Try
            '年月日
            If SpdComm.AddNamedStyle_DateTime(spd1, C_STYLENAME_YMD, PO_ErrMsg, FarPoint.Win.Spread.CellType.DateTimeFormat.ShortDate, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Try
            '整数
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_KIN, 0, -99999999999, 99999999999, True, PO_ErrMsg, True, True, True,
                                              CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then Exit Try
            ' KIN allows up to eleven digits on either side of zero with no decimals, and INTEGER
            ' allows ±999,999,999. INTEGER is the style given to the hidden Dummy and
            ' Hin_TUISEKI_FL columns.
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_INTEGER, 0, -999999999, 999999999, False, PO_ErrMsg, True, True, True,
                                              CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then Exit Try

            ' Quantity decimals come from FK01.gKetaSUR_SYOSU_DISP, and the range is
            ' ±9,999,999. In this form only the TEXT, SUR and INTEGER styles are put on columns.
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, -9999999, 9999999, True, PO_ErrMsg, True, True, True,
                                              CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then Exit Try
            ' JUR and TANKA take their decimal places from FK01 at run time, so those values must
            ' be loaded before the form is constructed.
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_JUR, FK01.gKetaJUR_SYOSU_DISP, -9999999, 9999999, True, PO_ErrMsg, True, True, True,
                                              CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_TANKA, FK01.gKetaTANKA_SYOSU_DISP, -999999999, 999999999, True, PO_ErrMsg, True, True, True,
                                              CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional) <> 0 Then Exit Try

            SpdMakeNamedStyle = 0

        Catch ex As Exception
            Dim oSt As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message + vbCrLf & vbCrLf & _
                    oSt.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                    oSt.GetFrame(0).GetMethod.Name
        End Try

    End Function

    '----------------------------------------------------------------------------
    '       スプレッド項目定義情報設定
    '----------------------------------------------------------------------------
    Private Function SetSpdInfo(ByRef PO_ErrMsg As String) As Integer
        ' Builds the layout table the rest of the form reads: the column (Retu) and sub-row (Dan)
        ' of each fldId, its style and whether it is shown. It returns -255 if the enum and the
        ' Select cases disagree, so an unhandled field stops the form in the constructor.
        SetSpdInfo = -255
        Try
            PO_ErrMsg = ""

            With m_SpdInfo
                '単位明細数(Dan)
                .DanSuu = 1

                '列数初期化
                .ColCnt_Dsp = 0
                .ColCnt_All = 0

                'スプレッド項目数設定
                .FldCnt_Dsp = fldId.Count_Dsp
                ' Fld is sized by Count_All. With the enum as declared it holds 10 entries,
                ' indexes 0 to 9, one per field up to Henk_TUISEKI_CD.
                .FldCnt_All = fldId.Count_All

                'フィールド数発定
                ReDim .Fld(.FldCnt_All - 1)

                'スプレッド列項目の標準属性
                .BlankCellStyleNm = C_STYLENAME_TEXT
                .BlankCellValue = ""
            End With

            '-------------------------------------------------------------------
            '   スプレッド項目設定
            '-------------------------------------------------------------------
            For i As Integer = 0 To fldId.Count_Dsp - 1
                With m_SpdInfo.Fld(i)
                    .Initialize()
                    .Nm = CType(i, fldId).ToString
                    .Dan = 0
                    .IsDisp = True
                    ' Every field is marked skip and not editable as a new row. Whether a cell can
                    ' be edited is decided later, cell by cell, in SpdSetCellState rather than per
                    ' column here.
                    .IsSkip = True
                    .CanEditAsNewRow = False       '新規行に値複写する際は対象列とする？

                    Select Case i
                        Case fldId.HIN_CD
                            .Retu = 0
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.HIN_NM1
                            .Retu = 1
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.KIKAKU
                            .Retu = 2
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.URI_SUR
                            .Retu = 3
                            .CellStyleNm = C_STYLENAME_SUR
                            .ValueAsNewRow = 0

                        Case fldId.KON_HENK_SUR
                            .Retu = 4
                            .CellStyleNm = C_STYLENAME_SUR
                            .ValueAsNewRow = 0

                        Case fldId.Syukka_TUISEKI_CD
                            .Retu = 5
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case fldId.KON_TUISEKI_CD
                            .Retu = 6
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        ' Reached only if Count_Dsp covers an index not listed above. The function
                        ' then returns -255 with a message naming the mismatch.
                        Case Else
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" _
                                      & vbCrLf & "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            Exit Try
                    End Select

                    ' Tracks the rightmost column any displayed field reaches. If each ColSpan is
                    ' 1, the last field (Retu 6) leaves ColCnt_Dsp and ColCnt_All at 7.
                    If .Retu + .ColSpan > m_SpdInfo.ColCnt_Dsp Then
                        m_SpdInfo.ColCnt_Dsp = .Retu + .ColSpan
                        m_SpdInfo.ColCnt_All = .Retu + .ColSpan
                    End If
                End With
            Next i

            'スプレッド項目設定（非表示列）
            Dim curRetu As Integer = m_SpdInfo.ColCnt_Dsp - 1
            ' Hidden fields get consecutive columns straight after the displayed ones. The loop
            ' starts at the literal 7, which equals both Count_Dsp and Dummy. With seven displayed
            ' columns, Dummy lands in column 7, Hin_TUISEKI_FL in 8 and Henk_TUISEKI_CD in 9.
            For i As Integer = 7 To fldId.Count_All - 1
                curRetu += 1
                With m_SpdInfo.Fld(i)
                    .Initialize()
                    .Nm = CType(i, fldId).ToString
                    .Retu = curRetu
                    .Dan = 0
                    .IsDisp = False
                    .IsSkip = True
                    .CanEditAsNewRow = False

                    Select Case i
                        Case fldId.Hin_TUISEKI_FL
                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = 0

                        Case fldId.Dummy
                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = 0

                        Case fldId.Henk_TUISEKI_CD
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""

                        Case Else
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" _
                                      & vbCrLf & "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            Exit Try
                    End Select

                    ' ColCnt_All grows to one past the last hidden column, so three hidden fields
                    ' after seven displayed columns give 10 sheet columns.
                    If .Retu + 1 > m_SpdInfo.ColCnt_All Then
                        m_SpdInfo.ColCnt_All = .Retu + 1
                    End If
                End With
            Next i

            SetSpdInfo = 0

        Catch ex As Exception
            Dim oSt As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message + vbCrLf & vbCrLf & _
                            oSt.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                            oSt.GetFrame(0).GetMethod.Name
        End Try
    End Function


    '
    '機能      :画面に配置された各部品のショートカットキー使用許諾
    '
    '
    '引数      : 
    '
    '
    '戻り値    :0 = SUCCESS、1 = ERR_
    '
    '機能説明  :
    '
    '備考      :
    '
    '
    '
    '
    '
    '----------------------------------------------------------------------------
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        ' Registers the form's shortcut permissions through CtlDef.SetShortcuts. The name list is
        ' cleared and passed empty, so no control name is added to it.
        SetShortcutsAll = -255
        Dim arySc As New List(Of String)
        Try
            PO_ErrMsg = ""

            arySc.Clear()

            CtlDef.SetShortcuts(Me, Me.GcShortcut1, arySc.ToArray(), False)

            SetShortcutsAll = 0

        Catch ex As Exception
            Dim oSt As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message + vbCrLf & vbCrLf & _
                            oSt.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                            oSt.GetFrame(0).GetMethod.Name
        End Try
    End Function



    '----------------------------------------------------------------------------
    '       スプレッド初期設定処理
    '
    '
    '       引数
    '           PO_ErrMsg:失敗時のエラーメッセージ
    '
    'Private主要キー無し
    '
    '----------------------------------------------------------------------------
    Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer
        ' Applies the m_SpdInfo layout to the sheet, so it needs SetSpdInfo to have run first. The
        ' column count comes from ColCnt_All, and the columns from ColCnt_Dsp to the end are
        ' hidden; for a 10-column layout that is columns 7 to 9.
        SpdInitialize = -255
        Try
            PO_ErrMsg = ""

            'スプレッドの見た目操作は、スプレッドのWindowsフォームデザイナーから設定すると負荷が上がるため、
            'デザイナーからの設定は行わず、このサブルーチン（デザインパターンのメインルーチン）にて変更する

            'タブストリップ非表示
            Me.spd1.TabStripPolicy = TabStripPolicy.Never
            ' Docking fills the parent, so the grid follows form resizing without extra code.
            Me.spd1.Dock = DockStyle.Fill

            'フォーカスインジケート
            SpdComm.SetFocusIndicator(spd1)
            'オートインプットモード
            SpdComm.ChangeInputmap(spd1)
            '選択ブロックオプション設定 
            Me.spd1.SelectionBlockOptions = SelectionBlockOptions.None

            '初期設定
            With spd1_Main
                '参照形式
                .ReferenceStyle = Model.ReferenceStyle.R1C1
                '選択方法　セル単位
                .SelectionPolicy = Model.SelectionPolicy.Single
                '選択単位
                .SelectionUnit = Model.SelectionUnit.Cell
                '操作モード ノーマル(Excel風にしようかな？)
                .OperationMode = OperationMode.Normal
                'リサイズ不可
                .Columns(-1).Resizable = False
                ' Resizing is turned off for columns, rows and headers. The only movement of a
                ' cell rectangle is then scrolling, which is what ResizeEditor is called for.
                .RowHeader.Columns(-1).Resizable = False
                .Rows.Default.Height = 20
                .Rows(-1).Resizable = False
                .ColumnHeader.Rows(-1).Resizable = False
                '----------------------------------------------------------
                '   鍵スプレッドを表示する場合はコメント化した方が良い
                '   （列数＝０では「項目'0'はコレクション範囲外です。パラメータ名: index」　のエラーが発生します）
                '----------------------------------------------------------
                'スプレッド列数設定
                .ColumnCount = m_SpdInfo.ColCnt_All
                '操作先明細列を非表示
                .Columns(m_SpdInfo.ColCnt_Dsp, m_SpdInfo.ColCnt_All - 1).Visible = False


                'セル属性設定
                For i As Integer = 0 To m_SpdInfo.FldCnt_All - 1   '全項目数（明細用＋操作先明細用）分 ☆
                    ' Each field's style goes onto its whole column, and the column is locked
                    ' unless its style is the check-box style. No field here uses that style, so
                    ' every column is locked and text can only be typed through the floating
                    ' editor that SetEditor places over an editable KON_TUISEKI_CD cell.
                    With m_SpdInfo.Fld(i)
                        spd1_Main.Columns(.Retu).StyleName = .CellStyleNm
                        spd1_Main.Columns(.Retu).Locked = (.CellStyleNm <> C_STYLENAME_CHK)

                    End With
                Next i
            End With

            SpdInitialize = 0

        Catch ex As Exception
            Dim oSt As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message + vbCrLf & vbCrLf & _
                            oSt.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                            oSt.GetFrame(0).GetMethod.Name
        End Try
    End Function

    '----------------------------------------------------------------------------
    '機能      :画面上の配置されているコントロールのEnableプロパティを設定する
    '
    '
    '引数      :第１引数　：　設定コントロールコンテナ
    '           第２引数　：　コンテナ内設定予定Enableプロパティ状態
    '
    '戻り値    :なし
    '
    '機能説明  :
    '           
    '備考      : 第１引数で指定したコントロールコンテナ内にセパレート配置されているコントロールの
    '           Enableプロパティを設定する。
    '           ※たとえば、コントロールコンテナとしてpnl1を指定し、設定予定状態をTrueとした場合、
    '             Enableプロパティが ｢ pnl1のEnable = True ｣　且つ、設定予定状態及びtrue であれば
    '             Enableプロパティを変更し、設定予定状態がFalseの場合には､pnl1内のコントロールは
    '             Enable = Falseとする
    '
    '
    '
    '
    '----------------------------------------------------------------------------
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As System.Windows.Forms.Control, _
                                    ByVal PI_ChildEnabled As Boolean)

        Dim wkCtrlName As String

        ' Walks the direct children and recurses into Panel and GroupBox. Any other type, such as
        ' a label, keeps its Enabled value. Matching is by TypeName, so a control whose class name
        ' is not listed is skipped.
        For Each ctrl As System.Windows.Forms.Control In PI_Container.Controls
            wkCtrlName = TypeName(ctrl)
            '明細格納コンテナ内にセパレートされているコントロールは、　設定先親コンテナのEnableプロパティを参考に設定を行う
            Select Case wkCtrlName
                Case "Ctl_GcColorText", _
                     "Ctl_GcColorNum", _
                     "Ctl_GcColorDate", _
                     "Ctl_GcColorCombo", _
                     "Ctl_GcCdBox", _
                     "Ctl_ColorCheck", _
                     "Ctl_ColorRadio", _
                     "Button"
                    ctrl.Enabled = PI_ChildEnabled
                Case "Panel", "GroupBox"
                    If ctrl.HasChildren Then
                        Call SetChildCtrlEnabled(ctrl, PI_ChildEnabled)
                    End If
            End Select
        Next

    End Sub

    '----------------------------------------------------------------------------
    '機能      :指定コンテナ内にorder配置されているコントロールのModifiedプロパティをFalseに
    '           初期化する
    '
    '
    '引数      :ペラメータ配列(0～N)順に値を設定していく
    '           配列0：官僚予定コントロールコンテナ
    '           配列1：（オプション）
    '       
    'Private主要キー無し
    '
    'GotFocus及びEnableがTrueのコントロールが最低でも１つは存在することが確実な状態で実行
    '
    'AcceptではなくModifyプロパティの初期化としているのは、Acceptを行った後にModifyされた
    '場合を考慮したときに、この処理が必要と考えてのこと。
    '
    '以下のコントロールは対象内
    '　Ctl_GcColorText / Ctl_GcColorNum / Ctl_GcColorDate / Ctl_GcColorCombo /Ctl_GcCdBox
    '
    '----------------------------------------------------------------------------
    Private Sub InitChildCtrlModified(ParamArray PI_Container() As System.Windows.Forms.Control)

        ' Scans each container in the array in turn. Only the listed editor classes get Modified
        ' reset, and nested Panel or GroupBox containers recurse as a one-element array.
        For i As Integer = 0 To PI_Container.Length - 1
            For Each ctrl As System.Windows.Forms.Control In PI_Container(i).Controls
                Select Case TypeName(ctrl)
                    Case "Ctl_GcColorText"
                        DirectCast(ctrl, Ctl_GcColorText).Modified = False
                    Case "Ctl_GcColorNum"
                        DirectCast(ctrl, Ctl_GcColorNum).Modified = False
                    Case "Ctl_GcColorDate"
                        DirectCast(ctrl, Ctl_GcColorDate).Modified = False
                    Case "Ctl_GcColorCombo"
                        DirectCast(ctrl, Ctl_GcColorCombo).Modified = False
                    Case "Ctl_GcCdBox"
                        DirectCast(ctrl, Ctl_GcCdBox).Modified = False
                    Case "Panel", "GroupBox"
                        If ctrl.HasChildren Then
                            Call InitChildCtrlModified(ctrl)
                        End If
                End Select
            Next
        Next i

    End Sub


    '----------------------------------------------------------------------------
    'OKボタンの状態設定
    '　　数量打鍵変更ではなくOKボタン → 終了押下のみに変更（新システムの共通ルールだが）
    '----------------------------------------------------------------------------
    Private Sub ChangeOkBtnState(ByVal PI_Enabled As Boolean)

        ' Enabling needs both an enabled grid panel and entry mode, while disabling happens
        ' unconditionally. CellUpdateFromEditor calls this after a cell write reports a change.
        If PI_Enabled Then
            If pnlDenpyo_Spd.Enabled _
                    AndAlso m_bCanEdit Then
                If Not Me.btnOk.Enabled Then
                    Me.btnOk.Enabled = True
                End If
            End If
        Else
            Me.btnOk.Enabled = False
        End If
    End Sub

    '機能      :（指定Row / Columnの）イベントエディタを表示し、エディタの内容を
    '           (指定Row / Columnの）セルに連結する共通処理
    '
    '機能説明  :
    '
    'セルからエディタ　又は　アイテムからセルへの転記処理は行われない。
    '
    'Editorのvalidatingイベントにおける、値のチェック処理も行われない
    '
    '上記のように、勘定奉行CSV取込プロジェクト時に新規作成した際に通過した
    '制約よりも大幅に少なくなっている。
    '（無制約から、より制約も強く作成したのだから当たり前か…）
    '----------------------------------------------------------------------------
    Private Sub ShowEditor(ByVal PI_Row As Integer, _
                           ByVal PI_Col As Integer, _
                           Optional PI_EditorFocus As Boolean = True, _
                           Optional PI_AutoSansyo As Boolean = False)

        Dim wkMsg As String = ""

        Try
            ' Records the new current cell before anything else, because SetEditor,
            ' EditorUpdateFromCell and ResizeEditor all read m_curRow and m_curCol. m_curEditor is
            ' cleared so that a cell without an editor leaves nothing stale.
            m_curCol = PI_Col
            m_curRow = PI_Row
            m_curEditor = Nothing

            If PI_EditorFocus = True Then
                Call ShowSetumei("", PI_Row, PI_Col)    'セル移動時に説明文更新処理連鎖
            End If

            ' Negative coordinates skip activation, and SetEditor then also leaves the editor as
            ' Nothing.
            If m_curRow >= 0 AndAlso m_curCol >= 0 Then
                With Me.spd1
                    .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                    .ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                End With
            End If

            ' The order matters. SetEditor picks the control and stores the field index in its
            ' Tag. EditorUpdateFromCell copies the cell value and clears Modified. ResizeEditor
            ' then places the editor over the cell before it is shown.
            Call SetEditor()
            If m_curEditor Is Nothing Then
                ' A cell without an editor still gets its help text, including when PI_EditorFocus
                ' is False and the earlier call was skipped.
                Call ShowSetumei("", PI_Row, PI_Col)
                Exit Try
            End If
            Call EditorUpdateFromCell()
            Call ResizeEditor()

            m_curEditor.Show()
            m_curEditor.BringToFront()
            ' SetSpdFromList passes False because the form is not shown yet during Load. Cell
            ' moves pass True so typing goes straight into the editor.
            If PI_EditorFocus = True Then m_curEditor.Focus()

        Catch ex As Exception
            Dim oSt As New System.Diagnostics.StackTrace()
            wkMsg = ex.Message + vbCrLf & vbCrLf & _
                    oSt.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                    oSt.GetFrame(0).GetMethod.Name
        Finally
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    '----------------------------------------------------------------------------
    '機能      :指定Row / Columnにあったエディタタグを参照して該当するエディタを特定し、
    '           固定配置項目以外は参照先切り替え等の個別処理を行ったのちに、固定配置または
    '           スプレッド外に配置されているエディタと対象スプレッドセルとの間で紐づけを行う
    '           事を目的とする。
    '
    '機能説明  :
    '   Editor.Tagに配列Indexを配置する。
    '----------------------------------------------------------------------------
    Private Sub SetEditor()

        Dim wkMsg As String = ""
        Dim wkFldIdx As Integer
        Dim wkIsEditable As Boolean = False

        Try

            ' Only one kind of cell gets an editor: a KON_TUISEKI_CD cell that
            ' GetCellState_Editable reports as editable, which SpdSetCellState sets for rows with
            ' a return quantity that need tracking. Every other field, and a locked tracking cell,
            ' gives Nothing.
            m_curEditor = Nothing

            If m_curRow < 0 OrElse m_curCol < 0 Then
                Exit Try
            End If

            ' Converts the grid row and column to a fldId ordinal through the layout table, so the
            ' Select below compares it directly with fldId values.
            Call SpdComm2.GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, wkFldIdx)
            wkIsEditable = SpdComm.GetCellState_Editable(spd1_Main, m_curRow, m_curCol)

            Select Case wkFldIdx
                Case fldId.KON_TUISEKI_CD
                    If wkIsEditable Then
                        With txtEditorStr_Nm
                            ' The editor is reconfigured on every use: left aligned, no format, no
                            ' spaces, IME off and side button hidden. Settings from any earlier
                            ' use therefore do not carry over.
                            .MaxLength = 0
                            .ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
                            .Format = ""
                            .AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
                            .ImeMode = System.Windows.Forms.ImeMode.Off
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            .ReadOnly = False
                            m_curEditor = txtEditorStr_Nm
                        End With
                    End If
                Case Else
                    m_curEditor = Nothing
            End Select

            If m_curEditor IsNot Nothing Then
                ' The Tag carries the field index to CellUpdateFromEditor, which refuses to write
                ' when the Tag is not numeric.
                m_curEditor.Tag = wkFldIdx
            End If

        Catch ex As Exception
            Dim oSt As New System.Diagnostics.StackTrace()
            wkMsg = ex.Message + vbCrLf & vbCrLf & _
                    oSt.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                    oSt.GetFrame(0).GetMethod.Name
        Finally
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub
    '
    '----------------------------------------------------------------------------
    Private Sub EditorUpdateFromCell()

        Dim wkMsg As String = ""
        Dim wkFldIdx As Integer
        Dim WK_decm As Decimal
        Dim WK_NumSign As GrapeCity.Win.Editors.ValueSignControl = 0

        Try
            ' Copies the current cell into the editor, chosen by the editor's class name; an
            ' editor of any other class is left untouched. Modified is reset after loading so
            ' CellUpdateFromEditor writes back only text the user changed.
            If m_curEditor Is Nothing Then Exit Try

            Call SpdComm2.GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, wkFldIdx)

            'Editorタイプ別転記制御
            Select Case TypeName(m_curEditor)
                Case "Ctl_GcColorText"
                    With CType(m_curEditor, Ctl_GcColorText)
                        .Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)
                        .Modified = False
                    End With
                Case "Ctl_GcColorNum"
                    ' Numeric editors get a ValueSign of 0 before the decimal read from the cell
                    ' is assigned.
                    WK_decm = SpdComm.GetCellValue_Decimal(spd1_Main, m_curRow, m_curCol)
                    With CType(m_curEditor, Ctl_GcColorNum)
                        .ValueSign = WK_NumSign
                        .Value = WK_decm
                        .Modified = False
                    End With
                Case "Ctl_GcColorDate"
                    With CType(m_curEditor, Ctl_GcColorDate)
                        .Text = SpdComm.GetCellValue_Date(spd1_Main, m_curRow, m_curCol)
                        .Modified = False
                    End With
            End Select

        Catch ex As Exception
            Dim oSt As New System.Diagnostics.StackTrace()
            wkMsg = ex.Message + vbCrLf & vbCrLf & _
                    oSt.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                    oSt.GetFrame(0).GetMethod.Name
        Finally
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub
    Private Sub ResizeEditor()

        Dim r As System.Drawing.Rectangle = Nothing

        ' Repositions the editor over the current cell's rectangle from SpdComm.GetCellRectangle.
        ' It runs after each ShowEditor and whenever scrolling moves the cell. Buttons cover the
        ' whole cell, while other editors are inset.
        If m_curEditor IsNot Nothing Then
            r = SpdComm.GetCellRectangle(spd1, spd1_Main, m_curRow, m_curCol)
            If TypeOf (m_curEditor) Is System.Windows.Forms.Button Then
                With m_curEditor
                    .Width = r.Width
                    .Height = r.Height
                    .Left = r.Left
                    .Top = r.Top
                End With
            Else
                '            0 1 2
                'Textbox      １　　　１　→　幅４　
                'Numbox       ▲　　　１　→　幅４
                'Buttonajust  □　１　１　→　幅３
                'Combobox     ▼　１　１　→　幅３
                'Checkbox     □　１　　　→　幅４
                With m_curEditor
                    ' Other editors sit 2 pixels inside each edge. For example, a cell at Left
                    ' 100, Top 40, 80 wide and 20 high gives an editor at 102, 42 sized 76 by 16.
                    .Width = r.Width - 4
                    .Height = r.Height - 4
                    .Left = r.Left + 2
                    .Top = r.Top + 2
                End With
            End If
        End If


    End Sub
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)

        Dim wkMsg As String = ""

        Try
            ' Commits first, then hides, then optionally returns focus to the grid. m_curEditor is
            ' cleared last so the commit still sees the editor and its Tag. Passing False for
            ' PI_SpdFocus leaves focus where it is.
            If m_curEditor Is Nothing Then Exit Try

            Call CellUpdateFromEditor()
            m_curEditor.Hide()
            If PI_SpdFocus Then spd1.Focus()
            m_curEditor = Nothing

        Catch ex As Exception
            Dim oSt As New System.Diagnostics.StackTrace()
            wkMsg = ex.Message + vbCrLf & vbCrLf & _
                    oSt.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                    oSt.GetFrame(0).GetMethod.Name
        Finally
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub
    '機能      :エディタの内容を該当スプレッドセルに連結する共通処理
    '機能説明  :
    '
    '----------------------------------------------------------------------------
    Private Sub CellUpdateFromEditor(Optional ByVal PI_NewFocusCtl As Control = Nothing)

        Dim wkMsg As String = ""
        Dim wkFld As SpdComm2.gtypSpdFldInfo
        Dim i As Integer
        Dim wkFldIdx As Integer = -1
        Dim wkModified As Boolean = False
        Dim WK_stext As String = ""
        Dim wkFlg_Chk As Boolean = False

        Try
            ' Does nothing without a current editor. The commit path is shared by LeaveCell
            ' through HideEditor, by the grid panel's Leave and by Enter-key moves.
            If m_curEditor Is Nothing Then Exit Try

            ' Moving focus to Cancel and back ends the grid's own edit mode before the value is
            ' written. Focus then returns to the editor, or to PI_NewFocusCtl when the commit was
            ' triggered by focus leaving the panel.
            Me.ActiveControl = Me.btnCancel     'グリッドエディットモード解除
            If PI_NewFocusCtl Is Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = PI_NewFocusCtl
            End If

            ' First grid row of the record that holds the current cell. DanSuu is 1 here, so row 3
            ' gives 3 - (3 Mod 1) = 3, the row itself; the field's Dan offset is added back when
            ' writing.
            i = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)
            ' Without a numeric Tag there is no way to tell which field the editor serves, so the
            ' commit stops with a message rather than writing to a guessed column.
            If IsNumeric(m_curEditor.Tag) Then wkFldIdx = CInt(m_curEditor.Tag)
            If wkFldIdx = -1 Then
                wkMsg = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & vbCrLf _
                      & "m_curEditor.Tag = " & CStr(m_curEditor.Tag)
                Exit Try
            End If

            'Editorタイプ別処理
            Select Case TypeName(m_curEditor)
                Case "Ctl_GcColorText"
                    With CType(m_curEditor, Ctl_GcColorText)
                        wkModified = .Modified
                        ' Leading and trailing spaces are removed before storing, so " A01,A02 "
                        ' is saved as "A01,A02".
                        WK_stext = Trim(.Text)

                    End With
                Case "Ctl_GcColorNum"
                    With CType(m_curEditor, Ctl_GcColorNum)
                        wkModified = .Modified
                        Dim wkDecm As Decimal = .Value.Value
                    End With
                Case "Ctl_GcColorDate"
                    With CType(m_curEditor, Ctl_GcColorDate)
                        wkModified = .Modified
                        If .Value.HasValue Then
                            WK_stext = Trim(.Text)
                        End If
                    End With
                Case "Ctl_GcColorCombo"
                    With CType(m_curEditor, Ctl_GcColorCombo)
                        wkModified = .Modified
                        If .DropDownStyle = ComboBoxStyle.DropDownList Then
                            Dim wkIndex As Integer = .SelectedIndex
                            Dim wkTag As String = CStr(.SelectedItem.Tag)
                            Dim wkItemText As String = .SelectedItem.Text
                        Else
                            WK_stext = Trim(.Text)
                        End If
                    End With
            End Select

            ' An unchanged editor writes nothing, so passing through a cell never rewrites its
            ' value.
            If wkModified = False Then Exit Try '何もしない

            '------------------------------------------------------------------------------------------------------
            'チェックステータス変更も束ねた重要な処理
            If wkFldIdx = fldId.KON_TUISEKI_CD Then

                wkFld = m_SpdInfo.Fld(fldId.KON_TUISEKI_CD)
                ' KON_TUISEKI_CD is the only field written back. The value goes to the record row
                ' plus the field's Dan, and wkFlg_Chk is passed along with it.
                SpdComm.SetCellValue_String(spd1_Main, i + wkFld.Dan, wkFld.Retu, WK_stext, wkFlg_Chk)


            Else
                wkMsg = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & vbCrLf _
                                      & "m_curEditor.Tag = " & CStr(m_curEditor.Tag)
                Exit Try
            End If

            ' If the write reports a change through wkFlg_Chk, OK is offered through
            ' ChangeOkBtnState, which still applies its own panel and mode conditions.
            If wkFlg_Chk = True Then Call ChangeOkBtnState(True)


        Catch ex As Exception
            Dim oSt As New System.Diagnostics.StackTrace()
            wkMsg = ex.Message + vbCrLf & vbCrLf & _
                    oSt.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                    oSt.GetFrame(0).GetMethod.Name
        Finally
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    '----------------------------------------------------------------------------
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        ' Only a control whose name has "Editor" at characters 4 to 9 gets special Tab handling.
        ' txtEditorStr_Nm matches because Mid is 1-based and "txt" fills positions 1 to 3.
        If Mid(Me.ActiveControl.Name, 4, 6) = "Editor" Then
            Select Case keyData
                ' Tab from the editor moves focus to the control after spd1 in tab order rather
                ' than into the grid, and returning True marks the key as handled.
                Case Keys.Tab
                    'エディタがアクティブな場合はスプレッドにタッチ
                    Me.SelectNextControl(spd1, True, True, True, True)
                Case Else
                    Return MyBase.ProcessDialogKey(keyData)
            End Select
        Else    '以外の場合は標準選択ロジック
            Return MyBase.ProcessDialogKey(keyData)
        End If

        Return True

    End Function

    '機能説明  :
    '      カーソル移動によってはロジックを変更する必要が有るかも･･･
    '----------------------------------------------------------------------------
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) As Boolean

        Dim wkErrMsg As String = ""
        Dim wkRow As Integer
        Dim wkCol As Integer

        Try
            ' Keys pressed while a drop-down is open belong to the drop-down, so navigation is
            ' skipped entirely.
            If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Try   'ドロップダウン中のコントロールでのキー操作は無効

            Select Case e.KeyCode
                '----------------------------------------------------------------------------
                '個別制御必要なし
                '----------------------------------------------------------------------------
                Case Keys.Enter
                    ' Plain Enter commits the editor and looks for the next editable, non-skipped
                    ' cell. Enter with Ctrl, Alt or Shift is ignored here.
                    If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                        Call CellUpdateFromEditor()
                        Call SpdComm2.SearchNextCell(m_SpdInfo, Me.spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.NextEditableNoSkip, wkRow, wkCol)
                        ' When the search returns the same cell there is nowhere else to go. The
                        ' key is then left unhandled, except on a Button, so Enter keeps its
                        ' default behaviour on other controls.
                        If wkRow = m_curRow AndAlso wkCol = m_curCol Then
                            'ボタンの場合のみイベントを潰す
                            If TypeOf (sender) Is System.Windows.Forms.Button Then
                                e.Handled = True
                            End If
                            Exit Try 'ENTERボタンの暗黙のボタンクリックを生かすため
                        End If
                        ' Each move first hides, and so commits, the current editor, then
                        ' activates the target cell, and ShowEditor builds the editor there. Every
                        ' arrow branch below follows the same steps.
                        e.Handled = True
                        Call HideEditor()

                        spd1_Main.SetActiveCell(wkRow, wkCol)
                        Call ShowEditor(wkRow, wkCol, True, True)
                    End If

                Case Keys.Up
                    If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                        ' Up stops at row 0 and Down at the last row without searching. A search
                        ' that returns the same cell also leaves the key to the control.
                        If (m_curRow = 0) Then Exit Try
                        Call SpdComm2.SearchNextCell(m_SpdInfo, Me.spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.Up, wkRow, wkCol)
                        If wkRow = m_curRow AndAlso wkCol = m_curCol Then Exit Try
                        e.Handled = True
                        Call HideEditor()

                        spd1_Main.SetActiveCell(wkRow, wkCol)
                        Call ShowEditor(wkRow, wkCol, True)
                    End If

                Case Keys.Down
                    If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                        If m_curRow = spd1_Main.RowCount - 1 Then Exit Try
                        Call SpdComm2.SearchNextCell(m_SpdInfo, Me.spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.Down, wkRow, wkCol)
                        If wkRow = m_curRow AndAlso wkCol = m_curCol Then Exit Try
                        e.Handled = True
                        Call HideEditor()

                        spd1_Main.SetActiveCell(wkRow, wkCol)
                        Call ShowEditor(wkRow, wkCol, True)
                    End If


                Case Keys.Left
                    If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                        If m_curCol = 0 Then Exit Try
                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                ' And binds tighter than OrElse, so Left leaves the cell when the
                                ' box is read-only, or when the caret is at position 0 with
                                ' nothing selected. Otherwise the key just moves the caret. The
                                ' number-box test below is the same condition written the other
                                ' way round.
                                If .ReadOnly OrElse .SelectionStart = 0 And .SelectionLength = 0 Then
                                    '※文字列選択がある場合は、必ずしも左シフトで移動しない
                                Else
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                            With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                If Not .ReadOnly AndAlso Not (.SelectionStart = 0 And .SelectionLength = 0) Then
                                    Exit Try
                                End If
                            End With
                        End If
                        Call SpdComm2.SearchNextCell(m_SpdInfo, Me.spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.Left, wkRow, wkCol)
                        If wkRow = m_curRow AndAlso wkCol = m_curCol Then Exit Try
                        e.Handled = True
                        Call HideEditor()

                        spd1_Main.SetActiveCell(wkRow, wkCol)
                        Call ShowEditor(wkRow, wkCol, True)
                    End If

                Case Keys.Right
                    If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                        ' Right stops at the last displayed column, so the search never reaches
                        ' the hidden columns.
                        If m_curCol = m_SpdInfo.ColCnt_Dsp - 1 Then Exit Try
                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                ' Mirror of the Left test at the end of the text: for the text
                                ' "123" the caret must be at 3 with no selection before Right
                                ' leaves the cell.
                                If .ReadOnly OrElse .SelectionStart = .Text.Length And .SelectionLength = 0 Then
                                    '※文字列選択がある場合は、必ずしも右シフトで移動しない
                                Else
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                            With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                If Not .ReadOnly AndAlso Not (.SelectionStart = .Text.Length And .SelectionLength = 0) Then
                                    Exit Try
                                End If
                            End With
                        End If
                        Call SpdComm2.SearchNextCell(m_SpdInfo, Me.spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.Right, wkRow, wkCol)
                        If wkRow = m_curRow AndAlso wkCol = m_curCol Then Exit Try
                        e.Handled = True
                        Call HideEditor()
                        spd1_Main.SetActiveCell(wkRow, wkCol)
                        Call ShowEditor(wkRow, wkCol, True)
                    End If

            End Select
        Catch ex As Exception
            Dim oSt As New System.Diagnostics.StackTrace()
            wkErrMsg = ex.Message + vbCrLf & vbCrLf & _
                       oSt.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                       oSt.GetFrame(0).GetMethod.Name
        Finally
            If wkErrMsg <> "" Then MessageBox.Show(wkErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        ' The result mirrors e.Handled, so callers can tell whether the key was consumed by a
        ' move.
        Return e.Handled

    End Function
    '説明文表示共通処理
    Private Sub ShowSetumei(ByVal PI_CtrlName As String,
                   Optional ByVal PI_Row As Integer = -1,
                   Optional ByVal PI_Col As Integer = -1)

        Dim wkRetu As Integer
        ' The label is cleared first, so a cell whose field has no case below, such as a hidden
        ' column, shows no text.
        lblSetumei.Text = ""

        Select Case PI_CtrlName
            Case Else
                ' PI_CtrlName is not compared against anything. Every call maps the row and column
                ' to a field index through m_SpdInfo and picks the text from that. The KIKAKU text
                ' uses the same run-time title as the column header.
                Call SpdComm2.GetSpdFldIdx(m_SpdInfo, PI_Row, PI_Col, wkRetu)
                Select Case wkRetu
                    Case fldId.HIN_CD
                        lblSetumei.Text = "【商品コード】" &
                        "構成品の売上明細の商品コードを表示しています"
                    Case fldId.HIN_NM1
                        lblSetumei.Text = "【品名】" &
                        "売上明細の品名を表示しています"
                    Case fldId.KIKAKU
                        lblSetumei.Text = "【" & FK01.gstrKIKAKU_TITLE & "】" &
                        "売上明細の" & FK01.gstrKIKAKU_TITLE & "を表示しています"
                    Case fldId.URI_SUR
                        lblSetumei.Text = "【貸出数】" &
                        "売上明細の売上数量を表示しています"
                    Case fldId.KON_HENK_SUR
                        lblSetumei.Text = "【今回返却数】" &
                        "今回の返却数を表示しています。セット品の返却数×構成数です"
                    Case fldId.Syukka_TUISEKI_CD
                        lblSetumei.Text = "【出荷時追跡番号】" &
                       "出荷検品で読み込んだ追跡番号です。出荷数量が多くすべて表示されない場合は帳票などで確認してください"
                    Case fldId.KON_TUISEKI_CD
                        lblSetumei.Text = "【今回返却追跡番号】" &
                        "追跡番号を使用する商品は返却品の追跡番号をカンマ区切りで入力してください"

                End Select
        End Select

    End Sub
    Private Function SetSpdFromList(
                          ByRef PO_ErrMsg As String) As Integer
        ' Fills the grid from UriReturnModule.g_KouseiHinTmp, one row per list item in list order;
        ' ReadSpdToList relies on this when it writes back by index. It then sets the per-row cell
        ' states and puts the editor on the first editable cell.
        SetSpdFromList = -255
        Try
            PO_ErrMsg = ""

            '----------------------------------------------------------------
            'テーブル行数変更（設定されている既存出荷データ件数分の行を確保）
            Me.spd1_Main.RowCount = 0           'スプレッドの値やスタイルをここでクリアしないと、行を増やした場合の初期スタイル設定がおかしい
            ' Setting RowCount to 0 before the real count discards the existing rows with their
            ' values and styles. Every row then starts from the column defaults set in
            ' SpdInitialize.
            Me.spd1_Main.RowCount = UriReturnModule.g_KouseiHinTmp.Count  '一度値をクリアしないと不具合があります


            With m_SpdInfo

                For i As Integer = 0 To .FldCnt_All - 1
                    ' Resets the state of every row in each field's column. Every field here has
                    ' CanEditAsNewRow False and IsSkip True, so both terms are 0 and each cell
                    ' gets state 0. SpdSetCellState then opens the tracking cells that need input.
                    SpdComm.SetCellState(spd1_Main, 0, .Fld(i).Retu,
                                    spd1_Main.RowCount - 1, .Fld(i).Retu,
                                    CType(CShort(.Fld(i).CanEditAsNewRow) * 1 _
                                        Or CShort(Not .Fld(i).IsSkip) * 2, SpdComm.genmCellState))  '新規行追加時は全項目入力可とする
                Next i


                'スプレッド内容設定
                Dim wkFld As SpdComm2.gtypSpdFldInfo


                ' Writes the visible columns and the hidden Hin_TUISEKI_FL and Henk_TUISEKI_CD
                ' columns for row i; the Dummy column is not written. The tracking flag is
                ' converted to Decimal for storage.
                For i As Integer = 0 To UriReturnModule.g_KouseiHinTmp.Count - 1


                    wkFld = .Fld(fldId.HIN_CD)
                    SpdComm.SetCellValue_String(spd1_Main, i, wkFld.Retu, UriReturnModule.g_KouseiHinTmp(i).HIN_CD)
                    wkFld = .Fld(fldId.HIN_NM1)
                    SpdComm.SetCellValue_String(spd1_Main, i, wkFld.Retu, UriReturnModule.g_KouseiHinTmp(i).HIN_NM1)
                    wkFld = .Fld(fldId.KIKAKU)
                    SpdComm.SetCellValue_String(spd1_Main, i, wkFld.Retu, UriReturnModule.g_KouseiHinTmp(i).KIKAKU)
                    wkFld = .Fld(fldId.URI_SUR)
                    SpdComm.SetCellValue_Decimal(spd1_Main, i, wkFld.Retu, UriReturnModule.g_KouseiHinTmp(i).SUR)
                    wkFld = .Fld(fldId.KON_HENK_SUR)
                    SpdComm.SetCellValue_Decimal(spd1_Main, i, wkFld.Retu, UriReturnModule.g_KouseiHinTmp(i).KON_HENK_SUR)
                    wkFld = .Fld(fldId.Syukka_TUISEKI_CD)
                    SpdComm.SetCellValue_String(spd1_Main, i, wkFld.Retu, UriReturnModule.g_KouseiHinTmp(i).Syukka_TUISEKI_CD)
                    wkFld = .Fld(fldId.KON_TUISEKI_CD)
                    SpdComm.SetCellValue_String(spd1_Main, i, wkFld.Retu, UriReturnModule.g_KouseiHinTmp(i).KON_TUISEKI_CD)
                    wkFld = .Fld(fldId.Hin_TUISEKI_FL)
                    SpdComm.SetCellValue_Decimal(spd1_Main, i, wkFld.Retu, CDec(UriReturnModule.g_KouseiHinTmp(i).Hin_TUISEKI_FL))
                    wkFld = .Fld(fldId.Henk_TUISEKI_CD)
                    SpdComm.SetCellValue_String(spd1_Main, i, wkFld.Retu, UriReturnModule.g_KouseiHinTmp(i).Henk_TUISEKI_CD)

                Next i
            End With
            '----------------------------------------------------------------

            'スプレッド セルの状態を設定（入力可セル検索の前に行う）
            Call SpdSetCellState()

            ' With no rows there is no cell to focus, so the editor setup is skipped and the
            ' function still returns 0.
            If spd1_Main.RowCount > 0 Then
                'フォーカスセルの設定
                '   （選択解除も兼ねる）
                With Me.spd1
                    Dim curRow As Integer = 0
                    Dim curCol As Integer = 0
                    With .ActiveSheet
                        ' The first unfrozen cell is activated first, which also clears any
                        ' selection, before the search for an editable cell.
                        If .FrozenRowCount > 0 Then curRow = .FrozenRowCount
                        If .FrozenColumnCount > 0 Then curCol = .FrozenColumnCount
                        .SetActiveCell(curRow, curCol)
                    End With
                    .ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                End With
                With Me.spd1
                    'フォーカスセルの設定(入力可の先頭行セルを対象とする）
                    'm_curRowは全体列カウントの中での位置となる
                    Call SpdComm2.SearchNextCell(m_SpdInfo,
                                        .ActiveSheet,
                                        0,
                                        0,
                                        SpdComm2.SearchDirection.NextEditableNoSkip,
                                        m_curRow,
                                        m_curCol)
                    ' SearchNextCell starts at (0,0), looks for the next editable, non-skipped
                    ' cell and writes the result straight into m_curRow and m_curCol, which
                    ' ShowEditor below reuses.
                    .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                    .ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                End With
                ' Focus is not given to the editor here because Load has not shown the form yet.
                ' Load focuses the grid afterwards, and spd1_Enter forwards that focus into the
                ' editor.
                Call ShowEditor(m_curRow, m_curCol, False)



            End If

            SetSpdFromList = 0

        Catch ex As Exception
            Dim oSt As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message + vbCrLf & vbCrLf & _
                            oSt.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                            oSt.GetFrame(0).GetMethod.Name
        End Try
    End Function
    '----------------------------------------------------------------------------
    '機能      :決定ボタンイベント本体
    '
    '
    '引数      :なし(COM13の呼出元から共通して使用するため）
    '
    '戻り値    :なし
    '
    '機能説明  : 
    '
    '備考      :
    '           
    '----------------------------------------------------------------------------
    Private Sub SubOkSyori()

        ' Disables the form while ReadSpdToList copies grid values back into the shared list, and
        ' closes with DialogResult OK only if that succeeds. On failure the form is re-enabled,
        ' the message is shown and the form stays open for correction.
        Dim wkMsg As String = ""
        Dim wkCtrl As Control = Nothing
        Dim wkRow As Integer = -1, wkCol As Integer = -1
        Dim closeFlg As Boolean = False

        Try
            '画面制御
            Me.Enabled = False

            ' A non-zero return leaves closeFlg False, so nothing closes. Items before the failing
            ' row may already hold the values copied from the grid.
            If ReadSpdToList(wkMsg) <> 0 Then Exit Try


            '単に戻るフォームがmdiなのか遷移なのかを判定するだけのプロパティ
            closeFlg = True


        Catch ex As Exception
            Dim oSt As New System.Diagnostics.StackTrace()
            wkMsg = ex.Message + vbCrLf & vbCrLf & _
                oSt.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                oSt.GetFrame(0).GetMethod.Name
        Finally
            ' Enabled is restored before the message and before Close, which also ends the wait
            ' cursor through EnabledChanged.
            Me.Enabled = True
            Try
                If wkRow <> -1 Then
                    Call HideEditor(False)
                    spd1.Focus()
                    Call ShowEditor(wkRow, wkCol)
                ElseIf wkCtrl IsNot Nothing AndAlso wkCtrl.Enabled Then
                    wkCtrl.Focus()
                End If
                wkCtrl = Nothing
            Catch ex As Exception
            End Try
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If

            '正常終了
            If closeFlg = True Then
                ' DialogResult OK tells the caller that g_KouseiHinTmp now holds the tracking
                ' numbers typed on this form.
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            End If

        End Try

    End Sub

    '----------------------------------------------------------------------------

    Private Function ReadSpdToList(ByRef PO_ErrMsg As String) As Integer

        ' Writes the tracking numbers typed in the grid back into UriReturnModule.g_KouseiHinTmp,
        ' matching grid row i to list item i.
        ReadSpdToList = -255
        Dim wk_snrsStock As New UriReturnModule.DetailRow
        Try
            PO_ErrMsg = ""

            With m_SpdInfo
                For i As Integer = 0 To UriReturnModule.g_KouseiHinTmp.Count - 1

                    Dim wk_Tuiseki_Fl As Integer
                    Dim wkFlFld As SpdComm2.gtypSpdFldInfo = .Fld(fldId.Hin_TUISEKI_FL)
                    wk_Tuiseki_Fl = SpdComm.GetCellValue_Integer(spd1_Main, i + wkFlFld.Dan, wkFlFld.Retu)

                    ' Only rows whose hidden Hin_TUISEKI_FL cell holds 1 are copied back. Other
                    ' rows keep their list values, whatever their grid cell shows.
                    If wk_Tuiseki_Fl = 1 Then
                        ' The item is read, its KON_TUISEKI_CD replaced and the item stored back
                        ' at index i. The update therefore lands in the list whether DetailRow is
                        ' a structure or a class.
                        wk_snrsStock = UriReturnModule.g_KouseiHinTmp(i)
                        Dim wkFld As SpdComm2.gtypSpdFldInfo = .Fld(fldId.KON_TUISEKI_CD)
                        wk_snrsStock.KON_TUISEKI_CD = (SpdComm.GetCellValue_String(spd1_Main, i, wkFld.Retu))
                        UriReturnModule.g_KouseiHinTmp(i) = wk_snrsStock
                    End If


                Next i
            End With

            ReadSpdToList = 0
        Catch ex As Exception
            Dim oSt As New System.Diagnostics.StackTrace()
            PO_ErrMsg = ex.Message + vbCrLf & vbCrLf & _
                            oSt.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                            oSt.GetFrame(0).GetMethod.Name
        End Try
    End Function

    Private Sub SpdSetCellState()

        ' Decides, row by row, which tracking-number cells are editable. It uses two values
        ' already in the grid: the return quantity and the hidden tracking flag.
        Dim wkMsg As String = ""
        Try
            Dim i As Integer
            Dim wkFldCol As SpdComm2.gtypSpdFldInfo
            Dim wk_TuisekiFL As FKDef.genmTuisekiFl
            Dim wk_Change_Sur As Decimal


            With Me.spd1_Main
                ' This must run after SetSpdFromList has refilled the values and reset every
                ' cell's state.
                For i = 0 To CInt(.RowCount - 1)
                    With m_SpdInfo

                        '今回返却数の取得と0チェック
                        wkFldCol = .Fld(fldId.KON_HENK_SUR)
                        wk_Change_Sur = SpdComm.GetCellValue_Decimal(
                               spd1_Main, i + wkFldCol.Dan, wkFldCol.Retu)

                        '追跡番号の取得（追跡管理されている物なのか）
                        wkFldCol = .Fld(fldId.Hin_TUISEKI_FL)
                        wk_TuisekiFL = CType(SpdComm.GetCellValue_Integer(spd1_Main, i + wkFldCol.Dan, wkFldCol.Retu), FKDef.genmTuisekiFl)


                        ' A non-zero quantity with the flag at Need opens the KON_TUISEKI_CD cell.
                        ' For example, quantity 2 with Need makes it editable. Quantity 2 with any
                        ' other flag leaves the state SetSpdFromList set. Quantity 0 locks the
                        ' cell whatever the flag.
                        If wk_Change_Sur <> 0 Then
                            If wk_TuisekiFL = FKDef.genmTuisekiFl.Need Then
                                'セルは上手く操作できないなら個別に
                                'ここは退避 表示はスプレッド上にされるはずなので基本線違うダイアログを呼ぶ
                                wkFldCol = .Fld(fldId.KON_TUISEKI_CD)
                                SpdComm.SetCellState_Editable(spd1_Main, i + wkFldCol.Dan, wkFldCol.Retu, True)

                            End If
                        Else
                            ' A zero quantity means nothing of this component is being returned,
                            ' so the cell is locked and SetEditor gives it no editor.
                            wkFldCol = .Fld(fldId.KON_TUISEKI_CD)
                            SpdComm.SetCellState_Editable(spd1_Main, i + wkFldCol.Dan, wkFldCol.Retu, False)
                        End If
                    End With
                Next


            End With

        Catch ex As Exception
            Dim oSt As New System.Diagnostics.StackTrace()
            wkMsg = ex.Message + vbCrLf & vbCrLf & _
                    oSt.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                    oSt.GetFrame(0).GetMethod.Name
        Finally
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub
End Class
