' Code-behind for a search form: it narrows results by conditions and lets the caller pick one or
' more rows from a spread grid. SearchData checks and trims the conditions, builds SQL into
' m_sSql, locks the form and starts bgwKnsk to fill a fresh m_ds. Locking the form fires
' EnabledChanged, which shows the wait cursor and Ani_ProgressRev1. Closing outside a modal call
' only hides the form, after saving the chosen row in m_nSelectRowIdx for the caller. Disposal
' writes the window bounds and column widths to the ini section named by m_sIniSectionNm.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports VBReport.Document
Imports VBReport.CellReport
Imports VBReport.Viewer

Partial Public Class FRM_FK03_SYU
    Inherits System.Windows.Forms.Form

#Region " フォーム定数 "

    'フォーム名

#End Region

#Region " フォームワークエリア "

    ' 初期条件（引数）

    ' スタートアップスクリーン出力

    ' 検索実行SQL・DataSet 

    ' 選択行Index 返却用  ⇒ フォーム破棄後、呼び出し元がIndex取得参照

    ' 内部処理用ステータス

    '最後に使ったiniのセクション名

#End Region

#Region " スタートアップスクリーンメソッド "

    '--------------------------------------------------------------------------------
    '   機能：個別検索・入力等のスタートアップスクリーンの広さを「もっと検索」パネルの非表示の
    '　　　　状態にあわせて修正し、メニューから開かれるスタートアップ画面として整える
    '   引数：  PO_ErrMsg   I/-  エラー内容
    '   戻値：  0  ：成功
    '        -255  ：失敗
    '   備考：
    '--------------------------------------------------------------------------------
    Private Function ShrinkJoken2Panel(ByRef PO_ErrMsg As String) As Integer

        ' Starts at the failure code so that an exception leaves -255 and only a full pass returns
        ' 0.
        ShrinkJoken2Panel = -255
        Dim Ctl As Control = New Control
        Dim subCtl As Control = New Control
        Try
            PO_ErrMsg = ""

            '子コントロールのうち Panel に対して反復処理（非表示の Panel を隠す）
            For Each Ctl In pnlJoken2.Controls
                ' Matches the exact runtime type name, so only plain Panel children are collapsed
                ' or measured.
                If Ctl.GetType().Name = "Panel" Then
                    '孫コントロールに対して反復処理（子コントロールが１つでも表示ならば、親コントロールも表示にしたい）
                    Dim blnIsVisible As Boolean = False
                    For Each subCtl In Ctl.Controls
                        If subCtl.Visible = True Then
                            blnIsVisible = True
                            Exit For
                        End If
                    Next
                    ' A panel with no visible child is disabled and given zero height; sibling
                    ' panels keep their own Top values.
                    If blnIsVisible = False Then
                        '親コントロールに非表示を設定する
                        Ctl.Enabled = False
                        Ctl.Height = 0
                    End If
                End If
            Next

            '一番下の要素の位置からフォーム全体の高さを計算
            Dim nBottom As Integer = 0
            ' The second pass runs after the collapse, so zero-height panels count only by their
            ' Top. For example, panels ending at 40 and 96 give a nBottom of 96.
            For Each Ctl In pnlJoken2.Controls
                If Ctl.GetType().Name = "Panel" Then
                    With Ctl
                        If .Top + .Height > nBottom Then
                            nBottom = .Top + .Height
                        End If
                    End With
                End If
            Next
            ' Adds a 24-pixel margin to the lowest panel bottom (96 gives 120); DispJoken2 applies
            ' this height when the extra conditions are shown.
            m_nGrpJoken2Height_Disp = nBottom + 24

            ShrinkJoken2Panel = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message names the class and the method where the
            ' exception was caught.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

    End Function

    '--------------------------------------------------------------------------------
    '   機能：もっと検索パネルの表示/非表示切替
    '   引数：  PI_IsDisp   I/-  表示か非表示か
    '   戻値：  なし
    '   備考：
    '--------------------------------------------------------------------------------
    Private Sub DispJoken2(ByVal PI_IsDisp As Boolean)

        ' Both the group height and the button caption follow the state, and m_IsDispJoken2
        ' records it so F8 and the button can toggle it.
        If PI_IsDisp Then
            With pnlJoken2
                .Enabled = True
                .Visible = True
            End With
            ' Uses the height from ShrinkJoken2Panel, which must have run first or the group keeps
            ' whatever value the field already held.
            grpJoken2.Height = m_nGrpJoken2Height_Disp
            btnSyousai.Text = "－" & "(F8)"
            m_IsDispJoken2 = True
        Else
            With pnlJoken2
                .Enabled = False
                .Visible = False
            End With
            grpJoken2.Height = m_nGrpJoken2Height_Hide
            btnSyousai.Text = "＋" & "(F8)"
            m_IsDispJoken2 = False
        End If

    End Sub

