' Builds and runs the query for the unpaid sales list. For each sales header it totals the
' body-line amounts and the amounts cleared against it, then returns them in a DataSet with
' customer, staff and collection names. Filters live in m_Joken. GetMisyuData calls
' SubMakeJokenSql to turn them into the shared m_JokenSql fragment and splices it into its inner
' totals query, so the fragment always matches the filters at read time.
Option Explicit On

Module MDL_LU83_001

    ''' <summary>
    ''' Every fragment appended here ends in " AND ", so another condition must follow it.
    ''' GetMisyuData adds the company condition.
    ''' </summary>
    Public m_JokenSql As New System.Text.StringBuilder '条件部WHERE句

    ''' <summary>
    ''' To SubMakeJokenSql, empty strings mean no filter. GetMisyuData reads ZanAri, ZanNasi and
    ''' SordTye directly.
    ''' </summary>
    Public Structure Joken
        '条件部
        Dim SimeYmdFr As String
        Dim SimeYmdTo As String
        Dim ZanAri As Integer
        Dim ZanNasi As Integer
        Dim TokskCdFr As String
        Dim TokskCdTo As String
        Dim JigyouCd As String
        Dim SordTye As Integer

        ''' <summary>
        ''' JigyouCd defaults to the login office gstrInpJigyou only when gunyKNSK_INIT_JIGYOU is
        ''' LoginJigyou. Otherwise it is empty and no office filter applies.
        ''' </summary>
        Public Sub Initialize()
            SimeYmdFr = ""
            SimeYmdTo = ""
            ZanAri = 0
            ZanNasi = 0
            TokskCdFr = ""
            TokskCdTo = ""

            '事業所
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                JigyouCd = gstrInpJigyou
            Else
                JigyouCd = ""
            End If

            SordTye = 0

        End Sub

    End Structure

    ''' <summary>
    ''' Returns 0 with rows in PO_ds, or -255 with PO_ErrMsg set. Finding no matching rows is also
    ''' -255, but with its own message.
    ''' </summary>
    Public Function GetMisyuData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Const THIS_METHOD_NAME As String = NameOf(GetMisyuData)
        Dim sbSQL As New System.Text.StringBuilder
        Dim emCom01 As Com01Def.Com01Err
        Dim returnCode As Integer = -255

        Try

            PO_ErrMsg = "" 'メッセージを初期化
            sbSQL.Length = 0
            sbSQL.AppendLine("SELECT DATA.*, ") '対象データ取得
            ' HIKI_KIN is the balance: URI_KIN 5000 and NYU_KIN 3000 give 2000, and a fully
            ' cleared slip gives 0.
            sbSQL.AppendLine(" DATA.URI_KIN - DATA.NYU_KIN AS HIKI_KIN ")
            sbSQL.AppendLine("FROM ( ") '内部ヘッダー取得
            sbSQL.AppendLine("SELECT ") 'ヘッダー部
            sbSQL.AppendLine(" H.KAISYA_CD, ")
            sbSQL.AppendLine(" H.DATA_NO, ")
            sbSQL.AppendLine(" H.TOKSK_CD, ")
            sbSQL.AppendLine(" TK.TOKSK_KM, ")
            sbSQL.AppendLine(" TK.TOKSK_NM1 AS TOKSK_NM1, ") 'M32_TOKSK
            sbSQL.AppendLine(" TK.TOKSK_NM2 AS TOKSK_NM2, ") 'M32_TOKSK
            sbSQL.AppendLine(" TK.TOKSK_NM1 + ' ' + TK.TOKSK_NM2 AS TOKSK_NM, ")
            sbSQL.AppendLine(" CASE H.SIME_TYPE WHEN 0 THEN '月締' ELSE '都度' END AS SIME_TYPE, ")
            sbSQL.AppendLine(" H.DEN_YMD, ")
            sbSQL.AppendLine(" H.SIME_YMD, ")
            sbSQL.AppendLine(" H.DEN_NO, ")
            sbSQL.AppendLine(" KEI.URI_KIN, ") '合計残:ヘッダーの請求金額（＝明細の請求金額×合計）で取得
            sbSQL.AppendLine(" IsNull(TN.TAN_RM, '') AS TAN_RM, ") 'M29_TANTO
            sbSQL.AppendLine(" CASE H.SIME_TYPE WHEN 2 THEN H.KAISYU_YMD ELSE '' END AS KAISYU_YMD, ")
            ' SIME_TYPE 2 takes the per-occasion collection name. Otherwise characters 5 to 8 of
            ' SIME_YMD are checked against HONKET_MD, then CHUKET_MD, falling back to the
            ' KAISYU_CD1 name. LEFT joins with IsNull give an empty name instead of dropping the
            ' slip.
            sbSQL.AppendLine(" CASE H.SIME_TYPE WHEN 2 THEN  IsNull(M23_TUDO.KAISYU_NM, '') ELSE ") 'M23_kaisyu
            sbSQL.AppendLine("  (CASE SUBSTRING(H.SIME_YMD,5 ,4) WHEN TK.HONKET_MD THEN IsNull(M23_HON.KAISYU_NM, '') ELSE ") 'M23_kaisyu
            sbSQL.AppendLine("    (CASE SUBSTRING(H.SIME_YMD,5 ,4) WHEN TK.CHUKET_MD THEN IsNull(M23_CHU.KAISYU_NM, '') ELSE ") 'M23_kaisyu
            sbSQL.AppendLine("      IsNull(M23_TUKI.KAISYU_NM, '') END) END) END AS KAISYU_NM, ") 'M23_KAISYU
            sbSQL.AppendLine(" KEI.MAX_NYU_YMD, ")
            sbSQL.AppendLine(" KEI.NYU_KIN ")
            sbSQL.AppendLine("FROM ")
            sbSQL.AppendLine(" D11_URI_HD AS H ")
            sbSQL.AppendLine("INNER JOIN M32_TOKSK AS TK ON " &
                             " TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sbSQL.AppendLine("LEFT JOIN M29_TANTO AS TN ON " &
                             " TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            'M23_KAISYUは、請求予定日と、月掛毎の回収日、都度の回収日、本掛の回収日、注掛の回収日を取得する
            sbSQL.AppendLine("LEFT JOIN M23_KAISYU AS M23_TUKI ON " &
                             " M23_TUKI.KAISYU_CD = TK.KAISYU_CD1 AND M23_TUKI.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sbSQL.AppendLine("LEFT JOIN M23_KAISYU AS M23_TUDO ON " &
                             " M23_TUDO.KAISYU_CD = TK.KAISYU_CD_TUDO AND M23_TUDO.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sbSQL.AppendLine("LEFT JOIN M23_KAISYU AS M23_HON ON " &
                             " M23_HON.KAISYU_CD = TK.HONKET_KAISYU_CD AND M23_HON.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sbSQL.AppendLine("LEFT JOIN M23_KAISYU AS M23_CHU ON " &
                             " M23_CHU.KAISYU_CD = TK.CHUKET_KAISYU_CD AND M23_CHU.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            '内部ヘッダー部に対する合計部（データNo、合計残）を設定
            sbSQL.AppendLine(" INNER JOIN (")
            sbSQL.AppendLine(" SELECT ")
            sbSQL.AppendLine(" H.DATA_NO, ")
            sbSQL.AppendLine(" SUM(B.ZEIOFF) + SUM(B.IKKATUZEI) AS URI_KIN, ")
            sbSQL.AppendLine(" ISNULL(NYU_KEI.NYU_KIN, 0) AS NYU_KIN,")
            sbSQL.AppendLine(" ISNULL(NYU_YMD.MAX_NYU_YMD,'') AS MAX_NYU_YMD ")
            sbSQL.AppendLine("FROM ")
            sbSQL.AppendLine(" D11_URI_HD AS H ")
            sbSQL.AppendLine(" INNER JOIN D12_URI_BD AS B ON ")
            sbSQL.AppendLine("  B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sbSQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON " &
                             " TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            '入金情報を設定
            sbSQL.AppendLine(" LEFT JOIN (")
            ' Cleared amounts are summed per DATA_NO before joining. A slip with three body lines
            ' and 1000 cleared therefore keeps NYU_KIN 1000, not 3000.
            sbSQL.AppendLine(" SELECT ")
            sbSQL.AppendLine(" D16.DATA_NO, ")
            sbSQL.AppendLine(" SUM(D16.KESI_KIN)  AS NYU_KIN ")
            sbSQL.AppendLine("FROM ")
            sbSQL.AppendLine(" D16_URI_KESI AS D16 ")
            sbSQL.AppendLine("WHERE ")
            sbSQL.AppendLine(" D16.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sbSQL.AppendLine("GROUP BY D16.DATA_NO ")
            sbSQL.AppendLine(") AS NYU_KEI ON ")
            sbSQL.AppendLine("NYU_KEI.DATA_NO = H.DATA_NO ")
            '入金日設定
            sbSQL.AppendLine(" LEFT JOIN (")
            ' MAX_NYU_YMD is the latest deposit date among the deposits cleared against the slip,
            ' reached through D16's link to D71. It is '' when there are none.
            sbSQL.AppendLine(" SELECT ")
            sbSQL.AppendLine(" D16.DATA_NO, ")
            sbSQL.AppendLine(" MAX(D71.DEN_YMD)  AS MAX_NYU_YMD ")
            sbSQL.AppendLine("FROM ")
            sbSQL.AppendLine(" D16_URI_KESI AS D16 ")
            sbSQL.AppendLine(" INNER JOIN D71_NYUKN_HD AS D71 ON ")
            sbSQL.AppendLine(" D16.NYUKN_DATA_NO = D71.DATA_NO AND ")
            sbSQL.AppendLine(" D71.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sbSQL.AppendLine("WHERE ")
            sbSQL.AppendLine(" D16.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sbSQL.AppendLine("GROUP BY D16.DATA_NO ")
            sbSQL.AppendLine(") AS NYU_YMD ON ")
            sbSQL.AppendLine("NYU_YMD.DATA_NO = H.DATA_NO ")
            sbSQL.AppendLine("WHERE ")
            ' The fragment's conditions refer to H and TK, and both are aliased in this subquery.
            If SubMakeJokenSql() < 0 Then Exit Try
            sbSQL.AppendLine(m_JokenSql.ToString)
            sbSQL.AppendLine(" H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            ' MAX_NYU_YMD and NYU_KIN have one value per DATA_NO, so grouping by them does not
            ' split a slip.
            sbSQL.AppendLine("GROUP BY H.DATA_NO, NYU_YMD.MAX_NYU_YMD, NYU_KEI.NYU_KIN ")
            sbSQL.AppendLine(") AS KEI ON ")
            sbSQL.AppendLine("KEI.DATA_NO = H.DATA_NO ")
            sbSQL.AppendLine("WHERE ")
            sbSQL.AppendLine(" H.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            sbSQL.AppendLine(") AS DATA ")
            ' ZanAri 1 with ZanNasi 0 keeps balances above 0, and 0 with 1 keeps balances of 0 or
            ' below. Any other pair adds no balance filter, and the company condition closes the
            ' clause.
            sbSQL.AppendLine("WHERE ")

            '処理区分で、未入金のみのものは、この条件は不要
            If m_Joken.ZanAri = 1 And m_Joken.ZanNasi = 0 Then '残ありのみ
                sbSQL.AppendLine(" DATA.URI_KIN - DATA.NYU_KIN > 0 AND  ") '残額が0より大
            ElseIf m_Joken.ZanAri = 0 And m_Joken.ZanNasi = 1 Then '残なしのみ
                sbSQL.AppendLine(" DATA.URI_KIN - DATA.NYU_KIN <= 0 AND  ") '残額が0以下
            End If

            sbSQL.AppendLine(" DATA.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            ' SordTye 0 sorts by customer code. Any other value sorts by TOKSK_KM first, with
            ' code, slip date and slip number breaking ties.
            If m_Joken.SordTye = 0 Then
                sbSQL.AppendLine("ORDER BY DATA.TOKSK_CD ASC, DATA.DEN_YMD ASC, DATA.DEN_NO ASC") 'コード順
            Else
                sbSQL.AppendLine("ORDER BY DATA.TOKSK_KM ASC, DATA.TOKSK_CD ASC, DATA.DEN_YMD ASC, DATA.DEN_NO ASC") 'カナ名称順
            End If

            ' A negative result is a read failure, and Com01Err.Inv is reported as no target data.
            ' Both leave returnCode at -255.
            emCom01 = FK01.gcnnMain.ExecuteAdapter(sbSQL.ToString, PO_ds, "")
            If emCom01 < 0 Then
                PO_ErrMsg = "売上データの読み込みに失敗しました"
                Exit Try
            ElseIf emCom01 = Com01Def.Com01Err.Inv Then
                PO_ErrMsg = "対象データはありません"
                Exit Try
            End If

            '-------処理終了

            returnCode = 0

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & objStackFrame.GetMethod().ReflectedType.ToString _
                                  & vbCrLf & objStackFrame.GetMethod().Name
        End Try

        Return returnCode

    End Function

    '-------------------------------------------------------
    '条件部SQL文作成処理
    '　引数：
    '　戻値：0:正常終了  -255:異常終了
    '-------------------------------------------------------
    Public Function SubMakeJokenSql() As Integer

        ' Clearing m_JokenSql first keeps repeated calls from stacking duplicate conditions.
        Const THIS_METHOD_NAME As String = NameOf(SubMakeJokenSql)

        '印刷指定項目をクリア
        m_JokenSql.Length = 0

        Dim sPrtOrder As New System.Text.StringBuilder
        Dim returnCode As Integer = -255

        With m_Joken

            ' These two conditions are always added, so the fragment is never empty. Enum values
            ' go in as unquoted integers.
            m_JokenSql.Append(" H.KEIJO_FL = " & CInt(FKDef.genmKeijoFl.Sumi) & " AND ") '計上済み
            m_JokenSql.Append(" H.GENKAKE_FL = " & CInt(FKDef.genmGenKakeFl.Kake) & " AND ") '現掛売上のみ
            ' Bounds are inclusive and optional: an empty From leaves the range open below.
            If .SimeYmdFr <> "" Then
                m_JokenSql.Append(" H.SIME_YMD >= '" & Replace(Com06_DDto99(.SimeYmdFr), "'", "''") & "' AND ") '締日From
            End If
            If .SimeYmdTo <> "" Then
                m_JokenSql.Append(" H.SIME_YMD <= '" & Replace(Com06_DDto99(.SimeYmdTo), "'", "''") & "' AND ") '締日To
            End If
            If .TokskCdFr <> "" Then
                ' Single quotes are doubled so each value stays one literal: a code A'B becomes
                ' 'A''B'.
                m_JokenSql.Append(" H.TOKSK_CD >= '" & Replace(.TokskCdFr, "'", "''") & "' AND ") '相手先From
            End If
            If .TokskCdTo <> "" Then
                m_JokenSql.Append(" H.TOKSK_CD <= '" & Replace(.TokskCdTo, "'", "''") & "' AND ") '相手先To
            End If
            If .JigyouCd <> "" Then
                ' TK is the customer master joined inside KEI, so this matches the customer's
                ' office.
                m_JokenSql.Append(" TK.JIGYOU_CD = '" & Replace(.JigyouCd, "'", "''") & "' AND ") '事業所
            End If

        End With

        returnCode = 0
        Return returnCode

    End Function

End Module
