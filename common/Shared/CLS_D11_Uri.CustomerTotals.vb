' Deletes product-tracking rows for a sales record, and adds or removes the per-record summary
' rows kept in three cumulative tables (R11_URINYUKN, R12_SEIQ, R14_URINYUKNMAE). All SQL is built
' as text and run through m_Com01.RunSql. Each function clears PO_ErrMsg, runs one statement, and
' maps the Com01Err result to a Japanese message. It returns 0 only on Ok, and -255 on any other
' status or on an exception. The inserts summarise the header table D11_URI_HD joined with body
' D12_URI_BD and C06_DENKU into one signed row per slip-code and tax group. The deletes remove
' rows for one data number, split by a tax-bundling flag.
Option Explicit On

Imports JBCmn01.BaseDateCls
Imports FarPoint.Win.Spread
Imports System.Text


Partial Public Class CLS_D11_Uri

    '********************************************************************************
    '　処理概要　：商品追跡データ削除
    '　引数　　　：PI_KaisyaCd         - （入力）会社コード
    '　　　　　　：PI_UriDataNo        - （入力）売上データNo
    '　　　　　　：PO_ErrMsg           -（出力）エラーメッセージ
    '　　　　　　：PI_UriMeiSeq        -（入力）売上明細SEQ
    '　　　　　　：PI_HenkDataNo        -（入力）返却データNo
    '　戻り値　　：   0:正常終了
    '　　　　　　：MinusValue:異常終了
    '　備考　　　：
    '********************************************************************************
    Public Function Delete_R32_HIN_TUISEKI(ByVal PI_KaisyaCd As String _
                                           , ByVal PI_UriDataNo As Integer _
                                           , ByRef PO_ErrMsg As String _
                                           , Optional ByVal PI_UriMeiSeq As Integer = -1 _
                                           , Optional ByVal PI_HenkDataNo As Integer = -1 _
                                           ) As Integer

        ' Stays -255 unless RunSql reports Ok, so every Exit Try and every caught exception
        ' returns -255 with PO_ErrMsg filled in.
        Dim iRtn As Integer = -255
        Dim errRtnCom01 As Com01Def.Com01Err
        Dim strSQL As New StringBuilder()

        Try
            ' Cleared first so a caller that gets 0 back also gets an empty message.
            PO_ErrMsg = ""

            strSQL.Length = 0
            ' The WHERE clause takes one of three shapes. With both optional arguments at -1, it
            ' deletes shipment and return tracking rows for the whole sales number. A PI_UriMeiSeq
            ' other than -1 narrows both to one detail line. A PI_HenkDataNo other than -1 deletes
            ' only return-flag rows with that HENK_DATA_NO, and PI_UriDataNo and PI_UriMeiSeq are
            ' then not used. Every shape ends in AND so the company condition added below
            ' completes it.
            strSQL.AppendLine("DELETE FROM R32_HIN_TUISEKI ")
            strSQL.AppendLine("WHERE ")
            '返品削除の時→返品No(PI_HenkDataNo)指定の場合
            If PI_HenkDataNo = -1 Then
                '売上データ削除の時
                If PI_UriMeiSeq = -1 Then
                    '出荷と返品の追跡を消すため、売上から追跡削除の時は、TUISEKI_SYORI_FLは指定しない。（0と1を消す）
                    strSQL.AppendLine(" ((TUISEKI_SYORI_FL= " & FKDef.genmTuisekiSyoriFl.Syukka & " AND URI_DATA_NO = " & PI_UriDataNo & ") OR ")
                    ' The outer parentheses around the two OR'd flag conditions are needed because
                    ' AND binds tighter than OR. Without them the trailing KAISYA_CD filter would
                    ' apply only to the second branch.
                    strSQL.AppendLine("  (TUISEKI_SYORI_FL= " & FKDef.genmTuisekiSyoriFl.Henk & " AND URI_DATA_NO = " & PI_UriDataNo & ")) AND ")
                    '明細の出荷（売上）追跡を消す場合
                Else
                    ' Example: PI_UriDataNo=120 and PI_UriMeiSeq=3 give ((flag Syukka AND
                    ' URI_DATA_NO = 120 AND MEI_SEQ = 3) OR (flag Henk AND URI_DATA_NO = 120 AND
                    ' MEI_SEQ = 3)) AND KAISYA_CD = '...'.
                    strSQL.AppendLine(" ((TUISEKI_SYORI_FL= " & FKDef.genmTuisekiSyoriFl.Syukka & " AND URI_DATA_NO = " & PI_UriDataNo & " AND MEI_SEQ = " & PI_UriMeiSeq & ") OR ")
                    strSQL.AppendLine("  (TUISEKI_SYORI_FL= " & FKDef.genmTuisekiSyoriFl.Henk & " AND URI_DATA_NO = " & PI_UriDataNo & " AND MEI_SEQ = " & PI_UriMeiSeq & ")) AND ")
                End If
            Else
                '返品追跡データを消したい時は返品データNo（PI_HenkDataNo）も指定して消してください。
                '(追跡処理FLが0の時はかならず、#0で作成しているので、返品データNoは入れない)
                strSQL.AppendLine(" (TUISEKI_SYORI_FL= " & FKDef.genmTuisekiSyoriFl.Henk & " AND HENK_DATA_NO = " & PI_HenkDataNo & ") AND ")
            End If

            ' Single quotes in the company code are doubled so the code stays inside its literal,
            ' e.g. A'B becomes 'A''B'. The integer keys are concatenated as plain numbers.
            strSQL.AppendLine(" KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")

            ' RunSql returns a Com01Err status rather than throwing for database conditions, and
            ' the Select below decides success from it.
            errRtnCom01 = m_Com01.RunSql(strSQL.ToString, 0)
            Select Case errRtnCom01
                Case Com01Def.Com01Err.LockErr
                    ' The lock message names the keys that built the WHERE clause: the sales
                    ' number plus the detail SEQ when one was given, or the return number alone.
                    If PI_HenkDataNo = -1 Then
                        PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbCrLf & "(商品追跡データ　売上データNo[" & PI_UriDataNo & "]"
                        If PI_UriMeiSeq <> -1 Then
                            PO_ErrMsg = PO_ErrMsg & "　売上明細SEQ[" & PI_UriMeiSeq & "]"
                        End If
                        PO_ErrMsg = PO_ErrMsg & ")"
                    Else
                        PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbCrLf & "(商品追跡データ　返却データNo[" & PI_HenkDataNo & "])"
                    End If
                    Exit Try

                ' Ok falls out of the Select so execution reaches the success assignment below.
                Case Com01Def.Com01Err.Ok

                Case Else
                    ' Any status other than Ok or LockErr gets a generic failure message with the
                    ' same key details as the lock case.
                    If PI_HenkDataNo = -1 Then
                        PO_ErrMsg = "商品追跡データの更新に失敗しました。" & vbCrLf & "(売上データNo[" & PI_UriDataNo & "]"
                        If PI_UriMeiSeq <> -1 Then
                            PO_ErrMsg = PO_ErrMsg & "　売上明細SEQ[" & PI_UriMeiSeq & "]"
                        End If
                        PO_ErrMsg = PO_ErrMsg & ")"
                    Else
                        PO_ErrMsg = "商品追跡データの更新に失敗しました。" & vbCrLf & "(返却データNo[" & PI_HenkDataNo & "])"
                    End If
                    Exit Try

            End Select

            ' Reached only when RunSql returned Ok.
            iRtn = 0

        Catch ex As Exception
            ' GetFrame(0) of a fresh StackTrace is this method's own frame, so the message adds
            ' this class and method name after the exception text. It does not add the frame where
            ' the exception was thrown.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try

        Return iRtn

    End Function


