Imports System.IO
Imports System.Text
Imports AdvanceSoftware.VBReport

''' <summary>
''' セット品出力: the output dialog that F10 of the set product screen opens. It lists the components
''' of the set in txtKanseiHinCd (the caller puts the screen's set there), or of every set of the
''' company when the code is empty, as a report through the template
''' FkHb_ListFmt&lt;PG_ID&gt;_&lt;PG_NM&gt;.xlsx of gstrXlsDirNm: preview, print, Excel file; or as a
''' tab-separated text file (Shift_JIS, with a heading line). Files are written into the folder
''' txtOutDir, which is kept in the program's ini file.
''' </summary>
Public Class FRM_M59_002

    ''' <summary>帳票名（Report.Start / GetDocument の名前、出力ファイル名の頭）</summary>
    Private Const C_DOC_NM As String = "セット品一覧"
    ''' <summary>テンプレートのシート名</summary>
    Private Const C_XLS_SHEET_NM As String = "セット品一覧"
    ''' <summary>テンプレートの１ページの行（見出し 1～4 行、明細 5～44 行）</summary>
    Private Const C_XLS_PAGE_FIRST_ROW As Integer = 1
    ''' <summary>
    ''' Page.Repeat copies rows 1 to 44 onto every page, so this range and C_XLS_PAGE_MEISAI must
    ''' keep matching the template's heading and detail rows.
    ''' </summary>
    Private Const C_XLS_PAGE_LAST_ROW As Integer = 44
    ''' <summary>１ページの明細行数</summary>
    Private Const C_XLS_PAGE_MEISAI As Integer = 40

    ''' <summary>テンプレートファイル名（Load で決まる）</summary>
    Public m_ExcelTemplateNm As String = ""
    ''' <summary>セット品名（セット品コードごと、GetData で読む）</summary>
    Private m_dicSetNm As New Dictionary(Of String, String)
    ''' <summary>最後に出力したファイル</summary>
    Public m_OutFilePath As String = ""

    Private Sub FRM_M59_002_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strErrMsg As String = ""
        Dim strValue As String = ""

        Try
            ' MakeReport looks for this name in gstrXlsDirNm, so the template file must be named
            ' after the program ID and program name that FK01 holds.
            m_ExcelTemplateNm = "FkHb_ListFmt" & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            '出力先（前回の出力先、なければ帳票フォルダ）
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "OutDir", strValue) = 0 AndAlso strValue <> "" Then
                ' The saved folder is used only when the ini read returns 0 and the value is not
                ' empty; otherwise the report folder is used.
                txtOutDir.Text = strValue
            Else
                txtOutDir.Text = FK01.gstrRepDirNm
            End If

            ' Focus starts on the set code so that the user can type a code, or leave it empty for
            ' every set, before choosing an output.
            Me.ActiveControl = txtKanseiHinCd

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the method running this line, so the message names
            ' this handler and its class after the exception text.
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' KeyPreview is True: Escape closes whichever control has focus.
    ''' </summary>
    Private Sub FRM_M59_002_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                ' Marking the key handled keeps Escape from also reaching the focused control
                ' before the form closes.
                e.Handled = True
                Me.Close()
        End Select
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>出力先フォルダを選ぶ</summary>
    Private Sub btnSansyo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSansyo.Click
        Using dlg As New FolderBrowserDialog()
            dlg.Description = "出力先のフォルダを選んでください"
            Dim strDir As String = Com05.ConvertFilePath(txtOutDir.Text.Trim)
            ' The dialog starts at the typed folder only when that folder exists; otherwise it
            ' opens at its own default.
            If strDir <> "" AndAlso Directory.Exists(strDir) Then dlg.SelectedPath = strDir
            If dlg.ShowDialog(Me) = DialogResult.OK Then
                ' The chosen folder reaches the ini file only later, when FileOut finishes an
                ' output.
                txtOutDir.Text = dlg.SelectedPath
            End If
        End Using
    End Sub

    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        ' The log is written before the output is tried, so it also records clicks that end with
        ' no data or an error.
        FK01.FK01_WriteOpeLog("プレビュー", "セット品コード: " & txtKanseiHinCd.Text)
        ReportPrint(True)
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        FK01.FK01_WriteOpeLog("印刷", "セット品コード: " & txtKanseiHinCd.Text)
        ReportPrint(False)
    End Sub

    Private Sub btnExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExcel.Click
        FK01.FK01_WriteOpeLog("エクセル出力", "セット品コード: " & txtKanseiHinCd.Text)
        FileOut(True)
    End Sub

    Private Sub btnText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnText.Click
        FK01.FK01_WriteOpeLog("テキスト出力", "セット品コード: " & txtKanseiHinCd.Text)
        FileOut(False)
    End Sub

    ''' <summary>
    ''' プレビュー（PI_IsPreview）または印刷。No data, a missing template and errors end in one
    ''' message.
    ''' </summary>
    Private Sub ReportPrint(ByVal PI_IsPreview As Boolean)
        Dim strErrMsg As String = ""
        Dim frmPreview As FRM_COM01_Preview = Nothing

        Try
            Me.Cursor = Cursors.WaitCursor
            ' On any non-zero result MakeReport has put its text in strErrMsg; Exit Try goes
            ' straight to Finally, which shows it.
            If MakeReport(strErrMsg) <> 0 Then Exit Try

            ' The path given to the preview is in the report folder gstrRepDirNm, not txtOutDir,
            ' with a name built like ExcelOut's file.
            frmPreview = New FRM_COM01_Preview(C_DOC_NM, Path.Combine(FK01.gstrRepDirNm, OutFileNm(".xlsx")), "", True)
            ' The document is fetched by C_DOC_NM, the same name MakeReport passed to
            ' Report.Start.
            frmPreview.SetDocument(XlsxReport1.GetDocument(C_DOC_NM))
            ' The cursor is reset before the modal preview so it does not stay a wait cursor while
            ' the preview is open.
            Me.Cursor = Cursors.Default
            If PI_IsPreview Then
                frmPreview.ShowDialog(Me)
            Else
                frmPreview.PrintDirect()
            End If

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            Me.Cursor = Cursors.Default
            ' The preview form is disposed on every path once it has been created, including after
            ' an exception.
            If frmPreview IsNot Nothing Then frmPreview.Dispose()
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' エクセル出力（PI_IsExcel）またはテキスト出力: writes the file into the folder of txtOutDir
    ''' (made when missing), keeps the folder in the ini file and names the file in a message.
    ''' </summary>
    Private Sub FileOut(ByVal PI_IsExcel As Boolean)
        Dim strErrMsg As String = ""
        Dim strFilePath As String = ""
        Dim intRtn As Integer

        Try
            Me.Cursor = Cursors.WaitCursor
            If PI_IsExcel Then
                ' Both return 0, 15 or -255 and put the message in strErrMsg themselves.
                intRtn = ExcelOut(strFilePath, strErrMsg)
            Else
                intRtn = TextOut(strFilePath, strErrMsg)
            End If
            ' The cursor is reset before either message box is shown.
            Me.Cursor = Cursors.Default
            ' A non-zero result leaves the callee's text in strErrMsg, so Finally shows it and the
            ' folder is not saved.
            If intRtn <> 0 Then Exit Try

            ' The folder is saved only after a successful output, as the trimmed text of the box.
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "OutDir", txtOutDir.Text.Trim)
            MessageBox.Show("出力しました。" & vbCrLf & strFilePath, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 出力するセット品: one row per component (a set with no component gives one row with an empty
    ''' component) of the set in txtKanseiHinCd, or of every set of the company when it is empty, in
    ''' set and line order.
    ''' </summary>
    ''' <returns>0: あり, 15: なし（PO_ErrMsg にその旨）, -255: エラー</returns>
    Private Function GetData(ByRef PO_List As List(Of CLS_M59_KouseiHin.gtypKouseiHinBd), ByRef PO_ErrMsg As String) As Integer
        Dim intRtn As Integer
        Dim lstSet As New List(Of CLS_M59_KouseiHin.gtypKouseiHin)

        PO_ErrMsg = ""
        PO_List = New List(Of CLS_M59_KouseiHin.gtypKouseiHinBd)
        ' An empty code reads every set (FncMakeSqlRead adds no code filter for it).
        intRtn = m_clsKouseiHin.GetKouseiHin(txtKanseiHinCd.Text.Trim, lstSet, PO_ErrMsg)
        ' The not-found code becomes the user message here, replacing any text GetKouseiHin gave.
        If intRtn = C_ERROR_NOTFOUND Then
            PO_ErrMsg = "出力するデータがありません"
            Return C_ERROR_NOTFOUND
        ElseIf intRtn <> C_NORMAL Then
            ' GetKouseiHin's own message is kept when it gave one; otherwise a generic one is
            ' used.
            If PO_ErrMsg = "" Then PO_ErrMsg = "セット品マスタの読み込みに失敗しました。"
            Return C_ERROR
        End If
        For Each typSet As CLS_M59_KouseiHin.gtypKouseiHin In lstSet
            ' The name is kept per set code for MakeReport and TextOut to look up; Trim removes
            ' the joining space when the second name is empty, so "A" and "" give "A".
            m_dicSetNm(typSet.KANSEIHIN_CD) = Trim(typSet.KANSEIHIN_Nm & " " & typSet.KANSEIHIN_Nm2)
            For Each typBd As CLS_M59_KouseiHin.gtypKouseiHinBd In typSet.bd
                ' Each component line carries its set's code so the report and text rows can name
                ' the set through m_dicSetNm.
                typBd.KANSEIHIN_CD = typSet.KANSEIHIN_CD
                PO_List.Add(typBd)
            Next
        Next
        Return C_NORMAL
    End Function

    ''' <summary>
    ''' 帳票を作る: fills the template's sheet page by page (C_XLS_PAGE_MEISAI lines a page) and
    ''' ends the report, so that XlsxReport1.GetDocument(C_DOC_NM) holds it.
    ''' </summary>
    ''' <returns>0: 作成, 15: データなし, -255: エラー（PO_ErrMsg）</returns>
    Private Function MakeReport(ByRef PO_ErrMsg As String) As Integer
        ' Starting at -255 makes every early exit or exception an error, and Finally then ends the
        ' report.
        Dim intRtn As Integer = -255
        Dim lstData As List(Of CLS_M59_KouseiHin.gtypKouseiHinBd) = Nothing
        Dim strTemplate As String

        Try
            PO_ErrMsg = ""

            'テンプレート存在確認
            strTemplate = FK01.gstrXlsDirNm & "\" & m_ExcelTemplateNm
            ' With no template, intRtn stays -255 and the path is part of the message.
            If Com05_CheckFileExist(strTemplate, False) <> 0 Then
                PO_ErrMsg = "テンプレートファイルがありません" & vbCrLf & "(" & strTemplate & ")"
                Exit Try
            End If

            intRtn = GetData(lstData, PO_ErrMsg)
            ' 15 (no data) and -255 are passed on unchanged with GetData's message.
            If intRtn <> 0 Then Exit Try
            ' Reset to -255 so that a failure while the sheet is being filled still counts as an
            ' error and runs the cleanup in Finally.
            intRtn = -255

            With XlsxReport1
                .FileName = strTemplate
                .TemporaryPath = FK01.gstrMyTmpDirNm
                .Report.Start(ReportMode.Speed, C_DOC_NM)
                .Report.File()

                ' intLine is the 0-based detail line on the current page and is used directly as
                ' the row offset of each Cell call.
                Dim intPage As Integer = 1
                Dim intLine As Integer = 0
                StartPage(intPage, lstData.Count)

                For intIdx As Integer = 0 To lstData.Count - 1
                    If intLine = C_XLS_PAGE_MEISAI Then
                        intPage += 1
                        intLine = 0
                        .Page.Next(True)
                        ' Each new page repeats rows 1 to 44 again and gets its own heading with
                        ' its page number.
                        .Page.Repeat(C_XLS_PAGE_FIRST_ROW, C_XLS_PAGE_LAST_ROW)
                        SetPageHeader(intPage, lstData.Count)
                    End If

                    With lstData(intIdx)
                        ' Cells are found by the template's "**" names, with a column offset of 0
                        ' and a row offset of intLine.
                        XlsxReport1.Cell("**セット品コード", 0, intLine).Value = .KANSEIHIN_CD
                        ' The key is always present, because GetData put every set code of the
                        ' list into m_dicSetNm.
                        XlsxReport1.Cell("**セット品名", 0, intLine).Value = m_dicSetNm(.KANSEIHIN_CD)
                        XlsxReport1.Cell("**行No", 0, intLine).Value = .LINE_NO
                        XlsxReport1.Cell("**構成商品コード", 0, intLine).Value = .HIN_CD
                        XlsxReport1.Cell("**構成商品名", 0, intLine).Value = Trim(.HIN_NM & " " & .HIN_NM2)
                        XlsxReport1.Cell("**単位", 0, intLine).Value = .TANI_NM
                        XlsxReport1.Cell("**倉庫", 0, intLine).Value = .SOUKO_RM
                        XlsxReport1.Cell("**構成数", 0, intLine).Value = .KOUSEI_SUR
                    End With
                    intLine += 1
                Next

                ' Page.End and then Report.End close the report; after this GetDocument(C_DOC_NM)
                ' returns the finished document.
                .Page.End()
                .Report.End()
            End With

            intRtn = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            ' This also runs when Report.Start was never reached; any exception from Report.End is
            ' ignored so that PO_ErrMsg keeps the first error.
            If intRtn = -255 Then
                Try
                    XlsxReport1.Report.End()
                Catch ex As Exception
                End Try
            End If
        End Try
        Return intRtn
    End Function

    ''' <summary>最初のページを始めて見出しを書く</summary>
    Private Sub StartPage(ByVal PI_Page As Integer, ByVal PI_Count As Integer)
        ' Each page is named by its page number as text.
        XlsxReport1.Page.Start(C_XLS_SHEET_NM, CStr(PI_Page))
        XlsxReport1.Page.Repeat(C_XLS_PAGE_FIRST_ROW, C_XLS_PAGE_LAST_ROW)
        SetPageHeader(PI_Page, PI_Count)
    End Sub

    ''' <summary>ページの見出し（会社、出力日時、条件、ページ）</summary>
    Private Sub SetPageHeader(ByVal PI_Page As Integer, ByVal PI_Count As Integer)
        ' Ceiling division: 85 lines give (85+39)\40 = 3 pages, 80 give 2, and 0 gives 1 through
        ' Math.Max.
        Dim intPages As Integer = Math.Max(1, (PI_Count + C_XLS_PAGE_MEISAI - 1) \ C_XLS_PAGE_MEISAI)
        XlsxReport1.Cell("**会社", 0, 0).Value = FK01.gstrKaiCd & " " & FK01.gstrKaiRyk
        ' InvariantInfo keeps "/" and ":" as written, whatever the date separators of the current
        ' culture.
        XlsxReport1.Cell("**出力日時", 0, 0).Value = Now.ToString("yyyy/MM/dd HH:mm", Globalization.DateTimeFormatInfo.InvariantInfo)
        XlsxReport1.Cell("**条件", 0, 0).Value = JokenText()
        XlsxReport1.Cell("**ページ", 0, 0).Value = CStr(PI_Page) & " / " & CStr(intPages)
    End Sub

    ''' <summary>出力条件の表示</summary>
    Private Function JokenText() As String
        If txtKanseiHinCd.Text.Trim = "" Then Return "セット品：全セット品"
        ' With a code, the condition shows the code and the names that the code box holds in m_Nm1
        ' and m_Nm2.
        Return "セット品：" & txtKanseiHinCd.Text.Trim & " " & Trim(txtKanseiHinCd.m_Nm1 & " " & txtKanseiHinCd.m_Nm2)
    End Function

    ''' <summary>出力ファイル名（帳票名_商品コード_日時.拡張子）</summary>
    Private Function OutFileNm(ByVal PI_Ext As String) As String
        ' Code 1001 gives セット品一覧_1001_, then the 14-digit timestamp to the second, then the
        ' extension.
        Dim strHin As String = If(txtKanseiHinCd.Text.Trim = "", "全セット品", txtKanseiHinCd.Text.Trim)
        Return C_DOC_NM & "_" & strHin & "_" & Now.ToString("yyyyMMddHHmmss", Globalization.DateTimeFormatInfo.InvariantInfo) & PI_Ext
    End Function

    ''' <summary>出力先フォルダ（なければ作る）。作れなければ "" と PO_ErrMsg。</summary>
    Private Function OutDir(ByRef PO_ErrMsg As String) As String
        Dim strDir As String = Com05.ConvertFilePath(txtOutDir.Text.Trim)
        PO_ErrMsg = ""
        If strDir = "" Then
            PO_ErrMsg = "出力先を指定してください"
            Return ""
        End If
        Try
            ' CreateDirectory also makes missing parent folders and does nothing when the folder
            ' already exists.
            Directory.CreateDirectory(strDir)
        Catch ex As Exception
            ' The message shows the folder as typed, not the converted path, and the exception
            ' text after it.
            PO_ErrMsg = "出力先のフォルダを作成できません。" & vbCrLf & "(" & txtOutDir.Text.Trim & ")" & vbCrLf & ex.Message
            Return ""
        End Try
        Return strDir
    End Function

    ''' <summary>
    ''' エクセル出力: the report saved as an .xlsx file in the output folder (PO_FilePath).
    ''' </summary>
    ''' <returns>0: 出力, 15: データなし, -255: エラー（PO_ErrMsg）</returns>
    Private Function ExcelOut(ByRef PO_FilePath As String, ByRef PO_ErrMsg As String) As Integer
        Dim intRtn As Integer
        Dim strDir As String

        PO_FilePath = ""
        strDir = OutDir(PO_ErrMsg)
        ' The folder is checked before the report is built, so a bad folder fails fast with
        ' OutDir's message.
        If strDir = "" Then Return -255

        intRtn = MakeReport(PO_ErrMsg)
        If intRtn <> 0 Then Return intRtn

        Dim strPath As String = Path.Combine(strDir, OutFileNm(".xlsx"))
        ' The document saved is the one MakeReport just ended; the name's timestamp is taken here,
        ' apart from the output time in the page heading.
        XlsxReport1.GetDocument(C_DOC_NM).SaveAs(strPath)
        PO_FilePath = strPath
        ' The path is kept on the form as well as being returned to FileOut.
        m_OutFilePath = strPath
        Return 0
    End Function

    ''' <summary>
    ''' テキスト出力: one tab-separated line per component (Shift_JIS, a heading line first) in a .txt
    ''' file of the output folder (PO_FilePath).
    ''' </summary>
    ''' <returns>0: 出力, 15: データなし, -255: エラー（PO_ErrMsg）</returns>
    Private Function TextOut(ByRef PO_FilePath As String, ByRef PO_ErrMsg As String) As Integer
        ' Starting at -255 makes a folder failure or an exception return an error.
        Dim intRtn As Integer = -255
        Dim lstData As List(Of CLS_M59_KouseiHin.gtypKouseiHinBd) = Nothing
        Dim strDir As String

        Try
            PO_FilePath = ""
            strDir = OutDir(PO_ErrMsg)
            If strDir = "" Then Exit Try

            intRtn = GetData(lstData, PO_ErrMsg)
            If intRtn <> 0 Then Exit Try
            ' Reset to -255 so that an exception while writing still returns an error.
            intRtn = -255

            Dim strPath As String = Path.Combine(strDir, OutFileNm(".txt"))
            ' The second argument False overwrites any file of the same name instead of appending
            ' to it.
            Using objWrite As New StreamWriter(strPath, False, Encoding.GetEncoding("shift_jis"))
                ' The heading columns are in the same order as the report's columns.
                objWrite.WriteLine(String.Join(vbTab, New String() {"セット品コード", "セット品名", "行No", "構成商品コード", "構成商品名", "単位", "倉庫", "構成数"}))
                For Each typ As CLS_M59_KouseiHin.gtypKouseiHinBd In lstData
                    ' Codes are written as they are, names go through TxtField, and the quantity
                    ' uses "0.###" with InvariantCulture: 2.5 gives "2.5", 3 gives "3" and 1.23456
                    ' gives "1.235".
                    objWrite.WriteLine(String.Join(vbTab, New String() {
                        typ.KANSEIHIN_CD, TxtField(m_dicSetNm(typ.KANSEIHIN_CD)), CStr(typ.LINE_NO), typ.HIN_CD,
                        TxtField(Trim(typ.HIN_NM & " " & typ.HIN_NM2)), TxtField(typ.TANI_NM), TxtField(typ.SOUKO_RM),
                        typ.KOUSEI_SUR.ToString("0.###", Globalization.CultureInfo.InvariantCulture)}))
                Next
            End Using

            ' The path is set only after the writer has closed the file.
            PO_FilePath = strPath
            m_OutFilePath = strPath
            intRtn = 0

        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & New StackTrace().GetFrame(0).GetMethod.Name
        End Try
        ' There is no Finally, so an exception returns -255 with PO_ErrMsg set in Catch.
        Return intRtn
    End Function

    ''' <summary>テキストの１項目（タブと改行は空白に）</summary>
    Private Shared Function TxtField(ByVal PI_Value As String) As String
        ' Nothing becomes "", and CR and LF each become a space, so a CRLF turns into two spaces.
        Return If(PI_Value, "").Replace(vbTab, " ").Replace(vbCr, " ").Replace(vbLf, " ")
    End Function

End Class
