' Reads summed sales journal rows from WF21_SIWAKE_URI, joined with the C81_YAYOI mapping and
' M01_KAZEI_HD, and appends one entry per returned row to the shared g_UriSiwake array. Rows come
' back sorted by customer, tax processing flag and, when departments are used, department. The
' loop treats each run of equal keys as a group and marks its entries first, middle, last or alone
' through SIKIBETU_FL. PI_IsAkaTenki chooses between non-Tenki data with every amount negated and
' Tenki data as stored. Progress goes to step m_Step_ReadWk of the form, and cancel is checked
' after each row.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports VBReport.Document

Imports FarPoint.Win.Spread.CellType
Imports System.Text
Partial Module MDL_F21_001


#Region "データ構造宣言"

#End Region

#Region "グローバル変数"

#End Region

#Region " ワークプレースへの売上データ読込処理 "
    ''--------------------------------------------------------------------
    ''機能：弥生仕訳ワークへの売上データ読込処理
    ''   ：弥生仕訳情報をもとにグループ化する
    ''-------------------------------------------------------------------
    Private Function ReadWkData_Uri_3_ToriskGrp(ByRef PI_frmSyori As FRM_COM09_001, ByVal PI_IsAkaTenki As Boolean, ByRef PO_ErrMsg As String) As Int32

        Const msModuleName As String = "Fk_ReadWkData_Uri_3_ToriskGrp"

        ' Starts at -255, so a failed query without Inv and any caught exception both return -255
        ' with PO_ErrMsg set; success is 0, Inv is 15 and cancel is -100.
        Dim intRet As Int32 = -255

        Dim stbSql As New StringBuilder        ' SQL文格納
        Dim objDs As DataSet = Nothing              ' データセット

        Dim errFlg As Com01Def.Com01Err

        Dim intIdx As Int32

        Dim intWork As Int32

        ' Holds the key of the current group plus the header values (data no, slip no, date,
        ' sub-account, department) copied into every entry of that group.
        Dim udtTorisk As New typGrpKey

        ' True only while the first row after a key change is being written; reset at the end of
        ' each row.
        Dim bolSikiFirst As Boolean
        Dim intDenGyoCnt As Int32

        Try

            PO_ErrMsg = ""

