' Reads the grouped sales journal work data for the day-group transfer mode and appends it as
' journal entries to the shared g_UriSiwake array. ReadWkData_Uri_2_DayGrp builds one SQL query
' that sums WF21_SIWAKE_URI per date, optional department, slip kind and account. It fills each
' entry from a grouped row and its C81_YAYOI settings, then marks where the entry sits within its
' date/department group. It relies on module state set elsewhere: gunySIWAKE_BMN, gstrKaiCd,
' g_nUriTenkiKbn, gcnnMain and the m_Step_ReadWk progress step. Each call adds its rows after
' whatever g_UriSiwake already holds instead of replacing it.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model

Imports FKCom.FK01
Imports FKCom.DB
Imports FKCom.Util
Imports FKCom

Partial Module MDL_F21_001

    '================================================================================
    ' 定数
    '================================================================================
    '伝票内訳NO

    Private Const C_DEN_NO_TOTAL As Integer = 9999      'データNo（仮伝票）

    '================================================================================
    ' 変数
    '================================================================================
    '売上仕訳

    '================================================================================
    ' 処理ステップ定義
    '================================================================================
    '売上読込

    '································································································
    '売上ワーク読込（日付グループ）
    '································································································
    Private Function ReadWkData_Uri_2_DayGrp(ByRef PI_frmSyori As FRM_COM09_001, ByVal PI_IsAkaTenki As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Result codes: -255 stays for a failed query that sets a message and for any caught
        ' exception, 15 for an Inv result from the adapter, -100 for a cancel and 0 for success.
        ReadWkData_Uri_2_DayGrp = -255

        Dim uErr As Com01Def.Com01Err
        Dim cmb As New System.Text.StringBuilder
        Dim dsWk As DataSet = Nothing

        Dim nIx As Integer
        Dim i As Integer

        Dim bIsTotal As Boolean

        ' Holds the current group's key and slip numbering; only DEN_YMD and BUKA_YAYOI_BMN decide
        ' when a new group starts, and the other members are reset with each group.
        Dim tGrpKey As typGrpKey
        tGrpKey = New typGrpKey

        Try

            PO_ErrMsg = ""
            cmb.Length = 0

            cmb.AppendLine("SELECT ")
            cmb.AppendLine(" WK.* ")
            cmb.AppendLine("FROM ")
            cmb.AppendLine(" (")
            cmb.AppendLine("SELECT ")
            cmb.AppendLine(" SW.DEN_YMD, ")
            ' With departments on, the department is selected and grouped. Otherwise a constant
            ' 24-space column keeps the name M28_YAYOI_BMN, so the loop can read it either way;
            ' after Trim every row then has the same empty department, and groups split by date
            ' only.
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                cmb.AppendLine(" SW.M28_YAYOI_BMN, ")
            Else
                cmb.AppendLine(" SPACE(24) AS M28_YAYOI_BMN, ")
            End If
            cmb.AppendLine(" SW.DENKU_CD, ")
            cmb.AppendLine(" SW.DENKU_RM, ")
            cmb.AppendLine(" SW.ZEIDEN_FL, ")
            cmb.AppendLine(" SW.GENKAKE_FL, ")
            cmb.AppendLine(" SW.SUR_FUGO, ")
            cmb.AppendLine(" SW.TANKA_FUGO, ")
            cmb.AppendLine(" SW.KNG_FUGO, ")
            cmb.AppendLine(" SW.KAZEI_CD, ")
            cmb.AppendLine(" SW.ZEIRIT, ")
            cmb.AppendLine(" SW.KARI_KMK, ")
            cmb.AppendLine(" SW.KASI_KMK, ")
            cmb.AppendLine(" SW.KASI_HJO, ")
            ' ISNULL turns a missing M01_KAZEI_HD match into 0, so CInt(ZEIRIT_KBN) in the loop
            ' never meets DBNull.
            cmb.AppendLine(" ISNULL(M01H.ZEIRIT_KBN,0) AS ZEIRIT_KBN, ")
            cmb.AppendLine(" YSM.KARI_HJO_FL AS C81_KARI_HJO_FL, ")
            cmb.AppendLine(" YSM.KARI_HJO AS C81_KARI_HJO, ")
            cmb.AppendLine(" YSM.KARI_BMN_FL AS C81_KARI_BMN_FL, ")
            cmb.AppendLine(" YSM.KARI_BMN AS C81_KARI_BMN, ")
            cmb.AppendLine(" YSM.KARI_ZEIKBN AS C81_KARI_ZEIKBN, ")
            cmb.AppendLine(" YSM.KASI_BMN_FL AS C81_KASI_BMN_FL, ")
            cmb.AppendLine(" YSM.KASI_BMN AS C81_KASI_BMN, ")
            cmb.AppendLine(" YSM.KASI_ZEIKBN AS C81_KASI_ZEIKBN, ")
            cmb.AppendLine(" YSM.TEKIYOU AS C81_TEKIYOU, ")
            cmb.AppendLine(" YSM.TORI_TYPE AS C81_TORI_TYPE, ")
            cmb.AppendLine(" YSM.SEISEIMOTO AS C81_SEISEIMOTO, ")
            cmb.AppendLine(" YSM.MEMO AS C81_MEMO, ")
            cmb.AppendLine(" YSM.FUSEN1 AS C81_FUSEN1, ")
            cmb.AppendLine(" YSM.FUSEN2 AS C81_FUSEN2, ")
            cmb.AppendLine(" YSM.TYOUSEI AS C81_TYOUSEI, ")
            cmb.AppendLine(" YSM.KARI_ZEI_ZERO_FL AS C81_KARI_ZEI_ZERO_FL, ")
            cmb.AppendLine(" YSM.KASI_ZEI_ZERO_FL AS C81_KASI_ZEI_ZERO_FL, ")

            '(赤)伝票の場合 -1倍
            If PI_IsAkaTenki = True Then
                ' A red-slip run negates every summed amount, so a group totalling 1000 is read as
                ' -1000 and the entries carry the opposite sign.
                cmb.AppendLine(" SUM(SW.KIN) * -1 AS KIN, ")
                cmb.AppendLine(" SUM(SW.ZEIOFF) * -1 AS ZEIOFF, ")
                cmb.AppendLine(" SUM(SW.ZEI) * -1 AS ZEI, ")
                cmb.AppendLine(" SUM(SW.IKKATUZEI) * -1 AS IKKATUZEI, ")
                cmb.AppendLine(" SUM(SW.KARI_GAK) * -1 AS KARI_GAK, ")
                cmb.AppendLine(" SUM(SW.KARI_ZEI) * -1 AS KARI_ZEI, ")
                cmb.AppendLine(" SUM(SW.KASI_GAK) * -1 AS KASI_GAK, ")
                cmb.AppendLine(" SUM(SW.KASI_ZEI) * -1 AS KASI_ZEI ")
            Else
                cmb.AppendLine(" SUM(SW.KIN) AS KIN, ")
                cmb.AppendLine(" SUM(SW.ZEIOFF) AS ZEIOFF, ")
                cmb.AppendLine(" SUM(SW.ZEI) AS ZEI, ")
                cmb.AppendLine(" SUM(SW.IKKATUZEI) AS IKKATUZEI, ")
                cmb.AppendLine(" SUM(SW.KARI_GAK) AS KARI_GAK, ")
                cmb.AppendLine(" SUM(SW.KARI_ZEI) AS KARI_ZEI, ")
                cmb.AppendLine(" SUM(SW.KASI_GAK) AS KASI_GAK, ")
                cmb.AppendLine(" SUM(SW.KASI_ZEI) AS KASI_ZEI ")
            End If

            cmb.AppendLine("FROM ")
            cmb.AppendLine(" WF21_SIWAKE_URI AS SW ")
            ' Inner join: a work row is read only if its DENKU_CD has a C81_YAYOI setting for this
            ' company in the day-group transfer mode. Quotes in the company code are doubled
            ' before it is placed in the SQL.
            cmb.AppendLine(" INNER JOIN C81_YAYOI AS YSM ON ")
            cmb.AppendLine("  (SW.DENKU_CD = YSM.DENKU_CD AND ")
            cmb.AppendLine("   YSM.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND ")
            cmb.AppendLine("   YSM.TENKI_KBN = " & genmTenkiKbn.DayGrp & ") ")
            ' The left join keeps work rows that have no tax header.
            cmb.AppendLine(" LEFT JOIN M01_KAZEI_HD AS M01H ON ")
            cmb.AppendLine("  (SW.KAZEI_CD = M01H.KAZEI ) ")


            cmb.AppendLine("WHERE ")
            ' Only rows with KEIJO_FL Sumi are read. The next condition drops tax lines (ZEIDEN_FL
            ' ZeiLine) when TAX_PROC_FL is one of the two outside-tax modes.
            cmb.AppendLine(" SW.KEIJO_FL = " & genmKeijoFl.Sumi & " AND ")
            '消費税集計区分による絞込み
            cmb.AppendLine(" NOT (SW.TAX_PROC_FL IN ( " & genmTaxProcFl.DenSoto & ", " & genmTaxProcFl.DenMeisaiSoto & ") AND SW.ZEIDEN_FL = " & genmZeidenFl.ZeiLine & ") AND ")

            'データ区分による絞込み
            If PI_IsAkaTenki = True Then
                '赤伝
                cmb.AppendLine(" SW.DATA_KBN <> " & enmDataKbn.Tenki & " ")
            Else
                '黒伝
                cmb.AppendLine(" SW.DATA_KBN = " & enmDataKbn.Tenki & " ")
            End If

            '仕訳情報をグループ化
            cmb.AppendLine("GROUP BY ")
            ' GROUP BY must list every column that is not summed; the department is added only
            ' when it was selected above, so both branches stay in step.
            cmb.AppendLine(" SW.DEN_YMD, ")
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                cmb.AppendLine(" SW.M28_YAYOI_BMN, ")
            End If
            cmb.AppendLine(" SW.DENKU_CD, ")
            cmb.AppendLine(" SW.DENKU_RM, ")
            cmb.AppendLine(" SW.ZEIDEN_FL, ")
            cmb.AppendLine(" SW.GENKAKE_FL, ")
            cmb.AppendLine(" SW.SUR_FUGO, ")
            cmb.AppendLine(" SW.TANKA_FUGO, ")
            cmb.AppendLine(" SW.KNG_FUGO, ")
            cmb.AppendLine(" SW.KAZEI_CD, ")
            cmb.AppendLine(" SW.ZEIRIT, ")
            cmb.AppendLine(" SW.KARI_KMK, ")
            cmb.AppendLine(" SW.KASI_KMK, ")
            cmb.AppendLine(" SW.KASI_HJO, ")
            cmb.AppendLine(" M01H.ZEIRIT_KBN, ")
            cmb.AppendLine(" YSM.KARI_ZEI_ZERO_FL, ")
            cmb.AppendLine(" YSM.KASI_ZEI_ZERO_FL, ")
            cmb.AppendLine(" YSM.KARI_HJO_FL, ")
            cmb.AppendLine(" YSM.KARI_HJO, ")
            cmb.AppendLine(" YSM.KARI_BMN_FL, ")
            cmb.AppendLine(" YSM.KARI_BMN, ")
            cmb.AppendLine(" YSM.KARI_ZEIKBN, ")
            cmb.AppendLine(" YSM.KASI_BMN_FL, ")
            cmb.AppendLine(" YSM.KASI_BMN, ")
            cmb.AppendLine(" YSM.KASI_ZEIKBN, ")
            cmb.AppendLine(" YSM.TEKIYOU, ")
            cmb.AppendLine(" YSM.TORI_TYPE, ")
            cmb.AppendLine(" YSM.SEISEIMOTO, ")
            cmb.AppendLine(" YSM.MEMO, ")
            cmb.AppendLine(" YSM.FUSEN1, ")
            cmb.AppendLine(" YSM.FUSEN2, ")
            cmb.AppendLine(" YSM.TYOUSEI ")
            cmb.AppendLine(") AS WK ")
            cmb.AppendLine("WHERE ")
            ' Drops groups whose four sums all come to zero, for example +500 and -500 in the same
            ' group, so no entry has only zero amounts.
            cmb.AppendLine(" NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) ")
            cmb.AppendLine("ORDER BY ")
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                ' Date, then department, comes first so that the rows of one group are adjacent,
                ' which the group-change test in the loop depends on; within a group, rows follow
                ' debit account and then DENKU_CD.
                cmb.AppendLine(" WK.DEN_YMD, WK.M28_YAYOI_BMN, WK.KARI_KMK, WK.DENKU_CD ")
            Else
                cmb.AppendLine(" WK.DEN_YMD, WK.KARI_KMK, WK.DENKU_CD ")
            End If


            dsWk = New DataSet
            ' On an Inv result the function returns 15 and leaves the message empty; any other
            ' failure keeps -255 and sets the message.
            uErr = gcnnMain.ExecuteAdapter(cmb.ToString, dsWk, "")
            If uErr <> Com01Def.Com01Err.OK Then
                If uErr = Com01Def.Com01Err.Inv Then
                    ReadWkData_Uri_2_DayGrp = 15
                Else
                    PO_ErrMsg = "弥生仕訳ワーク(売上)の読み込みに失敗しました。"
                End If
                Exit Function
            End If

            'ワーク内に伝票情報が存在する場合
            nIx = g_UriSiwake.Length - 1    '配列の要素数(既に何かが存在する場合)
            ' nIx is the old last index, so the new upper bound adds exactly one slot per row:
            ' with 3 entries (0..2) and 5 rows the bound becomes 7, and the new entries fill 3..7.
            ' With an empty array nIx is -1 and the bound is Count - 1.
            ReDim Preserve g_UriSiwake(nIx + dsWk.Tables(0).Rows.Count)

            '開始
            tGrpKey.DEN_YMD = "*---Dummy---*"
            ' Dummy values that trimmed data will not equal, so the first row always opens a
            ' group.
            tGrpKey.BUKA_YAYOI_BMN = "*---Dummy---*"

            'データ行No
            i = 0
            ' i counts the entries written for the current group; bIsTotal is true only while the
            ' first row of a group is being written.
            bIsTotal = False

            For iRow As Integer = 0 To dsWk.Tables(0).Rows.Count - 1
                Dim drRow As DataRow = dsWk.Tables(0).Rows(iRow)
                With drRow
                    '比較用項目を比較
                    'グループキーが前行と異なる場合
                    If .Item("DEN_YMD").ToString.Trim <> tGrpKey.DEN_YMD _
                    OrElse .Item("M28_YAYOI_BMN").ToString.Trim <> tGrpKey.BUKA_YAYOI_BMN Then
                        '合計フラグON
                        bIsTotal = True
                        '初期化
                        '伝票NO
                        tGrpKey.DATA_NO = 0
                        ' Every group gets DATA_NO 0 and slip number 9999, the same value as
                        ' C_DEN_NO_TOTAL, so all entries from this function carry those numbers.
                        tGrpKey.DEN_NO = 9999
                        '日付
                        tGrpKey.DEN_YMD = .Item("DEN_YMD").ToString.Trim

                        tGrpKey.TORISK_CD = ""
                        ' TAX_PROC_FL is reset to -1 on every group change and is not set anywhere
                        ' else here, so GetKasiZeiKbn always receives -1 from this function.
                        tGrpKey.TAX_PROC_FL = -1
                        tGrpKey.TORISK_YAYOI_HJO = ""
                        tGrpKey.BUKA_YAYOI_BMN = .Item("M28_YAYOI_BMN").ToString.Trim

                        ' Closes the previous group before the new one starts. nIx still points at
                        ' its last entry, which gets ALONE if the group had one row and LAST
                        ' otherwise, overwriting FIRST or MIDDLE. A 3-row group ends up FIRST,
                        ' MIDDLE, LAST; a 1-row group ends up ALONE.
                        If i > 0 Then
                            '直前に仕訳があれば終了にする
                            If i = 1 Then
                                g_UriSiwake(nIx).SIKIBETU_FL = C_SIKIBETU_FL_ALONE
                            Else
                                g_UriSiwake(nIx).SIKIBETU_FL = C_SIKIBETU_FL_LAST
                            End If
                        End If

                        i = 0
                    End If

                    '逆仕訳フラグをセット
                    Dim bIsGyakuSiwake As Boolean
                    ' An entry is reversed when the quantity and unit price signs are opposite
                    ' (their product is -1), or when both are 0 and the amount sign is -1. For
                    ' example, signs 1 and -1 reverse; 0, 0 and -1 reverse; -1 and -1 do not.
                    If CInt(.Item("SUR_FUGO")) * CInt(.Item("TANKA_FUGO")) = -1 Then
                        bIsGyakuSiwake = True
                    ElseIf (CInt(.Item("SUR_FUGO")) = 0) _
                        AndAlso (CInt(.Item("TANKA_FUGO")) = 0) _
                        AndAlso (CInt(.Item("KNG_FUGO")) = -1) Then
                        bIsGyakuSiwake = True
                    Else
                        bIsGyakuSiwake = False
                    End If

                    '弥生仕訳構造体にセット
                    nIx = nIx + 1
                    i = i + 1

                    With g_UriSiwake(nIx)
                        '内訳フラグ
                        If bIsTotal Then
                            .SIKIBETU_FL = C_SIKIBETU_FL_FIRST
                        Else
                            .SIKIBETU_FL = C_SIKIBETU_FL_MIDDLE
                        End If

                        '仕訳データNo
                        .DATA_NO = tGrpKey.DATA_NO
                        '伝票No
                        .DENPYO_NO = tGrpKey.DEN_NO.ToString
                        '決算
                        .KESSAN = Space(4)
                        '伝票日付
                        .DENPYO_YMD = tGrpKey.DEN_YMD
                        '借方勘定科目
                        .KARI_KMK = drRow.Item("KARI_KMK").ToString.Trim
                        '借方補助科目
                        .KARI_HJO = ""
                        '借方部門
                        If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                            ' Flag 1 takes the group's department from the work data; otherwise
                            ' the fixed department from the C81_YAYOI setting is used. With
                            ' departments off the field stays blank.
                            If CInt(drRow.Item("C81_KARI_BMN_FL")) = 1 Then
                                .KARI_BMN = Trim(tGrpKey.BUKA_YAYOI_BMN)
                            Else
                                .KARI_BMN = drRow.Item("C81_KARI_BMN").ToString.Trim
                            End If
                        Else
                            .KARI_BMN = ""
                        End If
                        '借方税区分
                        .KARI_ZEIKBN = "対象外"
                        '借方金額
                        .KARI_GAK = CDec(drRow.Item("KARI_GAK"))
                        '借方税額
                        If CInt(drRow.Item("C81_KARI_ZEI_ZERO_FL")) = 0 Then
                            ' A non-zero zero-tax flag in the setting forces the tax amount to 0
                            ' while the amount itself is kept.
                            .KARI_ZEI = CDec(drRow.Item("KARI_ZEI"))
                        Else
                            .KARI_ZEI = 0
                        End If
                        '貸方科目コード
                        .KASI_KMK = drRow.Item("KASI_KMK").ToString.Trim
                        '貸方補助科目コード
                        .KASI_HJO = drRow.Item("KASI_HJO").ToString.Trim

                        '貸方部門
                        If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                            ' Same department rule as the debit side. The credit tax kind below
                            ' then comes from GetKasiZeiKbn, using the tax rate kind, rate,
                            ' tax-line flag and reverse flag of this row.
                            If CInt(drRow.Item("C81_KASI_BMN_FL")) = 1 Then
                                .KASI_BMN = Trim(tGrpKey.BUKA_YAYOI_BMN)
                            Else
                                .KASI_BMN = drRow.Item("C81_KASI_BMN").ToString.Trim
                            End If
                        Else
                            .KASI_BMN = ""
                        End If
                        '貸方税区分
                        .KASI_ZEIKBN = GetKasiZeiKbn(g_nUriTenkiKbn, _
                                                     tGrpKey.TAX_PROC_FL, _
                                                     CInt(drRow.Item("ZEIRIT_KBN")), _
                                                     CInt(drRow.Item("ZEIRIT")), _
                                                     CType(CInt(drRow.Item("ZEIDEN_FL")), genmZeidenFl), _
                                                     bIsGyakuSiwake)
                        '貸方金額
                        .KASI_GAK = CDec(drRow.Item("KASI_GAK"))
                        '貸方税額
                        If CInt(drRow.Item("C81_KASI_ZEI_ZERO_FL")) = 0 Then
                            .KASI_ZEI = CDec(drRow.Item("KASI_ZEI"))
                        Else
                            .KASI_ZEI = 0
                        End If
                        '摘要
                        '（弥生設定マスタに存在していれば、そちらを採用し
                        ' 存在しないならば伝票日付＋伝票摘要 を採用）
                        .TEKIYOU = drRow.Item("C81_TEKIYOU").ToString.Trim
                        ' When the setting has no description text, the description becomes the
                        ' slip date formatted with slashes, a space, and the slip kind remark.
                        If .TEKIYOU = "" Then
                            .TEKIYOU = Com06.ToYMDFormat(tGrpKey.DEN_YMD, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & " " & drRow.Item("DENKU_RM").ToString.Trim
                        End If
                        '番号
                        .BANGOU = Space(10)
                        '期日
                        .KIJITU = Space(10)
                        '取引形態
                        .TORI_TYPE = CInt(drRow.Item("C81_TORI_TYPE"))
                        '生成元
                        .SEISEIMOTO = drRow.Item("C81_SEISEIMOTO").ToString.Trim
                        'メモ
                        .MEMO = drRow.Item("C81_MEMO").ToString.Trim
                        'ふせん
                        .FUSEN1 = CInt(drRow.Item("C81_FUSEN1"))
                        .FUSEN2 = CInt(drRow.Item("C81_FUSEN2"))
                        '調整ありなし
                        .TYOUSEI = drRow.Item("C81_TYOUSEI").ToString.Trim

                        ' The flag is stored on the entry, and GyakuSiwake is called only after
                        ' every field is filled, so it receives the completed entry.
                        .GyakuSiwakeFlg = bIsGyakuSiwake

                        '逆仕訳処理呼出
                        If g_UriSiwake(nIx).GyakuSiwakeFlg Then
                            Call GyakuSiwake(g_UriSiwake(nIx))
                        End If

                    End With

                    ' Cleared so that later rows of the same group are written as MIDDLE.
                    bIsTotal = False

                    ' 処理中表示
                    PI_frmSyori.ShowProgress( _
                                m_Step_ReadWk.StepNo, _
                                m_Step_ReadWk.PbrVal + CInt(((iRow + 1) * 100) / CDbl(dsWk.Tables(0).Rows.Count)), _
                                m_Step_ReadWk.PbrMax)
                    ' Progress adds this row's share of 100 to the step's PbrVal without changing
                    ' PbrVal itself: with 4 rows, the 2nd row shows PbrVal + 50. DoEvents lets the
                    ' form repaint and register a cancel click before the check below.
                    Call System.Windows.Forms.Application.DoEvents()

                    ' 処理中止ボタンチェック
                    If PI_frmSyori.CancelClicked = True Then
                        ' On cancel, the entries already written and the extra slots stay in
                        ' g_UriSiwake, and the Finally block still runs.
                        ReadWkData_Uri_2_DayGrp = -100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Function
                    End If
                End With

            Next

            ' Closes the final group by the same ALONE/LAST rule used on a group change; with no
            ' rows, i is 0 and nothing is marked.
            If i > 0 Then
                '直前に仕訳があれば終了にする
                If i = 1 Then
                    g_UriSiwake(nIx).SIKIBETU_FL = C_SIKIBETU_FL_ALONE
                Else
                    g_UriSiwake(nIx).SIKIBETU_FL = C_SIKIBETU_FL_LAST
                End If
            End If

            ReadWkData_Uri_2_DayGrp = 0

        Catch ex As Exception
            ' Frame 0 of StackTrace(0) is this function, so the message names this module and
            ' method; the result stays -255.
            Dim objStackTrace As New System.Diagnostics.StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        objStackTrace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        objStackTrace.GetFrame(0).GetMethod.Name()
            Exit Function

        Finally
            Try
                ' Disposal sits in Finally so that it runs on every exit path. The inner Try
                ' discards disposal errors so the progress update below still runs.
                If dsWk IsNot Nothing Then
                    dsWk.Dispose()
                    dsWk = Nothing
                End If
            Catch obex As Exception
            End Try

            ' PbrVal advances by 100 on every exit, including errors and cancel, so this step
            ' always counts as finished within its share of the progress bar.
            m_Step_ReadWk.PbrVal = m_Step_ReadWk.PbrVal + 100
            Call PI_frmSyori.ShowProgress( _
                        m_Step_ReadWk.StepNo, _
                        m_Step_ReadWk.PbrVal, _
                        m_Step_ReadWk.PbrMax)
        End Try

    End Function

End Module
