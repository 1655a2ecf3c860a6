' Builds and runs the query behind a supplier-return list of purchase lines. SubMakeJokenSql turns
' the shared condition set MDL_LS05_Main.m_Joken into WHERE fragments held in m_JokenSql. GetData
' rebuilds those fragments on every call, places them inside a fixed SELECT and fills the caller's
' DataSet. The SELECT joins purchase headers and details to their return records, their masters
' and a per-line sum of returned quantity. Every table in the query is limited to the company code
' FK01.gstrKaiCd.
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields
Imports System.Text
Imports FarPoint.Win.Spread
Module ReturnListDataAccess
    ''' <summary>
    ''' Holds the condition fragments shared by SubMakeJokenSql and GetData. Each fragment ends with
    ''' "AND", so GetData must append a closing condition after it.
    ''' </summary>
    Public m_JokenSql As New StringBuilder

    ''' <summary>
    ''' Condition set read by SubMakeJokenSql. The three Chk flags are compared only with 0 and 1.
    ''' An empty string field adds no filter for that column.
    ''' </summary>
    Public Structure Joken '実行条件
        Dim ChkMiHen As Integer
        Dim ChkIchibuHen As Integer
        Dim ChkAllHen As Integer
        Dim HenkYmdFr As String
        Dim HenkYmdTo As String
        Dim SirDenNo As String
        Dim JigyouCd As String
        Dim TanCd As String
        Dim SoukoCd As String
        Dim SirskCd As String
        Dim ChokusoNm As String
        Dim HinCd As String
        Dim HinBnrCd1 As String

        ''' <summary>
        ''' Resets every field to 0 or "". After this, SubMakeJokenSql adds only the fragment that
        ''' is chosen when all three flags are 0.
        ''' </summary>
        Public Sub Initialize()
            Me.ChkMiHen = 0
            Me.ChkIchibuHen = 0
            Me.ChkAllHen = 0
            Me.HenkYmdFr = ""
            Me.HenkYmdTo = ""
            Me.SirDenNo = ""
            Me.JigyouCd = ""
            Me.TanCd = ""
            Me.SoukoCd = ""
            Me.SirskCd = ""
            Me.ChokusoNm = ""
            Me.HinBnrCd1 = ""
            Me.HinCd = ""

        End Sub
    End Structure

    ''機能：SQL文字列値のエスケープ
    Private Function SqlText(ByVal value As String) As String
        ' Doubles each single quote so the value stays inside a '...' SQL literal; for example
        ' O'Neil becomes O''Neil.
        Return Replace(value, "'", "''")
    End Function

    ''機能：出力する元となるデータの取得
    ''引数：PO_ds ：データーセット
    ''　　：PO_ErrMsg ：エラーメッセージ
    ''戻値：0：成功　-255：失敗
    Public Function GetData( _
    ByRef PO_ds As DataSet, _
    ByRef PO_ErrMsg As String _
    ) As Integer

        Dim sbSqlString As New StringBuilder
        ' Starts at -255 so that every early Return and the Catch path report failure. Only a
        ' completed query sets it to 0.
        Dim intRtn As Integer = -255

        Try

            'エラーメッセージクリア
            PO_ErrMsg = ""

            '抽出条件SQL作成
            If SubMakeJokenSql(PO_ErrMsg) < 0 Then Return intRtn

            '取得sql作成
            sbSqlString.Length = 0
            ' Each fragment ends in a space or a line break, so pieces appended one after another
            ' do not run into each other.
            sbSqlString.AppendLine("SELECT ")
            sbSqlString.AppendLine(" H.DATA_NO AS SIR_DATA_NO, ")
            sbSqlString.AppendLine(" B.MEI_SEQ AS SIR_MEI_SEQ, ")

            ' The state comes from the line quantity B.SUR and the total returned HENSUM.SUR. With
            ' SUR 10 and nothing returned, the state is 0. With returns of 3 and 4 (sum 7), it is
            ' 1. With returns summing to 10 or more, it is 2.
            sbSqlString.AppendLine(" CASE WHEN IsNull(HENSUM.SUR, 0) = 0 THEN 0  ")
            sbSqlString.AppendLine("      WHEN B.SUR - IsNull(HENSUM.SUR, 0) > 0 THEN 1  ")
            sbSqlString.AppendLine("      ELSE 2 END AS HEN_STATE_KBN, ")

            sbSqlString.AppendLine(" H.DEN_NO, ")
            sbSqlString.AppendLine(" B.LINE_NO, ")
            sbSqlString.AppendLine(" H.SIRSK_CD, ")
            sbSqlString.AppendLine(" SK.SIRSK_RM, ")
            sbSqlString.AppendLine(" H.CHOKUSO_NM1, ")
            sbSqlString.AppendLine(" IsNull(M20.JIGYOU_RM, '') AS JIGYOU_RM, ")
            sbSqlString.AppendLine(" H.HAIT_YMD, ")
            sbSqlString.AppendLine(" IsNull(HAIKBN.HAIHEN_NM, '') AS HAIT_KBN_NM, ")
            sbSqlString.AppendLine(" B.HIN_CD, ")
            sbSqlString.AppendLine(" B.HIN_NM1, ")
            sbSqlString.AppendLine(" IsNull(M50.SOUKO_RM, '') AS SOUKO_RM, ")
            sbSqlString.AppendLine(" IsNull(HENKBN.HAIHEN_NM, '') AS HENK_KBN_NM, ")
            sbSqlString.AppendLine(" H.END_YMD AS HENK_YOTEI_YMD, ")
            sbSqlString.AppendLine(" B.SUR AS SIR_SUR, ")
            ' The remainder uses the summed returns, not the single return record on the row. SUR
            ' 10 with returns 3 and 4 gives 3 on both rows.
            sbSqlString.AppendLine(" (B.SUR - IsNull(HENSUM.SUR, 0)) AS HENK_ZAN, ")
            ' A line with no return record gets '' and 0 here instead of NULL.
            sbSqlString.AppendLine(" ISNULL(HEN.HENK_YMD,'') AS HENK_YMD, ")
            sbSqlString.AppendLine(" ISNULL(HEN.HENK_SUR,0) AS HENK_SUR ")

            sbSqlString.AppendLine("FROM ")
            sbSqlString.AppendLine(" D31_SIR_HD AS H ")

            sbSqlString.AppendLine("INNER JOIN D32_SIR_BD AS B ON ")
            ' The company code is repeated on each join because every table is keyed by it.
            sbSqlString.AppendLine(" B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = " & "'" & SqlText(FK01.gstrKaiCd) & "' ")
            ' A detail line with several return records yields one output row per record. A line
            ' with none still appears once because this is a LEFT JOIN.
            sbSqlString.AppendLine("LEFT JOIN D33_SIR_HENKYAK AS HEN ON ")
            sbSqlString.AppendLine(" HEN.DATA_NO = B.DATA_NO AND HEN.MEI_SEQ = B.MEI_SEQ AND HEN.KAISYA_CD = " & "'" & SqlText(FK01.gstrKaiCd) & "' ")

            sbSqlString.AppendLine("INNER JOIN M42_SIRSK AS SK ON ")
            sbSqlString.AppendLine(" SK.SIRSK_CD = H.SIRSK_CD AND SK.KAISYA_CD = " & "'" & SqlText(FK01.gstrKaiCd) & "' ")
            sbSqlString.AppendLine("INNER JOIN M52_HIN AS HN ON ")
            sbSqlString.AppendLine(" HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = " & "'" & SqlText(FK01.gstrKaiCd) & "' ")

            sbSqlString.AppendLine("LEFT JOIN M20_JIGYOUSYO AS M20 ON ")
            sbSqlString.AppendLine(" M20.JIGYOU_CD = H.JIGYOU_CD AND M20.KAISYA_CD = " & "'" & SqlText(FK01.gstrKaiCd) & "' ")
            sbSqlString.AppendLine("LEFT JOIN M50_SOUKO AS M50 ON ")
            sbSqlString.AppendLine(" M50.SOUKO_CD = B.SOUKO_CD AND M50.KAISYA_CD = " & "'" & SqlText(FK01.gstrKaiCd) & "' ")

            sbSqlString.AppendLine("LEFT JOIN M37_HAIHEN AS HAIKBN ON ")
            sbSqlString.AppendLine(" HAIKBN.HAIHEN_FL = 2 AND HAIKBN.HAIHEN_CD = H.HAIT_KBN AND HAIKBN.KAISYA_CD = " & "'" & SqlText(FK01.gstrKaiCd) & "' ")
            sbSqlString.AppendLine("LEFT JOIN M37_HAIHEN AS HENKBN ON ")
            sbSqlString.AppendLine(" HENKBN.HAIHEN_FL = 3 AND HENKBN.HAIHEN_CD = H.HENK_KBN AND HENKBN.KAISYA_CD = " & "'" & SqlText(FK01.gstrKaiCd) & "' ")

            sbSqlString.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            sbSqlString.AppendLine("  B.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = " & "'" & SqlText(FK01.gstrKaiCd) & "' ")

            ' Aggregates all return records per DATA_NO and MEI_SEQ. State and remainder are
            ' therefore the same on every row of a line, whatever HEN row it is joined with.
            sbSqlString.AppendLine("LEFT JOIN ")
            sbSqlString.AppendLine(" (SELECT DATA_NO, MEI_SEQ, SUM(HENK_SUR) AS SUR ")
            sbSqlString.AppendLine("  FROM D33_SIR_HENKYAK ")
            sbSqlString.AppendLine("  WHERE KAISYA_CD = " & "'" & SqlText(FK01.gstrKaiCd) & "' ")
            sbSqlString.AppendLine("  GROUP BY DATA_NO, MEI_SEQ ")
            sbSqlString.AppendLine(" ) AS HENSUM ON ")
            sbSqlString.AppendLine(" HENSUM.DATA_NO = B.DATA_NO AND HENSUM.MEI_SEQ = B.MEI_SEQ ")

            sbSqlString.AppendLine("WHERE ")
            ' Testing an HNS column in WHERE drops rows with no matching M62_HIN_SYU record, even
            ' though that table is joined with LEFT JOIN.
            sbSqlString.AppendLine(" HNS.HIN_SYU_BNR = 101 AND ")
            sbSqlString.AppendLine(" B.SUR > 0 AND ")

            ' Either adds nothing or adds fragments ending in "AND". The company-code test that
            ' follows completes the WHERE clause in both cases.
            sbSqlString.Append(m_JokenSql)

            sbSqlString.AppendLine(" H.KAISYA_CD = " & "'" & SqlText(FK01.gstrKaiCd) & "' ")

            sbSqlString.Append(" ORDER BY ")

            ' Sorting by HENK_YMD last lists the return records of one detail line in date order.
            sbSqlString.Append(" H.DEN_NO, B.LINE_NO, HEN.HENK_YMD ")

            ' A negative result from ExecuteAdapter is treated as failure. The error text is set
            ' and -255 is returned.
            If FK01.gcnnMain.ExecuteAdapter(sbSqlString.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "仕データおよび仕入返却データの読み込みに失敗しました"
                Return intRtn
            End If

            intRtn = 0

        Catch ex As Exception
            ' GetFrame(0) is this method's own frame. The message therefore carries the exception
            ' text, the declaring type and the method name.
            Dim objStFrm As New StackFrame
            objStFrm = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStFrm.GetMethod.ReflectedType.ToString & vbCrLf & objStFrm.GetMethod.Name

        End Try
        Return intRtn
    End Function
    ''機能：抽出条件SQL作成
    ''引数：PO_ErrMsg ：エラーメッセージ
    ''戻値：0：成功
    Public Function SubMakeJokenSql(ByRef PO_ErrMsg As String) As Integer '1.0.6.0
        ' Cleared first because the builder is module-level and is rebuilt on each GetData call.
        m_JokenSql.Length = 0
        Dim sbSqlString As New StringBuilder
        Dim ds As New DataSet
        Dim intRtn As Integer = -255

        ' Reads the shared m_Joken directly, so the result reflects whatever the screen last
        ' stored there.
        With MDL_LS05_Main.m_Joken


            '---------------------------------
            '返品状態
            '---------------------------------
            If .ChkMiHen = 1 And .ChkIchibuHen = 1 And .ChkAllHen = 1 Then
            ' Each combination of the three flags selects matching HEN_STATE_KBN states. ChkMiHen
            ' matches state 0, ChkIchibuHen state 1 and ChkAllHen state 2. All three set needs no
            ' filter, so the first branch adds nothing. A flag value other than 0 or 1 matches no
            ' branch and leaves the states unfiltered.
            ElseIf .ChkMiHen = 0 And .ChkIchibuHen = 1 And .ChkAllHen = 1 Then
                m_JokenSql.AppendLine(" ((IsNull(HENSUM.SUR, 0) <> 0 AND B.SUR - IsNull(HENSUM.SUR, 0) > 0) OR (IsNull(HENSUM.SUR, 0) <> 0 AND B.SUR - IsNull(HENSUM.SUR, 0) <= 0))  AND")
            ElseIf .ChkMiHen = 1 And .ChkIchibuHen = 1 And .ChkAllHen = 0 Then
                m_JokenSql.AppendLine(" ((IsNull(HENSUM.SUR, 0) = 0) OR (IsNull(HENSUM.SUR, 0) <> 0 AND B.SUR - IsNull(HENSUM.SUR, 0) > 0))  AND")
            ElseIf .ChkMiHen = 1 And .ChkIchibuHen = 0 And .ChkAllHen = 1 Then
                m_JokenSql.AppendLine(" ((IsNull(HENSUM.SUR, 0) = 0) OR (IsNull(HENSUM.SUR, 0) <> 0 AND B.SUR - IsNull(HENSUM.SUR, 0) <= 0))  AND")
            ElseIf .ChkMiHen = 0 And .ChkIchibuHen = 0 And .ChkAllHen = 1 Then
                m_JokenSql.AppendLine(" IsNull(HENSUM.SUR, 0) <> 0 AND B.SUR - IsNull(HENSUM.SUR, 0) <= 0  AND")
            ElseIf .ChkMiHen = 0 And .ChkIchibuHen = 1 And .ChkAllHen = 0 Then
                m_JokenSql.AppendLine(" IsNull(HENSUM.SUR, 0) <> 0 AND B.SUR - IsNull(HENSUM.SUR, 0) > 0  AND")
            ElseIf .ChkMiHen = 1 And .ChkIchibuHen = 0 And .ChkAllHen = 0 Then
                m_JokenSql.AppendLine(" IsNull(HENSUM.SUR, 0) = 0 AND")
            ElseIf .ChkMiHen = 0 And .ChkIchibuHen = 0 And .ChkAllHen = 0 Then
                ' With no state chosen, this requires H.KAISYA_CD to be the literal 'ZZZZZ'.
                ' GetData also requires it to equal FK01.gstrKaiCd, so rows can come back only
                ' when the company code is that literal.
                m_JokenSql.AppendLine(" H.KAISYA_CD = 'ZZZZZ' AND ")
            End If

            '---------------------------------
            '返品完了予定日(開始)
            '---------------------------------
            If .HenkYmdFr <> "" Then
                ' The From and To bounds are each optional and both inclusive. Either can be given
                ' alone.
                m_JokenSql.AppendLine(" H.END_YMD >= '" & SqlText(.HenkYmdFr) & "' AND")
            End If

            '---------------------------------
            '返品完了予定日(終了)
            '---------------------------------
            If .HenkYmdTo <> "" Then
                m_JokenSql.AppendLine(" H.END_YMD <= '" & SqlText(.HenkYmdTo) & "' AND")
            End If

            '---------------------------------
            '仕伝票番号
            '---------------------------------
            If .SirDenNo <> "" Then
                m_JokenSql.AppendLine(" H.DEN_NO = '" & SqlText(.SirDenNo) & "' AND")
            End If

            '---------------------------------
            '事業所コード
            '---------------------------------
            If .JigyouCd <> "" Then
                m_JokenSql.AppendLine(" H.JIGYOU_CD = '" & SqlText(.JigyouCd) & "' AND ")
            End If

            '---------------------------------
            '担当コード
            '---------------------------------
            If .TanCd <> "" Then
                m_JokenSql.AppendLine(" H.TAN_CD = '" & SqlText(.TanCd) & "' AND ")
            End If

            '---------------------------------
            '倉庫コード
            '---------------------------------
            If .SoukoCd <> "" Then
                m_JokenSql.AppendLine(" B.SOUKO_CD = '" & SqlText(.SoukoCd) & "' AND ")
            End If

            '---------------------------------
            '仕入先コード
            '---------------------------------
            If .SirskCd <> "" Then
                m_JokenSql.AppendLine(" H.SIRSK_CD = '" & SqlText(.SirskCd) & "' AND")
            End If

            '---------------------------------
            '直送先名
            '---------------------------------
            If .ChokusoNm <> "" Then
                ' Matches the text anywhere in either name field. SqlText doubles quotes only, so
                ' % and _ typed by the user keep their LIKE meaning.
                m_JokenSql.AppendLine("(H.CHOKUSO_NM1 LIKE '%" & SqlText(.ChokusoNm) & "%' OR H.CHOKUSO_NM2 LIKE  '%" & SqlText(.ChokusoNm) & "%') AND")
            End If

            '---------------------------------
            '商品コード
            '---------------------------------
            If .HinCd <> "" Then
                m_JokenSql.AppendLine(" B.HIN_CD = '" & SqlText(.HinCd) & "' AND")
            End If

            '---------------------------------
            '品分類コード1
            '---------------------------------
            If .HinBnrCd1 <> "" Then
                m_JokenSql.AppendLine(" HN.HIN_BNR_CD1 = '" & SqlText(.HinBnrCd1) & "' AND")
            End If


        End With 'm_Joken

        '戻り値設定
        intRtn = 0

        ' Every path reaching here returns 0; GetData still checks for a negative result.
        Return intRtn

    End Function

End Module
