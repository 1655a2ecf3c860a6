' Looks up the change history for the code entered in txtCd and shows one history record at a time
' in the spd1 grid, with changed fields highlighted against a neighbouring snapshot. The
' constructor configures the grid through SetSpdDefine, and Load restores the saved window and
' column sizes and puts the screen in Init mode. Enter in txtCd, a lookup selection or btnHyoji
' calls ShowData, which fills m_ds, caches its Main and Sub tables and calls MoveRecord to display
' the last Main row. btnPrev and btnAfter then move m_rowIdx through MoveRecord, which depends on
' ShowData having set m_dtMain and m_dtSub first. FormClosing writes the window and column sizes
' back to the same ini keys that Load reads.
Option Explicit On
Option Strict On

Imports System.Text

Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

''' <summary>
''' History inquiry form; it relies on the base form for the function-key bar (SyoriBtnChg), the
''' overridable SubFnSyori handlers and the shared controls.
''' </summary>
Public Class FRM_MR32_001
    Inherits FRM_COM01_001

    ' 定数宣言
    '文字
    Private Const C_STYLENAME_TEXT As String = "styText"
    ''' <summary>
    ''' Registered by SetSpdDefine as a currency-type named style with the bounds 0 and 999999999.
    ''' </summary>
    Private Const C_STYLENAME_INTEGER As String = "styNum"
    '列数値型
    Private Enum enmCol
        FieldNm = 0
        FieldKm = 1
        MainVal = 2
        AftVal = 3
        Setumei = 4
    End Enum
    '行移動
    Private Enum enmRec
        TopRec = 0
        EndRec = 1
        PrevRec = 2
        NextRec = 3
    End Enum
    ' メンバー変数
    Dim m_ds As DataSet = New DataSet
    ''' <summary>
    ''' Valid only after ShowData has loaded a non-empty Main table, and then kept in the range 0 to
    ''' m_dtMain.Rows.Count - 1 by MoveRecord.
    ''' </summary>
    Dim m_rowIdx As Integer         'MAIN表示中行インデックス
    ''' <summary>
    ''' Reference to the "Main" table of m_ds, holding the history rows that are stepped through.
    ''' </summary>
    Dim m_dtMain As DataTable
    ''' <summary>
    ''' Reference to the "Sub" table of m_ds, searched by CNTER to find the snapshot a Main row
    ''' points to through NEW_CNTER.
    ''' </summary>
    Dim m_dtSub As DataTable
    ''' <summary>
    ''' Last mode passed to SubChangeMode; it is assigned even when the value matched no Case.
    ''' </summary>
    Private m_mode As MyMode
    Private Enum MyMode
        InitErr = 0
        Init = 1
        Show = 2
    End Enum
#Region "初期処理"
    Public Sub New()

        ' この呼び出しは必須です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim ErrMsg As String = ""

        Try
            '-------------------------------------------------------------------------------
            'フォームタイトル設定
            Me.Text = Me.lblFrmTitle.Text

            '-------------------------------------------------------------------------------

            'フッダはコメントメニューバータイトルバーより後ろに隠す
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()
            ' Both fill their parent so the grid takes up all space left by the header, title and
            ' footer panels.
            pnl1.Dock = DockStyle.Fill
            spd1.Dock = DockStyle.Fill

            'スプレッドフォント変更、固定行固定列数設定、配色等をこのサブルーチンで設定
            If SetSpdDefine() <> 0 Then
                Exit Sub
            End If

            '-------------------------------------------------------------------------------
            ' 画面初期処理実施
            '-------------------------------------------------------------------------------
            txtCd.Text = ""
            lblLogFl.Text = ""
            lblInpman.Text = ""
            txtUpdTime.Text = ""
            lblCounter.Text = "  0/  0"
            btnAfter.Enabled = False
            btnPrev.Enabled = False
            ' Sets the starting cell to row 0 of the value column and scrolls it into view.
            spd1_Sheet1.SetActiveCell(0, CInt(enmCol.MainVal))
            'アクティブセルが見える位置にスクロールする
            spd1.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

        Catch ex As Exception
            ' Frame 0 is the method that is running, so the message names the class and method in
            ' which the exception was caught.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message + vbNewLine + vbNewLine +
                                           st.GetMethod().ReflectedType.ToString + vbNewLine +
                                           st.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "得意先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort tells the caller that construction failed.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub
    ''' <summary>フォームロード処理</summary>
    Private Sub FRM_MR32_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim ErrMsg As String = ""           'エラー時メッセージ設定用
        Dim strBuf As String = ""

        Try
            '-------------------------------------------------------------------------------
            ' アクティブ画面PG_IDを更新
            '-------------------------------------------------------------------------------
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, ErrMsg) < 0 Then
                Exit Sub
            End If
            CtlDef.SetShortcuts(Me, GcShortcut1, {"txtCd"}, True)
            '-------------------------------------------------------------------------------
            '画面サイズ、列サイズ復元処理
            '-------------------------------------------------------------------------------
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strBuf) = 0 And strBuf <> "" Then
                If strBuf = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strBuf <> CStr(FormWindowState.Minimized) Then
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strBuf) = 0 And strBuf <> "" Then
                        ' CInt throws on a non-numeric ini value, which goes to the Catch and
                        ' leaves the remaining keys unread.
                        Me.Width = CInt(strBuf)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strBuf) = 0 And strBuf <> "" Then
                        Me.Height = CInt(strBuf)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strBuf) = 0 And strBuf <> "" Then
                        Me.Top = CInt(strBuf)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strBuf) = 0 And strBuf <> "" Then
                        Me.Left = CInt(strBuf)
                    End If
                End If
                'スプレッドの列サイズ復元
                If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidthMain", strBuf) = 0 And strBuf <> "" Then
                    ' Key-to-column mapping: ColWidthMain is MainVal, ColWidthSub is AftVal and
                    ' ColWidthSetumei is Setumei; it must match FormClosing.
                    spd1_Sheet1.Columns(CInt(enmCol.MainVal)).Width = CInt(strBuf)
                End If
                If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidthSub", strBuf) = 0 And strBuf <> "" Then
                    spd1_Sheet1.Columns(CInt(enmCol.AftVal)).Width = CInt(strBuf)
                End If
                If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidthSetumei", strBuf) = 0 And strBuf <> "" Then
                    spd1_Sheet1.Columns(CInt(enmCol.Setumei)).Width = CInt(strBuf)
                End If
            End If
            '-------------------------------------------------------------------------------
            ' 画面モード設定：初期画面で共通処理で使用不可のファンクションを使用不可にする
            '-------------------------------------------------------------------------------
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message + vbNewLine + vbNewLine +
                                           st.GetMethod().ReflectedType.ToString + vbNewLine +
                                           st.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "得意先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>スプレッドの初期設定</summary>
    Private Function SetSpdDefine() As Integer
        ' Returns 0 on success and -255 on any failure; it shows its own error message, so callers
        ' only test the result.
        Dim ErrMsg As String = ""
        Dim returnVal = -255

        Try
            'スプレッドの基本的なルール設定：基本的な設定は共通関数内で実施
            '#Ⅲ. --------------------------------------------------------
            'シートタブを常に表示する
            spd1.TabStripPolicy = TabStripPolicy.Always

            'フォーカス行の背景色を設定
            SpdComm.SetFocusIndicator(spd1)

            'スプレッドの基本的なルール設定
            SpdComm.ChangeInputmap(spd1)
            'ブロック選択を不可とする
            spd1.SelectionBlockOptions = SelectionBlockOptions.None

            'R1C1参照を使用するように設定
            spd1.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

            'ツールチップを表示するように設定
            spd1.TextTipPolicy = TextTipPolicy.Fixed

            'スプレッドの選択時の挙動設定
            'SelectionPolicy：ブロックの移動の仕方。連続したブロックを移動（Blocks）、移動時も一つ（Single）、移動不可（Off）
            'SelectionUnit：選択範囲の選び方。行（Row）、列（Column）、セル（Cell）
            '単一ブロックかつセル方式
            With spd1.ActiveSheet.Models.Selection
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
            End With

            'シートを通常モードに設定
            spd1.ActiveSheet.OperationMode = OperationMode.Normal

            '次の処理で作成したセルタイプを使用するフィールドの列を先に作成しておく
            '       　　　・・・デザイナで設定
            '#end Ⅲ. --------------------------------------------------------

            '#Ⅳ入力等に必要なフォントを定義
            'スプレッド上に設定するスタイルを登録
            '※スタイルの内容とネストしている場合、内側設定が優先
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT, ErrMsg, 255, True, CellHorizontalAlignment.Left,
                                        CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If

            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_INTEGER, 0, 0, 999999999, True, ErrMsg,
                                           True, True, True, CellHorizontalAlignment.Right,
                                           CellVerticalAlignment.Center, LeadingZero.No) <> 0 Then
                Exit Try
            End If

            ' The row count and the FieldNm/FieldKm cell texts come from the designer, so each
            ' grid row is bound to one data field.
            With spd1_Sheet1
                'Mainの項目名をヘッダに設定
                For Row As Integer = 0 To .RowCount - 1
                    ' Copies each field's label into the row header before the label column is
                    ' hidden on the next lines.
                    .RowHeader.Cells(Row, 0).Text = .Cells(Row, enmCol.FieldKm).Text
                Next
                .Columns(enmCol.FieldNm).Visible = False
                .Columns(enmCol.FieldKm).Visible = False
                .Columns(enmCol.Setumei).BackColor = CtlDef.lockedBackColor
            End With
            '#終了処理
            returnVal = 0
            Exit Try

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message + vbNewLine + vbNewLine +
                                           st.GetMethod().ReflectedType.ToString + vbNewLine +
                                           st.GetMethod().Name
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "得意先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return returnVal
    End Function

    ''' <summary>画面モードをコントロール</summary>
    ''' <param name="PI_Mode">画面の遷移先モード</param>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim ErrMsg As String = ""           'エラー時メッセージ設定用

        Try
            Select Case PI_Mode
                ' Failure state: hides the whole body panel and disables F5 through F11.
                Case MyMode.InitErr   '異常終了時

                    pnl1.Visible = False
                    '--ボタン設定--
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Shows the header panel for code entry but keeps the grid hidden until MoveRecord
                ' switches to Show, and puts focus on txtCd.
                Case MyMode.Init       '初期表示
                    pnl1.Visible = True
                    pnlHd.Visible = True
                    spd1.Visible = False
                    '--ボタン設定--
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    Me.ActiveControl = Me.txtCd

                ' Changes only grid visibility; the function keys keep whatever state Init or
                ' InitErr gave them.
                Case MyMode.Show       '表示中
                    spd1.Visible = True
                ' Builds the message shown in Finally; m_mode is still overwritten with the
                ' unmatched value after this.
                Case Else
                    Dim StrBuf As New StringBuilder()
                    StrBuf.Append("入力パラメータが不正です。")
                    StrBuf.Append("PI_Mode = " & CStr(PI_Mode))
                    ErrMsg = StrBuf.ToString()

            End Select

            '入力ステータスを更新
            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message + vbNewLine + vbNewLine +
                                           st.GetMethod().ReflectedType.ToString + vbNewLine +
                                           st.GetMethod().Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "得意先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Disables the form, starts the progress animation, clears the grid rows and starts
    ''' bgWorkerHyoji; on success it leaves the form disabled and does not re-enable it itself.
    ''' </summary>
    Private Function FncShowItiran() As Integer
        Dim ErrMsg As String = ""
        Dim returnVal = -255
        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            spd1_Sheet1.RowCount = 0

            '#データ取得処理実行
            bgWorkerHyoji.RunWorkerAsync()

            returnVal = 0
            Exit Try

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message + vbNewLine + vbNewLine +
                                           st.GetMethod().ReflectedType.ToString + vbNewLine +
                                           st.GetMethod().Name
            ' On failure the form, cursor and animation are restored here, and Finally then moves
            ' the screen to InitErr.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "得意先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SubChangeMode(MyMode.InitErr)
            End If

        End Try
        Return returnVal
    End Function
