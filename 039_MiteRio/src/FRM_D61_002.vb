' A lookup dialog that lists up to 100 repair records for the current company, optionally narrowed
' to one exact product code, and stores the rows the user picks in FK03Syu.m_SansyoInfo. Load
' restores column widths and window placement from a settings section named after this form and
' its owner, then calls SearchData; Disposed writes the same values back. SearchData disables the
' form, has MakeSqlRead build the query into m_sSql, creates a fresh m_ds and starts bgwKnsk. Its
' DoWork fills m_ds off the UI thread, and its RunWorkerCompleted binds the result to the sheet,
' restores the active row and re-enables the form. SelectData copies the active or selected rows
' into SelLst and closes, and FormClosing usually hides the instance instead, so a later show
' re-runs the saved query and reselects the remembered row.
Imports System.ComponentModel
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports System.Reflection

Public Class FRM_D61_002
    '定数
    Private Const C_GAMEN_NAME As String = "修理先参照"             '画面名称
    '列幅の最小値(7.0だと0列目しか表示されないため)
    Private Const C_DISPCOL_WIDTH_MIN As Integer = 2

    '列見出し
    Private Enum colIdx As Integer
        ''' <summary>
        ''' Each member's name becomes the DataField of the sheet column at its position, so a name
        ''' must equal a column name in the query result; reordering members reorders the columns
        ''' and changes which ColWidth_&lt;name&gt; settings key belongs to which column.
        ''' </summary>
        DEN_NO          '0:修理伝票No
        SYRSK_NM1       '1:修理先名1
        SYRSK_NM2       '2:修理先名2
        SYRSK_ADR1      '3:修理先住所1
        SYRSK_ADR2      '4:修理先住所2
        SYRSK_TELNO     '5:TEL
        SYRSK_FAXNO     '6:FAX
        SYRSK_GOTANTOU  '7:修理先担当者
        NAIYOU          '8:修理内容
        ''' <summary>
        ''' ColCnt is not a column: its value, 9, is the column count and the loop bound wherever
        ''' all columns are visited.
        ''' </summary>
        ColCnt
    End Enum

    '変数

    '初期条件
    Private m_InitialCond As FK03Syu.gtypFK03SyuInitialCond

    '検索期間(06/25～06/24)用定義値
    Private m_sSearchYmd_1_Def As String = ""
    Private m_sSearchYmd_2_Def As String = ""

    ''/////////////////////////////////////////////////////////////
    '商品None状態時の商品検索条件入力領域の高さ定義
    Private m_nGrpJoken2Height_Disp As Integer = 150    '商品検索条件 表示時の高さ
    Private m_nGrpJoken2Height_Hide As Integer = 20      '商品検索条件 非表示時の高さ
    Private m_IsDispJoken2 As Boolean = False            '商品検索条件 表示中か
    ''/////////////////////////////////////////////////////////////

    ''検索結果格納用データテーブル
    Private m_ds As DataSet = Nothing

    ''' <summary>
    ''' Holds the last query built by MakeSqlRead; a refresh search runs it again unchanged, and it
    ''' is reset to empty whenever a search fails, which makes the next Load do a full search.
    ''' </summary>
    Private m_sSql As String = ""           '検索実行中のSQL文
    ''' <summary>
    ''' Written by FormClosing from the active row and read by bgwKnsk_RunWorkerCompleted during a
    ''' refresh; -1, or an index beyond the new row count, falls back to row 0.
    ''' </summary>
    Private m_nSelectRowIdx As Integer = -1 '再表示時にSELECTすべき行インデックス
    ''' <summary>
    ''' True until the first Load finishes; only that first Load restores the layout and builds a
    ''' fresh query, and later Loads of the same hidden instance refresh instead.
    ''' </summary>
    Private m_IsFirstCall As Boolean = True

    ''' <summary>
    ''' Copy of SearchData's PI_RefreshOnly, kept so that the completion handler, which runs later
    ''' on the UI thread, knows whether to keep m_nSelectRowIdx.
    ''' </summary>
    Private m_RefreshOnly_On_Knsk As Boolean = False

    ''' <summary>
    ''' Settings section name, empty until the first Load sets it; Disposed saves the layout only
    ''' when it is non-empty, so an instance that never loaded writes nothing.
    ''' </summary>
    Private m_sIniSectionNm As String = ""
    ''' <summary>
    ''' Error text written by a worker's DoWork and read by the matching RunWorkerCompleted; each
    ''' DoWork clears it first so an earlier message is not shown again.
    ''' </summary>
    Private m_sBgErrMsg As String = ""

#Region "**** Windows Private API ****"
    'Windows API
    'スリープ
    Private Sub Sleep(ByVal dwMilliseconds As Integer)
        ' kernel32's Sleep is not there under Mono: the framework's own wait does the same.
        Threading.Thread.Sleep(dwMilliseconds)
    End Sub
#End Region


    ''' <summary>
    ''' Initialisation failures are reported once, here, and mark DialogResult as Abort; the form
    ''' object is still constructed, so the caller receives it either way.
    ''' </summary>
    Public Sub New(ByVal PI_InitialCond As FK03Syu.gtypFK03SyuInitialCond)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim sErr As String = ""

        Try
            ' The conditions are stored before MyInitialize because MyInitialize reads
            ' CanMultiSelect to choose the sheet's operation mode.
            m_InitialCond = PI_InitialCond

            ' The return code is not read here; a non-empty sErr is the only failure signal the
            ' Finally block acts on.
            Call MyInitialize(sErr)

        Catch ex As Exception
            ' Frame 0 of a new stack trace is the method running this line, so the message ends
            ' with this class's type name and the method name; every catch block in this form
            ' builds its message the same way.
            Dim sMethodInfo As StackFrame = New StackTrace().GetFrame(0)
            sErr = ex.Message & vbCrLf & vbCrLf & sMethodInfo.GetMethod().ReflectedType.ToString & vbCrLf & sMethodInfo.GetMethod().Name
        Finally
            If sErr <> "" Then
                Call MessageBox.Show(sErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

#Region "*** 画面初期化 ***"
    ''' <summary>
    ''' 初期化関数
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MyInitialize(ByRef PO_ErrMsg As String) As Integer
        ' Starts at -255 and becomes 0 only after every step has succeeded, so an exception or the
        ' early Exit Try leaves -255, with PO_ErrMsg giving the reason.
        MyInitialize = -255

        Try
            PO_ErrMsg = ""

            '''' スプレッド初期化
            'データ部設定
            spd1.TabStripPolicy = TabStripPolicy.Always
            spd1.Dock = DockStyle.Fill
            Call SpdComm.SetFocusIndicator(spd1)
            Call SpdComm.ChangeInputmap(spd1)

            With spd1_Main
                '表列サイズ可変
                .Columns(-1).Resizable = True
                .RowHeader.Columns(-1).Resizable = False
                .Rows.Default.Height = 20
                .Rows(-1).Resizable = False '表行サイズを固定
                .ColumnHeader.Rows(-1).Resizable = False '列見出し行サイズを固定

                ' Selection blocks are limited to whole columns; SelectData treats a range with a
                ' negative Row as covering every row.
                spd1.SelectionBlockOptions = SelectionBlockOptions.Columns

                ' Multi-select mode lets SelectData return several rows through GetSelections,
                ' while row mode limits the choice to the active row.
                If m_InitialCond.CanMultiSelect Then
                    .OperationMode = OperationMode.MultiSelect
                Else
                    .OperationMode = OperationMode.RowMode
                End If
                ' Automatic column creation, typing and sizing are off, so binding m_ds keeps
                ' exactly the ColCnt columns set up here; the other result fields stay in the
                ' DataTable, where SelectData can still read them.
                .AutoGenerateColumns = False
                .DataAutoCellTypes = False
                .DataAutoSizeColumns = False
                .ColumnCount = colIdx.ColCnt
                ' Column n binds to the field named after enum value n; for example, column 1 gets
                ' DataField SYRSK_NM1 and column 8 gets NAIYOU.
                For nLoopCnt As Integer = 0 To colIdx.ColCnt - 1
                    .Columns(nLoopCnt).DataField = CType(nLoopCnt, colIdx).ToString()
                Next
                ' The sheet starts unbound and empty; it is bound only when a search completes.
                .DataSource = Nothing
                .RowCount = 0
            End With

            '個別テキストボックス(数字だけとか)の初期化
            Call SetNrmCtlProperty()

            '''' ショートカット設定
            If SetShortcutsAll(PO_ErrMsg) <> 0 Then
                ' Exit Try skips the rest of the setup and leaves the return value at -255.
                Exit Try
            End If

            Call InitJoken()

            'お済みボタンは不要なので非表示
            btnAll.Visible = False
            btnNone.Visible = False
            btnDenpyo.Visible = False

            ' Select stays disabled until a completed search has produced at least one row.
            btnSelect.Enabled = False

            MyInitialize = 0

        Catch ex As Exception
            Dim sMethodInfo As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sMethodInfo.GetMethod().ReflectedType.ToString & vbCrLf & sMethodInfo.GetMethod().Name
        End Try

    End Function

    Private Sub FRM_D61_002_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim sBuf As String = ""

        If m_IsFirstCall Then
            ' Owner must be set when the form is shown, because its Name is read here; the section
            ' name differs for each calling form, so each caller keeps its own column widths and
            ' window placement.
            m_sIniSectionNm = Me.Name & " <= " & Owner.Name

            '作業する前に列幅をセットしておく
            Call RestoreColWidth()

            ' Placement is applied only when the stored WindowState reads back as a number;
            ' Disposed stores it as the integer FormWindowState value.
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "WindowState", sBuf) = 0 AndAlso IsNumeric(sBuf) Then
                Dim nState As Integer = CInt(sBuf)
                ' With the standard FormWindowState values, a stored 2 maximizes the form, a
                ' stored 1 places it at the default right-top position, and anything else, such as
                ' 0, restores the saved bounds.
                Select Case nState
                    Case FormWindowState.Minimized
                        '最小化されていた場合は既定の位置に表示
                        Call Com09.COM09_LocateForm(Me, Com09.Com09_PosH.Right, Com09.Com09_PosV.Top)

                    Case FormWindowState.Maximized
                        '最大化表示
                        WindowState = FormWindowState.Maximized

                    ' Each bound is restored separately, so a missing or non-numeric key leaves
                    ' only that one property at its designer value.
                    Case Else
                        '位置・サイズを復元
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenLeft", sBuf) = 0 AndAlso IsNumeric(sBuf) Then
                            Me.Left = CInt(sBuf)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenTop", sBuf) = 0 AndAlso IsNumeric(sBuf) Then
                            Me.Top = CInt(sBuf)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenWidth", sBuf) = 0 AndAlso IsNumeric(sBuf) Then
                            Me.Width = CInt(sBuf)
                        End If
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenHeight", sBuf) = 0 AndAlso IsNumeric(sBuf) Then
                            Me.Height = CInt(sBuf)
                        End If
                End Select
            Else
                '表示位置未設定
                Call Com09.COM09_LocateForm(Me, Com09.Com09_PosH.Right, Com09.Com09_PosV.Top)
            End If

            ' The first show always builds a new query from the current condition controls.
            Call SearchData()
        Else
            ' A later show of the hidden instance re-runs the saved query when an earlier search
            ' succeeded; this keeps the old conditions and lets the completion handler reselect
            ' the row remembered at closing.
            If m_sSql <> "" AndAlso Not m_ds Is Nothing Then
                '前回の検索結果を再セット
                Call SearchData(True)
            Else
                '前回の検索自体が行われていない
                Call SearchData()
            End If
        End If

        ' From here on, every Load of this instance takes the refresh branch.
        m_IsFirstCall = False

    End Sub

#End Region

#Region "*** 画面制御系ｲﾍﾞﾝﾄ ***"
    ''' <summary>
    ''' Enabled serves as the busy state for background work: SearchData and DenpyoHyouji disable
    ''' the form, and the completion handlers re-enable it, so the wait cursor and progress
    ''' animation follow those calls.
    ''' </summary>
    Private Sub FRM_D61_002_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged
        '処理中マーク制御
        If Me.Enabled Then
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If
    End Sub

    ''' <summary>
    ''' Each function key works only while its button is enabled, matching what a click could do;
    ''' the button is focused first, so focus leaves the input control just as it would on a click.
    ''' </summary>
    Private Sub FRM_D61_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        '表示時のファンクションキー制御
        Select Case e.KeyCode
            Case Keys.F1
                If btnSearch.Enabled Then
                    e.Handled = True
                    btnSearch.Focus()
                    Call SearchData()
                End If
            Case Keys.F5
                If btnSelect.Enabled Then
                    e.Handled = True
                    btnSelect.Focus()
                    Call SelectData()
                End If
            Case Keys.Escape
                If btnCancel.Enabled Then
                    e.Handled = True
                    btnCancel.Focus()
                    ' Close goes through FormClosing, which normally hides the instance rather
                    ' than closing it.
                    Me.Close()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Only closes started by the system, the MDI parent, Task Manager or the owner really close
    ''' the form. Any other close hides the instance instead, keeping its results and row for the
    ''' next show, unless LetFormClose is set or the form is shown modally.
    ''' </summary>
    Private Sub FRM_D61_002_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Select Case e.CloseReason
            Case CloseReason.WindowsShutDown, CloseReason.MdiFormClosing, CloseReason.TaskManagerClosing, CloseReason.FormOwnerClosing

            Case Else
                If Not FK03Syu.m_SansyoInfo.LetFormClose Then
                    '最後にSELECTしていた行インデックスを保持
                    With spd1_Main
                        ' ActiveRowIndex is negative when the sheet has no active row, for example
                        ' after a search that returned nothing; -1 then makes the next refresh
                        ' start at row 0.
                        If .ActiveRowIndex >= 0 Then
                            m_nSelectRowIdx = .ActiveRowIndex
                        Else
                            m_nSelectRowIdx = -1
                        End If
                    End With

                    ' ShowDialog keeps a closed dialog without disposing it, and Mono gives the caller
                    ' back only on a real close: a modal close goes through (as FRM_FK03_SYU).
                    If Me.Modal Then Exit Sub
                    '一瞬Formが見えるのを避けるため
                    'Hideしてからキャンセル
                    e.Cancel = True
                    Me.Hide()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' 隠れたら呼出元の入力中の項目にフォーカスを戻す（呼出元のメッセージループで、使えるようになってから）
    ''' </summary>
    Private Sub FRM_D61_002_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Not Me.Visible Then Com09.COM09_FocusOwnerLater(Me)
    End Sub

    ''' <summary>
    ''' Runs once when the form is destroyed; exceptions are swallowed, so a failed settings write
    ''' does not propagate out of disposal.
    ''' </summary>
    Private Sub FRM_D61_002_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Try
            ' The result set is released first; if the grid is still bound to it, it is not read
            ' again after this point.
            If Not m_ds Is Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If

            ' Non-empty only if Load has run, so a form disposed before it was ever shown saves
            ' nothing.
            If m_sIniSectionNm <> "" Then
                '終了する前に列幅と画面位置をセーブしておく
                Call SaveColWidth()

                ' WindowState is written as its integer value, which Load converts back with CInt.
                Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "WindowState", CStr(CInt(Me.WindowState)))
                Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenLeft", CStr(Me.Left))
                Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenTop", CStr(Me.Top))
                Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenWidth", CStr(Me.Width))
                Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenHeight", CStr(Me.Height))
            End If
        Catch ex As Exception

        End Try

    End Sub
