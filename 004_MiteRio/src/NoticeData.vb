''' <summary>
''' Builds and runs the SQL that loads sales slips for the customer notice, using the module-level
''' criteria in m_Joken. GetData_Denpyo asks SubMakeJokenSql to turn m_Joken into WHERE fragments in
''' the shared builder m_JokenSql, then loads one row per slip header into the "Denpyo" table and
''' m_dtDenpyo. GetData_Meisai ignores those criteria and loads the detail lines of the slips listed
''' in m_dtPrintOn into "Meisai" and m_dtMeisai, so m_dtPrintOn must be filled first. ReadUnyo_Kyoyu
''' and WriteUnyo_Kyoyu load and save the SurInjiDecZero setting, and Joken.Initialize resets the
''' criteria and reloads that setting.
''' </summary>
Module NoticeData
    Public m_JokenSql As New System.Text.StringBuilder

#Region "抽出（ポップアップ）処理"

    ''' <summary>
    ''' 伝票データの読み込み
    ''' </summary>
    Public Function GetData_Denpyo(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' rtn starts at -255, so any path that does not reach rtn = 0 (a failed load or an
        ' exception) returns -255 with PO_ErrMsg set.
        Dim strSQL As New System.Text.StringBuilder
        Dim rtn As Integer = -255

        Try

            PO_ErrMsg = ""
            strSQL.Length = 0

            '-----------------------------------------------
            'クエリ作成（伝票単位で）
            '-----------------------------------------------
            strSQL.AppendLine("SELECT A.* FROM ")
            strSQL.AppendLine("(")
            ' The inner join to B gives one row per detail line. DISTINCT collapses these to one
            ' row per header, because the selected columns come only from the header and from
            ' joins that add one row each. Example: a header with three eligible lines yields
            ' three identical rows, which become one.
            strSQL.AppendLine("SELECT DISTINCT ")
            strSQL.AppendLine(" H.DATA_NO, ")              'ヘッダーデータ番号
            strSQL.AppendLine(" H.DEN_YMD, ")              '伝票日付
            strSQL.AppendLine(" H.DEN_NO, ")               '伝票番号
            strSQL.AppendLine(" H.TOKSK_CD, ")             '得意先コード
            strSQL.AppendLine(" ISNULL(TK.TOKSK_NM1,'') AS TOKSK_NM1, ")   '得意先名1
            strSQL.AppendLine(" ISNULL(TK.TOKSK_NM2,'') AS TOKSK_NM2, ")   '得意先名2
            strSQL.AppendLine(" H.NOUNYU_NM1, ")            '納入先名1
            strSQL.AppendLine(" H.NOUNYU_NM2, ")            '納入先名2
            strSQL.AppendLine(" H.HAIT_YMD, ")             '配達日付
            strSQL.AppendLine(" H.START_YMD, ")             '開始日付
            strSQL.AppendLine(" H.END_YMD, ")              '終了日付
            strSQL.AppendLine(" IsNull(B1.HIN_NM1, '') AS HIN_NM1_Line1, ")    '品名1（1行目）
            strSQL.AppendLine(" IsNull(B2.HIN_NM1, '') AS HIN_NM1_Line2, ")    '品名1（2行目）
            strSQL.AppendLine(" IsNull(TN.TAN_RM, '') AS TAN_RM, ")            '担当者略称
            strSQL.AppendLine(" IsNull(INP.TAN_RM, '') AS INPMAN_RM, ")        '入力者略称
            strSQL.AppendLine(" IsNull(JG.JIGYOU_RM, '') AS JIGYOU_RM ")       '事業所略称

            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D11_URI_HD AS H ")
            ' Because this join is inner, a header with no line outside DENKU_CD '591' is not
            ' listed. The join also lets the B.JYU_NO, B.HIN_CD, B.HIN_NM1 and B.BIKOU conditions
            ' from m_JokenSql keep a header when any of its lines matches.
            strSQL.AppendLine(" INNER JOIN D12_URI_BD AS B ON B.DENKU_CD <> '591' AND B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M29_TANTO AS INP ON INP.TAN_CD = H.INPMAN AND INP.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON HNS.HIN_SYU_CD = B.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN D12_URI_BD AS B1 ON B1.DENKU_CD <> '591' AND B1.DATA_NO = H.DATA_NO AND B1.LINE_NO = 1 AND B1.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN D12_URI_BD AS B2 ON B2.DENKU_CD <> '591' AND B2.DATA_NO = H.DATA_NO AND B2.LINE_NO = 2 AND B2.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON JG.JIGYOU_CD = H.JIGYOU_CD AND JG.KAISYA_CD = '" & gstrKaiCd & "' ")

            '---------------------------------------------------------
            '検索条件部作成
            '---------------------------------------------------------
            SubMakeJokenSql(PO_ErrMsg)

            ' Every fragment in m_JokenSql ends with AND, so the company-code condition closes the
            ' chain. With no criteria entered, the WHERE is just the DEN_NO condition AND
            ' H.KAISYA_CD.
            strSQL.AppendLine("WHERE ")
            strSQL.Append(m_JokenSql)
            strSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(") AS A ")
            strSQL.AppendLine(" ORDER BY ")
            ' Customers are sorted ascending, and within a customer the newest slip date comes
            ' first, with DATA_NO breaking ties.
            strSQL.AppendLine(" A.TOKSK_CD ASC, A.DEN_YMD DESC, A.DATA_NO DESC ")

            '前回データ削除
            Try
                ' Removes the table from the previous search so the adapter fills a fresh one. The
                ' empty Catch covers the first call, when no "Denpyo" table exists yet and Remove
                ' throws.
                PO_ds.Tables.Remove("Denpyo")
            Catch ex As Exception
            End Try

            '読込み処理
            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "Denpyo") < 0 Then
                PO_ErrMsg = "伝票データの読み込みに失敗しました"
                Exit Try
            End If

            ' m_dtDenpyo keeps a reference to the loaded table for use outside this function.
            m_dtDenpyo = PO_ds.Tables("Denpyo")

            rtn = 0

        Catch ex As Exception
            Dim objTrace As New System.Diagnostics.StackTrace
            Dim objFrame As System.Diagnostics.StackFrame = objTrace.GetFrame(0)
            ' Frame 0 of a new StackTrace is this function, so the message names GetData_Denpyo
            ' and its module, not the place that threw.
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod.ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name
        End Try

        Return rtn
    End Function

    ''' <summary>
    ''' ＷＨＥＲＥ文の検索条件部をセット
    ''' </summary>
    Public Function SubMakeJokenSql(ByRef PO_ErrMsg As String) As Integer
        ' Clears the shared builder so conditions from an earlier search do not pile up.
        m_JokenSql.Length = 0
        Dim rtn As Integer = -255
        With m_Joken
            '------------------------------------------------------------
            ' 検索条件の追加
            '------------------------------------------------------------
            m_JokenSql.AppendLine(" H.DEN_NO <> " & 999999999 & " AND ")

            ' An empty value means no bound. Each From and To value is checked on its own, so
            ' entering only one gives an open-ended range. In VB a Nothing string compares equal
            ' to "", so a field left as Nothing is skipped too.
            If .HaitYmdFr <> "" Then
                m_JokenSql.AppendLine(" H.HAIT_YMD >= '" & SqlEscape(.HaitYmdFr) & "' AND ")
            End If

            If .HaitYmdTo <> "" Then
                m_JokenSql.AppendLine(" H.HAIT_YMD <= '" & SqlEscape(.HaitYmdTo) & "' AND ")
            End If

            If .StartYmdFr <> "" Then
                m_JokenSql.AppendLine(" H.START_YMD >= '" & SqlEscape(.StartYmdFr) & "' AND ")
            End If

            If .StartYmdTo <> "" Then
                m_JokenSql.AppendLine(" H.START_YMD <= '" & SqlEscape(.StartYmdTo) & "' AND ")
            End If

            If .EndYmdFr <> "" Then
                m_JokenSql.AppendLine(" H.END_YMD >= '" & SqlEscape(.EndYmdFr) & "' AND ")
            End If

            If .EndYmdTo <> "" Then
                m_JokenSql.AppendLine(" H.END_YMD <= '" & SqlEscape(.EndYmdTo) & "' AND ")
            End If

            If .TokskCdFr <> "" Then
                m_JokenSql.AppendLine(" H.TOKSK_CD >= '" & SqlEscape(.TokskCdFr) & "' AND ")
            End If

            If .TokskCdTo <> "" Then
                m_JokenSql.AppendLine(" H.TOKSK_CD <= '" & SqlEscape(.TokskCdTo) & "' AND ")
            End If

            If .ChgYmdFr <> "" Then
                ' The From date gets 00:00:00 and the To date gets 23:59:59, so a change timestamp
                ' anywhere on the end days matches. Example: equal From and To dates select that
                ' whole day.
                m_JokenSql.AppendLine(" H.CHG_YMD >= '" & SqlEscape(Com06_DayFmt(.ChgYmdFr)) & " 00:00:00' AND ")
            End If

            If .ChgYmdTo <> "" Then
                m_JokenSql.AppendLine(" H.CHG_YMD <= '" & SqlEscape(Com06_DayFmt(.ChgYmdTo)) & " 23:59:59' AND ")
            End If

            If .DenNoFr <> "" Then
                m_JokenSql.AppendLine(" H.DEN_NO >= '" & SqlEscape(.DenNoFr) & "' AND ")
            End If

            If .DenNoTo <> "" Then
                m_JokenSql.AppendLine(" H.DEN_NO <= '" & SqlEscape(.DenNoTo) & "' AND ")
            End If

            If .DenYmdFr <> "" Then
                m_JokenSql.AppendLine(" H.DEN_YMD >= '" & SqlEscape(.DenYmdFr) & "' AND ")
            End If

            If .DenYmdTo <> "" Then
                m_JokenSql.AppendLine(" H.DEN_YMD <= '" & SqlEscape(.DenYmdTo) & "' AND ")
            End If

            ' Trim makes input of only spaces count as empty, but the untrimmed value is what goes
            ' into the SQL.
            If .JyuNoFr.Trim <> "" Then
                m_JokenSql.AppendLine(" B.JYU_NO >= '" & SqlEscape(.JyuNoFr) & "' AND ")
            End If

            If .JyuNoTo.Trim <> "" Then
                m_JokenSql.AppendLine(" B.JYU_NO <= '" & SqlEscape(.JyuNoTo) & "' AND ")
            End If

            If .JigyouCd <> "" Then
                m_JokenSql.AppendLine(" H.JIGYOU_CD = '" & SqlEscape(.JigyouCd) & "' AND ")
            End If

            If .TanCd <> "" Then
                m_JokenSql.AppendLine(" H.TAN_CD = '" & SqlEscape(.TanCd) & "' AND ")
            End If

            ' LOWER on both sides makes the match case-insensitive, and % on both ends matches the
            ' text anywhere in the field.
            If .Tekiyou_Like <> "" Then
                m_JokenSql.AppendLine(" LOWER(H.TEKI_NM) LIKE LOWER('%" & SqlEscape(.Tekiyou_Like) & "%') AND ")
            End If

            If .TokskTno <> "" Then
                m_JokenSql.AppendLine(" LOWER(H.TOKSK_TNO) = LOWER('" & SqlEscape(.TokskTno) & "') AND ")
            End If

            If .HinCd <> "" Then
                m_JokenSql.AppendLine(" B.HIN_CD = '" & SqlEscape(.HinCd) & "' AND ")
            End If

            If .HinNm_Like <> "" Then
                m_JokenSql.AppendLine(" (LOWER(B.HIN_NM1) LIKE LOWER('%" & SqlEscape(.HinNm_Like) & "%')) AND ")
            End If

            If .Kenmei_Like <> "" Then
                m_JokenSql.AppendLine(" (LOWER(H.KENMEI) LIKE LOWER('%" & SqlEscape(.Kenmei_Like) & "%')) AND ")
            End If

            If .Bikou_Like <> "" Then
                m_JokenSql.AppendLine(" (LOWER(B.BIKOU) LIKE LOWER('%" & SqlEscape(.Bikou_Like) & "%')) AND ")
            End If

            If .Inpman <> "" Then
                m_JokenSql.AppendLine(" H.INPMAN = '" & SqlEscape(.Inpman) & "' AND ")
            End If

            ' This is reached whenever no exception occurs. There is no Try here, so an exception,
            ' such as the Trim calls on a Nothing value, passes to the caller's Catch.
            rtn = 0
        End With

        Return rtn
    End Function

    ''' <summary>
    ''' SQL文字列リテラル用にシングルクォートをエスケープ
    ''' </summary>
    Private Function SqlEscape(ByVal PI_Value As String) As String
        ' Doubling each single quote keeps the value inside its SQL string literal; for example
        ' a'b becomes a''b. Nothing becomes "".
        If PI_Value Is Nothing Then Return ""
        Return PI_Value.Replace("'", "''")
    End Function

