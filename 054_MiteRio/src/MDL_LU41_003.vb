' Builds the data for a monthly trend report of sales and gross profit. The list query gives each
' master record one row per measure and item, and those rows get actual and budget amounts per
' month. Year-on-year and achievement percentages are derived from the amounts, and the rows can
' be split into group tables with subtotal and company-total rows. GetData_Suii runs GetMainList,
' SetGetujiKin, the optional zero-record removal, grouping and AddGoukeiGyo in that order,
' checking for cancel between steps. Every step relies on the block layout set by the list ORDER
' BY and on month values kept as formatted text in String columns.
Option Strict On
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType
Imports System.Text

''' <summary>
''' The module holds no fields of its own. Every routine reads its conditions from the shared
''' m_Joken object, its connection and company code from FK01, and reports progress through
''' m_frmSyori, so the same settings must stay unchanged for a whole run.
''' </summary>
Module MDL_LU41_003

#Region "データ取得処理"

    '******************************************************************************
    '　機能：抽出データの取得処理(集計対象によって処理を分岐する)
    '　引数：PO_ds As DataSet        - (ByRef)抽出データセット
    '　　　：PO_ErrMsg As String     - (ByRef)エラーメッセージ
    '　戻値：Integer - 0:正常終了, 0以外:エラー
    '　備考：
    '******************************************************************************
    Public Function GetData_Suii(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        ' The result starts at -255 and becomes 0 only on the last line of the Try. Every GoTo
        ' Exit_Function, including a cancel, leaves -255, so callers treat any non-zero result as
        ' failure and read the reason from PO_ErrMsg.
        GetData_Suii = -255

        Try
            ' Clearing the message first means a successful run returns empty text even if the
            ' caller passed in an old message; each step called below clears it again before doing
            ' its own work.
            PO_ErrMsg = ""

            m_frmSyori.SetBarValue(1, 0, 0)

            '***********************
            '抽出データの取得
            '***********************
            If GetMainList(PO_ds, PO_ErrMsg) < 0 Then
                GoTo Exit_Function
            End If

            ' Names the only result table as the company table. It stays the only data table when
            ' no grouping is chosen, and is replaced by per-group tables otherwise, unless it has no rows.
            PO_ds.Tables(0).TableName = "全社"

            '***********************
            '集計処理
            '***********************
            m_frmSyori.CountUp(0)   '処理中表示カウントアップ
            ' DoEvents lets the form process pending messages, including a click on its cancel
            ' button, before CancelClicked is read. Without it the click would not be handled
            ' until this whole method had returned.
            Application.DoEvents()

            'キャンセルボタン押下時点検
            If m_frmSyori.CancelClicked() = True Then
                ' A cancel leaves through the common exit with the default -255, so PO_ds is
                ' returned in whatever partly processed state the earlier steps reached.
                PO_ErrMsg = "処理を中止しました。"
                GoTo Exit_Function
            End If

            ' SetGetujiKin runs on the single company table before any rows are removed or split.
            ' At that point the month values, totals and percentages of every listed record are
            ' filled, and the later steps read NOT_ZERO and the formatted values set here.
            If SetGetujiKin(PO_ds.Tables(0), PO_ErrMsg) < 0 Then
                GoTo Exit_Function
            End If

            m_frmSyori.CountUp(0)   '処理中表示カウントアップ
            Application.DoEvents()

            'キャンセルボタン押下時点検
            If m_frmSyori.CancelClicked() = True Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo Exit_Function
            End If

            m_frmSyori.SetBarValue(1, 0, 0)

            '**************************
            '全計が０の行は除外する
            '**************************
            If m_Joken.SubJokenSuii.Jogai_All0 = True Then
                Dim intCount As Integer = 0
                ' With both measures each record is a block of ten rows. Sales rows sit at offsets
                ' 0 to 4 and gross-profit rows at 5 to 9, in the order previous-year, actual,
                ' year-on-year, target, achievement, which is the same order the row offsets in
                ' SetGetujiKin assume. Offsets 0, 1, 3, 5, 6 and 8 are therefore the six amount
                ' rows tested.
                If m_Joken.SubJokenSuii.KoumokuUri = True And m_Joken.SubJokenSuii.KoumokuAra = True Then
                    ' The bound makes sure a full block of ten starts at intCount. With 30 rows
                    ' the blocks at 0, 10 and 20 are checked and the loop ends when intCount
                    ' reaches 30. After a removal intCount is not advanced, because the next block
                    ' has moved down to the same index and must be tested too.
                    While intCount <= PO_ds.Tables(0).Rows.Count() - 1 - 9

                        If CInt(PO_ds.Tables(0).Rows(intCount + 1)("NOT_ZERO")) = 0 And _
                         CInt(PO_ds.Tables(0).Rows(intCount + 0)("NOT_ZERO")) = 0 And _
                         CInt(PO_ds.Tables(0).Rows(intCount + 3)("NOT_ZERO")) = 0 And _
                         CInt(PO_ds.Tables(0).Rows(intCount + 6)("NOT_ZERO")) = 0 And _
                         CInt(PO_ds.Tables(0).Rows(intCount + 5)("NOT_ZERO")) = 0 And _
                         CInt(PO_ds.Tables(0).Rows(intCount + 8)("NOT_ZERO")) = 0 Then
                            'NG
                            For i As Integer = 1 To 10
                                ' Removing at the same index ten times deletes the whole block,
                                ' because each RemoveAt shifts the following rows up by one.
                                ' Removing at increasing indexes would skip rows and break the
                                ' block alignment.
                                PO_ds.Tables(0).Rows.RemoveAt(intCount)
                            Next
                        Else
                            'OK
                            intCount += 10
                        End If
                    End While
                Else
                    ' With one measure a block is five rows, and offsets 0, 1 and 3 are the
                    ' previous-year, actual and target rows. The same full-block bound applies: 15
                    ' rows give checks at 0, 5 and 10.
                    While intCount <= PO_ds.Tables(0).Rows.Count() - 1 - 4
                        If CInt(PO_ds.Tables(0).Rows(intCount + 1)("NOT_ZERO")) = 0 And _
                         CInt(PO_ds.Tables(0).Rows(intCount + 0)("NOT_ZERO")) = 0 And _
                         CInt(PO_ds.Tables(0).Rows(intCount + 3)("NOT_ZERO")) = 0 Then

                            For i As Integer = 1 To 5
                                PO_ds.Tables(0).Rows.RemoveAt(intCount)
                            Next
                        Else
                            intCount += 5
                        End If
                    End While
                End If
            End If

            '集計処理(共通)
            m_frmSyori.CountUp(1)   '処理中表示カウントアップ
            Application.DoEvents()

            'キャンセルボタン押下時点検
            If m_frmSyori.CancelClicked() = True Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo Exit_Function
            End If

            '************************
            'ソート(集計対象とセットなら表取得時にする) 
            '************************
            If m_Joken.SubJokenSuii.SortType = SuiiSortType.Nasi Then
                'なしの場合、何もしない
            Else
                'マスタの種類
                'TokTan　：当社担当
                'TokBnr  : 特販部署
                'HinBnr，：品番１
                'を
                'グループ化する処理

                Dim pv_ID As String = "＆＆＆＆＆＆＆＆＆＆"     '最初は値がないようにする
                ' pv_ID starts from a value that the first row's BNR_CD is expected to differ
                ' from, so the first row opens the first group. pv_Name carries that group's name
                ' into the TableName of the table built for it.
                Dim pv_Name As String = ""

                Dim pv_dsTMP As DataTable

                ' Splits the company table into one table per BNR_CD. This depends on the list SQL
                ' ordering by BNR_CD first, which makes each group's rows contiguous. The new
                ' tables are appended to PO_ds.Tables while Tables(0) is still being read, and
                ' Tables(0) is removed only after the loop.
                With PO_ds.Tables(0)
                    For idx As Integer = 0 To .Rows.Count - 1
                        ' The For index is also moved inside the body. The inner While walks idx
                        ' past the group, and the decrement at its end steps back one so that Next
                        ' lands on the first row of the next group. Example: rows 0 to 9 share
                        ' code A and rows 10 to 19 code B. The While stops with idx at 10, the
                        ' decrement makes it 9, and Next resumes at row 10.
                        If pv_ID <> CStr(.Rows(idx)("BNR_CD")) Then
                            '初回処理
                            pv_dsTMP = .Clone
                            pv_ID = CStr(.Rows(idx)("BNR_CD"))
                            ' A null name is replaced on the source row itself. ImportRow then
                            ' copies empty text, and AddGoukeiGyo can later read BNR_NM with CStr,
                            ' which would fail on a null value.
                            If IsDBNull(.Rows(idx)("BNR_NM")) Then .Rows(idx)("BNR_NM") = ""
                            pv_Name = CStr(.Rows(idx)("BNR_NM"))

                            '同じ品目を1つにまとめる処理
                            While pv_ID = CStr(.Rows(idx)("BNR_CD"))
                                '行を追加
                                pv_dsTMP.ImportRow(.Rows(idx))

                                idx += 1    '行を進める
                                ' Leaving at the end stops the While from reading past the last
                                ' row. idx then equals Rows.Count, the decrement brings it back to
                                ' the last index, and the For loop ends normally.
                                If idx >= .Rows.Count Then
                                    Exit While
                                End If
                            End While

                            'テーブル名をセット
                            pv_dsTMP.TableName = pv_Name

                            'データセットに追加
                            PO_ds.Tables.Add(pv_dsTMP)

                            idx -= 1    '行を戻す
                        End If
                    Next
                End With

                '元々の全社計を削除
                If PO_ds.Tables.Count > 1 Then PO_ds.Tables.RemoveAt(0)

            End If

            '集計処理(共通)
            m_frmSyori.CountUp(1)   '処理中表示カウントアップ
            Application.DoEvents()

            'キャンセルボタン押下時点検
            If m_frmSyori.CancelClicked() = True Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo Exit_Function
            End If

            '*************************
            '集計単位、計の行を作成
            '*************************

            If PO_ds.Tables(0).Rows.Count <> 0 Then
                ' AddGoukeiGyo builds its template from the first rows of Tables(0), so it is
                ' called only when that table has rows. After grouping, Tables(0) is the first
                ' group; otherwise it is still the company table.
                If AddGoukeiGyo(PO_ds, PO_ErrMsg) < 0 Then
                    GoTo Exit_Function
                End If
            End If

            '集計処理(共通)
            m_frmSyori.CountUp(1)   '処理中表示カウントアップ
            Application.DoEvents()

            'キャンセルボタン押下時点検
            If m_frmSyori.CancelClicked() = True Then
                PO_ErrMsg = "処理を中止しました。"
                GoTo Exit_Function
            End If

            ' Reached only when every step returned success and no cancel was seen, so this is the
            ' single place the result becomes 0.
            GetData_Suii = 0

        Catch er As Exception

            ' The StackTrace is created inside the Catch block, so frame 0 is this method itself.
            ' The message names this module and method, not the place inside the called routines
            ' where the exception was thrown.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = er.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

' Normal completion and every early exit meet here. The function returns whatever was assigned
' last: -255 unless the final success assignment ran.
Exit_Function:

    End Function

    '******************************************************************************
    '　機能：メインデータの取得処理
    '　引数：PO_ds As DataSet        - (ByRef)抽出データセット
    '　　　：PO_ErrMsg As String     - (ByRef)エラーメッセージ
    '　戻値：Integer - 0:正常終了, 0以外:エラー
    '　備考：
    '******************************************************************************
    Private Function GetMainList(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        ' Chooses the list query for the aggregation target in m_Joken.Syukei and loads its rows
        ' into PO_ds. It then adds the empty month, total and average columns that SetGetujiKin
        ' and the routines it calls fill as formatted text.
        Dim strSql As String = ""
        Dim typErr As Com01Def.Com01Err

        GetMainList = -255

        Try
            PO_ErrMsg = ""

            '****************************
            '集計対象によってSQLを分岐
            '****************************
            Select Case m_Joken.Syukei
                ' Every MakeSql_ builder returns the same columns (NOT_ZERO, BNR_CD, BNR_NM, CD,
                ' RM, URI_ARA_FL, URI_ARA_NM, KOUMOKU_CD, KOUMOKU_NM) and the same ORDER BY.
                ' Everything after this Select therefore works the same for every target.
                Case SyukeiTaisyo.Toksk
                    strSql = MakeSql_Toksk()
                Case SyukeiTaisyo.TokskBnr
                    strSql = MakeSql_TokskBnr()
                Case SyukeiTaisyo.Seqsk
                    ' The Seqsk target is served by MakeSql_OyaToksk. It lists only customers that
                    ' another customer names in SEQSK_CD, and these are the keys the parent actual
                    ' and budget queries group by.
                    strSql = MakeSql_OyaToksk()
                Case SyukeiTaisyo.Hin
                    strSql = MakeSql_Hin()
                Case SyukeiTaisyo.HinBnr1
                    strSql = MakeSql_HinBnr1()
                Case SyukeiTaisyo.Tanto
                    strSql = MakeSql_Tanto()
                Case SyukeiTaisyo.Buka
                    strSql = MakeSql_Buka()
                Case SyukeiTaisyo.Jigyou
                    strSql = MakeSql_Jigyou()
                Case SyukeiTaisyo.Hinsyu
                    strSql = MakeSql_Hinsyu()
                Case SyukeiTaisyo.Tiku
                    strSql = MakeSql_Tiku()
                Case SyukeiTaisyo.Mokuteki
                    strSql = MakeSql_Mokuteki()
                Case Else
                    'Do Nothing
            End Select

            '*************************
            'メインデータの取得
            '*************************
            typErr = FK01.gcnnMain.ExecuteAdapter(strSql, PO_ds)

            ' A negative code is a failure. Inv is the no-data result and is treated as success,
            ' but it returns before the month columns are added, so nothing below this point runs
            ' for it.
            If typErr < 0 Then
                PO_ErrMsg = "コード、略名などの取得に失敗しました"
                GoTo Exit_Function
            ElseIf typErr = Com01Def.Com01Err.Inv Then
                'データなし
                GetMainList = 0
                GoTo Exit_Function
            End If

            '***************
            '項目行の作成
            '***************
            '月数分の項目でデータテーブル作成
            With PO_ds.Tables(0)
                ' Adds one column per closing month in monSimYmd, named by 1-based position: 12
                ' months give TUKI_1 to TUKI_12. GetJisseki, GetYosan and all SuiiTyousei routines
                ' find months by this name and index, so monSimYmd must keep the same count and
                ' order for the whole run.
                For idx As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1
                    ' The columns are String because values are stored already formatted, such as
                    ' 1,234 or 98.50. The subtotal and ratio code parses them back with CDec, so
                    ' anything written into these columns must stay in a form CDec accepts.
                    .Columns.Add(New DataColumn("TUKI_" & CStr(idx + 1), Type.GetType("System.String")))
                Next
                ' For amount rows GOUKEI and HEIKIN hold the row total and the monthly average.
                ' For ratio rows they hold the percentage computed from those totals and averages.
                .Columns.Add(New DataColumn("GOUKEI", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("HEIKIN", Type.GetType("System.String")))
            End With

            GetMainList = 0

        Catch er As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = er.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

Exit_Function:

    End Function

    '******************************************************************************
    '　機能：原数の月毎金額セット処理
    '　引数：PO_MainTbl As DataTable - (ByRef)メインデータテーブル
    '　　　：PO_ErrMsg As String     - (ByRef)エラーメッセージ
    '　戻値：Integer - 0:正常終了, 0以外:エラー
    '　備考：
    '******************************************************************************
    Private Function SetGetujiKin(ByRef PO_MainTbl As DataTable, ByRef PO_ErrMsg As String) As Integer
        ' DataTable.Select returns references to rows of PO_MainTbl, not copies. GetJisseki and
        ' GetYosan therefore write month values straight into the main table through rowMains,
        ' which is reused for each of the six selections.
        Dim rowMains As DataRow()

        SetGetujiKin = -255

        Try
            PO_ErrMsg = ""

            '*************************
            '項目試算する
            '*************************
            If m_Joken.SubJokenSuii.KoumokuUri = True Then
                '今年売上
                rowMains = PO_MainTbl.Select("URI_ARA_FL = 0 AND KOUMOKU_CD = '" & Suii_KoumokuType.KonJisseki & "'")
                ' The actual-sales rows are filled from this year's closing months. The
                ' previous-year rows below use the same routine with ZenUri, which makes
                ' GetJisseki read the zenSimYmd months instead of monSimYmd.
                If GetJisseki(Suii_DataType.KonUri, rowMains, PO_ErrMsg) < 0 Then
                    GoTo Exit_Function
                End If

                '前年売上
                rowMains = PO_MainTbl.Select("URI_ARA_FL = 0 AND KOUMOKU_CD = '" & Suii_KoumokuType.ZenJisseki & "'")
                If GetJisseki(Suii_DataType.ZenUri, rowMains, PO_ErrMsg) < 0 Then
                    GoTo Exit_Function
                End If

                '予算売上
                rowMains = PO_MainTbl.Select("URI_ARA_FL = 0 AND KOUMOKU_CD = '" & Suii_KoumokuType.Mokuhyo & "'")
                ' Targets come from the budget tables through GetYosan, not from sales data.
                ' URI_ARA_FL 0 selects sales rows and 1 selects gross-profit rows, matching the
                ' constants written by the list SQL.
                If GetYosan(Suii_DataType.YsnUri, rowMains, PO_ErrMsg) < 0 Then
                    GoTo Exit_Function
                End If

            End If
            ' The gross-profit pass does not depend on the sales pass. When only one measure is
            ' switched on, the table holds rows for that measure only, because the list SQL
            ' skipped the other, and the Selects for the missing measure never run.
            If m_Joken.SubJokenSuii.KoumokuAra = True Then
                '今年粗利
                rowMains = PO_MainTbl.Select("URI_ARA_FL = 1 AND KOUMOKU_CD = '" & Suii_KoumokuType.KonJisseki & "'")
                If GetJisseki(Suii_DataType.KonAra, rowMains, PO_ErrMsg) < 0 Then
                    GoTo Exit_Function
                End If

                '前年粗利
                rowMains = PO_MainTbl.Select("URI_ARA_FL = 1 AND KOUMOKU_CD = '" & Suii_KoumokuType.ZenJisseki & "'")
                If GetJisseki(Suii_DataType.ZenAra, rowMains, PO_ErrMsg) < 0 Then
                    GoTo Exit_Function
                End If

                '予算粗利
                rowMains = PO_MainTbl.Select("URI_ARA_FL = 1 AND KOUMOKU_CD = '" & Suii_KoumokuType.Mokuhyo & "'")
                If GetYosan(Suii_DataType.YsnAra, rowMains, PO_ErrMsg) < 0 Then
                    GoTo Exit_Function
                End If


            End If

            '*************************
            '項目調整する
            '*************************
            For idx As Integer = 0 To PO_MainTbl.Rows.Count - 1
                ' This loop must follow all the filling above and runs from top to bottom. In each
                ' five-row block the amount rows at offsets 0, 1 and 3 are normalised and totalled
                ' before the ratio rows at offsets 2 and 4 parse them. Reordering the rows or the
                ' loop would make the ratio routines read unfilled or null values.
                Select Case CType(PO_MainTbl.Rows(idx)("KOUMOKU_CD"), Suii_KoumokuType)
                    Case Suii_KoumokuType.ZenJisseki, Suii_KoumokuType.KonJisseki, Suii_KoumokuType.Mokuhyo
                        '前年実績
                        '売上実績
                        '目標
                        SuiiTyousei_JissekiMokuhyo(PO_MainTbl.Rows(idx))
                    ' Year-on-year takes the row two above as the previous year and the row one
                    ' above as the actual. Example: previous year 1,200 and actual 1,500 in a
                    ' month give 125.00.
                    Case Suii_KoumokuType.ZennenHi
                        '前年比
                        SuiiTyousei_Zennenhi(PO_MainTbl.Rows(idx - 2), PO_MainTbl.Rows(idx - 1), PO_MainTbl.Rows(idx))
                    ' Achievement takes the row three above as the actual and the row directly
                    ' above as the target, passing over the year-on-year row between them.
                    ' Example: actual 900 against target 1,200 gives 75.00.
                    Case Suii_KoumokuType.TasseiRitu
                        '達成率
                        SuiiTyousei_TasseiRitu(PO_MainTbl.Rows(idx - 3), PO_MainTbl.Rows(idx - 1), PO_MainTbl.Rows(idx))
                End Select
            Next

            SetGetujiKin = 0

        Catch er As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = er.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

Exit_Function:

    End Function

    '******************************************************************************
    '　機能：集計単位と計の行作成処理
    '　引数：PO_ds As DataSet        - (ByRef)抽出データセット
    '　　　：PO_ErrMsg As String     - (ByRef)エラーメッセージ
    '　戻値：Integer - 0:正常終了, 0以外:エラー
    '　備考：
    '******************************************************************************
    Private Function AddGoukeiGyo(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        ' Appends subtotal rows to each table in PO_ds. When grouping is on, it also adds a final
        ' table with every group's subtotal followed by a company total. Both kinds of total are
        ' computed in one reused template block, tblKgk, which is overwritten for each group and
        ' copied out with ImportRow.
        AddGoukeiGyo = -255

        Try
            PO_ErrMsg = ""

            ' Clone gives the same columns with no rows. It receives copies of the first block, so
            ' the subtotal rows start with the correct KOUMOKU_CD, URI_ARA_FL, measure and item
            ' labels in block order.
            Dim tblKgk As DataTable = PO_ds.Tables(0).Clone               '計の行を作成するためのテーブル
            ' This is the number of rows in one record's block: 10 when both measures are shown
            ' and 5 when only one is.
            Dim intKoumokuGyoSuu As Integer                         '1集計単位 or 1会社の項目数
            ' Collects a copy of every group's subtotal rows. It is filled and added to PO_ds only
            ' when SortType is not Nasi.
            Dim tblKGOUKEI As DataTable = PO_ds.Tables(0).Clone     '全体計

            '集計単位の項目数
            If m_Joken.SubJokenSuii.KoumokuUri = True And m_Joken.SubJokenSuii.KoumokuAra = True Then
                intKoumokuGyoSuu = 2 * 5
            Else
                intKoumokuGyoSuu = 1 * 5
            End If

            '****************************
            '計行作成用データ準備 
            '****************************
            '行を追加
            For idx As Integer = 0 To intKoumokuGyoSuu - 1
                ' Tables(0) holds whole blocks, because each list-query branch returns every
                ' matching record, so its first intKoumokuGyoSuu rows are exactly one record's
                ' block. Their month values are overwritten below; only the labels and order are
                ' used.
                tblKgk.ImportRow(PO_ds.Tables(0).Rows(idx))

                '行のコードを空に
                tblKgk.Rows(idx)("CD") = "　　"
            Next

            '***************************************
            '各集計単位の中で計行計算をする
            '***************************************
            For idx1 As Integer = 0 To PO_ds.Tables.Count - 1
                '全項目の計算
                For idx2 As Integer = 0 To tblKgk.Rows.Count - 1

                    '**************************
                    '集計単位ごとに値を計算
                    '**************************
                    Dim intKoumokuCD As Suii_KoumokuType
                    Dim intUriAra As Integer

                    ' Each template row decides which rows of the current group it totals: every
                    ' row with the same KOUMOKU_CD and URI_ARA_FL, which is one row per record in
                    ' the group.
                    intKoumokuCD = CType(tblKgk.Rows(idx2)("KOUMOKU_CD"), Suii_KoumokuType)
                    intUriAra = CInt(tblKgk.Rows(idx2)("URI_ARA_FL"))

                    ' The array is declared inside the loop, so each template row starts from a
                    ' fresh array of zeros. Its upper bound is the month count, which gives one
                    ' more element than there are months.
                    Dim arrGoukei(m_Joken.SubJokenSuii.monSimYmd.Count) As Decimal       '月数分＋全体計額

                    '項目のタイプによって処理を分岐する
                    Select Case intKoumokuCD
                        Case Suii_KoumokuType.ZenJisseki, Suii_KoumokuType.KonJisseki, Suii_KoumokuType.Mokuhyo
                            '前年実績，売上実績，目標
                            '金額項目の場合
                            Dim rowMains() As DataRow = PO_ds.Tables(idx1).Select("KOUMOKU_CD = '" & intKoumokuCD & "' AND URI_ARA_FL = " & intUriAra)
                            ' Sums each month across the group's records by parsing the formatted
                            ' text back with CDec. Example: two customers with 1,200 and 800 in
                            ' TUKI_1 give 2,000, written back as 2,000. This group's own subtotal
                            ' rows are imported only after the loop, so they are not counted here.
                            For idx3 As Integer = 0 To rowMains.Length - 1
                                For idx4 As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1
                                    Dim pv_ColName As String = "TUKI_" & CStr(idx4 + 1)     '''' 列名
                                    arrGoukei(idx4) += CDec(rowMains(idx3)(pv_ColName))
                                Next
                            Next

                            '値をセット
                            For idx4 As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1
                                Dim pv_ColName As String = "TUKI_" & CStr(idx4 + 1)     '''' 列名
                                tblKgk.Rows(idx2)(pv_ColName) = Format(arrGoukei(idx4), "#,##0")
                            Next

                            '項目調整
                            SuiiTyousei_JissekiMokuhyo(tblKgk.Rows(idx2))

                        ' Percentages are not summed. They are recomputed from the template's own
                        ' amount rows, which this loop has already totalled because they come
                        ' earlier in the block. A sum of monthly percentages would not equal the
                        ' group's percentage.
                        Case Suii_KoumokuType.ZennenHi
                            '前年比の場合

                            '項目調整
                            SuiiTyousei_Zennenhi(tblKgk.Rows(idx2 - 2), tblKgk.Rows(idx2 - 1), tblKgk.Rows(idx2))

                        Case Suii_KoumokuType.TasseiRitu
                            '達成率の場合

                            '項目調整
                            SuiiTyousei_TasseiRitu(tblKgk.Rows(idx2 - 3), tblKgk.Rows(idx2 - 1), tblKgk.Rows(idx2))
                    End Select

                Next

                '*************************
                '計行成型と行追加
                '*************************
                For idx As Integer = 0 To tblKgk.Rows.Count - 1

                    ' Every subtotal row takes the group code and name from the group's first row,
                    ' and RM becomes that name followed by 計. Without grouping, BNR_NM is the
                    ' empty text from the SQL, so RM is just 計.
                    tblKgk.Rows(idx)("BNR_CD") = CStr(PO_ds.Tables(idx1).Rows(0)("BNR_CD"))
                    tblKgk.Rows(idx)("BNR_NM") = CStr(PO_ds.Tables(idx1).Rows(0)("BNR_NM"))
                    tblKgk.Rows(idx)("RM") = CStr(PO_ds.Tables(idx1).Rows(0)("BNR_NM")) & "計"

                    '集計単位の計行を追加
                    PO_ds.Tables(idx1).ImportRow(tblKgk.Rows(idx))

                    '会社分の計に追加
                    If m_Joken.SubJokenSuii.SortType <> SuiiSortType.Nasi Then
                        ' ImportRow copies the row, so overwriting the template for the next group
                        ' does not change the rows already stored in the group table or in
                        ' tblKGOUKEI.
                        tblKGOUKEI.ImportRow(tblKgk.Rows(idx))
                    End If
                Next

            Next

            '**************************
            '全体計が必要ならば作成 
            '**************************
            If m_Joken.SubJokenSuii.SortType <> SuiiSortType.Nasi Then

                '会社計の行のコードを置き換え
                For idx As Integer = 0 To tblKGOUKEI.Rows.Count - 1
                    ' Gives every collected subtotal row the fixed code 会社計 and a space as its
                    ' name, so all rows of the final table share one BNR_CD whatever group they
                    ' came from.
                    tblKGOUKEI.Rows(idx)("BNR_CD") = "会社計"
                    tblKGOUKEI.Rows(idx)("BNR_NM") = "　"
                Next


                '全体計を集計
                For idx2 As Integer = 0 To tblKgk.Rows.Count - 1

                    Dim intKoumokuCD As Suii_KoumokuType
                    Dim intUriAra As Integer

                    ' The company total repeats the per-group calculation over tblKGOUKEI, which
                    ' at this point holds only group subtotal rows. Each amount is therefore the
                    ' sum of the subtotals: groups with 2,000 and 3,500 in TUKI_1 give 5,500. The
                    ' percentages are again recomputed from the totals.
                    intKoumokuCD = CType(tblKgk.Rows(idx2)("KOUMOKU_CD"), Suii_KoumokuType)
                    intUriAra = CInt(tblKgk.Rows(idx2)("URI_ARA_FL"))

                    Dim arrGoukei(m_Joken.SubJokenSuii.monSimYmd.Count) As Decimal       '月数分＋全体計額

                    '項目のタイプによって処理を分岐する
                    Select Case intKoumokuCD
                        Case Suii_KoumokuType.ZenJisseki, Suii_KoumokuType.KonJisseki, Suii_KoumokuType.Mokuhyo
                            '前年実績，売上実績，目標
                            '金額項目の場合
                            Dim rowMains() As DataRow = tblKGOUKEI.Select("KOUMOKU_CD = '" & intKoumokuCD & "' AND URI_ARA_FL = " & intUriAra)
                            For idx3 As Integer = 0 To rowMains.Length - 1
                                For idx4 As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1
                                    Dim pv_ColName As String = "TUKI_" & CStr(idx4 + 1)     '''' 列名
                                    arrGoukei(idx4) += CDec(rowMains(idx3)(pv_ColName))
                                Next
                            Next

                            '値をセット
                            For idx4 As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1
                                Dim pv_ColName As String = "TUKI_" & CStr(idx4 + 1)     '''' 列名
                                tblKgk.Rows(idx2)(pv_ColName) = Format(arrGoukei(idx4), "#,##0")
                            Next

                            '項目調整

                            SuiiTyousei_JissekiMokuhyo(tblKgk.Rows(idx2))

                        Case Suii_KoumokuType.ZennenHi
                            '前年比の場合

                            '項目調整
                            SuiiTyousei_Zennenhi(tblKgk.Rows(idx2 - 2), tblKgk.Rows(idx2 - 1), tblKgk.Rows(idx2))

                        Case Suii_KoumokuType.TasseiRitu
                            '達成率の場合

                            '項目調整
                            SuiiTyousei_TasseiRitu(tblKgk.Rows(idx2 - 3), tblKgk.Rows(idx2 - 1), tblKgk.Rows(idx2))
                    End Select

                Next

                '行の成型と行追加
                For idx As Integer = 0 To tblKgk.Rows.Count - 1

                    ' The grand-total rows reuse the code and name just given to the first
                    ' collected row and get RM 全社計. They are appended after all group subtotals,
                    ' so they come last in the final table.
                    tblKgk.Rows(idx)("BNR_CD") = CStr(tblKGOUKEI.Rows(0)("BNR_CD"))
                    tblKgk.Rows(idx)("BNR_NM") = CStr(tblKGOUKEI.Rows(0)("BNR_NM"))
                    tblKgk.Rows(idx)("RM") = "全社計"

                    '行を追加
                    tblKGOUKEI.ImportRow(tblKgk.Rows(idx))
                Next

                '会社分の計に追加
                tblKGOUKEI.TableName = "会社計"
                ' Adding the table last puts it after every group table, and it is named 会社計.
                PO_ds.Tables.Add(tblKGOUKEI)

            End If

            AddGoukeiGyo = 0

        Catch er As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = er.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

    End Function
#End Region

#Region "SQL作成"
    '******************************************************************************
    '　機能：得意先SQL作成処理
    '******************************************************************************
    Private Function MakeSql_Toksk() As String
        ' Builds the customer list as a UNION of one SELECT per enabled measure and item. Each
        ' branch returns every matching customer once, with constant URI_ARA_FL and KOUMOKU_CD
        ' values, so each customer appears in five or ten rows. Example: both measures on and 3
        ' customers give 10 branches and 30 rows.
        Dim pv_SQL As New StringBuilder     'SQL作成バッファ
        Dim pv_SQL_Jisseki As New StringBuilder

        '取得カラム部分作成
        pv_SQL.Length = 0
        ' The outer SELECT wraps the whole union as derived table A, so one ORDER BY can sort the
        ' combined rows.
        pv_SQL.AppendLine("SELECT * FROM (")

        '実績部分
        pv_SQL_Jisseki.Length = 0

        ' Index 0 is sales and 1 is gross profit. A measure that is switched off adds no branch,
        ' which is why GetData_Suii and AddGoukeiGyo size blocks as five or ten rows from the same
        ' two flags.
        For idx_UriAra As Integer = 0 To 1
            If idx_UriAra = 0 And m_Joken.SubJokenSuii.KoumokuUri = False Then Continue For
            If idx_UriAra = 1 And m_Joken.SubJokenSuii.KoumokuAra = False Then Continue For

            ' Steps through the item enum from ZenJisseki to TasseiRitu. Each branch writes that
            ' enum value as its KOUMOKU_CD, and the later ORDER BY on KOUMOKU_CD fixes the
            ' in-block order that the row offsets in SetGetujiKin and GetData_Suii depend on.
            For idx_Koumoku As Suii_KoumokuType = Suii_KoumokuType.ZenJisseki To Suii_KoumokuType.TasseiRitu

                'UNION
                If pv_SQL_Jisseki.Length <> 0 Then
                    ' A UNION goes before every branch except the first, decided by whether the
                    ' branch buffer already holds text.
                    pv_SQL_Jisseki.AppendLine(" UNION ")
                End If
                pv_SQL_Jisseki.AppendLine("(SELECT ")
                ' NOT_ZERO starts at 0 in every row. Only SuiiTyousei_JissekiMokuhyo raises it,
                ' and only the zero-record removal in GetData_Suii reads it.
                pv_SQL_Jisseki.AppendLine(" 0 AS NOT_ZERO, ")    '非０フラグ

                ' BNR_CD and BNR_NM carry the grouping key. For TokBnr and TokTan they are the
                ' customer's special sales department or sales staff code, with the name taken
                ' from the joined master. Otherwise both are empty text, so every row falls into
                ' one group and the sort is by CD alone.
                Select Case m_Joken.SubJokenSuii.SortType
                    '選択：特販部署
                    Case SuiiSortType.TokBnr
                        '特販部署コード・名
                        pv_SQL_Jisseki.AppendLine(" M.TOKSK_BNR_CD AS BNR_CD, ")   'TOKSK_BNR
                        pv_SQL_Jisseki.AppendLine(" BNR.TOKSK_BNR_NM AS BNR_NM, ")

                        '選択：当社担当
                    Case SuiiSortType.TokTan
                        '当社担当コード・名
                        pv_SQL_Jisseki.AppendLine(" M.EIG_TNT_CD AS BNR_CD, ")   'TAN
                        pv_SQL_Jisseki.AppendLine(" BNR.TAN_RM AS BNR_NM, ")

                        '選択なし or 一般
                    Case Else
                        'コード名
                        pv_SQL_Jisseki.AppendLine(" '' AS BNR_CD, ")
                        pv_SQL_Jisseki.AppendLine(" '' AS BNR_NM, ")
                End Select

                ' CD is the key GetJisseki and GetYosan use to find result rows for this row, so
                ' it must hold the same kind of code as the CD of the matching actual and budget
                ' queries. RM is the short name shown for the record.
                pv_SQL_Jisseki.AppendLine(" M.TOKSK_CD AS CD, ")
                pv_SQL_Jisseki.AppendLine(" M.TOKSK_RM AS RM, ")

                If idx_UriAra = 0 Then
                    '売上の場合
                    pv_SQL_Jisseki.AppendLine("0 AS URI_ARA_FL, '売上' AS URI_ARA_NM, ")
                Else
                    '粗利の場合
                    pv_SQL_Jisseki.AppendLine("1 AS URI_ARA_FL, '粗利' AS URI_ARA_NM, ")
                End If

                ' The enum is concatenated as its underlying number, so KOUMOKU_CD is numeric and
                ' sorts in enum order, which is the order SetGetujiKin expects.
                pv_SQL_Jisseki.AppendLine(idx_Koumoku & " AS KOUMOKU_CD, ")
                Select Case idx_Koumoku
                    Case Suii_KoumokuType.ZenJisseki     '前年実績
                        pv_SQL_Jisseki.AppendLine("'前年実績' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.KonJisseki     '売上実績
                        pv_SQL_Jisseki.AppendLine("'売上実績' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.ZennenHi       '前年比
                        pv_SQL_Jisseki.AppendLine("'前年比' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.Mokuhyo        '目標      
                        pv_SQL_Jisseki.AppendLine("'目標' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.TasseiRitu     '達成率
                        pv_SQL_Jisseki.AppendLine("'達成率' AS KOUMOKU_NM ")
                End Select

                pv_SQL_Jisseki.AppendLine("FROM ")
                pv_SQL_Jisseki.AppendLine(" M32_TOKSK AS M ")

                '選択によってJOIN分岐
                Select Case m_Joken.SubJokenSuii.SortType
                    Case SuiiSortType.TokBnr
                        ' A LEFT JOIN keeps customers whose department or staff record is missing.
                        ' Their BNR_NM is then null, which the grouping step in GetData_Suii
                        ' replaces with empty text.
                        pv_SQL_Jisseki.AppendLine("LEFT JOIN M31_TOKSK_BNR AS BNR ON " & _
                                  " BNR.TOKSK_BNR_CD = M.TOKSK_BNR_CD AND " & _
                                  "BNR.KAISYA_CD = M.KAISYA_CD ")
                    Case SuiiSortType.TokTan
                        pv_SQL_Jisseki.AppendLine("LEFT JOIN M29_TANTO AS BNR ON " & _
                                    " BNR.TAN_CD = M.EIG_TNT_CD AND " & _
                                    "BNR.KAISYA_CD = M.KAISYA_CD ")
                End Select

                ' Every optional condition below ends with AND, and the company condition is
                ' appended last without one. The company clause therefore has to stay the final
                ' condition, or the WHERE text would be left with a dangling AND.
                pv_SQL_Jisseki.AppendLine("WHERE ")

                '条件コード入力がある場合
                If m_Joken.TokskBnrCd <> "" Then       '特販部署
                    ' Codes typed by the user go through SqlStr, so a quote inside them is doubled
                    ' and stays part of the literal instead of ending it.
                    pv_SQL_Jisseki.AppendLine(" M.TOKSK_BNR_CD ='" & SqlStr(m_Joken.TokskBnrCd) & "' AND ")
                End If
                If m_Joken.SubJokenSuii.TokTanCd <> "" Then        '当社担当
                    pv_SQL_Jisseki.AppendLine(" M.EIG_TNT_CD ='" & SqlStr(m_Joken.SubJokenSuii.TokTanCd) & "' AND ")
                End If

                '自社
                If m_Joken.SubJokenSuii.Jisya = JisyaSyuturyoku.Nasi Then
                    'しない
                    pv_SQL_Jisseki.AppendLine(" M.TOKSK_SYUBETU <> '" & FKDef.genmTokskSyubetu.Jisya & "' AND ")
                End If

                pv_SQL_Jisseki.AppendLine(" M.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")
                ' Closes the parenthesis opened for this branch, so each SELECT is a separate
                ' operand of the union.
                pv_SQL_Jisseki.AppendLine(") ")    'UNION用括弧

            Next
        Next

        'SQLに追加
        pv_SQL.Append(pv_SQL_Jisseki)

        '月EXEC文
        pv_SQL.AppendLine(") AS A ")

        ' Sorting by BNR_CD, CD, URI_ARA_FL and KOUMOKU_CD gives contiguous groups, then each
        ' record's sales block before its gross-profit block, each in item order. The grouping
        ' loop, the zero-record removal and the row offsets in SetGetujiKin all rely on this
        ' layout.
        pv_SQL.AppendLine("ORDER BY " & _
                            "BNR_CD ASC, " & _
                             "CD ASC, " & _
                             "URI_ARA_FL ASC, " & _
                             "KOUMOKU_CD ASC ")

        Return pv_SQL.ToString

    End Function

    '******************************************************************************
    '　機能：親得意先SQL作成処理
    '******************************************************************************
    Private Function MakeSql_OyaToksk() As String
        ' Uses the same union layout as the customer list. M is the listed customer, and the inner
        ' join with KO keeps only customers that at least one other customer names as its
        ' SEQSK_CD.
        Dim pv_SQL As New StringBuilder     'SQL作成バッファ
        Dim pv_SQL_Jisseki As New StringBuilder

        '取得カラム部分作成
        pv_SQL.Length = 0
        pv_SQL.AppendLine("SELECT * FROM (")

        '実績部分
        pv_SQL_Jisseki.Length = 0

        For idx_UriAra As Integer = 0 To 1
            If idx_UriAra = 0 And m_Joken.SubJokenSuii.KoumokuUri = False Then Continue For
            If idx_UriAra = 1 And m_Joken.SubJokenSuii.KoumokuAra = False Then Continue For

            For idx_Koumoku As Suii_KoumokuType = Suii_KoumokuType.ZenJisseki To Suii_KoumokuType.TasseiRitu

                'UNION
                If pv_SQL_Jisseki.Length <> 0 Then
                    pv_SQL_Jisseki.AppendLine(" UNION ")
                End If
                ' DISTINCT is needed because the join returns one row per child. A parent with
                ' three children would otherwise appear three times in every branch and break the
                ' five- and ten-row blocks.
                pv_SQL_Jisseki.AppendLine("(SELECT DISTINCT ")
                pv_SQL_Jisseki.AppendLine(" 0 AS NOT_ZERO, ")    '非０フラグ

                Select Case m_Joken.SubJokenSuii.SortType
                    '選択：特販部署
                    Case SuiiSortType.TokBnr
                        '特販部署コード・名
                        pv_SQL_Jisseki.AppendLine(" M.TOKSK_BNR_CD AS BNR_CD, ")   'TOKSK_BNR
                        pv_SQL_Jisseki.AppendLine(" BNR.TOKSK_BNR_NM AS BNR_NM, ")

                        '選択：当社担当
                    Case SuiiSortType.TokTan
                        '当社担当コード・名
                        pv_SQL_Jisseki.AppendLine(" M.EIG_TNT_CD AS BNR_CD, ")   'TAN
                        pv_SQL_Jisseki.AppendLine(" BNR.TAN_RM AS BNR_NM, ")

                        '選択なし or 一般
                    Case Else
                        'コード名
                        pv_SQL_Jisseki.AppendLine(" '' AS BNR_CD, ")
                        pv_SQL_Jisseki.AppendLine(" '' AS BNR_NM, ")
                End Select

                pv_SQL_Jisseki.AppendLine(" M.TOKSK_CD AS CD, ")
                pv_SQL_Jisseki.AppendLine(" M.TOKSK_RM AS RM, ")

                If idx_UriAra = 0 Then
                    '売上の場合
                    pv_SQL_Jisseki.AppendLine("0 AS URI_ARA_FL, '売上' AS URI_ARA_NM, ")
                Else
                    '粗利の場合
                    pv_SQL_Jisseki.AppendLine("1 AS URI_ARA_FL, '粗利' AS URI_ARA_NM, ")
                End If

                pv_SQL_Jisseki.AppendLine(idx_Koumoku & " AS KOUMOKU_CD, ")
                Select Case idx_Koumoku
                    Case Suii_KoumokuType.ZenJisseki     '前年実績
                        pv_SQL_Jisseki.AppendLine("'前年実績' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.KonJisseki     '売上実績
                        pv_SQL_Jisseki.AppendLine("'売上実績' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.ZennenHi       '前年比
                        pv_SQL_Jisseki.AppendLine("'前年比' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.Mokuhyo        '目標      
                        pv_SQL_Jisseki.AppendLine("'目標' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.TasseiRitu     '達成率
                        pv_SQL_Jisseki.AppendLine("'達成率' AS KOUMOKU_NM ")
                End Select

                pv_SQL_Jisseki.AppendLine("FROM ")
                ' M is the parent being listed; its department, staff and type are what the
                ' conditions below test, not those of its children.
                pv_SQL_Jisseki.AppendLine(" M32_TOKSK AS M ")

                '得意先親子結合
                pv_SQL_Jisseki.AppendLine("INNER JOIN M32_TOKSK AS KO ON " & _
                                        " KO.SEQSK_CD = M.TOKSK_CD AND " & _
                                        "KO.KAISYA_CD = M.KAISYA_CD ")

                '選択によってJOIN分岐
                Select Case m_Joken.SubJokenSuii.SortType
                    Case SuiiSortType.TokBnr
                        pv_SQL_Jisseki.AppendLine("LEFT JOIN M31_TOKSK_BNR AS BNR ON " & _
                                              " BNR.TOKSK_BNR_CD = M.TOKSK_BNR_CD AND " & _
                                              "BNR.KAISYA_CD = M.KAISYA_CD ")
                    Case SuiiSortType.TokTan
                        pv_SQL_Jisseki.AppendLine("LEFT JOIN M29_TANTO AS BNR ON " & _
                                    " BNR.TAN_CD = M.EIG_TNT_CD AND " & _
                                    "BNR.KAISYA_CD = M.KAISYA_CD ")
                End Select

                pv_SQL_Jisseki.AppendLine("WHERE ")

                '条件コード入力がある場合
                If m_Joken.TokskBnrCd <> "" Then       '特販部署
                    ' Narrowing by special sales department here, and by the parent's TOKSK_BNR_CD
                    ' in MakeSqlJisseki_OyaToksk, keeps the listed parents and their actual rows
                    ' under the same condition.
                    pv_SQL_Jisseki.AppendLine(" M.TOKSK_BNR_CD ='" & SqlStr(m_Joken.TokskBnrCd) & "' AND ")
                End If
                If m_Joken.SubJokenSuii.TokTanCd <> "" Then        '当社担当
                    pv_SQL_Jisseki.AppendLine(" M.EIG_TNT_CD ='" & SqlStr(m_Joken.SubJokenSuii.TokTanCd) & "' AND ")
                End If

                '自社
                If m_Joken.SubJokenSuii.Jisya = JisyaSyuturyoku.Nasi Then
                    'しない
                    pv_SQL_Jisseki.AppendLine(" M.TOKSK_SYUBETU <> '" & FKDef.genmTokskSyubetu.Jisya & "' AND ")
                End If

                pv_SQL_Jisseki.AppendLine(" M.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")
                pv_SQL_Jisseki.AppendLine(") ")    'UNION用括弧

            Next
        Next

        'SQLに追加
        pv_SQL.Append(pv_SQL_Jisseki)

        '月EXEC文
        pv_SQL.AppendLine(") AS A ")

        pv_SQL.AppendLine("ORDER BY " & _
                            "BNR_CD ASC, " & _
                             "CD ASC, " & _
                             "URI_ARA_FL ASC, " & _
                             "KOUMOKU_CD ASC ")

        Return pv_SQL.ToString

    End Function

    '******************************************************************************
    '　機能：品目SQL作成処理
    '******************************************************************************
    Private Function MakeSql_Hin() As String
        ' Lists items from M52_HIN in the union layout. With HinBnr grouping the key is the item's
        ' HIN_BNR_CD1, named from the first-level classification record; otherwise all items form
        ' one group.
        Dim pv_SQL As New StringBuilder     'SQL作成バッファ
        Dim pv_SQL_Jisseki As New StringBuilder

        '取得カラム部分作成
        pv_SQL.Length = 0
        pv_SQL.AppendLine("SELECT * FROM (")

        '実績部分
        pv_SQL_Jisseki.Length = 0

        For idx_UriAra As Integer = 0 To 1
            If idx_UriAra = 0 And m_Joken.SubJokenSuii.KoumokuUri = False Then Continue For
            If idx_UriAra = 1 And m_Joken.SubJokenSuii.KoumokuAra = False Then Continue For

            For idx_Koumoku As Suii_KoumokuType = Suii_KoumokuType.ZenJisseki To Suii_KoumokuType.TasseiRitu

                'UNION
                If pv_SQL_Jisseki.Length <> 0 Then
                    pv_SQL_Jisseki.AppendLine(" UNION ")
                End If
                pv_SQL_Jisseki.AppendLine("(SELECT ")
                pv_SQL_Jisseki.AppendLine(" 0 AS NOT_ZERO, ")     '非０フラグ

                Select Case m_Joken.SubJokenSuii.SortType
                    '選択：品番１
                    Case SuiiSortType.HinBnr
                        '品番１コード・名
                        pv_SQL_Jisseki.AppendLine(" M.HIN_BNR_CD1 AS BNR_CD, ")
                        pv_SQL_Jisseki.AppendLine(" BNR1.HIN_BNR_NM AS BNR_NM, ")
                        '選択なし
                    Case Else
                        'コード名
                        pv_SQL_Jisseki.AppendLine(" '' AS BNR_CD, ")
                        pv_SQL_Jisseki.AppendLine(" '' AS BNR_NM, ")
                End Select

                pv_SQL_Jisseki.AppendLine(" M.HIN_CD AS CD, ")
                pv_SQL_Jisseki.AppendLine(" M.HIN_RM AS RM, ")

                If idx_UriAra = 0 Then
                    '売上の場合
                    pv_SQL_Jisseki.AppendLine("0 AS URI_ARA_FL, '売上' AS URI_ARA_NM, ")
                Else
                    '粗利の場合
                    pv_SQL_Jisseki.AppendLine("1 AS URI_ARA_FL, '粗利' AS URI_ARA_NM, ")
                End If

                pv_SQL_Jisseki.AppendLine(idx_Koumoku & " AS KOUMOKU_CD, ")
                Select Case idx_Koumoku
                    Case Suii_KoumokuType.ZenJisseki     '前年実績
                        pv_SQL_Jisseki.AppendLine("'前年実績' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.KonJisseki     '売上実績
                        pv_SQL_Jisseki.AppendLine("'売上実績' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.ZennenHi       '前年比
                        pv_SQL_Jisseki.AppendLine("'前年比' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.Mokuhyo        '目標      
                        pv_SQL_Jisseki.AppendLine("'目標' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.TasseiRitu     '達成率
                        pv_SQL_Jisseki.AppendLine("'達成率' AS KOUMOKU_NM ")
                End Select

                pv_SQL_Jisseki.AppendLine("FROM ")
                pv_SQL_Jisseki.AppendLine(" M52_HIN AS M ")

                '選択によってJOIN分岐
                Select Case m_Joken.SubJokenSuii.SortType
                    Case SuiiSortType.HinBnr
                        ' HIN_BNR_KBN '1' restricts the join to first-level classifications,
                        ' matching the HIN_BNR_CD1 column used as the key. The LEFT JOIN keeps
                        ' items whose class record is missing.
                        pv_SQL_Jisseki.AppendLine("LEFT JOIN M51_HIN_BNR AS BNR1 ON " & _
                              " BNR1.HIN_BNR_KBN = '1' AND " & _
                              "BNR1.HIN_BNR_CD = M.HIN_BNR_CD1 AND " & _
                              "BNR1.KAISYA_CD = M.KAISYA_CD ")
                End Select

                pv_SQL_Jisseki.AppendLine("WHERE ")

                '条件コード入力がある場合
                If m_Joken.HinBnrCd1 <> "" Then
                    ' The class condition narrows the list to items of one first-level class.
                    ' MakeSqlJisseki_Hin applies the same code to the item master, so the list and
                    ' the actuals agree.
                    pv_SQL_Jisseki.AppendLine(" M.HIN_BNR_CD1 ='" & SqlStr(m_Joken.HinBnrCd1) & "' AND ")
                End If

                pv_SQL_Jisseki.AppendLine(" M.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")
                pv_SQL_Jisseki.AppendLine(") ")    'UNION用括弧
            Next
        Next

        'SQLに追加
        pv_SQL.Append(pv_SQL_Jisseki)

        '月EXEC文
        pv_SQL.AppendLine(") AS A ")

        pv_SQL.AppendLine("ORDER BY " & _
                            "BNR_CD ASC, " & _
                             "CD ASC, " & _
                             "URI_ARA_FL ASC, " & _
                             "KOUMOKU_CD ASC ")

        Return pv_SQL.ToString

    End Function

    '******************************************************************************
    '　機能：品番１SQL作成処理
    '******************************************************************************
    Private Function MakeSql_HinBnr1() As String
        ' Lists first-level item classifications, HIN_BNR_KBN '1', as the records. This target has
        ' no grouping choice, so BNR_CD and BNR_NM are always empty text and the whole list is one
        ' group.
        Dim pv_SQL As New StringBuilder     'SQL作成バッファ
        Dim pv_SQL_Jisseki As New StringBuilder

        '取得カラム部分作成
        pv_SQL.Length = 0
        pv_SQL.AppendLine("SELECT * FROM (")

        '実績部分
        pv_SQL_Jisseki.Length = 0

        For idx_UriAra As Integer = 0 To 1
            If idx_UriAra = 0 And m_Joken.SubJokenSuii.KoumokuUri = False Then Continue For
            If idx_UriAra = 1 And m_Joken.SubJokenSuii.KoumokuAra = False Then Continue For

            For idx_Koumoku As Suii_KoumokuType = Suii_KoumokuType.ZenJisseki To Suii_KoumokuType.TasseiRitu

                'UNION
                If pv_SQL_Jisseki.Length <> 0 Then
                    pv_SQL_Jisseki.AppendLine(" UNION ")
                End If
                pv_SQL_Jisseki.AppendLine("(SELECT ")
                pv_SQL_Jisseki.AppendLine(" 0 AS NOT_ZERO, ")   '非０フラグ

                pv_SQL_Jisseki.AppendLine(" '' AS BNR_CD, ")
                pv_SQL_Jisseki.AppendLine(" '' AS BNR_NM, ")

                ' CD is the classification code, which is the value MakeSqlJisseki_HinBnr groups
                ' sales by and MakeSqlYsn_HinBnr1 sums budgets to.
                pv_SQL_Jisseki.AppendLine(" M.HIN_BNR_CD AS CD, ")
                pv_SQL_Jisseki.AppendLine(" M.HIN_BNR_NM AS RM, ")

                If idx_UriAra = 0 Then
                    '売上の場合
                    pv_SQL_Jisseki.AppendLine("0 AS URI_ARA_FL, '売上' AS URI_ARA_NM, ")
                Else
                    '粗利の場合
                    pv_SQL_Jisseki.AppendLine("1 AS URI_ARA_FL, '粗利' AS URI_ARA_NM, ")
                End If

                pv_SQL_Jisseki.AppendLine(idx_Koumoku & " AS KOUMOKU_CD, ")
                Select Case idx_Koumoku
                    Case Suii_KoumokuType.ZenJisseki     '前年実績
                        pv_SQL_Jisseki.AppendLine("'前年実績' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.KonJisseki     '売上実績
                        pv_SQL_Jisseki.AppendLine("'売上実績' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.ZennenHi       '前年比
                        pv_SQL_Jisseki.AppendLine("'前年比' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.Mokuhyo        '目標      
                        pv_SQL_Jisseki.AppendLine("'目標' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.TasseiRitu     '達成率
                        pv_SQL_Jisseki.AppendLine("'達成率' AS KOUMOKU_NM ")
                End Select

                pv_SQL_Jisseki.AppendLine("FROM ")
                pv_SQL_Jisseki.AppendLine(" M51_HIN_BNR AS M ")

                pv_SQL_Jisseki.AppendLine("WHERE ")
                pv_SQL_Jisseki.AppendLine(" M.HIN_BNR_KBN = '1' AND ")

                pv_SQL_Jisseki.AppendLine(" M.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")
                pv_SQL_Jisseki.AppendLine(") ")    'UNION用括弧
            Next
        Next

        'SQLに追加
        pv_SQL.Append(pv_SQL_Jisseki)

        '月EXEC文
        pv_SQL.AppendLine(") AS A ")

        pv_SQL.AppendLine("ORDER BY " & _
                            "BNR_CD ASC, " & _
                             "CD ASC, " & _
                             "URI_ARA_FL ASC, " & _
                             "KOUMOKU_CD ASC ")

        Return pv_SQL.ToString

    End Function

    '******************************************************************************
    '　機能：当社担当SQL作成処理
    '******************************************************************************
    Private Function MakeSql_Tanto() As String
        ' Lists staff from M29_TANTO. With Buka grouping each staff row carries its department
        ' code and short name; otherwise all staff form one group.
        Dim pv_SQL As New StringBuilder     'SQL作成バッファ
        Dim pv_SQL_Jisseki As New StringBuilder

        '取得カラム部分作成
        pv_SQL.Length = 0
        pv_SQL.AppendLine("SELECT * FROM (")

        '実績部分
        pv_SQL_Jisseki.Length = 0

        For idx_UriAra As Integer = 0 To 1
            If idx_UriAra = 0 And m_Joken.SubJokenSuii.KoumokuUri = False Then Continue For
            If idx_UriAra = 1 And m_Joken.SubJokenSuii.KoumokuAra = False Then Continue For

            For idx_Koumoku As Suii_KoumokuType = Suii_KoumokuType.ZenJisseki To Suii_KoumokuType.TasseiRitu

                'UNION
                If pv_SQL_Jisseki.Length <> 0 Then
                    pv_SQL_Jisseki.AppendLine(" UNION ")
                End If
                pv_SQL_Jisseki.AppendLine("(SELECT ")
                pv_SQL_Jisseki.AppendLine(" 0 AS NOT_ZERO, ")  '非０フラグ

                Select Case m_Joken.SubJokenSuii.SortType
                    '選択：部署
                    Case SuiiSortType.Buka
                        '部署コード・名
                        pv_SQL_Jisseki.AppendLine(" M.BUKA_CD AS BNR_CD, ")
                        ' The name comes from the joined department's BUKA_RM. Because of the LEFT
                        ' JOIN, a staff member whose department record is missing still appears,
                        ' with a null name.
                        pv_SQL_Jisseki.AppendLine(" BNR.BUKA_RM AS BNR_NM, ")

                        '選択なし
                    Case Else
                        'コード名
                        pv_SQL_Jisseki.AppendLine(" '' AS BNR_CD, ")
                        pv_SQL_Jisseki.AppendLine("'' AS BNR_NM, ")
                End Select

                ' TAN_CD is matched against the staff code on the sales header in
                ' MakeSqlJisseki_Tanto and against TAN_CD in the staff budget table.
                pv_SQL_Jisseki.AppendLine(" M.TAN_CD AS CD, ")
                pv_SQL_Jisseki.AppendLine(" M.TAN_RM AS RM, ")

                If idx_UriAra = 0 Then
                    '売上の場合
                    pv_SQL_Jisseki.AppendLine("0 AS URI_ARA_FL, '売上' AS URI_ARA_NM, ")
                Else
                    '粗利の場合
                    pv_SQL_Jisseki.AppendLine("1 AS URI_ARA_FL, '粗利' AS URI_ARA_NM, ")
                End If

                pv_SQL_Jisseki.AppendLine(idx_Koumoku & " AS KOUMOKU_CD, ")
                Select Case idx_Koumoku
                    Case Suii_KoumokuType.ZenJisseki     '前年実績
                        pv_SQL_Jisseki.AppendLine("'前年実績' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.KonJisseki     '売上実績
                        pv_SQL_Jisseki.AppendLine("'売上実績' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.ZennenHi       '前年比
                        pv_SQL_Jisseki.AppendLine("'前年比' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.Mokuhyo        '目標      
                        pv_SQL_Jisseki.AppendLine("'目標' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.TasseiRitu     '達成率
                        pv_SQL_Jisseki.AppendLine("'達成率' AS KOUMOKU_NM ")
                End Select

                pv_SQL_Jisseki.AppendLine("FROM ")
                pv_SQL_Jisseki.AppendLine(" M29_TANTO AS M ")

                '選択によってJOIN分岐
                Select Case m_Joken.SubJokenSuii.SortType
                    Case SuiiSortType.Buka
                        pv_SQL_Jisseki.AppendLine("LEFT JOIN M28_BUKA AS BNR ON  BNR.BUKA_CD = M.BUKA_CD AND BNR.KAISYA_CD = M.KAISYA_CD ")
                End Select

                pv_SQL_Jisseki.AppendLine("WHERE ")

                '条件コード入力がある場合
                If m_Joken.BukaCd <> "" Then       '部署
                    ' Limits the list to staff of one department. MakeSqlJisseki_Tanto compares
                    ' the same code with the BUKA_CD on the sales header, so sales by listed staff
                    ' booked under another department are not counted.
                    pv_SQL_Jisseki.AppendLine(" M.BUKA_CD ='" & SqlStr(m_Joken.BukaCd) & "' AND ")
                End If

                pv_SQL_Jisseki.AppendLine(" M.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")
                pv_SQL_Jisseki.AppendLine(") ")    'UNION用括弧
            Next
        Next

        'SQLに追加
        pv_SQL.Append(pv_SQL_Jisseki)

        '月EXEC文
        pv_SQL.AppendLine(") AS A ")

        pv_SQL.AppendLine("ORDER BY " & _
                            "BNR_CD ASC, " & _
                             "CD ASC, " & _
                             "URI_ARA_FL ASC, " & _
                             "KOUMOKU_CD ASC ")

        Return pv_SQL.ToString

    End Function

    '******************************************************************************
    '　機能：部署SQL作成処理
    '******************************************************************************
    Private Function MakeSql_Buka() As String
        ' Lists departments from M28_BUKA, grouped by their business code when Jigyou is chosen,
        ' with the business name from M20_JIGYOUSYO.
        Dim pv_SQL As New StringBuilder     'SQL作成バッファ
        Dim pv_SQL_Jisseki As New StringBuilder

        '取得カラム部分作成
        pv_SQL.Length = 0
        pv_SQL.AppendLine("SELECT * FROM (")

        '実績部分
        pv_SQL_Jisseki.Length = 0

        For idx_UriAra As Integer = 0 To 1
            If idx_UriAra = 0 And m_Joken.SubJokenSuii.KoumokuUri = False Then Continue For
            If idx_UriAra = 1 And m_Joken.SubJokenSuii.KoumokuAra = False Then Continue For

            For idx_Koumoku As Suii_KoumokuType = Suii_KoumokuType.ZenJisseki To Suii_KoumokuType.TasseiRitu

                'UNION
                If pv_SQL_Jisseki.Length <> 0 Then
                    pv_SQL_Jisseki.AppendLine(" UNION ")
                End If
                pv_SQL_Jisseki.AppendLine("(SELECT ")
                pv_SQL_Jisseki.AppendLine(" 0 AS NOT_ZERO, ")  '非０フラグ

                Select Case m_Joken.SubJokenSuii.SortType
                    '選択：事業
                    Case SuiiSortType.Jigyou
                        '事業コード・名
                        pv_SQL_Jisseki.AppendLine(" M.JIGYOU_CD AS BNR_CD, ")
                        pv_SQL_Jisseki.AppendLine(" BNR.JIGYOU_RM AS BNR_NM, ")

                        '選択なし
                    Case Else
                        'コード名
                        pv_SQL_Jisseki.AppendLine(" '' AS BNR_CD, ")
                        pv_SQL_Jisseki.AppendLine("'' AS BNR_NM, ")
                End Select

                ' BUKA_CD is matched against the department on the sales header in
                ' MakeSqlJisseki_Buka and against the staff's department in MakeSqlYsn_Buka.
                pv_SQL_Jisseki.AppendLine(" M.BUKA_CD AS CD, ")
                pv_SQL_Jisseki.AppendLine(" M.BUKA_RM AS RM, ")

                If idx_UriAra = 0 Then
                    '売上の場合
                    pv_SQL_Jisseki.AppendLine("0 AS URI_ARA_FL, '売上' AS URI_ARA_NM, ")
                Else
                    '粗利の場合
                    pv_SQL_Jisseki.AppendLine("1 AS URI_ARA_FL, '粗利' AS URI_ARA_NM, ")
                End If

                pv_SQL_Jisseki.AppendLine(idx_Koumoku & " AS KOUMOKU_CD, ")
                Select Case idx_Koumoku
                    Case Suii_KoumokuType.ZenJisseki     '前年実績
                        pv_SQL_Jisseki.AppendLine("'前年実績' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.KonJisseki     '売上実績
                        pv_SQL_Jisseki.AppendLine("'売上実績' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.ZennenHi       '前年比
                        pv_SQL_Jisseki.AppendLine("'前年比' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.Mokuhyo        '目標      
                        pv_SQL_Jisseki.AppendLine("'目標' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.TasseiRitu     '達成率
                        pv_SQL_Jisseki.AppendLine("'達成率' AS KOUMOKU_NM ")
                End Select

                pv_SQL_Jisseki.AppendLine("FROM ")
                pv_SQL_Jisseki.AppendLine(" M28_BUKA AS M ")

                '選択によってJOIN分岐
                Select Case m_Joken.SubJokenSuii.SortType
                    Case SuiiSortType.Jigyou
                        pv_SQL_Jisseki.AppendLine("LEFT JOIN M20_JIGYOUSYO AS BNR ON  BNR.JIGYOU_CD = M.JIGYOU_CD AND BNR.KAISYA_CD = M.KAISYA_CD ")
                End Select

                pv_SQL_Jisseki.AppendLine("WHERE ")

                '条件コード入力がある場合
                If m_Joken.JigyouCd <> "" Then       '事業
                    ' The business condition narrows departments by the master's JIGYOU_CD. The
                    ' actuals query compares the same value with the JIGYOU_CD on the sales
                    ' header.
                    pv_SQL_Jisseki.AppendLine(" M.JIGYOU_CD ='" & SqlStr(m_Joken.JigyouCd) & "' AND ")
                End If


                pv_SQL_Jisseki.AppendLine(" M.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")
                pv_SQL_Jisseki.AppendLine(") ")    'UNION用括弧
            Next
        Next

        'SQLに追加
        pv_SQL.Append(pv_SQL_Jisseki)

        '月EXEC文
        pv_SQL.AppendLine(") AS A ")

        pv_SQL.AppendLine("ORDER BY " & _
                            "BNR_CD ASC, " & _
                             "CD ASC, " & _
                             "URI_ARA_FL ASC, " & _
                             "KOUMOKU_CD ASC ")

        Return pv_SQL.ToString

    End Function


    '******************************************************************************
    '　機能：事業SQL作成処理
    '******************************************************************************
    Private Function MakeSql_Jigyou() As String
        ' Lists business units from M20_JIGYOUSYO as one group. The company code is the only
        ' condition.
        Dim pv_SQL As New StringBuilder     'SQL作成バッファ
        Dim pv_SQL_Jisseki As New StringBuilder

        '取得カラム部分作成
        pv_SQL.Length = 0
        pv_SQL.AppendLine("SELECT * FROM (")

        '実績部分
        pv_SQL_Jisseki.Length = 0

        For idx_UriAra As Integer = 0 To 1
            If idx_UriAra = 0 And m_Joken.SubJokenSuii.KoumokuUri = False Then Continue For
            If idx_UriAra = 1 And m_Joken.SubJokenSuii.KoumokuAra = False Then Continue For

            For idx_Koumoku As Suii_KoumokuType = Suii_KoumokuType.ZenJisseki To Suii_KoumokuType.TasseiRitu

                'UNION
                If pv_SQL_Jisseki.Length <> 0 Then
                    pv_SQL_Jisseki.AppendLine(" UNION ")
                End If
                pv_SQL_Jisseki.AppendLine("(SELECT ")

                pv_SQL_Jisseki.AppendLine(" 0 AS NOT_ZERO, ")

                pv_SQL_Jisseki.AppendLine(" '' AS BNR_CD, ")
                pv_SQL_Jisseki.AppendLine(" '' AS BNR_NM, ")
                pv_SQL_Jisseki.AppendLine(" M.JIGYOU_CD AS CD, ")
                pv_SQL_Jisseki.AppendLine(" M.JIGYOU_RM AS RM, ")

                If idx_UriAra = 0 Then
                    '売上の場合
                    pv_SQL_Jisseki.AppendLine("0 AS URI_ARA_FL, '売上' AS URI_ARA_NM, ")
                Else
                    '粗利の場合
                    pv_SQL_Jisseki.AppendLine("1 AS URI_ARA_FL, '粗利' AS URI_ARA_NM, ")
                End If

                pv_SQL_Jisseki.AppendLine(idx_Koumoku & " AS KOUMOKU_CD, ")
                Select Case idx_Koumoku
                    Case Suii_KoumokuType.ZenJisseki     '前年実績
                        pv_SQL_Jisseki.AppendLine("'前年実績' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.KonJisseki     '売上実績
                        pv_SQL_Jisseki.AppendLine("'売上実績' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.ZennenHi       '前年比
                        pv_SQL_Jisseki.AppendLine("'前年比' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.Mokuhyo        '目標      
                        pv_SQL_Jisseki.AppendLine("'目標' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.TasseiRitu     '達成率
                        pv_SQL_Jisseki.AppendLine("'達成率' AS KOUMOKU_NM ")
                End Select

                pv_SQL_Jisseki.AppendLine("FROM ")
                pv_SQL_Jisseki.AppendLine(" M20_JIGYOUSYO AS M ")

                pv_SQL_Jisseki.AppendLine("WHERE ")

                pv_SQL_Jisseki.AppendLine(" M.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")
                pv_SQL_Jisseki.AppendLine(") ")    'UNION用括弧
            Next
        Next

        'SQLに追加
        pv_SQL.Append(pv_SQL_Jisseki)

        '月EXEC文
        pv_SQL.AppendLine(") AS A ")

        pv_SQL.AppendLine("ORDER BY " & _
                            "BNR_CD ASC, " & _
                             "CD ASC, " & _
                             "URI_ARA_FL ASC, " & _
                             "KOUMOKU_CD ASC ")

        Return pv_SQL.ToString

    End Function

    '******************************************************************************
    '　機能：品種SQL作成処理
    '******************************************************************************
    Private Function MakeSql_Hinsyu() As String
        ' Lists product types from M62_HIN_SYU. With Hinsyu grouping the key is the type's own
        ' code, so each group holds exactly one type and its subtotal equals that type's rows.
        Dim pv_SQL As New StringBuilder     'SQL作成バッファ
        Dim pv_SQL_Jisseki As New StringBuilder

        '取得カラム部分作成
        pv_SQL.Length = 0
        pv_SQL.AppendLine("SELECT * FROM (")

        '実績部分
        pv_SQL_Jisseki.Length = 0

        For idx_UriAra As Integer = 0 To 1
            If idx_UriAra = 0 And m_Joken.SubJokenSuii.KoumokuUri = False Then Continue For
            If idx_UriAra = 1 And m_Joken.SubJokenSuii.KoumokuAra = False Then Continue For

            For idx_Koumoku As Suii_KoumokuType = Suii_KoumokuType.ZenJisseki To Suii_KoumokuType.TasseiRitu

                'UNION
                If pv_SQL_Jisseki.Length <> 0 Then
                    pv_SQL_Jisseki.AppendLine(" UNION ")
                End If
                pv_SQL_Jisseki.AppendLine("(SELECT ")
                pv_SQL_Jisseki.AppendLine(" 0 AS NOT_ZERO, ")    '非０フラグ

                Select Case m_Joken.SubJokenSuii.SortType
                    '選択：品種
                    Case SuiiSortType.Hinsyu
                        '品種コード・名
                        pv_SQL_Jisseki.AppendLine(" M.HIN_SYU_CD AS BNR_CD, ")
                        pv_SQL_Jisseki.AppendLine(" M.HIN_SYU_RM AS BNR_NM, ")

                        '選択なし
                    Case Else
                        'コード名
                        pv_SQL_Jisseki.AppendLine(" '' AS BNR_CD, ")
                        pv_SQL_Jisseki.AppendLine(" '' AS BNR_NM, ")
                End Select

                ' HIN_SYU_CD is matched against the product-type code on the sales detail line in
                ' MakeSqlJisseki_Hinsyu.
                pv_SQL_Jisseki.AppendLine(" M.HIN_SYU_CD AS CD, ")
                pv_SQL_Jisseki.AppendLine(" M.HIN_SYU_RM AS RM, ")

                If idx_UriAra = 0 Then
                    '売上の場合
                    pv_SQL_Jisseki.AppendLine("0 AS URI_ARA_FL, '売上' AS URI_ARA_NM, ")
                Else
                    '粗利の場合
                    pv_SQL_Jisseki.AppendLine("1 AS URI_ARA_FL, '粗利' AS URI_ARA_NM, ")
                End If

                pv_SQL_Jisseki.AppendLine(idx_Koumoku & " AS KOUMOKU_CD, ")
                Select Case idx_Koumoku
                    Case Suii_KoumokuType.ZenJisseki     '前年実績
                        pv_SQL_Jisseki.AppendLine("'前年実績' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.KonJisseki     '売上実績
                        pv_SQL_Jisseki.AppendLine("'売上実績' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.ZennenHi       '前年比
                        pv_SQL_Jisseki.AppendLine("'前年比' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.Mokuhyo        '目標      
                        pv_SQL_Jisseki.AppendLine("'目標' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.TasseiRitu     '達成率
                        pv_SQL_Jisseki.AppendLine("'達成率' AS KOUMOKU_NM ")
                End Select

                pv_SQL_Jisseki.AppendLine("FROM ")
                pv_SQL_Jisseki.AppendLine(" M62_HIN_SYU AS M ")

                pv_SQL_Jisseki.AppendLine("WHERE ")

                pv_SQL_Jisseki.AppendLine(" M.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")
                pv_SQL_Jisseki.AppendLine(") ")    'UNION用括弧
            Next
        Next

        'SQLに追加
        pv_SQL.Append(pv_SQL_Jisseki)

        '月EXEC文
        pv_SQL.AppendLine(") AS A ")

        pv_SQL.AppendLine("ORDER BY " & _
                            "BNR_CD ASC, " & _
                             "CD ASC, " & _
                             "URI_ARA_FL ASC, " & _
                             "KOUMOKU_CD ASC ")

        Return pv_SQL.ToString

    End Function

    '******************************************************************************
    '　機能：地区SQL作成処理
    '******************************************************************************
    Private Function MakeSql_Tiku() As String
        ' Lists districts as one group. The FROM uses a derived table rather than M27_TIKU alone,
        ' so that one extra record with empty code and the name 指定なし is added from the company
        ' master.
        Dim pv_SQL As New StringBuilder     'SQL作成バッファ
        Dim pv_SQL_Jisseki As New StringBuilder

        '取得カラム部分作成
        pv_SQL.Length = 0
        pv_SQL.AppendLine("SELECT * FROM (")

        '実績部分
        pv_SQL_Jisseki.Length = 0

        For idx_UriAra As Integer = 0 To 1
            If idx_UriAra = 0 And m_Joken.SubJokenSuii.KoumokuUri = False Then Continue For
            If idx_UriAra = 1 And m_Joken.SubJokenSuii.KoumokuAra = False Then Continue For

            For idx_Koumoku As Suii_KoumokuType = Suii_KoumokuType.ZenJisseki To Suii_KoumokuType.TasseiRitu

                'UNION
                If pv_SQL_Jisseki.Length <> 0 Then
                    pv_SQL_Jisseki.AppendLine(" UNION ")
                End If
                pv_SQL_Jisseki.AppendLine("(SELECT ")
                pv_SQL_Jisseki.AppendLine(" 0 AS NOT_ZERO, ")     '非０フラグ

                pv_SQL_Jisseki.AppendLine(" '' AS BNR_CD, ")
                pv_SQL_Jisseki.AppendLine(" '' AS BNR_NM, ")
                pv_SQL_Jisseki.AppendLine(" M.TIKU_CD AS CD, ")
                pv_SQL_Jisseki.AppendLine(" M.TIKU_NM AS RM, ")

                If idx_UriAra = 0 Then
                    '売上の場合
                    pv_SQL_Jisseki.AppendLine("0 AS URI_ARA_FL, '売上' AS URI_ARA_NM, ")
                Else
                    '粗利の場合
                    pv_SQL_Jisseki.AppendLine("1 AS URI_ARA_FL, '粗利' AS URI_ARA_NM, ")
                End If

                pv_SQL_Jisseki.AppendLine(idx_Koumoku & " AS KOUMOKU_CD, ")
                Select Case idx_Koumoku
                    Case Suii_KoumokuType.ZenJisseki     '前年実績
                        pv_SQL_Jisseki.AppendLine("'前年実績' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.KonJisseki     '売上実績
                        pv_SQL_Jisseki.AppendLine("'売上実績' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.ZennenHi       '前年比
                        pv_SQL_Jisseki.AppendLine("'前年比' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.Mokuhyo        '目標      
                        pv_SQL_Jisseki.AppendLine("'目標' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.TasseiRitu     '達成率
                        pv_SQL_Jisseki.AppendLine("'達成率' AS KOUMOKU_NM ")
                End Select

                ' The extra record has an empty CD, so GetJisseki's lookup for CD = '' collects
                ' sales whose header district code is empty text under 指定なし.
                pv_SQL_Jisseki.AppendLine("FROM ")
                '無名会社の地区も取得するため、SELECTにしている
                pv_SQL_Jisseki.AppendLine("(" & _
                      "(SELECT TI.KAISYA_CD, TI.TIKU_CD, TI.TIKU_NM FROM M27_TIKU AS TI WHERE TI.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "') " & _
                      "  UNION　" & _
                      " (SELECT M02.KAISYA_CD, '' AS TIKU_CD, '指定なし' AS TIKU_NM FROM M02_KAISYA AS M02 WHERE M02.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "') " & _
                      ") AS M")

                pv_SQL_Jisseki.AppendLine("WHERE ")

                pv_SQL_Jisseki.AppendLine(" M.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")
                pv_SQL_Jisseki.AppendLine(") ")    'UNION用括弧
            Next
        Next

        'SQLに追加
        pv_SQL.Append(pv_SQL_Jisseki)

        '月EXEC文
        pv_SQL.AppendLine(") AS A ")

        pv_SQL.AppendLine("ORDER BY " & _
                            "BNR_CD ASC, " & _
                             "CD ASC, " & _
                             "URI_ARA_FL ASC, " & _
                             "KOUMOKU_CD ASC ")

        Return pv_SQL.ToString

    End Function

    '******************************************************************************
    '　機能：目的SQL作成処理
    '******************************************************************************
    Private Function MakeSql_Mokuteki() As String
        ' Lists purposes in the same way as districts. M71_MOKUTEKI records are joined by one 指定なし
        ' record with empty code taken from the company master.
        Dim pv_SQL As New StringBuilder     'SQL作成バッファ
        Dim pv_SQL_Jisseki As New StringBuilder

        '取得カラム部分作成
        pv_SQL.Length = 0
        pv_SQL.AppendLine("SELECT * FROM (")

        '実績部分
        pv_SQL_Jisseki.Length = 0

        For idx_UriAra As Integer = 0 To 1
            If idx_UriAra = 0 And m_Joken.SubJokenSuii.KoumokuUri = False Then Continue For
            If idx_UriAra = 1 And m_Joken.SubJokenSuii.KoumokuAra = False Then Continue For

            For idx_Koumoku As Suii_KoumokuType = Suii_KoumokuType.ZenJisseki To Suii_KoumokuType.TasseiRitu

                'UNION
                If pv_SQL_Jisseki.Length <> 0 Then
                    pv_SQL_Jisseki.AppendLine(" UNION ")
                End If
                pv_SQL_Jisseki.AppendLine("(SELECT ")
                pv_SQL_Jisseki.AppendLine(" 0 AS NOT_ZERO, ")     '非０フラグ

                pv_SQL_Jisseki.AppendLine(" '' AS BNR_CD, ")
                pv_SQL_Jisseki.AppendLine(" '' AS BNR_NM, ")
                pv_SQL_Jisseki.AppendLine(" M.MOKUTEKI_CD AS CD, ")
                pv_SQL_Jisseki.AppendLine(" M.MOKUTEKI_NM AS RM, ")

                If idx_UriAra = 0 Then
                    '売上の場合
                    pv_SQL_Jisseki.AppendLine("0 AS URI_ARA_FL, '売上' AS URI_ARA_NM, ")
                Else
                    '粗利の場合
                    pv_SQL_Jisseki.AppendLine("1 AS URI_ARA_FL, '粗利' AS URI_ARA_NM, ")
                End If

                pv_SQL_Jisseki.AppendLine(idx_Koumoku & " AS KOUMOKU_CD, ")
                Select Case idx_Koumoku
                    Case Suii_KoumokuType.ZenJisseki     '前年実績
                        pv_SQL_Jisseki.AppendLine("'前年実績' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.KonJisseki     '売上実績
                        pv_SQL_Jisseki.AppendLine("'売上実績' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.ZennenHi       '前年比
                        pv_SQL_Jisseki.AppendLine("'前年比' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.Mokuhyo        '目標      
                        pv_SQL_Jisseki.AppendLine("'目標' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.TasseiRitu     '達成率
                        pv_SQL_Jisseki.AppendLine("'達成率' AS KOUMOKU_NM ")
                End Select

                pv_SQL_Jisseki.AppendLine("FROM ")
                ' The 指定なし record has an empty MOKUTEKI_CD, so sales whose header purpose code is
                ' empty text are shown under it.
                pv_SQL_Jisseki.AppendLine("(" & _
                                     "(SELECT MT.KAISYA_CD, MT.MOKUTEKI_CD, MT.MOKUTEKI_NM FROM M71_MOKUTEKI AS MT WHERE MT.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "') " & _
                                     "  UNION　" & _
                                     " (SELECT M02.KAISYA_CD, '' AS MOKUTEKI_CD, '指定なし' AS MOKUTEKI_NM FROM M02_KAISYA AS M02 WHERE M02.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "') " & _
                                    ") AS M")

                pv_SQL_Jisseki.AppendLine("WHERE ")

                pv_SQL_Jisseki.AppendLine(" M.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")
                pv_SQL_Jisseki.AppendLine(") ")    'UNION用括弧
            Next
        Next

        'SQLに追加
        pv_SQL.Append(pv_SQL_Jisseki)

        '月EXEC文
        pv_SQL.AppendLine(") AS A ")

        pv_SQL.AppendLine("ORDER BY " & _
                            "BNR_CD ASC, " & _
                             "CD ASC, " & _
                             "URI_ARA_FL ASC, " & _
                             "KOUMOKU_CD ASC ")

        Return pv_SQL.ToString

    End Function

    '******************************************************************************
    '　機能：特販部署SQL作成処理
    '******************************************************************************
    Private Function MakeSql_TokskBnr() As String
        ' Lists special sales departments as one group. The derived table adds a 指定なし record with
        ' empty code, so sales of customers whose TOKSK_BNR_CD is empty text have a record to land
        ' on.
        Dim pv_SQL As New StringBuilder     'SQL作成バッファ
        Dim pv_SQL_Jisseki As New StringBuilder

        '取得カラム部分作成
        pv_SQL.Length = 0
        pv_SQL.AppendLine("SELECT * FROM (")

        '実績部分
        pv_SQL_Jisseki.Length = 0

        For idx_UriAra As Integer = 0 To 1
            If idx_UriAra = 0 And m_Joken.SubJokenSuii.KoumokuUri = False Then Continue For
            If idx_UriAra = 1 And m_Joken.SubJokenSuii.KoumokuAra = False Then Continue For

            For idx_Koumoku As Suii_KoumokuType = Suii_KoumokuType.ZenJisseki To Suii_KoumokuType.TasseiRitu

                'UNION
                If pv_SQL_Jisseki.Length <> 0 Then
                    pv_SQL_Jisseki.AppendLine(" UNION ")
                End If
                pv_SQL_Jisseki.AppendLine("(SELECT ")
                pv_SQL_Jisseki.AppendLine(" 0 AS NOT_ZERO, ")     '非０フラグ

                pv_SQL_Jisseki.AppendLine(" '' AS BNR_CD, ")
                pv_SQL_Jisseki.AppendLine(" '' AS BNR_NM, ")
                ' TOKSK_BNR_CD is matched against the customer's department in both
                ' MakeSqlJisseki_TokskBnr and MakeSqlYsn_TokskBnr.
                pv_SQL_Jisseki.AppendLine(" M.TOKSK_BNR_CD AS CD, ")
                pv_SQL_Jisseki.AppendLine(" M.TOKSK_BNR_NM AS RM, ")

                If idx_UriAra = 0 Then
                    '売上の場合
                    pv_SQL_Jisseki.AppendLine("0 AS URI_ARA_FL, '売上' AS URI_ARA_NM, ")
                Else
                    '粗利の場合
                    pv_SQL_Jisseki.AppendLine("1 AS URI_ARA_FL, '粗利' AS URI_ARA_NM, ")
                End If

                pv_SQL_Jisseki.AppendLine(idx_Koumoku & " AS KOUMOKU_CD, ")
                Select Case idx_Koumoku
                    Case Suii_KoumokuType.ZenJisseki     '前年実績
                        pv_SQL_Jisseki.AppendLine("'前年実績' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.KonJisseki     '売上実績
                        pv_SQL_Jisseki.AppendLine("'売上実績' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.ZennenHi       '前年比
                        pv_SQL_Jisseki.AppendLine("'前年比' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.Mokuhyo        '目標      
                        pv_SQL_Jisseki.AppendLine("'目標' AS KOUMOKU_NM ")

                    Case Suii_KoumokuType.TasseiRitu     '達成率
                        pv_SQL_Jisseki.AppendLine("'達成率' AS KOUMOKU_NM ")
                End Select

                pv_SQL_Jisseki.AppendLine("FROM ")
                'M31_TOKSK_BNRをテーブルから取ると、無名会社の無名データが取れないため、SELECTにしている
                pv_SQL_Jisseki.AppendLine("(" & _
                          "(SELECT TB.KAISYA_CD, TB.TOKSK_BNR_CD, TB.TOKSK_BNR_NM FROM M31_TOKSK_BNR AS TB WHERE TB.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "') " & _
                          "  UNION　" & _
                          " (SELECT M02.KAISYA_CD, '' AS TOKSK_BNR_CD, '指定なし' AS TIKU_NM FROM M02_KAISYA AS M02 WHERE M02.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "') " & _
                        ") AS M")

                pv_SQL_Jisseki.AppendLine("WHERE ")

                pv_SQL_Jisseki.AppendLine(" M.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")
                pv_SQL_Jisseki.AppendLine(") ")    'UNION用括弧
            Next
        Next

        'SQLに追加
        pv_SQL.Append(pv_SQL_Jisseki)

        '月EXEC文
        pv_SQL.AppendLine(") AS A ")

        pv_SQL.AppendLine("ORDER BY " & _
                            "BNR_CD ASC, " & _
                             "CD ASC, " & _
                             "URI_ARA_FL ASC, " & _
                             "KOUMOKU_CD ASC ")

        Return pv_SQL.ToString

    End Function

#End Region

#Region "実績取得処理"

    '******************************************************************************
    '　機能：実績取得
    '　引数：PI_DataType As Suii_DataType    - (ByVal)取得データ種類
    '　　：PO_MainRows As DataRow()       - (ByRef)取得メイン行
    '　　：PO_ErrMsg As String            - (ByRef)エラーメッセージ
    '　戻値：Integer - 0:正常終了, 0以外:エラー
    '　備考：
    '******************************************************************************
    Private Function GetJisseki(ByVal PI_DataType As Suii_DataType, ByRef PO_MainRows() As DataRow, ByRef PO_ErrMsg As String) As Integer

        ' Runs one actuals query for a measure and year, then copies its monthly amounts into the
        ' TUKI columns of the given main rows. The query returns rows keyed by CD and closing
        ' month, and for each main row and month the first result with the same CD and MON_SIMYMD
        ' is written with thousands separators.
        Dim strSQL As String = ""       'SQL格納
        Dim pv_DS As DataSet = Nothing         'データセットを作成

        GetJisseki = -255

        Try
            PO_ErrMsg = ""

            ' An empty selection means there are no rows of this measure and item to fill, so no
            ' query is run and the call counts as success.
            If PO_MainRows.Length = 0 Then
                '行数ゼロなら取得しない
                GetJisseki = 0
                GoTo Exit_Function
            End If

            Dim strFromYMD As String       '開始月
            Dim strToYMD As String         '終了月
            ' Current-year types take their range from monSimYmd and previous-year types from
            ' zenSimYmd, first entry to last. The two lists are also indexed together below, so
            ' zenSimYmd needs at least as many entries as monSimYmd.
            If PI_DataType = Suii_DataType.KonUri Or PI_DataType = Suii_DataType.KonAra Then
                '今年
                strFromYMD = m_Joken.SubJokenSuii.monSimYmd(0)
                strToYMD = m_Joken.SubJokenSuii.monSimYmd(m_Joken.SubJokenSuii.monSimYmd.Count - 1)
            Else
                '前年
                strFromYMD = m_Joken.SubJokenSuii.zenSimYmd(0)
                strToYMD = m_Joken.SubJokenSuii.zenSimYmd(m_Joken.SubJokenSuii.zenSimYmd.Count - 1)
            End If

            '***************************
            '集計単位によってSQLを分岐
            '***************************
            Select Case m_Joken.Syukei

                ' Each target has its own actuals builder. All of them return CD, MON_SIMYMD and
                ' KIN, with CD holding the same kind of code as the list query's CD for that
                ' target.
                Case SyukeiTaisyo.Toksk
                    '得意先
                    strSQL = MakeSqlJisseki_Toksk(PI_DataType, strFromYMD, strToYMD)

                Case SyukeiTaisyo.TokskBnr
                    '特販部署
                    strSQL = MakeSqlJisseki_TokskBnr(PI_DataType, strFromYMD, strToYMD)

                Case SyukeiTaisyo.Seqsk
                    '親得意先
                    strSQL = MakeSqlJisseki_OyaToksk(PI_DataType, strFromYMD, strToYMD)

                Case SyukeiTaisyo.Hin
                    '品番
                    strSQL = MakeSqlJisseki_Hin(PI_DataType, strFromYMD, strToYMD)

                Case SyukeiTaisyo.HinBnr1
                    '品番１
                    strSQL = MakeSqlJisseki_HinBnr(PI_DataType, strFromYMD, strToYMD)

                Case SyukeiTaisyo.Tanto
                    '当社担当
                    strSQL = MakeSqlJisseki_Tanto(PI_DataType, strFromYMD, strToYMD)

                Case SyukeiTaisyo.Buka
                    '部門（部署）
                    strSQL = MakeSqlJisseki_Buka(PI_DataType, strFromYMD, strToYMD)

                Case SyukeiTaisyo.Jigyou
                    '事業
                    strSQL = MakeSqlJisseki_Jigyou(PI_DataType, strFromYMD, strToYMD)

                Case SyukeiTaisyo.Hinsyu
                    '品種
                    strSQL = MakeSqlJisseki_Hinsyu(PI_DataType, strFromYMD, strToYMD)

                Case SyukeiTaisyo.Tiku
                    '地区
                    strSQL = MakeSqlJisseki_Tiku(PI_DataType, strFromYMD, strToYMD)

                Case SyukeiTaisyo.Mokuteki
                    '目的
                    strSQL = MakeSqlJisseki_Mokuteki(PI_DataType, strFromYMD, strToYMD)

            End Select

            ' A separate DataSet keeps this query's result apart from PO_ds. It is disposed on
            ' success below, and in Finally on every other path.
            pv_DS = New DataSet

            'データ取得（アダプターさくせいをなかにいれる）
            If FK01.gcnnMain.ExecuteAdapter(strSQL, pv_DS) < 0 Then
                PO_ErrMsg = "実績の取得に失敗しました(" & PI_DataType & ")"
                GoTo Exit_Function
            End If

            '**************************
            '該当するデータを調査
            '**************************
            Dim pv_CD As String                 '現在のコード
            Dim pv_SIMYMD As String
            Dim rowsTmp As DataRow()

            For idx1 As Integer = 0 To PO_MainRows.Length - 1

                ' CStr needs CD to be non-null in the main row. The code goes through SqlStr
                ' because DataTable.Select reads quoted literals the same way SQL does.
                pv_CD = CStr(PO_MainRows(idx1)("CD"))       'コードセット

                '同じコードのデータを取得
                rowsTmp = pv_DS.Tables(0).Select("CD = '" & SqlStr(pv_CD) & "'")

                ' Month index idx2 goes to column TUKI_(idx2+1), so index 0 fills TUKI_1. For
                ' previous-year data the same column receives the zenSimYmd month at that index,
                ' which lines last year's month up under this year's.
                For idx2 As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1

                    If PI_DataType = Suii_DataType.KonUri Or PI_DataType = Suii_DataType.KonAra Then
                        '今年度の場合
                        pv_SIMYMD = m_Joken.SubJokenSuii.monSimYmd(idx2)
                    Else
                        '前年度の場合
                        pv_SIMYMD = m_Joken.SubJokenSuii.zenSimYmd(idx2)
                    End If
                    ' For each month the inner loop scans all result rows of this code. Because
                    ' the builders group by code and month, at most one row matches.
                    For idx3 As Integer = 0 To rowsTmp.Length - 1

                        ' The month is compared as text. Months with no matching row keep their
                        ' null value, which SuiiTyousei_JissekiMokuhyo later turns into 0.
                        If CStr(rowsTmp(idx3)("MON_SIMYMD")) = pv_SIMYMD Then

                            '順に１つずつ入れていく
                            PO_MainRows(idx1)("TUKI_" & CStr((idx2 + 1))) = Format(CDec(rowsTmp(idx3)("KIN")), "#,##0")

                            '該当位置があればブレイク
                            Exit For
                        End If
                    Next
                Next
            Next

            ' Clearing the variable after disposing makes the Finally block skip a second dispose.
            pv_DS.Dispose()
            pv_DS = Nothing

            GetJisseki = 0

        Catch er As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = er.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            ' Covers failure and exception paths. A GoTo Exit_Function out of the Try still runs
            ' Finally, so the DataSet is released there as well.
            If Not pv_DS Is Nothing Then
                pv_DS.Dispose()
                pv_DS = Nothing
            End If

        End Try

Exit_Function:

    End Function

    '******************************************************************************
    '　機能：得意先の実績SQL作成処理
    '******************************************************************************
    Private Function MakeSqlJisseki_Toksk(ByVal PI_DataType As Suii_DataType, ByVal PI_MonSimYmdFr As String, ByVal PI_MonSimYmdTo As String) As String
        ' Sums posted sales detail lines per customer and closing month over the given range.
        ' Headers join their detail lines by DATA_NO and company. Sales use ZEIOFF, and gross
        ' profit here is ZEIOFF minus GEN_ZEIOFF.
        Dim pv_SQL As New StringBuilder     'SQL作成バッファ

        'データ取得
        pv_SQL.Length = 0

        'SELECT文を設定
        pv_SQL.AppendLine(" SELECT ")
        ' CD is the customer on the sales header, matching the TOKSK_CD listed by MakeSql_Toksk.
        pv_SQL.AppendLine(" UH.TOKSK_CD AS CD, ")   ''得意先
        pv_SQL.AppendLine(" UH.MON_SIMYMD, ")   ''月日

        If PI_DataType = Suii_DataType.KonUri Or PI_DataType = Suii_DataType.ZenUri Then
            ' Sales amounts use ZEIOFF only; PI_DataType decides the measure here, and the year is
            ' already fixed by the date range passed in.
            pv_SQL.AppendLine(" SUM(UB.ZEIOFF) AS KIN, ")    '売上の場合
        Else
            '粗利に「値引きなど売上以外の金額」も加算する
            pv_SQL.AppendLine(" SUM((UB.ZEIOFF - UB.GEN_ZEIOFF)) AS KIN, ")  '粗利の場合
        End If

        pv_SQL.AppendLine(" '" & SqlStr(FK01.gstrInpMan) & "' ")
        pv_SQL.AppendLine("FROM ")
        pv_SQL.AppendLine(" D11_URI_HD AS UH ")
        pv_SQL.AppendLine(" INNER JOIN D12_URI_BD AS UB ON ")
        pv_SQL.AppendLine(" UB.DATA_NO = UH.DATA_NO AND UB.KAISYA_CD = UH.KAISYA_CD ")
        pv_SQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        ' Lines whose slip type has ZEIDEN_FL equal to ZeiLine are excluded in the join. Because
        ' it is an inner join, lines whose slip type has no C06_DENKU record drop out too.
        pv_SQL.AppendLine(" DN.ZEIDEN_FL <> " & FKDef.genmZeidenFl.ZeiLine & " AND ")
        pv_SQL.AppendLine(" DN.DENKU_CD = UB.DENKU_CD AND DN.KAISYA_CD = UB.KAISYA_CD ")
        pv_SQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")
        pv_SQL.AppendLine(" TK.TOKSK_CD = UH.TOKSK_CD AND TK.KAISYA_CD = UH.KAISYA_CD ")
        ' The product-type master is left-joined so that lines without a type are kept; ISNULL in
        ' the filters below then treats them as Hanbai.
        pv_SQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
        pv_SQL.AppendLine(" UB.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")     '品種のチェック

        pv_SQL.AppendLine("WHERE")
        ' Only headers whose KEIJO_FL equals Sumi are counted.
        pv_SQL.Append(" UH.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND ")    ''計上FL
        ' BETWEEN includes both ends, so the first and last closing months of the list are both
        ' counted.
        pv_SQL.AppendLine(" (UH.MON_SIMYMD BETWEEN '" & SqlStr(PI_MonSimYmdFr) & "' AND '" & SqlStr(PI_MonSimYmdTo) & "') AND ")    '月日

        '事業は伝票事業を見る
        If m_Joken.SubJokenSuii.DenJigyouCd <> "" Then    '条件コード入力がある場合
            ' DenJigyouCd is compared with the business code on the sales header, not with any
            ' code on the customer.
            pv_SQL.AppendLine(" UH.JIGYOU_CD = '" & SqlStr(m_Joken.SubJokenSuii.DenJigyouCd) & "' AND ")      '事業
        End If

        If m_Joken.TokskBnrCd <> "" Then            '条件コード入力がある場合
            pv_SQL.AppendLine(" TK.TOKSK_BNR_CD = '" & SqlStr(m_Joken.TokskBnrCd) & "' AND ")    '特販部署
        End If
        If m_Joken.SubJokenSuii.TokTanCd <> "" Then         '条件コード入力がある場合
            pv_SQL.AppendLine(" TK.EIG_TNT_CD = '" & SqlStr(m_Joken.SubJokenSuii.TokTanCd) & "' AND ")    '当社担当
        End If
        If m_Joken.SubJokenSuii.Jisya = JisyaSyuturyoku.Nasi Then
            'しない
            pv_SQL.AppendLine(" TK.TOKSK_SYUBETU <> '" & FKDef.genmTokskSyubetu.Jisya & "' AND ")    '自社
        End If
        'レンタルS/Aの絞込チェック
        If m_Joken.Syukei = SyukeiTaisyo.Hinsyu Then
            'Do Nothing
            '品種集計の場合は絞込み無し
        Else
            If m_Joken.chkRental = False Then
                ' When chkRental is off, lines whose product-type class equals Rent_Ikkatu are
                ' left out. Lines with no type record count as Hanbai through ISNULL.
                pv_SQL.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & FKDef.genmHinSyuBnr.Hanbai & ") <> " & FKDef.genmHinSyuBnr.Rent_Ikkatu & " AND ")       'レンタルのチェック
            End If
            If m_Joken.chkSaleOther = False Then
                pv_SQL.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & FKDef.genmHinSyuBnr.Hanbai & ") = " & FKDef.genmHinSyuBnr.Rent_Ikkatu & " AND ")    '売上以外不要のチェック
            End If
        End If

        pv_SQL.AppendLine(" UH.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND ")    '計上FL
        pv_SQL.AppendLine(" UH.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")

        ' Grouping by customer and month gives at most one row per CD and month, which is what the
        ' first-match lookup in GetJisseki expects.
        pv_SQL.AppendLine(" GROUP BY UH.TOKSK_CD, UH.MON_SIMYMD ")

        Return pv_SQL.ToString

    End Function

    '******************************************************************************
    '　機能：親得意先の実績SQL作成処理
    '******************************************************************************
    Private Function MakeSqlJisseki_OyaToksk(ByVal PI_DataType As Suii_DataType, ByVal PI_MonSimYmdFr As String, ByVal PI_MonSimYmdTo As String) As String
        ' Books each sales line to the parent of the header's customer. KO is the customer on the
        ' header, TK is the customer named by KO.SEQSK_CD, and results are grouped by TK.TOKSK_CD,
        ' the codes listed by MakeSql_OyaToksk.
        Dim pv_SQL As New StringBuilder     'SQL作成バッファ

        'データ取得
        pv_SQL.Length = 0

        'SELECT文を設定
        pv_SQL.AppendLine(" SELECT ")
        pv_SQL.AppendLine(" TK.TOKSK_CD AS CD, ")   ''得意先
        pv_SQL.AppendLine(" UH.MON_SIMYMD, ")   ''月日

        If PI_DataType = Suii_DataType.KonUri Or PI_DataType = Suii_DataType.ZenUri Then
            pv_SQL.AppendLine(" SUM(UB.ZEIOFF) AS KIN, ")    '売上の場合
        Else
            ' In this builder and the remaining actuals builders, gross profit is ZEIOFF minus
            ' GENKA.
            pv_SQL.AppendLine(" SUM((UB.ZEIOFF - UB.GENKA)) AS KIN, ")  '粗利の場合
        End If

        pv_SQL.AppendLine(" '" & SqlStr(FK01.gstrInpMan) & "' ")

        pv_SQL.AppendLine("FROM ")
        pv_SQL.AppendLine(" D11_URI_HD AS UH ")
        pv_SQL.AppendLine(" INNER JOIN D12_URI_BD AS UB ON ")
        pv_SQL.AppendLine(" UB.DATA_NO = UH.DATA_NO AND UB.KAISYA_CD = UH.KAISYA_CD ")
        pv_SQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        pv_SQL.AppendLine(" DN.ZEIDEN_FL <> " & FKDef.genmZeidenFl.ZeiLine & " AND ")
        pv_SQL.AppendLine(" DN.DENKU_CD = UB.DENKU_CD AND DN.KAISYA_CD = UB.KAISYA_CD ")
        pv_SQL.AppendLine(" INNER JOIN M32_TOKSK AS KO ON ")
        pv_SQL.AppendLine(" KO.TOKSK_CD = UH.TOKSK_CD AND KO.KAISYA_CD = UH.KAISYA_CD ")
        pv_SQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")
        ' Headers whose customer has no parent record matching KO.SEQSK_CD drop out of this inner
        ' join and are not counted.
        pv_SQL.AppendLine(" TK.TOKSK_CD = KO.SEQSK_CD AND TK.KAISYA_CD = KO.KAISYA_CD ")
        pv_SQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
        pv_SQL.AppendLine(" UB.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")     '品種のチェック

        pv_SQL.AppendLine("WHERE")
        pv_SQL.Append(" UH.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND ")    ''計上FL
        pv_SQL.AppendLine(" (UH.MON_SIMYMD BETWEEN '" & SqlStr(PI_MonSimYmdFr) & "' AND '" & SqlStr(PI_MonSimYmdTo) & "') AND ")    '月日

        '事業は伝票事業を見る
        If m_Joken.SubJokenSuii.DenJigyouCd <> "" Then    '条件コード入力がある場合
            pv_SQL.AppendLine(" UH.JIGYOU_CD = '" & SqlStr(m_Joken.SubJokenSuii.DenJigyouCd) & "' AND ")      '事業
        End If

        If m_Joken.TokskBnrCd <> "" Then            '条件コード入力がある場合
            ' These conditions test the parent's department, staff and type, so a child's sales
            ' are counted according to its parent's attributes.
            pv_SQL.AppendLine(" TK.TOKSK_BNR_CD = '" & SqlStr(m_Joken.TokskBnrCd) & "' AND ")    '特販部署
        End If
        If m_Joken.SubJokenSuii.TokTanCd <> "" Then         '条件コード入力がある場合
            pv_SQL.AppendLine(" TK.EIG_TNT_CD = '" & SqlStr(m_Joken.SubJokenSuii.TokTanCd) & "' AND ")    '当社担当
        End If
        If m_Joken.SubJokenSuii.Jisya = JisyaSyuturyoku.Nasi Then
            'しない
            pv_SQL.AppendLine(" TK.TOKSK_SYUBETU <> '" & FKDef.genmTokskSyubetu.Jisya & "' AND ")    '自社
        End If
        If m_Joken.Syukei = SyukeiTaisyo.Hinsyu Then
            'Do Nothing
            '品種集計の場合は絞込み無し
        Else
            If m_Joken.chkRental = False Then
                pv_SQL.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & FKDef.genmHinSyuBnr.Hanbai & ") <> " & FKDef.genmHinSyuBnr.Rent_Ikkatu & " AND ")       'レンタルのチェック
            End If
            If m_Joken.chkSaleOther = False Then
                pv_SQL.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & FKDef.genmHinSyuBnr.Hanbai & ") = " & FKDef.genmHinSyuBnr.Rent_Ikkatu & " AND ")    '売上以外不要のチェック
            End If
        End If

        pv_SQL.AppendLine(" UH.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND ")    '計上FL
        pv_SQL.AppendLine(" UH.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")

        pv_SQL.AppendLine(" GROUP BY TK.TOKSK_CD, UH.MON_SIMYMD ")

        Return pv_SQL.ToString

    End Function

    '******************************************************************************
    '　機能：品番の実績SQL作成処理
    '******************************************************************************
    Private Function MakeSqlJisseki_Hin(ByVal PI_DataType As Suii_DataType, ByVal PI_MonSimYmdFr As String, ByVal PI_MonSimYmdTo As String) As String
        ' Sums sales per item code from the detail line, matching the HIN_CD listed by
        ' MakeSql_Hin.
        Dim pv_SQL As New StringBuilder     'SQL作成バッファ

        'データ取得
        pv_SQL.Length = 0

        'SELECT文を設定
        pv_SQL.AppendLine(" SELECT ")
        ' The item code comes from the detail line, so one slip can add to several items.
        pv_SQL.AppendLine(" UB.HIN_CD AS CD, ")   ''品番
        pv_SQL.AppendLine(" UH.MON_SIMYMD, ")   ''月日

        If PI_DataType = Suii_DataType.KonUri Or PI_DataType = Suii_DataType.ZenUri Then
            pv_SQL.AppendLine(" SUM(UB.ZEIOFF) AS KIN, ")    '売上の場合
        Else
            pv_SQL.AppendLine(" SUM((UB.ZEIOFF - UB.GENKA)) AS KIN, ")  '粗利の場合
        End If

        pv_SQL.AppendLine(" '" & SqlStr(FK01.gstrInpMan) & "' ")

        pv_SQL.AppendLine("FROM ")
        pv_SQL.AppendLine(" D11_URI_HD AS UH ")
        pv_SQL.AppendLine(" INNER JOIN D12_URI_BD AS UB ON ")
        pv_SQL.AppendLine(" UB.DATA_NO = UH.DATA_NO AND UB.KAISYA_CD = UH.KAISYA_CD ")
        pv_SQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        pv_SQL.AppendLine(" DN.ZEIDEN_FL <> " & FKDef.genmZeidenFl.ZeiLine & " AND ")
        pv_SQL.AppendLine(" DN.DENKU_CD = UB.DENKU_CD AND DN.KAISYA_CD = UB.KAISYA_CD ")
        ' M52_HIN is joined so that the first-level class condition can test the item master.
        ' Detail lines whose item is missing from M52_HIN drop out of this inner join.
        pv_SQL.AppendLine(" INNER JOIN M52_HIN AS HN ON ")
        pv_SQL.AppendLine(" HN.HIN_CD = UB.HIN_CD AND HN.KAISYA_CD = UB.KAISYA_CD ")
        pv_SQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")
        pv_SQL.AppendLine(" TK.TOKSK_CD = UH.TOKSK_CD AND TK.KAISYA_CD = UH.KAISYA_CD ")
        pv_SQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
        pv_SQL.AppendLine(" UB.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")     '品種のチェック

        pv_SQL.AppendLine("WHERE")
        pv_SQL.Append(" UH.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND ")    ''計上FL
        pv_SQL.AppendLine(" (UH.MON_SIMYMD BETWEEN '" & SqlStr(PI_MonSimYmdFr) & "' AND '" & SqlStr(PI_MonSimYmdTo) & "') AND ")    '月日

        If m_Joken.SubJokenSuii.DenJigyouCd <> "" Then      '条件コード入力がある場合
            pv_SQL.AppendLine(" UH.JIGYOU_CD = '" & SqlStr(m_Joken.SubJokenSuii.DenJigyouCd) & "' AND ")    '事業(伝票)
        End If
        If m_Joken.HinBnrCd1 <> "" Then            '条件コード入力がある場合
            ' The class condition matches the one in MakeSql_Hin, keeping the listed items and the
            ' summed sales under the same class.
            pv_SQL.AppendLine(" HN.HIN_BNR_CD1 = '" & SqlStr(m_Joken.HinBnrCd1) & "' AND ")    '品番１
        End If
        If m_Joken.SubJokenSuii.TokTanCd <> "" Then         '条件コード入力がある場合
            pv_SQL.AppendLine(" TK.EIG_TNT_CD = '" & SqlStr(m_Joken.SubJokenSuii.TokTanCd) & "' AND ")    '当社担当
        End If
        If m_Joken.SubJokenSuii.Jisya = JisyaSyuturyoku.Nasi Then
            'しない
            pv_SQL.AppendLine(" TK.TOKSK_SYUBETU <> '" & FKDef.genmTokskSyubetu.Jisya & "' AND ")    '自社
        End If
        If m_Joken.Syukei = SyukeiTaisyo.Hinsyu Then
            'Do Nothing
            '品種集計の場合は絞込み無し
        Else
            If m_Joken.chkRental = False Then
                pv_SQL.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & FKDef.genmHinSyuBnr.Hanbai & ") <> " & FKDef.genmHinSyuBnr.Rent_Ikkatu & " AND ")       'レンタルのチェック
            End If
            If m_Joken.chkSaleOther = False Then
                pv_SQL.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & FKDef.genmHinSyuBnr.Hanbai & ") = " & FKDef.genmHinSyuBnr.Rent_Ikkatu & " AND ")    '売上以外不要のチェック
            End If
        End If

        pv_SQL.AppendLine(" UH.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND ")    '計上FL
        pv_SQL.AppendLine(" UH.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")

        pv_SQL.AppendLine(" GROUP BY UB.HIN_CD, UH.MON_SIMYMD ")

        Return pv_SQL.ToString

    End Function

    '******************************************************************************
    '　機能：品番１の実績SQL作成処理
    '******************************************************************************
    Private Function MakeSqlJisseki_HinBnr(ByVal PI_DataType As Suii_DataType, ByVal PI_MonSimYmdFr As String, ByVal PI_MonSimYmdTo As String) As String
        ' Rolls item sales up to the item's first-level class, matching the classification codes
        ' listed by MakeSql_HinBnr1.
        Dim pv_SQL As New StringBuilder     'SQL作成バッファ

        'データ取得
        pv_SQL.Length = 0

        'SELECT文を設定
        pv_SQL.AppendLine(" SELECT ")
        ' The class code comes from the item master, so a change to an item's class in M52_HIN
        ' moves all of its past sales to the new class.
        pv_SQL.AppendLine(" HN.HIN_BNR_CD1 AS CD, ")   ''品番１
        pv_SQL.AppendLine(" UH.MON_SIMYMD, ")   ''月日

        If PI_DataType = Suii_DataType.KonUri Or PI_DataType = Suii_DataType.ZenUri Then
            pv_SQL.AppendLine(" SUM(UB.ZEIOFF) AS KIN, ")    '売上の場合
        Else
            pv_SQL.AppendLine(" SUM((UB.ZEIOFF - UB.GENKA)) AS KIN, ")  '粗利の場合
        End If

        pv_SQL.AppendLine(" '" & SqlStr(FK01.gstrInpMan) & "' ")

        pv_SQL.AppendLine("FROM ")
        pv_SQL.AppendLine(" D11_URI_HD AS UH ")
        pv_SQL.AppendLine(" INNER JOIN D12_URI_BD AS UB ON ")
        pv_SQL.AppendLine(" UB.DATA_NO = UH.DATA_NO AND UB.KAISYA_CD = UH.KAISYA_CD ")
        pv_SQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        pv_SQL.AppendLine(" DN.ZEIDEN_FL <> " & FKDef.genmZeidenFl.ZeiLine & " AND ")
        pv_SQL.AppendLine(" DN.DENKU_CD = UB.DENKU_CD AND DN.KAISYA_CD = UB.KAISYA_CD ")
        pv_SQL.AppendLine(" INNER JOIN M52_HIN AS HN ON ")
        pv_SQL.AppendLine(" HN.HIN_CD = UB.HIN_CD AND HN.KAISYA_CD = UB.KAISYA_CD ")
        pv_SQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")
        pv_SQL.AppendLine(" TK.TOKSK_CD = UH.TOKSK_CD AND TK.KAISYA_CD = UH.KAISYA_CD ")
        '品種のチェック
        pv_SQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
        pv_SQL.AppendLine(" UB.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")

        pv_SQL.AppendLine("WHERE")
        pv_SQL.Append(" UH.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND ")    ''計上FL
        pv_SQL.AppendLine(" (UH.MON_SIMYMD BETWEEN '" & SqlStr(PI_MonSimYmdFr) & "' AND '" & SqlStr(PI_MonSimYmdTo) & "') AND ")    '月日

        If m_Joken.SubJokenSuii.DenJigyouCd <> "" Then      '条件コード入力がある場合
            pv_SQL.AppendLine(" UH.JIGYOU_CD = '" & SqlStr(m_Joken.SubJokenSuii.DenJigyouCd) & "' AND ")      '事業
        End If
        If m_Joken.SubJokenSuii.TokTanCd <> "" Then         '条件コード入力がある場合
            pv_SQL.AppendLine(" TK.EIG_TNT_CD = '" & SqlStr(m_Joken.SubJokenSuii.TokTanCd) & "' AND ")    '当社担当
        End If
        If m_Joken.SubJokenSuii.Jisya = JisyaSyuturyoku.Nasi Then
            'しない
            pv_SQL.AppendLine(" TK.TOKSK_SYUBETU <> '" & FKDef.genmTokskSyubetu.Jisya & "' AND ")    '自社
        End If
        If m_Joken.Syukei = SyukeiTaisyo.Hinsyu Then
            'Do Nothing
            '品種集計の場合は絞込み無し
        Else
            If m_Joken.chkRental = False Then
                pv_SQL.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & FKDef.genmHinSyuBnr.Hanbai & ") <> " & FKDef.genmHinSyuBnr.Rent_Ikkatu & " AND ")       'レンタルのチェック
            End If
            If m_Joken.chkSaleOther = False Then
                pv_SQL.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & FKDef.genmHinSyuBnr.Hanbai & ") = " & FKDef.genmHinSyuBnr.Rent_Ikkatu & " AND ")    '売上以外不要のチェック
            End If
        End If

        pv_SQL.AppendLine(" UH.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND ")    '計上FL
        pv_SQL.AppendLine(" UH.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")

        pv_SQL.AppendLine(" GROUP BY HN.HIN_BNR_CD1, UH.MON_SIMYMD ")

        Return pv_SQL.ToString

    End Function

    '******************************************************************************
    '　機能：当社担当実績SQL作成処理
    '******************************************************************************
    Private Function MakeSqlJisseki_Tanto(ByVal PI_DataType As Suii_DataType, ByVal PI_MonSimYmdFr As String, ByVal PI_MonSimYmdTo As String) As String
        ' Groups by the staff code on the sales header. The department condition also uses the
        ' header's BUKA_CD, while TokTanCd still tests the customer's sales staff.
        Dim pv_SQL As New StringBuilder     'SQL作成バッファ

        'データ取得
        pv_SQL.Length = 0

        'SELECT文を設定
        pv_SQL.AppendLine(" SELECT ")
        ' CD is the header's TAN_CD, so sales are credited to the staff member recorded on each
        ' slip.
        pv_SQL.AppendLine(" UH.TAN_CD AS CD, ")   ''担当
        pv_SQL.AppendLine(" UH.MON_SIMYMD, ")   ''月日

        If PI_DataType = Suii_DataType.KonUri Or PI_DataType = Suii_DataType.ZenUri Then
            pv_SQL.AppendLine(" SUM(UB.ZEIOFF) AS KIN, ")    '売上の場合
        Else
            pv_SQL.AppendLine(" SUM((UB.ZEIOFF - UB.GENKA)) AS KIN, ")  '粗利の場合
        End If

        pv_SQL.AppendLine(" '" & SqlStr(FK01.gstrInpMan) & "' ")

        pv_SQL.AppendLine("FROM ")
        pv_SQL.AppendLine(" D11_URI_HD AS UH ")
        pv_SQL.AppendLine(" INNER JOIN D12_URI_BD AS UB ON ")
        pv_SQL.AppendLine(" UB.DATA_NO = UH.DATA_NO AND UB.KAISYA_CD = UH.KAISYA_CD ")
        pv_SQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        pv_SQL.AppendLine(" DN.ZEIDEN_FL <> " & FKDef.genmZeidenFl.ZeiLine & " AND ")
        pv_SQL.AppendLine(" DN.DENKU_CD = UB.DENKU_CD AND DN.KAISYA_CD = UB.KAISYA_CD ")
        pv_SQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")
        pv_SQL.AppendLine(" TK.TOKSK_CD = UH.TOKSK_CD AND TK.KAISYA_CD = UH.KAISYA_CD ")
        '品種のチェック
        pv_SQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
        pv_SQL.AppendLine(" UB.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")

        pv_SQL.AppendLine("WHERE")
        pv_SQL.Append(" UH.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND ")    ''計上FL
        pv_SQL.AppendLine(" (UH.MON_SIMYMD BETWEEN '" & SqlStr(PI_MonSimYmdFr) & "' AND '" & SqlStr(PI_MonSimYmdTo) & "') AND ")    '月日

        If m_Joken.SubJokenSuii.DenJigyouCd <> "" Then      '条件コード入力がある場合
            pv_SQL.AppendLine(" UH.JIGYOU_CD = '" & SqlStr(m_Joken.SubJokenSuii.DenJigyouCd) & "' AND ")      '事業
        End If
        If m_Joken.BukaCd <> "" Then       '条件コード入力がある場合
            ' The department is taken from the header, not from the staff master, so this
            ' condition follows where each slip was booked.
            pv_SQL.AppendLine(" UH.BUKA_CD = '" & SqlStr(m_Joken.BukaCd) & "' AND ")      '部署
        End If
        If m_Joken.SubJokenSuii.TokTanCd <> "" Then         '条件コード入力がある場合
            pv_SQL.AppendLine(" TK.EIG_TNT_CD = '" & SqlStr(m_Joken.SubJokenSuii.TokTanCd) & "' AND ")    '当社担当
        End If
        If m_Joken.SubJokenSuii.Jisya = JisyaSyuturyoku.Nasi Then
            'しない
            pv_SQL.AppendLine(" TK.TOKSK_SYUBETU <> '" & FKDef.genmTokskSyubetu.Jisya & "' AND ")    '自社
        End If
        If m_Joken.Syukei = SyukeiTaisyo.Hinsyu Then
            'Do Nothing
            '品種集計の場合は絞込み無し
        Else
            If m_Joken.chkRental = False Then
                pv_SQL.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & FKDef.genmHinSyuBnr.Hanbai & ") <> " & FKDef.genmHinSyuBnr.Rent_Ikkatu & " AND ")       'レンタルのチェック
            End If
            If m_Joken.chkSaleOther = False Then
                pv_SQL.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & FKDef.genmHinSyuBnr.Hanbai & ") = " & FKDef.genmHinSyuBnr.Rent_Ikkatu & " AND ")    '売上以外不要のチェック
            End If
        End If

        pv_SQL.AppendLine(" UH.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND ")    '計上FL
        pv_SQL.AppendLine(" UH.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")

        pv_SQL.AppendLine(" GROUP BY UH.TAN_CD, UH.MON_SIMYMD ")

        Return pv_SQL.ToString

    End Function

    '******************************************************************************
    '　機能：部署実績SQL作成処理
    '******************************************************************************
    Private Function MakeSqlJisseki_Buka(ByVal PI_DataType As Suii_DataType, ByVal PI_MonSimYmdFr As String, ByVal PI_MonSimYmdTo As String) As String
        ' Groups by the department on the sales header, matching the BUKA_CD listed by
        ' MakeSql_Buka.
        Dim pv_SQL As New StringBuilder     'SQL作成バッファ

        'データ取得
        pv_SQL.Length = 0

        'SELECT文を設定
        pv_SQL.AppendLine(" SELECT ")
        ' CD is the header's BUKA_CD, so a slip counts for the department it was booked under.
        pv_SQL.AppendLine(" UH.BUKA_CD AS CD, ")   ''部署
        pv_SQL.AppendLine(" UH.MON_SIMYMD, ")   ''月日

        If PI_DataType = Suii_DataType.KonUri Or PI_DataType = Suii_DataType.ZenUri Then
            pv_SQL.AppendLine(" SUM(UB.ZEIOFF) AS KIN, ")    '売上の場合
        Else
            pv_SQL.AppendLine(" SUM((UB.ZEIOFF - UB.GENKA)) AS KIN, ")  '粗利の場合
        End If

        pv_SQL.AppendLine(" '" & SqlStr(FK01.gstrInpMan) & "' ")

        pv_SQL.AppendLine("FROM ")
        pv_SQL.AppendLine(" D11_URI_HD AS UH ")
        pv_SQL.AppendLine(" INNER JOIN D12_URI_BD AS UB ON ")
        pv_SQL.AppendLine(" UB.DATA_NO = UH.DATA_NO AND UB.KAISYA_CD = UH.KAISYA_CD ")
        pv_SQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        pv_SQL.AppendLine(" DN.ZEIDEN_FL <> " & FKDef.genmZeidenFl.ZeiLine & " AND ")
        pv_SQL.AppendLine(" DN.DENKU_CD = UB.DENKU_CD AND DN.KAISYA_CD = UB.KAISYA_CD ")
        pv_SQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")
        pv_SQL.AppendLine(" TK.TOKSK_CD = UH.TOKSK_CD AND TK.KAISYA_CD = UH.KAISYA_CD ")
        '品種のチェック
        pv_SQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
        pv_SQL.AppendLine(" UB.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")

        pv_SQL.AppendLine("WHERE")
        pv_SQL.Append(" UH.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND ")    ''計上FL
        pv_SQL.AppendLine(" (UH.MON_SIMYMD BETWEEN '" & SqlStr(PI_MonSimYmdFr) & "' AND '" & SqlStr(PI_MonSimYmdTo) & "') AND ")    '月日

        If m_Joken.SubJokenSuii.DenJigyouCd <> "" Then      '条件コード入力がある場合
            pv_SQL.AppendLine(" UH.JIGYOU_CD = '" & SqlStr(m_Joken.SubJokenSuii.DenJigyouCd) & "' AND ")      '事業
        End If
        ' Both business conditions test the header's JIGYOU_CD. When both are set, a line is
        ' counted only if both codes match it.
        If m_Joken.JigyouCd <> "" Then       '条件コード入力がある場合
            pv_SQL.AppendLine(" UH.JIGYOU_CD = '" & SqlStr(m_Joken.JigyouCd) & "' AND ")      '事業
        End If
        If m_Joken.SubJokenSuii.TokTanCd <> "" Then         '条件コード入力がある場合
            pv_SQL.AppendLine(" TK.EIG_TNT_CD = '" & SqlStr(m_Joken.SubJokenSuii.TokTanCd) & "' AND ")    '当社担当
        End If
        If m_Joken.SubJokenSuii.Jisya = JisyaSyuturyoku.Nasi Then
            'しない
            pv_SQL.AppendLine(" TK.TOKSK_SYUBETU <> '" & FKDef.genmTokskSyubetu.Jisya & "' AND ")    '自社
        End If
        If m_Joken.Syukei = SyukeiTaisyo.Hinsyu Then
            'Do Nothing
            '品種集計の場合は絞込み無し
        Else
            If m_Joken.chkRental = False Then
                pv_SQL.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & FKDef.genmHinSyuBnr.Hanbai & ") <> " & FKDef.genmHinSyuBnr.Rent_Ikkatu & " AND ")       'レンタルのチェック
            End If
            If m_Joken.chkSaleOther = False Then
                pv_SQL.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & FKDef.genmHinSyuBnr.Hanbai & ") = " & FKDef.genmHinSyuBnr.Rent_Ikkatu & " AND ")    '売上以外不要のチェック
            End If
        End If

        pv_SQL.AppendLine(" UH.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND ")    '計上FL
        pv_SQL.AppendLine(" UH.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")

        pv_SQL.AppendLine(" GROUP BY UH.BUKA_CD, UH.MON_SIMYMD ")

        Return pv_SQL.ToString

    End Function


    '******************************************************************************
    '　機能：事業実績SQL作成処理
    '******************************************************************************
    Private Function MakeSqlJisseki_Jigyou(ByVal PI_DataType As Suii_DataType, ByVal PI_MonSimYmdFr As String, ByVal PI_MonSimYmdTo As String) As String
        ' Groups by the header's JIGYOU_CD. With a DenJigyouCd condition, only that one business
        ' code can receive values.
        Dim pv_SQL As New StringBuilder     'SQL作成バッファ

        'データ取得
        pv_SQL.Length = 0

        'SELECT文を設定
        pv_SQL.AppendLine(" SELECT ")
        ' CD is the business code on the sales header, matching the JIGYOU_CD listed by
        ' MakeSql_Jigyou.
        pv_SQL.AppendLine(" UH.JIGYOU_CD AS CD, ")   ''事業
        pv_SQL.AppendLine(" UH.MON_SIMYMD, ")   ''月日

        If PI_DataType = Suii_DataType.KonUri Or PI_DataType = Suii_DataType.ZenUri Then
            pv_SQL.AppendLine(" SUM(UB.ZEIOFF) AS KIN, ")    '売上の場合
        Else
            pv_SQL.AppendLine(" SUM((UB.ZEIOFF - UB.GENKA)) AS KIN, ")  '粗利の場合
        End If

        pv_SQL.AppendLine(" '" & SqlStr(FK01.gstrInpMan) & "' ")

        pv_SQL.AppendLine("FROM ")
        pv_SQL.AppendLine(" D11_URI_HD AS UH ")
        pv_SQL.AppendLine(" INNER JOIN D12_URI_BD AS UB ON ")
        pv_SQL.AppendLine(" UB.DATA_NO = UH.DATA_NO AND UB.KAISYA_CD = UH.KAISYA_CD ")
        pv_SQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        pv_SQL.AppendLine(" DN.ZEIDEN_FL <> " & FKDef.genmZeidenFl.ZeiLine & " AND ")
        pv_SQL.AppendLine(" DN.DENKU_CD = UB.DENKU_CD AND DN.KAISYA_CD = UB.KAISYA_CD ")
        pv_SQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")
        pv_SQL.AppendLine(" TK.TOKSK_CD = UH.TOKSK_CD AND TK.KAISYA_CD = UH.KAISYA_CD ")
        '品種のチェック
        pv_SQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
        pv_SQL.AppendLine(" UB.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")

        pv_SQL.AppendLine("WHERE")
        pv_SQL.Append(" UH.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND ")    ''計上FL
        pv_SQL.AppendLine(" (UH.MON_SIMYMD BETWEEN '" & SqlStr(PI_MonSimYmdFr) & "' AND '" & SqlStr(PI_MonSimYmdTo) & "') AND ")    '月日

        If m_Joken.SubJokenSuii.DenJigyouCd <> "" Then      '条件コード入力がある場合
            pv_SQL.AppendLine(" UH.JIGYOU_CD = '" & SqlStr(m_Joken.SubJokenSuii.DenJigyouCd) & "' AND ")      '事業
        End If
        If m_Joken.SubJokenSuii.TokTanCd <> "" Then         '条件コード入力がある場合
            pv_SQL.AppendLine(" TK.EIG_TNT_CD = '" & SqlStr(m_Joken.SubJokenSuii.TokTanCd) & "' AND ")    '当社担当
        End If
        If m_Joken.SubJokenSuii.Jisya = JisyaSyuturyoku.Nasi Then
            'しない
            pv_SQL.AppendLine(" TK.TOKSK_SYUBETU <> '" & FKDef.genmTokskSyubetu.Jisya & "' AND ")    '自社
        End If
        If m_Joken.Syukei = SyukeiTaisyo.Hinsyu Then
            'Do Nothing
            '品種集計の場合は絞込み無し
        Else
            If m_Joken.chkRental = False Then
                pv_SQL.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & FKDef.genmHinSyuBnr.Hanbai & ") <> " & FKDef.genmHinSyuBnr.Rent_Ikkatu & " AND ")       'レンタルのチェック
            End If
            If m_Joken.chkSaleOther = False Then
                pv_SQL.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & FKDef.genmHinSyuBnr.Hanbai & ") = " & FKDef.genmHinSyuBnr.Rent_Ikkatu & " AND ")    '売上以外不要のチェック
            End If
        End If

        pv_SQL.AppendLine(" UH.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND ")    '計上FL
        pv_SQL.AppendLine(" UH.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")

        pv_SQL.AppendLine(" GROUP BY UH.JIGYOU_CD, UH.MON_SIMYMD ")

        Return pv_SQL.ToString

    End Function

    '******************************************************************************
    '　機能：品種の実績SQL作成処理
    '******************************************************************************
    Private Function MakeSqlJisseki_Hinsyu(ByVal PI_DataType As Suii_DataType, ByVal PI_MonSimYmdFr As String, ByVal PI_MonSimYmdTo As String) As String
        ' Groups by the detail line's HIN_SYU_CD. There is no product-type master join here, and
        ' the posted-flag condition appears once, at the start of the WHERE.
        Dim pv_SQL As New StringBuilder     'SQL作成バッファ

        'データ取得
        pv_SQL.Length = 0

        'SELECT文を設定
        pv_SQL.AppendLine(" SELECT ")
        ' CD is the product type of each detail line, matching the HIN_SYU_CD listed by
        ' MakeSql_Hinsyu.
        pv_SQL.AppendLine(" UB.HIN_SYU_CD AS CD, ")   ''品種
        pv_SQL.AppendLine(" UH.MON_SIMYMD, ")   ''月日

        If PI_DataType = Suii_DataType.KonUri Or PI_DataType = Suii_DataType.ZenUri Then
            pv_SQL.AppendLine(" SUM(UB.ZEIOFF) AS KIN, ")    '売上の場合
        Else
            pv_SQL.AppendLine(" SUM((UB.ZEIOFF - UB.GENKA)) AS KIN, ")  '粗利の場合
        End If

        pv_SQL.AppendLine(" '" & SqlStr(FK01.gstrInpMan) & "' ")

        pv_SQL.AppendLine("FROM ")
        pv_SQL.AppendLine(" D11_URI_HD AS UH ")
        pv_SQL.AppendLine(" INNER JOIN D12_URI_BD AS UB ON ")
        pv_SQL.AppendLine(" UB.DATA_NO = UH.DATA_NO AND UB.KAISYA_CD = UH.KAISYA_CD ")
        pv_SQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        pv_SQL.AppendLine(" DN.ZEIDEN_FL <> " & FKDef.genmZeidenFl.ZeiLine & " AND ")
        pv_SQL.AppendLine(" DN.DENKU_CD = UB.DENKU_CD AND DN.KAISYA_CD = UB.KAISYA_CD ")
        pv_SQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")
        pv_SQL.AppendLine(" TK.TOKSK_CD = UH.TOKSK_CD AND TK.KAISYA_CD = UH.KAISYA_CD ")

        pv_SQL.AppendLine("WHERE")
        pv_SQL.Append(" UH.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND ")    ''計上FL
        pv_SQL.AppendLine(" (UH.MON_SIMYMD BETWEEN '" & SqlStr(PI_MonSimYmdFr) & "' AND '" & SqlStr(PI_MonSimYmdTo) & "') AND ")    '月日

        If m_Joken.SubJokenSuii.DenJigyouCd <> "" Then      '条件コード入力がある場合
            pv_SQL.AppendLine(" UH.JIGYOU_CD = '" & SqlStr(m_Joken.SubJokenSuii.DenJigyouCd) & "' AND ")      '事業
        End If
        If m_Joken.SubJokenSuii.TokTanCd <> "" Then         '条件コード入力がある場合
            pv_SQL.AppendLine(" TK.EIG_TNT_CD = '" & SqlStr(m_Joken.SubJokenSuii.TokTanCd) & "' AND ")    '当社担当
        End If
        If m_Joken.SubJokenSuii.Jisya = JisyaSyuturyoku.Nasi Then
            'しない
            pv_SQL.AppendLine(" TK.TOKSK_SYUBETU <> '" & FKDef.genmTokskSyubetu.Jisya & "' AND ")    '自社
        End If

        '品種はレンタル、売上以外不要も計上する

        pv_SQL.AppendLine(" UH.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")

        pv_SQL.AppendLine(" GROUP BY UB.HIN_SYU_CD, UH.MON_SIMYMD ")

        Return pv_SQL.ToString

    End Function

    '******************************************************************************
    '　機能：地区の実績SQL作成処理
    '******************************************************************************
    Private Function MakeSqlJisseki_Tiku(ByVal PI_DataType As Suii_DataType, ByVal PI_MonSimYmdFr As String, ByVal PI_MonSimYmdTo As String) As String
        ' Groups by the header's TIKU_CD, so lines whose header district is empty text fall under
        ' the 指定なし record listed by MakeSql_Tiku.
        Dim pv_SQL As New StringBuilder     'SQL作成バッファ

        'データ取得
        pv_SQL.Length = 0

        'SELECT文を設定
        pv_SQL.AppendLine(" SELECT ")
        ' The district comes from the sales header, not from the customer master.
        pv_SQL.AppendLine(" UH.TIKU_CD AS CD, ")   ''地区
        pv_SQL.AppendLine(" UH.MON_SIMYMD, ")   ''月日

        If PI_DataType = Suii_DataType.KonUri Or PI_DataType = Suii_DataType.ZenUri Then
            pv_SQL.AppendLine(" SUM(UB.ZEIOFF) AS KIN, ")    '売上の場合
        Else
            pv_SQL.AppendLine(" SUM((UB.ZEIOFF - UB.GENKA)) AS KIN, ")  '粗利の場合
        End If

        pv_SQL.AppendLine(" '" & SqlStr(FK01.gstrInpMan) & "' ")

        pv_SQL.AppendLine("FROM ")
        pv_SQL.AppendLine(" D11_URI_HD AS UH ")
        pv_SQL.AppendLine(" INNER JOIN D12_URI_BD AS UB ON ")
        pv_SQL.AppendLine(" UB.DATA_NO = UH.DATA_NO AND UB.KAISYA_CD = UH.KAISYA_CD ")
        pv_SQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        pv_SQL.AppendLine(" DN.ZEIDEN_FL <> " & FKDef.genmZeidenFl.ZeiLine & " AND ")
        pv_SQL.AppendLine(" DN.DENKU_CD = UB.DENKU_CD AND DN.KAISYA_CD = UB.KAISYA_CD ")
        pv_SQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")
        pv_SQL.AppendLine(" TK.TOKSK_CD = UH.TOKSK_CD AND TK.KAISYA_CD = UH.KAISYA_CD ")
        '品種のチェック
        pv_SQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
        pv_SQL.AppendLine(" UB.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")

        pv_SQL.AppendLine("WHERE")
        pv_SQL.Append(" UH.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND ")    ''計上FL
        pv_SQL.AppendLine(" (UH.MON_SIMYMD BETWEEN '" & SqlStr(PI_MonSimYmdFr) & "' AND '" & SqlStr(PI_MonSimYmdTo) & "') AND ")    '月日

        If m_Joken.SubJokenSuii.DenJigyouCd <> "" Then      '条件コード入力がある場合
            pv_SQL.AppendLine(" UH.JIGYOU_CD = '" & SqlStr(m_Joken.SubJokenSuii.DenJigyouCd) & "' AND ")      '事業
        End If
        If m_Joken.SubJokenSuii.TokTanCd <> "" Then         '条件コード入力がある場合
            pv_SQL.AppendLine(" TK.EIG_TNT_CD = '" & SqlStr(m_Joken.SubJokenSuii.TokTanCd) & "' AND ")    '当社担当
        End If
        If m_Joken.SubJokenSuii.Jisya = JisyaSyuturyoku.Nasi Then
            'しない
            pv_SQL.AppendLine(" TK.TOKSK_SYUBETU <> '" & FKDef.genmTokskSyubetu.Jisya & "' AND ")    '自社
        End If
        If m_Joken.Syukei = SyukeiTaisyo.Hinsyu Then
            'Do Nothing
            '品種集計の場合は絞込み無し
        Else
            If m_Joken.chkRental = False Then
                pv_SQL.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & FKDef.genmHinSyuBnr.Hanbai & ") <> " & FKDef.genmHinSyuBnr.Rent_Ikkatu & " AND ")       'レンタルのチェック
            End If
            If m_Joken.chkSaleOther = False Then
                pv_SQL.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & FKDef.genmHinSyuBnr.Hanbai & ") = " & FKDef.genmHinSyuBnr.Rent_Ikkatu & " AND ")    '売上以外不要のチェック
            End If
        End If

        pv_SQL.AppendLine(" UH.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND ")    '計上FL
        pv_SQL.AppendLine(" UH.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")

        pv_SQL.AppendLine(" GROUP BY UH.TIKU_CD, UH.MON_SIMYMD ")

        Return pv_SQL.ToString

    End Function

    '******************************************************************************
    '　機能：目的実績SQL作成処理
    '******************************************************************************
    Private Function MakeSqlJisseki_Mokuteki(ByVal PI_DataType As Suii_DataType, ByVal PI_MonSimYmdFr As String, ByVal PI_MonSimYmdTo As String) As String
        ' Groups by the header's MOKUTEKI_CD, so lines with an empty purpose code fall under the
        ' 指定なし record listed by MakeSql_Mokuteki.
        Dim pv_SQL As New StringBuilder     'SQL作成バッファ

        'データ取得
        pv_SQL.Length = 0

        'SELECT文を設定
        pv_SQL.AppendLine(" SELECT ")
        ' The purpose comes from the sales header, so each slip counts for the purpose recorded on
        ' it.
        pv_SQL.AppendLine(" UH.MOKUTEKI_CD AS CD, ")   ''目的
        pv_SQL.AppendLine(" UH.MON_SIMYMD, ")   ''月日

        If PI_DataType = Suii_DataType.KonUri Or PI_DataType = Suii_DataType.ZenUri Then
            pv_SQL.AppendLine(" SUM(UB.ZEIOFF) AS KIN, ")    '売上の場合
        Else
            pv_SQL.AppendLine(" SUM((UB.ZEIOFF - UB.GENKA)) AS KIN, ")  '粗利の場合
        End If

        pv_SQL.AppendLine(" '" & SqlStr(FK01.gstrInpMan) & "' ")

        pv_SQL.AppendLine("FROM ")
        pv_SQL.AppendLine(" D11_URI_HD AS UH ")
        pv_SQL.AppendLine(" INNER JOIN D12_URI_BD AS UB ON ")
        pv_SQL.AppendLine(" UB.DATA_NO = UH.DATA_NO AND UB.KAISYA_CD = UH.KAISYA_CD ")
        pv_SQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        pv_SQL.AppendLine(" DN.ZEIDEN_FL <> " & FKDef.genmZeidenFl.ZeiLine & " AND ")
        pv_SQL.AppendLine(" DN.DENKU_CD = UB.DENKU_CD AND DN.KAISYA_CD = UB.KAISYA_CD ")
        pv_SQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")
        pv_SQL.AppendLine(" TK.TOKSK_CD = UH.TOKSK_CD AND TK.KAISYA_CD = UH.KAISYA_CD ")
        '品種のチェック
        pv_SQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
        pv_SQL.AppendLine(" UB.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")

        pv_SQL.AppendLine("WHERE")
        pv_SQL.Append(" UH.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND ")    ''計上FL
        pv_SQL.AppendLine(" (UH.MON_SIMYMD BETWEEN '" & SqlStr(PI_MonSimYmdFr) & "' AND '" & SqlStr(PI_MonSimYmdTo) & "') AND ")    '月日

        If m_Joken.SubJokenSuii.DenJigyouCd <> "" Then      '条件コード入力がある場合
            pv_SQL.AppendLine(" UH.JIGYOU_CD = '" & SqlStr(m_Joken.SubJokenSuii.DenJigyouCd) & "' AND ")      '事業
        End If
        If m_Joken.SubJokenSuii.TokTanCd <> "" Then         '条件コード入力がある場合
            pv_SQL.AppendLine(" TK.EIG_TNT_CD = '" & SqlStr(m_Joken.SubJokenSuii.TokTanCd) & "' AND ")    '当社担当
        End If
        If m_Joken.SubJokenSuii.Jisya = JisyaSyuturyoku.Nasi Then
            'しない
            pv_SQL.AppendLine(" TK.TOKSK_SYUBETU <> '" & FKDef.genmTokskSyubetu.Jisya & "' AND ")    '自社
        End If
        If m_Joken.Syukei = SyukeiTaisyo.Hinsyu Then
            'Do Nothing
            '品種集計の場合は絞込み無し
        Else
            If m_Joken.chkRental = False Then
                pv_SQL.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & FKDef.genmHinSyuBnr.Hanbai & ") <> " & FKDef.genmHinSyuBnr.Rent_Ikkatu & " AND ")       'レンタルのチェック
            End If
            If m_Joken.chkSaleOther = False Then
                pv_SQL.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & FKDef.genmHinSyuBnr.Hanbai & ") = " & FKDef.genmHinSyuBnr.Rent_Ikkatu & " AND ")    '売上以外不要のチェック
            End If
        End If

        pv_SQL.AppendLine(" UH.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND ")    '計上FL
        pv_SQL.AppendLine(" UH.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")

        pv_SQL.AppendLine(" GROUP BY UH.MOKUTEKI_CD, UH.MON_SIMYMD ")

        Return pv_SQL.ToString

    End Function

    '******************************************************************************
    '　機能：特販部署実績SQL作成処理
    '******************************************************************************
    Private Function MakeSqlJisseki_TokskBnr(ByVal PI_DataType As Suii_DataType, ByVal PI_MonSimYmdFr As String, ByVal PI_MonSimYmdTo As String) As String
        ' Groups by the customer's current TOKSK_BNR_CD from M32_TOKSK, not by a code on the sales
        ' header. Moving a customer to another department therefore moves its whole history in
        ' this report.
        Dim pv_SQL As New StringBuilder     'SQL作成バッファ

        'データ取得
        pv_SQL.Length = 0

        'SELECT文を設定
        pv_SQL.AppendLine(" SELECT ")
        ' CD is the department taken from the joined customer master, matching the codes listed by
        ' MakeSql_TokskBnr.
        pv_SQL.AppendLine(" TK.TOKSK_BNR_CD AS CD, ")   ''特販部署
        pv_SQL.AppendLine(" UH.MON_SIMYMD, ")   ''月日

        If PI_DataType = Suii_DataType.KonUri Or PI_DataType = Suii_DataType.ZenUri Then
            pv_SQL.AppendLine(" SUM(UB.ZEIOFF) AS KIN, ")    '売上の場合
        Else
            pv_SQL.AppendLine(" SUM((UB.ZEIOFF - UB.GENKA)) AS KIN, ")  '粗利の場合
        End If

        pv_SQL.AppendLine(" '" & SqlStr(FK01.gstrInpMan) & "' ")

        pv_SQL.AppendLine("FROM ")
        pv_SQL.AppendLine(" D11_URI_HD AS UH ")
        pv_SQL.AppendLine(" INNER JOIN D12_URI_BD AS UB ON ")
        pv_SQL.AppendLine(" UB.DATA_NO = UH.DATA_NO AND UB.KAISYA_CD = UH.KAISYA_CD ")
        pv_SQL.AppendLine(" INNER JOIN C06_DENKU AS DN ON ")
        pv_SQL.AppendLine(" DN.ZEIDEN_FL <> " & FKDef.genmZeidenFl.ZeiLine & " AND ")
        pv_SQL.AppendLine(" DN.DENKU_CD = UB.DENKU_CD AND DN.KAISYA_CD = UB.KAISYA_CD ")
        pv_SQL.AppendLine(" INNER JOIN M32_TOKSK AS TK ON ")
        pv_SQL.AppendLine(" TK.TOKSK_CD = UH.TOKSK_CD AND TK.KAISYA_CD = UH.KAISYA_CD ")
        '品種のチェック
        pv_SQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HNS ON ")
        pv_SQL.AppendLine(" UB.HIN_SYU_CD = HNS.HIN_SYU_CD AND HNS.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")

        pv_SQL.AppendLine("WHERE")
        pv_SQL.Append(" UH.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND ")    ''計上FL
        pv_SQL.AppendLine(" (UH.MON_SIMYMD BETWEEN '" & SqlStr(PI_MonSimYmdFr) & "' AND '" & SqlStr(PI_MonSimYmdTo) & "') AND ")    '月日

        If m_Joken.SubJokenSuii.DenJigyouCd <> "" Then      '条件コード入力がある場合
            pv_SQL.AppendLine(" UH.JIGYOU_CD = '" & SqlStr(m_Joken.SubJokenSuii.DenJigyouCd) & "' AND ")      '事業
        End If
        If m_Joken.SubJokenSuii.TokTanCd <> "" Then         '条件コード入力がある場合
            pv_SQL.AppendLine(" TK.EIG_TNT_CD = '" & SqlStr(m_Joken.SubJokenSuii.TokTanCd) & "' AND ")    '当社担当
        End If
        If m_Joken.SubJokenSuii.Jisya = JisyaSyuturyoku.Nasi Then
            'しない
            pv_SQL.AppendLine(" TK.TOKSK_SYUBETU <> '" & FKDef.genmTokskSyubetu.Jisya & "' AND ")    '自社
        End If
        If m_Joken.Syukei = SyukeiTaisyo.Hinsyu Then
            'Do Nothing
            '品種集計の場合は絞込み無し
        Else
            If m_Joken.chkRental = False Then
                pv_SQL.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & FKDef.genmHinSyuBnr.Hanbai & ") <> " & FKDef.genmHinSyuBnr.Rent_Ikkatu & " AND ")       'レンタルのチェック
            End If
            If m_Joken.chkSaleOther = False Then
                pv_SQL.AppendLine(" ISNULL(HNS.HIN_SYU_BNR," & FKDef.genmHinSyuBnr.Hanbai & ") = " & FKDef.genmHinSyuBnr.Rent_Ikkatu & " AND ")    '売上以外不要のチェック
            End If
        End If

        pv_SQL.AppendLine(" UH.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND ")    '計上FL
        pv_SQL.AppendLine(" UH.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")

        pv_SQL.AppendLine(" GROUP BY TK.TOKSK_BNR_CD, UH.MON_SIMYMD ")

        Return pv_SQL.ToString

    End Function

#End Region

#Region "予算取得処理"

    '******************************************************************************
    '　機能：予算取得
    '　引数：PI_DataType As Suii_DataType    - (ByVal)取得データ種類
    '　　：PO_MainRows As DataRow()       - (ByRef)取得メイン行
    '　　：PO_ErrMsg As String            - (ByRef)エラーメッセージ
    '　戻値：Integer - 0:正常終了, 0以外:エラー
    '　備考：
    '******************************************************************************
    Private Function GetYosan(ByVal PI_DataType As Suii_DataType, ByRef PO_MainRows() As DataRow, ByRef PO_ErrMsg As String) As Integer

        ' Runs one budget query for sales or gross profit and writes each month's amount,
        ' multiplied by 1000, into the target rows' TUKI columns. A stored 12 is shown as 12,000.
        ' Matching is by CD and by the monSimYmd value at each month index, and the first matching
        ' row is used.
        Dim strSQL As String = ""   'SQL格納
        Dim pv_DS As DataSet = Nothing     'データセットを作成

        GetYosan = -255

        Try
            PO_ErrMsg = ""

            ' An empty selection means there are no target rows of this measure, so no budget
            ' query is run and the call counts as success.
            If PO_MainRows.Length = 0 Then
                '行数ゼロなら取得しない
                GetYosan = 0
                GoTo Exit_Function
            End If

            Dim strMonSimYMD As String   '月締日
            '***************************
            '集計単位によってSQLを分岐
            '***************************
            Select Case m_Joken.Syukei
                Case SyukeiTaisyo.Toksk
                    '得意先
                    strSQL = MakeSqlYsn_Toksk(PI_DataType)

                Case SyukeiTaisyo.Seqsk
                    '親得意先
                    strSQL = MakeSqlYsn_OyaToksk(PI_DataType)

                Case SyukeiTaisyo.Hin
                    '品番
                    strSQL = MakeSqlYsn_Hin(PI_DataType)

                Case SyukeiTaisyo.HinBnr1
                    '品番１
                    strSQL = MakeSqlYsn_HinBnr1(PI_DataType)

                Case SyukeiTaisyo.Tanto
                    '当社担当
                    strSQL = MakeSqlYsn_Tanto(PI_DataType)

                Case SyukeiTaisyo.Buka
                    '部門（部署）
                    strSQL = MakeSqlYsn_Buka(PI_DataType)

                Case SyukeiTaisyo.Jigyou
                    '事業
                    strSQL = MakeSqlYsn_Jigyou(PI_DataType)

                Case SyukeiTaisyo.Hinsyu
                    '品種
                    strSQL = MakeSqlYsn_Hinsyu(PI_DataType)

                Case SyukeiTaisyo.Tiku
                    '地区
                    strSQL = MakeSqlYsn_Tiku(PI_DataType)

                Case SyukeiTaisyo.Mokuteki
                    '目的
                    strSQL = MakeSqlYsn_Mokuteki(PI_DataType)

                Case SyukeiTaisyo.TokskBnr
                    '特販部署
                    strSQL = MakeSqlYsn_TokskBnr(PI_DataType)

            End Select


            pv_DS = New DataSet

            'データ取得（アダプターさくせいをなかにいれる）
            If FK01.gcnnMain.ExecuteAdapter(strSQL, pv_DS) < 0 Then
                PO_ErrMsg = "予算の取得に失敗しました(" & CInt(PI_DataType) & ")"
                GoTo Exit_Function
            End If

            '**************************
            '該当するデータを調査
            '**************************
            Dim pv_CD As String                 '現在のコード
            Dim rowsTmp As DataRow()

            For idx1 As Integer = 0 To PO_MainRows.Length - 1

                pv_CD = CStr(PO_MainRows(idx1)("CD"))       'コードセット

                '同じコードのデータを取得
                rowsTmp = pv_DS.Tables(0).Select("CD = '" & SqlStr(pv_CD) & "'")

                ' Month index idx2 pairs the entries of setlYmd, monSimYmd and keikaTukisu by
                ' position, the same pairing the budget builders use to build each UNION branch.
                For idx2 As Integer = 0 To m_Joken.SubJokenSuii.setlYmd.Count - 1
                    strMonSimYMD = m_Joken.SubJokenSuii.monSimYmd(idx2)


                    For idx3 As Integer = 0 To rowsTmp.Length - 1

                        If CStr(rowsTmp(idx3)("MON_SIMYMD")) = strMonSimYMD Then
                            '順に１つずつ入れていく
                            PO_MainRows(idx1)("TUKI_" & CStr((idx2 + 1))) = Format(CDec(rowsTmp(idx3)("KIN")) * 1000, "#,##0")

                            '該当位置があればブレイク
                            Exit For
                        End If
                    Next
                Next

            Next

            pv_DS.Dispose()
            pv_DS = Nothing

            GetYosan = 0

        Catch er As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = er.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If Not pv_DS Is Nothing Then
                pv_DS.Dispose()
                pv_DS = Nothing
            End If

        End Try

Exit_Function:

    End Function

    '******************************************************************************
    '　機能：得意先の予算SQL作成処理
    '******************************************************************************
    Private Function MakeSqlYsn_Toksk(ByVal PI_DataType As Suii_DataType) As String
        ' Builds a union with one SELECT per month index. Each branch reads the budget row for
        ' period setlYmd(idx), takes column TUKI_YSN_ followed by keikaTukisu(idx), and labels it
        ' with monSimYmd(idx). Example: if keikaTukisu(2) is 7, the third branch reads TUKI_YSN_7
        ' from period setlYmd(2).
        Dim pv_SQL As New StringBuilder     'SQL作成バッファ

        'データ取得
        pv_SQL.Length = 0

        pv_SQL.AppendLine("SELECT * FROM (")

        'UNION SELECT文を設定
        For idx As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1
            If idx <> 0 Then pv_SQL.AppendLine("UNION ")    'UNION(先頭以外なら)

            pv_SQL.AppendLine("(SELECT ")

            pv_SQL.AppendLine(" TOKSK_CD AS CD, ")
            pv_SQL.AppendLine(" '" & SqlStr(m_Joken.SubJokenSuii.monSimYmd(idx)) & "' AS MON_SIMYMD, ")
            ' The column name is built from keikaTukisu, so each entry of that list must name an
            ' existing TUKI_YSN_ column of the budget table.
            pv_SQL.AppendLine(" TUKI_YSN_" & m_Joken.SubJokenSuii.keikaTukisu(idx) & " AS KIN ")

            pv_SQL.AppendLine("FROM M91_TOKSK_YOSAN ")
            pv_SQL.AppendLine("WHERE ")
            pv_SQL.AppendLine(" SETL_YMD = '" & SqlStr(m_Joken.SubJokenSuii.setlYmd(idx)) & "' AND ")
            ' URI_ARA_FL separates sales budgets (0) from gross-profit budgets (1); any type other
            ' than YsnUri selects gross profit.
            If PI_DataType = Suii_DataType.YsnUri Then
                pv_SQL.AppendLine(" URI_ARA_FL = 0 AND ")
            Else
                pv_SQL.AppendLine(" URI_ARA_FL = 1 AND ")
            End If
            pv_SQL.AppendLine(" KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")

            pv_SQL.AppendLine(") ")    'UNION用括弧
        Next

        'month exec文
        pv_SQL.AppendLine(") AS A ")
        pv_SQL.AppendLine("ORDER BY CD, MON_SIMYMD ")

        Return pv_SQL.ToString

    End Function

    '******************************************************************************
    '　機能：親得意先の予算SQL作成処理
    '******************************************************************************
    Private Function MakeSqlYsn_OyaToksk(ByVal PI_DataType As Suii_DataType) As String
        ' Adds customer budgets up to the parent. Each budget row is labelled with its customer's
        ' SEQSK_CD, and the outer query sums per CD and month.
        Dim pv_SQL As New StringBuilder     'SQL作成バッファ

        'データ取得
        pv_SQL.Length = 0

        pv_SQL.AppendLine("SELECT CD, MON_SIMYMD, SUM(KIN) AS KIN FROM (")

        'UNION SELECT文を設定
        For idx As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1
            If idx <> 0 Then pv_SQL.AppendLine("UNION ")    'UNION(先頭以外なら)

            pv_SQL.AppendLine("(SELECT ")

            ' TK is the customer that owns the budget row, and its SEQSK_CD becomes the parent
            ' key. A null SEQSK_CD gives a null CD, which no main row's CD filter matches.
            pv_SQL.AppendLine(" TK.SEQSK_CD AS CD, ")

            pv_SQL.AppendLine(m_Joken.SubJokenSuii.monSimYmd(idx) & " AS MON_SIMYMD, ")
            pv_SQL.AppendLine(" YSN.TUKI_YSN_" & m_Joken.SubJokenSuii.keikaTukisu(idx) & " AS KIN ")

            pv_SQL.AppendLine("FROM M91_TOKSK_YOSAN AS YSN ")

            pv_SQL.AppendLine("INNER JOIN M32_TOKSK AS TK ON ")
            pv_SQL.AppendLine("TK.TOKSK_CD = YSN.TOKSK_CD AND TK.KAISYA_CD = YSN.KAISYA_CD ")

            pv_SQL.AppendLine("WHERE ")
            pv_SQL.AppendLine(" YSN.SETL_YMD = '" & SqlStr(m_Joken.SubJokenSuii.setlYmd(idx)) & "' AND ")
            If PI_DataType = Suii_DataType.YsnUri Then
                pv_SQL.AppendLine(" YSN.URI_ARA_FL = 0 AND ")
            Else
                pv_SQL.AppendLine(" YSN.URI_ARA_FL = 1 AND ")
            End If
            pv_SQL.AppendLine(" YSN.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")

            pv_SQL.AppendLine(") ")    'UNION用括弧
        Next

        'month exec文
        pv_SQL.AppendLine(") AS A ")

        ' Grouping the outer query by CD and month gives the one row per parent and month that
        ' GetYosan looks up.
        pv_SQL.AppendLine("GROUP BY CD, MON_SIMYMD ")

        pv_SQL.AppendLine("ORDER BY CD, MON_SIMYMD ")

        Return pv_SQL.ToString

    End Function

    '******************************************************************************
    '　機能：品番の予算SQL作成処理
    '******************************************************************************
    Private Function MakeSqlYsn_Hin(ByVal PI_DataType As Suii_DataType) As String
        ' Reads item budgets from M95_HIN_YOSAN, one row per item and month, without aggregation.
        Dim pv_SQL As New StringBuilder     'SQL作成バッファ

        'データ取得
        pv_SQL.Length = 0

        pv_SQL.AppendLine("SELECT * FROM (")

        'UNION SELECT文を設定
        For idx As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1
            If idx <> 0 Then pv_SQL.AppendLine("UNION ")    'UNION(先頭以外なら)

            pv_SQL.AppendLine("(SELECT ")

            pv_SQL.AppendLine(" HIN_CD AS CD, ")
            pv_SQL.AppendLine(m_Joken.SubJokenSuii.monSimYmd(idx) & " AS MON_SIMYMD, ")
            pv_SQL.AppendLine(" TUKI_YSN_" & m_Joken.SubJokenSuii.keikaTukisu(idx) & " AS KIN ")

            pv_SQL.AppendLine("FROM M95_HIN_YOSAN ")
            pv_SQL.AppendLine("WHERE ")
            pv_SQL.AppendLine(" SETL_YMD = '" & SqlStr(m_Joken.SubJokenSuii.setlYmd(idx)) & "' AND ")
            If PI_DataType = Suii_DataType.YsnUri Then
                pv_SQL.AppendLine(" URI_ARA_FL = 0 AND ")
            Else
                pv_SQL.AppendLine(" URI_ARA_FL = 1 AND ")
            End If
            pv_SQL.AppendLine(" KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")

            pv_SQL.AppendLine(") ")    'UNION用括弧
        Next

        'month exec文
        pv_SQL.AppendLine(") AS A ")
        pv_SQL.AppendLine("ORDER BY CD, MON_SIMYMD ")

        Return pv_SQL.ToString

    End Function

    '******************************************************************************
    '　機能：品番１の予算SQL作成処理
    '******************************************************************************
    Private Function MakeSqlYsn_HinBnr1(ByVal PI_DataType As Suii_DataType) As String
        ' Labels item budgets with the item's HIN_BNR_CD1 through M52_HIN and sums them per class
        ' and month, to match the classification list.
        Dim pv_SQL As New StringBuilder     'SQL作成バッファ

        'データ取得
        pv_SQL.Length = 0

        pv_SQL.AppendLine("SELECT CD, MON_SIMYMD, SUM(KIN) AS KIN FROM (")

        'UNION SELECT文を設定
        For idx As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1
            If idx <> 0 Then pv_SQL.AppendLine("UNION ")    'UNION(先頭以外なら)

            pv_SQL.AppendLine("(SELECT ")

            ' The class comes from the current item master, as in the class actuals query, so
            ' budgets and actuals roll up by the same class.
            pv_SQL.AppendLine(" HN.HIN_BNR_CD1 AS CD, ")
            pv_SQL.AppendLine(m_Joken.SubJokenSuii.monSimYmd(idx) & " AS MON_SIMYMD, ")
            pv_SQL.AppendLine(" YSN.TUKI_YSN_" & m_Joken.SubJokenSuii.keikaTukisu(idx) & " AS KIN ")

            pv_SQL.AppendLine("FROM M95_HIN_YOSAN AS YSN ")

            pv_SQL.AppendLine("INNER JOIN M52_HIN AS HN ON ")
            pv_SQL.AppendLine("HN.HIN_CD = YSN.HIN_CD AND HN.KAISYA_CD = YSN.KAISYA_CD ")

            pv_SQL.AppendLine("WHERE ")
            pv_SQL.AppendLine(" YSN.SETL_YMD = '" & SqlStr(m_Joken.SubJokenSuii.setlYmd(idx)) & "' AND ")
            If PI_DataType = Suii_DataType.YsnUri Then
                pv_SQL.AppendLine(" YSN.URI_ARA_FL = 0 AND ")
            Else
                pv_SQL.AppendLine(" YSN.URI_ARA_FL = 1 AND ")
            End If
            pv_SQL.AppendLine(" YSN.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")

            pv_SQL.AppendLine(") ")    'UNION用括弧
        Next

        'month exec文
        pv_SQL.AppendLine(") AS A ")

        pv_SQL.AppendLine("GROUP BY CD, MON_SIMYMD ")

        pv_SQL.AppendLine("ORDER BY CD, MON_SIMYMD ")

        Return pv_SQL.ToString

    End Function

    '******************************************************************************
    '　機能：当社担当の予算SQL作成処理
    '******************************************************************************
    Private Function MakeSqlYsn_Tanto(ByVal PI_DataType As Suii_DataType) As String
        ' Reads staff budgets from M93_TANTO_YOSAN as stored, one row per staff member and month.
        Dim pv_SQL As New StringBuilder     'SQL作成バッファ

        'データ取得
        pv_SQL.Length = 0

        pv_SQL.AppendLine("SELECT * FROM (")

        'UNION SELECT文を設定
        For idx As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1
            If idx <> 0 Then pv_SQL.AppendLine("UNION ")    'UNION(先頭以外なら)

            pv_SQL.AppendLine("(SELECT ")

            pv_SQL.AppendLine(" TAN_CD AS CD, ")
            pv_SQL.AppendLine(m_Joken.SubJokenSuii.monSimYmd(idx) & " AS MON_SIMYMD, ")
            pv_SQL.AppendLine(" TUKI_YSN_" & m_Joken.SubJokenSuii.keikaTukisu(idx) & " AS KIN ")

            pv_SQL.AppendLine("FROM M93_TANTO_YOSAN ")
            pv_SQL.AppendLine("WHERE ")
            pv_SQL.AppendLine(" SETL_YMD = '" & SqlStr(m_Joken.SubJokenSuii.setlYmd(idx)) & "' AND ")
            If PI_DataType = Suii_DataType.YsnUri Then
                pv_SQL.AppendLine(" URI_ARA_FL = 0 AND ")
            Else
                pv_SQL.AppendLine(" URI_ARA_FL = 1 AND ")
            End If

            pv_SQL.AppendLine(" KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")

            pv_SQL.AppendLine(") ")    'UNION用括弧
        Next

        'month exec文
        pv_SQL.AppendLine(") AS A ")
        pv_SQL.AppendLine("ORDER BY CD, MON_SIMYMD ")

        Return pv_SQL.ToString

    End Function

    '******************************************************************************
    '　機能：部署の予算SQL作成処理
    '******************************************************************************
    Private Function MakeSqlYsn_Buka(ByVal PI_DataType As Suii_DataType) As String
        ' Sums staff budgets per department, using each staff member's current BUKA_CD from
        ' M29_TANTO.
        Dim pv_SQL As New StringBuilder     'SQL作成バッファ

        'データ取得
        pv_SQL.Length = 0

        pv_SQL.AppendLine("SELECT CD, MON_SIMYMD, SUM(KIN) AS KIN FROM (")

        'UNION SELECT文を設定
        For idx As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1
            If idx <> 0 Then pv_SQL.AppendLine("UNION ")    'UNION(先頭以外なら)

            pv_SQL.AppendLine("(SELECT ")

            ' The department comes from the staff master, while the department actuals come from
            ' the sales header, so a staff member's budget follows their current department.
            pv_SQL.AppendLine(" TN.BUKA_CD AS CD, ")
            pv_SQL.AppendLine(m_Joken.SubJokenSuii.monSimYmd(idx) & " AS MON_SIMYMD, ")
            pv_SQL.AppendLine(" YSN.TUKI_YSN_" & m_Joken.SubJokenSuii.keikaTukisu(idx) & " AS KIN ")

            pv_SQL.AppendLine("FROM M93_TANTO_YOSAN AS YSN ")

            pv_SQL.AppendLine("INNER JOIN M29_TANTO AS TN ON ")
            pv_SQL.AppendLine("TN.TAN_CD = YSN.TAN_CD AND TN.KAISYA_CD = YSN.KAISYA_CD ")

            pv_SQL.AppendLine("WHERE ")
            pv_SQL.AppendLine(" YSN.SETL_YMD = '" & SqlStr(m_Joken.SubJokenSuii.setlYmd(idx)) & "' AND ")
            If PI_DataType = Suii_DataType.YsnUri Then
                pv_SQL.AppendLine(" YSN.URI_ARA_FL = 0 AND ")
            Else
                pv_SQL.AppendLine(" YSN.URI_ARA_FL = 1 AND ")
            End If
            pv_SQL.AppendLine(" YSN.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")

            pv_SQL.AppendLine(") ")    'UNION用括弧
        Next

        'month exec文
        pv_SQL.AppendLine(") AS A ")

        pv_SQL.AppendLine("GROUP BY CD, MON_SIMYMD ")

        pv_SQL.AppendLine("ORDER BY CD, MON_SIMYMD ")

        Return pv_SQL.ToString

    End Function

    '******************************************************************************
    '　機能：事業の予算SQL作成処理
    '******************************************************************************
    Private Function MakeSqlYsn_Jigyou(ByVal PI_DataType As Suii_DataType) As String
        ' Sums staff budgets per business through two joins, staff to department and department to
        ' its JIGYOU_CD. Staff with no department record drop out of the inner joins.
        Dim pv_SQL As New StringBuilder     'SQL作成バッファ

        'データ取得
        pv_SQL.Length = 0

        pv_SQL.AppendLine("SELECT CD, MON_SIMYMD, SUM(KIN) AS KIN FROM (")

        'UNION SELECT文を設定
        For idx As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1
            If idx <> 0 Then pv_SQL.AppendLine("UNION ")    'UNION(先頭以外なら)

            pv_SQL.AppendLine("(SELECT ")

            pv_SQL.AppendLine(" BK.JIGYOU_CD AS CD, ")
            pv_SQL.AppendLine(m_Joken.SubJokenSuii.monSimYmd(idx) & " AS MON_SIMYMD, ")
            pv_SQL.AppendLine(" YSN.TUKI_YSN_" & m_Joken.SubJokenSuii.keikaTukisu(idx) & " AS KIN ")

            pv_SQL.AppendLine("FROM M93_TANTO_YOSAN AS YSN ")

            pv_SQL.AppendLine("INNER JOIN M29_TANTO AS TN ON ")
            pv_SQL.AppendLine("TN.TAN_CD = YSN.TAN_CD AND TN.KAISYA_CD = YSN.KAISYA_CD ")

            ' This second join gives each department's JIGYOU_CD, which becomes the CD the budget
            ' is summed under.
            pv_SQL.AppendLine("INNER JOIN M28_BUKA AS BK ON ")
            pv_SQL.AppendLine("BK.BUKA_CD = TN.BUKA_CD AND BK.KAISYA_CD = TN.KAISYA_CD ")

            pv_SQL.AppendLine("WHERE ")
            pv_SQL.AppendLine(" YSN.SETL_YMD = '" & SqlStr(m_Joken.SubJokenSuii.setlYmd(idx)) & "' AND ")
            If PI_DataType = Suii_DataType.YsnUri Then
                pv_SQL.AppendLine(" YSN.URI_ARA_FL = 0 AND ")
            Else
                pv_SQL.AppendLine(" YSN.URI_ARA_FL = 1 AND ")
            End If
            pv_SQL.AppendLine(" YSN.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")

            pv_SQL.AppendLine(") ")    'UNION用括弧
        Next

        'month exec文
        pv_SQL.AppendLine(") AS A ")

        pv_SQL.AppendLine("GROUP BY CD, MON_SIMYMD ")

        pv_SQL.AppendLine("ORDER BY CD, MON_SIMYMD ")

        Return pv_SQL.ToString

    End Function

    '******************************************************************************
    '　機能：品種の予算SQL作成処理
    '******************************************************************************
    Private Function MakeSqlYsn_Hinsyu(ByVal PI_DataType As Suii_DataType) As String
        ' Labels item budgets with the item master's HIN_SYU_CD so they can be matched to the
        ' product-type list.
        Dim pv_SQL As New StringBuilder     'SQL作成バッファ

        'データ取得
        pv_SQL.Length = 0

        pv_SQL.AppendLine("SELECT * FROM (")

        'UNION SELECT文を設定
        For idx As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1
            If idx <> 0 Then pv_SQL.AppendLine("UNION ")    'UNION(先頭以外なら)

            pv_SQL.AppendLine("(SELECT ")

            ' The product type comes from the item master, while the product-type actuals take it
            ' from each sales detail line.
            pv_SQL.AppendLine(" HN.HIN_SYU_CD AS CD, ")
            pv_SQL.AppendLine(m_Joken.SubJokenSuii.monSimYmd(idx) & " AS MON_SIMYMD, ")
            pv_SQL.AppendLine(" YSN.TUKI_YSN_" & m_Joken.SubJokenSuii.keikaTukisu(idx) & " AS KIN ")

            pv_SQL.AppendLine("FROM M95_HIN_YOSAN AS YSN ")

            pv_SQL.AppendLine("INNER JOIN M52_HIN AS HN ON ")
            pv_SQL.AppendLine("HN.HIN_CD = YSN.HIN_CD AND HN.KAISYA_CD = YSN.KAISYA_CD ")

            pv_SQL.AppendLine("WHERE ")
            pv_SQL.AppendLine(" YSN.SETL_YMD = '" & SqlStr(m_Joken.SubJokenSuii.setlYmd(idx)) & "' AND ")
            If PI_DataType = Suii_DataType.YsnUri Then
                pv_SQL.AppendLine(" YSN.URI_ARA_FL = 0 AND ")
            Else
                pv_SQL.AppendLine(" YSN.URI_ARA_FL = 1 AND ")
            End If
            pv_SQL.AppendLine(" YSN.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")

            pv_SQL.AppendLine(") ")    'UNION用括弧
        Next

        'month exec文
        pv_SQL.AppendLine(") AS A ")
        pv_SQL.AppendLine("ORDER BY CD, MON_SIMYMD ")

        Return pv_SQL.ToString

    End Function

    '******************************************************************************
    '　機能：地区の予算SQL作成処理
    '******************************************************************************
    Private Function MakeSqlYsn_Tiku(ByVal PI_DataType As Suii_DataType) As String
        ' Produces a zero budget for every district, including the 指定なし record, for every month.
        ' District targets show 0, and because TasseiRitu writes 0 when the target is 0, their
        ' achievement rates show 0 as well.
        Dim pv_SQL As New StringBuilder     'SQL作成バッファ

        'データ取得
        pv_SQL.Length = 0

        pv_SQL.AppendLine("SELECT CD, MON_SIMYMD, SUM(KIN) AS KIN FROM (")

        'UNION SELECT文を設定
        For idx As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1
            If idx <> 0 Then pv_SQL.AppendLine("UNION ")    'UNION(先頭以外なら)

            pv_SQL.AppendLine("(SELECT ")

            pv_SQL.AppendLine(" M27.TIKU_CD AS CD, ")
            pv_SQL.AppendLine(m_Joken.SubJokenSuii.monSimYmd(idx) & " AS MON_SIMYMD, ")
            pv_SQL.AppendLine(" 0 AS KIN ")   '金額は強制的にゼロ

            ' The FROM repeats the district list of MakeSql_Tiku, so every listed CD finds a zero
            ' row for each month.
            pv_SQL.AppendLine("FROM " & _
                          "((SELECT TI.KAISYA_CD, TI.TIKU_CD, TI.TIKU_NM FROM M27_TIKU AS TI WHERE TI.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "') " & _
                          "  UNION　" & _
                          " (SELECT M02.KAISYA_CD, '' AS TIKU_CD, '指定なし' AS TIKU_NM FROM M02_KAISYA AS M02 WHERE M02.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "') " & _
                        ") AS M27")

            pv_SQL.AppendLine("WHERE ")

            pv_SQL.AppendLine(" M27.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")

            pv_SQL.AppendLine(") ")    'UNION用括弧
        Next

        'month exec文
        pv_SQL.AppendLine(") AS A ")

        pv_SQL.AppendLine("GROUP BY CD, MON_SIMYMD ")

        pv_SQL.AppendLine("ORDER BY CD, MON_SIMYMD ")

        Return pv_SQL.ToString

    End Function

    '******************************************************************************
    '　機能：目的の予算SQL作成処理
    '******************************************************************************
    Private Function MakeSqlYsn_Mokuteki(ByVal PI_DataType As Suii_DataType) As String
        ' Produces zero budgets for every purpose and the 指定なし record, listing the same records as
        ' MakeSql_Mokuteki, so purpose targets and achievement rates all show 0.
        Dim pv_SQL As New StringBuilder     'SQL作成バッファ

        'データ取得
        pv_SQL.Length = 0

        pv_SQL.AppendLine("SELECT CD, MON_SIMYMD, SUM(KIN) AS KIN FROM (")

        'UNION SELECT文を設定
        For idx As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1
            If idx <> 0 Then pv_SQL.AppendLine("UNION ")    'UNION(先頭以外なら)

            pv_SQL.AppendLine("(SELECT ")

            pv_SQL.AppendLine(" M71.MOKUTEKI_CD AS CD, ")
            pv_SQL.AppendLine(m_Joken.SubJokenSuii.monSimYmd(idx) & " AS MON_SIMYMD, ")
            pv_SQL.AppendLine(" 0 AS KIN ")   '金額は強制的にゼロ

            pv_SQL.AppendLine("FROM " & _
                             "((SELECT MT.KAISYA_CD, MT.MOKUTEKI_CD, MT.MOKUTEKI_NM FROM M71_MOKUTEKI AS MT WHERE MT.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "') " & _
                             "  UNION　" & _
                             " (SELECT M02.KAISYA_CD, '' AS MOKUTEKI_CD, '指定なし' AS MOKUTEKI_NM FROM M02_KAISYA AS M02 WHERE M02.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "') " & _
                            ") AS M71")

            pv_SQL.AppendLine("WHERE ")

            pv_SQL.AppendLine(" M71.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")

            pv_SQL.AppendLine(") ")    'UNION用括弧
        Next

        'month exec文
        pv_SQL.AppendLine(") AS A ")

        pv_SQL.AppendLine("GROUP BY CD, MON_SIMYMD ")
        pv_SQL.AppendLine("ORDER BY CD, MON_SIMYMD ")

        Return pv_SQL.ToString

    End Function

    '******************************************************************************
    '　機能：特販部署の予算SQL作成処理
    '******************************************************************************
    Private Function MakeSqlYsn_TokskBnr(ByVal PI_DataType As Suii_DataType) As String
        ' Sums customer budgets per the customer's current TOKSK_BNR_CD, matching how the
        ' department actuals take the department from the customer master.
        Dim pv_SQL As New StringBuilder     'SQL作成バッファ

        'データ取得
        pv_SQL.Length = 0

        pv_SQL.AppendLine("SELECT CD, MON_SIMYMD, SUM(KIN) AS KIN FROM (")

        'UNION SELECT文を設定
        For idx As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1
            If idx <> 0 Then pv_SQL.AppendLine("UNION ")    'UNION(先頭以外なら)

            pv_SQL.AppendLine("(SELECT ")

            ' Budgets of customers whose TOKSK_BNR_CD is empty text are summed under the empty
            ' code, which is the 指定なし record in the list.
            pv_SQL.AppendLine(" TK.TOKSK_BNR_CD AS CD, ")
            pv_SQL.AppendLine(m_Joken.SubJokenSuii.monSimYmd(idx) & " AS MON_SIMYMD, ")
            pv_SQL.AppendLine(" YSN.TUKI_YSN_" & m_Joken.SubJokenSuii.keikaTukisu(idx) & " AS KIN ")

            pv_SQL.AppendLine("FROM M91_TOKSK_YOSAN AS YSN ")

            pv_SQL.AppendLine("INNER JOIN M32_TOKSK AS TK ON ")
            pv_SQL.AppendLine("TK.TOKSK_CD = YSN.TOKSK_CD AND TK.KAISYA_CD = YSN.KAISYA_CD ")

            pv_SQL.AppendLine("WHERE ")
            pv_SQL.AppendLine(" YSN.SETL_YMD = '" & SqlStr(m_Joken.SubJokenSuii.setlYmd(idx)) & "' AND ")
            If PI_DataType = Suii_DataType.YsnUri Then
                pv_SQL.AppendLine(" YSN.URI_ARA_FL = 0 AND ")
            Else
                pv_SQL.AppendLine(" YSN.URI_ARA_FL = 1 AND ")
            End If
            pv_SQL.AppendLine(" YSN.KAISYA_CD = '" & SqlStr(FK01.gstrKaiCd) & "' ")

            pv_SQL.AppendLine(") ")    'UNION用括弧
        Next

        'month exec文
        pv_SQL.AppendLine(") AS A ")

        pv_SQL.AppendLine("GROUP BY CD, MON_SIMYMD ")

        pv_SQL.AppendLine("ORDER BY CD, MON_SIMYMD ")

        Return pv_SQL.ToString

    End Function

#End Region

#Region "集計処理"

    '******************************************************************************
    '　機能：項目の集計
    '　引数：PO_Row As DataRow - (ByRef)集計する行
    '　戻値：
    '　備考：
    '　　　　実績，目標の集計
    '******************************************************************************
    Private Sub SuiiTyousei_JissekiMokuhyo(ByRef PO_Row As DataRow)
        ' Finishes one amount row. Blank months become 0, NOT_ZERO is raised when any month is
        ' non-zero, and GOUKEI and HEIKIN are computed from the months. It runs on every amount
        ' row after filling and again on subtotal rows, and must run before any ratio row reads
        ' that row.
        Dim strColName As String        '列名格納用
        Dim dcmGoukeiKin As Decimal     '行合計金額計算用
        Dim dcmKetuZi As Decimal       '小数計算用(小数点以下2桁)

        dcmGoukeiKin = 0       '計算用変数を初期化

        '**********************
        '月数分の金額を集計
        '**********************
        For idx As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1
            strColName = "TUKI_" & CStr(idx + 1)    'ターゲットの列名セット

            ' Months with no matching actual or budget are null or empty text. Writing 0 here lets
            ' the ratio routines and the subtotal sums parse every month with CDec.
            If IsDBNull(PO_Row(strColName)) Then    'データがDBNullの場合
                PO_Row(strColName) = "0"
            Else
                If CStr(PO_Row(strColName)) = "" Then  'データが空の場合
                    PO_Row(strColName) = "0"
                End If
            End If

            dcmGoukeiKin += CDec(PO_Row(strColName))  '行計用に加算

            ' NOT_ZERO is only raised here, never lowered. A template row in AddGoukeiGyo keeps
            ' whatever flag it was copied with.
            If CDec(PO_Row(strColName)) <> 0 Then
                '非ゼロフラグ
                PO_Row("NOT_ZERO") = 1
            End If
        Next

        '******************
        '行合計，行平均
        '******************
        PO_Row("GOUKEI") = Format(dcmGoukeiKin, "#,##0")     '行計金額をセット

        '行平均を計算(小数点以下切り捨て)
        dcmKetuZi = dcmGoukeiKin / m_Joken.SubJokenSuii.monSimYmd.Count
        ' The average divides by the number of months, months with 0 included, and drops the
        ' decimals. Example: 12 months totalling 1,000 give 83.33…, stored as 83.
        dcmKetuZi = CDec(COM07_RoundDecimal(dcmKetuZi, 0, Com07_RoundKbn.Down, False))
        PO_Row("HEIKIN") = Format(dcmKetuZi, "#,##0")    '行平均をセット

    End Sub

    '******************************************************************************
    '　機能：前年比項目の集計
    '　引数：PI_ZenRow As  DataRow    - (ByRef)前年にあたる行(元データ)
    '　　：PI_KonRow As DataRow    - (ByRef)今年にあたる行(元データ)
    '　　：PO_Row As DataRow     - (ByRef)集計する行
    '　戻値：
    '　備考：
    '　　　　前年比の集計
    '******************************************************************************
    Private Sub SuiiTyousei_Zennenhi(ByRef PI_ZenRow As DataRow, ByRef PI_KonRow As DataRow, ByRef PO_Row As DataRow)
        ' Computes year-on-year percentages from the previous-year and actual rows, rounded down
        ' to two places and formatted with two decimals. A zero or null previous-year month gives
        ' 0 instead of a division error.
        Dim strColName As String        '列名格納用
        Dim dcmTmp As Decimal          '計算用
        Dim dcmKetuZi As Decimal       '小数計算用(小数点以下2桁)

        '**********************
        '月数分の金額を集計
        '**********************
        For idx As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1

            strColName = "TUKI_" & CStr((idx + 1))    'ターゲットの列名セット
            ' The null test comes before CDec because CDec on a null value throws. The actual row
            ' needs no such test, because SuiiTyousei_JissekiMokuhyo has already normalised it in
            ' both callers.
            If IsDBNull(PI_ZenRow(strColName)) Then
                '前年がNullの場合 0%
                PO_Row(strColName) = "0"

            ElseIf CDec(PI_ZenRow(strColName)) = 0 Then
                '前年がゼロならば 0%
                PO_Row(strColName) = "0"

            Else
                ' Example: actual 1,500 against previous year 1,200 gives 125, stored as 125.00.
                ' Actual 1,000 against 3,000 gives 33.333…, cut to 33.33.
                dcmTmp = (CDec(PI_KonRow(strColName)) / CDec(PI_ZenRow(strColName))) * 100
                dcmKetuZi = CDec(COM07_RoundDecimal(dcmTmp, 2, Com07_RoundKbn.Down, False))
                PO_Row(strColName) = Format(dcmKetuZi, "#,##0.00")
            End If
        Next

        '******************
        '行合計，行平均
        '******************

        '行合計
        If CDec(PI_ZenRow("GOUKEI")) = 0 Then
            ' GOUKEI is the ratio of the two row totals, not an average of the monthly
            ' percentages. Example: totals 6,000 and 4,800 give 125.00 even when the single months
            ' vary.
            PO_Row("GOUKEI") = "0"
        Else
            dcmTmp = (CDec(PI_KonRow("GOUKEI")) / CDec(PI_ZenRow("GOUKEI"))) * 100
            dcmKetuZi = CDec(COM07_RoundDecimal(dcmTmp, 2, Com07_RoundKbn.Down, False))
            PO_Row("GOUKEI") = Format(dcmKetuZi, "#,##0.00")
        End If

        '行平均
        If CDec(PI_ZenRow("HEIKIN")) = 0 Then
            PO_Row("HEIKIN") = "0"
            ' Exit Sub skips only the remaining average calculation; GOUKEI and all months have
            ' already been written.
            Exit Sub
        End If

        dcmTmp = (CDec(PI_KonRow("HEIKIN")) / CDec(PI_ZenRow("HEIKIN"))) * 100
        dcmKetuZi = CDec(COM07_RoundDecimal(dcmTmp, 2, Com07_RoundKbn.Down, False))
        PO_Row("HEIKIN") = Format(dcmKetuZi, "#,##0.00")


    End Sub

    '******************************************************************************
    '　機能：達成率項目の集計
    '　引数：PI_KonRow As DataRow    - (ByRef)売上実績の行
    '　　：PI_YsnRow As DataRow    - (ByRef)予算の行
    '　　：PO_Row As DataRow     -  (ByRef)集計する行
    '　戻値：
    '　備考：
    '　　　　達成率の集計
    '******************************************************************************
    Private Sub SuiiTyousei_TasseiRitu(ByRef PI_KonRow As DataRow, ByRef PI_YsnRow As DataRow, ByRef PO_Row As DataRow)
        ' Computes achievement percentages of actual against target in the same way as
        ' year-on-year. A target of 0 in a month, in the total or in the average gives 0.
        Dim strColName As String        '列名格納用
        Dim dcmTmp As Decimal          '計算用
        Dim dcmKetuZi As Decimal       '小数計算用(小数点以下2桁)

        '**********************
        '月数分の金額を集計
        '**********************
        For idx As Integer = 0 To m_Joken.SubJokenSuii.monSimYmd.Count - 1

            strColName = "TUKI_" & CStr((idx + 1))    'ターゲットの列名セット
            ' No null test is made because the target row has already gone through
            ' SuiiTyousei_JissekiMokuhyo in both SetGetujiKin and AddGoukeiGyo, so every month
            ' holds parseable text.
            If CDec(PI_YsnRow(strColName)) = 0 Then
                '金額がゼロならば 0%
                PO_Row(strColName) = "0"

            Else
                ' Example: actual 900 against target 1,200 gives 75.00. Actual 1,300 against 1,200
                ' gives 108.333…, cut to 108.33.
                dcmTmp = (CDec(PI_KonRow(strColName)) / CDec(PI_YsnRow(strColName))) * 100
                dcmKetuZi = CDec(COM07_RoundDecimal(dcmTmp, 2, Com07_RoundKbn.Down, False))
                PO_Row(strColName) = Format(dcmKetuZi, "#,##0.00")

            End If
        Next

        '******************
        '行合計，行平均
        '******************

        '行合計
        If CDec(PI_YsnRow("GOUKEI")) = 0 Then
            PO_Row("GOUKEI") = "0"
        Else
            dcmTmp = (CDec(PI_KonRow("GOUKEI")) / CDec(PI_YsnRow("GOUKEI"))) * 100
            dcmKetuZi = CDec(COM07_RoundDecimal(dcmTmp, 2, Com07_RoundKbn.Down, False))
            PO_Row("GOUKEI") = Format(dcmKetuZi, "#,##0.00")
        End If

        '行平均
        If CDec(PI_YsnRow("HEIKIN")) = 0 Then
            PO_Row("HEIKIN") = "0"
            Exit Sub
        End If

        dcmTmp = (CDec(PI_KonRow("HEIKIN")) / CDec(PI_YsnRow("HEIKIN"))) * 100
        dcmKetuZi = CDec(COM07_RoundDecimal(dcmTmp, 2, Com07_RoundKbn.Down, False))
        PO_Row("HEIKIN") = Format(dcmKetuZi, "#,##0.00")


    End Sub

#End Region

#Region "共通"

    '******************************************************************************
    '　機能：SQL・抽出条件の文字列リテラル用に単一引用符をエスケープする
    '　引数：PI_Value As String - (ByVal)埋め込む値
    '　戻値：エスケープ後の文字列
    '******************************************************************************
    Private Function SqlStr(ByVal PI_Value As String) As String
        ' Doubling each single quote keeps the value inside a quoted literal, both in SQL text and
        ' in DataTable.Select filters. Example: it's becomes it''s.
        Return Replace(PI_Value, "'", "''")
    End Function

#End Region

End Module
