Option Explicit On

''' <summary>
''' 商品追跡表のデータ：追跡番号ごとの貸出（R32_HIN_TUISEKI の出荷）と、その返却（同じ売上明細・追跡番号の
''' 返却と D13 の返却日）を、商品・追跡番号・納品日の順に読む。
''' </summary>
Module MDL_LG84_001

    ''' <summary>
    ''' m_Joken で絞った追跡番号の貸出を PO_ds に読む（同じ商品の行が続く）。0:正常 -255:エラー（PO_ErrMsg）
    ''' </summary>
    Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New System.Text.StringBuilder
        Dim lstValues As New List(Of Object)
        ' Stays -255 if an exception is thrown or the query fails; only a completed read sets it
        ' to 0.
        Dim intRtn As Integer = -255

        Try
            PO_ErrMsg = ""
            ' The company code is always @p0. Each later filter is named from lstValues.Count
            ' before its value is added, so a name always matches its position. For example, with
            ' only KikanYmdTo and HinCd set, they become @p1 and @p2.
            lstValues.Add(gstrKaiCd)
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" R32.HIN_CD, ")
            strSQL.AppendLine(" IsNull(B.HIN_NM1, '') AS HIN_NM1, ")
            strSQL.AppendLine(" H.DATA_NO, ")
            strSQL.AppendLine(" R32.TUISEKI_CD, ")
            strSQL.AppendLine(" H.HAIT_YMD, ")
            strSQL.AppendLine(" H.TOKSK_CD, ")
            strSQL.AppendLine(" IsNull(M32.TOKSK_RM, '') AS TOKSK_RM, ")
            strSQL.AppendLine(" IsNull(D13.HENK_YMD, '') AS HENK_YMD, ")
            strSQL.AppendLine(" H.DEN_NO, ")
            strSQL.AppendLine(" H.JYU_NO ")
            strSQL.AppendLine("FROM R32_HIN_TUISEKI AS R32 ")
            strSQL.AppendLine(" INNER JOIN D11_URI_HD AS H ON H.KAISYA_CD = R32.KAISYA_CD AND H.DATA_NO = R32.URI_DATA_NO ")
            strSQL.AppendLine(" LEFT JOIN D12_URI_BD AS B ON B.KAISYA_CD = R32.KAISYA_CD AND B.DATA_NO = R32.URI_DATA_NO AND B.MEI_SEQ = R32.MEI_SEQ ")
            ' LEFT JOIN on the return row for the same sales line and tracking number, so a loan
            ' with no return still appears, with R32_Hen columns NULL.
            strSQL.AppendLine(" LEFT JOIN R32_HIN_TUISEKI AS R32_Hen ON R32_Hen.KAISYA_CD = R32.KAISYA_CD AND R32_Hen.TUISEKI_SYORI_FL = " & FKDef.genmTuisekiSyoriFl.Henk &
                              " AND R32_Hen.URI_DATA_NO = R32.URI_DATA_NO AND R32_Hen.MEI_SEQ = R32.MEI_SEQ AND R32_Hen.TUISEKI_CD = R32.TUISEKI_CD ")
            ' Reached only through R32_Hen, so an unreturned loan has no D13 row and HENK_YMD
            ' comes back as ''.
            strSQL.AppendLine(" LEFT JOIN D13_URI_HENKYAK AS D13 ON D13.KAISYA_CD = R32.KAISYA_CD AND D13.HENK_DATA_NO = R32_Hen.HENK_DATA_NO ")
            strSQL.AppendLine(" LEFT JOIN M32_TOKSK AS M32 ON M32.KAISYA_CD = H.KAISYA_CD AND M32.TOKSK_CD = H.TOKSK_CD ")
            strSQL.AppendLine("WHERE R32.KAISYA_CD = @p0 AND R32.TUISEKI_SYORI_FL = " & FKDef.genmTuisekiSyoriFl.Syukka & " ")

            '貸出中期間：期間の終わりまでに納品し、期間の始めより前に返却していないもの
            If m_Joken.KikanYmdTo <> "" Then
                ' Dates are compared as yyyyMMdd strings, so string order matches date order.
                strSQL.AppendLine(" AND H.HAIT_YMD <= @p" & lstValues.Count & " ") : lstValues.Add(m_Joken.KikanYmdTo)
            End If
            If m_Joken.KikanYmdFr <> "" Then
                ' An unreturned loan has HENK_YMD '' and always passes this test, so it stays
                ' listed for any period start.
                strSQL.AppendLine(" AND (IsNull(D13.HENK_YMD, '') = '' OR D13.HENK_YMD >= @p" & lstValues.Count & ") ") : lstValues.Add(m_Joken.KikanYmdFr)
            End If
            If m_Joken.TuisekiCd <> "" Then
                strSQL.AppendLine(" AND R32.TUISEKI_CD = @p" & lstValues.Count & " ") : lstValues.Add(m_Joken.TuisekiCd)
            End If
            If m_Joken.HinCd <> "" Then
                strSQL.AppendLine(" AND R32.HIN_CD = @p" & lstValues.Count & " ") : lstValues.Add(m_Joken.HinCd)
            End If
            If m_Joken.DenNo <> "" Then
                ' Val reads the leading digits, so "12a" becomes 12 and text with no leading
                ' digits becomes 0.
                strSQL.AppendLine(" AND H.DEN_NO = @p" & lstValues.Count & " ") : lstValues.Add(CInt(Val(m_Joken.DenNo)))
            End If
            '未返却のみ
            If m_Joken.OnlyMihen Then
                ' Keeps only loans that found no return row in the R32_Hen join.
                strSQL.AppendLine(" AND IsNull(R32_Hen.TUISEKI_CD, '') = '' ")
            End If
            ' Rows for one product come together, then each tracking number's loans run in
            ' delivery order.
            strSQL.AppendLine("ORDER BY R32.HIN_CD, R32.TUISEKI_CD, H.HAIT_YMD, H.DATA_NO ")

            ' A negative result is failure. Exit Try skips intRtn = 0, so -255 is returned with
            ' this message.
            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "", lstValues.ToArray()) < 0 Then
                PO_ErrMsg = "データの取得に失敗しました"
                Exit Try
            End If

            intRtn = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod.ReflectedType.ToString & vbCrLf _
                        & st.GetMethod.Name
        End Try

        Return intRtn
    End Function

    ''' <summary>
    ''' 検索条件（空白はその項目で絞らない）
    ''' </summary>
    Structure Joken
        Dim KikanYmdFr As String    '貸出中期間（から、yyyyMMdd）
        Dim KikanYmdTo As String    '貸出中期間（まで、yyyyMMdd）
        Dim TuisekiCd As String     '追跡番号
        Dim HinCd As String         '商品コード
        Dim DenNo As String         '売上伝票No
        Dim OnlyMihen As Boolean    '未返却のみ

        ''' <summary>
        ''' Every text field becomes "" and OnlyMihen becomes False, which GetData reads as no
        ''' filter on any field.
        ''' </summary>
        Public Sub Initialize()
            Me.KikanYmdFr = ""
            Me.KikanYmdTo = ""
            Me.TuisekiCd = ""
            Me.HinCd = ""
            Me.DenNo = ""
            Me.OnlyMihen = False
        End Sub
    End Structure

End Module
