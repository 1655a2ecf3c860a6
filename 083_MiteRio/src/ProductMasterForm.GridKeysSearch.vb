Imports FarPoint.Win.Spread
Imports System.ComponentModel
Imports GrapeCity.Win.Editors

Partial Public Class ProductMasterForm
    Inherits FRM_COM01_001

#Region "メンバー定数／変数"

#End Region

#Region "Main処理"

    ''' <summary>
    ''' Fills cboItiranCombo with the choices for the grid cell at (PI_Row, PI_Col) and then
    ''' preselects the item that matches the text of the column just before it. For example, editing
    ''' column 28 matches against the text in column 27 of the same row.
    ''' </summary>
    Private Sub SetItiranCboList(ByVal PI_Row As Integer, ByVal PI_Col As Integer)
        ' Stays empty unless the Catch fills it. Finally shows a message box only when it is
        ' non-empty.
        Dim WW_ERR_MES As String = ""

        Dim I As Integer
        ' Stays Nothing for column 26 and for any column not listed below, so the second loop adds
        ' nothing for those.
        Dim WW_List As List(Of MstDef.gtypValList) = Nothing

        Try

            '***************************************
            '　一覧コンボリスト
            '***************************************
            '現在の座標を保持
            m_curCol = PI_Col
            ' m_curRow and m_curCol are read later by FncItiranKeyDown and
            ' txtItiranMstCd_SansyoSelected, so they must be set here before the editor is used.
            m_curRow = PI_Row

            'コンボリストクリア
            cboItiranCombo.Items.Clear()

            ' These column numbers are fixed grid positions. Inserting or moving a grid column
            ' means renumbering them here, in the lookup handler, and in the Home key target.
            Select Case m_curCol
                ' Select Case matches exact values, so the order of the Case clauses has no
                ' effect. Column 9, listed after 45, is matched the same way.
                Case 26
                    'セルタグ
                    For I = 0 To BusinessCombo.Items.Count - 1 Step 1
                        ' Column 26 copies the text and tag of each item already loaded in
                        ' BusinessCombo instead of using a list field.
                        cboItiranCombo.AddList(BusinessCombo.Items(I).Text, BusinessCombo.Items(I).Tag)
                    Next
                Case 28
                    ' Each case below only picks which list field to read. The items themselves
                    ' are added once, after End Select.
                    WW_List = m_listHanBnrFl
                Case 30
                    WW_List = m_listZaikoYouhi
                Case 33
                    WW_List = m_listTuisekiFl
                Case 43
                    WW_List = m_listKazeiUri
                Case 45
                    WW_List = m_listKazeiSir
                Case 9
                    WW_List = m_listHinSyu
                Case 35
                    WW_List = m_listKngHsuFl
                Case 37
                    WW_List = m_listKakerituYouhi
                Case 39
                    WW_List = m_listGenkaHou
                Case 41
                    WW_List = m_listTanaHou
                Case 93
                    WW_List = m_listSiyoKbn
            End Select
            'レイアウトがあればコンボリストにセット
            If WW_List IsNot Nothing Then
                ' Each entry's nm becomes the shown text and its value becomes the stored value.
                ' An empty list leaves the combo with no items.
                For I = 0 To WW_List.Count - 1 Step 1
                    cboItiranCombo.AddList(WW_List(I).nm, WW_List(I).value)
                Next
            End If

            'セル内容に合わせて選択項目を設定
            FK04_GetComboSelectIndex(cboItiranCombo, spdMaster.ActiveSheet.Cells(PI_Row, PI_Col - 1).Text, True, 0, 0)

        Catch ex As Exception
            ' GetFrame(0) is this method's frame, so the message names the method where the error
            ' was caught.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            ' The message is laid out as the exception text, a blank line, the class name, and
            ' then the method name on its own line.
            WW_ERR_MES = ex.Message & vbCrLf & vbCrLf
            WW_ERR_MES = WW_ERR_MES & sf.GetMethod.ReflectedType.ToString & vbCrLf
            WW_ERR_MES = WW_ERR_MES & sf.GetMethod.Name

        Finally
            ' Finally also runs after a successful pass. WW_ERR_MES is still empty then, so no box
            ' appears.
            If Not WW_ERR_MES = "" Then
                MessageBox.Show(WW_ERR_MES, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try
    End Sub

#End Region

#Region "事業所コンボリスト"

    ''' <summary>
    ''' One handler serves every inline grid editor. The Boolean result of FncItiranKeyDown is
    ''' discarded here, so the outcome reaches the control only through e.Handled.
    ''' </summary>
    Private Sub ItiranEditor_KeyDown(sender As Object, e As KeyEventArgs) Handles txtItiranMstCd.KeyDown, txtItiranStr.KeyDown, txtItiranCd.KeyDown, txtItiranNum.KeyDown, txtItiranDate.KeyDown, cboItiranCombo.KeyDown, cboItiranTaniNm.KeyDown, txtItiranMultiLine.KeyDown, txtItiranHinBnr2.KeyDown, txtItiranHinBnr1.KeyDown, txtItiranHinBnr3.KeyDown, txtItiranYayoiHjo.KeyDown, txtItiranBugyoHjo.KeyDown, txtItiranBugyoKmk.KeyDown, txtItiranDaijinHjo.KeyDown, txtItiranDaijinKmk.KeyDown
        FncItiranKeyDown(sender, e)

    End Sub

    ''' <summary>
    ''' Tab is handled here rather than in FncItiranKeyDown. Every other key goes to the base
    ''' class's dialog key processing.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
        ' Both prefixes are nine characters long, so this matches any inline grid editor by name.
        If Mid(Me.ActiveControl.Name, 1, 9) = "txtItiran" Or Mid(Me.ActiveControl.Name, 1, 9) = "cboItiran" Then
            ' keyData carries modifier bits, so Shift+Tab (Keys.Tab Or Keys.Shift) does not equal
            ' Keys.Tab. It falls to Case Else and keeps the default handling.
            Select Case keyData

                Case Keys.Tab
                    ' Tab from an inline editor moves focus to the control after spdMaster instead
                    ' of the next editor. Returning True consumes the key.
                    Me.SelectNextControl(spdMaster, True, True, True, True)

                    Return True
                Case Else

                    Return MyBase.ProcessDialogKey(keyData)
            End Select
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function

    ''' <summary>
    ''' Moves the inline editor between grid cells. Each key branch checks that no modifier is held,
    ''' checks the grid bounds and, for text and number editors, the caret position. It then marks
    ''' the key handled, hides the editor, computes the target cell and calls ShowEditor there.
    ''' Returns e.Handled.
    ''' </summary>
    Private Function FncItiranKeyDown(sender As Object, e As KeyEventArgs) As Boolean
        Dim WW_ERR_MES As String = ""

        ' These hold the target cell that each key branch computes before calling ShowEditor.
        Dim WW_ROW As Integer
        Dim WW_COL As Integer

        Try

            '入力可能セルではコントロール上でキーが押された場合キーダウンイベントは実行しない。
            'ただしコンボボックスのドロップダウンが表示されている場合は矢印キー、エンターキー以外は実行する
            If GetCustomControlIsDroppedDown(sender) Then
                ' Returns without touching e.Handled, so an open drop-down keeps receiving the
                ' key.
                Return e.Handled
            End If

            Select Case e.KeyCode

                'エンター
                Case Keys.Enter
                    ' Only an unmodified key moves the editor. Ctrl, Alt or Shift with Enter falls
                    ' through with e.Handled unchanged.
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        e.Handled = True
                        ' The open editor is closed before moving. SubSearchNextCell then picks
                        ' the target from the position held in m_curRow and m_curCol.
                        HideEditor(True)
                        ' SubSearchNextCell is given the current row and column and writes the
                        ' target cell into WW_ROW and WW_COL, which ShowEditor then uses.
                        Call SubSearchNextCell(spdMaster.ActiveSheet, m_curRow, m_curCol, WW_ROW, WW_COL)
                        ShowEditor(WW_ROW, WW_COL)
                    End If

                    'カーソル UP
                Case Keys.Up
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' On the first row, Up does nothing. Down likewise stops at the last row.
                        If m_curRow = 0 Then
                            Return e.Handled
                        End If
                        e.Handled = True
                        HideEditor(True)
                        ' Up moves exactly one row and keeps the column. For example, row 5,
                        ' column 9 goes to row 4, column 9.
                        WW_ROW = m_curRow - 1
                        WW_COL = m_curCol
                        ShowEditor(WW_ROW, WW_COL)
                    End If

                    'カーソル DOWN
                Case Keys.Down
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' With RowCount rows the last index is RowCount - 1. Down from that row
                        ' returns without handling the key.
                        If m_curRow = spdMaster.ActiveSheet.RowCount - 1 Then
                            Return e.Handled
                        End If
                        e.Handled = True
                        HideEditor(True)
                        WW_ROW = m_curRow + 1
                        WW_COL = m_curCol
                        ShowEditor(WW_ROW, WW_COL)
                    End If

                    'カーソル LEFT
                Case Keys.Left
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' Column 0 is the lowest index even though it is hidden. From any other
                        ' column the search below finds the nearest visible column, if there is
                        ' one.
                        If m_curCol = 0 Then
                            Return e.Handled
                        End If
                        'テキストはカーソルが先頭ではない時
                        If TypeOf sender Is GcTextBox Then
                            ' The cell is left only when the caret sits at position 0 with nothing
                            ' selected. Otherwise the key is returned unhandled, so the editor
                            ' moves its own caret.
                            If CType(sender, GcTextBox).SelectionStart = 0 And
                            CType(sender, GcTextBox).SelectionLength = 0 Then
                            Else
                                Return e.Handled
                            End If
                        ElseIf TypeOf sender Is GcNumber Then
                            If CType(sender, GcNumber).SelectionStart = 0 And
                            CType(sender, GcNumber).SelectionLength = 0 Then
                            Else
                                Return e.Handled
                            End If
                        End If

                        e.Handled = True
                        HideEditor(True)
                        WW_ROW = m_curRow
                        WW_COL = m_curCol

                        ' Hidden columns are skipped. If no visible column exists to the left,
                        ' WW_COL keeps its value and the editor reopens on the same cell.
                        For intSearchCol = m_curCol - 1 To 0 Step -1
                            ' For example, from column 26 the search meets hidden column 25 first
                            ' and stops at visible column 24.
                            If spdMaster.ActiveSheet.Columns(intSearchCol).Visible = True Then
                                WW_COL = intSearchCol
                                Exit For
                            End If
                        Next

                        ShowEditor(WW_ROW, WW_COL)
                    End If

                    'カーソル RIGHT
                Case Keys.Right
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then

                        ' 101 columns give a last index of 100. Right from column 100 does
                        ' nothing.
                        If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then
                            Return e.Handled
                        End If

                        'テキストはカーソルが末尾ではない時
                        If TypeOf sender Is GcTextBox Then
                            ' The caret is at the end when SelectionStart equals Text.Length and
                            ' SelectionLength is 0. For "ABC" that means position 3.
                            If CType(sender, GcTextBox).SelectionStart = CType(sender, GcTextBox).Text.Length And
                                    CType(sender, GcTextBox).SelectionLength = 0 Then
                            Else
                                Return e.Handled
                            End If
                        ElseIf TypeOf sender Is GcNumber Then
                            If CType(sender, GcNumber).SelectionStart = CType(sender, GcNumber).Text.Length And
                                    CType(sender, GcNumber).SelectionLength = 0 Then
                            Else
                                Return e.Handled
                            End If
                        End If

                        e.Handled = True
                        HideEditor(True)
                        WW_ROW = m_curRow
                        WW_COL = m_curCol

                        ' Hidden columns are skipped. If no visible column exists to the right,
                        ' the editor reopens on the same cell.
                        For intSearchCol = m_curCol + 1 To spdMaster.ActiveSheet.Columns.Count - 1 Step 1
                            ' For example, from column 24 the search skips hidden column 25 and
                            ' lands on column 26.
                            If spdMaster.ActiveSheet.Columns(intSearchCol).Visible = True Then
                                WW_COL = intSearchCol
                                Exit For
                            End If
                        Next

                        ShowEditor(WW_ROW, WW_COL)
                    End If

                    'HOME
                Case Keys.Home
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If m_curCol = 0 Then
                            Return e.Handled
                        End If
                        'テキストはカーソルが先頭ではない時
                        If TypeOf sender Is GcTextBox Then
                            ' Home uses the same caret-at-start test as Left, so in a text or
                            ' number editor the first press moves the caret and a later press
                            ' leaves the cell.
                            If CType(sender, GcTextBox).SelectionStart = 0 And
                                CType(sender, GcTextBox).SelectionLength = 0 Then
                            Else
                                Return e.Handled
                            End If
                        ElseIf TypeOf sender Is GcNumber Then
                            If CType(sender, GcNumber).SelectionStart = 0 And
                                CType(sender, GcNumber).SelectionLength = 0 Then
                            Else
                                Return e.Handled
                            End If
                        End If

                        ' Columns 0 and 1 are hidden, which makes column 2 the first visible
                        ' column.
                        e.Handled = True
                        HideEditor(True)
                        WW_ROW = m_curRow
                        ' Home jumps to column 2, not column 0.
                        WW_COL = 2
                        ShowEditor(WW_ROW, WW_COL)
                    End If

                    'END
                Case Keys.End
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If m_curCol = spdMaster.ActiveSheet.ColumnCount - 1 Then
                            Return e.Handled
                        End If
                        'テキストはカーソルが末尾ではない時
                        If TypeOf sender Is GcTextBox Then
                            ' End uses the same caret-at-end test as Right before it leaves the
                            ' cell.
                            If CType(sender, GcTextBox).SelectionStart = CType(sender, GcTextBox).Text.Length And
                                CType(sender, GcTextBox).SelectionLength = 0 Then
                            Else
                                Return e.Handled
                            End If
                        ElseIf TypeOf sender Is GcNumber Then
                            If CType(sender, GcNumber).SelectionStart = CType(sender, GcNumber).Text.Length And
                                CType(sender, GcNumber).SelectionLength = 0 Then
                            Else
                                Return e.Handled
                            End If
                        End If
                        e.Handled = True
                        HideEditor(True)
                        WW_ROW = m_curRow
                        ' End always targets column 100, the last index, whatever the current
                        ' column's visibility.
                        WW_COL = 100
                        ShowEditor(WW_ROW, WW_COL)
                    End If

            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            WW_ERR_MES = ex.Message & vbCrLf & vbCrLf
            WW_ERR_MES = WW_ERR_MES & sf.GetMethod.ReflectedType.ToString & vbCrLf
            WW_ERR_MES = WW_ERR_MES & sf.GetMethod.Name

        Finally
            If Not WW_ERR_MES = "" Then
                MessageBox.Show(WW_ERR_MES, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try

        ' This is True only when one of the navigation branches set e.Handled. It is also returned
        ' after a caught exception.
        Return e.Handled

    End Function
#End Region

#Region "参照(SHIFT+F1)時イベント"

    ''' <summary>
    ''' The row and column come from m_curRow and m_curCol, the position last stored for the open
    ''' editor. The text written is txtItiranMstCd.m_Rm.
    ''' </summary>
    Private Sub txtItiranMstCd_SansyoSelected(ByRef sender As Object, Cd As String) Handles txtItiranMstCd.SansyoSelected

        'フォーカスと参照種類でフィールドの取得先を分ける。
        'これだとフォーカスがない所の参照ができない…
        With spdMaster.ActiveSheet
            ' Only selections made from the editor of columns 10, 12, 14, 56 and 58 write the
            ' looked-up name. It goes into the next column of the current row. Columns 11 and 13
            ' write nothing.
            Select Case m_curCol
                Case 10
                    ' For example, a selection made while editing column 10 on row 3 writes the
                    ' name into cell (3, 11) of the same row.
                    .Cells(m_curRow, 11).Text = txtItiranMstCd.m_Rm
                Case 12
                    .Cells(m_curRow, 13).Text = txtItiranMstCd.m_Rm
                Case 14
                    .Cells(m_curRow, 15).Text = txtItiranMstCd.m_Rm
                Case 56
                    .Cells(m_curRow, 57).Text = txtItiranMstCd.m_Rm
                Case 58
                    .Cells(m_curRow, 59).Text = txtItiranMstCd.m_Rm
                Case 11
                Case 13
            End Select
        End With

    End Sub

#End Region

#Region "一覧表示"

    ''' <summary>
    ''' Starts the list reload on bgWorkerHyoji and returns at once. It returns 0 once the worker is
    ''' started and -255 if the user declines or an exception occurs.
    ''' </summary>
    Private Function FncShowItiran() As Integer
        Dim WW_ERR_MES As String = ""
        ' -255 is the default result, returned both for a declined reload and for a caught
        ' exception.
        Dim retValue As Integer = -255

        Try

            ' An enabled btnF5 is treated as unsaved input. Answering No reopens the editor on the
            ' active cell and returns -255 without reloading.
            If btnF5.Enabled = True Then
                ' MessageBoxDefaultButton.Button2 makes No the default, so pressing Enter keeps
                ' the unsaved input.
                If MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？", "商品登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    ShowEditor(spdMaster.ActiveSheet.ActiveRowIndex, spdMaster.ActiveSheet.ActiveColumnIndex)
                    Return retValue
                End If
            End If

            ' The office shown is logged as entered, before any reload work starts.
            FK01_WriteOpeLog("一覧表示", "事業所コード: " & cboItiranJigyou.Text)

            ' The editor is closed before the grid rows are removed, so no editor is left over a
            ' row that no longer exists.
            HideEditor(True)

            'ステータスをクリア
            lblSetumei.Text = ""

            '処理中の動く画像を表示
            Me.Enabled = False
            ' The form is disabled before RunWorkerAsync is called. A second call while the worker
            ' is busy would throw an InvalidOperationException, and a disabled form blocks that
            ' second request.
            Cursor = Cursors.WaitCursor

            ' Started here. This method stops the progress image only in its Catch.
            Ani_ProgressRev1.StartDsp()

            ' The grid is emptied before the worker starts, so rows from the previous search never
            ' mix with the new result.
            spdMaster.ActiveSheet.RowCount = 0

            '一覧表示(Background処理開始)
            bgWorkerHyoji.RunWorkerAsync()

            ' A return of 0 means the load was started, not that it finished.
            retValue = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            WW_ERR_MES = ex.Message & vbCrLf & vbCrLf
            WW_ERR_MES = WW_ERR_MES & sf.GetMethod.ReflectedType.ToString & vbCrLf
            WW_ERR_MES = WW_ERR_MES & sf.GetMethod.Name

            ' If the worker never started, the form, cursor and progress image are restored here.
            Me.Enabled = True
            Cursor = Cursors.Default

            Ani_ProgressRev1.EndDsp()

        Finally
            If Not WW_ERR_MES = "" Then
                MessageBox.Show(WW_ERR_MES, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' The form switches to the InitErr mode only when an error message was shown.
                Call SubChangeMode(MyMode.InitErr)
            End If

        End Try

        ' On success this is 0 even though the grid is still empty at this point.
        Return retValue

    End Function

    ''' <summary>
    ''' 一覧表示イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgWorkerHyoji_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgWorkerHyoji.DoWork
        ' DoWork runs on a worker thread. Form controls are therefore read only inside the
        ' delegate passed to Me.Invoke below.
        Dim WW_ERR_MES As String = ""

        ' Any exception inside the Invoke delegate is caught by this Try, so its message is shown
        ' in Finally.
        Try

            ' The result starts as -255, so an early exit or an exception reports failure. It
            ' becomes 0 only after GetHin succeeds.
            e.Result = -255

            ' Control.Invoke waits until the delegate has finished on the UI thread, so every
            ' search condition is set before GetHin is called.
            Me.Invoke(New MethodInvoker(Sub()
            With MDL_M52_Main._productData.m_Joken
                ' Initialize clears the conditions left over from the previous search. SiyoKbn is
                ' then set to All as a default, before the checkboxes are read.
                .Initialize()

                'すべて取得に初期化
                .SiyoKbn = defFindSiyoKbn.All       '使用期間が切れているレコードも表示
                '品分類コードの設定
                .HinBnrCd1 = txtFindHinBnrCd1.Text
                ' The three category codes are copied as typed, including blank text.
                .HinBnrCd2 = txtFindHinBnrCd2.Text
                .HinBnrCd3 = txtFindHinBnrCd3.Text

                '在庫要否条件
                If chkFindZaikoYou.Checked And chkFindZaikoHi.Checked Then
                    ' Both boxes checked gives All and one box checked gives that value. With
                    ' neither checked, ZaikoYouhi keeps whatever Initialize set.
                    .ZaikoYouhi = CLS_M52_Hin.enmFindZaikoYouhi.All
                ElseIf chkFindZaikoYou.Checked Then
                    .ZaikoYouhi = CLS_M52_Hin.enmFindZaikoYouhi.Need
                ElseIf chkFindZaikoHi.Checked Then
                    .ZaikoYouhi = CLS_M52_Hin.enmFindZaikoYouhi.NotNeed
                End If

                '使用期間条件
                If chkFindSiyoOn.Checked And chkFindSiyoOff.Checked Then
                    ' With neither box checked, SiyoKbn keeps the All set above.
                    .SiyoKbn = defFindSiyoKbn.All
                ElseIf chkFindSiyoOn.Checked Then
                    .SiyoKbn = defFindSiyoKbn.SiyoOn
                ElseIf chkFindSiyoOff.Checked Then
                    .SiyoKbn = defFindSiyoKbn.SiyoOff
                End If

                '追跡要否条件
                If chkFindTuisekiFlOn.Checked And chkFindTuisekiFlOff.Checked Then
                    ' TuisekiFl is set from the defFindSiyoKbn values. With neither box checked it
                    ' keeps the value Initialize left.
                    .TuisekiFl = defFindSiyoKbn.All
                ElseIf chkFindTuisekiFlOn.Checked Then
                    .TuisekiFl = defFindSiyoKbn.SiyoOn
                ElseIf chkFindTuisekiFlOff.Checked Then
                    .TuisekiFl = defFindSiyoKbn.SiyoOff
                End If

                '事業所コードの設定

                '事業所コードコンボボックス
                If CType(cboItiranJigyou.SelectedItem.Tag, String).Trim <> "" Then
                    ' Only a tag that is not blank after Trim sets JigyouCd, so a tag holding only
                    ' spaces leaves the condition as Initialize left it.
                    .JigyouCd = CType(cboItiranJigyou.SelectedItem.Tag, String)
                End If
                '条件コード
                txtJoken.Text = Trim(txtJoken.Text)
                ' The trimmed text is written back into txtJoken, so the user sees the value that
                ' was actually searched. Text that is blank after trimming sets no Like condition.
                If txtJoken.Text <> "" Then
                    ' The code radio searches the code and the Km radio searches the Km field.
                    ' With neither checked, the name is searched.
                    If radSearchCd.Checked = True Then
                        .Cd_Like = txtJoken.Text
                    ElseIf radSearchKm.Checked = True Then
                        .Km_Like = txtJoken.Text
                    Else
                        .Nm_Like = txtJoken.Text
                    End If
                End If

            End With
            End Sub))

            ' A negative return means the fetch failed. The message in WW_ERR_MES is shown in
            ' Finally.
            If MDL_M52_Main._productData.GetHin(m_hinData, WW_ERR_MES) < 0 Then
                ' Exits with e.Result still -255. Finally then shows the message that GetHin left
                ' in WW_ERR_MES.
                Exit Sub
            Else
                ' 0 is set only after GetHin returns a non-negative value. By then GetHin has
                ' filled m_hinData.
                e.Result = 0
            End If


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            WW_ERR_MES = ex.Message & vbCrLf & vbCrLf
            WW_ERR_MES = WW_ERR_MES & sf.GetMethod.ReflectedType.ToString & vbCrLf
            WW_ERR_MES = WW_ERR_MES & sf.GetMethod.Name

        Finally
            ' This Finally shows both caught exceptions and the error text returned by GetHin.
            If Not WW_ERR_MES = "" Then
                MessageBox.Show(WW_ERR_MES, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try
    End Sub

    Private Sub bgWorkerHyoji_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bgWorkerHyoji.ProgressChanged

    End Sub

#End Region


End Class
