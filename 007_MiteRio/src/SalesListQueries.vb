''' <summary>
''' Builds and runs the sales list query. GetData selects sales headers from D11_URI_HD joined to
''' the customer, staff and delivery-category masters. It also joins a derived table KEI that totals
''' each header's D12_URI_BD rows into a credit or cash amount. The filter built from m_Joken by
''' SubMakeJokenSql goes into KEI's WHERE through the shared m_JokenSql builder. Every joined table
''' is limited to FK01.gstrKaiCd, and literal values pass through SqlText.
''' </summary>
Module SalesListQueries

    ''' <summary>
    ''' This is the shared WHERE fragment: SubMakeJokenSql clears and refills it, and GetData reads
    ''' it right afterwards, so it reflects m_Joken at the time of the call.
    ''' </summary>
    Public m_JokenSql As New System.Text.StringBuilder

    Public Structure Joken
        Dim DenYmdFr As String
        Dim DenYmdTo As String
        Dim HaitYmdFr As String
        Dim HaitYmdTo As String
        Dim StartYmdFr As String
        Dim StartYmdTo As String
        Dim EndYmdFr As String
        Dim EndYmdTo As String
        Dim TokskCdFr As String
        Dim TokskCdTo As String
        Dim JigyouCd As String

        ''' <summary>
        ''' An empty string means the range has no bound. JigyouCd still takes FK01.gstrInpJigyou,
        ''' so a freshly initialized condition filters on that code unless the code is empty.
        ''' </summary>
        Public Sub Initialize()
            DenYmdFr = ""
            DenYmdTo = ""
            HaitYmdFr = ""
            HaitYmdTo = ""
            StartYmdFr = ""
            StartYmdTo = ""
            EndYmdFr = ""
            EndYmdTo = ""
            TokskCdFr = ""
            TokskCdTo = ""
            JigyouCd = FK01.gstrInpJigyou
        End Sub
    End Structure

    Enum genmKinCol As Integer
        All
        Furikomi
        Genkin
        Tegata
        Factoring
        Sousai
        Sonota
        ListEnd
    End Enum

    Enum ReportSortKind As Integer
        ScheduleDateThenCustomer
        CustomerThenScheduleDate
        EigTanto_YoteiYmd_SeqskCd
        EigTanto_SeqskCd_YoteiYmd
    End Enum

    ''' <summary>
    ''' SQL文字列リテラル用のエスケープ
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        ' Doubling single quotes lets a value sit inside '...', so for example ab'c becomes ab''c.
        Return Replace(value, "'", "''")
    End Function

    Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim Sql As New System.Text.StringBuilder
        Dim iRet As Integer = -255

        Try
            PO_ErrMsg = ""
            Sql.Length = 0

            '--------------ヘッダーデータ取得SQL-START----------------
            Sql.AppendLine("SELECT ")
            Sql.AppendLine(" H.DATA_NO, ")
            Sql.AppendLine(" H.DEN_YMD, ")
            Sql.AppendLine(" H.HAIT_YMD, ")
            Sql.AppendLine(" H.END_YMD, ")
            Sql.AppendLine(" H.DEN_NO, ")
            Sql.AppendLine(" H.TOKSK_CD, ")
            ' If the header's name is an empty string, the customer master's name is used instead.
            Sql.AppendLine(" (CASE H.TOKSK_NM1 WHEN '' THEN TK.TOKSK_NM1 ELSE H.TOKSK_NM1 END) AS TOKSK_NM1, ")
            Sql.AppendLine(" KEI.KAKE_KIN, ")
            Sql.AppendLine(" KEI.CASH_KIN, ")
            ' LEFT JOINs keep headers that have no matching staff or category row, and IsNull
            ' turns the missing names into ''.
            Sql.AppendLine(" IsNull(HaitKB.HAIHEN_NM, '') AS HAIT_KBN_NM, ")
            Sql.AppendLine(" IsNull(TN.TAN_RM, '') AS TAN_RM ")

            Sql.AppendLine("FROM ")
            Sql.AppendLine(" D11_URI_HD AS H ")
            Sql.AppendLine("INNER JOIN M32_TOKSK AS TK ON " & _
                           " TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & SqlText(FK01.gstrKaiCd) & "' ")
            Sql.AppendLine("LEFT JOIN M29_TANTO AS TN ON " & _
                           " TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & SqlText(FK01.gstrKaiCd) & "' ")
            ' Only category rows whose HAIHEN_FL equals the Hait value are joined, so H.HAIT_KBN
            ' is looked up among those entries alone.
            Sql.AppendLine("LEFT JOIN M37_HAIHEN AS HaitKB ON " & _
                           " HaitKB.HAIHEN_FL =  " & CInt(hsTblMeiCnst.HsCON_HAIHEN_KB.Hait) & " AND " & _
                           " HaitKB.HAIHEN_CD = H.HAIT_KBN AND HaitKB.KAISYA_CD = '" & SqlText(FK01.gstrKaiCd) & "' ")

            Sql.AppendLine(" INNER JOIN (")
            Sql.AppendLine(" SELECT ")
            Sql.AppendLine(" H.DATA_NO, ")
            ' KEI groups by DATA_NO and GENKAKE_FL, so each header yields one row with its ZEIOFF
            ' plus IKKATUZEI total in KAKE_KIN or CASH_KIN and 0 in the other. For example, a
            ' credit header with rows ZEIOFF 1000 and 500 and IKKATUZEI 150 and 0 gives KAKE_KIN
            ' 1650 and CASH_KIN 0.
            Sql.AppendLine(" (CASE H.GENKAKE_FL WHEN " & CInt(hsTblMeiCnst.HsCON_HAIHEN_KB.Kake) & " THEN (SUM(B.ZEIOFF) + SUM(B.IKKATUZEI)) ELSE 0 END) AS KAKE_KIN, ")
            Sql.AppendLine(" (CASE H.GENKAKE_FL WHEN " & CInt(hsTblMeiCnst.HsCON_HAIHEN_KB.Genkin) & " THEN (SUM(B.ZEIOFF) + SUM(B.IKKATUZEI)) ELSE 0 END) AS CASH_KIN ")
            Sql.AppendLine("FROM ")
            Sql.AppendLine(" D11_URI_HD AS H ")
            Sql.AppendLine(" INNER JOIN D12_URI_BD AS B ON ")
            Sql.AppendLine("  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & SqlText(FK01.gstrKaiCd) & "' ")
            Sql.AppendLine("WHERE ")

            ' A negative result would leave iRet at -255 with no message.
            If SubMakeJokenSql() < 0 Then
                Exit Try
            End If

            ' Every fragment condition ends in "AND ", so the company condition appended next
            ' completes the expression.
            Sql.AppendLine(m_JokenSql.ToString)

            Sql.AppendLine(" H.KAISYA_CD = '" & SqlText(FK01.gstrKaiCd) & "' ")
            Sql.AppendLine("GROUP BY H.DATA_NO, H.GENKAKE_FL ")
            ' Headers that have no body rows, or that the filter drops inside KEI, disappear from
            ' the result through this inner join.
            Sql.AppendLine(") AS KEI ON ")
            Sql.AppendLine("KEI.DATA_NO = H.DATA_NO ")

            ' The outer WHERE repeats only the company condition, because the date, customer and
            ' business-code filters take effect through KEI.
            Sql.AppendLine("WHERE ")

            Sql.AppendLine(" H.KAISYA_CD = '" & SqlText(FK01.gstrKaiCd) & "' ")

            Sql.AppendLine("ORDER BY H.DEN_YMD ASC, H.DEN_NO ASC")
            '--------------ヘッダーデータ取得SQL-END----------------

            If FK01.gcnnMain.ExecuteAdapter(Sql.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "売上データの読み込みに失敗しました"
                Exit Try
            End If

            iRet = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString & vbNewLine _
                            & sf.GetMethod().Name

        End Try

        Return iRet

    End Function

    ''' <summary>
    ''' Where条件SQL生成
    ''' </summary>
    Public Function SubMakeJokenSql() As Integer
        ' Emptying the builder first stops fragments from an earlier call from piling up.
        m_JokenSql.Length = 0

        Dim SbJigyou As New System.Text.StringBuilder

        Dim iRet As Integer = -255

        With MDL_LU81_Main.m_Joken

            ' These fixed conditions keep only headers with KEIJO_FL equal to Sumi and GENKAKE_FL
            ' equal to cash or credit. They also exclude the header whose DEN_NO equals
            ' FK01.HsAPL_INP_SYOKI.DEN_NO.
            m_JokenSql.Append(" H.KEIJO_FL = " & CInt(FKDef.genmKeijoFl.Sumi) & " AND ")
            m_JokenSql.Append(" (H.GENKAKE_FL = " & CInt(hsTblMeiCnst.HsCON_HAIHEN_KB.Genkin) & " OR H.GENKAKE_FL = " & CInt(hsTblMeiCnst.HsCON_HAIHEN_KB.Kake) & ") AND ")
            m_JokenSql.Append(" H.DEN_NO <> " & FK01.HsAPL_INP_SYOKI.DEN_NO & " AND ")

            ' Each range bound is inclusive (>= or <=) and added only when non-empty, so setting
            ' only DenYmdTo keeps everything up to and including that value.
            If .DenYmdFr <> "" Then
                m_JokenSql.Append(" H.DEN_YMD >= '" & SqlText(.DenYmdFr) & "' AND ")
            End If
            If .DenYmdTo <> "" Then
                m_JokenSql.Append(" H.DEN_YMD <= '" & SqlText(.DenYmdTo) & "' AND ")
            End If
            If .HaitYmdFr <> "" Then
                m_JokenSql.Append(" H.HAIT_YMD >= '" & SqlText(.HaitYmdFr) & "' AND ")
            End If
            If .HaitYmdTo <> "" Then
                m_JokenSql.Append(" H.HAIT_YMD <= '" & SqlText(.HaitYmdTo) & "' AND ")
            End If


            If .StartYmdFr <> "" Then
                m_JokenSql.Append(" H.START_YMD >= '" & SqlText(.StartYmdFr) & "' AND ")
            End If
            If .StartYmdTo <> "" Then
                m_JokenSql.Append(" H.START_YMD <= '" & SqlText(.StartYmdTo) & "' AND ")
            End If

            If .EndYmdFr <> "" Then
                m_JokenSql.Append(" H.END_YMD >= '" & SqlText(.EndYmdFr) & "' AND ")
            End If
            If .EndYmdTo <> "" Then
                m_JokenSql.Append(" H.END_YMD <= '" & SqlText(.EndYmdTo) & "' AND ")
            End If

            If .TokskCdFr <> "" Then
                m_JokenSql.Append(" H.TOKSK_CD >= '" & SqlText(.TokskCdFr) & "' AND ")
            End If
            If .TokskCdTo <> "" Then
                m_JokenSql.Append(" H.TOKSK_CD <= '" & SqlText(.TokskCdTo) & "' AND ")
            End If

            '事業コード
            If .JigyouCd <> "" Then
                m_JokenSql.Append(" H.JIGYOU_CD = '" & SqlText(.JigyouCd) & "' AND ")
            End If

        End With

        ' No path here returns a negative result, and exceptions propagate to GetData's Catch.
        iRet = 0

        Return iRet

    End Function

End Module
