' Builds the order-by-order cost listing on the second sheet of spdMain. ShowData_Meisai walks the
' JYU_NO table and, for each order, appends a header row. It then has ShowData_MeisaiUri or
' ShowData_MeisaiJyu append sales or order detail rows in the left-hand columns.
' ShowData_MeisaiSir writes purchase rows into the right-hand columns of those same rows, adding
' rows only when there are more purchases. ShowData_MeisaiKei then appends a subtotal row, and
' SpdWriteKeisen frames the block. The per-order totals in _orderCostTotals are reset for each
' order, filled by the detail methods, and folded into m_KeiTotal for the final grand-total row.
' Each helper returns a negative value after showing its own message box, which makes the caller
' stop.
Option Strict Off
Option Explicit On

Imports VBReport.Document
Imports VBReport
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports GrapeCity.Spreadsheet
Imports System.Runtime.InteropServices
Imports DS
Imports VBReport.Shared
Imports OfficeOpenXml
Imports System.Windows.Forms
Imports DGHLP

Partial Public Class OrderCostReportForm
    Inherits FRM_COM01_001 '共通システム基本用フォーム

#Region "●宣言"

#Region "スタイル情報"
#End Region


#Region "シート共通定数"
    ''' <summary>
    ''' Column index of the purchase quantity cell in a detail row. The neighbouring purchase
    ''' columns (8–10, 12, 13) are written as literals in ShowData_MeisaiSir.
    ''' </summary>
    Private Const C_DSN_COLS_MEI As Integer = 11 '01 データ数量列
#End Region
#End Region

#Region "●変数"

#Region "モード値を格納します（"
#End Region


#Region "データセット"


#End Region

#Region "計"
#End Region

