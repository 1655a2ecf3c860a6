' Looks up product and remark master data, either by running SQL directly or by preparing SQL and
' showing the shared search dialog FRM_FK02_001. The product queries join product classification,
' product type, customer and supplier names. They also add print names for one customer or one
' supplier, chosen by the module fields gusrFK02_HinOutTokskCd and gusrFK02_HinOutSirskCd, which
' must be set before the call. Dialog searches pass state through module fields: the mode, the SQL
' text in gstrFK02_Sql, the selection flag gblnFK02_Select and the result records, all reset
' before ShowDialog. Results come back as status codes: 0 for success, 100 for cancel, 15 for an
' Inv database result and -255 for an error.
Imports System.Text
Imports MiteRio.FK01
Imports MiteRio.ComFunc

Partial Public Module FK02

    ''' <summary>
    ''' Result record for the remark lookup. FK02_Search_Tekiyou initializes it at the start of
    ''' every call, so after a failure or a cancel it holds initialized values, not the previous
    ''' result.
    ''' </summary>
    Public gusrFK02_Tekiyou As gtypTekiyou_Rec
    ''' <summary>
    ''' Supplier code whose M10 print names are joined into product queries. It is used only while
    ''' gusrFK02_HinOutTokskCd is empty, because the customer code is checked first.
    ''' FK02_SearchMulti_Hin clears it in its Finally block.
    ''' </summary>
    Public gusrFK02_HinOutSirskCd As String

    ''' <summary>
    ''' 構成品子検索
    ''' </summary>
    ''' <returns>0=正常, -255=異常</returns>
    Public Function FK02_Search_KouseiHin( _
                        ByVal PI_HinCd As String, _
                        ByRef PO_Struct As gtypHin_Rec, _
                        ByRef PO_ErrMsg As String _
                        ) As Integer

        ' Stays -255 unless the code reaches the end of the Try. Every GoTo Err_Exit and every
        ' caught exception therefore returns -255, with PO_ErrMsg set.
        Dim rtn As Integer = -255

        Dim sbSQL As String
        Dim dsGet As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            ' In VB, Nothing compares equal to "", so a null parent code is also rejected before
            ' any SQL is built.
            If PI_HinCd = "" Then
                PO_ErrMsg = "セット品親の商品コードが指定されていません"
                GoTo Err_Exit
            End If

            sbSQL = "SELECT "
            sbSQL = sbSQL & " KHB.*, "
            sbSQL = sbSQL & " HN.*,"
            ' Each child row gets the literal SetHin value as M59_KOUSEIHIN_FL, whatever the
            ' child's own header says. MakeSQL_SearchHin, by contrast, reads this flag from M59.
            sbSQL = sbSQL & " " & CInt(genmKouseiHinFl.SetHin) & " AS M59_KOUSEIHIN_FL,"
            sbSQL = sbSQL & " ISNULL(HNB1.HIN_BNR_NM, '') AS HIN_BNR_NM1,"
            sbSQL = sbSQL & " ISNULL(HNB2.HIN_BNR_NM, '') AS HIN_BNR_NM2,"
            sbSQL = sbSQL & " ISNULL(HNB3.HIN_BNR_NM, '') AS HIN_BNR_NM3,"
            sbSQL = sbSQL & " ISNULL(HNS.HIN_SYU_RM, '') AS HIN_SYU_RM,"
            sbSQL = sbSQL & " ISNULL(HNS.HIN_SYU_BNR, " & FKDef.genmHinSyuBnr.Hanbai & ") AS HIN_SYU_BNR,"
            ' The customer print name takes precedence over the supplier one. All four name
            ' columns are produced in every branch, so SetHinRec always sees the same column set.
            If gusrFK02_HinOutTokskCd <> "" Then
                sbSQL = sbSQL & " ISNULL(M09.HIN_NM, '') AS M09_HIN_NM,"
                sbSQL = sbSQL & " ISNULL(M09.HIN_NM2, '') AS M09_HIN_NM2,"
                sbSQL = sbSQL & " '' AS M10_HIN_NM,"
                sbSQL = sbSQL & " '' AS M10_HIN_NM2,"
            ElseIf gusrFK02_HinOutSirskCd <> "" Then
                sbSQL = sbSQL & " '' AS M09_HIN_NM,"
                sbSQL = sbSQL & " '' AS M09_HIN_NM2,"
                sbSQL = sbSQL & " ISNULL(M10.HIN_NM, '') AS M10_HIN_NM,"
                sbSQL = sbSQL & " ISNULL(M10.HIN_NM2, '') AS M10_HIN_NM2,"
            Else
                sbSQL = sbSQL & " '' AS M09_HIN_NM,"
                sbSQL = sbSQL & " '' AS M09_HIN_NM2,"
                sbSQL = sbSQL & " '' AS M10_HIN_NM,"
                sbSQL = sbSQL & " '' AS M10_HIN_NM2,"
            End If
            sbSQL = sbSQL & " ISNULL(TK.TOKSK_RM, ' ') AS TOKSK_RM,"
            sbSQL = sbSQL & " ISNULL(SR.SIRSK_RM, ' ') AS SIRSK_RM "
            sbSQL = sbSQL & "FROM"
            ' The child table is the driving table. The INNER JOIN drops any child line whose
            ' product row is missing for the same company.
            sbSQL = sbSQL & " M60_KOUSEI_HIN_B AS KHB "
            sbSQL = sbSQL & " INNER JOIN M52_HIN AS HN ON "
            sbSQL = sbSQL & " HN.HIN_CD = KHB.HIN_CD AND"
            sbSQL = sbSQL & " HN.KAISYA_CD = KHB.KAISYA_CD "
            ' The classification levels form a hierarchy. Level 2 is matched on codes 1 and 2, and
            ' level 3 on codes 1 to 3. The LEFT JOINs turn a missing name into '' without losing
            ' the row.
            sbSQL = sbSQL & " LEFT JOIN M51_HIN_BNR AS HNB1 ON "
            sbSQL = sbSQL & " HNB1.HIN_BNR_KBN = '1' AND"
            sbSQL = sbSQL & " HN.KAISYA_CD = HNB1.KAISYA_CD AND"
            sbSQL = sbSQL & " HN.HIN_BNR_CD1 = HNB1.HIN_BNR_CD "
            sbSQL = sbSQL & " LEFT JOIN M51_HIN_BNR AS HNB2 ON "
            sbSQL = sbSQL & " HNB2.HIN_BNR_KBN = '2' AND"
            sbSQL = sbSQL & " HN.KAISYA_CD = HNB2.KAISYA_CD AND"
            sbSQL = sbSQL & " HN.HIN_BNR_CD1 = HNB2.HIN_BNR_CD1 AND "
            sbSQL = sbSQL & " HN.HIN_BNR_CD2 = HNB2.HIN_BNR_CD "
            sbSQL = sbSQL & " LEFT JOIN M51_HIN_BNR AS HNB3 ON "
            sbSQL = sbSQL & " HNB3.HIN_BNR_KBN = '3' AND"
            sbSQL = sbSQL & " HN.KAISYA_CD = HNB3.KAISYA_CD AND"
            sbSQL = sbSQL & " HN.HIN_BNR_CD1 = HNB3.HIN_BNR_CD1 AND "
            sbSQL = sbSQL & " HN.HIN_BNR_CD2 = HNB3.HIN_BNR_CD2 AND "
            sbSQL = sbSQL & " HN.HIN_BNR_CD3 = HNB3.HIN_BNR_CD "
            sbSQL = sbSQL & " LEFT JOIN M62_HIN_SYU AS HNS ON "
            sbSQL = sbSQL & " HN.KAISYA_CD = HNS.KAISYA_CD AND"
            sbSQL = sbSQL & " HN.HIN_SYU_CD = HNS.HIN_SYU_CD "
            sbSQL = sbSQL & " LEFT JOIN M32_TOKSK AS TK ON "
            sbSQL = sbSQL & " TK.KAISYA_CD = HN.KAISYA_CD AND"
            sbSQL = sbSQL & " TK.TOKSK_CD = HN.TOKSK_CD "
            sbSQL = sbSQL & " LEFT JOIN M42_SIRSK AS SR ON "
            sbSQL = sbSQL & " SR.KAISYA_CD = HN.KAISYA_CD AND"
            sbSQL = sbSQL & " SR.SIRSK_CD = HN.SIRSK_CD "
            ' This join has to follow the same branch as the column list. The select list refers
            ' to M09 or M10 only when the matching join is added here.
            If gusrFK02_HinOutTokskCd <> "" Then
                sbSQL = sbSQL & " LEFT JOIN M09_TOKSK_HIN_INSATU AS M09 ON "
                sbSQL = sbSQL & " M09.TOKSK_CD = '" & Replace(gusrFK02_HinOutTokskCd, "'", "''") & "' AND "
                sbSQL = sbSQL & " M09.HIN_CD = HN.HIN_CD AND "
                sbSQL = sbSQL & " M09.KAISYA_CD = HN.KAISYA_CD "
            ElseIf gusrFK02_HinOutSirskCd <> "" Then
                sbSQL = sbSQL & " LEFT JOIN M10_SIRSK_HIN_INSATU AS M10 ON "
                sbSQL = sbSQL & " M10.SIRSK_CD = '" & Replace(gusrFK02_HinOutSirskCd, "'", "''") & "' AND "
                sbSQL = sbSQL & " M10.HIN_CD = HN.HIN_CD AND "
                sbSQL = sbSQL & " M10.KAISYA_CD = HN.KAISYA_CD "
            End If
            sbSQL = sbSQL & "WHERE "
            ' Single quotes are doubled so the codes stay inside the literals. Only child lines of
            ' this parent in the current company gstrKaiCd are read.
            sbSQL = sbSQL & " KHB.KANSEIHIN_CD = '" & Replace(PI_HinCd, "'", "''") & "' AND "
            sbSQL = sbSQL & " KHB.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            ' Sorting by LINE_NO makes the order of KousehinLst follow the child line numbers.
            sbSQL = sbSQL & "ORDER BY KHB.KANSEIHIN_CD ASC, KHB.LINE_NO ASC "

            dsGet = New DataSet

            '商品マスタのレコードを取得（Function）
            If FK01.gcnnMain.ExecuteAdapter(sbSQL, dsGet, "") < 0 Then
                ' Any negative result from ExecuteAdapter counts as a failure here. Unlike the
                ' other lookups, this one does not handle Inv separately.
                PO_ErrMsg = "セット品子の商品情報の読み込みに失敗しました。"
                GoTo Err_Exit
            End If

            ' The rows are read from the last table in the DataSet.
            With dsGet.Tables(dsGet.Tables.Count - 1)

                If .Rows.Count <> 0 Then

                    Dim typHin As New gtypHin_Rec

                    For i As Integer = 0 To .Rows.Count - 1
                        SetHinRec(.Rows(i), typHin)
                        ' Rows are appended to whatever KousehinLst already holds; nothing clears
                        ' it first. If the list is Nothing, the exception is caught and the call
                        ' returns -255.
                        PO_Struct.KousehinLst.Add(typHin)
                    Next

                End If

            End With

            ' Zero matching children still count as success and return 0.
            rtn = 0

        Catch ex As Exception
            ' The message combines the exception text with the type and name of the method taken
            ' from the current stack frame. rtn stays -255.
            Dim currentMethod As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf & vbCrLf &
                        currentMethod.GetMethod().ReflectedType.ToString() &
                        vbCrLf & currentMethod.GetMethod().Name
        End Try

