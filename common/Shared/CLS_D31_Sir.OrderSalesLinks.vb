' Builds and runs single-statement SQL writes against the order header and body tables, the order
' receiving history table and the sales header and body tables. Each writer method assembles one
' UPDATE, INSERT or DELETE as text, hands it to m_Com01.RunSql, and turns the returned Com01Err
' into a user-facing message in PO_ErrMsg. Every string value placed inside quotes goes through
' EscapeSqlText, while integers, decimals and the flag enum are appended unquoted. Each writer
' returns 0 only when it reaches the end of its Try block; every rejected result and every
' exception leaves the initial -255 in place. The maintenance date and the shared FK01.gstrInpMan
' supply the date and operator columns wherever a statement stamps them.
Option Strict Off
Option Explicit On
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class CLS_D31_Sir

    '文字列リテラル内の引用符をエスケープ
    Private Shared Function EscapeSqlText(ByVal value As String) As String
        ' Nothing becomes an empty string, so callers can concatenate the result directly.
        ' Otherwise each single quote is doubled, so ab'c becomes ab''c and stays inside one SQL
        ' string literal.
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function

#Region "済REG-発注データの更新"

    '----------------------------------------------------------------------------------------------------------------------------
    'スキーマ変更
    '----------------------------------------------------------------------------------------------------------------------------
    '----------------
    'D12_URIAGE_DAT
    'D13_TRANSACTION_DAT
    'D42_ODDTR_DAT
    '----------------
    '
    '----------------------------------------------------------------------------------------------------------------------------

#Region "D21_ODDHD_DAT 発注ヘッダデータの更新"

    '----------------------------------------------------------------------------------------------------------------------------
    '機能：発注データヘッダの更新
    '
    '引数：PI_KaisyaCd         :会社コード
    '      PI_HDataNo          :発注データNo
    '      PO_ErrMsg           :(OUT)エラーメッセージ
    '
    '返値：  0=正常
    '      ：-1=排他エラー
    '      ：-9=エラー
    '      ：-255=例外エラー
    '
    '備考：更新キー   発注データNo
    '----------------------------------------------------------------------------------------------------------------------------
    Public Function Update_D21_HTU_HD(ByVal PI_KaisyaCd As String,
                                      ByVal PI_HDataNo As Integer,
                                      ByRef PO_ErrMsg As String) As Integer

        ' Only CNTER changes, so a successful call increments the header's counter and confirms
        ' that a row with this company code and order data number exists. iUpdCnt is read after
        ' RunSql as the affected-row count.
        Dim iUpdCnt As Integer          '処理件数
        Dim iRtn As Integer             '関数戻り値

        ' -255 is the default outcome and is replaced by 0 only at the end of the Try. The no-row,
        ' lock and other-error branches leave by Exit Try, so all of them return -255 along with
        ' their message.
        iRtn = -255
        Try

            ' Cleared first so a caller reusing the same variable never sees an earlier call's
            ' message after a success.
            PO_ErrMsg = ""

            'SQL文の作成
            Dim strSQL As String = ""
            strSQL = strSQL & "UPDATE D21_HTU_HD SET "
            strSQL = strSQL & " CNTER = (CNTER + 1) "
            strSQL = strSQL & "WHERE "
            ' PI_HDataNo is an Integer and goes in unquoted; the company code is quoted and
            ' escaped.
            strSQL = strSQL & " HDATA_NO = " & PI_HDataNo & " AND "
            strSQL = strSQL & " KAISYA_CD = '" & EscapeSqlText(PI_KaisyaCd) & "' "

            'SQL実行
            Dim err As Com01Def.Com01Err = m_Com01.RunSql(strSQL, iUpdCnt)

            ' Ok alone is not treated as success: Ok with a zero affected-row count is turned into
            ' a failure with its own message.
            Select Case err
                Case Com01Def.Com01Err.Ok
                    If iUpdCnt = 0 Then
                        PO_ErrMsg = "更新データがありませんでした。" &
                                    vbCrLf &
                                    "(発注データヘッダ　データNo[" & PI_HDataNo & "])"
                        Exit Try
                    End If
                ' LockErr gets its own message so the user is told the row is being processed
                ' elsewhere, distinct from the general failure text in Case Else.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" &
                                vbCrLf &
                                "(発注データヘッダ　データNo[" & PI_HDataNo & "])"
                    Exit Try
                Case Else
                    PO_ErrMsg = "発注データヘッダの更新に失敗しました。" &
                                vbCrLf &
                                "(発注データヘッダ　データNo[" & PI_HDataNo & "])"
                    Exit Try
            End Select

            iRtn = 0

        Catch ex As Exception

            ' GetFrame(0) of a stack trace taken here is this method's own frame. The message
            ' therefore ends with this class's type name and the method name, after the exception
            ' text and a blank line.
            Dim method As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        method.GetMethod.ReflectedType.ToString & vbCrLf &
                        method.GetMethod.Name

        End Try

        ' Assigning to the function name sets the return value; Exit Try and the Catch both fall
        ' through to this line, so it runs on every path.
        Update_D21_HTU_HD = iRtn

    End Function

