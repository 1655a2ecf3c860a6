' Reads sales journal work rows summed per day and appends them to the shared g_UriSiwake array as
' voucher lines, one voucher per date, or per date and department when gunySIWAKE_BMN is Ari. One
' aggregate SQL query is built and run through gcnnMain. The ordered rows are then walked once. A
' new voucher starts whenever the date or department changes, and its first line is marked in
' DENPYO_FL. Shared state read here includes gstrKaiCd, gunySIWAKE_BMN and g_nUriTenkiKbn, and
' m_Step_ReadWk drives the progress bar across calls.
Imports System.Text
Imports FukuDll.Com00
Imports FukuDll.Com01
Imports FukuDll.Com04
Imports FukuDll.Com06
Imports MiteRio.Com
Imports FukuDll.Com95

Imports UFIAU99.FuncKessan
Imports UFIAU99.FuncSakugen
Imports UFIAU99.FuncIkkatu

Partial Module MDL_F23_001
    ''' <summary>
    ''' Six-space voucher number given to every line built here, because these lines are daily
    ''' totals rather than individual slips.
    ''' </summary>
    Private Const C_DEN_NO_TOTAL As String = "      "

    ''' <summary>
    ''' Returns 0 on success, 15 when the query reports Com01Err.Inv, -100 when the user cancels,
    ''' and otherwise keeps -255 with PO_ErrMsg set. When PI_IsAkaTenki is True it reads the rows
    ''' with a non-zero DATA_KBN and negates their sums; otherwise it reads DATA_KBN 0 rows
    ''' unchanged.
    ''' </summary>
    Private Function ReadWkData_Uri_2_DayGrp(ByRef PI_frmSyori As FRM_COM09_001, ByVal PI_IsAkaTenki As Boolean, ByRef PO_ErrMsg As String) As Integer
        Dim rtn As Integer = -255

        Dim cERR As Com01Def.Com01Err

        Dim csSQL As New StringBuilder()

        Dim ds As DataSet = Nothing
        Try
            PO_ErrMsg = ""

            csSQL.Length = 0
            csSQL.AppendLine("SELECT ")
            csSQL.AppendLine(" WK.* ")
            csSQL.AppendLine("FROM ")
            csSQL.AppendLine(" (")
            csSQL.AppendLine("SELECT ")
            csSQL.AppendLine(" SW.DEN_YMD, ")
            ' Without department splitting, a four-space column stands in. It trims to "", so the
            ' loop below groups by date alone.
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                csSQL.AppendLine(" SW.M28_BUGYO_BMN, ")
            Else
                csSQL.AppendLine(" SPACE(4) AS M28_BUGYO_BMN, ")
            End If
            csSQL.AppendLine(" SW.DENKU_CD, ")
            csSQL.AppendLine(" SW.DENKU_RM, ")
            csSQL.AppendLine(" SW.ZEIDEN_FL, ")
            csSQL.AppendLine(" SW.GENKAKE_FL, ")
            csSQL.AppendLine(" SW.SUR_FUGO, ")
            csSQL.AppendLine(" SW.TANKA_FUGO, ")
            csSQL.AppendLine(" SW.KNG_FUGO, ")
            csSQL.AppendLine(" SW.KAZEI_CD, ")
            csSQL.AppendLine(" SW.ZEIRIT, ")
            csSQL.AppendLine(" SW.BUGYO_I_ZEIKBN, ")
            csSQL.AppendLine(" SW.KARI_KMK, ")
            csSQL.AppendLine(" SW.KASI_KMK, ")
            csSQL.AppendLine(" SW.KASI_HJO, ")
            ' Rows with no matching tax header get rate class 0, so the CStr of ZEIRIT_KBN below
            ' never sees DBNull.
            csSQL.AppendLine(" ISNULL(M01H.ZEIRIT_KBN,0) AS ZEIRIT_KBN, ")
            csSQL.AppendLine(" BSM.KARI_BMN_FL AS C83_KARI_BMN_FL, ")
            csSQL.AppendLine(" BSM.KARI_BMN AS C83_KARI_BMN, ")
            csSQL.AppendLine(" BSM.KARI_HJO_FL AS C83_KARI_HJO_FL, ")
            csSQL.AppendLine(" BSM.KARI_TORISK_KBN AS C83_KARI_TORISK_KBN, ")
            csSQL.AppendLine(" BSM.KASI_BMN_FL AS C83_KASI_BMN_FL, ")
            csSQL.AppendLine(" BSM.KASI_BMN AS C83_KASI_BMN, ")
            csSQL.AppendLine(" BSM.KASI_HJO_FL AS C83_KASI_HJO_FL, ")
            csSQL.AppendLine(" BSM.KASI_TORISK_KBN AS C83_KASI_TORISK_KBN, ")
            csSQL.AppendLine(" BSM.TEKIYOU AS C83_TEKIYOU, ")
            csSQL.AppendLine(" BSM.FUSEN_COLOR AS C83_FUSEN_COLOR, ")
            csSQL.AppendLine(" BSM.FUSEN_MOJI AS C83_FUSEN_MOJI, ")
            ' Negating inside the SUM turns every amount around for the reversal posting. For
            ' example, KIN totals of 1200 become -1200.
            If PI_IsAkaTenki Then
                csSQL.AppendLine(" SUM(SW.KIN) * -1 AS KIN, ")
                csSQL.AppendLine(" SUM(SW.ZEIOFF) * -1 AS ZEIOFF, ")
                csSQL.AppendLine(" SUM(SW.ZEI) * -1 AS ZEI, ")
                csSQL.AppendLine(" SUM(SW.IKKATUZEI) * -1 AS IKKATUZEI, ")
                csSQL.AppendLine(" SUM(SW.KARI_GAK) * -1 AS KARI_GAK, ")
                csSQL.AppendLine(" SUM(SW.KARI_ZEI) * -1 AS KARI_ZEI, ")
                csSQL.AppendLine(" SUM(SW.KASI_GAK) * -1 AS KASI_GAK, ")
                csSQL.AppendLine(" SUM(SW.KASI_ZEI) * -1 AS KASI_ZEI ")
            Else
                csSQL.AppendLine(" SUM(SW.KIN) AS KIN, ")
                csSQL.AppendLine(" SUM(SW.ZEIOFF) AS ZEIOFF, ")
                csSQL.AppendLine(" SUM(SW.ZEI) AS ZEI, ")
                csSQL.AppendLine(" SUM(SW.IKKATUZEI) AS IKKATUZEI, ")
                csSQL.AppendLine(" SUM(SW.KARI_GAK) AS KARI_GAK, ")
                csSQL.AppendLine(" SUM(SW.KARI_ZEI) AS KARI_ZEI, ")
                csSQL.AppendLine(" SUM(SW.KASI_GAK) AS KASI_GAK, ")
                csSQL.AppendLine(" SUM(SW.KASI_ZEI) AS KASI_ZEI ")
            End If
            csSQL.AppendLine("FROM ")
            csSQL.AppendLine(" WF23_SIWAKE_URI AS SW ")
            ' The inner join keeps only slip types that have a mapping row for this company with
            ' TENKI_KBN 2. Quotes in the company code are doubled so the literal stays intact.
            csSQL.AppendLine(" INNER JOIN C83_BUGYO AS BSM ON ")
            csSQL.AppendLine("  (SW.DENKU_CD = BSM.DENKU_CD AND ")
            csSQL.AppendLine("   BSM.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND ")
            csSQL.AppendLine("   BSM.TENKI_KBN = " & CStr(2) & ") ")
            csSQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS M01H ON ")
            csSQL.AppendLine("  (SW.KAZEI_CD = M01H.KAZEI ) ")
            csSQL.AppendLine("WHERE ")
            ' Only rows with KEIJO_FL 1 are read. Tax-only slips (ZEIDEN_FL 1) are dropped when
            ' TAX_PROC_FL is 1 or 3.
            csSQL.AppendLine(" SW.KEIJO_FL = " & CStr(1) & " AND ")
            csSQL.AppendLine(" NOT (SW.TAX_PROC_FL IN ( " & CStr(1) & ", " & CStr(3) & ") AND SW.ZEIDEN_FL = " & CStr(1) & ") AND ")
            If PI_IsAkaTenki Then
                csSQL.AppendLine(" SW.DATA_KBN <> " & CStr(0) & " ")
            Else
                csSQL.AppendLine(" SW.DATA_KBN = " & CStr(0) & " ")
            End If
            csSQL.AppendLine("GROUP BY ")
            csSQL.AppendLine(" SW.DEN_YMD, ")
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                csSQL.AppendLine(" SW.M28_BUGYO_BMN, ")
            End If
            csSQL.AppendLine(" SW.DENKU_CD, ")
            csSQL.AppendLine(" SW.DENKU_RM, ")
            csSQL.AppendLine(" SW.ZEIDEN_FL, ")
            csSQL.AppendLine(" SW.GENKAKE_FL, ")
            csSQL.AppendLine(" SW.SUR_FUGO, ")
            csSQL.AppendLine(" SW.TANKA_FUGO, ")
            csSQL.AppendLine(" SW.KNG_FUGO, ")
            csSQL.AppendLine(" SW.KAZEI_CD, ")
            csSQL.AppendLine(" SW.ZEIRIT, ")
            csSQL.AppendLine(" SW.BUGYO_I_ZEIKBN, ")
            csSQL.AppendLine(" SW.KARI_KMK, ")
            csSQL.AppendLine(" SW.KASI_KMK, ")
            csSQL.AppendLine(" SW.KASI_HJO, ")
            csSQL.AppendLine(" M01H.ZEIRIT_KBN, ")
            csSQL.AppendLine(" BSM.KARI_BMN_FL, ")
            csSQL.AppendLine(" BSM.KARI_BMN, ")
            csSQL.AppendLine(" BSM.KARI_HJO_FL, ")
            csSQL.AppendLine(" BSM.KARI_TORISK_KBN, ")
            csSQL.AppendLine(" BSM.KASI_BMN_FL, ")
            csSQL.AppendLine(" BSM.KASI_BMN, ")
            csSQL.AppendLine(" BSM.KASI_HJO_FL, ")
            csSQL.AppendLine(" BSM.KASI_TORISK_KBN, ")
            csSQL.AppendLine(" BSM.TEKIYOU, ")
            csSQL.AppendLine(" BSM.FUSEN_COLOR, ")
            csSQL.AppendLine(" BSM.FUSEN_MOJI ")
            csSQL.AppendLine(") AS WK ")
            csSQL.AppendLine("WHERE ")
            ' Groups whose four debit and credit amounts are all zero produce no line.
            csSQL.AppendLine(" NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) ")
            csSQL.AppendLine("ORDER BY ")
            ' The loop detects voucher breaks by comparing each row with the previous one, so rows
            ' must stay sorted by date (and department) first. Otherwise the same date would be
            ' split into several vouchers.
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                csSQL.AppendLine(" WK.DEN_YMD, WK.M28_BUGYO_BMN, WK.KARI_KMK, WK.DENKU_CD ")
            Else
                csSQL.AppendLine(" WK.DEN_YMD, WK.KARI_KMK, WK.DENKU_CD ")
            End If

            ds = New DataSet
            ' The query result lands in ds.Tables(0).
            cERR = gcnnMain.ExecuteAdapter(csSQL.ToString(), ds, "")

            ' Exit Try jumps straight to Finally, so the progress step is still advanced on
            ' failure.
            If cERR <> 0 Then
                If cERR = Com01Def.Com01Err.Inv Then
                    rtn = 15
                Else
                    PO_ErrMsg = "奉行仕訳ワーク(売上)の読み込みに失敗しました。"
                End If
                Exit Try
            End If

            ' New slots are added after any entries already present. For example, with 5 existing
            ' entries (0..4) and 3 rows, the upper bound becomes 7 and the rows fill 5, 6 and 7.
            ' idxo starts on the last existing entry and is advanced before each write.
            Dim idxo As Integer = g_UriSiwake.Length - 1
            ReDim Preserve g_UriSiwake(idxo + ds.Tables(0).Rows.Count)

            Dim grpKey As typGrpKey
            grpKey = New typGrpKey
            ' A placeholder that no trimmed date or department can equal, so the first row always
            ' opens a new group.
            grpKey.DEN_YMD = "*---Dummy---*"
            grpKey.BUKA_BUGYO_BMN = "*---Dummy---*"
            Dim record_data_num As Integer = 0
            Dim blnWrite_FLG As Boolean = False

            Dim IsGyakuSiwake As Boolean

            Dim idxi As Integer
            For idxi = 0 To ds.Tables(0).Rows.Count - 1
                Dim dr As DataRow = ds.Tables(0).Rows(idxi)
                ' A break happens on a change of date or department. The key is reset to the
                ' voucher-level values used by every line in the new group.
                If CStr(dr.Item("DEN_YMD")).Trim() <> grpKey.DEN_YMD OrElse _
                   CStr(dr.Item("M28_BUGYO_BMN")).Trim() <> grpKey.BUKA_BUGYO_BMN Then

                    blnWrite_FLG = True

                    grpKey.DATA_NO = 0
                    grpKey.DEN_NO = C_DEN_NO_TOTAL
                    grpKey.DEN_YMD = CStr(dr.Item("DEN_YMD")).Trim()
                    grpKey.TORISK_CD = ""
                    grpKey.TORISK_RM = ""
                    grpKey.TAX_PROC_FL = CType(-1, FKDef.genmTaxProcFl)
                    grpKey.TOKSK_BUGYO_TORISK = ""
                    grpKey.SIRSK_BUGYO_TORISK = ""
                    grpKey.BUKA_BUGYO_BMN = CStr(dr.Item("M28_BUGYO_BMN")).Trim()

                    ' Before the new group starts, the previous group's last line gets its marker
                    ' set again: "*" when that group had one line, otherwise blank. On the first
                    ' row the count is 0, so entries from earlier calls are left alone.
                    If record_data_num > 0 Then
                        If record_data_num = 1 Then
                            g_UriSiwake(idxo).DENPYO_FL = "*"
                        Else
                            g_UriSiwake(idxo).DENPYO_FL = " "
                        End If
                    End If
                    record_data_num = 0
                End If

                ' A row counts as reversed when the quantity and unit-price signs multiply to -1,
                ' for example 1 and -1. It also counts as reversed when both are 0 and the amount
                ' sign is -1.
                If CInt(dr.Item("SUR_FUGO")) * CInt(dr.Item("TANKA_FUGO")) = -1 Then
                    IsGyakuSiwake = True
                Else
                    If CInt(dr.Item("SUR_FUGO")) = 0 AndAlso CInt(dr.Item("TANKA_FUGO")) = 0 AndAlso CInt(dr.Item("KNG_FUGO")) = -1 Then
                        IsGyakuSiwake = True
                    Else
                        IsGyakuSiwake = False
                    End If
                End If

                idxo += 1
                record_data_num += 1
                With g_UriSiwake(idxo)
                    ' Only the first line after a break carries "*".
                    If blnWrite_FLG Then
                        .DENPYO_FL = "*"
                    Else
                        .DENPYO_FL = " "
                    End If
                    .DATA_NO = grpKey.DATA_NO
                    .DENPYO_YMD = grpKey.DEN_YMD
                    .DENPYO_NO = grpKey.DEN_NO
                    .KARI_KMK = CStr(dr.Item("KARI_KMK")).Trim()
                    .KARI_HJO = ""
                    ' With flag 1 the side takes the group's department; otherwise it takes the
                    ' fixed department from the C83 mapping. Both sides stay blank when department
                    ' splitting is off.
                    If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                        If CInt(dr.Item("C83_KARI_BMN_FL")) = 1 Then
                            .KARI_BMN = grpKey.BUKA_BUGYO_BMN
                        Else
                            .KARI_BMN = CStr(dr.Item("C83_KARI_BMN")).Trim()
                        End If
                    Else
                        .KARI_BMN = ""
                    End If
                    .KARI_GAK = CDec(dr.Item("KARI_GAK"))
                    .KARI_ZEI = CDec(dr.Item("KARI_ZEI"))

                    ' The debit side always gets tax-calculation code "1", a four-space tax class
                    ' and no rate or partner. Only the credit side carries tax details.
                    .KARI_ZEIKEISAN = "1"

                    .KARI_ZEIKBN = "    "
                    .KARI_ZEISYUBETSU = ""
                    .KARI_ZEIRIT = ""
                    .KARI_TORISK = ""

                    .KASI_KMK = CStr(dr.Item("KASI_KMK")).Trim()
                    .KASI_HJO = CStr(dr.Item("KASI_HJO")).Trim()
                    If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                        If CInt(dr.Item("C83_KASI_BMN_FL")) = 1 Then
                            .KASI_BMN = grpKey.BUKA_BUGYO_BMN
                        Else
                            .KASI_BMN = CStr(dr.Item("C83_KASI_BMN")).Trim()
                        End If
                    Else
                        .KASI_BMN = ""
                    End If
                    .KASI_GAK = CDec(dr.Item("KASI_GAK"))
                    .KASI_ZEI = CDec(dr.Item("KASI_ZEI"))
                    ' TAX_PROC_FL here is always the -1 set at the group break, not a per-row
                    ' value.
                    .KASI_ZEIKEISAN = GetKasiZeiKeisan(g_nUriTenkiKbn, grpKey.TAX_PROC_FL, CType(CInt(dr.Item("ZEIDEN_FL")), FKDef.genmZeidenFl), IsGyakuSiwake)
                    .KASI_ZEIKBN = CStr(dr.Item("BUGYO_I_ZEIKBN"))
                    ' Tax type and rate are filled only when the row has a non-blank tax class.
                    If Trim(CStr(dr.Item("BUGYO_I_ZEIKBN"))) <> "" Then
                        .KASI_ZEISYUBETSU = CStr(dr.Item("ZEIRIT_KBN"))
                        .KASI_ZEIRIT = CStr(dr.Item("ZEIRIT"))
                    Else
                        .KASI_ZEISYUBETSU = ""
                        .KASI_ZEIRIT = ""
                    End If
                    .KASI_TORISK = ""

                    .TEKIYOU = CStr(dr.Item("C83_TEKIYOU")).Trim()
                    ' When the mapping has no description, one is built from the slash-formatted
                    ' date and the slip-type name.
                    If .TEKIYOU = "" Then
                        .TEKIYOU = ToYMDFormat(grpKey.DEN_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & " " & CStr(dr.Item("DENKU_RM")).Trim()
                    End If
                    .FUSEN_COLOR = CInt(dr.Item("C83_FUSEN_COLOR"))
                    .FUSEN_MOJI = CStr(dr.Item("C83_FUSEN_MOJI")).Trim()

                    ' Reversal rows are passed to GyakuSiwake only after all their fields are set.
                    .GyakuSiwakeFlg = IsGyakuSiwake
                    If g_UriSiwake(idxo).GyakuSiwakeFlg Then
                        GyakuSiwake(g_UriSiwake(idxo))
                    End If
                End With
                blnWrite_FLG = False
                ' Within this step the bar moves from PbrVal to PbrVal + 100 in proportion to the
                ' rows done. For example, with 4 rows, the second row shows PbrVal + 50. DoEvents
                ' lets the cancel click be seen.
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal + CInt(((idxi + 1) * 100) / ds.Tables(0).Rows.Count), m_Step_ReadWk.PbrMax)
                System.Windows.Forms.Application.DoEvents()
                ' Cancelling stops here. Slots already added to g_UriSiwake stay in place, and the
                ' unfilled ones keep their default values.
                If PI_frmSyori.CancelClicked Then
                    rtn = -100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next

            ' The last group has no following break, so its marker is set here.
            If record_data_num > 0 Then
                If record_data_num = 1 Then
                    g_UriSiwake(idxo).DENPYO_FL = "*"
                Else
                    g_UriSiwake(idxo).DENPYO_FL = " "
                End If
            End If
            rtn = 0
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this module and
            ' function.
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + st.GetFrame(0).GetMethod().ReflectedType.ToString() + vbCrLf + st.GetFrame(0).GetMethod().Name
        Finally
            Try
                If Not ds Is Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try
            ' Runs on every path, so the next step always starts 100 units further on.
            m_Step_ReadWk.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)
        End Try
        Return rtn
    End Function
End Module
