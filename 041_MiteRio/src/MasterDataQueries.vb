''' <summary>
''' Defines search-condition structures for the product, customer and supplier masters, along with
''' selection enums, and three query functions that each build a SELECT from the matching condition
''' held in MDL_LG81_Main. Each function appends one column-operator-value clause ending in AND for
''' every non-empty condition, then closes the chain with the company-code clause. It fills PO_ds
''' through FK01.gcnnMain.ExecuteAdapter and stores the first table in m_dtMastar. The condition
''' must be filled before the call. The functions return 0 on success, or -255 with PO_ErrMsg set
''' otherwise.
''' </summary>
Module MasterDataQueries
    ' 商品検索条件
    Public Structure Joken_Hin
        ''' <summary>
        ''' HinCdFr and HinCdTo are inclusive bounds compared as text in SQL, so either may be left
        ''' empty to leave that side of the range open.
        ''' </summary>
        Public HinCdFr As String '商品コード
        Public HinCdTo As String
        ''' <summary>
        ''' Matched as a case-insensitive substring of either product name column.
        ''' </summary>
        Public HinNm_Like As String '商品名
        Public SirskCd As String '仕入先コード
        Public HinBnrCd1 As String '商品分類コード１
        Public HinBnrCd2 As String '商品分類コード２
        Public HinBnrCd3 As String '商品分類コード３
        Public HinKbn1 As String '商品区分１
        Public HinKbn2 As String '商品区分２
        Public HinKbn3 As String '商品区分３
        Public HinKbn4 As String '商品区分４
        Public HinKbn5 As String '商品区分５
        ''' <summary>
        ''' Each date bound is formatted by Com06_DayFmt and widened to the start or end of the day,
        ''' so both end dates are included in full.
        ''' </summary>
        Public TrkYmdFr As String '登録日付（自）
        Public TrkYmdTo As String '登録日付（至）
        ''' <summary>
        ''' When True, only rows whose ZAIKO_YOUHI equals FKDef.genmZaikoYouhi.Need are returned.
        ''' </summary>
        Public ZaikoYou As Boolean '在庫要否
        ''' <summary>
        ''' When True, only rows whose SIYO_KBN equals FKDef.genmSiyoKbn.SiyoOn are returned.
        ''' </summary>
        Public SiyoOn As Boolean

        ''' <summary>
        ''' Empty strings switch off every text filter, while both Boolean filters start on. A
        ''' structure left at Nothing instead has Nothing strings, which the &lt;&gt; "" tests also
        ''' treat as empty, and False Booleans, so the stock and use filters would be off.
        ''' </summary>
        Public Sub Initialize()
            HinCdFr = ""
            HinCdTo = ""
            HinNm_Like = ""
            SirskCd = ""
            HinBnrCd1 = ""
            HinBnrCd2 = ""
            HinBnrCd3 = ""
            HinKbn1 = ""
            HinKbn2 = ""
            HinKbn3 = ""
            HinKbn4 = ""
            HinKbn5 = ""
            TrkYmdFr = ""
            TrkYmdTo = ""
            ZaikoYou = True
            SiyoOn = True
        End Sub
    End Structure

    ' 得意先検索条件
    Public Structure Joken_Toksk
        Public TokskCdFr As String '得意先コード
        Public TokskCdTo As String
        Public TokskNm_Like As String '得意先名
        Public TokskBnrCd As String '得意先分類コード
        Public TokskKbn1 As String '得意先区分１
        Public TokskKbn2 As String '得意先区分２
        Public TokskKbn3 As String '得意先区分３
        Public TokskKbn4 As String '得意先区分４
        Public TokskKbn5 As String '得意先区分５
        Public TrkYmdFr As String '登録日付（自）
        Public TrkYmdTo As String '登録日付（至）
        Public SiyoOn As Boolean

        ''' <summary>
        ''' Same defaults as Joken_Hin.Initialize: no text filters and the use filter on. There is
        ''' no stock filter in this structure.
        ''' </summary>
        Public Sub Initialize()
            TokskCdFr = ""
            TokskCdTo = ""
            TokskNm_Like = ""
            TokskBnrCd = ""
            TokskKbn1 = ""
            TokskKbn2 = ""
            TokskKbn3 = ""
            TokskKbn4 = ""
            TokskKbn5 = ""
            TrkYmdFr = ""
            TrkYmdTo = ""
            SiyoOn = True
        End Sub
    End Structure

    '仕入先検索条件
    Public Structure Joken_Sirsk
        ''' <summary>
        ''' The range and name fields behave like their Joken_Hin counterparts, applied to the
        ''' M42_SIRSK columns.
        ''' </summary>
        Public SirskCdFr As String '仕入先コード
        Public SirskCdTo As String
        Public SirskNm_Like As String '仕入先名
        Public SirskBnrCd As String '分類コード
        Public SirskKbn1 As String '分類区分１
        Public SirskKbn2 As String '分類区分２
        Public SirskKbn3 As String '分類区分３
        Public SirskKbn4 As String '分類区分４
        Public SirskKbn5 As String '分類区分５
        Public TrkYmdFr As String '登録日付（自）
        Public TrkYmdTo As String '登録日付（至）
        Public SiyoOn As Boolean

        ''' <summary>
        ''' Clears every text filter and turns the use filter on.
        ''' </summary>
        Public Sub Initialize()
            SirskCdFr = ""
            SirskCdTo = ""
            SirskNm_Like = ""
            SirskBnrCd = ""
            SirskKbn1 = ""
            SirskKbn2 = ""
            SirskKbn3 = ""
            SirskKbn4 = ""
            SirskKbn5 = ""
            TrkYmdFr = ""
            TrkYmdTo = ""
            SiyoOn = True
        End Sub
    End Structure

    '発行区分
    Public Enum enmHakkoKbn As Integer
        ''' <summary>
        ''' With no explicit values the members are 0, 1 and 2 in order, so All is also what an
        ''' unassigned variable of each of these enums holds.
        ''' </summary>
        All
        Yet
        Already
    End Enum

    'マーク
    Public Enum enmMark As Integer
        All
        MarkOn
        MarkOff
    End Enum

    '経常区分
    Public Enum enmKeijoFl As Integer
        All
        FlgOn
        FlgOff
    End Enum

    '印字0処理
    Public Enum enmInjiDecimalZero As Integer
        Nasi
        Zero
        Space
    End Enum

    ' SQL文字列リテラル用に単一引用符をエスケープする
    Private Function SqlQuote(ByVal value As String) As String
        If value Is Nothing Then
            Return ""
        End If
        Return value.Replace("'", "''")
    End Function

    '=============================================================================
    ' 機能      : 商品をマスターから読み込む
    ' 
    ' 返り値    :  0 = 正常
    '          : 上記以外 = エラー
    ' 
    '=============================================================================
    Public Function GetData_Hin(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New System.Text.StringBuilder

        ' The failure code is set first, so both the early Exit Function after a failed read and
        ' the Catch path return -255. Only the final assignment reports 0.
        GetData_Hin = -255

        Try
            PO_ErrMsg = ""
            strSQL.Length = 0  'クリア

            'SQL文の設定
            strSQL.AppendLine("SELECT HIN_CD, HIN_NM, HIN_NM2, TRK_YMD FROM ")
            strSQL.AppendLine(" M52_HIN ")

            '商品検索条件テキスト
            strSQL.AppendLine("WHERE ")

            ' Every clause here ends in AND, and the company clause added after the block closes
            ' the chain. For example, with only HinCdFr set to A100 and both Booleans False, the
            ' result is WHERE HIN_CD >= 'A100' AND KAISYA_CD = 'company' ORDER BY HIN_CD ASC.
            With MDL_LG81_Main.m_JokenHin
                If .HinCdFr <> "" Then
                    strSQL.AppendLine(" HIN_CD >= '" & SqlQuote(.HinCdFr) & "' AND ")
                End If
                If .HinCdTo <> "" Then
                    strSQL.AppendLine(" HIN_CD <= '" & SqlQuote(.HinCdTo) & "' AND ")
                End If
                If .HinNm_Like <> "" Then
                    ' The same escaped text is tested against both name columns. LOWER on both
                    ' sides makes the match case-insensitive, and the surrounding % makes it a
                    ' substring match.
                    strSQL.AppendLine(" (LOWER(HIN_NM) LIKE LOWER('%" & Com06.Com06_ForSql(.HinNm_Like, False) & "%') OR " &
                                      " LOWER(HIN_NM2) LIKE LOWER('%" & Com06.Com06_ForSql(.HinNm_Like, False) & "%')) AND ")
                End If
                If .SirskCd <> "" Then
                    strSQL.AppendLine(" SIRSK_CD = '" & SqlQuote(.SirskCd) & "' AND ")
                End If
                If .HinBnrCd1 <> "" Then
                    strSQL.AppendLine(" HIN_BNR_CD1 = '" & SqlQuote(.HinBnrCd1) & "' AND ")
                End If
                If .HinBnrCd2 <> "" Then
                    strSQL.AppendLine(" HIN_BNR_CD2 = '" & SqlQuote(.HinBnrCd2) & "' AND ")
                End If
                If .HinBnrCd3 <> "" Then
                    strSQL.AppendLine(" HIN_BNR_CD3 = '" & SqlQuote(.HinBnrCd3) & "' AND ")
                End If
                If .HinKbn1 <> "" Then
                    strSQL.AppendLine(" HIN_KBN1 = '" & SqlQuote(.HinKbn1) & "' AND ")
                End If
                If .HinKbn2 <> "" Then
                    strSQL.AppendLine(" HIN_KBN2 = '" & SqlQuote(.HinKbn2) & "' AND ")
                End If
                If .HinKbn3 <> "" Then
                    strSQL.AppendLine(" HIN_KBN3 = '" & SqlQuote(.HinKbn3) & "' AND ")
                End If
                If .HinKbn4 <> "" Then
                    strSQL.AppendLine(" HIN_KBN4 = '" & SqlQuote(.HinKbn4) & "' AND ")
                End If
                If .HinKbn5 <> "" Then
                    strSQL.AppendLine(" HIN_KBN5 = '" & SqlQuote(.HinKbn5) & "' AND ")
                End If
                If .TrkYmdFr <> "" Then
                    strSQL.AppendLine(" TRK_YMD >= '" & Com06.Com06_DayFmt(.TrkYmdFr) & " 00:00:00' AND ")
                End If
                If .TrkYmdTo <> "" Then
                    strSQL.AppendLine(" TRK_YMD <= '" & Com06.Com06_DayFmt(.TrkYmdTo) & " 23:59:59' AND ")
                End If
                If .ZaikoYou Then
                    ' The enum member is concatenated as its number with no quotes, unlike the
                    ' text codes above.
                    strSQL.AppendLine(" ZAIKO_YOUHI = " & FKDef.genmZaikoYouhi.Need & " AND ")
                End If
                If .SiyoOn Then
                    strSQL.AppendLine(" SIYO_KBN = " & FKDef.genmSiyoKbn.SiyoOn & " AND ")
                End If
            End With

            ' This clause is always appended last and has no trailing AND, so it ends the
            ' condition chain and restricts rows to the company held in FK01.gstrKaiCd.
            strSQL.AppendLine(" KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            strSQL.AppendLine(" ORDER BY ")
            strSQL.AppendLine(" HIN_CD ASC ")

            ' A negative result from ExecuteAdapter is the only failure signal checked here. The
            ' message names the product master.
            If FK01.gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "Hin") < 0 Then
                PO_ErrMsg = "商品マスタの読み込みに失敗しました"
                Exit Function
            End If

            ' Publishes the result through the shared m_dtMastar, replacing whatever an earlier
            ' GetData_ call left there.
            MDL_LG81_Main.m_dtMastar = PO_ds.Tables(0)

            GetData_Hin = 0
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ' Frame 0 of a fresh StackTrace is this function, so the message appends the declaring
            ' module and the method name after the exception text.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

    End Function

    '=============================================================================
    ' 機能      : 得意先をマスターから読み込む
    ' 
    ' 返り値    :  0 = 正常
    '          : 上記以外 = エラー
    ' 
    '=============================================================================
    Public Function GetData_Toksk(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New System.Text.StringBuilder

        GetData_Toksk = -255

        Try
            PO_ErrMsg = ""
            strSQL.Length = 0  'クリア

            'SQL文の設定
            strSQL.AppendLine("SELECT TOKSK_CD, TOKSK_NM1, TOKSK_NM2, TRK_YMD FROM ")
            strSQL.AppendLine(" M32_TOKSK ")

            '得意先検索条件テキスト
            strSQL.AppendLine("WHERE ")

            ' Builds clauses exactly as GetData_Hin does, but against M32_TOKSK columns and with
            ' no stock filter. The name search covers TOKSK_NM1 and TOKSK_NM2.
            With MDL_LG81_Main.m_JokenToksk
                If .TokskCdFr <> "" Then
                    strSQL.AppendLine(" TOKSK_CD >= '" & SqlQuote(.TokskCdFr) & "' AND ")
                End If
                If .TokskCdTo <> "" Then
                    strSQL.AppendLine(" TOKSK_CD <= '" & SqlQuote(.TokskCdTo) & "' AND ")
                End If
                If .TokskNm_Like <> "" Then
                    strSQL.AppendLine(" (LOWER(TOKSK_NM1) LIKE LOWER('%" & Com06.Com06_ForSql(.TokskNm_Like, False) & "%') OR " &
                                      " LOWER(TOKSK_NM2) LIKE LOWER('%" & Com06.Com06_ForSql(.TokskNm_Like, False) & "%')) AND ")
                End If
                If .TokskBnrCd <> "" Then
                    strSQL.AppendLine(" TOKSK_BNR_CD = '" & SqlQuote(.TokskBnrCd) & "' AND ")
                End If
                If .TokskKbn1 <> "" Then
                    strSQL.AppendLine(" TOKSK_KBN1 = '" & SqlQuote(.TokskKbn1) & "' AND ")
                End If
                If .TokskKbn2 <> "" Then
                    strSQL.AppendLine(" TOKSK_KBN2 = '" & SqlQuote(.TokskKbn2) & "' AND ")
                End If
                If .TokskKbn3 <> "" Then
                    strSQL.AppendLine(" TOKSK_KBN3 = '" & SqlQuote(.TokskKbn3) & "' AND ")
                End If
                If .TokskKbn4 <> "" Then
                    strSQL.AppendLine(" TOKSK_KBN4 = '" & SqlQuote(.TokskKbn4) & "' AND ")
                End If
                If .TokskKbn5 <> "" Then
                    strSQL.AppendLine(" TOKSK_KBN5 = '" & SqlQuote(.TokskKbn5) & "' AND ")
                End If
                If .TrkYmdFr <> "" Then
                    strSQL.AppendLine(" TRK_YMD >= '" & Com06.Com06_DayFmt(.TrkYmdFr) & " 00:00:00' AND ")
                End If
                If .TrkYmdTo <> "" Then
                    strSQL.AppendLine(" TRK_YMD <= '" & Com06.Com06_DayFmt(.TrkYmdTo) & " 23:59:59' AND ")
                End If
                If .SiyoOn Then
                    strSQL.AppendLine(" SIYO_KBN = " & FKDef.genmSiyoKbn.SiyoOn & " AND ")
                End If
            End With

            ' This is the closing company clause, as in GetData_Hin, so the WHERE stays well
            ' formed even when every condition is empty.
            strSQL.AppendLine(" KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            strSQL.AppendLine(" ORDER BY ")
            strSQL.AppendLine(" TOKSK_CD ASC ")

            ' On failure PO_ErrMsg names the customer master, and -255 stays the result.
            If FK01.gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "Toksk") < 0 Then
                PO_ErrMsg = "得意先マスタの読み込みに失敗しました"
                Exit Function
            End If

            ' Overwrites m_dtMastar, so after this call it holds customer rows rather than product
            ' or supplier rows.
            MDL_LG81_Main.m_dtMastar = PO_ds.Tables(0)

            GetData_Toksk = 0
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

    End Function


    '=============================================================================
    ' 機能      : 仕入先をマスターから読み込む
    ' 
    ' 返り値    :  0 = 正常
    '          : 上記以外 = エラー
    ' 
    '=============================================================================
    Public Function GetData_Sirsk(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New System.Text.StringBuilder

        GetData_Sirsk = -255

        Try
            PO_ErrMsg = ""
            strSQL.Length = 0  'クリア

            'SQL文の設定
            strSQL.AppendLine("SELECT SIRSK_CD, SIRSK_NM1, SIRSK_NM2, TRK_YMD FROM ")
            strSQL.AppendLine(" M42_SIRSK ")

            '仕入先検索条件テキスト
            strSQL.AppendLine("WHERE ")

            ' Same pattern against M42_SIRSK. With Initialize defaults, only the SIYO_KBN clause
            ' and the company clause remain in the WHERE.
            With MDL_LG81_Main.m_JokenSirsk
                If .SirskCdFr <> "" Then
                    strSQL.AppendLine(" SIRSK_CD >= '" & SqlQuote(.SirskCdFr) & "' AND ")
                End If
                If .SirskCdTo <> "" Then
                    strSQL.AppendLine(" SIRSK_CD <= '" & SqlQuote(.SirskCdTo) & "' AND ")
                End If
                If .SirskNm_Like <> "" Then
                    ' The supplier name filter matches either SIRSK_NM1 or SIRSK_NM2,
                    ' case-insensitively, as a substring.
                    strSQL.AppendLine(" (LOWER(SIRSK_NM1) LIKE LOWER('%" & Com06.Com06_ForSql(.SirskNm_Like, False) & "%') OR " &
                                      " LOWER(SIRSK_NM2) LIKE LOWER('%" & Com06.Com06_ForSql(.SirskNm_Like, False) & "%')) AND ")
                End If
                If .SirskBnrCd <> "" Then
                    strSQL.AppendLine(" SIRSK_BNR_CD = '" & SqlQuote(.SirskBnrCd) & "' AND ")
                End If
                If .SirskKbn1 <> "" Then
                    strSQL.AppendLine(" SIRSK_KBN1 = '" & SqlQuote(.SirskKbn1) & "' AND ")
                End If
                If .SirskKbn2 <> "" Then
                    strSQL.AppendLine(" SIRSK_KBN2 = '" & SqlQuote(.SirskKbn2) & "' AND ")
                End If
                If .SirskKbn3 <> "" Then
                    strSQL.AppendLine(" SIRSK_KBN3 = '" & SqlQuote(.SirskKbn3) & "' AND ")
                End If
                If .SirskKbn4 <> "" Then
                    strSQL.AppendLine(" SIRSK_KBN4 = '" & SqlQuote(.SirskKbn4) & "' AND ")
                End If
                If .SirskKbn5 <> "" Then
                    strSQL.AppendLine(" SIRSK_KBN5 = '" & SqlQuote(.SirskKbn5) & "' AND ")
                End If
                If .TrkYmdFr <> "" Then
                    strSQL.AppendLine(" TRK_YMD >= '" & Com06.Com06_DayFmt(.TrkYmdFr) & " 00:00:00' AND ")
                End If
                If .TrkYmdTo <> "" Then
                    strSQL.AppendLine(" TRK_YMD <= '" & Com06.Com06_DayFmt(.TrkYmdTo) & " 23:59:59' AND ")
                End If
                If .SiyoOn Then
                    strSQL.AppendLine(" SIYO_KBN = " & FKDef.genmSiyoKbn.SiyoOn & " AND ")
                End If
            End With

            strSQL.AppendLine(" KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            strSQL.AppendLine(" ORDER BY ")
            strSQL.AppendLine(" SIRSK_CD ASC ")

            ' On failure PO_ErrMsg names the supplier master, and m_dtMastar is left unchanged.
            If FK01.gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "Sirsk") < 0 Then
                PO_ErrMsg = "仕入先マスタの読み込みに失敗しました"
                Exit Function
            End If

            MDL_LG81_Main.m_dtMastar = PO_ds.Tables(0)

            ' Reached only when the read succeeded and m_dtMastar has been updated.
            GetData_Sirsk = 0
        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ' As in the other two functions, the message ends with this module and GetData_Sirsk,
            ' taken from frame 0.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

    End Function

End Module
