' Copies the tax amounts of one purchase voucher from its header (D31_SIR_HD) and body lines
' (D32_SIR_BD) into three summary tables (R21_SIRSHA, R22_SIHA, R24_SIRSHAMAE), and deletes rows
' from those same tables. Each insert is a single INSERT ... SELECT that joins the body lines to
' C06_DENKU by company and denku code, skips codes whose sign column is zero, and sums the amounts
' per denku code, tax class and rate, multiplied by that sign. Each delete picks rows by DATA_NO
' and company, then narrows them by DEN_BNR_CD and DENKU_CD depending on PI_IsIkkatuZei. Every
' method sends its SQL through m_Com01.RunSql and returns 0 only when RunSql reports Ok; otherwise
' it returns -255 with a message in PO_ErrMsg.
Option Strict Off
Option Explicit On

Imports System.Text
Imports CASTCommon
Imports FarPoint.Win.Spread
Imports System.Math


Partial Public Class CLS_D31_Sir

    ''' <summary>
    ''' 仕入先仕入支払累計追加
    ''' </summary>
    ''' <param name="PI_KaisyaCd">[I ]会社コード</param>
    ''' <param name="PI_DataNo">[I ]データNo</param>
    ''' <param name="PI_MntYmd">[I ]登録、更新年月日</param>
    ''' <param name="PO_ErrMsg">[  O]エラーメッセージ</param>
    ''' <returns>0:正常
    '''         -255:エラー
    ''' </returns>
    ''' <remarks>仕入先仕入支払累計を追加する</remarks>
    Private Function Insert_R21_SIRSHA(ByVal PI_KaisyaCd As String,
                                      ByVal PI_DataNo As Integer,
                                      ByVal PI_MntYmd As String,
                                      ByRef PO_ErrMsg As String) As Integer

        ' Start from the error value so that every path except the Ok case returns -255, including
        ' the Catch branch, which never sets the return value.
        Insert_R21_SIRSHA = -255
        ' Declared before the Try so that one builder holds the whole INSERT ... SELECT. Each
        ' fragment goes through AppendLine, so the line breaks keep adjacent keywords from running
        ' together.
        Dim sSQL As StringBuilder = New StringBuilder

        Try

            PO_ErrMsg = ""
            ' Clears the builder before the statement is assembled. The column list that follows
            ' has to match the SELECT list position for position, because the INSERT names its
            ' columns but the SELECT values are matched only by order.
            sSQL.Length = 0

            '仕入先仕入支払累計への追加
            sSQL.AppendLine("INSERT INTO R21_SIRSHA (")
            sSQL.AppendLine(" KAISYA_CD, ") '会社コード
            sSQL.AppendLine(" SIHSK_CD, ") '支払先コード
            sSQL.AppendLine(" SIRSK_CD, ") '仕入先コード
            sSQL.AppendLine(" SETL_YMD, ") '精算年月日
            sSQL.AppendLine(" MON_SIMYMD, ") '001:月度到達日
            sSQL.AppendLine(" DEN_YMD, ") '伝票日付
            sSQL.AppendLine(" JIGYOU_CD, ") '事業コード
            sSQL.AppendLine(" DEN_BNR_CD, ") '伝番区分
            sSQL.AppendLine(" DATA_NO, ") 'データ№
            sSQL.AppendLine(" DENKU_CD, ") '伝区コード
            sSQL.AppendLine(" KAZEI_CD, ") '課税区分
            sSQL.AppendLine(" ZEIRIT, ") '消費税率
            sSQL.AppendLine(" ZEIOFF, ") '消費税(税抜)
            sSQL.AppendLine(" ZEI, ") '消費税額
            sSQL.AppendLine(" IKKATUZEI, ") '消費税額(一括外税)
            sSQL.AppendLine(" KAIK_ZEIOFF, ") '回収_消費税(税抜)
            sSQL.AppendLine(" KAIK_ZEI, ") '回収_消費税額
            sSQL.AppendLine(" KAIK_IKKATUZEI, ") '回収_消費税額(一括外税)
            sSQL.AppendLine(" MIHA_ZEIOFF, ") '未払_消費税(税抜)
            sSQL.AppendLine(" MIHA_ZEI, ") '未払_消費税額
            sSQL.AppendLine(" MIHA_IKKATUZEI, ") '未払_消費税額(一括外税)
            sSQL.AppendLine(" KEIJO_FL, ") '経上フラグ
            sSQL.AppendLine(" MNT_PG_ID, ") 'MNTPGID
            sSQL.AppendLine(" MNT_PC_NM, ") 'MNTPC名
            sSQL.AppendLine(" TRK_YMD, ") '登録年月日
            sSQL.AppendLine(" MNT_YMD, ") '更新年月日
            sSQL.AppendLine(" INPMAN ") 'INPMAN   
            sSQL.AppendLine(") ")
            sSQL.AppendLine("SELECT ")
            ' The header columns are also listed in the GROUP BY, which lets them be selected
            ' without aggregation. In effect, the body lines are split by DENKU_CD, KAZEI_CD and
            ' ZEIRIT.
            sSQL.AppendLine(" SH.KAISYA_CD, ") '会社コード
            sSQL.AppendLine(" SH.SIHSK_CD, ") '支払先コード
            sSQL.AppendLine(" SH.SIRSK_CD, ") '仕入先コード
            sSQL.AppendLine(" SH.SETL_YMD, ") '精算年月日
            sSQL.AppendLine(" SH.MON_SIMYMD, ") '001:月度到達日
            sSQL.AppendLine(" SH.DEN_YMD, ") '伝票日付
            sSQL.AppendLine(" SH.JIGYOU_CD, ") '事業コード
            ' DEN_BNR_CD is just the first character of the body's denku code, so '114' is stored
            ' as '1' and '997' as '9'. The delete methods filter on this derived value.
            sSQL.AppendLine(" LEFT(SB.DENKU_CD, 1) AS DEN_BNR_CD, ") '伝番区分  
            sSQL.AppendLine(" SH.DATA_NO, ") 'データ№
            sSQL.AppendLine(" SB.DENKU_CD, ") '伝区コード
            sSQL.AppendLine(" SB.KAZEI_CD, ") '課税区分
            sSQL.AppendLine(" SB.ZEIRIT, ") '消費税率
            ' Each total is multiplied by the per-code sign from C06_DENKU. For example, body
            ' ZEIOFF values 1000 and 500 under a code whose KAIK_FUGO is -1 become a single row
            ' with ZEIOFF -1500.
            sSQL.AppendLine(" (SUM(SB.ZEIOFF) * DK.KAIK_FUGO) AS ZEIOFF, ") '消費税(税抜)  
            sSQL.AppendLine(" (SUM(SB.ZEI) * DK.KAIK_FUGO) AS ZEI, ") '消費税額  
            sSQL.AppendLine(" (SUM(SB.IKKATUZEI) * DK.KAIK_FUGO) AS IKKATUZEI, ") '消費税額(一括外税)  
            ' The pre-tax total goes to either the KAIK_ or the MIHA_ column, never to both. For
            ' code '114' KAIK_ZEIOFF is 0 and MIHA_ZEIOFF carries the signed sum, and every other
            ' code goes the other way round. Comparing SB.DENKU_CD here is allowed because it is a
            ' grouping column.
            sSQL.AppendLine(" (CASE ")
            sSQL.AppendLine("   WHEN SB.DENKU_CD = '114' ") '未払金（仮払金）(消費税(税抜))
            sSQL.AppendLine("    THEN 0 ")
            sSQL.AppendLine("   ELSE ")
            sSQL.AppendLine("    SUM(SB.ZEIOFF) * DK.KAIK_FUGO ")
            sSQL.AppendLine("  END) AS KAIK_ZEIOFF, ") '回収_消費税(税抜)
            ' The tax amount uses a wider set than the pre-tax split above, namely '114' and
            ' '997'. A '997' row therefore puts its ZEIOFF in KAIK_ZEIOFF but its ZEI in MIHA_ZEI.
            ' For example, a ZEI sum of 80 with sign 1 gives KAIK_ZEI 0 and MIHA_ZEI 80.
            sSQL.AppendLine(" (CASE ")
            sSQL.AppendLine("   WHEN SB.DENKU_CD IN('114' , '997') ") '未払金（仮払金）(消費税額)  
            sSQL.AppendLine("    THEN 0 ")
            sSQL.AppendLine("   ELSE ")
            sSQL.AppendLine("    SUM(SB.ZEI) * DK.KAIK_FUGO ")
            sSQL.AppendLine("  END) AS KAIK_ZEI, ") '回収_消費税額
            '↓2014/01/14 ADD BEGIN
            sSQL.AppendLine(" (SUM(SB.KAIK_IKKATUZEI) * DK.KAIK_FUGO) AS KAIK_IKKATUZEI, ") '回収_消費税額(一括外税)  
            '↑2014/01/14 ADD END
            sSQL.AppendLine(" (CASE ")
            sSQL.AppendLine("   WHEN SB.DENKU_CD = '114' ") '未払金（仮払金）(消費税(税抜))
            sSQL.AppendLine("    THEN SUM(SB.ZEIOFF) * DK.KAIK_FUGO ")
            sSQL.AppendLine("   ELSE ")
            sSQL.AppendLine("    0 ")
            sSQL.AppendLine("  END) AS MIHA_ZEIOFF, ") '未払_消費税(税抜)
            sSQL.AppendLine(" (CASE ")
            sSQL.AppendLine("   WHEN SB.DENKU_CD IN('114' , '997') ") '未払金（仮払金）(消費税額)  
            sSQL.AppendLine("    THEN SUM(SB.ZEI) * DK.KAIK_FUGO ")
            sSQL.AppendLine("   ELSE ")
            sSQL.AppendLine("    0 ")
            sSQL.AppendLine("  END) AS MIHA_ZEI, ") '未払_消費税額
            ' Unlike the ZEIOFF and ZEI pairs, the bulk-tax split is not chosen by denku code.
            ' KAIK_IKKATUZEI and MIHA_IKKATUZEI are summed straight from the matching body columns
            ' and only have the sign applied.
            sSQL.AppendLine(" (SUM(SB.MIHA_IKKATUZEI) * DK.KAIK_FUGO) AS MIHA_IKKATUZEI, ") '未払_消費税額(一括外税)  
            sSQL.AppendLine(" SH.KEIJO_FL, ") '経上フラグ
            ' MNT_PG_ID is written as the fixed literal 'C22' for every row this insert produces.
            sSQL.AppendLine(" 'C22', ") 'MNTPGID
            ' The value is embedded as a quoted SQL literal, with single quotes doubled so that an
            ' apostrophe in it does not end the literal early.
            sSQL.AppendLine(" '" & Replace(FK01.gstrTanmatuName, "'", "''") & "', ") 'MNTPC名
            ' The same PI_MntYmd string fills both TRK_YMD and MNT_YMD, so a freshly inserted row
            ' shows equal registration and update dates.
            sSQL.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "' AS TRK_YMD, ") '登録年月日
            sSQL.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "' AS MNT_YMD, ") '更新年月日
            sSQL.AppendLine(" '" & Replace(FK01.gstrInpMan, "'", "''") & "' AS INPMAN ") 'INPMAN   
            sSQL.AppendLine("FROM ")
            ' The inner joins mean that a body line with no header, or whose denku code has no
            ' C06_DENKU row for the same company, adds nothing to the totals.
            sSQL.AppendLine(" D31_SIR_HD AS SH ")
            sSQL.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
            sSQL.AppendLine("  (SH.KAISYA_CD = SB.KAISYA_CD AND ")
            sSQL.AppendLine("   SH.DATA_NO = SB.DATA_NO) ")
            sSQL.AppendLine(" INNER JOIN C06_DENKU AS DK ON ")
            sSQL.AppendLine("  (SB.KAISYA_CD = DK.KAISYA_CD AND ")
            sSQL.AppendLine("   SB.DENKU_CD = DK.DENKU_CD) ")
            ' The first condition drops every body line whose KAIK_FUGO is 0, so no R21 row is
            ' written for such codes. Multiplying by zero would otherwise have produced rows of
            ' all-zero amounts.
            sSQL.AppendLine("WHERE ")
            '2013/03/14 ADD BEGIN
            sSQL.AppendLine(" DK.KAIK_FUGO <> 0 AND ")
            '2013/03/14 ADD E N D

            sSQL.AppendLine(" SH.DATA_NO = " & PI_DataNo & " AND ")
            ' This is the last WHERE condition, so unlike the earlier ones it has no trailing AND.
            ' Adding a condition after it means adding an AND here.
            sSQL.AppendLine(" SH.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")
            ' Every non-aggregated SELECT column must appear here. DK.KAIK_FUGO is included
            ' because it multiplies the sums outside the aggregate. Dropping it, or KEIJO_FL,
            ' would make the statement invalid.
            sSQL.AppendLine("GROUP BY ")
            sSQL.AppendLine(" SH.KAISYA_CD, ") '会社コード
            sSQL.AppendLine(" SH.SIHSK_CD, ") '支払先コード
            sSQL.AppendLine(" SH.SIRSK_CD, ") '仕入先コード
            sSQL.AppendLine(" SH.SETL_YMD, ") '精算年月日
            sSQL.AppendLine(" SH.MON_SIMYMD, ") '001:月度到達日
            sSQL.AppendLine(" SH.DEN_YMD, ") '伝票日付
            sSQL.AppendLine(" SH.JIGYOU_CD, ") '事業コード
            sSQL.AppendLine(" SH.DATA_NO, ") 'データ№
            sSQL.AppendLine(" SB.DENKU_CD, ") '伝区コード
            sSQL.AppendLine(" SB.KAZEI_CD, ") '課税区分
            sSQL.AppendLine(" SB.ZEIRIT, ") '消費税率
            sSQL.AppendLine(" DK.KAIK_FUGO, ") '符号
            sSQL.AppendLine(" SH.KEIJO_FL ") '経上フラグ

            ' The RunSql result code decides the outcome. Only Ok sets the return value to 0. A
            ' primary-key clash, a lock, and any other code each leave -255 and set a message that
            ' includes the voucher's DATA_NO.
            Select Case m_Com01.RunSql(sSQL.ToString, 0)
                ' This is how a duplicate key in R21_SIRSHA is reported. Inserting the same
                ' voucher twice can land here unless the matching rows were removed beforehand.
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、" &
                                "登録できませんでした。" &
                                vbCrLf & "(仕入先仕入支払累計　仕入データNo[" & PI_DataNo & "])"

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" &
                                vbCrLf & "(仕入先仕入支払累計　仕入データNo[" & PI_DataNo & "])"

                Case Com01Def.Com01Err.Ok
                    Insert_R21_SIRSHA = 0

                ' Any result code other than the three handled cases is reported as a general
                ' insert failure.
                Case Else
                    PO_ErrMsg = "仕入先仕入支払累計の追加に失敗しました。" &
                                vbCrLf & "(仕入先仕入支払累計　仕入データNo[" & PI_DataNo & "])"
            End Select

        Catch ex As Exception
            ' Frame 0 of a StackTrace built inside this method is this method itself. The message
            ' therefore appends the exception text, then the declaring type and then the method
            ' name.
            Dim stkTrace As New StackTrace()
            Dim stkFrame As StackFrame = stkTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & stkFrame.GetMethod.ReflectedType.ToString _
                        & vbCrLf & stkFrame.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 仕入先仕入支払累計削除
    ''' </summary>
    ''' <param name="PI_KaisyaCd">[I ]会社コード</param>
    ''' <param name="PI_DataNo">[I ]データNo</param>
    ''' <param name="PI_IsIkkatuZei">[I ]True:一括税処理
    '''                               False:内税処理</param>
    ''' <param name="PO_ErrMsg">[  O]エラーメッセージ</param>
    ''' <returns>0:正常
    '''         -255:エラー
    ''' </returns>
    ''' <remarks>仕入先仕入支払累計を削除する</remarks>
    Private Function Delete_R21_SIRSHA(ByVal PI_KaisyaCd As String,
                                      ByVal PI_DataNo As Integer,
                                      ByVal PI_IsIkkatuZei As Boolean,
                                      ByRef PO_ErrMsg As String) As Integer

        ' The error default holds for every path except RunSql returning Ok, as in the insert
        ' methods.
        Delete_R21_SIRSHA = -255

        Try

            PO_ErrMsg = ""
            ' This is built with plain string concatenation rather than a StringBuilder. Each
            ' fragment carries its own leading and trailing spaces, so the keywords stay
            ' separated.
            Dim sSql As String = ""
            sSql = sSql & "DELETE FROM R21_SIRSHA "
            sSql = sSql & "WHERE "
            ' DATA_NO and KAISYA_CD limit the delete to one voucher of one company. The clause
            ' between them decides which of that voucher's summary rows are removed.
            sSql = sSql & " DATA_NO = " & PI_DataNo & " AND "

            ' In bulk-tax mode, the only rows removed are those whose DENKU_CD is '995' or '997'.
            ' Because DEN_BNR_CD is the first character of DENKU_CD, the '9' test is always true
            ' for those two codes.
            If PI_IsIkkatuZei Then
                sSql = sSql & " ((DEN_BNR_CD = '9') AND "
                sSql = sSql & "  (DENKU_CD IN ('995', '997'))) AND "
            Else
                ' Otherwise, a row is removed if its denku code starts with '1' (DEN_BNR_CD '1')
                ' or is one of '965', '975' or '985'. The inner parentheses keep the OR from
                ' escaping the surrounding AND conditions.
                sSql = sSql & " ((DEN_BNR_CD = '1') OR "
                sSql = sSql & "  (DENKU_CD IN ('965', '975', '985'))) AND "
            End If

            sSql = sSql & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            ' A delete cannot raise a primary-key error, so only the lock case and the Ok case are
            ' told apart. All other results produce a general update-failure message.
            Select Case m_Com01.RunSql(sSql, 0)
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(仕入先仕入支払累計　仕入データNo[" & PI_DataNo & "])"

                Case Com01Def.Com01Err.Ok
                    Delete_R21_SIRSHA = 0

                Case Else
                    PO_ErrMsg = "仕入先仕入支払累計の更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(仕入先仕入支払累計　仕入データNo[" & PI_DataNo & "])"
            End Select

        Catch ex As Exception
            ' The message is built the same way as in the insert's Catch branch, naming this
            ' method through stack frame 0.
            Dim stkTrace As New StackTrace()
            Dim stkFrame As StackFrame = stkTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & stkFrame.GetMethod.ReflectedType.ToString _
                        & vbCrLf & stkFrame.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 仕入先支払累計追加
    ''' </summary>
    ''' <param name="PI_KaisyaCd">[I ]会社コード</param>
    ''' <param name="PI_DataNo">[I ]データNo</param>
    ''' <param name="PI_MntYmd">[I ]登録、更新年月日</param>
    ''' <param name="PO_ErrMsg">[  O]エラーメッセージ</param>
    ''' <returns>0:正常
    '''         -255:エラー
    ''' </returns>
    ''' <remarks>仕入先支払累計を追加する</remarks>
    Private Function Insert_R22_SIHA(ByVal PI_KaisyaCd As String,
                                     ByVal PI_DataNo As Integer,
                                     ByVal PI_MntYmd As String,
                                     ByRef PO_ErrMsg As String) As Integer

        ' Failure is the default here too; only RunSql returning Ok turns it into 0.
        Insert_R22_SIHA = -255

        ' Here too the INSERT column list and the SELECT list must stay aligned position by
        ' position.
        Dim sSQL As StringBuilder = New StringBuilder

        Try

            PO_ErrMsg = ""
            sSQL.Length = 0

            '仕入先支払累計への追加
            sSQL.AppendLine("INSERT INTO R22_SIHA (")
            sSQL.AppendLine(" KAISYA_CD, ") '会社コード
            sSQL.AppendLine(" SIHSK_CD, ") '支払先コード
            sSQL.AppendLine(" SIRSK_CD, ") '仕入先コード
            ' R22_SIHA holds no SETL_YMD, MON_SIMYMD or DEN_YMD. Instead it takes the header's
            ' SIME_YMD, which is renamed SIH_SIMYMD in the SELECT.
            sSQL.AppendLine(" SIH_SIMYMD, ") '001:仕入月度支払締日
            sSQL.AppendLine(" JIGYOU_CD, ") '事業コード
            sSQL.AppendLine(" DEN_BNR_CD, ") '伝番区分
            sSQL.AppendLine(" DATA_NO, ") 'データ№
            sSQL.AppendLine(" DENKU_CD, ") '伝区コード
            sSQL.AppendLine(" KAZEI_CD, ") '課税区分
            sSQL.AppendLine(" ZEIRIT, ") '消費税率
            sSQL.AppendLine(" ZEIOFF, ") '消費税(税抜)
            sSQL.AppendLine(" ZEI, ") '消費税額
            sSQL.AppendLine(" IKKATUZEI, ") '消費税額(一括外税)
            sSQL.AppendLine(" KEIJO_FL, ") '経上フラグ
            sSQL.AppendLine(" MNT_PG_ID, ") 'MNTPGID
            sSQL.AppendLine(" MNT_PC_NM, ") 'MNTPC名
            sSQL.AppendLine(" TRK_YMD, ") '登録年月日
            sSQL.AppendLine(" MNT_YMD, ") '更新年月日
            sSQL.AppendLine(" INPMAN ") 'INPMAN   
            sSQL.AppendLine(") ")
            sSQL.AppendLine("SELECT ")
            sSQL.AppendLine(" SH.KAISYA_CD, ") '会社コード
            sSQL.AppendLine(" SH.SIHSK_CD, ") '支払先コード
            sSQL.AppendLine(" SH.SIRSK_CD, ") '仕入先コード
            ' SIME_YMD is aliased here but grouped under its own header name further down, since
            ' GROUP BY refers to the source column.
            sSQL.AppendLine(" SH.SIME_YMD AS SIH_SIMYMD, ") '001:仕入月度支払締日
            sSQL.AppendLine(" SH.JIGYOU_CD, ") '事業コード
            sSQL.AppendLine(" LEFT(SB.DENKU_CD, 1) AS DEN_BNR_CD, ") '伝番区分 
            sSQL.AppendLine(" SH.DATA_NO, ") 'データ№
            sSQL.AppendLine(" SB.DENKU_CD, ") '伝区コード
            sSQL.AppendLine(" SB.KAZEI_CD, ") '課税区分
            sSQL.AppendLine(" SB.ZEIRIT, ") '消費税率
            ' Only the three signed totals are written, with no KAIK_ or MIHA_ split. For example,
            ' ZEI values 30 and 20 under KAIK_FUGO 1 give ZEI 50.
            sSQL.AppendLine(" (SUM(SB.ZEIOFF) * DK.KAIK_FUGO) AS ZEIOFF, ") '消費税(税抜)   
            sSQL.AppendLine(" (SUM(SB.ZEI) * DK.KAIK_FUGO) AS ZEI, ") '消費税額 
            sSQL.AppendLine(" (SUM(SB.IKKATUZEI) * DK.KAIK_FUGO) AS IKKATUZEI, ") '消費税額(一括外税) 
            sSQL.AppendLine(" SH.KEIJO_FL, ") '経上フラグ
            ' The same fixed program id and terminal value as in the R21 insert are stored here.
            sSQL.AppendLine(" 'C22', ") 'MNTPGID
            sSQL.AppendLine(" '" & Replace(FK01.gstrTanmatuName, "'", "''") & "', ") 'MNTPC名
            sSQL.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "' AS TRK_YMD, ") '登録年月日
            sSQL.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "' AS MNT_YMD, ") '更新年月日
            sSQL.AppendLine(" '" & Replace(FK01.gstrInpMan, "'", "''") & "' AS INPMAN ") 'INPMAN   
            sSQL.AppendLine("FROM ")
            sSQL.AppendLine(" D31_SIR_HD AS SH ")
            sSQL.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
            sSQL.AppendLine("  (SH.KAISYA_CD = SB.KAISYA_CD AND ")
            sSQL.AppendLine("   SH.DATA_NO = SB.DATA_NO) ")
            sSQL.AppendLine(" INNER JOIN C06_DENKU AS DK ON ")
            sSQL.AppendLine("  (SB.KAISYA_CD = DK.KAISYA_CD AND ")
            sSQL.AppendLine("   SB.DENKU_CD = DK.DENKU_CD) ")
            ' Lines whose code has KAIK_FUGO 0 are excluded, as in the R21 insert, so both tables
            ' receive rows for the same set of denku codes.
            sSQL.AppendLine("WHERE ")
            '2013/03/14 ADD BEGIN
            sSQL.AppendLine(" DK.KAIK_FUGO <> 0 AND ")
            '2013/03/14 ADD E N D

            sSQL.AppendLine(" SH.DATA_NO = " & PI_DataNo & " AND ")
            sSQL.AppendLine(" SH.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")
            sSQL.AppendLine("GROUP BY ")
            sSQL.AppendLine(" SH.KAISYA_CD, ") '会社コード
            sSQL.AppendLine(" SH.SIHSK_CD, ") '支払先コード
            sSQL.AppendLine(" SH.SIRSK_CD, ") '仕入先コード
            ' SIME_YMD takes the place of the three date columns that the R21 grouping uses. The
            ' rest of the grouping key is the same.
            sSQL.AppendLine(" SH.SIME_YMD, ") '001:仕入月度支払締日
            sSQL.AppendLine(" SH.JIGYOU_CD, ") '事業コード
            sSQL.AppendLine(" SH.DATA_NO, ") 'データ№
            sSQL.AppendLine(" SB.DENKU_CD, ") '伝区コード
            sSQL.AppendLine(" SB.KAZEI_CD, ") '課税区分
            sSQL.AppendLine(" SB.ZEIRIT, ") '消費税率
            sSQL.AppendLine(" DK.KAIK_FUGO, ") '符号
            sSQL.AppendLine(" SH.KEIJO_FL ") '経上フラグ

            ' The result codes are mapped exactly as in the R21 insert, but the messages name
            ' R22_SIHA.
            Select Case m_Com01.RunSql(sSQL.ToString, 0)
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、" &
                                "登録できませんでした。" &
                                vbCrLf & "(仕入先支払累計　仕入データNo[" & PI_DataNo & "])"

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" &
                                vbCrLf & "(仕入先支払累計　仕入データNo[" & PI_DataNo & "])"

                Case Com01Def.Com01Err.Ok
                    Insert_R22_SIHA = 0

                Case Else
                    PO_ErrMsg = "仕入先支払累計の追加に失敗しました。" &
                                vbCrLf & "(仕入先支払累計　仕入データNo[" & PI_DataNo & "])"
            End Select

        Catch ex As Exception
            Dim stkTrace As New StackTrace()
            Dim stkFrame As StackFrame = stkTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & stkFrame.GetMethod.ReflectedType.ToString _
                        & vbCrLf & stkFrame.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 仕入先支払累計削除
    ''' </summary>
    ''' <param name="PI_KaisyaCd">[I ]会社コード</param>
    ''' <param name="PI_DataNo">[I ]データNo</param>
    ''' <param name="PI_IsIkkatuZei">[I ]True:一括税処理
    '''                               False:内税処理</param>
    ''' <param name="PO_ErrMsg">[  O]エラーメッセージ</param>
    ''' <returns>0:正常
    '''         -255:エラー
    ''' </returns>
    ''' <remarks>仕入先支払累計を削除する</remarks>
    Private Function Delete_R22_SIHA(ByVal PI_KaisyaCd As String,
                                      ByVal PI_DataNo As Integer,
                                      ByVal PI_IsIkkatuZei As Boolean,
                                      ByRef PO_ErrMsg As String) As Integer

        ' Any result other than Ok, and any exception, leaves -255.
        Delete_R22_SIHA = -255

        Try

            PO_ErrMsg = ""
            Dim sSql As String = ""
            sSql = sSql & "DELETE FROM R22_SIHA "
            sSql = sSql & "WHERE "
            sSql = sSql & " DATA_NO = " & PI_DataNo & " AND "


            ' The filters are identical to those in Delete_R21_SIRSHA, so calling both with the
            ' same arguments removes the same category of rows from R21_SIRSHA and R22_SIHA.
            If PI_IsIkkatuZei Then
                sSql = sSql & " ((DEN_BNR_CD = '9') AND "
                sSql = sSql & "  (DENKU_CD IN ('995', '997'))) AND "
            Else
                ' Non-bulk mode: rows whose code starts with '1', plus codes '965', '975' and
                ' '985'.
                sSql = sSql & " ((DEN_BNR_CD = '1') OR "
                sSql = sSql & "  (DENKU_CD IN ('965', '975', '985'))) AND "
            End If

            sSql = sSql & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            ' As in the other deletes, the only separate failure is the lock case; everything else
            ' gets the general failure text.
            Select Case m_Com01.RunSql(sSql, 0)
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(仕入先支払累計　仕入データNo[" & PI_DataNo & "])"

                Case Com01Def.Com01Err.Ok
                    Delete_R22_SIHA = 0

                Case Else
                    PO_ErrMsg = "仕入先支払累計の更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(仕入先支払累計　仕入データNo[" & PI_DataNo & "])"
            End Select

        Catch ex As Exception
            Dim stkTrace As New StackTrace()
            Dim stkFrame As StackFrame = stkTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & stkFrame.GetMethod.ReflectedType.ToString _
                        & vbCrLf & stkFrame.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 仕入先仕入支払前払累計追加
    ''' </summary>
    ''' <param name="PI_KaisyaCd">[I ]会社コード</param>
    ''' <param name="PI_DataNo">[I ]データNo</param>
    ''' <param name="PI_MntYmd">[I ]登録、更新年月日</param>
    ''' <param name="PO_ErrMsg">[  O]エラーメッセージ</param>
    ''' <returns>0:正常
    '''         -255:エラー
    ''' </returns>
    ''' <remarks>仕入先仕入支払前払累計を追加する</remarks>
    Private Function Insert_R24_SIRSHAMAE(ByVal PI_KaisyaCd As String,
                                          ByVal PI_DataNo As Integer,
                                          ByVal PI_MntYmd As String,
                                          ByRef PO_ErrMsg As String) As Integer

        ' Failure is again the default, cleared only by the Ok branch.
        Insert_R24_SIRSHAMAE = -255

        Try

            PO_ErrMsg = ""
            ' A plain String is used, as in the deletes. Each piece keeps surrounding spaces so
            ' that the concatenated SQL stays well formed.
            Dim sSQL As String = ""

            '仕入先仕入支払前払累計への追加
            sSQL = sSQL & "INSERT INTO R24_SIRSHAMAE ("
            sSQL = sSQL & " KAISYA_CD, " '会社コード
            sSQL = sSQL & " SIHSK_CD, " '支払先コード
            sSQL = sSQL & " SIRSK_CD, " '仕入先コード
            sSQL = sSQL & " SETL_YMD, " '精算年月日
            sSQL = sSQL & " MON_SIMYMD, " '001:月度到達日
            sSQL = sSQL & " DEN_YMD, " '伝票日付
            sSQL = sSQL & " JIGYOU_CD, " '事業コード
            sSQL = sSQL & " DEN_BNR_CD, " '伝番区分
            sSQL = sSQL & " DATA_NO, " 'データ№
            sSQL = sSQL & " DENKU_CD, " '伝区コード
            sSQL = sSQL & " KAZEI_CD, " '課税区分
            sSQL = sSQL & " ZEIRIT, " '消費税率
            sSQL = sSQL & " ZEIOFF, " '消費税(税抜)
            sSQL = sSQL & " ZEI, " '消費税額
            sSQL = sSQL & " IKKATUZEI, " '消費税額(一括外税)
            sSQL = sSQL & " KEIJO_FL, " '経上フラグ
            ' This column list has no MNT_PG_ID or MNT_PC_NM. The SELECT therefore has no
            ' program-id or terminal values, and the two lists still line up one for one.
            sSQL = sSQL & " TRK_YMD, " '登録年月日
            sSQL = sSQL & " MNT_YMD, " '更新年月日
            sSQL = sSQL & " INPMAN " 'INPMAN   
            sSQL = sSQL & ") "
            sSQL = sSQL & "SELECT "
            sSQL = sSQL & " SH.KAISYA_CD, " '会社コード
            sSQL = sSQL & " SH.SIHSK_CD, " '支払先コード
            sSQL = sSQL & " SH.SIRSK_CD, " '仕入先コード
            sSQL = sSQL & " SH.SETL_YMD, " '精算年月日
            sSQL = sSQL & " SH.MON_SIMYMD, " '001:月度到達日
            sSQL = sSQL & " SH.DEN_YMD, " '伝票日付
            sSQL = sSQL & " SH.JIGYOU_CD, " '事業コード
            sSQL = sSQL & " LEFT(SB.DENKU_CD, 1) AS DEN_BNR_CD, " '伝番区分  
            sSQL = sSQL & " SH.DATA_NO, " 'データ№
            sSQL = sSQL & " SB.DENKU_CD, " '伝区コード
            sSQL = sSQL & " SB.KAZEI_CD, " '課税区分
            sSQL = sSQL & " SB.ZEIRIT, " '消費税率
            ' These totals use MHAR_FUGO rather than KAIK_FUGO as the multiplier, so a code can
            ' carry a different sign here from the one it carries in R21 and R22, or be left out
            ' altogether.
            sSQL = sSQL & " (SUM(SB.ZEIOFF) * DK.MHAR_FUGO) AS ZEIOFF, " '消費税(税抜)   
            sSQL = sSQL & " (SUM(SB.ZEI) * DK.MHAR_FUGO) AS ZEI, " '消費税額 
            sSQL = sSQL & " (SUM(SB.IKKATUZEI) * DK.MHAR_FUGO) AS IKKATUZEI, " '消費税額(一括外税)
            sSQL = sSQL & " SH.KEIJO_FL, " '経上フラグ
            ' Quotes in PI_MntYmd are doubled, and the same value fills both date columns.
            sSQL = sSQL & " '" & Replace(PI_MntYmd, "'", "''") & "' AS TRK_YMD, " '登録年月日
            sSQL = sSQL & " '" & Replace(PI_MntYmd, "'", "''") & "' AS MNT_YMD, " '更新年月日
            sSQL = sSQL & " '" & Replace(FK01.gstrInpMan, "'", "''") & "' AS INPMAN " 'INPMAN   
            sSQL = sSQL & "FROM "
            sSQL = sSQL & " D31_SIR_HD AS SH "
            sSQL = sSQL & " INNER JOIN D32_SIR_BD AS SB ON "
            sSQL = sSQL & "  (SH.KAISYA_CD = SB.KAISYA_CD AND "
            sSQL = sSQL & "   SH.DATA_NO = SB.DATA_NO) "
            sSQL = sSQL & " INNER JOIN C06_DENKU AS DK ON "
            sSQL = sSQL & "  (SB.KAISYA_CD = DK.KAISYA_CD AND "
            sSQL = sSQL & "   SB.DENKU_CD = DK.DENKU_CD) "
            ' Lines are filtered on MHAR_FUGO <> 0, so the set of codes copied into R24 follows
            ' that column rather than KAIK_FUGO.
            sSQL = sSQL & "WHERE "
            '2013/03/14 ADD BEGIN
            sSQL = sSQL & " DK.MHAR_FUGO <> 0 AND "
            '2013/03/14 ADD E N D

            sSQL = sSQL & " SH.DATA_NO = " & PI_DataNo & " AND "
            ' This is the last WHERE condition, with no trailing AND.
            sSQL = sSQL & " SH.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "
            sSQL = sSQL & "GROUP BY "
            sSQL = sSQL & " SH.KAISYA_CD, " '会社コード
            sSQL = sSQL & " SH.SIHSK_CD, " '支払先コード
            sSQL = sSQL & " SH.SIRSK_CD, " '仕入先コード
            sSQL = sSQL & " SH.SETL_YMD, " '精算年月日
            sSQL = sSQL & " SH.MON_SIMYMD, " '001:月度到達日
            sSQL = sSQL & " SH.DEN_YMD, " '伝票日付
            sSQL = sSQL & " SH.JIGYOU_CD, " '事業コード
            sSQL = sSQL & " SH.DATA_NO, " 'データ№
            sSQL = sSQL & " SB.DENKU_CD, " '伝区コード
            sSQL = sSQL & " SB.KAZEI_CD, " '課税区分
            sSQL = sSQL & " SB.ZEIRIT, " '消費税率
            ' MHAR_FUGO is in the grouping because it multiplies the sums outside the aggregate.
            sSQL = sSQL & " DK.MHAR_FUGO, " '符号
            sSQL = sSQL & " SH.KEIJO_FL " '経上フラグ

            ' Result handling is the same as in the other inserts, with messages that name
            ' R24_SIRSHAMAE.
            Select Case m_Com01.RunSql(sSQL, 0)
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、" &
                                "登録できませんでした。" &
                                vbCrLf & "(仕入先仕入支払前払累計　仕入データNo[" & PI_DataNo & "])"

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" &
                                vbCrLf & "(仕入先仕入支払前払累計　仕入データNo[" & PI_DataNo & "])"

                Case Com01Def.Com01Err.Ok
                    Insert_R24_SIRSHAMAE = 0

                Case Else
                    PO_ErrMsg = "仕入先仕入支払前払累計の追加に失敗しました。" &
                                vbCrLf & "(仕入先仕入支払前払累計　仕入データNo[" & PI_DataNo & "])"
            End Select

        Catch ex As Exception
            Dim stkTrace As New StackTrace()
            Dim stkFrame As StackFrame = stkTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & stkFrame.GetMethod.ReflectedType.ToString _
                        & vbCrLf & stkFrame.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 仕入先仕入支払前払累計削除
    ''' </summary>
    ''' <param name="PI_KaisyaCd">[I ]会社コード</param>
    ''' <param name="PI_DataNo">[I ]データNo</param>
    ''' <param name="PI_IsIkkatuZei">[I ]True:一括税処理
    '''                               False:内税処理</param>
    ''' <param name="PO_ErrMsg">[  O]エラーメッセージ</param>
    ''' <returns>0:正常
    '''         -255:エラー
    ''' </returns>
    ''' <remarks>仕入先仕入支払前払累計を削除する</remarks>
    Private Function Delete_R24_SIRSHAMAE(ByVal PI_KaisyaCd As String,
                                         ByVal PI_DataNo As Integer,
                                         ByVal PI_IsIkkatuZei As Boolean,
                                         ByRef PO_ErrMsg As String) As Integer

        ' The error default covers every path except the Ok case.
        Delete_R24_SIRSHAMAE = -255

        Try

            PO_ErrMsg = ""
            Dim sSql As String = ""
            sSql = sSql & "DELETE FROM R24_SIRSHAMAE "
            sSql = sSql & "WHERE "
            sSql = sSql & " DATA_NO = " & PI_DataNo & " AND "

            ' In bulk-tax mode this table loses only rows with DENKU_CD '996'. This differs from
            ' the '995'/'997' pair used for R21 and R22, and the DEN_BNR_CD '9' test is implied by
            ' the code.
            If PI_IsIkkatuZei Then
                sSql = sSql & " DEN_BNR_CD = '9' AND "
                sSql = sSql & " DENKU_CD = '996' AND "
            Else
                ' The non-bulk filter is the same as in the R21 and R22 deletes.
                sSql = sSql & " ((DEN_BNR_CD = '1') OR "
                sSql = sSql & "  (DENKU_CD IN ('965', '975', '985'))) AND "
            End If

            sSql = sSql & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            ' Only the lock case and the Ok case are handled separately; any other result gives
            ' the general message.
            Select Case m_Com01.RunSql(sSql, 0)
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(仕入先仕入支払前払累計　仕入データNo[" & PI_DataNo & "])"

                Case Com01Def.Com01Err.Ok
                    Delete_R24_SIRSHAMAE = 0

                Case Else
                    PO_ErrMsg = "仕入先仕入支払前払累計の更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(仕入先仕入支払前払累計　仕入データNo[" & PI_DataNo & "])"
            End Select

        Catch ex As Exception
            ' The error text is built as in the other methods: exception message, then the
            ' declaring type and the method name taken from stack frame 0.
            Dim stkTrace As New StackTrace()
            Dim stkFrame As StackFrame = stkTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & stkFrame.GetMethod.ReflectedType.ToString _
                        & vbCrLf & stkFrame.GetMethod.Name
        End Try

    End Function

End Class
