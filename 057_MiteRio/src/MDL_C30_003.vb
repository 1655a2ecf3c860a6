''' <summary>
''' Purges old slips of one chosen kind from the database for the current company in two stages.
''' DelDenpyo empties the work table WC30_DEL_DENPYO and calls one Del* method. That method first
''' runs its InsertDelWK_* query, which writes the numbers of slips that pass the cutoff
''' m_DelSetlYmd and the closing or balance checks, tagged with a kind code. It then deletes, from
''' each related table, every row whose number joins to a work row carrying that same code. Each
''' insert's code must match the code its delete loop joins on, and each insert reads tables those
''' deletes empty, so the insert must run first.
''' </summary>
Module MDL_C30_003

#Region "定数、変数"
    Private m_dsDenpyo As DataSet
    ''' <summary>
    ''' Each of these is replaced with a new instance built on FK01.gcnnMain at the start of the
    ''' matching Del* method, so no object state carries over from one run to the next.
    ''' </summary>
    Private m_clsMit As CLS_D01_Mit '見積
    Private m_clsJyu As CLS_D06_Jyu '受注
    Private m_clsUri As CLS_D11_Uri '売上
    Private m_clsHtu As CLS_D21_Htu '発注
    Private m_clsSir As CLS_D31_Sir '仕入
    Private m_clsNsk As CLS_D41_Nsk '入出庫
    Private m_clsNyk As CLS_D71_Nyk '入金
    Private m_clsSha As CLS_D81_Sha '支払
#End Region

    ''' <summary>
    ''' 削除伝票の特定
    ''' </summary>
    ''' <param name="PI_DelDenpyo">対象伝票</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:成功、-255:失敗</returns>
    Function DelDenpyo(ByVal PI_DelDenpyo As String, ByRef PO_ErrMsg As String) As Integer

        ' The result stays -255 unless the last step sets 0; every failure path jumps straight to
        ' the end label with PO_ErrMsg already filled. The other functions in this module follow
        ' the same pattern.
        Dim L_intRtn As Integer = -255
        Dim L_sbSQL As New System.Text.StringBuilder

        Try

            PO_ErrMsg = ""

            ' Sets the shared value Com01Def.C_sqlTimeout to 1800 before the bulk statements; it
            ' is not restored on return, so it stays set for anything that reads it afterwards.
            Com01Def.C_sqlTimeout = 1800

            '削除ワークのクリア
            L_sbSQL.Length = 0
            ' With no WHERE clause, every row of the work table is removed for all companies. Each
            ' run therefore starts from an empty list, and rows left by an earlier run or by
            ' another kind cannot be matched by the deletes.
            L_sbSQL.AppendLine("DELETE FROM WC30_DEL_DENPYO ")
            ' A failure here stops before any kind is processed.
            If FK01.gcnnMain.RunSql(L_sbSQL.ToString, 0) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "削除ワークの更新に失敗しました"
                GoTo DelDenpyo_EndSub
            End If

            ' Matches the exact Japanese kind name. A name with no Case here skips all deletes,
            ' and the method still returns 0 with only the work table cleared.
            Select Case PI_DelDenpyo

                Case "見積"
                    '見積データの削除
                    If DelMitData(PO_ErrMsg) <> 0 Then GoTo DelDenpyo_EndSub

                Case "受注"
                    '受注データの削除
                    If DelJyuData(PO_ErrMsg) <> 0 Then GoTo DelDenpyo_EndSub

                Case "売上"
                    '売上データの削除
                    If DelUriData(PO_ErrMsg) <> 0 Then GoTo DelDenpyo_EndSub

                Case "入金"
                    '入金データの削除
                    If DelNykData(PO_ErrMsg) <> 0 Then GoTo DelDenpyo_EndSub

                Case "発注"
                    '発注データの削除
                    If DelHtuData(PO_ErrMsg) <> 0 Then GoTo DelDenpyo_EndSub

                Case "仕入"
                    '仕入データの削除
                    If DelSirData(PO_ErrMsg) <> 0 Then GoTo DelDenpyo_EndSub

                Case "支払"
                    '支払データの削除
                    If DelShaData(PO_ErrMsg) <> 0 Then GoTo DelDenpyo_EndSub

                Case "入出庫"
                    '入出庫データの削除
                    If DelNskData(PO_ErrMsg) <> 0 Then GoTo DelDenpyo_EndSub

                Case "修理"
                    '修理データの削除
                    If DelSyuriData(PO_ErrMsg) <> 0 Then GoTo DelDenpyo_EndSub

            End Select


            L_intRtn = 0

        Catch ex As Exception
            ' GetFrame(0) of a fresh StackTrace is the method running the catch, so the message
            ' adds this module's type and the method name after the exception text.
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                objStack.GetMethod.ReflectedType.ToString() & vbCrLf &
                objStack.GetMethod.Name
        End Try

DelDenpyo_EndSub:

        Return L_intRtn

    End Function

    ''' <summary>
    ''' 売上データの削除処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    Private Function DelUriData(ByRef PO_ErrMsg As String) As Integer

        Dim L_intRtn As Integer = -255
        Dim L_sbSQL As New System.Text.StringBuilder

        ''削除する売上伝票関連テーブル
        Dim L_AryTable() As String = {"D11_URI_HD", "D12_URI_BD",
                                      "DR11_URI_HD_LOG", "DR12_URI_BD_LOG",
                                      "R11_URINYUKN", "R12_SEIQ",
                                      "R31_SOUKO_HIN",
                                      "D16_URI_KESI", "R13_KAISYU_YOTEI",
                                      "D13_URI_HENKYAK", "R32_HIN_TUISEKI",
                                      "D61_SYURI", "D91_HAISO"}

        ' The sales insert must run before the returns insert, because the returns insert only
        ' picks returns whose sales numbers are already in the work table as kind '5'.
        Try

            '削除する売上伝票のワーク作成
            m_clsUri = New CLS_D11_Uri(FK01.gcnnMain)

            '削除ワークに売上データをの追加
            If InsertDelWK_Uri(PO_ErrMsg) <> 0 Then GoTo DelUriData_EndSub

            '削除ワークに売上返品データをの追加
            If InsertDelWK_UriHenkyaku(PO_ErrMsg) <> 0 Then GoTo DelUriData_EndSub

            '売上関連テーブルのデータを削除
            For L_ZZ As Integer = 0 To L_AryTable.Length - 1

                L_sbSQL.Length = 0
                ' The LEFT JOIN plus the WK.DATA_NO IS NOT NULL test in the WHERE keep only rows
                ' that found a work row. For example, a D12_URI_BD row with DATA_NO 1001 is
                ' deleted only if a kind '5' work row carries 1001.
                L_sbSQL.AppendLine("DELETE URI ")
                L_sbSQL.AppendLine("FROM " & L_AryTable(L_ZZ) & " AS URI ")
                L_sbSQL.AppendLine("LEFT JOIN WC30_DEL_DENPYO AS WK ON ")

                '第2EDI誤データコード
                L_sbSQL.AppendLine("WK.DEN_BNR_CD ='5' AND  ")

                '受注出荷データ
                If L_AryTable(L_ZZ) = "D08_JYU_SYUKKA" Then
                    L_sbSQL.AppendLine("WK.DATA_NO = URI.URI_DATA_NO AND  ")

                    '売上返品データ
                ElseIf L_AryTable(L_ZZ) = "R32_HIN_TUISEKI" Then
                    ' R32_HIN_TUISEKI and D61_SYURI hold the sales number in URI_DATA_NO, so they
                    ' are matched on that column instead of their own DATA_NO.
                    L_sbSQL.AppendLine("WK.DATA_NO = URI.URI_DATA_NO AND  ")

                    '修理データ
                ElseIf L_AryTable(L_ZZ) = "D61_SYURI" Then
                    L_sbSQL.AppendLine("WK.DATA_NO = URI.URI_DATA_NO AND  ")

                    '売上データ
                Else
                    ' Every other table in the list, D91_HAISO and D16_URI_KESI included, is
                    ' matched on its own DATA_NO.
                    L_sbSQL.AppendLine("WK.DATA_NO = URI.DATA_NO AND  ")

                End If

                Select Case L_AryTable(L_ZZ)

                    '売上入金データ
                    '請求データ
                    Case "R11_URINYUKN", "R12_SEIQ"
                        ' R11_URINYUKN and R12_SEIQ also hold kind '6' rows, which DelNykData
                        ' removes, so here only rows whose own DEN_BNR_CD is '5' or '9' go. For
                        ' R31_SOUKO_HIN, only '5' rows go.
                        L_sbSQL.AppendLine("(URI.DEN_BNR_CD ='5' OR URI.DEN_BNR_CD ='9') AND  ")

                        '倉庫品データ
                    Case "R31_SOUKO_HIN"
                        L_sbSQL.AppendLine("URI.DEN_BNR_CD ='5' AND  ")

                End Select

                ' This company test sits in the ON clause, so it limits which work rows can match.
                ' The company test on the deleted table itself is in the WHERE below.
                L_sbSQL.AppendLine("WK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                L_sbSQL.AppendLine("WHERE  ")

                If L_AryTable(L_ZZ) = "D13_URI_HENKYAK" Then    '売上返却のみ、返品日の条件が入る
                    ' Only D13_URI_HENKYAK rows returned on or before the cutoff are removed, even
                    ' when their sale is in the work table. The same cutoff chose the kind '8'
                    ' rows, so the returns deleted here are the ones whose numbers were written
                    ' there.
                    L_sbSQL.AppendLine("URI.HENK_YMD <= '" & m_DelSetlYmd & "' AND  ")

                ElseIf L_AryTable(L_ZZ) = "D61_SYURI" Then
                    ' Repair rows with URI_DATA_NO 0 are never removed by this flow. They are the
                    ' ones InsertDelWK_Syuri selects for the 修理 kind.
                    L_sbSQL.AppendLine("URI.URI_DATA_NO<>0 AND    ")

                End If
                L_sbSQL.AppendLine("WK.DATA_NO IS NOT NULL AND  ")
                L_sbSQL.AppendLine("URI.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")

                ' Stops at the first failing table and names it in the message. Deletes already
                ' run for earlier tables are not undone by this method.
                If FK01.gcnnMain.RunSql(L_sbSQL.ToString, 0) <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "売上ﾃﾞｰﾀの削除に失敗しました" & L_AryTable(L_ZZ)
                    GoTo DelUriData_EndSub
                End If
            Next

            '売上返却データの削除
            L_sbSQL.Length = 0

            ' Second pass for returns: removes R31_SOUKO_HIN rows of slip kind '810' whose number
            ' is a return number added as kind '8' by InsertDelWK_UriHenkyaku. The DISTINCT
            ' subquery keeps one work row per number.
            L_sbSQL.AppendLine("DELETE R31 FROM R31_SOUKO_HIN AS R31 ")

            L_sbSQL.AppendLine("LEFT JOIN ")
            L_sbSQL.AppendLine("( ")
            L_sbSQL.AppendLine("SELECT DISTINCT ")
            L_sbSQL.AppendLine("KAISYA_CD, ")
            L_sbSQL.AppendLine("DATA_NO ")
            L_sbSQL.AppendLine("FROM WC30_DEL_DENPYO ")
            L_sbSQL.AppendLine("WHERE  ")
            ' This filters on DENKU_CD, not DEN_BNR_CD. Only the returns insert writes '810'
            ' there; every other insert in this module writes an empty string.
            L_sbSQL.AppendLine("DENKU_CD ='810' AND KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            L_sbSQL.AppendLine(") AS WK ON ")
            L_sbSQL.AppendLine("R31.DENKU_CD ='810' AND ")
            L_sbSQL.AppendLine("WK.DATA_NO = R31.DATA_NO AND ")
            L_sbSQL.AppendLine("WK.KAISYA_CD = R31.KAISYA_CD ")
            L_sbSQL.AppendLine("WHERE  ")
            L_sbSQL.AppendLine("WK.DATA_NO IS NOT NULL AND ")
            L_sbSQL.AppendLine("R31.KAISYA_CD='" & FK01.gstrKaiCd & "' ")

            ' A failure here returns -255, while the table deletes from the loop above stay done.
            If FK01.gcnnMain.RunSql(L_sbSQL.ToString, 0) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "売上返却ﾃﾞｰﾀの削除に失敗しました"
                GoTo DelUriData_EndSub
            End If

            L_intRtn = 0

        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                objStack.GetMethod.ReflectedType.ToString() & vbCrLf &
                objStack.GetMethod.Name
        End Try

DelUriData_EndSub:

        Return L_intRtn

    End Function

    ''' <summary>
    ''' 受注データの削除処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    Private Function DelJyuData(ByRef PO_ErrMsg As String) As Integer

        Dim L_intRtn As Integer = -255
        Dim L_sbSQL As New System.Text.StringBuilder

        ''削除する受注伝票関連テーブル
        Dim L_AryTable() As String = {"D06_JYU_HD", "D07_JYU_BD",
                                      "DR06_JYU_HD_LOG", "DR07_JYU_BD_LOG",
                                      "D08_JYU_SYUKKA",
                                      "D91_HAISO"}

        ' InsertDelWK_Jyu writes the work rows as kind '4', and every delete below joins on that
        ' code, so the two must change together.
        Try

            '削除する受注伝票のワーク作成
            m_clsJyu = New CLS_D06_Jyu(FK01.gcnnMain)

            '削除ワークに受注データをの追加
            If InsertDelWK_Jyu(PO_ErrMsg) <> 0 Then GoTo DelJyuData_EndSub

            '受注関連テーブルのデータを削除
            For L_ZZ As Integer = 0 To L_AryTable.Length - 1

                L_sbSQL.Length = 0
                L_sbSQL.AppendLine("DELETE JYU ")
                L_sbSQL.AppendLine("FROM " & L_AryTable(L_ZZ) & " AS JYU ")
                L_sbSQL.AppendLine("LEFT JOIN WC30_DEL_DENPYO AS WK ON ")

                '第2EDI誤データコード
                L_sbSQL.AppendLine("WK.DEN_BNR_CD ='4' AND  ")

                '配送データ
                If L_AryTable(L_ZZ) = "D91_HAISO" Then
                    ' D91_HAISO is matched on its DATA_NO column against the order number.
                    ' DelHtuData matches the same table the same way against kind '0' numbers, and
                    ' DelUriData and DelSirData match it against sales and purchase numbers.
                    L_sbSQL.AppendLine("WK.DATA_NO = JYU.DATA_NO AND  ")

                    '受注データ
                Else
                    ' All other listed tables, the log tables and D08_JYU_SYUKKA included, carry
                    ' the order number in JDATA_NO.
                    L_sbSQL.AppendLine("WK.DATA_NO = JYU.JDATA_NO AND  ")

                End If
                L_sbSQL.AppendLine("WK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                L_sbSQL.AppendLine("WHERE  ")
                L_sbSQL.AppendLine("WK.DATA_NO IS NOT NULL AND  ")
                L_sbSQL.AppendLine("JYU.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")

                If FK01.gcnnMain.RunSql(L_sbSQL.ToString, 0) <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "受注ﾃﾞｰﾀの削除に失敗しました" & L_AryTable(L_ZZ)
                    GoTo DelJyuData_EndSub
                End If
            Next

            L_intRtn = 0

        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                objStack.GetMethod.ReflectedType.ToString() & vbCrLf &
                objStack.GetMethod.Name
        End Try

DelJyuData_EndSub:

        Return L_intRtn

    End Function

    ''' <summary>
    ''' 見積データの削除処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    Private Function DelMitData(ByRef PO_ErrMsg As String) As Integer

        Dim L_intRtn As Integer = -255
        Dim L_sbSQL As New System.Text.StringBuilder

        ''削除する見積伝票関連テーブル
        Dim L_AryTable() As String = {"D01_MIT_HD", "D02_MIT_BD",
                                      "DR01_MIT_HD_LOG", "DR02_MIT_BD_LOG"}

        ' Kind 'C' rows written by InsertDelWK_Mit drive the deletes. All four tables carry the
        ' estimate number in MDATA_NO, and no extra per-table filter applies.
        Try

            '削除する見積伝票のワーク作成
            m_clsMit = New CLS_D01_Mit(FK01.gcnnMain)

            '削除ワークに見積データの追加
            If InsertDelWK_Mit(PO_ErrMsg) <> 0 Then GoTo DelMitData_EndSub

            '見積関連テーブルのデータを削除
            For L_ZZ As Integer = 0 To L_AryTable.Length - 1

                L_sbSQL.Length = 0
                L_sbSQL.AppendLine("DELETE MIT ")
                L_sbSQL.AppendLine("FROM " & L_AryTable(L_ZZ) & " AS MIT ")
                L_sbSQL.AppendLine("LEFT JOIN WC30_DEL_DENPYO AS WK ON ")

                '第2EDI見積データコード
                L_sbSQL.AppendLine("WK.DEN_BNR_CD ='C' AND  ")

                '見積番号
                L_sbSQL.AppendLine("WK.DATA_NO = MIT.MDATA_NO AND  ")

                L_sbSQL.AppendLine("WK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                L_sbSQL.AppendLine("WHERE  ")
                L_sbSQL.AppendLine("WK.DATA_NO IS NOT NULL AND  ")
                L_sbSQL.AppendLine("MIT.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")

                If FK01.gcnnMain.RunSql(L_sbSQL.ToString, 0) <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "見積ﾃﾞｰﾀの削除に失敗しました" & L_AryTable(L_ZZ)
                    GoTo DelMitData_EndSub
                End If
            Next

            L_intRtn = 0

        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                objStack.GetMethod.ReflectedType.ToString() & vbCrLf &
                objStack.GetMethod.Name
        End Try

DelMitData_EndSub:

        Return L_intRtn

    End Function

    ''' <summary>
    ''' 仕入データの削除処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    Private Function DelSirData(ByRef PO_ErrMsg As String) As Integer

        Dim L_intRtn As Integer = -255
        Dim L_sbSQL As New System.Text.StringBuilder

        ''削除する伝票関連テーブル
        Dim L_AryTable() As String = {"D31_SIR_HD", "D32_SIR_BD",
                                      "DR31_SIR_HD_LOG", "DR32_SIR_BD_LOG",
                                      "R21_SIRSHA", "R22_SIHA",
                                      "R31_SOUKO_HIN",
                                      "D36_SIR_KESI", "R23_KESAI_YOTEI",
                                      "D33_SIR_HENKYAK", "D91_HAISO"}

        ' Unlike the sales flow, no separate returns insert runs here. D33_SIR_HENKYAK rows are
        ' removed directly through their purchase number, subject to the return-date cutoff below.
        Try

            '削除する仕入伝票のワーク作成
            m_clsSir = New CLS_D31_Sir(FK01.gcnnMain)

            '削除ワークに仕入データの追加
            If InsertDelWK_Sir(PO_ErrMsg) <> 0 Then GoTo DelSirData_EndSub

            '仕入関連テーブルのデータを削除
            For L_ZZ As Integer = 0 To L_AryTable.Length - 1

                L_sbSQL.Length = 0
                L_sbSQL.AppendLine("DELETE SIR ")
                L_sbSQL.AppendLine("FROM " & L_AryTable(L_ZZ) & " AS SIR ")
                L_sbSQL.AppendLine("LEFT JOIN WC30_DEL_DENPYO AS WK ON ")

                '第2EDI誤データコード
                L_sbSQL.AppendLine("WK.DEN_BNR_CD ='1' AND  ")

                '入荷データ
                If L_AryTable(L_ZZ) = "D23_HTU_NYUUKA" Then
                    L_sbSQL.AppendLine("WK.DATA_NO = SIR.SIR_DATA_NO AND  ")

                    '仕入データ
                Else
                    ' Every listed table is matched on its DATA_NO against kind '1' work rows.
                    L_sbSQL.AppendLine("WK.DATA_NO = SIR.DATA_NO AND  ")

                End If

                Select Case L_AryTable(L_ZZ)

                    '仕入仕訳、支払仕訳データ
                    Case "R21_SIRSHA", "R22_SIHA"
                        ' R21_SIRSHA and R22_SIHA also hold kind '3' rows, which DelShaData
                        ' removes, so here only own kinds '1' and '9' go. R31_SOUKO_HIN keeps to
                        ' '1'.
                        L_sbSQL.AppendLine("(SIR.DEN_BNR_CD ='1' OR SIR.DEN_BNR_CD ='9') AND  ")

                        '倉庫品データ
                    Case "R31_SOUKO_HIN"
                        L_sbSQL.AppendLine("SIR.DEN_BNR_CD ='1' AND  ")

                        '仕入返却データ
                    Case "D33_SIR_HENKYAK"
                        ' Only returns dated on or before the cutoff are removed from
                        ' D33_SIR_HENKYAK; later returns against the same purchase stay.
                        L_sbSQL.AppendLine("SIR.HENK_YMD <= '" & m_DelSetlYmd & "' AND  ")

                End Select

                L_sbSQL.AppendLine("WK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

                L_sbSQL.AppendLine("WHERE  ")
                L_sbSQL.AppendLine("WK.DATA_NO IS NOT NULL AND  ")
                L_sbSQL.AppendLine("SIR.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")

                If FK01.gcnnMain.RunSql(L_sbSQL.ToString, 0) <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "仕入ﾃﾞｰﾀの削除に失敗しました" & L_AryTable(L_ZZ)
                    GoTo DelSirData_EndSub
                End If
            Next

            '倉庫品データの削除
            L_sbSQL.Length = 0

            ' Removes R31_SOUKO_HIN rows of slip kind '830' whose DATA_NO equals a kind '1'
            ' purchase number in the work table. The loop above took the rows keyed by DEN_BNR_CD
            ' '1'; this pass keys on DENKU_CD instead.
            L_sbSQL.AppendLine("DELETE R31 FROM R31_SOUKO_HIN AS R31 ")

            L_sbSQL.AppendLine("LEFT JOIN ")
            L_sbSQL.AppendLine("( ")
            L_sbSQL.AppendLine("SELECT DISTINCT ")
            L_sbSQL.AppendLine("KAISYA_CD, ")
            L_sbSQL.AppendLine("DATA_NO ")
            L_sbSQL.AppendLine("FROM WC30_DEL_DENPYO ")
            L_sbSQL.AppendLine("WHERE  ")
            L_sbSQL.AppendLine("DEN_BNR_CD ='1' AND KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            L_sbSQL.AppendLine(") AS WK ON ")
            L_sbSQL.AppendLine("R31.DENKU_CD ='830' AND ")
            L_sbSQL.AppendLine("WK.DATA_NO = R31.DATA_NO AND ")
            L_sbSQL.AppendLine("WK.KAISYA_CD = R31.KAISYA_CD ")
            L_sbSQL.AppendLine("WHERE  ")
            L_sbSQL.AppendLine("WK.DATA_NO IS NOT NULL AND ")
            L_sbSQL.AppendLine("R31.KAISYA_CD='" & FK01.gstrKaiCd & "' ")

            If FK01.gcnnMain.RunSql(L_sbSQL.ToString, 0) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "売上返却ﾃﾞｰﾀの削除に失敗しました"
                GoTo DelSirData_EndSub
            End If

            L_intRtn = 0

        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                objStack.GetMethod.ReflectedType.ToString() & vbCrLf &
                objStack.GetMethod.Name
        End Try

DelSirData_EndSub:

        Return L_intRtn

    End Function

    ''' <summary>
    ''' 発注データの削除処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    Private Function DelHtuData(ByRef PO_ErrMsg As String) As Integer

        Dim L_intRtn As Integer = -255
        Dim L_sbSQL As New System.Text.StringBuilder

        ' D23_HTU_NYUUKA and the log tables carry the order number in HDATA_NO. Only D91_HAISO is
        ' matched on DATA_NO, as the branch below shows.
        Dim L_AryTable() As String = {"D21_HTU_HD", "D22_HTU_BD",
                                      "DR21_HTU_HD_LOG", "DR22_HTU_BD_LOG",
                                      "D23_HTU_NYUUKA", "D91_HAISO"}

        ' InsertDelWK_Htu writes kind '0', and the join below must use the same code.
        Try

            '削除する発注伝票のワーク作成
            m_clsHtu = New CLS_D21_Htu(FK01.gcnnMain)

            '削除ワークに発注データをの追加
            If InsertDelWK_Htu(PO_ErrMsg) <> 0 Then GoTo DelHtuData_EndSub

            '発注関連テーブルのデータを削除
            For L_ZZ As Integer = 0 To L_AryTable.Length - 1

                L_sbSQL.Length = 0
                L_sbSQL.AppendLine("DELETE HTU ")
                L_sbSQL.AppendLine("FROM " & L_AryTable(L_ZZ) & " AS HTU ")
                L_sbSQL.AppendLine("LEFT JOIN WC30_DEL_DENPYO AS WK ON ")

                '第2EDI誤データコード
                L_sbSQL.AppendLine("WK.DEN_BNR_CD ='0' AND  ")

                '配送データ
                If L_AryTable(L_ZZ) = "D91_HAISO" Then
                    L_sbSQL.AppendLine("WK.DATA_NO = HTU.DATA_NO AND  ")

                    '発注データ
                Else
                    L_sbSQL.AppendLine("WK.DATA_NO = HTU.HDATA_NO AND  ")

                End If
                L_sbSQL.AppendLine("WK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                L_sbSQL.AppendLine("WHERE  ")
                L_sbSQL.AppendLine("WK.DATA_NO IS NOT NULL AND  ")
                L_sbSQL.AppendLine("HTU.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")

                If FK01.gcnnMain.RunSql(L_sbSQL.ToString, 0) <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "発注ﾃﾞｰﾀの削除に失敗しました" & L_AryTable(L_ZZ)
                    GoTo DelHtuData_EndSub
                End If
            Next

            L_intRtn = 0

        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                objStack.GetMethod.ReflectedType.ToString() & vbCrLf &
                objStack.GetMethod.Name
        End Try

DelHtuData_EndSub:

        Return L_intRtn

    End Function

    ''' <summary>
    ''' 入出庫データの削除処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    Private Function DelNskData(ByRef PO_ErrMsg As String) As Integer

        Dim L_intRtn As Integer = -255
        Dim L_sbSQL As New System.Text.StringBuilder

        ''削除する伝票関連テーブル
        Dim L_AryTable() As String = {"D41_NYUSYU_HD", "D42_NYUSYU_BD",
                                      "DR41_NYUSYU_HD_LOG", "DR42_NYUSYU_BD_LOG",
                                      "R31_SOUKO_HIN"}

        Try

            '削除する伝票のワーク作成
            m_clsNsk = New CLS_D41_Nsk(FK01.gcnnMain)

            '対象伝票を削除ワークに追加
            If InsertDelWK_Nsk(PO_ErrMsg) <> 0 Then GoTo DelNskData_EndSub

            '入出庫関連テーブルのデータを削除
            For L_ZZ As Integer = 0 To L_AryTable.Length - 1

                L_sbSQL.Length = 0
                L_sbSQL.AppendLine("DELETE NSK ")
                L_sbSQL.AppendLine("FROM " & L_AryTable(L_ZZ) & " AS NSK ")
                L_sbSQL.AppendLine("LEFT JOIN WC30_DEL_DENPYO AS WK ON ")

                '第2EDI誤データコード
                L_sbSQL.AppendLine("WK.DEN_BNR_CD ='7' AND  ")
                ' All five tables, the stock table included, are matched on DATA_NO against kind
                ' '7' work rows.
                L_sbSQL.AppendLine("WK.DATA_NO = NSK.DATA_NO AND  ")

                Select Case L_AryTable(L_ZZ)
                    Case "R31_SOUKO_HIN"
                        ' R31_SOUKO_HIN also holds kind '5', '1' and 'A' rows removed by other
                        ' flows, so here the row's own DEN_BNR_CD must be '7' as well.
                        L_sbSQL.AppendLine("NSK.DEN_BNR_CD ='7' AND  ")
                End Select

                L_sbSQL.AppendLine("WK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                L_sbSQL.AppendLine("WHERE  ")
                L_sbSQL.AppendLine("WK.DATA_NO IS NOT NULL AND  ")
                L_sbSQL.AppendLine("NSK.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")

                If FK01.gcnnMain.RunSql(L_sbSQL.ToString, 0) <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "入出庫ﾃﾞｰﾀの削除に失敗しました" & L_AryTable(L_ZZ)
                    GoTo DelNskData_EndSub
                End If
            Next

            L_intRtn = 0

        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                objStack.GetMethod.ReflectedType.ToString() & vbCrLf &
                objStack.GetMethod.Name
        End Try

DelNskData_EndSub:

        Return L_intRtn

    End Function


    ''' <summary>
    ''' 入金データの削除処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    Private Function DelNykData(ByRef PO_ErrMsg As String) As Integer
        Dim L_intRtn As Integer = -255
        Dim L_Com01Err As Com01Def.Com01Err
        Dim L_Ds As DataSet = Nothing
        Dim L_sbSQL As New System.Text.StringBuilder
        ' Filled for each header number by GetDenpyoLst, then passed entry by entry to
        ' DeleteOneDenpyo.
        Dim L_TblNyk As List(Of CLS_D71_Nyk.gtypNykHd)

        ''削除する入金伝票関連テーブル
        Dim L_AryTable() As String = {"D71_NYUKN_HD", "D72_NYUKN_BD",
                                      "DR71_NYUKN_HD_LOG", "DR72_NYUKN_BD_LOG",
                                      "R11_URINYUKN", "R12_SEIQ", "D16_URI_KESI"}

        ' Works in two stages. The loop removes rows tied to kind '6' work rows. A second query
        ' then hands each header still dated within the cutoff to the CLS_D71_Nyk object, which
        ' deletes it one slip at a time.
        Try

            '削除する入金伝票のワーク作成
            m_clsNyk = New CLS_D71_Nyk(FK01.gcnnMain)

            '削除ワークに入金データの追加
            If InsertDelWK_Nyk(PO_ErrMsg) <> 0 Then GoTo DelNykData_EndSub

            '入金関連テーブルのデータを削除
            For L_ZZ As Integer = 0 To L_AryTable.Length - 1

                L_sbSQL.Length = 0
                L_sbSQL.AppendLine("DELETE NYK ")
                L_sbSQL.AppendLine("FROM " & L_AryTable(L_ZZ) & " AS NYK ")
                L_sbSQL.AppendLine("LEFT JOIN WC30_DEL_DENPYO AS WK ON ")

                '第2EDI誤データコード
                L_sbSQL.AppendLine("WK.DEN_BNR_CD ='6' AND  ")

                Select Case L_AryTable(L_ZZ)

                    Case "D16_URI_KESI"
                        ' D16_URI_KESI holds the payment number in NYUKN_DATA_NO, while the other
                        ' tables use DATA_NO.
                        L_sbSQL.AppendLine("WK.DATA_NO = NYK.NYUKN_DATA_NO AND  ")

                    Case Else
                        L_sbSQL.AppendLine("WK.DATA_NO = NYK.DATA_NO AND  ")

                End Select

                Select Case L_AryTable(L_ZZ)
                    Case "R11_URINYUKN", "R12_SEIQ"
                        ' R11_URINYUKN and R12_SEIQ also hold sales rows of kinds '5' and '9', so
                        ' only rows whose own kind is '6' go.
                        L_sbSQL.AppendLine("NYK.DEN_BNR_CD ='6' AND  ")
                End Select

                L_sbSQL.AppendLine("WK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                L_sbSQL.AppendLine("WHERE  ")
                L_sbSQL.AppendLine("WK.DATA_NO IS NOT NULL AND  ")
                L_sbSQL.AppendLine("NYK.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")

                L_Com01Err = FK01.gcnnMain.RunSql(L_sbSQL.ToString, 0)
                If L_Com01Err <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "入金ﾃﾞｰﾀの削除に失敗しました" & L_AryTable(L_ZZ)
                    GoTo DelNykData_EndSub
                End If
            Next

            L_sbSQL.Length = 0
            ' Runs after the loop, so it only sees headers the loop left in D71_NYUKN_HD. These
            ' are slips dated up to the cutoff that InsertDelWK_Nyk did not select, for example
            ' because their closing date is after ST_SEZN_YMD or no M63_SEQSK_ZAN row exists.
            L_sbSQL.AppendLine("SELECT DISTINCT ")
            L_sbSQL.AppendLine("DATA_NO ")
            L_sbSQL.AppendLine("FROM D71_NYUKN_HD  ")
            L_sbSQL.AppendLine("WHERE DEN_YMD <= '" & m_DelSetlYmd & "' AND  ")
            L_sbSQL.AppendLine("KAISYA_CD ='" & FK01.gstrKaiCd & "'  ")
            L_Ds = New DataSet
            L_Com01Err = FK01.gcnnMain.ExecuteAdapter(L_sbSQL.ToString, L_Ds, "")
            ' Both Ok and Inv let processing go on; any other code counts as a failed read and
            ' returns -255.
            If L_Com01Err = Com01Def.Com01Err.Ok OrElse
               L_Com01Err = Com01Def.Com01Err.Inv Then

                ' Each row of the first result table holds one header number to process.
                For ii As Integer = 0 To L_Ds.Tables(0).Rows.Count - 1

                    ' Called before each number; only FuriOyaDataNo is set afterwards, so the
                    ' other condition fields stay as Initialize leaves them.
                    m_clsNyk.m_Joken.Initialize()

                    ' The header's DATA_NO becomes FuriOyaDataNo for the list query. CInt throws
                    ' on a value that does not fit an Integer, which lands in the Catch.
                    m_clsNyk.m_Joken.FuriOyaDataNo = CInt(L_Ds.Tables(0).Rows(ii).Item("DATA_NO"))

                    L_TblNyk = New List(Of CLS_D71_Nyk.gtypNykHd)

                    ' A negative result ends the run with -255, and GetDenpyoLst supplies the
                    ' message through PO_ErrMsg.
                    If m_clsNyk.GetDenpyoLst(L_TblNyk, PO_ErrMsg, True) < 0 Then GoTo DelNykData_EndSub

                    For i0 As Integer = 0 To L_TblNyk.Count - 1
                        ' Each listed slip is deleted separately. The first non-zero result stops
                        ' all remaining slips and headers, and slips already deleted stay deleted.
                        If m_clsNyk.DeleteOneDenpyo(L_TblNyk(i0), "", False, PO_ErrMsg) <> 0 Then
                            GoTo DelNykData_EndSub
                        End If
                    Next

                Next
                ' Reached only after every header and slip is processed. With no rows, the loops
                ' are skipped and the result is still 0.
                L_intRtn = 0

            Else
                PO_ErrMsg = "入金ﾃﾞｰﾀの取得に失敗しました"
                GoTo DelNykData_EndSub
            End If

        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                objStack.GetMethod.ReflectedType.ToString() & vbCrLf &
                objStack.GetMethod.Name
            ' The jump leaves the Try, but the Finally block still runs first and disposes the
            ' DataSet.
            GoTo DelNykData_EndSub
        Finally
            Try
                ' Errors during disposal are swallowed so they cannot replace the result or
                ' message already set.
                If L_Ds IsNot Nothing Then
                    L_Ds.Dispose()
                    L_Ds = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

DelNykData_EndSub:

        Return L_intRtn

    End Function


    ''' <summary>
    ''' 支払データの削除処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    Private Function DelShaData(ByRef PO_ErrMsg As String) As Integer

        Dim L_intRtn As Integer = -255
        Dim L_sbSQL As New System.Text.StringBuilder

        ''削除する支払伝票関連テーブル
        Dim L_AryTable() As String = {"D81_SHA_HD", "D82_SHA_BD",
                                      "DR81_SHA_HD_LOG", "DR82_SHA_BD_LOG",
                                      "R21_SIRSHA", "R22_SIHA",
                                      "D36_SIR_KESI"}

        ' InsertDelWK_Sha writes kind '3', the code every delete below joins on, so a change to
        ' one must be made in both.
        Try

            '削除する支払伝票のワーク作成
            m_clsSha = New CLS_D81_Sha(FK01.gcnnMain)

            '削除ワークに支払データの追加
            If InsertDelWK_Sha(PO_ErrMsg) <> 0 Then GoTo DelShaData_EndSub

            '支払関連テーブルのデータを削除
            For L_ZZ As Integer = 0 To L_AryTable.Length - 1

                L_sbSQL.Length = 0
                L_sbSQL.AppendLine("DELETE SHA ")
                L_sbSQL.AppendLine("FROM " & L_AryTable(L_ZZ) & " AS SHA ")
                L_sbSQL.AppendLine("LEFT JOIN WC30_DEL_DENPYO AS WK ON ")

                '第2EDI誤データコード
                L_sbSQL.AppendLine("WK.DEN_BNR_CD ='3' AND  ")
                ' Every listed table is matched on DATA_NO. In R21_SIRSHA and R22_SIHA, only rows
                ' of kind '3' are removed.
                L_sbSQL.AppendLine("WK.DATA_NO = SHA.DATA_NO AND  ")

                Select Case L_AryTable(L_ZZ)
                    Case "R21_SIRSHA", "R22_SIHA"
                        L_sbSQL.AppendLine("SHA.DEN_BNR_CD ='3' AND  ")
                End Select

                L_sbSQL.AppendLine("WK.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
                L_sbSQL.AppendLine("WHERE  ")
                L_sbSQL.AppendLine("WK.DATA_NO IS NOT NULL AND  ")
                L_sbSQL.AppendLine("SHA.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")

                If FK01.gcnnMain.RunSql(L_sbSQL.ToString, 0) <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "支払ﾃﾞｰﾀの削除に失敗しました" & L_AryTable(L_ZZ)
                    GoTo DelShaData_EndSub
                End If
            Next

            L_intRtn = 0

        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                objStack.GetMethod.ReflectedType.ToString() & vbCrLf &
                objStack.GetMethod.Name
        End Try

DelShaData_EndSub:

        Return L_intRtn

    End Function

    ''' <summary>
    ''' 修理データの削除処理
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    Private Function DelSyuriData(ByRef PO_ErrMsg As String) As Integer

        Dim L_intRtn As Integer = -255
        Dim L_sbSQL As New System.Text.StringBuilder

        ' No CLS_ object is created for this kind, and the only table cleared here is
        ' R31_SOUKO_HIN. D61_SYURI rows linked to a sale are removed by DelUriData instead.
        Try

            '削除ワークに修理データの追加
            If InsertDelWK_Syuri(PO_ErrMsg) <> 0 Then GoTo DelSyuriData_EndSub

            L_sbSQL.Length = 0
            L_sbSQL.AppendLine("DELETE R31 FROM R31_SOUKO_HIN AS R31 ")
            ' The LEFT JOIN plus the IS NOT NULL test keep only stock rows whose DATA_NO is a kind
            ' 'A' repair number. The company is matched against R31's own column, and R31's
            ' DEN_BNR_CD is not tested.
            L_sbSQL.AppendLine("LEFT JOIN WC30_DEL_DENPYO AS WK ON")
            L_sbSQL.AppendLine("WK.DEN_BNR_CD ='A' AND ")
            L_sbSQL.AppendLine("WK.DATA_NO = R31.DATA_NO AND ")
            L_sbSQL.AppendLine("WK.KAISYA_CD = R31.KAISYA_CD ")
            L_sbSQL.AppendLine("WHERE  ")
            L_sbSQL.AppendLine("WK.DATA_NO IS NOT NULL AND ")
            L_sbSQL.AppendLine("R31.KAISYA_CD='" & FK01.gstrKaiCd & "' ")

            If FK01.gcnnMain.RunSql(L_sbSQL.ToString, 0) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "修理ﾃﾞｰﾀの削除に失敗しました"
                GoTo DelSyuriData_EndSub
            End If

            L_intRtn = 0

        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                objStack.GetMethod.ReflectedType.ToString() & vbCrLf &
                objStack.GetMethod.Name
        End Try

DelSyuriData_EndSub:

        Return L_intRtn

    End Function


    ''' <summary>
    ''' 削除伝票ワークに売上伝票の追加
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    Private Function InsertDelWK_Uri(ByRef PO_ErrMsg As String) As Integer

        Dim L_intRtn As Integer = -255
        Dim L_sbSQL As New System.Text.StringBuilder


        Try

            PO_ErrMsg = ""

            L_sbSQL.Length = 0
            ' Values are given by position with no column list. The select order (company, kind
            ' '5', number, empty DENKU_CD) must therefore follow the work table's column order,
            ' and every other insert here relies on the same order.
            L_sbSQL.AppendLine("INSERT INTO WC30_DEL_DENPYO   ")

            L_sbSQL.AppendLine("SELECT  ")
            L_sbSQL.AppendLine("'" & FK01.gstrKaiCd & "',  ")
            L_sbSQL.AppendLine("'5',  ")      '第2EDI誤データコード
            L_sbSQL.AppendLine("HD.DATA_NO,  ")
            L_sbSQL.AppendLine("'' AS DENKU_CD  ")
            L_sbSQL.AppendLine("FROM D11_URI_HD AS HD  ")
            ' The billing customer's M63_SEQSK_ZAN row supplies ST_SEZN_YMD for the closing check
            ' below. A sale whose customer has no row there gets NULL and fails that check.
            L_sbSQL.AppendLine("LEFT JOIN M63_SEQSK_ZAN AS ZAN ON ")
            L_sbSQL.AppendLine("ZAN.SEQSK_CD = HD.SEQSK_CD AND  ")
            L_sbSQL.AppendLine("ZAN.KAISYA_CD = HD.KAISYA_CD ")

            '売上返品分を含めて売上残が残っている場合は処理しない
            L_sbSQL.AppendLine("LEFT JOIN ")
            L_sbSQL.AppendLine("( ")
            L_sbSQL.AppendLine("SELECT  ")
            ' Works out the remaining quantity per sale: for each line of item kind '001', its
            ' quantity minus all returns against that line, summed over the lines. For example,
            ' lines of 10 and 5 with returns of 10 and 3 give 0 + 2 = 2, so the sale is kept.
            L_sbSQL.AppendLine("ZAN.DATA_NO,SUM(ZAN.ZAN_SUR) AS ZAN_SUR ")
            L_sbSQL.AppendLine("FROM ")
            L_sbSQL.AppendLine("( ")
            L_sbSQL.AppendLine("SELECT  ")
            L_sbSQL.AppendLine("D12.KAISYA_CD, ")
            L_sbSQL.AppendLine("D12.DATA_NO, ")
            L_sbSQL.AppendLine("D12.MEI_SEQ, ")
            L_sbSQL.AppendLine("D12.SUR, ")
            ' ISNULL turns a line with no returns into 0 returned, so its full quantity counts as
            ' remaining.
            L_sbSQL.AppendLine("ISNULL(HEN.HENK_SUR,0) AS HENK_SUR, ")
            L_sbSQL.AppendLine("D12.SUR - ISNULL(HEN.HENK_SUR,0) AS ZAN_SUR ")
            L_sbSQL.AppendLine("FROM ")
            L_sbSQL.AppendLine("D12_URI_BD AS D12 ")
            L_sbSQL.AppendLine("LEFT JOIN ")
            L_sbSQL.AppendLine("( ")
            L_sbSQL.AppendLine("SELECT  ")
            L_sbSQL.AppendLine("KAISYA_CD, ")
            L_sbSQL.AppendLine("DATA_NO, ")
            L_sbSQL.AppendLine("MEI_SEQ, ")
            L_sbSQL.AppendLine("SUM(HENK_SUR) AS HENK_SUR ")
            L_sbSQL.AppendLine("FROM  ")
            L_sbSQL.AppendLine("D13_URI_HENKYAK ")
            L_sbSQL.AppendLine("WHERE  ")
            L_sbSQL.AppendLine("KAISYA_CD='" & FK01.gstrKaiCd & "' ")
            L_sbSQL.AppendLine("GROUP BY  ")
            L_sbSQL.AppendLine("KAISYA_CD,DATA_NO,MEI_SEQ ")

            L_sbSQL.AppendLine(") AS HEN ON  ")
            L_sbSQL.AppendLine("HEN.DATA_NO = D12.DATA_NO AND ")
            L_sbSQL.AppendLine("HEN.MEI_SEQ = D12.MEI_SEQ AND ")
            L_sbSQL.AppendLine("HEN.KAISYA_CD = D12.KAISYA_CD ")
            L_sbSQL.AppendLine("WHERE  ")
            ' Only item kind '001' lines are counted. A sale with no such line finds no HEN_ZAN
            ' row, and the test below lets it through.
            L_sbSQL.AppendLine("D12.HIN_SYU_CD='001' AND ")
            L_sbSQL.AppendLine("D12.KAISYA_CD= '" & FK01.gstrKaiCd & "' ")
            L_sbSQL.AppendLine(") AS ZAN ")
            L_sbSQL.AppendLine("GROUP BY ZAN.DATA_NO ")
            L_sbSQL.AppendLine(" ) AS HEN_ZAN ON  ")

            L_sbSQL.AppendLine(" HEN_ZAN.DATA_NO= HD.DATA_NO ")
            L_sbSQL.AppendLine("WHERE  ")
            ' A sale is taken when nothing remains or when HEN_ZAN found no row. A negative sum,
            ' with returns above the quantity, also qualifies.
            L_sbSQL.AppendLine("(HEN_ZAN.ZAN_SUR <=0 OR HEN_ZAN.ZAN_SUR IS NULL) AND  ")
            L_sbSQL.AppendLine("HD.KAISYA_CD = '" & FK01.gstrKaiCd & "' AND  ")
            ' The sale's closing date must be on or before the customer's ST_SEZN_YMD; sales
            ' closed after that date stay in place.
            L_sbSQL.AppendLine("HD.SIME_YMD <= ZAN.ST_SEZN_YMD AND  ")

            ' The date tested against the cutoff depends on FK01.gunyZAIKO_KJN: HAIT_YMD when it
            ' equals HaitYmd, otherwise DEN_YMD. The cutoff passes through Com06_DDto99 here but
            ' is used as-is in the returns insert.
            If FK01.gunyZAIKO_KJN = FKDef.genmZaikoKjn.HaitYmd Then
                L_sbSQL.AppendLine("HD.HAIT_YMD <= '" & Com06_DDto99(m_DelSetlYmd) & "' ")
            Else    '伝票日付
                L_sbSQL.AppendLine("HD.DEN_YMD <= '" & Com06_DDto99(m_DelSetlYmd) & "' ")
            End If

            If FK01.gcnnMain.RunSql(L_sbSQL.ToString, 0) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "削除対象ワークの更新に失敗しました（売上）"
                GoTo InsertDelWK_Uri_EndSub
            End If

            L_intRtn = 0

        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                objStack.GetMethod.ReflectedType.ToString() & vbCrLf &
                objStack.GetMethod.Name
        End Try

InsertDelWK_Uri_EndSub:

        Return L_intRtn

    End Function

    ''' <summary>
    ''' 削除伝票ワークに売上返品伝票の追加
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    Private Function InsertDelWK_UriHenkyaku(ByRef PO_ErrMsg As String) As Integer

        Dim L_intRtn As Integer = -255
        Dim L_sbSQL As New System.Text.StringBuilder

        Try

            PO_ErrMsg = ""

            L_sbSQL.Length = 0
            L_sbSQL.AppendLine("INSERT INTO WC30_DEL_DENPYO   ")

            ' DISTINCT keeps one work row per return number, since several return lines can share
            ' HENK_DATA_NO. The rows get kind '8' and DENKU_CD '810', which the second
            ' R31_SOUKO_HIN delete in DelUriData looks for.
            L_sbSQL.AppendLine("SELECT DISTINCT ")
            L_sbSQL.AppendLine("'" & FK01.gstrKaiCd & "',  ")
            L_sbSQL.AppendLine("'8',  ")      '第2EDI誤データコード
            L_sbSQL.AppendLine("HENK_DATA_NO, ")
            L_sbSQL.AppendLine("'810'  ")
            L_sbSQL.AppendLine("FROM D13_URI_HENKYAK AS D13 ")
            ' Because this joins to the kind '5' rows, it must run after InsertDelWK_Uri and
            ' before DelUriData deletes from D13_URI_HENKYAK, or it writes nothing.
            L_sbSQL.AppendLine("INNER JOIN ")
            L_sbSQL.AppendLine("( ")
            L_sbSQL.AppendLine("SELECT ")
            L_sbSQL.AppendLine("KAISYA_CD,  ")
            L_sbSQL.AppendLine("DATA_NO ")
            L_sbSQL.AppendLine("FROM WC30_DEL_DENPYO ")
            L_sbSQL.AppendLine("WHERE ")
            ' Only returns against sales already in the work table, dated up to the cutoff, are
            ' taken.
            L_sbSQL.AppendLine("DEN_BNR_CD = '5' AND KAISYA_CD ='" & FK01.gstrKaiCd & "' ")
            L_sbSQL.AppendLine(") AS WK ON ")
            L_sbSQL.AppendLine("WK.DATA_NO=D13.DATA_NO AND ")
            L_sbSQL.AppendLine("WK.KAISYA_CD=D13.KAISYA_CD ")
            L_sbSQL.AppendLine("WHERE D13.HENK_YMD <= '" & m_DelSetlYmd & "' ")

            If FK01.gcnnMain.RunSql(L_sbSQL.ToString, 0) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "削除対象ワークの更新に失敗しました（売上返却）"
                GoTo InsertDelWK_UriHenkyaku_EndSub
            End If

            L_intRtn = 0

        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                objStack.GetMethod.ReflectedType.ToString() & vbCrLf &
                objStack.GetMethod.Name
        End Try

InsertDelWK_UriHenkyaku_EndSub:

        Return L_intRtn

    End Function

    ''' <summary>
    ''' 削除伝票ワークに見積伝票の追加
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    Private Function InsertDelWK_Mit(ByRef PO_ErrMsg As String) As Integer

        Dim L_intRtn As Integer = -255
        Dim L_sbSQL As New System.Text.StringBuilder


        Try

            PO_ErrMsg = ""

            L_sbSQL.Length = 0
            L_sbSQL.AppendLine("INSERT INTO WC30_DEL_DENPYO   ")

            ' The LEFT JOIN to D02_MIT_BD tests no line column, so it filters nothing. It yields
            ' one row per line, and DISTINCT collapses these to one work row per estimate; an
            ' estimate with no lines still qualifies.
            L_sbSQL.AppendLine("SELECT DISTINCT  ")
            L_sbSQL.AppendLine("'" & FK01.gstrKaiCd & "',  ")
            L_sbSQL.AppendLine("'C',  ")        '第2EDI誤データコード
            L_sbSQL.AppendLine("HD.MDATA_NO,  ")
            L_sbSQL.AppendLine("'' AS DENKU_CD  ")
            L_sbSQL.AppendLine("FROM  ")
            L_sbSQL.AppendLine("D01_MIT_HD AS HD ")
            L_sbSQL.AppendLine("LEFT JOIN D02_MIT_BD AS BD ON ")
            L_sbSQL.AppendLine("BD.MDATA_NO = HD.MDATA_NO AND ")
            L_sbSQL.AppendLine("BD.KAISYA_CD = HD.KAISYA_CD ")
            L_sbSQL.AppendLine("WHERE  ")
            ' Estimates need only a slip date on or before the cutoff; no closing or balance check
            ' applies.
            L_sbSQL.AppendLine("HD.DEN_YMD <= '" & m_DelSetlYmd & "' AND  ")
            L_sbSQL.AppendLine("HD.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            If FK01.gcnnMain.RunSql(L_sbSQL.ToString, 0) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "削除対象ワークの更新に失敗しました（見積）"
                GoTo InsertDelWK_Mit_EndSub
            End If

            L_intRtn = 0

        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                objStack.GetMethod.ReflectedType.ToString() & vbCrLf &
                objStack.GetMethod.Name
        End Try

InsertDelWK_Mit_EndSub:

        Return L_intRtn

    End Function

    ''' <summary>
    ''' 削除伝票ワークに受注伝票の追加
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    Private Function InsertDelWK_Jyu(ByRef PO_ErrMsg As String) As Integer

        Dim L_intRtn As Integer = -255
        Dim L_sbSQL As New System.Text.StringBuilder

        Try

            PO_ErrMsg = ""

            L_sbSQL.Length = 0
            L_sbSQL.AppendLine("INSERT INTO WC30_DEL_DENPYO   ")

            ' There is no DISTINCT, and the sales subquery groups per billing customer code. An
            ' order whose sales carry two codes that both pass the closing test is therefore
            ' written twice.
            L_sbSQL.AppendLine("SELECT ")
            L_sbSQL.AppendLine("'" & FK01.gstrKaiCd & "',  ")
            L_sbSQL.AppendLine("'4',  ")          '第2EDI誤データコード
            L_sbSQL.AppendLine("HD.JDATA_NO, ")
            L_sbSQL.AppendLine("'' AS DENKU_CD  ")
            L_sbSQL.AppendLine("FROM D06_JYU_HD AS HD ")
            L_sbSQL.AppendLine("LEFT JOIN ")
            L_sbSQL.AppendLine("( ")
            ' Collects orders that still have an unshipped line: SYUKKA_FL other than 1 on a line
            ' numbered below FK01.gunyTAX_LAST_LINE_NO. The WHERE keeps only orders absent from
            ' this list. A NULL SYUKKA_FL does not satisfy <> 1, so such a line does not block.
            L_sbSQL.AppendLine("SELECT DISTINCT JDATA_NO FROM D07_JYU_BD ")
            L_sbSQL.AppendLine("WHERE  ")
            L_sbSQL.AppendLine("SYUKKA_FL <>" & 1 & " AND ")
            L_sbSQL.AppendLine("LINE_NO < " & FK01.gunyTAX_LAST_LINE_NO & " AND ")
            L_sbSQL.AppendLine("KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            L_sbSQL.AppendLine(") AS BD ON  ")
            L_sbSQL.AppendLine("HD.JDATA_NO =BD.JDATA_NO and ")
            L_sbSQL.AppendLine("HD.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            L_sbSQL.AppendLine("LEFT JOIN( ")
            L_sbSQL.AppendLine("SELECT ")
            L_sbSQL.AppendLine("SEQSK_CD, ")
            L_sbSQL.AppendLine("JDATA_NO, ")
            ' Finds the latest closing date among the sales carrying each order number, per
            ' billing customer code. Sales with JDATA_NO 0 are left out.
            L_sbSQL.AppendLine("MAX(SIME_YMD) AS MAX_SIME_YMD  ")
            L_sbSQL.AppendLine("FROM D11_URI_HD ")
            L_sbSQL.AppendLine("WHERE  ")
            L_sbSQL.AppendLine("JDATA_NO <>0 AND ")
            L_sbSQL.AppendLine("KAISYA_CD ='" & FK01.gstrKaiCd & "' ")
            L_sbSQL.AppendLine("GROUP BY  ")
            L_sbSQL.AppendLine("SEQSK_CD,JDATA_NO ")
            L_sbSQL.AppendLine(") AS D11 ON ")
            L_sbSQL.AppendLine("D11.JDATA_NO = HD.JDATA_NO AND  ")
            L_sbSQL.AppendLine("HD.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")

            L_sbSQL.AppendLine("LEFT JOIN M63_SEQSK_ZAN AS M63 ON  ")
            L_sbSQL.AppendLine("M63.SEQSK_CD = D11.SEQSK_CD AND  ")
            L_sbSQL.AppendLine("M63.KAISYA_CD = '" & FK01.gstrKaiCd & "'  ")
            L_sbSQL.AppendLine("WHERE  ")
            ' The order's own slip date is compared with the raw cutoff, without Com06_DDto99.
            L_sbSQL.AppendLine("HD.DEN_YMD <= '" & m_DelSetlYmd & "' AND ")
            L_sbSQL.AppendLine("HD.KAISYA_CD ='" & FK01.gstrKaiCd & "' AND ")
            ' An order with no sales row, or whose customer has no M63_SEQSK_ZAN row, gets NULL
            ' and fails this test. So only orders whose every sale closed on or before ST_SEZN_YMD
            ' qualify.
            L_sbSQL.AppendLine("D11.MAX_SIME_YMD<= M63.ST_SEZN_YMD AND ")
            L_sbSQL.AppendLine("BD.JDATA_NO IS NULL ")

            If FK01.gcnnMain.RunSql(L_sbSQL.ToString, 0) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "削除対象ワークの更新に失敗しました（受注）"
                GoTo InsertDelWK_Jyu_EndSub
            End If

            L_intRtn = 0

        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                objStack.GetMethod.ReflectedType.ToString() & vbCrLf &
                objStack.GetMethod.Name
        End Try

InsertDelWK_Jyu_EndSub:

        Return L_intRtn

    End Function

    ''' <summary>
    ''' 削除伝票ワークに仕入伝票の追加
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    Private Function InsertDelWK_Sir(ByRef PO_ErrMsg As String) As Integer

        Dim L_intRtn As Integer = -255
        Dim L_sbSQL As New System.Text.StringBuilder

        Try

            PO_ErrMsg = ""

            L_sbSQL.Length = 0
            L_sbSQL.AppendLine("INSERT INTO WC30_DEL_DENPYO   ")


            ' Applies the same selection as InsertDelWK_Uri to purchases: M64_SIHSK_ZAN and
            ' ST_SHZN_YMD stand in for the billing tables, D33_SIR_HENKYAK supplies the returns,
            ' and the kind written is '1'.
            L_sbSQL.AppendLine("SELECT  ")
            L_sbSQL.AppendLine("'" & FK01.gstrKaiCd & "',  ")
            L_sbSQL.AppendLine("'1',  ")      '第2EDI誤データコード
            L_sbSQL.AppendLine("HD.DATA_NO,  ")
            L_sbSQL.AppendLine("'' AS DENKU_CD  ")
            L_sbSQL.AppendLine("FROM D31_SIR_HD AS HD  ")
            L_sbSQL.AppendLine("LEFT JOIN M64_SIHSK_ZAN AS ZAN ON ")
            L_sbSQL.AppendLine("ZAN.SIHSK_CD = HD.SIHSK_CD AND  ")
            L_sbSQL.AppendLine("ZAN.KAISYA_CD = HD.KAISYA_CD ")

            '仕入返品分を含めて仕入残が残っている場合は処理しない
            L_sbSQL.AppendLine("LEFT JOIN ")
            L_sbSQL.AppendLine("( ")
            L_sbSQL.AppendLine("SELECT  ")
            L_sbSQL.AppendLine("ZAN.DATA_NO,SUM(ZAN.ZAN_SUR) AS ZAN_SUR ")
            L_sbSQL.AppendLine("FROM ")
            L_sbSQL.AppendLine("( ")
            L_sbSQL.AppendLine("SELECT  ")
            L_sbSQL.AppendLine("D32.KAISYA_CD, ")
            L_sbSQL.AppendLine("D32.DATA_NO, ")
            L_sbSQL.AppendLine("D32.MEI_SEQ, ")
            L_sbSQL.AppendLine("D32.SUR, ")
            L_sbSQL.AppendLine("ISNULL(HEN.HENK_SUR,0) AS HENK_SUR, ")
            ' For example, a purchase with one '001' line of 8 and returns of 8 has 0 remaining
            ' and qualifies; a return of only 5 leaves 3 and keeps it out.
            L_sbSQL.AppendLine("D32.SUR - ISNULL(HEN.HENK_SUR,0) AS ZAN_SUR ")
            L_sbSQL.AppendLine("FROM ")
            L_sbSQL.AppendLine("D32_SIR_BD AS D32 ")
            L_sbSQL.AppendLine("LEFT JOIN ")
            L_sbSQL.AppendLine("( ")
            L_sbSQL.AppendLine("SELECT  ")
            L_sbSQL.AppendLine("KAISYA_CD, ")
            L_sbSQL.AppendLine("DATA_NO, ")
            L_sbSQL.AppendLine("MEI_SEQ, ")
            L_sbSQL.AppendLine("SUM(HENK_SUR) AS HENK_SUR ")
            L_sbSQL.AppendLine("FROM  ")
            L_sbSQL.AppendLine("D33_SIR_HENKYAK ")
            L_sbSQL.AppendLine("WHERE  ")
            L_sbSQL.AppendLine("KAISYA_CD='" & FK01.gstrKaiCd & "' ")
            L_sbSQL.AppendLine("GROUP BY  ")
            L_sbSQL.AppendLine("KAISYA_CD,DATA_NO,MEI_SEQ ")

            L_sbSQL.AppendLine(") AS HEN ON  ")
            L_sbSQL.AppendLine("HEN.DATA_NO = D32.DATA_NO AND ")
            L_sbSQL.AppendLine("HEN.MEI_SEQ = D32.MEI_SEQ AND ")
            L_sbSQL.AppendLine("HEN.KAISYA_CD = D32.KAISYA_CD ")
            L_sbSQL.AppendLine("WHERE  ")
            L_sbSQL.AppendLine("D32.HIN_SYU_CD='001' AND ")
            L_sbSQL.AppendLine("D32.KAISYA_CD= '" & FK01.gstrKaiCd & "' ")
            L_sbSQL.AppendLine(") AS ZAN ")
            L_sbSQL.AppendLine("GROUP BY ZAN.DATA_NO ")
            L_sbSQL.AppendLine(" ) AS HEN_ZAN ON  ")

            L_sbSQL.AppendLine(" HEN_ZAN.DATA_NO= HD.DATA_NO ")
            L_sbSQL.AppendLine("WHERE  ")
            ' NULL covers purchases with no '001' line. A purchase whose payee has no
            ' M64_SIHSK_ZAN row fails the next test because ST_SHZN_YMD is NULL.
            L_sbSQL.AppendLine("(HEN_ZAN.ZAN_SUR <=0 OR HEN_ZAN.ZAN_SUR IS NULL) AND  ")
            L_sbSQL.AppendLine("HD.KAISYA_CD = '" & FK01.gstrKaiCd & "' AND  ")
            L_sbSQL.AppendLine("HD.SIME_YMD <= ZAN.ST_SHZN_YMD AND  ")

            ' Same date switch as in InsertDelWK_Uri: HAIT_YMD or DEN_YMD, chosen by
            ' FK01.gunyZAIKO_KJN.
            If FK01.gunyZAIKO_KJN = FKDef.genmZaikoKjn.HaitYmd Then
                L_sbSQL.AppendLine("HD.HAIT_YMD <= '" & Com06_DDto99(m_DelSetlYmd) & "' ")
            Else    '伝票日付
                L_sbSQL.AppendLine("HD.DEN_YMD <= '" & Com06_DDto99(m_DelSetlYmd) & "' ")
            End If

            If FK01.gcnnMain.RunSql(L_sbSQL.ToString, 0) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "削除対象ワークの更新に失敗しました（仕入）"
                GoTo InsertDelWK_Sir_EndSub
            End If

            L_intRtn = 0

        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                objStack.GetMethod.ReflectedType.ToString() & vbCrLf &
                objStack.GetMethod.Name
        End Try

InsertDelWK_Sir_EndSub:

        Return L_intRtn

    End Function

    ''' <summary>
    ''' 削除伝票ワークに発注伝票の追加
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    Private Function InsertDelWK_Htu(ByRef PO_ErrMsg As String) As Integer

        Dim L_intRtn As Integer = -255
        Dim L_sbSQL As New System.Text.StringBuilder

        Try

            PO_ErrMsg = ""

            L_sbSQL.Length = 0
            L_sbSQL.AppendLine("INSERT INTO WC30_DEL_DENPYO   ")

            ' Mirrors InsertDelWK_Jyu for purchase orders, writing kind '0'. Lines with NYUUKA_FL
            ' other than 1 below FK01.gunyTAX_LAST_LINE_NO block an order, and every purchase
            ' carrying its number must have closed by the payee's ST_SHZN_YMD.
            L_sbSQL.AppendLine("SELECT ")
            L_sbSQL.AppendLine("'" & FK01.gstrKaiCd & "',  ")
            L_sbSQL.AppendLine("'0',  ")          '第2EDI誤データコード
            L_sbSQL.AppendLine("HD.HDATA_NO, ")
            L_sbSQL.AppendLine("'' AS DENKU_CD  ")
            L_sbSQL.AppendLine("FROM D21_HTU_HD AS HD ")
            L_sbSQL.AppendLine("LEFT JOIN ")
            L_sbSQL.AppendLine("( ")
            L_sbSQL.AppendLine("SELECT DISTINCT HDATA_NO FROM D22_HTU_BD ")
            L_sbSQL.AppendLine("WHERE  ")
            L_sbSQL.AppendLine("NYUUKA_FL <>" & 1 & " AND ")
            L_sbSQL.AppendLine("LINE_NO < " & FK01.gunyTAX_LAST_LINE_NO & " AND ")
            L_sbSQL.AppendLine("KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            L_sbSQL.AppendLine(") AS BD ON  ")
            L_sbSQL.AppendLine("HD.HDATA_NO =BD.HDATA_NO and ")
            L_sbSQL.AppendLine("HD.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            L_sbSQL.AppendLine("LEFT JOIN( ")
            L_sbSQL.AppendLine("SELECT ")
            L_sbSQL.AppendLine("SIHSK_CD, ")
            L_sbSQL.AppendLine("HDATA_NO, ")
            L_sbSQL.AppendLine("MAX(SIME_YMD) AS MAX_SIME_YMD  ")
            L_sbSQL.AppendLine("FROM D31_SIR_HD ")
            L_sbSQL.AppendLine("WHERE  ")
            L_sbSQL.AppendLine("HDATA_NO <>0 AND ")
            L_sbSQL.AppendLine("KAISYA_CD ='" & FK01.gstrKaiCd & "' ")
            L_sbSQL.AppendLine("GROUP BY  ")
            L_sbSQL.AppendLine("SIHSK_CD,HDATA_NO ")
            L_sbSQL.AppendLine(") AS D31 ON ")
            L_sbSQL.AppendLine("D31.HDATA_NO = HD.HDATA_NO AND  ")
            L_sbSQL.AppendLine("HD.KAISYA_CD ='" & FK01.gstrKaiCd & "' ")

            L_sbSQL.AppendLine("LEFT JOIN M64_SIHSK_ZAN AS M64 ON  ")
            L_sbSQL.AppendLine("M64.SIHSK_CD = D31.SIHSK_CD AND  ")
            L_sbSQL.AppendLine("M64.KAISYA_CD = '" & FK01.gstrKaiCd & "'  ")
            L_sbSQL.AppendLine("WHERE  ")
            L_sbSQL.AppendLine("HD.DEN_YMD <= '" & m_DelSetlYmd & "' AND ")
            L_sbSQL.AppendLine("HD.KAISYA_CD ='" & FK01.gstrKaiCd & "' AND ")
            ' An order with no purchase carrying its number gets NULL here and is not selected.
            L_sbSQL.AppendLine("D31.MAX_SIME_YMD<= M64.ST_SHZN_YMD AND ")
            L_sbSQL.AppendLine("BD.HDATA_NO IS NULL ")

            If FK01.gcnnMain.RunSql(L_sbSQL.ToString, 0) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "削除対象ワークの更新に失敗しました（発注）"
                GoTo InsertDelWK_Htu_EndSub
            End If

            L_intRtn = 0

        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                objStack.GetMethod.ReflectedType.ToString() & vbCrLf &
                objStack.GetMethod.Name
        End Try

InsertDelWK_Htu_EndSub:

        Return L_intRtn

    End Function

    ''' <summary>
    ''' 削除する入出庫伝票ワークに入出庫伝票の追加
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    Private Function InsertDelWK_Nsk(ByRef PO_ErrMsg As String) As Integer

        Dim L_intRtn As Integer = -255
        Dim L_sbSQL As New System.Text.StringBuilder

        Try

            PO_ErrMsg = ""

            L_sbSQL.Length = 0
            L_sbSQL.AppendLine("INSERT INTO WC30_DEL_DENPYO   ")
            ' As in InsertDelWK_Mit, the line join only multiplies rows and DISTINCT folds them
            ' back to one per slip. The slip date against the cutoff is the only test.
            L_sbSQL.AppendLine("SELECT DISTINCT  ")
            L_sbSQL.AppendLine("'" & FK01.gstrKaiCd & "',  ")
            L_sbSQL.AppendLine("'7',  ")       '第2EDI誤データコード
            L_sbSQL.AppendLine("HD.DATA_NO,  ")
            L_sbSQL.AppendLine("'' AS DENKU_CD  ")
            L_sbSQL.AppendLine("FROM  ")
            L_sbSQL.AppendLine("D41_NYUSYU_HD AS HD ")
            L_sbSQL.AppendLine("LEFT JOIN D42_NYUSYU_BD AS BD ON ")
            L_sbSQL.AppendLine("BD.DATA_NO = HD.DATA_NO AND ")
            L_sbSQL.AppendLine("BD.KAISYA_CD = HD.KAISYA_CD ")
            L_sbSQL.AppendLine("WHERE  ")
            L_sbSQL.AppendLine("HD.DEN_YMD <= '" & m_DelSetlYmd & "' AND  ")
            L_sbSQL.AppendLine("HD.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            If FK01.gcnnMain.RunSql(L_sbSQL.ToString, 0) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "削除対象ワークの更新に失敗しました（入出庫）"
                GoTo InsertDelWK_Nsk_EndSub
            End If
            L_intRtn = 0

        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                objStack.GetMethod.ReflectedType.ToString() & vbCrLf &
                objStack.GetMethod.Name
        End Try

InsertDelWK_Nsk_EndSub:

        Return L_intRtn

    End Function

    ''' <summary>
    ''' 削除入金伝票ワークに入金伝票の追加
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    Private Function InsertDelWK_Nyk(ByRef PO_ErrMsg As String) As Integer

        Dim L_intRtn As Integer = -255
        Dim L_sbSQL As New System.Text.StringBuilder

        Try

            PO_ErrMsg = ""

            L_sbSQL.Length = 0
            L_sbSQL.AppendLine("INSERT INTO WC30_DEL_DENPYO   ")

            L_sbSQL.AppendLine("SELECT  ")
            L_sbSQL.AppendLine("'" & FK01.gstrKaiCd & "',  ")
            L_sbSQL.AppendLine("'6',  ")      '第2EDI誤データコード
            L_sbSQL.AppendLine("HD.DATA_NO,  ")
            L_sbSQL.AppendLine("'' AS DENKU_CD  ")
            L_sbSQL.AppendLine("FROM D71_NYUKN_HD AS HD  ")
            ' Payments join the billing customer's M63_SEQSK_ZAN row; with no such row,
            ' ST_SEZN_YMD is NULL and the payment is not selected.
            L_sbSQL.AppendLine("LEFT JOIN M63_SEQSK_ZAN AS ZAN ON ")
            L_sbSQL.AppendLine("ZAN.SEQSK_CD = HD.SEQSK_CD AND  ")
            L_sbSQL.AppendLine("ZAN.KAISYA_CD = HD.KAISYA_CD ")

            L_sbSQL.AppendLine("WHERE  ")
            L_sbSQL.AppendLine("HD.KAISYA_CD = '" & FK01.gstrKaiCd & "' AND  ")
            L_sbSQL.AppendLine("HD.SIME_YMD <= ZAN.ST_SEZN_YMD AND  ")
            ' Both limits apply to the closing date: on or before the customer's ST_SEZN_YMD, and
            ' on or before the cutoff after Com06_DDto99. Payments failing either can still be
            ' taken by the DEN_YMD pass in DelNykData.
            L_sbSQL.AppendLine("HD.SIME_YMD <= '" & Com06_DDto99(m_DelSetlYmd) & "' ")

            If FK01.gcnnMain.RunSql(L_sbSQL.ToString, 0) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "削除対象ワークの更新に失敗しました（入金）"
                GoTo InsertDelWK_Nyk_EndSub
            End If

            L_intRtn = 0

        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                objStack.GetMethod.ReflectedType.ToString() & vbCrLf &
                objStack.GetMethod.Name
        End Try

InsertDelWK_Nyk_EndSub:

        Return L_intRtn

    End Function

    ''' <summary>
    ''' 削除支払伝票ワークに支払伝票の追加
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    Private Function InsertDelWK_Sha(ByRef PO_ErrMsg As String) As Integer

        Dim L_intRtn As Integer = -255
        Dim L_sbSQL As New System.Text.StringBuilder

        Try

            PO_ErrMsg = ""

            L_sbSQL.Length = 0
            L_sbSQL.AppendLine("INSERT INTO WC30_DEL_DENPYO   ")

            ' Outgoing payments use the same two closing-date limits as InsertDelWK_Nyk, but with
            ' the payee's M64_SIHSK_ZAN row and ST_SHZN_YMD, and are written as kind '3'.
            L_sbSQL.AppendLine("SELECT  ")
            L_sbSQL.AppendLine("'" & FK01.gstrKaiCd & "',  ")
            L_sbSQL.AppendLine("'3',  ")      '第2EDI誤データコード
            L_sbSQL.AppendLine("HD.DATA_NO,  ")
            L_sbSQL.AppendLine("'' AS DENKU_CD  ")
            L_sbSQL.AppendLine("FROM D81_SHA_HD AS HD  ")
            L_sbSQL.AppendLine("LEFT JOIN M64_SIHSK_ZAN AS ZAN ON ")
            L_sbSQL.AppendLine("ZAN.SIHSK_CD = HD.SIHSK_CD AND  ")
            L_sbSQL.AppendLine("ZAN.KAISYA_CD = HD.KAISYA_CD ")

            L_sbSQL.AppendLine("WHERE  ")
            L_sbSQL.AppendLine("HD.KAISYA_CD = '" & FK01.gstrKaiCd & "' AND  ")
            L_sbSQL.AppendLine("HD.SIME_YMD <= ZAN.ST_SHZN_YMD AND  ")
            L_sbSQL.AppendLine("HD.SIME_YMD <= '" & Com06_DDto99(m_DelSetlYmd) & "' ")

            If FK01.gcnnMain.RunSql(L_sbSQL.ToString, 0) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "削除対象ワークの更新に失敗しました（支払）"
                GoTo InsertDelWK_Sha_EndSub
            End If

            L_intRtn = 0

        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                objStack.GetMethod.ReflectedType.ToString() & vbCrLf &
                objStack.GetMethod.Name
        End Try

InsertDelWK_Sha_EndSub:

        Return L_intRtn

    End Function

    ''' <summary>
    ''' 削除修理伝票ワークに修理伝票の追加
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    Private Function InsertDelWK_Syuri(ByRef PO_ErrMsg As String) As Integer

        Dim L_intRtn As Integer = -255
        Dim L_sbSQL As New System.Text.StringBuilder

        Try

            PO_ErrMsg = ""

            L_sbSQL.Length = 0
            L_sbSQL.AppendLine("INSERT INTO WC30_DEL_DENPYO   ")

            ' Repairs with URI_DATA_NO 0 qualify in two ways: SYURI_STATE 0 with a slip date on or
            ' before the cutoff, or SYURI_STATE 10 with an end date on or before it. No other
            ' state is selected.
            L_sbSQL.AppendLine("SELECT DISTINCT ")
            L_sbSQL.AppendLine("'" & FK01.gstrKaiCd & "' AS KAISYA_CD, ")
            L_sbSQL.AppendLine("'A', ")     '第2EDI誤データコード
            L_sbSQL.AppendLine("A.DATA_NO, ")
            L_sbSQL.AppendLine("'' AS DENKU_CD ")

            L_sbSQL.AppendLine("FROM  ")
            L_sbSQL.AppendLine("(  ")
            L_sbSQL.AppendLine("SELECT DATA_NO FROM D61_SYURI  ")
            L_sbSQL.AppendLine("WHERE  ")
            L_sbSQL.AppendLine("URI_DATA_NO = 0 AND ")
            L_sbSQL.AppendLine("SYURI_STATE = " & 0 & " AND ")
            L_sbSQL.AppendLine("DEN_YMD<='" & m_DelSetlYmd & "' AND ")
            L_sbSQL.AppendLine("KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            ' UNION already drops numbers found by both halves, and the outer DISTINCT keeps one
            ' work row per repair number.
            L_sbSQL.AppendLine("UNION  ")

            L_sbSQL.AppendLine("SELECT DATA_NO FROM D61_SYURI  ")
            L_sbSQL.AppendLine("WHERE  ")
            L_sbSQL.AppendLine("URI_DATA_NO = 0 AND ")
            L_sbSQL.AppendLine("SYURI_STATE = " & 10 & " AND ")
            L_sbSQL.AppendLine("END_YMD<='" & m_DelSetlYmd & "' AND ")
            L_sbSQL.AppendLine("KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            L_sbSQL.AppendLine(") AS A  ")

            If FK01.gcnnMain.RunSql(L_sbSQL.ToString, 0) <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "削除対象ワークの更新に失敗しました（修理）"
                GoTo InsertDelWK_Syuri_EndSub
            End If

            L_intRtn = 0

        Catch ex As Exception
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                objStack.GetMethod.ReflectedType.ToString() & vbCrLf &
                objStack.GetMethod.Name
        End Try

InsertDelWK_Syuri_EndSub:

        Return L_intRtn

    End Function

End Module
