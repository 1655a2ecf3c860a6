' Builds the sales transition workbook and manages the report options and controls of the analysis
' form, all sharing the selection state held in m_Joken. MakeExcelDirect_Suii opens the Excel
' template with EPPlus and keeps only the LU41_SUII_FMT sheet. It copies that sheet once per
' DataTable, then fills in titles, month headings and one sheet row per DataRow. It then trims
' spare columns, draws borders, saves and opens the file, while a progress form counts tables and
' can cancel. ReadIni and WriteIni load and store the ranking, transition and rental options of
' m_Joken through the program INI. The two combo handlers switch the period input, sort list,
' filter master and option controls to match the chosen report and aggregation target.
Imports System.Reflection
Imports System.Drawing.Imaging
Imports System.Security.Cryptography
Imports System.ComponentModel
Imports GrapeCity.Win.Editors
Imports System.IO

Partial Public Class FRM_LU41_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Mode（内部使用定数）
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum MyMode
        InitErr = 0
        Init = 1
        Hyoji = 2
    End Enum

    ''' <summary>
    ''' Members count up from Juni = 0, so each is a zero-based column position and ListEnd (10)
    ''' equals the number of columns listed before it.
    ''' </summary>
    Private Enum enmCol_Juni As Integer
        Juni = 0
        GrpCd
        GrpRm
        Kikaku
        KoumokuSel
        KouseiHi
        RuikeiHi
        Nobiritu
        Zennen
        KoumokuHojo
        ListEnd
    End Enum

    ''' <summary>
    ''' 推移表ワーク
    ''' </summary>
    ''' <remarks></remarks>
    Private Structure typSuiiChart
        ''' <summary>
        ''' Each measure, sales (Uri_) and gross profit (Ara_), carries the same five figures: prior
        ''' year, current month, target, year-on-year ratio and achievement rate.
        ''' </summary>
        Dim Rm As String                '名称
        Dim Tuki As String              '月
        Dim Uri_Zennen As Decimal       '前年　売上
        Dim Uri_Tougetu As Decimal      '当月　売上
        Dim Uri_Mokuhyo As Decimal      '目標　売上
        Dim Uri_Zennenhi As Decimal     '前年比　売上
        Dim Uri_Tassei As Decimal       '達成率　売上
        Dim Ara_Zennen As Decimal       '前年　粗利
        Dim Ara_Tougetu As Decimal      '当月　粗利
        Dim Ara_Mokuhyo As Decimal      '目標　粗利
        Dim Ara_Zennenhi As Decimal     '前年比　粗利
        Dim Ara_Tassei As Decimal       '達成率　粗利
        ''' <summary>
        ''' Resets every field to an empty string or zero, so an instance reused for the next row
        ''' carries nothing over from the previous one.
        ''' </summary>
        Public Sub Initialize()
            Me.Rm = ""
            Me.Tuki = ""
            Me.Uri_Zennen = 0
            Me.Uri_Tougetu = 0
            Me.Uri_Mokuhyo = 0
            Me.Uri_Zennenhi = 0
            Me.Uri_Tassei = 0
            Me.Ara_Zennen = 0
            Me.Ara_Tougetu = 0
            Me.Ara_Mokuhyo = 0
            Me.Ara_Zennenhi = 0
            Me.Ara_Tassei = 0
        End Sub
    End Structure