#End Region


    ''' <summary>
    ''' Fills sheet 1 from scratch and returns 0 on success. It returns -255 when a helper fails,
    ''' when the user cancels, or on an exception. Each GoTo PROC_EXIT inside the Try still runs the
    ''' Finally block, so any pending message is shown before the function returns.
    ''' </summary>
    Private Function ShowData_Meisai() As Integer

        ' A non-empty value makes the Finally block show a message box. It holds either the
        ' exception text or the cancel notice.
        Dim strErr As String = ""
        ' Row index of the current order's header row. Every detail method writes its rows
        ' starting at firstSpdRow + 1.
        Dim firstSpdRow As Integer = 0
        Dim lngJyuLineCount As Integer
        Dim jyuNo As Integer
        Dim lineNo As Integer
        Dim intRecordCount As Integer
        Dim strTanRm As String
        Dim strDenYmd As String

        ' intResult_JyuMeisai holds the number of sales or order rows appended.
        ' intResult_SirMeisai holds only the number of rows the purchase side had to add beyond
        ' those.
        Dim intResult_JyuMeisai As Integer
        Dim intResult_SirMeisai As Integer

        ' Stays -255 unless the whole loop and the grand-total row complete.
        ShowData_Meisai = -255

        
        Try
            '計の初期化
            _orderCostTotals.Initialize()
            ' Grand totals start at zero once per run. The per-order totals are reset again at the
            ' top of each loop pass.
            m_KeiTotal.Initialize()

            '表示
            spdMain.Sheets(1).Visible = True
            ' From here on, every With spdMain.ActiveSheet block in these methods writes to sheet
            ' 1. Sheet 0 is hidden.
            spdMain.ActiveSheetIndex = 1
            '前回のデータクリア
            spdMain.ActiveSheet.Rows.Clear()
            spdMain.Sheets(0).Visible = False
            With spdMain.ActiveSheet
                ' Header captions follow the same flag that decides below whether sales
                ' (ShowData_MeisaiUri) or order (ShowData_MeisaiJyu) detail rows are read.
                If m_Joken.UriTiahi Then
                    .ColumnHeader.Cells(0, 6).Text = "売上日"
                    .ColumnHeader.Cells(1, 5).Text = "売上数量"
                    .ColumnHeader.Cells(1, 6).Text = "売上単価"
                    .ColumnHeader.Cells(1, 7).Text = "売上金額"
                Else
                    .ColumnHeader.Cells(0, 6).Text = "受注日"
                    .ColumnHeader.Cells(1, 5).Text = "受注数量"
                    .ColumnHeader.Cells(1, 6).Text = "受注単価"
                    .ColumnHeader.Cells(1, 7).Text = "受注金額"
                End If
                ' In line-number mode, each JYU_NO row stands for one order line. Column 3 then
                ' shows both numbers, and all three detail queries also filter on LINE_NO.
                If m_Joken.Tyohyo = MDL_LU51_001.TyohyoSyu.JyuLineNoMeisai Then
                    .ColumnHeader.Cells(0, 3).Text = "受注No-行No"
                Else
                    .ColumnHeader.Cells(0, 3).Text = "受注No"
                End If

                '対象受注データ
                Dim dtJyuNo As DataTable = _dataSet.Tables("JYU_NO")
                'プログレスセット
                m_frmSyori.SetBarValue(dtJyuNo.Rows.Count, 0, 0)
                ' One pass per JYU_NO row. A pass yields a header row, its detail rows and a
                ' subtotal row, or nothing at all if no data is found.
                For lngJyuLineCount = 0 To dtJyuNo.Rows.Count - 1
                    strDenYmd = ""
                    strTanRm = ""
                    ' Outside line-number mode, lineNo stays 0 and the detail queries do not use
                    ' it.
                    lineNo = 0
                    '計の初期化
                    _orderCostTotals.Initialize()
                    jyuNo = dtJyuNo.Rows(lngJyuLineCount)("JDATA_NO")
                    If m_Joken.Tyohyo = MDL_LU51_001.TyohyoSyu.JyuLineNoMeisai Then
                        lineNo = dtJyuNo.Rows(lngJyuLineCount)("LINE_NO")
                    End If
                    '１行追加
                    .AddRows(.RowCount, 1)
                    ' The header row is the last row of the sheet at this point.
                    ' ShowData_MeisaiUri and ShowData_MeisaiJyu depend on that when they append
                    ' directly below it.
                    firstSpdRow = .RowCount - 1
                    .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                    .Cells(.RowCount - 1, 3, .RowCount - 1, 3).StyleName = C_STYLENAME_TEXT_RIGHT

                    '売上/受注明細----------------------------------------------------------------
                    If m_Joken.UriTiahi Then
                        '売上明細の読込
                        intResult_JyuMeisai = ShowData_MeisaiUri(jyuNo,
                                                                 lineNo,
                                                                 firstSpdRow,
                                                                 strTanRm,
                                                                 strDenYmd)
                    Else
                        '受注明細の読込
                        intResult_JyuMeisai = ShowData_MeisaiJyu(jyuNo,
                                                                 lineNo,
                                                                 firstSpdRow,
                                                                 strTanRm,
                                                                 strDenYmd)
                    End If
                    ' A negative result means the helper has already shown its error. The listing
                    ' stops, leaving the rows drawn so far, and the function returns -255.
                    If intResult_JyuMeisai < 0 Then
                        GoTo PROC_EXIT
                    End If

                    '仕入れ明細----------------------------------------------------------------
                    intResult_SirMeisai = ShowData_MeisaiSir(jyuNo,
                                                             lineNo,
                                                             firstSpdRow)
                    If intResult_SirMeisai < 0 Then
                        GoTo PROC_EXIT
                    End If


                    ' Both counts are zero only when neither side found data. If the sales/order
                    ' side wrote nothing, ShowData_MeisaiSir must add a row for every purchase it
                    ' finds. For example, 3 purchases with no sales make it return 3, so the
                    ' header row is kept.
                    If intResult_JyuMeisai = 0 And intResult_SirMeisai = 0 Then
                        '１レコードも売上・受注、仕入が無かった場合
                        .RemoveRows(.RowCount - 1, 1)

                    Else
                        '印字する
                        If m_Joken.Tyohyo = MDL_LU51_001.TyohyoSyu.JyuLineNoMeisai Then
                            ' Example: JYU_NO "1234" with lineNo 5 prints as "1234-005".
                            .Cells(firstSpdRow, 3).Text = CStr(dtJyuNo.Rows(lngJyuLineCount)("JYU_NO")) & "-" & String.Format("{0:000}", lineNo)
                        Else
                            .Cells(firstSpdRow, 3).Text = dtJyuNo.Rows(lngJyuLineCount)("JYU_NO")  '受注No
                        End If
                        .Cells(firstSpdRow, 4).Text = dtJyuNo.Rows(lngJyuLineCount)("TOKSK_RM")    '顧客名称
                        ' The date and the column 7 text come from the last detail row read by
                        ' ShowData_MeisaiUri or ShowData_MeisaiJyu. They stay empty when the order
                        ' has only purchase rows.
                        .Cells(firstSpdRow, 6).Text = Com06.Com06_DayFmt(strDenYmd)         '売上/受注日
                        .Cells(firstSpdRow, 7).Text = strTanRm                              '売上/受注単価


                        '１伝票計
                        'COBOLでは１伝票の集計なのか判別する為
                        'True ＝ 伝票ブレーク
                        If ShowData_MeisaiKei(False) < 0 Then
                            GoTo PROC_EXIT
                        End If

                        '伝票の罫線描画
                        If SpdWriteKeisen(firstSpdRow, .RowCount - firstSpdRow) < 0 Then
                            GoTo PROC_EXIT
                        End If
                        ' By now the block runs from firstSpdRow through the new subtotal row,
                        ' which is the range just framed. Only kept orders add into m_KeiTotal, so
                        ' removed empty orders contribute nothing to the grand total.
                        m_KeiTotal.JyuKin += _orderCostTotals.JyuKin
                        m_KeiTotal.SirKin += _orderCostTotals.SirKin
                    End If

                    '進捗
                    m_frmSyori.CountUp(2)
                    ' DoEvents lets the progress form repaint and register its cancel button. On
                    ' cancel, the rows already drawn stay on the sheet, the notice is shown, and
                    ' -255 is returned without switching the screen mode.
                    Application.DoEvents()
                    If m_frmSyori.CancelClicked Then
                        strErr = "処理を中止しました。"
                        GoTo PROC_EXIT
                    End If
                Next lngJyuLineCount

                '最終計
                '総計を描画します
                If ShowData_MeisaiKei(True) < 0 Then
                    GoTo PROC_EXIT
                End If

                '伝票の罫線描画
                If SpdWriteKeisen(.RowCount - 1, 1) < 0 Then
                    GoTo PROC_EXIT
                End If

            End With

            '変数へ
            SubChangeMode(MyMode.Hyoji)

            '返値
            ShowData_Meisai = 0

        Catch ex As Exception
            ' Frame 0 of a trace taken here is this method, so the message names the declaring
            ' class and the method.
            Dim st As New StackTrace(0)
            Dim sf As StackFrame = st.GetFrame(0)
            strErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            ' Reached for both the exception path and the cancel path. A helper's own failure
            ' leaves strErr empty here, because that helper has already shown its message.
            If strErr <> "" Then
                MessageBox.Show(strErr, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

PROC_EXIT:


    End Function

    ''' <summary>
    ''' Appends order detail rows for one order below its header row. It returns the number of rows
    ''' appended, or -255 after an error. It also passes back the TAN_RM and DEN_YMD text that the
    ''' caller prints in the header row.
    ''' </summary>
    Private Function ShowData_MeisaiJyu(ByVal PI_JDataNo As Integer,
                                    ByVal PI_LineNo As Integer,
                                    ByVal PI_firstSpdRow As Integer,
                                    ByRef PO_TanRm As String,
                                    ByRef PO_DenYmd As String) As Integer

        Dim strErr As String = ""
        Dim lngRetuJCount As Integer
        Dim intSpdWritedRows As Integer
        Dim SelectData() As DataRow

        ShowData_MeisaiJyu = -255

        PO_TanRm = ""
        PO_DenYmd = ""

        Try

            With spdMain.ActiveSheet

                '受注データのSELECT
                If m_Joken.Tyohyo = MDL_LU51_001.TyohyoSyu.JyuLineNoMeisai Then
                    ' Line-number mode fetches just the one order line, with no sort. Otherwise
                    ' all lines of the order are fetched in LINE_NO order.
                    SelectData = _dataSet.Tables("JYU").Select("JDATA_NO = '" & PI_JDataNo & "' AND LINE_NO = '" & PI_LineNo & "'")
                Else
                    SelectData = _dataSet.Tables("JYU").Select("JDATA_NO = '" & PI_JDataNo & "'", "LINE_NO ASC ")
                End If

                ' With no matching rows, nothing is appended and both outputs stay empty. The
                ' caller then relies on the purchase side to decide whether the header row
                ' survives.
                If SelectData.Length = 0 Then
                    ShowData_MeisaiJyu = 0
                    GoTo PROC_EXIT
                Else

                    'データがあれば、１行追加して値セット
                    .AddRows(.RowCount, SelectData.Length)

                    ' The first detail row sits directly below the header. Because the header is
                    ' the sheet's last row, the rows just appended start exactly here.
                    intSpdWritedRows = PI_firstSpdRow + 1
                    .Cells(intSpdWritedRows, 0, .RowCount - 1, (.ColumnCount - 1)).StyleName = C_STYLENAME_TEXT
                    '単価欄の右寄せ
                    .Cells(intSpdWritedRows, 6, .RowCount - 1, 6).StyleName = C_STYLENAME_TEXT_RIGHT
                    '数量欄のスタイル
                    .Cells(intSpdWritedRows, 5, .RowCount - 1, 5).StyleName = C_STYLENAME_SUR
                    '金額欄のスタイル
                    .Cells(intSpdWritedRows, 7, .RowCount - 1, 7).StyleName = C_STYLENAME_KIN


                    ' Row k of the selection goes to sheet row firstSpdRow + 1 + k. For example,
                    ' with the header at row 10, three order lines fill rows 11–13.
                    For lngRetuJCount = 0 To SelectData.Length - 1

                        intSpdWritedRows = PI_firstSpdRow + 1 + lngRetuJCount

                        .Cells(intSpdWritedRows, 0).Value = CStr(SelectData(lngRetuJCount)("JDATA_NO"))
                        ' A leading full-width space indents the product name under the customer
                        ' name in the header row.
                        .Cells(intSpdWritedRows, 4).Value = "　" & CStr(SelectData(lngRetuJCount)("HIN_NM1"))          '品名１
                        .Cells(intSpdWritedRows, 5).Value = CDec(SelectData(lngRetuJCount)("SUR"))       '数量
                        ' When TAX_PROC_FL is 2, the unit price is written as text with a "*"
                        ' prefix. For example, a price of 1500 is shown as "*" followed by 1500
                        ' formatted with gstrFmtTankaSyosuDisp.
                        If CInt(SelectData(lngRetuJCount)("TAX_PROC_FL")) = 2 Then
                            .Cells(intSpdWritedRows, 6).Text = "*" & Format(CDec(SelectData(lngRetuJCount)("TANKA")), gstrFmtTankaSyosuDisp)       '単価
                        Else
                            .Cells(intSpdWritedRows, 6).Text = Format(CDec(SelectData(lngRetuJCount)("TANKA")), gstrFmtTankaSyosuDisp)       '単価
                        End If
                        .Cells(intSpdWritedRows, 7).Value = CDec(SelectData(lngRetuJCount)("ZEIOFF"))    '金額
                        ' The same ZEIOFF value goes into the cell and into the per-order JyuKin
                        ' total that ShowData_MeisaiKei(False) reads.
                        _orderCostTotals.JyuKin += CDec(SelectData(lngRetuJCount)("ZEIOFF"))

                        'ここで受注NO毎に、1回だけ単価と日付をセットする
                        PO_TanRm = CStr(SelectData(lngRetuJCount)("TAN_RM"))
                        ' Each pass overwrites both outputs, so the caller receives the values
                        ' from the last selected row.
                        PO_DenYmd = CStr(SelectData(lngRetuJCount)("DEN_YMD"))

                    Next lngRetuJCount

                End If
 
            End With

            ' The count of appended rows is what ShowData_Meisai tests for zero.
            ShowData_MeisaiJyu = SelectData.Length

        Catch ex As Exception
            Dim st As New StackTrace(0)
            Dim sf As StackFrame = st.GetFrame(0)
            strErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

