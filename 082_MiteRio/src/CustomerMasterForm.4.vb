Option Explicit On

Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Partial Public Class CustomerMasterForm
    Inherits BaseForm

    'コントロール

    '画面モード

    '***********************************
    '機　能　: フォームモード変更
    '
    '引　数　: [PI_Mode]  I/O 変更モード
    '
    '戻り値　: 
    '
    '備　考　: 
    '
    '***********************************
    Private Sub SubChangeMode(PI_Mode As MyMode)
        Dim LP_ErrMsg As String = ""

        Try

            '画面モード設定
            Select Case PI_Mode
                Case MyMode.InitErr
                    '初期化処理中にエラーが発生した場合
                    pnlKobetu.Visible = False
                    pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)      '登録
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)      '追加
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)      '修正
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)      '表示
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)      '削除
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)     '一覧印刷
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)     '個別印刷

                Case MyMode.ItiranInit
                    btnF8.Text = "個別表示"
                    ' The display button follows the view right, the same as F10 below.
                    If MDL_M32_Main.m_kengenHyj = True Then
                        btnHyoji.Enabled = True
                    Else
                        btnHyoji.Enabled = False
                    End If
                    '一覧表示
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)      '登録：使用不可
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)        '追加：使用可
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)      '修正：使用不可
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)        '表示：使用可
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)      '削除：使用不可
                    If MDL_M32_Main.m_kengenHyj = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)   '一覧印刷：使用可
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)   '一覧印刷：使用不可
                    End If
                    If MDL_M32_Main.m_kengenAdd = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)   '個別印刷：使用可
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)   '個別印刷：使用不可
                    End If

                Case MyMode.ItiranChanged
                    ' F5 is only ever switched on here, and only while it is off. In the list, any
                    ' one of the add, edit or delete rights is enough.
                    If btnF5.Enabled = False Then
                        If MDL_M32_Main.m_kengenAdd = True Or MDL_M32_Main.m_kengenEdt = True Or MDL_M32_Main.m_kengenDel = True Then
                            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)   '登録：使用可
                        Else
                            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)   '登録：使用不可
                        End If
                    End If

                Case MyMode.KobetuInit
                    btnF8.Text = "一覧表示"
                    '個別初期
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)  '登録：使用不可
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)  '追加：使用不可
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)  '修正：使用不可
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)    '表示：使用可
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)  '削除：使用不可
                    If MDL_M32_Main.m_kengenHyj = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)   '一覧印刷：使用可
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)   '一覧印刷：使用不可
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)   '個別印刷：使用不可
                Case MyMode.KobetuAdd
                    '個別追加中
                    If MDL_M32_Main.m_kengenAdd = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)  '登録：使用可
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)  '登録：使用不可
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)  '追加：使用可(初期化として)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)  '修正：使用不可
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)    '表示：使用可
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)  '削除：使用不可
                    If MDL_M32_Main.m_kengenHyj = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)   '一覧印刷：使用可
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)   '一覧印刷：使用不可
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)   '個別印刷：使用不可


                Case MyMode.KobetuEdit
                    '個別編集
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)  '登録：使用不可
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)    '追加：使用可
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)  '修正：使用不可
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)    '表示：使用可
                    If MDL_M32_Main.m_kengenDel = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)  '削除：使用可
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)  '削除：使用不可
                    End If
                    If MDL_M32_Main.m_kengenHyj = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)   '一覧印刷：使用可
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)   '一覧印刷：使用不可
                    End If
                    If MDL_M32_Main.m_kengenAdd = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)   '個別印刷：使用可
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)   '個別印刷：使用不可
                    End If

                Case MyMode.KobetuEditChanged
                    '個別変更あり
                    If btnF5.Enabled = False Then
                        ' Without the edit right, F5 keeps whatever state KobetuEdit gave it,
                        ' which is disabled.
                        If MDL_M32_Main.m_kengenEdt = True Then
                            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)  '登録：使用可
                        End If
                    End If

                Case Else
                    LP_ErrMsg = "入力パラメータが不正です。PI_Mode = " & PI_Mode
            End Select

            ' This is recorded for every mode, including one the Select does not recognize. An
            ' exception above skips it, so the previous mode stays.
            m_mode = PI_Mode

        Catch ex As Exception
            ' Frame 0 is this method, so the message names this class and method, not the place
            ' where the exception was thrown.
            Dim LP_Frame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            LP_ErrMsg = ex.Message & vbCrLf & vbCrLf & LP_Frame.GetMethod().ReflectedType.ToString() & vbCrLf & LP_Frame.GetMethod().Name
        Finally
            ' The message box sits in Finally so that an unknown mode and an exception both report
            ' the same way. An empty string means success.
            If LP_ErrMsg <> "" Then
                MessageBox.Show(LP_ErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '***********************************
    '機　能　: 一覧画面の表示
    '
    '引　数　: [PI_JokenSyokika]  I/O 条件欄を初期化するかしないか
    '
    '戻り値　: 0       ：正常
    '          -255    ：例外エラー発生  
    '
    '備　考　: 
    '
    '***********************************
    Private Function ShowItiranPanel(Optional PI_JokenSyokika As Boolean = True) As Integer
        Dim LI_Ret As Integer
        Dim LP_ErrMsg As String = ""

        '初期化
        ShowItiranPanel = -255

        Try

            '一覧表示をセット
            m_curTaisyo = enmTaisyo.Itiran

            '画面をLoading状態にする
            SubChangeMode(MyMode.InitErr)

            '一覧シートを表示
            spdMaster.ActiveSheetIndex = 0

            '条件欄の初期化をするかしないか
            If PI_JokenSyokika = True Then
                radSearchNm.Checked = True      '「名称検索」をセット
                txtJoken.Text = ""              '検索条件
            End If
            lblCurrentName.Text = ""            '選択行の名称
            txtItiranMstCd.Visible = False      '編集コントロールを隠す
            txtItiranCd.Visible = False         '編集コントロールを隠す
            txtItiranStr.Visible = False        '編集コントロールを隠す
            cboItiranCombo.Visible = False      '編集コントロールを隠す
            txtItiranDate.Visible = False       '編集コントロールを隠す
            txtItiranKm.Visible = False         '編集コントロールを隠す
            txtItiranNum.Visible = False        '編集コントロールを隠す
            cboItiranKeisyoNm.Visible = False   '編集コントロールを隠す
            cboItiranNyukinGrpKbn.Visible = False   '編集コントロールを隠す
            txtItiranYayoiHjo.Visible = False   '編集コントロールを隠す
            txtItiranDaijinHjo.Visible = False   '編集コントロールを隠す
            txtItiranBugyoTorisk.Visible = False   '編集コントロールを隠す

            '一覧シートの再初期化
            spdMaster.ActiveSheet.RowCount = 0                              '一旦クリア
            LI_Ret = SpdAddRow()                                            'とりあえず行追加
            ' A negative result leaves the return value at -255 and the screen in InitErr. No
            ' message box is shown here because LP_ErrMsg is still empty.
            If LI_Ret < 0 Then Exit Try                                '関数が異常終了した場合

            ' The first activation scrolls the sheet to its top-left corner, and the second moves
            ' to column 1 with Nearest so the view stays there. Both steps are needed so the sheet
            ' can later move back to its first column.
            spdMaster.ActiveSheet.SetActiveCell(0, 4)    '先頭セルからactiveにしないと、最下行移動後にSpreadに制御が移ったときに列移動で先頭列に戻れん
            spdMaster.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
            spdMaster.ActiveSheet.SetActiveCell(0, 1)
            spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            ' -1 matches no row, so the next ShowEditor or EnterCell always refreshes the current
            ' name and the explanation, even for row 0.
            m_curRow = -1

            '一覧パネルを表示
            pnl1.Dock = DockStyle.Fill
            pnl1.Visible = True

            '個別パネルを隠す
            pnlKobetu.Visible = False
            pnlKobetu.Dock = DockStyle.None

            '検索条件にカーソル
            Me.ActiveControl = txtJoken

            '画面の状態を変更
            SubChangeMode(MyMode.ItiranInit)

            '正常終了
            ShowItiranPanel = 0

        Catch ex As Exception
            Dim LP_Frame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            LP_ErrMsg = ex.Message & vbCrLf & vbCrLf & LP_Frame.GetMethod().ReflectedType.ToString() & vbCrLf & LP_Frame.GetMethod().Name
            SubChangeMode(MyMode.InitErr)
            Exit Try
        Finally
            If LP_ErrMsg <> "" Then
                MessageBox.Show(LP_ErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    '***********************************
    '機　能　: 個別画面を表示する関数
    '
    '引　数　: PI_Cd : コード
    '
    '戻り値　: 0       ：正常
    '          -255    ：例外エラー発生  
    '
    '備　考　: 
    '
    '***********************************
    Private Function ShowKobetuPanel(ByVal PI_Cd As String) As Integer
        Dim LP_ErrMsg As String = ""

        '初期化
        ShowKobetuPanel = -255

        Try

            ' Trimming makes a code of only blanks count as empty, which skips the automatic move
            ' into edit mode.
            PI_Cd = Trim(PI_Cd)

            '個別表示をセット
            m_curTaisyo = enmTaisyo.Kobetu

            '対象の内容表示
            KobetuInitContorl()

            ' The reading that the IME produces for txtNm1 replaces the contents of KanaNameBox
            ' instead of being appended to it.
            ImeComp.SetReadingStringOutput(txtNm1, New ReadingStringOutput(KanaNameBox, ReadingStringOutputMode.Replace))

            '一覧パネルを隠す
            pnl1.Visible = False
            pnl1.Dock = DockStyle.None

            '個別パネルを表示
            pnlKobetu.Dock = DockStyle.Fill
            pnlKobetu.Visible = True
            Me.ActiveControl = txtCd

            '画面の状態を変更
            SubChangeMode(MyMode.KobetuInit)

            ' With an empty code, focus stays on txtCd so a code can be typed.
            If PI_Cd <> "" Then
                txtCd.Text = PI_Cd     'コードをセット
                '個別エリアの表示
                Me.SelectNextControl(txtCd, True, True, True, True)     'Enterキーを自動的に押し、編集モードに入る
            End If

            '正常終了
            ShowKobetuPanel = 0

        Catch ex As Exception
            Dim LP_Frame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            LP_ErrMsg = ex.Message & vbCrLf & vbCrLf & LP_Frame.GetMethod().ReflectedType.ToString() & vbCrLf & LP_Frame.GetMethod().Name
            SubChangeMode(MyMode.InitErr)
            Exit Try
        Finally
            If LP_ErrMsg <> "" Then
                MessageBox.Show(LP_ErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    '***********************************
    '機　能　: 「表示」ボタンをクリックしたときにSpread画面を再作成する関数
    '
    '引　数　: なし
    '
    '戻り値　: 
    '
    '備　考　: 
    '
    '***********************************
    Private Sub btnHyoji_Click(sender As System.Object, e As System.EventArgs) Handles btnHyoji.Click
        FncShowItiran()
    End Sub


    '***********************************
    '機　能　: 一覧画面内のコード検索のテキスト上でマウスをダブルクリックしてしまった際の処理
    '
    '引　数　: なし
    '
    '戻り値　: 
    '
    '備　考　: 
    '
    '***********************************
    Private Sub txtItiranCd_DoubleClick(sender As Object, e As EventArgs) Handles txtItiranCd.DoubleClick

        ' A double-click on the code editor behaves like F8, just as a double-click on the grid
        ' cell under it would.
        SubF8Syori()
    End Sub

    '***********************************
    '機　能　: 一覧画面内のセルをダブルクリックしたときの処理
    '
    '引　数　:
    '
    '戻り値　: 
    '
    '備　考　: 
    '
    '***********************************
    Private Sub spdMaster_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMaster.CellDoubleClick

        ' Only a double-click in column 2 opens the single-record view. Other columns are left to
        ' normal editing.
        If e.Column = 2 Then
            SubF8Syori()
        End If

    End Sub

    '***********************************
    '機　能　: 一覧画面で使用するコンボボックス・日付
    '
    '引　数　: 
    '
    '戻り値　: 
    '
    '備　考　: 
    '
    '***********************************
    Private Sub spdMaster_ButtonClicked(sender As Object, e As EditorNotifyEventArgs) Handles spdMaster.ButtonClicked
        Dim LP_SS As SheetView = spdMaster.ActiveSheet

        ' For column 66 the row is flagged changed directly, by setting m_chgCol to "1" and
        ' coloring the row header. Every other column goes through SetLineBackColor.
        If LP_SS.ActiveColumnIndex = 66 Then

            '日付欄をプルダウンで選択後、行の使用フラグを「変更中」に変える
            LP_SS.Cells(spdMaster.ActiveSheet.ActiveRowIndex, m_chgCol).Value = "1"

            LP_SS.RowHeader.Rows(m_curRow).BackColor = gcolorChangeRow
        Else

            SetLineBackColor(e.Row)
        End If

        LP_SS = Nothing

        ' Every button click counts as a change and may enable F5, depending on the user's rights.
        SubChangeMode(MyMode.ItiranChanged)

    End Sub


    '***********************************
    '機　能　: spreadの列幅調整
    '
    '引　数　:
    '
    '戻り値　: 
    '
    '備　考　: 
    '
    '***********************************
    Private Sub spdMaster_ColumnWidthChanged(sender As Object, e As ColumnWidthChangedEventArgs) Handles spdMaster.ColumnWidthChanged
        ResizeEditor()
    End Sub

    '***********************************
    '機　能　: spreadの行幅調整
    '
    '引　数　: なし
    '
    '戻り値　: 
    '
    '備　考　: 
    '
    '***********************************
    Private Sub spdMaster_RowHeightChanged(sender As Object, e As RowHeightChangedEventArgs) Handles spdMaster.RowHeightChanged
        ResizeEditor()
    End Sub

    '***********************************
    '機　能　: スプレッドにフォーカスしたときの処理
    '
    '引　数　: 
    '
    '戻り値　: 
    '
    '備　考　: 
    '
    '***********************************
    Private Sub spdMaster_Enter(sender As Object, e As EventArgs) Handles spdMaster.Enter
        'コントロールが最初にフォーカスを受け取った時にここに来る。移動中の解説表示をここから制御する

        If Not m_SpdMouseDownFlg Then
            'マウス押下でなかった時
            If Not m_curEditor Is Nothing Then
                If m_curEditor.Visible = True AndAlso m_curEditor.Enabled = True Then
                    Me.ActiveControl = m_curEditor
                End If
            End If
        End If
        ' The flag is reset so the next entry counts as keyboard unless MouseDown sets it again.
        m_SpdMouseDownFlg = False
        ShowSetumei(m_curRow, m_curCol)
    End Sub


    '***********************************
    '機　能　: スプレッド内の「F4」または「Enter」を押すと編集モードになり、
    '           値を入力したらその隣の欄に自動的に移る
    '
    '引　数　:
    '
    '戻り値　: 
    '
    '備　考　: 
    '
    '***********************************
    Private Sub spdMaster_EnterCell(sender As Object, e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spdMaster.EnterCell
        m_SpdMouseDownFlg = False
        ShowEditor(e.Row, e.Column)

        '名称表示
        If m_curRow <> e.Row Then
            SetCurrentName(e.Row)
        End If

    End Sub


    '***********************************
    '機　能　: スプレッドのキーイベント処理（行移動処理のため、スプレッドのkeydown拡張処理）
    '
    '引　数　:
    '
    '戻り値　: 
    '
    '備　考　: 
    '
    '***********************************
    Private Sub spdMaster_KeyDown(sender As Object, e As KeyEventArgs) Handles spdMaster.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub


    '***********************************
    '機　能　: スプレッドを押して、他のセルに移っていくときの処理
    '
    '引　数　:
    '
    '戻り値　: 
    '
    '備　考　: 
    '
    '***********************************
    Private Sub spdMaster_LeaveCell(sender As Object, e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spdMaster.LeaveCell
        m_SpdMouseDownFlg = False
        ' The editor is hidden on every cell leave. EnterCell then builds a new one for the target
        ' cell.
        HideEditor(True)
    End Sub


    '***********************************
    '機　能　: スプレッド左右スクロール時の処理
    '
    '引　数　: 
    '
    '戻り値　: 
    '
    '備　考　: 
    '
    '***********************************
    Private Sub spdMaster_LeftChange(sender As Object, e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spdMaster.LeftChange
        ' Frozen columns do not scroll, so an editor over one stays in place. Only an editor in a
        ' scrolling column needs to be moved.
        If Not m_curEditor Is Nothing AndAlso m_curCol >= spdMaster.ActiveSheet.FrozenColumnCount Then
            ResizeEditor()
        End If
    End Sub

    '***********************************
    '機　能　: マウスボタン押下時の処理
    '
    '引　数　: 
    '
    '戻り値　: 
    '
    '備　考　: 
    '
    '***********************************
    Private Sub spdMaster_MouseDown(sender As Object, e As MouseEventArgs) Handles spdMaster.MouseDown
        m_SpdMouseDownFlg = True
    End Sub


    '***********************************
    '機　能　: スプレッド上下スクロール時の処理
    '
    '引　数　: 
    '
    '戻り値　: 
    '
    '備　考　: 
    '
    '***********************************
    Private Sub spdMaster_TopChange(sender As Object, e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spdMaster.TopChange
        ' Frozen rows do not scroll, so only an editor in a scrolling row is moved.
        If Not m_curEditor Is Nothing AndAlso m_curRow >= spdMaster.ActiveSheet.FrozenRowCount Then
            ResizeEditor()
        End If
    End Sub


    '***********************************
    '機　能　:スプレッドのカレントセル変更処理（スプレッドのenter拡張処理）
    '
    '引　数　:  PI_Row : 行数
    '           PI_Col : 列数
    '
    '戻り値　: 
    '
    '備　考　: 
    '
    '***********************************
    Private Sub ShowEditor(PI_Row As Integer, PI_Col As Integer)
        Dim LP_ErrMsg As String = ""

        Try

            '範囲外のセルは対象外
            If PI_Row < 0 Or spdMaster.ActiveSheet.RowCount <= PI_Row Or
                PI_Col < 0 Or spdMaster.ActiveSheet.ColumnCount <= PI_Col Then
                Exit Try
            End If

            '名称表示を行う
            If m_curRow <> PI_Row Then
                SetCurrentName(PI_Row)
            End If

            ' The explanation is refreshed only when the cell actually changes, not when the same
            ' cell is re-entered.
            If Not (m_curCol = PI_Col And m_curRow = PI_Row) Then
                m_curCol = PI_Col
                m_curRow = PI_Row
                ShowSetumei(PI_Row, PI_Col)
            End If

            ' This is cleared before SetEditor, so a cell without an editor ends with Nothing
            ' here. Finally then gives focus to the grid instead of a stale editor.
            m_curEditor = Nothing
            spdMaster.ActiveSheet.SetActiveCell(PI_Row, PI_Col)
            spdMaster.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            'コードが入っていない行は追加されることを想定している、常に新規レコード表示状態
            If spdMaster.ActiveSheet.Cells(PI_Row, m_trkCol).Text = "" Then
                If MDL_M32_Main.m_kengenAdd = False Then Exit Try
            Else
                '修正権限なし、かつコード列はエディタを作らない
                If MDL_M32_Main.m_kengenEdt = False Then Exit Try
                If PI_Col = m_cdCol Then Exit Try
            End If

            SetEditor()

            If m_curEditor Is Nothing Then Exit Try

            'グリットコントロール属性
            If TypeOf m_curEditor Is GrapeCity.Win.Editors.GcComboBox Then

            ElseIf TypeOf m_curEditor Is GrapeCity.Win.Editors.GcNumber Then
                ' CDec turns a Nothing cell value into 0. A non-numeric value throws and ends in
                ' the message box below.
                DirectCast(m_curEditor, GrapeCity.Win.Editors.GcNumber).Value = CDec(spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Value)
            ElseIf TypeOf m_curEditor Is GrapeCity.Win.Editors.GcDateTime Then
                ' Slashes are stripped before assigning, so "1/2/3" becomes "123".
                DirectCast(m_curEditor, GrapeCity.Win.Editors.GcDateTime).Text = Replace(spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text, "/", "")
            Else
                m_curEditor.Text = spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If
            If m_curEditor Is cboItiranKeisyoNm OrElse m_curEditor Is cboItiranNyukinGrpKbn Then
                m_curEditor.Text = spdMaster.ActiveSheet.Cells(PI_Row, PI_Col).Text
            End If

            'エディタを作るセル
            Dim LP_DRect As Drawing.Rectangle = SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, PI_Row, PI_Col)
            ' The editor is inset 2 px on each side. A cell at (10,30) sized 100x20 gives an
            ' editor at (12,32) sized 96x16. ResizeEditor uses the same rule.
            m_curEditor.Top = LP_DRect.Top + 2
            m_curEditor.Left = LP_DRect.Left + 2
            m_curEditor.Width = LP_DRect.Width - 4
            m_curEditor.Height = LP_DRect.Height - 4
            m_curEditor.BringToFront()
            m_curEditor.Show()

            Me.ActiveControl = m_curEditor

        Catch ex As Exception
            Dim LP_Frame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            LP_ErrMsg = ex.Message & vbCrLf & vbCrLf & LP_Frame.GetMethod().ReflectedType.ToString() & vbCrLf & LP_Frame.GetMethod().Name
            Exit Try
        Finally
            If LP_ErrMsg <> "" Then
                MessageBox.Show(LP_ErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            '必ず可視のコントロールを持つこと
            If Not m_curEditor Is Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = spdMaster
            End If
        End Try
    End Sub


    '***********************************
    '機　能　: コントロールのサイズ変更が起こった時の処理
    '
    '引　数　: なし
    '
    '戻り値　: 
    '
    '備　考　: 
    '
    '***********************************
    Private Sub ResizeEditor()
        Dim LP_DRect As Drawing.Rectangle = SpdComm.GetCellRectangle(spdMaster, spdMaster.ActiveSheet, m_curRow, m_curCol)
        ' A rectangle whose left or top is at or before 0 is treated as scrolled out of view, so
        ' the editor is hidden instead of drawn outside the grid.
        If LP_DRect.Left <= 0 Or LP_DRect.Top <= 0 Then
            HideEditor(True)
        Else
            If m_curEditor Is Nothing Then
                ' The cell is visible again but has no editor, so it is rebuilt through
                ' ShowEditor. That repeats the rights checks and moves focus.
                ShowEditor(m_curRow, m_curCol)
            Else
                m_curEditor.Top = LP_DRect.Top + 2
                m_curEditor.Left = LP_DRect.Left + 2
                m_curEditor.Width = LP_DRect.Width - 4
                m_curEditor.Height = LP_DRect.Height - 4
            End If
        End If

    End Sub

End Class
