' Builds and runs SQL text that adds, updates and deletes purchase body rows in D32_SIR_BD, and
' copies a purchase header row from D31_SIR_HD into the DR31_SIR_HD_LOG history table. Each public
' method assembles one statement, escapes text values with EscapeSqlLiteral, passes the statement
' to the shared m_Com01.RunSql, and maps the returned Com01Err code to a return value and a
' message in PO_ErrMsg. Every method returns -255 unless it reaches its success path, where it
' returns 0. All of them stamp the terminal name from FK01.gstrTanmatuName and the caller's
' PI_MntYmd into the maintenance columns. The log insert reads the live header row, so for a
' deletion it has to run while that header row still exists.
Partial Public Class CLS_D31_Sir

    ''' <summary>
    ''' Prepares a value for use inside a single-quoted SQL literal by doubling each apostrophe,
    ''' e.g. O'Neil becomes O''Neil, so the quote does not end the literal early. Every text value
    ''' that the methods below place between quotes goes through this helper.
    ''' </summary>
    Private Shared Function EscapeSqlLiteral(ByVal value As String) As String
        ' A Nothing value becomes an empty string, so the column receives '' rather than a NULL.
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function

#Region " D32_SIR_BDテーブルデータ操作 "
    ''' <summary>
    ''' D32_SIR_BD(仕入データボディ)テーブルデータの追加
    ''' </summary>
    ''' <param name="PI_KaisyaCd">企業コード</param>
    ''' <param name="PI_DataNo">データNo</param>
    ''' <param name="PI_BdStruct">登録するデータを格納した構造体</param>
    ''' <param name="PI_MntYmd">更新日時</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ(失敗理由)</param>
    ''' <returns>0=正常終了,0以外=異常終了</returns>
    ''' <remarks></remarks>
    Public Function Insert_D32_SIR_BD(ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer, ByRef PI_BdStruct As gtypSirBd, _
                                      ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer

        ' Acts as the failure result. Only the Ok branch replaces it with 0, so every other exit,
        ' including the Catch block, returns -255.
        Insert_D32_SIR_BD = -255

        Try
            '/ 変数初期化 /
            Dim strSQL As New System.Text.StringBuilder
            Dim Com01Err As Com01Def.Com01Err
            ' Cleared first so that a caller who checks only the message sees it empty after a
            ' success.
            PO_ErrMsg = ""

            '/ SQL作成 /
            strSQL.Length = 0
            ' The column list and the VALUES list below are matched by position. Adding, removing
            ' or reordering a column on one side requires the same change on the other side.
            strSQL.AppendLine("INSERT INTO D32_SIR_BD (")
            strSQL.AppendLine(" KAISYA_CD, ")
            strSQL.AppendLine(" DATA_NO, ")
            strSQL.AppendLine(" MEI_SEQ, ")
            strSQL.AppendLine(" LINE_NO, ")
            strSQL.AppendLine(" DENKU_CD, ")
            strSQL.AppendLine(" JDATA_NO, ")
            strSQL.AppendLine(" JYU_NO, ")
            strSQL.AppendLine(" JMEI_SEQ, ")
            strSQL.AppendLine(" HDATA_NO, ")
            strSQL.AppendLine(" HTU_NO, ")
            strSQL.AppendLine(" HMEI_SEQ, ")
            strSQL.AppendLine(" SOUKO_CD, ")
            strSQL.AppendLine(" HIN_CD, ")
            strSQL.AppendLine(" HIN_NM1, ")
            strSQL.AppendLine(" KIKAKU, ")
            strSQL.AppendLine(" HIN_SYU_CD, ")
            strSQL.AppendLine(" KOUSEIHIN_FL, ")
            strSQL.AppendLine(" KAZEI_CD, ")
            strSQL.AppendLine(" ZEIRIT, ")
            strSQL.AppendLine(" SUR, ")
            strSQL.AppendLine(" TANI_NM, ")
            strSQL.AppendLine(" TANKA, ")
            strSQL.AppendLine(" TANKA_ZEIOFF, ")
            strSQL.AppendLine(" KIN, ")
            strSQL.AppendLine(" ZEIOFF, ")
            strSQL.AppendLine(" ZEI, ")
            strSQL.AppendLine(" IKKATUZEI, ")
            strSQL.AppendLine(" KAIK_IKKATUZEI, ")
            strSQL.AppendLine(" MIHA_IKKATUZEI, ")
            strSQL.AppendLine(" MEI_START_YMD, ")
            strSQL.AppendLine(" MEI_END_YMD, ")
            strSQL.AppendLine(" KIKAN, ")
            strSQL.AppendLine(" BIKOU, ")
            strSQL.AppendLine(" BIKOU2, ")
            strSQL.AppendLine(" SEI_DATA_NO, ")
            strSQL.AppendLine(" CHECK_MK, ")
            strSQL.AppendLine(" MNT_PG_ID, ")
            strSQL.AppendLine(" MNT_PC_NM, ")
            strSQL.AppendLine(" TRK_YMD, ")
            strSQL.AppendLine(" MNT_YMD, ")
            strSQL.AppendLine(" CHG_YMD, ")
            strSQL.AppendLine(" INPMAN, ")
            strSQL.AppendLine(" CNTER ")
            strSQL.AppendLine(") VALUES (")
            ' Text columns are wrapped in single quotes after escaping. Numeric fields such as
            ' PI_DataNo on the next line are appended without quotes and converted by VB string
            ' concatenation.
            strSQL.AppendLine(" '" & EscapeSqlLiteral(PI_KaisyaCd) & "', ")
            strSQL.AppendLine(" " & PI_DataNo & ", ")
            ' MEI_SEQ, together with DATA_NO and KAISYA_CD, identifies the row. The update and the
            ' delete use the same three values in their WHERE clauses.
            strSQL.AppendLine(" " & PI_BdStruct.MEI_SEQ & ", ")
            strSQL.AppendLine(" " & PI_BdStruct.LINE_NO & ", ")
            strSQL.AppendLine(" '" & EscapeSqlLiteral(PI_BdStruct.DENKU_CD) & "', ")
            strSQL.AppendLine(" " & PI_BdStruct.JDATA_NO & ", ")
            ' Trims the value and then left-pads it with spaces to 9 characters, e.g. " 123 "
            ' becomes six spaces followed by 123. A value already longer than 9 characters is kept
            ' unchanged. If JYU_NO is Nothing, Trim throws, and the Catch block returns -255.
            strSQL.AppendLine(" '" & EscapeSqlLiteral(PI_BdStruct.JYU_NO.Trim.PadLeft(9)) & "', ")
            strSQL.AppendLine(" " & PI_BdStruct.JMEI_SEQ & ", ")
            strSQL.AppendLine(" " & PI_BdStruct.HDATA_NO & ", ")
            ' HTU_NO is normalized the same way as JYU_NO: trimmed, then right-aligned in 9
            ' characters.
            strSQL.AppendLine(" '" & EscapeSqlLiteral(PI_BdStruct.HTU_NO.Trim.PadLeft(9)) & "', ")
            strSQL.AppendLine(" " & PI_BdStruct.HMEI_SEQ & ", ")
            strSQL.AppendLine(" '" & EscapeSqlLiteral(PI_BdStruct.SOUKO_CD) & "', ")
            strSQL.AppendLine(" '" & EscapeSqlLiteral(PI_BdStruct.HIN_CD) & "', ")
            ' The N prefix marks a Unicode literal. Name, spec, unit and remark fields use it so
            ' that non-ASCII text is kept, while code fields use plain quotes.
            strSQL.AppendLine(" N'" & EscapeSqlLiteral(PI_BdStruct.HIN_NM1) & "', ")
            strSQL.AppendLine(" N'" & EscapeSqlLiteral(PI_BdStruct.KIKAKU) & "', ")
            strSQL.AppendLine(" '" & EscapeSqlLiteral(PI_BdStruct.HIN_SYU_CD) & "', ")
            strSQL.AppendLine(" " & PI_BdStruct.KOUSEIHIN_FL & ", ")
            strSQL.AppendLine(" '" & EscapeSqlLiteral(PI_BdStruct.KAZEI_CD) & "', ")
            strSQL.AppendLine(" " & PI_BdStruct.ZEIRIT & ", ")
            strSQL.AppendLine(" " & PI_BdStruct.SUR & ", ")
            strSQL.AppendLine(" N'" & EscapeSqlLiteral(PI_BdStruct.TANI_NM) & "', ")
            strSQL.AppendLine(" " & PI_BdStruct.TANKA & ", ")
            strSQL.AppendLine(" " & PI_BdStruct.TANKA_ZEIOFF & ", ")
            strSQL.AppendLine(" " & PI_BdStruct.KIN & ", ")
            strSQL.AppendLine(" " & PI_BdStruct.ZEIOFF & ", ")
            strSQL.AppendLine(" " & PI_BdStruct.ZEI & ", ")
            strSQL.AppendLine(" " & PI_BdStruct.IKKATUZEI & ", ")
            strSQL.AppendLine(" " & PI_BdStruct.KAIK_IKKATUZEI & ", ")
            strSQL.AppendLine(" " & PI_BdStruct.MIHA_IKKATUZEI & ", ")
            strSQL.AppendLine(" '" & EscapeSqlLiteral(PI_BdStruct.MEI_START_YMD) & "', ")
            strSQL.AppendLine(" '" & EscapeSqlLiteral(PI_BdStruct.MEI_END_YMD) & "', ")
            strSQL.AppendLine(" N'" & EscapeSqlLiteral(PI_BdStruct.KIKAN) & "', ")
            strSQL.AppendLine(" N'" & EscapeSqlLiteral(PI_BdStruct.BIKOU) & "', ")
            strSQL.AppendLine(" N'" & EscapeSqlLiteral(PI_BdStruct.BIKOU2) & "', ")
            strSQL.AppendLine(" " & PI_BdStruct.SEI_DATA_NO & ", ")
            strSQL.AppendLine(" " & PI_BdStruct.CHECK_MK & ", ")
            ' A fixed literal goes into MNT_PG_ID on every insert and update in this file.
            strSQL.AppendLine(" 'C22', ")
            ' The terminal name comes from the shared FK01 global, not from the structure, so it
            ' reflects the machine that runs this call.
            strSQL.AppendLine(" '" & EscapeSqlLiteral(FK01.gstrTanmatuName) & "', ")
            ' The single timestamp PI_MntYmd fills TRK_YMD, MNT_YMD and CHG_YMD, so a newly
            ' inserted row has all three equal.
            strSQL.AppendLine(" '" & EscapeSqlLiteral(PI_MntYmd) & "', ")
            strSQL.AppendLine(" '" & EscapeSqlLiteral(PI_MntYmd) & "', ")
            strSQL.AppendLine(" '" & EscapeSqlLiteral(PI_MntYmd) & "', ")
            ' INPMAN is taken from the structure here. The log insert instead chooses between the
            ' header's value and FK01.gstrInpMan.
            strSQL.AppendLine(" '" & EscapeSqlLiteral(PI_BdStruct.INPMAN) & "', ")
            ' CNTER starts at 0 on insert. Update_D32_SIR_BD adds 1 to it on each successful
            ' update.
            strSQL.AppendLine(" " & 0 & " ")
            strSQL.AppendLine(") ")

            '/ SQL実行 /
            Com01Err = m_Com01.RunSql(strSQL.ToString)

            '/ 実行結果の判別 /
            Select Case Com01Err
                ' A duplicate of DATA_NO plus MEI_SEQ is reported in the message with both values,
                ' so the caller can show which line collided.
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & Chr(13) & Chr(10) & _
                                "(仕入データボディ" & ChrW(12288) & "データNo[" & PI_DataNo & "]" & ChrW(12288) & "明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Function
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" & Chr(13) & Chr(10) & _
                                "(仕入データボディ" & ChrW(12288) & "データNo[" & PI_DataNo & "]" & ChrW(12288) & "明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Function
                ' Only this branch sets the result to 0. Any other code, including errors not
                ' listed here, falls to Case Else and keeps -255.
                Case Com01Def.Com01Err.Ok
                    Insert_D32_SIR_BD = 0
                    Exit Function
                Case Else
                    PO_ErrMsg = "仕入データボディの追加に失敗しました。" & Chr(13) & Chr(10) & _
                                "(仕入データボディ" & ChrW(12288) & "データNo[" & PI_DataNo & "]" & ChrW(12288) & "明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Function
            End Select

        Catch ex As Exception
            ' Frame 0 of a StackTrace created here is the current method. The message therefore
            ' ends with this class's type and the method name, after the exception text and a
            ' blank line.
            Dim ST As New System.Diagnostics.StackTrace
            Dim SF As System.Diagnostics.StackFrame = ST.GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & SF.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) & SF.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' D32_SIR_BD(仕入データボディ)テーブルデータの更新
    ''' </summary>
    ''' <param name="PI_KaisyaCd">企業コード</param>
    ''' <param name="PI_DataNo">データNo</param>
    ''' <param name="PI_BdStruct">登録するデータを格納した構造体</param>
    ''' <param name="PI_MntYmd">更新日時</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ(失敗理由)</param>
    ''' <returns>0=正常終了,0以外=異常終了</returns>
    ''' <remarks></remarks>
    Public Function Update_D32_SIR_BD(ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer, ByRef PI_BdStruct As gtypSirBd, _
                                      ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer

        ' Starts as failure, the same as in the insert. Here success is set after the Select
        ' block, not inside it.
        Update_D32_SIR_BD = -255

        Try
            '/ 変数初期化 /
            Dim strSQL As New System.Text.StringBuilder
            Dim Com01Err As Com01Def.Com01Err
            ' Receives the row count from RunSql. The Ok branch reads it to tell a real update
            ' apart from a WHERE clause that matched nothing.
            Dim SelectDataCnt As Integer
            PO_ErrMsg = ""

            '/ SQL作成 /
            strSQL.Length = 0
            ' Every body column except the key columns KAISYA_CD, DATA_NO and MEI_SEQ and the
            ' registration date TRK_YMD is overwritten from the structure.
            strSQL.AppendLine("UPDATE D32_SIR_BD SET ")
            strSQL.AppendLine(" LINE_NO = " & PI_BdStruct.LINE_NO & ", ")
            strSQL.AppendLine(" DENKU_CD = '" & EscapeSqlLiteral(PI_BdStruct.DENKU_CD) & "', ")
            strSQL.AppendLine(" JDATA_NO = " & PI_BdStruct.JDATA_NO & ", ")
            strSQL.AppendLine(" JYU_NO = '" & EscapeSqlLiteral(PI_BdStruct.JYU_NO.Trim.PadLeft(9)) & "', ")
            strSQL.AppendLine(" JMEI_SEQ = " & PI_BdStruct.JMEI_SEQ & ", ")
            strSQL.AppendLine(" HDATA_NO = " & PI_BdStruct.HDATA_NO & ", ")
            strSQL.AppendLine(" HTU_NO = '" & EscapeSqlLiteral(PI_BdStruct.HTU_NO.Trim.PadLeft(9)) & "', ")
            strSQL.AppendLine(" HMEI_SEQ = " & PI_BdStruct.HMEI_SEQ & ", ")
            strSQL.AppendLine(" SOUKO_CD = '" & EscapeSqlLiteral(PI_BdStruct.SOUKO_CD) & "', ")
            strSQL.AppendLine(" HIN_CD = '" & EscapeSqlLiteral(PI_BdStruct.HIN_CD) & "', ")
            strSQL.AppendLine(" HIN_NM1 = N'" & EscapeSqlLiteral(PI_BdStruct.HIN_NM1) & "', ")
            strSQL.AppendLine(" KIKAKU = N'" & EscapeSqlLiteral(PI_BdStruct.KIKAKU) & "', ")
            strSQL.AppendLine(" HIN_SYU_CD = '" & EscapeSqlLiteral(PI_BdStruct.HIN_SYU_CD) & "', ")
            strSQL.AppendLine(" KOUSEIHIN_FL = " & PI_BdStruct.KOUSEIHIN_FL & ", ")
            strSQL.AppendLine(" KAZEI_CD = '" & EscapeSqlLiteral(PI_BdStruct.KAZEI_CD) & "', ")
            strSQL.AppendLine(" ZEIRIT = " & PI_BdStruct.ZEIRIT & ", ")
            strSQL.AppendLine(" SUR = " & PI_BdStruct.SUR & ", ")
            strSQL.AppendLine(" TANI_NM = N'" & EscapeSqlLiteral(PI_BdStruct.TANI_NM) & "', ")
            strSQL.AppendLine(" TANKA = " & PI_BdStruct.TANKA & ", ")
            strSQL.AppendLine(" TANKA_ZEIOFF = " & PI_BdStruct.TANKA_ZEIOFF & ", ")
            strSQL.AppendLine(" KIN = " & PI_BdStruct.KIN & ", ")
            strSQL.AppendLine(" ZEIOFF = " & PI_BdStruct.ZEIOFF & ", ")
            strSQL.AppendLine(" ZEI = " & PI_BdStruct.ZEI & ", ")
            strSQL.AppendLine(" IKKATUZEI = " & PI_BdStruct.IKKATUZEI & ", ")
            strSQL.AppendLine(" KAIK_IKKATUZEI = " & PI_BdStruct.KAIK_IKKATUZEI & ", ")
            strSQL.AppendLine(" MIHA_IKKATUZEI = " & PI_BdStruct.MIHA_IKKATUZEI & ", ")
            strSQL.AppendLine(" MEI_START_YMD = '" & EscapeSqlLiteral(PI_BdStruct.MEI_START_YMD) & "', ")
            strSQL.AppendLine(" MEI_END_YMD = '" & EscapeSqlLiteral(PI_BdStruct.MEI_END_YMD) & "', ")
            strSQL.AppendLine(" KIKAN = N'" & EscapeSqlLiteral(PI_BdStruct.KIKAN) & "', ")
            strSQL.AppendLine(" BIKOU = N'" & EscapeSqlLiteral(PI_BdStruct.BIKOU) & "', ")
            strSQL.AppendLine(" BIKOU2 = N'" & EscapeSqlLiteral(PI_BdStruct.BIKOU2) & "', ")
            strSQL.AppendLine(" SEI_DATA_NO = " & PI_BdStruct.SEI_DATA_NO & ", ")
            strSQL.AppendLine(" CHECK_MK = " & PI_BdStruct.CHECK_MK & ", ")
            strSQL.AppendLine(" MNT_PG_ID = 'C22', ")
            strSQL.AppendLine(" MNT_PC_NM = '" & EscapeSqlLiteral(FK01.gstrTanmatuName) & "', ")
            strSQL.AppendLine(" MNT_YMD = '" & EscapeSqlLiteral(PI_MntYmd) & "', ")
            strSQL.AppendLine(" CHG_YMD = '" & EscapeSqlLiteral(PI_MntYmd) & "', ")
            strSQL.AppendLine(" INPMAN = '" & EscapeSqlLiteral(PI_BdStruct.INPMAN) & "', ")
            ' The counter is incremented on the server side instead of being set from the
            ' structure, so concurrent updates each add 1. For example, CNTER 0 becomes 1 after
            ' the first update.
            strSQL.AppendLine(" CNTER = (CNTER + 1) ")
            strSQL.AppendLine("WHERE ")
            ' The row is located by DATA_NO, the structure's MEI_SEQ and the company code. The
            ' update cannot change MEI_SEQ itself.
            strSQL.AppendLine(" DATA_NO = " & PI_DataNo & " AND ")
            strSQL.AppendLine(" MEI_SEQ = " & PI_BdStruct.MEI_SEQ & " AND ")
            strSQL.AppendLine(" KAISYA_CD = '" & EscapeSqlLiteral(PI_KaisyaCd) & "' ")

            '/ SQL実行 /
            Com01Err = m_Com01.RunSql(strSQL.ToString, SelectDataCnt)

            '/ 実行結果の判別 /
            Select Case Com01Err
                ' The update has no separate primary-key case. Any code other than LockErr and Ok
                ' gets the generic failure message.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & Chr(13) & Chr(10) & _
                                "(仕入データボディ" & ChrW(12288) & "データNo[" & PI_DataNo & "]" & ChrW(12288) & "明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    ' An Ok result with zero matched rows is treated as failure. The row was
                    ' probably deleted or never inserted, so the method keeps -255 and reports
                    ' that no data was updated.
                    If SelectDataCnt = 0 Then
                        PO_ErrMsg = "更新データがありませんでした。" & Chr(13) & Chr(10) & _
                                    "(仕入データボディ" & ChrW(12288) & "データNo[" & PI_DataNo & "]" & ChrW(12288) & "明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                        Exit Function
                    End If
                ' Covers every other result code, including PrKeyErr, with the generic update
                ' failure message.
                Case Else
                    PO_ErrMsg = "仕入データボディの更新に失敗しました。" & Chr(13) & Chr(10) & _
                                "(仕入データボディ" & ChrW(12288) & "データNo[" & PI_DataNo & "]" & ChrW(12288) & "明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Function
            End Select

            ' Reached only when the result is Ok and the matched row count is not zero, because
            ' every other path has already exited.
            Update_D32_SIR_BD = 0

        Catch ex As Exception
            Dim ST As New System.Diagnostics.StackTrace
            Dim SF As System.Diagnostics.StackFrame = ST.GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & SF.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) & SF.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' D32_SIR_BD(仕入データボディ)テーブルデータの1レコード削除
    ''' </summary>
    ''' <param name="PI_KaisyaCd">企業コード</param>
    ''' <param name="PI_DataNo">データNo</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ(失敗理由)</param>
    ''' <param name="PI_MeiSeq">明細SEQ</param>
    ''' <returns>0=正常終了,0以外=異常終了</returns>
    ''' <remarks></remarks>
    Public Function Delete_D32_SIR_BD(ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer, ByRef PO_ErrMsg As String, Optional ByVal PI_MeiSeq As Integer = -1) As Integer

        ' Starts as failure. The Ok branch replaces it with 0.
        Delete_D32_SIR_BD = -255

        Try
            '/ 変数初期化 /
            Dim strSQL As String
            Dim com01err As Com01Def.Com01Err
            PO_ErrMsg = ""

            '/ SQL作成 /
            strSQL = ""
            strSQL += "DELETE FROM D32_SIR_BD "
            strSQL += "WHERE "
            strSQL += " DATA_NO = " & PI_DataNo & " AND "
            ' The optional PI_MeiSeq defaults to -1, which means every detail row of the data
            ' number. With PI_MeiSeq = 3 the clause becomes DATA_NO = n AND MEI_SEQ = 3 AND
            ' KAISYA_CD = '...'. With -1 the MEI_SEQ condition is left out and all lines for
            ' DATA_NO are deleted.
            If PI_MeiSeq <> -1 Then
                strSQL += " MEI_SEQ = " & PI_MeiSeq & " AND "
            End If
            ' The company-code condition comes last and has no trailing AND, so the WHERE clause
            ' is well formed whether or not the MEI_SEQ condition was added.
            strSQL += " KAISYA_CD = '" & EscapeSqlLiteral(PI_KaisyaCd) & "' "

            '/ SQL実行 /
            com01err = m_Com01.RunSql(strSQL)

            '/ 実行結果の判別 /
            Select Case com01err
                ' The message context shows the specific sequence number for a single-line delete.
                ' For a whole-document delete it shows a marker meaning all lines.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。"
                    If PI_MeiSeq <> -1 Then
                        PO_ErrMsg += Chr(13) & Chr(10) & _
                                "(仕入データボディ" & ChrW(12288) & "データNo[" & PI_DataNo & "]" & ChrW(12288) & "明細SEQ[" & PI_MeiSeq & "])"
                    Else
                        PO_ErrMsg += Chr(13) & Chr(10) & _
                                "(仕入データボディ" & ChrW(12288) & "データNo[" & PI_DataNo & "]" & ChrW(12288) & "明細SEQ[全て])"
                    End If
                    Exit Function
                ' The row count is not checked here, so a delete that matches no rows still
                ' returns 0. Callers can use it to clear any existing lines before inserting new
                ' ones.
                Case Com01Def.Com01Err.Ok
                    Delete_D32_SIR_BD = 0
                    Exit Function
                ' Other result codes get the failure message, with the same single-line or
                ' all-lines context as the lock case.
                Case Else
                    PO_ErrMsg = "仕入データボディの更新に失敗しました。"
                    If PI_MeiSeq <> -1 Then
                        PO_ErrMsg += Chr(13) & Chr(10) & _
                                "(仕入データボディ" & ChrW(12288) & "データNo[" & PI_DataNo & "]" & ChrW(12288) & "明細SEQ[" & PI_MeiSeq & "])"
                    Else
                        PO_ErrMsg += Chr(13) & Chr(10) & _
                                "(仕入データボディ" & ChrW(12288) & "データNo[" & PI_DataNo & "]" & ChrW(12288) & "明細SEQ[全て])"
                    End If
                    Exit Function
            End Select

        Catch ex As Exception
            Dim ST As New System.Diagnostics.StackTrace
            Dim SF As System.Diagnostics.StackFrame = ST.GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & SF.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) & SF.GetMethod.Name
        End Try

    End Function
#End Region


#Region " DR31_SIR_HD_LOGテーブルデータ操作 "
    ''' <summary>
    ''' DR31_SIR_HD_LOG(仕入履歴データ)ヘッダーテーブルデータの登録
    ''' </summary>
    ''' <param name="PI_KaisyaCd">企業コード</param>
    ''' <param name="PI_DataNo">データNo</param>
    ''' <param name="PI_LogKbn">履歴区分(追加・変更・削除)</param>
    ''' <param name="PI_MntYmd">更新日時</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ(失敗理由)</param>
    ''' <returns>0=正常終了,0以外=異常終了</returns>
    ''' <remarks></remarks>
    Public Function Insert_DR31_SIR_HD_LOG(ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer, _
                                             ByVal PI_LogKbn As FKDef.genmLogKbn, _
                                             ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer

        ' Starts as failure. Only the Ok branch returns 0.
        Insert_DR31_SIR_HD_LOG = -255

        Try
            '/ 変数初期化 /
            Dim strSQL As New System.Text.StringBuilder
            Dim Com01Err As Com01Def.Com01Err
            PO_ErrMsg = ""

            '/ SQL作成 /
            strSQL.Length = 0
            ' The history row is filled by INSERT ... SELECT from the current header row. The
            ' insert and select column lists are matched by position and have to be kept aligned.
            strSQL.AppendLine("INSERT INTO DR31_SIR_HD_LOG (")
            strSQL.AppendLine(" KAISYA_CD, ")
            strSQL.AppendLine(" DATA_NO, ")
            strSQL.AppendLine(" SETL_YMD, ")
            strSQL.AppendLine(" MON_SIMYMD, ")
            strSQL.AppendLine(" DEN_YMD, ")
            strSQL.AppendLine(" SIYO_NITTEI, ")
            strSQL.AppendLine(" START_YMD, ")
            strSQL.AppendLine(" HAIT_YMD, ")
            strSQL.AppendLine(" HAIT_TIME, ")
            strSQL.AppendLine(" HAIT_KBN, ")
            strSQL.AppendLine(" HAIT_JOKEN, ")
            strSQL.AppendLine(" END_YMD, ")
            strSQL.AppendLine(" HENK_TIME, ")
            strSQL.AppendLine(" HENK_KBN, ")
            strSQL.AppendLine(" HENK_JOKEN, ")
            strSQL.AppendLine(" KIKAN, ")
            strSQL.AppendLine(" TIKU_CD, ")
            strSQL.AppendLine(" DEN_NO, ")
            strSQL.AppendLine(" SIHSK_CD, ")
            strSQL.AppendLine(" SIRSK_CD, ")
            strSQL.AppendLine(" GOTANTOU, ")
            strSQL.AppendLine(" GENKAKE_FL, ")
            strSQL.AppendLine(" TAX_PROC_FL, ")
            strSQL.AppendLine(" JDATA_NO, ")
            strSQL.AppendLine(" JYU_NO, ")
            strSQL.AppendLine(" HDATA_NO, ")
            strSQL.AppendLine(" HTU_NO, ")
            strSQL.AppendLine(" TAN_CD, ")
            strSQL.AppendLine(" BUKA_CD, ")
            strSQL.AppendLine(" JIGYOU_CD, ")
            strSQL.AppendLine(" KENMEI, ")
            strSQL.AppendLine(" CHOKUSO_CD, ")
            strSQL.AppendLine(" CHOKUSO_NM1, ")
            strSQL.AppendLine(" CHOKUSO_NM2, ")
            strSQL.AppendLine(" POST_NO, ")
            strSQL.AppendLine(" ADR1, ")
            strSQL.AppendLine(" ADR2, ")
            strSQL.AppendLine(" TELNO, ")
            strSQL.AppendLine(" SIME_YMD, ")
            strSQL.AppendLine(" KEIJO_FL, ")
            strSQL.AppendLine(" TEKI_CD, ")
            strSQL.AppendLine(" TEKI_NM1, ")
            strSQL.AppendLine(" TEKI_NM2, ")
            strSQL.AppendLine(" MEMO, ")
            strSQL.AppendLine(" TORIHIKI_HOU, ")
            strSQL.AppendLine(" FILE_PATH, ")
            strSQL.AppendLine(" CHECK_FL, ")
            strSQL.AppendLine(" DEN_FL, ")
            strSQL.AppendLine(" TENSO_FL, ")
            strSQL.AppendLine(" SIH_FL, ")
            strSQL.AppendLine(" IMPORT_FL, ")
            strSQL.AppendLine(" LOG_FL, ")
            strSQL.AppendLine(" TOTAL_KIN, ")
            strSQL.AppendLine(" LINE_CNT, ")
            strSQL.AppendLine(" MNT_PG_ID, ")
            strSQL.AppendLine(" MNT_PC_NM, ")
            strSQL.AppendLine(" TRK_YMD, ")
            strSQL.AppendLine(" MNT_YMD, ")
            strSQL.AppendLine(" CHG_YMD, ")
            strSQL.AppendLine(" INPMAN, ")
            strSQL.AppendLine(" CNTER ")
            strSQL.AppendLine(") ")
            ' The source is the live row in D31_SIR_HD. The call must therefore come before the
            ' header is removed, or the SELECT finds nothing to copy.
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" SH.KAISYA_CD, ")
            strSQL.AppendLine(" SH.DATA_NO, ")
            strSQL.AppendLine(" SH.SETL_YMD, ")
            strSQL.AppendLine(" SH.MON_SIMYMD, ")
            strSQL.AppendLine(" SH.DEN_YMD, ")
            strSQL.AppendLine(" SH.SIYO_NITTEI, ")
            strSQL.AppendLine(" SH.START_YMD, ")
            strSQL.AppendLine(" SH.HAIT_YMD, ")
            strSQL.AppendLine(" SH.HAIT_TIME, ")
            strSQL.AppendLine(" SH.HAIT_KBN, ")
            strSQL.AppendLine(" SH.HAIT_JOKEN, ")
            strSQL.AppendLine(" SH.END_YMD, ")
            strSQL.AppendLine(" SH.HENK_TIME, ")
            strSQL.AppendLine(" SH.HENK_KBN, ")
            strSQL.AppendLine(" SH.HENK_JOKEN, ")
            strSQL.AppendLine(" SH.KIKAN, ")
            strSQL.AppendLine(" SH.TIKU_CD, ")
            strSQL.AppendLine(" SH.DEN_NO, ")
            strSQL.AppendLine(" SH.SIHSK_CD, ")
            strSQL.AppendLine(" SH.SIRSK_CD, ")
            strSQL.AppendLine(" SH.GOTANTOU, ")
            strSQL.AppendLine(" SH.GENKAKE_FL, ")
            strSQL.AppendLine(" SH.TAX_PROC_FL, ")
            strSQL.AppendLine(" SH.JDATA_NO, ")
            strSQL.AppendLine(" SH.JYU_NO, ")
            strSQL.AppendLine(" SH.HDATA_NO, ")
            strSQL.AppendLine(" SH.HTU_NO, ")
            strSQL.AppendLine(" SH.TAN_CD, ")
            strSQL.AppendLine(" SH.BUKA_CD, ")
            strSQL.AppendLine(" SH.JIGYOU_CD, ")
            strSQL.AppendLine(" SH.KENMEI, ")
            strSQL.AppendLine(" SH.CHOKUSO_CD, ")
            strSQL.AppendLine(" SH.CHOKUSO_NM1, ")
            strSQL.AppendLine(" SH.CHOKUSO_NM2, ")
            strSQL.AppendLine(" SH.POST_NO, ")
            strSQL.AppendLine(" SH.ADR1, ")
            strSQL.AppendLine(" SH.ADR2, ")
            strSQL.AppendLine(" SH.TELNO, ")
            strSQL.AppendLine(" SH.SIME_YMD, ")
            strSQL.AppendLine(" SH.KEIJO_FL, ")
            strSQL.AppendLine(" SH.TEKI_CD, ")
            strSQL.AppendLine(" SH.TEKI_NM1, ")
            strSQL.AppendLine(" SH.TEKI_NM2, ")
            strSQL.AppendLine(" SH.MEMO, ")
            strSQL.AppendLine(" SH.TORIHIKI_HOU, ")
            strSQL.AppendLine(" SH.FILE_PATH, ")
            strSQL.AppendLine(" SH.CHECK_FL, ")
            strSQL.AppendLine(" SH.DEN_FL, ")
            ' TENSO_FL is changed only when the log entry is a deletion and the FK01 setting
            ' gunyAKAKUROTENKI_KBN is Ari. In every other case the header's value is copied as it
            ' is.
            If PI_LogKbn = FKDef.genmLogKbn.Delete Then
                If FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                    strSQL.AppendLine(" (CASE SH.TENSO_FL ")
                    ' Enum values are written into the SQL as numbers. A header whose TENSO_FL
                    ' equals Sumi is logged with the Henko value, and any other value passes
                    ' through unchanged.
                    strSQL.AppendLine("   WHEN " & FKDef.genmTensoFl.Sumi & " THEN " & FKDef.genmTensoFl.Henko & " ")
                    strSQL.AppendLine("   ELSE SH.TENSO_FL ")
                    strSQL.AppendLine("  END) AS TENSO_FL, ")
                Else
                    strSQL.AppendLine(" SH.TENSO_FL, ")
                End If
            Else
                strSQL.AppendLine(" SH.TENSO_FL, ")
            End If
            strSQL.AppendLine(" SH.SIH_FL, ")
            strSQL.AppendLine(" SH.IMPORT_FL, ")
            ' LOG_FL receives the history kind. Concatenating the enum yields its numeric value,
            ' which is written as a quoted literal.
            strSQL.AppendLine(" '" & PI_LogKbn & "', ")
            strSQL.AppendLine(" SH.TOTAL_KIN, ")
            strSQL.AppendLine(" SH.LINE_CNT, ")
            strSQL.AppendLine(" 'C22', ")
            strSQL.AppendLine(" '" & EscapeSqlLiteral(FK01.gstrTanmatuName) & "', ")
            ' TRK_YMD keeps the header's original registration date, while MNT_YMD and CHG_YMD on
            ' the next lines record the time of this log entry.
            strSQL.AppendLine(" SH.TRK_YMD, ")
            strSQL.AppendLine(" '" & EscapeSqlLiteral(PI_MntYmd) & "', ")
            strSQL.AppendLine(" '" & EscapeSqlLiteral(PI_MntYmd) & "', ")
            ' For a deletion, the input person is taken from the global FK01.gstrInpMan. For
            ' additions and changes it is copied from the header.
            If PI_LogKbn = FKDef.genmLogKbn.Delete Then
                strSQL.AppendLine(" '" & EscapeSqlLiteral(FK01.gstrInpMan) & "', ")
            Else
                strSQL.AppendLine(" SH.INPMAN, ")
            End If
            ' CNTER is copied from the header, so the log row records the header's counter at the
            ' time of logging.
            strSQL.AppendLine(" SH.CNTER ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D31_SIR_HD AS SH ")
            strSQL.AppendLine("WHERE ")
            ' The copy is limited to one data number within one company. The number of rows copied
            ' is not checked, so a missing header is not reported here as an error.
            strSQL.AppendLine(" SH.DATA_NO = " & PI_DataNo & " AND ")
            strSQL.AppendLine(" SH.KAISYA_CD = '" & EscapeSqlLiteral(PI_KaisyaCd) & "' ")

            '/ SQL実行 /
            Com01Err = m_Com01.RunSql(strSQL.ToString)

            '/ 実行結果の判別 /
            Select Case Com01Err
                ' The error messages identify the log entry by data number and PI_MntYmd, not by
                ' sequence number as the body methods do.
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & Chr(13) & Chr(10) & _
                                "(仕入履歴データヘッダ" & ChrW(12288) & "データNo[" & PI_DataNo & "]" & ChrW(12288) & "更新日時[" & PI_MntYmd & "])"
                    Exit Function
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" & Chr(13) & Chr(10) & _
                                "(仕入履歴データヘッダ" & ChrW(12288) & "データNo[" & PI_DataNo & "]" & ChrW(12288) & "更新日時[" & PI_MntYmd & "])"
                    Exit Function
                ' Only this branch returns 0. All other codes keep -255 after setting their
                ' message.
                Case Com01Def.Com01Err.Ok
                    Insert_DR31_SIR_HD_LOG = 0
                    Exit Function
                Case Else
                    PO_ErrMsg = "仕入履歴データヘッダの追加に失敗しました。" & Chr(13) & Chr(10) & _
                                "(仕入履歴データヘッダ" & ChrW(12288) & "データNo[" & PI_DataNo & "]" & ChrW(12288) & "更新日時[" & PI_MntYmd & "])"
                    Exit Function
            End Select

        Catch ex As Exception
            Dim ST As New System.Diagnostics.StackTrace
            Dim SF As System.Diagnostics.StackFrame = ST.GetFrame(0)
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & SF.GetMethod.ReflectedType.ToString & Chr(13) & Chr(10) & SF.GetMethod.Name
        End Try

    End Function
#End Region


End Class
