' Builds the data for a day-by-day rental calendar report. GetData turns the period held in
' m_Joken into one typKikan entry per day, GetKasi runs one UNION ALL query over order, sales and
' repair tables into the Kasi table of m_ds, and SetRentalData turns those rows into OneLine
' records in m_meiRent. Each OneLine carries a KASI_FL list holding one 0/1 flag per day entry, so
' the report can mark the days a line covers. Rows are grouped by KEY_CD, and each group is
' preceded by a header line whose flags merge those of its rows. GetData is the entry point: it
' creates m_ds, calls GetKasi and then SetRentalData, and disposes m_ds afterwards; all three
' return 0 on success and -255 with a message in PO_ErrMsg on failure.
Option Strict Off
Option Explicit On

Module RentalDataLoader

    '----------------------------------------------------------------------
    ' 構造体
    '----------------------------------------------------------------------
    '検索条件
    Structure Joken
        ''' <summary>
        ''' KikanFr is pasted as a text literal into every branch's period test and compared as text
        ''' with HAIT_YMD and END_YMD. Set it through SetKikanFr so that dateKikanFr, which GetData
        ''' uses to build the day list, stays in step with it.
        ''' </summary>
        Dim KikanFr As String                               '1    ★範囲選択(日付 From)
        Dim KikanTo As String                               '2    ★範囲選択(    To)
        ''' <summary>
        ''' When not empty, each branch keeps only rows whose HIN_CD equals this value exactly; the
        ''' repair branches test H.HIN_CD and the others test the line's B.HIN_CD.
        ''' </summary>
        Dim ItemCode As String                              '3    ★商品コード
        ''' <summary>
        ''' Each non-empty category code adds an equality test on M52.HIN_BNR_CD1, 2 or 3 in all six
        ''' branches, so the filters combine with AND; an empty string adds no test.
        ''' </summary>
        Dim ItemCategoryCode1 As String                     '9    ★商品分類
        Dim ItemCategoryCode2 As String                     '10   ★商品分類
        Dim ItemCategoryCode3 As String                     '11   ★商品分類
        Dim SoukoCd As String                               '17   ★倉庫
        ''' <summary>
        ''' Matched as a substring of either HIN_NM or HIN_NM2 through LIKE '%value%'; SqlStr
        ''' doubles any quote, but % and _ typed by the user keep their LIKE wildcard meaning.
        ''' </summary>
        Dim HinNm_Like As String                            '17  ★商品名検索
        ''' <summary>
        ''' Each non-empty type code adds an equality test on the matching M52.HIN_KBN1 to HIN_KBN5
        ''' column in every branch.
        ''' </summary>
        Dim ItemTypeCode1 As String                         '18   ★商品区分
        Dim ItemTypeCode2 As String                         '19   ★商品区分
        Dim ItemTypeCode3 As String                         '20   ★商品区分
        Dim ItemTypeCode4 As String                         '21   ★商品区分
        Dim ItemTypeCode5 As String                         '22   ★商品区分
        ''' <summary>
        ''' 1 keeps only order and sales lines whose item has a non-zero M52.SET_OYAKO_FL, and it
        ''' switches off all three repair branches.
        ''' </summary>
        Dim SetHin As Integer                               '                 6 ★親子セット品
        ''' <summary>
        ''' 0 makes the 受残, 貸中, 修予 and 修中 branches return a blank END_YMD. The outer date filter can
        ''' then match those rows only through its blank-end terms, and SetRentalData flags every
        ''' day from HAIT_YMD onward for them.
        ''' </summary>
        Dim ReturnDateFlag As Integer                       '                  7 ★返却日表示
        ''' <summary>
        ''' When not empty, filters order and sales headers on TOKSK_CD. Any value switches off the
        ''' repair branches, whose rows carry no customer code.
        ''' </summary>
        Dim TokskCd As String
        ''' <summary>
        ''' 0 keys groups on the item code; 1 keys them on the header customer code and switches off
        ''' all repair branches.
        ''' </summary>
        Dim GroupByCustomer As Integer                      '                  8 ★集約表示
        ''' <summary>
        ''' 1 leaves only the 受残 and 修予 branches able to return rows, 2 only 貸中, 返済, 修中 and 修済, and
        ''' any other value suppresses none of them.
        ''' </summary>
        Dim InquiryMode As Integer                          '                  7 ★初回表示
        ''' <summary>
        ''' Must be exactly 1 for the 受残 branch to return rows.
        ''' </summary>
        Dim ShowRemaining As Integer                        '                  1 ★受注残
        ''' <summary>
        ''' 0 switches off the 貸中 branch; any other value leaves it on.
        ''' </summary>
        Dim SyuKasi As Integer                              '                  1 ★出荷中
        ''' <summary>
        ''' 0 switches off the 返済 branch; any other value leaves it on.
        ''' </summary>
        Dim SyuSumi As Integer                              '                  1 ★出荷済
        ''' <summary>
        ''' Must be exactly 1 for the 修予 branch, which then keeps SYURI_STATE '0'.
        ''' </summary>
        Dim ShowRepairReserved As Integer                   '                  1 ★修理予約
        ''' <summary>
        ''' Must be exactly 1 for the 修中 branch, which then keeps SYURI_STATE '1' or '2'.
        ''' </summary>
        Dim ShowRepairing As Integer                        '                  1 ★修理中
        ''' <summary>
        ''' Must be exactly 1 for the 修済 branch, which then keeps SYURI_STATE '10'.
        ''' </summary>
        Dim SyuSyuSumi As Integer                           '                  1 ★修理済
        ''' <summary>
        ''' When not empty, the header HAIT_YMD must equal it exactly; the repair branches compare
        ''' it with START_YMD instead.
        ''' </summary>
        Dim HaitYmd As String                               '1    ★配送日
        ''' <summary>
        ''' When not empty, the header END_YMD must equal it exactly in every branch.
        ''' </summary>
        Dim EndYmd As String                                '1    ★終了日
        Dim Meisai As Integer                               '1    ★表示方法
        ''' <summary>
        ''' Written only by SetKikanFr and SetKikanTo, and read by GetData as the bounds of the day
        ''' loop.
        ''' </summary>
        Dim dateKikanFr As Date
        Dim dateKikanTo As Date

        ''' <summary>
        ''' Resets the text and flag fields to empty and 0. It leaves dateKikanFr and dateKikanTo as
        ''' they were, so call the setters after it.
        ''' </summary>
        Public Sub Initialize()

            Me.KikanFr = ""
            Me.KikanTo = ""
            Me.ItemCode = ""
            Me.ItemCategoryCode1 = ""
            Me.ItemCategoryCode2 = ""
            Me.ItemCategoryCode3 = ""
            Me.SoukoCd = ""
            Me.HinNm_Like = ""
            Me.ItemTypeCode1 = ""
            Me.ItemTypeCode2 = ""
            Me.ItemTypeCode3 = ""
            Me.ItemTypeCode4 = ""
            Me.ItemTypeCode5 = ""
            Me.SetHin = 0
            Me.ReturnDateFlag = 0
            Me.TokskCd = ""
            Me.GroupByCustomer = 0
            Me.InquiryMode = 0
            Me.ShowRemaining = 0
            Me.SyuKasi = 0
            Me.SyuSumi = 0
            Me.ShowRepairReserved = 0
            Me.ShowRepairing = 0
            Me.SyuSyuSumi = 0
            Me.HaitYmd = ""
            Me.EndYmd = ""
            Me.Meisai = 0
        End Sub

        ''' <summary>
        ''' Stores the text as given for the SQL and also its Date form from Com06_ToDate for the
        ''' day loop, so the two representations cannot drift apart.
        ''' </summary>
        Public Sub SetKikanFr(ByVal PI_ymd As String)
            Me.KikanFr = PI_ymd
            Me.dateKikanFr = Com06_ToDate(Me.KikanFr, False)

        End Sub
        Public Sub SetKikanTo(ByVal PI_ymd As String)
            Me.KikanTo = PI_ymd
            Me.dateKikanTo = Com06_ToDate(Me.KikanTo, False)

        End Sub
    End Structure
    ''' <summary>
    ''' Holds one day column of the calendar; GetData builds one per day, and the KASI_FL lists line
    ''' up with them by index.
    ''' </summary>
    Structure typKikan
        ''' <summary>
        ''' Eight-digit yyyyMMdd text. SetRentalData compares it as a string with HAIT_YMD and
        ''' END_YMD, which matches date order only while those columns use the same eight-digit
        ''' form.
        ''' </summary>
        Dim DateKey As String                      ' 6    ★年月
        Dim dateYmd As DateTime
        ''' <summary>
        ''' Single-character Japanese weekday for the column heading.
        ''' </summary>
        Dim DayOfWeekName As String                '10    ★曜日
        ''' <summary>
        ''' Number of day columns the month heading spans from this day, or -1 when this day is not
        ''' the first entry of its month.
        ''' </summary>
        Dim ColSpan As Long

        ''' <summary>
        ''' The default -1 for PI_ColSpan marks a day that does not start a month segment.
        ''' </summary>
        Public Sub Initialize(ByVal PI_date As Date, Optional ByVal PI_ColSpan As Long = -1)
            Me.dateYmd = PI_date
            ' Invariant format info fixes the digits and the Gregorian calendar whatever the
            ' thread culture is, so the key stays comparable with the stored date text.
            Me.DateKey = PI_date.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            Select Case PI_date.DayOfWeek
                Case DayOfWeek.Monday
                    DayOfWeekName = ("月")
                Case DayOfWeek.Tuesday
                    DayOfWeekName = ("火")
                Case DayOfWeek.Wednesday
                    DayOfWeekName = ("水")
                Case DayOfWeek.Thursday
                    DayOfWeekName = ("木")
                Case DayOfWeek.Friday
                    DayOfWeekName = ("金")
                Case DayOfWeek.Saturday
                    DayOfWeekName = ("土")
                Case DayOfWeek.Sunday
                    DayOfWeekName = ("日")
            End Select
            Me.ColSpan = PI_ColSpan
        End Sub
    End Structure
    '明細
    Structure OneLine
        Dim DATA_SYU As String                        ' 1    ★データ種別
        Dim DATA_NO As Integer                        '       データ番号
        Dim SlipNumber As String                      ' 1    ★伝票番号
        Dim KEY_CD As String                          ' 1    ★キーコード
        Dim KEY_NM As String                          ' 1    ★キー名称
        Dim ItemCode As String                        ' 1    ★品コード
        Dim ItemName As String                        ' 1    ★品名
        Dim TOKSK_CD As String                        ' 1    ▲特殊得意先コード
        Dim TOKSK_NM As String                        ' 1    ★得意先名
        Dim HAIT_YMD As String                        ' 1    ★配送日付
        Dim MEI_END_YMD As String                     ' 1    ★明細終了日
        Dim HENK_YMD As String                        ' 1    ★返却日付
        Dim END_YMD As String                         ' 1    ★終了日付
        Dim SOUKO_CD As String                        ' 1    ★倉庫コード
        Dim SOUKO_RM As String                        ' 1    ★倉庫カナ名称
        Dim Quantity As Decimal                       ' 1    ★数量
        Dim SUMI_SUR As Decimal                       ' 1    ★済数量
        Dim RemainingQuantity As Decimal              ' 1    ★残数量
        ''' <summary>
        ''' Holds one flag per m_kikanList entry, in the same order: 1 when the line covers that
        ''' day, 0 otherwise.
        ''' </summary>
        Dim KASI_FL As List(Of Integer)
        Dim memo As List(Of String)

        ''' <summary>
        ''' A structure created with New has Nothing in its list fields, so this must run before
        ''' KASI_FL is used; it also gives each line its own fresh lists.
        ''' </summary>
        Public Sub Initialize()
            Me.DATA_SYU = ""                        ' 1    ★データ種別
            Me.DATA_NO = 0                         '       データ番号
            Me.SlipNumber = ""                      ' 1    ★伝票番号
            Me.KEY_CD = ""                          ' 1    ★キーコード
            Me.KEY_NM = ""                          ' 1    ★キー名称
            Me.ItemCode = ""                        ' 1    ★品コード
            Me.ItemName = ""                        ' 1    ★品名
            Me.TOKSK_CD = ""                        ' 1    ▲特殊得意先コード
            Me.TOKSK_NM = ""                        ' 1    ★得意先名
            Me.HAIT_YMD = ""                        ' 1    ★配送日付
            Me.MEI_END_YMD = ""                     ' 1    ★明細終了日
            Me.HENK_YMD = ""                        ' 1    ★返却日付
            Me.END_YMD = ""                         ' 1    ★終了日付
            Me.SOUKO_CD = ""                        ' 1    ★倉庫コード
            Me.SOUKO_RM = ""                        ' 1    ★倉庫カナ名称
            Me.Quantity = 0                         ' 1    ★数量
            Me.SUMI_SUR = 0                         ' 1    ★済数量
            Me.RemainingQuantity = 0                ' 1    ★残数量
            Me.KASI_FL = New List(Of Integer)
            Me.memo = New List(Of String)

        End Sub
    End Structure

    '----------------------------------------------------------------------
    ' 定数
    '----------------------------------------------------------------------
    Public Const C_TABLE_KAISI_ZAN As String = "KaisiZan"     ' 開始残テーブル
    Public Const C_TABLE_RUI As String = "HinRui"           ' 品毎累計テーブル
    ''' <summary>
    ''' Name of the DataTable that GetKasi fills in m_ds and that SetRentalData reads.
    ''' </summary>
    Public Const C_TABLE_KASI As String = "Kasi"           ' 貸出データテーブル

    '----------------------------------------------------------------------
    ' グローバル変数
    '----------------------------------------------------------------------

    Public m_meiRent As List(Of OneLine)                    ' レポート明細行

    '----------------------------------------------------------------------
    ' レポートのモジュールレベル変数
    '----------------------------------------------------------------------
    Public m_kikanList As New List(Of typKikan)
    ''' <summary>
    ''' Shared by GetKasi, which fills it, and SetRentalData, which reads it. GetData creates it and
    ''' disposes it in Finally, so it is Nothing outside a GetData call.
    ''' </summary>
    Private m_ds As DataSet                                 ' データセット
    Public m_keizokuUri As Decimal
    Public ContinuingPurchaseAmount As Decimal
    Public m_keizokuSyuri As Decimal
    Public RemainingOrderAmount As Decimal
    Public RemainingReturnAmount As Decimal


    '----------------------------------------------------------------------
    '   SQL文字列リテラル用の値（単一引用符をエスケープ）
    '----------------------------------------------------------------------
    Private Function SqlStr(ByVal PI_value As String) As String
        ' An unset condition field therefore becomes an empty literal '' in the SQL rather than
        ' raising an error.
        If PI_value Is Nothing Then
            Return ""
        End If
        ' Doubling each single quote keeps the value inside its surrounding SQL literal; for
        ' example O'Neil becomes O''Neil.
        Return PI_value.Replace("'", "''")
    End Function

    '----------------------------------------------------------------------
    '   データ取得処理
    ' <返  値>  0 = 成功, 0以外 = 失敗
    '----------------------------------------------------------------------
    Public Function GetData(ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 unless both steps succeed; every Exit Try and every exception leave it
        ' unchanged.
        Dim wrtn As Integer = -255
        Dim wopr As Date
        Dim wymm As Integer

        Try
            PO_ErrMsg = ""

            ' A fresh DataSet on every call, so rows from an earlier run cannot leak into this
            ' one.
            m_ds = New DataSet

            ' Replaced on each call, so callers see only this run's lines even when the run fails
            ' partway.
            m_meiRent = New List(Of OneLine)

            ' Rebuilds the day list before querying, because SetRentalData sizes every KASI_FL
            ' list from it.
            m_kikanList.Clear()
            wymm = 0
            wopr = m_Joken.dateKikanFr
            ' The loop excludes dateKikanTo itself, so the list has as many entries as there are
            ' days from dateKikanFr to dateKikanTo, and it stays empty when the two dates are
            ' equal or reversed.
            Do While wopr < m_Joken.dateKikanTo
                Dim wkikan As New typKikan

                ' wymm holds the month of the previous entry; starting it at 0 makes the first day
                ' open a month segment whatever day of the month the period starts on.
                If wymm <> wopr.Month Then
                    ' The last day of wopr's month, found as the first of the next month minus one
                    ' day.
                    Dim wright As Date = New Date(wopr.AddMonths(1).Year, wopr.AddMonths(1).Month, 1).AddDays(-1)
                    If wright < m_Joken.dateKikanTo Then
                        ' The month ends before dateKikanTo, so the span runs through the month's
                        ' end inclusive: starting on the 20th of a 31-day month gives 31 - 20 + 1
                        ' = 12, matching the 12 entries the loop adds for that month.
                        wkikan.Initialize(wopr, (DateDiff(DateInterval.Day, wopr, wright) + 1))
                    Else
                        ' In the month that holds dateKikanTo the span has no +1, because the loop
                        ' stops before that day: starting on the 1st with dateKikanTo on the 10th
                        ' gives 9, the same as the nine entries for days 1 to 9.
                        wkikan.Initialize(wopr, DateDiff(DateInterval.Day, wopr, m_Joken.dateKikanTo))
                    End If
                    wymm = wopr.Month
                Else
                    ' Any later day of a month already opened gets -1, so only the first listed
                    ' day of each month carries a span.
                    wkikan.Initialize(wopr, -1)
                End If

                m_kikanList.Add(wkikan)
                wopr = wopr.AddDays(1)
            Loop

            '貸出
            If GetKasi(PO_ErrMsg) < 0 Then
                ' PO_ErrMsg keeps the message set by GetKasi, and SetRentalData is not run.
                Exit Try
            End If

            ' Must run after GetKasi and before the Finally below, because it reads the table that
            ' GetKasi put into m_ds.
            If SetRentalData(PO_ErrMsg) < 0 Then
                Exit Try
            End If

            '終了
            wrtn = 0

        Catch ex As Exception
            ' Frame 0 of a stack trace taken here is GetData itself, so the message names this
            ' module and method, not the place where the exception was thrown.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally

            ' Runs on success and failure alike, so m_ds never outlives one GetData call.
            If (Not m_ds Is Nothing) Then
                m_ds.Dispose()
                m_ds = Nothing
            End If

        End Try

        Return wrtn

    End Function

    '----------------------------------------------------------------------
    '貸中
    '----------------------------------------------------------------------
    Public Function GetKasi(ByRef PO_ErrMsg As String) As Integer
        Dim wSQL As New System.Text.StringBuilder()   ' 文字列格納変数
        ' Becomes 0 only after ExecuteAdapter succeeds.
        Dim wrtn As Integer = -255

        Try
            PO_ErrMsg = ""

            wSQL.Length = 0

            ' Six SELECTs joined by UNION ALL make up DATA_ALL. Each must list the same columns in
            ' the same order (DATA_SYU, JYU_URI_FL, KEY_CD, KEY_NM, TOKSK_CD, TOKSK_NM, HIN_CD,
            ' HIN_NM, DATA_NO, DEN_NO, LINE_NO, SOUKO_CD, HAIT_YMD, MEI_END_YMD, HENK_YMD,
            ' END_YMD, HIN_SYU_CD, SUR, SUMI_SUR, ZAN_SUR, SOUKO_RM, TOKSK_RM), because
            ' SetRentalData reads them by name from the combined table.
            wSQL.AppendLine("SELECT DATA_ALL.* FROM (")

            ' Branch 受残 covers order lines from D06 and D07 not flagged as shipped. Each branch is
            ' wrapped as DATA so its outer WHERE can test the computed HAIT_YMD and END_YMD
            ' columns.
            wSQL.AppendLine(" SELECT * FROM ")
            wSQL.AppendLine(" ( SELECT ")
            wSQL.AppendLine(" '受残' AS DATA_SYU, ")
            ' Numbers the branches 2 to 7 in order. SetRentalData sorts on it after the key and
            ' dates, so with equal key and dates an order line comes before a rental, a return and
            ' the repair lines.
            wSQL.AppendLine(" 2 AS JYU_URI_FL, ")
            If m_Joken.GroupByCustomer = 0 Then
                ' For a set component (SET_OYAKO_FL 2) the key is the parent code from
                ' KENSAKU_HIN, then '┗', then the component code. Each component therefore forms
                ' its own group whose key begins with its parent's code; every other line keys on
                ' its own code.
                wSQL.AppendLine(" CASE WHEN B.SET_OYAKO_FL = 2 THEN RTRIM(KENSAKU_HIN.OYA_HIN_CD) + '┗' + RTRIM(B.HIN_CD)  ")
                wSQL.AppendLine("      ELSE  RTRIM(B.HIN_CD) END AS KEY_CD, ")
                ' [セ] marks a set parent (flag 1) and [構] a component (flag 2). ISNULL stops a
                ' missing second name from turning the whole text into NULL.
                wSQL.AppendLine(" CASE WHEN B.SET_OYAKO_FL = 1 THEN '[セ]' +  RTRIM(ISNULL(M52.HIN_NM,'')) + ' ' + RTRIM(ISNULL(M52.HIN_NM2,''))  ")
                wSQL.AppendLine("      WHEN B.SET_OYAKO_FL = 2 THEN '[構]' + RTRIM(ISNULL(M52.HIN_NM,'')) + ' ' + RTRIM(ISNULL(M52.HIN_NM2,''))  ")
                wSQL.AppendLine("      ELSE RTRIM(ISNULL(M52.HIN_NM,'')) + ' ' + RTRIM(ISNULL(M52.HIN_NM2,'')) END AS KEY_NM, ")
            Else
                ' Grouping by customer: the key is the header customer code, and the name comes
                ' from M32 through a LEFT JOIN, so an unknown customer gives a blank name rather
                ' than dropping the row.
                wSQL.AppendLine(" RTRIM(H.TOKSK_CD) AS KEY_CD, ")
                wSQL.AppendLine(" RTRIM(ISNULL(TK.TOKSK_NM1,'')) + ' ' + RTRIM(ISNULL(TK.TOKSK_NM2,'')) AS KEY_NM, ")
            End If
            ' Customer code and name come from the order header, not from M32. The name has no
            ' ISNULL, so a NULL part yields NULL, which reaches SetRentalData as DBNull, where
            ' CStr raises and the Catch returns -255.
            wSQL.AppendLine(" RTRIM(H.TOKSK_CD) AS TOKSK_CD, ")
            wSQL.AppendLine(" RTRIM(H.TOKSK_NM1) + ' ' + RTRIM(H.TOKSK_NM2) AS TOKSK_NM, ")
            ' The display item code keeps only the '┗' prefix for a component, without the parent
            ' code that KEY_CD carries.
            wSQL.AppendLine(" CASE WHEN B.SET_OYAKO_FL = 2 THEN '┗' + RTRIM(B.HIN_CD)  ")
            wSQL.AppendLine("      ELSE  RTRIM(B.HIN_CD) END AS HIN_CD, ")
            wSQL.AppendLine(" CASE WHEN B.SET_OYAKO_FL = 1 THEN '[セ]' +  RTRIM(ISNULL(M52.HIN_NM,'')) + ' ' + RTRIM(ISNULL(M52.HIN_NM2,''))  ")
            wSQL.AppendLine("      WHEN B.SET_OYAKO_FL = 2 THEN '[構]' +  RTRIM(ISNULL(M52.HIN_NM,'')) + ' ' + RTRIM(ISNULL(M52.HIN_NM2,''))  ")
            wSQL.AppendLine("      ELSE RTRIM(ISNULL(M52.HIN_NM,'')) + ' ' + RTRIM(ISNULL(M52.HIN_NM2,'')) END AS HIN_NM, ")
            ' DATA_NO holds JDATA_NO here but DATA_NO in the sales and repair branches, so only
            ' DATA_SYU tells which table a number belongs to.
            wSQL.AppendLine(" H.JDATA_NO AS DATA_NO, ")
            ' Text slip number with a branch prefix. Because the sort on DEN_NO is by characters,
            ' '受No.10' sorts before '受No.9'.
            wSQL.AppendLine(" '受No.' + RTRIM(LTRIM(CONVERT(VARCHAR,H.JYU_NO)))AS DEN_NO, ")
            wSQL.AppendLine(" B.LINE_NO, ")
            wSQL.AppendLine(" B.SOUKO_CD, ")
            wSQL.AppendLine(" H.HAIT_YMD, ")
            wSQL.AppendLine(" B.MEI_END_YMD AS MEI_END_YMD, ")           '明細終了日
            wSQL.AppendLine(" '' AS HENK_YMD, ")
            ' With ReturnDateFlag 0 the end date is blanked, which makes the row open-ended in
            ' both the outer filter and the day flags.
            If m_Joken.ReturnDateFlag = 0 Then
                wSQL.AppendLine(" '' AS END_YMD, ")
            Else
                wSQL.AppendLine(" H.END_YMD, ")
            End If
            wSQL.AppendLine(" B.HIN_SYU_CD, ")
            wSQL.AppendLine(" B.SUR, ")
            ' Shipped quantity, summed per line from D08 through SYUKKA. A line with no shipments
            ' gets 0; for example SUR 5 with shipments of 2 and 1 gives SUMI_SUR 3 and ZAN_SUR 2.
            wSQL.AppendLine(" IsNull(SYUKKA.URI_SUR,0) AS SUMI_SUR, ")
            wSQL.AppendLine(" (B.SUR - IsNull(SYUKKA.URI_SUR,0)) AS ZAN_SUR, ")
            wSQL.AppendLine(" IsNull(SO.SOUKO_RM, '') AS SOUKO_RM, ")
            wSQL.AppendLine(" IsNull(TK.TOKSK_RM, '') AS TOKSK_RM ")

            wSQL.AppendLine("FROM ")
            wSQL.AppendLine("  D06_JYU_HD AS H ")                                              ' 受注データヘッダ
            wSQL.AppendLine(" INNER JOIN D07_JYU_BD AS B ON ")                                 ' 受注データ明細
            wSQL.AppendLine("  B.JDATA_NO = H.JDATA_NO AND B.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            ' KENSAKU_HIN applies the item filters once. For each matching line it returns the
            ' document number, the parent item code and the sequence of the set parent, which is
            ' the line's own sequence when the line is not a component.
            wSQL.AppendLine(" INNER JOIN (")
            ' DISTINCT folds several matching components of one set into a single row, so the join
            ' below does not repeat the order lines.
            wSQL.AppendLine(" SELECT DISTINCT B.JDATA_NO, ")
            ' A component takes its parent's HIN_CD through OYA_B; it falls back to '' when no
            ' parent line is found.
            wSQL.AppendLine(" CASE WHEN B.SET_OYAKO_FL = 2 THEN ISNULL(OYA_B.HIN_CD,'') ELSE B.HIN_CD END AS OYA_HIN_CD, ")
            wSQL.AppendLine(" CASE WHEN B.SET_OYAKO_FL = 2 THEN B.SET_JMEI_SEQ ELSE B.JMEI_SEQ END AS MEI_SEQ ")
            wSQL.AppendLine(" FROM D07_JYU_BD AS B  ")
            wSQL.AppendLine(" LEFT JOIN D07_JYU_BD AS OYA_B ON ")
            ' Self-join that finds the parent line of a component by its JMEI_SEQ.
            wSQL.AppendLine("  OYA_B.JDATA_NO = B.JDATA_NO AND OYA_B.JMEI_SEQ = B.SET_JMEI_SEQ AND B.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            wSQL.AppendLine(" INNER JOIN M52_HIN AS M52 ON ")
            wSQL.AppendLine("  M52.HIN_CD = B.HIN_CD AND M52.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            wSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            wSQL.AppendLine("  B.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            wSQL.AppendLine(" WHERE ")
            ' Every optional test ends in AND, and the closing KAISYA_CD test has none, so the
            ' WHERE stays valid whichever options are present.
            If Not m_Joken.ItemCode = "" Then
                wSQL.AppendLine(" B.HIN_CD = '" & SqlStr(m_Joken.ItemCode) & "' AND ")
            End If
            '親子セット品チェック
            If m_Joken.SetHin = 1 Then
                ' Set filter, in force only when SetHin is exactly 1.
                wSQL.AppendLine(" M52.SET_OYAKO_FL <> 0 AND ")
            End If
            '品名検索
            If Not m_Joken.HinNm_Like = "" Then
                ' Searches both name columns, so a hit in either one keeps the line.
                wSQL.AppendLine("((M52.HIN_NM LIKE '%" & SqlStr(m_Joken.HinNm_Like) & "%') OR (M52.HIN_NM2 LIKE '%" & SqlStr(m_Joken.HinNm_Like) & "%')) AND ")
            End If
            '分類条件
            If Not m_Joken.ItemCategoryCode1 = "" Then
                wSQL.AppendLine(" M52.HIN_BNR_CD1 = '" & SqlStr(m_Joken.ItemCategoryCode1) & "' AND ")
            End If
            If Not m_Joken.ItemCategoryCode2 = "" Then
                wSQL.AppendLine(" M52.HIN_BNR_CD2 = '" & SqlStr(m_Joken.ItemCategoryCode2) & "' AND ")
            End If
            If Not m_Joken.ItemCategoryCode3 = "" Then
                wSQL.AppendLine(" M52.HIN_BNR_CD3 = '" & SqlStr(m_Joken.ItemCategoryCode3) & "' AND ")
            End If
            '区分条件
            If Not m_Joken.ItemTypeCode1 = "" Then
                wSQL.AppendLine(" M52.HIN_KBN1 = '" & SqlStr(m_Joken.ItemTypeCode1) & "' AND ")
            End If
            If Not m_Joken.ItemTypeCode2 = "" Then
                wSQL.AppendLine(" M52.HIN_KBN2 = '" & SqlStr(m_Joken.ItemTypeCode2) & "' AND ")
            End If
            If Not m_Joken.ItemTypeCode3 = "" Then
                wSQL.AppendLine(" M52.HIN_KBN3 = '" & SqlStr(m_Joken.ItemTypeCode3) & "' AND ")
            End If
            If Not m_Joken.ItemTypeCode4 = "" Then
                wSQL.AppendLine(" M52.HIN_KBN4 = '" & SqlStr(m_Joken.ItemTypeCode4) & "' AND ")
            End If
            If Not m_Joken.ItemTypeCode5 = "" Then
                wSQL.AppendLine(" M52.HIN_KBN5 = '" & SqlStr(m_Joken.ItemTypeCode5) & "' AND ")
            End If
            '倉庫
            If Not m_Joken.SoukoCd = "" Then
                wSQL.AppendLine("  B.SOUKO_CD = '" & SqlStr(m_Joken.SoukoCd) & "' AND ")
            End If
            ' Order slip types 410, 420 and 491. The same list is tested again in the outer query
            ' on the joined lines.
            wSQL.AppendLine(" (B.DENKU_CD = '410' OR ")
            wSQL.AppendLine("  B.DENKU_CD = '420' OR ")
            wSQL.AppendLine("  B.DENKU_CD = '491') AND ")
            ' Keeps only lines whose item kind has HIN_SYU_BNR 101; ISNULL turns a missing M62 row
            ' into 0, so such lines are excluded.
            wSQL.AppendLine(" ISNULL(HNS.HIN_SYU_BNR,0) = 101 AND ")
            wSQL.AppendLine("  B.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            wSQL.AppendLine(" ) AS KENSAKU_HIN ON ")
            wSQL.AppendLine("  B.JDATA_NO = KENSAKU_HIN.JDATA_NO AND ")
            ' The OR brings in both the line whose own sequence matched and every component whose
            ' SET_JMEI_SEQ points to it. If a filter matches one component only, its parent and
            ' its sibling components are listed as well.
            wSQL.AppendLine("  (B.JMEI_SEQ = KENSAKU_HIN.MEI_SEQ OR B.SET_JMEI_SEQ = KENSAKU_HIN.MEI_SEQ) AND ")
            wSQL.AppendLine("  B.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            wSQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")                                     ' 得意先
            wSQL.AppendLine("  TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            wSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON ")                                     ' 倉庫
            wSQL.AppendLine("  SO.SOUKO_CD = B.SOUKO_CD AND SO.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            ' M52 is joined again for the names shown; as an INNER JOIN it drops lines whose item
            ' is not in M52 for gstrKaiCd.
            wSQL.AppendLine(" INNER JOIN M52_HIN AS M52 ON ")  ' 商品マスタ
            wSQL.AppendLine("  M52.HIN_CD = B.HIN_CD AND M52.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

            '出荷データ
            wSQL.AppendLine(" LEFT JOIN (")
            ' Shipments are summed per order line before the join, so several shipments of one
            ' line still give one row.
            wSQL.AppendLine("  SELECT JDATA_NO, JMEI_SEQ, SUM(URI_SUR) AS URI_SUR FROM D08_JYU_SYUKKA WHERE KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            wSQL.AppendLine("  GROUP BY JDATA_NO, JMEI_SEQ")
            wSQL.AppendLine("  ) AS SYUKKA ON ")
            wSQL.AppendLine("  SYUKKA.JDATA_NO = B.JDATA_NO AND SYUKKA.JMEI_SEQ = B.JMEI_SEQ ")
            wSQL.AppendLine("WHERE ")
            ' A NULL SYUKKA_FL also fails this test, since a comparison with NULL is never true in
            ' SQL.
            wSQL.AppendLine(" B.SYUKKA_FL <> 1 AND ")       '出荷済は含まない
            '初回表示＝２，或いは受注残を非表示にされた場合
            If m_Joken.ShowRemaining <> 1 Then
                ' Next to the closing test against gstrKaiCd, H.KAISYA_CD = '99999' leaves rows
                ' only if gstrKaiCd itself is '99999', so it turns this branch off. The same
                ' device serves every show or hide switch below.
                wSQL.AppendLine(" H.KAISYA_CD = '99999' AND ")
            End If
            ' Inquiry mode 2 hides this branch as well.
            If m_Joken.InquiryMode = 2 Then
                wSQL.AppendLine(" H.KAISYA_CD = '99999' AND ")
            End If
            wSQL.AppendLine(" (B.DENKU_CD = '410' OR ")
            wSQL.AppendLine("  B.DENKU_CD = '420' OR ")
            wSQL.AppendLine("  B.DENKU_CD = '491') AND ")
            ' Customer, delivery date and end date are exact matches on the header, used only when
            ' given.
            If Not m_Joken.TokskCd = "" Then
                wSQL.AppendLine(" H.TOKSK_CD = '" & SqlStr(m_Joken.TokskCd) & "' AND ")
            End If
            If Not m_Joken.HaitYmd = "" Then
                wSQL.AppendLine(" H.HAIT_YMD = '" & SqlStr(m_Joken.HaitYmd) & "' AND ")
            End If
            If Not m_Joken.EndYmd = "" Then
                wSQL.AppendLine(" H.END_YMD = '" & SqlStr(m_Joken.EndYmd) & "' AND ")
            End If
            wSQL.AppendLine(" H.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            wSQL.AppendLine(" ) AS DATA ")
            wSQL.AppendLine(" WHERE  ")
            '表示期間内（開始）にあるデータ
            wSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & SqlStr(m_Joken.KikanFr) & "' AND DATA.END_YMD < '" & SqlStr(m_Joken.KikanFr) & "') OR ")
            wSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & SqlStr(m_Joken.KikanFr) & "' AND '" & SqlStr(m_Joken.KikanFr) & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & SqlStr(m_Joken.KikanTo) & "') OR ")
            wSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & SqlStr(m_Joken.KikanFr) & "' AND '" & SqlStr(m_Joken.KikanFr) & "' <= DATA.END_YMD AND '" & SqlStr(m_Joken.KikanTo) & "' < DATA.END_YMD) OR ")
            ' A blank END_YMD counts as open-ended; with the last term below, such rows are kept
            ' whenever HAIT_YMD is on or before KikanTo.
            wSQL.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND  DATA.HAIT_YMD < '" & SqlStr(m_Joken.KikanFr) & "') OR ")
            '表示期間内にあるデータ
            wSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & SqlStr(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlStr(m_Joken.KikanTo) & "' AND '" & SqlStr(m_Joken.KikanFr) & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & SqlStr(m_Joken.KikanTo) & "') OR ")
            wSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & SqlStr(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlStr(m_Joken.KikanTo) & "' AND '" & SqlStr(m_Joken.KikanFr) & "' <= DATA.END_YMD AND '" & SqlStr(m_Joken.KikanTo) & "' < DATA.END_YMD) OR ")
            ' Rows that start inside the period: with an end date they need END_YMD on or after
            ' KikanFr, and without one they need nothing more.
            wSQL.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND '" & SqlStr(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlStr(m_Joken.KikanTo) & "')  ")

            '貸中データ
            wSQL.AppendLine(" UNION ALL ")
            ' Branch 貸中 covers sales lines from D11 and D12 that still have quantity out after
            ' returns.
            wSQL.AppendLine(" SELECT * FROM ")
            wSQL.AppendLine(" ( SELECT ")
            wSQL.AppendLine(" '貸中' AS DATA_SYU, ")
            ' 3 puts rentals after order lines with the same key and dates.
            wSQL.AppendLine(" 3 AS JYU_URI_FL, ")
            If m_Joken.GroupByCustomer = 0 Then
                wSQL.AppendLine(" CASE WHEN B.SET_OYAKO_FL = 2 THEN RTRIM(KENSAKU_HIN.OYA_HIN_CD) + '┗' + RTRIM(B.HIN_CD)  ")
                wSQL.AppendLine("      ELSE  RTRIM(B.HIN_CD) END AS KEY_CD, ")
                wSQL.AppendLine(" CASE WHEN B.SET_OYAKO_FL = 1 THEN '[セ]' +  RTRIM(ISNULL(M52.HIN_NM,'')) + ' ' + RTRIM(ISNULL(M52.HIN_NM2,''))  ")
                wSQL.AppendLine("      WHEN B.SET_OYAKO_FL = 2 THEN '[構]' + RTRIM(ISNULL(M52.HIN_NM,'')) + ' ' + RTRIM(ISNULL(M52.HIN_NM2,''))  ")
                wSQL.AppendLine("      ELSE RTRIM(ISNULL(M52.HIN_NM,'')) + ' ' + RTRIM(ISNULL(M52.HIN_NM2,'')) END AS KEY_NM, ")
            Else
                wSQL.AppendLine(" RTRIM(H.TOKSK_CD) AS KEY_CD, ")
                wSQL.AppendLine(" RTRIM(ISNULL(TK.TOKSK_NM1,'')) + ' ' + RTRIM(ISNULL(TK.TOKSK_NM2,'')) AS KEY_NM, ")
            End If
            wSQL.AppendLine(" RTRIM(H.TOKSK_CD) AS TOKSK_CD, ")
            wSQL.AppendLine(" RTRIM(H.TOKSK_NM1) + ' ' + RTRIM(H.TOKSK_NM2) AS TOKSK_NM, ")
            wSQL.AppendLine(" CASE WHEN B.SET_OYAKO_FL = 2 THEN '┗' + RTRIM(B.HIN_CD)  ")
            wSQL.AppendLine("      ELSE  RTRIM(B.HIN_CD) END AS HIN_CD, ")
            wSQL.AppendLine(" CASE WHEN B.SET_OYAKO_FL = 1 THEN '[セ]' +  RTRIM(ISNULL(M52.HIN_NM,'')) + ' ' + RTRIM(ISNULL(M52.HIN_NM2,''))  ")
            wSQL.AppendLine("      WHEN B.SET_OYAKO_FL = 2 THEN '[構]' +  RTRIM(ISNULL(M52.HIN_NM,'')) + ' ' + RTRIM(ISNULL(M52.HIN_NM2,''))  ")
            wSQL.AppendLine("      ELSE RTRIM(ISNULL(M52.HIN_NM,'')) + ' ' + RTRIM(ISNULL(M52.HIN_NM2,'')) END AS HIN_NM, ")
            ' DATA_NO here is the sales header number.
            wSQL.AppendLine(" H.DATA_NO AS DATA_NO, ")
            ' Prefix 売No. marks a sales slip in the shared DEN_NO column.
            wSQL.AppendLine(" '売No.' + RTRIM(LTRIM(CONVERT(VARCHAR,H.DEN_NO))) AS DEN_NO, ")
            wSQL.AppendLine(" B.LINE_NO AS LINE_NO, ")
            wSQL.AppendLine(" B.SOUKO_CD, ")
            wSQL.AppendLine(" H.HAIT_YMD, ")
            wSQL.AppendLine(" B.MEI_END_YMD AS MEI_END_YMD, ")           '明細終了日
            wSQL.AppendLine(" '' AS HENK_YMD, ")
            If m_Joken.ReturnDateFlag = 0 Then
                wSQL.AppendLine(" '' AS END_YMD, ")
            Else
                wSQL.AppendLine(" H.END_YMD, ")
            End If
            wSQL.AppendLine(" B.HIN_SYU_CD, ")
            wSQL.AppendLine(" B.SUR, ")
            ' For rentals the done quantity is the returned quantity from D13; for example SUR 4
            ' with returns of 1 gives SUMI_SUR 1 and ZAN_SUR 3.
            wSQL.AppendLine(" IsNull(HENK.HENK_SUR,0) AS SUMI_SUR, ")
            wSQL.AppendLine(" (B.SUR - IsNull(HENK.HENK_SUR,0)) AS ZAN_SUR, ")
            wSQL.AppendLine(" IsNull(SO.SOUKO_RM, '') AS SOUKO_RM, ")
            wSQL.AppendLine(" IsNull(TK.TOKSK_RM, '') AS TOKSK_RM ")

            wSQL.AppendLine("FROM ")
            wSQL.AppendLine("  D11_URI_HD AS H ")                                              ' 売上データヘッダ
            wSQL.AppendLine(" INNER JOIN D12_URI_BD AS B ON ")                                 ' 売上データ明細
            ' Same shape as the order branch, with DATA_NO and MEI_SEQ in place of JDATA_NO and
            ' JMEI_SEQ.
            wSQL.AppendLine("  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            wSQL.AppendLine(" INNER JOIN (")
            ' Same KENSAKU_HIN pattern, keyed on the sales sequence and SET_MEI_SEQ.
            wSQL.AppendLine(" SELECT DISTINCT B.DATA_NO, ")
            wSQL.AppendLine(" CASE WHEN B.SET_OYAKO_FL = 2 THEN ISNULL(OYA_B.HIN_CD,'') ELSE B.HIN_CD END AS OYA_HIN_CD, ")
            wSQL.AppendLine(" CASE WHEN B.SET_OYAKO_FL = 2 THEN B.SET_MEI_SEQ ELSE B.MEI_SEQ END AS MEI_SEQ ")
            wSQL.AppendLine(" FROM D12_URI_BD AS B  ")
            wSQL.AppendLine(" INNER JOIN M52_HIN AS M52 ON ")
            wSQL.AppendLine("  M52.HIN_CD = B.HIN_CD AND M52.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            wSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            wSQL.AppendLine("  B.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            wSQL.AppendLine(" LEFT JOIN D12_URI_BD AS OYA_B ON ")
            wSQL.AppendLine("  OYA_B.DATA_NO = B.DATA_NO AND OYA_B.MEI_SEQ = B.SET_MEI_SEQ AND B.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

            wSQL.AppendLine(" WHERE ")
            If Not m_Joken.ItemCode = "" Then
                wSQL.AppendLine(" B.HIN_CD = '" & SqlStr(m_Joken.ItemCode) & "' AND ")
            End If
            '親子セット品チェック
            If m_Joken.SetHin = 1 Then
                wSQL.AppendLine(" M52.SET_OYAKO_FL <> 0 AND ")
            End If
            '品名検索
            If Not m_Joken.HinNm_Like = "" Then
                wSQL.AppendLine("((M52.HIN_NM LIKE '%" & SqlStr(m_Joken.HinNm_Like) & "%') OR (M52.HIN_NM2 LIKE '%" & SqlStr(m_Joken.HinNm_Like) & "%')) AND ")
            End If
            '分類条件
            If Not m_Joken.ItemCategoryCode1 = "" Then
                wSQL.AppendLine(" M52.HIN_BNR_CD1 = '" & SqlStr(m_Joken.ItemCategoryCode1) & "' AND ")
            End If
            If Not m_Joken.ItemCategoryCode2 = "" Then
                wSQL.AppendLine(" M52.HIN_BNR_CD2 = '" & SqlStr(m_Joken.ItemCategoryCode2) & "' AND ")
            End If
            If Not m_Joken.ItemCategoryCode3 = "" Then
                wSQL.AppendLine(" M52.HIN_BNR_CD3 = '" & SqlStr(m_Joken.ItemCategoryCode3) & "' AND ")
            End If
            '区分条件
            If Not m_Joken.ItemTypeCode1 = "" Then
                wSQL.AppendLine(" M52.HIN_KBN1 = '" & SqlStr(m_Joken.ItemTypeCode1) & "' AND ")
            End If
            If Not m_Joken.ItemTypeCode2 = "" Then
                wSQL.AppendLine(" M52.HIN_KBN2 = '" & SqlStr(m_Joken.ItemTypeCode2) & "' AND ")
            End If
            If Not m_Joken.ItemTypeCode3 = "" Then
                wSQL.AppendLine(" M52.HIN_KBN3 = '" & SqlStr(m_Joken.ItemTypeCode3) & "' AND ")
            End If
            If Not m_Joken.ItemTypeCode4 = "" Then
                wSQL.AppendLine(" M52.HIN_KBN4 = '" & SqlStr(m_Joken.ItemTypeCode4) & "' AND ")
            End If
            If Not m_Joken.ItemTypeCode5 = "" Then
                wSQL.AppendLine(" M52.HIN_KBN5 = '" & SqlStr(m_Joken.ItemTypeCode5) & "' AND ")
            End If
            '倉庫
            If Not m_Joken.SoukoCd = "" Then
                wSQL.AppendLine("  B.SOUKO_CD = '" & SqlStr(m_Joken.SoukoCd) & "' AND ")
            End If
            ' Sales slip types 510, 520 and 591, tested here and again in the outer query.
            wSQL.AppendLine(" (B.DENKU_CD = '510' OR ")
            wSQL.AppendLine("  B.DENKU_CD = '520' OR ")
            wSQL.AppendLine("  B.DENKU_CD = '591') AND ")
            wSQL.AppendLine(" ISNULL(HNS.HIN_SYU_BNR,0) = 101 AND ")
            wSQL.AppendLine("  B.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            wSQL.AppendLine(" ) AS KENSAKU_HIN ON ")
            wSQL.AppendLine("  B.DATA_NO = KENSAKU_HIN.DATA_NO AND ")
            wSQL.AppendLine("  (B.MEI_SEQ = KENSAKU_HIN.MEI_SEQ OR B.SET_MEI_SEQ = KENSAKU_HIN.MEI_SEQ) AND ")
            wSQL.AppendLine("  B.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            wSQL.AppendLine(" LEFT JOIN D07_JYU_BD AS D07 ON ")
            wSQL.AppendLine("  D07.JDATA_NO = B.JDATA_NO AND D07.JMEI_SEQ = B.JMEI_SEQ AND D07.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            wSQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")                                     ' 得意先
            wSQL.AppendLine("  TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            wSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON ")                                     ' 倉庫
            wSQL.AppendLine("  SO.SOUKO_CD = B.SOUKO_CD AND SO.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

            '売上返品データ
            wSQL.AppendLine(" LEFT JOIN (")
            ' Returns are summed per sales line, so partial returns add up before the remaining
            ' quantity is worked out.
            wSQL.AppendLine("  SELECT DATA_NO, MEI_SEQ, SUM(HENK_SUR) AS HENK_SUR FROM D13_URI_HENKYAK ")
            wSQL.AppendLine("  WHERE KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            wSQL.AppendLine("  GROUP BY DATA_NO, MEI_SEQ")
            wSQL.AppendLine("  ) AS HENK ON ")
            wSQL.AppendLine("  HENK.DATA_NO = B.DATA_NO AND HENK.MEI_SEQ = B.MEI_SEQ ")

            wSQL.AppendLine(" INNER JOIN M52_HIN AS M52 ON ")  ' 商品マスタ
            wSQL.AppendLine("  M52.HIN_CD = B.HIN_CD AND M52.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

            wSQL.AppendLine("WHERE ")

            '初回表示＝１，或いは貸中を非表示にされた場合
            If m_Joken.SyuKasi = 0 Then
                ' 0 hides the rentals; any other value keeps them.
                wSQL.AppendLine(" H.KAISYA_CD = '99999' AND ")
            End If
            ' Inquiry mode 1 hides rentals.
            If m_Joken.InquiryMode = 1 Then
                wSQL.AppendLine(" H.KAISYA_CD = '99999' AND ")
            End If

            ' Only lines with quantity still out. The 返済 branch uses <= 0, so a line falls in
            ' exactly one of the two: SUR 3 with 3 returned is 返済, and with 2 returned it is 貸中
            ' with ZAN_SUR 1.
            wSQL.AppendLine(" (B.SUR - IsNull(HENK.HENK_SUR,0)) > 0 AND ")
            wSQL.AppendLine(" (B.DENKU_CD = '510' OR ")
            wSQL.AppendLine("  B.DENKU_CD = '520' OR ")
            wSQL.AppendLine("  B.DENKU_CD = '591') AND ")
            If Not m_Joken.TokskCd = "" Then
                wSQL.AppendLine(" H.TOKSK_CD = '" & SqlStr(m_Joken.TokskCd) & "' AND ")
            End If
            If Not m_Joken.HaitYmd = "" Then
                wSQL.AppendLine(" H.HAIT_YMD = '" & SqlStr(m_Joken.HaitYmd) & "' AND ")
            End If
            If Not m_Joken.EndYmd = "" Then
                wSQL.AppendLine(" H.END_YMD = '" & SqlStr(m_Joken.EndYmd) & "' AND ")
            End If
            wSQL.AppendLine(" H.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            wSQL.AppendLine(" ) AS DATA ")

            wSQL.AppendLine(" WHERE ")
            '表示期間内（開始）にあるデータ
            wSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & SqlStr(m_Joken.KikanFr) & "' AND DATA.END_YMD < '" & SqlStr(m_Joken.KikanFr) & "') OR ")
            wSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & SqlStr(m_Joken.KikanFr) & "' AND '" & SqlStr(m_Joken.KikanFr) & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & SqlStr(m_Joken.KikanTo) & "') OR ")
            wSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & SqlStr(m_Joken.KikanFr) & "' AND '" & SqlStr(m_Joken.KikanFr) & "' <= DATA.END_YMD AND '" & SqlStr(m_Joken.KikanTo) & "' < DATA.END_YMD) OR ")
            wSQL.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND  DATA.HAIT_YMD < '" & SqlStr(m_Joken.KikanFr) & "') OR ")
            '表示期間内にあるデータ
            wSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & SqlStr(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlStr(m_Joken.KikanTo) & "' AND '" & SqlStr(m_Joken.KikanFr) & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & SqlStr(m_Joken.KikanTo) & "') OR ")
            wSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & SqlStr(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlStr(m_Joken.KikanTo) & "' AND '" & SqlStr(m_Joken.KikanFr) & "' <= DATA.END_YMD AND '" & SqlStr(m_Joken.KikanTo) & "' < DATA.END_YMD) OR ")
            wSQL.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND '" & SqlStr(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlStr(m_Joken.KikanTo) & "')  ")

            '返済データ
            wSQL.AppendLine(" UNION ALL ")
            wSQL.AppendLine(" SELECT * FROM ")
            wSQL.AppendLine(" ( SELECT ")
            ' Branch 返済 covers sales lines fully returned.
            wSQL.AppendLine(" '返済' AS DATA_SYU, ")
            ' 4 puts returns after rentals with the same key and dates.
            wSQL.AppendLine(" 4 AS JYU_URI_FL, ")
            If m_Joken.GroupByCustomer = 0 Then
                wSQL.AppendLine(" CASE WHEN B.SET_OYAKO_FL = 2 THEN RTRIM(KENSAKU_HIN.OYA_HIN_CD) + '┗' + RTRIM(B.HIN_CD)  ")
                wSQL.AppendLine("      ELSE  RTRIM(B.HIN_CD) END AS KEY_CD, ")
                wSQL.AppendLine(" CASE WHEN B.SET_OYAKO_FL = 1 THEN '[セ]' +  RTRIM(ISNULL(M52.HIN_NM,'')) + ' ' + RTRIM(ISNULL(M52.HIN_NM2,''))  ")
                wSQL.AppendLine("      WHEN B.SET_OYAKO_FL = 2 THEN '[構]' + RTRIM(ISNULL(M52.HIN_NM,'')) + ' ' + RTRIM(ISNULL(M52.HIN_NM2,''))  ")
                wSQL.AppendLine("      ELSE RTRIM(ISNULL(M52.HIN_NM,'')) + ' ' + RTRIM(ISNULL(M52.HIN_NM2,'')) END AS KEY_NM, ")
            Else
                wSQL.AppendLine(" RTRIM(H.TOKSK_CD) AS KEY_CD, ")
                wSQL.AppendLine(" RTRIM(ISNULL(TK.TOKSK_NM1,'')) + ' ' + RTRIM(ISNULL(TK.TOKSK_NM2,'')) AS KEY_NM, ")

            End If
            wSQL.AppendLine(" RTRIM(H.TOKSK_CD) AS TOKSK_CD, ")
            wSQL.AppendLine(" RTRIM(H.TOKSK_NM1) + ' ' + RTRIM(H.TOKSK_NM2) AS TOKSK_NM, ")
            wSQL.AppendLine(" CASE WHEN B.SET_OYAKO_FL = 2 THEN '┗' + RTRIM(B.HIN_CD)  ")
            wSQL.AppendLine("      ELSE  RTRIM(B.HIN_CD) END AS HIN_CD, ")

            wSQL.AppendLine(" CASE WHEN B.SET_OYAKO_FL = 1 THEN '[セ]' +  RTRIM(ISNULL(M52.HIN_NM,'')) + ' ' + RTRIM(ISNULL(M52.HIN_NM2,''))  ")
            wSQL.AppendLine("      WHEN B.SET_OYAKO_FL = 2 THEN '[構]' +  RTRIM(ISNULL(M52.HIN_NM,'')) + ' ' + RTRIM(ISNULL(M52.HIN_NM2,''))  ")
            wSQL.AppendLine("      ELSE RTRIM(ISNULL(M52.HIN_NM,'')) + ' ' + RTRIM(ISNULL(M52.HIN_NM2,'')) END AS HIN_NM, ")


            wSQL.AppendLine(" H.DATA_NO AS DATA_NO, ")
            wSQL.AppendLine(" '売No.' + RTRIM(LTRIM(CONVERT(VARCHAR,H.DEN_NO))) AS DEN_NO, ")
            wSQL.AppendLine(" B.LINE_NO AS LINE_NO, ")
            wSQL.AppendLine(" B.SOUKO_CD, ")
            wSQL.AppendLine(" H.HAIT_YMD, ")
            wSQL.AppendLine(" B.MEI_END_YMD AS MEI_END_YMD, ")           '明細終了日
            ' The latest return date, because HENK takes MAX(HENK_YMD) per line.
            wSQL.AppendLine(" ISNULL(HENK.HENK_YMD,'') AS HENK_YMD, ")                  '返却日付
            ' END_YMD is the latest return date whatever ReturnDateFlag says, so a returned line's
            ' flags stop at that day.
            wSQL.AppendLine(" ISNULL(HENK.HENK_YMD,'') AS END_YMD, ")
            wSQL.AppendLine(" B.HIN_SYU_CD, ")
            ' For a returned line ZAN_SUR is 0 or below.
            wSQL.AppendLine(" B.SUR, ")
            wSQL.AppendLine(" IsNull(HENK.HENK_SUR,0) AS SUMI_SUR, ")
            wSQL.AppendLine(" (B.SUR - IsNull(HENK.HENK_SUR,0)) AS ZAN_SUR, ")
            wSQL.AppendLine(" IsNull(SO.SOUKO_RM, '') AS SOUKO_RM, ")
            wSQL.AppendLine(" IsNull(TK.TOKSK_RM, '') AS TOKSK_RM ")

            wSQL.AppendLine("FROM ")
            wSQL.AppendLine("  D11_URI_HD AS H ")                                              ' 売上データヘッダ
            wSQL.AppendLine(" INNER JOIN D12_URI_BD AS B ON ")                                 ' 売上データ明細
            wSQL.AppendLine("  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            wSQL.AppendLine(" INNER JOIN (")
            wSQL.AppendLine(" SELECT DISTINCT B.DATA_NO, ")
            wSQL.AppendLine(" CASE WHEN B.SET_OYAKO_FL = 2 THEN ISNULL(OYA_B.HIN_CD,'') ELSE B.HIN_CD END AS OYA_HIN_CD, ")
            wSQL.AppendLine(" CASE WHEN B.SET_OYAKO_FL = 2 THEN B.SET_MEI_SEQ ELSE B.MEI_SEQ END AS MEI_SEQ ")
            wSQL.AppendLine(" FROM D12_URI_BD AS B  ")
            wSQL.AppendLine(" INNER JOIN M52_HIN AS M52 ON ")
            wSQL.AppendLine("  M52.HIN_CD = B.HIN_CD AND M52.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            wSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            wSQL.AppendLine("  B.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            wSQL.AppendLine(" LEFT JOIN D12_URI_BD AS OYA_B ON ")
            wSQL.AppendLine("  OYA_B.DATA_NO = B.DATA_NO AND OYA_B.MEI_SEQ = B.SET_MEI_SEQ AND B.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            wSQL.AppendLine(" WHERE ")
            If Not m_Joken.ItemCode = "" Then
                wSQL.AppendLine(" B.HIN_CD = '" & SqlStr(m_Joken.ItemCode) & "' AND ")
            End If
            '親子セット品チェック
            If m_Joken.SetHin = 1 Then
                wSQL.AppendLine(" M52.SET_OYAKO_FL <> 0 AND ")
            End If
            '品名検索
            If Not m_Joken.HinNm_Like = "" Then
                wSQL.AppendLine("((M52.HIN_NM LIKE '%" & SqlStr(m_Joken.HinNm_Like) & "%') OR (M52.HIN_NM2 LIKE '%" & SqlStr(m_Joken.HinNm_Like) & "%')) AND ")
            End If
            '分類条件
            If Not m_Joken.ItemCategoryCode1 = "" Then
                wSQL.AppendLine(" M52.HIN_BNR_CD1 = '" & SqlStr(m_Joken.ItemCategoryCode1) & "' AND ")
            End If
            If Not m_Joken.ItemCategoryCode2 = "" Then
                wSQL.AppendLine(" M52.HIN_BNR_CD2 = '" & SqlStr(m_Joken.ItemCategoryCode2) & "' AND ")
            End If
            If Not m_Joken.ItemCategoryCode3 = "" Then
                wSQL.AppendLine(" M52.HIN_BNR_CD3 = '" & SqlStr(m_Joken.ItemCategoryCode3) & "' AND ")
            End If
            '区分条件
            If Not m_Joken.ItemTypeCode1 = "" Then
                wSQL.AppendLine(" M52.HIN_KBN1 = '" & SqlStr(m_Joken.ItemTypeCode1) & "' AND ")
            End If
            If Not m_Joken.ItemTypeCode2 = "" Then
                wSQL.AppendLine(" M52.HIN_KBN2 = '" & SqlStr(m_Joken.ItemTypeCode2) & "' AND ")
            End If
            If Not m_Joken.ItemTypeCode3 = "" Then
                wSQL.AppendLine(" M52.HIN_KBN3 = '" & SqlStr(m_Joken.ItemTypeCode3) & "' AND ")
            End If
            If Not m_Joken.ItemTypeCode4 = "" Then
                wSQL.AppendLine(" M52.HIN_KBN4 = '" & SqlStr(m_Joken.ItemTypeCode4) & "' AND ")
            End If
            If Not m_Joken.ItemTypeCode5 = "" Then
                wSQL.AppendLine(" M52.HIN_KBN5 = '" & SqlStr(m_Joken.ItemTypeCode5) & "' AND ")
            End If
            '倉庫
            If Not m_Joken.SoukoCd = "" Then
                wSQL.AppendLine("  B.SOUKO_CD = '" & SqlStr(m_Joken.SoukoCd) & "' AND ")
            End If
            wSQL.AppendLine(" (B.DENKU_CD = '510' OR ")
            wSQL.AppendLine("  B.DENKU_CD = '520' OR ")
            wSQL.AppendLine("  B.DENKU_CD = '591') AND ")
            wSQL.AppendLine(" ISNULL(HNS.HIN_SYU_BNR,0) = 101 AND ")
            wSQL.AppendLine("  B.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            wSQL.AppendLine(" ) AS KENSAKU_HIN ON ")
            wSQL.AppendLine("  B.DATA_NO = KENSAKU_HIN.DATA_NO AND ")
            wSQL.AppendLine("  (B.MEI_SEQ = KENSAKU_HIN.MEI_SEQ OR B.SET_MEI_SEQ = KENSAKU_HIN.MEI_SEQ) AND ")
            wSQL.AppendLine("  B.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            wSQL.AppendLine(" LEFT JOIN D07_JYU_BD AS D07 ON ")
            wSQL.AppendLine("  D07.JDATA_NO = B.JDATA_NO AND D07.JMEI_SEQ = B.JMEI_SEQ AND D07.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            wSQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")                                     ' 得意先
            wSQL.AppendLine("  TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            wSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON ")                                     ' 倉庫
            wSQL.AppendLine("  SO.SOUKO_CD = B.SOUKO_CD AND SO.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

            '売上返品データ
            wSQL.AppendLine(" LEFT JOIN (")
            ' Also takes MAX(HENK_YMD), which is needed for the end date above.
            wSQL.AppendLine("  SELECT DATA_NO, MEI_SEQ, SUM(HENK_SUR) AS HENK_SUR, MAX(HENK_YMD) AS HENK_YMD FROM D13_URI_HENKYAK ")
            wSQL.AppendLine("  WHERE KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            wSQL.AppendLine("  GROUP BY DATA_NO, MEI_SEQ")
            wSQL.AppendLine("  ) AS HENK ON ")
            wSQL.AppendLine("  HENK.DATA_NO = B.DATA_NO AND HENK.MEI_SEQ = B.MEI_SEQ ")

            wSQL.AppendLine(" INNER JOIN M52_HIN AS M52 ON ")  ' 商品マスタ
            wSQL.AppendLine("  M52.HIN_CD = B.HIN_CD AND M52.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")


            wSQL.AppendLine("WHERE ")
            '初回表示＝１，或いは返済済を非表示にされた場合
            If m_Joken.SyuSumi = 0 Then
                wSQL.AppendLine(" H.KAISYA_CD = '99999' AND ")
            End If
            If m_Joken.InquiryMode = 1 Then
                wSQL.AppendLine(" H.KAISYA_CD = '99999' AND ")
            End If

            ' Keeps lines whose returns reach or exceed the quantity.
            wSQL.AppendLine(" (B.SUR - IsNull(HENK.HENK_SUR,0)) <= 0 AND ")
            wSQL.AppendLine(" (B.DENKU_CD = '510' OR ")
            wSQL.AppendLine("  B.DENKU_CD = '520' OR ")
            wSQL.AppendLine("  B.DENKU_CD = '591') AND ")
            If Not m_Joken.TokskCd = "" Then
                wSQL.AppendLine(" H.TOKSK_CD = '" & SqlStr(m_Joken.TokskCd) & "' AND ")
            End If
            If Not m_Joken.HaitYmd = "" Then
                wSQL.AppendLine(" H.HAIT_YMD = '" & SqlStr(m_Joken.HaitYmd) & "' AND ")
            End If
            If Not m_Joken.EndYmd = "" Then
                wSQL.AppendLine(" H.END_YMD = '" & SqlStr(m_Joken.EndYmd) & "' AND ")
            End If
            wSQL.AppendLine(" H.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            wSQL.AppendLine(" ) AS DATA ")

            wSQL.AppendLine(" WHERE ")
            '表示期間内（開始）にあるデータ
            wSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & SqlStr(m_Joken.KikanFr) & "' AND '" & SqlStr(m_Joken.KikanFr) & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & SqlStr(m_Joken.KikanTo) & "') OR ")
            wSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & SqlStr(m_Joken.KikanFr) & "' AND '" & SqlStr(m_Joken.KikanFr) & "' <= DATA.END_YMD AND '" & SqlStr(m_Joken.KikanTo) & "' < DATA.END_YMD) OR ")
            '表示期間内にあるデータ
            wSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & SqlStr(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlStr(m_Joken.KikanTo) & "' AND '" & SqlStr(m_Joken.KikanFr) & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & SqlStr(m_Joken.KikanTo) & "') OR ")
            wSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & SqlStr(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlStr(m_Joken.KikanTo) & "' AND '" & SqlStr(m_Joken.KikanFr) & "' <= DATA.END_YMD AND '" & SqlStr(m_Joken.KikanTo) & "' < DATA.END_YMD) ")

            '修理予約
            wSQL.AppendLine(" UNION ALL ")
            ' Branch 修予 covers repair records in D61 with SYURI_STATE '0'.
            wSQL.AppendLine(" SELECT * FROM ")
            wSQL.AppendLine(" ( SELECT ")
            wSQL.AppendLine(" '修予' AS DATA_SYU, ")
            ' 5 puts repair reservations after order and sales lines.
            wSQL.AppendLine(" 5 AS JYU_URI_FL, ")

            If m_Joken.GroupByCustomer = 0 Then
                ' Repair rows key on the plain item code, without set prefixes or name markers.
                wSQL.AppendLine(" RTRIM(H.HIN_CD) AS KEY_CD, ")
                wSQL.AppendLine(" RTRIM(ISNULL(M52.HIN_NM,'')) + ' ' + RTRIM(ISNULL(M52.HIN_NM2,'')) AS KEY_NM, ")
            Else
                ' The key is blank under customer grouping, but the branch is switched off in that
                ' mode anyway.
                wSQL.AppendLine(" '' AS KEY_CD, ")
                wSQL.AppendLine(" '' AS KEY_NM, ")
            End If
            ' No customer code; the name column takes SYRSK_NM1, which also fills TOKSK_RM.
            wSQL.AppendLine(" '' AS TOKSK_CD, ")
            wSQL.AppendLine(" H.SYRSK_NM1 AS TOKSK_NM, ")
            wSQL.AppendLine(" RTRIM(H.HIN_CD) AS HIN_CD, ")

            wSQL.AppendLine(" RTRIM(ISNULL(M52.HIN_NM,'')) + ' ' + RTRIM(ISNULL(M52.HIN_NM2,'')) AS HIN_NM, ")

            wSQL.AppendLine(" H.DATA_NO AS DATA_NO, ")
            wSQL.AppendLine(" '修No.' + RTRIM(LTRIM(CONVERT(VARCHAR,H.DEN_NO))) AS DEN_NO, ")
            ' Repair records have no lines, so LINE_NO is 0 for the sort.
            wSQL.AppendLine(" 0 AS LINE_NO, ")
            wSQL.AppendLine(" H.SOUKO_CD, ")
            ' START_YMD takes the HAIT_YMD slot, so the period filter and the day flags treat the
            ' repair start like a delivery date.
            wSQL.AppendLine(" H.START_YMD AS HAIT_YMD, ")
            wSQL.AppendLine(" H.END_YMD AS MEI_END_YMD, ")           '明細終了日
            wSQL.AppendLine(" '' AS HENK_YMD, ")
            If m_Joken.ReturnDateFlag = 0 Then
                wSQL.AppendLine(" '' AS END_YMD, ")
            Else
                wSQL.AppendLine(" H.END_YMD AS END_YMD, ")
            End If
            wSQL.AppendLine(" '' AS HIN_SYU_CD, ")
            wSQL.AppendLine(" H.SUR, ")
            ' Repair rows report no done or remaining quantity.
            wSQL.AppendLine(" 0 AS SUMI_SUR, ")
            wSQL.AppendLine(" 0 AS ZAN_SUR, ")
            wSQL.AppendLine(" IsNull(SO.SOUKO_RM, '') AS SOUKO_RM, ")
            wSQL.AppendLine(" H.SYRSK_NM1 AS TOKSK_RM ")

            wSQL.AppendLine("FROM ")
            wSQL.AppendLine("  D61_SYURI AS H ")                                              ' 修理データ
            wSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON ")                                     ' 倉庫
            wSQL.AppendLine("  SO.SOUKO_CD = H.SOUKO_CD AND SO.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            wSQL.AppendLine(" INNER JOIN M52_HIN AS M52 ON ")  ' 商品マスタ
            ' No slip type or item kind filter applies to repair rows, only the item filters
            ' below.
            wSQL.AppendLine("  M52.HIN_CD = H.HIN_CD AND M52.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            wSQL.AppendLine("WHERE ")

            If Not m_Joken.ItemCode = "" Then
                wSQL.AppendLine(" H.HIN_CD = '" & SqlStr(m_Joken.ItemCode) & "' AND ")
            End If
            '品名検索
            If Not m_Joken.HinNm_Like = "" Then
                wSQL.AppendLine("((M52.HIN_NM LIKE '%" & SqlStr(m_Joken.HinNm_Like) & "%') OR (M52.HIN_NM2 LIKE '%" & SqlStr(m_Joken.HinNm_Like) & "%')) AND ")
            End If
            '分類条件
            If Not m_Joken.ItemCategoryCode1 = "" Then
                wSQL.AppendLine(" M52.HIN_BNR_CD1 = '" & SqlStr(m_Joken.ItemCategoryCode1) & "' AND ")
            End If
            If Not m_Joken.ItemCategoryCode2 = "" Then
                wSQL.AppendLine(" M52.HIN_BNR_CD2 = '" & SqlStr(m_Joken.ItemCategoryCode2) & "' AND ")
            End If
            If Not m_Joken.ItemCategoryCode3 = "" Then
                wSQL.AppendLine(" M52.HIN_BNR_CD3 = '" & SqlStr(m_Joken.ItemCategoryCode3) & "' AND ")
            End If
            '区分条件
            If Not m_Joken.ItemTypeCode1 = "" Then
                wSQL.AppendLine(" M52.HIN_KBN1 = '" & SqlStr(m_Joken.ItemTypeCode1) & "' AND ")
            End If
            If Not m_Joken.ItemTypeCode2 = "" Then
                wSQL.AppendLine(" M52.HIN_KBN2 = '" & SqlStr(m_Joken.ItemTypeCode2) & "' AND ")
            End If
            If Not m_Joken.ItemTypeCode3 = "" Then
                wSQL.AppendLine(" M52.HIN_KBN3 = '" & SqlStr(m_Joken.ItemTypeCode3) & "' AND ")
            End If
            If Not m_Joken.ItemTypeCode4 = "" Then
                wSQL.AppendLine(" M52.HIN_KBN4 = '" & SqlStr(m_Joken.ItemTypeCode4) & "' AND ")
            End If
            If Not m_Joken.ItemTypeCode5 = "" Then
                wSQL.AppendLine(" M52.HIN_KBN5 = '" & SqlStr(m_Joken.ItemTypeCode5) & "' AND ")
            End If
            '倉庫
            If Not m_Joken.SoukoCd = "" Then
                wSQL.AppendLine("  H.SOUKO_CD = '" & SqlStr(m_Joken.SoukoCd) & "' AND ")
            End If
            '親子セット品チェック
            If m_Joken.SetHin = 1 Then
                ' The set filter cannot apply to repair rows, so it hides them.
                wSQL.AppendLine(" H.KAISYA_CD = '99999' AND ")
            End If
            '修予が包含される場合
            If m_Joken.ShowRepairReserved = 1 Then
                ' State '0' is compared as text.
                wSQL.AppendLine(" H.SYURI_STATE = '0' AND ")
            Else
                ' ShowRepairReserved other than 1 hides this branch.
                wSQL.AppendLine(" H.KAISYA_CD = '99999' AND ")
            End If
            '初回表示＝２，或いは修理予約を非表示にされた場合
            If m_Joken.InquiryMode = 2 Then
                ' Inquiry mode 2 hides reservations.
                wSQL.AppendLine(" H.KAISYA_CD = '99999' AND ")
            End If
            ' Repair rows have no customer key, so customer grouping hides them.
            If m_Joken.GroupByCustomer = 1 Then                   '集約表示の場合、修理情報は非表示
                wSQL.AppendLine(" H.KAISYA_CD = '99999' AND ")
            End If
            '得意先
            If Not m_Joken.TokskCd = "" Then
                ' Any customer filter hides repair rows, since they have no customer code.
                wSQL.AppendLine(" H.KAISYA_CD = '99999' AND ")
            End If
            If Not m_Joken.HaitYmd = "" Then
                ' The delivery-date condition is matched against START_YMD for repairs.
                wSQL.AppendLine(" H.START_YMD = '" & SqlStr(m_Joken.HaitYmd) & "' AND ")
            End If
            If Not m_Joken.EndYmd = "" Then
                wSQL.AppendLine(" H.END_YMD = '" & SqlStr(m_Joken.EndYmd) & "' AND ")
            End If
            wSQL.AppendLine(" H.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            wSQL.AppendLine(" ) AS DATA ")

            wSQL.AppendLine(" WHERE  ")
            '表示期間内（開始）にあるデータ
            wSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & SqlStr(m_Joken.KikanFr) & "' AND '" & SqlStr(m_Joken.KikanFr) & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & SqlStr(m_Joken.KikanTo) & "') OR ")
            wSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & SqlStr(m_Joken.KikanFr) & "' AND '" & SqlStr(m_Joken.KikanFr) & "' <= DATA.END_YMD AND '" & SqlStr(m_Joken.KikanTo) & "' < DATA.END_YMD) OR ")
            wSQL.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND  DATA.HAIT_YMD < '" & SqlStr(m_Joken.KikanFr) & "') OR ")
            '表示期間内にあるデータ
            wSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & SqlStr(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlStr(m_Joken.KikanTo) & "' AND '" & SqlStr(m_Joken.KikanFr) & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & SqlStr(m_Joken.KikanTo) & "') OR ")
            wSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & SqlStr(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlStr(m_Joken.KikanTo) & "' AND '" & SqlStr(m_Joken.KikanFr) & "' <= DATA.END_YMD AND '" & SqlStr(m_Joken.KikanTo) & "' < DATA.END_YMD) OR ")
            wSQL.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND '" & SqlStr(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlStr(m_Joken.KikanTo) & "')  ")


            '修理中データ
            wSQL.AppendLine(" UNION ALL ")
            wSQL.AppendLine(" SELECT * FROM ")
            wSQL.AppendLine(" ( SELECT ")
            ' Branch 修中 covers repairs in progress.
            wSQL.AppendLine(" '修中' AS DATA_SYU, ")                                           '修理中
            ' 6 puts repairs in progress after reservations.
            wSQL.AppendLine(" 6 AS JYU_URI_FL, ")
            If m_Joken.GroupByCustomer = 0 Then
                wSQL.AppendLine(" RTRIM(H.HIN_CD) AS KEY_CD, ")
                wSQL.AppendLine(" RTRIM(ISNULL(M52.HIN_NM,'')) + ' ' + RTRIM(ISNULL(M52.HIN_NM2,'')) AS KEY_NM, ")
            Else
                wSQL.AppendLine(" '' AS KEY_CD, ")
                wSQL.AppendLine(" '' AS KEY_NM, ")
            End If
            wSQL.AppendLine(" '' AS TOKSK_CD, ")
            wSQL.AppendLine(" H.SYRSK_NM1 AS TOKSK_NM, ")
            wSQL.AppendLine(" RTRIM(H.HIN_CD) AS HIN_CD, ")

            wSQL.AppendLine(" RTRIM(ISNULL(M52.HIN_NM,'')) + ' ' + RTRIM(ISNULL(M52.HIN_NM2,'')) AS HIN_NM, ")

            wSQL.AppendLine(" H.DATA_NO AS DATA_NO, ")
            wSQL.AppendLine(" '修No.' + RTRIM(LTRIM(CONVERT(VARCHAR,H.DEN_NO))) AS DEN_NO, ")
            wSQL.AppendLine(" 0 AS LINE_NO, ")
            wSQL.AppendLine(" H.SOUKO_CD, ")
            wSQL.AppendLine(" H.START_YMD AS HAIT_YMD, ")
            wSQL.AppendLine(" H.END_YMD AS MEI_END_YMD, ")           '明細終了日
            wSQL.AppendLine(" '' AS HENK_YMD, ")
            If m_Joken.ReturnDateFlag = 0 Then
                wSQL.AppendLine(" '' AS END_YMD, ")
            Else
                wSQL.AppendLine(" H.END_YMD AS END_YMD, ")
            End If
            wSQL.AppendLine(" '' AS HIN_SYU_CD, ")
            wSQL.AppendLine(" H.SUR, ")
            wSQL.AppendLine(" 0 AS SUMI_SUR, ")
            wSQL.AppendLine(" 0 AS ZAN_SUR, ")
            wSQL.AppendLine(" IsNull(SO.SOUKO_RM, '') AS SOUKO_RM, ")
            wSQL.AppendLine(" H.SYRSK_NM1 AS TOKSK_RM ")

            wSQL.AppendLine("FROM ")
            wSQL.AppendLine("  D61_SYURI AS H ")                                              ' 修理データ
            wSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON ")                                     ' 倉庫
            wSQL.AppendLine("  SO.SOUKO_CD = H.SOUKO_CD AND SO.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            wSQL.AppendLine(" INNER JOIN M52_HIN AS M52 ON ")  ' 商品マスタ
            wSQL.AppendLine("  M52.HIN_CD = H.HIN_CD AND M52.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            wSQL.AppendLine("WHERE ")

            If Not m_Joken.ItemCode = "" Then
                wSQL.AppendLine(" H.HIN_CD = '" & SqlStr(m_Joken.ItemCode) & "' AND ")
            End If
            '親子セット品チェック
            If m_Joken.SetHin = 1 Then
                wSQL.AppendLine(" H.KAISYA_CD = '99999' AND ")
            End If
            '品名検索
            If Not m_Joken.HinNm_Like = "" Then
                wSQL.AppendLine("((M52.HIN_NM LIKE '%" & SqlStr(m_Joken.HinNm_Like) & "%') OR (M52.HIN_NM2 LIKE '%" & SqlStr(m_Joken.HinNm_Like) & "%')) AND ")
            End If
            '分類条件
            If Not m_Joken.ItemCategoryCode1 = "" Then
                wSQL.AppendLine(" M52.HIN_BNR_CD1 = '" & SqlStr(m_Joken.ItemCategoryCode1) & "' AND ")
            End If
            If Not m_Joken.ItemCategoryCode2 = "" Then
                wSQL.AppendLine(" M52.HIN_BNR_CD2 = '" & SqlStr(m_Joken.ItemCategoryCode2) & "' AND ")
            End If
            If Not m_Joken.ItemCategoryCode3 = "" Then
                wSQL.AppendLine(" M52.HIN_BNR_CD3 = '" & SqlStr(m_Joken.ItemCategoryCode3) & "' AND ")
            End If
            '区分条件
            If Not m_Joken.ItemTypeCode1 = "" Then
                wSQL.AppendLine(" M52.HIN_KBN1 = '" & SqlStr(m_Joken.ItemTypeCode1) & "' AND ")
            End If
            If Not m_Joken.ItemTypeCode2 = "" Then
                wSQL.AppendLine(" M52.HIN_KBN2 = '" & SqlStr(m_Joken.ItemTypeCode2) & "' AND ")
            End If
            If Not m_Joken.ItemTypeCode3 = "" Then
                wSQL.AppendLine(" M52.HIN_KBN3 = '" & SqlStr(m_Joken.ItemTypeCode3) & "' AND ")
            End If
            If Not m_Joken.ItemTypeCode4 = "" Then
                wSQL.AppendLine(" M52.HIN_KBN4 = '" & SqlStr(m_Joken.ItemTypeCode4) & "' AND ")
            End If
            If Not m_Joken.ItemTypeCode5 = "" Then
                wSQL.AppendLine(" M52.HIN_KBN5 = '" & SqlStr(m_Joken.ItemTypeCode5) & "' AND ")
            End If
            '倉庫
            If Not m_Joken.SoukoCd = "" Then
                wSQL.AppendLine("  H.SOUKO_CD = '" & SqlStr(m_Joken.SoukoCd) & "' AND ")
            End If
            '修理中を非表示にされた場合
            If m_Joken.ShowRepairing = 1 Then
                ' States '1' or '2' count as in progress.
                wSQL.AppendLine(" (H.SYURI_STATE = '1' OR H.SYURI_STATE = '2') AND ")
            Else
                wSQL.AppendLine(" H.KAISYA_CD = '99999' AND ")
            End If
            ' Inquiry mode 1 hides repairs in progress.
            If m_Joken.InquiryMode = 1 Then
                wSQL.AppendLine(" H.KAISYA_CD = '99999' AND ")
            End If
            If m_Joken.GroupByCustomer = 1 Then                   '集約表示の場合、修理情報は非表示
                wSQL.AppendLine(" H.KAISYA_CD = '99999' AND ")
            End If
            '得意先
            If Not m_Joken.TokskCd = "" Then
                wSQL.AppendLine(" H.KAISYA_CD = '99999' AND ")
            End If
            If Not m_Joken.HaitYmd = "" Then
                wSQL.AppendLine(" H.START_YMD = '" & SqlStr(m_Joken.HaitYmd) & "' AND ")
            End If
            If Not m_Joken.EndYmd = "" Then
                wSQL.AppendLine(" H.END_YMD = '" & SqlStr(m_Joken.EndYmd) & "' AND ")
            End If
            wSQL.AppendLine(" H.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            wSQL.AppendLine(" ) AS DATA ")

            wSQL.AppendLine(" WHERE  ")
            '表示期間内（開始）にあるデータ
            wSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & SqlStr(m_Joken.KikanFr) & "' AND DATA.END_YMD < '" & SqlStr(m_Joken.KikanFr) & "') OR ")
            wSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & SqlStr(m_Joken.KikanFr) & "' AND '" & SqlStr(m_Joken.KikanFr) & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & SqlStr(m_Joken.KikanTo) & "') OR ")
            wSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & SqlStr(m_Joken.KikanFr) & "' AND '" & SqlStr(m_Joken.KikanFr) & "' <= DATA.END_YMD AND '" & SqlStr(m_Joken.KikanTo) & "' < DATA.END_YMD) OR ")
            wSQL.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND  DATA.HAIT_YMD < '" & SqlStr(m_Joken.KikanFr) & "') OR ")
            '表示期間内にあるデータ
            wSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & SqlStr(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlStr(m_Joken.KikanTo) & "' AND '" & SqlStr(m_Joken.KikanFr) & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & SqlStr(m_Joken.KikanTo) & "') OR ")
            wSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & SqlStr(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlStr(m_Joken.KikanTo) & "' AND '" & SqlStr(m_Joken.KikanFr) & "' <= DATA.END_YMD AND '" & SqlStr(m_Joken.KikanTo) & "' < DATA.END_YMD) OR ")
            wSQL.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND '" & SqlStr(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlStr(m_Joken.KikanTo) & "')  ")

            '修理済みデータ
            wSQL.AppendLine(" UNION ALL ")
            wSQL.AppendLine(" SELECT * FROM ")
            wSQL.AppendLine(" ( SELECT ")
            ' Branch 修済 covers finished repairs.
            wSQL.AppendLine(" '修済' AS DATA_SYU, ")                                           '修理済
            ' 7 makes finished repairs the last kind within a key and dates.
            wSQL.AppendLine(" 7 AS JYU_URI_FL, ")
            If m_Joken.GroupByCustomer = 0 Then
                wSQL.AppendLine(" RTRIM(H.HIN_CD) AS KEY_CD, ")
                wSQL.AppendLine(" RTRIM(ISNULL(M52.HIN_NM,'')) + ' ' + RTRIM(ISNULL(M52.HIN_NM2,'')) AS KEY_NM, ")
            Else
                wSQL.AppendLine(" '' AS KEY_CD, ")
                wSQL.AppendLine(" '' AS KEY_NM, ")
            End If
            wSQL.AppendLine(" '' AS TOKSK_CD, ")
            wSQL.AppendLine(" H.SYRSK_NM1 AS TOKSK_NM, ")
            wSQL.AppendLine(" RTRIM(H.HIN_CD) AS HIN_CD, ")

            wSQL.AppendLine(" RTRIM(ISNULL(M52.HIN_NM,'')) + ' ' + RTRIM(ISNULL(M52.HIN_NM2,'')) AS HIN_NM, ")

            wSQL.AppendLine(" H.DATA_NO AS DATA_NO, ")
            wSQL.AppendLine(" '修No.' + RTRIM(LTRIM(CONVERT(VARCHAR,H.DEN_NO))) AS DEN_NO, ")
            wSQL.AppendLine(" 0 AS LINE_NO, ")
            wSQL.AppendLine(" H.SOUKO_CD, ")
            wSQL.AppendLine(" H.START_YMD AS HAIT_YMD, ")
            wSQL.AppendLine(" H.END_YMD AS MEI_END_YMD, ")           '明細終了日
            ' Return date and end date both take H.END_YMD whatever ReturnDateFlag is, so the day
            ' flags stop at the repair end.
            wSQL.AppendLine(" H.END_YMD AS HENK_YMD, ")          '返却日付=終了日付　明細が違うことに注意
            wSQL.AppendLine(" H.END_YMD AS END_YMD, ")
            wSQL.AppendLine(" '' AS HIN_SYU_CD, ")
            wSQL.AppendLine(" H.SUR, ")
            wSQL.AppendLine(" 0 AS SUMI_SUR, ")
            wSQL.AppendLine(" 0 AS ZAN_SUR, ")
            wSQL.AppendLine(" IsNull(SO.SOUKO_RM, '') AS SOUKO_RM, ")
            wSQL.AppendLine(" H.SYRSK_NM1 AS TOKSK_RM ")

            wSQL.AppendLine("FROM ")
            wSQL.AppendLine("  D61_SYURI AS H ")                                              ' 修理データ
            wSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON ")                                     ' 倉庫
            wSQL.AppendLine("  SO.SOUKO_CD = H.SOUKO_CD AND SO.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            wSQL.AppendLine(" INNER JOIN M52_HIN AS M52 ON ")  ' 商品マスタ
            wSQL.AppendLine("  M52.HIN_CD = H.HIN_CD AND M52.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")

            wSQL.AppendLine("WHERE ")

            If Not m_Joken.ItemCode = "" Then
                wSQL.AppendLine(" H.HIN_CD = '" & SqlStr(m_Joken.ItemCode) & "' AND ")
            End If
            '親子セット品チェック
            If m_Joken.SetHin = 1 Then
                wSQL.AppendLine(" H.KAISYA_CD = '99999' AND ")
            End If
            '品名検索
            If Not m_Joken.HinNm_Like = "" Then
                wSQL.AppendLine("((M52.HIN_NM LIKE '%" & SqlStr(m_Joken.HinNm_Like) & "%') OR (M52.HIN_NM2 LIKE '%" & SqlStr(m_Joken.HinNm_Like) & "%')) AND ")
            End If
            '分類条件
            If Not m_Joken.ItemCategoryCode1 = "" Then
                wSQL.AppendLine(" M52.HIN_BNR_CD1 = '" & SqlStr(m_Joken.ItemCategoryCode1) & "' AND ")
            End If
            If Not m_Joken.ItemCategoryCode2 = "" Then
                wSQL.AppendLine(" M52.HIN_BNR_CD2 = '" & SqlStr(m_Joken.ItemCategoryCode2) & "' AND ")
            End If
            If Not m_Joken.ItemCategoryCode3 = "" Then
                wSQL.AppendLine(" M52.HIN_BNR_CD3 = '" & SqlStr(m_Joken.ItemCategoryCode3) & "' AND ")
            End If
            '区分条件
            If Not m_Joken.ItemTypeCode1 = "" Then
                wSQL.AppendLine(" M52.HIN_KBN1 = '" & SqlStr(m_Joken.ItemTypeCode1) & "' AND ")
            End If
            If Not m_Joken.ItemTypeCode2 = "" Then
                wSQL.AppendLine(" M52.HIN_KBN2 = '" & SqlStr(m_Joken.ItemTypeCode2) & "' AND ")
            End If
            If Not m_Joken.ItemTypeCode3 = "" Then
                wSQL.AppendLine(" M52.HIN_KBN3 = '" & SqlStr(m_Joken.ItemTypeCode3) & "' AND ")
            End If
            If Not m_Joken.ItemTypeCode4 = "" Then
                wSQL.AppendLine(" M52.HIN_KBN4 = '" & SqlStr(m_Joken.ItemTypeCode4) & "' AND ")
            End If
            If Not m_Joken.ItemTypeCode5 = "" Then
                wSQL.AppendLine(" M52.HIN_KBN5 = '" & SqlStr(m_Joken.ItemTypeCode5) & "' AND ")
            End If
            '倉庫
            If Not m_Joken.SoukoCd = "" Then
                wSQL.AppendLine("  H.SOUKO_CD = '" & SqlStr(m_Joken.SoukoCd) & "' AND ")
            End If
            If m_Joken.SyuSyuSumi = 1 Then
                ' State '10' is compared as text; SyuSyuSumi other than 1 hides this branch.
                wSQL.AppendLine(" H.SYURI_STATE = '10'  AND ")
            Else
                wSQL.AppendLine(" H.KAISYA_CD = '99999' AND ")
            End If

            '初回表示＝１の場合
            If m_Joken.InquiryMode = 1 Then
                ' Inquiry mode 1 hides finished repairs.
                wSQL.AppendLine(" H.KAISYA_CD = '99999' AND ")
            End If
            If m_Joken.GroupByCustomer = 1 Then                   '集約表示の場合、修理情報は非表示
                wSQL.AppendLine(" H.KAISYA_CD = '99999' AND ")
            End If
            '得意先
            If Not m_Joken.TokskCd = "" Then
                wSQL.AppendLine(" H.KAISYA_CD = '99999' AND ")
            End If
            If Not m_Joken.HaitYmd = "" Then
                wSQL.AppendLine(" H.START_YMD = '" & SqlStr(m_Joken.HaitYmd) & "' AND ")
            End If
            If Not m_Joken.EndYmd = "" Then
                wSQL.AppendLine(" H.END_YMD = '" & SqlStr(m_Joken.EndYmd) & "' AND ")
            End If
            wSQL.AppendLine(" H.KAISYA_CD = '" & SqlStr(gstrKaiCd) & "' ")
            wSQL.AppendLine(" ) AS DATA ")

            wSQL.AppendLine(" WHERE  ")
            '表示期間内（開始）にあるデータ
            wSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & SqlStr(m_Joken.KikanFr) & "' AND '" & SqlStr(m_Joken.KikanFr) & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & SqlStr(m_Joken.KikanTo) & "') OR ")
            wSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & SqlStr(m_Joken.KikanFr) & "' AND '" & SqlStr(m_Joken.KikanFr) & "' <= DATA.END_YMD AND '" & SqlStr(m_Joken.KikanTo) & "' < DATA.END_YMD) OR ")
            '表示期間内にあるデータ
            wSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & SqlStr(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlStr(m_Joken.KikanTo) & "' AND '" & SqlStr(m_Joken.KikanFr) & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & SqlStr(m_Joken.KikanTo) & "') OR ")
            wSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & SqlStr(m_Joken.KikanFr) & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & SqlStr(m_Joken.KikanTo) & "' AND '" & SqlStr(m_Joken.KikanFr) & "' <= DATA.END_YMD AND '" & SqlStr(m_Joken.KikanTo) & "' < DATA.END_YMD) ")

            ' Closes DATA_ALL around all six branches.
            wSQL.AppendLine(" ) AS DATA_ALL ")
            ' SetRentalData re-sorts the rows, so this order affects only the raw table.
            wSQL.AppendLine("ORDER BY DATA_ALL.HAIT_YMD ASC, DATA_ALL.END_YMD ASC, DATA_ALL.DEN_NO ASC, DATA_ALL.LINE_NO ASC ")

            ' A negative result counts as failure; on success m_ds holds the rows in a table named
            ' by C_TABLE_KASI.
            If gcnnMain.ExecuteAdapter(wSQL.ToString, m_ds, C_TABLE_KASI) < 0 Then

                ' Replaces any message with a fixed read-failure text.
                PO_ErrMsg = "貸出データの読み込みに失敗しました"
                Exit Try

            End If
            '終了
            wrtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return wrtn
    End Function
    '****************************************************************************************
    'メイン処理
    '****************************************************************************************
    '----------------------------------------------------------------------
    '   明細データ作成 P1
    ' <返  値>  0 = 成功, 0以外 = 失敗
    '----------------------------------------------------------------------
    Public Function SetRentalData(ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 until every row has been turned into lines.
        Dim wrtn As Integer = -255
        Dim wi As Integer
        Dim wi2 As Integer
        Dim wi3 As Integer
        ' Set to 1 when a row starts a new key, which asks for a header line before that row's
        ' detail.
        Dim klink As Integer

        Try
            PO_ErrMsg = ""

            klink = 0

            'ヘッダ行

            Dim rowsH As DataRow() = m_ds.Tables(C_TABLE_KASI).Select("", "KEY_CD ASC, HAIT_YMD ASC, END_YMD ASC, JYU_URI_FL ASC, DEN_NO ASC, LINE_NO ASC  ")
            ' An empty table adds no lines, and the method still returns 0.
            For wi = 0 To rowsH.Length - 1

                ' Initialize gives the line its own lists; without it KASI_FL would be Nothing.
                Dim skOneLine As New OneLine
                skOneLine.Initialize()

                ' The first row always opens a group.
                If wi = 0 Then
                    klink = 1

                ElseIf CStr(rowsH(wi - 1)("KEY_CD")) <> CStr(rowsH(wi)("KEY_CD")) Then      '　キーコード不一致
                    ' The key differs from the previous row, so a new group starts here.
                    klink = 1

                End If

                ' Header line: carries the key and name, blank dates, and merged day flags.
                If klink = 1 Then

                    skOneLine.DATA_SYU = ""
                    skOneLine.DATA_NO = 0
                    ' Key code and name joined by a space go into the slip column, so the header
                    ' shows what the group is.
                    skOneLine.SlipNumber = CStr(rowsH(wi)("KEY_CD")) & " " & CStr(rowsH(wi)("KEY_NM"))
                    skOneLine.KEY_CD = CStr(rowsH(wi)("KEY_CD"))
                    skOneLine.KEY_NM = CStr(rowsH(wi)("KEY_NM"))
                    skOneLine.TOKSK_CD = ""
                    skOneLine.TOKSK_NM = ""
                    skOneLine.ItemCode = ""
                    skOneLine.ItemName = ""
                    skOneLine.HAIT_YMD = ""              ' 1    ★配送日付
                    skOneLine.MEI_END_YMD = ""              ' 1    ★明細終了日
                    skOneLine.HENK_YMD = ""              ' 1    ★返却日付
                    skOneLine.END_YMD = ""              ' 1    ★終了日付
                    skOneLine.SOUKO_CD = ""              ' 1    ★倉庫コード
                    skOneLine.SOUKO_RM = ""

                    ' One merged flag per day, in the same order as m_kikanList.
                    For wi2 = 0 To m_kikanList.Count - 1

                        ' Starts at 0 for each day and becomes 1 if any row of the group covers
                        ' that day.
                        Dim wrntCalker As Integer = 0
                        ' Scans forward from the group's first row only, which works because the
                        ' sort keeps the group's rows together.
                        For wi3 = wi To rowsH.Length - 1
                            '対象品と異なる時は中止
                            If CStr(rowsH(wi3)("KEY_CD")) <> CStr(rowsH(wi)("KEY_CD")) Then
                                ' The first row of the next key ends the group.
                                Exit For
                            End If

                            '計算カレンダーデータの年月が貸出データの配送日～終了日内の場合に1を立てる
                            If (m_kikanList(wi2).DateKey >= CStr(rowsH(wi3)("HAIT_YMD")) And m_kikanList(wi2).DateKey <= CStr(rowsH(wi3)("END_YMD"))) _
                                                     Or (CStr(rowsH(wi3)("END_YMD")).Trim = "" And m_kikanList(wi2).DateKey >= CStr(rowsH(wi3)("HAIT_YMD"))) Then
                                ' A row covers the day when DateKey lies between HAIT_YMD and
                                ' END_YMD inclusive, or when END_YMD is blank and DateKey is on or
                                ' after HAIT_YMD; one covering row is enough, so the scan stops.
                                wrntCalker = 1
                                Exit For
                            End If
                        Next

                        ' Exactly one flag is added per day, so the header's list matches the day
                        ' list in length.
                        skOneLine.KASI_FL.Add(wrntCalker)
                    Next

                    ' Add stores a copy of the structure, but the copy shares the same list
                    ' objects.
                    m_meiRent.Add(skOneLine)

                    ' Gives fresh lists so the detail line below does not append its flags to the
                    ' header's KASI_FL.
                    skOneLine.Initialize()
                    ' Reset so the following rows of this key add no further headers.
                    klink = 0
                End If

                ' Detail line for the current row. CStr raises on a DBNull value in any of these
                ' columns, and the Catch then returns -255.
                skOneLine.DATA_SYU = CStr(rowsH(wi)("DATA_SYU"))
                ' DATA_NO must convert to Integer; a value out of range raises and ends the run
                ' through the Catch.
                skOneLine.DATA_NO = CInt(rowsH(wi)("DATA_NO"))
                skOneLine.SlipNumber = CStr(rowsH(wi)("DEN_NO"))
                skOneLine.KEY_CD = CStr(rowsH(wi)("KEY_CD"))
                skOneLine.KEY_NM = CStr(rowsH(wi)("KEY_NM"))
                skOneLine.TOKSK_CD = CStr(rowsH(wi)("TOKSK_CD"))                ' 1    ★得意先コード
                skOneLine.TOKSK_NM = CStr(rowsH(wi)("TOKSK_NM"))                ' 1    ★得意先名
                skOneLine.ItemCode = CStr(rowsH(wi)("HIN_CD"))                  ' 1    ★品コード
                skOneLine.ItemName = CStr(rowsH(wi)("HIN_NM"))                  ' 1    ★品名
                skOneLine.HAIT_YMD = CStr(rowsH(wi)("HAIT_YMD"))                ' 1    ★配送日付
                skOneLine.MEI_END_YMD = CStr(rowsH(wi)("MEI_END_YMD"))          ' 1    ★明細終了日
                skOneLine.HENK_YMD = CStr(rowsH(wi)("HENK_YMD"))                ' 1    ★返却日付
                skOneLine.END_YMD = CStr(rowsH(wi)("END_YMD"))                  ' 1    ★終了日付
                skOneLine.SOUKO_CD = CStr(rowsH(wi)("SOUKO_CD"))                ' 1    ★倉庫コード
                skOneLine.SOUKO_RM = CStr(rowsH(wi)("SOUKO_RM"))                ' 1    ★倉庫カナ名称
                ' For repair rows SUMI_SUR and ZAN_SUR are 0 from the query.
                skOneLine.Quantity = CDec(rowsH(wi)("SUR"))                     ' 1    ★数量
                skOneLine.SUMI_SUR = CDec(rowsH(wi)("SUMI_SUR"))                 ' 1    ★済数量
                skOneLine.RemainingQuantity = CDec(rowsH(wi)("ZAN_SUR"))        ' 1    ★残数量

                ' Per-day flags for this row alone, by the same rule as the header.
                For wi2 = 0 To m_kikanList.Count - 1
                    ' Text comparison: with ten days listed, a row whose HAIT_YMD equals the
                    ' fourth day's key and whose END_YMD is blank gets 0,0,0,1,1,1,1,1,1,1.
                    If (m_kikanList(wi2).DateKey >= CStr(rowsH(wi)("HAIT_YMD")) And m_kikanList(wi2).DateKey <= CStr(rowsH(wi)("END_YMD"))) _
                               Or (CStr(rowsH(wi)("END_YMD")).Trim = "" And m_kikanList(wi2).DateKey >= CStr(rowsH(wi)("HAIT_YMD"))) Then
                        skOneLine.KASI_FL.Add(1)
                    Else
                        skOneLine.KASI_FL.Add(0)
                    End If

                Next

                ' Every row yields one detail line, placed after its group's header.
                m_meiRent.Add(skOneLine)

            Next

            '終了
            wrtn = 0

        Catch ex As Exception
            ' Frame 0 is SetRentalData itself, so the message names this method.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        ' 0 only when every row was processed.
        Return wrtn

    End Function

End Module
