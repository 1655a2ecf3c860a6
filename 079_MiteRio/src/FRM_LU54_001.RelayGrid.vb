' Fills the first spread sheet with a detail list. Each "TAISYO" row gets a block of rows: the
' base record in columns 0–9, with related "RELAY" records side by side in four nine-column groups
' keyed by DEN_BNR_CD "4", "5", "0" and "1". ShowData_Meisai drives the loop. ShowData_MeisaiJyu
' writes the base rows from the block's first row, and each ShowData_MeisaiRelay call writes from
' that same row, appending rows only when its group needs more, so a block is as tall as its
' tallest part. SpdWriteKeisen then borders each block. Every method returns -255 after showing
' its own message box, and callers stop on any negative result.
Option Explicit On

Imports FarPoint.Win
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports GrapeCity.Win.ElementGrid
Imports VBReport.CellReport
Imports VBReport.Common
Imports VBReport.Document
Imports VBReport.Font
Imports VBReport.Print
Imports VBReport.Shape

Partial Public Class FRM_LU54_001
    Inherits FRM_COM01_001

    ' スタイル名定数
    ' エクセルシート名定数

    ' ローカル変数

    '---------------------------------------------------------------------
    ' 処理        : データ表示
    '---------------------------------------------------------------------
    Private Function ShowData_Meisai() As Integer

        ' ローカル変数
        Dim L_RtnCode As Integer            ' 関数戻り値
        Dim L_ErrMsg As String              ' エラーメッセージ
        Dim L_DataNo As Integer             ' データ№（売上データ№・受注データ№）
        Dim L_LineNo As Integer             ' ライン№（売上明細№・受注明細№）
        Dim L_firstSpdRow As Integer        ' データごとの最初の行
        Dim L_dtTaisyo As DataTable         ' 対象データ

        ' Stays -255 unless the whole run finishes; a helper failure or a cancel exits early with
        ' this value.
        ShowData_Meisai = -255

        L_ErrMsg = ""
        L_firstSpdRow = 0

        Try

            ' Only the body rows are cleared, so the header texts and column visibility set below
            ' carry over between runs, and every call starts from an empty body.
            spdMain.Sheets(0).Visible = True
            spdMain.ActiveSheetIndex = 0
            spdMain.ActiveSheet.Rows.Clear()

            With spdMain.ActiveSheet

                ' 見出し制御
                Select Case m_Joken.Tyohyo
                    ' Tyohyo sets the header labels: Jyu and Htu show columns 5 and 8 and relabel
                    ' column 8 as the outstanding quantity, while Uri and Sir hide both. Column 6
                    ' is labelled for customers or suppliers. Any other Tyohyo value leaves the
                    ' header as it was.
                    Case MDL_LU54_001.TaisyoSyu.Jyu
                        .ColumnHeader.Cells(0, 6).Text = "得意先略名"
                        .ColumnHeader.Cells(0, 8).Text = "受注残数"
                        .Columns(5).Visible = True
                        .Columns(8).Visible = True
                    Case MDL_LU54_001.TaisyoSyu.Uri
                        .ColumnHeader.Cells(0, 6).Text = "得意先略名"
                        .Columns(5).Visible = False
                        .Columns(8).Visible = False
                    Case MDL_LU54_001.TaisyoSyu.Htu
                        .ColumnHeader.Cells(0, 6).Text = "仕入先略名"
                        .ColumnHeader.Cells(0, 8).Text = "発注残数"
                        .Columns(5).Visible = True
                        .Columns(8).Visible = True
                    Case MDL_LU54_001.TaisyoSyu.Sir
                        .ColumnHeader.Cells(0, 6).Text = "仕入先略名"
                        .Columns(5).Visible = False
                        .Columns(8).Visible = False

                End Select

                ' 不要なセル制御
                For L_Cnt1 As Integer = 10 To 45
                    ' All relay columns 10–45 are hidden first, so each checkbox below only has to
                    ' reveal its own group. The first column of each group (10, 19, 28, 37) holds
                    ' a hidden data number and is never revealed.
                    .Columns(L_Cnt1).Visible = False
                Next
                ' Each enabled group shows its slip number, line number and date columns, then
                ' sets the line-number column and the optional columns from the shared chkHyoji_*
                ' boxes. For this group: 12 follows chkHyoji_LineNo, 14 chkHyoji_HdTokSir, 15
                ' chkHyoji_HinNm, 16 chkHyoji_Sur, 17–18 chkHyoji_TankaKin.
                If chkJyu.Checked = True Then
                    For L_Cnt1 As Integer = 11 To 13
                        .Columns(L_Cnt1).Visible = True
                    Next
                    .Columns(12).Visible = chkHyoji_LineNo.Checked
                    .Columns(16).Visible = chkHyoji_Sur.Checked
                    .Columns(15).Visible = chkHyoji_HinNm.Checked
                    .Columns(14).Visible = chkHyoji_HdTokSir.Checked
                    .Columns(17).Visible = chkHyoji_TankaKin.Checked
                    .Columns(18).Visible = chkHyoji_TankaKin.Checked
                End If
                ' Same pattern shifted by nine columns: 20–27 here, then 29–36 and 38–45 below,
                ' matching where ShowData_MeisaiRelay writes the "5", "0" and "1" groups.
                If chkUri.Checked = True Then
                    For L_Cnt1 As Integer = 20 To 22
                        .Columns(L_Cnt1).Visible = True
                    Next
                    .Columns(21).Visible = chkHyoji_LineNo.Checked
                    .Columns(25).Visible = chkHyoji_Sur.Checked
                    .Columns(24).Visible = chkHyoji_HinNm.Checked
                    .Columns(23).Visible = chkHyoji_HdTokSir.Checked
                    .Columns(26).Visible = chkHyoji_TankaKin.Checked
                    .Columns(27).Visible = chkHyoji_TankaKin.Checked
                End If
                If chkHtu.Checked = True Then
                    For L_Cnt1 As Integer = 29 To 31
                        .Columns(L_Cnt1).Visible = True
                    Next
                    .Columns(30).Visible = chkHyoji_LineNo.Checked
                    .Columns(34).Visible = chkHyoji_Sur.Checked
                    .Columns(33).Visible = chkHyoji_HinNm.Checked
                    .Columns(32).Visible = chkHyoji_HdTokSir.Checked
                    .Columns(35).Visible = chkHyoji_TankaKin.Checked
                    .Columns(36).Visible = chkHyoji_TankaKin.Checked
                End If
                If chkSir.Checked = True Then
                    For L_Cnt1 As Integer = 38 To 40
                        .Columns(L_Cnt1).Visible = True
                    Next
                    .Columns(39).Visible = chkHyoji_LineNo.Checked
                    .Columns(43).Visible = chkHyoji_Sur.Checked
                    .Columns(42).Visible = chkHyoji_HinNm.Checked
                    .Columns(41).Visible = chkHyoji_HdTokSir.Checked
                    .Columns(44).Visible = chkHyoji_TankaKin.Checked
                    .Columns(45).Visible = chkHyoji_TankaKin.Checked
                End If

                ' The progress bar maximum is the TAISYO row count, and CountUp below advances it
                ' once per row.
                L_dtTaisyo = m_ds.Tables("TAISYO")
                ' セット終了をセット
                MDL_LU54_Main.m_frmSyori.SetBarValue(L_dtTaisyo.Rows.Count, enmSyoriFRM.SyoriAriFRM, enmCancelFRM.CancelEnableFRM)

                ' データグリッド表示処理
                Dim syokanJyu As Integer
                ' These hold helper results that decide whether the current block is kept. A
                ' variable whose checkbox is off is never assigned and stays 0.
                Dim syokanUri As Integer
                Dim syokanSir As Integer
                Dim syokanHtu As Integer
                Dim L_DenYmd As String
                For L_Cnt1 As Integer = 0 To L_dtTaisyo.Rows.Count - 1

                    ' ワーク変数初期化
                    L_DenYmd = ""
                    L_LineNo = 0

                    ' キー情報取得
                    L_DataNo = CInt(L_dtTaisyo.Rows(L_Cnt1).Item("DATA_NO"))
                    L_LineNo = CInt(L_dtTaisyo.Rows(L_Cnt1).Item("LINE_NO"))

                    ' 行挿入
                    .AddRows(.RowCount, 1)
                    ' Each TAISYO row starts a new block at the current end of the sheet. The same
                    ' index goes to every helper, so they all write from this row.
                    L_firstSpdRow = .RowCount - 1

                    ' セルスタイル制御
                    .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                    ' The whole new row gets the text style, then the slip/line number pairs of
                    ' the base (2–3) and of each group get the right-aligned style.
                    .Cells(.RowCount - 1, 2, .RowCount - 1, 3).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(.RowCount - 1, 11, .RowCount - 1, 12).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(.RowCount - 1, 20, .RowCount - 1, 21).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(.RowCount - 1, 29, .RowCount - 1, 30).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(.RowCount - 1, 38, .RowCount - 1, 39).StyleName = C_STYLENAME_TEXT_RIGHT

                    ' ②それぞれの元データを抽出し表示
                    L_RtnCode = ShowData_MeisaiJyu(L_DataNo, L_LineNo, L_firstSpdRow, L_DenYmd)
                    ' ShowData_MeisaiJyu returns how many TAISYO rows share this DATA_NO and
                    ' LINE_NO, or -255 after showing its own error. A negative result ends this
                    ' method with -255 and no second message.
                    If L_RtnCode < 0 Then Exit Function
                    syokanJyu = L_RtnCode
                    If chkJyu.Checked = True Then
                        ' A relay call returns only how many rows it appended beyond the block's
                        ' current size, not how many records it wrote. For example, a one-row
                        ' block with 3 matching "4" records appends 2 rows and returns 2.
                        L_RtnCode = ShowData_MeisaiRelay(L_DataNo, L_LineNo, L_firstSpdRow, "4")
                        If L_RtnCode < 0 Then Exit Function
                        ' The "4" result goes to syokanUri, "5" to syokanSir and "1" to syokanHtu.
                        ' The "0" result is only checked for failure.
                        syokanUri = L_RtnCode

                    End If
                    If chkUri.Checked = True Then
                        L_RtnCode = ShowData_MeisaiRelay(L_DataNo, L_LineNo, L_firstSpdRow, "5")
                        If L_RtnCode < 0 Then Exit Function
                        syokanSir = L_RtnCode
                    End If
                    If chkHtu.Checked = True Then
                        L_RtnCode = ShowData_MeisaiRelay(L_DataNo, L_LineNo, L_firstSpdRow, "0")
                        If L_RtnCode < 0 Then Exit Function
                    End If
                    If chkSir.Checked = True Then
                        L_RtnCode = ShowData_MeisaiRelay(L_DataNo, L_LineNo, L_firstSpdRow, "1")
                        If L_RtnCode < 0 Then Exit Function
                        syokanHtu = L_RtnCode
                    End If

                    ' The block row is removed only when every stored count is zero. Otherwise
                    ' borders cover the rows from the block's first row to the sheet end: first
                    ' row 10 with RowCount 13 gives 3 rows.
                    If syokanJyu = 0 And syokanUri = 0 And syokanSir = 0 And syokanHtu = 0 And syokanHtu = 0 And syokanHtu = 0 And syokanHtu = 0 And syokanHtu = 0 Then
                        ' 一行追加されてしまっているため、一行削除する
                        .RemoveRows(.RowCount - 1, 1)
                    Else
                        ' 罫線処理
                        L_RtnCode = SpdWriteKeisen(L_firstSpdRow, .RowCount - L_firstSpdRow)
                        If L_RtnCode < 0 Then Exit Function

                    End If

                    ' 処理件数 加算
                    MDL_LU54_Main.m_frmSyori.CountUp(enmCountFRM.InputCountFRM) ' 処理件数 加算
                    ' DoEvents repaints the progress form and lets its cancel button click be
                    ' handled before the check below.
                    System.Windows.Forms.Application.DoEvents()    'コントロールの再表示

                    'キャンセル要求が有ったかどうか
                    If MDL_LU54_Main.m_frmSyori.CancelClicked = True Then
                        ' Exit Try skips SubChangeMode and the success value, so a cancelled run
                        ' returns -255, shows this message in Finally and keeps the rows already
                        ' built.
                        L_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If

                Next
                ' 罫線処理
                L_RtnCode = SpdWriteKeisen(.RowCount - 1, 1)
                ' After the loop the border routine runs once more on the sheet's last row alone,
                ' and a failure there also returns -255.
                If L_RtnCode < 0 Then Exit Function

            End With

            ' メニューモード
            SubChangeMode(MyMode.Hyoji)

            ' 返り値セット
            ShowData_Meisai = 0

        Catch ex As Exception
            ' Frame 0 is the current method, so the message names the form class and this method.
            ' The return value stays -255.
            Dim PI_method As StackFrame = (New StackTrace()).GetFrame(0)
            L_ErrMsg = ex.Message & vbCrLf & vbCrLf & PI_method.GetMethod().ReflectedType.ToString() & vbCrLf & PI_method.GetMethod().Name
        Finally
            ' Shown for caught exceptions and for the cancel message. Helper failures set no
            ' message here, so each error appears once.
            If L_ErrMsg <> "" Then '← エラーが出てる時の強制処理
                ' All four methods use C_XLS_SHEET_NM_MEI as the message box caption.
                MessageBox.Show(L_ErrMsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '---------------------------------------------------------------------
    ' 処理        : データ表示
    '---------------------------------------------------------------------
    Private Function ShowData_MeisaiJyu(ByVal PI_JDataNo As Integer,
                                     ByVal PI_LineNo As Integer,
                                     ByVal PI_firstSpdRow As Integer,
                                     ByRef PO_DenYmd As String) As Integer

        ' ローカル変数
        Dim L_ErrMsg As String              ' エラーメッセージ
        Dim L_rowData() As DataRow

        Dim L_SpdChkRowPos As Integer
        ' Returns the number of matching TAISYO rows written, 0 when none match, or -255 on error.
        ShowData_MeisaiJyu = -255

        L_ErrMsg = ""
        L_SpdChkRowPos = 0

        Try
            ' Cleared first, so PO_DenYmd stays empty when nothing matches and otherwise holds the
            ' last written row's DEN_YMD.
            PO_DenYmd = ""

            ' DataTable.Select compares DATA_NO and LINE_NO with quoted values. Every TAISYO row
            ' with the same pair is written one sheet row each, so duplicate keys all show in the
            ' same block.
            With spdMain.ActiveSheet

                ' データ取得
                L_rowData = m_ds.Tables("TAISYO").Select("DATA_NO = '" & PI_JDataNo & "' AND LINE_NO = '" & PI_LineNo & "'")

                ' データが取得できない場合終了
                If L_rowData.Length = 0 Then
                    ' Nothing is written, and the caller's freshly added row stays blank.
                    ShowData_MeisaiJyu = 0
                    Exit Function
                End If

                For L_Cnt1 As Integer = 0 To (L_rowData.Length) - 1

                    ' データのある行は2行目以降追加した行を結合
                    If L_Cnt1 <> 0 Then
                        ' The first match reuses the row the caller added, and each later match
                        ' appends one. Match L_Cnt1 is written at PI_firstSpdRow + L_Cnt1, so this
                        ' relies on PI_firstSpdRow being the sheet's last row on entry.
                        .AddRows(.RowCount, 1)
                    End If
                    L_SpdChkRowPos = PI_firstSpdRow

                    ' セルスタイル制御
                    .Cells(L_SpdChkRowPos, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                    .Cells(L_SpdChkRowPos, 2, .RowCount - 1, 3).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(L_SpdChkRowPos, 11, .RowCount - 1, 12).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(L_SpdChkRowPos, 20, .RowCount - 1, 21).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(L_SpdChkRowPos, 29, .RowCount - 1, 30).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(L_SpdChkRowPos, 38, .RowCount - 1, 39).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(L_SpdChkRowPos, 8, .RowCount - 1, 9).StyleName = C_STYLENAME_SUR
                    .Cells(L_SpdChkRowPos, 16, .RowCount - 1, 16).StyleName = C_STYLENAME_SUR
                    .Cells(L_SpdChkRowPos, 25, .RowCount - 1, 25).StyleName = C_STYLENAME_SUR
                    .Cells(L_SpdChkRowPos, 34, .RowCount - 1, 34).StyleName = C_STYLENAME_SUR
                    .Cells(L_SpdChkRowPos, 43, .RowCount - 1, 43).StyleName = C_STYLENAME_SUR
                    .Cells(L_SpdChkRowPos, 17, .RowCount - 1, 17).StyleName = C_STYLENAME_TANKA
                    .Cells(L_SpdChkRowPos, 26, .RowCount - 1, 26).StyleName = C_STYLENAME_TANKA
                    .Cells(L_SpdChkRowPos, 35, .RowCount - 1, 35).StyleName = C_STYLENAME_TANKA
                    .Cells(L_SpdChkRowPos, 44, .RowCount - 1, 44).StyleName = C_STYLENAME_TANKA
                    .Cells(L_SpdChkRowPos, 18, .RowCount - 1, 18).StyleName = C_STYLENAME_KIN
                    .Cells(L_SpdChkRowPos, 27, .RowCount - 1, 27).StyleName = C_STYLENAME_KIN
                    .Cells(L_SpdChkRowPos, 36, .RowCount - 1, 36).StyleName = C_STYLENAME_KIN
                    .Cells(L_SpdChkRowPos, 45, .RowCount - 1, 45).StyleName = C_STYLENAME_KIN

                    ' データ挿入
                    L_SpdChkRowPos = PI_firstSpdRow + L_Cnt1

                    ' Column 0 keeps the data number as a value, dates go through Com06_DayFmt,
                    ' and ZAN_SUR and SUR are stored as Decimal. A DBNull in a CStr or CDec field
                    ' raises an exception that the Catch reports.
                    .Cells(L_SpdChkRowPos, 0).Value = CStr(L_rowData(L_Cnt1).Item("DATA_NO"))        ' 非表示
                    .Cells(L_SpdChkRowPos, 2).Text = CStr(L_rowData(L_Cnt1).Item("DEN_NO")).Trim
                    .Cells(L_SpdChkRowPos, 3).Text = CStr(L_rowData(L_Cnt1).Item("LINE_NO")).Trim
                    .Cells(L_SpdChkRowPos, 4).Text = Com06.Com06_DayFmt(L_rowData(L_Cnt1).Item("DEN_YMD"))
                    .Cells(L_SpdChkRowPos, 5).Text = Com06.Com06_DayFmt(L_rowData(L_Cnt1).Item("NOUKI_YMD"))
                    .Cells(L_SpdChkRowPos, 6).Text = L_rowData(L_Cnt1).Item("TOKSIR_RM")
                    .Cells(L_SpdChkRowPos, 7).Text = L_rowData(L_Cnt1).Item("HIN_NM1")
                    .Cells(L_SpdChkRowPos, 8).Value = CDec(L_rowData(L_Cnt1).Item("ZAN_SUR"))
                    .Cells(L_SpdChkRowPos, 9).Value = CDec(L_rowData(L_Cnt1).Item("SUR"))

                    ' Overwritten on every pass, so only the last match's date is passed back.
                    PO_DenYmd = L_rowData(L_Cnt1).Item("DEN_YMD")     ' 伝票日付を渡す

                Next L_Cnt1

            End With

            ' Counts matches, not appended rows: 3 matches span 3 rows and return 3.
            ShowData_MeisaiJyu = L_rowData.Length

        Catch ex As Exception
            Dim PI_method As StackFrame = (New StackTrace()).GetFrame(0)
            L_ErrMsg = ex.Message & vbCrLf & vbCrLf & PI_method.GetMethod().ReflectedType.ToString() & vbCrLf & PI_method.GetMethod().Name
        Finally
            If L_ErrMsg <> "" Then '← エラーが出てる時の強制処理
                MessageBox.Show(L_ErrMsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '---------------------------------------------------------------------
    ' 処理        : データ表示
    '---------------------------------------------------------------------
    Private Function ShowData_MeisaiRelay(ByVal PI_DataNo As Integer,
                                     ByVal PI_LineNo As Integer,
                                     ByVal PI_firstSpdRow As Integer,
                                     ByVal PI_DenBnrCd As String) As Integer

        ' ローカル変数
        Dim L_ErrMsg As String              ' エラーメッセージ
        Dim L_rowData() As DataRow

        Dim L_SpdChkRowPos As Integer       ' シートの行位置
        Dim L_rowAddRowCount As Integer     ' 追加行数
        ' Returns how many rows this call appended (0 if none were needed or no record matched),
        ' or -255 after showing an error.
        ShowData_MeisaiRelay = -255

        L_ErrMsg = ""
        L_SpdChkRowPos = 0

        Try
            ' RELAY rows are chosen by the base key pair and the DEN_BNR_CD code, leaving out any
            ' Relay_DATA_NO of '0'. They are sorted by relay date, data number, line number and
            ' code.
            With spdMain.ActiveSheet

                ' データ取得
                L_rowData = m_ds.Tables("RELAY").Select("Kijun_DATA_NO = '" & PI_DataNo & "' AND Kijun_LINE_NO = '" & PI_LineNo & "' AND DEN_BNR_CD = '" & PI_DenBnrCd & "' AND Relay_DATA_NO <> '0'",
                                                        "Relay_DEN_YMD ASC, Relay_DATA_NO ASC, Relay_LINE_NO ASC ,DEN_BNR_CD ASC")

                ' データが取得できない場合終了
                If L_rowData.Length = 0 Then
                    ShowData_MeisaiRelay = 0
                    Exit Function
                End If

                Dim L_rowCount As Integer = .RowCount
                ' The rows needed beyond the sheet are the first row plus the record count minus
                ' RowCount. Example: a block starting at row 10 on a 12-row sheet with 4 records
                ' needs rows 10–13, so 10 + 4 − 12 = 2 rows are appended. With 1 record the result
                ' is −1 and nothing is added.
                L_rowAddRowCount = PI_firstSpdRow + L_rowData.Length - .RowCount

                ' rowPosが現在のシートの行を超えている場合行追加
                If L_rowAddRowCount > 0 Then
                    .AddRows(.RowCount, L_rowAddRowCount)

                    ' セルスタイル制御
                    .Cells(L_rowCount, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                    .Cells(L_rowCount, 11, .RowCount - 1, 12).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(L_rowCount, 20, .RowCount - 1, 21).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(L_rowCount, 29, .RowCount - 1, 30).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(L_rowCount, 38, .RowCount - 1, 39).StyleName = C_STYLENAME_TEXT_RIGHT
                    .Cells(L_rowCount, 16, .RowCount - 1, 16).StyleName = C_STYLENAME_SUR
                    .Cells(L_rowCount, 25, .RowCount - 1, 25).StyleName = C_STYLENAME_SUR
                    .Cells(L_rowCount, 34, .RowCount - 1, 34).StyleName = C_STYLENAME_SUR
                    .Cells(L_rowCount, 43, .RowCount - 1, 43).StyleName = C_STYLENAME_SUR
                    .Cells(L_rowCount, 17, .RowCount - 1, 17).StyleName = C_STYLENAME_TANKA
                    .Cells(L_rowCount, 26, .RowCount - 1, 26).StyleName = C_STYLENAME_TANKA
                    .Cells(L_rowCount, 35, .RowCount - 1, 35).StyleName = C_STYLENAME_TANKA
                    .Cells(L_rowCount, 44, .RowCount - 1, 44).StyleName = C_STYLENAME_TANKA
                    .Cells(L_rowCount, 18, .RowCount - 1, 18).StyleName = C_STYLENAME_KIN
                    .Cells(L_rowCount, 27, .RowCount - 1, 27).StyleName = C_STYLENAME_KIN
                    .Cells(L_rowCount, 36, .RowCount - 1, 36).StyleName = C_STYLENAME_KIN
                    .Cells(L_rowCount, 45, .RowCount - 1, 45).StyleName = C_STYLENAME_KIN
                End If

                For L_Cnt1 As Integer = 0 To (L_rowData.Length) - 1

                    ' Every group writes from the block's first row downward, so the base record
                    ' and the four groups share the same rows side by side.
                    L_SpdChkRowPos = PI_firstSpdRow + L_Cnt1

                    ' データ挿入
                    If PI_DenBnrCd = "4" Then
                        .Cells(L_SpdChkRowPos, 10).Value = CStr(L_rowData(L_Cnt1).Item("Relay_DATA_NO"))        ' 非表示
                        .Cells(L_SpdChkRowPos, 11).Value = CStr(L_rowData(L_Cnt1).Item("Relay_DEN_NO")).Trim
                        .Cells(L_SpdChkRowPos, 13).Text = Com06.Com06_DayFmt(L_rowData(L_Cnt1).Item("Relay_DEN_YMD"))
                        ' A relay line number of "0" is shown as a blank cell instead of zero.
                        If CStr(L_rowData(L_Cnt1).Item("Relay_LINE_NO")).Trim = "0" Then
                            .Cells(L_SpdChkRowPos, 12).Text = ""
                        Else
                            .Cells(L_SpdChkRowPos, 12).Text = L_rowData(L_Cnt1).Item("Relay_LINE_NO")
                        End If
                        .Cells(L_SpdChkRowPos, 14).Text = L_rowData(L_Cnt1).Item("Relay_TOKSIR_RM")
                        .Cells(L_SpdChkRowPos, 15).Text = L_rowData(L_Cnt1).Item("Relay_HIN_NM1")
                        ' Quantity, unit price and amount are stored as strings through CStr,
                        ' unlike base columns 8–9, which hold Decimal values.
                        .Cells(L_SpdChkRowPos, 16).Value = CStr(L_rowData(L_Cnt1).Item("Relay_SUR"))
                        .Cells(L_SpdChkRowPos, 17).Value = CStr(L_rowData(L_Cnt1).Item("Relay_TANKA"))
                        .Cells(L_SpdChkRowPos, 18).Value = CStr(L_rowData(L_Cnt1).Item("Relay_KIN"))

                    ElseIf PI_DenBnrCd = "5" Then
                        .Cells(L_SpdChkRowPos, 19).Value = CStr(L_rowData(L_Cnt1).Item("Relay_DATA_NO"))        ' 非表示
                        .Cells(L_SpdChkRowPos, 20).Value = CStr(L_rowData(L_Cnt1).Item("Relay_DEN_NO")).Trim
                        .Cells(L_SpdChkRowPos, 22).Text = Com06.Com06_DayFmt(L_rowData(L_Cnt1).Item("Relay_DEN_YMD"))
                        If CStr(L_rowData(L_Cnt1).Item("Relay_LINE_NO")).Trim = "0" Then
                            .Cells(L_SpdChkRowPos, 21).Text = ""
                        Else
                            .Cells(L_SpdChkRowPos, 21).Text = L_rowData(L_Cnt1).Item("Relay_LINE_NO")
                        End If
                        .Cells(L_SpdChkRowPos, 23).Text = L_rowData(L_Cnt1).Item("Relay_TOKSIR_RM")
                        .Cells(L_SpdChkRowPos, 24).Text = L_rowData(L_Cnt1).Item("Relay_HIN_NM1")
                        .Cells(L_SpdChkRowPos, 25).Value = CStr(L_rowData(L_Cnt1).Item("Relay_SUR"))
                        .Cells(L_SpdChkRowPos, 26).Value = CStr(L_rowData(L_Cnt1).Item("Relay_TANKA"))
                        .Cells(L_SpdChkRowPos, 27).Value = CStr(L_rowData(L_Cnt1).Item("Relay_KIN"))

                    ElseIf PI_DenBnrCd = "0" Then
                        .Cells(L_SpdChkRowPos, 28).Value = CStr(L_rowData(L_Cnt1).Item("Relay_DATA_NO"))        ' 非表示
                        .Cells(L_SpdChkRowPos, 29).Value = CStr(L_rowData(L_Cnt1).Item("Relay_DEN_NO")).Trim
                        .Cells(L_SpdChkRowPos, 31).Text = Com06.Com06_DayFmt(L_rowData(L_Cnt1).Item("Relay_DEN_YMD"))
                        If CStr(L_rowData(L_Cnt1).Item("Relay_LINE_NO")).Trim = "0" Then
                            .Cells(L_SpdChkRowPos, 30).Text = ""
                        Else
                            .Cells(L_SpdChkRowPos, 30).Text = L_rowData(L_Cnt1).Item("Relay_LINE_NO")
                        End If
                        .Cells(L_SpdChkRowPos, 32).Text = L_rowData(L_Cnt1).Item("Relay_TOKSIR_RM")
                        .Cells(L_SpdChkRowPos, 33).Text = L_rowData(L_Cnt1).Item("Relay_HIN_NM1")
                        .Cells(L_SpdChkRowPos, 34).Value = CStr(L_rowData(L_Cnt1).Item("Relay_SUR"))
                        .Cells(L_SpdChkRowPos, 35).Value = CStr(L_rowData(L_Cnt1).Item("Relay_TANKA"))
                        .Cells(L_SpdChkRowPos, 36).Value = CStr(L_rowData(L_Cnt1).Item("Relay_KIN"))

                    ElseIf PI_DenBnrCd = "1" Then
                        .Cells(L_SpdChkRowPos, 37).Value = CStr(L_rowData(L_Cnt1).Item("Relay_DATA_NO"))        ' 非表示
                        .Cells(L_SpdChkRowPos, 38).Value = CStr(L_rowData(L_Cnt1).Item("Relay_DEN_NO")).Trim
                        .Cells(L_SpdChkRowPos, 40).Text = Com06.Com06_DayFmt(L_rowData(L_Cnt1).Item("Relay_DEN_YMD"))
                        If CStr(L_rowData(L_Cnt1).Item("Relay_LINE_NO")).Trim = "0" Then
                            .Cells(L_SpdChkRowPos, 39).Text = ""
                        Else
                            .Cells(L_SpdChkRowPos, 39).Text = L_rowData(L_Cnt1).Item("Relay_LINE_NO")
                        End If
                        .Cells(L_SpdChkRowPos, 41).Text = L_rowData(L_Cnt1).Item("Relay_TOKSIR_RM")
                        .Cells(L_SpdChkRowPos, 42).Text = L_rowData(L_Cnt1).Item("Relay_HIN_NM1")
                        .Cells(L_SpdChkRowPos, 43).Value = CStr(L_rowData(L_Cnt1).Item("Relay_SUR"))
                        .Cells(L_SpdChkRowPos, 44).Value = CStr(L_rowData(L_Cnt1).Item("Relay_TANKA"))
                        .Cells(L_SpdChkRowPos, 45).Value = CStr(L_rowData(L_Cnt1).Item("Relay_KIN"))
                    End If

                Next L_Cnt1

            End With

            ' A negative shortfall means the block already had enough rows, so it is reported as 0
            ' appended rows.
            If L_rowAddRowCount < 0 Then L_rowAddRowCount = 0
            ShowData_MeisaiRelay = L_rowAddRowCount

        Catch ex As Exception
            Dim PI_method As StackFrame = (New StackTrace()).GetFrame(0)
            L_ErrMsg = ex.Message & vbCrLf & vbCrLf & PI_method.GetMethod().ReflectedType.ToString() & vbCrLf & PI_method.GetMethod().Name
        Finally
            If L_ErrMsg <> "" Then '← エラーが出てる時の強制処理
                MessageBox.Show(L_ErrMsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '---------------------------------------------------------------------
    ' 処理        : 罫線制御
    '---------------------------------------------------------------------
    Private Function SpdWriteKeisen(PI_TopRow As Integer,
                                    PI_RowCount As Integer) As Integer

        ' 引数
        '   PI_TopRow   I   最上行
        '   PI_RowCount I   行数

        ' 戻り値
        '      0 = 正常
        ' 0以外 = 異常

        ' ローカル変数
        Dim L_ErrMsg As String                                  ' エラーメッセージ

        ' Returns 0 after drawing, or -255 after showing an error.
        SpdWriteKeisen = -255

        L_ErrMsg = ""

        Try

            Dim L_complexBorderSide As ComplexBorderSide = Nothing
            Dim L_complexBorderSideMae As ComplexBorderSide = Nothing
            ' This top side is never assigned and stays Nothing, so the outline below draws no top
            ' edge for the block.
            Dim L_complexBorderSidetop As ComplexBorderSide = Nothing
            Dim L_complexBorderSideBottom As ComplexBorderSide = Nothing

            With spdMain.ActiveSheet

                ' CellRange takes row, column, row count and column count, so the range spans
                ' PI_RowCount rows from PI_TopRow across every column.
                Dim L_range As New FarPoint.Win.Spread.Model.CellRange(PI_TopRow, 0, PI_RowCount, .ColumnCount)

                '------------------------------------------
                '   囲み罫線・縦罫線
                '------------------------------------------
                '左
                L_complexBorderSide = New ComplexBorderSide(CType(6, ComplexBorderSideStyle))
                '右
                L_complexBorderSideMae = New ComplexBorderSide(CType(6, ComplexBorderSideStyle))
                '下
                L_complexBorderSideBottom = New ComplexBorderSide(CType(6, ComplexBorderSideStyle))

                ' ComplexBorder takes its sides as left, top, right and bottom, so the outline
                ' gets left, right and bottom lines built from style value 6.
                .SetOutlineBorder(L_range, New ComplexBorder(L_complexBorderSide, L_complexBorderSidetop, L_complexBorderSideMae, L_complexBorderSideBottom))

                Dim L_borderSide As New ComplexBorderSide(ComplexBorderSideStyle.ThinLine)
                ' Inside the range only a thin left side is set, which gives vertical lines
                ' between columns and no horizontal lines between a block's rows.
                .SetInsideBorder(L_range, New ComplexBorder(L_borderSide, Nothing, Nothing, Nothing))


                '------------------------------------------
                '   伝票項目周り囲み罫線
                '------------------------------------------
                Dim L_range1 As New FarPoint.Win.Spread.Model.CellRange(PI_TopRow, 11, PI_RowCount, 1)
                ' Columns 11, 20, 29 and 38, the first visible column of each relay group, get a
                ' left edge with style value 11 and the same bottom side as the block.
                L_complexBorderSide = New ComplexBorderSide(CType(11, ComplexBorderSideStyle))
                .SetOutlineBorder(L_range1, New ComplexBorder(L_complexBorderSide, Nothing, Nothing, L_complexBorderSideBottom))

                Dim L_range2 As New FarPoint.Win.Spread.Model.CellRange(PI_TopRow, 20, PI_RowCount, 1)
                L_complexBorderSide = New ComplexBorderSide(CType(11, ComplexBorderSideStyle))
                .SetOutlineBorder(L_range2, New ComplexBorder(L_complexBorderSide, Nothing, Nothing, L_complexBorderSideBottom))

                Dim L_range3 As New FarPoint.Win.Spread.Model.CellRange(PI_TopRow, 29, PI_RowCount, 1)
                L_complexBorderSide = New ComplexBorderSide(CType(11, ComplexBorderSideStyle))
                .SetOutlineBorder(L_range3, New ComplexBorder(L_complexBorderSide, Nothing, Nothing, L_complexBorderSideBottom))

                Dim L_range4 As New FarPoint.Win.Spread.Model.CellRange(PI_TopRow, 38, PI_RowCount, 1)
                L_complexBorderSide = New ComplexBorderSide(CType(11, ComplexBorderSideStyle))
                .SetOutlineBorder(L_range4, New ComplexBorder(L_complexBorderSide, Nothing, Nothing, L_complexBorderSideBottom))

            End With

            '戻り値のセット
            SpdWriteKeisen = 0

        Catch ex As Exception
            'エラーメッセージを編集
            Dim PI_method As StackFrame = (New StackTrace()).GetFrame(0)
            L_ErrMsg = ex.Message & vbCrLf & vbCrLf & PI_method.GetMethod().ReflectedType.ToString() & vbCrLf & PI_method.GetMethod().Name
        Finally
            If L_ErrMsg <> "" Then '← エラーが出てる時の強制処理
                MessageBox.Show(L_ErrMsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

End Class
