' Collects the trend-tab search conditions from the form into m_Joken and builds per-month closing
' and settlement date lists. It then fills m_ds with trend data, and renders either the ranking
' table or the trend tables into the spdMain grid. GetSuiiData must run before ShowData_Suii,
' because the display loop reads both m_ds and the month lists that GetSuiiData builds.
' ShowData_Juni reads only the first table of m_ds and draws on sheet 0. ShowData_Suii treats
' sheet 1 as a template and clones it into sheets from index 2 on, one per table. Each method
' returns edbSuccess or edbSystemError and shows its own error message in Finally.
Option Explicit On

Imports FarPoint.Win.Spread.TypeSpell
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.CalcEngine

Imports EBDTL_NET
Imports System.Diagnostics
Imports System.Globalization

Partial Public Class FRM_LU41_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Returns edbSuccess only after every date list is built and GetData_Suii succeeds. Any step
    ''' that sets strMsg and exits leaves the result at edbSystemError, and the Finally block then
    ''' shows that message.
    ''' </summary>
    Private Function GetSuiiData() As Int32
        Dim strMsg As String = ""
        Dim ds As DataSet = Nothing
        Dim dr As DataRow

        GetSuiiData = edbSystemError

        Try

            '「得意先数字の推移」データを取得
            m_Joken.Tyohyo = TyohyoSyu.Suii

            '画面の抽出条件入力(おもて)をクラスに格納
            m_Joken.KikanFr = Trim(txtKikanFr.Text) & "01"
            m_Joken.KikanTo = Trim(txtKikanTo.Text) & "01"
            ' The combo's SelectedIndex is cast straight to SyukeiTaisyo, so the order of the
            ' combo items must match the order of the enum values.
            m_Joken.Syukei = CType(cboSyukei.SelectedIndex, SyukeiTaisyo)

            '「画面の抽出条件入力(うら)」(数字の推移タブ)をクラスに格納
            m_Joken.SubJokenSuii.SortType = CType(cboSort.SelectedItem.Tag, SuiiSortType)
            m_Joken.SubJokenSuii.DenJigyouCd = CType(cboJuni_Jigyou.SelectedItem.Tag, String)

            With m_Joken
                ' The txtBunrui text goes to a different condition field depending on the
                ' grouping. Toksk and Seqsk share TokskBnrCd. For groupings not listed here, none
                ' of these fields is assigned, so they keep whatever value they already had.
                Select Case .Syukei
                    Case SyukeiTaisyo.Toksk, SyukeiTaisyo.Seqsk
                        m_Joken.TokskBnrCd = txtBunrui.Text
                    Case SyukeiTaisyo.Hin
                        m_Joken.HinBnrCd1 = txtBunrui.Text
                    Case SyukeiTaisyo.Tanto
                        .BukaCd = txtBunrui.Text
                    Case SyukeiTaisyo.Buka
                        m_Joken.JigyouCd = txtBunrui.Text
                End Select
                '売上/粗利
                .SubJokenSuii.KoumokuUri = chkUri.Checked
                .SubJokenSuii.KoumokuAra = chkAra.Checked

                .chkRental = chkRental.Checked
                .chkSaleOther = chkSaleOther.Checked


                Dim strMonSimYmd As String = ""
                ' Both lists are cleared first, so rerunning the search does not add months on top
                ' of the previous run.
                .SubJokenSuii.monSimYmd.Clear()
                .SubJokenSuii.setlYmd.Clear()
                Dim dtmWork As DateTime = Com06_ToDate(.KikanFr, Com06.DATESTR_TYPE.YMD)
                ' Walks month by month from KikanFr and adds one closing date and one settlement
                ' date per month, for at most 24 months. If KikanTo is more than 24 months away,
                ' the loop ends after 24 entries and siteiTukisu is not assigned here.
                For intSiteiTukisu As Int32 = 1 To 24
                    '月次締日
                    If FK01_CalcMonSimYmd(dtmWork.ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo), strMonSimYmd) < 0 Then
                        strMsg = "月次締切日の算出に失敗しました"
                        Exit Function
                    Else
                        .SubJokenSuii.monSimYmd.Add(strMonSimYmd)
                    End If
                    '決算年月日
                    If FK01_CalcKessanYmd(dtmWork.ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo), strMonSimYmd) < 0 Then
                        strMsg = "決算年月日の算出に失敗しました"
                        Exit Function
                    Else
                        .SubJokenSuii.setlYmd.Add(strMonSimYmd)
                    End If
                    ' A plain string comparison works because both sides are yyyyMMdd. Example:
                    ' From 202401, To 202403 adds 20240101, 20240201 and 20240301. The third pass
                    ' matches, so three dates are listed and siteiTukisu becomes 2.
                    If dtmWork.ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo) >= .KikanTo Then
                        m_Joken.SubJokenSuii.siteiTukisu = intSiteiTukisu - 1
                        Exit For
                    End If
                    dtmWork = dtmWork.AddMonths(+1)
                Next

                '前期該当区間
                .SubJokenSuii.zenSimYmd.Clear()
                Dim strWZenSimYmd As String
                ' Builds the matching date one year earlier by subtracting 1 from the first four
                ' characters and keeping the next four. For example, "20240331" becomes
                ' "20230331". This assumes 8-character dates.
                For intCnt As Integer = 0 To .SubJokenSuii.monSimYmd.Count - 1
                    strWZenSimYmd = .SubJokenSuii.monSimYmd(intCnt)
                    strWZenSimYmd = CStr(CInt(strWZenSimYmd.Substring(0, 4)) - 1) + strWZenSimYmd.Substring(4, 4)
                    .SubJokenSuii.zenSimYmd.Add(strWZenSimYmd)
                Next
                ds = New DataSet
                If FK01_GetHanbInfoAll(ds, strMsg) < 0 Then Exit Function

                Dim dt As DataTable = ds.Tables(0)
                ' Keying the table on SETL_YMD lets Rows.Find below look up the row for each
                ' month's settlement date directly.
                dt.PrimaryKey = New DataColumn() {dt.Columns("SETL_YMD")}

                .SubJokenSuii.keikaTukisu.Clear()

                ' For each month, finds the row for its settlement date. If no row exists, the
                ' method stops with an error.
                For intCntX As Integer = 0 To .SubJokenSuii.monSimYmd.Count - 1
                    dr = dt.Rows.Find(.SubJokenSuii.setlYmd.Item(intCntX))
                    If dr Is Nothing Then
                        strMsg = "経過月数の設定に失敗しました"
                        Exit Function
                    Else
                        ' Finds which of MON_SIMYMD_1 to MON_SIMYMD_12 equals that month's closing
                        ' date and records that position (1–12). If no column matches, nothing is
                        ' added for that month, so keikaTukisu can end up shorter than monSimYmd.
                        For intCntJ As Integer = 1 To 12
                            If .SubJokenSuii.monSimYmd.Item(intCntX) = CStr(dr.Item("MON_SIMYMD_" & intCntJ)) Then
                                .SubJokenSuii.keikaTukisu.Add(CStr(intCntJ))
                                Exit For
                            End If
                        Next
                    End If
                Next

            End With

            ' The previous m_ds is released before a new one is filled, because the display
            ' methods read m_ds after this method returns.
            If Not m_ds Is Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If

            m_ds = New DataSet

            '「数字の推移」データを取得
            If GetData_Suii(m_ds, strMsg) < 0 Then Exit Function

            GetSuiiData = edbSuccess
        Catch exc As Exception
            ' A new StackTrace built inside the Catch has this method as frame 0. The message
            ' therefore names this class and method together with the exception text.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = exc.Message & vbCrLf & vbCrLf & _
                     sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                     sf.GetMethod().Name

        Finally
            ' Only the local ds used for the date lookup is disposed here. m_ds is kept for
            ' ShowData_Suii.
            If Not ds Is Nothing Then
                ds.Dispose()
                ds = Nothing
            End If
            If strMsg <> "" Then
                MessageBox.Show(strMsg, _
                                "売上分析表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function


    ''' <summary>
    ''' Shows the ranking on sheet 0, one grid row per row of m_ds.Tables(0), and treats the final
    ''' row as the total row. It also removes any trend sheets left by ShowData_Suii.
    ''' </summary>
    Private Function ShowData_Juni() As Int32
        Dim strMsg As String = ""
        ShowData_Juni = edbSystemError

        Try

            ' The ranking uses a single sheet, so the tab strip is hidden and the trend template
            ' on sheet 1 is hidden too.
            spdMain.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
            spdMain.Sheets(0).Visible = True
            spdMain.ActiveSheetIndex = 0
            spdMain.Sheets(1).Visible = False
            ' Removes the generated sheets from the end backward, so each RemoveAt index stays
            ' valid while the collection shrinks.
            For intCnt As Integer = spdMain.Sheets.Count - 1 To 2 Step -1
                spdMain.Sheets.RemoveAt(intCnt)
            Next

            With spdMain.ActiveSheet
                .RowCount = 0

                ' Column 3 is hidden by default and shown only for the Hin grouping, where it
                ' holds the gstrKIKAKU_TITLE value.
                .Columns(3).Visible = False
                'タイトル セット
                Select Case m_Joken.Syukei
                    Case SyukeiTaisyo.Toksk
                        .ColumnHeader.Cells(0, 1).Text = "得意先コード"
                        .ColumnHeader.Cells(0, 2).Text = "得意先略名"
                    Case SyukeiTaisyo.TokskBnr
                        .ColumnHeader.Cells(0, 1).Text = "得意先分類ｺｰﾄﾞ"
                        .ColumnHeader.Cells(0, 2).Text = "得意先分類名"
                    Case SyukeiTaisyo.Seqsk
                        .ColumnHeader.Cells(0, 1).Text = "請求先コード"
                        .ColumnHeader.Cells(0, 2).Text = "請求先略名"
                    Case SyukeiTaisyo.Hin
                        .ColumnHeader.Cells(0, 1).Text = "商品コード"
                        .ColumnHeader.Cells(0, 2).Text = "商品略名"
                        .ColumnHeader.Cells(0, 3).Text = gstrKIKAKU_TITLE
                        .Columns(3).Visible = True
                    Case SyukeiTaisyo.HinBnr1
                        .ColumnHeader.Cells(0, 1).Text = gstrHIN_BNR1 & "ｺｰﾄﾞ"
                        .ColumnHeader.Cells(0, 2).Text = gstrHIN_BNR1 & "名"
                    Case SyukeiTaisyo.Tanto
                        .ColumnHeader.Cells(0, 1).Text = "担当者コード"
                        .ColumnHeader.Cells(0, 2).Text = "担当者略名"
                    Case SyukeiTaisyo.Buka
                        .ColumnHeader.Cells(0, 1).Text = "部課コード"
                        .ColumnHeader.Cells(0, 2).Text = "部課略名"
                    Case SyukeiTaisyo.Jigyou
                        .ColumnHeader.Cells(0, 1).Text = "事業所コード"
                        .ColumnHeader.Cells(0, 2).Text = "事業所略名"
                    Case SyukeiTaisyo.Hinsyu
                        .ColumnHeader.Cells(0, 1).Text = "商品種別コード"
                        .ColumnHeader.Cells(0, 2).Text = "商品種別略名"
                    Case SyukeiTaisyo.Tiku
                        .ColumnHeader.Cells(0, 1).Text = "地区コード"
                        .ColumnHeader.Cells(0, 2).Text = "地区名"
                    Case SyukeiTaisyo.Mokuteki
                        .ColumnHeader.Cells(0, 1).Text = "使用目的コード"
                        .ColumnHeader.Cells(0, 2).Text = "使用目的名"
                End Select
                ' Column 4 shows the ranked item and column 9 a secondary amount. With Uri, column
                ' 9 shows the gross-profit amount; with Ara or Sur, it shows the sales amount.
                Select Case m_Joken.SubJokenJuni.Koumoku
                    Case JuniKoumoku.Uri
                        .ColumnHeader.Cells(0, 4).Text = "売上金額"
                        .ColumnHeader.Cells(0, 9).Text = "粗利金額"
                    Case JuniKoumoku.Ara
                        .ColumnHeader.Cells(0, 4).Text = "粗利金額"
                        .ColumnHeader.Cells(0, 9).Text = "売上金額"
                    Case JuniKoumoku.Sur
                        .ColumnHeader.Cells(0, 4).Text = "売上数量"
                        .ColumnHeader.Cells(0, 9).Text = "売上金額"
                End Select

                Dim dt As DataTable = m_ds.Tables(0)
                Dim intRow As Integer = 0

                ' Each data row appends one grid row. Column 4 gets the quantity style when
                ' ranking by quantity and the currency style otherwise.
                For intCnt As Integer = 0 To dt.Rows.Count - 1
                    .AddRows(.RowCount, 1)
                    intRow = .RowCount - 1
                    .Cells(intRow, 0).StyleName = C_STYLENAME_CURRENCY    '順位
                    .Cells(intRow, 1, intRow, 3).StyleName = C_STYLENAME_TEXT
                    .Cells(intRow, 5, intRow, 7).StyleName = C_STYLENAME_TEXT_RIGHT
                    If m_Joken.SubJokenJuni.Koumoku = JuniKoumoku.Sur Then
                        .Cells(intRow, 4).StyleName = C_STYLENAME_SUR
                    Else
                        .Cells(intRow, 4).StyleName = C_STYLENAME_CURRENCY
                    End If
                    .Cells(intRow, 8, intRow, 9).StyleName = C_STYLENAME_CURRENCY    '前期該当区間 / 補助金額

                    ' The columns map in order to JUNI, GRP_CD, GRP_RM, KIKAKU, KOUMOKU_SEL,
                    ' KOUSEIHI, RUIKEIHI, NOBIRITU, KOUMOKU_ZEN and KOUMOKU_HOJO.
                    .Cells(intRow, 0).Value = dt.Rows(intCnt).Item("JUNI")
                    .Cells(intRow, 1).Text = dt.Rows(intCnt).Item("GRP_CD").ToString
                    .Cells(intRow, 2).Text = dt.Rows(intCnt).Item("GRP_RM").ToString
                    .Cells(intRow, 3).Text = dt.Rows(intCnt).Item("KIKAKU").ToString
                    .Cells(intRow, 4).Value = dt.Rows(intCnt).Item("KOUMOKU_SEL")
                    .Cells(intRow, 5).Text = dt.Rows(intCnt).Item("KOUSEIHI").ToString
                    .Cells(intRow, 6).Text = dt.Rows(intCnt).Item("RUIKEIHI").ToString
                    .Cells(intRow, 7).Text = dt.Rows(intCnt).Item("NOBIRITU").ToString
                    .Cells(intRow, 8).Value = dt.Rows(intCnt).Item("KOUMOKU_ZEN")
                    .Cells(intRow, 9).Value = dt.Rows(intCnt).Item("KOUMOKU_HOJO")
                Next

                '合計行は、ロック
                .FrozenTrailingRowCount = 1
                ' The last grid row is frozen at the bottom and coloured as the total. The data is
                ' therefore expected to end with its total row.
                .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).BackColor = gcolorGokeiBack
                .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = gcolorGokeiFore
            End With

            ' The form is switched to the Hyoji mode only after the grid is filled.
            SubChangeMode(MyMode.Hyoji)

            ShowData_Juni = edbSuccess
        Catch exc As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = exc.Message & vbCrLf & vbCrLf & _
                     sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                     sf.GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, _
                                "売上分析表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function


    ''' <summary>
    ''' Builds one trend sheet per table in m_ds by cloning the template on sheet 1. Each clone gets
    ''' month columns from monSimYmd plus a total column and an average column.
    ''' </summary>
    Private Function ShowData_Suii() As Int32

        Dim strMsg As String = ""
        Dim intEndCol As Integer
        ShowData_Suii = edbSystemError

        Try

            ' Tabs are shown only when there is more than one table, since each table gets its own
            ' sheet.
            If m_ds.Tables.Count = 1 Then
                spdMain.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Never
            Else
                spdMain.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.AsNeeded
            End If
            ' Sheet 1 is made active before sheet 0 is hidden. Sheets from index 2 on, left by an
            ' earlier run, are then removed so only fresh clones remain.
            spdMain.ActiveSheetIndex = 1
            spdMain.Sheets(0).Visible = False
            For intCnt As Integer = spdMain.Sheets.Count - 1 To 2 Step -1
                spdMain.Sheets.RemoveAt(intCnt)
            Next
            '表の数ループ
            For intTableCnt As Integer = 0 To m_ds.Tables.Count - 1
                Dim shTemp As SheetView = Nothing
                '元のシートをコピー
                shTemp = CType(FarPoint.Win.Serializer.LoadObjectXml(GetType(SheetView), FarPoint.Win.Serializer.GetObjectXml(spdMain.Sheets(1), "CopySheet"), "CopySheet"), SheetView)
                If shTemp Is Nothing Then
                    strMsg = "シートのコピーに失敗しました"
                    Exit Function
                End If
                ' The sheet name starts from the table name and is passed through CheckSameSheetNm
                ' against the existing sheets.
                shTemp.SheetName = SpdComm.CheckSameSheetNm(spdMain, m_ds.Tables(intTableCnt).TableName, False, 0)
                shTemp.Visible = True
                spdMain.Sheets.Add(shTemp)
                spdMain.ActiveSheet = spdMain.Sheets(spdMain.Sheets.Count - 1)

                '表示
                With spdMain.ActiveSheet

                    .RowCount = 0

                    ' Columns 0, 1, 4 and 6 are hidden. Column 1 still receives the row back
                    ' colour, which the banding step below reads.
                    .RowHeader.Visible = False
                    .Columns(0).Visible = False
                    .Columns(1).Visible = False
                    .Columns(4).Visible = False
                    .Columns(6).Visible = False

                    'タイトル セット
                    Select Case m_Joken.Syukei
                        Case SyukeiTaisyo.Toksk
                            .ColumnHeader.Cells(0, 2).Text = "得意先コード"
                            .ColumnHeader.Cells(0, 3).Text = "得意先略名"
                        Case SyukeiTaisyo.TokskBnr
                            .ColumnHeader.Cells(0, 2).Text = "得意先分類ｺｰﾄﾞ"
                            .ColumnHeader.Cells(0, 3).Text = "得意先分類名"
                        Case SyukeiTaisyo.Seqsk
                            .ColumnHeader.Cells(0, 2).Text = "請求先コード"
                            .ColumnHeader.Cells(0, 3).Text = "請求先略名"
                        Case SyukeiTaisyo.Hin
                            .ColumnHeader.Cells(0, 2).Text = "商品コード"
                            .ColumnHeader.Cells(0, 3).Text = "商品略名"
                        Case SyukeiTaisyo.HinBnr1
                            .ColumnHeader.Cells(0, 2).Text = gstrHIN_BNR1 & "コード"
                            .ColumnHeader.Cells(0, 3).Text = gstrHIN_BNR1 & "名"
                        Case SyukeiTaisyo.Tanto
                            .ColumnHeader.Cells(0, 2).Text = "担当者コード"
                            .ColumnHeader.Cells(0, 3).Text = "担当者略名"
                        Case SyukeiTaisyo.Buka
                            .ColumnHeader.Cells(0, 2).Text = "部課コード"
                            .ColumnHeader.Cells(0, 3).Text = "部課略名"
                        Case SyukeiTaisyo.Jigyou
                            .ColumnHeader.Cells(0, 2).Text = "事業所コード"
                            .ColumnHeader.Cells(0, 3).Text = "事業所略名"
                        Case SyukeiTaisyo.Hinsyu
                            .ColumnHeader.Cells(0, 2).Text = "商品種別コード"
                            .ColumnHeader.Cells(0, 3).Text = "商品種別略名"
                        Case SyukeiTaisyo.Tiku
                            .ColumnHeader.Cells(0, 2).Text = "地区コード"
                            .ColumnHeader.Cells(0, 3).Text = "地区名"
                        Case SyukeiTaisyo.Mokuteki
                            .ColumnHeader.Cells(0, 2).Text = "使用目的コード"
                            .ColumnHeader.Cells(0, 3).Text = "使用目的名"
                    End Select

                    ' Inserts the month count plus 1 columns at index 8, after the template's
                    ' first eight. Example: 3 months inserts 4 columns, giving months at 8–10, the
                    ' total at 11 and the average at 12. Column 12 exists only because the
                    ' template already reaches index 8 and that column shifts right.
                    .Columns.Add(8, m_Joken.SubJokenSuii.monSimYmd.Count - 1 + 2)
                    For ii As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1
                        intEndCol = 8 + ii
                        .Columns(intEndCol).Width = 117
                        ' Turns a closing date such as "20240331" into the header "2024年03月度".
                        .ColumnHeader.Cells(0, intEndCol).Text = Strings.Left(m_Joken.SubJokenSuii.monSimYmd.Item(ii), 4) & "年" & Mid(m_Joken.SubJokenSuii.monSimYmd.Item(ii), 5, 2) & "月度"
                    Next
                    intEndCol += 1
                    .Columns(intEndCol).Width = 117
                    .ColumnHeader.Cells(0, intEndCol).Text = "合計"
                    intEndCol += 1
                    .Columns(intEndCol).Width = 117
                    .ColumnHeader.Cells(0, intEndCol).Text = "月平均"

                    Dim dt As DataTable = m_ds.Tables(intTableCnt)
                    Dim intRow As Integer = 0

                    ' Each table row fills the code, name, measure name and item name. It then
                    ' fills TUKI_1 to TUKI_n for n months, followed by the total and average.
                    For intCnt As Integer = 0 To dt.Rows.Count - 1
                        .AddRows(.RowCount, 1)
                        intRow = .RowCount - 1
                        .Cells(intRow, 2, intRow, 7).StyleName = C_STYLENAME_TEXT
                        .Cells(intRow, 8, intRow, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT_RIGHT
                        .Cells(intRow, 2).Text = dt.Rows(intCnt).Item("CD").ToString
                        .Cells(intRow, 3).Text = dt.Rows(intCnt).Item("RM").ToString
                        .Cells(intRow, 5).Text = dt.Rows(intCnt).Item("URI_ARA_NM").ToString
                        .Cells(intRow, 7).Text = dt.Rows(intCnt).Item("KOUMOKU_NM").ToString

                        For ii As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1
                            intEndCol = 8 + ii
                            .Cells(intRow, intEndCol).Text = dt.Rows(intCnt).Item("TUKI_" & CStr(ii + 1)).ToString
                        Next
                        intEndCol += 1
                        ' A blank GOUKEI or HEIKIN is shown as "0" rather than an empty cell.
                        If dt.Rows(intCnt).Item("GOUKEI").ToString.Trim = "" Then
                            .Cells(intRow, intEndCol).Text = "0"
                        Else
                            .Cells(intRow, intEndCol).Text = dt.Rows(intCnt).Item("GOUKEI").ToString
                        End If
                        intEndCol += 1
                        If dt.Rows(intCnt).Item("HEIKIN").ToString.Trim = "" Then
                            .Cells(intRow, intEndCol).Text = "0"
                        Else
                            .Cells(intRow, intEndCol).Text = dt.Rows(intCnt).Item("HEIKIN").ToString
                        End If
                    Next
                    '各社ごとに表示色を変更
                    If .RowCount <> 0 Then
                        Dim ii As Integer
                        ' Rows are handled in blocks of 5, with column 5 merged across each block,
                        ' so the row count must be a multiple of 5. Each block takes the opposite
                        ' colour of the last row of the block before it, read from column 1. For
                        ' example, rows 0–4 are white, 5–9 light blue and 10–14 white.
                        For intCnt As Integer = 0 To .RowCount - 1 Step 5
                            If intCnt = 0 Then
                                .Cells(intCnt, 0, intCnt + 5 - 1, .ColumnCount - 1).BackColor = Color.White
                                .Cells(intCnt, 5).RowSpan = 5
                            Else
                                If .Cells(intCnt - 1, 1).BackColor = gcolorLightBlue Then
                                    .Cells(intCnt, 0, intCnt + 5 - 1, .ColumnCount - 1).BackColor = Color.White
                                Else
                                    .Cells(intCnt, 0, intCnt + 5 - 1, .ColumnCount - 1).BackColor = gcolorLightBlue
                                End If
                                .Cells(intCnt, 5).RowSpan = 5
                            End If
                        Next

                        ' When both sales and gross profit are selected, each group spans two
                        ' 5-row blocks, so the code and name columns are merged over 10 rows
                        ' instead of 5.
                        If m_Joken.SubJokenSuii.KoumokuUri And m_Joken.SubJokenSuii.KoumokuAra Then
                            ii = 10
                        Else
                            ii = 5
                        End If
                        For intCnt As Integer = 0 To .RowCount - 1 Step ii
                            .Cells(intCnt, 2).RowSpan = ii
                            .Cells(intCnt, 3).RowSpan = ii
                        Next

                        ' The final group (10 or 5 rows) is frozen at the bottom and coloured as
                        ' the total.
                        If m_Joken.SubJokenSuii.KoumokuUri And m_Joken.SubJokenSuii.KoumokuAra Then
                            .FrozenTrailingRowCount = 10
                            .Cells(.RowCount - 10, 0, .RowCount - 1, .ColumnCount - 1).BackColor = gcolorGokeiBack
                            .Cells(.RowCount - 10, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = gcolorGokeiFore
                        Else
                            .FrozenTrailingRowCount = 5
                            .Cells(.RowCount - 5, 0, .RowCount - 1, .ColumnCount - 1).BackColor = gcolorGokeiBack
                            .Cells(.RowCount - 5, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = gcolorGokeiFore
                        End If
                    End If

                End With
            Next

            ' Index 2 is the first generated sheet, because sheets 0 and 1 are the hidden ranking
            ' sheet and the hidden template.
            spdMain.ActiveSheetIndex = 2

            SubChangeMode(MyMode.Hyoji)

            ShowData_Suii = edbSuccess
        Catch exc As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strMsg = exc.Message & vbCrLf & vbCrLf & _
                     sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                     sf.GetMethod().Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, _
                                "売上分析表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

End Class