#Region " Excel(推移表) "
    ''' <summary>
    ''' EXCEL出力（推移表）
    ''' (Direct)
    ''' </summary>
    ''' <returns>0:OK 0以外:NG</returns>
    Private Function MakeExcelDirect_Suii(ByRef PI_ds As DataSet, ByRef PI_FileNm As String, ByRef PO_ErrMsg As String) As Integer

        ' Reused twice: first as the worksheet index while pruning the template, then as the next
        ' Excel row to write data into.
        Dim i As Integer            '行カウンタ
        ' Set after every data row to the last column written; the column deletion and border
        ' steps after the row loop depend on it.
        Dim x As Integer            '最終データ列
        Dim intLastCol As Integer   '最終列数
        Dim intLastRow As Integer   '最終行数

        Dim intKoumokuStart As Integer
        Dim uBook As OfficeOpenXml.ExcelPackage = Nothing


        Try
            'エラーメッセージの初期化
            PO_ErrMsg = ""

            'ファイルチェック
            Dim objFS As New FileInfo(PI_FileNm)
            ' An existing output file is removed up front, so SaveAs at the end writes a fresh
            ' workbook under that name.
            If objFS.Exists Then
                objFS.Delete()
            End If

            '進捗状況フォームインスタンス
            m_frmSyori = New FRM_COM09_001(Me, True, {"データ出力中"})
            ' The bar's maximum is Tables.Count - 1, and CountUp(1) runs once per finished table
            ' below.
            m_frmSyori.SetBarValue(PI_ds.Tables.Count - 1, 0, 0)

            Dim objFS_OP As New FileInfo(FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm)

            ' The template is opened from the shared Excel folder; the filled workbook is written
            ' to PI_FileNm by SaveAs, not back to the template path.
            uBook = New OfficeOpenXml.ExcelPackage(objFS_OP)

            i = 1
            ' Removes every sheet except LU41_SUII_FMT. Indexes are 1-based and deleting shifts
            ' later sheets down, so i only advances when a sheet is kept; e.g. with A,
            ' LU41_SUII_FMT, B: delete A at 1, keep the format at 1, then delete B at 2.
            Do While i <= uBook.Workbook.Worksheets.Count
                If Not uBook.Workbook.Worksheets(i).Name = "LU41_SUII_FMT" Then
                    uBook.Workbook.Worksheets.Delete(i)
                Else
                    i += 1
                End If
            Loop

            ' One worksheet is produced per DataTable, named after its first row's BNR_CD and
            ' BNR_NM, with its rows written top to bottom from row 8.
            For z As Integer = 0 To PI_ds.Tables.Count - 1

                Dim wkDtyLU41 As DataTable = PI_ds.Tables(z)
                Dim intRow As Integer

                ' Holds the previous row's CD; starting with a value no code is expected to match
                ' makes the first row print its code and name.
                Dim strCurrentTani As String = "あいうえお"

                'シート作成
                uBook.Workbook.Worksheets.Copy("LU41_SUII_FMT", "sheet1")
                ' The format sheet is copied under the temporary name sheet1 and renamed below, so
                ' sheet1 is free again for the next table's copy.
                Dim uWs As OfficeOpenXml.ExcelWorksheet = uBook.Workbook.Worksheets("sheet1")
                uWs.View.ActiveCell = "A1"


                'シート名
                Dim strTitle As String
                Dim strBunrui As String

                ' Report title depends on the aggregation target; Toksk and any value not listed
                ' fall through to the customer title.
                Select Case m_Joken.Syukei
                    Case MDL_LU41_001.SyukeiTaisyo.Seqsk
                        strTitle = "親 得 意 先 別"
                    Case MDL_LU41_001.SyukeiTaisyo.Hin
                        strTitle = "商 品 別"
                    Case MDL_LU41_001.SyukeiTaisyo.HinBnr1
                        strTitle = "商 品 分 類 １ 別"
                    Case MDL_LU41_001.SyukeiTaisyo.Tanto
                        strTitle = "担 当 者 別"
                    Case MDL_LU41_001.SyukeiTaisyo.Buka
                        strTitle = "部 課 別"
                    Case MDL_LU41_001.SyukeiTaisyo.Jigyou
                        strTitle = "事 業 所 別"
                    Case Else
                        strTitle = "得 意 先 別"
                End Select
                strTitle += " 売 上 推 移 表"
                uWs.Cells("C2").Value = strTitle '帳票タイトル

                'シート名
                strBunrui = CStr(wkDtyLU41.Rows(0).Item("BNR_CD")).Trim & " " & CStr(wkDtyLU41.Rows(0).Item("BNR_NM")).Trim
                ' The sheet name is the first row's classification code and name; when both are
                ' blank the title with its spaces removed is used instead. An empty table fails at
                ' Rows(0), ending in the Catch and returning -255.
                If strBunrui.Trim = "" Then
                    uWs.Name = strTitle.Replace(" ", "").Trim
                Else
                    uWs.Name = strBunrui
                End If

                '期間
                uWs.Cells("C3").Value = "期間: " & m_Joken.KikanFr.Substring(0, 4) & "年" & m_Joken.KikanFr.Substring(4, 2) & "月～" & _
                                               m_Joken.KikanTo.Substring(0, 4) & "年" & m_Joken.KikanTo.Substring(4, 2) & "月"

                '自社
                uWs.Cells("C5").Value = FK01.gstrKaiCd
                uWs.Cells("D5").Value = FK01.gstrKaiRyk

                ' Row 7 headings for code column C and name column D; targets not listed here
                ' leave whatever headings the copied sheet already has.
                Select Case m_Joken.Syukei
                    Case MDL_LU41_001.SyukeiTaisyo.Toksk, MDL_LU41_001.SyukeiTaisyo.Seqsk
                        uWs.Cells("C7").Value = "得意先コード"
                        uWs.Cells("D7").Value = "得意先略名"

                    Case MDL_LU41_001.SyukeiTaisyo.Hin
                        uWs.Cells("C7").Value = "商品コード"
                        uWs.Cells("D7").Value = "商品略名"
                    Case MDL_LU41_001.SyukeiTaisyo.HinBnr1
                        uWs.Cells("C7").Value = "商品分類コード１"
                        uWs.Cells("D7").Value = "商品分類名１"

                    Case MDL_LU41_001.SyukeiTaisyo.Tanto
                        uWs.Cells("C7").Value = "担当者コード"
                        uWs.Cells("D7").Value = "担当者略名"

                    Case MDL_LU41_001.SyukeiTaisyo.Buka
                        uWs.Cells("C7").Value = "部課コード"
                        uWs.Cells("D7").Value = "部課略名"

                    Case MDL_LU41_001.SyukeiTaisyo.Jigyou
                        uWs.Cells("C7").Value = "事業所コード"
                        uWs.Cells("D7").Value = "事業所略名"
                End Select

                '見出し(月分け)
                Dim strTitle1 As String
                ' Data starts at row 8 and month headings at column G (7). With 12 months, months
                ' fill G to R, 合計 goes to S (19) and 月平均 to T (20).
                intKoumokuStart = 8
                intLastCol = 7
                '月部分
                For k As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1
                    ' Characters 1–4 of each monSimYmd entry become the year and 5–6 the month;
                    ' e.g. 202404 gives 2024年04月度.
                    strTitle1 = Strings.Left(m_Joken.SubJokenSuii.monSimYmd(k), 4) & "年" & Mid(m_Joken.SubJokenSuii.monSimYmd(k), 5, 2) & "月度"
                    uWs.Cells(7, intLastCol).Value = strTitle1
                    intLastCol += 1
                Next
                '合計
                uWs.Cells(7, intLastCol).Value = "合計"
                intLastCol += 1
                '月平均
                uWs.Cells(7, intLastCol).Value = "月平均"

                i = intKoumokuStart

                ' Each DataRow becomes one sheet row: C code, D name, E sales/profit label, F item
                ' name, then TUKI_1 to TUKI_n, GOUKEI and HEIKIN, so the table needs one TUKI_
                ' column per selected month.
                For intRow = 0 To wkDtyLU41.Rows.Count - 1

                    Dim myDr As DataRow = wkDtyLU41.Rows(intRow)

                    ' C6 and D6 are rewritten on every row, so the sheet ends up showing the last
                    ' row's BNR_CD and BNR_NM.
                    uWs.Cells("C6").Value = myDr.Item("BNR_CD")
                    uWs.Cells("D6").Value = myDr.Item("BNR_NM")
                    intLastCol = 3
                    'コード(得意先コード等)
                    If Not strCurrentTani = CStr(wkDtyLU41.Rows(intRow).Item("CD")) Then    'ブレイクしたら
                        uWs.Cells(i, intLastCol).Value = myDr.Item("CD")
                        intLastCol += 1
                        'コード名称（得意先略名等）
                        uWs.Cells(i, intLastCol).Value = myDr.Item("RM")
                        intLastCol += 1
                        '売上粗利等 タイトル
                        uWs.Cells(i, intLastCol).Value = myDr.Item("URI_ARA_NM")
                        strCurrentTani = CStr(myDr.Item("CD"))
                    Else
                        uWs.Cells(i, intLastCol).Value = ""
                        intLastCol += 1
                        uWs.Cells(i, intLastCol).Value = ""
                        intLastCol += 1
                        '同じコードのブレイクでも、売上単位が異なる場合はタイトル表示
                        If intRow = 0 Then
                            uWs.Cells(i, intLastCol).Value = myDr.Item("URI_ARA_NM")
                        ElseIf Not CStr(myDr.Item("URI_ARA_NM")) = CStr(wkDtyLU41.Rows(intRow - 1).Item("URI_ARA_NM")) Then
                            uWs.Cells(i, intLastCol).Value = myDr.Item("URI_ARA_NM")
                        Else
                            uWs.Cells(i, intLastCol).Value = ""
                        End If
                    End If
                    ' Both branches leave intLastCol at 5, so this step moves to F for the item
                    ' name.
                    intLastCol += 1
                    uWs.Cells(i, intLastCol).Value = myDr.Item("KOUMOKU_NM")
                    'データ(金額)

                    For j As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1
                        intLastCol += 1
                        ' Month columns follow F, so TUKI_1 lands in G under the first month
                        ' heading.
                        uWs.Cells(i, intLastCol).Value = myDr.Item("TUKI_" & j + 1)
                    Next
                    '合計
                    intLastCol += 1
                    uWs.Cells(i, intLastCol).Value = myDr.Item("GOUKEI")
                    '月平均
                    intLastCol += 1
                    uWs.Cells(i, intLastCol).Value = myDr.Item("HEIKIN")

                    ' x ends as 6 + months + 2, the 月平均 column; e.g. 12 months gives 20 (T).
                    x = intLastCol
                    i += 1
                Next

                ' Deletes the 22 columns right after the last data column. Each DeleteColumn
                ' shifts the remaining columns left, so the same index x + 1 removes the next
                ' column on every pass.
                Dim zz As Integer = 1
                '月別・月計　
                Do
                    uWs.DeleteColumn(x + 1)
                    zz += 1
                Loop Until zz > 22
                ' i was advanced past the last row written, so the last data row is i - 1.
                intLastRow = i - 1
                '横罫線と縦罫線
                For j As Integer = 3 To x
                    uWs.Cells(intKoumokuStart, j, intLastRow, j).Style.Border.Left.Style = OfficeOpenXml.Style.ExcelBorderStyle.Thin
                Next
                uWs.Cells(intKoumokuStart, x, intLastRow, x).Style.Border.Right.Style = OfficeOpenXml.Style.ExcelBorderStyle.Thin

                Dim l As Integer
                Dim intStep As Integer
                ' Each code block is taken to span 10 rows when both sales and profit are
                ' selected, and 5 rows otherwise.
                If m_Joken.SubJokenSuii.KoumokuUri And m_Joken.SubJokenSuii.KoumokuAra Then
                    intStep = 10
                Else
                    intStep = 5
                End If
                Dim Kingaku As Integer

                '横罫線(金額部分の区切り)
                For l = intKoumokuStart To intLastRow - 1 Step intStep
                    If m_Joken.SubJokenSuii.KoumokuUri And m_Joken.SubJokenSuii.KoumokuAra Then
                        Kingaku = l + 9
                    Else
                        Kingaku = l + 4
                    End If

                    uWs.Cells(l, 5, Kingaku, x).Style.Border.Bottom.Style = OfficeOpenXml.Style.ExcelBorderStyle.Dotted
                    If m_Joken.SubJokenSuii.KoumokuUri And m_Joken.SubJokenSuii.KoumokuAra Then
                        uWs.Cells(Kingaku - 5, 5, Kingaku - 5, x).Style.Border.Bottom.Style = OfficeOpenXml.Style.ExcelBorderStyle.Thin
                    End If

                    uWs.Cells(Kingaku, 3, Kingaku, x).Style.Border.Bottom.Style = OfficeOpenXml.Style.ExcelBorderStyle.Thin
                Next
                'セルA1に移動
                uWs.View.ActiveCell = "A1"

                m_frmSyori.CountUp(1)
                ' DoEvents lets the progress form process a click on its cancel button before
                ' CancelClicked is checked.
                System.Windows.Forms.Application.DoEvents()

                ' Cancelling leaves through Exit Try: Finally closes the form and disposes the
                ' package, nothing is saved, and the function returns -255.
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"

                    Exit Try
                End If
            Next

            ' The format sheet is dropped only after the loop, because every table copies it.
            uBook.Workbook.Worksheets.Delete("LU41_SUII_FMT")
            '保存
            uBook.SaveAs(New FileInfo(PI_FileNm))

            ' Opens the saved file with the program associated with its extension.
            System.Diagnostics.Process.Start(PI_FileNm)

            Return 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message adds its class and method
            ' name after the exception text.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Cleanup runs on success, failure and cancel; errors while closing or disposing are
            ' swallowed, so they don't replace the result already set.
            Try
                If Not m_frmSyori Is Nothing Then
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
                If Not uBook Is Nothing Then
                    uBook.Dispose()
                    uBook = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        ' Reached only after the Catch or a cancel; success returns 0 inside the Try.
        Return -255

    End Function
#End Region

#Region " INI関連 "
    ''' <summary>
    ''' INI読込処理
    ''' </summary>
    ''' <returns> 0:正常完了  0以外:異常</returns>
    Private Function ReadIni() As Integer

        Dim strErrMSG As String = ""
        Dim strBuff As String = ""

        ' Settings are read from the program INI, in a section named after this form.
        Try
            '順位表
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Juni_TopKensu", strBuff) = 0 Then
                m_Joken.SubJokenJuni.TopKensu = CInt(strBuff)
            End If
            '対象外有無
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Juni_Jogai_0", strBuff) = 0 And strBuff = "0" Then
                m_Joken.SubJokenJuni.Jogai_0 = False
            Else
                m_Joken.SubJokenJuni.Jogai_0 = True
            End If
            '推移表
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Suii_Jogai_All0", strBuff) = 0 And strBuff = "0" Then
                m_Joken.SubJokenSuii.Jogai_All0 = False
            Else
                m_Joken.SubJokenSuii.Jogai_All0 = True
            End If
            'レンタル
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Rental", strBuff) = 0 And strBuff = "0" Then
                m_Joken.chkRental = False
            Else
                m_Joken.chkRental = True
            End If
            '販売・その他
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "SaleOther", strBuff) = 0 And strBuff = "0" Then
                m_Joken.chkSaleOther = False
            Else
                m_Joken.chkSaleOther = True
            End If

            Return 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMSG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMSG <> "" Then
                MessageBox.Show(strErrMSG, "売上分析表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return -255

    End Function

    ''' <summary>
    ''' INI書込処理
    ''' </summary>
    ''' <returns>0:正常完了  0以外:異常</returns>
    Private Function WriteIni() As Integer

        Dim strErrMSG As String = ""
        ' Writes the same five keys that ReadIni reads, with the flags as "1" or "0", so writing
        ' and then reading restores the same values.
        Try
            '順位表
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Juni_TopKensu", CStr(m_Joken.SubJokenJuni.TopKensu))
            '対象外有無
            If m_Joken.SubJokenJuni.Jogai_0 = True Then
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Juni_Jogai_0", "1")
            Else
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Juni_Jogai_0", "0")
            End If
            '推移表
            If m_Joken.SubJokenSuii.Jogai_All0 = True Then
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Suii_Jogai_All0", "1")
            Else
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Suii_Jogai_All0", "0")
            End If
            'レンタル
            If m_Joken.chkRental = True Then
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Rental", "1")
            Else
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Rental", "0")
            End If
            '販売・その他
            If m_Joken.chkSaleOther = True Then
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SaleOther", "1")
            Else
                Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "SaleOther", "0")
            End If

            Return 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMSG = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMSG <> "" Then
                MessageBox.Show(strErrMSG, "売上分析表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return -255

    End Function
#End Region

#Region "処理区分"
    '******************************************************************
    '処理区分選択されたとき
    '******************************************************************
    Private Sub cboTyohyo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTyohyo.SelectedIndexChanged

        ' Index 0 is the ranking report; any other index is the transition report.
        If cboTyohyo.SelectedIndex = 0 Then
            '順位表

            With txtKikanFr
                ' Ranking uses full dates, so both period boxes take day-level input with a
                ' month-day calendar and display yyyy/MM/dd.
                .DropDownCalendar.CalendarType = CalendarType.MonthDay
                .Fields.Clear()
                .Fields.AddRange("yyyMMdd")
                .DisplayFields.Clear()
                .DisplayFields.AddRange("yyyy/MM/dd")

            End With

            With txtKikanTo
                .DropDownCalendar.CalendarType = CalendarType.MonthDay
                .Fields.Clear()
                .Fields.AddRange("yyyMMdd")
                .DisplayFields.Clear()
                .DisplayFields.AddRange("yyyy/MM/dd")

            End With

            '集計項目非表示
            lblSort.Visible = False
            cboSort.Visible = False
            lblJuniKomoku.Visible = True  '順位項目設定
            radUri.Visible = True
            radAra.Visible = True
            radSur.Visible = True


            ' The ranking item radios take the place of the hidden sort label and combo, and sales
            ' is preselected.
            lblJuniKomoku.Top = lblSort.Top
            lblJuniKomoku.Left = lblSort.Left
            radUri.Left = 294
            radUri.Top = 48
            radAra.Left = 381
            radAra.Top = 48
            radSur.Left = 462
            radSur.Top = 48

            radUri.Checked = True

            lblKomoku.Visible = False       '項目(推移表部分)
            chkUri.Visible = False          '売上
            chkAra.Visible = False          '粗利

        Else
            '推移表

            With txtKikanFr
                ' The transition report works by month, so both period boxes switch to year-month
                ' entry shown as yyyy年MM月度.
                .DropDownCalendar.CalendarType = CalendarType.YearMonth
                .Fields.Clear()
                .Fields.AddRange("yyyMM")
                .DisplayFields.Clear()
                .DisplayFields.AddRange("yyyy年MM月度")

            End With

            With txtKikanTo
                .DropDownCalendar.CalendarType = CalendarType.YearMonth
                .Fields.Clear()
                .Fields.AddRange("yyyMM")
                .DisplayFields.Clear()
                .DisplayFields.AddRange("yyyy年MM月度")

            End With

            '集計項目表示
            lblSort.Visible = True
            cboSort.Visible = True
            lblJuniKomoku.Visible = False  '順位項目設定
            radUri.Visible = False
            radAra.Visible = False
            radSur.Visible = False


            ' The sales and profit checkboxes are aligned with the rental checkbox row, with sales
            ' only as the default.
            chkUri.Top = chkRental.Top
            chkAra.Top = chkRental.Top

            lblKomoku.Visible = True       '項目(推移表部分)
            chkUri.Visible = True          '売上
            chkAra.Visible = True          '粗利

            chkUri.Checked = True
            chkAra.Checked = False

        End If

    End Sub

    Private Sub cboSyukei_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSyukei.SelectedIndexChanged

        ' Any previous filter entry and its labels are cleared first. The box is made editable
        ' here, and each case with no filter master sets it back to read-only.
        txtBunrui.ReadOnly = False
        txtBunrui.Text = ""
        lblBunruiRm.Text = ""
        lblBassuiHjo.Text = ""

        '集計対象選択用ドロップダウン

        Select Case cboSyukei.SelectedIndex
            Case 0, 2 '得意先
                txtBunrui.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.TokskBnr
                lblBassuiHjo.Text = "(得意先分類)"

                With cboSort
                    .ReadOnly = False
                    .Items.Clear()
                    .AddList("得意先コード順", MDL_LU41_001.SuiiSortType.CdJun)
                    .AddList("得意先分類・得意先コード順", MDL_LU41_001.SuiiSortType.TokBnr)
                    .AddList("得意先担当者・得意先コード順", MDL_LU41_001.SuiiSortType.TokTan)
                    .SelectedIndex = 0
                End With

            Case 1 '親得意先
                txtBunrui.ReadOnly = True
                lblBassuiHjo.Text = ""

                With cboSort
                    .ReadOnly = False
                    .Items.Clear()
                    .AddList("得意先分類コード順", MDL_LU41_001.SuiiSortType.CdJun)
                    .SelectedIndex = 0
                End With


            Case 3 '商品
                txtBunrui.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
                lblBassuiHjo.Text = "(" & FK01.gstrHIN_BNR1 & ")"

                With cboSort
                    .ReadOnly = False
                    .Items.Clear()
                    .AddList("商品コード順", MDL_LU41_001.SuiiSortType.CdJun)
                    .AddList(FK01.gstrHIN_BNR1 & "・商品コード順", MDL_LU41_001.SuiiSortType.HinBnr)
                    .SelectedIndex = 0
                End With


            Case 4 '商品分類１
                txtBunrui.ReadOnly = True
                lblBassuiHjo.Text = ""

                With cboSort
                    .ReadOnly = False
                    .Items.Clear()
                    .AddList(FK01.gstrHIN_BNR1 & "コード順", MDL_LU41_001.SuiiSortType.CdJun)
                    .SelectedIndex = 0
                End With

            Case 5 '担当者

                ' For staff the filter box picks a department; for departments (case 6) it picks
                ' an office.
                txtBunrui.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Buka
                lblBassuiHjo.Text = "(部課)"

                With cboSort
                    .ReadOnly = False
                    .Items.Clear()
                    .AddList("担当者コード順", MDL_LU41_001.SuiiSortType.CdJun)
                    .AddList("部課・担当者コード順", MDL_LU41_001.SuiiSortType.Buka)
                    .SelectedIndex = 0
                End With

            Case 6 '部課
                txtBunrui.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Jigyou
                lblBassuiHjo.Text = "(事業所)"

                With cboSort
                    .ReadOnly = False
                    .Items.Clear()
                    .AddList("部課コード順", MDL_LU41_001.SuiiSortType.CdJun)
                    .AddList("事業所・部課コード順", MDL_LU41_001.SuiiSortType.Jigyou)
                    .SelectedIndex = 0
                End With

            Case 7 '事業所
                txtBunrui.ReadOnly = True
                lblBassuiHjo.Text = ""

                With cboSort
                    .ReadOnly = False
                    .Items.Clear()
                    .AddList("事業所コード順", MDL_LU41_001.SuiiSortType.CdJun)
                    .SelectedIndex = 0
                End With

            Case 8 '商品種別
                ' Item type has no filter: the box is locked here and the rental options are
                ' locked further down.
                txtBunrui.ReadOnly = True
                lblBunruiRm.Text = ""

                With cboSort
                    .ReadOnly = False
                    .Items.Clear()
                    .AddList("商品種別コード順", MDL_LU41_001.SuiiSortType.CdJun)
                    .AddList("レンタル・販売・その他順", MDL_LU41_001.SuiiSortType.Hinsyu)
                    .SelectedIndex = 0
                End With

            Case 9 '地区

                txtBunrui.ReadOnly = True
                lblBassuiHjo.Text = ""

                With cboSort
                    .ReadOnly = False
                    .Items.Clear()
                    .AddList("地区コード順", MDL_LU41_001.SuiiSortType.CdJun)
                    .SelectedIndex = 0
                End With

            Case 10 '使用目的

                txtBunrui.ReadOnly = True
                lblBassuiHjo.Text = ""

                With cboSort
                    .ReadOnly = False
                    .Items.Clear()
                    .AddList("使用目的コード順", MDL_LU41_001.SuiiSortType.CdJun)
                    .SelectedIndex = 0
                End With
        End Select

        '順位のときだけ、数量のラジオボタンが生きる
        If cboTyohyo.SelectedIndex = 0 Then
            If cboSyukei.SelectedIndex = 3 Then
                radSur.Enabled = True
                radSur.BackColor = Me.BackColor
            Else
                If radSur.Checked = True Then
                    radUri.Checked = True
                End If
                radSur.Enabled = False
                radSur.BackColor = CtlDef.lockedBackColor
            End If
        End If
        'レンタルのチェック
        If cboSyukei.SelectedIndex = 8 Then
            chkRental.Enabled = False
            chkRental.BackColor = CtlDef.lockedBackColor
            chkSaleOther.Enabled = False
            chkSaleOther.BackColor = CtlDef.lockedBackColor
        Else
            chkRental.Enabled = True
            chkRental.BackColor = Me.BackColor
            chkSaleOther.Enabled = True
            chkSaleOther.BackColor = Me.BackColor
        End If

    End Sub


#End Region


End Class
