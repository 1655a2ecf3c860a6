Imports System.Text
''' <summary>
''' 請求先一覧（請求書の締切集計）: FK26_GetData_Seqsk fills gdtFK26_Seqsk with one row per billing
''' customer (M32_TOKSK whose SEQSK_CD is itself) that meets gusrFK26_Joken, with the totals of the
''' closing date gusrFK26_Joken.SimeYmd as the invoice module reads its lines: sales (D11/D12,
''' posted, slip kind C06_DENKU.GENKAKE_FL = 1) and receipts (D71/D72, same slip kind) whose
''' SIME_YMD is that close ("yyyyMM99" at a month end), and the previous balance: the billing
''' balance of M63_SEQSK_ZAN plus the sales less the receipts of the closes after its date and
''' before this one.
''' Columns: SEQSK_CD, SEQSK_NM1, SEQSK_NM2, ZENZAN (前回請求額), NYU_KIN (今回入金額), KURIKOSI
''' (繰越額), URI_KIN (今回売上 税込), IKKATUZEI (消費税), KONZAN (今回請求額), SEIQ_FL, JIGYOU_RM,
''' TAX_PROC_FL, WR_USER_NAME.
''' onlyPreSime: only the customers that have sales or receipts in this close; else also those
''' that carry a balance.
''' </summary>
Partial Public Module MDL_FK26_SEIQ

    ''' <summary>
    ''' A new table is put here each time the query succeeds. Callers read it only after
    ''' FK26_GetData_Seqsk returns 0.
    ''' </summary>
    Public gdtFK26_Seqsk As New DataTable

    Public Function FK26_GetData_Seqsk(ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New StringBuilder
        Dim lstPrm As New List(Of Object)
        ' Starts as -255, so both Exit Function on a read error and the Catch path return -255. It
        ' becomes 0 only at the end.
        FK26_GetData_Seqsk = -255
        Try
            PO_ErrMsg = ""
            With gusrFK26_Joken
                ' The close is converted to the form SIME_YMD is stored in. It is bound as @p1 in
                ' every subquery and in the balance join.
                Dim strSime As String = Com06.Com06_DDto99(.SimeYmd)
                lstPrm.Add(gstrKaiCd)   '@p0
                lstPrm.Add(strSime)     '@p1
                ' A correlated FROM/WHERE fragment that ends in AND. Each subquery appends its own
                ' SIME_YMD condition. Only posted sales lines with GENKAKE_FL 1 are counted.
                Dim strUri As String = "FROM D11_URI_HD H INNER JOIN D12_URI_BD B ON B.KAISYA_CD = H.KAISYA_CD AND B.DATA_NO = H.DATA_NO " &
                    "INNER JOIN C06_DENKU DN ON DN.KAISYA_CD = B.KAISYA_CD AND DN.DENKU_CD = B.DENKU_CD " &
                    "WHERE H.KAISYA_CD = SQ.KAISYA_CD AND H.SEQSK_CD = SQ.TOKSK_CD AND H.KEIJO_FL = 1 AND DN.GENKAKE_FL = 1 AND "
                ' The same fragment for receipts. It has no KEIJO_FL check.
                Dim strNyu As String = "FROM D71_NYUKN_HD H INNER JOIN D72_NYUKN_BD B ON B.KAISYA_CD = H.KAISYA_CD AND B.DATA_NO = H.DATA_NO " &
                    "INNER JOIN C06_DENKU DN ON DN.KAISYA_CD = B.KAISYA_CD AND DN.DENKU_CD = B.DENKU_CD " &
                    "WHERE H.KAISYA_CD = SQ.KAISYA_CD AND H.SEQSK_CD = SQ.TOKSK_CD AND DN.GENKAKE_FL = 1 AND "
                ' Covers closes strictly after the balance row's date and strictly before this
                ' close. Without a balance row, ISNULL gives '', so every earlier close is
                ' counted.
                Dim strMae As String = "H.SIME_YMD < @p1 AND H.SIME_YMD > ISNULL(ZN.ST_SEZN_YMD, '')"
                strSQL.AppendLine("SELECT SQ.TOKSK_CD AS SEQSK_CD, SQ.TOKSK_NM1 AS SEQSK_NM1, SQ.TOKSK_NM2 AS SEQSK_NM2,")
                strSQL.AppendLine(" SQ.SEIQ_FL, SQ.TAX_PROC_FL, SQ.WR_USER_NAME, ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM,")
                strSQL.AppendLine(" ISNULL(ZN.ST_SEZN_KIN, 0) AS ST_SEZN_KIN,")
                strSQL.AppendLine(" (SELECT ISNULL(SUM(B.ZEIOFF), 0) " & strUri & "H.SIME_YMD = @p1) AS URI_ZEIOFF,")
                strSQL.AppendLine(" (SELECT ISNULL(SUM(B.IKKATUZEI), 0) " & strUri & "H.SIME_YMD = @p1) AS IKKATUZEI,")
                ' URI_CNT and NYU_CNT only decide whether the customer had any activity in this
                ' close.
                strSQL.AppendLine(" (SELECT COUNT(*) " & strUri & "H.SIME_YMD = @p1) AS URI_CNT,")
                strSQL.AppendLine(" (SELECT ISNULL(SUM(B.KIN), 0) " & strNyu & "H.SIME_YMD = @p1) AS NYU_KIN,")
                strSQL.AppendLine(" (SELECT COUNT(*) " & strNyu & "H.SIME_YMD = @p1) AS NYU_CNT,")
                strSQL.AppendLine(" (SELECT ISNULL(SUM(B.ZEIOFF), 0) " & strUri & strMae & ") AS MAE_ZEIOFF,")
                strSQL.AppendLine(" (SELECT ISNULL(SUM(B.IKKATUZEI), 0) " & strUri & strMae & ") AS MAE_ZEI,")
                strSQL.AppendLine(" (SELECT ISNULL(SUM(B.KIN), 0) " & strNyu & strMae & ") AS MAE_NYU")
                strSQL.AppendLine("FROM M32_TOKSK SQ")
                ' Only a balance dated before this close is used as the starting amount. Later
                ' ones are ignored.
                strSQL.AppendLine(" LEFT JOIN M63_SEQSK_ZAN ZN ON ZN.KAISYA_CD = SQ.KAISYA_CD AND ZN.SEQSK_CD = SQ.TOKSK_CD AND ZN.ST_SEZN_YMD < @p1")
                strSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO JG ON JG.KAISYA_CD = SQ.KAISYA_CD AND JG.JIGYOU_CD = SQ.JIGYOU_CD")
                strSQL.AppendLine("WHERE SQ.KAISYA_CD = @p0 AND SQ.TOKSK_CD = SQ.SEQSK_CD")
                Select Case .HakkoKbn
                    Case enmFk26HakkoKbn.Yet : strSQL.AppendLine(" AND SQ.SEIQ_FL = 0")
                    Case enmFk26HakkoKbn.Already : strSQL.AppendLine(" AND SQ.SEIQ_FL = 1")
                End Select
                ' Each pair is a value and a column with its operator, and empty values are
                ' skipped. Parameters are numbered after @p1, so filling only JigyouCd and TikuCd
                ' binds them as @p2 and @p3.
                For Each cond As String() In {New String() {.SeqskCdFr, "SQ.TOKSK_CD >= "}, New String() {.SeqskCdTo, "SQ.TOKSK_CD <= "},
                                              New String() {.JigyouCd, "SQ.JIGYOU_CD = "}, New String() {.TokskBnrCd1, "SQ.TOKSK_BNR_CD = "},
                                              New String() {.TikuCd, "SQ.TIKU_CD = "}}
                    If If(cond(0), "").Trim <> "" Then
                        strSQL.AppendLine(" AND " & cond(1) & "@p" & lstPrm.Count)
                        lstPrm.Add(cond(0).Trim)
                    End If
                Next
                If .WRRenkeiOnly Then strSQL.AppendLine(" AND SQ.WR_USER_NAME <> '' AND SQ.WR_USER_NAME <> '9'")
                strSQL.AppendLine("ORDER BY SQ.TOKSK_CD")

                Dim ds As New DataSet
                Dim udtErr As Com01Def.Com01Err = gcnnMain.ExecuteAdapter(strSQL.ToString, ds, "Seqsk", lstPrm.ToArray)
                ' Inv (no matching customers) is not an error. The table below is rebuilt empty.
                If udtErr <> Com01Def.Com01Err.Ok AndAlso udtErr <> Com01Def.Com01Err.Inv Then
                    PO_ErrMsg = "請求先データの読み込みに失敗しました"
                    Exit Function
                End If

                ' The column order here must match the value order in Rows.Add below.
                gdtFK26_Seqsk = New DataTable("Seqsk")
                For Each strCol As String In {"SEQSK_CD", "SEQSK_NM1", "SEQSK_NM2", "JIGYOU_RM", "WR_USER_NAME"}
                    gdtFK26_Seqsk.Columns.Add(strCol, GetType(String))
                Next
                For Each strCol As String In {"ZENZAN", "NYU_KIN", "KURIKOSI", "URI_KIN", "IKKATUZEI", "KONZAN"}
                    gdtFK26_Seqsk.Columns.Add(strCol, GetType(Decimal))
                Next
                gdtFK26_Seqsk.Columns.Add("SEIQ_FL", GetType(Integer))
                gdtFK26_Seqsk.Columns.Add("TAX_PROC_FL", GetType(Integer))
                For Each dr As DataRow In ds.Tables("Seqsk").Rows
                    ' Example: ST_SEZN_KIN 10000, MAE_ZEIOFF 5000, MAE_ZEI 500 and MAE_NYU 8000
                    ' give ZENZAN 7500.
                    Dim decZen As Decimal = CDec(dr("ST_SEZN_KIN")) + CDec(dr("MAE_ZEIOFF")) + CDec(dr("MAE_ZEI")) - CDec(dr("MAE_NYU"))
                    ' Example: URI_ZEIOFF 3000 and IKKATUZEI 300 give URI_KIN 3300.
                    Dim decUri As Decimal = CDec(dr("URI_ZEIOFF")) + CDec(dr("IKKATUZEI"))
                    ' Example: with ZENZAN 7500 and NYU_KIN 7500, KURIKOSI is 0 and KONZAN is 0 +
                    ' 3300 = 3300.
                    Dim decKuri As Decimal = decZen - CDec(dr("NYU_KIN"))
                    Dim blnKonkai As Boolean = CInt(dr("URI_CNT")) + CInt(dr("NYU_CNT")) > 0
                    ' A customer with no sales or receipts in this close is dropped when
                    ' onlyPreSime is set, or when nothing is carried over.
                    If Not blnKonkai AndAlso (.onlyPreSime OrElse decKuri = 0) Then Continue For
                    gdtFK26_Seqsk.Rows.Add(dr("SEQSK_CD"), dr("SEQSK_NM1"), dr("SEQSK_NM2"), dr("JIGYOU_RM"), dr("WR_USER_NAME"),
                                           decZen, CDec(dr("NYU_KIN")), decKuri, decUri, CDec(dr("IKKATUZEI")), decKuri + decUri,
                                           dr("SEIQ_FL"), dr("TAX_PROC_FL"))
                Next
            End With
            FK26_GetData_Seqsk = 0
        Catch ex As Exception
            ' Frame 0 is this method, so the message names it together with its type.
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod.ReflectedType.ToString & vbCrLf & stFrame.GetMethod.Name
        End Try
    End Function

End Module
