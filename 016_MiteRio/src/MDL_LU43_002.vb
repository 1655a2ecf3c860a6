' Builds and runs the SQL for a sales summary whose grouping axis, or pair of axes, is picked by
' m_Joken.Tyohyo, and loads the result into a DataSet. GetData is the entry point: it always takes
' the period-1 statement from FncSelectTbl_1 and, when m_Joken.chkKikanSiyo is set, also the
' period-2 statement from FncSelectTbl_2, then merges the two with UNION ALL and an outer SUM so
' each group carries _1 and _2 figures side by side. Each FncSelectTbl takes its grouping columns
' from MakeSql_SyukeiCol_Uri, its FROM tree from MakeSql_JoinTbl_Uri_1 or _2, and its range
' filters from MakeJokenSQL. They all read the shared m_Joken and gstrKaiCd, and report progress
' and cancellation through m_frmSyori.
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.Editors.Fields

''' <summary>
''' Apart from the two constants below the module keeps no fields; every query setting comes from
''' m_Joken, the company from gstrKaiCd, and the connection from gcnnMain.
''' </summary>
Module MDL_LU43_002
    ''' <summary>
    ''' Passed to m_frmSyori.SetBarValue when only the period-1 statement is built; GetData chooses
    ''' between this and C_COUNTUP2 from m_Joken.chkKikanSiyo.
    ''' </summary>
    Private Const C_COUNTUP As Integer = 1
    ''' <summary>
    ''' Passed instead of C_COUNTUP when chkKikanSiyo adds the period-2 statement, so the bar is set
    ''' up with 2 rather than 1.
    ''' </summary>
    Private Const C_COUNTUP2 As Integer = 2

    ''' <summary>
    ''' データ取得
    ''' </summary>
    ''' <param name="PO_ds">取得したテーブル</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常終了、0以外:異常終了</returns>
    ''' <remarks>
    ''' 更新禁止
    ''' </remarks>
    Public Function GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        ' Builds one statement whose shape depends on chkKikanSiyo, runs it into PO_ds, and
        ' returns 0 on success or -255 on read failure, cancellation or exception, with PO_ErrMsg
        ' holding the reason.
        Dim L_Sql As New Text.StringBuilder
        ' Stays -255 on every path except the single assignment after a successful read with no
        ' cancel; the Catch block falls through to the final Return with this value.
        Dim L_Ret As Integer = -255

        Try
            ' Cleared first so the caller sees an empty message on success; both builders called
            ' below also clear it on entry.
            PO_ErrMsg = ""

            ''ProgressBar
            If m_Joken.chkKikanSiyo Then
                ' In comparison mode CountUp is then reached three times: once inside
                ' FncSelectTbl_1, once inside FncSelectTbl_2 and once after execution here; in
                ' single mode it is reached twice.
                m_frmSyori.SetBarValue(C_COUNTUP2, ProgressBarStyle.Blocks, 0)
            Else
                m_frmSyori.SetBarValue(C_COUNTUP, ProgressBarStyle.Blocks, 0)
            End If

            'Select文文字列作成
            If m_Joken.chkKikanSiyo Then
                L_Sql.AppendLine("SELECT  ")
                ' Hin, HinBnr, Seqsk, Tanto and Toksk group on one axis, so the second key and
                ' name are emitted as empty literals. The same five-kind test recurs in both
                ' builders and in the GROUP BY below; all of them must agree, or the outer query
                ' will name columns the inner halves do not group on.
                If m_Joken.Tyohyo = TyohyoKind.Hin Or m_Joken.Tyohyo = TyohyoKind.HinBnr Or m_Joken.Tyohyo = TyohyoKind.Seqsk Or m_Joken.Tyohyo = TyohyoKind.Tanto Or m_Joken.Tyohyo = TyohyoKind.Toksk Then
                    L_Sql.AppendLine("SYUKEI_CD1, SYUKEI_NM1, '' AS SYUKEI_CD2, '' AS SYUKEI_NM2 ")
                Else
                    L_Sql.AppendLine("SYUKEI_CD1, SYUKEI_NM1,SYUKEI_CD2, SYUKEI_NM2 ")
                End If
                ' The outer SUM adds the two halves of one group: each half has real sums in its
                ' own period's columns and '0' in the other's. A group with URIAGE 5000 in period
                ' 1 and 3000 in period 2 arrives as two rows, (5000, 0) and (0, 3000), and leaves
                ' as URIAGE_1 = 5000, URIAGE_2 = 3000.
                L_Sql.AppendLine(", ISNULL(SUM(URIAGE_1),0) AS URIAGE_1, ISNULL(SUM(HENHIN_1),0) AS HENHIN_1, ISNULL(SUM(NEBIKI_1),0) AS NEBIKI_1, ISNULL(SUM(KEIHI_1),0) AS KEIHI_1, ISNULL(SUM(JUNURI_1),0) AS JUNURI_1, ISNULL(SUM(JUNURISU_1),0) AS JUNURISU_1, ISNULL(SUM(HENHINSU_1),0) AS HENHINSU_1, ISNULL(SUM(URIAGESU_1),0) AS URIAGESU_1, ISNULL(SUM(GENKA_1),0) AS GENKA_1")
                L_Sql.AppendLine(", ISNULL(SUM(URIAGE_2),0) AS URIAGE_2, ISNULL(SUM(HENHIN_2),0) AS HENHIN_2, ISNULL(SUM(NEBIKI_2),0) AS NEBIKI_2, ISNULL(SUM(KEIHI_2),0) AS KEIHI_2, ISNULL(SUM(JUNURI_2),0) AS JUNURI_2, ISNULL(SUM(JUNURISU_2),0) AS JUNURISU_2, ISNULL(SUM(HENHINSU_2),0) AS HENHINSU_2, ISNULL(SUM(URIAGESU_2),0) AS URIAGESU_2, ISNULL(SUM(GENKA_2),0) AS GENKA_2")
                L_Sql.AppendLine("FROM")
                ' Derived table AA holds both halves; each half gets its own parentheses so that
                ' its GROUP BY and HAVING stay inside it.
                L_Sql.AppendLine("(")

                L_Sql.AppendLine("(")
                L_Sql.AppendLine(" " & FncSelectTbl_1(PO_ErrMsg) & " )")
                ' UNION ALL pairs columns by position, not by name, and takes the result names
                ' from the first SELECT, so FncSelectTbl_1 and FncSelectTbl_2 must emit their 22
                ' columns (four key columns, nine _1, nine _2) in the same positional order.
                L_Sql.AppendLine("UNION ALL")

                L_Sql.AppendLine("(")
                L_Sql.AppendLine(" " & FncSelectTbl_2(PO_ErrMsg) & " )")


                If m_Joken.Tyohyo = TyohyoKind.Hin Or m_Joken.Tyohyo = TyohyoKind.HinBnr Or m_Joken.Tyohyo = TyohyoKind.Seqsk Or m_Joken.Tyohyo = TyohyoKind.Tanto Or m_Joken.Tyohyo = TyohyoKind.Toksk Then
                    ' The outer GROUP BY must list every non-aggregated column that is not a
                    ' constant; for single-axis kinds SYUKEI_CD2 and SYUKEI_NM2 are the literal ''
                    ' and can be left out.
                    L_Sql.AppendLine(") AS AA GROUP BY AA.SYUKEI_CD1,AA.SYUKEI_NM1")
                Else
                    L_Sql.AppendLine(") AS AA GROUP BY AA.SYUKEI_CD1,AA.SYUKEI_NM1,AA.SYUKEI_CD2,AA.SYUKEI_NM2")
                End If
                ' ORDER BY is placed on the outermost query because SQL Server rejects ORDER BY
                ' inside a derived table without TOP; that is why FncSelectTbl_1 adds its own only
                ' when chkKikanSiyo is off.
                L_Sql.AppendLine("ORDER BY AA.SYUKEI_CD1 ASC")

            Else
                ' In single-period mode FncSelectTbl_1's text is the whole statement, including
                ' its ORDER BY, and its _2 columns come back as '0', so PO_ds has the same column
                ' names in both modes.
                L_Sql.AppendLine(" " & FncSelectTbl_1(PO_ErrMsg) & " ")
            End If


            'ＳＱＬ実行
            If gcnnMain.ExecuteAdapter(L_Sql.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "データの読み込みに失敗しました"
                Return L_Ret
            End If

            'ProgressBarのCountUP
            m_frmSyori.CountUp(0)
            ' DoEvents lets pending window messages, such as a click on the progress form, be
            ' handled before CancelClicked is read while this method holds the UI thread.
            Application.DoEvents()
            ' A cancel at this point returns -255 after PO_ds has already been filled; this method
            ' does not clear it.
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
                Return L_Ret
            End If

            L_Ret = 0

        Catch ex As Exception
            '例外が発生した時の処理
            Dim st As New System.Diagnostics.StackTrace() '呼び出し元のMehtod情報を取得する為StackTraceオブジェクトを作成。
            ' Frame 0 of a freshly created StackTrace is the method that created it, so the
            ' message names this module's type and GetData.
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0) '機能名取得の為StackFrameオブジェクトを作成
            ' The message is the exception text, a blank line, the reflected type name and the
            ' method name, each on its own line; L_Ret is still -255 and is returned below.
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name

        End Try

        Return L_Ret
    End Function


    ''' <summary>
    ''' Builds the period-1 statement: derived table A computes nine OUTPUT_n measures per sales
    ''' row, the outer SELECT sums them per group into the _1 columns and fixes the _2 columns at
    ''' '0'. It filters by KikanFr and KikanTo, joins through MakeSql_JoinTbl_Uri_1, and adds ORDER
    ''' BY only when it is the whole statement. The SQL text is returned even after a cancel or an
    ''' exception, with PO_ErrMsg set.
    ''' </summary>
    Public Function FncSelectTbl_1(ByRef PO_ErrMsg As String) As String
        Dim ORet As String

        Dim L_Sql As New Text.StringBuilder

        Try

            PO_ErrMsg = ""

            'Select文文字列作成
            L_Sql.AppendLine("SELECT  ")

            ' Must use the same five-kind test as GetData and the GROUP BY below so that
            ' single-axis kinds expose '' for the second key and name.
            If m_Joken.Tyohyo = TyohyoKind.Hin Or m_Joken.Tyohyo = TyohyoKind.HinBnr Or m_Joken.Tyohyo = TyohyoKind.Seqsk Or m_Joken.Tyohyo = TyohyoKind.Tanto Or m_Joken.Tyohyo = TyohyoKind.Toksk Then
                L_Sql.AppendLine(" SYUKEI_CD1, SYUKEI_NM1, '' AS SYUKEI_CD2, '' AS SYUKEI_NM2 ")
            Else
                L_Sql.AppendLine(" SYUKEI_CD1, SYUKEI_NM1, SYUKEI_CD2, SYUKEI_NM2 ")
            End If

            ' Each OUTPUT_n feeds a fixed output name: 0 to URIAGE, 1 to HENHIN, 2 to NEBIKI, 3 to
            ' KEIHI, 4 to JUNURI, 5 to URIAGESU, 6 to HENHINSU, 7 to JUNURISU and 8 to GENKA.
            ' FncSelectTbl_2 uses the same mapping for its _2 side.
            L_Sql.AppendLine(", ISNULL(SUM(OUTPUT_0),0) AS URIAGE_1")
            L_Sql.AppendLine(", ISNULL(SUM(OUTPUT_1),0) AS HENHIN_1")
            L_Sql.AppendLine(", ISNULL(SUM(OUTPUT_2),0) AS NEBIKI_1")
            L_Sql.AppendLine(", ISNULL(SUM(OUTPUT_3),0) AS KEIHI_1")
            L_Sql.AppendLine(", ISNULL(SUM(OUTPUT_4),0) AS JUNURI_1")
            L_Sql.AppendLine(", ISNULL(SUM(OUTPUT_5),0) AS URIAGESU_1")
            L_Sql.AppendLine(", ISNULL(SUM(OUTPUT_6),0) AS HENHINSU_1")
            L_Sql.AppendLine(", ISNULL(SUM(OUTPUT_7),0) AS JUNURISU_1")
            L_Sql.AppendLine(", ISNULL(SUM(OUTPUT_8),0) AS GENKA_1")
            '2期目は0
            L_Sql.AppendLine(", '0' AS URIAGE_2")
            ' These are string literals; in GetData's UNION ALL SQL Server converts them by type
            ' precedence to match the numeric sums at the same positions, while in single-period
            ' mode they reach PO_ds as the text '0'.
            L_Sql.AppendLine(", '0' AS HENHIN_2")
            L_Sql.AppendLine(", '0' AS NEBIKI_2")
            L_Sql.AppendLine(", '0' AS KEIHI_2 ")
            L_Sql.AppendLine(", '0' AS JUNURI_2 ")
            L_Sql.AppendLine(", '0' AS URIAGESU_2 ")
            L_Sql.AppendLine(", '0' AS HENHINSU_2 ")
            L_Sql.AppendLine(", '0' AS JUNURISU_2 ")
            L_Sql.AppendLine(", '0' AS GENKA_2")

            L_Sql.AppendLine("FROM ")

            ' Table A has one row per sales body row, or one row for a master with no sales, so
            ' summing happens only in the outer SELECT, and the outer GROUP BY can use the aliases
            ' SYUKEI_CD1 and the rest defined in here.
            L_Sql.AppendLine("(SELECT ")
            Dim L_Select As String = ""
            ' Returns the key and name expressions already aliased SYUKEI_CD1 and SYUKEI_NM1, plus
            ' SYUKEI_CD2 and SYUKEI_NM2 for two-axis kinds, using table aliases that the join
            ' builder's FROM must define.
            L_Select = MakeSql_SyukeiCol_Uri()
            L_Sql.AppendLine(L_Select)

            ' BB is either the derived sales table or the body table itself, depending on the
            ' Tyohyo case in the join builder; both expose ZEIOFF, SUR, DENKU_CD, HIN_CD,
            ' GEN_ZEIOFF and HIN_SYU_CD under that alias, so these expressions work for every
            ' kind.
            Dim L_Kmk8 As String = "(BB.ZEIOFF)"

            ' A row with DENKU_CD 521, ZEIOFF 1000 and SUR 3 gives OUTPUT_1 = 1000, OUTPUT_4 =
            ' 1000 and OUTPUT_6 = 3, and 0 in OUTPUT_0, 2, 3 and 5. A NULL DENKU_CD, as on a
            ' master row with no sales, fails every IN test and falls to ELSE 0.
            L_Sql.AppendLine(" ,(CASE WHEN BB.DENKU_CD IN (510,520,530) THEN " & L_Kmk8 & " ELSE 0 END) AS OUTPUT_0")
            L_Sql.AppendLine(" ,(CASE WHEN BB.DENKU_CD IN (511,521,531) THEN " & L_Kmk8 & " ELSE 0 END) AS OUTPUT_1")
            L_Sql.AppendLine(" ,(CASE WHEN BB.DENKU_CD IN (512,522,532) THEN " & L_Kmk8 & " ELSE 0 END) AS OUTPUT_2")
            L_Sql.AppendLine(" ,(CASE WHEN BB.DENKU_CD IN (513,523,533) THEN " & L_Kmk8 & " ELSE 0 END) AS OUTPUT_3")
            ' OUTPUT_4 takes ZEIOFF from every row whatever its DENKU_CD and, unlike the CASE
            ' columns, is NULL on a row without sales; SUM skips NULLs and ISNULL turns an
            ' all-NULL group into 0.
            L_Sql.AppendLine(", " & L_Kmk8 & " AS OUTPUT_4")
            L_Sql.AppendLine(", (CASE WHEN BB.DENKU_CD IN (510,520,530) THEN BB.SUR ELSE 0 END) AS OUTPUT_5")
            L_Sql.AppendLine(" ,(CASE WHEN BB.DENKU_CD IN (511,521,531) THEN BB.SUR ELSE 0 END) AS OUTPUT_6")
            ' The 0 is concatenated as a number, producing DN.ZAIK_FUGO <> 0 in the SQL; a row
            ' with no C06_DENKU match has NULL there and adds 0.
            L_Sql.AppendLine(",(CASE WHEN DN.ZAIK_FUGO <> " & 0 & " THEN BB.SUR ELSE 0 END) AS OUTPUT_7")
            ' Taken without a CASE, like OUTPUT_4, so it too is NULL on master rows with no sales.
            L_Sql.AppendLine(",BB.GEN_ZEIOFF AS OUTPUT_8")

            L_Sql.AppendLine("FROM ")
            Dim L_From As String = ""
            ' L_From starts empty, so the ByRef argument simply receives the FROM text; the
            ' builder ends it with a line break so the WHERE below starts on a new line.
            L_From = MakeSql_JoinTbl_Uri_1(L_From)
            L_Sql.Append(L_From)
            '検索条件
            L_Sql.Append("WHERE " & MakeJokenSQL(m_Joken))
            ' Master-driven kinds test the driving master's KAISYA_CD here because their sales
            ' rows were already limited by company, dates and KEIJO_FL inside the BB subquery of
            ' MakeSql_JoinTbl_Uri_1.
            If m_Joken.Tyohyo = TyohyoKind.Seqsk Or m_Joken.Tyohyo = TyohyoKind.Toksk Or m_Joken.Tyohyo = TyohyoKind.TokHin Then
                L_Sql.AppendLine(" TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            ElseIf m_Joken.Tyohyo = TyohyoKind.Hin Then
                L_Sql.AppendLine(" HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            ElseIf m_Joken.Tyohyo = TyohyoKind.HinBnr Then
                ' The HinBnr FROM starts at M51_HIN_BNR with no category-level test, so this WHERE
                ' keeps only rows of the chosen level; HinBnr2, for example, keeps HNB2 rows whose
                ' HIN_BNR_KBN is '2' and whose KAISYA_CD is gstrKaiCd.
                Select Case m_Joken.HinBnrSelect
                    Case HinBnr.HinBnr1
                        L_Sql.AppendLine(" HNB1.HIN_BNR_KBN = '1' ")
                        L_Sql.AppendLine(" AND HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")
                    Case HinBnr.HinBnr2
                        L_Sql.AppendLine(" HNB2.HIN_BNR_KBN = '2' ")
                        L_Sql.AppendLine(" AND HNB2.KAISYA_CD = '" & gstrKaiCd & "' ")
                    Case HinBnr.HinBnr3
                        L_Sql.AppendLine(" HNB3.HIN_BNR_KBN = '3' ")
                        L_Sql.AppendLine(" AND HNB3.KAISYA_CD = '" & gstrKaiCd & "' ")
                End Select
            ElseIf m_Joken.Tyohyo = TyohyoKind.Tanto Then
                L_Sql.AppendLine(" TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            Else
                ' For these header-driven kinds the category join already tests HIN_BNR_KBN in its
                ' ON clause; repeating it in WHERE also drops rows whose item has no matching
                ' category row, because HNBn.HIN_BNR_KBN is NULL there.
                If m_Joken.Tyohyo = TyohyoKind.HinBnrHin Or m_Joken.Tyohyo = TyohyoKind.TanHinBnr Then
                    Select Case m_Joken.HinBnrSelect
                        Case HinBnr.HinBnr1
                            L_Sql.AppendLine(" HNB1.HIN_BNR_KBN = '1' AND ")
                        Case HinBnr.HinBnr2
                            L_Sql.AppendLine(" HNB2.HIN_BNR_KBN = '2' AND ")
                        Case HinBnr.HinBnr3
                            L_Sql.AppendLine(" HNB3.HIN_BNR_KBN = '3' AND ")
                    End Select
                End If
                '日付
                If m_Joken.KikanFr <> "        " Then
                    ' SqlStr doubles any single quote so the value stays inside its literal;
                    ' DEN_YMD is compared against that text with >= and <=.
                    L_Sql.AppendLine(" H.DEN_YMD >= '" & SqlStr(m_Joken.KikanFr) & "' AND ")
                End If
                If m_Joken.KikanTo <> "        " Then
                    L_Sql.AppendLine(" H.DEN_YMD <= '" & SqlStr(m_Joken.KikanTo) & "' AND ")
                End If
                ' The enum member is concatenated as its underlying numeric value.
                L_Sql.AppendLine(" H.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND ")
                L_Sql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            End If

            L_Sql.AppendLine(") AS A ")

            'Group By
            If m_Joken.Tyohyo = TyohyoKind.Hin Or m_Joken.Tyohyo = TyohyoKind.HinBnr Or m_Joken.Tyohyo = TyohyoKind.Seqsk Or m_Joken.Tyohyo = TyohyoKind.Tanto Or m_Joken.Tyohyo = TyohyoKind.Toksk Then
                ' Grouping on code and name together means one code with two different name texts
                ' would form two groups.
                L_Sql.AppendLine("GROUP BY SYUKEI_CD1, SYUKEI_NM1")
            Else
                L_Sql.AppendLine("GROUP BY SYUKEI_CD1, SYUKEI_NM1, SYUKEI_CD2, SYUKEI_NM2 ")
            End If
            '除外
            '単票は常に除外
            If m_Joken.Jogai_0 Or m_Joken.Tyohyo = TyohyoKind.HinBnrHin Or m_Joken.Tyohyo = TyohyoKind.TanHin Or m_Joken.Tyohyo = TyohyoKind.TanHinBnr Or m_Joken.Tyohyo = TyohyoKind.TanSeq Or m_Joken.Tyohyo = TyohyoKind.TanToksk Then
                ' A group survives only if some sum is non-zero. For a group with no sales,
                ' SUM(OUTPUT_4) and SUM(OUTPUT_8) are NULL, so the comparisons become unknown, NOT
                ' of unknown is unknown, and the group is removed; a group whose sales net to 0 in
                ' every measure is removed too.
                L_Sql.AppendLine("HAVING NOT (SUM(OUTPUT_0) = 0 AND SUM(OUTPUT_1) = 0 AND SUM(OUTPUT_2) = 0 AND SUM(OUTPUT_3) = 0 AND SUM(OUTPUT_4) = 0 AND SUM(OUTPUT_5) = 0 AND SUM(OUTPUT_6) = 0 AND SUM(OUTPUT_7) = 0 AND SUM(OUTPUT_8) = 0 ) ")
            End If
            ' ORDER BY is valid only on the outermost query, so it is added only when this text is
            ' not embedded in GetData's UNION ALL.
            If m_Joken.chkKikanSiyo = False Then
                L_Sql.Append("ORDER BY SYUKEI_CD1 ASC ")
            End If

            'ProgressBarのCountUP
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            ' The cancel check only writes PO_ErrMsg; the SQL text is still built and returned
            ' below.
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace() '呼び出し元のMehtod情報を取得する為StackTraceオブジェクトを作成。
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0) '機能名取得の為StackFrameオブジェクトを作成
            ' After an exception L_Sql may hold a partial statement, which is still returned once
            ' the message is set.
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name
        End Try

        ORet = L_Sql.ToString
        Return ORet

    End Function

    ''' <summary>
    ''' Builds the period-2 half of GetData's UNION ALL: the same table A and OUTPUT_n measures as
    ''' FncSelectTbl_1, but joined through MakeSql_JoinTbl_Uri_2 and filtered by KikanFr2 and
    ''' KikanTo2, with the _1 columns fixed at '0' and the sums placed in the _2 columns. It never
    ''' adds ORDER BY, since it only appears inside GetData's derived table.
    ''' </summary>
    Public Function FncSelectTbl_2(ByRef PO_ErrMsg As String) As String

        Dim ORet As String
        Dim L_Sql As New Text.StringBuilder

        Try

            PO_ErrMsg = ""

            'Select文文字列作成
            L_Sql.AppendLine("SELECT  ")

            If m_Joken.Tyohyo = TyohyoKind.Hin Or m_Joken.Tyohyo = TyohyoKind.HinBnr Or m_Joken.Tyohyo = TyohyoKind.Seqsk Or m_Joken.Tyohyo = TyohyoKind.Tanto Or m_Joken.Tyohyo = TyohyoKind.Toksk Then
                L_Sql.AppendLine(" SYUKEI_CD1, SYUKEI_NM1, '' AS SYUKEI_CD2, '' AS SYUKEI_NM2 ")
            Else
                L_Sql.AppendLine(" SYUKEI_CD1, SYUKEI_NM1, SYUKEI_CD2, SYUKEI_NM2 ")
            End If

            ' Under UNION ALL only position ties these columns to FncSelectTbl_1's; the sixth to
            ' eighth names in this block come in a different order from the first SELECT, but the
            ' first SELECT's names are used and every value here is '0', so no total is affected.
            L_Sql.AppendLine(", '0' AS URIAGE_1")
            L_Sql.AppendLine(", '0' AS HENHIN_1")
            L_Sql.AppendLine(", '0' AS NEBIKI_1")
            L_Sql.AppendLine(", '0' AS KEIHI_1")
            L_Sql.AppendLine(", '0' AS JUNURI_1")
            L_Sql.AppendLine(", '0' AS JUNURISU_1")
            L_Sql.AppendLine(", '0' AS HENHINSU_1")
            L_Sql.AppendLine(", '0' AS URIAGESU_1")
            L_Sql.AppendLine(", '0' AS GENKA_1")

            ' The _2 sums follow the same OUTPUT_n mapping and order as FncSelectTbl_1's _2
            ' literals, so each sum lands in the matching _2 column after the union.
            L_Sql.AppendLine(", ISNULL(SUM(OUTPUT_0),0) AS URIAGE_2")
            L_Sql.AppendLine(", ISNULL(SUM(OUTPUT_1),0) AS HENHIN_2")
            L_Sql.AppendLine(", ISNULL(SUM(OUTPUT_2),0) AS NEBIKI_2")
            L_Sql.AppendLine(", ISNULL(SUM(OUTPUT_3),0) AS KEIHI_2")
            L_Sql.AppendLine(", ISNULL(SUM(OUTPUT_4),0) AS JUNURI_2")
            L_Sql.AppendLine(", ISNULL(SUM(OUTPUT_5),0) AS URIAGESU_2")
            L_Sql.AppendLine(", ISNULL(SUM(OUTPUT_6),0) AS HENHINSU_2")
            L_Sql.AppendLine(", ISNULL(SUM(OUTPUT_7),0) AS JUNURISU_2")
            L_Sql.AppendLine(", ISNULL(SUM(OUTPUT_8),0) AS GENKA_2")

            L_Sql.AppendLine("FROM ")

            L_Sql.AppendLine("(SELECT ")
            Dim L_Select As String = ""
            L_Select = MakeSql_SyukeiCol_Uri()
            L_Sql.AppendLine(L_Select)

            Dim L_Kmk8 As String = "(BB.ZEIOFF)"

            ' The measures must stay identical to FncSelectTbl_1's so the two periods are
            ' comparable; a change to one CASE list has to be repeated there.
            L_Sql.AppendLine(" ,(CASE WHEN BB.DENKU_CD IN (510,520,530) THEN " & L_Kmk8 & " ELSE 0 END) AS OUTPUT_0")
            L_Sql.AppendLine(" ,(CASE WHEN BB.DENKU_CD IN (511,521,531) THEN " & L_Kmk8 & " ELSE 0 END) AS OUTPUT_1")
            L_Sql.AppendLine(" ,(CASE WHEN BB.DENKU_CD IN (512,522,532) THEN " & L_Kmk8 & " ELSE 0 END) AS OUTPUT_2")
            L_Sql.AppendLine(" ,(CASE WHEN BB.DENKU_CD IN (513,523,533) THEN " & L_Kmk8 & " ELSE 0 END) AS OUTPUT_3")
            L_Sql.AppendLine(", " & L_Kmk8 & " AS OUTPUT_4")
            L_Sql.AppendLine(", (CASE WHEN BB.DENKU_CD IN (510,520,530) THEN BB.SUR ELSE 0 END) AS OUTPUT_5")
            L_Sql.AppendLine(" ,(CASE WHEN BB.DENKU_CD IN (511,521,531) THEN BB.SUR ELSE 0 END) AS OUTPUT_6")
            L_Sql.AppendLine(",(CASE WHEN DN.ZAIK_FUGO <> " & 0 & " THEN BB.SUR ELSE 0 END) AS OUTPUT_7")
            L_Sql.AppendLine(",BB.GEN_ZEIOFF AS OUTPUT_8")

            L_Sql.AppendLine("FROM ")
            Dim L_From As String = ""
            ' The period-2 join builder is what separates this half from FncSelectTbl_1 besides
            ' column placement; MakeJokenSQL supplies the same range predicates to both halves.
            L_From = MakeSql_JoinTbl_Uri_2(L_From)
            L_Sql.Append(L_From)
            '検索条件
            L_Sql.Append("WHERE " & MakeJokenSQL(m_Joken))
            ' The same closing predicates as FncSelectTbl_1, except that the header-driven branch
            ' uses KikanFr2 and KikanTo2.
            If m_Joken.Tyohyo = TyohyoKind.Seqsk Or m_Joken.Tyohyo = TyohyoKind.Toksk Or m_Joken.Tyohyo = TyohyoKind.TokHin Then
                L_Sql.AppendLine(" TK.KAISYA_CD = '" & gstrKaiCd & "' ")
            ElseIf m_Joken.Tyohyo = TyohyoKind.Hin Then
                L_Sql.AppendLine(" HN.KAISYA_CD = '" & gstrKaiCd & "' ")
            ElseIf m_Joken.Tyohyo = TyohyoKind.HinBnr Then
                Select Case m_Joken.HinBnrSelect
                    Case HinBnr.HinBnr1
                        L_Sql.AppendLine(" HNB1.HIN_BNR_KBN = '1' ")
                        L_Sql.AppendLine(" AND HNB1.KAISYA_CD = '" & gstrKaiCd & "' ")
                    Case HinBnr.HinBnr2
                        L_Sql.AppendLine(" HNB2.HIN_BNR_KBN = '2' ")
                        L_Sql.AppendLine(" AND HNB2.KAISYA_CD = '" & gstrKaiCd & "' ")
                    Case HinBnr.HinBnr3
                        L_Sql.AppendLine(" HNB3.HIN_BNR_KBN = '3' ")
                        L_Sql.AppendLine(" AND HNB3.KAISYA_CD = '" & gstrKaiCd & "' ")
                End Select
            ElseIf m_Joken.Tyohyo = TyohyoKind.Tanto Then
                L_Sql.AppendLine(" TN.KAISYA_CD = '" & gstrKaiCd & "' ")
            Else
                If m_Joken.Tyohyo = TyohyoKind.HinBnrHin Or m_Joken.Tyohyo = TyohyoKind.TanHinBnr Then
                    Select Case m_Joken.HinBnrSelect
                        Case HinBnr.HinBnr1
                            L_Sql.AppendLine(" HNB1.HIN_BNR_KBN = '1' AND ")
                        Case HinBnr.HinBnr2
                            L_Sql.AppendLine(" HNB2.HIN_BNR_KBN = '2' AND ")
                        Case HinBnr.HinBnr3
                            L_Sql.AppendLine(" HNB3.HIN_BNR_KBN = '3' AND ")
                    End Select
                End If
                '日付
                If m_Joken.KikanFr2 <> "        " Then
                    L_Sql.AppendLine(" H.DEN_YMD >= '" & SqlStr(m_Joken.KikanFr2) & "' AND ")
                End If
                If m_Joken.KikanTo2 <> "        " Then
                    L_Sql.AppendLine(" H.DEN_YMD <= '" & SqlStr(m_Joken.KikanTo2) & "' AND ")
                End If
                L_Sql.AppendLine(" H.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND ")
                L_Sql.AppendLine(" H.KAISYA_CD = '" & gstrKaiCd & "' ")
            End If

            L_Sql.AppendLine(") AS A ")

            'Group By
            If m_Joken.Tyohyo = TyohyoKind.Hin Or m_Joken.Tyohyo = TyohyoKind.HinBnr Or m_Joken.Tyohyo = TyohyoKind.Seqsk Or m_Joken.Tyohyo = TyohyoKind.Tanto Or m_Joken.Tyohyo = TyohyoKind.Toksk Then
                L_Sql.AppendLine("GROUP BY SYUKEI_CD1, SYUKEI_NM1")
            Else
                L_Sql.AppendLine("GROUP BY SYUKEI_CD1, SYUKEI_NM1, SYUKEI_CD2, SYUKEI_NM2 ")
            End If
            '除外
            '2018.0410　全期間表示は0を表示する
            If m_Joken.Jogai_0 = True Then
                L_Sql.AppendLine("HAVING NOT (SUM(OUTPUT_0) = 0 AND SUM(OUTPUT_1) = 0 AND SUM(OUTPUT_2) = 0 AND SUM(OUTPUT_3) = 0 AND SUM(OUTPUT_4) = 0 AND SUM(OUTPUT_5) = 0 AND SUM(OUTPUT_6) = 0 AND SUM(OUTPUT_7) = 0 AND SUM(OUTPUT_8) = 0 ) ")
            End If

            'ProgressBarのCountUP
            m_frmSyori.CountUp(0)
            Application.DoEvents()
            If m_frmSyori.CancelClicked Then
                PO_ErrMsg = "処理を中止しました。"
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace() '呼び出し元のMehtod情報を取得する為StackTraceオブジェクトを作成。
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0) '機能名取得の為StackFrameオブジェクトを作成
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString + vbCrLf + sf.GetMethod().Name
        End Try

        ORet = L_Sql.ToString
        Return ORet

    End Function
    ''' <summary>
    ''' Returns the grouping expressions for the inner SELECT of table A, chosen by m_Joken.Tyohyo
    ''' and, for category kinds, HinBnrSelect: a key aliased SYUKEI_CD1 and a name aliased
    ''' SYUKEI_NM1, plus SYUKEI_CD2 and SYUKEI_NM2 for two-axis kinds. Each case refers to aliases
    ''' such as TK, TK_SEQ, HN, HNBn, TN, H and BB, which the matching case in MakeSql_JoinTbl_Uri_1
    ''' and _2 must define.
    ''' </summary>
    Public Function MakeSql_SyukeiCol_Uri(Optional PI_NeedNm As Boolean = True) As String
        Dim L_Sql As String
        ' Alias suffixes shared by every case, so the FncSelectTbl builders can refer to the
        ' columns by these fixed names whatever the Tyohyo kind.
        Dim L_CdAs1 As String = " AS SYUKEI_CD1"
        Dim L_NmAs1 As String = " AS SYUKEI_NM1"
        Dim L_CdAs2 As String = " AS SYUKEI_CD2"
        Dim L_NmAs2 As String = " AS SYUKEI_NM2"

        L_Sql = ""
        With m_Joken
            Select Case .Tyohyo

                Case TyohyoKind.Toksk   '得意先別

                    'SELECT .....
                    L_Sql = " TK.TOKSK_CD " & L_CdAs1 & " "
                    ' IsNull on each part stops one missing part from turning the whole
                    ' concatenation NULL under SQL Server's default NULL handling; with NM1 'ABC'
                    ' and NM2 NULL the name is 'ABC ' with a trailing space.
                    L_Sql = L_Sql & ", (IsNull(TK.TOKSK_NM1, '') + ' ' + IsNull(TK.TOKSK_NM2, ''))  " & L_NmAs1 & " "

                Case TyohyoKind.Seqsk

                    'SELECT .....
                    L_Sql = " TK.SEQSK_CD " & L_CdAs1 & " "
                    ' The key is TK.SEQSK_CD while rows come from every TK customer, so all
                    ' customers sharing one SEQSK_CD fall into one group; the name comes from
                    ' TK_SEQ, the TK row whose own TOKSK_CD equals that SEQSK_CD.
                    L_Sql = L_Sql & ", (IsNull(TK_SEQ.TOKSK_NM1, '') + ' ' + IsNull(TK_SEQ.TOKSK_NM2, ''))  " & L_NmAs1 & " "

                Case TyohyoKind.Hin  　　'品別

                    'SELECT .....
                    L_Sql = " HN.HIN_CD " & L_CdAs1 & " "
                    ' When HN.HIN_NM is NULL, a row whose BB.HIN_CD equals gunyZEI_CD is labelled
                    ' '消費税' and any other row gets ''.
                    L_Sql = L_Sql & ", IsNull(HN.HIN_NM, (CASE BB.HIN_CD WHEN '" & gunyZEI_CD & "' THEN '消費税' ELSE '' END)) " & L_NmAs1 & " "

                Case TyohyoKind.HinBnr

                    'SELECT .....
                    If .HinBnrSelect = HinBnr.HinBnr1 Then
                        ' For HinBnr1 the key is read from the item row HN.HIN_BNR_CD1, so
                        ' categories with no item rows all show '' as their code; HinBnr2 and the
                        ' Else branch read HNBn.HIN_BNR_CD from the category row. Any HinBnrSelect
                        ' other than HinBnr1 or HinBnr2 takes the HNB3 branch.
                        L_Sql = " IsNull(HN.HIN_BNR_CD1,'') " & L_CdAs1 & " "
                        L_Sql = L_Sql & ", IsNull(HNB1.HIN_BNR_NM, '') " & L_NmAs1 & " "
                    ElseIf .HinBnrSelect = HinBnr.HinBnr2 Then
                        L_Sql = " IsNull(HNB2.HIN_BNR_CD, '') " & L_CdAs1 & " "
                        L_Sql = L_Sql & ", IsNull(HNB2.HIN_BNR_NM , '')" & L_NmAs1 & " "
                    Else
                        L_Sql = " IsNull(HNB3.HIN_BNR_CD, '') " & L_CdAs1 & " "
                        L_Sql = L_Sql & ", IsNull(HNB3.HIN_BNR_NM, '') " & L_NmAs1 & " "
                    End If
                Case TyohyoKind.Tanto

                    'SELECT .....
                    L_Sql = " TN.TAN_CD " & L_CdAs1 & " "
                    ' TN drives the Tanto query, so TN.TAN_CD is never NULL and only the name
                    ' needs IsNull.
                    L_Sql = L_Sql & ", IsNull(TN.TAN_NM, '') " & L_NmAs1 & " "

                Case TyohyoKind.HinBnrHin

                    'SELECT .....
                    '項目３のコード１
                    If .HinBnrSelect = HinBnr.HinBnr1 Then
                        ' The first axis is the category as in the HinBnr case; the second is the
                        ' body's item code BB.HIN_CD with the same gunyZEI_CD name fallback as the
                        ' Hin case.
                        L_Sql = " IsNull(HN.HIN_BNR_CD1,'') " & L_CdAs1 & " "
                        L_Sql = L_Sql & ", IsNull(HNB1.HIN_BNR_NM, '') " & L_NmAs1 & " "
                        L_Sql = L_Sql & ", BB.HIN_CD " & L_CdAs2 & " "
                        L_Sql = L_Sql & ", IsNull(HN.HIN_NM, (CASE BB.HIN_CD WHEN '" & gunyZEI_CD & "' THEN '消費税' ELSE '' END)) " & L_NmAs2 & " "
                    ElseIf .HinBnrSelect = HinBnr.HinBnr2 Then
                        L_Sql = " IsNull(HNB2.HIN_BNR_CD, '') " & L_CdAs1 & " "
                        L_Sql = L_Sql & ", IsNull(HNB2.HIN_BNR_NM , '')" & L_NmAs1 & " "
                        L_Sql = L_Sql & ", BB.HIN_CD " & L_CdAs2 & " "
                        L_Sql = L_Sql & ", IsNull(HN.HIN_NM, (CASE BB.HIN_CD WHEN '" & gunyZEI_CD & "' THEN '消費税' ELSE '' END)) " & L_NmAs2 & " "
                    Else
                        L_Sql = " IsNull(HNB3.HIN_BNR_CD, '') " & L_CdAs1 & " "
                        L_Sql = L_Sql & ", IsNull(HNB3.HIN_BNR_NM, '') " & L_NmAs1 & " "
                        L_Sql = L_Sql & ", BB.HIN_CD " & L_CdAs2 & " "
                        L_Sql = L_Sql & ", IsNull(HN.HIN_NM, (CASE BB.HIN_CD WHEN '" & gunyZEI_CD & "' THEN '消費税' ELSE '' END)) " & L_NmAs2 & " "
                    End If
                Case TyohyoKind.TanSeq

                    'SELECT .....
                    L_Sql = " H.TAN_CD " & L_CdAs1 & " "
                    ' Two-axis staff kinds read the staff key from the header H because their FROM
                    ' starts at D11_URI_HD; the customer group key and its TK_SEQ name work as in
                    ' the Seqsk case.
                    L_Sql = L_Sql & ", IsNull(TN.TAN_NM, '') " & L_NmAs1 & " "
                    L_Sql = L_Sql & ", TK.SEQSK_CD " & L_CdAs2 & " "
                    L_Sql = L_Sql & ", (IsNull(TK_SEQ.TOKSK_NM1, '') + ' ' + IsNull(TK_SEQ.TOKSK_NM2, ''))  " & L_NmAs2 & " "

                Case TyohyoKind.TanToksk

                    'SELECT .....
                    L_Sql = " H.TAN_CD " & L_CdAs1 & " "
                    L_Sql = L_Sql & ", IsNull(TN.TAN_NM, '') " & L_NmAs1 & " "
                    ' The second key comes from H.TOKSK_CD rather than TK, so a header whose
                    ' customer has no TK row keeps its code, and its name becomes a single space
                    ' from the two empty IsNull parts.
                    L_Sql = L_Sql & ", H.TOKSK_CD " & L_CdAs2 & " "
                    L_Sql = L_Sql & ", (IsNull(TK.TOKSK_NM1, '') + ' ' + IsNull(TK.TOKSK_NM2, ''))  " & L_NmAs2 & " "

                Case TyohyoKind.TanHinBnr

                    'SELECT .....
                    '項目３のコード１
                    L_Sql = " H.TAN_CD " & L_CdAs1 & " "
                    L_Sql = L_Sql & ", IsNull(TN.TAN_NM, '') " & L_NmAs1 & " "
                    If .HinBnrSelect = HinBnr.HinBnr1 Then
                        ' Unlike the HinBnrHin case, every HinBnrSelect reads the category key
                        ' from the item row HN.HIN_BNR_CDn, so a body line without an item master
                        ' gets ''.
                        L_Sql = L_Sql & ", IsNull(HN.HIN_BNR_CD1,'') " & L_CdAs2 & " "
                        L_Sql = L_Sql & ", IsNull(HNB1.HIN_BNR_NM, '') " & L_NmAs2 & " "
                    ElseIf .HinBnrSelect = HinBnr.HinBnr2 Then
                        L_Sql = L_Sql & ", IsNull(HN.HIN_BNR_CD2, '') " & L_CdAs2 & " "
                        L_Sql = L_Sql & ", IsNull(HNB2.HIN_BNR_NM , '')" & L_NmAs2 & " "
                    Else
                        L_Sql = L_Sql & ", IsNull(HN.HIN_BNR_CD3, '') " & L_CdAs2 & " "
                        L_Sql = L_Sql & ", IsNull(HNB3.HIN_BNR_NM, '') " & L_NmAs2 & " "
                    End If
                Case TyohyoKind.TanHin

                    'SELECT .....
                    L_Sql = " H.TAN_CD " & L_CdAs1 & " "
                    L_Sql = L_Sql & ", IsNull(TN.TAN_NM, '') " & L_NmAs1 & " "
                    ' BB is the body table itself here, so lines with no item master still group
                    ' under their own code.
                    L_Sql = L_Sql & ", BB.HIN_CD " & L_CdAs2 & " "
                    L_Sql = L_Sql & ", IsNull(HN.HIN_NM, (CASE BB.HIN_CD WHEN '" & gunyZEI_CD & "' THEN '消費税' ELSE '' END)) " & L_NmAs2 & " "

                Case TyohyoKind.TokHin   '得意先別　品

                    'SELECT .....
                    L_Sql = " TK.TOKSK_CD " & L_CdAs1 & " "
                    ' TokHin groups by customer and item but, unlike the staff kinds, starts from
                    ' the TK master with the BB subquery, as Toksk does; its item axis comes from
                    ' BB.HIN_CD.
                    L_Sql = L_Sql & ", (IsNull(TK.TOKSK_NM1, '') + ' ' + IsNull(TK.TOKSK_NM2, ''))  " & L_NmAs1 & " "
                    L_Sql = L_Sql & ", BB.HIN_CD " & L_CdAs2 & " "
                    L_Sql = L_Sql & ", IsNull(HN.HIN_NM, (CASE BB.HIN_CD WHEN '" & gunyZEI_CD & "' THEN '消費税' ELSE '' END)) " & L_NmAs2 & " "


            End Select
        End With

        Return L_Sql
    End Function
    ''' <summary>
    ''' Appends the period-1 FROM and JOIN text to PO_Sql and returns the result. Single-axis kinds
    ''' and TokHin start from a master table (TK, HN, HNBn or TN) and LEFT JOIN a derived table BB
    ''' of sales rows already limited by KEIJO_FL, KikanFr and KikanTo, JigyouCd and company, so
    ''' master rows with no sales still appear. The other two-axis kinds start from header table H
    ''' and join the body directly as BB, leaving dates and company to FncSelectTbl_1's WHERE and
    ''' JigyouCd to MakeJokenSQL.
    ''' </summary>
    Public Function MakeSql_JoinTbl_Uri_1(ByRef PO_Sql As String) As String

        Dim L_Sql As String
        L_Sql = ""

        With m_Joken
            Select Case .Tyohyo

                Case TyohyoKind.Toksk   '得意先別

                    'FROM
                    L_Sql += " M32_TOKSK AS TK " & vbCrLf
                    L_Sql += " LEFT JOIN(" & vbCrLf
                    ' The subquery exposes what the rest of the query reads through BB: join keys
                    ' TOKSK_CD, HIN_CD, TAN_CD, JIGYOU_CD and DENKU_CD, the measure inputs ZEIOFF,
                    ' SUR and GEN_ZEIOFF, and HIN_SYU_CD for MakeJokenSQL.
                    L_Sql += " SELECT H.KAISYA_CD, H.TOKSK_CD, H.JIGYOU_CD, B.DENKU_CD, B.ZEIOFF, B.SUR, B.HIN_CD, H.TAN_CD, B.GEN_ZEIOFF,B.HIN_SYU_CD  FROM D11_URI_HD AS H " & vbCrLf
                    L_Sql += " LEFT JOIN D12_URI_BD AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += " WHERE  " & vbCrLf
                    ' Filters sit inside the subquery so that limiting sales never removes master
                    ' rows; the outer LEFT JOIN simply finds nothing for a master without sales in
                    ' the period.
                    L_Sql += " H.KEIJO_FL = 1 " & vbCrLf
                    '日付
                    If .KikanFr <> "        " Then
                        L_Sql += " AND H.DEN_YMD >= '" & SqlStr(.KikanFr) & "' " & vbCrLf
                    End If
                    If .KikanTo <> "        " Then
                        L_Sql += " AND H.DEN_YMD <= '" & SqlStr(.KikanTo) & "' " & vbCrLf
                    End If
                    '売上のみ
                    L_Sql += " AND B.DENKU_CD <> '590' " & vbCrLf
                    L_Sql += " AND B.DENKU_CD <> '591' " & vbCrLf
                    '事業所
                    If .JigyouCd <> "" Then
                        L_Sql += " AND H.JIGYOU_CD = '" & SqlStr(.JigyouCd) & "' " & vbCrLf
                    End If
                    ' BB joins TK on TOKSK_CD alone; BB is already limited to gstrKaiCd inside,
                    ' and TK is limited by the TK.KAISYA_CD predicate FncSelectTbl_1 appends to
                    ' WHERE.
                    L_Sql += " AND H.KAISYA_CD = '" & gstrKaiCd & "' ) AS BB ON BB.TOKSK_CD = TK.TOKSK_CD" & vbCrLf
                    L_Sql += " LEFT JOIN M52_HIN AS HN ON  HN.HIN_CD = BB.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    ' DN supplies ZAIK_FUGO for OUTPUT_7; an unmatched row keeps NULL there and
                    ' adds 0.
                    L_Sql += " LEFT JOIN C06_DENKU AS DN ON   DN.DENKU_CD = BB.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += " LEFT JOIN M20_JIGYOUSYO AS JI ON  JI.JIGYOU_CD = BB.JIGYOU_CD AND JI.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf


                Case TyohyoKind.Seqsk
                    'FROM
                    '売上ＳＱＬ作成
                    L_Sql += " M32_TOKSK AS TK " & vbCrLf
                    ' Same BB as the Toksk case, joined on each customer's own TOKSK_CD; the
                    ' TK_SEQ join further down resolves the SEQSK_CD name used by
                    ' MakeSql_SyukeiCol_Uri.
                    L_Sql += "LEFT JOIN(" & vbCrLf
                    L_Sql += "SELECT H.KAISYA_CD,H.TOKSK_CD,H.JIGYOU_CD,B.DENKU_CD,B.ZEIOFF,B.SUR,B.HIN_CD,H.TAN_CD,B.GEN_ZEIOFF,B.HIN_SYU_CD  FROM D11_URI_HD AS H " & vbCrLf
                    L_Sql += " LEFT JOIN D12_URI_BD AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += " WHERE " & vbCrLf
                    L_Sql += " H.KEIJO_FL = 1 " & vbCrLf
                    '日付
                    If .KikanFr <> "        " Then
                        L_Sql += " AND H.DEN_YMD >= '" & SqlStr(.KikanFr) & "' " & vbCrLf
                    End If
                    If .KikanTo <> "        " Then
                        L_Sql += " AND H.DEN_YMD <= '" & SqlStr(.KikanTo) & "' " & vbCrLf
                    End If
                    '売上のみ
                    L_Sql += " AND B.DENKU_CD <> '590' " & vbCrLf
                    L_Sql += " AND B.DENKU_CD <> '591' " & vbCrLf
                    '事業所
                    If .JigyouCd <> "" Then
                        L_Sql += " AND H.JIGYOU_CD = '" & SqlStr(.JigyouCd) & "' " & vbCrLf
                    End If
                    L_Sql += " AND H.KAISYA_CD = '" & gstrKaiCd & "' ) AS BB ON BB.TOKSK_CD = TK.TOKSK_CD" & vbCrLf
                    L_Sql += "LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = BB.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN C06_DENKU AS DN ON  DN.DENKU_CD = BB.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    ' Lines without vbCrLf rely on their trailing space to separate them from the
                    ' next clause; that space has to be kept when editing.
                    L_Sql += "LEFT JOIN M32_TOKSK AS TK_SEQ ON TK_SEQ.TOKSK_CD = TK.SEQSK_CD AND TK_SEQ.KAISYA_CD = '" & gstrKaiCd & "' "
                    L_Sql += "LEFT JOIN M20_JIGYOUSYO AS JI ON JI.JIGYOU_CD = BB.JIGYOU_CD AND JI.KAISYA_CD = '" & gstrKaiCd & "' "

                Case TyohyoKind.Hin  　　'品別
                    'FROM
                    L_Sql += " M52_HIN AS HN " & vbCrLf
                    ' Every HN row enters here whatever its company; the HN.KAISYA_CD predicate
                    ' added to FncSelectTbl_1's WHERE removes other companies' items.
                    L_Sql += "LEFT JOIN(" & vbCrLf
                    L_Sql += "SELECT H.KAISYA_CD,H.TOKSK_CD,H.JIGYOU_CD,B.DENKU_CD,B.ZEIOFF,B.SUR,B.HIN_CD,H.TAN_CD,B.GEN_ZEIOFF,B.HIN_SYU_CD  FROM D11_URI_HD AS H " & vbCrLf
                    L_Sql += " LEFT JOIN D12_URI_BD AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += " WHERE " & vbCrLf
                    L_Sql += " H.KEIJO_FL = 1 " & vbCrLf
                    '日付
                    If .KikanFr <> "        " Then
                        L_Sql += " AND H.DEN_YMD >= '" & SqlStr(.KikanFr) & "' " & vbCrLf
                    End If
                    If .KikanTo <> "        " Then
                        L_Sql += " AND H.DEN_YMD <= '" & SqlStr(.KikanTo) & "' " & vbCrLf
                    End If
                    '売上のみ
                    L_Sql += " AND B.DENKU_CD <> '590' " & vbCrLf
                    L_Sql += " AND B.DENKU_CD <> '591' " & vbCrLf
                    '事業所
                    If .JigyouCd <> "" Then
                        L_Sql += " AND H.JIGYOU_CD = '" & SqlStr(.JigyouCd) & "' " & vbCrLf
                    End If
                    ' BB joins HN on HIN_CD alone, and the TK, DN and JI lookups then hang off BB,
                    ' so they stay NULL for items without sales.
                    L_Sql += " AND H.KAISYA_CD = '" & gstrKaiCd & "' ) AS BB ON BB.HIN_CD = HN.HIN_CD" & vbCrLf

                    L_Sql += "LEFT JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = BB.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN C06_DENKU AS DN ON  DN.DENKU_CD = BB.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN M20_JIGYOUSYO AS JI ON JI.JIGYOU_CD = BB.JIGYOU_CD AND JI.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf

                Case TyohyoKind.HinBnr
                    'FROM
                    If .HinBnrSelect = HinBnr.HinBnr1 Then
                        ' The category table drives: each M51_HIN_BNR row reaches its items
                        ' through HN.HIN_BNR_CD1 and then their sales; the category rows' KBN and
                        ' company are checked later in FncSelectTbl_1's WHERE.
                        L_Sql += " M51_HIN_BNR AS HNB1 " & vbCrLf
                        L_Sql += "LEFT JOIN M52_HIN AS HN ON  HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 " & vbCrLf
                        L_Sql += " AND HN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                        L_Sql += "LEFT JOIN(" & vbCrLf
                        L_Sql += "SELECT H.KAISYA_CD,H.TOKSK_CD,H.JIGYOU_CD,B.DENKU_CD,B.ZEIOFF,B.SUR,B.HIN_CD,H.TAN_CD,B.GEN_ZEIOFF,B.HIN_SYU_CD  FROM D11_URI_HD AS H " & vbCrLf
                        L_Sql += " LEFT JOIN D12_URI_BD AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                        L_Sql += " WHERE  " & vbCrLf
                        L_Sql += " H.KEIJO_FL = 1 " & vbCrLf
                        '日付
                        If .KikanFr <> "        " Then
                            L_Sql += " AND H.DEN_YMD >= '" & SqlStr(.KikanFr) & "' " & vbCrLf
                        End If
                        If .KikanTo <> "        " Then
                            L_Sql += " AND H.DEN_YMD <= '" & SqlStr(.KikanTo) & "' " & vbCrLf
                        End If
                        '売上のみ
                        L_Sql += " AND B.DENKU_CD <> '590' " & vbCrLf
                        L_Sql += " AND B.DENKU_CD <> '591' " & vbCrLf
                        '事業所
                        If .JigyouCd <> "" Then
                            L_Sql += " AND H.JIGYOU_CD = '" & SqlStr(.JigyouCd) & "' " & vbCrLf
                        End If
                        L_Sql += " AND H.KAISYA_CD = '" & gstrKaiCd & "' ) AS BB ON BB.HIN_CD = HN.HIN_CD" & vbCrLf
                    ' HinBnr2 and the Else branch differ from HinBnr1 only in alias and in joining
                    ' through HIN_BNR_CD2 or HIN_BNR_CD3; any HinBnrSelect other than HinBnr1 or
                    ' HinBnr2 takes HNB3.
                    ElseIf .HinBnrSelect = HinBnr.HinBnr2 Then
                        L_Sql += " M51_HIN_BNR AS HNB2 " & vbCrLf
                        L_Sql += "LEFT JOIN M52_HIN AS HN ON  HNB2.HIN_BNR_CD = HN.HIN_BNR_CD2  " & vbCrLf
                        L_Sql += " AND HN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                        L_Sql += "LEFT JOIN(" & vbCrLf
                        L_Sql += "SELECT H.KAISYA_CD,H.TOKSK_CD,H.JIGYOU_CD,B.DENKU_CD,B.ZEIOFF,B.SUR,B.HIN_CD,H.TAN_CD,B.GEN_ZEIOFF,B.HIN_SYU_CD  FROM D11_URI_HD AS H " & vbCrLf
                        L_Sql += " LEFT JOIN D12_URI_BD AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                        L_Sql += " WHERE " & vbCrLf
                        L_Sql += " H.KEIJO_FL = 1 " & vbCrLf
                        '日付
                        If .KikanFr <> "        " Then
                            L_Sql += " AND H.DEN_YMD >= '" & SqlStr(.KikanFr) & "' " & vbCrLf
                        End If
                        If .KikanTo <> "        " Then
                            L_Sql += " AND H.DEN_YMD <= '" & SqlStr(.KikanTo) & "' " & vbCrLf
                        End If
                        '売上のみ
                        L_Sql += " AND B.DENKU_CD <> '590' " & vbCrLf
                        L_Sql += " AND B.DENKU_CD <> '591' " & vbCrLf
                        '事業所
                        If .JigyouCd <> "" Then
                            L_Sql += " AND H.JIGYOU_CD = '" & SqlStr(.JigyouCd) & "' " & vbCrLf
                        End If
                        L_Sql += " AND H.KAISYA_CD = '" & gstrKaiCd & "' ) AS BB ON BB.HIN_CD = HN.HIN_CD" & vbCrLf
                    Else
                        L_Sql += " M51_HIN_BNR AS HNB3 " & vbCrLf
                        L_Sql += "LEFT JOIN M52_HIN AS HN ON HNB3.HIN_BNR_CD = HN.HIN_BNR_CD3 " & vbCrLf
                        L_Sql += " AND HN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                        L_Sql += "LEFT JOIN(" & vbCrLf
                        L_Sql += "SELECT H.KAISYA_CD,H.TOKSK_CD,H.JIGYOU_CD,B.DENKU_CD,B.ZEIOFF,B.SUR,B.HIN_CD,H.TAN_CD,B.GEN_ZEIOFF,B.HIN_SYU_CD  FROM D11_URI_HD AS H " & vbCrLf
                        L_Sql += " LEFT JOIN D12_URI_BD AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                        L_Sql += " WHERE " & vbCrLf
                        L_Sql += " H.KEIJO_FL = 1 " & vbCrLf
                        '日付
                        If .KikanFr <> "        " Then
                            L_Sql += " AND H.DEN_YMD >= '" & SqlStr(.KikanFr) & "' " & vbCrLf
                        End If
                        If .KikanTo <> "        " Then
                            L_Sql += " AND H.DEN_YMD <= '" & SqlStr(.KikanTo) & "' " & vbCrLf
                        End If
                        '売上のみ
                        L_Sql += " AND B.DENKU_CD <> '590' " & vbCrLf
                        L_Sql += " AND B.DENKU_CD <> '591' " & vbCrLf
                        '事業所
                        If .JigyouCd <> "" Then
                            L_Sql += " AND H.JIGYOU_CD = '" & SqlStr(.JigyouCd) & "' " & vbCrLf
                        End If
                        L_Sql += " AND H.KAISYA_CD = '" & gstrKaiCd & "' ) AS BB ON BB.HIN_CD = HN.HIN_CD" & vbCrLf
                    End If

                    ' These lookups follow the category block and are shared by all three
                    ' HinBnrSelect choices.
                    L_Sql += "LEFT JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = BB.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN C06_DENKU AS DN ON  DN.DENKU_CD = BB.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN M20_JIGYOUSYO AS JI ON JI.JIGYOU_CD = BB.JIGYOU_CD AND JI.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf

                Case TyohyoKind.Tanto
                    'FROM
                    L_Sql += " M29_TANTO AS TN " & vbCrLf
                    ' Staff-driven: BB joins TN on the header's TAN_CD, and TN's company is
                    ' filtered by FncSelectTbl_1's WHERE.
                    L_Sql += "LEFT JOIN(" & vbCrLf
                    L_Sql += "SELECT H.KAISYA_CD,H.TOKSK_CD,H.JIGYOU_CD,B.DENKU_CD,B.ZEIOFF,B.SUR,B.HIN_CD,H.TAN_CD,B.GEN_ZEIOFF,B.HIN_SYU_CD  FROM D11_URI_HD AS H " & vbCrLf
                    L_Sql += " LEFT JOIN D12_URI_BD AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += " WHERE " & vbCrLf
                    L_Sql += " H.KEIJO_FL = 1 " & vbCrLf
                    '日付
                    If .KikanFr <> "        " Then
                        L_Sql += " AND H.DEN_YMD >= '" & SqlStr(.KikanFr) & "' " & vbCrLf
                    End If
                    If .KikanTo <> "        " Then
                        L_Sql += " AND H.DEN_YMD <= '" & SqlStr(.KikanTo) & "' " & vbCrLf
                    End If
                    '売上のみ
                    L_Sql += " AND B.DENKU_CD <> '590' " & vbCrLf
                    L_Sql += " AND B.DENKU_CD <> '591' " & vbCrLf
                    '事業所
                    If .JigyouCd <> "" Then
                        L_Sql += " AND H.JIGYOU_CD = '" & SqlStr(.JigyouCd) & "' " & vbCrLf
                    End If
                    L_Sql += " AND H.KAISYA_CD = '" & gstrKaiCd & "' ) AS BB ON BB.TAN_CD = TN.TAN_CD" & vbCrLf

                    L_Sql += "LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = BB.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN C06_DENKU AS DN ON  DN.DENKU_CD = BB.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN M20_JIGYOUSYO AS JI ON JI.JIGYOU_CD = BB.JIGYOU_CD AND JI.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf

                Case TyohyoKind.HinBnrHin
                    'HF/FROM
                    L_Sql += " D11_URI_HD AS H "
                    ''売上SQL作成
                    L_Sql += "LEFT JOIN D12_URI_BD AS BB ON BB.DATA_NO = H.DATA_NO AND BB.KAISYA_CD = '" & gstrKaiCd & "' AND BB.DENKU_CD <> '590' AND BB.DENKU_CD <> '591' " & vbCrLf

                    ' Header-driven: only headers in D11_URI_HD can form groups, and the body
                    ' joins directly as BB with the 590 and 591 tests in its ON clause, so a
                    ' header without qualifying bodies still yields one row with NULL measures.
                    L_Sql += "LEFT JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = BB.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' "
                    L_Sql += "LEFT JOIN C06_DENKU AS DN ON  DN.DENKU_CD = BB.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN M20_JIGYOUSYO AS JI ON JI.JIGYOU_CD = H.JIGYOU_CD AND JI.KAISYA_CD = '" & gstrKaiCd & "' "
                    '項目３のコード１
                    If .HinBnrSelect = HinBnr.HinBnr1 Then
                        ' The KBN value and HN column chosen here must match the HinBnrSelect
                        ' branch of MakeSql_SyukeiCol_Uri, which reads HNBn.HIN_BNR_NM through
                        ' this alias.
                        L_Sql += "LEFT JOIN M51_HIN_BNR AS HNB1 ON HNB1.HIN_BNR_KBN = '1' AND HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND HNB1.KAISYA_CD = '" & gstrKaiCd & "' "
                    ElseIf .HinBnrSelect = HinBnr.HinBnr2 Then
                        L_Sql += "LEFT JOIN M51_HIN_BNR AS HNB2 ON HNB2.HIN_BNR_KBN = '2' AND HNB2.HIN_BNR_CD = HN.HIN_BNR_CD2 AND HNB2.KAISYA_CD = '" & gstrKaiCd & "' "
                    Else
                        L_Sql += "LEFT JOIN M51_HIN_BNR AS HNB3 ON HNB3.HIN_BNR_KBN = '3' AND HNB3.HIN_BNR_CD = HN.HIN_BNR_CD3 AND HNB3.KAISYA_CD = '" & gstrKaiCd & "' "
                    End If


                Case TyohyoKind.TanSeq
                    'HF/FROM
                    L_Sql += " D11_URI_HD AS H "
                    ''売上SQL作成
                    L_Sql += "LEFT JOIN D12_URI_BD AS BB ON BB.DATA_NO = H.DATA_NO AND BB.KAISYA_CD = '" & gstrKaiCd & "' AND BB.DENKU_CD <> '590' AND BB.DENKU_CD <> '591' " & vbCrLf
                    L_Sql += "LEFT JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = BB.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN C06_DENKU AS DN ON  DN.DENKU_CD = BB.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' "
                    L_Sql += "LEFT JOIN M20_JIGYOUSYO AS JI ON JI.JIGYOU_CD = H.JIGYOU_CD AND JI.KAISYA_CD = '" & gstrKaiCd & "' "
                    ' TK is reached from H.TOKSK_CD and TK_SEQ from TK.SEQSK_CD, so a header whose
                    ' customer has no TK row has a NULL SEQSK_CD and groups under a NULL second
                    ' key.
                    L_Sql += "LEFT JOIN M32_TOKSK AS TK_SEQ ON TK_SEQ.TOKSK_CD = TK.SEQSK_CD AND TK_SEQ.KAISYA_CD = '" & gstrKaiCd & "' "

                Case TyohyoKind.TanToksk
                    'HF/FROM
                    L_Sql += " D11_URI_HD AS H "
                    ''売上SQL作成
                    L_Sql += "LEFT JOIN D12_URI_BD AS BB ON BB.DATA_NO = H.DATA_NO AND BB.KAISYA_CD = '" & gstrKaiCd & "' AND BB.DENKU_CD <> '590' AND BB.DENKU_CD <> '591' " & vbCrLf
                    ' Same join set as TanSeq without TK_SEQ; the customer key is read from
                    ' H.TOKSK_CD in MakeSql_SyukeiCol_Uri.
                    L_Sql += "LEFT JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = BB.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN C06_DENKU AS DN ON  DN.DENKU_CD = BB.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' "
                    L_Sql += "LEFT JOIN M20_JIGYOUSYO AS JI ON JI.JIGYOU_CD = H.JIGYOU_CD AND JI.KAISYA_CD = '" & gstrKaiCd & "' "

                Case TyohyoKind.TanHinBnr
                    'HF/FROM
                    L_Sql += " D11_URI_HD AS H "
                    ''売上SQL作成
                    L_Sql += "LEFT JOIN D12_URI_BD AS BB ON BB.DATA_NO = H.DATA_NO AND BB.KAISYA_CD = '" & gstrKaiCd & "' AND BB.DENKU_CD <> '590' AND BB.DENKU_CD <> '591' " & vbCrLf
                    L_Sql += "LEFT JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = BB.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' "
                    L_Sql += "LEFT JOIN C06_DENKU AS DN ON  DN.DENKU_CD = BB.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN M20_JIGYOUSYO AS JI ON JI.JIGYOU_CD = H.JIGYOU_CD AND JI.KAISYA_CD = '" & gstrKaiCd & "' "
                    If .HinBnrSelect = HinBnr.HinBnr1 Then
                        ' The category join comes after the common lookups because it refers to
                        ' HN; it defines the HNBn alias that MakeSql_SyukeiCol_Uri reads for the
                        ' second name.
                        L_Sql += "LEFT JOIN M51_HIN_BNR AS HNB1 ON HNB1.HIN_BNR_KBN = '1' AND HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND HNB1.KAISYA_CD = '" & gstrKaiCd & "' "
                    ElseIf .HinBnrSelect = HinBnr.HinBnr2 Then
                        L_Sql += "LEFT JOIN M51_HIN_BNR AS HNB2 ON HNB2.HIN_BNR_KBN = '2' AND HNB2.HIN_BNR_CD = HN.HIN_BNR_CD2 AND HNB2.KAISYA_CD = '" & gstrKaiCd & "' "
                    Else
                        L_Sql += "LEFT JOIN M51_HIN_BNR AS HNB3 ON HNB3.HIN_BNR_KBN = '3' AND HNB3.HIN_BNR_CD = HN.HIN_BNR_CD3 AND HNB3.KAISYA_CD = '" & gstrKaiCd & "' "
                    End If

                Case TyohyoKind.TanHin
                    'HF/FROM
                    L_Sql += " D11_URI_HD AS H "
                    ''売上SQL作成
                    L_Sql += "LEFT JOIN D12_URI_BD AS BB ON BB.DATA_NO = H.DATA_NO AND BB.KAISYA_CD = '" & gstrKaiCd & "' AND BB.DENKU_CD <> '590' AND BB.DENKU_CD <> '591' " & vbCrLf
                    ' No category join is needed, since both axes, H.TAN_CD and BB.HIN_CD, come
                    ' from the sales tables themselves.
                    L_Sql += "LEFT JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = BB.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN C06_DENKU AS DN ON  DN.DENKU_CD = BB.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' "

                    L_Sql += "LEFT JOIN M20_JIGYOUSYO AS JI ON JI.JIGYOU_CD = H.JIGYOU_CD AND JI.KAISYA_CD = '" & gstrKaiCd & "' "

                Case TyohyoKind.TokHin   '得意先別

                    'FROM
                    L_Sql += " M32_TOKSK AS TK " & vbCrLf
                    ' Identical to the Toksk FROM; the item split comes from BB.HIN_CD in the
                    ' select list, not from the joins.
                    L_Sql += " LEFT JOIN(" & vbCrLf
                    L_Sql += " SELECT H.KAISYA_CD,H.TOKSK_CD,H.JIGYOU_CD,B.DENKU_CD,B.ZEIOFF,B.SUR,B.HIN_CD,H.TAN_CD,B.GEN_ZEIOFF,B.HIN_SYU_CD  FROM D11_URI_HD AS H " & vbCrLf
                    L_Sql += " LEFT JOIN D12_URI_BD AS B ON B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += " WHERE " & vbCrLf
                    L_Sql += " H.KEIJO_FL = 1 " & vbCrLf
                    '日付
                    If .KikanFr <> "        " Then
                        L_Sql += " AND H.DEN_YMD >= '" & SqlStr(.KikanFr) & "' " & vbCrLf
                    End If
                    If .KikanTo <> "        " Then
                        L_Sql += " AND H.DEN_YMD <= '" & SqlStr(.KikanTo) & "' " & vbCrLf
                    End If
                    '売上のみ
                    L_Sql += " AND B.DENKU_CD <> '590' " & vbCrLf
                    L_Sql += " AND B.DENKU_CD <> '591' " & vbCrLf
                    '事業所
                    If .JigyouCd <> "" Then
                        L_Sql += " AND H.JIGYOU_CD = '" & SqlStr(.JigyouCd) & "' " & vbCrLf
                    End If
                    L_Sql += " AND H.KAISYA_CD = '" & gstrKaiCd & "' ) AS BB ON BB.TOKSK_CD = TK.TOKSK_CD" & vbCrLf
                    L_Sql += " LEFT JOIN M52_HIN AS HN ON  HN.HIN_CD = BB.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += " LEFT JOIN C06_DENKU AS DN ON   DN.DENKU_CD = BB.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += " LEFT JOIN M20_JIGYOUSYO AS JI ON  JI.JIGYOU_CD = BB.JIGYOU_CD AND JI.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf

            End Select
        End With
        ' A line break is added only when a case produced text, so the following WHERE starts on a
        ' new line; a Tyohyo with no case leaves PO_Sql unchanged.
        If L_Sql <> "" Then
            L_Sql = L_Sql & vbCrLf
        End If
        ' PO_Sql is ByRef, so the caller's variable receives the same appended text that is
        ' returned.
        PO_Sql = PO_Sql & L_Sql

        Return PO_Sql
    End Function
    ''' <summary>
    ''' This is the same FROM builder as MakeSql_JoinTbl_Uri_1, but filtered by KikanFr2 and
    ''' KikanTo2. Here the DENKU_CD 590 and 591 tests sit in the join's ON clause, so headers with
    ''' no remaining body stay in BB with NULL body columns.
    ''' </summary>
    Public Function MakeSql_JoinTbl_Uri_2(ByRef PO_Sql As String) As String

        Dim L_Sql As String
        L_Sql = ""

        With m_Joken
            Select Case .Tyohyo

                Case TyohyoKind.Toksk   '得意先別

                    'FROM
                    L_Sql += " M32_TOKSK AS TK " & vbCrLf
                    L_Sql += " LEFT JOIN(" & vbCrLf
                    L_Sql += " SELECT H.KAISYA_CD,H.TOKSK_CD,H.JIGYOU_CD,B.DENKU_CD,B.ZEIOFF,B.SUR,B.HIN_CD,H.TAN_CD,B.GEN_ZEIOFF,B.HIN_SYU_CD  FROM D11_URI_HD AS H " & vbCrLf
                    ' With the DENKU_CD tests in ON, the WHERE below constrains header columns
                    ' only: KEIJO_FL, the period-2 bounds, JigyouCd and company.
                    L_Sql += " LEFT JOIN D12_URI_BD AS B ON B.DENKU_CD <> '590' AND B.DENKU_CD <> '591'  AND B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += " WHERE " & vbCrLf
                    L_Sql += " H.KEIJO_FL = 1 " & vbCrLf
                    '日付
                    If .KikanFr2 <> "        " Then
                        L_Sql += " AND H.DEN_YMD >= '" & SqlStr(.KikanFr2) & "' " & vbCrLf
                    End If
                    If .KikanTo2 <> "        " Then
                        L_Sql += " AND H.DEN_YMD <= '" & SqlStr(.KikanTo2) & "' " & vbCrLf
                    End If
                    '事業所
                    If .JigyouCd <> "" Then
                        L_Sql += " AND H.JIGYOU_CD = '" & SqlStr(.JigyouCd) & "' " & vbCrLf
                    End If
                    L_Sql += " AND H.KAISYA_CD = '" & gstrKaiCd & "' ) AS BB ON BB.TOKSK_CD = TK.TOKSK_CD" & vbCrLf
                    L_Sql += " LEFT JOIN M52_HIN AS HN ON  HN.HIN_CD = BB.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN C06_DENKU AS DN ON   DN.DENKU_CD = BB.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN M20_JIGYOUSYO AS JI ON  JI.JIGYOU_CD = BB.JIGYOU_CD AND JI.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf

                Case TyohyoKind.Seqsk
                    'FROM
                    '売上ＳＱＬ作成
                    L_Sql += " M32_TOKSK AS TK " & vbCrLf
                    L_Sql += "LEFT JOIN(" & vbCrLf
                    L_Sql += "SELECT H.KAISYA_CD,H.TOKSK_CD,H.JIGYOU_CD,B.DENKU_CD,B.ZEIOFF,B.SUR,B.HIN_CD,H.TAN_CD,B.GEN_ZEIOFF,B.HIN_SYU_CD  FROM D11_URI_HD AS H " & vbCrLf
                    L_Sql += " LEFT JOIN D12_URI_BD AS B ON B.DENKU_CD <> '590' AND B.DENKU_CD <> '591'  AND B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += " WHERE " & vbCrLf
                    L_Sql += " H.KEIJO_FL = 1 " & vbCrLf

                    '日付
                    If .KikanFr2 <> "        " Then
                        L_Sql += " AND H.DEN_YMD >= '" & SqlStr(.KikanFr2) & "' " & vbCrLf
                    End If
                    If .KikanTo2 <> "        " Then
                        L_Sql += " AND H.DEN_YMD <= '" & SqlStr(.KikanTo2) & "' " & vbCrLf
                    End If

                    '事業所
                    If .JigyouCd <> "" Then
                        L_Sql += " AND H.JIGYOU_CD = '" & SqlStr(.JigyouCd) & "' " & vbCrLf
                    End If

                    L_Sql += " AND H.KAISYA_CD = '" & gstrKaiCd & "' ) AS BB ON BB.TOKSK_CD = TK.TOKSK_CD" & vbCrLf
                    L_Sql += "LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = BB.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN C06_DENKU AS DN ON  DN.DENKU_CD = BB.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    ' As in period 1, TK_SEQ resolves the name for the SEQSK_CD grouping key used
                    ' by MakeSql_SyukeiCol_Uri.
                    L_Sql += "LEFT JOIN M32_TOKSK AS TK_SEQ ON TK_SEQ.TOKSK_CD = TK.SEQSK_CD AND TK_SEQ.KAISYA_CD = '" & gstrKaiCd & "' "
                    L_Sql += "LEFT JOIN M20_JIGYOUSYO AS JI ON JI.JIGYOU_CD = BB.JIGYOU_CD AND JI.KAISYA_CD = '" & gstrKaiCd & "' "

                Case TyohyoKind.Hin  　　'品別
                    'FROM
                    L_Sql += " M52_HIN AS HN " & vbCrLf
                    L_Sql += "LEFT JOIN(" & vbCrLf
                    L_Sql += "SELECT H.KAISYA_CD,H.TOKSK_CD,H.JIGYOU_CD,B.DENKU_CD,B.ZEIOFF,B.SUR,B.HIN_CD,H.TAN_CD,B.GEN_ZEIOFF,B.HIN_SYU_CD  FROM D11_URI_HD AS H " & vbCrLf
                    L_Sql += " LEFT JOIN D12_URI_BD AS B ON B.DENKU_CD <> '590' AND B.DENKU_CD <> '591'  AND B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += " WHERE " & vbCrLf
                    L_Sql += " H.KEIJO_FL = 1 " & vbCrLf
                    '日付
                    If .KikanFr2 <> "        " Then
                        L_Sql += " AND H.DEN_YMD >= '" & SqlStr(.KikanFr2) & "' " & vbCrLf
                    End If
                    If .KikanTo2 <> "        " Then
                        L_Sql += " AND H.DEN_YMD <= '" & SqlStr(.KikanTo2) & "' " & vbCrLf
                    End If
                    '事業所
                    If .JigyouCd <> "" Then
                        L_Sql += " AND H.JIGYOU_CD = '" & SqlStr(.JigyouCd) & "' " & vbCrLf
                    End If
                    ' BB joins HN on HIN_CD alone; other companies' items are removed by the
                    ' HN.KAISYA_CD predicate in FncSelectTbl_2's WHERE.
                    L_Sql += " AND H.KAISYA_CD = '" & gstrKaiCd & "' ) AS BB ON BB.HIN_CD = HN.HIN_CD" & vbCrLf
                    L_Sql += "LEFT JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = BB.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN C06_DENKU AS DN ON  DN.DENKU_CD = BB.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN M20_JIGYOUSYO AS JI ON JI.JIGYOU_CD = BB.JIGYOU_CD AND JI.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf

                Case TyohyoKind.HinBnr
                    'FROM
                    If .HinBnrSelect = HinBnr.HinBnr1 Then
                        L_Sql += " M51_HIN_BNR AS HNB1 " & vbCrLf
                        ' The category rows' KBN and company are still checked in FncSelectTbl_2's
                        ' WHERE, as in period 1.
                        L_Sql += "LEFT JOIN M52_HIN AS HN ON HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND HN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                        L_Sql += "LEFT JOIN(" & vbCrLf
                        L_Sql += "SELECT H.KAISYA_CD,H.TOKSK_CD,H.JIGYOU_CD,B.DENKU_CD,B.ZEIOFF,B.SUR,B.HIN_CD,H.TAN_CD,B.GEN_ZEIOFF,B.HIN_SYU_CD  FROM D11_URI_HD AS H " & vbCrLf
                        L_Sql += " LEFT JOIN D12_URI_BD AS B ON B.DENKU_CD <> '590' AND B.DENKU_CD <> '591'  AND B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                        L_Sql += " WHERE " & vbCrLf
                        L_Sql += " H.KEIJO_FL = 1 " & vbCrLf
                        '日付
                        If .KikanFr2 <> "        " Then
                            L_Sql += " AND H.DEN_YMD >= '" & SqlStr(.KikanFr2) & "' " & vbCrLf
                        End If
                        If .KikanTo2 <> "        " Then
                            L_Sql += " AND H.DEN_YMD <= '" & SqlStr(.KikanTo2) & "' " & vbCrLf
                        End If
                        '事業所
                        If .JigyouCd <> "" Then
                            L_Sql += " AND H.JIGYOU_CD = '" & SqlStr(.JigyouCd) & "' " & vbCrLf
                        End If
                        L_Sql += " AND H.KAISYA_CD = '" & gstrKaiCd & "' ) AS BB ON BB.HIN_CD = HN.HIN_CD" & vbCrLf
                    ElseIf .HinBnrSelect = HinBnr.HinBnr2 Then
                        L_Sql += " M51_HIN_BNR AS HNB2 " & vbCrLf
                        L_Sql += "LEFT JOIN M52_HIN AS HN ON HNB2.HIN_BNR_CD = HN.HIN_BNR_CD2 AND HN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                        L_Sql += "LEFT JOIN(" & vbCrLf
                        L_Sql += "SELECT H.KAISYA_CD,H.TOKSK_CD,H.JIGYOU_CD,B.DENKU_CD,B.ZEIOFF,B.SUR,B.HIN_CD,H.TAN_CD,B.GEN_ZEIOFF,B.HIN_SYU_CD  FROM D11_URI_HD AS H " & vbCrLf
                        L_Sql += " LEFT JOIN D12_URI_BD AS B ON B.DENKU_CD <> '590' AND B.DENKU_CD <> '591'  AND B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                        L_Sql += " WHERE " & vbCrLf
                        L_Sql += " H.KEIJO_FL = 1 " & vbCrLf

                        '日付
                        If .KikanFr2 <> "        " Then
                            L_Sql += " AND H.DEN_YMD >= '" & SqlStr(.KikanFr2) & "' " & vbCrLf
                        End If
                        If .KikanTo2 <> "        " Then
                            L_Sql += " AND H.DEN_YMD <= '" & SqlStr(.KikanTo2) & "' " & vbCrLf
                        End If
                        '事業所
                        If .JigyouCd <> "" Then
                            L_Sql += " AND H.JIGYOU_CD = '" & SqlStr(.JigyouCd) & "' " & vbCrLf
                        End If
                        L_Sql += " AND H.KAISYA_CD = '" & gstrKaiCd & "' ) AS BB ON BB.HIN_CD = HN.HIN_CD" & vbCrLf
                    Else
                        L_Sql += " M51_HIN_BNR AS HNB3 " & vbCrLf
                        L_Sql += "LEFT JOIN M52_HIN AS HN ON HNB3.HIN_BNR_CD = HN.HIN_BNR_CD3 AND HN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                        L_Sql += "LEFT JOIN(" & vbCrLf
                        L_Sql += "SELECT H.KAISYA_CD,H.TOKSK_CD,H.JIGYOU_CD,B.DENKU_CD,B.ZEIOFF,B.SUR,B.HIN_CD,H.TAN_CD,B.GEN_ZEIOFF,B.HIN_SYU_CD  FROM D11_URI_HD AS H " & vbCrLf
                        L_Sql += " LEFT JOIN D12_URI_BD AS B ON B.DENKU_CD <> '590' AND B.DENKU_CD <> '591'  AND B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                        L_Sql += " WHERE " & vbCrLf
                        L_Sql += " H.KEIJO_FL = 1 " & vbCrLf

                        '日付
                        If .KikanFr2 <> "        " Then
                            L_Sql += " AND H.DEN_YMD >= '" & SqlStr(.KikanFr2) & "' " & vbCrLf
                        End If
                        If .KikanTo2 <> "        " Then
                            L_Sql += " AND H.DEN_YMD <= '" & SqlStr(.KikanTo2) & "' " & vbCrLf
                        End If
                        '事業所
                        If .JigyouCd <> "" Then
                            L_Sql += " AND H.JIGYOU_CD = '" & SqlStr(.JigyouCd) & "' " & vbCrLf
                        End If

                        L_Sql += " AND H.KAISYA_CD = '" & gstrKaiCd & "' ) AS BB ON BB.HIN_CD = HN.HIN_CD" & vbCrLf
                    End If

                    L_Sql += "LEFT JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = BB.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN C06_DENKU AS DN ON  DN.DENKU_CD = BB.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN M20_JIGYOUSYO AS JI ON JI.JIGYOU_CD = BB.JIGYOU_CD AND JI.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf

                Case TyohyoKind.Tanto
                    'FROM
                    L_Sql += " M29_TANTO AS TN " & vbCrLf
                    L_Sql += "LEFT JOIN(" & vbCrLf
                    L_Sql += "SELECT H.KAISYA_CD,H.TOKSK_CD,H.JIGYOU_CD,B.DENKU_CD,B.ZEIOFF,B.SUR,B.HIN_CD,H.TAN_CD,B.GEN_ZEIOFF,B.HIN_SYU_CD  FROM D11_URI_HD AS H " & vbCrLf
                    L_Sql += " LEFT JOIN D12_URI_BD AS B ON B.DENKU_CD <> '590' AND B.DENKU_CD <> '591'  AND B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += " WHERE " & vbCrLf
                    L_Sql += " H.KEIJO_FL = 1 " & vbCrLf

                    '日付
                    If .KikanFr2 <> "        " Then
                        L_Sql += " AND H.DEN_YMD >= '" & SqlStr(.KikanFr2) & "' " & vbCrLf
                    End If
                    If .KikanTo2 <> "        " Then
                        L_Sql += " AND H.DEN_YMD <= '" & SqlStr(.KikanTo2) & "' " & vbCrLf
                    End If
                    '事業所
                    If .JigyouCd <> "" Then
                        L_Sql += " AND H.JIGYOU_CD = '" & SqlStr(.JigyouCd) & "' " & vbCrLf
                    End If
                    ' BB joins TN on the header's TAN_CD; TN's company is filtered by
                    ' FncSelectTbl_2's WHERE.
                    L_Sql += " AND H.KAISYA_CD = '" & gstrKaiCd & "' ) AS BB ON BB.TAN_CD = TN.TAN_CD" & vbCrLf

                    L_Sql += "LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = BB.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN C06_DENKU AS DN ON  DN.DENKU_CD = BB.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN M20_JIGYOUSYO AS JI ON JI.JIGYOU_CD = BB.JIGYOU_CD AND JI.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf

                Case TyohyoKind.HinBnrHin
                    'HF/FROM
                    L_Sql += " D11_URI_HD AS H "
                    ''売上SQL作成

                    L_Sql += " LEFT JOIN D12_URI_BD AS BB ON BB.DENKU_CD <> '590' AND BB.DENKU_CD <> '591'  AND BB.DATA_NO = H.DATA_NO AND BB.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf

                    ' For header-driven kinds the body join has the same ON form as in
                    ' MakeSql_JoinTbl_Uri_1, so both periods treat bodyless headers alike; only
                    ' the date bounds on H, applied in FncSelectTbl_2's WHERE, differ.
                    L_Sql += "LEFT JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = BB.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' "
                    L_Sql += "LEFT JOIN C06_DENKU AS DN ON  DN.DENKU_CD = BB.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN M20_JIGYOUSYO AS JI ON JI.JIGYOU_CD = H.JIGYOU_CD AND JI.KAISYA_CD = '" & gstrKaiCd & "' "
                    '項目３のコード１
                    If .HinBnrSelect = HinBnr.HinBnr1 Then
                        ' The alias and KBN must match the HinBnrSelect branch in
                        ' MakeSql_SyukeiCol_Uri, as in period 1.
                        L_Sql += "LEFT JOIN M51_HIN_BNR AS HNB1 ON HNB1.HIN_BNR_KBN = '1' AND HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND HNB1.KAISYA_CD = '" & gstrKaiCd & "' "
                    ElseIf .HinBnrSelect = HinBnr.HinBnr2 Then
                        L_Sql += "LEFT JOIN M51_HIN_BNR AS HNB2 ON HNB2.HIN_BNR_KBN = '2' AND HNB2.HIN_BNR_CD = HN.HIN_BNR_CD2 AND HNB2.KAISYA_CD = '" & gstrKaiCd & "' "
                    Else
                        L_Sql += "LEFT JOIN M51_HIN_BNR AS HNB3 ON HNB3.HIN_BNR_KBN = '3' AND HNB3.HIN_BNR_CD = HN.HIN_BNR_CD3 AND HNB3.KAISYA_CD = '" & gstrKaiCd & "' "
                    End If


                Case TyohyoKind.TanSeq
                    'HF/FROM
                    L_Sql += " D11_URI_HD AS H "
                    ''売上SQL作成

                    L_Sql += " LEFT JOIN D12_URI_BD AS BB ON BB.DENKU_CD <> '590' AND BB.DENKU_CD <> '591'  AND BB.DATA_NO = H.DATA_NO AND BB.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf

                    L_Sql += "LEFT JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = BB.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN C06_DENKU AS DN ON  DN.DENKU_CD = BB.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' "
                    L_Sql += "LEFT JOIN M20_JIGYOUSYO AS JI ON JI.JIGYOU_CD = H.JIGYOU_CD AND JI.KAISYA_CD = '" & gstrKaiCd & "' "
                    ' A header whose customer has no TK row gets a NULL SEQSK_CD here and groups
                    ' under a NULL second key, as in period 1.
                    L_Sql += "LEFT JOIN M32_TOKSK AS TK_SEQ ON TK_SEQ.TOKSK_CD = TK.SEQSK_CD AND TK_SEQ.KAISYA_CD = '" & gstrKaiCd & "' "


                Case TyohyoKind.TanToksk
                    'HF/FROM
                    L_Sql += " D11_URI_HD AS H "
                    ''売上SQL作成

                    L_Sql += " LEFT JOIN D12_URI_BD AS BB ON BB.DENKU_CD <> '590' AND BB.DENKU_CD <> '591'  AND BB.DATA_NO = H.DATA_NO AND BB.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf

                    L_Sql += "LEFT JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = BB.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN C06_DENKU AS DN ON  DN.DENKU_CD = BB.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' "
                    L_Sql += "LEFT JOIN M20_JIGYOUSYO AS JI ON JI.JIGYOU_CD = H.JIGYOU_CD AND JI.KAISYA_CD = '" & gstrKaiCd & "' "


                Case TyohyoKind.TanHinBnr
                    'HF/FROM
                    L_Sql += " D11_URI_HD AS H "
                    ''売上SQL作成

                    L_Sql += " LEFT JOIN D12_URI_BD AS BB ON BB.DENKU_CD <> '590' AND BB.DENKU_CD <> '591'  AND BB.DATA_NO = H.DATA_NO AND BB.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf

                    L_Sql += "LEFT JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = BB.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' "
                    L_Sql += "LEFT JOIN C06_DENKU AS DN ON  DN.DENKU_CD = BB.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN M20_JIGYOUSYO AS JI ON JI.JIGYOU_CD = H.JIGYOU_CD AND JI.KAISYA_CD = '" & gstrKaiCd & "' "
                    If .HinBnrSelect = HinBnr.HinBnr1 Then
                        ' Joined after HN because its ON clause refers to HN's category column for
                        ' the selected HinBnrSelect.
                        L_Sql += "LEFT JOIN M51_HIN_BNR AS HNB1 ON HNB1.HIN_BNR_KBN = '1' AND HNB1.HIN_BNR_CD = HN.HIN_BNR_CD1 AND HNB1.KAISYA_CD = '" & gstrKaiCd & "' "
                    ElseIf .HinBnrSelect = HinBnr.HinBnr2 Then
                        L_Sql += "LEFT JOIN M51_HIN_BNR AS HNB2 ON HNB2.HIN_BNR_KBN = '2' AND HNB2.HIN_BNR_CD = HN.HIN_BNR_CD2 AND HNB2.KAISYA_CD = '" & gstrKaiCd & "' "
                    Else
                        L_Sql += "LEFT JOIN M51_HIN_BNR AS HNB3 ON HNB3.HIN_BNR_KBN = '3' AND HNB3.HIN_BNR_CD = HN.HIN_BNR_CD3 AND HNB3.KAISYA_CD = '" & gstrKaiCd & "' "
                    End If

                Case TyohyoKind.TanHin
                    'HF/FROM
                    L_Sql += " D11_URI_HD AS H "
                    ''売上SQL作成

                    L_Sql += " LEFT JOIN D12_URI_BD AS BB ON BB.DENKU_CD <> '590' AND BB.DENKU_CD <> '591'  AND BB.DATA_NO = H.DATA_NO AND BB.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf

                    L_Sql += "LEFT JOIN M32_TOKSK AS TK ON TK.TOKSK_CD = H.TOKSK_CD AND TK.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN M52_HIN AS HN ON HN.HIN_CD = BB.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN C06_DENKU AS DN ON  DN.DENKU_CD = BB.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN M29_TANTO AS TN ON TN.TAN_CD = H.TAN_CD AND TN.KAISYA_CD = '" & gstrKaiCd & "' "

                    L_Sql += "LEFT JOIN M20_JIGYOUSYO AS JI ON JI.JIGYOU_CD = H.JIGYOU_CD AND JI.KAISYA_CD = '" & gstrKaiCd & "' "

                Case TyohyoKind.TokHin   '得意先別

                    'FROM
                    L_Sql += " M32_TOKSK AS TK " & vbCrLf
                    ' Identical in shape to the Toksk case; the item split comes from BB.HIN_CD in
                    ' the select list.
                    L_Sql += " LEFT JOIN(" & vbCrLf
                    L_Sql += " SELECT H.KAISYA_CD,H.TOKSK_CD,H.JIGYOU_CD,B.DENKU_CD,B.ZEIOFF,B.SUR,B.HIN_CD,H.TAN_CD,B.GEN_ZEIOFF,B.HIN_SYU_CD  FROM D11_URI_HD AS H " & vbCrLf
                    L_Sql += " LEFT JOIN D12_URI_BD AS B ON B.DENKU_CD <> '590' AND B.DENKU_CD <> '591'  AND B.DATA_NO = H.DATA_NO AND B.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += " WHERE " & vbCrLf
                    L_Sql += " H.KEIJO_FL = 1 " & vbCrLf

                    '日付
                    If .KikanFr2 <> "        " Then
                        L_Sql += " AND H.DEN_YMD >= '" & SqlStr(.KikanFr2) & "' " & vbCrLf
                    End If
                    If .KikanTo2 <> "        " Then
                        L_Sql += " AND H.DEN_YMD <= '" & SqlStr(.KikanTo2) & "' " & vbCrLf
                    End If
                    '事業所
                    If .JigyouCd <> "" Then
                        L_Sql += " AND H.JIGYOU_CD = '" & SqlStr(.JigyouCd) & "' " & vbCrLf
                    End If
                    L_Sql += " AND H.KAISYA_CD = '" & gstrKaiCd & "' ) AS BB ON BB.TOKSK_CD = TK.TOKSK_CD" & vbCrLf
                    L_Sql += " LEFT JOIN M52_HIN AS HN ON  HN.HIN_CD = BB.HIN_CD AND HN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN C06_DENKU AS DN ON   DN.DENKU_CD = BB.DENKU_CD AND DN.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf
                    L_Sql += "LEFT JOIN M20_JIGYOUSYO AS JI ON  JI.JIGYOU_CD = BB.JIGYOU_CD AND JI.KAISYA_CD = '" & gstrKaiCd & "' " & vbCrLf

            End Select
        End With
        If L_Sql <> "" Then
            L_Sql = L_Sql & vbCrLf
        End If
        ' The caller's ByRef variable receives the same appended text that is returned.
        PO_Sql = PO_Sql & L_Sql

        Return PO_Sql
    End Function

    ''' <summary>
    ''' Returns the user's range and flag filters as predicates, each followed by AND and a line
    ''' break, to be placed right after WHERE with a closing predicate supplied by the caller.
    ''' TitleCdFr and TitleCdTo bound the report's first axis, and TitleCdFr2 and TitleCdTo2 its
    ''' second; the column is picked from Tyohyo and HinBnrSelect. Values are read from m_Joken, and
    ''' an empty bound adds nothing.
    ''' </summary>
    Public Function MakeJokenSQL(ByRef PI_Joken As Joken) As String
        Dim L_Sql As New Text.StringBuilder

        With m_Joken
            '事業所
            If .Tyohyo = TyohyoKind.HinBnrHin Or .Tyohyo = TyohyoKind.TanHin Or .Tyohyo = TyohyoKind.TanHinBnr Or
               .Tyohyo = TyohyoKind.TanSeq Or .Tyohyo = TyohyoKind.TanToksk Then
                ' JigyouCd is added here only for header-driven kinds, whose FROM has no BB
                ' subquery; master-driven kinds apply it inside that subquery.
                If .JigyouCd <> "" Then
                    L_Sql.AppendLine("H.JIGYOU_CD = '" & SqlStr(.JigyouCd) & "' AND ")
                End If
            End If

            '得意先CDFr～CDTo
            If .Tyohyo = TyohyoKind.Toksk Or .Tyohyo = TyohyoKind.TokHin Then
                ' For Toksk and TokHin the customer is the first axis, so the first-axis range
                ' applies to TK.TOKSK_CD; with TitleCdFr 'A100' the line TK.TOKSK_CD >= 'A100' AND
                ' is added. Seqsk applies the same range to TK.SEQSK_CD.
                If .TitleCdFr <> "" Then
                    L_Sql.AppendLine("TK.TOKSK_CD >= '" & SqlStr(.TitleCdFr) & "' AND ")
                End If

                If .TitleCdTo <> "" Then
                    L_Sql.AppendLine("TK.TOKSK_CD <= '" & SqlStr(.TitleCdTo) & "' AND ")
                End If
            ElseIf .Tyohyo = TyohyoKind.Seqsk Then
                If .TitleCdFr <> "" Then
                    L_Sql.AppendLine("TK.SEQSK_CD >= '" & SqlStr(.TitleCdFr) & "' AND ")
                End If

                If .TitleCdTo <> "" Then
                    L_Sql.AppendLine("TK.SEQSK_CD <= '" & SqlStr(.TitleCdTo) & "' AND ")
                End If

            ElseIf .Tyohyo = TyohyoKind.TanToksk Then
                ' In TanToksk and TanSeq the staff is the first axis, so the customer range comes
                ' from the second-axis fields.
                If .TitleCdFr2 <> "" Then
                    L_Sql.AppendLine("TK.TOKSK_CD >= '" & SqlStr(.TitleCdFr2) & "' AND ")
                End If

                If .TitleCdTo2 <> "" Then
                    L_Sql.AppendLine("TK.TOKSK_CD <= '" & SqlStr(.TitleCdTo2) & "' AND ")
                End If
            ElseIf .Tyohyo = TyohyoKind.TanSeq Then

                If .TitleCdFr2 <> "" Then
                    L_Sql.AppendLine("TK.SEQSK_CD >= '" & SqlStr(.TitleCdFr2) & "' AND ")
                End If

                If .TitleCdTo2 <> "" Then
                    L_Sql.AppendLine("TK.SEQSK_CD <= '" & SqlStr(.TitleCdTo2) & "' AND ")
                End If
            End If

            '品CDFr～CDTo
            If .Tyohyo = TyohyoKind.Hin Then
                ' Hin has the item as its only axis and uses the first-axis range.
                If .TitleCdFr <> "" Then
                    L_Sql.AppendLine("HN.HIN_CD >= '" & SqlStr(.TitleCdFr) & "' AND ")
                End If
                If .TitleCdTo <> "" Then
                    L_Sql.AppendLine("HN.HIN_CD <= '" & SqlStr(.TitleCdTo) & "' AND ")
                End If
            ElseIf .Tyohyo = TyohyoKind.HinBnrHin Or .Tyohyo = TyohyoKind.TanHin Or .Tyohyo = TyohyoKind.TokHin Then
                ' HinBnrHin, TanHin and TokHin have the item as second axis and use TitleCdFr2 and
                ' TitleCdTo2.
                If .TitleCdFr2 <> "" Then
                    L_Sql.AppendLine("HN.HIN_CD >= '" & SqlStr(.TitleCdFr2) & "' AND ")
                End If
                If .TitleCdTo2 <> "" Then
                    L_Sql.AppendLine("HN.HIN_CD <= '" & SqlStr(.TitleCdTo2) & "' AND ")
                End If
            End If

            '担当CDFr～CDTo
            If .Tyohyo = TyohyoKind.Tanto Or .Tyohyo = TyohyoKind.TanHin Or .Tyohyo = TyohyoKind.TanHinBnr Or
                .Tyohyo = TyohyoKind.TanSeq Or .Tyohyo = TyohyoKind.TanToksk Then
                ' Every staff kind takes its first-axis range against TN.TAN_CD, so whenever a
                ' bound is given, rows whose staff has no TN row fail the comparison and are
                ' dropped.
                If .TitleCdFr <> "" Then
                    L_Sql.AppendLine("TN.TAN_CD >= '" & SqlStr(.TitleCdFr) & "' AND ")
                End If
                If .TitleCdTo <> "" Then
                    L_Sql.AppendLine("TN.TAN_CD <= '" & SqlStr(.TitleCdTo) & "' AND ")
                End If
            End If

            '品分類CDFr～CDTo
            If .Tyohyo = TyohyoKind.HinBnr Or .Tyohyo = TyohyoKind.HinBnrHin Then
                ' The HN column compared follows HinBnrSelect; where HN is NULL, such as a
                ' category with no items, any bound given removes the row.
                If .HinBnrSelect = HinBnr.HinBnr1 Then
                    If .TitleCdFr <> "" Then
                        L_Sql.AppendLine("HN.HIN_BNR_CD1 >= '" & SqlStr(.TitleCdFr) & "' AND ")
                    End If
                    If .TitleCdTo <> "" Then
                        L_Sql.AppendLine("HN.HIN_BNR_CD1 <= '" & SqlStr(.TitleCdTo) & "' AND ")
                    End If
                ElseIf .HinBnrSelect = HinBnr.HinBnr2 Then
                    If .TitleCdFr <> "" Then
                        L_Sql.AppendLine("HN.HIN_BNR_CD2 >= '" & SqlStr(.TitleCdFr) & "' AND ")
                    End If
                    If .TitleCdTo <> "" Then
                        L_Sql.AppendLine("HN.HIN_BNR_CD2 <= '" & SqlStr(.TitleCdTo) & "' AND ")
                    End If
                Else
                    If .TitleCdFr <> "" Then
                        L_Sql.AppendLine("HN.HIN_BNR_CD3 >= '" & SqlStr(.TitleCdFr) & "' AND ")
                    End If
                    If .TitleCdTo <> "" Then
                        L_Sql.AppendLine("HN.HIN_BNR_CD3 <= '" & SqlStr(.TitleCdTo) & "' AND ")
                    End If
                End If
            ElseIf .Tyohyo = TyohyoKind.TanHinBnr Then
                ' TanHinBnr has the category as second axis and so uses TitleCdFr2 and TitleCdTo2
                ' with the same HinBnrSelect column choice.
                If .HinBnrSelect = HinBnr.HinBnr1 Then
                    If .TitleCdFr2 <> "" Then
                        L_Sql.AppendLine("HN.HIN_BNR_CD1 >= '" & SqlStr(.TitleCdFr2) & "' AND ")
                    End If
                    If .TitleCdTo2 <> "" Then
                        L_Sql.AppendLine("HN.HIN_BNR_CD1 <= '" & SqlStr(.TitleCdTo2) & "' AND ")
                    End If
                ElseIf .HinBnrSelect = HinBnr.HinBnr2 Then
                    If .TitleCdFr2 <> "" Then
                        L_Sql.AppendLine("HN.HIN_BNR_CD2 >= '" & SqlStr(.TitleCdFr2) & "' AND ")
                    End If
                    If .TitleCdTo2 <> "" Then
                        L_Sql.AppendLine("HN.HIN_BNR_CD2 <= '" & SqlStr(.TitleCdTo2) & "' AND ")
                    End If
                Else
                    If .TitleCdFr2 <> "" Then
                        L_Sql.AppendLine("HN.HIN_BNR_CD3 >= '" & SqlStr(.TitleCdFr2) & "' AND ")
                    End If
                    If .TitleCdTo2 <> "" Then
                        L_Sql.AppendLine("HN.HIN_BNR_CD3 <= '" & SqlStr(.TitleCdTo2) & "' AND ")
                    End If
                End If
            End If

            'レンタル除外
            If Not (.chkRental) Then
                ' A NULL BB.HIN_SYU_CD, as on a master row with no sales or a header with no body,
                ' fails both this test and the one below, so either unchecked box also removes
                ' such rows.
                L_Sql.AppendLine(" BB.HIN_SYU_CD <> '001' AND ")
            End If

            'レンタル除外外
            If Not (.chkSaleOther) Then
                ' With both boxes unchecked both predicates are emitted, and no row can satisfy <>
                ' '001' and = '001' together, so the query returns no rows.
                L_Sql.AppendLine(" BB.HIN_SYU_CD = '001' AND ")
            End If


        End With

        ' Non-empty text ends with AND and a line break, so the caller must append a predicate
        ' after it.
        Return L_Sql.ToString
    End Function

    ''' <summary>
    ''' SQL文字列リテラル用に単一引用符をエスケープする
    ''' </summary>
    Private Function SqlStr(ByVal PI_Value As String) As String
        ' A Nothing input is handed back unchanged instead of raising on Replace.
        If PI_Value Is Nothing Then
            Return PI_Value
        End If
        ' Each single quote becomes two, SQL Server's escape inside a quoted literal; AB'C becomes
        ' AB''C, which the server reads back as AB'C.
        Return PI_Value.Replace("'", "''")
    End Function

End Module
