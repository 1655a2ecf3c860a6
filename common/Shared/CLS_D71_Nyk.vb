Option Explicit On
Imports FKCom.FK01

''' <summary>
''' Reads and writes payment slips through the shared Com01 connection. Each slip is one header row
''' in D71_NYUKN_HD plus body rows in D72_NYUKN_BD. Reads build SQL from m_Joken and fold the joined
''' rows into gtypNykHd values. Writes lock the customer and header rows, compare counters, rewrite
''' D71/D72, rebuild the R11/R12/R14 totals from the stored rows and can copy history. Each public
''' function reports an Integer code: 0 on success, -255 by default. The error text goes into
''' PO_ErrMsg instead of an exception.
''' </summary>
Public Class CLS_D71_Nyk

    '/ ======================================================================================
    '/ CLS_D71_Nykの定数定義
    '/ ======================================================================================
    Private Const C_CLASS_NAME As String = "CLS_D71_Nyk"        'クラス名

    '/ ======================================================================================
    '/ CLS_D71_NykのPrivate変数定義
    '/ ======================================================================================
    Private m_Com01 As Com01                                    'DBアクセスクラス

    ''' <summary>
    ''' Search conditions read by MakeSqlRead. Callers set them before GetDenpyoLst. GetOneDenpyo
    ''' and DeleteOneDenpyo reset and overwrite this field, so conditions set earlier don't survive
    ''' those calls, and DeleteOneDenpyo leaves its child-search condition in place afterwards.
    ''' </summary>
    Public m_Joken As gtypSearch

    '/ ======================================================================================
    '/ CLS_D71_Nykのコンストラクタ
    '/ ======================================================================================
    Public Sub New(ByRef PI_Com01 As Com01)

        'm_Com01初期値設定
        If PI_Com01 Is Nothing Then
            ' Raised as an exception because a constructor can't return this class's usual error
            ' code, and without a connection no method here can run.
            Throw New Exception("CLS_D71_Nyk初期化エラー  PI_Com01がNothingです")
        End If
        ' The caller's Com01 object is held, not copied. BeginTrans, Commit and RollBack here act
        ' on that same object, so a caller can wrap several calls in one transaction of its own by
        ' passing PI_CanCommit False.
        m_Com01 = PI_Com01

        ' Needed because a default gtypSearch has SimeType 0, which MakeSqlRead would turn into an
        ' "NH.SIME_TYPE = 0" filter. Initialize sets it to -1, the no-filter value.
        m_Joken.Initialize()

    End Sub

    ''' <summary>
    ''' Loads one slip by DATA_NO into PO_Struct. Returns 0 on success, 15 when the query reports
    ''' Com01Err.Inv (no rows), and -255 on any other failure with PO_ErrMsg set. With PI_GetHdOnly
    ''' the body join is left out, so PO_Struct.Bd stays empty and Max_MEI_SEQ stays 0.
    ''' </summary>
    Public Function GetOneDenpyo(ByVal PI_DataNo As Integer, _
                                ByRef PO_Struct As gtypNykHd, _
                                ByRef PO_ErrMsg As String, _
                                Optional ByVal PI_GetHdOnly As Boolean = False) As Integer

        ' Default result. Every early exit except the no-data case leaves -255 in place.
        GetOneDenpyo = -255

        Dim lErr As Com01Def.Com01Err
        Dim strSQL As String                                'SQL
        ' Starts as Nothing so the Finally block can tell whether a DataSet was ever created
        ' before disposing it.
        Dim DsList As DataSet = Nothing

        Try

            ' Cleared first so a message from an earlier call never survives a successful one.
            PO_ErrMsg = ""

            With m_Joken
                ' Clears every other condition and OrderBy first, so a caller's earlier m_Joken
                ' settings can't narrow this lookup or change its order. Setting Fr and To to the
                ' same number gives an exact match: 120 yields "DATA_NO >= 120 AND DATA_NO <=
                ' 120". A PI_DataNo of 0 adds no DATA_NO condition at all, because MakeSqlRead
                ' treats 0 as unset.
                .Initialize()
                .DataNo_Fr = PI_DataNo
                .DataNo_To = PI_DataNo
            End With

            'SQL作成
            strSQL = MakeSqlRead(PI_GetHdOnly)

            ' A fresh DataSet per call. ExecuteAdapter fills its first table, which the code below
            ' reads as Tables(0).
            DsList = New DataSet
            ' The code treats Inv as the empty-result case and any other non-Ok code as a read
            ' failure with a fixed message.
            lErr = m_Com01.ExecuteAdapter(strSQL, DsList, "")
            If lErr <> Com01Def.Com01Err.Ok Then
                If lErr = Com01Def.Com01Err.Inv Then
                    ' 15 is positive, so callers that only test for a negative code, as
                    ' DeleteOneDenpyo does, treat "not found" as a non-error.
                    GetOneDenpyo = 15        'データなし
                    Exit Function
                End If
                ' The read-failure path keeps the -255 set at the top.
                PO_ErrMsg = "入金データの読み込みに失敗しました。"
                Exit Function
            End If

            ' Reached only when the query returned Ok. The code treats Ok as having at least one
            ' row, since the no-row case was reported as Inv above.
            With DsList.Tables(0)

                Dim rowIdx As Integer = 0   '行インデックス
                Dim wkDr As DataRow
                ' Header columns repeat on every joined row, so the first row is enough to fill
                ' the header part.
                wkDr = .Rows(rowIdx)        'データ行
                ' SetToStructHd calls Initialize first. That also gives PO_Struct a new empty Bd
                ' list before any body row is added, so bodies from an earlier use of the same
                ' variable are dropped.
                SetToStructHd(wkDr, PO_Struct)

                ' In header-only mode the result has no body columns, so SetToStructBd would throw
                ' on the missing MEI_SEQ column.
                If PI_GetHdOnly = False Then
                    ' Each joined row carries one body line, so every row becomes one gtypNykBd.
                    ' They arrive in LINE_NO order because Initialize cleared OrderBy and
                    ' MakeSqlRead falls back to DATA_NO, LINE_NO.
                    For lp As Integer = 0 To .Rows.Count - 1
                        wkDr = .Rows(lp)
                        SetToStructBd(wkDr, PO_Struct)
                    Next
                End If

            End With

            ' Set only after every row converted. A conversion exception jumps to Catch with -255
            ' and a partly filled PO_Struct.
            GetOneDenpyo = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method. The message gets the exception text
            ' followed by the declaring type and method name, and the return value stays -255.
            Dim MyMethodBase As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                MyMethodBase.GetMethod.ReflectedType.ToString() & vbCrLf & _
                MyMethodBase.GetMethod.Name
        Finally

            Try
                ' Disposal errors are swallowed so they can't replace the result or message
                ' already set.
                If Not DsList Is Nothing Then DsList.Dispose()
                DsList = Nothing
            Catch ex As Exception
            End Try

        End Try

    End Function

    ''' <summary>
    ''' Runs the m_Joken search and folds the rows into one gtypNykHd per DATA_NO in PO_DataList,
    ''' which is cleared first. Returns 0 on success, 15 when there are no rows (list left empty),
    ''' and -255 for a Nothing list or any other failure. Rows of one slip must be adjacent: the
    ''' default ORDER BY NH.DATA_NO guarantees this, but a custom OrderBy that splits a slip's rows
    ''' yields several entries for that slip.
    ''' </summary>
    Public Function GetDenpyoLst(ByRef PO_DataList As List(Of gtypNykHd), _
                                ByRef PO_ErrMsg As String, _
                                Optional ByVal PI_GetHdOnly As Boolean = False) As Integer

        GetDenpyoLst = -255

        Dim lErr As Com01Def.Com01Err
        Dim strSQL As String                                'SQL
        Dim DsList As DataSet = Nothing

        ' Working slip. Being a Structure, each PO_DataList.Add stores a copy of it. The copy
        ' shares the Bd list reference only until SetToStructHd's Initialize gives wkStruct a
        ' fresh list.
        Dim wkStruct As New gtypNykHd

        Try

            PO_ErrMsg = ""

            ' Checked before the query, so a Nothing list ends with -255 and a message instead of
            ' an exception from Clear.
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "入金データを設定するリストがNothingです"
                Exit Function
            End If

            ' Cleared before querying, so on the no-data and read-failure paths the caller gets an
            ' empty list rather than entries from an earlier search.
            PO_DataList.Clear()

            'SQL作成
            strSQL = MakeSqlRead(PI_GetHdOnly)

            DsList = New DataSet
            ' Same result handling as GetOneDenpyo: Inv becomes 15, any other non-Ok code becomes
            ' -255.
            lErr = m_Com01.ExecuteAdapter(strSQL, DsList, "")
            If lErr <> Com01Def.Com01Err.Ok Then
                If lErr = Com01Def.Com01Err.Inv Then
                    ' 15 with an empty list is what DeleteOneDenpyo sees for a slip that has no
                    ' children.
                    GetDenpyoLst = 15        'データなし
                    Exit Function
                End If
                PO_ErrMsg = "入金データの読み込みに失敗しました。"
                Exit Function
            End If

            ' The code treats Ok as having at least one row, since the empty result was reported
            ' as Inv above.
            With DsList.Tables(0)

                Dim rowIdx As Integer = 0   '行インデックス

                Dim wkDr As DataRow
                wkDr = .Rows(rowIdx)        'データ行
                ' Seeds the working slip from row 0, so the first comparison in the loop sees a
                ' matching DATA_NO and row 0's body is added to it.
                SetToStructHd(wkDr, wkStruct)

                ' Example with rows DATA_NO 5, 5, 7. Rows 0 and 1 match 5 and only add bodies. Row
                ' 2 differs, so slip 5 with two bodies is added and wkStruct is reset from row 2.
                ' After the loop slip 7 is added, giving two entries.
                For lp As Integer = 0 To .Rows.Count - 1

                    '1枚完成
                    If CInt(.Rows(lp)("DATA_NO")) <> wkStruct.DATA_NO Then
                        ' Reached when the row's DATA_NO differs from the working slip, meaning
                        ' the previous slip is complete. This adds a copy of the finished slip.
                        ' The SetToStructHd that follows replaces wkStruct.Bd with a new list, so
                        ' the stored copy keeps its own body rows.
                        PO_DataList.Add(wkStruct)
                        ' The row that opened the new slip also feeds its first body below, in the
                        ' same iteration.
                        wkDr = .Rows(lp)
                        SetToStructHd(wkDr, wkStruct)
                    End If

                    ' In header-only mode there are no body columns, so the loop only finds slip
                    ' boundaries. Each header row then becomes its own entry.
                    If PI_GetHdOnly = False Then
                        wkDr = .Rows(lp)
                        SetToStructBd(wkDr, wkStruct)
                    End If

                Next

                ' The last slip is never closed by a DATA_NO change inside the loop, so it is
                ' added here.
                PO_DataList.Add(wkStruct)

            End With

            ' Success is reported only after every slip converted. An exception part-way leaves
            ' the slips already added in the list and returns -255.
            GetDenpyoLst = 0

        Catch ex As Exception
            Dim MyMethodBase As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                MyMethodBase.GetMethod.ReflectedType.ToString() & vbCrLf & _
                MyMethodBase.GetMethod.Name
        Finally

            Try
                If Not DsList Is Nothing Then DsList.Dispose()
                DsList = Nothing
            Catch ex As Exception
            End Try

        End Try

    End Function

    ''' <summary>
    ''' Builds the SELECT used by both readers from m_Joken and the global company code gstrKaiCd.
    ''' With PI_GetHdOnly False it inner-joins D72_NYUKN_BD and adds body columns and lookups.
    ''' Lookup columns are wrapped in ISNULL, so the readers never meet DBNull from the LEFT JOINs.
    ''' </summary>
    Private Function MakeSqlRead(Optional ByVal PI_GetHdOnly As Boolean = False) As String

        Dim sb As New System.Text.StringBuilder(1024)
        sb.Length = 0

        ' The statement is built line by line with AppendLine, so each fragment ends in a line
        ' break and neighbouring tokens never run together.
        sb.AppendLine("SELECT ")
        ' Header columns. SetToStructHd reads each by name, so a column removed or renamed here
        ' must change there too.
        sb.AppendLine(" NH.KAISYA_CD, ")
        sb.AppendLine(" NH.DATA_NO, ")
        sb.AppendLine(" NH.SETL_YMD, ")
        sb.AppendLine(" NH.MON_SIMYMD, ")
        sb.AppendLine(" NH.DEN_YMD, ")
        sb.AppendLine(" NH.DEN_NO, ")
        sb.AppendLine(" NH.FURI_OYA_DATA_NO, ")
        sb.AppendLine(" NH.SEQSK_CD, ")
        sb.AppendLine(" NH.TOKSK_CD, ")
        sb.AppendLine(" NH.TAN_CD, ")
        sb.AppendLine(" NH.BUKA_CD, ")
        sb.AppendLine(" NH.JIGYOU_CD, ")
        sb.AppendLine(" NH.SIME_YMD, ")
        sb.AppendLine(" NH.NYUDEN_SYU_FL, ")
        sb.AppendLine(" NH.SIME_TYPE, ")
        sb.AppendLine(" NH.TEKI_CD, ")
        sb.AppendLine(" NH.TEKI_NM1, ")
        sb.AppendLine(" NH.TEKI_NM2, ")
        sb.AppendLine(" NH.CHECK_FL, ")
        sb.AppendLine(" NH.DENH_FL, ")
        sb.AppendLine(" NH.TENSO_FL, ")
        sb.AppendLine(" NH.SEIQ_FL, ")
        sb.AppendLine(" NH.IMPORT_FL, ")
        sb.AppendLine(" NH.TOTAL_KIN, ")
        sb.AppendLine(" NH.TRK_YMD, ")
        sb.AppendLine(" NH.MNT_YMD, ")
        sb.AppendLine(" NH.CHG_YMD, ")
        sb.AppendLine(" NH.INPMAN, ")
        ' Ends with a comma because the lookup columns below always follow in both modes.
        sb.AppendLine(" NH.CNTER, ")

        ' Body columns and their lookups are selected only in full mode. SetToStructBd is called
        ' only then.
        If PI_GetHdOnly = False Then

            ' One result row per body line. The header columns above repeat on each of them.
            sb.AppendLine(" NB.MEI_SEQ, ")
            sb.AppendLine(" NB.LINE_NO, ")
            sb.AppendLine(" NB.DENKU_CD, ")
            sb.AppendLine(" NB.KIN, ")
            sb.AppendLine(" NB.ZEIOFF, ")
            sb.AppendLine(" NB.ZEI, ")
            sb.AppendLine(" NB.KAZEI_CD, ")
            sb.AppendLine(" NB.ZEIRIT, ")
            sb.AppendLine(" NB.TEG_NO, ")
            sb.AppendLine(" NB.FUR_YMD, ")
            sb.AppendLine(" NB.TEG_YMD, ")
            sb.AppendLine(" NB.KOZA_CD, ")
            sb.AppendLine(" NB.BIKOU, ")
            sb.AppendLine(" NB.SIRSK_CD, ")
            sb.AppendLine(" NB.CHECK_MK, ")
            ' The body's own TRK_YMD through CNTER are aliased with a Bd_ prefix because header
            ' columns of the same names are already selected. SetToStructBd reads the aliased
            ' names.
            sb.AppendLine(" NB.TRK_YMD AS Bd_TRK_YMD, ")
            sb.AppendLine(" NB.MNT_YMD AS Bd_MNT_YMD, ")
            sb.AppendLine(" NB.CHG_YMD AS Bd_CHG_YMD, ")
            sb.AppendLine(" NB.INPMAN AS Bd_INPMAN, ")
            sb.AppendLine(" NB.CNTER AS Bd_CNTER, ")

            '付加情報
            sb.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ")
            ' Lookup names default to an empty string so the Trim calls in SetToStructBd always
            ' get text.
            sb.AppendLine(" ISNULL(KZH.KAZEI_RM, '') AS KAZEI_RM, ")
            sb.AppendLine(" ISNULL(KZ.KOZA_NM, '') AS KOZA_NM, ")
            ' KOZA_SYU defaults to 0 rather than an empty string because SetToStructBd converts it
            ' with CInt.
            sb.AppendLine(" ISNULL(KZ.KOZA_SYU, 0) AS KOZA_SYU, ")
            sb.AppendLine(" ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM, ")

        End If

        ' Customer and staff lookups are selected in both modes because SetToStructHd always reads
        ' them.
        sb.AppendLine(" ISNULL(TK.TOKSK_NM1, '') AS TOKSK_NM1, ")
        sb.AppendLine(" ISNULL(TK.TOKSK_NM2, '') AS TOKSK_NM2, ")
        sb.AppendLine(" ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM, ")
        ' The group value is read as text, so its default is an empty string.
        sb.AppendLine(" ISNULL(TK.NYUKIN_GRP_KBN, '') AS NYUKIN_GRP_KBN, ")
        ' The customer row's counter, read as CNTER_Tok. It is -1 when the customer row is
        ' missing, which is also the value Lock_M32_TOKSK reads as "skip the counter check".
        sb.AppendLine(" ISNULL(TK.CNTER, -1) AS CNTER_Tok, ")
        sb.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")
        sb.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
        ' The last select item has no trailing comma, so any column added after it must add one
        ' here.
        sb.AppendLine(" ISNULL(M29_INP.TAN_RM, '') AS INPMAN_RM ")
        ' The FROM clause starts on its own line, right after the select list.
        sb.AppendLine("FROM ")

        ' The header table is always the driving table. Every other table hangs off it by join.
        sb.AppendLine(" D71_NYUKN_HD AS NH ")

        ' The body join and the lookups on body codes are added only in full mode, matching the
        ' body columns selected above.
        If PI_GetHdOnly = False Then

            ' INNER JOIN, so a header with no body rows drops out of the full read but still
            ' appears in a header-only read.
            sb.AppendLine(" INNER JOIN D72_NYUKN_BD AS NB ON ")
            sb.AppendLine("   NB.DATA_NO = NH.DATA_NO AND ")
            ' The company filter for bodies comes from gstrKaiCd, the same global used for the
            ' final WHERE condition.
            sb.AppendLine("   NB.KAISYA_CD = '" & gstrKaiCd & "'")

            '付加情報
            sb.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")
            ' Lookups are LEFT JOINs, so a body whose code has no master row still appears, with
            ' the ISNULL defaults.
            sb.AppendLine("   DK.DENKU_CD = NB.DENKU_CD AND ")
            sb.AppendLine("   DK.KAISYA_CD = '" & gstrKaiCd & "'")
            sb.AppendLine(" LEFT JOIN M24_KOZA AS KZ ON ")
            sb.AppendLine("   KZ.KOZA_CD = NB.KOZA_CD AND ")
            sb.AppendLine("   KZ.KAISYA_CD = '" & gstrKaiCd & "'")
            sb.AppendLine(" LEFT JOIN M42_SIRSK AS SR ON ")
            sb.AppendLine("   SR.SIRSK_CD = NB.SIRSK_CD AND ")
            sb.AppendLine("   SR.KAISYA_CD = '" & gstrKaiCd & "'")
            ' Tax category names join on NB.KAZEI_CD against KZH.KAZEI.
            sb.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KZH ON ")
            sb.AppendLine("   NB.KAZEI_CD = KZH.KAZEI AND ")
            sb.AppendLine("   NB.KAISYA_CD = '" & gstrKaiCd & "'")

        End If

        ' Customer lookup. It is a LEFT JOIN, so a slip whose customer row is gone still reads,
        ' with CNTER_Tok -1.
        sb.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
        sb.AppendLine("   TK.TOKSK_CD = NH.TOKSK_CD AND ")
        ' Like every join here, it is tied to the global company code rather than to a parameter.
        sb.AppendLine("   TK.KAISYA_CD = '" & gstrKaiCd & "'")

        '付加情報
        sb.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
        ' Staff name for the slip's TAN_CD.
        sb.AppendLine("   TN.TAN_CD = NH.TAN_CD AND ")
        sb.AppendLine("   TN.KAISYA_CD = '" & gstrKaiCd & "'")
        sb.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
        sb.AppendLine("   JG.JIGYOU_CD = NH.JIGYOU_CD AND ")
        sb.AppendLine("   JG.KAISYA_CD = '" & gstrKaiCd & "'")
        ' M29_TANTO is joined twice under different aliases. TN resolves the slip's TAN_CD and
        ' M29_INP resolves its INPMAN.
        sb.AppendLine(" LEFT JOIN M29_TANTO AS M29_INP ON ")
        sb.AppendLine("   M29_INP.TAN_CD = NH.INPMAN AND ")
        sb.AppendLine("   M29_INP.KAISYA_CD = '" & gstrKaiCd & "' ")

        ' Every optional condition below ends in " AND ", and the fixed company condition closes
        ' the list. The WHERE is well formed whether none or all of them are present.
        sb.AppendLine("WHERE ")

        ' Each condition is added only when its field differs from the value gtypSearch.Initialize
        ' sets.
        With m_Joken
            ' Integer fields compare to Nothing as 0, so a bound of 0 means "no bound", and a
            ' DATA_NO of 0 can't be searched for.
            If .DataNo_Fr <> Nothing Then sb.AppendLine(" NH.DATA_NO >= " & .DataNo_Fr & " AND ")
            If .DataNo_To <> Nothing Then sb.AppendLine(" NH.DATA_NO <= " & .DataNo_To & " AND ")
            If .DenNo_Fr <> "" Then
                ' Numeric input is compared as a number; anything else becomes a quoted string
                ' with quotes doubled. For example "00123" becomes 123, while "A-1" becomes 'A-1'.
                If IsNumeric(.DenNo_Fr) = True Then
                    sb.AppendLine(" NH.DEN_NO >= " & CInt(.DenNo_Fr) & " AND ")
                Else
                    ' Doubling single quotes keeps a quote inside the value from ending the SQL
                    ' literal.
                    sb.AppendLine(" NH.DEN_NO >= '" & Replace(.DenNo_Fr, "'", "''") & "' AND ")
                End If
            End If
            If .DenNo_To <> "" Then
                If IsNumeric(.DenNo_To) = True Then
                    sb.AppendLine(" NH.DEN_NO <= " & CInt(.DenNo_To) & " AND ")
                Else
                    sb.AppendLine(" NH.DEN_NO <= '" & Replace(.DenNo_To, "'", "''") & "' AND ")
                End If
            End If
            ' DeleteOneDenpyo uses this to find child slips whose FURI_OYA_DATA_NO points at the
            ' slip being removed. 0 means no filter.
            If .FuriOyaDataNo <> Nothing Then sb.AppendLine(" NH.FURI_OYA_DATA_NO = " & .FuriOyaDataNo & " AND ")
            ' Exact match on the slip's own billing code.
            If .SeqskCd <> "" Then sb.AppendLine(" NH.SEQSK_CD = '" & Replace(.SeqskCd, "'", "''") & "' AND ")
            If .TokskCd <> "" Then sb.AppendLine(" NH.TOKSK_CD = '" & Replace(.TokskCd, "'", "''") & "' AND ")
            If .TanCd <> "" Then sb.AppendLine(" NH.TAN_CD = '" & Replace(.TanCd, "'", "''") & "' AND ")

            ' Date bounds are compared as text against the stored DEN_YMD. Both ends are
            ' inclusive.
            If .DenYmd_Fr <> "" Then sb.AppendLine(" NH.DEN_YMD >= '" & Replace(.DenYmd_Fr, "'", "''") & "' AND ")
            If .DenYmd_To <> "" Then sb.AppendLine(" NH.DEN_YMD <= '" & Replace(.DenYmd_To, "'", "''") & "' AND ")

            ' Filters on the customer master's SEQSK_CD (alias TK), not the slip's, so slips whose
            ' customer row is missing never match this condition.
            If .MstSeqskCd <> "" Then sb.AppendLine(" TK.SEQSK_CD = '" & Replace(.MstSeqskCd, "'", "''") & "' AND ")

            ' -1 is the no-filter value set by Initialize, so 0 here is a real filter value.
            If .SimeType <> -1 Then sb.AppendLine(" NH.SIME_TYPE = " & .SimeType & " AND ")

            ' The value goes through Com06_DDto99 before it is quoted. SIME_YMD has only a lower
            ' bound.
            If .SimeYmd_Fr <> "" Then sb.AppendLine(" NH.SIME_YMD >= '" & Replace(Com06_DDto99(.SimeYmd_Fr), "'", "''") & "' AND ")

            ' Exact match on the operator code stored in the slip's INPMAN.
            If .Inpman <> "" Then sb.AppendLine(" NH.INPMAN = '" & Replace(.Inpman, "'", "''") & "' AND ")
            ' Text field, so an empty string means no filter.
            If .TotalKin <> "" Then
                ' A numeric value is compared as a decimal number; anything else is quoted like
                ' the other text conditions.
                If IsNumeric(.TotalKin) = True Then
                    sb.AppendLine(" NH.TOTAL_KIN = " & CDec(.TotalKin) & " AND ")
                Else
                    sb.AppendLine(" NH.TOTAL_KIN = '" & Replace(.TotalKin, "'", "''") & "' AND ")
                End If
            End If
        End With

        ' Always last, so the preceding " AND " has a right-hand side and company isolation
        ' applies to every search.
        sb.AppendLine(" NH.KAISYA_CD = '" & gstrKaiCd & "' ")

        sb.AppendLine("ORDER BY ")

        With m_Joken
            ' The default order groups rows by slip and then by line. GetDenpyoLst needs that
            ' grouping to fold rows into slips.
            If .OrderBy = "" Then
                sb.AppendLine(" NH.DATA_NO ASC ")
                If PI_GetHdOnly = False Then
                    sb.AppendLine(" , NB.LINE_NO ASC ")
                End If
            Else
                ' OrderBy is inserted as raw SQL text, unchanged. It must be a valid ORDER BY list
                ' over this query's aliases, and it must keep one slip's rows together for
                ' GetDenpyoLst.
                sb.AppendLine(" " & .OrderBy & " ")
            End If
        End With

        ' The string ends with a line break from AppendLine. Callers pass it to ExecuteAdapter as
        ' is.
        Return sb.ToString

    End Function

    ''' <summary>
    ''' Copies one result row into the header fields after Initialize, which also empties Bd and
    ''' resets Max_MEI_SEQ. Strings are trimmed. The CInt, CDec and CDate calls throw on DBNull, so
    ''' the D71_NYUKN_HD columns read here must hold values; the lookup columns are covered by
    ''' ISNULL in MakeSqlRead.
    ''' </summary>
    Private Sub SetToStructHd( _
                                    ByRef PI_dr As DataRow _
                                    , ByRef PO_Struct As gtypNykHd)

        ' Must come first. It replaces Bd with a new list, which GetDenpyoLst relies on to keep
        ' each stored slip's bodies separate.
        PO_Struct.Initialize()

        PO_Struct.KAISYA_CD = PI_dr("KAISYA_CD").ToString.Trim
        ' The key used by every later write and lock for this slip.
        PO_Struct.DATA_NO = CInt(PI_dr("DATA_NO"))
        PO_Struct.SETL_YMD = PI_dr("SETL_YMD").ToString.Trim
        PO_Struct.MON_SIMYMD = PI_dr("MON_SIMYMD").ToString.Trim
        PO_Struct.DEN_YMD = PI_dr("DEN_YMD").ToString.Trim
        ' DEN_NO is held as Integer here even though MakeSqlRead can also compare it as text.
        PO_Struct.DEN_NO = CInt(PI_dr("DEN_NO"))
        PO_Struct.FURI_OYA_DATA_NO = CInt(PI_dr("FURI_OYA_DATA_NO"))
        PO_Struct.SEQSK_CD = PI_dr("SEQSK_CD").ToString.Trim
        PO_Struct.TOKSK_CD = PI_dr("TOKSK_CD").ToString.Trim
        PO_Struct.TAN_CD = PI_dr("TAN_CD").ToString.Trim
        PO_Struct.BUKA_CD = PI_dr("BUKA_CD").ToString.Trim
        PO_Struct.JIGYOU_CD = PI_dr("JIGYOU_CD").ToString.Trim
        PO_Struct.SIME_YMD = PI_dr("SIME_YMD").ToString.Trim
        ' The integer columns are stored into enum-typed fields; CInt yields the numeric value,
        ' which the enum field takes directly.
        PO_Struct.NYUDEN_SYU_FL = CInt(PI_dr("NYUDEN_SYU_FL"))
        PO_Struct.SIME_TYPE = CInt(PI_dr("SIME_TYPE"))
        PO_Struct.TEKI_CD = PI_dr("TEKI_CD").ToString.Trim
        PO_Struct.TEKI_NM1 = PI_dr("TEKI_NM1").ToString.Trim
        PO_Struct.TEKI_NM2 = PI_dr("TEKI_NM2").ToString.Trim
        PO_Struct.CHECK_FL = CInt(PI_dr("CHECK_FL"))
        PO_Struct.DENH_FL = CInt(PI_dr("DENH_FL"))
        PO_Struct.TENSO_FL = CInt(PI_dr("TENSO_FL"))
        PO_Struct.SEIQ_FL = CInt(PI_dr("SEIQ_FL"))
        PO_Struct.IMPORT_FL = CInt(PI_dr("IMPORT_FL"))
        ' The stored total is read as is. The writers recompute it from the bodies instead of
        ' using this value.
        PO_Struct.TOTAL_KIN = CDec(PI_dr("TOTAL_KIN"))
        ' Timestamps become text in "yyyy/MM/dd HH:mm:ss" with the invariant culture, so the
        ' separators don't change with the machine's regional settings.
        PO_Struct.TRK_YMD = CDate(PI_dr("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.MNT_YMD = CDate(PI_dr("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.CHG_YMD = CDate(PI_dr("CHG_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        PO_Struct.INPMAN = PI_dr("INPMAN").ToString.Trim
        PO_Struct.CNTER = CInt(PI_dr("CNTER"))
        ' Kept for the optimistic counter check in Lock_M32_TOKSK when this slip is later written.
        PO_Struct.CNTER_Tok = CInt(PI_dr("CNTER_Tok"))

        '付加情報
        PO_Struct.TOKSK_NM1 = PI_dr("TOKSK_NM1").ToString.Trim
        ' The lookup fields below are for display. No writer in this class sends them back to the
        ' database.
        PO_Struct.TOKSK_NM2 = PI_dr("TOKSK_NM2").ToString.Trim
        PO_Struct.TOKSK_RM = PI_dr("TOKSK_RM").ToString.Trim
        PO_Struct.NYUKIN_GRP_KBN = PI_dr("NYUKIN_GRP_KBN").ToString.Trim
        PO_Struct.TAN_RM = PI_dr("TAN_RM").ToString.Trim
        PO_Struct.JIGYOU_RM = PI_dr("JIGYOU_RM").ToString.Trim
        PO_Struct.INPMAN_RM = PI_dr("INPMAN_RM").ToString.Trim

    End Sub

    ''' <summary>
    ''' Builds a new body record from one row, appends it to PO_Struct.Bd, and raises
    ''' PO_Struct.Max_MEI_SEQ when this row's MEI_SEQ is higher. For example, rows with MEI_SEQ 1, 3
    ''' and 2 leave Max_MEI_SEQ at 3. Each body read this way keeps KousinSiji Skip, from
    ''' Initialize.
    ''' </summary>
    Private Sub SetToStructBd( _
                                    ByRef PI_dr As DataRow _
                                    , ByRef PO_Struct As gtypNykHd)

        Dim wkBd As New gtypNykBd
        ' Initialize sets CNTER to -1 and KousinSiji to Skip. The row values then overwrite
        ' everything except KousinSiji and DelChk.
        wkBd.Initialize()

        ' MEI_SEQ, not LINE_NO, identifies the line for Update_D72_NYUKN_BD and
        ' Delete_D72_NYUKN_BD.
        wkBd.MEI_SEQ = CInt(PI_dr("MEI_SEQ"))
        wkBd.LINE_NO = CInt(PI_dr("LINE_NO"))
        wkBd.DENKU_CD = PI_dr("DENKU_CD").ToString.Trim
        wkBd.KIN = CDec(PI_dr("KIN"))
        wkBd.ZEIOFF = CDec(PI_dr("ZEIOFF"))
        wkBd.ZEI = CDec(PI_dr("ZEI"))
        wkBd.KAZEI_CD = PI_dr("KAZEI_CD").ToString.Trim
        wkBd.ZEIRIT = CInt(PI_dr("ZEIRIT"))
        wkBd.TEG_NO = PI_dr("TEG_NO").ToString.Trim
        wkBd.FUR_YMD = PI_dr("FUR_YMD").ToString.Trim
        wkBd.TEG_YMD = PI_dr("TEG_YMD").ToString.Trim
        wkBd.KOZA_CD = PI_dr("KOZA_CD").ToString.Trim
        wkBd.BIKOU = PI_dr("BIKOU").ToString.Trim
        wkBd.SIRSK_CD = PI_dr("SIRSK_CD").ToString.Trim
        wkBd.CHECK_MK = CInt(PI_dr("CHECK_MK"))
        ' Reads the Bd_-prefixed aliases so the body's timestamps aren't confused with the
        ' header's.
        wkBd.TRK_YMD = CDate(PI_dr("Bd_TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        wkBd.MNT_YMD = CDate(PI_dr("Bd_MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        wkBd.CHG_YMD = CDate(PI_dr("Bd_CHG_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        wkBd.INPMAN = PI_dr("Bd_INPMAN").ToString.Trim
        wkBd.CNTER = CInt(PI_dr("Bd_CNTER"))

        '付加情報
        wkBd.DENKU_RM = PI_dr("DENKU_RM").ToString.Trim
        wkBd.KAZEI_RM = PI_dr("KAZEI_RM").ToString.Trim
        wkBd.KOZA_NM = PI_dr("KOZA_NM").ToString.Trim
        ' Safe from DBNull only because MakeSqlRead defaults it to 0 through ISNULL.
        wkBd.KOZA_SYU = CInt(PI_dr("KOZA_SYU"))
        wkBd.SIRSK_RM = PI_dr("SIRSK_RM").ToString.Trim

        ' Max_MEI_SEQ starts at 0 from Initialize, so a slip with no bodies keeps 0.
        If PO_Struct.Max_MEI_SEQ < wkBd.MEI_SEQ Then
            PO_Struct.Max_MEI_SEQ = wkBd.MEI_SEQ
        End If

        ' PO_Struct is ByRef and Bd is a List, so the addition is seen on the caller's slip.
        PO_Struct.Bd.Add(wkBd)

    End Sub

    ''' <summary>
    ''' Applies each slip's KousinSiji (Add, Upd, Del) in list order, optionally inside one
    ''' transaction, and stops at the first failing slip. Each inner call gets PI_CanCommit False,
    ''' so with PI_CanCommit True either every slip commits or Finally rolls them all back. Returns
    ''' 0 for a Nothing or empty list or full success, passes -150/-100 through from Upd and Del,
    ''' and returns -255 otherwise.
    ''' </summary>
    Public Function WriteFromList(ByRef PI_HdList As List(Of gtypNykHd), _
                                  ByVal PI_MntYmd As String, _
                                  ByVal PI_CanCommit As Boolean, _
                                  ByRef PO_ErrMsg As String, _
                                  ByRef PO_SaiWrnMsg As String) As Integer

        ' Default result for every exit that doesn't set a code, including a failed Add.
        WriteFromList = -255

        Dim lErr As Integer

        ' True only while a transaction begun here is open. Finally rolls back whenever it is
        ' still True, which covers every early exit and any exception.
        Dim blnCommit As Boolean = False

        Try

            PO_ErrMsg = ""

            ' Nothing and empty lists return 0 without opening a transaction.
            If PI_HdList Is Nothing Then
                WriteFromList = 0
                Exit Function
            End If

            ' Same treatment as Nothing: nothing to write counts as success.
            If PI_HdList.Count = 0 Then
                WriteFromList = 0
                Exit Function
            End If

            ' With PI_CanCommit False the caller owns the transaction, and this method neither
            ' begins, commits nor rolls back.
            If PI_CanCommit = True Then
                ' BeginTrans failing leaves blnCommit False, so Finally issues no rollback for a
                ' transaction that never started.
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                ' Set only after BeginTrans reported Ok.
                blnCommit = True
            End If

            ' Items whose KousinSiji is Skip (0, the value Initialize sets) match no Case and are
            ' left untouched.
            For lp As Integer = 0 To PI_HdList.Count - 1

                ' The decision is per slip. The body lines' own KousinSiji values are handled
                ' inside the called method.
                Select Case PI_HdList(lp).KousinSiji

                    Case enmKouSiji.Add
                        ' The list element is passed ByRef. VB copies the property value in and
                        ' writes it back after the call, so the DATA_NO and possibly DEN_NO
                        ' assigned by InsertOneDenpyo land in the list element. PO_SaiWrnMsg keeps
                        ' only the warning of the last Add processed, since each InsertOneDenpyo
                        ' clears it.
                        lErr = InsertOneDenpyo(PI_HdList(lp), _
                                                PI_MntYmd, _
                                                False, _
                                                PO_ErrMsg, PO_SaiWrnMsg)
                        ' A failed Add leaves the result at -255 whatever code InsertOneDenpyo
                        ' returned. PO_ErrMsg holds its message.
                        If lErr <> 0 Then
                            Exit Function
                        End If


                    Case enmKouSiji.Upd
                        lErr = UpdateOneDenpyo(PI_HdList(lp), _
                                            PI_MntYmd, _
                                            False, _
                                            PO_ErrMsg)
                        ' -150 (row deleted elsewhere) and -100 (counter changed elsewhere) are
                        ' handed back so the caller can tell concurrency conflicts from other
                        ' errors. Any other non-zero code becomes -255.
                        If lErr = -150 OrElse lErr = -100 Then
                            WriteFromList = lErr
                            Exit Function
                        ElseIf lErr = 0 Then
                            '処理なし
                        Else
                            Exit Function
                        End If


                    ' A Del item also deletes its child slips inside the same transaction, through
                    ' DeleteOneDenpyo's recursion.
                    Case enmKouSiji.Del
                        lErr = DeleteOneDenpyo(PI_HdList(lp), _
                                            PI_MntYmd, _
                                            False, _
                                            PO_ErrMsg)
                        ' Same code mapping as for Upd.
                        If lErr = -150 OrElse lErr = -100 Then
                            WriteFromList = lErr
                            Exit Function
                        ElseIf lErr = 0 Then
                            '処理なし
                        Else
                            Exit Function
                        End If

                End Select

            Next

            ' Reached only when every item succeeded.
            If PI_CanCommit = True Then
                ' Commit's own result isn't checked. blnCommit is cleared right after, so Finally
                ' won't roll back a committed transaction.
                m_Com01.Commit()
                blnCommit = False
            End If

            ' Set after the commit, so a commit exception still leaves -255.
            WriteFromList = 0

        Catch ex As Exception
            ' The exception text replaces any message an inner call had set.
            Dim MyMethodBase As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                MyMethodBase.GetMethod.ReflectedType.ToString() & vbCrLf & _
                MyMethodBase.GetMethod.Name
        Finally

            ' Runs after every exit path, including Exit Function and exceptions, which is what
            ' makes the early exits above roll back.
            If PI_CanCommit = True Then
                If blnCommit = True Then
                    m_Com01.RollBack()
                    blnCommit = False
                End If
            End If

        End Try

    End Function

    ''' <summary>
    ''' Creates one slip. It checks DEN_YMD against the allowed input range and takes a new DATA_NO
    ''' (and DEN_NO, unless the numbering method is Nyuryoku) from FK01_GetSaiban. It then locks and
    ''' checks the customer, writes the header and Add bodies, and rebuilds the R11, R12 and R14
    ''' totals and optional history from the rows just written. PI_HdStruct is ByRef, so the caller
    ''' gets the assigned numbers back. Returns 0, -100/-150 from the customer lock, or -255.
    ''' </summary>
    Public Function InsertOneDenpyo(ByRef PI_HdStruct As gtypNykHd, _
                                    ByVal PI_MntYmd As String, _
                                    ByVal PI_CanCommit As Boolean, _
                                    ByRef PO_ErrMsg As String, _
                                    ByRef PO_SaiWrnMsg As String) As Integer

        ' Default result. Exit Try paths keep it unless a step sets a specific code.
        InsertOneDenpyo = -255

        Dim lErr As Integer
        ' Filled by FK01_GetSaiban. Its DATA_NO becomes the slip's key, and MAX_NO drives the
        ' warning at the end.
        Dim wkSaiban As typSaiban

        Dim blnCommit As Boolean = False

        Try

            PO_ErrMsg = ""
            ' Cleared up front, so a warning appears only when this insert's numbering triggers
            ' it.
            PO_SaiWrnMsg = ""

            ' An empty global limit disables the check. The comparison is on strings, so the limit
            ' and DEN_YMD must share the same fixed-width digit layout for the order to be
            ' chronological.
            If Trim(gunyINP_MIN_YMD) <> "" Then
                ' A DEN_YMD equal to the lower limit passes; only strictly earlier values are
                ' refused.
                If gunyINP_MIN_YMD > PI_HdStruct.DEN_YMD Then
                    PO_ErrMsg = "伝票日付には、" & _
                                "入力可能年月日自(" & Com06.ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & _
                                ")以降の日付のみ指定可能です。"
                    ' Exit Try jumps to Finally with -255. No transaction is open yet at this
                    ' point.
                    Exit Try
                End If
            End If

            ' Same treatment for the upper limit: empty means unchecked.
            If Trim(gunyINP_MAX_YMD) <> "" Then
                ' A DEN_YMD equal to the upper limit passes; only strictly later values are
                ' refused.
                If PI_HdStruct.DEN_YMD > gunyINP_MAX_YMD Then
                    PO_ErrMsg = "伝票日付には、" & _
                                "入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & _
                                ")以下の日付のみ指定可能です。"
                    Exit Try
                End If
            End If

            ' The date checks run before any transaction, so a refused date costs no database
            ' work.
            If PI_CanCommit = True Then
                ' With PI_CanCommit False the caller's transaction is used, and nothing here
                ' commits or rolls back.
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                ' From here on every failure path rolls back through Finally.
                blnCommit = True
            End If


            '採番取得
            lErr = FK01_GetSaiban(True, _
                                    "6", _
                                    PI_HdStruct.DEN_YMD, _
                                    wkSaiban.SAIBANHOU, _
                                    wkSaiban.DATA_NO, _
                                    wkSaiban.DEN_NO, _
                                    PO_ErrMsg, _
                                    wkSaiban.MIN_NO, _
                                    wkSaiban.MAX_NO)
            ' FK01_GetSaiban is called inside the transaction, so a failure anywhere below also
            ' rolls back whatever numbering work it did on this connection.
            If lErr <> 0 Then
                ' Exit Function still runs the Finally block, so the transaction started above is
                ' rolled back here too.
                Exit Function
            End If

            ' The new DATA_NO is used as the key for every write below and is returned to the
            ' caller through the ByRef struct.
            PI_HdStruct.DATA_NO = wkSaiban.DATA_NO

            ' With the Nyuryoku numbering method the DEN_NO already in PI_HdStruct is kept;
            ' otherwise the numbered one replaces it.
            If wkSaiban.SAIBANHOU <> FKDef.genmSaibanHou.Nyuryoku Then
                PI_HdStruct.DEN_NO = wkSaiban.DEN_NO
            End If


            'M32_TOKSK
            lErr = Lock_M32_TOKSK(PI_HdStruct.KAISYA_CD, _
                                  PI_HdStruct.TOKSK_CD, _
                                  PI_HdStruct.SIME_YMD, _
                                  PO_ErrMsg, _
                                  PI_HdStruct.CNTER_Tok)
            ' -200 from the lock (billing already confirmed) isn't passed through. It falls to
            ' Else, and the method returns -255 with the lock's message.
            If lErr = -150 OrElse lErr = -100 Then
                InsertOneDenpyo = lErr
                Exit Try
            ElseIf lErr = 0 Then
                '処理なし
            Else
                Exit Try
            End If

            ' Sets the after-closing change flag on the billing-side customer rows for this slip's
            ' SEQSK_CD and SIME_YMD. Zero matching rows is not an error.
            lErr = Update_M32_TOKSK_SimegoOnly(PI_HdStruct.SEQSK_CD, _
                                                PI_HdStruct.SIME_YMD, _
                                                PI_MntYmd, _
                                                PO_ErrMsg)
            ' Any failure here stops before the header is written, and the rollback undoes the
            ' lock's work.
            If lErr <> 0 Then
                Exit Try
            End If

            '入金データヘッダ
            lErr = Insert_D71_NYUKN_HD(PI_HdStruct, _
                                PI_MntYmd, _
                                PO_ErrMsg)
            ' The header is written before the bodies, and its TOTAL_KIN and LINE_CNT are computed
            ' from the in-memory body list.
            If lErr <> 0 Then
                Exit Try
            End If

            '入金データボディ
            For lp As Integer = 0 To PI_HdStruct.Bd.Count - 1
                ' Only bodies marked Add are inserted on a new slip. Lines with any other marking
                ' are not written.
                Select Case PI_HdStruct.Bd(lp).KousinSiji
                    Case enmKouSiji.Add
                        ' Each body is written under the DATA_NO just assigned, with the MEI_SEQ
                        ' the caller set on it.
                        lErr = Insert_D72_NYUKN_BD(PI_HdStruct.KAISYA_CD, _
                                                    PI_HdStruct.DATA_NO, _
                                                    PI_HdStruct.Bd(lp), _
                                                    PI_MntYmd, _
                                                    PO_ErrMsg)
                        ' The first failing body stops the loop. Bodies already inserted are
                        ' removed by the rollback when this method owns the transaction.
                        If lErr <> 0 Then
                            Exit Try
                        End If
                End Select
            Next

            '得意先売上入金累計
            lErr = Insert_R11_URINYUKN(PI_HdStruct.KAISYA_CD, _
                                    PI_HdStruct.DATA_NO, _
                                    PI_MntYmd, _
                                    PO_ErrMsg)
            ' Insert_R11 and the two calls after it fill the total tables with INSERT ... SELECT
            ' from the stored D71/D72 rows. That is why they run only after the header and bodies
            ' are in place within this transaction.
            If lErr <> 0 Then
                Exit Try
            End If

            '得意先請求累計
            lErr = Insert_R12_SEIQ(PI_HdStruct.KAISYA_CD, _
                                    PI_HdStruct.DATA_NO, _
                                    PI_MntYmd, _
                                    PO_ErrMsg)
            ' The billing total is built from the same stored rows, keyed by the slip's SIME_YMD.
            If lErr <> 0 Then
                Exit Try
            End If

            '得意先売上入金前受累計
            lErr = Insert_R14_URINYUKNMAE(PI_HdStruct.KAISYA_CD, _
                                    PI_HdStruct.DATA_NO, _
                                    PI_MntYmd, _
                                    PO_ErrMsg)
            ' The third total uses MUKE_FUGO, so a code can appear here but not in R11/R12, or the
            ' reverse.
            If lErr <> 0 Then
                Exit Try
            End If

            '履歴
            If gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then

                '入金履歴データヘッダ
                lErr = Insert_DR71_NYUKN_HD_LOG(PI_HdStruct.KAISYA_CD, _
                                                PI_HdStruct.DATA_NO, _
                                                FKDef.genmLogKbn.Insert, _
                                                PI_MntYmd, _
                                                PO_ErrMsg)
                ' History is copied after all writes, so it records the slip as created, under
                ' LogKbn Insert.
                If lErr <> 0 Then
                    Exit Try
                End If

                '入金履歴データボディ
                lErr = Insert_DR72_NYUKN_BD_LOG_All(PI_HdStruct.KAISYA_CD, _
                                                    PI_HdStruct.DATA_NO, _
                                                    FKDef.genmLogKbn.Insert, _
                                                    PI_MntYmd, _
                                                    PO_ErrMsg)
                ' Body history copies every stored body row of the slip in one statement.
                If lErr <> 0 Then
                    Exit Try
                End If

            End If

            ' Commit's result isn't checked. blnCommit is cleared so Finally won't roll back.
            If PI_CanCommit = True Then
                m_Com01.Commit()
                blnCommit = False
            End If

            '警告メッセージ
            If wkSaiban.MAX_NO <> 0 AndAlso _
                wkSaiban.MAX_NO - wkSaiban.DATA_NO < 50000 Then

                ' Warns when fewer than 50,000 numbers remain; MAX_NO 0 skips the check. For
                ' example, MAX_NO 999999 and DATA_NO 960000 leave 39999, shown as "39,999". The
                ' warning is built after the commit and doesn't change the 0 result.
                PO_SaiWrnMsg = "*** 警告 ***" & vbCrLf & _
                                vbCrLf & _
                                "伝票分類＝入金のデータNoが、" & vbCrLf & _
                                "あと " & Format((wkSaiban.MAX_NO - wkSaiban.DATA_NO), "#,##0") & " 件で採番範囲の上限に達します。" & vbCrLf & _
                                vbCrLf & _
                                "システム担当者に連絡して下さい。"

            End If

            ' Reached only after the commit, so 0 always means the slip is stored, or is pending
            ' in the caller's transaction.
            InsertOneDenpyo = 0

        Catch ex As Exception
            ' Any exception, including one from a conversion, keeps -255 and rolls back in
            ' Finally.
            Dim MyMethodBase As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                MyMethodBase.GetMethod.ReflectedType.ToString() & vbCrLf & _
                MyMethodBase.GetMethod.Name
        Finally

            ' Rolls back only when this method began the transaction and didn't reach the commit.
            If PI_CanCommit = True Then
                If blnCommit = True Then
                    m_Com01.RollBack()
                    blnCommit = False
                End If
            End If

        End Try

    End Function

    ''' <summary>
    ''' Rewrites an existing slip. It locks the customer and then the header with counter checks:
    ''' -100 if either changed since the read, -150 if deleted. Then it sets the after-closing flag,
    ''' updates the header and bumps its CNTER, deletes this slip's R11/R12/R14 rows, applies each
    ''' body's Add/Upd/Del marking, rebuilds the totals from the stored rows and writes history.
    ''' Returns 0, -100, -150 or -255.
    ''' </summary>
    Public Function UpdateOneDenpyo(ByRef PI_HdStruct As gtypNykHd, _
                                    ByVal PI_MntYmd As String, _
                                    ByVal PI_CanCommit As Boolean, _
                                    ByRef PO_ErrMsg As String) As Integer

        UpdateOneDenpyo = -255

        Dim lErr As Integer

        Dim blnCommit As Boolean = False

        Try

            PO_ErrMsg = ""

            ' Same DEN_YMD range check as InsertOneDenpyo, applied to the edited DEN_YMD.
            If Trim(gunyINP_MIN_YMD) <> "" Then
                If gunyINP_MIN_YMD > PI_HdStruct.DEN_YMD Then
                    PO_ErrMsg = "伝票日付には、" & _
                                "入力可能年月日自(" & Com06.ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & _
                                ")以降の日付のみ指定可能です。"
                    Exit Try
                End If
            End If

            If Trim(gunyINP_MAX_YMD) <> "" Then
                If PI_HdStruct.DEN_YMD > gunyINP_MAX_YMD Then
                    PO_ErrMsg = "伝票日付には、" & _
                                "入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & _
                                ")以下の日付のみ指定可能です。"
                    Exit Try
                End If
            End If

            ' With PI_CanCommit False the caller's transaction holds all the writes below.
            If PI_CanCommit = True Then
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                ' Failures after this point roll back in Finally.
                blnCommit = True
            End If


            'M32_TOKSK
            lErr = Lock_M32_TOKSK(PI_HdStruct.KAISYA_CD, _
                                  PI_HdStruct.TOKSK_CD, _
                                  PI_HdStruct.SIME_YMD, _
                                  PO_ErrMsg, _
                                  PI_HdStruct.CNTER_Tok)
            ' Insert, update and delete each lock the customer row before touching the header, so
            ' these paths take their locks in the same order.
            If lErr = -150 OrElse lErr = -100 Then
                UpdateOneDenpyo = lErr
                Exit Try
            ElseIf lErr = 0 Then
                '処理なし
            Else
                Exit Try
            End If

            '入金データヘッダ
            lErr = Lock_D71_NYUKN_HD(PI_HdStruct.KAISYA_CD, _
                                        PI_HdStruct.DATA_NO, _
                                        PO_ErrMsg, _
                                        PI_HdStruct.CNTER)
            ' PI_HdStruct.CNTER is the value read with the slip. If another process updated the
            ' header since then, its CNTER+1 no longer matches and this returns -100.
            If lErr = -150 OrElse lErr = -100 Then
                UpdateOneDenpyo = lErr
                Exit Try
            ElseIf lErr = 0 Then
                '処理なし
            Else
                Exit Try
            End If

            '得意先マスタ
            lErr = Update_M32_TOKSK_SimegoOnly(PI_HdStruct.SEQSK_CD, _
                                                PI_HdStruct.SIME_YMD, _
                                                PI_MntYmd, _
                                                PO_ErrMsg)
            ' The flag uses the edited SEQSK_CD and SIME_YMD in PI_HdStruct.
            If lErr <> 0 Then
                Exit Try
            End If

            '入金データヘッダ
            lErr = Update_D71_NYUKN_HD(PI_HdStruct, _
                                        PI_MntYmd, _
                                        PO_ErrMsg)
            ' The header's TOTAL_KIN and LINE_CNT come from the in-memory body list, including
            ' lines whose Add/Upd/Del are applied just below.
            If lErr <> 0 Then
                Exit Try
            End If

            '得意先売上入金累計
            lErr = Delete_R11_URINYUKN(PI_HdStruct.KAISYA_CD, _
                                        PI_HdStruct.DATA_NO, _
                                        PO_ErrMsg)
            ' The old totals for this DATA_NO are removed before the bodies change. The inserts
            ' after the body loop rebuild them from the final body rows, so the totals never mix
            ' old and new lines.
            If lErr <> 0 Then
                Exit Try
            End If

            '得意先請求累計
            lErr = Delete_R12_SEIQ(PI_HdStruct.KAISYA_CD, _
                                    PI_HdStruct.DATA_NO, _
                                    PO_ErrMsg)
            ' The billing totals are cleared for the same reason.
            If lErr <> 0 Then
                Exit Try
            End If

            '得意先売上入金前受累計
            lErr = Delete_R14_URINYUKNMAE(PI_HdStruct.KAISYA_CD, _
                                        PI_HdStruct.DATA_NO, _
                                        PO_ErrMsg)
            ' All three total tables are now free of this slip's rows until the rebuild below.
            If lErr <> 0 Then
                Exit Try
            End If


            '入金データボディ
            For lp As Integer = 0 To PI_HdStruct.Bd.Count - 1
                ' Bodies read from the database carry Skip unless the caller re-marked them, so
                ' unchanged lines cost no SQL.
                Select Case PI_HdStruct.Bd(lp).KousinSiji
                    Case enmKouSiji.Add
                        ' New lines need a MEI_SEQ not already used in this slip. Max_MEI_SEQ from
                        ' the read holds the highest existing one.
                        lErr = Insert_D72_NYUKN_BD(PI_HdStruct.KAISYA_CD, _
                                                    PI_HdStruct.DATA_NO, _
                                                    PI_HdStruct.Bd(lp), _
                                                    PI_MntYmd, _
                                                    PO_ErrMsg)
                        If lErr <> 0 Then
                            Exit Try
                        End If

                    ' An updated line is found by DATA_NO and MEI_SEQ.
                    Case enmKouSiji.Upd
                        ' The body's own CNTER isn't compared. Only the header and customer
                        ' counters were checked above.
                        lErr = Update_D72_NYUKN_BD(PI_HdStruct.KAISYA_CD, _
                                                    PI_HdStruct.DATA_NO, _
                                                    PI_HdStruct.Bd(lp), _
                                                    PI_MntYmd, _
                                                    PO_ErrMsg)
                        If lErr <> 0 Then
                            Exit Try
                        End If

                    ' A deleted line is removed by its MEI_SEQ.
                    Case enmKouSiji.Del
                        ' Passing MEI_SEQ limits the delete to one line; the default -1 would
                        ' remove every body of the slip.
                        lErr = Delete_D72_NYUKN_BD(PI_HdStruct.KAISYA_CD, _
                                                    PI_HdStruct.DATA_NO, _
                                                    PO_ErrMsg, _
                                                    PI_HdStruct.Bd(lp).MEI_SEQ)
                        If lErr <> 0 Then
                            Exit Try
                        End If

                End Select
            Next

            '得意先売上入金累計
            lErr = Insert_R11_URINYUKN(PI_HdStruct.KAISYA_CD, _
                                        PI_HdStruct.DATA_NO, _
                                        PI_MntYmd, _
                                        PO_ErrMsg)
            ' The totals are rebuilt from the bodies as they now stand in D72, not from the
            ' in-memory list.
            If lErr <> 0 Then
                Exit Try
            End If

            '得意先請求累計
            lErr = Insert_R12_SEIQ(PI_HdStruct.KAISYA_CD, _
                                    PI_HdStruct.DATA_NO, _
                                    PI_MntYmd, _
                                    PO_ErrMsg)
            If lErr <> 0 Then
                Exit Try
            End If

            '得意先売上入金前受累計
            lErr = Insert_R14_URINYUKNMAE(PI_HdStruct.KAISYA_CD, _
                                    PI_HdStruct.DATA_NO, _
                                    PI_MntYmd, _
                                    PO_ErrMsg)
            If lErr <> 0 Then
                Exit Try
            End If


            '履歴
            If gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then

                '入金履歴データヘッダ
                lErr = Insert_DR71_NYUKN_HD_LOG(PI_HdStruct.KAISYA_CD, _
                                                PI_HdStruct.DATA_NO, _
                                                FKDef.genmLogKbn.Update, _
                                                PI_MntYmd, _
                                                PO_ErrMsg)
                ' Update logs record the slip after the edit, since the copy reads the rows just
                ' written.
                If lErr <> 0 Then
                    Exit Try
                End If

                '入金履歴データボディ
                lErr = Insert_DR72_NYUKN_BD_LOG_All(PI_HdStruct.KAISYA_CD, _
                                                    PI_HdStruct.DATA_NO, _
                                                    FKDef.genmLogKbn.Update, _
                                                    PI_MntYmd, _
                                                    PO_ErrMsg)
                ' The body log copies every current line, not only the changed ones.
                If lErr <> 0 Then
                    Exit Try
                End If

            End If


            ' Commit's result isn't checked. blnCommit is cleared so Finally won't roll back.
            If PI_CanCommit = True Then
                m_Com01.Commit()
                blnCommit = False
            End If

            ' Set after the commit, so a commit exception still returns -255.
            UpdateOneDenpyo = 0

        Catch ex As Exception
            Dim MyMethodBase As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                MyMethodBase.GetMethod.ReflectedType.ToString() & vbCrLf & _
                MyMethodBase.GetMethod.Name
        Finally

            If PI_CanCommit = True Then
                If blnCommit = True Then
                    m_Com01.RollBack()
                    blnCommit = False
                End If
            End If

        End Try

    End Function

    ''' <summary>
    ''' Removes a slip and, recursively, its child slips: those whose FURI_OYA_DATA_NO is this
    ''' DATA_NO. History is copied first, while the rows still exist. Then the header, all bodies,
    ''' this slip's R11/R12/R14 rows and every D16_URI_KESI row of this payment are deleted.
    ''' Children are deleted inside the same transaction with PI_CanCommit False. Returns 0,
    ''' -100/-150 from the locks, or -255.
    ''' </summary>
    Public Function DeleteOneDenpyo(ByRef PI_HdStruct As gtypNykHd, _
                                    ByVal PI_MntYmd As String, _
                                    ByVal PI_CanCommit As Boolean, _
                                    ByRef PO_ErrMsg As String) As Integer

        DeleteOneDenpyo = -255

        Dim lErr As Integer

        Dim blnCommit As Boolean = False

        Try

            PO_ErrMsg = ""

            ' The date range check applies to deletes too, so a slip dated outside the window
            ' can't be removed.
            If Trim(gunyINP_MIN_YMD) <> "" Then
                If gunyINP_MIN_YMD > PI_HdStruct.DEN_YMD Then
                    PO_ErrMsg = "伝票日付には、" & _
                                "入力可能年月日自(" & Com06.ToYMDFormat(gunyINP_MIN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & _
                                ")以降の日付のみ指定可能です。"
                    Exit Try
                End If
            End If

            If Trim(gunyINP_MAX_YMD) <> "" Then
                If PI_HdStruct.DEN_YMD > gunyINP_MAX_YMD Then
                    PO_ErrMsg = "伝票日付には、" & _
                                "入力可能年月日至(" & Com06.ToYMDFormat(gunyINP_MAX_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & _
                                ")以下の日付のみ指定可能です。"
                    Exit Try
                End If
            End If

            ' Children found below join this transaction, so a failure on any child rolls back the
            ' parent as well.
            If PI_CanCommit = True Then
                If m_Com01.BeginTrans <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                blnCommit = True
            End If


            'M32_TOKSK
            lErr = Lock_M32_TOKSK(PI_HdStruct.KAISYA_CD, _
                                  PI_HdStruct.TOKSK_CD, _
                                  PI_HdStruct.SIME_YMD, _
                                  PO_ErrMsg, _
                                  PI_HdStruct.CNTER_Tok)
            ' A deleted or changed customer row stops the delete before anything is removed.
            If lErr = -150 OrElse lErr = -100 Then
                DeleteOneDenpyo = lErr
                Exit Try
            ElseIf lErr = 0 Then
                '処理なし
            Else
                Exit Try
            End If

            '入金データヘッダ
            lErr = Lock_D71_NYUKN_HD(PI_HdStruct.KAISYA_CD, _
                                        PI_HdStruct.DATA_NO, _
                                        PO_ErrMsg, _
                                        PI_HdStruct.CNTER)
            ' A stale header counter returns -100, so a delete can't act on a slip someone changed
            ' after it was read.
            If lErr = -150 OrElse lErr = -100 Then
                DeleteOneDenpyo = lErr
                Exit Try
            ElseIf lErr = 0 Then
                '処理なし
            Else
                Exit Try
            End If

            '履歴
            If gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then

                '入金履歴データヘッダ
                lErr = Insert_DR71_NYUKN_HD_LOG(PI_HdStruct.KAISYA_CD, _
                                                PI_HdStruct.DATA_NO, _
                                                FKDef.genmLogKbn.Delete, _
                                                PI_MntYmd, _
                                                PO_ErrMsg)
                ' History is copied before any delete because Insert_DR71/DR72 select from the
                ' live D71/D72 rows. After the deletes there would be nothing to copy.
                If lErr <> 0 Then
                    Exit Try
                End If

                '入金履歴データボディ
                lErr = Insert_DR72_NYUKN_BD_LOG_All(PI_HdStruct.KAISYA_CD, _
                                                    PI_HdStruct.DATA_NO, _
                                                    FKDef.genmLogKbn.Delete, _
                                                    PI_MntYmd, _
                                                    PO_ErrMsg)
                ' The body history, logged under Delete, records every line as it was before
                ' removal.
                If lErr <> 0 Then
                    Exit Try
                End If

            End If

            '得意先マスタ
            lErr = Update_M32_TOKSK_SimegoOnly(PI_HdStruct.SEQSK_CD, _
                                                PI_HdStruct.SIME_YMD, _
                                                PI_MntYmd, _
                                                PO_ErrMsg)
            ' The flag uses the slip's SEQSK_CD and SIME_YMD as read.
            If lErr <> 0 Then
                Exit Try
            End If

            '入金データヘッダ
            lErr = Delete_D71_NYUKN_HD(PI_HdStruct.KAISYA_CD, _
                                        PI_HdStruct.DATA_NO, _
                                        PO_ErrMsg)
            ' Deleting the header succeeds even if no row matched, but the header lock above
            ' already confirmed it exists.
            If lErr <> 0 Then
                Exit Try
            End If

            '入金データボディ
            lErr = Delete_D72_NYUKN_BD(PI_HdStruct.KAISYA_CD, _
                                        PI_HdStruct.DATA_NO, _
                                        PO_ErrMsg)
            ' Called without MEI_SEQ, so every body row of the slip goes.
            If lErr <> 0 Then
                Exit Try
            End If

            '得意先売上入金累計
            lErr = Delete_R11_URINYUKN(PI_HdStruct.KAISYA_CD, _
                                        PI_HdStruct.DATA_NO, _
                                        PO_ErrMsg)
            ' Only rows with DEN_BNR_CD '6' are removed from R11.
            If lErr <> 0 Then
                Exit Try
            End If

            '得意先請求累計
            lErr = Delete_R12_SEIQ(PI_HdStruct.KAISYA_CD, _
                                    PI_HdStruct.DATA_NO, _
                                    PO_ErrMsg)
            If lErr <> 0 Then
                Exit Try
            End If

            '得意先売上入金前受累計
            lErr = Delete_R14_URINYUKNMAE(PI_HdStruct.KAISYA_CD, _
                                        PI_HdStruct.DATA_NO, _
                                        PO_ErrMsg)
            If lErr <> 0 Then
                Exit Try
            End If

            '売上消込データ
            lErr = Delete_D16_URI_KESI(PI_HdStruct.KAISYA_CD, _
                                        PI_HdStruct.DATA_NO, _
                                        PO_ErrMsg)
            ' The three-argument Delete_D16_URI_KESI overload is used, which removes every
            ' allocation row whose NYUKN_DATA_NO is this slip.
            If lErr <> 0 Then
                Exit Try
            End If

            '親伝票だった場合、子伝票も削除
            m_Joken.Initialize()
            ' m_Joken was just reset and is now keyed on this DATA_NO only, so GetDenpyoLst
            ' returns exactly the direct children. The shared field keeps this condition after the
            ' method returns.
            m_Joken.FuriOyaDataNo = PI_HdStruct.DATA_NO
            ' A new local list for each level, so each recursion level has its own list of
            ' children.
            Dim wkDataLst As New List(Of gtypNykHd)
            ' A header-only read is enough. Each child's own DeleteOneDenpyo deletes its bodies by
            ' DATA_NO and looks up its own children.
            lErr = Me.GetDenpyoLst(wkDataLst, PO_ErrMsg, True)
            ' Only negative codes stop here. 15 (no children) is positive and leaves wkDataLst
            ' empty, so the loop does nothing.
            If lErr < 0 Then
                '子伝票の読み込みエラー
                Exit Try
            End If
            ' Iterates the list fetched above. Nested calls overwrite m_Joken but not wkDataLst,
            ' so that doesn't affect this loop.
            For lp As Integer = 0 To wkDataLst.Count - 1
                ' Each child goes through the full delete, including its locks, history and its
                ' own children. Its CNTER and CNTER_Tok come from the fresh read, so the counter
                ' checks compare against current values.
                lErr = Me.DeleteOneDenpyo(wkDataLst(lp), PI_MntYmd, False, PO_ErrMsg)
                If lErr <> 0 Then
                    Exit Try
                End If
            Next

            ' Only the outermost call, the one with PI_CanCommit True, commits; recursive calls
            ' pass False.
            If PI_CanCommit = True Then
                m_Com01.Commit()
                blnCommit = False
            End If

            DeleteOneDenpyo = 0

        Catch ex As Exception
            Dim MyMethodBase As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                MyMethodBase.GetMethod.ReflectedType.ToString() & vbCrLf & _
                MyMethodBase.GetMethod.Name
        Finally

            If PI_CanCommit = True Then
                If blnCommit = True Then
                    m_Com01.RollBack()
                    blnCommit = False
                End If
            End If

        End Try

    End Function

    ''' <summary>
    ''' Reads the customer row WITH (UPDLOCK), so inside an open transaction other transactions
    ''' asking for the same lock wait until it ends. Two checks follow: CNTER must still equal
    ''' PI_OldCnter (skipped when -1), and, unless SIME_TYPE is Tudo, billing must not be confirmed
    ''' on or after PI_DenSimeYmd. Returns 0, -100 counter changed, -150 row gone, -200 billing
    ''' confirmed, or -255 for lock failure and other errors.
    ''' </summary>
    Public Function Lock_M32_TOKSK(ByVal PI_KaisyaCd As String, _
                                    ByVal PI_TokskCd As String, _
                                    ByVal PI_DenSimeYmd As String, _
                                    ByRef PO_ErrMsg As String, _
                                    Optional ByVal PI_OldCnter As Integer = -1) As Integer

        ' LockErr and the Case Else path exit with this default.
        Lock_M32_TOKSK = -255

        Dim lErr As Com01Def.Com01Err
        Dim sb As New System.Text.StringBuilder(1024)
        Dim DsIn As DataSet = Nothing

        Try

            PO_ErrMsg = ""

            sb.Length = 0
            ' Only the columns the checks need are fetched; TOKSK_RM is used in the error text.
            sb.AppendLine("SELECT CNTER, SIME_TYPE, TOKSK_RM, SEIQ_KAKUTEI_YMD FROM M32_TOKSK WITH (UPDLOCK) ")
            sb.AppendLine("WHERE ")
            ' Quote doubling keeps a code containing a single quote inside the literal.
            sb.AppendLine(" TOKSK_CD = '" & Replace(PI_TokskCd, "'", "''") & "' AND ")
            sb.AppendLine(" KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")

            DsIn = New DataSet
            ' ExecuteAdapter reports a lock conflict as LockErr and an empty result as Inv. The
            ' Select below maps each case to a code.
            lErr = m_Com01.ExecuteAdapter(sb.ToString, DsIn, "")
            Select Case lErr

                ' LockErr leaves the result at -255, so callers treat a lock conflict as a general
                ' failure rather than -100/-150.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新できません。" & vbCrLf & _
                        "(得意先マスタ　得意先コード[" & PI_TokskCd & "])"
                    Exit Try

                Case Com01Def.Com01Err.Ok

                    ' -1 is the optional default and also the value read slips carry when the
                    ' customer row was missing, so the comparison is skipped then.
                    If PI_OldCnter <> -1 Then
                        ' The code treats Ok as having a row, since the empty result arrives as
                        ' Inv, so Rows(0) is read directly.
                        If CInt(DsIn.Tables(0).Rows(0)("CNTER")) <> PI_OldCnter Then
                            Lock_M32_TOKSK = -100
                            PO_ErrMsg = "対象の得意先マスタに対して、他処理から更新処理が行われています。" & vbCrLf & _
                                "(得意先マスタ　得意先コード[" & PI_TokskCd & "])"
                            Exit Try
                        End If
                    End If

                    '締め後しか変更できない入金日ではないかチェック
                    Dim wkDr As DataRow = DsIn.Tables(0).Rows(0)

                    ' Customers with SIME_TYPE Tudo skip the confirmed-billing check entirely.
                    If CInt(wkDr("SIME_TYPE")) = FKDef.genmSimeType.Tudo Then
                        '先払いは毎回可能
                    Else

                        Dim strSeiqYmd As String '請求確定年月日
                        Dim strDenSimeYmd As String '締日

                        ' Both dates go through Com06_99toDD before being compared as strings.
                        strSeiqYmd = Com06_99toDD(CStr(wkDr("SEIQ_KAKUTEI_YMD")).Trim)
                        strDenSimeYmd = Com06_99toDD(PI_DenSimeYmd)

                        ' Allowed when nothing is confirmed yet or the confirmed date is strictly
                        ' before the slip's closing date. A confirmed date equal to the closing
                        ' date blocks the write.
                        If strSeiqYmd = "" OrElse strSeiqYmd < strDenSimeYmd Then
                            '請求未確定
                        Else
                            ' -200 is returned only from here. The three writers in this class
                            ' turn it into -255.
                            Lock_M32_TOKSK = -200
                            PO_ErrMsg = CStr(wkDr("TOKSK_RM")).Trim & " [" & PI_TokskCd & "]　は " & _
                                        Com06_DayFmt(strSeiqYmd) & " で請求確定済みです。" & vbCrLf & _
                                        "請求締切日が " & Com06_DayFmt(strDenSimeYmd) & " の伝票は登録できません"
                            Exit Try
                        End If

                    End If

                Case Com01Def.Com01Err.Inv
                    ' Inv means no row matched, so the customer no longer exists.
                    Lock_M32_TOKSK = -150     '他で削除されました
                    PO_ErrMsg = "対象の得意先マスタは既に削除されています。" & vbCrLf & _
                        "(得意先マスタ　得意先コード[" & PI_TokskCd & "])"
                    Exit Try
                ' Any other code from ExecuteAdapter is reported as a lock failure with -255.
                Case Else
                    PO_ErrMsg = "対象の得意先マスタのロックに失敗しました。" & vbCrLf & _
                        "(得意先マスタ　得意先コード[" & PI_TokskCd & "])"
                    Exit Try
            End Select

            ' Reached only when the counter and billing checks both passed.
            Lock_M32_TOKSK = 0

        Catch ex As Exception
            Dim MyMethodBase As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                MyMethodBase.GetMethod.ReflectedType.ToString() & vbCrLf & _
                MyMethodBase.GetMethod.Name
        Finally

            Try
                If Not DsIn Is Nothing Then DsIn.Dispose()
                DsIn = Nothing
            Catch ex As Exception
            End Try

        End Try

    End Function

    ''' <summary>
    ''' The same pattern for the header row: UPDLOCK read, optional CNTER comparison with
    ''' PI_OldCnter (-1 skips it), -100 on mismatch, -150 when the row is gone, and -255 on lock
    ''' failure or errors. No billing check is made here.
    ''' </summary>
    Public Function Lock_D71_NYUKN_HD(ByVal PI_KaisyaCd As String, _
                                        ByVal PI_DataNo As Integer, _
                                        ByRef PO_ErrMsg As String, _
                                        Optional ByVal PI_OldCnter As Integer = -1) As Integer

        Lock_D71_NYUKN_HD = -255

        Dim lErr As Com01Def.Com01Err
        Dim sb As New System.Text.StringBuilder(1024)
        Dim DsIn As DataSet = Nothing

        Try

            PO_ErrMsg = ""

            sb.Length = 0
            ' Only CNTER is needed. The lock itself is the main effect.
            sb.AppendLine("SELECT CNTER FROM D71_NYUKN_HD WITH (UPDLOCK) ")
            sb.AppendLine("WHERE ")
            ' DATA_NO is numeric, so it is concatenated unquoted.
            sb.AppendLine(" DATA_NO = " & PI_DataNo & " AND ")
            sb.AppendLine(" KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")

            DsIn = New DataSet
            lErr = m_Com01.ExecuteAdapter(sb.ToString, DsIn, "")
            Select Case lErr

                ' LockErr keeps -255.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新できません。" & vbCrLf & _
                        "(入金データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Try

                Case Com01Def.Com01Err.Ok

                    If PI_OldCnter <> -1 Then
                        ' Update_D71_NYUKN_HD increments CNTER on every write, so a mismatch means
                        ' the header was written after the caller read it.
                        If CInt(DsIn.Tables(0).Rows(0)("CNTER")) <> PI_OldCnter Then
                            Lock_D71_NYUKN_HD = -100
                            PO_ErrMsg = "対象の入金データに対して、他処理から更新処理が行われています。" & vbCrLf & _
                                "(入金データヘッダ　データNo[" & PI_DataNo & "])"
                            Exit Try
                        End If
                    End If

                Case Com01Def.Com01Err.Inv
                    ' Inv means no header row matched.
                    Lock_D71_NYUKN_HD = -150     '他で削除されました
                    PO_ErrMsg = "対象の入金データは既に削除されています。" & vbCrLf & _
                        "(入金データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Try
                Case Else
                    PO_ErrMsg = "対象の入金データのロックに失敗しました。" & vbCrLf & _
                        "(入金データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Try
            End Select

            ' Reached for Ok with a matching counter or with the check skipped.
            Lock_D71_NYUKN_HD = 0

        Catch ex As Exception
            Dim MyMethodBase As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                MyMethodBase.GetMethod.ReflectedType.ToString() & vbCrLf & _
                MyMethodBase.GetMethod.Name
        Finally

            Try
                If Not DsIn Is Nothing Then DsIn.Dispose()
                DsIn = Nothing
            Catch ex As Exception
            End Try

        End Try

    End Function

    ''' <summary>
    ''' Inserts one header row from PI_HdStruct with CNTER 0 and all three timestamps set to
    ''' PI_MntYmd. TOTAL_KIN and LINE_CNT are recomputed from the body list rather than taken from
    ''' PI_HdStruct.TOTAL_KIN. Returns 0 or -255; a duplicate key is reported through PrKeyErr.
    ''' </summary>
    Public Function Insert_D71_NYUKN_HD(ByRef PI_HdStruct As gtypNykHd, _
                                        ByVal PI_MntYmd As String, _
                                        ByRef PO_ErrMsg As String) As Integer

        Insert_D71_NYUKN_HD = -255

        Dim lErr As Com01Def.Com01Err
        Dim sb As New System.Text.StringBuilder(1024)

        Try

            PO_ErrMsg = ""

            '** INSERT **
            sb.Length = 0
            ' The column list and the VALUES list must stay in the same order; they are matched by
            ' position.
            sb.AppendLine("INSERT INTO D71_NYUKN_HD (")
            sb.AppendLine(" KAISYA_CD, ")
            sb.AppendLine(" DATA_NO, ")
            sb.AppendLine(" SETL_YMD, ")
            sb.AppendLine(" MON_SIMYMD, ")
            sb.AppendLine(" DEN_YMD, ")
            sb.AppendLine(" DEN_NO, ")
            sb.AppendLine(" FURI_OYA_DATA_NO, ")
            sb.AppendLine(" SEQSK_CD, ")
            sb.AppendLine(" TOKSK_CD, ")
            sb.AppendLine(" TAN_CD, ")
            sb.AppendLine(" BUKA_CD, ")
            sb.AppendLine(" JIGYOU_CD, ")
            sb.AppendLine(" SIME_YMD, ")
            sb.AppendLine(" NYUDEN_SYU_FL, ")
            sb.AppendLine(" SIME_TYPE, ")
            sb.AppendLine(" TEKI_CD, ")
            sb.AppendLine(" TEKI_NM1, ")
            sb.AppendLine(" TEKI_NM2, ")
            sb.AppendLine(" CHECK_FL, ")
            sb.AppendLine(" DENH_FL, ")
            sb.AppendLine(" TENSO_FL, ")
            sb.AppendLine(" SEIQ_FL, ")
            sb.AppendLine(" IMPORT_FL, ")
            sb.AppendLine(" TOTAL_KIN, ")
            ' LINE_CNT has no field in the struct. It exists only as the count computed below.
            sb.AppendLine(" LINE_CNT, ")
            sb.AppendLine(" MNT_PG_ID, ")
            sb.AppendLine(" MNT_PC_NM, ")
            sb.AppendLine(" TRK_YMD, ")
            sb.AppendLine(" MNT_YMD, ")
            sb.AppendLine(" CHG_YMD, ")
            sb.AppendLine(" INPMAN, ")
            sb.AppendLine(" CNTER ")
            sb.AppendLine(") VALUES (")
            ' String values are quoted with single quotes doubled. Free-text names use N''
            ' literals so their characters are sent as Unicode.
            sb.AppendLine(" '" & Replace(PI_HdStruct.KAISYA_CD, "'", "''") & "', ")
            ' Numbers are concatenated directly, unquoted.
            sb.AppendLine(" " & PI_HdStruct.DATA_NO & ", ")
            sb.AppendLine(" '" & Replace(PI_HdStruct.SETL_YMD, "'", "''") & "', ")          '決済年月日
            sb.AppendLine(" '" & Replace(PI_HdStruct.MON_SIMYMD, "'", "''") & "', ")
            sb.AppendLine(" '" & Replace(PI_HdStruct.DEN_YMD, "'", "''") & "', ")
            ' DEN_NO is either the caller's value or the one assigned by numbering in
            ' InsertOneDenpyo.
            sb.AppendLine(" " & PI_HdStruct.DEN_NO & ", ")
            sb.AppendLine(" " & PI_HdStruct.FURI_OYA_DATA_NO & ", ")

            sb.AppendLine(" '" & Replace(PI_HdStruct.SEQSK_CD, "'", "''") & "', ")
            sb.AppendLine(" '" & Replace(PI_HdStruct.TOKSK_CD, "'", "''") & "', ")
            sb.AppendLine(" '" & Replace(PI_HdStruct.TAN_CD, "'", "''") & "', ")
            sb.AppendLine(" '" & Replace(PI_HdStruct.BUKA_CD, "'", "''") & "', ")
            sb.AppendLine(" '" & Replace(PI_HdStruct.JIGYOU_CD, "'", "''") & "', ")
            sb.AppendLine(" '" & Replace(PI_HdStruct.SIME_YMD, "'", "''") & "', ")
            sb.AppendLine(" " & PI_HdStruct.NYUDEN_SYU_FL & ", ")
            sb.AppendLine(" " & PI_HdStruct.SIME_TYPE & ", ")
            sb.AppendLine(" '" & Replace(PI_HdStruct.TEKI_CD, "'", "''") & "', ")
            ' Descriptions use the N prefix; code columns use plain literals.
            sb.AppendLine(" N'" & Replace(PI_HdStruct.TEKI_NM1, "'", "''") & "', ")
            sb.AppendLine(" N'" & Replace(PI_HdStruct.TEKI_NM2, "'", "''") & "', ")
            sb.AppendLine(" " & PI_HdStruct.CHECK_FL & ", ")
            sb.AppendLine(" " & PI_HdStruct.DENH_FL & ", ")
            sb.AppendLine(" " & PI_HdStruct.TENSO_FL & ", ")
            sb.AppendLine(" " & PI_HdStruct.SEIQ_FL & ", ")
            sb.AppendLine(" " & PI_HdStruct.IMPORT_FL & ", ")

            'データボディ の件数
            Dim wkCnt As Integer = 0
            ' Nothing for a Decimal is 0, so the sum starts at zero.
            Dim wkKin As Decimal = Nothing
            For lp As Integer = 0 To PI_HdStruct.Bd.Count - 1
                ' Counts and sums bodies that are marked neither Del nor DelChk. For example, KIN
                ' 1000 (Add), 500 (Del) and 300 (Add with DelChk True) give TOTAL_KIN 1000 and
                ' LINE_CNT 1.
                If PI_HdStruct.Bd(lp).KousinSiji <> enmKouSiji.Del Then
                    ' DelChk excludes a line even when its KousinSiji isn't Del.
                    If PI_HdStruct.Bd(lp).DelChk = False Then
                        wkKin += PI_HdStruct.Bd(lp).KIN
                    End If
                    If PI_HdStruct.Bd(lp).DelChk = False Then
                        wkCnt += 1
                    End If
                End If
            Next
            ' These computed values, not the struct's TOTAL_KIN, go into the row.
            sb.AppendLine(" " & wkKin & ", ")
            sb.AppendLine(" " & wkCnt & ", ")

            ' MNT_PG_ID is written as the same fixed literal used by every write in this class.
            sb.AppendLine(" 'D73', ")
            sb.AppendLine(" N'" & gstrTanmatuName & "', ")    'マシン名
            ' PI_MntYmd is placed inside quotes as given, so callers must pass text the database
            ' accepts for these timestamp columns.
            sb.AppendLine(" '" & PI_MntYmd & "', ")           'タイムスタンプ（登録日）
            sb.AppendLine(" '" & PI_MntYmd & "', ")           'タイムスタンプ（更新日）
            sb.AppendLine(" '" & PI_MntYmd & "', ")           'タイムスタンプ（処理日）
            sb.AppendLine(" '" & Replace(PI_HdStruct.INPMAN, "'", "''") & "', ")
            ' New headers start at CNTER 0; Update_D71_NYUKN_HD increments it.
            sb.AppendLine(" " & 0 & " ")

            sb.AppendLine(") ")

            ' RunSql gets a literal 0 for its count argument, so the affected-row count isn't
            ' examined here.
            lErr = m_Com01.RunSql(sb.ToString, 0)
            Select Case lErr
                ' Raised when a header with the same key already exists, for example when a
                ' DATA_NO is reused.
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf & _
                        "(入金データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、、追加処理ができませんでした。" & vbCrLf & _
                        "(入金データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    'エラーなし
                Case Else
                    PO_ErrMsg = "入金データヘッダの追加に失敗しました。" & vbCrLf & _
                        "(入金データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    Exit Try
            End Select

            Insert_D71_NYUKN_HD = 0

        Catch ex As Exception
            ' Exceptions keep -255. This method has no transaction of its own; the caller's
            ' Finally handles rollback.
            Dim MyMethodBase As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                MyMethodBase.GetMethod.ReflectedType.ToString() & vbCrLf & _
                MyMethodBase.GetMethod.Name
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Overwrites the editable header columns of one DATA_NO/KAISYA_CD row, recomputes TOTAL_KIN
    ''' and LINE_CNT from the body list as Insert_D71_NYUKN_HD does, and increments CNTER.
    ''' KAISYA_CD, DATA_NO, IMPORT_FL and TRK_YMD are not changed. Zero affected rows is an error
    ''' (-255).
    ''' </summary>
    Public Function Update_D71_NYUKN_HD(ByRef PI_HdStruct As gtypNykHd, _
                                        ByVal PI_MntYmd As String, _
                                        ByRef PO_ErrMsg As String) As Integer

        Update_D71_NYUKN_HD = -255

        Dim lErr As Com01Def.Com01Err
        Dim sb As New System.Text.StringBuilder(1024)
        ' Receives the affected-row count from RunSql for the zero-row check below.
        Dim RecCnt As Integer

        Try

            PO_ErrMsg = ""

            sb.Length = 0
            ' The SET list relies on trailing commas. The CNTER line is last and has none.
            sb.AppendLine("UPDATE D71_NYUKN_HD SET ")
            sb.AppendLine(" SETL_YMD = '" & Replace(PI_HdStruct.SETL_YMD, "'", "''") & "', ")
            sb.AppendLine(" MON_SIMYMD = '" & Replace(PI_HdStruct.MON_SIMYMD, "'", "''") & "', ")
            sb.AppendLine(" DEN_YMD = '" & Replace(PI_HdStruct.DEN_YMD, "'", "''") & "', ")
            ' DEN_NO can be changed by an edit, since it is overwritten from the struct.
            sb.AppendLine(" DEN_NO = " & PI_HdStruct.DEN_NO & ", ")
            sb.AppendLine(" FURI_OYA_DATA_NO = " & PI_HdStruct.FURI_OYA_DATA_NO & ", ")
            sb.AppendLine(" SEQSK_CD = '" & Replace(PI_HdStruct.SEQSK_CD, "'", "''") & "', ")
            sb.AppendLine(" TOKSK_CD = '" & Replace(PI_HdStruct.TOKSK_CD, "'", "''") & "', ")
            sb.AppendLine(" TAN_CD = '" & Replace(PI_HdStruct.TAN_CD, "'", "''") & "', ")
            sb.AppendLine(" BUKA_CD = '" & Replace(PI_HdStruct.BUKA_CD, "'", "''") & "', ")
            sb.AppendLine(" JIGYOU_CD = '" & Replace(PI_HdStruct.JIGYOU_CD, "'", "''") & "', ")
            sb.AppendLine(" SIME_YMD = '" & Replace(PI_HdStruct.SIME_YMD, "'", "''") & "', ")
            sb.AppendLine(" NYUDEN_SYU_FL = " & PI_HdStruct.NYUDEN_SYU_FL & ", ")
            sb.AppendLine(" SIME_TYPE = " & PI_HdStruct.SIME_TYPE & ", ")
            sb.AppendLine(" TEKI_CD = '" & Replace(PI_HdStruct.TEKI_CD, "'", "''") & "', ")
            sb.AppendLine(" TEKI_NM1 = N'" & Replace(PI_HdStruct.TEKI_NM1, "'", "''") & "', ")
            sb.AppendLine(" TEKI_NM2 = N'" & Replace(PI_HdStruct.TEKI_NM2, "'", "''") & "', ")
            sb.AppendLine(" CHECK_FL = " & PI_HdStruct.CHECK_FL & ", ")
            sb.AppendLine(" DENH_FL = " & PI_HdStruct.DENH_FL & ", ")
            sb.AppendLine(" TENSO_FL = " & PI_HdStruct.TENSO_FL & ", ")
            sb.AppendLine(" SEIQ_FL = " & PI_HdStruct.SEIQ_FL & ", ")

            'データボディ の件数
            Dim wkCnt As Integer = 0
            ' Same body arithmetic as the insert, so TOTAL_KIN always equals the sum of the lines
            ' that are neither deleted nor DelChk-marked.
            Dim wkKin As Decimal = Nothing
            For lp As Integer = 0 To PI_HdStruct.Bd.Count - 1
                If PI_HdStruct.Bd(lp).KousinSiji <> enmKouSiji.Del Then
                    If PI_HdStruct.Bd(lp).DelChk = False Then
                        wkKin += PI_HdStruct.Bd(lp).KIN
                    End If
                    If PI_HdStruct.Bd(lp).DelChk = False Then
                        wkCnt += 1
                    End If
                End If
            Next
            ' Replaces the stored total with the recomputed one.
            sb.AppendLine(" TOTAL_KIN = " & wkKin & ", ")
            sb.AppendLine(" LINE_CNT = " & wkCnt & ", ")

            sb.AppendLine(" MNT_PG_ID = 'D73', ")
            sb.AppendLine(" MNT_PC_NM = N'" & gstrTanmatuName & "', ")    'マシン名
            ' TRK_YMD is left alone, so the registration time survives edits.
            sb.AppendLine(" MNT_YMD = '" & PI_MntYmd & "', ")           'タイムスタンプ（更新日）
            sb.AppendLine(" CHG_YMD = '" & PI_MntYmd & "', ")           'タイムスタンプ（処理日）
            sb.AppendLine(" INPMAN = '" & Replace(PI_HdStruct.INPMAN, "'", "''") & "', ")
            ' Incrementing in SQL rather than writing the struct's CNTER+1 bases the new value on
            ' the stored one. Lock_D71_NYUKN_HD compares against it on the next write.
            sb.AppendLine(" CNTER = (CNTER + 1) ")

            sb.AppendLine("WHERE ")
            ' The row is identified by DATA_NO and company only; the counter check happened in the
            ' lock step.
            sb.AppendLine(" DATA_NO = " & PI_HdStruct.DATA_NO & " AND ")
            sb.AppendLine(" KAISYA_CD = '" & Replace(PI_HdStruct.KAISYA_CD, "'", "''") & "' ")

            ' RunSql returns the affected-row count in RecCnt.
            lErr = m_Com01.RunSql(sb.ToString, RecCnt)
            Select Case lErr
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、、更新処理ができませんでした。" & vbCrLf & _
                        "(入金データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    ' Ok with no rows means the header vanished between lock and update. It is
                    ' reported as -255, not -150.
                    If RecCnt = 0 Then
                        PO_ErrMsg = "更新データがありませんでした。" & vbCrLf & _
                            "(入金データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                        Exit Try
                    End If

                Case Else
                    PO_ErrMsg = "入金データヘッダの更新に失敗しました。" & vbCrLf & _
                        "(入金データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    Exit Try
            End Select

            Update_D71_NYUKN_HD = 0

        Catch ex As Exception
            Dim MyMethodBase As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                MyMethodBase.GetMethod.ReflectedType.ToString() & vbCrLf & _
                MyMethodBase.GetMethod.Name
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Deletes the header row. Deleting nothing still returns 0.
    ''' </summary>
    Public Function Delete_D71_NYUKN_HD(ByVal PI_KaisyaCd As String, _
                                        ByVal PI_DataNo As Integer, _
                                        ByRef PO_ErrMsg As String) As Integer

        Delete_D71_NYUKN_HD = -255

        Dim lErr As Com01Def.Com01Err
        Dim sb As New System.Text.StringBuilder(1024)

        Try

            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("DELETE FROM D71_NYUKN_HD ")
            sb.AppendLine("WHERE ")
            ' The row is identified by DATA_NO and company code.
            sb.AppendLine(" DATA_NO = " & PI_DataNo & " AND ")
            sb.AppendLine(" KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")

            ' The row count isn't examined, so a missing header isn't an error here.
            lErr = m_Com01.RunSql(sb.ToString, 0)
            Select Case lErr
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、、更新処理ができませんでした。" & vbCrLf & _
                        "(入金データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Try
                ' Both "deleted" and "nothing to delete" end as success.
                Case Com01Def.Com01Err.Ok
                    '処理なしでOK

                Case Else
                    PO_ErrMsg = "入金データヘッダの更新に失敗しました。" & vbCrLf & _
                        "(入金データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Try
            End Select

            Delete_D71_NYUKN_HD = 0

        Catch ex As Exception
            Dim MyMethodBase As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                MyMethodBase.GetMethod.ReflectedType.ToString() & vbCrLf & _
                MyMethodBase.GetMethod.Name
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Inserts one body row under PI_DataNo with the caller's MEI_SEQ, CNTER 0 and all timestamps
    ''' set to PI_MntYmd. A key collision is reported as PrKeyErr and returns -255.
    ''' </summary>
    Public Function Insert_D72_NYUKN_BD(ByVal PI_KaisyaCd As String, _
                                        ByVal PI_DataNo As Integer, _
                                        ByRef PI_BdStruct As gtypNykBd, _
                                        ByVal PI_MntYmd As String, _
                                        ByRef PO_ErrMsg As String) As Integer


        Insert_D72_NYUKN_BD = -255

        Dim lErr As Com01Def.Com01Err
        Dim sb As New System.Text.StringBuilder(1024)

        Try

            PO_ErrMsg = ""

            '** INSERT **
            sb.Length = 0
            sb.AppendLine("INSERT INTO D72_NYUKN_BD (")
            sb.AppendLine(" KAISYA_CD, ")
            sb.AppendLine(" DATA_NO, ")
            ' MEI_SEQ and LINE_NO are separate columns: MEI_SEQ identifies the line, LINE_NO is
            ' its display order.
            sb.AppendLine(" MEI_SEQ, ")
            sb.AppendLine(" LINE_NO, ")
            sb.AppendLine(" DENKU_CD, ")
            sb.AppendLine(" KIN, ")
            sb.AppendLine(" ZEIOFF, ")
            sb.AppendLine(" ZEI, ")
            sb.AppendLine(" KAZEI_CD, ")
            sb.AppendLine(" ZEIRIT, ")
            sb.AppendLine(" TEG_NO, ")
            sb.AppendLine(" FUR_YMD, ")
            sb.AppendLine(" TEG_YMD, ")
            sb.AppendLine(" KOZA_CD, ")
            sb.AppendLine(" BIKOU, ")
            sb.AppendLine(" SIRSK_CD, ")
            sb.AppendLine(" CHECK_MK, ")
            sb.AppendLine(" MNT_PG_ID, ")
            sb.AppendLine(" MNT_PC_NM, ")
            sb.AppendLine(" TRK_YMD, ")
            sb.AppendLine(" MNT_YMD, ")
            sb.AppendLine(" CHG_YMD, ")
            sb.AppendLine(" INPMAN, ")
            sb.AppendLine(" CNTER ")
            sb.AppendLine(") VALUES (")
            sb.AppendLine(" '" & Replace(PI_KaisyaCd, "'", "''") & "', ")
            sb.AppendLine(" " & PI_DataNo & ", ")
            ' MEI_SEQ comes from the caller; nothing here assigns it.
            sb.AppendLine(" " & PI_BdStruct.MEI_SEQ & ", ")
            sb.AppendLine(" " & PI_BdStruct.LINE_NO & ", ")
            sb.AppendLine(" '" & Replace(PI_BdStruct.DENKU_CD, "'", "''") & "', ")
            sb.AppendLine(" " & PI_BdStruct.KIN & ", ")
            sb.AppendLine(" " & PI_BdStruct.ZEIOFF & ", ")
            sb.AppendLine(" " & PI_BdStruct.ZEI & ", ")
            sb.AppendLine(" '" & Replace(PI_BdStruct.KAZEI_CD, "'", "''") & "', ")
            sb.AppendLine(" " & PI_BdStruct.ZEIRIT & ", ")
            sb.AppendLine(" '" & Replace(PI_BdStruct.TEG_NO, "'", "''") & "', ")
            sb.AppendLine(" '" & Replace(PI_BdStruct.FUR_YMD, "'", "''") & "', ")
            sb.AppendLine(" '" & Replace(PI_BdStruct.TEG_YMD, "'", "''") & "', ")
            sb.AppendLine(" '" & Replace(PI_BdStruct.KOZA_CD, "'", "''") & "', ")
            ' The remark column is free text, so it uses an N'' literal.
            sb.AppendLine(" N'" & Replace(PI_BdStruct.BIKOU, "'", "''") & "', ")
            sb.AppendLine(" '" & Replace(PI_BdStruct.SIRSK_CD, "'", "''") & "', ")
            sb.AppendLine(" " & PI_BdStruct.CHECK_MK & ", ")
            sb.AppendLine(" 'D73', ")
            sb.AppendLine(" N'" & gstrTanmatuName & "', ")    'マシン名
            sb.AppendLine(" '" & PI_MntYmd & "', ")           'タイムスタンプ（登録日）
            sb.AppendLine(" '" & PI_MntYmd & "', ")           'タイムスタンプ（更新日）
            sb.AppendLine(" '" & PI_MntYmd & "', ")           'タイムスタンプ（処理日）
            sb.AppendLine(" '" & Replace(PI_BdStruct.INPMAN, "'", "''") & "', ")
            ' New body rows start at CNTER 0.
            sb.AppendLine(" " & 0 & " ")

            sb.AppendLine(") ")

            lErr = m_Com01.RunSql(sb.ToString, 0)
            Select Case lErr
                ' Key collision, typically a MEI_SEQ already used in this slip.
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf & _
                        "(入金データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、、追加処理ができませんでした。" & vbCrLf & _
                        "(入金データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    'エラーなし
                Case Else
                    PO_ErrMsg = "入金データボディの追加に失敗しました。" & vbCrLf & _
                        "(入金データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Try
            End Select

            Insert_D72_NYUKN_BD = 0

        Catch ex As Exception
            Dim MyMethodBase As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                MyMethodBase.GetMethod.ReflectedType.ToString() & vbCrLf & _
                MyMethodBase.GetMethod.Name
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Rewrites one body line identified by DATA_NO, MEI_SEQ and KAISYA_CD and increments its
    ''' CNTER; MEI_SEQ itself isn't changed. Body counters aren't compared here; UpdateOneDenpyo
    ''' checks only the header and customer counters before calling this.
    ''' </summary>
    Public Function Update_D72_NYUKN_BD(ByVal PI_KaisyaCd As String, _
                                        ByVal PI_DataNo As Integer, _
                                        ByRef PI_BdStruct As gtypNykBd, _
                                        ByVal PI_MntYmd As String, _
                                        ByRef PO_ErrMsg As String) As Integer

        Update_D72_NYUKN_BD = -255

        Dim lErr As Com01Def.Com01Err
        Dim sb As New System.Text.StringBuilder(1024)
        ' Holds RunSql's affected-row count for the check below.
        Dim RecCnt As Integer

        Try

            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("UPDATE D72_NYUKN_BD SET ")

            ' LINE_NO can change, so lines can be reordered without changing their MEI_SEQ.
            sb.AppendLine(" LINE_NO = " & PI_BdStruct.LINE_NO & ", ")
            sb.AppendLine(" DENKU_CD = '" & Replace(PI_BdStruct.DENKU_CD, "'", "''") & "', ")
            sb.AppendLine(" KIN = " & PI_BdStruct.KIN & ", ")
            sb.AppendLine(" ZEIOFF = " & PI_BdStruct.ZEIOFF & ", ")
            sb.AppendLine(" ZEI = " & PI_BdStruct.ZEI & ", ")
            sb.AppendLine(" KAZEI_CD = '" & Replace(PI_BdStruct.KAZEI_CD, "'", "''") & "', ")
            sb.AppendLine(" ZEIRIT = " & PI_BdStruct.ZEIRIT & ", ")
            sb.AppendLine(" TEG_NO = '" & Replace(PI_BdStruct.TEG_NO, "'", "''") & "', ")
            sb.AppendLine(" FUR_YMD = '" & Replace(PI_BdStruct.FUR_YMD, "'", "''") & "', ")
            sb.AppendLine(" TEG_YMD = '" & Replace(PI_BdStruct.TEG_YMD, "'", "''") & "', ")
            sb.AppendLine(" KOZA_CD = '" & Replace(PI_BdStruct.KOZA_CD, "'", "''") & "', ")
            sb.AppendLine(" BIKOU = N'" & Replace(PI_BdStruct.BIKOU, "'", "''") & "', ")
            sb.AppendLine(" SIRSK_CD = '" & Replace(PI_BdStruct.SIRSK_CD, "'", "''") & "', ")
            sb.AppendLine(" CHECK_MK = " & PI_BdStruct.CHECK_MK & ", ")
            sb.AppendLine(" MNT_PG_ID = 'D73', ")
            sb.AppendLine(" MNT_PC_NM = N'" & gstrTanmatuName & "', ")    'マシン名
            sb.AppendLine(" MNT_YMD = '" & PI_MntYmd & "', ")           'タイムスタンプ（更新日）
            sb.AppendLine(" CHG_YMD = '" & PI_MntYmd & "', ")           'タイムスタンプ（処理日）
            sb.AppendLine(" INPMAN = '" & Replace(PI_BdStruct.INPMAN, "'", "''") & "', ")
            sb.AppendLine(" CNTER = (CNTER + 1) ")

            sb.AppendLine("WHERE ")
            sb.AppendLine(" DATA_NO = " & PI_DataNo & " AND ")
            ' MEI_SEQ in the WHERE clause limits the update to one line.
            sb.AppendLine(" MEI_SEQ = " & PI_BdStruct.MEI_SEQ & " AND ")
            sb.AppendLine(" KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")

            ' Zero rows counts as an error here, unlike the delete methods.
            lErr = m_Com01.RunSql(sb.ToString, RecCnt)
            Select Case lErr
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、、更新処理ができませんでした。" & vbCrLf & _
                        "(入金データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    ' No matching line returns -255 with a message, not -150.
                    If RecCnt = 0 Then
                        PO_ErrMsg = "更新データがありませんでした。" & vbCrLf & _
                            "(入金データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                        Exit Try
                    End If

                Case Else
                    PO_ErrMsg = "入金データボディの更新に失敗しました。" & vbCrLf & _
                        "(入金データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Try
            End Select

            Update_D72_NYUKN_BD = 0

        Catch ex As Exception
            Dim MyMethodBase As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                MyMethodBase.GetMethod.ReflectedType.ToString() & vbCrLf & _
                MyMethodBase.GetMethod.Name
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Deletes one line when PI_MeiSeq is given, or every line of the slip when it is left at -1.
    ''' The error text names the line or all lines accordingly. Zero rows deleted still returns 0.
    ''' </summary>
    Public Function Delete_D72_NYUKN_BD(ByVal PI_KaisyaCd As String, _
                                        ByVal PI_DataNo As Integer, _
                                        ByRef PO_ErrMsg As String, _
                                        Optional PI_MeiSeq As Integer = -1) As Integer

        Delete_D72_NYUKN_BD = -255

        Dim lErr As Com01Def.Com01Err
        Dim sb As New System.Text.StringBuilder(1024)

        Try

            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("DELETE FROM D72_NYUKN_BD ")
            sb.AppendLine("WHERE ")
            sb.AppendLine(" DATA_NO = " & PI_DataNo & " AND ")
            ' -1 omits the MEI_SEQ condition, which widens the delete to the whole slip.
            If PI_MeiSeq <> -1 Then
                sb.AppendLine(" MEI_SEQ = " & PI_MeiSeq & " AND ")
            End If

            sb.AppendLine(" KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")

            lErr = m_Com01.RunSql(sb.ToString, 0)
            Select Case lErr
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、、更新処理ができませんでした。"
                    ' The message names the single line or all lines, matching the WHERE clause
                    ' actually used.
                    If PI_MeiSeq <> -1 Then
                        PO_ErrMsg &= vbCrLf & "(入金データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_MeiSeq & "])"
                    Else
                        PO_ErrMsg &= vbCrLf & "(入金データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て])"
                    End If
                    Exit Try
                ' Zero rows removed is success.
                Case Com01Def.Com01Err.Ok
                    '処理なしでOK

                Case Else
                    PO_ErrMsg = "入金データボディの更新に失敗しました。"
                    If PI_MeiSeq <> -1 Then
                        PO_ErrMsg &= vbCrLf & "(入金データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_MeiSeq & "])"
                    Else
                        PO_ErrMsg &= vbCrLf & "(入金データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て])"
                    End If
                    Exit Try
            End Select

            Delete_D72_NYUKN_BD = 0

        Catch ex As Exception
            Dim MyMethodBase As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                MyMethodBase.GetMethod.ReflectedType.ToString() & vbCrLf & _
                MyMethodBase.GetMethod.Name
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Copies the current D71 header row into DR71_NYUKN_HD_LOG with INSERT ... SELECT, so the row
    ''' must still exist when this is called. LOG_FL takes PI_LogKbn, TRK_YMD keeps the original,
    ''' and MNT_YMD and CHG_YMD take PI_MntYmd. For Delete logs, INPMAN becomes the current
    ''' gstrInpMan, and when gunyAKAKUROTENKI_KBN is Ari a TENSO_FL of Sumi is stored as Henko.
    ''' </summary>
    Public Function Insert_DR71_NYUKN_HD_LOG(ByVal PI_KaisyaCd As String, _
                                            ByVal PI_DataNo As Integer, _
                                            ByVal PI_LogKbn As FKDef.genmLogKbn, _
                                            ByVal PI_MntYmd As String, _
                                            ByRef PO_ErrMsg As String) As Integer


        Insert_DR71_NYUKN_HD_LOG = -255

        Dim lErr As Com01Def.Com01Err
        Dim sb As New System.Text.StringBuilder(1024)

        Try

            PO_ErrMsg = ""

            '** INSERT **
            sb.Length = 0
            ' The column list has no SIME_TYPE, so that header value isn't logged.
            sb.AppendLine("INSERT INTO DR71_NYUKN_HD_LOG (")
            sb.AppendLine(" KAISYA_CD, ")
            sb.AppendLine(" DATA_NO, ")
            sb.AppendLine(" SETL_YMD, ")
            sb.AppendLine(" MON_SIMYMD, ")
            sb.AppendLine(" DEN_YMD, ")
            sb.AppendLine(" DEN_NO, ")
            sb.AppendLine(" FURI_OYA_DATA_NO, ")
            sb.AppendLine(" SEQSK_CD, ")
            sb.AppendLine(" TOKSK_CD, ")
            sb.AppendLine(" TAN_CD, ")
            sb.AppendLine(" BUKA_CD, ")
            sb.AppendLine(" JIGYOU_CD, ")
            sb.AppendLine(" SIME_YMD, ")
            sb.AppendLine(" NYUDEN_SYU_FL, ")
            sb.AppendLine(" TEKI_CD, ")
            sb.AppendLine(" TEKI_NM1, ")
            sb.AppendLine(" TEKI_NM2, ")
            sb.AppendLine(" CHECK_FL, ")
            sb.AppendLine(" DENH_FL, ")
            sb.AppendLine(" TENSO_FL, ")
            sb.AppendLine(" SEIQ_FL, ")
            sb.AppendLine(" IMPORT_FL, ")
            sb.AppendLine(" LOG_FL, ")
            sb.AppendLine(" TOTAL_KIN, ")
            sb.AppendLine(" LINE_CNT, ")
            sb.AppendLine(" MNT_PG_ID, ")
            sb.AppendLine(" MNT_PC_NM, ")
            sb.AppendLine(" TRK_YMD, ")
            sb.AppendLine(" MNT_YMD, ")
            sb.AppendLine(" CHG_YMD, ")
            sb.AppendLine(" INPMAN, ")
            sb.AppendLine(" CNTER ")
            sb.AppendLine(") ")

            ' Header values are selected straight from the live row, so the log matches what is
            ' stored at this moment.
            sb.AppendLine("SELECT ")

            'ヘッダ
            sb.AppendLine(" NH.KAISYA_CD, ")
            sb.AppendLine(" NH.DATA_NO, ")
            sb.AppendLine(" NH.SETL_YMD, ")
            sb.AppendLine(" NH.MON_SIMYMD, ")
            sb.AppendLine(" NH.DEN_YMD, ")
            sb.AppendLine(" NH.DEN_NO, ")
            sb.AppendLine(" NH.FURI_OYA_DATA_NO, ")
            sb.AppendLine(" NH.SEQSK_CD, ")
            sb.AppendLine(" NH.TOKSK_CD, ")
            sb.AppendLine(" NH.TAN_CD, ")
            sb.AppendLine(" NH.BUKA_CD, ")
            sb.AppendLine(" NH.JIGYOU_CD, ")
            sb.AppendLine(" NH.SIME_YMD, ")
            sb.AppendLine(" NH.NYUDEN_SYU_FL, ")
            sb.AppendLine(" NH.TEKI_CD, ")
            sb.AppendLine(" NH.TEKI_NM1, ")
            sb.AppendLine(" NH.TEKI_NM2, ")
            sb.AppendLine(" NH.CHECK_FL, ")
            sb.AppendLine(" NH.DENH_FL, ")

            '赤黒伝票区分によらず"赤"ならば"黒"にコンバート(更新と同じ値'2'にセット）
            If PI_LogKbn = FKDef.genmLogKbn.Delete Then
                ' The conversion applies only when the setting is Ari; otherwise TENSO_FL is
                ' copied unchanged.
                If gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                    ' The enum values are written into the SQL as their numbers. The CASE maps the
                    ' stored Sumi number to the Henko number, and other TENSO_FL values pass
                    ' through.
                    sb.AppendLine(" (CASE NH.TENSO_FL ")
                    sb.AppendLine("   WHEN " & FKDef.genmTensoFl.Sumi & " THEN " & FKDef.genmTensoFl.Henko & " ")
                    sb.AppendLine("   ELSE NH.TENSO_FL ")
                    sb.AppendLine("  END) AS TENSO_FL, ")
                Else
                    ' Red/black setting off: TENSO_FL is copied as stored.
                    sb.AppendLine(" NH.TENSO_FL, ")
                End If
            Else
                ' Insert and Update logs always copy TENSO_FL as stored.
                sb.AppendLine(" NH.TENSO_FL, ")
            End If

            sb.AppendLine(" NH.SEIQ_FL, ")
            sb.AppendLine(" NH.IMPORT_FL, ")
            ' LOG_FL is written as the quoted number of PI_LogKbn.
            sb.AppendLine(" '" & PI_LogKbn & "', ")
            sb.AppendLine(" NH.TOTAL_KIN, ")
            sb.AppendLine(" NH.LINE_CNT, ")
            sb.AppendLine(" 'D73', ")
            sb.AppendLine(" N'" & gstrTanmatuName & "', ")    'マシン名
            ' TRK_YMD keeps the original registration time, not the log time.
            sb.AppendLine(" NH.TRK_YMD, ")           'タイムスタンプ（登録日）
            sb.AppendLine(" '" & PI_MntYmd & "', ")           'タイムスタンプ（更新日）
            sb.AppendLine(" '" & PI_MntYmd & "', ")           'タイムスタンプ（処理日）

            ' Delete logs record the operator performing the delete instead of the slip's last
            ' editor.
            If PI_LogKbn = FKDef.genmLogKbn.Delete Then
                sb.AppendLine(" '" & gstrInpMan & "', ")    '[ 入金データの削除で発生した不具合へ対応 ] ログ区分3
            Else
                sb.AppendLine(" NH.INPMAN, ")
            End If

            ' The header's counter is copied as it stands.
            sb.AppendLine(" NH.CNTER ")

            sb.AppendLine("FROM ")

            sb.AppendLine(" D71_NYUKN_HD AS NH ")

            sb.AppendLine("WHERE ")
            ' Exactly one header row matches per DATA_NO and company, so one log row is added per
            ' call.
            sb.AppendLine(" NH.DATA_NO = " & PI_DataNo & " AND ")
            sb.AppendLine(" NH.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")


            lErr = m_Com01.RunSql(sb.ToString, 0)
            Select Case lErr
                ' Raised when a log row with the same key already exists.
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf & _
                        "(入金履歴データヘッダ　データNo[" & PI_DataNo & "]　更新日時[" & PI_MntYmd & "])"
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、、追加処理ができませんでした。" & vbCrLf & _
                        "(入金履歴データヘッダ　データNo[" & PI_DataNo & "]　更新日時[" & PI_MntYmd & "])"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    'エラーなし
                Case Else
                    PO_ErrMsg = "入金履歴データヘッダの追加に失敗しました。" & vbCrLf & _
                        "(入金履歴データヘッダ　データNo[" & PI_DataNo & "]　更新日時[" & PI_MntYmd & "])"
                    Exit Try
            End Select

            Insert_DR71_NYUKN_HD_LOG = 0

        Catch ex As Exception
            Dim MyMethodBase As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                MyMethodBase.GetMethod.ReflectedType.ToString() & vbCrLf & _
                MyMethodBase.GetMethod.Name
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Copies every body row of the slip into DR72_NYUKN_BD_LOG in one INSERT ... SELECT; a slip
    ''' with no bodies copies no rows. MNT_PG_ID and MNT_PC_NM are carried over from the body rows,
    ''' unlike the header log, which writes fixed values.
    ''' </summary>
    Public Function Insert_DR72_NYUKN_BD_LOG_All(ByVal PI_KaisyaCd As String, _
                                                ByVal PI_DataNo As Integer, _
                                                ByVal PI_LogKbn As FKDef.genmLogKbn, _
                                                ByVal PI_MntYmd As String, _
                                                ByRef PO_ErrMsg As String) As Integer


        Insert_DR72_NYUKN_BD_LOG_All = -255

        Dim lErr As Com01Def.Com01Err
        Dim sb As New System.Text.StringBuilder(1024)

        Try

            PO_ErrMsg = ""

            '** INSERT **
            sb.Length = 0
            ' The column list and the select list below must stay in the same order.
            sb.AppendLine("INSERT INTO DR72_NYUKN_BD_LOG (")
            sb.AppendLine(" KAISYA_CD, ")
            sb.AppendLine(" DATA_NO, ")
            sb.AppendLine(" MEI_SEQ, ")
            sb.AppendLine(" LINE_NO, ")
            sb.AppendLine(" DENKU_CD, ")
            sb.AppendLine(" KIN, ")
            sb.AppendLine(" ZEIOFF, ")
            sb.AppendLine(" ZEI, ")
            sb.AppendLine(" KAZEI_CD, ")
            sb.AppendLine(" ZEIRIT, ")
            sb.AppendLine(" TEG_NO, ")
            sb.AppendLine(" FUR_YMD, ")
            sb.AppendLine(" TEG_YMD, ")
            sb.AppendLine(" KOZA_CD, ")
            sb.AppendLine(" BIKOU, ")
            sb.AppendLine(" SIRSK_CD, ")
            sb.AppendLine(" CHECK_MK, ")
            sb.AppendLine(" MNT_PG_ID, ")
            sb.AppendLine(" MNT_PC_NM, ")
            sb.AppendLine(" TRK_YMD, ")
            sb.AppendLine(" MNT_YMD, ")
            sb.AppendLine(" CHG_YMD, ")
            sb.AppendLine(" INPMAN, ")
            sb.AppendLine(" CNTER ")
            sb.AppendLine(") ")

            ' One log row per body row currently stored for the slip.
            sb.AppendLine("SELECT ")

            'ボディ
            sb.AppendLine(" NB.KAISYA_CD, ")
            sb.AppendLine(" NB.DATA_NO, ")
            sb.AppendLine(" NB.MEI_SEQ, ")
            sb.AppendLine(" NB.LINE_NO, ")
            sb.AppendLine(" NB.DENKU_CD, ")
            sb.AppendLine(" NB.KIN, ")
            sb.AppendLine(" NB.ZEIOFF, ")
            sb.AppendLine(" NB.ZEI, ")
            sb.AppendLine(" NB.KAZEI_CD, ")
            sb.AppendLine(" NB.ZEIRIT, ")
            sb.AppendLine(" NB.TEG_NO, ")
            sb.AppendLine(" NB.FUR_YMD, ")
            sb.AppendLine(" NB.TEG_YMD, ")
            sb.AppendLine(" NB.KOZA_CD, ")
            sb.AppendLine(" NB.BIKOU, ")
            sb.AppendLine(" NB.SIRSK_CD, ")
            sb.AppendLine(" NB.CHECK_MK, ")
            ' Copied from the body, so the log shows which program and machine last wrote the
            ' line.
            sb.AppendLine(" NB.MNT_PG_ID, ")
            sb.AppendLine(" NB.MNT_PC_NM, ")
            ' The original registration time of the line is kept.
            sb.AppendLine(" NB.TRK_YMD, ")
            sb.AppendLine(" '" & PI_MntYmd & "', ")           'タイムスタンプ（更新日）
            sb.AppendLine(" '" & PI_MntYmd & "', ")           'タイムスタンプ（処理日）

            ' Delete logs record the current operator, as in the header log.
            If PI_LogKbn = FKDef.genmLogKbn.Delete Then
                sb.AppendLine(" '" & gstrInpMan & "', ")    '[ 入金データの削除で発生した不具合へ対応 ] ログ区分3
            Else
                sb.AppendLine(" NB.INPMAN, ")
            End If

            ' The body's counter is copied as it stands.
            sb.AppendLine(" NB.CNTER ")

            sb.AppendLine("FROM ")

            sb.AppendLine(" D72_NYUKN_BD AS NB ")

            sb.AppendLine("WHERE ")
            ' No MEI_SEQ condition, so every line of the slip is copied.
            sb.AppendLine(" NB.DATA_NO = " & PI_DataNo & " AND ")
            sb.AppendLine(" NB.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")

            ' The count isn't examined, so copying zero rows isn't an error here.
            lErr = m_Com01.RunSql(sb.ToString, 0)
            Select Case lErr
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf & _
                        "(入金履歴データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、、追加処理ができませんでした。" & vbCrLf & _
                        "(入金履歴データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    'エラーなし
                Case Else
                    PO_ErrMsg = "入金履歴データボディの追加に失敗しました。" & vbCrLf & _
                        "(入金履歴データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                    Exit Try
            End Select

            Insert_DR72_NYUKN_BD_LOG_All = 0

        Catch ex As Exception
            Dim MyMethodBase As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                MyMethodBase.GetMethod.ReflectedType.ToString() & vbCrLf & _
                MyMethodBase.GetMethod.Name
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Adds the slip's contribution to R11_URINYUKN: one row per DENKU_CD, with ZEIOFF and ZEI
    ''' summed over that code's body lines and multiplied by C06_DENKU.URIK_FUGO. Codes with
    ''' URIK_FUGO 0 or no C06_DENKU row contribute nothing. Example: two lines of one code with
    ''' ZEIOFF 1000 and 500, ZEI 100 and 50, and URIK_FUGO -1 give one row with ZEIOFF -1500, ZEI
    ''' -150 and IKKATUZEI -150.
    ''' </summary>
    Private Function Insert_R11_URINYUKN(ByVal PI_KaisyaCd As String, _
                                        ByVal PI_DataNo As Integer, _
                                        ByVal PI_MntYmd As String, _
                                        ByRef PO_ErrMsg As String) As Integer


        Insert_R11_URINYUKN = -255

        Dim lErr As Com01Def.Com01Err
        Dim sb As New System.Text.StringBuilder(1024)

        Try

            PO_ErrMsg = ""

            '** INSERT **
            sb.Length = 0
            ' Filled by INSERT ... SELECT, so the header and bodies must already be stored in this
            ' transaction.
            sb.AppendLine("INSERT INTO R11_URINYUKN (")
            sb.AppendLine(" KAISYA_CD, ")
            sb.AppendLine(" SEQSK_CD, ")
            sb.AppendLine(" TOKSK_CD, ")
            sb.AppendLine(" SETL_YMD, ")
            sb.AppendLine(" MON_SIMYMD, ")
            sb.AppendLine(" DEN_YMD, ")
            sb.AppendLine(" JIGYOU_CD, ")
            sb.AppendLine(" DEN_BNR_CD, ")
            sb.AppendLine(" DATA_NO, ")
            sb.AppendLine(" DENKU_CD, ")
            sb.AppendLine(" SIME_TYPE, ")
            sb.AppendLine(" ZEIOFF, ")
            sb.AppendLine(" ZEI, ")
            sb.AppendLine(" IKKATUZEI, ")
            sb.AppendLine(" KEIJO_FL, ")
            sb.AppendLine(" MNT_PG_ID, ")
            sb.AppendLine(" MNT_PC_NM, ")
            sb.AppendLine(" TRK_YMD, ")
            sb.AppendLine(" MNT_YMD, ")
            sb.AppendLine(" INPMAN ")
            sb.AppendLine(") ")

            ' Header columns repeat unchanged on each grouped row.
            sb.AppendLine("SELECT ")

            'ヘッダ
            sb.AppendLine(" NH.KAISYA_CD, ")
            sb.AppendLine(" NH.SEQSK_CD, ")
            sb.AppendLine(" NH.TOKSK_CD, ")
            sb.AppendLine(" NH.SETL_YMD, ")

            sb.AppendLine(" NH.MON_SIMYMD, ")
            sb.AppendLine(" NH.DEN_YMD, ")
            sb.AppendLine(" NH.JIGYOU_CD, ")

            ' DEN_BNR_CD is the first character of DENKU_CD. Delete_R11_URINYUKN later removes
            ' this DATA_NO's rows only where it is '6'.
            sb.AppendLine(" LEFT(NB.DENKU_CD, 1) AS DEN_BNR_CD, ")

            sb.AppendLine(" NH.DATA_NO, ")
            sb.AppendLine(" NB.DENKU_CD, ")
            sb.AppendLine(" NH.SIME_TYPE, ")

            ' The sign factor multiplies the group sum, so a negative factor flips the whole
            ' contribution.
            sb.AppendLine(" (SUM(NB.ZEIOFF) * DK.URIK_FUGO) AS ZEIOFF, ")
            sb.AppendLine(" (SUM(NB.ZEI) * DK.URIK_FUGO) AS ZEI, ")
            ' IKKATUZEI gets the same signed tax sum as ZEI.
            sb.AppendLine(" (SUM(NB.ZEI) * DK.URIK_FUGO) AS IKKATUZEI, ")

            ' KEIJO_FL is always written as 1.
            sb.AppendLine(" " & 1 & " AS KEIJO_FL, ")
            sb.AppendLine(" 'D73', ")
            sb.AppendLine(" N'" & gstrTanmatuName & "', ")    'マシン名
            sb.AppendLine(" '" & PI_MntYmd & "' AS TRK_YMD, ")           'タイムスタンプ（登録日）
            sb.AppendLine(" '" & PI_MntYmd & "' AS MNT_YMD, ")           'タイムスタンプ（更新日）
            ' INPMAN is the current operator, gstrInpMan, not the slip's INPMAN.
            sb.AppendLine(" '" & gstrInpMan & "' AS INPMAN ")

            sb.AppendLine("FROM ")

            sb.AppendLine(" D71_NYUKN_HD AS NH ")

            ' INNER JOIN, so a slip without bodies adds no rows.
            sb.AppendLine(" INNER JOIN D72_NYUKN_BD AS NB ON ")
            sb.AppendLine("  (NH.KAISYA_CD = NB.KAISYA_CD AND ")
            sb.AppendLine("   NH.DATA_NO = NB.DATA_NO) ")

            ' INNER JOIN, so body lines whose code has no C06_DENKU row are left out of the
            ' totals.
            sb.AppendLine(" INNER JOIN C06_DENKU AS DK ON ")
            sb.AppendLine("  (NB.KAISYA_CD = DK.KAISYA_CD AND ")
            sb.AppendLine("   NB.DENKU_CD = DK.DENKU_CD) ")

            sb.AppendLine("WHERE ")
            ' Codes with a zero sign factor are excluded rather than written as zero rows.
            sb.AppendLine(" DK.URIK_FUGO <> 0 AND ")
            sb.AppendLine(" NH.DATA_NO = " & PI_DataNo & " AND ")
            sb.AppendLine(" NH.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")


            '売上管理マスタは集計単位：請求先コード、得意先コード、決済年月日、月〆年月日、伝票年月日、事業所コード
            sb.AppendLine("GROUP BY ")
            ' DATA_NO, DENKU_CD and SIME_TYPE are grouped as well, so each distinct DENKU_CD of
            ' the slip yields its own row even though the header keys are the same for all.
            sb.AppendLine(" NH.KAISYA_CD, ")
            sb.AppendLine(" NH.SEQSK_CD, ")
            sb.AppendLine(" NH.TOKSK_CD, ")
            sb.AppendLine(" NH.SETL_YMD, ")
            sb.AppendLine(" NH.MON_SIMYMD, ")
            sb.AppendLine(" NH.DEN_YMD, ")
            sb.AppendLine(" NH.JIGYOU_CD, ")

            sb.AppendLine(" NH.DATA_NO, ")
            sb.AppendLine(" NB.DENKU_CD, ")
            sb.AppendLine(" NH.SIME_TYPE, ")

            ' URIK_FUGO must be in the GROUP BY to be used outside the SUM.
            sb.AppendLine(" DK.URIK_FUGO ")

            ' The count isn't examined, so a slip whose lines are all excluded adds nothing and
            ' still returns 0.
            lErr = m_Com01.RunSql(sb.ToString, 0)
            Select Case lErr
                ' Raised when a row with the same key is already present.
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf & _
                        "(得意先売上入金累計　入金データNo[" & PI_DataNo & "])"
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、、追加処理ができませんでした。" & vbCrLf & _
                        "(得意先売上入金累計　入金データNo[" & PI_DataNo & "])"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    'エラーなし
                Case Else
                    PO_ErrMsg = "得意先売上入金累計の追加に失敗しました。" & vbCrLf & _
                        "(得意先売上入金累計　入金データNo[" & PI_DataNo & "])"
                    Exit Try
            End Select

            Insert_R11_URINYUKN = 0

        Catch ex As Exception
            Dim MyMethodBase As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                MyMethodBase.GetMethod.ReflectedType.ToString() & vbCrLf & _
                MyMethodBase.GetMethod.Name
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Removes this slip's R11 rows, limited to DEN_BNR_CD '6'. Zero rows still returns 0. Update
    ''' and delete call it before the totals are rebuilt or the slip is removed.
    ''' </summary>
    Private Function Delete_R11_URINYUKN(ByVal PI_KaisyaCd As String, _
                                        ByVal PI_DataNo As Integer, _
                                        ByRef PO_ErrMsg As String) As Integer

        Delete_R11_URINYUKN = -255

        Dim lErr As Com01Def.Com01Err
        Dim sb As New System.Text.StringBuilder(1024)

        Try

            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("DELETE FROM R11_URINYUKN ")
            sb.AppendLine("WHERE ")
            ' Matches rows whose DENKU_CD, as written by Insert_R11_URINYUKN, began with '6'.
            sb.AppendLine(" DEN_BNR_CD = '6' AND ")
            sb.AppendLine(" DATA_NO = " & PI_DataNo & " AND ")
            sb.AppendLine(" KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")

            lErr = m_Com01.RunSql(sb.ToString, 0)
            Select Case lErr
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、、更新処理ができませんでした。"
                    PO_ErrMsg &= vbCrLf & "(得意先売上入金累計　入金データNo[" & PI_DataNo & "])"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    '処理なしでOK

                Case Else
                    PO_ErrMsg = "得意先売上入金累計の更新に失敗しました。"
                    PO_ErrMsg &= vbCrLf & "(得意先売上入金累計　入金データNo[" & PI_DataNo & "])"
                    Exit Try
            End Select

            Delete_R11_URINYUKN = 0

        Catch ex As Exception
            Dim MyMethodBase As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                MyMethodBase.GetMethod.ReflectedType.ToString() & vbCrLf & _
                MyMethodBase.GetMethod.Name
        Finally

        End Try

    End Function

    ''' <summary>
    ''' The same aggregation as Insert_R11_URINYUKN, keyed by the billing date instead. The slip's
    ''' SIME_YMD goes into SEIQ_YMD, and SETL_YMD, MON_SIMYMD and DEN_YMD aren't carried. Signs and
    ''' filtering come from URIK_FUGO.
    ''' </summary>
    Private Function Insert_R12_SEIQ(ByVal PI_KaisyaCd As String, _
                                     ByVal PI_DataNo As Integer, _
                                     ByVal PI_MntYmd As String, _
                                     ByRef PO_ErrMsg As String) As Integer


        Insert_R12_SEIQ = -255

        Dim lErr As Com01Def.Com01Err
        Dim sb As New System.Text.StringBuilder(1024)

        Try

            PO_ErrMsg = ""

            '** INSERT **
            sb.Length = 0
            sb.AppendLine("INSERT INTO R12_SEIQ (")
            sb.AppendLine(" KAISYA_CD, ")
            sb.AppendLine(" SEQSK_CD, ")
            sb.AppendLine(" TOKSK_CD, ")
            sb.AppendLine(" SEIQ_YMD, ")
            sb.AppendLine(" JIGYOU_CD, ")
            sb.AppendLine(" DEN_BNR_CD, ")
            sb.AppendLine(" DATA_NO, ")
            sb.AppendLine(" DENKU_CD, ")
            sb.AppendLine(" SIME_TYPE, ")
            sb.AppendLine(" ZEIOFF, ")
            sb.AppendLine(" ZEI, ")
            sb.AppendLine(" IKKATUZEI, ")
            sb.AppendLine(" KEIJO_FL, ")
            sb.AppendLine(" MNT_PG_ID, ")
            sb.AppendLine(" MNT_PC_NM, ")
            sb.AppendLine(" TRK_YMD, ")
            sb.AppendLine(" MNT_YMD, ")
            sb.AppendLine(" INPMAN ")
            sb.AppendLine(") ")

            sb.AppendLine("SELECT ")

            'ヘッダ
            sb.AppendLine(" NH.KAISYA_CD, ")
            sb.AppendLine(" NH.SEQSK_CD, ")
            sb.AppendLine(" NH.TOKSK_CD, ")
            ' The slip's closing date becomes the billing date of the total row.
            sb.AppendLine(" NH.SIME_YMD AS SEIQ_YMD, ")
            sb.AppendLine(" NH.JIGYOU_CD, ")

            'ボディ
            sb.AppendLine(" LEFT(NB.DENKU_CD, 1) AS DEN_BNR_CD, ")

            sb.AppendLine(" NH.DATA_NO, ")
            sb.AppendLine(" NB.DENKU_CD, ")
            sb.AppendLine(" NH.SIME_TYPE, ")

            ' Same signed sums as R11: ZEI and IKKATUZEI carry the same value.
            sb.AppendLine(" (SUM(NB.ZEIOFF) * DK.URIK_FUGO) AS ZEIOFF, ")
            sb.AppendLine(" (SUM(NB.ZEI) * DK.URIK_FUGO) AS ZEI, ")
            sb.AppendLine(" (SUM(NB.ZEI) * DK.URIK_FUGO) AS IKKATUZEI, ")

            sb.AppendLine(" " & 1 & " AS KEIJO_FL, ")
            sb.AppendLine(" 'D73', ")
            sb.AppendLine(" N'" & gstrTanmatuName & "', ")    'マシン名
            sb.AppendLine(" '" & PI_MntYmd & "' AS TRK_YMD, ")           'タイムスタンプ（登録日）
            sb.AppendLine(" '" & PI_MntYmd & "' AS MNT_YMD, ")           'タイムスタンプ（更新日）
            sb.AppendLine(" '" & gstrInpMan & "' AS INPMAN ")

            sb.AppendLine("FROM ")

            sb.AppendLine(" D71_NYUKN_HD AS NH ")

            sb.AppendLine(" INNER JOIN D72_NYUKN_BD AS NB ON ")
            sb.AppendLine("  (NH.KAISYA_CD = NB.KAISYA_CD AND ")
            sb.AppendLine("   NH.DATA_NO = NB.DATA_NO) ")

            sb.AppendLine(" INNER JOIN C06_DENKU AS DK ON ")
            sb.AppendLine("  (NB.KAISYA_CD = DK.KAISYA_CD AND ")
            sb.AppendLine("   NB.DENKU_CD = DK.DENKU_CD) ")

            sb.AppendLine("WHERE ")
            ' Zero-sign codes are excluded here as in R11.
            sb.AppendLine(" DK.URIK_FUGO <> 0 AND ")
            sb.AppendLine(" NH.DATA_NO = " & PI_DataNo & " AND ")
            sb.AppendLine(" NH.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")

            sb.AppendLine("GROUP BY ")

            'ヘッダ
            sb.AppendLine(" NH.KAISYA_CD, ")
            sb.AppendLine(" NH.SEQSK_CD, ")
            sb.AppendLine(" NH.TOKSK_CD, ")
            ' Grouping on SIME_YMD in place of the three date columns used by R11.
            sb.AppendLine(" NH.SIME_YMD, ")
            sb.AppendLine(" NH.JIGYOU_CD, ")

            'ボディ
            sb.AppendLine(" NH.DATA_NO, ")
            sb.AppendLine(" NB.DENKU_CD, ")
            sb.AppendLine(" NH.SIME_TYPE, ")

            sb.AppendLine(" DK.URIK_FUGO ")

            lErr = m_Com01.RunSql(sb.ToString, 0)
            Select Case lErr
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf & _
                        "(得意先請求累計　入金データNo[" & PI_DataNo & "])"
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、、追加処理ができませんでした。" & vbCrLf & _
                        "(得意先請求累計　入金データNo[" & PI_DataNo & "])"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    'エラーなし
                Case Else
                    PO_ErrMsg = "得意先請求累計の追加に失敗しました。" & vbCrLf & _
                        "(得意先請求累計　入金データNo[" & PI_DataNo & "])"
                    Exit Try
            End Select

            Insert_R12_SEIQ = 0

        Catch ex As Exception
            Dim MyMethodBase As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                MyMethodBase.GetMethod.ReflectedType.ToString() & vbCrLf & _
                MyMethodBase.GetMethod.Name
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Removes this slip's R12 rows with DEN_BNR_CD '6'. Zero rows still returns 0.
    ''' </summary>
    Private Function Delete_R12_SEIQ(ByVal PI_KaisyaCd As String, _
                                    ByVal PI_DataNo As Integer, _
                                    ByRef PO_ErrMsg As String) As Integer

        Delete_R12_SEIQ = -255

        Dim lErr As Com01Def.Com01Err
        Dim sb As New System.Text.StringBuilder(1024)

        Try

            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("DELETE FROM R12_SEIQ ")
            sb.AppendLine("WHERE ")
            ' The same '6' condition as the R11 delete.
            sb.AppendLine(" DEN_BNR_CD = '6' AND ")
            sb.AppendLine(" DATA_NO = " & PI_DataNo & " AND ")
            sb.AppendLine(" KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")

            lErr = m_Com01.RunSql(sb.ToString, 0)
            Select Case lErr
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、、更新処理ができませんでした。"
                    PO_ErrMsg &= vbCrLf & "(得意先請求累計　入金データNo[" & PI_DataNo & "])"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    '処理なしでOK

                Case Else
                    PO_ErrMsg = "得意先請求累計の更新に失敗しました。"
                    PO_ErrMsg &= vbCrLf & "(得意先請求累計　入金データNo[" & PI_DataNo & "])"
                    Exit Try
            End Select

            Delete_R12_SEIQ = 0

        Catch ex As Exception
            Dim MyMethodBase As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                MyMethodBase.GetMethod.ReflectedType.ToString() & vbCrLf & _
                MyMethodBase.GetMethod.Name
        Finally

        End Try

    End Function

    ''' <summary>
    ''' The same aggregation again, but signed and filtered by MUKE_FUGO instead of URIK_FUGO, and
    ''' without the MNT_PG_ID/MNT_PC_NM columns. A code with URIK_FUGO 0 and a non-zero MUKE_FUGO
    ''' lands only in R14, and the reverse lands only in R11/R12.
    ''' </summary>
    Private Function Insert_R14_URINYUKNMAE(ByVal PI_KaisyaCd As String, _
                                        ByVal PI_DataNo As Integer, _
                                        ByVal PI_MntYmd As String, _
                                        ByRef PO_ErrMsg As String) As Integer


        Insert_R14_URINYUKNMAE = -255

        Dim lErr As Com01Def.Com01Err
        Dim sb As New System.Text.StringBuilder(1024)

        Try

            PO_ErrMsg = ""

            '** INSERT **
            sb.Length = 0
            sb.AppendLine("INSERT INTO R14_URINYUKNMAE (")
            sb.AppendLine(" KAISYA_CD, ")
            sb.AppendLine(" SEQSK_CD, ")
            sb.AppendLine(" TOKSK_CD, ")
            sb.AppendLine(" SETL_YMD, ")
            sb.AppendLine(" MON_SIMYMD, ")
            sb.AppendLine(" DEN_YMD, ")
            sb.AppendLine(" JIGYOU_CD, ")
            sb.AppendLine(" DEN_BNR_CD, ")
            sb.AppendLine(" DATA_NO, ")
            sb.AppendLine(" DENKU_CD, ")
            sb.AppendLine(" SIME_TYPE, ")
            sb.AppendLine(" ZEIOFF, ")
            sb.AppendLine(" ZEI, ")
            sb.AppendLine(" IKKATUZEI, ")
            sb.AppendLine(" KEIJO_FL, ")
            sb.AppendLine(" TRK_YMD, ")
            sb.AppendLine(" MNT_YMD, ")
            sb.AppendLine(" INPMAN ")
            sb.AppendLine(") ")

            sb.AppendLine("SELECT ")

            'ヘッダ
            sb.AppendLine(" NH.KAISYA_CD, ")
            sb.AppendLine(" NH.SEQSK_CD, ")
            sb.AppendLine(" NH.TOKSK_CD, ")
            sb.AppendLine(" NH.SETL_YMD, ")
            sb.AppendLine(" NH.MON_SIMYMD, ")
            sb.AppendLine(" NH.DEN_YMD, ")
            sb.AppendLine(" NH.JIGYOU_CD, ")

            'ボディ
            sb.AppendLine(" LEFT(NB.DENKU_CD, 1) AS DEN_BNR_CD, ")

            sb.AppendLine(" NH.DATA_NO, ")
            sb.AppendLine(" NB.DENKU_CD, ")
            sb.AppendLine(" NH.SIME_TYPE, ")

            ' Sums are multiplied by MUKE_FUGO here.
            sb.AppendLine(" (SUM(NB.ZEIOFF) * DK.MUKE_FUGO) AS ZEIOFF, ")
            sb.AppendLine(" (SUM(NB.ZEI) * DK.MUKE_FUGO) AS ZEI, ")
            sb.AppendLine(" (SUM(NB.ZEI) * DK.MUKE_FUGO) AS IKKATUZEI, ")

            sb.AppendLine(" " & 1 & " AS KEIJO_FL, ")
            ' Timestamps only. This table has no program or machine columns in the list.
            sb.AppendLine(" '" & PI_MntYmd & "' AS TRK_YMD, ")           'タイムスタンプ（登録日）
            sb.AppendLine(" '" & PI_MntYmd & "' AS MNT_YMD, ")           'タイムスタンプ（更新日）
            sb.AppendLine(" '" & gstrInpMan & "' AS INPMAN ")

            sb.AppendLine("FROM ")

            sb.AppendLine(" D71_NYUKN_HD AS NH ")

            sb.AppendLine(" INNER JOIN D72_NYUKN_BD AS NB ON ")
            sb.AppendLine("  (NH.KAISYA_CD = NB.KAISYA_CD AND ")
            sb.AppendLine("   NH.DATA_NO = NB.DATA_NO) ")

            sb.AppendLine(" INNER JOIN C06_DENKU AS DK ON ")
            sb.AppendLine("  (NB.KAISYA_CD = DK.KAISYA_CD AND ")
            sb.AppendLine("   NB.DENKU_CD = DK.DENKU_CD) ")

            sb.AppendLine("WHERE ")
            ' Codes with a zero MUKE_FUGO contribute nothing to R14.
            sb.AppendLine(" DK.MUKE_FUGO <> 0 AND ")
            sb.AppendLine(" NH.DATA_NO = " & PI_DataNo & " AND ")
            sb.AppendLine(" NH.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")

            sb.AppendLine("GROUP BY ")

            'ヘッダ
            sb.AppendLine(" NH.KAISYA_CD, ")
            sb.AppendLine(" NH.SEQSK_CD, ")
            sb.AppendLine(" NH.TOKSK_CD, ")
            sb.AppendLine(" NH.SETL_YMD, ")
            sb.AppendLine(" NH.MON_SIMYMD, ")
            sb.AppendLine(" NH.DEN_YMD, ")
            sb.AppendLine(" NH.JIGYOU_CD, ")

            'ボディ
            sb.AppendLine(" NH.DATA_NO, ")
            sb.AppendLine(" NB.DENKU_CD, ")
            sb.AppendLine(" NH.SIME_TYPE, ")

            ' MUKE_FUGO is grouped so it can multiply the sums.
            sb.AppendLine(" DK.MUKE_FUGO ")
            ' The count isn't examined; no qualifying lines still returns 0.
            lErr = m_Com01.RunSql(sb.ToString, 0)
            Select Case lErr
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf & _
                        "(得意先売上入金前受累計　入金データNo[" & PI_DataNo & "])"
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、、追加処理ができませんでした。" & vbCrLf & _
                        "(得意先売上入金前受累計　入金データNo[" & PI_DataNo & "])"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    'エラーなし
                Case Else
                    PO_ErrMsg = "得意先売上入金前受累計の追加に失敗しました。" & vbCrLf & _
                        "(得意先売上入金前受累計　入金データNo[" & PI_DataNo & "])"
                    Exit Try
            End Select

            Insert_R14_URINYUKNMAE = 0

        Catch ex As Exception
            Dim MyMethodBase As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                MyMethodBase.GetMethod.ReflectedType.ToString() & vbCrLf & _
                MyMethodBase.GetMethod.Name
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Removes this slip's R14 rows with DEN_BNR_CD '6'. Zero rows still returns 0.
    ''' </summary>
    Private Function Delete_R14_URINYUKNMAE(ByVal PI_KaisyaCd As String, _
                                        ByVal PI_DataNo As Integer, _
                                        ByRef PO_ErrMsg As String) As Integer

        Delete_R14_URINYUKNMAE = -255

        Dim lErr As Com01Def.Com01Err
        Dim sb As New System.Text.StringBuilder(1024)

        Try

            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("DELETE FROM R14_URINYUKNMAE ")
            sb.AppendLine("WHERE ")
            ' The same '6' condition as the other total deletes.
            sb.AppendLine(" DEN_BNR_CD = '6' AND ")
            sb.AppendLine(" DATA_NO = " & PI_DataNo & " AND ")
            sb.AppendLine(" KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")

            lErr = m_Com01.RunSql(sb.ToString, 0)
            Select Case lErr
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、、更新処理ができませんでした。"
                    PO_ErrMsg &= vbCrLf & "(得意先売上入金前受累計　入金データNo[" & PI_DataNo & "])"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    '処理なしでOK

                Case Else
                    PO_ErrMsg = "得意先売上入金前受累計の更新に失敗しました。"
                    PO_ErrMsg &= vbCrLf & "(得意先売上入金前受累計　入金データNo[" & PI_DataNo & "])"
                    Exit Try
            End Select

            Delete_R14_URINYUKNMAE = 0

        Catch ex As Exception
            Dim MyMethodBase As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                MyMethodBase.GetMethod.ReflectedType.ToString() & vbCrLf & _
                MyMethodBase.GetMethod.Name
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Inserts one D16_URI_KESI row linking sale line PI_UriDataNo/PI_UriMeiSeq to payment
    ''' PI_NykDataNo with amount PI_KesiKin. INPMAN comes from gstrInpMan. A duplicate key returns
    ''' -255 through PrKeyErr.
    ''' </summary>
    Public Function Insert_D16_URI_KESI(ByVal PI_KaisyaCd As String, _
                                        ByVal PI_UriDataNo As Integer, _
                                        ByVal PI_UriMeiSeq As Integer, _
                                        ByVal PI_NykDataNo As Integer, _
                                        ByVal PI_KesiKin As Decimal, _
                                        ByVal PI_MntYmd As String, _
                                        ByRef PO_ErrMsg As String) As Integer

        Insert_D16_URI_KESI = -255

        Dim lErr As Com01Def.Com01Err
        Dim sb As New System.Text.StringBuilder(1024)

        Try

            PO_ErrMsg = ""

            sb.Length = 0
            ' CNTER isn't in the column list, so its value comes from the table.
            sb.AppendLine("INSERT INTO D16_URI_KESI (")
            sb.AppendLine(" KAISYA_CD, ")
            sb.AppendLine(" DATA_NO, ")
            sb.AppendLine(" MEI_SEQ, ")
            sb.AppendLine(" NYUKN_DATA_NO, ")
            sb.AppendLine(" KESI_KIN, ")
            sb.AppendLine(" TRK_YMD, ")           'タイムスタンプ（登録日）
            sb.AppendLine(" MNT_YMD, ")           'タイムスタンプ（更新日）
            sb.AppendLine(" CHG_YMD, ")           'タイムスタンプ（処理日）
            sb.AppendLine(" INPMAN ")
            sb.AppendLine(") VALUES (")
            sb.AppendLine(" '" & Replace(PI_KaisyaCd, "'", "''") & "', ")
            sb.AppendLine(" " & PI_UriDataNo & ", ")
            sb.AppendLine(" " & PI_UriMeiSeq & ", ")
            sb.AppendLine(" " & PI_NykDataNo & ", ")
            ' The amount is concatenated as a number, unquoted.
            sb.AppendLine(" " & PI_KesiKin & ", ")
            sb.AppendLine(" '" & PI_MntYmd & "', ")           'タイムスタンプ（登録日）
            sb.AppendLine(" '" & PI_MntYmd & "', ")           'タイムスタンプ（更新日）
            sb.AppendLine(" '" & PI_MntYmd & "', ")           'タイムスタンプ（処理日）
            ' The current operator is recorded, not a value passed in.
            sb.AppendLine(" '" & gstrInpMan & "' ")
            sb.AppendLine(")")
            ' Only the result code is examined.
            lErr = m_Com01.RunSql(sb.ToString, 0)
            Select Case lErr
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf & _
                        "(売上消込データ　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[" & PI_UriMeiSeq & "]　入金データNo[" & PI_NykDataNo & "])"
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、、追加処理ができませんでした。" & vbCrLf & _
                        "(売上消込データ　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[" & PI_UriMeiSeq & "]　入金データNo[" & PI_NykDataNo & "])"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    'エラーなし
                Case Else
                    PO_ErrMsg = "売上消込データの追加に失敗しました。" & vbCrLf & _
                        "(売上消込データ　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[" & PI_UriMeiSeq & "]　入金データNo[" & PI_NykDataNo & "])"
                    Exit Try
            End Select

            Insert_D16_URI_KESI = 0

        Catch ex As Exception
            Dim MyMethodBase As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                MyMethodBase.GetMethod.ReflectedType.ToString() & vbCrLf & _
                MyMethodBase.GetMethod.Name
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Sets KESI_KIN on the one row keyed by sale line and payment, and increments CNTER. No
    ''' matching row returns -150; other failures return -255.
    ''' </summary>
    Public Function Update_D16_URI_KESI(ByVal PI_KaisyaCd As String, _
                                        ByVal PI_UriDataNo As Integer, _
                                        ByVal PI_UriMeiSeq As Integer, _
                                        ByVal PI_NykDataNo As Integer, _
                                        ByVal PI_KesiKin As Decimal, _
                                        ByVal PI_MntYmd As String, _
                                        ByRef PO_ErrMsg As String) As Integer


        Update_D16_URI_KESI = -255

        Dim lErr As Com01Def.Com01Err
        Dim sb As New System.Text.StringBuilder(1024)
        Dim RecCnt As Integer

        Try

            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("UPDATE D16_URI_KESI ")
            sb.AppendLine("SET ")
            ' Only the amount, timestamps, operator and counter change; the key columns stay.
            sb.AppendLine(" " & "KESI_KIN = " & PI_KesiKin & ", ")
            sb.AppendLine(" " & "MNT_YMD = '" & PI_MntYmd & "', ")           'タイムスタンプ（更新日）
            sb.AppendLine(" " & "CHG_YMD = '" & PI_MntYmd & "', ")           'タイムスタンプ（処理日）
            sb.AppendLine(" " & "INPMAN = '" & gstrInpMan & "', ")
            ' The counter is incremented in SQL, based on the stored value.
            sb.AppendLine(" " & "CNTER = CNTER + 1 ")
            sb.AppendLine("WHERE ")
            sb.AppendLine(" DATA_NO = " & PI_UriDataNo & " AND ")
            sb.AppendLine(" MEI_SEQ = " & PI_UriMeiSeq & " AND ")
            sb.AppendLine(" NYUKN_DATA_NO = " & PI_NykDataNo & " AND ")
            sb.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            ' RecCnt tells "no such row" apart from a successful update.
            lErr = m_Com01.RunSql(sb.ToString, RecCnt)
            Select Case lErr
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、、更新処理ができませんでした。" & vbCrLf & _
                        "(売上消込データ　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[" & PI_UriMeiSeq & "]　入金データNo[" & PI_NykDataNo & "])"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    If RecCnt = 0 Then
                        ' -150 here means the allocation row isn't there, the same code the lock
                        ' methods use for a deleted row.
                        Update_D16_URI_KESI = -150
                        PO_ErrMsg = "更新データがありませんでした。" & vbCrLf & _
                            "(売上消込データ　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[" & PI_UriMeiSeq & "]　入金データNo[" & PI_NykDataNo & "])"
                        Exit Try
                    End If

                Case Else
                    PO_ErrMsg = "売上消込データの更新に失敗しました。" & vbCrLf & _
                        "(売上消込データ　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[" & PI_UriMeiSeq & "]　入金データNo[" & PI_NykDataNo & "])"
                    Exit Try
            End Select

            Update_D16_URI_KESI = 0

        Catch ex As Exception
            Dim MyMethodBase As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                MyMethodBase.GetMethod.ReflectedType.ToString() & vbCrLf & _
                MyMethodBase.GetMethod.Name
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Deletes one allocation row keyed by sale line and payment. Zero rows still returns 0.
    ''' </summary>
    Public Function Delete_D16_URI_KESI(ByVal PI_KaisyaCd As String, _
                                        ByVal PI_UriDataNo As Integer, _
                                        ByVal PI_UriMeiSeq As Integer, _
                                        ByVal PI_NykDataNo As Integer, _
                                        ByRef PO_ErrMsg As String) As Integer


        Delete_D16_URI_KESI = -255

        Dim lErr As Com01Def.Com01Err
        Dim sb As New System.Text.StringBuilder(1024)

        Try

            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("DELETE FROM D16_URI_KESI ")
            sb.AppendLine("WHERE ")
            sb.AppendLine(" DATA_NO = " & PI_UriDataNo & " AND ")
            sb.AppendLine(" MEI_SEQ = " & PI_UriMeiSeq & " AND ")
            ' Payment number and sale line together pick one row.
            sb.AppendLine(" NYUKN_DATA_NO = " & PI_NykDataNo & " AND ")
            sb.AppendLine(" KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")

            lErr = m_Com01.RunSql(sb.ToString, 0)
            Select Case lErr
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、、更新処理ができませんでした。"
                    PO_ErrMsg &= vbCrLf & "(売上消込データ　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[" & PI_UriMeiSeq & "]　入金データNo[" & PI_NykDataNo & "])"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    '処理なしでOK

                Case Else
                    PO_ErrMsg = "売上消込データの更新に失敗しました。"
                    PO_ErrMsg &= vbCrLf & "(売上消込データ　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[" & PI_UriMeiSeq & "]　入金データNo[" & PI_NykDataNo & "])"
                    Exit Try
            End Select

            Delete_D16_URI_KESI = 0

        Catch ex As Exception
            Dim MyMethodBase As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                MyMethodBase.GetMethod.ReflectedType.ToString() & vbCrLf & _
                MyMethodBase.GetMethod.Name
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Overload that deletes every allocation row of one payment. DeleteOneDenpyo uses this one.
    ''' </summary>
    Public Function Delete_D16_URI_KESI(ByVal PI_KaisyaCd As String, _
                                        ByVal PI_NykDataNo As Integer, _
                                        ByRef PO_ErrMsg As String) As Integer


        Delete_D16_URI_KESI = -255

        Dim lErr As Com01Def.Com01Err
        Dim sb As New System.Text.StringBuilder(1024)

        Try

            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("DELETE FROM D16_URI_KESI ")
            sb.AppendLine("WHERE ")
            ' No sale-line condition, so all of the payment's allocations go.
            sb.AppendLine(" NYUKN_DATA_NO = " & PI_NykDataNo & " AND ")
            sb.AppendLine(" KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")

            lErr = m_Com01.RunSql(sb.ToString, 0)
            Select Case lErr
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、、更新処理ができませんでした。"
                    PO_ErrMsg &= vbCrLf & "(売上消込データ　入金データNo[" & PI_NykDataNo & "])"
                    Exit Try
                Case Com01Def.Com01Err.Ok
                    '処理なしでOK

                Case Else
                    PO_ErrMsg = "売上消込データの更新に失敗しました。"
                    PO_ErrMsg &= vbCrLf & "(売上消込データ　入金データNo[" & PI_NykDataNo & "])"
                    Exit Try
            End Select

            Delete_D16_URI_KESI = 0

        Catch ex As Exception
            Dim MyMethodBase As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                MyMethodBase.GetMethod.ReflectedType.ToString() & vbCrLf & _
                MyMethodBase.GetMethod.Name
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Sets SIME_GO_HENKO_FL to 1 on every customer row whose SEQSK_CD and SEIQ_SIM_YMD match. A
    ''' customer whose SEIQ_SIM_YMD differs from PI_SimeYmd isn't touched, and zero rows returns 0.
    ''' Insert, update and delete each call it with the slip's SEQSK_CD and SIME_YMD.
    ''' </summary>
    Public Function Update_M32_TOKSK_SimegoOnly(ByVal PI_SeqskCd As String, _
                                                ByVal PI_SimeYmd As String, _
                                                ByVal PI_MntYmd As String, _
                                                ByRef PO_ErrMsg As String) As Integer

        '締め後変更フラグを立てる
        Update_M32_TOKSK_SimegoOnly = -255

        Dim lErr As Com01Def.Com01Err
        Dim sb As New System.Text.StringBuilder(1024)

        Try

            PO_ErrMsg = ""

            sb.Length = 0
            sb.AppendLine("UPDATE M32_TOKSK SET ")
            ' Only the flag is written; CNTER isn't bumped, so this doesn't trip the counter check
            ' in Lock_M32_TOKSK.
            sb.AppendLine(" SIME_GO_HENKO_FL = 1 ")
            sb.AppendLine("WHERE ")
            ' Matches by billing code, so several customer rows sharing one billing code are all
            ' flagged.
            sb.AppendLine(" SEQSK_CD = '" & Replace(PI_SeqskCd, "'", "''") & "' AND ")
            ' The row must have the slip's SIME_YMD as its current billing closing date to be
            ' flagged.
            sb.AppendLine(" SEIQ_SIM_YMD = '" & Replace(PI_SimeYmd, "'", "''") & "' AND ")
            sb.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")

            lErr = m_Com01.RunSql(sb.ToString, 0)
            Select Case lErr
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、、更新処理ができませんでした。" & vbCrLf & _
                        "(得意先マスタ　請求先コード[" & PI_SeqskCd & "])"
                    Exit Try
                ' Zero rows updated counts as success.
                Case Com01Def.Com01Err.Ok
                    '処理なしでOK

                Case Else
                    PO_ErrMsg = "得意先マスタの更新に失敗しました。" & vbCrLf & _
                        "(得意先マスタ　請求先コード[" & PI_SeqskCd & "])"
                    Exit Try
            End Select

            Update_M32_TOKSK_SimegoOnly = 0

        Catch ex As Exception
            Dim MyMethodBase As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                MyMethodBase.GetMethod.ReflectedType.ToString() & vbCrLf & _
                MyMethodBase.GetMethod.Name
        Finally

        End Try

    End Function

    ''' <summary>
    ''' One body line as read or edited. KousinSiji picks insert, update or delete in
    ''' UpdateOneDenpyo. DelChk and the Del mark exclude a line from the header's TOTAL_KIN and
    ''' LINE_CNT. The name fields and KOZA_SYU are lookups filled on read and never written back.
    ''' </summary>
    Public Structure gtypNykBd
        ''' <summary>
        ''' Excludes the line from the header's total and line count even when KousinSiji isn't Del.
        ''' It isn't stored in the database.
        ''' </summary>
        Public DelChk As Boolean
        Public MEI_SEQ As Integer
        Public LINE_NO As Integer
        Public DENKU_CD As String
        Public KIN As Decimal
        Public ZEIOFF As Decimal
        Public ZEI As Decimal
        Public KAZEI_CD As String
        Public ZEIRIT As Integer
        Public TEG_NO As String
        Public FUR_YMD As String
        Public TEG_YMD As String
        Public KOZA_CD As String
        Public BIKOU As String
        Public SIRSK_CD As String
        Public CHECK_MK As Integer
        Public TRK_YMD As String
        Public MNT_YMD As String
        Public CHG_YMD As String
        Public INPMAN As String
        ''' <summary>
        ''' -1 after Initialize means the line wasn't read from the database.
        ''' </summary>
        Public CNTER As Integer
        ''' <summary>
        ''' Skip (0) on a new or read line, so nothing is written unless the caller marks it.
        ''' </summary>
        Public KousinSiji As enmKouSiji

        ''' <summary>
        ''' Filled from MakeSqlRead's lookups; none of the insert or update statements include these
        ''' fields.
        ''' </summary>
        Public DENKU_RM As String
        Public KAZEI_RM As String
        Public KOZA_NM As String
        ''' <summary>
        ''' Read through CInt into the enum; 0 when the account row was missing.
        ''' </summary>
        Public KOZA_SYU As FKDef.genmKozaSyu
        Public SIRSK_RM As String

        ''' <summary>
        ''' Gives every string a non-Nothing value, so the Replace and Trim calls in the writers
        ''' always get text.
        ''' </summary>
        Public Sub Initialize()
            DelChk = False
            MEI_SEQ = Nothing
            LINE_NO = Nothing
            DENKU_CD = ""
            KIN = Nothing
            ZEIOFF = Nothing
            ZEI = Nothing
            KAZEI_CD = ""
            ZEIRIT = Nothing
            TEG_NO = ""
            FUR_YMD = ""
            TEG_YMD = ""
            KOZA_CD = ""
            BIKOU = ""
            SIRSK_CD = ""
            CHECK_MK = Nothing
            TRK_YMD = ""
            MNT_YMD = ""
            CHG_YMD = ""
            INPMAN = ""
            ' -1 rather than 0, so an unread line is distinguishable from a stored counter of 0.
            CNTER = -1
            ' Nothing for the enum is 0, that is Skip.
            KousinSiji = Nothing

            DENKU_RM = ""
            KAZEI_RM = ""
            KOZA_NM = ""
            KOZA_SYU = Nothing
            SIRSK_RM = ""
        End Sub
        ''' <summary>
        ''' MemberwiseClone copies all fields. Each is a value type or an immutable String, so the
        ''' copy shares nothing mutable with the original.
        ''' </summary>
        Public Function Clone() As gtypNykBd
            ' The boxed copy is converted back to the structure type on return.
            Return MemberwiseClone()
        End Function
    End Structure

    ''' <summary>
    ''' One slip: header fields, lookup names and the body list Bd. Because Bd is a reference,
    ''' assigning a gtypNykHd copies the header fields but shares Bd; Clone gives an independent
    ''' copy. Initialize must run before use, since it creates Bd.
    ''' </summary>
    Public Structure gtypNykHd
        Public KAISYA_CD As String
        Public DATA_NO As Integer
        Public SETL_YMD As String
        Public MON_SIMYMD As String
        Public DEN_YMD As String
        Public DEN_NO As Integer
        Public FURI_OYA_DATA_NO As Integer
        Public SEQSK_CD As String
        Public TOKSK_CD As String
        Public TAN_CD As String
        Public BUKA_CD As String
        Public JIGYOU_CD As String
        Public SIME_YMD As String
        Public NYUDEN_SYU_FL As FKDef.genmNyuShaDenSyuFl
        Public SIME_TYPE As FKDef.genmSimeType
        Public TEKI_CD As String
        Public TEKI_NM1 As String
        Public TEKI_NM2 As String
        Public CHECK_FL As Integer
        Public DENH_FL As Integer
        Public TENSO_FL As FKDef.genmTensoFl
        Public SEIQ_FL As FKDef.genmSeiqFl
        Public IMPORT_FL As FKDef.genmNyuImportFl
        ''' <summary>
        ''' Not used by the writers, which recompute the total from Bd.
        ''' </summary>
        Public TOTAL_KIN As Decimal
        ''' <summary>
        ''' Not filled by SetToStructHd; the writers compute the line count from Bd instead.
        ''' </summary>
        Public LINE_CNT As Integer
        Public TRK_YMD As String
        Public MNT_YMD As String
        Public CHG_YMD As String
        Public INPMAN As String
        Public CNTER As Integer
        ''' <summary>
        ''' The customer counter at read time, passed to Lock_M32_TOKSK by all three writers.
        ''' </summary>
        Public CNTER_Tok As Integer
        ''' <summary>
        ''' Shared by reference between copies made by plain assignment.
        ''' </summary>
        Public Bd As List(Of gtypNykBd)
        ''' <summary>
        ''' Skip after Initialize, so WriteFromList ignores the slip until it is marked.
        ''' </summary>
        Public KousinSiji As enmKouSiji

        '付加情報
        Public TOKSK_NM1 As String
        Public TOKSK_NM2 As String
        Public TOKSK_RM As String
        Public NYUKIN_GRP_KBN As String
        Public TAN_RM As String
        Public JIGYOU_RM As String
        Public INPMAN_RM As String

        '明細SEQの最大値
        Public Max_MEI_SEQ As Integer

        ''' <summary>
        ''' Resets every field, and Bd gets a brand-new list, which is what separates successive
        ''' slips in GetDenpyoLst.
        ''' </summary>
        Public Sub Initialize()
            KAISYA_CD = ""
            DATA_NO = Nothing
            SETL_YMD = ""
            MON_SIMYMD = ""
            DEN_YMD = ""
            DEN_NO = Nothing
            FURI_OYA_DATA_NO = Nothing
            SEQSK_CD = ""
            TOKSK_CD = ""
            TAN_CD = ""
            BUKA_CD = ""
            JIGYOU_CD = ""
            SIME_YMD = ""
            NYUDEN_SYU_FL = Nothing
            SIME_TYPE = Nothing
            TEKI_CD = ""
            TEKI_NM1 = ""
            TEKI_NM2 = ""
            CHECK_FL = Nothing
            DENH_FL = Nothing
            TENSO_FL = Nothing
            SEIQ_FL = Nothing
            IMPORT_FL = Nothing
            TOTAL_KIN = Nothing
            TRK_YMD = ""
            MNT_YMD = ""
            CHG_YMD = ""
            INPMAN = ""
            ' -1 makes Lock_D71_NYUKN_HD skip the counter check for a slip that wasn't read.
            CNTER = -1
            ' -1 makes Lock_M32_TOKSK skip the customer counter check.
            CNTER_Tok = -1
            ' A new List each time, so entries already added to a caller's list keep their own
            ' bodies; GetDenpyoLst depends on this. The Clear that follows has nothing to remove.
            Bd = New List(Of gtypNykBd)
            Bd.Clear()
            KousinSiji = Nothing

            TOKSK_NM1 = ""
            TOKSK_NM2 = ""
            TOKSK_RM = ""
            NYUKIN_GRP_KBN = ""
            TAN_RM = ""
            JIGYOU_RM = ""
            INPMAN_RM = ""

            ' 0 for a slip with no bodies read.
            Max_MEI_SEQ = Nothing
        End Sub
        ''' <summary>
        ''' Returns a copy whose Bd is a new list of cloned bodies. It also replaces this instance's
        ''' own Bd with another new list of clones. Afterwards neither copy shares a list with the
        ''' other, and references to the old Bd list held elsewhere no longer see this slip's later
        ''' body changes.
        ''' </summary>
        Public Function Clone() As gtypNykHd
            ' MemberwiseClone copies the header fields and the Bd reference along with them; the
            ' lines below replace that reference.
            Dim CloneHd As gtypNykHd = MemberwiseClone()
            Dim CloneBd As New List(Of gtypNykBd)

            Dim wkCloneBd As New List(Of gtypNykBd)

            For lp As Integer = 0 To Bd.Count - 1
                CloneBd.Add(Bd(lp).Clone)
                wkCloneBd.Add(Bd(lp).Clone)
            Next
            ' Replaces the original's list, so the original and the clone hold different lists.
            Bd = CloneBd

            ' The clone gets its own list of cloned bodies.
            CloneHd.Bd = wkCloneBd

            Return CloneHd
        End Function
    End Structure

    ''' <summary>
    ''' Search conditions for MakeSqlRead. Each field adds one WHERE term only when it differs from
    ''' its Initialize value (0, an empty string, or -1 for SimeType); an empty OrderBy selects the
    ''' default order.
    ''' </summary>
    Public Structure gtypSearch
        ''' <summary>
        ''' 0 means no lower bound; Fr and To may be set independently.
        ''' </summary>
        Public DataNo_Fr As Integer         'データNo
        Public DataNo_To As Integer         'データNo
        ''' <summary>
        ''' Text so that both numeric and non-numeric slip numbers can be searched.
        ''' </summary>
        Public DenNo_Fr As String           '伝票No
        Public DenNo_To As String           '伝票No
        ''' <summary>
        ''' Non-zero restricts the search to slips whose FURI_OYA_DATA_NO equals it.
        ''' </summary>
        Public FuriOyaDataNo As Integer     '親伝票データNo
        Public SeqskCd As String            '請求先コード
        Public TokskCd As String            '得意先コード
        Public TanCd As String              '担当者コード
        Public DenYmd_Fr As String          '伝票年月日自
        Public DenYmd_To As String          '伝票年月日至
        ''' <summary>
        ''' Compared with the customer master's SEQSK_CD rather than the slip's.
        ''' </summary>
        Public MstSeqskCd As String         '管理先請求先コード
        ''' <summary>
        ''' -1 after Initialize means no filter; 0 is a real value, which is why Initialize doesn't
        ''' leave it at the default.
        ''' </summary>
        Public SimeType As Integer          '締めタイプ
        Public SimeYmd_Fr As String         '請求締め年月日自
        Public Inpman As String             '登録者コード
        ''' <summary>
        ''' Text, so MakeSqlRead can compare it numerically or as a quoted string.
        ''' </summary>
        Public TotalKin As String           '計
        ''' <summary>
        ''' Raw SQL appended after ORDER BY. Empty means DATA_NO, then LINE_NO in full reads.
        ''' </summary>
        Public OrderBy As String            'ORDER BY

        ''' <summary>
        ''' Must run before first use. The default field values would add a SIME_TYPE = 0 condition,
        ''' which is why the constructor calls it.
        ''' </summary>
        Public Sub Initialize()
            DataNo_Fr = 0
            DataNo_To = 0
            DenNo_Fr = ""
            DenNo_To = ""
            FuriOyaDataNo = 0
            SeqskCd = ""
            TokskCd = ""
            TanCd = ""
            DenYmd_Fr = ""
            DenYmd_To = ""
            MstSeqskCd = ""
            SimeType = -1
            SimeYmd_Fr = ""
            Inpman = ""
            TotalKin = ""
            OrderBy = ""
        End Sub

    End Structure

    ''' <summary>
    ''' Per-slip and per-line instruction for the writers. Skip is 0, the default of any new or read
    ''' record, so only explicitly marked records cause SQL.
    ''' </summary>
    Public Enum enmKouSiji
        ''' <summary>
        ''' Del excludes a line from the header totals even before it is deleted.
        ''' </summary>
        Del = -1
        ''' <summary>
        ''' Matches no Case in WriteFromList or in the body loops, so a Skip record is left as it
        ''' is.
        ''' </summary>
        Skip = 0
        Add = 1
        Upd = 2
    End Enum

End Class