#End Region

#Region "D22_ODDBD_DAT 発注ボディデータの更新"

    '----------------------------------------------------------------------------------------------------------------------------
    '機能：発注データボディの更新
    '
    '引数：PI_KaisyaCd     :(IN)会社コード
    '      PI_HDataNo      :(IN)発注データNo
    '      PI_HMeiSeq      :(IN)明細SEQ
    '      PI_NyuukaFl     :(IN)入荷フラグ
    '      PI_MntYmd       :(IN)保守日付
    '      PO_ErrMsg       :(OUT)エラーメッセージ
    '
    '返値：  0=正常
    '      ：-1=排他エラー
    '      ：-9=エラー
    '      ：-255=例外エラー
    '
    '備考：更新キー   発注データNo
    '               "   明細SEQ
    '----------------------------------------------------------------------------------------------------------------------------
    Public Function Update_D22_HTU_BD(ByVal PI_KaisyaCd As String,
                                      ByVal PI_HDataNo As Integer,
                                      ByVal PI_HMeiSeq As Integer,
                                      ByVal PI_NyuukaFl As FKDef.genmNyuukaFl,
                                      ByVal PI_MntYmd As String,
                                      ByRef PO_ErrMsg As String) As Integer

        ' Updates one order body line identified by company code, order data number and line SEQ.
        ' It sets the receiving flag, stamps the maintenance date and operator, and increments
        ' CNTER, all in one statement.
        Dim iUpdCnt As Integer          '処理件数
        Dim iRtn As Integer             '関数戻り値

        iRtn = -255
        Try

            PO_ErrMsg = ""

            'SQL文の作成
            Dim strSQL As String = ""
            strSQL = strSQL & "UPDATE D22_HTU_BD SET "
            ' The enum is concatenated unquoted, so the column receives its numeric value rather
            ' than a member name.
            strSQL = strSQL & " NYUUKA_FL = " & PI_NyuukaFl & ", "
            ' The same escaped maintenance date goes into both MNT_YMD and CHG_YMD, so the two
            ' columns always match after this update.
            strSQL = strSQL & " MNT_YMD = '" & EscapeSqlText(PI_MntYmd) & "', "
            strSQL = strSQL & " CHG_YMD = '" & EscapeSqlText(PI_MntYmd) & "', "
            ' INPMAN comes from the shared FK01.gstrInpMan rather than a parameter, so whatever
            ' that value holds at call time is stamped onto the row.
            strSQL = strSQL & " INPMAN = '" & EscapeSqlText(FK01.gstrInpMan) & "', "
            strSQL = strSQL & " CNTER = (CNTER + 1) "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " HDATA_NO = " & PI_HDataNo & " AND "
            strSQL = strSQL & " HMEI_SEQ = " & PI_HMeiSeq & " AND "
            ' Company code is part of the WHERE, so a row with the same data number and SEQ under
            ' another company is not touched.
            strSQL = strSQL & " KAISYA_CD = '" & EscapeSqlText(PI_KaisyaCd) & "' "

            'SQL実行
            Dim err As Com01Def.Com01Err = m_Com01.RunSql(strSQL, iUpdCnt)

            ' Same result mapping as the header update, with the line SEQ added to each message so
            ' the user can locate the row.
            Select Case err
                Case Com01Def.Com01Err.Ok
                    If iUpdCnt = 0 Then
                        PO_ErrMsg = "更新データがありませんでした。" &
                                    vbCrLf &
                                    "(発注データボディ　データNo[" & PI_HDataNo & "]　明細SEQ[" & PI_HMeiSeq & "])"
                        Exit Try
                    End If
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" &
                                vbCrLf &
                                "(発注データボディ　データNo[" & PI_HDataNo & "]　明細SEQ[" & PI_HMeiSeq & "])"
                    Exit Try
                Case Else
                    PO_ErrMsg = "発注データボディの更新に失敗しました。" &
                                vbCrLf &
                                "(発注データボディ　データNo[" & PI_HDataNo & "]　明細SEQ[" & PI_HMeiSeq & "])"
                    Exit Try
            End Select

            iRtn = 0

        Catch ex As Exception

            ' Exception text, a blank line, then type and method name taken from this method's own
            ' stack frame.
            Dim method As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        method.GetMethod.ReflectedType.ToString & vbCrLf &
                        method.GetMethod.Name

        End Try

        Update_D22_HTU_BD = iRtn

    End Function

