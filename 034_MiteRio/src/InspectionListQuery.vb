' Builds and runs the query for a shipping inspection list: sales slip headers joined to their
' detail lines, the customer master and the warehouse master, all limited to the current company
' code. Filter values come from the shared m_Joken structure declared in MDL_LG82_Main. GetData
' calls Trim on every string field of that structure, so Joken.Initialize or the caller must set
' them all first; otherwise the Catch reports the null reference. Rows land in the caller's
' DataSet under the table name 出荷検品リスト, and failures come back as a return code plus a message
' rather than an exception.
Imports System.Text
Module InspectionListQuery

    Public m_JokenSql As New StringBuilder

    ''' <summary>
    ''' 出荷検品リストデータ取得
    ''' </summary>
    ''' <param name="PO_ds"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        '// ----------------------------------------------
        '// 内部変数定義
        '// ----------------------------------------------
        Dim strSQL As New System.Text.StringBuilder

        ' -255 is the failure result. It stays in place whenever the function leaves early,
        ' whether through the Exit Function after a failed read or through the Catch, so only a
        ' complete run returns 0.
        GetData = -255

        Try

            PO_ErrMsg = ""

            '// ----------------------------------------------
            '// SQL文生成
            '// ----------------------------------------------
            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" D11.TOKSK_CD, ")
            strSQL.AppendLine(" D11.TOKSK_NM1, ")
            strSQL.AppendLine(" D11.TOKSK_NM2, ")
            strSQL.AppendLine(" D11.NOUNYU_NM1, ")
            strSQL.AppendLine(" D11.NOUNYU_NM2, ")
            strSQL.AppendLine(" D11.DEN_NO, ")
            strSQL.AppendLine(" D11.HAIT_YMD, ")
            strSQL.AppendLine(" D12.HIN_CD, ")
            strSQL.AppendLine(" D12.HIN_NM1, ")
            strSQL.AppendLine(" D12.KIKAKU, ")
            strSQL.AppendLine(" D12.SET_OYAKO_FL, ")
            strSQL.AppendLine(" D12.SUR, ")
            strSQL.AppendLine(" D12.SOUKO_CD, ")
            strSQL.AppendLine(" IsNull(M32.TOKSK_RM, '') AS TOKSK_RM, ")
            strSQL.AppendLine(" IsNull(M50.SOUKO_RM, '') AS SOUKO_RM ")
            strSQL.AppendLine("FROM  ")
            strSQL.AppendLine(" D11_URI_HD AS D11 ")
            strSQL.AppendLine(" LEFT JOIN D12_URI_BD AS D12 ON ")
            strSQL.AppendLine(" D12.DATA_NO = D11.DATA_NO AND ")
            ' The company code is applied inside each join's ON clause. A header without a
            ' matching customer master row therefore still appears, and IsNull turns its missing
            ' remark into an empty TOKSK_RM.
            strSQL.AppendLine(" D12.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M32_TOKSK AS M32 ON ")
            strSQL.AppendLine(" M32.TOKSK_CD = D11.TOKSK_CD AND ")
            strSQL.AppendLine(" M32.KAISYA_CD = '" & gstrKaiCd & "' ")
            strSQL.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON ")
            strSQL.AppendLine(" M50.SOUKO_CD = D12.SOUKO_CD AND ")
            strSQL.AppendLine(" M50.KAISYA_CD = '" & gstrKaiCd & "' ")

            strSQL.AppendLine(" WHERE ")
            ' Every WHERE fragment ends in AND, and the unconditional company code line appended
            ' last closes the chain, so that line must stay the final condition whichever optional
            ' filters were added.
            strSQL.AppendLine(" D12.DENKU_CD IN ('510','520','530','591') AND ")
            strSQL.AppendLine(" D12.SOUKO_CD <> '' AND ")
            ' The enum value is written as a bare number. A row whose warehouse has no M50 match
            ' also fails this comparison, because SOUKO_KBN is then null.
            strSQL.AppendLine(" M50.SOUKO_KBN <> " & CType(FKDef.genmSoukoKbn.ZaikoNotNeed, String) & " AND ")

            With m_Joken

                ' Each optional filter is added only when its field is non-blank after trimming,
                ' but the untrimmed field is what goes into the SQL. Text values have single
                ' quotes doubled, so O'B becomes 'O''B'.
                If .HaiYmdFr.Trim <> "" Then
                    ' Both delivery date bounds are inclusive.
                    strSQL.AppendLine(" D11.HAIT_YMD >= '" & .HaiYmdFr.Replace("'", "''") & "' AND ")
                End If

                If .HaiYmdTo.Trim <> "" Then
                    strSQL.AppendLine(" D11.HAIT_YMD <= '" & .HaiYmdTo.Replace("'", "''") & "' AND ")
                End If

                '倉庫コード
                If .SoukoCd.Trim <> "" Then
                    strSQL.AppendLine(" D12.SOUKO_CD = '" & .SoukoCd.Replace("'", "''") & "' AND ")
                End If

                If .UriJigyouCd.Trim <> "" Then
                    strSQL.AppendLine(" D11.JIGYOU_CD = '" & .UriJigyouCd.Replace("'", "''") & "' AND ")
                End If

                '伝票番号（開始）
                If .DenNoFr.Trim <> "" Then
                    ' Slip numbers go through Val and are written unquoted. Val reads leading
                    ' digits, so "00120" gives 120 and "12A" gives 12, while text with no leading
                    ' digits gives 0.
                    strSQL.AppendLine(" D11.DEN_NO >= " & Val(.DenNoFr).ToString() & " AND ")
                End If

                '伝票番号（終了）
                If .DenNoTo.Trim <> "" Then
                    strSQL.AppendLine(" D11.DEN_NO <= " & Val(.DenNoTo).ToString() & " AND ")
                End If


                '出荷先コード
                If .TokskCd.Trim <> "" Then
                    strSQL.AppendLine(" D11.TOKSK_CD = '" & .TokskCd.Replace("'", "''") & "' AND ")
                End If

                '未検品のみ
                If .OnlyMiKenpin = True Then
                    ' OnlyMiKenpin is True after Initialize, so by default only lines whose
                    ' inspection flag equals the not-inspected enum value are listed.
                    strSQL.AppendLine(" D12.MEI_SYUKKA_KENPIN_FL = " & CType(FKDef.genmSyukkaKenpinFl.Mi, String) & " AND ")
                End If

                strSQL.AppendLine(" D11.KAISYA_CD = '" & gstrKaiCd & "' " & " ")


            End With

            ' Sorting by warehouse first, then delivery date, slip number and line number, keeps
            ' each slip's lines together within its warehouse.
            strSQL.AppendLine(" ORDER BY D12.SOUKO_CD, D11.HAIT_YMD, D11.DEN_NO, D12.LINE_NO  ")

            ' ExecuteAdapter fills PO_ds. A negative result is treated as a read failure and
            ' leaves the return value at -255 with a fixed message.
            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "出荷検品リスト") < 0 Then
                PO_ErrMsg = "出荷検品リストデータの読み込みに失敗しました"
                Exit Function
            End If

            GetData = 0

        Catch ex As Exception
            ' This StackTrace is built without the exception, so frame 0 is GetData itself and the
            ' message names this module and method, not the place that threw.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod().ReflectedType.ToString() & vbNewLine & sf.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' SQL条件格納用構造体
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure Joken

        '配送日付(開始)
        Public HaiYmdFr As String

        '配送日付(終了)
        Public HaiYmdTo As String

        '倉庫コード
        Public SoukoCd As String

        '売上事業コード
        Public UriJigyouCd As String

        '伝票番号（開始)
        Public DenNoFr As String

        '伝票番号（終了)
        Public DenNoTo As String

        '出荷先コード
        Public TokskCd As String

        '未検品のみ
        Public OnlyMiKenpin As Boolean

        ''' <summary>
        ''' 初期化処理
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()

            '配送日付(開始)
            HaiYmdFr = ""

            '配送日付(終了)
            HaiYmdTo = ""

            '倉庫コード
            SoukoCd = ""

            '売上事業コード
            '当事業以外表示しない場合
            If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                ' With the login-office setting active, the sales office filter starts as the
                ' input office code, so GetData restricts to it unless the field is cleared;
                ' otherwise it starts blank and all offices are listed.
                UriJigyouCd = gstrInpJigyou
            Else
                'すべて表示の場合
                UriJigyouCd = ""
            End If

            '伝票番号（開始)
            DenNoFr = ""

            '伝票番号（終了)
            DenNoTo = ""

            '出荷先コード
            TokskCd = ""

            '未検品のみ
            OnlyMiKenpin = True

        End Sub

    End Structure

End Module
