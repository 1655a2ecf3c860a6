''' <summary>
''' Shows the logged change history for the code entered in txtCd, one history row at a time, in a
''' spreadsheet whose fixed rows each name a data column. ShowData fetches a DataSet through
''' MDL_MR42_001.GetData, keeps its "Main" and "Sub" tables in m_dtMain and m_dtSub, and jumps to
''' the last row. MoveRecord then renders the row at m_rowIdx and highlights differences against an
''' after-image row from m_dtSub and against the previous history row. The previous and next buttons
''' step m_rowIdx through MoveRecord, and SubChangeMode switches panel visibility and function-key
''' states. Window bounds and three column widths are written to the INI file on closing and read
''' back on load.
''' </summary>
Public Class FRM_MR42_001

#Region "定数"
    ''' <summary>
    ''' Named text style registered in SetSpdDefine, with 255 passed as its length argument.
    ''' </summary>
    Const C_STYLENAME_TEXT As String = "styText"
    ''' <summary>
    ''' Named currency-type style registered in SetSpdDefine for whole numbers from 0 to 999999999
    ''' with no decimal places.
    ''' </summary>
    Const C_STYLENAME_INTEGER As String = "styNum"
#End Region

#Region "列挙"
    ''' <summary>画面状態</summary>
    Private Enum MyMode
        ''' <summary>
        ''' Hides pnl1 and puts F5 through F11 out of use; FncShowItiran switches to it after a
        ''' failure.
        ''' </summary>
        InitErr
        ''' <summary>
        ''' Shows pnl1 and pnlHd but keeps the grid hidden until a row has been rendered, disables
        ''' F5 through F11 and focuses txtCd; Load ends in this mode.
        ''' </summary>
        Init
        ''' <summary>
        ''' Only makes the grid visible; MoveRecord switches to it after a row has rendered without
        ''' error.
        ''' </summary>
        Show
    End Enum

    ''' <summary>スプレッド列挙</summary>
    Private Enum enmCol
        ''' <summary>
        ''' Holds the DataRow column name each sheet row displays; it is hidden in SetSpdDefine, and
        ''' MoveRecord still reads it as the item key.
        ''' </summary>
        FieldNm
        ''' <summary>
        ''' Holds the field caption, which SetSpdDefine copies into the row header before hiding
        ''' this column.
        ''' </summary>
        FieldKm
        ''' <summary>
        ''' Value from the displayed history row; MoveRecord relabels it from LOG_FL.
        ''' </summary>
        MainVal
        ''' <summary>
        ''' After-change value; MoveRecord makes it visible only for update rows.
        ''' </summary>
        AftVal
        ''' <summary>
        ''' Given the locked back color in SetSpdDefine.
        ''' </summary>
        Setumei
    End Enum

    ''' <summary>レコード位置列挙</summary>
    Private Enum enmRec
        ''' <summary>
        ''' MoveRecord handles TopRec, PrevRec and NextRec explicitly; EndRec and any other value
        ''' fall to its Case Else and jump to the last row.
        ''' </summary>
        TopRec
        EndRec
        PrevRec
        NextRec
    End Enum

#End Region

#Region "メンバー変数"
    ''' <summary>
    ''' Filled by GetData on each search and reused for the form's lifetime.
    ''' </summary>
    Private m_ds As New DataSet
    ''' <summary>
    ''' Index into m_dtMain of the displayed row; only MoveRecord changes it.
    ''' </summary>
    Private m_rowIdx As Integer
    ''' <summary>
    ''' Table "Main" of m_ds: one row per history entry, with LOG_FL, NEW_CNTER, INP_NM and MNT_YMD
    ''' plus the field columns.
    ''' </summary>
    Private m_dtMain As DataTable
    ''' <summary>
    ''' Table "Sub" of m_ds, searched by CNTER to find the after-image of an update row.
    ''' </summary>
    Private m_dtSub As DataTable
    ''' <summary>
    ''' Last mode passed to SubChangeMode.
    ''' </summary>
    Private m_mode As MyMode
#End Region


    ''' <summary>初期処理</summary>
    Public Sub New()

        ' この呼び出しはデザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strEM As String = ""
        Try

            ' The window caption copies the title label.
            Me.Text = lblFrmTitle.Text
            ' Docked controls at the back of the z-order claim their edges first, so sending the
            ' footer and title panels back lets pnl1 and spd1 fill only the space left between
            ' them.
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()
            pnl1.Dock = DockStyle.Fill
            spd1.Dock = DockStyle.Fill

            'スプレッド設定初期化
            If SetSpdDefine() <> 0 Then Exit Sub
            ' Reached only when SetSpdDefine returned 0; on failure the constructor leaves through
            ' Finally with strEM empty, so the only message comes from SetSpdDefine and
            ' DialogResult stays unchanged.
            txtCd.Text = ""
            lblLogFl.Text = ""
            lblInpman.Text = ""
            txtUpdTime.Text = ""
            ' Same width-3 padding that MoveRecord produces for the counter.
            lblCounter.Text = "  0/  0"
            btnAfter.Enabled = False
            btnPrev.Enabled = False

            ' Starts on the first sheet row in the value column and scrolls it into view.
            spd1_Sheet1.SetActiveCell(0, CInt(enmCol.MainVal))
            spd1.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the running method, so the message names this class
            ' and method; every handler in the form builds its error text this way.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strEM = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strEM <> "" Then
                MessageBox.Show(strEM, "仕入先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Marks the form as aborted when construction failed after InitializeComponent.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    Private Sub FRM_MR42_001_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim strEM As String = "" '例外発生時にメッセージ格納
        Dim strTmp As String = ""
        ' If FK01_UpdateActivePG returns a negative value, Load exits before Init mode is set, and
        ' Finally shows any message it left in strEM.
        Try
            '初期処理
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, strEM) < 0 Then Exit Sub

            'ショートカットキー設定
            CtlDef.SetShortcuts(Me, GcShortcut1, New String() {"txtCd"}, True)

            'ユーザー環境設定取得
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strTmp) = 0 And strTmp <> "" Then
                ' FormClosing stores WindowState as the enum's integer text, so it is compared
                ' with CStr of the enum value; Maximized is restored as is, Minimized skips the
                ' bounds, and any other state applies the saved size and position.
                If strTmp = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strTmp <> CStr(FormWindowState.Minimized) Then
                    ' Each value is applied only when IniGet returns 0 and the text is not empty;
                    ' a non-numeric entry makes CInt throw, and the Catch then skips every setting
                    ' after it.
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strTmp) = 0 And strTmp <> "" Then Me.Width = CInt(strTmp)
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strTmp) = 0 And strTmp <> "" Then Me.Height = CInt(strTmp)
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strTmp) = 0 And strTmp <> "" Then Me.Top = CInt(strTmp)
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strTmp) = 0 And strTmp <> "" Then Me.Left = CInt(strTmp)
                End If
                ' Column widths are restored in every window state, but only when a WindowState
                ' entry was found.
                If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidthMain", strTmp) = 0 And strTmp <> "" Then spd1_Sheet1.Columns(enmCol.MainVal).Width = CInt(strTmp)
                If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidthSub", strTmp) = 0 And strTmp <> "" Then spd1_Sheet1.Columns(enmCol.AftVal).Width = CInt(strTmp)
                If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidthSetumei", strTmp) = 0 And strTmp <> "" Then spd1_Sheet1.Columns(enmCol.Setumei).Width = CInt(strTmp)
            End If

            ' Set last so that txtCd receives focus once the form is ready.
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strEM = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strEM <> "" Then
                MessageBox.Show(strEM, "仕入先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub FRM_MR42_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Logs the end of the session before the settings are written.
        FK01.FK01_WriteOpeLog("終了", "")

        ' Stored as the integer value, which is the form Load compares against.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))
        ' Bounds are written even when maximized or minimized; Load applies them only in other
        ' states.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
        ' Load restores these three widths from the same keys.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidthMain", CStr(spd1_Sheet1.Columns(enmCol.MainVal).Width))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidthSub", CStr(spd1_Sheet1.Columns(enmCol.AftVal).Width))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidthSetumei", CStr(spd1_Sheet1.Columns(enmCol.Setumei).Width))
    End Sub

    ''' <summary>
    ''' Enter is looked at only when no custom control's drop-down is open and the form is enabled.
    ''' </summary>
    Private Sub FRM_MR42_001_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        '画面遷移なしならCRでTAB効果を出す
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = False And Me.Enabled = True Then
            Select Case e.KeyCode
                Case Keys.Enter
                    Dim strActiveName As String = Me.ActiveControl.Name
            End Select
        End If
    End Sub

    ''' <summary>SpreadのSheet初期情報を設定する。</summary>
    Private Function SetSpdDefine() As Integer
        Dim strEM As String = ""
        ' Stays -255 unless every step succeeds; the constructor exits when this function returns
        ' a nonzero value.
        Dim rtn As Integer = -255

        Try

            '共通の設定
            spd1.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            SpdComm.SetFocusIndicator(spd1)
            SpdComm.ChangeInputmap(spd1)
            spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
            spd1.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
            spd1.TextTipPolicy = FarPoint.Win.Spread.TextTipPolicy.FloatingFocusOnly
            With spd1.ActiveSheet.Models.Selection
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
            End With

            '固有の設定
            spd1.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.Normal

            ' Exit Try leaves rtn at -255, and Finally shows any message SpdComm placed in strEM.
            If SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT, strEM, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try
            If SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_INTEGER, 0, 0, 999999999, True, strEM, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.No) <> 0 Then Exit Try    '数値用 スタイル追加
            With spd1_Sheet1
                ' Relies on the rows already present on the sheet; each row header takes the
                ' caption from FieldKm before that column is hidden, so the captions stay visible.
                For i As Integer = 0 To .RowCount - 1
                    .RowHeader.Cells(i, 0).Text = .Cells(i, enmCol.FieldKm).Text
                Next
            End With
            ' Hidden columns keep their text, which MoveRecord reads to know which DataRow column
            ' each row shows.
            spd1_Sheet1.Columns(enmCol.FieldNm).Visible = False
            spd1_Sheet1.Columns(enmCol.FieldKm).Visible = False
            spd1_Sheet1.Columns(enmCol.Setumei).BackColor = CtlDef.lockedBackColor

            '正常終了
            rtn = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strEM = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strEM <> "" Then
                MessageBox.Show(strEM, "仕入先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return rtn

    End Function

    ''' <summary>画面状態を変更する</summary>
    Private Sub SubChangeMode(PI_Mode As MyMode)
        Dim strEM As String = ""    '例外発生時にメッセージ格納

        Try

            ' Each mode sets only the controls it names; Show leaves the others as an earlier mode
            ' set them.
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
                    Me.ActiveControl = txtCd

                Case MyMode.Show
                    spd1.Visible = True

                ' Not reached with the three named modes; any other integer value produces a
                ' message, yet m_mode is still set below.
                Case Else
                    strEM = "入力パラメータが不正です。PI_Mode = " & CInt(PI_Mode)
            End Select

            ' Assigned for every value passed in, including the Case Else path.
            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strEM = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strEM <> "" Then MessageBox.Show(strEM, "仕入先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

#Region "一覧表示関連"

    ''' <summary>一覧表示を行う。</summary>
    ''' <returns>0:正常終了 -255:エラー発生</returns>
    Private Function FncShowItiran() As Integer
        ' Disables the form, shows the wait cursor and starts the progress animation, then starts
        ' bgWorkerHyoji; on success this method leaves the form disabled.
        Dim strEM As String = ""
        Dim rtn As Integer = -255

        Try
            '排他関連クリア
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            '一覧クリア
            spd1_Sheet1.RowCount = 0

            '一覧表示処理開始
            bgWorkerHyoji.RunWorkerAsync()

            'ここで終了
            rtn = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strEM = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
            '排他関連クリア
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Finally
            If strEM <> "" Then
                MessageBox.Show(strEM, "仕入先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SubChangeMode(MyMode.InitErr)   'Me.Enableにした後に呼び出す
            End If
        End Try

        Return rtn

    End Function

    ''' <summary>
    ''' F5 and F7 through F11 have empty overrides, and Init and InitErr both put these keys out of
    ''' use.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()

    End Sub

    ''' <summary>
    ''' Finally restores Enabled, the default cursor and the progress animation every time, whatever
    ''' the Try does.
    ''' </summary>
    Protected Overrides Sub SubF6Syori()
        Dim strEM As String = ""    '例外発生時にメッセージ格納

        Try


        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strEM = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            '排他関連クリア
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If strEM <> "" Then
                MessageBox.Show(strEM, "仕入先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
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

#End Region

    '==================================================
    '表示
    '==================================================
    Private Sub btnHyoji_Click(sender As Object, e As EventArgs) Handles btnHyoji.Click
        Dim strEM As String = ""    '例外発生時にメッセージ格納

        Try
            ' A non-empty code shows its history directly; an empty one opens the lookup with a
            ' simulated Space key, and the chosen code comes back through txtCd_SansyoSelected,
            ' which calls ShowData.
            If txtCd.Text <> "" Then
                '明細表示
                ShowData()
            Else
                txtCd.ShowSansyo(New KeyEventArgs(Keys.Space))
            End If

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strEM = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            '排他関連クリア
            Me.Enabled = True
            ' ShowData already restores these, but the lookup path does not pass through it.
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If strEM <> "" Then
                MessageBox.Show(strEM, "仕入先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>データ表示処理 初期処理</summary>
    Private Sub ShowData()
        Dim strEM As String = ""    '例外発生時にメッセージ格納

        Try
            ' The code is logged before the fetch, so a search is logged even when nothing is
            ' found.
            FK01.FK01_WriteOpeLog("表示", "仕入先コード: " & txtCd.Text)

            'データを取得する
            If MDL_MR42_001.GetData(txtCd.Text, m_ds, strEM) < 0 Then Exit Sub

            ' Reached only when GetData returned 0 or more; a negative result exits through
            ' Finally, which shows any message GetData left in strEM. Emptiness is judged by the
            ' first table of m_ds.
            If m_ds.Tables(0).Rows.Count = 0 Then
                lblLogFl.Text = ""
                lblInpman.Text = ""
                txtUpdTime.Text = ""
                lblCounter.Text = "  0 /   0"
                btnAfter.Enabled = False
                btnPrev.Enabled = False
                ' Hiding the grid makes the Finally of any later MoveRecord send focus to txtCd.
                spd1.Visible = False
                MessageBox.Show("変更履歴はありませんでした", "仕入先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.ActiveControl = txtCd
                txtCd.SelectAll()
                Exit Sub
            End If

            ' Looked up by name, so GetData must return tables named "Main" and "Sub".
            m_dtMain = m_ds.Tables("Main")
            m_dtSub = m_ds.Tables("Sub")

            ' Always opens on the last row of m_dtMain; m_rowIdx is reset there.
            MoveRecord(enmRec.EndRec)

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strEM = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            '排他関連クリア
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If strEM <> "" Then
                MessageBox.Show(strEM, "仕入先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '==================================================
    'レコード移動処理
    '==================================================
    Private Sub MoveRecord(PI_iti As enmRec)

        Dim strEM As String = ""    '例外発生時にメッセージ格納

        Try

            '行取得
            Select Case PI_iti
                Case enmRec.PrevRec
                    ' At the first row, Prev only disables its button and returns without
                    ' re-rendering.
                    If m_rowIdx <> 0 Then
                        m_rowIdx -= 1
                    Else
                        btnPrev.Enabled = False
                        Exit Sub
                    End If
                Case enmRec.NextRec
                    ' Example: with 5 rows and m_rowIdx 4, Next disables btnAfter and returns;
                    ' Prev would move to 3 and render with both buttons enabled.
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
                    ' With an empty table nothing is rendered, and the previous screen stays as it
                    ' was.
                    If m_dtMain.Rows.Count <> 0 Then
                        m_rowIdx = m_dtMain.Rows.Count - 1
                    Else
                        Exit Sub
                    End If
            End Select

            'データ行
            Dim drMain As DataRow = m_dtMain.Rows(m_rowIdx)

            'ログフラグ
            Dim LogFl As MstDef.defLogFl = CType(drMain.Item("LOG_FL"), MstDef.defLogFl)
            ' A LOG_FL value matching none of the three cases leaves the label, its color and the
            ' column setup from the last render.
            Select Case LogFl
                Case MstDef.defLogFl.Add      '追加
                    '変更後
                    lblLogFl.Text = "新規"
                    lblLogFl.ForeColor = Color.Blue
                    ' A new registration has no before and after pair, so only one value column is
                    ' shown.
                    spd1_Sheet1.Columns(enmCol.AftVal).Visible = False
                    spd1_Sheet1.Columns(enmCol.MainVal).Label = "新規登録"

                Case MstDef.defLogFl.UpdBefore      '変更
                    '変更前
                    lblLogFl.Text = "変更"
                    lblLogFl.ForeColor = Color.Green
                    spd1_Sheet1.Columns(enmCol.AftVal).Visible = True
                    spd1_Sheet1.Columns(enmCol.MainVal).Label = "変更前"

                Case MstDef.defLogFl.Del      '削除
                    '変更前
                    lblLogFl.Text = "削除"
                    lblLogFl.ForeColor = Color.Red
                    spd1_Sheet1.Columns(enmCol.AftVal).Visible = False
                    spd1_Sheet1.Columns(enmCol.MainVal).Label = "削除内容"
            End Select


            '変更後レコード（更新時）
            Dim drSubA As DataRow = Nothing
            ' Decided by the label text set above, not by LogFl, so these literals must match the
            ' ones assigned in the Select.
            If lblLogFl.Text = "変更" Then
                ' The after-image is the first m_dtSub row whose CNTER equals this row's
                ' NEW_CNTER; when none matches, drSubA stays Nothing and the AftVal cells are not
                ' rewritten.
                Dim drs As DataRow() = m_dtSub.Select("CNTER = " & CInt(drMain.Item("NEW_CNTER")))
                If drs.Length > 0 Then
                    drSubA = drs(0)
                End If
            End If

            '1行前レコード（更新準備、削除時）
            Dim drSubB As DataRow = Nothing
            ' The baseline for highlighting main values is the previous history row; when that row
            ' is an update, its after-image from m_dtSub replaces it, so the comparison is against
            ' the state left by that earlier change. New-registration rows and the first row have
            ' no baseline.
            If m_rowIdx <> 0 AndAlso (lblLogFl.Text = "変更" Or lblLogFl.Text = "削除") Then
                drSubB = m_dtMain.Rows(m_rowIdx - 1)
                Select Case CType(drSubB.Item("LOG_FL"), MstDef.defLogFl)
                    Case MstDef.defLogFl.UpdBefore   '更新準備
                        Dim drs As DataRow() = m_dtSub.Select("CNTER = " & CInt(drSubB.Item("NEW_CNTER")))
                        If drs.Length > 0 Then
                            drSubB = drs(0)
                        End If
                End Select
            End If

            'グリッド表示
            With spd1_Sheet1
                Dim strField As String = ""
                ' Every sheet row is filled from the column named in its hidden FieldNm cell, so
                ' each such name must exist in the DataRow or Item throws.
                For i As Integer = 0 To .RowCount - 1
                    strField = .Cells(i, enmCol.FieldNm).Text
                    .Cells(i, enmCol.MainVal).Text = drMain.Item(strField).ToString
                    ' These two code fields are shown with a name appended, as "123 (name)";
                    ' comparisons below use only the raw code, so a change in the name alone is
                    ' not highlighted.
                    If strField = "EIG_TNT_CD" Then
                        '営業担当
                        .Cells(i, enmCol.MainVal).Text = drMain.Item(strField).ToString & " (" & drMain.Item("EIG_TNT_NM").ToString & ")"
                    ElseIf strField = "SOUSAI_TOKSK_CD" Then
                        '相殺得意先
                        .Cells(i, enmCol.MainVal).Text = drMain.Item(strField).ToString & " (" & drMain.Item("TOKSK_RM").ToString & ")"
                    Else
                        .Cells(i, enmCol.MainVal).Text = drMain.Item(strField).ToString
                    End If

                    If Not drSubA Is Nothing Then
                        If strField = "EIG_TNT_CD" Then
                            '営業担当
                            .Cells(i, enmCol.AftVal).Text = drSubA.Item(strField).ToString & " (" & drSubA.Item("EIG_TNT_NM").ToString & ")"
                        ElseIf strField = "SOUSAI_TOKSK_CD" Then
                            '相殺得意先
                            .Cells(i, enmCol.AftVal).Text = drSubA.Item(strField).ToString & " (" & drSubA.Item("TOKSK_RM").ToString & ")"
                        Else
                            .Cells(i, enmCol.AftVal).Text = drSubA.Item(strField).ToString
                        End If
                        ' A differing after value is drawn red on MistyRose, e.g. main "10" and
                        ' after "12"; equal values are reset to black on white.
                        If drMain.Item(strField).ToString <> drSubA.Item(strField).ToString Then
                            .Cells(i, enmCol.AftVal).BackColor = Color.MistyRose
                            .Cells(i, enmCol.AftVal).ForeColor = Color.Red
                        Else
                            .Cells(i, enmCol.AftVal).BackColor = Color.White
                            .Cells(i, enmCol.AftVal).ForeColor = Color.Black
                        End If
                    End If

                    If Not drSubB Is Nothing Then
                        ' Values that differ from the baseline are drawn blue on LightCyan;
                        ' without a baseline every cell is reset to black on white.
                        If drMain.Item(strField).ToString <> drSubB.Item(strField).ToString Then
                            .Cells(i, enmCol.MainVal).BackColor = Color.LightCyan
                            .Cells(i, enmCol.MainVal).ForeColor = Color.Blue
                        Else
                            .Cells(i, enmCol.MainVal).BackColor = Color.White
                            .Cells(i, enmCol.MainVal).ForeColor = Color.Black
                        End If
                    Else
                        .Cells(i, enmCol.MainVal).BackColor = Color.White
                        .Cells(i, enmCol.MainVal).ForeColor = Color.Black
                    End If
                Next
            End With

            'ヘッダー表示
            lblCounter.Text = String.Format("{0,3}", m_rowIdx + 1) & "/" & String.Format("{0,3}", m_dtMain.Rows.Count)
            ' When LOG_FL equals 1 the inputter and time come from the after-image drSubA; in
            ' other cases they come from the main row.
            If CInt(drMain.Item("LOG_FL")) = 1 Then
                lblInpman.Text = drSubA.Item("INP_NM").ToString
                ' Invariant formatting keeps the "/" and ":" separators fixed whatever the user's
                ' culture.
                txtUpdTime.Text = CDate(drSubA.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            Else
                lblInpman.Text = drMain.Item("INP_NM").ToString
                txtUpdTime.Text = CDate(drMain.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            End If


            ' The counter above pads both numbers to three places, e.g. m_rowIdx 2 of 10 rows
            ' gives "  3/ 10"; with a single row both buttons end disabled.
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

            ' Reached only after a full render, so an exception leaves the grid's visibility
            ' unchanged.
            SubChangeMode(MyMode.Show)
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strEM = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strEM <> "" Then
                MessageBox.Show(strEM, "仕入先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Focus goes to the grid after a shown row; otherwise it goes back to txtCd with its
            ' text selected.
            If spd1.Visible = True Then
                Me.ActiveControl = spd1
            Else
                Me.ActiveControl = txtCd
                txtCd.SelectAll()
            End If
        End Try

    End Sub


    Private Sub txtCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCd.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Marks Enter as handled; with an empty code Enter does nothing, unlike the display
            ' button, which opens the lookup.
            e.Handled = True
            If txtCd.Text <> "" Then
                '明細表示
                ShowData()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks txtCd.Text rather than the Cd argument before showing data.
    ''' </summary>
    Private Sub txtCd_SansyoSelected(ByRef sender As Object, Cd As String) Handles txtCd.SansyoSelected
        If txtCd.Text <> "" Then
            '明細表示
            ShowData()
        End If
    End Sub

    '==================================================
    '次レコードボタン
    '==================================================
    Private Sub btnAfter_Click(sender As Object, e As EventArgs) Handles btnAfter.Click
        ' MoveRecord disables this button when the last row is reached.
        MoveRecord(enmRec.NextRec)
    End Sub

    '==================================================
    '前レコードボタン
    '==================================================
    Private Sub btnPrev_Click(sender As Object, e As EventArgs) Handles btnPrev.Click
        ' MoveRecord disables this button when the first row is reached.
        MoveRecord(enmRec.PrevRec)
    End Sub
End Class
