Imports GrapeCity.Win.Editors
Imports System.IO
Partial Public Class AuxClassificationForm
    Inherits BaseForm
#Region "キー制御等"
    ''' <summary>
    ''' 一覧表のキー処理（デフォルト）
    ''' </summary>
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean
        Dim strErrMsg As String = ""
        Dim curRow As Integer '現在のフォーカス行
        Dim curCol As Integer '現在のフォーカス列
        Try
            ' While a dropdown editor is open, every key is left to the dropdown and the grid does
            ' not move.
            If CtlDef.GetCustomControlIsDroppedDown(sender) Then
                GoTo PROC_EXIT
            End If
            Select Case e.KeyCode
                Case Keys.Enter
                    ' Keys pressed with Ctrl, Alt or Shift are not handled here at all.
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        e.Handled = True
                        Me.HideEditor(True)
                        ' SubSearchNextCell works out the next cell from m_curRow and m_curCol and
                        ' writes it into curRow and curCol.
                        SpdComm.SubSearchNextCell(_sheet, m_curRow, m_curCol, curRow, curCol)
                        ShowEditor(curRow, curCol)
                    End If
                Case Keys.Up
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If m_curRow = 0 Then
                            GoTo PROC_EXIT
                        End If
                        e.Handled = True
                        Me.HideEditor(True)
                        curRow = m_curRow - 1
                        curCol = m_curCol
                        ShowEditor(curRow, curCol)
                    End If
                Case Keys.Down
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If m_curRow = _sheet.RowCount - 1 Then
                            GoTo PROC_EXIT
                        End If
                        e.Handled = True
                        Me.HideEditor(True)
                        curRow = m_curRow + 1
                        curCol = m_curCol
                        ShowEditor(curRow, curCol)
                    End If
                Case Keys.Left
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If m_curCol = 0 Then
                            GoTo PROC_EXIT
                        End If
                        ' In a text editor, Left leaves the cell only when the caret is at the
                        ' start with nothing selected. Otherwise the key moves the caret inside
                        ' the text.
                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            If DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).SelectionStart <> 0 _
                                Or DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).SelectionLength <> 0 Then
                                GoTo PROC_EXIT
                            End If
                        End If
                        e.Handled = True
                        Me.HideEditor(True)
                        curRow = m_curRow
                        curCol = m_curCol
                        ' This scans left for the nearest visible column. If none is visible,
                        ' curCol keeps m_curCol and the same cell is reopened.
                        For intIdx As Integer = m_curCol - 1 To 0 Step -1
                            If _sheet.Columns(intIdx).Visible = True Then
                                curCol = intIdx
                                Exit For
                            End If
                        Next
                        ShowEditor(curRow, curCol)
                    End If
                Case Keys.Right
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If m_curCol = _sheet.ColumnCount - 1 Then
                            GoTo PROC_EXIT
                        End If
                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            ' Right leaves the cell only when the caret is after the last
                            ' character with nothing selected.
                            If DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).SelectionStart <> DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).Text.Length _
                                Or DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).SelectionLength <> 0 Then
                                GoTo PROC_EXIT
                            End If
                        End If
                        e.Handled = True
                        Me.HideEditor(True)
                        curRow = m_curRow
                        curCol = m_curCol
                        '次を表示するカラムを計算する
                        For intIdx As Integer = m_curCol + 1 To _sheet.Columns.Count - 1
                            If _sheet.Columns(intIdx).Visible = True Then
                                curCol = intIdx
                                Exit For
                            End If
                        Next
                        ShowEditor(curRow, curCol)
                    End If
                Case Keys.Home
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If m_curCol = 0 Then
                            GoTo PROC_EXIT
                        End If
                        ' Home checks the caret for both text and number editors, then jumps to
                        ' m_delCol instead of column 0.
                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            If DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).SelectionStart <> 0 _
                                Or DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).SelectionLength <> 0 Then
                                GoTo PROC_EXIT
                            End If
                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                            If DirectCast(sender, GrapeCity.Win.Editors.GcNumber).SelectionStart <> 0 _
                                Or DirectCast(sender, GrapeCity.Win.Editors.GcNumber).SelectionLength <> 0 Then
                                GoTo PROC_EXIT
                            End If
                        End If
                        e.Handled = True
                        Me.HideEditor(True)
                        curRow = m_curRow
                        curCol = m_delCol
                        ShowEditor(curRow, curCol)
                    End If
                Case Keys.End
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        If m_curCol = _sheet.ColumnCount - 1 Then
                            GoTo PROC_EXIT
                        End If
                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            If DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).SelectionStart <> DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).Text.Length _
                                Or DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).SelectionLength <> 0 Then
                                GoTo PROC_EXIT
                            End If
                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                            If DirectCast(sender, GrapeCity.Win.Editors.GcNumber).SelectionStart <> DirectCast(sender, GrapeCity.Win.Editors.GcNumber).Text.Length _
                                Or DirectCast(sender, GrapeCity.Win.Editors.GcNumber).SelectionLength <> 0 Then
                                GoTo PROC_EXIT
                            End If
                        End If
                        e.Handled = True
                        Me.HideEditor(True)
                        curRow = m_curRow
                        ' End jumps to m_cntCol and not to the last visible column.
                        curCol = m_cntCol
                        ShowEditor(curRow, curCol)
                    End If
            End Select
' PROC_EXIT sits inside Try, so each GoTo skips the rest of the handling but still runs Finally.
' On those exits e.Handled stays False and the key is passed on.
PROC_EXIT:
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        ' The result is True only when the key has been taken over to move the editor.
        Return e.Handled
    End Function

#End Region
#Region "F5処理"
    ''' <summary>
    ''' F5処理
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
        Dim strErrMsg As String = ""
        Dim blnRunWorker As Boolean = False
        Try
            Me.HideEditor(True)
            '表示項目クリア
            lblSetumei.Text = ""
            ' The form is disabled before the checks run, so each check that fails on a cell
            ' re-enables it itself before moving the editor there.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
            Select Case m_curTaisyo
                Case enmTaisyo.TkBnr
                    '更新エラーチェック
                    If FncErrCheckTokskBnr() < 0 Then
                        Exit Sub
                    End If
                Case enmTaisyo.SkBnr
                    '更新エラーチェック
                    If FncErrCheckSirskBnr() < 0 Then
                        Exit Sub
                    End If
                ' All three product levels share one check, which is told the level as "1", "2" or
                ' "3".
                Case enmTaisyo.HnBnr1
                    '更新エラーチェック
                    If FncErrCheckHinBnr("1") < 0 Then
                        Exit Sub
                    End If
                Case enmTaisyo.HnBnr2
                    '更新エラーチェック
                    If FncErrCheckHinBnr("2") < 0 Then
                        Exit Sub
                    End If
                Case enmTaisyo.HnBnr3
                    '更新エラーチェック
                    If FncErrCheckHinBnr("3") < 0 Then
                        Exit Sub
                    End If
                ' The four delivery and return types share FncErrCheckHaihen.
                Case enmTaisyo.Haitatu
                    '更新エラーチェック
                    If FncErrCheckHaihen() < 0 Then
                        Exit Sub
                    End If
                Case enmTaisyo.Henkyaku
                    '更新エラーチェック
                    If FncErrCheckHaihen() < 0 Then
                        Exit Sub
                    End If
                Case enmTaisyo.HaitatuSir
                    '更新エラーチェック
                    If FncErrCheckHaihen() < 0 Then
                        Exit Sub
                    End If
                Case enmTaisyo.HenkyakuSir
                    '更新エラーチェック
                    If FncErrCheckHaihen() < 0 Then
                        Exit Sub
                    End If
                Case enmTaisyo.SoBnr
                    '更新エラーチェック
                    If FncErrCheckSoukoBnr() < 0 Then
                        Exit Sub
                    End If
                Case enmTaisyo.Tiku
                    '更新エラーチェック
                    If FncErrCheckTiku() < 0 Then
                        Exit Sub
                    End If
                Case enmTaisyo.Tani
                    '更新エラーチェック
                    If FncErrCheckTani() < 0 Then
                        Exit Sub
                    End If
                Case enmTaisyo.Keisyo
                    '更新エラーチェック
                    If FncErrCheckKeisyo() < 0 Then
                        Exit Sub
                    End If
                Case enmTaisyo.Siharai
                    '更新エラーチェック
                    If FncErrCheckSiharai() < 0 Then
                        Exit Sub
                    End If
                Case enmTaisyo.Mokuteki
                    '更新エラーチェック
                    If FncErrCheckMokuteki() < 0 Then
                        Exit Sub
                    End If
            End Select
            ' blnRunWorker is set before RunWorkerAsync so that Finally leaves the form disabled,
            ' with the wait cursor and the progress display running, while bgWorkerKousin runs.
            ' Every earlier exit, including a failed check, reaches Finally with it False and gets
            ' the form back.
            blnRunWorker = True
            bgWorkerKousin.RunWorkerAsync()
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If blnRunWorker = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If
        End Try
    End Sub
#End Region
#Region "F6処理"
    ''' <summary>
    ''' F6処理
    ''' </summary>
    Protected Overrides Sub SubF6Syori()
        Dim strErrMsg As String = ""
        Try
            Me.HideEditor(True)
            ' An enabled btnF5 is taken to mean there are unsaved edits, and the question is asked
            ' only then.
            If btnF5.Enabled = True Then
                Dim intMb As Integer
                ' Yes is the default button here, so Enter discards the edits and reloads.
                intMb = MessageBox.Show("入力内容を破棄し、再読み込みを行います。よろしいですか？", "補助分類登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                If intMb = Windows.Forms.DialogResult.No Then
                    ' A negative m_curRow means no cell is active, so the editor returns to row 0
                    ' in the code column.
                    If m_curRow < 0 Then
                        Me.ShowEditor(0, m_cdCol)
                    Else
                        Me.ShowEditor(m_curRow, m_curCol)
                    End If
                    Exit Sub
                End If
            End If
            ' Product levels 2 and 3 only refresh the state display. All other types also reload
            ' the list.
            If m_curTaisyo = enmTaisyo.HnBnr2 Or m_curTaisyo = enmTaisyo.HnBnr3 Then
                FncShowItiran_State(m_curTaisyo)
            Else
                FncShowItiran_State(m_curTaisyo)
                FncShowItiran(m_curTaisyo)
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region
#Region "F7処理"
    ''' <summary>
    ''' F7処理
    ''' </summary>
    Protected Overrides Sub SubF7Syori()
    End Sub
#End Region
#Region "F8処理"
    ''' <summary>
    ''' F8処理
    ''' </summary>
    Protected Overrides Sub SubF8Syori()
        Dim strErrMsg As String = ""
        Dim mb As Integer 'メッセージボックス
        Dim frmM21_002 As FRM_M21_002 = Nothing 'フォーム
        Try
            Me.HideEditor(True)
            If btnF5.Enabled = True Then
                ' No is the default button here, unlike F6, so Enter keeps the edits.
                mb = MessageBox.Show("入力内容は登録されていません。破棄してもよろしいですか？", "補助分類登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If mb = DialogResult.No Then
                    Me.ShowEditor(_sheet.ActiveRowIndex, _sheet.ActiveColumnIndex)
                    Exit Sub
                End If
            End If
            ' From this point F5 stays disabled, even if the dialog is cancelled or the same type
            ' is chosen.
            btnF5.Enabled = False
            frmM21_002 = New FRM_M21_002
            frmM21_002.Visible = False
            frmM21_002.m_Taisyo = m_curTaisyo
            ' The list type is switched only on OK with a type different from the current one, and
            ' the switch is made by checking the matching radio button.
            If frmM21_002.ShowDialog = DialogResult.OK And Not frmM21_002.m_Taisyo = m_curTaisyo Then
                Select Case frmM21_002.m_Taisyo
                    Case enmTaisyo.TkBnr
                        Me.BannerRadioTk.Checked = True
                    Case enmTaisyo.SkBnr
                        Me.BannerRadioSk.Checked = True
                    Case enmTaisyo.HnBnr1
                        Me.ItemBannerRadio1.Checked = True
                    Case enmTaisyo.HnBnr2
                        Me.ItemBannerRadio2.Checked = True
                    Case enmTaisyo.HnBnr3
                        Me.ItemBannerRadio3.Checked = True
                    Case enmTaisyo.Haitatu
                        Me.radHaitatu.Checked = True
                    Case enmTaisyo.Henkyaku
                        Me.ReturnRadio.Checked = True
                    Case enmTaisyo.HaitatuSir
                        Me.radHaitatuSir.Checked = True
                    Case enmTaisyo.HenkyakuSir
                        Me.ReturnSirRadio.Checked = True
                    Case enmTaisyo.SoBnr
                        Me.BannerRadioSo.Checked = True
                    Case enmTaisyo.Tiku
                        Me.DeliveryRadio.Checked = True
                    Case enmTaisyo.Tani
                        Me.radTani.Checked = True
                    Case enmTaisyo.Keisyo
                        Me.radKeisyo.Checked = True
                    Case enmTaisyo.Siharai
                        Me.radSiharai.Checked = True
                    Case enmTaisyo.Mokuteki
                        Me.radMokuteki.Checked = True
                End Select
            End If
            ' ShowDialog does not dispose the form, so it is disposed here.
            frmM21_002.Dispose()
            frmM21_002 = Nothing
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Finally always restores the form, cursor and progress display, whether or not the
            ' dialog changed anything.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region
#Region "F9処理"
    ''' <summary>
    ''' F9処理
    ''' </summary>
    Protected Overrides Sub SubF9Syori()
    End Sub
#End Region
#Region "F10処理"
    ''' <summary>
    ''' F10処理
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        Dim strErrMsg As String = ""
        Try
            'テンプレートファイルの存在をチェック
            If Com05_CheckFileExist(CommonFunctions.gstrXlsDirNm & C_LST_FMT_FILENM, False) <> 0 Then
                strErrMsg = "テンプレートファイルがありません" & vbCrLf & "(" & CommonFunctions.gstrXlsDirNm & "\FkHb_ListFmtMst.xlsm)"
                Exit Sub
            End If
            Dim objSfd As New SaveFileDialog
            Select Case m_curTaisyo
                Case enmTaisyo.TkBnr
                    objSfd.FileName = "得意先分類リスト"
                    '対象項目リストの作成
                    CreateKoumokuList(enmTaisyo.TkBnr, m_List)
                Case enmTaisyo.SkBnr
                    objSfd.FileName = "仕入先分類リスト"
                    '対象項目リストの作成
                    CreateKoumokuList(enmTaisyo.SkBnr, m_List)
                ' All three product levels export one combined list, built with HnBnr1.
                Case enmTaisyo.HnBnr1, enmTaisyo.HnBnr2, enmTaisyo.HnBnr3
                    objSfd.FileName = "商品分類リスト"
                    '対象項目リストの作成
                    CreateKoumokuList(enmTaisyo.HnBnr1, m_List)
                Case enmTaisyo.Haitatu
                    objSfd.FileName = "配達区分リスト"
                    '対象項目リストの作成
                    CreateKoumokuList(enmTaisyo.Haitatu, m_List)
                Case enmTaisyo.Henkyaku
                    objSfd.FileName = "返却区分リスト"
                    '対象項目リストの作成
                    CreateKoumokuList(enmTaisyo.Henkyaku, m_List)
                Case enmTaisyo.HaitatuSir
                    objSfd.FileName = "仕入配達区分リスト"
                    '対象項目リストの作成
                    CreateKoumokuList(enmTaisyo.HaitatuSir, m_List)
                Case enmTaisyo.HenkyakuSir
                    objSfd.FileName = "仕入返却区分リスト"
                    '対象項目リストの作成
                    CreateKoumokuList(enmTaisyo.HenkyakuSir, m_List)
                Case enmTaisyo.SoBnr
                    objSfd.FileName = "倉庫分類リスト"
                    '対象項目リストの作成
                    CreateKoumokuList(enmTaisyo.SoBnr, m_List)
                Case enmTaisyo.Tiku
                    objSfd.FileName = "地区リスト"
                    '対象項目リストの作成
                    CreateKoumokuList(enmTaisyo.Tiku, m_List)
                Case enmTaisyo.Tani
                    objSfd.FileName = "単位リスト"
                    '対象項目リストの作成
                    CreateKoumokuList(enmTaisyo.Tani, m_List)
                Case enmTaisyo.Keisyo
                    objSfd.FileName = "敬称リスト"
                    '対象項目リストの作成
                    CreateKoumokuList(enmTaisyo.Keisyo, m_List)
                Case enmTaisyo.Siharai
                    objSfd.FileName = "支払方法リスト"
                    '対象項目リストの作成
                    CreateKoumokuList(enmTaisyo.Siharai, m_List)
                Case enmTaisyo.Mokuteki
                    objSfd.FileName = "使用目的リスト"
                    '対象項目リストの作成
                    CreateKoumokuList(enmTaisyo.Mokuteki, m_List)
            End Select
            ' The log line is written before the save dialog, so it is recorded even when the user
            ' cancels.
            FK01_WriteOpeLog("エクセル", "対象マスタ: " & objSfd.FileName)
            Dim strIniPath As String = ""
            Dim strDirNm As String = ""
            Dim strFileNm As String = ""
            ' The directory of the last saved file is read from the INI file. If the entry is
            ' missing, empty or cannot be split into a path, the temporary directory is used.
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "XlsPath", strIniPath) = 0 And strIniPath <> "" Then
                If Com05_PathSeparate(strIniPath, strDirNm, strFileNm) < 0 Then
                    strDirNm = gstrMyTmpDirNm
                End If
            Else
                strDirNm = gstrMyTmpDirNm
            End If
            objSfd.InitialDirectory = strDirNm
            objSfd.Filter = "エクセルファイル(*.xlsx)|*.xlsx|すべてのファイル(*.*)|*.*"
            objSfd.FilterIndex = 1
            objSfd.Title = "保存先のファイルを指定してください"
            If objSfd.ShowDialog() = DialogResult.OK Then
                ' The chosen path is stored before writing, so it is remembered even if the export
                ' fails.
                Com05_IniSet(CommonFunctions.gstrMyPgIniFullPath, Me.Name, "XlsPath", objSfd.FileName)
                Try
                    ' Any existing file is deleted first. File.Delete does not throw when the file
                    ' is absent, so only a locked or protected file stops the export.
                    File.Delete(objSfd.FileName)
                Catch ex As Exception
                    strErrMsg = "既存ファイルの削除に失敗しました" & vbCrLf & ex.Message
                    Exit Sub
                End Try
                Select Case m_curTaisyo
                    Case enmTaisyo.HnBnr1, enmTaisyo.HnBnr2, enmTaisyo.HnBnr3
                        '商品分類一覧表の出力
                        If MakeExcel_Direct_HinBnr(m_List, objSfd.FileName, strErrMsg) < 0 Then
                            Exit Try
                        End If
                    Case Else
                        '一覧表の出力
                        MakeExcel_Direct(m_List, objSfd.FileName, strErrMsg)
                End Select
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region
#Region "F11処理"
    ''' <summary>
    ''' F11処理
    ''' </summary>
    Protected Overrides Sub SubF11Syori()
    End Sub
#End Region
#Region "更新処理"
    ''' <summary>
    '''  得意先分類更新時エラーチェック
    '''  </summary>
    Private Function FncErrCheckTokskBnr() As Integer
        Dim strErrMsg As String = ""
        Dim intRtn As Integer
        Dim intErrRow As Integer = -1
        Dim intErrCol As Integer = -1
        Dim typBnr As New ClassificationRecord
        Dim i As Integer
        Dim blnNew As Boolean
        Dim blnUpd As Boolean
        Dim lstKeepCd As New List(Of String)
        Dim RtnCode As Integer = -255
        Try
            ' The loop stops at RowCount - 2, so the last sheet row is never checked. With a
            ' single row the loop does not run and the check returns 0.
            For i = 0 To _sheet.RowCount - 2 Step 1
                blnNew = False
                blnUpd = False
                ' An empty m_trkCol marks a row not yet stored. Any other text means the row
                ' already exists.
                If _sheet.Cells(i, m_trkCol).Text = "" Then
                    '新規データ
                    If CBool(_sheet.Cells(i, m_delCol).Value) = False Then
                        blnNew = True
                        If _sheet.Cells(i, m_cdCol).Text = "" Then
                            strErrMsg = "得意先分類ｺｰﾄﾞを入力して下さい。"
                            intErrRow = i
                            intErrCol = m_cdCol
                            Exit Try
                        Else
                            ' Only a result of 0 counts as already registered. A negative result
                            ' stops the check with the message the call left in strErrMsg. Any
                            ' positive result lets the row through.
                            intRtn = _deliveryReturnManager.GetOneTokskBnr(_sheet.Cells(i, m_cdCol).Text, typBnr, strErrMsg)
                            If intRtn < 0 Then
                                Exit Try
                            ElseIf intRtn = 0 Then
                                strErrMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf & _
                                              "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf & vbCrLf & _
                                              "画面に同じｺｰﾄﾞの得意先分類が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf & _
                                              "一度、画面を閉じてから再度開いてください。"
                                intErrRow = i
                                intErrCol = m_cdCol
                                Exit Try
                            End If
                            '同じコードの存在チェック
                            If lstKeepCd.IndexOf(_sheet.Cells(i, m_cdCol).Text) <> -1 Then
                                'リスト上に同じコードが存在する
                                strErrMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbCrLf & _
                                            "同じｺｰﾄﾞで登録する事は出来ません。"
                                intErrRow = i
                                intErrCol = m_cdCol
                                Exit Try
                            Else
                                'リストに追加
                                lstKeepCd.Add(_sheet.Cells(i, m_cdCol).Text)
                            End If
                        End If
                    End If
                Else
                    '既存データ
                    If CBool(_sheet.Cells(i, m_delCol).Value) = False Then
                        ' A stored, undeleted row is checked only when m_chgCol holds 1, and then
                        ' only for its name.
                        If CInt(_sheet.Cells(i, m_chgCol).Value) = 1 Then
                            '変更データ
                            blnNew = True
                        End If
                    End If
                End If
                ' A name is required for both new rows and changed rows.
                If blnNew = True Or blnUpd = True Then
                    If _sheet.Cells(i, m_nmCol).Text = "" Then
                        strErrMsg = "得意先分類名を入力して下さい。"
                        intErrRow = i
                        intErrCol = m_nmCol
                        Exit Try
                    End If
                End If
            Next
            ' RtnCode becomes 0 only when every row passes. Every Exit Try or exception leaves it
            ' at -255, and the caller tests only for a negative result.
            RtnCode = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' When a cell is at fault, the form is enabled and the editor moved onto that cell
            ' before the message appears. The message is then cleared so the general branch below
            ' does not show it a second time.
            If intErrRow <> -1 And intErrCol <> -1 Then
                Me.Enabled = True
                Me.ActiveControl = spdMaster
                ShowEditor(intErrRow, intErrCol)
                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strErrMsg = ""
                End If
            End If
            ' Errors with no cell, such as a failed lookup or an exception, are shown here without
            ' moving the editor.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return RtnCode
    End Function
    ''' <summary>
    '''  仕入先分類更新時エラーチェック
    '''  </summary>
    Private Function FncErrCheckSirskBnr() As Integer
        Dim strErrMsg As String = ""
        Dim intRtn As Integer
        Dim intErrRow As Integer = -1
        Dim intErrCol As Integer = -1
        Dim typBnr As New ClassificationRecord
        Dim i As Integer
        Dim blnNew As Boolean
        Dim blnUpd As Boolean
        Dim lstKeepCd As New List(Of String)
        Dim RtnCode As Integer = -255
        Try
            For i = 0 To _sheet.RowCount - 2 Step 1
                blnNew = False
                blnUpd = False
                If _sheet.Cells(i, m_trkCol).Text = "" Then
                    '新規データ
                    If CBool(_sheet.Cells(i, m_delCol).Value) = False Then
                        blnNew = True
                        If _sheet.Cells(i, m_cdCol).Text = "" Then
                            strErrMsg = "仕入先分類ｺｰﾄﾞを入力して下さい。"
                            intErrRow = i
                            intErrCol = m_cdCol
                            Exit Try
                        Else
                            intRtn = _supplierCategory.GetOneSirskBnr(_sheet.Cells(i, m_cdCol).Text, typBnr, strErrMsg)
                            If intRtn < 0 Then
                                Exit Try
                            ElseIf intRtn = 0 Then
                                strErrMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf & _
                                              "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf & vbCrLf & _
                                              "画面に同じｺｰﾄﾞの仕入先分類が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf & _
                                              "一度、画面を閉じてから再度開いてください。"
                                intErrRow = i
                                intErrCol = m_cdCol
                                Exit Try
                            End If
                            '同じコードの存在チェック
                            If lstKeepCd.IndexOf(_sheet.Cells(i, m_cdCol).Text) <> -1 Then
                                'リスト上に同じコードが存在する
                                strErrMsg = "指定されたｺｰﾄﾞの前に同じｺｰﾄﾞが指定されてています。" & vbCrLf & _
                                            "同じｺｰﾄﾞで登録する事は出来ません。"
                                intErrRow = i
                                intErrCol = m_cdCol
                                Exit Try
                            Else
                                'リストに追加
                                lstKeepCd.Add(_sheet.Cells(i, m_cdCol).Text)
                            End If
                        End If
                    End If
                Else
                    '既存データ
                    If CInt(_sheet.Cells(i, m_delCol).Value) <> 1 Then
                        If CInt(_sheet.Cells(i, m_chgCol).Value) = 1 Then
                            '変更データ
                            blnNew = True
                        End If
                    End If
                End If
                If blnNew = True Or blnUpd = True Then
                    If _sheet.Cells(i, m_nmCol).Text = "" Then
                        strErrMsg = "仕入先分類名を入力して下さい。"
                        intErrRow = i
                        intErrCol = m_nmCol
                        Exit Try
                    End If
                End If
            Next
            RtnCode = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If intErrRow <> -1 And intErrCol <> -1 Then
                Me.Enabled = True
                Me.ActiveControl = spdMaster
                ShowEditor(intErrRow, intErrCol)
                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    strErrMsg = ""
                End If
            End If
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "補助分類登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return RtnCode
    End Function
#End Region
End Class