#End Region

#Region "*** 個別テキストボックス ***"

    ''' <summary>
    '''  個別テキストボックスのGotFocus動作をカスタマイズ
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub NrmCtl_GotFocus(sender As Object, e As EventArgs)
        ' TypeName returns the exact run-time class name, so only controls of exactly that class
        ' are handled, not classes derived from it.
        If TypeName(sender) = "Ctl_GcColorDate" Then
            With CType(sender, Ctl_GcColorDate)
                If Not IsNothing(.Value) Then
                    '日付コントロールに日付値が表示されていれば月の選択にする 20180718
                    .SelectionStart = 4
                    .SelectionLength = 2
                End If
            End With

        End If
    End Sub

    ''' <summary>
    ''' コンボボックスに関するカスタマイズ
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cboUnEditableFirstBlank_KeyDown(sender As Object, e As KeyEventArgs)
        'BackSpace/Delete押下時に中身が空白の編集不能コンボボックスならば１個目の項目(空白)に変える

        'DropDown中に選択状態を変えるとまずい場合がある
        '別項目のDropDownを開いた時(新しいコンボボックスにフォーカスが移った時)に
        '前のコンボボックスの値がシークされるため
        If Not CtlDef.GetCustomControlIsDroppedDown(sender) Then
            ' Only Back and Delete are handled, and only while the list is closed; all other keys
            ' keep their default behaviour.
            Select Case e.KeyCode
                Case Keys.Back, Keys.Delete
                    ' Marking the key as handled stops the control's own Back or Delete editing,
                    ' so the index change below is the only effect.
                    e.Handled = True

                    'KeyDown→Validating→(当メソッド)→Validated
                    'の順番
                    'Validating内でコンボボックスが空欄である・・とかの場合、
                    '選択状態を空白に変えても次の行が選択される(このため.SelectedIndex = 0による選択状態のチェックができない)
                    '空白処理を書くならValidatedがベスト
                    Dim cbo As Ctl_GcColorCombo = CType(sender, Ctl_GcColorCombo)
                    With cbo
                        ' Index 0 is the blank first item; a disabled, read-only or already blank
                        ' combo is left alone, so Modified is set only when the value actually
                        ' changes.
                        If .Enabled AndAlso Not .ReadOnly AndAlso .SelectedIndex <> 0 Then
                            .SelectedIndex = 0

                            ' Marks the combo as changed after the reset made in code.
                            .Modified = True
                        End If
                    End With
            End Select

        End If
    End Sub

