' Builds a day-by-day availability table for rental items over a chosen period. GetData first
' turns the period into one typKikan entry per day. It then collects the item and warehouse pairs
' to show, and for each pair loads lent-out rows (GetKasi) and other stock movements (GetKasiIgai)
' into module-level DataSets, which SetRentalData turns into one OneLine row. The opening quantity
' comes from SetKaisiSur, which adds opening ledger entries, ledger movements before the start
' date, the m_keizoku* totals SetRentalData gathers first, and the order backlog totals. Callers
' fill m_Joken, m_DenBnrCd, m_DataNo, m_NowYmd and, when the slip code is empty,
' m_F23_HyojiHinSouko before calling GetData. Results come back in m_kikanList, m_meiRent and
' m_SetHin, and every step reports failure through a negative status plus PO_ErrMsg.
Imports System.Text
Imports Com01Def
Imports FKDef

Public Module MDL_FK23
#Region " 変数定義 "
    ' 検索条件
    Public m_Joken As New Joken
    ''' <summary>
    ''' KikanFr and KikanTo are compared as strings against database date columns and against
    ''' typKikan.Ymd. They must use the same fixed-width digit form so that string order equals date
    ''' order. HtuData = 1 adds purchase-order backlog rows in GetKasiIgai and lets GetKaisi_HtuZan
    ''' count backlog. HenYmd = 0 forces END_YMD to empty in the lent-out queries; any other value
    ''' applies the m_NowYmd rule instead.
    ''' </summary>
    Public Structure Joken
        '=========================================================================
        '　子画面表示条件
        Public KikanFr As String
        Public KikanTo As String
        Public HtuData As Integer
        Public HenYmd As Integer

        Public dateKikanFr As DateTime
        Public dateKikanTo As DateTime

        '=========================================================================
        '　構造体の初期化
        Public Sub Initialize()
            KikanFr = ""
            KikanTo = ""
            HtuData = 0
            HenYmd = 0
        End Sub
        '=========================================================================
        '　期間の設定
        Public Sub SetKikanFr(PI_ymd As String)
            KikanFr = PI_ymd
            ' Keeps the DateTime copy in step with the string, since GetData's day loop starts
            ' from dateKikanFr.
            dateKikanFr = Com06_ToDate(KikanFr, False)
        End Sub
        Public Sub SetKikanTo(PI_ymd As String)
            KikanTo = PI_ymd
            ' dateKikanTo is the stop value of GetData's day loop, so the day equal to it is never
            ' added to m_kikanList.
            dateKikanTo = Com06_ToDate(KikanTo, False)
        End Sub

    End Structure


    ''' <summary>
    ''' Chooses the source of the target items in GetTaisyoHinCd. "0", "1", "4" and "5" select
    ''' MakeSql_Htu, MakeSql_Sir, MakeSql_Jyu and MakeSql_Uri, with m_DataNo as the slip number. An
    ''' empty string selects MakeSql_Hin over m_F23_HyojiHinSouko, and any other value makes
    ''' GetTaisyoHinCd fail with a message.
    ''' </summary>
    Public m_DenBnrCd As String
    Public m_DataNo As Integer
    Public m_startYmd As String

    ''' <summary>
    ''' Holds one entry per displayed day and is rebuilt on each GetData call. Its index is the day
    ''' number used by OneLine.EIGYO_SUR, OneLine.KASI_SUR and SetHin.DAY_NO.
    ''' </summary>
    Public m_kikanList As New List(Of typKikan)
    ''' <summary>
    ''' Ymd and Youbi are the two header lines for a day column. ColSpan is the number of days in
    ''' that month's header group on the day that opens the group, and -1 on the other days of the
    ''' same group.
    ''' </summary>
    Public Structure typKikan
        '=========================================================================
        '　変数定義
        Public Ymd As String    '表示データの上段
        Public dateYmd As DateTime
        Public Youbi As String  '表示データの下段

        Public ColSpan As Long

        Public Sub Initialize(PI_date As DateTime, Optional PI_ColSpan As Long = -1)
            dateYmd = PI_date
            ' The invariant culture and the yyyyMMdd pattern give eight fixed-width digits. That
            ' is why SetRentalData can compare Ymd with HAIT_YMD and END_YMD as plain strings and
            ' still get date order.
            Ymd = PI_date.ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            ' Maps each weekday to its one-character Japanese label. All seven DayOfWeek values
            ' have a case, so Youbi is always set.
            Select Case PI_date.DayOfWeek
                Case DayOfWeek.Monday : Youbi = "月"
                Case DayOfWeek.Tuesday : Youbi = "火"
                Case DayOfWeek.Wednesday : Youbi = "水"
                Case DayOfWeek.Thursday : Youbi = "木"
                Case DayOfWeek.Friday : Youbi = "金"
                Case DayOfWeek.Saturday : Youbi = "土"
                Case DayOfWeek.Sunday : Youbi = "日"
            End Select
            ' Stays at -1 unless GetData passes a span; a positive value marks the first day of a
            ' month group.
            ColSpan = PI_ColSpan
        End Sub
    End Structure

    ''' <summary>
    ''' m_ds_Ks receives GetKasi's table C_TABLE_KASI, m_ds_Ig receives GetKasiIgai's table
    ''' C_TABLE_KASI_IGAI, and m_ds_k holds the per-warehouse table from GetHinKaisiZan. GetData
    ''' creates the first two and disposes all three in its Finally block. The raw rows therefore
    ''' exist only during one GetData call.
    ''' </summary>
    Private m_ds_Ks As DataSet
    Private m_ds_Ig As DataSet
    Private m_ds_k As DataSet

    ''' <summary>
    ''' Result rows, one per m_TaisyoHinCd entry in the same order after a successful GetData,
    ''' including error rows.
    ''' </summary>
    Public m_meiRent As List(Of OneLine)
    ''' <summary>
    ''' EIGYO_SUR and KASI_SUR get one value per m_kikanList entry, in day order. ERR_FL = 1 marks
    ''' an item whose start-inventory date is not before the period start; such a row has START_SUR
    ''' 0 and a 0 for every day. Initialize must run before use because it is what creates the two
    ''' lists.
    ''' </summary>
    Public Structure OneLine
        Public ERR_FL As Integer
        Public SET_OYAKO_FL As Integer
        Public HIN_CD As String
        Public HIN_NM As String
        Public HIN_NM2 As String
        Public SOUKO_CD As String
        Public SOUKO_RM As String
        Public KOUSEI_SUR As Decimal
        Public START_SUR As Decimal
        Public EIGYO_SUR As List(Of Decimal)
        Public KASI_SUR As List(Of Decimal)

        '構造体の初期化
        Public Sub Initialize()
            ERR_FL = 0
            SET_OYAKO_FL = 0
            HIN_CD = ""
            HIN_NM = ""
            HIN_NM2 = ""
            SOUKO_CD = ""
            SOUKO_RM = ""
            KOUSEI_SUR = 0
            START_SUR = 0
            ' OneLine is a structure holding List references, so the copy stored by m_meiRent.Add
            ' shares these lists. Creating new lists here is what keeps the next item's daily
            ' values out of the row already stored.
            EIGYO_SUR = New List(Of Decimal)
            KASI_SUR = New List(Of Decimal)
        End Sub
    End Structure

    ''' <summary>
    ''' Distinct item and warehouse pairs built by GetTaisyoHinCd. GetData walks the list in order
    ''' and passes each entry to GetKasi, GetKasiIgai and SetRentalData.
    ''' </summary>
    Public m_TaisyoHinCd As List(Of TaisyoHin)
    ''' <summary>
    ''' SetRentalData writes SetHin entries only for rows with a non-empty KANSEIHIN_CD and a
    ''' SET_OYAKO_FL other than 1. ZAIKO_YOUHI = 0 makes START_SUR 0 and skips the start-date
    ''' lookup. ST_KAZN_YMD_MAX holds the latest start-inventory date found for the item, or empty.
    ''' GetTaisyoHinCd does not fill SUR.
    ''' </summary>
    Public Structure TaisyoHin
        Public SET_OYAKO_FL As Integer
        Public HIN_CD As String
        Public HIN_NM As String
        Public HIN_NM2 As String
        Public SOUKO_CD As String
        Public SOUKO_RM As String
        Public SUR As Decimal
        Public KOUSEI_SUR As Decimal
        Public ZAIKO_YOUHI As Integer
        Public ST_KAZN_YMD_MAX As String
        Public KANSEIHIN_CD As String

        '構造体の初期化
        Public Sub Initialize()
            SET_OYAKO_FL = 0
            HIN_CD = ""
            HIN_NM = ""
            HIN_NM2 = ""
            SOUKO_CD = ""
            SOUKO_RM = ""
            SUR = 0
            KOUSEI_SUR = 0
            ZAIKO_YOUHI = 0
            ST_KAZN_YMD_MAX = ""
            KANSEIHIN_CD = ""
        End Sub
    End Structure

    Public Structure StartSur
        Public HIN_CD As String
        Public START_SUR As Decimal

        '構造体の初期化
        Public Sub Initialize()
            HIN_CD = ""
            START_SUR = 0
        End Sub
    End Structure
    Public m_StartSur As List(Of StartSur)

    Public m_SetHin As List(Of SetHin)
    ''' <summary>
    ''' One entry per component row per day. HIN_CD takes the row's KANSEIHIN_CD, KOSEI_HIN_CD the
    ''' row's own HIN_CD, and DAY_NO the m_kikanList index. EIGYO_SUR is that day's available
    ''' quantity divided by KOUSEI_SUR and truncated, or 0 when KOUSEI_SUR is 0.
    ''' </summary>
    Public Structure SetHin
        Public HIN_CD As String
        Public KOSEI_HIN_CD As String
        Public DAY_NO As Integer
        Public EIGYO_SUR As Decimal

        '構造体の初期化
        Public Sub Initialize()
            HIN_CD = ""
            KOSEI_HIN_CD = ""
            DAY_NO = 0
            EIGYO_SUR = 0
        End Sub
    End Structure

    ''' <summary>
    ''' Caller-supplied list, read only when m_DenBnrCd is empty. MakeSql_Hin emits one SELECT per
    ''' entry, so the list order becomes the LINE_NO order of the target items.
    ''' </summary>
    Public m_F23_HyojiHinSouko As List(Of HyojiHinSouko)
    Public Structure HyojiHinSouko
        Public HIN_CD As String
        Public SOUKO_CD As String
        Public KANSEIHIN_CD As String
        Public KOUSEI_SUR As Decimal

        '構造体の初期化
        Public Sub Initialize()
            HIN_CD = ""
            SOUKO_CD = ""
            KANSEIHIN_CD = ""
            KOUSEI_SUR = 0
        End Sub
    End Structure


    ''' <summary>
    ''' Working totals for one item's opening balance. SetRentalData resets them for each item, and
    ''' SetKaisiSur combines them as m_zaikoSur + m_keizokuUri - m_keizokuSir - m_keizokuSyuri -
    ''' m_zanJyu + m_zanHtu. For example, values 10, 3, 2, 1, 4 and 5 in that order give 10 + 3 - 2
    ''' - 1 - 4 + 5 = 11 in m_kaisiSur.
    ''' </summary>
    Public m_zaikoSur As Decimal
    Public m_kaisiSur As Decimal
    Public m_keizokuUri As Decimal
    Public m_keizokuSir As Decimal
    Public m_keizokuSyuri As Decimal
    Public m_zanJyu As Decimal
    Public m_zanHtu As Decimal

    ''' <summary>
    ''' Used in the SQL when m_Joken.HenYmd is non-zero. An END_YMD earlier than this value is
    ''' replaced by an empty string, which the date tests then treat as an open row; an END_YMD on
    ''' or after it is kept.
    ''' </summary>
    Public m_NowYmd As String '貸出中指示のため

    ''' <summary>
    ''' Tags written into SYU_NM by the SQL in GetKasi and GetKasiIgai. SetRentalData's
    ''' DataTable.Select filters match on these tags to decide which rows feed which total, so the
    ''' SQL and the filters must use the same constant for a row to be picked up.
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
    Public Const C_SYURI_SUMI As String = "SyuriSumi    "
    Public Const C_JYUZAN_HAN As String = "JyuZanHan"
    Public Const C_URI_HAN As String = "UriHan"
    Public Const C_HTUZAN As String = "HtuZan"
    Public Const C_SIR_KASI As String = "SirKasi"
    Public Const C_SIR_HEN As String = "SirHen"
    Public Const C_SIR_HAN As String = "SirHan"

    Public Const C_NYUKO As String = "Nyuko"
    Public Const C_SYUKO As String = "Syuko"

#End Region