#Region "弥生仕訳情報を付加した売上データを取得する"

            stbSql.Length = 0

            stbSql.AppendLine("SELECT ")
            stbSql.AppendLine(" WK.* ")
            stbSql.AppendLine("FROM ")
            stbSql.AppendLine(" (")
            stbSql.AppendLine("SELECT ")
            stbSql.AppendLine(" SW.TOKSK_CD, ")
            stbSql.AppendLine(" SW.TAX_PROC_FL, ")
            stbSql.AppendLine(" SW.M32_YAYOI_HJO, ")


            ' Without departments a constant of 24 spaces is selected, so M28_YAYOI_BMN still
            ' exists in the result but trims to empty on every row and never splits a group.
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                stbSql.AppendLine(" SW.M28_YAYOI_BMN, ")
            Else
                ' 部門を使用しない場合は空白を抽出する
                stbSql.AppendLine(" SPACE(24) AS M28_YAYOI_BMN, ")
            End If

            stbSql.AppendLine(" SW.DENKU_CD, ")
            stbSql.AppendLine(" SW.DENKU_RM, ")
            stbSql.AppendLine(" SW.ZEIDEN_FL, ")
            stbSql.AppendLine(" SW.GENKAKE_FL, ")
            stbSql.AppendLine(" SW.SUR_FUGO, ")
            stbSql.AppendLine(" SW.TANKA_FUGO, ")
            stbSql.AppendLine(" SW.KNG_FUGO, ")
            stbSql.AppendLine(" SW.KAZEI_CD, ")
            stbSql.AppendLine(" SW.ZEIRIT, ")
            stbSql.AppendLine(" SW.KARI_KMK, ")
            stbSql.AppendLine(" SW.KASI_KMK, ")
            stbSql.AppendLine(" SW.KASI_HJO, ")
            ' The LEFT JOIN leaves ZEIRIT_KBN null when no tax master row matches; ISNULL makes it
            ' 0 so the CInt conversion before GetKasiZeiKbn does not meet DBNull.
            stbSql.AppendLine(" ISNULL(M01H.ZEIRIT_KBN,0) AS ZEIRIT_KBN, ")
            stbSql.AppendLine(" YSM.KARI_HJO_FL AS C81_KARI_HJO_FL, ")
            stbSql.AppendLine(" YSM.KARI_HJO AS C81_KARI_HJO, ")
            stbSql.AppendLine(" YSM.KARI_BMN_FL AS C81_KARI_BMN_FL, ")
            stbSql.AppendLine(" YSM.KARI_BMN AS C81_KARI_BMN, ")
            stbSql.AppendLine(" YSM.KARI_ZEIKBN AS C81_KARI_ZEIKBN, ")
            stbSql.AppendLine(" YSM.KASI_BMN_FL AS C81_KASI_BMN_FL, ")
            stbSql.AppendLine(" YSM.KASI_BMN AS C81_KASI_BMN, ")
            stbSql.AppendLine(" YSM.KASI_ZEIKBN AS C81_KASI_ZEIKBN, ")
            stbSql.AppendLine(" YSM.TEKIYOU AS C81_TEKIYOU, ")
            stbSql.AppendLine(" YSM.TORI_TYPE AS C81_TORI_TYPE, ")
            stbSql.AppendLine(" YSM.SEISEIMOTO AS C81_SEISEIMOTO, ")
            stbSql.AppendLine(" YSM.MEMO AS C81_MEMO, ")
            stbSql.AppendLine(" YSM.FUSEN1 AS C81_FUSEN1, ")
            stbSql.AppendLine(" YSM.FUSEN2 AS C81_FUSEN2, ")
            stbSql.AppendLine(" YSM.TYOUSEI AS C81_TYOUSEI, ")

            stbSql.AppendLine(" YSM.KARI_ZEI_ZERO_FL AS C81_KARI_ZEI_ZERO_FL, ")
            stbSql.AppendLine(" YSM.KASI_ZEI_ZERO_FL AS C81_KASI_ZEI_ZERO_FL, ")

            ' Red transfer negates each sum, e.g. two rows with KIN 1000 and 500 give KIN -1500;
            ' all other columns are the same in both branches.
            If PI_IsAkaTenki = True Then
                stbSql.AppendLine(" SUM(SW.KIN) * -1 AS KIN, ")
                stbSql.AppendLine(" SUM(SW.ZEIOFF) * -1 AS ZEIOFF, ")
                stbSql.AppendLine(" SUM(SW.ZEI) * -1 AS ZEI, ")
                stbSql.AppendLine(" SUM(SW.IKKATUZEI) * -1 AS IKKATUZEI, ")
                stbSql.AppendLine(" SUM(SW.KARI_GAK) * -1 AS KARI_GAK, ")
                stbSql.AppendLine(" SUM(SW.KARI_ZEI) * -1 AS KARI_ZEI, ")
                stbSql.AppendLine(" SUM(SW.KASI_GAK) * -1 AS KASI_GAK, ")
                stbSql.AppendLine(" SUM(SW.KASI_ZEI) * -1 AS KASI_ZEI ")
            Else
                stbSql.AppendLine(" SUM(SW.KIN) AS KIN, ")
                stbSql.AppendLine(" SUM(SW.ZEIOFF) AS ZEIOFF, ")
                stbSql.AppendLine(" SUM(SW.ZEI) AS ZEI, ")
                stbSql.AppendLine(" SUM(SW.IKKATUZEI) AS IKKATUZEI, ")
                stbSql.AppendLine(" SUM(SW.KARI_GAK) AS KARI_GAK, ")
                stbSql.AppendLine(" SUM(SW.KARI_ZEI) AS KARI_ZEI, ")
                stbSql.AppendLine(" SUM(SW.KASI_GAK) AS KASI_GAK, ")
                stbSql.AppendLine(" SUM(SW.KASI_ZEI) AS KASI_ZEI ")
            End If

            stbSql.AppendLine("FROM ")
            stbSql.AppendLine(" WF21_SIWAKE_URI AS SW ")
            ' The INNER JOIN drops every work row whose DENKU_CD has no C81_YAYOI entry for this
            ' company with TENKI_KBN ToriskGrp.
            stbSql.AppendLine(" INNER JOIN C81_YAYOI AS YSM ON ")
            stbSql.AppendLine("  (SW.DENKU_CD = YSM.DENKU_CD AND ")
            ' Single quotes in the company code are doubled so it stays one SQL string literal.
            stbSql.AppendLine("   YSM.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND ")
            stbSql.AppendLine("   YSM.TENKI_KBN = " & CInt(genmTenkiKbn.ToriskGrp) & ") ")
            stbSql.AppendLine(" LEFT JOIN M01_KAZEI_HD AS M01H ON ")
            stbSql.AppendLine("  (SW.KAZEI_CD = M01H.KAZEI ) ")
            stbSql.AppendLine("WHERE ")
            stbSql.AppendLine(" SW.KEIJO_FL = " & CInt(genmKeijoFl.Sumi) & " AND ")

            ' Excludes tax lines (ZEIDEN_FL ZeiLine) whose tax processing flag is DenSoto or
            ' DenMeisaiSoto; other tax processing flags keep their tax lines.
            stbSql.AppendLine(" NOT (SW.TAX_PROC_FL IN ( " & CInt(genmTaxProcFl.DenSoto) & ", " & CInt(genmTaxProcFl.DenMeisaiSoto) & ") AND SW.ZEIDEN_FL = " & CInt(genmZeidenFl.ZeiLine) & ") AND ")

            ' True reads every DATA_KBN except Tenki, false reads only Tenki, so the two calls
            ' split the work table between them.
            If PI_IsAkaTenki = True Then
                stbSql.AppendLine(" SW.DATA_KBN <> " & enmDataKbn.Tenki & " ")
            Else
                stbSql.AppendLine(" SW.DATA_KBN = " & enmDataKbn.Tenki & " ")
            End If

            ' Every non-aggregated selected column must appear here; the department column is
            ' listed only when it comes from SW, since the 24-space constant needs no grouping.
            stbSql.AppendLine("GROUP BY ")
            stbSql.AppendLine(" SW.TOKSK_CD, ")
            stbSql.AppendLine(" SW.TAX_PROC_FL, ")
            stbSql.AppendLine(" SW.M32_YAYOI_HJO, ")

            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                stbSql.AppendLine(" SW.M28_YAYOI_BMN, ")
            End If

            stbSql.AppendLine(" SW.DENKU_CD, ")
            stbSql.AppendLine(" SW.DENKU_RM, ")
            stbSql.AppendLine(" SW.ZEIDEN_FL, ")
            stbSql.AppendLine(" SW.GENKAKE_FL, ")
            stbSql.AppendLine(" SW.SUR_FUGO, ")
            stbSql.AppendLine(" SW.TANKA_FUGO, ")
            stbSql.AppendLine(" SW.KNG_FUGO, ")
            stbSql.AppendLine(" SW.KAZEI_CD, ")
            stbSql.AppendLine(" SW.ZEIRIT, ")
            stbSql.AppendLine(" SW.KARI_KMK, ")
            stbSql.AppendLine(" SW.KASI_KMK, ")
            stbSql.AppendLine(" SW.KASI_HJO, ")
            stbSql.AppendLine(" M01H.ZEIRIT_KBN, ")

            stbSql.AppendLine(" YSM.KARI_ZEI_ZERO_FL, ")
            stbSql.AppendLine(" YSM.KASI_ZEI_ZERO_FL, ")

            stbSql.AppendLine(" YSM.KARI_HJO_FL, ")
            stbSql.AppendLine(" YSM.KARI_HJO, ")
            stbSql.AppendLine(" YSM.KARI_BMN_FL, ")
            stbSql.AppendLine(" YSM.KARI_BMN, ")
            stbSql.AppendLine(" YSM.KARI_ZEIKBN, ")
            stbSql.AppendLine(" YSM.KASI_BMN_FL, ")
            stbSql.AppendLine(" YSM.KASI_BMN, ")
            stbSql.AppendLine(" YSM.KASI_ZEIKBN, ")
            stbSql.AppendLine(" YSM.TEKIYOU, ")
            stbSql.AppendLine(" YSM.TORI_TYPE, ")
            stbSql.AppendLine(" YSM.SEISEIMOTO, ")
            stbSql.AppendLine(" YSM.MEMO, ")
            stbSql.AppendLine(" YSM.FUSEN1, ")
            stbSql.AppendLine(" YSM.FUSEN2, ")
            stbSql.AppendLine(" YSM.TYOUSEI ")

            stbSql.AppendLine(") AS WK ")
            stbSql.AppendLine("WHERE ")
            ' Filtering in the outer query tests the summed values, so a group whose debit and
            ' credit sums all net to zero produces no entry.
            stbSql.AppendLine(" NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) ")
            stbSql.AppendLine("ORDER BY ")

            ' The sort starts with exactly the key compared in the loop, which keeps each group's
            ' rows adjacent; without this order one key could appear as several separate groups.
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                stbSql.AppendLine(" WK.TOKSK_CD, WK.TAX_PROC_FL, WK.M28_YAYOI_BMN, WK.KARI_KMK, WK.DENKU_CD ")
            Else
                stbSql.AppendLine(" WK.TOKSK_CD, WK.TAX_PROC_FL, WK.KARI_KMK, WK.DENKU_CD ")
            End If

            objDs = New DataSet

            ' Fills objDs with a single result table, read later as Tables(0).
            errFlg = gcnnMain.ExecuteAdapter(stbSql.ToString, objDs, "")

            If errFlg <> Com01Def.Com01Err.Ok Then
                ' Inv returns 15 with PO_ErrMsg left empty; any other failure returns -255 with a
                ' message.
                If errFlg = Com01Def.Com01Err.Inv Then
                    intRet = 15
                    Return intRet
                End If

                PO_ErrMsg = "弥生仕訳ワーク(売上)の読み込みに失敗しました。"
                Return intRet
            End If