#End Region

#Region " FRM_F010_001フォームロードより移行："

    Private Sub FRM_FK03_SYU_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged

        ' SearchData sets Enabled to False while the search runs, so the cursor and progress
        ' display follow that lock automatically.
        If Me.Enabled Then      ' 操作可能
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else                    ' 操作不能
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If

    End Sub

    Private Sub FRM_FK03_SYU_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Each shortcut acts only while its button is enabled, so keys obey the same state as
        ' mouse clicks. Marking the key handled stops further processing.
        Select Case e.KeyCode
            Case Keys.F1
                If btnSearch.Enabled Then
                    e.Handled = True
                    ' Focus moves to the button first so the control being edited loses focus,
                    ' just as it would on a real click.
                    btnSearch.Focus()
                    SearchData()
                End If

            Case Keys.F8
                If btnSyousai.Enabled Then
                    e.Handled = True
                    btnSyousai.Focus()
                    DispJoken2(Not m_IsDispJoken2)
                End If

            Case Keys.F10
                If btnDenpyo.Enabled Then
                    e.Handled = True
                    btnDenpyo.Focus()
                    DenpyoHyouji()
                End If

            Case Keys.A
                ' Alt+A selects every row and Alt+C clears the selection, matching btnAll and
                ' btnNone.
                If (e.Alt = True) And btnAll.Enabled Then
                    e.Handled = True
                    btnAll.Focus()
                    SelectRowsAllOrNone(True)
                End If

            Case Keys.C
                If (e.Alt = True) And btnNone.Enabled Then
                    e.Handled = True
                    btnNone.Focus()
                    SelectRowsAllOrNone(False)
                End If

            Case Keys.F5
                If btnSelect.Enabled Then
                    e.Handled = True
                    btnSelect.Focus()
                    SelectData()
                End If

            Case Keys.Escape
                If btnCancel.Enabled Then
                    e.Handled = True
                    btnCancel.Focus()
                    Me.Close()
                End If

        End Select

    End Sub

    Private Sub FRM_FK03_SYU_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' When the system, the MDI parent or the owner closes the form, nothing is recorded and
        ' the close goes ahead.
        Select Case e.CloseReason
            Case CloseReason.WindowsShutDown _
                    , CloseReason.MdiFormClosing _
                    , CloseReason.TaskManagerClosing _
                    , CloseReason.FormOwnerClosing
                Exit Sub
        End Select

        ' Outside ShowDialog the form is actually closed and disposed only when LetFormClose is True.
        If FK03Syu.m_SansyoInfo.LetFormClose = False Then
            With spd1_Main
                If m_InitialCond.CanMultiSelect Then
                    'フォームを閉じて戻る際に、選択されている行が複数の場合、先頭行に戻ることになってしまう。
                    '先頭行を記憶しておく。
                    If .SelectionCount > 0 Then
                        ' With multi-select, the first selection range gives the row, so the
                        ' caller gets a single starting row instead of a reset to the top.
                        m_nSelectRowIdx = .GetSelection(0).Row
                    Else
                        m_nSelectRowIdx = -1
                    End If
                Else
                    'フォームを閉じて戻る際に、選択されている行があるのに無選択にすることは望ましく無い。
                    '無選択になる場合、呼び出し元の同じ行をアクティブにする。
                    'ただし選択されていない状態も有るため、記憶しておく。
                    If .ActiveRowIndex >= 0 Then
                        ' With single select, the active row is returned; -1 tells the caller that
                        ' no row was active.
                        m_nSelectRowIdx = .ActiveRowIndex
                    Else
                        m_nSelectRowIdx = -1
                    End If
                End If
            End With
            ' ShowDialog hides a closed dialog without disposing it, and Mono gives the caller back
            ' only on a real close: a modal close goes through (FRM_FK03_Base does the same).
            If Me.Modal Then Exit Sub
            ' Cancelling and hiding keeps the instance and its grid contents alive for the next
            ' call; only a LetFormClose of True lets it really close.
            e.Cancel = True
            Me.Hide()
        Else
            Exit Sub
        End If


    End Sub

    ''' <summary>
    ''' 隠れたら呼出元の入力中の項目にフォーカスを戻す（呼出元のメッセージループで、使えるようになってから）
    ''' </summary>
    Private Sub FRM_FK03_SYU_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' Runs both when FormClosing hides the form and when a modal dialog is closed.
        If Not Me.Visible Then Com09.COM09_FocusOwnerLater(Me)
    End Sub

    Private Sub FRM_FK03_SYU_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed

        Try
            ' m_ds is also replaced by each search, so it may already have been released.
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If

            ' Layout is saved only when an ini section was set; with an empty name nothing is
            ' written.
            If m_sIniSectionNm <> "" Then
                '列幅を保存
                Call SaveColWidth()
                'フォームを閉じる直前のサイズや状態をiniに記録する。
                'フォーム個別のiniだとメンテナンスが大変なので、2024年時点ではPg.iniに記録する
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "WindowState", CStr(Me.WindowState))
                ' When the window is maximised or minimised, these bounds are those of that state,
                ' stored beside WindowState.
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenLeft", CStr(Me.Left))
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenTop", CStr(Me.Top))
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenWidth", CStr(Me.Width))
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenHeight", CStr(Me.Height))
            End If

        Catch ex As Exception
            'Disposeイベントの中でMessageBox出すのも気がひけるので動作確認はしない
            '何かいる場合には聞いてください。
        End Try

    End Sub

    '列幅を保存
    Private Sub SaveColWidth()

        ' Saves columns 0 through 8. Each key is "ColWidth_" plus the colIdx member name for that
        ' index, so the keys stay stable if columns are reordered in the enum.
        For nColIdx As Integer = 0 To 8
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "ColWidth_" & CType(nColIdx, colIdx).ToString, CStr(spd1_Main.Columns(nColIdx).Width))
        Next

    End Sub

    Private Sub NrmCtl_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles txtDenYmd_Fr.GotFocus _
                    , txtDenYmd_To.GotFocus _
                    , txtEndYmd_Fr.GotFocus _
                    , txtEndYmd_To.GotFocus _
                    , txtStartYmd_Fr.GotFocus _
                    , txtStartYmd_To.GotFocus
        ' Only the date inputs are handled. When a value is present, the two characters starting
        ' at offset 4 are selected; an empty date keeps the default caret.
        If TypeName(sender) = "Ctl_GcColorDate" Then
            Dim ctlGcColorDtNyu As Ctl_GcColorDate = DirectCast(sender, Ctl_GcColorDate)
            If Not IsNothing(ctlGcColorDtNyu.Value) Then
                With ctlGcColorDtNyu
                    .SelectionStart = 4
                    .SelectionLength = 2
                End With
            End If
        End If

    End Sub

    Private Sub cboUnEditableFirstBlank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles cboJigyou.KeyDown

        ' While the drop-down list is open its own key handling applies.
        If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Delete, Keys.Back
                ' Delete and Backspace are always consumed, so they never edit the text. They only
                ' reset to the first item when the combo is editable and not already there.
                e.Handled = True
                Dim cboUnEditableFirstBlank As Ctl_GcColorCombo = DirectCast(sender, Ctl_GcColorCombo)
                If cboUnEditableFirstBlank.Enabled AndAlso
                        cboUnEditableFirstBlank.ReadOnly = False AndAlso
                        cboUnEditableFirstBlank.SelectedIndex <> 0 Then

                    cboUnEditableFirstBlank.SelectedIndex = 0
                    ' Modified is set by hand because the index was changed in code, not by the
                    ' user.
                    cboUnEditableFirstBlank.Modified = True
                End If
        End Select

    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Me.SearchData()
    End Sub

    Private Sub btnSyousai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSyousai.Click
        DispJoken2(Not m_IsDispJoken2)
    End Sub

    Private Sub txtInpmanCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtInpmanCd.KeyDown

        If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                ' Shift+Enter moves to the previous tab stop, wrapping at the ends; plain Enter
                ' jumps to the search button so the next Enter searches.
                If e.Shift Then
                    Me.SelectNextControl(DirectCast(sender, Control), False, True, True, True)
                Else
                    btnSearch.Focus()
                End If

        End Select

    End Sub

    '========================================================================================
    '　状態表示グリッド
    '========================================================================================
    Private Sub spd1_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spd1.CellDoubleClick
        ' A double-click picks the row only when selection is allowed, as with F5 and Enter.
        If btnSelect.Enabled Then SelectData()
    End Sub

    Private Sub spd1_ColumnWidthChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spd1.ColumnWidthChanged
        With spd1_Main
            For Each columnExtent As ColumnWidthChangeExtents In e.ColumnList
                For Col As Integer = columnExtent.FirstColumn To columnExtent.LastColumn
                    With .Columns(Col)
                        ' Keeps any visible column at least 5 pixels wide so a drag cannot shrink
                        ' it to nothing. For example, a column dragged to 2 is reset to 5; hidden
                        ' columns are left alone.
                        If (.Visible) AndAlso (.Width < 5) Then
                            .Width = 5
                        End If
                    End With
                Next
            Next
        End With

    End Sub

    Private Sub spd1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles spd1.KeyDown
        ' Enter on the grid confirms the selection instead of moving down a row.
        If e.KeyCode = Keys.Enter Then
            If btnSelect.Enabled Then
                e.Handled = True
                SelectData()
            End If
        End If
    End Sub

    '========================================================================================
    '　ボタン押下
    '========================================================================================
    Private Sub btnDenpyo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDenpyo.Click
        DenpyoHyouji()
    End Sub

    Private Sub btnAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAll.Click
        SelectRowsAllOrNone(True)
    End Sub

    Private Sub btnNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNone.Click
        SelectRowsAllOrNone(False)
    End Sub

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        SelectData()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    '--------------------------------------------------------------------------------
    '   機能：項目エラーチェック（Joken）
    '   引数：  PO_FocusCtl I/ -フォーカスセットコントロール
    '           PO_ErrMsg   I/-  エラー内容
    '   戻値：  0  ：成功
    '        -255  ：失敗
    '   備考：① 全体的に制約の強いエラーチェックを行う
    '--------------------------------------------------------------------------------
    Private Function ErrCheck_Joken(ByRef PO_FocusCtl As Control, _
                                    ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 on any early Exit Function. PO_FocusCtl then names the field for SearchData
        ' to focus and PO_ErrMsg holds the text to show.
        ErrCheck_Joken = -255

        Try
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            '前後の空白を除去
            With txtHinCd
                ' Trimmed values are written back to the boxes, so the SQL built next and the
                ' screen both use them.
                .Text = .Text.Trim
            End With
            With txtBukaCd
                .Text = .Text.Trim
            End With
            With txtTanCd
                .Text = .Text.Trim
            End With
            With txtUriDenNo
                .Text = .Text.Trim
            End With
            With txtTokskCd
                .Text = .Text.Trim
            End With
            With txtNounyuCd
                .Text = .Text.Trim
            End With
            With txtSyuNm_Like
                .Text = .Text.Trim
            End With
            With txtHinNm_Like
                .Text = .Text.Trim
            End With
            With txtNaiyou_Like
                .Text = .Text.Trim
            End With
            With txtKekka_Like
                .Text = .Text.Trim
            End With
            With txtInpmanCd
                .Text = .Text.Trim
            End With

            ' With all four status boxes off, no row can match, so the search is refused before it
            ' reaches the database.
            If chkSyuState_Res.Checked = False AndAlso
                chkSyuState_Rep.Checked = False AndAlso
                chkSyuState_Maint.Checked = False AndAlso
                chkSyuState_RepMaint.Checked = False Then
                PO_ErrMsg = "状況が全てOFFだと該当するデータはありません。"
                PO_FocusCtl = chkSyuState_Res
                Exit Function
            End If

            If txtDenNo_Fr.Text <> "" AndAlso txtDenNo_To.Text <> "" Then
                ' Compared as integers, so 120 to 95 is rejected while 95 to 120 passes. Text that
                ' CInt cannot convert ends in the Catch with the exception message and no focus
                ' control.
                If CInt(txtDenNo_Fr.Text) > CInt(txtDenNo_To.Text) Then
                    ' 範囲指定が不正な場合
                    PO_ErrMsg = "伝票Noの範囲指定が不正です。"
                    PO_FocusCtl = txtDenNo_To
                    Exit Function
                End If
            End If

            If Trim(txtDenYmd_Fr.Text) <> "" AndAlso Trim(txtDenYmd_To.Text) <> "" Then
                ' Dates are compared as displayed strings, character by character, which orders
                ' them correctly only while both share the same fixed-width format.
                If (txtDenYmd_Fr.Text > txtDenYmd_To.Text) Then
                    ' 範囲指定が不正な場合
                    PO_ErrMsg = "伝票日付の範囲指定が不正です。"
                    PO_FocusCtl = txtDenYmd_To
                    Exit Function
                End If
            End If

            If Trim(txtStartYmd_Fr.Text) <> "" AndAlso Trim(txtStartYmd_To.Text) <> "" Then
                If (txtStartYmd_Fr.Text > txtStartYmd_To.Text) Then
                    ' 範囲指定が不正な場合
                    PO_ErrMsg = "開始日の範囲指定が不正です。"
                    PO_FocusCtl = txtStartYmd_To
                    Exit Function
                End If
            End If

            If Trim(txtEndYmd_Fr.Text) <> "" AndAlso Trim(txtEndYmd_To.Text) <> "" Then
                If (txtEndYmd_Fr.Text > txtEndYmd_To.Text) Then
                    ' 範囲指定が不正な場合
                    PO_ErrMsg = "終了日の範囲指定が不正です。"
                    PO_FocusCtl = txtEndYmd_To
                    Exit Function
                End If
            End If

            ' Reached only when every range check passes; the first failing check wins and the To
            ' field of that range gets focus.
            ErrCheck_Joken = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

    End Function

    '--------------------------------------------------------------------------------
    '   機能：検索処理
    '   引数：  PI_RefreshOnly  I/-  再表示のみか
    '   戻値：  なし
    '   備考：
    '--------------------------------------------------------------------------------
    Private Sub SearchData(Optional ByVal PI_RefreshOnly As Boolean = False)

        Dim strErrMsg As String = ""
        Dim FocusCtl As Control = Nothing
        Dim blnReadDB As Boolean = False

        Try
            'フォーム全体の操作をロック
            Me.Enabled = False

            ' Stored in a field so the background search can tell a refresh from a new search.
            m_RefreshOnly_On_Knsk = PI_RefreshOnly

            'グリッドをクリアしてから処理を開始する
            spd1_Main.RowCount = 0
            ' A refresh skips the checks and reuses the m_sSql built by the previous search.
            If m_RefreshOnly_On_Knsk = False Then

                'エラーチェック（Joken）
                If Me.ErrCheck_Joken(FocusCtl, strErrMsg) <> 0 Then
                    Exit Try
                End If

                'SQL文生成
                If Me.MakeSqlRead(m_sSql, strErrMsg) <> 0 Then
                    Exit Try
                End If

            End If

            ' A limit of 0 hides the label; otherwise the limit is shown with thousands
            ' separators, for example 1500 as "1,500".
            If FK01.gunyDEN_SEARCH_TOP = 0 Then
                lblSrsrchTop.Text = ""
            Else
                lblSrsrchTop.Text = "上位" & FK01.gunyDEN_SEARCH_TOP.ToString("#,##0") & "件まで表示"
            End If

            ' The previous result set is released before a new empty DataSet is made for bgwKnsk
            ' to fill.
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If

            '検索実行 
            m_ds = New DataSet

            ' RunWorkerAsync returns at once. Setting blnReadDB keeps the Finally block from
            ' unlocking the form, so it stays disabled while the worker runs.
            bgwKnsk.RunWorkerAsync()
            blnReadDB = True

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' The cleanup runs only when the method leaves before starting the worker, through a
            ' failed check, an SQL error or an exception.
            If blnReadDB = False Then
                '処理を抜けるのがDB参照処理を始める前の場合に実行
                Try
                    spd1_Main.RowCount = 0
                    m_ds = Nothing
                    ' Clearing the SQL also means a later refresh has no query to repeat.
                    m_sSql = ""
                    btnSelect.Enabled = False
                Catch ex As Exception
                End Try

                'フォーム全体の操作をロック解除
                Me.Enabled = True

                'フォーカス移動
                Try
                    If FocusCtl IsNot Nothing Then
                        ' A control whose parent name starts with "pnlJoken2" sits in the extra
                        ' conditions, so that panel is opened first to make the control reachable.
                        If FocusCtl.Parent.Name.Substring(0, 9) = "pnlJoken2" Then
                            If m_IsDispJoken2 = False Then
                                '検索条件２（もっと検索）を開く
                                DispJoken2(True)
                            End If
                        End If
                        If FocusCtl.Enabled Then
                            FocusCtl.Focus()
                        End If
                    End If
                    FocusCtl = Nothing
                Catch ex As Exception
                End Try

                ' The message appears after the form is unlocked and focus has moved, so the user
                ' can correct the marked field at once.
                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
        End Try

    End Sub

    '--------------------------------------------------------------------------------
    '   機能：グリッド行選択 全行or全未選択
    '   引数：  PI_Select  I/-TRUE:全行 , FALSE:全未
    '   戻値：  なし
    '   備考：
    '--------------------------------------------------------------------------------
    Private Sub SelectRowsAllOrNone(ByVal PI_Select As Boolean)

        Dim strErrMsg As String = ""

        Try
            With spd1_Main
                ' The selection is cleared first so ranges do not pile up. One block from row 0,
                ' column 0 covering RowCount by ColumnCount rows and columns then selects the
                ' whole grid; with no rows only the clear happens.
                If PI_Select Then
                    '全行選択
                    .Models.Selection.ClearSelection()
                    If .RowCount > 0 Then
                        .Models.Selection.AddSelection(0, 0, .RowCount, .ColumnCount)
                    End If

                Else
                    '全未選択
                    .Models.Selection.ClearSelection()

                End If
            End With

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' Only an exception fills strErrMsg here, so a normal call shows nothing.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

#End Region

End Class
