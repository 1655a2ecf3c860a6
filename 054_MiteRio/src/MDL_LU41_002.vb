''' <summary>
''' Builds a sales ranking table for the grouping chosen in m_Joken (customer, customer class,
''' product, product class, staff, department, site, product type, area or purpose) and adds
''' percentage columns plus two summary rows. GetData_Juni runs two queries through gcnnMain:
''' SubMakeSql returns one row per group with current- and prior-period amounts, and
''' SubMakeSqlZennenAll returns the prior-period total across all groups. SetOtherValue then ranks
''' the rows, fills in share, cumulative share and growth, folds rows beyond TopKensu into an その他
''' row, and appends a 合計 row. Progress and cancellation go through the shared m_frmSyori form.
''' Every step returns 0 on success and -255 otherwise, with the reason left in PO_ErrMsg.
''' </summary>
Module MDL_LU41_002
    Public Function GetData_Juni(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        Const THIS_METHOD_NAME As String = "GetData_Juni"
        ' The return value stays -255 unless every step completes, so any Exit Try below, or an
        ' exception, makes the caller see failure.
        Dim WT_DnpJyoutaiJyoutai As Integer = -255

        Try
            PO_ErrMsg = ""
            'バーを手動で動かす
            m_frmSyori.SetBarValue(1, 0, 0)

            ' A negative return from ExecuteAdapter is treated as failure. The ranking rows land
            ' in the first table of PO_ds, which every later step reads as Tables(0).
            If gcnnMain.ExecuteAdapter(SubMakeSql, PO_ds, "") < 0 Then
                PO_ErrMsg = "順位表データの読み込みに失敗しました"
                Exit Try
            End If

            ' The prior-period grand total goes into a separate table named ZenNen. Its query
            ' aggregates without GROUP BY and wraps the sum in IsNull, so it gives one row whose
            ' value is 0 when no sales match.
            If gcnnMain.ExecuteAdapter(SubMakeSqlZennenAll, PO_ds, "ZenNen") < 0 Then
                PO_ErrMsg = "前年全データの読み込みに失敗しました"
                Exit Try
            End If

            ' The total is kept in a local before the table is dropped. It becomes the starting
            ' amount for the その他 row's prior-period column and the 合計 row's prior-period value.
            Dim WT_ZenAllTotal As Decimal = 0D
            If PO_ds.Tables("ZenNen").Rows.Count > 0 Then
                WT_ZenAllTotal = CDec(PO_ds.Tables("ZenNen").Rows(0).Item("ZEN_ALL"))
            End If

            ' Removal by position assumes the ranking table is at index 0 and ZenNen at index 1,
            ' so PO_ds must hold no other tables on entry. Afterwards the caller gets back a
            ' dataset with only the ranking table.
            PO_ds.Tables.RemoveAt(1)

            'バー進捗
            m_frmSyori.CountUp(0)
            'コントロールを操作できるようにする
            Application.DoEvents()
            ' A cancel here ends the method with -255 and the cancel message. This method does not
            ' show that message itself; only SetOtherValue's Finally block displays a dialog.
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            ' When the query returns no groups, SetOtherValue is skipped. The table then stays
            ' empty, with no その他 or 合計 row, and the method still returns 0.
            If PO_ds.Tables(0).Rows.Count > 0 Then
                If SetOtherValue(PO_ds.Tables(0), WT_ZenAllTotal, PO_ErrMsg) < 0 Then Exit Try
            End If

            WT_DnpJyoutaiJyoutai = 0

        Catch ex As Exception
            ' A StackTrace created inside the Catch block has this method as frame 0. The message
            ' therefore names GetData_Juni and its module, not the frame where the exception was
            ' raised.
            Dim st As New Diagnostics.StackTrace()
            Dim sf As Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        End Try

        Return WT_DnpJyoutaiJyoutai

    End Function

    ''' <summary>
    ''' Works on the rows in the order the SQL sorted them. It first sums the ranked and secondary
    ''' amounts over all rows, then trims the tail beyond TopKensu into running totals. For each
    ''' kept row it sets rank, share of the grand total, running share and growth over the prior
    ''' period, checking for cancel on each row. Finally it appends the その他 and 合計 rows by position.
    ''' PI_TotalZen is the prior-period total across all groups from GetData_Juni.
    ''' </summary>
    Private Function SetOtherValue(ByRef PO_dt As DataTable, ByVal PI_TotalZen As Decimal, ByRef PO_ErrMsg As String) As Integer
        Const THIS_METHOD_NAME As String = "SetOtherValue"
        Dim WT_DnpJyoutaiJyoutai As Integer = -255

        ' These grand totals cover every row the query returned, including rows that are later
        ' moved into その他, so the 合計 row and every share are based on the full set.
        Dim WT_Total As Decimal = 0D
        Dim WT_TotalHojo As Decimal = 0D
        Dim WT_OtherKensu As Integer = 0

        ' Totals for rows removed by the TopKensu limit. OtherTotalZen instead starts from the
        ' all-group prior total and is reduced per kept row.
        Dim WT_OtherTotal As Decimal = 0D
        Dim WT_OtherTotalZen As Decimal = 0D
        Dim WT_OtherTotalHojo As Decimal = 0D

        Try
            Dim WT_TotalKousei As Decimal = 0D
            Dim WT_DetailKousei As Decimal = 0D

            WT_Total = 0D
            WT_TotalHojo = 0D
            ' The totals are summed before any trimming, so a kept row's share is its fraction of
            ' all groups, not of the kept rows only.
            For ii As Integer = 0 To PO_dt.Rows.Count - 1
                WT_Total = WT_Total + CDec(PO_dt.Rows(ii).Item("KOUMOKU_SEL"))
                WT_TotalHojo = WT_TotalHojo + CDec(PO_dt.Rows(ii).Item("KOUMOKU_HOJO"))
            Next

            '選択件数以下の明細をその他に移し、
            If m_Joken.SubJokenJuni.TopKensu <> 0 Then
                If PO_dt.Rows.Count > m_Joken.SubJokenJuni.TopKensu Then
                    WT_OtherKensu = PO_dt.Rows.Count - m_Joken.SubJokenJuni.TopKensu
                    ' The loop runs from the last index down to TopKensu so each RemoveAt does not
                    ' shift rows still to be visited. Example: 12 rows and TopKensu 10 give
                    ' OtherKensu 2; indices 11 and then 10 are summed and removed, leaving ranks 1
                    ' to 10.
                    For ii As Integer = PO_dt.Rows.Count - 1 To m_Joken.SubJokenJuni.TopKensu Step -1
                        WT_OtherTotal = WT_OtherTotal + CDec(PO_dt.Rows(ii).Item("KOUMOKU_SEL"))
                        WT_OtherTotalHojo = WT_OtherTotalHojo + CDec(PO_dt.Rows(ii).Item("KOUMOKU_HOJO"))
                        PO_dt.Rows.RemoveAt(ii)
                    Next
                End If
            End If
            ' Subtracting each kept row's prior amount from the all-group prior total leaves, for
            ' その他, the prior sales of every group not shown. This includes trimmed rows, groups
            ' dropped by Jogai_0, and sales whose key has no master row.
            WT_OtherTotalZen = PI_TotalZen


            'バー進捗をセット
            m_frmSyori.SetBarValue(PO_dt.Rows.Count - 1, 0, 0)
            For ii As Integer = 0 To PO_dt.Rows.Count - 1
                ' The rank is just the row position plus one, so its meaning depends on the ORDER
                ' BY chosen in SubMakeSql. For the code sort it is code order, not a ranking by
                ' amount.
                PO_dt.Rows(ii).Item("JUNI") = ii + 1

                ' A zero grand total would make the division fail. In that case the share is left
                ' blank and counts as 0 toward the running share, so RUIKEIHI shows 0%.
                If WT_Total = 0 Then
                    PO_dt.Rows(ii).Item("KOUSEIHI") = ""
                    WT_DetailKousei = 0D
                Else
                    ' Share is this row's ranked amount over the grand total, scaled to percent
                    ' and rounded to one decimal. Example: 250 of 1000 gives 25, rounded to 25.0
                    ' and shown as 25.0%.
                    WT_DetailKousei = (CDec(PO_dt.Rows(ii).Item("KOUMOKU_SEL")) / WT_Total) * 100D
                    WT_DetailKousei = COM07_RoundDecimal(WT_DetailKousei, 1, Com07_RoundKbn.UpDown, False)
                    PO_dt.Rows(ii).Item("KOUSEIHI") = Format(WT_DetailKousei, "#,##0.0") & "%"
                End If
                ' The running share adds up the rounded shares, not the raw amounts, so it can
                ' drift from an exact cumulative by rounding. Example: shares 25.0 and 12.5 give
                ' 37.5 on the second row.
                WT_TotalKousei = WT_TotalKousei + WT_DetailKousei

                ' Unlike KOUSEIHI, this value is converted with the Decimal's default string form
                ' and not with Format. Its text keeps whatever decimal scale the sum carries, and
                ' it has no thousands separator.
                PO_dt.Rows(ii).Item("RUIKEIHI") = WT_TotalKousei & "%"

                ' Growth is blank when the prior-period amount is 0, which avoids dividing by
                ' zero. That covers groups with no prior sales, whose KOUMOKU_ZEN the SQL set to 0
                ' through IsNull.
                If CDec(PO_dt.Rows(ii).Item("KOUMOKU_ZEN")) = 0 Then
                    PO_dt.Rows(ii).Item("NOBIRITU") = ""
                Else
                    ' WT_DetailKousei is reused for the growth ratio only after its share value
                    ' has been added to the running share, so this does not disturb RUIKEIHI.
                    ' Example: 1200 now against 1000 before gives 120.0%.
                    WT_DetailKousei = (CDec(PO_dt.Rows(ii).Item("KOUMOKU_SEL")) / CDec(PO_dt.Rows(ii).Item("KOUMOKU_ZEN"))) * 100D
                    WT_DetailKousei = COM07_RoundDecimal(WT_DetailKousei, 1, Com07_RoundKbn.UpDown, False)
                    PO_dt.Rows(ii).Item("NOBIRITU") = Format(WT_DetailKousei, "#,##0.0") & "%"
                End If
                WT_OtherTotalZen = WT_OtherTotalZen - CDec(PO_dt.Rows(ii).Item("KOUMOKU_ZEN"))

                'バー進捗
                m_frmSyori.CountUp(1)
                'コントロールを操作できるようにする
                Application.DoEvents()
                ' Cancelling here leaves the table with ranks and percentages filled for part of
                ' the rows and without the その他 and 合計 rows. The Finally block shows the cancel
                ' message, and -255 is returned.
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next

            'その他行の追加
            PO_dt.Rows.Add(Nothing, "その他", Format(WT_OtherKensu, "#,##0") & "件", "", WT_OtherTotal, CDec(100D - WT_TotalKousei) & "%", "100.0%", "", WT_OtherTotalZen, WT_OtherTotalHojo)

            '合計行の追加
            PO_dt.Rows.Add(Nothing, "合計", "", "", WT_Total, "", "", "", PI_TotalZen, WT_TotalHojo)

            WT_DnpJyoutaiJyoutai = 0

        Catch ex As Exception
            Dim st As New Diagnostics.StackTrace()
            Dim sf As Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name

        Finally
            ' The Finally block shows a dialog for both cancellation and exceptions, whenever
            ' PO_ErrMsg is non-empty. It relies on GetData_Juni having cleared PO_ErrMsg before
            ' the call.
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, "売上分析表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return WT_DnpJyoutaiJyoutai

    End Function

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a single-quoted SQL literal built by
    ''' concatenation. Example: O'Neil becomes O''Neil. Nothing becomes an empty string.
    ''' </summary>
    Private Function SqlEsc(ByVal PI_Value As String) As String
        If PI_Value Is Nothing Then Return ""
        Return PI_Value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Builds a template containing ##-prefixed placeholders and fills them at the end according to
    ''' m_Joken.Syukei. StringBuilder.Replace changes every occurrence, so a placeholder repeated in
    ''' both subqueries is filled in each. The loop creates two grouped subqueries: TOUNEN for the
    ''' current period and ZENNEN for the prior period. Both are LEFT JOINed to the group's master
    ''' table, so every master row appears, and IsNull turns missing sums into 0.
    ''' </summary>
    Private Function SubMakeSql() As String
        Const THIS_METHOD_NAME As String = "SubMakeSql"
        Dim WT_SB As New System.Text.StringBuilder

        WT_SB.Length = 0

        With m_Joken

            WT_SB.AppendLine("SELECT ")
            ' JUNI, KOUSEIHI, RUIKEIHI and NOBIRITU are empty placeholders that create the
            ' columns. SetOtherValue fills them, and its positional Rows.Add relies on this column
            ' order.
            WT_SB.AppendLine(" 0 AS JUNI, ")
            WT_SB.AppendLine(" ##コード AS GRP_CD, ")
            WT_SB.AppendLine(" ##略名 AS GRP_RM, ")
            WT_SB.AppendLine(" ##規格 AS KIKAKU, ")
            WT_SB.AppendLine(" IsNull(TOUNEN.KOUMOKU_SEL, 0) AS KOUMOKU_SEL, ")

            WT_SB.AppendLine(" '' AS KOUSEIHI, ")
            WT_SB.AppendLine(" '' AS RUIKEIHI, ")

            WT_SB.AppendLine(" '' AS NOBIRITU, ")
            WT_SB.AppendLine(" IsNull(ZENNEN.KOUMOKU_SEL, 0) AS KOUMOKU_ZEN, ")
            WT_SB.AppendLine(" IsNull(TOUNEN.KOUMOKU_HOJO, 0) AS KOUMOKU_HOJO ")

            WT_SB.AppendLine(" FROM ")
            WT_SB.AppendLine("##メインテーブル ")
            WT_SB.AppendLine("LEFT JOIN ")

            ' Iteration 0 produces the TOUNEN subquery over KikanFr to KikanTo. Iteration 1
            ' produces ZENNEN over the prior-period range, prefixed by a second LEFT JOIN.
            For ii As Integer = 0 To 1
                If ii = 0 Then
                    WT_SB.AppendLine("(SELECT ")
                Else
                    WT_SB.AppendLine("LEFT JOIN (SELECT ")
                End If

                WT_SB.AppendLine(" ##Keyコード AS GRP_CD, ")

                ' Koumoku chooses which amount is ranked (KOUMOKU_SEL) and which goes along as the
                ' secondary column (KOUMOKU_HOJO). Uri and Ara swap the two expressions; Sur ranks
                ' SUM(SUR) with SUM(ZEIOFF) as secondary.
                Select Case .SubJokenJuni.Koumoku
                    Case JuniKoumoku.Uri
                        WT_SB.AppendLine(" SUM(ZEIOFF) AS KOUMOKU_SEL,")
                        WT_SB.AppendLine(" (SUM(UB.ZEIOFF)-SUM(UB.GEN_ZEIOFF)) AS KOUMOKU_HOJO ")

                    Case JuniKoumoku.Ara
                        WT_SB.AppendLine(" (SUM(UB.ZEIOFF)-SUM(UB.GEN_ZEIOFF)) AS KOUMOKU_SEL,")
                        WT_SB.AppendLine(" SUM(ZEIOFF) AS KOUMOKU_HOJO ")

                    Case JuniKoumoku.Sur
                        WT_SB.AppendLine(" SUM(SUR) AS KOUMOKU_SEL,")
                        WT_SB.AppendLine(" SUM(ZEIOFF) AS KOUMOKU_HOJO ")
                End Select

                WT_SB.AppendLine("FROM ")
                WT_SB.AppendLine(" D11_URI_HD AS UH ")
                WT_SB.AppendLine(" INNER JOIN D12_URI_BD AS UB ON ")
                WT_SB.AppendLine(" UB.DATA_NO = UH.DATA_NO AND UB.KAISYA_CD = UH.KAISYA_CD ")
                WT_SB.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
                ' Sales lines whose voucher class has ZEIDEN_FL = 1 are left out, because the
                ' inner join keeps only classes that pass this test.
                WT_SB.AppendLine(" DN.ZEIDEN_FL <> 1 AND ")
                WT_SB.AppendLine(" DN.DENKU_CD = UB.DENKU_CD AND DN.KAISYA_CD = UB.KAISYA_CD ")
                WT_SB.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")
                ' With JisyaSyuturyoku.Nasi, customers whose TOKSK_SYUBETU is '1' are excluded.
                ' The condition sits in the join's ON clause, which has the same effect as a WHERE
                ' condition for an inner join.
                If .SubJokenJuni.Jisya = JisyaSyuturyoku.Nasi Then
                    WT_SB.AppendLine(" TK.TOKSK_SYUBETU <> '1' AND ")
                End If
                WT_SB.AppendLine(" TK.TOKSK_CD = UH.TOKSK_CD AND TK.KAISYA_CD = UH.KAISYA_CD ")

                ' The HN alias joined here is the one the Hin case's HIN_BNR_CD1 condition refers
                ' to. It is joined for that case alone: HinBnr1 joins HN itself, and the code
                ' stays in m_Joken after the grouping is changed.
                If .Syukei = SyukeiTaisyo.Hin AndAlso m_Joken.HinBnrCd1 <> "" Then
                    WT_SB.AppendLine(" INNER JOIN M52_HIN AS HN ON ")
                    WT_SB.AppendLine(" HN.HIN_CD = UB.HIN_CD AND HN.KAISYA_CD = UB.KAISYA_CD ")
                End If


                ' A LEFT JOIN keeps lines with no matching product type. Together with
                ' ISNULL(HNS.HIN_SYU_BNR,0) below, such lines are treated as classification 0.
                WT_SB.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
                WT_SB.AppendLine("  UB.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")

                ' Receives the extra join some groupings need to reach their key column, for
                ' example M32 for TokskBnr and HN for HinBnr1. Other groupings replace it with a
                ' blank.
                WT_SB.AppendLine(" ##売上データ追加結合テーブル")

                WT_SB.AppendLine("WHERE ")

                WT_SB.Append(" UH.KEIJO_FL = 1 AND ")


                ' The two subqueries differ only in this date range and in their alias, so the
                ' current and prior columns use the same filters.
                If ii = 0 Then
                    WT_SB.AppendLine(" (UH.DEN_YMD BETWEEN '" & SqlEsc(.KikanFr) & "' AND '" & SqlEsc(.KikanTo) & "') AND ")
                Else
                    WT_SB.AppendLine(" (UH.DEN_YMD BETWEEN '" & SqlEsc(.SubJokenJuni.KikanFr_Zen) & "' AND '" & SqlEsc(.SubJokenJuni.KikanTo_Zen) & "') AND ")
                End If

                If .SubJokenJuni.DenJigyouCd <> "" Then
                    WT_SB.AppendLine(" UH.JIGYOU_CD = '" & SqlEsc(.SubJokenJuni.DenJigyouCd) & "' AND ")
                End If

                ' These product-type filters are skipped when grouping by product type. Otherwise,
                ' chkRental = False removes classification 101, and chkSaleOther = False keeps
                ' only classification 101.
                If .Syukei <> SyukeiTaisyo.Hinsyu Then
                    If .chkRental = False Then
                        WT_SB.AppendLine(" ISNULL(HNS.HIN_SYU_BNR,0) <> 101 AND ")
                    End If
                    If .chkSaleOther = False Then
                        WT_SB.AppendLine(" ISNULL(HNS.HIN_SYU_BNR,0) = 101 AND ")
                    End If
                End If

                WT_SB.AppendLine(" UH.KEIJO_FL = 1 AND ")
                ' Every condition ends in AND, and the company-code test closes the chain. Each
                ' replacement for ##抜粋条件 must therefore be empty or end with " AND ".
                WT_SB.AppendLine(" ##抜粋条件")
                WT_SB.AppendLine(" UH.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "'")

                ' The grouping expression must match the ##Keyコード column selected above, because
                ' each Syukei case fills both with the same column.
                WT_SB.AppendLine(" GROUP BY ##グループ化コード ")
                If ii = 0 Then
                    WT_SB.AppendLine(") AS TOUNEN ")
                    WT_SB.AppendLine("##当年結合条件 ")
                Else
                    WT_SB.AppendLine(") AS ZENNEN ")
                    WT_SB.AppendLine("##前年結合条件 ")
                End If
            Next
            ' Rows with no current sales have a NULL TOUNEN.KOUMOKU_SEL, and NULL <> 0 is not
            ' true, so Jogai_0 drops both zero-sales and no-sales groups. The unqualified
            ' KAISYA_CD resolves to the master table, since the subqueries expose only GRP_CD and
            ' the two amounts.
            If .SubJokenJuni.Jogai_0 = True Then
                WT_SB.AppendLine("WHERE TOUNEN.KOUMOKU_SEL <> 0 AND KAISYA_CD ='" & SqlEsc(gstrKaiCd) & "' ")
            Else
                WT_SB.Append("WHERE KAISYA_CD ='" & SqlEsc(gstrKaiCd) & "' ")
            End If

            ' KOUMOKU_SEL here is the IsNull'd output column, so groups without sales sort as 0.
            ' This order is what SetOtherValue turns into the JUNI rank.
            Select Case .SubJokenJuni.SortCd
                Case JuniSort.Best
                    WT_SB.AppendLine("ORDER BY KOUMOKU_SEL DESC ")
                Case JuniSort.Worst
                    WT_SB.AppendLine("ORDER BY KOUMOKU_SEL ASC ")
                Case JuniSort.Cd
                    WT_SB.AppendLine("ORDER BY GRP_CD ASC ")
            End Select

            Select Case .Syukei
                Case SyukeiTaisyo.Toksk
                    WT_SB.Replace("##メインテーブル", "M32_TOKSK AS TK")
                    WT_SB.Replace("##当年結合条件", "ON TK.TOKSK_CD = TOUNEN.GRP_CD AND TK.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
                    WT_SB.Replace("##前年結合条件", "ON TK.TOKSK_CD = ZENNEN.GRP_CD AND TK.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
                    WT_SB.Replace("##コード", "TK.TOKSK_CD")
                    WT_SB.Replace("##略名", "TK.TOKSK_RM")
                    WT_SB.Replace("##規格", "''")

                    WT_SB.Replace("##Keyコード", "UH.TOKSK_CD")
                    WT_SB.Replace("##売上データ追加結合テーブル", " ")
                    WT_SB.Replace("##グループ化コード", " UH.TOKSK_CD ")
                    If m_Joken.TokskBnrCd <> "" Then
                        WT_SB.Replace("##抜粋条件", " TK.TOKSK_BNR_CD = '" & SqlEsc(m_Joken.TokskBnrCd) & "' AND ")
                    Else
                        WT_SB.Replace("##抜粋条件", "")
                    End If

                Case SyukeiTaisyo.TokskBnr
                    ' The master is the customer classes unioned with one 指定なし row with an empty
                    ' code. Customers whose TOKSK_BNR_CD is empty therefore join to that row
                    ' instead of being lost.
                    WT_SB.Replace("##メインテーブル", "((SELECT TB.KAISYA_CD, TB.TOKSK_BNR_CD, TB.TOKSK_BNR_NM FROM M31_TOKSK_BNR AS TB WHERE TB.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "')   UNION　 (SELECT M02.KAISYA_CD, '' AS TOKSK_BNR_CD, '指定なし' AS TIKU_NM FROM M02_KAISYA AS M02 WHERE M02.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "') ) AS M31")
                    WT_SB.Replace("##当年結合条件", "ON M31.TOKSK_BNR_CD = TOUNEN.GRP_CD AND M31.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
                    WT_SB.Replace("##前年結合条件", "ON M31.TOKSK_BNR_CD = ZENNEN.GRP_CD AND M31.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
                    WT_SB.Replace("##コード", "M31.TOKSK_BNR_CD")
                    WT_SB.Replace("##略名", "M31.TOKSK_BNR_NM")
                    WT_SB.Replace("##規格", "''")
                    ' The key comes from the M32 alias, which exists only because of the extra
                    ' join placed into ##売上データ追加結合テーブル on the next line.
                    WT_SB.Replace("##Keyコード", "M32.TOKSK_BNR_CD")
                    WT_SB.Replace("##売上データ追加結合テーブル", " INNER JOIN M32_TOKSK AS M32 ON " & " M32.TOKSK_CD = UH.TOKSK_CD AND M32.KAISYA_CD = UH.KAISYA_CD ")
                    WT_SB.Replace("##グループ化コード", " M32.TOKSK_BNR_CD ")
                    WT_SB.Replace("##抜粋条件", "")

                Case SyukeiTaisyo.Seqsk
                    ' Sales are grouped by each customer's SEQSK_CD. The customer master is joined
                    ' again as TK_OYA on that code to supply the displayed code and short name.
                    WT_SB.Replace("##メインテーブル", "M32_TOKSK AS TK_OYA")
                    WT_SB.Replace("##当年結合条件", "ON TK_OYA.TOKSK_CD = TOUNEN.GRP_CD AND TK_OYA.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
                    WT_SB.Replace("##前年結合条件", "ON TK_OYA.TOKSK_CD = ZENNEN.GRP_CD AND TK_OYA.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
                    WT_SB.Replace("##コード", "TK_OYA.TOKSK_CD")
                    WT_SB.Replace("##略名", "TK_OYA.TOKSK_RM")
                    WT_SB.Replace("##規格", "''")

                    WT_SB.Replace("##Keyコード", "TK.SEQSK_CD")
                    WT_SB.Replace("##売上データ追加結合テーブル", " ")
                    WT_SB.Replace("##グループ化コード", " TK.SEQSK_CD ")
                    If m_Joken.TokskBnrCd <> "" Then
                        WT_SB.Replace("##抜粋条件", " TK.TOKSK_BNR_CD = '" & SqlEsc(m_Joken.TokskBnrCd) & "' AND ")
                    Else
                        WT_SB.Replace("##抜粋条件", "")
                    End If

                Case SyukeiTaisyo.Hin
                    WT_SB.Replace("##メインテーブル", "M52_HIN AS HN")
                    WT_SB.Replace("##当年結合条件", "ON HN.HIN_CD = TOUNEN.GRP_CD AND HN.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
                    WT_SB.Replace("##前年結合条件", "ON HN.HIN_CD = ZENNEN.GRP_CD AND HN.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
                    WT_SB.Replace("##コード", "HN.HIN_CD")
                    WT_SB.Replace("##略名", "HN.HIN_RM")
                    ' Only the product grouping fills KIKAKU from a real column; every other case
                    ' supplies an empty literal.
                    WT_SB.Replace("##規格", "HN.HIN_NM2")

                    WT_SB.Replace("##Keyコード", "UB.HIN_CD")
                    WT_SB.Replace("##売上データ追加結合テーブル", " ")
                    WT_SB.Replace("##グループ化コード", " UB.HIN_CD ")
                    If m_Joken.HinBnrCd1 <> "" Then
                        ' HN is available here only because of the conditional join added earlier
                        ' for this case when HinBnrCd1 is set.
                        WT_SB.Replace("##抜粋条件", " HN.HIN_BNR_CD1 = '" & SqlEsc(m_Joken.HinBnrCd1) & "' AND ")
                    Else
                        WT_SB.Replace("##抜粋条件", "")
                    End If

                Case SyukeiTaisyo.HinBnr1
                    WT_SB.Replace("##メインテーブル", "M51_HIN_BNR AS HBN1")
                    ' HIN_BNR_KBN = '1' restricts the class master to the first product class
                    ' level, matching the HIN_BNR_CD1 key used in the subqueries.
                    WT_SB.Replace("##当年結合条件", "ON HBN1.HIN_BNR_CD = TOUNEN.GRP_CD AND HBN1.HIN_BNR_KBN = '1' AND HBN1.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
                    WT_SB.Replace("##前年結合条件", "ON HBN1.HIN_BNR_CD = ZENNEN.GRP_CD AND HBN1.HIN_BNR_KBN = '1' AND HBN1.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
                    WT_SB.Replace("##コード", "HBN1.HIN_BNR_CD")
                    WT_SB.Replace("##略名", "HBN1.HIN_BNR_NM")
                    WT_SB.Replace("##規格", "''")

                    WT_SB.Replace("##Keyコード", "HN.HIN_BNR_CD1")
                    WT_SB.Replace("##売上データ追加結合テーブル", " INNER JOIN M52_HIN AS HN ON " & " HN.HIN_CD = UB.HIN_CD AND HN.KAISYA_CD = UB.KAISYA_CD ")
                    WT_SB.Replace("##グループ化コード", " HN.HIN_BNR_CD1 ")
                    WT_SB.Replace("##抜粋条件", "")

                Case SyukeiTaisyo.Tanto
                    WT_SB.Replace("##メインテーブル", "M29_TANTO AS TN")
                    WT_SB.Replace("##当年結合条件", "ON TN.TAN_CD = TOUNEN.GRP_CD AND TN.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
                    WT_SB.Replace("##前年結合条件", "ON TN.TAN_CD = ZENNEN.GRP_CD AND TN.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
                    WT_SB.Replace("##コード", "TN.TAN_CD")
                    WT_SB.Replace("##略名", "TN.TAN_RM")
                    WT_SB.Replace("##規格", "''")

                    WT_SB.Replace("##Keyコード", "UH.TAN_CD")
                    WT_SB.Replace("##売上データ追加結合テーブル", " ")
                    WT_SB.Replace("##グループ化コード", " UH.TAN_CD ")
                    If m_Joken.BukaCd <> "" Then
                        ' When grouping by staff, a department code in m_Joken limits the sales
                        ' lines to that department.
                        WT_SB.Replace("##抜粋条件", " UH.BUKA_CD= '" & SqlEsc(m_Joken.BukaCd) & "' AND ")
                    Else
                        WT_SB.Replace("##抜粋条件", "")
                    End If

                Case SyukeiTaisyo.Buka
                    WT_SB.Replace("##メインテーブル", "M28_BUKA AS BK")
                    WT_SB.Replace("##当年結合条件", "ON BK.BUKA_CD = TOUNEN.GRP_CD AND BK.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
                    WT_SB.Replace("##前年結合条件", "ON BK.BUKA_CD = ZENNEN.GRP_CD AND BK.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
                    WT_SB.Replace("##コード", "BK.BUKA_CD")
                    WT_SB.Replace("##略名", "BK.BUKA_RM")
                    WT_SB.Replace("##規格", "''")

                    WT_SB.Replace("##Keyコード", "UH.BUKA_CD")
                    WT_SB.Replace("##売上データ追加結合テーブル", " ")
                    WT_SB.Replace("##グループ化コード", " UH.BUKA_CD ")
                    If m_Joken.JigyouCd <> "" Then
                        ' When grouping by department, a site code in m_Joken limits the sales
                        ' lines to that site, separately from the DenJigyouCd filter above.
                        WT_SB.Replace("##抜粋条件", " UH.JIGYOU_CD = '" & SqlEsc(m_Joken.JigyouCd) & "' AND ")
                    Else
                        WT_SB.Replace("##抜粋条件", "")
                    End If

                Case SyukeiTaisyo.Jigyou
                    WT_SB.Replace("##メインテーブル", "M20_JIGYOUSYO AS JG")
                    WT_SB.Replace("##当年結合条件", "ON JG.JIGYOU_CD = TOUNEN.GRP_CD AND JG.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
                    WT_SB.Replace("##前年結合条件", "ON JG.JIGYOU_CD = ZENNEN.GRP_CD AND JG.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
                    WT_SB.Replace("##コード", "JG.JIGYOU_CD")
                    WT_SB.Replace("##略名", "JG.JIGYOU_RM")
                    WT_SB.Replace("##規格", "''")

                    WT_SB.Replace("##Keyコード", "UH.JIGYOU_CD")
                    WT_SB.Replace("##売上データ追加結合テーブル", " ")
                    WT_SB.Replace("##グループ化コード", " UH.JIGYOU_CD ")
                    WT_SB.Replace("##抜粋条件", "")

                Case SyukeiTaisyo.Hinsyu
                    WT_SB.Replace("##メインテーブル", "M62_HIN_SYU AS HS")
                    WT_SB.Replace("##当年結合条件", "ON HS.HIN_SYU_CD = TOUNEN.GRP_CD AND HS.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
                    WT_SB.Replace("##前年結合条件", "ON HS.HIN_SYU_CD = ZENNEN.GRP_CD AND HS.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
                    WT_SB.Replace("##コード", "HS.HIN_SYU_CD")
                    WT_SB.Replace("##略名", "HS.HIN_SYU_RM")
                    WT_SB.Replace("##規格", "''")

                    WT_SB.Replace("##Keyコード", "UB.HIN_SYU_CD")
                    WT_SB.Replace("##売上データ追加結合テーブル", " ")
                    WT_SB.Replace("##グループ化コード", " UB.HIN_SYU_CD ")
                    WT_SB.Replace("##抜粋条件", "")

                Case SyukeiTaisyo.Tiku
                    ' As with customer classes, an extra 指定なし row with an empty code collects
                    ' sales whose area code is empty.
                    WT_SB.Replace("##メインテーブル", "((SELECT TI.KAISYA_CD, TI.TIKU_CD, TI.TIKU_NM FROM M27_TIKU AS TI WHERE TI.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "')   UNION　 (SELECT M02.KAISYA_CD, '' AS TIKU_CD, '指定なし' AS TIKU_NM FROM M02_KAISYA AS M02 WHERE M02.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "') ) AS M27")
                    WT_SB.Replace("##当年結合条件", "ON M27.TIKU_CD = TOUNEN.GRP_CD AND M27.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
                    WT_SB.Replace("##前年結合条件", "ON M27.TIKU_CD = ZENNEN.GRP_CD AND M27.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
                    WT_SB.Replace("##コード", "M27.TIKU_CD")
                    WT_SB.Replace("##略名", "M27.TIKU_NM")
                    WT_SB.Replace("##規格", "''")

                    WT_SB.Replace("##Keyコード", "UH.TIKU_CD")
                    WT_SB.Replace("##売上データ追加結合テーブル", " ")
                    WT_SB.Replace("##グループ化コード", " UH.TIKU_CD ")
                    WT_SB.Replace("##抜粋条件", "")

                Case SyukeiTaisyo.Mokuteki
                    ' Same union pattern as areas: sales with an empty purpose code match the 指定なし
                    ' row.
                    WT_SB.Replace("##メインテーブル", "((SELECT MT.KAISYA_CD, MT.MOKUTEKI_CD, MT.MOKUTEKI_NM FROM M71_MOKUTEKI AS MT WHERE MT.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "')   UNION　 (SELECT M02.KAISYA_CD, '' AS MOKUTEKI_CD, '指定なし' AS MOKUTEKI_NM FROM M02_KAISYA AS M02 WHERE M02.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "') ) AS M71")
                    WT_SB.Replace("##当年結合条件", "ON M71.MOKUTEKI_CD = TOUNEN.GRP_CD AND M71.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
                    WT_SB.Replace("##前年結合条件", "ON M71.MOKUTEKI_CD = ZENNEN.GRP_CD AND M71.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
                    WT_SB.Replace("##コード", "M71.MOKUTEKI_CD")
                    WT_SB.Replace("##略名", "M71.MOKUTEKI_NM")
                    WT_SB.Replace("##規格", "''")

                    WT_SB.Replace("##Keyコード", "UH.MOKUTEKI_CD")
                    WT_SB.Replace("##売上データ追加結合テーブル", " ")
                    WT_SB.Replace("##グループ化コード", " UH.MOKUTEKI_CD ")
                    WT_SB.Replace("##抜粋条件", "")
            End Select


        End With

        Return WT_SB.ToString
    End Function

    ''' <summary>
    ''' Computes one prior-period total across all groups. It uses the same joins and filters as the
    ''' ZENNEN subquery, but has no GROUP BY and no master-table join. Sales whose key has no master
    ''' row, and groups that Jogai_0 drops, are still counted, and SetOtherValue assigns them to
    ''' その他.
    ''' </summary>
    Private Function SubMakeSqlZennenAll() As String
        Const THIS_METHOD_NAME As String = "SubMakeSqlZennenAll"
        Dim WT_SB As New System.Text.StringBuilder

        WT_SB.Length = 0


        With m_Joken

            WT_SB.AppendLine("SELECT ")

            Select Case .SubJokenJuni.Koumoku
                Case JuniKoumoku.Uri
                    ' IsNull around the aggregate gives 0 instead of NULL when nothing matches, so
                    ' GetData_Juni's CDec conversion always gets a number.
                    WT_SB.AppendLine(" IsNull(SUM(ZEIOFF), 0) AS ZEN_ALL ")
                Case JuniKoumoku.Ara
                    WT_SB.AppendLine(" IsNull((SUM(UB.ZEIOFF)-SUM(UB.GEN_ZEIOFF)), 0) AS ZEN_ALL ")
                Case JuniKoumoku.Sur
                    WT_SB.AppendLine(" IsNull(SUM(SUR), 0) AS ZEN_ALL ")
            End Select
            WT_SB.AppendLine("FROM ")
            WT_SB.AppendLine(" D11_URI_HD AS UH ")
            WT_SB.AppendLine(" INNER JOIN D12_URI_BD AS UB ON ")
            WT_SB.AppendLine(" UB.DATA_NO = UH.DATA_NO AND UB.KAISYA_CD = UH.KAISYA_CD ")
            WT_SB.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
            WT_SB.AppendLine(" DN.ZEIDEN_FL <> 1 AND ")
            WT_SB.AppendLine(" DN.DENKU_CD = UB.DENKU_CD AND DN.KAISYA_CD = UB.KAISYA_CD ")
            WT_SB.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")
            If .SubJokenJuni.Jisya = JisyaSyuturyoku.Nasi Then
                WT_SB.AppendLine(" TK.TOKSK_SYUBETU <> '1' AND ")
            End If
            WT_SB.AppendLine(" TK.TOKSK_CD = UH.TOKSK_CD AND TK.KAISYA_CD = UH.KAISYA_CD ")

            ' The HN join mirrors SubMakeSql so that the HIN_BNR_CD1 filter used for the Hin case
            ' has its alias.
            If .Syukei = SyukeiTaisyo.Hin AndAlso m_Joken.HinBnrCd1 <> "" Then
                WT_SB.AppendLine(" INNER JOIN M52_HIN AS HN ON ")
                WT_SB.AppendLine(" HN.HIN_CD = UB.HIN_CD AND HN.KAISYA_CD = UB.KAISYA_CD ")
            End If

            WT_SB.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
            WT_SB.AppendLine(" UB.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "' ")
            WT_SB.AppendLine(" ##売上データ追加結合テーブル")

            WT_SB.AppendLine("WHERE ")

            WT_SB.Append(" UH.KEIJO_FL = 1 AND ")

            WT_SB.AppendLine(" (UH.DEN_YMD BETWEEN '" & SqlEsc(.SubJokenJuni.KikanFr_Zen) & "' AND '" & SqlEsc(.SubJokenJuni.KikanTo_Zen) & "') AND ")

            If .SubJokenJuni.DenJigyouCd <> "" Then
                WT_SB.AppendLine(" UH.JIGYOU_CD = '" & SqlEsc(.SubJokenJuni.DenJigyouCd) & "' AND ")
            End If

            If .Syukei <> SyukeiTaisyo.Hinsyu Then
                If .chkRental = False Then
                    WT_SB.AppendLine(" ISNULL(HNS.HIN_SYU_BNR,0) <> 101 AND ")
                End If
                If .chkSaleOther = False Then
                    WT_SB.AppendLine(" ISNULL(HNS.HIN_SYU_BNR,0) = 101 AND ")
                End If
            End If

            WT_SB.AppendLine(" ##抜粋条件")
            WT_SB.AppendLine(" UH.KAISYA_CD = '" & SqlEsc(gstrKaiCd) & "'")

            ' Only the extra-join and filter placeholders exist in this query, and each case fills
            ' them exactly as the matching case in SubMakeSql does, so the total uses the same
            ' filters as the ZENNEN subquery.
            Select Case .Syukei
                Case SyukeiTaisyo.Toksk
                    WT_SB.Replace("##売上データ追加結合テーブル", " ")
                    If m_Joken.TokskBnrCd <> "" Then
                        WT_SB.Replace("##抜粋条件", " TK.TOKSK_BNR_CD = '" & SqlEsc(m_Joken.TokskBnrCd) & "' AND ")
                    Else
                        WT_SB.Replace("##抜粋条件", "")
                    End If

                Case SyukeiTaisyo.TokskBnr
                    WT_SB.Replace("##売上データ追加結合テーブル", " INNER JOIN M32_TOKSK AS M32 ON " & " M32.TOKSK_CD = UH.TOKSK_CD AND M32.KAISYA_CD = UH.KAISYA_CD ")
                    WT_SB.Replace("##抜粋条件", "")

                Case SyukeiTaisyo.Seqsk
                    WT_SB.Replace("##売上データ追加結合テーブル", " ")
                    If m_Joken.TokskBnrCd <> "" Then
                        WT_SB.Replace("##抜粋条件", " TK.TOKSK_BNR_CD = '" & SqlEsc(m_Joken.TokskBnrCd) & "' AND ")
                    Else
                        WT_SB.Replace("##抜粋条件", "")
                    End If

                Case SyukeiTaisyo.Hin
                    WT_SB.Replace("##売上データ追加結合テーブル", " ")
                    If m_Joken.HinBnrCd1 <> "" Then
                        WT_SB.Replace("##抜粋条件", " HN.HIN_BNR_CD1 = '" & SqlEsc(m_Joken.HinBnrCd1) & "' AND ")
                    Else
                        WT_SB.Replace("##抜粋条件", "")
                    End If

                Case SyukeiTaisyo.HinBnr1
                    WT_SB.Replace("##売上データ追加結合テーブル", " INNER JOIN M52_HIN AS HN ON " & " HN.HIN_CD = UB.HIN_CD AND HN.KAISYA_CD = UB.KAISYA_CD ")
                    WT_SB.Replace("##抜粋条件", "")

                Case SyukeiTaisyo.Tanto
                    WT_SB.Replace("##売上データ追加結合テーブル", " ")
                    If m_Joken.BukaCd <> "" Then
                        WT_SB.Replace("##抜粋条件", " UH.BUKA_CD= '" & SqlEsc(m_Joken.BukaCd) & "' AND ")
                    Else
                        WT_SB.Replace("##抜粋条件", "")
                    End If

                Case SyukeiTaisyo.Buka
                    WT_SB.Replace("##売上データ追加結合テーブル", " ")
                    If m_Joken.JigyouCd <> "" Then
                        WT_SB.Replace("##抜粋条件", " UH.JIGYOU_CD = '" & SqlEsc(m_Joken.JigyouCd) & "' AND ")
                    Else
                        WT_SB.Replace("##抜粋条件", "")
                    End If

                Case SyukeiTaisyo.Jigyou
                    WT_SB.Replace("##売上データ追加結合テーブル", " ")
                    WT_SB.Replace("##抜粋条件", "")

                Case SyukeiTaisyo.Hinsyu
                    WT_SB.Replace("##売上データ追加結合テーブル", " ")
                    WT_SB.Replace("##抜粋条件", "")

                Case SyukeiTaisyo.Tiku
                    WT_SB.Replace("##売上データ追加結合テーブル", " ")
                    WT_SB.Replace("##抜粋条件", "")

                Case SyukeiTaisyo.Mokuteki
                    WT_SB.Replace("##売上データ追加結合テーブル", " ")
                    WT_SB.Replace("##抜粋条件", "")
            End Select
        End With

        Return WT_SB.ToString
    End Function
End Module
