' Runs the order-number cost report search on this form and fills the two-sheet spread with the
' result. The search button checks the order-number and order-date ranges, logs the operation and
' calls GetGenkaData. GetGenkaData copies the screen conditions into m_Joken, builds a work table
' and loads the JYU_NO, JYU or URI, and SIR tables into _dataSet. For the two total report types,
' ShowData_Gokei sums each order, or each order line, onto sheet 0 using the named styles that
' SetSpdDefine registers, then appends a grand-total row; the detail types go to ShowData_Meisai.
' The progress form m_frmSyori is created before loading, is checked for cancellation after each
' stage, and is closed in the search's Finally block if it is still open.
Partial Public Class OrderCostReportForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Sets up both spread sheets and registers the named cell styles that the display routines
    ''' apply later. Returns 0 on success and -255 if a style registration fails or an exception
    ''' occurs. strMsg is passed to each style call, and any text it holds when Finally runs is
    ''' shown in a message box.
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        Dim strMsg As String = ""

        SetSpdDefine = -255

        Try
            With spdMain
                .TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
                .TabStripPlacement = CType(1, FarPoint.Win.Spread.TabStripPlacement)
                SpdComm.SetFocusIndicator(spdMain)
                SpdComm.ChangeInputmap(spdMain)
                ' Sheets 0 and 1 are the cost page and the breakdown page, so both get the same
                ' R1C1 references, normal operation mode and hidden row header.
                For i As Integer = 0 To 1
                    .Sheets(i).ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
                    .Sheets(i).OperationMode = FarPoint.Win.Spread.OperationMode.Normal
                    .Sheets(i).RowHeader.Visible = False
                Next i

                ' Each registration is checked in turn, and the first non-zero result leaves the
                ' Try with the return value still -255. KIN amounts have 0 decimals and a range of
                ' ±99999999999999, while SUR and TANKA take their decimal digits from the global
                ' settings.
                If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, strMsg, 255) <> 0 Then Exit Try
                If SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_RIGHT, strMsg, 255, , FarPoint.Win.Spread.CellHorizontalAlignment.Right) <> 0 Then Exit Try
                If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, -9999999, 9999999, True, strMsg) <> 0 Then Exit Try
                If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_TANKA, gKetaTANKA_SYOSU_DISP, -999999999, 999999999, True, strMsg) <> 0 Then Exit Try
                If SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_KIN, 0, -99999999999999, 99999999999999, True, strMsg) <> 0 Then Exit Try
                For i As Integer = 8 To 13
                    .Sheets(1).ColumnHeader.Columns(i).BackColor = gcolorLightBlue
                Next i
                ' Column 0 of sheet 0 holds JDATA_NO, which ShowData_Gokei writes there as a key,
                ' so it is kept hidden from the user.
                .Sheets(0).Columns(0).Visible = False
                .Sheets(1).Columns(0).Visible = False
                .Sheets(1).Columns(1).Visible = False
                .Sheets(1).Columns(2).Visible = False
            End With

            SetSpdDefine = 0

        Catch ex As Exception
            Dim StackData As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & StackData.GetMethod().ReflectedType.ToString & ControlChars.CrLf & StackData.GetMethod().Name
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Function

    ''' <summary>
    ''' Copies the current screen conditions into m_Joken, then opens FRM_LU51_002 as a modal
    ''' dialog. The search is re-run only if the dialog returns OK. The dialog is disposed in
    ''' Finally on every path.
    ''' </summary>
    Private Sub btnSyosai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSyosai.Click
        Dim strMsg As String = ""
        Dim frmSub As FRM_LU51_002 = Nothing

        Try
            Select Case True
                Case radJyuNoGokei.Checked
                    m_Joken.Tyohyo = TyohyoSyu.JyuNoGokei
                Case radJyuNoMeisai.Checked
                    m_Joken.Tyohyo = TyohyoSyu.JyuNoMeisai
                Case radJyuLineNoGokei.Checked
                    m_Joken.Tyohyo = TyohyoSyu.JyuLineNoGokei
                    ' The line-based report types do not use the delivery-completed flag or its
                    ' date range, so these are reset whenever such a type is chosen.
                    m_Joken.NouhinKanno = False
                    m_Joken.SumiYmdFr = ""
                    m_Joken.SumiYmdTo = ""
                Case radJyuLineNoMeisai.Checked
                    m_Joken.Tyohyo = TyohyoSyu.JyuLineNoMeisai
                    m_Joken.NouhinKanno = False
                    m_Joken.SumiYmdFr = ""
                    m_Joken.SumiYmdTo = ""
            End Select
            ' The order numbers are stored here as raw text. GetGenkaData writes the same fields
            ' again with padding when the search runs.
            m_Joken.JyuNoFr = txtJyuNoFr.Text
            m_Joken.JyuNoTo = txtJyuNoTo.Text
            m_Joken.JyuYmdFr = txtJyuYmdFr.Text.Trim
            m_Joken.JyuYmdTo = txtJyuYmdTo.Text.Trim
            m_Joken.TokskCd = txtTokskCd.Text
            m_Joken.HinCd = txtHinCd.Text

            frmSub = New FRM_LU51_002
            If frmSub.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub

            Call btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            Dim StackData As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & StackData.GetMethod().ReflectedType.ToString & ControlChars.CrLf & StackData.GetMethod().Name
            Me.Enabled = True
            Me.Cursor = Cursors.Default

        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            If frmSub IsNot Nothing Then frmSub.Dispose() : frmSub = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Runs the whole search: validate, log, load data, check for an empty result, render, then
    ''' reposition the view. Any early Exit Sub still runs Finally, which closes the progress form
    ''' if it is open, re-enables the form and shows strMsg.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Dim strMsg As String = ""

        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' FncErrCheck shows its own message and returns -255 when a range is invalid, so this
            ' exits without setting strMsg again.
            If FncErrCheck() < 0 Then Exit Sub

            Select Case True
                Case radJyuNoGokei.Checked
                    ' The log entry uses the text exactly as typed, not the padded order numbers
                    ' that GetGenkaData builds.
                    FK01_WriteOpeLog("集計", radJyuNoGokei.Text & ", 受注No: " & txtJyuNoFr.Text & " ～ " & txtJyuNoTo.Text & ", 受注日: " & txtJyuYmdFr.Text & " ～ " & txtJyuYmdTo.Text)
                Case radJyuNoMeisai.Checked
                    FK01_WriteOpeLog("集計", radJyuNoMeisai.Text & ", 受注No: " & txtJyuNoFr.Text & " ～ " & txtJyuNoTo.Text & ", 受注日: " & txtJyuYmdFr.Text & " ～ " & txtJyuYmdTo.Text)
                Case radJyuLineNoGokei.Checked
                    FK01_WriteOpeLog("集計", radJyuLineNoGokei.Text & ", 受注No: " & txtJyuNoFr.Text & " ～ " & txtJyuNoTo.Text & ", 受注日: " & txtJyuYmdFr.Text & " ～ " & txtJyuYmdTo.Text)
                Case radJyuLineNoMeisai.Checked
                    FK01_WriteOpeLog("集計", radJyuLineNoMeisai.Text & ", 受注No: " & txtJyuNoFr.Text & " ～ " & txtJyuNoTo.Text & ", 受注日: " & txtJyuYmdFr.Text & " ～ " & txtJyuYmdTo.Text)
            End Select

            ' The spread stays hidden unless rendering finishes. If loading, rendering or
            ' cancellation fails, the user sees no partly filled grid.
            spdMain.Visible = False

            ' The three captions match the stages that CountUp advances: work table, data fetch
            ' and display.
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"ワーク１作成中", "データ取得中", "データ表示中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            If GetGenkaData() < 0 Then Exit Sub

            If _dataSet.Tables("JYU_NO").Rows.Count = 0 Then
                strMsg = "集計結果は０件でした。"
                Exit Sub
            Else
                ' The result counts as empty when no orders are found, or when the amount source
                ' for the chosen basis has no rows and SIR has none either. For example, on the
                ' sales basis (UriTiahi True), an empty URI table with an empty SIR table gives
                ' the zero-result message even if JYU_NO has rows.
                If (m_Joken.UriTiahi = False AndAlso (_dataSet.Tables("JYU").Rows.Count = 0 And _dataSet.Tables("SIR").Rows.Count = 0)) _
                    Or (m_Joken.UriTiahi = True AndAlso (_dataSet.Tables("URI").Rows.Count = 0 And _dataSet.Tables("SIR").Rows.Count = 0)) Then
                    strMsg = "集計結果は０件でした。"
                    Exit Sub
                End If
            End If

            m_frmSyori.SetBarValue(1, 0, 0)

            ' Both total types use the summary renderer. The two detail types are handled by
            ' ShowData_Meisai.
            If m_Joken.Tyohyo = TyohyoSyu.JyuNoGokei Or m_Joken.Tyohyo = TyohyoSyu.JyuLineNoGokei Then
                If ShowData_Gokei() < 0 Then
                    Exit Sub
                End If
            Else
                If ShowData_Meisai() < 0 Then
                    Exit Sub
                End If
            End If

            spdMain.Visible = True
            m_frmSyori.CountUp(3)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                strMsg = "処理を中止しました。"
                Exit Sub
            End If

            ' セルポジション初期化
            spdMain.ActiveSheet.SetActiveCell(0, 1)
            ' First scrolls so that row 0, column 1 is at the top-left. Then the active cell moves
            ' to row 0, column 0, which is the hidden key column, using Nearest positioning.
            spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top, FarPoint.Win.Spread.HorizontalPosition.Left)
            spdMain.ActiveSheet.SetActiveCell(0, 0)
            spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

            Call FK01_FncToTopGamen(Me.Handle, strMsg)

            Call m_frmSyori.Close()
            m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim StackData As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & StackData.GetMethod().ReflectedType.ToString & ControlChars.CrLf & StackData.GetMethod().Name

        Finally
            ' The inner Try ignores any failure while closing the progress form, so the re-enable
            ' and the message below still run.
            Try
                If m_frmSyori Is Nothing = False Then
                    Call FK01_FncToTopGamen(Me.Handle, "")
                    Call m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If

            Catch ex As Exception
            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strMsg <> "" Then MessageBox.Show(strMsg, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Returns 0 when both ranges are valid. Otherwise it focuses the To box of the bad range,
    ''' shows the message directly, clears strMsg so Finally does not show it a second time, and
    ''' returns -255.
    ''' </summary>
    Private Function FncErrCheck() As Integer
        Dim strMsg As String = ""

        FncErrCheck = -255

        Try
            ' 受注No
            If Trim(txtJyuNoFr.Text) <> "" And Trim(txtJyuNoTo.Text) <> "" AndAlso String.Format("{0, 9}", txtJyuNoFr.Text) > String.Format("{0, 9}", txtJyuNoTo.Text) Then
                Me.ActiveControl = txtJyuNoTo
                strMsg = "受注Noの範囲指定が不正です"

            ' 受注日
            ElseIf Trim(txtJyuYmdFr.Text) <> "" And Trim(txtJyuYmdTo.Text) <> "" AndAlso txtJyuYmdFr.Text > txtJyuYmdTo.Text Then
                Me.ActiveControl = txtJyuYmdTo
                strMsg = "受注日の範囲指定が不正です"

            Else
                Return 0
            End If

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            MessageBox.Show(strMsg, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            strMsg = ""

        Catch ex As Exception
            Dim StackData As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & StackData.GetMethod().ReflectedType.ToString & ControlChars.CrLf & StackData.GetMethod().Name
        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function

    ''' <summary>
    ''' Fills m_Joken from the screen and loads a fresh _dataSet in order: work table, then JYU_NO,
    ''' then URI or JYU depending on UriTiahi, then SIR. Each step returns a negative value on
    ''' failure, which leaves the Try with the result still -255. A cancel check follows each data
    ''' step.
    ''' </summary>
    Private Function GetGenkaData() As Integer
        Dim strMsg As String = ""

        GetGenkaData = -255

        Try
            Select Case True
                Case radJyuNoGokei.Checked
                    m_Joken.Tyohyo = TyohyoSyu.JyuNoGokei
                Case radJyuNoMeisai.Checked
                    m_Joken.Tyohyo = TyohyoSyu.JyuNoMeisai
                Case radJyuLineNoGokei.Checked
                    m_Joken.Tyohyo = TyohyoSyu.JyuLineNoGokei
                    m_Joken.NouhinKanno = False
                    m_Joken.SumiYmdFr = ""
                    m_Joken.SumiYmdTo = ""
                Case radJyuLineNoMeisai.Checked
                    m_Joken.Tyohyo = TyohyoSyu.JyuLineNoMeisai
                    m_Joken.NouhinKanno = False
                    m_Joken.SumiYmdFr = ""
                    m_Joken.SumiYmdTo = ""
            End Select
            ' Padding to width 9 here matches the form that FncErrCheck used for its range
            ' comparison.
            m_Joken.JyuNoFr = String.Format("{0, 9}", txtJyuNoFr.Text)
            m_Joken.JyuNoTo = String.Format("{0, 9}", txtJyuNoTo.Text)
            m_Joken.JyuYmdFr = txtJyuYmdFr.Text.Trim
            m_Joken.JyuYmdTo = txtJyuYmdTo.Text.Trim
            m_Joken.TokskCd = txtTokskCd.Text
            m_Joken.HinCd = txtHinCd.Text
            ' If no business division is selected, SelectedItem is Nothing and this raises an
            ' exception. The Catch turns it into a message and the method returns -255.
            m_Joken.DenJigyouCd = cboJigyou.SelectedItem.Tag

            ' WorkTBL作成
            If FncMakeWkTbl_1(strMsg) <> 0 Then Exit Try
            m_frmSyori.SetBarValue(3, 0, 0)

            ' The previous result set is disposed before a new one is built, so tables from an
            ' earlier search are never mixed with new ones.
            If _dataSet IsNot Nothing Then _dataSet.Dispose() : _dataSet = Nothing
            _dataSet = New DataSet
            If GetJyuNo(_dataSet, strMsg) < 0 Then Exit Try
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                strMsg = "処理を中止しました。"
                Exit Try
            End If

            ' The sales basis reads amounts from URI, and the order basis reads them from JYU.
            ' ShowData_Gokei reads from the same table on the same flag.
            If m_Joken.UriTiahi Then
                If GetData_Uri(_dataSet, strMsg) < 0 Then Exit Try
            Else
                If GetData_Jyu(_dataSet, strMsg) < 0 Then Exit Try
            End If
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                strMsg = "処理を中止しました。"
                Exit Try
            End If

            If GetData_Sir(_dataSet, strMsg) < 0 Then Exit Try
            m_frmSyori.CountUp(1)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                strMsg = "処理を中止しました。"
                Exit Try
            End If

            GetGenkaData = 0

        Catch ex As Exception
            Dim StackData As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & StackData.GetMethod().ReflectedType.ToString & ControlChars.CrLf & StackData.GetMethod().Name

        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Function

    ''' <summary>
    ''' Builds sheet 0 with one row per JYU_NO entry that has a non-zero order/sales or purchase
    ''' total, and a grand-total row at the bottom. Returns 0 on success and -255 on error or
    ''' cancellation. On cancellation the grand-total row is left unfilled.
    ''' </summary>
    Private Function ShowData_Gokei() As Integer
        Dim strMsg As String = ""
        Dim dyojo As Object = Nothing
        Dim strDenYmd As String
        Dim dcJyuKin As Decimal     ' 受注・売上金額
        Dim dcSirKin As Decimal     ' 仕入金額
        Dim intRowNo As Integer

        ShowData_Gokei = -255

        Try
            ' m_KeiTotal collects the grand totals over the loop below, so it is reset first to
            ' keep an earlier search from adding to them.
            m_KeiTotal.Initialize()

            ' 原価ページ
            spdMain.Sheets(0).Visible = True
            spdMain.ActiveSheetIndex = 0
            spdMain.ActiveSheet.Rows.Clear()

            ' 内訳ページは非表示
            spdMain.Sheets(1).Visible = False

            ' 集計ﾃｰﾌﾞﾙの絞込み
            Dim dt As DataTable = _dataSet.Tables("JYU_NO")

            m_frmSyori.SetBarValue(dt.Rows.Count, 0, 0)

            With spdMain.ActiveSheet
                If m_Joken.UriTiahi Then
                    .ColumnHeader.Cells(0, 3).Text = "売上日"
                    .ColumnHeader.Cells(0, 6).Text = "売上金額"
                Else
                    .ColumnHeader.Cells(0, 3).Text = "受注日"
                    .ColumnHeader.Cells(0, 6).Text = "受注金額"
                End If

                ' For order-line totals, column 1 shows "order-line" and column 2 shows the item
                ' name. The order total type hides column 2.
                If m_Joken.Tyohyo = TyohyoSyu.JyuLineNoGokei Then
                    .ColumnHeader.Cells(0, 1).Text = "受注No-行No"
                    .Columns(2).Visible = True
                Else
                    .ColumnHeader.Cells(0, 1).Text = "受注No"
                    .Columns(2).Visible = False
                End If

                ' Adds one row per order plus one extra for the grand total. Rows for skipped
                ' orders are removed from the end during the loop.
                .AddRows(0, dt.Rows.Count + 1)

                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                ' Column 9 holds a percentage string, not a number, so it uses the right-aligned
                ' text style instead of an amount style.
                .Cells(0, 1, .RowCount - 1, 1).StyleName = C_STYLENAME_TEXT_RIGHT
                .Cells(0, 9, .RowCount - 1, 9).StyleName = C_STYLENAME_TEXT_RIGHT
                .Cells(0, 6, .RowCount - 1, 6).StyleName = C_STYLENAME_KIN  ' 受注・売上金額
                .Cells(0, 7, .RowCount - 1, 7).StyleName = C_STYLENAME_KIN  ' 仕入金額
                .Cells(0, 8, .RowCount - 1, 8).StyleName = C_STYLENAME_KIN  ' 粗利額

                intRowNo = 0
                For i As Integer = 0 To dt.Rows.Count - 1
                    ' 合計行データの作成
                    strDenYmd = ""
                    dcJyuKin = 0
                    dcSirKin = 0

                    Dim strFil As String
                    If m_Joken.Tyohyo = TyohyoSyu.JyuLineNoGokei Then
                        ' JDATA_NO and LINE_NO are put into the filter without quotes, so they are
                        ' compared as numbers in the DataTable expression.
                        strFil = "JDATA_NO = " & CStr(dt.Rows(i)("JDATA_NO")) & " AND LINE_NO = " & CStr(dt.Rows(i)("LINE_NO"))
                    Else
                        strFil = "JDATA_NO = " & CStr(dt.Rows(i)("JDATA_NO"))
                    End If

                    If m_Joken.UriTiahi Then
                        ' 売上最大伝票日付
                        dyojo = _dataSet.Tables("URI").Compute("MAX(DEN_YMD)", strFil)
                        If IsDBNull(dyojo) = False Then strDenYmd = dyojo

                        ' 受注・売上金額計
                        dyojo = _dataSet.Tables("URI").Compute("SUM(ZEIOFF)", strFil)
                        If IsDBNull(dyojo) = False Then dcJyuKin = dyojo
                    Else
                        ' On the order basis the date comes from the order row itself, not from
                        ' the amount table.
                        strDenYmd = dt.Rows(i)("DEN_YMD")

                        ' 受注・売上金額計
                        dyojo = _dataSet.Tables("JYU").Compute("SUM(ZEIOFF)", strFil)
                        If IsDBNull(dyojo) = False Then dcJyuKin = dyojo
                    End If

                    ' 仕入金額計
                    dyojo = _dataSet.Tables("SIR").Compute("SUM(ZEIOFF)", strFil)
                    If IsDBNull(dyojo) = False Then dcSirKin = dyojo

                    ' 全部ゼロの時はスキップ
                    If dcJyuKin = 0 And dcSirKin = 0 Then
                        ' Rows are written from the top using intRowNo, so removing one row from
                        ' the end keeps the count at written rows plus one. For example, with 3
                        ' orders and the second all zero, 4 rows become 3, the third order goes to
                        ' row 1, and the total goes to row 2.
                        .Rows.Remove(.RowCount - 1, 1)
                    Else
                        .Cells(intRowNo, 0).Text = dt.Rows(i)("JDATA_NO")
                        If m_Joken.Tyohyo = TyohyoSyu.JyuLineNoGokei Then
                            ' The line number is padded to three digits. For example, JYU_NO 12345
                            ' with LINE_NO 7 shows as "12345-007".
                            .Cells(intRowNo, 1).Text = CStr(dt.Rows(i)("JYU_NO")) & "-" & String.Format("{0:000}", CInt(dt.Rows(i)("LINE_NO")))
                            .Cells(intRowNo, 2).Text = dt.Rows(i)("HIN_NM1")
                        Else
                            .Cells(intRowNo, 1).Text = dt.Rows(i)("JYU_NO")
                        End If

                        ' 取引先名
                        .Cells(intRowNo, 4).Text = dt.Rows(i)("TOKSK_RM")

                        ' 伝票日付
                        .Cells(intRowNo, 3).Text = Com06_DayFmt(strDenYmd)

                        .Cells(intRowNo, 5).Text = dt.Rows(i)("TAN_RM")

                        ' 受注金額
                        .Cells(intRowNo, 6).Value = dcJyuKin

                        '仕入金額
                        .Cells(intRowNo, 7).Value = dcSirKin

                        ' 粗利額
                        .Cells(intRowNo, 8).Value = dcJyuKin - dcSirKin

                        ' 粗利率
                        If dcJyuKin <> 0 Then
                            ' The margin rate is (amount − purchase) / amount × 100, rounded down
                            ' to one decimal place. For example, 3000 and 2000 give 33.333…, which
                            ' shows as "33.3%". When the amount is 0 the cell is left blank, which
                            ' avoids a division by zero.
                            .Cells(intRowNo, 9).Value = COM07_RoundDecimal((dcJyuKin - dcSirKin) / dcJyuKin * 100, 1, Com07_RoundKbn.Down) & "%"
                        End If

                        intRowNo += 1

                        ' 総合計格納用
                        m_KeiTotal.JyuKin += dcJyuKin
                        m_KeiTotal.SirKin += dcSirKin
                    End If

                    m_frmSyori.CountUp(3)
                    Application.DoEvents()
                    If m_frmSyori.CancelClicked = True Then
                        strMsg = "処理を中止しました。"
                        Exit Try
                    End If

                Next
                dcJyuKin = m_KeiTotal.JyuKin
                dcSirKin = m_KeiTotal.SirKin

                ' After the loop the last row is the spare row from AddRows. It gets the summed
                ' amounts, the margin worked out the same way, and the total background color.
                .Cells(.RowCount - 1, 1).Text = "総合計"
                .Cells(.RowCount - 1, 6).Value = dcJyuKin
                .Cells(.RowCount - 1, 7).Value = dcSirKin
                .Cells(.RowCount - 1, 8).Value = dcJyuKin - dcSirKin
                If dcJyuKin <> 0 Then
                    .Cells(.RowCount - 1, 9).Value = COM07_RoundDecimal((dcJyuKin - dcSirKin) / dcJyuKin * 100, 1, Com07_RoundKbn.Down) & "%"
                End If

                .Rows(.RowCount - 1).BackColor = gcolorGokeiBack

            End With

            SubChangeMode(MyMode.Hyoji)

            ShowData_Gokei = 0

        Catch ex As Exception
            Dim StackData As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & StackData.GetMethod().ReflectedType.ToString & ControlChars.CrLf & StackData.GetMethod().Name

        Finally
            If strMsg <> "" Then MessageBox.Show(strMsg, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function
End Class
