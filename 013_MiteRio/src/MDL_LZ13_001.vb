' Builds a per-terminal stock work table and reads it back as report data for four stock-list
' layouts. FncMakeWkTbl_1 deletes the terminal's rows and then runs the FncMakeWk1_* SQL steps in
' a fixed order, because each later step reads columns that earlier ones wrote. One GetData_*
' function then queries that table through SubMakeSql_ReadWk1. It fills one DataTable per group
' and appends a company-total row to the last table. The steps share m_Joken, the terminal and
' company codes and the progress form m_frmSyori, and report failure as -255 with a message.
Imports VBReport.Shared
Imports FarPoint.Win.Spread

Module MDL_LZ13_001

    ''' <summary>
    ''' Returns 0 when every warehouse table and the company-total row were loaded; otherwise
    ''' returns -255 with PO_ErrMsg set. On a cancel or a failed query, PO_ds keeps the tables read
    ''' so far. The work table must already be built by FncMakeWkTbl_1, and the SQL requested here
    ''' filters by warehouse only when m_Joken.Tyohyo is SoukoHin.
    ''' </summary>
    Public Function GetData_SoukoHin(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim objSqlText As New Text.StringBuilder()
        ' -255 is the failure result. It becomes 0 only after the last step, so every Exit Try and
        ' every exception returns failure.
        Dim FncRet As Integer = -255
        Dim readDS As DataSet = Nothing

        Try
            ' Cleared first, so a successful call hands back an empty message.
            PO_ErrMsg = ""

            objSqlText.Length = 0
            ' The distinct warehouse codes in this terminal's work rows drive the loop below, and
            ' each code becomes its own DataTable.
            objSqlText.AppendLine("SELECT DISTINCT SOUKO_CD FROM WLZ13_EIZAIKO_1 WHERE ")
            objSqlText.AppendLine(" TANID = '" & gstrTanmatu & "' ")
            objSqlText.AppendLine("ORDER BY SOUKO_CD ")

            readDS = New DataSet
            ' Only Tables(0) of readDS is read afterwards, so the name passed here does not
            ' matter.
            If gcnnMain.ExecuteAdapter(objSqlText.ToString, readDS, "") < 0 Then
                PO_ErrMsg = "倉庫の読み込みに失敗しました（倉庫別商品コード順）"
                Exit Try
            End If

            ' The progress bar maximum is the number of warehouses, and the loop advances it once
            ' per warehouse.
            m_frmSyori.SetBarValue(readDS.Tables(0).Rows.Count, 0, 0)
            For i As Integer = 0 To readDS.Tables(0).Rows.Count - 1

                Dim strSCd As String = readDS.Tables(0).Rows(i)("SOUKO_CD").ToString.Trim
                ' A blank code is replaced by a full-width space, so each group gets a non-empty
                ' DataTable name to fill and to look up afterwards.
                If strSCd = "" Then strSCd = "　"

                objSqlText.Length = 0
                objSqlText.AppendLine("SELECT * FROM ((")
                ' Detail rows (SORT_KEY2 0) and the warehouse total row (SORT_KEY2 1) are unioned.
                ' Because SORT_KEY2 differs, UNION's duplicate removal cannot merge a total into a
                ' detail row, and the ORDER BY puts the total after that warehouse's details.
                objSqlText.AppendLine(SubMakeSql_ReadWk1("", strSCd))
                objSqlText.AppendLine(") UNION (")
                objSqlText.AppendLine(SubMakeSql_ReadWk1("グループ計", strSCd))
                objSqlText.AppendLine(")) AS A2 ")
                objSqlText.AppendLine(" ORDER BY SORT_KEY1, GROUP_CD, SORT_KEY2, HIN_CD")

                ' The result lands in a table named after the warehouse code, which is why the
                ' next check can find it by strSCd.
                If gcnnMain.ExecuteAdapter(objSqlText.ToString, PO_ds, strSCd) < 0 Then
                    PO_ErrMsg = "営業在庫一覧データの読み込みに失敗しました（倉庫別商品コード順）"
                    Exit Try
                End If

                ' A warehouse whose rows were all removed by SubMakeSql_ReadWk1's filters is
                ' dropped, so every table left in PO_ds has at least one row.
                If PO_ds.Tables(strSCd).Rows.Count = 0 Then
                    PO_ds.Tables.Remove(strSCd)
                End If

                m_frmSyori.CountUp(1)
                ' DoEvents lets the progress form repaint and handle a click on its cancel button
                ' before CancelClicked is tested.
                System.Windows.Forms.Application.DoEvents()
                ' A cancel returns -255 with the stop message, and the tables already loaded stay
                ' in PO_ds.
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If

            Next i
            ' Disposed here on the normal path; the Finally block covers the exits taken through
            ' Exit Try or an exception.
            readDS.Dispose()
            readDS = Nothing

            ' The company total is fetched only when at least one warehouse table survived. With
            ' no data, PO_ds stays empty and the function still returns 0.
            If PO_ds.Tables.Count > 0 Then

                objSqlText.Length = 0
                ' The company-total query has no group filter and no GROUP BY, so SQL returns one
                ' aggregate row even when no work row matches. That makes Rows(0) below available.
                objSqlText.AppendLine(SubMakeSql_ReadWk1("会社計", ""))
                If gcnnMain.ExecuteAdapter(objSqlText.ToString, PO_ds, "会社計") < 0 Then
                    PO_ErrMsg = "営業在庫一覧データの読み込みに失敗しました（倉庫別商品コード順　会社計）"
                    Exit Try
                End If
                ' After the fill, 会社計 is the last table, so Count - 2 is the last warehouse table.
                ' The total row is appended there and the temporary table is removed. Example:
                ' warehouse tables A and B plus 会社計 give Count 3, so the row goes to index 1,
                ' table B.
                PO_ds.Tables(PO_ds.Tables.Count - 2).ImportRow(PO_ds.Tables("会社計").Rows(0))
                PO_ds.Tables.Remove("会社計")

            End If

            FncRet = 0

        Catch ex As Exception
            ' GetFrame(0) is this method's own frame, so the message holds the exception text
            ' followed by the module type and this function's name.
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        objStackFrame.GetMethod.ReflectedType.ToString() & vbNewLine & _
                        objStackFrame.GetMethod.Name

        Finally
            ' readDS is still set only when the loop was left early or an exception occurred. A
            ' failing Dispose is swallowed, so cleanup cannot change the result already decided.
            If Not readDS Is Nothing Then
                Try
                    readDS.Dispose()
                    readDS = Nothing
                Catch ex As Exception
                End Try
            End If
        End Try

        Return FncRet

    End Function

    ''' <summary>
    ''' Same flow as GetData_SoukoHin but grouped by product. Each distinct HIN_CD gets its own
    ''' DataTable whose detail rows are that product's warehouses, because SubMakeSql_ReadWk1 moves
    ''' SOUKO_CD/SOUKO_RM into the HIN_CD/HIN_NM columns for the HinSouko layout.
    ''' </summary>
    Public Function GetData_HinSouko(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim objSqlText As New Text.StringBuilder()
        Dim FncRet As Integer = -255
        Dim readDS As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            objSqlText.Length = 0
            objSqlText.AppendLine("SELECT DISTINCT HIN_CD FROM WLZ13_EIZAIKO_1 WHERE ")
            objSqlText.AppendLine(" TANID = '" & gstrTanmatu & "' ")
            objSqlText.AppendLine("ORDER BY HIN_CD ")

            readDS = New DataSet
            ' Any negative ExecuteAdapter result is treated as a failed read of the product list.
            If gcnnMain.ExecuteAdapter(objSqlText.ToString, readDS, "") < 0 Then
                PO_ErrMsg = "商品の読み込みに失敗しました（商品別倉庫コード順）"
                Exit Try
            End If

            ' One progress step per product.
            m_frmSyori.SetBarValue(readDS.Tables(0).Rows.Count, 0, 0)
            For i As Integer = 0 To readDS.Tables(0).Rows.Count - 1

                ' SubMakeSql_ReadWk1 compares this value with A.HIN_CD, the real product code,
                ' whichever order m_Joken.HinJun selects.
                Dim strSCd As String = readDS.Tables(0).Rows(i)("HIN_CD").ToString.Trim
                If strSCd = "" Then strSCd = "　"

                objSqlText.Length = 0
                objSqlText.AppendLine("SELECT * FROM ((")
                objSqlText.AppendLine(SubMakeSql_ReadWk1("", strSCd))
                objSqlText.AppendLine(") UNION (")
                objSqlText.AppendLine(SubMakeSql_ReadWk1("グループ計", strSCd))
                objSqlText.AppendLine(")) AS A2 ")
                objSqlText.AppendLine(" ORDER BY SORT_KEY1, GROUP_CD, SORT_KEY2, HIN_CD")

                ' The per-product table is named after the product code, so the Rows.Count check
                ' below can look it up by that code.
                If gcnnMain.ExecuteAdapter(objSqlText.ToString, PO_ds, strSCd) < 0 Then
                    PO_ErrMsg = "営業在庫一覧データの読み込みに失敗しました（商品別倉庫コード順）"
                    Exit Try
                End If

                If PO_ds.Tables(strSCd).Rows.Count = 0 Then
                    PO_ds.Tables.Remove(strSCd)
                End If

                m_frmSyori.CountUp(1)
                System.Windows.Forms.Application.DoEvents()
                ' A cancel returns -255 with the stop message, and the product tables loaded so
                ' far remain in PO_ds.
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If

            Next i

            ' readDS is not disposed before this step in this variant; the Finally block releases
            ' it.
            If PO_ds.Tables.Count > 0 Then

                objSqlText.Length = 0
                objSqlText.AppendLine(SubMakeSql_ReadWk1("会社計", ""))
                If gcnnMain.ExecuteAdapter(objSqlText.ToString, PO_ds, "会社計") < 0 Then
                    PO_ErrMsg = "営業在庫一覧データの読み込みに失敗しました（商品別倉庫コード順　会社計）"
                    Exit Try
                End If
                ' Same Count - 2 rule: the company-total row is appended to the last product
                ' table, then the temporary table is removed.
                PO_ds.Tables(PO_ds.Tables.Count - 2).ImportRow(PO_ds.Tables("会社計").Rows(0))
                PO_ds.Tables.Remove("会社計")

            End If

            FncRet = 0

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        objStackFrame.GetMethod.ReflectedType.ToString() & vbNewLine & _
                        objStackFrame.GetMethod.Name

        Finally
            If Not readDS Is Nothing Then
                Try
                    readDS.Dispose()
                    readDS = Nothing
                Catch ex As Exception
                End Try
            End If
        End Try

        Return FncRet

    End Function

    ''' <summary>
    ''' Single-table variant for the product layout. All detail rows come back in one DataTable,
    ''' with no per-group loop and no group-total rows, and the company total is then appended to
    ''' it. No progress update or cancel check is made here.
    ''' </summary>
    Public Function GetData_Hin(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim objSqlText As New Text.StringBuilder()
        Dim FncRet As Integer = -255

        Try
            PO_ErrMsg = ""

            objSqlText.Length = 0
            ' Both arguments are empty, which asks for detail rows with no group condition; the
            ' Hin layout adds none in any case.
            objSqlText.AppendLine(SubMakeSql_ReadWk1("", ""))
            objSqlText.AppendLine(" ORDER BY SORT_KEY1, GROUP_CD, SORT_KEY2, HIN_CD")

            If gcnnMain.ExecuteAdapter(objSqlText.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "営業在庫一覧データの読み込みに失敗しました（商品コード順）"
                Exit Try
            End If

            ' An empty result is removed, so Tables.Count is 0 and the company total is skipped.
            ' The caller then gets 0 with an empty DataSet.
            If PO_ds.Tables(0).Rows.Count = 0 Then
                PO_ds.Tables.RemoveAt(0)
            End If

            If PO_ds.Tables.Count > 0 Then
                objSqlText.Length = 0
                objSqlText.AppendLine(SubMakeSql_ReadWk1("会社計", ""))
                If gcnnMain.ExecuteAdapter(objSqlText.ToString, PO_ds, "会社計") < 0 Then
                    PO_ErrMsg = "営業在庫一覧データの読み込みに失敗しました（商品コード順　会社計）"
                    Exit Try
                End If
                ' With one detail table plus 会社計, Count - 2 is 0, which is the detail table.
                PO_ds.Tables(PO_ds.Tables.Count - 2).ImportRow(PO_ds.Tables("会社計").Rows(0))
                PO_ds.Tables.Remove("会社計")
            End If

            FncRet = 0

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        objStackFrame.GetMethod.ReflectedType.ToString() & vbNewLine & _
                        objStackFrame.GetMethod.Name

        End Try

        Return FncRet

    End Function

    ''' <summary>
    ''' Same flow as GetData_SoukoHin, grouped by classification-1 code. The distinct code list is
    ''' narrowed to m_Joken.BnrCdFr..BnrCdTo when those bounds are set, using the same bounds that
    ''' FncMakeWk1_All applied to the base rows in this layout.
    ''' </summary>
    Public Function GetData_Bnr1Hin(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim objSqlText As New Text.StringBuilder()
        Dim FncRet As Integer = -255
        Dim readDS As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            objSqlText.Length = 0
            objSqlText.AppendLine("SELECT DISTINCT HIN_BNR_CD1 FROM WLZ13_EIZAIKO_1 WHERE ")
            ' Each optional range clause ends in AND, so the mandatory TANID condition always
            ' closes the WHERE. With both bounds empty, only the terminal filter remains.
            If m_Joken.BnrCdFr <> "" Then
                objSqlText.AppendLine(" HIN_BNR_CD1 >= '" & FncSqlStr(m_Joken.BnrCdFr) & "' AND ")
            End If
            If m_Joken.BnrCdTo <> "" Then
                objSqlText.AppendLine(" HIN_BNR_CD1 <= '" & FncSqlStr(m_Joken.BnrCdTo) & "' AND ")
            End If
            ' Append without a line break is enough here, because each fragment carries its own
            ' surrounding spaces.
            objSqlText.Append(" TANID = '" & gstrTanmatu & "' ")
            objSqlText.Append("ORDER BY HIN_BNR_CD1 ")

            readDS = New DataSet
            If gcnnMain.ExecuteAdapter(objSqlText.ToString, readDS, "") < 0 Then
                ' gstrHIN_BNR1 supplies the classification label used in this message.
                PO_ErrMsg = gstrHIN_BNR1 & "の読み込みに失敗しました（" & gstrHIN_BNR1 & "別商品コード順）"
                Exit Try
            End If

            m_frmSyori.SetBarValue(readDS.Tables(0).Rows.Count, 0, 0)
            For i As Integer = 0 To readDS.Tables(0).Rows.Count - 1

                Dim strSCd As String = readDS.Tables(0).Rows(i)("HIN_BNR_CD1").ToString.Trim
                ' A blank classification code becomes a full-width space for the table name.
                ' SubMakeSql_ReadWk1 trims the value for this layout, and .NET Trim removes the
                ' full-width space, so the filter then compares against an empty string.
                If strSCd = "" Then strSCd = "　"

                objSqlText.Length = 0
                objSqlText.Append("SELECT * FROM ((")
                ' Same detail-plus-group-total union as the warehouse variant, joined without line
                ' breaks; the fragments' own spaces keep the SQL tokens apart.
                objSqlText.Append(SubMakeSql_ReadWk1("", strSCd))
                objSqlText.Append(") UNION (")
                objSqlText.Append(SubMakeSql_ReadWk1("グループ計", strSCd))
                objSqlText.Append(")) AS A2 ")
                objSqlText.Append(" ORDER BY SORT_KEY1, GROUP_CD, SORT_KEY2, HIN_CD")

                If gcnnMain.ExecuteAdapter(objSqlText.ToString, PO_ds, strSCd) < 0 Then
                    PO_ErrMsg = "営業在庫一覧データの読み込みに失敗しました（分類１別商品コード順）"
                    Exit Try
                End If

                ' Classification groups with no surviving rows are dropped, so the Count - 2 step
                ' below lands on a non-empty table.
                If PO_ds.Tables(strSCd).Rows.Count = 0 Then
                    PO_ds.Tables.Remove(strSCd)
                End If

                m_frmSyori.CountUp(1)
                System.Windows.Forms.Application.DoEvents()
                If m_frmSyori.CancelClicked = True Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If

            Next i
            readDS.Dispose()
            readDS = Nothing

            ' Skipped when no classification produced rows, leaving PO_ds empty with result 0.
            If PO_ds.Tables.Count > 0 Then

                objSqlText.Length = 0
                objSqlText.Append(SubMakeSql_ReadWk1("会社計", ""))
                If gcnnMain.ExecuteAdapter(objSqlText.ToString, PO_ds, "会社計") < 0 Then
                    PO_ErrMsg = "営業在庫一覧データの読み込みに失敗しました（分類１別商品コード順　会社計）"
                    Exit Try
                End If
                ' The total row goes to the last classification table, and the temporary 会社計 table
                ' is then removed.
                PO_ds.Tables(PO_ds.Tables.Count - 2).ImportRow(PO_ds.Tables("会社計").Rows(0))
                PO_ds.Tables.Remove("会社計")

            End If

            FncRet = 0

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        objStackFrame.GetMethod.ReflectedType.ToString() & vbNewLine & _
                        objStackFrame.GetMethod.Name

        Finally
            If Not readDS Is Nothing Then
                Try
                    readDS.Dispose()
                    readDS = Nothing
                Catch ex As Exception
                End Try
            End If
        End Try

        Return FncRet

    End Function
    ''' <summary>
    ''' Builds, but does not run, the SELECT that reads the work table for the current
    ''' m_Joken.Tyohyo layout. PI_DataType "" gives detail rows, "グループ計" one total row per group and
    ''' "会社計" a single total row. PI_GroupCd limits the rows to one group except for the company
    ''' total. The query has three levels: an inner aggregation of WLZ13_EIZAIKO_1 per layout key
    ''' (A, wrapped as AA and joined to the price subquery ZAI for Hin and Bnr1Hin), the filter
    ''' level A1, and the outer SELECT that renames columns into the fixed report shape.
    ''' </summary>
    Public Function SubMakeSql_ReadWk1(ByVal PI_DataType As String, _
                                       ByVal PI_GroupCd As String) As String

        Dim objSqlText As New Text.StringBuilder()

        objSqlText.Length = 0
        objSqlText.AppendLine("SELECT ")
        ' Total rows use the same column list as detail rows but fill text columns with blanks and
        ' price and flag with NULL, so a UNION with the detail query lines up column by column.
        If PI_DataType = "会社計" Or PI_DataType = "グループ計" Then
            If PI_DataType = "会社計" Then
                ' The sort keys mark the row kind: 0/0 for detail, 0/1 for a group total and 10/10
                ' for the company total. The company row is appended by ImportRow at the end of a
                ' table anyway.
                objSqlText.AppendLine(" 10 AS SORT_KEY1, ")
                objSqlText.AppendLine(" 10 AS SORT_KEY2, ")
                objSqlText.AppendLine(" '' AS HIN_CD_HIHYOJI, ")
                objSqlText.AppendLine(" '' AS GROUP_CD, '' AS GROUP_NM,")
            Else
                objSqlText.AppendLine(" 0 AS SORT_KEY1, ")
                objSqlText.AppendLine(" 1 AS SORT_KEY2, ")
                objSqlText.AppendLine(" '' AS HIN_CD_HIHYOJI, ")
                ' The group total carries the group's own code and name in GROUP_CD/GROUP_NM, so
                ' it sorts inside its group. These columns match the GROUP BY added at the end of
                ' the query for the same layout.
                Select Case m_Joken.Tyohyo
                    Case TyohyoSyu.Hin
                        objSqlText.AppendLine(" '' AS GROUP_CD, '' AS GROUP_NM,")
                    Case TyohyoSyu.SoukoHin
                        objSqlText.AppendLine(" SOUKO_CD AS GROUP_CD, SOUKO_RM AS GROUP_NM,")
                    Case TyohyoSyu.HinSouko
                        objSqlText.AppendLine(" HIN_CD AS GROUP_CD, HIN_NM AS GROUP_NM,")
                    Case TyohyoSyu.Bnr1Hin
                        objSqlText.AppendLine(" HIN_BNR_CD1 AS GROUP_CD, HIN_BNR_NM1 AS GROUP_NM,")
                End Select
            End If
            ' Total rows have an empty HIN_CD, so within a group they depend on SORT_KEY2, not
            ' HIN_CD, to sort after the details.
            objSqlText.AppendLine(" '' AS HIN_CD, ")

            If PI_DataType = "会社計" Then
                objSqlText.AppendLine("('＊　" & gstrKaiRyk & "計　＊') AS HIN_NM, ")
            Else
                ' The Hin case adds no label. GetData_Hin requests only detail rows and the
                ' company total, never a group total.
                Select Case m_Joken.Tyohyo
                    Case TyohyoSyu.Hin
                    Case TyohyoSyu.SoukoHin
                        objSqlText.AppendLine("('＊　' + SOUKO_RM + '計　＊') AS HIN_NM, ")
                    Case TyohyoSyu.HinSouko
                        objSqlText.AppendLine("('＊　' + HIN_NM + '計　＊') AS HIN_NM, ")
                    Case TyohyoSyu.Bnr1Hin
                        objSqlText.AppendLine("('＊　' + HIN_BNR_NM1 + '計　＊') AS HIN_NM, ")
                End Select
            End If
            ' Price, costing label, flag and dates mean nothing on a total row and are blanked.
            ' The summed KON_ZAN_KIN carries the total amount.
            objSqlText.AppendLine(" '' AS TANA_HOU_NM,")
            objSqlText.AppendLine(" NULL AS TANKA,")
            ' Each total column is the sum of the already-aggregated A1 rows that passed the
            ' filters, so a total equals the sum of the detail rows printed above it.
            objSqlText.AppendLine(" SUM(ZEN_ZAN_SUR) AS ZEN_ZAN_SUR,")
            objSqlText.AppendLine(" SUM(SIR_SUR) AS SIR_SUR,")
            objSqlText.AppendLine(" SUM(URI_SUR_REN) AS URI_SUR_REN,")
            objSqlText.AppendLine(" SUM(URI_SUR_RETURN) AS URI_SUR_RETURN,")
            objSqlText.AppendLine(" SUM(URI_SUR_SALE) AS URI_SUR_SALE,")
            objSqlText.AppendLine(" SUM(URI_SUR_OTHER) AS URI_SUR_OTHER,")
            objSqlText.AppendLine(" SUM(NYU_SUR) AS NYU_SUR,")
            objSqlText.AppendLine(" SUM(SYU_SUR) AS SYU_SUR,")
            objSqlText.AppendLine(" SUM(KON_ZAN_SUR) AS KON_ZAN_SUR,")
            objSqlText.AppendLine(" SUM(KON_ZAN_KIN) AS KON_ZAN_KIN,")
            objSqlText.AppendLine(" NULL AS KNG_HSU_FL, ")
            objSqlText.AppendLine(" '' AS LAST_SIR_YMD,")
            objSqlText.AppendLine(" '' AS LAST_URI_YMD ")
        Else
            ' For detail rows, the HinSouko layout swaps roles: the product goes into
            ' GROUP_CD/GROUP_NM and the warehouse into the HIN_CD/HIN_NM columns, so the same
            ' report columns list warehouses under each product.
            objSqlText.AppendLine(" 0 AS SORT_KEY1, ")
            objSqlText.AppendLine(" 0 AS SORT_KEY2, ")
            objSqlText.AppendLine(" HIN_CD_HIHYOJI, ")
            Select Case m_Joken.Tyohyo
                Case TyohyoSyu.Hin
                    objSqlText.AppendLine(" '' AS GROUP_CD, '' AS GROUP_NM,")
                    objSqlText.AppendLine(" HIN_CD, HIN_NM, ")
                Case TyohyoSyu.SoukoHin
                    objSqlText.AppendLine(" SOUKO_CD AS GROUP_CD, SOUKO_RM AS GROUP_NM,")
                    objSqlText.AppendLine(" HIN_CD, HIN_NM, ")
                Case TyohyoSyu.HinSouko
                    objSqlText.AppendLine(" HIN_CD AS GROUP_CD, HIN_NM AS GROUP_NM,")
                    objSqlText.AppendLine(" SOUKO_CD AS HIN_CD, SOUKO_RM AS HIN_NM, ")
                Case TyohyoSyu.Bnr1Hin
                    objSqlText.AppendLine(" HIN_BNR_CD1 AS GROUP_CD, HIN_BNR_NM1 AS GROUP_NM,")
                    objSqlText.AppendLine(" HIN_CD, HIN_NM, ")
            End Select
            objSqlText.AppendLine(" TANA_HOU_NM,")
            ' TANKA comes from A1. For SoukoHin and HinSouko it is the work row's own price; for
            ' Hin and Bnr1Hin it is the price joined in from ZAI.
            objSqlText.AppendLine(" TANKA,")
            objSqlText.AppendLine(" ZEN_ZAN_SUR,")
            objSqlText.AppendLine(" SIR_SUR,")
            objSqlText.AppendLine(" URI_SUR_REN,")
            objSqlText.AppendLine(" URI_SUR_RETURN,")
            objSqlText.AppendLine(" URI_SUR_SALE,")
            objSqlText.AppendLine(" URI_SUR_OTHER,")
            objSqlText.AppendLine(" NYU_SUR,")
            objSqlText.AppendLine(" SYU_SUR,")
            objSqlText.AppendLine(" KON_ZAN_SUR,")
            objSqlText.AppendLine(" KON_ZAN_KIN,")
            objSqlText.AppendLine(" KNG_HSU_FL, ")
            objSqlText.AppendLine(" LAST_SIR_YMD,")
            objSqlText.AppendLine(" LAST_URI_YMD ")
        End If

        '****************************************************************
        '　残高明細をグループ　
        '****************************************************************
        objSqlText.AppendLine("FROM (")
        ' Start of the A1 level; everything up to ') AS A1' produces the aggregated rows that the
        ' filters below test.
        objSqlText.AppendLine("SELECT")

        ' For Hin and Bnr1Hin the price is not part of the grouping. The aggregated rows become AA
        ' and get their TANKA from the ZAI subquery joined further down.
        Select Case m_Joken.Tyohyo
            Case TyohyoSyu.Hin, TyohyoSyu.Bnr1Hin
                objSqlText.AppendLine(" AA.*, ")
                objSqlText.AppendLine(" ZAI.TANKA ")
                objSqlText.AppendLine(" FROM ")
                objSqlText.AppendLine("( ")
                objSqlText.AppendLine(" SELECT ")
        End Select

        ' When HinJun is not Cd, the kana column HIN_KM is exposed as HIN_CD. The final ORDER BY
        ' on HIN_CD then sorts by kana, and the ZAI join uses the same kana key.
        Select Case m_Joken.Tyohyo
            Case TyohyoSyu.Hin
                If m_Joken.HinJun = HinNarabi.Cd Then
                    objSqlText.AppendLine(" A.HIN_CD, A.HIN_NM,")
                Else
                    objSqlText.AppendLine(" A.HIN_KM AS HIN_CD, A.HIN_NM,")
                End If
            Case TyohyoSyu.SoukoHin
                objSqlText.AppendLine(" A.SOUKO_CD, A.SOUKO_RM,")
                If m_Joken.HinJun = HinNarabi.Cd Then
                    objSqlText.AppendLine(" A.HIN_CD, A.HIN_NM,")
                Else
                    objSqlText.AppendLine(" A.HIN_KM AS HIN_CD, A.HIN_NM,")
                End If
            Case TyohyoSyu.HinSouko
                If m_Joken.HinJun = HinNarabi.Cd Then
                    objSqlText.AppendLine(" A.HIN_CD, A.HIN_NM,")
                Else
                    objSqlText.AppendLine(" A.HIN_KM AS HIN_CD, A.HIN_NM,")
                End If
                objSqlText.AppendLine(" A.SOUKO_CD, A.SOUKO_RM,")
            Case TyohyoSyu.Bnr1Hin
                objSqlText.AppendLine(" A.HIN_BNR_CD1, A.HIN_BNR_NM1,")
                If m_Joken.HinJun = HinNarabi.Cd Then
                    objSqlText.AppendLine(" A.HIN_CD, A.HIN_NM,")
                Else
                    objSqlText.AppendLine(" A.HIN_KM AS HIN_CD, A.HIN_NM,")
                End If
        End Select
        ' These columns are carried through the grouping so the outer level can print them and
        ' test HIN_SIYO_KBN.
        objSqlText.AppendLine(" A.HIN_CD_HIHYOJI, ")
        objSqlText.AppendLine(" A.HIN_SIYO_KBN,")
        objSqlText.AppendLine(" A.TANA_HOU_NM,")
        objSqlText.AppendLine(" A.KNG_HSU_FL, ")

        ' Only the warehouse-level layouts keep A.TANKA and group by it, because there each row is
        ' one warehouse-product pair with its own price.
        Select Case m_Joken.Tyohyo
            Case TyohyoSyu.SoukoHin, TyohyoSyu.HinSouko
                objSqlText.AppendLine(" A.TANKA,")
            Case TyohyoSyu.Hin
            Case TyohyoSyu.Bnr1Hin
        End Select

        ' Quantities are summed over the rows merged by the GROUP BY. Example: for Hin, one
        ' product in three warehouses with closing quantities 5, 0 and 7 becomes one row with
        ' KON_ZAN_SUR 12.
        objSqlText.AppendLine(" SUM(A.ZEN_ZAN_SUR) AS ZEN_ZAN_SUR,")
        objSqlText.AppendLine(" SUM(A.SIR_SUR) AS SIR_SUR,")
        objSqlText.AppendLine(" SUM(A.URI_SUR_REN) AS URI_SUR_REN,")
        objSqlText.AppendLine(" SUM(A.URI_SUR_RETURN) AS URI_SUR_RETURN,")
        objSqlText.AppendLine(" SUM(A.URI_SUR_SALE) AS URI_SUR_SALE,")
        objSqlText.AppendLine(" SUM(A.URI_SUR_OTHER) AS URI_SUR_OTHER,")
        objSqlText.AppendLine(" SUM(A.NYU_SUR) AS NYU_SUR,")
        objSqlText.AppendLine(" SUM(A.SYU_SUR) AS SYU_SUR,")
        objSqlText.AppendLine(" SUM(A.KON_ZAN_SUR) AS KON_ZAN_SUR,")
        objSqlText.AppendLine(" SUM(A.KON_ZAN_KIN) AS KON_ZAN_KIN,")
        ' Minimum and maximum stock are summed the same way, so the stock-level filter compares
        ' the merged quantity with the merged limits.
        objSqlText.AppendLine(" SUM(A.SAITEI_ZAI) AS SAITEI_ZAI,")
        objSqlText.AppendLine(" SUM(A.SAIDAI_ZAI) AS SAIDAI_ZAI, ")
        ' The last purchase and sale dates take the latest value among the merged rows, compared
        ' as text.
        objSqlText.AppendLine(" MAX(LAST_SIR_YMD) AS LAST_SIR_YMD,")
        objSqlText.AppendLine(" MAX(LAST_URI_YMD) AS LAST_URI_YMD ")
        objSqlText.AppendLine("FROM")
        objSqlText.AppendLine(" WLZ13_EIZAIKO_1 AS A ")
        objSqlText.AppendLine("WHERE")
        ' The company total leaves out the group condition, so it covers every row of the
        ' terminal.
        If PI_DataType = "会社計" Then
            'ここで編集不要
        Else
            Select Case m_Joken.Tyohyo
                Case TyohyoSyu.Hin
                Case TyohyoSyu.SoukoHin
                    objSqlText.AppendLine(" A.SOUKO_CD = '" & FncSqlStr(PI_GroupCd) & "' AND ")
                Case TyohyoSyu.HinSouko
                    objSqlText.AppendLine(" A.HIN_CD = '" & FncSqlStr(PI_GroupCd) & "' AND ")
                Case TyohyoSyu.Bnr1Hin
                    ' Only this layout trims the code, which turns the full-width placeholder for
                    ' blank codes back into an empty string before comparing.
                    objSqlText.AppendLine(" A.HIN_BNR_CD1 = '" & FncSqlStr(PI_GroupCd.Trim) & "' AND ")
            End Select
        End If
        ' Every optional clause above ends in AND, and this terminal condition always closes the
        ' WHERE.
        objSqlText.AppendLine(" A.TANID = '" & gstrTanmatu & "' ")
        objSqlText.AppendLine("GROUP BY")
        ' The GROUP BY must repeat every non-aggregated column selected above for the same layout
        ' and order setting, including HIN_KM in place of HIN_CD for kana order. Changing one list
        ' without the other breaks the statement.
        Select Case m_Joken.Tyohyo
            Case TyohyoSyu.Hin
                If m_Joken.HinJun = HinNarabi.Cd Then
                    objSqlText.AppendLine(" A.HIN_CD, A.HIN_NM,")
                Else
                    objSqlText.AppendLine(" A.HIN_KM, A.HIN_NM,")
                End If
                objSqlText.AppendLine(" A.HIN_SIYO_KBN, A.TANA_HOU_NM, A.HIN_CD_HIHYOJI, A.KNG_HSU_FL ")
            Case TyohyoSyu.SoukoHin
                objSqlText.AppendLine(" A.SOUKO_CD, A.SOUKO_RM, ")
                If m_Joken.HinJun = HinNarabi.Cd Then
                    objSqlText.AppendLine(" A.HIN_CD, A.HIN_NM,")
                Else
                    objSqlText.AppendLine(" A.HIN_KM, A.HIN_NM,")
                End If
                objSqlText.AppendLine(" A.HIN_SIYO_KBN, A.TANA_HOU_NM, A.HIN_CD_HIHYOJI, A.KNG_HSU_FL, A.TANKA")
            Case TyohyoSyu.HinSouko
                If m_Joken.HinJun = HinNarabi.Cd Then
                    objSqlText.AppendLine(" A.HIN_CD, A.HIN_NM,")
                Else
                    objSqlText.AppendLine(" A.HIN_KM, A.HIN_NM,")
                End If
                objSqlText.AppendLine(" A.SOUKO_CD, A.SOUKO_RM, ")
                objSqlText.AppendLine(" A.HIN_SIYO_KBN, A.TANA_HOU_NM, A.HIN_CD_HIHYOJI, A.KNG_HSU_FL, A.TANKA")
            Case TyohyoSyu.Bnr1Hin
                objSqlText.AppendLine(" A.HIN_BNR_CD1, A.HIN_BNR_NM1, ")
                If m_Joken.HinJun = HinNarabi.Cd Then
                    objSqlText.AppendLine(" A.HIN_CD, A.HIN_NM,")
                Else
                    objSqlText.AppendLine(" A.HIN_KM, A.HIN_NM,")
                End If
                objSqlText.AppendLine(" A.HIN_SIYO_KBN, A.TANA_HOU_NM, A.HIN_CD_HIHYOJI, A.KNG_HSU_FL  ")
        End Select

        ' ZAI lists distinct product-key and price pairs from this terminal's rows for the
        ' company. Its price is forced to 0.00 for products costed by warehouse moving average.
        ' The INNER JOIN attaches those prices to AA by HIN_CD.
        Select Case m_Joken.Tyohyo
            Case TyohyoSyu.Hin, TyohyoSyu.Bnr1Hin
                objSqlText.AppendLine(" ) AS AA ")
                objSqlText.AppendLine(" INNER JOIN ")
                objSqlText.AppendLine(" ( ")
                objSqlText.AppendLine(" SELECT ")
                objSqlText.AppendLine(" TANKA, ")
                objSqlText.AppendLine(" HIN_CD ")
                objSqlText.AppendLine(" FROM ")
                objSqlText.AppendLine(" ( ")
                objSqlText.AppendLine(" SELECT ")
                objSqlText.AppendLine(" CASE WHEN ")
                ' The comparison is against the label text written by FncMakeWk1_All, not against
                ' the numeric TANA_HOU.
                objSqlText.AppendLine(" TANA_HOU_NM = '倉庫移動平均' THEN  ")
                objSqlText.AppendLine(" 0.00 ")
                objSqlText.AppendLine(" ELSE ")
                objSqlText.AppendLine(" TANKA ")
                objSqlText.AppendLine(" END AS TANKA, ")
                If m_Joken.HinJun = HinNarabi.Cd Then
                    objSqlText.AppendLine(" HIN_CD ")
                Else
                    objSqlText.AppendLine(" HIN_KM AS HIN_CD ")
                End If
                objSqlText.AppendLine(" FROM ")
                objSqlText.AppendLine(" WLZ13_EIZAIKO_1 ")
                objSqlText.AppendLine(" WHERE ")
                objSqlText.AppendLine(" TANID = '" & gstrTanmatu & "' ")
                objSqlText.AppendLine(" AND ")
                ' Unlike the A level, ZAI also filters on the company code.
                objSqlText.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")
                ' In kana order the GROUP BY must also include HIN_KM, because the select exposes
                ' it as HIN_CD.
                If m_Joken.HinJun = HinNarabi.Cd Then
                    objSqlText.AppendLine(" GROUP BY HIN_CD, TANKA, TANA_HOU_NM ")
                Else
                    objSqlText.AppendLine(" GROUP BY HIN_CD, TANKA, TANA_HOU_NM, HIN_KM ")
                End If
                objSqlText.AppendLine(" ) AS S ")
                objSqlText.AppendLine(" GROUP BY S.HIN_CD, S.TANKA ")
                objSqlText.AppendLine(" ) ")
                objSqlText.AppendLine(" AS ZAI ON ")
                objSqlText.AppendLine(" ZAI.HIN_CD = AA.HIN_CD ")
        End Select
        ' Closes the A1 level; from here the WHERE filters apply to aggregated rows, not to single
        ' work rows.
        objSqlText.AppendLine(" ) AS A1 ")
        objSqlText.AppendLine("WHERE")
        ' The stock-level filter compares the closing quantity with the summed limits. WareOnly
        ' keeps, for example, KON_ZAN_SUR 3 against SAITEI_ZAI 5, and KoeOnly keeps 12 against
        ' SAIDAI_ZAI 10. NoCheck adds no condition.
        Select Case m_Joken.Zaiko
            Case ZaikoJotai.WareOnly
                objSqlText.AppendLine(" A1.KON_ZAN_SUR < A1.SAITEI_ZAI AND")
            Case ZaikoJotai.KoeOnly
                objSqlText.AppendLine(" A1.KON_ZAN_SUR > A1.SAIDAI_ZAI AND")
        End Select

        ' A row is kept when its latest purchase or sale date is on or before the given value; the
        ' dates are compared as text.
        If m_Joken.LastSirYmd <> "" Then
            objSqlText.AppendLine(" LAST_SIR_YMD <= '" & FncSqlStr(m_Joken.LastSirYmd) & "' AND ")
        End If
        If m_Joken.LastUriYmd <> "" Then
            objSqlText.AppendLine(" LAST_URI_YMD <= '" & FncSqlStr(m_Joken.LastUriYmd) & "' AND ")
        End If

        ' Jogai_Hassei0 drops rows with no movement in the period, where all seven movement
        ' quantities are zero. Rows that only carry an opening or closing balance stay.
        If m_Joken.Jogai_Hassei0 Then
            objSqlText.AppendLine(" NOT(")
            objSqlText.AppendLine(" A1.SIR_SUR = 0 AND")
            objSqlText.AppendLine(" A1.URI_SUR_REN = 0 AND")
            objSqlText.AppendLine(" A1.URI_SUR_RETURN = 0 AND")
            objSqlText.AppendLine(" A1.URI_SUR_SALE = 0 AND")
            objSqlText.AppendLine(" A1.URI_SUR_OTHER = 0 AND")
            objSqlText.AppendLine(" A1.NYU_SUR = 0 AND")
            objSqlText.AppendLine(" A1.SYU_SUR = 0 ")
            objSqlText.AppendLine(" ) AND")
        End If
        ' Jogai_StartZan0 keeps only rows whose opening quantity is not zero.
        If m_Joken.Jogai_StartZan0 Then
            objSqlText.AppendLine(" A1.ZEN_ZAN_SUR <> 0 AND ")
        End If
        ' Jogai_EndZan0 drops rows whose closing quantity and closing amount are both zero. A
        ' merged row with quantity 0 but a non-zero amount stays.
        If m_Joken.Jogai_EndZan0 Then
            objSqlText.AppendLine(" NOT(")
            objSqlText.AppendLine(" A1.KON_ZAN_SUR = 0 AND")
            objSqlText.AppendLine(" A1.KON_ZAN_KIN = 0")
            objSqlText.AppendLine(" ) AND")
        End If
        ' Jogai_All0 drops rows where every quantity and the closing amount are zero, whatever
        ' their HIN_SIYO_KBN.
        If m_Joken.Jogai_All0 Then
            objSqlText.AppendLine(" NOT(")
            objSqlText.AppendLine(" A1.SIR_SUR = 0 AND")
            objSqlText.AppendLine(" A1.URI_SUR_REN = 0 AND")
            objSqlText.AppendLine(" A1.URI_SUR_RETURN = 0 AND")
            objSqlText.AppendLine(" A1.URI_SUR_SALE = 0 AND")
            objSqlText.AppendLine(" A1.URI_SUR_OTHER = 0 AND")
            objSqlText.AppendLine(" A1.NYU_SUR = 0 AND")
            objSqlText.AppendLine(" A1.SYU_SUR = 0 AND")
            objSqlText.AppendLine(" A1.ZEN_ZAN_SUR = 0 AND ")
            objSqlText.AppendLine(" A1.KON_ZAN_SUR = 0 AND")
            objSqlText.AppendLine(" A1.KON_ZAN_KIN = 0")
            objSqlText.AppendLine(" ) AND")
        End If
        ' This clause is always added. An all-zero row is dropped only when HIN_SIYO_KBN is 0, so
        ' an all-zero row with HIN_SIYO_KBN 1 survives unless Jogai_All0 is set.
        objSqlText.AppendLine(" NOT(")
        objSqlText.AppendLine(" A1.ZEN_ZAN_SUR = 0 AND")
        objSqlText.AppendLine(" A1.SIR_SUR = 0 AND")
        objSqlText.AppendLine(" A1.URI_SUR_REN = 0 AND")
        objSqlText.AppendLine(" A1.URI_SUR_RETURN = 0 AND")
        objSqlText.AppendLine(" A1.URI_SUR_SALE = 0 AND")
        objSqlText.AppendLine(" A1.URI_SUR_OTHER = 0 AND")
        objSqlText.AppendLine(" A1.NYU_SUR = 0 AND")
        objSqlText.AppendLine(" A1.SYU_SUR = 0 AND")
        objSqlText.AppendLine(" A1.KON_ZAN_SUR = 0 AND")
        objSqlText.AppendLine(" A1.KON_ZAN_KIN = 0 AND")
        objSqlText.AppendLine(" A1.HIN_SIYO_KBN = 0")
        objSqlText.AppendLine(" ) AND")
        ' HIN_CD IS NOT NULL closes the AND chain, so the optional clauses above can be added or
        ' left out without leaving a dangling AND.
        objSqlText.AppendLine(" A1.HIN_CD IS NOT NULL ")
        ' Only the group total regroups the filtered rows, giving one row per group. The company
        ' total aggregates all filtered rows into a single row without GROUP BY.
        If PI_DataType = "グループ計" Then
            Select Case m_Joken.Tyohyo
                Case TyohyoSyu.Hin
                Case TyohyoSyu.SoukoHin
                    objSqlText.AppendLine("GROUP BY A1.SOUKO_CD, A1.SOUKO_RM ")
                Case TyohyoSyu.HinSouko
                    objSqlText.AppendLine("GROUP BY A1.HIN_CD, A1.HIN_NM ")
                Case TyohyoSyu.Bnr1Hin
                    objSqlText.AppendLine("GROUP BY A1.HIN_BNR_CD1, A1.HIN_BNR_NM1")
            End Select
        End If

        Return objSqlText.ToString()

    End Function

    ''' <summary>
    ''' Rebuilds this terminal's rows of WLZ13_EIZAIKO_1 by running the steps in a fixed order, and
    ''' stops at the first failure or cancel with -255. PO_ErrMsg then holds the failing step's own
    ''' message or the stop message. A stop leaves the work table partly built, so it has to be
    ''' rebuilt before any GetData_* call.
    ''' </summary>
    Public Function FncMakeWkTbl_1(ByRef PO_ErrMsg As String) As Integer

        Dim objSqlText As New Text.StringBuilder()
        Dim FncRet As Integer = -255

        Try
            PO_ErrMsg = ""

            m_frmSyori.SetBarValue(16, 0, 0)

            '****************************************************************
            '　在庫すべて削除
            '****************************************************************
            objSqlText.Length = 0
            ' Only this terminal's rows are deleted, so other terminals' rows in the same work
            ' table are kept. This check tests < 0, while the step functions treat any non-zero
            ' RunSql result as failure.
            objSqlText.AppendLine("DELETE FROM WLZ13_EIZAIKO_1 WHERE TANID = '" & gstrTanmatu & "' ")
            If gcnnMain.RunSql(objSqlText.ToString, 0) < 0 Then
                PO_ErrMsg = "ワークテーブルのクリアに失敗しました"
                Exit Try
            End If

            ' Creates one row per warehouse-product pair. Later steps only update these rows and
            ' never insert, so a pair missing here never reaches the report.
            If FncMakeWk1_All(PO_ErrMsg) < 0 Then Exit Try
            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            ' The cancel flag is checked between steps only; a statement already sent runs to
            ' completion first.
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            ' Order matters from here on. KaisiZai sets ZEN_ZAN_SUR before ZenZanSur adds to it.
            ' LsrSirYmd, LsrDataNo, LsrLineNo and LsrTanka each read what the previous one wrote.
            ' ZaikoTanka needs LSR_TANKA, and KonZan needs everything.
            If FncMakeWk1_SaiteiSaidaiZai(PO_ErrMsg) < 0 Then Exit Try
            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            If FncMakeWk1_KaisiZai(PO_ErrMsg) < 0 Then Exit Try
            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            If FncMakeWk1_LsrSirYmd(PO_ErrMsg) < 0 Then Exit Try
            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            If FncMakeWk1_LsrDataNo(PO_ErrMsg) < 0 Then Exit Try
            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            If FncMakeWk1_LsrLineNo(PO_ErrMsg) < 0 Then Exit Try
            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            If FncMakeWk1_LsrTanka(PO_ErrMsg) < 0 Then Exit Try
            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            If FncMakeWk1_LastSirYmd(PO_ErrMsg) < 0 Then Exit Try
            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            If FncMakeWk1_LastUriYmd(PO_ErrMsg) < 0 Then Exit Try
            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            ' Must follow FncMakeWk1_LsrTanka, because the price for last-purchase products is
            ' taken from LSR_TANKA.
            If FncMakeWk1_ZaikoTanka(PO_ErrMsg) < 0 Then Exit Try
            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If
            ' Must follow FncMakeWk1_KaisiZai, which resets ZEN_ZAN_SUR to the opening row's
            ' quantity; this step adds to that value.
            If FncMakeWk1_ZenZanSur(PO_ErrMsg) < 0 Then Exit Try
            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            '発生数量の集計
            If FncMakeWk1_KonSur("SIR", PO_ErrMsg) < 0 Then Exit Try
            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            ' Each call fills one movement column. The seven calls do not read each other's
            ' results, but all must finish before FncMakeWk1_KonZan.
            If FncMakeWk1_KonSur("URI_RENTAL", PO_ErrMsg) < 0 Then Exit Try
            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            If FncMakeWk1_KonSur("URI_RETURN", PO_ErrMsg) < 0 Then Exit Try
            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            If FncMakeWk1_KonSur("URI_SALES", PO_ErrMsg) < 0 Then Exit Try
            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            If FncMakeWk1_KonSur("URI_OTHER", PO_ErrMsg) < 0 Then Exit Try
            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            If FncMakeWk1_KonSur("NYUUKO", PO_ErrMsg) < 0 Then Exit Try
            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            If FncMakeWk1_KonSur("SYUKKO", PO_ErrMsg) < 0 Then Exit Try
            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            ' Runs last, because the closing balance reads the opening balance, every movement
            ' column and TANKA.
            If FncMakeWk1_KonZan(PO_ErrMsg) < 0 Then Exit Try
            m_frmSyori.CountUp(0)
            System.Windows.Forms.Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                PO_ErrMsg = "処理を中止しました。"
                Exit Try
            End If

            FncRet = 0

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        objStackFrame.GetMethod.ReflectedType.ToString() & vbNewLine & _
                        objStackFrame.GetMethod.Name

        End Try

        Return FncRet

    End Function

    ''' <summary>
    ''' Inserts the base rows of the work table from the warehouse-product ledger R31_SOUKO_HIN,
    ''' filtered by m_Joken. Names, classifications and the costing method come from the masters.
    ''' Balance, limit and starting fields start at 0 for the later UPDATE steps.
    ''' </summary>
    Private Function FncMakeWk1_All(ByRef PO_ErrMsg As String) As Integer

        Dim objSqlText As New Text.StringBuilder()
        Dim FncRet As Integer = -255

        Try
            '****************************************************************
            '　R31_SOUKO_HINの存在する商品を抽出し１次ワークを作成
            '****************************************************************
            PO_ErrMsg = ""

            '1次ワークテーブルへのINSERT処理
            objSqlText.Length = 0
            ' The column list below and the select list must stay the same length and order.
            objSqlText.AppendLine("INSERT INTO WLZ13_EIZAIKO_1")
            objSqlText.AppendLine(" (")
            objSqlText.AppendLine("TANID, ")
            objSqlText.AppendLine("KAISYA_CD, ")
            objSqlText.AppendLine("SOUKO_CD, ")
            objSqlText.AppendLine("HIN_CD, ")
            objSqlText.AppendLine("SOUKO_RM, ")
            objSqlText.AppendLine("HIN_NM, ")
            objSqlText.AppendLine("HIN_CD_HIHYOJI, ")
            objSqlText.AppendLine("HIN_KM, ")
            objSqlText.AppendLine("HIN_BNR_CD1, ")
            objSqlText.AppendLine("HIN_BNR_NM1, ")
            objSqlText.AppendLine("HIN_BNR_CD2, ")
            objSqlText.AppendLine("HIN_BNR_NM2, ")
            objSqlText.AppendLine("HIN_BNR_CD3, ")
            objSqlText.AppendLine("HIN_BNR_NM3, ")
            objSqlText.AppendLine("HIN_SIYO_KBN, ")
            objSqlText.AppendLine("TANA_HOU_NM, ")
            objSqlText.AppendLine("ZEN_ZAN_SUR, ")
            objSqlText.AppendLine("SAITEI_ZAI, ")
            objSqlText.AppendLine("SAIDAI_ZAI, ")
            objSqlText.AppendLine("ST_KAZN_YMD, ")
            objSqlText.AppendLine("ST_KAZN_SUR, ")
            objSqlText.AppendLine("ST_KAZN_KIN_NUKI, ")
            objSqlText.AppendLine("TANA_HOU, ")
            objSqlText.AppendLine("KNG_HSU_FL, ")
            objSqlText.AppendLine("ZAIKO_TNK_NUKI, ")
            objSqlText.AppendLine(" TRK_YMD, ")
            objSqlText.AppendLine(" MNT_YMD, ")
            objSqlText.AppendLine("INPMAN")
            objSqlText.AppendLine(") ")

            ' INSERT ... SELECT matches columns by position, not by alias. R31.HIN_CD in the
            ' seventh place fills HIN_CD_HIHYOJI, and the first '0 AS ST_KAZN_SUR' fills
            ' ZEN_ZAN_SUR. DISTINCT collapses the many R31 rows of one pair, since every selected
            ' value depends only on the pair, the masters and constants.
            objSqlText.AppendLine("SELECT DISTINCT")
            objSqlText.AppendLine(" '" & gstrTanmatu & "' AS TANID,")
            objSqlText.AppendLine(" '" & gstrKaiCd & "' AS KAISYA_CD,")
            objSqlText.AppendLine(" R31.SOUKO_CD,")
            objSqlText.AppendLine(" R31.HIN_CD,")
            objSqlText.AppendLine(" SK.SOUKO_RM, ")
            objSqlText.AppendLine(" HN.HIN_NM,")
            objSqlText.AppendLine(" R31.HIN_CD,")
            ' Missing kana and classification values are stored as a single space, so later
            ' comparisons on these columns never meet NULL.
            objSqlText.AppendLine(" IsNull(HN.HIN_KM, ' '),")
            objSqlText.AppendLine(" IsNull(HN.HIN_BNR_CD1, ' '),")
            objSqlText.AppendLine(" IsNull(HNB1.HIN_BNR_NM, ' '),")
            objSqlText.AppendLine(" IsNull(HN.HIN_BNR_CD2, ' '),")
            objSqlText.AppendLine(" IsNull(HNB2.HIN_BNR_NM, ' '),")
            objSqlText.AppendLine(" IsNull(HN.HIN_BNR_CD3, ' '),")
            objSqlText.AppendLine(" IsNull(HNB3.HIN_BNR_NM, ' '),")
            objSqlText.AppendLine(" HN.SIYO_KBN, ")
            ' The costing method code is turned into a label, and the numeric TANA_HOU is kept
            ' too. Later steps test TANA_HOU 1 for last-purchase pricing and 3 for the stock unit
            ' price, and SubMakeSql_ReadWk1 tests the label '倉庫移動平均'.
            objSqlText.AppendLine(" (CASE HN.TANA_HOU WHEN 0 THEN '標準原価' WHEN 1 THEN '最終仕入' WHEN 2 THEN '移動平均' WHEN 12 THEN '倉庫移動平均' WHEN 3 THEN '在庫単価'  ELSE 'なし' END) AS TANA_HOU_NM,")
            objSqlText.AppendLine(" 0 AS ST_KAZN_SUR, ")
            objSqlText.AppendLine(" 0 AS SAITEI_ZAI,")
            objSqlText.AppendLine(" 0 AS SAIDAI_ZAI,")
            ' ST_KAZN_YMD gets the global stock start date. FncMakeWk1_ZenZanSur and
            ' FncMakeWk1_KonSur use it as a lower bound in their first pass.
            objSqlText.AppendLine(" '" & gunyZAIKO_KAISI_YMD & "' AS ST_KAZN_YMD,")
            objSqlText.AppendLine(" 0 AS ST_KAZN_SUR,")
            objSqlText.AppendLine(" 0 AS ST_KAZN_KIN_NUKI, ")
            objSqlText.AppendLine(" HN.TANA_HOU,")
            objSqlText.AppendLine(" HN.KNG_HSU_FL,")
            objSqlText.AppendLine(" HN.ZAIKO_TNK_NUKI,")
            ' The server time is read separately for the registration and maintenance stamps.
            objSqlText.AppendLine(" '" & gcnnMain.GetSvrTime(False) & "',")
            objSqlText.AppendLine(" '" & gcnnMain.GetSvrTime(False) & "',")
            objSqlText.AppendLine(" '" & gstrInpMan & "' AS INPMAN ")
            objSqlText.AppendLine("FROM")
            objSqlText.AppendLine(" R31_SOUKO_HIN AS R31 ")
            ' The INNER JOINs drop ledger rows whose warehouse or product is missing from the
            ' masters for this company. The classification joins are LEFT, so a missing class
            ' keeps the row.
            objSqlText.AppendLine(" INNER JOIN M50_SOUKO AS SK ON " & _
                                  " SK.SOUKO_CD = R31.SOUKO_CD AND " & _
                                  "SK.KAISYA_CD = '" & gstrKaiCd & "' ")
            objSqlText.AppendLine(" INNER JOIN M52_HIN AS HN ON " & _
                                  "HN.HIN_CD = R31.HIN_CD AND " & _
                                  "HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            objSqlText.AppendLine(" LEFT OUTER JOIN M51_HIN_BNR AS HNB1 ON " & _
                                  " HNB1.HIN_BNR_KBN = '1' AND " & _
                                  " HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND " & _
                                  "HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' Level-2 and level-3 names are looked up under their parent codes, so the same
            ' level-2 code under different level-1 codes resolves separately.
            objSqlText.AppendLine(" LEFT OUTER JOIN M51_HIN_BNR AS HNB2 ON " & _
                                  " HNB2.HIN_BNR_KBN = '2' AND " & _
                                  " HNB2.HIN_BNR_CD1 = HN.HIN_BNR_CD1 AND " & _
                                  " HNB2.HIN_BNR_CD = HN.HIN_BNR_CD2 AND " & _
                                  "HNB2.KAISYA_CD = '" & gstrKaiCd & "' ")
            objSqlText.AppendLine(" LEFT OUTER JOIN M51_HIN_BNR AS HNB3 ON " & _
                                  " HNB3.HIN_BNR_KBN = '3' AND " & _
                                  " HNB3.HIN_BNR_CD1 = HN.HIN_BNR_CD1 AND " & _
                                  " HNB3.HIN_BNR_CD2 = HN.HIN_BNR_CD2 AND " & _
                                  " HNB3.HIN_BNR_CD = HN.HIN_BNR_CD3 AND " & _
                                  "HNB3.KAISYA_CD = '" & gstrKaiCd & "' ")
            objSqlText.AppendLine("WHERE ")

            ' By default only products with ZAIKO_YOUHI = 1 are taken; setting
            ' Fukumu_ZaikoYouhi_NotNeed includes the rest.
            If m_Joken.Fukumu_ZaikoYouhi_NotNeed = False Then
                objSqlText.AppendLine(" HN.ZAIKO_YOUHI = 1 AND")
            End If
            ' Initialize sets SoukoKbn_NotChokuso to True, so warehouses with SOUKO_KBN 0 are
            ' excluded unless the caller clears it.
            If m_Joken.SoukoKbn_NotChokuso Then
                objSqlText.AppendLine(" SK.SOUKO_KBN <> 0 AND")
            End If
            If m_Joken.HinCdFr <> "" Then
                objSqlText.AppendLine(" R31.HIN_CD >= '" & FncSqlStr(m_Joken.HinCdFr) & "' AND")
            End If
            If m_Joken.HinCdTo <> "" Then
                objSqlText.AppendLine(" R31.HIN_CD <= '" & FncSqlStr(m_Joken.HinCdTo) & "' AND")
            End If
            ' The classification range narrows the base rows only in the Bnr1Hin layout; the other
            ' layouts ignore BnrCdFr/To here.
            If m_Joken.BnrCdFr <> "" Then
                Select Case m_Joken.Tyohyo
                    Case TyohyoSyu.Bnr1Hin
                        objSqlText.AppendLine(" HN.HIN_BNR_CD1 >= '" & FncSqlStr(m_Joken.BnrCdFr) & "' AND ")
                End Select
            End If
            If m_Joken.BnrCdTo <> "" Then
                Select Case m_Joken.Tyohyo
                    Case TyohyoSyu.Bnr1Hin
                        objSqlText.AppendLine(" HN.HIN_BNR_CD1 <= '" & FncSqlStr(m_Joken.BnrCdTo) & "' AND ")
                End Select
            End If
            ' The business-unit code filters on the warehouse master, so it keeps the warehouses
            ' that belong to that unit.
            If m_Joken.SokJigyouCd <> "" Then
                objSqlText.AppendLine(" SK.JIGYOU_CD = '" & FncSqlStr(m_Joken.SokJigyouCd) & "' AND")
            End If
            If m_Joken.SoukoCd <> "" Then
                objSqlText.AppendLine(" R31.SOUKO_CD = '" & FncSqlStr(m_Joken.SoukoCd) & "' AND")
            End If
            If m_Joken.HinKbn1 <> "" Then
                objSqlText.AppendLine(" HN.HIN_KBN1 = '" & FncSqlStr(m_Joken.HinKbn1) & "' AND")
            End If
            If m_Joken.HinKbn2 <> "" Then
                objSqlText.AppendLine(" HN.HIN_KBN2 = '" & FncSqlStr(m_Joken.HinKbn2) & "' AND")
            End If
            If m_Joken.HinKbn3 <> "" Then
                objSqlText.AppendLine(" HN.HIN_KBN3 = '" & FncSqlStr(m_Joken.HinKbn3) & "' AND")
            End If
            If m_Joken.HinKbn4 <> "" Then
                objSqlText.AppendLine(" HN.HIN_KBN4 = '" & FncSqlStr(m_Joken.HinKbn4) & "' AND")
            End If
            If m_Joken.HinKbn5 <> "" Then
                objSqlText.AppendLine(" HN.HIN_KBN5 = '" & FncSqlStr(m_Joken.HinKbn5) & "' AND")
            End If

            ' The company condition closes the chain of AND-terminated optional clauses.
            objSqlText.AppendLine(" R31.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' Any non-zero RunSql result counts as failure in this and the following steps.
            If gcnnMain.RunSql(objSqlText.ToString, 0) <> 0 Then
                PO_ErrMsg = "在庫1次ワークの更新に失敗しました。(残高データ)"
                Exit Try
            End If

            FncRet = 0

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        objStackFrame.GetMethod.ReflectedType.ToString() & vbNewLine & _
                        objStackFrame.GetMethod.Name

        End Try

        Return FncRet

    End Function

    ''' <summary>
    ''' Copies the minimum and maximum stock from M53_SOUKO_HIN onto each work row. The LEFT JOIN
    ''' with ISNULL sets 0 for pairs with no M53 entry; SubMakeSql_ReadWk1 later sums these values
    ''' and compares them with KON_ZAN_SUR.
    ''' </summary>
    Private Function FncMakeWk1_SaiteiSaidaiZai(ByRef PO_ErrMsg As String) As Integer

        Dim objSqlText As New Text.StringBuilder()
        Dim FncRet As Integer = -255

        Try

            PO_ErrMsg = ""

            '最低在庫、最大在庫
            objSqlText.Length = 0
            objSqlText.AppendLine("UPDATE WLZ13_EIZAIKO_1 SET  ")
            objSqlText.AppendLine("SAITEI_ZAI=ISNULL(M53.SAITEI_ZAI,0), ")
            objSqlText.AppendLine("SAIDAI_ZAI=ISNULL(M53.SAIDAI_ZAI,0) ")
            objSqlText.AppendLine("FROM WLZ13_EIZAIKO_1 AS WK ")
            objSqlText.AppendLine("LEFT JOIN M53_SOUKO_HIN AS M53 ON ")
            objSqlText.AppendLine("M53.SOUKO_CD = WK.SOUKO_CD AND  ")
            objSqlText.AppendLine("M53.HIN_CD = WK.HIN_CD AND  ")
            objSqlText.AppendLine("M53.KAISYA_CD = '" & gstrKaiCd & "' ")
            objSqlText.AppendLine("WHERE  ")
            objSqlText.AppendLine("WK.KAISYA_CD ='" & gstrKaiCd & "' AND WK.TANID ='" & gstrTanmatu & "' ")

            If gcnnMain.RunSql(objSqlText.ToString, 0) <> 0 Then
                PO_ErrMsg = "在庫1次ワークの最低在庫、最大在庫の更新に失敗しました"
                Exit Try
            End If

            FncRet = 0

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        objStackFrame.GetMethod.ReflectedType.ToString() & vbNewLine & _
                        objStackFrame.GetMethod.Name

        End Try

        Return FncRet

    End Function

    ''' <summary>
    ''' Sets the starting balance from the R31 row with an empty DEN_BNR_CD and DATA_NO 0.
    ''' ZEN_ZAN_SUR and ST_KAZN_SUR get its SUR, and ST_KAZN_KIN_NUKI gets its ZEIOFF. Pairs without
    ''' such a row get 0, because the LEFT JOIN still updates every work row of the terminal.
    ''' </summary>
    Private Function FncMakeWk1_KaisiZai(ByRef PO_ErrMsg As String) As Integer

        Dim objSqlText As New Text.StringBuilder()
        Dim FncRet As Integer = -255

        Try

            PO_ErrMsg = ""

            'R31_SOUKO_HINの在庫データを取得
            objSqlText.Length = 0
            objSqlText.AppendLine("UPDATE WLZ13_EIZAIKO_1 SET  ")
            objSqlText.AppendLine("ZEN_ZAN_SUR=ISNULL(RUI.SUR,0), ")
            objSqlText.AppendLine("ST_KAZN_SUR=ISNULL(RUI.SUR,0), ")
            objSqlText.AppendLine("ST_KAZN_KIN_NUKI=ISNULL(RUI.ZEIOFF,0) ")
            objSqlText.AppendLine("FROM WLZ13_EIZAIKO_1 AS WK ")
            objSqlText.AppendLine("LEFT JOIN ( ")
            objSqlText.AppendLine("SELECT KAISYA_CD,SOUKO_CD,HIN_CD,SUR, ZEIOFF ")
            objSqlText.AppendLine("FROM R31_SOUKO_HIN ")
            objSqlText.AppendLine("WHERE  ")
            objSqlText.AppendLine("DEN_BNR_CD ='' AND DATA_NO =0 AND ")
            objSqlText.AppendLine("KAISYA_CD ='" & gstrKaiCd & "' ")
            objSqlText.AppendLine(") AS RUI ON ")
            objSqlText.AppendLine("RUI.SOUKO_CD = WK.SOUKO_CD AND  ")
            objSqlText.AppendLine("RUI.HIN_CD = WK.HIN_CD AND  ")
            objSqlText.AppendLine("RUI.KAISYA_CD =WK.KAISYA_CD ")
            objSqlText.AppendLine("WHERE  ")
            objSqlText.AppendLine("WK.KAISYA_CD ='" & gstrKaiCd & "' AND WK.TANID ='" & gstrTanmatu & "' ")

            If gcnnMain.RunSql(objSqlText.ToString, 0) <> 0 Then
                PO_ErrMsg = "在庫1次ワークの残高数量、残高金額の更新に失敗しました"
                Exit Try
            End If

            FncRet = 0

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        objStackFrame.GetMethod.ReflectedType.ToString() & vbNewLine & _
                        objStackFrame.GetMethod.Name

        End Try

        Return FncRet

    End Function

    ''' <summary>
    ''' For last-purchase products (TANA_HOU 1), finds the latest date of a purchase slip on or
    ''' before KikanTo whose slip class has TANKA_UPD_FL = 1. The subquery groups by product only,
    ''' so all warehouses of a product get the same LSR_SIR_YMD. If warehouse 02 has a later such
    ''' slip than warehouse 01, both rows get warehouse 02's date. Rows with no qualifying slip are
    ''' left unchanged.
    ''' </summary>
    Private Function FncMakeWk1_LsrSirYmd(ByRef PO_ErrMsg As String) As Integer

        Dim objSqlText As New Text.StringBuilder()
        Dim FncRet As Integer = -255

        Try
            PO_ErrMsg = ""

            '****************************************************************
            '　最終仕入Ｙ情報を取得
            '****************************************************************
            objSqlText.Length = 0
            objSqlText.AppendLine("UPDATE WLZ13_EIZAIKO_1 SET")
            objSqlText.AppendLine(" LSR_SIR_YMD = S1.MAX_SIR_YMD ")
            objSqlText.AppendLine("FROM")
            objSqlText.AppendLine(" WLZ13_EIZAIKO_1 AS WK1 ")
            objSqlText.AppendLine(" INNER JOIN (")
            objSqlText.AppendLine("SELECT")
            objSqlText.AppendLine(" WK.HIN_CD,")
            objSqlText.AppendLine(" MAX(SH.DEN_YMD) AS MAX_SIR_YMD ")
            objSqlText.AppendLine("FROM")
            objSqlText.AppendLine(" D31_SIR_HD AS SH ")
            objSqlText.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
            objSqlText.AppendLine(" SH.DATA_NO = SB.DATA_NO AND ")
            objSqlText.AppendLine(" SH.KAISYA_CD = '" & gstrKaiCd & "' ")
            objSqlText.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
            objSqlText.AppendLine(" DN.TANKA_UPD_FL = 1 AND")
            objSqlText.AppendLine(" DN.DENKU_CD = SB.DENKU_CD AND ")
            objSqlText.AppendLine(" DN.KAISYA_CD = '" & gstrKaiCd & "' ")
            objSqlText.AppendLine(" INNER JOIN WLZ13_EIZAIKO_1 AS WK ON ")
            ' Only products costed by last purchase take part, so other rows keep whatever
            ' LSR_SIR_YMD they had.
            objSqlText.AppendLine(" WK.TANA_HOU = 1 AND")
            objSqlText.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND ")
            objSqlText.AppendLine(" WK.HIN_CD = SB.HIN_CD AND ")
            objSqlText.AppendLine(" WK.SOUKO_CD = SB.SOUKO_CD AND  ")
            objSqlText.AppendLine(" WK.KAISYA_CD = '" & gstrKaiCd & "' ")
            objSqlText.AppendLine("WHERE")
            ' KikanTo is compared with DEN_YMD as text, so both must use the same date format for
            ' the order to hold.
            objSqlText.AppendLine(" SH.DEN_YMD <= '" & FncSqlStr(m_Joken.KikanTo) & "' AND")
            objSqlText.AppendLine(" SH.KAISYA_CD = '" & gstrKaiCd & "' ")
            objSqlText.AppendLine("  ")
            objSqlText.AppendLine("GROUP BY WK.HIN_CD ")
            objSqlText.AppendLine("  ) AS S1 ON ")
            objSqlText.AppendLine(" S1.HIN_CD = WK1.HIN_CD ")
            objSqlText.AppendLine("WHERE ")
            objSqlText.AppendLine(" WK1.TANID = '" & gstrTanmatu & "' AND WK1.KAISYA_CD = '" & gstrKaiCd & "' ")

            If gcnnMain.RunSql(objSqlText.ToString, 0) <> 0 Then
                PO_ErrMsg = "在庫1次ワークの最終仕入日更新に失敗しました。（数量）"
                Exit Try
            End If

            FncRet = 0

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        objStackFrame.GetMethod.ReflectedType.ToString() & vbNewLine & _
                        objStackFrame.GetMethod.Name

        End Try

        Return FncRet

    End Function

    ''' <summary>
    ''' Among the product's slips dated LSR_SIR_YMD, takes the latest CHG_YMD. It then takes the
    ''' highest DATA_NO among the product's price-updating slips dated LSR_SIR_YMD carrying that
    ''' CHG_YMD. Example: if slips 105 and
    ''' 112 both carry the latest CHG_YMD, LSR_DATA_NO becomes 112.
    ''' </summary>
    Private Function FncMakeWk1_LsrDataNo(ByRef PO_ErrMsg As String) As Integer

        Dim objSqlText As New Text.StringBuilder()
        Dim FncRet As Integer = -255

        Try
            PO_ErrMsg = ""

            '****************************************************************
            '　最終仕入データNo情報を取得
            '****************************************************************
            objSqlText.Length = 0
            objSqlText.AppendLine("UPDATE WLZ13_EIZAIKO_1 SET")
            objSqlText.AppendLine(" LSR_DATA_NO = S1.MAX_DATA_NO ")
            objSqlText.AppendLine("FROM")
            objSqlText.AppendLine(" WLZ13_EIZAIKO_1 AS WK1 ")
            objSqlText.AppendLine(" INNER JOIN (")
            objSqlText.AppendLine("SELECT")
            objSqlText.AppendLine(" S2.HIN_CD,")
            objSqlText.AppendLine(" MAX(SH.DATA_NO) AS MAX_DATA_NO ")
            objSqlText.AppendLine("FROM")
            objSqlText.AppendLine(" D31_SIR_HD AS SH ")
            objSqlText.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
            objSqlText.AppendLine(" SH.DATA_NO = SB.DATA_NO AND SH.KAISYA_CD = '" & gstrKaiCd & "' ")
            objSqlText.AppendLine(" INNER JOIN (")
            objSqlText.AppendLine("SELECT")
            objSqlText.AppendLine(" WK.HIN_CD,")
            objSqlText.AppendLine(" MAX(WK.LSR_SIR_YMD) AS LSR_SIR_YMD,")
            objSqlText.AppendLine(" MAX(SH.CHG_YMD) AS MAX_CHG_YMD ")
            objSqlText.AppendLine("FROM")
            objSqlText.AppendLine(" D31_SIR_HD AS SH ")
            objSqlText.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
            objSqlText.AppendLine(" SH.DATA_NO = SB.DATA_NO AND SH.KAISYA_CD = '" & gstrKaiCd & "' ")
            objSqlText.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
            objSqlText.AppendLine(" DN.TANKA_UPD_FL = 1 AND")
            objSqlText.AppendLine(" DN.DENKU_CD = SB.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
            objSqlText.AppendLine(" INNER JOIN WLZ13_EIZAIKO_1 AS WK ON ")
            objSqlText.AppendLine(" WK.TANA_HOU = 1 AND")
            ' Rows without a last-purchase date are skipped, so this step depends on
            ' FncMakeWk1_LsrSirYmd having run first.
            objSqlText.AppendLine(" RTRIM(WK.LSR_SIR_YMD) <> '' AND")
            objSqlText.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND ")
            objSqlText.AppendLine(" WK.HIN_CD = SB.HIN_CD AND WK.KAISYA_CD = '" & gstrKaiCd & "' ")
            objSqlText.AppendLine("WHERE")
            objSqlText.AppendLine(" SH.DEN_YMD = WK.LSR_SIR_YMD AND ")
            objSqlText.AppendLine(" SH.KAISYA_CD = '" & gstrKaiCd & "' ")
            objSqlText.AppendLine("  ")
            objSqlText.AppendLine("GROUP BY WK.HIN_CD ")
            objSqlText.AppendLine("  ) AS S2 ON ")
            ' The outer level matches slips on product, date and the latest CHG_YMD but not on
            ' warehouse, so the chosen slip can come from any warehouse.
            objSqlText.AppendLine(" S2.HIN_CD = SB.HIN_CD AND ")
            objSqlText.AppendLine(" S2.MAX_CHG_YMD = SH.CHG_YMD AND ")
            objSqlText.AppendLine(" S2.LSR_SIR_YMD = SH.DEN_YMD ")
            ' The price-updating slip-class condition is applied again at this level, because the
            ' outer slip set is not limited by the inner one.
            objSqlText.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
            objSqlText.AppendLine(" DN.TANKA_UPD_FL = 1 AND")
            objSqlText.AppendLine(" DN.DENKU_CD = SB.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
            objSqlText.AppendLine("WHERE ")
            objSqlText.AppendLine(" SH.KAISYA_CD = '" & gstrKaiCd & "' ")
            objSqlText.AppendLine("GROUP BY S2.HIN_CD ")
            objSqlText.AppendLine("  ) AS S1 ON ")
            objSqlText.AppendLine(" S1.HIN_CD = WK1.HIN_CD ")
            objSqlText.AppendLine("WHERE ")
            objSqlText.AppendLine(" WK1.TANID = '" & gstrTanmatu & "' AND WK1.KAISYA_CD = '" & gstrKaiCd & "' ")
            If gcnnMain.RunSql(objSqlText.ToString, 0) <> 0 Then
                PO_ErrMsg = "在庫1次ワークの最終仕入ﾃﾞｰﾀNo更新に失敗しました。（数量）"
                Exit Try
            End If

            FncRet = 0

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        objStackFrame.GetMethod.ReflectedType.ToString() & vbNewLine & _
                        objStackFrame.GetMethod.Name

        End Try

        Return FncRet

    End Function

    Private Function FncMakeWk1_LsrLineNo(ByRef PO_ErrMsg As String) As Integer

        Dim objSqlText As New Text.StringBuilder()
        Dim FncRet As Integer = -255

        Try
            PO_ErrMsg = ""

            '****************************************************************
            '　最終仕入行No情報を取得
            '****************************************************************
            objSqlText.Length = 0
            objSqlText.AppendLine("UPDATE WLZ13_EIZAIKO_1 SET")
            objSqlText.AppendLine(" LSR_LINE_NO = S1.MAX_LINE_NO ")
            objSqlText.AppendLine("FROM")
            objSqlText.AppendLine(" WLZ13_EIZAIKO_1 AS WK1 ")
            objSqlText.AppendLine(" INNER JOIN (")
            objSqlText.AppendLine("SELECT")
            objSqlText.AppendLine(" WK.HIN_CD,")
            objSqlText.AppendLine(" MAX(SB.LINE_NO) AS MAX_LINE_NO ")
            objSqlText.AppendLine("FROM")
            objSqlText.AppendLine(" D31_SIR_HD AS SH ")
            objSqlText.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
            objSqlText.AppendLine(" SH.DATA_NO = SB.DATA_NO AND SH.KAISYA_CD = '" & gstrKaiCd & "' ")
            objSqlText.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
            objSqlText.AppendLine(" DN.TANKA_UPD_FL = 1 AND")
            objSqlText.AppendLine(" DN.DENKU_CD = SB.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' ")
            objSqlText.AppendLine(" INNER JOIN WLZ13_EIZAIKO_1 AS WK ON ")
            objSqlText.AppendLine(" WK.TANA_HOU = 1 AND")
            objSqlText.AppendLine(" RTRIM(WK.LSR_DATA_NO) <> 0 AND")
            objSqlText.AppendLine(" WK.LSR_DATA_NO = SB.DATA_NO AND")
            objSqlText.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND ")
            objSqlText.AppendLine(" WK.HIN_CD = SB.HIN_CD AND WK.KAISYA_CD = '" & gstrKaiCd & "' ")
            objSqlText.AppendLine("WHERE")
            objSqlText.AppendLine(" SH.KAISYA_CD = '" & gstrKaiCd & "' ")
            objSqlText.AppendLine("GROUP BY WK.HIN_CD ")
            objSqlText.AppendLine("  ) AS S1 ON ")
            objSqlText.AppendLine(" S1.HIN_CD = WK1.HIN_CD ")
            objSqlText.AppendLine("WHERE ")
            objSqlText.AppendLine(" WK1.TANID = '" & gstrTanmatu & "' AND WK1.KAISYA_CD = '" & gstrKaiCd & "' ")
            If gcnnMain.RunSql(objSqlText.ToString, 0) <> 0 Then
                PO_ErrMsg = "在庫1次ワークの最終仕入行No更新に失敗しました。（数量）"
                Exit Try
            End If

            FncRet = 0

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        objStackFrame.GetMethod.ReflectedType.ToString() & vbNewLine & _
                        objStackFrame.GetMethod.Name

        End Try

        Return FncRet

    End Function

    ''' <summary>
    ''' Reads the unit price from the slip line found by LSR_DATA_NO and LSR_LINE_NO. When the slip
    ''' header's TAX_PROC_FL is 2 it takes the tax-excluded TANKA_ZEIOFF, otherwise TANKA. Only
    ''' TANA_HOU 1 rows are updated, and a row whose line is not found keeps its LSR_TANKA.
    ''' </summary>
    Private Function FncMakeWk1_LsrTanka(ByRef PO_ErrMsg As String) As Integer

        Dim objSqlText As New Text.StringBuilder()
        Dim FncRet As Integer = -255

        Try
            PO_ErrMsg = ""

            '****************************************************************
            '　最終仕入単価情報を取得
            '****************************************************************
            objSqlText.Length = 0
            objSqlText.AppendLine("UPDATE WLZ13_EIZAIKO_1 SET")
            objSqlText.AppendLine(" LSR_TANKA = ")
            objSqlText.AppendLine(" CASE SH.TAX_PROC_FL  ")
            objSqlText.AppendLine(" WHEN 2 THEN  ")
            objSqlText.AppendLine(" SB.TANKA_ZEIOFF  ")
            objSqlText.AppendLine(" ELSE ")
            objSqlText.AppendLine(" SB.TANKA  ")
            objSqlText.AppendLine(" END ")
            objSqlText.AppendLine("FROM")
            objSqlText.AppendLine(" WLZ13_EIZAIKO_1 AS WK1 ")
            ' The line is found by slip and line number alone. The product is not checked again
            ' here, so this relies on FncMakeWk1_LsrLineNo having picked a line of the same
            ' product.
            objSqlText.AppendLine("  INNER JOIN D32_SIR_BD AS SB ON ")
            objSqlText.AppendLine(" SB.LINE_NO = WK1.LSR_LINE_NO AND ")
            objSqlText.AppendLine(" SB.DATA_NO = WK1.LSR_DATA_NO AND ")
            objSqlText.AppendLine(" SB.KAISYA_CD = '" & gstrKaiCd & "' ")
            objSqlText.AppendLine("  INNER JOIN D31_SIR_HD AS SH ON ")
            objSqlText.AppendLine("  SH.DATA_NO = SB.DATA_NO AND ")
            objSqlText.AppendLine("  SH.KAISYA_CD = '" & gstrKaiCd & "' ")

            objSqlText.AppendLine("WHERE")
            objSqlText.AppendLine(" WK1.TANA_HOU = 1 AND")
            objSqlText.AppendLine(" WK1.TANID = '" & gstrTanmatu & "' AND WK1.KAISYA_CD = '" & gstrKaiCd & "' ")
            If gcnnMain.RunSql(objSqlText.ToString, 0) <> 0 Then
                PO_ErrMsg = "在庫1次ワークの最終仕入単価更新に失敗しました。"
                Exit Try
            End If

            FncRet = 0

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        objStackFrame.GetMethod.ReflectedType.ToString() & vbNewLine & _
                        objStackFrame.GetMethod.Name

        End Try

        Return FncRet

    End Function

    ''' <summary>
    ''' LAST_SIR_YMD is kept per warehouse-product pair and covers every costing method: it is the
    ''' latest price-updating purchase slip on or before KikanTo for that pair. It feeds the
    ''' LastSirYmd filter and the report's LAST_SIR_YMD column, and pairs with no such slip keep
    ''' their current value.
    ''' </summary>
    Private Function FncMakeWk1_LastSirYmd(ByRef PO_ErrMsg As String) As Integer

        Dim objSqlText As New Text.StringBuilder()
        Dim FncRet As Integer = -255

        Try
            PO_ErrMsg = ""

            '最終仕入日取得
            objSqlText.Length = 0
            objSqlText.AppendLine("UPDATE WLZ13_EIZAIKO_1 SET")
            objSqlText.AppendLine(" LAST_SIR_YMD = S1.MAX_SIR_YMD ")
            objSqlText.AppendLine("FROM")
            objSqlText.AppendLine(" WLZ13_EIZAIKO_1 AS WK1 ")
            objSqlText.AppendLine(" INNER JOIN (")
            objSqlText.AppendLine("SELECT")
            objSqlText.AppendLine(" WK.HIN_CD,")
            objSqlText.AppendLine(" WK.SOUKO_CD,")
            objSqlText.AppendLine(" MAX(SH.DEN_YMD) AS MAX_SIR_YMD ")
            objSqlText.AppendLine("FROM")
            objSqlText.AppendLine(" D31_SIR_HD AS SH ")
            objSqlText.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
            objSqlText.AppendLine(" SH.DATA_NO = SB.DATA_NO AND ")
            objSqlText.AppendLine(" SH.KAISYA_CD = '" & gstrKaiCd & "' ")
            objSqlText.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
            objSqlText.AppendLine(" DN.TANKA_UPD_FL = 1 AND")
            objSqlText.AppendLine(" DN.DENKU_CD = SB.DENKU_CD AND ")
            objSqlText.AppendLine(" DN.KAISYA_CD = '" & gstrKaiCd & "' ")
            objSqlText.AppendLine(" INNER JOIN WLZ13_EIZAIKO_1 AS WK ON ")
            objSqlText.AppendLine(" WK.HIN_CD = SB.HIN_CD AND ")
            objSqlText.AppendLine(" WK.SOUKO_CD = SB.SOUKO_CD AND ")
            objSqlText.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND ")
            objSqlText.AppendLine(" WK.KAISYA_CD = '" & gstrKaiCd & "' ")
            objSqlText.AppendLine("WHERE")
            objSqlText.AppendLine(" SH.DEN_YMD <= '" & FncSqlStr(m_Joken.KikanTo) & "' AND")
            objSqlText.AppendLine(" SH.KAISYA_CD = '" & gstrKaiCd & "' ")
            objSqlText.AppendLine("  ")
            ' Grouping by both product and warehouse is what makes this date per pair, unlike the
            ' product-wide LSR_SIR_YMD.
            objSqlText.AppendLine("GROUP BY WK.HIN_CD,WK.SOUKO_CD ")
            objSqlText.AppendLine("  ) AS S1 ON ")
            objSqlText.AppendLine(" S1.HIN_CD = WK1.HIN_CD AND ")
            objSqlText.AppendLine(" S1.SOUKO_CD = WK1.SOUKO_CD ")
            objSqlText.AppendLine("WHERE ")
            objSqlText.AppendLine(" WK1.TANID = '" & gstrTanmatu & "' AND ")
            objSqlText.AppendLine(" WK1.KAISYA_CD = '" & gstrKaiCd & "' ")

            If gcnnMain.RunSql(objSqlText.ToString, 0) <> 0 Then
                PO_ErrMsg = "在庫1次ワークの最終仕入日更新に失敗しました"
                Exit Try
            End If

            FncRet = 0

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        objStackFrame.GetMethod.ReflectedType.ToString() & vbNewLine & _
                        objStackFrame.GetMethod.Name

        End Try

        Return FncRet

    End Function

    ''' <summary>
    ''' Same as FncMakeWk1_LastSirYmd but over the sales slips D11_URI_HD/D12_URI_BD. For each
    ''' warehouse-product pair it takes the latest sales date on or before KikanTo among slips whose
    ''' slip class has TANKA_UPD_FL = 1.
    ''' </summary>
    Private Function FncMakeWk1_LastUriYmd(ByRef PO_ErrMsg As String) As Integer

        Dim objSqlText As New Text.StringBuilder()
        Dim FncRet As Integer = -255

        Try
            PO_ErrMsg = ""

            '最終売上日取得
            objSqlText.Length = 0
            objSqlText.AppendLine("UPDATE WLZ13_EIZAIKO_1 SET")
            objSqlText.AppendLine(" LAST_URI_YMD = S1.MAX_URI_YMD ")
            objSqlText.AppendLine("FROM")
            objSqlText.AppendLine(" WLZ13_EIZAIKO_1 AS WK1 ")
            objSqlText.AppendLine(" INNER JOIN (")
            objSqlText.AppendLine("SELECT")
            objSqlText.AppendLine(" WK.HIN_CD,")
            objSqlText.AppendLine(" WK.SOUKO_CD,")
            objSqlText.AppendLine(" MAX(UH.DEN_YMD) AS MAX_URI_YMD ")
            objSqlText.AppendLine("FROM")
            objSqlText.AppendLine(" D11_URI_HD AS UH ")
            objSqlText.AppendLine(" INNER JOIN D12_URI_BD AS UB ON ")
            objSqlText.AppendLine(" UH.DATA_NO = UB.DATA_NO AND ")
            objSqlText.AppendLine(" UH.KAISYA_CD = '" & gstrKaiCd & "' ")
            objSqlText.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
            objSqlText.AppendLine(" DN.TANKA_UPD_FL = 1 AND")
            objSqlText.AppendLine(" DN.DENKU_CD = UB.DENKU_CD AND ")
            objSqlText.AppendLine(" DN.KAISYA_CD = '" & gstrKaiCd & "' ")
            objSqlText.AppendLine(" INNER JOIN WLZ13_EIZAIKO_1 AS WK ON ")
            objSqlText.AppendLine(" WK.HIN_CD = UB.HIN_CD AND ")
            objSqlText.AppendLine(" WK.SOUKO_CD = UB.SOUKO_CD AND ")
            objSqlText.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND ")
            objSqlText.AppendLine(" WK.KAISYA_CD = '" & gstrKaiCd & "' ")
            objSqlText.AppendLine("WHERE")
            objSqlText.AppendLine(" UH.DEN_YMD <= '" & FncSqlStr(m_Joken.KikanTo) & "' AND")
            objSqlText.AppendLine(" UH.KAISYA_CD = '" & gstrKaiCd & "' ")
            objSqlText.AppendLine("  ")
            objSqlText.AppendLine("GROUP BY WK.HIN_CD,WK.SOUKO_CD ")
            objSqlText.AppendLine("  ) AS S1 ON ")
            objSqlText.AppendLine(" S1.HIN_CD = WK1.HIN_CD AND ")
            objSqlText.AppendLine(" S1.SOUKO_CD = WK1.SOUKO_CD ")
            objSqlText.AppendLine("WHERE ")
            objSqlText.AppendLine(" WK1.TANID = '" & gstrTanmatu & "' AND ")
            objSqlText.AppendLine(" WK1.KAISYA_CD = '" & gstrKaiCd & "' ")

            If gcnnMain.RunSql(objSqlText.ToString, 0) <> 0 Then
                PO_ErrMsg = "在庫1次ワークの最終売上日更新に失敗しました"
                Exit Try
            End If


            FncRet = 0

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        objStackFrame.GetMethod.ReflectedType.ToString() & vbNewLine & _
                        objStackFrame.GetMethod.Name

        End Try

        Return FncRet

    End Function

    ''' <summary>
    ''' Chooses the unit price that FncMakeWk1_KonZan multiplies by. TANA_HOU 3 takes
    ''' ZAIKO_TNK_NUKI. TANA_HOU 1 takes LSR_TANKA, falling back to ZAIKO_TNK_NUKI when it is 0, and
    ''' every other method gets 0. Example: TANA_HOU 1 with LSR_TANKA 0 and ZAIKO_TNK_NUKI 150 gives
    ''' TANKA 150; with LSR_TANKA 120 it gives 120.
    ''' </summary>
    Private Function FncMakeWk1_ZaikoTanka(ByRef PO_ErrMsg As String) As Integer

        Dim objSqlText As New Text.StringBuilder()
        Dim FncRet As Integer = -255

        Try
            PO_ErrMsg = ""

            '1次ワークへ在庫単価算出
            objSqlText.Length = 0
            objSqlText.AppendLine("UPDATE WLZ13_EIZAIKO_1 SET")
            objSqlText.AppendLine(" TANKA = (")
            objSqlText.AppendLine("CASE TANA_HOU")
            objSqlText.AppendLine(" WHEN 3 THEN ZAIKO_TNK_NUKI")
            objSqlText.AppendLine(" WHEN 1 THEN (")
            objSqlText.AppendLine("CASE LSR_TANKA")
            objSqlText.AppendLine(" WHEN 0 THEN ZAIKO_TNK_NUKI")
            objSqlText.AppendLine(" ELSE LSR_TANKA ")
            objSqlText.AppendLine("END")
            objSqlText.AppendLine(" )")
            objSqlText.AppendLine(" ELSE (")
            objSqlText.AppendLine("0")
            objSqlText.AppendLine(" ) ")
            objSqlText.AppendLine("END")
            objSqlText.AppendLine(") ")
            objSqlText.AppendLine("WHERE")
            objSqlText.AppendLine(" TANID = '" & gstrTanmatu & "' AND KAISYA_CD = '" & gstrKaiCd & "' ")
            If gcnnMain.RunSql(objSqlText.ToString, 0) <> 0 Then
                PO_ErrMsg = "在庫1次ワークの更新に失敗しました。（在庫単価算出）"
                Exit Try
            End If

            FncRet = 0

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        objStackFrame.GetMethod.ReflectedType.ToString() & vbNewLine & _
                        objStackFrame.GetMethod.Name

        End Try

        Return FncRet

    End Function

    ''' <summary>
    ''' Adds to ZEN_ZAN_SUR every ledger quantity dated before KikanFr, in three passes split by
    ''' product kind and slip class. Pass 0 takes kind not 101 with DEN_BNR_CD not 'A', dated after
    ''' ST_KAZN_YMD. Pass 1 takes kind not 101 with DEN_BNR_CD 'A'. Pass 2 takes kind 101. Example:
    ''' opening 100, pass 0 sum -30, pass 1 sum 5 and no pass-2 rows give 75.
    ''' </summary>
    Private Function FncMakeWk1_ZenZanSur(ByRef PO_ErrMsg As String) As Integer

        Dim objSqlText As New Text.StringBuilder()
        Dim FncRet As Integer = -255
        Dim TmpFlg As Integer

        Try
            PO_ErrMsg = ""

            ' The three conditions are disjoint, so no ledger row is added twice across the
            ' passes.
            For TmpFlg = 0 To 2

                '1次ワーク２へ期間FROM前発生数量を加算処理

                objSqlText.Length = 0
                objSqlText.AppendLine("UPDATE WLZ13_EIZAIKO_1 SET")
                objSqlText.AppendLine(" ZEN_ZAN_SUR = ZEN_ZAN_SUR + R1.SUM_SUR ")
                objSqlText.AppendLine("FROM")
                objSqlText.AppendLine(" WLZ13_EIZAIKO_1 AS WK1 ")
                objSqlText.AppendLine(" INNER JOIN (")
                objSqlText.AppendLine("SELECT")
                objSqlText.AppendLine(" WK.SOUKO_CD, WK.HIN_CD,")
                objSqlText.AppendLine(" SUM(SHR.SUR) AS SUM_SUR")
                objSqlText.AppendLine("FROM")
                objSqlText.AppendLine(" R31_SOUKO_HIN AS SHR ")
                objSqlText.AppendLine(" INNER JOIN WLZ13_EIZAIKO_1 AS WK ON ")
                objSqlText.AppendLine(" WK.SOUKO_CD = SHR.SOUKO_CD AND")
                objSqlText.AppendLine(" WK.HIN_CD = SHR.HIN_CD AND ")
                objSqlText.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND WK.KAISYA_CD = '" & gstrKaiCd & "' ")
                objSqlText.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
                objSqlText.AppendLine(" SHR.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
                objSqlText.AppendLine("WHERE")

                ' The date basis depends on gunyZAIKO_KJN: INOUT_YMD when it equals HaitYmd,
                ' otherwise the slip date DEN_YMD.
                If gunyZAIKO_KJN = FKDef.genmZaikoKjn.HaitYmd Then

                    If TmpFlg = 0 Then
                        ' Only pass 0 is limited to rows after the stock start date; passes 1 and
                        ' 2 take every row before KikanFr.
                        objSqlText.AppendLine(" SHR.INOUT_YMD > WK.ST_KAZN_YMD AND")
                    End If

                    ' This bound is strict, so a row dated exactly KikanFr is left for
                    ' FncMakeWk1_KonSur, which counts from KikanFr inclusive.
                    objSqlText.AppendLine(" SHR.INOUT_YMD < '" & FncSqlStr(m_Joken.KikanFr) & "' AND")

                Else

                    If TmpFlg = 0 Then
                        objSqlText.AppendLine(" SHR.DEN_YMD > WK.ST_KAZN_YMD AND")
                    End If

                    objSqlText.AppendLine(" SHR.DEN_YMD < '" & FncSqlStr(m_Joken.KikanFr) & "' AND")

                End If

                If TmpFlg = 0 Then
                    ' ISNULL treats a product with no M62_HIN_SYU match as kind 0, so it falls
                    ' into the non-101 passes.
                    objSqlText.AppendLine(" ISNULL(HNS.HIN_SYU_BNR,0) <> 101 AND")
                    objSqlText.AppendLine(" SHR.DEN_BNR_CD <> 'A' AND")
                ElseIf TmpFlg = 1 Then
                    objSqlText.AppendLine(" ISNULL(HNS.HIN_SYU_BNR,0) <> 101 AND")
                    objSqlText.AppendLine(" SHR.DEN_BNR_CD = 'A' AND")
                Else
                    objSqlText.AppendLine(" ISNULL(HNS.HIN_SYU_BNR,0) = 101 AND")
                End If

                objSqlText.AppendLine(" SHR.KAISYA_CD = '" & gstrKaiCd & "' ")

                objSqlText.AppendLine("GROUP BY WK.SOUKO_CD, WK.HIN_CD ")
                objSqlText.AppendLine("  ) AS R1 ON ")
                ' Through the INNER JOIN, only pairs with at least one matching ledger row are
                ' updated; the others keep the value FncMakeWk1_KaisiZai set.
                objSqlText.AppendLine(" WK1.SOUKO_CD = R1.SOUKO_CD AND")
                objSqlText.AppendLine(" WK1.HIN_CD = R1.HIN_CD AND ")

                objSqlText.AppendLine(" WK1.TANID = '" & gstrTanmatu & "' AND WK1.KAISYA_CD = '" & gstrKaiCd & "'")

                If gcnnMain.RunSql(objSqlText.ToString, 0) <> 0 Then
                    PO_ErrMsg = "在庫1次ワークの更新に失敗しました。（期間FROMまでの発生数量加算）"
                    Exit Try
                End If

            Next TmpFlg

            FncRet = 0

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        objStackFrame.GetMethod.ReflectedType.ToString() & vbNewLine & _
                        objStackFrame.GetMethod.Name

        End Try

        Return FncRet

    End Function

    ''' <summary>
    ''' Adds to one movement column, chosen by PI_Kbn, the ledger quantities dated KikanFr..KikanTo
    ''' inclusive. It runs two passes: pass 0 for product kinds other than 101, limited to rows
    ''' after ST_KAZN_YMD, and pass 1 for kind 101 with no start-date bound. Pairs with no matching
    ''' rows are not touched.
    ''' </summary>
    Private Function FncMakeWk1_KonSur(ByVal PI_Kbn As String, ByRef PO_ErrMsg As String) As Integer

        Dim objSqlText As New Text.StringBuilder()
        Dim FncRet As Integer = -255
        Dim TmpFlg As Integer

        Try
            PO_ErrMsg = ""

            ' Each pass sends its own UPDATE, so a failure in pass 1 leaves the pass-0 amounts
            ' already added.
            For TmpFlg = 0 To 1

                '1次ワークに期間内伝票の数量を集計
                objSqlText.Length = 0
                objSqlText.AppendLine("UPDATE WLZ13_EIZAIKO_1 SET")

                Select Case PI_Kbn
                    Case "SIR"
                        ' Rental, sales, other and issue quantities are negated (SUR * -1), and
                        ' FncMakeWk1_KonZan subtracts them. A ledger sum of -20 becomes
                        ' URI_SUR_SALE 20, which has the same net effect on KON_ZAN_SUR as adding
                        ' -20.
                        objSqlText.AppendLine(" SIR_SUR += R1.SUM_SUR ")
                    Case "URI_RENTAL"
                        objSqlText.AppendLine(" URI_SUR_REN += (R1.SUM_SUR * -1)")
                    Case "URI_RETURN"
                        objSqlText.AppendLine(" URI_SUR_RETURN += R1.SUM_SUR ")
                    Case "URI_SALES"
                        objSqlText.AppendLine(" URI_SUR_SALE += (R1.SUM_SUR * -1)")
                    Case "URI_OTHER"
                        ' URI_OTHER assigns instead of adding. Its filter needs a kind other than
                        ' 101 and 0, so only pass 0 can match, and pass 1 updates nothing that
                        ' could overwrite it.
                        objSqlText.AppendLine(" URI_SUR_OTHER = (R1.SUM_SUR * -1)")
                    Case "NYUUKO"
                        objSqlText.AppendLine(" NYU_SUR += R1.SUM_SUR ")
                    Case "SYUKKO"
                        objSqlText.AppendLine(" SYU_SUR += (R1.SUM_SUR * -1) ")
                End Select
                objSqlText.AppendLine("FROM")
                objSqlText.AppendLine(" WLZ13_EIZAIKO_1 AS WK1 ")
                objSqlText.AppendLine("  INNER JOIN (")
                objSqlText.AppendLine("SELECT")
                objSqlText.AppendLine(" WK.SOUKO_CD, WK.HIN_CD,")
                objSqlText.AppendLine(" SUM(SHR.SUR) AS SUM_SUR")
                objSqlText.AppendLine("FROM")
                objSqlText.AppendLine(" R31_SOUKO_HIN AS SHR ")
                objSqlText.AppendLine(" INNER JOIN WLZ13_EIZAIKO_1 AS WK ON ")
                objSqlText.AppendLine(" WK.SOUKO_CD = SHR.SOUKO_CD AND")
                objSqlText.AppendLine(" WK.HIN_CD = SHR.HIN_CD AND ")
                objSqlText.AppendLine(" WK.TANID = '" & gstrTanmatu & "' AND WK.KAISYA_CD = '" & gstrKaiCd & "'")
                objSqlText.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
                objSqlText.AppendLine(" SHR.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & gstrKaiCd & "' ")
                objSqlText.AppendLine("WHERE")
                ' The bounds here are inclusive at both ends, while FncMakeWk1_ZenZanSur stops
                ' strictly before KikanFr, so no ledger row is counted in both.
                If gunyZAIKO_KJN = FKDef.genmZaikoKjn.HaitYmd Then

                    If TmpFlg = 0 Then
                        objSqlText.AppendLine(" SHR.INOUT_YMD > WK.ST_KAZN_YMD AND")
                    End If

                    objSqlText.AppendLine(" SHR.INOUT_YMD >= '" & FncSqlStr(m_Joken.KikanFr) & "' AND")
                    objSqlText.AppendLine(" SHR.INOUT_YMD <= '" & FncSqlStr(m_Joken.KikanTo) & "' AND")

                Else

                    If TmpFlg = 0 Then
                        objSqlText.AppendLine(" SHR.DEN_YMD  > WK.ST_KAZN_YMD AND")
                    End If

                    objSqlText.AppendLine(" SHR.DEN_YMD  >= '" & FncSqlStr(m_Joken.KikanFr) & "' AND")
                    objSqlText.AppendLine(" SHR.DEN_YMD  <= '" & FncSqlStr(m_Joken.KikanTo) & "' AND")

                End If
                Select Case PI_Kbn
                    Case "SIR"
                        '****************************************************************
                        '　仕入処理
                        '****************************************************************
                        '--発生数量集計要--
                        objSqlText.AppendLine("  (SHR.DEN_BNR_CD = '1'  OR")
                        ' Purchases are DEN_BNR_CD '1' rows plus DEN_BNR_CD '8' rows with slip
                        ' class '830'.
                        objSqlText.AppendLine("  (SHR.DEN_BNR_CD = '8'  AND")
                        objSqlText.AppendLine("  SHR.DENKU_CD = '830') ) AND")
                    Case "URI_RENTAL"
                        '****************************************************************
                        '　レンタル品受入（返品）処理
                        '****************************************************************
                        '--発生数量集計要--
                        objSqlText.AppendLine("  SHR.DEN_BNR_CD = '5'  AND")
                        ' Rental requires kind 101, so only pass 1 contributes to URI_SUR_REN.
                        objSqlText.AppendLine("  ISNULL(HNS.HIN_SYU_BNR,0) = 101 AND ")
                    Case "URI_RETURN"
                        '****************************************************************
                        '　返品処理
                        '****************************************************************
                        '--発生数量集計要--
                        objSqlText.AppendLine("  SHR.DEN_BNR_CD = '8'  AND")
                        ' Returns are DEN_BNR_CD '8' with slip class '810'. They are added without
                        ' negation, matching the plus sign in FncMakeWk1_KonZan.
                        objSqlText.AppendLine("  SHR.DENKU_CD = '810'  AND")
                    Case "URI_SALES"
                        '****************************************************************
                        '　売上処理
                        '****************************************************************
                        '--発生数量集計要--
                        objSqlText.AppendLine("  SHR.DEN_BNR_CD = '5'  AND")
                        ' Sales require kind 0, which includes products with no kind row through
                        ' ISNULL, so only pass 0 contributes.
                        objSqlText.AppendLine("  ISNULL(HNS.HIN_SYU_BNR,0) = 0 AND ")
                    Case "URI_OTHER"
                        '****************************************************************
                        '　売上以外処理
                        '****************************************************************
                        '--発生数量集計要--
                        objSqlText.AppendLine("  SHR.DEN_BNR_CD = '5' AND")
                        objSqlText.AppendLine(" (ISNULL(HNS.HIN_SYU_BNR,0) NOT IN (101, 0 ) ) AND")
                    Case "NYUUKO"
                        '****************************************************************
                        '　入庫処理
                        '****************************************************************
                        '--発生数量集計要--
                        objSqlText.AppendLine(" (SHR.DENKU_CD = '711' OR")
                        ' Receipts and issues are chosen by slip class code alone, whatever the
                        ' DEN_BNR_CD.
                        objSqlText.AppendLine("  SHR.DENKU_CD = 'A11') AND")
                    Case "SYUKKO"
                        '****************************************************************
                        '　出庫処理
                        '****************************************************************
                        '--発生数量集計要--
                        objSqlText.AppendLine(" (SHR.DENKU_CD = '712' OR")
                        objSqlText.AppendLine("  SHR.DENKU_CD = 'A12' OR")
                        objSqlText.AppendLine("  SHR.DENKU_CD = '713') AND")

                End Select

                ' The pass split by kind is combined with each case's own kind condition. When the
                ' two contradict, the pass finds no rows and updates nothing.
                If TmpFlg = 0 Then
                    objSqlText.AppendLine(" ISNULL(HNS.HIN_SYU_BNR,0) <> 101 AND")
                Else
                    objSqlText.AppendLine(" ISNULL(HNS.HIN_SYU_BNR,0) = 101 AND")
                End If
                objSqlText.AppendLine(" SHR.KAISYA_CD = '" & gstrKaiCd & "' ")
                objSqlText.AppendLine("GROUP BY WK.SOUKO_CD, WK.HIN_CD ")
                objSqlText.AppendLine("  ) AS R1 ON ")
                objSqlText.AppendLine(" WK1.SOUKO_CD = R1.SOUKO_CD AND")
                objSqlText.AppendLine(" WK1.HIN_CD = R1.HIN_CD AND ")

                objSqlText.AppendLine(" WK1.TANID = '" & gstrTanmatu & "' AND WK1.KAISYA_CD = '" & gstrKaiCd & "'")

                If gcnnMain.RunSql(objSqlText.ToString, 0) <> 0 Then
                    PO_ErrMsg = "在庫1次ワークの更新に失敗しました。（今回発生数量）"
                    Exit Try
                End If
            Next TmpFlg

            FncRet = 0

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        objStackFrame.GetMethod.ReflectedType.ToString() & vbNewLine & _
                        objStackFrame.GetMethod.Name

        End Try

        Return FncRet

    End Function

    ''' <summary>
    ''' Computes the closing balance in two statements. The first sets KON_ZAN_SUR from the opening
    ''' balance and the movement columns; the second sets KON_ZAN_KIN as KON_ZAN_SUR * TANKA, so it
    ''' must come after the first because it reads the new quantity.
    ''' </summary>
    Private Function FncMakeWk1_KonZan(ByRef PO_ErrMsg As String) As Integer

        Dim objSqlText As New Text.StringBuilder()
        Dim FncRet As Integer = -255

        Try
            PO_ErrMsg = ""

            '１次ワーク２へ今回残高を計算
            objSqlText.Length = 0
            objSqlText.AppendLine("UPDATE WLZ13_EIZAIKO_1 SET")
            ' Example: ZEN 75 + SIR 50 - REN 0 + RETURN 3 - SALE 20 - OTHER 0 + NYU 10 - SYU 8 =
            ' 110. With TANKA 150, the next statement stores KON_ZAN_KIN 16500.
            objSqlText.AppendLine(" KON_ZAN_SUR = (ZEN_ZAN_SUR + SIR_SUR - URI_SUR_REN + URI_SUR_RETURN - URI_SUR_SALE - URI_SUR_OTHER + NYU_SUR - SYU_SUR) ")
            objSqlText.AppendLine("WHERE")
            objSqlText.AppendLine(" TANID = '" & gstrTanmatu & "' AND KAISYA_CD = '" & gstrKaiCd & "'")

            If gcnnMain.RunSql(objSqlText.ToString, 0) <> 0 Then
                PO_ErrMsg = "在庫1次ワークの更新に失敗しました。（今回残高数量）"
                Exit Try
            End If

            objSqlText.Length = 0
            objSqlText.AppendLine("UPDATE WLZ13_EIZAIKO_1 SET")
            objSqlText.AppendLine(" KON_ZAN_KIN = (KON_ZAN_SUR * TANKA) ")
            objSqlText.AppendLine("WHERE")
            objSqlText.AppendLine(" TANID = '" & gstrTanmatu & "' AND KAISYA_CD = '" & gstrKaiCd & "'")

            If gcnnMain.RunSql(objSqlText.ToString, 0) <> 0 Then
                PO_ErrMsg = "在庫1次ワークの更新に失敗しました。（今回残高金額）"
                Exit Try
            End If

            FncRet = 0

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        objStackFrame.GetMethod.ReflectedType.ToString() & vbNewLine & _
                        objStackFrame.GetMethod.Name

        End Try

        Return FncRet

    End Function

    ''' <summary>
    ''' Overwrites the code and name of this terminal's work rows whose product code starts with the
    ''' first m_Joken.Keta characters of PI_HinCd. Keta is held as a String and converted to the
    ''' length for Left. Example: Keta "3" and PI_HinCd "ABC123" give the pattern 'ABC%'.
    ''' </summary>
    Private Function FncMakeWk1_ChangeHinCdNm(ByVal PI_HinCd As String, _
                                           ByVal PI_HinNm As String, _
                                           ByRef PO_ErrMsg As String) As Integer

        Dim objSqlText As New Text.StringBuilder()
        Dim FncRet As Integer = -255

        Try
            PO_ErrMsg = ""

            objSqlText.Length = 0
            objSqlText.AppendLine("UPDATE WLZ13_EIZAIKO_1 SET")
            objSqlText.AppendLine(" HIN_CD = '" & FncSqlStr(PI_HinCd) & "', ")
            objSqlText.AppendLine(" HIN_NM = '" & FncSqlStr(PI_HinNm) & "' ")
            objSqlText.AppendLine("WHERE")
            objSqlText.AppendLine(" A.HIN_CD LIKE '" & FncSqlStr(Left(PI_HinCd, m_Joken.Keta)) & "%' AND ")
            objSqlText.AppendLine(" TANID = '" & gstrTanmatu & "' AND KAISYA_CD = '" & gstrKaiCd & "'")

            If gcnnMain.RunSql(objSqlText.ToString, 0) <> 0 Then
                PO_ErrMsg = "在庫1次ワークの更新に失敗しました。（商品コード頭X桁）"
                Exit Try
            End If

            FncRet = 0

        Catch ex As Exception
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        objStackFrame.GetMethod.ReflectedType.ToString() & vbNewLine & _
                        objStackFrame.GetMethod.Name

        End Try

        Return FncRet

    End Function

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a '...' SQL literal; for example O'K
    ''' becomes O''K.
    ''' </summary>
    Private Function FncSqlStr(ByVal PI_Value As String) As String
        Return Replace(PI_Value, "'", "''")
    End Function

    Public m_JokenSql As New Text.StringBuilder

    Public Enum HidukeSentaku As Integer
        DenYmd      '伝票日付
        HaitYme     '配送日
    End Enum

    ''' <summary>
    ''' The report layout. It decides the grouping column and the table-per-group key, and which
    ''' columns SubMakeSql_ReadWk1 renames into HIN_CD/HIN_NM and GROUP_CD/GROUP_NM.
    ''' </summary>
    Public Enum TyohyoSyu As Integer
        Hin         '商品別在庫一覧表
        SoukoHin    '倉庫商品別在庫一覧表
        HinSouko    '商品－倉庫別在庫一覧表
        Bnr1Hin     '分類１商品別在庫一覧表
    End Enum

    ''' <summary>
    ''' Cd sorts and joins by HIN_CD. Km puts HIN_KM into the HIN_CD column throughout
    ''' SubMakeSql_ReadWk1, including the ZAI price join.
    ''' </summary>
    Public Enum HinNarabi As Integer
        Cd          '商品コード順
        Km          '商品カナ順
    End Enum

    ''' <summary>
    ''' The stock-level filter applied in SubMakeSql_ReadWk1. NoCheck is the Initialize default and
    ''' adds no condition.
    ''' </summary>
    Public Enum ZaikoJotai As Integer
        WareOnly    '安全在庫割れのみ
        KoeOnly     '安全在庫超えのみ
        NoCheck     '指定なし
    End Enum

    ''' <summary>
    ''' The search conditions, read through m_Joken by the query builders. Empty strings switch off
    ''' the optional filters, but KikanFr and KikanTo are always used in the date comparisons. Dates
    ''' and codes are compared as text.
    ''' </summary>
    Public Structure Joken
        Public Tyohyo As TyohyoSyu      '帳票種別
        Public HinJun As HinNarabi      '商品並び順

        Public KikanFr As String
        Public KikanTo As String
        Public HinCdFr As String
        Public HinCdTo As String
        Public BnrCdFr As String
        Public BnrCdTo As String
        Public SokJigyouCd As String
        Public SoukoCd As String
        Public SoukoKbn_NotChokuso As Boolean
        Public HinKbn1 As String
        Public HinKbn2 As String
        Public HinKbn3 As String
        Public HinKbn4 As String
        Public HinKbn5 As String
        ''' <summary>
        ''' Prefix length for FncMakeWk1_ChangeHinCdNm, held as text and converted when passed to
        ''' Left.
        ''' </summary>
        Public Keta As String
        Public LastSirYmd As String
        Public LastUriYmd As String
        Public Zaiko As ZaikoJotai
        Public Jogai_Hassei0 As Boolean
        Public Jogai_StartZan0 As Boolean
        Public Jogai_EndZan0 As Boolean
        Public Jogai_All0 As Boolean
        ''' <summary>
        ''' False keeps only products with ZAIKO_YOUHI = 1 in the base rows.
        ''' </summary>
        Public Fukumu_ZaikoYouhi_NotNeed As Boolean

        ''' <summary>
        ''' Resets every field. SoukoKbn_NotChokuso starts True and Fukumu_ZaikoYouhi_NotNeed starts
        ''' False, so by default both the warehouse-kind filter and the ZAIKO_YOUHI filter apply.
        ''' </summary>
        Public Sub Initialize()
            Me.Tyohyo = TyohyoSyu.Hin
            Me.HinJun = HinNarabi.Cd
            Me.KikanFr = ""
            Me.KikanTo = ""
            Me.HinCdFr = ""
            Me.HinCdTo = ""
            Me.BnrCdFr = ""
            Me.BnrCdTo = ""
            Me.SokJigyouCd = ""
            Me.SoukoCd = ""
            Me.SoukoKbn_NotChokuso = True
            Me.HinKbn1 = ""
            Me.HinKbn2 = ""
            Me.HinKbn3 = ""
            Me.HinKbn4 = ""
            Me.HinKbn5 = ""
            Me.Keta = ""
            Me.LastSirYmd = ""
            Me.LastUriYmd = ""
            Me.Zaiko = ZaikoJotai.NoCheck
            Me.Jogai_Hassei0 = False
            Me.Jogai_StartZan0 = False
            Me.Jogai_EndZan0 = False
            Me.Jogai_All0 = False
            Me.Fukumu_ZaikoYouhi_NotNeed = False
        End Sub
    End Structure

End Module
