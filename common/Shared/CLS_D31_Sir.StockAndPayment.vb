' Maintains records derived from a purchase slip by building SQL text and running it through
' m_Com01.RunSql. It writes per-warehouse, per-product stock ledger rows in R31_SOUKO_HIN for a
' slip's body lines and, separately, for its returns. It also writes and removes payment-schedule
' rows in R23_KESAI_YOTEI and increments usage counters in M34_CHOKUSOSAKI. Each method sets its
' result to -255, clears PO_ErrMsg, turns RunSql's lock, duplicate-key and other non-Ok codes into
' a Japanese message naming the record, and returns 0 only after RunSql reports Ok. Each ledger
' insert has a delete keyed on the same slip number: the purchase pair uses DEN_BNR_CD '1', and
' the return pair uses DENKU_CD '830'.
Option Explicit On

Imports FarPoint.Win.Spread
Imports System.Data.SqlClient

Partial Public Class CLS_D31_Sir

    ''' <summary>
    ''' 倉庫商品累計の追加処理(仕入データ分)
    ''' </summary>
    ''' <param name="PI_KaisyaCd">処理対象の会社コード</param>
    ''' <param name="PI_DataNo">処理対象の仕入データNo</param>
    ''' <param name="PI_MntYmd">処理対象の処理日付</param>
    ''' <param name="PO_ErrMsg">エラー時のメッセージ</param>
    ''' <returns>0：正常終了、0以外：異常終了</returns>
    Public Function Insert_R31_SOUKO_HIN_Sir(PI_KaisyaCd As String, PI_DataNo As Integer, PI_MntYmd As String,
                                   ByRef PO_ErrMsg As String) As Integer
        ' Starting at -255 means any Exit Try or caught exception returns a nonzero failure; only
        ' the assignment after a successful RunSql replaces it with 0.
        Insert_R31_SOUKO_HIN_Sir = -255
        Dim Com01Err As Com01Def.Com01Err
        Dim strSQL As New Text.StringBuilder
        Try
            '初期処理
            PO_ErrMsg = ""

            '----------------------------------------
            'INSERT文作成
            '----------------------------------------
            strSQL.Length = 0
            ' A single INSERT ... SELECT writes one R31 row for each group of the slip's body
            ' lines that share warehouse, product, slip category and product type, so the whole
            ' slip is posted by one statement rather than by a loop.
            strSQL.AppendLine("INSERT INTO R31_SOUKO_HIN (")
            strSQL.AppendLine(" KAISYA_CD, ")
            strSQL.AppendLine(" SOUKO_CD, ")
            strSQL.AppendLine(" HIN_CD, ")
            strSQL.AppendLine(" DEN_YMD, ")
            strSQL.AppendLine(" INOUT_YMD, ")
            strSQL.AppendLine(" DEN_BNR_CD, ")
            strSQL.AppendLine(" DATA_NO, ")
            strSQL.AppendLine(" DENKU_CD, ")
            strSQL.AppendLine(" HIN_SYU_CD, ")
            strSQL.AppendLine(" SUR, ")
            strSQL.AppendLine(" ZEIOFF, ")
            strSQL.AppendLine(" TRK_YMD, ")
            strSQL.AppendLine(" MNT_YMD, ")
            strSQL.AppendLine(" INPMAN ")
            strSQL.AppendLine(") ")
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" D31.KAISYA_CD, ")
            strSQL.AppendLine(" D32.SOUKO_CD, ")
            strSQL.AppendLine(" D32.HIN_CD, ")
            strSQL.AppendLine(" D31.DEN_YMD, ")
            ' INOUT_YMD takes HAIT_YMD unless it is blank after trailing spaces are trimmed, so a
            ' slip with a blank HAIT_YMD is recorded as moving on its DEN_YMD. A NULL HAIT_YMD
            ' does not match '' and passes through as NULL.
            strSQL.AppendLine(" (CASE RTRIM(D31.HAIT_YMD) ")
            strSQL.AppendLine("   WHEN '' THEN D31.DEN_YMD ")
            strSQL.AppendLine("   ELSE D31.HAIT_YMD ")
            strSQL.AppendLine("  END) AS INOUT_YMD, ")
            ' DEN_BNR_CD is the first character of DENKU_CD, for example '110' gives '1'.
            ' Delete_R31_SOUKO_HIN_Sir later selects rows by this value being '1'.
            strSQL.AppendLine(" LEFT(D32.DENKU_CD, 1) AS DEN_BNR_CD, ")
            strSQL.AppendLine(" D31.DATA_NO, ")
            strSQL.AppendLine(" D32.DENKU_CD, ")
            strSQL.AppendLine(" D32.HIN_SYU_CD, ")
            ' Quantity is summed over the group and then multiplied by the two sign columns from
            ' C06_DENKU. For example, lines of 3 and 2 under SUR_FUGO -1 and ZAIK_FUGO 1 post SUR
            ' -5.
            strSQL.AppendLine(" (SUM(D32.SUR) * C06.SUR_FUGO * C06.ZAIK_FUGO) AS SUR, ")
            ' The LEFT JOIN gives NULL when no M62_HIN_SYU row matches, and ISNULL turns that into
            ' 0 before the comparison. When the category equals FKDef.genmHinSyuBnr.Rent_Ikkatu,
            ' the posted amount is 0 whatever the line amounts are; any other category posts the
            ' summed recalculated amount with the same sign product as SUR.
            strSQL.AppendLine(" (CASE ISNULL(HNS.HIN_SYU_BNR," & 0 & ") ")       '品種分類が101のとき税抜金額は０円に
            strSQL.AppendLine("   WHEN " & FKDef.genmHinSyuBnr.Rent_Ikkatu & " THEN 0 ")
            strSQL.AppendLine("   ELSE (SUM(D32.RECALC_ZEIOFF) * C06.SUR_FUGO * C06.ZAIK_FUGO) ")
            strSQL.AppendLine("  END) AS ZEIOFF, ")
            ' TRK_YMD and MNT_YMD both take PI_MntYmd, and INPMAN takes FK01.gstrInpMan. Each is
            ' embedded as a text literal with its single quotes doubled so the statement stays
            ' well formed.
            strSQL.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "' AS TRK_YMD, ")
            strSQL.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "' AS MNT_YMD, ")
            strSQL.AppendLine(" '" & Replace(FK01.gstrInpMan, "'", "''") & "' AS INPMAN ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D31_SIR_HD AS D31 ")
            ' The joined source is a derived table holding only this slip's body lines, filtered
            ' by slip number and company inside it, so the per-line recalculation runs on just
            ' those rows.
            strSQL.AppendLine(" INNER JOIN ( ")
            '---------------------------------------------------------------------------------------------------------
            strSQL.AppendLine("")
            strSQL.AppendLine("/* ↓ 端数処理前の税抜金額を再計算した仕入ボディの結果セット ↓ */ ")
            strSQL.AppendLine("SELECT")
            strSQL.AppendLine(" D32.KAISYA_CD, D32.DATA_NO, D32.SOUKO_CD, D32.HIN_CD, D32.DENKU_CD, D32.HIN_SYU_CD, ")
            strSQL.AppendLine(" D32.SUR, ")
            ' RECALC_ZEIOFF recomputes each line as quantity times tax-exclusive unit price
            ' instead of using the stored ZEIOFF; for example, SUR 3 and TANKA_ZEIOFF 120.5 give
            ' 361.5. When either factor is 0 the product would be 0, so the stored ZEIOFF is kept,
            ' which lets lines with no quantity or no unit price still post their amount.
            strSQL.AppendLine(" (CASE ")
            strSQL.AppendLine("   WHEN ((D32.SUR = 0) OR (D32.TANKA_ZEIOFF = 0)) THEN D32.ZEIOFF ")
            strSQL.AppendLine("   ELSE (D32.SUR * D32.TANKA_ZEIOFF) ")
            strSQL.AppendLine("  END) AS RECALC_ZEIOFF ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D32_SIR_BD AS D32 ")
            strSQL.AppendLine("WHERE ")
            ' The slip number is embedded as a bare integer and the company code as a quoted
            ' literal, the same as in the outer WHERE, so the derived table and the header pick
            ' the same slip.
            strSQL.AppendLine(" D32.DATA_NO = " & CStr(PI_DataNo) & " AND ")
            strSQL.AppendLine(" D32.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")
            strSQL.AppendLine("/* ↑ 端数処理前の税抜金額を再計算した仕入ボディの結果セット ↑ */ ")
            strSQL.AppendLine("")
            '---------------------------------------------------------------------------------------------------------
            strSQL.AppendLine(" ) AS D32 ON ")
            strSQL.AppendLine("  (D31.KAISYA_CD = D32.KAISYA_CD AND ")
            strSQL.AppendLine("   D31.DATA_NO = D32.DATA_NO) ")
            ' The inner joins to C06_DENKU and M52_HIN drop any body line whose slip category or
            ' product code has no row for the same company, so such lines post nothing to R31.
            strSQL.AppendLine(" INNER JOIN C06_DENKU AS C06 ON ")
            strSQL.AppendLine("  (D32.KAISYA_CD = C06.KAISYA_CD AND ")
            strSQL.AppendLine("   D32.DENKU_CD = C06.DENKU_CD) ")
            strSQL.AppendLine(" INNER JOIN M52_HIN AS M52 ON ")
            strSQL.AppendLine("  (D32.KAISYA_CD = M52.KAISYA_CD AND ")
            strSQL.AppendLine("   D32.HIN_CD = M52.HIN_CD) ")
            strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            ' The product type lookup is keyed on PI_KaisyaCd, the slip's company.
            strSQL.AppendLine("  D32.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")
            ' Lines with a blank warehouse or product code, or whose C06 sign is zero, are
            ' excluded. A slip whose lines are all excluded inserts no rows.
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" D31.DATA_NO = " & CStr(PI_DataNo) & " AND ")
            strSQL.AppendLine(" RTRIM(D32.SOUKO_CD) <> '' AND ")
            strSQL.AppendLine(" RTRIM(D32.HIN_CD) <> '' AND ")
            strSQL.AppendLine(" C06.SUR_FUGO <> 0 AND ")
            strSQL.AppendLine(" C06.ZAIK_FUGO <> 0 AND ")
            strSQL.AppendLine(" D31.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")
            ' HAIT_YMD, HIN_SYU_BNR and the two sign columns are in the GROUP BY so that the CASE
            ' expressions and multiplications in the select list can use them outside an
            ' aggregate.
            strSQL.AppendLine("GROUP BY ")
            strSQL.AppendLine(" D31.KAISYA_CD, ")
            strSQL.AppendLine(" D32.SOUKO_CD, ")
            strSQL.AppendLine(" D32.HIN_CD, ")
            strSQL.AppendLine(" D31.DEN_YMD, ")
            strSQL.AppendLine(" D31.HAIT_YMD, ")
            strSQL.AppendLine(" D31.DATA_NO, ")
            strSQL.AppendLine(" D32.DENKU_CD, ")
            strSQL.AppendLine(" D32.HIN_SYU_CD, ")
            strSQL.AppendLine(" HNS.HIN_SYU_BNR, ")
            strSQL.AppendLine(" C06.SUR_FUGO, C06.ZAIK_FUGO ")

            'SQL実行
            Com01Err = m_Com01.RunSql(strSQL.ToString, 0)
            ' The three branches separate a duplicate key, a lock held elsewhere and any other
            ' non-Ok code. Each appends the slip number and leaves the result at -255.
            If Com01Err = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf &
                            "(倉庫商品累計(仕入データ分)　仕入データNo[" & CStr(PI_DataNo) & "])"
                Exit Try
            ElseIf Com01Err = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" & vbCrLf &
                            "(倉庫商品累計(仕入データ分)　仕入データNo[" & CStr(PI_DataNo) & "])"
                Exit Try
            ElseIf Com01Err <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "倉庫商品累計の追加に失敗しました。" & vbCrLf &
                            "(倉庫商品累計(仕入データ分)　仕入データNo[" & CStr(PI_DataNo) & "])"
                Exit Try
            End If

            Insert_R31_SOUKO_HIN_Sir = 0


        Catch ex As Exception
            ' Frame 0 of a stack trace taken here is this method, so the message combines the
            ' exception text with the class and method name; the result stays -255.
            Dim oST As New System.Diagnostics.StackTrace
            Dim oSF As System.Diagnostics.StackFrame = oST.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        oSF.GetMethod.ReflectedType.ToString & vbNewLine &
                        oSF.GetMethod.Name

        End Try

    End Function

    ''' <summary>
    ''' 倉庫商品累計の追加処理(返却データ分)
    ''' </summary>
    ''' <param name="PI_KaisyaCd">処理対象の会社コード</param>
    ''' <param name="PI_DataNo">処理対象の仕入データNo</param>
    ''' <param name="PI_MntYmd">処理対象の処理日付</param>
    ''' <param name="PO_ErrMsg">エラー時のメッセージ</param>
    ''' <returns>0：正常終了、0以外：異常終了</returns>
    Public Function Insert_R31_SOUKO_HIN_Henkyak(PI_KaisyaCd As String, PI_DataNo As Integer, PI_MntYmd As String,
                                   ByRef PO_ErrMsg As String) As Integer
        Insert_R31_SOUKO_HIN_Henkyak = -255
        Dim Com01Err As Com01Def.Com01Err
        Dim strSQL As New Text.StringBuilder
        Try
            '初期処理
            PO_ErrMsg = ""

            '----------------------------------------
            'INSERT文作成
            '----------------------------------------
            strSQL.Length = 0
            ' Returned quantities from D33_SIR_HENKYAK are posted as R31 rows, one for each
            ' warehouse, product, product type and return date of the slip. All of them get the
            ' fixed DEN_BNR_CD '8' and DENKU_CD '830' instead of each line's own category.
            strSQL.AppendLine("INSERT INTO R31_SOUKO_HIN (")
            strSQL.AppendLine(" KAISYA_CD, ")
            strSQL.AppendLine(" SOUKO_CD, ")
            strSQL.AppendLine(" HIN_CD, ")
            strSQL.AppendLine(" DEN_YMD, ")
            strSQL.AppendLine(" INOUT_YMD, ")
            strSQL.AppendLine(" DEN_BNR_CD, ")
            strSQL.AppendLine(" DATA_NO, ")
            strSQL.AppendLine(" DENKU_CD, ")
            strSQL.AppendLine(" HIN_SYU_CD, ")
            strSQL.AppendLine(" SUR, ")
            strSQL.AppendLine(" ZEIOFF, ")
            strSQL.AppendLine(" TRK_YMD, ")
            strSQL.AppendLine(" MNT_YMD, ")
            strSQL.AppendLine(" INPMAN ")
            strSQL.AppendLine(") ")
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" D32.KAISYA_CD, ")
            strSQL.AppendLine(" D32.SOUKO_CD, ")
            strSQL.AppendLine(" D32.HIN_CD, ")
            ' The return date fills both DEN_YMD and INOUT_YMD and is part of the grouping, so
            ' returns of the same product on different dates post separate rows.
            strSQL.AppendLine(" D33.HENK_YMD, ")
            strSQL.AppendLine(" D33.HENK_YMD, ")
            strSQL.AppendLine(" '8' AS DEN_BNR_CD, ")
            strSQL.AppendLine(" D32.DATA_NO, ")
            strSQL.AppendLine(" '830' AS DENKU_CD, ")
            strSQL.AppendLine(" D32.HIN_SYU_CD, ")
            ' The sign product comes from the C06 row for '830', so every returned quantity is
            ' signed the same way; for example, returns of 2 and 1 on one date under signs -1 and
            ' 1 post -3. ZEIOFF is always 0 for these rows.
            strSQL.AppendLine(" (SUM(D33.HENK_SUR) * C06.SUR_FUGO * C06.ZAIK_FUGO) AS SUR, ")
            strSQL.AppendLine(" 0 AS ZEIOFF, ")
            strSQL.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "' AS TRK_YMD, ")
            strSQL.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "' AS MNT_YMD, ")
            strSQL.AppendLine(" '" & Replace(FK01.gstrInpMan, "'", "''") & "' AS INPMAN ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D32_SIR_BD AS D32 ")
            ' Each return row is matched to its body line by company, slip number and MEI_SEQ, and
            ' the warehouse and product come from that line. Body lines without returns contribute
            ' nothing.
            strSQL.AppendLine(" INNER JOIN D33_SIR_HENKYAK AS D33 ON ")
            strSQL.AppendLine("  (D32.KAISYA_CD = D33.KAISYA_CD AND ")
            strSQL.AppendLine("   D32.DATA_NO = D33.DATA_NO AND ")
            strSQL.AppendLine("   D32.MEI_SEQ = D33.MEI_SEQ) ")
            ' C06 is joined on constants rather than on D32 columns, so it acts as a lookup of the
            ' '830' signs for PI_KaisyaCd. If that row is missing, the join yields no rows and
            ' nothing is inserted.
            strSQL.AppendLine(" INNER JOIN C06_DENKU AS C06 ON ")
            strSQL.AppendLine("  (C06.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' AND ")
            strSQL.AppendLine("   C06.DENKU_CD = '830') ")
            strSQL.AppendLine(" INNER JOIN M52_HIN AS M52 ON ")
            strSQL.AppendLine("  (D32.KAISYA_CD = M52.KAISYA_CD AND ")
            strSQL.AppendLine("   D32.HIN_CD = M52.HIN_CD) ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" D32.DATA_NO = " & CStr(PI_DataNo) & " AND ")
            strSQL.AppendLine(" RTRIM(D32.SOUKO_CD) <> '' AND ")
            strSQL.AppendLine(" RTRIM(D32.HIN_CD) <> '' AND ")
            strSQL.AppendLine(" C06.SUR_FUGO <> 0 AND ")
            strSQL.AppendLine(" C06.ZAIK_FUGO <> 0 AND ")
            strSQL.AppendLine(" D32.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")
            strSQL.AppendLine("GROUP BY ")
            strSQL.AppendLine(" D32.KAISYA_CD, ")
            strSQL.AppendLine(" D32.SOUKO_CD, ")
            strSQL.AppendLine(" D32.HIN_CD, ")
            strSQL.AppendLine(" D33.HENK_YMD, ")
            strSQL.AppendLine(" D32.DATA_NO, ")
            strSQL.AppendLine(" D32.HIN_SYU_CD, ")
            strSQL.AppendLine(" C06.SUR_FUGO, C06.ZAIK_FUGO ")

            'SQL実行
            Com01Err = m_Com01.RunSql(strSQL.ToString, 0)
            If Com01Err = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf &
                            "(倉庫商品累計(返却データ分)　仕入データNo[" & CStr(PI_DataNo) & "])"
                Exit Try
            ElseIf Com01Err = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" & vbCrLf &
                            "(倉庫商品累計(返却データ分)　仕入データNo[" & CStr(PI_DataNo) & "])"
                Exit Try
            ElseIf Com01Err <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "倉庫商品累計の追加に失敗しました。" & vbCrLf &
                            "(倉庫商品累計(返却データ分)　仕入データNo[" & CStr(PI_DataNo) & "])"
                Exit Try
            End If

            Insert_R31_SOUKO_HIN_Henkyak = 0


        Catch ex As Exception
            Dim oST As New System.Diagnostics.StackTrace
            Dim oSF As System.Diagnostics.StackFrame = oST.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        oSF.GetMethod.ReflectedType.ToString & vbNewLine &
                        oSF.GetMethod.Name

        End Try

    End Function

    ''' <summary>
    ''' 倉庫商品累計の削除処理(仕入データ分)
    ''' </summary>
    ''' <param name="PI_KaisyaCd">処理対象の会社コード</param>
    ''' <param name="PI_DataNo">処理対象の仕入データNo</param>
    ''' <param name="PO_ErrMsg">エラー時のメッセージ</param>
    ''' <returns>0：正常終了、0以外：異常終了</returns>
    Public Function Delete_R31_SOUKO_HIN_Sir(PI_KaisyaCd As String, PI_DataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        Delete_R31_SOUKO_HIN_Sir = -255
        Dim strSQL As New System.Text.StringBuilder
        Dim Com01Err As Com01Def.Com01Err
        Try
            PO_ErrMsg = ""

            'DELETE文作成
            strSQL.Length = 0
            ' Removes the slip's R31 rows whose DEN_BNR_CD is '1'. Rows written by the return
            ' insert carry '8' and are left for Delete_R31_SOUKO_HIN_Henkyak.
            strSQL.AppendLine("DELETE FROM R31_SOUKO_HIN ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" DEN_BNR_CD = '1' AND ")
            strSQL.AppendLine(" DATA_NO = " & CStr(PI_DataNo) & " AND ")
            strSQL.AppendLine(" KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")

            'SQL実行
            Com01Err = m_Com01.RunSql(strSQL.ToString, 0)
            ' A delete has no duplicate-key branch; a lock conflict and any other non-Ok code each
            ' leave the result at -255 with a message naming the slip.
            If Com01Err = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg &= vbNewLine & "(倉庫商品累計(仕入データ分)　仕入データNo[" & PI_DataNo & "])"
                Exit Try
            ElseIf Com01Err <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "倉庫商品累計の更新に失敗しました。"
                PO_ErrMsg &= vbNewLine & "(倉庫商品累計(仕入データ分)　仕入データNo[" & PI_DataNo & "])"
                Exit Try
            End If

            Delete_R31_SOUKO_HIN_Sir = 0

        Catch ex As Exception
            Dim oST As New System.Diagnostics.StackTrace
            Dim oSF As System.Diagnostics.StackFrame = oST.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        oSF.GetMethod.ReflectedType.ToString & vbNewLine &
                        oSF.GetMethod.Name

        End Try

    End Function

    ''' <summary>
    ''' 倉庫商品累計の削除処理(返却データ分)
    ''' </summary>
    ''' <param name="PI_KaisyaCd">処理対象の会社コード</param>
    ''' <param name="PI_DataNo">処理対象の仕入データNo</param>
    ''' <param name="PO_ErrMsg">エラー時のメッセージ</param>
    ''' <returns>0：正常終了、0以外：異常終了</returns>
    Public Function Delete_R31_SOUKO_HIN_Henkyak(PI_KaisyaCd As String, PI_DataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        Delete_R31_SOUKO_HIN_Henkyak = -255
        Dim strSQL As New System.Text.StringBuilder
        Dim Com01Err As Com01Def.Com01Err
        Try
            PO_ErrMsg = ""

            'DELETE文作成
            strSQL.Length = 0
            ' Rows are matched by DENKU_CD '830', the fixed value that
            ' Insert_R31_SOUKO_HIN_Henkyak writes, together with the slip number and company.
            strSQL.AppendLine("DELETE FROM R31_SOUKO_HIN ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" DENKU_CD = '830' AND ")
            strSQL.AppendLine(" DATA_NO = " & CStr(PI_DataNo) & " AND ")
            strSQL.AppendLine(" KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")

            'SQL実行
            Com01Err = m_Com01.RunSql(strSQL.ToString, 0)
            If Com01Err = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。"
                PO_ErrMsg &= vbNewLine & "(倉庫商品累計(返却データ分)　仕入データNo[" & PI_DataNo & "])"
                Exit Try
            ElseIf Com01Err <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "倉庫商品累計の更新に失敗しました。"
                PO_ErrMsg &= vbNewLine & "(倉庫商品累計(返却データ分)　仕入データNo[" & PI_DataNo & "])"
                Exit Try
            End If

            Delete_R31_SOUKO_HIN_Henkyak = 0

        Catch ex As Exception
            Dim oST As New System.Diagnostics.StackTrace
            Dim oSF As System.Diagnostics.StackFrame = oST.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        oSF.GetMethod.ReflectedType.ToString & vbNewLine &
                        oSF.GetMethod.Name

        End Try

    End Function

    ''' <summary>
    ''' 決済予定データの追加処理
    ''' </summary>
    ''' <param name="PI_Struct">処理対象のレイアウト</param>
    ''' <param name="PI_MntYmd">処理対象の処理日付</param>
    ''' <param name="PO_ErrMsg">エラー時のメッセージ</param>
    ''' <returns>0：正常終了、0以外：異常終了</returns>
    Private Function Insert_R23_KESAI_YOTEI(ByRef PI_Struct As typKaisyuYotei, PI_MntYmd As String,
                                           ByRef PO_ErrMsg As String) As Integer
        Insert_R23_KESAI_YOTEI = -255
        Try
            PO_ErrMsg = ""
            Dim Com01Err As Com01Def.Com01Err

            '----------------------------------------
            'INSERT文作成
            '----------------------------------------
            Dim strSQL As String = ""
            ' Writes one payment-schedule row from the fields of PI_Struct, which is only read
            ' here. Text fields are quoted with single quotes doubled, while DATA_NO and the three
            ' amounts are concatenated as bare numbers.
            strSQL &= "INSERT INTO R23_KESAI_YOTEI ("
            strSQL &= " KAISYA_CD, "
            strSQL &= " SIHSK_CD, "
            strSQL &= " DATA_NO, "
            strSQL &= " SIME_YMD, "
            strSQL &= " KAISYU_YMD, "
            strSQL &= " KAISYU_SYU_FL, "
            strSQL &= " KAISYU_KIN, "
            strSQL &= " UTI_KAIK_KIN, "
            strSQL &= " UTI_MIHA_KIN, "
            strSQL &= " TRK_YMD, "
            strSQL &= " MNT_YMD, "
            strSQL &= " INPMAN "
            strSQL &= ") VALUES ("
            strSQL &= " '" & Replace(PI_Struct.KAISYA_CD, "'", "''") & "', "
            strSQL &= " '" & Replace(PI_Struct.SIHSK_CD, "'", "''") & "', "
            strSQL &= " " & PI_Struct.DATA_NO & ", "
            strSQL &= " '" & Replace(PI_Struct.SIME_YMD, "'", "''") & "', "
            strSQL &= " '" & Replace(PI_Struct.KAISYU_YMD, "'", "''") & "', "
            ' KAISYU_SYU_FL passes through CInt so the flag is written as an integer literal.
            strSQL &= " " & CInt(PI_Struct.KAISYU_SYU_FL) & ", "
            strSQL &= " " & PI_Struct.KAISYU_KIN & ", "
            strSQL &= " " & PI_Struct.UTI_KAIK_KIN & ", "
            strSQL &= " " & PI_Struct.UTI_MIHA_KIN & ", "
            strSQL &= " '" & Replace(PI_MntYmd, "'", "''") & "', "
            strSQL &= " '" & Replace(PI_MntYmd, "'", "''") & "', "
            strSQL &= " '" & Replace(FK01.gstrInpMan, "'", "''") & "' "
            strSQL &= ")"

            'SQL実行
            Com01Err = m_Com01.RunSql(strSQL, 0)
            ' Each message repeats SIHSK_CD, DATA_NO, SIME_YMD and KAISYU_YMD as held in
            ' PI_Struct, so the failing schedule row can be identified.
            If Com01Err = Com01Def.Com01Err.PrKeyErr Then
                PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf &
                            "(決済予定データ　支払先コード[" & PI_Struct.SIHSK_CD & "]　仕入データNo[" & PI_Struct.DATA_NO & "]　支払締日[" & PI_Struct.SIME_YMD & "]　回収予定日[" & PI_Struct.KAISYU_YMD & "])"
                Exit Try
            ElseIf Com01Err = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" & vbCrLf &
                            "(決済予定データ　支払先コード[" & PI_Struct.SIHSK_CD & "]　仕入データNo[" & PI_Struct.DATA_NO & "]　支払締日[" & PI_Struct.SIME_YMD & "]　回収予定日[" & PI_Struct.KAISYU_YMD & "])"
                Exit Try
            ElseIf Com01Err <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "決済予定データの追加に失敗しました。" & vbCrLf &
                            "(決済予定データ　支払先コード[" & PI_Struct.SIHSK_CD & "]　仕入データNo[" & PI_Struct.DATA_NO & "]　支払締日[" & PI_Struct.SIME_YMD & "]　回収予定日[" & PI_Struct.KAISYU_YMD & "])"
                Exit Try
            End If

            Insert_R23_KESAI_YOTEI = 0


        Catch ex As Exception
            Dim oST As New System.Diagnostics.StackTrace
            Dim oSF As System.Diagnostics.StackFrame = oST.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        oSF.GetMethod.ReflectedType.ToString & vbNewLine &
                        oSF.GetMethod.Name

        End Try

    End Function

    ''' <summary>
    ''' 決済予定データの削除処理(支払先コードと締日で削除)
    ''' </summary>
    ''' <param name="PI_KaisyaCd">処理対象の会社コード</param>
    ''' <param name="PI_SihskCd">処理対象の支払先コード</param>
    ''' <param name="PI_SimeYmd">処理対象の支払締日</param>
    ''' <param name="PO_ErrMsg">エラー時のメッセージ</param>
    ''' <returns>0：正常終了、0以外：異常終了</returns>
    Public Function Delete_R23_KESAI_YOTEI(PI_KaisyaCd As String, PI_SihskCd As String, PI_SimeYmd As String, ByRef PO_ErrMsg As String) As Integer
        Delete_R23_KESAI_YOTEI = -255
        Try
            PO_ErrMsg = ""
            Dim Com01Err As Com01Def.Com01Err

            'DELETE文作成
            Dim strSQL As String = ""
            ' Removes every schedule row for one payee and closing date across all slip numbers of
            ' the company, unlike the overload keyed by slip number.
            strSQL &= "DELETE FROM R23_KESAI_YOTEI "
            strSQL &= "WHERE "
            strSQL &= " SIHSK_CD = '" & Replace(PI_SihskCd, "'", "''") & "' AND "
            ' PI_SimeYmd is passed through Com06.Com06_DDto99 before it is compared with SIME_YMD,
            ' so rows match only the converted value. The error messages show PI_SimeYmd as it was
            ' passed.
            strSQL &= " SIME_YMD = '" & Replace(Com06.Com06_DDto99(PI_SimeYmd), "'", "''") & "' AND "
            strSQL &= " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            'SQL実行
            Com01Err = m_Com01.RunSql(strSQL, 0)
            If Com01Err = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbCrLf &
                            "(決済予定データ　支払先コード[" & PI_SihskCd & "]　支払締日[" & PI_SimeYmd & "])"
                Exit Try
            ElseIf Com01Err <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "決済予定データの更新に失敗しました。" & vbCrLf &
                            "(決済予定データ　支払先コード[" & PI_SihskCd & "]　支払締日[" & PI_SimeYmd & "])"
                Exit Try
            End If

            Delete_R23_KESAI_YOTEI = 0


        Catch ex As Exception
            Dim oST As New System.Diagnostics.StackTrace
            Dim oSF As System.Diagnostics.StackFrame = oST.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        oSF.GetMethod.ReflectedType.ToString & vbNewLine &
                        oSF.GetMethod.Name

        End Try

    End Function

    ''' <summary>
    ''' 決済予定データの削除処理(仕入データNo.で削除)
    ''' </summary>
    ''' <param name="PI_KaisyaCd">処理対象の会社コード</param>
    ''' <param name="PI_DataNo">処理対象の仕入データＮo.</param>
    ''' <param name="PO_ErrMsg">エラー時のメッセージ</param>
    ''' <returns>0：正常終了、0以外：異常終了</returns>
    Public Function Delete_R23_KESAI_YOTEI(PI_KaisyaCd As String, PI_DataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        Delete_R23_KESAI_YOTEI = -255
        Try
            PO_ErrMsg = ""
            Dim Com01Err As Com01Def.Com01Err

            'DELETE文作成
            Dim strSQL As String = ""
            ' Removes every schedule row for one slip, whatever its payee or closing date.
            strSQL &= "DELETE FROM R23_KESAI_YOTEI "
            strSQL &= "WHERE "
            strSQL &= " DATA_NO = " & PI_DataNo & " AND "
            strSQL &= " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            'SQL実行
            Com01Err = m_Com01.RunSql(strSQL, 0)
            If Com01Err = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbCrLf &
                            "(決済予定データ　仕入データNo[" & PI_DataNo & "])"
                Exit Try
            ElseIf Com01Err <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "決済予定データの更新に失敗しました。" & vbCrLf &
                            "(決済予定データ　仕入データNo[" & PI_DataNo & "])"
                Exit Try
            End If

            Delete_R23_KESAI_YOTEI = 0


        Catch ex As Exception
            Dim oST As New System.Diagnostics.StackTrace
            Dim oSF As System.Diagnostics.StackFrame = oST.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        oSF.GetMethod.ReflectedType.ToString & vbNewLine &
                        oSF.GetMethod.Name

        End Try

    End Function

    ''' <summary>
    ''' 直送先マスタの更新処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd">処理対象の会社コード</param>
    ''' <param name="PI_ChokusoCd">処理対象の直送先コード</param>
    ''' <param name="PI_MntYmd">処理対象の処理日付</param>
    ''' <param name="PO_ErrMsg">エラー時のメッセージ</param>
    ''' <returns>0：正常終了、0以外：異常終了</returns>
    Private Function Update_M34_CHOKUSOSAKI(PI_KaisyaCd As String, PI_ChokusoCd As String,
                                           PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        Update_M34_CHOKUSOSAKI = -255
        Try
            PO_ErrMsg = ""
            Dim Com01Err As Com01Def.Com01Err


            'UPDATE文作成
            Dim strSQL As String = ""
            ' Both counters are incremented inside the database in a single statement, so each
            ' call adds one to each counter; when no row matches the code and company, nothing
            ' changes.
            strSQL &= "UPDATE M34_CHOKUSOSAKI SET "
            strSQL &= " HINDO = (HINDO + 1), "
            strSQL &= " CNTER = (CNTER + 1) "
            strSQL &= "WHERE "
            strSQL &= " CHOKUSO_CD = '" & Replace(PI_ChokusoCd, "'", "''") & "' AND "
            strSQL &= " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            'SQL実行
            Com01Err = m_Com01.RunSql(strSQL, 0)
            ' Only a lock conflict gets its own message; every other non-Ok code gets the generic
            ' update-failure message naming the code.
            If Com01Err = Com01Def.Com01Err.LockErr Then
                PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbCrLf &
                            "(直送先マスタ　直送先コード[" & PI_ChokusoCd & "])"
                Exit Try
            ElseIf Com01Err <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "直送先マスタの更新に失敗しました。" & vbCrLf &
                            "(直送先マスタ　直送先コード[" & PI_ChokusoCd & "])"
                Exit Try
            End If

            Update_M34_CHOKUSOSAKI = 0


        Catch ex As Exception
            Dim oST As New System.Diagnostics.StackTrace
            Dim oSF As System.Diagnostics.StackFrame = oST.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine &
                        oSF.GetMethod.ReflectedType.ToString & vbNewLine &
                        oSF.GetMethod.Name

        End Try

    End Function

End Class
