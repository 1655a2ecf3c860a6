' Builds the sales-ranking outputs for this form from the first table of m_ds and the condition
' object m_Joken. The ranking rows drive a two-series column chart and a 3D pie of share ratios.
' The trend rows drive one month-by-month line per amount row. The Excel export fills a copy of a
' template sheet with the ranking rows and adds the two chart pictures as extra sheets. It reads
' chartMain.JPG and chrtShare.JPG from the temp folder, so those images must be written there
' before it runs. Every routine returns 0 on success and -255 on failure, putting the exception
' text, this form's type and the method name in PO_ErrMsg.
Option Explicit On

Imports System.Windows.Forms
Imports System.Drawing
Imports System.Data
Imports System.Math
Imports System.IO
Imports OfficeOpenXml
Imports OfficeOpenXml.Style
Imports OfficeOpenXml.Drawing
Imports System.Runtime.InteropServices.Marshal

Partial Public Class FRM_LU41_001
    Inherits MiteRio.FRM_COM01_001

#Region "「SetData」処理"

    ''' <summary>
    ''' Returns 0 once both ranking charts are bound, or -255 with the error text; it works on a
    ''' copy so rows removed for the chart stay in m_ds for the Excel export.
    ''' </summary>
    Private Function SetChartJuni(ByRef PO_ErrMsg As String) As Integer

        SetChartJuni = -255

        Const SERIES_FIRST = "売上金額"
        Const SERIES_PAIR = "粗利金額"

        Dim wDt As DataTable = m_ds.Tables(0).Copy()

        Try

            PO_ErrMsg = ""

            'ブランク行を削除する
            Dim wRowNo As Integer = 0
            ' The loop runs once per original row while wRowNo tracks the live position. With rows
            ' A(blank), B, C, A is deleted and wRowNo steps back to 0, so B and C are then read at
            ' positions 0 and 1. This relies on Delete taking the row out of Rows.
            For i As Integer = 0 To wDt.Rows.Count - 1
                Dim wRow As DataRow = wDt.Rows(wRowNo)

                ' Rows with no name or the "0件" label are dropped so they get no bar or pie slice.
                If CStr(wRow("GRP_RM")) = "" Or CStr(wRow("GRP_RM")) = "0件" Then
                    wDt.Rows(wRowNo).Delete()
                    wRowNo -= 1
                End If

                wRowNo += 1
            Next

            'メインチャートのセット
            With chrtMain

                '枠線を凸にする
                .BorderSkin.SkinStyle = DataVisualization.Charting.BorderSkinStyle.Emboss

                ' Series are rebuilt on every call, so calling this again after a new search does
                ' not stack old series.
                .Series.Clear()
                .DataSource = wDt

                Dim wKoSel As String = ""       '選択項目のカラム名
                Dim wKoPair As String = ""      'ペア項目のカラム名

                ' Pass 0 adds the selected item bound to KOUMOKU_SEL, and pass 1 adds its partner
                ' bound to KOUMOKU_HOJO. The two names differ for each Koumoku value, which the
                ' later lookups by name need.
                For ii = 0 To 1
                    Dim wSeriesNm As String
                    If ii = 0 Then
                        '選択項目

                        Select Case m_Joken.SubJokenJuni.Koumoku
                            Case JuniKoumoku.Uri
                                wKoSel = "売上金額"
                            Case JuniKoumoku.Ara
                                wKoSel = "粗利金額"
                            Case JuniKoumoku.Sur
                                wKoSel = "売上員数"
                        End Select

                        wSeriesNm = wKoSel

                    Else
                        '相方項目

                        Select Case m_Joken.SubJokenJuni.Koumoku
                            Case JuniKoumoku.Uri
                                wKoPair = "粗利金額"
                            Case JuniKoumoku.Ara
                                wKoPair = "売上金額"
                            Case JuniKoumoku.Sur
                                ' For both 粗利 and 数量 ranking, the partner series is the sales
                                ' amount.
                                wKoPair = "売上金額"
                        End Select

                        wSeriesNm = wKoPair
                    End If

                    .Series.Add(wSeriesNm)
                    .Series(wSeriesNm).ChartType = DataVisualization.Charting.SeriesChartType.Column
                    .Series(wSeriesNm).XValueMember = wDt.Columns("GRP_RM").ColumnName
                    If ii = 0 Then
                        .Series(wSeriesNm).YValueMembers = wDt.Columns("KOUMOKU_SEL").ColumnName
                    Else
                        .Series(wSeriesNm).YValueMembers = wDt.Columns("KOUMOKU_HOJO").ColumnName
                    End If

                    '表示間隔を１にする（１行ずつ必ず表示）
                    .ChartAreas(0).AxisX.Interval = 1

                    .ChartAreas(0).AxisY.LabelStyle.Format = "#,##'" '３桁区切り

                Next

                'タイトル
                .Titles.Clear()
                .Titles.Add("")
                .Titles(0).Font = New Font("ＭＳ ゴシック", 14, FontStyle.Bold Or FontStyle.Underline)
                .Titles(0).Text = "順位表"

                ' wKoSel and wKoPair are still set from the loop and are used as the series keys
                ' for styling.
                .Series(wKoSel).MarkerStyle = DataVisualization.Charting.MarkerStyle.None
                .Series(wKoPair).MarkerStyle = DataVisualization.Charting.MarkerStyle.None

                .Series(wKoSel).Color = Color.Crimson
                .Series(wKoPair).Color = Color.Teal

                .Series(wKoSel)("DrawingStyle") = "Emboss"
                .Series(wKoPair)("DrawingStyle") = "Emboss"

            End With

            'シェアチャート用データテーブルの作成
            'wDtを複製し、KOUSEIHIのデータを整数だけにする
            Dim wDtShare As DataTable = wDt.Clone
            ' Clone copies only the schema, and ImportRow appends in order, so Rows(ii) is the row
            ' just imported. Stripping "%" turns a value such as "12.5%" into "12.5" so the pie
            ' can read it as a number.
            For ii = 0 To wDt.Rows.Count - 1
                wDtShare.ImportRow(wDt.Rows(ii))
                wDtShare.Rows(ii)("KOUSEIHI") = wDtShare.Rows(ii)("KOUSEIHI").ToString.Replace("%", "")
            Next

            With chrtShare

                .Series.Clear()
                .DataSource = wDtShare

                ' The pie series is named after the GRP_RM column, and that name is what its
                ' tooltip shows.
                Dim wSeriesNm As String = wDtShare.Columns("GRP_RM").ColumnName
                .Series.Add(wSeriesNm)
                .Series(wSeriesNm).ChartType = DataVisualization.Charting.SeriesChartType.Pie
                .Series(wSeriesNm).XValueMember = wDtShare.Columns("GRP_RM").ColumnName
                .Series(wSeriesNm).YValueMembers = wDtShare.Columns("KOUSEIHI").ColumnName

                '表示間隔を１にする（１行ずつ必ず表示）
                .ChartAreas(0).AxisX.Interval = 1

                'マーカーの書式設定
                For Each sr In chrtShare.Series

                    'シリーズの色を透明に
                    If Not sr.Color.IsEmpty Then
                        ' Only series that already have an explicit colour get alpha 150; an empty
                        ' (automatic) colour is left alone.
                        sr.Color = Color.FromArgb(150, sr.Color.R, sr.Color.G, sr.Color.B)
                    End If

                    '上記のシリーズの色が透明色になってしまうので、データマーカーの色は非透明にしておわなければならない
                    sr.MarkerBorderColor = sr.Color    '透明色だとエラー
                    sr.MarkerColor = Color.White   '透明なのでセット不要だけど

                Next

                '枠線を凸にする
                .BorderSkin.SkinStyle = DataVisualization.Charting.BorderSkinStyle.Emboss

                'グラフ3D化
                .ChartAreas(0).Area3DStyle.Enable3D = True

                'タイトル
                .Titles.Clear()
                .Titles.Add("")
                .Titles(0).Font = New Font("ＭＳ ゴシック", 14, FontStyle.Bold Or FontStyle.Underline)
                .Titles(0).Text = "構成比"

                '3Dラベル
                .Series(0).Label = "#VALX(#VALY%)" '値X、値Yを表示（yは%付き）

                ' The label format "#VALX(#VALY%)" gives slices such as "A社(12.5%)", and these two
                ' custom properties push the labels outside the pie on leader lines.
                .Series(0)("3DLabelLineSize") = "30" 'ラベルから元までの線の長さ
                .Series(0)("PieLabelStyle") = "Outside" 'ラベルを外側に

                '凡例は消しておこう
                .Legends(0).Enabled = False


                ' Rotation -90 turns the 3D pie a quarter turn from its default start.
                .ChartAreas(0).Area3DStyle.Rotation = -90 '位置90度傾け

            End With

            SetChartJuni = 0

        Catch Ex As Exception
            ' GetFrame(0) of a trace built here is this method itself, so the message names
            ' FRM_LU41_001 and SetChartJuni.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0) '例外を捕捉したメソッド
            PO_ErrMsg = Ex.Message + vbCrLf + vbCrLf +
                                sf.GetMethod.ReflectedType.ToString + vbCrLf +
                                sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 推移表のグラフ: the amounts of the first list (全社) by month, one line per amount row
    ''' (前年実績, 売上実績, 目標, of 売上 and 粗利; the ratio rows are not drawn). Returns 0, or -255
    ''' with PO_ErrMsg.
    ''' </summary>
    Private Function SetChartSuii(ByRef PO_ErrMsg As String) As Integer

        SetChartSuii = -255

        Try
            PO_ErrMsg = ""

            With chartSuii
                .Series.Clear()
                ' With no data the chart is left empty and the call still counts as a success.
                If m_ds Is Nothing OrElse m_ds.Tables.Count = 0 Then Return 0

                Dim dt As DataTable = m_ds.Tables(0)
                For Each dr As DataRow In dt.Rows
                    Dim koumoku As Suii_KoumokuType = CType(CInt(dr("KOUMOKU_CD")), Suii_KoumokuType)
                    ' Ratio rows are skipped because their percentages would share a Y axis with
                    ' the amounts.
                    If koumoku = Suii_KoumokuType.ZennenHi OrElse koumoku = Suii_KoumokuType.TasseiRitu Then Continue For

                    ' The series name joins the trimmed RM, URI_ARA_NM and KOUMOKU_NM. When two
                    ' rows build the same name, the first one wins and later ones are skipped.
                    Dim wSeriesNm As String = CStr(dr("RM")).Trim & " " & CStr(dr("URI_ARA_NM")) & CStr(dr("KOUMOKU_NM"))
                    If .Series.IndexOf(wSeriesNm) >= 0 Then Continue For
                    .Series.Add(wSeriesNm)
                    .Series(wSeriesNm).ChartType = DataVisualization.Charting.SeriesChartType.Line
                    .Series(wSeriesNm).BorderWidth = 2
                    .Series(wSeriesNm).MarkerStyle = DataVisualization.Charting.MarkerStyle.Circle

                    ' Month ii (0-based) reads column TUKI_(ii+1). A value that does not parse
                    ' under the invariant culture is plotted as 0, and an X label such as "202404"
                    ' becomes "2024/04".
                    For ii As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1
                        Dim ym As String = m_Joken.SubJokenSuii.monSimYmd.Item(ii)
                        Dim kin As Decimal = 0D
                        Decimal.TryParse(dr("TUKI_" & CStr(ii + 1)).ToString, Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, kin)
                        .Series(wSeriesNm).Points.AddXY(Strings.Left(ym, 4) & "/" & Mid(ym, 5, 2), kin)
                    Next
                Next
            End With

            SetChartSuii = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

    End Function
#End Region

    ''' <summary>
    ''' Serves both ranking charts. When the pointer is over a data point, the tooltip shows series
    ''' name, category label and the value formatted by Com06.ToCurrency, for example "売上金額(A社) :
    ''' …".
    ''' </summary>
    Private Sub Chart1_GetToolTipText(ByVal sender As Object, ByVal e As System.Windows.Forms.DataVisualization.Charting.ToolTipEventArgs) Handles chrtMain.GetToolTipText, chrtShare.GetToolTipText

        If e.HitTestResult.ChartElementType = DataVisualization.Charting.ChartElementType.DataPoint Then

            Dim wHasPoint As Integer = e.HitTestResult.PointIndex
            Dim point As DataVisualization.Charting.DataPoint = e.HitTestResult.Series.Points(wHasPoint)

            e.Text = String.Format("{0}({1}) : {2}", e.HitTestResult.Series.Name, point.AxisLabel, Com06.ToCurrency(point.YValues(0)))

        End If

    End Sub

    '----------------------------------------------------------------------------
    '   イベント区分     : 　「＋」キー押下時
    '
    '   機能             : 　「＋」キー押下時のモジュールを起動する
    '
    '   機能説明         :   OK.
    '
    '   備考　           :
    '                       使用しないのでオーバーライド宣言を解除する
    '
    '----------------------------------------------------------------------------
    Protected Overrides Sub SubF11Syori()

    End Sub

    '------------------------------------------------------------------------------------------------------------------
    '   処理名           : エクセル出力＿順位表
    '
    '   機能             : 得意先別順位表のエクセル出力
    '   返り値           : 0=正常終了, 上記以外=異常終了
    '   機能説明         :
    '                       
    '   備考             :
    '------------------------------------------------------------------------------------------------------------------
    Private Function MakeExcelDirect_Juni(ByRef PI_ds As DataSet,
                           ByRef PI_FileNm As String,
                           ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 on cancel or on any exception; only a completed save sets 0.
        MakeExcelDirect_Juni = -255

        Dim wEx As ExcelPackage = Nothing

        Try

            PO_ErrMsg = ""

            ' An existing file with the target name is removed first so SaveAs writes a fresh
            ' workbook.
            Dim wFIle As New System.IO.FileInfo(PI_FileNm)
            If wFIle.Exists Then
                wFIle.Delete()
            End If

            m_frmSyori = New FRM_COM09_001(Me, True, {"データ出力中"})
            ' The progress bar maximum is the last row index, and each written row calls CountUp
            ' once.
            m_frmSyori.SetBarValue(PI_ds.Tables(0).Rows.Count - 1, 0, 0)

            '雛形のテンプレートエクセルブックを開く
            Dim wSaveFile As New System.IO.FileInfo(gstrXlsDirNm & "\" & m_ExcelTemplateNm)
            wEx = New ExcelPackage(wSaveFile)

            'シートの不要な部分を削除する
            'テンプレートのシートだけを残す
            Dim wSt As Integer = 1
            ' Worksheets is used with 1-based indexes here. Deleting a sheet shifts the later ones
            ' down, so wSt advances only when the current sheet is kept, which leaves just
            ' LU41_JUNI_FMT.
            While wSt <= wEx.Workbook.Worksheets.Count
                If wEx.Workbook.Worksheets(wSt).Name <> "LU41_JUNI_FMT" Then
                    wEx.Workbook.Worksheets.Delete(wSt)
                Else
                    wSt = wSt + 1
                End If
            End While

            Dim PO_Ws = wEx.Workbook.Worksheets("LU41_JUNI_FMT")
            'テンプレートの名前を変更
            '売上順位表 得意先別
            Dim wStr As String
            Select Case m_Joken.Syukei
                Case SyukeiTaisyo.Seqsk
                    wStr = "請 求 先 別"
                Case SyukeiTaisyo.Hin
                    wStr = "商 品 別"
                Case SyukeiTaisyo.HinBnr1
                    wStr = "商 品 分 類 １ 別"
                Case SyukeiTaisyo.Tanto
                    wStr = "担 当 者 別"
                Case SyukeiTaisyo.Buka
                    wStr = "部 課 別"
                Case SyukeiTaisyo.Jigyou
                    wStr = "事 業 所 別"
                Case Else
                    wStr = "得 意 先 別"
            End Select
            wStr &= " 売 上 順 位 表"

            PO_Ws.Cells("B2").Value = wStr
            ' The sheet tab takes the title without spaces, for example "得意先別売上順位表"; any Syukei
            ' value not listed falls back to the customer title.
            PO_Ws.Name = wStr.Replace(" ", "")

            '出力期間
            PO_Ws.Cells("B3").Value = "期間: " & Com06_DayFmt(m_Joken.KikanFr) & "～" & Com06_DayFmt(m_Joken.KikanTo)

            '会社・社コード
            PO_Ws.Cells("B5").Value = gstrKaiCd
            PO_Ws.Cells("C5").Value = gstrKaiRyk

            '規格ヘッダータイトルのセット
            PO_Ws.Cells("E7").Value = gstrKIKAKU_TITLE

            '項目列の見出しと書式

            Dim wKoumokuCol1 As String
            Dim wKoumokuCol2 As String
            Dim wKoumokuFmt As String
            Select Case m_Joken.SubJokenJuni.Koumoku
                Case JuniKoumoku.Ara
                    wKoumokuCol1 = "粗利金額"
                    wKoumokuCol2 = "売上金額"
                Case JuniKoumoku.Sur
                    wKoumokuCol1 = "売上数量"
                    wKoumokuCol2 = "売上金額"
                Case Else
                    wKoumokuCol1 = "売上金額"
                    wKoumokuCol2 = "粗利金額"
            End Select
            PO_Ws.Cells("F7").Value = wKoumokuCol1
            PO_Ws.Cells("K7").Value = wKoumokuCol2

            If m_Joken.SubJokenJuni.Koumoku = JuniKoumoku.Sur Then
                ' Quantity ranking uses gKetaSUR_SYOSU_DISP decimals, so 2 gives "#,##0.00". The
                ' selected, previous-year and partner columns share this one format.
                If gKetaSUR_SYOSU_DISP = 0 Then
                    wKoumokuFmt = "#,##0"
                Else
                    wKoumokuFmt = "#,##0." & New String("0"c, gKetaSUR_SYOSU_DISP)
                End If
            Else
                wKoumokuFmt = "#,##0"
            End If
            PO_Ws.Column(enmXlsCol_Juni.KoumokuSel).Style.Numberformat.Format = wKoumokuFmt
            PO_Ws.Column(enmXlsCol_Juni.Zennen).Style.Numberformat.Format = wKoumokuFmt
            PO_Ws.Column(enmXlsCol_Juni.KoumokuHojo).Style.Numberformat.Format = wKoumokuFmt

            'エクセル出力開始行
            Dim wRowNo As Integer = 8

            ' Data rows start at row 8, below the template header on row 7, and keep the dataset
            ' order.
            For ii = 0 To PI_ds.Tables(0).Rows.Count - 1

                Dim wRow As DataRow = PI_ds.Tables(0).Rows(ii)

                With PO_Ws

                    ' Rows with a null JUNI leave the rank cell blank rather than writing text.
                    If wRow("JUNI") IsNot DBNull.Value Then
                        .Cells(wRowNo, enmXlsCol_Juni.Juni).Value = CType(wRow("JUNI"), String)
                    End If

                    .Cells(wRowNo, enmXlsCol_Juni.GrpCd).Value = CType(wRow("GRP_CD"), String).Trim
                    .Cells(wRowNo, enmXlsCol_Juni.GrpRm).Value = CType(wRow("GRP_RM"), String).Trim
                    .Cells(wRowNo, enmXlsCol_Juni.Kikaku).Value = CType(wRow("KIKAKU"), String).Trim
                    .Cells(wRowNo, enmXlsCol_Juni.KoumokuSel).Value = wRow("KOUMOKU_SEL")
                    .Cells(wRowNo, enmXlsCol_Juni.KouseiHi).Value = CType(wRow("KOUSEIHI"), String)
                    .Cells(wRowNo, enmXlsCol_Juni.RuikeiHi).Value = CType(wRow("RUIKEIHI"), String)
                    .Cells(wRowNo, enmXlsCol_Juni.Nobiritu).Value = CType(wRow("NOBIRITU"), String)
                    .Cells(wRowNo, enmXlsCol_Juni.Zennen).Value = wRow("KOUMOKU_ZEN")
                    .Cells(wRowNo, enmXlsCol_Juni.KoumokuHojo).Value = wRow("KOUMOKU_HOJO")

                End With

                wRowNo = wRowNo + 1

                '中止チェック
                m_frmSyori.CountUp(1)
                Application.DoEvents()
                ' Cancel leaves through Exit Function with -255. The Finally block still disposes
                ' the package and closes the progress form, and nothing is saved.
                If m_frmSyori.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If

            Next

            ' The border range covers rows 8 through the last written row, from the rank column to
            ' the partner column.
            Dim wLastRow As Integer = 8 + PI_ds.Tables(0).Rows.Count - 1
            With PO_Ws.Cells(8, enmXlsCol_Juni.Juni, wLastRow, enmXlsCol_Juni.KoumokuHojo)

                'セルの下枠線（細い実線）
                .Style.Border.Bottom.Style = Style.ExcelBorderStyle.Thin
                'セルの左枠線（細い実線）
                .Style.Border.Left.Style = Style.ExcelBorderStyle.Thin
                'セルの右枠線（細い実線）
                .Style.Border.Right.Style = Style.ExcelBorderStyle.Thin

            End With

            If m_Joken.Syukei <> SyukeiTaisyo.Hin Then
                ' The 規格 column is kept only for product ranking. It is deleted after the borders
                ' are set, so the columns to its right shift left with their formatting.
                PO_Ws.DeleteColumn(enmXlsCol_Juni.Kikaku)
            End If

            PO_Ws.View.ActiveCell = "A1"

            'グラフシート
            Dim PO_WsC As ExcelWorksheet = wEx.Workbook.Worksheets.Add("グラフ")
            ' Image.FromFile throws if the chart image is missing, which lands in the Catch and
            ' returns -255. Each image is disposed once it has been added to the sheet.
            Dim wImage As System.Drawing.Image = System.Drawing.Image.FromFile(IO.Path.Combine(gstrMyTmpDirNm, "chartMain.JPG"))
            Dim wPicMain As ExcelPicture = PO_WsC.Drawings.AddPicture("chartMain", wImage)
            wPicMain.SetPosition(0, 0, 0, 0)
            wImage.Dispose()
            PO_WsC.View.ActiveCell = "A1"

            'シェアシート
            Dim PO_WsP As ExcelWorksheet = wEx.Workbook.Worksheets.Add("シェア")
            wImage = System.Drawing.Image.FromFile(IO.Path.Combine(gstrMyTmpDirNm, "chrtShare.JPG"))
            Dim wPicShare As ExcelPicture = PO_WsP.Drawings.AddPicture("chrtShare", wImage)
            wPicShare.SetPosition(0, 0, 0, 0)
            ' Only the share picture is resized, to 780 by 331 pixels; the main chart keeps its
            ' own size.
            wPicShare.SetSize(780, 331)
            wImage.Dispose()
            PO_WsP.View.ActiveCell = "A1"

            'ExcelFile保存
            '------------------------------------------------------------------
            '別名で保存 
            wEx.SaveAs(New System.IO.FileInfo(PI_FileNm))

            '保存したファイルをExcelで開く 
            Process.Start(PI_FileNm)

            MakeExcelDirect_Juni = 0

        Catch Ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0) '例外を捕捉したメソッド
            PO_ErrMsg = Ex.Message + vbCrLf + vbCrLf +
                                sf.GetMethod.ReflectedType.ToString + vbCrLf +
                                sf.GetMethod.Name

        Finally
            If wEx IsNot Nothing Then
                wEx.Dispose()
            End If
            Try
                ' Closing the progress form is wrapped so a failure there cannot replace the
                ' result or message already set.
                If m_frmSyori IsNot Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch Ex As Exception

            End Try
        End Try

    End Function

End Class
