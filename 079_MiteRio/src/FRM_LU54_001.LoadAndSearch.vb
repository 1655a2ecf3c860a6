' Code-behind for a form that gathers "relay" rows for a chosen base slip type (the four radio
' buttons) and shows them in a FarPoint Spread grid. Load records the running program, sets
' shortcuts and enters Init mode. Searching can start from the button or F1. It validates the
' inputs with FncErrCheck, then runs GetDenData. GetDenData fills the shared m_ds DataSet and the
' m_Joken conditions while a progress form (m_frmSyori) offers cancel between stages, and
' ShowData_Meisai then renders the result. Each routine signals failure with a negative return and
' shows its own message, so callers only exit and don't display it again.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread

Partial Public Class FRM_LU54_001
    Inherits FRM_COM01_001

#Region " Spread定型処理 "
#End Region

#Region " Form処理 "
#Region " Formイベント "
    ''' <summary>
    ''' Runs once on form load. Any failure shows a message and switches to InitErr mode instead of
    ''' Init.
    ''' </summary>
    Private Sub FRM_LU54_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strErrmsg As String = ""

        ' Exit Try skips shortcut and mode setup. The Finally only reacts when strErrmsg is
        ' non-empty, so a failed call that leaves it empty shows nothing and sets no mode.
        Try
            ' --- 起動中PGを更新 ---
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strErrmsg) < 0 Then
                Exit Try
            End If

            ' --- ShortCutキーを設定 ---
            SetShortcuts(Me, GcShortcut1, Nothing, True)

            ' --- モード設定 ---
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            ' A new StackTrace's frame 0 is this method, so the message names the class and method
            ' where the exception was caught, not where it was thrown. Every routine in this class
            ' uses the same pattern.
            Dim tr As New StackTrace
            strErrmsg = ex.Message & vbNewLine & vbNewLine & tr.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & tr.GetFrame(0).GetMethod.Name
        Finally
            If strErrmsg <> "" Then
                ' The same constant serves as the caption for every message box in this class.
                MessageBox.Show(strErrmsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' InitErr mode is entered only when a message was produced, whether from the Catch
                ' or from FK01_UpdateActivePG filling strErrmsg.
                SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Logs the close, then saves window state and geometry under a section named after the form,
    ''' so the next launch can restore them.
    ''' </summary>
    Private Sub FRM_LU54_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' ***** 終了処理 *****
        ' 操作ログ書き込み
        FK01_WriteOpeLog("終了", "")
        ' --- ウィンドウ状態をiniファイルに書き込む ---
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        ' Values are stored as text via CStr. WindowState is written as its numeric enum value.
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
        ' Called after the five Com05_IniSet writes so they are already in place when it runs.
        WriteIni()
    End Sub

    ''' <summary>
    ''' While a drop-down of a custom control is open, every key is left to that control, so Enter
    ''' and F1 don't trigger form actions.
    ''' </summary>
    Private Sub FRM_LU54_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Even when enabled the form ignores keys, so F1 can't start a second search while
        ' btnSearch_Click has disabled it.
        If Not GetCustomControlIsDroppedDown(Me.ActiveControl) Then
            If Me.Enabled Then
                ' フォーム
                Select Case e.KeyCode
                    ' Enter acts like Tab only on cboJigyou. Every other control gets default
                    ' Enter handling.
                    Case Keys.Enter
                        ' Tabキー処理
                        Select Case Me.ActiveControl.Name
                            Case "cboJigyou"
                                e.Handled = True
                                ' The arguments mean forward order, tab stops only, nested
                                ' controls included, and wrap to the first control after the last.
                                Me.SelectNextControl(cboJigyou, True, True, True, True)
                            Case Else

                        End Select
                    Case Keys.F1
                        e.Handled = True
                        ' Passes Nothing for sender and e. btnSearch_Click doesn't read either, so
                        ' this matches a real click.
                        btnSearch_Click(Nothing, Nothing)
                    Case Else

                End Select
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Returns 0 only when every step succeeds, otherwise -255. Any failing AddNamedStyle call
    ''' stops the setup before the column formatting.
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        Dim strErrmsg As String = ""
        Dim RtnSts As Integer = -255

        Try
            spdMain.TabStripPolicy = TabStripPolicy.Always
            ' --- 扱うシートのタブの位置指定 ---
            spdMain.TabStripPlacement = TabStripPlacement.Top
            ' --- フォーカスインヂゲータ表示 ---
            SetFocusIndicator(spdMain)
            ' --- 日本語入力可のShift-Enter対応 ---
            ChangeInputmap(spdMain)

            ' The range 0 To 0 covers only sheet 0.
            For i As Integer = 0 To 0
                ' --- セル参照方法 R1C1形式 ---
                spdMain.Sheets(i).ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
                ' --- シート保護（操作モード）ノーマルモード
                spdMain.Sheets(i).OperationMode = OperationMode.Normal
                ' --- 行見出し非表示
                spdMain.Sheets(i).RowHeader.Visible = False
            Next

            ' --- Spread定型書式をスタイル設定に追加 ---
            ' *** 文字列系
            If AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, strErrmsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then
                ' strErrmsg is passed to the helper, and whatever it leaves there is shown by the
                ' Finally below.
                Exit Try
            End If
            If AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_RIGHT, strErrmsg, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> 0 Then
                Exit Try
            End If
            ' *** 数量用
            If AddNamedStyle_Currency(spdMain, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, -9999999.0, 9999999.0, True, strErrmsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then
                Exit Try
            End If
            ' *** 単価用
            If AddNamedStyle_Currency(spdMain, C_STYLENAME_TANKA, gKetaTANKA_SYOSU_DISP, -999999999.0, 999999999.0, True, strErrmsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then
                Exit Try
            End If
            ' *** 金額用
            If AddNamedStyle_Currency(spdMain, C_STYLENAME_KIN, 0, -99999999999999.0, 99999999999999.0, True, strErrmsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then
                Exit Try
            End If

            With spdMain.Sheets(0)
                ' Headers of columns 10 through 45 are tinted. That is 36 columns, i.e. four
                ' blocks of nine starting at 10, 19, 28 and 37.
                For i As Integer = 10 To 45
                    .ColumnHeader.Columns(i).BackColor = gcolorLightBlue
                Next
                .Columns(0).Visible = False
                .Columns(1).Visible = False
                ' The first column of each nine-column block (10, 19, 28, 37) is hidden, along
                ' with columns 0 and 1.
                .Columns(10).Visible = False
                .Columns(19).Visible = False
                .Columns(28).Visible = False
                .Columns(37).Visible = False
            End With
            RtnSts = 0
        Catch ex As Exception
            Dim tr As New StackTrace
            strErrmsg = ex.Message & vbNewLine & vbNewLine & tr.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & tr.GetFrame(0).GetMethod.Name
        Finally
            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return RtnSts
    End Function


#Region " 実行ボタン押下 "
    ''' <summary>
    ''' The form is disabled for the whole run, so clicks and keys can't re-enter while
    ''' Application.DoEvents lets the progress form respond.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Dim strErrmsg As String = ""

        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' ***** 入力チェック *****
            If FncErrCheck() < 0 Then
                ' FncErrCheck has already shown its message, and strErrmsg here is still empty, so
                ' the Finally just re-enables the form.
                Exit Try
            End If

            ' Select Case True runs the first branch whose radio is checked. The log line names
            ' the chosen slip kind with both ranges as typed.
            Select Case True
                Case radJyu.Checked
                    FK01_WriteOpeLog("集計", radJyu.Text & ", 受注No: " & txtDenNoFr.Text & " ～ " & txtDenNoTo.Text & ", 受注日: " & txtDenYmdFr.Text & " ～ " & txtDenYmdTo.Text)
                Case radUri.Checked
                    FK01_WriteOpeLog("集計", radUri.Text & ", 売上No: " & txtDenNoFr.Text & " ～ " & txtDenNoTo.Text & ", 売上日: " & txtDenYmdFr.Text & " ～ " & txtDenYmdTo.Text)
                Case radHtu.Checked
                    FK01_WriteOpeLog("集計", radHtu.Text & ", 発注No: " & txtDenNoFr.Text & " ～ " & txtDenNoTo.Text & ", 発注日: " & txtDenYmdFr.Text & " ～ " & txtDenYmdTo.Text)
                Case radSir.Checked
                    FK01_WriteOpeLog("集計", radSir.Text & ", 仕入No: " & txtDenNoFr.Text & " ～ " & txtDenNoTo.Text & ", 仕入日: " & txtDenYmdFr.Text & " ～ " & txtDenYmdTo.Text)
            End Select

            ' --- 表示クリア ---
            spdMain.Visible = False
            ' The grid is hidden and emptied before fetching, so an aborted or empty search leaves
            ' no earlier results on screen.
            spdMain.ActiveSheet.RowCount = 0
            ' --- メッセージ画面オープン ---
            m_frmSyori = New FRM_COM09_001(Me, True, "基準伝票データ取得中", "リレーデータ取得中", "データ表示中")
            ' Creates the progress form with three stage captions. Later CountUp calls advance it
            ' and CancelClicked reports the user's cancel.
            m_frmSyori.SetBarValue(1, 0, 0)

            ' ***** データ取得 *****
            If GetDenData() < 0 Then
                ' GetDenData shows its own error or cancel message, so nothing more is reported
                ' here.
                Exit Try
            End If
            ' A TAISYO table with no rows ends the run with a zero-results message, and the grid
            ' stays hidden.
            If m_ds.Tables("TAISYO").Rows.Count = 0 Then
                strErrmsg = "集計結果は０件でした。"
                Exit Try
            Else
                If m_ds.Tables("TAISYO").Rows.Count = 0 And m_ds.Tables("RELAY").Rows.Count = 0 Then
                    strErrmsg = "集計結果は０件でした。"
                    Exit Try
                Else
                    ' ***** データ表示（明細） *****
                    m_frmSyori.SetBarValue(1, 0, 0)
                    ' ShowData_Meisai fills the grid from m_ds. A negative result skips making the
                    ' grid visible.
                    If ShowData_Meisai() < 0 Then
                        Exit Try
                    End If

                    spdMain.Visible = True

                    m_frmSyori.CountUp(3)
                    ' DoEvents lets the progress form handle a cancel click before CancelClicked
                    ' is read. If cancel was clicked, the filled grid is already visible.
                    Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        strErrmsg = "処理を中止しました。"
                        Exit Try
                    End If

                    ' Making (0,1) active and scrolling it to the top-left resets the scroll
                    ' position. Moving back to (0,0) with Nearest then leaves the view where it
                    ' is.
                    Me.spdMain.ActiveSheet.SetActiveCell(0, 1)
                    Me.spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
                    Me.spdMain.ActiveSheet.SetActiveCell(0, 0)
                    Me.spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

                End If
            End If
            ' --- メッセージ画面クローズ ---
            FK01_FncToTopGamen(Me.Handle, strErrmsg)
            ' Clearing m_frmSyori on the success path stops the Finally from closing it a second
            ' time.
            m_frmSyori.Close()
            m_frmSyori = Nothing

            ' フォームの制御を戻す
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            ' Hyoji mode is set only on this success path. Early exits leave the mode unchanged.
            SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim tr As New StackTrace
            strErrmsg = ex.Message & vbNewLine & vbNewLine & tr.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & tr.GetFrame(0).GetMethod.Name
        Finally
            ' Cleanup for every early exit or exception: close the progress form if still open,
            ' and ignore any error from closing so the form is still re-enabled and the message
            ' still shown.
            Try
                If m_frmSyori IsNot Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            ' フォームの制御を戻す
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region " チェック処理 "
    ''' <summary>
    ''' Returns 0 when the inputs are valid, otherwise -255. It shows its own message and moves
    ''' focus to the offending control.
    ''' </summary>
    Private Function FncErrCheck() As Integer
        Dim strErrmsg As String = ""
        Dim RtnSts As Integer = -255

        Try

            ' At least one relay checkbox must be ticked. The checkbox matching the chosen base
            ' kind counts here, even though GetDenData never fetches it.
            If Not chkJyu.Checked And Not chkUri.Checked And Not chkHtu.Checked And Not chkSir.Checked Then
                Me.ActiveControl = chkJyu
                strErrmsg = "リレー表示はどれか１つ以上チェックを付けてください"
                Exit Try
            End If

            ' *** データ出力範囲の大小チェック ***
            If Trim(txtDenNoFr.Text) <> "" And Trim(txtDenNoTo.Text) <> "" Then
                Select Case True
                    Case radJyu.Checked
                        ' Order slip numbers are right-aligned to width 9 so the string comparison
                        ' acts numerically. For example, "12" becomes "       12" and "100"
                        ' becomes "      100", and since a space sorts before digits, 12 < 100
                        ' holds, whereas comparing "12" with "100" would find it larger. Text
                        ' longer than 9 characters isn't cut.
                        If String.Format("{0, " & 9 & "}", txtDenNoFr.Text) > String.Format("{0, " & 9 & "}", txtDenNoTo.Text) Then
                            Me.ActiveControl = txtDenNoTo
                            strErrmsg = "伝票Noの範囲指定が不正です"
                            GoTo ErrExit
                        End If
                    Case radHtu.Checked
                        If String.Format("{0, " & 9 & "}", txtDenNoFr.Text) > String.Format("{0, " & 9 & "}", txtDenNoTo.Text) Then
                            Me.ActiveControl = txtDenNoTo
                            strErrmsg = "伝票Noの範囲指定が不正です"
                            GoTo ErrExit
                        End If
                    Case radUri.Checked, radSir.Checked
                        ' Sales and purchase numbers are trimmed and compared as plain strings.
                        ' GetDenData sends the same trimmed values to the query.
                        If txtDenNoFr.Text.Trim > txtDenNoTo.Text.Trim Then
                            Me.ActiveControl = txtDenNoTo
                            strErrmsg = "伝票Noの範囲指定が不正です"
                            GoTo ErrExit
                        End If
                End Select
            End If
            If Trim(txtDenYmdFr.Text) <> "" And Trim(txtDenYmdTo.Text) <> "" Then
                ' Dates are compared as untrimmed strings, which orders them correctly only when
                ' both use the same fixed-width format.
                If txtDenYmdFr.Text > txtDenYmdTo.Text Then
                    Me.ActiveControl = txtDenYmdTo
                    strErrmsg = "伝票日付の範囲指定が不正です"
                    GoTo ErrExit
                End If
            End If

            RtnSts = 0
            ' Exit Try on success skips the ErrExit block below.
            Exit Try

' Reached only through GoTo with RtnSts still -255. The message is shown here, then strErrmsg is
' cleared so the Finally doesn't show it again.
ErrExit:
            ' フォームの制御を戻す
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            MessageBox.Show(strErrmsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            strErrmsg = ""

        Catch ex As Exception
            Dim tr As New StackTrace
            strErrmsg = ex.Message & vbNewLine & vbNewLine & tr.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & tr.GetFrame(0).GetMethod.Name
        Finally
            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return RtnSts
    End Function
#End Region

#Region " データ取得 "
    ''' <summary>
    ''' Fills m_Joken from the inputs, rebuilds m_ds with the base slip table, and adds the relay
    ''' tables for the ticked kinds. It then merges them into a RELAY table. Returns 0 on success,
    ''' otherwise -255 after showing an error or cancel message.
    ''' </summary>
    Private Function GetDenData() As Integer
        Dim strErrmsg As String = ""
        Dim RtnSts As Integer = -255

        Try

            ' 抽出条件を取得
            Select Case True
                Case radJyu.Checked
                    m_Joken.Tyohyo = TaisyoSyu.Jyu
                    ' The same width-9 right alignment as FncErrCheck, so the query sees the
                    ' values that were validated.
                    m_Joken.DenNoFr = String.Format("{0, " & 9 & "}", txtDenNoFr.Text)
                    m_Joken.DenNoTo = String.Format("{0, " & 9 & "}", txtDenNoTo.Text)
                Case radUri.Checked
                    m_Joken.Tyohyo = TaisyoSyu.Uri
                    m_Joken.DenNoFr = txtDenNoFr.Text.Trim
                    m_Joken.DenNoTo = txtDenNoTo.Text.Trim
                Case radHtu.Checked
                    m_Joken.Tyohyo = TaisyoSyu.Htu
                    m_Joken.DenNoFr = String.Format("{0, " & 9 & "}", txtDenNoFr.Text)
                    m_Joken.DenNoTo = String.Format("{0, " & 9 & "}", txtDenNoTo.Text)
                Case radSir.Checked
                    m_Joken.Tyohyo = TaisyoSyu.Sir
                    m_Joken.DenNoFr = txtDenNoFr.Text.Trim
                    m_Joken.DenNoTo = txtDenNoTo.Text.Trim
            End Select
            m_Joken.DenYmdFr = txtDenYmdFr.Text.Trim
            m_Joken.DenYmdTo = txtDenYmdTo.Text.Trim
            m_Joken.TokskCd = txtTokskCd.Text
            m_Joken.SirskCd = txtSirskCd.Text
            m_Joken.HinCd = txtHinCd.Text
            ' If no business unit is selected, SelectedItem is Nothing and reading Tag throws,
            ' which is reported through the Catch.
            m_Joken.DenJigyouCd = CStr(cboJigyou.SelectedItem.Tag)


            ' The previous search's DataSet is disposed, so tables from the last run never mix
            ' with new ones.
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet

            ' *** 基準伝票一覧テーブル作成 ***
            If FncMakeKijunDenTbl(m_ds, strErrmsg) <> 0 Then
                Exit Try
            End If
            ' Each CountUp(1) marks a finished stage. The cancel check after it stops before the
            ' next fetch.
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                strErrmsg = "処理を中止しました。"
                Exit Try
            End If

            ' The base kind's own table is never fetched as a relay. With sales or order as the
            ' base, only order and purchase relays are fetched. With purchase as the base, order,
            ' sales and order-placement relays are fetched.
            Select Case m_Joken.Tyohyo
                Case TaisyoSyu.Jyu
                    If chkUri.Checked Then
                        If GetData_Uri(m_ds, strErrmsg) < 0 Then
                            Exit Try
                        End If
                    End If
                    If chkHtu.Checked Then
                        If GetData_Htu(m_ds, strErrmsg) < 0 Then
                            Exit Try
                        End If
                    End If
                    If chkSir.Checked Then
                        If GetData_Sir(m_ds, strErrmsg) < 0 Then
                            Exit Try
                        End If
                    End If
                Case TaisyoSyu.Uri
                    If chkJyu.Checked Then
                        If GetData_Jyu(m_ds, strErrmsg) < 0 Then
                            Exit Try
                        End If
                    End If
                    If chkSir.Checked Then
                        If GetData_Sir(m_ds, strErrmsg) < 0 Then
                            Exit Try
                        End If
                    End If
                Case TaisyoSyu.Htu
                    If chkJyu.Checked Then
                        If GetData_Jyu(m_ds, strErrmsg) < 0 Then
                            Exit Try
                        End If
                    End If
                    If chkSir.Checked Then
                        If GetData_Sir(m_ds, strErrmsg) < 0 Then
                            Exit Try
                        End If
                    End If
                Case TaisyoSyu.Sir
                    If chkJyu.Checked Then
                        If GetData_Jyu(m_ds, strErrmsg) < 0 Then
                            Exit Try
                        End If
                    End If
                    If chkUri.Checked Then
                        If GetData_Uri(m_ds, strErrmsg) < 0 Then
                            Exit Try
                        End If
                    End If
                    If chkHtu.Checked Then
                        If GetData_Htu(m_ds, strErrmsg) < 0 Then
                            Exit Try
                        End If
                    End If
            End Select


            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                strErrmsg = "処理を中止しました。"
                Exit Try
            End If

            ' --- リレー一覧作成 ---
            Dim dt As New DataTable
            ' RELAY uses one fixed column set for every kind. ImportRow matches columns by name,
            ' so source columns not listed here are dropped and listed columns missing from a
            ' source stay DBNull.
            dt.TableName = "RELAY"
            dt.Columns.Add("Kijun_DATA_NO", GetType(Decimal))
            dt.Columns.Add("Kijun_DEN_NO", GetType(String))
            dt.Columns.Add("Kijun_MEI_SEQ", GetType(Decimal))
            dt.Columns.Add("Kijun_LINE_NO", GetType(Decimal))
            dt.Columns.Add("DEN_BNR_CD", GetType(String))
            dt.Columns.Add("Relay_DATA_NO", GetType(Decimal))
            dt.Columns.Add("Relay_DEN_NO", GetType(String))
            dt.Columns.Add("Relay_LINE_NO", GetType(Decimal))
            dt.Columns.Add("Relay_DEN_YMD", GetType(String))
            dt.Columns.Add("Relay_TOKSIR_RM", GetType(String))
            dt.Columns.Add("Relay_HIN_NM1", GetType(String))
            dt.Columns.Add("Relay_TANKA", GetType(Decimal))
            dt.Columns.Add("Relay_KIN", GetType(Decimal))
            dt.Columns.Add("Relay_SUR", GetType(Decimal))

            ' Tables that weren't fetched don't exist in m_ds and are skipped. Rows are appended
            ' in the order JYU, URI, HTU, SIR.
            If m_ds.Tables("JYU") IsNot Nothing Then
                For i As Integer = 0 To m_ds.Tables("JYU").Rows.Count - 1
                    dt.ImportRow(m_ds.Tables("JYU").Rows(i))
                Next
            End If
            If m_ds.Tables("URI") IsNot Nothing Then
                For i As Integer = 0 To m_ds.Tables("URI").Rows.Count - 1
                    dt.ImportRow(m_ds.Tables("URI").Rows(i))
                Next
            End If
            If m_ds.Tables("HTU") IsNot Nothing Then
                For i As Integer = 0 To m_ds.Tables("HTU").Rows.Count - 1
                    dt.ImportRow(m_ds.Tables("HTU").Rows(i))
                Next
            End If
            If m_ds.Tables("SIR") IsNot Nothing Then
                For i As Integer = 0 To m_ds.Tables("SIR").Rows.Count - 1
                    dt.ImportRow(m_ds.Tables("SIR").Rows(i))
                Next
            End If
            ' Added even when empty. btnSearch_Click reads Tables("RELAY") after a successful
            ' return.
            m_ds.Tables.Add(dt)


            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                strErrmsg = "処理を中止しました。"
                Exit Try
            End If
            ' Reached only after the final cancel check. A cancel at any stage leaves RtnSts at
            ' -255 and m_ds partly built.
            RtnSts = 0

        Catch ex As Exception
            Dim tr As New StackTrace
            strErrmsg = ex.Message & vbNewLine & vbNewLine & tr.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & tr.GetFrame(0).GetMethod.Name
        Finally
            If strErrmsg <> "" Then
                MessageBox.Show(strErrmsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return RtnSts
    End Function

#End Region

#End Region

End Class
