''' <summary>
''' Rebuilds per-warehouse, per-item stock balances as of m_DelSetlYmd for the company in
''' FK01.gstrKaiCd, using WC30_ZAIKO as a scratch table. SetZaikoZan is the only public member. It
''' runs the private steps in a fixed order and stops at the first one that does not return 0. The
''' steps sum R31_SOUKO_HIN movements into the work table, fill the last-purchase date, slip, line
''' and unit price from D31_SIR_HD and D32_SIR_BD, choose a unit price, recompute amounts, keep the
''' nonzero rows in m_dsZaiko, move the start date in C15_UNYO, and finally replace the
''' opening-balance rows in R31_SOUKO_HIN with those kept rows. Most later steps read columns
''' written by earlier ones. Every step returns 0 or -255 and reports through the ByRef PO_ErrMsg.
''' </summary>
Module MDL_C30_002
    'Module 名    ：MDL_C30_002
    'タイトル     ：在庫管理関連モジュール

    '月末処理で使用される在庫関連処理のみ

    Private MonthlyAvgYM As String
    ''' <summary>
    ''' Carries the kept rows from GetZaikoNormal to ReCreateZaikoZan; SetZaikoZan replaces it with
    ''' a new DataSet on each run, so no table from an earlier run is read.
    ''' </summary>
    Private m_dsZaiko As DataSet

    ''' <summary>
    ''' Returns 0 only when every step succeeds, otherwise -255, with PO_ErrMsg set by the failing
    ''' step or by the catch below. Nothing here reverts steps that already ran when a later one
    ''' fails, so by the time ReCreateZaikoZan runs, the new start date has already been written.
    ''' </summary>
    Public Function SetZaikoZan(ByRef PO_ErrMsg As String) As Integer


        Dim sSQL As New System.Text.StringBuilder
        Dim iRet As Integer
        Dim stf As System.Diagnostics.StackFrame                'スタックフレームオブジェクト

        SetZaikoZan = -255
        Try
            m_dsZaiko = New DataSet
            sSQL.Length = 0
            ' Clears only this company's work rows, so the INSERT ... SELECT in MakeWK_All fills
            ' an empty slice and never adds to rows left from a previous run.
            sSQL.AppendLine("DELETE FROM WC30_ZAIKO WHERE KAISYA_CD ='" & SqlStr(FK01.gstrKaiCd) & "' ")

            If FK01.gcnnMain.RunSql(sSQL.ToString, 0) <> 0 Then
                PO_ErrMsg = "在庫ワークの削除に失敗しました"
                Exit Try
            End If

            ' Must come first among the steps, because every following UPDATE only fills rows that
            ' this INSERT created.
            iRet = MakeWK_All(PO_ErrMsg)        '全てのデータをワークにコピー
            If iRet <> 0 Then
                Exit Try
            End If

            iRet = MakeWK_LsrSirYmd(PO_ErrMsg) '最終仕入日の更新
            If iRet <> 0 Then
                Exit Try
            End If

            ' Keys off LSR_SIR_YMD from the step above, and LSR_LINE_NO and LSR_TANKA in turn key
            ' off LSR_DATA_NO, so these four steps must stay in this order.
            iRet = MakeWK_LsrDataNo(PO_ErrMsg) '最終仕入データNoの更新
            If iRet <> 0 Then
                Exit Try
            End If

            iRet = MakeWK_LsrLineNo(PO_ErrMsg) '最終仕入行Noの更新
            If iRet <> 0 Then
                Exit Try
            End If

            iRet = MakeWK_LsrTanka(PO_ErrMsg) '最終仕入単価の更新
            If iRet <> 0 Then
                Exit Try
            End If

            iRet = MakeWK_ZaikoTanka(PO_ErrMsg) '在庫単価の更新
            If iRet <> 0 Then
                Exit Try
            End If

            iRet = MakeWK_ZanKin(PO_ErrMsg) '残高金額の更新
            If iRet <> 0 Then
                Exit Try
            End If

            ' Reads the work table only after amounts are final; ReCreateZaikoZan later works from
            ' this in-memory copy alone.
            iRet = GetZaikoNormal(PO_ErrMsg) '通常商品の在庫集計
            If iRet <> 0 Then
                Exit Try
            End If

            ' Writes the same m_DelSetlYmd that ReCreateZaikoZan stamps on the new opening rows,
            ' which MakeWK_All admits by equality on the next run.
            iRet = SetZaikoKaisiYmd(PO_ErrMsg) '在庫開始日の更新
            If iRet <> 0 Then
                Exit Try
            End If

            iRet = ReCreateZaikoZan(PO_ErrMsg) '在庫再集計
            If iRet <> 0 Then
                Exit Try
            End If

            SetZaikoZan = 0

        Catch ex As Exception
            Dim stt As New System.Diagnostics.StackTrace       'スタックトレースオブジェクト
            ' Frame 0 of a StackTrace created here is the method running this catch, so the
            ' message names SetZaikoZan; exceptions inside the steps are caught by their own
            ' identical handlers and reported under their own names.
            stf = stt.GetFrame(0)           '呼び出し元のメソッドに関する情報を取得

            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & stf.GetMethod.ReflectedType.ToString & _
                                              ControlChars.CrLf & stf.GetMethod.Name
        End Try
        Exit Function

    End Function

    
    ''' <summary>
    ''' Fills WC30_ZAIKO with one row per warehouse and item, summing R31_SOUKO_HIN from the stored
    ''' start date to m_DelSetlYmd and copying valuation columns from M52_HIN. The LEFT JOIN keeps
    ''' items that have no M52_HIN row; their TANA_HOU and price columns are NULL, which later
    ''' leaves their TANKA NULL.
    ''' </summary>
    Private Function MakeWK_All(ByRef PO_ErrMsg As String) As Integer
        'Module 名    ：MDL_C30_002
        'Module 名    ：MakeWK_All
        'タイトル     ：在庫関連のワーク作成
        '仕様         ：全てのデータをワークにコピー
        '機能説明     ：
        '関連Module   ：
        '入力         ：
        '戻り値       ：0   = 正常終了　        -255  = 異常終了
        '備考         ：
        '
        '作成日付     ：
        '変更履歴     ：

        ' 変数定義
        Dim sSQL As New System.Text.StringBuilder
        Dim stf As System.Diagnostics.StackFrame                'スタックフレームオブジェクト


        MakeWK_All = -255

        Try
            PO_ErrMsg = ""
            sSQL.Length = 0

            sSQL.AppendLine("INSERT WC30_ZAIKO ")
            sSQL.AppendLine("( ")
            sSQL.AppendLine("KAISYA_CD, ")
            sSQL.AppendLine("SOUKO_CD, ")
            sSQL.AppendLine("HIN_CD, ")
            sSQL.AppendLine("ZAN_SUR, ")
            sSQL.AppendLine("ZAN_KIN, ")
            sSQL.AppendLine("TANA_HOU, ")
            sSQL.AppendLine("KNG_HSU_FL, ")
            sSQL.AppendLine("ZAIKO_TNK_NUKI, ")
            sSQL.AppendLine("HGEN_TNK_NUKI, ")
            sSQL.AppendLine("HSIR_TNK_NUKI, ")
            sSQL.AppendLine("TRK_YMD, ")
            sSQL.AppendLine("MNT_YMD, ")
            sSQL.AppendLine("INPMAN, ")
            sSQL.AppendLine("CNTER ")
            sSQL.AppendLine(") ")

            sSQL.AppendLine("SELECT  ")

            sSQL.AppendLine("'" & SqlStr(FK01.gstrKaiCd) & "' AS KAISYA_CD, ")
            sSQL.AppendLine("R31.SOUKO_CD, ")
            sSQL.AppendLine("R31.HIN_CD, ")
            ' Each row is rounded to gKetaSUR_SYOSU_CALC places before summing: at 2 places,
            ' quantities 1.004 and 1.004 give 1.00 + 1.00 = 2.00, not the 2.01 that rounding the
            ' 2.008 total would give.
            sSQL.AppendLine("SUM(ROUND(R31.SUR," & FK01.gKetaSUR_SYOSU_CALC & ")) AS ZAN_SUR, ")
            ' This sum is only provisional: MakeWK_ZanKin overwrites ZAN_KIN on every row of the
            ' company with quantity times unit price.
            sSQL.AppendLine("SUM(R31.ZEIOFF) AS ZAN_KIN, ")
            sSQL.AppendLine("M52.TANA_HOU, ")
            '追加　在庫評価方法、確定平均法フラグ
            sSQL.AppendLine("M52.KNG_HSU_FL, ")
            sSQL.AppendLine("M52.ZAIKO_TNK_NUKI, ")
            sSQL.AppendLine("M52.HGEN_TNK_NUKI, ")
            sSQL.AppendLine("M52.HSIR_TNK_NUKI, ")
            sSQL.AppendLine("GETDATE(), ")
            sSQL.AppendLine("GETDATE(), ")
            sSQL.AppendLine("'" & SqlStr(FK01.gstrInpMan) & "', ")
            sSQL.AppendLine("1 ")
            sSQL.AppendLine("FROM R31_SOUKO_HIN AS R31 ")
            sSQL.AppendLine("LEFT JOIN M52_HIN AS M52 ON ")
            sSQL.AppendLine("M52.HIN_CD = R31.HIN_CD AND  ")
            sSQL.AppendLine("M52.KAISYA_CD = R31.KAISYA_CD ")
            sSQL.AppendLine("WHERE  ")
            ' Chooses which date bounds the range, movement date or slip date. The upper end is
            ' inclusive; on the start date only opening-balance rows are taken.
            If FK01.gunyZAIKO_KJN = FKDef.genmZaikoKjn.HaitYmd Then
                ' Last month's opening-balance rows are dated the closing date, and that date
                ' becomes the next start date. On that date only those rows are taken, so the
                ' carried-forward balance comes back in as one more movement and the movements
                ' already in it are not summed again. Those rows are deleted
                ' only in ReCreateZaikoZan, after this copy has summed them.
                sSQL.AppendLine("(R31.INOUT_YMD > '" & SqlStr(FK01.gunyZAIKO_KAISI_YMD) & "' OR (R31.INOUT_YMD = '" & SqlStr(FK01.gunyZAIKO_KAISI_YMD) & "' AND R31.DEN_BNR_CD = '' AND R31.DATA_NO = 0 AND R31.DENKU_CD = '')) AND ")
                sSQL.AppendLine("R31.INOUT_YMD <= '" & SqlStr(m_DelSetlYmd) & "' AND ")
            Else
                ' Any gunyZAIKO_KJN other than HaitYmd lands here and applies the same start-date
                ' rule to DEN_YMD instead of INOUT_YMD; ReCreateZaikoZan fills both dates on
                ' opening rows, so they are found under either setting.
                sSQL.AppendLine("(R31.DEN_YMD > '" & SqlStr(FK01.gunyZAIKO_KAISI_YMD) & "' OR (R31.DEN_YMD = '" & SqlStr(FK01.gunyZAIKO_KAISI_YMD) & "' AND R31.DEN_BNR_CD = '' AND R31.DATA_NO = 0 AND R31.DENKU_CD = '')) AND ")
                sSQL.AppendLine("R31.DEN_YMD <= '" & SqlStr(m_DelSetlYmd) & "' AND ")
            End If

            ' Rows with HIN_SYU_CD '001' or DEN_BNR_CD 'A' never reach the work table and so get
            ' no balance row; opening rows written by ReCreateZaikoZan carry '' in both columns
            ' and pass both tests.
            sSQL.AppendLine(" R31.HIN_SYU_CD <> '001' AND ")
            sSQL.AppendLine(" R31.DEN_BNR_CD <> 'A' AND ")
            sSQL.AppendLine("R31.KAISYA_CD ='" & SqlStr(FK01.gstrKaiCd) & "' ")
            sSQL.AppendLine("GROUP BY  ")
            sSQL.AppendLine("R31.SOUKO_CD, ")
            sSQL.AppendLine("R31.HIN_CD, ")
            sSQL.AppendLine("M52.TANA_HOU, ")
            sSQL.AppendLine("M52.KNG_HSU_FL, ")
            sSQL.AppendLine("M52.ZAIKO_TNK_NUKI, ")
            sSQL.AppendLine("M52.HGEN_TNK_NUKI, ")
            sSQL.AppendLine("M52.HSIR_TNK_NUKI ")

            If FK01.gcnnMain.RunSql(sSQL.ToString, 0) <> 0 Then
                PO_ErrMsg = "在庫ワークの作成に失敗しました"
                Exit Try
            End If

            MakeWK_All = 0
        Catch ex As Exception

            Dim stt As New System.Diagnostics.StackTrace       'スタックトレースオブジェクト
            stf = stt.GetFrame(0)           '呼び出し元のメソッドに関する情報を取得

            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & stf.GetMethod.ReflectedType.ToString & _
                                              ControlChars.CrLf & stf.GetMethod.Name
        End Try

    End Function
    ''' <summary>
    ''' For TANA_HOU 1 rows, sets LSR_SIR_YMD to the latest DEN_YMD up to m_DelSetlYmd among
    ''' purchase lines for the item whose DENKU_CD has TANKA_UPD_FL 1 in C06_DENKU. The match is on
    ''' HIN_CD and company only, so every warehouse row of an item gets the same date, and rows with
    ''' no qualifying purchase are left as the insert made them.
    ''' </summary>
    Private Function MakeWK_LsrSirYmd(ByRef PO_ErrMsg As String) As Integer
        'Module 名    ：MDL_C30_002
        'Module 名    ：MakeWK_LsrSirYmd
        'タイトル     ：在庫ワークの最終仕入日更新処理
        '                      
        '仕様         ：
        '機能説明     ：
        '関連Module   ：
        '入力         ：
        '戻り値       ：0   = 正常終了　        -255  = 異常終了
        '備考         ：
        '
        '作成日付     ：08/11/12
        '変更履歴     ：
        '             　

        ' 変数定義
        Dim sSQL As New System.Text.StringBuilder

        Dim stf As System.Diagnostics.StackFrame                'スタックフレームオブジェクト

        MakeWK_LsrSirYmd = -255

        Try
            PO_ErrMsg = ""

            sSQL.Length = 0
            sSQL.AppendLine("UPDATE WC30_ZAIKO SET")
            sSQL.AppendLine(" LSR_SIR_YMD = S1.MAX_SIR_YMD ")
            sSQL.AppendLine("FROM")
            sSQL.AppendLine(" WC30_ZAIKO AS WK ")
            sSQL.AppendLine(" INNER JOIN (")
            sSQL.AppendLine("SELECT")
            sSQL.AppendLine(" WK.HIN_CD,")
            ' The inner join to WK repeats each purchase line once per warehouse row of the item;
            ' MAX is unaffected by those duplicates.
            sSQL.AppendLine(" MAX(SH.DEN_YMD) AS MAX_SIR_YMD ")
            sSQL.AppendLine("FROM")
            sSQL.AppendLine(" D31_SIR_HD AS SH ")
            sSQL.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
            sSQL.AppendLine(" SH.DATA_NO = SB.DATA_NO AND SH.KAISYA_CD = SB.KAISYA_CD ")
            sSQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
            sSQL.AppendLine(" DN.TANKA_UPD_FL = " & 1 & " AND") '単価更新フラグがたっているもの
            sSQL.AppendLine(" DN.DENKU_CD = SB.DENKU_CD AND DN.KAISYA_CD = SB.KAISYA_CD ")
            sSQL.AppendLine(" INNER JOIN WC30_ZAIKO AS WK ON ")
            sSQL.AppendLine(" WK.TANA_HOU = " & 1 & " AND") '通常
            sSQL.AppendLine(" WK.HIN_CD = SB.HIN_CD AND WK.KAISYA_CD = SB.KAISYA_CD ")
            sSQL.AppendLine("WHERE")
            sSQL.AppendLine(" SH.DEN_YMD <= '" & SqlStr(m_DelSetlYmd) & "' AND")
            sSQL.AppendLine(" SH.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")

            sSQL.AppendLine("GROUP BY WK.HIN_CD ")
            sSQL.AppendLine("  ) AS S1 ON ")
            sSQL.AppendLine(" S1.HIN_CD = WK.HIN_CD ")
            sSQL.AppendLine("WHERE ")
            sSQL.AppendLine("WK.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")

            If FK01.gcnnMain.RunSql(sSQL.ToString, 0) <> 0 Then
                PO_ErrMsg = "在庫ワークの最終仕入日の更新に失敗しました。"
                Exit Try
            End If

            MakeWK_LsrSirYmd = 0
        Catch ex As Exception
            Dim stt As New System.Diagnostics.StackTrace       'スタックトレースオブジェクト
            stf = stt.GetFrame(0)           '呼び出し元のメソッドに関する情報を取得

            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & stf.GetMethod.ReflectedType.ToString & _
                                              ControlChars.CrLf & stf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Finds each item's last-purchase slip through three nested levels: the latest CHG_YMD on the
    ''' item's LSR_SIR_YMD, then the highest DATA_NO at that CHG_YMD. Example: item X has slips 101
    ''' (CHG_YMD t1) and 105 (CHG_YMD t2, later) on date D, so the innermost level yields t2 and
    ''' LSR_DATA_NO becomes 105.
    ''' </summary>
    Private Function MakeWK_LsrDataNo(ByRef PO_ErrMsg As String) As Integer
        'Module 名    ：MDL_C30_002
        'Module 名    ：MakeWK_LsrDataNo
        'タイトル     ：在庫ワークの最終仕入No更新処理
        '                      
        '仕様         ：
        '機能説明     ：
        '関連Module   ：
        '入力         ：
        '戻り値       ：0   = 正常終了　        -255  = 異常終了
        '備考         ：
        '
        '作成日付     ：08/11/12
        '変更履歴     ：
        '             　

        ' 変数定義
        Dim sSQL As New System.Text.StringBuilder

        Dim stf As System.Diagnostics.StackFrame                'スタックフレームオブジェクト

        MakeWK_LsrDataNo = -255

        Try
            PO_ErrMsg = ""

            sSQL.Length = 0
            sSQL.AppendLine("UPDATE WC30_ZAIKO SET")
            sSQL.AppendLine(" LSR_DATA_NO = S1.MAX_DATA_NO ")
            sSQL.AppendLine("FROM")
            sSQL.AppendLine(" WC30_ZAIKO AS WK ")
            sSQL.AppendLine(" INNER JOIN (")
            sSQL.AppendLine("SELECT")
            sSQL.AppendLine(" S2.HIN_CD,")
            ' Middle level: joins header and line pairs only on item and on the CHG_YMD from the
            ' innermost level, with no date or TANKA_UPD_FL condition of its own. MAX breaks ties,
            ' so if slips 101 and 105 share that CHG_YMD, 105 is stored.
            sSQL.AppendLine(" MAX(SH.DATA_NO) AS MAX_DATA_NO ")
            sSQL.AppendLine("FROM")
            sSQL.AppendLine(" D31_SIR_HD AS SH ")
            sSQL.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
            sSQL.AppendLine(" SH.DATA_NO = SB.DATA_NO AND SH.KAISYA_CD = SB.KAISYA_CD ")
            sSQL.AppendLine(" INNER JOIN (")
            sSQL.AppendLine("SELECT")
            sSQL.AppendLine(" WK.HIN_CD,")
            ' Innermost level: per item, the latest CHG_YMD among qualifying purchases dated
            ' exactly on that item's LSR_SIR_YMD; a blank or NULL LSR_SIR_YMD fails the RTRIM
            ' test, so such items get no row and keep their LSR_DATA_NO.
            sSQL.AppendLine(" MAX(SH.CHG_YMD) AS MAX_CHG_YMD ")
            sSQL.AppendLine("FROM")
            sSQL.AppendLine(" D31_SIR_HD AS SH ")
            sSQL.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
            sSQL.AppendLine(" SH.DATA_NO = SB.DATA_NO AND SH.KAISYA_CD = SB.KAISYA_CD ")
            sSQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
            sSQL.AppendLine(" DN.TANKA_UPD_FL = " & 1 & " AND") '単価更新フラグがたっているもの
            sSQL.AppendLine(" DN.DENKU_CD = SB.DENKU_CD AND DN.KAISYA_CD = SB.KAISYA_CD ")
            sSQL.AppendLine(" INNER JOIN WC30_ZAIKO AS WK ON ")
            sSQL.AppendLine(" WK.TANA_HOU = " & 1 & " AND") '通常
            sSQL.AppendLine(" RTRIM(WK.LSR_SIR_YMD) <> '' AND")
            sSQL.AppendLine(" WK.HIN_CD = SB.HIN_CD AND WK.KAISYA_CD = SB.KAISYA_CD ")
            sSQL.AppendLine("WHERE")
            sSQL.AppendLine(" SH.DEN_YMD = WK.LSR_SIR_YMD AND ")
            sSQL.AppendLine(" SH.KAISYA_CD = SB.KAISYA_CD ")
            sSQL.AppendLine("  ")
            sSQL.AppendLine("GROUP BY WK.HIN_CD ")
            sSQL.AppendLine("  ) AS S2 ON ")
            sSQL.AppendLine(" S2.HIN_CD = SB.HIN_CD AND ")
            sSQL.AppendLine(" S2.MAX_CHG_YMD = SH.CHG_YMD ")
            sSQL.AppendLine("WHERE ")
            sSQL.AppendLine(" SH.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")
            sSQL.AppendLine("GROUP BY S2.HIN_CD ")
            sSQL.AppendLine("  ) AS S1 ON ")
            sSQL.AppendLine(" S1.HIN_CD = WK.HIN_CD ")
            sSQL.AppendLine("WHERE ")
            sSQL.AppendLine("WK.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")


            If FK01.gcnnMain.RunSql(sSQL.ToString, 0) <> 0 Then
                PO_ErrMsg = "在庫ワークの最大仕入Noの更新に失敗しました。"
                Exit Try
            End If

            MakeWK_LsrDataNo = 0
        Catch ex As Exception
            Dim stt As New System.Diagnostics.StackTrace       'スタックトレースオブジェクト
            stf = stt.GetFrame(0)           '呼び出し元のメソッドに関する情報を取得

            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & stf.GetMethod.ReflectedType.ToString & _
                                              ControlChars.CrLf & stf.GetMethod.Name
        End Try

    End Function

    Private Function MakeWK_LsrLineNo(ByRef PO_ErrMsg As String) As Integer
        'Module 名    ：MDL_C30_002
        'Module 名    ：MakeWK_LsrLineNo
        'タイトル     ：在庫ワークの最終仕入行Noの更新処理
        '                      
        '仕様         ：
        '機能説明     ：
        '関連Module   ：
        '入力         ：
        '戻り値       ：0   = 正常終了　        -255  = 異常終了
        '備考         ：
        '
        '作成日付     ：08/11/12
        '変更履歴     ：
        '             　

        ' 変数定義
        Dim sSQL As New System.Text.StringBuilder

        Dim stf As System.Diagnostics.StackFrame                'スタックフレームオブジェクト

        MakeWK_LsrLineNo = -255

        Try
            PO_ErrMsg = ""
            
            sSQL.Length = 0
            sSQL.AppendLine("UPDATE WC30_ZAIKO SET")
            sSQL.AppendLine(" LSR_LINE_NO = S1.MAX_LINE_NO ")
            sSQL.AppendLine("FROM")
            sSQL.AppendLine(" WC30_ZAIKO AS WK ")
            sSQL.AppendLine(" INNER JOIN (")
            sSQL.AppendLine("SELECT")
            sSQL.AppendLine(" WK.HIN_CD,")
            sSQL.AppendLine(" MAX(SB.LINE_NO) AS MAX_LINE_NO ")
            sSQL.AppendLine("FROM")
            sSQL.AppendLine(" D31_SIR_HD AS SH ")
            sSQL.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
            sSQL.AppendLine(" SH.DATA_NO = SB.DATA_NO AND SH.KAISYA_CD = SB.KAISYA_CD ")
            sSQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
            sSQL.AppendLine(" DN.TANKA_UPD_FL = " & 1 & " AND") '単価更新フラグがたっているもの
            sSQL.AppendLine(" DN.DENKU_CD = SB.DENKU_CD AND DN.KAISYA_CD = SB.KAISYA_CD ")
            sSQL.AppendLine(" INNER JOIN WC30_ZAIKO AS WK ON ")
            sSQL.AppendLine(" WK.TANA_HOU = " & 1 & " AND") '通常
            sSQL.AppendLine(" RTRIM(WK.LSR_DATA_NO) <> 0 AND")
            sSQL.AppendLine(" WK.LSR_DATA_NO = SB.DATA_NO AND")
            sSQL.AppendLine(" WK.HIN_CD = SB.HIN_CD AND WK.KAISYA_CD = SB.KAISYA_CD ")
            sSQL.AppendLine("WHERE")
            sSQL.AppendLine(" SH.KAISYA_CD = SB.KAISYA_CD ")
            sSQL.AppendLine("GROUP BY WK.HIN_CD ")
            sSQL.AppendLine("  ) AS S1 ON ")
            sSQL.AppendLine(" S1.HIN_CD = WK.HIN_CD ")
            sSQL.AppendLine("WHERE ")
            sSQL.AppendLine("WK.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")


            If FK01.gcnnMain.RunSql(sSQL.ToString, 0) <> 0 Then
                PO_ErrMsg = "在庫ワークの最大仕入行Noの更新に失敗しました。"
                Exit Try
            End If

            MakeWK_LsrLineNo = 0
        Catch ex As Exception
            Dim stt As New System.Diagnostics.StackTrace       'スタックトレースオブジェクト
            stf = stt.GetFrame(0)           '呼び出し元のメソッドに関する情報を取得

            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & stf.GetMethod.ReflectedType.ToString & _
                                              ControlChars.CrLf & stf.GetMethod.Name
        End Try

    End Function


    ''' <summary>
    ''' Copies the unit price of the one purchase line named by LSR_DATA_NO and LSR_LINE_NO:
    ''' TANKA_ZEIOFF when the slip header's TAX_PROC_FL is 2, TANKA for any other value. Only
    ''' TANA_HOU 1 rows are touched, and rows whose line key matches no D32_SIR_BD row keep their
    ''' LSR_TANKA.
    ''' </summary>
    Private Function MakeWK_LsrTanka(ByRef PO_ErrMsg As String) As Integer
        'Module 名    ：MDL_C30_002
        'Module 名    ：MakeWK_LsrTanka
        'タイトル     ：在庫ワークの最終仕入単価の更新処理
        '                      
        '仕様         ：
        '機能説明     ：
        '関連Module   ：
        '入力         ：
        '戻り値       ：0   = 正常終了　        -255  = 異常終了
        '備考         ：
        '
        '作成日付     ：08/11/12
        '変更履歴     ：
        '             　
        ' 変数定義
        Dim sSQL As New System.Text.StringBuilder

        Dim stf As System.Diagnostics.StackFrame                'スタックフレームオブジェクト

        MakeWK_LsrTanka = -255

        Try
            PO_ErrMsg = ""
            
            sSQL.Length = 0
            sSQL.AppendLine("UPDATE WC30_ZAIKO SET")
            sSQL.AppendLine(" LSR_TANKA = ")
            sSQL.AppendLine(" CASE SH.TAX_PROC_FL  ")
            sSQL.AppendLine(" WHEN " & 2 & " THEN  ")
            sSQL.AppendLine(" SB.TANKA_ZEIOFF  ")
            sSQL.AppendLine(" ELSE ")
            sSQL.AppendLine(" SB.TANKA  ")
            sSQL.AppendLine(" END ")
            sSQL.AppendLine("FROM")
            sSQL.AppendLine(" WC30_ZAIKO AS WK ")
            sSQL.AppendLine("  INNER JOIN D32_SIR_BD AS SB ON ")
            sSQL.AppendLine(" SB.LINE_NO = WK.LSR_LINE_NO AND ")
            sSQL.AppendLine(" SB.DATA_NO = WK.LSR_DATA_NO AND ")
            sSQL.AppendLine(" SB.KAISYA_CD = WK.KAISYA_CD ")
            sSQL.AppendLine("  INNER JOIN D31_SIR_HD AS SH ON ")
            sSQL.AppendLine("  SH.DATA_NO = SB.DATA_NO AND ")
            sSQL.AppendLine("  SH.KAISYA_CD = SB.KAISYA_CD ")
            sSQL.AppendLine("WHERE")
            sSQL.AppendLine(" WK.TANA_HOU = " & 1 & " AND")
            sSQL.AppendLine(" WK.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")

            If FK01.gcnnMain.RunSql(sSQL.ToString, 0) <> 0 Then
                PO_ErrMsg = "在庫ワークの最終仕入単価の更新に失敗しました。"
                Exit Try
            End If

            MakeWK_LsrTanka = 0
        Catch ex As Exception
            Dim stt As New System.Diagnostics.StackTrace       'スタックトレースオブジェクト
            stf = stt.GetFrame(0)           '呼び出し元のメソッドに関する情報を取得

            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & stf.GetMethod.ReflectedType.ToString & _
                                              ControlChars.CrLf & stf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Chooses each row's TANKA by TANA_HOU: 3 takes ZAIKO_TNK_NUKI, and 1 takes LSR_TANKA, or
    ''' HSIR_TNK_NUKI when LSR_TANKA is 0. The CASE has no ELSE, so any other TANA_HOU, including
    ''' the NULL of an item missing from M52_HIN, sets TANKA to NULL.
    ''' </summary>
    Private Function MakeWK_ZaikoTanka(ByRef PO_ErrMsg As String) As Integer
        'Module 名    ：MDL_C30_002
        'Module 名    ：MakeWK_ZaikoTanka
        'タイトル     ：在庫ワークの単価の更新処理
        '                      
        '仕様         ：
        '機能説明     ：
        '関連Module   ：
        '入力         ：
        '戻り値       ：0   = 正常終了　        -255  = 異常終了
        '備考         ：
        '
        '作成日付     ：08/11/12
        '変更履歴     ：
        '             　

        ' 変数定義
        Dim sSQL As New System.Text.StringBuilder

        Dim stf As System.Diagnostics.StackFrame                'スタックフレームオブジェクト

        MakeWK_ZaikoTanka = -255

        Try
            PO_ErrMsg = ""
            
            sSQL.Length = 0
            sSQL.AppendLine("UPDATE WC30_ZAIKO SET TANKA = ")
            sSQL.AppendLine(vbTab & "CASE TANA_HOU ")
            sSQL.AppendLine(vbTab & "WHEN " & 3 & "  THEN ZAIKO_TNK_NUKI ")
            ' Example: LSR_TANKA 0 with HSIR_TNK_NUKI 120 gives 120, and LSR_TANKA 95 gives 95. A
            ' NULL LSR_TANKA is not equal to 0, so it comes out of the ELSE as NULL.
            sSQL.AppendLine(vbTab & "WHEN " & 1 & "  THEN CASE LSR_TANKA WHEN 0 THEN HSIR_TNK_NUKI ELSE LSR_TANKA END ")
            sSQL.AppendLine(vbTab & "END ")
            sSQL.AppendLine("WHERE ")
            sSQL.AppendLine("KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")

            If FK01.gcnnMain.RunSql(sSQL.ToString, 0) <> 0 Then
                PO_ErrMsg = "在庫ワークの単価の更新に失敗しました。"
                Exit Try
            End If

            MakeWK_ZaikoTanka = 0
        Catch ex As Exception
            Dim stt As New System.Diagnostics.StackTrace       'スタックトレースオブジェクト
            stf = stt.GetFrame(0)           '呼び出し元のメソッドに関する情報を取得

            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & stf.GetMethod.ReflectedType.ToString & _
                                              ControlChars.CrLf & stf.GetMethod.Name
        End Try

    End Function


    ''' <summary>
    ''' Recomputes ZAN_KIN for every row of the company as ZAN_SUR times TANKA, rounded to whole
    ''' units. Example: 3 units at 33.4 give 100.2, stored as 100; a NULL TANKA makes ZAN_KIN NULL.
    ''' </summary>
    Private Function MakeWK_ZanKin(ByRef PO_ErrMsg As String) As Integer
        'Module 名    ：MDL_C30_002
        'Module 名    ：MakeWK_ZanKin
        'タイトル     ：在庫ワークの残高金額の更新処理
        '                      
        '仕様         ：
        '機能説明     ：
        '関連Module   ：
        '入力         ：
        '戻り値       ：0   = 正常終了　        -255  = 異常終了
        '備考         ：
        '
        '作成日付     ：08/11/12
        '変更履歴     ：
        '             　

        ' 変数定義
        Dim sSQL As New System.Text.StringBuilder

        Dim stf As System.Diagnostics.StackFrame                'スタックフレームオブジェクト

        MakeWK_ZanKin = -255

        Try
            PO_ErrMsg = ""
            sSQL.Length = 0

            sSQL.Length = 0
            sSQL.AppendLine("UPDATE WC30_ZAIKO SET")
            sSQL.AppendLine(" ZAN_KIN  =　ROUND(ZAN_SUR * TANKA,0) ")
            sSQL.AppendLine("WHERE")
            sSQL.AppendLine(" KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "'")

            If FK01.gcnnMain.RunSql(sSQL.ToString, 0) <> 0 Then
                PO_ErrMsg = "在庫ワークの残高金額の更新に失敗しました。"
                Exit Try
            End If

            MakeWK_ZanKin = 0
        Catch ex As Exception
            Dim stt As New System.Diagnostics.StackTrace       'スタックトレースオブジェクト
            stf = stt.GetFrame(0)           '呼び出し元のメソッドに関する情報を取得

            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & stf.GetMethod.ReflectedType.ToString & _
                                              ControlChars.CrLf & stf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' Loads the rows that will become opening balances into m_dsZaiko under the table name Normal,
    ''' which ReCreateZaikoZan reads by that name. Only a negative result from ExecuteAdapter counts
    ''' as failure here.
    ''' </summary>
    Private Function GetZaikoNormal(ByRef PO_ErrMsg As String) As Integer
        'Module 名    ：MDL_C30_002
        'Module 名    ：GetZaikoNormal
        'タイトル     ：通常商品の在庫作成
        '                      
        '仕様         ：
        '機能説明     ：
        '関連Module   ：
        '入力         ：
        '戻り値       ：0   = 正常終了　        -255  = 異常終了
        '備考         ：
        '
        '作成日付     ：08/11/12
        '変更履歴     ：
        '             　

        ' 変数定義
        Dim sSQL As New System.Text.StringBuilder

        Dim stf As System.Diagnostics.StackFrame                'スタックフレームオブジェクト

        GetZaikoNormal = -255

        Try
            PO_ErrMsg = ""
            sSQL.Length = 0
          
            sSQL.AppendLine("SELECT  ")
            sSQL.AppendLine("SOUKO_CD, ")
            sSQL.AppendLine("HIN_CD, ")
            sSQL.AppendLine("ZAN_SUR, ")
            sSQL.AppendLine("ZAN_KIN ")
            sSQL.AppendLine("FROM WC30_ZAIKO ")
            sSQL.AppendLine("WHERE  ")
            ' Drops rows where quantity and amount are both 0 and keeps negatives such as ZAN_SUR
            ' -2. With ZAN_KIN NULL, a row with ZAN_SUR 0 evaluates to unknown and is dropped,
            ' while ZAN_SUR 5 makes the AND false and the row is kept.
            sSQL.AppendLine("NOT (ZAN_SUR=0 AND ZAN_KIN=0) AND ")
            sSQL.AppendLine("KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")

            If FK01.gcnnMain.ExecuteAdapter(sSQL.ToString, m_dsZaiko, "Normal") < 0 Then
                PO_ErrMsg = "通常商品の在庫集計に失敗しました"
                Exit Try
            End If


            GetZaikoNormal = 0

        Catch ex As Exception
            Dim stt As New System.Diagnostics.StackTrace       'スタックトレースオブジェクト
            stf = stt.GetFrame(0)           '呼び出し元のメソッドに関する情報を取得

            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & stf.GetMethod.ReflectedType.ToString & _
                                              ControlChars.CrLf & stf.GetMethod.Name
        End Try

    End Function
    ''' <summary>
    ''' Stores m_DelSetlYmd as the ZAIKO_KAISI_YMD setting in C15_UNYO for this company; it matches
    ''' the DEN_YMD and INOUT_YMD that ReCreateZaikoZan gives the new opening rows.
    ''' </summary>
    Private Function SetZaikoKaisiYmd(ByRef PO_ErrMsg As String) As Integer
        'Module 名    ：MDL_C30_002
        'Module 名    ：SetZaikoKaisiYmd
        'タイトル     ：在庫開始日の更新処理
        '                      
        '仕様         ：
        '機能説明     ：
        '関連Module   ：
        '入力         ：
        '戻り値       ：0   = 正常終了　        -255  = 異常終了
        '備考         ：
        '
        '作成日付     ：08/11/12
        '変更履歴     ：
        '             　

        ' 変数定義
        Dim sSQL As New System.Text.StringBuilder

        Dim stf As System.Diagnostics.StackFrame                'スタックフレームオブジェクト

        SetZaikoKaisiYmd = -255

        Try
            PO_ErrMsg = ""
            
            sSQL.Length = 0
            sSQL.AppendLine("UPDATE C15_UNYO SET UNYO_VAL = '" & SqlStr(m_DelSetlYmd) & "' WHERE UNYO_KEY LIKE 'ZAIKO_KAISI_YMD' AND KAISYA_CD ='" & SqlStr(FK01.gstrKaiCd) & "'")

            If FK01.gcnnMain.RunSql(sSQL.ToString, 0) <> 0 Then
                PO_ErrMsg = "在庫開始日の更新に失敗しました"
                Exit Try
            End If

            SetZaikoKaisiYmd = 0
        Catch ex As Exception
            Dim stt As New System.Diagnostics.StackTrace       'スタックトレースオブジェクト
            stf = stt.GetFrame(0)           '呼び出し元のメソッドに関する情報を取得

            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & stf.GetMethod.ReflectedType.ToString & _
                                              ControlChars.CrLf & stf.GetMethod.Name
        End Try

    End Function


    ''' <summary>
    ''' Replaces the company's opening-balance rows in R31_SOUKO_HIN with one row per entry of the
    ''' Normal table. The delete removes every such row regardless of date, so the kept rows must
    ''' already be in memory. An empty Normal table still runs the delete and then returns 0.
    ''' </summary>
    Private Function ReCreateZaikoZan(ByRef PO_ErrMsg As String) As Integer
        'Module 名    ：MDL_C30_002
        'Module 名    ：(Private)ReCreateZaikoZan
        'タイトル     ：在庫データの更新
        '                      
        '仕様         ：在庫残高データを作成する。
        '機能説明     ：
        '関連Module   ：
        '入力         ：
        '戻り値       ：0   = 正常終了　        -255  = 異常終了
        '備考         ：
        '
        '作成日付     ：08/11/12
        '変更履歴     ：
        '             　

        ' 変数定義
        Dim sSQL As New System.Text.StringBuilder
        Dim iRet As Integer
        Dim iCnt As Integer
        Dim dr As DataRow

        Dim stf As System.Diagnostics.StackFrame                'スタックフレームオブジェクト

        ReCreateZaikoZan = -255

        Try
            PO_ErrMsg = ""

            sSQL.Length = 0
            
            sSQL.AppendLine("DELETE FROM R31_SOUKO_HIN WHERE DEN_BNR_CD = '' AND DATA_NO = 0 AND DENKU_CD ='' AND  KAISYA_CD ='" & SqlStr(FK01.gstrKaiCd) & "'")

            iRet = FK01.gcnnMain.RunSql(sSQL.ToString, 0)

            ' Only a negative result counts as failure here, unlike the <> 0 checks in most other
            ' steps; LockErr gets its own message.
            If iRet < 0 Then

                If iRet = Com01Def.Com01Err.LockErr Then
                    PO_ErrMsg = "他端末または自端末で処理中のため、既存在庫登録データの削除に失敗しました。"
                Else
                    PO_ErrMsg = "既存在庫登録データの削除に失敗しました。"
                End If
                Exit Try
            End If

            ' Inserts stop at the first failure, and the method then returns -255; rows already
            ' inserted by this loop are not removed here.
            For iCnt = 0 To m_dsZaiko.Tables("Normal").Rows.Count - 1
                dr = m_dsZaiko.Tables("Normal").Rows(iCnt)

                sSQL.Length = 0
                sSQL.AppendLine("INSERT INTO R31_SOUKO_HIN (")
                sSQL.AppendLine(" KAISYA_CD, ")
                sSQL.AppendLine(" SOUKO_CD, ")
                sSQL.AppendLine(" HIN_CD, ")
                sSQL.AppendLine(" DEN_YMD, ")
                sSQL.AppendLine(" INOUT_YMD, ")
                sSQL.AppendLine(" DEN_BNR_CD, ")
                sSQL.AppendLine(" DATA_NO, ")
                sSQL.AppendLine(" DENKU_CD, ")
                sSQL.AppendLine(" HIN_SYU_CD, ")
                sSQL.AppendLine(" SUR, ")
                sSQL.AppendLine(" ZEIOFF, ")
                sSQL.AppendLine(" URI_DATA_NO, ")
                sSQL.AppendLine(" TRK_YMD, ")
                sSQL.AppendLine(" MNT_YMD, ")
                sSQL.AppendLine(" INPMAN, ")
                sSQL.AppendLine(" CNTER ")
                sSQL.AppendLine(") VALUES (")
                sSQL.AppendLine(" '" & SqlStr(FK01.gstrKaiCd) & "', ")
                ' Values are trimmed, so trailing spaces from the work table do not carry into the
                ' new row.
                sSQL.AppendLine(" '" & SqlStr(CStr(dr("SOUKO_CD")).Trim) & "' , ")
                sSQL.AppendLine(" '" & SqlStr(CStr(dr("HIN_CD")).Trim) & "' , ")
                ' DEN_YMD and INOUT_YMD both get m_DelSetlYmd, so the next MakeWK_All finds the
                ' row whichever date basis is set.
                sSQL.AppendLine(" '" & SqlStr(m_DelSetlYmd) & "' , ")
                sSQL.AppendLine(" '" & SqlStr(m_DelSetlYmd) & "' , ")
                ' Empty DEN_BNR_CD, DATA_NO 0 and empty DENKU_CD mark the row as an opening
                ' balance; these are the values the delete above and the start-date test in
                ' MakeWK_All look for.
                sSQL.AppendLine(" '', ")
                sSQL.AppendLine(" 0, ")
                sSQL.AppendLine(" '', ")
                sSQL.AppendLine(" '', ")
                ' A NULL read from the Normal table is written as 0; a row whose TANKA was NULL
                ' stores ZEIOFF 0 with its quantity unchanged.
                sSQL.AppendLine(" " & If(IsDBNull(dr("ZAN_SUR")), 0D, CDec(dr("ZAN_SUR"))) & ", ")
                sSQL.AppendLine(" " & If(IsDBNull(dr("ZAN_KIN")), 0D, CDec(dr("ZAN_KIN"))) & ", ")
                sSQL.AppendLine(" '0', ")
                sSQL.AppendLine(" '" & FK01.gcnnMain.GetSvrTime(False) & "' , ")
                sSQL.AppendLine(" '" & FK01.gcnnMain.GetSvrTime(False) & "' , ")
                sSQL.AppendLine(" '" & SqlStr(FK01.gstrInpMan) & "' , ")
                sSQL.AppendLine(" 0 ")
                sSQL.AppendLine(")")

                iRet = FK01.gcnnMain.RunSql(sSQL.ToString, 0)


                If iRet < 0 Then

                    ' PrKeyErr and LockErr each get their own message; any other negative code
                    ' gets the generic one.
                    If iRet = Com01Def.Com01Err.PrKeyErr Then
                        PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                    ElseIf iRet = Com01Def.Com01Err.LockErr Then
                        PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                    Else
                        PO_ErrMsg = "在庫登録データの追加に失敗しました。"
                    End If
                    Exit Try
                End If
            Next

            ReCreateZaikoZan = 0

        Catch ex As Exception
            Dim stt As New System.Diagnostics.StackTrace       'スタックトレースオブジェクト
            stf = stt.GetFrame(0)           '呼び出し元のメソッドに関する情報を取得

            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & stf.GetMethod.ReflectedType.ToString & _
                                              ControlChars.CrLf & stf.GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' Doubling each quote keeps the value inside the surrounding quotes: a'b becomes a''b, which
    ''' the server reads back as a'b. Every string value this module splices into SQL goes through
    ''' here; numbers and server times do not.
    ''' </summary>
    Private Function SqlStr(ByVal PI_Value As String) As String
        'SQL文字列リテラル用に単一引用符をエスケープする
        Return Replace(PI_Value, "'", "''")
    End Function

End Module
