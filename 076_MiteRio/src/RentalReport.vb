' Builds a day-by-day availability table for the products that the m_Joken filter selects, over
' the period from KikanFr up to KikanTo. GetData first fills m_kikanList with one entry per day.
' GetTaisyoHinCd then picks the product lines and the quoted code list m_SerchHinCd. GetKasi and
' GetKasiIgai load every relevant movement into two shared DataSets, and SetRentalData turns those
' into m_meiRent rows plus per-day set counts in m_SetHin. Starting stock comes from SetKaisiSur,
' which combines module-level accumulators: SetRentalData fills some of them and the GetKaisi_*
' queries fill the rest, so the calls must run in that order.
Option Strict On
Option Explicit On

Imports System.Text

Module RentalReport
    ''' <summary>
    ''' These table names and SYU_NM tags are matched by exact string equality. They are compared
    ''' against the literals written into the SQL of GetKasi and GetKasiIgai, and against the
    ''' DataTable.Select filters in SetRentalData, so any change here must be repeated in the query
    ''' text or the rows will silently stop matching.
    ''' </summary>
    Public Const C_TABLE_KASI As String = "Kasi"
    Public Const C_TABLE_KASI_IGAI As String = "KasiIgai"
    Public Const C_TABLE_KAISI_ZAN As String = "KaisiZan"
    Public Const C_TABLE_UNIT As String = "DataUnit"
    Public Const C_JYUZAN_KASI As String = "JyuZanKasi"
    Public Const C_URI_KASI As String = "UriKasi"
    Public Const C_URI_HEN As String = "UriHen"
    Public Const C_SYURI As String = "Syuri"
    Public Const C_SYURI_YOYAKU As String = "SyuriYoyaku"
    ''' <summary>
    ''' The trailing spaces are part of the tag. The SyuriSumi branch in GetKasi selects the same
    ''' padded literal, and the Select filters in SetRentalData compare it untrimmed, so both
    ''' strings must stay identical character for character.
    ''' </summary>
    Public Const C_SYURI_SUMI As String = "SyuriSumi    "
    Public Const C_JYUZAN_HAN As String = "JyuZanHan"
    Public Const C_URI_HAN As String = "UriHan"
    Public Const C_HTUZAN As String = "HtuZan"
    Public Const C_SIR_KASI As String = "SirKasi"
    Public Const C_SIR_HEN As String = "SirHen"
    Public Const C_SIR_HAN As String = "SirHan"
    Public Const C_NYUKO As String = "Nyuko"
    Public Const C_SYUKO As String = "Syuko"

    ''' <summary>
    ''' Working DataSets: m_ds_Ks holds the rental-side rows (table Kasi), m_ds_Ig the other
    ''' movements (table KasiIgai), and m_ds_k the per-product opening balances. All three are
    ''' created at the start of GetData and disposed in its Finally, so the loading methods only
    ''' work while GetData is running.
    ''' </summary>
    Private m_ds_Ks As DataSet
    Private m_ds_Ig As DataSet
    Private m_ds_k As DataSet

    ''' <summary>
    ''' m_meiRent is the result, with one OneLine per entry of m_TaisyoHinCd in the same order.
    ''' m_SerchHinCd is a comma-separated list of quoted, escaped product codes that is pasted into
    ''' the IN (...) clauses of GetKasi and GetKasiIgai.
    ''' </summary>
    Public m_meiRent As List(Of OneLine)
    Public m_SerchHinCd As String
    ''' <summary>
    ''' Product lines to report, filled by GetTaisyoHinCd. Each parent is followed by its
    ''' components, and each component carries the parent code in KANSEIHIN_CD.
    ''' </summary>
    Public m_TaisyoHinCd As List(Of TaisyoHin)
    Public m_StartSur As List(Of StartSur)
    ''' <summary>
    ''' m_SetHin gets one entry per component line per day, holding how many complete sets that
    ''' component's availability alone allows. Parent lines and standalone lines add nothing to it.
    ''' </summary>
    Public m_SetHin As List(Of SetHin)

    ''' <summary>
    ''' Per-product accumulators, zeroed at the top of each SetRentalData iteration and combined by
    ''' SetKaisiSur into m_kaisiSur. m_zaikoSur, m_zanJyu and m_zanHtu are filled by the query
    ''' helpers, while the three m_keizoku values are summed by SetRentalData itself before
    ''' SetKaisiSur is called.
    ''' </summary>
    Public m_zaikoSur As Decimal
    Public m_kaisiSur As Decimal
    Public m_keizokuUri As Decimal
    Public m_keizokuSir As Decimal
    Public m_keizokuSyuri As Decimal
    Public m_zanJyu As Decimal
    Public m_zanHtu As Decimal
    ''' <summary>
    ''' Used only when HenYmd is 1, where it is compared as text against stored end dates. An end
    ''' date earlier than this value is blanked, so the row counts as still open.
    ''' </summary>
    Public m_NowYmd As String

    ''' <summary>
    ''' One typKikan per reported day, built by GetData before any query runs. The EIGYO_SUR and
    ''' KASI_SUR lists of each OneLine and the DAY_NO of each SetHin line up with it index for
    ''' index.
    ''' </summary>
    Public m_kikanList As New List(Of typKikan)

    ''' <summary>Joken.SetHin: 全て (0) or セット品・構成品のみ (1).</summary>
    Public Enum ENUM_HIN_SETHIN As Integer
        ''' <summary>
        ''' The Joken fields are plain Integers, and the queries compare them with 0 and 1 directly,
        ''' so these enums only give names to the values.
        ''' </summary>
        HIN_ALL = 0
        SETHIN = 1
    End Enum
    ''' <summary>Joken.HtuData: 発注残を含めない (0) / 含める (1).</summary>
    Public Enum HTU_INCULDE As Integer
        NO = 0
        YES = 1
    End Enum
    ''' <summary>Joken.HenYmd: 本日以降の返却予定日を考慮しない (0) / する (1).</summary>
    Public Enum HENYMD_UM As Integer
        NG = 0
        OK = 1
    End Enum

    ''' <summary>
    ''' Report filter. An empty string switches a text filter off, because every query appends a
    ''' condition only when its field is not empty. KikanFr and KikanTo are compared as text with
    ''' stored dates and with typKikan.Ymd, so they must share that format.
    ''' </summary>
    Public Structure Joken
        Public KikanFr As String
        Public KikanTo As String
        Public HinCd As String
        Public HinBnrCd1 As String
        Public HinBnrCd2 As String
        Public HinBnrCd3 As String
        Public SoukoCd As String
        Public HinNm_Like As String
        Public HinKbn1 As String
        Public HinKbn2 As String
        Public HinKbn3 As String
        Public HinKbn4 As String
        Public HinKbn5 As String
        Public SetHin As Integer
        Public HtuData As Integer
        Public HenYmd As Integer
        ''' <summary>
        ''' Date copies of the period bounds. Only SetKikanFr and SetKikanTo keep them in step with
        ''' the strings; Initialize leaves them alone, and GetData's day loop reads only these Date
        ''' values.
        ''' </summary>
        Public dateKikanFr As Date
        Public dateKikanTo As Date

        '初期化メソッド
        Public Sub Initialize()
            ' Clears every text filter and sets the three flags to 0. That selects all products,
            ' leaves out the purchase-order backlog, and ignores future return dates.
            KikanFr = ""
            KikanTo = ""
            HinCd = ""
            HinBnrCd1 = ""
            HinBnrCd2 = ""
            HinBnrCd3 = ""
            SoukoCd = ""
            HinNm_Like = ""
            HinKbn1 = ""
            HinKbn2 = ""
            HinKbn3 = ""
            HinKbn4 = ""
            HinKbn5 = ""
            SetHin = 0
            HtuData = 0
            HenYmd = 0
        End Sub

        '開始日付セット
        Public Sub SetKikanFr(PI_ymd As String)
            ' Storing the string and the Date together keeps the text used in SQL and the Date
            ' used to build m_kikanList describing the same day. Assigning KikanFr directly would
            ' leave dateKikanFr stale.
            KikanFr = PI_ymd
            dateKikanFr = Com06_ToDate(KikanFr, False)
        End Sub

        '終了日付セット
        Public Sub SetKikanTo(PI_ymd As String)
            KikanTo = PI_ymd
            dateKikanTo = Com06_ToDate(KikanTo, False)
        End Sub
    End Structure

    ''' <summary>
    ''' One report column: the day as a Date and as yyyyMMdd text, its weekday label, and ColSpan.
    ''' ColSpan is a positive day count only on the first column of each month group and -1 on the
    ''' others.
    ''' </summary>
    Public Structure typKikan
        Public Ymd As String
        Public dateYmd As Date
        Public Youbi As String
        Public ColSpan As Long
        Public Sub Initialize(PI_date As Date, Optional PI_ColSpan As Long = -1)
            '年月日
            dateYmd = PI_date
            ' InvariantInfo keeps the digits and the calendar independent of the user's culture,
            ' so this text compares correctly, character by character, with stored date strings in
            ' SetRentalData.
            Ymd = PI_date.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            '曜日
            Select Case (PI_date.DayOfWeek)
                Case DayOfWeek.Monday
                    Youbi = "月"
                Case DayOfWeek.Tuesday
                    Youbi = "火"
                Case DayOfWeek.Wednesday
                    Youbi = "水"
                Case DayOfWeek.Thursday
                    Youbi = "木"
                Case DayOfWeek.Friday
                    Youbi = "金"
                Case DayOfWeek.Saturday
                    Youbi = "土"
                Case DayOfWeek.Sunday
                    Youbi = "日"
            End Select

            '月数(ヘッダーのカラムスパン用)
            ColSpan = PI_ColSpan
        End Sub
    End Structure


    ''' <summary>
    ''' One report row. ERR_FL 1 marks a product whose latest stock-take date is on or after
    ''' KikanFr, and such a row carries only zeros. EIGYO_SUR and KASI_SUR hold one value per
    ''' m_kikanList day.
    ''' </summary>
    Public Structure OneLine
        Public ERR_FL As Integer
        ''' <summary>セット親子区分</summary>
        Public SET_OYAKO_FL As Integer
        ''' <summary>商品コード</summary>
        Public HIN_CD As String
        ''' <summary>品名１</summary>
        Public HIN_NM As String
        ''' <summary>品名２</summary>
        Public HIN_NM2 As String
        Public KOUSEI_SUR As Decimal
        Public START_SUR As Decimal
        Public EIGYO_SUR As List(Of Decimal)
        Public KASI_SUR As List(Of Decimal)

        Public Sub Initialize()
            ERR_FL = 0
            SET_OYAKO_FL = 0
            HIN_CD = ""
            HIN_NM = ""
            HIN_NM2 = ""
            KOUSEI_SUR = 0
            START_SUR = 0
            ' New lists are created here rather than cleared. OneLine is a structure, but its
            ' lists are references, so the copy already added to m_meiRent keeps its own values
            ' only because the next Initialize replaces the lists instead of emptying them.
            EIGYO_SUR = New List(Of Decimal)
            KASI_SUR = New List(Of Decimal)
        End Sub
    End Structure
    Public Structure StartSur
        Public HIN_CD As String
        Public START_SUR As Decimal
        Public Sub Initialize()
            HIN_CD = ""
            START_SUR = 0
        End Sub
    End Structure

    ''' <summary>
    ''' KOUSEI_SUR is 1 for parents, the per-set quantity for components, and 0 for standalone
    ''' products. ST_KAZN_YMD_MAX is looked up only when ZAIKO_YOUHI is nonzero. KANSEIHIN_CD holds
    ''' the parent code on component lines and is empty otherwise.
    ''' </summary>
    Public Structure TaisyoHin
        ''' <summary>セット親子区分</summary>
        Public SET_OYAKO_FL As Integer
        ''' <summary>商品コード</summary>
        Public HIN_CD As String
        ''' <summary>品名１</summary>
        Public HIN_NM As String
        ''' <summary>品名２</summary>
        Public HIN_NM2 As String
        ''' <summary>構成数量</summary>
        Public KOUSEI_SUR As Decimal
        ''' <summary>在庫用法</summary>
        Public ZAIKO_YOUHI As Integer
        Public ST_KAZN_YMD_MAX As String

        Public KANSEIHIN_CD As String

        Public Sub Initialize()
            SET_OYAKO_FL = 0
            HIN_CD = ""
            HIN_NM = ""
            HIN_NM2 = ""
            KOUSEI_SUR = 0
            ZAIKO_YOUHI = 0
            ST_KAZN_YMD_MAX = ""
            KANSEIHIN_CD = ""
        End Sub
    End Structure

    ''' <summary>
    ''' HIN_CD is the parent code and DAY_NO indexes m_kikanList. EIGYO_SUR is a whole number of
    ''' sets, truncated from that component's daily availability.
    ''' </summary>
    Public Structure SetHin
        Public HIN_CD As String
        Public DAY_NO As Integer
        Public EIGYO_SUR As Decimal
        Public Sub Initialize()
            HIN_CD = ""
            DAY_NO = 0
            EIGYO_SUR = 0
        End Sub
    End Structure

    ''' <summary>
    ''' Runs the whole report. Returns 0 on success and -255 otherwise, with PO_ErrMsg holding the
    ''' reason, including a user cancel or an empty product selection. Each step stops the chain as
    ''' soon as it returns a negative value.
    ''' </summary>
    Public Function GetData(ByRef PO_ErrMsg As String) As Integer

        Dim W_result As Integer

        ' -255 remains the result on every early exit, including the no-products path and the
        ' cancel paths. Only the last statement of the Try sets 0.
        GetData = -255

        Try

            PO_ErrMsg = ""

            m_ds_Ks = New DataSet()
            m_ds_Ig = New DataSet()
            m_ds_k = New DataSet()
            m_meiRent = New List(Of OneLine)

            ' The list is cleared rather than recreated because it is created once with the
            ' module, so a second run must start from an empty list.
            m_kikanList.Clear()
            ' m starts at 0, which matches no month, so the first day always opens a month group
            ' and receives a ColSpan.
            Dim m As Integer
            Dim Dday As Date = m_Joken.dateKikanFr
            ' The loop stops when Dday reaches dateKikanTo, so that day gets no column;
            ' dateKikanFr must be on or before dateKikanTo. Example, from the 30th of a 31-day
            ' month to the 3rd of the next month: the 30th gets ColSpan 2, the 31st gets -1, the
            ' 1st gets DateDiff(1st, 3rd) = 2, the 2nd gets -1, and the loop ends.
            Do While Dday <> m_Joken.dateKikanTo
                Dim oneInfo As New typKikan
                If m <> Dday.Month Then
                    '当月末日
                    Dim dateLastDate As Date = New Date(Dday.AddMonths(1).Year, Dday.AddMonths(1).Month, 1).AddDays(-1)
                    If dateLastDate < m_Joken.dateKikanTo Then
                        ' The month ends inside the range, so the span runs to the month's last
                        ' day inclusive, which is why 1 is added.
                        oneInfo.Initialize(Dday, DateDiff(DateInterval.Day, Dday, dateLastDate) + 1)
                    Else
                        ' The range ends in this month. No 1 is added, because the end day itself
                        ' gets no column under the loop condition.
                        oneInfo.Initialize(Dday, DateDiff(DateInterval.Day, Dday, m_Joken.dateKikanTo))
                    End If
                    m = Dday.Month
                Else
                    oneInfo.Initialize(Dday)
                End If
                m_kikanList.Add(oneInfo)
                Dday = Dday.AddDays(1)
            Loop

            ' GetTaisyoHinCd must run first. It fills m_TaisyoHinCd and m_SerchHinCd, and every
            ' later query and SetRentalData depend on both.
            W_result = GetTaisyoHinCd(PO_ErrMsg)
            If W_result < 0 Then
                Exit Function
            End If

            '対象品取得０件
            If W_result = 15 Then
                PO_ErrMsg = "出力対象となる商品がありません"
                Exit Function
            End If

            m_frmSyori.SetBarValue(2, 0, 0)

            ' GetKasi and GetKasiIgai only load rows. Both must finish before SetRentalData, which
            ' reads the two tables they create.
            W_result = GetKasi(PO_ErrMsg)
            If W_result < 0 Then
                Exit Function
            End If

            m_frmSyori.CountUp(0)
            ' DoEvents lets the progress form repaint and register a click, so the CancelClicked
            ' check that follows can stop the run between steps.
            System.Windows.Forms.Application.DoEvents()

            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            W_result = GetKasiIgai(PO_ErrMsg)
            If W_result < 0 Then
                Exit Function
            End If

            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()

            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            ' SetRentalData is the only step that writes m_meiRent and m_SetHin, and it works
            ' entirely from the tables loaded above.
            W_result = SetRentalData(PO_ErrMsg)
            If W_result < 0 Then
                Exit Function
            End If

            m_frmSyori.CountUp(1)
            System.Windows.Forms.Application.DoEvents()

            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            GetData = 0
            Exit Function

        Catch ex As Exception

            ' Frame 0 of a new StackTrace is the method that creates it, so the message names this
            ' module and GetData rather than the callee that failed. The same pattern appears in
            ' every method below.
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally
            ' Disposing here releases the three loaded DataSets on every path, including failures
            ' and cancels. m_meiRent, m_TaisyoHinCd and m_SetHin are separate lists, so they
            ' remain for the caller.
            If m_ds_Ks IsNot Nothing Then
                m_ds_Ks.Dispose()
                m_ds_Ks = Nothing
            End If

            If m_ds_Ig IsNot Nothing Then
                m_ds_Ig.Dispose()
                m_ds_Ig = Nothing
            End If

            If m_ds_k IsNot Nothing Then
                m_ds_k.Dispose()
                m_ds_k = Nothing
            End If
        End Try

    End Function


    ''' <summary>
    ''' Decides which product lines the report contains. Returns 0 on success, 15 when the product
    ''' query finds nothing, and -255 on failure or cancel. Besides m_TaisyoHinCd it builds
    ''' m_SerchHinCd from every code the union returns, so movements are loaded even for codes that
    ''' get no line of their own.
    ''' </summary>
    Public Function GetTaisyoHinCd(ByRef PO_ErrMsg As String) As Integer

        Dim W_sql As New StringBuilder
        Dim W_ERR_Mj As Com01Def.Com01Err
        Dim W_ds_First As DataSet = Nothing
        Dim W_ds_Second As DataSet = Nothing

        GetTaisyoHinCd = -255

        Try

            PO_ErrMsg = ""
            ' Reset first, so a failure leaves an empty code list rather than one left over from
            ' an earlier run.
            m_SerchHinCd = ""

            m_TaisyoHinCd = New List(Of TaisyoHin)
            W_sql.Length = 0

            ' The outer query covers four UNION branches: products matching the filter directly,
            ' components of matching parents, parents of matching components, and every component
            ' of a set that has a matching component. UNION drops rows that are identical across
            ' branches, and ALL_DATA is sorted by code.
            W_sql.AppendLine("SELECT ALL_DATA.SET_OYAKO_FL, ALL_DATA.HIN_CD, ALL_DATA.HIN_NM, ALL_DATA.HIN_NM2, ALL_DATA.ZAIKO_YOUHI ")
            W_sql.AppendLine("FROM ( ")

            W_sql.AppendLine("SELECT DISTINCT M52.SET_OYAKO_FL, M52.HIN_CD, M52.HIN_NM, M52.HIN_NM2, M52.ZAIKO_YOUHI ")
            W_sql.AppendLine(" FROM")
            W_sql.AppendLine("  M52_HIN AS M52 ")
            W_sql.AppendLine(" WHERE")
            ' With SetHin 1, only parents and components (SET_OYAKO_FL nonzero) qualify directly.
            ' Each filter line ends in AND, so the company condition closes the list whichever
            ' filters are present.
            If m_Joken.SetHin = 1 Then
                W_sql.AppendLine(" M52.SET_OYAKO_FL <> 0 AND ")
            End If

            If m_Joken.HinCd <> "" Then
                W_sql.AppendLine(" M52.HIN_CD = '" & SqlEsc(m_Joken.HinCd) & "' AND ")
            End If

            If m_Joken.HinNm_Like <> "" Then
                W_sql.AppendLine("((M52.HIN_NM LIKE '%" & SqlEsc(m_Joken.HinNm_Like) & "%') OR (M52.HIN_NM2 LIKE '%" & SqlEsc(m_Joken.HinNm_Like) & "%')) AND ")
            End If

            If m_Joken.HinBnrCd1 <> "" Then
                W_sql.AppendLine(" M52.HIN_BNR_CD1 = '" & SqlEsc(m_Joken.HinBnrCd1) & "' AND ")
            End If
            If m_Joken.HinBnrCd2 <> "" Then
                W_sql.AppendLine(" M52.HIN_BNR_CD2 = '" & SqlEsc(m_Joken.HinBnrCd2) & "' AND ")
            End If
            If m_Joken.HinBnrCd3 <> "" Then
                W_sql.AppendLine(" M52.HIN_BNR_CD3 = '" & SqlEsc(m_Joken.HinBnrCd3) & "' AND ")
            End If

            If m_Joken.HinKbn1 <> "" Then
                W_sql.AppendLine(" M52.HIN_KBN1 = '" & SqlEsc(m_Joken.HinKbn1) & "' AND ")
            End If
            If m_Joken.HinKbn2 <> "" Then
                W_sql.AppendLine(" M52.HIN_KBN2 = '" & SqlEsc(m_Joken.HinKbn2) & "' AND ")
            End If
            If m_Joken.HinKbn3 <> "" Then
                W_sql.AppendLine(" M52.HIN_KBN3 = '" & SqlEsc(m_Joken.HinKbn3) & "' AND ")
            End If
            If m_Joken.HinKbn4 <> "" Then
                W_sql.AppendLine(" M52.HIN_KBN4 = '" & SqlEsc(m_Joken.HinKbn4) & "' AND ")
            End If
            If m_Joken.HinKbn5 <> "" Then
                W_sql.AppendLine(" M52.HIN_KBN5 = '" & SqlEsc(m_Joken.HinKbn5) & "' AND ")
            End If

            W_sql.AppendLine(" M52.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")

            W_sql.AppendLine(" UNION ")
            'セット子品コード
            W_sql.AppendLine("SELECT DISTINCT 2 AS SET_OYAKO_FL, M60.HIN_CD, M52_S.HIN_NM, M52_S.HIN_NM2, M52_S.ZAIKO_YOUHI ")
            W_sql.AppendLine(" FROM")
            W_sql.AppendLine("  M60_KOUSEI_HIN_B AS M60 ")
            W_sql.AppendLine("  INNER JOIN M52_HIN AS M52_S ON ")
            W_sql.AppendLine("  M52_S.KAISYA_CD = M60.KAISYA_CD AND ")
            W_sql.AppendLine("  M52_S.HIN_CD = M60.HIN_CD ")
            W_sql.AppendLine("  INNER JOIN M52_HIN AS M52 ON ")
            W_sql.AppendLine("  M52.KAISYA_CD = M60.KAISYA_CD AND ")
            W_sql.AppendLine("  M52.HIN_CD = M60.KANSEIHIN_CD AND ")
            W_sql.AppendLine("  M52.SET_OYAKO_FL = 1 AND ")

            If m_Joken.HinCd <> "" Then
                W_sql.AppendLine(" M52.HIN_CD = '" & SqlEsc(m_Joken.HinCd) & "' AND ")
            End If

            If m_Joken.HinNm_Like <> "" Then
                W_sql.AppendLine("((M52.HIN_NM LIKE '%" & SqlEsc(m_Joken.HinNm_Like) & "%') OR (M52.HIN_NM2 LIKE '%" & SqlEsc(m_Joken.HinNm_Like) & "%')) AND ")
            End If

            If m_Joken.HinBnrCd1 <> "" Then
                W_sql.AppendLine(" M52.HIN_BNR_CD1 = '" & SqlEsc(m_Joken.HinBnrCd1) & "' AND ")
            End If
            If m_Joken.HinBnrCd2 <> "" Then
                W_sql.AppendLine(" M52.HIN_BNR_CD2 = '" & SqlEsc(m_Joken.HinBnrCd2) & "' AND ")
            End If
            If m_Joken.HinBnrCd3 <> "" Then
                W_sql.AppendLine(" M52.HIN_BNR_CD3 = '" & SqlEsc(m_Joken.HinBnrCd3) & "' AND ")
            End If

            If m_Joken.HinKbn1 <> "" Then
                W_sql.AppendLine(" M52.HIN_KBN1 = '" & SqlEsc(m_Joken.HinKbn1) & "' AND ")
            End If
            If m_Joken.HinKbn2 <> "" Then
                W_sql.AppendLine(" M52.HIN_KBN2 = '" & SqlEsc(m_Joken.HinKbn2) & "' AND ")
            End If
            If m_Joken.HinKbn3 <> "" Then
                W_sql.AppendLine(" M52.HIN_KBN3 = '" & SqlEsc(m_Joken.HinKbn3) & "' AND ")
            End If
            If m_Joken.HinKbn4 <> "" Then
                W_sql.AppendLine(" M52.HIN_KBN4 = '" & SqlEsc(m_Joken.HinKbn4) & "' AND ")
            End If
            If m_Joken.HinKbn5 <> "" Then
                W_sql.AppendLine(" M52.HIN_KBN5 = '" & SqlEsc(m_Joken.HinKbn5) & "' AND ")
            End If

            W_sql.AppendLine(" M52.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")

            W_sql.AppendLine(" WHERE")
            W_sql.AppendLine(" M60.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")

            W_sql.AppendLine(" UNION ")
            'セット親品コード
            W_sql.AppendLine("SELECT DISTINCT 1 AS SET_OYAKO_FL, M60.KANSEIHIN_CD AS HIN_CD, M52_S.HIN_NM, M52_S.HIN_NM2, M52_S.ZAIKO_YOUHI ")
            W_sql.AppendLine(" FROM")
            W_sql.AppendLine("  M60_KOUSEI_HIN_B AS M60 ")
            W_sql.AppendLine("  INNER JOIN M52_HIN AS M52_S ON ")
            W_sql.AppendLine("  M52_S.KAISYA_CD = M60.KAISYA_CD AND ")
            W_sql.AppendLine("  M52_S.HIN_CD = M60.KANSEIHIN_CD ")
            W_sql.AppendLine("  INNER JOIN M52_HIN AS M52 ON ")
            W_sql.AppendLine("  M52.KAISYA_CD = M60.KAISYA_CD AND ")
            W_sql.AppendLine("  M52.HIN_CD = M60.HIN_CD AND ")
            W_sql.AppendLine("  M52.SET_OYAKO_FL = 2 AND ")

            If m_Joken.HinCd <> "" Then
                W_sql.AppendLine(" M52.HIN_CD = '" & SqlEsc(m_Joken.HinCd) & "' AND ")
            End If

            If m_Joken.HinNm_Like <> "" Then
                W_sql.AppendLine("((M52.HIN_NM LIKE '%" & SqlEsc(m_Joken.HinNm_Like) & "%') OR (M52.HIN_NM2 LIKE '%" & SqlEsc(m_Joken.HinNm_Like) & "%')) AND ")
            End If

            If m_Joken.HinBnrCd1 <> "" Then
                W_sql.AppendLine(" M52.HIN_BNR_CD1 = '" & SqlEsc(m_Joken.HinBnrCd1) & "' AND ")
            End If
            If m_Joken.HinBnrCd2 <> "" Then
                W_sql.AppendLine(" M52.HIN_BNR_CD2 = '" & SqlEsc(m_Joken.HinBnrCd2) & "' AND ")
            End If
            If m_Joken.HinBnrCd3 <> "" Then
                W_sql.AppendLine(" M52.HIN_BNR_CD3 = '" & SqlEsc(m_Joken.HinBnrCd3) & "' AND ")
            End If

            If m_Joken.HinKbn1 <> "" Then
                W_sql.AppendLine(" M52.HIN_KBN1 = '" & SqlEsc(m_Joken.HinKbn1) & "' AND ")
            End If
            If m_Joken.HinKbn2 <> "" Then
                W_sql.AppendLine(" M52.HIN_KBN2 = '" & SqlEsc(m_Joken.HinKbn2) & "' AND ")
            End If
            If m_Joken.HinKbn3 <> "" Then
                W_sql.AppendLine(" M52.HIN_KBN3 = '" & SqlEsc(m_Joken.HinKbn3) & "' AND ")
            End If
            If m_Joken.HinKbn4 <> "" Then
                W_sql.AppendLine(" M52.HIN_KBN4 = '" & SqlEsc(m_Joken.HinKbn4) & "' AND ")
            End If
            If m_Joken.HinKbn5 <> "" Then
                W_sql.AppendLine(" M52.HIN_KBN5 = '" & SqlEsc(m_Joken.HinKbn5) & "' AND ")
            End If

            W_sql.AppendLine(" M52.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")

            W_sql.AppendLine(" WHERE")
            W_sql.AppendLine(" M60.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")

            W_sql.AppendLine(" UNION ")
            'セット親品・子品コード
            W_sql.AppendLine("SELECT DISTINCT 2 AS SET_OYAKO_FL, M60.HIN_CD, M52_S.HIN_NM, M52_S.HIN_NM2, M52_S.ZAIKO_YOUHI ")
            W_sql.AppendLine(" FROM")
            W_sql.AppendLine("  M60_KOUSEI_HIN_B AS M60 ")
            W_sql.AppendLine("  INNER JOIN M52_HIN AS M52_S ON ")
            W_sql.AppendLine("  M52_S.KAISYA_CD = M60.KAISYA_CD AND ")
            W_sql.AppendLine("  M52_S.HIN_CD = M60.HIN_CD ")
            W_sql.AppendLine("  INNER JOIN M60_KOUSEI_HIN_B AS M60_S ON ")
            W_sql.AppendLine("  M60_S.KAISYA_CD = M60.KAISYA_CD AND ")
            W_sql.AppendLine("  M60_S.KANSEIHIN_CD = M60.KANSEIHIN_CD ")
            W_sql.AppendLine("  INNER JOIN M52_HIN AS M52 ON ")
            W_sql.AppendLine("  M52.KAISYA_CD = M60_S.KAISYA_CD AND ")
            W_sql.AppendLine("  M52.HIN_CD = M60_S.HIN_CD AND ")
            W_sql.AppendLine("  M52.SET_OYAKO_FL = 2 AND ")

            If m_Joken.HinCd <> "" Then
                W_sql.AppendLine(" M52.HIN_CD = '" & SqlEsc(m_Joken.HinCd) & "' AND ")
            End If

            If m_Joken.HinNm_Like <> "" Then
                W_sql.AppendLine("((M52.HIN_NM LIKE '%" & SqlEsc(m_Joken.HinNm_Like) & "%') OR (M52.HIN_NM2 LIKE '%" & SqlEsc(m_Joken.HinNm_Like) & "%')) AND ")
            End If

            If m_Joken.HinBnrCd1 <> "" Then
                W_sql.AppendLine(" M52.HIN_BNR_CD1 = '" & SqlEsc(m_Joken.HinBnrCd1) & "' AND ")
            End If
            If m_Joken.HinBnrCd2 <> "" Then
                W_sql.AppendLine(" M52.HIN_BNR_CD2 = '" & SqlEsc(m_Joken.HinBnrCd2) & "' AND ")
            End If
            If m_Joken.HinBnrCd3 <> "" Then
                W_sql.AppendLine(" M52.HIN_BNR_CD3 = '" & SqlEsc(m_Joken.HinBnrCd3) & "' AND ")
            End If

            If m_Joken.HinKbn1 <> "" Then
                W_sql.AppendLine(" M52.HIN_KBN1 = '" & SqlEsc(m_Joken.HinKbn1) & "' AND ")
            End If
            If m_Joken.HinKbn2 <> "" Then
                W_sql.AppendLine(" M52.HIN_KBN2 = '" & SqlEsc(m_Joken.HinKbn2) & "' AND ")
            End If
            If m_Joken.HinKbn3 <> "" Then
                W_sql.AppendLine(" M52.HIN_KBN3 = '" & SqlEsc(m_Joken.HinKbn3) & "' AND ")
            End If
            If m_Joken.HinKbn4 <> "" Then
                W_sql.AppendLine(" M52.HIN_KBN4 = '" & SqlEsc(m_Joken.HinKbn4) & "' AND ")
            End If
            If m_Joken.HinKbn5 <> "" Then
                W_sql.AppendLine(" M52.HIN_KBN5 = '" & SqlEsc(m_Joken.HinKbn5) & "' AND ")
            End If

            W_sql.AppendLine(" M52.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")

            W_sql.AppendLine(" WHERE")
            W_sql.AppendLine(" M60.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")


            W_sql.AppendLine(") AS ALL_DATA ")
            W_sql.AppendLine("ORDER BY ALL_DATA.HIN_CD ASC ")

            W_ds_First = New DataSet

            ' Com01Err.Inv is taken as no rows and reported as 15. Any other result that is not Ok
            ' counts as a read failure.
            W_ERR_Mj = gcnnMain.ExecuteAdapter(W_sql.ToString, W_ds_First, "")
            If W_ERR_Mj <> Com01Def.Com01Err.Ok Then
                If W_ERR_Mj = Com01Def.Com01Err.Inv Then
                    GetTaisyoHinCd = 15
                    Exit Function
                End If

                PO_ErrMsg = "商品、セット品マスタの読み込みに失敗しました。"

                Exit Function
            End If
            m_frmSyori.SetBarValue(W_ds_First.Tables(0).Rows.Count - 1, 0, 0)
            Dim W_aLine As New TaisyoHin()
            W_aLine.Initialize()
            For L = 0 To W_ds_First.Tables(0).Rows.Count - 1
                ' Every returned code goes into the IN list, quoted and escaped, including codes
                ' that add no line below. For example, codes A and B give 'A','B'.
                If L = 0 Then
                    m_SerchHinCd = "'" & SqlEsc(W_ds_First.Tables(0).Rows(L).Item("HIN_CD").ToString.Trim) & "'"
                Else
                    m_SerchHinCd &= ",'" & SqlEsc(W_ds_First.Tables(0).Rows(L).Item("HIN_CD").ToString.Trim) & "'"
                End If
                ' Flag 0 rows, and a component whose code is exactly the requested HinCd, become
                ' standalone lines, but only when SetHin is 0. Other flag 2 rows add no line here;
                ' they are added under their parent by the second query.
                If CInt(W_ds_First.Tables(0).Rows(L).Item("SET_OYAKO_FL")) = 0 _
                    Or (CInt(W_ds_First.Tables(0).Rows(L).Item("SET_OYAKO_FL")) = 2 And W_ds_First.Tables(0).Rows(L).Item("HIN_CD").ToString.Trim = m_Joken.HinCd) Then
                    If m_Joken.SetHin = 0 Then
                        ' The standalone line is stored with flag 0 and no parent code, even when
                        ' the row arrived as a component, so it never feeds m_SetHin.
                        W_aLine.SET_OYAKO_FL = 0
                        W_aLine.HIN_CD = W_ds_First.Tables(0).Rows(L).Item("HIN_CD").ToString.Trim()
                        W_aLine.HIN_NM = W_ds_First.Tables(0).Rows(L).Item("HIN_NM").ToString.Trim()
                        W_aLine.HIN_NM2 = W_ds_First.Tables(0).Rows(L).Item("HIN_NM2").ToString.Trim()
                        W_aLine.KOUSEI_SUR = 0
                        W_aLine.ZAIKO_YOUHI = CInt(W_ds_First.Tables(0).Rows(L).Item("ZAIKO_YOUHI"))
                        W_aLine.KANSEIHIN_CD = ""
                        ' The stock-take date is looked up only for stock-managed products
                        ' (ZAIKO_YOUHI nonzero). AndAlso skips the call otherwise, and a failed
                        ' lookup ends the method with -255 and its message.
                        If W_aLine.ZAIKO_YOUHI <> 0 AndAlso GetMaxStKaznYmd(W_aLine.HIN_CD, W_aLine.ST_KAZN_YMD_MAX, PO_ErrMsg) <> 0 Then
                            Exit Function
                        End If

                        m_TaisyoHinCd.Add(W_aLine)
                        ' Initialize clears every field, including ST_KAZN_YMD_MAX, so the next
                        ' line starts without this product's latest stock-take date.
                        W_aLine.Initialize()
                    End If

                ElseIf CInt(W_ds_First.Tables(0).Rows(L).Item("SET_OYAKO_FL")) = 1 Then
                    '親
                    W_aLine.SET_OYAKO_FL = 1
                    ' The parent line gets KOUSEI_SUR 1 and no stock-take date, so SetRentalData
                    ' never marks a parent with ERR_FL.
                    W_aLine.HIN_CD = W_ds_First.Tables(0).Rows(L).Item("HIN_CD").ToString.Trim()
                    W_aLine.HIN_NM = W_ds_First.Tables(0).Rows(L).Item("HIN_NM").ToString.Trim()
                    W_aLine.HIN_NM2 = W_ds_First.Tables(0).Rows(L).Item("HIN_NM2").ToString.Trim()
                    W_aLine.ZAIKO_YOUHI = CInt(W_ds_First.Tables(0).Rows(L).Item("ZAIKO_YOUHI"))
                    W_aLine.KOUSEI_SUR = 1
                    W_aLine.ST_KAZN_YMD_MAX = ""
                    W_aLine.KANSEIHIN_CD = ""

                    m_TaisyoHinCd.Add(W_aLine)
                    W_aLine.Initialize()
                    '子
                    W_sql.Length = 0

                    ' The second query reads this parent's components in LINE_NO order, so they
                    ' follow the parent in the report in the order the set defines them.
                    W_sql.AppendLine("SELECT M60.HIN_CD, M60.KOUSEI_SUR, M52.HIN_NM, M52.HIN_NM2, M52.ZAIKO_YOUHI, M60.KANSEIHIN_CD ")
                    W_sql.AppendLine(" FROM")
                    W_sql.AppendLine("  M60_KOUSEI_HIN_B AS M60 ")
                    W_sql.AppendLine("  INNER JOIN M52_HIN AS M52 ON ")
                    W_sql.AppendLine("  M52.HIN_CD = M60.HIN_CD AND M52.KAISYA_CD = M60.KAISYA_CD ")
                    W_sql.AppendLine(" WHERE")
                    W_sql.AppendLine(" M60.KANSEIHIN_CD = '" & SqlEsc(W_ds_First.Tables(0).Rows(L).Item("HIN_CD").ToString.Trim()) & "' AND ")
                    W_sql.AppendLine(" M60.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")

                    W_sql.AppendLine("ORDER BY M60.LINE_NO ASC ")

                    W_ds_Second = New DataSet
                    W_ERR_Mj = gcnnMain.ExecuteAdapter(W_sql.ToString, W_ds_Second, "")
                    ' Inv means the parent has no component rows, and the loop below then runs
                    ' zero times.
                    Select Case (W_ERR_Mj)
                        Case Com01Def.Com01Err.Ok
                            'Ok

                        Case Com01Def.Com01Err.Inv
                            'なし

                        Case Else
                            PO_ErrMsg = "セット品マスタの読み込みに失敗しました。"
                            Exit Function
                    End Select
                    ' Each component line carries its per-set quantity and the parent code. A
                    ' component used in two sets gets one line under each parent.
                    For L2 = 0 To W_ds_Second.Tables(0).Rows.Count - 1
                        W_aLine.SET_OYAKO_FL = 2
                        W_aLine.HIN_CD = W_ds_Second.Tables(0).Rows(L2).Item("HIN_CD").ToString.Trim()
                        W_aLine.HIN_NM = W_ds_Second.Tables(0).Rows(L2).Item("HIN_NM").ToString.Trim()
                        W_aLine.HIN_NM2 = W_ds_Second.Tables(0).Rows(L2).Item("HIN_NM2").ToString.Trim()
                        W_aLine.KOUSEI_SUR = CDec(W_ds_Second.Tables(0).Rows(L2).Item("KOUSEI_SUR"))
                        W_aLine.ZAIKO_YOUHI = CInt(W_ds_Second.Tables(0).Rows(L2).Item("ZAIKO_YOUHI"))
                        ' KANSEIHIN_CD is what later routes this component's daily availability
                        ' into m_SetHin under the parent code.
                        W_aLine.KANSEIHIN_CD = W_ds_Second.Tables(0).Rows(L2).Item("KANSEIHIN_CD").ToString.Trim()
                        If W_aLine.ZAIKO_YOUHI <> 0 AndAlso GetMaxStKaznYmd(W_aLine.HIN_CD, W_aLine.ST_KAZN_YMD_MAX, PO_ErrMsg) <> 0 Then
                            Exit Function
                        End If

                        m_TaisyoHinCd.Add(W_aLine)
                        W_aLine.Initialize()

                    Next L2
                End If
                m_frmSyori.CountUp(0)
                System.Windows.Forms.Application.DoEvents()

                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            Next L
            GetTaisyoHinCd = 0
            Exit Function

        Catch ex As Exception

            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally
            Try
                If W_ds_First IsNot Nothing Then
                    W_ds_First.Dispose()

                End If
                If W_ds_Second IsNot Nothing Then
                    W_ds_Second.Dispose()
                End If
            Catch ex As Exception
            End Try

        End Try

    End Function

    ''' <summary>
    ''' Loads every rental-side movement for the codes in m_SerchHinCd into m_ds_Ks table Kasi with
    ''' one UNION ALL query. Each branch yields the same columns: a SYU_NM tag equal to a module
    ''' constant, the code, a start date HAIT_YMD, an end date END_YMD where '' means still open,
    ''' the item category, and the quantity. Only category classification 101 is taken, the value
    ''' GetKasiIgai excludes. Returns 0 or -255.
    ''' </summary>
    Public Function GetKasi(ByRef PO_ErrMsg As String) As Integer

        Dim W_sql As New StringBuilder
        GetKasi = -255

        Try

            PO_ErrMsg = ""

            W_sql.Length = 0
            W_sql.AppendLine("SELECT DATA_ALL.* FROM (")
            '②受注残
            W_sql.AppendLine(" SELECT * FROM ")

            W_sql.AppendLine(" ( SELECT ")
            W_sql.AppendLine(" 'JyuZanKasi' AS SYU_NM, ")
            W_sql.AppendLine(" RTRIM(B.HIN_CD) AS HIN_CD, ")
            W_sql.AppendLine(" H.HAIT_YMD, ")
            ' With HenYmd 0 every order stays open-ended. With HenYmd 1 the planned end date is
            ' kept unless it is before m_NowYmd, in which case it is blanked and the row counts as
            ' open.
            If m_Joken.HenYmd = 0 Then
                W_sql.AppendLine(" '' AS END_YMD, ")
            Else
                W_sql.AppendLine(" CASE WHEN H.END_YMD < '" & SqlEsc(m_NowYmd) & "' THEN '' ELSE H.END_YMD END AS END_YMD, ")
            End If
            W_sql.AppendLine(" B.HIN_SYU_CD, ")
            W_sql.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & CStr(0) & ") AS HIN_SYU_BNR, ")
            ' The remaining order quantity is the ordered quantity minus the summed shipped
            ' quantity, where no shipments count as 0.
            W_sql.AppendLine(" (B.SUR - IsNull(SYUKKA.URI_SUR,0)) AS SUR ")
            W_sql.AppendLine("FROM ")
            W_sql.AppendLine("  D06_JYU_HD AS H ")
            W_sql.AppendLine(" INNER JOIN D07_JYU_BD AS B ON ")
            W_sql.AppendLine("  B.JDATA_NO = H.JDATA_NO AND B.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            W_sql.AppendLine("  B.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine(" LEFT JOIN (")
            W_sql.AppendLine("  SELECT JDATA_NO, JMEI_SEQ, SUM(URI_SUR) AS URI_SUR FROM D08_JYU_SYUKKA WHERE KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine("  GROUP BY JDATA_NO, JMEI_SEQ")
            W_sql.AppendLine("  ) AS SYUKKA ON ")
            W_sql.AppendLine("  SYUKKA.JDATA_NO = B.JDATA_NO AND SYUKKA.JMEI_SEQ = B.JMEI_SEQ ")
            W_sql.AppendLine("WHERE ")
            W_sql.AppendLine(" B.SYUKKA_FL <> " & CStr(1) & " AND ")
            W_sql.AppendLine(" (B.DENKU_CD = '410' OR ")
            W_sql.AppendLine("  B.DENKU_CD = '420' OR ")
            W_sql.AppendLine("  B.DENKU_CD = '491') AND ")
            ' The IN list comes from GetTaisyoHinCd. If that list were empty the clause would be
            ' malformed, and GetData avoids this case by stopping on result 15 first.
            W_sql.AppendLine(" B.HIN_CD IN (" & m_SerchHinCd & ") AND ")
            If m_Joken.SoukoCd <> "" Then
                W_sql.AppendLine("  B.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND ")
            End If
            W_sql.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & CStr(0) & ") = " & CStr(101) & " AND ")
            W_sql.AppendLine(" H.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine(" ) AS DATA ")


            W_sql.AppendLine(" WHERE  ")
            ' This date window is shared by most branches. A row with an end date is kept if it
            ' starts on or before KikanFr, or starts inside the period and ends on or after
            ' KikanFr. An open row is kept if it starts on or before KikanTo. Example, for a
            ' period from the 10th to the 20th: a row from the 15th to the 25th passes, and a row
            ' starting on the 21st does not.
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanFr) & "' AND DATA.END_YMD < '" & SqlEsc(m_Joken.KikanFr) & "') OR ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanFr) & "' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "') OR ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanFr) & "' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.END_YMD AND '" & SqlEsc(m_Joken.KikanTo) & "' < DATA.END_YMD) OR ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND  DATA.HAIT_YMD < '" & SqlEsc(m_Joken.KikanFr) & "') OR ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "') OR ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.END_YMD AND '" & SqlEsc(m_Joken.KikanTo) & "' < DATA.END_YMD) OR ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "')  ")

            W_sql.AppendLine(" UNION ALL ")


            ''③売上貸出
            W_sql.AppendLine(" SELECT * FROM ")

            W_sql.AppendLine(" ( SELECT ")
            W_sql.AppendLine(" 'UriKasi' AS SYU_NM, ")
            W_sql.AppendLine(" RTRIM(B.HIN_CD) AS HIN_CD, ")
            W_sql.AppendLine(" H.HAIT_YMD AS HAIT_YMD, ")
            If m_Joken.HenYmd = 0 Then
                W_sql.AppendLine(" '' AS END_YMD, ")
            Else
                W_sql.AppendLine(" CASE WHEN H.END_YMD < '" & SqlEsc(m_NowYmd) & "' THEN '' ELSE H.END_YMD END AS END_YMD, ")
            End If
            W_sql.AppendLine(" B.HIN_SYU_CD, ")
            W_sql.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & CStr(0) & ") AS HIN_SYU_BNR, ")
            ' The outstanding rental quantity is the quantity lent minus the total returned. The
            ' WHERE keeps only lines with something still out.
            W_sql.AppendLine(" (B.SUR - IsNull(HENK.HENK_SUR,0)) AS SUR ")
            W_sql.AppendLine("FROM ")
            W_sql.AppendLine("  D11_URI_HD AS H ")
            W_sql.AppendLine(" INNER JOIN D12_URI_BD AS B ON ")
            W_sql.AppendLine("  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine(" LEFT JOIN D06_JYU_HD AS D06 ON ")
            W_sql.AppendLine("  D06.JDATA_NO = B.JDATA_NO AND D06.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            W_sql.AppendLine("  B.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine(" LEFT JOIN (")
            W_sql.AppendLine("  SELECT DATA_NO, MEI_SEQ, SUM(HENK_SUR) AS HENK_SUR FROM D13_URI_HENKYAK ")
            W_sql.AppendLine("  WHERE KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine("  GROUP BY DATA_NO, MEI_SEQ")
            W_sql.AppendLine("  ) AS HENK ON ")
            W_sql.AppendLine("  HENK.DATA_NO = B.DATA_NO AND HENK.MEI_SEQ = B.MEI_SEQ ")
            W_sql.AppendLine("WHERE ")
            W_sql.AppendLine(" (B.SUR - IsNull(HENK.HENK_SUR,0)) > 0 AND ")
            W_sql.AppendLine(" (B.DENKU_CD = '510' OR ")
            W_sql.AppendLine("  B.DENKU_CD = '520' OR ")
            W_sql.AppendLine("  B.DENKU_CD = '591') AND ")
            W_sql.AppendLine(" B.HIN_CD IN (" & m_SerchHinCd & ") AND ")
            If m_Joken.SoukoCd <> "" Then
                W_sql.AppendLine("  B.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND ")
            End If
            W_sql.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & CStr(0) & ") = " & CStr(101) & " AND ")
            W_sql.AppendLine(" H.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine(" ) AS DATA ")

            W_sql.AppendLine(" WHERE ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanFr) & "' AND DATA.END_YMD < '" & SqlEsc(m_Joken.KikanFr) & "') OR ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanFr) & "' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "') OR ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanFr) & "' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.END_YMD AND '" & SqlEsc(m_Joken.KikanTo) & "' < DATA.END_YMD) OR ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND  DATA.HAIT_YMD < '" & SqlEsc(m_Joken.KikanFr) & "') OR ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "') OR ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.END_YMD AND '" & SqlEsc(m_Joken.KikanTo) & "' < DATA.END_YMD) OR ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "')  ")

            W_sql.AppendLine(" UNION ALL ")

            ''④売上返済　
            W_sql.AppendLine(" SELECT * FROM ")

            W_sql.AppendLine(" ( SELECT ")
            W_sql.AppendLine(" 'UriHen' AS SYU_NM, ")
            W_sql.AppendLine(" RTRIM(B.HIN_CD) AS HIN_CD, ")
            W_sql.AppendLine(" H.HAIT_YMD AS HAIT_YMD, ")
            ' Return branch: END_YMD is the latest return date and SUR the total returned, so the
            ' row is never open-ended.
            W_sql.AppendLine(" ISNULL(HENK.HENK_YMD,'') AS END_YMD, ")
            W_sql.AppendLine(" B.HIN_SYU_CD, ")
            W_sql.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & CStr(0) & ") AS HIN_SYU_BNR, ")
            W_sql.AppendLine(" IsNull(HENK.HENK_SUR,0) AS SUR ")
            W_sql.AppendLine("FROM ")
            W_sql.AppendLine("  D11_URI_HD AS H ")
            W_sql.AppendLine(" INNER JOIN D12_URI_BD AS B ON ")
            W_sql.AppendLine("  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine(" LEFT JOIN D06_JYU_HD AS D06 ON ")
            W_sql.AppendLine("  D06.JDATA_NO = B.JDATA_NO AND D06.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            W_sql.AppendLine("  B.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine(" LEFT JOIN (")
            W_sql.AppendLine("  SELECT DATA_NO, MEI_SEQ, SUM(HENK_SUR) AS HENK_SUR, MAX(HENK_YMD) AS HENK_YMD FROM D13_URI_HENKYAK ")
            W_sql.AppendLine("  WHERE KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine("  GROUP BY DATA_NO, MEI_SEQ")
            W_sql.AppendLine("  ) AS HENK ON ")
            W_sql.AppendLine("  HENK.DATA_NO = B.DATA_NO AND HENK.MEI_SEQ = B.MEI_SEQ ")
            W_sql.AppendLine("WHERE ")
            W_sql.AppendLine(" IsNull(HENK.HENK_SUR,0) > 0 AND ")
            W_sql.AppendLine(" (B.DENKU_CD = '510' OR ")
            W_sql.AppendLine("  B.DENKU_CD = '520' OR ")
            W_sql.AppendLine("  B.DENKU_CD = '591') AND ")
            W_sql.AppendLine(" B.HIN_CD IN (" & m_SerchHinCd & ") AND ")
            If m_Joken.SoukoCd <> "" Then
                W_sql.AppendLine("  B.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND ")
            End If
            W_sql.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & CStr(0) & ") = " & CStr(101) & " AND ")
            W_sql.AppendLine(" H.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine(" ) AS DATA ")

            W_sql.AppendLine(" WHERE ")
            ' Only dated clauses apply here, so a return row needs an end date on or after KikanFr
            ' and a start on or before KikanTo.
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanFr) & "' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "') OR ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanFr) & "' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.END_YMD AND '" & SqlEsc(m_Joken.KikanTo) & "' < DATA.END_YMD) OR ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "') OR ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.END_YMD AND '" & SqlEsc(m_Joken.KikanTo) & "' < DATA.END_YMD) ")
            W_sql.AppendLine(" UNION ALL ")
            ''⑤修理予約　
            W_sql.AppendLine(" SELECT * FROM ")

            W_sql.AppendLine(" ( SELECT ")
            W_sql.AppendLine(" 'SyuriYoyaku' AS SYU_NM, ")
            ' Repair rows come straight from D61_SYURI and are split by SYURI_STATE: '0' here, '1'
            ' or '2' in the next branch, and '10' in the one after. They have no item-category
            ' join and their category is fixed at 0.
            W_sql.AppendLine(" H.HIN_CD AS HIN_CD, ")
            W_sql.AppendLine(" H.START_YMD AS HAIT_YMD, ")
            If m_Joken.HenYmd = 0 Then
                W_sql.AppendLine(" '' END_YMD, ")
            Else
                W_sql.AppendLine(" CASE WHEN H.END_YMD < '" & SqlEsc(m_NowYmd) & "' THEN '' ELSE H.END_YMD END AS END_YMD, ")
            End If
            W_sql.AppendLine(" '' AS HIN_SYU_CD, ")
            W_sql.AppendLine(" " & CStr(0) & " AS HIN_SYU_BNR, ")
            W_sql.AppendLine(" H.SUR AS SUR ")
            W_sql.AppendLine("FROM ")
            W_sql.AppendLine(" D61_SYURI AS H ")
            W_sql.AppendLine("WHERE ")
            W_sql.AppendLine(" H.HIN_CD IN (" & m_SerchHinCd & ") AND ")
            W_sql.AppendLine(" H.SYURI_STATE = '" & CStr(0) & "' AND ")
            If m_Joken.SoukoCd <> "" Then
                W_sql.AppendLine(" H.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND ")
            End If
            W_sql.AppendLine(" H.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine(" ) AS DATA ")

            W_sql.AppendLine(" WHERE ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanFr) & "' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "') OR ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanFr) & "' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.END_YMD AND '" & SqlEsc(m_Joken.KikanTo) & "' < DATA.END_YMD) OR ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND  DATA.HAIT_YMD < '" & SqlEsc(m_Joken.KikanFr) & "') OR ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "') OR ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.END_YMD AND '" & SqlEsc(m_Joken.KikanTo) & "' < DATA.END_YMD) OR ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "')  ")

            W_sql.AppendLine(" UNION ALL ")


            ''⑥修理中
            W_sql.AppendLine(" SELECT * FROM ")

            W_sql.AppendLine(" ( SELECT ")
            W_sql.AppendLine(" 'Syuri' AS SYU_NM, ")
            W_sql.AppendLine(" H.HIN_CD AS HIN_CD, ")
            W_sql.AppendLine(" H.START_YMD AS HAIT_YMD, ")
            If m_Joken.HenYmd = 0 Then
                W_sql.AppendLine(" '' AS END_YMD, ")
            Else
                W_sql.AppendLine(" CASE WHEN H.END_YMD < '" & SqlEsc(m_NowYmd) & "' THEN '' ELSE H.END_YMD END AS END_YMD, ")
            End If
            W_sql.AppendLine(" '' AS HIN_SYU_CD, ")
            W_sql.AppendLine(" " & CStr(0) & " AS HIN_SYU_BNR, ")
            W_sql.AppendLine(" H.SUR AS SUR ")
            W_sql.AppendLine("FROM ")
            W_sql.AppendLine(" D61_SYURI AS H ")
            W_sql.AppendLine("WHERE ")
            W_sql.AppendLine(" H.HIN_CD IN (" & m_SerchHinCd & ") AND ")
            W_sql.AppendLine("(H.SYURI_STATE = '" & CStr(1) & "' OR H.SYURI_STATE = '" & CStr(2) & "') AND ")
            If m_Joken.SoukoCd <> "" Then
                W_sql.AppendLine(" H.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND ")
            End If
            W_sql.AppendLine(" H.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine(" ) AS DATA ")

            W_sql.AppendLine(" WHERE ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanFr) & "' AND DATA.END_YMD < '" & SqlEsc(m_Joken.KikanFr) & "') OR ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanFr) & "' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "') OR ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanFr) & "' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.END_YMD AND '" & SqlEsc(m_Joken.KikanTo) & "' < DATA.END_YMD) OR ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND  DATA.HAIT_YMD < '" & SqlEsc(m_Joken.KikanFr) & "') OR ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "') OR ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.END_YMD AND '" & SqlEsc(m_Joken.KikanTo) & "' < DATA.END_YMD) OR ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "')  ")

            W_sql.AppendLine(" UNION ALL ")

            ''⑦修理済
            W_sql.AppendLine(" SELECT * FROM ")

            W_sql.AppendLine(" ( SELECT ")
            W_sql.AppendLine(" 'SyuriSumi    ' AS SYU_NM, ")
            W_sql.AppendLine(" H.HIN_CD AS HIN_CD, ")
            W_sql.AppendLine(" H.START_YMD AS HAIT_YMD, ")
            If m_Joken.HenYmd = 0 Then
                ' Both HenYmd cases use the same expression, so a completed repair always keeps
                ' its recorded end date and needs it on or after KikanFr to pass the window.
                W_sql.AppendLine(" H.END_YMD AS END_YMD, ")
            Else
                W_sql.AppendLine(" H.END_YMD AS END_YMD, ")
            End If
            W_sql.AppendLine(" '' AS HIN_SYU_CD, ")
            W_sql.AppendLine(" " & CStr(0) & " AS HIN_SYU_BNR, ")
            W_sql.AppendLine(" H.SUR AS SUR ")
            W_sql.AppendLine("FROM ")
            W_sql.AppendLine(" D61_SYURI AS H ")
            W_sql.AppendLine("WHERE ")
            W_sql.AppendLine(" H.HIN_CD IN (" & m_SerchHinCd & ") AND ")
            W_sql.AppendLine(" H.SYURI_STATE = '" & CStr(10) & "' AND ")
            If m_Joken.SoukoCd <> "" Then
                W_sql.AppendLine(" H.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND ")
            End If
            W_sql.AppendLine(" H.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine(" ) AS DATA ")

            W_sql.AppendLine(" WHERE ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanFr) & "' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "') OR ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanFr) & "' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.END_YMD AND '" & SqlEsc(m_Joken.KikanTo) & "' < DATA.END_YMD) OR ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "') OR ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.END_YMD AND '" & SqlEsc(m_Joken.KikanTo) & "' < DATA.END_YMD) ")

            W_sql.AppendLine(" ) AS DATA_ALL ")
            ' The Select calls in SetRentalData sort again with this same key, so this order only
            ' affects how the table is filled.
            W_sql.AppendLine("ORDER BY DATA_ALL.HIN_CD, DATA_ALL.HAIT_YMD ASC, DATA_ALL.END_YMD ASC ")


            ' Rows land in m_ds_Ks under the name Kasi, which SetRentalData looks up through
            ' C_TABLE_KASI.
            If gcnnMain.ExecuteAdapter(W_sql.ToString, m_ds_Ks, C_TABLE_KASI) < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "貸出用データの読み込みに失敗しました"
                Exit Function
            End If

            GetKasi = 0

        Catch ex As Exception

            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        End Try

    End Function

    ''' <summary>
    ''' Loads the other movements into m_ds_Ig table KasiIgai with the same columns as GetKasi.
    ''' These are sales, orders, purchases, stock moves and the optional purchase backlog with a
    ''' category other than 101, plus category-101 purchases and their returns. The sign carries the
    ''' direction: sales and outbound rows are negated and the rest stay positive, so SetRentalData
    ''' only sums SUR. Returns 0 or -255.
    ''' </summary>
    Public Function GetKasiIgai(ByRef PO_ErrMsg As String) As Integer

        Dim W_sql As New StringBuilder
        GetKasiIgai = -255

        Try

            PO_ErrMsg = ""

            W_sql.Length = 0
            W_sql.AppendLine("SELECT DATA_ALL.* FROM ")
            W_sql.AppendLine("( SELECT * FROM ")
            ''①受注販売残
            W_sql.AppendLine(" ( SELECT ")
            W_sql.AppendLine(" 'JyuZanHan' AS SYU_NM, ")
            W_sql.AppendLine(" RTRIM(B.HIN_CD) AS HIN_CD, ")
            W_sql.AppendLine(" H.HAIT_YMD, ")
            W_sql.AppendLine("'' AS END_YMD, ")
            W_sql.AppendLine(" B.HIN_SYU_CD, ")
            W_sql.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & CStr(0) & ") AS HIN_SYU_BNR, ")
            ' The open sales-order quantity is negated so that it lowers availability from its
            ' order date onward.
            W_sql.AppendLine(" (B.SUR - IsNull(SYUKKA.URI_SUR,0)) * (-1) AS SUR ")
            W_sql.AppendLine("FROM ")
            W_sql.AppendLine("  D06_JYU_HD AS H ")
            W_sql.AppendLine(" INNER JOIN D07_JYU_BD AS B ON ")
            W_sql.AppendLine("  B.JDATA_NO = H.JDATA_NO AND B.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine(" LEFT JOIN (")
            W_sql.AppendLine("  SELECT JDATA_NO, JMEI_SEQ, SUM(URI_SUR) AS URI_SUR FROM D08_JYU_SYUKKA WHERE KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine("  GROUP BY JDATA_NO, JMEI_SEQ")
            W_sql.AppendLine("  ) AS SYUKKA ON ")
            W_sql.AppendLine("  SYUKKA.JDATA_NO = B.JDATA_NO AND SYUKKA.JMEI_SEQ = B.JMEI_SEQ ")
            W_sql.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            W_sql.AppendLine("  B.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine("WHERE ")
            W_sql.AppendLine(" B.SYUKKA_FL <> " & CStr(1) & " AND ")
            W_sql.AppendLine(" (B.DENKU_CD = '410' OR ")
            W_sql.AppendLine("  B.DENKU_CD = '420' OR ")
            W_sql.AppendLine("  B.DENKU_CD = '491') AND ")
            W_sql.AppendLine(" B.HIN_CD IN (" & m_SerchHinCd & ") AND ")
            If m_Joken.SoukoCd <> "" Then
                W_sql.AppendLine("  B.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND ")
            End If
            W_sql.AppendLine("  ISNULL(HNS.HIN_SYU_BNR," & CStr(0) & ") <> " & CStr(101) & " AND ")
            W_sql.AppendLine(" H.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine(" ) AS DATA ")

            W_sql.AppendLine(" WHERE  ")
            ' These rows have a blank END_YMD, so they are kept only when they start inside the
            ' period and then count on every day from HAIT_YMD onward.
            W_sql.AppendLine(" '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "' ")
            W_sql.AppendLine(" UNION ALL ")

            ''②売上販売　
            W_sql.AppendLine(" SELECT * FROM ")

            W_sql.AppendLine(" ( SELECT ")
            W_sql.AppendLine(" 'UriHan' AS SYU_NM, ")
            W_sql.AppendLine(" RTRIM(B.HIN_CD) AS HIN_CD, ")
            W_sql.AppendLine(" H.HAIT_YMD AS HAIT_YMD, ")
            W_sql.AppendLine(" '' AS END_YMD, ")
            W_sql.AppendLine(" B.HIN_SYU_CD, ")
            W_sql.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & CStr(0) & ") AS HIN_SYU_BNR, ")
            ' The full line quantity is negated. Unlike the order branch, nothing is netted
            ' against later movements.
            W_sql.AppendLine(" B.SUR * (-1) AS SUR ")
            W_sql.AppendLine("FROM ")
            W_sql.AppendLine("  D11_URI_HD AS H ")
            W_sql.AppendLine(" INNER JOIN D12_URI_BD AS B ON ")
            W_sql.AppendLine("  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            W_sql.AppendLine("  B.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine("WHERE ")
            W_sql.AppendLine(" (B.DENKU_CD = '510' OR ")
            W_sql.AppendLine("  B.DENKU_CD = '520' OR ")
            W_sql.AppendLine("  B.DENKU_CD = '511' OR ")
            W_sql.AppendLine("  B.DENKU_CD = '521' OR ")
            W_sql.AppendLine("  B.DENKU_CD = '591') AND ")
            W_sql.AppendLine(" B.HIN_CD IN (" & m_SerchHinCd & ") AND ")
            If m_Joken.SoukoCd <> "" Then
                W_sql.AppendLine("  B.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND ")
            End If
            W_sql.AppendLine("  ISNULL(HNS.HIN_SYU_BNR," & CStr(0) & ") <> " & CStr(101) & " AND ")
            W_sql.AppendLine(" H.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine(" ) AS DATA ")

            W_sql.AppendLine(" WHERE ")
            W_sql.AppendLine(" '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "' ")


            ''③発注残
            If m_Joken.HtuData = 1 Then
                ' The purchase-order backlog is added only when HtuData is 1. Otherwise the query
                ' moves straight from the sales branch to the UNION ALL below, so the branch count
                ' of the statement depends on the flag.
                W_sql.AppendLine(" UNION ALL ")

                W_sql.AppendLine(" SELECT * FROM ")

                W_sql.AppendLine(" ( SELECT ")
                W_sql.AppendLine(" 'HtuZan' AS SYU_NM, ")
                W_sql.AppendLine(" RTRIM(B.HIN_CD) AS HIN_CD, ")
                W_sql.AppendLine(" H.HAIT_YMD, ")
                If m_Joken.HenYmd = 0 Then
                    ' With HenYmd 0, rental-category order lines are open-ended and the others
                    ' keep their line end date. With HenYmd 1, any end date before m_NowYmd is
                    ' blanked.
                    W_sql.AppendLine(" CASE WHEN ISNULL(HNS.HIN_SYU_BNR," & CStr(0) & ") = " & CStr(101) & " THEN '' ELSE B.MEI_END_YMD END AS END_YMD, ")
                Else
                    W_sql.AppendLine(" CASE WHEN B.MEI_END_YMD < '" & SqlEsc(m_NowYmd) & "' THEN '' ELSE B.MEI_END_YMD END AS END_YMD, ")
                End If
                W_sql.AppendLine(" B.HIN_SYU_CD, ")
                W_sql.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & CStr(0) & ") AS HIN_SYU_BNR, ")
                ' The backlog is the ordered quantity minus the summed received quantity, and it
                ' stays positive because it adds to what will be available.
                W_sql.AppendLine(" (B.SUR - IsNull(NYUUKA.SIR_SUR,0)) AS SUR ")
                W_sql.AppendLine("FROM ")
                W_sql.AppendLine("  D21_HTU_HD AS H ")
                W_sql.AppendLine(" INNER JOIN D22_HTU_BD AS B ON ")
                W_sql.AppendLine("  B.HDATA_NO = H.HDATA_NO AND B.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
                W_sql.AppendLine(" LEFT JOIN (")
                W_sql.AppendLine("  SELECT HDATA_NO, HMEI_SEQ, SUM(SIR_SUR) AS SIR_SUR FROM D23_HTU_NYUUKA WHERE KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
                W_sql.AppendLine("  GROUP BY HDATA_NO, HMEI_SEQ")
                W_sql.AppendLine("  ) AS NYUUKA ON ")
                W_sql.AppendLine("  NYUUKA.HDATA_NO = B.HDATA_NO AND NYUUKA.HMEI_SEQ = B.HMEI_SEQ ")
                W_sql.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
                W_sql.AppendLine("  B.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
                W_sql.AppendLine("WHERE ")
                W_sql.AppendLine(" B.NYUUKA_FL <> " & CStr(1) & " AND ")
                W_sql.AppendLine(" (B.DENKU_CD = '010' OR ")
                W_sql.AppendLine("  B.DENKU_CD = '020') AND ")
                W_sql.AppendLine(" B.HIN_CD IN (" & m_SerchHinCd & ") AND ")
                If m_Joken.SoukoCd <> "" Then
                    W_sql.AppendLine("  B.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND ")
                End If
                W_sql.AppendLine(" H.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
                W_sql.AppendLine(" ) AS DATA ")
                W_sql.AppendLine(" WHERE (")
                ' Rental-category backlog uses the full overlap window from GetKasi. Other backlog
                ' only needs its order date inside the period.
                W_sql.AppendLine(" (DATA.HIN_SYU_BNR = " & CStr(101) & " AND ")
                W_sql.AppendLine(" (")
                W_sql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanFr) & "' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "') OR ")
                W_sql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanFr) & "' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.END_YMD AND '" & SqlEsc(m_Joken.KikanTo) & "' < DATA.END_YMD) OR ")
                W_sql.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND  DATA.HAIT_YMD < '" & SqlEsc(m_Joken.KikanFr) & "') OR ")
                W_sql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "') OR ")
                W_sql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.END_YMD AND '" & SqlEsc(m_Joken.KikanTo) & "' < DATA.END_YMD) OR ")
                W_sql.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "')  ")
                W_sql.AppendLine(" )")
                W_sql.AppendLine(" ) OR ")
                W_sql.AppendLine(" (DATA.HIN_SYU_BNR <> " & CStr(101) & " AND ")
                W_sql.AppendLine(" ('" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "')")
                W_sql.AppendLine(" )) ")
            End If

            W_sql.AppendLine(" UNION ALL ")


            ''④仕入貸出　
            W_sql.AppendLine(" SELECT * FROM ")

            W_sql.AppendLine(" ( SELECT ")
            ' Category-101 purchases still held: the quantity purchased minus the quantity
            ' returned, keeping only lines with something left. The value is positive because
            ' these purchases add to what can be lent.
            W_sql.AppendLine(" 'SirKasi' AS SYU_NM, ")
            W_sql.AppendLine(" RTRIM(B.HIN_CD) AS HIN_CD, ")
            W_sql.AppendLine("  H.HAIT_YMD AS HAIT_YMD, ")
            If m_Joken.HenYmd = 0 Then
                W_sql.AppendLine(" '' AS END_YMD, ")
            Else
                W_sql.AppendLine(" CASE WHEN B.MEI_END_YMD < '" & SqlEsc(m_NowYmd) & "' THEN '' ELSE B.MEI_END_YMD END AS END_YMD, ")
            End If
            W_sql.AppendLine(" B.HIN_SYU_CD, ")
            W_sql.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & CStr(0) & ") AS HIN_SYU_BNR, ")
            W_sql.AppendLine(" (B.SUR - IsNull(HENK.HENK_SUR,0)) AS SUR ")
            W_sql.AppendLine("FROM ")
            W_sql.AppendLine("  D31_SIR_HD AS H ")
            W_sql.AppendLine(" INNER JOIN D32_SIR_BD AS B ON ")
            W_sql.AppendLine("  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine(" LEFT JOIN D21_HTU_HD AS D21 ON ")
            W_sql.AppendLine("  D21.HDATA_NO = B.HDATA_NO AND D21.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine(" LEFT JOIN (")
            W_sql.AppendLine("  SELECT DATA_NO, MEI_SEQ, SUM(HENK_SUR) AS HENK_SUR FROM D33_SIR_HENKYAK ")
            W_sql.AppendLine("  WHERE KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine("  GROUP BY DATA_NO, MEI_SEQ")
            W_sql.AppendLine("  ) AS HENK ON ")
            W_sql.AppendLine("  HENK.DATA_NO = B.DATA_NO AND HENK.MEI_SEQ = B.MEI_SEQ ")
            W_sql.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            W_sql.AppendLine("  B.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine("WHERE ")
            W_sql.AppendLine(" (B.SUR - IsNull(HENK.HENK_SUR,0)) > 0 AND ")
            W_sql.AppendLine(" (B.DENKU_CD = '110' OR ")
            W_sql.AppendLine("  B.DENKU_CD = '120') AND ")
            W_sql.AppendLine(" B.HIN_CD IN (" & m_SerchHinCd & ") AND ")
            If m_Joken.SoukoCd <> "" Then
                W_sql.AppendLine("  B.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND ")
            End If
            W_sql.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & CStr(0) & ") = " & CStr(101) & " AND ")
            W_sql.AppendLine(" H.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine(" ) AS DATA ")

            W_sql.AppendLine(" WHERE ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanFr) & "' AND DATA.END_YMD < '" & SqlEsc(m_Joken.KikanFr) & "') OR ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanFr) & "' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "') OR ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanFr) & "' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.END_YMD AND '" & SqlEsc(m_Joken.KikanTo) & "' < DATA.END_YMD) OR ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND  DATA.HAIT_YMD < '" & SqlEsc(m_Joken.KikanFr) & "') OR ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "') OR ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.END_YMD AND '" & SqlEsc(m_Joken.KikanTo) & "' < DATA.END_YMD) OR ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "')  ")

            W_sql.AppendLine(" UNION ALL ")


            ''⑤仕入返品　
            W_sql.AppendLine(" SELECT * FROM ")

            W_sql.AppendLine(" ( SELECT ")
            W_sql.AppendLine(" 'SirHen' AS SYU_NM, ")
            W_sql.AppendLine(" RTRIM(B.HIN_CD) AS HIN_CD, ")
            W_sql.AppendLine(" H.HAIT_YMD AS HAIT_YMD, ")
            ' Purchase returns use the latest return date as END_YMD and the total returned as
            ' SUR, in the same way as the UriHen branch of GetKasi.
            W_sql.AppendLine(" ISNULL(HENK.HENK_YMD,'') AS END_YMD, ")
            W_sql.AppendLine(" B.HIN_SYU_CD, ")
            W_sql.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & CStr(0) & ") AS HIN_SYU_BNR, ")
            W_sql.AppendLine(" IsNull(HENK.HENK_SUR,0) AS SUR ")
            W_sql.AppendLine("FROM ")
            W_sql.AppendLine("  D31_SIR_HD AS H ")
            W_sql.AppendLine(" INNER JOIN D32_SIR_BD AS B ON ")
            W_sql.AppendLine("  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine(" LEFT JOIN D21_HTU_HD AS D21 ON ")
            W_sql.AppendLine("  D21.HDATA_NO = B.HDATA_NO AND D21.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine(" LEFT JOIN (")
            W_sql.AppendLine("  SELECT DATA_NO, MEI_SEQ, SUM(HENK_SUR) AS HENK_SUR, MAX(HENK_YMD) AS HENK_YMD FROM D33_SIR_HENKYAK ")
            W_sql.AppendLine("  WHERE KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine("  GROUP BY DATA_NO, MEI_SEQ")
            W_sql.AppendLine("  ) AS HENK ON ")
            W_sql.AppendLine("  HENK.DATA_NO = B.DATA_NO AND HENK.MEI_SEQ = B.MEI_SEQ ")
            W_sql.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            W_sql.AppendLine("  B.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine("WHERE ")
            W_sql.AppendLine(" IsNull(HENK.HENK_SUR,0) > 0 AND ")
            W_sql.AppendLine(" (B.DENKU_CD = '110' OR ")
            W_sql.AppendLine("  B.DENKU_CD = '120') AND ")
            W_sql.AppendLine(" B.HIN_CD IN (" & m_SerchHinCd & ") AND ")
            If m_Joken.SoukoCd <> "" Then
                W_sql.AppendLine("  B.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND ")
            End If
            W_sql.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & CStr(0) & ") = " & CStr(101) & " AND ")
            W_sql.AppendLine(" H.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine(" ) AS DATA ")

            W_sql.AppendLine(" WHERE ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanFr) & "' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "') OR ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanFr) & "' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.END_YMD AND '" & SqlEsc(m_Joken.KikanTo) & "' < DATA.END_YMD) OR ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "') OR ")
            W_sql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "' AND '" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.END_YMD AND '" & SqlEsc(m_Joken.KikanTo) & "' < DATA.END_YMD) ")

            W_sql.AppendLine(" UNION ALL ")


            ''⑥仕入
            W_sql.AppendLine(" SELECT * FROM ")

            W_sql.AppendLine(" ( SELECT ")
            W_sql.AppendLine(" 'SirHan' AS SYU_NM, ")
            W_sql.AppendLine(" RTRIM(B.HIN_CD) AS HIN_CD, ")
            W_sql.AppendLine(" H.HAIT_YMD AS HAIT_YMD, ")
            W_sql.AppendLine(" '' AS END_YMD, ")
            W_sql.AppendLine(" B.HIN_SYU_CD, ")
            W_sql.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & CStr(0) & ") AS HIN_SYU_BNR, ")
            ' Non-rental purchases add their full line quantity on their own date and carry no end
            ' date.
            W_sql.AppendLine(" B.SUR AS SUR ")
            W_sql.AppendLine("FROM ")
            W_sql.AppendLine("  D31_SIR_HD AS H ")
            W_sql.AppendLine(" INNER JOIN D32_SIR_BD AS B ON ")
            W_sql.AppendLine("  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            W_sql.AppendLine("  B.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine("WHERE ")
            W_sql.AppendLine(" (B.DENKU_CD = '110' OR ")
            W_sql.AppendLine("  B.DENKU_CD = '120' OR ")
            W_sql.AppendLine("  B.DENKU_CD = '111' OR ")
            W_sql.AppendLine("  B.DENKU_CD = '121') AND ")
            W_sql.AppendLine(" B.HIN_CD IN (" & m_SerchHinCd & ") AND ")
            If m_Joken.SoukoCd <> "" Then
                W_sql.AppendLine("  B.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND ")
            End If
            W_sql.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & CStr(0) & ") <> " & CStr(101) & " AND ")
            W_sql.AppendLine(" H.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine(" ) AS DATA ")

            W_sql.AppendLine(" WHERE ")
            W_sql.AppendLine(" ('" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "')")
            W_sql.AppendLine(" UNION ALL ")

            ''⑦入庫
            W_sql.AppendLine(" SELECT * FROM ")

            W_sql.AppendLine(" ( SELECT ")
            W_sql.AppendLine(" 'Nyuko' AS SYU_NM, ")
            W_sql.AppendLine(" RTRIM(B.HIN_CD) AS HIN_CD, ")
            W_sql.AppendLine(" H.DEN_YMD AS HAIT_YMD, ")
            W_sql.AppendLine(" '' AS END_YMD, ")
            W_sql.AppendLine(" B.HIN_SYU_CD, ")
            W_sql.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & CStr(0) & ") AS HIN_SYU_BNR, ")
            W_sql.AppendLine(" B.SUR AS SUR ")
            W_sql.AppendLine("FROM ")
            W_sql.AppendLine("  D41_NYUSYU_HD AS H ")
            W_sql.AppendLine(" INNER JOIN D42_NYUSYU_BD AS B ON ")
            W_sql.AppendLine("  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            W_sql.AppendLine("  B.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine("WHERE ")
            ' Code 790 is excluded outright. Code 710 joins the accepted codes only when a
            ' warehouse is specified, and then the warehouse may match either the header's inbound
            ' warehouse or the line's warehouse.
            W_sql.AppendLine(" B.DENKU_CD <> '790' AND ")
            If m_Joken.SoukoCd <> "" Then
                W_sql.AppendLine(" (B.DENKU_CD = '711' OR B.DENKU_CD = '710') AND ")
            Else
                W_sql.AppendLine(" (B.DENKU_CD = '711') AND ")
            End If
            W_sql.AppendLine(" B.HIN_CD IN (" & m_SerchHinCd & ") AND ")
            If m_Joken.SoukoCd <> "" Then
                W_sql.AppendLine(" (H.NYUSOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' OR B.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "') AND")
            End If
            W_sql.AppendLine(" H.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine(" ) AS DATA ")

            W_sql.AppendLine(" WHERE ")
            W_sql.AppendLine(" ('" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "')")

            W_sql.AppendLine(" UNION ALL ")


            ''⑧出庫
            W_sql.AppendLine(" SELECT * FROM ")

            W_sql.AppendLine(" ( SELECT ")
            ' This branch carries the tag 'Nyuko' like the inbound branch, so the C_NYUKO filter
            ' in SetRentalData picks up both. The negated SUR is what makes these rows reduce
            ' availability.
            W_sql.AppendLine(" 'Nyuko' AS SYU_NM, ")
            W_sql.AppendLine(" RTRIM(B.HIN_CD) AS HIN_CD, ")
            W_sql.AppendLine(" H.DEN_YMD AS HAIT_YMD, ")
            W_sql.AppendLine(" '' AS END_YMD, ")
            W_sql.AppendLine(" B.HIN_SYU_CD, ")
            W_sql.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & CStr(0) & ") AS HIN_SYU_BNR, ")
            W_sql.AppendLine(" B.SUR * (-1) AS SUR ")
            W_sql.AppendLine("FROM ")
            W_sql.AppendLine("  D41_NYUSYU_HD AS H ")
            W_sql.AppendLine(" INNER JOIN D42_NYUSYU_BD AS B ON ")
            W_sql.AppendLine("  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            W_sql.AppendLine("  B.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine("WHERE ")
            W_sql.AppendLine(" (B.DENKU_CD <> '790') AND ")
            If m_Joken.SoukoCd <> "" Then
                W_sql.AppendLine(" (B.DENKU_CD = '712' OR B.DENKU_CD = '713' OR B.DENKU_CD = '710') AND ")
            Else
                W_sql.AppendLine(" (B.DENKU_CD = '712' OR B.DENKU_CD = '713') AND ")
            End If
            W_sql.AppendLine(" B.HIN_CD IN (" & m_SerchHinCd & ") AND ")
            If m_Joken.SoukoCd <> "" Then
                W_sql.AppendLine(" (H.SYUSOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' OR B.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "') AND")
            End If
            W_sql.AppendLine(" H.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine(" ) AS DATA ")

            W_sql.AppendLine(" WHERE ")
            W_sql.AppendLine(" ('" & SqlEsc(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlEsc(m_Joken.KikanTo) & "')")

            W_sql.AppendLine(" ) AS DATA_ALL ")
            W_sql.AppendLine("ORDER BY DATA_ALL.HIN_CD, DATA_ALL.HAIT_YMD ASC, DATA_ALL.END_YMD ASC ")


            ' Rows land in table KasiIgai, which SetRentalData reads through C_TABLE_KASI_IGAI.
            If gcnnMain.ExecuteAdapter(W_sql.ToString, m_ds_Ig, C_TABLE_KASI_IGAI) < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "貸出以外用データの読み込みに失敗しました"
                Exit Function
            End If

            GetKasiIgai = 0

        Catch ex As Exception

            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        End Try

    End Function

    ''' <summary>
    ''' Turns the loaded tables into one OneLine per product line, in m_TaisyoHinCd order, and
    ''' appends per-day set counts for component lines to m_SetHin. For each day the available
    ''' figure is START_SUR minus the rental quantities active that day plus the other movements
    ''' active that day. GetKasi and GetKasiIgai must already have filled m_ds_Ks and m_ds_Ig.
    ''' Returns 0, or -255 on failure or cancel.
    ''' </summary>
    Public Function SetRentalData(ByRef PO_ErrMsg As String) As Integer

        Dim W_Rows() As DataRow = Nothing
        Dim W_IgaiRows() As DataRow = Nothing


        SetRentalData = -255

        Try
            m_frmSyori.SetBarValue(m_TaisyoHinCd.Count, 0, 0)
            PO_ErrMsg = ""
            ' W_aLine and W_aSet are reused. Each is added to its list by value and then
            ' reinitialised for the next use.
            Dim W_aLine As New OneLine()
            W_aLine.Initialize()
            m_SetHin = New List(Of SetHin)
            Dim W_aSet As New SetHin
            W_aSet.Initialize()
            For L = 0 To m_TaisyoHinCd.Count - 1
                ' Every accumulator is zeroed for each product so that nothing carries over to the
                ' next one. SetKaisiSur also zeroes m_kaisiSur and m_zaikoSur itself.
                m_zaikoSur = 0
                m_kaisiSur = 0
                m_keizokuUri = 0
                m_keizokuSir = 0
                m_keizokuSyuri = 0
                m_zanJyu = 0
                m_zanHtu = 0
                Dim W_maxStKaznYmd As String = ""
                ' Stock-take check: when KikanFr is on or before the product's latest stock-take
                ' date, both compared as text, the line gets ERR_FL 1, START_SUR 0 and a zero for
                ' every day, and the movement loops are skipped.
                If m_TaisyoHinCd(L).ST_KAZN_YMD_MAX <> "" Then
                    W_maxStKaznYmd = Com06_99toDD(m_TaisyoHinCd(L).ST_KAZN_YMD_MAX)
                    '月の開始日付が「最大開始棚卸年月日」以前の時
                    If m_Joken.KikanFr <= W_maxStKaznYmd Then
                        '対象外にする
                        W_aLine.ERR_FL = 1
                        W_aLine.SET_OYAKO_FL = m_TaisyoHinCd(L).SET_OYAKO_FL
                        W_aLine.HIN_CD = m_TaisyoHinCd(L).HIN_CD
                        W_aLine.HIN_NM = m_TaisyoHinCd(L).HIN_NM
                        W_aLine.HIN_NM2 = m_TaisyoHinCd(L).HIN_NM2
                        W_aLine.KOUSEI_SUR = m_TaisyoHinCd(L).KOUSEI_SUR
                        W_aLine.START_SUR = 0
                        For nn = 0 To m_kikanList.Count - 1
                            W_aLine.EIGYO_SUR.Add(0)
                            W_aLine.KASI_SUR.Add(0)
                            ' Component lines still push a zero per day into m_SetHin under their
                            ' parent code, so an excluded component yields zero sets for each day.
                            If m_TaisyoHinCd(L).KANSEIHIN_CD <> "" And m_TaisyoHinCd(L).SET_OYAKO_FL <> 1 Then
                                W_aSet.HIN_CD = m_TaisyoHinCd(L).KANSEIHIN_CD
                                W_aSet.DAY_NO = nn
                                W_aSet.EIGYO_SUR = 0
                                m_SetHin.Add(W_aSet)
                                W_aSet.Initialize()
                            End If
                        Next
                        m_meiRent.Add(W_aLine)
                        W_aLine.Initialize()
                        ' GoTo jumps past the normal build and its Add, straight to the progress
                        ' and cancel step shared by all lines.
                        GoTo NextLoop
                    End If
                End If
                W_aLine.ERR_FL = 0
                W_aLine.SET_OYAKO_FL = m_TaisyoHinCd(L).SET_OYAKO_FL
                W_aLine.HIN_CD = m_TaisyoHinCd(L).HIN_CD
                W_aLine.HIN_NM = m_TaisyoHinCd(L).HIN_NM
                W_aLine.HIN_NM2 = m_TaisyoHinCd(L).HIN_NM2
                W_aLine.KOUSEI_SUR = m_TaisyoHinCd(L).KOUSEI_SUR
                ' Products without stock management start from 0, so their daily figures reflect
                ' only the movements.
                If m_TaisyoHinCd(L).ZAIKO_YOUHI = 0 Then
                    W_aLine.START_SUR = 0
                Else
                    '開始在庫　
                    If m_ds_Ks.Tables(C_TABLE_KASI).Rows.Count > 0 Then
                        ' Rental sales and their returns decide m_keizokuUri, the quantity out on
                        ' rental at the start of the period.
                        W_Rows = m_ds_Ks.Tables(C_TABLE_KASI).Select("HIN_CD = '" & m_TaisyoHinCd(L).HIN_CD & "' AND (SYU_NM = '" & C_URI_KASI & "' OR SYU_NM = '" & C_URI_HEN & "') ", "HIN_CD ASC, HAIT_YMD ASC, END_YMD ASC ")

                        For p = 0 To W_Rows.Length - 1
                            '発注日付が起算日付より小さい(返却日指定しないとき)
                            If m_Joken.HenYmd = 0 Then
                                ' With HenYmd 0, a row counts when it started before KikanFr and
                                ' is either open or ends on or after KikanFr. Example, with
                                ' KikanFr the 10th: a row from the 5th with END_YMD the 12th
                                ' counts, and one with END_YMD the 8th does not.
                                If CStr(W_Rows(p).Item("HAIT_YMD")).Trim < m_Joken.KikanFr And _
                                    (CStr(W_Rows(p).Item("END_YMD")).Trim = "" Or m_Joken.KikanFr <= CStr(W_Rows(p).Item("END_YMD")).Trim) Then
                                    '開始在庫をセットする
                                    m_keizokuUri += CDec(W_Rows(p).Item("SUR"))
                                End If
                            Else
                                '発注日付が起算日付より小さい(返却日指定するとき)
                                If CStr(W_Rows(p).Item("SYU_NM")).Trim = C_URI_KASI Then
                                    ' With HenYmd 1, a rental sale counts whenever it started
                                    ' before KikanFr, whatever its planned end date. Returns still
                                    ' need the open-or-later test.
                                    If CStr(W_Rows(p).Item("HAIT_YMD")).Trim < m_Joken.KikanFr Then
                                        '開始在庫をセットする
                                        m_keizokuUri += CDec(W_Rows(p).Item("SUR"))
                                    End If
                                Else
                                    If CStr(W_Rows(p).Item("HAIT_YMD")).Trim < m_Joken.KikanFr And _
                                        (CStr(W_Rows(p).Item("END_YMD")).Trim = "" Or m_Joken.KikanFr <= CStr(W_Rows(p).Item("END_YMD")).Trim) Then
                                        '開始在庫をセットする
                                        m_keizokuUri += CDec(W_Rows(p).Item("SUR"))
                                    End If
                                End If

                            End If
                        Next

                        '修理数取得
                        W_Rows = m_ds_Ks.Tables(C_TABLE_KASI).Select("HIN_CD = '" & m_TaisyoHinCd(L).HIN_CD & "' AND (SYU_NM = '" & C_SYURI & "' OR SYU_NM = '" & C_SYURI_SUMI & "')", "HIN_CD ASC, HAIT_YMD ASC, END_YMD ASC ")
                        ' The same tests apply to repairs in progress and completed repairs,
                        ' summed into m_keizokuSyuri, which SetKaisiSur subtracts. Repair
                        ' reservations are not part of this sum.
                        For p = 0 To W_Rows.Length - 1
                            '発注日付が起算日付より小さい(返却日指定しないとき)
                            If m_Joken.HenYmd = 0 Then
                                If CStr(W_Rows(p).Item("HAIT_YMD")).Trim < m_Joken.KikanFr And _
                                    (CStr(W_Rows(p).Item("END_YMD")).Trim = "" Or m_Joken.KikanFr <= CStr(W_Rows(p).Item("END_YMD")).Trim) Then
                                    '貸出数をセットする
                                    m_keizokuSyuri += CDec(W_Rows(p).Item("SUR"))
                                End If
                            Else
                                ' With HenYmd 1, an in-progress repair counts on its start date
                                ' alone, while a completed one also needs an end date on or after
                                ' KikanFr.
                                If CStr(W_Rows(p).Item("SYU_NM")).Trim = C_SYURI Then
                                    '発注日付が起算日付より小さい(返却日指定するとき)
                                    If CStr(W_Rows(p).Item("HAIT_YMD")).Trim < m_Joken.KikanFr Then
                                        '貸出数をセットする
                                        m_keizokuSyuri += CDec(W_Rows(p).Item("SUR"))
                                    End If
                                Else
                                    '発注日付が起算日付より小さい(返却日指定するとき)
                                    If CStr(W_Rows(p).Item("HAIT_YMD")).Trim < m_Joken.KikanFr And _
                                        (CStr(W_Rows(p).Item("END_YMD")).Trim = "" Or m_Joken.KikanFr <= CStr(W_Rows(p).Item("END_YMD")).Trim) Then
                                        '貸出数をセットする
                                        m_keizokuSyuri += CDec(W_Rows(p).Item("SUR"))
                                    End If
                                End If
                            End If
                        Next
                    End If

                    ' Category-101 purchases and their returns give m_keizokuSir under the same
                    ' tests, and SetKaisiSur subtracts it.
                    If m_ds_Ig.Tables(C_TABLE_KASI_IGAI).Rows.Count > 0 Then
                        '仕入貸出　残　発注開始日付より小さい日付かつ終了日付より大きい日付で商品コードが同じデータを取得を取得
                        W_IgaiRows = m_ds_Ig.Tables(C_TABLE_KASI_IGAI).Select("HIN_CD = '" & m_TaisyoHinCd(L).HIN_CD & "' AND (SYU_NM = '" & C_SIR_KASI & "' OR SYU_NM = '" & C_SIR_HEN & "') ", "HIN_CD ASC, HAIT_YMD ASC, END_YMD ASC ")


                        For p = 0 To W_IgaiRows.Length - 1
                            '発注日付が起算日付より小さい(返却日指定しないとき)
                            If m_Joken.HenYmd = 0 Then
                                If CStr(W_IgaiRows(p).Item("HAIT_YMD")).Trim < m_Joken.KikanFr And _
                                    (CStr(W_IgaiRows(p).Item("END_YMD")).Trim = "" Or m_Joken.KikanFr <= CStr(W_IgaiRows(p).Item("END_YMD")).Trim) Then
                                    '経続返却数をセットする
                                    m_keizokuSir += CDec(W_IgaiRows(p).Item("SUR"))
                                End If
                            Else
                                ' With HenYmd 1, a purchase counts on its start date alone, while
                                ' a return also needs the open-or-later test.
                                If CStr(W_IgaiRows(p).Item("SYU_NM")).Trim = C_SIR_KASI Then
                                    '発注日付が起算日付より小さい(返却日指定するとき)
                                    If CStr(W_IgaiRows(p).Item("HAIT_YMD")).Trim < m_Joken.KikanFr Then
                                        '経続返却数をセットする
                                        m_keizokuSir += CDec(W_IgaiRows(p).Item("SUR"))
                                    End If
                                Else
                                    '発注日付が起算日付より小さい(返却日指定するとき)
                                    If CStr(W_IgaiRows(p).Item("HAIT_YMD")).Trim < m_Joken.KikanFr And _
                                        (CStr(W_IgaiRows(p).Item("END_YMD")).Trim = "" Or m_Joken.KikanFr <= CStr(W_IgaiRows(p).Item("END_YMD")).Trim) Then
                                        '経続返却数をセットする
                                        m_keizokuSir += CDec(W_IgaiRows(p).Item("SUR"))
                                    End If
                                End If
                            End If
                        Next
                    End If

                    '開始在庫セット
                    If SetKaisiSur(m_TaisyoHinCd(L).HIN_CD, PO_ErrMsg) < Com01Def.Com01Err.Ok Then
                        Exit Function
                    End If

                    ' m_kaisiSur was set by the SetKaisiSur call just above. That call had to
                    ' follow the three m_keizoku sums because it reads them, and the value becomes
                    ' the fixed base for every day of this line.
                    W_aLine.START_SUR = m_kaisiSur


                End If
                'データロウを繰り返す
                Dim W_dataR As Integer = 0
                ' Both counts default to 0 and are set only straight after this product's Select,
                ' so the daily loops never read W_Rows or W_IgaiRows left over from an earlier
                ' Select or from another product.
                Dim W_dataRIgai As Integer = 0
                'データ件数取得
                If m_ds_Ks.Tables(C_TABLE_KASI).Rows.Count > 0 Or m_ds_Ig.Tables(C_TABLE_KASI_IGAI).Rows.Count > 0 Then
                    If m_ds_Ks.Tables(C_TABLE_KASI).Rows.Count > 0 Then
                        ' The daily rental set includes every GetKasi tag, among them orders and
                        ' repair reservations, which are wider than the start-of-period sums
                        ' above.
                        W_Rows = m_ds_Ks.Tables(C_TABLE_KASI).Select("HIN_CD = '" & m_TaisyoHinCd(L).HIN_CD & "' AND (SYU_NM = '" & C_JYUZAN_KASI & "' OR SYU_NM = '" & C_URI_KASI & "' OR SYU_NM = '" & C_URI_HEN & "' OR SYU_NM = '" & C_SYURI & "' " & _
                                                           " OR SYU_NM = '" & C_SYURI_YOYAKU & "' OR SYU_NM = '" & C_SYURI_SUMI & "')", "HIN_CD ASC, HAIT_YMD ASC, END_YMD ASC ")
                        If W_Rows.Length > 0 Then
                            W_dataR = W_Rows.Length
                        End If
                    End If

                    'データ件数取得
                    If m_ds_Ig.Tables(C_TABLE_KASI_IGAI).Rows.Count > 0 Then
                        ' The daily set for other movements includes every GetKasiIgai tag, and
                        ' outbound rows arrive through C_NYUKO.
                        W_IgaiRows = m_ds_Ig.Tables(C_TABLE_KASI_IGAI).Select("HIN_CD = '" & m_TaisyoHinCd(L).HIN_CD & "' AND (SYU_NM = '" & C_JYUZAN_HAN & "' OR SYU_NM = '" & C_URI_HAN & "' OR SYU_NM = '" & C_HTUZAN & "' OR SYU_NM = '" & C_SIR_KASI & "' " & _
                                                           " OR SYU_NM = '" & C_SIR_HEN & "' " & _
                                                           " OR SYU_NM = '" & C_SIR_HAN & "' " & _
                                                           " OR SYU_NM = '" & C_NYUKO & "' OR SYU_NM = '" & C_SYUKO & "') ", "HIN_CD ASC, HAIT_YMD ASC, END_YMD ASC ")
                        If W_IgaiRows.Length > 0 Then
                            W_dataRIgai = W_IgaiRows.Length
                        End If
                    End If
                End If

                ' One pass per reported day. Every row of the product is rescanned for each day,
                ' so the work grows with the number of rows times the number of days.
                For m = 0 To m_kikanList.Count - 1
                    '貸出数
                    Dim W_kasiSur As Decimal = 0
                    For p = 0 To W_dataR - 1
                        ' VB's And binds tighter than Or. A row therefore counts on a day when the
                        ' day lies between HAIT_YMD and END_YMD inclusive, or when END_YMD is
                        ' blank and the day is on or after HAIT_YMD. A blank END_YMD makes the
                        ' first pair false for any yyyyMMdd day.
                        If m_kikanList(m).Ymd >= CStr(W_Rows(p).Item("HAIT_YMD")) And m_kikanList(m).Ymd <= CStr(W_Rows(p).Item("END_YMD")) Or
                            CStr(W_Rows(p).Item("END_YMD")).Trim = "" And m_kikanList(m).Ymd >= CStr(W_Rows(p).Item("HAIT_YMD")) Then
                            W_kasiSur += CDec(W_Rows(p).Item("SUR"))
                        End If
                    Next
                    W_aLine.KASI_SUR.Add(W_kasiSur)
                    '営業数
                    Dim W_eigyoSur As Decimal = 0

                    For p = 0 To W_dataRIgai - 1
                        If m_kikanList(m).Ymd >= CStr(W_IgaiRows(p).Item("HAIT_YMD")) And m_kikanList(m).Ymd <= CStr(W_IgaiRows(p).Item("END_YMD")) Or
                           CStr(W_IgaiRows(p).Item("END_YMD")).Trim = "" And m_kikanList(m).Ymd >= CStr(W_IgaiRows(p).Item("HAIT_YMD")) Then
                            W_eigyoSur += CDec(W_IgaiRows(p).Item("SUR"))
                        End If
                    Next
                    ' The available figure is START_SUR minus the active rentals plus the net
                    ' other movements. Example: START_SUR 11, active rentals 4 and other movements
                    ' +2 give 9.
                    W_aLine.EIGYO_SUR.Add(W_aLine.START_SUR - W_kasiSur + W_eigyoSur)
                    ' Only component lines have KANSEIHIN_CD, and their availability is converted
                    ' into whole sets under the parent code. Example: 9 available with KOUSEI_SUR
                    ' 2 gives Truncate(4.5) = 4, and KOUSEI_SUR 0 gives 0 instead of dividing by
                    ' zero.
                    If m_TaisyoHinCd(L).KANSEIHIN_CD <> "" Then
                        W_aSet.HIN_CD = m_TaisyoHinCd(L).KANSEIHIN_CD
                        W_aSet.DAY_NO = m
                        If W_aLine.KOUSEI_SUR <> 0 Then
                            W_aSet.EIGYO_SUR = Math.Truncate((W_aLine.START_SUR - W_kasiSur + W_eigyoSur) / W_aLine.KOUSEI_SUR)
                        Else
                            W_aSet.EIGYO_SUR = 0
                        End If
                        m_SetHin.Add(W_aSet)
                        W_aSet.Initialize()
                    End If
                Next

                ' The line is added only after all days are filled, so every m_meiRent row has
                ' exactly m_kikanList.Count entries in both lists.
                m_meiRent.Add(W_aLine)
                W_aLine.Initialize()
' Every product reaches this label, including ERR_FL lines, so progress and the cancel check run
' once per line.
NextLoop:
                m_frmSyori.CountUp(1)
                System.Windows.Forms.Application.DoEvents()

                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            Next

            SetRentalData = 0
            Exit Function


        Catch ex As Exception

            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        End Try

    End Function

    ''' <summary>
    ''' Sums the R31_SOUKO_HIN quantity for one warehouse and product over an optional range that
    ''' excludes the start date and includes the end date; an empty bound drops that side. The date
    ''' column is INOUT_YMD when gunyZAIKO_KJN is HaitYmd, otherwise DEN_YMD. An Inv result returns
    ''' 0 and leaves PO_Sur unchanged.
    ''' </summary>
    Private Function FncGetRuikeiSum(ByVal PI_SoukoCd As String, ByVal PI_HinCd As String, _
                                     ByVal PI_DenYmd_Fr As String, ByVal PI_DenYmd_To As String, _
                                     ByRef PO_Sur As Decimal, ByRef PO_ErrMsg As String) As Integer

        Dim W_SQL As String = ""
        Dim W_ERR_Mj As Com01Def.Com01Err
        Dim W_ds As DataSet = Nothing

        FncGetRuikeiSum = -255

        Try
            PO_ErrMsg = ""
            W_SQL = ""
            W_SQL &= "SELECT "
            ' ISNULL around an aggregate with no GROUP BY yields exactly one row, holding 0 when
            ' nothing matches, which is why Rows(0) is read below.
            W_SQL &= " ISNULL(SUM(SHR.SUR), 0) AS SUR, "
            W_SQL &= " ISNULL(SUM(SHR.ZEIOFF), 0) AS ZEIOFF "
            W_SQL &= "FROM "
            W_SQL &= " R31_SOUKO_HIN AS SHR "
            W_SQL &= "WHERE "
            W_SQL &= " SHR.SOUKO_CD = '" & SqlEsc(Trim(PI_SoukoCd)) & "' AND "
            W_SQL &= " SHR.HIN_CD = '" & SqlEsc(Trim(PI_HinCd)) & "' AND "
            If Trim(PI_DenYmd_Fr) <> "" Then
                If gunyZAIKO_KJN = FKDef.genmZaikoKjn.HaitYmd Then
                    W_SQL &= " SHR.INOUT_YMD > '" & SqlEsc(PI_DenYmd_Fr) & "' AND "
                Else
                    W_SQL &= " SHR.DEN_YMD > '" & SqlEsc(PI_DenYmd_Fr) & "' AND "
                End If
            End If
            If Trim(PI_DenYmd_To) <> "" Then
                If gunyZAIKO_KJN = FKDef.genmZaikoKjn.HaitYmd Then
                    W_SQL &= " SHR.INOUT_YMD <= '" & SqlEsc(PI_DenYmd_To) & "' AND "
                Else
                    W_SQL &= " SHR.DEN_YMD <= '" & SqlEsc(PI_DenYmd_To) & "' AND "
                End If
            End If
            W_SQL &= " SHR.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' "

            W_ds = New DataSet
            W_ERR_Mj = gcnnMain.ExecuteAdapter(W_SQL, W_ds, "")
            If W_ERR_Mj <> Com01Def.Com01Err.Ok Then
                If W_ERR_Mj = Com01Def.Com01Err.Inv Then
                    '倉庫商品別累計ー対象無し
                    FncGetRuikeiSum = 0
                    Exit Function
                End If
                PO_ErrMsg = "倉庫商品累計の読み込みに失敗しました。"
                Exit Function
            End If
            ' Only SUR is returned. ZEIOFF is summed by the query but not passed back.
            PO_Sur = CDec(W_ds.Tables(0).Rows(0).Item("SUR"))
            FncGetRuikeiSum = 0

        Catch ex As Exception

            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally
            Try
                If W_ds IsNot Nothing Then
                    W_ds.Dispose()
                    W_ds = Nothing
                End If
            Catch ex As Exception
                '握りつぶし
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Builds per-warehouse opening figures for one product into m_ds_k table KaisiZan. It combines
    ''' a zero row for each warehouse of the company, the quantities of R31_SOUKO_HIN rows with an
    ''' empty DEN_BNR_CD and DATA_NO 0, and the three level columns from M53_SOUKO_HIN, all summed
    ''' per warehouse. Returns 0 or -255.
    ''' </summary>
    Public Function GetHinKaisiZan(ByVal PI_HinCd As String, ByRef PO_ErrMsg As String) As Integer
        Dim W_sql As New StringBuilder

        GetHinKaisiZan = -255
        Try

            PO_ErrMsg = ""
            W_sql.Length = 0
            W_sql.AppendLine("SELECT ")
            ' The product code is selected as a literal, so every grouped row carries it and the
            ' Select on HIN_CD in SetKaisiSur returns all of them.
            W_sql.AppendLine("'" & SqlEsc(PI_HinCd) & "' AS HIN_CD, ")
            W_sql.AppendLine("A.SOUKO_CD, ")
            W_sql.AppendLine("A.SOUKO_RM, ")
            W_sql.AppendLine("SUM(A.ST_KAZN_SUR) AS ST_KAZN_SUR, ")
            W_sql.AppendLine("SUM(A.SAITEI_ZAI) AS SAIEI_ZAI, ")
            W_sql.AppendLine("SUM(A.TEKISEI_ZAI) AS TEKISEI_ZAI, ")
            W_sql.AppendLine("SUM(A.SAIDAI_ZAI) AS SAIDAI_ZAI ")
            W_sql.AppendLine("FROM ")
            W_sql.AppendLine("( ")
            W_sql.AppendLine("SELECT  ")
            ' The zero rows from M50_SOUKO make every warehouse appear after GROUP BY, even when
            ' it has no stock data for this product.
            W_sql.AppendLine("SOUKO_CD, SOUKO_RM, 0 AS ST_KAZN_SUR, 0 AS SAITEI_ZAI, 0 AS TEKISEI_ZAI, 0 AS SAIDAI_ZAI ")
            W_sql.AppendLine("FROM M50_SOUKO ")
            W_sql.AppendLine("WHERE  ")
            If m_Joken.SoukoCd <> "" Then
                W_sql.AppendLine("SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND ")
            End If
            W_sql.AppendLine("KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine("UNION ALL ")
            W_sql.AppendLine("SELECT  ")
            W_sql.AppendLine("R31.SOUKO_CD, SO.SOUKO_RM,R31.SUR AS ST_KAZN_SUR, 0 AS SAITEI_ZAI, 0 AS TEKISEI_ZAI, 0 AS SAIDAI_ZAI  ")
            W_sql.AppendLine("FROM R31_SOUKO_HIN AS R31 ")
            W_sql.AppendLine("LEFT JOIN M50_SOUKO AS SO ON ")
            W_sql.AppendLine("SO.SOUKO_CD = R31.SOUKO_CD AND ")
            W_sql.AppendLine("SO.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine("WHERE  ")
            If m_Joken.SoukoCd <> "" Then
                W_sql.AppendLine("R31.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND ")
            End If
            W_sql.AppendLine("R31.HIN_CD = '" & SqlEsc(PI_HinCd) & "' AND ")
            ' Only these rows are read here. GetKaisi_SoukoHin reads the complementary rows
            ' (DEN_BNR_CD not empty or DATA_NO nonzero), so the two never count the same R31 row.
            W_sql.AppendLine("R31.DEN_BNR_CD ='' AND DATA_NO =0 AND ")
            W_sql.AppendLine("R31.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine("UNION ALL ")
            W_sql.AppendLine("SELECT M53.SOUKO_CD, SO.SOUKO_RM,0 AS ST_KAZN_SUR, M53.SAITEI_ZAI,M53.TEKISEI_ZAI,M53.SAIDAI_ZAI  ")
            W_sql.AppendLine("FROM M53_SOUKO_HIN AS M53 ")
            W_sql.AppendLine("LEFT JOIN M50_SOUKO AS SO ON ")
            W_sql.AppendLine("SO.SOUKO_CD = M53.SOUKO_CD AND ")
            W_sql.AppendLine("SO.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine("WHERE  ")
            If m_Joken.SoukoCd <> "" Then
                W_sql.AppendLine("M53.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND ")
            End If
            W_sql.AppendLine("M53.HIN_CD = '" & SqlEsc(PI_HinCd) & "' AND ")
            W_sql.AppendLine("M53.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine(") AS A ")
            W_sql.AppendLine("GROUP BY  ")
            W_sql.AppendLine("A.SOUKO_CD, A.SOUKO_RM ")

            ' データセットテーブル作成
            Try
                m_ds_k.Tables.Remove(C_TABLE_KAISI_ZAN)
            Catch ex As Exception
                '削除対象が無ければ例外が発生するのを防ぐ
            End Try

            ' m_ds_k is replaced with a new DataSet for every product, so the table always holds
            ' only the current product's warehouses.
            m_ds_k = New DataSet
            If gcnnMain.ExecuteAdapter(W_sql.ToString, m_ds_k, C_TABLE_KAISI_ZAN) < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "開始残高データの読み込みに失敗しました"
                Exit Function
            End If
            GetHinKaisiZan = 0

        Catch ex As Exception

            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' Computes m_kaisiSur = m_zaikoSur + m_keizokuUri - m_keizokuSir - m_keizokuSyuri - m_zanJyu +
    ''' m_zanHtu for one product. m_zaikoSur is the opening quantities plus the R31 movements before
    ''' KikanFr, and the two GetKaisi_* calls set m_zanJyu and m_zanHtu. The m_keizoku values are
    ''' not set here and must already hold this product's figures.
    ''' </summary>
    Public Function SetKaisiSur(ByVal PI_HinCd As String, ByRef PO_ErrMsg As String) As Integer

        SetKaisiSur = -255

        Try

            PO_ErrMsg = ""

            m_kaisiSur = 0
            m_zaikoSur = 0

            If GetHinKaisiZan(PI_HinCd, PO_ErrMsg) < 0 Then
                Exit Function
            End If
            Dim W_ZanRow() As DataRow
            W_ZanRow = m_ds_k.Tables(C_TABLE_KAISI_ZAN).Select("HIN_CD = '" & PI_HinCd & "'")
            ' Sums over every warehouse returned. With a warehouse filter, only that warehouse is
            ' present.
            For p = 0 To W_ZanRow.Length - 1
                m_zaikoSur += CDec(W_ZanRow(p).Item("ST_KAZN_SUR"))
            Next
            'A　登録から起算日付前日までの倉庫別商品累計
            Dim W_zaikoSur As Decimal = 0
            If GetKaisi_SoukoHin(PI_HinCd, W_zaikoSur, PO_ErrMsg) < 0 Then
                Exit Function
            End If

            m_zaikoSur += W_zaikoSur

            If GetKaisi_JyuZan(PI_HinCd, PO_ErrMsg) < 0 Then
                Exit Function
            End If

            If GetKaisi_HtuZan(PI_HinCd, PO_ErrMsg) < 0 Then
                Exit Function
            End If

            ' Example: m_zaikoSur 10, m_keizokuUri 3, m_keizokuSir 2, m_keizokuSyuri 1, m_zanJyu 4
            ' and m_zanHtu 5 give 10 + 3 - 2 - 1 - 4 + 5 = 11.
            m_kaisiSur = m_zaikoSur + m_keizokuUri - m_keizokuSir - m_keizokuSyuri - m_zanJyu + m_zanHtu


            SetKaisiSur = 0

        Catch ex As Exception

            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        End Try
    End Function


    ''' <summary>
    ''' Sums the R31_SOUKO_HIN quantities of the product dated by INOUT_YMD before KikanFr,
    ''' excluding the opening rows that GetHinKaisiZan reads. PO_Sur stays 0 on an Inv result.
    ''' Returns 0 or -255.
    ''' </summary>
    Public Function GetKaisi_SoukoHin(ByVal PI_HinCd As String, ByRef PO_Sur As Decimal, ByRef PO_ErrMsg As String) As Integer

        Dim W_sql As New StringBuilder
        Dim W_ERR_Mj As Com01Def.Com01Err
        Dim W_ds_First As DataSet = Nothing
        GetKaisi_SoukoHin = -255

        Try
            PO_ErrMsg = ""
            PO_Sur = 0
            W_sql.Length = 0
            W_sql.AppendLine("SELECT ")
            W_sql.AppendLine(" IsNull(SUM(RUI.SUR), 0) AS SUR ")
            W_sql.AppendLine("FROM ")
            W_sql.AppendLine("  R31_SOUKO_HIN AS RUI ")
            W_sql.AppendLine("WHERE ")
            W_sql.AppendLine(" RUI.INOUT_YMD < '" & SqlEsc(m_Joken.KikanFr) & "' AND ")
            W_sql.AppendLine(" RUI.HIN_CD = '" & SqlEsc(PI_HinCd) & "' AND ")
            If m_Joken.SoukoCd <> "" Then
                W_sql.AppendLine("  RUI.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND ")
            End If
            W_sql.AppendLine(" (RUI.DEN_BNR_CD <> '' OR DATA_NO <> 0) AND  ")
            W_sql.AppendLine(" RUI.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")

            W_ds_First = New DataSet
            W_ERR_Mj = gcnnMain.ExecuteAdapter(W_sql.ToString, W_ds_First, "")

            If W_ERR_Mj < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "倉庫別商品累計の読み込みに失敗しました（開始残取得）"
                Exit Function

            ElseIf W_ERR_Mj <> Com01Def.Com01Err.Inv Then
                ' Rows(0) exists because an aggregate with no GROUP BY returns one row, which
                ' IsNull turns into 0 when nothing matches.
                PO_Sur = CDec(W_ds_First.Tables(0).Rows(0).Item("SUR"))
            End If
            GetKaisi_SoukoHin = 0


        Catch ex As Exception

            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally
            If W_ds_First IsNot Nothing Then
                W_ds_First.Dispose()
                W_ds_First = Nothing
            End If

        End Try

    End Function


    ''' <summary>
    ''' Sets m_zanJyu to the open non-rental sales-order quantity ordered before KikanFr, using the
    ''' same line codes as the JyuZanHan branch of GetKasiIgai. SetKaisiSur subtracts it, while
    ''' orders dated inside the period reach the daily figures as negative JyuZanHan rows.
    ''' </summary>
    Public Function GetKaisi_JyuZan(ByVal PI_HinCd As String, ByRef PO_ErrMsg As String) As Integer

        Dim W_sql As New StringBuilder
        Dim W_ERR_Mj As Com01Def.Com01Err
        Dim W_ds_First As DataSet = Nothing
        GetKaisi_JyuZan = -255

        Try

            PO_ErrMsg = ""
            W_sql.Length = 0

            W_sql.AppendLine("SELECT ")
            W_sql.AppendLine(" IsNull(SUM(B.SUR - IsNull(SYUKKA.URI_SUR, 0)), 0) AS SUR ")
            W_sql.AppendLine("FROM ")
            W_sql.AppendLine("  D06_JYU_HD AS H ")
            W_sql.AppendLine(" INNER JOIN D07_JYU_BD AS B ON ")
            W_sql.AppendLine("  B.JDATA_NO = H.JDATA_NO AND B.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine(" LEFT JOIN (")
            W_sql.AppendLine("  SELECT JDATA_NO, JMEI_SEQ, SUM(URI_SUR) AS URI_SUR FROM D08_JYU_SYUKKA WHERE KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine("  GROUP BY JDATA_NO, JMEI_SEQ")
            W_sql.AppendLine("  ) AS SYUKKA ON ")
            W_sql.AppendLine("  SYUKKA.JDATA_NO = B.JDATA_NO AND SYUKKA.JMEI_SEQ = B.JMEI_SEQ ")
            W_sql.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            W_sql.AppendLine("  B.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine("WHERE ")
            W_sql.AppendLine(" B.SYUKKA_FL <> " & CStr(1) & " AND ")
            W_sql.AppendLine(" (B.DENKU_CD = '410' OR ")
            W_sql.AppendLine("  B.DENKU_CD = '420' OR ")
            W_sql.AppendLine("  B.DENKU_CD = '491') AND ")
            W_sql.AppendLine(" B.HIN_CD = '" & SqlEsc(PI_HinCd) & "' AND ")
            If m_Joken.SoukoCd <> "" Then
                W_sql.AppendLine("  B.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND ")
            End If
            W_sql.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & CStr(0) & ") <> " & CStr(101) & " AND ")
            W_sql.AppendLine(" H.HAIT_YMD < '" & SqlEsc(m_Joken.KikanFr) & "' AND ")
            W_sql.AppendLine(" H.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")

            W_ds_First = New DataSet
            W_ERR_Mj = gcnnMain.ExecuteAdapter(W_sql.ToString, W_ds_First, "")

            If W_ERR_Mj < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "受注残データの読み込みに失敗しました（開始残取得）"
                Exit Function
            End If
            ' Zeroed before the Inv test, so an empty result leaves 0 rather than the previous
            ' product's value.
            m_zanJyu = 0
            If W_ERR_Mj <> Com01Def.Com01Err.Inv Then
                m_zanJyu = CDec(W_ds_First.Tables(0).Rows(0).Item("SUR"))
            End If

            GetKaisi_JyuZan = 0

        Catch ex As Exception

            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally
            If W_ds_First IsNot Nothing Then
                W_ds_First.Dispose()
                W_ds_First = Nothing
            End If
        End Try

    End Function
    ''' <summary>
    ''' Sets m_zanHtu to the open non-rental purchase-order quantity, ordered minus received, for
    ''' orders dated before KikanFr. SetKaisiSur adds it to the opening stock. Returns 0 or -255.
    ''' </summary>
    Public Function GetKaisi_HtuZan(ByVal PI_HinCd As String, ByRef PO_ErrMsg As String) As Integer
        Dim W_sql As New StringBuilder
        Dim W_ERR_Mj As Com01Def.Com01Err
        Dim W_ds_First As DataSet = Nothing
        GetKaisi_HtuZan = -255

        Try

            PO_ErrMsg = ""
            W_sql.Length = 0

            W_sql.AppendLine("SELECT ")
            W_sql.AppendLine(" IsNull(SUM(B.SUR - IsNull(NYUUKA.SIR_SUR, 0)), 0) AS SUR ")
            W_sql.AppendLine("FROM ")
            W_sql.AppendLine("  D21_HTU_HD AS H ")
            W_sql.AppendLine(" INNER JOIN D22_HTU_BD AS B ON ")
            W_sql.AppendLine("  B.HDATA_NO = H.HDATA_NO AND B.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine(" LEFT JOIN (")
            W_sql.AppendLine("  SELECT HDATA_NO, HMEI_SEQ, SUM(SIR_SUR) AS SIR_SUR FROM D23_HTU_NYUUKA WHERE KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine("  GROUP BY HDATA_NO, HMEI_SEQ")
            W_sql.AppendLine("  ) AS NYUUKA ON ")
            W_sql.AppendLine("  NYUUKA.HDATA_NO = B.HDATA_NO AND NYUUKA.HMEI_SEQ = B.HMEI_SEQ ")
            W_sql.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            W_sql.AppendLine("  B.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            W_sql.AppendLine("WHERE ")
            ' When HtuData is 0, an extra company-code condition with a fixed literal is added
            ' next to the real one at the end of the WHERE. Both conditions apply to the same
            ' column, so unless the two values coincide no row matches and the IsNull sum comes
            ' back as 0.
            If m_Joken.HtuData = 0 Then
                W_sql.AppendLine(" H.KAISYA_CD = 'ZZZZZ' AND ")
            End If

            W_sql.AppendLine(" B.NYUUKA_FL <> " & CStr(1) & " AND ")
            W_sql.AppendLine(" (B.DENKU_CD = '010' OR ")
            W_sql.AppendLine("  B.DENKU_CD = '020' OR ")
            W_sql.AppendLine("  B.DENKU_CD = '030') AND ")
            W_sql.AppendLine(" B.HIN_CD = '" & SqlEsc(PI_HinCd) & "' AND ")
            If m_Joken.SoukoCd <> "" Then
                W_sql.AppendLine("  B.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND ")
            End If
            W_sql.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & CStr(0) & ") <> " & CStr(101) & " AND ")
            W_sql.AppendLine(" H.HAIT_YMD < '" & SqlEsc(m_Joken.KikanFr) & "' AND ")

            W_sql.AppendLine(" H.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")

            W_ds_First = New DataSet
            W_ERR_Mj = gcnnMain.ExecuteAdapter(W_sql.ToString, W_ds_First, "")

            If W_ERR_Mj < Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "発注残データの読み込みに失敗しました（開始残取得）"
                Exit Function
            End If
            ' Zeroed before the Inv test, for the same reason as m_zanJyu.
            m_zanHtu = 0
            If W_ERR_Mj <> Com01Def.Com01Err.Inv Then
                m_zanHtu = CDec(W_ds_First.Tables(0).Rows(0).Item("SUR"))
            End If

            GetKaisi_HtuZan = 0

        Catch ex As Exception

            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally
            If W_ds_First IsNot Nothing Then
                W_ds_First.Dispose()
                W_ds_First = Nothing
            End If
        End Try
    End Function
    ''' <summary>
    ''' Returns in PO_MAX_ST_KAZN_YMD the latest ST_KAZN_YMD over all M53_SOUKO_HIN rows of the
    ''' product, passed through Com06_99toDD, or '' when the product has none. The warehouse filter
    ''' is not applied, so any warehouse's stock-take date counts. Returns 0 on success and -255 on
    ''' a read failure.
    ''' </summary>
    Public Function GetMaxStKaznYmd(ByVal PI_HinCd As String, ByRef PO_MAX_ST_KAZN_YMD As String, ByRef PO_ErrMsg As String) As Integer
        Dim W_sql As New StringBuilder
        Dim W_ds_First As DataSet = Nothing
        GetMaxStKaznYmd = -255

        Try

            PO_ErrMsg = ""
            PO_MAX_ST_KAZN_YMD = ""
            W_sql.Length = 0

            W_sql.AppendLine("SELECT M53.HIN_CD, MAX(M53.ST_KAZN_YMD) AS MAX_ST_KAZN_YMD ")
            W_sql.AppendLine(" FROM")
            W_sql.AppendLine("  M53_SOUKO_HIN AS M53 ")
            W_sql.AppendLine(" WHERE")
            W_sql.AppendLine(" M53.HIN_CD = '" & SqlEsc(PI_HinCd) & "' AND ")
            W_sql.AppendLine(" M53.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")

            W_sql.AppendLine(" GROUP BY M53.HIN_CD ")

            W_ds_First = New DataSet
            Select Case (gcnnMain.ExecuteAdapter(W_sql.ToString, W_ds_First, ""))
                Case Com01Def.Com01Err.Ok

                Case Com01Def.Com01Err.Inv
                    ' GoTo skips reading a row, so the empty output set at the top stands.
                    GoTo Loop_M53_End

                Case Else
                    PO_ErrMsg = "倉庫別商品在庫マスタの読み込みに失敗しました。"
                    Exit Function
            End Select

            If W_ds_First.Tables(0).Rows.Count > 0 Then
                ' GROUP BY on a single code gives at most one row, so Rows(0) is the only row.
                PO_MAX_ST_KAZN_YMD = Com06_99toDD(CStr(W_ds_First.Tables(0).Rows(0).Item("MAX_ST_KAZN_YMD")))
            End If
Loop_M53_End:


            GetMaxStKaznYmd = 0

        Catch ex As Exception

            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name

        Finally
            If W_ds_First IsNot Nothing Then
                W_ds_First.Dispose()
                W_ds_First = Nothing
            End If

        End Try
    End Function

    'SQL文字列リテラル用に引用符をエスケープする
    Private Function SqlEsc(ByVal PI_Value As String) As String
        ' Doubling each single quote keeps a value inside a '...' SQL literal. For example, ab'c
        ' becomes ab''c.
        SqlEsc = Replace(PI_Value, "'", "''")
    End Function

End Module
