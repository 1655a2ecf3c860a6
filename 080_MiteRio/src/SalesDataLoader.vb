' Loads a period's daily sales figures into one DataSet, with one named table per measure. GetData
' first expands the start and end months in the shared condition m_Joken into a list of dates with
' matching weekday names. It then runs the loaders in a fixed order, and each one builds SQL
' filtered by the same period, division, section and company code and fills its own table. Between
' steps it advances the progress form and stops if cancel was pressed. The budget loader first
' uses MakeYosanInfo to work out which settlement date and monthly budget column belongs to each
' month, and shares the result through three module-level lists.
Imports System.Globalization
Imports System.Text

Module SalesDataLoader

    ''' <summary>
    ''' Search conditions that every loader reads through m_Joken. Initialize must run before
    ''' GetData, because the two List fields start as Nothing in a structure and GetData calls Clear
    ''' on them.
    ''' </summary>
    Public Structure Joken
        ''' <summary>
        ''' Held as a year-month: the queries append "01" to make the first yyyyMMdd of the month,
        ''' and an empty value drops the lower date bound from the sales queries.
        ''' </summary>
        Public DenYmFr As String        '伝票年月日ＦＲ
        ''' <summary>
        ''' The queries append "99" so the bound sits above every day of that month. GetData and
        ''' MakeYosanInfo still pass both month values to Com06_ToDate.
        ''' </summary>
        Public DenYmTo As String        '伝票年月日ＴＯ
        ''' <summary>
        ''' Empty means no division filter. In the budget query it is matched against the section
        ''' master's division code rather than the sales header.
        ''' </summary>
        Public JigyouCd As String       '事業部コード
        Public JigyouNm As String       '事業部名称
        Public BukaCd As String         '部門コード
        Public BukaNm As String         '部門名称

        ''' <summary>
        ''' kikan holds one yyyyMMdd string per calendar day of the period and is rebuilt by each
        ''' GetData call. youbi holds that day's weekday kanji at the same index.
        ''' </summary>
        Public kikan As List(Of String)
        Public youbi As List(Of String)
        Public Holiday12 As String      '年末休業日    YYYYMMDD-YYYYMMDD
        Public Holiday1 As String       '年始休業日   (YYYYMMDD)

        ''' <summary>
        ''' Empty filter strings make the loaders skip their conditions, so after Initialize only
        ''' the company code restricts the sales queries.
        ''' </summary>
        Public Sub Initialize()
            DenYmFr = ""
            DenYmTo = ""
            JigyouCd = ""
            JigyouNm = ""
            BukaCd = ""
            BukaNm = ""

            kikan = New List(Of String)
            youbi = New List(Of String)
            Holiday12 = ""
            Holiday1 = ""
        End Sub
    End Structure

    ''' <summary>
    ''' Report orderings. The members take the values 0 to 3 in declaration order, matching the
    ''' numbers in their comments.
    ''' </summary>
    Public Enum TyohyoSyu
        YoteiYmd_SeqskCd        '０：予定年月日・仕入先順
        SeqskCd_YoteiYmd        '１：仕入先・予定年月日順
        EigTanto_YoteiYmd_SeqskCd '２：営業担当者コード・予定年月日・仕入先順
        EigTanto_SeqskCd_YoteiYmd '３：営業担当者コード・仕入先・予定年月日順
    End Enum

    ''' <summary>
    ''' Amount columns by payment method: 0 is the total and 1 to 6 are the individual methods.
    ''' ListEnd = 7 sits one past the last column, so it equals the number of columns.
    ''' </summary>
    Public Enum genmKinCol
        All = 0         '総額
        Furikomi = 1    '振込
        Genkin = 2      '現金
        Tegata = 3      '手形
        Factoring = 4   'ファクタリング
        Sousai = 5      '相殺
        Sonota = 6      'その他
        ListEnd = 7     '終端
    End Enum

    ''' <summary>
    ''' Parallel lists that MakeYosanInfo fills and GetData_Yosan reads. The same index holds the
    ''' settlement date, the yyyyMM month and the TUKI_YSN_n column with that month's budget.
    ''' </summary>
    Private m_kessanArr As New List(Of String)
    Private m_yosanMonArr As New List(Of String)
    Private m_yosanFieldArr As New List(Of String)

    ''' <summary>
    ''' SQL文字列リテラル用に引用符をエスケープ
    ''' </summary>
    Private Function ToSqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' データ取得
    ''' </summary>
    ''' <param name="PO_ds"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        GetData = -255
        Try
            PO_ErrMsg = ""
            m_frmSyori.SetBarValue(6, 0, 0)

            '期間・曜日名称の設定
            Dim kikanYmd As Date = Com06_ToDate(m_Joken.DenYmFr & "01", DATESTR_TYPE.YMD)
            Dim shuryoYmd As Date = Com06_ToDate(Com06_99toDD(m_Joken.DenYmTo & "99"), DATESTR_TYPE.YMD)

            m_Joken.kikan.Clear()
            m_Joken.youbi.Clear()
            ' Steps one day at a time and includes both ends, so kikan and youbi always have equal
            ' length and matching indexes. For example, a start of 1 April and an end of 3 April
            ' gives three dates and three weekday names.
            Do While kikanYmd <= shuryoYmd
                ' The invariant format keeps Gregorian digits whatever the user's culture, so the
                ' strings have the same yyyyMMdd form as the date literals in the queries.
                m_Joken.kikan.Add(kikanYmd.ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo))

                ' DayOfWeek has exactly these seven values, so each date adds one name and youbi
                ' stays aligned with kikan.
                Select Case kikanYmd.DayOfWeek
                    Case DayOfWeek.Monday
                        m_Joken.youbi.Add("月")
                    Case DayOfWeek.Tuesday
                        m_Joken.youbi.Add("火")
                    Case DayOfWeek.Wednesday
                        m_Joken.youbi.Add("水")
                    Case DayOfWeek.Thursday
                        m_Joken.youbi.Add("木")
                    Case DayOfWeek.Friday
                        m_Joken.youbi.Add("金")
                    Case DayOfWeek.Saturday
                        m_Joken.youbi.Add("土")
                    Case DayOfWeek.Sunday
                        m_Joken.youbi.Add("日")
                End Select

                kikanYmd = kikanYmd.AddDays(1)
            Loop
            ' Each finished step advances the progress form once. DoEvents lets the form process
            ' clicks so the cancel flag can change. A cancel returns -255 with the stop message
            ' and skips the remaining loads.
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If


            '日別・配送区分別件数の読み込み
            If GetData_HaitKensu(PO_ds, PO_ErrMsg) < 0 Then
                Exit Function
            End If
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            '担当者予算の読み込み
            If GetData_Yosan(PO_ds, PO_ErrMsg) < 0 Then
                Exit Function
            End If
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If


            'レンタル・外注売上の読み込み
            If GetData_RentKin(PO_ds, PO_ErrMsg) < 0 Then
                Exit Function
            End If
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If


            'レンタルを除く売上の読み込み
            If GetData_NotRentKin(PO_ds, PO_ErrMsg) < 0 Then
                Exit Function
            End If
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            '消費税額の読み込み
            If GetData_Zei(PO_ds, PO_ErrMsg) < 0 Then
                Exit Function
            End If
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If


            '配送金額の読み込み
            If GetData_HaitKin(PO_ds, PO_ErrMsg) < 0 Then
                Exit Function
            End If
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Function
            End If

            GetData = 0

        Catch ex As Exception
            ' A StackTrace taken here starts at the method running this catch block, so frame 0
            ' gives this module's type and GetData rather than where the exception started.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' データ取得(日別・配送区分別件数)
    ''' </summary>
    ''' <param name="PO_ds"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Private Function GetData_HaitKensu(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim SQLtxt As New StringBuilder

        GetData_HaitKensu = -255
        Try
            PO_ErrMsg = ""
            SQLtxt.Length = 0
            SQLtxt.AppendLine("SELECT ")
            SQLtxt.AppendLine(" H.DEN_YMD, ")
            SQLtxt.AppendLine(" SUM(CASE WHEN H.HAIT_KBN = '1000' THEN 1 ELSE 0 END) AS TENTO_KENSU, ")
            SQLtxt.AppendLine(" SUM(CASE WHEN H.HAIT_KBN = '2000' THEN 1 ELSE 0 END) AS UNSOU_KENSU ")
            SQLtxt.AppendLine("FROM ")
            SQLtxt.AppendLine(" D11_URI_HD AS H ")
            SQLtxt.AppendLine(" WHERE ")
            SQLtxt.AppendLine(" H.KEIJO_FL = " & CInt(FKDef.genmKeijoFl.Sumi) & " AND ")

            ' Each optional condition ends with AND and the company code condition always comes
            ' last without one, so any filter can be added or skipped and the WHERE clause stays
            ' valid.
            With m_Joken
                If .DenYmFr <> "" Then
                    ' Dates compare as strings. The start month plus "01" is the first day, so
                    ' 202304 gives '20230401'.
                    SQLtxt.AppendLine(" H.DEN_YMD >= '" & ToSqlText(.DenYmFr) & "01" & "' AND ")
                End If
                If .DenYmTo <> "" Then
                    ' "99" after the month is above any real day: 202306 gives '20230699', so
                    ' every DEN_YMD from 20230601 to 20230631 passes.
                    SQLtxt.AppendLine(" H.DEN_YMD <= '" & ToSqlText(.DenYmTo) & "99" & "' AND ")
                End If
                If .JigyouCd <> "" Then
                    SQLtxt.AppendLine(" H.JIGYOU_CD = '" & ToSqlText(.JigyouCd) & "' AND ")
                End If
                If .BukaCd <> "" Then
                    SQLtxt.AppendLine(" H.BUKA_CD = '" & ToSqlText(.BukaCd) & "' AND ")
                End If
                SQLtxt.AppendLine(" H.KAISYA_CD = '" & ToSqlText(gstrKaiCd) & "' ")
            End With

            SQLtxt.AppendLine("GROUP BY DEN_YMD ")
            SQLtxt.AppendLine("ORDER BY H.DEN_YMD ASC ")

            ' Fills a table named HaitKensu in PO_ds. A negative result from ExecuteAdapter is
            ' reported as a load failure.
            If gcnnMain.ExecuteAdapter(SQLtxt.ToString(), PO_ds, "HaitKensu") < 0 Then
                PO_ErrMsg = "日別・配送区分別件数の読み込みに失敗しました"
                Exit Function
            End If
            GetData_HaitKensu = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' データ取得(配送金額)
    ''' </summary>
    ''' <param name="PO_ds"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Private Function GetData_HaitKin(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim SQLtxt As New StringBuilder

        GetData_HaitKin = -255
        Try
            PO_ErrMsg = ""
            SQLtxt.Length = 0
            SQLtxt.AppendLine("SELECT ")
            SQLtxt.AppendLine(" H.DEN_YMD, ")
            SQLtxt.AppendLine(" SUM(CASE WHEN H.HAIT_KBN = '1000' THEN (B.ZEIOFF + B.IKKATUZEI) ELSE 0 END) AS TENTO_KIN, ")
            SQLtxt.AppendLine(" SUM(CASE WHEN H.HAIT_KBN = '2000' THEN (B.ZEIOFF + B.IKKATUZEI) ELSE 0 END) AS UNSOU_KIN ")
            SQLtxt.AppendLine("FROM ")
            SQLtxt.AppendLine(" D11_URI_HD AS H ")
            SQLtxt.AppendLine(" INNER JOIN D12_URI_BD AS B ON ")
            ' The company code is checked on the body as well as the header, so only lines of the
            ' same company are joined to a DATA_NO.
            SQLtxt.AppendLine(" B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & ToSqlText(gstrKaiCd) & "' ")
            SQLtxt.AppendLine(" WHERE ")
            SQLtxt.AppendLine(" H.KEIJO_FL = " & CInt(FKDef.genmKeijoFl.Sumi) & " AND ")

            With m_Joken
                If .DenYmFr <> "" Then
                    SQLtxt.AppendLine(" H.DEN_YMD >= '" & ToSqlText(.DenYmFr) & "01" & "' AND ")
                End If
                If .DenYmTo <> "" Then
                    SQLtxt.AppendLine(" H.DEN_YMD <= '" & ToSqlText(.DenYmTo) & "99" & "' AND ")
                End If
                If .JigyouCd <> "" Then
                    SQLtxt.AppendLine(" H.JIGYOU_CD = '" & ToSqlText(.JigyouCd) & "' AND ")
                End If
                If .BukaCd <> "" Then
                    SQLtxt.AppendLine(" H.BUKA_CD = '" & ToSqlText(.BukaCd) & "' AND ")
                End If
                SQLtxt.AppendLine(" H.KAISYA_CD = '" & ToSqlText(gstrKaiCd) & "' ")
            End With

            SQLtxt.AppendLine("GROUP BY DEN_YMD ")
            SQLtxt.AppendLine("ORDER BY H.DEN_YMD ASC ")

            ' Fills the HaitKin table in PO_ds.
            If gcnnMain.ExecuteAdapter(SQLtxt.ToString(), PO_ds, "HaitKin") < 0 Then
                PO_ErrMsg = "日別・配送区分別件数の読み込みに失敗しました"
                Exit Function
            End If
            GetData_HaitKin = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' Maps each month of the period to the settlement date and TUKI_YSN_n column that hold its
    ''' budget, using the sales-year rows from FK01_GetHanbInfoAll. Both ends use day 01, so only
    ''' the months matter. Returns 0 on success and -255 otherwise.
    ''' </summary>
    Private Function MakeYosanInfo(ByRef PO_ErrMsg As String) As Integer
        MakeYosanInfo = -255
        Try
            PO_ErrMsg = ""

            Dim fromDate As Date = Com06_ToDate(m_Joken.DenYmFr & "01", DATESTR_TYPE.YMD)
            Dim toDate As Date = Com06_ToDate(m_Joken.DenYmTo & "01", DATESTR_TYPE.YMD)

            ' DateDiff counts month boundaries, so 202304 to 202306 gives 2 and the loop from 0 to
            ' 2 visits April, May and June. An end before the start gives a negative count and no
            ' months.
            Dim yoteiCount As Integer = CInt(DateDiff(DateInterval.Month, fromDate, toDate))

            Dim hanbDTS As New DataSet
            If FK01_GetHanbInfoAll(hanbDTS, PO_ErrMsg) < 0 Then
                Exit Function
            End If
            ' Only the first table of the returned set is read below.
            If hanbDTS.Tables.Count = 0 Then
                PO_ErrMsg = "販売年度情報がありません"
                Exit Function
            End If
            Dim hanbayoTB As DataTable = hanbDTS.Tables(0)

            Dim ymd As Date = fromDate
            Dim kessanYmd As String = ""
            m_kessanArr.Clear()
            m_yosanMonArr.Clear()
            m_yosanFieldArr.Clear()

            For cnt As Integer = 0 To yoteiCount
                ' The settlement date is computed from each month's first day and compared as a
                ' string with each row's SETL_YMD.
                If FK01_CalcKessanYmd(ymd.ToString("yyyyMM", DateTimeFormatInfo.InvariantInfo) & "01", kessanYmd) < 0 Then
                    PO_ErrMsg = "決算年月日の算出に失敗しました"
                    Exit Function
                End If

                For i As Integer = 0 To hanbayoTB.Rows.Count - 1
                    ' Only months whose computed settlement date equals a row's SETL_YMD get a
                    ' budget field. Months with no such row, or with no matching slot, add
                    ' nothing to any of the three lists.
                    If kessanYmd = hanbayoTB.Rows(i)("SETL_YMD").ToString() Then
                        Dim yosanMon As String = ymd.ToString("yyyyMM", DateTimeFormatInfo.InvariantInfo)
                        ' The first slot whose first six characters equal the month picks the
                        ' column. If slot 3 holds a June 2023 date, June's budget is read from
                        ' TUKI_YSN_3. A value shorter than six characters throws, and the catch
                        ' turns that into -255.
                        If yosanMon = hanbayoTB.Rows(i)("MON_SIMYMD_1").ToString().Substring(0, 6) Then
                            m_yosanFieldArr.Add("TUKI_YSN_1")
                        ElseIf yosanMon = hanbayoTB.Rows(i)("MON_SIMYMD_2").ToString().Substring(0, 6) Then
                            m_yosanFieldArr.Add("TUKI_YSN_2")
                        ElseIf yosanMon = hanbayoTB.Rows(i)("MON_SIMYMD_3").ToString().Substring(0, 6) Then
                            m_yosanFieldArr.Add("TUKI_YSN_3")
                        ElseIf yosanMon = hanbayoTB.Rows(i)("MON_SIMYMD_4").ToString().Substring(0, 6) Then
                            m_yosanFieldArr.Add("TUKI_YSN_4")
                        ElseIf yosanMon = hanbayoTB.Rows(i)("MON_SIMYMD_5").ToString().Substring(0, 6) Then
                            m_yosanFieldArr.Add("TUKI_YSN_5")
                        ElseIf yosanMon = hanbayoTB.Rows(i)("MON_SIMYMD_6").ToString().Substring(0, 6) Then
                            m_yosanFieldArr.Add("TUKI_YSN_6")
                        ElseIf yosanMon = hanbayoTB.Rows(i)("MON_SIMYMD_7").ToString().Substring(0, 6) Then
                            m_yosanFieldArr.Add("TUKI_YSN_7")
                        ElseIf yosanMon = hanbayoTB.Rows(i)("MON_SIMYMD_8").ToString().Substring(0, 6) Then
                            m_yosanFieldArr.Add("TUKI_YSN_8")
                        ElseIf yosanMon = hanbayoTB.Rows(i)("MON_SIMYMD_9").ToString().Substring(0, 6) Then
                            m_yosanFieldArr.Add("TUKI_YSN_9")
                        ElseIf yosanMon = hanbayoTB.Rows(i)("MON_SIMYMD_10").ToString().Substring(0, 6) Then
                            m_yosanFieldArr.Add("TUKI_YSN_10")
                        ElseIf yosanMon = hanbayoTB.Rows(i)("MON_SIMYMD_11").ToString().Substring(0, 6) Then
                            m_yosanFieldArr.Add("TUKI_YSN_11")
                        ElseIf yosanMon = hanbayoTB.Rows(i)("MON_SIMYMD_12").ToString().Substring(0, 6) Then
                            m_yosanFieldArr.Add("TUKI_YSN_12")
                        End If
                        ' The field list grows longer than the month list only when a field was
                        ' just added. The date and month are appended only then, so all three
                        ' lists stay equal in length and aligned by index.
                        If m_yosanFieldArr.Count > m_yosanMonArr.Count Then
                            m_kessanArr.Add(kessanYmd)
                            m_yosanMonArr.Add(ymd.ToString("yyyyMM", DateTimeFormatInfo.InvariantInfo))
                        End If
                    End If
                Next

                ' AddMonths keeps day 01, so each pass lands on the next month's first day.
                ymd = ymd.AddMonths(1)
            Next

            MakeYosanInfo = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' データ取得(担当者予算)
    ''' </summary>
    ''' <param name="PO_ds"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Private Function GetData_Yosan(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim SQLtxt As New StringBuilder
        Dim ds As New DataSet

        GetData_Yosan = -255
        Try
            PO_ErrMsg = ""
            If MakeYosanInfo(PO_ErrMsg) < 0 Then
                Exit Function
            End If

            ' No month got a budget column, so this returns success without adding a Yosan table.
            If m_yosanFieldArr.Count = 0 Then
                GetData_Yosan = 0
                Exit Function
            End If

            SQLtxt.Length = 0
            For i As Integer = 0 To m_kessanArr.Count - 1
                SQLtxt.AppendLine("SELECT ")
                ' The month is written as a constant column so each result row carries its yyyyMM.
                ' IsNull turns a sum over no rows into 0.
                SQLtxt.AppendLine(" '" & m_yosanMonArr(i) & "' AS MON, ")
                SQLtxt.AppendLine(" IsNull(SUM(" & m_yosanFieldArr(i) & "), 0) AS YOSAN ")
                SQLtxt.AppendLine("FROM ")
                SQLtxt.AppendLine(" M93_TANTO_YOSAN AS YO ")
                SQLtxt.AppendLine(" INNER JOIN M29_TANTO AS TN ON ")
                SQLtxt.AppendLine(" TN.TAN_CD = YO.TAN_CD AND TN.KAISYA_CD = '" & ToSqlText(gstrKaiCd) & "' ")
                SQLtxt.AppendLine(" INNER JOIN M28_BUKA AS BK ON ")
                SQLtxt.AppendLine(" BK.BUKA_CD = TN.BUKA_CD AND BK.KAISYA_CD = '" & ToSqlText(gstrKaiCd) & "' ")
                SQLtxt.AppendLine("WHERE")
                ' URI_ARA_FL = 0 and the settlement date select the budget rows. The division and
                ' section filters apply through the staff and section masters, not the sales
                ' headers.
                SQLtxt.AppendLine(" YO.URI_ARA_FL = 0 AND ")
                SQLtxt.AppendLine(" YO.SETL_YMD = '" & m_kessanArr(i) & "' AND ")

                With m_Joken
                    If .JigyouCd <> "" Then
                        SQLtxt.AppendLine(" BK.JIGYOU_CD = '" & ToSqlText(.JigyouCd) & "' AND ")
                    End If
                    If .BukaCd <> "" Then
                        SQLtxt.AppendLine(" TN.BUKA_CD = '" & ToSqlText(.BukaCd) & "' AND ")
                    End If
                    SQLtxt.AppendLine(" YO.KAISYA_CD = '" & ToSqlText(gstrKaiCd) & "' ")
                End With

                ' Results go into the local ds and are read back below from ds.Tables. A failure
                ' names the month in the message.
                If gcnnMain.ExecuteAdapter(SQLtxt.ToString(), ds, "") < 0 Then
                    PO_ErrMsg = "担当者予算の読み込みに失敗しました" & "(" & m_yosanMonArr(i) & ")"
                    Exit Function
                End If
            Next

            ' Clone copies only the columns of the first result, giving an empty MON/YOSAN table.
            ' Row 0 of each result table is then imported. An aggregate SELECT without GROUP BY
            ' returns one row, so each table gives its total, and the Rows.Count check skips empty
            ' tables.
            Dim newYosanTB As DataTable = ds.Tables(0).Clone
            newYosanTB.TableName = "Yosan"
            For i As Integer = 0 To ds.Tables.Count - 1
                If ds.Tables(i).Rows.Count > 0 Then
                    newYosanTB.ImportRow(ds.Tables(i).Rows(0))
                End If
            Next

            '---------------------------------------------------------------------------------
            'データセットにテーブルオブジェクトを格納
            '---------------------------------------------------------------------------------
            PO_ds.Tables.Add(newYosanTB)

            GetData_Yosan = 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' データ取得(レンタル金額)
    ''' </summary>
    ''' <param name="PO_ds"></param>
    ''' <returns></returns>
    Private Function GetData_RentKin(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim SQLtxt As New StringBuilder

        GetData_RentKin = -255
        Try
            PO_ErrMsg = ""
            SQLtxt.Length = 0
            SQLtxt.AppendLine("SELECT ")
            SQLtxt.AppendLine(" H.DEN_YMD, ")
            SQLtxt.AppendLine(" SUM(CASE WHEN B.SIRSK_CD = '' THEN B.ZEIOFF ELSE 0 END) AS RENTAL_KIN, ")
            SQLtxt.AppendLine(" SUM(CASE WHEN B.SIRSK_CD <>'' THEN B.ZEIOFF ELSE 0 END) AS W_RENTAL_KIN ")
            SQLtxt.AppendLine("FROM ")
            SQLtxt.AppendLine(" D11_URI_HD AS H ")
            SQLtxt.AppendLine(" INNER JOIN D12_URI_BD AS B ON ")
            SQLtxt.AppendLine(" B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & ToSqlText(gstrKaiCd) & "' ")
            ' Left joins keep lines with no product or kind row. For such a line the missing side
            ' compares as unknown in the OR below, so the line stays only if the other side
            ' matches.
            SQLtxt.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
            SQLtxt.AppendLine(" HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & ToSqlText(gstrKaiCd) & "' ")
            SQLtxt.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            SQLtxt.AppendLine("  B.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & ToSqlText(gstrKaiCd) & "' ")
            SQLtxt.AppendLine(" WHERE")
            SQLtxt.AppendLine(" H.KEIJO_FL = " & CInt(FKDef.genmKeijoFl.Sumi) & " AND ")
            SQLtxt.AppendLine(" (HNS.HIN_SYU_BNR = " & CInt(FKDef.genmHinSyuBnr.Rent_Ikkatu) & " OR ")
            SQLtxt.AppendLine(" HN.HAN_BNR_FL = " & CInt(FKDef.genmHanBnrFl.Rental) & ") AND ")

            With m_Joken
                If .DenYmFr <> "" Then
                    SQLtxt.AppendLine(" H.DEN_YMD >= '" & ToSqlText(.DenYmFr) & "01" & "' AND ")
                End If
                If .DenYmTo <> "" Then
                    SQLtxt.AppendLine(" H.DEN_YMD <= '" & ToSqlText(.DenYmTo) & "99" & "' AND ")
                End If
                If .JigyouCd <> "" Then
                    SQLtxt.AppendLine(" H.JIGYOU_CD = '" & ToSqlText(.JigyouCd) & "' AND ")
                End If
                If .BukaCd <> "" Then
                    SQLtxt.AppendLine(" H.BUKA_CD = '" & ToSqlText(.BukaCd) & "' AND ")
                End If

                SQLtxt.AppendLine(" H.KAISYA_CD = '" & ToSqlText(gstrKaiCd) & "' ")
            End With

            SQLtxt.AppendLine("GROUP BY DEN_YMD ")
            SQLtxt.AppendLine("ORDER BY H.DEN_YMD ASC ")

            ' Fills the Rental table in PO_ds.
            If gcnnMain.ExecuteAdapter(SQLtxt.ToString(), PO_ds, "Rental") < 0 Then
                PO_ErrMsg = "レンタル金額の読み込みに失敗しました"
                Exit Function
            End If

            GetData_RentKin = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' データ取得(レンタルを除く金額)
    ''' </summary>
    ''' <param name="PO_ds"></param>
    ''' <returns></returns>
    Private Function GetData_NotRentKin(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim SQLtxt As New StringBuilder

        GetData_NotRentKin = -255
        Try
            PO_ErrMsg = ""
            SQLtxt.Length = 0
            SQLtxt.AppendLine("SELECT ")
            SQLtxt.AppendLine(" H.DEN_YMD, ")
            SQLtxt.AppendLine(" IsNull(SUM(CASE HN.HAN_BNR_FL WHEN " & CInt(FKDef.genmHanBnrFl.Hanbai) & " THEN B.ZEIOFF ELSE 0 END), 0) AS HANBAI_KIN, ")
            SQLtxt.AppendLine(" IsNull(SUM(CASE HN.HAN_BNR_FL WHEN " & CInt(FKDef.genmHanBnrFl.Syuri) & " THEN B.ZEIOFF ELSE 0 END), 0) AS SYURI_KIN, ")
            SQLtxt.AppendLine(" IsNull(SUM(CASE HN.HAN_BNR_FL WHEN " & CInt(FKDef.genmHanBnrFl.Setuei) & " THEN B.ZEIOFF ELSE 0 END), 0) AS SETUEI_KIN, ")
            SQLtxt.AppendLine(" IsNull(SUM(CASE HN.HAN_BNR_FL WHEN " & CInt(FKDef.genmHanBnrFl.Untin) & " THEN B.ZEIOFF ELSE 0 END), 0) AS UNTIN_KIN ")
            SQLtxt.AppendLine("FROM ")
            SQLtxt.AppendLine(" D11_URI_HD AS H ")
            SQLtxt.AppendLine(" INNER JOIN D12_URI_BD AS B ON ")
            SQLtxt.AppendLine(" B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & ToSqlText(gstrKaiCd) & "' ")
            ' An inner join here, unlike the rental query, so lines without a product master row
            ' are left out.
            SQLtxt.AppendLine(" INNER JOIN M52_HIN AS HN ON ")
            SQLtxt.AppendLine(" HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & ToSqlText(gstrKaiCd) & "' ")
            SQLtxt.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            SQLtxt.AppendLine("  B.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & ToSqlText(gstrKaiCd) & "' ")
            SQLtxt.AppendLine(" WHERE")
            SQLtxt.AppendLine(" H.KEIJO_FL = " & CInt(FKDef.genmKeijoFl.Sumi) & " AND ")
            ' A line with no kind row has a NULL classification. IS NULL keeps it, because the <>
            ' test alone would be unknown and drop it.
            SQLtxt.AppendLine(" (HNS.HIN_SYU_BNR IS NULL OR HNS.HIN_SYU_BNR <> " & CInt(FKDef.genmHinSyuBnr.Rent_Ikkatu) & ") AND ")
            SQLtxt.AppendLine(" HN.HAN_BNR_FL <> " & CInt(FKDef.genmHanBnrFl.Rental) & " AND ")

            With m_Joken
                If .DenYmFr <> "" Then
                    SQLtxt.AppendLine(" H.DEN_YMD >= '" & ToSqlText(.DenYmFr) & "01" & "' AND ")
                End If
                If .DenYmTo <> "" Then
                    SQLtxt.AppendLine(" H.DEN_YMD <= '" & ToSqlText(.DenYmTo) & "99" & "' AND ")
                End If
                If .JigyouCd <> "" Then
                    SQLtxt.AppendLine(" H.JIGYOU_CD = '" & ToSqlText(.JigyouCd) & "' AND ")
                End If
                If .BukaCd <> "" Then
                    SQLtxt.AppendLine(" H.BUKA_CD = '" & ToSqlText(.BukaCd) & "' AND ")
                End If

                SQLtxt.AppendLine(" H.KAISYA_CD = '" & ToSqlText(gstrKaiCd) & "' ")
            End With

            SQLtxt.AppendLine("GROUP BY DEN_YMD ")
            SQLtxt.AppendLine("ORDER BY H.DEN_YMD ASC ")

            ' Fills the NotRental table in PO_ds.
            If gcnnMain.ExecuteAdapter(SQLtxt.ToString(), PO_ds, "NotRental") < 0 Then
                PO_ErrMsg = "レンタルを除く金額の読み込みに失敗しました"
                Exit Function
            End If

            GetData_NotRentKin = 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try
    End Function

    ''' <summary>
    ''' データ取得(消費税額)
    ''' </summary>
    ''' <param name="PO_ds"></param>
    ''' <returns></returns>
    Private Function GetData_Zei(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim SQLtxt As New StringBuilder

        GetData_Zei = -255
        Try
            PO_ErrMsg = ""
            SQLtxt.Length = 0
            SQLtxt.AppendLine("SELECT ")
            SQLtxt.AppendLine(" H.DEN_YMD, ")
            SQLtxt.AppendLine(" SUM(B.IKKATUZEI) AS IKKATUZEI ")
            SQLtxt.AppendLine("FROM ")
            SQLtxt.AppendLine(" D11_URI_HD AS H ")
            SQLtxt.AppendLine(" INNER JOIN D12_URI_BD AS B ON ")
            SQLtxt.AppendLine(" B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & ToSqlText(gstrKaiCd) & "' ")
            SQLtxt.AppendLine(" WHERE")
            SQLtxt.AppendLine(" H.KEIJO_FL = " & CInt(FKDef.genmKeijoFl.Sumi) & " AND ")

            With m_Joken
                If .DenYmFr <> "" Then
                    SQLtxt.AppendLine(" H.DEN_YMD >= '" & ToSqlText(.DenYmFr) & "01" & "' AND ")
                End If
                If .DenYmTo <> "" Then
                    SQLtxt.AppendLine(" H.DEN_YMD <= '" & ToSqlText(.DenYmTo) & "99" & "' AND ")
                End If
                If .JigyouCd <> "" Then
                    SQLtxt.AppendLine(" H.JIGYOU_CD = '" & ToSqlText(.JigyouCd) & "' AND ")
                End If
                If .BukaCd <> "" Then
                    SQLtxt.AppendLine(" H.BUKA_CD = '" & ToSqlText(.BukaCd) & "' AND ")
                End If

                ' Leaves out headers whose DEN_NO equals this fixed number. The number is
                ' concatenated as text inside quotes.
                SQLtxt.AppendLine(" H.DEN_NO <> '" & 999999999 & "' AND ")
                SQLtxt.AppendLine(" H.KAISYA_CD = '" & ToSqlText(gstrKaiCd) & "' ")
            End With

            SQLtxt.AppendLine("GROUP BY DEN_YMD ")
            SQLtxt.AppendLine("ORDER BY H.DEN_YMD ASC ")

            If gcnnMain.ExecuteAdapter(SQLtxt.ToString(), PO_ds, "Zei") < 0 Then
                PO_ErrMsg = "消費税額の読み込みに失敗しました"
                Exit Function
            End If

            GetData_Zei = 0
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try
    End Function

End Module
