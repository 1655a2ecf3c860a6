' Runs the search list screen: a search validates the conditions, loads matching
' billing-destination rows into gdtFK26_Seqsk, and fills the spdBody grid with them. When web
' report linking is on, it keeps only rows whose web report user resolves. Search conditions pass
' from the screen into MDL_DL18_Main.m_Joken and then into gusrFK26_Joken before
' FK26_GetData_Seqsk reads the data. Grid rows are filled in the same order as gdtFK26_Seqsk, so
' the F6 preview and F7 upload map selected grid rows straight back to data rows. A shared
' progress form in MDL_DL18_Main.m_frmSyori is created when needed, advanced per step, checked for
' cancel, and closed and set to Nothing by the search and upload handlers. Errors are collected in
' wkMsg and shown in one message box from Finally; functions return -255 on failure and 0 on
' success.
Imports System.IO
Imports FarPoint.Win.Spread

Partial Public Class FRM_DL18_001
    Inherits FRM_COM01_001

    '---------------------------------------------------------------
    '   定数定義（Const）
    '---------------------------------------------------------------

    '---------------------------------------------------------------
    '   列挙体（Enum）
    '---------------------------------------------------------------

    '----------------------------------------------------------------------------------------------------
    '   変数宣言（Member）
    '----------------------------------------------------------------------------------------------------

    '----------------------------------------------------------------------------------------------------------------------------
    '   ボタン処理
    '----------------------------------------------------------------------------------------------------------------------------
    '---------------------------------------------------------------
    '   ボタン押下時処理
    '---------------------------------------------------------------
    Private Sub btnSyosai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSyosai.Click
        ' Opens the FRM_DL18_002 condition dialog modally. Only when it closes with OK is the
        ' search rerun through btnSearch_Click with Nothing arguments, so conditions changed in
        ' the dialog take effect at once. The dialog is disposed in Finally on every path.
        Dim wkMsg As String = ""
        Dim objForm As FRM_DL18_002 = Nothing

        Try
            objForm = New FRM_DL18_002
            If objForm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                '検索ボタン動作
                btnSearch_Click(Nothing, Nothing)
            Else
                '処理なし
            End If

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message ends with the
            ' declaring type and method name below the exception text.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            wkMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
            ' Puts the form back into a usable state after an error, with the normal cursor.
            Me.Enabled = True
            Cursor = System.Windows.Forms.Cursors.Default
        Finally
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If objForm IsNot Nothing Then
                objForm.Dispose()
                objForm = Nothing
            End If
        End Try
    End Sub

    '---------------------------------------------------------------
    '   ボタン押下時処理
    '---------------------------------------------------------------
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        ' Search pipeline: validate, log, read into gdtFK26_Seqsk, optionally filter by web report
        ' user, fill the grid, then switch to display mode. Every Exit Sub still runs Finally,
        ' which closes the progress form, re-enables the form and shows wkMsg if it is set.
        Dim wkMsg As String = ""
        Dim iRet As Integer
        Dim sState As String

        Try

            ' The form stays disabled and the preview and print keys stay unusable until the
            ' search completes. The result panel and grid are hidden so that a failed or empty
            ' search leaves no earlier results on view.
            Me.Enabled = False
            Cursor = System.Windows.Forms.Cursors.WaitCursor
            SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)           'プレビュー
            SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)          '一括印刷

            Panel2.Visible = False
            spdBody.Visible = False

            '入力チェック
            iRet = FncErrCheck()
            ' FncErrCheck has already shown its own message, so nothing is added to wkMsg here.
            If iRet < 0 Then
                Exit Sub
            End If

            '発行区分
            Select Case True
                ' Select Case True takes the first checked radio button; if neither issued nor all
                ' is checked, the label falls back to unissued. The label is used only for the
                ' operation log.
                Case rdoHakkoAlready.Checked
                    sState = "発行済"
                Case rdoHakkoAll.Checked
                    sState = "全て"
                Case Else
                    sState = "未発行"
            End Select

            ' Logs the conditions as typed before any reading, so the entry is written even if the
            ' read later fails or is cancelled.
            FK01_WriteOpeLog("検索", _
                             "発行区分: " & sState & _
                             ", 締切日: " & txtSimeDate.Text & _
                             ", 請求先コード: " & txtSeqskCdFr.Text.Trim & _
                             ", 事業所コード: " & cboJigyou.Text)

            ' Reuses an open progress form if one exists; a new one is given the two stage
            ' captions for reading and for displaying.
            If MDL_DL18_Main.m_frmSyori Is Nothing Then
                MDL_DL18_Main.m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ表示中"})
                MDL_DL18_Main.m_frmSyori.SetBarValue(1, 0, 0)
            End If

            'DB読込
            iRet = ReadData()
            If iRet < 0 Then
                Exit Sub
            End If

            ' Only when the web report option is Ari and the linked-only box is checked. The rows
            ' are copied out, the shared table is emptied, and each row is re-imported only if
            ' GetWRUser succeeds for its WR_USER_NAME.
            If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari AndAlso chkWRRenkei.Checked = True Then
                Dim dt As DataTable
                Dim iRead As Integer
                ' Copy keeps both rows and schema, so clearing gdtFK26_Seqsk afterwards does not
                ' lose the source rows, and ImportRow can put them back with the same columns.
                dt = gdtFK26_Seqsk.Copy()

                gdtFK26_Seqsk.Clear()

                ' A nonzero result ends the search, and Finally shows whatever message the
                ' connection call left in wkMsg.
                iRet = ConnectToWebReportDB(wkMsg)
                If iRet <> 0 Then
                    Exit Sub
                End If

                For iRead = 0 To dt.Rows.Count - 1
                    iRet = GetWRUser(dt.Rows(iRead).Item("WR_USER_NAME"), wkMsg)
                    ' A lookup that returns Com01Err.Inv drops only this row; any other negative
                    ' result stops the whole search with the message GetWRUser left in wkMsg.
                    If iRet = Com01Def.Com01Err.Inv Then
                        ' Jumps to the label just before Next, so the row is not imported and the
                        ' loop moves on to the next one.
                        GoTo NexkRow
                    End If
                    If iRet < 0 Then
                        Exit Sub
                    End If
                    gdtFK26_Seqsk.ImportRow(dt.Rows(iRead))