#End Region

            ' intIdx points at the current last element and the array grows by the row count,
            ' giving one slot per row after the existing entries. Example: 3 existing entries
            ' (0..2) and 5 rows give upper bound 7, filled as 3..7. g_UriSiwake must already be an
            ' array, because reading Length on Nothing throws.
            intIdx = g_UriSiwake.Length - 1
            ReDim Preserve g_UriSiwake(intIdx + objDs.Tables(0).Rows.Count)

#Region "読み込んだデータを弥生仕訳情報をもとにグループ化する"

            ' Dummy key values make the first row always differ from the key and open the first
            ' group.
            udtTorisk.TORISK_CD = "*---Dummy---*"
            udtTorisk.TAX_PROC_FL = CType(-1, genmTaxProcFl)
            udtTorisk.BUKA_YAYOI_BMN = "*---Dummy---*"

            intWork = 0
            bolSikiFirst = False

            Dim bolRev As Boolean

            For intDenGyoCnt = 0 To objDs.Tables(0).Rows.Count - 1

                Dim drRow As DataRow = objDs.Tables(0).Rows(intDenGyoCnt)

                ' Compares trimmed values. With departments off, the department part is always
                ' empty, so the key reduces to customer plus tax flag.
                If CStr(drRow.Item("TOKSK_CD")).Trim <> udtTorisk.TORISK_CD OrElse
                   CType(drRow.Item("TAX_PROC_FL"), genmTaxProcFl) <> udtTorisk.TAX_PROC_FL OrElse
                   CStr(drRow.Item("M28_YAYOI_BMN")).Trim <> udtTorisk.BUKA_YAYOI_BMN Then

                    bolSikiFirst = True

                    ' DATA_NO 0 and C_DEN_NO_TOTAL are shared by every entry of the group.
                    udtTorisk.DATA_NO = 0
                    udtTorisk.DEN_NO = C_DEN_NO_TOTAL

                    '伝票年月
                    If (g_nSyutuKjn = genmSyutuKjn.DenYmd) Then
                        udtTorisk.DEN_YMD = g_sDenYmdTo.Trim
                    Else
                        udtTorisk.DEN_YMD = Com06_99toDD(g_sDenYmdFr.Trim)
                    End If

                    ''得意先コード
                    udtTorisk.TORISK_CD = CStr(drRow.Item("TOKSK_CD")).Trim
                    '税処理区分
                    udtTorisk.TAX_PROC_FL = CType(drRow.Item("TAX_PROC_FL"), genmTaxProcFl)
                    ''得意先弥生補助
                    udtTorisk.TORISK_YAYOI_HJO = CStr(drRow.Item("M32_YAYOI_HJO")).Trim
                    '部門弥生部門
                    udtTorisk.BUKA_YAYOI_BMN = CStr(drRow.Item("M28_YAYOI_BMN")).Trim

                    ' 一つ前のデータにグループのトレーラーを書き込む
                    If intWork > 0 Then
                        ' At this point intIdx still points at the previous group's last entry.
                        ' One row becomes ALONE; otherwise LAST overwrites its MIDDLE or FIRST,
                        ' e.g. three rows end as FIRST, MIDDLE, LAST.
                        If intWork = 1 Then
                            g_UriSiwake(intIdx).SIKIBETU_FL = C_SIKIBETU_FL_ALONE
                        Else
                            g_UriSiwake(intIdx).SIKIBETU_FL = C_SIKIBETU_FL_LAST
                        End If
                    End If

                    ' 行番号エリアをクリアする
                    intWork = 0

                End If

                ' Reversed when exactly one of the quantity and unit-price signs is -1 (product
                ' -1), e.g. 1 and -1. Signs -1 and -1 give 1 and are not reversed. When both signs
                ' are 0, the amount sign -1 decides.
                If (CType(drRow.Item("SUR_FUGO"), Integer) * CType(drRow.Item("TANKA_FUGO"), Integer)) = -1 Then
                    bolRev = True

                ElseIf CType(drRow.Item("SUR_FUGO"), Integer) = 0 AndAlso CType(drRow.Item("TANKA_FUGO"), Integer) = 0 AndAlso CType(drRow.Item("KNG_FUGO"), Integer) = -1 Then
                    bolRev = True
                Else
                    bolRev = False
                End If

                ' *****레코드 정보 설정 *****
                ' データ行を増やす
                intIdx = intIdx + 1

                ' 一行目以外に行番号を付加する
                intWork = intWork + 1

                With g_UriSiwake(intIdx)

                    ' Tentative mark; the last entry of the group is corrected when the next key
                    ' change or the end of the loop closes the group.
                    If bolSikiFirst = True Then
                        .SIKIBETU_FL = C_SIKIBETU_FL_FIRST
                    Else
                        .SIKIBETU_FL = C_SIKIBETU_FL_MIDDLE
                    End If

                    .DATA_NO = udtTorisk.DATA_NO
                    .DENPYO_NO = udtTorisk.DEN_NO
                    .KESSAN = Space(4)
                    .DENPYO_YMD = udtTorisk.DEN_YMD

                    .KARI_KMK = CStr(drRow.Item("KARI_KMK")).Trim

                    ' Flag 1 takes the customer sub-account from the row; any other value uses the
                    ' fixed sub-account from C81_YAYOI.
                    If CType(drRow.Item("C81_KARI_HJO_FL"), Integer) = 1 Then
                        .KARI_HJO = Trim(udtTorisk.TORISK_YAYOI_HJO)
                    Else
                        .KARI_HJO = CStr(drRow.Item("C81_KARI_HJO")).Trim
                    End If

                    ' Departments are filled only when department journals are on; flag 1 takes
                    ' the group's department, otherwise the fixed C81_YAYOI value.
                    If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then

                        If CType(drRow.Item("C81_KARI_BMN_FL"), Integer) = 1 Then
                            .KARI_BMN = Trim(udtTorisk.BUKA_YAYOI_BMN)
                        Else
                            .KARI_BMN = CStr(drRow.Item("C81_KARI_BMN")).Trim
                        End If
                    Else
                        .KARI_BMN = ""
                    End If

                    .KARI_ZEIKBN = "対象外"

                    .KARI_GAK = CType(drRow.Item("KARI_GAK"), Decimal)
                    ' A non-zero zero-tax flag in C81_YAYOI forces the debit tax to 0 whatever was
                    ' summed.
                    If CType(drRow.Item("C81_KARI_ZEI_ZERO_FL"), Integer) <> 0 Then
                        .KARI_ZEI = 0
                    Else
                        .KARI_ZEI = CType(drRow.Item("KARI_ZEI"), Decimal)
                    End If

                    .KASI_KMK = CStr(drRow.Item("KASI_KMK")).Trim
                    .KASI_HJO = CStr(drRow.Item("KASI_HJO")).Trim

                    ' Same department rule as the debit side, driven by the credit-side flag.
                    If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then

                        If CType(drRow.Item("C81_KASI_BMN_FL"), Integer) = 1 Then
                            .KASI_BMN = Trim(udtTorisk.BUKA_YAYOI_BMN)
                        Else
                            .KASI_BMN = CStr(drRow.Item("C81_KASI_BMN")).Trim
                        End If
                    Else
                        .KASI_BMN = ""
                    End If

                    ' The credit tax category is derived from the sales transfer kind, the group's
                    ' tax flag, the rate kind (0 when no tax master row matched), the rate, the
                    ' tax-line flag and the reverse decision.
                    .KASI_ZEIKBN = GetKasiZeiKbn(g_nUriTenkiKbn,
                                                 udtTorisk.TAX_PROC_FL,
                                                 CType(CInt(drRow.Item("ZEIRIT_KBN")), genmZeiRitKbn),
                                                 CInt(drRow.Item("ZEIRIT")),
                                                 CType(CInt(drRow.Item("ZEIDEN_FL")), genmZeidenFl), bolRev)


                    .KASI_GAK = CType(drRow.Item("KASI_GAK"), Decimal)


                    ' Same zero-tax override as the debit side, driven by the credit-side flag.
                    If CType(drRow.Item("C81_KASI_ZEI_ZERO_FL"), Integer) <> 0 Then
                        .KASI_ZEI = 0
                    Else
                        .KASI_ZEI = CType(drRow.Item("KASI_ZEI"), Decimal)
                    End If

                    .TEKIYOU = CStr(drRow.Item("C81_TEKIYOU")).Trim
                    '' 2013/07/02 追加 項目仕訳摘要が未設定の場合
                    If .TEKIYOU = "" Then
                        If (g_nSyutuKjn = genmSyutuKjn.DenYmd) Then
                            .TEKIYOU = Right(g_sDenYmdFr, 4) & "～" & Right(g_sDenYmdTo, 4) & " " & Trim(udtTorisk.TORISK_CD) & " " & Trim(udtTorisk.TORISK_YAYOI_HJO)
                        Else
                            .TEKIYOU = Right(Com06_99toDD(g_sDenYmdFr), 4) & " " & Trim(udtTorisk.TORISK_CD) & " " & Trim(udtTorisk.TORISK_YAYOI_HJO)
                        End If
                    End If
                    .BANGOU = Space(10)
                    .KIJITU = Space(10)

                    .TORI_TYPE = CInt(drRow.Item("C81_TORI_TYPE"))
                    .SEISEIMOTO = CStr(drRow.Item("C81_SEISEIMOTO")).Trim
                    .MEMO = CStr(drRow.Item("C81_MEMO")).Trim
                    .FUSEN1 = CInt(drRow.Item("C81_FUSEN1"))
                    .FUSEN2 = CInt(drRow.Item("C81_FUSEN2"))
                    .TYOUSEI = CStr(drRow.Item("C81_TYOUSEI")).Trim

                    ' The reverse decision is stored on the entry, and the entry is passed to
                    ' GyakuSiwake when it is set.
                    .GyakuSiwakeFlg = bolRev
                End With

                ' 逆仕訳チェック 2010/12/16
                If g_UriSiwake(intIdx).GyakuSiwakeFlg Then
                    ' 逆仕訳
                    GyakuSiwake(g_UriSiwake(intIdx))
                End If

                bolSikiFirst = False

                ' Progress is the step base plus the percentage of rows done, e.g. with 4 rows the
                ' first row reports base+25 and the last base+100.
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, _
                        m_Step_ReadWk.PbrVal + CInt((intDenGyoCnt + 1) * 100 / objDs.Tables(0).Rows.Count), m_Step_ReadWk.PbrMax)

                ' Lets the form repaint and register a click on cancel before CancelClicked is
                ' read.
                System.Windows.Forms.Application.DoEvents()

                If PI_frmSyori.CancelClicked = True Then
                    ' On cancel, entries written so far stay in g_UriSiwake and the current group
                    ' gets no closing mark.
                    intRet = -100
                    PO_ErrMsg = "処理を中止しました。"
                    Return intRet
                End If

            Next intDenGyoCnt

            ' 最後のデータにグループのトレーラーを書き込む
            If intWork > 0 Then
                ' Closes the final group with the same rule as at a key change; intWork is 0 only
                ' when the query returned no rows.
                If intWork = 1 Then
                    g_UriSiwake(intIdx).SIKIBETU_FL = C_SIKIBETU_FL_ALONE
                Else
                    g_UriSiwake(intIdx).SIKIBETU_FL = C_SIKIBETU_FL_LAST
                End If
            End If

#End Region
            ' Reached only after every row has been written and the final group closed.
            intRet = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message gets its declaring type and name appended.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            Try
                ' The dataset is disposed on every exit path, including early returns.
                If Not (objDs Is Nothing) Then
                    objDs.Dispose()
                    objDs = Nothing
                End If

            Catch ex As Exception

            End Try

            ' Runs on every exit, including errors and cancel, so the step always advances by its
            ' full 100 and later steps start from the same base.
            m_Step_ReadWk.PbrVal += 100

            PI_frmSyori.ShowProgress( _
                        m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)

        End Try

        Return intRet

    End Function
#End Region

End Module
