' Loads the payment journal work rows that are linked to a C83_BUGYO entry for the current company
' with TENKI_KBN 4, summed per grouping key, and appends them to the shared g_NykSiwake array as
' total-style journal records. One SQL statement does the summing, the sign reversal for red-slip
' output and the dropping of all-zero totals. The loop then walks the sorted rows and starts a new
' block each time the department value changes. The first record of each block is flagged "*", and
' rows with a reverse sign are passed to GyakuSiwake after being filled. Progress on PI_frmSyori
' advances as rows are read, cancel is checked after each row, and the Finally block adds a
' further 100.
Option Strict Off
Option Explicit On

Imports System.Diagnostics
Imports VBReport.CellReport
Imports FarPoint
Imports GrapeCity.Win.Editors
Imports Microsoft.VisualBasic.FileIO

Partial Module MDL_F23_001


#Region "読込み処理"
    '''=========================================================================
    ''' <summary>変換処理 - 仮訳仕訳ワークの読み込み(入金)</summary>
    ''' <param name="PI_frmSyori">(INP)処理中 進捗バー付 フォーム</param>
    ''' <param name="PI_IsAkaTenki">(INP)True=赤伝起票</param>
    ''' <param name="PO_ErrMsg">(OUT)エラー時 エラーメッセージ</param>
    ''' <returns>0=正常終了, 0以外=エラー発生</returns>
    '''=========================================================================
    Private Function ReadWkData_Nyk_4_Gokei(ByRef PI_frmSyori As FRM_COM09_001, _
                                            ByVal PI_IsAkaTenki As Boolean, ByRef PO_ErrMsg As String) As Integer
        ' Stays -255 unless a path below sets it, so an exception or a read failure other than
        ' Com01Err.Inv returns -255. Inv gives 15, cancel gives -100 and success gives 0.
        Dim nRet As Integer = -255
        Dim rtn As Com01Def.Com01Err
        Dim strSQL As String
        Dim ds As DataSet = Nothing

        Dim i As Integer
        Dim j As Integer
        Dim bGokei As Boolean
        Dim defGroup As typGrpKey

        defGroup = New typGrpKey()
        Try
            PO_ErrMsg = ""
            'SQL文作成
            strSQL = ""

            strSQL = strSQL & "SELECT "
            strSQL = strSQL & " WK.* "
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " ("
            strSQL = strSQL & "SELECT "
            ' When department journaling is off the column is four spaces, which trims to "" in
            ' the loop, so every row falls in one department block. GROUP BY then leaves the
            ' column out because a constant needs no grouping.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                strSQL = strSQL & " SW.M28_BUGYO_BMN, "
            Else
                strSQL = strSQL & " SPACE(4) AS M28_BUGYO_BMN, "
            End If
            strSQL = strSQL & " SW.DENKU_CD, "
            strSQL = strSQL & " SW.DENKU_RM, "
            strSQL = strSQL & " SW.KNG_FUGO, "
            strSQL = strSQL & " SW.M24_BUGYO_HJO, "
            strSQL = strSQL & " MAX(SW.TEG_NO) AS TEG_NO, "
            strSQL = strSQL & " MAX(SW.TEG_YMD) AS TEG_YMD, "
            strSQL = strSQL & " SW.KARI_KMK, "
            strSQL = strSQL & " SW.KASI_KMK, "
            strSQL = strSQL & " BSM.KARI_BMN_FL AS C83_KARI_BMN_FL, "
            strSQL = strSQL & " BSM.KARI_BMN AS C83_KARI_BMN, "
            strSQL = strSQL & " BSM.KARI_HJO_FL AS C83_KARI_HJO_FL, "
            strSQL = strSQL & " BSM.KARI_TORISK_KBN AS C83_KARI_TORISK_KBN, "
            strSQL = strSQL & " BSM.KASI_BMN_FL AS C83_KASI_BMN_FL, "
            strSQL = strSQL & " BSM.KASI_BMN AS C83_KASI_BMN, "
            strSQL = strSQL & " BSM.KASI_HJO_FL AS C83_KASI_HJO_FL, "
            strSQL = strSQL & " BSM.KASI_TORISK_KBN AS C83_KASI_TORISK_KBN, "
            strSQL = strSQL & " BSM.TEKIYOU AS C83_TEKIYOU, "
            strSQL = strSQL & " BSM.FUSEN_COLOR AS C83_FUSEN_COLOR, "
            strSQL = strSQL & " BSM.FUSEN_MOJI AS C83_FUSEN_MOJI, "

            ' Multiplying the sums by -1 emits each total negated, e.g. KIN summing to 1500
            ' becomes -1500, so red-slip records offset the matching black-slip ones.
            If PI_IsAkaTenki = True Then
                '赤伝起票の場合 符号の反転
                strSQL = strSQL & " SUM(SW.KIN) * -1 AS KIN, "
                strSQL = strSQL & " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                strSQL = strSQL & " SUM(SW.ZEI) * -1 AS ZEI "
            Else
                '黒伝起票
                strSQL = strSQL & " SUM(SW.KIN) AS KIN, "
                strSQL = strSQL & " SUM(SW.ZEIOFF) AS ZEIOFF, "
                strSQL = strSQL & " SUM(SW.ZEI) AS ZEI "
            End If

            strSQL = strSQL & "FROM "
            strSQL = strSQL & " WF23_SIWAKE_NYK AS SW "
            strSQL = strSQL & " INNER JOIN C83_BUGYO AS BSM ON "
            strSQL = strSQL & "  (SW.DENKU_CD = BSM.DENKU_CD AND "
            ' The company code is embedded as a literal with each single quote doubled so it
            ' cannot close the string early.
            strSQL = strSQL & "   BSM.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "
            strSQL = strSQL & "   BSM.TENKI_KBN = " & CStr(4) & ") "
            strSQL = strSQL & "WHERE "
            ' Red-slip output reads only rows whose DATA_KBN is not 0 and black-slip output only
            ' rows with 0, so the two modes read disjoint row sets.
            If PI_IsAkaTenki = True Then
                '赤伝起票の場合 データ区分が黒伝(0) 以外
                strSQL = strSQL & " SW.DATA_KBN <> " & CStr(0) & " "
            Else
                '黒伝起票
                strSQL = strSQL & " SW.DATA_KBN = " & CStr(0) & " "
            End If
            strSQL = strSQL & "GROUP BY "
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then strSQL = strSQL & " SW.M28_BUGYO_BMN, "
            strSQL = strSQL & " SW.DENKU_CD, "
            strSQL = strSQL & " SW.DENKU_RM, "
            strSQL = strSQL & " SW.KNG_FUGO, "
            strSQL = strSQL & " SW.M24_BUGYO_HJO, "
            strSQL = strSQL & " SW.KARI_KMK, "
            strSQL = strSQL & " SW.KASI_KMK, "
            strSQL = strSQL & " BSM.KARI_BMN_FL, "
            strSQL = strSQL & " BSM.KARI_BMN, "
            strSQL = strSQL & " BSM.KARI_HJO_FL, "
            strSQL = strSQL & " BSM.KARI_TORISK_KBN, "
            strSQL = strSQL & " BSM.KASI_BMN_FL, "
            strSQL = strSQL & " BSM.KASI_BMN, "
            strSQL = strSQL & " BSM.KASI_HJO_FL, "
            strSQL = strSQL & " BSM.KASI_TORISK_KBN, "
            strSQL = strSQL & " BSM.TEKIYOU, "
            strSQL = strSQL & " BSM.FUSEN_COLOR, "
            strSQL = strSQL & " BSM.FUSEN_MOJI "
            strSQL = strSQL & ") AS WK "

            ' Filtering on the outer derived table lets the condition test the summed values. A
            ' group is dropped only when KIN, ZEIOFF and ZEI all total 0, and any nonzero sum
            ' keeps it.
            strSQL = strSQL & "WHERE "
            '金額３つがすべて0の場合は出さない
            strSQL = strSQL & " NOT (WK.KIN = 0 AND WK.ZEIOFF = 0 AND WK.ZEI = 0) "

            ' Sorting by department first keeps each department's rows contiguous, which the block
            ' detection in the loop depends on.
            strSQL = strSQL & "ORDER BY "
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                strSQL = strSQL & " WK.M28_BUGYO_BMN, WK.KASI_KMK, WK.DENKU_CD "
            Else
                strSQL = strSQL & " WK.KASI_KMK, WK.DENKU_CD "
            End If

            'SELECT実行
            ds = New DataSet()
            rtn = FK01.gcnnMain.ExecuteAdapter(strSQL, ds, "")
            ' On Com01Err.Inv the message is left empty and 15 is returned, while other failures
            ' keep -255 and get a message. Exit Try still runs the Finally block.
            If rtn <> 0 Then
                If rtn = Com01Def.Com01Err.Inv Then
                    nRet = 15
                Else
                    PO_ErrMsg = "奉行仕訳ワーク(入金)の読み込みに失敗しました。"
                End If
                'Dataset開放は finallyブロックへ
                Exit Try
            End If

            ' i starts at the current last index, so ReDim Preserve keeps existing entries and
            ' adds one slot per result row. With 3 existing entries and 5 rows the upper bound
            ' goes from 2 to 7, and the loop fills indices 3 to 7.
            i = g_NykSiwake.Length - 1
            ReDim Preserve g_NykSiwake(i + ds.Tables(0).Rows.Count)


            ' A value meant to differ from the department read from the first row, so that row
            ' opens a block.
            defGroup.BUKA_BUGYO_BMN = "*---Dummy---*"

            j = 0
            bGokei = False
            Dim bGyakuSiwakeFlg As Boolean      '逆仕訳フラグ
            '読込んだデータを配列にセット
            For k As Integer = 0 To ds.Tables(0).Rows.Count - 1
                Dim row As DataRow = ds.Tables(0).Rows.Item(k)
                ' A department change resets the block header. It sets data number 0 and the total
                ' slip number constant, and the slip date is the end of the range for slip-date
                ' output or a Com06_99toDD conversion of the start otherwise. Partner fields are
                ' cleared.
                If CType(row.Item("M28_BUGYO_BMN"), String).Trim() <> defGroup.BUKA_BUGYO_BMN Then
                    '部門計出力
                    bGokei = True
                    defGroup.DATA_NO = 0
                    defGroup.DEN_NO = C_DEN_NO_TOTAL
                    If g_nSyutuKjn = genmSyutuKjn.DenYmd Then
                        defGroup.DEN_YMD = g_sDenYmdTo.Trim()
                    Else
                        defGroup.DEN_YMD = Com06.Com06_99toDD(g_sDenYmdFr.Trim())
                    End If
                    defGroup.TORISK_CD = ""
                    defGroup.TORISK_RM = ""
                    defGroup.TOKSK_BUGYO_TORISK = ""
                    defGroup.SIRSK_BUGYO_TORISK = ""
                    defGroup.BUKA_BUGYO_BMN = CType(row.Item("M28_BUGYO_BMN"), String).Trim()

                    ' Before the new block starts, the last record of the previous block (still at
                    ' index i) is set to "*" if that block held one record, otherwise " ". j
                    ' counts the records in the current block.
                    If j > 0 Then
                        If j = 1 Then
                            'データが1件のみだった場合は、仕訳枠単位を"*"にする
                            g_NykSiwake(i).DENPYO_FL = "*"
                        Else
                            g_NykSiwake(i).DENPYO_FL = " "
                        End If
                    End If
                    j = 0
                End If
                '逆仕訳チェック
                If CType(row.Item("KNG_FUGO"), Integer) = -1 Then
                    ' A KNG_FUGO of -1 marks the row to be turned into a reverse entry once all
                    ' its fields are filled.
                    bGyakuSiwakeFlg = True
                Else
                    bGyakuSiwakeFlg = False
                End If

                i += 1
                j += 1
                With g_NykSiwake(i)
                    ' Only the first record of each block is flagged "*", because bGokei is
                    ' cleared after every row.
                    If bGokei = True Then
                        .DENPYO_FL = "*"
                    Else
                        .DENPYO_FL = " "
                    End If
                    .DATA_NO = defGroup.DATA_NO
                    .DENPYO_YMD = defGroup.DEN_YMD
                    .DENPYO_NO = defGroup.DEN_NO
                    .KARI_KMK = CType(row.Item("KARI_KMK"), String).Trim()
                    ' The sub-account comes from M24_BUGYO_HJO only when the C83 flag is 1,
                    ' otherwise it is blank. The credit side uses the same rule with its own flag.
                    If CType(row.Item("C83_KARI_HJO_FL"), Integer) = 1 Then
                        .KARI_HJO = CType(row.Item("M24_BUGYO_HJO"), String).Trim()
                    Else
                        .KARI_HJO = ""
                    End If
                    ' With flag 1 the debit department is the current block's department,
                    ' otherwise it is the fixed department from C83. It is blank when department
                    ' journaling is off.
                    If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        If CType(row.Item("C83_KARI_BMN_FL"), Integer) = 1 Then
                            .KARI_BMN = defGroup.BUKA_BUGYO_BMN
                        Else
                            .KARI_BMN = CType(row.Item("C83_KARI_BMN"), String).Trim()
                        End If
                    Else
                        .KARI_BMN = ""
                    End If
                    ' The debit and credit sides both carry the same KIN total, so each record
                    ' balances.
                    .KARI_GAK = CType(row.Item("KIN"), Decimal)

                    '仮借消費税の設定     伝区
                    Select Case (CType(row.Item("DENKU_CD"), String).Trim)
                        ' Only these slip categories carry tax on the debit side, with calculation
                        ' type "2". Every other category gets debit tax 0 and type "1", and the
                        ' credit side always gets tax 0.
                        Case "611", "617", "618", "681", _
                              "687", "61Y", "61Z"
                            '仮借消費税の設定
                            .KARI_ZEI = CType(row.Item("ZEI"), Decimal)
                            .KARI_ZEIKEISAN = "2"
                        Case Else
                            .KARI_ZEI = 0
                            .KARI_ZEIKEISAN = "1"
                    End Select
                    .KARI_ZEIKBN = "    "
                    .KARI_ZEISYUBETSU = ""
                    .KARI_ZEIRIT = ""
                    .KARI_TORISK = ""
                    .KASI_KMK = CType(row.Item("KASI_KMK"), String).Trim()
                    If CType(row.Item("C83_KASI_HJO_FL"), Integer) = 1 Then
                        .KASI_HJO = CType(row.Item("M24_BUGYO_HJO"), String).Trim()
                    Else
                        .KASI_HJO = ""
                    End If
                    If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        If CType(row.Item("C83_KASI_BMN_FL"), Integer) = 1 Then
                            .KASI_BMN = defGroup.BUKA_BUGYO_BMN
                        Else
                            .KASI_BMN = CType(row.Item("C83_KASI_BMN"), String).Trim()
                        End If
                    Else
                        .KASI_BMN = ""
                    End If
                    .KASI_GAK = CType(row.Item("KIN"), Decimal)
                    .KASI_ZEI = 0
                    .KASI_ZEIKEISAN = "1"
                    .KASI_ZEIKBN = "    "
                    .KASI_ZEISYUBETSU = ""
                    .KASI_ZEIRIT = ""
                    .KASI_TORISK = ""

                    '奉行の摘要を取得します.
                    .TEKIYOU = CType(row.Item("C83_TEKIYOU"), String).Trim()
                    ' When C83 gives no description, one is built from the category name and the
                    ' last four characters of the range dates. For slip-date output both ends of
                    ' the range are used, and otherwise only the converted start date is used.
                    If .TEKIYOU = "" Then
                        If g_nSyutuKjn = genmSyutuKjn.DenYmd Then
                            .TEKIYOU = Right(g_sDenYmdFr, 4) & "～" & Right(g_sDenYmdTo, 4) & " " & CType(row.Item("DENKU_RM"), String).Trim()
                        Else
                            .TEKIYOU = Right(Com06.Com06_99toDD(g_sDenYmdFr), 4) & " " & CType(row.Item("DENKU_RM"), String).Trim()
                        End If
                    End If
                    .FUSEN_COLOR = CType(row.Item("C83_FUSEN_COLOR"), Integer)
                    .FUSEN_MOJI = CType(row.Item("C83_FUSEN_MOJI"), String).Trim()

                    .GyakuSiwakeFlg = bGyakuSiwakeFlg       '逆仕訳フラグセット
                    ' GyakuSiwake receives the record only after every field above is set, so it
                    ' works on the complete record.
                    If g_NykSiwake(i).GyakuSiwakeFlg Then
                        '逆仕訳設定
                        Call GyakuSiwake(g_NykSiwake(i))
                    End If

                End With
                bGokei = False

                ' Progress moves from PbrVal toward PbrVal+100 in proportion to rows done; with 4
                ' rows the second row shows PbrVal + 50. DoEvents lets the cancel button be
                ' handled between rows.
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, _
                                      m_Step_ReadWk.PbrVal + CInt(((k + 1) * 100) / ds.Tables(0).Rows.Count), _
                                      m_Step_ReadWk.PbrMax)
                Application.DoEvents()
                '中止が押された場合
                If PI_frmSyori.CancelClicked = True Then
                    ' On cancel, records already appended stay in g_NykSiwake and -100 is
                    ' returned.
                    nRet = -100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next

            ' After the loop the final block gets the same closing rule that a department change
            ' applies.
            If j > 0 Then
                If j = 1 Then
                    'データが1件のみだった場合は、仕訳枠単位を"*"にする
                    g_NykSiwake(i).DENPYO_FL = "*"
                Else
                    g_NykSiwake(i).DENPYO_FL = " "
                End If
            End If

            nRet = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message carries its declaring
            ' type and method name.
            Dim st As New StackTrace()
            'スタックトレースの0番目のフレームは常にこのメソッドにあたる
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                 sf.GetMethod().ReflectedType.ToString() & vbCrLf & _
                 sf.GetMethod().Name

        Finally
            Try
                'Dataset開放
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
            ' Runs on every exit path, so the step's progress base always advances by 100 for the
            ' next step, even after an error or a cancel.
            m_Step_ReadWk.PbrVal = m_Step_ReadWk.PbrVal + 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, _
                                         m_Step_ReadWk.PbrVal, _
                                         m_Step_ReadWk.PbrMax)
        End Try

        ReadWkData_Nyk_4_Gokei = nRet

    End Function
#End Region

End Module
