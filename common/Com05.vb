Imports System.IO
Imports System.Text

''' <summary>
''' ファイル共通: settings files (INI, Shift_JIS), building and splitting paths, and file checks.
''' Paths may be written with backslashes as on Windows; where the system uses "/" they are
''' read as "/".
''' </summary>
Public Module Com05

    ''' <summary>INI ファイルの文字コード（Shift_JIS）</summary>
    Private ReadOnly m_IniEncoding As Encoding = Encoding.GetEncoding(932)
    ''' <summary>一つのプログラム内で INI の読み書きが重ならないように</summary>
    Private ReadOnly m_IniLock As New Object

#Region "INI"
    ''' <summary>
    ''' INI ファイルから値を読む: the value of PI_Key in section [PI_Section] of PI_FileNm
    ''' (section and key compared without case, the value trimmed and without surrounding
    ''' quotes). Returns 0 when found; -1 when the file, the section or the key is missing
    ''' (PO_Value ""), -255 when the file cannot be read.
    ''' </summary>
    Public Function Com05_IniGet(ByVal PI_FileNm As String, ByVal PI_Section As String, ByVal PI_Key As String, ByRef PO_Value As String) As Integer
        PO_Value = ""
        Try
            Dim strPath As String = LocalPath(PI_FileNm)
            If strPath = "" OrElse Not File.Exists(strPath) Then Return -1
            Dim lstLine As List(Of String)
            SyncLock m_IniLock
                lstLine = ReadIniLines(strPath)
            End SyncLock
            Dim intKey As Integer = FindIniKey(lstLine, If(PI_Section, "").Trim(), If(PI_Key, "").Trim(), -1)
            If intKey < 0 Then Return -1
            Dim strLine As String = lstLine(intKey)
            PO_Value = Unquote(strLine.Substring(strLine.IndexOf("="c) + 1).Trim())
            Return 0
        Catch ex As Exception
            PO_Value = ""
            Return -255
        End Try
    End Function

    ''' <summary>
    ''' INI ファイルに値を書く: sets PI_Key in section [PI_Section] of PI_FileNm to PI_Value,
    ''' adding the key, the section, the file and its folder when missing. Line breaks in the
    ''' value become spaces. Returns 0, or -255 when the file cannot be written.
    ''' </summary>
    Public Function Com05_IniSet(ByVal PI_FileNm As String, ByVal PI_Section As String, ByVal PI_Key As String, ByVal PI_Value As String) As Integer
        Try
            Dim strPath As String = LocalPath(PI_FileNm)
            Dim strSection As String = If(PI_Section, "").Trim()
            Dim strKey As String = If(PI_Key, "").Trim()
            If strPath = "" OrElse strKey = "" Then Return -255
            Dim strValue As String = If(PI_Value, "").Replace(vbCrLf, " ").Replace(vbCr, " ").Replace(vbLf, " ")

            SyncLock m_IniLock
                Dim lstLine As New List(Of String)
                If File.Exists(strPath) Then
                    lstLine = ReadIniLines(strPath)
                Else
                    Dim strDir As String = Path.GetDirectoryName(strPath)
                    If strDir <> "" Then Directory.CreateDirectory(strDir)
                End If

                Dim intSection As Integer = FindIniSection(lstLine, strSection)
                Dim intKey As Integer = FindIniKey(lstLine, strSection, strKey, intSection)
                If intKey >= 0 Then
                    '既存のキーの書き方はそのまま
                    lstLine(intKey) = lstLine(intKey).Substring(0, lstLine(intKey).IndexOf("="c)).Trim() & "=" & strValue
                ElseIf intSection >= 0 Then
                    '節の最後の空行でない行の後ろへ
                    Dim intEnd As Integer = intSection
                    For i As Integer = intSection + 1 To lstLine.Count - 1
                        If IsSectionLine(lstLine(i)) Then Exit For
                        If lstLine(i).Trim() <> "" Then intEnd = i
                    Next
                    lstLine.Insert(intEnd + 1, strKey & "=" & strValue)
                Else
                    If lstLine.Count > 0 AndAlso lstLine(lstLine.Count - 1).Trim() <> "" Then lstLine.Add("")
                    lstLine.Add("[" & strSection & "]")
                    lstLine.Add(strKey & "=" & strValue)
                End If

                WriteIniLines(strPath, lstLine)
            End SyncLock
            Return 0
        Catch ex As Exception
            Return -255
        End Try
    End Function

    Private Function ReadIniLines(ByVal PI_Path As String) As List(Of String)
        Dim lstLine As New List(Of String)
        For intTry As Integer = 1 To 5
            Try
                Using sr As New StreamReader(New FileStream(PI_Path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite), m_IniEncoding, True)
                    Dim strLine As String = sr.ReadLine()
                    Do While strLine IsNot Nothing
                        lstLine.Add(strLine)
                        strLine = sr.ReadLine()
                    Loop
                End Using
                Return lstLine
            Catch ex As IOException When intTry < 5
                '他のプログラムが書き込み中
                lstLine.Clear()
                Threading.Thread.Sleep(50)
            End Try
        Next
        Return lstLine
    End Function

    Private Sub WriteIniLines(ByVal PI_Path As String, ByVal PI_Lines As List(Of String))
        Dim sb As New StringBuilder
        For Each strLine As String In PI_Lines
            sb.Append(strLine).Append(vbCrLf)
        Next
        Dim bytData() As Byte = m_IniEncoding.GetBytes(sb.ToString())
        For intTry As Integer = 1 To 5
            Try
                Using fs As New FileStream(PI_Path, FileMode.Create, FileAccess.Write, FileShare.Read)
                    fs.Write(bytData, 0, bytData.Length)
                End Using
                Exit Sub
            Catch ex As IOException When intTry < 5
                Threading.Thread.Sleep(50)
            End Try
        Next
    End Sub

    Private Function IsSectionLine(ByVal PI_Line As String) As Boolean
        Dim strLine As String = PI_Line.Trim()
        Return strLine.StartsWith("[") AndAlso strLine.IndexOf("]"c) > 0
    End Function

    Private Function SectionName(ByVal PI_Line As String) As String
        Dim strLine As String = PI_Line.Trim()
        Return strLine.Substring(1, strLine.IndexOf("]"c) - 1).Trim()
    End Function

    ''' <summary>The line index of [PI_Section], or -1.</summary>
    Private Function FindIniSection(ByVal PI_Lines As List(Of String), ByVal PI_Section As String) As Integer
        For i As Integer = 0 To PI_Lines.Count - 1
            If IsSectionLine(PI_Lines(i)) AndAlso String.Equals(SectionName(PI_Lines(i)), PI_Section, StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return -1
    End Function

    ''' <summary>The line index of PI_Key in [PI_Section] (found first when PI_SectionIdx is -1), or -1.</summary>
    Private Function FindIniKey(ByVal PI_Lines As List(Of String), ByVal PI_Section As String, ByVal PI_Key As String, ByVal PI_SectionIdx As Integer) As Integer
        If PI_SectionIdx < 0 Then PI_SectionIdx = FindIniSection(PI_Lines, PI_Section)
        If PI_SectionIdx < 0 Then Return -1
        For i As Integer = PI_SectionIdx + 1 To PI_Lines.Count - 1
            Dim strLine As String = PI_Lines(i)
            If IsSectionLine(strLine) Then Exit For
            Dim strTrim As String = strLine.TrimStart()
            If strTrim.StartsWith(";") Then Continue For
            Dim intEq As Integer = strLine.IndexOf("="c)
            If intEq < 0 Then Continue For
            If String.Equals(strLine.Substring(0, intEq).Trim(), PI_Key, StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return -1
    End Function

    Private Function Unquote(ByVal PI_Value As String) As String
        If PI_Value.Length >= 2 AndAlso
           ((PI_Value.StartsWith("""") AndAlso PI_Value.EndsWith("""")) OrElse (PI_Value.StartsWith("'") AndAlso PI_Value.EndsWith("'"))) Then
            Return PI_Value.Substring(1, PI_Value.Length - 2)
        End If
        Return PI_Value
    End Function
#End Region

#Region "パス"
    ''' <summary>
    ''' フォルダとファイル名からフルパスを作る: PO_FullPath = PI_Dir + separator + PI_FileNm
    ''' (no doubled separators). Returns 0, or -255 when the file name is empty or holds
    ''' characters that a file name cannot hold (PO_FullPath "").
    ''' </summary>
    Public Function Com05_PathBuild(ByVal PI_Dir As String, ByVal PI_FileNm As String, ByRef PO_FullPath As String) As Integer
        PO_FullPath = ""
        Try
            Dim strDir As String = LocalPath(If(PI_Dir, "").Trim())
            Dim strFile As String = LocalPath(If(PI_FileNm, "").Trim()).TrimStart(Path.DirectorySeparatorChar)
            If strFile = "" OrElse strFile.IndexOfAny(Path.GetInvalidPathChars()) >= 0 Then Return -255
            If strDir = "" Then
                PO_FullPath = strFile
            ElseIf strDir.EndsWith(Path.DirectorySeparatorChar) Then
                PO_FullPath = strDir & strFile
            Else
                PO_FullPath = strDir & Path.DirectorySeparatorChar & strFile
            End If
            Return 0
        Catch ex As Exception
            PO_FullPath = ""
            Return -255
        End Try
    End Function

    ''' <summary>
    ''' フルパスをフォルダとファイル名に分ける: "C:\a\b.xlsx" gives PO_Dir "C:\a" and PO_FileNm
    ''' "b.xlsx" (both separators "\" and "/" count). Returns 0; -1 when the path is empty or
    ''' has no folder (PO_Dir "", PO_FileNm the whole text).
    ''' </summary>
    Public Function Com05_PathSeparate(ByVal PI_FullPath As String, ByRef PO_Dir As String, ByRef PO_FileNm As String) As Integer
        PO_Dir = ""
        PO_FileNm = ""
        Dim strPath As String = If(PI_FullPath, "").Trim()
        If strPath = "" Then Return -1
        Dim intSep As Integer = strPath.LastIndexOfAny(New Char() {"\"c, "/"c})
        If intSep < 0 Then
            PO_FileNm = strPath
            Return -1
        End If
        PO_FileNm = strPath.Substring(intSep + 1)
        PO_Dir = strPath.Substring(0, intSep)
        '"C:\a.xlsx" や "/a.xlsx" のときはルートを残す
        If PO_Dir = "" OrElse PO_Dir.EndsWith(":") Then PO_Dir = strPath.Substring(0, intSep + 1)
        Return 0
    End Function

    ''' <summary>
    ''' フォルダ名を連結用に整える: the folder with the system's separators and one trailing
    ''' separator, so that a file name can be appended ("C:\Img" gives "C:\Img\"). "" stays "".
    ''' </summary>
    Public Function ConvertFilePath(ByVal PI_Dir As String) As String
        Dim strDir As String = LocalPath(If(PI_Dir, "").Trim())
        If strDir = "" Then Return ""
        If Not strDir.EndsWith(Path.DirectorySeparatorChar) Then strDir &= Path.DirectorySeparatorChar
        Return strDir
    End Function
#End Region

#Region "ファイル"
    ''' <summary>
    ''' ファイルの存在チェック: returns 0 when PI_FilePath is an existing file, -1 when not
    ''' (after telling the user when PI_MsgFl).
    ''' </summary>
    Public Function Com05_CheckFileExist(ByVal PI_FilePath As String, Optional ByVal PI_MsgFl As Boolean = False) As Integer
        Dim strPath As String = LocalPath(If(PI_FilePath, "").Trim())
        If strPath <> "" AndAlso File.Exists(strPath) Then Return 0
        If PI_MsgFl Then
            MessageBox.Show("ファイルが見つかりません。" & vbCrLf & PI_FilePath, "ファイル確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        Return -1
    End Function
#End Region

    ''' <summary>
    ''' A path as the system reads it: where the separator is "/", backslashes become "/".
    ''' </summary>
    Private Function LocalPath(ByVal PI_Path As String) As String
        If PI_Path Is Nothing Then Return ""
        If Path.DirectorySeparatorChar = "/"c Then Return PI_Path.Replace("\"c, "/"c)
        Return PI_Path.Replace("/"c, "\"c)
    End Function

End Module