#End Region


#Region "D23_ODDNYH_DAT　発注入荷履歴データ"

    '----------------------------------------------------------------------------------------------------------------------------
    '機能：発注入荷履歴追加
    '
    '引数：PI_KaisyaCd     :(IN)会社コード
    '      PI_HDataNo      :(IN)発注データNo
    '      PI_HtuNo        :(IN)発注No
    '      PI_HMeiSeq      :(IN)発注明細SEQ
    '      PI_NyuukaNo     :(IN)入荷No
    '      PI_SirDataNo    :(IN)仕入データNo
    '      PI_SirMeiSeq    :(IN)仕入明細SEQ
    '      PI_SirSur       :(IN)数量
    '      PI_SirKin       :(IN)金額
    '      PI_MntYmd       :(IN)保守日付
    '      PO_ErrMsg       :(OUT)エラーメッセージ
    '
    '返値：  0=正常
    '      ：-1=排他エラー
    '      ：-9=エラー
    '      ：-255=例外エラー
    '
    '備考：Ver1.1
    '----------------------------------------------------------------------------------------------------------------------------
    Private Function Insert_D23_HTU_NYUUKA(ByVal PI_KaisyaCd As String,
                                           ByVal PI_HDataNo As Integer,
                                           ByVal PI_HtuNo As String,
                                           ByVal PI_HMeiSeq As Integer,
                                           ByVal PI_NyuukaNo As Integer,
                                           ByVal PI_SirDataNo As Integer,
                                           ByVal PI_SirMeiSeq As Integer,
                                           ByVal PI_SirSur As Decimal,
                                           ByVal PI_SirKin As Decimal,
                                           ByVal PI_MntYmd As String,
                                           ByRef PO_ErrMsg As String) As Integer

        ' Adds one receiving-history row that ties an order line (HDATA_NO, HMEI_SEQ) and a
        ' receiving number to a purchase line. The purchase line SEQ is stored in MEI_SEQ, which
        ' is the column Update_D23_HTU_NYUUKA and Delete_D23_HTU_NYUUKA filter on together with
        ' SIR_DATA_NO.
        Dim iRtn As Integer             '関数戻り値

        iRtn = -255
        Try

            PO_ErrMsg = ""

            'SQL文の作成
            Dim strSQL As String = ""
            ' The column list and the VALUES list are built in the same order and must stay
            ' aligned: thirteen columns and thirteen values.
            strSQL = strSQL & "INSERT INTO D23_HTU_NYUUKA ("
            strSQL = strSQL & " KAISYA_CD, "
            strSQL = strSQL & " HDATA_NO, "
            strSQL = strSQL & " HTU_NO, "
            strSQL = strSQL & " HMEI_SEQ, "
            strSQL = strSQL & " NYUUKA_NO, "
            strSQL = strSQL & " SIR_DATA_NO, "
            strSQL = strSQL & " MEI_SEQ, "
            strSQL = strSQL & " SIR_SUR, "
            strSQL = strSQL & " SIR_KIN, "
            strSQL = strSQL & " TRK_YMD, "
            strSQL = strSQL & " MNT_YMD, "
            strSQL = strSQL & " CHG_YMD, "
            strSQL = strSQL & " INPMAN "
            strSQL = strSQL & ") VALUES ("
            ' A Nothing company code becomes an empty literal through EscapeSqlText rather than
            ' throwing.
            strSQL = strSQL & " '" & EscapeSqlText(PI_KaisyaCd) & "', "
            strSQL = strSQL & " " & PI_HDataNo & ", "
            ' The order number is trimmed, then right-aligned to nine characters with leading
            ' spaces. For example, " 123 " becomes "123" and then six spaces followed by 123; a
            ' value already longer than nine is kept whole. A Nothing order number makes Trim
            ' throw, and the Catch reports that with -255.
            strSQL = strSQL & " '" & EscapeSqlText(PI_HtuNo.Trim().PadLeft(9)) & "', "
            strSQL = strSQL & " " & PI_HMeiSeq & ", "
            strSQL = strSQL & " " & PI_NyuukaNo & ", "
            strSQL = strSQL & " " & PI_SirDataNo & ", "
            strSQL = strSQL & " " & PI_SirMeiSeq & ", "
            strSQL = strSQL & " " & PI_SirSur & ", "
            strSQL = strSQL & " " & PI_SirKin & ", "
            ' The single maintenance date fills TRK_YMD, MNT_YMD and CHG_YMD alike, so a new
            ' history row starts with all three dates equal.
            strSQL = strSQL & " '" & EscapeSqlText(PI_MntYmd) & "', "
            strSQL = strSQL & " '" & EscapeSqlText(PI_MntYmd) & "', "
            strSQL = strSQL & " '" & EscapeSqlText(PI_MntYmd) & "', "
            strSQL = strSQL & " '" & EscapeSqlText(FK01.gstrInpMan) & "' "
            strSQL = strSQL & ")"

            'SQL実行
            Dim err As Com01Def.Com01Err = m_Com01.RunSql(strSQL, 0)

            ' A literal 0 is passed where the update methods pass iUpdCnt, so no affected-row
            ' count is read here and Ok is accepted as is. PrKeyErr gets its own message,
            ' reporting that a history row with the same primary key already exists.
            Select Case err
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" &
                                vbCrLf &
                                "(発注入荷履歴　データNo[" & PI_HDataNo & "]　発注明細SEQ[" & PI_HMeiSeq & "]　入荷No[" & PI_NyuukaNo & "])"
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" &
                                vbCrLf &
                                "(発注入荷履歴　データNo[" & PI_HDataNo & "]　発注明細SEQ[" & PI_HMeiSeq & "]　入荷No[" & PI_NyuukaNo & "])"
                    Exit Try
                ' Ok needs no action and falls through to set the success value.
                Case Com01Def.Com01Err.Ok
                    '処理なし
                Case Else
                    PO_ErrMsg = "発注入荷履歴の追加に失敗しました。" &
                                vbCrLf &
                                "(発注入荷履歴　データNo[" & PI_HDataNo & "]　発注明細SEQ[" & PI_HMeiSeq & "]　入荷No[" & PI_NyuukaNo & "])"
                    Exit Try
            End Select

            iRtn = 0

        Catch ex As Exception

            ' Exception text, a blank line, then type and method name taken from this method's own
            ' stack frame.
            Dim method As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        method.GetMethod.ReflectedType.ToString & vbCrLf &
                        method.GetMethod.Name

        End Try

        Insert_D23_HTU_NYUUKA = iRtn

    End Function

    '----------------------------------------------------------------------------------------------------------------------------
    '機能：発注入荷履歴更新
    '
    '引数：PI_KaisyaCd     :(IN)会社コード
    '      PI_SirDataNo    :(IN)仕入データNo
    '      PI_SirMeiSeq    :(IN)仕入明細SEQ
    '      PI_SirSur       :(IN)数量
    '      PI_SirKin       :(IN)金額
    '      PI_MntYmd       :(IN)保守日付
    '      PO_ErrMsg       :(OUT)エラーメッセージ
    '
    '返値：  0=正常
    '      ：-1=排他エラー
    '      ：-9=エラー
    '      ：-255=例外エラー
    '
    '備考：更新キー   仕入データNo+仕入明細SEQ
    '----------------------------------------------------------------------------------------------------------------------------
    Private Function Update_D23_HTU_NYUUKA(ByVal PI_KaisyaCd As String,
                                           ByVal PI_SirDataNo As Integer,
                                           ByVal PI_SirMeiSeq As Integer,
                                           ByVal PI_SirSur As Decimal,
                                           ByVal PI_SirKin As Decimal,
                                           ByVal PI_MntYmd As String,
                                           ByRef PO_ErrMsg As String) As Integer

        ' Rewrites quantity and amount on history rows matched by purchase data number, purchase
        ' line SEQ and company code. The order-side keys are not in the WHERE, so every history
        ' row carrying this purchase line is changed. Zero matched rows is reported as a failure.
        Dim iUpdCnt As Integer          '処理件数
        Dim iRtn As Integer             '関数戻り値

        iRtn = -255
        Try

            PO_ErrMsg = ""

            'SQL文の作成
            Dim strSQL As String = ""
            strSQL = strSQL & "UPDATE D23_HTU_NYUUKA "
            strSQL = strSQL & "SET "
            strSQL = strSQL & " SIR_SUR = " & PI_SirSur & ", "
            strSQL = strSQL & " SIR_KIN = " & PI_SirKin & ", "
            ' MNT_YMD and CHG_YMD both take the maintenance date, and TRK_YMD is left as it was
            ' set on insert.
            strSQL = strSQL & " MNT_YMD = '" & EscapeSqlText(PI_MntYmd) & "', "
            strSQL = strSQL & " CHG_YMD = '" & EscapeSqlText(PI_MntYmd) & "', "
            strSQL = strSQL & " INPMAN = '" & EscapeSqlText(FK01.gstrInpMan) & "', "
            strSQL = strSQL & " CNTER = CNTER + 1 "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " SIR_DATA_NO = " & PI_SirDataNo & " AND "
            strSQL = strSQL & " MEI_SEQ = " & PI_SirMeiSeq & " AND "
            strSQL = strSQL & " KAISYA_CD = '" & EscapeSqlText(PI_KaisyaCd) & "' "

            'SQL実行
            Dim err As Com01Def.Com01Err = m_Com01.RunSql(strSQL, iUpdCnt)

            Select Case err
                Case Com01Def.Com01Err.Ok
                    ' A zero count means no history row exists for this purchase line. It is
                    ' returned as -255 with a message naming the purchase keys.
                    If iUpdCnt = 0 Then
                        PO_ErrMsg = "更新データがありませんでした。" &
                                    vbCrLf &
                                    "(発注入荷履歴　仕入データNo[" & PI_SirDataNo & "]　仕入明細SEQ[" & PI_SirMeiSeq & "])"
                        Exit Try
                    End If
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" &
                                vbCrLf &
                                "(発注入荷履歴　仕入データNo[" & PI_SirDataNo & "]　仕入明細SEQ[" & PI_SirMeiSeq & "])"
                    Exit Try
                Case Else
                    PO_ErrMsg = "発注入荷履歴の更新に失敗しました。" &
                                vbCrLf &
                                "(発注入荷履歴　仕入データNo[" & PI_SirDataNo & "]　仕入明細SEQ[" & PI_SirMeiSeq & "])"
                    Exit Try
            End Select

            iRtn = 0

        Catch ex As Exception

            Dim method As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            ' Exception text, a blank line, then type and method name taken from this method's own
            ' stack frame.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        method.GetMethod.ReflectedType.ToString & vbCrLf &
                        method.GetMethod.Name

        End Try

        Update_D23_HTU_NYUUKA = iRtn

    End Function

    '----------------------------------------------------------------------------------------------------------------------------
    '機能：発注入荷履歴削除
    '
    '引数：PI_KaisyaCd     :(IN)会社コード
    '      PI_SirDataNo    :(IN)仕入データNo
    '      PO_ErrMsg       :(OUT)エラーメッセージ
    '      PI_SirMeiSeq    :(IN)仕入明細SEQ
    '
    '返値：  0=正常
    '      ：-1=排他エラー
    '      ：-9=エラー
    '      ：-255=例外エラー
    '
    '備考：答削除キー   仕入データNo+仕入明細SEQ
    '----------------------------------------------------------------------------------------------------------------------------
    Private Function Delete_D23_HTU_NYUUKA( _
                                    ByVal PI_KaisyaCd As String, _
                                    ByVal PI_SirDataNo As Integer, _
                                    ByRef PO_ErrMsg As String, _
                                    Optional ByVal PI_SirMeiSeq As Integer = -1) As Integer

        ' Removes history rows for one purchase data number; leaving PI_SirMeiSeq at its -1
        ' default widens the delete to every line of that number. For example, passing 500 alone
        ' deletes all rows with SIR_DATA_NO 500 for the company, while passing 500 and 3 deletes
        ' only the row with MEI_SEQ 3.
        Dim iRtn As Integer             '関数戻り値

        iRtn = -255
        Try

            PO_ErrMsg = ""

            'SQL文の作成
            Dim strSQL As String = ""
            ' Rows are removed outright; no counter is incremented before deletion.
            strSQL = strSQL & "DELETE FROM D23_HTU_NYUUKA "
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " SIR_DATA_NO = " & PI_SirDataNo & " AND "
            ' Each optional condition ends in AND, and the company-code condition is always
            ' appended last, so the WHERE stays well-formed whether or not the SEQ condition is
            ' added.
            If PI_SirMeiSeq <> -1 Then
                strSQL = strSQL & " MEI_SEQ = " & PI_SirMeiSeq & " AND "
            End If
            strSQL = strSQL & " KAISYA_CD = '" & EscapeSqlText(PI_KaisyaCd) & "' "

            'SQL実行
            Dim err As Com01Def.Com01Err = m_Com01.RunSql(strSQL, 0)

            ' A literal 0 is passed instead of a count, so deleting no rows still counts as
            ' success; callers can run this even when no history exists for the purchase data.
            Select Case err
                Case Com01Def.Com01Err.Ok
                    '処理なし
                Case Com01Def.Com01Err.LockErr
                    ' The key suffix shows the SEQ when one was given and 全て when the -1 default
                    ' widened the delete to all lines.
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。"
                    '仕入データの削除なので、ここの情報はNoとseqを使用！！
                    If PI_SirMeiSeq <> -1 Then
                        PO_ErrMsg = PO_ErrMsg & vbCrLf &
                                    "(発注入荷履歴　仕入データNo[" & PI_SirDataNo & "]　仕入明細SEQ[" & PI_SirMeiSeq & "])"
                    Else
                        PO_ErrMsg = PO_ErrMsg & vbCrLf &
                                    "(発注入荷履歴　仕入データNo[" & PI_SirDataNo & "]　仕入明細SEQ[全て])"
                    End If
                    Exit Try
                Case Else
                    ' Other failures use the same key-suffix rule as the lock branch.
                    PO_ErrMsg = "発注入荷履歴の更新に失敗しました。"
                    '仕入データの削除なので、ここの情報はNoとseqを使用！！
                    If PI_SirMeiSeq <> -1 Then
                        PO_ErrMsg = PO_ErrMsg & vbCrLf &
                                    "(発注入荷履歴　仕入データNo[" & PI_SirDataNo & "]　仕入明細SEQ[" & PI_SirMeiSeq & "])"
                    Else
                        PO_ErrMsg = PO_ErrMsg & vbCrLf &
                                    "(発注入荷履歴　仕入データNo[" & PI_SirDataNo & "]　仕入明細SEQ[全て])"
                    End If
                    Exit Try
            End Select

            ' Reached on Ok, including when nothing matched.
            iRtn = 0

        Catch ex As Exception

            ' Exception text, a blank line, then type and method name taken from this method's own
            ' stack frame.
            Dim method As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        method.GetMethod.ReflectedType.ToString & vbCrLf &
                        method.GetMethod.Name

        End Try

        Delete_D23_HTU_NYUUKA = iRtn

    End Function