#End Region

#Region "抽出（印刷データ取得）処理"

    ''' <summary>
    ''' 明細データの読み込み
    ''' </summary>
    Public Function GetData_Meisai(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New System.Text.StringBuilder
        Dim rtn As Integer = -255

        Try

            PO_ErrMsg = ""
            strSQL.Length = 0

            '-----------------------------------------------
            'クエリ作成
            '-----------------------------------------------
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" H.TOKSK_CD, ")              '得意先コード
            strSQL.AppendLine(" ISNULL(TK.TOKSK_NM1,'') AS TOKSK_NM1, ")   '得意先名1
            strSQL.AppendLine(" ISNULL(TK.TOKSK_NM2,'') AS TOKSK_NM2, ")   '得意先名2
            strSQL.AppendLine(" IsNull(TK.KEISYO_NM, '') AS TOKSK_KEISYO_NM, ")       '敬称
            strSQL.AppendLine(" IsNull(TK.POST_NO, '') AS POST_NO, ")       '郵便番号
            strSQL.AppendLine(" IsNull(TK.ADR1, '') AS ADR1, ")       '住所1
            strSQL.AppendLine(" IsNull(TK.ADR2, '') AS ADR2, ")       '住所2
            strSQL.AppendLine(" IsNull(TK.TELNO, '') AS TELNO, ")       '電話番号
            strSQL.AppendLine(" IsNull(TK.FAXNO, '') AS FAXNO, ")       'FAX番号

            '伝票ヘッダー情報 ---------------------------------------
            strSQL.AppendLine(" H.DATA_NO, ")              'ヘッダーデータ番号
            strSQL.AppendLine(" H.DEN_YMD, ")              '伝票日付
            strSQL.AppendLine(" H.DEN_NO, ")               '伝票番号
            strSQL.AppendLine(" B.DENKU_CD, ")             '伝区コード
            strSQL.AppendLine(" B.LINE_NO, ")              '行番号
            strSQL.AppendLine(" B.HIN_CD, ")               '品コード
            strSQL.AppendLine(" B.HIN_NM1, ")              '品名
            strSQL.AppendLine(" B.KIKAKU, ")               '規格（寸法）
            strSQL.AppendLine(" B.SUR, ")                  '数量
            strSQL.AppendLine(" B.KIKAN, ")                '期間
            strSQL.AppendLine(" B.TANI_NM, ")              '単位
            strSQL.AppendLine(" B.BIKOU, ")                '備考
            strSQL.AppendLine(" B.BIKOU2, ")               '備考２
            strSQL.AppendLine(" IsNull(TN.TAN_NM, '') AS TAN_NM, ")            '担当者名

            '会社情報
            strSQL.AppendLine(" CO.KAISYA_NM AS C_KAISYA_NM, ")                '会社情報.会社名
            strSQL.AppendLine(" CO.POST_NO AS C_POST_NO, ")                    '会社情報.郵便番号
            strSQL.AppendLine(" CO.ADR1 AS C_ADR1, ")                          '会社情報.住所1
            strSQL.AppendLine(" CO.ADR2 AS C_ADR2, ")                          '会社情報.住所2
            strSQL.AppendLine(" CO.TELNO AS C_TELNO, ")                        '会社情報.電話番号
            strSQL.AppendLine(" CO.FAXNO AS C_FAXNO, ")                        '会社情報.FAX番号
            strSQL.AppendLine(" IsNull(JG.JIGYOU_NM, '') AS JIGYOU_NM, ")      '事業所名
            strSQL.AppendLine(" IsNull(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")      '事業所略称
            strSQL.AppendLine(" IsNull(JG.PRINT_MOJI1, '') AS PRINT_MOJI1, ")      '印字文言（1）
            strSQL.AppendLine(" IsNull(JG.PRINT_MOJI2, '') AS PRINT_MOJI2, ")      '印字文言（2）
            strSQL.AppendLine(" IsNull(JG.PRINT_MOJI3, '') AS PRINT_MOJI3, ")      '印字文言（3）

            strSQL.AppendLine(" IsNull(HNS.HIN_SYU_RM, '') AS HIN_SYU_RM, ")   '品種略称
            strSQL.AppendLine(" IsNull(INS.OUTHIN_CD, '') AS OUTHIN_CD, ")     '先方品コード
            strSQL.AppendLine(" IsNull(INS.HIN_NM, '') AS OUTHIN_NM1 ")        '先方品名1

            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D11_URI_HD AS H ")
            ' Lines with DENKU_CD '591' or '590' are left out, as is the line whose LINE_NO equals
            ' gunyTAX_LAST_LINE_NO.
            strSQL.AppendLine(" INNER JOIN D12_URI_BD AS B ON B.DENKU_CD <> '591' AND  B.DENKU_CD <> '590' ")
            strSQL.AppendLine(" AND LINE_NO <> " & gunyTAX_LAST_LINE_NO & " ")
            strSQL.AppendLine(" AND B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' The company table is joined on the company code alone, so every row has the same
            ' company columns. Because the join is inner, no rows come back if that company record
            ' is missing.
            strSQL.AppendLine(" INNER JOIN M02_KAISYA AS CO ON CO.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON HNS.HIN_SYU_CD = B.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' Looks up the customer-specific item code and name for each customer and item pair;
            ' IsNull gives '' when no entry exists.
            strSQL.AppendLine(" LEFT JOIN M09_TOKSK_HIN_INSATU AS INS ON INS.TOKSK_CD = H.TOKSK_CD AND INS.HIN_CD = B.HIN_CD AND INS.KAISYA_CD = '" & gstrKaiCd & "' ") '得意先品印刷
            strSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON JG.JIGYOU_CD = H.JIGYOU_CD AND JG.KAISYA_CD = '" & gstrKaiCd & "' ")

            '---------------------------------------------------------
            '検索条件部作成
            '---------------------------------------------------------
            strSQL.AppendLine("WHERE ")
            Dim strDatano As String = ""
            ' Joins the DATA_NO values of m_dtPrintOn with commas, unquoted; for example rows 12
            ' and 15 give IN (12,15). m_dtPrintOn must be set and hold at least one row, or the IN
            ' list is empty.
            For i As Integer = 0 To m_dtPrintOn.Rows.Count - 1
                If i = 0 Then
                    strDatano = m_dtPrintOn.Rows(i).Item("DATA_NO")
                Else
                    strDatano = strDatano & "," & m_dtPrintOn.Rows(i).Item("DATA_NO")
                End If
            Next
            ' Selection here is by DATA_NO only; m_JokenSql is not applied, so the slips are
            ' exactly those in m_dtPrintOn.
            strSQL.AppendLine(" (H.DATA_NO IN (" & strDatano & ")) AND  ")
            strSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" ORDER BY ")
            ' Uses the same order as the header list, with lines in LINE_NO order, so each slip's
            ' lines stay together under its customer.
            strSQL.AppendLine(" H.TOKSK_CD ASC, H.DEN_YMD DESC, H.DATA_NO DESC, B.LINE_NO ASC ")

            '前回データ削除
            Try
                ' Removes the previous "Meisai" table before the new load; the empty Catch covers
                ' the case where none exists yet.
                PO_ds.Tables.Remove("Meisai")
            Catch ex As Exception
            End Try

            '読込み処理
            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "Meisai") < 0 Then
                PO_ErrMsg = "明細データの読み込みに失敗しました"
                Exit Try
            End If

            ' m_dtMeisai keeps a reference to the loaded detail table for use outside this
            ' function.
            m_dtMeisai = PO_ds.Tables("Meisai")

            rtn = 0

        Catch ex As Exception
            Dim objTrace As New System.Diagnostics.StackTrace
            Dim objFrame As System.Diagnostics.StackFrame = objTrace.GetFrame(0)
            ' The message names this function and its module through stack frame 0, not the place
            ' the exception was thrown.
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & objFrame.GetMethod.ReflectedType.ToString & vbNewLine & objFrame.GetMethod.Name
        End Try

        Return rtn
    End Function

#End Region

#Region "共通処理"

    ''' <summary>
    ''' プログラムレイアウト情報の読込み（個別情報）
    ''' </summary>
    ''' <remarks>
    ''' フォーム上にデフォルト値を設定しないでください
    ''' </remarks>
    Public Sub ReadUnyo_Kyoyu()
        Dim strErrmsg As String = ""

        Try
            Dim strGet As String = ""

            'プログラムレイアウト情報の読込み（個別情報）
            FK01_GetUnyoInfoOne("DL16", "", "SUR_INJI_DEC_ZERO", strGet, strErrmsg, "", "", "")

            Try
                ' If the stored text does not convert, for example when it is empty, the Catch
                ' leaves SurInjiDecZero unchanged. It then keeps Space, the value Initialize sets
                ' just before calling this. The value is written to the module field m_Joken.
                m_Joken.SurInjiDecZero = CInt(strGet)
            Catch ex As Exception
            End Try

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' プログラムレイアウト情報の書込み（個別情報）
    ''' </summary>
    ''' <remarks>
    ''' フォーム上にデフォルト値を設定しないでください
    ''' </remarks>
    Public Sub WriteUnyo_Kyoyu()
        Dim strErrmsg As String = ""

        Try
            'プログラムレイアウト情報の書込み（個別情報）
            FK01_WriteUnyoInfo("DL16", "", "SUR_INJI_DEC_ZERO", CInt(m_Joken.SurInjiDecZero).ToString, strErrmsg, True, True, "", "", "", "")

        Catch ex As Exception
        End Try

    End Sub

#End Region

#Region "クラス定数定義"
    '***************************************
    'クラス定数定義
    '***************************************

    ''' <summary>
    ''' 発行区分
    ''' </summary>
    Enum IssueStatus
        ''' <summary>
        ''' Initialize sets Yet (1) as the default; the WHERE builder does not use this value.
        ''' </summary>
        All = 0
        Yet = 1
        Already = 2
    End Enum

    ''' <summary>
    ''' 数量端数行数数量の印字条件   
    ''' </summary>
    Enum enmInjiDecimalZero
        ''' <summary>
        ''' These integer values are what WriteUnyo_Kyoyu stores and ReadUnyo_Kyoyu reads back for
        ''' SurInjiDecZero.
        ''' </summary>
        Nasi = 0
        Zero = 1
        Space = 2
    End Enum

    ''' <summary>
    ''' マーク区分   
    ''' </summary>
    Enum enmMark
        All = 0
        MarkOn = 1
        MarkOff = 2
    End Enum

#End Region

#Region "クラス変数宣言"
    '***************************************
    'クラス変数宣言
    '***************************************

    ''' <summary>
    ''' 検索条件
    ''' </summary>
    Public Structure Joken
        ''' <summary>
        ''' Empty string fields mean "no condition" to SubMakeJokenSql. HakkoKbn, Annai1 to Annai5
        ''' and SurInjiDecZero are not used in the WHERE clause.
        ''' </summary>
        Dim HakkoKbn As IssueStatus
        Dim HaitYmdFr As String
        Dim HaitYmdTo As String
        Dim TokskCdFr As String
        Dim TokskCdTo As String
        Dim StartYmdFr As String
        Dim StartYmdTo As String
        Dim EndYmdFr As String
        Dim EndYmdTo As String
        Dim ChgYmdFr As String
        Dim ChgYmdTo As String
        Dim Annai1 As String
        Dim Annai2 As String
        Dim Annai3 As String
        Dim Annai4 As String
        Dim Annai5 As String
        Dim SurInjiDecZero As enmInjiDecimalZero

        'ヘッダー検索
        Dim DenNoFr As String
        Dim DenNoTo As String
        Dim DenYmdFr As String
        Dim DenYmdTo As String
        Dim JyuNoFr As String
        Dim JyuNoTo As String
        Dim JigyouCd As String
        Dim TanCd As String
        Dim Tekiyou_Like As String
        Dim TokskTno As String
        Dim HinCd As String
        Dim HinNm_Like As String
        Dim Kenmei_Like As String
        Dim Bikou_Like As String
        Dim Inpman As String

        ''' <summary>
        ''' 初期化
        ''' </summary>
        Sub Initialize()

            '抽出条件初期化
            HakkoKbn = IssueStatus.Yet                      '発行区分
            ' Sets every range and text condition to empty, so after Initialize only the DEN_NO
            ' condition and a possible office code remain in the search.
            HaitYmdFr = ""
            HaitYmdTo = ""
            TokskCdFr = ""
            TokskCdTo = ""
            HinCd = ""
            StartYmdFr = ""
            StartYmdTo = ""
            EndYmdFr = ""
            EndYmdTo = ""
            ChgYmdFr = ""                      '変更日付開始
            ChgYmdTo = ""                      '変更日付終了
            Annai1 = ""             'ご案内1
            Annai2 = ""             'ご案内2
            Annai3 = ""             'ご案内3
            Annai4 = ""             'ご案内4
            Annai5 = ""             'ご案内5

            'プログラムレイアウト情報の読込み（数量の端数計算 共有部分）
            SurInjiDecZero = enmInjiDecimalZero.Space              '数量端数. 行数・数量の印字条件   
            ' ReadUnyo_Kyoyu writes to the module field m_Joken, not to this instance, so the
            ' saved setting reaches Me only when Initialize is called on m_Joken itself.
            ReadUnyo_Kyoyu()

            'ヘッダー検索
            DenNoFr = ""
            DenNoTo = ""
            DenYmdFr = ""
            DenYmdTo = ""
            JyuNoFr = ""
            JyuNoTo = ""
            ' When the setting asks for the login office, the office code defaults to
            ' gstrInpJigyou, and SubMakeJokenSql then filters H.JIGYOU_CD by it.
            If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                JigyouCd = gstrInpJigyou      'ログイン時の事業所コードを表示する
            Else
                JigyouCd = ""
            End If
            TanCd = ""
            Tekiyou_Like = ""
            TokskTno = ""
            HinCd = ""
            HinNm_Like = ""
            Kenmei_Like = ""
            Bikou_Like = ""
            Inpman = ""

        End Sub

    End Structure

#End Region

End Module
