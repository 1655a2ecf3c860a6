Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread

Partial Public Class AuxClassificationForm
    Inherits BaseForm

    Private Sub spdMaster_LeftChange(sender As Object, e As LeftChangeEventArgs) Handles spdMaster.LeftChange
        If m_curEditor IsNot Nothing Then
            ' Frozen columns do not scroll, so the editor only needs moving when its cell is right
            ' of them.
            If m_curCol >= _sheet.FrozenColumnCount Then ResizeEditor()
        End If
    End Sub

    Private Sub spdMaster_MouseDown(sender As Object, e As MouseEventArgs) Handles spdMaster.MouseDown
        m_SpdMouseDownFlg = True
    End Sub
    Private Sub spdMaster_TopChange(sender As Object, e As TopChangeEventArgs) Handles spdMaster.TopChange
        If m_curEditor IsNot Nothing Then
            ' Frozen rows do not scroll, so the editor only needs moving when its cell is below
            ' them.
            If m_curRow >= _sheet.FrozenRowCount Then ResizeEditor()
        End If
    End Sub
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        Dim lMsg As String = ""
        Try
            '行列チェック
            If PI_Row < 0 Or _sheet.RowCount <= PI_Row Or PI_Col < 0 Or _sheet.ColumnCount <= PI_Col Then Exit Sub
            ' The help line is rewritten only when the target cell changes.
            If Not (m_curCol = PI_Col And m_curRow = PI_Row) Then
                m_curCol = PI_Col
                m_curRow = PI_Row
                ShowSetumei(PI_Row, PI_Col)
            End If
            ' The editor is cleared before the permission checks, so every early exit leaves no
            ' editor. The Finally block then gives focus back to the grid.
            m_curEditor = Nothing
            _sheet.SetActiveCell(PI_Row, PI_Col)
            spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            '各オブジェクトを設定
            If _sheet.Cells.Item(PI_Row, m_trkCol).Text = "" Then
                If m_kengenAdd = False Then Exit Sub
            Else
                If m_kengenEdt = False Then Exit Sub
                If PI_Col = m_cdCol Then Exit Sub
            End If
            SetEditor()
            If m_curEditor Is Nothing Then Exit Sub
            '対象軸選択BOXの場合、以下の処理をするとエラーになる
            If TypeOf m_curEditor IsNot GcComboBox Then
                m_curEditor.Text = _sheet.Cells.Item(PI_Row, PI_Col).Text()
            End If
            Dim lrectCurCell As Rectangle = SpdComm.GetCellRectangle(spdMaster, _sheet, PI_Row, PI_Col)
            ' The editor sits 2 pixels inside the cell on each side. For example, a 100x20 cell at
            ' (50,30) gives a 96x16 editor at (52,32).
            m_curEditor.Top = lrectCurCell.Top + 2
            m_curEditor.Left = lrectCurCell.Left + 2
            m_curEditor.Width = lrectCurCell.Width - 4
            m_curEditor.Height = lrectCurCell.Height - 4
            m_curEditor.BringToFront()
            m_curEditor.Show()
            Me.ActiveControl = m_curEditor
        Catch ex As Exception
            Dim lFrame As StackFrame = New StackTrace().GetFrame(0)
            lMsg = ex.Message() & vbCrLf & vbCrLf & lFrame.GetMethod().ReflectedType.ToString() & vbCrLf & lFrame.GetMethod().Name
        Finally
            If lMsg <> "" Then MessageBox.Show(lMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            If m_curEditor IsNot Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = spdMaster
            End If
        End Try
    End Sub
    Private Sub ResizeEditor()
        Dim lrectCurCell As Rectangle = SpdComm.GetCellRectangle(spdMaster, _sheet, m_curRow, m_curCol)
        ' A left or top of zero or less means the cell has scrolled out of view. The editor is
        ' hidden, which also writes its value back to the cell.
        If lrectCurCell.Left <= 0 Or lrectCurCell.Top <= 0 Then
            HideEditor()
        ElseIf m_curEditor Is Nothing Then
            ' After scrolling back into view, the editor is shown again for the same cell.
            ShowEditor(m_curRow, m_curCol)
        Else
            m_curEditor.Top = lrectCurCell.Top + 2
            m_curEditor.Left = lrectCurCell.Left + 2
            m_curEditor.Width = lrectCurCell.Width - 4
            m_curEditor.Height = lrectCurCell.Height - 4
        End If
    End Sub
    ''' <summary>
    ''' Column numbers are fixed. Column 2 is the code and can be edited only on a new row, and
    ''' column 3 is the name. Column 4, the staff code, has an editor only for Tiku.
    ''' </summary>
    Private Sub SetEditor()
        If SpdComm.GetCellState_Editable(_sheet, m_curRow, m_curCol) = False Then
            m_curEditor = Nothing
            Exit Sub
        End If
        Select Case m_curTaisyo
            Case enmTaisyo.Tiku
                Select Case m_curCol
                    Case 2  'コード
                        If _sheet.Cells.Item(m_curRow, m_trkCol).Text() = "" Then
                            m_curEditor = txtItiranCd
                        Else
                            m_curEditor = Nothing
                        End If
                    Case 3  '名称
                        txtItiranNm.ImeMode = ImeMode.Hiragana
                        m_curEditor = txtItiranNm
                    Case 4  '担当者コード
                        m_curEditor = txtItiranTanCd
                    Case Else
                        m_curEditor = Nothing
                End Select
            Case Else
                Select Case m_curCol
                    Case 2  'コード
                        If _sheet.Cells.Item(m_curRow, m_trkCol).Text() = "" Then
                            m_curEditor = txtItiranCd
                        Else
                            m_curEditor = Nothing
                        End If
                    Case 3  '名称
                        txtItiranNm.ImeMode = ImeMode.Hiragana
                        m_curEditor = txtItiranNm
                    Case Else
                        m_curEditor = Nothing
                End Select
        End Select
    End Sub
    ''' <summary>編集セルの値をスプレッドに反映させ、スプレッドにフォーカスを移した後に、エディタを非表示にする</summary>
    Private Sub HideEditor(Optional PI_SpdFocus As Boolean = True)
        Dim lMsg As String = ""
        Try
            If m_curEditor Is Nothing Then Exit Sub
            ' The value is written back before the editor is hidden and m_curEditor is cleared,
            ' because CellUpdateFromEditor relies on m_curEditor.
            CellUpdateFromEditor()
            Me.ActiveControl = spdMaster
            m_curEditor.Hide()
            If PI_SpdFocus Then Me.ActiveControl = spdMaster
            m_curEditor = Nothing
        Catch ex As Exception
            Dim lFrame As StackFrame = New StackTrace().GetFrame(0)
            lMsg = ex.Message() & vbCrLf & vbCrLf & lFrame.GetMethod().ReflectedType.ToString() & vbCrLf & lFrame.GetMethod().Name
        Finally
            If lMsg <> "" Then MessageBox.Show(lMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub
    Private Sub CellUpdateFromEditor()
        Dim lMsg As String = ""
        Dim WLB_Chk As Boolean = False
        Try
            If m_curEditor Is Nothing Then Exit Sub
            ' Committing happens here, before any comparison, so the value compared below is the
            ' one the user typed and not a stale one.
            Me.ActiveControl = txtDummy             ' ダミーにいれてから元に戻さないとエディタの値が取得できない
            Me.ActiveControl = m_curEditor
            If TypeOf m_curEditor Is GcComboBox Then
                Dim lcomTool As GcComboBox = CType(m_curEditor, GcComboBox)
                ' For a combo box the code column is directly left of the edited column. The tag
                ' goes there and the shown text goes into the edited cell. A change is detected
                ' only when the tag differs.
                If _sheet.Cells.Item(m_curRow, m_curCol - 1).Text <> CType(lcomTool.SelectedItem.Tag, String) Then
                    WLB_Chk = True
                    _sheet.Cells.Item(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                    _sheet.Cells.Item(m_curRow, m_curCol - 1).Text = CType(lcomTool.SelectedItem.Tag, String)
                End If
            Else
                ' The staff code is checked first so that m_Rm is current. On a change, m_Rm is
                ' written into the column directly right of the code.
                If m_curEditor.Name = txtItiranTanCd.Name Then txtItiranTanCd.CdCheck()
                If Trim(_sheet.Cells.Item(m_curRow, m_curCol).Text) <> Trim(m_curEditor.Text) Then
                    WLB_Chk = True
                    _sheet.Cells.Item(m_curRow, m_curCol).Text = Trim(m_curEditor.Text)
                    If m_curEditor.Name = txtItiranTanCd.Name Then _sheet.Cells.Item(m_curRow, m_curCol + 1).Value = txtItiranTanCd.m_Rm
                End If
            End If

            If WLB_Chk Then
                ' A "1" in the change column flags the row, and the row header is coloured to
                ' match.
                _sheet.Cells.Item(m_curRow, m_chgCol).Value = "1"
                _sheet.RowHeader.Rows(m_curRow).BackColor = CommonFunctions.gcolorChangeRow
                ' Editing the last row appends a blank row, so the grid always ends with an empty
                ' row for new entries. If adding fails, the row stays marked as changed but the
                ' change mode is not switched.
                If m_curRow = _sheet.RowCount - 1 Then
                    If SpdAddRow() < 0 Then
                        Exit Sub
                    End If
                End If
                SubChangeMode(MyMode.Changed)
            End If
        Catch ex As Exception
            Dim lFrame As StackFrame = New StackTrace().GetFrame(0)
            lMsg = ex.Message() & vbCrLf & vbCrLf & lFrame.GetMethod().ReflectedType.ToString() & vbCrLf & lFrame.GetMethod().Name
        Finally
            If lMsg <> "" Then MessageBox.Show(lMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    Private Sub SetLineBackColor()
        Dim lintLineNo As Integer
        Dim lMsg As String = ""
        Try
            lintLineNo = _sheet.ActiveRowIndex()
            ' A row checked for deletion has every column right of the checkbox locked and
            ' painted, so it cannot be edited further.
            If CBool(_sheet.Cells.Item(lintLineNo, m_delCol).Value) Then
                SpdComm.SetCellState(_sheet, lintLineNo, m_delCol + 1, lintLineNo, _sheet.ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
                _sheet.Cells(lintLineNo, m_delCol + 1, lintLineNo, _sheet.ColumnCount - 1).BackColor = SpdComm.spdDeathRowBackColor
                _sheet.RowHeader.Rows(m_curRow).BackColor = CommonFunctions.gcolorChangeRow
            ElseIf _sheet.Cells(lintLineNo, m_trkCol).Text = "" Then
                SpdComm.SetCellState(_sheet, lintLineNo, m_delCol + 1, lintLineNo, _sheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)
                ' On a new row, the columns from 5 (Tiku) or from the registration column (other
                ' types) through 7 stay locked. These hold values the user does not enter.
                If m_curTaisyo = enmTaisyo.Tiku Then
                    SpdComm.SetCellState(_sheet, lintLineNo, 5, lintLineNo, 7, SpdComm.genmCellState.UnEditable_Skip)
                Else
                    SpdComm.SetCellState(_sheet, lintLineNo, m_trkCol, lintLineNo, 7, SpdComm.genmCellState.UnEditable_Skip)
                End If
            Else
                If m_kengenEdt Then
                    SpdComm.SetCellState(_sheet, lintLineNo, m_delCol + 1, lintLineNo, _sheet.ColumnCount - 1, SpdComm.genmCellState.Editable_NoSkip)
                    ' On existing rows the code stays fixed, and the columns from 5 or the
                    ' registration column through the count column are locked.
                    SpdComm.SetCellState(_sheet, lintLineNo, m_cdCol, lintLineNo, m_cdCol, SpdComm.genmCellState.UnEditable_Skip)
                    If m_curTaisyo = enmTaisyo.Tiku Then
                        SpdComm.SetCellState(_sheet, lintLineNo, 5, lintLineNo, m_cntCol, SpdComm.genmCellState.UnEditable_Skip)
                    Else
                        SpdComm.SetCellState(_sheet, lintLineNo, m_trkCol, lintLineNo, m_cntCol, SpdComm.genmCellState.UnEditable_Skip)
                    End If
                Else
                    ' Without edit permission, the whole existing row is read-only apart from the
                    ' delete checkbox.
                    SpdComm.SetCellState(_sheet, lintLineNo, m_delCol + 1, lintLineNo, _sheet.ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
                End If
            End If
        Catch ex As Exception
            Dim lFrame As StackFrame = New StackTrace().GetFrame(0)
            lMsg = ex.Message() & vbCrLf & vbCrLf & lFrame.GetMethod().ReflectedType.ToString() & vbCrLf & lFrame.GetMethod().Name
        Finally
            If lMsg <> "" Then MessageBox.Show(lMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Returns 0 on success or when no row may be added. Adding is skipped without add permission
    ''' and for the Haitatu, HaitatuSir, Henkyaku and HenkyakuSir types, which only allow renaming.
    ''' Returns -255 when locking fails or an exception occurs.
    ''' </summary>
    Private Function SpdAddRow() As Integer
        Dim WLS_Errmsg As String = ""
        SpdAddRow = -255
        Dim WLI_Row As Integer
        Try
            If Not m_kengenAdd Then
                Return 0
            End If
            If m_curTaisyo = enmTaisyo.Haitatu Or
                m_curTaisyo = enmTaisyo.HaitatuSir Or
                m_curTaisyo = enmTaisyo.Henkyaku Or
                m_curTaisyo = enmTaisyo.HenkyakuSir Then 'ここに来ることはないと思うが
                Return 0
            End If
            _sheet.AddRows(_sheet.RowCount, 1)
            WLI_Row = _sheet.RowCount - 1
            ' New rows get the delete checkbox style, text everywhere else, and an integer count
            ' column that starts at 0.
            _sheet.Cells(WLI_Row, m_delCol).StyleName = C_STYLENAME_DELCHK
            _sheet.Cells(WLI_Row, m_delCol + 1, WLI_Row, _sheet.ColumnCount - 1).StyleName = C_STYLENAME_TEXT
            _sheet.Cells(WLI_Row, m_cntCol).StyleName = C_STYLENAME_INTEGER
            _sheet.Cells.Item(WLI_Row, m_cntCol).Text = "0"

            If SetSpdCellLock(WLI_Row, WLI_Row, WLS_Errmsg) < 0 Then Exit Function
            Return 0
        Catch ex As Exception
            Dim lFrame As StackFrame = New StackTrace().GetFrame(0)
            WLS_Errmsg = ex.Message() & vbCrLf & vbCrLf & lFrame.GetMethod().ReflectedType.ToString() & vbCrLf & lFrame.GetMethod().Name
        Finally
            If WLS_Errmsg <> "" Then MessageBox.Show(WLS_Errmsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function
    Private Sub ShowSetumei(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        ' Tiku has a staff code and a staff short name at columns 4 and 5, so its audit columns
        ' move to 6 to 9. For other types they are at 4 to 7.
        If m_curTaisyo = enmTaisyo.Tiku Then
            Select Case PI_Col
                Case 1
                    lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください"
                Case 2
                    lblSetumei.Text = "【ｺｰﾄﾞ】新規登録時のみ半角英数字" & txtItiranCd.MaxLength & "文字まで指定できます。登録後の変更はできません"
                Case 3
                    ' A full-width character counts as two half-width ones. For example, a
                    ' MaxLength of 40 allows 20 full-width characters.
                    lblSetumei.Text = "【名称】全角" & txtItiranNm.MaxLength / 2 & "文字、半角" & txtItiranNm.MaxLength & "文字まで指定できます"
                Case 4
                    lblSetumei.Text = "【担当者コード】地区の担当者を指定してください。設定すると伝票入力時に配送担当者（引取担当者）に設定されます。"
                Case 5
                    lblSetumei.Text = "【担当者略名】地区の担当者の略名です"
                Case 6
                    lblSetumei.Text = "【登録日時】登録日時です"
                Case 7
                    lblSetumei.Text = "【更新日時】最終更新日時です"
                Case 8
                    lblSetumei.Text = "【登録担当者】このデータを登録した担当者のコードです"
                Case 9
                    lblSetumei.Text = "【更新回数】更新された回数です"
                Case Else
                    lblSetumei.Text = ""
            End Select
        Else
            Select Case PI_Col
                Case 1
                    ' These four types allow renaming only. Their help text says deleting and
                    ' adding codes are not possible.
                    If m_curTaisyo = enmTaisyo.Haitatu Or
                        m_curTaisyo = enmTaisyo.HaitatuSir Or
                        m_curTaisyo = enmTaisyo.Henkyaku Or
                        m_curTaisyo = enmTaisyo.HenkyakuSir Then
                        lblSetumei.Text = "【削除】削除はできません。名称変更のみ可能です"
                    Else
                        lblSetumei.Text = "【削除】この行を削除する場合はチェックをつけてください"
                    End If
                Case 2
                    If m_curTaisyo = enmTaisyo.Haitatu Or
                        m_curTaisyo = enmTaisyo.HaitatuSir Or
                        m_curTaisyo = enmTaisyo.Henkyaku Or
                        m_curTaisyo = enmTaisyo.HenkyakuSir Then
                        lblSetumei.Text = "【ｺｰﾄﾞ】新規登録はできません。名称変更のみ可能です"
                    Else
                        lblSetumei.Text = "【ｺｰﾄﾞ】新規登録時のみ半角英数字" & txtItiranCd.MaxLength & "文字まで指定できます。登録後の変更はできません"
                    End If
                Case 3
                    lblSetumei.Text = "【名称】全角" & txtItiranNm.MaxLength / 2 & "文字、半角" & txtItiranNm.MaxLength & "文字まで指定できます"
                Case 4
                    lblSetumei.Text = "【登録日時】登録日時です"
                Case 5
                    lblSetumei.Text = "【更新日時】最終更新日時です"
                Case 6
                    lblSetumei.Text = "【登録担当者】このデータを登録した担当者のコードです"
                Case 7
                    lblSetumei.Text = "【更新回数】更新された回数です"
                Case Else
                    lblSetumei.Text = ""
            End Select
        End If
    End Sub

    ''' <summary>
    ''' All three inline editors share this handler and show the help text for the cell they are
    ''' editing.
    ''' </summary>
    Private Sub txtItiranCd_Enter(sender As Object, e As EventArgs) Handles txtItiranNm.Enter, txtItiranCd.Enter, txtItiranTanCd.Enter
        ShowSetumei(m_curRow, m_curCol)
    End Sub
    ''' <summary>
    ''' The help line changes as focus enters each function key and type radio button. Radio buttons
    ''' show their own caption, and keys without a function clear the line.
    ''' </summary>
    Private Sub btnF5_Enter(sender As Object, e As EventArgs) Handles ItemBannerRadio1.Enter, BannerRadioSk.Enter, BannerRadioTk.Enter,
        radTani.Enter, DeliveryRadio.Enter, BannerRadioSo.Enter, radKeisyo.Enter, ItemBannerRadio3.Enter, ItemBannerRadio2.Enter,
        radHenkyakuSir.Enter, radHaitatuSir.Enter, radHenkyaku.Enter, radHaitatu.Enter, radMokuteki.Enter, radSiharai.Enter,
        btnF5.Enter, btnF6.Enter, btnF7.Enter, btnF8.Enter, btnF9.Enter, btnF10.Enter, btnF11.Enter, btnF12.Enter
        Select Case DirectCast(sender, Control).Name
            Case btnF5.Name
                lblSetumei.Text = "【登録】入力内容を保存します"
            Case btnF6.Name
                lblSetumei.Text = "【取消】入力内容を破棄して初期表示に戻ります"
            Case btnF7.Name
                lblSetumei.Text = ""
            Case btnF8.Name
                lblSetumei.Text = "【対象変更】表示対象を変更します"
            Case btnF9.Name
                lblSetumei.Text = ""
            Case btnF10.Name
                lblSetumei.Text = ""
            Case btnF11.Name
                lblSetumei.Text = ""
            Case btnF12.Name
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            Case BannerRadioTk.Name, BannerRadioSk.Name, ItemBannerRadio1.Name, ItemBannerRadio2.Name, ItemBannerRadio3.Name, BannerRadioSo.Name, DeliveryRadio.Name, radTani.Name, radKeisyo.Name, radSiharai.Name, radMokuteki.Name
                Dim rad As RadioButton = DirectCast(sender, RadioButton)
                lblSetumei.Text = "【" & rad.Text & "】" & rad.Text & "を編集します"
            Case Else
                lblSetumei.Text = ""
        End Select
    End Sub

    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
        ' Inline editors are recognised by the first nine characters of their name. Tab from one
        ' of them moves focus to the control after the grid instead of into the grid.
        If Mid(Me.ActiveControl.Name, 1, 9) = "txtItiran" _
            Or Mid(Me.ActiveControl.Name, 1, 9) = "cboItiran" Then
            If keyData = Keys.Tab Then
                Me.SelectNextControl(spdMaster, True, True, True, True)
                Return True
            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function

End Class
