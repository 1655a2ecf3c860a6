' Builds and runs SQL text for sales header and body rows: it rewrites one D11_URI_HD header row,
' deletes one header row, and inserts one D12_URI_BD body row, each through m_Com01.RunSql. Every
' public function returns 0 on success and -255 otherwise, and leaves a readable reason in
' PO_ErrMsg. Values are spliced into the statement text, with each quoted literal first passed
' through QuoteText. The header update does not take TOTAL_KIN and LINE_CNT from the caller but
' recomputes them from the body lines held in PI_HdStruct.Bd, and it raises the CNTER column by
' one on each run.
Imports System.Text

Partial Public Class CLS_D11_Uri

    '------------------------------------------------------------------------------------
    Public Function Update_D11_URI_HD( _
            ByRef PI_HdStruct As gtypUriHd, _
            ByVal PI_MntYmd As String, _
            ByRef PO_ErrMsg As String _
        ) As Integer

        Const FUNCTION_NAME As String = "Update_D11_URI_HD"
        ' Starts as -255 and becomes 0 only on a successful branch, so lock errors, other RunSql
        ' failures, a zero-row update and exceptions all return -255.
        Dim iRtn As Integer = -255
        Dim iRecCnt As Integer

        Try

            ' Cleared first so that a caller who gets 0 back also sees an empty message.
            PO_ErrMsg = ""
            Dim sql As New StringBuilder
            sql.Length = 0

            ' Every SET assignment below ends in a comma except the final CNTER line, so a new
            ' column must be added before CNTER with its own trailing comma.
            sql.AppendLine("UPDATE D11_URI_HD SET ")
            ' Text values are wrapped in single quotes after QuoteText doubles any embedded
            ' apostrophe, so O'Neil is written as 'O''Neil'.
            sql.AppendLine(" SETL_YMD = '" & QuoteText(PI_HdStruct.SETL_YMD) & "', ")
            sql.AppendLine(" MON_SIMYMD = '" & QuoteText(PI_HdStruct.MON_SIMYMD) & "', ")
            sql.AppendLine(" DEN_YMD = '" & QuoteText(PI_HdStruct.DEN_YMD) & "', ")
            ' The N prefix makes a Unicode literal; it is used for names, conditions and free-text
            ' columns, while codes, dates and times use plain quotes.
            sql.AppendLine(" SIYO_NITTEI = N'" & QuoteText(PI_HdStruct.SIYO_NITTEI) & "', ")
            sql.AppendLine(" START_YMD = '" & QuoteText(PI_HdStruct.START_YMD) & "', ")
            sql.AppendLine(" KIKAN_END_YMD = '" & QuoteText(PI_HdStruct.KIKAN_END_YMD) & "', ")
            sql.AppendLine(" HAIT_YMD = '" & QuoteText(PI_HdStruct.HAIT_YMD) & "', ")
            sql.AppendLine(" HAIT_TIME = '" & QuoteText(PI_HdStruct.HAIT_TIME) & "', ")
            sql.AppendLine(" HAIT_KBN = '" & QuoteText(PI_HdStruct.HAIT_KBN) & "', ")
            sql.AppendLine(" HAIT_JOKEN = N'" & QuoteText(PI_HdStruct.HAIT_JOKEN) & "', ")
            sql.AppendLine(" END_YMD = '" & QuoteText(PI_HdStruct.END_YMD) & "', ")
            sql.AppendLine(" HENK_TIME = '" & QuoteText(PI_HdStruct.HENK_TIME) & "', ")
            sql.AppendLine(" HENK_KBN = '" & QuoteText(PI_HdStruct.HENK_KBN) & "', ")
            sql.AppendLine(" HENK_JOKEN = N'" & QuoteText(PI_HdStruct.HENK_JOKEN) & "', ")
            sql.AppendLine(" KIKAN = N'" & QuoteText(PI_HdStruct.KIKAN) & "', ")
            sql.AppendLine(" TIKU_CD = '" & QuoteText(PI_HdStruct.TIKU_CD) & "', ")
            ' Numeric fields are concatenated without quotes, so the text Visual Basic produces
            ' for each value goes straight into the statement.
            sql.AppendLine(" DEN_NO = " & PI_HdStruct.DEN_NO & ", ")
            sql.AppendLine(" SEQSK_CD = '" & QuoteText(PI_HdStruct.SEQSK_CD) & "', ")
            sql.AppendLine(" TOKSK_CD = '" & QuoteText(PI_HdStruct.TOKSK_CD) & "', ")
            sql.AppendLine(" TOKSK_NM1 = N'" & QuoteText(PI_HdStruct.TOKSK_NM1) & "', ")
            sql.AppendLine(" TOKSK_NM2 = N'" & QuoteText(PI_HdStruct.TOKSK_NM2) & "', ")
            sql.AppendLine(" UNSOU_CD = '" & QuoteText(PI_HdStruct.UNSOU_CD) & "', ")
            sql.AppendLine(" SOUFU_CD = '" & QuoteText(PI_HdStruct.SOUFU_CD) & "', ")
            sql.AppendLine(" KOSUU = " & PI_HdStruct.KOSUU & ", ")
            sql.AppendLine(" MAISUU = " & PI_HdStruct.MAISUU & ", ")
            sql.AppendLine(" GOTANTOU = N'" & QuoteText(PI_HdStruct.GOTANTOU) & "', ")
            sql.AppendLine(" SIME_TYPE = " & PI_HdStruct.SIME_TYPE & ", ")
            sql.AppendLine(" GENKAKE_FL = " & PI_HdStruct.GENKAKE_FL & ", ")
            sql.AppendLine(" TAX_PROC_FL = " & PI_HdStruct.TAX_PROC_FL & ", ")
            sql.AppendLine(" JDATA_NO = " & PI_HdStruct.JDATA_NO & ", ")
            ' JYU_NO is trimmed and then left-padded with spaces to nine characters, so "123 "
            ' becomes six spaces followed by "123". Insert_D12_URI_BD pads the body value the same
            ' way.
            sql.AppendLine(" JYU_NO = '" & QuoteText(PI_HdStruct.JYU_NO.Trim.PadLeft(9)) & "', ")
            sql.AppendLine(" TOKSK_TNO = N'" & QuoteText(PI_HdStruct.TOKSK_TNO) & "', ")
            sql.AppendLine(" TAN_CD = '" & QuoteText(PI_HdStruct.TAN_CD) & "', ")
            sql.AppendLine(" BUKA_CD = '" & QuoteText(PI_HdStruct.BUKA_CD) & "', ")
            sql.AppendLine(" JIGYOU_CD = '" & QuoteText(PI_HdStruct.JIGYOU_CD) & "', ")
            sql.AppendLine(" KENMEI = N'" & QuoteText(PI_HdStruct.KENMEI) & "', ")
            sql.AppendLine(" NOUNYU_CD = '" & QuoteText(PI_HdStruct.NOUNYU_CD) & "', ")
            sql.AppendLine(" NOUNYU_NM1 = N'" & QuoteText(PI_HdStruct.NOUNYU_NM1) & "', ")
            sql.AppendLine(" NOUNYU_NM2 = N'" & QuoteText(PI_HdStruct.NOUNYU_NM2) & "', ")
            sql.AppendLine(" POST_NO = N'" & QuoteText(PI_HdStruct.POST_NO) & "', ")
            sql.AppendLine(" ADR1 = N'" & QuoteText(PI_HdStruct.ADR1) & "', ")
            sql.AppendLine(" ADR2 = N'" & QuoteText(PI_HdStruct.ADR2) & "', ")
            sql.AppendLine(" TELNO = N'" & QuoteText(PI_HdStruct.TELNO) & "', ")
            sql.AppendLine(" SIME_YMD = '" & QuoteText(PI_HdStruct.SIME_YMD) & "', ")
            sql.AppendLine(" KAISYU_YMD = '" & QuoteText(PI_HdStruct.KAISYU_YMD) & "', ")
            sql.AppendLine(" KEIJO_FL = " & PI_HdStruct.KEIJO_FL & ", ")
            sql.AppendLine(" TEKI_CD = '" & QuoteText(PI_HdStruct.TEKI_CD) & "', ")
            sql.AppendLine(" TEKI_NM1 = N'" & QuoteText(PI_HdStruct.TEKI_NM1) & "', ")
            sql.AppendLine(" TEKI_NM2 = N'" & QuoteText(PI_HdStruct.TEKI_NM2) & "', ")
            sql.AppendLine(" MEMO = N'" & QuoteText(PI_HdStruct.MEMO) & "', ")
            sql.AppendLine(" TORIHIKI_HOU = N'" & QuoteText(PI_HdStruct.TORIHIKI_HOU) & "', ")
            sql.AppendLine(" SIHARAI_CD = '" & QuoteText(PI_HdStruct.SIHARAI_CD) & "', ")
            sql.AppendLine(" MOKUTEKI_CD = '" & QuoteText(PI_HdStruct.MOKUTEKI_CD) & "', ")
            sql.AppendLine(" CHECK_FL = " & PI_HdStruct.CHECK_FL & ", ")
            sql.AppendLine(" DEN_FL = " & PI_HdStruct.DEN_FL & ", ")
            sql.AppendLine(" OKURI_FL = " & PI_HdStruct.OKURI_FL & ", ")
            sql.AppendLine(" RABEL_FL = " & PI_HdStruct.RABEL_FL & ", ")
            sql.AppendLine(" BATCH_JYU_RELAY_FL = " & PI_HdStruct.BATCH_JYU_RELAY_FL & ", ")
            sql.AppendLine(" TENSO_FL = " & PI_HdStruct.TENSO_FL & ", ")
            sql.AppendLine(" SEIQ_FL = " & PI_HdStruct.SEIQ_FL & ", ")
            sql.AppendLine(" SYUKKA_KENPIN_FL = " & PI_HdStruct.SYUKKA_KENPIN_FL & ", ")

            ' The header's total and line count are derived here from the body lines on every
            ' update, so they follow the lines as currently held in memory.
            Dim iLineCnt As Integer = 0
            Dim dcTotalKin As Decimal = 0
            ' Each body line in PI_HdStruct.Bd is visited once; an empty list gives TOTAL_KIN = 0
            ' and LINE_CNT = 0.
            For ii As Integer = 0 To PI_HdStruct.Bd.Count - 1
                ' Lines flagged for deletion through KousinSiji are left out of both the total and
                ' the count.
                If PI_HdStruct.Bd(ii).KousinSiji <> enmKouSiji.Del Then
                    ' Lines with DelChk set are also left out of both; otherwise ZEIOFF plus
                    ' IKKATUZEI is added to the total.
                    If PI_HdStruct.Bd(ii).DelChk = False Then
                        dcTotalKin += PI_HdStruct.Bd(ii).ZEIOFF + PI_HdStruct.Bd(ii).IKKATUZEI       'チェックマークなし  
                    End If
                    If PI_HdStruct.Bd(ii).DelChk = False Then
                        ' Lines with DENKU_CD "991" or "992" are counted whatever their LINE_NO
                        ' is.
                        If PI_HdStruct.Bd(ii).DENKU_CD = "991" Or PI_HdStruct.Bd(ii).DENKU_CD = "992" Then
                            iLineCnt += 1
                        Else
                            ' Any other line is counted only when its LINE_NO is below
                            ' gunyTAX_LAST_LINE_NO, but it still adds to the total. Example: line
                            ' A has ZEIOFF 1000, IKKATUZEI 100, DENKU "001" and a LINE_NO below
                            ' the limit. Line B has ZEIOFF 500 and DENKU "991". Line C is marked
                            ' Del. The result is a total of 1600 and a count of 2.
                            If PI_HdStruct.Bd(ii).LINE_NO < gunyTAX_LAST_LINE_NO Then
                                iLineCnt += 1       'チェックマークなし
                            End If
                        End If
                    End If
                End If
            Next
            ' The total is the Decimal sum accumulated in the loop, written as an unquoted number.
            sql.AppendLine(" TOTAL_KIN = " & dcTotalKin & ", ")
            sql.AppendLine(" LINE_CNT = " & iLineCnt & ", ")
            ' The maintenance program id is fixed at 'C22', the same value the body insert writes.
            sql.AppendLine(" MNT_PG_ID = 'C22', ")
            sql.AppendLine(" MNT_PC_NM = '" & QuoteText(gstrTanmatuName) & "', ")
            ' The same PI_MntYmd value is stored as both the maintenance date and the change date.
            sql.AppendLine(" MNT_YMD = '" & QuoteText(PI_MntYmd) & "', ")
            sql.AppendLine(" CHG_YMD = '" & QuoteText(PI_MntYmd) & "', ")
            sql.AppendLine(" INPMAN = '" & QuoteText(PI_HdStruct.INPMAN) & "', ")
            ' CNTER is raised by the database from its stored value, so it grows by one on each
            ' update that matches a row; body rows inserted here start at 0.
            sql.AppendLine(" CNTER = (CNTER + 1) ")
            sql.AppendLine("WHERE ")
            ' Only rows matching both DATA_NO and KAISYA_CD are changed.
            sql.AppendLine(" DATA_NO = " & PI_HdStruct.DATA_NO & " AND ")
            sql.AppendLine(" KAISYA_CD = '" & QuoteText(PI_HdStruct.KAISYA_CD) & "' ")

            ' RunSql returns a Com01Err status and reports the number of affected rows through
            ' iRecCnt.
            Select Case m_Com01.RunSql(sql.ToString, iRecCnt)

                ' On a lock conflict the message names the header DATA_NO, and Exit Try jumps to
                ' the return with -255.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" &
                                vbCrLf & "(売上データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    Exit Try

                Case Com01Def.Com01Err.Ok
                    ' A successful statement that touched no rows means no header matched the
                    ' keys; this is reported as a failure and the function returns -255.
                    If iRecCnt = 0 Then
                        PO_ErrMsg = "更新データがありませんでした。" &
                                    vbCrLf & "(売上データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    Else
                        '正常更新
                        iRtn = 0
                    End If

                ' Any other status gives a generic failure message and leaves iRtn at -255.
                Case Else
                    PO_ErrMsg = "売上データヘッダの更新に失敗しました。" &
                                vbCrLf & "(売上データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
            End Select

        Catch ex As Exception
            ' GetFrame(0) of a stack trace built here is this method, so the message carries the
            ' exception text, the declaring type and the method name. The function then returns
            ' -255.
            Dim thisMethod As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        thisMethod.GetMethod.ReflectedType.ToString & vbCrLf &
                        thisMethod.GetMethod.Name
        End Try

        Return iRtn
    End Function

    '------------------------------------------------------------------------------------
    Public Function Delete_D11_URI_HD( _
            ByVal PI_KaisyaCd As String, _
            ByVal PI_DataNo As Integer, _
            ByRef PO_ErrMsg As String _
        ) As Integer

        Const FUNCTION_NAME As String = "Delete_D11_URI_HD"
        ' Starts as -255 and is set to 0 only when RunSql reports Ok.
        Dim iRtn As Integer = -255

        Try

            PO_ErrMsg = ""

            Dim iRecCnt As Integer
            Dim strSQL As String = ""
            ' The statement removes header rows matching DATA_NO and KAISYA_CD from D11_URI_HD; no
            ' D12_URI_BD rows are touched here.
            strSQL += "DELETE FROM D11_URI_HD "
            strSQL += "WHERE "
            strSQL += " DATA_NO = " & PI_DataNo & " AND "
            strSQL += " KAISYA_CD = '" & QuoteText(PI_KaisyaCd) & "' "

            ' Unlike the update, iRecCnt is not checked, so deleting a header that does not exist
            ' still returns 0.
            Select Case m_Com01.RunSql(strSQL, iRecCnt)

                ' On a lock conflict the message carries PI_DataNo, and Exit Try leaves the return
                ' value at -255.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" &
                                vbCrLf & "(売上データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Try

                Case Com01Def.Com01Err.Ok
                    '正常更新
                    iRtn = 0

                Case Else
                    PO_ErrMsg = "売上データヘッダの更新に失敗しました。" &
                                vbCrLf & "(売上データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Try
            End Select


        Catch ex As Exception
            ' The method name in the message comes from the current stack frame, as in the update;
            ' the return value stays -255.
            Dim thisMethod As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        thisMethod.GetMethod.ReflectedType.ToString & vbCrLf &
                        thisMethod.GetMethod.Name
        End Try
        Return iRtn
    End Function

    '------------------------------------------------------------------------------------
    Public Function Insert_D12_URI_BD( _
            ByVal PI_KaisyaCd As String, _
            ByVal PI_DataNo As Integer, _
            ByRef PI_HdStruct As gtypUriHd, _
            ByRef PI_BdStruct As gtypUriBd, _
            ByVal PI_MntYmd As String, _
            ByRef PO_ErrMsg As String _
        ) As Integer


        Const FUNCTION_NAME As String = "Insert_D12_URI_BD"

        ' Remains -255 unless RunSql reports Ok for the insert.
        Dim iRtn As Integer = -255

        Try

            PO_ErrMsg = ""

            Dim iRecCnt As Integer
            Dim strSql As New StringBuilder

            strSql.Length = 0
            ' The column list and the VALUES list each hold 46 entries in matching order, so
            ' adding or moving a column means changing both lists at the same position.
            strSql.AppendLine("INSERT INTO D12_URI_BD (")
            strSql.AppendLine(" KAISYA_CD, ")
            strSql.AppendLine(" DATA_NO, ")
            strSql.AppendLine(" MEI_SEQ, ")
            strSql.AppendLine(" LINE_NO, ")
            strSql.AppendLine(" DENKU_CD, ")
            strSql.AppendLine(" JDATA_NO, ")
            strSql.AppendLine(" JYU_NO, ")
            strSql.AppendLine(" JMEI_SEQ, ")
            strSql.AppendLine(" SOUKO_CD, ")
            strSql.AppendLine(" HIN_CD, ")
            strSql.AppendLine(" HIN_NM1, ")
            strSql.AppendLine(" KIKAKU, ")
            strSql.AppendLine(" HIN_SYU_CD, ")
            strSql.AppendLine(" KOUSEIHIN_FL, ")
            strSql.AppendLine(" SET_MEI_SEQ, ")
            strSql.AppendLine(" KOUSEI_SUR, ")
            strSql.AppendLine(" SET_OYAKO_FL, ")
            strSql.AppendLine(" KAZEI_CD, ")
            strSql.AppendLine(" ZEIRIT, ")
            strSql.AppendLine(" SUR, ")
            strSql.AppendLine(" TANI_NM, ")
            strSql.AppendLine(" TANKA, ")
            strSql.AppendLine(" KIN, ")
            strSql.AppendLine(" ZEIOFF, ")
            strSql.AppendLine(" ZEI, ")
            strSql.AppendLine(" IKKATUZEI, ")
            strSql.AppendLine(" GENTANKA, ")
            strSql.AppendLine(" GENKA, ")
            strSql.AppendLine(" GEN_ZEIOFF, ")
            strSql.AppendLine(" GEN_ZEI, ")
            strSql.AppendLine(" MEI_START_YMD, ")
            strSql.AppendLine(" MEI_END_YMD, ")
            strSql.AppendLine(" KIKAN, ")
            strSql.AppendLine(" BIKOU, ")
            strSql.AppendLine(" BIKOU2, ")
            strSql.AppendLine(" SIRSK_CD, ")
            strSql.AppendLine(" SIR_DATA_NO, ")
            strSql.AppendLine(" CHECK_MK, ")
            strSql.AppendLine(" MEI_SYUKKA_KENPIN_FL, ")
            strSql.AppendLine(" MNT_PG_ID, ")
            strSql.AppendLine(" MNT_PC_NM, ")
            strSql.AppendLine(" TRK_YMD, ")
            strSql.AppendLine(" MNT_YMD, ")
            strSql.AppendLine(" CHG_YMD, ")
            strSql.AppendLine(" INPMAN, ")
            strSql.AppendLine(" CNTER ")
            strSql.AppendLine(") VALUES (")
            ' KAISYA_CD and DATA_NO come from the separate parameters, not from PI_HdStruct or
            ' PI_BdStruct, so the caller decides which header the line belongs to.
            strSql.AppendLine(" '" & QuoteText(PI_KaisyaCd) & "', ")
            strSql.AppendLine(" " & PI_DataNo & ", ")
            strSql.AppendLine(" " & PI_BdStruct.MEI_SEQ & ", ")
            strSql.AppendLine(" " & PI_BdStruct.LINE_NO & ", ")
            strSql.AppendLine(" '" & QuoteText(PI_BdStruct.DENKU_CD) & "', ")
            strSql.AppendLine(" " & PI_BdStruct.JDATA_NO & ", ")
            ' Padding JYU_NO to nine characters matches how the header update stores its own
            ' JYU_NO.
            strSql.AppendLine(" '" & QuoteText(PI_BdStruct.JYU_NO.Trim.PadLeft(9)) & "', ")
            strSql.AppendLine(" " & PI_BdStruct.JMEI_SEQ & ", ")
            strSql.AppendLine(" '" & QuoteText(PI_BdStruct.SOUKO_CD) & "', ")
            strSql.AppendLine(" '" & QuoteText(PI_BdStruct.HIN_CD) & "', ")
            strSql.AppendLine(" N'" & QuoteText(PI_BdStruct.HIN_NM1) & "', ")
            strSql.AppendLine(" N'" & QuoteText(PI_BdStruct.KIKAKU) & "', ")
            strSql.AppendLine(" '" & QuoteText(PI_BdStruct.HIN_SYU_CD) & "', ")
            strSql.AppendLine(" " & PI_BdStruct.KOUSEIHIN_FL & ", ")
            strSql.AppendLine(" " & PI_BdStruct.SET_MEI_SEQ & ", ")
            strSql.AppendLine(" " & PI_BdStruct.KOUSEI_SUR & ", ")
            strSql.AppendLine(" " & PI_BdStruct.SET_OYAKO_FL & ", ")
            strSql.AppendLine(" '" & QuoteText(PI_BdStruct.KAZEI_CD) & "', ")
            strSql.AppendLine(" " & PI_BdStruct.ZEIRIT & ", ")
            strSql.AppendLine(" " & PI_BdStruct.SUR & ", ")
            strSql.AppendLine(" N'" & QuoteText(PI_BdStruct.TANI_NM) & "', ")
            strSql.AppendLine(" " & PI_BdStruct.TANKA & ", ")
            strSql.AppendLine(" " & PI_BdStruct.KIN & ", ")
            strSql.AppendLine(" " & PI_BdStruct.ZEIOFF & ", ")
            strSql.AppendLine(" " & PI_BdStruct.ZEI & ", ")
            strSql.AppendLine(" " & PI_BdStruct.IKKATUZEI & ", ")
            strSql.AppendLine(" " & PI_BdStruct.GENTANKA & ", ")
            strSql.AppendLine(" " & PI_BdStruct.GENKA & ", ")
            strSql.AppendLine(" " & PI_BdStruct.GEN_ZEIOFF & ", ")
            strSql.AppendLine(" " & PI_BdStruct.GEN_ZEI & ", ")
            ' For lines whose HIN_SYU_BNR is Rent_Ikkatu, MEI_START_YMD and MEI_END_YMD are copied
            ' from the header's START_YMD and END_YMD. All other lines get two empty strings,
            ' which keeps the value count the same either way.
            If PI_BdStruct.HIN_SYU_BNR = FKDef.genmHinSyuBnr.Rent_Ikkatu Then
                strSql.AppendLine(" '" & QuoteText(PI_HdStruct.START_YMD) & "', ")
                strSql.AppendLine(" '" & QuoteText(PI_HdStruct.END_YMD) & "', ")
            Else
                strSql.AppendLine(" '', ")
                strSql.AppendLine(" '', ")
            End If
            strSql.AppendLine(" N'" & QuoteText(PI_BdStruct.KIKAN) & "', ")
            strSql.AppendLine(" N'" & QuoteText(PI_BdStruct.BIKOU) & "', ")
            strSql.AppendLine(" N'" & QuoteText(PI_BdStruct.BIKOU2) & "', ")
            strSql.AppendLine(" '" & QuoteText(PI_BdStruct.SIRSK_CD) & "', ")
            strSql.AppendLine(" " & PI_BdStruct.SIR_DATA_NO & ", ")
            strSql.AppendLine(" " & PI_BdStruct.CHECK_MK & ", ")
            strSql.AppendLine(" " & PI_BdStruct.MEI_SYUKKA_KENPIN_FL & ", ")
            ' The program id matches the 'C22' written by the header update.
            strSql.AppendLine(" 'C22', ")
            strSql.AppendLine(" '" & QuoteText(gstrTanmatuName) & "', ")
            ' PI_MntYmd fills TRK_YMD, MNT_YMD and CHG_YMD, so a new line's registration,
            ' maintenance and change dates are the same.
            strSql.AppendLine(" '" & QuoteText(PI_MntYmd) & "', ")
            strSql.AppendLine(" '" & QuoteText(PI_MntYmd) & "', ")
            strSql.AppendLine(" '" & QuoteText(PI_MntYmd) & "', ")
            strSql.AppendLine(" '" & QuoteText(PI_BdStruct.INPMAN) & "', ")
            ' A new body row starts with CNTER at 0.
            strSql.AppendLine(" " & 0 & " ")
            strSql.AppendLine(") ")

            ' The status from RunSql decides the outcome; iRecCnt is filled but is not read for
            ' inserts.
            Select Case m_Com01.RunSql(strSql.ToString, iRecCnt)

                ' A primary-key clash means a row with the same key already exists; the insert is
                ' abandoned, and the message names DATA_NO and MEI_SEQ so the failing line can be
                ' found.
                Case Com01Def.Com01Err.PrKeyErr
                    '重複エラーの場合は追加キャンセル
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" &
                                vbCrLf & "(売上データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Try

                ' A lock conflict is reported with the same DATA_NO and MEI_SEQ details and
                ' returns -255.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" &
                                vbCrLf & "(売上データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Try

                Case Com01Def.Com01Err.Ok
                    '正常追加
                    iRtn = 0

                ' Any other status is reported as a failed insert of the body row.
                Case Else
                    PO_ErrMsg = "売上データボディの追加に失敗しました。" &
                                vbCrLf & "(売上データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Try
            End Select


        Catch ex As Exception
            ' The same stack-frame lookup as in the other functions adds the type and method name
            ' to the exception text.
            Dim thisMethod As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        thisMethod.GetMethod.ReflectedType.ToString & vbCrLf &
                        thisMethod.GetMethod.Name
        End Try

        ' Returns 0 only after an Ok status; every other path returns -255.
        Return iRtn

    End Function

    '------------------------------------------------------------------------------------
    Private Shared Function QuoteText(ByVal value As Object) As String
        ' Convert.ToString turns Nothing into an empty string, and each apostrophe is doubled, so
        ' a value such as it's becomes it''s. The caller supplies the surrounding quotes and any N
        ' prefix.
        Return Convert.ToString(value).Replace("'", "''")
    End Function


End Class
