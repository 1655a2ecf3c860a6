''' <summary>
''' Shows the return history records (HenkLst) of one purchase entry, g_SirBd(m_nIdx), in a FarPoint
''' Spread grid, lets the user tick a delete check per record, and on OK writes the ticks and
''' recomputed totals back to that entry. The constructor registers named cell styles and builds the
''' column layout in m_SpdInfo. Load then configures the grid, restores the saved window placement
''' and fills the rows from the list. Grid events, key handling and the delete check keep row
''' numbers and the total row current. SubOkSyori copies the ticks into the shared record and closes
''' with DialogResult.OK.
''' </summary>
Public Class FRM_D33_002

#Region " 定数 "
    Private Const C_GAMEN_NAME As String = "仕入返却入力－返却履歴"

    ''' <summary>
    ''' Names of the named styles that SpdMakeNamedStyle registers on spd1 and that SetSpdInfo
    ''' assigns to fields; each must be registered before SpdInitialize applies it to a column.
    ''' </summary>
    Private Const C_STYLENAME_CHK As String = "styChk"
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_MID As String = "styTextMid"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_YMD As String = "styYmd"
    Private Const C_STYLENAME_KIN As String = "styKin"
    Private Const C_STYLENAME_INTEGER As String = "styNum"
    Private Const C_STYLENAME_SUR As String = "stySur"
    Private Const C_STYLENAME_JUR As String = "styJur"
    Private Const C_STYLENAME_TANKA As String = "styTanka"
#End Region

#Region " 列挙定数 "
    ''' <summary>
    ''' Field IDs double as indexes into m_SpdInfo.Fld. Values below Count_Dsp (0 to 2) are shown
    ''' columns, and values from Count_Dsp to Count_All - 1 are hidden ones. Dummy shares the value
    ''' 3 with Count_Dsp, so it is the single hidden field and Count_All is 4, matching FldCnt_Dsp =
    ''' 3 and FldCnt_All = 4 in SetSpdInfo.
    ''' </summary>
    Private Enum fldId
        HENK_YMD = 0
        HENK_SUR
        DelChk

        Count_Dsp
        Dummy = Count_Dsp

        Count_All
    End Enum
#End Region

#Region " メンバー変数 "
    ''' <summary>
    ''' Column layout built by SetSpdInfo and read by SpdInitialize, SetSpdFromList, the cell
    ''' searches in key handling and the delete check logic; it must be filled before any of them
    ''' runs.
    ''' </summary>
    Private m_SpdInfo As SpdComm2.gtypSpdInfo
    ''' <summary>
    ''' Row and column of the cell the editor belongs to, with -1 meaning none. ShowEditor sets
    ''' them, and SetSpdFromList lets SearchNextCell write them directly.
    ''' </summary>
    Private m_curRow As Integer = -1
    Private m_curCol As Integer = -1
    ''' <summary>編集中のエディタコントロール</summary>
    Private m_curEditor As Control = Nothing
    ''' <summary>
    ''' Set by MouseDown and cleared by Enter, EnterCell and LeaveCell; while it is set, spd1_Enter
    ''' does not hand focus to the editor.
    ''' </summary>
    Private m_SpdMouseDownFlg As Boolean = False

    '編集可能フラグ
    Private m_bCanEdit As Boolean = False
    '仕入データのインデックス
    Private m_nIdx As Integer

#End Region

#Region " コンストラクタ "
    ''' <summary>
    ''' Stores the parameters before building styles and layout, because SetSpdInfo reads m_bCanEdit
    ''' to decide whether the delete column may be edited. PI_Idx selects the record in g_SirBd that
    ''' every later list access uses.
    ''' </summary>
    Public Sub New(ByVal PI_CanEdit As Boolean, ByVal PI_Idx As Integer)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        MyBase.New()

        ' InitializeComponent() 呼び出しの後で初期化処理を追加します。
        InitializeComponent()

        Dim strErrMsg As String = ""

        Try
            'パラメータを保持
            m_bCanEdit = PI_CanEdit
            m_nIdx = PI_Idx

            ' スプレッドの属性を設定
            If SpdMakeNamedStyle(strErrMsg) <> 0 Then
                Exit Try
            End If

            ' スプレッドの入力項目情報を設定
            If SetSpdInfo(strErrMsg) <> 0 Then
                Exit Try
            End If

        Catch ex As Exception
            ' StackTrace frame 0 is the method now running, so the message ends with this class
            ' and method name; every Catch in this form builds its message the same way.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            ' Any failure, whether a nonzero return or an exception, shows the message and sets
            ' DialogResult to Abort.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub
#End Region

#Region " フォームロード処理 "
    ''' <summary>
    ''' Steps run in a fixed order: shortcuts, grid setup, window placement, then rows from the
    ''' list. SetSpdFromList needs the column count and styles that SpdInitialize applies.
    ''' bIniSyokiti becomes True only when every step has returned 0.
    ''' </summary>
    Private Sub FRM_D33_002_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim strErrMsg As String = ""
        Dim strTemp As String = ""
        Dim ctlFocus As Control = Nothing
        Dim bIniSyokiti As Boolean = False

        Try
            'フォーム上の全ショートカットキー情報設定
            If SetShortcutsAll(strErrMsg) <> 0 Then
                'エラーがある場合
                Exit Try
            End If

            'スプレッドの初期化処理
            If SpdInitialize(strErrMsg) <> 0 Then
                Exit Try
            End If

            '前回起動時のWindowStateを再現
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strTemp) = 0 AndAlso IsNumeric(strTemp) Then
                Select Case CInt(strTemp)
                    Case FormWindowState.Minimized
                    Case FormWindowState.Maximized
                        Me.WindowState = FormWindowState.Maximized
                    ' For any other state, Left, Top, Width and Height are each restored on their
                    ' own, so a missing or non-numeric key leaves just that value unchanged.
                    Case Else
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strTemp) = 0 AndAlso IsNumeric(strTemp) Then
                            Me.Left = CInt(strTemp)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strTemp) = 0 AndAlso IsNumeric(strTemp) Then
                            Me.Top = CInt(strTemp)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strTemp) = 0 AndAlso IsNumeric(strTemp) Then
                            Me.Width = CInt(strTemp)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strTemp) = 0 AndAlso IsNumeric(strTemp) Then
                            Me.Height = CInt(strTemp)
                        End If

                End Select
            Else
                '中央に表示
                Com09.COM09_LocateForm(Me, Com09.Com09_PosH.Center, Com09.Com09_PosV.Center)
            End If

            'リスト(フォームレベル変数)の内容からスプレッドにセット
            If SetSpdFromList(strErrMsg) <> 0 Then
                Exit Try
            End If

            'ロード終了時にフォーカスをセットすべきコントロールを設定

            ctlFocus = Me.spd1
            '初期データセットは正常終了
            bIniSyokiti = True

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            '初期データセット異常終了のとき
            If Not bIniSyokiti Then
                With Me.pnl1
                    .Enabled = False
                    .Visible = False
                End With
                Me.btnOk.Enabled = False
            End If
            ' Show is called here so that focus can be set during Load. If the chosen control is
            ' missing or disabled, the first tab stop after pnlTitle is selected instead. Errors
            ' in this focus step are ignored.
            Try
                Me.Show()
                If ctlFocus IsNot Nothing AndAlso ctlFocus.Enabled Then
                    ctlFocus.Focus()
                Else
                    Me.SelectNextControl(Me.pnlTitle, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
                ctlFocus = Nothing

            Catch ex As Exception
            End Try

            ' The message box comes after Show so it appears over the visible form rather than
            ' before it.
            If strErrMsg <> "" Then
                Me.Show()
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region " フォーム有効 ChangeEvent "
    ''' <summary>
    ''' SubOkSyori sets Enabled to False while it works, so this handler switches the wait cursor
    ''' and progress animation on and off around that processing.
    ''' </summary>
    Private Sub FRM_D33_002_EnabledChanged(sender As Object, e As System.EventArgs) Handles MyBase.EnabledChanged
        If Me.Enabled Then
            '画面活性時にタイトル部の処理中表示を消して起動時点のカーソルに戻す
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            '画面非活性時にタイトル部の処理中表示を出してカーソルを砂時計型に
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If
    End Sub
#End Region

#Region " フォームshortcut "
    Private Sub FRM_D33_002_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            ' Focus moves to the button before closing or processing, so focus-leave handlers such
            ' as pnlDenpyo_Spd_Leave run first.
            Case Windows.Forms.Keys.Escape  'キャンセルボタンに相当する処理
                If Me.btnCancel.Enabled Then
                    e.Handled = True
                    Me.btnCancel.Focus()
                    Me.Close()
                End If
            ' F5 acts only while OK is enabled, which ChangeOkBtnState allows only in edit mode
            ' with the detail panel enabled.
            Case Windows.Forms.Keys.F5  'ＯＫボタンに相当する処理
                If Me.btnOk.Enabled Then
                    e.Handled = True
                    Me.btnOk.Focus()
                    SubOkSyori()
                End If

        End Select
    End Sub
#End Region

#Region " フォーム閉じるとき "
    ''' <summary>
    ''' Saves the placement that Load restores. In the Maximized state the bounds saved are those of
    ''' the maximized form, but Load does not read them for Maximized. Any exception is swallowed so
    ''' that closing goes on.
    ''' </summary>
    Private Sub FRM_D33_002_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            'WindowState情報の記録
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))
            '画面位置とサイズの記録
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))

        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region " 通常コントロール GotFocusイベント "
    ''' <summary>
    ''' Acts only for a Ctl_GcColorDate that has a value: it selects the two characters starting at
    ''' index 4 of its text.
    ''' </summary>
    Private Sub NrmCtl_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.GotFocus, btnCancel.GotFocus
        If TypeName(sender) = "Ctl_GcColorDate" Then
            With DirectCast(sender, Ctl_GcColorDate)
                If Not IsNothing(.Value) Then
                    .SelectionStart = 4
                    .SelectionLength = 2
                End If
            End With
        End If
    End Sub

