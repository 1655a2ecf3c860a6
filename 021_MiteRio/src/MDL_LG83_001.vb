' Loads report rows into a caller's DataSet. GetData builds one SQL SELECT from the shared filter
' m_Joken and the company code gstrKaiCd, runs it through gcnnMain.ExecuteAdapter, and returns 0
' on success or -255 with a message. Every value placed inside a quoted SQL literal first passes
' through SqlEscape. Joken carries the filter values, where "" or False means no condition, and
' Initialize sets their starting values, including a possible default for JigyouCd.
Option Explicit On

Module MDL_LG83_001

    ''' <summary>
    ''' Header rows from D11 are joined to their detail rows, to an R32 row of the Syukka kind, to a
    ''' second R32 row of the Henk kind with the same sale, sequence and code, and through that to
    ''' D13 and the M32 name. IsNull turns missing joined values into '' or 0.
    ''' </summary>
    Public Function GetData(ByRef PO_ds As DataSet _
                            , ByRef PO_ErrMsg As String _
                            ) As Integer

        Dim strSQL As New System.Text.StringBuilder
        Dim intRtn As Integer = -255

        Try
            '初期設定
            PO_ErrMsg = ""
            strSQL.Length = 0

            'データ取得
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" H.DATA_NO, ")
            strSQL.AppendLine(" H.DEN_NO, ")
            strSQL.AppendLine(" H.TOKSK_CD, ")
            strSQL.AppendLine(" IsNull(M32.TOKSK_RM, '') AS TOKSK_RM, ")
            strSQL.AppendLine(" H.HAIT_YMD, ")
            strSQL.AppendLine(" H.START_YMD, ")
            strSQL.AppendLine(" H.END_YMD, ")
            strSQL.AppendLine(" IsNull(B.LINE_NO, 0) AS LINE_NO, ")
            strSQL.AppendLine(" IsNull(B.HIN_CD, '') AS HIN_CD, ")
            strSQL.AppendLine(" IsNull(B.HIN_NM1, '') AS HIN_NM1, ")
            strSQL.AppendLine(" IsNull(B.SUR, 0) AS SUR, ")
            strSQL.AppendLine(" IsNull(D13.HENK_YMD, '') AS HENK_YMD, ")
            strSQL.AppendLine(" IsNull(R32.TUISEKI_CD, '') AS TUISEKI_CD ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D11_URI_HD AS H ")
            ' Each join also matches the company code in its ON clause, so a joined row from
            ' another company counts as absent instead of removing the header row.
            strSQL.AppendLine(" LEFT JOIN D12_URI_BD AS B ON ")
            strSQL.AppendLine("  B.DATA_NO = H.DATA_NO AND  ")
            strSQL.AppendLine("  B.KAISYA_CD ='" & SqlEscape(gstrKaiCd) & "' ")
            strSQL.AppendLine(" LEFT JOIN R32_HIN_TUISEKI AS R32 ON ")
            strSQL.AppendLine("  R32.TUISEKI_SYORI_FL = " & FKDef.genmTuisekiSyoriFl.Syukka & " AND ")
            strSQL.AppendLine("  R32.URI_DATA_NO = B.DATA_NO AND  ")
            strSQL.AppendLine("  R32.MEI_SEQ = B.MEI_SEQ AND  ")
            strSQL.AppendLine("  R32.KAISYA_CD ='" & SqlEscape(gstrKaiCd) & "' ")
            ' D13 is reached only through R32_Hen, so HENK_YMD stays '' whenever no matching Henk
            ' row exists.
            strSQL.AppendLine(" LEFT JOIN R32_HIN_TUISEKI AS R32_Hen ON ")
            strSQL.AppendLine("  R32_Hen.TUISEKI_SYORI_FL = " & FKDef.genmTuisekiSyoriFl.Henk & " AND ")
            strSQL.AppendLine("  R32_Hen.URI_DATA_NO = R32.URI_DATA_NO AND  ")
            strSQL.AppendLine("  R32_Hen.MEI_SEQ = R32.MEI_SEQ AND  ")
            strSQL.AppendLine("  R32_Hen.TUISEKI_CD = R32.TUISEKI_CD AND   ")
            strSQL.AppendLine("  R32_Hen.KAISYA_CD ='" & SqlEscape(gstrKaiCd) & "' ")
            strSQL.AppendLine(" LEFT JOIN D13_URI_HENKYAK AS D13 ON ")
            strSQL.AppendLine("  D13.HENK_DATA_NO = R32_Hen.HENK_DATA_NO AND    ")
            strSQL.AppendLine("  D13.KAISYA_CD ='" & SqlEscape(gstrKaiCd) & "' ")
            strSQL.AppendLine(" LEFT JOIN M32_TOKSK AS M32 ON ")
            strSQL.AppendLine(" 　M32.TOKSK_CD = H.TOKSK_CD AND  ")
            strSQL.AppendLine(" 　M32.KAISYA_CD ='" & SqlEscape(gstrKaiCd) & "' ")
            strSQL.AppendLine("WHERE ")
            ' Requiring a non-empty R32.TUISEKI_CD drops rows without both a detail line and a
            ' Syukka row, so those two LEFT JOINs act as inner joins. Each optional condition
            ' below ends in AND and the company condition closes the chain, so any mix of filters
            ' stays valid; with only TokskCd "A01" the clause reads "... <> '' AND H.TOKSK_CD =
            ' 'A01' AND H.KAISYA_CD = '...'".
            strSQL.AppendLine(" IsNull(R32.TUISEKI_CD, '') <> '' AND")

            ' Each bound is independent, so a From value alone gives an open-ended range.
            If m_Joken.HaitYmdFr <> "" Then
                strSQL.AppendLine("H.HAIT_YMD >= '" & SqlEscape(m_Joken.HaitYmdFr) & "' AND ")
            End If

            If m_Joken.HaitYmdTo <> "" Then
                strSQL.AppendLine("H.HAIT_YMD <= '" & SqlEscape(m_Joken.HaitYmdTo) & "' AND ")
            End If

            If m_Joken.JigyouCd <> "" Then
                strSQL.AppendLine("H.JIGYOU_CD = '" & SqlEscape(m_Joken.JigyouCd) & "' AND ")
            End If

            If m_Joken.TokskCd <> "" Then
                strSQL.AppendLine("H.TOKSK_CD = '" & SqlEscape(m_Joken.TokskCd) & "' AND ")
            End If

            If m_Joken.HinCd <> "" Then
                strSQL.AppendLine("B.HIN_CD = '" & SqlEscape(m_Joken.HinCd) & "' AND ")
            End If

            If m_Joken.DenNo <> "" Then
                strSQL.AppendLine("H.DEN_NO = '" & SqlEscape(m_Joken.DenNo) & "' AND ")
            End If

            ' Keeps only Syukka rows that have no matching Henk row.
            If m_Joken.OnlyMihen Then
                strSQL.AppendLine(" IsNull(R32_Hen.TUISEKI_CD, '') = '' AND")
            End If

            strSQL.AppendLine(" H.KAISYA_CD ='" & SqlEscape(gstrKaiCd) & "'")
            strSQL.AppendLine("ORDER BY H.TOKSK_CD, H.DEN_NO, B.LINE_NO, R32.TUISEKI_CD ")

            ' A negative adapter result sets a fixed message, and Exit Try skips intRtn = 0, so
            ' -255 is returned.
            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "") < 0 Then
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
    ''' Doubles every single quote, so a'b becomes a''b and the value cannot end its quoted SQL
    ''' literal early.
    ''' </summary>
    Private Function SqlEscape(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Before Initialize runs, the string fields are Nothing, which VB's &lt;&gt; "" comparison
    ''' treats like an empty string, so GetData adds no condition for them.
    ''' </summary>
    Structure Joken

        Dim HaitYmdFr As String
        Dim HaitYmdTo As String
        Dim JigyouCd As String
        Dim TokskCd As String
        Dim HinCd As String
        Dim DenNo As String
        Dim OnlyMihen As Boolean

        Public Sub Initialize()
            Me.HaitYmdFr = ""
            Me.HaitYmdTo = ""
            ' JigyouCd starts as gstrInpJigyou only when gunyKNSK_INIT_JIGYOU equals LoginJigyou;
            ' otherwise that filter starts empty.
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                Me.JigyouCd = gstrInpJigyou
            Else
                Me.JigyouCd = ""
            End If
            Me.TokskCd = ""
            Me.HinCd = ""
            Me.DenNo = ""
            Me.OnlyMihen = False
        End Sub

    End Structure

End Module