PROC_EXIT:


    End Function

    '売上
    Private Function ShowData_MeisaiUri(ByVal PI_JDataNo As Integer,
                                    ByVal PI_LineNo As Integer,
                                    ByVal PI_firstSpdRow As Integer,
                                    ByRef PO_TanRm As String,
                                    ByRef PO_DenYmd As String) As Integer

        ' Sales counterpart of ShowData_MeisaiJyu. It uses the same row layout, styles, outputs
        ' and return value, but reads the URI table and puts the sales slip number in column 0.
        Dim strErr As String = ""
        Dim lngRetuJCount As Integer
        Dim intSpdWritedRows As Integer
        Dim SelectData() As DataRow

        ShowData_MeisaiUri = -255

        PO_TanRm = ""
        PO_DenYmd = ""

        Try

            With spdMain.ActiveSheet

                '売上データのSELECT
                If m_Joken.Tyohyo = MDL_LU51_001.TyohyoSyu.JyuLineNoMeisai Then
                    ' In both modes, rows are ordered by slip number and then by sales line, so
                    ' one slip's lines stay together.
                    SelectData = _dataSet.Tables("URI").Select("JDATA_NO = '" & PI_JDataNo & "' AND LINE_NO = '" & PI_LineNo & "'", "DATA_NO ASC, URI_LINE_NO ASC ")
                Else
                    SelectData = _dataSet.Tables("URI").Select("JDATA_NO = '" & PI_JDataNo & "'", "DATA_NO ASC, URI_LINE_NO ASC ")
                End If
                If SelectData.Length = 0 Then
                    ShowData_MeisaiUri = 0
                    GoTo PROC_EXIT
                Else

                    'データがあれば、１行追加して値セット
                    .AddRows(.RowCount, SelectData.Length)

                    intSpdWritedRows = PI_firstSpdRow + 1
                    .Cells(intSpdWritedRows, 0, .RowCount - 1, (.ColumnCount - 1)).StyleName = C_STYLENAME_TEXT
                    '単価欄の右寄せ
                    .Cells(intSpdWritedRows, 6, .RowCount - 1, 6).StyleName = C_STYLENAME_TEXT_RIGHT
                    '数量欄のスタイル
                    .Cells(intSpdWritedRows, 5, .RowCount - 1, 5).StyleName = C_STYLENAME_SUR
                    '金額欄のスタイル
                    .Cells(intSpdWritedRows, 7, .RowCount - 1, 7).StyleName = C_STYLENAME_KIN


                    For lngRetuJCount = 0 To SelectData.Length - 1

                        intSpdWritedRows = PI_firstSpdRow + 1 + lngRetuJCount
                        ' Column 0 takes DATA_NO here, whereas the order variant writes JDATA_NO.
                        .Cells(intSpdWritedRows, 0).Value = CStr(SelectData(lngRetuJCount)("DATA_NO"))
                        .Cells(intSpdWritedRows, 4).Value = "　" & CStr(SelectData(lngRetuJCount)("HIN_NM1"))          '品名１
                        .Cells(intSpdWritedRows, 5).Value = CDec(SelectData(lngRetuJCount)("SUR"))       '数量
                        If CInt(SelectData(lngRetuJCount)("TAX_PROC_FL")) = 2 Then
                            .Cells(intSpdWritedRows, 6).Text = "*" & Format(CDec(SelectData(lngRetuJCount)("TANKA")), gstrFmtTankaSyosuDisp)       '単価
                        Else
                            .Cells(intSpdWritedRows, 6).Text = Format(CDec(SelectData(lngRetuJCount)("TANKA")), gstrFmtTankaSyosuDisp)       '単価
                        End If
                        .Cells(intSpdWritedRows, 7).Value = CDec(SelectData(lngRetuJCount)("ZEIOFF"))    '金額
                        ' Sales amounts accumulate into JyuKin, the same field the order variant
                        ' uses. ShowData_MeisaiKei therefore works unchanged in either mode.
                        _orderCostTotals.JyuKin += CDec(SelectData(lngRetuJCount)("ZEIOFF"))

                        'ここで受注NO毎に、1回だけ単価と日付をセットする
                        PO_TanRm = CStr(SelectData(lngRetuJCount)("TAN_RM"))
                        ' As in the order variant, the last selected row's date and TAN_RM win.
                        PO_DenYmd = CStr(SelectData(lngRetuJCount)("DEN_YMD"))

                    Next lngRetuJCount

                End If

            End With

            ShowData_MeisaiUri = SelectData.Length

        Catch ex As Exception
            Dim st As New StackTrace(0)
            Dim sf As StackFrame = st.GetFrame(0)
            strErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

