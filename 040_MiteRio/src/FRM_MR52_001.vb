' Shows the change history kept for one product code, one record at a time, as a grid with one row
' per field. Entering a code (Enter key, lookup selection or the display button) calls ShowData,
' which fills m_ds through MDL_MR52_001.GetData and keeps its Main and Sub tables. MoveRecord then
' uses m_rowIdx as the shared cursor into the Main rows. It fills the grid, colours fields that
' differ from the after-change row or the neighbouring row, and updates the counter and the
' previous/next buttons. Load restores window and column sizes from the INI file and enters Init
' mode, and FormClosing writes the same keys back. Each method gathers an exception's text and
' method name into strErrMsg and shows it from Finally.
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Framework
Imports FarPoint.Win.Spread

Public Class FRM_MR52_001

#Region "定数・変数"

    ''' <summary>
    ''' Names under which SetSpdDefine registers a text style and a numeric style on spd1 through
    ''' SpdComm.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_INTEGER As String = "styNum"

    ''' <summary>
    ''' モード
    ''' </summary>
    Private Enum MyMode As Integer
        ''' <summary>
        ''' Screen states applied by SubChangeMode and stored in m_mode: InitErr hides the main
        ''' panel, Init shows the entry header with the grid hidden, and Show reveals the grid.
        ''' </summary>
        InitErr = 0
        Init = 1
        Show = 2
    End Enum

    ''' <summary>
    ''' Filled by MDL_MR52_001.GetData in ShowData, which treats an empty Tables(0) as no history
    ''' and otherwise reads the tables named Main and Sub from it.
    ''' </summary>
    Private m_ds As New DataSet
    ''' <summary>
    ''' Index into m_dtMain of the record on screen; only MoveRecord changes it, and it keeps the
    ''' value between 0 and Rows.Count - 1.
    ''' </summary>
    Private m_rowIdx As Integer
    ''' <summary>
    ''' History rows in the order returned; MoveRecord compares a row with the row at the index just
    ''' before it.
    ''' </summary>
    Private m_dtMain As DataTable
    ''' <summary>
    ''' After-change rows, found by matching their CNTER column against a Main row's NEW_CNTER.
    ''' </summary>
    Private m_dtSub As DataTable
    ''' <summary>
    ''' Last mode passed to SubChangeMode; it is assigned even for an unrecognized mode.
    ''' </summary>
    Private m_mode As MyMode

#End Region

