Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' 文字列・日付・数値の編集共通. Dates are kept as text "yyyyMMdd"; a closing date at the end of
''' a month is kept as "yyyyMM99". Byte lengths are counted in Shift_JIS, as the database
''' columns are sized.
''' </summary>
Public Module Com06

    ''' <summary>ToYMDFormat の編集形式</summary>
    Public Enum FORMAT_DATE_TYPE
        ''' <summary>yyyy/MM/dd</summary>
        SLASH_YMD = 0
        ''' <summary>yyyy/MM/dd(曜)</summary>
        SLASH_YMD_WEEKDAY = 1
        ''' <summary>yyyy年MM月dd日</summary>
        JP_YMD = 2
    End Enum

    ''' <summary>Com06_ToDate に渡す日付文字列の形式</summary>
    Public Enum DATESTR_TYPE
        ''' <summary>yyyyMMdd</summary>
        YMD = 0
        ''' <summary>yyyy/MM/dd</summary>
        SLASH_YMD = 1
    End Enum

    ''' <summary>Shift_JIS（バイト数の計算用）</summary>
    Private ReadOnly m_SJis As Encoding = Encoding.GetEncoding(932)
    Private ReadOnly m_WeekDay() As String = {"日", "月", "火", "水", "木", "金", "土"}

#Region "SQL"
    ''' <summary>
    ''' SQL の文字列リテラル用: doubles single quotes ("O'Neil" gives "O''Neil"). With
    ''' PI_LikeFl the LIKE wildcards [ % _ are escaped too, so that they match themselves.
    ''' </summary>
    Public Function Com06_ForSql(ByVal PI_Str As String, Optional ByVal PI_LikeFl As Boolean = False) As String
        If PI_Str Is Nothing Then Return ""
        Dim strRet As String = PI_Str.Replace("'", "''")
        If PI_LikeFl Then
            strRet = strRet.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]")
        End If
        Return strRet
    End Function
#End Region

#Region "文字列"
    ''' <summary>文字列のバイト数（Shift_JIS）</summary>
    Public Function GetByteLength(ByVal PI_Str As String) As Integer
        If String.IsNullOrEmpty(PI_Str) Then Return 0
        Return m_SJis.GetByteCount(PI_Str)
    End Function

    ''' <summary>
    ''' バイト数で切り出す: the longest part of PI_Str from the left ("L") or from the right
    ''' ("R") that fits in PI_Byte Shift_JIS bytes; a double-byte character is never split. With
    ''' PI_PadFl the result is padded with spaces to exactly PI_Byte bytes (for fixed columns).
    ''' </summary>
    Public Function Com06_StrCut(ByVal PI_Str As String, ByVal PI_Byte As Integer, Optional ByVal PI_Pos As String = "L", Optional ByVal PI_PadFl As Boolean = False) As String
        Dim strSrc As String = If(PI_Str, "")
        If PI_Byte < 0 Then PI_Byte = 0
        Dim blnRight As Boolean = String.Equals(If(PI_Pos, "L").Trim(), "R", StringComparison.OrdinalIgnoreCase)

        '文字（サロゲートペアは一組）ごとに数える
        Dim lstElem As New List(Of String)
        Dim ie As TextElementEnumerator = StringInfo.GetTextElementEnumerator(strSrc)
        Do While ie.MoveNext()
            lstElem.Add(ie.GetTextElement())
        Loop
        If blnRight Then lstElem.Reverse()

        Dim lstOut As New List(Of String)
        Dim intBytes As Integer = 0
        For Each strElem As String In lstElem
            Dim intLen As Integer = m_SJis.GetByteCount(strElem)
            If intBytes + intLen > PI_Byte Then Exit For
            lstOut.Add(strElem)
            intBytes += intLen
        Next
        If blnRight Then lstOut.Reverse()

        Dim strRet As String = String.Concat(lstOut)
        If PI_PadFl AndAlso intBytes < PI_Byte Then
            If blnRight Then
                strRet = New String(" "c, PI_Byte - intBytes) & strRet
            Else
                strRet &= New String(" "c, PI_Byte - intBytes)
            End If
        End If
        Return strRet
    End Function

    ''' <summary>
    ''' 全銀フォーマットで使える文字か: digits, upper-case A-Z, half-width katakana (no small
    ''' kana), ﾞ ﾟ, space and the symbols ( ) - . / \ ¥ , ｢ ｣. An empty text is allowed.
    ''' </summary>
    Public Function Com06_IsZenginString(ByVal PI_Str As String) As Boolean
        For Each ch As Char In If(PI_Str, "")
            Select Case ch
                Case "0"c To "9"c, "A"c To "Z"c, " "c
                Case "ｱ"c To "ﾝ"c, "ﾞ"c, "ﾟ"c
                Case "("c, ")"c, "-"c, "."c, "/"c, "\"c, "¥"c, ","c, "｢"c, "｣"c
                Case Else
                    Return False
            End Select
        Next
        Return True
    End Function

    ''' <summary>
    ''' コードに使える文字か: a-z, A-Z, 0-9 and the single-byte symbols + - $ % \ , . only.
    ''' An empty text is allowed.
    ''' </summary>
    Public Function Com06_IsCdVal(ByVal PI_Str As String) As Boolean
        For Each ch As Char In If(PI_Str, "")
            Select Case ch
                Case "0"c To "9"c, "A"c To "Z"c, "a"c To "z"c
                Case "+"c, "-"c, "$"c, "%"c, "\"c, ","c, "."c
                Case Else
                    Return False
            End Select
        Next
        Return True
    End Function

    ''' <summary>Nothing または DBNull なら True</summary>
    Public Function isNull(ByVal PI_Value As Object) As Boolean
        Return PI_Value Is Nothing OrElse TypeOf PI_Value Is DBNull
    End Function