#End Region

#End Region

#Region "D11_URI_HD  売上ヘッダデータの更新"

    '----------------------------------------------------------------------------------------------------------------------------
    '機能：売上データヘッダの更新
    '
    '引数：PI_KaisyaCd         :会社コード
    '      PI_DataNo           :売上データNo
    '      PO_ErrMsg           :(OUT)エラーメッセージ
    '
    '返値：  0=正常
    '      ：-1=排他エラー
    '      ：-9=エラー
    '      ：-255=例外エラー
    '
    '備考：更新キー   売上データNo
    '----------------------------------------------------------------------------------------------------------------------------
    Public Function Update_D11_URI_HD(ByVal PI_KaisyaCd As String, _
                                      ByVal PI_DataNo As Integer, _
                                      ByRef PO_ErrMsg As String) As Integer

        ' Touches the sales header the same way the order header update touches its header. Only
        ' CNTER is incremented, keyed by sales data number and company code, and zero matched rows
        ' is a failure.
        Dim iUpdCnt As Integer          '処理件数
        Dim iRtn As Integer             '関数戻り値

        iRtn = -255
        Try

            PO_ErrMsg = ""

            'SQL文の作成
            Dim strSQL As String = ""
            strSQL = strSQL & "UPDATE D11_URI_HD SET "
            strSQL = strSQL & " CNTER = (CNTER + 1) "
            strSQL = strSQL & "WHERE "
            ' DATA_NO here is the sales data number; the order tables key on HDATA_NO instead.
            strSQL = strSQL & " DATA_NO = " & PI_DataNo & " AND "
            strSQL = strSQL & " KAISYA_CD = '" & EscapeSqlText(PI_KaisyaCd) & "' "

            'SQL実行
            Dim err As Com01Def.Com01Err = m_Com01.RunSql(strSQL, iUpdCnt)

            ' Same three-way mapping as the other updates: Ok with rows, Ok with none, LockErr,
            ' and any other code.
            Select Case err
                Case Com01Def.Com01Err.Ok
                    If iUpdCnt = 0 Then
                        PO_ErrMsg = "更新データがありませんでした。" & _
                                    vbCrLf & _
                                    "(売上データヘッダ　データNo[" & PI_DataNo & "])"
                        Exit Try
                    End If
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & _
                                vbCrLf & _
                                "(売上データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Try
                Case Else
                    PO_ErrMsg = "売上データヘッダの更新に失敗しました。" & _
                                vbCrLf & _
                                "(売上データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Try
            End Select

            iRtn = 0

        Catch ex As Exception

            ' Exception text, a blank line, then type and method name taken from this method's own
            ' stack frame.
            Dim method As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        method.GetMethod.ReflectedType.ToString & vbCrLf & _
                        method.GetMethod.Name

        End Try

        Update_D11_URI_HD = iRtn

    End Function

