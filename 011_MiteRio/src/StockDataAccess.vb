' Reads and writes opening stock records in R31_SOUKO_HIN through the shared gcnnMain connection,
' limited to company gstrKaiCd. The Joken values held in m_Joken supply the optional warehouse,
' product and existing-data filters. ReadZaikoData lists each stock-managed product against the
' company's warehouses with their current opening quantity. Write_R31_SOUKO_HIN replaces the
' records for the given rows inside one transaction. Every function returns 0 on success or -255
' on failure, with the text placed in PO_ErrMsg, and codes taken from conditions or rows pass
' through SqlQuote before entering SQL text.
Imports System.Text
Imports LornefenCommon
Imports LornefenCtlLib
Imports GrapeCity.Win.Editors

Module StockDataAccess

    Public Structure Joken
        Public SoukoCd As String
        Public HinCd As String
        Public OnlyDataAri As Boolean

        ''' <summary>
        ''' An empty string in SoukoCd or HinCd means no filter to ReadZaikoData.
        ''' </summary>
        Public Sub Initialize()
            SoukoCd = ""
            HinCd = ""
            OnlyDataAri = False
        End Sub

    End Structure

    'SQL文字列リテラル用に単一引用符をエスケープする
    Private Function SqlQuote(ByVal PI_Value As String) As String
        ' Doubles each quote so the value stays inside its literal, e.g. A'B becomes A''B.
        Return Replace(PI_Value, "'", "''")
    End Function

    ''' <summary>
    ''' Fills PO_ds with the search result and returns 0. It returns 15 when no row matches, leaving
    ''' PO_ErrMsg empty, and returns -255 with a message on failure.
    ''' </summary>
    Public Function ReadZaikoData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        Dim wstrSQL As New StringBuilder
        Dim wintRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            wstrSQL.Length = 0
            wstrSQL.AppendLine("SELECT ")
            wstrSQL.AppendLine(" IsNull(M50.SOUKO_CD, '') AS SOUKO_CD, ")
            wstrSQL.AppendLine(" IsNull(M50.SOUKO_NM, '') AS SOUKO_NM, ")
            wstrSQL.AppendLine(" M52.HIN_CD, ")
            wstrSQL.AppendLine(" M52.HIN_NM, ")
            wstrSQL.AppendLine(" IsNull(M51.HIN_BNR_NM, '') AS HIN_BNR_NM, ")
            wstrSQL.AppendLine(" IsNull(R31.SUR, 0) AS SUR, ")
            wstrSQL.AppendLine(" IsNull(R31.ZEIOFF, 0) AS ZEIOFF ")
            wstrSQL.AppendLine("FROM ")
            wstrSQL.AppendLine(" M52_HIN AS M52 ")
            ' Only product classification kind '1' matched on HIN_BNR_CD1 supplies the
            ' classification name, and IsNull turns a missing match into an empty string.
            wstrSQL.AppendLine(" LEFT JOIN M51_HIN_BNR AS M51 ON ")
            wstrSQL.AppendLine(" M51.HIN_BNR_KBN = '1' AND ")
            wstrSQL.AppendLine(" M51.HIN_BNR_CD = M52.HIN_BNR_CD1 AND ")
            wstrSQL.AppendLine(" M51.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' This join has no condition on the product, so each product is paired with every
            ' warehouse of the company. For example, 3 products and 2 warehouses give 6 rows.
            wstrSQL.AppendLine(" LEFT JOIN M50_SOUKO AS M50 ON ")
            wstrSQL.AppendLine(" M50.KAISYA_CD = '" & gstrKaiCd & "' ")
            ' Only the opening record (empty DEN_BNR_CD, DATA_NO 0) is joined. Pairs without one
            ' get SUR and ZEIOFF of 0 through IsNull.
            wstrSQL.AppendLine(" LEFT JOIN R31_SOUKO_HIN AS R31 ON ")
            wstrSQL.AppendLine(" R31.DEN_BNR_CD = '' AND ")
            wstrSQL.AppendLine(" R31.DATA_NO = 0 AND ")
            wstrSQL.AppendLine(" R31.HIN_CD = M52.HIN_CD AND ")
            wstrSQL.AppendLine(" R31.SOUKO_CD = M50.SOUKO_CD AND ")
            wstrSQL.AppendLine(" R31.KAISYA_CD = '" & gstrKaiCd & "' ")
            wstrSQL.AppendLine("WHERE ")
            ' Each condition ends in AND and the company condition closes the chain, so the
            ' optional filters below can be inserted between them without leaving a dangling AND.
            wstrSQL.AppendLine(" M52.ZAIKO_YOUHI = " & FK01_M52_ZAIKO_YOUHI_FL._1 & " AND ")
            wstrSQL.AppendLine(" M52.SET_OYAKO_FL <> " & FK01_M52_SET_OYAKO_FL._1 & " AND ")
            If m_Joken.SoukoCd <> "" Then
                wstrSQL.AppendLine(" M50.SOUKO_CD = '" & SqlQuote(m_Joken.SoukoCd) & "' AND ")
                ' A condition on R31 in the WHERE clause drops pairs where the left join found no
                ' record, since a comparison with NULL is not true. Only warehouse/product pairs
                ' that already have an opening record remain. It applies only when a warehouse
                ' code is given.
                If m_Joken.OnlyDataAri Then
                    wstrSQL.AppendLine(" R31.SOUKO_CD = '" & SqlQuote(m_Joken.SoukoCd) & "' AND ")
                End If
            End If
            If m_Joken.HinCd <> "" Then
                wstrSQL.AppendLine(" M52.HIN_CD = '" & SqlQuote(m_Joken.HinCd) & "' AND ")
            End If
            wstrSQL.AppendLine(" M52.KAISYA_CD = '" & gstrKaiCd & "' ")
            wstrSQL.AppendLine(" ORDER BY M52.HIN_CD ASC")
            If gcnnMain.ExecuteAdapter(wstrSQL.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "在庫登録データの読み込みに失敗しました"
                Exit Try
            End If
            ' The row count is taken from the last table in the DataSet.
            If PO_ds.Tables(PO_ds.Tables.Count - 1).Rows.Count = 0 Then
                wintRtn = 15
                Exit Try
            End If

            wintRtn = 0
        Catch ex As System.Exception
            Dim trace As New System.Diagnostics.StackTrace()
            Dim sfTmp As System.Diagnostics.StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sfTmp.GetMethod().ReflectedType.ToString & vbCrLf & sfTmp.GetMethod().Name
        End Try
        Return wintRtn
    End Function

    ''' <summary>
    ''' Takes each row of PI_dtNew, deletes its existing opening record, then inserts a new one when
    ''' the quantity is non-zero. All rows share one transaction, so a failure on any row rolls back
    ''' the rows already written and returns -255.
    ''' </summary>
    Public Function Write_R31_SOUKO_HIN(ByRef PI_dtNew As DataTable, _
                                        ByRef PO_ErrMsg As String) As Integer

        Dim wlngUpdCnt As Integer
        Dim wstrSQL As New StringBuilder
        Dim wdrNewRow As DataRow
        Dim wlngCnt As Integer
        Dim wstrUpdHinCd As String
        Dim werrRtn As Com01Def.Com01Err
        Dim wbolTran As Boolean = False
        Dim wintRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            'トランザクションを開始する
            werrRtn = gcnnMain.BeginTrans()
            If werrRtn <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            wbolTran = True

            '新規行に対して以下の処理を行う( (A)(B) )--------
            For wlngCnt = 0 To PI_dtNew.Rows.Count - 1

                wdrNewRow = PI_dtNew.Rows(wlngCnt)
                ' The trimmed product code is used in both statements and in the error texts.
                wstrUpdHinCd = CType(wdrNewRow.Item("HIN_CD"), String).Trim

                '(A)既存在庫登録ﾃﾞｰﾀの削除（１行削除）  
                wstrSQL.Length = 0
                wstrSQL.AppendLine("DELETE FROM R31_SOUKO_HIN ")
                wstrSQL.AppendLine("WHERE ")
                ' These key values identify the opening record, matching the empty/zero keys the
                ' insert below writes.
                wstrSQL.AppendLine("DEN_BNR_CD ='' AND DENKU_CD ='' AND DATA_NO =0 AND ")
                wstrSQL.AppendLine(" HIN_CD = '" & SqlQuote(wstrUpdHinCd) & "' AND ")
                wstrSQL.AppendLine(" SOUKO_CD = '" & SqlQuote(CType(wdrNewRow.Item("SOUKO_CD"), String)) & "' AND ")
                wstrSQL.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")
                werrRtn = gcnnMain.RunSql(wstrSQL.ToString, wlngUpdCnt)
                ' A negative result is a failure. LockErr gets its own text so the user knows the
                ' record is busy, and either way the loop stops and the Finally block rolls back.
                If werrRtn < 0 Then
                    If werrRtn = Com01Def.Com01Err.LockErr Then
                        PO_ErrMsg = "他端末または自端末で処理中のため、既存在庫登録ﾃﾞｰﾀの削除に失敗しました。"
                        PO_ErrMsg = PO_ErrMsg & "（倉庫商品累計　倉庫コード[" & m_Joken.SoukoCd & "]　"
                        PO_ErrMsg = PO_ErrMsg & "商品コード[" & wstrUpdHinCd & "]）"
                    Else
                        PO_ErrMsg = "既存在庫登録ﾃﾞｰﾀの削除に失敗しました。"
                        PO_ErrMsg = PO_ErrMsg & "（倉庫商品累計　倉庫コード[" & m_Joken.SoukoCd & "]　"
                        PO_ErrMsg = PO_ErrMsg & "商品コード[" & wstrUpdHinCd & "]）"
                    End If
                    Exit Try
                End If

                '数量が０以外の場合は在庫登録ﾃﾞｰﾀの追加を行う
                If CType(wdrNewRow.Item("SUR"), Decimal) <> 0 Then
                    '(B)在庫登録ﾃﾞｰﾀの追加
                    wstrSQL.Length = 0
                    wstrSQL.AppendLine("INSERT INTO R31_SOUKO_HIN (")
                    wstrSQL.AppendLine(" KAISYA_CD, ")
                    wstrSQL.AppendLine(" SOUKO_CD, ")
                    wstrSQL.AppendLine(" HIN_CD, ")
                    wstrSQL.AppendLine(" DEN_YMD, ")
                    wstrSQL.AppendLine(" INOUT_YMD, ")
                    wstrSQL.AppendLine(" DEN_BNR_CD, ")
                    wstrSQL.AppendLine(" DATA_NO, ")
                    wstrSQL.AppendLine(" DENKU_CD, ")
                    wstrSQL.AppendLine(" HIN_SYU_CD, ")
                    wstrSQL.AppendLine(" SUR, ")
                    wstrSQL.AppendLine(" ZEIOFF, ")
                    wstrSQL.AppendLine(" TRK_YMD, ")
                    wstrSQL.AppendLine(" MNT_YMD, ")
                    wstrSQL.AppendLine(" INPMAN, ")
                    wstrSQL.AppendLine(" CNTER ")
                    wstrSQL.AppendLine(") VALUES (")
                    wstrSQL.AppendLine(" '" & gstrKaiCd & "', ")
                    wstrSQL.AppendLine(" '" & SqlQuote(CType(wdrNewRow.Item("SOUKO_CD"), String).Trim) & "', ")
                    wstrSQL.AppendLine(" '" & SqlQuote(wstrUpdHinCd) & "', ")
                    ' Both date columns get gunyZAIKO_KAISI_YMD, and ZEIOFF is written as the
                    ' literal 0 whatever the row holds.
                    wstrSQL.AppendLine(" '" & gunyZAIKO_KAISI_YMD & "', ")
                    wstrSQL.AppendLine(" '" & gunyZAIKO_KAISI_YMD & "', ")
                    wstrSQL.AppendLine(" '', ")
                    wstrSQL.AppendLine(" 0, ")
                    wstrSQL.AppendLine(" '', ")
                    wstrSQL.AppendLine(" '', ")
                    wstrSQL.AppendLine(" " & CType(wdrNewRow.Item("SUR"), Decimal) & ", ")
                    wstrSQL.AppendLine(" " & 0 & ", ")
                    ' Registration and maintenance times come from gcnnMain.GetSvrTime(False)
                    ' rather than the local clock.
                    wstrSQL.AppendLine(" '" & gcnnMain.GetSvrTime(False) & "' , ")
                    wstrSQL.AppendLine(" '" & gcnnMain.GetSvrTime(False) & "' , ")
                    wstrSQL.AppendLine(" '" & gstrInpMan & "' , ")
                    wstrSQL.AppendLine(" 0 ")
                    wstrSQL.AppendLine(")")
                    werrRtn = gcnnMain.RunSql(wstrSQL.ToString, 0)
                    If werrRtn < 0 Then
                        ' PrKeyErr means a record with the same key was inserted between this
                        ' row's delete and insert.
                        If werrRtn = Com01Def.Com01Err.PrKeyErr Then
                            PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつﾃﾞｰﾀが登録されたため登録できませんでした。"
                            PO_ErrMsg = PO_ErrMsg & "（倉庫商品累計　倉庫コード[" & m_Joken.SoukoCd & "]　"
                            PO_ErrMsg = PO_ErrMsg & "商品コード[" & wstrUpdHinCd & "]）"
                            Exit Try
                        ElseIf werrRtn = Com01Def.Com01Err.LockErr Then
                            PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                            PO_ErrMsg = PO_ErrMsg & "（倉庫商品累計　倉庫コード[" & m_Joken.SoukoCd & "]　"
                            PO_ErrMsg = PO_ErrMsg & "商品コード[" & wstrUpdHinCd & "]）"
                            Exit Try
                        Else
                            PO_ErrMsg = "在庫登録ﾃﾞｰﾀの追加に失敗しました。"
                            PO_ErrMsg = PO_ErrMsg & "（倉庫商品累計　倉庫コード[" & m_Joken.SoukoCd & "]　"
                            PO_ErrMsg = PO_ErrMsg & "商品コード[" & wstrUpdHinCd & "]）"
                            Exit Try
                        End If
                    End If
                End If
            Next

            'トランザクションを終了する
            gcnnMain.Commit()
            ' Clearing wbolTran after the commit keeps the Finally block from rolling back
            ' committed work.
            wbolTran = False
            wintRtn = 0
            Exit Try
        Catch ex As System.Exception
            Dim trace As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        Finally
            'TRAN中の場合
            If wintRtn <> 0 And wbolTran Then
                gcnnMain.RollBack()
                wbolTran = False
            End If
        End Try
        Return wintRtn
    End Function

    ''' <summary>
    ''' Fills table M52_HIN with stock-managed products and their flags. An empty result still
    ''' returns 0.
    ''' </summary>
    Public Function Read_M52_HIN(ByRef PO_ds As DataSet, _
                                 ByRef PO_ErrMsg As String) As Integer

        Dim wstrSQL As New StringBuilder
        Dim wintRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            wstrSQL.Length = 0
            wstrSQL.AppendLine("SELECT ")
            wstrSQL.AppendLine(" M52.HIN_CD, ")
            wstrSQL.AppendLine(" M52.ZAIKO_YOUHI, ")
            wstrSQL.AppendLine(" M52.SET_OYAKO_FL ")
            wstrSQL.AppendLine("FROM ")
            wstrSQL.AppendLine(" M52_HIN AS M52 ")
            wstrSQL.AppendLine("WHERE ")
            wstrSQL.AppendLine(" M52.ZAIKO_YOUHI = " & FK01_M52_ZAIKO_YOUHI_FL._1 & " AND ")
            wstrSQL.AppendLine(" M52.KAISYA_CD = '" & gstrKaiCd & "' ")
            If gcnnMain.ExecuteAdapter(wstrSQL.ToString, PO_ds, "M52_HIN") < 0 Then
                PO_ErrMsg = "商品マスタの読み込みに失敗しました"
                Exit Try
            End If

            wintRtn = 0
        Catch ex As System.Exception
            Dim trace As New System.Diagnostics.StackTrace()
            Dim sfTmp As System.Diagnostics.StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sfTmp.GetMethod().ReflectedType.ToString & vbCrLf & sfTmp.GetMethod().Name
        End Try
        Return wintRtn
    End Function

    ''' <summary>
    ''' Fills PO_ds with the company's warehouse codes under the table name M52_HIN, with the same
    ''' failure text as Read_M52_HIN. An empty result returns 0.
    ''' </summary>
    Public Function Read_M50_SOUKO(ByRef PO_ds As DataSet, _
                                 ByRef PO_ErrMsg As String) As Integer

        Dim wstrSQL As New StringBuilder
        Dim wintRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            wstrSQL.Length = 0
            wstrSQL.AppendLine("SELECT ")
            wstrSQL.AppendLine(" M50.SOUKO_CD ")
            wstrSQL.AppendLine("FROM ")
            wstrSQL.AppendLine(" M50_SOUKO AS M50 ")
            wstrSQL.AppendLine("WHERE ")
            wstrSQL.AppendLine(" M50.KAISYA_CD = '" & gstrKaiCd & "' ")
            If gcnnMain.ExecuteAdapter(wstrSQL.ToString, PO_ds, "M52_HIN") < 0 Then
                PO_ErrMsg = "商品マスタの読み込みに失敗しました"
                Exit Try
            End If

            wintRtn = 0
        Catch ex As System.Exception
            Dim trace As New System.Diagnostics.StackTrace()
            Dim sfTmp As System.Diagnostics.StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sfTmp.GetMethod().ReflectedType.ToString & vbCrLf & sfTmp.GetMethod().Name
        End Try
        Return wintRtn
    End Function

End Module
