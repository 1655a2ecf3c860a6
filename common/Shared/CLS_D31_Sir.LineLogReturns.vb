' Builds SQL for purchase-related tables and runs it through m_Com01.RunSql. The work covers
' copying every body line of one purchase data number into the body log table, deleting rows from
' the delivery, reconciliation and return tables, bumping the purchase header update counter, and
' inserting or updating a return row. Every method follows the same contract: clear PO_ErrMsg,
' build the statement with single quotes in string values doubled, and map the Com01Err result to
' 0 or -255 with a message naming the targeted keys. On an exception each returns -255 with the
' exception text plus the class and method name. No method here calls another, so their order is
' set entirely by the caller, and they share only m_Com01 and the login values read from FK01.
Option Strict On
Option Explicit On

Imports System.Text
Imports LornefenCSV.clsLornefenCSV
Imports FKCOM.Spd_Sys
Imports FKCom.Config
Imports FkHB.FKLib

Partial Public Class CLS_D31_Sir

    ''' <summary>
    ''' 仕入履歴データボディ登録メソッド
    ''' </summary>
    ''' <param name="PI_KaisyaCd">[I/ ] 会社コード</param>
    ''' <param name="PI_DataNo">[I/ ] データNo</param>
    ''' <param name="PI_LogKbn">[I/ ] ログ区分</param>
    ''' <param name="PI_MntYmd">[I/ ] 更新日時</param>
    ''' <param name="PO_ErrMsg">[ /O] エラーメッセージ</param>
    ''' <returns>0 正常終了、-255 異常終了</returns>
    ''' <remarks>
    ''' Create 2021.10.xx
    ''' </remarks>
    Public Function Insert_DR32_SIR_BD_LOG_All(ByVal PI_KaisyaCd As String, _
                                               ByVal PI_DataNo As Integer, _
                                               ByVal PI_LogKbn As FKDef.genmLogKbn, _
                                               ByVal PI_MntYmd As String, _
                                               ByRef PO_ErrMsg As String _
                                                ) As Integer

        ' Starts as the failure code -255 and becomes 0 only after RunSql reports OK, so every
        ' early Return and the Catch path hand back -255.
        Dim tmpRetCd As Integer = -255
        Dim retCd As Com01Def.Com01Err
        Dim strSQL As New System.Text.StringBuilder()

        Try
            ' Cleared first so a caller reusing the same variable never sees a stale message
            ' alongside a 0 result.
            PO_ErrMsg = ""

            'SQL作成
            strSQL.Length = 0
            ' INSERT ... SELECT copies the rows inside the database in one statement, so every
            ' body line of the data number is logged at once without being read into memory. The
            ' column list here and the SELECT list below are matched by position, not by name, so
            ' a column added or moved in one list must be added or moved at the same place in the
            ' other.
            strSQL.AppendLine("INSERT INTO DR32_SIR_BD_LOG (")
            strSQL.AppendLine(" KAISYA_CD, ")             '会社コード
            strSQL.AppendLine(" DATA_NO, ")               'データNO
            strSQL.AppendLine(" MEI_SEQ, ")               '明細SEQ
            strSQL.AppendLine(" LINE_NO, ")               '行NO
            strSQL.AppendLine(" DENKU_CD, ")              '伝区コード
            strSQL.AppendLine(" JDATA_NO, ")              '受注データNo
            strSQL.AppendLine(" JYU_NO, ")                '受注NO
            strSQL.AppendLine(" JMEI_SEQ, ")              '受注明細SEQ
            strSQL.AppendLine(" HDATA_NO, ")              '配送データNo
            strSQL.AppendLine(" HTU_NO, ")                '通番NO
            strSQL.AppendLine(" HMEI_SEQ, ")              '配送明細SEQ
            strSQL.AppendLine(" SOUKO_CD, ")              '倉庫コード
            strSQL.AppendLine(" HIN_CD, ")                '品名コード
            strSQL.AppendLine(" HIN_NM1, ")               '品名１
            strSQL.AppendLine(" KIKAKU, ")                '規格
            strSQL.AppendLine(" HIN_SYU_CD, ")            '品種コード
            strSQL.AppendLine(" KOUSEIHIN_FL, ")          '構成品フラグ
            strSQL.AppendLine(" KAZEI_CD, ")              '課税区分
            strSQL.AppendLine(" ZEIRIT, ")                '税率
            strSQL.AppendLine(" SUR, ")                   '数量
            strSQL.AppendLine(" TANI_NM, ")               '単位名
            strSQL.AppendLine(" TANKA, ")                 '単価
            strSQL.AppendLine(" TANKA_ZEIOFF, ")          '単価(税抜)
            strSQL.AppendLine(" KIN, ")                   '金額
            strSQL.AppendLine(" ZEIOFF, ")                '金額(税抜)
            strSQL.AppendLine(" ZEI, ")                   '内消費税額
            strSQL.AppendLine(" IKKATUZEI, ")             '一括税額
            strSQL.AppendLine(" KAIK_IKKATUZEI, ")        '解離一括税額
            strSQL.AppendLine(" MIHA_IKKATUZEI, ")        '帳簿未払一括税額
            strSQL.AppendLine(" MEI_START_YMD, ")         '明細開始日
            strSQL.AppendLine(" MEI_END_YMD, ")           '明細終了日
            strSQL.AppendLine(" KIKAN, ")                 '期間
            strSQL.AppendLine(" BIKOU, ")                 '備考
            strSQL.AppendLine(" BIKOU2, ")                '備考2
            strSQL.AppendLine(" SEI_DATA_NO, ")           '請求データNo
            strSQL.AppendLine(" CHECK_MK, ")              'チェックフラグ
            strSQL.AppendLine(" MNT_PG_ID, ")             '更新PGID
            strSQL.AppendLine(" MNT_PC_NM, ")             '更新PC名
            strSQL.AppendLine(" TRK_YMD, ")               '登録日時
            strSQL.AppendLine(" MNT_YMD, ")               '更新日時
            strSQL.AppendLine(" CHG_YMD, ")               '変更日時
            strSQL.AppendLine(" INPMAN, ")                '扱者
            strSQL.AppendLine(" CNTER ")                 '更新カウンタ
            strSQL.AppendLine(") ")

            ' Most values come straight from the live body row SB. Only the maintenance date, the
            ' change date and, for deletes, the operator are replaced, so the log row records when
            ' and by whom the logging happened.
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" SB.KAISYA_CD, ")             '会社コード
            strSQL.AppendLine(" SB.DATA_NO, ")               'データNO
            strSQL.AppendLine(" SB.MEI_SEQ, ")               '明細SEQ
            strSQL.AppendLine(" SB.LINE_NO, ")               '行NO
            strSQL.AppendLine(" SB.DENKU_CD, ")              '伝区コード
            strSQL.AppendLine(" SB.JDATA_NO, ")              '受注データNo
            strSQL.AppendLine(" SB.JYU_NO, ")                '受注NO
            strSQL.AppendLine(" SB.JMEI_SEQ, ")              '受注明細SEQ
            strSQL.AppendLine(" SB.HDATA_NO, ")              '配送データNo
            strSQL.AppendLine(" SB.HTU_NO, ")                '通番NO
            strSQL.AppendLine(" SB.HMEI_SEQ, ")              '配送明細SEQ
            strSQL.AppendLine(" SB.SOUKO_CD, ")              '倉庫コード
            strSQL.AppendLine(" SB.HIN_CD, ")                '品名コード
            strSQL.AppendLine(" SB.HIN_NM1, ")               '品名１
            strSQL.AppendLine(" SB.KIKAKU, ")                '規格
            strSQL.AppendLine(" SB.HIN_SYU_CD, ")            '品種コード
            strSQL.AppendLine(" SB.KOUSEIHIN_FL, ")          '構成品フラグ
            strSQL.AppendLine(" SB.KAZEI_CD, ")              '課税区分
            strSQL.AppendLine(" SB.ZEIRIT, ")                '税率
            strSQL.AppendLine(" SB.SUR, ")                   '数量
            strSQL.AppendLine(" SB.TANI_NM, ")               '単位名
            strSQL.AppendLine(" SB.TANKA, ")                 '単価
            strSQL.AppendLine(" SB.TANKA_ZEIOFF, ")          '単価(税抜)
            strSQL.AppendLine(" SB.KIN, ")                   '金額
            strSQL.AppendLine(" SB.ZEIOFF, ")                '金額(税抜)
            strSQL.AppendLine(" SB.ZEI, ")                   '内消費税額
            strSQL.AppendLine(" SB.IKKATUZEI, ")             '一括税額
            strSQL.AppendLine(" SB.KAIK_IKKATUZEI, ")        '解離一括税額
            strSQL.AppendLine(" SB.MIHA_IKKATUZEI, ")        '帳簿未払一括税額
            strSQL.AppendLine(" SB.MEI_START_YMD, ")         '明細開始日
            strSQL.AppendLine(" SB.MEI_END_YMD, ")           '明細終了日
            strSQL.AppendLine(" SB.KIKAN, ")                 '期間
            strSQL.AppendLine(" SB.BIKOU, ")                 '備考
            strSQL.AppendLine(" SB.BIKOU2, ")                '備考2
            strSQL.AppendLine(" SB.SEI_DATA_NO, ")           '請求データNo
            strSQL.AppendLine(" SB.CHECK_MK, ")              'チェックフラグ
            strSQL.AppendLine(" SB.MNT_PG_ID, ")             '更新PGID
            strSQL.AppendLine(" SB.MNT_PC_NM, ")             '更新PC名
            strSQL.AppendLine(" SB.TRK_YMD, ")               '登録日時
            ' PI_MntYmd is embedded as a quoted literal with embedded quotes doubled, so a value
            ' such as O'X becomes 'O''X'. The same value fills both MNT_YMD and CHG_YMD, while
            ' TRK_YMD keeps the body row's original registration date.
            strSQL.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "', ")      '更新日時:画面からの値
            strSQL.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "', ")      '変更日時:画面からの値
            ' Only the Delete log kind stamps the logged-in operator from FK01.gstrInpMan into
            ' INPMAN. Any other kind keeps the operator already stored on the body row.
            If PI_LogKbn = FKDef.genmLogKbn.Delete Then
                strSQL.AppendLine(" '" & Replace(FK01.gstrInpMan, "'", "''") & "', ")   '扱者:ログインID
            Else
                strSQL.AppendLine(" SB.INPMAN, ")                   '扱者
            End If
            ' The update counter is copied unchanged, so the log row carries the counter value the
            ' body row had at logging time.
            strSQL.AppendLine(" SB.CNTER ")                  '更新カウンタ
            strSQL.AppendLine("FROM ")
            ' Rows are read from D32_SIR_BD and written to DR32_SIR_BD_LOG; the source rows are
            ' not modified by this statement.
            strSQL.AppendLine(" D32_SIR_BD AS SB ")

            strSQL.AppendLine("WHERE ")
            ' PI_DataNo is an Integer and is concatenated unquoted; only the string company code
            ' needs quote doubling. If no body rows match, the INSERT simply copies nothing.
            strSQL.AppendLine(" SB.DATA_NO = " & PI_DataNo & " AND ")
            strSQL.AppendLine(" SB.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' ")

            'SQL実行
            retCd = m_Com01.RunSql(strSQL.ToString, 0)
            ' The second RunSql argument is the literal 0 here, whereas
            ' Update_D31_SIR_HD_CnterOnly passes a variable and reads it back as the changed-row
            ' count. No count is checked here, so an OK result with zero copied rows still returns
            ' 0.
            Select Case retCd
                ' A primary-key clash means log rows for this data number and date already exist.
                ' The message says 明細SEQ[全て] because the statement covers every line, not a single
                ' one.
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf
                    PO_ErrMsg &= "(仕入履歴データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                    Return tmpRetCd

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" & vbCrLf
                    PO_ErrMsg &= "(仕入履歴データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                    Return tmpRetCd

                Case Com01Def.Com01Err.OK
                    '正常の場合、以下の処理へ

                Case Else
                    PO_ErrMsg = "仕入履歴データボディの追加に失敗しました。" & vbCrLf
                    PO_ErrMsg &= "(仕入履歴データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て]　更新日時[" & PI_MntYmd & "])"
                    Return tmpRetCd
            End Select


            ' Reached only through the OK branch; every other branch has already returned -255.
            tmpRetCd = 0
        Catch ex As Exception
            ' GetFrame(0) of a trace created here is this method's own frame, so the message ends
            ' with the declaring class and method name, giving the caller the failing location
            ' without a full trace. tmpRetCd is still -255 at this point.
            Dim stTrace As New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message
            PO_ErrMsg &= vbCrLf & vbCrLf _
                            & stFrame.GetMethod().ReflectedType.ToString _
                            & vbCrLf _
                            & stFrame.GetMethod().Name
        End Try
        ' Common exit for the OK path and the exception path; the early Returns in the Select
        ' bypass it but yield the same -255.
        Return tmpRetCd
    End Function

    ''' <summary>
    ''' D91_HAISO削除処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd">[I/ ] 会社コード</param>
    ''' <param name="PI_DataNo">[I/ ] データNo</param>
    ''' <param name="PO_ErrMsg">[ /O] エラーメッセージ</param>
    ''' <returns>0 正常終了、-255 異常終了</returns>
    ''' <remarks>
    ''' Create 2014.06.18
    ''' </remarks>
    Public Function Delete_D91_HAISO(ByVal PI_KaisyaCd As String, _
                                     ByVal PI_DataNo As Integer, _
                                     ByRef PO_ErrMsg As String _
                                     ) As Integer

        ' Stays -255 unless RunSql returns OK. Unlike the insert methods there is no early Return,
        ' so every branch falls through to the single Return at the end.
        Dim tmpRetCd As Integer = -255
        Dim strSQL As String

        Try
            PO_ErrMsg = ""

            'SQL作成
            strSQL = ""
            strSQL &= "DELETE FROM D91_HAISO "
            strSQL &= "WHERE "
            ' Only rows whose DEN_BNR_CD is '1' are removed; rows with other values for the same
            ' data number and company stay in place.
            strSQL &= " DEN_BNR_CD = '1' AND "
            strSQL &= " DATA_NO = " & PI_DataNo & " AND "
            strSQL &= " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            'SQL実行
            Dim retCd As Com01Def.Com01Err = _
                             m_Com01.RunSql(strSQL, _
                                            0)

            ' OK yields 0 whether or not any row was deleted, so calling this for a data number
            ' with no delivery rows is not an error. A primary-key result has no branch of its own
            ' and is reported through Case Else as a delete failure.
            Select Case retCd
                Case Com01Def.Com01Err.OK
                    tmpRetCd = 0
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg &= vbCrLf & "(配送データ(仕入)　データNo[" & PI_DataNo & "]　)"
                Case Else
                    PO_ErrMsg = "配送データの削除に失敗しました。"
                    PO_ErrMsg &= vbCrLf & "(配送データ(仕入)　データNo[" & PI_DataNo & "]　)"
            End Select

        Catch ex As Exception
            Dim stTrace As New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message
            PO_ErrMsg &= vbCrLf & vbCrLf _
                            & stFrame.GetMethod().ReflectedType.ToString _
                            & vbCrLf _
                            & stFrame.GetMethod().Name
        End Try
        Return tmpRetCd
    End Function

    ''' <summary>
    ''' 仕入データヘッダの更新処理(更新カウンタのみ)
    ''' </summary>
    ''' <param name="PI_KaisyaCd">[I/ ] 会社コード</param>
    ''' <param name="PI_DataNo">[I/ ] データNo</param>
    ''' <param name="PO_ErrMsg">[ /O] エラーメッセージ</param>
    ''' <returns>0 正常終了、-255 異常終了</returns>
    ''' <remarks></remarks>
    Public Function Update_D31_SIR_HD_CnterOnly(ByVal PI_KaisyaCd As String, _
                                        ByVal PI_DataNo As Integer, _
                                        ByRef PO_ErrMsg As String _
                                        ) As Integer

        Dim tmpRetCd As Integer = -255
        Dim strSQL As String
        ' Passed to RunSql and read back afterwards as the number of rows the UPDATE changed.
        Dim lngUpdRecs As Integer
        Try
            PO_ErrMsg = ""

            'SQL作成
            strSQL = ""
            strSQL &= "UPDATE D31_SIR_HD SET "
            ' The database computes the increment from the stored value, e.g. a header with CNTER
            ' 5 becomes 6, so no prior read of the counter is needed. Other columns such as
            ' MNT_YMD are left untouched.
            strSQL &= " CNTER = (CNTER + 1) "
            strSQL &= "WHERE "
            strSQL &= " DATA_NO = " & PI_DataNo & " AND "
            strSQL &= " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            'SQL実行
            Dim retCd As Com01Def.Com01Err = _
                        m_Com01.RunSql(strSQL, _
                                       lngUpdRecs)

            Select Case retCd
                Case Com01Def.Com01Err.OK
                    ' An OK result that changed no rows means no header exists for this company
                    ' and data number. It is reported as failure (-255) with a no-data message
                    ' rather than treated as success.
                    If (lngUpdRecs = 0) Then
                        PO_ErrMsg = "更新データがありませんでした。" & vbCrLf & "(仕入データヘッダ　データNo[" & PI_DataNo & "])"
                    Else
                        tmpRetCd = 0
                    End If
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbCrLf & "(仕入データヘッダ　データNo[" & PI_DataNo & "])"
                Case Else
                    PO_ErrMsg = "仕入データヘッダの更新に失敗しました。" & vbCrLf & "(仕入データヘッダ　データNo[" & PI_DataNo & "])"
            End Select

        Catch ex As Exception
            Dim stTrace As New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message
            PO_ErrMsg &= vbCrLf & vbCrLf _
                            & stFrame.GetMethod().ReflectedType.ToString _
                            & vbCrLf _
                            & stFrame.GetMethod().Name
        End Try
        Return tmpRetCd
    End Function
    ''' <summary>
    ''' D36_SIR_KESI削除処理（壱行分）
    ''' </summary>
    ''' <param name="PI_KaisyaCd">[I/ ] 会社コード</param>
    ''' <param name="PI_SirDataNo">[I/ ] 仕入データNo</param>
    ''' <param name="PI_SirMeiSeq">[I/ ] 仕入明細Seq</param>
    ''' <param name="PO_ErrMsg">[ /O] エラーメッセージ</param>
    ''' <returns>0 正常終了、-255 異常終了</returns>
    ''' <remarks>
    ''' Create 2019.10.21
    ''' </remarks>
    Private Function Delete_D36_SIR_KESI(ByVal PI_KaisyaCd As String,
                                         ByVal PI_SirDataNo As Integer,
                                         ByRef PO_ErrMsg As String,
                                         Optional ByVal PI_SirMeiSeq As Integer = -1
                                        ) As Integer

        Dim tmpRetCd As Integer = -255
        Dim strSQL As String

        Try
            PO_ErrMsg = ""

            'SQL作成
            strSQL = ""
            ' Deletes from D36_SIR_KESI only; rows for the same data number in other tables are
            ' not touched.
            strSQL &= "DELETE FROM D36_SIR_KESI "
            strSQL &= "WHERE "
            strSQL &= " DATA_NO = " & PI_SirDataNo & " AND "
            ' The sentinel -1 for PI_SirMeiSeq means all lines. With 3 the filter becomes DATA_NO
            ' = n AND MEI_SEQ = 3 AND KAISYA_CD = ..., and with -1 the MEI_SEQ clause is dropped,
            ' so every reconciliation row of that data number is deleted. Each optional fragment
            ' ends in AND, so the company condition must stay last to close the WHERE clause.
            If (PI_SirMeiSeq <> -1) Then
                strSQL &= " MEI_SEQ = " & PI_SirMeiSeq & " AND "
            End If
            strSQL &= " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            'SQL実行
            Dim retCd As Com01Def.Com01Err = m_Com01.RunSql(strSQL, 0)

            ' OK returns 0 even when nothing matched, so deleting an already empty set succeeds.
            Select Case retCd
                Case Com01Def.Com01Err.OK
                    tmpRetCd = 0

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。"
                    ' The message mirrors the filter actually used: a specific sequence is named,
                    ' otherwise 全て marks that every line was targeted.
                    If (PI_SirMeiSeq <> -1) Then
                        PO_ErrMsg &= vbCrLf & "(仕入消込データ　仕入データNo[" & PI_SirDataNo & "]　仕入明細SEQ[" & PI_SirMeiSeq & "])"
                    Else
                        PO_ErrMsg &= vbCrLf & "(仕入消込データ　仕入データNo[" & PI_SirDataNo & "]　仕入明細SEQ[全て])"
                    End If

                Case Else
                    PO_ErrMsg = "仕入消込データの更新に失敗しました。"
                    If (PI_SirMeiSeq <> -1) Then
                        PO_ErrMsg &= vbCrLf & "(仕入消込データ　仕入データNo[" & PI_SirDataNo & "]　仕入明細SEQ[" & PI_SirMeiSeq & "])"
                    Else
                        PO_ErrMsg &= vbCrLf & "(仕入消込データ　仕入データNo[" & PI_SirDataNo & "]　仕入明細SEQ[全て])"
                    End If

            End Select

        Catch ex As Exception
            Dim stTrace As New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message
            PO_ErrMsg &= vbCrLf & vbCrLf _
                            & stFrame.GetMethod().ReflectedType.ToString _
                            & vbCrLf _
                            & stFrame.GetMethod().Name
        End Try
        Return tmpRetCd
    End Function

    ''' <summary>
    ''' D33_SIR_HENKYAK追加処理
    ''' </summary>
    ''' <param name="PI_SirHenkyak">[I/O] 仕入返却データ</param>
    ''' <param name="PI_MntYmd"></param>
    ''' <param name="PO_ErrMsg">[ /O] エラーメッセージ</param>
    ''' <returns>0 正常終了、-255 異常終了</returns>
    ''' <remarks></remarks>
    Public Function Insert_D33_SIR_HENKYAK(ByRef PI_SirHenkyak As gtypSirHenkyak,
                                           ByVal PI_MntYmd As String,
                                           ByRef PO_ErrMsg As String
                                           ) As Integer

        ' Same result contract as the body log insert: -255 from every non-OK branch or exception,
        ' 0 only after a successful insert.
        Dim tmpRetCd As Integer = -255
        Dim retCd As Com01Def.Com01Err
        Dim strSQL As New System.Text.StringBuilder()

        Try
            PO_ErrMsg = ""

            'SQL作成
            strSQL.Length = 0
            ' A single VALUES row is built from the passed structure. PI_SirHenkyak is taken ByRef
            ' but only read here, and its DATA_NO, MEI_SEQ and HENK_YMD are reused in each error
            ' message.
            strSQL.AppendLine("INSERT INTO D33_SIR_HENKYAK (")
            strSQL.AppendLine(" KAISYA_CD, ")
            strSQL.AppendLine(" DATA_NO, ")
            strSQL.AppendLine(" MEI_SEQ, ")
            strSQL.AppendLine(" HENK_YMD, ")
            strSQL.AppendLine(" HENK_SUR, ")
            strSQL.AppendLine(" MNT_PG_ID, ")
            strSQL.AppendLine(" MNT_PC_NM, ")
            strSQL.AppendLine(" TRK_YMD, ")
            strSQL.AppendLine(" MNT_YMD, ")
            strSQL.AppendLine(" CHG_YMD, ")
            strSQL.AppendLine(" INPMAN ")
            strSQL.AppendLine(") VALUES (")
            strSQL.AppendLine(" '" & Replace(PI_SirHenkyak.KAISYA_CD, "'", "''") & "', ")   '--会社コード
            strSQL.AppendLine(" '" & PI_SirHenkyak.DATA_NO & "', ")                     '--データNo
            strSQL.AppendLine(" " & PI_SirHenkyak.MEI_SEQ & ", ")                       '--明細SEQ
            strSQL.AppendLine(" '" & Replace(PI_SirHenkyak.HENK_YMD, "'", "''") & "', ")    '--返却日
            strSQL.AppendLine(" " & PI_SirHenkyak.HENK_SUR & ", ")                      '--数量
            ' The program ID is always written as the fixed value C22, whichever screen calls this
            ' method.
            strSQL.AppendLine(" '" & "C22" & "', ")                                     '--更新PGID:"C22"（固定）
            strSQL.AppendLine(" '" & Replace(FK01.gstrTanmatuName, "'", "''") & "', ")      '--更新PC名
            ' The same PI_MntYmd fills the registration, maintenance and change dates, so a newly
            ' inserted return row has all three equal.
            strSQL.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "', ")                 '--登録日時
            strSQL.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "', ")                 '--更新日時
            strSQL.AppendLine(" '" & Replace(PI_MntYmd, "'", "''") & "', ")                 '--変更日時
            ' The operator comes from FK01.gstrInpMan and the PC name from FK01.gstrTanmatuName,
            ' so both reflect the current session rather than anything held in PI_SirHenkyak.
            strSQL.AppendLine(" '" & Replace(FK01.gstrInpMan, "'", "''") & "' ")            '--扱者
            strSQL.AppendLine(")")

            'SQL実行
            retCd = m_Com01.RunSql(strSQL.ToString, 0)
            Select Case retCd
                ' The key clash message names the data number, line sequence and return date.
                ' These are the same values Update_D33_SIR_HENKYAK uses, together with the company
                ' code, to locate a row.
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf
                    PO_ErrMsg &= "(仕入返却データ　データNo[" & PI_SirHenkyak.DATA_NO & "]　仕入明細SEQ[" & PI_SirHenkyak.MEI_SEQ & "]　返却日[" & PI_SirHenkyak.HENK_YMD & "])"
                    Return tmpRetCd

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" & vbCrLf
                    PO_ErrMsg &= "(仕入返却データ　データNo[" & PI_SirHenkyak.DATA_NO & "]　仕入明細SEQ[" & PI_SirHenkyak.MEI_SEQ & "]　返却日[" & PI_SirHenkyak.HENK_YMD & "])"
                    Return tmpRetCd

                Case Com01Def.Com01Err.OK
                    '正常の場合、以下の処理へ

                Case Else
                    PO_ErrMsg = "仕入返却データの追加に失敗しました。" & vbCrLf
                    PO_ErrMsg &= "(仕入返却データ　データNo[" & PI_SirHenkyak.DATA_NO & "]　仕入明細SEQ[" & PI_SirHenkyak.MEI_SEQ & "]　返却日[" & PI_SirHenkyak.HENK_YMD & "])"
                    Return tmpRetCd
            End Select
            tmpRetCd = 0

        Catch ex As Exception
            Dim stTrace As New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message
            PO_ErrMsg &= vbCrLf & vbCrLf _
                            & stFrame.GetMethod().ReflectedType.ToString _
                            & vbCrLf _
                            & stFrame.GetMethod().Name
        End Try
        Return tmpRetCd
    End Function
    ''' <summary>
    ''' D33_SIR_HENKYAK更新処理
    ''' </summary>
    ''' <param name="PI_SirHenkyak">[I/O] 仕入返却データ</param>
    ''' <param name="PI_MntYmd"></param>
    ''' <param name="PO_ErrMsg">[ /O] エラーメッセージ</param>
    ''' <returns>0 正常終了、-255 異常終了</returns>
    ''' <remarks></remarks>
    Public Function Update_D33_SIR_HENKYAK(ByRef PI_SirHenkyak As gtypSirHenkyak,
                                           ByVal PI_MntYmd As String,
                                           ByRef PO_ErrMsg As String
                                           ) As Integer

        Dim tmpRetCd As Integer = -255
        Dim retCd As Com01Def.Com01Err
        Dim strSQL As New System.Text.StringBuilder()

        Try
            PO_ErrMsg = ""

            'SQL作成
            strSQL.Length = 0
            strSQL.AppendLine("UPDATE D33_SIR_HENKYAK ")
            strSQL.AppendLine("SET ")
            ' Only the quantity and the maintenance columns change. TRK_YMD keeps the original
            ' registration date, and the key columns in the WHERE clause are never rewritten.
            strSQL.AppendLine(" HENK_SUR = " & PI_SirHenkyak.HENK_SUR & ", ")       '--数量
            strSQL.AppendLine(" MNT_PG_ID = '" & "C22" & "', ")                    '--更新PGID:固定値"C22"
            strSQL.AppendLine(" MNT_PC_NM = '" & Replace(FK01.gstrTanmatuName, "'", "''") & "', ")     '--更新PC名
            strSQL.AppendLine(" MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', ")                  '--更新日時
            strSQL.AppendLine(" CHG_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', ")                  '--変更日時
            strSQL.AppendLine(" INPMAN = '" & Replace(FK01.gstrInpMan, "'", "''") & "', ")             '--扱者
            ' CNTER is incremented by the database on each update, e.g. 2 becomes 3, so every
            ' successful update advances the counter even when the quantity is unchanged.
            strSQL.AppendLine(" CNTER = CNTER + 1 ")                               '--更新カウンタ
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" DATA_NO = " & PI_SirHenkyak.DATA_NO & " AND ")            '--データNo
            strSQL.AppendLine(" MEI_SEQ = " & PI_SirHenkyak.MEI_SEQ & " AND ")            '--明細SEQ
            ' The row is identified by data number, line sequence and return date together. A line
            ' with returns on several dates has one row per date, and only the matching date is
            ' updated.
            strSQL.AppendLine(" HENK_YMD = '" & Replace(PI_SirHenkyak.HENK_YMD, "'", "''") & "' AND ")        '--返却日
            ' The company filter comes from the record's own PI_SirHenkyak.KAISYA_CD.
            strSQL.AppendLine(" KAISYA_CD = '" & Replace(PI_SirHenkyak.KAISYA_CD, "'", "''") & "' ")                   '--会社コード

            'SQL実行
            retCd = m_Com01.RunSql(strSQL.ToString, 0)

            ' Unlike Update_D31_SIR_HD_CnterOnly, no affected-row count is read, so an OK result
            ' returns 0 even when no row matched the four key values.
            Select Case retCd
                Case Com01Def.Com01Err.OK
                    tmpRetCd = 0
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbCrLf
                    PO_ErrMsg &= "(仕入返却データ　データNo[" & PI_SirHenkyak.DATA_NO & "]　仕入明細SEQ[" & PI_SirHenkyak.MEI_SEQ & "]　返却日[" & PI_SirHenkyak.HENK_YMD & "])"
                Case Else
                    PO_ErrMsg = "仕入返却データの更新に失敗しました。" & vbCrLf
                    PO_ErrMsg &= "(仕入返却データ　データNo[" & PI_SirHenkyak.DATA_NO & "]　仕入明細SEQ[" & PI_SirHenkyak.MEI_SEQ & "]　返却日[" & PI_SirHenkyak.HENK_YMD & "])"
            End Select

        Catch ex As Exception
            Dim stTrace As New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message
            PO_ErrMsg &= vbCrLf & vbCrLf _
                            & stFrame.GetMethod().ReflectedType.ToString _
                            & vbCrLf _
                            & stFrame.GetMethod().Name
        End Try
        Return tmpRetCd
    End Function
    ''' <summary>
    ''' D33_SIR_HENKYAK削除処理
    ''' </summary>
    ''' <param name="PI_KaisyaCd">[I/ ] 会社コード</param>
    ''' <param name="PI_SirDataNo">[I/ ] 仕入データNo</param>
    ''' <param name="PI_SirMeiSeq">[I/ ] 仕入明細Seq</param>
    ''' <param name="PI_HenkYMD">[I/ ] 返却日</param>
    ''' <param name="PO_ErrMsg">[ /O] エラーメッセージ</param>
    ''' <returns>0 正常終了、-255 異常終了</returns>
    ''' <remarks></remarks>
    Public Function Delete_D33_SIR_HENKYAK(ByVal PI_KaisyaCd As String,
                                           ByVal PI_SirDataNo As Integer,
                                           ByRef PO_ErrMsg As String,
                                           Optional ByVal PI_SirMeiSeq As Integer = -1,
                                           Optional ByVal PI_HenkYmd As String = ""
                                           ) As Integer

        Dim tmpRetCd As Integer = -255
        Dim strSQL As String

        Try
            PO_ErrMsg = ""

            'SQL作成
            strSQL = ""
            strSQL &= "DELETE FROM D33_SIR_HENKYAK "
            strSQL &= "WHERE "
            strSQL &= " DATA_NO = " & PI_SirDataNo & " AND "
            If (PI_SirMeiSeq <> -1) Then
                strSQL &= " MEI_SEQ = " & PI_SirMeiSeq & " AND "
            End If
            If (PI_HenkYmd <> "") Then
                strSQL &= " HENK_YMD = '" & Replace(PI_HenkYmd, "'", "''") & "' AND "
            End If
            ' The company condition comes last because every optional fragment before it ends in
            ' AND.
            strSQL &= " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            'SQL実行
            Dim retCd As Com01Def.Com01Err =
                             m_Com01.RunSql(strSQL,
                                            0)

            ' OK returns 0 regardless of how many rows were removed, including none.
            Select Case retCd
                Case Com01Def.Com01Err.OK
                    tmpRetCd = 0

                Case Com01Def.Com01Err.LockErr
                    ' The key text is assembled in the same order as the WHERE clause, adding the
                    ' line and date only when they were used, so the message names exactly the set
                    ' that was targeted.
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbCrLf &
                                "(仕入返却データ　仕入データNo[" & PI_SirDataNo & "]"
                    If (PI_SirMeiSeq <> -1) Then
                        PO_ErrMsg &= "　仕入明細SEQ[" & PI_SirMeiSeq & "]"
                    End If
                    If (PI_HenkYmd <> "") Then
                        PO_ErrMsg &= "　返却日[" & PI_HenkYmd & "]"
                    End If
                    PO_ErrMsg &= ")"
                Case Else
                    PO_ErrMsg = "仕入返却データの更新に失敗しました。" & vbCrLf &
                                "(仕入返却データ　仕入データNo[" & PI_SirDataNo & "]"
                    If (PI_SirMeiSeq <> -1) Then
                        PO_ErrMsg &= "　仕入明細SEQ[" & PI_SirMeiSeq & "]"
                    End If
                    If (PI_HenkYmd <> "") Then
                        PO_ErrMsg &= "　返却日[" & PI_HenkYmd & "]"
                    End If
                    PO_ErrMsg &= ")"
            End Select

        Catch ex As Exception
            Dim stTrace As New StackTrace()
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            PO_ErrMsg = ex.Message
            PO_ErrMsg &= vbCrLf & vbCrLf _
                            & stFrame.GetMethod().ReflectedType.ToString _
                            & vbCrLf _
                            & stFrame.GetMethod().Name
        End Try
        Return tmpRetCd
    End Function

End Class
