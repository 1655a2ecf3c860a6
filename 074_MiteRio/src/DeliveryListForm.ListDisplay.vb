' Runs a search on this delivery list screen, fills a grouped FarPoint Spread sheet with the
' results, and opens the matching entry program when a slip row is double-clicked. ReadData copies
' the screen inputs into m_Joken and calls GetData. ShowData then renders whatever m_allData holds
' into spd1_Sheet1 and switches the screen to MyMode.Hyoji through SubChangeMode. Both loading
' methods advance the shared progress form m_frmSyori and check its CancelClicked flag. Each
' method collects its error or cancel text in wkMsgTxt and shows it once from its Finally block.
Option Explicit On

Imports FarPoint.Win.Spread

Partial Public Class DeliveryListForm
    Inherits FRM_COM01_001

#Region "定数定義"

#End Region


    ''' <summary>
    ''' Returns 0 only when the conditions are set and GetData succeeds without a cancel. Every
    ''' other path, whether a failed GetData, a cancel or an exception, returns -255 and shows any
    ''' message that has been collected.
    ''' </summary>
    Private Function ReadData() As Integer

        Dim wkMsgTxt As String = ""
        ' -255 is the failure result by default. Only the assignment at the end of the Try block
        ' changes it, so every Exit Try leaves it as a failure.
        Dim wkRtn As Integer = -255

        Try

            ' The code box's own check runs before its Text is copied into HaisoTanCd below.
            txtHaisoTanCd.CdCheck()


            ' Slashes are stripped, so a period typed as yyyy/MM/dd reaches SetKikanFr and
            ' SetKikanTo as yyyyMMdd. Trim also removes surrounding blanks.
            m_Joken.SetKikanFr(Trim(txtKikanFr.Text.Replace("/", "")))
            m_Joken.SetKikanTo(Trim(txtKikanTo.Text.Replace("/", "")))
            ' If no item is selected, SelectedItem is Nothing and reading Tag throws. The Catch
            ' block then reports the exception.
            m_Joken.JigyouCd = CStr(cboJigyoCd.SelectedItem.Tag)
            m_Joken.HaisoTanCd = txtHaisoTanCd.Text
            m_Joken.HaisoNm_Like = Trim(txtHaisoNm.Text)
            m_Joken.chkGetOut = chkGetOut.Checked '処理区分[0:出荷]
            m_Joken.chkGetIn = chkGetIn.Checked '処理区分[1:入荷]
            m_Joken.chkGetHaisoOnly = chkGetHaisoOnly.Checked '対象区分[0:配送伝票]

            m_Joken.SkipDeliveryDatePriority = chkNoHaiYmdPri.Checked

            m_Joken.SkipDeliveryDatePriority = chkNoHaiYmdPri.Checked

            ' chkKaiPage is False only when the rdoHaiNoBetu option is chosen. In ShowData a True
            ' value adds HAISO_TAN_CD to the grouping key and adds the person's name to the header
            ' text.
            If rdoHaiNoBetu.Checked = True Then
                m_Joken.chkKaiPage = False
            Else
                m_Joken.chkKaiPage = True
            End If

            '初期化()
            m_frmSyori.SetBarValue(1, 0, 0)

            ' The previous Deliveries object is disposed and cleared, so no earlier result
            ' survives into the new search.
            If Deliveries IsNot Nothing Then
                Deliveries.Dispose()
                Deliveries = Nothing
            End If

            'データ取得
            If GetData(wkMsgTxt) < 0 Then
                Exit Try
            Else
                ' Counter 0 is advanced after GetData returns. DoEvents lets the progress form
                ' handle a pending cancel click before CancelClicked is read.
                m_frmSyori.CountUp(0)
                Application.DoEvents()

                If m_frmSyori.CancelClicked Then
                    wkMsgTxt = "処理を中止しました。"
                    Exit Try
                End If
            End If

            wkRtn = 0
        Catch ex As Exception
            'エラーメッセージ取得
            Dim wkFrame As StackFrame = (New StackTrace).GetFrame(0)
            ' GetFrame(0) of a fresh StackTrace is the current method, so the message names this
            ' class and this method after the exception text.
            wkMsgTxt = ex.Message & vbCrLf & vbCrLf & wkFrame.GetMethod().ReflectedType.ToString() & vbCrLf & wkFrame.GetMethod().Name
            'メッセージ表示
        Finally

            ' Because this runs in Finally, a cancel message and an exception message are both
            ' shown the same way, once, before returning.
            If wkMsgTxt <> "" Then
                MessageBox.Show(wkMsgTxt, "入出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return wkRtn
    End Function


    ''' <summary>
    ''' Writes one detail row for each record in m_allData and inserts a grey header row whenever
    ''' the group key changes. A record whose non-empty DEN_KEY equals the previous record's key is
    ''' skipped. For example, records A and B with the same key followed by C with a new key produce
    ''' header, A, B, header, C, which is five sheet rows. Returns 0 when all records are rendered,
    ''' and -255 on cancel or exception.
    ''' </summary>
    Private Function ShowData() As Integer

        Dim wkMsgTxt As String = ""
        Dim wkRtn As Integer = -255
        Dim wkBeforeKey As String = ""
        Dim wkNowKey As String = ""
        Dim wkBeforeDenKey As String = ""
        Dim wkNowDenKey As String = ""
        Dim wkRow As Integer = 0

        Try

            With spd1_Sheet1
                ' Setting RowCount to 0 first drops the previous rows and their styles. The sheet
                ' is then sized to one row per record, and header rows are inserted into that
                ' space as the loop runs.
                .RowCount = 0
                .RowCount = m_allData.Rows.Count

                'スタイル設定
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                .Cells(0, 7, .RowCount - 1, 11).StyleName = C_STYLENAME_TEXT_CENTER
                .Cells(0, 14, .RowCount - 1, 14).StyleName = C_STYLENAME_TEXT_CENTER
                .Cells(0, enmCol.HaitYmd, .RowCount - 1, 21).StyleName = C_STYLENAME_TEXT_CENTER
                .Cells(0, 12, .RowCount - 1, 13).StyleName = C_STYLENAME_SUR
                .Cells(0, enmCol.DenNo, .RowCount - 1, enmCol.DenNo).StyleName = C_STYLENAME_TEXT
                .Cells(0, 19, .RowCount - 1, 19).StyleName = C_STYLENAME_BUTTON_JYOHO

                ' Every cell is first made uneditable and skipped. Columns 11 to 18 are then
                ' reopened, and each detail row narrows this again below.
                SpdComm.SetCellState(spd1_Sheet1, 0, 0, .RowCount - 1, .ColumnCount - 1, SpdComm.genmCellState.UnEditable_Skip)
                SpdComm.SetCellState(spd1_Sheet1, 0, 11, .RowCount - 1, 18, SpdComm.genmCellState.Editable_NoSkip)

                For wkIdx As Integer = 0 To m_allData.Rows.Count - 1
                    Dim wkNowRow As DataRow = m_allData.Rows(wkIdx)
                    Dim wkBeforeRow As DataRow

                    ' For the first record all keys stay empty, so a header row is always added
                    ' and the detail row is always written.
                    If wkIdx = 0 Then
                        wkBeforeRow = Nothing
                        wkBeforeKey = ""
                        wkNowKey = ""
                        wkBeforeDenKey = ""
                        wkNowDenKey = ""
                    Else
                        wkBeforeRow = m_allData.Rows(wkIdx - 1)
                        ' In chkKaiPage mode the person code is part of the key, so a change of
                        ' person alone also starts a new group.
                        If Not m_Joken.chkKaiPage Then
                            wkBeforeKey = CStr(wkBeforeRow("HAISO_YMD")) & "-" & CStr(wkBeforeRow("HAI_HIKI_KBN")) & "-" & CStr(wkBeforeRow("HAISO_NO"))
                            wkNowKey = CStr(wkNowRow("HAISO_YMD")) & "-" & CStr(wkNowRow("HAI_HIKI_KBN")) & "-" & CStr(wkNowRow("HAISO_NO"))
                        Else
                            wkBeforeKey = CStr(wkBeforeRow("HAISO_YMD")) & "-" & CStr(wkBeforeRow("HAI_HIKI_KBN")) & "-" & CStr(wkBeforeRow("HAISO_NO")) & "-" & CStr(wkBeforeRow("HAISO_TAN_CD"))
                            wkNowKey = CStr(wkNowRow("HAISO_YMD")) & "-" & CStr(wkNowRow("HAI_HIKI_KBN")) & "-" & CStr(wkNowRow("HAISO_NO")) & "-" & CStr(wkNowRow("HAISO_TAN_CD"))
                        End If
                        ' DEN_KEY is compared only with the previous record, so a repeated key is
                        ' skipped only when the records are adjacent.
                        wkBeforeDenKey = CStr(wkBeforeRow("DEN_KEY"))
                        wkNowDenKey = CStr(wkNowRow("DEN_KEY"))
                    End If

                    'ブレイク行
                    If wkIdx = 0 OrElse wkBeforeKey <> wkNowKey Then
                        ' AddRows inserts at wkRow and pushes the rows below it down, so each
                        ' header row needs no precomputed space.
                        .AddRows(wkRow, 1)
                        .Rows(wkRow).Height = 25
                        .Rows(wkRow).Font = New System.Drawing.Font(Me.Font.FontFamily, 12, Me.Font.Style)
                        .Cells(wkRow, 0, wkRow, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                        .Cells(wkRow, 0, wkRow, .ColumnCount - 1).Tag = SpdComm.genmCellState.UnEditable_Skip
                        .Cells(wkRow, 0, wkRow, .ColumnCount - 1).BackColor = Color.LightGray
                        .Cells(wkRow, 0, wkRow, .ColumnCount - 1).ForeColor = Color.Blue
                        If Not m_Joken.chkKaiPage Then
                            ' A HAI_HIKI_KBN of 1 adds the HAISO_NO to the header, and in
                            ' chkKaiPage mode it also adds HAISO_TAN_RM. Any other value shows
                            ' only the date and the kind name.
                            If CInt(wkNowRow("HAI_HIKI_KBN")) = 1 Then
                                .Cells(wkRow, 5).Text = Com06_DayFmt(CStr(wkNowRow("HAISO_YMD"))) & " - " & CStr(wkNowRow("HAI_HIKI_KBN_NM")) & " No." & CStr(wkNowRow("HAISO_NO"))
                            Else
                                .Cells(wkRow, 5).Text = Com06_DayFmt(CStr(wkNowRow("HAISO_YMD"))) & " - " & CStr(wkNowRow("HAI_HIKI_KBN_NM"))
                            End If
                        ElseIf CInt(wkNowRow("HAI_HIKI_KBN")) = 1 Then
                            .Cells(wkRow, 5).Text = Com06_DayFmt(CStr(wkNowRow("HAISO_YMD"))) & " - " & CStr(wkNowRow("HAI_HIKI_KBN_NM")) & " No." & CStr(wkNowRow("HAISO_NO")) & " - " & CStr(wkNowRow("HAISO_TAN_RM"))
                        Else
                            .Cells(wkRow, 5).Text = Com06_DayFmt(CStr(wkNowRow("HAISO_YMD"))) & " - " & CStr(wkNowRow("HAI_HIKI_KBN_NM"))
                        End If
                        ' The header text starts at column 5 and spans to the last column. Its
                        ' columns 3 and 6 stay blank, which the double-click handler relies on.
                        .Cells(wkRow, 5).ColumnSpan = .ColumnCount - 5
                        wkRow += 1
                    End If

                    '明細行
                    If Not (wkBeforeDenKey <> "" And wkNowDenKey <> "" And wkBeforeDenKey = wkNowDenKey) Then
                        .Cells(wkRow, enmCol.HenkoFlg).Value = 0
                        .Cells(wkRow, enmCol.HaiHikiKbn).Value = CInt(wkNowRow("HAI_HIKI_KBN"))
                        .Cells(wkRow, enmCol.NewKbn).Value = CInt(wkNowRow("NEW_KBN"))
                        .Cells(wkRow, enmCol.DataNo).Value = CInt(wkNowRow("DATA_NO"))
                        .Cells(wkRow, enmCol.OutInKbn).Value = CInt(wkNowRow("OUT_IN_KBN"))
                        .Cells(wkRow, enmCol.DenBnrCd).Value = CInt(wkNowRow("DEN_BNR_CD"))
                        .Cells(wkRow, enmCol.OutInNm).Text = CStr(wkNowRow("OUT_IN_NM"))
                        ' An OUT_IN_KBN of 0 is shown white on blue, and any other value is shown
                        ' black on khaki.
                        If CInt(wkNowRow("OUT_IN_KBN")) = 0 Then
                            .Cells(wkRow, enmCol.OutInNm).BackColor = Color.Blue
                            .Cells(wkRow, enmCol.OutInNm).ForeColor = Color.White
                        Else
                            .Cells(wkRow, enmCol.OutInNm).BackColor = Color.Khaki
                            .Cells(wkRow, enmCol.OutInNm).ForeColor = Color.Black
                        End If
                        .Cells(wkRow, enmCol.HaihenKbn).Text = CStr(wkNowRow("HAIHEN_NM")).Trim()
                        .Cells(wkRow, enmCol.DenSyu).Text = CStr(wkNowRow("DEN_SYU_NM")).Trim()
                        .Cells(wkRow, enmCol.DenNo).Text = CStr(wkNowRow("DEN_NO")).Trim()
                        .Cells(wkRow, enmCol.HaisoYmd).Text = Com06_DayFmt(CStr(wkNowRow("HAISO_YMD")))
                        ' The number and sort number are set as numeric values only for kind 1.
                        ' Other rows show these cells as blank text.
                        If CInt(wkNowRow("HAI_HIKI_KBN")) = 1 Then
                            .Cells(wkRow, enmCol.HaisoNo).Value = CInt(wkNowRow("HAISO_NO"))
                            .Cells(wkRow, enmCol.HaisoSortNo).Value = CInt(wkNowRow("HAISO_SORT_NO"))
                        Else
                            .Cells(wkRow, enmCol.HaisoNo).Text = ""
                            .Cells(wkRow, enmCol.HaisoSortNo).Text = ""
                        End If
                        .Cells(wkRow, enmCol.HaisoTime).Text = CStr(wkNowRow("HAISO_TIME"))
                        .Cells(wkRow, enmCol.HaisoTanCd).Text = CStr(wkNowRow("HAISO_TAN_CD")).Trim()
                        .Cells(wkRow, enmCol.HaisoTanRm).Text = CStr(wkNowRow("HAISO_TAN_RM")).Trim()
                        .Cells(wkRow, enmCol.HaisoMemo1).Text = CStr(wkNowRow("HAISO_MEMO1")).Trim()
                        .Cells(wkRow, enmCol.HaisoMemo2).Text = CStr(wkNowRow("HAISO_MEMO2")).Trim()
                        .Cells(wkRow, enmCol.HaitYmd).Text = Com06_DayFmt(CStr(wkNowRow("HAIT_YMD")))
                        .Cells(wkRow, enmCol.HenkYmd).Text = Com06_DayFmt(CStr(wkNowRow("HENK_YMD")))
                        .Cells(wkRow, enmCol.HaisoNm).Text = CStr(wkNowRow("HAISO_NM")).Trim()
                        .Cells(wkRow, enmCol.HaisoAdr).Text = CStr(wkNowRow("HAISO_ADR")).Trim()
                        .Cells(wkRow, enmCol.TokskNm).Text = CStr(wkNowRow("TOKSK_NM")).Trim()
                        .Cells(wkRow, enmCol.Kenmei).Text = CStr(wkNowRow("KENMEI")).Trim()
                        .Cells(wkRow, enmCol.TanRm).Text = CStr(wkNowRow("TAN_RM")).Trim()

                        ' Rows whose HAIHEN_KBN is "2000" keep columns 11 to 14 and 16 to 18
                        ' editable, and other rows lock them. Column 15 is not touched here and
                        ' keeps the state set for the whole range above.
                        If CStr(wkNowRow("HAIHEN_KBN")) = "2000" Then
                            SpdComm.SetCellState(spd1_Sheet1, wkRow, 11, SpdComm.genmCellState.Editable_NoSkip)
                            SpdComm.SetCellState(spd1_Sheet1, wkRow, 12, SpdComm.genmCellState.Editable_NoSkip)
                            SpdComm.SetCellState(spd1_Sheet1, wkRow, 13, SpdComm.genmCellState.Editable_NoSkip)
                            SpdComm.SetCellState(spd1_Sheet1, wkRow, 14, SpdComm.genmCellState.Editable_NoSkip)
                            SpdComm.SetCellState(spd1_Sheet1, wkRow, 16, SpdComm.genmCellState.Editable_NoSkip)
                            SpdComm.SetCellState(spd1_Sheet1, wkRow, 17, SpdComm.genmCellState.Editable_NoSkip)
                            SpdComm.SetCellState(spd1_Sheet1, wkRow, 18, SpdComm.genmCellState.Editable_NoSkip)
                            ' If column 16 is still blank after the fields above are written, a
                            ' placeholder text is shown in it.
                            If .Cells(wkRow, 16).Text.Trim() = "" Then
                                .Cells(wkRow, 16).Text = "未設定"
                            End If
                        Else
                            SpdComm.SetCellState(spd1_Sheet1, wkRow, 11, SpdComm.genmCellState.UnEditable_Skip)
                            SpdComm.SetCellState(spd1_Sheet1, wkRow, 12, SpdComm.genmCellState.UnEditable_Skip)
                            SpdComm.SetCellState(spd1_Sheet1, wkRow, 13, SpdComm.genmCellState.UnEditable_Skip)
                            SpdComm.SetCellState(spd1_Sheet1, wkRow, 14, SpdComm.genmCellState.UnEditable_Skip)
                            SpdComm.SetCellState(spd1_Sheet1, wkRow, 16, SpdComm.genmCellState.UnEditable_Skip)
                            SpdComm.SetCellState(spd1_Sheet1, wkRow, 17, SpdComm.genmCellState.UnEditable_Skip)
                            SpdComm.SetCellState(spd1_Sheet1, wkRow, 18, SpdComm.genmCellState.UnEditable_Skip)
                        End If
                        wkRow += 1
                    End If

                    ' Counter 1 advances once per source record, and a cancel is checked after
                    ' each one. A cancel leaves the sheet partly filled and skips the trimming and
                    ' the mode change below.
                    If m_frmSyori IsNot Nothing Then
                        m_frmSyori.CountUp(1)
                        Application.DoEvents()

                        If m_frmSyori.CancelClicked Then
                            wkMsgTxt = "処理を中止しました。"
                            Exit Try
                        End If
                    End If
                Next
            End With

            ' Trimming to wkRow drops the unused rows left over from skipped duplicate records.
            spd1_Sheet1.RowCount = wkRow
            If spd1_Sheet1.RowCount > 0 Then
                ' The active cell is set twice with two different scroll positions. The first call
                ' brings row 0 to the top-left, and the second keeps it in view. ShowEditor is
                ' then called for the same cell.
                spd1_Sheet1.SetActiveCell(0, 7)
                ResultSpread.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
                spd1_Sheet1.SetActiveCell(0, 7)
                ResultSpread.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                ShowEditor(0, 7)
            End If

            ' Switching to MyMode.Hyoji enables F10 and shows Panel2.
            SubChangeMode(MyMode.Hyoji)

            wkRtn = 0
        Catch ex As Exception
            'エラーメッセージ取得
            Dim wkFrame As StackFrame = (New StackTrace).GetFrame(0)
            wkMsgTxt = ex.Message & vbCrLf & vbCrLf & wkFrame.GetMethod().ReflectedType.ToString() & vbCrLf & wkFrame.GetMethod().Name
            'メッセージ表示
        Finally

            If wkMsgTxt <> "" Then
                MessageBox.Show(wkMsgTxt, "入出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return wkRtn
    End Function


    'PI_Mode?@モード
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        ' Sets panel visibility and function key states for the requested mode, then records the
        ' mode in m_mode. Any error text is shown from Finally.
        Dim wkMsgTxt As String = ""
        Try          '-------- 処理 --------

            'モード毎の設定
            Select Case PI_Mode
                ' InitErr hides pnl1 and disables F5 to F11.
                Case MyMode.InitErr  'SubShowDataで発生

                    pnl1.Visible = False  '選択GridView用パネルOFF

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)  '選択肢
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)  '確定
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)  '戻る

                ' Init shows pnl1, disables F5 to F11 and enables the search button.
                Case MyMode.Init  '初期状態

                    pnl1.Visible = True  '選択GridView用パネルON

                    'Btn設定
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)  '選択肢
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)  '確定
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)  '戻る

                    btnSearch.Enabled = True

                ' Hyoji enables only F10 and shows Panel2. It leaves pnl1 and btnSearch as they
                ' were.
                Case MyMode.Hyoji  '表示後状態

                    'Btn設定
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)  '選択肢
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)  '終了
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)  '戻る
                    Panel2.Visible = True

                Case Else
                    ' An unknown mode only produces a message. Execution continues, so m_mode is
                    ' still assigned below.
                    wkMsgTxt = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & PI_Mode & "  " & "SubChangeModeプロシージャ"

            End Select

            m_mode = PI_Mode

            ' Exit Sub inside Try still runs Finally, so a message from Case Else is displayed.
            Exit Sub

        Catch ex As Exception
            'エラーメッセージ取得
            Dim wkFrame As StackFrame = (New StackTrace).GetFrame(0)
            wkMsgTxt = ex.Message & vbCrLf & vbCrLf & wkFrame.GetMethod().ReflectedType.ToString() & vbCrLf & wkFrame.GetMethod().Name

        Finally

            If wkMsgTxt <> "" Then
                MessageBox.Show(wkMsgTxt, "入出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Private Sub spdSub_CellDoubleClick
    ''' 内　容　： セルダブルクリック処理
    ''' </summary>
    ''' <param name="sender">イベントを発生させたコントロール</param>
    ''' <param name="e">イベントデータ</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub spdSub_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles ResultSpread.CellDoubleClick

        ' Reads the slip class from column 6 and the slip number from column 3 of the clicked row
        ' and picks the target program. It then checks the user's permission and starts the
        ' program with command-line arguments. Finally it polls for the program's window handle.
        Dim wkWinHandle As IntPtr
        Dim wkKengen As Integer
        Dim wkWaitCnt As Integer
        Dim wkMsgTxt As String = ""
        Dim wkRtn As Integer
        Dim wkKeyValCom As String 'セル変更時検索キー値
        Dim wkKidoPgNm As String '他端末で起動中のプログラム名
        Dim wkArgument As String
        Dim wkPathNm As String = ""
        Dim wkEXEName As String = ""
        Dim wkDENBNR As String = ""
        Dim wkDenNum As String = ""
        Dim wkTargetPgId As String = ""
        Dim wkPgTitle As String = ""

        Try
            'マウスがWaitに
            Me.Enabled = False
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' Header rows and empty cells have no text in column 6 or column 3, so double-clicking
            ' them returns without doing anything.
            wkDENBNR = Trim(spd1_Sheet1.Cells(e.Row, 6).Text) '伝票分類
            If wkDENBNR = "" Then
                Exit Sub
            End If
            wkDenNum = Trim(spd1_Sheet1.Cells(e.Row, 3).Text) '伝票番号
            If wkDenNum = "" Then
                Exit Sub
            End If
            ' The codes "4", "5", "0" and "1" each choose a program id, a title and a file name.
            ' Any other code leaves these at their initial values, and processing continues to the
            ' permission check.
            If wkDENBNR = "4" Then    'from ｶｰｿﾙ.伝票分類 "4"　受注入力
                wkTargetPgId = C_JYU_PGID
                wkPgTitle = "受注"
                wkEXEName = "SeldaFen_D06.exe"
            ElseIf wkDENBNR = "5" Then   'from ｶｰｿﾙ.伝票分類 "5" 売上入力 
                wkTargetPgId = C_URI_PGID
                wkPgTitle = "売上"
                wkEXEName = "FkHb_D11.exe"
            ElseIf wkDENBNR = "0" Then    'from ｶｰｿﾙ.伝票分類 "0" 発注入力
                wkTargetPgId = C_HTU_PGID
                wkPgTitle = "発注"
                wkEXEName = "FkHb_D21.exe"
            ElseIf wkDENBNR = "1" Then   'from ｶｰｿﾙ.伝票分類 "1" 仕入入力
                wkTargetPgId = C_SIR_PGID
                wkPgTitle = "仕入"
                wkEXEName = "FkHb_D31.exe"
            End If
            ' A nonzero result ends the handler, and whatever text is in wkMsgTxt is shown.
            wkRtn = FK01_GetKengen(wkTargetPgId, gstrInpMan, wkKengen, wkMsgTxt)
            If wkRtn <> 0 Then
                Exit Sub
            End If


            '次画面起動
            wkPathNm = ""
            Call Com05_PathBuild(gstrExeDirNm, wkEXEName, wkPathNm)

            ' The program is launched only with edit or view permission. Without either, the
            ' handler ends without a message.
            If FK01_Kengen_CanEdit(wkKengen) = True _
                Or FK01_Kengen_CanSyokai(wkKengen) Then

                '引数
                wkArgument = gstrKaiCd & " " & gstrInpMan & " " & gstrTanmatu & " " & gstrTanmatuName & " 0 即時修正 " & wkDenNum

                '指定された画面が既に起動中かを確認する
                wkRtn = FK01_FncCheckHyojiPG(wkTargetPgId, wkWinHandle, wkMsgTxt)
                ' A negative result ends the handler. A result of 15 is answered with the message
                ' that the target entry screen is already open.
                If wkRtn < 0 Then
                    Exit Sub
                ElseIf wkRtn = 15 Then
                    MessageBox.Show(wkPgTitle & "入力画面は表示中です。先に" & wkPgTitle & "入力画面を閉じてください", "入出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                'キー値セット
                wkKeyValCom = ""
                wkKidoPgNm = ""

                '呼び出し先 PGIDセット
                wkRtn = FK01_FncEntry_PGID(wkTargetPgId, wkKeyValCom, wkKidoPgNm, wkMsgTxt, False)
                ' A positive result is reported as the program named in wkKidoPgNm being open on
                ' another terminal. A negative result keeps whatever message the call returned.
                If wkRtn <> 0 Then
                    If wkRtn > 0 Then
                        wkMsgTxt = "他の端末で 『" & wkKidoPgNm & "』 が起動されているため、" & vbCrLf & "この端末で 『" & wkPgTitle & "入力』 を起動することはできません。"
                    End If
                    Exit Sub
                End If

                Dim MyPs As System.Diagnostics.Process
                MyPs = Process.Start(wkPathNm, wkArgument)

                ' Process.Start can return Nothing even when no exception occurs. In that case the
                ' launch-failure text is placed in front of any existing message.
                If MyPs Is Nothing Then
                    wkMsgTxt = "プログラムの起動に失敗しました。" & vbCrLf & wkMsgTxt
                    Exit Sub

                End If

                'Winhandle  待ち
                For wkWaitCnt = 0 To 50
                    ' The loop runs 51 times with a 100 ms sleep each time, a wait of about 5.1
                    ' seconds. C_NORMAL stops the wait, C_ERROR_NOTFOUND keeps polling, and any
                    ' other result ends the handler. If the tries run out, nothing more is added
                    ' here.
                    System.Threading.Thread.Sleep(10 * 10)

                    wkRtn = ReadPgHandle(wkTargetPgId, wkMsgTxt)

                    If wkRtn = C_NORMAL Then

                        Exit For

                    ElseIf wkRtn = C_ERROR_NOTFOUND Then
                    Else

                        Exit Sub

                    End If

                Next


            End If
        Catch ex As Exception
            'エラーメッセージ取得
            Dim wkFrame As StackFrame = (New StackTrace).GetFrame(0)
            wkMsgTxt = ex.Message & vbCrLf & vbCrLf & wkFrame.GetMethod().ReflectedType.ToString() & vbCrLf & wkFrame.GetMethod().Name

        Finally

            ' This runs after every path, including each early Exit Sub, so the form never stays
            ' disabled.
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            If wkMsgTxt <> "" Then
                MessageBox.Show(wkMsgTxt, "入出荷予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Exit Sub

    End Sub
End Class