#Region "Enum"

    ''' <summary>
    ''' 列
    ''' </summary>
    Private Enum enmCol As Integer
        ''' <summary>
        ''' Column indexes of spd1: FieldNm holds the DataRow column name each grid row shows,
        ''' FieldKm its caption (copied into the row header), MainVal and AftVal the record and
        ''' after-change values, and Setumei a column drawn in the locked colour.
        ''' </summary>
        FieldNm = 0
        FieldKm = 1
        MainVal = 2
        AftVal = 3
        Setumei = 4
    End Enum

    ''' <summary>
    ''' 行 
    ''' </summary>
    Private Enum enmRec As Integer
        ''' <summary>
        ''' Navigation targets for MoveRecord; any value other than PrevRec, NextRec and TopRec
        ''' falls into its Case Else, which moves to the last row.
        ''' </summary>
        TopRec = 0
        EndRec = 1
        PrevRec = 2
        NextRec = 3
    End Enum
#End Region

#Region "フォームイベント"

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        Dim strErrMsg As String = ""
        Try
            Me.Text = lblFrmTitle.Text
            ' Sending the footer and title panels to the back makes WinForms dock them first, so
            ' pnl1 and spd1 fill only the space left between them.
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()
            pnl1.Dock = DockStyle.Fill
            spd1.Dock = DockStyle.Fill

            ' SetSpdDefine shows its own message on failure; a non-zero result just ends
            ' construction early, skipping the field reset below.
            If SetSpdDefine() <> 0 Then Exit Sub
            txtCd.Text = ""
            lblLogFl.Text = ""
            lblInpman.Text = ""
            txtUpdTime.Text = ""
            ' Same right-aligned width-3 layout that MoveRecord writes, so the counter keeps its
            ' width once records are shown.
            lblCounter.Text = "  0/  0"
            btnAfter.Enabled = False
            btnPrev.Enabled = False

            ' Puts the cursor on the first row's value column and scrolls the grid to it.
            spd1_Sheet1.SetActiveCell(0, enmCol.MainVal)
            spd1.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

        Catch ex As Exception
            ' The message combines the exception text with the declaring type and name of the
            ' current method, read from stack frame 0.
            Dim st As New System.Diagnostics.StackFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() _
                & vbCrLf & st.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "商品履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Marks the form's DialogResult as Abort only when construction raised an
                ' exception.
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' ロード
    ''' </summary>
    Private Sub FRM_MR52_001_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim strErrMsg As String = ""
        Dim IniStr As String = ""

        ' The program check, the shortcuts, the layout restore and Init mode all share one Try. A
        ' bad saved value, for example a non-numeric GamenWidth that makes CInt throw, therefore
        ' skips the rest of the restore and the switch to Init mode, and only the message is
        ' shown.
        Try
            '有効なプログラムＩＤか
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strErrMsg) < 0 Then
                ' A negative result ends Load before shortcuts, saved layout and Init mode are
                ' applied.
                Exit Sub
            End If

            'コントロール作成後に行う
            Call CtlDef.SetShortcuts(Me, GcShortcut1, New String() {"txtCd"}, True)

            'INIファイルからウィンドウの状態を復元
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", IniStr) = 0 _
            And IniStr <> "" Then
                ' WindowState is stored as the enum's integer by FormClosing, so a saved "2"
                ' matches Maximized. Maximized is restored directly. A saved Minimized is not
                ' restored and also skips the bounds. Any other state reapplies width, height, top
                ' and left.
                If IniStr = CStr(FormWindowState.Maximized) Then
                    WindowState = FormWindowState.Maximized
                ElseIf IniStr <> CStr(FormWindowState.Minimized) Then
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name,
                                          "GamenWidth", IniStr) = 0 _
                    And IniStr <> "" Then
                        Me.Width = CInt(IniStr)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name,
                                          "GamenHeight", IniStr) = 0 _
                    And IniStr <> "" Then
                        Me.Height = CInt(IniStr)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name,
                                          "GamenTop", IniStr) = 0 _
                    And IniStr <> "" Then
                        Me.Top = CInt(IniStr)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name,
                                          "GamenLeft", IniStr) = 0 _
                    And IniStr <> "" Then
                        Me.Left = CInt(IniStr)
                    End If
                End If

                ' Column widths are read only inside the WindowState branch: with no saved
                ' WindowState they keep their designer widths, and with any saved state, minimized
                ' included, they are restored.
                If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name,
                                      "ColWidthMain", IniStr) = 0 _
                And IniStr <> "" Then
                    spd1_Sheet1.Columns.Item(enmCol.MainVal).Width = CInt(IniStr)
                End If
                If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name,
                                      "ColWidthSub", IniStr) = 0 _
                And IniStr <> "" Then
                    spd1_Sheet1.Columns.Item(enmCol.AftVal).Width = CInt(IniStr)
                End If
                If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name,
                                      "ColWidthSetumei", IniStr) = 0 _
                And IniStr <> "" Then
                    spd1_Sheet1.Columns.Item(enmCol.Setumei).Width = CInt(IniStr)
                End If
            End If

            ' Entered only after the saved layout is applied; Init hides the grid and puts focus
            ' in txtCd.
            SubChangeMode(MyMode.Init)


        Catch ex As Exception
            Dim st As New System.Diagnostics.StackFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() _
                & vbCrLf & st.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "商品履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' フォームクロージング
    ''' </summary>
    Private Sub FRM_MR52_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Logs the end operation, then saves the window state, bounds and three column widths
        ' under the form's name. Bounds are saved in every state, while Load applies them only
        ' when the saved state is neither Maximized nor Minimized.
        FK01.FK01_WriteOpeLog("終了", "")

        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState",
                   CStr(CInt(Me.WindowState)))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth",
                   CStr(Me.Width))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight",
                   CStr(Me.Height))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop",
                   CStr(Me.Top))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft",
                   CStr(Me.Left))

        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidthMain",
                   CStr(spd1_Sheet1.Columns.Item(enmCol.MainVal).Width))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidthSub",
                   CStr(spd1_Sheet1.Columns.Item(enmCol.AftVal).Width))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidthSetumei",
                   CStr(spd1_Sheet1.Columns.Item(enmCol.Setumei).Width))

    End Sub

    ''' <summary>
    ''' フォームKeyDown
    ''' </summary>
    Private Sub FRM_MR52_001_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' Keys are ignored while a custom control's dropdown is open or the form is disabled.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then
            Exit Sub
        End If

        If Me.Enabled = False Then Exit Sub

        ' Enter is the only key examined. The inner Select True has only Case Else, so every path
        ' leaves without acting; activectl holds the focused control's name for cases placed ahead
        ' of that Case Else.
        Select Case e.KeyCode
            Case Keys.Enter
                Dim activectl As String = Me.ActiveControl.Name
                '「表示」以外
                Select Case True
                Case Else
                    Exit Sub
                End Select
        End Select

    End Sub

    ''' <summary>
    ''' SPREAD 定義情報設定
    ''' </summary>
    ''' <returns>0(正常) / 負数(異常) / 正数(警告)</returns>
    ''' <remarks></remarks>
    Private Function SetSpdDefine() As Integer

        Dim strErrMsg As String = ""
        ' Stays -255 unless every step succeeds, so a failed style registration (Exit Try) or an
        ' exception returns -255 while Finally shows the message.
        Dim intRtn As Integer = -255

        Try

            spd1.TabStripPolicy = TabStripPolicy.Always

            Call SpdComm.SetFocusIndicator(spd1)
            Call SpdComm.ChangeInputmap(spd1)

            spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
            ' R1C1 reference style for formulas; selection is limited to one cell at a time below.
            spd1.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

            'ポップアップ表示を文字列収まらないセルのみにする
            spd1.TextTipPolicy = FarPoint.Win.Spread.TextTipPolicy.Fixed

            'Spread SheetViewプロパティ

            With spd1.ActiveSheet.Models.Selection
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
            End With

            spd1.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.Normal

            'テキスト型 名前付きスタイル 定義
            If SpdComm.AddNamedStyle_Text(Me.spd1, C_STYLENAME_TEXT, strErrMsg, 255, True,
                                  FarPoint.Win.Spread.CellHorizontalAlignment.Left,
                                  FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                ' Exit Try still runs Finally, which shows strErrMsg when it is non-empty, and the
                ' function returns -255.
                Exit Try
            End If

            '数値型 名前付きスタイル 定義
            If SpdComm.AddNamedStyle_Currency(Me.spd1, C_STYLENAME_INTEGER, 0, 0, 999999999, True, strErrMsg, _
                                       True, True, True,
                                       FarPoint.Win.Spread.CellHorizontalAlignment.Right,
                                       FarPoint.Win.Spread.CellVerticalAlignment.Center,
                                       FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then
                Exit Try
            End If

            With Me.spd1_Sheet1
                ' The loop runs over rows already present in the sheet when the form is built.
                ' Each row carries a field name and a caption, and MoveRecord later reads FieldNm
                ' from these same rows.
                For i As Integer = 0 To .RowCount - 1

                    .RowHeader.Cells(i, 0).Text = .Cells(i, enmCol.FieldKm).Text
                Next
            End With

            ' Both columns stay in the sheet as hidden data: the caption now appears in the row
            ' header, and the field name drives MoveRecord.
            Me.spd1_Sheet1.Columns.Item(enmCol.FieldNm).Visible = False 'フィールド名
            Me.spd1_Sheet1.Columns.Item(enmCol.FieldKm).Visible = False

            ' The Setumei column gets the locked background colour.
            Me.spd1_Sheet1.Columns.Item(enmCol.Setumei).BackColor = CtlDef.lockedBackColor

            intRtn = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() _
                & vbCrLf & st.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "商品履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return intRtn
    End Function

#End Region

#Region "画面表示"

    '''<summary>
    ''' モードチェンジ
    ''' </summary>
    ''' <param name="PI_Mode"></param>
    ''' <remarks></remarks>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim strErrMsg As String = ""

        Try
            ' InitErr and Init both put F5 to F11 out of use. Init also shows the header panel,
            ' hides the grid and focuses txtCd. Show only makes the grid visible and leaves the
            ' buttons and header as they are.
            Select Case PI_Mode
                Case MyMode.InitErr
                    pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                Case MyMode.Init
                    pnl1.Visible = True
                    pnlHd.Visible = True
                    spd1.Visible = False

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    Me.ActiveControl = Me.txtCd
                Case MyMode.Show

                    spd1.Visible = True

                Case Else
                    strErrMsg = "入力パラメータが不正です。PI_Mode = " & CStr(PI_Mode)
            End Select

            ' Recorded for every mode that reaches here, including an unrecognized one after its
            ' message is set.
            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() _
                & vbCrLf & st.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "商品履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Starts a background load: it disables the form, shows the wait cursor and progress
    ''' animation, clears the grid rows and starts bgWorkerHyoji. It returns 0 once the worker is
    ''' started, with the form still disabled. Only on an exception, such as RunWorkerAsync on a
    ''' worker already busy, does it restore the form here and switch to InitErr mode.
    ''' </summary>
    Private Function FncShowItiran() As Integer

        Dim strErrMsg As String = ""
        Dim intRtn As Integer = -255

        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            spd1_Sheet1.RowCount = 0

            bgWorkerHyoji.RunWorkerAsync()

            intRtn = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() _
                & vbCrLf & st.GetMethod().Name
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "商品履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                SubChangeMode(MyMode.InitErr)
            End If

        End Try

        Return intRtn

    End Function

