''' <summary>
''' Builds and runs the SQL behind receipt printing in two stages. GetData_Denpyo lists matching
''' sales slip headers, using a WHERE fragment that SubMakeJokenSql rebuilds into m_JokenSql from
''' the shared m_Joken conditions. GetData_Meisai then loads line, customer, company and office data
''' for the DATA_NO values already placed in m_dtPrintOn. Each query stores its table both in the
''' caller's DataSet and in m_dtDenpyo or m_dtMeisai. ReadUnyo_Kyoyu and WriteUnyo_Kyoyu load and
''' save the Annai text under this program's ID. The Joken structure holds the conditions.
''' </summary>
Module VoucherQueries
    Public m_JokenSql As New System.Text.StringBuilder


    '   概　要：伝票のレコードセットを取得
    '   返り値：0                   ：正常終了
    '			-255				：エラー
    Public Function GetData_Denpyo(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim SbSqlTxt As New System.Text.StringBuilder
        GetData_Denpyo = -255

        Try

            PO_ErrMsg = ""

            SbSqlTxt.Length = 0

            ' The inner query is wrapped as derived table A, and the ordering is applied to that
            ' result.
            SbSqlTxt.AppendLine("SELECT A.* FROM ")
            SbSqlTxt.AppendLine("(")

            ' DISTINCT collapses the one-row-per-body-line result of the B join back to one row
            ' per header. B is joined so that conditions on JYU_NO, HIN_CD, HIN_NM1 or BIKOU can
            ' match any line of a slip.
            SbSqlTxt.AppendLine("SELECT DISTINCT ")
            SbSqlTxt.AppendLine(" H.DATA_NO, ")
            SbSqlTxt.AppendLine(" H.DEN_YMD, ")
            SbSqlTxt.AppendLine(" H.DEN_NO, ")
            SbSqlTxt.AppendLine(" H.TOKSK_CD, ")
            SbSqlTxt.AppendLine(" H.TOKSK_NM1, ")
            SbSqlTxt.AppendLine(" H.TOKSK_NM2, ")
            SbSqlTxt.AppendLine(" H.NOUNYU_NM1, ")
            SbSqlTxt.AppendLine(" H.NOUNYU_NM2, ")
            SbSqlTxt.AppendLine(" H.HAIT_YMD, ")
            SbSqlTxt.AppendLine(" H.START_YMD, ")
            SbSqlTxt.AppendLine(" H.END_YMD, ")
            '1行目品名1
            SbSqlTxt.AppendLine(" IsNull(B1.HIN_NM1, '') AS HIN_NM1_Line1, ")
            '2行目品名1
            SbSqlTxt.AppendLine(" IsNull(B2.HIN_NM1, '') AS HIN_NM1_Line2, ")

            SbSqlTxt.AppendLine(" IsNull(TN.TAN_RM, '') AS TAN_RM, ")

            SbSqlTxt.AppendLine(" IsNull(INP.TAN_RM, '') AS INPMAN_RM, ")

            SbSqlTxt.AppendLine(" IsNull(JG.JIGYOU_RM, '') AS JIGYOU_RM ")

            SbSqlTxt.AppendLine("FROM ")
            SbSqlTxt.AppendLine(" D11_URI_HD AS H ")

            ' Lines with DENKU_CD '591' are left out here and in B1/B2. A header whose only lines
            ' carry that code therefore never appears in the list.
            SbSqlTxt.AppendLine(" INNER JOIN D12_URI_BD AS B ON B.DENKU_CD <> '591' AND B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")

            SbSqlTxt.AppendLine(" INNER JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")


            SbSqlTxt.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")

            SbSqlTxt.AppendLine(" LEFT JOIN M29_TANTO AS INP ON INP.TAN_CD = H.INPMAN AND INP.KAISYA_CD = '" & gstrKaiCd & "' ")


            SbSqlTxt.AppendLine(" LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = B.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            SbSqlTxt.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON HNS.HIN_SYU_CD = B.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")

            SbSqlTxt.AppendLine(" LEFT JOIN D12_URI_BD AS B1 ON B1.DENKU_CD <> '591' AND B1.DATA_NO = H.DATA_NO AND B1.LINE_NO = 1 AND B1.KAISYA_CD = '" & gstrKaiCd & "' ")

            SbSqlTxt.AppendLine(" LEFT JOIN D12_URI_BD AS B2 ON B2.DENKU_CD <> '591' AND B2.DATA_NO = H.DATA_NO AND B2.LINE_NO = 2 AND B2.KAISYA_CD = '" & gstrKaiCd & "' ")

            '事業所マスタ
            SbSqlTxt.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON JG.JIGYOU_CD = H.JIGYOU_CD AND JG.KAISYA_CD = '" & gstrKaiCd & "' ")



            ' The fragment is rebuilt from the current m_Joken on every call.
            SubMakeJokenSql(PO_ErrMsg)

            SbSqlTxt.AppendLine("WHERE ")
            SbSqlTxt.Append(m_JokenSql)

            ' This must come after m_JokenSql, because every piece of that fragment ends with AND
            ' and this line supplies the final operand.
            SbSqlTxt.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            '領収書は伝票区分関係なし

            SbSqlTxt.AppendLine(") AS A ")

            SbSqlTxt.AppendLine(" ORDER BY ")


            ' Newest slip date first, with ties broken by descending DATA_NO.
            SbSqlTxt.AppendLine(" A.DEN_YMD DESC, A.DATA_NO DESC ")


            ' Any earlier "Denpyo" table is removed so the adapter can refill under the same name.
            ' The empty Catch absorbs the ArgumentException raised on the first call, when no such
            ' table exists yet.
            Try
                PO_ds.Tables.Remove("Denpyo")
            Catch ex As Exception

            End Try

            ' A negative ExecuteAdapter result counts as failure. Exit Try leaves with -255 and
            ' this message.
            If gcnnMain.ExecuteAdapter(SbSqlTxt.ToString, PO_ds, "Denpyo") < 0 Then
                PO_ErrMsg = "伝票データの読み込みに失敗しました"
                Exit Try
            End If

            m_dtDenpyo = PO_ds.Tables("Denpyo")

            Return 0

        Catch ex As Exception
            Dim objThisMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ' The reflected type and method name identify this module and function in the error
            ' text.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objThisMethod.GetMethod().ReflectedType.ToString() & vbCrLf & objThisMethod.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' Doubling single quotes keeps the value inside a SQL string literal. Percent and underscore
    ''' are left as they are.
    ''' </summary>
    Private Function SqlStr(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Emits one "condition AND" line for each non-empty field of m_Joken, where "" means no
    ''' restriction; VB also treats a Nothing string as "". Fr/To pairs are inclusive bounds that
    ''' work alone. For example, TokskCdFr "100" with TokskCdTo "" yields only H.TOKSK_CD &gt;=
    ''' '100' AND. String fields compare in string order. The function always returns 0 and never
    ''' sets PO_ErrMsg.
    ''' </summary>
    Public Function SubMakeJokenSql(ByRef PO_ErrMsg As String) As Integer
        m_JokenSql.Length = 0
        SubMakeJokenSql = -255


        With m_Joken
            ' This condition is unconditional, so the fragment is never empty and always ends with
            ' AND.
            m_JokenSql.AppendLine(" H.DEN_NO <> " & 999999999 & " AND ")
            If .HaitYmdFr <> "" Then
                m_JokenSql.AppendLine(" H.HAIT_YMD >= '" & SqlStr(.HaitYmdFr) & "' AND ")
            End If
            If .HaitYmdTo <> "" Then
                m_JokenSql.AppendLine(" H.HAIT_YMD <= '" & SqlStr(.HaitYmdTo) & "' AND ")
            End If
            If .StartYmdFr <> "" Then
                m_JokenSql.AppendLine(" H.START_YMD >= '" & SqlStr(.StartYmdFr) & "' AND ")
            End If
            If .StartYmdTo <> "" Then
                m_JokenSql.AppendLine(" H.START_YMD <= '" & SqlStr(.StartYmdTo) & "' AND ")
            End If
            If .EndYmdFr <> "" Then
                m_JokenSql.AppendLine(" H.END_YMD >= '" & SqlStr(.EndYmdFr) & "' AND ")
            End If
            If .EndYmdTo <> "" Then
                m_JokenSql.AppendLine(" H.END_YMD <= '" & SqlStr(.EndYmdTo) & "' AND ")
            End If

            If .TokskCdFr <> "" Then
                m_JokenSql.AppendLine(" H.TOKSK_CD >= '" & SqlStr(.TokskCdFr) & "' AND ")
            End If
            If .TokskCdTo <> "" Then
                m_JokenSql.AppendLine(" H.TOKSK_CD <= '" & SqlStr(.TokskCdTo) & "' AND ")
            End If

            ' A time is appended to each bound, so the range covers both end days in full, from
            ' 00:00:00 of the first to 23:59:59 of the last.
            If .ChgYmdFr <> "" Then
                m_JokenSql.AppendLine(" H.CHG_YMD >= '" & SqlStr(Com06_DayFmt(.ChgYmdFr)) & " 00:00:00' AND ")
            End If
            If .ChgYmdTo <> "" Then
                m_JokenSql.AppendLine(" H.CHG_YMD <= '" & SqlStr(Com06_DayFmt(.ChgYmdTo)) & " 23:59:59' AND ")
            End If

            ' DEN_NO is compared as a number without quotes. Val stops at the first non-numeric
            ' character, so "12a" becomes 12 and "abc" becomes 0.
            If .DenNoFr <> "" Then
                m_JokenSql.AppendLine(" H.DEN_NO >= " & Val(.DenNoFr) & " AND ")
            End If
            If .DenNoTo <> "" Then
                m_JokenSql.AppendLine(" H.DEN_NO <= " & Val(.DenNoTo) & " AND ")
            End If

            If .DenYmdFr <> "" Then
                m_JokenSql.AppendLine(" H.DEN_YMD >= '" & SqlStr(.DenYmdFr) & "' AND ")
            End If
            If .DenYmdTo <> "" Then
                m_JokenSql.AppendLine(" H.DEN_YMD <= '" & SqlStr(.DenYmdTo) & "' AND ")
            End If

            ' Only these two fields are trimmed before the test, so all-space input adds no
            ' condition; the untrimmed value is what goes into the SQL. Trim needs a non-Nothing
            ' string, which Initialize provides.
            If .JyuNoFr.Trim <> "" Then
                m_JokenSql.AppendLine(" B.JYU_NO >= '" & SqlStr(.JyuNoFr) & "' AND ")
            End If
            If .JyuNoTo.Trim <> "" Then
                m_JokenSql.AppendLine(" B.JYU_NO <= '" & SqlStr(.JyuNoTo) & "' AND ")
            End If

            If .JigyouCd <> "" Then
                m_JokenSql.AppendLine(" H.JIGYOU_CD = '" & SqlStr(.JigyouCd) & "' AND ")
            End If

            If .TanCd <> "" Then
                m_JokenSql.AppendLine(" H.TAN_CD = '" & SqlStr(.TanCd) & "' AND ")
            End If

            ' Wrapping the value in % gives a contains match. Applying LOWER to both sides makes
            ' the match case-insensitive whatever the column collation.
            If .Tekiyou_Like <> "" Then
                m_JokenSql.AppendLine(" LOWER(H.TEKI_NM) LIKE LOWER('%" & SqlStr(.Tekiyou_Like) & "%') AND ")
            End If

            If .TokskTno <> "" Then
                m_JokenSql.AppendLine(" LOWER(H.TOKSK_TNO) = LOWER('" & SqlStr(.TokskTno) & "') AND ")
            End If

            ' Conditions on B columns keep a slip whenever any one of its non-excluded lines
            ' matches, since DISTINCT then reduces the matching lines to one header row.
            If .HinCd <> "" Then
                m_JokenSql.AppendLine(" B.HIN_CD = '" & SqlStr(.HinCd) & "' AND ")
            End If
            If .HinNm_Like <> "" Then
                m_JokenSql.AppendLine(" (LOWER(B.HIN_NM1) LIKE LOWER('%" & SqlStr(.HinNm_Like) & "%')) AND ")
            End If
            If .Kenmei_Like <> "" Then
                m_JokenSql.AppendLine(" (LOWER(H.KENMEI) LIKE LOWER('%" & SqlStr(.Kenmei_Like) & "%')) AND ")
            End If
            If .Bikou_Like <> "" Then
                m_JokenSql.AppendLine(" (LOWER(B.BIKOU) LIKE LOWER('%" & SqlStr(.Bikou_Like) & "%')) AND ")
            End If

            If .Inpman <> "" Then
                m_JokenSql.AppendLine(" H.INPMAN = '" & SqlStr(.Inpman) & "' AND ")
            End If


        End With

        SubMakeJokenSql = 0

    End Function


    ''' <summary>
    ''' Returns one row per body line for the slips in m_dtPrintOn. The rows carry the customer
    ''' honorific, tax flags, amounts, and company and office details for the receipt. Unlike the
    ''' list query, B here has no DENKU_CD filter, so every line is loaded. The return is 0 on
    ''' success and -255 with PO_ErrMsg on failure.
    ''' </summary>
    Public Function GetData_Meisai(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim SbSqlTxt As New System.Text.StringBuilder
        GetData_Meisai = -255

        Try

            PO_ErrMsg = ""

            SbSqlTxt.Length = 0

            SbSqlTxt.AppendLine("SELECT ")
            SbSqlTxt.AppendLine(" H.DATA_NO, ")
            SbSqlTxt.AppendLine(" H.DEN_YMD, ")
            SbSqlTxt.AppendLine(" H.DEN_NO, ")
            SbSqlTxt.AppendLine(" H.TOKSK_CD, ")
            SbSqlTxt.AppendLine(" H.TOKSK_NM1, ")
            SbSqlTxt.AppendLine(" H.TOKSK_NM2, ")

            '特殊処理部分
            SbSqlTxt.AppendLine(" IsNull(TK.KEISYO_NM, '') AS TOKSK_KEISYO_NM, ")
            SbSqlTxt.AppendLine(" H.TAX_PROC_FL, ")
            '特殊処理終わり


            SbSqlTxt.AppendLine(" B.KIN, ")
            SbSqlTxt.AppendLine(" B.ZEIOFF, ")
            SbSqlTxt.AppendLine(" B.IKKATUZEI, ")

            SbSqlTxt.AppendLine(" CO.KAISYA_NM AS C_KAISYA_NM, ")
            SbSqlTxt.AppendLine(" CO.POST_NO AS C_POST_NO, ")
            SbSqlTxt.AppendLine(" CO.ADR1 AS C_ADR1, ")
            SbSqlTxt.AppendLine(" CO.ADR2 AS C_ADR2, ")
            SbSqlTxt.AppendLine(" CO.TELNO AS C_TELNO, ")
            SbSqlTxt.AppendLine(" CO.FAXNO AS C_FAXNO, ")

            SbSqlTxt.AppendLine(" IsNull(JG.JIGYOU_NM, '') AS JIGYOU_NM, ")

            SbSqlTxt.AppendLine(" IsNull(JG.JIGYOU_RM, '') AS JIGYOU_RM ")

            SbSqlTxt.AppendLine("FROM ")
            SbSqlTxt.AppendLine(" D11_URI_HD AS H ")
            ' The INNER JOINs drop slips whose customer or company row is missing. CO joins on
            ' company code alone, so the same company columns repeat on every line.
            SbSqlTxt.AppendLine(" INNER JOIN D12_URI_BD AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            SbSqlTxt.AppendLine(" INNER JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            SbSqlTxt.AppendLine(" INNER JOIN M02_KAISYA AS CO ON CO.KAISYA_CD = '" & gstrKaiCd & "' ")

            SbSqlTxt.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON JG.JIGYOU_CD = H.JIGYOU_CD AND JG.KAISYA_CD = '" & gstrKaiCd & "' ")

            SbSqlTxt.AppendLine("WHERE ")


            Dim StrDataNo As String = ""
            ' Builds an unquoted comma list, so DATA_NO is compared as a number; DATA_NO 5 and 8
            ' give "5,8". With no rows the list is empty and IN () is not valid SQL, so at least
            ' one row is needed.
            For i = 0 To m_dtPrintOn.Rows.Count - 1
                If i = 0 Then
                    StrDataNo = CStr(m_dtPrintOn.Rows(i)("DATA_NO"))
                Else
                    StrDataNo &= "," & CStr(m_dtPrintOn.Rows(i)("DATA_NO"))
                End If
            Next


            SbSqlTxt.AppendLine(" (H.DATA_NO IN (" & StrDataNo & ")) AND  ")

            SbSqlTxt.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")

            SbSqlTxt.AppendLine(" ORDER BY ")
            ' Slips follow the same order as the list, with each slip's lines kept together in
            ' LINE_NO order.
            SbSqlTxt.AppendLine(" H.DEN_YMD DESC, H.DATA_NO DESC, B.LINE_NO ASC ")

            Try
                PO_ds.Tables.Remove("Meisai")
            Catch ex As Exception

            End Try

            If gcnnMain.ExecuteAdapter(SbSqlTxt.ToString, PO_ds, "Meisai") < 0 Then
                PO_ErrMsg = "明細データの読み込みに失敗しました"
                Exit Try
            End If

            m_dtMeisai = PO_ds.Tables("Meisai")

            Return 0

        Catch ex As Exception
            Dim objThisMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objThisMethod.GetMethod().ReflectedType.ToString() & vbCrLf & objThisMethod.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' Reads the ANNAI setting for this program into m_Joken.Annai, trimmed. Exceptions are ignored
    ''' and strMsg is not examined, so a thrown error leaves Annai as it was.
    ''' </summary>
    Public Sub ReadUnyo_Kyoyu()
        Dim strMsg As String = ""
        Try
            Dim TmpItem As String = ""
            FK01_GetUnyoInfoOne(C_PG_ID, "", "ANNAI", TmpItem, strMsg, "", "", "")
            m_Joken.Annai = TmpItem.Trim
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Saves under the same program ID and key that ReadUnyo_Kyoyu reads. Errors are ignored.
    ''' </summary>
    Public Sub WriteUnyo_Kyoyu()
        Dim strMsg As String = ""
        Try
            FK01_WriteUnyoInfo(C_PG_ID, "", "ANNAI", m_Joken.Annai, strMsg, True, True, "", "", "", "")
        Catch ex As Exception

        End Try
    End Sub

	Public Enum IssueFilter
		All = 0
		Yet = 1
		Already = 2
	End Enum

	Public Enum enmInjiDecimalZero
		Nasi = 0
		Zero = 1
		Space = 2
	End Enum

	Public Enum enmMark
		All = 0
		MarkOn = 1
		MarkOff = 2
	End Enum

	''' <summary>
	''' Search conditions shared through m_Joken. Every string field uses "" for no restriction, and
	''' each Fr/To pair is an inclusive range.
	''' </summary>
	Public Structure Joken
		Public HakkoKbn As IssueFilter
		Public HaitYmdFr As String
		Public HaitYmdTo As String
		Public TokskCdFr As String
		Public TokskCdTo As String
		Public StartYmdFr As String
		Public StartYmdTo As String
		Public EndYmdFr As String
		Public EndYmdTo As String
		Public ChgYmdFr As String
		Public ChgYmdTo As String
		Public PriYmd As String
		Public Annai As String

		Public DenNoFr As String
		Public DenNoTo As String
		Public DenYmdFr As String
		Public DenYmdTo As String

		Public JyuNoFr As String
		Public JyuNoTo As String

		Public JigyouCd As String

		Public TanCd As String


		Public Tekiyou_Like As String
		Public TokskTno As String

		Public HinCd As String
		Public HinNm_Like As String
		Public Kenmei_Like As String
		Public Bikou_Like As String

		Public Inpman As String
		''' <summary>
		''' Resets every condition to no restriction, sets HakkoKbn to Yet, and reloads Annai.
		''' </summary>
		Public Sub Initialize()
			Me.HakkoKbn = IssueFilter.Yet
			Me.HaitYmdFr = ""
			Me.HaitYmdTo = ""
			Me.TokskCdFr = ""
			Me.TokskCdTo = ""
			Me.HinCd = ""
			Me.StartYmdFr = ""
			Me.StartYmdTo = ""
			Me.EndYmdFr = ""
			Me.EndYmdTo = ""
			Me.ChgYmdFr = ""
			Me.ChgYmdTo = ""
			Me.Annai = ""
            ' ReadUnyo_Kyoyu writes to m_Joken, not to Me. The loaded text therefore lands in this
            ' instance only when Initialize is called on m_Joken itself, and it must run after
            ' Annai is cleared or it would be overwritten.
            VoucherQueries.ReadUnyo_Kyoyu()

            Me.DenNoFr = ""
			Me.DenNoTo = ""
			Me.DenYmdFr = ""
			Me.DenYmdTo = ""

            Me.JyuNoFr = ""
            Me.JyuNoTo = ""

            ' The office condition starts at the login office only when the FK01 setting selects
            ' LoginJigyou; otherwise no office filter is applied.
            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                Me.JigyouCd = FK01.gstrInpJigyou
            Else
                Me.JigyouCd = ""
            End If
			
			Me.TanCd = ""
			
			Me.Tekiyou_Like = ""
			Me.TokskTno = ""
			
			Me.HinCd = ""
			Me.HinNm_Like = ""
			Me.Kenmei_Like = ""
			Me.Bikou_Like = ""
			
			Me.Inpman = ""
			

		End Sub
	End Structure
		

End Module
