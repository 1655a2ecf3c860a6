' Builds a day-by-day stock forecast over the period in m_Joken for one product, or for a set
' product together with its components, and leaves the results in the module's public lists for a
' screen to show. GetData drives the whole process. It lays out the day columns in m_kikanList and
' resolves the target products. It then reads order backlog, sales, returns and repairs into m_ds
' and merges them into one unit table. From these it fills the rental, sale, total, other-movement
' (orders, purchases, stock moves), opening-balance and forecast rows, in that order. Each per-day
' row is a OneLine whose SUR and memo lists run parallel to m_kikanList, and the per-product
' arrays such as m_keizokuUri are indexed like m_TaisyoHinCd, so later steps depend on earlier
' ones and the call order in GetData must be kept. The Integer functions start from -255, set a
' success code only when they finish, and report problems through PO_ErrMsg.
Imports System.Text

Module MDL_LG01_001

    '　変数宣言部

    Private m_ds As DataSet
    ''' <summary>
    ''' Per-product dataset for orders, purchases, purchase returns and stock moves. SetSonota
    ''' replaces it for each product, so the same table names can be loaded and added again without
    ''' clashing; GetData disposes the last one.
    ''' </summary>
    Private m_ds_hoka As DataSet

    ''' <summary>
    ''' One detail row per rental-class record (order backlog, rental, returned portion, repair) for
    ''' every target product. Each row carries one quantity per displayed day.
    ''' </summary>
    Public m_meiRent As List(Of OneLine)
    ''' <summary>
    ''' Footer rows with the per-day sums of the rental detail rows, one per target product in
    ''' m_TaisyoHinCd order.
    ''' </summary>
    Public m_ftRent As List(Of OneLine)
    ''' <summary>
    ''' Footer rows with running totals of non-rental movements dated inside the period, one per
    ''' target product.
    ''' </summary>
    Public m_ftSale As List(Of OneLine)
    ''' <summary>
    ''' Per-day sum of m_ftRent and m_ftSale for each product; SetYoteiZaiko subtracts it from the
    ''' opening balance.
    ''' </summary>
    Public m_ftGokei As List(Of OneLine)
    ''' <summary>
    ''' Per-day effect of orders, purchases, receipts and issues for each product; SetYoteiZaiko
    ''' adds it to the opening balance.
    ''' </summary>
    Public m_ftHoka As List(Of OneLine)
    ''' <summary>
    ''' Forecast stock per product and day, the end result of GetData.
    ''' </summary>
    Public m_ftYotei As List(Of OneLine)
    ''' <summary>
    ''' One entry per displayed day; its index d is the index used by every SUR and memo list in the
    ''' module.
    ''' </summary>
    Public m_kikanList As New List(Of typKikan)

    '各行事業所情報（１期間分）
    Public m_zaikoSur() As Decimal
    ''' <summary>
    ''' Opening balance per product, computed by SetKaisiSur from the other arrays in this group.
    ''' </summary>
    Public m_kaisiSur() As Decimal
    ''' <summary>
    ''' Rental and returned-rental quantities still out at the period start, summed by
    ''' SetRentalData.
    ''' </summary>
    Public m_keizokuUri() As Decimal
    ''' <summary>
    ''' Rented-in purchase quantities still held at the period start, summed by SetSonota_Sir.
    ''' </summary>
    Public m_keizokuSir() As Decimal
    ''' <summary>
    ''' Repair quantities still in progress at the period start, summed by SetRentalData.
    ''' </summary>
    Public m_keizokuSyuri() As Decimal
    ''' <summary>
    ''' Non-rental order backlog dated before the period, set by GetKaisi_JyuZan.
    ''' </summary>
    Public m_zanJyu() As Decimal
    ''' <summary>
    ''' Non-rental purchase-order backlog dated before the period, set by GetKaisi_HtuZan.
    ''' </summary>
    Public m_zanHtu() As Decimal
    ''' <summary>
    ''' For each component and day, how many parent sets the forecast quantity can make; filled by
    ''' SetYoteiZaiko.
    ''' </summary>
    Public m_SetHin As List(Of SetHin)

    ''' <summary>
    ''' Quoted, comma-separated product codes pasted verbatim into the IN clauses of the main reads.
    ''' For a parent A with components B and C it reads 'A','B','C'.
    ''' </summary>
    Public m_SerchHinCd As String
    ''' <summary>
    ''' Target products: the searched product first, then its components when it is a set parent.
    ''' </summary>
    Public m_TaisyoHinCd As List(Of TaisyoHin)

    ''' <summary>
    ''' These names are keys in m_ds or m_ds_hoka. A read and every later lookup of its table must
    ''' use the same constant.
    ''' </summary>
    Public Const C_TABLE_KAISI_ZAN As String = "KaisiZan"   '開始残用テーブル名
    Public Const C_TABLE_RUI As String = "HinRui"           '一覧用テーブル名
    Public Const C_TABLE_JYU As String = "JyuZan"           '受注残用テーブル名
    Public Const C_TABLE_URI As String = "Uri"              '売上用テーブル名
    Public Const C_TABLE_URI_HEN As String = "UriHen"       '売上返済用テーブル名
    Public Const C_TABLE_SYURI As String = "Syuri"          '修理用テーブル名
    Public Const C_TABLE_URIHENPIN As String = "UriHenPin"  '売上返品用テーブル名
    Public Const C_TABLE_UNIT As String = "DataUnit"        '一覧用テーブル名
    Public Const C_TABLE_HTUZAN As String = "HtuZan"        '発注残用テーブル名
    Public Const C_TABLE_SIR As String = "Sir"              '仕入用テーブル名
    Public Const C_TABLE_SIRHEN As String = "SirHen"        '仕入返品用テーブル名
    Public Const C_TABLE_SIR_UNIT As String = "SirUnit"     '仕入統合名
    Public Const C_TABLE_NYUUKO As String = "Nyuuko"        '入庫用テーブル名
    Public Const C_TABLE_SYUKKO As String = "Syukko"        '出庫用テーブル名

    ''' <summary>
    ''' Search conditions for one run. KikanFr and KikanTo are pasted into SQL and compared as text,
    ''' while the DateTime copies drive the day loop in GetData.
    ''' </summary>
    Public Structure Joken
        Dim KikanFr As String
        Dim KikanTo As String
        Dim HinCd As String
        Dim SoukoCd As String
        ''' <summary>
        ''' When 0, the purchase-order queries add a company condition that cannot hold together
        ''' with the later H.KAISYA_CD = FK01.gstrKaiCd unless that code equals the literal, so
        ''' order rows are left out.
        ''' </summary>
        Dim HtuData As Integer
        ''' <summary>
        ''' Selects how end dates are read. With 0, rental records become open-ended. Otherwise end
        ''' dates before m_NowYmd are blanked so those records stay open, and the carried-over
        ''' quantities are counted by different rules.
        ''' </summary>
        Dim HenYmd As Integer

        Dim dateKikanFr As DateTime
        Dim dateKikanTo As DateTime

        ''' <summary>
        ''' Clears the strings and flags but leaves dateKikanFr and dateKikanTo as they were; call
        ''' SetKikanFr and SetKikanTo afterwards to keep each pair in step.
        ''' </summary>
        Sub Initialize()
            KikanFr = ""
            KikanTo = ""
            HinCd = ""
            SoukoCd = ""
            HtuData = 0
            HenYmd = 0
        End Sub
        ''' <summary>
        ''' Stores the text form for the SQL and the parsed DateTime for GetData's day loop. The two
        ''' must describe the same day.
        ''' </summary>
        Sub SetKikanFr(PI_ymd As String)

            KikanFr = PI_ymd
            dateKikanFr = Com06_ToDate(KikanFr, False)

        End Sub
        Sub SetKikanTo(PI_ymd As String)

            KikanTo = PI_ymd
            dateKikanTo = Com06_ToDate(KikanTo, False)

        End Sub
    End Structure

    ''' <summary>
    ''' One displayed day column, with its yyyyMMdd key, weekday label and month header span.
    ''' </summary>
    Public Structure typKikan
        Dim Ymd As String
        Dim dateYmd As DateTime
        Dim Youbi As String
        Dim ColSpan As Long
        ''' <summary>
        ''' Ymd uses the invariant culture, so the key keeps the same form on any machine. Record
        ''' dates are matched against it by plain string comparison, so those dates must use the
        ''' same eight-digit form.
        ''' </summary>
        Sub Initialize(PI_date As DateTime, Optional PI_ColSpan As Long = -1)

            dateYmd = PI_date
            Ymd = PI_date.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            ' Gives the one-character Japanese weekday label for the column header.
            Select Case PI_date.DayOfWeek
                Case DayOfWeek.Monday : Youbi = "月"
                Case DayOfWeek.Tuesday : Youbi = "火"
                Case DayOfWeek.Wednesday : Youbi = "水"
                Case DayOfWeek.Thursday : Youbi = "木"
                Case DayOfWeek.Friday : Youbi = "金"
                Case DayOfWeek.Saturday : Youbi = "土"
                Case DayOfWeek.Sunday : Youbi = "日"
            End Select

            ' The default of -1 marks a day that does not open a month group; only the first shown
            ' day of each month gets a positive span.
            ColSpan = PI_ColSpan
        End Sub

    End Structure

    ''' <summary>
    ''' One display row. SUR and memo hold one entry per day and must be filled to m_kikanList.Count
    ''' before any code indexes them by d.
    ''' </summary>
    Public Structure OneLine

        Dim HIN_CD As String

        Dim DATA_SYU As String
        Dim DATA_NO As Integer

        Dim DEN_NO As String

        Dim TOKSK_CD As String
        Dim TOKSK_RM As String
        Dim HAIT_YMD As String
        Dim END_YMD As String
        Dim HYOJI_END_YMD As String
        Dim SOUKO_CD As String
        Dim SOUKO_RM As String
        ''' <summary>
        ''' Quantity per day, index-aligned with m_kikanList.
        ''' </summary>
        Dim SUR As List(Of Decimal)
        ''' <summary>
        ''' Text shown for each day, built by appending lines ending in vbCrLf.
        ''' </summary>
        Dim memo As List(Of String)

        ''' <summary>
        ''' Each call creates new lists. Because OneLine is a structure, a copy already added to a
        ''' list keeps the old list objects, so reusing and re-initializing a variable does not
        ''' disturb rows that were already stored.
        ''' </summary>
        Sub Initialize(PI_Nm As String)
            HIN_CD = ""
            DATA_SYU = ""
            DATA_NO = 0
            DEN_NO = ""
            TOKSK_CD = ""
            TOKSK_RM = PI_Nm
            HAIT_YMD = ""
            END_YMD = ""
            HYOJI_END_YMD = ""
            SOUKO_CD = ""
            SOUKO_RM = ""
            SUR = New List(Of Decimal)
            memo = New List(Of String)
        End Sub
    End Structure
    ''' <summary>
    ''' How many parent sets a component's forecast allows on day DAY_NO.
    ''' </summary>
    Public Structure SetHin
        Dim HIN_CD As String
        Dim DAY_NO As Integer
        Dim EIGYO_SUR As Decimal
        Sub Initialize()
            HIN_CD = ""
            DAY_NO = 0
            EIGYO_SUR = 0
        End Sub
    End Structure
    ''' <summary>
    ''' One target product. KOUSEI_SUR is the quantity of this item per parent set, and KANSEIHIN_CD
    ''' is the parent code, blank for the searched product itself.
    ''' </summary>
    Public Structure TaisyoHin
        Dim SET_OYAKO_FL As Integer
        Dim HIN_CD As String
        Dim KOUSEI_SUR As Decimal
        Dim ZAIKO_YOUHI As Integer
        Dim KANSEIHIN_CD As String
        Sub Initialize()
            SET_OYAKO_FL = 0
            HIN_CD = ""
            KOUSEI_SUR = 0
            ZAIKO_YOUHI = 0
            KANSEIHIN_CD = ""
        End Sub
    End Structure

    Private m_tojitu_UriRental As Decimal
    Private m_tojitu_UriHanbai As Decimal
    Private m_tojitu_Sir As Decimal
    Private m_tojitu_Nyuuko As Decimal
    Private m_tojitu_Syukko As Decimal
    Public m_NowYmd As String   'サーバー日付

    ''' <summary>
    ''' Working row for the product SetSonota is processing. The four SetSonota_ helpers write into
    ''' this shared field instead of taking it as a parameter, so SetSonota must initialize it
    ''' before calling them.
    ''' </summary>
    Private item_Hoka As OneLine ' Structure変数を宣言する

    '[SQL文字列値のエスケープ]
    Private Function SqlEsc(PI_Val As String) As String
        If PI_Val Is Nothing Then Return ""
        Return PI_Val.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Runs the whole forecast and fills the public lists. It returns AxCom01Const.C_OK on success;
    ''' on any failed step it returns -255 with PO_ErrMsg set by that step.
    ''' </summary>
    Public Function GetData(ByRef PO_ErrMsg As String) As Integer

        Dim intRCnt As Integer
        Dim intRec As Integer

        Dim strSQL As New StringBuilder
        Dim dsHoka As DataSet = Nothing

        'エラー時処理有り
        Try
            '戻り値を異常終了で初期化
            GetData = -255
            PO_ErrMsg = ""

            ' All result lists are recreated, so a second run does not add to the rows of an
            ' earlier one.
            m_SetHin = New List(Of SetHin)

            m_ds = New DataSet
            m_ds_hoka = New DataSet

            m_meiRent = New List(Of OneLine)
            m_ftRent = New List(Of OneLine)
            m_ftSale = New List(Of OneLine)
            m_ftHoka = New List(Of OneLine)
            m_ftGokei = New List(Of OneLine)

            m_ftYotei = New List(Of OneLine)

            '画面開始日付から画面終了日付の期間を配列に持つ
            Dim prevMonth As Integer
            m_kikanList.Clear()
            Dim dateLoop As DateTime = m_Joken.dateKikanFr
            ' Steps one day at a time until the date equals dateKikanTo, so that day gets no
            ' column. The loop ends only if dateKikanFr is not after dateKikanTo and both carry
            ' the same time of day.
            Do While dateLoop <> m_Joken.dateKikanTo
                Dim item As New typKikan
                If prevMonth <> dateLoop.Month Then
                    ' The month end is the first day of the next month minus one day, which
                    ' handles month lengths and leap years.
                    Dim dateMonthEnd As DateTime = New DateTime(dateLoop.AddMonths(1).Year, dateLoop.AddMonths(1).Month, 1).AddDays(-1)
                    If dateMonthEnd < m_Joken.dateKikanTo Then
                        ' The span counts both ends. If the range opens four days before a month
                        ' ends and runs into the next month, DateDiff gives 3 and the span is 4.
                        item.Initialize(dateLoop, DateDiff(DateInterval.Day, dateLoop, dateMonthEnd) + 1)
                    Else
                        ' There is no +1 here because the dateKikanTo day has no column. Starting
                        ' on the first of a month with dateKikanTo two days later gives a span of
                        ' 2.
                        item.Initialize(dateLoop, DateDiff(DateInterval.Day, dateLoop, m_Joken.dateKikanTo))
                    End If
                    prevMonth = dateLoop.Month
                Else
                    item.Initialize(dateLoop)
                End If
                m_kikanList.Add(item)
                dateLoop = dateLoop.AddDays(1)
            Loop


            '対象商品の取得
            intRec = GetTaisyoHinCd(PO_ErrMsg)
            ' A negative result means GetTaisyoHinCd already set PO_ErrMsg, so the message is
            ' passed on unchanged.
            If intRec < 0 Then
                Exit Function
            End If
            ' No product row was found, so the run stops with its own message and a -255 result.
            If intRec = AxCom01Const.C_NONE Then

                PO_ErrMsg = "出力対象となる商品がありません"
                Exit Function

            End If

            ' ReDim sizes each array to the target count and zeroes it. This matters because
            ' SetRentalData and SetSonota_Sir add into these slots with +=.
            ReDim m_zaikoSur(m_TaisyoHinCd.Count - 1)

            ReDim m_kaisiSur(m_TaisyoHinCd.Count - 1)

            ReDim m_keizokuUri(m_TaisyoHinCd.Count - 1)
            ReDim m_keizokuSir(m_TaisyoHinCd.Count - 1)
            ReDim m_keizokuSyuri(m_TaisyoHinCd.Count - 1)

            ReDim m_zanJyu(m_TaisyoHinCd.Count - 1)
            ReDim m_zanHtu(m_TaisyoHinCd.Count - 1)
            '受注残データの読込
            intRec = GetKasi_JyuZan(PO_ErrMsg)
            If intRec < 0 Then
                Exit Function
            End If

            '売上データの読込（貸中、販売、返済）
            intRec = GetKasi_Uri(PO_ErrMsg)
            If intRec < 0 Then
                Exit Function
            End If

            '売上データの読込（返却済）
            intRec = GetKasi_UriHen(PO_ErrMsg)
            If intRec < 0 Then
                Exit Function
            End If
            '売上データの読込（返品）
            intRec = GetKasi_Uri_Henpin(PO_ErrMsg)
            If intRec < 0 Then
                Exit Function
            End If
            '修理データの読込（修予、修中、修済）
            intRec = GetKasi_Syuri(PO_ErrMsg)
            If intRec < 0 Then
                Exit Function
            End If


            'レンタル、入出庫データのテーブル作成＆設定
            '貸中、販売、返済、返却済、返品、修理データ　修理貸出・修理返却済
            ' ユニット明細情報を1つのテーブルへ統合
            Dim dtUnit As DataTable
            '入出庫データについても表示されるようにdsJYUクローンを生成
            dtUnit = m_ds.Tables(C_TABLE_JYU).Clone
            dtUnit.TableName = C_TABLE_UNIT
            For intRCnt = 0 To m_ds.Tables(C_TABLE_JYU).Rows.Count - 1
                dtUnit.ImportRow(m_ds.Tables(C_TABLE_JYU).Rows(intRCnt))
            Next
            'dsJYUに売上データを挿入
            For intRCnt = 0 To m_ds.Tables(C_TABLE_URI).Rows.Count - 1
                dtUnit.ImportRow(m_ds.Tables(C_TABLE_URI).Rows(intRCnt))
            Next
            For intRCnt = 0 To m_ds.Tables(C_TABLE_URI_HEN).Rows.Count - 1
                dtUnit.ImportRow(m_ds.Tables(C_TABLE_URI_HEN).Rows(intRCnt))
            Next
            For intRCnt = 0 To m_ds.Tables(C_TABLE_URIHENPIN).Rows.Count - 1
                dtUnit.ImportRow(m_ds.Tables(C_TABLE_URIHENPIN).Rows(intRCnt))
            Next
            For intRCnt = 0 To m_ds.Tables(C_TABLE_SYURI).Rows.Count - 1
                dtUnit.ImportRow(m_ds.Tables(C_TABLE_SYURI).Rows(intRCnt))
            Next

            ' Added under C_TABLE_UNIT so SetRentalData and SetSaleData can select from it by
            ' product and type.
            m_ds.Tables.Add(dtUnit)

            ' SetRentalData fills m_ftRent and the carried-over rental and repair quantities that
            ' SetGokei and SetKaisiSur read later.
            intRec = SetRentalData(PO_ErrMsg)
            If intRec < 0 Then
                Exit Function
            End If

            ' Fills m_ftSale, which SetGokei combines with m_ftRent.
            intRec = SetSaleData(PO_ErrMsg)
            If intRec < 0 Then
                Exit Function
            End If

            ' Must run after both rental and sale steps because it looks up their footer rows.
            intRec = SetGokei(PO_ErrMsg)
            If intRec < 0 Then
                Exit Function
            End If

            'その他（発注・仕入・入出庫）データの設定
            intRec = SetSonota(PO_ErrMsg)
            If intRec < 0 Then
                Exit Function
            End If
            '開始残数
            intRec = SetKaisiSur(PO_ErrMsg)
            If intRec < 0 Then
                Exit Function
            End If

            ' Runs last because it needs m_ftGokei, m_ftHoka and m_kaisiSur.
            intRec = SetYoteiZaiko(PO_ErrMsg)
            If intRec < 0 Then
                Exit Function

            End If

            '関数が正常終了するように設定
            GetData = AxCom01Const.C_OK

        Catch ex As Exception

            '例外が発生した時の処理
            With New StackTrace().GetFrame(0)
                ' Frame 0 of a StackTrace built here is this method, so the message names the
                ' method that caught the exception, not the one that threw it.
                PO_ErrMsg = String.Concat(ex.Message, vbCrLf, vbCrLf, .GetMethod.ReflectedType.ToString, vbCrLf, .GetMethod.Name)
            End With

        Finally

            'dsの破棄
            If Not m_ds Is Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            If Not dsHoka Is Nothing Then
                dsHoka.Dispose()
                dsHoka = Nothing
            End If
            If Not m_ds_hoka Is Nothing Then
                m_ds_hoka.Dispose()
                m_ds_hoka = Nothing
            End If


        End Try

    End Function

    '[開始残データ取得]
    Public Function GetHinKaisiZan(PI_HinCd As String, ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New StringBuilder

        'エラー時処理有り
        Try

            '戻り値を異常終了で初期化
            GetHinKaisiZan = -255
            PO_ErrMsg = ""

            '-----------------------------------------------------------------------
            '   開始残データ取得
            '-----------------------------------------------------------------------
            strSQL.Length = 0
            strSQL.AppendLine("SELECT ZN.*, SO.SOUKO_RM FROM")
            strSQL.AppendLine("  M53_SOUKO_HIN AS ZN ")
            strSQL.AppendLine(" INNER JOIN M50_SOUKO AS SO ON ")
            ' Every table in these queries is also filtered by FK01.gstrKaiCd, so rows of other
            ' companies never mix in.
            strSQL.AppendLine("  SO.SOUKO_CD = ZN.SOUKO_CD AND SO.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" ZN.HIN_CD = '" & SqlEsc(PI_HinCd) & "' AND ")
            ' The warehouse condition is added only when one is given; an empty SoukoCd means all
            ' warehouses.
            If m_Joken.SoukoCd <> "" Then
                strSQL.AppendLine("  ZN.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND ")
            End If
            strSQL.AppendLine(" ZN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine("ORDER BY ZN.SOUKO_CD ASC ")

            ' Tables.Remove throws when the table is absent. The empty Catch lets the first call
            ' go on, and later calls drop the previous product's rows before the new read.
            Try
                m_ds.Tables.Remove(C_TABLE_KAISI_ZAN)
            Catch ex As Exception
            End Try
            ' A result below C_OK is treated as a failed read; rows found or none found both count
            ' as success.
            If gcnnMain.ExecuteAdapter(strSQL.ToString, m_ds, C_TABLE_KAISI_ZAN) < AxCom01Const.C_OK Then

                PO_ErrMsg = "開始残高データの読み込みに失敗しました"
                Exit Function

            End If

            '関数が正常終了するように設定
            GetHinKaisiZan = AxCom01Const.C_OK


        Catch ex As Exception

            '例外が発生した時の処理
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = String.Concat(ex.Message, vbCrLf, vbCrLf, .GetMethod.ReflectedType.ToString, vbCrLf, .GetMethod.Name)
            End With

        End Try

    End Function

    '[ 受注残データ取得]
    Public Function GetKasi_JyuZan(ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New StringBuilder

        'エラー時処理有り
        Try

            '戻り値を異常終了で初期化
            GetKasi_JyuZan = -255
            PO_ErrMsg = ""

            '-----------------------------------------------------------------------
            ' 送信データ取得
            '-----------------------------------------------------------------------
            strSQL.Length = 0
            strSQL.AppendLine(" SELECT * FROM ")
            strSQL.AppendLine(" ( SELECT ")
            strSQL.AppendLine(" '受残' AS DATA_SYU, ")
            ' JYU_URI_FL is 0 for backlog, 1 for sales and 2 for repairs. SetRentalData sorts on
            ' it, so on the same start day backlog rows come first.
            strSQL.AppendLine(" 0 AS JYU_URI_FL, ")
            strSQL.AppendLine(" H.TOKSK_CD, ")
            strSQL.AppendLine(" H.JDATA_NO AS DATA_NO, ")
            strSQL.AppendLine(" H.JYU_NO, ")
            ' The DEN_NO text carries a prefix for display, and SetRentalData sorts on it as text.
            strSQL.AppendLine(" '受No.' + RTRIM(LTRIM(CONVERT(VARCHAR,H.JYU_NO)))AS DEN_NO, ")
            strSQL.AppendLine(" B.HIN_CD, ")
            strSQL.AppendLine(" B.SOUKO_CD, ")
            strSQL.AppendLine(" H.HAIT_YMD, ")
            ' With HenYmd 0, rental lines get a blank END_YMD and are treated as open-ended, while
            ' non-rental lines keep their line end date.
            If m_Joken.HenYmd = 0 Then
                strSQL.AppendLine(" CASE WHEN IsNull(HNS.HIN_SYU_BNR, " & AxCom01Const.C_ALLZERO & ") = " & AxCom01Const.C_HIN_SYU_RENTAL & " THEN '' ELSE B.MEI_END_YMD END AS END_YMD, ")
            Else
                ' In the other mode, an end date already before the server date m_NowYmd is
                ' blanked, so the record stays open; future end dates are kept.
                strSQL.AppendLine(" CASE WHEN H.END_YMD < '" & m_NowYmd & "' THEN '' ELSE H.END_YMD END AS END_YMD, ")
            End If
            ' HYOJI_END_YMD keeps the line end date for display even when END_YMD was blanked for
            ' counting.
            strSQL.AppendLine(" B.MEI_END_YMD AS HYOJI_END_YMD, ")
            strSQL.AppendLine(" B.HIN_SYU_CD, ")
            ' Shipments for a line are summed first. A line of 10 shipped as 3 and then 2 gives
            ' SUR 5; a line with no shipment keeps its full quantity.
            strSQL.AppendLine(" (B.SUR - IsNull(SYUKKA.URI_SUR,0)) AS SUR, ")
            ' A missing product-type row gives C_ALLZERO, so the rental tests below compare a
            ' value instead of NULL.
            strSQL.AppendLine(" IsNull(HNS.HIN_SYU_BNR, " & AxCom01Const.C_ALLZERO & ") AS HIN_SYU_BNR, ")
            strSQL.AppendLine(" IsNull(SO.SOUKO_RM, '') AS SOUKO_RM, ")
            strSQL.AppendLine(" IsNull(TK.TOKSK_RM, '') AS TOKSK_RM ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine("  D06_JYU_HD AS H ")
            strSQL.AppendLine(" INNER JOIN D07_JYU_BD AS B ON ")
            strSQL.AppendLine("  B.JDATA_NO = H.JDATA_NO AND B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            strSQL.AppendLine("  B.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M53_SOUKO_HIN AS KAISI ON ")
            strSQL.AppendLine("  KAISI.HIN_CD = B.HIN_CD AND KAISI.SOUKO_CD = B.SOUKO_CD AND ")
            strSQL.AppendLine("  KAISI.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
            strSQL.AppendLine("  TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON ")
            strSQL.AppendLine("  SO.SOUKO_CD = B.SOUKO_CD AND SO.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN (")
            strSQL.AppendLine("  SELECT JDATA_NO, JMEI_SEQ, SUM(URI_SUR) AS URI_SUR FROM D08_JYU_SYUKKA WHERE KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine("  GROUP BY JDATA_NO, JMEI_SEQ")
            strSQL.AppendLine("  ) AS SYUKKA ON ")
            strSQL.AppendLine("  SYUKKA.JDATA_NO = B.JDATA_NO AND SYUKKA.JMEI_SEQ = B.JMEI_SEQ ")
            strSQL.AppendLine("WHERE ")
            ' Lines flagged as fully shipped are left out, so only open backlog is read.
            strSQL.AppendLine(" B.SYUKKA_FL <> " & AxCom01Const.C_FLAG_ON & " AND ")
            strSQL.AppendLine(" (B.DENKU_CD = '" & AxCom01Const.C_DENKU_JUTYU & "' OR ")
            strSQL.AppendLine("  B.DENKU_CD = '" & AxCom01Const.C_DENKU_SYUY & "' OR ")
            strSQL.AppendLine("  B.DENKU_CD = '" & AxCom01Const.C_DENKU_JNYUSYU & "') AND ")
            ' The IN list covers the searched product and all its components in one query.
            strSQL.AppendLine(" B.HIN_CD IN (" & m_SerchHinCd & ") AND ")
            If m_Joken.SoukoCd <> "" Then
                strSQL.AppendLine("  B.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND ")
            End If
            strSQL.AppendLine(" H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            ' The inner SELECT is wrapped so the outer WHERE can test the computed END_YMD and
            ' HIN_SYU_BNR aliases.
            strSQL.AppendLine(" ) AS DATA ")
            strSQL.AppendLine(" WHERE (")
            ' A rental row is kept if it overlaps the period (it starts on or before KikanTo and
            ' ends on or after KikanFr), if it ended before KikanFr having started on or before
            ' it, or if it is open-ended and starts on or before KikanTo.
            strSQL.AppendLine(" (DATA.HIN_SYU_BNR = " & AxCom01Const.C_HIN_SYU_RENTAL & " AND ")
            strSQL.AppendLine(" (")

            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & m_Joken.KikanFr & "' AND DATA.END_YMD < '" & m_Joken.KikanFr & "') OR ")
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & m_Joken.KikanFr & "' AND '" & m_Joken.KikanFr & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & m_Joken.KikanTo & "') OR ")
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & m_Joken.KikanFr & "' AND '" & m_Joken.KikanFr & "' <= DATA.END_YMD AND '" & m_Joken.KikanTo & "' < DATA.END_YMD) OR ")

            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND  DATA.HAIT_YMD < '" & m_Joken.KikanFr & "') OR ")


            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & m_Joken.KikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & m_Joken.KikanTo & "' AND '" & m_Joken.KikanFr & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & m_Joken.KikanTo & "') OR ")
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & m_Joken.KikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & m_Joken.KikanTo & "' AND '" & m_Joken.KikanFr & "' <= DATA.END_YMD AND '" & m_Joken.KikanTo & "' < DATA.END_YMD) OR ")
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND '" & m_Joken.KikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & m_Joken.KikanTo & "')  ")
            strSQL.AppendLine(" )")
            strSQL.AppendLine(" ) OR ")
            ' Non-rental rows are kept only when their start day lies inside the period.
            strSQL.AppendLine(" (DATA.HIN_SYU_BNR <> " & AxCom01Const.C_HIN_SYU_RENTAL & " AND ")
            strSQL.AppendLine(" ('" & m_Joken.KikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & m_Joken.KikanTo & "')")
            strSQL.AppendLine(" )) ")
            ' The unit table is re-sorted later, so this order matters only for the raw table.
            strSQL.AppendLine("ORDER BY DATA.HAIT_YMD ASC, DATA.JYU_NO ASC ")

            If gcnnMain.ExecuteAdapter(strSQL.ToString, m_ds, C_TABLE_JYU) < AxCom01Const.C_OK Then

                PO_ErrMsg = "受注残データの読み込みに失敗しました"
                Exit Function

            End If

            '関数が正常終了するように設定
            GetKasi_JyuZan = AxCom01Const.C_OK


        Catch ex As Exception

            '例外が発生した時の処理
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = String.Concat(ex.Message, vbCrLf, vbCrLf, .GetMethod.ReflectedType.ToString, vbCrLf, .GetMethod.Name)
            End With

        End Try

    End Function
    '[売上データ取得（貸中、販売、返済）]
    Public Function GetKasi_Uri(ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New StringBuilder

        'エラー時処理有り
        Try

            '戻り値を異常終了で初期化
            GetKasi_Uri = -255
            PO_ErrMsg = ""

            '-----------------------------------------------------------------------
            ' 送信データ取得
            '-----------------------------------------------------------------------
            strSQL.Length = 0
            strSQL.AppendLine(" SELECT * FROM ")
            strSQL.AppendLine(" ( SELECT ")
            strSQL.AppendLine(" CASE WHEN IsNull(HNS.HIN_SYU_BNR, " & AxCom01Const.C_ALLZERO & ") = " & AxCom01Const.C_HIN_SYU_RENTAL & " THEN '貸中' ELSE '販売' END AS DATA_SYU, ")
            strSQL.AppendLine(" 1 AS JYU_URI_FL, ")
            strSQL.AppendLine(" H.TOKSK_CD, ")
            strSQL.AppendLine(" H.DATA_NO, ")
            ' JYU_NO is blank here but keeps the column that the merged table and its sort expect.
            strSQL.AppendLine(" '' AS JYU_NO, ")
            strSQL.AppendLine(" '売No.' + RTRIM(LTRIM(CONVERT(VARCHAR,H.DEN_NO))) AS DEN_NO, ")
            strSQL.AppendLine(" B.HIN_CD, ")
            strSQL.AppendLine(" B.SOUKO_CD, ")
            strSQL.AppendLine(" H.HAIT_YMD, ")
            If m_Joken.HenYmd = 0 Then
                strSQL.AppendLine(" CASE WHEN IsNull(HNS.HIN_SYU_BNR, " & AxCom01Const.C_ALLZERO & ") = " & AxCom01Const.C_HIN_SYU_RENTAL & " THEN '' ELSE B.MEI_END_YMD END AS END_YMD, ")
            Else
                strSQL.AppendLine(" CASE WHEN H.END_YMD < '" & m_NowYmd & "' THEN '' ELSE H.END_YMD END AS END_YMD, ")
            End If

            strSQL.AppendLine(" B.MEI_END_YMD AS HYOJI_END_YMD, ")
            strSQL.AppendLine(" B.HIN_SYU_CD, ")
            ' Returns are summed per line first. A line of 5 with 2 returned gives SUR 3.
            strSQL.AppendLine(" (B.SUR - IsNull(HENK.HENK_SUR,0)) AS SUR, ")
            strSQL.AppendLine(" IsNull(HNS.HIN_SYU_BNR, " & AxCom01Const.C_ALLZERO & ") AS HIN_SYU_BNR, ")
            strSQL.AppendLine(" IsNull(SO.SOUKO_RM, '') AS SOUKO_RM, ")
            strSQL.AppendLine(" IsNull(TK.TOKSK_RM, '') AS TOKSK_RM ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine("  D11_URI_HD AS H ")
            strSQL.AppendLine(" INNER JOIN D12_URI_BD AS B ON ")
            strSQL.AppendLine("  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            strSQL.AppendLine("  B.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M53_SOUKO_HIN AS KAISI ON ")
            strSQL.AppendLine("  KAISI.HIN_CD = B.HIN_CD AND KAISI.SOUKO_CD = B.SOUKO_CD AND ")
            strSQL.AppendLine("  KAISI.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
            strSQL.AppendLine("  TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON ")
            strSQL.AppendLine("  SO.SOUKO_CD = B.SOUKO_CD AND SO.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN (")
            strSQL.AppendLine("  SELECT DATA_NO, MEI_SEQ, SUM(HENK_SUR) AS HENK_SUR FROM D13_URI_HENKYAK ")
            strSQL.AppendLine("  WHERE KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine("  GROUP BY DATA_NO, MEI_SEQ")
            strSQL.AppendLine("  ) AS HENK ON ")
            strSQL.AppendLine("  HENK.DATA_NO = B.DATA_NO AND HENK.MEI_SEQ = B.MEI_SEQ ")
            strSQL.AppendLine("WHERE ")
            ' Lines with nothing left out are dropped; their returned part comes from
            ' GetKasi_UriHen instead.
            strSQL.AppendLine(" (B.SUR - IsNull(HENK.HENK_SUR,0)) > 0 AND ")
            strSQL.AppendLine(" (B.DENKU_CD = '" & AxCom01Const.C_DENKU_URIAGE & "' OR ")
            strSQL.AppendLine("  B.DENKU_CD = '" & AxCom01Const.C_DENKU_URIAGE_HANBAI & "' OR ")
            strSQL.AppendLine("  B.DENKU_CD = '" & AxCom01Const.C_DENKU_URIAGE_NYUSYU & "') AND ")
            strSQL.AppendLine(" B.HIN_CD IN (" & m_SerchHinCd & ") AND ")
            If m_Joken.SoukoCd <> "" Then
                strSQL.AppendLine("  B.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND ")
            End If

            strSQL.AppendLine(" H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" ) AS DATA ")
            strSQL.AppendLine(" WHERE (")
            ' The same period rules as the backlog read: rental rows by overlap, end-before-start
            ' or open start, and non-rental rows by start day.
            strSQL.AppendLine(" (DATA.HIN_SYU_BNR = " & AxCom01Const.C_HIN_SYU_RENTAL & " AND ")
            strSQL.AppendLine(" (")

            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & m_Joken.KikanFr & "' AND DATA.END_YMD < '" & m_Joken.KikanFr & "') OR ")
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & m_Joken.KikanFr & "' AND '" & m_Joken.KikanFr & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & m_Joken.KikanTo & "') OR ")
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & m_Joken.KikanFr & "' AND '" & m_Joken.KikanFr & "' <= DATA.END_YMD AND '" & m_Joken.KikanTo & "' < DATA.END_YMD) OR ")

            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND  DATA.HAIT_YMD < '" & m_Joken.KikanFr & "') OR ")


            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & m_Joken.KikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & m_Joken.KikanTo & "' AND '" & m_Joken.KikanFr & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & m_Joken.KikanTo & "') OR ")
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & m_Joken.KikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & m_Joken.KikanTo & "' AND '" & m_Joken.KikanFr & "' <= DATA.END_YMD AND '" & m_Joken.KikanTo & "' < DATA.END_YMD) OR ")
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND '" & m_Joken.KikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & m_Joken.KikanTo & "')  ")
            strSQL.AppendLine(" )")
            strSQL.AppendLine(" ) OR ")
            ' Non-rental rows are kept only when the sale day lies inside the period.
            strSQL.AppendLine(" (DATA.HIN_SYU_BNR <> '" & AxCom01Const.C_HIN_SYU_RENTAL & "' AND ")
            strSQL.AppendLine(" ('" & m_Joken.KikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & m_Joken.KikanTo & "')")
            strSQL.AppendLine(" )) ")
            strSQL.AppendLine("ORDER BY DATA.HAIT_YMD ASC, DATA.JYU_NO ASC ")

            If gcnnMain.ExecuteAdapter(strSQL.ToString, m_ds, C_TABLE_URI) < AxCom01Const.C_OK Then
                PO_ErrMsg = "売上データの読み込みに失敗しました"
                Exit Function
            End If

            '関数が正常終了するように設定
            GetKasi_Uri = AxCom01Const.C_OK


        Catch ex As Exception

            '例外が発生した時の処理
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = String.Concat(ex.Message, vbCrLf, vbCrLf, .GetMethod.ReflectedType.ToString, vbCrLf, .GetMethod.Name)
            End With

        End Try

    End Function

    '[売上データ取得（返却済）]
    Public Function GetKasi_UriHen(ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New StringBuilder

        'エラー時処理有り
        Try

            '戻り値を異常終了で初期化
            GetKasi_UriHen = -255
            PO_ErrMsg = ""

            '-----------------------------------------------------------------------
            ' 送信データ取得
            '-----------------------------------------------------------------------
            strSQL.Length = 0
            strSQL.AppendLine(" SELECT * FROM ")
            strSQL.AppendLine(" ( SELECT ")
            strSQL.AppendLine(" '返済' AS DATA_SYU, ")
            strSQL.AppendLine(" 1 AS JYU_URI_FL, ")
            strSQL.AppendLine(" H.TOKSK_CD, ")
            strSQL.AppendLine(" H.DATA_NO, ")
            strSQL.AppendLine(" '' AS JYU_NO, ")
            strSQL.AppendLine(" '売No.' + RTRIM(LTRIM(CONVERT(VARCHAR,H.DEN_NO))) AS DEN_NO, ")
            strSQL.AppendLine(" B.HIN_CD, ")
            strSQL.AppendLine(" B.SOUKO_CD, ")
            strSQL.AppendLine(" H.HAIT_YMD, ")
            ' END_YMD and HYOJI_END_YMD both take the latest return day, so this row shows as out
            ' from delivery until then.
            strSQL.AppendLine(" ISNULL(HENK.HENK_YMD,'') AS END_YMD, ")
            strSQL.AppendLine(" ISNULL(HENK.HENK_YMD,'') AS HYOJI_END_YMD, ")
            strSQL.AppendLine(" B.HIN_SYU_CD, ")
            strSQL.AppendLine(" IsNull(HENK.HENK_SUR,0) AS SUR, ")
            strSQL.AppendLine(" IsNull(HNS.HIN_SYU_BNR, " & AxCom01Const.C_ALLZERO & ") AS HIN_SYU_BNR, ")
            strSQL.AppendLine(" IsNull(SO.SOUKO_RM, '') AS SOUKO_RM, ")
            strSQL.AppendLine(" IsNull(TK.TOKSK_RM, '') AS TOKSK_RM ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine("  D11_URI_HD AS H ")
            strSQL.AppendLine(" INNER JOIN D12_URI_BD AS B ON ")
            strSQL.AppendLine("  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            strSQL.AppendLine("  B.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M53_SOUKO_HIN AS KAISI ON ")
            strSQL.AppendLine("  KAISI.HIN_CD = B.HIN_CD AND KAISI.SOUKO_CD = B.SOUKO_CD AND ")
            strSQL.AppendLine("  KAISI.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
            strSQL.AppendLine("  TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON ")
            strSQL.AppendLine("  SO.SOUKO_CD = B.SOUKO_CD AND SO.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN (")
            ' MAX(HENK_YMD) treats the whole returned quantity as out until the last return. With
            ' returns of 1 and 1 on two different days, 2 stays out until the later one.
            strSQL.AppendLine("  SELECT DATA_NO, MEI_SEQ, SUM(HENK_SUR) AS HENK_SUR, MAX(HENK_YMD) AS HENK_YMD FROM D13_URI_HENKYAK ")
            strSQL.AppendLine("  WHERE KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine("  GROUP BY DATA_NO, MEI_SEQ")
            strSQL.AppendLine("  ) AS HENK ON ")
            strSQL.AppendLine("  HENK.DATA_NO = B.DATA_NO AND HENK.MEI_SEQ = B.MEI_SEQ ")
            strSQL.AppendLine("WHERE ")
            ' Only lines with some return produce a row.
            strSQL.AppendLine(" IsNull(HENK.HENK_SUR,0) > 0 AND ")
            strSQL.AppendLine(" (B.DENKU_CD = '" & AxCom01Const.C_DENKU_URIAGE & "' OR ")
            strSQL.AppendLine("  B.DENKU_CD = '" & AxCom01Const.C_DENKU_URIAGE_HANBAI & "' OR ")
            strSQL.AppendLine("  B.DENKU_CD = '" & AxCom01Const.C_DENKU_URIAGE_NYUSYU & "') AND ")
            strSQL.AppendLine(" B.HIN_CD IN (" & m_SerchHinCd & ") AND ")
            If m_Joken.SoukoCd <> "" Then
                strSQL.AppendLine("  B.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND ")
            End If
            ' Only rental types are read, because only rentals come back.
            strSQL.AppendLine("  ISNULL(HNS.HIN_SYU_BNR," & AxCom01Const.C_ALLZERO & ") = " & AxCom01Const.C_HIN_SYU_RENTAL & " AND ")
            strSQL.AppendLine(" H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" ) AS DATA ")
            strSQL.AppendLine(" WHERE ")
            ' The four cases together keep rows that started on or before KikanTo and ended on or
            ' after KikanFr, which is every overlap of a closed span with the period.
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & m_Joken.KikanFr & "' AND '" & m_Joken.KikanFr & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & m_Joken.KikanTo & "') OR ")
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & m_Joken.KikanFr & "' AND '" & m_Joken.KikanFr & "' <= DATA.END_YMD AND '" & m_Joken.KikanTo & "' < DATA.END_YMD) OR ")
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & m_Joken.KikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & m_Joken.KikanTo & "' AND '" & m_Joken.KikanFr & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & m_Joken.KikanTo & "') OR ")
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & m_Joken.KikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & m_Joken.KikanTo & "' AND '" & m_Joken.KikanFr & "' <= DATA.END_YMD AND '" & m_Joken.KikanTo & "' < DATA.END_YMD) ")
            strSQL.AppendLine("ORDER BY DATA.HAIT_YMD ASC, DATA.JYU_NO ASC ")

            If gcnnMain.ExecuteAdapter(strSQL.ToString, m_ds, C_TABLE_URI_HEN) < AxCom01Const.C_OK Then
                PO_ErrMsg = "売上（返却済）データの読み込みに失敗しました"
                Exit Function
            End If

            '関数が正常終了するように設定
            GetKasi_UriHen = AxCom01Const.C_OK


        Catch ex As Exception

            '例外が発生した時の処理
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = String.Concat(ex.Message, vbCrLf, vbCrLf, .GetMethod.ReflectedType.ToString, vbCrLf, .GetMethod.Name)
            End With

        End Try

    End Function


    '[修理データ取得（修予、修中、修済）]
    Public Function GetKasi_Syuri(ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New StringBuilder

        'エラー時処理有り
        Try

            '戻り値を異常終了で初期化
            GetKasi_Syuri = -255
            PO_ErrMsg = ""

            '-----------------------------------------------------------------------
            ' 送信データ取得
            '-----------------------------------------------------------------------
            strSQL.Length = 0
            strSQL.AppendLine(" SELECT DATA_ALL.* FROM (")

            strSQL.AppendLine(" SELECT * FROM ")
            strSQL.AppendLine(" ( SELECT ")
            strSQL.AppendLine(" '修予' AS DATA_SYU, ")
            ' JYU_URI_FL 2 sorts repairs after backlog and sales on the same start day.
            strSQL.AppendLine(" 2 AS JYU_URI_FL, ")
            ' Repairs carry no customer code; the repair party's name is used as TOKSK_RM.
            strSQL.AppendLine(" '' AS TOKSK_CD, ")
            strSQL.AppendLine(" H.DATA_NO, ")
            strSQL.AppendLine(" '' AS JYU_NO, ")
            strSQL.AppendLine(" '修No.' + RTRIM(LTRIM(CONVERT(VARCHAR,H.DEN_NO))) AS DEN_NO, ")
            strSQL.AppendLine(" H.HIN_CD, ")
            strSQL.AppendLine(" H.SOUKO_CD, ")
            ' The repair start day plays the part of the delivery day, so the shared period rules
            ' apply to it.
            strSQL.AppendLine(" H.START_YMD AS HAIT_YMD, ")
            ' With HenYmd 0 a planned repair is open-ended. Otherwise its end is kept unless it is
            ' already before m_NowYmd.
            If m_Joken.HenYmd = 0 Then
                strSQL.AppendLine(" '' AS END_YMD, ")
            Else
                strSQL.AppendLine(" CASE WHEN H.END_YMD < '" & m_NowYmd & "' THEN '' ELSE H.END_YMD END AS END_YMD, ")
            End If
            strSQL.AppendLine(" H.END_YMD AS HYOJI_END_YMD, ")
            ' A fixed type code and the rental constant as HIN_SYU_BNR send every repair row
            ' through the rental handling in SetRentalData.
            strSQL.AppendLine(" '001' AS HIN_SYU_CD, ")
            strSQL.AppendLine(" H.SUR AS SUR, ")
            strSQL.AppendLine(" " & AxCom01Const.C_HIN_SYU_RENTAL & " AS HIN_SYU_BNR, ")
            strSQL.AppendLine(" IsNull(SO.SOUKO_RM, '') AS SOUKO_RM, ")
            strSQL.AppendLine(" H.SYRSK_NM1 AS TOKSK_RM ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D61_SYURI AS H ")
            strSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON ")
            strSQL.AppendLine("  SO.SOUKO_CD = H.SOUKO_CD AND SO.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" H.HIN_CD IN (" & m_SerchHinCd & ") AND ")
            strSQL.AppendLine(" H.SYURI_STATE = '" & AxCom01Const.C_SYURI_STATE_YOTEI & "' AND ")
            If m_Joken.SoukoCd <> "" Then
                strSQL.AppendLine("  H.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND ")
            End If
            strSQL.AppendLine(" H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" ) AS DATA ")
            strSQL.AppendLine(" WHERE  ")
            ' Planned repairs are kept when they overlap the period or are open-ended and start on
            ' or before KikanTo; unlike in-progress ones, a planned repair that ended before
            ' KikanFr is not read.
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & m_Joken.KikanFr & "' AND '" & m_Joken.KikanFr & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & m_Joken.KikanTo & "') OR ")
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & m_Joken.KikanFr & "' AND '" & m_Joken.KikanFr & "' <= DATA.END_YMD AND '" & m_Joken.KikanTo & "' < DATA.END_YMD) OR ")
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND  DATA.HAIT_YMD < '" & m_Joken.KikanFr & "') OR ")
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & m_Joken.KikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & m_Joken.KikanTo & "' AND '" & m_Joken.KikanFr & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & m_Joken.KikanTo & "') OR ")
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & m_Joken.KikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & m_Joken.KikanTo & "' AND '" & m_Joken.KikanFr & "' <= DATA.END_YMD AND '" & m_Joken.KikanTo & "' < DATA.END_YMD) OR ")
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND '" & m_Joken.KikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & m_Joken.KikanTo & "')  ")

            strSQL.AppendLine(" UNION ALL ")

            strSQL.AppendLine(" SELECT * FROM ")
            strSQL.AppendLine(" ( SELECT ")
            strSQL.AppendLine(" '修中' AS DATA_SYU, ")
            strSQL.AppendLine(" 2 AS JYU_URI_FL, ")
            strSQL.AppendLine(" '' AS TOKSK_CD, ")
            strSQL.AppendLine(" H.DATA_NO, ")
            strSQL.AppendLine(" '' AS JYU_NO, ")
            strSQL.AppendLine("　'修No.' + RTRIM(LTRIM(CONVERT(VARCHAR,H.DEN_NO))) AS DEN_NO, ")
            strSQL.AppendLine(" H.HIN_CD, ")
            strSQL.AppendLine(" H.SOUKO_CD, ")
            strSQL.AppendLine(" H.START_YMD AS HAIT_YMD, ")
            If m_Joken.HenYmd = 0 Then
                strSQL.AppendLine(" '' AS END_YMD, ")
            Else
                strSQL.AppendLine(" CASE WHEN H.END_YMD < '" & m_NowYmd & "' THEN '' ELSE H.END_YMD END AS END_YMD, ")
            End If
            strSQL.AppendLine(" H.END_YMD AS HYOJI_END_YMD, ")
            strSQL.AppendLine(" '001' AS HIN_SYU_CD, ")
            strSQL.AppendLine(" H.SUR AS SUR, ")
            strSQL.AppendLine(" " & AxCom01Const.C_HIN_SYU_RENTAL & " AS HIN_SYU_BNR, ")
            strSQL.AppendLine(" IsNull(SO.SOUKO_RM, '') AS SOUKO_RM, ")
            strSQL.AppendLine(" H.SYRSK_NM1 AS TOKSK_RM ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D61_SYURI AS H ")
            strSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON ")
            strSQL.AppendLine("  SO.SOUKO_CD = H.SOUKO_CD AND SO.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" H.HIN_CD IN (" & m_SerchHinCd & ") AND ")
            ' In-progress covers both the TYU and KEISYO states.
            strSQL.AppendLine("(H.SYURI_STATE = '" & AxCom01Const.C_SYURI_STATE_TYU & "' OR H.SYURI_STATE = '" & AxCom01Const.C_SYURI_STATE_KEISYO & "') AND ")
            If m_Joken.SoukoCd <> "" Then
                strSQL.AppendLine("  H.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND ")
            End If
            strSQL.AppendLine(" H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" ) AS DATA ")
            strSQL.AppendLine(" WHERE  ")
            ' In-progress repairs also admit the ended-before-start case, as the backlog read
            ' does.
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & m_Joken.KikanFr & "' AND DATA.END_YMD < '" & m_Joken.KikanFr & "') OR ")
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & m_Joken.KikanFr & "' AND '" & m_Joken.KikanFr & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & m_Joken.KikanTo & "') OR ")
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & m_Joken.KikanFr & "' AND '" & m_Joken.KikanFr & "' <= DATA.END_YMD AND '" & m_Joken.KikanTo & "' < DATA.END_YMD) OR ")
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND  DATA.HAIT_YMD < '" & m_Joken.KikanFr & "') OR ")
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & m_Joken.KikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & m_Joken.KikanTo & "' AND '" & m_Joken.KikanFr & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & m_Joken.KikanTo & "') OR ")
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & m_Joken.KikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & m_Joken.KikanTo & "' AND '" & m_Joken.KikanFr & "' <= DATA.END_YMD AND '" & m_Joken.KikanTo & "' < DATA.END_YMD) OR ")
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND '" & m_Joken.KikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & m_Joken.KikanTo & "')  ")

            strSQL.AppendLine(" UNION ALL ")
            strSQL.AppendLine(" SELECT * FROM ")
            strSQL.AppendLine(" ( SELECT ")
            strSQL.AppendLine(" '修済' AS DATA_SYU, ")
            strSQL.AppendLine(" 2 AS JYU_URI_FL, ")
            strSQL.AppendLine(" '' AS TOKSK_CD, ")
            strSQL.AppendLine(" H.DATA_NO, ")
            strSQL.AppendLine(" '' AS JYU_NO, ")
            strSQL.AppendLine(" '修No.' + RTRIM(LTRIM(CONVERT(VARCHAR,H.DEN_NO))) AS DEN_NO, ")
            strSQL.AppendLine(" H.HIN_CD, ")
            strSQL.AppendLine(" H.SOUKO_CD, ")
            strSQL.AppendLine(" H.START_YMD AS HAIT_YMD, ")
            ' Both branches take the header end date, so a finished repair is never made
            ' open-ended.
            If m_Joken.HenYmd = 0 Then
                strSQL.AppendLine(" H.END_YMD AS END_YMD, ")
            Else
                strSQL.AppendLine(" H.END_YMD AS END_YMD, ")
            End If
            strSQL.AppendLine(" H.END_YMD AS HYOJI_END_YMD, ")
            strSQL.AppendLine(" '001' AS HIN_SYU_CD, ")
            strSQL.AppendLine(" H.SUR AS SUR, ")
            strSQL.AppendLine(" " & AxCom01Const.C_HIN_SYU_RENTAL & " AS HIN_SYU_BNR, ")
            strSQL.AppendLine(" IsNull(SO.SOUKO_RM, '') AS SOUKO_RM, ")
            strSQL.AppendLine(" H.SYRSK_NM1 AS TOKSK_RM ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D61_SYURI AS H ")
            strSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON ")
            strSQL.AppendLine("  SO.SOUKO_CD = H.SOUKO_CD AND SO.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" H.HIN_CD IN (" & m_SerchHinCd & ") AND ")
            strSQL.AppendLine(" H.SYURI_STATE = '" & AxCom01Const.C_SYURI_STATE_END & "' AND ")
            If m_Joken.SoukoCd <> "" Then
                strSQL.AppendLine("  H.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND ")
            End If
            strSQL.AppendLine(" H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" ) AS DATA ")
            strSQL.AppendLine(" WHERE  ")
            ' Finished repairs are kept only when their closed span overlaps the period.
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & m_Joken.KikanFr & "' AND '" & m_Joken.KikanFr & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & m_Joken.KikanTo & "') OR ")
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & m_Joken.KikanFr & "' AND '" & m_Joken.KikanFr & "' <= DATA.END_YMD AND '" & m_Joken.KikanTo & "' < DATA.END_YMD) OR ")
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & m_Joken.KikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & m_Joken.KikanTo & "' AND '" & m_Joken.KikanFr & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & m_Joken.KikanTo & "') OR ")
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & m_Joken.KikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & m_Joken.KikanTo & "' AND '" & m_Joken.KikanFr & "' <= DATA.END_YMD AND '" & m_Joken.KikanTo & "' < DATA.END_YMD) ")

            strSQL.AppendLine(" ) AS DATA_ALL ")
            ' The union is ordered as a whole, by start day and then repair number text.
            strSQL.AppendLine("ORDER BY DATA_ALL.HAIT_YMD ASC, DATA_ALL.DEN_NO ASC ")

            If gcnnMain.ExecuteAdapter(strSQL.ToString, m_ds, C_TABLE_SYURI) < AxCom01Const.C_OK Then
                PO_ErrMsg = "修理データの読み込みに失敗しました"
                Exit Function
            End If

            '関数が正常終了するように設定
            GetKasi_Syuri = AxCom01Const.C_OK


        Catch ex As Exception

            '例外が発生した時の処理
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = String.Concat(ex.Message, vbCrLf, vbCrLf, .GetMethod.ReflectedType.ToString, vbCrLf, .GetMethod.Name)
            End With

        End Try

    End Function

    '[売上返品データ取得]
    Public Function GetKasi_Uri_Henpin(ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New StringBuilder

        'エラー時処理有り
        Try

            '戻り値を異常終了で初期化
            GetKasi_Uri_Henpin = -255
            PO_ErrMsg = ""

            '-----------------------------------------------------------------------
            ' 送信データ取得
            '-----------------------------------------------------------------------
            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" '返品' AS DATA_SYU, ")
            strSQL.AppendLine(" 1 AS JYU_URI_FL, ")
            strSQL.AppendLine(" H.TOKSK_CD, ")
            strSQL.AppendLine(" H.DATA_NO, ")
            strSQL.AppendLine(" '' AS JYU_NO, ")
            strSQL.AppendLine(" H.DEN_NO, ")
            strSQL.AppendLine(" B.HIN_CD, ")
            strSQL.AppendLine(" B.SOUKO_CD, ")
            strSQL.AppendLine(" H.HAIT_YMD, ")
            ' END_YMD is the line end date and is not blanked in either mode.
            strSQL.AppendLine(" B.MEI_END_YMD AS END_YMD, ")
            strSQL.AppendLine(" B.MEI_END_YMD AS HYOJI_END_YMD, ")
            strSQL.AppendLine(" B.HIN_SYU_CD, ")
            strSQL.AppendLine(" B.SUR, ")
            strSQL.AppendLine(" IsNull(HNS.HIN_SYU_BNR, " & AxCom01Const.C_ALLZERO & ") AS HIN_SYU_BNR, ")
            strSQL.AppendLine(" IsNull(SO.SOUKO_RM, '') AS SOUKO_RM, ")
            strSQL.AppendLine(" IsNull(TK.TOKSK_RM, '') AS TOKSK_RM ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine("  D11_URI_HD AS H ")
            strSQL.AppendLine(" INNER JOIN D12_URI_BD AS B ON ")
            strSQL.AppendLine("  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            strSQL.AppendLine("  B.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
            strSQL.AppendLine("  TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SO ON ")
            strSQL.AppendLine("  SO.SOUKO_CD = B.SOUKO_CD AND SO.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" ( ")
            strSQL.AppendLine(" (B.DENKU_CD = '" & AxCom01Const.C_DENKU_URIAGE_HEN & "' OR ")
            strSQL.AppendLine("  B.DENKU_CD = '" & AxCom01Const.C_DENKU_URIAGE_HANBAI_HEN & "') ")
            strSQL.AppendLine("  OR ")
            ' Lines of this extra slip type are taken only when their quantity is negative.
            strSQL.AppendLine(" (B.DENKU_CD = '591' AND B.SUR < 0) ")
            strSQL.AppendLine("  ) AND ")
            strSQL.AppendLine(" B.HIN_CD IN (" & m_SerchHinCd & ") AND ")
            If m_Joken.SoukoCd <> "" Then
                strSQL.AppendLine("  B.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND ")
            End If
            ' Unlike the other sales reads, the period test uses the header delivery day alone,
            ' for rental and non-rental types alike.
            strSQL.AppendLine(" ('" & m_Joken.KikanFr & "' <= H.HAIT_YMD AND H.HAIT_YMD <= '" & m_Joken.KikanTo & "') AND ")
            strSQL.AppendLine(" H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            strSQL.AppendLine("ORDER BY H.HAIT_YMD ASC, H.JYU_NO ASC ")

            If gcnnMain.ExecuteAdapter(strSQL.ToString, m_ds, C_TABLE_URIHENPIN) < AxCom01Const.C_OK Then
                PO_ErrMsg = "売上返品データの読み込みに失敗しました"
                Exit Function
            End If

            '関数が正常終了するように設定
            GetKasi_Uri_Henpin = AxCom01Const.C_OK


        Catch ex As Exception

            '例外が発生した時の処理
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = String.Concat(ex.Message, vbCrLf, vbCrLf, .GetMethod.ReflectedType.ToString, vbCrLf, .GetMethod.Name)
            End With

        End Try

    End Function

    '[機器種別（貸中）]　レンタル領域を整理====================================================================================
    Public Function SetRentalData(ByRef PO_ErrMsg As String) As Integer
        'エラー時処理有り
        Try
            Dim tmpRs As DataRow()
            '戻り値を異常終了で初期化
            SetRentalData = -255
            PO_ErrMsg = ""

            For r As Integer = 0 To m_TaisyoHinCd.Count - 1
                tmpRs = Nothing
                ' Selects this product's rental-class rows and sorts them by start day, then by
                ' the backlog/sales/repair flag, order number and slip text.
                tmpRs = m_ds.Tables(C_TABLE_UNIT).Select("HIN_SYU_BNR = " & AxCom01Const.C_HIN_SYU_RENTAL & " AND HIN_CD = '" & m_TaisyoHinCd(r).HIN_CD.Trim & "' ", "HAIT_YMD ASC, JYU_URI_FL ASC, JYU_NO ASC, DEN_NO ASC")

                ' The footer starts with one zero and one empty memo per day, so SUR(d) can be
                ' added to directly.
                Dim prevData As OneLine = New OneLine
                prevData.Initialize("")
                prevData.HIN_CD = m_TaisyoHinCd(r).HIN_CD.Trim
                For d As Integer = 0 To m_kikanList.Count - 1
                    prevData.memo.Add("")
                    prevData.SUR.Add(0)
                Next

                For i As Integer = 0 To tmpRs.Length - 1
                    Dim item As OneLine = New OneLine
                    item.Initialize("")
                    item.HIN_CD = m_TaisyoHinCd(r).HIN_CD.Trim
                    item.DATA_SYU = CStr(tmpRs(i).Item("DATA_SYU"))
                    item.DATA_NO = CInt(tmpRs(i).Item("DATA_NO"))
                    item.DEN_NO = CStr(tmpRs(i).Item("DEN_NO"))
                    item.TOKSK_CD = CStr(tmpRs(i).Item("TOKSK_CD"))
                    item.TOKSK_RM = CStr(tmpRs(i).Item("TOKSK_RM"))
                    item.HAIT_YMD = CStr(tmpRs(i).Item("HAIT_YMD"))
                    item.END_YMD = CStr(tmpRs(i).Item("END_YMD"))
                    item.HYOJI_END_YMD = CStr(tmpRs(i).Item("HYOJI_END_YMD"))
                    item.SOUKO_CD = CStr(tmpRs(i).Item("SOUKO_CD"))
                    item.SOUKO_RM = CStr(tmpRs(i).Item("SOUKO_RM"))

                    For d As Integer = 0 To m_kikanList.Count - 1
                        ' A row counts on days from its start to its end inclusive, or from its
                        ' start onward when the end is blank. A row of 3 from day 1 to day 3 in a
                        ' five-day view gives 0,3,3,3,0, and an open row from day 2 gives
                        ' 0,0,3,3,3. Because And binds tighter than Or, the two cases stay
                        ' separate.
                        If (m_kikanList(d).Ymd >= CStr(tmpRs(i).Item("HAIT_YMD")) And m_kikanList(d).Ymd <= CStr(tmpRs(i).Item("END_YMD"))) _
                            Or (CStr(tmpRs(i).Item("END_YMD")).Trim = "" And m_kikanList(d).Ymd >= CStr(tmpRs(i).Item("HAIT_YMD"))) Then
                            item.SUR.Add(CDec(tmpRs(i).Item("SUR")))
                            prevData.SUR(d) += CDec(tmpRs(i).Item("SUR"))
                        Else
                            item.SUR.Add(0)
                        End If
                    Next
                    ' Every selected row is kept. A backlog row that ended before KikanFr shows
                    ' zeros on every day.
                    m_meiRent.Add(item)

                    ' With HenYmd 0, 貸中 and 返済 rows that started before KikanFr and are open at it
                    ' add their first-day quantity, which equals the row quantity because the row
                    ' covers day 0. 受残 and 修予 rows are never carried over. SUR(0) needs at least
                    ' one day; an empty view throws and is reported through PO_ErrMsg.
                    If m_Joken.HenYmd = 0 Then
                        If (item.DATA_SYU = "貸中" Or item.DATA_SYU = "返済") And item.HAIT_YMD < m_Joken.KikanFr _
                            And (item.END_YMD.Trim = "" Or m_Joken.KikanFr <= item.END_YMD) Then
                            m_keizokuUri(r) += item.SUR(0)
                        End If
                        ' Repairs in progress or finished are carried over by the same rule into
                        ' m_keizokuSyuri.
                        If (item.DATA_SYU = "修中" Or item.DATA_SYU = "修済") And item.HAIT_YMD < m_Joken.KikanFr _
                            And (item.END_YMD.Trim = "" Or m_Joken.KikanFr <= item.END_YMD) Then
                            m_keizokuSyuri(r) += item.SUR(0)
                        End If
                    Else
                        ' In the other mode, a 貸中 row that started before KikanFr counts in full
                        ' whatever its end date, because past ends were already blanked in the
                        ' query.
                        If item.DATA_SYU = "貸中" And item.HAIT_YMD < m_Joken.KikanFr Then
                            m_keizokuUri(r) += CDec(tmpRs(i).Item("SUR"))
                        End If
                        ' A 返済 row counts only while still out at KikanFr, using its first-day
                        ' quantity.
                        If item.DATA_SYU = "返済" And item.HAIT_YMD < m_Joken.KikanFr _
                            And (item.END_YMD.Trim = "" Or m_Joken.KikanFr <= item.END_YMD) Then
                            m_keizokuUri(r) += item.SUR(0)
                        End If
                        ' Repairs follow the same split: 修中 counts in full when started before
                        ' KikanFr, and 修済 counts only when open at KikanFr.
                        If item.DATA_SYU = "修中" And item.HAIT_YMD < m_Joken.KikanFr Then
                            m_keizokuSyuri(r) += CDec(tmpRs(i).Item("SUR"))
                        End If
                        If item.DATA_SYU = "修済" And item.HAIT_YMD < m_Joken.KikanFr _
                            And (item.END_YMD.Trim = "" Or m_Joken.KikanFr <= item.END_YMD) Then
                            m_keizokuSyuri(r) += item.SUR(0)
                        End If
                    End If

                Next
                m_ftRent.Add(prevData)

            Next

            '関数が正常終了するように設定
            SetRentalData = AxCom01Const.C_OK


        Catch ex As Exception

            '例外が発生した時の処理
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = String.Concat(ex.Message, vbCrLf, vbCrLf, .GetMethod.ReflectedType.ToString, vbCrLf, .GetMethod.Name)
            End With
        End Try

    End Function

    '[機器種別（販売）]
    Public Function SetSaleData(ByRef PO_ErrMsg As String) As Integer
        'エラー時処理有り
        Try
            Dim tmpRs As DataRow()
            '戻り値を異常終了で初期化
            SetSaleData = -255
            PO_ErrMsg = ""


            For r As Integer = 0 To m_TaisyoHinCd.Count - 1
                tmpRs = Nothing
                ' The unit table holds all kinds of rows, so the type, the period and the product
                ' are filtered here.
                tmpRs = m_ds.Tables(C_TABLE_UNIT).Select("HIN_SYU_BNR <> " & AxCom01Const.C_HIN_SYU_RENTAL & " AND " &
                                                         " HAIT_YMD <= '" & m_Joken.KikanTo & "' AND " &
                                                         "HAIT_YMD >= '" & m_Joken.KikanFr & "' AND " &
                                                         "HIN_CD = '" & m_TaisyoHinCd(r).HIN_CD.Trim & "' ", "HAIT_YMD ASC")

                Dim prevData As OneLine = New OneLine
                prevData.Initialize("")
                prevData.HIN_CD = m_TaisyoHinCd(r).HIN_CD.Trim
                For d As Integer = 0 To m_kikanList.Count - 1
                    prevData.memo.Add("")
                    prevData.SUR.Add(0)
                Next

                ' With no rows the footer stays all zeros but is still added, keeping one m_ftSale
                ' entry per target product.
                If tmpRs.Length > 0 Then

                    For i As Integer = 0 To tmpRs.Length - 1
                        For d As Integer = 0 To m_kikanList.Count - 1
                            ' A row counts only if its HAIT_YMD text equals a day key exactly; a
                            ' row whose day has no column adds nothing.
                            If m_kikanList(d).Ymd = CStr(tmpRs(i).Item("HAIT_YMD")) Then
                                ' Each memo line shows the kind, record number, customer and
                                ' quantity in the shared display format.
                                prevData.memo(d) += "(" & tmpRs(i).Item("DATA_SYU") & " No" & tmpRs(i).Item("DATA_NO") & ")" & tmpRs(i).Item("TOKSK_RM") & " " & CDec(tmpRs(i).Item("SUR")).ToString(FK01.gstrFmtSurSyosuDisp) & "個 " & vbCrLf
                                Dim sur As Decimal = CDec(tmpRs(i).Item("SUR"))
                                ' The quantity is added from day d through the last day. A row of
                                ' 2 on day 1 of four gives 0,2,2,2, and another row of 1 on day 2
                                ' makes it 0,2,3,3.
                                For cnt As Integer = d To m_kikanList.Count - 1
                                    prevData.SUR(cnt) += sur
                                Next
                            End If
                        Next
                    Next
                End If
                m_ftSale.Add(prevData)
            Next

            '関数が正常終了するように設定
            SetSaleData = AxCom01Const.C_OK


        Catch ex As Exception

            '例外が発生した時の処理
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = String.Concat(ex.Message, vbCrLf, vbCrLf, .GetMethod.ReflectedType.ToString, vbCrLf, .GetMethod.Name)
            End With
        End Try

    End Function
    '[機器小計 当日分]=============================================================================
    Public Function SetGokei(ByRef PO_ErrMsg As String) As Integer

        'エラー時処理有り
        Try
            '戻り値を異常終了で初期化
            SetGokei = -255
            PO_ErrMsg = ""

            For r As Integer = 0 To m_TaisyoHinCd.Count - 1

                Dim prevData As OneLine = New OneLine
                prevData.Initialize("")
                prevData.HIN_CD = m_TaisyoHinCd(r).HIN_CD.Trim
                For d As Integer = 0 To m_kikanList.Count - 1
                    prevData.memo.Add("")
                    prevData.SUR.Add(0)
                Next

                ' These hold the last value found and are not reset per day. SetRentalData and
                ' SetSaleData each add one entry per target, so a match exists whenever this runs
                ' after them.
                Dim ftRentSur As Decimal = 0
                Dim ftSaleSur As Decimal = 0
                For d As Integer = 0 To m_kikanList.Count - 1
                    For fci As Integer = 0 To m_ftRent.Count - 1
                        ' The search scans the whole list, so if two entries shared a code the
                        ' later one would win.
                        If m_ftRent(fci).HIN_CD = m_TaisyoHinCd(r).HIN_CD.Trim Then
                            ftRentSur = m_ftRent(fci).SUR(d)
                        End If
                    Next

                    For fci As Integer = 0 To m_ftSale.Count - 1
                        If m_ftSale(fci).HIN_CD = m_TaisyoHinCd(r).HIN_CD.Trim Then
                            ftSaleSur = m_ftSale(fci).SUR(d)
                        End If
                    Next
                    prevData.SUR(d) = ftRentSur + ftSaleSur
                Next
                m_ftGokei.Add(prevData)
            Next

            '関数が正常終了するように設定
            SetGokei = AxCom01Const.C_OK

        Catch ex As Exception

            '例外が発生した時の処理
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = String.Concat(ex.Message, vbCrLf, vbCrLf, .GetMethod.ReflectedType.ToString, vbCrLf, .GetMethod.Name)
            End With

        End Try

    End Function

    '[機器種別（その他）]
    Public Function SetSonota(ByRef PO_ErrMsg As String) As Integer

        'エラー時処理有り
        Try
            '戻り値を異常終了で初期化
            SetSonota = -255
            PO_ErrMsg = ""

            For r As Integer = 0 To m_TaisyoHinCd.Count - 1

                '商品ごとにデータセットを作成
                If Not m_ds_hoka Is Nothing Then
                    m_ds_hoka.Dispose()
                    m_ds_hoka = Nothing
                End If
                m_ds_hoka = New DataSet

                ' Initialize gives item_Hoka new lists, so the copy already stored in m_ftHoka for
                ' the previous product keeps its own figures.
                item_Hoka.Initialize("")
                item_Hoka.HIN_CD = m_TaisyoHinCd(r).HIN_CD.Trim
                ' One zero and one empty memo per day must exist before the helpers index by d.
                For d As Integer = 0 To m_kikanList.Count - 1
                    item_Hoka.memo.Add("")
                    item_Hoka.SUR.Add(0)
                Next

                '発注残データの読込
                If SetSonota_Htu(m_TaisyoHinCd(r).HIN_CD.Trim, PO_ErrMsg) < AxCom01Const.C_OK Then
                    Exit Function
                End If


                '仕入データの読込
                If SetSonota_Sir(m_TaisyoHinCd(r).HIN_CD.Trim, r, PO_ErrMsg) < AxCom01Const.C_OK Then
                    Exit Function
                End If


                '入庫データの読込
                If SetSonota_Nyuuko(m_TaisyoHinCd(r).HIN_CD.Trim, PO_ErrMsg) < AxCom01Const.C_OK Then
                    Exit Function
                End If


                '出庫データの読込
                If SetSonota_Syukko(m_TaisyoHinCd(r).HIN_CD.Trim, PO_ErrMsg) < AxCom01Const.C_OK Then
                    Exit Function
                End If
                ' The structure is copied into the list. Its lists are replaced by the next
                ' Initialize, not cleared, so this entry keeps its figures.
                m_ftHoka.Add(item_Hoka)

            Next

            '関数が正常終了するように設定
            SetSonota = AxCom01Const.C_OK


        Catch ex As Exception

            '例外が発生した時の処理
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = String.Concat(ex.Message, vbCrLf, vbCrLf, .GetMethod.ReflectedType.ToString, vbCrLf, .GetMethod.Name)
            End With

        End Try


    End Function

    '[発注データ]
    Public Function SetSonota_Htu(PI_HinCd As String, ByRef PO_ErrMsg As String) As Integer

        'エラー時処理有り
        Try

            '戻り値を異常終了で初期化
            SetSonota_Htu = -255
            PO_ErrMsg = ""
            Dim prevtype As String
            prevtype = ""

            '=============================================
            If GetSonota_HtuZan(PI_HinCd, PO_ErrMsg) < AxCom01Const.C_OK Then
                Exit Function
            End If
            With m_ds_hoka.Tables(C_TABLE_HTUZAN)
                For rr As Integer = 0 To .Rows.Count - 1
                    ' 発予 rows are labelled as such, and everything else as 発残.
                    If .Rows(rr)("DATA_SYU").ToString = "発予" Then
                        prevtype = "(発予)"
                    Else
                        prevtype = "(発残)"
                    End If
                    If CInt(.Rows(rr)("HIN_SYU_BNR")) = AxCom01Const.C_HIN_SYU_RENTAL Then
                        For d As Integer = 0 To m_kikanList.Count - 1
                            ' A line that started before the first shown day has no column for its
                            ' start, so its memo goes on day 0 with its span. Testing d = 0 keeps
                            ' this to one entry.
                            If CStr(.Rows(rr)("HAIT_YMD")) < m_kikanList(0).Ymd And d = 0 Then
                                item_Hoka.memo(d) = item_Hoka.memo(d) & prevtype & "ﾚﾝﾀﾙ No" & CStr(.Rows(rr)("HTU_NO")).Trim & " " & CStr(.Rows(rr)("SIRSK_RM")) & " " & CDec(.Rows(rr)("SUR")).ToString(FK01.gstrFmtSurSyosuDisp) & "個 " & Com06_DayFmt(CStr(.Rows(rr)("HAIT_YMD"))) & "～" & Com06_DayFmt(CStr(.Rows(rr)("END_YMD"))) & vbCrLf

                            ElseIf m_kikanList(d).Ymd = CStr(.Rows(rr)("HAIT_YMD")) Then
                                item_Hoka.memo(d) = item_Hoka.memo(d) & prevtype & "ﾚﾝﾀﾙ No" & CStr(.Rows(rr)("HTU_NO")).Trim & " " & CStr(.Rows(rr)("SIRSK_RM")) & " " & CDec(.Rows(rr)("SUR")).ToString(FK01.gstrFmtSurSyosuDisp) & "個 " & vbCrLf
                            End If

                            ' On the day matching the line's end, a second memo marks the end of
                            ' the rental.
                            If m_kikanList(d).Ymd = CStr(.Rows(rr)("END_YMD")) Then

                                item_Hoka.memo(d) = item_Hoka.memo(d) & prevtype & "ﾚﾝﾀﾙ No" & CStr(.Rows(rr)("HTU_NO")).Trim & " " & CStr(.Rows(rr)("SIRSK_RM")) & " " & CDec(.Rows(rr)("SUR")).ToString(FK01.gstrFmtSurSyosuDisp) & "個 ﾚﾝﾀﾙ終わり" & vbCrLf
                            End If

                            ' The same span rule as SetRentalData: start to end inclusive, or
                            ' start onward when the end is blank.
                            If CStr(.Rows(rr)("END_YMD")).Trim <> "" And CStr(.Rows(rr)("HAIT_YMD")) <= m_kikanList(d).Ymd And m_kikanList(d).Ymd <= CStr(.Rows(rr)("END_YMD")) _
                                Or (CStr(.Rows(rr)("END_YMD")).Trim = "" And CStr(.Rows(rr)("HAIT_YMD")) <= m_kikanList(d).Ymd) Then
                                item_Hoka.SUR(d) += CDec(.Rows(rr)("SUR"))
                            End If
                        Next
                    Else
                        For d As Integer = 0 To m_kikanList.Count - 1
                            If CStr(.Rows(rr)("HAIT_YMD")) < m_kikanList(0).Ymd And d = 0 Then
                                item_Hoka.memo(d) = item_Hoka.memo(d) & prevtype & "販売 No" & CStr(.Rows(rr)("HTU_NO")).Trim & " " & CStr(.Rows(rr)("SIRSK_RM")) & " " & CDec(.Rows(rr)("SUR")).ToString(FK01.gstrFmtSurSyosuDisp) & "個 配達日 " & Com06_DayFmt(CStr(.Rows(rr)("HAIT_YMD"))) & vbCrLf
                            ElseIf m_kikanList(d).Ymd = CStr(.Rows(rr)("HAIT_YMD")) Then
                                item_Hoka.memo(d) = item_Hoka.memo(d) & prevtype & "販売 No" & CStr(.Rows(rr)("HTU_NO")).Trim & " " & CStr(.Rows(rr)("SIRSK_RM")) & " " & CDec(.Rows(rr)("SUR")).ToString(FK01.gstrFmtSurSyosuDisp) & "個 " & vbCrLf
                            End If
                            ' Non-rental lines add their quantity on the delivery day and every
                            ' later day, as a running total.
                            If CStr(.Rows(rr)("HAIT_YMD")) <= m_kikanList(d).Ymd Then
                                item_Hoka.SUR(d) += CDec(.Rows(rr)("SUR"))
                            End If
                        Next
                    End If

                Next
            End With
            '=====================================
            '関数が正常終了するように設定
            SetSonota_Htu = AxCom01Const.C_OK


        Catch ex As Exception

            '例外が発生した時の処理
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = String.Concat(ex.Message, vbCrLf, vbCrLf, .GetMethod.ReflectedType.ToString, vbCrLf, .GetMethod.Name)
            End With
        End Try

    End Function

    '[仕入データ]
    Public Function SetSonota_Sir(PI_HinCd As String, PI_ROW As Integer, ByRef PO_ErrMsg As String) As Integer

        'エラー時処理有り
        Try
            Dim tmpRs() As DataRow
            Dim prevtype As String
            prevtype = ""

            '戻り値を異常終了で初期化
            SetSonota_Sir = -255
            PO_ErrMsg = ""

            '===========================================================================================
            If GetSonota_Sir(PI_HinCd, PO_ErrMsg) < AxCom01Const.C_OK Then
                Exit Function
            End If

            If GetSonota_Sir_Henpin(PI_HinCd, PO_ErrMsg) < AxCom01Const.C_OK Then
                Exit Function
            End If

            Dim dtSir As DataTable
            ' The purchase-return query returns the same column names, so ImportRow fills the
            ' cloned purchase columns from it.
            dtSir = m_ds_hoka.Tables(C_TABLE_SIR).Clone
            dtSir.TableName = C_TABLE_SIR_UNIT
            For intRCnt As Integer = 0 To m_ds_hoka.Tables(C_TABLE_SIR).Rows.Count - 1
                dtSir.ImportRow(m_ds_hoka.Tables(C_TABLE_SIR).Rows(intRCnt))
            Next
            'dsSirに仕入返品データを挿入
            For intRCnt As Integer = 0 To m_ds_hoka.Tables(C_TABLE_SIRHEN).Rows.Count - 1
                dtSir.ImportRow(m_ds_hoka.Tables(C_TABLE_SIRHEN).Rows(intRCnt))
            Next

            ' Adding a second table with the same name to one DataSet throws, so this relies on
            ' SetSonota creating a new m_ds_hoka for each product.
            m_ds_hoka.Tables.Add(dtSir)

            ' An empty filter selects every row, sorted by delivery day and then slip number.
            tmpRs = m_ds_hoka.Tables(C_TABLE_SIR_UNIT).Select("", "HAIT_YMD ASC, DEN_NO ASC ")

            For i As Integer = 0 To tmpRs.Length - 1
                ' 仕返 rows are labelled as purchase returns; 仕入 and every other kind, including 仕貸,
                ' show as purchases.
                If tmpRs(i).Item("DATA_SYU").ToString = "仕入" Then
                    prevtype = "(仕入)"
                ElseIf tmpRs(i).Item("DATA_SYU").ToString = "仕返" Then
                    prevtype = "(仕入返品)"
                Else
                    prevtype = "(仕入)"
                End If

                ' Rental-type rows add over their span, with memos for an early start, the start
                ' day and the end day.
                If CInt(tmpRs(i).Item("HIN_SYU_BNR")) = AxCom01Const.C_HIN_SYU_RENTAL Then
                    For d As Integer = 0 To m_kikanList.Count - 1
                        If CStr(tmpRs(i).Item("HAIT_YMD")) < m_kikanList(0).Ymd And d = 0 Then
                            item_Hoka.memo(d) += prevtype & "ﾚﾝﾀﾙ No" & tmpRs(i).Item("DEN_NO") & " " & _
                                                 CStr(tmpRs(i).Item("SIRSK_RM")) & " " & _
                                                 CDec(tmpRs(i).Item("SUR")).ToString(FK01.gstrFmtSurSyosuDisp) & "個 " & Com06_DayFmt(CStr(tmpRs(i).Item("HAIT_YMD"))) & "～" & _
                                                 Com06_DayFmt(CStr(tmpRs(i).Item("END_YMD"))) & vbCrLf
                        ElseIf m_kikanList(d).Ymd = CStr(tmpRs(i).Item("HAIT_YMD")) Then
                            item_Hoka.memo(d) += prevtype & "ﾚﾝﾀﾙ No" & tmpRs(i).Item("DEN_NO") & " " & _
                                                 CStr(tmpRs(i).Item("SIRSK_RM")) & " " & CDec(tmpRs(i).Item("SUR")).ToString(FK01.gstrFmtSurSyosuDisp) & "個 " & vbCrLf
                        End If

                        If m_kikanList(d).Ymd = CStr(tmpRs(i).Item("END_YMD")) Then
                            item_Hoka.memo(d) += prevtype & "ﾚﾝﾀﾙ No" & _
                                                 tmpRs(i).Item("DEN_NO") & " " & CStr(tmpRs(i).Item("SIRSK_RM")) & " " & _
                                                 CDec(tmpRs(i).Item("SUR")).ToString(FK01.gstrFmtSurSyosuDisp) & "個 ﾚﾝﾀﾙ終わり" & vbCrLf

                        End If

                        If CStr(tmpRs(i).Item("END_YMD")).Trim <> "" And CStr(tmpRs(i).Item("HAIT_YMD")) <= m_kikanList(d).Ymd And m_kikanList(d).Ymd <= CStr(tmpRs(i).Item("END_YMD")) _
                        Or (CStr(tmpRs(i).Item("END_YMD")).Trim = "" And CStr(tmpRs(i).Item("HAIT_YMD")) <= m_kikanList(d).Ymd) Then
                            item_Hoka.SUR(d) += CDec(tmpRs(i).Item("SUR"))
                        End If
                    Next
                Else
                    ' Non-rental rows add from their delivery day onward, as a running total.
                    For d As Integer = 0 To m_kikanList.Count - 1
                        If CStr(tmpRs(i).Item("HAIT_YMD")) < m_kikanList(0).Ymd And d = 0 Then
                            item_Hoka.memo(d) += prevtype & " No" & tmpRs(i).Item("DEN_NO") & " " & _
                                                 CStr(tmpRs(i).Item("SIRSK_RM")) & " " & CDec(tmpRs(i).Item("SUR")).ToString(FK01.gstrFmtSurSyosuDisp) & "個 配達日 " & Com06_DayFmt(CStr(tmpRs(i).Item("HAIT_YMD"))) & vbCrLf
                        ElseIf m_kikanList(d).Ymd = CStr(tmpRs(i).Item("HAIT_YMD")) Then
                            item_Hoka.memo(d) += prevtype & " No" & tmpRs(i).Item("DEN_NO") & " " & _
                                                 CStr(tmpRs(i).Item("SIRSK_RM")) & " " & CDec(tmpRs(i).Item("SUR")).ToString(FK01.gstrFmtSurSyosuDisp) & "個 " & vbCrLf
                        End If
                        If CStr(tmpRs(i).Item("HAIT_YMD")) <= m_kikanList(d).Ymd Then
                            item_Hoka.SUR(d) += CDec(tmpRs(i).Item("SUR"))
                        End If
                    Next
                End If

                '売上データがある場合の処理
                If m_Joken.HenYmd = 0 Then
                    If CInt(tmpRs(i).Item("HIN_SYU_BNR")) = AxCom01Const.C_HIN_SYU_RENTAL And
                   CStr(tmpRs(i).Item("HAIT_YMD")) < m_Joken.KikanFr And
                   (CStr(tmpRs(i).Item("END_YMD")).Trim = "" Or m_Joken.KikanFr <= CStr(tmpRs(i).Item("END_YMD"))) Then
                        m_keizokuSir(PI_ROW) += CDec(tmpRs(i).Item("SUR"))
                    End If
                Else

                    ' In the other mode, 仕貸 rows count in full when started before KikanFr. These
                    ' include open rental lines and returned portions from GetSonota_Sir.
                    If tmpRs(i).Item("DATA_SYU").ToString = "仕貸" Then
                        If CInt(tmpRs(i).Item("HIN_SYU_BNR")) = AxCom01Const.C_HIN_SYU_RENTAL And
                       CStr(tmpRs(i).Item("HAIT_YMD")) < m_Joken.KikanFr Then
                            m_keizokuSir(PI_ROW) += CDec(tmpRs(i).Item("SUR"))
                        End If
                    Else
                        ' Any other row counts only when it started before KikanFr and is still
                        ' open at it.
                        If CStr(tmpRs(i).Item("HAIT_YMD")).Trim < m_Joken.KikanFr And
                   (CStr(tmpRs(i).Item("END_YMD")).Trim = "" Or m_Joken.KikanFr <= CStr(tmpRs(i).Item("END_YMD")).Trim) Then
                            m_keizokuSir(PI_ROW) += CDec(tmpRs(i).Item("SUR"))
                        End If

                    End If
                End If

            Next

            '==============================================
            '関数が正常終了するように設定
            SetSonota_Sir = AxCom01Const.C_OK

        Catch ex As Exception

            '例外が発生した時の処理
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = String.Concat(ex.Message, vbCrLf, vbCrLf, .GetMethod.ReflectedType.ToString, vbCrLf, .GetMethod.Name)
            End With
        End Try

    End Function

    '[入庫データ]
    Public Function SetSonota_Nyuuko(PI_HinCd As String, ByRef PO_ErrMsg As String) As Integer

        'エラー時処理有り
        Try

            '戻り値を異常終了で初期化
            SetSonota_Nyuuko = -255
            PO_ErrMsg = ""

            If GetSonota_Nyuuko(PI_HinCd, PO_ErrMsg) < AxCom01Const.C_OK Then
                Exit Function
            End If

            With m_ds_hoka.Tables(C_TABLE_NYUUKO)
                For r As Integer = 0 To .Rows.Count - 1
                    For d As Integer = 0 To m_kikanList.Count - 1

                        ' The slip day must match a day key as text for the memo to appear.
                        If m_kikanList(d).Ymd = CStr(.Rows(r)("DEN_YMD")) Then
                            item_Hoka.memo(d) += "(入庫) No" & CStr(.Rows(r)("DEN_NO")) & " " & CDec(.Rows(r)("SUR")).ToString(FK01.gstrFmtSurSyosuDisp) & "個 " & vbCrLf
                        End If

                        ' Receipts increase the figure on their day and every later one; 5
                        ' received on day 0 adds 5 to every day.
                        If CStr(.Rows(r)("DEN_YMD")) <= m_kikanList(d).Ymd Then
                            item_Hoka.SUR(d) += CDec(.Rows(r)("SUR"))
                        End If
                    Next
                Next
            End With
            '==============================================
            '関数が正常終了するように設定
            SetSonota_Nyuuko = AxCom01Const.C_OK

        Catch ex As Exception

            '例外が発生した時の処理
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = String.Concat(ex.Message, vbCrLf, vbCrLf, .GetMethod.ReflectedType.ToString, vbCrLf, .GetMethod.Name)
            End With
        End Try

    End Function

    '[出庫データ]
    Public Function SetSonota_Syukko(PI_HinCd As String, ByRef PO_ErrMsg As String) As Integer

        'エラー時処理有り
        Try

            '戻り値を異常終了で初期化
            SetSonota_Syukko = -255
            PO_ErrMsg = ""

            If GetSonota_Syukko(PI_HinCd, PO_ErrMsg) < AxCom01Const.C_OK Then
                Exit Function
            End If

            With m_ds_hoka.Tables(C_TABLE_SYUKKO)
                For r As Integer = 0 To .Rows.Count - 1
                    For d As Integer = 0 To m_kikanList.Count - 1

                        If m_kikanList(d).Ymd = CStr(.Rows(r)("DEN_YMD")) Then
                            ' Inventory-difference slips get their own label; all other issues
                            ' show as 出庫.
                            If CStr(.Rows(r)("DENKU_CD")) = AxCom01Const.C_DENKU_TANASA Then
                                item_Hoka.memo(d) += "(棚卸差) No" & CStr(.Rows(r)("DEN_NO")) & " " & CDec(.Rows(r)("SUR")).ToString(FK01.gstrFmtSurSyosuDisp) & "個 " & vbCrLf
                            Else
                                item_Hoka.memo(d) += "(出庫) No" & CStr(.Rows(r)("DEN_NO")) & " " & CDec(.Rows(r)("SUR")).ToString(FK01.gstrFmtSurSyosuDisp) & "個 " & vbCrLf
                            End If
                        End If

                        If CStr(.Rows(r)("DEN_YMD")) <= m_kikanList(d).Ymd Then
                            ' Issues lower the running figure. With 5 received on day 0 and 2
                            ' issued on day 1, the days read 5,3,3 and so on.
                            item_Hoka.SUR(d) -= CDec(.Rows(r)("SUR"))
                        End If
                    Next
                Next
            End With
            '==============================================
            '関数が正常終了するように設定
            SetSonota_Syukko = AxCom01Const.C_OK

        Catch ex As Exception

            '例外が発生した時の処理
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = String.Concat(ex.Message, vbCrLf, vbCrLf, .GetMethod.ReflectedType.ToString, vbCrLf, .GetMethod.Name)
            End With
        End Try

    End Function
    '[発注残データ取得]
    Public Function GetSonota_HtuZan(PI_HinCd As String, ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New StringBuilder

        'エラー時処理有り
        Try

            '戻り値を異常終了で初期化
            GetSonota_HtuZan = -255
            PO_ErrMsg = ""

            '-----------------------------------------------------------------------
            ' 送信データ取得
            '-----------------------------------------------------------------------
            strSQL.Length = 0
            strSQL.AppendLine(" SELECT DATA_ALL.* FROM (")

            strSQL.AppendLine(" SELECT * FROM ")
            strSQL.AppendLine(" ( SELECT ")
            strSQL.AppendLine(" H.HTU_NO, ")
            strSQL.AppendLine(" '発予' AS DATA_SYU, ")
            strSQL.AppendLine(" H.HAIT_YMD, ")
            ' End dates follow the same HenYmd rule as the other reads, but use the line end date
            ' in both modes.
            If m_Joken.HenYmd = 0 Then
                strSQL.AppendLine(" CASE WHEN ISNULL(HNS.HIN_SYU_BNR," & AxCom01Const.C_ALLZERO & ") = " & AxCom01Const.C_HIN_SYU_RENTAL & " THEN '' ELSE B.MEI_END_YMD END AS END_YMD, ")
            Else
                strSQL.AppendLine(" CASE WHEN B.MEI_END_YMD < '" & m_NowYmd & "' THEN '' ELSE B.MEI_END_YMD END AS END_YMD, ")
            End If

            strSQL.AppendLine(" B.HIN_SYU_CD, ")
            strSQL.AppendLine(" IsNull(HNS.HIN_SYU_BNR, " & AxCom01Const.C_ALLZERO & ") AS HIN_SYU_BNR, ")
            ' Receipts are summed per line first. A line of 10 with 4 received gives 6.
            strSQL.AppendLine(" (B.SUR - IsNull(NYUUKA.SIR_SUR,0)) AS SUR, ")
            strSQL.AppendLine(" IsNull(SK.SIRSK_RM, '') AS SIRSK_RM ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine("  D21_HTU_HD AS H ")
            strSQL.AppendLine(" INNER JOIN D22_HTU_BD AS B ON ")
            strSQL.AppendLine("  B.HDATA_NO = H.HDATA_NO AND B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            strSQL.AppendLine("  B.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M53_SOUKO_HIN AS KAISI ON ")
            strSQL.AppendLine("  KAISI.HIN_CD = B.HIN_CD AND KAISI.SOUKO_CD = B.SOUKO_CD AND ")
            strSQL.AppendLine("  KAISI.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M42_SIRSK AS SK ON ")
            strSQL.AppendLine("  SK.SIRSK_CD = H.SIRSK_CD AND SK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN ( ")
            strSQL.AppendLine("  SELECT HDATA_NO, HMEI_SEQ, SUM(SIR_SUR) AS SIR_SUR FROM D23_HTU_NYUUKA WHERE KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine("  GROUP BY HDATA_NO, HMEI_SEQ")
            strSQL.AppendLine("  ) AS NYUUKA ON ")
            strSQL.AppendLine("  NYUUKA.HDATA_NO = B.HDATA_NO AND NYUUKA.HMEI_SEQ = B.HMEI_SEQ ")
            strSQL.AppendLine("WHERE ")
            ' With HtuData 0 this condition and the later company filter cannot both hold unless
            ' the company code equals this literal, so the read returns no rows.
            If m_Joken.HtuData = 0 Then
                strSQL.AppendLine(" H.KAISYA_CD = 'ZZZZZ' AND ")
            End If
            ' Lines flagged as fully received are left out.
            strSQL.AppendLine(" B.NYUUKA_FL <> " & AxCom01Const.C_FLAG_ON & " AND ")
            strSQL.AppendLine(" H.HTU_STATE = " & AxCom01Const.C_FLAG_ON & " AND")
            strSQL.AppendLine(" (B.DENKU_CD = '" & AxCom01Const.C_DENKU_HTUYOU & "' OR ")
            strSQL.AppendLine("  B.DENKU_CD = '" & AxCom01Const.C_DENKU_HUZAN & "' OR ")
            strSQL.AppendLine("  B.DENKU_CD = '" & AxCom01Const.C_DENKU_HTUJN & "') AND ")

            ' This read is for one product at a time, unlike the main reads that use the IN list.
            strSQL.AppendLine(" B.HIN_CD = '" & SqlEsc(PI_HinCd) & "' AND ")

            If m_Joken.SoukoCd <> "" Then
                strSQL.AppendLine(" B.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND ")
            End If
            strSQL.AppendLine(" H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" ) AS DATA ")
            strSQL.AppendLine(" WHERE (")
            strSQL.AppendLine(" (DATA.HIN_SYU_BNR = " & AxCom01Const.C_HIN_SYU_RENTAL & " AND ")
            strSQL.AppendLine(" (")

            ' For 発予, rental rows are kept when they overlap the period or are open-ended and
            ' start on or before KikanTo; the ended-before-start case is not read here.
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & m_Joken.KikanFr & "' AND '" & m_Joken.KikanFr & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & m_Joken.KikanTo & "') OR ")

            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & m_Joken.KikanFr & "' AND '" & m_Joken.KikanFr & "' <= DATA.END_YMD AND '" & m_Joken.KikanTo & "' < DATA.END_YMD) OR ")

            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND  DATA.HAIT_YMD < '" & m_Joken.KikanFr & "') OR ")
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & m_Joken.KikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & m_Joken.KikanTo & "' AND '" & m_Joken.KikanFr & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & m_Joken.KikanTo & "') OR ")
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & m_Joken.KikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & m_Joken.KikanTo & "' AND '" & m_Joken.KikanFr & "' <= DATA.END_YMD AND '" & m_Joken.KikanTo & "' < DATA.END_YMD) OR ")
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND '" & m_Joken.KikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & m_Joken.KikanTo & "')  ")
            strSQL.AppendLine(" )")
            strSQL.AppendLine(" ) OR ")
            strSQL.AppendLine(" (DATA.HIN_SYU_BNR <> " & AxCom01Const.C_HIN_SYU_RENTAL & " AND ")
            strSQL.AppendLine(" ('" & m_Joken.KikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & m_Joken.KikanTo & "')")
            strSQL.AppendLine(" )) ")
            strSQL.AppendLine(" UNION ALL ")

            strSQL.AppendLine(" SELECT * FROM ")
            strSQL.AppendLine(" ( SELECT ")
            strSQL.AppendLine(" H.HTU_NO, ")
            strSQL.AppendLine(" '発残' AS DATA_SYU, ")
            strSQL.AppendLine(" H.HAIT_YMD, ")
            If m_Joken.HenYmd = 0 Then
                strSQL.AppendLine(" CASE WHEN ISNULL(HNS.HIN_SYU_BNR," & AxCom01Const.C_ALLZERO & ") = " & AxCom01Const.C_HIN_SYU_RENTAL & " THEN '' ELSE B.MEI_END_YMD END AS END_YMD, ")
            Else
                strSQL.AppendLine(" CASE WHEN B.MEI_END_YMD < '" & m_NowYmd & "' THEN '' ELSE B.MEI_END_YMD END AS END_YMD, ")
            End If
            strSQL.AppendLine(" B.HIN_SYU_CD, ")
            strSQL.AppendLine(" IsNull(HNS.HIN_SYU_BNR, " & AxCom01Const.C_ALLZERO & ") AS HIN_SYU_BNR, ")
            strSQL.AppendLine(" (B.SUR - IsNull(NYUUKA.SIR_SUR,0)) AS SUR, ")
            strSQL.AppendLine(" IsNull(SK.SIRSK_RM, '') AS SIRSK_RM ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine("  D21_HTU_HD AS H ")
            strSQL.AppendLine(" INNER JOIN D22_HTU_BD AS B ON ")
            strSQL.AppendLine("  B.HDATA_NO = H.HDATA_NO AND B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            strSQL.AppendLine("  B.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M53_SOUKO_HIN AS KAISI ON ")
            strSQL.AppendLine("  KAISI.HIN_CD = B.HIN_CD AND KAISI.SOUKO_CD = B.SOUKO_CD AND ")
            strSQL.AppendLine("  KAISI.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M42_SIRSK AS SK ON ")
            strSQL.AppendLine("  SK.SIRSK_CD = H.SIRSK_CD AND SK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN ( ")
            strSQL.AppendLine("  SELECT HDATA_NO, HMEI_SEQ, SUM(SIR_SUR) AS SIR_SUR FROM D23_HTU_NYUUKA WHERE KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine("  GROUP BY HDATA_NO, HMEI_SEQ")
            strSQL.AppendLine("  ) AS NYUUKA ON ")
            strSQL.AppendLine("  NYUUKA.HDATA_NO = B.HDATA_NO AND NYUUKA.HMEI_SEQ = B.HMEI_SEQ ")
            strSQL.AppendLine("WHERE ")
            If m_Joken.HtuData = 0 Then
                strSQL.AppendLine(" H.KAISYA_CD = 'ZZZZZ' AND ")
            End If
            strSQL.AppendLine(" B.NYUUKA_FL <> " & AxCom01Const.C_FLAG_ON & " AND ")
            ' 発残 takes orders whose state flag is off, which makes the two unioned groups
            ' disjoint.
            strSQL.AppendLine(" H.HTU_STATE = " & AxCom01Const.C_FLAG_OFF & " AND")
            strSQL.AppendLine(" (B.DENKU_CD = '" & AxCom01Const.C_DENKU_HTUYOU & "' OR ")
            strSQL.AppendLine("  B.DENKU_CD = '" & AxCom01Const.C_DENKU_HUZAN & "' OR ")
            strSQL.AppendLine("  B.DENKU_CD = '" & AxCom01Const.C_DENKU_HTUJN & "') AND ")

            strSQL.AppendLine(" B.HIN_CD = '" & SqlEsc(PI_HinCd) & "' AND ")

            If m_Joken.SoukoCd <> "" Then
                strSQL.AppendLine(" B.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND ")
            End If
            strSQL.AppendLine(" H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" ) AS DATA ")
            strSQL.AppendLine(" WHERE (")
            strSQL.AppendLine(" (DATA.HIN_SYU_BNR = " & AxCom01Const.C_HIN_SYU_RENTAL & " AND ")
            strSQL.AppendLine(" (")

            ' For 発残 the ended-before-start case is also read, as in the backlog and sales reads.
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & m_Joken.KikanFr & "' AND DATA.END_YMD < '" & m_Joken.KikanFr & "') OR ")

            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & m_Joken.KikanFr & "' AND '" & m_Joken.KikanFr & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & m_Joken.KikanTo & "') OR ")

            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & m_Joken.KikanFr & "' AND '" & m_Joken.KikanFr & "' <= DATA.END_YMD AND '" & m_Joken.KikanTo & "' < DATA.END_YMD) OR ")

            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND  DATA.HAIT_YMD < '" & m_Joken.KikanFr & "') OR ")
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & m_Joken.KikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & m_Joken.KikanTo & "' AND '" & m_Joken.KikanFr & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & m_Joken.KikanTo & "') OR ")
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & m_Joken.KikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & m_Joken.KikanTo & "' AND '" & m_Joken.KikanFr & "' <= DATA.END_YMD AND '" & m_Joken.KikanTo & "' < DATA.END_YMD) OR ")
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND '" & m_Joken.KikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & m_Joken.KikanTo & "')  ")
            strSQL.AppendLine(" )")
            strSQL.AppendLine(" ) OR ")
            strSQL.AppendLine(" (DATA.HIN_SYU_BNR <> " & AxCom01Const.C_HIN_SYU_RENTAL & " AND ")
            strSQL.AppendLine(" ('" & m_Joken.KikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & m_Joken.KikanTo & "')")
            strSQL.AppendLine(" )) ")

            strSQL.AppendLine(" ) AS DATA_ALL ")
            ' The union is ordered as a whole, by delivery day and then order number.
            strSQL.AppendLine("ORDER BY DATA_ALL.HAIT_YMD ASC, DATA_ALL.HTU_NO ASC ")

            If gcnnMain.ExecuteAdapter(strSQL.ToString, m_ds_hoka, C_TABLE_HTUZAN) < AxCom01Const.C_OK Then
                PO_ErrMsg = "発注残データの読み込みに失敗しました"
                Exit Function
            End If

            '関数が正常終了するように設定
            GetSonota_HtuZan = AxCom01Const.C_OK


        Catch ex As Exception

            '例外が発生した時の処理
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = String.Concat(ex.Message, vbCrLf, vbCrLf, .GetMethod.ReflectedType.ToString, vbCrLf, .GetMethod.Name)
            End With

        End Try

    End Function
    '[仕入データ取得]
    Public Function GetSonota_Sir(PI_HinCd As String, ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New StringBuilder

        'エラー時処理有り
        Try

            '戻り値を異常終了で初期化
            GetSonota_Sir = -255
            PO_ErrMsg = ""

            '-----------------------------------------------------------------------
            ' 送信データ取得
            '-----------------------------------------------------------------------
            strSQL.Length = 0
            strSQL.AppendLine(" SELECT DATA_ALL.* FROM (")

            strSQL.AppendLine(" SELECT * FROM ")
            strSQL.AppendLine(" ( SELECT ")
            strSQL.AppendLine(" H.DEN_NO, ")
            strSQL.AppendLine(" CASE WHEN ISNULL(HNS.HIN_SYU_BNR," & AxCom01Const.C_ALLZERO & ") = " & AxCom01Const.C_HIN_SYU_RENTAL & " THEN '仕貸' ELSE '仕入' END AS DATA_SYU, ")
            strSQL.AppendLine(" H.HAIT_YMD, ")
            If m_Joken.HenYmd = 0 Then
                strSQL.AppendLine(" CASE WHEN ISNULL(HNS.HIN_SYU_BNR," & AxCom01Const.C_ALLZERO & ") = " & AxCom01Const.C_HIN_SYU_RENTAL & " THEN '' ELSE B.MEI_END_YMD END AS END_YMD, ")
            Else
                strSQL.AppendLine(" CASE WHEN B.MEI_END_YMD < '" & m_NowYmd & "' THEN '' ELSE B.MEI_END_YMD END AS END_YMD, ")
            End If
            strSQL.AppendLine(" B.HIN_SYU_CD, ")
            strSQL.AppendLine(" IsNull(HNS.HIN_SYU_BNR, " & AxCom01Const.C_ALLZERO & ") AS HIN_SYU_BNR, ")
            ' A purchase of 6 with 2 returned gives SUR 4; lines with nothing left are filtered
            ' out below.
            strSQL.AppendLine(" B.SUR - IsNull(HENK.HENK_SUR,0) AS SUR, ")
            strSQL.AppendLine(" IsNull(SK.SIRSK_RM, '') AS SIRSK_RM ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine("  D31_SIR_HD AS H ")
            strSQL.AppendLine(" INNER JOIN D32_SIR_BD AS B ON ")
            strSQL.AppendLine("  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            strSQL.AppendLine("  B.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M53_SOUKO_HIN AS KAISI ON ")
            strSQL.AppendLine("  KAISI.HIN_CD = B.HIN_CD AND KAISI.SOUKO_CD = B.SOUKO_CD AND ")
            strSQL.AppendLine("  KAISI.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN (")
            strSQL.AppendLine("  SELECT DATA_NO, MEI_SEQ, SUM(HENK_SUR) AS HENK_SUR FROM D33_SIR_HENKYAK ")
            strSQL.AppendLine("  WHERE KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine("  GROUP BY DATA_NO, MEI_SEQ")
            strSQL.AppendLine("  ) AS HENK ON ")
            strSQL.AppendLine("  HENK.DATA_NO = B.DATA_NO AND HENK.MEI_SEQ = B.MEI_SEQ ")
            strSQL.AppendLine(" LEFT JOIN M42_SIRSK AS SK ON ")
            strSQL.AppendLine("  SK.SIRSK_CD = H.SIRSK_CD AND SK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" (B.SUR - IsNull(HENK.HENK_SUR,0)) > 0 AND ")
            strSQL.AppendLine(" (B.DENKU_CD = '" & AxCom01Const.C_DENKU_SIRYOU & "' OR ")
            strSQL.AppendLine("  B.DENKU_CD = '" & AxCom01Const.C_DENKU_SIRSIK & "' OR ")
            strSQL.AppendLine("  B.DENKU_CD = '" & AxCom01Const.C_DENKU_SIROTHER & "') AND ")

            strSQL.AppendLine(" B.HIN_CD = '" & SqlEsc(PI_HinCd) & "' AND ")

            If m_Joken.SoukoCd <> "" Then
                strSQL.AppendLine("  B.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND ")
            End If
            strSQL.AppendLine(" H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(") AS DATA ")

            strSQL.AppendLine(" WHERE (")
            strSQL.AppendLine(" (DATA.HIN_SYU_BNR = " & AxCom01Const.C_HIN_SYU_RENTAL & " AND ")
            strSQL.AppendLine(" (")

            ' Open lines use the same period rules as the other reads: rental rows by overlap,
            ' end-before-start or open start, and non-rental rows by delivery day.
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & m_Joken.KikanFr & "' AND DATA.END_YMD < '" & m_Joken.KikanFr & "') OR ")

            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & m_Joken.KikanFr & "' AND '" & m_Joken.KikanFr & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & m_Joken.KikanTo & "') OR ")

            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & m_Joken.KikanFr & "' AND '" & m_Joken.KikanFr & "' <= DATA.END_YMD AND '" & m_Joken.KikanTo & "' < DATA.END_YMD) OR ")

            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND  DATA.HAIT_YMD < '" & m_Joken.KikanFr & "') OR ")
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & m_Joken.KikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & m_Joken.KikanTo & "' AND '" & m_Joken.KikanFr & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & m_Joken.KikanTo & "') OR ")
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & m_Joken.KikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & m_Joken.KikanTo & "' AND '" & m_Joken.KikanFr & "' <= DATA.END_YMD AND '" & m_Joken.KikanTo & "' < DATA.END_YMD) OR ")
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND '" & m_Joken.KikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & m_Joken.KikanTo & "')  ")
            strSQL.AppendLine(" )")
            strSQL.AppendLine(" ) OR ")
            strSQL.AppendLine(" (DATA.HIN_SYU_BNR <> " & AxCom01Const.C_HIN_SYU_RENTAL & " AND ")
            strSQL.AppendLine(" ('" & m_Joken.KikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & m_Joken.KikanTo & "')")
            strSQL.AppendLine(" )) ")

            strSQL.AppendLine(" UNION ALL ")
            strSQL.AppendLine(" SELECT * FROM ")
            strSQL.AppendLine(" ( SELECT ")
            strSQL.AppendLine(" H.DEN_NO, ")
            strSQL.AppendLine(" '仕貸' AS DATA_SYU, ")
            strSQL.AppendLine(" H.HAIT_YMD, ")
            ' The latest return day becomes the end, so the whole returned quantity counts until
            ' the last return.
            strSQL.AppendLine(" ISNULL(HENK.HENK_YMD,'') AS END_YMD, ")
            strSQL.AppendLine(" B.HIN_SYU_CD, ")
            strSQL.AppendLine(" IsNull(HNS.HIN_SYU_BNR, " & AxCom01Const.C_ALLZERO & ") AS HIN_SYU_BNR, ")
            strSQL.AppendLine(" IsNull(HENK.HENK_SUR,0) AS SUR, ")
            strSQL.AppendLine(" IsNull(SK.SIRSK_RM, '') AS SIRSK_RM ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine("  D31_SIR_HD AS H ")
            strSQL.AppendLine(" INNER JOIN D32_SIR_BD AS B ON ")
            strSQL.AppendLine("  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            strSQL.AppendLine("  B.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M53_SOUKO_HIN AS KAISI ON ")
            strSQL.AppendLine("  KAISI.HIN_CD = B.HIN_CD AND KAISI.SOUKO_CD = B.SOUKO_CD AND ")
            strSQL.AppendLine("  KAISI.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN (")
            strSQL.AppendLine("  SELECT DATA_NO, MEI_SEQ, SUM(HENK_SUR) AS HENK_SUR, MAX(HENK_YMD) AS HENK_YMD FROM D33_SIR_HENKYAK ")
            strSQL.AppendLine("  WHERE KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine("  GROUP BY DATA_NO, MEI_SEQ")
            strSQL.AppendLine("  ) AS HENK ON ")
            strSQL.AppendLine("  HENK.DATA_NO = B.DATA_NO AND HENK.MEI_SEQ = B.MEI_SEQ ")
            strSQL.AppendLine(" LEFT JOIN M42_SIRSK AS SK ON ")
            strSQL.AppendLine("  SK.SIRSK_CD = H.SIRSK_CD AND SK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE ")
            ' Only rental lines that have some return produce a returned-portion row.
            strSQL.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & AxCom01Const.C_ALLZERO & ") = " & AxCom01Const.C_HIN_SYU_RENTAL & " AND ")
            strSQL.AppendLine(" IsNull(HENK.HENK_SUR,0) > 0 AND ")
            strSQL.AppendLine(" (B.DENKU_CD = '" & AxCom01Const.C_DENKU_SIRYOU & "' OR ")
            strSQL.AppendLine("  B.DENKU_CD = '" & AxCom01Const.C_DENKU_SIRSIK & "' OR ")
            strSQL.AppendLine("  B.DENKU_CD = '" & AxCom01Const.C_DENKU_SIROTHER & "') AND ")

            strSQL.AppendLine(" B.HIN_CD = '" & SqlEsc(PI_HinCd) & "' AND ")

            If m_Joken.SoukoCd <> "" Then
                strSQL.AppendLine("  B.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND ")
            End If
            strSQL.AppendLine(" H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")


            strSQL.AppendLine(" ) AS DATA ")
            strSQL.AppendLine(" WHERE ")
            ' Returned portions are kept only when their closed span overlaps the period.
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & m_Joken.KikanFr & "' AND '" & m_Joken.KikanFr & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & m_Joken.KikanTo & "') OR ")
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & m_Joken.KikanFr & "' AND '" & m_Joken.KikanFr & "' <= DATA.END_YMD AND '" & m_Joken.KikanTo & "' < DATA.END_YMD) OR ")
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & m_Joken.KikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & m_Joken.KikanTo & "' AND '" & m_Joken.KikanFr & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & m_Joken.KikanTo & "') OR ")
            strSQL.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & m_Joken.KikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & m_Joken.KikanTo & "' AND '" & m_Joken.KikanFr & "' <= DATA.END_YMD AND '" & m_Joken.KikanTo & "' < DATA.END_YMD) ")
            strSQL.AppendLine(" ) AS DATA_ALL ")
            strSQL.AppendLine("ORDER BY DATA_ALL.HAIT_YMD ASC, DATA_ALL.DEN_NO ASC ")

            If gcnnMain.ExecuteAdapter(strSQL.ToString, m_ds_hoka, C_TABLE_SIR) < AxCom01Const.C_OK Then
                PO_ErrMsg = "仕入データの読み込みに失敗しました"
                Exit Function
            End If

            '関数が正常終了するように設定
            GetSonota_Sir = AxCom01Const.C_OK


        Catch ex As Exception

            '例外が発生した時の処理
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = String.Concat(ex.Message, vbCrLf, vbCrLf, .GetMethod.ReflectedType.ToString, vbCrLf, .GetMethod.Name)
            End With

        End Try

    End Function

    '[仕入返品データ取得]
    Public Function GetSonota_Sir_Henpin(PI_HinCd As String, ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New StringBuilder

        'エラー時処理有り
        Try

            '戻り値を異常終了で初期化
            GetSonota_Sir_Henpin = -255
            PO_ErrMsg = ""

            '-----------------------------------------------------------------------
            ' 送信データ取得
            '-----------------------------------------------------------------------
            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" H.DEN_NO, ")
            strSQL.AppendLine(" '仕返' AS DATA_SYU, ")
            strSQL.AppendLine(" H.HAIT_YMD, ")
            strSQL.AppendLine(" B.MEI_END_YMD AS END_YMD, ")
            strSQL.AppendLine(" B.HIN_SYU_CD, ")
            strSQL.AppendLine(" IsNull(HNS.HIN_SYU_BNR, " & AxCom01Const.C_ALLZERO & ") AS HIN_SYU_BNR, ")
            strSQL.AppendLine(" B.SUR, ")
            strSQL.AppendLine(" IsNull(SK.SIRSK_RM, '') AS SIRSK_RM ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine("  D31_SIR_HD AS H ")
            strSQL.AppendLine(" INNER JOIN D32_SIR_BD AS B ON ")
            strSQL.AppendLine("  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            strSQL.AppendLine("  B.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M53_SOUKO_HIN AS KAISI ON ")
            strSQL.AppendLine("  KAISI.HIN_CD = B.HIN_CD AND KAISI.SOUKO_CD = B.SOUKO_CD AND ")
            strSQL.AppendLine("  KAISI.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M42_SIRSK AS SK ON ")
            strSQL.AppendLine("  SK.SIRSK_CD = H.SIRSK_CD AND SK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" (B.DENKU_CD = '" & AxCom01Const.C_DENKU_SIRYOU_HEN & "' OR ")
            strSQL.AppendLine("  B.DENKU_CD = '" & AxCom01Const.C_DENKU_SIRSIK_HEN & "' OR ")
            strSQL.AppendLine("  B.DENKU_CD = '" & AxCom01Const.C_DENKU_SIROTHER_HEN & "') AND ")

            strSQL.AppendLine(" B.HIN_CD = '" & SqlEsc(PI_HinCd) & "' AND ")

            If m_Joken.SoukoCd <> "" Then
                strSQL.AppendLine("  B.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND ")
            End If
            ' The period test uses the header delivery day only.
            strSQL.AppendLine(" ('" & m_Joken.KikanFr & "' <= H.HAIT_YMD AND H.HAIT_YMD <= '" & m_Joken.KikanTo & "') AND ")
            strSQL.AppendLine(" H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine("ORDER BY H.HAIT_YMD ASC, H.DEN_NO ASC ")


            If gcnnMain.ExecuteAdapter(strSQL.ToString, m_ds_hoka, C_TABLE_SIRHEN) < AxCom01Const.C_OK Then
                PO_ErrMsg = "仕入返品データの読み込みに失敗しました"
                Exit Function
            End If

            '関数が正常終了するように設定
            GetSonota_Sir_Henpin = AxCom01Const.C_OK


        Catch ex As Exception

            '例外が発生した時の処理
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = String.Concat(ex.Message, vbCrLf, vbCrLf, .GetMethod.ReflectedType.ToString, vbCrLf, .GetMethod.Name)
            End With

        End Try

    End Function

    '[入庫データ取得]
    Public Function GetSonota_Nyuuko(PI_HinCd As String, ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New StringBuilder

        'エラー時処理有り
        Try

            '戻り値を異常終了で初期化
            GetSonota_Nyuuko = -255
            PO_ErrMsg = ""

            '-----------------------------------------------------------------------
            ' 送信データ取得
            '-----------------------------------------------------------------------
            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" H.DEN_NO, ")
            strSQL.AppendLine(" H.DEN_YMD, ")
            strSQL.AppendLine(" B.SUR ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine("  D41_NYUSYU_HD AS H ")
            strSQL.AppendLine(" INNER JOIN D42_NYUSYU_BD AS B ON ")
            strSQL.AppendLine("  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M53_SOUKO_HIN AS KAISI ON ")
            strSQL.AppendLine("  KAISI.HIN_CD = B.HIN_CD AND KAISI.SOUKO_CD = H.NYUSOUKO_CD AND ")
            strSQL.AppendLine("  KAISI.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE ")
            ' Stocktake slips are excluded here. The slip-type list below narrows the rows
            ' further.
            strSQL.AppendLine(" (B.DENKU_CD <> '" & AxCom01Const.C_DENKU_TANAOROSI & "') AND ")

            strSQL.AppendLine(" B.HIN_CD = '" & SqlEsc(PI_HinCd) & "' AND ")

            If m_Joken.SoukoCd <> "" Then
                ' With a warehouse given, a slip matches when either the header's receiving
                ' warehouse or the line's warehouse is that warehouse.
                strSQL.AppendLine(" ( H.NYUSOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' OR B.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' ) AND ")
            End If
            strSQL.AppendLine(" ('" & m_Joken.KikanFr & "' <= H.DEN_YMD AND H.DEN_YMD <= '" & m_Joken.KikanTo & "') AND ")
            If m_Joken.SoukoCd <> "" Then
                ' The extra slip type is accepted only when a warehouse is given.
                strSQL.AppendLine(" (B.DENKU_CD = '" & AxCom01Const.C_DENKU_NYUKO & "' OR B.DENKU_CD = '710') AND ")
            Else
                strSQL.AppendLine(" (B.DENKU_CD = '" & AxCom01Const.C_DENKU_NYUKO & "') AND ")
            End If

            strSQL.AppendLine(" H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine("ORDER BY H.DEN_YMD ASC, H.DEN_NO ASC ")


            If gcnnMain.ExecuteAdapter(strSQL.ToString, m_ds_hoka, C_TABLE_NYUUKO) < AxCom01Const.C_OK Then
                PO_ErrMsg = "入庫データの読み込みに失敗しました"
                Exit Function
            End If

            '関数が正常終了するように設定
            GetSonota_Nyuuko = AxCom01Const.C_OK


        Catch ex As Exception

            '例外が発生した時の処理
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = String.Concat(ex.Message, vbCrLf, vbCrLf, .GetMethod.ReflectedType.ToString, vbCrLf, .GetMethod.Name)
            End With

        End Try

    End Function

    '[出庫データ取得]
    Public Function GetSonota_Syukko(PI_HinCd As String, ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New StringBuilder

        'エラー時処理有り
        Try

            '戻り値を異常終了で初期化
            GetSonota_Syukko = -255
            PO_ErrMsg = ""

            '-----------------------------------------------------------------------
            ' 送信データ取得
            '-----------------------------------------------------------------------
            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" H.DEN_NO, ")
            strSQL.AppendLine(" H.DEN_YMD, ")
            strSQL.AppendLine(" B.DENKU_CD, ")
            strSQL.AppendLine(" B.SUR ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine("  D41_NYUSYU_HD AS H ")
            strSQL.AppendLine(" INNER JOIN D42_NYUSYU_BD AS B ON ")
            strSQL.AppendLine("  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M53_SOUKO_HIN AS KAISI ON ")
            strSQL.AppendLine("  KAISI.HIN_CD = B.HIN_CD AND KAISI.SOUKO_CD = H.SYUSOUKO_CD AND ")
            strSQL.AppendLine("  KAISI.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" (B.DENKU_CD <> '" & AxCom01Const.C_DENKU_TANAOROSI & "') AND ")

            strSQL.AppendLine(" B.HIN_CD = '" & SqlEsc(PI_HinCd) & "' AND ")

            If m_Joken.SoukoCd <> "" Then
                ' With a warehouse given, a slip matches when either the header's issuing
                ' warehouse or the line's warehouse is that warehouse.
                strSQL.AppendLine(" ( H.SYUSOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' OR B.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' ) AND ")
            End If
            strSQL.AppendLine(" ('" & m_Joken.KikanFr & "' <= H.DEN_YMD AND H.DEN_YMD <= '" & m_Joken.KikanTo & "') AND ")
            If m_Joken.SoukoCd <> "" Then
                ' Inventory-difference slips are read as issues, and the extra slip type is added
                ' only with a warehouse filter.
                strSQL.AppendLine(" (B.DENKU_CD = '" & AxCom01Const.C_DENKU_ZENKEN_TRK & "' OR B.DENKU_CD = '" & AxCom01Const.C_DENKU_TANASA & "' OR B.DENKU_CD = '710') AND ")
            Else
                strSQL.AppendLine(" (B.DENKU_CD = '" & AxCom01Const.C_DENKU_ZENKEN_TRK & "' OR B.DENKU_CD = '" & AxCom01Const.C_DENKU_TANASA & "') AND ")
            End If

            strSQL.AppendLine(" H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine("ORDER BY H.DEN_YMD ASC, H.DEN_NO ASC ")


            If gcnnMain.ExecuteAdapter(strSQL.ToString, m_ds_hoka, C_TABLE_SYUKKO) < AxCom01Const.C_OK Then
                PO_ErrMsg = "出庫データの読み込みに失敗しました"
                Exit Function
            End If

            '関数が正常終了するように設定
            GetSonota_Syukko = AxCom01Const.C_OK


        Catch ex As Exception

            '例外が発生した時の処理
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = String.Concat(ex.Message, vbCrLf, vbCrLf, .GetMethod.ReflectedType.ToString, vbCrLf, .GetMethod.Name)
            End With

        End Try

    End Function

    '[開始残数]
    Public Function SetKaisiSur(ByRef PO_ErrMsg As String) As Integer

        'エラー時処理有り
        Try
            '戻り値を異常終了で初期化
            SetKaisiSur = -255
            PO_ErrMsg = ""

            Dim tmpRs() As DataRow

            '在庫数の取得=================================================================
            Dim tmpSur As Decimal

            For i As Integer = 0 To m_TaisyoHinCd.Count - 1
                m_kaisiSur(i) = 0
                ' The stock slot is reset because the line below adds into it.
                m_zaikoSur(i) = 0

                ' Refreshes the KaisiZan table in m_ds for this product; a failed read ends the
                ' function.
                If GetHinKaisiZan(m_TaisyoHinCd(i).HIN_CD.Trim, PO_ErrMsg) < AxCom01Const.C_OK Then
                    Exit Function
                End If
                tmpRs = m_ds.Tables(C_TABLE_KAISI_ZAN).Select()

                tmpSur = 0
                ' tmpSur receives the logged stock movements dated before KikanFr.
                If GetKaisi_SoukoHin(m_TaisyoHinCd(i).HIN_CD.Trim, tmpSur, PO_ErrMsg) < AxCom01Const.C_OK Then
                    Exit Function
                End If
                m_zaikoSur(i) += tmpSur

                '受注残
                If GetKaisi_JyuZan(m_TaisyoHinCd(i).HIN_CD.Trim, i, PO_ErrMsg) < AxCom01Const.C_OK Then
                    Exit Function
                End If
                '発注残
                If GetKaisi_HtuZan(m_TaisyoHinCd(i).HIN_CD.Trim, i, PO_ErrMsg) < AxCom01Const.C_OK Then
                    Exit Function
                End If

                '開始残数の算出
                m_kaisiSur(i) = (m_zaikoSur(i) + m_keizokuUri(i) - m_keizokuSir(i) + m_keizokuSyuri(i)) - m_zanJyu(i) + m_zanHtu(i)


            Next

            '関数が正常終了するように設定
            SetKaisiSur = AxCom01Const.C_OK


        Catch ex As Exception

            '例外が発生した時の処理
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = String.Concat(ex.Message, vbCrLf, vbCrLf, .GetMethod.ReflectedType.ToString, vbCrLf, .GetMethod.Name)
            End With
        End Try

    End Function

    '[開始残数倉庫品]
    Public Function GetKaisi_SoukoHin(PI_HinCd As String, ByRef PO_Sur As Decimal, ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New StringBuilder
        Dim errNo As Com01Def.Com01Err
        Dim objDs As DataSet = Nothing

        'エラー時処理有り
        Try

            '戻り値を異常終了で初期化
            GetKaisi_SoukoHin = -255
            PO_ErrMsg = ""
            ' PO_Sur is zeroed first, so a failure or an empty result returns 0.
            PO_Sur = 0

            '-----------------------------------------------------------------------
            ' 在庫情報取得
            '-----------------------------------------------------------------------
            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            ' IsNull around SUM turns an empty match into 0 rather than NULL, so the CDec below
            ' gets a number.
            strSQL.AppendLine(" IsNull(SUM(RUI.SUR), 0) AS SUR ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine("  R31_SOUKO_HIN AS RUI ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" RUI.INOUT_YMD < '" & m_Joken.KikanFr & "' AND ")
            strSQL.AppendLine(" RUI.HIN_CD = '" & SqlEsc(PI_HinCd) & "' AND ")
            If m_Joken.SoukoCd <> "" Then
                strSQL.AppendLine("  RUI.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND ")
            End If
            strSQL.AppendLine(" RUI.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            objDs = New DataSet

            ' The empty table name lets ExecuteAdapter choose the table; the code then reads it as
            ' Tables(0).
            errNo = gcnnMain.ExecuteAdapter(strSQL.ToString, objDs, "")
            If errNo < AxCom01Const.C_OK Then
                PO_ErrMsg = "倉庫別商品累計の読み込みに失敗しました（開始残取得）"
                Exit Function
            End If

            ' Only an Inv result skips the read, leaving PO_Sur at 0.
            If errNo <> Com01Def.Com01Err.Inv Then

                PO_Sur = CDec(objDs.Tables(0).Rows(0)("SUR"))

            End If

            '関数が正常終了するように設定
            GetKaisi_SoukoHin = AxCom01Const.C_OK

        Catch ex As Exception

            '例外が発生した時の処理
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = String.Concat(ex.Message, vbCrLf, vbCrLf, .GetMethod.ReflectedType.ToString, vbCrLf, .GetMethod.Name)
            End With

        Finally

            'dsの破棄
            If Not objDs Is Nothing Then
                objDs.Dispose()
                objDs = Nothing
            End If

        End Try

    End Function
    '[受注残データ（開始残）]
    Public Function GetKaisi_JyuZan(PI_HinCd As String, PI_ROW As Integer, ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New StringBuilder
        Dim errNo As Com01Def.Com01Err
        Dim objDs As DataSet = Nothing

        'エラー時処理有り
        Try
            '戻り値を異常終了で初期化
            GetKaisi_JyuZan = -255
            PO_ErrMsg = ""
            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            ' Each line's remaining quantity is its ordered quantity minus its summed shipments.
            ' The outer IsNull gives 0 when no line matches.
            strSQL.AppendLine(" IsNull(SUM(B.SUR - IsNull(SYUKKA.URI_SUR, 0)), 0) AS SUR ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine("  D06_JYU_HD AS H ")
            strSQL.AppendLine(" INNER JOIN D07_JYU_BD AS B ON ")
            strSQL.AppendLine("  B.JDATA_NO = H.JDATA_NO AND B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN (")
            strSQL.AppendLine("  SELECT JDATA_NO, JMEI_SEQ, SUM(URI_SUR) AS URI_SUR FROM D08_JYU_SYUKKA WHERE KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine("  GROUP BY JDATA_NO, JMEI_SEQ")
            strSQL.AppendLine("  ) AS SYUKKA ON ")
            strSQL.AppendLine("  SYUKKA.JDATA_NO = B.JDATA_NO AND SYUKKA.JMEI_SEQ = B.JMEI_SEQ ")
            strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            strSQL.AppendLine("  B.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" B.SYUKKA_FL <> " & AxCom01Const.C_FLAG_ON & " AND ")
            strSQL.AppendLine(" (B.DENKU_CD = '" & AxCom01Const.C_DENKU_JUTYU & "' OR ")
            strSQL.AppendLine("  B.DENKU_CD = '" & AxCom01Const.C_DENKU_SYUY & "' OR ")
            strSQL.AppendLine("  B.DENKU_CD = '" & AxCom01Const.C_DENKU_JNYUSYU & "') AND ")

            strSQL.AppendLine(" B.HIN_CD = '" & SqlEsc(PI_HinCd) & "' AND ")

            If m_Joken.SoukoCd <> "" Then
                strSQL.AppendLine("  B.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND ")
            End If

            ' Only non-rental types are counted, because rental backlog is handled through the
            ' rental rows.
            strSQL.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & AxCom01Const.C_ALLZERO & ") <> " & AxCom01Const.C_HIN_SYU_RENTAL & " AND ")
            strSQL.AppendLine(" H.HAIT_YMD < '" & m_Joken.KikanFr & "' AND ")
            strSQL.AppendLine(" H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            objDs = New DataSet

            errNo = gcnnMain.ExecuteAdapter(strSQL.ToString, objDs, "")
            If errNo < AxCom01Const.C_OK Then
                PO_ErrMsg = "受注残データの読み込みに失敗しました（開始残取得）"
                Exit Function
            End If
            ' The slot is cleared only after a successful read, so a failed read leaves it as it
            ' was.
            m_zanJyu(PI_ROW) = 0
            If errNo <> Com01Def.Com01Err.Inv Then

                m_zanJyu(PI_ROW) = CDec(objDs.Tables(0).Rows(0)("SUR"))

            End If

            '関数が正常終了するように設定
            GetKaisi_JyuZan = AxCom01Const.C_OK

        Catch ex As Exception

            '例外が発生した時の処理
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = String.Concat(ex.Message, vbCrLf, vbCrLf, .GetMethod.ReflectedType.ToString, vbCrLf, .GetMethod.Name)
            End With

        Finally

            'dsの破棄
            If Not objDs Is Nothing Then
                objDs.Dispose()
                objDs = Nothing
            End If

        End Try

    End Function
    '[発注残データ（開始残）]
    Public Function GetKaisi_HtuZan(PI_HinCd As String, PI_ROW As Integer, ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New StringBuilder
        Dim errNo As Com01Def.Com01Err
        Dim objDs As DataSet = Nothing

        'エラー時処理有り
        Try

            '戻り値を異常終了で初期化
            GetKaisi_HtuZan = -255
            PO_ErrMsg = ""

            '-----------------------------------------------------------------------
            ' 送信データ取得
            '-----------------------------------------------------------------------
            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" IsNull(SUM(B.SUR - IsNull(NYUUKA.SIR_SUR, 0)), 0) AS SUR ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine("  D21_HTU_HD AS H ")
            strSQL.AppendLine(" INNER JOIN D22_HTU_BD AS B ON ")
            strSQL.AppendLine("  B.HDATA_NO = H.HDATA_NO AND B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            strSQL.AppendLine("  B.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN (")
            strSQL.AppendLine("  SELECT HDATA_NO, HMEI_SEQ, SUM(SIR_SUR) AS SIR_SUR FROM D23_HTU_NYUUKA WHERE KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine("  GROUP BY HDATA_NO, HMEI_SEQ")
            strSQL.AppendLine("  ) AS NYUUKA ON ")
            strSQL.AppendLine("  NYUUKA.HDATA_NO = B.HDATA_NO AND NYUUKA.HMEI_SEQ = B.HMEI_SEQ ")
            strSQL.AppendLine("WHERE ")
            ' With HtuData 0 the read matches nothing, so the backlog adds 0 to the opening
            ' balance.
            If m_Joken.HtuData = 0 Then
                strSQL.AppendLine(" H.KAISYA_CD = 'ZZZZZ' AND ")
            End If
            ' There is no HTU_STATE condition, so lines in either order state are summed.
            strSQL.AppendLine(" B.NYUUKA_FL <> " & AxCom01Const.C_FLAG_ON & " AND ")
            strSQL.AppendLine(" (B.DENKU_CD = '" & AxCom01Const.C_DENKU_HTUYOU & "' OR ")
            strSQL.AppendLine("  B.DENKU_CD = '" & AxCom01Const.C_DENKU_HUZAN & "' OR ")
            strSQL.AppendLine("  B.DENKU_CD = '" & AxCom01Const.C_DENKU_HTUJN & "') AND ")

            strSQL.AppendLine(" B.HIN_CD = '" & SqlEsc(PI_HinCd) & "' AND ")

            If m_Joken.SoukoCd <> "" Then
                strSQL.AppendLine("  B.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND ")
            End If
            strSQL.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & AxCom01Const.C_ALLZERO & ") <> " & AxCom01Const.C_HIN_SYU_RENTAL & " AND ")
            strSQL.AppendLine(" H.HAIT_YMD < '" & m_Joken.KikanFr & "' AND ")
            strSQL.AppendLine(" H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            objDs = New DataSet

            errNo = gcnnMain.ExecuteAdapter(strSQL.ToString, objDs, "")
            If errNo < AxCom01Const.C_OK Then
                PO_ErrMsg = "発注残データの読み込みに失敗しました（開始残取得）"
                Exit Function
            End If
            m_zanHtu(PI_ROW) = 0
            If errNo <> Com01Def.Com01Err.Inv Then

                m_zanHtu(PI_ROW) = CDec(objDs.Tables(0).Rows(0)("SUR"))

            End If

            '関数が正常終了するように設定
            GetKaisi_HtuZan = AxCom01Const.C_OK

        Catch ex As Exception

            '例外が発生した時の処理
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = String.Concat(ex.Message, vbCrLf, vbCrLf, .GetMethod.ReflectedType.ToString, vbCrLf, .GetMethod.Name)
            End With

        Finally

            'dsの破棄
            If Not objDs Is Nothing Then
                objDs.Dispose()
                objDs = Nothing
            End If

        End Try

    End Function
    '[予定在庫数]
    Public Function SetYoteiZaiko(ByRef PO_ErrMsg As String) As Integer

        'エラー時処理有り
        Try
            '戻り値を異常終了で初期化
            SetYoteiZaiko = -255
            PO_ErrMsg = ""
            Dim strYoteiMemo As String
            strYoteiMemo = ""

            For r As Integer = 0 To m_TaisyoHinCd.Count - 1
                strYoteiMemo = ""
                Dim prevData As OneLine = New OneLine
                prevData.Initialize("")
                prevData.HIN_CD = m_TaisyoHinCd(r).HIN_CD.Trim
                For d As Integer = 0 To m_kikanList.Count - 1
                    prevData.memo.Add("")
                    prevData.SUR.Add(0)
                Next
                Dim tmpSetHin As SetHin = New SetHin
                tmpSetHin.Initialize()

                ' These keep the last match found and are not reset per day; the earlier steps add
                ' one entry per target, so a match exists when called from GetData.
                Dim sumDaySur As Decimal = 0
                Dim sumDaySur2 As Decimal = 0
                For d As Integer = 0 To m_kikanList.Count - 1
                    For fgoi As Integer = 0 To m_ftGokei.Count - 1
                        If m_ftGokei(fgoi).HIN_CD = m_TaisyoHinCd(r).HIN_CD.Trim Then
                            sumDaySur = m_ftGokei(fgoi).SUR(d)
                        End If
                    Next

                    For fhi As Integer = 0 To m_ftHoka.Count - 1
                        If m_ftHoka(fhi).HIN_CD = m_TaisyoHinCd(r).HIN_CD.Trim Then
                            sumDaySur2 = m_ftHoka(fhi).SUR(d)
                        End If
                    Next

                    ' With an opening balance of 13, a day total of 5 and other movements of 2,
                    ' the day's forecast is 13 - 5 + 2 = 10.
                    prevData.SUR(d) = m_kaisiSur(r) - sumDaySur + sumDaySur2
                    ' Only the first day's breakdown is built and sent to the run log; it is not
                    ' stored in the row's memo.
                    If d = 0 Then

                        If sumDaySur <> 0 Then strYoteiMemo = strYoteiMemo & "-当日合計 " & sumDaySur.ToString(FK01.gstrFmtSurSyosuDisp) & "個 " & vbCrLf
                        If sumDaySur2 <> 0 Then strYoteiMemo = strYoteiMemo & "+当日発注・仕入・入出庫 " & sumDaySur2.ToString(FK01.gstrFmtSurSyosuDisp) & "個 " & vbCrLf

                        FK01_WriteJikkoLog("商品予定表　予定在庫 初日の予定在庫数メモ = 開始数" & m_kaisiSur(r).ToString(FK01.gstrFmtSurSyosuDisp) & strYoteiMemo.Replace(vbCrLf, " "))

                    End If

                    ' Only components have a parent code; the searched product itself has a blank
                    ' one and makes no set entries.
                    If m_TaisyoHinCd(r).KANSEIHIN_CD <> "" Then

                        tmpSetHin.HIN_CD = m_TaisyoHinCd(r).KANSEIHIN_CD
                        tmpSetHin.DAY_NO = d

                        If m_TaisyoHinCd(r).KOUSEI_SUR <> 0 Then
                            ' Fix truncates toward zero, so 10 / 3 gives 3 sets and -7 / 2 gives
                            ' -3.
                            tmpSetHin.EIGYO_SUR = Fix((m_kaisiSur(r) - sumDaySur + sumDaySur2) / m_TaisyoHinCd(r).KOUSEI_SUR)
                        Else
                            tmpSetHin.EIGYO_SUR = 0
                        End If

                        ' SetHin is a structure, so Add stores a copy, and re-initializing the
                        ' local afterwards does not change the stored entry.
                        m_SetHin.Add(tmpSetHin)
                        tmpSetHin.Initialize()

                    End If
                Next

                m_ftYotei.Add(prevData)

            Next

            '関数が正常終了するように設定
            SetYoteiZaiko = AxCom01Const.C_OK

        Catch ex As Exception

            '例外が発生した時の処理
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = String.Concat(ex.Message, vbCrLf, vbCrLf, .GetMethod.ReflectedType.ToString, vbCrLf, .GetMethod.Name)
            End With
        End Try

    End Function

    '[対象商品取得]
    Public Function GetTaisyoHinCd(ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New StringBuilder
        Dim errNo As Com01Def.Com01Err
        Dim objDs As DataSet = Nothing
        Dim objDs2 As DataSet = Nothing


        'エラー時処理有り
        Try

            '戻り値を異常終了で初期化
            GetTaisyoHinCd = -255
            PO_ErrMsg = ""

            ' Both are reset first, so an early exit leaves an empty list rather than a previous
            ' run's products.
            m_SerchHinCd = ""
            m_TaisyoHinCd = New List(Of TaisyoHin)

            '-----------------------------------------------------------------------
            ' 商品マスタ取得
            '-----------------------------------------------------------------------
            strSQL.Length = 0
            ' Only the first returned row is used below.
            strSQL.AppendLine("SELECT DISTINCT M52.SET_OYAKO_FL, M52.HIN_CD, M52.ZAIKO_YOUHI ")
            strSQL.AppendLine(" FROM")
            strSQL.AppendLine("  M52_HIN AS M52 ")
            strSQL.AppendLine(" WHERE")
            strSQL.AppendLine(" M52.HIN_CD = '" & SqlEsc(m_Joken.HinCd) & "' AND ")
            strSQL.AppendLine(" M52.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            objDs = New DataSet

            errNo = gcnnMain.ExecuteAdapter(strSQL.ToString, objDs, "")
            ' Exit Try jumps to the Finally block. An Inv result returns C_NONE, and any other
            ' failure keeps -255 with a message.
            If errNo <> AxCom01Const.C_OK Then
                If errNo = Com01Def.Com01Err.Inv Then
                    GetTaisyoHinCd = AxCom01Const.C_NONE
                    Exit Try
                Else
                    PO_ErrMsg = "商品マスタの読み込みに失敗しました。"
                    Exit Try
                End If
            End If

            Dim sItem As TaisyoHin = New TaisyoHin
            sItem.Initialize()

            ' The searched code always heads the IN list, even when it is a set parent.
            m_SerchHinCd = "'" & SqlEsc(m_Joken.HinCd) & "'"

            ' A product that is not a set parent becomes the only target, with KOUSEI_SUR 0 and no
            ' parent code, so SetYoteiZaiko makes no set entries for it.
            If CInt(objDs.Tables(0).Rows(0)("SET_OYAKO_FL")) <> AxCom01Const.C_SET_OYA_FLAG_OYA Then


                sItem.SET_OYAKO_FL = AxCom01Const.C_SET_OYA_FLAG_NONE

                sItem.HIN_CD = objDs.Tables(0).Rows(0)("HIN_CD").ToString.Trim
                sItem.KOUSEI_SUR = 0
                sItem.ZAIKO_YOUHI = CInt(objDs.Tables(0).Rows(0)("ZAIKO_YOUHI"))
                sItem.KANSEIHIN_CD = ""
                m_TaisyoHinCd.Add(sItem)
                sItem.Initialize()

            ElseIf CInt(objDs.Tables(0).Rows(0)("SET_OYAKO_FL")) = AxCom01Const.C_SET_OYA_FLAG_OYA Then
                sItem.SET_OYAKO_FL = AxCom01Const.C_SET_OYA_FLAG_OYA
                ' The code is taken from the search condition as entered; later functions call
                ' Trim on HIN_CD before using it.
                sItem.HIN_CD = m_Joken.HinCd
                sItem.ZAIKO_YOUHI = CInt(objDs.Tables(0).Rows(0)("ZAIKO_YOUHI"))
                ' The parent counts as one of itself but has a blank parent code, so it too makes
                ' no set entries.
                sItem.KOUSEI_SUR = 1
                sItem.KANSEIHIN_CD = ""
                m_TaisyoHinCd.Add(sItem)
                sItem.Initialize()

                strSQL.Length = 0
                strSQL.AppendLine("SELECT M60.HIN_CD, M60.KOUSEI_SUR, M52.HIN_NM, M52.HIN_NM2, M52.ZAIKO_YOUHI, M60.KANSEIHIN_CD ")
                strSQL.AppendLine(" FROM")
                strSQL.AppendLine("  M60_KOUSEI_HIN_B AS M60 ")
                strSQL.AppendLine("  INNER JOIN M52_HIN AS M52 ON ")
                strSQL.AppendLine("  M52.HIN_CD = M60.HIN_CD AND M52.KAISYA_CD = M60.KAISYA_CD ")
                strSQL.AppendLine(" WHERE")
                ' Components are the rows whose parent code is the searched product, in their line
                ' order.
                strSQL.AppendLine(" M60.KANSEIHIN_CD = '" & SqlEsc(m_Joken.HinCd) & "' AND ")
                strSQL.AppendLine(" M60.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                strSQL.AppendLine("ORDER BY M60.LINE_NO ASC ")
                objDs2 = New DataSet


                errNo = gcnnMain.ExecuteAdapter(strSQL.ToString, objDs2, "")
                ' Both a normal result and Inv are accepted. Any other result stops with a message
                ' and the -255 result.
                Select Case errNo
                    Case Com01Def.Com01Err.Ok

                    Case Com01Def.Com01Err.Inv

                    Case Else
                        PO_ErrMsg = "セット品マスタの読み込みに失敗しました。"
                        Exit Try
                End Select
                For i As Integer = 0 To objDs2.Tables(0).Rows.Count - 1
                    ' Each component is appended to the IN list. A parent A with components B and
                    ' C gives 'A','B','C'.
                    m_SerchHinCd = m_SerchHinCd & ",'" & SqlEsc(objDs2.Tables(0).Rows(i)("HIN_CD").ToString.Trim) & "'"
                    ' Components are marked with the child flag and carry their quantity per set
                    ' and their parent code for SetYoteiZaiko.
                    sItem.SET_OYAKO_FL = FKDef.genmSetOyakoFl.Ko
                    sItem.HIN_CD = objDs2.Tables(0).Rows(i)("HIN_CD").ToString.Trim
                    sItem.KOUSEI_SUR = CDec(objDs2.Tables(0).Rows(i)("KOUSEI_SUR"))
                    sItem.ZAIKO_YOUHI = CInt(objDs2.Tables(0).Rows(i)("ZAIKO_YOUHI"))
                    sItem.KANSEIHIN_CD = objDs2.Tables(0).Rows(i)("KANSEIHIN_CD").ToString.Trim
                    m_TaisyoHinCd.Add(sItem)
                    sItem.Initialize()
                Next
            End If


            '関数が正常終了するように設定
            GetTaisyoHinCd = AxCom01Const.C_OK

        Catch ex As Exception

            '例外が発生した時の処理
            With New StackTrace().GetFrame(0)
                PO_ErrMsg = String.Concat(ex.Message, vbCrLf, vbCrLf, .GetMethod.ReflectedType.ToString, vbCrLf, .GetMethod.Name)
            End With

        Finally

            'dsの破棄
            Try
                If Not objDs Is Nothing Then
                    objDs.Dispose()

                End If
                If Not objDs2 Is Nothing Then
                    objDs2.Dispose()

                End If
            Catch ex As Exception

            End Try

        End Try

    End Function


End Module
