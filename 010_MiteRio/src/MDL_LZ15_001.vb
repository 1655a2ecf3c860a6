' Loads the data for a listing of rental, non-rental and repair records into the shared DataSet
' m_ds. Each Read_ function builds SQL text and passes it to gcnnMain.ExecuteAdapter, with one
' target table name per query. GetData is the entry point: it clears m_ds, runs the Read_
' functions in a fixed order, and stops at the first one that returns a negative value. It then
' takes the named tables from its PO_ds argument and stores them in the module DataTable fields.
' Every query is limited to company gstrKaiCd and, when m_Joken.HinCd is set, to that one product
' code; each function returns 0 on success, or -255 with text in PO_ErrMsg.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Editors
Imports VBReport
Imports FarPoint.Win.Spread

Module MDL_LZ15_001

    ''' <summary>
    ''' The same instance is reused by every call and every Read_ function, so GetData empties it
    ''' before a new round of reads.
    ''' </summary>
    Public m_ds As New DataSet
    ''' <summary>
    ''' Filled by GetData from the table named main, whose rows come from the rental, non-rental and
    ''' repair queries and are told apart by DATA_TYPE.
    ''' </summary>
    Public m_dtMain As DataTable
    Public m_dtUri As DataTable
    ''' <summary>
    ''' One row per rental line, or per line and return date, carrying the START_DAY and END_DAY
    ''' bounds built in Read_Rental_KadoNissu.
    ''' </summary>
    Public m_dtKadoNissu As DataTable
    ''' <summary>
    ''' This field and m_dtKadoRui are reassigned only when m_Joken.cCalKado is 1; otherwise they
    ''' keep whatever they held before the call.
    ''' </summary>
    Public m_dtKadoKaishi As DataTable
    Public m_dtKadoRui As DataTable
    Public m_dtZan As DataTable
    Public m_dtKado As DataTable
    ''' <summary>
    ''' Read by Read_Rental_KadoNissu as the period end inside its SQL but never assigned in this
    ''' module, so it must be set before GetData runs.
    ''' </summary>
    Public m_strKikanTo As String

    ''' <summary>
    ''' These values must match the DATA_TYPE literals written into Read_Rental, Read_NotRental and
    ''' ReadSyr; as text they also sort in the order 0R, 1H, 2S.
    ''' </summary>
    Public Const C_DATA_TYPE_REN As String = "0R"
    Public Const C_DATA_TYPE_HAN As String = "1H"
    Public Const C_DATA_TYPE_SYU As String = "2S"

    '---------------------------------------------------------------------------------------
    ' プロシージャ : GetData
    ' 機能        :
    ' 返り値      :
    ' 機能説明    :
    ' 備考        :
    '---------------------------------------------------------------------------------------
    Public Function GetData(ByRef PO_ds As System.Data.DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New System.Text.StringBuilder
        ' Stays -255 whenever a step leaves through Exit Try or an exception, so only a full run
        ' reaches the 0 below.
        GetData = -255

        Try
            PO_ErrMsg = ""
            ' The reads below run in order and each checks the return value of the one before it;
            ' the first negative result exits with that function's PO_ErrMsg unchanged. The two
            ' accumulation reads run only when cCalKado is 1.
            m_ds.Tables.Clear()

            '----------------------------------------------------
            ' レンタル売上明細 + 修理データ 取得
            '----------------------------------------------------
            If Read_Rental(PO_ErrMsg) < 0 Then Exit Try

            '----------------------------------------------------
            ' レンタル以外の売上明細 取得
            '----------------------------------------------------
            If Read_NotRental(PO_ErrMsg) < 0 Then Exit Try

            '----------------------------------------------------
            ' 修理 取得
            '----------------------------------------------------
            If ReadSyr(PO_ErrMsg) < 0 Then Exit Try

            '----------------------------------------------------
            ' レンタル売上明細 取得
            '----------------------------------------------------
            If Read_Rental_UriMeisai(PO_ErrMsg) < 0 Then Exit Try

            '----------------------------------------------------
            ' レンタル稼働日数 取得
            '----------------------------------------------------
            If Read_Rental_KadoNissu(PO_ErrMsg) < 0 Then Exit Try

            '（　稼働累計　）
            If m_Joken.cCalKado = 1 Then

                '----------------------------------------------------
                ' レンタル稼働開始数量 取得
                '----------------------------------------------------
                If Read_Rental_KadoKaishi(PO_ErrMsg) < 0 Then Exit Try

                '----------------------------------------------------
                ' レンタル稼働累計数量 取得
                '----------------------------------------------------
                If Read_Rental_KadoRui(PO_ErrMsg) < 0 Then Exit Try
            End If

            ' Tables are looked up by name in PO_ds, and a missing table is replaced by a new
            ' empty DataTable, so later code never gets Nothing for main, urimeisai or
            ' uriKadoNissu.
            If PO_ds.Tables("main") IsNot Nothing Then
                m_dtMain = PO_ds.Tables("main")
            Else
                m_dtMain = New DataTable
            End If

            If PO_ds.Tables("urimeisai") IsNot Nothing Then
                m_dtUri = PO_ds.Tables("urimeisai")
            Else
                m_dtUri = New DataTable
            End If

            If PO_ds.Tables("uriKadoNissu") IsNot Nothing Then
                m_dtKadoNissu = PO_ds.Tables("uriKadoNissu")
            Else
                m_dtKadoNissu = New DataTable
            End If

            ' Skipped when accumulation is off, which leaves m_dtKadoKaishi and m_dtKadoRui as
            ' they were.
            If m_Joken.cCalKado = 1 Then
                If PO_ds.Tables("uriKadoKaishi") IsNot Nothing Then
                    m_dtKadoKaishi = PO_ds.Tables("uriKadoKaishi")
                Else
                    m_dtKadoKaishi = New DataTable
                End If

                If PO_ds.Tables("uriKadoRui") IsNot Nothing Then
                    m_dtKadoRui = PO_ds.Tables("uriKadoRui")
                Else
                    m_dtKadoRui = New DataTable
                End If
            End If

            GetData = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the running method, so the message ends with this
            ' module's type name and GetData.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try

    End Function

#Region "○ case 1 : レンタル品 売上明細KEY情報の取得（売上明細数量分のレコード）"

    ''' <summary>
    ''' Holds the filter used by every query. An empty HinCd means all products, and a cCalKado
    ''' value other than 1 makes GetData skip the accumulation reads; Initialize resets every field
    ''' to that unfiltered, off state.
    ''' </summary>
    Public Structure Joken
        Public HinCd As String               '商品コード
        Public KikanFr As String             '期間　開始日付
        Public KikanTo As String             '　　　終了日付
        Public cCalKado As Integer           '稼働累計区分 0:OFF 1:ON 
        Public Sub Initialize()
            HinCd = ""
            KikanFr = ""
            KikanTo = ""
            cCalKado = 0
        End Sub
    End Structure

    '***************************************************/
    '/*　　BODYデータ取得 					            */
    '***************************************************/
    Public Function Read_Rental(ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New System.Text.StringBuilder
        Read_Rental = -255

        Try
            PO_ErrMsg = ""
            strSQL.Length = 0

            ' Read_NotRental and ReadSyr select the same column names in the same order as this
            ' query, so all three results fit one main table. A change to one column list needs
            ' the same change in the other two.
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" '0R' AS DATA_TYPE, ")   'データ種別  'レンタル
            strSQL.AppendLine(" B.DATA_NO AS DATA_NO, ")
            strSQL.AppendLine(" B.MEI_SEQ AS MEI_SEQ, ")
            strSQL.AppendLine(" H.DEN_NO AS DEN_NO, ")
            strSQL.AppendLine(" B.JDATA_NO AS JDATA_NO, ")
            strSQL.AppendLine(" B.JMEI_SEQ AS JMEI_SEQ, ")
            strSQL.AppendLine(" B.JYU_NO AS JYU_NO, ")
            strSQL.AppendLine(" B.HIN_CD AS HIN_CD, ")
            strSQL.AppendLine(" HN.HIN_RM AS HIN_RM, ")
            strSQL.AppendLine(" TK.TOKSK_RM AS SAKI_NM, ")
            strSQL.AppendLine(" HN.HIN_SYU_CD AS HIN_SYU_CD, ")
            strSQL.AppendLine(" IsNull(HNS.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            strSQL.AppendLine(" H.HAIT_YMD AS HAIT_YMD, ")
            ' A line with no return rows gets an empty return date and a returned quantity of 0
            ' from the left joins, never NULL.
            strSQL.AppendLine(" IsNull(HENK_MAXYMD.HENK_YMD, '') AS HENK_YMD, ")
            strSQL.AppendLine(" IsNull(HENK_SUMSUR.HENK_SUR, 0) AS HENK_SUR, ")
            strSQL.AppendLine(" B.TANKA AS TANKA, ")
            ' Rental rows carry no amount here, unlike Read_NotRental, which passes B.KIN.
            strSQL.AppendLine(" 0 AS KIN, ")
            strSQL.AppendLine(" B.SUR AS SUR, ")
            strSQL.AppendLine(" B.SOUKO_CD AS SOUKO_CD, ")
            strSQL.AppendLine(" 0 AS SYR_KIN, ")
            strSQL.AppendLine(" H.NOUNYU_NM1 ")
            strSQL.AppendLine(" FROM ")

            ' The inner joins drop any sales line whose product or customer has no master row for
            ' this company.
            strSQL.AppendLine(" D11_URI_HD AS H ")
            strSQL.AppendLine(" INNER JOIN D12_URI_BD AS B ON " & _
                                    " B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" INNER JOIN M52_HIN AS HN ON  ")
            strSQL.AppendLine(" HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")
            strSQL.AppendLine(" TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' The product kind is found through the product master's HIN_SYU_CD, whereas
            ' Read_NotRental uses the sales line's HIN_SYU_CD.
            strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            strSQL.AppendLine(" HNS.HIN_SYU_CD = HN.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")

            '■■特定期間までに行われた最大の返却日（行に対して）
            strSQL.AppendLine(" /*----------　最終返却日 ここから　----------*/ ")
            ' Grouped by DATA_NO and MEI_SEQ only, so each sales line gets one row with its latest
            ' return date, and the outer left join cannot duplicate lines.
            strSQL.AppendLine(" LEFT JOIN ( SELECT ")
            strSQL.AppendLine(" UB1.DATA_NO, UB1.MEI_SEQ, ")
            strSQL.AppendLine(" MAX(HENK1.HENK_YMD) AS HENK_YMD ")
            strSQL.AppendLine(" FROM ")
            strSQL.AppendLine(" D13_URI_HENKYAK AS HENK1 ")
            strSQL.AppendLine(" INNER JOIN D12_URI_BD AS UB1 ON ")
            strSQL.AppendLine(" UB1.DATA_NO = HENK1.DATA_NO AND UB1.MEI_SEQ = HENK1.MEI_SEQ AND UB1.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" WHERE ")
            ' The product filter is repeated inside the subquery to narrow the grouping. Its
            ' trailing AND is closed by the company condition that always follows.
            If m_Joken.HinCd <> "" Then
                strSQL.AppendLine(" UB1.HIN_CD = '" & Replace(m_Joken.HinCd, "'", "''") & "' AND")
            End If
            strSQL.AppendLine(" HENK1.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" GROUP BY UB1.DATA_NO, UB1.MEI_SEQ ")
            strSQL.AppendLine(" ) AS HENK_MAXYMD ON ")
            strSQL.AppendLine(" HENK_MAXYMD.DATA_NO = B.DATA_NO AND HENK_MAXYMD.MEI_SEQ = B.MEI_SEQ ")
            strSQL.AppendLine(" /*----------　最終返却日 ここまで　----------*/ ")

            '■■返却数SUM（行に対して）
            strSQL.AppendLine(" /*----------　返却数SUM ここから　----------*/ ")
            ' Same grouping as the latest-date subquery, giving each line the total of all its
            ' returned quantities.
            strSQL.AppendLine(" LEFT JOIN ( SELECT ")
            strSQL.AppendLine(" UB2.DATA_NO, UB2.MEI_SEQ, ")
            strSQL.AppendLine(" SUM(HENK2.HENK_SUR) AS HENK_SUR ")
            strSQL.AppendLine(" FROM ")
            strSQL.AppendLine(" D13_URI_HENKYAK AS HENK2 ")
            strSQL.AppendLine(" INNER JOIN D12_URI_BD AS UB2 ON ")
            strSQL.AppendLine(" UB2.DATA_NO = HENK2.DATA_NO AND UB2.MEI_SEQ = HENK2.MEI_SEQ AND UB2.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" WHERE ")
            If m_Joken.HinCd <> "" Then
                strSQL.AppendLine(" UB2.HIN_CD = '" & Replace(m_Joken.HinCd, "'", "''") & "' AND")
            End If
            strSQL.AppendLine(" HENK2.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" GROUP BY UB2.DATA_NO, UB2.MEI_SEQ ")
            strSQL.AppendLine(" ) AS HENK_SUMSUR ON ")
            strSQL.AppendLine(" HENK_SUMSUR.DATA_NO = B.DATA_NO AND HENK_SUMSUR.MEI_SEQ = B.MEI_SEQ ")
            strSQL.AppendLine(" /*----------　返却数SUM ここまで　----------*/ ")

            strSQL.AppendLine(" WHERE ")

            '修理品以外
            strSQL.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & FKDef.genmHinSyuBnr.Hanbai & ") = " & FKDef.genmHinSyuBnr.Rent_Ikkatu & " AND ")

            If m_Joken.HinCd <> "" Then
                ' Single quotes in the product code are doubled so that the code stays one SQL
                ' string literal.
                strSQL.AppendLine(" B.HIN_CD = '" & Replace(m_Joken.HinCd, "'", "''") & "' AND")
            End If
            strSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' データ取得
            If gcnnMain.ExecuteAdapter(strSQL.ToString, m_ds, "main") < 0 Then
                ' Any negative result from ExecuteAdapter is reported with this fixed message, and
                ' the -255 return stays in place.
                PO_ErrMsg = "出荷データの読み込みに失敗しました（ﾚﾝﾀﾙ）"
                Exit Try
            End If

            Read_Rental = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try

    End Function

#End Region

    '***************************************************/
    '/*　　BODYデータ取得 レンタル以外の売上明細(KEY情報)を取得             */
    '***************************************************/
    Public Function Read_NotRental(ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New System.Text.StringBuilder
        Read_NotRental = -255

        Try
            PO_ErrMsg = ""
            strSQL.Length = 0

            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" '1H' AS DATA_TYPE, ")   'データ種別  'レンタル以外
            strSQL.AppendLine(" H.DATA_NO AS DATA_NO, ")
            strSQL.AppendLine(" B.MEI_SEQ AS MEI_SEQ, ")
            strSQL.AppendLine(" H.DEN_NO AS DEN_NO, ")
            strSQL.AppendLine(" B.JDATA_NO AS JDATA_NO, ")
            strSQL.AppendLine(" B.JMEI_SEQ AS JMEI_SEQ, ")
            strSQL.AppendLine(" H.JYU_NO AS JYU_NO, ")
            strSQL.AppendLine(" B.HIN_CD AS HIN_CD, ")
            strSQL.AppendLine(" HN.HIN_RM AS HIN_RM, ")
            strSQL.AppendLine(" TK.TOKSK_RM AS SAKI_NM,")
            strSQL.AppendLine(" HN.HIN_SYU_CD AS HIN_SYU_CD, ")
            strSQL.AppendLine(" IsNull(HNS.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            strSQL.AppendLine(" H.HAIT_YMD AS HAIT_YMD, ")
            ' Return date and quantity are constants here, so these rows fit the rental column
            ' layout.
            strSQL.AppendLine(" '' AS HENK_YMD, ")          'レンタル以外は返却ない
            strSQL.AppendLine(" 0 AS HENK_SUR, ")
            strSQL.AppendLine(" B.TANKA AS TANKA, ")
            ' Unlike the rental query, the stored line amount is passed through.
            strSQL.AppendLine(" B.KIN AS KIN, ")
            strSQL.AppendLine(" B.SUR, ")
            strSQL.AppendLine(" B.SOUKO_CD AS SOUKO_CD, ")
            strSQL.AppendLine(" 0 AS SYR_KIN, ")
            strSQL.AppendLine(" H.NOUNYU_NM1 ")

            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D11_URI_HD AS H ")
            strSQL.AppendLine(" INNER JOIN D12_URI_BD AS B ON " & _
                                    " B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" INNER JOIN M52_HIN AS HN ON  ")
            strSQL.AppendLine(" HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")
            strSQL.AppendLine(" TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            ' The product kind comes from the sales line itself, not from the product master as in
            ' Read_Rental.
            strSQL.AppendLine(" HNS.HIN_SYU_CD = B.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSQL.AppendLine("WHERE")

            '***** 修理品以外 *****'

            strSQL.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & FKDef.genmHinSyuBnr.Hanbai & ") <> " & FKDef.genmHinSyuBnr.Rent_Ikkatu & " AND ")


            If m_Joken.HinCd <> "" Then
                strSQL.AppendLine(" B.HIN_CD = '" & Replace(m_Joken.HinCd, "'", "''") & "' AND")
            End If
            strSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' Only this query of the three sorts its rows: by product, ship date, then the line
            ' and order keys.
            strSQL.AppendLine(" ORDER BY B.HIN_CD, H.HAIT_YMD,  B.DATA_NO, B.MEI_SEQ, B.JDATA_NO, B.JMEI_SEQ, B.JYU_NO ")

            ' データ取得
            If gcnnMain.ExecuteAdapter(strSQL.ToString, m_ds, "main") < 0 Then
                PO_ErrMsg = "売上データの読み込みに失敗しました(ﾚﾝﾀﾙ以外)"
                Exit Try
            End If

            Read_NotRental = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try

    End Function


    '***************************************************/
    '/*修理*/
    '***************************************************/
    Public Function ReadSyr(ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New System.Text.StringBuilder
        ReadSyr = -255

        Try
            PO_ErrMsg = ""
            strSQL.Length = 0

            ' Columns absent from repair records are filled with 0 or empty text so that each row
            ' keeps the shared main layout. MEI_SEQ and the order keys are 0, and JYU_NO and
            ' HIN_SYU_CD are empty.
            strSQL.AppendLine("SELECT")
            strSQL.AppendLine(" '2S' AS DATA_TYPE, ")   'データ種別  '修理
            strSQL.AppendLine(" SR.DATA_NO, ")
            strSQL.AppendLine(" 0 AS MEI_SEQ, ")
            strSQL.AppendLine(" SR.DEN_NO, ")
            strSQL.AppendLine(" 0 AS JDATA_NO, ")
            strSQL.AppendLine(" 0 AS JMEI_SEQ, ")
            strSQL.AppendLine(" '' AS JYU_NO, ")
            strSQL.AppendLine(" SR.HIN_CD, ")
            strSQL.AppendLine(" HN.HIN_RM, ")
            ' The repair destination name takes the place of the customer name in SAKI_NM.
            strSQL.AppendLine(" SR.SYRSK_NM1 AS SAKI_NM, ")
            strSQL.AppendLine(" '' AS HIN_SYU_CD, ")
            ' HIN_SYU_RM carries a status label instead of a product kind name: Syuri and
            ' Maintenance give 修理中, Sumi gives 修理済, and any other state gives empty text.
            strSQL.AppendLine(" CASE WHEN SR.SYURI_STATE = " & FKDef.genmSyuriState.Syuri & " OR SR.SYURI_STATE = " & FKDef.genmSyuriState.Maintenance & " THEN '修理中' ")
            strSQL.AppendLine("      WHEN SR.SYURI_STATE = " & FKDef.genmSyuriState.Sumi & " THEN '修理済' ELSE '' END AS HIN_SYU_RM, ")
            ' The repair start is placed in the ship date column, so repairs line up on the same
            ' date axis as shipments.
            strSQL.AppendLine(" SR.START_YMD AS HAIT_YMD, ")
            ' Only a finished repair (Sumi) gets an end date and a returned quantity equal to SUR,
            ' so it reads like a fully returned rental. An unfinished repair shows no return and 0
            ' returned.
            strSQL.AppendLine(" CASE WHEN SR.SYURI_STATE = " & FKDef.genmSyuriState.Sumi & " THEN SR.END_YMD ELSE '' END AS HENK_YMD, ")
            strSQL.AppendLine(" CASE WHEN SR.SYURI_STATE = " & FKDef.genmSyuriState.Sumi & " THEN SR.SUR ELSE 0 END AS HENK_SUR, ")
            strSQL.AppendLine(" 0 AS TANKA, ")
            strSQL.AppendLine(" 0 AS KIN, ")
            strSQL.AppendLine(" SR.SUR, ")
            strSQL.AppendLine(" SR.SOUKO_CD AS SOUKO_CD, ")
            ' The repair amount goes to SYR_KIN and the repair description to NOUNYU_NM1, while
            ' TANKA and KIN stay 0.
            strSQL.AppendLine(" SR.KIN AS SYR_KIN, ")
            strSQL.AppendLine(" SR.NAIYOU AS NOUNYU_NM1 ")

            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D61_SYURI AS SR ")
            strSQL.AppendLine(" INNER JOIN M52_HIN AS HN ON  ")
            strSQL.AppendLine(" HN.HIN_CD = SR.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSQL.AppendLine("WHERE")
            ' Repairs in state Yoyaku are excluded; every other state is read.
            strSQL.AppendLine(" SR.SYURI_STATE <> " & FKDef.genmSyuriState.Yoyaku & " AND ")

            If m_Joken.HinCd <> "" Then
                strSQL.AppendLine(" SR.HIN_CD = '" & Replace(m_Joken.HinCd, "'", "''") & "' AND")
            End If
            strSQL.AppendLine(" SR.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' データ取得
            If gcnnMain.ExecuteAdapter(strSQL.ToString, m_ds, "main") < 0 Then
                PO_ErrMsg = "修理データの読み込みに失敗しました"
                Exit Try
            End If

            ReadSyr = 0


            '---------------------------------------------------------------------------------------
            ' プロシージャ : Read_Rental_UriMeisai
            ' 機能        : レンタル売上のDKEY・MEI_SEQによる明細情報の取得
            '             :
            ' 返り値      :<Integer>0=正常終了/-1＝エラー/＝排他エラー
            '             : PO_ErrMsg=エラーメッセージ
            ' 機能説明    :
            ' 備考        :
            '---------------------------------------------------------------------------------------
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try

    End Function
    '***************************************************/
    '/*　　BODYデータ取得 レンタル売上のDKEY・MEI_SEQによる明細情報の取得*/
    '***************************************************/
    Public Function Read_Rental_UriMeisai(ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New System.Text.StringBuilder
        Read_Rental_UriMeisai = -255

        Try
            PO_ErrMsg = ""
            strSQL.Length = 0

            ' One row per rental sales line, keyed by DATA_NO and MEI_SEQ, adding the slip date,
            ' line number, quantity and ZEIOFF for lookups from the main rows.
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" B.DATA_NO, ")
            strSQL.AppendLine(" B.MEI_SEQ, ")
            strSQL.AppendLine(" H.DEN_YMD, ")
            strSQL.AppendLine(" B.LINE_NO, ")
            strSQL.AppendLine(" B.SUR, ")
            strSQL.AppendLine(" B.ZEIOFF ")

            strSQL.AppendLine(" FROM ")
            strSQL.AppendLine("  D12_URI_BD AS B ")
            strSQL.AppendLine(" INNER JOIN D11_URI_HD AS H ON  ")
            strSQL.AppendLine(" H.DATA_NO = B.DATA_NO AND H.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' The inner join drops lines whose product has no master row, matching the product
            ' join in Read_Rental.
            strSQL.AppendLine(" INNER JOIN M52_HIN AS HN ON  ")
            strSQL.AppendLine(" HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            strSQL.AppendLine("  B.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" WHERE ")


            '修理品以外
            strSQL.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & FKDef.genmHinSyuBnr.Hanbai & ") = " & FKDef.genmHinSyuBnr.Rent_Ikkatu & " AND ")

            If m_Joken.HinCd <> "" Then
                strSQL.AppendLine(" B.HIN_CD = '" & Replace(m_Joken.HinCd, "'", "''") & "' AND")
            End If
            strSQL.AppendLine(" B.KAISYA_CD = '" & gstrKaiCd & "' ")


            ' データ取得
            If gcnnMain.ExecuteAdapter(strSQL.ToString, m_ds, "uriMeisai") < 0 Then
                PO_ErrMsg = "売上明細データの読み込みに失敗しました"
                Exit Try
            End If

            Read_Rental_UriMeisai = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try

    End Function

    '---------------------------------------------------------------------------------------
    ' プロシージャ : Read_Rental_KadoNissu
    ' 機能        : レンタル稼働日数の取得
    '             :
    ' 返り値      :<Integer>0=正常終了/-1＝エラー/＝排他エラー
    '             : PO_ErrMsg=エラーメッセージ
    ' 機能説明    :
    ' 備考        :
    '---------------------------------------------------------------------------------------
    Public Function Read_Rental_KadoNissu(ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New System.Text.StringBuilder
        Dim strStart_YMD As String
        Read_Rental_KadoNissu = -255

        Try
            PO_ErrMsg = ""

            ' Picks the first day of the working-day window as the later of the period start and
            ' the stock start date. With no stock start, the period start is used. If the stock
            ' start falls after the period end, the window is empty text, which makes every
            ' START_DAY and END_DAY below empty as well.
            If gunyZAIKO_KAISI_YMD = "" Then
                strStart_YMD = m_Joken.KikanFr
            Else
                ' These comparisons are text comparisons, so they order dates correctly only when
                ' both sides share one fixed-width format. For example, with a period from day 10
                ' to day 20, a stock start on day 5 gives day 10, day 15 gives day 15, and day 25
                ' gives empty text.
                If gunyZAIKO_KAISI_YMD < m_Joken.KikanFr Then
                    strStart_YMD = m_Joken.KikanFr
                ElseIf gunyZAIKO_KAISI_YMD <= m_Joken.KikanTo Then
                    strStart_YMD = gunyZAIKO_KAISI_YMD
                Else        '起動直後の対象データなど起動日が指定開始日以降
                    strStart_YMD = ""
                End If
            End If

            strSQL.Length = 0

            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" B.DATA_NO AS DATA_NO, ")
            strSQL.AppendLine(" B.MEI_SEQ AS MEI_SEQ, ")
            ' The chosen window start is embedded as a literal, so every row repeats it as
            ' KIJYUN_DAY.
            strSQL.AppendLine(" '" & strStart_YMD & "' AS KIJYUN_DAY, ")

            '稼働日数計算開始日（文字列='000000'）
            strSQL.AppendLine(" CASE WHEN '" & strStart_YMD & "' = '' THEN '' ")
            ' START_DAY is empty when there is no window or when the line was returned before the
            ' window start. Otherwise it is the window start for lines shipped earlier, or the
            ' ship date for lines shipped by m_strKikanTo; lines shipped after that get empty
            ' text.
            strSQL.AppendLine(" ELSE ")
            strSQL.AppendLine("  (CASE WHEN ISNULL(HENK_SUM.HENK_YMD,'') = '' THEN ")                                 '未返却の場合、PARAM.開始日と比較
            strSQL.AppendLine("      (CASE WHEN H.HAIT_YMD < '" & strStart_YMD & "' THEN '" & strStart_YMD & "' ")
            strSQL.AppendLine("            WHEN H.HAIT_YMD <= '" & m_strKikanTo & "' THEN H.HAIT_YMD ")               '開始日が指定期間内
            strSQL.AppendLine("            ELSE '' END) ")
            strSQL.AppendLine("    ELSE ")                                                                              '返却済みの場合、PARAM.開始日と返却日をチェック
            strSQL.AppendLine("      (CASE WHEN ISNULL(HENK_SUM.HENK_YMD,'') < '" & strStart_YMD & "' THEN '' ")      '全数返却済み（返却日が開始日より前）
            strSQL.AppendLine("            WHEN H.HAIT_YMD < '" & strStart_YMD & "' THEN '" & strStart_YMD & "' ")     '開始日と返却日の間（ただし返却日が開始日以降）
            strSQL.AppendLine("            WHEN H.HAIT_YMD <= '" & m_strKikanTo & "' THEN H.HAIT_YMD ")               '開始日が指定期間と同じか後かつ指定期間内
            strSQL.AppendLine("            ELSE '' END) ")
            strSQL.AppendLine(" END) ")
            strSQL.AppendLine(" END AS START_DAY, ")

            '稼働日数計算終了日（文字列='999999'）
            strSQL.AppendLine(" CASE WHEN '" & strStart_YMD & "' = '' THEN '' ")                                      'PARAM.開始日=空：開始数＝0
            ' END_DAY is m_strKikanTo for unreturned lines shipped by then. For returned lines it
            ' is the return date when that falls inside the window, or m_strKikanTo when the
            ' return comes after the period end. Returns before the window start, and shipments
            ' after m_strKikanTo, give empty text.
            strSQL.AppendLine(" ELSE ")
            strSQL.AppendLine("  (CASE WHEN ISNULL(HENK_SUM.HENK_YMD,'') = '' THEN ")                                 '未返却の場合、PARAM.終了日と比較
            strSQL.AppendLine("      (CASE WHEN H.HAIT_YMD < '" & strStart_YMD & "' THEN  '" & m_strKikanTo & "' ")   '開始日<指定開始日　⇒ 指定終了日（全期間日数）
            strSQL.AppendLine("            WHEN H.HAIT_YMD <= '" & m_strKikanTo & "' THEN '" & m_strKikanTo & "' ")   '開始日が指定期間内（返却されず全期間日数）
            strSQL.AppendLine("            ELSE '' END) ")
            strSQL.AppendLine("    ELSE ")                                                                              '返却済みの場合、PARAM.終了日と返却日をチェック
            strSQL.AppendLine("      (CASE WHEN ISNULL(HENK_SUM.HENK_YMD,'') < '" & strStart_YMD & "' THEN '' ")      '全数返却済み（返却日が開始日より前）
            strSQL.AppendLine("            WHEN ISNULL(HENK_SUM.HENK_YMD,'') <= '" & m_strKikanTo & "' THEN ISNULL(HENK_SUM.HENK_YMD,'') ")      '返却日が指定期間内（返却日まで日数）
            strSQL.AppendLine("            WHEN H.HAIT_YMD <= '" & m_strKikanTo & "' AND ISNULL(HENK_SUM.HENK_YMD,'') > '" & m_strKikanTo & "' THEN'" & m_strKikanTo & "' ")  '返却日が指定期間後（全期間日数）
            strSQL.AppendLine("            ELSE '' END) ")
            strSQL.AppendLine(" END) ")
            strSQL.AppendLine(" END AS END_DAY, ")

            ' For example, with a window from day 10 to day 20, a line shipped on day 5 and
            ' returned on day 15 gives 10 and 15. An unreturned line shipped on day 12 gives 12
            ' and 20, and a line shipped on day 5 and returned on day 8 gives empty text for both.
            strSQL.AppendLine(" B.SUR AS SUR, ")
            strSQL.AppendLine(" ISNULL(HENK_SUM.HENK_SUR,0) AS HENK_SUR ")

            strSQL.AppendLine(" FROM ")
            strSQL.AppendLine("  D12_URI_BD AS B ")
            strSQL.AppendLine(" INNER JOIN D11_URI_HD AS H ON  ")
            strSQL.AppendLine(" H.DATA_NO = B.DATA_NO AND H.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" INNER JOIN M52_HIN AS HN ON  ")
            ' Only products whose ZAIKO_YOUHI is Need are read; lines for any other product are
            ' dropped by this inner join.
            strSQL.AppendLine(" HN.ZAIKO_YOUHI = " & FKDef.genmZaikoYouhi.Need & " AND ")
            strSQL.AppendLine(" HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            strSQL.AppendLine("  B.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")

            '返却数SUM
            strSQL.AppendLine(" /*----------　返却数SUM ここから　----------*/ ")
            ' Unlike the subqueries in Read_Rental, this one groups by return date too. A line
            ' returned on two different dates therefore yields two result rows, each with that
            ' date and the quantity returned on it.
            strSQL.AppendLine(" LEFT JOIN ( SELECT ")
            strSQL.AppendLine(" UB2.DATA_NO, UB2.MEI_SEQ, HENK2.HENK_YMD, ")
            strSQL.AppendLine(" SUM(HENK2.HENK_SUR) AS HENK_SUR ")
            strSQL.AppendLine(" FROM ")
            strSQL.AppendLine(" D13_URI_HENKYAK AS HENK2 ")
            strSQL.AppendLine(" INNER JOIN D12_URI_BD AS UB2 ON ")
            strSQL.AppendLine(" UB2.DATA_NO = HENK2.DATA_NO AND UB2.MEI_SEQ = HENK2.MEI_SEQ AND UB2.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" WHERE ")
            If m_Joken.HinCd <> "" Then
                strSQL.AppendLine(" UB2.HIN_CD = '" & Replace(m_Joken.HinCd, "'", "''") & "' AND")
            End If
            strSQL.AppendLine(" HENK2.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" GROUP BY UB2.DATA_NO, UB2.MEI_SEQ, HENK2.HENK_YMD ")
            strSQL.AppendLine(" ) AS HENK_SUM ON ")
            strSQL.AppendLine(" HENK_SUM.DATA_NO = B.DATA_NO AND HENK_SUM.MEI_SEQ = B.MEI_SEQ ")
            strSQL.AppendLine(" /*----------　返却数SUM ここまで　----------*/ ")

            strSQL.AppendLine(" WHERE ")


            '修理品以外
            strSQL.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & FKDef.genmHinSyuBnr.Hanbai & ") = " & FKDef.genmHinSyuBnr.Rent_Ikkatu & " AND ")

            If m_Joken.HinCd <> "" Then
                strSQL.AppendLine(" B.HIN_CD = '" & Replace(m_Joken.HinCd, "'", "''") & "' AND")
            End If
            strSQL.AppendLine(" B.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' データ取得
            If gcnnMain.ExecuteAdapter(strSQL.ToString, m_ds, "uriKadoNissu") < 0 Then
                PO_ErrMsg = "売上明細データの読み込みに失敗しました"
                Exit Try
            End If

            Read_Rental_KadoNissu = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try

    End Function
    '---------------------------------------------------------------------------------------
    ' プロシージャ : Read_Rental_KadoKaishi
    ' 機能        :
    '             :
    ' 返り値      :<Integer>0=正常終了/-1＝エラー/＝排他エラー
    '             : PO_ErrMsg=エラーメッセージ
    ' 機能説明    : レンタル品（倉庫別）稼働開始数量
    ' 備考        :
    '---------------------------------------------------------------------------------------
    Public Function Read_Rental_KadoKaishi(ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New System.Text.StringBuilder

        Read_Rental_KadoKaishi = -255

        Try
            PO_ErrMsg = ""
            strSQL.Length = 0

            ' Pairs each stock-managed product with each warehouse and gives the starting stock
            ' quantity for that pair, stamped with gunyZAIKO_KAISI_YMD as ST_KAZN_YMD.
            strSQL.AppendLine("SELECT  ")
            strSQL.AppendLine("M52.HIN_CD, ")
            strSQL.AppendLine("ISNULL(M50.SOUKO_CD,'') AS SOUKO_CD, ")
            strSQL.AppendLine("'" & gunyZAIKO_KAISI_YMD & "' AS ST_KAZN_YMD, ")
            strSQL.AppendLine("ISNULL(R31.SUR,0) AS ST_KAZN_SUR ")

            strSQL.AppendLine("FROM M52_HIN AS M52 ")
            ' The warehouse join tests only the company, so every product row is repeated for
            ' every warehouse of the company. If there are no warehouses, the product appears once
            ' with an empty SOUKO_CD, and the R31 join then finds nothing, giving 0.
            strSQL.AppendLine("LEFT JOIN M50_SOUKO AS M50 ON ")
            strSQL.AppendLine("M50.KAISYA_CD = '" & gstrKaiCd & "'  ")
            ' R31 is matched on product, warehouse and company, so each warehouse row of a
            ' product carries its own ST_KAZN_SUR. A product with no matching R31 row gets 0.
            strSQL.AppendLine("LEFT JOIN R31_SOUKO_HIN AS R31 ON ")
            strSQL.AppendLine("M52.HIN_CD = R31.HIN_CD AND M50.SOUKO_CD = R31.SOUKO_CD AND  ")
            ' Only R31 rows with an empty DEN_BNR_CD and DATA_NO 0 count as the starting quantity.
            strSQL.AppendLine("R31.DEN_BNR_CD ='" & "" & "' AND R31.DATA_NO = 0 AND  ")
            strSQL.AppendLine("R31.KAISYA_CD = '" & gstrKaiCd & "'  ")

            strSQL.AppendLine("WHERE  ")
            If m_Joken.HinCd <> "" Then
                strSQL.AppendLine(" M52.HIN_CD = '" & Replace(m_Joken.HinCd, "'", "''") & "' AND")
            End If
            strSQL.AppendLine("M52.ZAIKO_YOUHI = " & FKDef.genmZaikoYouhi.Need & " AND  ")
            strSQL.AppendLine("M52.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSQL.AppendLine("ORDER BY  ")
            ' Sorted by warehouse first, then product, so rows for one warehouse are contiguous.
            strSQL.AppendLine("ISNULL(M50.SOUKO_CD,''),M52.HIN_CD,R31.SUR ")

            ' データ取得
            If gcnnMain.ExecuteAdapter(strSQL.ToString, m_ds, "uriKadoKaishi") < 0 Then
                PO_ErrMsg = "倉庫商品累計データの読み込みに失敗しました"
                Exit Try
            End If

            Read_Rental_KadoKaishi = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try

    End Function

    '---------------------------------------------------------------------------------------
    ' プロシージャ : Read_Rental_KadoRui
    ' 機能        :
    '             :
    ' 返り値      :<Integer>0=正常終了/-1＝エラー/＝排他エラー
    '             : PO_ErrMsg=エラーメッセージ
    ' 機能説明    : 稼働累計　区分＝0：現在
    ' 備考        :
    '---------------------------------------------------------------------------------------
    Public Function Read_Rental_KadoRui(ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New System.Text.StringBuilder

        Read_Rental_KadoRui = -255

        Try
            PO_ErrMsg = ""
            strSQL.Length = 0

            ' Returns the dated R31 quantity rows per product and warehouse as RUI_SUR, for
            ' stock-managed products only.
            strSQL.AppendLine("SELECT ")

            strSQL.AppendLine(" RUI.HIN_CD, ")
            strSQL.AppendLine(" RUI.SOUKO_CD, ")
            strSQL.AppendLine(" RUI.INOUT_YMD, ")
            strSQL.AppendLine(" RUI.SUR AS RUI_SUR ")
            strSQL.AppendLine("FROM")
            strSQL.AppendLine(" R31_SOUKO_HIN AS RUI ")
            ' Although this is a LEFT JOIN, the WHERE test on HN.ZAIKO_YOUHI below discards rows
            ' that have no product master, so it filters like an inner join.
            strSQL.AppendLine(" LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = RUI.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            strSQL.AppendLine(" RUI.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine("WHERE")
            strSQL.AppendLine(" HN.ZAIKO_YOUHI = " & FKDef.genmZaikoYouhi.Need & " AND ")
            If m_Joken.HinCd <> "" Then
                strSQL.AppendLine(" RUI.HIN_CD = '" & Replace(m_Joken.HinCd, "'", "''") & "' AND")
            End If
            ' This keeps kinds other than Rent_Ikkatu, the reverse of the test in the rental
            ' reads, and lines with no kind row pass as Hanbai.
            strSQL.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & FKDef.genmHinSyuBnr.Hanbai & ") <> " & FKDef.genmHinSyuBnr.Rent_Ikkatu & " AND ")
            ' Rows whose DEN_BNR_CD is A are left out of the accumulation.
            strSQL.AppendLine(" RUI.DEN_BNR_CD <> 'A' AND ")
            strSQL.AppendLine(" RUI.KAISYA_CD = '" & gstrKaiCd & "' ")


            ' データ取得
            If gcnnMain.ExecuteAdapter(strSQL.ToString, m_ds, "uriKadoRui") < 0 Then
                PO_ErrMsg = "倉庫別累計データの読み込みに失敗しました"
                Exit Try
            End If

            Read_Rental_KadoRui = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try

    End Function

End Module
