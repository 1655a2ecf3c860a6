' Writes sales records to the database by building SQL text and passing it to m_Com01.RunSql. One
' method inserts a sales header into D11_URI_HD, and three others insert, update and delete rows
' of the order-shipment history table D08_JYU_SYUKKA, keyed by company, sales data number and
' detail sequence. Text values go through EscSqlLiteral and are placed between quotes, while
' numbers are concatenated directly. Each method clears PO_ErrMsg and returns 0 only after RunSql
' reports no error. Any other outcome, including a caught exception, returns -255 with a message
' naming the keys involved.
Imports System.Text

Partial Public Class CLS_D11_Uri

    ''' <summary>
    ''' Prepares a value for a single-quoted SQL literal by doubling each single quote, so ab'c
    ''' becomes ab''c and the quote no longer ends the literal. CStr of Nothing gives Nothing, which
    ''' the next check turns into an empty string, so a missing value is written as ''.
    ''' </summary>
    Private Shared Function EscSqlLiteral(ByVal value As Object) As String
        Dim s As String = CStr(value)
        If s Is Nothing Then Return ""
        Return s.Replace("'", "''")
    End Function

    ''' <summary>
    ''' 受注出荷履歴データ追加処理
    ''' </summary>
    ''' <returns>0=正常終了,0以外=異常終了</returns>
    Private Function Insert_D08_JYU_SYUKKA(ByVal PI_KaisyaCd As String,
                                           ByVal PI_JDataNo As Integer,
                                           ByVal PI_JyuNo As String,
                                           ByVal PI_JMeiSeq As Integer,
                                           ByVal PI_SyukkaNo As Integer,
                                           ByVal PI_UriDataNo As Integer,
                                           ByVal PI_UriMeiSeq As Integer,
                                           ByVal PI_UriSur As Decimal,
                                           ByVal PI_UriKin As Decimal,
                                           ByVal PI_MntYmd As String,
                                           ByRef PO_ErrMsg As String) As Integer
        ' Starts at the failure code and becomes 0 only when the end of the Try block is reached,
        ' so every Exit Try and every caught exception returns -255.
        Dim I_Ret As Integer = -255                               'メソッド戻り値
        Try
            PO_ErrMsg = ""
            Dim W_Sql As String = ""
            '-- 受注出荷履歴追加 --------------------------------------------------------------------
            W_Sql = ""
            ' The column list and the VALUES list are matched by position, so a column added or
            ' moved here must be added or moved at the same place among the values.
            W_Sql &= "INSERT INTO D08_JYU_SYUKKA ("
            W_Sql &= " KAISYA_CD, "
            W_Sql &= " JDATA_NO, "
            W_Sql &= " JYU_NO, "
            W_Sql &= " JMEI_SEQ, "
            W_Sql &= " SYUKKA_NO, "
            W_Sql &= " URI_DATA_NO, "
            W_Sql &= " MEI_SEQ, "
            W_Sql &= " URI_SUR, "
            W_Sql &= " URI_KIN, "
            W_Sql &= " TRK_YMD, "
            W_Sql &= " MNT_YMD, "
            W_Sql &= " CHG_YMD, "
            W_Sql &= " INPMAN "
            W_Sql &= ") VALUES ("


            ' Text columns are wrapped in quotes after escaping; the integer and decimal
            ' parameters below are appended without quotes as numeric literals.
            W_Sql &= " '" & EscSqlLiteral(PI_KaisyaCd) & "', "                             '会社CD
            W_Sql &= " " & PI_JDataNo & ", "                                '受注データNo
            ' The order number is trimmed and then right-aligned to nine characters: " 123 "
            ' becomes six spaces followed by 123, and a value already longer than nine is kept as
            ' is. The header insert pads JYU_NO the same way, so both tables hold the number in
            ' one form. A Nothing PI_JyuNo makes Trim throw, which ends in the Catch block with
            ' -255.
            W_Sql &= " '" & EscSqlLiteral(PI_JyuNo.Trim.PadLeft(9)) & "', "                '受注№
            W_Sql &= " " & PI_JMeiSeq & ", "                                '受注明細SEQ
            W_Sql &= " " & PI_SyukkaNo & ", "                               '出荷№
            W_Sql &= " " & PI_UriDataNo & ", "                              '売上データNo
            W_Sql &= " " & PI_UriMeiSeq & ", "                              '売上明細SEQ
            W_Sql &= " " & PI_UriSur & ", "                                 '売上数量
            W_Sql &= " " & PI_UriKin & ", "                                 '売上金額
            ' The one PI_MntYmd string fills all three date columns, so on insert the registered,
            ' maintained and changed dates are equal.
            W_Sql &= " '" & EscSqlLiteral(PI_MntYmd) & "', "                               '登録日時
            W_Sql &= " '" & EscSqlLiteral(PI_MntYmd) & "', "                               '変更日時
            W_Sql &= " '" & EscSqlLiteral(PI_MntYmd) & "', "                               '作成日時
            ' The operator comes from gstrInpMan rather than from a parameter, unlike the header
            ' insert, which takes INPMAN from its structure.
            W_Sql &= " '" & EscSqlLiteral(gstrInpMan) & "' "                               '作成者
            W_Sql &= ")"

            Select Case m_Com01.RunSql(W_Sql, 0)
                ' Select Case takes the first Case that matches, so the specific error codes must
                ' stay above Case <> Com01Err.Ok. If moved below it, they would get the generic failure
                ' message. A result of 0 matches no Case and falls through to success.
                Case Com01Def.Com01Err.PrKeyErr
                    ' Each message ends with the data number, detail sequence and shipment number
                    ' so the failing row can be found from the text alone.
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbNewLine _
                              & "(受注出荷履歴　データNo[" & PI_JDataNo & "]　受注明細SEQ[" & PI_JMeiSeq & "]　出荷No[" & PI_SyukkaNo & "])"
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" & vbNewLine _
                              & "(受注出荷履歴　データNo[" & PI_JDataNo & "]　受注明細SEQ[" & PI_JMeiSeq & "]　出荷No[" & PI_SyukkaNo & "])"
                    Exit Try
                Case <> Com01Def.Com01Err.Ok
                    PO_ErrMsg = "受注出荷履歴の追加に失敗しました。" & vbNewLine _
                              & "(受注出荷履歴　データNo[" & PI_JDataNo & "]　受注明細SEQ[" & PI_JMeiSeq & "]　出荷No[" & PI_SyukkaNo & "])"
                    Exit Try
            End Select

            I_Ret = 0
        Catch ex As Exception
            ' A StackTrace created here has this method as frame 0, so the message names this
            ' class and method, not the place deeper in the call where the exception was raised.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                      & sf.GetMethod.Name
        End Try
        Return I_Ret
    End Function

    ''' <summary>
    ''' 受注出荷履歴データ変更処理
    ''' </summary>
    ''' <returns>0=正常終了,0以外=異常終了</returns>
    Private Function Update_D08_JYU_SYUKKA(ByVal PI_KaisyaCd As String,
                                           ByVal PI_UriDataNo As Integer,
                                           ByVal PI_UriMeiSeq As Integer,
                                           ByVal PI_UriSur As Decimal,
                                           ByVal PI_UriKin As Decimal,
                                           ByVal PI_MntYmd As String,
                                           ByRef PO_ErrMsg As String) As Integer
        Dim I_Ret As Integer = -255                               '関数戻り値
        Dim I_UpdRec As Integer
        Try
            PO_ErrMsg = ""
            Dim W_Sql As String = ""
            '-- 受注出荷履歴更新 --------------------------------------------------------------------
            W_Sql = ""
            ' Rows are matched by sales data number, sales detail sequence and company code;
            ' quantity, amount and the maintenance fields are overwritten, and the order keys set
            ' on insert are left unchanged.
            W_Sql &= "UPDATE D08_JYU_SYUKKA "
            W_Sql &= "SET "
            W_Sql &= " URI_SUR = " & PI_UriSur & ", "                                 '売上数量
            W_Sql &= " URI_KIN = " & PI_UriKin & ", "                                 '売上金額
            W_Sql &= " MNT_YMD = '" & EscSqlLiteral(PI_MntYmd) & "', "                               '変更日時
            W_Sql &= " CHG_YMD = '" & EscSqlLiteral(PI_MntYmd) & "', "                               '変更日時
            W_Sql &= " INPMAN = '" & EscSqlLiteral(gstrInpMan) & "', "                               '作成者
            ' CNTER is raised by one on each matched row, so every successful update moves it away
            ' from its previous value.
            W_Sql &= " CNTER = CNTER + 1 "                                            '更新Counter
            W_Sql &= "WHERE "
            W_Sql &= " URI_DATA_NO = " & PI_UriDataNo & " AND "                       '売上データNo
            W_Sql &= " MEI_SEQ = " & PI_UriMeiSeq & " AND "                           '売上明細SEQ
            W_Sql &= " KAISYA_CD = '" & EscSqlLiteral(PI_KaisyaCd) & "' "                              '会社CD

            ' I_UpdRec is handed to RunSql and read afterwards as the number of rows the statement
            ' changed.
            Select Case m_Com01.RunSql(W_Sql, I_UpdRec)
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbNewLine _
                              & "(受注出荷履歴　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[" & PI_UriMeiSeq & "])"
                    Exit Try
                Case <> Com01Def.Com01Err.Ok
                    PO_ErrMsg = "受注出荷履歴の更新に失敗しました。" & vbNewLine _
                              & "(受注出荷履歴　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[" & PI_UriMeiSeq & "])"
                    Exit Try
            End Select
            ' A statement that runs without error but matches no row is still treated as a
            ' failure, so the caller learns that no history row existed for this sales detail.
            If I_UpdRec = 0 Then
                PO_ErrMsg = "更新データがありませんでした。" & vbNewLine _
                        & "(受注出荷履歴　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[" & PI_UriMeiSeq & "])"
                Exit Try
            End If

            I_Ret = 0
        Catch ex As Exception
            ' As in the insert, the message names this method, and I_Ret stays at -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                      & sf.GetMethod.Name
        End Try
        Return I_Ret
    End Function

    ''' <summary>
    ''' 受注出荷履歴データ削除処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社CD</param>
    ''' <param name="PI_UriDataNo">売上データNo</param>
    ''' <param name="PO_ErrMsg">エラーの場合にエラーメッセージを戻す</param>
    ''' <returns>0=正常終了,0以外=異常終了</returns>
    Private Function Delete_D08_JYU_SYUKKA(ByVal PI_KaisyaCd As String,
                                           ByVal PI_UriDataNo As Integer,
                                           ByRef PO_ErrMsg As String,
                                           Optional ByVal PI_UriMeiSeq As Integer = -1) As Integer
        Dim I_Ret As Integer = -255                               '関数戻り値
        Try
            PO_ErrMsg = ""
            Dim W_Sql As String = ""
            '-- 受注出荷履歴削除 --------------------------------------------------------------------
            W_Sql = ""
            ' The delete is not followed by a row-count check, so deleting zero rows still returns
            ' 0.
            W_Sql &= "DELETE FROM D08_JYU_SYUKKA "
            W_Sql &= "WHERE "
            W_Sql &= " URI_DATA_NO = " & PI_UriDataNo & " AND "         '売上データNo
            ' With PI_UriMeiSeq left at its default of -1, the MEI_SEQ condition is omitted and
            ' every history row for the sales data number and company is deleted. Any other value
            ' limits the delete to that one detail, so -1 cannot stand for a real sequence here.
            If PI_UriMeiSeq <> -1 Then
                W_Sql &= " MEI_SEQ = " & PI_UriMeiSeq & " AND "         '売上明細NO
            End If
            W_Sql &= " KAISYA_CD = '" & EscSqlLiteral(PI_KaisyaCd) & "' "              '会社CD

            Select Case m_Com01.RunSql(W_Sql, 0)
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。"
                    ' The message names the detail sequence, or 全て when the whole sales data
                    ' number was targeted, mirroring the condition chosen for the WHERE clause.
                    If PI_UriMeiSeq <> -1 Then
                        PO_ErrMsg &= vbNewLine & "(受注出荷履歴　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[" & PI_UriMeiSeq & "])"
                    Else
                        PO_ErrMsg &= vbNewLine & "(受注出荷履歴　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[全て])"
                    End If
                    Exit Try
                Case <> Com01Def.Com01Err.Ok
                    PO_ErrMsg = "受注出荷履歴の更新に失敗しました。"
                    If PI_UriMeiSeq <> -1 Then
                        PO_ErrMsg &= vbNewLine & "(受注出荷履歴　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[" & PI_UriMeiSeq & "])"
                    Else
                        PO_ErrMsg &= vbNewLine & "(受注出荷履歴　売上データNo[" & PI_UriDataNo & "]　売上明細SEQ[全て])"
                    End If
                    Exit Try
            End Select

            I_Ret = 0
        Catch ex As Exception
            ' Same exception handling as the other methods: the text names this method and the
            ' result stays -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                      & sf.GetMethod.Name
        End Try
        Return I_Ret
    End Function

    ''' <summary>
    ''' Inserts one sales header row from PI_HdStruct. The total amount and line count are computed
    ''' from its Bd detail list, not read from stored fields. PI_HdStruct is passed ByRef but is
    ''' only read here.
    ''' </summary>
    Public Function Insert_D11_URI_HD(ByRef PI_HdStruct As gtypUriHd,
                                      ByVal PI_MntYmd As String,
                                      ByRef PO_ErrMsg As String) As Integer
        Dim I_Ret As Integer = -255                               '関数戻り値
        Dim W_Sql As New StringBuilder

        Try
            PO_ErrMsg = ""
            ' Length = 0 empties the builder. AppendLine ends each fragment with a line break,
            ' which the SQL text treats as whitespace.
            W_Sql.Length = 0
            W_Sql.AppendLine("INSERT INTO D11_URI_HD (")
            W_Sql.AppendLine(" KAISYA_CD, ")
            W_Sql.AppendLine(" DATA_NO, ")
            W_Sql.AppendLine(" SETL_YMD, ")
            W_Sql.AppendLine(" MON_SIMYMD, ")
            W_Sql.AppendLine(" DEN_YMD, ")
            W_Sql.AppendLine(" SIYO_NITTEI, ")
            W_Sql.AppendLine(" START_YMD, ")
            W_Sql.AppendLine(" KIKAN_END_YMD, ")
            W_Sql.AppendLine(" HAIT_YMD, ")
            W_Sql.AppendLine(" HAIT_TIME, ")
            W_Sql.AppendLine(" HAIT_KBN, ")
            W_Sql.AppendLine(" HAIT_JOKEN, ")
            W_Sql.AppendLine(" END_YMD, ")
            W_Sql.AppendLine(" HENK_TIME, ")
            W_Sql.AppendLine(" HENK_KBN, ")
            W_Sql.AppendLine(" HENK_JOKEN, ")
            W_Sql.AppendLine(" KIKAN, ")
            W_Sql.AppendLine(" TIKU_CD, ")
            W_Sql.AppendLine(" DEN_NO, ")
            W_Sql.AppendLine(" SEQSK_CD, ")
            W_Sql.AppendLine(" TOKSK_CD, ")
            W_Sql.AppendLine(" TOKSK_NM1, ")
            W_Sql.AppendLine(" TOKSK_NM2, ")
            W_Sql.AppendLine(" UNSOU_CD, ")
            W_Sql.AppendLine(" SOUFU_CD, ")
            W_Sql.AppendLine(" KOSUU, ")
            W_Sql.AppendLine(" MAISUU, ")
            W_Sql.AppendLine(" GOTANTOU, ")
            W_Sql.AppendLine(" SIME_TYPE, ")
            W_Sql.AppendLine(" GENKAKE_FL, ")
            W_Sql.AppendLine(" TAX_PROC_FL, ")
            W_Sql.AppendLine(" JDATA_NO, ")
            W_Sql.AppendLine(" JYU_NO, ")
            W_Sql.AppendLine(" TOKSK_TNO, ")
            W_Sql.AppendLine(" TAN_CD, ")
            W_Sql.AppendLine(" BUKA_CD, ")
            W_Sql.AppendLine(" JIGYOU_CD, ")
            W_Sql.AppendLine(" KENMEI, ")
            W_Sql.AppendLine(" NOUNYU_CD, ")
            W_Sql.AppendLine(" NOUNYU_NM1, ")
            W_Sql.AppendLine(" NOUNYU_NM2, ")
            W_Sql.AppendLine(" POST_NO, ")
            W_Sql.AppendLine(" ADR1, ")
            W_Sql.AppendLine(" ADR2, ")
            W_Sql.AppendLine(" TELNO, ")
            W_Sql.AppendLine(" SIME_YMD, ")
            W_Sql.AppendLine(" KAISYU_YMD, ")
            W_Sql.AppendLine(" KEIJO_FL, ")
            W_Sql.AppendLine(" TEKI_CD, ")
            W_Sql.AppendLine(" TEKI_NM1, ")
            W_Sql.AppendLine(" TEKI_NM2, ")
            W_Sql.AppendLine(" MEMO, ")
            W_Sql.AppendLine(" TORIHIKI_HOU, ")
            W_Sql.AppendLine(" SIHARAI_CD , ")
            W_Sql.AppendLine(" MOKUTEKI_CD , ")
            W_Sql.AppendLine(" CHECK_FL, ")
            W_Sql.AppendLine(" DEN_FL, ")
            W_Sql.AppendLine(" OKURI_FL, ")
            W_Sql.AppendLine(" RABEL_FL, ")
            W_Sql.AppendLine(" BATCH_JYU_RELAY_FL, ")
            W_Sql.AppendLine(" TENSO_FL, ")
            W_Sql.AppendLine(" SEIQ_FL, ")
            W_Sql.AppendLine(" SYUKKA_KENPIN_FL, ")

            W_Sql.AppendLine(" TOTAL_KIN, ")
            W_Sql.AppendLine(" LINE_CNT, ")

            W_Sql.AppendLine(" MNT_PG_ID, ")
            W_Sql.AppendLine(" MNT_PC_NM, ")
            W_Sql.AppendLine(" IMPORT_FL, ")
            W_Sql.AppendLine(" TRK_YMD, ")
            W_Sql.AppendLine(" MNT_YMD, ")
            W_Sql.AppendLine(" CHG_YMD, ")
            W_Sql.AppendLine(" INPMAN, ")
            W_Sql.AppendLine(" CNTER ")

            W_Sql.AppendLine(") VALUES (")
            W_Sql.AppendLine(" '" & EscSqlLiteral(PI_HdStruct.KAISYA_CD) & "', ")             '会社CD
            W_Sql.AppendLine(" " & PI_HdStruct.DATA_NO & ", ")                      'データNo
            W_Sql.AppendLine(" '" & EscSqlLiteral(PI_HdStruct.SETL_YMD) & "', ")                   '決算年月
            W_Sql.AppendLine(" '" & EscSqlLiteral(PI_HdStruct.MON_SIMYMD) & "', ")                 '末締日
            W_Sql.AppendLine(" '" & EscSqlLiteral(PI_HdStruct.DEN_YMD) & "', ")                    '伝票日付
            ' Values written with the N prefix become Unicode string literals; the code uses them
            ' for names, addresses, notes and other free text, while code and date columns use
            ' plain quotes.
            W_Sql.AppendLine(" N'" & EscSqlLiteral(PI_HdStruct.SIYO_NITTEI) & "', ")                      '使用日程
            W_Sql.AppendLine(" '" & EscSqlLiteral(PI_HdStruct.START_YMD) & "', ")                  '着工予定
            W_Sql.AppendLine(" '" & EscSqlLiteral(PI_HdStruct.KIKAN_END_YMD) & "', ")              '工期末日
            W_Sql.AppendLine(" '" & EscSqlLiteral(PI_HdStruct.HAIT_YMD) & "', ")                   '配達日
            W_Sql.AppendLine(" '" & EscSqlLiteral(PI_HdStruct.HAIT_TIME) & "', ")                  '配達時間
            W_Sql.AppendLine(" '" & EscSqlLiteral(PI_HdStruct.HAIT_KBN) & "', ")                   '配達
            W_Sql.AppendLine(" N'" & EscSqlLiteral(PI_HdStruct.HAIT_JOKEN) & "', ")                       '補足
            W_Sql.AppendLine(" '" & EscSqlLiteral(PI_HdStruct.END_YMD) & "', ")                    '返却予定
            W_Sql.AppendLine(" '" & EscSqlLiteral(PI_HdStruct.HENK_TIME) & "', ")                  '返却時間
            W_Sql.AppendLine(" '" & EscSqlLiteral(PI_HdStruct.HENK_KBN) & "', ")                   '返却
            W_Sql.AppendLine(" N'" & EscSqlLiteral(PI_HdStruct.HENK_JOKEN) & "', ")                       '補足
            W_Sql.AppendLine(" N'" & EscSqlLiteral(PI_HdStruct.KIKAN) & "', ")                            '期間
            W_Sql.AppendLine(" '" & EscSqlLiteral(PI_HdStruct.TIKU_CD) & "', ")                    '地区
            ' DEN_NO, counts and flags go in unquoted, so they are written as numeric values.
            W_Sql.AppendLine(" " & PI_HdStruct.DEN_NO & ", ")                      '伝票№
            W_Sql.AppendLine(" '" & EscSqlLiteral(PI_HdStruct.SEQSK_CD) & "', ")                   '請求先コード
            W_Sql.AppendLine(" '" & EscSqlLiteral(PI_HdStruct.TOKSK_CD) & "', ")                   '得意先コード
            W_Sql.AppendLine(" N'" & EscSqlLiteral(PI_HdStruct.TOKSK_NM1) & "', ")                        '得意先名１
            W_Sql.AppendLine(" N'" & EscSqlLiteral(PI_HdStruct.TOKSK_NM2) & "', ")                        '得意先名２
            W_Sql.AppendLine(" '" & EscSqlLiteral(PI_HdStruct.UNSOU_CD) & "', ")                   '運送会社コード
            W_Sql.AppendLine(" '" & EscSqlLiteral(PI_HdStruct.SOUFU_CD) & "', ")                   '送付会社コード
            W_Sql.AppendLine(" " & PI_HdStruct.KOSUU & ", ")                     '梱数
            W_Sql.AppendLine(" " & PI_HdStruct.MAISUU & ", ")                    '枚数
            W_Sql.AppendLine(" N'" & EscSqlLiteral(PI_HdStruct.GOTANTOU) & "', ")                         '御担当
            W_Sql.AppendLine(" " & PI_HdStruct.SIME_TYPE & ", ")                    '締区分
            W_Sql.AppendLine(" " & PI_HdStruct.GENKAKE_FL & ", ")                    '掛区分
            W_Sql.AppendLine(" " & PI_HdStruct.TAX_PROC_FL & ", ")                     '課税区分
            W_Sql.AppendLine(" " & PI_HdStruct.JDATA_NO & ", ")                  '受注データNo
            W_Sql.AppendLine(" '" & EscSqlLiteral(PI_HdStruct.JYU_NO.Trim.PadLeft(9)) & "', ")        '受注№
            W_Sql.AppendLine(" N'" & EscSqlLiteral(PI_HdStruct.TOKSK_TNO) & "', ")                        '得意先注文番号
            W_Sql.AppendLine(" '" & EscSqlLiteral(PI_HdStruct.TAN_CD) & "', ")                     '担当者コード
            W_Sql.AppendLine(" '" & EscSqlLiteral(PI_HdStruct.BUKA_CD) & "', ")                    '部課コード
            W_Sql.AppendLine(" '" & EscSqlLiteral(PI_HdStruct.JIGYOU_CD) & "', ")                  '事業所コード
            W_Sql.AppendLine(" N'" & EscSqlLiteral(PI_HdStruct.KENMEI) & "', ")                           '件名
            W_Sql.AppendLine(" '" & EscSqlLiteral(PI_HdStruct.NOUNYU_CD) & "', ")                  '納入先コード
            W_Sql.AppendLine(" N'" & EscSqlLiteral(PI_HdStruct.NOUNYU_NM1) & "', ")                       '納入先名１
            W_Sql.AppendLine(" N'" & EscSqlLiteral(PI_HdStruct.NOUNYU_NM2) & "', ")                       '納入先名２
            W_Sql.AppendLine(" N'" & EscSqlLiteral(PI_HdStruct.POST_NO) & "', ")                          '郵便ＮＯ
            W_Sql.AppendLine(" N'" & EscSqlLiteral(PI_HdStruct.ADR1) & "', ")                             '住所１
            W_Sql.AppendLine(" N'" & EscSqlLiteral(PI_HdStruct.ADR2) & "', ")                             '住所２
            W_Sql.AppendLine(" N'" & EscSqlLiteral(PI_HdStruct.TELNO) & "', ")                            '電話番号
            W_Sql.AppendLine(" '" & EscSqlLiteral(PI_HdStruct.SIME_YMD) & "', ")                   '締め日
            W_Sql.AppendLine(" '" & EscSqlLiteral(PI_HdStruct.KAISYU_YMD) & "', ")                 '回収予定日
            W_Sql.AppendLine(" " & PI_HdStruct.KEIJO_FL & ", ")                    '計上伝票
            W_Sql.AppendLine(" '" & EscSqlLiteral(PI_HdStruct.TEKI_CD) & "', ")                    '摘要コード
            W_Sql.AppendLine(" N'" & EscSqlLiteral(PI_HdStruct.TEKI_NM1) & "', ")                         '摘要名１
            W_Sql.AppendLine(" N'" & EscSqlLiteral(PI_HdStruct.TEKI_NM2) & "', ")                         '摘要名２
            W_Sql.AppendLine(" N'" & EscSqlLiteral(PI_HdStruct.MEMO) & "', ")                             'メモ
            W_Sql.AppendLine(" N'" & EscSqlLiteral(PI_HdStruct.TORIHIKI_HOU) & "', ")                     '取引方法
            W_Sql.AppendLine(" '" & EscSqlLiteral(PI_HdStruct.SIHARAI_CD) & "', ")                   '仕入先CD
            W_Sql.AppendLine(" '" & EscSqlLiteral(PI_HdStruct.MOKUTEKI_CD) & "', ")                   '目的CD
            W_Sql.AppendLine(" " & PI_HdStruct.CHECK_FL & ", ")                '在庫確認
            W_Sql.AppendLine(" " & PI_HdStruct.DEN_FL & ", ")                       '伝票発行
            W_Sql.AppendLine(" " & PI_HdStruct.OKURI_FL & ", ")                       '送状印刷
            W_Sql.AppendLine(" " & PI_HdStruct.RABEL_FL & ", ")                       'データ連携
            W_Sql.AppendLine(" " & PI_HdStruct.BATCH_JYU_RELAY_FL & ", ")            '受注バッチ連携
            W_Sql.AppendLine(" " & PI_HdStruct.TENSO_FL & ", ")                       'テンプレート
            W_Sql.AppendLine(" " & PI_HdStruct.SEIQ_FL & ", ")                       '請求-売上連動
            W_Sql.AppendLine(" " & PI_HdStruct.SYUKKA_KENPIN_FL & ", ")              '出荷検品
            ' The next two loops skip any detail that is marked for deletion, either by KousinSiji
            ' being Del or by DelChk, so only lines that remain shape the header's total and
            ' count.
            Dim W_Total_Kin As Decimal = 0
            Dim W_Line_Cnt As Integer = 0
            For W_LineCnt As Integer = 0 To PI_HdStruct.Bd.Count - 1
                If PI_HdStruct.Bd(W_LineCnt).KousinSiji <> enmKouSiji.Del Then
                    If Not PI_HdStruct.Bd(W_LineCnt).DelChk Then
                        ' TOTAL_KIN adds ZEIOFF and IKKATUZEI over the remaining lines. For
                        ' example, lines of 1000 + 100 and 500 + 0 plus a third line marked Del
                        ' give 1600. An empty Bd list gives 0.
                        W_Total_Kin = W_Total_Kin + PI_HdStruct.Bd(W_LineCnt).ZEIOFF + PI_HdStruct.Bd(W_LineCnt).IKKATUZEI    ' 合計金額
                    End If
                End If
            Next
            For W_LineCnt As Integer = 0 To PI_HdStruct.Bd.Count - 1
                If PI_HdStruct.Bd(W_LineCnt).KousinSiji <> enmKouSiji.Del Then
                    If Not PI_HdStruct.Bd(W_LineCnt).DelChk Then
                        ' A remaining line is always counted when its DENKU_CD is 991 or 992,
                        ' whatever its LINE_NO. Any other line is counted only if its LINE_NO is
                        ' below gunyTAX_LAST_LINE_NO. For three live lines coded 991, 001 and 001,
                        ' where only the second has a LINE_NO below that limit, LINE_CNT is 2.
                        If PI_HdStruct.Bd(W_LineCnt).DENKU_CD = "991" _
                            Or PI_HdStruct.Bd(W_LineCnt).DENKU_CD = "992" Then
                            W_Line_Cnt = W_Line_Cnt + 1
                        ElseIf PI_HdStruct.Bd(W_LineCnt).LINE_NO < gunyTAX_LAST_LINE_NO Then    ' 2021/07/13
                            W_Line_Cnt = W_Line_Cnt + 1
                        End If
                    End If
                End If
            Next
            ' The computed total and count are appended in the TOTAL_KIN and LINE_CNT positions of
            ' the column list, directly after the flag columns.
            W_Sql.AppendLine(" " & W_Total_Kin & ", ")             ' 合計金額
            W_Sql.AppendLine(" " & W_Line_Cnt & ", ")              ' 行数

            ' MNT_PG_ID is always the fixed text C22, and MNT_PC_NM comes from gstrTanmatuName,
            ' not from the structure.
            W_Sql.AppendLine(" 'C22', ")                           ' 最終更新ID
            W_Sql.AppendLine(" '" & EscSqlLiteral(gstrTanmatuName) & "', ")         ' 最終更新PC
            W_Sql.AppendLine(" " & PI_HdStruct.IMPORT_FL & ", ")          ' 手入力 ' 0:手入力 １：データ取り込み
            W_Sql.AppendLine(" '" & EscSqlLiteral(PI_MntYmd) & "', ")              ' 登録日時
            W_Sql.AppendLine(" '" & EscSqlLiteral(PI_MntYmd) & "', ")              ' 変更日時
            W_Sql.AppendLine(" '" & EscSqlLiteral(PI_MntYmd) & "', ")              ' 作成日時
            W_Sql.AppendLine(" '" & EscSqlLiteral(PI_HdStruct.INPMAN) & "', ")              ' 作成者
            ' A new header starts with CNTER at 0.
            W_Sql.AppendLine(" " & 0 & " ")            ' 更新Counter
            W_Sql.AppendLine(") ")

            ' Uses the same mapping as the history insert: a duplicate DATA_NO gives the
            ' primary-key message, a lock gives the busy message, and any other non-Ok result
            ' gives the general failure. Each message ends with the header's data number.
            Select Case m_Com01.RunSql(W_Sql.ToString, 0)
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbNewLine _
                               & "(売上データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" & vbNewLine _
                               & "(売上データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    Exit Try
                Case <> Com01Def.Com01Err.Ok
                    PO_ErrMsg = "売上データヘッダの追加に失敗しました。" & vbNewLine _
                               & "(売上データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    Exit Try
            End Select
            I_Ret = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & sf.GetMethod.ReflectedType.ToString & vbCrLf _
                      & sf.GetMethod.Name
        End Try
        ' Returns 0 only when the insert ran without error; otherwise the caller finds the reason
        ' in PO_ErrMsg.
        Return I_Ret

    End Function


End Class
