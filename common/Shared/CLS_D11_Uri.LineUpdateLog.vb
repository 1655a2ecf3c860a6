' Updates and deletes sales body lines in D12_URI_BD, and copies a sales header row from
' D11_URI_HD into the DR11_URI_HD_LOG history table. Each public method follows the same pattern.
' It sets the return value to -255, clears PO_ErrMsg, builds SQL text by concatenation with text
' values passed through QuoteSqlText, hands it to m_Com01.RunSql, and turns the status it returns
' into a Japanese message. Only a run that reaches the end of the Try returns 0; every early Exit
' Function or caught exception leaves -255. Besides their parameters, the methods read the shared
' values gstrTanmatuName, gstrInpMan and gunyAKAKUROTENKI_KBN as they stand at call time.
Option Strict Off
Option Explicit On

Imports System.Text

Partial Public Class CLS_D11_Uri

    'SQL文字列リテラル内の引用符を二重化
    Private Shared Function QuoteSqlText(ByVal PI_Value As String) As String
        ' Nothing maps to an empty string, so a missing field becomes '' in the SQL instead of
        ' making Replace throw.
        If PI_Value Is Nothing Then
            Return ""
        End If
        ' Each single quote is doubled so the value stays inside the surrounding literal; for
        ' example O'Brien becomes O''Brien, and a value with no quotes comes back unchanged.
        ' Callers still write the enclosing quotes themselves.
        Return PI_Value.Replace("'", "''")
    End Function

    '売上データボディ更新
    Public Function Update_D12_URI_BD(ByVal PI_KaisyaCd As String,
                                      ByVal PI_DataNo As Integer,
                                      ByRef PI_HdStruct As CLS_D11_Uri.gtypUriHd,
                                      ByRef PI_BdStruct As CLS_D11_Uri.gtypUriBd,
                                      ByVal PI_MntYmd As String,
                                      ByRef PO_ErrMsg As String) As Integer
        ' RunSql fills this with the affected-row count; it is checked only on the OK status, to
        ' detect that no row matched the key.
        Dim wRECNT As Integer
        'リターン値初期化
        Update_D12_URI_BD = -255
        ' Holds the UPDATE text. Each SET item is appended as its own line ending in a comma
        ' except the last, so a new column must go before CNTER to keep the list valid.
        Dim SbSqlUPDATE As New StringBuilder()

        ' Any exception, including one raised while building the SQL, is caught below, leaving the
        ' return value at -255 with the exception text in PO_ErrMsg.
        Try
            'エラーメッセージ初期化
            PO_ErrMsg = ""

            'バッファSQL文作成
            SbSqlUPDATE.Length = 0
            ' Numeric fields are written bare and text fields inside quotes after QuoteSqlText;
            ' the quoting used for each column has to suit its column type or the statement fails
            ' inside RunSql.
            SbSqlUPDATE.AppendLine("UPDATE D12_URI_BD SET ")
            ' LINE_NO is in the SET list, not the WHERE clause, so a new LINE_NO value is written
            ' onto the row found by the key below.
            SbSqlUPDATE.AppendLine(" LINE_NO = " & PI_BdStruct.LINE_NO & ", ")                                    '行NO
            SbSqlUPDATE.AppendLine(" DENKU_CD = '" & QuoteSqlText(PI_BdStruct.DENKU_CD) & "', ")                  '伝区区分
            SbSqlUPDATE.AppendLine(" JDATA_NO = " & PI_BdStruct.JDATA_NO & ", ")                                  '受注ボディデータNO
            ' The order number is trimmed, then right-aligned to nine characters, e.g. "123 "
            ' becomes six spaces followed by 123; longer values are not cut. A Nothing JYU_NO
            ' makes Trim throw, which ends in the Catch with -255.
            SbSqlUPDATE.AppendLine(" JYU_NO = '" & QuoteSqlText(PI_BdStruct.JYU_NO.Trim().PadLeft(9)) & "', ")    '受注No
            SbSqlUPDATE.AppendLine(" JMEI_SEQ = " & PI_BdStruct.JMEI_SEQ & ", ")                                  '受注明細SEQ
            SbSqlUPDATE.AppendLine(" SOUKO_CD = '" & QuoteSqlText(PI_BdStruct.SOUKO_CD) & "', ")                  '倉庫コード
            SbSqlUPDATE.AppendLine(" HIN_CD = '" & QuoteSqlText(PI_BdStruct.HIN_CD) & "', ")                      '品種コード
            ' The N prefix marks a Unicode string literal; it is used for the name, spec, unit,
            ' period and remark columns, while code columns use plain literals.
            SbSqlUPDATE.AppendLine(" HIN_NM1 = N'" & QuoteSqlText(PI_BdStruct.HIN_NM1) & "', ")                   '品名1
            SbSqlUPDATE.AppendLine(" KIKAKU = N'" & QuoteSqlText(PI_BdStruct.KIKAKU) & "', ")                     '規格
            SbSqlUPDATE.AppendLine(" HIN_SYU_CD = '" & QuoteSqlText(PI_BdStruct.HIN_SYU_CD) & "', ")              '品種区分
            ' Flag and sequence fields are inserted unquoted, so they must hold numbers for the
            ' statement to parse.
            SbSqlUPDATE.AppendLine(" KOUSEIHIN_FL = " & PI_BdStruct.KOUSEIHIN_FL & ", ")                          '構成品フラグ
            SbSqlUPDATE.AppendLine(" SET_MEI_SEQ = " & PI_BdStruct.SET_MEI_SEQ & ", ")                            'セット明細SEQ
            SbSqlUPDATE.AppendLine(" KOUSEI_SUR = " & PI_BdStruct.KOUSEI_SUR & ", ")                              '構成数量
            SbSqlUPDATE.AppendLine(" SET_OYAKO_FL = " & PI_BdStruct.SET_OYAKO_FL & ", ")                          'セット親子フラグ
            SbSqlUPDATE.AppendLine(" KAZEI_CD = '" & QuoteSqlText(PI_BdStruct.KAZEI_CD) & "', ")                  '課税区分
            SbSqlUPDATE.AppendLine(" ZEIRIT = " & PI_BdStruct.ZEIRIT & ", ")                                      '税率
            ' Quantity, unit price, amount and tax values are written exactly as given; nothing
            ' here derives KIN from SUR and TANKA or recomputes tax, so the caller must pass
            ' consistent figures.
            SbSqlUPDATE.AppendLine(" SUR = " & PI_BdStruct.SUR & ", ")                                            '数量
            SbSqlUPDATE.AppendLine(" TANI_NM = N'" & QuoteSqlText(PI_BdStruct.TANI_NM) & "', ")                   '単位名称
            SbSqlUPDATE.AppendLine(" TANKA = " & PI_BdStruct.TANKA & ", ")                                        '単価
            SbSqlUPDATE.AppendLine(" KIN = " & PI_BdStruct.KIN & ", ")                                            '金額
            SbSqlUPDATE.AppendLine(" ZEIOFF = " & PI_BdStruct.ZEIOFF & ", ")                                      '税抜金額
            SbSqlUPDATE.AppendLine(" ZEI = " & PI_BdStruct.ZEI & ", ")                                            '消費税
            SbSqlUPDATE.AppendLine(" IKKATUZEI = " & PI_BdStruct.IKKATUZEI & ", ")                                '一括税額
            SbSqlUPDATE.AppendLine(" GENTANKA = " & PI_BdStruct.GENTANKA & ", ")                                  '原単価
            SbSqlUPDATE.AppendLine(" GENKA = " & PI_BdStruct.GENKA & ", ")                                        '原価
            SbSqlUPDATE.AppendLine(" GEN_ZEIOFF = " & PI_BdStruct.GEN_ZEIOFF & ", ")                              '原価税抜金額
            SbSqlUPDATE.AppendLine(" GEN_ZEI = " & PI_BdStruct.GEN_ZEI & ", ")                                    '原価消費税額
            '品種分類が一括レンタルの場合
            If PI_BdStruct.HIN_SYU_BNR = genmHinSyuBnr.Rent_Ikkatu Then
                ' For lump-sum rental lines the line period comes from the header struct's
                ' START_YMD and END_YMD rather than from the body, so PI_HdStruct must be filled
                ' for those lines.
                SbSqlUPDATE.AppendLine(" MEI_START_YMD = '" & QuoteSqlText(PI_HdStruct.START_YMD) & "', ")          '明細開始日
                SbSqlUPDATE.AppendLine(" MEI_END_YMD = '" & QuoteSqlText(PI_HdStruct.END_YMD) & "', ")              '明細終了日
            Else
                ' Every other item category gets empty strings, which clears any line dates stored
                ' by an earlier update.
                SbSqlUPDATE.AppendLine(" MEI_START_YMD = '', ")                                                     '明細開始日
                SbSqlUPDATE.AppendLine(" MEI_END_YMD = '', ")                                                       '明細終了日
            End If
            ' KIKAN is taken from the body struct regardless of the rental branch above.
            SbSqlUPDATE.AppendLine(" KIKAN = N'" & QuoteSqlText(PI_BdStruct.KIKAN) & "', ")                       '期間
            SbSqlUPDATE.AppendLine(" BIKOU = N'" & QuoteSqlText(PI_BdStruct.BIKOU) & "', ")                       '備考
            SbSqlUPDATE.AppendLine(" BIKOU2 = N'" & QuoteSqlText(PI_BdStruct.BIKOU2) & "', ")                     '備考2
            SbSqlUPDATE.AppendLine(" SIRSK_CD = '" & QuoteSqlText(PI_BdStruct.SIRSK_CD) & "', ")                  '仕入先コード
            SbSqlUPDATE.AppendLine(" SIR_DATA_NO = " & PI_BdStruct.SIR_DATA_NO & ", ")                            '仕入データNo
            SbSqlUPDATE.AppendLine(" CHECK_MK = " & PI_BdStruct.CHECK_MK & ", ")                                  'チェックマーク
            SbSqlUPDATE.AppendLine(" MEI_SYUKKA_KENPIN_FL = " & PI_BdStruct.MEI_SYUKKA_KENPIN_FL & ", ")          '出荷検品FLG
            ' The program id is a fixed literal; Insert_DR11_URI_HD_LOG writes the same literal
            ' into its log rows.
            SbSqlUPDATE.AppendLine(" MNT_PG_ID = 'C22', ")                                                        '最終更新PGID
            ' The PC name comes from gstrTanmatuName at call time, not from a parameter.
            SbSqlUPDATE.AppendLine(" MNT_PC_NM = '" & QuoteSqlText(gstrTanmatuName) & "', ")                      '最終更新PCNM
            ' Both the maintenance date and the change timestamp take PI_MntYmd verbatim, in
            ' whatever format the caller passes.
            SbSqlUPDATE.AppendLine(" MNT_YMD = '" & QuoteSqlText(PI_MntYmd) & "', ")                              '最終更新年月日
            SbSqlUPDATE.AppendLine(" CHG_YMD = '" & QuoteSqlText(PI_MntYmd) & "', ")                              '変更日時
            ' The processor comes from the body struct, whereas the delete log in
            ' Insert_DR11_URI_HD_LOG uses gstrInpMan instead.
            SbSqlUPDATE.AppendLine(" INPMAN = '" & QuoteSqlText(PI_BdStruct.INPMAN) & "', ")                      '処理者
            ' CNTER goes up by one on every update that matches; as the last SET item it carries
            ' no trailing comma. The WHERE clause does not compare it.
            SbSqlUPDATE.AppendLine(" CNTER = (CNTER + 1) ")                                                       'カウンタ
            SbSqlUPDATE.AppendLine("WHERE ")
            '売上ボディテーブルKEY
            SbSqlUPDATE.AppendLine(" DATA_NO = " & PI_DataNo & " AND ")                                           'データNo
            ' Rows are located by data number, line sequence and company code together.
            SbSqlUPDATE.AppendLine(" MEI_SEQ = " & PI_BdStruct.MEI_SEQ & " AND ")                                 '明細SEQ
            ' The company condition closes the WHERE clause, so the conditions before it end with
            ' AND.
            SbSqlUPDATE.AppendLine(" KAISYA_CD = '" & QuoteSqlText(PI_KaisyaCd) & "' ")                           '会社コード

            'SQL実行
            Select Case m_Com01.RunSql(SbSqlUPDATE.ToString(), wRECNT)
                ' A lock conflict reports the data number and line sequence and returns -255.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" _
                                & vbCrLf & "(売上データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    ' Exit Function skips the assignment of 0 below, so the caller sees -255.
                    Exit Function
                Case Com01Def.Com01Err.OK
                    ' An OK status with zero affected rows means no row had this key and is
                    ' treated as failure; one or more rows counts as success.
                    If wRECNT = 0 Then
                        PO_ErrMsg = "更新データがありませんでした。" _
                                    & vbCrLf & "(売上データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                        Exit Function
                    End If
                ' Any other status, such as a key error, gets a generic failure message, and the
                ' return value stays -255.
                Case Else
                    ' それ以外はエラーメッセージを設定して終了
                    PO_ErrMsg = "売上データボディの更新に失敗しました。" _
                                & vbCrLf & "(売上データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Function
            End Select

            'リターン値設定
            Update_D12_URI_BD = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message ends with this
            ' class's type name and this method's name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod().ReflectedType.ToString & vbCrLf &
                        sf.GetMethod().Name
        End Try

    End Function

    '売上データボディ削除
    Public Function Delete_D12_URI_BD(ByVal PI_KaisyaCd As String,
                                      ByVal PI_DataNo As Integer,
                                      ByRef PO_ErrMsg As String,
                                      Optional ByVal PI_MeiSeq As Integer = -1) As Integer
        ' RunSql fills this count, but it is never examined, so deleting zero rows still returns
        ' 0.
        Dim wRECNT As Integer

        '戻り値初期化
        Delete_D12_URI_BD = -255

        Try

            '====================================
            'ローカル変数の初期化
            '====================================
            'エラーメッセージ初期化
            PO_ErrMsg = ""

            ' The DELETE is built by plain string concatenation; the spaces at the edges of each
            ' piece keep keywords and conditions apart.
            Dim wSql As String = ""

            'SQL文作成
            wSql = ""
            wSql = wSql & "DELETE FROM D12_URI_BD "               'テーブル名
            wSql = wSql & "WHERE "

            'WHERE句
            wSql = wSql & " DATA_NO = " & PI_DataNo & " AND "                       'データNO

            ' -1 is the default and means every line of this data number; any other value,
            ' including 0, limits deletion to that one line. Example: PI_DataNo 100 with PI_MeiSeq
            ' 3 removes only DATA_NO 100, MEI_SEQ 3 for the company, while omitting PI_MeiSeq
            ' removes all rows with DATA_NO 100.
            If PI_MeiSeq <> -1 Then
                wSql = wSql & " MEI_SEQ = " & PI_MeiSeq & " AND "                   '明細SEQ
            End If

            ' The company code always ends the WHERE clause, whichever optional condition came
            ' before it.
            wSql = wSql & " KAISYA_CD = '" & QuoteSqlText(PI_KaisyaCd) & "' "       '会社コード

            'SQL文の実行
            Select Case m_Com01.RunSql(wSql, wRECNT)
                ' Success needs no row count, so a data number with no lines is not reported as an
                ' error.
                Case Com01Def.Com01Err.OK
                    '処理なし
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。"
                    ' The message names the line sequence when one was given, or 全て when the whole
                    ' data number was targeted.
                    If PI_MeiSeq <> -1 Then
                        PO_ErrMsg = PO_ErrMsg _
                                    & vbCrLf & "(売上データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_MeiSeq & "])"
                    Else
                        PO_ErrMsg = PO_ErrMsg _
                                    & vbCrLf & "(売上データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て])"
                    End If

                    Exit Function
                ' There is no separate primary-key branch here, so every status other than OK and
                ' LockErr lands in this generic failure message.
                Case Else
                    ' それ以外はエラーメッセージを設定して終了
                    PO_ErrMsg = "売上データボディの更新に失敗しました。"
                    If PI_MeiSeq <> -1 Then
                        PO_ErrMsg = PO_ErrMsg _
                                    & vbCrLf & "(売上データボディ　データNo[" & PI_DataNo & "]　明細SEQ[" & PI_MeiSeq & "])"
                    Else
                        PO_ErrMsg = PO_ErrMsg _
                                    & vbCrLf & "(売上データボディ　データNo[" & PI_DataNo & "]　明細SEQ[全て])"
                    End If

                    Exit Function
            End Select

            'リターン値設定
            Delete_D12_URI_BD = 0

        Catch ex As Exception
            ' Reports the exception with this method's type and name in the same way as
            ' Update_D12_URI_BD; the return value stays -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod().ReflectedType.ToString & vbCrLf &
                        sf.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' Copies the sales header row for PI_DataNo and PI_KaisyaCd from D11_URI_HD into
    ''' DR11_URI_HD_LOG with a single INSERT ... SELECT. It tags the copy with PI_LogKbn and
    ''' overrides the maintenance fields. It returns 0 on success, or -255 with PO_ErrMsg set.
    ''' </summary>
    Public Function Insert_DR11_URI_HD_LOG(ByVal PI_KaisyaCd As String,
                                           ByVal PI_DataNo As Integer,
                                           ByVal PI_LogKbn As genmLogKbn,
                                           ByVal PI_MntYmd As String,
                                           ByRef PO_ErrMsg As String) As Integer
        ' This count is not examined after RunSql, so if no header matches, nothing is logged and
        ' the method still returns 0.
        Dim wRECNT As Integer
        'リターン値初期化
        Insert_DR11_URI_HD_LOG = -255
        ' The whole statement runs as one round trip; no header values are read into .NET first.
        Dim SbSql As New StringBuilder()

        Try
            'エラーメッセージ初期化
            PO_ErrMsg = ""

            SbSql.Length = 0
            ' The insert column list and the SELECT list below match by position. Both must keep
            ' the same count and order, and a column added to one must be added to the other at
            ' the same place.
            SbSql.AppendLine("INSERT INTO DR11_URI_HD_LOG (")
            SbSql.AppendLine(" KAISYA_CD, ")                                                                                         '会社コード
            SbSql.AppendLine(" DATA_NO, ")                                                                                           'データNo
            SbSql.AppendLine(" SETL_YMD, ")                                                                                          '締処理年月日
            SbSql.AppendLine(" MON_SIMYMD, ")                                                                                        '月締日
            SbSql.AppendLine(" DEN_YMD, ")                                                                                           '伝票年月日
            SbSql.AppendLine(" SIYO_NITTEI, ")                                                                                       '使用日程
            SbSql.AppendLine(" START_YMD, ")                                                                                         '開始年月日
            SbSql.AppendLine(" KIKAN_END_YMD, ")                                                                                     '期間終了年月日
            SbSql.AppendLine(" HAIT_YMD, ")                                                                                          '配送年月日
            SbSql.AppendLine(" HAIT_TIME, ")                                                                                         '配送時間
            SbSql.AppendLine(" HAIT_KBN, ")                                                                                          '配送区分
            SbSql.AppendLine(" HAIT_JOKEN, ")                                                                                        '配送条件
            SbSql.AppendLine(" END_YMD, ")                                                                                           '終了年月日
            SbSql.AppendLine(" HENK_TIME, ")                                                                                         '返却時間
            SbSql.AppendLine(" HENK_KBN, ")                                                                                          '返却区分
            SbSql.AppendLine(" HENK_JOKEN, ")                                                                                        '返却条件
            SbSql.AppendLine(" KIKAN, ")                                                                                             '期間
            SbSql.AppendLine(" TIKU_CD, ")                                                                                           '地区コード
            SbSql.AppendLine(" DEN_NO, ")                                                                                            '伝票番号
            SbSql.AppendLine(" SEQSK_CD, ")                                                                                          '請求先コード
            SbSql.AppendLine(" TOKSK_CD, ")                                                                                          '得意先コード
            SbSql.AppendLine(" TOKSK_NM1, ")                                                                                         '得意先名1
            SbSql.AppendLine(" TOKSK_NM2, ")                                                                                         '得意先名2
            SbSql.AppendLine(" UNSOU_CD, ")                                                                                          '運送便コード
            SbSql.AppendLine(" SOUFU_CD, ")                                                                                          '宛先コード
            SbSql.AppendLine(" KOSUU, ")                                                                                             '個数
            SbSql.AppendLine(" MAISUU, ")                                                                                            '枚数
            SbSql.AppendLine(" GOTANTOU, ")
            SbSql.AppendLine(" SIME_TYPE, ")
            SbSql.AppendLine(" GENKAKE_FL, ")                                                                                        '限掛フラグ
            SbSql.AppendLine(" TAX_PROC_FL, ")                                                                                       '消費税処理フラグ
            SbSql.AppendLine(" JDATA_NO, ")                                                                                          '受注データNo
            SbSql.AppendLine(" JYU_NO, ")                                                                                            '受注No
            SbSql.AppendLine(" TOKSK_TNO, ")                                                                                         '得意先担当者
            SbSql.AppendLine(" TAN_CD, ")                                                                                            '担当者コード
            SbSql.AppendLine(" BUKA_CD, ")                                                                                           '部課コード
            SbSql.AppendLine(" JIGYOU_CD, ")                                                                                         '事業所コード
            SbSql.AppendLine(" KENMEI, ")                                                                                            '件名
            SbSql.AppendLine(" NOUNYU_CD, ")                                                                                         '納入先コード
            SbSql.AppendLine(" NOUNYU_NM1, ")                                                                                        '納入先名1
            SbSql.AppendLine(" NOUNYU_NM2, ")                                                                                        '納入先名2
            SbSql.AppendLine(" POST_NO, ")                                                                                           '郵便番号
            SbSql.AppendLine(" ADR1, ")                                                                                              '住所1
            SbSql.AppendLine(" ADR2, ")                                                                                              '住所2
            SbSql.AppendLine(" TELNO, ")                                                                                             '電話番号
            SbSql.AppendLine(" SIME_YMD, ")                                                                                          '締年月日
            SbSql.AppendLine(" KAISYU_YMD, ")                                                                                        '回収年月日
            SbSql.AppendLine(" KEIJO_FL, ")                                                                                          '計上フラグ
            SbSql.AppendLine(" TEKI_CD, ")                                                                                           '摘要コード
            SbSql.AppendLine(" TEKI_NM1, ")                                                                                          '摘要名1
            SbSql.AppendLine(" TEKI_NM2, ")                                                                                          '摘要名2
            SbSql.AppendLine(" MEMO, ")                                                                                              'メモ
            SbSql.AppendLine(" TORIHIKI_HOU, ")                                                                                      '取引方法
            SbSql.AppendLine(" SIHARAI_CD, ")                                                                                        '支払方法コード
            SbSql.AppendLine(" MOKUTEKI_CD, ")                                                                                       '目的コード
            SbSql.AppendLine(" CHECK_FL, ")                                                                                          'チェックフラグ
            SbSql.AppendLine(" DEN_FL, ")                                                                                            '伝票発行フラグ
            SbSql.AppendLine(" OKURI_FL, ")                                                                                          '送り状発行フラグ
            SbSql.AppendLine(" RABEL_FL, ")                                                                                          'ラベル発行フラグ
            SbSql.AppendLine(" BATCH_JYU_RELAY_FL, ")                                                                                'バッチ受注連携フラグ
            SbSql.AppendLine(" TENSO_FL, ")                                                                                          '転送フラグ
            SbSql.AppendLine(" SEIQ_FL, ")                                                                                           '請求フラグ
            SbSql.AppendLine(" SYUKKA_KENPIN_FL, ")                                                                                  '出荷検品フラグ
            ' LOG_FL is filled from PI_LogKbn rather than from the header row.
            SbSql.AppendLine(" LOG_FL, ")                                                                                            'LOG区分
            SbSql.AppendLine(" TOTAL_KIN, ")                                                                                         '合計金額
            SbSql.AppendLine(" LINE_CNT, ")                                                                                          '行数
            SbSql.AppendLine(" MNT_PG_ID, ")                                                                                         '最終更新PGID
            SbSql.AppendLine(" MNT_PC_NM, ")                                                                                         '最終更新PCNM
            SbSql.AppendLine(" IMPORT_FL, ")                                                                                         '取込フラグ
            SbSql.AppendLine(" TRK_YMD, ")                                                                                           '登録年月日
            SbSql.AppendLine(" MNT_YMD, ")                                                                                           '更新年月日
            SbSql.AppendLine(" CHG_YMD, ")                                                                                           '変更日時
            SbSql.AppendLine(" INPMAN, ")                                                                                            '処理者
            SbSql.AppendLine(" CNTER ")                                                                                              'カウンタ
            SbSql.AppendLine(") ")

            ' Most values are copied straight from the header. LOG_FL, MNT_PG_ID, MNT_PC_NM,
            ' MNT_YMD and CHG_YMD are replaced, and TENSO_FL and INPMAN are replaced in the delete
            ' cases handled below.
            SbSql.AppendLine("SELECT ")
            SbSql.AppendLine(" UH.KAISYA_CD, ")                                                                                      '会社コード
            SbSql.AppendLine(" UH.DATA_NO, ")                                                                                        'データNo
            SbSql.AppendLine(" UH.SETL_YMD, ")                                                                                       '締処理年月日
            SbSql.AppendLine(" UH.MON_SIMYMD, ")                                                                                     '月締日
            SbSql.AppendLine(" UH.DEN_YMD, ")                                                                                        '伝票年月日
            SbSql.AppendLine(" UH.SIYO_NITTEI, ")                                                                                    '使用日程
            SbSql.AppendLine(" UH.START_YMD, ")                                                                                      '開始年月日
            SbSql.AppendLine(" UH.KIKAN_END_YMD, ")                                                                                  '期間終了年月日
            SbSql.AppendLine(" UH.HAIT_YMD, ")                                                                                       '配送年月日
            SbSql.AppendLine(" UH.HAIT_TIME, ")                                                                                      '配送時間
            SbSql.AppendLine(" UH.HAIT_KBN, ")                                                                                       '配送区分
            SbSql.AppendLine(" UH.HAIT_JOKEN, ")                                                                                     '配送条件
            SbSql.AppendLine(" UH.END_YMD, ")                                                                                        '終了年月日
            SbSql.AppendLine(" UH.HENK_TIME, ")                                                                                      '返却時間
            SbSql.AppendLine(" UH.HENK_KBN, ")                                                                                       '返却区分
            SbSql.AppendLine(" UH.HENK_JOKEN, ")                                                                                     '返却条件
            SbSql.AppendLine(" UH.KIKAN, ")                                                                                          '期間
            SbSql.AppendLine(" UH.TIKU_CD, ")                                                                                        '地区コード
            SbSql.AppendLine(" UH.DEN_NO, ")                                                                                         '伝票番号
            SbSql.AppendLine(" UH.SEQSK_CD, ")                                                                                       '請求先コード
            SbSql.AppendLine(" UH.TOKSK_CD, ")                                                                                       '得意先コード
            SbSql.AppendLine(" UH.TOKSK_NM1, ")                                                                                      '得意先名1
            SbSql.AppendLine(" UH.TOKSK_NM2, ")                                                                                      '得意先名2
            SbSql.AppendLine(" UH.UNSOU_CD, ")                                                                                       '運送便コード
            SbSql.AppendLine(" UH.SOUFU_CD, ")                                                                                       '宛先コード
            SbSql.AppendLine(" UH.KOSUU, ")                                                                                          '個数
            SbSql.AppendLine(" UH.MAISUU, ")                                                                                         '枚数
            SbSql.AppendLine(" UH.GOTANTOU, ")
            SbSql.AppendLine(" UH.SIME_TYPE, ")
            SbSql.AppendLine(" UH.GENKAKE_FL, ")                                                                                     '限掛フラグ
            SbSql.AppendLine(" UH.TAX_PROC_FL, ")                                                                                    '消費税処理フラグ
            SbSql.AppendLine(" UH.JDATA_NO, ")                                                                                       '受注データNo
            SbSql.AppendLine(" UH.JYU_NO, ")                                                                                         '受注No
            SbSql.AppendLine(" UH.TOKSK_TNO, ")                                                                                      '得意先担当者
            SbSql.AppendLine(" UH.TAN_CD, ")                                                                                         '担当者コード
            SbSql.AppendLine(" UH.BUKA_CD, ")                                                                                        '部課コード
            SbSql.AppendLine(" UH.JIGYOU_CD, ")                                                                                      '事業所コード
            SbSql.AppendLine(" UH.KENMEI, ")                                                                                         '件名
            SbSql.AppendLine(" UH.NOUNYU_CD, ")                                                                                      '納入先コード
            SbSql.AppendLine(" UH.NOUNYU_NM1, ")                                                                                     '納入先名1
            SbSql.AppendLine(" UH.NOUNYU_NM2, ")                                                                                     '納入先名2
            SbSql.AppendLine(" UH.POST_NO, ")                                                                                        '郵便番号
            SbSql.AppendLine(" UH.ADR1, ")                                                                                           '住所1
            SbSql.AppendLine(" UH.ADR2, ")                                                                                           '住所2
            SbSql.AppendLine(" UH.TELNO, ")                                                                                          '電話番号
            SbSql.AppendLine(" UH.SIME_YMD, ")                                                                                       '締年月日
            SbSql.AppendLine(" UH.KAISYU_YMD, ")                                                                                     '回収年月日
            SbSql.AppendLine(" UH.KEIJO_FL, ")                                                                                       '計上フラグ
            SbSql.AppendLine(" UH.TEKI_CD, ")                                                                                        '摘要コード
            SbSql.AppendLine(" UH.TEKI_NM1, ")                                                                                       '摘要名1
            SbSql.AppendLine(" UH.TEKI_NM2, ")                                                                                       '摘要名2
            SbSql.AppendLine(" UH.MEMO, ")                                                                                           'メモ
            SbSql.AppendLine(" UH.TORIHIKI_HOU, ")                                                                                   '取引方法
            SbSql.AppendLine(" UH.SIHARAI_CD, ")                                                                                     '支払方法コード
            SbSql.AppendLine(" UH.MOKUTEKI_CD, ")                                                                                    '目的コード
            SbSql.AppendLine(" UH.CHECK_FL, ")                                                                                       'チェックフラグ
            SbSql.AppendLine(" UH.DEN_FL, ")                                                                                         '伝票発行フラグ
            SbSql.AppendLine(" UH.OKURI_FL, ")                                                                                       '送り状発行フラグ
            SbSql.AppendLine(" UH.RABEL_FL, ")                                                                                       'ラベル発行フラグ
            SbSql.AppendLine(" UH.BATCH_JYU_RELAY_FL, ")                                                                             'バッチ受注連携フラグ
            '削除処理の場合、赤黒転記あり設定の場合、１→２に変更し登録
            If PI_LogKbn = genmLogKbn.Delete Then
                ' The CASE is emitted only when the log kind is Delete and gunyAKAKUROTENKI_KBN is
                ' Ari; in every other combination TENSO_FL is copied unchanged.
                If gunyAKAKUROTENKI_KBN = genmAkakuroTenkiKbn.Ari Then
                    SbSql.AppendLine(" (CASE UH.TENSO_FL ")
                    ' Enum members are concatenated as their numeric values, so a header whose
                    ' TENSO_FL equals Sumi is logged as Henko and any other value passes through.
                    ' Position, not the alias, maps this expression to TENSO_FL.
                    SbSql.AppendLine("   WHEN " & genmTensoFl.Sumi & " THEN " & genmTensoFl.Henko & " ")
                    SbSql.AppendLine("   ELSE UH.TENSO_FL ")
                    SbSql.AppendLine("  END) AS TENSO_FL, ")
                Else
                    SbSql.AppendLine(" UH.TENSO_FL, ")                                                                               '転送フラグ
                End If
            Else
                SbSql.AppendLine(" UH.TENSO_FL, ")                                                                                   '転送フラグ
            End If
            SbSql.AppendLine(" UH.SEIQ_FL, ")                                                                                        '請求フラグ
            SbSql.AppendLine(" UH.SYUKKA_KENPIN_FL, ")                                                                               '出荷検品フラグ
            ' The enum is concatenated as its number and wrapped in quotes, so LOG_FL receives
            ' that number as a text literal.
            SbSql.AppendLine(" '" & PI_LogKbn & "', ")                                                                               'LOG区分
            SbSql.AppendLine(" UH.TOTAL_KIN, ")                                                                                      '合計金額
            SbSql.AppendLine(" UH.LINE_CNT, ")                                                                                       '行数
            ' Same fixed program id as Update_D12_URI_BD, replacing the header's own value in the
            ' log.
            SbSql.AppendLine(" 'C22', ")                                                                                             '最終更新PGID
            SbSql.AppendLine(" '" & QuoteSqlText(gstrTanmatuName) & "', ")                                                           '最終更新PCNM
            SbSql.AppendLine(" UH.IMPORT_FL, ")                                                                                      '取込フラグ
            ' The registration date is kept from the header, while both maintenance dates take
            ' PI_MntYmd.
            SbSql.AppendLine(" UH.TRK_YMD, ")                                                                                        '登録年月日
            SbSql.AppendLine(" '" & QuoteSqlText(PI_MntYmd) & "', ")                                                                 '更新年月日
            SbSql.AppendLine(" '" & QuoteSqlText(PI_MntYmd) & "', ")                                                                 '変更日時
            ' For a Delete log the processor is the current gstrInpMan; for any other log kind the
            ' header's stored INPMAN is kept.
            If PI_LogKbn = genmLogKbn.Delete Then
                SbSql.AppendLine(" '" & QuoteSqlText(gstrInpMan) & "', ")                                                            '処理者
            Else
                SbSql.AppendLine(" UH.INPMAN, ")                                                                                     '処理者
            End If
            ' CNTER is copied unchanged, so the log records the header's counter as it was at
            ' logging time.
            SbSql.AppendLine(" UH.CNTER ")                                                                                           'カウンタ
            SbSql.AppendLine("FROM ")
            ' The alias UH qualifies every copied column above; renaming it means changing each of
            ' those references.
            SbSql.AppendLine(" D11_URI_HD AS UH ")
            SbSql.AppendLine("WHERE ")
            ' Only headers matching both data number and company are copied.
            SbSql.AppendLine(" UH.DATA_NO = " & PI_DataNo & " AND ")                                                                 'データNo
            SbSql.AppendLine(" UH.KAISYA_CD = '" & QuoteSqlText(PI_KaisyaCd) & "' ")                                                 '会社コード

            'SQL実行
            Select Case m_Com01.RunSql(SbSql.ToString(), wRECNT)
                ' PrKeyErr means a log row with the same primary key already exists; the message
                ' shows the data number and PI_MntYmd.
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" _
                                & vbCrLf & "(売上履歴データヘッダ　データNo[" & PI_DataNo & "]　更新日時[" & PI_MntYmd & "])"
                    Exit Function
                ' A lock conflict aborts the insert with -255.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" _
                                & vbCrLf & "(売上履歴データヘッダ　データNo[" & PI_DataNo & "]　更新日時[" & PI_MntYmd & "])"
                    Exit Function
                ' OK falls through to set 0 without looking at the row count.
                Case Com01Def.Com01Err.OK
                    'なにもしない
                Case Else
                    ' それ以外はエラーメッセージを設定して終了
                    PO_ErrMsg = "売上履歴データヘッダの追加に失敗しました。" _
                                & vbCrLf & "(売上履歴データヘッダ　データNo[" & PI_DataNo & "]　更新日時[" & PI_MntYmd & "])"
                    Exit Function
            End Select

            'リターン値設定
            Insert_DR11_URI_HD_LOG = 0

        Catch ex As Exception
            ' Same diagnostic message as the other methods, naming this method; the return value
            ' stays -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod().ReflectedType.ToString & vbCrLf &
                        sf.GetMethod().Name
        End Try

    End Function

End Class
