' Searches purchase-order slips and marks them as printed. Joken holds the search criteria and
' print options, and SubMakeJokenSql turns the criteria into a SQL fragment in m_JokenSql in which
' every condition ends with AND. GetData_Denpyo wraps that fragment in a query that returns one
' row per header and keeps the result in m_dtDenpyo. GetData_Meisai loads every body line for the
' headers listed in m_dtPrintOn, and UpdateFl_DENHA_FL sets DENHA_FL to 1 for those same headers
' inside one transaction. ReadUnyo_Kyoyu and WriteUnyo_Kyoyu load and save the print options under
' the DL21 key, and every query is limited to the company code in gstrKaiCd.
Option Explicit On
Imports Spr = FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Text
Imports System.Diagnostics
Imports GrapeCity.Win.Editors

Module MDL_DL21_001
    ''' <summary>
    ''' Shared buffer for the search conditions. SubMakeJokenSql clears and refills it, and
    ''' GetData_Denpyo appends it right after WHERE, so SubMakeJokenSql must run before that append.
    ''' Each fragment ends in "AND ", which lets the caller finish the clause with the company-code
    ''' test.
    ''' </summary>
    Public m_JokenSql As New StringBuilder

    ''' <summary>
    ''' Search criteria plus print options for one run. Empty strings and the All enum values mean
    ''' no filter. Initialize must run before SubMakeJokenSql reads the fields, because Nothing
    ''' strings would fail the .Trim calls there.
    ''' </summary>
    Public Structure Joken
        Dim HakkoKbn As enmHakkoKbn                                 ''発行区分
        Dim HDataNo As String                                       ''発注登録データNo
        Dim ChgYmdFr As String                                      ''訂正日From 
        Dim ChgYmdTo As String                                      ''訂正日To
        Dim Comment1 As String
        Dim Chumon_NotPrint_TnkKin As Boolean                       ''注文書に単価・金額を印刷しない 
        Dim Irai_NotPrint_Nebiki As Boolean                         ''依頼書に値引・割戻・PROGRAM代を印刷しない 
        Dim SurInjiDecZero As enmInjiDecimalZero                    ''数量小数点以下印刷
        Dim TankaInjiDecZero As enmInjiDecimalZero                  ''単価小数点以下印刷
        Dim InjiHinCd As Boolean                                    ''品コード印刷
        Dim InjiHinNm2 As Boolean                                   ''品名２印刷

        Dim HtuNoFr As String
        Dim HtuNoTo As String
        Dim JyuNoFr As String
        Dim JyuNoTo As String
        Dim HtuYmdFr As String
        Dim HtuYmdTo As String
        Dim StartYmdFr As String
        Dim StartYmdTo As String
        Dim SirskCd As String
        Dim SirskNm_Like As String
        Dim ChokusoNm_Like As String
        Dim JigyouCd As String
        Dim BukaCd As String
        Dim TanCd As String
        Dim Tekiyou_Like As String
        Dim HinCd As String
        Dim HinNm_Like As String
        Dim NyuukaFl As enmNyuukaKbn
        Dim Kenmei_Like As String
        Dim Bikou_Like As String
        Dim Mark As enmMark
        Dim Inpman As String

        Dim SortSirskCd As Boolean
        Dim SokudenPreviewOn As Boolean

        ''' <summary>
        ''' Sets the built-in defaults first and then lets ReadUnyo_Kyoyu override the print
        ''' options. ReadUnyo_Kyoyu writes into m_Joken rather than Me, so the stored settings reach
        ''' this instance only when Initialize is called on m_Joken.
        ''' </summary>
        Sub Initialize()
            HakkoKbn = enmHakkoKbn.Yet
            HDataNo = ""
            ChgYmdFr = ""
            ChgYmdTo = ""
            Comment1 = ""
            Chumon_NotPrint_TnkKin = False
            Irai_NotPrint_Nebiki = True
            SurInjiDecZero = enmInjiDecimalZero.Space
            TankaInjiDecZero = enmInjiDecimalZero.Space
            InjiHinCd = True
            InjiHinNm2 = True

            ' Must come after the print-option defaults above. Each value it fails to read or
            ' convert keeps the default set here.
            ReadUnyo_Kyoyu()

            HtuNoFr = ""
            HtuNoTo = ""
            JyuNoFr = ""
            JyuNoTo = ""
            HtuYmdFr = ""
            HtuYmdTo = ""
            StartYmdFr = ""
            StartYmdTo = ""
            SirskCd = ""
            SirskNm_Like = ""
            ChokusoNm_Like = ""
            ' The office filter starts at the login office only when the global setting asks for
            ' it; otherwise no office filter is applied.
            If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                JigyouCd = gstrInpJigyou
            Else
                JigyouCd = ""
            End If
            BukaCd = ""
            TanCd = ""
            Tekiyou_Like = ""
            HinCd = ""
            HinNm_Like = ""
            NyuukaFl = enmNyuukaKbn.All
            Kenmei_Like = ""
            Bikou_Like = ""
            Mark = enmMark.All
            Inpman = ""

            SortSirskCd = False
            SokudenPreviewOn = True
        End Sub

    End Structure
    ''' <summary>
    ''' Mark filter: MarkOn keeps slips with a line whose B.CHECK_MK = 1, MarkOff keeps slips with a
    ''' line whose CHECK_MK = 0, and All adds no condition.
    ''' </summary>
    Enum enmMark
        All
        MarkOn
        MarkOff
    End Enum
    ''' <summary>
    ''' Print options for decimals in quantity and unit price. The integer values 0, 1 and 2 are
    ''' what WriteUnyo_Kyoyu saves and ReadUnyo_Kyoyu converts back with CInt.
    ''' </summary>
    Enum enmInjiDecimalZero
        Nasi        ''印字しない
        Zero        ''0表示
        Space       ''空白
    End Enum
    ''' <summary>
    ''' Filter on H.DENHA_FL: Yet selects 0, Already selects 1, and All adds no condition.
    ''' </summary>
    Enum enmHakkoKbn
        All
        Yet
        Already
    End Enum
    ''' <summary>
    ''' Filter on the body lines' arrival state; SubMakeJokenSql turns Yet and Already into
    ''' conditions on B.NYUUKA_FL and B.DENKU_CD.
    ''' </summary>
    Enum enmNyuukaKbn
        All
        Yet
        Already
    End Enum

    ''' <summary>
    ''' Returns 0 on success and -255 on any failure, with the reason in PO_ErrMsg. On success PO_ds
    ''' holds a fresh "Denpyo" table, which is also kept in m_dtDenpyo.
    ''' </summary>
    Public Function GetData_Denpyo(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New StringBuilder

        ' Stays -255 on every exit except the final Return 0, so an early Exit Function or a
        ' caught exception reports failure.
        GetData_Denpyo = -255

        Try
            PO_ErrMsg = ""

            strSQL.Length = 0

            strSQL.AppendLine("SELECT A.* FROM ")
            strSQL.AppendLine("(")
            ' DISTINCT collapses the body rows brought in by the B join. It works because only
            ' header columns and name lookups are selected, so a header with three matching lines
            ' yields one row.
            strSQL.AppendLine("SELECT DISTINCT ")
            strSQL.AppendLine(" H.DEN_YMD, ")        ''伝票日付        
            strSQL.AppendLine(" H.START_YMD, ")        ''使用期限開始日     
            strSQL.AppendLine(" H.HDATA_NO, ")
            strSQL.AppendLine(" H.HTU_NO, ")        ''発注NO             
            strSQL.AppendLine(" H.JYU_NO, ")        ''受注NO
            strSQL.AppendLine(" H.HTU_STATE, ")        ''発注状態           
            strSQL.AppendLine(" H.SIRSK_CD, ")        ''仕入先コード       
            strSQL.AppendLine(" H.GOTANTOU, ")        ''ご担当             
            strSQL.AppendLine(" H.CHOKUSO_CD, ")        ''直送先コード       
            strSQL.AppendLine(" H.CHOKUSO_NM1, ")        ''直送先名1
            strSQL.AppendLine(" H.CHOKUSO_NM2, ")        ''直送先名2
            strSQL.AppendLine(" H.ADR1, ")        ''直送先住所1
            strSQL.AppendLine(" H.ADR2, ")        ''直送先住所2
            strSQL.AppendLine(" H.TELNO, ")        ''直送先電話番号     
            ''仕入先
            strSQL.AppendLine(" IsNull(SK.SIRSK_NM1, '') AS SIRSK_NM1, ")
            ''担当者
            strSQL.AppendLine(" IsNull(TN.TAN_RM, '') AS TAN_RM, ")
            ''入力者
            strSQL.AppendLine(" IsNull(INP.TAN_RM, '') AS INPMAN_RM, ")
            ''発注データNoカンマ累計1
            strSQL.AppendLine(" CAST(H.HDATA_NO AS varchar(2000)) AS HDATA_NO_CSV ")

            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D21_HTU_HD AS H ")
            ' The body join exists so that the item, remarks, mark and arrival filters can test B
            ' columns. Only headers with at least one body row can appear.
            strSQL.AppendLine(" INNER JOIN D22_HTU_BD AS B ON B.HDATA_NO = H.HDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' INNER join: a header whose supplier has no master row is left out. The supplier-name
            ' filter refers to this SK alias.
            strSQL.AppendLine(" INNER JOIN M42_SIRSK AS SK ON SK.SIRSK_CD = H.SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M29_TANTO AS INP ON INP.TAN_CD = H.INPMAN AND INP.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' Rebuilds m_JokenSql from m_Joken before it is appended below. The return value is
            ' not checked here.
            SubMakeJokenSql(PO_ErrMsg)

            strSQL.AppendLine("WHERE ")
            ' Every fragment in m_JokenSql ends in AND, so the company-code test that follows
            ' completes the clause. With no criteria set, the WHERE contains only that test.
            strSQL.Append(m_JokenSql)
            strSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' The ORDER BY sits on the outer query because SQL Server does not accept ORDER BY
            ' inside a derived table without TOP. Sorting is by slip date, newest first, then by
            ' order number descending.
            strSQL.AppendLine(") AS A ")
            strSQL.AppendLine(" ORDER BY ")
            strSQL.AppendLine(" A.DEN_YMD DESC, A.HTU_NO DESC ")

            Try
                ' Removing the old table keeps ExecuteAdapter from merging into previous rows. On
                ' the first call the table does not exist, Remove throws, and the empty Catch
                ' ignores it.
                PO_ds.Tables.Remove("Denpyo")
            Catch ex As Exception
            End Try

            ' A negative result means the query failed. PO_ErrMsg is set and the function returns
            ' -255.
            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "Denpyo") < 0 Then
                PO_ErrMsg = "伝票データの読み込みに失敗しました"
                Exit Function
            Else
                m_dtDenpyo = PO_ds.Tables("Denpyo")
            End If

            Return 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message gets the declaring type and method name
            ' appended after the exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try

    End Function

    ' 機能      :作成条件SQLを生成する
    '
    ' 返り値    : 0:成功  -255:失敗
    Public Function SubMakeJokenSql(ByRef PO_ErrMsg As String) As Integer

        m_JokenSql.Length = 0

        ' The -255 result is replaced by 0 on both exit paths below.
        SubMakeJokenSql = -255

        With m_Joken
            ' All adds no condition. Yet and Already select unprinted and printed headers, and
            ' UpdateFl_DENHA_FL moves headers from the first to the second.
            Select Case .HakkoKbn
                Case enmHakkoKbn.Yet
                    m_JokenSql.AppendLine(" H.DENHA_FL = 0 AND ")
                Case enmHakkoKbn.Already
                    m_JokenSql.AppendLine(" H.DENHA_FL = 1 AND ")
            End Select

            ' A specific header number overrides every other criterion. Only the print-state
            ' condition above and this equality are emitted before the early exit.
            If m_Joken.HDataNo <> "" Then
                m_JokenSql.AppendLine(" H.HDATA_NO = '" & Com06_ForSql(m_Joken.HDataNo, False) & "' AND ")
                SubMakeJokenSql = 0
                Exit Function
            End If

            If (.ChgYmdFr <> "") Then
                ' The time suffixes widen a single day to its full range, so equal From and To
                ' dates match every change time on that day.
                m_JokenSql.AppendLine(" H.CHG_YMD >= '" & Com06_DayFmt(.ChgYmdFr) & " 00:00:00' AND ")
            End If
            If (.ChgYmdTo <> "") Then
                m_JokenSql.AppendLine(" H.CHG_YMD <= '" & Com06_DayFmt(.ChgYmdTo) & " 23:59:59' AND ")
            End If

            ''発注NO
            If (.HtuNoFr.Trim <> "") Then
                m_JokenSql.AppendLine(" H.HTU_NO >= '" & Com06_ForSql(.HtuNoFr, False) & "' AND ")
            End If
            If (.HtuNoTo.Trim <> "") Then
                m_JokenSql.AppendLine(" H.HTU_NO <= '" & Com06_ForSql(.HtuNoTo, False) & "' AND ")
            End If
            ''受注NO
            If (.JyuNoFr.Trim <> "") Then
                m_JokenSql.AppendLine(" H.JYU_NO >= '" & Com06_ForSql(.JyuNoFr, False) & "' AND ")
            End If
            If (.JyuNoTo.Trim <> "") Then
                m_JokenSql.AppendLine(" H.JYU_NO <= '" & Com06_ForSql(.JyuNoTo, False) & "' AND ")
            End If
            ''発注日
            If (.HtuYmdFr <> "") Then
                ' Slip dates are compared as the raw input text; unlike the change dates above, no
                ' day formatting or time suffix is added.
                m_JokenSql.AppendLine(" H.DEN_YMD >= '" & Com06_ForSql(.HtuYmdFr, False) & "' AND ")
            End If
            If (.HtuYmdTo <> "") Then
                m_JokenSql.AppendLine(" H.DEN_YMD <= '" & Com06_ForSql(.HtuYmdTo, False) & "' AND ")
            End If
            ''使用期限
            If (.StartYmdFr.Trim <> "") Then
                m_JokenSql.AppendLine(" H.START_YMD >= '" & Com06_ForSql(.StartYmdFr, False) & "' AND ")
            End If
            If (.StartYmdTo.Trim <> "") Then
                m_JokenSql.AppendLine(" H.START_YMD <= '" & Com06_ForSql(.StartYmdTo, False) & "' AND ")
            End If
            ''仕入先コード
            If (.SirskCd <> "") Then
                m_JokenSql.AppendLine(" H.SIRSK_CD = '" & Com06_ForSql(.SirskCd, False) & "' AND ")
            End If
            ''仕入先名
            If (.SirskNm_Like <> "") Then
                ' LOWER on both sides makes the match case-insensitive, and the N prefix keeps the
                ' pattern Unicode. The text matches anywhere in either supplier name.
                m_JokenSql.AppendLine(" (LOWER(SK.SIRSK_NM1) LIKE LOWER( N'%" & Com06_ForSql(.SirskNm_Like, False) & "%') OR " & _
                                      " LOWER(SK.SIRSK_NM2) LIKE LOWER( N'%" & Com06_ForSql(.SirskNm_Like, False) & "%')) AND ")
            End If
            ''直送先名
            If (.ChokusoNm_Like <> "") Then
                m_JokenSql.AppendLine(" (LOWER(H.CHOKUSO_NM1) LIKE LOWER( N'%" & Com06_ForSql(.ChokusoNm_Like, False) & "%') OR " & _
                                      " LOWER(H.CHOKUSO_NM2) LIKE LOWER( N'%" & Com06_ForSql(.ChokusoNm_Like, False) & "%')) AND ")
            End If
            ''事業所
            If (.JigyouCd <> "") Then
                m_JokenSql.AppendLine(" H.JIGYOU_CD = '" & Com06_ForSql(.JigyouCd, False) & "' AND ")
            End If
            ''部課
            If (.BukaCd <> "") Then
                m_JokenSql.AppendLine(" H.BUKA_CD = '" & Com06_ForSql(.BukaCd, False) & "' AND ")
            End If
            ''担当者
            If (.TanCd <> "") Then
                m_JokenSql.AppendLine(" H.TAN_CD = '" & Com06_ForSql(.TanCd, False) & "' AND ")
            End If

            ''摘要
            If (.Tekiyou_Like <> "") Then
                m_JokenSql.AppendLine(" (LOWER(H.TEKI_NM1) LIKE LOWER( N'%" & Com06_ForSql(.Tekiyou_Like, False) & "%') OR " & _
                                      " LOWER(H.TEKI_NM2) LIKE LOWER( N'%" & Com06_ForSql(.Tekiyou_Like, False) & "%')) AND ")
            End If

            ''品コード
            If (.HinCd <> "") Then
                ' Body-line filters like this one keep a header when any one of its lines matches;
                ' DISTINCT in GetData_Denpyo then removes the repeated rows.
                m_JokenSql.AppendLine(" B.HIN_CD = '" & Com06_ForSql(.HinCd, False) & "' AND ")
            End If
            ''品名
            If (.HinNm_Like <> "") Then
                m_JokenSql.AppendLine(" (LOWER(B.HIN_NM1) LIKE LOWER( N'%" & Com06_ForSql(.HinNm_Like, False) & "%') OR " & _
                                      " LOWER(B.KIKAKU) LIKE LOWER( N'%" & Com06_ForSql(.HinNm_Like, False) & "%')) AND ")
            End If

            ''入荷
            Select Case .NyuukaFl
                ' Yet keeps headers that have at least one line with neither of the two listed
                ' DENKU_CD codes and NYUUKA_FL not equal to 1. In SQL, a NULL NYUUKA_FL also fails
                ' <> 1.
                Case enmNyuukaKbn.Yet
                    m_JokenSql.AppendLine(" B.DENKU_CD <> '090' AND ")
                    m_JokenSql.AppendLine(" B.DENKU_CD <> '965' AND ")
                    m_JokenSql.AppendLine(" B.NYUUKA_FL <> 1 AND ")
                Case enmNyuukaKbn.Already
                    m_JokenSql.AppendLine(" B.NYUUKA_FL = 1 AND ")
            End Select


            ''件名
            If (.Kenmei_Like <> "") Then
                m_JokenSql.AppendLine(" (LOWER(H.KENMEI) LIKE LOWER( N'%" & Com06_ForSql(.Kenmei_Like, False) & "%')) AND ")
            End If
            ''備考
            If (.Bikou_Like <> "") Then
                m_JokenSql.AppendLine(" (LOWER(B.BIKOU) LIKE LOWER( N'%" & Com06_ForSql(.Bikou_Like, False) & "%') OR " & _
                                      " LOWER(B.BIKOU2) LIKE LOWER( N'%" & Com06_ForSql(.Bikou_Like, False) & "%')) AND ")
            End If

            ''マーク
            If .Mark = enmMark.MarkOn Then
                ' Under MarkOn and MarkOff the header is kept if any of its lines carries the
                ' requested CHECK_MK value.
                m_JokenSql.AppendLine(" B.CHECK_MK = 1 AND ")
            ElseIf .Mark = enmMark.MarkOff Then
                m_JokenSql.AppendLine(" B.CHECK_MK = 0 AND ")
            End If

            ''入力者
            If (.Inpman <> "") Then
                m_JokenSql.AppendLine(" H.INPMAN = '" & Com06_ForSql(.Inpman, False) & "' AND ")
            End If

            ' Normal exit. Exit Function leaves the With block directly, and the buffer now ends
            ' with "AND " or is empty.
            SubMakeJokenSql = 0
            Exit Function

        End With

    End Function
    ''' <summary>
    ''' Loads every body line, plus supplier, delivery, company, office and lookup names, for the
    ''' headers chosen in m_dtPrintOn. The result goes into a "Meisai" table in PO_ds and into
    ''' m_dtMeisai, with 0 for success and -255 for failure.
    ''' </summary>
    Public Function GetData_Meisai(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New StringBuilder

        ' Only the final Return 0 replaces this value.
        GetData_Meisai = -255

        Try
            PO_ErrMsg = ""

            strSQL.Length = 0

            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" H.HDATA_NO, ")        ''発注ヘッダーNo     
            strSQL.AppendLine(" H.HTU_NO, ")        ''発注NO             
            strSQL.AppendLine(" H.JYU_NO, ")        ''受注NO     
            strSQL.AppendLine(" H.DEN_YMD, ")        ''伝票日付        
            strSQL.AppendLine(" H.START_YMD, ")        ''使用期限開始日     
            strSQL.AppendLine(" H.SIRSK_CD, ")        ''仕入先コード       
            strSQL.AppendLine(" H.CHOKUSO_CD, ")        ''直送先コード       
            strSQL.AppendLine(" H.CHOKUSO_NM1, ")        ''直送先名1
            strSQL.AppendLine(" H.CHOKUSO_NM2, ")        ''直送先名2
            strSQL.AppendLine(" H.POST_NO AS CHOKUSO_POST_NO, ")    ''直送先郵便番号     
            strSQL.AppendLine(" H.ADR1 AS CHOKUSO_ADR1, ")        ''直送先住所1
            strSQL.AppendLine(" H.ADR2 AS CHOKUSO_ADR2, ")        ''直送先住所2
            strSQL.AppendLine(" H.TELNO AS CHOKUSO_TEL, ")        ''直送先電話番号     
            strSQL.AppendLine(" H.HAIT_YMD, ")        ''（発行）日付       
            strSQL.AppendLine(" H.HAIT_TIME, ")        ''発行時刻           
            strSQL.AppendLine(" H.START_YMD, ")        ''使用期限開始日     
            strSQL.AppendLine(" H.END_YMD, ")        ''使用期限終了日     
            strSQL.AppendLine(" H.HENK_TIME, ")        ''返納時刻           
            strSQL.AppendLine(" H.KIKAN, ")        ''期間               
            strSQL.AppendLine(" H.SIYO_NITTEI, ")        ''使用日程           
            strSQL.AppendLine(" H.HAIT_JOKEN, ")        ''配達条件           
            strSQL.AppendLine(" H.HENK_JOKEN, ")        ''返納条件           
            strSQL.AppendLine(" H.TORIHIKI_HOU, ")        ''取引方法           
            strSQL.AppendLine(" H.KENMEI, ")        ''件名               
            strSQL.AppendLine(" H.GOTANTOU, ")        ''ご担当             
            strSQL.AppendLine(" H.TEKI_NM1, ")        ''摘要名①
            strSQL.AppendLine(" H.TEKI_NM2, ")        ''摘要名②
            strSQL.AppendLine(" H.TAX_PROC_FL, ")        ''消費税計算方法     
            strSQL.AppendLine(" B.DENKU_CD, ")        ''種別コード         
            strSQL.AppendLine(" B.LINE_NO, ")        ''行番号             
            strSQL.AppendLine(" B.SUR, ")        ''数量
            strSQL.AppendLine(" B.TANI_NM, ")        ''単位名             
            strSQL.AppendLine(" B.HIN_CD, ")        ''品コード           
            strSQL.AppendLine(" B.HIN_NM1, ")        ''品名               
            strSQL.AppendLine(" B.KIKAKU, ")        ''規格               
            strSQL.AppendLine(" B.TANKA, ")        ''単価               
            strSQL.AppendLine(" B.KIN, ")        ''金額               
            strSQL.AppendLine(" B.IKKATUZEI, ")        ''一括税区分         
            strSQL.AppendLine(" B.BIKOU, ")        ''備考               
            strSQL.AppendLine(" B.BIKOU2, ")        ''備考2              
            strSQL.AppendLine(" B.ZEIRIT, ")        ''税率               
            strSQL.AppendLine(" IsNull(ZE.KAZEI_RM, '') AS KAZEI_RM, ")    ''課税コード名称     
            strSQL.AppendLine(" IsNull(SK.SIRSK_NM1, '') AS SIRSK_NM1, ")    ''仕入先名1          
            strSQL.AppendLine(" IsNull(SK.SIRSK_NM2, '') AS SIRSK_NM2, ")    ''仕入先名2       
            strSQL.AppendLine(" IsNull(SK.KEISYO_NM, '') AS KEISYO_NM, ")    ''敬称名
            strSQL.AppendLine(" IsNull(SK.POST_NO, '') AS SIRSK_POST_NO, ")    ''仕入先郵便番号     
            strSQL.AppendLine(" IsNull(SK.ADR1, '') AS SIRSK_ADR1, ")    ''仕入先住所1        
            strSQL.AppendLine(" IsNull(SK.ADR2, '') AS SIRSK_ADR2, ")    ''仕入先住所2        
            strSQL.AppendLine(" IsNull(SK.TELNO, '') AS SIRSK_TELNO, ")    ''仕入先電話番号     
            strSQL.AppendLine(" IsNull(SK.FAXNO, '') AS SIRSK_FAXNO, ")        ''仕入先ＦＡＸ番号     
            strSQL.AppendLine(" IsNull(CH.KEISYO_NM, '') AS CHOKUSO_KEISYO_NM, ")    ''直送先敬称名
            strSQL.AppendLine(" IsNull(CH.BIKOU, '') AS CHOKUSO_BIKOU, ")    ''直送先備考名
            strSQL.AppendLine(" IsNull(CO.KAISYA_NM, '') AS KAISYA_NM, ")    ''会社名
            strSQL.AppendLine(" IsNull(CO.POST_NO, '') AS KAISYA_POST_NO, ")    ''会社郵便番号     
            strSQL.AppendLine(" IsNull(CO.ADR1, '') AS KAISYA_ADR1, ")    ''会社住所1        
            strSQL.AppendLine(" IsNull(CO.ADR2, '') AS KAISYA_ADR2, ")    ''会社住所2        
            strSQL.AppendLine(" IsNull(CO.TELNO, '') AS KAISYA_TELNO, ")    ''会社電話番号     
            strSQL.AppendLine(" IsNull(CO.FAXNO, '') AS KAISYA_FAXNO, ")    ''会社ＦＡＸ番号     
            strSQL.AppendLine(" IsNull(HAI.HAIHEN_NM, '') AS HAI_NM, ")    ''配送区分           
            strSQL.AppendLine(" IsNull(HEN.HAIHEN_NM, '') AS HEN_NM, ")    ''返還区分           
            strSQL.AppendLine(" IsNull(TN.TAN_NM, '') AS TAN_NM, ")            ''担当者名           
            strSQL.AppendLine(" IsNull(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ")    ''品種名             
            strSQL.AppendLine(" IsNull(INS.OUTHIN_CD, '') AS OUTHIN_CD, ")    ''出力品コード      
            strSQL.AppendLine(" IsNull(INS.HIN_NM, '') AS OUTHIN_NM1, ")    ''出力品名1         
            strSQL.AppendLine(" IsNull(INS.HIN_NM2, '') AS OUTHIN_NM2, ")    ''出力品名2 
            strSQL.AppendLine(" IsNull(JG.PRINT_MOJI1, '') AS PRINT_MOJI1, ")    ''事業所印字用文字1  
            strSQL.AppendLine(" IsNull(JG.PRINT_MOJI2, '') AS PRINT_MOJI2, ")    ''事業所印字用文字2  
            strSQL.AppendLine(" IsNull(JG.PRINT_MOJI3, '') AS PRINT_MOJI3, ")    ''事業所印字用文字3  
            strSQL.AppendLine(" IsNull(JG.JIGYOU_NM, '') AS JIGYOU_NM ")    ''事業所名           

            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D21_HTU_HD AS H ")
            strSQL.AppendLine(" INNER JOIN D22_HTU_BD AS B ON B.HDATA_NO = H.HDATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" INNER JOIN M42_SIRSK AS SK ON SK.SIRSK_CD = H.SIRSK_CD AND SK.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M34_CHOKUSOSAKI AS CH ON CH.CHOKUSO_CD = H.CHOKUSO_CD AND CH.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' The company row is matched on the company code alone, so its name and address repeat
            ' on every line for the print header.
            strSQL.AppendLine(" LEFT JOIN M02_KAISYA AS CO ON CO.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON JG.JIGYOU_CD = H.JIGYOU_CD AND JG.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' Supplier-specific print names are looked up by supplier and item. Lines without a
            ' matching entry get empty OUTHIN_* columns through IsNull.
            strSQL.AppendLine(" LEFT JOIN M10_SIRSK_HIN_INSATU AS INS ON INS.SIRSK_CD = H.SIRSK_CD AND INS.HIN_CD = B.HIN_CD AND INS.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON HS.HIN_SYU_CD = B.HIN_SYU_CD AND HS.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' The same M37 table is joined twice: HAIHEN_FL '2' resolves the delivery type from
            ' HAIT_KBN, and '3' resolves the return type from HENK_KBN.
            strSQL.AppendLine(" LEFT JOIN M37_HAIHEN AS HAI ON ")
            strSQL.AppendLine("  HAI.HAIHEN_FL = '2' AND ")
            strSQL.AppendLine("  HAI.HAIHEN_CD = H.HAIT_KBN AND ")
            strSQL.AppendLine("  HAI.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M37_HAIHEN AS HEN ON ")
            strSQL.AppendLine("  HEN.HAIHEN_FL = '3' AND ")
            strSQL.AppendLine("  HEN.HAIHEN_CD = H.HENK_KBN AND ")
            strSQL.AppendLine("  HEN.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' The tax lookup is not limited by company code. It needs ZEIBUN = 2 and the line's
            ' tax code.
            strSQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS ZE ON ZE.KAZEI = B.KAZEI_CD AND ZE.ZEIBUN = 2 ")

            strSQL.AppendLine("WHERE ")

            ' Joins the HDATA_NO_CSV values of every print row with commas. For example, rows
            ' holding 101 and 102 give "101,102". m_dtPrintOn needs at least one row for the IN
            ' list below to have content.
            Dim strJoken As String = ""
            For i As Integer = 0 To m_dtPrintOn.Rows.Count - 1
                If i = 0 Then
                    strJoken = CStr(m_dtPrintOn.Rows(i)("HDATA_NO_CSV"))
                Else
                    strJoken &= "," & CStr(m_dtPrintOn.Rows(i)("HDATA_NO_CSV"))
                End If
            Next

            strSQL.AppendLine(" (H.HDATA_NO IN (" & strJoken & ")) AND  ")
            strSQL.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" ORDER BY ")
            ' Lines come grouped by slip, newest slip first, and each slip's lines follow in
            ' LINE_NO order, so a print routine can break on HDATA_NO.
            strSQL.AppendLine(" H.DEN_YMD DESC, H.HDATA_NO DESC, B.LINE_NO ASC ")

            Try
                ' Drops the old "Meisai" table so rows from an earlier call are not kept. When the
                ' table is absent, Remove throws and the empty Catch ignores it.
                PO_ds.Tables.Remove("Meisai")
            Catch ex As Exception
            End Try

            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "Meisai") < 0 Then
                PO_ErrMsg = "明細データの読み込みに失敗しました"
                Exit Function
            Else
                m_dtMeisai = PO_ds.Tables("Meisai")
            End If

            Return 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try

    End Function
    ''' <summary>
    ''' Marks every header in m_dtPrintOn as printed (DENHA_FL = 1) in one transaction. Returns 0
    ''' only after a commit; any other exit leaves -255, and the Finally block rolls back.
    ''' </summary>
    Public Function UpdateFl_DENHA_FL(ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New StringBuilder
        Dim enmKekka As Com01Def.Com01Err

        ' Tracks whether a transaction is open, so the Finally block rolls back only a transaction
        ' this call actually started.
        Dim blnTrans As Boolean = False

        UpdateFl_DENHA_FL = -255

        Try
            PO_ErrMsg = ""

            ' If the transaction cannot start, nothing has been opened, blnTrans stays False, and
            ' the Finally block has nothing to roll back.
            enmKekka = gcnnMain.BeginTrans()
            If enmKekka <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Function
            Else
                blnTrans = True
            End If

            Dim ds As DataSet

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ''各伝票
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            For i As Integer = 0 To m_dtPrintOn.Rows.Count - 1

                ' The same comma-separated header numbers that GetData_Meisai uses, so the headers
                ' marked here match the headers whose lines were loaded.
                Dim strHDataNoCsv As String = CStr(m_dtPrintOn.Rows(i)("HDATA_NO_CSV"))

                '''''''''''''''''''''''''''''''
                '' 各発注単位の処理
                '''''''''''''''''''''''''''''''

                ''排他ロックを取る
                strSQL.Length = 0
                ' Reading the headers' CNTER values through ExecuteAdapter serves as the lock step
                ' before the update. Its result is read as a Com01Err code that tells a lock
                ' conflict apart from a deleted row.
                strSQL.AppendLine("SELECT CNTER FROM D21_HTU_HD WHERE HDATA_NO IN (" & strHDataNoCsv & ") AND KAISYA_CD = '" & gstrKaiCd & "'")
                ds = New DataSet
                enmKekka = gcnnMain.ExecuteAdapter(strSQL.ToString, ds, "")
                Select Case enmKekka
                    Case Com01Def.Com01Err.Ok
                    Case Com01Def.Com01Err.LockErr
                        PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません（受注データNo= " & strHDataNoCsv & "）"
                        ' Each Exit Function here leaves the result at -255 while blnTrans is
                        ' True, so the Finally block rolls back any headers already updated in
                        ' earlier loop passes.
                        Exit Function
                    Case Com01Def.Com01Err.Inv
                        PO_ErrMsg = "他の端末または他の処理により削除されています（受注データNo= " & strHDataNoCsv & "）"
                        Exit Function
                    Case Else
                        PO_ErrMsg = "見積受注データのロックに失敗しました（受注データNo= " & strHDataNoCsv & "）"
                        Exit Function
                End Select
                ds.Dispose()
                ds = Nothing

                '''' D21_HTU_HD 
                strSQL.Length = 0
                ' After this update the headers no longer match the Yet print-state filter of
                ' SubMakeJokenSql, and they appear under Already instead.
                strSQL.AppendLine("UPDATE D21_HTU_HD SET DENHA_FL = 1 WHERE HDATA_NO IN (" & strHDataNoCsv & ") AND KAISYA_CD = '" & gstrKaiCd & "'")
                enmKekka = gcnnMain.RunSql(strSQL.ToString, 0)
                If enmKekka <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "注文書発行ﾌﾗｸﾞの更新に失敗しました"
                    Exit Function
                End If


            Next i

            ' Commit happens only after every row in m_dtPrintOn has been locked and updated. One
            ' failure anywhere rolls back the whole batch.
            gcnnMain.Commit()
            blnTrans = False

            ' Setting the result to 0 before Finally runs is what stops the rollback below on the
            ' success path.
            Return 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            ' Rolls back when the function is about to return a failure while a transaction is
            ' open. This covers both early exits and caught exceptions.
            If (UpdateFl_DENHA_FL <> 0 And blnTrans) Then
                gcnnMain.RollBack()
                blnTrans = False
            End If
        End Try

    End Function
    ''' <summary>
    ''' Loads the stored print options into m_Joken. Chumon_NotPrint_TnkKin and Irai_NotPrint_Nebiki
    ''' become True only for "1", so an empty value gives False. InjiHinCd and InjiHinNm2 become
    ''' False only for "0", so an empty value gives True. Errors are swallowed.
    ''' </summary>
    Sub ReadUnyo_Kyoyu()

        Dim strErrMsg As String = ""

        Try
            Dim vntVal As String = ""
            ' vntVal is set to "" before each read, so a value left from the previous key cannot
            ' carry over into this one.
            FK01_GetUnyoInfoOne("DL21", "", "CHUMON_NOT_PRINT_TNK_KIN", vntVal, strErrMsg, "", "", "")
            If vntVal = "1" Then ''デフォルト有り
                m_Joken.Chumon_NotPrint_TnkKin = True
            Else
                m_Joken.Chumon_NotPrint_TnkKin = False
            End If

            vntVal = ""
            FK01_GetUnyoInfoOne("DL21", "", "IRAI_NOT_PRINT_NEBIKI", vntVal, strErrMsg, "", "", "")
            If vntVal = "1" Then ''デフォルト有り
                m_Joken.Irai_NotPrint_Nebiki = True
            Else
                m_Joken.Irai_NotPrint_Nebiki = False
            End If

            vntVal = ""
            FK01_GetUnyoInfoOne("DL21", "", "COMMENT1", vntVal, strErrMsg, "", "", "")
            ' The stored comment is trimmed on load, while WriteUnyo_Kyoyu saves it without
            ' trimming.
            m_Joken.Comment1 = vntVal.Trim

            vntVal = ""
            FK01_GetUnyoInfoOne("DL21", "", "SUR_INJI_DEC_ZERO", vntVal, strErrMsg, "", "", "")
            Try
                ' CInt of an empty or non-numeric value throws, and the inner Catch keeps the
                ' current setting. For example, "1" gives Zero and "2" gives Space.
                m_Joken.SurInjiDecZero = CInt(vntVal)
            Catch ex As Exception
            End Try

            vntVal = ""
            FK01_GetUnyoInfoOne("DL21", "", "TANKA_INJI_DEC_ZERO", vntVal, strErrMsg, "", "", "")
            Try
                m_Joken.TankaInjiDecZero = CInt(vntVal)
            Catch ex As Exception
            End Try

            vntVal = ""
            FK01_GetUnyoInfoOne("DL21", "", "INJI_HIN_CD", vntVal, strErrMsg, "", "", "")
            If vntVal = "0" Then
                m_Joken.InjiHinCd = False
            Else
                m_Joken.InjiHinCd = True
            End If

            vntVal = ""
            FK01_GetUnyoInfoOne("DL21", "", "INJI_HIN_NM2", vntVal, strErrMsg, "", "", "")
            If vntVal = "0" Then
                m_Joken.InjiHinNm2 = False
            Else
                m_Joken.InjiHinNm2 = True
            End If

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Saves the print options under the DL21 keys in the form ReadUnyo_Kyoyu expects: "1" or "0"
    ''' for the flags and the enum's integer for the decimal options. Errors are swallowed, and
    ''' strErrMsg is not examined.
    ''' </summary>
    Sub WriteUnyo_Kyoyu()

        Dim strErrMsg As String = ""

        Try

            If m_Joken.Chumon_NotPrint_TnkKin = True Then
                FK01_WriteUnyoInfo("DL21", "", "CHUMON_NOT_PRINT_TNK_KIN", "1", strErrMsg, True, True, "", "", "", "")
            Else
                FK01_WriteUnyoInfo("DL21", "", "CHUMON_NOT_PRINT_TNK_KIN", "0", strErrMsg, True, True, "", "", "", "")
            End If

            If m_Joken.Irai_NotPrint_Nebiki = True Then
                FK01_WriteUnyoInfo("DL21", "", "IRAI_NOT_PRINT_NEBIKI", "1", strErrMsg, True, True, "", "", "", "")
            Else
                FK01_WriteUnyoInfo("DL21", "", "IRAI_NOT_PRINT_NEBIKI", "0", strErrMsg, True, True, "", "", "", "")
            End If

            FK01_WriteUnyoInfo("DL21", "", "COMMENT1", m_Joken.Comment1, strErrMsg, True, True, "", "", "", "")
            ' CInt turns the enum into its underlying number, so Nasi, Zero and Space are stored
            ' as "0", "1" and "2", ready for the CInt in ReadUnyo_Kyoyu.
            FK01_WriteUnyoInfo("DL21", "", "SUR_INJI_DEC_ZERO", CInt(m_Joken.SurInjiDecZero).ToString, strErrMsg, True, True, "", "", "", "")
            FK01_WriteUnyoInfo("DL21", "", "TANKA_INJI_DEC_ZERO", CInt(m_Joken.TankaInjiDecZero).ToString, strErrMsg, True, True, "", "", "", "")

            If m_Joken.InjiHinCd = True Then
                FK01_WriteUnyoInfo("DL21", "", "INJI_HIN_CD", "1", strErrMsg, True, True, "", "", "", "")
            Else
                FK01_WriteUnyoInfo("DL21", "", "INJI_HIN_CD", "0", strErrMsg, True, True, "", "", "", "")
            End If

            If m_Joken.InjiHinNm2 = True Then
                FK01_WriteUnyoInfo("DL21", "", "INJI_HIN_NM2", "1", strErrMsg, True, True, "", "", "", "")
            Else
                FK01_WriteUnyoInfo("DL21", "", "INJI_HIN_NM2", "0", strErrMsg, True, True, "", "", "", "")
            End If

        Catch ex As Exception

        End Try

    End Sub


End Module