#End Region

#Region "日付"
    ''' <summary>
    ''' 日付の表示編集: "yyyyMMdd" gives "yyyy/MM/dd" and "yyyyMM" gives "yyyy/MM", by position
    ''' (a text with slashes is re-edited the same way). Anything else is returned trimmed.
    ''' </summary>
    Public Function Com06_DayFmt(ByVal PI_Ymd As String) As String
        Dim strYmd As String = If(PI_Ymd, "").Trim()
        Dim strDigit As String = strYmd.Replace("/", "")
        If IsDigits(strDigit) Then
            Select Case strDigit.Length
                Case 8
                    Return strDigit.Substring(0, 4) & "/" & strDigit.Substring(4, 2) & "/" & strDigit.Substring(6, 2)
                Case 6
                    Return strDigit.Substring(0, 4) & "/" & strDigit.Substring(4, 2)
            End Select
        End If
        Return strYmd
    End Function

    ''' <summary>
    ''' 日付の表示編集（漢字）: "yyyyMMdd" gives "yyyy年MM月dd日" and "yyyyMM" gives "yyyy年MM月".
    ''' Anything else is returned trimmed.
    ''' </summary>
    Public Function Com06_DayFmt2(ByVal PI_Ymd As String) As String
        Dim strYmd As String = If(PI_Ymd, "").Trim()
        Dim strDigit As String = strYmd.Replace("/", "")
        If IsDigits(strDigit) Then
            Select Case strDigit.Length
                Case 8
                    Return strDigit.Substring(0, 4) & "年" & strDigit.Substring(4, 2) & "月" & strDigit.Substring(6, 2) & "日"
                Case 6
                    Return strDigit.Substring(0, 4) & "年" & strDigit.Substring(4, 2) & "月"
            End Select
        End If
        Return strYmd
    End Function

    ''' <summary>
    ''' 末日の"99"を実際の日に: "yyyyMM99" gives the month's last day ("20240299" gives
    ''' "20240229"; "yyyy/MM/99" keeps its slashes). Any other text is returned trimmed.
    ''' </summary>
    Public Function Com06_99toDD(ByVal PI_Ymd As String) As String
        Dim strYmd As String = If(PI_Ymd, "").Trim()
        Dim intY, intM, intD As Integer
        If Not SplitYmd(strYmd, intY, intM, intD) OrElse intD <> 99 Then Return strYmd
        If intY < 1 OrElse intY > 9999 OrElse intM < 1 OrElse intM > 12 Then Return strYmd
        Return strYmd.Substring(0, strYmd.Length - 2) & Date.DaysInMonth(intY, intM).ToString("00")
    End Function

    ''' <summary>
    ''' 月末日を"99"に: a valid "yyyyMMdd" on the last day of its month gives "yyyyMM99"
    ''' ("20240229" gives "20240299"; slashes are kept). Any other text is returned trimmed.
    ''' </summary>
    Public Function Com06_DDto99(ByVal PI_Ymd As String) As String
        Dim strYmd As String = If(PI_Ymd, "").Trim()
        Dim intY, intM, intD As Integer
        If Not SplitYmd(strYmd, intY, intM, intD) Then Return strYmd
        If intY < 1 OrElse intY > 9999 OrElse intM < 1 OrElse intM > 12 Then Return strYmd
        If intD <> Date.DaysInMonth(intY, intM) Then Return strYmd
        Return strYmd.Substring(0, strYmd.Length - 2) & "99"
    End Function

    ''' <summary>
    ''' 日付チェック: 0 when PI_Ymd is a valid date written "yyyyMMdd", -1 otherwise.
    ''' </summary>
    Public Function Com06_CheckYmd(ByVal PI_Ymd As String) As Integer
        Dim dt As Date
        If Date.TryParseExact(If(PI_Ymd, "").Trim(), "yyyyMMdd", CultureInfo.InvariantCulture, DateTimeStyles.None, dt) Then Return 0
        Return -1
    End Function

    ''' <summary>
    ''' 日付文字列を Date に: PI_Ymd written as PI_Type says ("yyyyMMdd" or "yyyy/MM/dd"; the
    ''' other form and "yyyy/M/d" are read too). An empty or invalid text gives Date.MinValue.
    ''' </summary>
    Public Function Com06_ToDate(ByVal PI_Ymd As String, Optional ByVal PI_Type As DATESTR_TYPE = DATESTR_TYPE.YMD) As Date
        Dim strYmd As String = If(PI_Ymd, "").Trim()
        Dim strFmt() As String
        If PI_Type = DATESTR_TYPE.SLASH_YMD Then
            strFmt = New String() {"yyyy/MM/dd", "yyyy/M/d", "yyyyMMdd"}
        Else
            strFmt = New String() {"yyyyMMdd", "yyyy/MM/dd", "yyyy/M/d"}
        End If
        Dim dt As Date
        If Date.TryParseExact(strYmd, strFmt, CultureInfo.InvariantCulture, DateTimeStyles.None, dt) Then Return dt
        Return Date.MinValue
    End Function

    ''' <summary>
    ''' 日付文字列を Date に: PI_SlashFl False reads "yyyyMMdd", True reads "yyyy/MM/dd" (as
    ''' Com06_ToDate with DATESTR_TYPE.YMD / SLASH_YMD).
    ''' </summary>
    Public Function Com06_ToDate(ByVal PI_Ymd As String, ByVal PI_SlashFl As Boolean) As Date
        Return Com06_ToDate(PI_Ymd, If(PI_SlashFl, DATESTR_TYPE.SLASH_YMD, DATESTR_TYPE.YMD))
    End Function

    ''' <summary>
    ''' 日付の編集: "yyyyMMdd" (or "yyyy/MM/dd") as "yyyy/MM/dd", "yyyy/MM/dd(曜)" or
    ''' "yyyy年MM月dd日". An empty text gives ""; a text that is no date is returned trimmed.
    ''' </summary>
    Public Function ToYMDFormat(ByVal PI_Ymd As String, ByVal PI_Type As FORMAT_DATE_TYPE) As String
        Dim strYmd As String = If(PI_Ymd, "").Trim()
        If strYmd = "" Then Return ""
        Dim dt As Date = Com06_ToDate(strYmd, DATESTR_TYPE.YMD)
        If dt = Date.MinValue Then Return strYmd
        Select Case PI_Type
            Case FORMAT_DATE_TYPE.SLASH_YMD_WEEKDAY
                Return dt.ToString("yyyy/MM/dd", CultureInfo.InvariantCulture) & "(" & GetWeekDay(dt) & ")"
            Case FORMAT_DATE_TYPE.JP_YMD
                Return dt.ToString("yyyy", CultureInfo.InvariantCulture) & "年" & dt.ToString("MM", CultureInfo.InvariantCulture) & "月" & dt.ToString("dd", CultureInfo.InvariantCulture) & "日"
            Case Else
                Return dt.ToString("yyyy/MM/dd", CultureInfo.InvariantCulture)
        End Select
    End Function

    ''' <summary>曜日（"日"～"土"）</summary>
    Public Function GetWeekDay(ByVal PI_Date As Date) As String
        Return m_WeekDay(CInt(PI_Date.DayOfWeek))
    End Function

    ''' <summary>Splits "yyyyMMdd" or "yyyy/MM/dd" into numbers (day may be 99).</summary>
    Private Function SplitYmd(ByVal PI_Ymd As String, ByRef PO_Y As Integer, ByRef PO_M As Integer, ByRef PO_D As Integer) As Boolean
        Dim m As Match = Regex.Match(PI_Ymd, "^(\d{4})/?(\d{2})/?(\d{2})$")
        If Not m.Success Then Return False
        If PI_Ymd.Length = 9 Then Return False  '片方だけのスラッシュ
        PO_Y = CInt(m.Groups(1).Value)
        PO_M = CInt(m.Groups(2).Value)
        PO_D = CInt(m.Groups(3).Value)
        Return True
    End Function

    Private Function IsDigits(ByVal PI_Str As String) As Boolean
        If PI_Str = "" Then Return False
        For Each ch As Char In PI_Str
            If ch < "0"c OrElse ch > "9"c Then Return False
        Next
        Return True
    End Function
#End Region

#Region "数値"
    ''' <summary>
    ''' 3桁区切り: puts commas into the integer part of a number written as text, keeping its
    ''' sign, decimal part and any spaces around it ("1234.5 " gives "1,234.5 "). A text that is
    ''' no number is returned as it is.
    ''' </summary>
    Public Function ToCurrency(ByVal PI_Num As String) As String
        Dim strNum As String = If(PI_Num, "")
        Dim m As Match = Regex.Match(strNum, "^(\s*)([-+]?)(\d+)(\.[\d ]*)?(\s*)$")
        If Not m.Success Then Return strNum
        Dim strInt As String = m.Groups(3).Value.TrimStart("0"c)
        If strInt = "" Then strInt = "0"
        Dim sb As New StringBuilder
        For i As Integer = 0 To strInt.Length - 1
            If i > 0 AndAlso (strInt.Length - i) Mod 3 = 0 Then sb.Append(","c)
            sb.Append(strInt(i))
        Next
        Return m.Groups(1).Value & m.Groups(2).Value & sb.ToString() & m.Groups(4).Value & m.Groups(5).Value
    End Function

    ''' <summary>
    ''' 有効桁数で編集（ゼロ表示）: the number cut (not rounded) to PI_Keta decimals and written
    ''' with all PI_Keta decimals ("12.345", 2 gives "12.34"; "12", 2 gives "12.00"). A text that is
    ''' no number is returned trimmed.
    ''' </summary>
    Public Function ToEffectiveDigit_Zero(ByVal PI_Num As String, ByVal PI_Keta As Integer) As String
        Dim decNum As Decimal
        Dim strNum As String = If(PI_Num, "").Trim()
        If Not Decimal.TryParse(strNum, NumberStyles.Number, CultureInfo.InvariantCulture, decNum) Then Return strNum
        If PI_Keta < 0 Then PI_Keta = 0
        If PI_Keta > 10 Then PI_Keta = 10
        Dim decScale As Decimal = 1D
        For i As Integer = 1 To PI_Keta
            decScale *= 10D
        Next
        decNum = Decimal.Truncate(decNum * decScale) / decScale
        If decNum = 0D Then decNum = 0D
        Return decNum.ToString("F" & PI_Keta, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' 有効桁数で編集（ゼロは空白）: as ToEffectiveDigit_Zero, but trailing zeros of the decimals,
    ''' and the point when no decimal is left, become spaces, so that columns stay aligned
    ''' ("12.50", 2 gives "12.5 "; "12.00", 2 gives "12   ").
    ''' </summary>
    Public Function ToEffectiveDigit(ByVal PI_Num As String, ByVal PI_Keta As Integer) As String
        Dim strRet As String = ToEffectiveDigit_Zero(PI_Num, PI_Keta)
        Dim intDot As Integer = strRet.IndexOf("."c)
        If intDot < 0 OrElse Not Regex.IsMatch(strRet, "^-?\d+\.\d+$") Then Return strRet
        Dim strTrim As String = strRet.TrimEnd("0"c)
        If strTrim.EndsWith(".") Then strTrim = strTrim.Substring(0, strTrim.Length - 1)
        Return strTrim.PadRight(strRet.Length)
    End Function
#End Region

End Module