#End Region
    ''' <summary>
    ''' The function-key handlers have empty bodies on this form, so these keys do nothing here.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()

    End Sub
    ''' <summary>
    ''' Only resets the enabled state, cursor and progress animation.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()
        Dim ErrMsg As String = ""           'エラー時メッセージ設定用

        Try
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "得意先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Protected Overrides Sub SubF7Syori()

    End Sub
    Protected Overrides Sub SubF8Syori()

    End Sub

    Protected Overrides Sub SubF9Syori()

    End Sub
    Protected Overrides Sub SubF10Syori()

    End Sub
    Protected Overrides Sub SubF11Syori()

    End Sub

    ''' <summary>
    ''' With a code entered it loads the history directly; with an empty box it opens txtCd's lookup
    ''' as if Space had been pressed, and a selection then reaches ShowData through
    ''' txtCd_SansyoSelected.
    ''' </summary>
    Private Sub btnHyoji_Click(sender As Object, e As EventArgs) Handles btnHyoji.Click
        Dim ErrMsg As String = ""


        Try
            If txtCd.Text <> "" Then
                ShowData()
            Else
                txtCd.ShowSansyo(New KeyEventArgs(Keys.Space))
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message + vbNewLine + vbNewLine +
                                           st.GetMethod().ReflectedType.ToString + vbNewLine +
                                           st.GetMethod().Name
        Finally
            ' Restores the form even though this handler did not disable it, as a safeguard after
            ' ShowData.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "得意先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Loads the history for txtCd.Text into m_ds and shows its last Main row. It is called by the
    ''' Enter key, a lookup selection and btnHyoji.
    ''' </summary>
    Private Sub ShowData()
        Dim ErrMsg As String = ""

        Try
            FK01.FK01_WriteOpeLog("表示", "商品コード: " + txtCd.Text)
            ' A negative result exits; GetData is expected to set ErrMsg, and Finally then shows
            ' it.
            If MDL_MR32_001.GetData(txtCd.Text, m_ds, ErrMsg) < 0 Then
                Exit Sub
            End If

            ' When there are no rows the header is cleared, the grid is hidden and a message is
            ' shown. m_dtMain and m_dtSub are not reassigned, so they keep their earlier
            ' references.
            If m_ds.Tables(0).Rows.Count = 0 Then
                lblLogFl.Text = ""
                lblInpman.Text = ""
                txtUpdTime.Text = ""
                lblCounter.Text = "  0 /   0"
                btnAfter.Enabled = False
                btnPrev.Enabled = False
                spd1.Visible = False
                MessageBox.Show("変更履歴はありませんでした", "得意先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.ActiveControl = txtCd
                txtCd.SelectAll()
                Exit Sub
            End If
            ' MoveRecord reads these cached tables, so they must be set before it is called.
            m_dtMain = m_ds.Tables("Main")
            m_dtSub = m_ds.Tables("Sub")

            ' Starts at the last row of Main, which also sets the Prev/Next button states.
            MoveRecord(enmRec.EndRec)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message + vbNewLine + vbNewLine +
                                           st.GetMethod().ReflectedType.ToString + vbNewLine +
                                           st.GetMethod().Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "得意先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Shows Main row m_rowIdx in the grid. It requires m_dtMain to be set; before the first
    ''' successful ShowData it is Nothing, and the resulting exception goes to the Catch.
    ''' </summary>
    Private Sub MoveRecord(PI_iti As enmRec)

        Dim ErrMsg As String = ""

        Try
            Select Case PI_iti
                ' At the first row Prev only disables its button and exits without redrawing; Next
                ' does the same at the last row.
                Case enmRec.PrevRec
                    If m_rowIdx <> 0 Then
                        m_rowIdx -= 1
                    Else
                        btnPrev.Enabled = False
                        Exit Sub
                    End If
                Case enmRec.NextRec
                    If m_rowIdx <> (m_dtMain.Rows.Count - 1) Then
                        m_rowIdx += 1
                    Else
                        btnAfter.Enabled = False
                        Exit Sub
                    End If
                Case enmRec.TopRec
                    If m_dtMain.Rows.Count <> 0 Then
                        m_rowIdx = 0
                    Else
                        Exit Sub
                    End If
                ' Handles EndRec and any other value by jumping to the last row.
                Case Else
                    If m_dtMain.Rows.Count <> 0 Then
                        m_rowIdx = m_dtMain.Rows.Count - 1
                    Else
                        Exit Sub
                    End If
            End Select
            Dim row As DataRow = m_dtMain.Rows(m_rowIdx)
            ' The later logic keys on lblLogFl.Text, so a LOG_FL value that matches none of the
            ' three cases keeps the previous record's label and its comparison behaviour.
            Dim log_fl = CType(CInt(row("LOG_FL")), MstDef.defLogFl)
            Select Case log_fl
                Case MstDef.defLogFl.Add
                    lblLogFl.Text = "新規"
                    lblLogFl.ForeColor = Color.Blue
                    spd1_Sheet1.Columns(enmCol.AftVal).Visible = False
                    spd1_Sheet1.Columns(enmCol.MainVal).Label = "新規登録"
                Case MstDef.defLogFl.UpdBefore
                    lblLogFl.Text = "変更"
                    lblLogFl.ForeColor = Color.Green
                    spd1_Sheet1.Columns(enmCol.AftVal).Visible = True
                    spd1_Sheet1.Columns(enmCol.MainVal).Label = "変更前"
                Case MstDef.defLogFl.Del
                    lblLogFl.Text = "削除"
                    lblLogFl.ForeColor = Color.Red
                    spd1_Sheet1.Columns(enmCol.AftVal).Visible = False
                    spd1_Sheet1.Columns(enmCol.MainVal).Label = "削除内容"
            End Select

            Dim rowNew As DataRow = Nothing
            Dim rowAft As DataRow = Nothing
            Dim found As DataRow() = Nothing
            ' For a change record, looks up the Sub row whose CNTER equals this row's NEW_CNTER
            ' (NEW_CNTER 15 gives the filter "CNTER = 15"), which fills the AftVal column; no
            ' match leaves rowNew Nothing and AftVal untouched.
            If lblLogFl.Text = "変更" Then
                found = m_dtSub.Select("CNTER = " + CStr(CInt(row("NEW_CNTER"))))
                If found.Length > 0 Then
                    rowNew = found(0)
                End If
            End If
            ' For change or delete records after the first, the comparison base is the previous
            ' Main row; for m_rowIdx 3 that is row 2. If that row is itself a change record it is
            ' replaced by its Sub snapshot when one is found.
            If m_rowIdx <> 0 Then
                If lblLogFl.Text = "変更" Or lblLogFl.Text = "削除" Then
                    rowAft = m_dtMain.Rows(m_rowIdx - 1)
                    Dim log_fl_prev = CType(CInt(rowAft("LOG_FL")), MstDef.defLogFl)
                    Select Case log_fl_prev
                        Case MstDef.defLogFl.Add
                        Case MstDef.defLogFl.UpdBefore
                            found = m_dtSub.Select("CNTER = " + CStr(CInt(rowAft("NEW_CNTER"))))
                            If found.Length > 0 Then
                                rowAft = found(0)
                            End If
                        Case MstDef.defLogFl.Del
                    End Select
                End If
            End If
            ' Each grid row's FieldNm text must be a column of the Main table (and of Sub when
            ' rowNew is set); a missing column throws and ends the redraw in the Catch.
            For spdRow As Integer = 0 To spd1_Sheet1.RowCount - 1
                Dim strField = spd1_Sheet1.Cells(spdRow, enmCol.FieldNm).Text
                spd1_Sheet1.Cells(spdRow, enmCol.MainVal).Text = row(strField).ToString
                Select Case strField
                    Case "EIG_TNT_CD"
                        ' Code columns are shown with their name in parentheses, such as "123
                        ' (name)".
                        spd1_Sheet1.Cells(spdRow, enmCol.MainVal).Text = row(strField).ToString & " (" & row("EIG_TNT_NM").ToString() & ")"
                    Case "SOUSAI_SIRSK_CD"
                        spd1_Sheet1.Cells(spdRow, enmCol.MainVal).Text = row(strField).ToString & " (" & row("SIRSK_RM").ToString() & ")"
                    Case Else
                        spd1_Sheet1.Cells(spdRow, enmCol.MainVal).Text = row(strField).ToString
                End Select
                If rowNew IsNot Nothing Then
                    Select Case strField
                        Case "EIG_TNT_CD"
                            spd1_Sheet1.Cells(spdRow, enmCol.AftVal).Text = rowNew(strField).ToString & " (" & rowNew("EIG_TNT_NM").ToString() & ")"
                        Case "SOUSAI_SIRSK_CD"
                            spd1_Sheet1.Cells(spdRow, enmCol.AftVal).Text = rowNew(strField).ToString & " (" & rowNew("SIRSK_RM").ToString() & ")"
                        Case Else
                            spd1_Sheet1.Cells(spdRow, enmCol.AftVal).Text = rowNew(strField).ToString
                    End Select
                    ' Differences are judged on the raw field strings, not on the code-plus-name
                    ' text shown, and the colours are reset in the Else branch so that no
                    ' highlight carries over from an earlier record.
                    If row(strField).ToString <> rowNew(strField).ToString Then
                        spd1_Sheet1.Cells(spdRow, enmCol.AftVal).BackColor = Color.MistyRose
                        spd1_Sheet1.Cells(spdRow, enmCol.AftVal).ForeColor = Color.Red
                    Else
                        spd1_Sheet1.Cells(spdRow, enmCol.AftVal).BackColor = Color.White
                        spd1_Sheet1.Cells(spdRow, enmCol.AftVal).ForeColor = Color.Black
                    End If
                End If
                If rowAft IsNot Nothing Then
                    If row(strField).ToString <> rowAft(strField).ToString Then
                        spd1_Sheet1.Cells(spdRow, enmCol.MainVal).BackColor = Color.LightCyan
                        spd1_Sheet1.Cells(spdRow, enmCol.MainVal).ForeColor = Color.Blue
                    Else
                        spd1_Sheet1.Cells(spdRow, enmCol.MainVal).BackColor = Color.White
                        spd1_Sheet1.Cells(spdRow, enmCol.MainVal).ForeColor = Color.Black
                    End If
                Else
                    spd1_Sheet1.Cells(spdRow, enmCol.MainVal).BackColor = Color.White
                    spd1_Sheet1.Cells(spdRow, enmCol.MainVal).ForeColor = Color.Black
                End If
            Next spdRow

            ' Both numbers are right-aligned in width 3: m_rowIdx 4 of 12 rows gives "  5/ 12".
            lblCounter.Text = String.Format("{0,3}", m_rowIdx + 1) & "/" & String.Format("{0,3}", m_dtMain.Rows.Count)
            ' The person and time come from the Sub snapshot when LOG_FL is 1 and one was found,
            ' and otherwise from the Main row itself. CDate fails on a null MNT_YMD, which goes to
            ' the Catch.
            If CInt(row("LOG_FL")) = 1 AndAlso rowNew IsNot Nothing Then
                lblInpman.Text = rowNew.Item("INP_NM").ToString
                txtUpdTime.Text = CDate(rowNew.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            Else
                lblInpman.Text = row.Item("INP_NM").ToString
                txtUpdTime.Text = CDate(row.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            End If

            ' The buttons are recomputed from the new position, so a single-row history disables
            ' both.
            If m_rowIdx = 0 Then
                btnPrev.Enabled = False
            Else
                btnPrev.Enabled = True
            End If

            If m_rowIdx = m_dtMain.Rows.Count - 1 Then
                btnAfter.Enabled = False
            Else
                btnAfter.Enabled = True
            End If
            ' Makes the grid visible before Finally checks spd1.Visible to decide where focus
            ' goes.
            SubChangeMode(MyMode.Show)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message + vbNewLine + vbNewLine +
                                           st.GetMethod().ReflectedType.ToString + vbNewLine +
                                           st.GetMethod().Name

        Finally
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, "得意先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Focus goes to the grid when a record is showing; otherwise it goes back to txtCd
            ' with its text selected for retyping.
            If spd1.Visible Then
                Me.ActiveControl = spd1
            Else
                Me.ActiveControl = txtCd
                txtCd.SelectAll()
            End If
        End Try

    End Sub

    Private Sub txtCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCd.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Marks Enter as handled so the form-level KeyDown handler does no further processing
            ' of it.
            e.Handled = True
            If txtCd.Text <> "" Then
                ShowData()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Runs after a code is picked from txtCd's lookup; an empty text does nothing.
    ''' </summary>
    Private Sub txtCd_SansyoSelected(ByRef sender As Object, Cd As String) Handles txtCd.SansyoSelected
        If txtCd.Text <> "" Then
            ShowData()
        End If
    End Sub

    ''' <summary>
    ''' Moves one row toward the end of Main; MoveRecord disables the button at the boundary.
    ''' </summary>
    Private Sub btnAfter_Click(sender As Object, e As EventArgs) Handles btnAfter.Click
        MoveRecord(enmRec.NextRec)
    End Sub

    Private Sub btnPrev_Click(sender As Object, e As EventArgs) Handles btnPrev.Click
        MoveRecord(enmRec.PrevRec)

    End Sub

    ''' <summary>
    ''' Saves the current size even when the window is maximized or minimized, because Load applies
    ''' the size keys only for a normal window state.
    ''' </summary>
    Private Sub FRM_MR32_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        FK01.FK01_WriteOpeLog("終了", "")
        '-------------------------------------------------------------------------------
        '画面サイズ、列サイズ保存処理
        '-------------------------------------------------------------------------------
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
        'スプレッドの列サイズ保存
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidthMain", CStr(spd1_Sheet1.Columns(CInt(enmCol.MainVal)).Width))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidthSub", CStr(spd1_Sheet1.Columns(CInt(enmCol.AftVal)).Width))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidthSetumei", CStr(spd1_Sheet1.Columns(CInt(enmCol.Setumei)).Width))

    End Sub

    ''' <summary>
    ''' Returns early while a custom dropdown is open or the form is disabled, for example during
    ''' loading; the Enter branch currently takes no action for any control.
    ''' </summary>
    Private Sub FRM_MR32_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then
            Exit Sub
        End If
        If Me.Enabled = False Then
            Exit Sub
        End If
        Select Case e.KeyCode
            Case Keys.Enter
                Select Case Me.ActiveControl.Name
                    Case ""
                    Case Else
                End Select
        End Select
    End Sub

End Class
