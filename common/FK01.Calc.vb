Imports System.Globalization

''' <summary>
''' 日付計算と端数処理: closing dates of customers and suppliers (締日), collection and payment
''' dates (回収・支払予定日), the company's sales years (販売年度 C02_HANB_NDO: 決算年月日
''' SETL_YMD, FROM_YMD to TO_YMD, monthly closing dates MON_SIMYMD_1..12) and rounding.
''' Dates are taken as yyyyMMdd or yyyy/MM/dd; a calculated date comes back in the form of the
''' given date, a date of the sales-year table as stored (yyyyMMdd).
''' </summary>
Partial Public Module FK01

#Region "構造体"
    ''' <summary>
    ''' 締日チェック用の取引先情報: closing type and days with their collection (payment)
    ''' methods. SIME_YMD(0)/KAISYU_*(0) are for 都度締め, SIME_YMD(1..3) are the monthly
    ''' closing days ("01".."27", "99" month end, "00" or "" unused); KET_MD(0) is the interim
    ''' and KET_MD(1) the year-end closing (mmdd, dd 99 month end) with their methods.
    ''' </summary>
    Public Structure gtypSimeYmdChkArgs
        Public SIME_TYPE As FKDef.genmSimeType
        Public SIME_YMD() As String
        Public KAISYU_CD() As String
        Public KAISYU_NM() As String
        Public KET_MD() As String
        Public KET_KAISYU_CD() As String
        Public KET_KAISYU_NM() As String

        Public Sub Initialize()
            SIME_TYPE = FKDef.genmSimeType.Tuki
            SIME_YMD = New String() {"", "", "", ""}
            KAISYU_CD = New String() {"", "", "", ""}
            KAISYU_NM = New String() {"", "", "", ""}
            KET_MD = New String() {"", ""}
            KET_KAISYU_CD = New String() {"", ""}
            KET_KAISYU_NM = New String() {"", ""}
        End Sub
    End Structure

    ''' <summary>販売年度情報（C02_HANB_NDO の1行）</summary>
    Public Structure gtypHanbInfo
        ''' <summary>決算年月日</summary>
        Public SETL_YMD As String
        ''' <summary>期首年月日</summary>
        Public FROM_YMD As String
        ''' <summary>期末年月日</summary>
        Public TO_YMD As String

        Public Sub Initialize()
            SETL_YMD = ""
            FROM_YMD = ""
            TO_YMD = ""
        End Sub
    End Structure
#End Region

#Region "日付の共通処理"
    ''' <summary>Reads yyyyMMdd, yyyy/MM/dd or yyyy-MM-dd (time ignored).</summary>
    Private Function TryYmd(ByVal PI_Ymd As String, ByRef PO_Date As Date) As Boolean
        If PI_Ymd Is Nothing Then Return False
        Dim strYmd As String = PI_Ymd.Trim
        If strYmd.Length > 10 Then strYmd = strYmd.Split(" "c)(0)
        ' 日 99 は月末（Com06_DDto99 の形: 20261299 = 2026/12/31）
        If strYmd.EndsWith("99") AndAlso Date.TryParseExact(strYmd.Substring(0, strYmd.Length - 2) & "01", New String() {"yyyyMMdd", "yyyy/MM/dd", "yyyy-MM-dd"},
                                                             CultureInfo.InvariantCulture, DateTimeStyles.None, PO_Date) Then
            PO_Date = PO_Date.AddMonths(1).AddDays(-1)
            Return True
        End If
        Return Date.TryParseExact(strYmd, New String() {"yyyyMMdd", "yyyy/MM/dd", "yyyy/M/d", "yyyy-MM-dd"},
                                  CultureInfo.InvariantCulture, DateTimeStyles.None, PO_Date)
    End Function

    ''' <summary>The date in the form of PI_Like: yyyy/MM/dd when that has a slash, else yyyyMMdd.</summary>
    Private Function YmdLike(ByVal PI_Date As Date, ByVal PI_Like As String) As String
        Return PI_Date.ToString(If(PI_Like IsNot Nothing AndAlso PI_Like.Contains("/"), "yyyy/MM/dd", "yyyyMMdd"), CultureInfo.InvariantCulture)
    End Function

    Private Function Ymd99(ByVal PI_Date As Date) As String
        Return PI_Date.ToString("yyyyMMdd", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Day PI_Day of the month of PI_Date; 99, or more days than the month has, is its last day.</summary>
    Private Function DayOfMonth(ByVal PI_Date As Date, ByVal PI_Day As Integer) As Date
        Dim intLast As Integer = Date.DaysInMonth(PI_Date.Year, PI_Date.Month)
        Return New Date(PI_Date.Year, PI_Date.Month, Math.Max(1, Math.Min(PI_Day, intLast)))
    End Function

    ''' <summary>A closing day "01".."31"/"99" as a number; 0 when unused or not a number.</summary>
    Private Function SimeDay(ByVal PI_Day As String) As Integer
        Dim intDay As Integer
        If PI_Day Is Nothing OrElse Not Integer.TryParse(PI_Day.Trim, intDay) Then Return 0
        If intDay < 0 Then Return 0
        Return intDay
    End Function

    ''' <summary>A closing mmdd as month and day; False when unused or wrong.</summary>
    Private Function TryKetMd(ByVal PI_Md As String, ByRef PO_Month As Integer, ByRef PO_Day As Integer) As Boolean
        If PI_Md Is Nothing Then Return False
        Dim strMd As String = PI_Md.Trim
        If strMd.Length <> 4 Then Return False
        If Not Integer.TryParse(strMd.Substring(0, 2), PO_Month) OrElse Not Integer.TryParse(strMd.Substring(2, 2), PO_Day) Then Return False
        Return PO_Month >= 1 AndAlso PO_Month <= 12 AndAlso PO_Day >= 1
    End Function

    Private Function ArrayItem(ByVal PI_Array() As String, ByVal PI_Idx As Integer) As String
        If PI_Array Is Nothing OrElse PI_Idx > PI_Array.GetUpperBound(0) Then Return ""
        Return If(PI_Array(PI_Idx), "").Trim
    End Function
#End Region

#Region "締日"
    ''' <summary>
    ''' The closing date of a slip dated PI_DenYmd: the slip date itself for 都度締め; for
    ''' monthly closing the first closing day on or after it (closing days PI_SimeYmd(1..3), and
    ''' the interim and year-end closings PI_KetMd in their month). Returns 0 with PO_SimeYmd,
    ''' or -255 (date wrong, no closing day set).
    ''' </summary>
    Public Function FK01_CalcSimeYmd(ByVal PI_DenYmd As String, ByRef PI_SimeType As FKDef.genmSimeType, ByRef PI_SimeYmd() As String,
                                     ByRef PI_KetMd() As String, ByRef PO_SimeYmd As String) As Integer
        PO_SimeYmd = ""
        Try
            Dim dtDen As Date
            If Not TryYmd(PI_DenYmd, dtDen) Then Return -255
            If PI_SimeType = FKDef.genmSimeType.Tudo Then
                PO_SimeYmd = YmdLike(dtDen, PI_DenYmd)
                Return 0
            End If

            Dim dtSime As Date = Date.MaxValue
            For intMon As Integer = 0 To 12
                Dim dtMon As Date = New Date(dtDen.Year, dtDen.Month, 1).AddMonths(intMon)
                For i As Integer = 1 To 3
                    Dim intDay As Integer = SimeDay(ArrayItem(PI_SimeYmd, i))
                    If intDay = 0 Then Continue For
                    Dim dt As Date = DayOfMonth(dtMon, intDay)
                    If dt >= dtDen AndAlso dt < dtSime Then dtSime = dt
                Next
                For k As Integer = 0 To 1
                    Dim intMm As Integer, intDd As Integer
                    If Not TryKetMd(ArrayItem(PI_KetMd, k), intMm, intDd) OrElse intMm <> dtMon.Month Then Continue For
                    Dim dt As Date = DayOfMonth(dtMon, intDd)
                    If dt >= dtDen AndAlso dt < dtSime Then dtSime = dt
                Next
                If dtSime <> Date.MaxValue Then Exit For
            Next
            If dtSime = Date.MaxValue Then Return -255
            PO_SimeYmd = YmdLike(dtSime, PI_DenYmd)
            Return 0
        Catch ex As Exception
            Return -255
        End Try
    End Function

    ''' <summary>
    ''' Checks a closing date against the partner's closing settings and finds its collection
    ''' (payment) method: for 都度締め any date with method KAISYU_CD(0); for monthly closing the
    ''' date must be an interim or year-end closing (KET_MD, method KET_KAISYU_CD) or fall on a
    ''' closing day (SIME_YMD(1..3), method KAISYU_CD of that day).
    ''' Returns 0 with PO_KaisyuCd and PO_Setumei (the method in words, "" when none is set),
    ''' -100 when the date is no closing date of the partner, -255 when the date is wrong; both
    ''' with PO_ErrMsg.
    ''' </summary>
    Public Function FK01_CheckSimeYmd(ByVal PI_SimeYmd As String, ByVal PI_Args As gtypSimeYmdChkArgs, ByRef PO_KaisyuCd As String,
                                      ByRef PO_Setumei As String, ByRef PO_ErrMsg As String) As Integer
        PO_KaisyuCd = "" : PO_Setumei = "" : PO_ErrMsg = ""
        Try
            Dim dtSime As Date
            If Not TryYmd(PI_SimeYmd, dtSime) Then
                PO_ErrMsg = "締日が正しくありません。（" & PI_SimeYmd & "）"
                Return -255
            End If

            If PI_Args.SIME_TYPE = FKDef.genmSimeType.Tudo Then
                PO_KaisyuCd = ArrayItem(PI_Args.KAISYU_CD, 0)
                PO_Setumei = KaisyuSetumei("都度締め", PO_KaisyuCd, ArrayItem(PI_Args.KAISYU_NM, 0))
                Return 0
            End If

            Dim strKetNm() As String = {"中間決算", "本決算"}
            For k As Integer = 0 To 1
                Dim intMm As Integer, intDd As Integer
                If Not TryKetMd(ArrayItem(PI_Args.KET_MD, k), intMm, intDd) Then Continue For
                If intMm = dtSime.Month AndAlso DayOfMonth(dtSime, intDd) = dtSime Then
                    PO_KaisyuCd = ArrayItem(PI_Args.KET_KAISYU_CD, k)
                    PO_Setumei = KaisyuSetumei(strKetNm(k) & "（" & intMm & "月" & DayText(intDd) & "）", PO_KaisyuCd, ArrayItem(PI_Args.KET_KAISYU_NM, k))
                    Return 0
                End If
            Next

            Dim lstDay As New List(Of String)
            For i As Integer = 1 To 3
                Dim intDay As Integer = SimeDay(ArrayItem(PI_Args.SIME_YMD, i))
                If intDay = 0 Then Continue For
                lstDay.Add(DayText(intDay))
                If DayOfMonth(dtSime, intDay) = dtSime Then
                    PO_KaisyuCd = ArrayItem(PI_Args.KAISYU_CD, i)
                    PO_Setumei = KaisyuSetumei("締日 " & DayText(intDay), PO_KaisyuCd, ArrayItem(PI_Args.KAISYU_NM, i))
                    Return 0
                End If
            Next
            PO_ErrMsg = "締日には、締日（" & If(lstDay.Count = 0, "未設定", String.Join("、", lstDay)) & "）の日付を入力して下さい。"
            Return -100
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & "FK01" & vbCrLf & "FK01_CheckSimeYmd"
            Return -255
        End Try
    End Function

    Private Function DayText(ByVal PI_Day As Integer) As String
        Return If(PI_Day >= 28, "末日", PI_Day & "日")
    End Function

    Private Function KaisyuSetumei(ByVal PI_Sime As String, ByVal PI_KaisyuCd As String, ByVal PI_KaisyuNm As String) As String
        If PI_KaisyuCd = "" Then Return ""
        Return PI_Sime & "　回収方法[" & PI_KaisyuCd & "]" & If(PI_KaisyuNm <> "", " " & PI_KaisyuNm, "")
    End Function

    ''' <summary>
    ''' The collection (payment) date of a closing: PI_AddMon months after the closing date
    ''' PI_SimeYmd, on day PI_Day of that month (99, or a day the month does not have, is its
    ''' last day; 0 keeps the closing date's day). Returns 0 with PO_YoteiYmd, -255 when the
    ''' date is wrong.
    ''' </summary>
    Public Function FK01_CalcYoteiYmd(ByVal PI_SimeYmd As String, ByVal PI_AddMon As Integer, ByVal PI_Day As Integer, ByRef PO_YoteiYmd As String) As Integer
        PO_YoteiYmd = ""
        Try
            Dim dtSime As Date
            If Not TryYmd(PI_SimeYmd, dtSime) Then Return -255
            Dim dtMon As Date = New Date(dtSime.Year, dtSime.Month, 1).AddMonths(PI_AddMon)
            PO_YoteiYmd = YmdLike(DayOfMonth(dtMon, If(PI_Day <= 0, dtSime.Day, PI_Day)), PI_SimeYmd)
            Return 0
        Catch ex As Exception
            Return -255
        End Try
    End Function
#End Region

#Region "販売年度"
    Private Const C_HANB_COLS As String = "SETL_YMD, FROM_YMD, TO_YMD, MON_SIMYMD_1, MON_SIMYMD_2, MON_SIMYMD_3, MON_SIMYMD_4, MON_SIMYMD_5, MON_SIMYMD_6," &
                                          " MON_SIMYMD_7, MON_SIMYMD_8, MON_SIMYMD_9, MON_SIMYMD_10, MON_SIMYMD_11, MON_SIMYMD_12"

    ''' <summary>
    ''' All sales years of the company (C02_HANB_NDO), newest first, into table 0 of PO_Ds.
    ''' Returns 0, 15 when none is registered, -255 on error (PO_ErrMsg).
    ''' </summary>
    Public Function FK01_GetHanbInfoAll(ByRef PO_Ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        Try
            If PO_Ds Is Nothing Then PO_Ds = New DataSet
            Select Case gcnnMain.ExecuteAdapter("SELECT " & C_HANB_COLS & " FROM C02_HANB_NDO WHERE KAISYA_CD = @p0 ORDER BY SETL_YMD DESC", PO_Ds, "", gstrKaiCd)
                Case Com01Def.Com01Err.Ok
                    Return 0
                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "販売年度情報が登録されていません。"
                    Return 15
                Case Else
                    PO_ErrMsg = "販売年度情報の読み込みに失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
                    Return -255
            End Select
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & "FK01" & vbCrLf & "FK01_GetHanbInfoAll"
            Return -255
        End Try
    End Function

    ''' <summary>
    ''' The sales year whose closing date (決算年月日) is PI_SetlYmd. Returns 0 with
    ''' PO_HanbInfo, 15 when it is not registered, -255 on error; both with PO_ErrMsg.
    ''' </summary>
    Public Function FK01_GetHanbInfo(ByVal PI_SetlYmd As String, ByRef PO_HanbInfo As gtypHanbInfo, ByRef PO_ErrMsg As String) As Integer
        PO_ErrMsg = ""
        PO_HanbInfo.Initialize()
        Try
            Dim dtSetl As Date
            If Not TryYmd(PI_SetlYmd, dtSetl) Then
                PO_ErrMsg = "決算年月日が正しくありません。（" & PI_SetlYmd & "）"
                Return -255
            End If
            Dim ds As New DataSet
            Select Case gcnnMain.ExecuteAdapter("SELECT SETL_YMD, FROM_YMD, TO_YMD FROM C02_HANB_NDO WHERE KAISYA_CD = @p0 AND SETL_YMD = @p1",
                                                ds, "", gstrKaiCd, Ymd99(dtSetl))
                Case Com01Def.Com01Err.Ok
                    With ds.Tables(0).Rows(0)
                        PO_HanbInfo.SETL_YMD = NzStr(.Item("SETL_YMD")).Trim
                        PO_HanbInfo.FROM_YMD = NzStr(.Item("FROM_YMD")).Trim
                        PO_HanbInfo.TO_YMD = NzStr(.Item("TO_YMD")).Trim
                    End With
                    Return 0
                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "決算年月日[" & Ymd99(dtSetl) & "]の販売年度情報が登録されていません。"
                    Return 15
                Case Else
                    PO_ErrMsg = "販売年度情報の読み込みに失敗しました。" & vbCrLf & gcnnMain.ErrorMessage
                    Return -255
            End Select
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & "FK01" & vbCrLf & "FK01_GetHanbInfo"
            Return -255
        End Try
    End Function

    ''' <summary>
    ''' The closing date of the sales year (決算年月日, yyyyMMdd) that holds the date PI_Ymd.
    ''' After the newest registered year the following years are continued a year each.
    ''' Returns 0 with PO_SetlYmd, -100 when the date lies before the oldest registered year,
    ''' -255 when the date is wrong, no year is registered or the table cannot be read.
    ''' </summary>
    Public Function FK01_CalcKessanYmd(ByVal PI_Ymd As String, ByRef PO_SetlYmd As String) As Integer
        PO_SetlYmd = ""
        Try
            Dim dtYmd As Date
            If Not TryYmd(PI_Ymd, dtYmd) Then Return -255
            Dim strYmd As String = Ymd99(dtYmd)
            Dim ds As New DataSet
            Dim strErrMsg As String = ""
            If FK01_GetHanbInfoAll(ds, strErrMsg) <> 0 Then Return -255
            Dim rows As DataRowCollection = ds.Tables(0).Rows
            For Each dr As DataRow In rows
                If NzStr(dr("FROM_YMD")).Trim <= strYmd AndAlso strYmd <= NzStr(dr("TO_YMD")).Trim Then
                    PO_SetlYmd = NzStr(dr("SETL_YMD")).Trim
                    Return 0
                End If
            Next
            If strYmd < NzStr(rows(rows.Count - 1)("FROM_YMD")).Trim Then Return -100

            ' Later than every registered year: the years go on with the newest one's closing day.
            Dim dtSetl As Date, dtTo As Date
            If Not TryYmd(NzStr(rows(0)("SETL_YMD")), dtSetl) OrElse Not TryYmd(NzStr(rows(0)("TO_YMD")), dtTo) Then Return -255
            If strYmd <= Ymd99(dtTo) Then Return -100
            Dim blnMonthEnd As Boolean = (dtSetl.Day = Date.DaysInMonth(dtSetl.Year, dtSetl.Month))
            Dim intYears As Integer = 0
            Do
                intYears += 1
                Dim dtNext As Date = NextYearSame(dtSetl, intYears, blnMonthEnd)
                If dtYmd <= NextYearSame(dtTo, intYears, dtTo.Day = Date.DaysInMonth(dtTo.Year, dtTo.Month)) Then
                    PO_SetlYmd = Ymd99(dtNext)
                    Return 0
                End If
            Loop While intYears < 200
            Return -255
        Catch ex As Exception
            Return -255
        End Try
    End Function

    Private Function NextYearSame(ByVal PI_Date As Date, ByVal PI_Years As Integer, ByVal PI_MonthEnd As Boolean) As Date
        Dim dt As Date = PI_Date.AddYears(PI_Years)
        If PI_MonthEnd Then dt = DayOfMonth(dt, 99)
        Return dt
    End Function

    ''' <summary>
    ''' The monthly closing date (月次締日, 集計対象年月) of the date PI_Ymd: the first of the
    ''' sales year's monthly closing dates MON_SIMYMD_1..12 on or after it. Outside the
    ''' registered years the closing day of the nearest year goes on month by month (the
    ''' calendar month end when no year is registered). Returns 0 with PO_MonSimYmd in the form
    ''' of PI_Ymd, -255 when the date is wrong or the table cannot be read.
    ''' </summary>
    Public Function FK01_CalcMonSimYmd(ByVal PI_Ymd As String, ByRef PO_MonSimYmd As String) As Integer
        PO_MonSimYmd = ""
        Try
            Dim dtYmd As Date
            If Not TryYmd(PI_Ymd, dtYmd) Then Return -255
            Dim strYmd As String = Ymd99(dtYmd)
            Dim ds As New DataSet
            Dim strErrMsg As String = ""
            Dim intRtn As Integer = FK01_GetHanbInfoAll(ds, strErrMsg)
            If intRtn < 0 Then Return -255

            Dim intSimeDay As Integer = 99
            If intRtn = 0 Then
                Dim drNear As DataRow = Nothing
                For Each dr As DataRow In ds.Tables(0).Rows
                    If NzStr(dr("FROM_YMD")).Trim <= strYmd AndAlso strYmd <= NzStr(dr("TO_YMD")).Trim Then
                        Dim strBest As String = ""
                        For n As Integer = 1 To 12
                            Dim strSim As String = NzStr(dr("MON_SIMYMD_" & n)).Trim
                            If strSim <> "" AndAlso strSim >= strYmd AndAlso (strBest = "" OrElse strSim < strBest) Then strBest = strSim
                        Next
                        If strBest = "" Then strBest = NzStr(dr("TO_YMD")).Trim
                        Dim dtBest As Date
                        If Not TryYmd(strBest, dtBest) Then Return -255
                        PO_MonSimYmd = YmdLike(dtBest, PI_Ymd)
                        Return 0
                    End If
                    ' Rows come newest first: the last one whose year starts after the date, or the newest.
                    If drNear Is Nothing OrElse NzStr(dr("FROM_YMD")).Trim > strYmd Then drNear = dr
                Next
                Dim dtSim1 As Date
                If drNear IsNot Nothing AndAlso TryYmd(NzStr(drNear("MON_SIMYMD_1")), dtSim1) Then
                    intSimeDay = If(dtSim1.Day = Date.DaysInMonth(dtSim1.Year, dtSim1.Month), 99, dtSim1.Day)
                End If
            End If

            Dim dtSime As Date = DayOfMonth(dtYmd, intSimeDay)
            If dtSime < dtYmd Then dtSime = DayOfMonth(New Date(dtYmd.Year, dtYmd.Month, 1).AddMonths(1), intSimeDay)
            PO_MonSimYmd = YmdLike(dtSime, PI_Ymd)
            Return 0
        Catch ex As Exception
            Return -255
        End Try
    End Function
#End Region

#Region "端数処理"
    ''' <summary>
    ''' Rounds PI_Value to PI_Keta decimals (negative: to tens, hundreds ...) by the rounding of
    ''' amounts PI_HsuFl: Down cuts off, Up rounds away from zero, UpDown rounds half away from
    ''' zero. The two-step kinds (Up_2dan, UpDown_2dan) first round half up one digit further,
    ''' so that a tiny excess from a rate (100 × 1.1 = 110.0000001) does not round up.
    ''' </summary>
    Public Function FK01_RoundDecimal(ByVal PI_Value As Double, ByVal PI_Keta As Integer, ByVal PI_HsuFl As FKDef.genmKngHsuFl) As Decimal
        ' Decimal keeps 15 significant digits of a Double, which also drops its binary noise.
        Return FK01_RoundDecimal(CDec(PI_Value), PI_Keta, PI_HsuFl)
    End Function

    ''' <summary>FK01_RoundDecimal for a Decimal value (no conversion).</summary>
    Public Function FK01_RoundDecimal(ByVal PI_Value As Decimal, ByVal PI_Keta As Integer, ByVal PI_HsuFl As FKDef.genmKngHsuFl) As Decimal
        Dim decVal As Decimal = PI_Value
        Select Case PI_HsuFl
            Case FKDef.genmKngHsuFl.Up_2dan, FKDef.genmKngHsuFl.UpDown_2dan
                decVal = RoundDigits(decVal, PI_Keta + 1, FKDef.genmKngHsuFl.UpDown)
                Return RoundDigits(decVal, PI_Keta, If(PI_HsuFl = FKDef.genmKngHsuFl.Up_2dan, FKDef.genmKngHsuFl.Up, FKDef.genmKngHsuFl.UpDown))
            Case Else
                Return RoundDigits(decVal, PI_Keta, PI_HsuFl)
        End Select
    End Function

    Private Function RoundDigits(ByVal PI_Value As Decimal, ByVal PI_Keta As Integer, ByVal PI_HsuFl As FKDef.genmKngHsuFl) As Decimal
        PI_Keta = Math.Max(-20, Math.Min(PI_Keta, 20))
        Dim decFactor As Decimal = 1D
        For i As Integer = 1 To Math.Abs(PI_Keta)
            decFactor *= 10D
        Next
        Dim decScaled As Decimal = If(PI_Keta >= 0, PI_Value * decFactor, PI_Value / decFactor)
        Select Case PI_HsuFl
            Case FKDef.genmKngHsuFl.Down
                decScaled = Decimal.Truncate(decScaled)
            Case FKDef.genmKngHsuFl.Up
                Dim decInt As Decimal = Decimal.Truncate(decScaled)
                If decInt <> decScaled Then decScaled = decInt + Math.Sign(decScaled)
            Case Else
                decScaled = Math.Round(decScaled, 0, MidpointRounding.AwayFromZero)
        End Select
        Return If(PI_Keta >= 0, decScaled / decFactor, decScaled * decFactor)
    End Function
#End Region

End Module