#Region "得意先売上入金累計"

    '********************************************************************************
    '　処理概要：得意先売上入金累計　追加
    '　引数　　：PI_KaisyaCd    -（入力）会社コード
    '　　　　　：PI_DataNo      -（入力）売上データNo
    '　　　　　：PI_MntYmd      -（入力）登録システム日付
    '　　　　　：PO_ErrMsg      -(出力)エラーメッセージ
    '　戻り値　：Minus値 = エラー, 0 = 正常
    '　備考　　：
    '********************************************************************************
    Private Function Insert_R11_URINYUKN(ByVal PI_KaisyaCd As String _
                                        , ByVal PI_DataNo As Integer _
                                        , ByVal PI_MntYmd As String _
                                        , ByRef PO_ErrMsg As String _
                                        ) As Integer

        ' Same convention as above: -255 unless RunSql returns Ok.
        Dim intRtn As Integer = -255
        Dim errCom01 As Com01Def.Com01Err
        Dim strSQL As New StringBuilder()

        Try
            PO_ErrMsg = ""

            strSQL.Length = 0
            ' An INSERT…SELECT writes one R11 row per distinct group of the GROUP BY columns for
            ' the given sales number. Example: body lines with DENKU_CD 511 at 8% and 511 at 10%
            ' give two rows. If no body line qualifies, the statement inserts nothing.
            strSQL.AppendLine("INSERT INTO R11_URINYUKN (")
            strSQL.AppendLine(" KAISYA_CD, ")
            strSQL.AppendLine(" SEQSK_CD, ")
            strSQL.AppendLine(" TOKSK_CD, ")
            strSQL.AppendLine(" SETL_YMD, ")
            strSQL.AppendLine(" MON_SIMYMD, ")
            strSQL.AppendLine(" DEN_YMD, ")
            strSQL.AppendLine(" JIGYOU_CD, ")
            strSQL.AppendLine(" DEN_BNR_CD, ")
            strSQL.AppendLine(" DATA_NO, ")
            strSQL.AppendLine(" DENKU_CD, ")
            strSQL.AppendLine(" KAZEI_CD, ")
            strSQL.AppendLine(" ZEIRIT, ")
            strSQL.AppendLine(" SIME_TYPE, ")
            strSQL.AppendLine(" ZEIOFF, ")
            strSQL.AppendLine(" ZEI, ")
            strSQL.AppendLine(" IKKATUZEI, ")
            strSQL.AppendLine(" KEIJO_FL, ")
            strSQL.AppendLine(" MNT_PG_ID, ")
            strSQL.AppendLine(" MNT_PC_NM, ")
            strSQL.AppendLine(" TRK_YMD, ")
            strSQL.AppendLine(" MNT_YMD, ")
            strSQL.AppendLine(" INPMAN ")
            strSQL.AppendLine(") ")
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" UH.KAISYA_CD, ")
            strSQL.AppendLine(" UH.SEQSK_CD, ")
            strSQL.AppendLine(" UH.TOKSK_CD, ")
            strSQL.AppendLine(" UH.SETL_YMD, ")
            strSQL.AppendLine(" UH.MON_SIMYMD, ")
            strSQL.AppendLine(" UH.DEN_YMD, ")
            strSQL.AppendLine(" UH.JIGYOU_CD, ")
            ' DEN_BNR_CD is the first character of the slip code, e.g. '961' gives '9'. The delete
            ' functions filter on this derived value.
            strSQL.AppendLine(" LEFT(UB.DENKU_CD, 1) AS DEN_BNR_CD, ")
            strSQL.AppendLine(" UH.DATA_NO, ")
            strSQL.AppendLine(" UB.DENKU_CD, ")
            strSQL.AppendLine(" UB.KAZEI_CD, ")
            strSQL.AppendLine(" UB.ZEIRIT, ")
            strSQL.AppendLine(" UH.SIME_TYPE, ")
            ' Each sum is multiplied by the slip code's URIK_FUGO factor. Example: two lines with
            ' ZEIOFF 1000 and 500 under a code whose factor is -1 store ZEIOFF -1500.
            strSQL.AppendLine(" (SUM(UB.ZEIOFF) * DK.URIK_FUGO) AS ZEIOFF, ")
            strSQL.AppendLine(" (SUM(UB.ZEI) * DK.URIK_FUGO) AS ZEI, ")
            strSQL.AppendLine(" (SUM(UB.IKKATUZEI) * DK.URIK_FUGO) AS IKKATUZEI, ")
            strSQL.AppendLine(" UH.KEIJO_FL, ")
            ' MNT_PG_ID is the fixed literal 'C22'. MNT_PC_NM and INPMAN come from the globals
            ' gstrTanmatuName and gstrInpMan, so those must be set before this runs.
            strSQL.AppendLine(" 'C22', ")
            strSQL.AppendLine(" '" & Replace(gstrTanmatuName, "'", "''") & "', ")
            ' PI_MntYmd is written to both TRK_YMD and MNT_YMD.
            strSQL.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "' AS TRK_YMD, ")
            strSQL.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "' AS MNT_YMD, ")
            strSQL.AppendLine(" '" & Replace(gstrInpMan, "'", "''") & "' AS INPMAN ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D11_URI_HD AS UH ")
            strSQL.AppendLine(" INNER JOIN D12_URI_BD AS UB ON ")
            strSQL.AppendLine("  (UH.KAISYA_CD = UB.KAISYA_CD AND ")
            strSQL.AppendLine("   UH.DATA_NO = UB.DATA_NO) ")
            strSQL.AppendLine(" INNER JOIN C06_DENKU AS DK ON ")
            strSQL.AppendLine("  (UB.KAISYA_CD = DK.KAISYA_CD AND ")
            strSQL.AppendLine("   UB.DENKU_CD = DK.DENKU_CD) ")
            strSQL.AppendLine("WHERE ")
            ' Slip codes whose URIK_FUGO is 0 are left out entirely, so their lines never reach
            ' R11.
            strSQL.AppendLine(" DK.URIK_FUGO <> 0 AND ")
            strSQL.AppendLine(" UH.DATA_NO = " & PI_DataNo & " AND ")
            strSQL.AppendLine(" UH.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")
            ' Every non-aggregated select column must appear here, including DK.URIK_FUGO because
            ' it is multiplied outside the SUM. Dropping one makes the statement invalid, and
            ' adding one splits the totals into more rows.
            strSQL.AppendLine("GROUP BY ")
            strSQL.AppendLine(" UH.KAISYA_CD, ")
            strSQL.AppendLine(" UH.SEQSK_CD, ")
            strSQL.AppendLine(" UH.TOKSK_CD, ")
            strSQL.AppendLine(" UH.SETL_YMD, ")
            strSQL.AppendLine(" UH.MON_SIMYMD, ")
            strSQL.AppendLine(" UH.DEN_YMD, ")
            strSQL.AppendLine(" UH.JIGYOU_CD, ")
            strSQL.AppendLine(" UH.DATA_NO, ")
            strSQL.AppendLine(" UB.DENKU_CD, ")
            strSQL.AppendLine(" UB.KAZEI_CD, ")
            strSQL.AppendLine(" UB.ZEIRIT, ")
            strSQL.AppendLine(" UH.SIME_TYPE, ")
            strSQL.AppendLine(" DK.URIK_FUGO, ")
            strSQL.AppendLine(" UH.KEIJO_FL ")

            errCom01 = m_Com01.RunSql(strSQL.ToString, 0)

            Select Case errCom01
                ' PrKeyErr means a row with the same primary key is already in R11 for this data,
                ' and it is reported as a duplicate registration.
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf & "(得意先売上入金累計　売上データNo[" & PI_DataNo & "])"
                    Exit Try

                Case Com01Def.Com01Err.LockErr
                    ' LockErr and every other non-Ok status return -255 with the data number in
                    ' the message.
                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" & vbCrLf & "(得意先売上入金累計　売上データNo[" & PI_DataNo & "])"
                    Exit Try

                Case Com01Def.Com01Err.Ok

                Case Else
                    PO_ErrMsg = "得意先売上入金累計の追加に失敗しました。" & vbCrLf & "(得意先売上入金累計　売上データNo[" & PI_DataNo & "])"
                    Exit Try

            End Select

            ' Reached only when RunSql returned Ok.
            intRtn = 0

        Catch ex As Exception
            ' The message carries this method's own name, taken from the current frame.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try

        Return intRtn

    End Function

    '********************************************************************************
    '　処理概要：得意先売上入金累計　削除
    '　引数　　：PI_KaisyaCd    -（入力）会社コード
    '　　　　　：PI_DataNo      -（入力）売上データNo
    '　　　　　：PI_IsIkkatuZei -（入力）一括税かどうか
    '　　　　　：PO_ErrMsg      -(出力)エラーメッセージ
    '　戻り値　：Minus値 = エラー, 0 = 正常
    '　備考　　：
    '********************************************************************************
    Private Function Delete_R11_URINYUKN(ByVal PI_KaisyaCd As String _
                                        , ByVal PI_DataNo As Integer _
                                        , ByVal PI_IsIkkatuZei As Boolean _
                                        , ByRef PO_ErrMsg As String _
                                        ) As Integer

        ' Same convention: -255 unless RunSql returns Ok.
        Dim intRtn As Integer = -255
        Dim errCom01 As Com01Def.Com01Err
        ' Built by plain string concatenation. Each fragment keeps its own leading or trailing
        ' space so keywords do not fuse.
        Dim strSQL As String

        Try
            PO_ErrMsg = ""

            strSQL = ""
            strSQL = strSQL & "DELETE FROM R11_URINYUKN "
            strSQL = strSQL & "WHERE "
            ' The data number is the only key besides the company. Every matching row for that
            ' number is a candidate, and the tax flag below picks which ones go.
            strSQL = strSQL & " DATA_NO = " & PI_DataNo & " AND "
            '一括税時の時は一括税伝票を削除
            If PI_IsIkkatuZei = True Then
                ' With PI_IsIkkatuZei True, only the bundled-tax row (DEN_BNR_CD '9', DENKU_CD
                ' '991') is removed. With False, rows whose class is '5' or whose code is 961, 971
                ' or 981 are removed. Example: rows for codes 511, 961 and 991 lose 991 on True
                ' and 511 plus 961 on False. Rows with any other code survive both branches.
                strSQL = strSQL & " DEN_BNR_CD = '9' AND "
                strSQL = strSQL & " DENKU_CD = '991' AND "
            Else
                ' The OR is parenthesised so that the DATA_NO and KAISYA_CD conditions apply to
                ' both alternatives.
                strSQL = strSQL & " ((DEN_BNR_CD = '5') OR "
                strSQL = strSQL & "  (DENKU_CD IN ('961', '971', '981'))) AND "
            End If
            ' Quotes in the company code are doubled, as in the other statements.
            strSQL = strSQL & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            ' No PrKeyErr case is handled here. Any status besides Ok and LockErr falls to the
            ' generic failure branch.
            errCom01 = m_Com01.RunSql(strSQL, 0)

            Select Case errCom01
                Case Com01Def.Com01Err.LockErr
                    ' The message is built in two steps, a headline and then the data number on a
                    ' new line.
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(得意先売上入金累計　売上データNo[" & PI_DataNo & "])"
                    Exit Try

                Case Com01Def.Com01Err.Ok

                Case Else
                    PO_ErrMsg = "得意先売上入金累計の更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(得意先売上入金累計　売上データNo[" & PI_DataNo & "])"
                    Exit Try

            End Select

            ' Reached only when RunSql returned Ok.
            intRtn = 0

        Catch ex As Exception
            ' The method name comes from the current frame, as in the functions above.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try

        Return intRtn

    End Function

