' Builds and runs the query behind the return list. For each sales detail line whose item-kind
' class is Rent_Ikkatu, it returns the sold quantity, the quantity returned so far and each
' individual return record. Callers fill the module-level m_Joken search conditions and then call
' GetData. GetData first has SubMakeJokenSql rebuild the shared m_JokenSql fragment, then splices
' it into the main SELECT and fills the DataSet through FK01.gcnnMain. Every fragment ends in AND,
' so the fixed company-code test appended last closes the WHERE clause.
Imports Microsoft.VisualBasic.ControlChars

Module ReturnQuery

    ''' <summary>
    ''' Rebuilt from m_Joken on every SubMakeJokenSql call and appended verbatim by GetData; each
    ''' piece must end with AND.
    ''' </summary>
    Public m_JokenSql As New System.Text.StringBuilder
    ''' <summary>
    ''' Check fields use 1 for ticked and 0 for unticked; an empty string in a text field means no
    ''' condition for it.
    ''' </summary>
    Public Structure Joken
        Public ChkMiHen As Integer
        Public ChkIchibuHen As Integer
        Public ChkAllHen As Integer
        Public HenkYmdFr As String
        Public HenkYmdTo As String
        Public UriDenNo As String
        Public JigyouCd As String
        Public TanCd As String
        Public SoukoCd As String
        Public TokskCd As String
        Public NounyuNm As String
        Public HinCd As String
        Public HinBnrCd1 As String

        ''' <summary>
        ''' After this, all three status flags are 0, which SubMakeJokenSql turns into a condition
        ''' that conflicts with the closing company-code test.
        ''' </summary>
        Public Sub Initialize()
            ChkMiHen = 0
            ChkIchibuHen = 0
            ChkAllHen = 0
            HenkYmdFr = ""
            HenkYmdTo = ""
            UriDenNo = ""
            JigyouCd = ""
            TanCd = ""
            SoukoCd = ""
            TokskCd = ""
            NounyuNm = ""
            HinBnrCd1 = ""
            HinCd = ""
        End Sub
    End Structure

    ''' <summary>
    ''' SQL文字列リテラル用に単一引用符をエスケープ
    ''' </summary>
    Private Function SqlEsc(ByVal value As String) As String
        ' Nothing passes through unchanged; every caller here first compares the value with "",
        ' and in VB a Nothing string equals "", so Nothing is skipped before this point.
        If value Is Nothing Then
            Return value
        End If
        ' Doubles each single quote for a quoted literal, e.g. O'Neil becomes O''Neil.
        Return value.Replace("'", "''")
    End Function


#Region "GetData（一覧関数）"
    ''' <summary>
    ''' GetData（一覧表データ取得関数）
    ''' </summary>
    Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 on success and -255 on any failure; bytRtn also carries the negative results
        ' of the calls below.
        Dim bytRtn As Integer = -255
        Dim strSQL As New System.Text.StringBuilder

        Try

            PO_ErrMsg = ""

            ' Must run before the SELECT is built because it rewrites m_JokenSql from the current
            ' m_Joken.
            bytRtn = SubMakeJokenSql(PO_ErrMsg)
            If bytRtn < 0 Then
                Exit Try
            End If

            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" H.DATA_NO AS URI_DATA_NO, ")
            strSQL.AppendLine(" B.MEI_SEQ AS URI_MEI_SEQ, ")
            ' HEN_STATE_KBN uses the summed returns: sold 5 with nothing returned gives 0, 2
            ' returned gives 1 (3 left), and 5 or more returned gives 2.
            strSQL.AppendLine(" CASE WHEN IsNull(HENSUM.SUR, 0) = 0 THEN 0  ")
            strSQL.AppendLine("      WHEN B.SUR - IsNull(HENSUM.SUR, 0) > 0 THEN 1  ")
            strSQL.AppendLine("      ELSE 2 END AS HEN_STATE_KBN, ")
            strSQL.AppendLine(" H.DEN_NO, ")
            strSQL.AppendLine(" B.LINE_NO, ")
            strSQL.AppendLine(" H.TOKSK_CD, ")
            strSQL.AppendLine(" TK.TOKSK_RM, ")
            strSQL.AppendLine(" H.NOUNYU_NM1, ")
            strSQL.AppendLine(" IsNull(M20.JIGYOU_RM, '') AS JIGYOU_RM, ")
            strSQL.AppendLine(" H.HAIT_YMD, ")
            strSQL.AppendLine(" IsNull(HAIKBN.HAIHEN_NM, '') AS HAIT_KBN_NM, ")
            ' SET_OYAKO_FL 2 lines get a corner mark on the code and [構] on the name; flag 1 lines
            ' get [セ]; other lines are shown as stored.
            strSQL.AppendLine(" CASE WHEN B.SET_OYAKO_FL = 2 THEN '┗' + RTRIM(B.HIN_CD)  ")
            strSQL.AppendLine("      ELSE  RTRIM(B.HIN_CD) END AS HIN_CD, ")
            strSQL.AppendLine(" CASE WHEN B.SET_OYAKO_FL = 1 THEN '[セ]' +  RTRIM(B.HIN_NM1)  ")
            strSQL.AppendLine("      WHEN B.SET_OYAKO_FL = 2 THEN '[構]' +  RTRIM(B.HIN_NM1)  ")
            strSQL.AppendLine("      ELSE RTRIM(B.HIN_NM1) END AS HIN_NM1, ")
            strSQL.AppendLine(" IsNull(M50.SOUKO_RM, '') AS SOUKO_RM, ")
            strSQL.AppendLine(" IsNull(HENKBN.HAIHEN_NM, '') AS HENK_KBN_NM, ")
            strSQL.AppendLine(" H.END_YMD AS HENK_YOTEI_YMD, ")
            strSQL.AppendLine(" B.SUR AS URI_SUR, ")
            ' Remaining quantity, e.g. 5 sold minus 2 returned is 3; it goes negative if returns
            ' exceed the sold quantity.
            strSQL.AppendLine(" (B.SUR - IsNull(HENSUM.SUR, 0)) AS HENK_ZAN, ")
            ' HEN joins one row per return record, so a line with three returns appears three
            ' times with the same totals; a line without returns appears once with an empty date
            ' and 0.
            strSQL.AppendLine(" ISNULL(HEN.HENK_YMD,'') AS HENK_YMD, ")
            strSQL.AppendLine(" ISNULL(HEN.HENK_SUR,0) AS HENK_SUR ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D11_URI_HD AS H ")
            strSQL.AppendLine("INNER JOIN D12_URI_BD AS B ON ")
            strSQL.AppendLine(" B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            ' KENSAKU_HIN finds lines matching the item, class and warehouse filters but yields
            ' the parent sequence for component lines (flag 2). The outer join on MEI_SEQ or
            ' SET_MEI_SEQ therefore brings in a whole set when any of its lines matches. DISTINCT
            ' stops several matching lines of one set from duplicating rows.
            strSQL.AppendLine(" INNER JOIN (")
            strSQL.AppendLine(" SELECT DISTINCT B.DATA_NO, ")
            strSQL.AppendLine(" CASE WHEN B.SET_OYAKO_FL = 2 THEN B.SET_MEI_SEQ ELSE B.MEI_SEQ END AS MEI_SEQ ")
            strSQL.AppendLine(" FROM D12_URI_BD AS B  ")
            strSQL.AppendLine(" INNER JOIN M52_HIN AS M52 ON ")
            strSQL.AppendLine("  M52.HIN_CD = B.HIN_CD AND M52.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            strSQL.AppendLine("  B.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" WHERE ")
            ' Each optional filter ends with AND so the fixed conditions below complete this inner
            ' WHERE.
            If m_Joken.HinCd <> "" Then
                strSQL.AppendLine(" B.HIN_CD = '" & SqlEsc(m_Joken.HinCd) & "' AND ")
            End If
            If m_Joken.HinBnrCd1 <> "" Then
                strSQL.AppendLine(" M52.HIN_BNR_CD1 = '" & SqlEsc(m_Joken.HinBnrCd1) & "' AND ")
            End If
            If m_Joken.SoukoCd <> "" Then
                strSQL.AppendLine("  B.SOUKO_CD = '" & SqlEsc(m_Joken.SoukoCd) & "' AND ")
            End If
            ' Lines with no item-kind master row default to Hanbai and are kept only if that value
            ' equals Rent_Ikkatu.
            strSQL.AppendLine("  ISNULL(HNS.HIN_SYU_BNR," & CStr(FKDef.genmHinSyuBnr.Hanbai) & ") = " & CStr(FKDef.genmHinSyuBnr.Rent_Ikkatu) & " AND ")
            strSQL.AppendLine("  B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" ) AS KENSAKU_HIN ON ")
            strSQL.AppendLine("  B.DATA_NO = KENSAKU_HIN.DATA_NO AND ")
            strSQL.AppendLine("  (B.MEI_SEQ = KENSAKU_HIN.MEI_SEQ OR B.SET_MEI_SEQ = KENSAKU_HIN.MEI_SEQ) AND ")
            strSQL.AppendLine("  B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine("LEFT JOIN D13_URI_HENKYAK AS HEN ON ")
            strSQL.AppendLine(" HEN.DATA_NO = B.DATA_NO AND HEN.MEI_SEQ = B.MEI_SEQ AND HEN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine("INNER JOIN M32_TOKSK AS TK ON ")
            strSQL.AppendLine(" TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine("INNER JOIN M52_HIN AS HN ON ")
            strSQL.AppendLine(" HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine("LEFT JOIN M20_JIGYOUSYO AS M20 ON ")
            strSQL.AppendLine(" M20.JIGYOU_CD = H.JIGYOU_CD AND M20.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine("LEFT JOIN M50_SOUKO AS M50 ON ")
            strSQL.AppendLine(" M50.SOUKO_CD = B.SOUKO_CD AND M50.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine("LEFT JOIN M37_HAIHEN AS HAIKBN ON ")
            strSQL.AppendLine(" HAIKBN.HAIHEN_FL = " & CStr(FKDef.genmHaihenFl.UriHaitatu) & " AND HAIKBN.HAIHEN_CD = H.HAIT_KBN AND HAIKBN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine("LEFT JOIN M37_HAIHEN AS HENKBN ON ")
            strSQL.AppendLine(" HENKBN.HAIHEN_FL = " & CStr(FKDef.genmHaihenFl.UriHenkyaku) & " AND HENKBN.HAIHEN_CD = H.HENK_KBN AND HENKBN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            strSQL.AppendLine("  B.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine("LEFT JOIN ")
            ' HENSUM totals returns per line apart from the per-record HEN join, so the totals are
            ' not multiplied by the number of return rows.
            strSQL.AppendLine(" (SELECT DATA_NO, MEI_SEQ, SUM(HENK_SUR) AS SUR ")
            strSQL.AppendLine("  FROM D13_URI_HENKYAK ")
            strSQL.AppendLine("  WHERE KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            strSQL.AppendLine("  GROUP BY DATA_NO, MEI_SEQ ")
            strSQL.AppendLine(" ) AS HENSUM ON ")
            strSQL.AppendLine(" HENSUM.DATA_NO = B.DATA_NO AND HENSUM.MEI_SEQ = B.MEI_SEQ ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine("  ISNULL(HNS.HIN_SYU_BNR," & CStr(FKDef.genmHinSyuBnr.Hanbai) & ") = " & CStr(FKDef.genmHinSyuBnr.Rent_Ikkatu) & " AND ")
            strSQL.AppendLine(" B.SUR > 0 AND ")
            ' Inserted between the fixed conditions; the company-code test on the next line
            ' consumes the trailing AND of the last fragment.
            strSQL.Append(m_JokenSql)
            strSQL.AppendLine(" H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            ' Sorting by slip, line and return date keeps each line's return records together in
            ' date order.
            strSQL.Append(" ORDER BY ")
            strSQL.Append(" H.DEN_NO, B.LINE_NO, HEN.HENK_YMD ")

            ' A negative result from ExecuteAdapter is reported with a fixed message and the
            ' function falls through to -255.
            bytRtn = FK01.gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "")
            If bytRtn < 0 Then
                PO_ErrMsg = "売上データ、返却データの読み込みに失敗しました"
                Exit Try
            End If

            Return 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            ' Frame 0 is GetData itself, so the message names this class and method rather than
            ' the point where the exception was thrown.
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod().ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod().Name
        End Try
        Return -255
    End Function
#End Region

#Region "SubMakeJokenSql（条件SQL作成関数）"
    ''' <summary>
    ''' SubMakeJokenSql（内部：条件SQL作成関数）
    ''' </summary>
    Public Function SubMakeJokenSql(ByRef PO_ErrMsg As String) As Integer

        Dim bytRtn As Integer = -255
        Dim stbSql As System.Text.StringBuilder
        Dim ds As New DataSet
        Dim lngDenNo As Long


        ' Clearing is required because m_JokenSql outlives each call; without it, conditions from
        ' earlier searches would pile up.
        m_JokenSql.Length = 0
        stbSql = New System.Text.StringBuilder

        With m_Joken
            ' Covers all eight 0/1 combinations of the status flags; a value other than 0 or 1
            ' matches no branch, and then no status filter is added.
            If .ChkMiHen = 1 And _
               .ChkIchibuHen = 1 And _
               .ChkAllHen = 1 Then
                'すべてのデータ
                'なにもしない

            ElseIf .ChkMiHen = 0 And _
                   .ChkIchibuHen = 1 And _
                   .ChkAllHen = 1 Then
                'すべて返却済みを除く
                m_JokenSql.AppendLine(" ((IsNull(HENSUM.SUR, 0) <> 0 AND B.SUR - IsNull(HENSUM.SUR, 0) > 0) OR " & _
                                      "(IsNull(HENSUM.SUR, 0) <> 0 AND B.SUR - IsNull(HENSUM.SUR, 0) <= 0))  AND")


            ElseIf .ChkMiHen = 1 And _
                   .ChkIchibuHen = 1 And _
                   .ChkAllHen = 0 Then
                '未返却分を除く
                m_JokenSql.AppendLine(" ((IsNull(HENSUM.SUR, 0) = 0) OR " & _
                                     "(IsNull(HENSUM.SUR, 0) <> 0 AND B.SUR - IsNull(HENSUM.SUR, 0) > 0))  AND")

            ElseIf .ChkMiHen = 1 And _
                   .ChkIchibuHen = 0 And _
                   .ChkAllHen = 1 Then
                '一部返却済み除く
                m_JokenSql.AppendLine(" ((IsNull(HENSUM.SUR, 0) = 0) OR " & _
                                     "(IsNull(HENSUM.SUR, 0) <> 0 AND B.SUR - IsNull(HENSUM.SUR, 0) <= 0))  AND")


            ElseIf .ChkMiHen = 0 And _
                   .ChkIchibuHen = 0 And _
                   .ChkAllHen = 1 Then
                '全返却済みのみ
                m_JokenSql.AppendLine(" IsNull(HENSUM.SUR, 0) <> 0 AND B.SUR - IsNull(HENSUM.SUR, 0) <= 0  AND")

            ElseIf .ChkMiHen = 0 And _
                   .ChkIchibuHen = 1 And _
                   .ChkAllHen = 0 Then
                '一部返却済みのみ
                m_JokenSql.AppendLine(" IsNull(HENSUM.SUR, 0) <> 0 AND B.SUR - IsNull(HENSUM.SUR, 0) > 0  AND")

            ElseIf .ChkMiHen = 1 And _
                   .ChkIchibuHen = 0 And _
                   .ChkAllHen = 0 Then
                '未返却のみ
                m_JokenSql.AppendLine(" IsNull(HENSUM.SUR, 0) = 0 AND")

            ' This company-code test conflicts with the H.KAISYA_CD test GetData appends last
            ' unless gstrKaiCd equals this literal.
            ElseIf .ChkMiHen = 0 And _
                   .ChkIchibuHen = 0 And _
                   .ChkAllHen = 0 Then
                '全フラグOFF時は検索不可
                m_JokenSql.AppendLine(" H.KAISYA_CD = 'ZZZZZ' AND ")
            End If

            '返却予定日
            If .HenkYmdFr <> "" Then
                ' END_YMD is compared as text, so each bound must use the same fixed-width format
                ' as the column; both bounds are inclusive.
                m_JokenSql.AppendLine(" H.END_YMD >= '" & SqlEsc(.HenkYmdFr) & "' AND")
            End If
            If .HenkYmdTo <> "" Then
                m_JokenSql.AppendLine(" H.END_YMD <= '" & SqlEsc(.HenkYmdTo) & "' AND")
            End If

            '売上データの伝票番号
            If .UriDenNo <> "" Then
                ' The slip number is parsed and embedded unquoted; input such as 12A adds 1 = 0,
                ' so the search returns no rows instead of failing.
                If Long.TryParse(.UriDenNo.Trim, lngDenNo) Then
                    m_JokenSql.AppendLine(" H.DEN_NO = " & lngDenNo.ToString & " AND")
                Else
                    m_JokenSql.AppendLine(" 1 = 0 AND")
                End If
            End If

            '営業所
            If .JigyouCd <> "" Then
                m_JokenSql.AppendLine(" H.JIGYOU_CD = '" & SqlEsc(.JigyouCd) & "' AND ")
            End If

            '担当者
            If .TanCd <> "" Then
                m_JokenSql.AppendLine(" H.TAN_CD = '" & SqlEsc(.TanCd) & "' AND ")
            End If

            '対象得意先
            If .TokskCd <> "" Then
                m_JokenSql.AppendLine(" H.TOKSK_CD = '" & SqlEsc(.TokskCd) & "' AND")
            End If

            '納入先名
            If .NounyuNm <> "" Then
                ' Substring match on either delivery-name column; SqlEsc only doubles quotes, so %
                ' and _ typed by the user keep their LIKE meaning.
                m_JokenSql.AppendLine("(H.NOUNYU_NM1 LIKE '%" & SqlEsc(.NounyuNm) & "%' OR H.NOUNYU_NM2 LIKE  '%" & SqlEsc(.NounyuNm) & "%') AND")
            End If
        End With

        ' This is the only return, so GetData's check for a negative result never stops the query
        ' here.
        Return 0
    End Function
#End Region

End Module