#End Region

#Region " Spd ButtonClickedイベント "

    ''' <summary>
    ''' The clicked cell is mapped to a field ID through m_SpdInfo, so the branch depends on the
    ''' field rather than the column number. For the delete check, the row is locked and recolored,
    ''' rows are renumbered, the total is refreshed and OK is enabled; the value GetSpdFldIdx
    ''' returns in intDan is what SpdInput_On_DelChk receives as its row.
    ''' </summary>
    Private Sub spd1_ButtonClicked(sender As System.Object, e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles spd1.ButtonClicked
        Dim intId As Integer
        Dim intDan As Integer

        'ボタンを押したセルの列から項目IDを求めてから分岐
        SpdComm2.GetSpdFldIdx(m_SpdInfo, e.Row, e.Column, intId, intDan)
        Select Case intId
            Case fldId.DelChk
                '削除チェックボックス
                SpdInput_On_DelChk(intDan)
                'OKボタンの状態を設定
                ChangeOkBtnState(True)
            Case Else
        End Select

    End Sub
#End Region

#Region " Spd TextBoxエディタ GotFocusイベント "
    ''' <summary>
    ''' Applies the same selection rule as NrmCtl_GotFocus. It has no Handles clause, so it acts
    ''' only on controls it is attached to with AddHandler.
    ''' </summary>
    Private Sub txtEditor_GotFocus(sender As Object, e As System.EventArgs)
        If TypeName(sender) = "Ctl_GcColorDate" Then
            With DirectCast(sender, Ctl_GcColorDate)
                If Not IsNothing(.Value) Then
                    .SelectionStart = 4
                    .SelectionLength = 2
                End If
            End With
        End If
    End Sub
#End Region

#Region " Spd Enterイベント "
    Private Sub spd1_Enter(sender As System.Object, e As System.EventArgs) Handles spd1.Enter
        '表示中のエディタがある場合に次の処理をする
        '　エディタにフォーカスセット
        '　　　　　　　　 ↑
        '　　　　マウスでのスプレッドセルクリックの場合はこの処理を無効にすることによって
        '　　　　クリックイベントでフォーカスセットされたエディタではなくスプレッドセルの状態を表示する

        If m_SpdMouseDownFlg = False AndAlso m_curEditor IsNot Nothing AndAlso m_curEditor.Visible AndAlso m_curEditor.Enabled Then
            m_curEditor.Focus()
        End If
        m_SpdMouseDownFlg = False   'マウスフラグ初期化
    End Sub

#End Region

#Region " Spd LeftChangeイベント "
    Private Sub spd1_LeftChange(sender As Object, e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spd1.LeftChange
        'エディタのサイズを再調整
        If m_curEditor IsNot Nothing AndAlso m_curCol >= Me.spd1_Main.FrozenColumnCount Then
            ResizeEditor()
        End If
    End Sub
#End Region

#Region " Spd TopChangeイベント "
    Private Sub spd1_TopChange(sender As Object, e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spd1.TopChange
        'エディタのサイズを再調整
        If m_curEditor IsNot Nothing AndAlso m_curRow >= Me.spd1_Main.FrozenRowCount Then
            ResizeEditor()
        End If
    End Sub
#End Region

#Region " Spd EnterCellイベント "
    Private Sub spd1_EnterCell(sender As Object, e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spd1.EnterCell
        'エディタ表示処理
        m_SpdMouseDownFlg = False
        ' Entering a cell shows its editor with focus; leaving a cell goes through HideEditor,
        ' which reads the editor back before hiding it.
        ShowEditor(e.Row, e.Column)
    End Sub
#End Region

#Region " Spd LeaveCellイベント "
    Private Sub spd1_LeaveCell(sender As Object, e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spd1.LeaveCell
        'エディタ非表示処理
        m_SpdMouseDownFlg = False
        HideEditor()
    End Sub
#End Region

#Region " Spd MouseDownイベント "
    Private Sub spd1_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles spd1.MouseDown
        'マウスならMouseDownがEnterCellより先に起こるのでフラグを立てる
        m_SpdMouseDownFlg = True
    End Sub
#End Region

#Region " Spd KeyDownイベント "
    Private Sub spd1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles spd1.KeyDown
        ' All Enter and arrow navigation inside the grid goes through FncItiranKeyDown, which
        ' returns whether it consumed the key.
        FncItiranKeyDown(sender, e)
    End Sub
#End Region

#Region " LeaveCellイベント "
    ''' <summary>
    ''' Passing ActiveControl makes CellUpdateFromEditor end with that control active rather than
    ''' the editor.
    ''' </summary>
    Private Sub pnlDenpyo_Spd_Leave(sender As Object, e As System.EventArgs) Handles pnlDenpyo_Spd.Leave
        'エディタデータのアップデート
        CellUpdateFromEditor(Me.ActiveControl)
    End Sub
#End Region

#Region " ＯＫボタンクリック "
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        SubOkSyori()
    End Sub
#End Region

#Region " キャンセルボタンクリック "
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closing here writes nothing back to g_SirBd; only SubOkSyori changes the shared record.
        Me.Close()
    End Sub
#End Region

#Region " スプレッドの名前付スタイルの設定 "
    ''' <summary>
    ''' Registers every named style on spd1 in turn. The function name serves as the running status,
    ''' and the first nonzero result leaves through Exit Try. The last line overwrites it with
    ''' RtnSts, so the caller gets 0 only when every style was added and -255 otherwise, with
    ''' PO_ErrMsg taken from the failing call or the exception.
    ''' </summary>
    Private Function SpdMakeNamedStyle(ByRef PO_ErrMsg As String) As Integer
        Dim RtnSts As Integer = -255

        Try
            PO_ErrMsg = ""

            SpdMakeNamedStyle = SpdComm.AddNamedStyle_CheckBox(Me.spd1, C_STYLENAME_CHK, PO_ErrMsg, False, _
                              FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center)
            If SpdMakeNamedStyle <> 0 Then
                Exit Try
            End If

            SpdMakeNamedStyle = SpdComm.AddNamedStyle_Text(Me.spd1, C_STYLENAME_TEXT, PO_ErrMsg, 255, True, _
                              FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center)
            If SpdMakeNamedStyle <> 0 Then
                Exit Try
            End If

            SpdMakeNamedStyle = SpdComm.AddNamedStyle_Text(Me.spd1, C_STYLENAME_TEXT_MID, PO_ErrMsg, 255, True, _
                              FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center)
            If SpdMakeNamedStyle <> 0 Then
                Exit Try
            End If

            SpdMakeNamedStyle = SpdComm.AddNamedStyle_Text(Me.spd1, C_STYLENAME_TEXT_RIGHT, PO_ErrMsg, 255, True, _
                              FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center)
            If SpdMakeNamedStyle <> 0 Then
                Exit Try
            End If

            SpdMakeNamedStyle = SpdComm.AddNamedStyle_DateTime(Me.spd1, C_STYLENAME_YMD, PO_ErrMsg, FarPoint.Win.Spread.CellType.DateTimeFormat.LongDate, True, _
                              FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center)
            If SpdMakeNamedStyle <> 0 Then
                Exit Try
            End If

            '金額型はリーディングゼロ表示
            SpdMakeNamedStyle = SpdComm.AddNamedStyle_Currency(Me.spd1, C_STYLENAME_KIN, 0, -99999999999, 99999999999, True, PO_ErrMsg, True, True, True, _
                              FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes)

            If SpdMakeNamedStyle <> 0 Then
                Exit Try
            End If

            '3桁カンマ編集をしないバージョンの名前付スタイルを追加
            SpdMakeNamedStyle = SpdComm.AddNamedStyle_Currency(Me.spd1, C_STYLENAME_INTEGER, 0, -999999999, 999999999, False, PO_ErrMsg, True, True, True, _
                              FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes)

            If SpdMakeNamedStyle <> 0 Then
                Exit Try
            End If

            '数量型の名前付スタイルを追加
            SpdMakeNamedStyle = SpdComm.AddNamedStyle_Currency(Me.spd1, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, -9999999, 9999999, True, PO_ErrMsg, True, True, True, _
                              FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes)


            If SpdMakeNamedStyle <> 0 Then
                Exit Try
            End If

            '重量型の名前付スタイルを追加
            SpdMakeNamedStyle = SpdComm.AddNamedStyle_Currency(Me.spd1, C_STYLENAME_JUR, FK01.gKetaJUR_SYOSU_DISP, -9999999, 9999999, True, PO_ErrMsg, True, True, True, _
                              FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes)


            If SpdMakeNamedStyle <> 0 Then
                Exit Try
            End If

            '単価型の名前付スタイルを追加
            SpdMakeNamedStyle = SpdComm.AddNamedStyle_Currency(Me.spd1, C_STYLENAME_TANKA, FK01.gKetaTANKA_SYOSU_DISP, -999999999, 999999999, True, PO_ErrMsg, True, True, True, _
                              FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes)


            If SpdMakeNamedStyle <> 0 Then
                Exit Try
            End If

            RtnSts = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

        SpdMakeNamedStyle = RtnSts
    End Function
#End Region

#Region " スプレッド入力項目情報の設定 "
    ''' <summary>
    ''' Builds m_SpdInfo with one grid row per record (DanSuu 1), placing the shown fields by Retu
    ''' and the hidden fields after them. ColCnt_Dsp ends as the column just past the rightmost
    ''' shown field, and ColCnt_All as the total column count that SpdInitialize creates.
    ''' </summary>
    Private Function SetSpdInfo(ByRef PO_ErrMsg As String) As Integer
        Dim RtnSts As Integer = -255

        Try
            PO_ErrMsg = ""


            'このスプレッドは1行に複数項目を表示する
            '　表示項目→表示するために必要な列を数える → ColCnt_Dsp
            '　全項目→必要な列と、非表示のIDには参加するがIDの格納だけしておく隠し列を
            '　　　　　含めて数える                      → ColCnt_All
            '　　　最初に全項目のうち表示必要な項目を効率的に並べる
            '　　　必要列と隠し列との境目＝ColCnt_Dspは右隣の非表示列の列番号と等しい
            '　　　というルールで並べる


            '項目数を仮設定
            With m_SpdInfo
                .DanSuu = 1             'すべて１段構成
                .ColCnt_Dsp = 0
                .ColCnt_All = 0
                .FldCnt_Dsp = 3         '表示列数を設定
                .FldCnt_All = 4         '全列数を設定

                ' Fld has FldCnt_All entries, indexed directly by the fldId values 0 to 3.
                .Fld = New SpdComm2.gtypSpdFldInfo(.FldCnt_All - 1) {}
                .BlankCellStyleNm = C_STYLENAME_TEXT
                .BlankCellValue = ""

                '表示列を設定
                Dim i As Integer = 0
                For i = 0 To fldId.Count_Dsp - 1
                    With m_SpdInfo.Fld(i)
                        .Initialize()
                        .Nm = CType(i, fldId).ToString
                        .Dan = 0
                        .IsDisp = True
                        ' IsSkip stays True for every field except DelChk. SetSpdFromList turns
                        ' Not IsSkip into the Editable cell state, so only the delete column is
                        ' marked editable.
                        .IsSkip = True
                        .CanEditAsNewRow = False

                        Select Case i
                            Case fldId.HENK_YMD  '返却日 
                                .Retu = 0
                                .CellStyleNm = C_STYLENAME_YMD
                                .ValueAsNewRow = ""
                            Case fldId.HENK_SUR  '返却数
                                .Retu = 1
                                .CellStyleNm = C_STYLENAME_SUR
                                .ValueAsNewRow = 0
                            Case fldId.DelChk    '削除
                                .Retu = 2
                                .CellStyleNm = C_STYLENAME_CHK
                                .ValueAsNewRow = False
                                .IsSkip = False
                                ' This reads m_bCanEdit, which is why the constructor stores the
                                ' parameter before calling SetSpdInfo.
                                .CanEditAsNewRow = m_bCanEdit
                            Case Else
                                ' Reached only if fldId gains a shown value that has no case here;
                                ' Exit Try then leaves RtnSts at -255.
                                PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf & "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                                Exit Try
                        End Select
                        ' Tracks the rightmost column in use. For example, with a ColSpan of 1,
                        ' the DelChk field at Retu 2 raises ColCnt_Dsp and ColCnt_All to 3.
                        If .Retu + .ColSpan > m_SpdInfo.ColCnt_Dsp Then
                            m_SpdInfo.ColCnt_Dsp = .Retu + .ColSpan
                            m_SpdInfo.ColCnt_All = .Retu + .ColSpan
                        End If
                    End With
                Next i

                '非表示列を設定
                Dim cntHidden As Integer = m_SpdInfo.ColCnt_Dsp - 1
                For i = fldId.Count_Dsp To fldId.Count_All - 1
                    cntHidden += 1

                    With m_SpdInfo.Fld(i)
                        .Initialize()
                        .Nm = CType(i, fldId).ToString
                        .Retu = cntHidden
                        .Dan = 0
                        .IsDisp = False
                        .IsSkip = True
                        .CanEditAsNewRow = False

                        Select Case i
                            Case fldId.Dummy 'ゴミ
                                .CellStyleNm = C_STYLENAME_INTEGER
                                .ValueAsNewRow = 0
                            Case Else
                                PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbCrLf & "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                                Exit Try
                        End Select

                        If .Retu + 1 > m_SpdInfo.ColCnt_All Then
                            m_SpdInfo.ColCnt_All = .Retu + 1
                        End If
                    End With
                Next i
            End With

            RtnSts = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

        SetSpdInfo = RtnSts
    End Function
#End Region

#Region " フォーム上の全ショートカットキー情報設定 "
    ''' <summary>
    ''' Passes an empty exclusion list, so CtlDef.SetShortcuts leaves out no control by name. The
    ''' result stays -255 unless the call finishes without an exception.
    ''' </summary>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        SetShortcutsAll = -255

        Dim aryCtlNmNotSet As New List(Of String)

        Try
            PO_ErrMsg = ""

            'このコントロールのみショートカットキー設定からはずす場合、コントロール名を
            'aryCtlNmNotSetに追加する
            aryCtlNmNotSet.Clear()

            CtlDef.SetShortcuts(Me, Me.GcShortcut1, aryCtlNmNotSet.ToArray, False)

            SetShortcutsAll = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

    End Function
#End Region

#Region " スプレッドの初期化処理 "
    ''' <summary>
    ''' Sets grid behavior and then the column layout from m_SpdInfo. It must run after SetSpdInfo,
    ''' because ColumnCount and each column's style and lock come from that layout.
    ''' </summary>
    Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer
        Dim RtnSts As Integer = -255

        Try
            PO_ErrMsg = ""

            'スプレッド初期化処理---------------------------------------------------------------------------------------------start
            With Me.spd1
                'タブ非表示
                .TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
                '画面サイズ可変
                .Dock = DockStyle.Fill
                'フォーカスインジケータ
                SpdComm.SetFocusIndicator(Me.spd1)
                'キーマップを変更
                SpdComm.ChangeInputmap(Me.spd1)
                '選択ブロックオプションなし
                .SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None

                'シート設定
                With Me.spd1_Main
                    '参照形式
                    .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
                    '複数選択禁止
                    .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                    .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
                    .OperationMode = FarPoint.Win.Spread.OperationMode.Normal

                    'デザイナからコード化する
                    .Columns(-1).Resizable = False
                    .RowHeader.Columns(-1).Resizable = False
                    .Rows.Default.Height = 20.0!
                    .Rows(-1).Resizable = False
                    .ColumnHeader.Rows(-1).Resizable = False

                    .ColumnCount = m_SpdInfo.ColCnt_All
                    ' Columns ColCnt_Dsp to ColCnt_All - 1 are hidden; with the layout above that
                    ' is the Dummy column alone.
                    .Columns(m_SpdInfo.ColCnt_Dsp, m_SpdInfo.ColCnt_All - 1).Visible = False

                    For i As Integer = 0 To m_SpdInfo.FldCnt_All - 1
                        With m_SpdInfo.Fld(i)
                            Me.spd1_Main.Columns(.Retu).StyleName = .CellStyleNm
                            ' Only columns with the checkbox style stay unlocked; with the layout
                            ' above that is column 2, the delete check.
                            Me.spd1_Main.Columns(.Retu).Locked = (.CellStyleNm <> C_STYLENAME_CHK)
                        End With
                    Next
                End With
            End With
            'スプレッド初期化処理---------------------------------------------------------------------------------------------end

            RtnSts = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

        SpdInitialize = RtnSts
    End Function
#End Region

#Region " コントロール群のEnabledを設定 "
    ''' <summary>
    ''' Walks the container recursively. The listed input controls and Buttons get the given Enabled
    ''' value, Panels and GroupBoxes are descended into, and every other control type, the grid
    ''' included, is left as it is.
    ''' </summary>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, ByVal PI_ChildEnabled As Boolean)
        For Each ctl As Control In PI_Container.Controls
            Select Case TypeName(ctl)
                Case "Ctl_GcColorText", "Ctl_GcColorNum", "Ctl_GcColorDate", _
                     "Ctl_GcColorCombo", "Ctl_GcCdBox", _
                     "Ctl_ColorCheck", "Ctl_ColorRadio", "Button"
                    ctl.Enabled = PI_ChildEnabled
                Case "Panel", "GroupBox"
                    If ctl.HasChildren Then
                        SetChildCtrlEnabled(ctl, PI_ChildEnabled)
                    End If
            End Select
        Next
    End Sub
#End Region

#Region " コントロール群のModifiedプロパティ設定 "
    ''' <summary>
    ''' Clears Modified on the listed editor types in each given container and, through nested
    ''' Panels and GroupBoxes, in their descendants, so later Modified checks see only changes made
    ''' after this call.
    ''' </summary>
    Private Sub InitChildCtrlModified(ByVal ParamArray PI_Container() As Control)
        For i As Integer = 0 To PI_Container.Length - 1
            For Each ctl As Control In PI_Container(i).Controls
                Select Case TypeName(ctl)
                    Case "Ctl_GcColorText"
                        DirectCast(ctl, Ctl_GcColorText).Modified = False
                    Case "Ctl_GcColorNum"
                        DirectCast(ctl, Ctl_GcColorNum).Modified = False
                    Case "Ctl_GcColorDate"
                        DirectCast(ctl, Ctl_GcColorDate).Modified = False
                    Case "Ctl_GcColorCombo"
                        DirectCast(ctl, Ctl_GcColorCombo).Modified = False
                    Case "Ctl_GcCdBox"
                        DirectCast(ctl, Ctl_GcCdBox).Modified = False
                    Case "Panel", "GroupBox"
                        If ctl.HasChildren Then
                            InitChildCtrlModified(ctl)
                        End If
                End Select
            Next
        Next
    End Sub
#End Region

#Region " ＯＫボタンの状態を設定 "
    ''' <summary>
    ''' True enables OK only when the detail panel is enabled, the form is in edit mode and OK is
    ''' currently off; False always disables it.
    ''' </summary>
    Private Sub ChangeOkBtnState(ByVal PI_Enabled As Boolean)
        If PI_Enabled Then
            '明細スプレッドがEnabled = True、かつ編集可
            If pnlDenpyo_Spd.Enabled AndAlso m_bCanEdit AndAlso btnOk.Enabled = False Then
                btnOk.Enabled = True
            End If

            '明細スプレッドのEnabledプロパティがFalseとなっている場合でもボタンのEnabled=Falseは保留
            '　→　スプレッドのEnabledプロパティ設定はスプレッド全体でOK制御をかけたいときにだけ行うルール
            '　（セルごとの編集可否設定で対処できる場合はスプレッドのEnabledは操作しない）

        Else
            '非活性にする場合は常に非活性にする
            btnOk.Enabled = False

        End If

    End Sub
#End Region

#Region " エディタを表示 "
    ''' <summary>
    ''' Records the target cell, makes it active and scrolls it into view, then lets SetEditor
    ''' choose an overlay editor. When m_curEditor stays Nothing, the grid's own cell handles input
    ''' and the method stops. Otherwise the editor is loaded from the cell, fitted over it and
    ''' shown, taking focus unless PI_EditorFocus is False, as in SetSpdFromList.
    ''' </summary>
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer, _
                               Optional ByVal PI_EditorFocus As Boolean = True, _
                               Optional ByVal PI_AutoSansyo As Boolean = False)
        Dim ErrMsg As String = ""

        Try
            'セル位置を内部変数に格納し、表示中のエディタを初期化する
            m_curCol = PI_Col           'セル列インデックス格納
            m_curRow = PI_Row           'セル行インデックス格納
            ' Clearing it here means a failure in SetEditor cannot leave the previous cell's
            ' editor in place.
            m_curEditor = Nothing       '表示中のエディタコントロール格納用変数を初期化

            ' Negative indexes, such as the initial -1 values, skip SetActiveCell so that no
            ' invalid cell is activated.
            If m_curRow >= 0 AndAlso m_curCol >= 0 Then
                With spd1
                    .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                    .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
                End With
            End If

            'エディタコントロール選択
            SetEditor()

            '対象セルのエディタが標準エディタ以外であればここで終了
            If m_curEditor Is Nothing Then
                Exit Try
            End If

            'セル内容→エディタに反映
            EditorUpdateFromCell()

            'エディタのサイズをセルに合わせる
            ResizeEditor()

            'エディタを表示
            m_curEditor.Show()
            m_curEditor.BringToFront()

            'エディタにフォーカスセット
            If PI_EditorFocus Then m_curEditor.Focus()

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region " SetEditor "
    ''' <summary>
    ''' Decides the overlay editor from whether SpdComm reports the cell as editable. The field ID
    ''' from GetSpdFldIdx is stored in the editor's Tag so that CellUpdateFromEditor can map the
    ''' editor back to its field.
    ''' </summary>
    Private Sub SetEditor()
        Dim ErrMsg As String = ""
        Dim intId As Integer = -1

        Try
            '対象セルに応じたエディタコントロールの選択
            If m_curRow >= 0 AndAlso m_curCol >= 0 AndAlso SpdComm.GetCellState_Editable(Me.spd1_Main, m_curRow, m_curCol) Then

                '編集可能セルの場合

                'ここに記述することで入力可能なセルそれぞれに入力チェックをかけることが可能になる

                'セルの列から項目IDを求める
                SpdComm2.GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, intId, 0)
                m_curEditor = Nothing


            Else
                '対象セルのエディタが標準エディタ（通常のテキストボックス）のケース
                '表示中コントロール未設定状態でSetActiveCellイベントが発生する可能性があるため
                m_curEditor = Nothing

            End If

            'エディタコントロールにセルの位置情報（項目ID）をセット
            '　（セル位置とエディタコントロールとを関連付ける）
            If m_curEditor IsNot Nothing Then
                m_curEditor.Tag = intId
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region " EditorUpdateFromCell "
    ''' <summary>
    ''' Copies the current cell's value into the editor according to its control type: text as a
    ''' string, numbers as a Decimal with no sign control, dates as text. Modified is reset after
    ''' each load, so CellUpdateFromEditor reports only changes the user makes.
    ''' </summary>
    Private Sub EditorUpdateFromCell()
        Dim ErrMsg As String = ""
        Dim intId As Integer

        Dim kin As Decimal
        Dim vsign As GrapeCity.Win.Editors.ValueSignControl = GrapeCity.Win.Editors.ValueSignControl.None

        Dim strTemp As String

        Try
            ' There is nothing to load when no overlay editor is active.
            If m_curEditor Is Nothing Then Exit Try

            'セルの列から項目IDを求める
            SpdComm2.GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, intId, 0)

            Select Case TypeName(m_curEditor)

                Case "Ctl_GcColorText"
                    With DirectCast(m_curEditor, Ctl_GcColorText)
                        strTemp = SpdComm.GetCellValue_String(Me.spd1_Main, m_curRow, m_curCol)
                        .Text = strTemp
                        .Modified = False
                    End With

                Case "Ctl_GcColorNum"
                    kin = SpdComm.GetCellValue_Decimal(Me.spd1_Main, m_curRow, m_curCol)
                    vsign = GrapeCity.Win.Editors.ValueSignControl.None
                    With DirectCast(m_curEditor, Ctl_GcColorNum)
                        .ValueSign = vsign
                        .Value = kin
                        .Modified = False
                    End With

                Case "Ctl_GcColorDate"
                    With DirectCast(m_curEditor, Ctl_GcColorDate)
                        strTemp = SpdComm.GetCellValue_Date(Me.spd1_Main, m_curRow, m_curCol)
                        .Text = strTemp
                        .Modified = False
                    End With

            End Select


        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region " エディタコントロールのサイズ合わせ "
    ''' <summary>
    ''' Places the editor over the current cell using the rectangle from SpdComm.GetCellRectangle. A
    ''' Button fills the cell, while other editors sit 2 pixels inside each edge; for example, a 100
    ''' by 20 cell at (10, 40) gives a 96 by 16 editor at (12, 42).
    ''' </summary>
    Private Sub ResizeEditor()
        Dim rect As New Rectangle
        If m_curEditor IsNot Nothing Then
            rect = SpdComm.GetCellRectangle(Me.spd1, Me.spd1_Main, m_curRow, m_curCol)

            If TypeOf m_curEditor Is Button Then
                '通常のコントロール（大きさは常にセルに合わせる）
                With m_curEditor
                    .Width = rect.Width
                    .Height = rect.Height
                    .Left = rect.Left
                    .Top = rect.Top
                End With
            Else
                'GrapeCity
                With m_curEditor
                    .Width = rect.Width - 4
                    .Height = rect.Height - 4
                    .Left = rect.Left + 2
                    .Top = rect.Top + 2
                End With
            End If
        End If
    End Sub
#End Region

#Region " エディタを隠す "
    ''' <summary>
    ''' Reads the editor back through CellUpdateFromEditor before hiding it, so the order must stay:
    ''' update, hide, refocus the grid, then clear m_curEditor. SubOkSyori passes False so that it
    ''' can place focus itself.
    ''' </summary>
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)
        Dim ErrMsg As String = ""

        Try
            If m_curEditor Is Nothing Then Exit Try
            'エディタ→セルに反映
            CellUpdateFromEditor()
            'エディタコントロール非表示
            m_curEditor.Hide()

            If PI_SpdFocus Then
                'スプレッドにフォーカス
                spd1.Focus()
            End If

            ' Cleared last because CellUpdateFromEditor still needs m_curEditor and its Tag during
            ' the steps above.
            m_curEditor = Nothing
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region " CellUpdateFromEditor "
    ''' <summary>
    ''' Reads the active overlay editor's value by control type after confirming that its Tag holds
    ''' a field ID. An unmodified editor leaves without a message. PI_NewFocusCtl decides which
    ''' control is active at the end: the editor itself when the argument is omitted, otherwise the
    ''' given control.
    ''' </summary>
    Private Sub CellUpdateFromEditor(Optional ByVal PI_NewFocusCtl As Control = Nothing)
        Dim ErrMsg As String = ""
        Dim mId As Integer = -1 'ロジック内部用カレントセル列Id退避領域

        'Modified状態
        Dim blnModified As Boolean = False
        Dim blnSpd As Boolean = False

        Try

            If m_curEditor Is Nothing Then Exit Try 'エディタが設定されていない場合
            'フォーカスを一度ボタンに移動するイベントをここでトラップするためNothing指定でこの関数を呼ぶケースと
            '自コントロールが指定されるチェック処理のケースと分岐
            Me.ActiveControl = Me.btnCancel
            If PI_NewFocusCtl Is Nothing Then
                'ActiveControlをグリッドエディタに戻す
                Me.ActiveControl = m_curEditor
            Else
                '移動先へ（自コントロールかもしれない）
                Me.ActiveControl = PI_NewFocusCtl
            End If

            ' SetEditor sets the Tag. A missing or non-numeric Tag keeps mId at -1 and produces
            ' the message below.
            If IsNumeric(m_curEditor.Tag) Then
                'エディタに設定されたタグから項目ID復元
                mId = CInt(m_curEditor.Tag)
            End If

            If mId = -1 Then
                ErrMsg = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & vbCrLf _
                      & "m_curEditor.Tag = " & CStr(m_curEditor.Tag)
                Exit Try
            End If

            Select Case TypeName(m_curEditor)
                Case "Ctl_GcColorText"
                    With DirectCast(m_curEditor, Ctl_GcColorText)
                        blnModified = .Modified
                        Trim(.Text)
                    End With

                ' An empty number editor has a Value of Nothing; reading .Value of that empty
                ' Nullable throws InvalidOperationException, which the Catch turns into a message
                ' box.
                Case "Ctl_GcColorNum"
                    With DirectCast(m_curEditor, Ctl_GcColorNum)
                        blnModified = .Modified
                        Dim WD_0000_SUR_D As System.Nullable(Of Decimal) = .Value
                        Dim WD_0000_SUR As Decimal = WD_0000_SUR_D.Value
                    End With

                Case "Ctl_GcColorDate"
                    With DirectCast(m_curEditor, Ctl_GcColorDate)
                        blnModified = .Modified
                        Dim WD_NOUKAYMD_D As System.Nullable(Of DateTime) = .Value
                        If WD_NOUKAYMD_D IsNot Nothing Then
                            Trim(.Text)
                        End If
                    End With

                Case "Ctl_GcColorCombo"
                    With DirectCast(m_curEditor, Ctl_GcColorCombo)
                        blnModified = .Modified

                        ' In DropDownList mode the selected index, the item's Tag and its text are
                        ' read; otherwise the typed text is used.
                        If (.DropDownStyle = ComboBoxStyle.DropDownList) Then
                            Dim iRet As Integer = .SelectedIndex
                            Dim sRet2 As String = CStr(.SelectedItem.Tag)
                            Dim sRet1 As String = .SelectedItem.Text
                        Else
                            Trim(.Text)
                        End If
                    End With
            End Select
            ' An editor the user did not change ends here with no message.
            If blnModified = False Then
                Exit Try
            End If

            ErrMsg = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & vbCrLf _
                & "m_curEditor.Tag = " & CStr(m_curEditor.Tag)

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region " キー制御関連 "

#Region " ProcessDialogKey制御 "
    ''' <summary>
    ''' Intercepts Tab while an editor has focus. Mid(Name, 4, 6) tests characters 4 to 9 of the
    ''' control's name, so a name such as txtEditor1 matches. Tab then moves to the next tab stop
    ''' after spd1 instead of staying in the grid; every other key and control gets the default
    ''' handling.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If Mid(Me.ActiveControl.Name, 4, 6) = "Editor" Then
            If keyData = Windows.Forms.Keys.Tab Then
                Me.SelectNextControl(spd1, True, True, True, True)
                Return True

            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If

        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function
#End Region

#Region " スプレッド一覧用キー制御 "
    ''' <summary>
    ''' Handles Enter and the unmodified arrow keys for the grid. Each move reads back and hides the
    ''' current editor, sets the new active cell, shows its editor and marks the key handled so the
    ''' grid does not move as well. Keys with Ctrl, Alt or Shift, and any key while a dropdown is
    ''' open, keep the default handling. The return value is e.Handled, assigned in Finally so that
    ''' it also holds after Exit Try.
    ''' </summary>
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) As Boolean
        Dim ErrMsg As String = ""
        Dim tmpRow As Integer
        Dim tmpCol As Integer

        Try
            If Not CtlDef.GetCustomControlIsDroppedDown(sender) Then
                Select Case e.KeyCode
                    Case Windows.Forms.Keys.Enter     'Enter
                        If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                            '一旦エディタの値を内部的に反映（もし表示中エディタ無しならなにもしない→ロジック簡素化）
                            CellUpdateFromEditor()

                            '移動先特定
                            SpdComm2.SearchNextCell(m_SpdInfo, Me.spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.NextEditableNoSkip, tmpRow, tmpCol)
                            If tmpRow = m_curRow AndAlso tmpCol = m_curCol Then

                                'Enterでフォーカス移動しない場合
                                If TypeOf sender Is System.Windows.Forms.Button Then
                                    ' Without a target, e.Handled is set only for a Button sender,
                                    ' so that Enter does not also trigger the default button;
                                    ' other senders keep default handling.
                                    e.Handled = True    'しないとデフォルトボタンのイベントが発生する
                                End If
                            Else
                                e.Handled = True
                                HideEditor()
                                Me.spd1_Main.SetActiveCell(tmpRow, tmpCol)
                                ' Only Enter passes True for PI_AutoSansyo; the arrow moves use
                                ' the default False.
                                ShowEditor(tmpRow, tmpCol, True, True)
                            End If
                        End If

                    Case Windows.Forms.Keys.Up       'Upキー
                        If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                            If m_curRow = 0 Then
                                '移動元がスプレッドの最上位行の場合何もしない
                            Else
                                '移動先を探す
                                SpdComm2.SearchNextCell(m_SpdInfo, Me.spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.Up, tmpRow, tmpCol)

                                '移動先の行と列がいずれも移動元と等しい場合、この規定の操作では移動しないので何もしない
                                'if判定は実際には行だけで十分
                                'しかし左右移動（列移動）の場合にこの行列比較を共通に使いたい
                                '　左右列移動は実際には行移動よりも複雑で、ロック状態のセルを超えてさらにその奥にある
                                '　編集可能セルへ移動するような場合がある
                                'ため、左右移動で共通に使う行列等価によるFncItiranKeyDown関数の共通化にあわせて行移動でも
                                '行列等価コードを取り込み統一する

                                If tmpRow = m_curRow AndAlso tmpCol = m_curCol Then
                                    '移動先がない場合
                                Else
                                    '移動先がある場合
                                    e.Handled = True
                                    HideEditor()
                                    Me.spd1_Main.SetActiveCell(tmpRow, tmpCol)
                                    ShowEditor(tmpRow, tmpCol)
                                End If
                            End If
                        End If

                    Case Windows.Forms.Keys.Down     'Downキー
                        If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                            ' RowCount - 1 is the total row that SetSpdFromList appends, so Down
                            ' from it does nothing. For example, 3 records give rows 0 to 3, and
                            ' row 3 is the total.
                            If m_curRow = (Me.spd1_Main.RowCount - 1) Then
                                '移動元がスプレッドの最下位行の場合何もしない
                            Else
                                SpdComm2.SearchNextCell(m_SpdInfo, Me.spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.Down, tmpRow, tmpCol)
                                If tmpRow = m_curRow AndAlso tmpCol = m_curCol Then
                                    '移動先がない場合
                                Else
                                    '移動先がある場合
                                    e.Handled = True
                                    HideEditor()
                                    Me.spd1_Main.SetActiveCell(tmpRow, tmpCol)
                                    ShowEditor(tmpRow, tmpCol)
                                End If
                            End If
                        End If

                    Case Windows.Forms.Keys.Left     'Leftキー
                        If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                            If m_curCol = 0 Then
                                '移動元がスプレッドの左端列の場合何もしない
                            Else

                                ' In a text editor, Left leaves the cell only when the editor is
                                ' read-only or the caret is at position 0 with no selection;
                                ' otherwise Exit Try keeps e.Handled False so the key moves the
                                ' caret. GcNumber applies the same test written in reverse, and
                                ' any other sender, such as the grid itself, goes straight to the
                                ' search.
                                If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                                    With DirectCast(sender, GrapeCity.Win.Editors.GcTextBox)
                                        If .ReadOnly = True OrElse (.SelectionStart = 0 And .SelectionLength = 0) Then
                                            GoTo Gcd_Leftward
                                        Else
                                            Exit Try
                                        End If
                                    End With

                                ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                                    With DirectCast(sender, GrapeCity.Win.Editors.GcNumber)
                                        If .ReadOnly = False AndAlso Not (.SelectionStart = 0 And .SelectionLength = 0) Then
                                            Exit Try
                                        End If
                                    End With
                                End If
Gcd_Leftward:
                                ' Both the GoTo from the text box test and falling through the
                                ' GcNumber test reach this search.
                                SpdComm2.SearchNextCell(m_SpdInfo, Me.spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.Left, tmpRow, tmpCol)
                                If tmpRow = m_curRow AndAlso tmpCol = m_curCol Then
                                Else
                                    e.Handled = True
                                    HideEditor()
                                    Me.spd1_Main.SetActiveCell(tmpRow, tmpCol)
                                    ShowEditor(tmpRow, tmpCol)
                                End If
                            End If
                        End If

                    Case Windows.Forms.Keys.Right    'Rightキー
                        If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                            ' The right edge is the last shown column, ColCnt_Dsp - 1, so Right
                            ' from there does nothing even though hidden columns follow it.
                            If m_curCol = (m_SpdInfo.ColCnt_Dsp - 1) Then
                                '移動元がスプレッドの右端列の場合何もしない
                            Else

                                ' This mirrors the Left case: an editable text or number box keeps
                                ' the key until its caret reaches Text.Length with nothing
                                ' selected.
                                If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                                    With DirectCast(sender, GrapeCity.Win.Editors.GcTextBox)
                                        'カーソルがテキスト右端にある場合、もしくはReadOnlyの場合
                                        If .ReadOnly = True OrElse .SelectionStart = .Text.Length And .SelectionLength = 0 Then
                                            GoTo Gcd_Rightward
                                        Else
                                            Exit Try
                                        End If
                                    End With

                                ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                                    With DirectCast(sender, GrapeCity.Win.Editors.GcNumber)
                                        If .ReadOnly = False AndAlso Not (.SelectionStart = .Text.Length And .SelectionLength = 0) Then
                                            Exit Try
                                        End If
                                    End With
                                End If
Gcd_Rightward:
                                SpdComm2.SearchNextCell(m_SpdInfo, Me.spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.Right, tmpRow, tmpCol)
                                If tmpRow = m_curRow AndAlso tmpCol = m_curCol Then

                                Else
                                    e.Handled = True
                                    HideEditor()
                                    Me.spd1_Main.SetActiveCell(tmpRow, tmpCol)
                                    ShowEditor(tmpRow, tmpCol)
                                End If
                            End If
                        End If

                End Select
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            FncItiranKeyDown = e.Handled
        End Try
    End Function

#End Region

#End Region

#Region " ソート条件に従ってスプレッド再表示 "
    ''' <summary>
    ''' Rebuilds the grid from g_SirBd(m_nIdx).HenkLst as one row per record plus a final total row.
    ''' Rows are cleared first, so a repeat call does not keep old rows. Each record's date,
    ''' quantity and delete check are written, deleted records are locked and colored through
    ''' SpdInput_On_DelChk, and the row header holds a running number that skips deleted records. At
    ''' the end the active cell and editor are placed on the first cell found by SearchNextCell.
    ''' </summary>
    Private Function SetSpdFromList(ByRef PO_ErrMsg As String) As Integer
        Dim RtnSts As Integer = -255
        Const spdRow As Integer = 0
        Dim intSeq As Integer = 0

        Try
            PO_ErrMsg = ""


            '行を一旦すべて削除
            Me.spd1_Main.RowCount = 0
            ' With 3 records, RowCount becomes 4: rows 0 to 2 hold data and row 3, at index
            ' HenkLst.Count, is the total row.
            Me.spd1_Main.RowCount = g_SirBd(m_nIdx).HenkLst.Count + 1

            '初期状態をセット
            With m_SpdInfo
                For col As Integer = 0 To .FldCnt_All - 1
                    ' Sets the initial state for every row of each field's column, combining
                    ' Locked from CanEditAsNewRow with Editable from Not IsSkip; the total row's
                    ' cells are overridden below.
                    SpdComm.SetCellState(Me.spd1_Main, 0, .Fld(col).Retu, Me.spd1_Main.RowCount - 1, .Fld(col).Retu, (CInt(.Fld(col).CanEditAsNewRow) * SpdComm.genmCellState.Locked) Or (CInt(Not .Fld(col).IsSkip) * SpdComm.genmCellState.Editable))
                Next
            End With

            'データ領域
            With m_SpdInfo
                ' Row numbers count only records that are not deleted; for example, delete checks
                ' False, True, False give 1, blank, 2, the same rule SpdReNumber applies later.
                For cntDtr As Integer = 0 To g_SirBd(m_nIdx).HenkLst.Count - 1
                    '連番をセット

                    '削除チェックをみて代入場所を決める
                    If g_SirBd(m_nIdx).HenkLst(cntDtr).DelChk = True Then
                        '削除行なので連番を振らない
                        'Col0をクリアして表示
                        Me.spd1_Main.RowHeader.Cells(cntDtr, spdRow).Value = ""
                    Else
                        '連番インクリメント
                        intSeq += 1
                        Me.spd1_Main.RowHeader.Cells(cntDtr, spdRow).Value = intSeq
                    End If

                    With .Fld(0)
                        SpdComm.SetCellValue_Date(Me.spd1_Main, cntDtr, .Retu, g_SirBd(m_nIdx).HenkLst(cntDtr).HENK_YMD, False)
                    End With
                    With .Fld(1)
                        SpdComm.SetCellValue_Decimal(Me.spd1_Main, cntDtr, .Retu, g_SirBd(m_nIdx).HenkLst(cntDtr).HENK_SUR, False)
                    End With
                    With .Fld(2)
                        SpdComm.SetCellValue_Boolean(Me.spd1_Main, cntDtr, .Retu, g_SirBd(m_nIdx).HenkLst(cntDtr).DelChk, False)
                    End With
                    ' Called after the delete cell is written, because SpdInput_On_DelChk reads
                    ' the check from the grid rather than from the list. It also renumbers and
                    ' re-totals on each call.
                    If g_SirBd(m_nIdx).HenkLst(cntDtr).DelChk = True Then
                        SpdInput_On_DelChk(cntDtr)
                    End If

                Next cntDtr

                'データ行 最終行のレコード番号No列は必ずクリアする
                With Me.spd1_Main
                    .RowHeader.Cells(.RowCount - 1, spdRow).Value = ""
                End With

                ' The total row's first shown cell holds a centered label and is set to
                ' UnEditable_Skip.
                With .Fld(0)
                    With Me.spd1_Main.Cells(g_SirBd(m_nIdx).HenkLst.Count, .Retu)
                        .StyleName = C_STYLENAME_TEXT_MID
                        .Value = "合計"
                    End With

                    SpdComm.SetCellState(Me.spd1_Main, g_SirBd(m_nIdx).HenkLst.Count, .Retu, SpdComm.genmCellState.UnEditable_Skip)
                End With

                With .Fld(1)
                    ' The stored Zen_HENK_SUR_Total is written after the loop, so it replaces any
                    ' sum that RefreshTotal wrote to this cell while deleted rows were processed.
                    SpdComm.SetCellValue_Decimal(Me.spd1_Main, g_SirBd(m_nIdx).HenkLst.Count, .Retu, g_SirBd(m_nIdx).Zen_HENK_SUR_Total, False)
                End With


                With .Fld(2)
                    With Me.spd1_Main.Cells(g_SirBd(m_nIdx).HenkLst.Count, .Retu)
                        .StyleName = C_STYLENAME_TEXT_MID
                        .Value = ""
                    End With

                    SpdComm.SetCellState(Me.spd1_Main, g_SirBd(m_nIdx).HenkLst.Count, .Retu, SpdComm.genmCellState.UnEditable_Skip)
                End With
                
                With Me.spd1_Main
                    ' The whole total row, columns 0 to ColCnt_Dsp - 1, gets label colors first;
                    ' the quantity cell then gets the total colors on top.
                    With .Cells(.RowCount - 1, 0, .RowCount - 1, (m_SpdInfo.ColCnt_Dsp - 1))
                        .BackColor = FK01.gcolorLabelBack
                        .ForeColor = FK01.gcolorLabelFore
                    End With

                    With .Cells(.RowCount - 1, m_SpdInfo.Fld(fldId.HENK_SUR).Retu)
                        .BackColor = FK01.gcolorGokeiBack
                        .ForeColor = FK01.gcolorGokeiFore
                    End With
                End With

            End With

            ' RowCount is at least 1 here because of the total row, so this block runs even when
            ' the list is empty.
            If spd1_Main.RowCount > 0 Then
                With Me.spd1
                    'アクティブセル位置を移動
                    Dim prow As Integer = 0
                    Dim pcol As Integer = 0
                    ' The active cell starts at the first unfrozen row and column, and the view
                    ' scrolls to the top left.
                    With .ActiveSheet
                        If .FrozenRowCount > 0 Then
                            prow = .FrozenRowCount
                        End If
                        If .FrozenColumnCount > 0 Then
                            pcol = .FrozenColumnCount
                        End If
                        .SetActiveCell(prow, pcol)
                    End With
                    .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)

                    'レコード番号の表示制御ロジックでフォーカス可能セルを求める必要が生じたため追加
                    With Me.spd1
                        ' SearchNextCell starts from (0, 0) and writes the cell it finds straight
                        ' into m_curRow and m_curCol. The editor is then shown there without
                        ' taking focus, because Load sets focus afterwards.
                        SpdComm2.SearchNextCell(m_SpdInfo, .ActiveSheet, 0, 0, SpdComm2.SearchDirection.NextEditableNoSkip, m_curRow, m_curCol)
                        '初期セット時点の開始セルにアクティブセル移動
                        .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                        .ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                    End With

                    '明細編集用エディタ表示
                    ShowEditor(m_curRow, m_curCol, False)

                End With
            End If

            RtnSts = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

        SetSpdFromList = RtnSts
    End Function
#End Region

#Region " 削除チェックON時の処理 "
    ''' <summary>
    ''' Applies the delete check state to the row starting at PI_FirstRow. The check is read from
    ''' the grid, so the cell must be written first. Row numbers and the total are refreshed whether
    ''' the box was checked or cleared.
    ''' </summary>
    Private Sub SpdInput_On_DelChk(ByVal PI_FirstRow As Integer)
        Dim WS_Msg As String = ""

        Try

            With m_SpdInfo
                'チェック以外の入力を禁止
                If SpdComm.GetCellValue_Boolean(Me.spd1_Main, PI_FirstRow + .Fld(2).Dan, .Fld(2).Retu) Then

                    ' The loop covers rows PI_FirstRow to PI_FirstRow + DanSuu - 1, which is only
                    ' PI_FirstRow because DanSuu is 1. The deleted-row color then covers columns 0
                    ' to DelChk's Retu - 1, which are the date and quantity cells when DelChk is
                    ' at column 2; clearing the check restores the locked color on the same cells.
                    For j As Integer = PI_FirstRow To PI_FirstRow + .DanSuu - 1
                        For col As Integer = 0 To m_SpdInfo.ColCnt_Dsp - 1
                            'チェックボックスの列だけは入力を許可する
                            If col <> m_SpdInfo.Fld(fldId.DelChk).Retu Then
                                SpdComm.SetCellState_Editable(Me.spd1_Main, j, col, False)
                            End If
                        Next
                    Next

                    'チェックされた行は背景セピア
                    Me.spd1_Main.Cells(PI_FirstRow, 0, PI_FirstRow + .DanSuu - 1, m_SpdInfo.Fld(fldId.DelChk).Retu - 1).BackColor = SpdComm.spdDeathRowBackColor

                Else
                    'チェックが外れた場合
                    Me.spd1_Main.Cells(PI_FirstRow, 0, PI_FirstRow + .DanSuu - 1, m_SpdInfo.Fld(fldId.DelChk).Retu - 1).BackColor = CtlDef.lockedBackColor
                End If


                'レコード№の連番を振り直す
                SpdReNumber()
                '合計処理
                RefreshTotal()

            End With

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            WS_Msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If WS_Msg <> "" Then
                MessageBox.Show(WS_Msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region " レコード番号再採番処理 "
    ''' <summary>
    ''' Renumbers the row headers of the data rows only: each unchecked row gets the next number
    ''' starting from 1, and checked rows are left blank. The total row at index HenkLst.Count is
    ''' not touched.
    ''' </summary>
    Private Sub SpdReNumber()
        Dim WS_Msg As String = ""

        Const colRecNo As Integer = 0

        Dim RowSeq As Integer = 0

        Try
            '全データについてループ
            With m_SpdInfo
                For row As Integer = 0 To g_SirBd(m_nIdx).HenkLst.Count - 1
                    '削除チェックされている場合
                    If SpdComm.GetCellValue_Boolean(Me.spd1_Main, row, .Fld(fldId.DelChk).Retu) Then
                        'レコード番号なし
                        Me.spd1_Main.RowHeader.Cells(row, colRecNo).Value = ""
                    Else
                        'レコード番号を振る
                        RowSeq += 1
                        Me.spd1_Main.RowHeader.Cells(row, colRecNo).Value = RowSeq
                    End If
                Next row
            End With

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            WS_Msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If WS_Msg <> "" Then
                MessageBox.Show(WS_Msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region " 合計リフレッシュ処理 "
    ''' <summary>
    ''' Sums the quantity column of the unchecked data rows, reading values from the grid, and
    ''' writes the sum to the quantity cell of the total row. For example, 5, 3 (checked) and 2 give
    ''' 7; a list with no records writes 0.
    ''' </summary>
    Private Sub RefreshTotal()
        Dim WS_Msg As String = ""

        Dim WT_HENK_SUR As Decimal
        Dim WD_HENK_SUR As Decimal

        WT_HENK_SUR = 0

        Try
            With m_SpdInfo
                For row As Integer = 0 To g_SirBd(m_nIdx).HenkLst.Count - 1
                    Dim blnDel As Boolean = SpdComm.GetCellValue_Boolean(Me.spd1_Main, row, .Fld(fldId.DelChk).Retu)
                    WD_HENK_SUR = SpdComm.GetCellValue_Decimal(Me.spd1_Main, row, .Fld(fldId.HENK_SUR).Retu)
                    '削除行は返却数を集計に加えない
                    If Not blnDel Then
                        WT_HENK_SUR += WD_HENK_SUR
                    End If
                Next

                '全件の返却数の合計をスプレッドの合計行にセットする
                SpdComm.SetCellValue_Decimal(Me.spd1_Main, g_SirBd(m_nIdx).HenkLst.Count, .Fld(fldId.HENK_SUR).Retu, WT_HENK_SUR, False)

            End With

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            WS_Msg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If WS_Msg <> "" Then
                MessageBox.Show(WS_Msg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region " ＯＫボタン押下時の処理 "
    ''' <summary>
    ''' Disables the form while ReadSpdToList copies the grid into the shared record, which also
    ''' starts the wait display in EnabledChanged. The form is re-enabled in Finally whatever
    ''' happens. Only after a successful copy is DialogResult set to OK and the form closed, so the
    ''' caller can tell that a change was saved.
    ''' </summary>
    Private Sub SubOkSyori()
        Dim strErrMsg As String = ""
        Dim ctlFocus As Control = Nothing
        Dim intRow As Integer = -1
        Dim intCol As Integer = -1
        Dim bEnd As Boolean = False

        Try
            '登録処理中はフォーム非活性
            Me.Enabled = False

            '画面からリストに値を移す
            If ReadSpdToList(strErrMsg) <> 0 Then
                Exit Try
            End If

            bEnd = True

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            '画面を再度活性化
            Me.Enabled = True

            Try
                If intRow <> -1 Then
                    HideEditor(False)
                    spd1.Focus()
                    ShowEditor(intRow, intCol)
                ElseIf ctlFocus IsNot Nothing Then
                    If ctlFocus.Enabled Then ctlFocus.Focus()
                End If
                ctlFocus = Nothing

            Catch ex As Exception
            End Try

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            'DialogResult.OKを返す(閉じたあとで呼び出し元フォームで追加処理を行うかどうか判断する)
            If bEnd Then
                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If
        End Try
    End Sub
#End Region

#Region " スプレッドからリストに値を移す処理 "
    ''' <summary>
    ''' Copies each record's delete check from the grid into g_SirBd(m_nIdx).HenkLst, recomputes
    ''' Zen_HENK_SUR_Total from the HENK_SUR of unchecked records and sets HENK_ZAN_SUR to SUR minus
    ''' that total. For example, SUR 10 with records 5, 3 (checked) and 2 gives a total of 7 and a
    ''' remainder of 3. Grid row i must match HenkLst(i), as SetSpdFromList builds it.
    ''' </summary>
    Private Function ReadSpdToList(ByRef PO_ErrMsg As String) As Integer
        Dim RtnSts As Integer = -255
        Dim wd_Bd As gtypBd = New gtypBd
        Dim wd_Henkyak As gtypHenkyak = New gtypHenkyak

        Try
            PO_ErrMsg = ""


            wd_Bd = g_SirBd(m_nIdx)

            '返却済み数量を初期化
            wd_Bd.Zen_HENK_SUR_Total = 0

            With m_SpdInfo
                For intCount As Integer = 0 To wd_Bd.HenkLst.Count - 1

                    ' Each changed record is stored back at its index, and the whole record is
                    ' assigned back to g_SirBd(m_nIdx) at the end, so the result does not depend
                    ' on whether these types are copied on assignment.
                    wd_Henkyak = wd_Bd.HenkLst(intCount)

                    '削除チェック
                    wd_Henkyak.DelChk = SpdComm.GetCellValue_Boolean(Me.spd1_Main, intCount, .Fld(fldId.DelChk).Retu)

                    If wd_Henkyak.DelChk = False Then
                        ' Quantities come from the list rather than the grid, so only the delete
                        ' checks are read from the screen.
                        wd_Bd.Zen_HENK_SUR_Total += wd_Henkyak.HENK_SUR
                    End If

                    wd_Bd.HenkLst(intCount) = wd_Henkyak

                Next

            End With

            '残りの数量
            wd_Bd.HENK_ZAN_SUR = wd_Bd.SUR - wd_Bd.Zen_HENK_SUR_Total


            'レコードを置き換え
            g_SirBd(m_nIdx) = wd_Bd


            RtnSts = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

        ReadSpdToList = RtnSts
    End Function
#End Region

End Class
