' Runs the search for this lending inquiry form: the button handler validates the period, logs the
' conditions, opens a two-step progress dialog, then calls GetHinYoteiData and ShowData in that
' order. GetHinYoteiData copies the filter controls into the shared condition object m_Joken and
' fetches the data; ShowData rebuilds the period columns of m_sht from m_kikanList and adds one
' row per m_meiRent entry. Each function returns 0 on success and -255 on failure and shows its
' own message box, so the handler only stops at the first negative result. The progress form
' m_frmSyori is created by the handler and used inside GetHinYoteiData, so that function must not
' run on its own.
Imports FarPoint.Win
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread

Partial Public Class LendingInquiryForm
    Inherits FRM_COM01_001

#Region "定数定義 "

#End Region

#Region "プロパティ"

#End Region

#Region "検索ボタン押下時の処理"
    ''' <summary>
    ''' The form stays disabled with a wait cursor while the search runs; the Finally block closes
    ''' any open progress dialog and restores the form on every exit path, and it is the only place
    ''' this handler shows a message.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As System.EventArgs) Handles btnSearch.Click
        Dim msg As String = ""
        Dim opeLog As String
        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '入力値チェック
            If FncErrCheck() < 0 Then
                ' FncErrCheck has already shown its own message, so msg stays empty and the
                ' Finally block shows nothing more.
                Exit Try
            End If

            'ログ書込み
            opeLog = "集約: "
            ' Select Case True takes the first checked radio button; if none is checked, no label
            ' is added.
            Select Case True
                Case rdoTokskBetsu.Checked
                    opeLog = opeLog & rdoTokskBetsu.Text
                Case rdoHinBetsu.Checked
                    opeLog = opeLog & rdoHinBetsu.Text
            End Select
            opeLog = opeLog & ", 照会内容: "
            Select Case True
                Case rdoKasiAll.Checked
                    opeLog = opeLog & rdoKasiAll.Text
                Case rdoKasiYotei.Checked
                    opeLog = opeLog & rdoKasiYotei.Text
                Case rdoKasiJisk.Checked
                    opeLog = opeLog & rdoKasiJisk.Text
            End Select
            ' Only the start date, the trimmed item code and the two radio labels are logged.
            FK01_WriteOpeLog("検索", "期間: " & txtKikanFr.Text & "から, " & _
                                   "商品コード: " & txtHinCd.Text.Trim() & ", " & opeLog)

            '検索中表示
            pnl2.Visible = False

            ' The two labels are the steps of the dialog: GetHinYoteiData calls CountUp(0) after
            ' fetching, and this handler calls CountUp(1) after display.
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ取得中", "データ表示中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            'スプレッドに整形されたデータを取得する
            If GetHinYoteiData() < 0 Then Exit Try
            ' A negative result from either call has already been reported inside it, so Exit Try
            ' leaves msg empty and avoids a second message box.
            m_frmSyori.SetBarValue(1, 0, 0)
            'データ表示
            If ShowData() < 0 Then Exit Try

            pnl2.Visible = False
            m_frmSyori.CountUp(1)   'データ表示

            'キャンセルされたとき
            Application.DoEvents()
            ' DoEvents lets the dialog handle a pending Cancel click before CancelClicked is read;
            ' at this point the rows are already on the sheet.
            If m_frmSyori.CancelClicked Then
                msg = "処理を中止しました。"
                Exit Try
            End If

            'スプレッドの先頭に戻す
            spdMain.ActiveSheet.SetActiveCell(0, 1)
            spdMain.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
            spdMain.ActiveSheet.SetActiveCell(0, 0)
            spdMain.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            FK01_FncToTopGamen(Me.Handle, msg)

            ' Setting m_frmSyori to Nothing here makes the Finally block skip its cleanup on the
            ' success path.
            m_frmSyori.Close()
            m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            'モード設定
            SubChangeMode(MyMode.Hyoji)


        Catch ex As Exception
            ' The message adds the type and name of the current method, taken from a new
            ' StackFrame.
            msg = ex.Message & vbCrLf & vbCrLf & _
                  New StackFrame().GetMethod().ReflectedType.ToString() & vbCrLf & _
                  New StackFrame().GetMethod().Name
        Finally
            ' Errors while closing the dialog are swallowed, so re-enabling the form and showing
            ' msg still happen.
            Try
                If m_frmSyori IsNot Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If msg <> "" Then
                MessageBox.Show(msg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "検索時の入力値エラーチェック"
    ''' <summary>
    ''' Returns 0 when the period input is usable and -255 otherwise, after moving focus to the
    ''' field at fault and showing the reason.
    ''' </summary>
    Private Function FncErrCheck() As Integer
        Dim msg As String = ""

        FncErrCheck = -255

        Try
            ' The end date is checked only for a custom period, because the other period choices
            ' derive the end from the start date.
            If Trim(txtKikanFr.Text) = "" Then      '開始日
                Me.ActiveControl = Me.txtKikanFr
                msg = "期間の開始日を入力してください"
            Else
                If radKikanSitei.Checked Then           '期間指定
                    If Trim(txtKikanTo.Text) = "" Then      '終了日
                        Me.ActiveControl = Me.txtKikanTo
                        msg = "期間の終了日を入力してください"
                    ElseIf Trim(txtKikanFr.Text) > Trim(txtKikanTo.Text) Then   '開始日と終了日の逆転
                        Me.ActiveControl = Me.txtKikanTo
                        msg = "期間の終了日は開始日以降を指定してください"
                    End If
                End If

                If msg = "" Then
                    FncErrCheck = 0
                    Exit Try
                End If
            End If

            ' Reached only with a non-empty msg; the form is re-enabled first because
            ' btnSearch_Click disabled it before calling here.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            MessageBox.Show(msg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Clearing msg stops the Finally block from showing the same message a second time.
            msg = ""

        Catch ex As Exception
            msg = ex.Message & vbCrLf & vbCrLf & _
                  New StackFrame().GetMethod().ReflectedType.ToString() & vbCrLf & _
                  New StackFrame().GetMethod().Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function
#End Region

#Region "検索条件を設定し商品予定表を取得する関数"
    '************************************************************************************************
    '* 言語:Visual Basic
    '* 機能:検索条件を設定し、商品予定表を取得する関数
    '************************************************************************************************
    Private Function GetHinYoteiData() As Integer
        Dim msg As String = ""

        ' Stays -255 unless every step up to the cancel check succeeds.
        GetHinYoteiData = -255
        Try
            ' The start date is stored with its slashes removed.
            m_Joken.SetKikanFr(Trim(txtKikanFr.Text.Replace("/", "")))
            ' The end date is computed from the start date for fixed periods, for example start
            ' plus 3 months; AddMonths clamps to the month's last day, so a start on the 31st plus
            ' one month lands on the last day of a shorter month.
            Select Case True
                Case radKikan3Month.Checked
                    m_Joken.SetKikanTo(Com06_ToDate(txtKikanFr.Text, DATESTR_TYPE.YMD).AddMonths(3).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo))
                Case radKikanHalfYear.Checked
                    m_Joken.SetKikanTo(Com06_ToDate(txtKikanFr.Text, DATESTR_TYPE.YMD).AddMonths(6).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo))
                Case radKikan1Year.Checked
                    m_Joken.SetKikanTo(Com06_ToDate(txtKikanFr.Text, DATESTR_TYPE.YMD).AddYears(1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo))
                Case radKikanSitei.Checked
                    ' A custom period stores the day after the entered end date, not the end date
                    ' itself.
                    m_Joken.SetKikanTo(Com06_ToDate(txtKikanTo.Text, DATESTR_TYPE.YMD).AddDays(1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo))
                Case radKikan1Month.Checked
                    m_Joken.SetKikanTo(Com06_ToDate(txtKikanFr.Text, DATESTR_TYPE.YMD).AddMonths(1).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo))
                ' With no period radio checked, the range falls back to 7 days from the start.
                Case Else
                    m_Joken.SetKikanTo(Com06_ToDate(txtKikanFr.Text, DATESTR_TYPE.YMD).AddDays(7).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo))
            End Select
            m_Joken.ItemCode = Trim(txtHinCd.Text)
            m_Joken.ItemCategoryCode1 = Trim(txtHinBnrCd1.Text)
            m_Joken.ItemCategoryCode2 = Trim(txtHinBnrCd2.Text)
            m_Joken.ItemCategoryCode3 = Trim(txtHinBnrCd3.Text)
            m_Joken.SoukoCd = Trim(txtSoukoCd.Text)
            m_Joken.HinNm_Like = Trim(txtHinmei.Text)
            ' The five item type codes are stored untrimmed, unlike the other text filters.
            m_Joken.ItemTypeCode1 = txtHinKbn1.Text
            m_Joken.ItemTypeCode2 = txtHinKbn2.Text
            m_Joken.ItemTypeCode3 = txtHinKbn3.Text
            m_Joken.ItemTypeCode4 = txtHinKbn4.Text
            m_Joken.ItemTypeCode5 = txtHinKbn5.Text
            m_Joken.TokskCd = Trim(txtTokskCd.Text)
            m_Joken.HaitYmd = Trim(txtHaitYmd.Text)
            m_Joken.EndYmd = Trim(txtEndYmd.Text)
            If rdoAllHin.Checked Then   '集約
                m_Joken.SetHin = 0      '全品
            Else
                m_Joken.SetHin = 1      '品
            End If
            ' GroupByCustomer 0 means grouping by item; ShowData reads this value to choose the
            ' header text of column 4.
            If rdoHinBetsu.Checked Then
                m_Joken.GroupByCustomer = 0        '品別
            Else
                m_Joken.GroupByCustomer = 1        '得意先別
            End If
            If rdoKasiAll.Checked Then  '照会内容
                m_Joken.InquiryMode = 0      '全て
            ElseIf rdoKasiYotei.Checked Then
                m_Joken.InquiryMode = 1   '貸出予定
            Else
                m_Joken.InquiryMode = 2   '貸出実績
            End If

            ' Meisai uses 0 for "with details" and 1 for "without".
            If rdoMeiAri.Checked Then   '明細
                m_Joken.Meisai = 0     '有り
            Else
                m_Joken.Meisai = 1     '無し
            End If

            ' 出庫伝票状態　残
            If chkSyuZan.Checked = False Then
                m_Joken.ShowRemaining = 0
            Else
                m_Joken.ShowRemaining = 1
            End If
            ' 出庫伝票状態　貸出
            If chkSyuKasi.Checked = False Then
                m_Joken.SyuKasi = 0
            Else
                m_Joken.SyuKasi = 1
            End If
            ' 出庫伝票状態　済
            If chkSyuSumi.Checked = False Then
                m_Joken.SyuSumi = 0
            Else
                m_Joken.SyuSumi = 1
            End If
            ' 出庫伝票状態　出済+予約
            If chkSyuSyuYoyaku.Checked = False Then
                m_Joken.ShowRepairReserved = 0
            Else
                m_Joken.ShowRepairReserved = 1
            End If
            ' 出庫伝票状態　出済
            If chkSyuSyu.Checked = False Then
                m_Joken.ShowRepairing = 0
            Else
                m_Joken.ShowRepairing = 1
            End If
            ' 出庫伝票状態　出済+済
            If chkSyuSyuSumi.Checked = False Then
                m_Joken.SyuSyuSumi = 0
            Else
                m_Joken.SyuSyuSumi = 1
            End If
            ' 返却予定日
            If chkHenYmd.Checked = False Then
                m_Joken.ReturnDateFlag = 0
            Else
                m_Joken.ReturnDateFlag = 1
            End If

            ' Uses the dialog created by btnSearch_Click; m_frmSyori must already exist here.
            m_frmSyori.SetBarValue(1, 0, 0)

            '商品予定表 データ取得
            If GetData(msg) < 0 Then Exit Try

            m_frmSyori.CountUp(0)    'データ取得
            ' Gives the dialog a chance to register a Cancel click made during the fetch.
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                msg = "処理を中止しました。"
                Exit Try
            End If

            GetHinYoteiData = 0
        Catch ex As Exception
            msg = ex.Message & vbCrLf & vbCrLf & _
                  New StackFrame().GetMethod().ReflectedType.ToString() & vbCrLf & _
                  New StackFrame().GetMethod().Name
        Finally
            If msg <> "" Then MessageBox.Show(msg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function
#End Region

#Region "商品予定表データをスプレッドに設定する関数"

    ''' <summary>
    ''' Rebuilds the period part of the sheet on each search, fills it with rows, and marks weekends
    ''' and the start date.
    ''' </summary>
    Private Function ShowData() As Integer
        Dim msg As String = ""

        ShowData = -255
        ' Sheet column indexes of Sunday (lstHuyo) and Saturday (lst土) columns, collected while
        ' headers are built and used for borders once rows exist.
        Dim lstHuyo As List(Of Integer) = New List(Of Integer)
        Dim lst土 As List(Of Integer) = New List(Of Integer)

        Try

            '期間の列数のカウント
            Dim colKikanCnt As Integer = 11 + m_kikanList.Count

            'シートの行数を一旦クリア
            m_sht.RowCount = 0
            ' Removes the previous search's period columns and keeps the fixed columns before
            ' C_DSN_KIKAN_START_COL; the guard avoids a removal with zero count.
            If m_sht.Columns.Count > C_DSN_KIKAN_START_COL Then
                m_sht.Columns.Remove(C_DSN_KIKAN_START_COL, m_sht.Columns.Count - C_DSN_KIKAN_START_COL)
            End If

            '残数集計エリア確保
            m_sht.Columns.Add(C_DSN_KIKAN_START_COL, m_kikanList.Count)
            ' The width is set on a range of colKikanCnt columns starting at the first period
            ' column.
            m_sht.Columns(C_DSN_KIKAN_START_COL, colKikanCnt).Width = 35

            For ii As Integer = 0 To m_kikanList.Count - 1
                ' ColSpan -1 marks a column covered by an earlier merged month cell; a span over 1
                ' shows year and month, a span of 1 shows the month only, e.g. ColSpan 3 merges
                ' three date columns under one label.
                If m_kikanList(ii).ColSpan <> -1 Then
                    '列結合する
                    m_sht.ColumnHeader.Cells(0, ii + C_DSN_KIKAN_START_COL).ColumnSpan = m_kikanList(ii).ColSpan
                    If m_kikanList(ii).ColSpan > 1 Then
                        m_sht.ColumnHeader.Cells(0, ii + C_DSN_KIKAN_START_COL).Text = m_kikanList(ii).dateYmd.ToString("yyyy年MM月", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                    Else
                        m_sht.ColumnHeader.Cells(0, ii + C_DSN_KIKAN_START_COL).Text = m_kikanList(ii).dateYmd.ToString("MM月", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                    End If
                End If
                m_sht.ColumnHeader.Cells(1, ii + C_DSN_KIKAN_START_COL).Text = m_kikanList(ii).dateYmd.ToString("dd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                m_sht.ColumnHeader.Cells(2, ii + C_DSN_KIKAN_START_COL).Text = m_kikanList(ii).DayOfWeekName
                '当日列の場合背景色を設定
                If Now.ToString("yyyyMMdd") = m_kikanList(ii).dateYmd.ToString("yyyyMMdd") Then
                    m_sht.ColumnHeader.Cells(1, ii + C_DSN_KIKAN_START_COL).BackColor = Color.Orange
                    m_sht.ColumnHeader.Cells(2, ii + C_DSN_KIKAN_START_COL).BackColor = Color.Orange
                End If

                ' Weekday names are compared with the Japanese characters for Sunday and Saturday.
                Select Case m_kikanList(ii).DayOfWeekName
                    Case "日"   '曜日が日曜日の場合、色を変える
                        m_sht.ColumnHeader.Cells(2, ii + C_DSN_KIKAN_START_COL).ForeColor = Color.Red
                        lstHuyo.Add(ii + C_DSN_KIKAN_START_COL)
                    Case "土"   '曜日が土曜日の場合、色を変える
                        m_sht.ColumnHeader.Cells(2, ii + C_DSN_KIKAN_START_COL).ForeColor = Color.Blue
                        lst土.Add(ii + C_DSN_KIKAN_START_COL)
                End Select

                ' The column whose DateKey equals m_startYmd gets white-on-navy day text.
                If m_kikanList(ii).DateKey = m_startYmd Then
                    m_sht.ColumnHeader.Cells(1, ii + C_DSN_KIKAN_START_COL).ForeColor = Color.White
                    m_sht.ColumnHeader.Cells(1, ii + C_DSN_KIKAN_START_COL).BackColor = Color.Navy
                End If

            Next

            m_sht.RowHeader.Visible = False

            '商品期間ごとの値をメインスプレッドに表示する
            For ii As Integer = 0 To m_meiRent.Count - 1
                ' A failing row stops the fill and leaves ShowData at -255.
                If SpdAddRow(m_meiRent(ii), True, False) < 0 Then Exit Try
            Next

            If m_Joken.GroupByCustomer = 0 Then
                m_sht.ColumnHeader.Cells(0, 4).Text = "商品/得意先"
            Else
                m_sht.ColumnHeader.Cells(0, 4).Text = "得意先/商品"
            End If

            ' Borders run after the rows are added because each range spans m_sht.RowCount rows;
            ' the ComplexBorder sets only one side, drawing a single red or blue line down each
            ' weekend column.
            For ii As Integer = 0 To lstHuyo.Count - 1
                Dim rng As CellRange = New CellRange(0, lstHuyo(ii), m_sht.RowCount, 1)
                Dim b As ComplexBorderSide = New ComplexBorderSide(ComplexBorderSideStyle.ThinLine, Color.Red)
                m_sht.SetOutlineBorder(rng, New ComplexBorder(b, Nothing, Nothing, Nothing))
            Next
            For ii As Integer = 0 To lst土.Count - 1
                Dim rng As CellRange = New CellRange(0, lst土(ii), m_sht.RowCount, 1)
                Dim b As ComplexBorderSide = New ComplexBorderSide(ComplexBorderSideStyle.ThinLine, Color.Blue)
                m_sht.SetOutlineBorder(rng, New ComplexBorder(b, Nothing, Nothing, Nothing))
            Next
            ShowData = 0
        Catch ex As Exception
            msg = ex.Message & vbCrLf & vbCrLf & _
                  New StackFrame().GetMethod().ReflectedType.ToString() & vbCrLf & _
                  New StackFrame().GetMethod().Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function
#End Region

End Class