#End Region

#Region "得意先請求累計"

    '********************************************************************************
    '　処理概要：得意先請求累計　追加
    '　引数　　：PI_KaisyaCd    -（入力）会社コード
    '　　　　　：PI_DataNo      -（入力）売上データNo
    '　　　　　：PI_MntYmd      -（入力）登録システム日付
    '　　　　　：PO_ErrMsg      -(出力)エラーメッセージ
    '　戻り値　：Minus値 = エラー, 0 = 正常
    '　備考　　：
    '********************************************************************************
    Private Function Insert_R12_SEIQ(ByVal PI_KaisyaCd As String _
                                    , ByVal PI_DataNo As Integer _
                                    , ByVal PI_MntYmd As String _
                                    , ByRef PO_ErrMsg As String _
                                    ) As Integer

        ' Same convention: -255 unless RunSql returns Ok.
        Dim intRtn As Integer = -255
        Dim errCom01 As Com01Def.Com01Err
        Dim strSQL As New StringBuilder()

        Try
            PO_ErrMsg = ""

            strSQL.Length = 0
            ' Same join, filter and sign handling as the R11 insert. The date columns differ: only
            ' SEIQ_YMD is written, and the settlement, month-closing and slip dates are not.
            strSQL.AppendLine("INSERT INTO R12_SEIQ (")
            strSQL.AppendLine(" KAISYA_CD, ")
            strSQL.AppendLine(" SEQSK_CD, ")
            strSQL.AppendLine(" TOKSK_CD, ")
            strSQL.AppendLine(" SEIQ_YMD, ")
            strSQL.AppendLine(" JIGYOU_CD, ")
            strSQL.AppendLine(" DEN_BNR_CD, ")
            strSQL.AppendLine(" DATA_NO, ")
            strSQL.AppendLine(" DENKU_CD, ")
            strSQL.AppendLine(" KAZEI_CD, ")
            strSQL.AppendLine(" ZEIRIT, ")
            strSQL.AppendLine(" SIME_TYPE, ")
            strSQL.AppendLine(" ZEIOFF, ")
            strSQL.AppendLine(" ZEI, ")
            strSQL.AppendLine(" IKKATUZEI, ")
            strSQL.AppendLine(" KEIJO_FL, ")
            strSQL.AppendLine(" MNT_PG_ID, ")
            strSQL.AppendLine(" MNT_PC_NM, ")
            strSQL.AppendLine(" TRK_YMD, ")
            strSQL.AppendLine(" MNT_YMD, ")
            strSQL.AppendLine(" INPMAN ")
            strSQL.AppendLine(") ")
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" UH.KAISYA_CD, ")
            strSQL.AppendLine(" UH.SEQSK_CD, ")
            strSQL.AppendLine(" UH.TOKSK_CD, ")
            ' SEIQ_YMD takes the header's SIME_YMD. That column is therefore in the GROUP BY below
            ' in place of the three date columns that R11 groups by.
            strSQL.AppendLine(" UH.SIME_YMD AS SEIQ_YMD, ")
            strSQL.AppendLine(" UH.JIGYOU_CD, ")
            strSQL.AppendLine(" LEFT(UB.DENKU_CD, 1) AS DEN_BNR_CD, ")
            strSQL.AppendLine(" UH.DATA_NO, ")
            strSQL.AppendLine(" UB.DENKU_CD, ")
            strSQL.AppendLine(" UB.KAZEI_CD, ")
            strSQL.AppendLine(" UB.ZEIRIT, ")
            strSQL.AppendLine(" UH.SIME_TYPE, ")
            ' Signed with URIK_FUGO, the same factor as R11, so for any one sales number both
            ' tables receive the same totals per group.
            strSQL.AppendLine(" (SUM(UB.ZEIOFF) * DK.URIK_FUGO) AS ZEIOFF, ")
            strSQL.AppendLine(" (SUM(UB.ZEI) * DK.URIK_FUGO) AS ZEI, ")
            strSQL.AppendLine(" (SUM(UB.IKKATUZEI) * DK.URIK_FUGO) AS IKKATUZEI, ")
            strSQL.AppendLine(" UH.KEIJO_FL, ")
            ' Same maintenance values as R11: literal 'C22', terminal name and input person from
            ' the globals, and PI_MntYmd for both dates.
            strSQL.AppendLine(" 'C22', ")
            strSQL.AppendLine(" '" & Replace(gstrTanmatuName, "'", "''") & "', ")
            strSQL.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "' AS TRK_YMD, ")
            strSQL.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "' AS MNT_YMD, ")
            strSQL.AppendLine(" '" & Replace(gstrInpMan, "'", "''") & "' AS INPMAN ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D11_URI_HD AS UH ")
            strSQL.AppendLine(" INNER JOIN D12_URI_BD AS UB ON ")
            strSQL.AppendLine("  (UH.KAISYA_CD = UB.KAISYA_CD AND ")
            strSQL.AppendLine("   UH.DATA_NO = UB.DATA_NO) ")
            strSQL.AppendLine(" INNER JOIN C06_DENKU AS DK ON ")
            strSQL.AppendLine("  (UB.KAISYA_CD = DK.KAISYA_CD AND ")
            strSQL.AppendLine("   UB.DENKU_CD = DK.DENKU_CD) ")
            strSQL.AppendLine("WHERE ")
            ' As in R11, codes with a zero URIK_FUGO contribute no row.
            strSQL.AppendLine(" DK.URIK_FUGO <> 0 AND ")
            strSQL.AppendLine(" UH.DATA_NO = " & PI_DataNo & " AND ")
            strSQL.AppendLine(" UH.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")
            ' Must match the non-aggregated select list exactly, with UH.SIME_YMD standing in for
            ' the three date columns.
            strSQL.AppendLine("GROUP BY ")
            strSQL.AppendLine(" UH.KAISYA_CD, ")
            strSQL.AppendLine(" UH.SEQSK_CD, ")
            strSQL.AppendLine(" UH.TOKSK_CD, ")
            strSQL.AppendLine(" UH.SIME_YMD, ")
            strSQL.AppendLine(" UH.JIGYOU_CD, ")
            strSQL.AppendLine(" UH.DATA_NO, ")
            strSQL.AppendLine(" UB.DENKU_CD, ")
            strSQL.AppendLine(" UB.KAZEI_CD, ")
            strSQL.AppendLine(" UB.ZEIRIT, ")
            strSQL.AppendLine(" UH.SIME_TYPE, ")
            strSQL.AppendLine(" DK.URIK_FUGO, ")
            strSQL.AppendLine(" UH.KEIJO_FL ")

            errCom01 = m_Com01.RunSql(strSQL.ToString, 0)

            Select Case errCom01
                ' A duplicate key in R12 is reported with the data number, and the function
                ' returns -255.
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf & "(得意先請求累計　売上データNo[" & PI_DataNo & "])"
                    Exit Try

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" & vbCrLf & "(得意先請求累計　売上データNo[" & PI_DataNo & "])"
                    Exit Try

                Case Com01Def.Com01Err.Ok

                Case Else
                    PO_ErrMsg = "得意先請求累計の追加に失敗しました。" & vbCrLf & "(得意先請求累計　売上データNo[" & PI_DataNo & "])"
                    Exit Try

            End Select

            ' Reached only when RunSql returned Ok.
            intRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try

        Return intRtn

    End Function

    '********************************************************************************
    '　処理概要：得意先請求累計　削除
    '　引数　　：PI_KaisyaCd    -（入力）会社コード
    '　　　　　：PI_DataNo      -（入力）売上データNo
    '　　　　　：PI_IsIkkatuZei -（入力）一括税かどうか
    '　　　　　：PO_ErrMsg      -(出力)エラーメッセージ
    '　戻り値　：Minus値 = エラー, 0 = 正常
    '　備考　　：
    '********************************************************************************
    Private Function Delete_R12_SEIQ(ByVal PI_KaisyaCd As String _
                                    , ByVal PI_DataNo As Integer _
                                    , ByVal PI_IsIkkatuZei As Boolean _
                                    , ByRef PO_ErrMsg As String _
                                    ) As Integer

        ' Same convention: -255 unless RunSql returns Ok.
        Dim intRtn As Integer = -255
        Dim errCom01 As Com01Def.Com01Err
        Dim strSQL As String

        Try
            PO_ErrMsg = ""

            strSQL = ""
            strSQL = strSQL & "DELETE FROM R12_SEIQ "
            strSQL = strSQL & "WHERE "
            ' Same filter shape as Delete_R11_URINYUKN applied to R12, so one call pattern can
            ' clear both tables.
            strSQL = strSQL & " DATA_NO = " & PI_DataNo & " AND "
            '一括税時の時は一括税伝票を削除
            If PI_IsIkkatuZei = True Then
                ' The bundled-tax branch targets code '991', the same code as for R11.
                strSQL = strSQL & " DEN_BNR_CD = '9' AND "
                strSQL = strSQL & " DENKU_CD = '991' AND "
            Else
                ' The non-bundled branch removes class '5' rows and codes 961, 971 and 981. The
                ' parentheses keep the OR inside the outer AND chain.
                strSQL = strSQL & " ((DEN_BNR_CD = '5') OR "
                strSQL = strSQL & "  (DENKU_CD IN ('961', '971', '981'))) AND "
            End If
            strSQL = strSQL & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            ' Only LockErr has its own message. Every other non-Ok status is reported as a generic
            ' update failure.
            errCom01 = m_Com01.RunSql(strSQL, 0)

            Select Case errCom01
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(得意先請求累計　売上データNo[" & PI_DataNo & "])"
                    Exit Try

                Case Com01Def.Com01Err.Ok

                Case Else
                    PO_ErrMsg = "得意先請求累計の更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(得意先請求累計　売上データNo[" & PI_DataNo & "])"
                    Exit Try

            End Select

            ' Reached only when RunSql returned Ok.
            intRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try

        Return intRtn

    End Function