#End Region

#Region "D12_URI_BD  売上ボディデータの更新"

    '----------------------------------------------------------------------------------------------------------------------------
    '機能：売上データボディの更新
    '
    '引数：PI_KaisyaCd     :(IN)会社コード
    '      PI_DataNo       :(IN)売上データNo
    '      PI_MeiSeq       :(IN)明細SEQ
    '      PI_SirDataNo    :(IN)仕入データNo
    '      PI_MntYmd       :(IN)保守日付
    '      PO_ErrMsg       :(OUT)エラーメッセージ
    '
    '返値：  0=正常
    '      ：-1=排他エラー
    '      ：-9=エラー
    '      ：-255=例外エラー
    '
    '備考：更新キー   売上データNo
    '               "   明細SEQ
    '----------------------------------------------------------------------------------------------------------------------------
    Public Function Update_D12_URI_BD(ByVal PI_KaisyaCd As String, _
                                      ByVal PI_DataNo As Integer, _
                                      ByVal PI_MeiSeq As Integer, _
                                      ByVal PI_SirDataNo As Integer, _
                                      ByVal PI_MntYmd As String, _
                                      ByRef PO_ErrMsg As String) As Integer

        ' Writes a purchase data number into one sales body line keyed by company code, sales data
        ' number and line SEQ. Like the order body update, it also stamps the dates and operator
        ' and increments CNTER.
        Dim iUpdCnt As Integer          '処理件数
        Dim iRtn As Integer             '関数戻り値

        iRtn = -255
        Try

            PO_ErrMsg = ""

            'SQL文の作成
            Dim strSQL As String = ""
            strSQL = strSQL & "UPDATE D12_URI_BD SET "
            ' PI_SirDataNo is written unquoted exactly as given; this method does no range check,
            ' so 0 or a negative number is stored as is.
            strSQL = strSQL & " SIR_DATA_NO = " & PI_SirDataNo & ", "
            strSQL = strSQL & " MNT_YMD = '" & EscapeSqlText(PI_MntYmd) & "', "
            strSQL = strSQL & " CHG_YMD = '" & EscapeSqlText(PI_MntYmd) & "', "
            strSQL = strSQL & " INPMAN = '" & EscapeSqlText(FK01.gstrInpMan) & "', "
            strSQL = strSQL & " CNTER = (CNTER + 1) "
            strSQL = strSQL & "WHERE "
            ' Both DATA_NO and MEI_SEQ are always required here; unlike the history delete, there
            ' is no option to widen the match to a whole sales record.
            strSQL = strSQL & " DATA_NO = " & PI_DataNo & " AND "
            strSQL = strSQL & " MEI_SEQ = " & PI_MeiSeq & " AND "
            strSQL = strSQL & " KAISYA_CD = '" & EscapeSqlText(PI_KaisyaCd) & "' "

            'SQL実行
            Dim err As Com01Def.Com01Err = m_Com01.RunSql(strSQL, iUpdCnt)

            Select Case err
                Case Com01Def.Com01Err.Ok
                    ' A zero count means no sales line matched this company, data number and SEQ,
                    ' which returns -255 with a message naming both keys.
                    If iUpdCnt = 0 Then
                        PO_ErrMsg = "更新データがありませんでした。" & _
                                    vbCrLf & _
                                    "(売上データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_MeiSeq & "])"
                        Exit Try
                    End If
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & _
                                vbCrLf & _
                                "(売上データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_MeiSeq & "])"
                    Exit Try
                Case Else
                    PO_ErrMsg = "売上データボディの更新に失敗しました。" & _
                                vbCrLf & _
                                "(売上データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_MeiSeq & "])"
                    Exit Try
            End Select

            iRtn = 0

        Catch ex As Exception

            ' Exception text, a blank line, then type and method name taken from this method's own
            ' stack frame.
            Dim method As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        method.GetMethod.ReflectedType.ToString & vbCrLf & _
                        method.GetMethod.Name

        End Try

        Update_D12_URI_BD = iRtn

    End Function

#End Region

End Class