Err_Exit:
        FK02_Search_KouseiHin = rtn

    End Function

    ''' <summary>
    ''' 期間単価検索
    ''' </summary>
    ''' <returns>0=正常, -255=異常</returns>
    Public Function FK02_Search_KikanTnk( _
                        ByVal PI_HinCd As String, _
                        ByRef PO_ds As DataSet, _
                        ByRef PO_ErrMsg As String _
                        ) As Integer

        ' Returns 0 on success, 15 when the database reports Inv (with no message), and -255
        ' otherwise.
        Dim rtn As Integer = -255

        Dim sbSQL As String
        Dim sqlErr As Com01Def.Com01Err
        Dim nCount As Integer

        Try
            PO_ErrMsg = ""

            sbSQL = "SELECT * FROM "
            sbSQL = sbSQL & " M61_KIKAN_TNK AS M "
            sbSQL = sbSQL & "WHERE "
            ' Fetches both the rows with an empty HIN_CD, which apply to every product, and the
            ' rows for this product.
            sbSQL = sbSQL & " (HIN_CD = '' OR HIN_CD = '" & Replace(PI_HinCd, "'", "''") & "') AND "
            sbSQL = sbSQL & " KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            ' Ascending HIN_CD puts the empty-code rows first. Any product-specific rows therefore
            ' end up last, which the check below depends on.
            sbSQL = sbSQL & "ORDER BY HIN_CD ASC, LINE_NO ASC "

            PO_ds = New DataSet

            '商品別期間単価マスタのレコードを取得（Function）
            sqlErr = FK01.gcnnMain.ExecuteAdapter(sbSQL, PO_ds, "")
            If sqlErr <> Com01Def.Com01Err.Ok Then
                If sqlErr = Com01Def.Com01Err.Inv Then
                    ' Inv is reported only through the code 15; PO_ErrMsg stays empty.
                    rtn = 15
                Else
                    PO_ErrMsg = "商品別期間単価マスタの読み込みに失敗しました。"
                End If
                GoTo Err_Exit
            End If

            With PO_ds.Tables(PO_ds.Tables.Count - 1)

                ' If the last row has a product code, specific prices exist and the generic rows
                ' are removed. For example, rows '', '', 'A1' become just 'A1'. If every row is
                ' generic, they are all kept as the fallback.
                If .Rows.Count <> 0 AndAlso CStr(.Rows(.Rows.Count - 1).Item("HIN_CD")).Trim() <> "" Then
                    ' The loop walks backward because RemoveAt shifts later rows down, and a
                    ' forward loop would skip rows.
                    For nCount = .Rows.Count - 1 To 0 Step -1
                        If CStr(.Rows(nCount).Item("HIN_CD")).Trim() = "" Then
                            .Rows.RemoveAt(nCount)
                        End If
                    Next
                End If

            End With

            rtn = 0

        Catch ex As Exception
            Dim currentMethod As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf & vbCrLf &
                        currentMethod.GetMethod().ReflectedType.ToString() &
                        vbCrLf & currentMethod.GetMethod().Name
        End Try

