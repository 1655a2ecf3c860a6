' Builds and runs SQL that keeps two tables in step with sales data. R31_SOUKO_HIN gets rows from
' sales headers and bodies (D11_URI_HD, D12_URI_BD) and from sales return rows (D13_URI_HENKYAK).
' R13_KAISYU_YOTEI holds collection rows that are inserted one at a time or deleted by record
' number, billing code or close-date range. Each method builds one INSERT ... SELECT, INSERT ...
' VALUES or DELETE as text, quotes string values through ToSqlLiteralText and hands the text to
' m_Com01.RunSql. Each maps the returned Com01Err to a message in PO_ErrMsg and returns 0 only for
' Ok, otherwise -255, also when an exception is caught. The two R31 deletes find rows by the
' DEN_BNR_CD and DENKU_CD values that the two R31 inserts write, so a caller can clear one
' record's rows before rebuilding them.
Option Strict Off
Option Explicit On

Partial Public Class CLS_D11_Uri

    ''' <summary>
    ''' SQL文字列リテラル用に単一引用符を二重化する
    ''' </summary>
    Private Shared Function ToSqlLiteralText(ByVal PI_Value As String) As String
        ' Nothing becomes an empty string, so the quotes the caller wraps around the result still
        ' form a valid literal ''.
        If PI_Value Is Nothing Then Return ""
        ' Doubling each single quote keeps the value inside one SQL string literal: O'Neil becomes
        ' O''Neil, which the database reads back as O'Neil.
        Return PI_Value.Replace("'", "''")
    End Function

#Region "倉庫商品累計"

    ''' <summary>
    ''' 倉庫商品累計に売上データを追加する
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_DataNo">データNO</param>
    ''' <param name="PI_MntYmd">処理年月日</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=成功、0以外=失敗</returns>
    ''' <remarks></remarks>
    Public Function Insert_R31_SOUKO_HIN_Uri(ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer, ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        ' -255 stays the result on every path except the Ok branch of the Select Case below, so
        ' any non-Ok code or a caught exception returns -255.
        Dim Ret As Integer = -255               'リターン値
        ' 4096 is only the builder's starting capacity; it grows as the statement is appended.
        Dim wSQL As New System.Text.StringBuilder(4096)     'SQL文編集
        Dim ErrCode As Com01Def.Com01Err 'SQL文実行結果

        Try
            PO_ErrMsg = ""

            wSQL.Length = 0
            ' One INSERT ... SELECT writes one row per distinct GROUP BY combination for sales
            ' record PI_DataNo; the SELECT list must keep the same count and order as this column
            ' list.
            wSQL.AppendLine("INSERT INTO R31_SOUKO_HIN (")
            wSQL.AppendLine(" KAISYA_CD, ")             '会社コード
            wSQL.AppendLine(" SOUKO_CD, ")              '倉庫コード
            wSQL.AppendLine(" HIN_CD, ")                '品コード
            wSQL.AppendLine(" DEN_YMD, ")               '伝票年月日
            wSQL.AppendLine(" INOUT_YMD, ")             '入出庫年月日
            wSQL.AppendLine(" DEN_BNR_CD, ")            '伝票分類コード
            wSQL.AppendLine(" DATA_NO, ")               'データNO
            wSQL.AppendLine(" DENKU_CD, ")              '伝区コード
            wSQL.AppendLine(" HIN_SYU_CD, ")            '品種コード
            wSQL.AppendLine(" SUR, ")                   '数量
            wSQL.AppendLine(" ZEIOFF, ")                '金額
            wSQL.AppendLine(" MNT_PG_ID, ")             'メンテナンスＰＧＩＤ
            wSQL.AppendLine(" MNT_PC_NM, ")             'メンテナンスＰＣ名
            wSQL.AppendLine(" TRK_YMD, ")               '登録年月日
            wSQL.AppendLine(" MNT_YMD, ")               '更新年月日
            wSQL.AppendLine(" INPMAN ")                 '入力者
            wSQL.AppendLine(") ")
            wSQL.AppendLine("SELECT ")
            wSQL.AppendLine(" D11.KAISYA_CD, ")                                         '会社コード
            wSQL.AppendLine(" D12.SOUKO_CD, ")                                          '倉庫コード
            wSQL.AppendLine(" D12.HIN_CD, ")                                            '品コード
            wSQL.AppendLine(" D11.DEN_YMD, ")                                           '伝票年月日
            ' RTRIM makes a HAIT_YMD made only of spaces compare equal to '', so such a header
            ' also falls back to DEN_YMD.
            wSQL.AppendLine(" (CASE RTRIM(D11.HAIT_YMD) ")
            wSQL.AppendLine("   WHEN '' THEN D11.DEN_YMD ")
            wSQL.AppendLine("   ELSE D11.HAIT_YMD ")                                'デフォルトは伝票年月日、配達年月日入力時に配達年月日
            wSQL.AppendLine("  END) AS INOUT_YMD, ")
            ' DEN_BNR_CD is the first character of the detail's DENKU_CD; Delete_R31_SOUKO_HIN_Uri
            ' reaches these rows only when that character is '5'.
            wSQL.AppendLine(" LEFT(D12.DENKU_CD, 1) AS DEN_BNR_CD, ")                   '伝票分類コード
            wSQL.AppendLine(" D11.DATA_NO, ")                                           'データNO
            wSQL.AppendLine(" D12.DENKU_CD, ")                                          '伝区コード
            wSQL.AppendLine(" D12.HIN_SYU_CD, ")                                        '品種コード
            ' The two sign columns sit outside SUM, which is why they also appear in GROUP BY.
            ' Example: details with SUR 3 and 2 under a DENKU_CD whose SUR_FUGO is -1 and
            ' ZAIK_FUGO is 1 give SUR = 5 * -1 * 1 = -5.
            wSQL.AppendLine(" (SUM(D12.SUR) * C06.SUR_FUGO * C06.ZAIK_FUGO) AS SUR, ")  '数量(D12のSURを集約 * 数量符号 * 在庫符号)
            ' HNS is a LEFT JOIN, so a detail with no matching M62_HIN_SYU row has a NULL
            ' HIN_SYU_BNR; ISNULL then treats it as genmHinSyuBnr.Hanbai, and the amount goes
            ' through the tax branch instead of being zeroed.
            wSQL.AppendLine(" (CASE ISNULL(HNS.HIN_SYU_BNR," & FKDef.genmHinSyuBnr.Hanbai & ") ")
            wSQL.AppendLine("   WHEN " & FKDef.genmHinSyuBnr.Rent_Ikkatu & " THEN 0 ")                   '↓ 品種分類：手数料の場合は金額を0にする
            wSQL.AppendLine("   ELSE ")
            wSQL.AppendLine("    (CASE D11.TAX_PROC_FL ")
            ' This branch divides each detail's recalculated cost by 1 + rate/100 before summing.
            ' For example, RECALC_GENKA 1100 with a decimal ZEIRIT of 10 gives 1100 / 1.1 = 1000,
            ' which is then multiplied by the same signs as SUR. Any other TAX_PROC_FL value sums
            ' RECALC_GENKA unchanged.
            wSQL.AppendLine("      WHEN " & FKDef.genmTaxProcFl.DenUti & " THEN (SUM(D12.RECALC_GENKA / (1 + (D12.ZEIRIT / 100))) * C06.SUR_FUGO * C06.ZAIK_FUGO) ")    '処理区分：税抜の値
            wSQL.AppendLine("      ELSE (SUM(D12.RECALC_GENKA) * C06.SUR_FUGO * C06.ZAIK_FUGO) ")      '処理区分：税込の値
            wSQL.AppendLine("     END) ")
            wSQL.AppendLine("  END) AS ZEIOFF, ")
            wSQL.AppendLine(" 'C22', ")                                                 'メンテナンスＰＧＩＤ
            ' These values are read from FK01 globals when the text is built, so every row from
            ' one call shares them. PI_MntYmd fills both TRK_YMD and MNT_YMD.
            wSQL.AppendLine(" '" & ToSqlLiteralText(FK01.gstrTanmatuName) & "', ")                        'メンテナンスＰＣ名
            wSQL.AppendLine(" '" & ToSqlLiteralText(PI_MntYmd) & "' AS TRK_YMD, ")                        '登録年月日
            wSQL.AppendLine(" '" & ToSqlLiteralText(PI_MntYmd) & "' AS MNT_YMD, ")                        '更新年月日
            wSQL.AppendLine(" '" & ToSqlLiteralText(FK01.gstrInpMan) & "' AS INPMAN ")                    '入力者
            wSQL.AppendLine("FROM ")
            wSQL.AppendLine(" D11_URI_HD AS D11 ")
            ' The derived table named D12 stands in for the raw body so the outer query can use
            ' RECALC_GENKA. It is already filtered to the same company and record number as the
            ' outer WHERE, which keeps the inner result to this one record's details.
            wSQL.AppendLine(" INNER JOIN ( ")       '売上情報BODY.原価を再計算する(伝票一括条件で使用) @@@20221013@@@
            wSQL.AppendLine("")
            wSQL.AppendLine("/* ↓ 端数処理前の原価を再計算した売上ボディの結果セット ↓ */ ")
            wSQL.AppendLine("SELECT")
            wSQL.AppendLine(" D12.KAISYA_CD, D12.DATA_NO, D12.SOUKO_CD, D12.HIN_CD, D12.DENKU_CD, D12.HIN_SYU_CD, ")
            wSQL.AppendLine(" D12.SUR, D12.ZEIRIT, ")
            wSQL.AppendLine(" (CASE ")
            ' When quantity or unit cost is 0 the product would be 0, so the stored GENKA is kept.
            ' Otherwise the cost is rebuilt from the parts: SUR 4 with GENTANKA 250 gives
            ' RECALC_GENKA 1000, whatever GENKA holds.
            wSQL.AppendLine("   WHEN ((D12.SUR = 0) OR (D12.GENTANKA = 0)) THEN D12.GENKA ")
            wSQL.AppendLine("   ELSE (D12.SUR * D12.GENTANKA) ")          '売上再計算
            wSQL.AppendLine("  END) AS RECALC_GENKA ")
            wSQL.AppendLine("FROM ")
            wSQL.AppendLine(" D12_URI_BD AS D12 ")
            wSQL.AppendLine("WHERE ")
            wSQL.AppendLine(" D12.DATA_NO = " & PI_DataNo & " AND ")
            wSQL.AppendLine(" D12.KAISYA_CD = '" & ToSqlLiteralText(PI_KaisyaCd) & "' ")
            wSQL.AppendLine("/* ↑ 端数処理前の原価を再計算した売上ボディの結果セット ↑ */ ")
            wSQL.AppendLine("")
            wSQL.AppendLine(" ) AS D12 ON ")
            wSQL.AppendLine("  (D11.KAISYA_CD = D12.KAISYA_CD AND ")
            wSQL.AppendLine("   D11.DATA_NO = D12.DATA_NO) ")                       '売上情報BODY
            ' Inner join: a detail whose DENKU_CD has no C06_DENKU row for the company produces no
            ' R31 row.
            wSQL.AppendLine(" INNER JOIN C06_DENKU AS C06 ON ")
            wSQL.AppendLine("  (D12.KAISYA_CD = C06.KAISYA_CD AND ")
            wSQL.AppendLine("   D12.DENKU_CD = C06.DENKU_CD) ")                     '伝区キャッシュ
            ' M52 contributes no column; this inner join only drops details whose HIN_CD has no
            ' M52_HIN row for the company.
            wSQL.AppendLine(" INNER JOIN M52_HIN AS M52 ON ")
            wSQL.AppendLine("  (D12.KAISYA_CD = M52.KAISYA_CD AND ")
            wSQL.AppendLine("   D12.HIN_CD = M52.HIN_CD) ")                         '品キャッシュ
            '↓↓↓ 品種分類を追加する関係でパフォーマンスが低下 @@@20221026@@@
            wSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            ' The product-type lookup is filtered by the global FK01.gstrKaiCd rather than
            ' PI_KaisyaCd, so it reads the type rows of the company held in FK01.
            wSQL.AppendLine("  D12.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & ToSqlLiteralText(FK01.gstrKaiCd) & "' ")
            '↑↑↑ 品種分類を追加する関係でパフォーマンスが低下 @@@20221026@@@
            wSQL.AppendLine("WHERE ")
            wSQL.AppendLine(" D11.DATA_NO = " & PI_DataNo & " AND ")
            ' Details with a blank or space-only SOUKO_CD or HIN_CD are skipped. So are details
            ' whose DENKU_CD carries a zero sign, which could only add zero-quantity rows.
            wSQL.AppendLine(" RTRIM(D12.SOUKO_CD) <> '' AND ")
            wSQL.AppendLine(" RTRIM(D12.HIN_CD) <> '' AND ")
            wSQL.AppendLine(" C06.SUR_FUGO <> 0 AND ")
            wSQL.AppendLine(" C06.ZAIK_FUGO <> 0 AND ")
            wSQL.AppendLine(" D11.KAISYA_CD = '" & ToSqlLiteralText(PI_KaisyaCd) & "' ")
            wSQL.AppendLine("GROUP BY ")                        '数量・金額は明細を集約（NULL保証*NULL保証＝0を防止）
            wSQL.AppendLine(" D11.KAISYA_CD, ")
            wSQL.AppendLine(" D12.SOUKO_CD, ")
            wSQL.AppendLine(" D12.HIN_CD, ")
            wSQL.AppendLine(" D11.DEN_YMD, ")
            wSQL.AppendLine(" D11.HAIT_YMD, ")                  '発生した後に売上データが更新されると行が複数になる為
            wSQL.AppendLine(" D11.DATA_NO, ")
            wSQL.AppendLine(" D12.DENKU_CD, ")
            wSQL.AppendLine(" D12.HIN_SYU_CD, ")
            ' HIN_SYU_BNR and TAX_PROC_FL must be grouped because the ZEIOFF CASE reads them
            ' outside any aggregate.
            wSQL.AppendLine(" HNS.HIN_SYU_BNR, ")
            wSQL.AppendLine(" D11.TAX_PROC_FL, ")
            wSQL.AppendLine(" C06.SUR_FUGO, C06.ZAIK_FUGO ")

            ' Success depends only on the returned Com01Err; no row count is examined here.
            ErrCode = m_Com01.RunSql(wSQL.ToString, 0)
            Select Case ErrCode

                ' Select Case takes the first matching case, so PrKeyErr and LockErr get their own
                ' messages before the catch-all Is <> Ok. Case Else is reached only when the code
                ' equals Ok.
                Case Com01Def.Com01Err.PrKeyErr       'キー重複エラー
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf & _
                               "(倉庫商品累計(売上データ分)" & "　" & "売上データNo[" & PI_DataNo & "])"
                Case Com01Def.Com01Err.LockErr      'ロックエラー
                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" & vbCrLf & _
                               "(倉庫商品累計(売上データ分)" & "　" & "売上データNo[" & PI_DataNo & "])"
                Case Is <> Com01Def.Com01Err.Ok     'それ以外のエラー
                    PO_ErrMsg = "倉庫商品累計の追加に失敗しました。" & vbCrLf & _
                               "(倉庫商品累計(売上データ分)" & "　" & "売上データNo[" & PI_DataNo & "])"
                Case Else
                    Ret = 0
            End Select

        Catch ex As Exception
            ' A StackTrace created here has this method as frame 0, so the message ends with this
            ' class's type name and this method's name after the exception text.
            Dim ST As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim SF As System.Diagnostics.StackFrame = ST.GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & SF.GetMethod.ReflectedType.ToString() & vbCrLf & SF.GetMethod.Name
        End Try

        Return Ret

    End Function

    ''' <summary>
    ''' 倉庫商品累計に売上返却データを追加する
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_HenkDataNo">返却データNo</param>
    ''' <param name="PI_UriDataNo">データNO</param>
    ''' <param name="PI_MntYmd">処理年月日</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=成功、0以外=失敗</returns>
    ''' <remarks></remarks>
    Public Function Insert_R31_SOUKO_HIN_Henkyak(ByVal PI_KaisyaCd As String, ByVal PI_HenkDataNo As Integer, ByVal PI_UriDataNo As Integer, ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer
        Dim Ret As Integer = -255               'リターン値
        Dim wSQL As New System.Text.StringBuilder(4096)     'SQL文編集
        Dim ErrCode As Com01Def.Com01Err 'SQL文実行結果

        Try
            PO_ErrMsg = ""

            wSQL.Length = 0
            ' Unlike the sales insert there is no GROUP BY, so each D13 return row passing the
            ' WHERE yields its own R31 row. URI_DATA_NO stores the sales record number so return
            ' rows can be found by sale.
            wSQL.AppendLine("INSERT INTO R31_SOUKO_HIN (")
            wSQL.AppendLine(" KAISYA_CD, ")             '会社コード
            wSQL.AppendLine(" SOUKO_CD, ")              '倉庫コード
            wSQL.AppendLine(" HIN_CD, ")                '品コード
            wSQL.AppendLine(" DEN_YMD, ")               '伝票年月日
            wSQL.AppendLine(" INOUT_YMD, ")             '入出庫年月日
            wSQL.AppendLine(" DEN_BNR_CD, ")            '伝票分類コード
            wSQL.AppendLine(" DATA_NO, ")               'データNO
            wSQL.AppendLine(" DENKU_CD, ")              '伝区コード
            wSQL.AppendLine(" HIN_SYU_CD, ")            '品種コード
            wSQL.AppendLine(" SUR, ")                   '数量
            wSQL.AppendLine(" ZEIOFF, ")                '金額
            wSQL.AppendLine(" URI_DATA_NO, ")           '売上データNo
            wSQL.AppendLine(" MNT_PG_ID, ")             'メンテナンスＰＧＩＤ
            wSQL.AppendLine(" MNT_PC_NM, ")             'メンテナンスＰＣ名
            wSQL.AppendLine(" TRK_YMD, ")               '登録年月日
            wSQL.AppendLine(" MNT_YMD, ")               '更新年月日
            wSQL.AppendLine(" INPMAN ")                 '入力者
            wSQL.AppendLine(") ")
            wSQL.AppendLine("SELECT ")
            wSQL.AppendLine(" D12.KAISYA_CD, ")                                     '会社コード
            wSQL.AppendLine(" D12.SOUKO_CD, ")                                      '倉庫コード
            wSQL.AppendLine(" D12.HIN_CD, ")                                        '品コード
            ' DEN_BNR_CD '8' and DENKU_CD '810' below are fixed literals.
            ' Delete_R31_SOUKO_HIN_Henkyak finds these rows by that DENKU_CD, and the '5' filter
            ' in Delete_R31_SOUKO_HIN_Uri never matches them.
            wSQL.AppendLine(" D13.HENK_YMD, ")                                      '伝票年月日
            wSQL.AppendLine(" D13.HENK_YMD, ")                                      '入出庫年月日は伝票年月日と同じ
            wSQL.AppendLine(" '8' AS DEN_BNR_CD, ")                                 '伝票分類コード
            wSQL.AppendLine(" D13.HENK_DATA_NO, ")                                  'データNO
            wSQL.AppendLine(" '810' AS DENKU_CD, ")                                 '伝区コード
            wSQL.AppendLine(" D12.HIN_SYU_CD, ")                                    '品種コード
            ' The signs come from the C06_DENKU row for '810', not from the sale's own DENKU_CD.
            ' For example, HENK_SUR 2 with SUR_FUGO -1 and ZAIK_FUGO 1 gives SUR -2.
            wSQL.AppendLine(" (D13.HENK_SUR * C06.SUR_FUGO * C06.ZAIK_FUGO) AS SUR, ")    '数量(D13の返却数量 * 数量符号 * 在庫符号)
            wSQL.AppendLine(" 0 AS ZEIOFF, ")                                       '金額は必ず0
            wSQL.AppendLine(" D12.DATA_NO, ")                                       '売上データNo
            wSQL.AppendLine(" 'C22', ")                                             'メンテナンスＰＧＩＤ
            wSQL.AppendLine(" '" & ToSqlLiteralText(FK01.gstrTanmatuName) & "', ")                    'メンテナンスＰＣ名
            wSQL.AppendLine(" '" & ToSqlLiteralText(PI_MntYmd) & "' AS TRK_YMD, ")                    '登録年月日
            wSQL.AppendLine(" '" & ToSqlLiteralText(PI_MntYmd) & "' AS MNT_YMD, ")                    '更新年月日
            wSQL.AppendLine(" '" & ToSqlLiteralText(FK01.gstrInpMan) & "' AS INPMAN ")                '入力者
            wSQL.AppendLine("FROM ")
            wSQL.AppendLine(" D13_URI_HENKYAK AS D13 ")
            ' Return rows join to their original sales detail by DATA_NO and MEI_SEQ. The WHERE
            ' tests D12 and C06 columns, and comparisons with NULL are not true, so a return with
            ' no matching detail or no '810' row is dropped, as it would be with an inner join.
            wSQL.AppendLine(" LEFT JOIN D12_URI_BD AS D12 ON ")
            wSQL.AppendLine("  (D12.DATA_NO = D13.DATA_NO AND ")
            wSQL.AppendLine("   D12.MEI_SEQ = D13.MEI_SEQ AND ")
            wSQL.AppendLine("   D12.KAISYA_CD = '" & ToSqlLiteralText(PI_KaisyaCd) & "')  ")          '売上情報BODY
            wSQL.AppendLine(" LEFT JOIN C06_DENKU AS C06 ON ")
            wSQL.AppendLine("  (C06.DENKU_CD = '810' AND ")
            wSQL.AppendLine("   C06.KAISYA_CD = '" & ToSqlLiteralText(PI_KaisyaCd) & "') ")          '伝区キャッシュ
            ' M52 contributes no column and is not tested in the WHERE.
            wSQL.AppendLine(" LEFT JOIN M52_HIN AS M52 ON ")
            wSQL.AppendLine("  (D12.HIN_CD = M52.HIN_CD AND ")
            wSQL.AppendLine("   M52.KAISYA_CD = '" & ToSqlLiteralText(PI_KaisyaCd) & "')  ")         '品キャッシュ
            wSQL.AppendLine("WHERE ")
            '↓↓↓ データNo単位GET @@@20210802@@@
            If PI_HenkDataNo <> 0 Then
                ' A nonzero return number limits the insert to that one return. With 0, every
                ' return row whose sales detail belongs to record PI_UriDataNo is taken.
                wSQL.AppendLine(" D13.HENK_DATA_NO = " & PI_HenkDataNo & " AND ")
            Else
                wSQL.AppendLine(" D12.DATA_NO = " & PI_UriDataNo & " AND ")
            End If
            '↑↑↑ データNo単位GET @@@20210802@@@
            wSQL.AppendLine(" RTRIM(D12.SOUKO_CD) <> '' AND ")
            wSQL.AppendLine(" RTRIM(D12.HIN_CD) <> '' AND ")
            ' If the '810' row has a zero sign, or is missing for the company, every return row
            ' fails this test and the statement inserts nothing.
            wSQL.AppendLine(" C06.SUR_FUGO <> 0 AND ")
            wSQL.AppendLine(" C06.ZAIK_FUGO <> 0 AND ")
            wSQL.AppendLine(" D13.KAISYA_CD = '" & ToSqlLiteralText(PI_KaisyaCd) & "' ")

            ' Result handling is the same as in Insert_R31_SOUKO_HIN_Uri; only the message text
            ' names return data.
            ErrCode = m_Com01.RunSql(wSQL.ToString, 0)
            Select Case ErrCode

                Case Com01Def.Com01Err.PrKeyErr       'キー重複エラー
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf & _
                               "(倉庫商品累計(返却データ分)" & "　" & "返却データNo[" & PI_HenkDataNo & "])"
                Case Com01Def.Com01Err.LockErr      'ロックエラー
                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" & vbCrLf & _
                               "(倉庫商品累計(返却データ分)" & "　" & "返却データNo[" & PI_HenkDataNo & "])"
                Case Is <> Com01Def.Com01Err.Ok     'それ以外のエラー
                    PO_ErrMsg = "倉庫商品累計の追加に失敗しました。" & vbCrLf & _
                               "(倉庫商品累計(返却データ分)" & "　" & "返却データNo[" & PI_HenkDataNo & "])"
                Case Else
                    Ret = 0
            End Select

        Catch ex As Exception
            Dim ST As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim SF As System.Diagnostics.StackFrame = ST.GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & SF.GetMethod.ReflectedType.ToString() & vbCrLf & SF.GetMethod.Name
        End Try

        Return Ret

    End Function

    ''' <summary>
    ''' 倉庫商品累計に売上データを削除する
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_DataNo">データNO</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=成功、0以外=失敗</returns>
    ''' <remarks></remarks>
    Public Function Delete_R31_SOUKO_HIN_Uri(ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim Ret As Integer = -255            'リターン値
        Dim wSQL As New System.Text.StringBuilder(4096)     'SQL文編集
        Dim ErrCode As Com01Def.Com01Err 'SQL文実行結果

        Try
            PO_ErrMsg = ""

            wSQL.Length = 0
            ' Only rows with DEN_BNR_CD '5' are removed. That covers Insert_R31_SOUKO_HIN_Uri rows
            ' from details whose DENKU_CD starts with '5'; rows from other sales codes and the
            ' return rows written with '8' stay.
            wSQL.AppendLine("DELETE FROM R31_SOUKO_HIN ")
            wSQL.AppendLine("WHERE ")
            wSQL.AppendLine(" DEN_BNR_CD = '5' AND ")
            ' A row matches when either column equals the number. For example, PI_DataNo 100
            ' removes a '5' row with DATA_NO 100 and also a '5' row whose URI_DATA_NO is 100.
            wSQL.AppendLine(" (DATA_NO = " & PI_DataNo & " OR URI_DATA_NO = " & PI_DataNo & ") AND ")
            wSQL.AppendLine(" KAISYA_CD = '" & ToSqlLiteralText(PI_KaisyaCd) & "' ")

            ErrCode = m_Com01.RunSql(wSQL.ToString, 0)
            Select Case ErrCode

                ' The deletes have no key-duplicate branch; any non-Ok code other than LockErr,
                ' PrKeyErr included, gets the generic message.
                Case Com01Def.Com01Err.LockErr      'ロックエラー
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(倉庫商品累計(売上データ分)" & "　" & "売上データNo[" & PI_DataNo & "])"
                Case Is <> Com01Def.Com01Err.Ok     'それ以外のエラー
                    PO_ErrMsg = "倉庫商品累計の更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(倉庫商品累計(売上データ分)" & "　" & "売上データNo[" & PI_DataNo & "])"
                Case Else
                    Ret = 0
            End Select

        Catch ex As Exception
            Dim ST As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim SF As System.Diagnostics.StackFrame = ST.GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & SF.GetMethod.ReflectedType.ToString() & vbCrLf & SF.GetMethod.Name
        End Try

        Return Ret

    End Function

    ''' <summary>
    ''' 倉庫商品累計に売上返却データを削除する
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_HenkDataNo">返却データNo</param>
    ''' <param name="PI_UriDataNo">売上データNo</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=成功、0以外=失敗</returns>
    ''' <remarks></remarks>
    Public Function Delete_R31_SOUKO_HIN_Henkyak(ByVal PI_KaisyaCd As String, ByVal PI_HenkDataNo As Integer, ByVal PI_UriDataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim Ret As Integer = -255            'リターン値
        Dim wSQL As New System.Text.StringBuilder(4096)     'SQL文編集
        Dim ErrCode As Com01Def.Com01Err 'SQL文実行結果

        Try
            PO_ErrMsg = ""

            wSQL.Length = 0
            ' Matching the DENKU_CD '810' that Insert_R31_SOUKO_HIN_Henkyak writes leaves rows
            ' from the sales insert with other codes untouched.
            wSQL.AppendLine("DELETE FROM R31_SOUKO_HIN ")
            wSQL.AppendLine("WHERE ")
            wSQL.AppendLine(" DENKU_CD = '810' AND ")
            '↓↓↓返却明細で売上データNo単位に更新 @@@20210802@@@
            If PI_HenkDataNo <> 0 Then
                ' Here PI_HenkDataNo is the return number, matched against DATA_NO, where the return
                ' insert stores HENK_DATA_NO. With 0, every return row for sales record
                ' PI_UriDataNo is removed through URI_DATA_NO instead.
                wSQL.AppendLine(" DATA_NO = " & PI_HenkDataNo & "  AND ")
            Else
                wSQL.AppendLine(" URI_DATA_NO = " & PI_UriDataNo & "  AND ")
            End If
            '↑↑↑返却明細で売上データNo単位に更新 @@@20210802@@@
            wSQL.AppendLine(" KAISYA_CD = '" & ToSqlLiteralText(PI_KaisyaCd) & "' ")

            ' Result handling is the same as in Delete_R31_SOUKO_HIN_Uri.
            ErrCode = m_Com01.RunSql(wSQL.ToString, 0)
            Select Case ErrCode

                Case Com01Def.Com01Err.LockErr      'ロックエラー
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(倉庫商品累計(返却データ分)" & "　" & "売上データNo[" & PI_HenkDataNo & "])"
                Case Is <> Com01Def.Com01Err.Ok     'それ以外のエラー
                    PO_ErrMsg = "倉庫商品累計の更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & "(倉庫商品累計(返却データ分)" & "　" & "売上データNo[" & PI_HenkDataNo & "])"
                Case Else
                    Ret = 0
            End Select

        Catch ex As Exception
            Dim ST As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim SF As System.Diagnostics.StackFrame = ST.GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & SF.GetMethod.ReflectedType.ToString() & vbCrLf & SF.GetMethod.Name
        End Try

        Return Ret

    End Function

#End Region

#Region "回収予定"

    ''' <summary>
    ''' R13_KAISYU_YOTEI 回収予定データテーブル に1件 追加する関数
    ''' </summary>
    ''' <param name="PI_Struct">追加するデータのデータ構造体 構造体 typKaisyuYotei</param>
    ''' <param name="PI_MntYmd">システム年月日</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=成功、0以外=失敗</returns>
    ''' <remarks></remarks>
    Private Function Insert_R13_KAISYU_YOTEI(ByRef PI_Struct As typKaisyuYotei, ByVal PI_MntYmd As String, ByRef PO_ErrMsg As String) As Integer

        Dim Ret As Integer = -255
        Try

            PO_ErrMsg = ""
            Dim ErrCode As Com01Def.Com01Err
            Dim SqlStr As String = ""

            '回収予定データ追加用のSQL文を作る
            SqlStr = ""
            ' Builds a single-row INSERT ... VALUES from the typKaisyuYotei fields. String fields
            ' are quoted through ToSqlLiteralText, while DATA_NO, KAISYU_SYU_FL, KAISYU_KIN and
            ' SEIQ_ZAN are concatenated unquoted as their string conversions.
            SqlStr = SqlStr & "INSERT INTO R13_KAISYU_YOTEI ("
            SqlStr = SqlStr & " KAISYA_CD, "
            SqlStr = SqlStr & " SEQSK_CD, "
            SqlStr = SqlStr & " DATA_NO, "
            SqlStr = SqlStr & " SIME_YMD, "
            SqlStr = SqlStr & " KAISYU_YMD, "
            SqlStr = SqlStr & " KAISYU_SYU_FL, "
            SqlStr = SqlStr & " KAISYU_KIN, "
            SqlStr = SqlStr & " SEIQ_ZAN, "
            SqlStr = SqlStr & " TRK_YMD, "
            SqlStr = SqlStr & " MNT_YMD, "
            SqlStr = SqlStr & " INPMAN "
            SqlStr = SqlStr & ") VALUES ("
            SqlStr = SqlStr & " '" & ToSqlLiteralText(PI_Struct.KAISYA_CD) & "', "
            SqlStr = SqlStr & " '" & ToSqlLiteralText(PI_Struct.SEQSK_CD) & "', "
            SqlStr = SqlStr & " " & PI_Struct.DATA_NO & ", "
            SqlStr = SqlStr & " '" & ToSqlLiteralText(PI_Struct.SIME_YMD) & "', "
            SqlStr = SqlStr & " '" & ToSqlLiteralText(PI_Struct.KAISYU_YMD) & "', "
            SqlStr = SqlStr & " " & PI_Struct.KAISYU_SYU_FL & ", "
            SqlStr = SqlStr & " " & PI_Struct.KAISYU_KIN & ", "
            SqlStr = SqlStr & " " & PI_Struct.SEIQ_ZAN & ", "
            ' PI_MntYmd fills both TRK_YMD and MNT_YMD, and INPMAN comes from FK01.gstrInpMan.
            ' Unlike the R31 inserts, no program id or PC name column is written.
            SqlStr = SqlStr & " '" & ToSqlLiteralText(PI_MntYmd) & "', "
            SqlStr = SqlStr & " '" & ToSqlLiteralText(PI_MntYmd) & "', "
            SqlStr = SqlStr & " '" & ToSqlLiteralText(FK01.gstrInpMan) & "' "
            SqlStr = SqlStr & ")"

            ErrCode = m_Com01.RunSql(SqlStr, 0)
            Select Case ErrCode
                ' Each error message lists the billing code, record number, close date and
                ' collection date from the struct, so the failing row can be located.
                Case Com01Def.Com01Err.PrKeyErr  'uni制約重複エラー
                    PO_ErrMsg = "既に同じ主キーをもつデータが登録されているため、登録できませんでした。" & vbCrLf & _
                                "(回収予定データ" & "　" & "請求先コード[" & PI_Struct.SEQSK_CD & "]" & "　" & _
                                "売上データNo[" & PI_Struct.DATA_NO & "]" & "　" & _
                                "請求締日[" & PI_Struct.SIME_YMD & "]" & "　" & _
                                "回収予定日[" & PI_Struct.KAISYU_YMD & "])"
                Case Com01Def.Com01Err.LockErr

                    PO_ErrMsg = "他で処理中のため、追加処理ができませんでした。" & vbCrLf & _
                                "(回収予定データ" & "　" & "請求先コード[" & PI_Struct.SEQSK_CD & "]" & "　" & _
                                "売上データNo[" & PI_Struct.DATA_NO & "]" & "　" & _
                                "請求締日[" & PI_Struct.SIME_YMD & "]" & "　" & _
                                "回収予定日[" & PI_Struct.KAISYU_YMD & "])"
                Case Is <> Com01Def.Com01Err.Ok
                    PO_ErrMsg = "回収予定データの追加に失敗しました。" & vbCrLf & _
                                "(回収予定データ" & "　" & "請求先コード[" & PI_Struct.SEQSK_CD & "]" & "　" & _
                                "売上データNo[" & PI_Struct.DATA_NO & "]" & "　" & _
                                "請求締日[" & PI_Struct.SIME_YMD & "]" & "　" & _
                                "回収予定日[" & PI_Struct.KAISYU_YMD & "])"
                Case Else
                    '正常終了

                    Ret = 0
            End Select

        Catch ex As Exception
            ' As in the other methods, Ret stays -255 and PO_ErrMsg carries the exception text
            ' plus this method's type and name.
            Dim ST As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim SF As System.Diagnostics.StackFrame = ST.GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & SF.GetMethod.ReflectedType.ToString() & vbCrLf & SF.GetMethod.Name
        End Try

        Return Ret

    End Function

    ''' <summary>
    ''' 削除処理　回収予定データ [請求先コード・請求締日:条件、DataNoが0のもの]
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_SeqskCd">請求先コード</param>
    ''' <param name="PI_SimeYmd">今回請求締日</param>
    ''' <param name="PO_ErrMsg">エラー時メッセージ返却</param>
    ''' <returns>0=成功、0以外=失敗</returns>
    ''' <remarks></remarks>
    Public Function Delete_R13_KAISYU_YOTEI(ByVal PI_KaisyaCd As String, ByVal PI_SeqskCd As String _
                                          , ByVal PI_SimeYmd As String, ByRef PO_ErrMsg As String) As Integer


        Dim Ret As Integer = -255
        Dim SqlStr As String = ""
        Try

            PO_ErrMsg = ""

            Dim ErrCode As Com01Def.Com01Err

            '回収予定データのうち、該当する請求先、請求締日をDataNoが0の削除対象とする
            SqlStr = ""
            ' This overload removes only rows with DATA_NO = 0 for the billing code and close
            ' date. Rows tied to a sales record under the same code and date stay; the DATA_NO
            ' overload removes those.
            SqlStr = SqlStr & "DELETE FROM R13_KAISYU_YOTEI "
            SqlStr = SqlStr & "WHERE "
            SqlStr = SqlStr & " SEQSK_CD = '" & ToSqlLiteralText(PI_SeqskCd) & "' AND "
            ' PI_SimeYmd passes through Com06_DDto99 before quoting, as both bounds do in
            ' Delete_R13_KAISYU_YOTEI_SIMEHANI. The error messages show the value as passed in.
            SqlStr = SqlStr & " SIME_YMD = '" & ToSqlLiteralText(Com06_DDto99(PI_SimeYmd)) & "' AND "
            SqlStr = SqlStr & " DATA_NO = 0 AND "
            SqlStr = SqlStr & " KAISYA_CD = '" & ToSqlLiteralText(PI_KaisyaCd) & "' "


            '回収予定データの削除。
            ErrCode = m_Com01.RunSql(SqlStr, 0)
            Select Case ErrCode
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbCrLf & _
                                "(回収予定データ" & "　" & _
                                "請求先コード[" & PI_SeqskCd & "]" & "　" & _
                                "請求締日[" & PI_SimeYmd & "])"
                Case Is <> Com01Def.Com01Err.Ok
                    PO_ErrMsg = "回収予定データの更新に失敗しました。" & vbCrLf & _
                                "(回収予定データ" & "　" & _
                                "請求先コード[" & PI_SeqskCd & "]" & "　" & _
                                "請求締日[" & PI_SimeYmd & "])"
                Case Else
                    Ret = 0
            End Select

        Catch ex As Exception
            Dim ST As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim SF As System.Diagnostics.StackFrame = ST.GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & SF.GetMethod.ReflectedType.ToString() & vbCrLf & SF.GetMethod.Name
        End Try

        Return Ret

    End Function


    ''' <summary>
    ''' 削除処理　回収予定データ [DataNo:条件]
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_DataNo">データNO</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=成功、0以外=失敗</returns>
    ''' <remarks></remarks>
    Public Function Delete_R13_KAISYU_YOTEI(ByVal PI_KaisyaCd As String, ByVal PI_DataNo As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim Ret As Integer = -255
        Dim SqlStr As String = ""

        Try

            PO_ErrMsg = ""
            Dim ErrCode As Com01Def.Com01Err


            SqlStr = ""
            SqlStr = SqlStr & "DELETE FROM R13_KAISYU_YOTEI "
            SqlStr = SqlStr & "WHERE "
            ' This overload removes every collection row for the sales record, across all billing
            ' codes and close dates. Passing 0 instead matches the DATA_NO 0 rows of every billing
            ' code in the company.
            SqlStr = SqlStr & " DATA_NO = " & PI_DataNo & " AND "
            SqlStr = SqlStr & " KAISYA_CD = '" & ToSqlLiteralText(PI_KaisyaCd) & "' "

            ErrCode = m_Com01.RunSql(SqlStr, 0)
            Select Case ErrCode
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbCrLf & "(回収予定データ" & "　" & "売上データNo[" & PI_DataNo & "])"
                Case Is <> Com01Def.Com01Err.Ok
                    PO_ErrMsg = "回収予定データの更新に失敗しました。" & vbCrLf & "(回収予定データ" & "　" & "売上データNo[" & PI_DataNo & "])"
                Case Else
                    Ret = 0

            End Select

        Catch ex As Exception
            Dim ST As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim SF As System.Diagnostics.StackFrame = ST.GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & SF.GetMethod.ReflectedType.ToString() & vbCrLf & SF.GetMethod.Name
        End Try
        Return Ret
    End Function

    ''' <summary>
    ''' 回収予定データの削除
    ''' 回収予定データのうち、該当する請求先で
    ''' 前回請求締日より後、今回請求締日までの締日を削除する
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_SeqskCd">請求先コード</param>
    ''' <param name="PI_SimeYmd">今回請求締日</param>
    ''' <param name="PI_PreSimeYmd">前回　請求日 (前回請求締以降を削除する)</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0=成功、0以外=失敗</returns>
    ''' <remarks></remarks>
    Public Function Delete_R13_KAISYU_YOTEI_SIMEHANI(ByVal PI_KaisyaCd As String, ByVal PI_SeqskCd As String _
                                                    , ByVal PI_SimeYmd As String, ByVal PI_PreSimeYmd As String _
                                                    , ByRef PO_ErrMsg As String) As Integer

        Dim Ret As Integer = -255
        Dim SqlStr As String = ""
        Try

            PO_ErrMsg = ""
            Dim ErrCode As Com01Def.Com01Err

            SqlStr = ""                                                 'REVL 2023/09/13
            SqlStr = SqlStr & "DELETE FROM R13_KAISYU_YOTEI "           'REVL 2023/09/13
            SqlStr = SqlStr & "WHERE "                                  'REVL 2023/09/13
            SqlStr = SqlStr & " SEQSK_CD = '" & ToSqlLiteralText(PI_SeqskCd) & "' AND "     'REVL 2023/09/13
            ' The range is half-open and compared as strings. For converted bounds P and C, rows
            ' with P < SIME_YMD <= C are deleted, so a row at P stays and a row at C goes. If P
            ' does not sort below C, nothing matches. DATA_NO is not filtered, so zero and nonzero
            ' rows in the range both go.
            SqlStr = SqlStr & " SIME_YMD > '" & ToSqlLiteralText(Com06_DDto99(PI_PreSimeYmd)) & "' AND "     'REVL 2023/09/13
            SqlStr = SqlStr & " SIME_YMD <= '" & ToSqlLiteralText(Com06_DDto99(PI_SimeYmd)) & "' AND "      'REVL 2023/09/13
            SqlStr = SqlStr & " KAISYA_CD = '" & ToSqlLiteralText(PI_KaisyaCd) & "' "      'REVL 2023/09/13


            ErrCode = m_Com01.RunSql(SqlStr, 0)
            Select Case ErrCode
                ' The messages show only the current close date PI_SimeYmd, not PI_PreSimeYmd.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他で処理中のため、更新処理ができませんでした。" & vbCrLf & _
                                "(回収予定データ" & "　" & _
                                "請求先コード[" & PI_SeqskCd & "]" & "　" & _
                                "請求締日[" & PI_SimeYmd & "])"
                Case Is <> Com01Def.Com01Err.Ok
                    PO_ErrMsg = "回収予定データの更新に失敗しました。" & vbCrLf & _
                                "(回収予定データ" & "　" & _
                                "請求先コード[" & PI_SeqskCd & "]" & "　" & _
                                "請求締日[" & PI_SimeYmd & "])"
                Case Else
                    Ret = 0
            End Select

        Catch ex As Exception
            Dim ST As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim SF As System.Diagnostics.StackFrame = ST.GetFrame(0)
            PO_ErrMsg = ex.Message() & vbCrLf & vbCrLf & SF.GetMethod.ReflectedType.ToString() & vbCrLf & SF.GetMethod.Name
        End Try

        Return Ret

    End Function

#End Region

End Class
