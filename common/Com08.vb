Imports System.Globalization
Imports System.IO
Imports System.Text
Imports OfficeOpenXml

''' <summary>
''' Excel 共通: choosing the file to save, running the Excel macros of the template books, and
''' writing a grid straight to an Excel file.
''' The macros run in Excel through COM ("Excel.Application") where Excel is installed. Where it
''' is not (as on this system), what can be done without Excel is done through EPPlus and the
''' run log says that the macro did not run: COM08_RunMacro writes the work data as a plain
''' sheet, and COM08_RunMacro2 leaves the VBReport workbook as VBReport saved it.
''' </summary>
Public Module Com08

    Private ReadOnly m_SJis As Encoding = Encoding.GetEncoding(932)

#Region "保存先の指定"
    ''' <summary>
    ''' 保存先ファイルの指定: shows a save dialog titled PI_Title that proposes the file name
    ''' PI_FileNm in the folder PI_InitDir (when both are empty, the path already in PO_FullPath
    ''' is proposed; a missing folder gives the temporary folder). The filter follows the
    ''' extension of the proposed name. PO_FullPath gets the chosen path. Returns 0; -1 when
    ''' cancelled (PO_ErrMsg ""); -255 with PO_ErrMsg when the chosen file is open in another
    ''' program or the dialog fails.
    ''' </summary>
    Public Function COM08_ShowOpenFileDialog(ByVal PI_Title As String, ByVal PI_FileNm As String, ByVal PI_InitDir As String,
                                             ByRef PO_FullPath As String, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Try
            Dim strFile As String = If(PI_FileNm, "").Trim()
            Dim strDir As String = If(PI_InitDir, "").Trim()
            If strFile = "" AndAlso strDir = "" AndAlso If(PO_FullPath, "").Trim() <> "" Then
                Com05_PathSeparate(PO_FullPath.Trim(), strDir, strFile)
            End If
            strDir = LocalPath(strDir)
            If strDir = "" OrElse Not Directory.Exists(strDir) Then strDir = FK01.gstrMyTmpDirNm

            Using sfd As New SaveFileDialog
                sfd.Title = If(PI_Title, "")
                sfd.FileName = strFile
                sfd.InitialDirectory = strDir
                Dim strExt As String = Path.GetExtension(strFile).ToLowerInvariant()
                Select Case strExt
                    Case ".xlsx", ".xlsm", ".xls"
                        sfd.Filter = "エクセルファイル(*" & strExt & ")|*" & strExt & "|すべてのファイル(*.*)|*.*"
                        sfd.DefaultExt = strExt.Substring(1)
                    Case ".csv"
                        sfd.Filter = "CSVファイル(*.csv)|*.csv|すべてのファイル(*.*)|*.*"
                        sfd.DefaultExt = "csv"
                    Case ".txt"
                        sfd.Filter = "テキストファイル(*.txt)|*.txt|すべてのファイル(*.*)|*.*"
                        sfd.DefaultExt = "txt"
                    Case ".pdf"
                        sfd.Filter = "PDFファイル(*.pdf)|*.pdf|すべてのファイル(*.*)|*.*"
                        sfd.DefaultExt = "pdf"
                    Case Else
                        sfd.Filter = "すべてのファイル(*.*)|*.*"
                End Select
                sfd.FilterIndex = 1
                sfd.OverwritePrompt = True
                sfd.RestoreDirectory = True
                If sfd.ShowDialog() <> DialogResult.OK Then Return -1
                PO_FullPath = sfd.FileName
            End Using

            '上書きするファイルが開かれていないこと
            If File.Exists(PO_FullPath) Then
                Try
                    Using fs As New FileStream(PO_FullPath, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
                    End Using
                Catch ex As IOException
                    PO_ErrMsg = "ファイルが他のプログラムで使用中のため保存できません。" & vbCrLf & "ファイルを閉じてから実行して下さい。" & vbCrLf & PO_FullPath
                    Return -255
                End Try
            End If
            Return 0
        Catch ex As Exception
            PO_ErrMsg = "保存先の指定に失敗しました。" & vbCrLf & ex.Message
            Return -255
        End Try
    End Function
#End Region

#Region "マクロ"
    ''' <summary>
    ''' テンプレートのマクロで Excel ファイルを作る: runs macro PI_MacroNm of the book PI_BookNm in
    ''' the folder PI_Dir with the output file PI_FilePath and the work file PI_WkTxtFileNm (the
    ''' tab-separated data the caller wrote in Shift_JIS). Without Excel the work data is written
    ''' as a sheet of PI_FilePath, which is then opened. Returns 0, or -255 with PO_ErrMsg.
    ''' </summary>
    Public Function COM08_RunMacro(ByVal PI_Dir As String, ByVal PI_BookNm As String, ByVal PI_MacroNm As String, ByVal PI_FilePath As String,
                                   ByRef PO_ErrMsg As String, ByVal PI_WkTxtFileNm As String) As Integer
        PO_ErrMsg = ""
        Try
            Dim strBook As String = ""
            If MacroBookPath(PI_Dir, PI_BookNm, strBook, PO_ErrMsg) < 0 Then Return -255

            Dim intRet As Integer = RunExcelMacro(strBook, PI_MacroNm, New Object() {PI_FilePath, PI_WkTxtFileNm}, PO_ErrMsg)
            If intRet = 0 Then Return 0
            If intRet < 0 Then Return -255

            'Excel がない: 作業ファイルのデータをそのまま書く
            FK01_WriteJikkoLog("Excel がないためマクロ " & PI_MacroNm & "（" & strBook & "）は実行せず、作業データを " & PI_FilePath & " に出力しました。")
            If WriteWorkTextToXlsx(PI_WkTxtFileNm, PI_FilePath, PO_ErrMsg) < 0 Then Return -255
            Try
                Process.Start(New ProcessStartInfo(PI_FilePath) With {.UseShellExecute = True})
            Catch ex As Exception
                '関連付けがなければ開かない（ファイルはできている）
            End Try
            Return 0
        Catch ex As Exception
            PO_ErrMsg = "エクセルマクロの実行に失敗しました。" & vbCrLf & ex.Message
            Return -255
        End Try
    End Function

    ''' <summary>
    ''' 作成済みの Excel ファイルをマクロで整える: runs macro PI_MacroNm of the book PI_BookNm
    ''' in PI_Dir with the arguments PI_Args (the file PI_FilePath first, then for the VBReport
    ''' conversion the rows per page and the first row). Without Excel the file stays as it was
    ''' saved. Returns 0, or -255 with PO_ErrMsg.
    ''' </summary>
    Public Function COM08_RunMacro2(ByVal PI_Dir As String, ByVal PI_BookNm As String, ByVal PI_MacroNm As String, ByVal PI_FilePath As String,
                                    ByRef PO_ErrMsg As String, ByVal PI_Args() As Object) As Integer
        PO_ErrMsg = ""
        Try
            If Com05_CheckFileExist(PI_FilePath, False) <> 0 Then
                PO_ErrMsg = "エクセルファイルがありません。" & vbCrLf & PI_FilePath
                Return -255
            End If
            Dim strBook As String = ""
            If MacroBookPath(PI_Dir, PI_BookNm, strBook, PO_ErrMsg) < 0 Then Return -255

            Dim intRet As Integer = RunExcelMacro(strBook, PI_MacroNm, If(PI_Args, New Object() {PI_FilePath}), PO_ErrMsg)
            If intRet = 0 Then Return 0
            If intRet < 0 Then Return -255

            FK01_WriteJikkoLog("Excel がないためマクロ " & PI_MacroNm & "（" & strBook & "）は実行していません。" & PI_FilePath & " は帳票の出力のままです。")
            Return 0
        Catch ex As Exception
            PO_ErrMsg = "エクセルマクロの実行に失敗しました。" & vbCrLf & ex.Message
            Return -255
        End Try
    End Function

    ''' <summary>The macro book's full path; -255 with PO_ErrMsg when it is missing.</summary>
    Private Function MacroBookPath(ByVal PI_Dir As String, ByVal PI_BookNm As String, ByRef PO_Book As String, ByRef PO_ErrMsg As String) As Integer
        PO_Book = ""
        If Com05_PathBuild(PI_Dir, PI_BookNm, PO_Book) <> 0 OrElse Com05_CheckFileExist(PO_Book, False) <> 0 Then
            PO_ErrMsg = "マクロファイルがありません。" & vbCrLf & "(" & If(PO_Book <> "", PO_Book, If(PI_Dir, "") & If(PI_BookNm, "")) & ")"
            Return -255
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Runs a macro in Excel through COM. Returns 0 when it ran, 1 when Excel cannot be started
    ''' on this system, -255 with PO_ErrMsg when the macro failed.
    ''' </summary>
    Private Function RunExcelMacro(ByVal PI_Book As String, ByVal PI_MacroNm As String, ByVal PI_Args() As Object, ByRef PO_ErrMsg As String) As Integer
        Dim objExcel As Object = Nothing
        Try
            objExcel = CreateObject("Excel.Application")
        Catch ex As Exception
            Return 1
        End Try
        If objExcel Is Nothing Then Return 1

        Dim objBook As Object = Nothing
        Try
            objExcel.DisplayAlerts = False
            objBook = objExcel.Workbooks.Open(PI_Book)
            Dim lstArg As New List(Of Object)
            lstArg.Add("'" & Path.GetFileName(PI_Book) & "'!" & PI_MacroNm)
            lstArg.AddRange(PI_Args)
            CallByName(objExcel, "Run", CallType.Method, lstArg.ToArray())
            Return 0
        Catch ex As Exception
            PO_ErrMsg = "エクセルマクロの実行に失敗しました。(" & PI_MacroNm & ")" & vbCrLf & ex.Message
            Return -255
        Finally
            Try
                If objBook IsNot Nothing Then objBook.Close(False)
                objExcel.Quit()
            Catch ex As Exception
            End Try
            Try
                Runtime.InteropServices.Marshal.ReleaseComObject(objExcel)
            Catch ex As Exception
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Writes the work data of COM08_RunMacro to PI_OutPath. Two forms are read: a format file
    ''' (line 1 the data file, line 2 the output file, line 3 the column count, line 4 the column
    ''' kinds 1 standard / 2 text, line 5 the decimals, the data file holding a header line and
    ''' the rows), or a data file whose first line is the output file.
    ''' </summary>
    Private Function WriteWorkTextToXlsx(ByVal PI_WkTxt As String, ByVal PI_OutPath As String, ByRef PO_ErrMsg As String) As Integer
        Dim strWk As String = LocalPath(PI_WkTxt)
        If Not File.Exists(strWk) Then
            PO_ErrMsg = "エクセル出力用の作業ファイルがありません。" & vbCrLf & PI_WkTxt
            Return -255
        End If
        Dim strLine() As String = File.ReadAllLines(strWk, m_SJis)
        Dim lstData As New List(Of String)
        Dim strKind() As String = New String() {}
        Dim strDec() As String = New String() {}
        Dim intCols As Integer
        If strLine.Length >= 5 AndAlso Integer.TryParse(strLine(2).Trim(), intCols) AndAlso strLine(0).Trim() <> "" AndAlso File.Exists(LocalPath(strLine(0).Trim())) Then
            lstData.AddRange(File.ReadAllLines(LocalPath(strLine(0).Trim()), m_SJis))
            strKind = strLine(3).Split(ControlChars.Tab)
            strDec = strLine(4).Split(ControlChars.Tab)
        Else
            Dim intStart As Integer = 0
            If strLine.Length > 0 AndAlso String.Equals(LocalPath(strLine(0).Trim()), LocalPath(If(PI_OutPath, "").Trim()), StringComparison.OrdinalIgnoreCase) Then intStart = 1
            For i As Integer = intStart To strLine.Length - 1
                lstData.Add(strLine(i))
            Next
        End If

        Using pkg As New ExcelPackage()
            Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets.Add(SheetName(Path.GetFileNameWithoutExtension(If(PI_OutPath, ""))))
            For r As Integer = 0 To lstData.Count - 1
                Dim strField() As String = lstData(r).Split(ControlChars.Tab)
                For c As Integer = 0 To strField.Length - 1
                    If strField(c) = "" Then Continue For
                    Dim blnText As Boolean = (r = 0 AndAlso strKind.Length > 0) OrElse (c < strKind.Length AndAlso strKind(c).Trim() = "2")
                    Dim intDec As Integer = -1
                    If c < strDec.Length Then Integer.TryParse(strDec(c).Trim(), intDec)
                    SetCell(ws.Cells(r + 1, c + 1), strField(c), blnText, intDec)
                Next
            Next
            AutoFit(ws)
            SaveXlsx(pkg, PI_OutPath)
        End Using
        Return 0
    End Function
#End Region

#Region "画面の一覧を Excel へ"
    ''' <summary>
    ''' 一覧をそのまま Excel へ出力: asks for the file to save (proposing PI_SheetNm.xlsx in the
    ''' folder last used by PI_Form, kept as XlsPath in the program's settings file), writes the
    ''' title, the condition lines of PI_Joken, the column headers and the visible rows and
    ''' columns of the active sheet of PI_Spread as shown (numbers as numbers), and opens the
    ''' file. Returns 0 (also when cancelled), or -255 with PO_ErrMsg.
    ''' </summary>
    Public Function SetExceDirectOut(ByVal PI_Form As Form, ByVal PI_SheetNm As String, ByVal PI_Spread As FarPoint.Win.Spread.FpSpread,
                                     ByVal PI_Joken As StringBuilder, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Try
            Dim strSection As String = If(PI_Form IsNot Nothing, PI_Form.Name, "Com08")
            Dim strFileNm As String = If(PI_SheetNm, "").Trim() & ".xlsx"
            Dim strDir As String = ""
            Dim strIni As String = ""
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, strSection, "XlsPath", strIni) = 0 AndAlso strIni <> "" Then
                Dim strWk As String = ""
                If Com05_PathSeparate(strIni, strDir, strWk) < 0 Then strDir = ""
            End If
            If strDir = "" Then strDir = FK01.gstrMyTmpDirNm
            Dim strPath As String = ""
            Select Case COM08_ShowOpenFileDialog("保存先のファイルを指定してください", strFileNm, strDir, strPath, PO_ErrMsg)
                Case 0
                Case -1
                    Return 0
                Case Else
                    Return -255
            End Select
            Com05_IniSet(FK01.gstrMyPgIniFullPath, strSection, "XlsPath", strPath)

            Dim sheet As FarPoint.Win.Spread.SheetView = PI_Spread.ActiveSheet
            Using pkg As New ExcelPackage()
                Dim ws As ExcelWorksheet = pkg.Workbook.Worksheets.Add(SheetName(PI_SheetNm))
                Dim intRow As Integer = 1
                ws.Cells(intRow, 1).Value = If(PI_SheetNm, "")
                ws.Cells(intRow, 1).Style.Font.Bold = True
                ws.Cells(intRow, 1).Style.Font.Size = 14
                intRow += 1
                If PI_Joken IsNot Nothing Then
                    For Each strJoken As String In PI_Joken.ToString().Split(New String() {vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
                        If strJoken.Trim() = "" Then Continue For
                        ws.Cells(intRow, 1).Value = strJoken.TrimEnd()
                        intRow += 1
                    Next
                End If
                intRow += 1

                Dim lstCol As New List(Of Integer)
                For c As Integer = 0 To sheet.ColumnCount - 1
                    If sheet.Columns(c).Visible Then lstCol.Add(c)
                Next

                '見出し
                Dim intHeadTop As Integer = intRow
                For r As Integer = 0 To sheet.ColumnHeader.RowCount - 1
                    For i As Integer = 0 To lstCol.Count - 1
                        ws.Cells(intRow, i + 1).Value = sheet.ColumnHeader.Cells(r, lstCol(i)).Text
                    Next
                    intRow += 1
                Next
                If intRow > intHeadTop AndAlso lstCol.Count > 0 Then
                    With ws.Cells(intHeadTop, 1, intRow - 1, lstCol.Count).Style
                        .Font.Bold = True
                        .Fill.PatternType = OfficeOpenXml.Style.ExcelFillStyle.Solid
                        .Fill.BackgroundColor.SetColor(Color.FromArgb(221, 235, 247))
                        .HorizontalAlignment = OfficeOpenXml.Style.ExcelHorizontalAlignment.Center
                    End With
                End If

                '明細
                For r As Integer = 0 To sheet.RowCount - 1
                    If Not sheet.Rows(r).Visible Then Continue For
                    For i As Integer = 0 To lstCol.Count - 1
                        Dim cell As FarPoint.Win.Spread.Cell = sheet.Cells(r, lstCol(i))
                        Dim strText As String = If(cell.Text, "")
                        If strText = "" Then Continue For
                        SetCell(ws.Cells(intRow, i + 1), strText, Not IsNumericValue(cell.Value), -1)
                    Next
                    intRow += 1
                Next

                AutoFit(ws)
                SaveXlsx(pkg, strPath)
            End Using

            Try
                Process.Start(New ProcessStartInfo(strPath) With {.UseShellExecute = True})
            Catch ex As Exception
                '関連付けがなければ開かない（ファイルはできている）
            End Try
            Return 0
        Catch ex As Exception
            PO_ErrMsg = "エクセル出力に失敗しました。" & vbCrLf & ex.Message
            Return -255
        End Try
    End Function

    Private Function IsNumericValue(ByVal PI_Value As Object) As Boolean
        Return TypeOf PI_Value Is Decimal OrElse TypeOf PI_Value Is Double OrElse TypeOf PI_Value Is Single OrElse
               TypeOf PI_Value Is Integer OrElse TypeOf PI_Value Is Long OrElse TypeOf PI_Value Is Short
    End Function
#End Region

#Region "EPPlus"
    ''' <summary>
    ''' Puts a text into a cell: as text when PI_Text; otherwise a number ("1,234.50", "-5",
    ''' "12%") becomes a number with a format that shows it as written (PI_Dec decimals when 0 or
    ''' more). Codes with leading zeros stay text.
    ''' </summary>
    Private Sub SetCell(ByVal PI_Cell As ExcelRange, ByVal PI_Str As String, ByVal PI_Text As Boolean, ByVal PI_Dec As Integer)
        Dim strVal As String = PI_Str.Trim()
        Dim decNum As Decimal
        Dim blnPercent As Boolean = strVal.EndsWith("%")
        Dim strNum As String = If(blnPercent, strVal.Substring(0, strVal.Length - 1).Trim(), strVal)
        If PI_Text OrElse strNum = "" OrElse (strNum.Length > 1 AndAlso strNum.StartsWith("0") AndAlso Not strNum.StartsWith("0.")) OrElse
           Not Decimal.TryParse(strNum, NumberStyles.Number, CultureInfo.InvariantCulture, decNum) Then
            PI_Cell.Value = PI_Str.TrimEnd()
            Exit Sub
        End If
        Dim intDec As Integer = PI_Dec
        If intDec < 0 Then
            Dim intDot As Integer = strNum.IndexOf("."c)
            intDec = If(intDot < 0, 0, strNum.Length - intDot - 1)
        End If
        Dim strFmt As String = If(strNum.Contains(",") OrElse PI_Dec >= 0, "#,##0", "0") & If(intDec > 0, "." & New String("0"c, intDec), "")
        If blnPercent Then
            PI_Cell.Value = decNum / 100D
            PI_Cell.Style.Numberformat.Format = strFmt & "%"
        Else
            PI_Cell.Value = decNum
            PI_Cell.Style.Numberformat.Format = strFmt
        End If
    End Sub

    Private Sub AutoFit(ByVal PI_Ws As ExcelWorksheet)
        If PI_Ws.Dimension Is Nothing Then Exit Sub
        Try
            PI_Ws.Cells(PI_Ws.Dimension.Address).AutoFitColumns(6, 60)
        Catch ex As Exception
            '文字幅を測れない環境では既定の幅のまま
        End Try
    End Sub

    Private Sub SaveXlsx(ByVal PI_Pkg As ExcelPackage, ByVal PI_Path As String)
        Dim strPath As String = LocalPath(PI_Path)
        Dim strDir As String = Path.GetDirectoryName(strPath)
        If strDir <> "" Then Directory.CreateDirectory(strDir)
        PI_Pkg.SaveAs(New FileInfo(strPath))
    End Sub

    ''' <summary>A valid sheet name (31 characters, no : \ / ? * [ ]).</summary>
    Private Function SheetName(ByVal PI_Name As String) As String
        Dim strName As String = If(PI_Name, "").Trim()
        For Each ch As Char In ":\/?*[]"
            strName = strName.Replace(ch, "_"c)
        Next
        If strName = "" Then strName = "Sheet1"
        If strName.Length > 31 Then strName = strName.Substring(0, 31)
        Return strName
    End Function
#End Region

    ''' <summary>A path as the system reads it (backslashes become "/" where "/" is the separator).</summary>
    Private Function LocalPath(ByVal PI_Path As String) As String
        If PI_Path Is Nothing Then Return ""
        If Path.DirectorySeparatorChar = "/"c Then Return PI_Path.Replace("\"c, "/"c)
        Return PI_Path
    End Function

End Module