NexkRow:
                Next
            End If

            ' Empty result: the message is shown from Finally, and focus returns to the issue-type
            ' radio button that was checked, using the same fallback to unissued as above. The
            ' grid and panel stay hidden.
            If gdtFK26_Seqsk.Rows.Count < 1 Then
                wkMsg = "集計結果は０件でした。"
                Select Case True
                    Case rdoHakkoAlready.Checked
                        Me.ActiveControl = rdoHakkoAlready
                    Case rdoHakkoAll.Checked
                        Me.ActiveControl = rdoHakkoAll
                    Case Else
                        Me.ActiveControl = rdoHakkoYet
                End Select
                Exit Sub
            End If

            If (gdtFK26_Seqsk.Rows.Count <> 0) Then

                ' The display stage is passed the row count, which matches the one CountUp(1) per
                ' row that ShowData makes.
                If MDL_DL18_Main.m_frmSyori IsNot Nothing Then
                    MDL_DL18_Main.m_frmSyori.SetBarValue(gdtFK26_Seqsk.Rows.Count, 0, 0)
                End If

                ' ShowData fills spdBody_Sheet1 in the same order as gdtFK26_Seqsk. A negative
                ' result means it was cancelled or failed and has already shown its own message.
                iRet = ShowData()                                                                           'データセット・レポート処理
                If iRet < 0 Then
                    Exit Sub
                End If

                spdBody.Visible = True

                ' Making column 1 active with top-left alignment scrolls the grid to its top-left
                ' corner. Moving the active cell back to (0, 0) with Nearest then leaves the
                ' cursor on the first cell without further scrolling.
                spdBody.ActiveSheet.SetActiveCell(0, 1)
                spdBody.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                spdBody.ActiveSheet.SetActiveCell(0, 0)
                spdBody.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            End If

            ' The progress form is closed before rows are selected, so the Finally block finds it
            ' Nothing and skips a second close.
            If MDL_DL18_Main.m_frmSyori IsNot Nothing Then
                FK01_FncToTopGamen(Handle, wkMsg)
                MDL_DL18_Main.m_frmSyori.Close()
                MDL_DL18_Main.m_frmSyori = Nothing
            End If

            ' For an unissued-only search, every row is selected through btnAllChoose_Click.
            ' Otherwise only row 0 is selected, spanning 11 columns from column 0; this is the row
            ' F6 and F7 act on if the user changes nothing.
            If rdoHakkoYet.Checked Then
                btnAllChoose_Click(Nothing, Nothing)
            Else
                spdBody.ActiveSheet.AddSelection(0, 0, 1, 11)
            End If
            Me.Enabled = True
            Cursor = Cursors.Default

            ' Display mode enables the preview, search, select, CSV and print keys, and also
            ' upload when the web report option is Ari.
            SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            wkMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            ' Closing runs in its own Try so that a failure here cannot stop the form from being
            ' re-enabled or the message from being shown.
            Try
                If MDL_DL18_Main.m_frmSyori IsNot Nothing Then
                    FK01_FncToTopGamen(Handle, "")
                    MDL_DL18_Main.m_frmSyori.Close()
                    MDL_DL18_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Me.Enabled = True
            Cursor = Cursors.Default
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub


    '---------------------------------------------------------------------------------------------------------
    '   メソッド
    '  |処理｜ FncErrCheck・・・入力チェック
    '---------------------------------------------------------------------------------------------------------
    Private Function FncErrCheck() As Integer
        ' Checks run in a fixed order and stop at the first failure, moving focus to that control.
        ' They require a closing date, an issue date when m_Joken.injiHakkoYmd calls for one, and
        ' at least one of the original and copy output boxes checked. Returns 0 when all pass,
        ' otherwise -255.
        Dim wkMsg As String = ""
        Dim iRet As Integer = -255


        Try

            '締切日年月日
            If txtSimeDate.Text.Trim() = "" Then
                wkMsg = "締切日を入力してください"
                txtSimeDate.Focus()

                '発行日付必須入力チェック
            ElseIf MDL_DL18_Main.m_Joken.injiHakkoYmd = True AndAlso txtHakkoYmd.Text.Trim = "" Then
                wkMsg = "発行日を入力してください"
                txtHakkoYmd.Focus()

                'フレーム(出力対象)のいずれかはチェックをONにしてください
            ElseIf chkInsatuOn_Sei.Checked = False And chkInsatuOn_Hikae.Checked = False Then
                wkMsg = "出力チェックは正、控のどちらか1つは必ずチェックをONにしてください"
                chkInsatuOn_Sei.Focus()

            Else
                ' Exit Try skips the message below and goes straight to Finally with wkMsg still
                ' empty.
                iRet = 0
                Exit Try
            End If

            ' The caller disabled the form and set a wait cursor, so both are restored before the
            ' message box. wkMsg is then cleared so Finally does not show the same text twice.
            Me.Enabled = True
            Cursor = System.Windows.Forms.Cursors.Default
            MessageBox.Show(wkMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            wkMsg = ""

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            wkMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return iRet
    End Function

    '---------------------------------------------------------------------------------------------------------
    '   メソッド
    '  |処理｜ ReadData・・・データ読み込み
    '---------------------------------------------------------------------------------------------------------
    Private Function ReadData() As Integer
        ' Copies the screen conditions into MDL_DL18_Main.m_Joken, then into a freshly initialised
        ' gusrFK26_Joken, and calls FK26_GetData_Seqsk, which fills gdtFK26_Seqsk for the caller.
        ' Returns 0 on success and -255 on a read failure, a cancel or an exception.
        Dim wkMsg As String = ""
        Dim iRet As Integer = -255

        Try

            ' Slashes are removed, so a date entered as yyyy/mm/dd is stored as yyyymmdd; the
            ' issue date below is handled the same way.
            MDL_DL18_Main.m_Joken.SimeYmd = txtSimeDate.Text.Replace("/", "")
            MDL_DL18_Main.m_Joken.onlyPreSime = chkOnlyPreSimeToksk.Checked

            '発行区分
            Select Case True
                ' If no issue-type button is checked, HakkoKbn keeps whatever value it already
                ' held.
                Case rdoHakkoAll.Checked
                    MDL_DL18_Main.m_Joken.HakkoKbn = enmFk26HakkoKbn.All

                Case rdoHakkoYet.Checked
                    MDL_DL18_Main.m_Joken.HakkoKbn = enmFk26HakkoKbn.Yet

                Case rdoHakkoAlready.Checked
                    MDL_DL18_Main.m_Joken.HakkoKbn = enmFk26HakkoKbn.Already

            End Select


            MDL_DL18_Main.m_Joken.HakkoYmd = txtHakkoYmd.Text.Replace("/", "")

            ' Sort order and office code come from the Tag of the selected combo items, not from
            ' their displayed text.
            MDL_DL18_Main.m_Joken.Sort = CType(cboSort.SelectedItem.Tag, enmSort)
            MDL_DL18_Main.m_Joken.SeqskCd = txtSeqskCdFr.Text.Trim
            MDL_DL18_Main.m_Joken.JigyouCd = CType(cboJigyou.SelectedItem.Tag, String).Trim
            MDL_DL18_Main.m_Joken.WRRenkeiOnly = chkWRRenkei.Checked

            If MDL_DL18_Main.m_frmSyori IsNot Nothing Then
                MDL_DL18_Main.m_frmSyori.SetBarValue(1, 0, 0)
            End If

            ' Initialize runs first so that no condition from an earlier search survives in the
            ' shared structure before the fields below are set.
            gusrFK26_Joken.Initialize()
            gusrFK26_Joken.PgId = "DL18"
            gusrFK26_Joken.SimeYmd = MDL_DL18_Main.m_Joken.SimeYmd
            gusrFK26_Joken.onlyPreSime = MDL_DL18_Main.m_Joken.onlyPreSime
            gusrFK26_Joken.WRRenkeiOnly = MDL_DL18_Main.m_Joken.WRRenkeiOnly
            gusrFK26_Joken.HakkoKbn = MDL_DL18_Main.m_Joken.HakkoKbn
            ' gokeiUriOnly, FuyoFukumu, Jogai, TokskBnrCd1 and TikuCd are not read from this
            ' screen here; they pass on whatever m_Joken already holds.
            gusrFK26_Joken.gokeiUriOnly = MDL_DL18_Main.m_Joken.gokeiUriOnly  '集計フラグ
            gusrFK26_Joken.FuyoFukumu = MDL_DL18_Main.m_Joken.FuyoFukumu
            gusrFK26_Joken.Jogai = MDL_DL18_Main.m_Joken.Jogai

            ' The same code is used as both the start and the end, so the range covers a single
            ' billing-destination code.
            gusrFK26_Joken.SeqskCdFr = MDL_DL18_Main.m_Joken.SeqskCd
            gusrFK26_Joken.SeqskCdTo = MDL_DL18_Main.m_Joken.SeqskCd
            gusrFK26_Joken.TokskBnrCd1 = MDL_DL18_Main.m_Joken.TokskBnrCd1
            gusrFK26_Joken.TikuCd = MDL_DL18_Main.m_Joken.TikuCd

            gusrFK26_Joken.JigyouCd = MDL_DL18_Main.m_Joken.JigyouCd

            ' On failure, iRet stays -255 and Finally shows the message FK26_GetData_Seqsk left in
            ' wkMsg.
            If FK26_GetData_Seqsk(wkMsg) < 0 Then
                GoTo RtnSub
            End If

            ' DoEvents lets the progress form process a click on its cancel button before
            ' CancelClicked is read.
            If MDL_DL18_Main.m_frmSyori IsNot Nothing Then
                MDL_DL18_Main.m_frmSyori.CountUp(0)
                System.Windows.Forms.Application.DoEvents()
                If MDL_DL18_Main.m_frmSyori.CancelClicked Then
                    wkMsg = "処理を中止しました。"
                    GoTo RtnSub
                End If
            End If

            iRet = 0

' Label at the end of Try: jumping here skips iRet = 0, so the function returns -255.
RtnSub:
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            wkMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return iRet
    End Function

    '---------------------------------------------------------------------------------------------------------
    '   メソッド
    '  |処理｜ ShowData・・・データセット・レポート処理
    '---------------------------------------------------------------------------------------------------------
    Private Function ShowData() As Integer
        ' Sizes spdBody_Sheet1 to the row count and fills grid row i from gdtFK26_Seqsk row i,
        ' which keeps grid and data indexes aligned for F6 and F7. A cancel during the loop leaves
        ' the rows filled so far and returns -255.
        Dim wkMsg As String = ""
        Dim iRet As Integer = -255

        Try

            With spdBody_Sheet1

                .RowCount = gdtFK26_Seqsk.Rows.Count()

                For iLoopCnt As Integer = 0 To gdtFK26_Seqsk.Rows.Count - 1

                    ' Amount columns are converted with CDec, so a DBNull or non-numeric value
                    ' raises an exception that ends the fill. Net sales is URI_KIN minus IKKATUZEI
                    ' (for example 11000 - 1000 = 10000), while the tax-inclusive column shows
                    ' URI_KIN itself.
                    With gdtFK26_Seqsk.Rows(iLoopCnt)
                        '請求先コード
                        spdBody_Sheet1.Cells(iLoopCnt, enmCol.SeqskCd).Text = .Item("SEQSK_CD").ToString
                        '得意先名１
                        spdBody_Sheet1.Cells(iLoopCnt, enmCol.SeqskNm1).Text = .Item("SEQSK_NM1").ToString
                        '得意先名２
                        spdBody_Sheet1.Cells(iLoopCnt, enmCol.SeqskNm2).Text = .Item("SEQSK_NM2").ToString
                        '請求残
                        spdBody_Sheet1.Cells(iLoopCnt, enmCol.Zenkai).Value = CDec(.Item("ZENZAN"))
                        '入金額
                        spdBody_Sheet1.Cells(iLoopCnt, enmCol.KonkaiNyu).Value = CDec(.Item("NYU_KIN"))
                        '当月請求額
                        spdBody_Sheet1.Cells(iLoopCnt, enmCol.Kurikosi).Value = CDec(.Item("KURIKOSI"))
                        '売上額
                        spdBody_Sheet1.Cells(iLoopCnt, enmCol.KonkaiUri_Nuki).Value = CDec(.Item("URI_KIN")) - CDec(.Item("IKKATUZEI"))
                        '一括税
                        spdBody_Sheet1.Cells(iLoopCnt, enmCol.KonkaiZei).Value = CDec(.Item("IKKATUZEI"))
                        '消費税合計
                        spdBody_Sheet1.Cells(iLoopCnt, enmCol.KonkaiUri_Komi).Value = CDec(.Item("URI_KIN"))
                        '今回請求額
                        spdBody_Sheet1.Cells(iLoopCnt, enmCol.KonkaiZan).Value = CDec(.Item("KONZAN"))
                        '発行有無
                        If CInt(.Item("SEIQ_FL")) = 1 Then
                            ' Only a SEIQ_FL of 1 counts as issued; every other value, including
                            ' 0, falls to the unissued label.
                            spdBody_Sheet1.Cells(iLoopCnt, enmCol.HakkoKbnNm).Text = "発行済"
                        Else
                            spdBody_Sheet1.Cells(iLoopCnt, enmCol.HakkoKbnNm).Text = "未発行"
                        End If
                        '事業所
                        spdBody_Sheet1.Cells(iLoopCnt, enmCol.JigyouRm).Text = CStr(.Item("JIGYOU_RM"))

                    End With

                    ' One CountUp(1) per row, with DoEvents so the cancel button can be clicked
                    ' during a long fill.
                    If MDL_DL18_Main.m_frmSyori IsNot Nothing Then
                        MDL_DL18_Main.m_frmSyori.CountUp(1)
                        System.Windows.Forms.Application.DoEvents()
                        If MDL_DL18_Main.m_frmSyori.CancelClicked Then
                            wkMsg = "処理を中止しました。"
                            GoTo RtnSub
                        End If
                    End If
                Next

            End With


            ' btnSearch_Click sets this same mode again after it selects rows.
            SubChangeMode(MyMode.Hyoji)

            iRet = 0

RtnSub:
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            wkMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return iRet
    End Function

    '---------------------------------------------------------------------------------------------------------
    '   メソッド
    '  |処理｜ SubChangeMode
    '  |      モード変更時の各画面処理（画面の表示・非表示処理、ボタン制御処理）
    '---------------------------------------------------------------------------------------------------------
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        ' Sets panel visibility, function-key states and focus for the given mode, then records
        ' the mode in m_mode. InitErr hides pnl1 and disables F5 to F11. Init shows pnl1 with only
        ' search (F8) usable and hides the result panel. Hyoji shows Panel2 and the grid and
        ' enables F6 and F8 to F11.
        Dim wkMsg As String = ""

        Try
            Select Case PI_Mode
                Case MyMode.InitErr
                    pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)           '追加
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)           'プレビュー
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)           'アップロード
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)           '検索
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)           '選択
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)          'CSV
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)          '一括印刷

                Case MyMode.Init
                    pnl1.Visible = True
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)           '追加
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)           'プレビュー
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)           'アップロード
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)             '検索
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)           '選択
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)          'CSV
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)          '一括印刷
                    Panel2.Visible = False
                    ActiveControl = rdoHakkoYet

                Case MyMode.Hyoji
                    Panel2.Visible = True
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)           '追加
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)             'プレビュー
                    ' Upload (F7) is usable only when the web report option is Ari.
                    If FK01.gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then
                        SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.CanUse)             'アップロード
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)          'アップロード
                    End If

                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.CanUse)             '検索
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.CanUse)             '選択
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)            'CSV
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)            '一括印刷
                    spdBody.Visible = True
                    ActiveControl = spdBody

                Case Else
                    ' An unknown mode only produces a message; m_mode is still set to that mode
                    ' below.
                    wkMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & PI_Mode & _
                            "  SubChangeModeプロシージャ"

            End Select
            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            wkMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '----------------------------------------------------------------------------------------------------------------------------
    '   ファンクションキー
    '----------------------------------------------------------------------------------------------------------------------------
    '---------------------------------------------------------------------------------------------------------
    '   Ｆ５処理　※メニュー段は未実装
    '---------------------------------------------------------------------------------------------------------
    Protected Overrides Sub SubF5Syori()
    End Sub

    '---------------------------------------------------------------------------------------------------------
    '   Ｆ６処理　プレビュー
    '---------------------------------------------------------------------------------------------------------
    Protected Overrides Sub SubF6Syori()
        ' Previews one billing destination. The top row of the first selection range indexes
        ' gdtFK26_Seqsk directly, which relies on ShowData keeping grid rows in data order. Any
        ' other selected rows are ignored.
        Dim wkMsg As String = ""

        Try
            Dim rngArray() As FarPoint.Win.Spread.Model.CellRange = spdBody_Sheet1.GetSelections()

            If rngArray.Length = 0 Then
                wkMsg = "出力対象データが選択されていません　一覧から出力したいデータを選択してください"
                Exit Try
            End If

            Dim dr As DataRow = gdtFK26_Seqsk.Rows(rngArray(0).Row)

            ' Show rather than ShowDialog, so the preview window is modeless and this screen stays
            ' usable while it is open.
            Dim frmFk26Seqsk As New FRM_FK26_SEIQ(dr)
            frmFk26Seqsk.Show()

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            wkMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '---------------------------------------------------------------------------------------------------------
    '   Ｆ７処理　一覧アップロード　選択されたデータがWEBレポートのデータベースに存在しなかったら登録する
    '---------------------------------------------------------------------------------------------------------
    Protected Overrides Sub SubF7Syori()
        ' Uploads the selected rows in order: check the selection and the Excel template, prepare
        ' an empty temp folder, build m_dtPrintOn from the selected rows, gather print data with
        ' GetData_Seiqsyo, then call Upload_WR_Denpyo. iRet is set by Upload_WR_Denpyo, and a
        ' value of 1 triggers the completion message.
        Dim wkMsg As String = ""
        Dim sDocNm() As String = {C_XLS_SHEET_NM_SEI}
        Dim iRet As Integer = 0
        Dim vRngArray() As FarPoint.Win.Spread.Model.CellRange

        Try
            vRngArray = spdBody_Sheet1.GetSelections()

            If vRngArray.Length = 0 Then
                wkMsg = "アップロード対象データが選択されていません　一覧からアップロードしたいデータを選択してください"
                Exit Try
            End If

            ' The form is disabled from here on; Finally re-enables it on every path.
            Me.Enabled = False
            Cursor = Cursors.WaitCursor

            'テンプレートファイルがあるかどうか
            If Com05.Com05_CheckFileExist(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                ' A nonzero result from Com05_CheckFileExist means the template under gstrXlsDirNm
                ' was not found, and the message shows the full path that was tried.
                wkMsg = "デザインファイルがありません" & vbCrLf & "(" & FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Try
            End If

            ' The WRUploadTemp folder under gstrMyTmpDirNm is emptied of its files, or created if
            ' absent, so the upload sees only files from this run. Subfolders are not removed.
            Dim sTempDir As String = gstrMyTmpDirNm & "\" & "WRUploadTemp"
            '一時保存ディレクトリが存在しているか
            If Directory.Exists(sTempDir) Then

                'ディレクトリがあればファイルを削除する処理
                Dim files As String() = System.IO.Directory.GetFiles(sTempDir)
                Dim fileName As String
                For Each fileName In files
                    '指定されたディレクトリ内のすべての項目を削除する
                    File.Delete(fileName)
                Next
            Else '一時保存ディレクトリがなければ作成する処理
                Directory.CreateDirectory(sTempDir)
            End If


            ' Clone copies only the schema, so m_dtPrintOn starts empty with the same columns as
            ' gdtFK26_Seqsk.
            m_dtPrintOn = gdtFK26_Seqsk.Clone

            ' Every row of every selection range is imported; for example, a range starting at row
            ' 3 with RowCount 2 adds data rows 3 and 4.
            For i As Integer = 0 To vRngArray.Length - 1 Step 1
                For j As Integer = 0 To vRngArray(i).RowCount - 1 Step 1
                    Dim rowWork As Integer = vRngArray(i).Row + j
                    'm_dtPrintOn :出力対象行の更新
                    m_dtPrintOn.ImportRow(gdtFK26_Seqsk.Rows(rowWork))
                Next
            Next

            ' Sumi is added after the rows are imported and is set to 0 on every row after
            ' GetData_Seiqsyo has run, just before the upload.
            m_dtPrintOn.Columns.Add("Sumi", Type.GetType("System.Int32"))



            ' A new single-stage progress form is assigned here and stays shown while
            ' GetData_Seiqsyo runs.
            MDL_DL18_Main.m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中"})

            '出力対象項目取得
            If GetData_Seiqsyo(wkMsg) < 0 Then
                Exit Try
            End If

            Dim sMsg As String = ""
            ' The log records only the first selected row's code, together with the number of rows
            ' being uploaded.
            sMsg = "締切日: " & txtSimeDate.Text & _
                   ", 1行目の請求先コード: " & CStr(m_dtPrintOn.Rows(0).Item("SEQSK_CD")) & _
                   ", 指定伝票件数: " & m_dtPrintOn.Rows.Count

            FK01_WriteOpeLog("ｱｯﾌﾟﾛｰﾄﾞ", sMsg)

            '一括印刷Fromを閉じるSubForm終了
            Try
                ' The progress form is closed before the upload, inside its own Try so a failed
                ' close does not stop the upload. Finally checks for Nothing before closing it
                ' again.
                FK01_FncToTopGamen(Handle, "")
                MDL_DL18_Main.m_frmSyori.Close()
                MDL_DL18_Main.m_frmSyori = Nothing
            Catch ex As Exception

            End Try

            ' m_nowDocNm is set to the original invoice document name before Upload_WR_Denpyo
            ' runs.
            m_nowDocNm = sDocNm(0)

            For iLoop As Integer = 0 To m_dtPrintOn.Rows.Count - 1
                m_dtPrintOn.Rows(iLoop).Item("Sumi") = 0
            Next

            ' A nonzero return ends with the message Upload_WR_Denpyo left in wkMsg. On zero, the
            ' completion message is shown only when iRet was set to 1.
            If Upload_WR_Denpyo(sTempDir, iRet, wkMsg) <> 0 Then
                Exit Try
            Else
                If iRet = 1 Then
                    MessageBox.Show("電子帳簿「請求書（正）」をアップロードしました", C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            wkMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            ' Closes the progress form if it is still open, for example after a GetData_Seiqsyo
            ' failure, then restores the form and shows any message.
            Try
                FK01_FncToTopGamen(Handle, "")

                If MDL_DL18_Main.m_frmSyori IsNot Nothing Then
                    MDL_DL18_Main.m_frmSyori.Close()
                    MDL_DL18_Main.m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            Me.Enabled = True
            Cursor = Cursors.Default

            If wkMsg <> "" Then
                MessageBox.Show(wkMsg, C_XLS_SHEET_NM_SEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

End Class
