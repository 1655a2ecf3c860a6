Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports FarPoint.Win
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model

Partial Public Class FRM_M42_001
    Inherits FRM_COM01_001

#Region "ローカル関数"
    'ロック用
    Private Function SetSpdCellLock_ByLine_FBTesu(PI_FirstRow As Integer, PI_LastRow As Integer, ByRef PO_ErrMsg As String) As Integer

        ' Rows PI_FirstRow to PI_LastRow are inclusive. Returns 0 on success, or -255 with
        ' PO_ErrMsg filled when an exception is caught. No message box is shown; the caller must
        ' report the error.
        Const THIS_METHOD_NAME As String = "SetSpdCellLock_ByLine_FBTesu"
        Dim rtn As Integer = -255

        'LOCKとする条件
        Dim al_LockRowF99 As New List(Of Point)
        Dim al_EditRowF99 As New List(Of Point)

        Try
            PO_ErrMsg = ""

            '行ごとの操作

            For r As Integer = PI_FirstRow To PI_LastRow

                'Hさ
                If CInt(spdMaster.ActiveSheet.Cells(r, 33).Value) = 1 Then

                    If CInt(spdMaster.ActiveSheet.Cells(r, 85).Value) = 0 Then
                        '消費税繰延
                        al_LockRowF99.Add(New Point(87, r))

                    Else
                        '消費税繰延
                        al_EditRowF99.Add(New Point(87, r))

                    End If

                End If

            Next

            'F99系
            'LOCK系
            For r As Integer = 0 To al_LockRowF99.Count - 1
                ' Point.X holds the column and Point.Y the row, so the row is passed first here.
                SpdComm.SetCellState(spdMaster.ActiveSheet, al_LockRowF99(r).Y, al_LockRowF99(r).X, SpdComm.genmCellState.UnEditable_Skip)
            Next

            'EDIT系
            For r As Integer = 0 To al_EditRowF99.Count - 1
                SpdComm.SetCellState(spdMaster.ActiveSheet, al_EditRowF99(r).Y, al_EditRowF99(r).X, SpdComm.genmCellState.Editable_NoSkip)
            Next


            rtn = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this method and its
            ' class.
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name


        End Try

        Return rtn

    End Function


    ''' <summary>
    ''' Errors are shown in a message box here rather than returned to the caller.
    ''' </summary>
    Private Sub SubChangeMode(PI_Mode As MyMode)

        Const THIS_METHOD_NAME As String = "SubChangeMode"
        Dim ErrMsg As String = ""


        Try

            Select Case PI_Mode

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

                    '一覧表示ボタン使用可否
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


                Case MyMode.ItiranChanged

                    ' Enables F5 only while it is disabled, so repeated change events do not
                    ' re-evaluate rights. This case never changes the other keys.
                    If btnF5.Enabled = False Then

                        If m_kengenAdd = True Or m_kengenEdt = True Or m_kengenDel = True Then
                            '一覧画面の確定ボタン
                            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                        Else
                            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                        End If

                    End If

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


                Case MyMode.KobetuAdd

                    '新規登録データ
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

                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)

                    If m_kengenAdd Then
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    End If

                Case MyMode.KobetuEditChanged

                    ' Only ever enables F5. Without edit rights F5 keeps whatever state KobetuEdit
                    ' gave it.
                    If btnF5.Enabled = False Then
                        If m_kengenEdt Then
                            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                        End If
                    End If

                Case Else
                    ErrMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"

            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    '一覧を表示パネルに表示する
    Private Function ShowItiranPanel() As Integer

        Const THIS_METHOD_NAME As String = "ShowItiranPanel"
        Dim ErrMsg As String = ""
        Dim rtn As Integer = -255

        Try
            m_curTaisyo = enmTaisyo.Itiran

            ' InitErr first hides both panels and disables F5 to F11. ItiranInit at the end
            ' re-enables keys according to rights. If an exception occurs, the catch block returns
            ' everything to InitErr.
            SubChangeMode(MyMode.InitErr)

            spdMaster.ActiveSheetIndex = 0

            radSearchNm.Checked = True

            txtJoken.Text = ""
            lblCurrentName.Text = ""

            'スプレッドのコントロールを非表示に
            txtItiranMstCd.Visible = False
            txtItiranCd.Visible = False
            txtItiranStr.Visible = False
            cboItiranCombo.Visible = False
            txtItiranDate.Visible = False
            txtItiranKm.Visible = False
            txtItiranNum.Visible = False
            cboItiranKeisyoNm.Visible = False
            txtItiranYayoiHjo.Visible = False
            txtItiranBugyoHjo.Visible = False
            txtItiranBugyoTorisk.Visible = False
            txtItiranDaijinHjo.Visible = False

            spdMaster.ActiveSheet.RowCount = 0

            ' When no row can be added, the method returns -255 without a message box, because
            ' ErrMsg is still empty.
            If SpdAddRow() < 0 Then
                GoTo Exit_Err
            End If

            ' Column 4 is activated with Top/Left to scroll the grid to its top-left corner.
            ' Column 1 is then activated with Nearest, which keeps that scroll position and leaves
            ' the cursor in column 1.
            spdMaster.ActiveSheet.SetActiveCell(0, 4)
            spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)

            spdMaster.ActiveSheet.SetActiveCell(0, 1)
            spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            ' Set to -1 so that the next ShowEditor or EnterCell sees a row change and refreshes
            ' the current name label.
            m_curRow = -1

            pnl1.Visible = True
            pnl1.Dock = DockStyle.Fill

            pnlKobetu.Visible = False
            pnlKobetu.Dock = DockStyle.None

            Me.ActiveControl = txtJoken

            SubChangeMode(MyMode.ItiranInit)

            rtn = 0
            GoTo Exit_Sub

Exit_Err:

Exit_Sub:

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

            SubChangeMode(MyMode.InitErr)
        Finally

            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try


        Return rtn

    End Function

    '個別を表示パネルに表示する
    Private Function ShowKobetuPanel(ByVal PI_Cd As String) As Integer

        Const THIS_METHOD_NAME As String = "ShowKobetuPanel"
        Dim ErrMsg As String = ""
        Dim rtn As Integer = -255

        Try

            ' Trimmed so that a code made only of spaces counts as empty and leaves txtCd blank.
            PI_Cd = Trim(PI_Cd)

            m_curTaisyo = enmTaisyo.Kobetu

            KobetuInitContorl()

            ' The IME reading of the name typed into txtNm1 is written to txtKm as hiragana.
            ImeComp.SetReadingStringOutput(txtNm1, New GrapeCity.Win.Editors.ReadingStringOutput(txtKm, ReadingStringOutputMode.Hiragana))

            pnl1.Visible = False
            pnl1.Dock = DockStyle.None

            pnlKobetu.Visible = True
            pnlKobetu.Dock = DockStyle.Fill

            SubChangeMode(MyMode.KobetuInit)

            Me.ActiveControl = txtCd


            SubChangeMode(MyMode.KobetuInit)

            If PI_Cd <> "" Then

                txtCd.Text = PI_Cd

                ' After a code is given, focus moves past txtCd to the next control as if the user
                ' had tabbed out.
                Me.SelectNextControl(txtCd, True, True, True, True)

            End If

            rtn = 0
            GoTo Exit_Sub

            'エラー終了
Exit_Err:

            '正常終了
Exit_Sub:

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

            SubChangeMode(MyMode.InitErr)
        Finally

            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return rtn

    End Function


#End Region


#Region "イベント"
    '一覧表示ボタン
    Private Sub btnHyoji_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHyoji.Click

        'スプレッドに一覧を表示する
        FncShowItiran()

    End Sub
    '一覧表示画面テキストボックスでのダブルクリック
    Private Sub txtItiranCd_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)

        SubF8Syori()

        Exit Sub

    End Sub
    '一覧表示画面スプレッドでのダブルクリック
    Private Sub spdMaster_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs)

        ' Only a double-click on column 2 opens the detail view.
        If e.Column <> 2 Then
            Exit Sub
        End If


        SubF8Syori()

        Exit Sub

    End Sub
#End Region

#Region "スプレッド"

    Private Sub spdMaster_ButtonClicked(sender As Object, e As EditorNotifyEventArgs)

        ' A button cell click counts as a list change, so the row is highlighted and F5 may become
        ' enabled.
        Me.SetLineBackColor(e.Row)

        Me.SubChangeMode(MyMode.ItiranChanged)

    End Sub


    Private Sub spdMaster_ColumnWidthChanged(sender As Object, e As ColumnWidthChangedEventArgs)

        ResizeEditor()

    End Sub

    Private Sub spdMaster_RowHeightChanged(sender As Object, e As RowHeightChangedEventArgs)

        ResizeEditor()

    End Sub

    Private Sub spdMaster_Enter(sender As Object, e As EventArgs)

        ' When focus arrives by keyboard, it is forwarded to the visible editor. After a mouse
        ' click, the grid keeps focus so the click reaches the cell. The flag is reset either way.
        If Not m_SpdMouseDownFlg Then
            If m_curEditor IsNot Nothing Then
                If m_curEditor.Visible AndAlso m_curEditor.Enabled Then
                    Me.ActiveControl = m_curEditor
                End If
            End If
        End If
        m_SpdMouseDownFlg = False


        ShowSetumei(m_curRow, m_curCol)

    End Sub

    Private Sub spdMaster_EnterCell(sender As Object, e As EnterCellEventArgs)
        m_SpdMouseDownFlg = False
        ShowEditor(e.Row, e.Column)
        ' ShowEditor normally updates m_curRow already. This check only fires when ShowEditor left
        ' before that, for example on an out-of-range cell.
        If m_curRow <> e.Row Then
            SetCurrentName(e.Row)
        End If
    End Sub

    Private Sub spdMaster_KeyDown(sender As Object, e As KeyEventArgs)
        FncItiranKeyDown(sender, e)
    End Sub

    Private Sub spdMaster_LeaveCell(sender As Object, e As LeaveCellEventArgs)
        HideEditor(True)
    End Sub

    Private Sub spdMaster_LeftChange(sender As Object, e As LeftChangeEventArgs)
        ' Frozen columns do not move on a horizontal scroll, so only an editor in a scrollable
        ' column needs repositioning.
        If m_curEditor IsNot Nothing AndAlso m_curCol >= spdMaster.ActiveSheet.FrozenColumnCount Then
            ResizeEditor()
        End If
    End Sub

    ''' <summary>
    ''' Read and cleared by spdMaster_Enter and spdMaster_EnterCell.
    ''' </summary>
    Private Sub spdMaster_MouseDown(sender As Object, e As MouseEventArgs)
        m_SpdMouseDownFlg = True
    End Sub

    Private Sub spdMaster_TopChange(sender As Object, e As TopChangeEventArgs)
        ' Frozen rows do not move on a vertical scroll, so only an editor in a scrollable row
        ' needs repositioning.
        If m_curEditor IsNot Nothing AndAlso m_curRow >= spdMaster.ActiveSheet.FrozenRowCount Then
            ResizeEditor()
        End If
    End Sub

    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        Dim ErrMsg As String = ""
        Try
            ' Row or column indexes outside the sheet are ignored, which also covers the -1
            ' indexes used after the list is reset.
            If PI_Row < 0 Or spdMaster.ActiveSheet.RowCount <= PI_Row Or PI_Col < 0 Or spdMaster.ActiveSheet.ColumnCount <= PI_Col Then
                Exit Sub
            End If

            If m_curRow <> PI_Row Then
                SetCurrentName(PI_Row)
            End If

            If (m_curCol <> PI_Col Or m_curRow <> PI_Row) Then
                m_curCol = PI_Col
                m_curRow = PI_Row
                ShowSetumei(PI_Row, PI_Col)
            End If

            ' Cleared before the rights checks so that every early exit below leaves no editor,
            ' and the Finally block then gives focus to the grid.
            m_curEditor = Nothing

            spdMaster.ActiveSheet.SetActiveCell(PI_Row, PI_Col)
            spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            ' An empty value in the m_trkCol column marks a new, unsaved row, so only add rights
            ' allow editing it. Existing rows need edit rights, and their m_cdCol column never
            ' gets an in-place editor, so a saved record's code cannot be changed here.
            If spdMaster.ActiveSheet.Cells(PI_Row, m_trkCol).Text = "" Then

                If m_kengenAdd = False Then
                    Exit Sub
                End If

            Else
                If m_kengenEdt = False Then
                    Exit Sub
                End If

                If PI_Col = m_cdCol Then
                    Exit Sub
                End If

            End If

            SetEditor()
            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            If TypeOf m_curEditor Is GcComboBox Then
                'ComboBoxの場合
            ElseIf TypeOf m_curEditor Is GcNumber Then
                ' CDec turns an empty cell into 0. Non-numeric text throws, and the error appears
                ' in the message box below.
                CType(m_curEditor, GcNumber).Value = CDec(spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Value)
            Else
                m_curEditor.Text = spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If

            ' Combo boxes are skipped above, so this particular combo gets its text copied from
            ' the cell here.
            If m_curEditor.Name = "cboItiranKeisyoNm" Then
                'ComboBoxの場合
                m_curEditor.Text = spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If

            Dim rcCell As Rectangle
            rcCell = SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, PI_Row, PI_Col)

            ' The editor is inset 2 pixels on every side. For example, a 100x20 cell at (50,30)
            ' gives an editor at (52,32) sized 96x16.
            m_curEditor.Top = rcCell.Top + 2
            m_curEditor.Left = rcCell.Left + 2
            m_curEditor.Width = rcCell.Width - 4
            m_curEditor.Height = rcCell.Height - 4

            m_curEditor.BringToFront()
            m_curEditor.Show()

            Me.ActiveControl = m_curEditor


            Exit Sub

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally

            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Focus is always set on the way out, including after an error or an early exit.
            If m_curEditor IsNot Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = spdMaster
            End If

        End Try

    End Sub

    Private Sub ResizeEditor()
        Dim rcCell As Rectangle
        rcCell = SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, m_curRow, m_curCol)
        ' A cell rectangle at or left of or above the origin is treated as scrolled out of view,
        ' and the editor is hidden rather than drawn over the headers.
        If rcCell.Left <= 0 Or rcCell.Top <= 0 Then
            HideEditor(True)
            Exit Sub
        End If

        ' No editor is showing, for example after it was hidden by scrolling, so ShowEditor runs
        ' the rights checks again before one reappears.
        If m_curEditor Is Nothing Then
            ShowEditor(m_curRow, m_curCol)
            Exit Sub
        End If

        m_curEditor.Top = rcCell.Top + 2
        m_curEditor.Left = rcCell.Left + 2
        m_curEditor.Width = rcCell.Width - 4
        m_curEditor.Height = rcCell.Height - 4

    End Sub
#End Region

End Class
