' Builds and runs the SQL behind a shipping-instruction print screen. Search conditions in the
' Joken structure, reached through the module-level m_Joken, are turned by SubMakeJokenSql into
' AND-terminated predicates in the shared m_JokenSql buffer. GetData_Denpyo closes that buffer
' with the company filter to list matching order headers. GetData_Meisai loads header and line
' detail for the chosen order numbers: the rows of m_dtPrintOn, or the single m_Joken.JDataNo when
' m_sokuden is set. Update_DENHA_FL marks those same headers as issued inside one transaction,
' while ReadUnyo_Kyoyu and WriteUnyo_Kyoyu load and save the guide text and print options under
' the DL06 key.
Option Explicit On
Option Strict Off
Imports VB = Microsoft.VisualBasic
Module MDL_DL06_001

     '条件用変数
    Public Structure Joken
        ''' <summary>
        ''' Holds both the search filters and the print options. For SubMakeJokenSql an empty string
        ''' filter means no condition, and a non-empty JDataNo overrides every other filter,
        ''' including HakkoKbn.
        ''' </summary>
        Public HakkoKbn As enmHakkoKbn      '発行区分
        Public JDataNo As String            '受注データNo
        Public ChgYmdFr As String           '出荷指示書発行日From
        Public ChgYmdTo As String           '出荷指示書発行日To
        Public Annai As String              '案内文

        '出力オプション
        Public SurInjiDecZero As enmInjiDecimalZero     '数量小数点以下0印字'
        Public TankaInjiDecZero As enmInjiDecimalZero   '単価小数点以下0印字
        ''' <summary>
        ''' These two flags are saved as "1" or "0" by WriteUnyo_Kyoyu, and on reading only a stored
        ''' "0" turns them off.
        ''' </summary>
        Public InjiHinCd As Boolean                     '品名を印刷する（コード）
        Public InjiHinNm2 As Boolean                    '品名を印刷する（名称2）

        Public JyuNoFr As String            '受注No From
        Public JyuNoTo As String            '受注No To
        Public DenYmdFr As String           '伝票日付From
        Public DenYmdTo As String           '伝票日付To
        Public StartYmdFr As String 'スタート日From
        Public StartYmdTo As String 'スタート日To
        Public TokskCd As String            '得意先コード
        Public TokskNm_Like As String       '得意先名
        Public NounyuCd As String           '納品先コード
        Public NounyuNm_Like As String      '納品先名
        Public JigyouCd As String           '事業所コード
        Public BukaCd As String             '部課コード
        Public TanCd As String              '担当者コード
        Public Tekiyou_Like As String       '摘要
        Public TokskTno_Like As String      '得意先手入力
        Public HinCd As String              '品名コード
        Public HinNm_Like As String         '品名
        Public Kenmei_Like As String        '件名
        Public Bikou_Like As String         '備考
        ''' <summary>
        ''' All adds no condition. MarkOn and MarkOff keep headers that have at least one line whose
        ''' CHECK_MK is 1 or 0.
        ''' </summary>
        Public Mark As enmMark              'チェックマーク
        Public Inpman As String             '入力者
        Public SortTokskCd As Boolean       '得意先コード順ソート
        Public SokudenPreviewOn As Boolean
        ''' <summary>
        ''' Resets every filter to empty and the print options to their defaults, then lets the
        ''' stored settings override the guide text and print options.
        ''' </summary>
        Public Sub Initialize()
            'Joken構造体初期化処理'
            HakkoKbn = enmHakkoKbn.Yet
            JDataNo = ""
            ChgYmdFr = ""
            ChgYmdTo = ""
            Annai = ""

            SurInjiDecZero = enmInjiDecimalZero.Space
            TankaInjiDecZero = enmInjiDecimalZero.Space
            ' Under Option Strict Off the integer 1 converts to True for these Boolean fields, so
            ' both the code and the second name are printed by default.
            InjiHinCd = 1
            InjiHinNm2 = 1

            ' Runs after the guide text and print options have been defaulted and writes its
            ' results into m_Joken, so on that instance a stored setting replaces the default just
            ' set.
            ReadUnyo_Kyoyu()

            JyuNoFr = ""
            JyuNoTo = ""
            DenYmdFr = ""
            DenYmdTo = ""
            StartYmdFr = ""
            StartYmdTo = ""
            TokskCd = ""
            TokskNm_Like = ""
            NounyuCd = ""
            NounyuNm_Like = ""

            ' The office filter starts at the login office only when the shared setting asks for
            ' it; otherwise the search covers every office.
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                JigyouCd = gstrInpJigyou
            Else
                JigyouCd = ""
            End If
            BukaCd = ""
            TanCd = ""
            Tekiyou_Like = ""
            TokskTno_Like = ""
            HinCd = ""
            HinNm_Like = ""
            Kenmei_Like = ""
            Bikou_Like = ""
            Mark = enmMark.All
            Inpman = ""
            SortTokskCd = False
            SokudenPreviewOn = True
        End Sub
    End Structure

    ''' <summary>
    ''' Selects headers by issue flag. All adds no DENHA_FL condition, Yet requires '0', and Already
    ''' requires '1', the value that Update_DENHA_FL writes.
    ''' </summary>
    Enum enmHakkoKbn
        All = 0
        Yet = 1
        Already = 2
    End Enum

    ''' <summary>
    ''' Saved as integer text (Nasi "0", Zero "1", Space "2") by WriteUnyo_Kyoyu and parsed back by
    ''' ReadUnyo_Kyoyu, so renumbering members would change the meaning of settings already saved.
    ''' </summary>
    Enum enmInjiDecimalZero
        Nasi = 0
        Zero = 1
        Space = 2
    End Enum

    Enum enmMark
        All = 0
        MarkOn = 1
        MarkOff = 2
    End Enum

    'WHERE句文字列格納ﾊﾞｯﾌｧ
    Public m_JokenSql As New System.Text.StringBuilder

    '''<summary>
    '''伝票データ取得関数
    '''</summary>
    ''' <returns>=0:正常、それ以外:異常</returns>
    ''' <remarks></remarks>
    Public Function GetData_Denpyo(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        'ワークバッファ
        Dim SQL As New System.Text.StringBuilder
        ' Stays -255 unless every step below succeeds, so any Exit Try or caught exception returns
        ' this failure code.
        GetData_Denpyo = -255
        Try
            PO_ErrMsg = ""
            SQL.Length = 0
            ' The body join yields one row per order line, and the DISTINCT subquery collapses
            ' these back to one row per header. The outer SELECT then applies the ordering to the
            ' deduplicated rows.
            SQL.AppendLine("SELECT A.* FROM ")
            SQL.AppendLine("(")
            SQL.AppendLine("SELECT DISTINCT ")
            SQL.AppendLine(" H.DEN_YMD, ")
            SQL.AppendLine(" H.JDATA_NO, ")
            SQL.AppendLine(" H.JYU_NO, ")
            SQL.AppendLine(" H.HAIT_YMD, ")
            SQL.AppendLine(" H.START_YMD, ")
            SQL.AppendLine(" H.KIKAN_END_YMD,")
            SQL.AppendLine(" H.END_YMD, ")
            SQL.AppendLine(" H.TOKSK_CD, ")
            SQL.AppendLine(" H.TOKSK_NM1, ")
            SQL.AppendLine(" H.TOKSK_NM2, ")
            SQL.AppendLine(" H.NOUNYU_CD, ")
            SQL.AppendLine(" H.NOUNYU_NM1, ")
            SQL.AppendLine(" H.NOUNYU_NM2, ")
            SQL.AppendLine(" H.POST_NO, ")
            SQL.AppendLine(" H.ADR1, ")
            SQL.AppendLine(" H.ADR2, ")
            SQL.AppendLine(" H.TELNO, ")
            SQL.AppendLine(" H.GOTANTOU, ")
            SQL.AppendLine(" H.KENMEI, ")

            SQL.AppendLine(" IsNull(TK.KEISYO_NM, '') AS KEISYO_NM, ")
            SQL.AppendLine(" IsNull(TK.POST_NO, '') AS TOKSK_POST_NO, ")
            SQL.AppendLine(" IsNull(TK.ADR1, '') AS TOKSK_ADR1, ")
            SQL.AppendLine(" IsNull(TK.ADR2, '') AS TOKSK_ADR2, ")
            SQL.AppendLine(" IsNull(TK.TELNO, '') AS TOKSK_TELNO, ")
            SQL.AppendLine(" IsNull(TK.FAXNO, '') AS TOKSK_FAXNO, ")

            SQL.AppendLine(" IsNull(NN.KEISYO_NM, '') AS NOUNYU_KEISYO_NM, ")
            SQL.AppendLine(" IsNull(NN.BIKOU, '') AS NOUNYU_BIKOU, ")

            SQL.AppendLine(" IsNull(CO.KAISYA_NM, '') AS KAISYA_NM, ")
            SQL.AppendLine(" IsNull(CO.POST_NO, '') AS KAISYA_POST_NO, ")
            SQL.AppendLine(" IsNull(CO.ADR1, '') AS KAISYA_ADR1, ")
            SQL.AppendLine(" IsNull(CO.ADR2, '') AS KAISYA_ADR2, ")
            SQL.AppendLine(" IsNull(CO.TELNO, '') AS KAISYA_TELNO, ")
            SQL.AppendLine(" IsNull(CO.FAXNO, '') AS KAISYA_FAXNO, ")

            SQL.AppendLine(" IsNull(TN.TAN_RM, '') AS TAN_RM, ")
            SQL.AppendLine(" IsNull(TN.TAN_NM, '') AS TAN_NM, ")

            SQL.AppendLine(" IsNull(JG.JIGYOU_NM, '') AS JIGYOU_NM, ")
            SQL.AppendLine(" IsNull(JG.PRINT_MOJI1, '') AS PRINT_MOJI1, ")
            SQL.AppendLine(" IsNull(JG.PRINT_MOJI2, '') AS PRINT_MOJI2, ")
            SQL.AppendLine(" IsNull(JG.PRINT_MOJI3, '') AS PRINT_MOJI3, ")

            SQL.AppendLine(" IsNull(INP.TAN_RM, '') AS INPMAN_RM ")
            SQL.AppendLine("FROM ")
            SQL.AppendLine(" D06_JYU_HD AS H ")
            ' The body is joined only so that line-level filters (item code, item name, remarks,
            ' check mark) can match; none of its columns are selected.
            SQL.AppendLine(" INNER JOIN D07_JYU_BD AS B ON B.JDATA_NO = H.JDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' This is an inner join, so a header whose customer code has no row in the customer
            ' master is left out of the list.
            SQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")

            SQL.AppendLine(" LEFT JOIN M33_NOUNYUSAKI AS NN ON NN.NOUNYU_CD = H.NOUNYU_CD AND NN.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' The company row is joined by company code alone, so its name, address and phone
            ' numbers repeat on every header row.
            SQL.AppendLine(" LEFT JOIN M02_KAISYA AS CO ON CO.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON JG.JIGYOU_CD = H.JIGYOU_CD AND JG.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' The tanto master is joined a second time, as INP, to turn the header's INPMAN code
            ' into its TAN_RM value.
            SQL.AppendLine(" LEFT JOIN M29_TANTO AS INP ON INP.TAN_CD = H.INPMAN AND INP.KAISYA_CD = '" & gstrKaiCd & "' ")

            '条件
            SubMakeJokenSql(PO_ErrMsg)

            ' m_JokenSql, filled just before, is either empty or a run of predicates that each end
            ' in AND. The company condition appended after it therefore completes the WHERE clause
            ' in both cases.
            SQL.AppendLine("WHERE ")
            SQL.Append(m_JokenSql)
            SQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            SQL.AppendLine(") AS A ")
            SQL.AppendLine(" ORDER BY ")
            ' Newest slip date first, then the highest data number within the same date.
            SQL.AppendLine(" A.DEN_YMD DESC, A.JDATA_NO DESC ")

            '既存テーブル削除
            Try
                ' Drops an earlier Denpyo table so the adapter fills a fresh one. The empty Catch
                ' covers the first call, when Remove throws because no such table exists yet.
                PO_ds.Tables.Remove("Denpyo")
            Catch ex As Exception
            End Try

            '読込実行
            If gcnnMain.ExecuteAdapter(SQL.ToString, PO_ds, "Denpyo") < 0 Then
                ' A negative adapter result counts as a failed read.
                PO_ErrMsg = "伝票データの読み込みに失敗しました"
                Exit Try
            End If

            ' Keeps a module-level reference to the loaded table for other code in the program.
            m_dtDenpyo = PO_ds.Tables("Denpyo")

            GetData_Denpyo = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message gives the exception text
            ' followed by the module and method name.
            Dim objSt As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() + vbCrLf + vbCrLf + objSt.GetMethod().ReflectedType.ToString() & vbCrLf & objSt.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' Rebuilds m_JokenSql from m_Joken as zero or more predicates, each ending in " AND ", and
    ''' leaves the caller to append a final condition. Example: HakkoKbn Yet with TokskCd "A01" and
    ''' nothing else gives " H.DENHA_FL = '0' AND " then " H.TOKSK_CD = 'A01' AND ".
    ''' </summary>
    Public Function SubMakeJokenSql(ByRef PO_ErrMsg As String) As Integer

        ' Clears the shared buffer first so conditions from an earlier search never carry over.
        m_JokenSql.Length = 0

        Dim ds As New DataSet

        SubMakeJokenSql = -255

        With m_Joken
            If .JDataNo <> "" Then
                ' FormatJDataNo reduces the value to plain digits, so it is inserted unquoted. A
                ' non-numeric value throws out of this function into the caller's Catch.
                m_JokenSql.AppendLine(" H.JDATA_NO = " & FormatJDataNo(.JDataNo) & " AND ")
                SubMakeJokenSql = 0
            Else
                ' All falls through without any condition on the issue flag.
                Select Case .HakkoKbn
                    Case enmHakkoKbn.Yet
                        m_JokenSql.AppendLine(" H.DENHA_FL = '0' AND ")

                    Case enmHakkoKbn.Already
                        m_JokenSql.AppendLine(" H.DENHA_FL = '1' AND ")
                End Select

                If .ChgYmdFr <> "" Then
                    ' The From day starts at 00:00:00 and the To day ends at 23:59:59, so both
                    ' endpoint days are included in full when CHG_YMD holds a time.
                    m_JokenSql.AppendLine(" H.CHG_YMD >= '" & Com06.Com06_DayFmt(.ChgYmdFr) & " 00:00:00' AND ")
                End If
                If .ChgYmdTo <> "" Then
                    m_JokenSql.AppendLine(" H.CHG_YMD <= '" & Com06.Com06_DayFmt(.ChgYmdTo) & " 23:59:59' AND ")
                End If
                ' Emptiness is tested on the trimmed value, and the comparison is textual against
                ' the trimmed column. The range is therefore lexical: with From "10", an order
                ' number "9" also passes, since "9" sorts after "10".
                If .JyuNoFr.Trim <> "" Then
                    m_JokenSql.AppendLine(" LTRIM(RTRIM(H.JYU_NO)) >= '" & Replace(.JyuNoFr, "'", "''") & "' AND ")
                End If
                If .JyuNoTo.Trim <> "" Then
                    m_JokenSql.AppendLine(" LTRIM(RTRIM(H.JYU_NO)) <= '" & Replace(.JyuNoTo, "'", "''") & "' AND ")
                End If
                If .DenYmdFr <> "" Then
                    ' Date bounds are compared as quoted literals against the column, with each
                    ' single quote doubled.
                    m_JokenSql.AppendLine(" H.DEN_YMD >= '" & Replace(.DenYmdFr, "'", "''") & "' AND ")
                End If
                If .DenYmdTo <> "" Then
                    m_JokenSql.AppendLine(" H.DEN_YMD <= '" & Replace(.DenYmdTo, "'", "''") & "' AND ")
                End If
                If .StartYmdFr <> "" Then
                    m_JokenSql.AppendLine(" H.START_YMD >= '" & Replace(.StartYmdFr, "'", "''") & "' AND ")
                End If
                If .StartYmdTo <> "" Then
                    m_JokenSql.AppendLine(" H.START_YMD <= '" & Replace(.StartYmdTo, "'", "''") & "' AND ")
                End If
                If .TokskCd <> "" Then
                    ' Codes are matched exactly, and each single quote is doubled so it stays
                    ' inside the literal.
                    m_JokenSql.AppendLine(" H.TOKSK_CD = '" & Replace(.TokskCd, "'", "''") & "' AND ")
                End If
                If .TokskNm_Like <> "" Then
                    ' Name searches are substring matches on either name line. LOWER on both sides
                    ' makes them case-insensitive, and the N prefix keeps the pattern a Unicode
                    ' literal.
                    m_JokenSql.AppendLine(" (LOWER(H.TOKSK_NM1) LIKE LOWER( N'%" & Com06.Com06_ForSql(.TokskNm_Like, False) & "%') OR " & _
                        " LOWER(H.TOKSK_NM2) LIKE LOWER( N'%" & Com06.Com06_ForSql(.TokskNm_Like, False) & "%')) AND ")
                End If
                If .NounyuCd <> "" Then
                    m_JokenSql.AppendLine(" H.NOUNYU_CD = '" & Replace(.NounyuCd, "'", "''") & "' AND ")
                End If
                If .NounyuNm_Like <> "" Then
                    m_JokenSql.AppendLine(" (LOWER(H.NOUNYU_NM1) LIKE LOWER( N'%" & Com06.Com06_ForSql(.NounyuNm_Like, False) & "%') OR " & _
                        " LOWER(H.NOUNYU_NM2) LIKE LOWER( N'%" & Com06.Com06_ForSql(.NounyuNm_Like, False) & "%')) AND ")
                End If
                If .JigyouCd <> "" Then
                    m_JokenSql.AppendLine(" H.JIGYOU_CD = '" & Replace(.JigyouCd, "'", "''") & "' AND ")
                End If
                If .BukaCd <> "" Then
                    m_JokenSql.AppendLine(" H.BUKA_CD = '" & Replace(.BukaCd, "'", "''") & "' AND ")
                End If
                If .TanCd <> "" Then
                    m_JokenSql.AppendLine(" H.TAN_CD = '" & Replace(.TanCd, "'", "''") & "' AND ")
                End If
                If .Tekiyou_Like <> "" Then
                    m_JokenSql.AppendLine(" (LOWER(H.TEKI_NM1) LIKE LOWER( N'%" & Com06.Com06_ForSql(.Tekiyou_Like, False) & "%') OR " & _
                        " LOWER(H.TEKI_NM2) LIKE LOWER( N'%" & Com06.Com06_ForSql(.Tekiyou_Like, False) & "%')) AND ")
                End If
                If .TokskTno_Like <> "" Then
                    m_JokenSql.AppendLine(" LOWER(H.TOKSK_TNO) LIKE LOWER( N'%" & Com06.Com06_ForSql(.TokskTno_Like, False) & "%') AND ")
                End If
                ' This and the next conditions test body lines (B), so a header is listed when at
                ' least one of its lines matches. DISTINCT in GetData_Denpyo then removes the
                ' repeated headers.
                If .HinCd <> "" Then
                    m_JokenSql.AppendLine(" B.HIN_CD = '" & Replace(.HinCd, "'", "''") & "' AND ")
                End If
                If .HinNm_Like <> "" Then
                    ' An item-name search also matches the KIKAKU column of the line.
                    m_JokenSql.AppendLine(" (LOWER(B.HIN_NM1) LIKE LOWER( N'%" & Com06.Com06_ForSql(.HinNm_Like, False) & "%') OR " & _
                        " LOWER(B.KIKAKU) LIKE LOWER( N'%" & Com06.Com06_ForSql(.HinNm_Like, False) & "%')) AND ")
                End If
                If .Kenmei_Like <> "" Then
                    m_JokenSql.AppendLine(" (LOWER(H.KENMEI) LIKE LOWER( N'%" & Com06.Com06_ForSql(.Kenmei_Like, False) & "%')) AND ")
                End If
                If .Bikou_Like <> "" Then
                    m_JokenSql.AppendLine(" (LOWER(B.BIKOU) LIKE LOWER( N'%" & Com06.Com06_ForSql(.Bikou_Like, False) & "%') OR " & _
                    " LOWER(B.BIKOU2) LIKE LOWER( N'%" & Com06.Com06_ForSql(.Bikou_Like, False) & "%')) AND ")
                End If
                ' Only MarkOn and MarkOff add a condition; All leaves the check mark unfiltered.
                If .Mark = enmMark.MarkOn Then
                    m_JokenSql.AppendLine(" B.CHECK_MK = 1 AND ")
                ElseIf .Mark = enmMark.MarkOff Then
                    m_JokenSql.AppendLine(" B.CHECK_MK = 0 AND ")
                End If
                If .Inpman <> "" Then
                    m_JokenSql.AppendLine(" H.INPMAN = '" & Replace(.Inpman, "'", "''") & "' AND ")
                End If

                ' Zero is also returned when no filter was set, which leaves m_JokenSql empty.
                SubMakeJokenSql = 0
            End If
        End With

    End Function

    '''<summary>
    '''受注明細データ取得関数
    '''</summary>
    ''' <returns>=0:正常、それ以外:異常</returns>
    ''' <remarks></remarks>
    Public Function GetData_Meisai(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        'ワークバッファ
        Dim SQL As New System.Text.StringBuilder

        ' Loads one row per order line, with header, line and lookup columns, for the selected
        ' order numbers. Returns 0 on success and -255 on any failure, with the reason in
        ' PO_ErrMsg.
        GetData_Meisai = -255

        Try
            PO_ErrMsg = ""

            SQL.Length = 0
            ' DISTINCT removes only rows that match in every selected column, and LINE_NO is
            ' selected, so each line keeps its own row.
            SQL.AppendLine("SELECT DISTINCT ")
            SQL.AppendLine(" H.DEN_YMD, ")
            SQL.AppendLine(" H.JDATA_NO, ")
            SQL.AppendLine(" H.JYU_NO, ")
            SQL.AppendLine(" H.TOKSK_CD, ")
            SQL.AppendLine(" H.TOKSK_NM1, ")
            SQL.AppendLine(" H.TOKSK_NM2, ")
            SQL.AppendLine(" H.TOKSK_TNO, ")
            SQL.AppendLine(" H.NOUNYU_CD, ")
            SQL.AppendLine(" H.NOUNYU_NM1, ")
            SQL.AppendLine(" H.NOUNYU_NM2, ")
            SQL.AppendLine(" H.POST_NO, ")
            SQL.AppendLine(" H.ADR1, ")
            SQL.AppendLine(" H.ADR2, ")
            SQL.AppendLine(" H.TELNO, ")
            SQL.AppendLine(" H.HAIT_YMD, ")
            SQL.AppendLine(" H.HAIT_TIME, ")
            SQL.AppendLine(" H.START_YMD, ")
            SQL.AppendLine(" H.KIKAN_END_YMD,")
            SQL.AppendLine(" H.END_YMD, ")
            SQL.AppendLine(" H.HENK_TIME, ")
            SQL.AppendLine(" H.KIKAN, ")
            SQL.AppendLine(" H.SIYO_NITTEI, ")
            SQL.AppendLine(" H.HAIT_JOKEN, ")
            SQL.AppendLine(" H.HENK_JOKEN, ")
            SQL.AppendLine(" H.TORIHIKI_HOU, ")
            SQL.AppendLine(" H.GOTANTOU, ")
            SQL.AppendLine(" H.TEKI_NM1, ")
            SQL.AppendLine(" H.TEKI_NM2, ")
            SQL.AppendLine(" H.GENKAKE_FL, ")
            SQL.AppendLine(" H.TAX_PROC_FL, ")
            SQL.AppendLine(" H.KENMEI, ")
            SQL.AppendLine(" B.DENKU_CD, ")
            SQL.AppendLine(" B.LINE_NO, ")
            SQL.AppendLine(" B.SUR, ")
            SQL.AppendLine(" B.TANI_NM, ")
            SQL.AppendLine(" B.HIN_CD, ")
            SQL.AppendLine(" B.HIN_NM1, ")
            SQL.AppendLine(" B.KIKAKU, ")
            ' The line's KIKAN is renamed BD_KIKAN so it does not clash with the header's KIKAN
            ' column.
            SQL.AppendLine(" B.KIKAN AS BD_KIKAN, ")
            SQL.AppendLine(" B.TANKA, ")
            SQL.AppendLine(" B.KIN, ")
            SQL.AppendLine(" B.ZEIOFF, ")
            SQL.AppendLine(" B.IKKATUZEI, ")
            SQL.AppendLine(" B.GENTANKA, ")
            SQL.AppendLine(" B.GENKA, ")
            SQL.AppendLine(" B.GEN_ZEIOFF, ")
            SQL.AppendLine(" B.BIKOU, ")
            SQL.AppendLine(" B.BIKOU2, ")

            SQL.AppendLine(" IsNull(TK.KEISYO_NM, '') AS KEISYO_NM, ")
            SQL.AppendLine(" IsNull(TK.POST_NO, '') AS TOKSK_POST_NO, ")
            SQL.AppendLine(" IsNull(TK.ADR1, '') AS TOKSK_ADR1, ")
            SQL.AppendLine(" IsNull(TK.ADR2, '') AS TOKSK_ADR2, ")
            SQL.AppendLine(" IsNull(TK.TELNO, '') AS TOKSK_TELNO, ")
            SQL.AppendLine(" IsNull(TK.FAXNO, '') AS TOKSK_FAXNO, ")

            SQL.AppendLine(" IsNull(NN.KEISYO_NM, '') AS NOUNYU_KEISYO_NM, ")
            SQL.AppendLine(" IsNull(NN.BIKOU, '') AS NOUNYU_BIKOU, ")

            SQL.AppendLine(" IsNull(CO.KAISYA_NM, '') AS KAISYA_NM, ")
            SQL.AppendLine(" IsNull(CO.POST_NO, '') AS KAISYA_POST_NO, ")
            SQL.AppendLine(" IsNull(CO.ADR1, '') AS KAISYA_ADR1, ")
            SQL.AppendLine(" IsNull(CO.ADR2, '') AS KAISYA_ADR2, ")
            SQL.AppendLine(" IsNull(CO.TELNO, '') AS KAISYA_TELNO, ")
            SQL.AppendLine(" IsNull(CO.FAXNO, '') AS KAISYA_FAXNO, ")

            SQL.AppendLine(" IsNull(HAI.HAIHEN_NM, '') AS HAI_NM, ")
            SQL.AppendLine(" IsNull(HEN.HAIHEN_NM, '') AS HEN_NM, ")
            SQL.AppendLine(" IsNull(SHA.SIHARAI_NM, '') AS SIHARAI_NM, ")
            SQL.AppendLine(" IsNull(MOK.MOKUTEKI_NM, '') AS MOKUTEKI_NM, ")
            SQL.AppendLine(" IsNull(TN.TAN_NM, '') AS TAN_NM, ")
            SQL.AppendLine(" IsNull(DN.DENKU_RM, '') AS DENKU_RM, ")
            SQL.AppendLine(" IsNull(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ")

            ' These give the customer-specific print code and names for the item, or empty text
            ' when the customer has no such entry.
            SQL.AppendLine(" IsNull(INS.OUTHIN_CD, '') AS OUTHIN_CD, ")
            SQL.AppendLine(" IsNull(INS.HIN_NM, '') AS OUTHIN_NM1, ")
            SQL.AppendLine(" IsNull(INS.HIN_NM2, '') AS OUTHIN_NM2, ")

            SQL.AppendLine(" IsNull(JG.PRINT_MOJI1, '') AS PRINT_MOJI1, ")
            SQL.AppendLine(" IsNull(JG.PRINT_MOJI2, '') AS PRINT_MOJI2, ")
            SQL.AppendLine(" IsNull(JG.PRINT_MOJI3, '') AS PRINT_MOJI3, ")

            SQL.AppendLine(" IsNull(JG.JIGYOU_NM, '') AS JIGYOU_NM ")

            SQL.AppendLine("FROM ")
            SQL.AppendLine(" D06_JYU_HD AS H ")
            SQL.AppendLine(" INNER JOIN D07_JYU_BD AS B ON B.JDATA_NO = H.JDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine(" LEFT JOIN M33_NOUNYUSAKI AS NN ON NN.NOUNYU_CD = H.NOUNYU_CD AND NN.KAISYA_CD = '" & gstrKaiCd & "' ")

            SQL.AppendLine(" LEFT JOIN M02_KAISYA AS CO ON CO.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")

            SQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON JG.JIGYOU_CD = H.JIGYOU_CD AND JG.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine(" LEFT JOIN M09_TOKSK_HIN_INSATU AS INS ON INS.TOKSK_CD = H.TOKSK_CD AND INS.HIN_CD = B.HIN_CD AND INS.KAISYA_CD = '" & gstrKaiCd & "' ")

            SQL.AppendLine(" LEFT JOIN C06_DENKU AS DN ON DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON HS.HIN_SYU_CD = B.HIN_SYU_CD AND HS.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine(" LEFT JOIN M70_SIHARAI AS SHA ON SHA.SIHARAI_CD = H.SIHARAI_CD AND SHA.KAISYA_CD = '" & gstrKaiCd & "' ")
            SQL.AppendLine(" LEFT JOIN M71_MOKUTEKI AS MOK ON MOK.MOKUTEKI_CD = H.MOKUTEKI_CD AND MOK.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' M37_HAIHEN is joined twice and told apart by HAIHEN_FL. The UriHaitatu kind is
            ' matched against HAIT_KBN to give HAI_NM, and the UriHenkyaku kind against HENK_KBN
            ' to give HEN_NM.
            SQL.AppendLine(" LEFT JOIN M37_HAIHEN AS HAI ON ")
            SQL.AppendLine("  HAI.HAIHEN_FL = '" & CInt(FKDef.genmHaihenFl.UriHaitatu) & "' AND ")
            SQL.AppendLine("  HAI.HAIHEN_CD = H.HAIT_KBN AND ")
            SQL.AppendLine("  HAI.KAISYA_CD = '" & gstrKaiCd & "' ")

            SQL.AppendLine(" LEFT JOIN M37_HAIHEN AS HEN ON ")
            SQL.AppendLine("  HEN.HAIHEN_FL = '" & CInt(FKDef.genmHaihenFl.UriHenkyaku) & "' AND ")
            SQL.AppendLine("  HEN.HAIHEN_CD = H.HENK_KBN AND ")
            SQL.AppendLine("  HEN.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' Unlike GetData_Denpyo, this query ignores m_JokenSql; rows are chosen only by order
            ' number and company.
            SQL.AppendLine("WHERE ")

            '伝票集計時（＝まとめ時）は、dtPrintOnのJDATA_NOである
            '速伝のときもこれに統合
            Dim nouyuno As String = ""

            ' When m_sokuden is False, the IN list is built from every JDATA_NO in m_dtPrintOn,
            ' joined by commas: rows 101 and 102 give "101,102". Otherwise it holds only the
            ' formatted m_Joken.JDataNo.
            If m_sokuden = False Then
                For i As Integer = 0 To m_dtPrintOn.Rows.Count - 1
                    If i = 0 Then
                        nouyuno = CStr(m_dtPrintOn.Rows(i)("JDATA_NO"))
                    Else
                        nouyuno = nouyuno & "," & CStr(m_dtPrintOn.Rows(i)("JDATA_NO"))
                    End If
                Next
            Else
                nouyuno = FormatJDataNo(m_Joken.JDataNo)
            End If
            SQL.AppendLine(" (H.JDATA_NO IN (" & nouyuno & ")) AND  ")

            SQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            SQL.AppendLine(" ORDER BY ")
            ' Lines of each slip stay together in LINE_NO order, with slips ordered newest first
            ' as in GetData_Denpyo.
            SQL.AppendLine(" H.DEN_YMD DESC, H.JDATA_NO DESC, B.LINE_NO ASC ")

            '既存テーブル削除
            Try
                ' Same clean-up as for Denpyo: drop an earlier Meisai table and ignore the error
                ' when there is none.
                PO_ds.Tables.Remove("Meisai")
            Catch ex As Exception
            End Try

            '読込実行
            If gcnnMain.ExecuteAdapter(SQL.ToString, PO_ds, "Meisai") < 0 Then
                PO_ErrMsg = "明細データの読み込みに失敗しました"
                Exit Try
            End If

            ' Keeps the loaded rows in m_dtMeisai for other code in the program.
            m_dtMeisai = PO_ds.Tables("Meisai")

            GetData_Meisai = 0

        Catch ex As Exception
            ' Same error text as in GetData_Denpyo, here naming this method.
            Dim objSt As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() + vbCrLf + vbCrLf + objSt.GetMethod().ReflectedType.ToString() & vbCrLf & objSt.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' Sets DENHA_FL to 1 in one transaction on the same headers GetData_Meisai loads, so they stop
    ''' matching the Yet filter. Each header is read back before its update. Any failure stops the
    ''' work, and Finally rolls back every update made so far; the function returns 0 only after
    ''' Commit.
    ''' </summary>
    Public Function Update_DENHA_FL(ByRef PO_ErrMsg As String) As Integer

        Dim SQL As New System.Text.StringBuilder
        Dim ds As DataSet
        Dim rtn As Com01Def.Com01Err
        Dim strJNO As String

        ' Left at -255 until after Commit, because Finally uses this value to decide whether to
        ' roll back.
        Update_DENHA_FL = -255

        Dim blnTran As Boolean = False

        Try
            PO_ErrMsg = ""

            'トランザクション開始
            rtn = gcnnMain.BeginTrans

            If rtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If

            ' Set only once the transaction is open, so Finally never rolls back a transaction
            ' that was not started.
            blnTran = True

            '受注ヘッダテーブル(D06_JYU_HD)

            If m_sokuden = False Then
                For i As Integer = 0 To m_dtPrintOn.Rows.Count - 1

                    strJNO = CStr(m_dtPrintOn.Rows(i)("JDATA_NO"))

                    'ロック確認
                    SQL.Length = 0
                    ' Reads CNTER before each update. The result code maps to messages: Inv means
                    ' deleted, LockErr means in use elsewhere, and any other non-Ok code is a lock
                    ' failure.
                    SQL.AppendLine("SELECT CNTER FROM D06_JYU_HD WHERE " & _
                                     "JDATA_NO = " & strJNO & _
                                     " AND KAISYA_CD = '" & gstrKaiCd & "'")

                    ds = New DataSet
                    rtn = gcnnMain.ExecuteAdapter(SQL.ToString, ds, "")

                    Select Case rtn
                        Case Com01Def.Com01Err.Ok
                            '処理中なし
                        Case Com01Def.Com01Err.Inv
                            PO_ErrMsg = "他の端末または他の処理により削除されています（受注データNo= " & strJNO & "）"
                            Exit Try
                        Case Com01Def.Com01Err.LockErr
                            PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません（受注データNo= " & strJNO & "）"
                            Exit Try
                        Case Else
                            PO_ErrMsg = "受注データのロックに失敗しました（受注データNo= " & strJNO & "）"
                            Exit Try
                    End Select

                    ds.Dispose()
                    ds = Nothing

                    SQL.Length = 0
                    ' Reached only after a successful check, so each header is checked and updated
                    ' before the next one is touched.
                    SQL.AppendLine("UPDATE D06_JYU_HD SET " & _
                                     "DENHA_FL = 1 " & _
                                     "WHERE " & _
                                     "JDATA_NO = " & strJNO & " AND " & _
                                     "KAISYA_CD = '" & gstrKaiCd & "'")

                    ' RunSql must report Ok; otherwise the loop stops and the Finally block rolls
                    ' back every earlier update in this transaction.
                    rtn = gcnnMain.RunSql(SQL.ToString, 0)

                    If rtn <> Com01Def.Com01Err.Ok Then
                        PO_ErrMsg = "出荷指示書発行フラグの更新に失敗しました（受注データNo= " & strJNO & "）"
                        Exit Try
                    End If

                Next i

            Else

                'ロック確認
                SQL.Length = 0
                ' The single-order path repeats the same check and update for m_Joken.JDataNo,
                ' formatted so that only digits reach the SQL.
                SQL.AppendLine("SELECT CNTER FROM D06_JYU_HD WHERE " & _
                                 "JDATA_NO = " & FormatJDataNo(m_Joken.JDataNo) & _
                                 " AND KAISYA_CD = '" & gstrKaiCd & "'")

                ds = New DataSet
                rtn = gcnnMain.ExecuteAdapter(SQL.ToString, ds, "")

                Select Case rtn
                    Case Com01Def.Com01Err.Ok
                        '処理中なし
                    Case Com01Def.Com01Err.Inv
                        PO_ErrMsg = "他の端末または他の処理により削除されています（受注データNo= " & m_Joken.JDataNo & "）"
                        Exit Try
                    Case Com01Def.Com01Err.LockErr
                        PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません（受注データNo= " & m_Joken.JDataNo & "）"
                        Exit Try
                    Case Else
                        PO_ErrMsg = "受注データのロックに失敗しました（受注データNo= " & m_Joken.JDataNo & "）"
                        Exit Try
                End Select

                ds.Dispose()
                ds = Nothing

                SQL.Length = 0
                SQL.AppendLine("UPDATE D06_JYU_HD SET " & _
                                 "DENHA_FL = 1 " & _
                                 "WHERE " & _
                                 "JDATA_NO = " & FormatJDataNo(m_Joken.JDataNo) & " AND " & _
                                 "KAISYA_CD = '" & gstrKaiCd & "'")

                rtn = gcnnMain.RunSql(SQL.ToString, 0)

                If rtn <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "出荷指示書発行フラグの更新に失敗しました（受注データNo= " & m_Joken.JDataNo & "）"
                    Exit Try
                End If

            End If

            '----------------------------------------
            'コミット
            gcnnMain.Commit()

            ' Cleared after Commit so that Finally does not roll back work already committed.
            blnTran = False

            Update_DENHA_FL = 0

        Catch ex As Exception
            Dim objSt As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message() + vbCrLf + vbCrLf + objSt.GetMethod().ReflectedType.ToString() & _
                                vbCrLf & objSt.GetMethod().Name
        Finally
            ' Rolls back when the result is still non-zero and a transaction was opened, which
            ' covers Exit Try exits as well as exceptions.
            If Update_DENHA_FL <> 0 And blnTran = True Then
                gcnnMain.RollBack()
                blnTran = False
            End If
        End Try

    End Function

    ''' <summary>
    ''' Reads the DL06 settings into m_Joken: the guide text, the two decimal-zero options and the
    ''' two name flags. strData is reset before each read, so a read that leaves it unchanged gives
    ''' empty text rather than the previous setting's value.
    ''' </summary>
    Public Sub ReadUnyo_Kyoyu()
        'マスタ定型論理用

        Dim strMsg As String = ""
        Try
            Dim strData As String = ""

            'マスタ定型論理案内文
            FK01_GetUnyoInfoOne("DL06", "", "GUIDE", strData, strMsg, "", "", "")
            ' The guide text is stored trimmed.
            m_Joken.Annai = strData.Trim

            '数量小数点以下0印字
            strData = ""
            FK01_GetUnyoInfoOne("DL06", "", "SUR_INJI_DEC_ZERO", strData, strMsg, "", "", "")
            Try
                ' With Option Strict Off, numeric text such as "1" converts to Zero, and a number
                ' outside the enum passes through unchecked. Non-numeric or empty text throws, and
                ' the inner Catch keeps the value already in m_Joken.
                m_Joken.SurInjiDecZero = CType(strData, enmInjiDecimalZero)
            Catch ex As Exception
            End Try

            '単価小数点以下0印字
            strData = ""
            FK01_GetUnyoInfoOne("DL06", "", "TANKA_INJI_DEC_ZERO", strData, strMsg, "", "", "")
            Try
                m_Joken.TankaInjiDecZero = CType(strData, enmInjiDecimalZero)
            Catch ex As Exception
            End Try

            '品名を印字する
            strData = ""
            FK01_GetUnyoInfoOne("DL06", "", "INJI_HIN_CD", strData, strMsg, "", "", "")
            ' Only a stored "0" turns the flag off; any other text, including an empty result,
            ' sets it True.
            If strData = "0" Then       '印字しない
                m_Joken.InjiHinCd = 0
            Else                        '印字する
                m_Joken.InjiHinCd = 1
            End If

            '品名2を印字する
            strData = ""
            FK01_GetUnyoInfoOne("DL06", "", "INJI_HIN_NM2", strData, strMsg, "", "", "")
            If strData = "0" Then       '印字しない
                m_Joken.InjiHinNm2 = 0
            Else                        '印字する
                m_Joken.InjiHinNm2 = 1
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Saves the same five settings under DL06 in the formats that ReadUnyo_Kyoyu expects. Errors
    ''' and strMsg are not examined.
    ''' </summary>
    Public Sub WriteUnyo_Kyoyu()
        'マスタ定型論理用
        Dim strMsg As String = ""
        ' Enums are written as their integer text (Space is saved as "2"), which ReadUnyo_Kyoyu
        ' parses back through CType.
        Try
            'マスタ定型論理案内文
            FK01_WriteUnyoInfo("DL06", "", "GUIDE", m_Joken.Annai, strMsg, True, True, "", "", "", "")

            '数量小数点以下0印字
            FK01_WriteUnyoInfo("DL06", "", "SUR_INJI_DEC_ZERO", CInt(m_Joken.SurInjiDecZero).ToString, strMsg, True, True, "", "", "", "")

            '単価小数点以下0印字
            FK01_WriteUnyoInfo("DL06", "", "TANKA_INJI_DEC_ZERO", CInt(m_Joken.TankaInjiDecZero).ToString, strMsg, True, True, "", "", "", "")

            '品名を印字する（コード）
            If m_Joken.InjiHinCd Then      '印字する
                ' Booleans are saved as "1" or "0", and ReadUnyo_Kyoyu treats only "0" as off.
                FK01_WriteUnyoInfo("DL06", "", "INJI_HIN_CD", "1", strMsg, True, True, "", "", "", "")     '印字する（デフォルト）
            Else
                FK01_WriteUnyoInfo("DL06", "", "INJI_HIN_CD", "0", strMsg, True, True, "", "", "", "")
            End If

            '品名を印字する（名称2）
            If m_Joken.InjiHinNm2 Then       '印字する
                FK01_WriteUnyoInfo("DL06", "", "INJI_HIN_NM2", "1", strMsg, True, True, "", "", "", "")    '印字する（デフォルト）
            Else
                FK01_WriteUnyoInfo("DL06", "", "INJI_HIN_NM2", "0", strMsg, True, True, "", "", "", "")
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Turns an order number into plain digits for unquoted use in SQL. The trimmed text is parsed
    ''' as an integer in the invariant culture and then written out again, so " 00123" gives "123".
    ''' A leading sign is accepted; a decimal point, a thousands separator or letters throw
    ''' FormatException, and values beyond Decimal's range throw OverflowException, both passed up
    ''' to the caller.
    ''' </summary>
    Private Function FormatJDataNo(ByVal value As String) As String
        Dim jDataNo As Decimal = Decimal.Parse(value.Trim, System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture)
        Return jDataNo.ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

End Module
