' Runs the list and detail views of a product master form: it switches the two panels, enables the
' function-key buttons for each mode, and keeps a separate editor control floating over the active
' grid cell. ShowItiranPanel and ShowKobetuPanel dock one panel and hide the other, then call
' SubChangeMode, which stores the mode in m_mode. The grid's cell, scroll, resize and focus events
' share m_curRow, m_curCol, m_curEditor and m_SpdMouseDownFlg, and route through ShowEditor and
' ResizeEditor to place or hide the editor. Clicking the checkbox columns 48 or 52 clears their
' dependent cells, re-applies the row's lock state and marks the row changed. Errors are caught
' locally and reported as the exception text followed by the declaring class and method name.
Imports VB = Microsoft.VisualBasic
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors

Partial Public Class ProductMasterForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Acts only when gunyMIHARAI_OPTION equals genmMiharaiOption.Ari; otherwise every row is
    ''' skipped and 0 is returned. Returns 0 on success and -255 on an exception, with PO_ErrMsg
    ''' filled in that case. An empty range (PI_FirstRow &gt; PI_LastRow) returns 0 without touching
    ''' any cell.
    ''' </summary>
    Private Function SetSpdCellLock_ByVal(ByVal PI_FirstRow As Integer, _
                                ByVal PI_LastRow As Integer, _
                                ByRef PO_ErrMsg As String _
                              ) As Integer

        ' Preset the failure code so that an exception anywhere in the loop leaves -255 as the
        ' result.
        SetSpdCellLock_ByVal = -255
        Try
            PO_ErrMsg = ""

            For i As Integer = PI_FirstRow To PI_LastRow
                '手入力ロック
                If gunyMIHARAI_OPTION = genmMiharaiOption.Ari Then
                    ' A blank cell converts to 0 and leaves column 48 alone, while any positive
                    ' number locks 48 whatever it holds; text that is not numeric makes CInt
                    ' throw, which ends the whole range early.
                    If CInt(spdMaster.ActiveSheet.Cells(i, 1).Value) > 0 Then
                        SpdComm.SetCellState(spdMaster.ActiveSheet, i, 48, SpdComm.genmCellState.UnEditable_Skip)
                        spdMaster.ActiveSheet.Cells(i, 48).Locked = True
                    End If
                    ' The value in column 48 gates columns 49 to 52 as a group: checked makes all
                    ' four editable, unchecked makes them uneditable and skipped, and the Locked
                    ' flag of 52 is set explicitly in both branches.
                    If spdMaster.ActiveSheet.Cells(i, 48).Value Then
                        SpdComm.SetCellState(spdMaster.ActiveSheet, i, 49, SpdComm.genmCellState.Editable_NoSkip)
                        SpdComm.SetCellState(spdMaster.ActiveSheet, i, 50, SpdComm.genmCellState.Editable_NoSkip)
                        SpdComm.SetCellState(spdMaster.ActiveSheet, i, 51, SpdComm.genmCellState.Editable_NoSkip)
                        SpdComm.SetCellState(spdMaster.ActiveSheet, i, 52, SpdComm.genmCellState.Editable_NoSkip)
                        spdMaster.ActiveSheet.Cells(i, 52).Locked = False
                    Else
                        SpdComm.SetCellState(spdMaster.ActiveSheet, i, 49, SpdComm.genmCellState.UnEditable_Skip)
                        SpdComm.SetCellState(spdMaster.ActiveSheet, i, 50, SpdComm.genmCellState.UnEditable_Skip)
                        SpdComm.SetCellState(spdMaster.ActiveSheet, i, 51, SpdComm.genmCellState.UnEditable_Skip)
                        SpdComm.SetCellState(spdMaster.ActiveSheet, i, 52, SpdComm.genmCellState.UnEditable_Skip)
                        spdMaster.ActiveSheet.Cells(i, 52).Locked = True
                    End If
                    ' Column 52 is read after it may have been locked above, so its own stored
                    ' value still decides 53 to 55; the ButtonClicked handler sets 52 to False
                    ' when 48 is cleared, which is what takes 53 to 55 down with it.
                    If spdMaster.ActiveSheet.Cells(i, 52).Value Then
                        SpdComm.SetCellState(spdMaster.ActiveSheet, i, 53, SpdComm.genmCellState.Editable_NoSkip)
                        SpdComm.SetCellState(spdMaster.ActiveSheet, i, 54, SpdComm.genmCellState.Editable_NoSkip)
                        SpdComm.SetCellState(spdMaster.ActiveSheet, i, 55, SpdComm.genmCellState.Editable_NoSkip)
                    Else
                        SpdComm.SetCellState(spdMaster.ActiveSheet, i, 53, SpdComm.genmCellState.UnEditable_Skip)
                        SpdComm.SetCellState(spdMaster.ActiveSheet, i, 54, SpdComm.genmCellState.UnEditable_Skip)
                        SpdComm.SetCellState(spdMaster.ActiveSheet, i, 55, SpdComm.genmCellState.UnEditable_Skip)
                    End If
                End If
            Next

            SetSpdCellLock_ByVal = 0

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is this method's own frame, so the message ends with
            ' this class and method name, separated from the exception text by a blank line.
            Dim objSTrace As New StackTrace()
            Dim objSFrame As StackFrame = objSTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & _
                                                    Chr(13) & Chr(10) & _
                                                    objSFrame.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) & _
                                                    objSFrame.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Sets the enabled state of buttons F5 to F11, plus some captions and panels, for the
    ''' requested mode, consulting the m_kengen* flags for F5, F9, F10 and F11 and for btnHyoji.
    ''' Buttons not named in a case keep their current state, so the result depends on the mode that
    ''' was set before.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim strErrMsg As String = ""

        Try
            Select Case PI_Mode
                ' InitErr hides both panels and disables F5 to F11 in one step; it is used both
                ' while a panel is being rebuilt and after a failure.
                Case MyMode.InitErr
                    pnlKobetu.Visible = False
                    pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.ItiranInit
                    btnF8.Text = "個別表示"
                    If m_kengenHyj Then
                        btnHyoji.Enabled = True
                    Else
                        btnHyoji.Enabled = False
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    If m_kengenHyj Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    If m_kengenAdd Then
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    End If
                ' F5 is only touched while it is disabled, so repeated calls after each grid edit
                ' keep it enabled; with none of the Add, Edt or Del flags set it stays out of use.
                Case MyMode.ItiranChanged
                    If btnF5.Enabled = False Then
                        If m_kengenAdd Or m_kengenEdt Or m_kengenDel Then
                            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                        Else
                            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                        End If
                    End If

                ' In the detail view btnF8 is captioned as the way back to the list, and only F8
                ' and, with m_kengenHyj, F10 are left usable until a record is loaded.
                Case MyMode.KobetuInit
                    btnF8.Text = "一覧表示"
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    If m_kengenHyj Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)


                ' F5 depends only on m_kengenAdd here, and F9 stays disabled whatever m_kengenDel
                ' holds.
                Case MyMode.KobetuAdd
                    If m_kengenAdd Then
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    If m_kengenHyj Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' F5 starts disabled for an existing record and is turned on later by
                ' KobetuEditChanged; F9 depends on m_kengenDel.
                Case MyMode.KobetuEdit
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)
                    If m_kengenDel Then
                        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    End If
                    If m_kengenHyj Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    If m_kengenAdd Then
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    End If

                ' This case can only enable F5; without m_kengenEdt it leaves F5 disabled as
                ' KobetuEdit set it.
                Case MyMode.KobetuEditChanged
                    If btnF5.Enabled = False Then
                        If m_kengenEdt Then
                            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                        End If
                    End If
                Case Else
                    ' A rejected mode does not leave the method early, so the assignment below
                    ' still stores it in m_mode before the message is shown.
                    strErrMsg = "入力パラメータが不正です。" & VB.vbCrLf & _
                                                            "PI_Mode = " & CStr(PI_Mode) & _
                                                            "  SubChangeModeプロシージャ"
            End Select

            ' Runs for every mode that reached the end of the Select without an exception.
            m_mode = PI_Mode

            Exit Sub

        Catch ex As Exception
            Dim objSTrace As New StackTrace()
            Dim objSFrame As StackFrame = objSTrace.GetFrame(0)
            strErrMsg = ex.Message & Chr(13) & Chr(10) & _
                                                    Chr(13) & Chr(10) & _
                                                    objSFrame.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) & _
                                                    objSFrame.GetMethod.Name
        Finally
            ' The Finally shows both the invalid-parameter text and exception text, and it also
            ' runs after the Exit Sub in the Try block.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the list view from scratch and returns 0, or -255 if SpdAddRow fails or an
    ''' exception occurs. The order matters: buttons are disabled first, the settings are read
    ''' before the column layout is applied, and list mode is entered only once the panel is
    ''' visible.
    ''' </summary>
    Private Function ShowItiranPanel() As Integer
        Dim strErrMsg As String = ""
        ShowItiranPanel = -255

        Try

            m_curTaisyo = enmTaisyo.Itiran

            ' Disabling everything first means a failure part-way through leaves no function key
            ' usable; the Catch sets InitErr again for the same reason.
            SubChangeMode(MyMode.InitErr)

            spdMaster.ActiveSheetIndex = 0

            '初期情報の取得（スプレッド情報を取得するためシート操作より先に行う）
            ReadSetteiFile()
            ' Applies the list column layout right after ReadSetteiFile has loaded the spreadsheet
            ' settings it is based on.
            SetColumnHyoji_Itiran()

            '初期化
            radSearchNm.Checked = True
            Me.txtJoken.Text = ""
            Me.lblCurrentName.Text = ""

            '不要なエディターを消しておく
            txtItiranMstCd.Visible = False
            txtItiranCd.Visible = False
            txtItiranStr.Visible = False
            cboItiranCombo.Visible = False
            cboItiranTaniNm.Visible = False
            txtItiranBugyoKmk.Visible = False
            txtItiranBugyoHjo.Visible = False
            txtItiranDaijinKmk.Visible = False
            txtItiranDaijinHjo.Visible = False
            txtItiranYayoiHjo.Visible = False
            txtItiranHinBnr1.Visible = False
            txtItiranHinBnr2.Visible = False
            txtItiranHinBnr3.Visible = False


            ' The sheet is emptied and then filled by SpdAddRow; a negative result abandons setup
            ' with -255, no message from this method and the buttons still in the InitErr state.
            spdMaster.ActiveSheet.RowCount = 0
            If SpdAddRow() < 0 Then
                Exit Function
            End If

            'スプレッドを初期インスタンス状態に戻す
            spdMaster.ActiveSheet.SetActiveCell(0, 5)
            ' Showing cell (0,5) aligned top-left scrolls the view back to its origin, and
            ' re-activating (0,2) with Nearest alignment then moves the active cell without
            ' scrolling again.
            spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
            spdMaster.ActiveSheet.SetActiveCell(0, 2)
            spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            ' -1 matches no real row, so the next EnterCell or ShowEditor treats any row as new
            ' and refreshes the current-name heading.
            m_curRow = -1

            ' The visible panel is docked Fill and the hidden one undocked, so the two panels take
            ' turns occupying the same client area.
            pnl1.Dock = System.Windows.Forms.DockStyle.Fill
            pnl1.Visible = True
            pnlKobetu.Visible = False
            pnlKobetu.Dock = DockStyle.None

            Me.ActiveControl = txtJoken

            SubChangeMode(MyMode.ItiranInit)

            ShowItiranPanel = 0
            Exit Function

        Catch ex As Exception
            Dim objSTrace As New StackTrace()
            Dim objSFrame As StackFrame = objSTrace.GetFrame(0)
            strErrMsg = ex.Message & Chr(13) & Chr(10) & _
                                                    Chr(13) & Chr(10) & _
                                                    objSFrame.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) & _
                                                    objSFrame.GetMethod.Name
            SubChangeMode(MyMode.InitErr)
        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else

            End If

        End Try
    End Function

    ''' <summary>
    ''' Shows the detail panel and returns 0, or -255 on an exception. The code is trimmed first, so
    ''' a code made only of spaces opens an empty detail view exactly like "".
    ''' </summary>
    Private Function ShowKobetuPanel(ByVal PI_Cd As String) As Integer

        Dim strErrMsg As String = ""
        ShowKobetuPanel = -255
        Try
            PI_Cd = Trim(PI_Cd)

            m_curTaisyo = enmTaisyo.Detail

            ' Reset the detail controls before the panel becomes visible, so values from a
            ' previously shown record do not flash up.
            KobetuInitContorl()

            ' Reapplied each time the panel opens, so txtNm1's reading-string output to Account is
            ' always in Codepoint mode.
            ImeComp.SetReadingStringOutput(txtNm1, New ReadingStringOutput(Account, ReadingStringOutputMode.Codepoint))

            pnl1.Visible = False
            pnl1.Dock = DockStyle.None
            pnlKobetu.Dock = System.Windows.Forms.DockStyle.Fill
            pnlKobetu.Visible = True

            Me.ActiveControl = txtCd

            ' Mode is set to KobetuInit before any code is entered, so handling triggered by the
            ' focus move below starts from that button state.
            SubChangeMode(MyMode.KobetuInit)

            '一覧で選択されていた行のコードを設定。
            If PI_Cd <> "" Then
                Me.txtCd.Text = PI_Cd
                '内容を表示
                Me.SelectNextControl(txtCd, True, True, True, True)
            End If

            ShowKobetuPanel = 0
            Exit Function

        Catch ex As Exception
            Dim objSTrace As New StackTrace()
            Dim objSFrame As StackFrame = objSTrace.GetFrame(0)
            strErrMsg = ex.Message & Chr(13) & Chr(10) & _
                                                    Chr(13) & Chr(10) & _
                                                    objSFrame.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) & _
                                                    objSFrame.GetMethod.Name
            SubChangeMode(MyMode.InitErr)
        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else

            End If

        End Try
    End Function


    '--------------[一覧制御]--------------

    Private Sub btnHyoji_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) _
        Handles btnHyoji.Click
        ' Delegates to FncShowItiran.
        Call FncShowItiran()
    End Sub

    '********************************************
    '  イベント名　セルダブルクリック
    '********************************************

    Private Sub txtItiranCd_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtItiranCd.DoubleClick
        ' The floating txtItiranCd editor covers the cell it is placed on and takes the mouse, so
        ' its double-click gets the same action as a grid double-click.
        SubF8Syori()
    End Sub

    Private Sub spdMaster_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMaster.CellDoubleClick

        ' Only column 3 reacts to a double-click; every other column ignores it.
        Select Case e.Column
            Case 3                                                    '商品名
                SubF8Syori()
        End Select

    End Sub


    ''' <summary>
    ''' Column 2 makes the clicked row current; columns 48 and 52 are checkboxes whose state decides
    ''' which neighbouring cells may be edited.
    ''' </summary>
    Private Sub spdMaster_ButtonClicked(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles spdMaster.ButtonClicked
        Dim strErrMsg As String = ""

        Select Case e.Column
            Case 2
                '行ヘッダーにカレント行マーク表示
                SetLineBackColor(e.Row)
                SubChangeMode(MyMode.ItiranChanged)
            Case 48, 52 '価格固定、数値固定
                ' Example: unchecking 48 while 52 is checked clears 49 to 51 and sets 52 to False,
                ' so the next test also clears 53 to 55, and the lock pass makes 49 to 55
                ' uneditable.
                If Not CBool(spdMaster.ActiveSheet.Cells(e.Row, 48).Value) Then
                    '価格ロックOFFなら日時、改定後価格はクリア
                    spdMaster.ActiveSheet.Cells(e.Row, 49).Text = ""
                    spdMaster.ActiveSheet.Cells(e.Row, 51).Text = ""
                    '上記によって－、/などが表示されていた場合の削除
                    spdMaster.ActiveSheet.Cells(e.Row, 50).Text = ""
                    spdMaster.ActiveSheet.Cells(e.Row, 52).Value = False
                End If
                If Not CBool(spdMaster.ActiveSheet.Cells(e.Row, 52).Value) Then
                    '数値ロックOFFなら日時はクリア
                    spdMaster.ActiveSheet.Cells(e.Row, 53).Text = ""
                    spdMaster.ActiveSheet.Cells(e.Row, 55).Text = ""
                    '上記によって－、/などが表示されていた場合の削除
                    spdMaster.ActiveSheet.Cells(e.Row, 54).Text = ""
                End If


                ' The lock rules are re-applied to the clicked row only, after the clearing above,
                ' so they see the updated checkbox values.
                Call SetSpdCellLock_ByVal(e.Row, e.Row, strErrMsg)
                ' The header colour and the "1" in m_chgCol together mark the row as changed.
                spdMaster.ActiveSheet.RowHeader.Rows(e.Row).BackColor = gcolorChangeRow
                spdMaster.ActiveSheet.Cells(e.Row, m_chgCol).Value = "1"
                SubChangeMode(MyMode.ItiranChanged)

        End Select
    End Sub

    Private Sub spdMaster_ColumnWidthChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spdMaster.ColumnWidthChanged
        ResizeEditor()
    End Sub

    Private Sub spdMaster_RowHeightChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.RowHeightChangedEventArgs) Handles spdMaster.RowHeightChanged
        ResizeEditor()
    End Sub

    Private Sub spdMaster_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles spdMaster.Enter
        ' On keyboard entry, focus passes straight to a visible, enabled editor; after a mouse
        ' press it stays on the grid so the click can pick a cell.
        If m_SpdMouseDownFlg = False Then
            If m_curEditor Is Nothing = False Then
                If m_curEditor.Visible = True Then
                    If m_curEditor.Enabled = True Then
                        Me.ActiveControl = m_curEditor
                    End If
                End If
            End If
        End If
        ' The flag is reset on each entry, so it only describes the focus change that immediately
        ' follows a MouseDown.
        m_SpdMouseDownFlg = False
        ShowSetumei(m_curRow, m_curCol)
    End Sub

    Private Sub spdMaster_EnterCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdMaster.EnterCell
        ' Clearing the flag here keeps a click that lands on a cell from blocking the editor's
        ' focus on the next Enter.
        m_SpdMouseDownFlg = False
        ShowEditor(e.Row, e.Column)
        ' ShowEditor normally sets m_curRow to e.Row, so this only runs when it returned before
        ' that point, such as for an out-of-range cell.
        If m_curRow <> e.Row Then
            SetCurrentName(e.Row)
        End If
    End Sub

    Private Sub spdMaster_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles spdMaster.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub

    Private Sub spdMaster_LeaveCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spdMaster.LeaveCell
        '値が変わった場合はValidatingが先に走る
        m_SpdMouseDownFlg = False
        HideEditor(True)

    End Sub

    Private Sub spdMaster_LeftChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spdMaster.LeftChange
        If m_curEditor Is Nothing = False Then
            ' Frozen columns do not move when scrolling horizontally, so only an editor on a
            ' scrolling column needs repositioning.
            If m_curCol >= spdMaster.ActiveSheet.FrozenColumnCount Then
                ResizeEditor()
            End If
        End If
    End Sub

    Private Sub spdMaster_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles spdMaster.MouseDown
        ' Read and cleared by spdMaster_Enter, EnterCell and LeaveCell.
        m_SpdMouseDownFlg = True
    End Sub

    Private Sub spdMaster_TopChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spdMaster.TopChange
        If m_curEditor Is Nothing = False Then
            ' Frozen rows do not move when scrolling vertically, so only an editor on a scrolling
            ' row needs repositioning.
            If m_curRow >= spdMaster.ActiveSheet.FrozenRowCount Then
                ResizeEditor()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Makes (PI_Row, PI_Col) current, then picks, fills, sizes and focuses the floating editor for
    ''' that cell, or leaves the grid focused when no editor applies.
    ''' </summary>
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        Dim strErrMsg As String = ""
        Try

            Dim defaultSheet As SheetView = spdMaster.ActiveSheet


            '範囲外指定なら終了
            If PI_Row < 0 Or defaultSheet.RowCount <= PI_Row Or PI_Col < 0 Or defaultSheet.ColumnCount <= PI_Col Then
                Exit Sub
            End If

            '異なる行の場合、一覧の見出し（行の品名など）を変更
            If m_curRow <> PI_Row Then
                SetCurrentName(PI_Row)
            End If

            'ステータスバー（現セル等）を変更しなくていい場合はそのままエディタ表示
            If m_curCol = PI_Col And m_curRow = PI_Row Then
            Else
                '列値変更、ステータスバー変更してエディタ表示
                m_curCol = PI_Col
                m_curRow = PI_Row
                ShowSetumei(PI_Row, PI_Col)
            End If


            ' Cleared before the permission checks, so any early exit below leaves no editor and
            ' the Finally focuses the grid.
            m_curEditor = Nothing

            defaultSheet.SetActiveCell(PI_Row, PI_Col)
            spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            '削除件数があって変更できない場合
            If defaultSheet.Cells(PI_Row, m_trkCol).Text = "" Then
                If m_kengenAdd = False Then     '新件登録権限なし
                    Exit Sub
                End If
            Else
                If m_kengenEdt = False Then     '既存件編集権限なし
                    Exit Sub
                End If
                If PI_Col = m_cdCol Then        '既存件のコードは変更不可
                    Exit Sub
                End If
            End If

            'エディタ配置、前面表示
            SetEditor()
            If m_curEditor Is Nothing Then
                Exit Sub
            End If


            'エディタの値をスプレッドのカレントセルの値に合わせる。
            Select Case True
                Case TypeOf m_curEditor Is GrapeCity.Win.Editors.GcComboBox
                    ' Among combo editors only cboItiranTaniNm takes its text from the cell; any
                    ' other combo keeps the value it already holds.
                    If m_curEditor.Name = "cboItiranTaniNm" Then
                        m_curEditor.Text = defaultSheet.Cells(PI_Row, PI_Col).Text
                    End If
                Case TypeOf m_curEditor Is GcNumber
                    ' An empty cell value converts to 0, while non-numeric content throws and is
                    ' reported by the Catch.
                    CType(m_curEditor, GcNumber).Value = CDec(defaultSheet.Cells(PI_Row, PI_Col).Value)
                Case TypeOf m_curEditor Is GcDateTime
                    'GrapeCityのバグ回避
                    CType(m_curEditor, GcDateTime).Text = Replace(defaultSheet.Cells(PI_Row, PI_Col).Text.Trim(), "/", "")
                Case Else
                    m_curEditor.Text = defaultSheet.Cells(PI_Row, PI_Col).Text
            End Select

            ' The editor is inset 2 pixels on each side, so a 100 by 20 cell yields a 96 by 16
            ' editor that leaves the cell's gridlines visible.
            With SpdComm.GetCellRectangle(spdMaster, defaultSheet, PI_Row, PI_Col)
                m_curEditor.Top = .Top + 2
                m_curEditor.Left = .Left + 2
                m_curEditor.Width = .Width - 4
                m_curEditor.Height = .Height - 4
            End With


            m_curEditor.BringToFront()
            m_curEditor.Show()
            Me.ActiveControl = m_curEditor

            Exit Sub

        Catch ex As Exception
            Dim objSTrace As New StackTrace()
            Dim objSFrame As StackFrame = objSTrace.GetFrame(0)
            strErrMsg = ex.Message & Chr(13) & Chr(10) & _
                                                    Chr(13) & Chr(10) & _
                                                    objSFrame.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) & _
                                                    objSFrame.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Runs on every path, including the permission exits, so focus always ends on the
            ' editor when one is set and on the grid otherwise.
            If m_curEditor Is Nothing = False Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = spdMaster
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Keeps the editor aligned with the current cell after a scroll or a column or row resize.
    ''' </summary>
    Private Sub ResizeEditor()
        With SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, m_curRow, m_curCol)
            ' A rectangle at or beyond the top or left edge is taken to mean the cell is out of
            ' view, so the editor is hidden rather than moved.
            If .Left <= 0 Or .Top <= 0 Then
                HideEditor(True)
            ElseIf m_curEditor Is Nothing = False Then
                m_curEditor.Top = .Top + 2
                m_curEditor.Left = .Left + 2
                m_curEditor.Width = .Width - 4
                m_curEditor.Height = .Height - 4
            Else
                ' With no current editor but a visible cell, ShowEditor is asked to choose and
                ' place one for m_curRow and m_curCol.
                ShowEditor(m_curRow, m_curCol)
            End If
        End With
    End Sub

End Class