#Region " Public Fanction "

    '*--------------------------------------------------------------------------------*
    '*  機能     : データ取得
    '*
    '*  関数名   : Public Function GetData() As Integer
    '*
    '*  機能説明 : データ取得()
    '*
    '*--------------------------------------------------------------------------------*
    Public Function GetData(ByRef PO_ErrMsg As String) As Integer
        ' Returns Com01Err.Ok when every step succeeds, and also when GetTaisyoHinCd reports
        ' Com01Err.Inv. Any other failure leaves -255, with PO_ErrMsg taken from the failing step.
        ' The order of work matters: build the day list, collect the targets, then run GetKasi,
        ' GetKasiIgai and SetRentalData for each item, since SetRentalData reads the tables the
        ' other two have just filled.
        Const CON_FUNCTION_NAME As String = "GetData"

        '=========================================================================
        '関数処理結果
        Dim I As Integer
        Dim errSts As Integer
        ' Starts at 0, which no DateTime.Month value equals, so the first day of the period always
        ' opens a month group.
        Dim nowMonth As Integer = 0


        GetData = -255
        Try
            PO_ErrMsg = ""
            '1.変数の初期化処理
            '===================================================================
            '1.1. ワーク初期化
            m_ds_Ks = New DataSet
            m_ds_Ig = New DataSet
            m_ds_k = New DataSet
            m_meiRent = New List(Of OneLine)
            m_SetHin = New List(Of SetHin)

            m_kikanList.Clear()
            Dim dateWk As DateTime = m_Joken.dateKikanFr
            ' Walks day by day from dateKikanFr up to, but not including, dateKikanTo, so equal
            ' dates give an empty list. For example, a period from the 28th of a 31-day month to
            ' the 3rd of the next month yields six entries: the 28th to 31st, then the 1st and
            ' 2nd. The 28th gets ColSpan 4, the 1st gets ColSpan 2, and the other days get -1.
            Do While dateWk <> m_Joken.dateKikanTo
                Dim kikan As New typKikan
                If nowMonth <> dateWk.Month Then
                    ' The first day of the next month minus one day gives the last day of dateWk's
                    ' month, whatever its length, including February.
                    Dim monthEnd As DateTime = New DateTime(dateWk.AddMonths(1).Year, dateWk.AddMonths(1).Month, 1).AddDays(-1)
                    If monthEnd < m_Joken.dateKikanTo Then
                        ' The month ends before KikanTo, so the span runs from dateWk through
                        ' monthEnd inclusive and needs the +1. Starting on the 28th of a 31-day
                        ' month gives 3 + 1 = 4 columns.
                        kikan.Initialize(dateWk, DateDiff(DateInterval.Day, dateWk, monthEnd) + 1)
                    Else
                        ' KikanTo falls in this month. There is no +1 because the loop stops
                        ' before KikanTo: a group opening on the 1st with KikanTo on the 3rd gets
                        ' 2 columns, matching the 1st and 2nd that are actually added.
                        kikan.Initialize(dateWk, DateDiff(DateInterval.Day, dateWk, m_Joken.dateKikanTo))
                    End If
                    nowMonth = dateWk.Month
                Else
                    kikan.Initialize(dateWk, -1)
                End If
                m_kikanList.Add(kikan)
                dateWk = dateWk.AddDays(1)
            Loop
            '2.対象データの取得
            '===================================================================
            '2.0. 対象商品コードの取得
            errSts = GetTaisyoHinCd(PO_ErrMsg)
            ' A negative status is a failure. PO_ErrMsg is already set by the callee, and GetData
            ' keeps its -255 result.
            If (errSts < Com01Def.Com01Err.Ok) Then Exit Try
            ' Inv is treated as "no target items": the result is success with an empty m_meiRent
            ' and m_SetHin but a filled m_kikanList.
            If (errSts = Com01Def.Com01Err.Inv) Then
                GetData = Com01Def.Com01Err.Ok
                Exit Try
            End If
            '2.１. 表示データの取得
            '   各対象商品コードで取得する
            '   貸出データ、貸出以外データ、集計データ
            For I = 0 To m_TaisyoHinCd.Count - 1
                ' 貸出データの取得
                errSts = GetKasi(m_TaisyoHinCd(I), PO_ErrMsg)
                If (errSts < Com01Err.Ok) Then Exit Try
                ' 貸出以外のデータ
                errSts = GetKasiIgai(m_TaisyoHinCd(I), PO_ErrMsg)
                If (errSts < Com01Err.Ok) Then Exit Try

                '各商品データの編集
                errSts = SetRentalData(m_TaisyoHinCd(I), PO_ErrMsg)
                ' On success SetRentalData adds exactly one OneLine per call, so m_meiRent ends
                ' with one row per m_TaisyoHinCd entry. A failure stops the loop, leaving rows for
                ' earlier items in m_meiRent while GetData returns -255.
                If (errSts < Com01Err.Ok) Then Exit Try
            Next


            '正常終了
            GetData = Com01Def.Com01Err.Ok

        Catch ex As Exception
            ' Frame 0 of a StackTrace built here is the method itself. The message therefore ends
            ' with the module's type name and this method's name after the exception text; every
            ' Catch in this module uses the same pattern.
            Dim stk As New System.Diagnostics.StackTrace()
            Dim sf = stk.GetFrame(0)
            '保持しているメッセージ+関数名+行数
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf +
                         sf.GetMethod().ReflectedType.ToString() + vbCrLf +
                         sf.GetMethod().Name
        Finally
            'データセットの開放
            If (m_ds_Ks IsNot Nothing) Then
                ' The Finally runs on success and on failure alike. Any use of the raw lent-out or
                ' other-movement rows must happen inside GetData before this point; only the
                ' derived lists survive it.
                m_ds_Ks.Dispose()
                m_ds_Ks = Nothing
            End If

            If (m_ds_Ig IsNot Nothing) Then
                m_ds_Ig.Dispose()
                m_ds_Ig = Nothing
            End If

            If (m_ds_k IsNot Nothing) Then
                m_ds_k.Dispose()
                m_ds_k = Nothing
            End If
        End Try

    End Function


    '*--------------------------------------------------------------------------------*
    '*  機能     : 対象商品コードの取得
    '*
    '*  関数名   : Public Function GetTaisyoHinCd() As Integer
    '*
    '*  機能説明 : 対象商品コードの取得
    '*
    '*--------------------------------------------------------------------------------*
    Public Function GetTaisyoHinCd(ByRef PO_ErrMsg As String) As Integer
        ' Fills m_TaisyoHinCd from the query chosen by m_DenBnrCd and drops repeated HIN_CD and
        ' SOUKO_CD pairs, comparing them trimmed. Returns Com01Err.Inv unchanged when the query
        ' reports it, Ok on success, and -255 with PO_ErrMsg otherwise. For rows whose ZAIKO_YOUHI
        ' is non-zero it calls GetMaxStKaznYmd, so a failure there aborts the whole list.
        Const CON_FUNCTION_NAME As String = "GetTaisyoHinCd"
        Dim sbSql As New StringBuilder
        Dim errSts As Com01Def.Com01Err

        Dim dsHin As DataSet = Nothing
        Dim dsTmp As DataSet = Nothing

        GetTaisyoHinCd = -255
        Dim sttStartYmd As String = ""

        Try
            PO_ErrMsg = ""
            m_TaisyoHinCd = New List(Of TaisyoHin)
            'SQL文の組立て
            Dim strSql As String

            Select Case m_DenBnrCd
                Case "0"
                    strSql = MakeSql_Htu(m_DataNo)

                Case "1"
                    strSql = MakeSql_Sir(m_DataNo)

                Case "4"
                    strSql = MakeSql_Jyu(m_DataNo)

                Case "5"
                    strSql = MakeSql_Uri(m_DataNo)

                Case ""
                    strSql = MakeSql_Hin()

                Case Else
                    '伝票分類コードの指定エラー
                    PO_ErrMsg = "伝票分類コード指定エラー"
                    ' Leaves the result at -255 with the message set; no query is run.
                    Exit Try
            End Select

            dsHin = New DataSet

            'SQL文の発行処理
            errSts = gcnnMain.ExecuteAdapter(strSql, dsHin, "")
            ' Inv goes back to GetData as its own status. Any other non-Ok status gets a message
            ' naming which slip kind failed to load.
            If errSts <> Com01Err.Ok Then
                If errSts = Com01Err.Inv Then
                    GetTaisyoHinCd = Com01Def.Com01Err.Inv
                    Exit Try
                Else
                    Select Case m_DenBnrCd
                        Case "0"
                            PO_ErrMsg = "発注データの読み込みに失敗しました。"
                        Case "1"
                            PO_ErrMsg = "仕入データの読み込みに失敗しました。"
                        Case "4"
                            PO_ErrMsg = "受注データの読み込みに失敗しました。"
                        Case "5"
                            PO_ErrMsg = "売上データの読み込みに失敗しました。"
                        Case ""
                            PO_ErrMsg = "商品データの読み込みに失敗しました。"
                        Case Else
                            PO_ErrMsg = "伝票データの読み込みに失敗しました。"
                    End Select
                    Exit Try
                End If
            End If

            'ワークスペース行の設定処理
            Dim r As TaisyoHin = New TaisyoHin
            ' r is reused for every row. TaisyoHin is a structure, so Add stores a copy;
            ' Initialize and clearing sttStartYmd then reset r for the next kept row.
            r.Initialize()
            For I As Integer = 0 To dsHin.Tables(0).Rows.Count - 1
                Dim flgDat As Boolean
                '重複データはパスする
                flgDat = False
                ' Linear scan over the entries already kept. The first row of a pair wins, and
                ' since every query is ordered by LINE_NO, that is the earliest line.
                For II As Integer = 0 To m_TaisyoHinCd.Count - 1
                    If ((m_TaisyoHinCd(II).HIN_CD.Trim() = dsHin.Tables(0).Rows(I)("HIN_CD").ToString.Trim()) AndAlso
                        (m_TaisyoHinCd(II).SOUKO_CD.Trim() = dsHin.Tables(0).Rows(I)("SOUKO_CD").ToString.Trim())) Then
                        flgDat = True
                    End If
                Next
                If Not flgDat Then
                    ' CInt and CDec throw on a null column value. The Catch block then turns that
                    ' into an error message, and the whole list fails.
                    r.SET_OYAKO_FL = CInt(dsHin.Tables(0).Rows(I)("SET_OYAKO_FL"))
                    r.HIN_CD = dsHin.Tables(0).Rows(I)("HIN_CD").ToString.Trim()
                    r.HIN_NM = dsHin.Tables(0).Rows(I)("HIN_NM").ToString.Trim()
                    r.HIN_NM2 = dsHin.Tables(0).Rows(I)("HIN_NM2").ToString.Trim()
                    r.SOUKO_CD = dsHin.Tables(0).Rows(I)("SOUKO_CD").ToString.Trim()
                    r.SOUKO_RM = dsHin.Tables(0).Rows(I)("SOUKO_RM").ToString.Trim()
                    r.ZAIKO_YOUHI = CInt(dsHin.Tables(0).Rows(I)("ZAIKO_YOUHI"))
                    r.KOUSEI_SUR = CDec(dsHin.Tables(0).Rows(I)("KOUSEI_SUR"))

                    ' ZAIKO_YOUHI 0 skips the lookup. Any other value asks GetMaxStKaznYmd for the
                    ' latest ST_KAZN_YMD across all warehouses of the item, since that query does
                    ' not filter by SOUKO_CD.
                    If CInt(dsHin.Tables(0).Rows(I)("ZAIKO_YOUHI")) = 0 Then
                        r.ST_KAZN_YMD_MAX = ""
                    Else
                        errSts = GetMaxStKaznYmd(r.HIN_CD, sttStartYmd, PO_ErrMsg)
                        If (errSts < Com01Err.Ok) Then Exit Try
                    End If
                    ' Runs for both branches. For ZAIKO_YOUHI 0, sttStartYmd is still empty
                    ' because it is cleared after each kept row.
                    r.ST_KAZN_YMD_MAX = sttStartYmd

                    r.KANSEIHIN_CD = dsHin.Tables(0).Rows(I)("KANSEIHIN_CD").ToString.Trim()
                    'ワークスペースへの追加処理
                    m_TaisyoHinCd.Add(r)
                    '次の行の初期化処理
                    r.Initialize()
                    sttStartYmd = ""
                End If
            Next

            '正常終了
            GetTaisyoHinCd = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim stk As New System.Diagnostics.StackTrace()
            Dim sf = stk.GetFrame(0)
            '保持しているメッセージ+関数名+行数
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf +
                         sf.GetMethod().ReflectedType.ToString() + vbCrLf +
                         sf.GetMethod().Name
        Finally
            'データセットの開放
            Try
                ' Disposal errors are swallowed so they cannot replace the status already set by
                ' the main block.
                If (dsHin IsNot Nothing) Then
                    dsHin.Dispose()
                End If
                If (dsTmp IsNot Nothing) Then
                    dsTmp.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function


    Private Function MakeSql_Hin() As String
        ' Emits one SELECT per m_F23_HyojiHinSouko entry, joined by UNION ALL. Each SELECT reads
        ' that item from M52_HIN and carries the entry's warehouse, KANSEIHIN_CD and KOUSEI_SUR as
        ' literals. LINE_NO is the list index, so the outer ORDER BY keeps the caller's list
        ' order.
        MakeSql_Hin = ""
        'SQL文の組立
        Dim sbSql As New StringBuilder
        sbSql.Length = 0
        sbSql.AppendLine(" SELECT DATA_ALL.* FROM (")
        For i As Integer = 0 To m_F23_HyojiHinSouko.Count - 1
            If i <> 0 Then
                sbSql.AppendLine(" UNION ALL ")
            End If
            sbSql.AppendLine(" SELECT ")
            sbSql.AppendLine(" " & i & " AS LINE_NO,   ")
            ' With several entries, an M52 SET_OYAKO_FL of 1 stays 1 and every other value becomes
            ' 2. With a single entry the flag is always 0. For example, three entries with M52
            ' flags 1, 0 and 0 give 1, 2 and 2, while a single entry gives 0 even if its M52 flag
            ' is 1.
            If m_F23_HyojiHinSouko.Count > 1 Then
                sbSql.AppendLine(" CASE WHEN M52.SET_OYAKO_FL = 1 THEN 1 ELSE 2 END AS SET_OYAKO_FL, ")
            Else
                sbSql.AppendLine(" 0 AS SET_OYAKO_FL, ")
            End If
            sbSql.AppendLine(" M52.HIN_CD, M52.HIN_NM AS HIN_NM, M52.HIN_NM2 AS HIN_NM2, ")
            ' A given warehouse code is emitted as a literal, and its name is fetched by the LEFT
            ' JOIN added below. With no warehouse, both columns become empty strings and the join
            ' is not emitted, so the query never refers to M50.
            If m_F23_HyojiHinSouko(i).SOUKO_CD <> "" Then
                sbSql.AppendLine("  '" & SqlStr(m_F23_HyojiHinSouko(i).SOUKO_CD) & "' AS SOUKO_CD, ISNULL(M50.SOUKO_RM,'') AS SOUKO_RM,   ")
            Else
                sbSql.AppendLine("  '' AS SOUKO_CD, '' AS SOUKO_RM,   ")
            End If
            sbSql.AppendLine("  M52.ZAIKO_YOUHI, ")
            sbSql.AppendLine("  '" & SqlStr(m_F23_HyojiHinSouko(i).KANSEIHIN_CD) & "' AS KANSEIHIN_CD, ")
            sbSql.AppendLine("  " & m_F23_HyojiHinSouko(i).KOUSEI_SUR & " AS KOUSEI_SUR ")
            sbSql.AppendLine(" FROM ")
            sbSql.AppendLine(" M52_HIN AS M52 ")
            If m_F23_HyojiHinSouko(i).SOUKO_CD <> "" Then
                sbSql.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON ")
                sbSql.AppendLine(" M50.SOUKO_CD = '" & SqlStr(m_F23_HyojiHinSouko(i).SOUKO_CD) & "' AND ")
                sbSql.AppendLine(" M50.KAISYA_CD = '" & gstrKaiCd & "' ")
            End If
            sbSql.AppendLine("WHERE ")
            sbSql.AppendLine(" M52.HIN_CD = '" & SqlStr(m_F23_HyojiHinSouko(i).HIN_CD) & "' AND ")
            sbSql.AppendLine(" M52.KAISYA_CD = '" & gstrKaiCd & "' ")
        Next
        sbSql.AppendLine(" ) AS DATA_ALL ")
        sbSql.AppendLine("ORDER BY DATA_ALL.LINE_NO, DATA_ALL.SET_OYAKO_FL ")
        Return sbSql.ToString
    End Function


    ''' <summary>
    ''' Reads the lines of one order slip (JDATA_NO) together with the header dates, warehouse name
    ''' and stock flag. The B_OYA self-join finds the line whose JMEI_SEQ equals this line's
    ''' SET_JMEI_SEQ and reports its HIN_CD as KANSEIHIN_CD, or empty when there is none. The
    ''' ZAIKO_YOUHI test keeps stock items, plus non-stock lines flagged SET_OYAKO_FL 1.
    ''' </summary>
    Private Function MakeSql_Jyu(PI_DataNo As Integer) As String
        'SQL文の組立て
        MakeSql_Jyu = ""

        Dim sbSql As New StringBuilder

        sbSql.Length = 0
        sbSql.AppendLine(" SELECT ")
        sbSql.AppendLine("  H.HAIT_YMD, H.END_YMD, B.LINE_NO AS LINE_NO, B.SUR AS SUR, B.HIN_CD, B.HIN_NM1 AS HIN_NM, B.KIKAKU AS HIN_NM2, ")
        sbSql.AppendLine("  B.SOUKO_CD, ISNULL(M50.SOUKO_RM,'') AS SOUKO_RM, M52.ZAIKO_YOUHI,  ")
        sbSql.AppendLine("  B.SET_OYAKO_FL, ISNULL(B_OYA.HIN_CD,'') AS KANSEIHIN_CD, B.KOUSEI_SUR ")
        sbSql.AppendLine(" FROM ")
        sbSql.AppendLine(" D07_JYU_BD AS B ")
        sbSql.AppendLine(" INNER JOIN D06_JYU_HD AS H ON ")
        sbSql.AppendLine(" H.JDATA_NO = B.JDATA_NO AND H.KAISYA_CD = '" & gstrKaiCd & "' ")
        sbSql.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON ")
        sbSql.AppendLine(" B.SOUKO_CD = M50.SOUKO_CD AND M50.KAISYA_CD = '" & gstrKaiCd & "' ")
        sbSql.AppendLine(" INNER JOIN M52_HIN AS M52 ON ")
        sbSql.AppendLine(" B.HIN_CD = M52.HIN_CD AND M52.KAISYA_CD = '" & gstrKaiCd & "' ")
        sbSql.AppendLine(" LEFT JOIN D07_JYU_BD AS B_OYA ON ")
        sbSql.AppendLine(" B.JDATA_NO = B_OYA.JDATA_NO AND B.SET_JMEI_SEQ = B_OYA.JMEI_SEQ AND B_OYA.KAISYA_CD = '" & gstrKaiCd & "' ")
        sbSql.AppendLine("WHERE ")
        ' PI_DataNo is an Integer, so it is concatenated without quotes.
        sbSql.AppendLine(" B.JDATA_NO = " & PI_DataNo & " AND ")
        sbSql.AppendLine(" (B.DENKU_CD = '410' OR ")
        sbSql.AppendLine("  B.DENKU_CD = '420' OR ")
        sbSql.AppendLine("  B.DENKU_CD = '491') AND ")
        sbSql.AppendLine(" (M52.ZAIKO_YOUHI = '1' OR ")
        sbSql.AppendLine("  (M52.ZAIKO_YOUHI = '0' AND ")
        sbSql.AppendLine("   B.SET_OYAKO_FL = '1')) AND ")

        sbSql.AppendLine(" B.KAISYA_CD = '" & gstrKaiCd & "' ")
        sbSql.AppendLine("ORDER BY B.LINE_NO ")

        Return sbSql.ToString
    End Function

    ''' <summary>
    ''' Same shape as MakeSql_Jyu, but for one sale slip keyed by DATA_NO. The parent line is found
    ''' through SET_MEI_SEQ and MEI_SEQ, and five DENKU_CD values are accepted instead of three.
    ''' </summary>
    Private Function MakeSql_Uri(PI_DataNo As Integer) As String
        'SQL文の組立て
        MakeSql_Uri = ""
        Dim sbSql As New StringBuilder

        sbSql.Length = 0
        sbSql.AppendLine(" SELECT ")
        sbSql.AppendLine("  H.HAIT_YMD, H.END_YMD, B.LINE_NO AS LINE_NO, B.SUR AS SUR, B.HIN_CD, B.HIN_NM1 AS HIN_NM, B.KIKAKU AS HIN_NM2, ")
        sbSql.AppendLine("  B.SOUKO_CD, ISNULL(M50.SOUKO_RM,'') AS SOUKO_RM, M52.ZAIKO_YOUHI,  ")
        sbSql.AppendLine("  B.SET_OYAKO_FL, ISNULL(B_OYA.HIN_CD,'') AS KANSEIHIN_CD, B.KOUSEI_SUR ")
        sbSql.AppendLine(" FROM ")
        sbSql.AppendLine(" D12_URI_BD AS B ")
        sbSql.AppendLine(" INNER JOIN D11_URI_HD AS H ON ")
        sbSql.AppendLine(" H.DATA_NO = B.DATA_NO AND H.KAISYA_CD = '" & gstrKaiCd & "' ")
        sbSql.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON ")
        sbSql.AppendLine(" B.SOUKO_CD = M50.SOUKO_CD AND M50.KAISYA_CD = '" & gstrKaiCd & "' ")
        sbSql.AppendLine(" INNER JOIN M52_HIN AS M52 ON ")
        sbSql.AppendLine(" B.HIN_CD = M52.HIN_CD AND M52.KAISYA_CD = '" & gstrKaiCd & "' ")
        sbSql.AppendLine(" LEFT JOIN D12_URI_BD AS B_OYA ON ")
        sbSql.AppendLine(" B.DATA_NO = B_OYA.DATA_NO AND B.SET_MEI_SEQ = B_OYA.MEI_SEQ AND B_OYA.KAISYA_CD = '" & gstrKaiCd & "' ")
        sbSql.AppendLine("WHERE ")
        sbSql.AppendLine(" B.DATA_NO = " & PI_DataNo & " AND ")
        sbSql.AppendLine(" B.DENKU_CD IN ('510', '520',  '511', '521', '591') AND ")
        sbSql.AppendLine(" (M52.ZAIKO_YOUHI = '1' OR ")
        sbSql.AppendLine("  (M52.ZAIKO_YOUHI = '0' AND ")
        sbSql.AppendLine("   B.SET_OYAKO_FL = '1')) AND ")
        sbSql.AppendLine(" B.KAISYA_CD = '" & gstrKaiCd & "' ")
        sbSql.AppendLine("ORDER BY B.LINE_NO ")

        Return sbSql.ToString
    End Function

    ''' <summary>
    ''' Same shape as MakeSql_Jyu, but for one purchase-order slip and without a parent join.
    ''' SET_OYAKO_FL, KANSEIHIN_CD and KOUSEI_SUR are the constants 0, empty and 0, so rows from
    ''' this query never produce SetHin entries.
    ''' </summary>
    Private Function MakeSql_Htu(PI_DataNo As Integer) As String
        'SQL文の組立て
        MakeSql_Htu = ""

        Dim sbSql As New StringBuilder

        sbSql.Length = 0
        sbSql.AppendLine(" SELECT ")
        sbSql.AppendLine("  H.HAIT_YMD, H.END_YMD, B.LINE_NO AS LINE_NO, B.SUR AS SUR, B.HIN_CD, B.HIN_NM1 AS HIN_NM, B.KIKAKU AS HIN_NM2, ")
        sbSql.AppendLine("  B.SOUKO_CD, ISNULL(M50.SOUKO_RM,'') AS SOUKO_RM, M52.ZAIKO_YOUHI,  ")
        sbSql.AppendLine("  0 AS SET_OYAKO_FL, '' AS KANSEIHIN_CD, 0 AS KOUSEI_SUR ")
        sbSql.AppendLine(" FROM ")
        sbSql.AppendLine(" D22_HTU_BD AS B ")
        sbSql.AppendLine(" INNER JOIN D21_HTU_HD AS H ON ")
        sbSql.AppendLine(" H.HDATA_NO = B.HDATA_NO AND H.KAISYA_CD = '" & gstrKaiCd & "' ")
        sbSql.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON ")
        sbSql.AppendLine(" B.SOUKO_CD = M50.SOUKO_CD AND M50.KAISYA_CD = '" & gstrKaiCd & "' ")
        sbSql.AppendLine(" INNER JOIN M52_HIN AS M52 ON ")
        sbSql.AppendLine(" B.HIN_CD = M52.HIN_CD AND M52.KAISYA_CD = '" & gstrKaiCd & "' ")
        sbSql.AppendLine("WHERE ")
        sbSql.AppendLine(" B.HDATA_NO = " & PI_DataNo & " AND ")
        sbSql.AppendLine(" (B.DENKU_CD = '010' OR ")
        sbSql.AppendLine("  B.DENKU_CD = '020' OR ")
        sbSql.AppendLine("  B.DENKU_CD = '030') AND ")
        sbSql.AppendLine(" (M52.ZAIKO_YOUHI = '1' OR ")
        sbSql.AppendLine("  (M52.ZAIKO_YOUHI = '0' AND ")
        sbSql.AppendLine("   B.SET_OYAKO_FL = '1')) AND ")
        sbSql.AppendLine(" B.KAISYA_CD = '" & gstrKaiCd & "' ")
        sbSql.AppendLine("ORDER BY B.LINE_NO ")

        Return sbSql.ToString
    End Function

    ''' <summary>
    ''' Same shape as MakeSql_Htu, but for one purchase slip keyed by DATA_NO with six DENKU_CD
    ''' values. The set columns are again constants, so no SetHin entries follow from these rows.
    ''' </summary>
    Private Function MakeSql_Sir(PI_DataNo As Integer) As String
        'SQL文の組立て
        MakeSql_Sir = ""

        Dim sbSql As New StringBuilder

        sbSql.Length = 0
        sbSql.AppendLine(" SELECT ")
        sbSql.AppendLine("  H.HAIT_YMD, H.END_YMD, B.LINE_NO AS LINE_NO, B.SUR AS SUR, B.HIN_CD, B.HIN_NM1 AS HIN_NM, B.KIKAKU AS HIN_NM2, ")
        sbSql.AppendLine("  B.SOUKO_CD, ISNULL(M50.SOUKO_RM,'') AS SOUKO_RM, M52.ZAIKO_YOUHI,  ")
        sbSql.AppendLine("  0 AS SET_OYAKO_FL, '' AS KANSEIHIN_CD, 0 AS KOUSEI_SUR ")
        sbSql.AppendLine(" FROM ")
        sbSql.AppendLine(" D32_SIR_BD AS B ")
        sbSql.AppendLine(" INNER JOIN D31_SIR_HD AS H ON ")
        sbSql.AppendLine(" H.DATA_NO = B.DATA_NO AND H.KAISYA_CD = '" & gstrKaiCd & "' ")
        sbSql.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON ")
        sbSql.AppendLine(" B.SOUKO_CD = M50.SOUKO_CD AND M50.KAISYA_CD = '" & gstrKaiCd & "' ")
        sbSql.AppendLine(" INNER JOIN M52_HIN AS M52 ON ")
        sbSql.AppendLine(" B.HIN_CD = M52.HIN_CD AND M52.KAISYA_CD = '" & gstrKaiCd & "' ")
        sbSql.AppendLine("WHERE ")
        sbSql.AppendLine(" B.DATA_NO = " & PI_DataNo & " AND ")
        sbSql.AppendLine(" B.DENKU_CD IN ('110', '120', '130', '111', '121', '131') AND ")
        sbSql.AppendLine(" (M52.ZAIKO_YOUHI = '1' OR ")
        sbSql.AppendLine("  (M52.ZAIKO_YOUHI = '0' AND ")
        sbSql.AppendLine("   B.SET_OYAKO_FL = '1')) AND ")
        sbSql.AppendLine(" B.KAISYA_CD = '" & gstrKaiCd & "' ")
        sbSql.AppendLine("ORDER BY B.LINE_NO ")

        Return sbSql.ToString
    End Function

    '文字列リテラル用に引用符を二重化する
    Private Function SqlStr(ByVal PI_Value As String) As String
        ' Nothing becomes an empty literal. For example, A'B becomes A''B, so the value stays
        ' inside its surrounding quotes. It is used both for SQL text and for DataTable.Select
        ' filters, which follow the same quoting rule.
        If PI_Value Is Nothing Then Return ""
        Return PI_Value.Replace("'", "''")
    End Function

#End Region

#Region "貸出関連"
    '*--------------------------------------------------------------------------------*
    '*  機能     : 貸借データ取得
    '*
    '*  関数名   : Public Function GetKasi() As Integer
    '*
    '*  機能説明 : 貸借データ取得
    '*
    '*--------------------------------------------------------------------------------*
    Public Function GetKasi(PI_TaisyoHin As TaisyoHin, ByRef PO_ErrMsg As String) As Integer
        ' Loads into table C_TABLE_KASI of m_ds_Ks the lent-out style rows for one item, and for
        ' one warehouse when a code is given. These cover order backlog, sale lines less returns,
        ' sale returns, and repair records in three states, each tagged in SYU_NM and reduced to
        ' six common columns. Order and sale lines are limited to HIN_SYU_CD '001'; the other
        ' codes are read by GetKasiIgai. Returns Ok, or -255 with a message.
        Const CON_FUNCTION_NAME As String = "GetKasi"
        '=========================================================================
        '関数処理結果
        Dim sbSql As New StringBuilder


        GetKasi = -255
        Try
            PO_ErrMsg = ""
            ' Each value is quoted once here and reused in every UNION branch below.
            Dim hinCd As String = SqlStr(PI_TaisyoHin.HIN_CD)
            Dim soukoCd As String = SqlStr(PI_TaisyoHin.SOUKO_CD)
            Dim kikanFr As String = SqlStr(m_Joken.KikanFr)
            Dim kikanTo As String = SqlStr(m_Joken.KikanTo)
            Dim nowYmd As String = SqlStr(m_NowYmd)
            'SQL文の組立て
            sbSql.Length = 0
            sbSql.AppendLine("SELECT DATA_ALL.* FROM (")
            sbSql.AppendLine(" SELECT * FROM ")
            sbSql.AppendLine(" ( SELECT ")
            sbSql.AppendLine(" '" & C_JYUZAN_KASI & "' AS SYU_NM, ")
            sbSql.AppendLine(" RTRIM(B.HIN_CD) AS HIN_CD, ")
            sbSql.AppendLine("  B.SOUKO_CD AS SOUKO_CD, ")
            sbSql.AppendLine(" H.HAIT_YMD, ")
            ' With HenYmd 0, END_YMD is forced empty, so the row counts as open from HAIT_YMD
            ' onward. Otherwise an end date earlier than m_NowYmd becomes empty and a later or
            ' equal one is kept. The same switch is repeated for the UriKasi, SyuriYoyaku and
            ' Syuri branches.
            If m_Joken.HenYmd = 0 Then
                '貸出中返品しない
                sbSql.AppendLine(" '' AS END_YMD, ")
            Else
                '貸出中に返品した場合は貸出していないものとして扱う
                sbSql.AppendLine(" CASE WHEN H.END_YMD < '" & nowYmd & "' THEN '' ELSE H.END_YMD END AS END_YMD, ")
            End If
            sbSql.AppendLine(" B.HIN_SYU_CD, ")
            ' Remaining order quantity is the ordered SUR less the summed URI_SUR of its
            ' shipments, treated as 0 when there are none; for example, 10 ordered and 4 shipped
            ' gives 6.
            sbSql.AppendLine(" (B.SUR - IsNull(SYUKKA.URI_SUR,0)) AS SUR ")
            sbSql.AppendLine("FROM ")
            sbSql.AppendLine("  D06_JYU_HD AS H ")
            sbSql.AppendLine(" INNER JOIN D07_JYU_BD AS B ON ")
            sbSql.AppendLine("  B.JDATA_NO = H.JDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" LEFT JOIN (")
            sbSql.AppendLine("  SELECT JDATA_NO, JMEI_SEQ, SUM(URI_SUR) AS URI_SUR FROM D08_JYU_SYUKKA WHERE KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine("  GROUP BY JDATA_NO, JMEI_SEQ")
            sbSql.AppendLine("  ) AS SYUKKA ON ")
            sbSql.AppendLine("  SYUKKA.JDATA_NO = B.JDATA_NO AND SYUKKA.JMEI_SEQ = B.JMEI_SEQ ")
            sbSql.AppendLine("WHERE ")
            ' Lines whose SYUKKA_FL equals genmSyukkaFl.All are left out of the backlog.
            sbSql.AppendLine(" B.SYUKKA_FL <> " & CInt(FKDef.genmSyukkaFl.All) & " AND ")
            sbSql.AppendLine(" (B.DENKU_CD = '410' OR ")
            sbSql.AppendLine("  B.DENKU_CD = '420' OR ")
            sbSql.AppendLine("  B.DENKU_CD = '491') AND ")
            sbSql.AppendLine(" B.HIN_CD = '" & hinCd & "' AND ")
            If PI_TaisyoHin.SOUKO_CD <> "" Then
                sbSql.AppendLine("  B.SOUKO_CD = '" & soukoCd & "' AND ")
            End If
            sbSql.AppendLine("  B.HIN_SYU_CD = '001' AND ")
            sbSql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" ) AS DATA ")
            sbSql.AppendLine(" WHERE  ")
            ' Together, these seven tests keep open rows (empty END_YMD) that start on or before
            ' KikanTo. They also keep closed rows that start on or before KikanFr, whatever their
            ' end date, and closed rows that start inside the period and end on or after KikanFr.
            ' A closed row that starts inside the period but ends before KikanFr is the only row
            ' starting by KikanTo that is dropped.
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & kikanFr & "' AND DATA.END_YMD < '" & kikanFr & "') OR ")
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & kikanFr & "' AND '" & kikanFr & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & kikanTo & "') OR ")
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & kikanFr & "' AND '" & kikanFr & "' <= DATA.END_YMD AND '" & kikanTo & "' < DATA.END_YMD) OR ")
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND  DATA.HAIT_YMD < '" & kikanFr & "') OR ")
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & kikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & kikanTo & "' AND '" & kikanFr & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & kikanTo & "') OR ")
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & kikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & kikanTo & "' AND '" & kikanFr & "' <= DATA.END_YMD AND '" & kikanTo & "' < DATA.END_YMD) OR ")
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND '" & kikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & kikanTo & "')  ")
            sbSql.AppendLine(" UNION ALL ")
            sbSql.AppendLine(" SELECT * FROM ")
            sbSql.AppendLine(" ( SELECT ")
            sbSql.AppendLine(" '" & C_URI_KASI & "' AS SYU_NM, ")
            sbSql.AppendLine(" RTRIM(B.HIN_CD) AS HIN_CD, ")
            sbSql.AppendLine(" B.SOUKO_CD AS SOUKO_CD, ")
            sbSql.AppendLine(" H.HAIT_YMD AS HAIT_YMD, ")
            If m_Joken.HenYmd = 0 Then
                '貸出中返品しない
                sbSql.AppendLine(" '' AS END_YMD, ")
            Else
                '貸出中に返品した場合は貸出していないものとして扱う
                sbSql.AppendLine(" CASE WHEN H.END_YMD < '" & nowYmd & "' THEN '' ELSE H.END_YMD END AS END_YMD, ")
            End If
            sbSql.AppendLine(" B.HIN_SYU_CD, ")
            ' Sold quantity less the line's summed returns. The WHERE clause below keeps only
            ' lines with a positive remainder, so 5 sold and 5 returned drops the line, while 5
            ' sold and 2 returned gives 3.
            sbSql.AppendLine(" (B.SUR - IsNull(HENK.HENK_SUR,0)) AS SUR ")
            sbSql.AppendLine("FROM ")
            sbSql.AppendLine("  D11_URI_HD AS H ")
            sbSql.AppendLine(" INNER JOIN D12_URI_BD AS B ON ")
            sbSql.AppendLine("  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" LEFT JOIN D06_JYU_HD AS D06 ON ")
            sbSql.AppendLine("  D06.JDATA_NO = B.JDATA_NO AND D06.KAISYA_CD = '" & gstrKaiCd & "' ")

            sbSql.AppendLine(" LEFT JOIN (")
            sbSql.AppendLine("  SELECT DATA_NO, MEI_SEQ, SUM(HENK_SUR) AS HENK_SUR FROM D13_URI_HENKYAK ")
            sbSql.AppendLine("  WHERE KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine("  GROUP BY DATA_NO, MEI_SEQ")
            sbSql.AppendLine("  ) AS HENK ON ")
            sbSql.AppendLine("  HENK.DATA_NO = B.DATA_NO AND HENK.MEI_SEQ = B.MEI_SEQ ")
            sbSql.AppendLine("WHERE ")
            sbSql.AppendLine(" (B.SUR - IsNull(HENK.HENK_SUR,0)) > 0 AND ")
            sbSql.AppendLine(" (B.DENKU_CD = '510' OR ")
            sbSql.AppendLine("  B.DENKU_CD = '520' OR ")
            sbSql.AppendLine("  B.DENKU_CD = '591') AND ")
            sbSql.AppendLine(" B.HIN_CD = '" & hinCd & "' AND ")
            If PI_TaisyoHin.SOUKO_CD <> "" Then
                sbSql.AppendLine("  B.SOUKO_CD = '" & soukoCd & "' AND ")
            End If
            sbSql.AppendLine("  B.HIN_SYU_CD = '001' AND ")
            sbSql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" ) AS DATA ")
            sbSql.AppendLine(" WHERE ")
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & kikanFr & "' AND DATA.END_YMD < '" & kikanFr & "') OR ")
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & kikanFr & "' AND '" & kikanFr & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & kikanTo & "') OR ")
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & kikanFr & "' AND '" & kikanFr & "' <= DATA.END_YMD AND '" & kikanTo & "' < DATA.END_YMD) OR ")
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND  DATA.HAIT_YMD < '" & kikanFr & "') OR ")
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & kikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & kikanTo & "' AND '" & kikanFr & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & kikanTo & "') OR ")
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & kikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & kikanTo & "' AND '" & kikanFr & "' <= DATA.END_YMD AND '" & kikanTo & "' < DATA.END_YMD) OR ")
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND '" & kikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & kikanTo & "')  ")
            sbSql.AppendLine(" UNION ALL ")
            sbSql.AppendLine(" SELECT * FROM ")
            sbSql.AppendLine(" ( SELECT ")
            sbSql.AppendLine(" '" & C_URI_HEN & "' AS SYU_NM, ")
            sbSql.AppendLine(" RTRIM(B.HIN_CD) AS HIN_CD, ")
            sbSql.AppendLine(" B.SOUKO_CD AS SOUKO_CD, ")
            sbSql.AppendLine(" H.HAIT_YMD AS HAIT_YMD, ")
            ' UriHen rows take the latest HENK_YMD as END_YMD and the total returned quantity as
            ' SUR, one row per sale line that has returns. HenYmd does not change their END_YMD.
            sbSql.AppendLine(" ISNULL(HENK.HENK_YMD,'') AS END_YMD, ")
            sbSql.AppendLine(" B.HIN_SYU_CD, ")
            sbSql.AppendLine(" IsNull(HENK.HENK_SUR,0) AS SUR ")
            sbSql.AppendLine("FROM ")
            sbSql.AppendLine("  D11_URI_HD AS H ")
            sbSql.AppendLine(" INNER JOIN D12_URI_BD AS B ON ")
            sbSql.AppendLine("  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")

            sbSql.AppendLine(" LEFT JOIN D06_JYU_HD AS D06 ON ")
            sbSql.AppendLine("  D06.JDATA_NO = B.JDATA_NO AND D06.KAISYA_CD = '" & gstrKaiCd & "' ")

            sbSql.AppendLine(" LEFT JOIN (")
            sbSql.AppendLine("  SELECT DATA_NO, MEI_SEQ, SUM(HENK_SUR) AS HENK_SUR, MAX(HENK_YMD) AS HENK_YMD FROM D13_URI_HENKYAK ")
            sbSql.AppendLine("  WHERE KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine("  GROUP BY DATA_NO, MEI_SEQ")
            sbSql.AppendLine("  ) AS HENK ON ")
            sbSql.AppendLine("  HENK.DATA_NO = B.DATA_NO AND HENK.MEI_SEQ = B.MEI_SEQ ")
            sbSql.AppendLine("WHERE ")
            sbSql.AppendLine(" IsNull(HENK.HENK_SUR,0) > 0 AND ")
            sbSql.AppendLine(" (B.DENKU_CD = '510' OR ")
            sbSql.AppendLine("  B.DENKU_CD = '520' OR ")
            sbSql.AppendLine("  B.DENKU_CD = '591') AND ")
            sbSql.AppendLine(" B.HIN_CD = '" & hinCd & "' AND ")
            If PI_TaisyoHin.SOUKO_CD <> "" Then
                sbSql.AppendLine("  B.SOUKO_CD = '" & soukoCd & "' AND ")
            End If
            sbSql.AppendLine("  B.HIN_SYU_CD = '001' AND ")
            sbSql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" ) AS DATA ")
            sbSql.AppendLine(" WHERE ")
            ' Return rows use only the four closed-row tests, so a row is loaded only if its end
            ' date falls on or after KikanFr. Returns finished before the period are not loaded.
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & kikanFr & "' AND '" & kikanFr & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & kikanTo & "') OR ")
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & kikanFr & "' AND '" & kikanFr & "' <= DATA.END_YMD AND '" & kikanTo & "' < DATA.END_YMD) OR ")
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & kikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & kikanTo & "' AND '" & kikanFr & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & kikanTo & "') OR ")
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & kikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & kikanTo & "' AND '" & kikanFr & "' <= DATA.END_YMD AND '" & kikanTo & "' < DATA.END_YMD) ")
            sbSql.AppendLine(" UNION ALL ")
            sbSql.AppendLine(" SELECT * FROM ")
            sbSql.AppendLine(" ( SELECT ")
            ' Repair rows are split by SYURI_STATE: '0' is tagged SyuriYoyaku, '1' and '2' Syuri,
            ' and '10' SyuriSumi. SOUKO_CD comes from the sale slip with the same DATA_NO (lowest
            ' warehouse code among its lines), one row per repair record.
            sbSql.AppendLine(" '" & C_SYURI_YOYAKU & "' AS SYU_NM, ")
            sbSql.AppendLine(" H.HIN_CD AS HIN_CD, ")
            sbSql.AppendLine(" B.SOUKO_CD AS SOUKO_CD,")
            sbSql.AppendLine(" H.START_YMD AS HAIT_YMD, ")
            If m_Joken.HenYmd = 0 Then
                '貸出中返品しない
                sbSql.AppendLine(" '' END_YMD, ")
            Else
                '貸出中に返品した場合は貸出していないものとして扱う
                sbSql.AppendLine(" CASE WHEN H.END_YMD < '" & nowYmd & "' THEN '' ELSE H.END_YMD END AS END_YMD, ")
            End If
            sbSql.AppendLine(" '' AS HIN_SYU_CD, ")
            sbSql.AppendLine(" H.SUR AS SUR ")
            sbSql.AppendLine("FROM ")
            sbSql.AppendLine(" D61_SYURI AS H ")
            ' The warehouse condition below tests the repair record's own SOUKO_CD, while the
            ' reported SOUKO_CD comes from the sale slip. SetRentalData's daily warehouse filter
            ' therefore compares the sale slip's code for Syuri rows.
            sbSql.AppendLine("INNER JOIN (SELECT DATA_NO, MIN(SOUKO_CD) AS SOUKO_CD FROM D12_URI_BD WHERE KAISYA_CD = '" & gstrKaiCd & "' GROUP BY DATA_NO) AS B ON B.DATA_NO = H.DATA_NO ")
            sbSql.AppendLine("WHERE ")
            sbSql.AppendLine(" H.SYURI_STATE = '0' AND ")
            sbSql.AppendLine(" H.HIN_CD = '" & hinCd & "' AND ")
            If PI_TaisyoHin.SOUKO_CD <> "" Then
                sbSql.AppendLine("  H.SOUKO_CD = '" & soukoCd & "' AND ")
            End If
            sbSql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" ) AS DATA ")
            sbSql.AppendLine(" WHERE ")
            ' SyuriYoyaku rows use the seven-test window without its first test. A closed row that
            ' started on or before KikanFr is therefore kept only if it ends on or after KikanFr.
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & kikanFr & "' AND '" & kikanFr & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & kikanTo & "') OR ")
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & kikanFr & "' AND '" & kikanFr & "' <= DATA.END_YMD AND '" & kikanTo & "' < DATA.END_YMD) OR ")
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND  DATA.HAIT_YMD < '" & kikanFr & "') OR ")
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & kikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & kikanTo & "' AND '" & kikanFr & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & kikanTo & "') OR ")
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & kikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & kikanTo & "' AND '" & kikanFr & "' <= DATA.END_YMD AND '" & kikanTo & "' < DATA.END_YMD) OR ")
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND '" & kikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & kikanTo & "')  ")
            sbSql.AppendLine(" UNION ALL ")
            sbSql.AppendLine(" SELECT * FROM ")
            sbSql.AppendLine(" ( SELECT ")
            sbSql.AppendLine(" '" & C_SYURI & "' AS SYU_NM, ")
            sbSql.AppendLine(" H.HIN_CD AS HIN_CD, ")
            sbSql.AppendLine(" B.SOUKO_CD AS SOUKO_CD,")
            sbSql.AppendLine(" H.START_YMD AS HAIT_YMD, ")
            If m_Joken.HenYmd = 0 Then
                '貸出中返品しない
                sbSql.AppendLine(" '' AS END_YMD, ")
            Else
                '貸出中に返品した場合は貸出していないものとして扱う
                sbSql.AppendLine(" CASE WHEN H.END_YMD < '" & nowYmd & "' THEN '' ELSE H.END_YMD END AS END_YMD, ")
            End If
            sbSql.AppendLine(" '' AS HIN_SYU_CD, ")
            sbSql.AppendLine(" H.SUR AS SUR ")
            sbSql.AppendLine("FROM ")
            sbSql.AppendLine(" D61_SYURI AS H ")
            sbSql.AppendLine("INNER JOIN (SELECT DATA_NO, MIN(SOUKO_CD) AS SOUKO_CD FROM D12_URI_BD WHERE KAISYA_CD = '" & gstrKaiCd & "' GROUP BY DATA_NO) AS B ON B.DATA_NO = H.DATA_NO ")
            sbSql.AppendLine("WHERE ")
            sbSql.AppendLine("(H.SYURI_STATE = '1' OR H.SYURI_STATE = '2') AND ")
            sbSql.AppendLine(" H.HIN_CD = '" & hinCd & "' AND ")
            If PI_TaisyoHin.SOUKO_CD <> "" Then
                sbSql.AppendLine("  H.SOUKO_CD = '" & soukoCd & "' AND ")
            End If
            sbSql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" ) AS DATA ")
            sbSql.AppendLine(" WHERE ")
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & kikanFr & "' AND DATA.END_YMD < '" & kikanFr & "') OR ")
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & kikanFr & "' AND '" & kikanFr & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & kikanTo & "') OR ")
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & kikanFr & "' AND '" & kikanFr & "' <= DATA.END_YMD AND '" & kikanTo & "' < DATA.END_YMD) OR ")
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND  DATA.HAIT_YMD < '" & kikanFr & "') OR ")
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & kikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & kikanTo & "' AND '" & kikanFr & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & kikanTo & "') OR ")
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & kikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & kikanTo & "' AND '" & kikanFr & "' <= DATA.END_YMD AND '" & kikanTo & "' < DATA.END_YMD) OR ")
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND '" & kikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & kikanTo & "')  ")
            sbSql.AppendLine(" UNION ALL ")
            sbSql.AppendLine(" SELECT * FROM ")
            sbSql.AppendLine(" ( SELECT ")
            sbSql.AppendLine(" '" & C_SYURI_SUMI & "' AS SYU_NM, ")
            sbSql.AppendLine(" H.HIN_CD AS HIN_CD, ")
            sbSql.AppendLine(" B.SOUKO_CD AS SOUKO_CD,")
            sbSql.AppendLine(" H.START_YMD AS HAIT_YMD, ")
            ' Both branches emit the raw END_YMD, so SyuriSumi rows keep their end date whatever
            ' HenYmd is.
            If m_Joken.HenYmd = 0 Then
                '貸出中返品しない
                sbSql.AppendLine(" H.END_YMD AS END_YMD, ")
            Else
                '貸出中に返品した場合は貸出していないものとして扱う
                sbSql.AppendLine(" H.END_YMD AS END_YMD, ")
            End If
            sbSql.AppendLine(" '' AS HIN_SYU_CD, ")
            sbSql.AppendLine(" H.SUR AS SUR ")
            sbSql.AppendLine("FROM ")
            sbSql.AppendLine(" D61_SYURI AS H ")
            sbSql.AppendLine("INNER JOIN (SELECT DATA_NO, MIN(SOUKO_CD) AS SOUKO_CD FROM D12_URI_BD WHERE KAISYA_CD = '" & gstrKaiCd & "' GROUP BY DATA_NO) AS B ON B.DATA_NO = H.DATA_NO ")
            sbSql.AppendLine("WHERE ")
            sbSql.AppendLine(" H.SYURI_STATE = '10' AND ")
            sbSql.AppendLine(" H.HIN_CD = '" & hinCd & "' AND ")
            If PI_TaisyoHin.SOUKO_CD <> "" Then
                sbSql.AppendLine("  H.SOUKO_CD = '" & soukoCd & "' AND ")
            End If
            sbSql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" ) AS DATA ")
            sbSql.AppendLine(" WHERE ")
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & kikanFr & "' AND '" & kikanFr & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & kikanTo & "') OR ")
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & kikanFr & "' AND '" & kikanFr & "' <= DATA.END_YMD AND '" & kikanTo & "' < DATA.END_YMD) OR ")
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & kikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & kikanTo & "' AND '" & kikanFr & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & kikanTo & "') OR ")
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & kikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & kikanTo & "' AND '" & kikanFr & "' <= DATA.END_YMD AND '" & kikanTo & "' < DATA.END_YMD) ")
            sbSql.AppendLine(" ) AS DATA_ALL ")
            ' Sorted by item, then start and end date; SetRentalData applies the same sort again
            ' in its own Select calls.
            sbSql.AppendLine("ORDER BY DATA_ALL.HIN_CD, DATA_ALL.HAIT_YMD ASC, DATA_ALL.END_YMD ASC ")

            'データセットへの追加
            If (gcnnMain.ExecuteAdapter(sbSql.ToString, m_ds_Ks, C_TABLE_KASI) < Com01Err.Ok) Then
                PO_ErrMsg = "貸出用データの読み込みに失敗しました"
                Exit Try
            End If

            '正常終了
            GetKasi = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim stk As New System.Diagnostics.StackTrace()
            Dim sf = stk.GetFrame(0)
            '保持しているメッセージ+関数名+行数
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf +
                         sf.GetMethod().ReflectedType.ToString() + vbCrLf +
                         sf.GetMethod().Name
        End Try

    End Function

    '*--------------------------------------------------------------------------------*
    '*  機能     : 貸出以外データ取得
    '*
    '*  関数名   : Public Function GetKasiIgai() As Integer
    '*
    '*  機能説明 : 貸出以外データ取得
    '*
    '*--------------------------------------------------------------------------------*
    Public Function GetKasiIgai(PI_TaisyoHin As TaisyoHin, ByRef PO_ErrMsg As String) As Integer
        ' Loads into table C_TABLE_KASI_IGAI of m_ds_Ig the other movements that change daily
        ' availability. These are order backlog and sales for HIN_SYU_CD other than '001',
        ' purchase-order backlog when HtuData is 1, '001' purchases still out and their returns,
        ' other purchases, and warehouse transfers. The sign of SUR carries the direction: rows
        ' that lower stock come back negative, so SetRentalData simply adds every row.
        Const CON_FUNCTION_NAME As String = "GetKasiIgai"
        '=========================================================================
        '関数処理結果
        Dim sbSql As New StringBuilder


        GetKasiIgai = -255
        Try
            PO_ErrMsg = ""
            Dim hinCd As String = SqlStr(PI_TaisyoHin.HIN_CD)
            Dim soukoCd As String = SqlStr(PI_TaisyoHin.SOUKO_CD)
            Dim kikanFr As String = SqlStr(m_Joken.KikanFr)
            Dim kikanTo As String = SqlStr(m_Joken.KikanTo)
            Dim nowYmd As String = SqlStr(m_NowYmd)
            'SQL文の組立て
            sbSql.Length = 0
            sbSql.AppendLine("SELECT DATA_ALL.* FROM ")
            sbSql.AppendLine("( SELECT * FROM ")
            sbSql.AppendLine(" ( SELECT ")
            sbSql.AppendLine(" '" & C_JYUZAN_HAN & "' AS SYU_NM, ")
            sbSql.AppendLine(" RTRIM(B.HIN_CD) AS HIN_CD, ")
            sbSql.AppendLine(" B.SOUKO_CD AS SOUKO_CD, ")
            sbSql.AppendLine(" H.HAIT_YMD, ")
            sbSql.AppendLine("'' AS END_YMD, ")
            sbSql.AppendLine(" B.HIN_SYU_CD, ")
            ' Backlog is negated, so 6 still to ship becomes -6. Only rows whose HAIT_YMD lies
            ' inside the period are kept.
            sbSql.AppendLine(" (B.SUR - IsNull(SYUKKA.URI_SUR,0)) * (-1) AS SUR ")
            sbSql.AppendLine("FROM ")
            sbSql.AppendLine("  D06_JYU_HD AS H ")
            sbSql.AppendLine(" INNER JOIN D07_JYU_BD AS B ON ")
            sbSql.AppendLine("  B.JDATA_NO = H.JDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" LEFT JOIN (")
            sbSql.AppendLine("  SELECT JDATA_NO, JMEI_SEQ, SUM(URI_SUR) AS URI_SUR FROM D08_JYU_SYUKKA WHERE KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine("  GROUP BY JDATA_NO, JMEI_SEQ")
            sbSql.AppendLine("  ) AS SYUKKA ON ")
            sbSql.AppendLine("  SYUKKA.JDATA_NO = B.JDATA_NO AND SYUKKA.JMEI_SEQ = B.JMEI_SEQ ")
            sbSql.AppendLine("WHERE ")
            sbSql.AppendLine(" B.SYUKKA_FL <> " & CInt(FKDef.genmSyukkaFl.All) & " AND ")
            sbSql.AppendLine(" (B.DENKU_CD = '410' OR ")
            sbSql.AppendLine("  B.DENKU_CD = '420' OR ")
            sbSql.AppendLine("  B.DENKU_CD = '491') AND ")
            sbSql.AppendLine(" B.HIN_CD = '" & hinCd & "' AND ")
            If PI_TaisyoHin.SOUKO_CD <> "" Then
                sbSql.AppendLine("  B.SOUKO_CD = '" & soukoCd & "' AND ")
            End If
            sbSql.AppendLine("  B.HIN_SYU_CD <> '001' AND ")
            sbSql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" ) AS DATA ")
            sbSql.AppendLine(" WHERE  ")
            sbSql.AppendLine(" '" & kikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & kikanTo & "' ")
            sbSql.AppendLine(" UNION ALL ")
            sbSql.AppendLine(" SELECT * FROM ")
            sbSql.AppendLine(" ( SELECT ")
            sbSql.AppendLine(" '" & C_URI_HAN & "' AS SYU_NM, ")
            sbSql.AppendLine(" RTRIM(B.HIN_CD) AS HIN_CD, ")
            sbSql.AppendLine(" B.SOUKO_CD AS SOUKO_CD, ")
            sbSql.AppendLine(" H.HAIT_YMD AS HAIT_YMD, ")
            sbSql.AppendLine(" '' AS END_YMD, ")
            sbSql.AppendLine(" B.HIN_SYU_CD, ")
            ' Takes the whole line quantity, negated, with no return netting. DENKU_CD 511 and 521
            ' are read here but not in GetKasi.
            sbSql.AppendLine(" B.SUR * (-1) AS SUR ")
            sbSql.AppendLine("FROM ")
            sbSql.AppendLine("  D11_URI_HD AS H ")
            sbSql.AppendLine(" INNER JOIN D12_URI_BD AS B ON ")
            sbSql.AppendLine("  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine("WHERE ")
            sbSql.AppendLine(" (B.DENKU_CD = '510' OR ")
            sbSql.AppendLine("  B.DENKU_CD = '520' OR ")
            sbSql.AppendLine("  B.DENKU_CD = '511' OR ")
            sbSql.AppendLine("  B.DENKU_CD = '521' OR ")
            sbSql.AppendLine("  B.DENKU_CD = '591') AND ")
            sbSql.AppendLine(" B.HIN_CD = '" & hinCd & "' AND ")
            If PI_TaisyoHin.SOUKO_CD <> "" Then
                sbSql.AppendLine("  B.SOUKO_CD = '" & soukoCd & "' AND ")
            End If
            sbSql.AppendLine("  B.HIN_SYU_CD <> '001' AND ")
            sbSql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" ) AS DATA ")
            sbSql.AppendLine(" WHERE ")
            sbSql.AppendLine(" '" & kikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & kikanTo & "' ")

            ' Added only when HtuData is 1. The branch carries its own leading UNION ALL, so the
            ' statement stays valid either way.
            If (m_Joken.HtuData = 1) Then
                sbSql.AppendLine(" UNION ALL ")
                sbSql.AppendLine(" SELECT * FROM ")
                sbSql.AppendLine(" ( SELECT ")
                sbSql.AppendLine(" '" & C_HTUZAN & "' AS SYU_NM, ")
                sbSql.AppendLine(" RTRIM(B.HIN_CD) AS HIN_CD, ")
                sbSql.AppendLine(" B.SOUKO_CD AS SOUKO_CD, ")
                sbSql.AppendLine(" H.HAIT_YMD, ")
                If m_Joken.HenYmd = 0 Then
                    sbSql.AppendLine(" '' AS END_YMD, ")
                Else
                    ' Uses the line's MEI_END_YMD rather than a header date, with the same
                    ' m_NowYmd rule as in GetKasi.
                    sbSql.AppendLine(" CASE WHEN B.MEI_END_YMD < '" & nowYmd & "' THEN '' ELSE B.MEI_END_YMD END AS END_YMD, ")
                End If
                sbSql.AppendLine(" B.HIN_SYU_CD, ")
                ' Quantity still to arrive: ordered SUR less the summed SIR_SUR received. It stays
                ' positive, because it adds to availability.
                sbSql.AppendLine(" (B.SUR - IsNull(NYUUKA.SIR_SUR,0)) AS SUR ")
                sbSql.AppendLine("FROM ")
                sbSql.AppendLine("  D21_HTU_HD AS H ")
                sbSql.AppendLine(" INNER JOIN D22_HTU_BD AS B ON ")
                sbSql.AppendLine("  B.HDATA_NO = H.HDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
                sbSql.AppendLine(" LEFT JOIN (")
                sbSql.AppendLine("  SELECT HDATA_NO, HMEI_SEQ, SUM(SIR_SUR) AS SIR_SUR FROM D23_HTU_NYUUKA WHERE KAISYA_CD = '" & gstrKaiCd & "' ")
                sbSql.AppendLine("  GROUP BY HDATA_NO, HMEI_SEQ")
                sbSql.AppendLine("  ) AS NYUUKA ON ")
                sbSql.AppendLine("  NYUUKA.HDATA_NO = B.HDATA_NO AND NYUUKA.HMEI_SEQ = B.HMEI_SEQ ")
                sbSql.AppendLine("WHERE ")
                sbSql.AppendLine(" B.NYUUKA_FL <> " & CInt(FKDef.genmNyuukaFl.All) & " AND ")
                sbSql.AppendLine(" (B.DENKU_CD = '010' OR ")
                sbSql.AppendLine("  B.DENKU_CD = '020') AND ")
                sbSql.AppendLine(" B.HIN_CD = '" & hinCd & "' AND ")
                If PI_TaisyoHin.SOUKO_CD <> "" Then
                    sbSql.AppendLine("  B.SOUKO_CD = '" & soukoCd & "' AND ")
                End If
                sbSql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
                sbSql.AppendLine(" ) AS DATA ")
                ' Backlog rows with HIN_SYU_CD '001' use the six-test date window. Any other row
                ' only needs its HAIT_YMD to lie inside the period.
                sbSql.AppendLine(" WHERE (")
                sbSql.AppendLine(" (DATA.HIN_SYU_CD = '001' AND ")
                sbSql.AppendLine(" (")
                sbSql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & kikanFr & "' AND '" & kikanFr & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & kikanTo & "') OR ")
                sbSql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & kikanFr & "' AND '" & kikanFr & "' <= DATA.END_YMD AND '" & kikanTo & "' < DATA.END_YMD) OR ")
                sbSql.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND  DATA.HAIT_YMD < '" & kikanFr & "') OR ")
                sbSql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & kikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & kikanTo & "' AND '" & kikanFr & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & kikanTo & "') OR ")
                sbSql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & kikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & kikanTo & "' AND '" & kikanFr & "' <= DATA.END_YMD AND '" & kikanTo & "' < DATA.END_YMD) OR ")
                sbSql.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND '" & kikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & kikanTo & "')  ")
                sbSql.AppendLine(" )")
                sbSql.AppendLine(" ) OR ")
                sbSql.AppendLine(" (DATA.HIN_SYU_CD <> '001' AND ")
                sbSql.AppendLine(" ('" & kikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & kikanTo & "')")
                sbSql.AppendLine(" )) ")
            End If

            sbSql.AppendLine(" UNION ALL ")
            sbSql.AppendLine(" SELECT * FROM ")
            sbSql.AppendLine(" ( SELECT ")
            sbSql.AppendLine(" '" & C_SIR_KASI & "' AS SYU_NM, ")
            sbSql.AppendLine(" RTRIM(B.HIN_CD) AS HIN_CD, ")
            sbSql.AppendLine(" B.SOUKO_CD AS SOUKO_CD, ")
            sbSql.AppendLine("  H.HAIT_YMD AS HAIT_YMD, ")
            If m_Joken.HenYmd = 0 Then
                '貸出中返品しない
                sbSql.AppendLine(" '' AS END_YMD, ")
            Else
                '貸出中に返品した場合は貸出していないものとして扱う
                sbSql.AppendLine(" CASE WHEN B.MEI_END_YMD < '" & nowYmd & "' THEN '' ELSE B.MEI_END_YMD END AS END_YMD, ")
            End If
            sbSql.AppendLine(" B.HIN_SYU_CD, ")
            ' Purchased quantity less its returns. The WHERE clause keeps positive remainders
            ' only, and MEI_END_YMD supplies the end date under the HenYmd switch.
            sbSql.AppendLine(" (B.SUR - IsNull(HENK.HENK_SUR,0)) AS SUR ")
            sbSql.AppendLine("FROM ")
            sbSql.AppendLine("  D31_SIR_HD AS H ")
            sbSql.AppendLine(" INNER JOIN D32_SIR_BD AS B ON ")
            sbSql.AppendLine("  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" LEFT JOIN D21_HTU_HD AS D21 ON ")
            sbSql.AppendLine("  D21.HDATA_NO = B.HDATA_NO AND D21.KAISYA_CD = '" & gstrKaiCd & "' ")

            sbSql.AppendLine(" LEFT JOIN (")
            sbSql.AppendLine("  SELECT DATA_NO, MEI_SEQ, SUM(HENK_SUR) AS HENK_SUR FROM D33_SIR_HENKYAK ")
            sbSql.AppendLine("  WHERE KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine("  GROUP BY DATA_NO, MEI_SEQ")
            sbSql.AppendLine("  ) AS HENK ON ")
            sbSql.AppendLine("  HENK.DATA_NO = B.DATA_NO AND HENK.MEI_SEQ = B.MEI_SEQ ")
            sbSql.AppendLine("WHERE ")
            sbSql.AppendLine(" (B.SUR - IsNull(HENK.HENK_SUR,0)) > 0 AND ")
            sbSql.AppendLine(" (B.DENKU_CD = '110' OR ")
            sbSql.AppendLine("  B.DENKU_CD = '120') AND ")
            sbSql.AppendLine(" B.HIN_CD = '" & hinCd & "' AND ")
            If PI_TaisyoHin.SOUKO_CD <> "" Then
                sbSql.AppendLine("  B.SOUKO_CD = '" & soukoCd & "' AND ")
            End If
            sbSql.AppendLine("  B.HIN_SYU_CD = '001' AND ")
            sbSql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" ) AS DATA ")
            sbSql.AppendLine(" WHERE ")
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & kikanFr & "' AND DATA.END_YMD < '" & kikanFr & "') OR ")
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & kikanFr & "' AND '" & kikanFr & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & kikanTo & "') OR ")
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & kikanFr & "' AND '" & kikanFr & "' <= DATA.END_YMD AND '" & kikanTo & "' < DATA.END_YMD) OR ")
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND  DATA.HAIT_YMD < '" & kikanFr & "') OR ")
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & kikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & kikanTo & "' AND '" & kikanFr & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & kikanTo & "') OR ")
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & kikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & kikanTo & "' AND '" & kikanFr & "' <= DATA.END_YMD AND '" & kikanTo & "' < DATA.END_YMD) OR ")
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) = ''  AND '" & kikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & kikanTo & "')  ")
            sbSql.AppendLine(" UNION ALL ")
            sbSql.AppendLine(" SELECT * FROM ")
            sbSql.AppendLine(" ( SELECT ")
            sbSql.AppendLine(" '" & C_SIR_HEN & "' AS SYU_NM, ")
            sbSql.AppendLine(" RTRIM(B.HIN_CD) AS HIN_CD, ")
            sbSql.AppendLine(" B.SOUKO_CD AS SOUKO_CD, ")
            sbSql.AppendLine(" H.HAIT_YMD AS HAIT_YMD, ")
            ' One SirHen row per purchase line that has returns. END_YMD is the latest HENK_YMD
            ' and SUR the total returned, loaded only when that end date is on or after KikanFr.
            sbSql.AppendLine(" ISNULL(HENK.HENK_YMD,'') AS END_YMD, ")
            sbSql.AppendLine(" B.HIN_SYU_CD, ")
            sbSql.AppendLine(" IsNull(HENK.HENK_SUR,0) AS SUR ")
            sbSql.AppendLine("FROM ")
            sbSql.AppendLine("  D31_SIR_HD AS H ")
            sbSql.AppendLine(" INNER JOIN D32_SIR_BD AS B ON ")
            sbSql.AppendLine("  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" LEFT JOIN D21_HTU_HD AS D21 ON ")
            sbSql.AppendLine("  D21.HDATA_NO = B.HDATA_NO AND D21.KAISYA_CD = '" & gstrKaiCd & "' ")

            sbSql.AppendLine(" LEFT JOIN (")
            sbSql.AppendLine("  SELECT DATA_NO, MEI_SEQ, SUM(HENK_SUR) AS HENK_SUR, MAX(HENK_YMD) AS HENK_YMD FROM D33_SIR_HENKYAK ")
            sbSql.AppendLine("  WHERE KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine("  GROUP BY DATA_NO, MEI_SEQ")
            sbSql.AppendLine("  ) AS HENK ON ")
            sbSql.AppendLine("  HENK.DATA_NO = B.DATA_NO AND HENK.MEI_SEQ = B.MEI_SEQ ")
            sbSql.AppendLine("WHERE ")
            sbSql.AppendLine(" IsNull(HENK.HENK_SUR,0) > 0 AND ")
            sbSql.AppendLine(" (B.DENKU_CD = '110' OR ")
            sbSql.AppendLine("  B.DENKU_CD = '120') AND ")
            sbSql.AppendLine(" B.HIN_CD = '" & hinCd & "' AND ")
            If PI_TaisyoHin.SOUKO_CD <> "" Then
                sbSql.AppendLine("  B.SOUKO_CD = '" & soukoCd & "' AND ")
            End If
            sbSql.AppendLine("  B.HIN_SYU_CD = '001' AND ")
            sbSql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" ) AS DATA ")
            sbSql.AppendLine(" WHERE ")
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & kikanFr & "' AND '" & kikanFr & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & kikanTo & "') OR ")
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND  DATA.HAIT_YMD <= '" & kikanFr & "' AND '" & kikanFr & "' <= DATA.END_YMD AND '" & kikanTo & "' < DATA.END_YMD) OR ")
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & kikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & kikanTo & "' AND '" & kikanFr & "' <= DATA.END_YMD AND DATA.END_YMD <= '" & kikanTo & "') OR ")
            sbSql.AppendLine(" (RTRIM(DATA.END_YMD) <> '' AND '" & kikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & kikanTo & "' AND '" & kikanFr & "' <= DATA.END_YMD AND '" & kikanTo & "' < DATA.END_YMD) ")
            sbSql.AppendLine(" UNION ALL ")
            sbSql.AppendLine(" SELECT * FROM ")
            sbSql.AppendLine(" ( SELECT ")
            sbSql.AppendLine(" '" & C_SIR_HAN & "' AS SYU_NM, ")
            sbSql.AppendLine(" RTRIM(B.HIN_CD) AS HIN_CD, ")
            sbSql.AppendLine(" B.SOUKO_CD AS SOUKO_CD, ")
            sbSql.AppendLine(" H.HAIT_YMD AS HAIT_YMD, ")
            sbSql.AppendLine(" '' AS END_YMD, ")
            sbSql.AppendLine(" B.HIN_SYU_CD, ")
            sbSql.AppendLine(" B.SUR AS SUR ")
            sbSql.AppendLine("FROM ")
            sbSql.AppendLine("  D31_SIR_HD AS H ")
            sbSql.AppendLine(" INNER JOIN D32_SIR_BD AS B ON ")
            sbSql.AppendLine("  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine("WHERE ")
            sbSql.AppendLine(" (B.DENKU_CD = '110' OR ")
            sbSql.AppendLine("  B.DENKU_CD = '120' OR ")
            sbSql.AppendLine("  B.DENKU_CD = '111' OR ")
            sbSql.AppendLine("  B.DENKU_CD = '121') AND ")
            sbSql.AppendLine(" B.HIN_CD = '" & hinCd & "' AND ")
            If PI_TaisyoHin.SOUKO_CD <> "" Then
                sbSql.AppendLine("  B.SOUKO_CD = '" & soukoCd & "' AND ")
            End If
            sbSql.AppendLine("  B.HIN_SYU_CD <> '001' AND ")
            sbSql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" ) AS DATA ")
            sbSql.AppendLine(" WHERE ")
            sbSql.AppendLine(" ('" & kikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & kikanTo & "')")
            sbSql.AppendLine(" UNION ALL ")
            sbSql.AppendLine(" SELECT * FROM ")
            sbSql.AppendLine(" ( SELECT ")
            sbSql.AppendLine(" '" & C_NYUKO & "' AS SYU_NM, ")
            sbSql.AppendLine(" RTRIM(B.HIN_CD) AS HIN_CD, ")
            ' Incoming side of a transfer. The receiving warehouse is reported as SOUKO_CD and
            ' DEN_YMD as HAIT_YMD. END_YMD is empty, so the quantity counts from that day onward.
            sbSql.AppendLine(" H.NYUSOUKO_CD AS SOUKO_CD, ")
            sbSql.AppendLine(" H.DEN_YMD AS HAIT_YMD, ")
            sbSql.AppendLine(" '' AS END_YMD, ")
            sbSql.AppendLine(" B.HIN_SYU_CD, ")
            sbSql.AppendLine(" B.SUR AS SUR ")
            sbSql.AppendLine("FROM ")
            sbSql.AppendLine("  D41_NYUSYU_HD AS H ")
            sbSql.AppendLine(" INNER JOIN D42_NYUSYU_BD AS B ON ")
            sbSql.AppendLine("  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine("WHERE ")
            ' Body lines with DENKU_CD '790' are excluded here and in the outgoing branch.
            sbSql.AppendLine(" B.DENKU_CD <> '790' AND ")
            ' Header code '710' is included only when a warehouse is given, and the outgoing
            ' branch does the same. Without a warehouse, '710' slips appear in neither branch.
            If PI_TaisyoHin.SOUKO_CD <> "" Then
                sbSql.AppendLine(" (H.DENKU_CD = '711' OR H.DENKU_CD = '710') AND ")
            Else
                sbSql.AppendLine(" (H.DENKU_CD = '711') AND ")
            End If
            sbSql.AppendLine(" B.HIN_CD = '" & hinCd & "' AND ")
            If PI_TaisyoHin.SOUKO_CD <> "" Then
                sbSql.AppendLine("  H.NYUSOUKO_CD = '" & soukoCd & "' AND ")
            End If
            sbSql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" ) AS DATA ")
            sbSql.AppendLine(" WHERE ")
            sbSql.AppendLine(" ('" & kikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & kikanTo & "')")
            sbSql.AppendLine(" UNION ALL ")
            sbSql.AppendLine(" SELECT * FROM ")
            sbSql.AppendLine(" ( SELECT ")
            ' The outgoing side is also tagged C_NYUKO. Its negated SUR is what marks the quantity
            ' as leaving the shipping warehouse, and SetRentalData includes it through the C_NYUKO
            ' tag.
            sbSql.AppendLine(" '" & C_NYUKO & "' AS SYU_NM, ")
            sbSql.AppendLine(" RTRIM(B.HIN_CD) AS HIN_CD, ")
            sbSql.AppendLine(" H.SYUSOUKO_CD AS SOUKO_CD, ")
            sbSql.AppendLine(" H.DEN_YMD AS HAIT_YMD, ")
            sbSql.AppendLine(" '' AS END_YMD, ")
            sbSql.AppendLine(" B.HIN_SYU_CD, ")
            sbSql.AppendLine(" B.SUR * (-1) AS SUR ")
            sbSql.AppendLine("FROM ")
            sbSql.AppendLine("  D41_NYUSYU_HD AS H ")
            sbSql.AppendLine(" INNER JOIN D42_NYUSYU_BD AS B ON ")
            sbSql.AppendLine("  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine("WHERE ")
            sbSql.AppendLine(" (B.DENKU_CD <> '790') AND ")
            If PI_TaisyoHin.SOUKO_CD <> "" Then
                sbSql.AppendLine(" (H.DENKU_CD = '712' OR H.DENKU_CD = '713' OR H.DENKU_CD = '710') AND ")
            Else
                sbSql.AppendLine(" (H.DENKU_CD = '712' OR H.DENKU_CD = '713') AND ")
            End If
            sbSql.AppendLine(" B.HIN_CD = '" & hinCd & "' AND ")
            If PI_TaisyoHin.SOUKO_CD <> "" Then
                sbSql.AppendLine("  H.SYUSOUKO_CD = '" & soukoCd & "' AND ")
            End If
            sbSql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" ) AS DATA ")
            sbSql.AppendLine(" WHERE ")
            sbSql.AppendLine(" ('" & kikanFr & "' <= DATA.HAIT_YMD AND DATA.HAIT_YMD <= '" & kikanTo & "')")

            sbSql.AppendLine(" ) AS DATA_ALL ")
            sbSql.AppendLine("ORDER BY DATA_ALL.HIN_CD, DATA_ALL.HAIT_YMD ASC, DATA_ALL.END_YMD ASC ")

            'データセットへの追加
            If (gcnnMain.ExecuteAdapter(sbSql.ToString, m_ds_Ig, C_TABLE_KASI_IGAI) < Com01Err.Ok) Then
                PO_ErrMsg = "貸出以外用データの読み込みに失敗しました"
                Exit Try
            End If

            '正常終了
            GetKasiIgai = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim stk As New System.Diagnostics.StackTrace()
            Dim sf = stk.GetFrame(0)
            '保持しているメッセージ+関数名+行数
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf +
                         sf.GetMethod().ReflectedType.ToString() + vbCrLf +
                         sf.GetMethod().Name
        End Try

    End Function
#End Region

#Region "各行データの計算"

    '*--------------------------------------------------------------------------------*
    '*  機能     : セットデータ
    '*
    '*  関数名   : Public Function SetRentalData() As Integer
    '*
    '*  機能説明 : セットデータ
    '*
    '*--------------------------------------------------------------------------------*
    Public Function SetRentalData(PI_TaisyoHin As TaisyoHin, ByRef PO_ErrMsg As String) As Integer
        ' Turns the rows loaded for one item into one OneLine. START_SUR comes from SetKaisiSur
        ' for stock items. Then, for each day in m_kikanList, the lent-out sum goes into KASI_SUR
        ' and START_SUR minus that sum plus the other-movement sum goes into EIGYO_SUR. Component
        ' rows also get one SetHin per day. GetKasi and GetKasiIgai must have run for this item
        ' first.
        Const CON_FUNCTION_NAME As String = "SetRentalData"
        '=========================================================================
        '関数処理結果
        Dim I As Integer
        Dim J As Integer
        Dim K As Integer
        Dim errSts As Com01Def.Com01Err


        SetRentalData = -255
        Try
            PO_ErrMsg = ""

            Dim meiRent As OneLine
            meiRent = New OneLine
            meiRent.Initialize()

            Dim setHinWk As SetHin
            setHinWk = New SetHin
            setHinWk.Initialize()

            ' These totals are module fields shared with SetKaisiSur and the GetKaisi_* functions,
            ' so they are cleared here before each item fills them.
            m_zaikoSur = 0
            m_kaisiSur = 0
            m_keizokuUri = 0
            m_keizokuSir = 0
            m_keizokuSyuri = 0
            m_zanJyu = 0
            m_zanHtu = 0


            Dim strStYmd As String = ""
            ' When the item's latest start-inventory date is on or after KikanFr, the item gets an
            ' error row instead. That row has ERR_FL 1, START_SUR 0 and a 0 for every day, and the
            ' function returns Ok without reading the loaded tables.
            If (PI_TaisyoHin.ST_KAZN_YMD_MAX <> "") Then

                strStYmd = Com06_99toDD(PI_TaisyoHin.ST_KAZN_YMD_MAX)

                '開始日が開始残日以前である場合
                If (m_Joken.KikanFr <= strStYmd) Then
                    'エラー行にする
                    meiRent.ERR_FL = 1

                    meiRent.SET_OYAKO_FL = PI_TaisyoHin.SET_OYAKO_FL
                    meiRent.HIN_CD = PI_TaisyoHin.HIN_CD
                    meiRent.HIN_NM = PI_TaisyoHin.HIN_NM
                    meiRent.HIN_NM2 = PI_TaisyoHin.HIN_NM2
                    meiRent.SOUKO_CD = PI_TaisyoHin.SOUKO_CD
                    meiRent.SOUKO_RM = PI_TaisyoHin.SOUKO_RM
                    meiRent.KOUSEI_SUR = PI_TaisyoHin.KOUSEI_SUR
                    meiRent.START_SUR = 0 '開始在庫ゼロ

                    '貸出用データ
                    For I = 0 To m_kikanList.Count - 1
                        ' The zeros give the error row the same number of daily values as a normal
                        ' row.
                        meiRent.EIGYO_SUR.Add(0)
                        meiRent.KASI_SUR.Add(0)

                        ' Component rows still get a zero SetHin entry for every day, so DAY_NO
                        ' covers the same days as on the normal path.
                        If PI_TaisyoHin.KANSEIHIN_CD <> "" And Not PI_TaisyoHin.SET_OYAKO_FL = 1 Then
                            setHinWk.HIN_CD = PI_TaisyoHin.KANSEIHIN_CD
                            setHinWk.KOSEI_HIN_CD = PI_TaisyoHin.HIN_CD
                            setHinWk.DAY_NO = I
                            setHinWk.EIGYO_SUR = 0
                            m_SetHin.Add(setHinWk)
                            setHinWk.Initialize()
                        End If
                    Next
                    'レンタル明細ワークへの行の追加
                    m_meiRent.Add(meiRent)
                    '構造体の初期化処理
                    meiRent.Initialize()
                    ' Returns Ok directly, skipping the opening-balance and daily calculations
                    ' below.
                    Return Com01Def.Com01Err.Ok

                End If
            End If

            meiRent.ERR_FL = 0
            meiRent.SET_OYAKO_FL = PI_TaisyoHin.SET_OYAKO_FL
            meiRent.HIN_CD = PI_TaisyoHin.HIN_CD
            meiRent.HIN_NM = PI_TaisyoHin.HIN_NM
            meiRent.HIN_NM2 = PI_TaisyoHin.HIN_NM2
            meiRent.SOUKO_CD = PI_TaisyoHin.SOUKO_CD
            meiRent.SOUKO_RM = PI_TaisyoHin.SOUKO_RM
            meiRent.KOUSEI_SUR = PI_TaisyoHin.KOUSEI_SUR
            ' Non-stock items start at 0 and skip every opening-balance query. Their EIGYO_SUR
            ' then reflects only the movements loaded for the period.
            If PI_TaisyoHin.ZAIKO_YOUHI = 0 Then
                meiRent.START_SUR = 0
            Else
                '開始日の在庫の計算を行う
                If m_ds_Ks.Tables(C_TABLE_KASI).Rows.Count > 0 Then
                    '売上貸出・売上返却分
                    Dim dRowKasi() As DataRow = _
                        m_ds_Ks.Tables(C_TABLE_KASI).Select( _
                                "HIN_CD = '" & SqlStr(PI_TaisyoHin.HIN_CD) & "' AND " _
                                & "(SYU_NM = '" & C_URI_KASI & "' OR " _
                                & "SYU_NM = '" & C_URI_HEN & "') ", _
                                "HIN_CD ASC, HAIT_YMD ASC, END_YMD ASC ")
                    For iRow As Integer = 0 To dRowKasi.Length - 1
                        ' With HenYmd 0, a row counts when it started before KikanFr and was still
                        ' open on it. Otherwise, UriKasi rows count on their start date alone, and
                        ' UriHen rows go to the third branch, which applies the same
                        ' open-on-KikanFr test. For example, with KikanFr on day 10, an UriKasi
                        ' row from day 5 with 3 still out and an UriHen row from day 5, returned
                        ' on day 12 with 2, give m_keizokuUri = 5.
                        If m_Joken.HenYmd = 0 Then
                            'CASE1：貸出中返品しない
                            '納品日が期間Frより手前で、返品日が未入力または期間Fr以降
                            If (CStr(dRowKasi(iRow).Item("HAIT_YMD")).Trim < m_Joken.KikanFr And _
                            (CStr(dRowKasi(iRow).Item("END_YMD")).Trim = "" Or _
                             m_Joken.KikanFr <= CStr(dRowKasi(iRow).Item("END_YMD")).Trim)) Then
                                m_keizokuUri = m_keizokuUri + _
                                                CDec(dRowKasi(iRow).Item("SUR"))
                            End If
                        ElseIf (CStr(dRowKasi(iRow).Item("SYU_NM")).Trim = C_URI_KASI) Then
                            'CASE2：貸出中に返品した場合は貸出していないものとして扱う
                            '納品日が期間Frより手前
                            If (CStr(dRowKasi(iRow).Item("HAIT_YMD")).Trim < m_Joken.KikanFr) Then
                                m_keizokuUri = m_keizokuUri + CDec(dRowKasi(iRow).Item("SUR"))
                            End If
                        ElseIf (CStr(dRowKasi(iRow).Item("HAIT_YMD")).Trim < m_Joken.KikanFr And _
                            (CStr(dRowKasi(iRow).Item("END_YMD")).Trim = "" Or _
                             m_Joken.KikanFr <= CStr(dRowKasi(iRow).Item("END_YMD")).Trim)) Then
                            m_keizokuUri = m_keizokuUri + _
                                            CDec(dRowKasi(iRow).Item("SUR"))
                        End If
                    Next

                    '修理分
                    Dim dRowSyuri() As DataRow = _
                        m_ds_Ks.Tables(C_TABLE_KASI).Select( _
                                "HIN_CD = '" & SqlStr(PI_TaisyoHin.HIN_CD) & "' AND " _
                                 & "(SYU_NM = '" & C_SYURI & "' OR " _
                                 & "SYU_NM = '" & C_SYURI_SUMI & "')", _
                                "HIN_CD ASC, HAIT_YMD ASC, END_YMD ASC ")
                    For iRow As Integer = 0 To dRowSyuri.Length - 1
                        ' The same three-way test applies to repairs. In the non-zero HenYmd case,
                        ' Syuri rows count on their start date alone, while SyuriSumi rows must
                        ' still be open on KikanFr. SyuriYoyaku rows never enter the opening
                        ' balance.
                        If m_Joken.HenYmd = 0 Then
                            'CASE1：貸出中返品しない
                            If (CStr(dRowSyuri(iRow).Item("HAIT_YMD")).Trim < m_Joken.KikanFr And _
                            (CStr(dRowSyuri(iRow).Item("END_YMD")).Trim = "" Or _
                             m_Joken.KikanFr <= CStr(dRowSyuri(iRow).Item("END_YMD")).Trim)) Then
                                m_keizokuSyuri = m_keizokuSyuri + _
                                                CDec(dRowSyuri(iRow).Item("SUR"))
                            End If
                        ElseIf (CStr(dRowSyuri(iRow).Item("SYU_NM")).Trim = C_SYURI) Then
                            'CASE2：貸出中に返品した場合は貸出していないものとして扱う
                            If (CStr(dRowSyuri(iRow).Item("HAIT_YMD")).Trim < m_Joken.KikanFr) Then
                                m_keizokuSyuri = m_keizokuSyuri + CDec(dRowSyuri(iRow).Item("SUR"))
                            End If
                        ElseIf (CStr(dRowSyuri(iRow).Item("HAIT_YMD")).Trim < m_Joken.KikanFr And _
                            (CStr(dRowSyuri(iRow).Item("END_YMD")).Trim = "" Or _
                             m_Joken.KikanFr <= CStr(dRowSyuri(iRow).Item("END_YMD")).Trim)) Then
                            m_keizokuSyuri = m_keizokuSyuri + _
                                            CDec(dRowSyuri(iRow).Item("SUR"))
                        End If
                    Next
                End If

                ' SirKasi and SirHen rows are summed into m_keizokuSir under the same rules, and
                ' SetKaisiSur subtracts that total.
                If (m_ds_Ig.Tables(C_TABLE_KASI_IGAI).Rows.Count > 0) Then
                    '仕入貸出・仕入返却分
                    Dim dRowSir() As DataRow = _
                        m_ds_Ig.Tables(C_TABLE_KASI_IGAI).Select( _
                                "HIN_CD = '" & SqlStr(PI_TaisyoHin.HIN_CD) & "' AND " _
                                 & "(SYU_NM = '" & C_SIR_KASI & "' OR " _
                                 & "SYU_NM = '" & C_SIR_HEN & "') ", _
                                "HIN_CD ASC, HAIT_YMD ASC, END_YMD ASC ")
                    For iRow As Integer = 0 To dRowSir.Length - 1
                        If m_Joken.HenYmd = 0 Then
                            'CASE1：貸出中返品しない
                            If (CStr(dRowSir(iRow).Item("HAIT_YMD")).Trim < m_Joken.KikanFr And _
                            (CStr(dRowSir(iRow).Item("END_YMD")).Trim = "" Or _
                                m_Joken.KikanFr <= CStr(dRowSir(iRow).Item("END_YMD")).Trim)) Then
                                m_keizokuSir = m_keizokuSir + _
                                    CDec(dRowSir(iRow).Item("SUR"))
                            End If
                        ElseIf (CStr(dRowSir(iRow).Item("SYU_NM")).Trim = C_SIR_KASI) Then
                            'CASE2：貸出中に返品した場合は貸出していないものとして扱う
                            If (CStr(dRowSir(iRow).Item("HAIT_YMD")).Trim < m_Joken.KikanFr) Then
                                m_keizokuSir = m_keizokuSir + CDec(dRowSir(iRow).Item("SUR"))
                            End If
                        ElseIf (CStr(dRowSir(iRow).Item("HAIT_YMD")).Trim < m_Joken.KikanFr And _
                            (CStr(dRowSir(iRow).Item("END_YMD")).Trim = "" Or _
                                m_Joken.KikanFr <= CStr(dRowSir(iRow).Item("END_YMD")).Trim)) Then
                            m_keizokuSir = m_keizokuSir + _
                                CDec(dRowSir(iRow).Item("SUR"))
                        End If
                    Next
                End If
                '開始残の算出
                errSts = SetKaisiSur(PI_TaisyoHin, PO_ErrMsg)
                If (errSts < Com01Err.Ok) Then Exit Try

                meiRent.START_SUR = m_kaisiSur

            End If '開始残の計算終了

            '貸出数の計算
            Dim dRowKasiProd() As DataRow = Nothing
            Dim dRowKasiIgai() As DataRow = Nothing
            Dim ctKasiProd As Integer = 0
            Dim ctKasiIgai As Integer = 0
            ' The Select calls run only when a table has rows. Otherwise the arrays stay Nothing
            ' and their counts stay 0, so the day loops below add nothing.
            If ((m_ds_Ks.Tables(C_TABLE_KASI).Rows.Count > 0) Or _
                (m_ds_Ig.Tables(C_TABLE_KASI_IGAI).Rows.Count > 0)) Then

                'データ取得レコード数の確認
                If (m_ds_Ks.Tables(C_TABLE_KASI).Rows.Count > 0) Then
                    ' Only JyuZanKasi, UriKasi, UriHen and Syuri rows reduce daily availability.
                    ' SyuriYoyaku and SyuriSumi rows are not counted per day. Unlike the
                    ' opening-balance filters above, this filter also matches SOUKO_CD when one
                    ' is set.
                    dRowKasiProd = _
                        m_ds_Ks.Tables(C_TABLE_KASI).Select( _
                                "HIN_CD = '" & SqlStr(PI_TaisyoHin.HIN_CD) & "' " _
                                & If(PI_TaisyoHin.SOUKO_CD <> "", "AND SOUKO_CD = '" & SqlStr(PI_TaisyoHin.SOUKO_CD) & "' ", "") _
                                & "AND (SYU_NM = '" & C_JYUZAN_KASI & "' OR " _
                                 & "SYU_NM = '" & C_URI_KASI & "' OR " _
                                 & "SYU_NM = '" & C_URI_HEN & "' OR SYU_NM = '" & C_SYURI & "') ", _
                                "HIN_CD ASC, HAIT_YMD ASC, END_YMD ASC ")
                    If (dRowKasiProd.Length > 0) Then
                        ctKasiProd = dRowKasiProd.Length
                    End If
                End If

                'データ取得レコード数の確認
                If (m_ds_Ig.Tables(C_TABLE_KASI_IGAI).Rows.Count > 0) Then
                    ' Every tag GetKasiIgai can write is listed, so every loaded row for this
                    ' item, and this warehouse when one is set, takes part in the daily sums.
                    dRowKasiIgai = _
                        m_ds_Ig.Tables(C_TABLE_KASI_IGAI).Select( _
                                "HIN_CD = '" & SqlStr(PI_TaisyoHin.HIN_CD) & "' " _
                                & If(PI_TaisyoHin.SOUKO_CD <> "", "AND SOUKO_CD = '" & SqlStr(PI_TaisyoHin.SOUKO_CD) & "' ", "") _
                                & "AND (SYU_NM = '" & C_JYUZAN_HAN & "' OR " _
                                 & "SYU_NM = '" & C_URI_HAN & "' OR " _
                                 & "SYU_NM = '" & C_HTUZAN & "' OR " _
                                 & "SYU_NM = '" & C_SIR_KASI & "'  OR " _
                                 & "SYU_NM = '" & C_SIR_HEN & "'  OR " _
                                 & "SYU_NM = '" & C_SIR_HAN & "'  OR " _
                                 & "SYU_NM = '" & C_NYUKO & "' OR " _
                                 & "SYU_NM = '" & C_SYUKO & "') ", _
                                "HIN_CD ASC, HAIT_YMD ASC, END_YMD ASC ")
                    If (dRowKasiIgai.Length > 0) Then
                        ctKasiIgai = dRowKasiIgai.Length
                    End If
                End If
            End If

            '開始在庫ができたので期間ごとに計算する

            For I = 0 To m_kikanList.Count - 1

                ' Per-day totals restart at 0 for each day in m_kikanList, so each day is computed
                ' from START_SUR rather than carried over from the previous day.
                Dim dRowKasiProSum As Decimal = 0  '日毎の総貸出
                Dim dRowKasiIgSum As Decimal = 0  '日毎の総貸出以外


                '貸出数の計算
                For J = 0 To ctKasiProd - 1
                    '納品日以降かつ返品日以前、または返品日が未入力で納品日以降
                    If ((m_kikanList.Item(I).Ymd >= CStr(dRowKasiProd(J).Item("HAIT_YMD")) And _
                         m_kikanList.Item(I).Ymd <= CStr(dRowKasiProd(J).Item("END_YMD"))) Or _
                        (CStr(dRowKasiProd(J).Item("END_YMD")).Trim = "" And _
                        m_kikanList.Item(I).Ymd >= CStr(dRowKasiProd(J).Item("HAIT_YMD")))) Then
                        ' A row counts from HAIT_YMD through END_YMD inclusive, or from HAIT_YMD
                        ' onward when END_YMD is empty. A row from day 10 ending on day 12 adds
                        ' its SUR on days 10, 11 and 12 only.
                        dRowKasiProSum = dRowKasiProSum + CDec(dRowKasiProd(J).Item("SUR"))
                    End If
                Next
                ' KASI_SUR records the day's lent-out total alone, one value per day, before any
                ' netting against other movements.
                meiRent.KASI_SUR.Add(dRowKasiProSum)

                For K = 0 To ctKasiIgai - 1
                    '納品日以降かつ返品日以前、または返品日が未入力で納品日以降
                    If ((m_kikanList.Item(I).Ymd >= CStr(dRowKasiIgai(K).Item("HAIT_YMD")) And _
                   m_kikanList.Item(I).Ymd <= CStr(dRowKasiIgai(K).Item("END_YMD"))) Or _
                  (CStr(dRowKasiIgai(K).Item("END_YMD")).Trim = "" And _
                  m_kikanList.Item(I).Ymd >= CStr(dRowKasiIgai(K).Item("HAIT_YMD")))) Then
                        dRowKasiIgSum = dRowKasiIgSum + CDec(dRowKasiIgai(K).Item("SUR"))
                    End If
                Next
                ' The day's available quantity. For example, START_SUR 11, a lent-out total of 4
                ' and other movements of -2 (a negated sale) give 11 - 4 + (-2) = 5.
                meiRent.EIGYO_SUR.Add(meiRent.START_SUR - dRowKasiProSum + dRowKasiIgSum)

                If (PI_TaisyoHin.KANSEIHIN_CD <> "" And Not PI_TaisyoHin.SET_OYAKO_FL = 1) Then
                    'セット品の計算
                    setHinWk.HIN_CD = PI_TaisyoHin.KANSEIHIN_CD
                    setHinWk.KOSEI_HIN_CD = PI_TaisyoHin.HIN_CD
                    setHinWk.DAY_NO = I
                    ' Math.Truncate drops the fraction toward zero, so 7 / 2 gives 3 and -3 / 2
                    ' gives -1. A KOUSEI_SUR of 0 gives 0 instead of dividing by zero.
                    If (meiRent.KOUSEI_SUR <> 0) Then
                        setHinWk.EIGYO_SUR = _
                            Math.Truncate((meiRent.START_SUR - dRowKasiProSum + dRowKasiIgSum) / meiRent.KOUSEI_SUR)
                    Else
                        setHinWk.EIGYO_SUR = 0
                    End If
                    m_SetHin.Add(setHinWk)
                    setHinWk.Initialize()

                End If

            Next
            'レンタル明細ワークへの行の追加
            m_meiRent.Add(meiRent)
            '構造体の初期化処理
            meiRent.Initialize()


            '正常終了
            SetRentalData = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim stk As New System.Diagnostics.StackTrace()
            Dim sf = stk.GetFrame(0)
            '保持しているメッセージ+関数名+行数
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf +
                         sf.GetMethod().ReflectedType.ToString() + vbCrLf +
                         sf.GetMethod().Name
        End Try

    End Function

    '*--------------------------------------------------------------------------------*
    '*  機能     : 累計倉庫品数量取得
    '*
    '*  関数名   : Private Function FncGetRuikeiSum() As Integer
    '*
    '*  機能説明 : 倉庫別商品数量合計の取得を行う
    'Byref PO_Sur Decimal  	Required 		倉庫別商品数量合計
    '*--------------------------------------------------------------------------------*
    Private Function FncGetRuikeiSum(ByVal PI_SoukoCd As String, ByVal PI_HinCd As String, _
                                     ByVal PI_DenYmd_Fr As String, ByVal PI_DenYmd_To As String, _
                                     ByRef PO_Sur As Decimal, _
                                     ByRef PO_ErrMsg As String) As Integer


        ' Sums R31_SOUKO_HIN quantities for one warehouse and item for dates after PI_DenYmd_Fr,
        ' up to and including PI_DenYmd_To; a blank bound is skipped. gunyZAIKO_KJN selects
        ' INOUT_YMD when it equals genmZaikoKjn.HaitYmd and DEN_YMD otherwise. An Inv status
        ' returns Ok without touching PO_Sur.
        Const CON_FUNCTION_NAME As String = "FncGetRuikeiSum"
        'WORK変数
        FncGetRuikeiSum = -255
        Dim oErr As Com01Def.Com01Err
        Dim StrSQL As String = ""
        Dim oRs As DataSet = Nothing

        '関数処理結果
        Const CON_ERR_MSG As String = "CON_FUNCTION_NAMEエラー"
        Try
            PO_ErrMsg = ""

            'SQL文の組立()
            StrSQL = ""
            StrSQL = StrSQL & "SELECT "
            StrSQL = StrSQL & " ISNULL(SUM(SHR.SUR), 0) AS SUR, "
            StrSQL = StrSQL & " ISNULL(SUM(SHR.ZEIOFF), 0) AS ZEIOFF "
            StrSQL = StrSQL & "FROM "
            StrSQL = StrSQL & " R31_SOUKO_HIN AS SHR "
            StrSQL = StrSQL & "WHERE "
            StrSQL = StrSQL & " SHR.SOUKO_CD = '" & SqlStr(Trim(PI_SoukoCd)) & "' AND "
            StrSQL = StrSQL & " SHR.HIN_CD = '" & SqlStr(Trim(PI_HinCd)) & "' AND "
            If Trim(PI_DenYmd_Fr) <> "" Then
                If gunyZAIKO_KJN = genmZaikoKjn.HaitYmd Then
                    StrSQL = StrSQL & " SHR.INOUT_YMD > '" & SqlStr(PI_DenYmd_Fr) & "' AND "
                Else
                    StrSQL = StrSQL & " SHR.DEN_YMD > '" & SqlStr(PI_DenYmd_Fr) & "' AND "
                End If
            End If

            If Trim(PI_DenYmd_To) <> "" Then
                If gunyZAIKO_KJN = genmZaikoKjn.HaitYmd Then
                    StrSQL = StrSQL & " SHR.INOUT_YMD <= '" & SqlStr(PI_DenYmd_To) & "' AND "
                Else
                    StrSQL = StrSQL & " SHR.DEN_YMD <= '" & SqlStr(PI_DenYmd_To) & "' AND "
                End If
            End If
            StrSQL = StrSQL & " SHR.KAISYA_CD = '" & gstrKaiCd & "' "

            oRs = New DataSet
            'SQL文の発行処理()
            oErr = gcnnMain.ExecuteAdapter(StrSQL, oRs, "")
            If oErr <> Com01Err.Ok Then
                If oErr = Com01Err.Inv Then
                    '該当データなし
                    FncGetRuikeiSum = Com01Err.Ok
                    Exit Try
                Else
                    PO_ErrMsg = "倉庫商品累計の読み込みに失敗しました。"
                    Exit Try
                End If
            End If

            ' An aggregate without GROUP BY returns exactly one row, and ISNULL turns an empty sum
            ' into 0, so Rows(0) is present whenever the status is Ok.
            PO_Sur = CDec(oRs.Tables(0).Rows(0).Item("SUR"))
            '正常終了する場合

            FncGetRuikeiSum = Com01Err.Ok

        Catch ex As Exception
            Dim stk As New System.Diagnostics.StackTrace()
            Dim sf = stk.GetFrame(0)
            '保持しているメッセージ+関数名+行数
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf +
                         sf.GetMethod().ReflectedType.ToString() + vbCrLf +
                         sf.GetMethod().Name
        Finally
            Try
                If Not oRs Is Nothing Then
                    oRs.Dispose()
                    oRs = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try
    End Function
#End Region

#Region "開始残計算"

    '*--------------------------------------------------------------------------------*
    '*  機能     : 在庫商品データ取得
    '*
    '*  関数名   : Public Function GetHinKaisiZan() As Integer
    '*
    '*  機能説明 : 在庫商品データ取得
    '*
    '*--------------------------------------------------------------------------------*
    Public Function GetHinKaisiZan(PI_TaisyoHin As TaisyoHin, ByRef PO_ErrMsg As String) As Integer
        ' Builds one row per warehouse for the item and stores it as table C_TABLE_KAISI_ZAN in a
        ' new m_ds_k. Each row holds the opening quantity and the M53 minimum, target and maximum
        ' stock. The M50 branch contributes every warehouse, or only the given one, with zeros so
        ' that warehouses without entries still appear. GROUP BY then adds the three sources
        ' together per warehouse.
        Const CON_FUNCTION_NAME As String = "GetHinKaisiZan"

        '=========================================================================
        'SQL文字列格納変数
        Dim sbSql As New StringBuilder


        '関数処理結果
        GetHinKaisiZan = -255
        Try
            PO_ErrMsg = ""

            'SQL文の組立て
            sbSql.Length = 0
            sbSql.AppendLine("SELECT ")
            ' HIN_CD is a literal, so every result row carries the requested item and
            ' SetKaisiSur's HIN_CD filter matches all of them.
            sbSql.AppendLine("'" & SqlStr(PI_TaisyoHin.HIN_CD) & "' AS HIN_CD, ")
            sbSql.AppendLine("A.SOUKO_CD, ")
            sbSql.AppendLine("A.SOUKO_RM, ")
            sbSql.AppendLine("SUM(A.ST_KAZN_SUR) AS ST_KAZN_SUR, ")
            sbSql.AppendLine("SUM(A.SAITEI_ZAI) AS SAIEI_ZAI, ")
            sbSql.AppendLine("SUM(A.TEKISEI_ZAI) AS TEKISEI_ZAI, ")
            sbSql.AppendLine("SUM(A.SAIDAI_ZAI) AS SAIDAI_ZAI ")
            sbSql.AppendLine("FROM ")
            sbSql.AppendLine("( ")
            '■全倉庫を取り出す
            sbSql.AppendLine("SELECT  ")
            sbSql.AppendLine("SOUKO_CD, SOUKO_RM, 0 AS ST_KAZN_SUR, 0 AS SAITEI_ZAI, 0 AS TEKISEI_ZAI, 0 AS SAIDAI_ZAI ")
            sbSql.AppendLine("FROM M50_SOUKO ")
            sbSql.AppendLine("WHERE  ")
            If PI_TaisyoHin.SOUKO_CD <> "" Then
                sbSql.AppendLine("SOUKO_CD = '" & SqlStr(PI_TaisyoHin.SOUKO_CD) & "' AND ")
            End If
            sbSql.AppendLine("KAISYA_CD = '" & gstrKaiCd & "' ")

            sbSql.AppendLine("UNION ALL ")
            '開始残
            sbSql.AppendLine("SELECT  ")
            sbSql.AppendLine("R31.SOUKO_CD, SO.SOUKO_RM,R31.SUR AS ST_KAZN_SUR, 0 AS SAITEI_ZAI, 0 AS TEKISEI_ZAI, 0 AS SAIDAI_ZAI  ")
            sbSql.AppendLine("FROM R31_SOUKO_HIN AS R31 ")
            sbSql.AppendLine("LEFT JOIN M50_SOUKO AS SO ON ")
            sbSql.AppendLine("SO.SOUKO_CD = R31.SOUKO_CD AND ")
            sbSql.AppendLine("SO.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine("WHERE  ")

            If PI_TaisyoHin.SOUKO_CD <> "" Then
                sbSql.AppendLine("R31.SOUKO_CD = '" & SqlStr(PI_TaisyoHin.SOUKO_CD) & "' AND ")
            End If
            sbSql.AppendLine("R31.HIN_CD = '" & SqlStr(PI_TaisyoHin.HIN_CD) & "' AND ")
            ' Opening entries are counted whatever their INOUT_YMD. The movements summed by
            ' GetKaisi_SoukoHin, by contrast, stop before KikanFr.
            sbSql.AppendLine("R31.DEN_BNR_CD ='' AND DATA_NO =0 AND ")
            sbSql.AppendLine("R31.KAISYA_CD = '" & gstrKaiCd & "' ")


            sbSql.AppendLine("UNION ALL ")
            '最低在庫・適正在庫・最大在庫取り出し
            sbSql.AppendLine("SELECT M53.SOUKO_CD, SO.SOUKO_RM,0 AS ST_KAZN_SUR, M53.SAITEI_ZAI,M53.TEKISEI_ZAI,M53.SAIDAI_ZAI  ")
            sbSql.AppendLine("FROM M53_SOUKO_HIN AS M53 ")
            sbSql.AppendLine("LEFT JOIN M50_SOUKO AS SO ON ")
            sbSql.AppendLine("SO.SOUKO_CD = M53.SOUKO_CD AND ")
            sbSql.AppendLine("SO.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine("WHERE  ")
            If PI_TaisyoHin.SOUKO_CD <> "" Then
                sbSql.AppendLine("M53.SOUKO_CD = '" & SqlStr(PI_TaisyoHin.SOUKO_CD) & "' AND ")
            End If
            sbSql.AppendLine("M53.HIN_CD = '" & SqlStr(PI_TaisyoHin.HIN_CD) & "' AND ")
            sbSql.AppendLine("M53.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(") AS A ")
            sbSql.AppendLine("GROUP BY  ")
            sbSql.AppendLine("A.SOUKO_CD, A.SOUKO_RM ")


            ' Removing the old table throws when m_ds_k is Nothing or lacks that table. The empty
            ' Catch absorbs this, and a new DataSet replaces m_ds_k either way.
            Try
                'データセットの初期化
                m_ds_k.Tables.Remove(C_TABLE_KAISI_ZAN)
            Catch ex As Exception

            End Try

            m_ds_k = New DataSet
            'データセットへの追加
            If (gcnnMain.ExecuteAdapter(sbSql.ToString, m_ds_k, C_TABLE_KAISI_ZAN) < Com01Err.Ok) Then
                PO_ErrMsg = "開始残高データの読み込みに失敗しました"
                Exit Try
            End If

            '正常終了
            GetHinKaisiZan = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim stk As New System.Diagnostics.StackTrace()
            Dim sf = stk.GetFrame(0)
            '保持しているメッセージ+関数名+行数
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf +
                         sf.GetMethod().ReflectedType.ToString() + vbCrLf +
                         sf.GetMethod().Name
        End Try
    End Function

    '*--------------------------------------------------------------------------------*
    '*  機能     : 開始在庫計算
    '*
    '*  関数名   : Public Function SetKaisiSur() As Integer
    '*
    '*  機能説明 : 開始残計算
    '*
    '*--------------------------------------------------------------------------------*
    Public Function SetKaisiSur(PI_TaisyoHin As TaisyoHin, ByRef PO_ErrMsg As String) As Integer
        ' Fixes m_kaisiSur for one item, using the formula described at the m_zaikoSur fields.
        ' Call it only after SetRentalData has filled m_keizokuUri, m_keizokuSir and
        ' m_keizokuSyuri; GetKaisi_JyuZan and GetKaisi_HtuZan set m_zanJyu and m_zanHtu as side
        ' effects before the final sum. If any step fails, m_kaisiSur stays 0 and the function
        ' returns -255.
        Const CON_FUNCTION_NAME As String = "SetKaisiSur"
        '=========================================================================
        '関数処理結果
        Dim I As Integer
        Dim errSts As Com01Def.Com01Err


        SetKaisiSur = -255
        Try
            PO_ErrMsg = ""
            m_kaisiSur = 0
            m_zaikoSur = 0

            '開始残データの取得
            errSts = GetHinKaisiZan(PI_TaisyoHin, PO_ErrMsg)
            If (errSts < Com01Err.Ok) Then Exit Try

            '在庫商品数量の計算
            Dim dRowKasiProd() As DataRow = Nothing
            ' Adds the opening entries over every warehouse row GetHinKaisiZan returned. With no
            ' warehouse given, the item's opening stock is therefore summed across all warehouses.
            dRowKasiProd = _
                m_ds_k.Tables(C_TABLE_KAISI_ZAN).Select( _
                        "HIN_CD = '" & SqlStr(PI_TaisyoHin.HIN_CD) & "'")
            For I = 0 To dRowKasiProd.Length - 1
                m_zaikoSur = m_zaikoSur + CDec(dRowKasiProd(I).Item("ST_KAZN_SUR"))
            Next

            '開始日前の倉庫別商品累計を加算する
            Dim syukkadSur As Decimal = 0

            errSts = GetKaisi_SoukoHin(PI_TaisyoHin, syukkadSur, PO_ErrMsg)
            If (errSts < Com01Err.Ok) Then Exit Try

            ' Opening entries plus every other ledger movement before KikanFr give m_zaikoSur, the
            ' ledger quantity at the period start.
            m_zaikoSur = m_zaikoSur + syukkadSur

            '受注残の集計
            errSts = GetKaisi_JyuZan(PI_TaisyoHin, PO_ErrMsg)
            If (errSts < Com01Err.Ok) Then Exit Try

            '発注残の集計
            errSts = GetKaisi_HtuZan(PI_TaisyoHin, PO_ErrMsg)
            If (errSts < Com01Err.Ok) Then Exit Try

            '開始残の確定
            m_kaisiSur =
                m_zaikoSur + m_keizokuUri - m_keizokuSir - m_keizokuSyuri - m_zanJyu + m_zanHtu

            '正常終了
            SetKaisiSur = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim stk As New System.Diagnostics.StackTrace()
            Dim sf = stk.GetFrame(0)
            '保持しているメッセージ+関数名+行数
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf +
                         sf.GetMethod().ReflectedType.ToString() + vbCrLf +
                         sf.GetMethod().Name
        End Try
    End Function

    '*--------------------------------------------------------------------------------*
    '*  機能     : 開始残高の計算（倉庫品数量）
    '*
    '*  関数名   : Public Function GetKaisi_SoukoHin() As Integer
    '*
    '*  機能説明 : 開始残高の計算（倉庫品数量）
    '*
    '*--------------------------------------------------------------------------------*
    Public Function GetKaisi_SoukoHin(PI_TaisyoHin As TaisyoHin, ByRef PO_Sur As Decimal, ByRef PO_ErrMsg As String) As Integer
        ' Returns through PO_Sur the summed R31_SOUKO_HIN quantity for the item, and the warehouse
        ' when given, with INOUT_YMD before KikanFr. PO_Sur is set to 0 first, so a failure or an
        ' Inv status leaves it at 0.
        Const CON_FUNCTION_NAME As String = "GetKaisi_SoukoHin"

        '=========================================================================
        'SQL文字列格納変数
        Dim sbSql As New StringBuilder
        Dim errSts As Com01Def.Com01Err

        'データセット格納変数
        Dim oRs As DataSet = Nothing

        '関数処理結果
        GetKaisi_SoukoHin = -255

        Try
            PO_ErrMsg = ""
            PO_Sur = 0

            sbSql.Length = 0
            sbSql.AppendLine("SELECT ")
            sbSql.AppendLine(" IsNull(SUM(RUI.SUR), 0) AS SUR ")
            sbSql.AppendLine("FROM ")
            sbSql.AppendLine("  R31_SOUKO_HIN AS RUI ")
            sbSql.AppendLine("WHERE ")
            sbSql.AppendLine(" RUI.INOUT_YMD < '" & SqlStr(m_Joken.KikanFr) & "' AND ")
            sbSql.AppendLine(" RUI.HIN_CD = '" & SqlStr(PI_TaisyoHin.HIN_CD) & "' AND ")
            If PI_TaisyoHin.SOUKO_CD <> "" Then
                sbSql.AppendLine("  RUI.SOUKO_CD = '" & SqlStr(PI_TaisyoHin.SOUKO_CD) & "' AND ")
            End If
            ' Every ledger row but the opening-stock entries (empty DEN_BNR_CD and DATA_NO 0) is read
            ' here; those come from GetHinKaisiZan.
            sbSql.AppendLine(" (RUI.DEN_BNR_CD <> '' OR RUI.DATA_NO <> 0) AND ")
            sbSql.AppendLine(" RUI.KAISYA_CD = '" & gstrKaiCd & "' ")

            'データセットの生成処理
            oRs = New DataSet
            errSts = gcnnMain.ExecuteAdapter(sbSql.ToString, oRs, "")
            If (errSts < Com01Err.Ok) Then
                PO_ErrMsg = "倉庫別商品累計の読み込みに失敗しました（開始残取得）"
                Exit Try
            End If
            ' Inv leaves PO_Sur at 0. Otherwise the aggregate's single row is read; ISNULL makes
            ' an empty sum 0.
            If (errSts <> Com01Err.Inv) Then
                PO_Sur = CDec(oRs.Tables(0).Rows(0).Item("SUR"))
            End If

            '正常終了
            GetKaisi_SoukoHin = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim stk As New System.Diagnostics.StackTrace()
            Dim sf = stk.GetFrame(0)
            '保持しているメッセージ+関数名+行数
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf +
                         sf.GetMethod().ReflectedType.ToString() + vbCrLf +
                         sf.GetMethod().Name
        Finally
            '解放処理
            If (oRs IsNot Nothing) Then
                oRs.Dispose()
                oRs = Nothing
            End If
        End Try
    End Function

    '*--------------------------------------------------------------------------------*
    '*  機能     : 開始残高の計算（受注残）
    '*
    '*  関数名   : Public Function GetKaisi_JyuZan() As Integer
    '*
    '*  機能説明 : 開始残高の計算（受注残）
    '*
    '*--------------------------------------------------------------------------------*
    Public Function GetKaisi_JyuZan(PI_TaisyoHin As TaisyoHin, ByRef PO_ErrMsg As String) As Integer
        ' Sums into m_zanJyu the unshipped quantity of order lines for the item: ordered minus
        ' shipped, for HIN_SYU_CD other than '001' and HAIT_YMD before KikanFr. Lines whose
        ' SYUKKA_FL equals genmSyukkaFl.All are left out. SetKaisiSur subtracts this total.
        Const CON_FUNCTION_NAME As String = "GetKaisi_JyuZan"

        '=========================================================================
        'SQL文字列格納変数
        Dim sbSql As New StringBuilder
        Dim errSts As Com01Def.Com01Err

        'データセット格納変数
        Dim oRs As DataSet = Nothing

        '関数処理結果
        GetKaisi_JyuZan = -255

        Try
            PO_ErrMsg = ""
            'SQL文の組立て
            sbSql.Length = 0
            sbSql.AppendLine("SELECT ")
            sbSql.AppendLine(" IsNull(SUM(B.SUR - IsNull(SYUKKA.URI_SUR, 0)), 0) AS SUR ")
            sbSql.AppendLine("FROM ")
            sbSql.AppendLine("  D06_JYU_HD AS H ")
            sbSql.AppendLine(" INNER JOIN D07_JYU_BD AS B ON ")
            sbSql.AppendLine("  B.JDATA_NO = H.JDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" LEFT JOIN (")
            sbSql.AppendLine("  SELECT JDATA_NO, JMEI_SEQ, SUM(URI_SUR) AS URI_SUR FROM D08_JYU_SYUKKA WHERE KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine("  GROUP BY JDATA_NO, JMEI_SEQ")
            sbSql.AppendLine("  ) AS SYUKKA ON ")
            sbSql.AppendLine("  SYUKKA.JDATA_NO = B.JDATA_NO AND SYUKKA.JMEI_SEQ = B.JMEI_SEQ ")
            sbSql.AppendLine("WHERE ")
            sbSql.AppendLine(" B.SYUKKA_FL <> " & CInt(FKDef.genmSyukkaFl.All) & " AND ")
            sbSql.AppendLine(" (B.DENKU_CD = '410' OR ")
            sbSql.AppendLine("  B.DENKU_CD = '420' OR ")
            sbSql.AppendLine("  B.DENKU_CD = '491') AND ")
            sbSql.AppendLine(" B.HIN_CD = '" & SqlStr(PI_TaisyoHin.HIN_CD) & "' AND ")
            If PI_TaisyoHin.SOUKO_CD <> "" Then
                sbSql.AppendLine("  B.SOUKO_CD = '" & SqlStr(PI_TaisyoHin.SOUKO_CD) & "' AND ")
            End If
            sbSql.AppendLine(" B.HIN_SYU_CD <> '001' AND ")
            sbSql.AppendLine(" H.HAIT_YMD < '" & SqlStr(m_Joken.KikanFr) & "' AND ")
            sbSql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            'データセットの生成処理
            oRs = New DataSet
            errSts = gcnnMain.ExecuteAdapter(sbSql.ToString, oRs, "")
            If (errSts < Com01Err.Ok) Then
                PO_ErrMsg = "受注残データの読み込みに失敗しました（開始残取得）"
                Exit Try
            End If
            ' Reset after the query so that Inv leaves 0. On a query failure, m_zanJyu keeps the 0
            ' that SetRentalData set for this item.
            m_zanJyu = 0
            If (errSts <> Com01Err.Inv) Then
                m_zanJyu = CDec(oRs.Tables(0).Rows(0).Item("SUR"))
            End If

            '正常終了
            GetKaisi_JyuZan = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim stk As New System.Diagnostics.StackTrace()
            Dim sf = stk.GetFrame(0)
            '保持しているメッセージ+関数名+行数
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf +
                         sf.GetMethod().ReflectedType.ToString() + vbCrLf +
                         sf.GetMethod().Name
        Finally
            '解放処理
            If (oRs IsNot Nothing) Then
                oRs.Dispose()
                oRs = Nothing
            End If
        End Try
    End Function

    '*--------------------------------------------------------------------------------*
    '*  機能     : 開始残高の計算（発注残）
    '*
    '*  関数名   : Public Function GetKaisi_HtuZan() As Integer
    '*
    '*  機能説明 : 開始残高の計算（発注残）
    '*
    '*--------------------------------------------------------------------------------*
    Public Function GetKaisi_HtuZan(PI_TaisyoHin As TaisyoHin, ByRef PO_ErrMsg As String) As Integer
        ' Sums into m_zanHtu the quantity not yet received on purchase-order lines for the item:
        ' ordered minus received, for HIN_SYU_CD other than '001' and HAIT_YMD before KikanFr.
        ' Lines whose NYUUKA_FL equals genmNyuukaFl.All are left out. SetKaisiSur adds this total.
        Const CON_FUNCTION_NAME As String = "GetKaisi_HtuZan"

        '=========================================================================
        'SQL文字列格納変数
        Dim sbSql As New StringBuilder
        Dim errSts As Com01Def.Com01Err

        'データセット格納変数
        Dim oRs As DataSet = Nothing

        '関数処理結果
        GetKaisi_HtuZan = -255
        Try
            PO_ErrMsg = ""
            'SQL文の組立て
            sbSql.Length = 0
            sbSql.AppendLine("SELECT ")
            sbSql.AppendLine(" IsNull(SUM(B.SUR - IsNull(NYUUKA.SIR_SUR, 0)), 0) AS SUR ")
            sbSql.AppendLine("FROM ")
            sbSql.AppendLine("  D21_HTU_HD AS H ")
            sbSql.AppendLine(" INNER JOIN D22_HTU_BD AS B ON ")
            sbSql.AppendLine("  B.HDATA_NO = H.HDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" LEFT JOIN (")
            sbSql.AppendLine("  SELECT HDATA_NO, HMEI_SEQ, SUM(SIR_SUR) AS SIR_SUR FROM D23_HTU_NYUUKA WHERE KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine("  GROUP BY HDATA_NO, HMEI_SEQ")
            sbSql.AppendLine("  ) AS NYUUKA ON ")
            sbSql.AppendLine("  NYUUKA.HDATA_NO = B.HDATA_NO AND NYUUKA.HMEI_SEQ = B.HMEI_SEQ ")
            sbSql.AppendLine("WHERE ")
            If (m_Joken.HtuData = 0) Then
                ' With HtuData 0, this condition and the company condition further down must both
                ' hold for H.KAISYA_CD. The sum therefore comes back as 0 unless gstrKaiCd itself
                ' equals this literal.
                sbSql.AppendLine(" H.KAISYA_CD = 'ZZZZZ' AND ")
            End If
            sbSql.AppendLine(" B.NYUUKA_FL <> " & CInt(FKDef.genmNyuukaFl.All) & " AND ")
            sbSql.AppendLine(" (B.DENKU_CD = '010' OR ")
            sbSql.AppendLine("  B.DENKU_CD = '020' OR ")
            sbSql.AppendLine("  B.DENKU_CD = '030') AND ")
            sbSql.AppendLine(" B.HIN_CD = '" & SqlStr(PI_TaisyoHin.HIN_CD) & "' AND ")
            If PI_TaisyoHin.SOUKO_CD <> "" Then
                sbSql.AppendLine("  B.SOUKO_CD = '" & SqlStr(PI_TaisyoHin.SOUKO_CD) & "' AND ")
            End If
            sbSql.AppendLine(" B.HIN_SYU_CD <> '001' AND ")
            sbSql.AppendLine(" H.HAIT_YMD < '" & SqlStr(m_Joken.KikanFr) & "' AND ")
            sbSql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            'データセットの生成処理
            oRs = New DataSet
            errSts = gcnnMain.ExecuteAdapter(sbSql.ToString, oRs, "")
            If (errSts < Com01Err.Ok) Then
                PO_ErrMsg = "発注残データの読み込みに失敗しました（開始残取得）"
                Exit Try
            End If
            ' Reset after the query so that Inv leaves 0. On failure the value SetRentalData
            ' cleared for this item stays.
            m_zanHtu = 0
            If (errSts <> Com01Err.Inv) Then
                m_zanHtu = CDec(oRs.Tables(0).Rows(0).Item("SUR"))
            End If

            '正常終了
            GetKaisi_HtuZan = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim stk As New System.Diagnostics.StackTrace()
            Dim sf = stk.GetFrame(0)
            '保持しているメッセージ+関数名+行数
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf +
                         sf.GetMethod().ReflectedType.ToString() + vbCrLf +
                         sf.GetMethod().Name
        Finally
            '解放処理
            If (oRs IsNot Nothing) Then
                oRs.Dispose()
                oRs = Nothing
            End If
        End Try
    End Function

    '*--------------------------------------------------------------------------------*
    '*  機能     : 商品マスタ（最終開始在庫日）
    '*
    '*  関数名   : Public Function GetMaxStKaznYmd() As Integer
    '*
    '*  機能説明 : 商品マスタ（最終開始在庫日）
    '*
    '*--------------------------------------------------------------------------------*
    Public Function GetMaxStKaznYmd(PI_HinCd As String, ByRef PO_MAX_ST_KAZN_YMD As String, ByRef PO_ErrMsg As String) As Integer
        ' Finds the latest ST_KAZN_YMD in M53_SOUKO_HIN over every warehouse of the item and
        ' returns it through PO_MAX_ST_KAZN_YMD after Com06_99toDD. With no rows or an Inv status
        ' the output stays empty. Only a status other than Ok or Inv is treated as an error.
        Const CON_FUNCTION_NAME As String = "GetMaxStKaznYmd"

        'SQL文字列格納変数
        Dim sbSql As New StringBuilder
        Dim errSts As Com01Def.Com01Err

        'データセット格納変数
        Dim oRs As DataSet = Nothing

        '関数処理結果
        GetMaxStKaznYmd = -255

        Try
            PO_ErrMsg = ""
            PO_MAX_ST_KAZN_YMD = ""
            'SQL文の組立て
            sbSql.Length = 0
            sbSql.AppendLine("SELECT M53.HIN_CD, MAX(M53.ST_KAZN_YMD) AS MAX_ST_KAZN_YMD ")
            sbSql.AppendLine(" FROM")
            sbSql.AppendLine("  M53_SOUKO_HIN AS M53 ")
            sbSql.AppendLine(" WHERE")
            sbSql.AppendLine(" M53.HIN_CD = '" & SqlStr(PI_HinCd) & "' AND ")
            sbSql.AppendLine(" M53.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" GROUP BY M53.HIN_CD ")

            'データセットの生成処理
            oRs = New DataSet
            errSts = gcnnMain.ExecuteAdapter(sbSql.ToString, oRs, "")
            Select Case errSts
                Case Com01Err.Ok
                    ' Filtering on one item and grouping by it yields zero rows or one, so only
                    ' Rows(0) needs reading.
                    If oRs.Tables(0).Rows.Count > 0 Then
                        PO_MAX_ST_KAZN_YMD = Com06_99toDD(CStr(oRs.Tables(0).Rows(0).Item("MAX_ST_KAZN_YMD")))
                    End If
                Case Com01Err.Inv
                    '該当データなし
                Case Else
                    PO_ErrMsg = "倉庫別商品在庫マスタの読み込みに失敗しました。"
                    Exit Try
            End Select

            '正常終了
            GetMaxStKaznYmd = Com01Def.Com01Err.Ok

        Catch ex As Exception
            Dim stk As New System.Diagnostics.StackTrace()
            Dim sf = stk.GetFrame(0)
            '保持しているメッセージ+関数名+行数
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf +
                         sf.GetMethod().ReflectedType.ToString() + vbCrLf +
                         sf.GetMethod().Name
        Finally
            '解放処理
            If (oRs IsNot Nothing) Then
                oRs.Dispose()
                oRs = Nothing
            End If
        End Try
    End Function

#End Region

End Module
