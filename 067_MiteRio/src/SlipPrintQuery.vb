' Builds and runs the SQL that lists sales slips for printing, loads their detail lines, marks
' printed slips as issued, and stores this screen's print settings. Search filters and print
' options are read from m_Joken, a Joken value; SubMakeJokenSql turns the filters into a WHERE
' fragment in m_JokenSql, and GetData_Denpyo wraps that fragment into the slip-list query.
' GetData_Meisai then loads lines for the slips in m_dtPrintOn, or for m_Joken.DataNo when
' m_sokuden is set, and UpdateFl_DEN_FL sets DEN_FL to 1 for the same slips inside one
' transaction. GetData_Denpyo, GetData_Meisai and both flag updates return 0 on success and -255
' on failure, with the reason in PO_ErrMsg. ReadUnyo_Kyoyu and WriteUnyo_Kyoyu move the print
' options to and from the DL11 settings section.
Option Explicit On

Imports System.Text
Imports System.Globalization

Module SlipPrintQuery

    ''' <summary>
    ''' SubMakeJokenSql clears and rebuilds these WHERE conditions on each call, and GetData_Denpyo
    ''' splices them in after its WHERE keyword. Every fragment ends in ' AND ', so whatever reads
    ''' this builder must add a closing condition after it; GetData_Denpyo adds the company code for
    ''' that.
    ''' </summary>
    Public m_JokenSql As New StringBuilder

    ''' <summary>
    ''' Groups two kinds of settings. The search filters are turned into SQL by SubMakeJokenSql. The
    ''' print options (Annai, the Inji fields and the WrOn flags) are kept in the DL11 settings
    ''' section by ReadUnyo_Kyoyu and WriteUnyo_Kyoyu. For string filters, an empty string means no
    ''' condition.
    ''' </summary>
    Structure Joken
        Dim HakkoKbn As enmHakkoKbn
        ''' <summary>
        ''' Holds one or more slip data numbers separated by commas, such as '101,105'.
        ''' ToSqlNumberList parses each entry as a whole number, so a blank entry or non-digits make
        ''' the query functions fail with -255.
        ''' </summary>
        Dim DataNo As String
        Dim KeijoFl As enmKeijoFl
        Dim ChgYmdFr As String
        Dim ChgYmdTo As String
        Dim WRRenkeiOnly As Boolean
        Dim Annai As String
        ''' <summary>
        ''' Saved in the settings as the enum's integer value, so the order of enmInjiDecimalZero's
        ''' members decides what a saved number means.
        ''' </summary>
        Dim SurInjiDecZero As enmInjiDecimalZero
        Dim TankaInjiDecZero As enmInjiDecimalZero
        Dim InjiHinCd As Boolean
        Dim InjiHinNm2 As Boolean
        Dim injiKubunKisai As Boolean
        Dim injiTaxInvoiceNo As Boolean
        Dim WrOn_Sei As Boolean
        Dim WrOn_Hikae As Boolean
        Dim WrOn_Juryo As Boolean
        Dim WrOn_Seiq As Boolean
        Dim WrOn_NouhiinKari As Boolean
        Dim WrOn_JuryoKari As Boolean
        ''' <summary>
        ''' Initialize gives the _Sd flags no default. ReadUnyo_Kyoyu is the only place that assigns
        ''' them, and only when a saved value converts.
        ''' </summary>
        Dim WrOn_Sei_Sd As Boolean
        Dim WrOn_Hikae_Sd As Boolean
        Dim WrOn_Juryo_Sd As Boolean
        Dim WrOn_Seiq_Sd As Boolean
        Dim WrOn_NouhiinKari_Sd As Boolean
        Dim WrOn_JuryoKari_Sd As Boolean

        ''' <summary>
        ''' From/To pairs are inclusive bounds, and leaving either end empty leaves that side open.
        ''' DenNoFr and DenNoTo must parse as whole numbers.
        ''' </summary>
        Dim DenNoFr As String
        Dim DenNoTo As String
        Dim DenYmdFr As String
        Dim DenYmdTo As String
        Dim StartYmdFr As String
        Dim StartYmdTo As String
        Dim JyuNoFr As String
        Dim JyuNoTo As String
        Dim TokskCd As String
        ''' <summary>
        ''' Each _Like field is matched as a case-insensitive contains search against one or two
        ''' columns.
        ''' </summary>
        Dim TokskNm_Like As String
        Dim NounyuCd As String
        Dim NounyuNm_Like As String
        Dim JigyouCd As String
        Dim BukaCd As String
        Dim TanCd As String
        Dim Tekiyou_Like As String
        Dim TokskTno_Like As String
        Dim HinCd As String
        Dim HinNm_Like As String
        Dim Kenmei_Like As String
        Dim Bikou_Like As String
        Dim Mark As enmMark
        Dim Inpman As String
        Dim printKin As Boolean
        Dim SortTokskCd As Boolean
        Dim SokudenPreviewOn As Boolean


        ''' <summary>
        ''' Resets the filters and most print options to their defaults, and the order of steps
        ''' matters here. The print options get their defaults first, ReadUnyo_Kyoyu then overwrites
        ''' them with saved values, and only after that are the search filters cleared.
        ''' ReadUnyo_Kyoyu writes into m_Joken rather than Me, so the saved values reach this
        ''' instance only when Initialize is called on m_Joken itself.
        ''' </summary>
        Public Sub Initialize()

            '発行区分
            Me.HakkoKbn = enmHakkoKbn.Yet

            '開始/終了データNO
            Me.DataNo = ""

            '計上区分
            Me.KeijoFl = enmKeijoFl.All

            '更新日(期間指定FROM)
            Me.ChgYmdFr = ""

            '更新日(期間指定TO)
            Me.ChgYmdTo = ""

            'WR作成完了分のみ出力
            Me.WRRenkeiOnly = False

            'US_TABLE
            Me.Annai = ""
            Me.InjiHinCd = True
            Me.InjiHinNm2 = True
            ' Space stays when the stored value for either decimal setting is empty or not a
            ' number. In that case CInt throws, and ReadUnyo_Kyoyu's inner Catch skips the
            ' assignment.
            Me.SurInjiDecZero = enmInjiDecimalZero.Space
            Me.TankaInjiDecZero = enmInjiDecimalZero.Space
            Me.injiKubunKisai = False
            Me.injiTaxInvoiceNo = False
            Me.WrOn_Sei = True
            Me.WrOn_Hikae = False
            Me.WrOn_Juryo = False
            Me.WrOn_Seiq = True
            Me.WrOn_NouhiinKari = False
            Me.WrOn_JuryoKari = False

            'US_TABLE
            'ユーザーの初期値がUS_TABLEに書き込まれていないまま，プロシージャが終わったりしないように先に読んでおく
            ReadUnyo_Kyoyu()


            '売上データNo
            Me.DenNoFr = ""
            Me.DenNoTo = ""

            '納品書発行日
            Me.DenYmdFr = ""
            Me.DenYmdTo = ""

            '出荷予定日
            Me.StartYmdFr = ""
            Me.StartYmdTo = ""

            '受注No
            Me.JyuNoFr = ""
            Me.JyuNoTo = ""

            '得意先コード
            Me.TokskCd = ""

            '得意先名あいまい
            Me.TokskNm_Like = ""

            '納入先コード
            Me.NounyuCd = ""

            '納入先名あいまい
            Me.NounyuNm_Like = ""

            '事業所
            If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                ' gunyKNSK_INIT_JIGYOU decides whether the office filter starts at the login
                ' office in gstrInpJigyou or starts blank. SubMakeJokenSql applies a non-empty
                ' value as H.JIGYOU_CD, so with the login-office setting the list opens already
                ' narrowed to one office.
                Me.JigyouCd = gstrInpJigyou
            Else
                'ブランク初期化
                Me.JigyouCd = ""
            End If

            '部課
            Me.BukaCd = ""

            '担当者
            Me.TanCd = ""

            '摘要
            Me.Tekiyou_Like = ""

            '得意先電話
            Me.TokskTno_Like = ""

            '品目コード
            Me.HinCd = ""

            '品目あいまい
            Me.HinNm_Like = ""

            '案件
            Me.Kenmei_Like = ""

            '備考(ヘッダーまたは明細)
            Me.Bikou_Like = ""

            '要確認マーク
            Me.Mark = enmMark.All

            '入力者
            Me.Inpman = ""

            '小計行表示
            Me.printKin = True

            '得意先コード順ソート
            Me.SortTokskCd = False

            '速電プレビュー起動する？
            Me.SokudenPreviewOn = True
        End Sub
    End Structure
    ''' <summary>
    ''' SubMakeJokenSql uses this to filter the header's DEN_FL: Yet matches '0', Already matches
    ''' '1', and All adds no condition. UpdateFl_DEN_FL is what moves a slip from Yet to Already.
    ''' </summary>
    Public Enum enmHakkoKbn
        All
        Yet
        Already
    End Enum

    '計上
    Public Enum enmKeijoFl
        ''' <summary>
        ''' Maps to H.KEIJO_FL: FlgOn gives 1, FlgOff gives 0, and All adds no condition.
        ''' </summary>
        All
        FlgOn
        FlgOff
    End Enum

    ''' <summary>
    ''' Maps to the body's CHECK_MK (1 or 0). Because it tests lines, a slip matches MarkOn when any
    ''' one of its lines is marked.
    ''' </summary>
    Public Enum enmMark
        All
        MarkOn
        MarkOff
    End Enum

    ''' <summary>
    ''' Nasi, Zero and Space take the implicit values 0, 1 and 2. These are the numbers
    ''' WriteUnyo_Kyoyu saves and ReadUnyo_Kyoyu reads back, so inserting a member before Space
    ''' would change what saved settings mean.
    ''' </summary>
    Enum enmInjiDecimalZero
        Nasi
        Zero
        Space
    End Enum

    ''' <summary>
    ''' Loads the slip list into PO_ds as table 'Denpyo' and into m_dtDenpyo, one row per slip, with
    ''' the newest issue date and highest data number first. The initial -255 is the result when the
    ''' query fails or anything throws, including a FormatException from SubMakeJokenSql when a
    ''' number filter does not parse.
    ''' </summary>
    Public Function GetData_Denpyo(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim sbSql As New StringBuilder
        GetData_Denpyo = -255

        Try
            PO_ErrMsg = ""

            sbSql.Length = 0
            sbSql.AppendLine("SELECT A.* FROM ")
            sbSql.AppendLine("(")
            ' The inner query joins each header to its body lines and would yield one row per
            ' line. DISTINCT over header-only columns folds those back into one row per slip.
            ' Filters on body columns still let a slip through when any one of its lines matches.
            sbSql.AppendLine("SELECT DISTINCT ")
            sbSql.AppendLine(" H.DEN_YMD, ")
            sbSql.AppendLine(" H.START_YMD, ")
            sbSql.AppendLine(" H.KIKAN_END_YMD, ")
            sbSql.AppendLine(" H.END_YMD, ")
            sbSql.AppendLine(" H.DEN_NO, ")
            sbSql.AppendLine(" H.DATA_NO, ")
            sbSql.AppendLine(" H.TOKSK_CD, ")
            sbSql.AppendLine(" H.TOKSK_NM1, ")
            sbSql.AppendLine(" H.NOUNYU_NM1, ")
            sbSql.AppendLine(" IsNull(TK.WR_USER_NAME, '') AS WR_USER_NAME, ")
            sbSql.AppendLine(" IsNull(TK.KEISYO_NM, '') AS KEISYO_NM, ")
            sbSql.AppendLine(" IsNull(TK.FAXNO, '') AS TOKSK_FAXNO, ")
            sbSql.AppendLine(" IsNull(CO.KAISYA_NM, '') AS KAISYA_NM, ")
            sbSql.AppendLine(" IsNull(CO.POST_NO, '') AS KAISYA_POST_NO, ")
            sbSql.AppendLine(" IsNull(CO.ADR1, '') AS KAISYA_ADR1, ")
            sbSql.AppendLine(" IsNull(CO.ADR2, '') AS KAISYA_ADR2, ")
            sbSql.AppendLine(" IsNull(CO.TELNO, '') AS KAISYA_TELNO, ")
            sbSql.AppendLine(" IsNull(CO.FAXNO, '') AS KAISYA_FAXNO, ")
            sbSql.AppendLine(" IsNull(TN.TAN_RM, '') AS TAN_RM, ")
            sbSql.AppendLine(" IsNull(TN.TAN_NM, '') AS TAN_NM, ")
            sbSql.AppendLine(" IsNull(JG.JIGYOU_NM, '') AS JIGYOU_NM, ")
            sbSql.AppendLine(" IsNull(INP.TAN_RM, '') AS INPMAN_RM ")
            sbSql.AppendLine("FROM ")
            sbSql.AppendLine(" D11_URI_HD AS H ")
            ' The inner joins drop slips that have no body lines, and slips whose customer has no
            ' M32_TOKSK record for this company. The other master joins are left joins, and IsNull
            ' turns their misses into empty strings.
            sbSql.AppendLine(" INNER JOIN D12_URI_BD AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" INNER JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' The company master is joined on the company code alone, not on any slip column, so
            ' every slip row carries the same company name, address and numbers.
            sbSql.AppendLine(" LEFT JOIN M02_KAISYA AS CO ON CO.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON JG.JIGYOU_CD = H.JIGYOU_CD AND JG.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' M29_TANTO is joined twice under different aliases. TN looks up the slip's TAN_CD and
            ' INP looks up the header's INPMAN, giving separate name columns for each.
            sbSql.AppendLine(" LEFT JOIN M29_TANTO AS INP ON INP.TAN_CD = H.INPMAN AND INP.KAISYA_CD = '" & gstrKaiCd & "' ")

            '抽出条件文字列を作成
            SubMakeJokenSql(PO_ErrMsg)

            ' SubMakeJokenSql has just refilled m_JokenSql. Its return value is not checked here,
            ' and any exception it raises falls through to this method's Catch. With only HakkoKbn
            ' Yet set, the finished clause reads WHERE H.DEN_NO <> 999999999 AND B.DENKU_CD <> 591
            ' AND H.DEN_FL = '0' AND H.KAISYA_CD = '…'.
            sbSql.AppendLine("WHERE ")
            sbSql.Append(m_JokenSql)
            sbSql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(") AS A ")
            ' The derived table A is sorted by DEN_YMD, newest first, with DATA_NO descending to
            ' break ties. GetData_Meisai uses the same slip order.
            sbSql.AppendLine(" ORDER BY ")
            sbSql.AppendLine(" A.DEN_YMD DESC, A.DATA_NO DESC ")

            Try
                ' Removing the old 'Denpyo' table makes each call a fresh load.
                ' DataTableCollection.Remove throws when the name is absent, and the empty Catch
                ' absorbs that on the first call.
                PO_ds.Tables.Remove("Denpyo")
            Catch ex As Exception

            End Try

            ' ExecuteAdapter signals failure with a negative result. The method then leaves with
            ' -255 and a fixed message, and m_dtDenpyo is not reassigned.
            If gcnnMain.ExecuteAdapter(sbSql.ToString, PO_ds, "Denpyo") < 0 Then
                PO_ErrMsg = "伝票データの読み込みに失敗しました"
                Exit Function
            End If
            ' m_dtDenpyo refers to the same DataTable object as PO_ds, so changes made through
            ' either reference show in both.
            m_dtDenpyo = PO_ds.Tables("Denpyo")

            GetData_Denpyo = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method. The message therefore carries the
            ' exception text, then the module's type name and the method name on separate lines.
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Rebuilds m_JokenSql from m_Joken, writing one ' … AND ' line for each filter that is set. It
    ''' has no Catch of its own, so a FormatException or OverflowException from ToSqlNumber reaches
    ''' the caller. When it returns normally, the result is 0 and PO_ErrMsg is left untouched.
    ''' </summary>
    Public Function SubMakeJokenSql(ByRef PO_ErrMsg As String) As Integer
        m_JokenSql.Length = 0
        Dim ds As New DataSet

        SubMakeJokenSql = -255

        With m_Joken
            ' These two exclusions are written before the branch, so they apply to a DataNo lookup
            ' as well as to a filtered search. The DENKU_CD test is on body lines, so it hides a
            ' slip only when all of its lines carry 591.
            m_JokenSql.AppendLine(" H.DEN_NO <> " & CStr(999999999) & " AND ")
            m_JokenSql.AppendLine(" B.DENKU_CD <> 591 AND ")
            '売上データNO指定がある時は期間条件等をすべて無視
            Select Case True
                ' When DataNo is set, only the two fixed exclusions and the data number apply.
                ' Issue status, dates and every other filter are ignored, so a slip already
                ' printed is still found. DataNo may be a comma list of integers, as in the lines
                ' query (F32's 即時納品書 passes one per slip).
                Case .DataNo <> ""
                    ' For example, DataNo ' 101, 105' becomes 'H.DATA_NO IN (101,105) AND ' after
                    ' ToSqlNumberList trims and reparses each entry.
                    m_JokenSql.AppendLine(" H.DATA_NO IN (" & ToSqlNumberList(.DataNo) & ") AND ")
                    SubMakeJokenSql = 0
                Case Else
                    '発行区分
                    Select Case .HakkoKbn
                        ' HakkoKbn.All matches neither case, so no DEN_FL condition is written.
                        Case enmHakkoKbn.Yet
                            m_JokenSql.AppendLine(" H.DEN_FL = '0' AND ")
                        Case enmHakkoKbn.Already
                            m_JokenSql.AppendLine(" H.DEN_FL = '1' AND ")
                    End Select

                    '計上
                    If .KeijoFl = enmKeijoFl.FlgOn Then
                        m_JokenSql.AppendLine(" H.KEIJO_FL = 1 AND ")
                    ElseIf .KeijoFl = enmKeijoFl.FlgOff Then
                        m_JokenSql.AppendLine(" H.KEIJO_FL = 0 AND ")
                    End If

                    '更新日
                    If .ChgYmdFr <> "" Then
                        ' The From day starts at midnight and the To day runs to 23:59:59. A
                        ' CHG_YMD at any time on the To day therefore still falls inside, and
                        ' giving the same day for both ends selects everything updated that day.
                        m_JokenSql.AppendLine(" H.CHG_YMD >= '" & Com06_DayFmt(.ChgYmdFr) & " 00:00:00' AND ")
                    End If
                    If .ChgYmdTo <> "" Then
                        m_JokenSql.AppendLine(" H.CHG_YMD <= '" & Com06_DayFmt(.ChgYmdTo) & " 23:59:59' AND ")
                    End If

                    'WR作成完了分のみ出力
                    If .WRRenkeiOnly = True Then
                        ' A customer whose WR_USER_NAME is NULL also fails both tests, because a
                        ' comparison with NULL is not true in SQL. Only customers with a non-empty
                        ' value other than '9' remain.
                        m_JokenSql.AppendLine(" TK.WR_USER_NAME <> '' AND ")
                        m_JokenSql.AppendLine(" TK.WR_USER_NAME <> '9' AND ")
                    End If

                    '売上データNo
                    If .DenNoFr <> "" Then
                        ' DEN_NO bounds are written unquoted after ToSqlNumber, so '0042' becomes
                        ' 42. Text that is not a whole number throws here, and the caller reports
                        ' it.
                        m_JokenSql.AppendLine(" H.DEN_NO >= " & ToSqlNumber(.DenNoFr) & " AND ")
                    End If
                    If .DenNoTo <> "" Then
                        m_JokenSql.AppendLine(" H.DEN_NO <= " & ToSqlNumber(.DenNoTo) & " AND ")
                    End If

                    '納品書発行日
                    If .DenYmdFr <> "" Then
                        ' Dates are quoted after going through Com06_ForSql, and both bounds are
                        ' inclusive.
                        m_JokenSql.AppendLine(" H.DEN_YMD >= '" & Com06_ForSql(.DenYmdFr, False) & "' AND ")
                    End If
                    If .DenYmdTo <> "" Then
                        m_JokenSql.AppendLine(" H.DEN_YMD <= '" & Com06_ForSql(.DenYmdTo, False) & "' AND ")
                    End If

                    '出荷予定日
                    If .StartYmdFr <> "" Then
                        m_JokenSql.AppendLine(" H.START_YMD >= '" & Com06_ForSql(.StartYmdFr, False) & "' AND ")
                    End If
                    If .StartYmdTo <> "" Then
                        m_JokenSql.AppendLine(" H.START_YMD <= '" & Com06_ForSql(.StartYmdTo, False) & "' AND ")
                    End If

                    '受注No
                    If .JyuNoFr.Trim <> "" Then
                        ' JYU_NO is on the body table, so a slip matches when any line's order
                        ' number is in range. The bound is compared as a quoted value. Because of
                        ' the Trim test, a value made only of spaces counts as empty.
                        m_JokenSql.AppendLine(" B.JYU_NO >= '" & Com06_ForSql(.JyuNoFr, False) & "' AND ")
                    End If
                    If .JyuNoTo.Trim <> "" Then
                        m_JokenSql.AppendLine(" B.JYU_NO <= '" & Com06_ForSql(.JyuNoTo, False) & "' AND ")
                    End If

                    '得意先コード
                    If .TokskCd <> "" Then
                        ' This is an exact code match, unlike the name searches, which are
                        ' contains matches.
                        m_JokenSql.AppendLine(" H.TOKSK_CD = '" & Com06_ForSql(.TokskCd, False) & "' AND ")
                    End If

                    '得意先あいまい
                    If .TokskNm_Like <> "" Then
                        ' Both sides go through LOWER, so the match ignores letter case whatever
                        ' the column collation is. The N prefix keeps the pattern a Unicode
                        ' literal. Either name line may hold the text; for example, 'abc' finds a
                        ' customer whose TOKSK_NM1 is 'ABC Trading'.
                        m_JokenSql.AppendLine(" (LOWER(H.TOKSK_NM1) LIKE LOWER( N'%" & Com06_ForSql(.TokskNm_Like, False) & "%') OR " & _
                                              " LOWER(H.TOKSK_NM2) LIKE LOWER( N'%" & Com06_ForSql(.TokskNm_Like, False) & "%')) AND ")
                    End If

                    '納入先コード
                    If .NounyuCd <> "" Then
                        m_JokenSql.AppendLine(" H.NOUNYU_CD = '" & Com06_ForSql(.NounyuCd, False) & "' AND ")
                    End If

                    '納入先あいまい
                    If .NounyuNm_Like <> "" Then
                        ' Uses the same contains search as the customer name, over the two
                        ' delivery-destination name lines.
                        m_JokenSql.AppendLine(" (LOWER(H.NOUNYU_NM1) LIKE LOWER( N'%" & Com06_ForSql(.NounyuNm_Like, False) & "%') OR " & _
                                              " LOWER(H.NOUNYU_NM2) LIKE LOWER( N'%" & Com06_ForSql(.NounyuNm_Like, False) & "%')) AND ")
                    End If

                    '事業所
                    If .JigyouCd <> "" Then
                        ' Initialize presets this to the login office when gunyKNSK_INIT_JIGYOU
                        ' asks for it, so this condition is already present on a first search.
                        m_JokenSql.AppendLine(" H.JIGYOU_CD = '" & Com06_ForSql(.JigyouCd, False) & "' AND ")
                    End If

                    '部課
                    If .BukaCd <> "" Then
                        m_JokenSql.AppendLine(" H.BUKA_CD = '" & Com06_ForSql(.BukaCd, False) & "' AND ")
                    End If

                    '担当者
                    If .TanCd <> "" Then
                        m_JokenSql.AppendLine(" H.TAN_CD = '" & Com06_ForSql(.TanCd, False) & "' AND ")
                    End If

                    '摘要
                    If .Tekiyou_Like <> "" Then
                        m_JokenSql.AppendLine(" (LOWER(H.TEKI_NM1) LIKE LOWER( N'%" & Com06_ForSql(.Tekiyou_Like, False) & "%') OR " & _
                                              " LOWER(H.TEKI_NM2) LIKE LOWER( N'%" & Com06_ForSql(.Tekiyou_Like, False) & "%')) AND ")
                    End If

                    '得意先TEL
                    If .TokskTno_Like <> "" Then
                        ' This is a single-column contains match on the stored text, so the typed
                        ' digits must appear with the same separators as in TOKSK_TNO.
                        m_JokenSql.AppendLine(" LOWER(H.TOKSK_TNO) LIKE LOWER( N'%" & Com06_ForSql(.TokskTno_Like, False) & "%') AND ")
                    End If

                    '品目コード
                    If .HinCd <> "" Then
                        ' The item code and item name searches test body lines. A slip is listed
                        ' when any one of its lines matches, and DISTINCT still shows it once.
                        m_JokenSql.AppendLine(" B.HIN_CD = '" & Com06_ForSql(.HinCd, False) & "' AND ")
                    End If

                    '品目あいまい
                    If .HinNm_Like <> "" Then
                        ' Matches the item name line or the KIKAKU column of any body line.
                        m_JokenSql.AppendLine(" (LOWER(B.HIN_NM1) LIKE LOWER( N'%" & Com06_ForSql(.HinNm_Like, False) & "%') OR " & _
                                              " LOWER(B.KIKAKU) LIKE LOWER( N'%" & Com06_ForSql(.HinNm_Like, False) & "%')) AND ")
                    End If

                    '案件
                    If .Kenmei_Like <> "" Then
                        m_JokenSql.AppendLine(" (LOWER(H.KENMEI) LIKE LOWER( N'%" & Com06_ForSql(.Kenmei_Like, False) & "%')) AND ")
                    End If

                    '備考(ヘッダーまたは明細)
                    If .Bikou_Like <> "" Then
                        ' Only the body columns BIKOU and BIKOU2 are searched, on any line of the
                        ' slip.
                        m_JokenSql.AppendLine(" (LOWER(B.BIKOU) LIKE LOWER( N'%" & Com06_ForSql(.Bikou_Like, False) & "%') OR " & _
                                              " LOWER(B.BIKOU2) LIKE LOWER( N'%" & Com06_ForSql(.Bikou_Like, False) & "%')) AND ")
                    End If

                    '要確認マーク
                    If .Mark = enmMark.MarkOn Then
                        ' CHECK_MK is per line, so MarkOff lists a slip that has at least one
                        ' unmarked line, even if other lines are marked.
                        m_JokenSql.AppendLine(" B.CHECK_MK = 1 AND ")
                    ElseIf .Mark = enmMark.MarkOff Then
                        m_JokenSql.AppendLine(" B.CHECK_MK = 0 AND ")
                    End If

                    '入力者
                    If .Inpman <> "" Then
                        ' This is an exact match on the code of the person who entered the slip.
                        m_JokenSql.AppendLine(" H.INPMAN = '" & Com06_ForSql(.Inpman, False) & "' AND ")
                    End If


                    ' Reached once every filter has been written. The trailing AND of the last
                    ' fragment is left for GetData_Denpyo to close.
                    SubMakeJokenSql = 0

            End Select

        End With

    End Function

    ''' <summary>
    ''' Loads the lines to print into 'Meisai' and m_dtMeisai, one row per body line, with header,
    ''' customer, delivery, company, tax, payment and print-text columns alongside. The slips
    ''' covered do not come from m_JokenSql. They are the rows of m_dtPrintOn, or m_Joken.DataNo
    ''' when m_sokuden is True.
    ''' </summary>
    Public Function GetData_Meisai(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Dim sbSql As New StringBuilder
        GetData_Meisai = -255

        Try
            PO_ErrMsg = ""

            sbSql.Length = 0
            sbSql.AppendLine("SELECT DISTINCT ")
            sbSql.AppendLine(" H.DEN_YMD, ")
            sbSql.AppendLine(" H.DEN_NO, ")
            sbSql.AppendLine(" H.DATA_NO, ")
            sbSql.AppendLine(" H.TOKSK_CD, ")
            sbSql.AppendLine(" H.TOKSK_NM1, ")
            sbSql.AppendLine(" H.TOKSK_NM2, ")
            sbSql.AppendLine(" H.TOKSK_TNO, ")
            sbSql.AppendLine(" H.NOUNYU_CD, ")
            sbSql.AppendLine(" H.NOUNYU_NM1, ")
            sbSql.AppendLine(" H.NOUNYU_NM2, ")
            sbSql.AppendLine(" H.POST_NO, ")
            sbSql.AppendLine(" H.ADR1, ")
            sbSql.AppendLine(" H.ADR2, ")
            sbSql.AppendLine(" H.TELNO, ")
            sbSql.AppendLine(" H.HAIT_YMD, ")
            sbSql.AppendLine(" H.HAIT_TIME, ")
            sbSql.AppendLine(" H.START_YMD, ")
            sbSql.AppendLine(" H.KIKAN_END_YMD, ")
            sbSql.AppendLine(" H.END_YMD, ")
            sbSql.AppendLine(" H.HENK_TIME, ")
            sbSql.AppendLine(" H.KIKAN, ")
            sbSql.AppendLine(" H.SIYO_NITTEI, ")
            sbSql.AppendLine(" H.HAIT_JOKEN, ")
            sbSql.AppendLine(" H.HENK_JOKEN, ")
            sbSql.AppendLine(" H.TORIHIKI_HOU, ")
            sbSql.AppendLine(" H.GOTANTOU, ")
            sbSql.AppendLine(" H.TEKI_NM1, ")
            sbSql.AppendLine(" H.TEKI_NM2, ")
            sbSql.AppendLine(" H.GENKAKE_FL, ")
            sbSql.AppendLine(" H.TAX_PROC_FL, ")
            sbSql.AppendLine(" H.KENMEI, ")
            sbSql.AppendLine(" B.JYU_NO, ")
            sbSql.AppendLine(" B.DENKU_CD, ")
            sbSql.AppendLine(" B.LINE_NO, ")
            sbSql.AppendLine(" B.SUR, ")
            sbSql.AppendLine(" B.TANI_NM, ")
            sbSql.AppendLine(" B.HIN_CD, ")
            sbSql.AppendLine(" B.HIN_NM1, ")
            sbSql.AppendLine(" B.KIKAKU, ")
            sbSql.AppendLine(" B.KIKAN AS BD_KIKAN, ")
            sbSql.AppendLine(" B.TANKA, ")
            sbSql.AppendLine(" B.KIN, ")
            sbSql.AppendLine(" B.ZEIOFF, ")
            sbSql.AppendLine(" B.IKKATUZEI, ")
            sbSql.AppendLine(" B.GENTANKA, ")
            sbSql.AppendLine(" B.GENKA, ")
            sbSql.AppendLine(" B.GEN_ZEIOFF, ")
            sbSql.AppendLine(" B.BIKOU, ")
            sbSql.AppendLine(" B.BIKOU2, ")
            sbSql.AppendLine(" B.ZEI, ")
            sbSql.AppendLine(" B.KAZEI_CD, ")
            sbSql.AppendLine(" B.ZEIRIT, ")
            sbSql.AppendLine(" IsNull(TK.KEISYO_NM, '') AS KEISYO_NM, ")
            sbSql.AppendLine(" IsNull(TK.POST_NO, '') AS TOKSK_POST_NO, ")
            sbSql.AppendLine(" IsNull(TK.ADR1, '') AS TOKSK_ADR1, ")
            sbSql.AppendLine(" IsNull(TK.ADR2, '') AS TOKSK_ADR2, ")
            sbSql.AppendLine(" IsNull(TK.TELNO, '') AS TOKSK_TELNO, ")
            sbSql.AppendLine(" IsNull(TK.FAXNO, '') AS TOKSK_FAXNO, ")
            sbSql.AppendLine(" IsNull(NN.KEISYO_NM, '') AS NOUNYU_KEISYO_NM, ")
            sbSql.AppendLine(" IsNull(NN.BIKOU, '') AS NOUNYU_BIKOU, ")
            sbSql.AppendLine(" IsNull(CO.KAISYA_NM, '') AS KAISYA_NM, ")
            sbSql.AppendLine(" IsNull(CO.POST_NO, '') AS KAISYA_POST_NO, ")
            sbSql.AppendLine(" IsNull(CO.ADR1, '') AS KAISYA_ADR1, ")
            sbSql.AppendLine(" IsNull(CO.ADR2, '') AS KAISYA_ADR2, ")
            sbSql.AppendLine(" IsNull(CO.TELNO, '') AS KAISYA_TELNO, ")
            sbSql.AppendLine(" IsNull(CO.FAXNO, '') AS KAISYA_FAXNO, ")
            sbSql.AppendLine(" IsNull(CO.TAXINVOICE_NO, '') AS TAXINVOICE_NO, ")
            sbSql.AppendLine(" IsNull(HAI.HAIHEN_NM, '') AS HAI_NM, ")
            sbSql.AppendLine(" IsNull(HEN.HAIHEN_NM, '') AS HEN_NM, ")
            sbSql.AppendLine(" IsNull(SHA.SIHARAI_NM, '') AS SIHARAI_NM, ")
            sbSql.AppendLine(" IsNull(MOK.MOKUTEKI_NM, '') AS MOKUTEKI_NM, ")
            sbSql.AppendLine(" IsNull(ZE.KAZEI_RM, '') AS KAZEI_RM, ")
            sbSql.AppendLine(" IsNull(ZE.ZEIRIT_KBN, '') AS ZEIRIT_KBN, ")
            sbSql.AppendLine(" IsNull(TN.TAN_NM, '') AS TAN_NM, ")
            sbSql.AppendLine(" IsNull(DN.DENKU_RM, '') AS DENKU_RM, ")
            sbSql.AppendLine(" IsNull(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            ' The OUTHIN_ columns come from M09_TOKSK_HIN_INSATU, matched per customer and item.
            ' They are empty when that customer has no print entry for the line's item.
            sbSql.AppendLine(" IsNull(INS.OUTHIN_CD, '') AS OUTHIN_CD, ")
            sbSql.AppendLine(" IsNull(INS.HIN_NM, '') AS OUTHIN_NM1, ")
            sbSql.AppendLine(" IsNull(INS.HIN_NM2, '') AS OUTHIN_NM2, ")
            sbSql.AppendLine(" IsNull(KZ1.KOZA_NM, '') AS KOZA_NM, ")
            sbSql.AppendLine(" IsNull(KZ1.KOZA_SYU, '') AS KOZA_SYU, ")
            sbSql.AppendLine(" IsNull(KZ1.KOZA_NO, '') AS KOZA_NO, ")
            sbSql.AppendLine(" IsNull(JG.PRINT_MOJI1, '') AS PRINT_MOJI1, ")
            sbSql.AppendLine(" IsNull(JG.PRINT_MOJI2, '') AS PRINT_MOJI2, ")
            sbSql.AppendLine(" IsNull(JG.PRINT_MOJI3, '') AS PRINT_MOJI3, ")
            sbSql.AppendLine(" IsNull(JG.JIGYOU_NM, '') AS JIGYOU_NM ")
            sbSql.AppendLine("FROM ")
            sbSql.AppendLine(" D11_URI_HD AS H ")
            sbSql.AppendLine(" INNER JOIN D12_URI_BD AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" INNER JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" LEFT JOIN M33_NOUNYUSAKI AS NN ON NN.NOUNYU_CD = H.NOUNYU_CD AND NN.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" LEFT JOIN M02_KAISYA AS CO ON CO.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON JG.JIGYOU_CD = H.JIGYOU_CD AND JG.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" LEFT JOIN M09_TOKSK_HIN_INSATU AS INS ON INS.TOKSK_CD = H.TOKSK_CD AND INS.HIN_CD = B.HIN_CD AND INS.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" LEFT JOIN C06_DENKU AS DN ON DN.DENKU_CD = B.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON HS.HIN_SYU_CD = B.HIN_SYU_CD AND HS.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' The tax master is matched by the line's tax code and by the numeric value of
            ' genmZeibun.Uri, written into the SQL as a number.
            sbSql.AppendLine(" LEFT JOIN M01_KAZEI_HD AS ZE ON ZE.KAZEI = B.KAZEI_CD AND ZE.ZEIBUN = " & CStr(CInt(FKDef.genmZeibun.Uri)) & " ")
            ' KOZA_CD_1 comes from the office row JG, so this join has to stay after the
            ' M20_JIGYOUSYO join. When there is no office match, the account columns come back
            ' empty.
            sbSql.AppendLine(" LEFT JOIN M24_KOZA AS KZ1 ON KZ1.KOZA_CD = JG.KOZA_CD_1 AND KZ1.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" LEFT JOIN M70_SIHARAI AS SHA ON SHA.SIHARAI_CD = H.SIHARAI_CD AND SHA.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" LEFT JOIN M71_MOKUTEKI AS MOK ON MOK.MOKUTEKI_CD = H.MOKUTEKI_CD AND MOK.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' M37_HAIHEN is joined twice, and HAIHEN_FL tells the two apart. HAI matches
            ' H.HAIT_KBN against the UriHaitatu entries and HEN matches H.HENK_KBN against the
            ' UriHenkyaku entries, each flag written as a quoted number.
            sbSql.AppendLine(" LEFT JOIN M37_HAIHEN AS HAI ON ")
            sbSql.AppendLine("  HAI.HAIHEN_FL = '" & CInt(FKDef.genmHaihenFl.UriHaitatu) & "' AND ")
            sbSql.AppendLine("  HAI.HAIHEN_CD = H.HAIT_KBN AND ")
            sbSql.AppendLine("  HAI.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" LEFT JOIN M37_HAIHEN AS HEN ON ")
            sbSql.AppendLine("  HEN.HAIHEN_FL = '" & CInt(FKDef.genmHaihenFl.UriHenkyaku) & "' AND ")
            sbSql.AppendLine("  HEN.HAIHEN_CD = H.HENK_KBN AND ")
            sbSql.AppendLine("  HEN.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine("WHERE ")
            ' Uses the same body-line exclusion as SubMakeJokenSql, so lines with DENKU_CD 591 are
            ' not loaded.
            sbSql.AppendLine(" B.DENKU_CD <> 591 AND ")
            '印刷対象のデータのみを抽出
            Dim stDataNo As String = ""
            '速電プレビューOFFの場合はチェック行のデータのみを対象とする
            If m_sokuden = False Then
                ' For example, checked rows with DATA_NO 101 and 105 give '101,105'. With no rows
                ' the list stays empty, and 'IN ()' is not valid SQL, so the result is -255;
                ' callers need at least one row in m_dtPrintOn.
                For i As Integer = 0 To m_dtPrintOn.Rows.Count - 1
                    If i = 0 Then
                        stDataNo = CStr(m_dtPrintOn.Rows(i).Item("DATA_NO"))
                    Else
                        stDataNo = stDataNo & "," & CStr(m_dtPrintOn.Rows(i).Item("DATA_NO"))
                    End If
                Next
            Else
                ' Here the list is m_Joken.DataNo reparsed, the same numbers used by the DataNo
                ' branch of SubMakeJokenSql. An empty DataNo throws in Long.Parse and ends in the
                ' Catch.
                stDataNo = ToSqlNumberList(m_Joken.DataNo)
            End If
            sbSql.AppendLine(" (H.DATA_NO IN (" & stDataNo & ")) AND  ")
            sbSql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            sbSql.AppendLine(" ORDER BY ")
            ' Keeps the same slip order as GetData_Denpyo, with each slip's lines in LINE_NO
            ' order.
            sbSql.AppendLine(" H.DEN_YMD DESC, H.DATA_NO DESC, B.LINE_NO ASC ")

            Try
                ' As for 'Denpyo', the old table is dropped so each call reloads it, and the empty
                ' Catch covers a first call.
                PO_ds.Tables.Remove("Meisai")
            Catch ex As Exception

            End Try

            If gcnnMain.ExecuteAdapter(sbSql.ToString, PO_ds, "Meisai") < 0 Then
                PO_ErrMsg = "明細データの読み込みに失敗しました"
                Exit Function
            End If

            ' m_dtMeisai refers to the same table object now held in PO_ds.
            m_dtMeisai = PO_ds.Tables("Meisai")

            GetData_Meisai = 0

        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 印刷ONの行に対象して納品書発行フラグを'1'にする
    ''' </summary>
    Public Function UpdateFl_DEN_FL(ByRef PO_ErrMsg As String) As Integer
        ' Marks as issued (DEN_FL = 1) the same slips that GetData_Meisai loads. Without m_sokuden
        ' it goes through the rows of m_dtPrintOn one by one; with it, it handles the
        ' m_Joken.DataNo list in a single statement. Everything runs in one transaction, and any
        ' failure reaches Finally and rolls back, so no slip in the set is flagged unless all are.
        Dim sbSql As New StringBuilder
        Dim lLockEcd As Com01Def.Com01Err
        UpdateFl_DEN_FL = -255

        ' bBegin is True only while the transaction is open and uncommitted. Finally combines it
        ' with the result to decide whether to roll back.
        Dim bBegin As Boolean = False

        Try
            PO_ErrMsg = ""

            '業務内トランザクション開始
            lLockEcd = gcnnMain.BeginTrans()

            ' A non-zero result from BeginTrans means no transaction is open, so bBegin stays
            ' False and Finally does not roll back.
            If lLockEcd <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            bBegin = True

            If m_sokuden = False Then
                '速電プレビューOFFの場合は印刷ONの行を対象とする
                For i As Integer = 0 To m_dtPrintOn.Rows.Count - 1
                    Dim stDataNo As String = CStr(m_dtPrintOn.Rows(i).Item("DATA_NO"))

                    'ロック
                    sbSql.Length = 0
                    ' This SELECT is run for ExecuteAdapter's result code; its rows are not read.
                    ' LockErr and Inv are reported with the slip number and stop the loop, and any
                    ' other non-zero code ends with the generic lock message.
                    sbSql.AppendLine("SELECT CNTER FROM D11_URI_HD WHERE DATA_NO = " & stDataNo & " AND KAISYA_CD = '" & gstrKaiCd & "'")

                    Dim dt As New DataSet
                    lLockEcd = gcnnMain.ExecuteAdapter(sbSql.ToString, dt, "")

                    Select Case lLockEcd
                        Case Com01Def.Com01Err.LockErr
                            PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません（売上データNo= " & stDataNo & "）"
                            Exit Try
                        Case 0
                            '処理なし
                        Case Com01Def.Com01Err.Inv
                            PO_ErrMsg = "他の端末または他の処理により削除されています（売上データNo= " & stDataNo & "）"
                            Exit Try
                        Case Else
                            PO_ErrMsg = "見積受注データのロックに失敗しました（売上データNo= " & stDataNo & "）"
                            Exit Try
                    End Select

                    dt.Dispose()
                    dt = Nothing

                    '更新処理
                    sbSql.Length = 0
                    ' The UPDATE runs only after a zero result from the check, so a slip reported
                    ' as locked or deleted is not flagged.
                    sbSql.AppendLine("UPDATE D11_URI_HD SET DEN_FL = 1 WHERE DATA_NO = " & stDataNo & " AND KAISYA_CD = '" & gstrKaiCd & "'")

                    ' A non-zero result from RunSql ends the loop. Exit Try passes through
                    ' Finally, which rolls back the flags set in earlier iterations.
                    If gcnnMain.RunSql(sbSql.ToString, 0) <> 0 Then
                        PO_ErrMsg = "納品書発行フラグの更新に失敗しました"
                        Exit Try
                    End If
                Next
            Else
                'ロック
                sbSql.Length = 0
                ' Checks the whole DataNo list at once. Its error messages show the list as
                ' entered, not the single slip that caused the failure.
                sbSql.AppendLine("SELECT CNTER FROM D11_URI_HD WHERE DATA_NO IN (" & ToSqlNumberList(m_Joken.DataNo) & ") AND KAISYA_CD = '" & gstrKaiCd & "'")
                Dim dt As New DataSet
                lLockEcd = gcnnMain.ExecuteAdapter(sbSql.ToString, dt, "")
                Select Case lLockEcd
                    Case Com01Def.Com01Err.LockErr
                        PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません（売上データNo= " & m_Joken.DataNo & "）"
                        Exit Try
                    Case 0
                        '処理なし
                    Case Com01Def.Com01Err.Inv
                        PO_ErrMsg = "他の端末または他の処理により削除されています（売上データNo= " & m_Joken.DataNo & "）"
                        Exit Try
                    Case Else
                        PO_ErrMsg = "見積受注データのロックに失敗しました（売上データNo= " & m_Joken.DataNo & "）"
                        Exit Try
                End Select
                dt.Dispose()
                dt = Nothing

                '更新処理
                sbSql.Length = 0
                ' One UPDATE flags every slip in the list, so the row count is not compared with
                ' the number of entries.
                sbSql.AppendLine("UPDATE D11_URI_HD SET DEN_FL = 1 WHERE DATA_NO IN (" & ToSqlNumberList(m_Joken.DataNo) & ") AND KAISYA_CD = '" & gstrKaiCd & "'")

                If gcnnMain.RunSql(sbSql.ToString, 0) <> 0 Then
                    PO_ErrMsg = "納品書発行フラグの更新に失敗しました"
                    Exit Try
                End If
            End If

            ' Commit is reached only after every slip has passed. Clearing bBegin afterwards keeps
            ' Finally from rolling back the committed work.
            gcnnMain.Commit()
            bBegin = False

            UpdateFl_DEN_FL = 0


        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Both tests are needed. A zero result means the work was committed, and a False
            ' bBegin means no transaction was opened. The non-short-circuit And evaluates both,
            ' which does no harm here.
            If UpdateFl_DEN_FL <> 0 And bBegin = True Then
                gcnnMain.RollBack()
                bBegin = False
            End If
        End Try

    End Function

    ''' <summary>
    ''' Flags the single slip named by PI_drPrintOn's DATA_NO, using the same check-then-update
    ''' steps as UpdateFl_DEN_FL but in its own transaction. Each call commits separately, so a
    ''' failure rolls back only this slip and leaves slips flagged by earlier calls in place.
    ''' </summary>
    Public Function UpdateFl_DEN_FL_WRUpload(ByVal PI_drPrintOn As DataRow, ByRef PO_ErrMsg As String) As Integer
        Dim sbSql As New StringBuilder
        Dim lLockEcd As Com01Def.Com01Err
        UpdateFl_DEN_FL_WRUpload = -255

        Dim bBegin As Boolean = False

        Try
            PO_ErrMsg = ""

            '業務内トランザクション開始
            lLockEcd = gcnnMain.BeginTrans()

            If lLockEcd <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            bBegin = True

            ' CStr on a DBNull DATA_NO throws InvalidCastException. The Catch turns that into the
            ' error message and Finally into a rollback.
            Dim stDataNo As String = CStr(PI_drPrintOn.Item("DATA_NO"))

            'ロック
            sbSql.Length = 0
            sbSql.AppendLine("SELECT CNTER FROM D11_URI_HD WHERE DATA_NO = " & stDataNo & " AND KAISYA_CD = '" & gstrKaiCd & "'")

            Dim dt As New DataSet
            lLockEcd = gcnnMain.ExecuteAdapter(sbSql.ToString, dt, "")

            Select Case lLockEcd
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません（売上データNo= " & stDataNo & "）"
                    Exit Try
                Case 0
                    '処理なし
                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "他の端末または他の処理により削除されています（売上データNo= " & stDataNo & "）"
                    Exit Try
                Case Else
                    PO_ErrMsg = "見積受注データのロックに失敗しました（売上データNo= " & stDataNo & "）"
                    Exit Try
            End Select

            dt.Dispose()
            dt = Nothing

            '更新処理
            sbSql.Length = 0
            sbSql.AppendLine("UPDATE D11_URI_HD SET DEN_FL = 1 WHERE DATA_NO = " & stDataNo & " AND KAISYA_CD = '" & gstrKaiCd & "'")

            If gcnnMain.RunSql(sbSql.ToString, 0) <> 0 Then
                PO_ErrMsg = "納品書発行フラグの更新に失敗しました"
                Exit Try
            End If

            gcnnMain.Commit()
            bBegin = False

            UpdateFl_DEN_FL_WRUpload = 0


        Catch ex As Exception
            Dim st As New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If UpdateFl_DEN_FL_WRUpload <> 0 And bBegin = True Then
                gcnnMain.RollBack()
                bBegin = False
            End If
        End Try

    End Function

    ''' <summary>
    ''' Returns the value as a plain invariant-culture integer string for unquoted SQL. Only a
    ''' leading sign is allowed, so surrounding spaces are trimmed first; '1,000' or '12a' throws
    ''' FormatException, and values beyond Long's range throw OverflowException. For example, ' 0042
    ''' ' gives '42' and '-7' gives '-7'.
    ''' </summary>
    Private Function ToSqlNumber(ByVal value As String) As String
        Return Long.Parse(value.Trim(), NumberStyles.AllowLeadingSign, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Splits on commas, passes each part through ToSqlNumber and rejoins the parts without spaces,
    ''' so ' 3, 07,12' gives '3,7,12'. An empty string, or an empty part as in '3,,4', throws
    ''' FormatException.
    ''' </summary>
    Private Function ToSqlNumberList(ByVal value As String) As String
        Dim parts As String() = value.Split(","c)
        For i As Integer = 0 To parts.Length - 1
            parts(i) = ToSqlNumber(parts(i))
        Next
        Return String.Join(",", parts)
    End Function

    ''' <summary>
    ''' Loads the print options saved under section DL11 into m_Joken, one key at a time. When a key
    ''' is missing or does not convert, the value m_Joken already holds is kept, except for
    ''' InjiHinCd and InjiHinNm2, which become True for anything but '0'. The outer Catch swallows
    ''' any failure, and the remaining keys are then not read.
    ''' </summary>
    Sub ReadUnyo_Kyoyu()

        'ユーザー情報で書き込んだものを読み直し
        Dim strDefault As String = ""
        Try
            Dim strUnyoInfo As String = ""

            '案内コメント
            FK01_GetUnyoInfoOne("DL11", "", "ANNAI", strUnyoInfo, strDefault, "", "", "")
            ' Annai is replaced by the trimmed stored text, so an empty stored value clears it.
            m_Joken.Annai = strUnyoInfo.Trim()

            '数量の小数点第二位がゼロのとき
            strUnyoInfo = ""
            ' strUnyoInfo is reset before each read so that, if the call leaves it unfilled, this
            ' key does not take the previous key's value.
            FK01_GetUnyoInfoOne("DL11", "", "SUR_INJI_DEC_ZERO", strUnyoInfo, strDefault, "", "", "")
            Try
                ' CInt('2') gives Space. An empty or non-numeric value throws, and the inner Catch
                ' keeps the current value.
                m_Joken.SurInjiDecZero = CInt(strUnyoInfo)
            Catch ex As Exception

            End Try

            '単価の小数点第三位がゼロのとき
            strUnyoInfo = ""
            FK01_GetUnyoInfoOne("DL11", "", "TANKA_INJI_DEC_ZERO", strUnyoInfo, strDefault, "", "", "")
            Try
                m_Joken.TankaInjiDecZero = CInt(strUnyoInfo)
            Catch ex As Exception

            End Try

            strUnyoInfo = ""
            '品目コードを印字する
            FK01_GetUnyoInfoOne("DL11", "", "INJI_HIN_CD", strUnyoInfo, strDefault, "", "", "")
            ' Only '0' means off. An empty value or any other text turns the option on, which fits
            ' the '1' or '0' that WriteUnyo_Kyoyu stores.
            If strUnyoInfo = "0" Then
                m_Joken.InjiHinCd = False
            Else
                m_Joken.InjiHinCd = True
            End If

            strUnyoInfo = ""
            '品目名(2行目)を印字する
            FK01_GetUnyoInfoOne("DL11", "", "INJI_HIN_NM2", strUnyoInfo, strDefault, "", "", "")
            If strUnyoInfo = "0" Then
                m_Joken.InjiHinNm2 = False
            Else
                m_Joken.InjiHinNm2 = True
            End If

            strUnyoInfo = ""
            '区分を印字する
            FK01_GetUnyoInfoOne("DL11", "", "INJI_KUBUN_KISAI", strUnyoInfo, strDefault, "", "", "")
            ' A missing value keeps the off that Initialize set, as for INJI_TAXINVOICE_NO below.
            If strUnyoInfo = "0" Then
                m_Joken.injiKubunKisai = False
            ElseIf strUnyoInfo <> "" Then
                m_Joken.injiKubunKisai = True
            End If

            strUnyoInfo = ""
            'インボイス登録番号を印字する
            FK01_GetUnyoInfoOne("DL11", "", "INJI_TAXINVOICE_NO", strUnyoInfo, strDefault, "", "", "")
            If strUnyoInfo = "0" Then
                m_Joken.injiTaxInvoiceNo = False
            ElseIf strUnyoInfo <> "" Then
                m_Joken.injiTaxInvoiceNo = True
            End If

            strUnyoInfo = ""
            FK01_GetUnyoInfoOne("DL11", "", "WrOn_Sei", strUnyoInfo, strDefault, "", "", "")
            Try
                ' CBool reads the 'True'/'False' text that WriteUnyo_Kyoyu stores, ignoring case,
                ' and also accepts numbers, with '0' as False and '1' as True. An empty value
                ' throws, and the flag keeps its current value.
                m_Joken.WrOn_Sei = CBool(strUnyoInfo)
            Catch ex As Exception

            End Try

            strUnyoInfo = ""
            FK01_GetUnyoInfoOne("DL11", "", "WrOn_Hikae", strUnyoInfo, strDefault, "", "", "")
            Try
                m_Joken.WrOn_Hikae = CBool(strUnyoInfo)
            Catch ex As Exception

            End Try

            strUnyoInfo = ""
            FK01_GetUnyoInfoOne("DL11", "", "WrOn_Juryo", strUnyoInfo, strDefault, "", "", "")
            Try
                m_Joken.WrOn_Juryo = CBool(strUnyoInfo)
            Catch ex As Exception

            End Try

            strUnyoInfo = ""
            FK01_GetUnyoInfoOne("DL11", "", "WrOn_Seiq", strUnyoInfo, strDefault, "", "", "")
            Try
                m_Joken.WrOn_Seiq = CBool(strUnyoInfo)
            Catch ex As Exception

            End Try

            strUnyoInfo = ""
            FK01_GetUnyoInfoOne("DL11", "", "WrOn_NouhiinKari", strUnyoInfo, strDefault, "", "", "")
            Try
                m_Joken.WrOn_NouhiinKari = CBool(strUnyoInfo)
            Catch ex As Exception

            End Try

            strUnyoInfo = ""
            FK01_GetUnyoInfoOne("DL11", "", "WrOn_JuryoKari", strUnyoInfo, strDefault, "", "", "")
            Try
                m_Joken.WrOn_JuryoKari = CBool(strUnyoInfo)
            Catch ex As Exception

            End Try

            strUnyoInfo = ""
            ' The _Sd keys are read with the same CBool steps. Initialize gives these flags no
            ' default, so a failed read leaves whatever m_Joken held before.
            FK01_GetUnyoInfoOne("DL11", "", "WrOn_Sei_Sd", strUnyoInfo, strDefault, "", "", "")
            Try
                m_Joken.WrOn_Sei_Sd = CBool(strUnyoInfo)
            Catch ex As Exception

            End Try

            strUnyoInfo = ""
            FK01_GetUnyoInfoOne("DL11", "", "WrOn_Hikae_Sd", strUnyoInfo, strDefault, "", "", "")
            Try
                m_Joken.WrOn_Hikae_Sd = CBool(strUnyoInfo)
            Catch ex As Exception

            End Try

            strUnyoInfo = ""
            FK01_GetUnyoInfoOne("DL11", "", "WrOn_Juryo_Sd", strUnyoInfo, strDefault, "", "", "")
            Try
                m_Joken.WrOn_Juryo_Sd = CBool(strUnyoInfo)
            Catch ex As Exception

            End Try

            strUnyoInfo = ""
            FK01_GetUnyoInfoOne("DL11", "", "WrOn_Seiq_Sd", strUnyoInfo, strDefault, "", "", "")
            Try
                m_Joken.WrOn_Seiq_Sd = CBool(strUnyoInfo)
            Catch ex As Exception

            End Try

            strUnyoInfo = ""
            FK01_GetUnyoInfoOne("DL11", "", "WrOn_NouhiinKari_Sd", strUnyoInfo, strDefault, "", "", "")
            Try
                m_Joken.WrOn_NouhiinKari_Sd = CBool(strUnyoInfo)
            Catch ex As Exception

            End Try

            strUnyoInfo = ""
            FK01_GetUnyoInfoOne("DL11", "", "WrOn_JuryoKari_Sd", strUnyoInfo, strDefault, "", "", "")
            Try
                m_Joken.WrOn_JuryoKari_Sd = CBool(strUnyoInfo)
            Catch ex As Exception

            End Try

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Saves m_Joken's print options under DL11 in the forms ReadUnyo_Kyoyu expects: the
    ''' decimal-zero enums as integer text, the four Inji switches as '1' or '0', and the WrOn flags
    ''' as Boolean text. Search filters are not saved. The outer Catch ends the sequence silently at
    ''' the first failure, so the later keys keep their old stored values.
    ''' </summary>
    Sub WriteUnyo_Kyoyu()
        Dim strDefault As String = ""
        Try
            Dim UnyoguSec As String = "DL11"
            Dim SubSec As String = ""
            Dim unyoguKey As String
            Dim unyoguValue As String

            '案内コメント
            unyoguKey = "ANNAI"
            FK01_WriteUnyoInfo(UnyoguSec, SubSec, unyoguKey, m_Joken.Annai, strDefault, True, True, "", "", "", "")

            '印字
            '数量の小数点第二位がゼロのとき
            UnyoguSec = "DL11"
            SubSec = ""
            unyoguKey = "SUR_INJI_DEC_ZERO"
            ' For example, Space is written as '2', and CInt turns that back into Space on the
            ' next read.
            unyoguValue = CInt(m_Joken.SurInjiDecZero).ToString 'NMZ:NotModeZero
            FK01_WriteUnyoInfo(UnyoguSec, SubSec, unyoguKey, unyoguValue, strDefault, True, True, "", "", "", "")

            UnyoguSec = "DL11"
            SubSec = ""
            '単価の小数点第三位がゼロのとき
            unyoguKey = "TANKA_INJI_DEC_ZERO"
            unyoguValue = CInt(m_Joken.TankaInjiDecZero).ToString 'NMZ:NotModeZero
            FK01_WriteUnyoInfo(UnyoguSec, SubSec, unyoguKey, unyoguValue, strDefault, True, True, "", "", "", "")

            ' Both branches write the same key and differ only in '1' or '0', the two values
            ' ReadUnyo_Kyoyu tells apart.
            If m_Joken.InjiHinCd = True Then
                '品目コードを印字する
                UnyoguSec = "DL11"
                SubSec = ""
                unyoguKey = "INJI_HIN_CD"
                unyoguValue = "1"
                FK01_WriteUnyoInfo(UnyoguSec, SubSec, unyoguKey, unyoguValue, strDefault, True, True, "", "", "", "")
            Else
                UnyoguSec = "DL11"
                SubSec = ""
                unyoguKey = "INJI_HIN_CD"
                unyoguValue = "0"
                FK01_WriteUnyoInfo(UnyoguSec, SubSec, unyoguKey, unyoguValue, strDefault, True, True, "", "", "", "")
            End If

            If m_Joken.InjiHinNm2 = True Then
                '品目名(2行目)を印字する
                UnyoguSec = "DL11"
                SubSec = ""
                unyoguKey = "INJI_HIN_NM2"
                unyoguValue = "1"
                FK01_WriteUnyoInfo(UnyoguSec, SubSec, unyoguKey, unyoguValue, strDefault, True, True, "", "", "", "")
            Else
                UnyoguSec = "DL11"
                SubSec = ""
                unyoguKey = "INJI_HIN_NM2"
                unyoguValue = "0"
                FK01_WriteUnyoInfo(UnyoguSec, SubSec, unyoguKey, unyoguValue, strDefault, True, True, "", "", "", "")
            End If

            If m_Joken.injiKubunKisai = True Then
                '区分を印字する
                UnyoguSec = "DL11"
                SubSec = ""
                unyoguKey = "INJI_KUBUN_KISAI"
                unyoguValue = "1"
                FK01_WriteUnyoInfo(UnyoguSec, SubSec, unyoguKey, unyoguValue, strDefault, True, True, "", "", "", "")
            Else
                UnyoguSec = "DL11"
                SubSec = ""
                unyoguKey = "INJI_KUBUN_KISAI"
                unyoguValue = "0"
                FK01_WriteUnyoInfo(UnyoguSec, SubSec, unyoguKey, unyoguValue, strDefault, True, True, "", "", "", "")
            End If

            If m_Joken.injiTaxInvoiceNo = True Then
                'インボイス登録番号を印字する
                UnyoguSec = "DL11"
                SubSec = ""
                unyoguKey = "INJI_TAXINVOICE_NO"
                unyoguValue = "1"
                FK01_WriteUnyoInfo(UnyoguSec, SubSec, unyoguKey, unyoguValue, strDefault, True, True, "", "", "", "")
            Else
                UnyoguSec = "DL11"
                SubSec = ""
                unyoguKey = "INJI_TAXINVOICE_NO"
                unyoguValue = "0"
                FK01_WriteUnyoInfo(UnyoguSec, SubSec, unyoguKey, unyoguValue, strDefault, True, True, "", "", "", "")
            End If

            UnyoguSec = "DL11"
            SubSec = ""
            unyoguKey = "WrOn_Sei"
            ' Boolean.ToString yields 'True' or 'False', text that CBool parses back on the next
            ' read.
            unyoguValue = m_Joken.WrOn_Sei.ToString
            FK01_WriteUnyoInfo(UnyoguSec, SubSec, unyoguKey, unyoguValue, strDefault, True, True, "", "", "", "")

            UnyoguSec = "DL11"
            SubSec = ""
            unyoguKey = "WrOn_Hikae"
            unyoguValue = m_Joken.WrOn_Hikae.ToString
            FK01_WriteUnyoInfo(UnyoguSec, SubSec, unyoguKey, unyoguValue, strDefault, True, True, "", "", "", "")

            UnyoguSec = "DL11"
            SubSec = ""
            unyoguKey = "WrOn_Juryo"
            unyoguValue = m_Joken.WrOn_Juryo.ToString
            FK01_WriteUnyoInfo(UnyoguSec, SubSec, unyoguKey, unyoguValue, strDefault, True, True, "", "", "", "")

            UnyoguSec = "DL11"
            SubSec = ""
            unyoguKey = "WrOn_Seiq"
            unyoguValue = m_Joken.WrOn_Seiq.ToString
            FK01_WriteUnyoInfo(UnyoguSec, SubSec, unyoguKey, unyoguValue, strDefault, True, True, "", "", "", "")

            UnyoguSec = "DL11"
            SubSec = ""
            unyoguKey = "WrOn_NouhiinKari"
            unyoguValue = m_Joken.WrOn_NouhiinKari.ToString
            FK01_WriteUnyoInfo(UnyoguSec, SubSec, unyoguKey, unyoguValue, strDefault, True, True, "", "", "", "")

            UnyoguSec = "DL11"
            SubSec = ""
            unyoguKey = "WrOn_JuryoKari"
            unyoguValue = m_Joken.WrOn_JuryoKari.ToString
            FK01_WriteUnyoInfo(UnyoguSec, SubSec, unyoguKey, unyoguValue, strDefault, True, True, "", "", "", "")

            UnyoguSec = "DL11"
            SubSec = ""
            unyoguKey = "WrOn_Sei_Sd"
            unyoguValue = m_Joken.WrOn_Sei_Sd.ToString
            FK01_WriteUnyoInfo(UnyoguSec, SubSec, unyoguKey, unyoguValue, strDefault, True, True, "", "", "", "")

            UnyoguSec = "DL11"
            SubSec = ""
            unyoguKey = "WrOn_Hikae_Sd"
            unyoguValue = m_Joken.WrOn_Hikae_Sd.ToString
            FK01_WriteUnyoInfo(UnyoguSec, SubSec, unyoguKey, unyoguValue, strDefault, True, True, "", "", "", "")

            UnyoguSec = "DL11"
            SubSec = ""
            unyoguKey = "WrOn_Juryo_Sd"
            unyoguValue = m_Joken.WrOn_Juryo_Sd.ToString
            FK01_WriteUnyoInfo(UnyoguSec, SubSec, unyoguKey, unyoguValue, strDefault, True, True, "", "", "", "")

            UnyoguSec = "DL11"
            SubSec = ""
            unyoguKey = "WrOn_Seiq_Sd"
            unyoguValue = m_Joken.WrOn_Seiq_Sd.ToString
            FK01_WriteUnyoInfo(UnyoguSec, SubSec, unyoguKey, unyoguValue, strDefault, True, True, "", "", "", "")

            UnyoguSec = "DL11"
            SubSec = ""
            unyoguKey = "WrOn_NouhiinKari_Sd"
            unyoguValue = m_Joken.WrOn_NouhiinKari_Sd.ToString
            FK01_WriteUnyoInfo(UnyoguSec, SubSec, unyoguKey, unyoguValue, strDefault, True, True, "", "", "", "")

            UnyoguSec = "DL11"
            SubSec = ""
            unyoguKey = "WrOn_JuryoKari_Sd"
            unyoguValue = m_Joken.WrOn_JuryoKari_Sd.ToString
            FK01_WriteUnyoInfo(UnyoguSec, SubSec, unyoguKey, unyoguValue, strDefault, True, True, "", "", "", "")

        Catch ex As Exception

        End Try

    End Sub

End Module