' On failure PO_ds may already hold a new DataSet, possibly partly filled.
Err_Exit:
        FK02_Search_KikanTnk = rtn

    End Function

    ''' <summary>
    ''' 商品検索(複数選択可)共通モジュール
    ''' </summary>
    ''' <returns>0=複数選択、100=キャンセル、-255=エラー</returns>
    Public Function FK02_SearchMulti_Hin( _
                    Optional ByVal PI_SiyoKbnCond As FK02Siyokbn = FK02Siyokbn.SiyoAll _
                    , Optional ByVal PI_TokskCd As String = "" _
                    , Optional ByVal PI_SirskCd As String = "" _
                    , Optional ByVal PI_JigyouCd As String = "" _
                    , Optional ByVal PI_ZaikoYou As Integer = 0 _
                    , Optional ByVal PI_KouseihinFL As Integer = -1 _
                    , Optional PI_SyokeihiCheckOn As Integer = 0 _
                    , Optional PI_SyokeihiLockOn As Integer = 0 _
                  ) As Integer

        ' Returns 0 if the dialog ended with a selection, 100 if it was closed without one, and
        ' -255 if an exception occurred.
        Dim rtn As Integer = -255
        Dim sbSQL As New StringBuilder
        Dim dsGet As DataSet = Nothing
        Dim frmSearch As FRM_FK02_001 = Nothing
        Dim ErrMsg As String = ""

        Try
            ' Trimming makes whitespace-only codes count as empty, so they set no customer or
            ' supplier parameter.
            PI_TokskCd = Trim(PI_TokskCd)
            PI_SirskCd = Trim(PI_SirskCd)
            PI_JigyouCd = Trim(PI_JigyouCd)
            ' The top-code field is trimmed here and always cleared in Finally, so it applies to
            ' this one search only.
            gusrFK02_HinCdTop = Trim(gusrFK02_HinCdTop)


            '共通戻り値の初期化
            gusrFK02_Hin.Initialize()

            'SQL生成
            MakeSQL_SearchHin(True, "", True, PI_SiyoKbnCond, PI_ZaikoYou, PI_KouseihinFL, sbSQL)

            'モードセット
            genmFK02_Mode = FK02Mode.Hin_Multi

            '共通出力項目の初期化
            gblnFK02_Select = False
            ' With isMulti True, the stored text starts at the column list without SELECT and ends
            ' with the company condition. The print-name fields read by MakeSQL_SearchHin must be
            ' set before this function is called.
            gstrFK02_Sql = sbSQL.ToString()

            'パラメータセット
            If PI_TokskCd <> "" Then
                ' Only one of the two codes is passed on, and the customer code wins if both are
                ' given.
                gusrFK02_Hin.TOKSK_CD = PI_TokskCd
            ElseIf PI_SirskCd <> "" Then
                gusrFK02_Hin.SIRSK_CD = PI_SirskCd
            End If
            gusrFK02_Hin.JIGYOU_CD = PI_JigyouCd
            gusrFK02_Hin.ZAIKO_YOUHI = PI_ZaikoYou
            ' The default of -1 means no constituent-product filter; the same value was already
            ' used to build the SQL.
            gusrFK02_Hin.M59_KOUSEIHIN_FL = PI_KouseihinFL
            gusrFK02_Hin.SYOKEIHI_FL_CheckOn = PI_SyokeihiCheckOn
            gusrFK02_Hin.SYOKEIHI_FL_LockOn = PI_SyokeihiLockOn

            '画面表示
            frmSearch = New FRM_FK02_001
            ' ShowDialog blocks until the form closes. gblnFK02_Select was reset to False
            ' beforehand, so only a selection made during this dialog counts.
            frmSearch.ShowDialog()
            frmSearch.Dispose()
            ' Setting the variable to Nothing keeps the Finally block from disposing the form a
            ' second time.
            frmSearch = Nothing

            If gblnFK02_Select = True Then
                rtn = 0
            Else
                rtn = 100
            End If

        Catch ex As Exception
            ' The error is not returned to the caller; Finally shows it in a MessageBox, and rtn
            ' stays -255.
            Dim currentMethod As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message + vbCrLf & vbCrLf &
                        currentMethod.GetMethod().ReflectedType.ToString() &
                        vbCrLf & currentMethod.GetMethod().Name
        Finally
            '初期化
            gusrFK02_HinCdTop = ""

            ' Both print-name sources are cleared after every search, so callers must set them
            ' again before the next call.
            gusrFK02_HinOutTokskCd = ""
            gusrFK02_HinOutSirskCd = ""

            ' Each disposal has its own Try so that one failure cannot stop the rest of the
            ' cleanup or the message.
            Try
                If Not frmSearch Is Nothing Then
                    frmSearch.Dispose()
                End If
            Catch ex As Exception
            End Try

            Try
                If Not dsGet Is Nothing Then
                    dsGet.Dispose()
                End If
            Catch ex As Exception
            End Try

            ' The message is shown only after cleanup, so the form is already gone when the box
            ' appears.
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        FK02_SearchMulti_Hin = rtn

    End Function


    ''' <summary>
    ''' 商品検索SQL生成
    ''' </summary>
    ''' <param name="PI_isMulti">マルチフラグ</param>
    ''' <param name="PI_HinCd">商品コード</param>
    ''' <param name="PI_ShowDisp">検索画面表示？</param>
    ''' <param name="PI_SiyoKbnCond">使用区分条件</param>
    ''' <param name="PI_ZaikoYou">在庫要否</param>
    ''' <param name="PI_KouseihinFL">構成品ｆ</param>
    ''' <param name="PO_sbSql">文字列オブジェクト</param>
    Private Sub MakeSQL_SearchHin( _
                    ByVal PI_isMulti As Boolean _
                    , ByVal PI_HinCd As String _
                    , ByVal PI_ShowDisp As Boolean _
                    , ByVal PI_SiyoKbnCond As FK02Siyokbn _
                    , ByVal PI_ZaikoYou As Integer _
                    , ByVal PI_KouseihinFL As Integer _
                    , ByRef PO_sbSql As StringBuilder _
                  )

        ' Clears the builder, so a reused StringBuilder never carries over earlier SQL.
        PO_sbSql.Length = 0

        ' SELECT is written only for a direct single-product lookup. Multi-select and dialog
        ' callers get the text without SELECT.
        If PI_isMulti = False AndAlso PI_ShowDisp = False Then
            PO_sbSql.AppendLine("SELECT ")
        End If
        PO_sbSql.AppendLine(" HN.HIN_CD, HN.HIN_KM, HN.HIN_NM, HN.HIN_NM2,")
        PO_sbSql.AppendLine(" HN.*,")
        ' Every row has a quantity of 1, while constituent lists get their own quantities
        ' elsewhere.
        PO_sbSql.AppendLine(" 1 AS KOUSEI_SUR, ")
        ' Products with no M59 header row get 0 instead of NULL.
        PO_sbSql.AppendLine(" ISNULL(KO.KOUSEIHIN_FL, 0) AS M59_KOUSEIHIN_FL,")
        PO_sbSql.AppendLine(" ISNULL(HNB1.HIN_BNR_NM, '') AS HIN_BNR_NM1,")
        PO_sbSql.AppendLine(" ISNULL(HNB2.HIN_BNR_NM, '') AS HIN_BNR_NM2,")
        PO_sbSql.AppendLine(" ISNULL(HNB3.HIN_BNR_NM, '') AS HIN_BNR_NM3,")
        PO_sbSql.AppendLine(" ISNULL(HNS.HIN_SYU_RM, '') AS HIN_SYU_RM,")
        PO_sbSql.AppendLine(" ISNULL(HNS.HIN_SYU_BNR, " & FKDef.genmHinSyuBnr.Hanbai & ") AS HIN_SYU_BNR,")
        '商品名の持ち方に応じてSQLを変更
        If gusrFK02_HinOutTokskCd <> "" Then
            PO_sbSql.AppendLine(" ISNULL(M09.HIN_NM, '') AS M09_HIN_NM,")
            PO_sbSql.AppendLine(" ISNULL(M09.HIN_NM2, '') AS M09_HIN_NM2,")
            PO_sbSql.AppendLine(" '' AS M10_HIN_NM,")
            PO_sbSql.AppendLine(" '' AS M10_HIN_NM2,")
        ElseIf gusrFK02_HinOutSirskCd <> "" Then
            PO_sbSql.AppendLine(" '' AS M09_HIN_NM,")
            PO_sbSql.AppendLine(" '' AS M09_HIN_NM2,")
            PO_sbSql.AppendLine(" ISNULL(M10.HIN_NM, '') AS M10_HIN_NM,")
            PO_sbSql.AppendLine(" ISNULL(M10.HIN_NM2, '') AS M10_HIN_NM2,")
        Else
            PO_sbSql.AppendLine(" '' AS M09_HIN_NM,")
            PO_sbSql.AppendLine(" '' AS M09_HIN_NM2,")
            PO_sbSql.AppendLine(" '' AS M10_HIN_NM,")
            PO_sbSql.AppendLine(" '' AS M10_HIN_NM2,")
        End If
        PO_sbSql.AppendLine(" ISNULL(TK.TOKSK_RM, ' ') AS TOKSK_RM,")
        PO_sbSql.AppendLine(" ISNULL(SR.SIRSK_RM, ' ') AS SIRSK_RM ")
        PO_sbSql.AppendLine("FROM")
        PO_sbSql.AppendLine(" M52_HIN AS HN ")
        PO_sbSql.AppendLine(" LEFT JOIN M51_HIN_BNR AS HNB1 ON ")
        PO_sbSql.AppendLine(" HNB1.HIN_BNR_KBN = '1' AND")
        PO_sbSql.AppendLine(" HN.KAISYA_CD = HNB1.KAISYA_CD AND")
        PO_sbSql.AppendLine(" HN.HIN_BNR_CD1 = HNB1.HIN_BNR_CD ")
        PO_sbSql.AppendLine(" LEFT JOIN M51_HIN_BNR AS HNB2 ON ")
        PO_sbSql.AppendLine(" HNB2.HIN_BNR_KBN = '2' AND")
        PO_sbSql.AppendLine(" HN.KAISYA_CD = HNB2.KAISYA_CD AND")
        PO_sbSql.AppendLine(" HN.HIN_BNR_CD1 = HNB2.HIN_BNR_CD1 AND ")
        PO_sbSql.AppendLine(" HN.HIN_BNR_CD2 = HNB2.HIN_BNR_CD ")
        PO_sbSql.AppendLine(" LEFT JOIN M51_HIN_BNR AS HNB3 ON ")
        PO_sbSql.AppendLine(" HNB3.HIN_BNR_KBN = '3' AND")
        PO_sbSql.AppendLine(" HN.KAISYA_CD = HNB3.KAISYA_CD AND")
        PO_sbSql.AppendLine(" HN.HIN_BNR_CD1 = HNB3.HIN_BNR_CD1 AND ")
        PO_sbSql.AppendLine(" HN.HIN_BNR_CD2 = HNB3.HIN_BNR_CD2 AND ")
        PO_sbSql.AppendLine(" HN.HIN_BNR_CD3 = HNB3.HIN_BNR_CD ")
        PO_sbSql.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
        PO_sbSql.AppendLine(" HN.KAISYA_CD = HNS.KAISYA_CD AND")
        PO_sbSql.AppendLine(" HN.HIN_SYU_CD = HNS.HIN_SYU_CD ")
        PO_sbSql.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
        PO_sbSql.AppendLine(" TK.KAISYA_CD = HN.KAISYA_CD AND")
        PO_sbSql.AppendLine(" TK.TOKSK_CD = HN.TOKSK_CD ")
        PO_sbSql.AppendLine(" LEFT JOIN M42_SIRSK AS SR ON ")
        PO_sbSql.AppendLine(" SR.KAISYA_CD = HN.KAISYA_CD AND")
        PO_sbSql.AppendLine(" SR.SIRSK_CD = HN.SIRSK_CD ")
        ' Joins the constituent header where this product is the finished product, so
        ' M59_KOUSEIHIN_FL and the filter below can use it.
        PO_sbSql.AppendLine(" LEFT JOIN M59_KOUSEI_HIN_H AS KO ON ")
        PO_sbSql.AppendLine(" KO.KAISYA_CD = HN.KAISYA_CD AND")
        PO_sbSql.AppendLine(" KO.KANSEIHIN_CD = HN.HIN_CD ")
        If gusrFK02_HinOutTokskCd <> "" Then
            PO_sbSql.AppendLine(" LEFT JOIN M09_TOKSK_HIN_INSATU AS M09 ON ")
            PO_sbSql.AppendLine(" M09.TOKSK_CD = '" & Replace(gusrFK02_HinOutTokskCd, "'", "''") & "' AND ")
            PO_sbSql.AppendLine(" M09.HIN_CD = HN.HIN_CD AND ")
            PO_sbSql.AppendLine(" M09.KAISYA_CD = HN.KAISYA_CD ")
        ElseIf gusrFK02_HinOutSirskCd <> "" Then
            PO_sbSql.AppendLine(" LEFT JOIN M10_SIRSK_HIN_INSATU AS M10 ON ")
            PO_sbSql.AppendLine(" M10.SIRSK_CD = '" & Replace(gusrFK02_HinOutSirskCd, "'", "''") & "' AND ")
            PO_sbSql.AppendLine(" M10.HIN_CD = HN.HIN_CD AND ")
            PO_sbSql.AppendLine(" M10.KAISYA_CD = HN.KAISYA_CD ")
        End If
        ' Each optional condition ends with AND, and the company condition at the end closes the
        ' chain. The WHERE therefore never ends with a dangling AND.
        PO_sbSql.AppendLine("WHERE ")

        ' Filtering on the product code happens only in the direct single-product case; the dialog
        ' and multi-select paths search all products.
        If PI_isMulti = False AndAlso PI_ShowDisp = False Then
            PO_sbSql.AppendLine(" HN.HIN_CD = '" & Replace(PI_HinCd, "'", "''") & "' AND")
        End If

        ' SiyoAll adds no condition on usage.
        If PI_SiyoKbnCond = FK02Siyokbn.SiyoOn Then
            PO_sbSql.AppendLine(" HN.SIYO_KBN = 1 AND")
        ElseIf PI_SiyoKbnCond = FK02Siyokbn.SiyoOff Then
            PO_sbSql.AppendLine(" HN.SIYO_KBN = 0 AND")
        End If

        ' Only the value 1 adds a stock filter; 0 and any other value leave stock unfiltered.
        If PI_ZaikoYou = 1 Then
            PO_sbSql.AppendLine(" HN.ZAIKO_YOUHI = 1 AND")
        End If

        ' A negative value skips this filter, and values outside 0 to 2 add nothing. For example,
        ' 2 appends " KO.KOUSEIHIN_FL = 2 AND", which also drops rows with no header because KO is
        ' NULL for them. 0 instead excludes any product listed as a header.
        If PI_KouseihinFL >= 0 Then
            Select Case CType(PI_KouseihinFL, genmKouseiHinFl)
                Case genmKouseiHinFl.Ippan  '0
                    PO_sbSql.AppendLine(" HN.HIN_CD NOT IN (SELECT KANSEIHIN_CD FROM M59_KOUSEI_HIN_H WHERE KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "') AND")
                Case genmKouseiHinFl.KouseiHin, genmKouseiHinFl.SetHin    '1, 2
                    PO_sbSql.AppendLine(" KO.KOUSEIHIN_FL = " & CStr(PI_KouseihinFL) & " AND")
            End Select
        End If

        ' The closing condition limits rows to the current company and ends the AND chain.
        PO_sbSql.AppendLine(" HN.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

    End Sub

    ''' <summary>
    ''' 摘要検索
    ''' </summary>
    ''' <param name="PI_TekCd">摘要コード</param>
    ''' <param name="PI_ShowDisp">検索画面表示？</param>
    ''' <returns>0=正常, 100=キャンセル, -255=異常</returns>
    Public Function FK02_Search_Tekiyou( _
                        ByVal PI_TekCd As String _
                        , ByVal PI_ShowDisp As Boolean _
                        ) As Integer

        ' Returns 0 on success or selection, 100 on cancel, 15 for Inv, and -255 otherwise.
        Dim rtn As Integer = -255

        Dim sbSQL As String
        Dim dsGet As DataSet = Nothing
        Dim frmSearch As FRM_FK02_001 = Nothing
        Dim sqlErr As Com01Def.Com01Err
        Dim ErrMsg As String = ""

        Try
            PI_TekCd = Trim(PI_TekCd)

            '共通戻り値の初期化
            gusrFK02_Tekiyou.Initialize()

            sbSQL = ""
            ' SELECT and the code filter are added only for a direct lookup. The dialog receives a
            ' fragment covering all of the company's remarks.
            If PI_ShowDisp = False Then
                sbSQL = sbSQL & "SELECT"
            End If
            sbSQL = sbSQL & " TY.TEKI_CD,"
            sbSQL = sbSQL & " TY.TEKI_NM1,"
            sbSQL = sbSQL & " TY.TEKI_NM2 "
            sbSQL = sbSQL & "FROM"
            sbSQL = sbSQL & " M08_TEKIYOU AS TY "
            sbSQL = sbSQL & "WHERE"
            If PI_ShowDisp = False Then
                sbSQL = sbSQL & " TY.TEKI_CD = '" & Replace(PI_TekCd, "'", "''") & "' AND"
            End If
            sbSQL = sbSQL & " TY.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            ' In dialog mode the code argument is ignored; the dialog is shown with the Tekiyou
            ' mode and this SQL.
            If PI_ShowDisp = True Then
                'モードセット
                genmFK02_Mode = FK02Mode.Tekiyou

                '共通出力項目の初期化
                gblnFK02_Select = False
                gstrFK02_Sql = sbSQL

                frmSearch = New FRM_FK02_001
                frmSearch.ShowDialog()
                frmSearch.Dispose()
                frmSearch = Nothing

                ' As in the product search, the selection flag is reset before the dialog and
                ' decides between 0 and 100.
                If gblnFK02_Select = True Then
                    rtn = 0
                Else
                    rtn = 100
                End If
            Else
                dsGet = New DataSet

                sqlErr = FK01.gcnnMain.ExecuteAdapter(sbSQL, dsGet, "")
                If sqlErr <> Com01Def.Com01Err.Ok Then
                    ' Inv is reported only through 15, so no message box is shown for it.
                    If sqlErr = Com01Def.Com01Err.Inv Then
                        rtn = 15
                    Else
                        ErrMsg = "摘要マスタの読み込みに失敗しました。"
                    End If
                    GoTo Err_Exit
                End If

                With gusrFK02_Tekiyou
                    ' Only the first row is read. If the code matches no row, Rows(0) throws, and
                    ' the Catch turns that into a shown message with -255.
                    .TEKI_CD = CStr(dsGet.Tables(0).Rows(0).Item("TEKI_CD")).Trim()
                    .TEKI_NM1 = CStr(dsGet.Tables(0).Rows(0).Item("TEKI_NM1")).Trim()
                    .TEKI_NM2 = CStr(dsGet.Tables(0).Rows(0).Item("TEKI_NM2")).Trim()
                End With

                ' Disposed here and set to Nothing, so the Finally block does not dispose it
                ' again.
                dsGet.Dispose()
                dsGet = Nothing

                rtn = 0
            End If

        Catch ex As Exception
            ' The error text is built here and shown by the Finally block below, not returned to
            ' the caller.
            Dim currentMethod As StackFrame = New StackTrace().GetFrame(0)
            ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        currentMethod.GetMethod().ReflectedType.ToString() &
                        vbCrLf & currentMethod.GetMethod().Name
        Finally
            ' Disposal errors are swallowed so that the cleanup and the message box still run.
            Try
                If Not frmSearch Is Nothing Then
                    frmSearch.Dispose()
                End If
            Catch ex As Exception
            End Try

            Try
                If Not dsGet Is Nothing Then
                    dsGet.Dispose()
                End If
            Catch ex As Exception
            End Try

            ' Covers both database read failures and exceptions. Err_Exit is reached after this
            ' Finally block has run.
            If ErrMsg <> "" Then
                MessageBox.Show(ErrMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

' Every GoTo and the normal path end here, returning rtn.
Err_Exit:
        FK02_Search_Tekiyou = rtn

    End Function

End Module