#End Region

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        '再検索
        Call SearchData()
    End Sub

    Private Sub spd1_CellDoubleClick(sender As Object, e As CellClickEventArgs) Handles spd1.CellDoubleClick
        'ダブルクリックで選択
        If btnSelect.Enabled Then
            Call SelectData()
        End If
    End Sub

    Private Sub spd1_ColumnWidthChanged(sender As Object, e As ColumnWidthChangedEventArgs) Handles spd1.ColumnWidthChanged
        '列幅が最小値未満にならないようにする
        With spd1_Main
            ' Each extents entry covers a run of columns from FirstColumn to LastColumn inclusive,
            ' and every column in the run is checked.
            For Each oExtents As ColumnWidthChangeExtents In e.ColumnList
                For nCol As Integer = oExtents.FirstColumn To oExtents.LastColumn
                    With .Columns(nCol)
                        ' Hidden columns are skipped; a visible column dragged down to, say, width
                        ' 0 is set back to 2.
                        If .Visible AndAlso .Width < C_DISPCOL_WIDTH_MIN Then
                            .Width = C_DISPCOL_WIDTH_MIN
                        End If
                    End With
                Next
            Next
        End With
    End Sub

    Private Sub spd1_KeyDown(sender As Object, e As KeyEventArgs) Handles spd1.KeyDown
        'Enterで選択
        If e.KeyCode = Keys.Enter AndAlso btnSelect.Enabled Then
            e.Handled = True
            Call SelectData()
        End If
    End Sub

    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
        Call SelectData()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' 個別テキストボックスの設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetNrmCtlProperty()
    End Sub

    ''' <summary>
    ''' ショートカットキー設定
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        SetShortcutsAll = -255

        ' The exception list stays empty, so CtlDef.SetShortcuts receives an empty array and
        ' excludes no shortcut; names added to this list would be excluded.
        Dim lstExceptShortcuts As List(Of String) = New List(Of String)
        Try
            PO_ErrMsg = ""

            lstExceptShortcuts.Clear()

            Call CtlDef.SetShortcuts(Me, GcShortcut1, lstExceptShortcuts.ToArray(), True)

            SetShortcutsAll = 0

        Catch ex As Exception
            Dim sMethodInfo As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sMethodInfo.GetMethod().ReflectedType.ToString & vbCrLf & sMethodInfo.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' Must run after m_sIniSectionNm is set, because the keys live in that section, and before the
    ''' first search binds data.
    ''' </summary>
    Private Sub RestoreColWidth()
        Dim sErr As String = ""
        Dim sBuf As String = ""

        Try
            For nLoopCnt As Integer = 0 To colIdx.ColCnt - 1
                With spd1_Main.Columns(nLoopCnt)
                    ' Hidden columns are neither read nor changed.
                    If .Visible Then
                        ' A stored width is applied only if it can be read, is numeric and is at
                        ' least C_DISPCOL_WIDTH_MIN; for example, 80 is applied, while 1 or a
                        ' missing key leaves the designer width.
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "ColWidth_" & CType(nLoopCnt, colIdx).ToString(), sBuf) = 0 AndAlso IsNumeric(sBuf) AndAlso CInt(sBuf) >= C_DISPCOL_WIDTH_MIN Then
                            .Width = CInt(sBuf)
                        End If
                    End If
                End With
            Next

        Catch ex As Exception
            Dim sMethodInfo As StackFrame = New StackTrace().GetFrame(0)
            sErr = ex.Message & vbCrLf & vbCrLf & sMethodInfo.GetMethod().ReflectedType.ToString & vbCrLf & sMethodInfo.GetMethod().Name
        Finally
            If sErr <> "" Then
                Call MessageBox.Show(sErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Writes every column, hidden ones included, under ColWidth_&lt;enum name&gt;, for example
    ''' ColWidth_DEN_NO; RestoreColWidth reads back the same keys.
    ''' </summary>
    Private Sub SaveColWidth()
        For nLoopCnt As Integer = 0 To colIdx.ColCnt - 1
            Call Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "ColWidth_" & CType(nLoopCnt, colIdx).ToString(), CStr(spd1_Main.Columns(nLoopCnt).Width))
        Next
    End Sub

    ''' <summary>
    ''' Clears the product code condition at start-up, so the first search has no HIN_CD filter and
    ''' covers the whole company.
    ''' </summary>
    Private Sub InitJoken()
        Dim sErr As String = ""

        Try
            With txtHinCd
                .Text = ""
                .CdCheck()  '.Text = "" だけでは引数無しのCdCheck()がコールされない
            End With

        Catch ex As Exception
            Dim sMethodInfo As StackFrame = New StackTrace().GetFrame(0)
            sErr = ex.Message & vbCrLf & vbCrLf & sMethodInfo.GetMethod().ReflectedType.ToString & vbCrLf & sMethodInfo.GetMethod().Name
        Finally
            If sErr <> "" Then
                Call MessageBox.Show(sErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    ''' <summary>
    '''  画面起動時のパラメータによって変更される設定を行う
    '''  20180529
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function DispSetting_By_DenpyoKinou(ByRef PO_ErrMsg As String) As Integer
        DispSetting_By_DenpyoKinou = -255

        Try
            PO_ErrMsg = ""

            DispSetting_By_DenpyoKinou = 0

        Catch ex As Exception
            Dim sMethodInfo As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sMethodInfo.GetMethod().ReflectedType.ToString & vbCrLf & sMethodInfo.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' 全選択ボタン等の動作実行前のエラーチェック兼用関数
    ''' </summary>
    ''' <returns>
    '''  引数PO_ErrMsgが「""」ならエラーなし
    '''  　　　　　　　　　「""」以外なら　　エラーあり
    ''' </returns>
    ''' <remarks></remarks>
    Private Function ErrCheck_Joken(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 unless an exception occurs; PO_FocusCtl stays Nothing, so this check never
        ' gives SearchData a control to refocus.
        ErrCheck_Joken = -255

        Try
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            '項目の最初についているスペースをTrim
            With txtHinCd
                ' The trimmed text is written back to the control, so the condition the user sees
                ' is the one MakeSqlRead uses.
                .Text = .Text.Trim()
            End With

            ErrCheck_Joken = 0

        Catch ex As Exception
            Dim sMethodInfo As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sMethodInfo.GetMethod().ReflectedType.ToString & vbCrLf & sMethodInfo.GetMethod().Name
        End Try

    End Function

#Region "*** 検索 ***"
    ''' <summary>
    ''' 検索実行
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SearchData(Optional ByVal PI_RefreshOnly As Boolean = False)
        ' Runs on the UI thread and only starts the query; the work continues in bgwKnsk_DoWork
        ' and ends in bgwKnsk_RunWorkerCompleted, which re-enables the form.
        Dim sErr As String = ""
        Dim focusCtl As Control = Nothing
        ' Becomes True only after the worker has started; until then the Finally block here owns
        ' the cleanup, and after that the completion handler does.
        Dim IsInvoked As Boolean = False

        Try
            ' Disabling the form turns on the wait cursor and progress animation through
            ' EnabledChanged and blocks further input until the search completes.
            Me.Enabled = False                       '全体を使用不能に

            ' With PI_RefreshOnly True, the input check and query build are skipped and the stored
            ' m_sSql runs again as it is, so anything typed into the condition controls since then
            ' is ignored.
            m_RefreshOnly_On_Knsk = PI_RefreshOnly

            '検索結果表示部をクリア
            spd1_Main.RowCount = 0

            '再表示でない場合
            If Not m_RefreshOnly_On_Knsk Then
                '入力チェック
                If ErrCheck_Joken(focusCtl, sErr) <> 0 Then
                    ' Exit Sub still runs the Finally block, which clears the results, re-enables
                    ' the form and shows sErr.
                    Exit Sub
                End If

                'SQLを作成
                If MakeSqlRead(m_sSql, sErr) <> 0 Then
                    ' MakeSqlRead clears its output first, so a query that fails to build leaves
                    ' m_sSql empty.
                    Exit Sub
                End If
            End If

            '前回の検索データが残っていたらクリアする
            If Not m_ds Is Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If

            ' DoWork fills m_ds and the completion handler binds it, so each run gets a new, empty
            ' set.
            m_ds = New DataSet

            ' RunWorkerAsync throws if the worker is still busy; the exception reaches the catch
            ' while IsInvoked is still False, so the Finally block cleans up.
            bgwKnsk.RunWorkerAsync()    '検索実行
            IsInvoked = True

        Catch ex As Exception
            Dim sMethodInfo As StackFrame = New StackTrace().GetFrame(0)
            sErr = ex.Message & vbCrLf & vbCrLf & sMethodInfo.GetMethod().ReflectedType.ToString & vbCrLf & sMethodInfo.GetMethod().Name
        Finally
            If Not IsInvoked Then

                Try
                    '検索結果表示部をクリア
                    spd1_Main.RowCount = 0
                    ' Clearing m_sSql as well as m_ds makes the next Load run a full search
                    ' instead of a refresh.
                    m_ds = Nothing
                    m_sSql = ""

                    btnSelect.Enabled = False
                Catch ex As Exception

                End Try

                '使用可能に
                Me.Enabled = True

                Try
                    If Not focusCtl Is Nothing Then
                        If focusCtl.Enabled Then
                            focusCtl.Focus()
                        End If
                    End If
                    focusCtl = Nothing
                Catch ex As Exception

                End Try

                If sErr <> "" Then
                    Call MessageBox.Show(sErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 検索SQL作成
    ''' </summary>
    ''' <param name="PO_Sql"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns>
    '''  0   : 正常
    '''  -255: エラー
    '''  </returns>
    ''' <remarks></remarks>
    Private Function MakeSqlRead(ByRef PO_Sql As String, ByRef PO_ErrMsg As String) As Integer
        ' Builds a three-level query: an inner SELECT DISTINCT joins the repair table to its
        ' masters, the middle level groups on every column, and the outer level keeps the first
        ' 100 rows by DEN_YMD and then DATA_NO, newest first.
        Dim sSql As String = ""

        MakeSqlRead = -255
        Try
            ' The outputs are cleared first, so on failure the caller receives an empty SQL string
            ' together with the message.
            PO_Sql = ""
            PO_ErrMsg = ""

            sSql = ""
            ' TOP 100 and the ORDER BY at the end belong to the same outer query, so the rows kept
            ' are the 100 latest by date and data number.
            sSql = sSql & "SELECT TOP 100 * " & vbCrLf
            sSql = sSql & " FROM ( " & vbCrLf
            sSql = sSql & "SELECT "
            sSql = sSql & " HIT.KAISYA_CD, " & vbCrLf                   '会社コード
            sSql = sSql & " HIT.DATA_NO, " & vbCrLf                     'データ№
            sSql = sSql & " HIT.SETL_YMD, " & vbCrLf                    '修理伝票 締年月日                            00000000
            sSql = sSql & " HIT.MON_SIMYMD, " & vbCrLf                  '修理伝票 年月締年月日                        000000
            sSql = sSql & " HIT.DEN_YMD, " & vbCrLf                     '伝票年月日                                   00000000
            sSql = sSql & " HIT.DEN_YMD_Dsp, " & vbCrLf                 '伝票年月日(表示用)
            sSql = sSql & " HIT.DEN_NO, " & vbCrLf                      '伝票№                                        00000000
            sSql = sSql & " HIT.URI_DATA_NO, " & vbCrLf                 '売上データNo                                 0000000
            sSql = sSql & " HIT.URI_DEN_NO, " & vbCrLf                  '売上伝票No                                   00000000
            sSql = sSql & " HIT.TOKSK_CD, " & vbCrLf                    '破損得意先コード                             00000000
            sSql = sSql & " HIT.NOUNYU_CD, " & vbCrLf                   '修理先コード                                 00000000
            sSql = sSql & " HIT.NOUNYU_NM1, " & vbCrLf                  '修理先名１　　　　　　　　　　　　　　　　　 X(46)
            sSql = sSql & " HIT.NOUNYU_NM2, " & vbCrLf                  '修理先名２　　　　　　　　　　　　　　　　　 X(46)
            sSql = sSql & " HIT.POST_NO, " & vbCrLf                     '修理先郵便番号                               X(8)
            sSql = sSql & " HIT.ADR1, " & vbCrLf                        '修理先住所１　　　　　　　　　　　　　　　　 X(46)
            sSql = sSql & " HIT.ADR2, " & vbCrLf                        '修理先住所２　　　　　　　　　　　　　　　　 X(46)
            sSql = sSql & " HIT.TELNO, " & vbCrLf                       '修理先電話番号                               X(14)
            sSql = sSql & " HIT.FAXNO, " & vbCrLf                       '修理先ＦＡＸ番号                             X(14)
            sSql = sSql & " HIT.GOTANTOU, " & vbCrLf                    '修理先御担当　　　　　　　　　　　　　　　　 X(46)
            sSql = sSql & " HIT.DENKU_CD, " & vbCrLf                    '伝票区コード                                 00
            sSql = sSql & " HIT.SYURI_STATE, " & vbCrLf                 '修理状態　　　　　　                         0
            sSql = sSql & " HIT.SYURI_STATE_NM, " & vbCrLf              '修理状態名称　　　　　　　　　　　　　　　　 X(10)
            sSql = sSql & " HIT.HIN_CD, " & vbCrLf                      '商品コード                                   X(14)
            sSql = sSql & " HIT.HIN_NM1, " & vbCrLf                     '商品名称1　　　　　　　　　　　　　　　　　　X(46)
            sSql = sSql & " HIT.KIKAKU, " & vbCrLf                      '規格・型式　　　　　　　　　　　　　　　　　 X(46)
            sSql = sSql & " HIT.TAN_CD, " & vbCrLf                      '担当者コード                                 0000
            sSql = sSql & " HIT.BUKA_CD, " & vbCrLf                     '部課コード                                   000000
            sSql = sSql & " HIT.JIGYOU_CD, " & vbCrLf                   '事業所コード                                 000
            sSql = sSql & " HIT.SUR, " & vbCrLf                         '数量                                         000000000
            sSql = sSql & " HIT.KIN, " & vbCrLf                         '金額                                         000000000
            sSql = sSql & " HIT.SOUKO_CD, " & vbCrLf                    '倉庫コード                                   000000000
            sSql = sSql & " HIT.START_YMD, " & vbCrLf                   '開始年月日                                   00000000
            sSql = sSql & " HIT.START_YMD_Dsp, " & vbCrLf               '開始年月日(表示用)
            sSql = sSql & " HIT.END_YMD, " & vbCrLf                     '終了年月日                                   00000000
            sSql = sSql & " HIT.END_YMD_Dsp, " & vbCrLf                 '終了年月日(表示用)
            sSql = sSql & " HIT.SYRSK_NM1, " & vbCrLf                   '修理先名１　　　　　　　　　　　　　　　　　 X(46)
            sSql = sSql & " HIT.SYRSK_NM2, " & vbCrLf                   '修理先名２　　　　　　　　　　　　　　　　　 X(46)
            sSql = sSql & " HIT.SYRSK_POST_NO, " & vbCrLf               '修理先郵便番号                               X(8)
            sSql = sSql & " HIT.SYRSK_ADR1, " & vbCrLf                  '修理先住所１　　　　　　　　　　　　　　　　 X(46)
            sSql = sSql & " HIT.SYRSK_ADR2, " & vbCrLf                  '修理先住所２　　　　　　　　　　　　　　　　 X(46)
            sSql = sSql & " HIT.SYRSK_TELNO, " & vbCrLf                 '修理先電話番号                               X(14)
            sSql = sSql & " HIT.SYRSK_FAXNO, " & vbCrLf                 '修理先ＦＡＸ番号                             X(14)
            sSql = sSql & " HIT.SYRSK_GOTANTOU, " & vbCrLf              '修理先御担当　　　　　　　　　　　　　　　　 X(46)
            sSql = sSql & " HIT.NAIYOU, " & vbCrLf                      '内容(備考)　　　　　　　　　　　　　　　　　 X(20)
            sSql = sSql & " HIT.KEKKA, " & vbCrLf                       '結果　　　　　　　　　　　　　　　　　　　　 X(20)
            sSql = sSql & " HIT.DEN_FL, " & vbCrLf                      '伝票フラグ　　　　　　                       0
            sSql = sSql & " HIT.TRK_YMD, " & vbCrLf                     '登録年月日                                   00000000
            sSql = sSql & " HIT.MNT_YMD, " & vbCrLf                     '保守年月日                                   00000000
            sSql = sSql & " HIT.CHG_YMD, " & vbCrLf                     '変更年月日                                   00000000
            sSql = sSql & " HIT.INPMAN, " & vbCrLf                      '入力者コード　　　　　　　　　　　　　　　　0000
            sSql = sSql & " HIT.CNTER, " & vbCrLf                       '変更カウンター        
            sSql = sSql & " HIT.LOG_FL, " & vbCrLf                      'ログフラグ
            sSql = sSql & " HIT.LOG_FL_Dsp, " & vbCrLf                  'ログフラグ(表示用)
            sSql = sSql & " HIT.TOKSK_NM1, " & vbCrLf                   '得意先名(マスタ)
            sSql = sSql & " HIT.TOKSK_NM2, " & vbCrLf                   '得意先名2(マスタ)
            sSql = sSql & " HIT.TOKSK_RM, " & vbCrLf                    '得意先名(タイトル)
            sSql = sSql & " HIT.TAN_RM, " & vbCrLf                      '担当者名
            sSql = sSql & " HIT.JIGYOU_RM, " & vbCrLf                   '事業所名
            sSql = sSql & " HIT.ZAIKO_YOUHI, " & vbCrLf                 '在庫有編集済み
            sSql = sSql & " HIT.HIN_JIGYOU_CD, " & vbCrLf               '商品マスタ上の事業所コード
            sSql = sSql & " HIT.INPMAN_RM " & vbCrLf                    '入力者            名称
            sSql = sSql & "FROM " & vbCrLf
            sSql = sSql & " ( " & vbCrLf
            sSql = sSql & "SELECT DISTINCT " & vbCrLf
            sSql = sSql & " SR.KAISYA_CD, " & vbCrLf                    '会社コード
            sSql = sSql & " SR.DATA_NO, " & vbCrLf                      'データ№
            sSql = sSql & " SR.SETL_YMD, " & vbCrLf                     '修理伝票 締年月日                            00000000
            sSql = sSql & " SR.MON_SIMYMD, " & vbCrLf                   '修理伝票 年月締年月日                        000000
            sSql = sSql & " SR.DEN_YMD, " & vbCrLf                      '伝票年月日                                   00000000
            ' Turns an eight-character date text into a display form by joining characters 1-4,
            ' 5-6 and 7-8 with slashes; for example, 12345678 becomes 1234/56/78. START_YMD_Dsp
            ' and END_YMD_Dsp are built the same way.
            sSql = sSql & " (SUBSTRING(SR.DEN_YMD, 1, 4) + '/' + " & vbCrLf
            sSql = sSql & "  SUBSTRING(SR.DEN_YMD, 5, 2) + '/' + " & vbCrLf
            sSql = sSql & "  SUBSTRING(SR.DEN_YMD, 7, 2)) AS DEN_YMD_Dsp, " & vbCrLf    '伝票年月日(表示用)
            sSql = sSql & " SR.DEN_NO, " & vbCrLf                       '伝票№                                        00000000
            sSql = sSql & " SR.URI_DATA_NO, " & vbCrLf                  '売上データNo                                 0000000
            sSql = sSql & " SR.URI_DEN_NO, " & vbCrLf                   '売上伝票No                                   00000000
            sSql = sSql & " SR.TOKSK_CD, " & vbCrLf                     '破損得意先コード                             00000000
            sSql = sSql & " SR.NOUNYU_CD, " & vbCrLf                    '修理先コード                                 00000000
            sSql = sSql & " SR.NOUNYU_NM1, " & vbCrLf                   '修理先名１　　　　　　　　　　　　　　　　　 X(46)
            sSql = sSql & " SR.NOUNYU_NM2, " & vbCrLf                   '修理先名２　　　　　　　　　　　　　　　　　 X(46)
            sSql = sSql & " SR.POST_NO, " & vbCrLf                      '修理先郵便番号                               X(8)
            sSql = sSql & " SR.ADR1, " & vbCrLf                         '修理先住所１　　　　　　　　　　　　　　　　 X(46)
            sSql = sSql & " SR.ADR2, " & vbCrLf                         '修理先住所２　　　　　　　　　　　　　　　　 X(46)
            sSql = sSql & " SR.TELNO, " & vbCrLf                        '修理先電話番号                               X(14)
            sSql = sSql & " SR.FAXNO, " & vbCrLf                        '修理先ＦＡＸ番号                             X(14)
            sSql = sSql & " SR.GOTANTOU, " & vbCrLf                     '修理先御担当　　　　　　　　　　　　　　　　 X(46)
            sSql = sSql & " SR.DENKU_CD, " & vbCrLf                     '伝票区コード                                 00
            sSql = sSql & " SR.SYURI_STATE, " & vbCrLf                  '修理状態　　　　　　                         0
            ' State codes 0, 1, 2 and 10 get fixed display names; any other value gives an empty
            ' name.
            sSql = sSql & " (CASE SR.SYURI_STATE " & vbCrLf             '修理状態名称　　　　　　　　　　　　　　　　 X(10)
            sSql = sSql & "   WHEN " & CStr(0) & " THEN '予約' " & vbCrLf
            sSql = sSql & "   WHEN " & CStr(1) & " THEN '修理中' " & vbCrLf
            sSql = sSql & "   WHEN " & CStr(2) & " THEN 'ﾒﾝﾃ中' " & vbCrLf
            sSql = sSql & "   WHEN " & CStr(10) & " THEN '修理・ﾒﾝﾃ済' " & vbCrLf
            sSql = sSql & "   ELSE '' " & vbCrLf
            sSql = sSql & "  END) AS SYURI_STATE_NM, " & vbCrLf
            sSql = sSql & " SR.HIN_CD, " & vbCrLf                       '商品コード                                   X(14)
            sSql = sSql & " SR.HIN_NM1, " & vbCrLf                      '商品名称1　　　　　　　　　　　　　　　　　　X(46)
            sSql = sSql & " SR.KIKAKU, " & vbCrLf                       '規格・型式　　　　　　　　　　　　　　　　　 X(46)
            sSql = sSql & " SR.TAN_CD, " & vbCrLf                       '担当者コード                                 0000
            sSql = sSql & " SR.BUKA_CD, " & vbCrLf                      '部課コード                                   000000
            sSql = sSql & " SR.JIGYOU_CD, " & vbCrLf                    '事業所コード                                 000
            sSql = sSql & " SR.SUR, " & vbCrLf                          '数量                                         000000000
            sSql = sSql & " SR.KIN, " & vbCrLf                          '金額                                         000000000
            sSql = sSql & " SR.SOUKO_CD, " & vbCrLf                     '倉庫コード                                   000000000
            sSql = sSql & " SR.START_YMD, " & vbCrLf                    '開始年月日                                   00000000
            sSql = sSql & " (SUBSTRING(SR.START_YMD, 1, 4) + '/' + " & vbCrLf
            sSql = sSql & "  SUBSTRING(SR.START_YMD, 5, 2) + '/' + " & vbCrLf
            sSql = sSql & "  SUBSTRING(SR.START_YMD, 7, 2)) AS START_YMD_Dsp, " & vbCrLf  '開始年月日(表示用)
            sSql = sSql & " SR.END_YMD, " & vbCrLf                      '終了年月日                                   00000000
            sSql = sSql & " (SUBSTRING(SR.END_YMD, 1, 4) + '/' + " & vbCrLf
            sSql = sSql & "  SUBSTRING(SR.END_YMD, 5, 2) + '/' + " & vbCrLf
            sSql = sSql & "  SUBSTRING(SR.END_YMD, 7, 2)) AS END_YMD_Dsp, " & vbCrLf  '終了年月日(表示用)
            sSql = sSql & " SR.SYRSK_NM1, " & vbCrLf                    '修理先名１　　　　　　　　　　　　　　　　　 X(46)
            sSql = sSql & " SR.SYRSK_NM2, " & vbCrLf                    '修理先名２　　　　　　　　　　　　　　　　　 X(46)
            sSql = sSql & " SR.SYRSK_POST_NO, " & vbCrLf                '修理先郵便番号                               X(8)
            sSql = sSql & " SR.SYRSK_ADR1, " & vbCrLf                   '修理先住所１　　　　　　　　　　　　　　　　 X(46)
            sSql = sSql & " SR.SYRSK_ADR2, " & vbCrLf                   '修理先住所２　　　　　　　　　　　　　　　　 X(46)
            sSql = sSql & " SR.SYRSK_TELNO, " & vbCrLf                  '修理先電話番号                               X(14)
            sSql = sSql & " SR.SYRSK_FAXNO, " & vbCrLf                  '修理先ＦＡＸ番号                             X(14)
            sSql = sSql & " SR.SYRSK_GOTANTOU, " & vbCrLf               '修理先御担当　　　　　　　　　　　　　　　　 X(46)
            sSql = sSql & " SR.NAIYOU, " & vbCrLf                       '内容(備考)　　　　　　　　　　　　　　　　　 X(20)
            sSql = sSql & " SR.KEKKA, " & vbCrLf                        '結果　　　　　　　　　　　　　　　　　　　　 X(20)
            sSql = sSql & " SR.DEN_FL, " & vbCrLf                       '伝票フラグ　　　　　　                       0
            sSql = sSql & " SR.TRK_YMD, " & vbCrLf                      '登録年月日                                   00000000
            sSql = sSql & " SR.MNT_YMD, " & vbCrLf                      '保守年月日                                   00000000
            sSql = sSql & " SR.CHG_YMD, " & vbCrLf                      '変更年月日                                   00000000
            sSql = sSql & " SR.INPMAN, " & vbCrLf                       '入力者コード　　　　　　　　　　　　　　　　0000
            sSql = sSql & " SR.CNTER, " & vbCrLf                        '変更カウンター        
            ' Every row gets LOG_FL 0 and the same fixed display mark; neither is read from the
            ' table.
            sSql = sSql & " 0 AS LOG_FL, " & vbCrLf                     'ログフラグ
            sSql = sSql & " '□' AS LOG_FL_Dsp, " & vbCrLf                'ログフラグ(表示用)
            ' Names from the masters pass through ISNULL, so a repair row without a matching
            ' master row gets empty strings; HN.ZAIKO_YOUHI has no ISNULL and is NULL in that
            ' case.
            sSql = sSql & " ISNULL(TK.TOKSK_NM1, '') AS TOKSK_NM1, " & vbCrLf       '得意先名(マスタ)
            sSql = sSql & " ISNULL(TK.TOKSK_NM2, '') AS TOKSK_NM2, " & vbCrLf       '得意先名2(マスタ)
            sSql = sSql & " ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM, " & vbCrLf         '得意先名(タイトル)
            sSql = sSql & " ISNULL(TN1.TAN_RM, '') AS TAN_RM, " & vbCrLf            '担当者名(タイトル)
            sSql = sSql & " ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, " & vbCrLf       '事業所名
            sSql = sSql & " HN.ZAIKO_YOUHI, " & vbCrLf                              '在庫有編集済み
            sSql = sSql & " ISNULL(HN.JIGYOU_CD, '') AS HIN_JIGYOU_CD, " & vbCrLf   '商品マスタ上の事業所コード
            sSql = sSql & " ISNULL(TN2.TAN_RM, '') AS INPMAN_RM " & vbCrLf          '入力者            名称
            sSql = sSql & "FROM " & vbCrLf
            sSql = sSql & " D61_SYURI AS SR " & vbCrLf
            ' The masters are LEFT JOINed, so a repair row still appears when a master row is
            ' missing; every join also matches KAISYA_CD, so master rows of another company never
            ' attach.
            sSql = sSql & " LEFT JOIN M32_TOKSK AS TK ON " & vbCrLf
            sSql = sSql & "  (SR.KAISYA_CD = TK.KAISYA_CD AND " & vbCrLf
            sSql = sSql & "   SR.TOKSK_CD = TK.TOKSK_CD) " & vbCrLf
            sSql = sSql & " LEFT JOIN M52_HIN AS HN ON " & vbCrLf
            sSql = sSql & "  (SR.KAISYA_CD = HN.KAISYA_CD AND " & vbCrLf
            sSql = sSql & "   SR.HIN_CD = HN.HIN_CD) " & vbCrLf
            ' M29_TANTO is joined twice under two aliases: TN1 matches TAN_CD and TN2 matches
            ' INPMAN, giving TAN_RM and INPMAN_RM from the same table.
            sSql = sSql & " LEFT JOIN M29_TANTO AS TN1 ON " & vbCrLf
            sSql = sSql & "  (SR.KAISYA_CD = TN1.KAISYA_CD AND " & vbCrLf
            sSql = sSql & "   SR.TAN_CD = TN1.TAN_CD) " & vbCrLf
            sSql = sSql & " LEFT JOIN M20_JIGYOUSYO AS JG ON " & vbCrLf
            sSql = sSql & "  (SR.KAISYA_CD = JG.KAISYA_CD AND " & vbCrLf
            sSql = sSql & "   SR.JIGYOU_CD = JG.JIGYOU_CD) " & vbCrLf
            sSql = sSql & " LEFT JOIN M29_TANTO AS TN2 ON " & vbCrLf
            sSql = sSql & "  (SR.KAISYA_CD = TN2.KAISYA_CD AND " & vbCrLf
            sSql = sSql & "   SR.INPMAN = TN2.TAN_CD) " & vbCrLf
            sSql = sSql & "WHERE " & vbCrLf
            ' The product filter is added only when the trimmed code is non-empty, and it is an
            ' exact match; single quotes are doubled, so a code O'K is sent as 'O''K'.
            If Trim(txtHinCd.Text) <> "" Then
                sSql = sSql & " SR.HIN_CD = '" & Replace(Trim(txtHinCd.Text), "'", "''") & "' AND " & vbCrLf
            End If
            ' The company condition always comes last, which keeps the WHERE clause valid whether
            ' or not the product line, ending in AND, was added.
            sSql = sSql & " SR.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' " & vbCrLf
            sSql = sSql & " ) AS HIT " & vbCrLf
            ' Grouping on every column of HIT returns each distinct row once; a column added to
            ' the SELECT lists must also be added here, or the statement fails to run.
            sSql = sSql & "GROUP BY " & vbCrLf
            sSql = sSql & " HIT.KAISYA_CD, " & vbCrLf                   '会社コード
            sSql = sSql & " HIT.DATA_NO, " & vbCrLf                     'データ№
            sSql = sSql & " HIT.SETL_YMD, " & vbCrLf                    '修理伝票 締年月日                            00000000
            sSql = sSql & " HIT.MON_SIMYMD, " & vbCrLf                  '修理伝票 年月締年月日                        000000
            sSql = sSql & " HIT.DEN_YMD, " & vbCrLf                     '伝票年月日                                   00000000
            sSql = sSql & " HIT.DEN_YMD_Dsp, " & vbCrLf                 '伝票年月日(表示用)
            sSql = sSql & " HIT.DEN_NO, " & vbCrLf                      '伝票№                                        00000000
            sSql = sSql & " HIT.URI_DATA_NO, " & vbCrLf                 '売上データNo                                 0000000
            sSql = sSql & " HIT.URI_DEN_NO, " & vbCrLf                  '売上伝票No                                   00000000
            sSql = sSql & " HIT.TOKSK_CD, " & vbCrLf                    '破損得意先コード                             00000000
            sSql = sSql & " HIT.NOUNYU_CD, " & vbCrLf                   '修理先コード                                 00000000
            sSql = sSql & " HIT.NOUNYU_NM1, " & vbCrLf                  '修理先名１　　　　　　　　　　　　　　　　　 X(46)
            sSql = sSql & " HIT.NOUNYU_NM2, " & vbCrLf                  '修理先名２　　　　　　　　　　　　　　　　　 X(46)
            sSql = sSql & " HIT.POST_NO, " & vbCrLf                     '修理先郵便番号                               X(8)
            sSql = sSql & " HIT.ADR1, " & vbCrLf                        '修理先住所１　　　　　　　　　　　　　　　　 X(46)
            sSql = sSql & " HIT.ADR2, " & vbCrLf                        '修理先住所２　　　　　　　　　　　　　　　　 X(46)
            sSql = sSql & " HIT.TELNO, " & vbCrLf                       '修理先電話番号                               X(14)
            sSql = sSql & " HIT.FAXNO, " & vbCrLf                       '修理先ＦＡＸ番号                             X(14)
            sSql = sSql & " HIT.GOTANTOU, " & vbCrLf                    '修理先御担当　　　　　　　　　　　　　　　　 X(46)
            sSql = sSql & " HIT.DENKU_CD, " & vbCrLf                    '伝票区コード                                 00
            sSql = sSql & " HIT.SYURI_STATE, " & vbCrLf                 '修理状態　　　　　　                         0
            sSql = sSql & " HIT.SYURI_STATE_NM, " & vbCrLf              '修理状態名称　　　　　　　　　　　　　　　　 X(10)
            sSql = sSql & " HIT.HIN_CD, " & vbCrLf                      '商品コード                                   X(14)
            sSql = sSql & " HIT.HIN_NM1, " & vbCrLf                     '商品名称1　　　　　　　　　　　　　　　　　　X(46)
            sSql = sSql & " HIT.KIKAKU, " & vbCrLf                      '規格・型式　　　　　　　　　　　　　　　　　 X(46)
            sSql = sSql & " HIT.TAN_CD, " & vbCrLf                      '担当者コード                                 0000
            sSql = sSql & " HIT.BUKA_CD, " & vbCrLf                     '部課コード                                   000000
            sSql = sSql & " HIT.JIGYOU_CD, " & vbCrLf                   '事業所コード                                 000
            sSql = sSql & " HIT.SUR, " & vbCrLf                         '数量                                         000000000
            sSql = sSql & " HIT.KIN, " & vbCrLf                         '金額                                         000000000
            sSql = sSql & " HIT.SOUKO_CD, " & vbCrLf                    '倉庫コード                                   000000000
            sSql = sSql & " HIT.START_YMD, " & vbCrLf                   '開始年月日                                   00000000
            sSql = sSql & " HIT.START_YMD_Dsp, " & vbCrLf               '開始年月日(表示用)
            sSql = sSql & " HIT.END_YMD, " & vbCrLf                     '終了年月日                                   00000000
            sSql = sSql & " HIT.END_YMD_Dsp, " & vbCrLf                 '終了年月日(表示用)
            sSql = sSql & " HIT.SYRSK_NM1, " & vbCrLf                   '修理先名１　　　　　　　　　　　　　　　　　 X(46)
            sSql = sSql & " HIT.SYRSK_NM2, " & vbCrLf                   '修理先名２　　　　　　　　　　　　　　　　　 X(46)
            sSql = sSql & " HIT.SYRSK_POST_NO, " & vbCrLf               '修理先郵便番号                               X(8)
            sSql = sSql & " HIT.SYRSK_ADR1, " & vbCrLf                  '修理先住所１　　　　　　　　　　　　　　　　 X(46)
            sSql = sSql & " HIT.SYRSK_ADR2, " & vbCrLf                  '修理先住所２　　　　　　　　　　　　　　　　 X(46)
            sSql = sSql & " HIT.SYRSK_TELNO, " & vbCrLf                 '修理先電話番号                               X(14)
            sSql = sSql & " HIT.SYRSK_FAXNO, " & vbCrLf                 '修理先ＦＡＸ番号                             X(14)
            sSql = sSql & " HIT.SYRSK_GOTANTOU, " & vbCrLf              '修理先御担当　　　　　　　　　　　　　　　　 X(46)
            sSql = sSql & " HIT.NAIYOU, " & vbCrLf                      '内容(備考)　　　　　　　　　　　　　　　　　 X(20)
            sSql = sSql & " HIT.KEKKA, " & vbCrLf                       '結果　　　　　　　　　　　　　　　　　　　　 X(20)
            sSql = sSql & " HIT.DEN_FL, " & vbCrLf                      '伝票フラグ　　　　　　                       0
            sSql = sSql & " HIT.TRK_YMD, " & vbCrLf                     '登録年月日                                   00000000
            sSql = sSql & " HIT.MNT_YMD, " & vbCrLf                     '保守年月日                                   00000000
            sSql = sSql & " HIT.CHG_YMD, " & vbCrLf                     '変更年月日                                   00000000
            sSql = sSql & " HIT.INPMAN, " & vbCrLf                      '入力者コード　　　　　　　　　　　　　　　　0000
            sSql = sSql & " HIT.CNTER, " & vbCrLf                       '変更カウンター
            sSql = sSql & " HIT.LOG_FL, " & vbCrLf                      'ログフラグ
            sSql = sSql & " HIT.LOG_FL_Dsp, " & vbCrLf                  'ログフラグ(表示用)
            sSql = sSql & " HIT.TOKSK_NM1, " & vbCrLf                   '得意先名(マスタ)
            sSql = sSql & " HIT.TOKSK_NM2, " & vbCrLf                   '得意先名2(マスタ)
            sSql = sSql & " HIT.TOKSK_RM, " & vbCrLf                    '得意先名(タイトル)
            sSql = sSql & " HIT.TAN_RM, " & vbCrLf                      '担当者名(タイトル)
            sSql = sSql & " HIT.JIGYOU_RM, " & vbCrLf                   '事業所名
            sSql = sSql & " HIT.ZAIKO_YOUHI, " & vbCrLf                 '在庫有装飾
            sSql = sSql & " HIT.HIN_JIGYOU_CD, " & vbCrLf               '商品マスタ上の事業所コード
            sSql = sSql & " HIT.INPMAN_RM " & vbCrLf                    '入力者            名称
            sSql = sSql & " ) AS A " & vbCrLf
            sSql = sSql & "ORDER BY " & vbCrLf
            ' Descending order puts the most recent dates first and breaks ties with the higher
            ' DATA_NO.
            sSql = sSql & " A.DEN_YMD DESC, A.DATA_NO DESC " & vbCrLf

            PO_Sql = sSql
            MakeSqlRead = 0

        Catch ex As Exception
            Dim sMethodInfo As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sMethodInfo.GetMethod().ReflectedType.ToString & vbCrLf & sMethodInfo.GetMethod().Name
        End Try

    End Function

#End Region


#Region "*** OKボタン押下時処理 ***"
    ''' <summary>
    ''' OKボタン押下時処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SelectData()
        ' Copies the chosen rows into FK03Syu.m_SansyoInfo.SelLst through FK03Syu.SetToStruct and
        ' closes only when at least one row was copied; when nothing can be selected, the form
        ' stays open and SelLst stays empty.
        Dim sErr As String = ""

        Dim OttoInfo As FK03Syu.gtypFK03Syu = Nothing

        Try

            ' SelLst is cleared before any check, so an earlier selection is never left behind,
            ' even when this call exits early.
            FK03Syu.m_SansyoInfo.SelLst.Clear()

            ' Sheet row indices are used directly as DataTable row indices. This holds only while
            ' sheet rows map one to one onto table rows, in the same order.
            If m_ds Is Nothing OrElse m_ds.Tables.Count = 0 OrElse m_ds.Tables(0).Rows.Count = 0 _
                    OrElse spd1_Main.ActiveRowIndex < 0 Then
                Exit Sub
            End If

            ' Several rows are copied only when multi-select mode is on and at least one selection
            ' exists; otherwise the active row alone is copied.
            If m_InitialCond.CanMultiSelect AndAlso spd1_Main.SelectionCount > 0 Then
                '選択された行(複数件）をセット
                For Each oRange As CellRange In spd1_Main.GetSelections()
                    ' A negative Row means the range spans every row, so the loop runs from row 0
                    ' to the last row; otherwise a range with Row 3 and RowCount 2 gives rows 3
                    ' and 4.
                    Dim nFrom As Integer = If(oRange.Row < 0, 0, oRange.Row)
                    Dim nTo As Integer = If(oRange.Row < 0 OrElse oRange.RowCount < 0, spd1_Main.RowCount - 1, oRange.Row + oRange.RowCount - 1)
                    ' Overlapping ranges are not merged, so a row inside two ranges is added
                    ' twice.
                    For nRow As Integer = nFrom To nTo
                        OttoInfo = Nothing
                        ' The whole DataTable row is passed to SetToStruct, including the many
                        ' query columns the sheet does not display.
                        FK03Syu.SetToStruct(m_ds.Tables(0).Rows(nRow), OttoInfo)
                        FK03Syu.m_SansyoInfo.SelLst.Add(OttoInfo)
                    Next
                Next
            Else
                '選択された行(1件分）をセット
                FK03Syu.SetToStruct(m_ds.Tables(0).Rows(spd1_Main.ActiveRowIndex), OttoInfo)
                FK03Syu.m_SansyoInfo.SelLst.Add(OttoInfo)
            End If

            If FK03Syu.m_SansyoInfo.SelLst.Count > 0 Then
                FK03Syu.m_SansyoInfo.IsSelected = True
                ' Close goes through FormClosing, which usually hides the instance; the results
                ' remain in FK03Syu.m_SansyoInfo after the form is gone.
                Me.Close()      '参照画面を閉じる
            End If

        Catch ex As Exception
            Dim sMethodInfo As StackFrame = New StackTrace().GetFrame(0)
            sErr = ex.Message & vbCrLf & vbCrLf & sMethodInfo.GetMethod().ReflectedType.ToString & vbCrLf & sMethodInfo.GetMethod().Name
        Finally
            If sErr <> "" Then
                Call MessageBox.Show(sErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Select対象行の伝票照会を行う
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DenpyoHyouji()
        ' Disables the form and starts bgwKick for the active row; bgwKick_RunWorkerCompleted
        ' re-enables it, and on an early exit or error the Finally block does so instead, after
        ' bringing the form to the front.
        Dim sErr As String = ""
        Dim IsOK As Boolean = False

        Try
            Me.Enabled = False                       '全体を使用不能に

            If m_ds Is Nothing OrElse m_ds.Tables.Count = 0 OrElse m_ds.Tables(0).Rows.Count = 0 _
                    OrElse spd1_Main.ActiveRowIndex < 0 Then
                Exit Sub
            End If

            ' CStr throws on a DBNull DATA_NO, and the catch turns that into a message.
            Dim sDataNo As String = CStr(m_ds.Tables(0).Rows(spd1_Main.ActiveRowIndex).Item("DATA_NO"))

            ' RunWorkerAsync throws if bgwKick is still busy; the catch reports it, and IsOK stays
            ' False.
            bgwKick.RunWorkerAsync()
            IsOK = True

        Catch ex As Exception
            Dim sMethodInfo As StackFrame = New StackTrace().GetFrame(0)
            sErr = ex.Message & vbCrLf & vbCrLf & sMethodInfo.GetMethod().ReflectedType.ToString & vbCrLf & sMethodInfo.GetMethod().Name
        Finally
            If Not IsOK Then
                '画面を最前面に
                Call FK01.FK01_FncToTopGamen(Me.Handle, "")

                '使用可能に
                Me.Enabled = True

                If sErr <> "" Then
                    Call MessageBox.Show(sErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
        End Try

    End Sub

#Region "*** バックグラウンド処理「検索実行」 ***"
    ''' <summary>
    ''' Runs on a worker thread: it reads m_sSql, fills m_ds and writes m_sBgErrMsg without touching
    ''' any control, and passes the outcome to the completion handler through e.Result.
    ''' </summary>
    Private Sub bgwKnsk_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgwKnsk.DoWork
        Try
            ' The failure code is set first, so an exception or an unexpected return code leaves
            ' Ers as the result.
            e.Result = Com01Def.Com01Err.Ers
            m_sBgErrMsg = ""

            ' The return value of ExecuteAdapter decides the outcome: Ok and Inv pass straight
            ' through as results, and any other code is reported with a fixed read-failure
            ' message.
            Select Case FK01.gcnnMain.ExecuteAdapter(m_sSql, m_ds, "")
                Case Com01Def.Com01Err.Ok
                    '検索成功
                    e.Result = Com01Def.Com01Err.Ok

                ' Finding no rows is its own result, not an error, so no message is set.
                Case Com01Def.Com01Err.Inv
                    '検索0件
                    e.Result = Com01Def.Com01Err.Inv

                Case Else
                    m_sBgErrMsg = "データの読み込みに失敗しました。"

            End Select

        Catch ex As Exception
            Dim sMethodInfo As StackFrame = New StackTrace().GetFrame(0)
            m_sBgErrMsg = ex.Message & vbCrLf & vbCrLf & sMethodInfo.GetMethod().ReflectedType.ToString & vbCrLf & sMethodInfo.GetMethod().Name
        End Try
    End Sub

    Private Sub bgwKnsk_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bgwKnsk.ProgressChanged
    End Sub

    ''' <summary>
    ''' Back on the UI thread: binds m_ds, restores the active row, enables btnSelect when there are
    ''' rows, re-enables and shows the form, and moves focus to the sheet or, when there are no
    ''' rows, to the condition area.
    ''' </summary>
    Private Sub bgwKnsk_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgwKnsk.RunWorkerCompleted
        Dim sErr As String = ""
        Dim IsOK As Boolean = False

        Try
            '異常終了
            If CInt(e.Result) = -255 Then
                'バックグラウンドでエラーが起きているときは処理しない
                If m_sBgErrMsg <> "" Then
                    sErr = m_sBgErrMsg
                Else
                    sErr = "バックグラウンド処理でエラーが発生しました。"
                End If

                ' Exit Sub still runs the Finally block, which clears the grid and m_sSql,
                ' re-enables the form and shows sErr; any result other than -255 continues to
                ' binding.
                Exit Sub
            End If

            '検索結果格納処理
            spd1_Main.DataSource = m_ds

            With spd1_Main
                If .RowCount > 0 Then
                    ' The remembered row is kept only during a refresh and only if it still
                    ' exists; for example, a remembered index 7 after a refresh that returns 5
                    ' rows falls back to row 0.
                    If Not m_RefreshOnly_On_Knsk OrElse m_nSelectRowIdx < 0 OrElse m_nSelectRowIdx >= .RowCount Then
                        m_nSelectRowIdx = 0
                    End If
                    ' The active cell is set, scrolled into view, and then set again to the same
                    ' row.
                    .SetActiveCell(m_nSelectRowIdx, 0)
                    spd1.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                    .SetActiveCell(m_nSelectRowIdx, 0)
                End If
            End With

            ' Select is enabled only when the bound result has rows, so after an empty search
            ' Enter, F5 and double-click do nothing.
            btnSelect.Enabled = spd1_Main.RowCount > 0

            IsOK = True

        Catch ex As Exception
            Dim sMethodInfo As StackFrame = New StackTrace().GetFrame(0)
            sErr = ex.Message & vbCrLf & vbCrLf & sMethodInfo.GetMethod().ReflectedType.ToString & vbCrLf & sMethodInfo.GetMethod().Name
        Finally
            Try
                If Not IsOK Then
                    '検索結果表示部をクリア
                    spd1_Main.RowCount = 0
                    ' The failed query is forgotten, so the next Load does a full search rather
                    ' than repeating it.
                    m_ds = Nothing
                    m_sSql = ""

                    btnSelect.Enabled = False
                End If
            Catch ex As Exception

            End Try

            '使用可能に
            Me.Enabled = True
            '検索処理中に入力されてしまうため、検索処理が終わるまで隠しておいたFormを再表示
            Me.Show()

            ' Focus errors are swallowed so that the error message below is still shown.
            Try
                If spd1_Main.RowCount > 0 Then
                    ' With rows present, focus goes to the sheet, so Enter or F5 can select right
                    ' away.
                    spd1.Focus()
                Else
                    ' Starting from pnlJoken1, focus moves forward to the next tab stop, searching
                    ' nested controls and wrapping around; ActiveControl is then focused
                    ' explicitly.
                    Me.SelectNextControl(pnlJoken1, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
            Catch ex As Exception

            End Try

            If sErr <> "" Then
                Call MessageBox.Show(sErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub
#End Region

#Region "*** バックグラウンド処理「起動」 ***"
    ''' <summary>
    ''' Sets -255 and then 0 with no work in between, so the result is 0 unless an exception
    ''' interrupts it.
    ''' </summary>
    Private Sub bgwKick_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgwKick.DoWork
        Try
            e.Result = -255
            m_sBgErrMsg = ""

            e.Result = 0

        Catch ex As Exception
            Dim sMethodInfo As StackFrame = New StackTrace().GetFrame(0)
            m_sBgErrMsg = ex.Message & vbCrLf & vbCrLf & sMethodInfo.GetMethod().ReflectedType.ToString & vbCrLf & sMethodInfo.GetMethod().Name
        End Try
    End Sub

    Private Sub bgwKick_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bgwKick.ProgressChanged
    End Sub

    ''' <summary>
    ''' Any nonzero result shows the worker's message or a generic one; the Finally block always
    ''' re-enables the form that DenpyoHyouji disabled.
    ''' </summary>
    Private Sub bgwKick_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgwKick.RunWorkerCompleted
        Dim sErr As String = ""

        Try
            '異常終了
            If CInt(e.Result) <> 0 Then
                'バックグラウンドでエラーが起きているときは処理しない
                If m_sBgErrMsg <> "" Then
                    sErr = m_sBgErrMsg
                Else
                    sErr = "バックグラウンド処理でエラーが発生しました。"
                End If
            End If

        Catch ex As Exception
            Dim sMethodInfo As StackFrame = New StackTrace().GetFrame(0)
            sErr = ex.Message & vbCrLf & vbCrLf & sMethodInfo.GetMethod().ReflectedType.ToString & vbCrLf & sMethodInfo.GetMethod().Name
        Finally
            '使用可能に
            Me.Enabled = True

            If sErr <> "" Then
                Call MessageBox.Show(sErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

#End Region

#Region "*** Function CheckHyojiPG - 他のプログラムで操作中かチェック ***"
    ''' <summary>
    ''' 他のプログラムで操作中かチェック
    ''' </summary>
    ''' <param name="PI_TargetPgId">対象プログラムID</param>
    ''' <param name="PI_TargetPgNm">対象プログラム名称</param>
    ''' <param name="PI_SyoriNm">処理名称</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:チェックOK、その他エラー。</returns>
    ''' <remarks>
    ''' </remarks>
    Private Function CheckHyojiPG(ByVal PI_TargetPgId As String, ByVal PI_TargetPgNm As String, ByVal PI_SyoriNm As String, ByRef PO_ErrMsg As String) As Integer
        ' Loops until FK01.FK01_FncCheckHyojiPG returns 0: on 15 it brings that window to the
        ' front and asks the user to close it, OK checks again and Cancel gives up; any other
        ' code, or a failed bring-to-front, returns -255.
        Dim nHandle As IntPtr
        CheckHyojiPG = -255

        Try
            PO_ErrMsg = ""

            While True
                Select Case FK01.FK01_FncCheckHyojiPG(PI_TargetPgId, nHandle, PO_ErrMsg)
                    Case 0
                        Exit While
                    Case 15
                        '画面を最前面に
                        If FK01.FK01_FncToTopGamen(nHandle, PO_ErrMsg) < 0 Then
                            Exit Function
                        End If

                        ' After OK the loop runs the check again, so this prompt keeps returning
                        ' until the other screen is closed or the user cancels.
                        If MessageBox.Show(PI_TargetPgNm & "画面は表示中です。" & PI_TargetPgNm & "画面を閉じてからOKボタンをクリックしてください。" & vbCrLf & PI_SyoriNm & "をしない場合は「キャンセル」をクリックしてください", _
                                         C_GAMEN_NAME, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Cancel Then
                            ' Cancel returns -255; no message is set here for that case.
                            Exit Function
                        End If
                    Case Else
                        Exit Function
                End Select
            End While

            CheckHyojiPG = 0

        Catch ex As Exception
            Dim sMethodInfo As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sMethodInfo.GetMethod().ReflectedType.ToString & vbCrLf & sMethodInfo.GetMethod().Name
        End Try

    End Function
#End Region

#Region "*** Function ReadPgHandle - 起動PGテーブルからハンドルを読込 ***"
    ''' <summary>
    ''' 起動PGテーブルからハンドルを読込
    ''' </summary>
    ''' <param name="PI_PgId">プログラムID</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>
    ''' 0   : 存在する
    ''' -255: エラー
    ''' 15  : 存在しない
    ''' </returns>
    ''' <remarks>
    ''' </remarks>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        ' Returns 0 when at least one row with a non-zero HWND exists for the program id, this
        ' terminal and this company, 15 when none exists, and -255 with PO_ErrMsg set for a blank
        ' id or a read failure.
        Dim oGetRet As Com01Def.Com01Err
        Dim sSql As String
        ReadPgHandle = -255

        Dim oComDs As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            ' The id is trimmed first, so an id made only of spaces counts as missing.
            PI_PgId = Trim(PI_PgId)
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Function
            End If
            sSql = ""
            sSql = sSql & "SELECT HWND "
            sSql = sSql & "FROM C14_ACTIVE_PG "
            sSql = sSql & "WHERE "
            sSql = sSql & " HWND <> 0 AND "
            ' All three values are inserted as literals with their single quotes doubled.
            sSql = sSql & " PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            sSql = sSql & " TANID = '" & Replace(FK01.gstrTanmatu, "'", "''") & "' AND "
            sSql = sSql & " KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            oComDs = New DataSet

            '起動中PGテーブルを読込
            oGetRet = FK01.gcnnMain.ExecuteAdapter(sSql, oComDs, "")
            ' Inv means the query ran but matched no row, which is reported as 15; any other
            ' non-Ok code is treated as a read failure.
            If oGetRet <> Com01Def.Com01Err.Ok Then
                If oGetRet = Com01Def.Com01Err.Inv Then
                    '対象レコードなし
                    ReadPgHandle = 15
                Else
                    PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                End If
                Exit Function
            End If

            ReadPgHandle = 0

        Catch ex As Exception
            Dim sMethodInfo As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sMethodInfo.GetMethod().ReflectedType.ToString & vbCrLf & sMethodInfo.GetMethod().Name
        Finally
            Try
                If Not oComDs Is Nothing Then
                    ' The dataset is disposed on every path, including early exits and errors,
                    ' because this cleanup sits in the Finally block.
                    oComDs.Dispose()
                    oComDs = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try

    End Function
#End Region

End Class