#End Region

#Region "得意先売上入金前受累計"

    '********************************************************************************
    '　処理概要：得意先売上入金前受累計　追加
    '　引数　　：PI_KaisyaCd    -（入力）会社コード
    '　　　　　：PI_DataNo      -（入力）売上データNo
    '　　　　　：PI_MntYmd      -（入力）登録システム日付
    '　　　　　：PO_ErrMsg      -(出力)エラーメッセージ
    '　戻り値　：Minus値 = エラー, 0 = 正常
    '　備考　　：
    '********************************************************************************
    Private Function Insert_R14_URINYUKNMAE(ByVal PI_KaisyaCd As String _
                                            , ByVal PI_DataNo As Integer _
                                            , ByVal PI_MntYmd As String _
                                            , ByRef PO_ErrMsg As String _
                                            ) As Integer

        ' Same convention: -255 unless RunSql returns Ok.
        Dim intRtn As Integer = -255
        Dim errCom01 As Com01Def.Com01Err
        Dim strSQL As String

        Try
            PO_ErrMsg = ""

            strSQL = ""
            ' Built by concatenation without line breaks, so each fragment carries its own
            ' spacing. Unlike R11 and R12, no MNT_PG_ID or MNT_PC_NM column is written, so
            ' gstrTanmatuName is not used here.
            strSQL = strSQL & "INSERT INTO R14_URINYUKNMAE ("
            strSQL = strSQL & " KAISYA_CD, "
            strSQL = strSQL & " SEQSK_CD, "
            strSQL = strSQL & " TOKSK_CD, "
            strSQL = strSQL & " SETL_YMD, "
            strSQL = strSQL & " MON_SIMYMD, "
            strSQL = strSQL & " DEN_YMD, "
            strSQL = strSQL & " JIGYOU_CD, "
            strSQL = strSQL & " DEN_BNR_CD, "
            strSQL = strSQL & " DATA_NO, "
            strSQL = strSQL & " DENKU_CD, "
            strSQL = strSQL & " KAZEI_CD, "
            strSQL = strSQL & " ZEIRIT, "
            strSQL = strSQL & " SIME_TYPE, "
            strSQL = strSQL & " ZEIOFF, "
            strSQL = strSQL & " ZEI, "
            strSQL = strSQL & " IKKATUZEI, "
            strSQL = strSQL & " KEIJO_FL, "
            strSQL = strSQL & " TRK_YMD, "
            strSQL = strSQL & " MNT_YMD, "
            strSQL = strSQL & " INPMAN "
            strSQL = strSQL & ") "
            strSQL = strSQL & "SELECT "
            strSQL = strSQL & " UH.KAISYA_CD, "
            strSQL = strSQL & " UH.SEQSK_CD, "
            strSQL = strSQL & " UH.TOKSK_CD, "
            strSQL = strSQL & " UH.SETL_YMD, "
            strSQL = strSQL & " UH.MON_SIMYMD, "
            strSQL = strSQL & " UH.DEN_YMD, "
            strSQL = strSQL & " UH.JIGYOU_CD, "
            ' The class is again the first character of the slip code, which
            ' Delete_R14_URINYUKNMAE filters on.
            strSQL = strSQL & " LEFT(UB.DENKU_CD, 1) AS DEN_BNR_CD, "
            strSQL = strSQL & " UH.DATA_NO, "
            strSQL = strSQL & " UB.DENKU_CD, "
            strSQL = strSQL & " UB.KAZEI_CD, "
            strSQL = strSQL & " UB.ZEIRIT, "
            strSQL = strSQL & " UH.SIME_TYPE, "
            ' The sums are signed with MUKE_FUGO instead of URIK_FUGO. Example: ZEI lines of 80
            ' and 20 under a code with MUKE_FUGO 1 store ZEI 100.
            strSQL = strSQL & " (SUM(UB.ZEIOFF) * DK.MUKE_FUGO) AS ZEIOFF, "
            strSQL = strSQL & " (SUM(UB.ZEI) * DK.MUKE_FUGO) AS ZEI, "
            strSQL = strSQL & " (SUM(UB.IKKATUZEI) * DK.MUKE_FUGO) AS IKKATUZEI, "
            strSQL = strSQL & " UH.KEIJO_FL, "
            ' PI_MntYmd fills both TRK_YMD and MNT_YMD, and INPMAN comes from the global
            ' gstrInpMan.
            strSQL = strSQL & " '" & Replace(PI_MntYmd, "'", "''") & "' AS TRK_YMD, "
            strSQL = strSQL & " '" & Replace(PI_MntYmd, "'", "''") & "' AS MNT_YMD, "
            strSQL = strSQL & " '" & Replace(gstrInpMan, "'", "''") & "' AS INPMAN "
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " D11_URI_HD AS UH "
            strSQL = strSQL & " INNER JOIN D12_URI_BD AS UB ON "
            strSQL = strSQL & "  (UH.KAISYA_CD = UB.KAISYA_CD AND "
            strSQL = strSQL & "   UH.DATA_NO = UB.DATA_NO) "
            strSQL = strSQL & " INNER JOIN C06_DENKU AS DK ON "
            strSQL = strSQL & "  (UB.KAISYA_CD = DK.KAISYA_CD AND "
            strSQL = strSQL & "   UB.DENKU_CD = DK.DENKU_CD) "
            strSQL = strSQL & "WHERE "
            ' Codes with a zero MUKE_FUGO are excluded. A slip code can therefore appear in R11
            ' and R12 but not in R14, or the other way round, depending on its two factors.
            strSQL = strSQL & " DK.MUKE_FUGO <> 0 AND "
            strSQL = strSQL & " UH.DATA_NO = " & PI_DataNo & " AND "
            strSQL = strSQL & " UH.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "
            ' DK.MUKE_FUGO is grouped because it multiplies the sums outside the aggregate.
            strSQL = strSQL & "GROUP BY "
            strSQL = strSQL & " UH.KAISYA_CD, "
            strSQL = strSQL & " UH.SEQSK_CD, "
            strSQL = strSQL & " UH.TOKSK_CD, "
            strSQL = strSQL & " UH.SETL_YMD, "
            strSQL = strSQL & " UH.MON_SIMYMD, "
            strSQL = strSQL & " UH.DEN_YMD, "
            strSQL = strSQL & " UH.JIGYOU_CD, "
            strSQL = strSQL & " UH.DATA_NO, "
            strSQL = strSQL & " UB.DENKU_CD, "
            strSQL = strSQL & " UB.KAZEI_CD, "
            strSQL = strSQL & " UB.ZEIRIT, "
            strSQL = strSQL & " UH.SIME_TYPE, "
            strSQL = strSQL & " DK.MUKE_FUGO, "
            strSQL = strSQL & " UH.KEIJO_FL "

            ' The SQL string is passed as built, with no line breaks.
            errCom01 = m_Com01.RunSql(strSQL, 0)

            Select Case errCom01
                ' A duplicate key in R14 gets the duplicate-registration message, and the function
                ' returns -255.
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf & "(得意先売上入金前受累計　売上データNo[" & PI_DataNo & "])"
                    Exit Try

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" & vbCrLf & "(得意先売上入金前受累計　売上データNo[" & PI_DataNo & "])"
                    Exit Try

                Case Com01Def.Com01Err.Ok

                Case Else
                    PO_ErrMsg = "得意先売上入金前受累計の追加に失敗しました。" & vbCrLf & "(得意先売上入金前受累計　売上データNo[" & PI_DataNo & "])"
                    Exit Try

            End Select

            ' Reached only when RunSql returned Ok.
            intRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try

        Return intRtn

    End Function

    '********************************************************************************
    '　処理概要：得意先売上入金前受累計　削除
    '　引数　　：PI_KaisyaCd    -（入力）会社コード
    '　　　　　：PI_DataNo      -（入力）売上データNo
    '　　　　　：PI_IsIkkatuZei -（入力）一括税かどうか
    '　　　　　：PO_ErrMsg      -(出力)エラーメッセージ
    '　戻り値　：Minus値 = エラー, 0 = 正常
    '　備考　　：
    '********************************************************************************
    Private Function Delete_R14_URINYUKNMAE(ByVal PI_KaisyaCd As String _
                                            , ByVal PI_DataNo As Integer _
                                            , ByVal PI_IsIkkatuZei As Boolean _
                                            , ByRef PO_ErrMsg As String _
                                            ) As Integer

        ' Same convention: -255 unless RunSql returns Ok.
        Dim intRtn As Integer = -255
        Dim errCom01 As Com01Def.Com01Err
        Dim strSQL As String

        Try
            PO_ErrMsg = ""

            strSQL = ""
            strSQL = strSQL & "DELETE FROM R14_URINYUKNMAE "
            strSQL = strSQL & "WHERE "
            ' As in the R11 and R12 deletes, the data number and the company are the fixed keys.
            strSQL = strSQL & " DATA_NO = " & PI_DataNo & " AND "
            '一括税時の時は一括税伝票を削除
            If PI_IsIkkatuZei = True Then
                ' The bundled-tax branch here targets DENKU_CD '992', not the '991' used for R11
                ' and R12. The non-bundled branch matches theirs.
                strSQL = strSQL & " DEN_BNR_CD = '9' AND "
                strSQL = strSQL & " DENKU_CD = '992' AND "
            Else
                strSQL = strSQL & " ((DEN_BNR_CD = '5') OR "
                strSQL = strSQL & "  (DENKU_CD IN ('961', '971', '981'))) AND "
            End If
            strSQL = strSQL & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            ' Only LockErr has its own message. Other non-Ok statuses are reported as a generic
            ' update failure.
            errCom01 = m_Com01.RunSql(strSQL, 0)

            Select Case errCom01
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(得意先売上入金前受累計　売上データNo[" & PI_DataNo & "])"
                    Exit Try

                Case Com01Def.Com01Err.Ok

                Case Else
                    PO_ErrMsg = "得意先売上入金前受累計の更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(得意先売上入金前受累計　売上データNo[" & PI_DataNo & "])"
                    Exit Try

            End Select

            ' Reached only when RunSql returned Ok.
            intRtn = 0

        Catch ex As Exception
            ' The method name is appended from the current frame, as elsewhere.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try

        Return intRtn

    End Function

#End Region

End Class