PROC_EXIT:


    End Function

    ''' <summary>
    ''' Writes purchase rows for one order into columns 1 and 8–13, starting just below the header
    ''' row. It shares rows with the sales/order lines already written. It returns how many extra
    ''' rows it appended (0 when all fit), or -255 after an error. It must run after the sales/order
    ''' method for the same header, while those are still the sheet's last rows.
    ''' </summary>
    Private Function ShowData_MeisaiSir(ByVal PI_JDataNo As Integer,
                                    ByVal PI_LineNo As Integer,
                                    ByVal PI_firstSpdRow As Integer) As Integer

        Dim strErr As String = ""
        Dim SelectData() As DataRow
        Dim lngRetuSCount As Integer
        Dim intSpdWritedRows As Integer
        Dim intAddRows As Integer
        Dim rowCount As Integer

        ShowData_MeisaiSir = -255

        Try
            With spdMain.ActiveSheet

                '仕入れデータのSELECT
                If m_Joken.Tyohyo = MDL_LU51_001.TyohyoSyu.JyuLineNoMeisai Then
                    ' Purchases are filtered the same way as the sales/order side and ordered by
                    ' slip number, then purchase line.
                    SelectData = _dataSet.Tables("SIR").Select("JDATA_NO = '" & PI_JDataNo & "' AND LINE_NO = '" & PI_LineNo & "'", "DATA_NO ASC, SIR_LINE_NO ASC ")
                Else
                    SelectData = _dataSet.Tables("SIR").Select("JDATA_NO = '" & PI_JDataNo & "'", "DATA_NO ASC, SIR_LINE_NO ASC ")
                End If
                If SelectData.Length = 0 Then
                    ShowData_MeisaiSir = 0
                    GoTo PROC_EXIT
                End If

                'データがあれば、１行追加して値セット
                rowCount = .RowCount
                ' Extra rows needed beyond those already below the header. Example: header at row
                ' 10 and sales rows 11–13 give RowCount 14. Five purchases then need 10 + 1 + 5 -
                ' 14 = 2 more rows. Two purchases give -1, so nothing is added and rows 11–12 are
                ' shared.
                intAddRows = PI_firstSpdRow + 1 + SelectData.Length - .RowCount
                If intAddRows > 0 Then
                    .AddRows(.RowCount, intAddRows)
                    ' New rows get only the base text style. The purchase columns get their own
                    ' styles row by row in the loop below.
                    .Cells(rowCount, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                End If

                For lngRetuSCount = 0 To SelectData.Length - 1

                    intSpdWritedRows = PI_firstSpdRow + 1 + lngRetuSCount

                    ' Rows shared with sales/order lines had only the base text style on these
                    ' columns, so each written row gets the amount, quantity and right-aligned
                    ' price styles here.
                    .Cells(intSpdWritedRows, 12).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(intSpdWritedRows, C_DSN_COLS_MEI).StyleName = C_STYLENAME_SUR
                    .Cells(intSpdWritedRows, 13).StyleName = C_STYLENAME_KIN

                    ' The purchase slip number has its own column 1, separate from the sales/order
                    ' number in column 0.
                    .Cells(intSpdWritedRows, 1).Value = CStr(SelectData(lngRetuSCount)("DATA_NO"))
                    .Cells(intSpdWritedRows, 8).Text = Com06.Com06_DayFmt(SelectData(lngRetuSCount)("SIR_YMD"))
                    .Cells(intSpdWritedRows, 9).Value = CStr(SelectData(lngRetuSCount)("SIRSK_RM"))
                    .Cells(intSpdWritedRows, 10).Value = CStr(SelectData(lngRetuSCount)("HIN_NM1"))
                    .Cells(intSpdWritedRows, C_DSN_COLS_MEI).Value = CDec(SelectData(lngRetuSCount)("SUR"))
                    If CInt(SelectData(lngRetuSCount)("TAX_PROC_FL")) = 2 Then
                        .Cells(intSpdWritedRows, 12).Text = "*" & Format(CDec(SelectData(lngRetuSCount)("TANKA")), gstrFmtTankaSyosuDisp)       '単価
                    Else
                        .Cells(intSpdWritedRows, 12).Text = Format(CDec(SelectData(lngRetuSCount)("TANKA")), gstrFmtTankaSyosuDisp)       '単価
                    End If
                    .Cells(intSpdWritedRows, 13).Value = CDec(SelectData(lngRetuSCount)("ZEIOFF"))
                    ' Feeds the per-order SirKin total that is shown in the subtotal row and
                    ' subtracted for gross profit.
                    _orderCostTotals.SirKin += CDec(SelectData(lngRetuSCount)("ZEIOFF"))

                Next lngRetuSCount

            End With

            ' A negative shortfall means the purchase rows fit in existing rows, so 0 is reported.
            ' ShowData_Meisai only checks this result for zero alongside the sales/order count.
            If intAddRows < 0 Then
                intAddRows = 0
            End If
            ShowData_MeisaiSir = intAddRows

        Catch ex As Exception
            Dim st As New StackTrace(0)
            Dim sf As StackFrame = st.GetFrame(0)
            strErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

PROC_EXIT:


    End Function

    ''' <summary>
    ''' Appends one total row. With False it shows the current order's totals. With True it shows
    ''' the grand total accumulated in m_KeiTotal. It returns 0, or -255 after an error.
    ''' </summary>
    Private Function ShowData_MeisaiKei(ByVal PI_All As Boolean) As Integer

        Dim strErr As String = ""
        Dim intSpdWritedRows As Integer
        Dim KeiStructWork As KeiStruct

        ShowData_MeisaiKei = -255


        'どちらの合計を表示するのか
        If PI_All Then
            ' The chosen totals are read only, never changed here.
            KeiStructWork = m_KeiTotal
        Else
            KeiStructWork = _orderCostTotals
        End If


        Try
            With spdMain.ActiveSheet

                '１行追加して値セット
                .AddRows(.RowCount, 1)

                intSpdWritedRows = .RowCount - 1
                '罫線から色が漏れる為、背景色設定
                If PI_All Then
                    ' Grand-total and subtotal rows get different fixed background colours. The
                    ' colour is set on the whole row before the styles are applied.
                    .Rows(intSpdWritedRows).BackColor = gcolorGokeiBack
                Else
                    .Rows(intSpdWritedRows).BackColor = gcolorLightBlue
                End If
                '全体にスタイル適用
                .Cells(intSpdWritedRows, 0, intSpdWritedRows, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                '00 売上/受注 金額
                .Cells(intSpdWritedRows, 7).StyleName = C_STYLENAME_KIN
                '08 仕入金額
                .Cells(intSpdWritedRows, 13).StyleName = C_STYLENAME_KIN

                If PI_All Then
                    ' Column 2 carries the total level: 2 for the grand total and 1 for an order
                    ' subtotal. Only the grand total gets the "総合計" caption.
                    .Cells(intSpdWritedRows, 2).Value = 2               '集計レベル
                    .Cells(intSpdWritedRows, 3).Value = "総合計"          '合計(表示)
                Else
                    .Cells(intSpdWritedRows, 2).Value = 1               '集計レベル
                End If

                ' Gross profit is JyuKin minus SirKin, and the rate is profit / JyuKin × 100,
                ' passed to COM07_RoundDecimal with 1 and the Down kind. Example: 200000 and
                ' 150000 give a profit of "50,000" and a raw rate of 25.
                If KeiStructWork.JyuKin <> 0 Then
                    .Cells(intSpdWritedRows, 4).Text = "粗利　" & String.Format("{0:#,##0}", (KeiStructWork.JyuKin - KeiStructWork.SirKin)) & "  率 " & CStr(Com07.COM07_RoundDecimal(((KeiStructWork.JyuKin - KeiStructWork.SirKin) / KeiStructWork.JyuKin) * 100, 1, Com07.Com07_RoundKbn.Down, False)) & "%"
                Else
                    ' With a zero JyuKin, the rate is skipped to avoid dividing by zero. For
                    ' example, purchases of 3000 alone show a profit of "-3,000" with no rate.
                    .Cells(intSpdWritedRows, 4).Text = "粗利　" & String.Format("{0:#,##0}", (KeiStructWork.JyuKin - KeiStructWork.SirKin))
                End If
                .Cells(intSpdWritedRows, 7).Value = KeiStructWork.JyuKin
                .Cells(intSpdWritedRows, 13).Value = KeiStructWork.SirKin

            End With

            ShowData_MeisaiKei = 0

        Catch ex As Exception
            Dim st As New StackTrace(0)
            Dim sf As StackFrame = st.GetFrame(0)
            strErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

PROC_EXIT:


    End Function

    ''' <summary>
    ''' Draws the outline and column lines over PI_RowCount rows starting at PI_TopRow, across every
    ''' column. It returns 0, or -255 after an error.
    ''' </summary>
    Private Function SpdWriteKeisen(ByVal PI_TopRow As Integer,
                                    ByVal PI_RowCount As Integer) As Integer

        Dim strErr As String = ""

        SpdWriteKeisen = -255

        Try
            Dim bdrTop As FarPoint.Win.ComplexBorderSide = Nothing
            Dim bdrLeft As FarPoint.Win.ComplexBorderSide = Nothing
            Dim bdrRight As FarPoint.Win.ComplexBorderSide = Nothing
            Dim bdrBottom As FarPoint.Win.ComplexBorderSide = Nothing

            With spdMain.ActiveSheet
                ' CellRange takes a start row, a start column, a row count and a column count. For
                ' example, (10, 0, 5, ColumnCount) covers rows 10–14 across the full sheet.
                Dim rngKeisen As New FarPoint.Win.Spread.Model.CellRange(PI_TopRow, 0, PI_RowCount, .ColumnCount)

                '外枠（上辺なし）
                bdrLeft = New FarPoint.Win.ComplexBorderSide(CType(6, FarPoint.Win.ComplexBorderSideStyle))
                bdrRight = New FarPoint.Win.ComplexBorderSide(CType(6, FarPoint.Win.ComplexBorderSideStyle))
                bdrBottom = New FarPoint.Win.ComplexBorderSide(CType(6, FarPoint.Win.ComplexBorderSideStyle))
                ' The top side is Nothing, so the block gets left, right and bottom lines only.
                ' The bottom line of the block above separates the two blocks.
                .SetOutlineBorder(rngKeisen, New FarPoint.Win.ComplexBorder(bdrLeft, bdrTop, bdrRight, bdrBottom))

                '内側の縦線
                Dim bdrInside As New FarPoint.Win.ComplexBorderSide(CType(1, FarPoint.Win.ComplexBorderSideStyle))
                ' Only the first border side is supplied, which draws the vertical lines between
                ' columns inside the range and no horizontal lines between rows.
                .SetInsideBorder(rngKeisen, New FarPoint.Win.ComplexBorder(bdrInside, Nothing, Nothing, Nothing))
            End With

            SpdWriteKeisen = 0

        Catch ex As Exception
            Dim st As New StackTrace(0)
            Dim sf As StackFrame = st.GetFrame(0)
            strErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Function

    ''' <summary>
    ''' Sets panel and function-key states for a screen mode and records the mode in m_mode.
    ''' ShowData_Meisai calls it with Hyoji once the listing is complete.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim strErr As String = ""

        Try

            '初期表示処理
            Select Case PI_Mode
                ' Error at start-up hides pnl1 and disables every key from F5 to F11, including
                ' close.
                Case MyMode.InitErr         '初期表示処理（エラー）
                    pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)      '確定
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)      '印刷
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)      'プレビュー
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)      'EXCEL
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)     '取消
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)     '閉じる

                ' Normal start-up shows pnl1 but still leaves F5 to F11 unusable.
                Case MyMode.Init            '初期表示処理
                    pnl1.Visible = True
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)      '確定
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)      '印刷
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)      'プレビュー
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)      'EXCEL
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)     '取消
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)     '閉じる

                ' After a listing is drawn, only F10 and F11 become usable. The sheet is shown and
                ' given focus.
                Case MyMode.Hyoji           '表示処理
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)      '確定
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)      '印刷
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)      'プレビュー
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)      'EXCEL
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)       '取消
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)       '閉じる

                    spdMain.Visible = True                                      '明細結果（描画）
                    Me.ActiveControl = spdMain

                ' An unlisted mode only raises a message.
                Case Else
                    strErr = "入力パラメータが不正です。" & vbCrLf & _
                                "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"

            End Select

            ' Runs for every mode, including the unlisted case above, so m_mode always ends up
            ' holding PI_Mode unless an exception occurs.
            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As New StackTrace(0)
            Dim sf As StackFrame = st.GetFrame(0)
            strErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, "受注No別原価表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

End Class
