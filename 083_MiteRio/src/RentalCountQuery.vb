''' <summary>
''' Counts rental transactions for one item code, month by month. GetKasidasiKaisu builds a grouped
''' query joining D11_URI_HD and D12_URI_BD, filtered by the company code from FK01, HIN_SYU_CD
''' '001', DENKU_CD 510, 520 or 530, and optional DEN_YMD bounds, then runs it through
''' FK01.gcnnMain. It sums the per-month counts into PO_Kaisu and writes one formatted line per
''' month into PO_KasiList. It returns 0 on success, or -255 with PO_ErrMsg set on failure.
''' </summary>
Module RentalCountQuery

    ''-------------------------------------------------------------------------------
    ''' <summary>
    '''      貸出回数取得</summary>
    ''' <param name="PI_HinCd">      (INP)品名コード</param>
    ''' <param name="PI_KikanFr">      (INP)帳票出力期間(a)</param>
    ''' <param name="PI_KikanTo">      (INP)帳票出力期間(b)</param>
    ''' <param name="PO_Kaisu">      (OUT)回数</param>
    ''-------------------------------------------------------------------------------
    Public Function GetKasidasiKaisu(PI_HinCd As String, PI_KikanFr As String, PI_KikanTo As String,
                                     ByRef PO_Kaisu As Integer, ByRef PO_KasiList As List(Of String), ByRef PO_ErrMsg As String) As Integer

        Dim sql As New System.Text.StringBuilder
        Dim ds As DataSet = Nothing
        ' -255 stays the result unless execution reaches the assignment of 0 after the loop.
        GetKasidasiKaisu = -255

        Try
            PO_Kaisu = 0
            ' PO_KasiList must already exist; if it is Nothing, the exception is caught and -255
            ' is returned.
            PO_KasiList.Clear()
            PO_ErrMsg = ""

            sql.Length = 0
            sql.Append("SELECT ")
            sql.Append(" LEFT(H.DEN_YMD,6) AS YM, ")
            sql.Append(" COUNT(*) AS KAISU ")
            sql.Append("FROM ")
            sql.Append(" D11_URI_HD AS H ")
            sql.Append(" INNER JOIN D12_URI_BD AS B ON ")
            ' Every embedded value has its single quotes doubled so the SQL string literal stays
            ' well formed.
            sql.Append(" B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")

            sql.Append("WHERE ")
            sql.Append(" B.HIN_SYU_CD = '001' AND ")
            sql.Append(" B.DENKU_CD IN ('510','520','530') AND ")
            sql.Append(" B.HIN_CD = '" & Replace(PI_HinCd, "'", "''") & "' AND ")
            ' An empty bound omits its condition; each optional condition ends in AND, so the
            ' company condition always closes the WHERE clause.
            If PI_KikanFr <> "" Then
                sql.Append(" H.DEN_YMD >= '" & Replace(PI_KikanFr, "'", "''") & "' AND ")
            End If
            If PI_KikanTo <> "" Then
                sql.Append(" H.DEN_YMD <= '" & Replace(PI_KikanTo, "'", "''") & "' AND ")
            End If
            sql.Append(" H.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "'")

            sql.Append(" GROUP BY LEFT(H.DEN_YMD,6) ")
            sql.Append(" ORDER BY LEFT(H.DEN_YMD,6) ")

            ds = New DataSet
            If FK01.gcnnMain.ExecuteAdapter(sql.ToString(), ds, "") < 0 Then
                PO_ErrMsg = "貸出回数の取得に失敗しました"
                Exit Try
            End If

            ' With no matching rows, PO_Kaisu stays 0, the list stays empty and the result is
            ' still 0.
            Dim dt As DataTable = ds.Tables(0)
            For i As Integer = 0 To dt.Rows.Count - 1
                PO_Kaisu += CInt(dt.Rows(i).Item("KAISU"))
                ' Row YM ABCDEF with KAISU 3 becomes ABCD/EF, four spaces, 3 and the suffix; rows
                ' with KAISU 3 and 5 make PO_Kaisu 8.
                PO_KasiList.Add(CStr(dt.Rows(i).Item("YM")).Substring(0, 4) & "/" &
                                CStr(dt.Rows(i).Item("YM")).Substring(4, 2) & "    " & CStr(CInt(dt.Rows(i).Item("KAISU"))) & "回")
            Next

            GetKasidasiKaisu = 0


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                            st.GetMethod().ReflectedType.ToString & vbCrLf &
                            st.GetMethod().Name
            Exit Try

        Finally
            ' Disposal failures are swallowed so they cannot replace the result or message already
            ' set.
            Try
                If ds IsNot Nothing Then ds.Dispose()
            Catch ex As Exception

            End Try
        End Try

    End Function

End Module