#End Region

#Region "ボタン押下時処理"

    ''' <summary>
    ''' F5処理
    ''' </summary>
    Protected Overrides Sub SubF5Syori()



    End Sub

    ''' <summary>
    ''' F6処理
    ''' </summary>
    Protected Overrides Sub SubF6Syori()
        Dim strErrMsg As String = ""

        ' The Try holds no work; running F6 only re-enables the form, restores the cursor and
        ' stops the progress animation in Finally.
        Try


        Finally


            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "商品履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' F7処理
    ''' </summary>
    Protected Overrides Sub SubF7Syori()


    End Sub

    ''' <summary>
    ''' F8処理
    ''' </summary>
    Protected Overrides Sub SubF8Syori()


    End Sub

    ''' <summary>
    ''' F9処理
    ''' </summary>
    Protected Overrides Sub SubF9Syori()


    End Sub

    ''' <summary>
    ''' F10処理
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
    End Sub

    ''' <summary>
    ''' F11処理
    ''' </summary>
    Protected Overrides Sub SubF11Syori()
    End Sub

    ''' <summary>
    ''' 表示ボタン
    ''' </summary>
    Private Sub btnHyoji_Click(sender As Object, e As EventArgs) Handles btnHyoji.Click
        Dim strErrMsg As String = ""
        Try
            ' With a code entered, its history is shown. With an empty box, txtCd's lookup opens
            ' as if Space had been pressed, and a selection there is handled by
            ' txtCd_SansyoSelected, which calls ShowData.
            If txtCd.Text <> "" Then
                ShowData()
            Else
                Call txtCd.ShowSansyo(New KeyEventArgs(Keys.Space))
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() _
                & vbCrLf & st.GetMethod().Name
        Finally
            ' Finally restores enabled state, cursor and progress display on every path, as
            ' ShowData also does.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "商品履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region "表示"

    Private Sub ShowData()

        Dim strErrMsg As String = ""

        Try
            ' Records the display operation with the entered code before the data is fetched.
            FK01.FK01_WriteOpeLog("表示", "商品コード: " & txtCd.Text)

            ' A negative result leaves the screen as it was; Exit Sub still runs Finally, which
            ' shows strErrMsg if it is non-empty.
            If MDL_MR52_001.GetData(txtCd.Text, m_ds, strErrMsg) < 0 Then
                Exit Sub
            End If

            ' Emptiness is judged on Tables(0) only. With no rows, the header fields, counter and
            ' navigation are reset, the grid is hidden and focus returns to txtCd with its text
            ' selected. m_dtMain and m_dtSub are not reassigned in this case.
            If m_ds.Tables(0).Rows.Count = 0 Then
                lblLogFl.Text = ""
                lblInpman.Text = ""
                txtUpdTime.Text = ""
                lblCounter.Text = "  0 /   0"
                btnAfter.Enabled = False
                btnPrev.Enabled = False
                spd1.Visible = False


                MessageBox.Show("変更履歴はありませんでした", "商品履歴照会", MessageBoxButtons.OK,
                                                    MessageBoxIcon.Information)

                Me.ActiveControl = txtCd
                txtCd.SelectAll()
            Else
                m_dtMain = m_ds.Tables("Main")
                m_dtSub = m_ds.Tables("Sub")

                ' Opens on the last Main row; MoveRecord then shows the grid and sets both
                ' navigation buttons.
                Call MoveRecord(enmRec.EndRec)

            End If



        Catch ex As Exception
            Dim st As New System.Diagnostics.StackFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() _
                & vbCrLf & st.GetMethod().Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "商品履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region "移動"

    ''' <summary>
    ''' Moves m_rowIdx according to PI_iti and redraws the grid from that Main row. PrevRec or
    ''' NextRec at an edge disables the matching button and returns without redrawing. TopRec or the
    ''' last-row case on an empty table returns with nothing changed.
    ''' </summary>
    Private Sub MoveRecord(ByVal PI_iti As enmRec)

        Dim strErrMsg As String = ""

        Try
            Dim drOyaMain As DataRow
            Dim drOyaSub As DataRow
            Dim drAft As DataRow

            Select Case PI_iti
                Case enmRec.PrevRec
                    ' Example with 3 Main rows: at m_rowIdx 0, PrevRec disables btnPrev and
                    ' leaves; at m_rowIdx 2, NextRec disables btnAfter and leaves.
                    If m_rowIdx <> 0 Then
                        m_rowIdx -= 1
                    Else
                        btnPrev.Enabled = False

                        Exit Sub
                    End If
                Case enmRec.NextRec
                    If m_rowIdx <> m_dtMain.Rows.Count - 1 Then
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
                Case Else
                    If m_dtMain.Rows.Count <> 0 Then
                        m_rowIdx = m_dtMain.Rows.Count - 1
                    Else
                        Exit Sub
                    End If
            End Select

            drOyaMain = m_dtMain.Rows(m_rowIdx)

            Dim logFl As MstDef.defLogFl
            ' LOG_FL chooses the caption, its colour and the MainVal column header; only UpdBefore
            ' shows the AftVal column. A value matching none of the three leaves lblLogFl with the
            ' previous record's text, and the steps below decide from that text.
            logFl = CInt(drOyaMain("LOG_FL"))
            Select Case logFl
                Case MstDef.defLogFl.Add
                    lblLogFl.Text = "新規"
                    lblLogFl.ForeColor = Color.Blue
                    spd1_Sheet1.Columns.Item(enmCol.AftVal).Visible = False
                    spd1_Sheet1.Columns.Item(enmCol.MainVal).Label = "新規登録"
                Case MstDef.defLogFl.UpdBefore
                    lblLogFl.Text = "変更"
                    lblLogFl.ForeColor = Color.Green
                    spd1_Sheet1.Columns.Item(enmCol.AftVal).Visible = True
                    spd1_Sheet1.Columns.Item(enmCol.MainVal).Label = "変更前"
                Case MstDef.defLogFl.Del
                    lblLogFl.Text = "削除"
                    lblLogFl.ForeColor = Color.Red
                    spd1_Sheet1.Columns.Item(enmCol.AftVal).Visible = False
                    spd1_Sheet1.Columns.Item(enmCol.MainVal).Label = "削除内容"
            End Select

            ' The after-change row is looked up only for a 変更 record: the first Sub row whose
            ' CNTER equals this row's NEW_CNTER. With no match, drOyaSub stays Nothing and the
            ' AftVal cells are not rewritten.
            drOyaSub = Nothing
            If lblLogFl.Text = "変更" Then
                Dim drsSub As DataRow() = m_dtSub.Select("CNTER = " & CInt(drOyaMain("NEW_CNTER")))
                If drsSub.Length > 0 Then
                    drOyaSub = drsSub(0)
                End If
            End If

            drAft = Nothing
            ' For 変更 and 削除 records the comparison row is the Main row at m_rowIdx - 1. If that
            ' row is itself UpdBefore, it is replaced by its Sub row. Example: at index 2, with
            ' row 1 an UpdBefore whose NEW_CNTER is 7, MainVal is compared with the Sub row whose
            ' CNTER is 7.
            If m_rowIdx <> 0 AndAlso (lblLogFl.Text = "変更" Or lblLogFl.Text = "削除") Then
                drAft = m_dtMain.Rows(m_rowIdx - 1)
                Dim logFlAft As MstDef.defLogFl
                logFlAft = CInt(drAft("LOG_FL"))
                Select Case logFlAft
                    Case MstDef.defLogFl.UpdBefore
                        Dim drsAft As DataRow() = m_dtSub.Select("CNTER = " & CInt(drAft("NEW_CNTER")))
                        If drsAft.Length > 0 Then
                            drAft = drsAft(0)
                        End If
                End Select
            End If

            ' One pass per sheet row, with the hidden FieldNm naming the DataRow column to show.
            ' The four code fields get their matching _RM column, trimmed, appended in
            ' parentheses, so code "01" with RM "A  " shows "01 (A)".
            For i As Integer = 0 To spd1_Sheet1.RowCount - 1
                Dim strFldNm As String = spd1_Sheet1.Cells(i, enmCol.FieldNm).Text
                spd1_Sheet1.Cells(i, enmCol.MainVal).Text = drOyaMain(strFldNm).ToString

                Select Case strFldNm
                    Case "HIN_SYU_CD"
                        spd1_Sheet1.Cells(i, enmCol.MainVal).Text = drOyaMain(strFldNm).ToString & " (" & drOyaMain("HIN_SYU_RM").ToString.Trim & ")"
                    Case "SOUKO_CD"
                        spd1_Sheet1.Cells(i, enmCol.MainVal).Text = drOyaMain(strFldNm).ToString & " (" & drOyaMain("SOUKO_RM").ToString.Trim & ")"
                    Case "TOKSK_CD"
                        spd1_Sheet1.Cells(i, enmCol.MainVal).Text = drOyaMain(strFldNm).ToString & " (" & drOyaMain("TOKSK_RM").ToString.Trim & ")"
                    Case "SIRSK_CD"
                        spd1_Sheet1.Cells(i, enmCol.MainVal).Text = drOyaMain(strFldNm).ToString & " (" & drOyaMain("SIRSK_RM").ToString.Trim & ")"
                    Case Else
                        spd1_Sheet1.Cells(i, enmCol.MainVal).Text = drOyaMain(strFldNm).ToString
                End Select

                '変更後との比較
                If drOyaSub IsNot Nothing Then
                    Select Case strFldNm
                        Case "HIN_SYU_CD"
                            spd1_Sheet1.Cells(i, enmCol.AftVal).Text = drOyaSub(strFldNm).ToString & " (" & drOyaSub("HIN_SYU_RM").ToString.Trim & ")"
                        Case "SOUKO_CD"
                            spd1_Sheet1.Cells(i, enmCol.AftVal).Text = drOyaSub(strFldNm).ToString & " (" & drOyaSub("SOUKO_RM").ToString.Trim & ")"
                        Case "TOKSK_CD"
                            spd1_Sheet1.Cells(i, enmCol.AftVal).Text = drOyaSub(strFldNm).ToString & " (" & drOyaSub("TOKSK_RM").ToString.Trim & ")"
                        Case "SIRSK_CD"
                            spd1_Sheet1.Cells(i, enmCol.AftVal).Text = drOyaSub(strFldNm).ToString & " (" & drOyaSub("SIRSK_RM").ToString.Trim & ")"
                        Case Else
                            spd1_Sheet1.Cells(i, enmCol.AftVal).Text = drOyaSub(strFldNm).ToString
                    End Select
                    ' Differences are judged on the raw field text, not on the displayed text with
                    ' the name appended. A differing after-value is red on MistyRose, and an equal
                    ' one black on white.
                    If drOyaMain(strFldNm).ToString <> drOyaSub(strFldNm).ToString Then
                        spd1_Sheet1.Cells(i, enmCol.AftVal).BackColor = Color.MistyRose
                        spd1_Sheet1.Cells(i, enmCol.AftVal).ForeColor = Color.Red
                    Else
                        spd1_Sheet1.Cells(i, enmCol.AftVal).BackColor = Color.White
                        spd1_Sheet1.Cells(i, enmCol.AftVal).ForeColor = Color.Black
                    End If
                End If

                ' MainVal cells that differ from drAft are blue on LightCyan. With no drAft, every
                ' MainVal cell is reset to black on white so the previous record's highlights do
                ' not remain.
                If drAft IsNot Nothing Then
                    If drOyaMain(strFldNm).ToString <> drAft(strFldNm).ToString Then
                        spd1_Sheet1.Cells(i, enmCol.MainVal).BackColor = Color.LightCyan
                        spd1_Sheet1.Cells(i, enmCol.MainVal).ForeColor = Color.Blue
                    Else
                        spd1_Sheet1.Cells(i, enmCol.MainVal).BackColor = Color.White
                        spd1_Sheet1.Cells(i, enmCol.MainVal).ForeColor = Color.Black
                    End If
                Else
                    spd1_Sheet1.Cells(i, enmCol.MainVal).BackColor = Color.White
                    spd1_Sheet1.Cells(i, enmCol.MainVal).ForeColor = Color.Black
                End If
            Next

            ' Both numbers are right-aligned to width 3: index 4 of 12 rows gives "  5/ 12".
            lblCounter.Text = String.Format("{0,3}", m_rowIdx + 1) & "/" & String.Format("{0,3}", m_dtMain.Rows.Count)

            ' When LOG_FL equals 1, the input name and timestamp come from the Sub row, otherwise
            ' from the Main row. The timestamp uses invariant culture as yyyy/MM/dd HH:mm:ss.
            If CInt(drOyaMain("LOG_FL")) = 1 Then
                lblInpman.Text = drOyaSub("INP_NM").ToString
                txtUpdTime.Text = CDate(drOyaSub("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            Else
                lblInpman.Text = drOyaMain("INP_NM").ToString
                txtUpdTime.Text = CDate(drOyaMain("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            End If

            ' Buttons follow the new index: at 0 btnPrev is off, at the last row btnAfter is off,
            ' and a single-row table disables both.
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

            ' Show mode only makes the grid visible; the labels and buttons were already set
            ' above.
            SubChangeMode(MyMode.Show)

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() _
                & vbCrLf & st.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "商品履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

            ' Focus goes to the grid when it is visible, otherwise back to txtCd with its text
            ' selected, also after an error.
            If spd1.Visible = True Then

                Me.ActiveControl = spd1
            Else
                Me.ActiveControl = txtCd
                txtCd.SelectAll()
            End If
        End Try
    End Sub

#End Region

#Region "商品コード"

    Private Sub txtCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCd.KeyDown
        ' Enter is marked handled; an empty code does nothing here, while the display button opens
        ' the lookup instead.
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            If txtCd.Text <> "" Then
                ShowData()
            End If
        End If
    End Sub

    Private Sub txtCd_SansyoSelected(ByRef sender As Object, cd As String) Handles txtCd.SansyoSelected
        ' Uses the text now in txtCd rather than the cd argument.
        If txtCd.Text <> "" Then
            ShowData()
        End If
    End Sub

#End Region

#Region "あと"
    Private Sub btnAfter_Click(sender As Object, e As EventArgs) Handles btnAfter.Click
        ' Moves to the next higher Main index; at the last row MoveRecord only disables this
        ' button.
        Call MoveRecord(enmRec.NextRec)
    End Sub
#End Region

#Region "まえ"
    Private Sub btnPrev_Click(sender As Object, e As EventArgs) Handles btnPrev.Click
        ' Moves to the next lower Main index; at index 0 MoveRecord only disables this button.
        Call MoveRecord(enmRec.PrevRec)
    End Sub
#End Region

End Class
