' Builds the journal lines for the customer-group transfer from the sales work table and appends
' them to the shared g_UriSiwake array. A single SQL statement sums the work rows per customer,
' tax-processing flag, optional department and posting settings, and orders them so that rows
' sharing a key sit next to each other. The loop walks those sums in order, marks the first line
' of each key group, fills debit and credit fields from the joined C83_BUGYO settings, and
' reverses sign-flipped lines through GyakuSiwake. Progress is reported into m_Step_ReadWk, whose
' PbrVal is advanced by 100 on every exit so later steps start from the right point.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Module MDL_F23_001

    ''' <summary>
    ''' Appends one journal line per summed group of the sales work table to g_UriSiwake.
    ''' PI_IsAkaTenki picks the reversal rows (DATA_KBN &lt;&gt; 0) and negates their sums. The
    ''' return is 0, -100 (cancel) or 15 (no work rows); any other database failure or exception
    ''' returns -255 with PO_ErrMsg set.
    ''' </summary>
    Private Function ReadWkData_Uri_3_ToriskGrp(ByRef PI_frmSyori As FRM_COM09_001, ByVal PI_IsAkaTenki As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' Starts as the failure code, and only the success path, the cancel branch and the Inv
        ' branch overwrite it.
        Dim rtn As Integer = -255
        Dim uErr As Com01Def.Com01Err
        Dim sbSQL As New System.Text.StringBuilder()
        Dim ds As DataSet = Nothing
        Dim lCnt As Integer
        Dim cntSiwake As Integer
        Dim ix As Integer
        Dim IsChange As Boolean
        Dim keyStt As typGrpKey

        ' keyStt holds the current group's key and the header values copied into every line of
        ' that group.
        keyStt = New typGrpKey

        Try

            PO_ErrMsg = ""

            sbSQL.Length = 0
            sbSQL.AppendLine("SELECT ")
            sbSQL.AppendLine(" WK.* ")
            sbSQL.AppendLine("FROM ")
            sbSQL.AppendLine(" (")
            sbSQL.AppendLine("SELECT ")
            sbSQL.AppendLine(" SW.TOKSK_CD, ")
            sbSQL.AppendLine(" SW.TAX_PROC_FL, ")
            sbSQL.AppendLine(" SW.M32_TOKSK_RM, ")
            sbSQL.AppendLine(" SW.M32_BUGYO_TORISK, ")
            ' With departments off, a four-space constant is selected instead and left out of
            ' GROUP BY, so after Trim every row has an empty department and groups never split by
            ' department.
            If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                sbSQL.AppendLine(" SW.M28_BUGYO_BMN, ")
            Else
                sbSQL.AppendLine(" SPACE(4) AS M28_BUGYO_BMN, ")
            End If
            sbSQL.AppendLine(" SW.DENKU_CD, ")
            sbSQL.AppendLine(" SW.DENKU_RM, ")
            sbSQL.AppendLine(" SW.ZEIDEN_FL, ")
            sbSQL.AppendLine(" SW.GENKAKE_FL, ")
            sbSQL.AppendLine(" SW.SUR_FUGO, ")
            sbSQL.AppendLine(" SW.TANKA_FUGO, ")
            sbSQL.AppendLine(" SW.KNG_FUGO, ")
            sbSQL.AppendLine(" SW.KAZEI_CD, ")
            sbSQL.AppendLine(" SW.ZEIRIT, ")
            sbSQL.AppendLine(" SW.BUGYO_I_ZEIKBN, ")
            sbSQL.AppendLine(" SW.KARI_KMK, ")
            sbSQL.AppendLine(" SW.KASI_KMK, ")
            sbSQL.AppendLine(" SW.KASI_HJO, ")
            ' The LEFT JOIN can leave M01H empty; ISNULL turns a missing rate kind into 0 so the
            ' later CStr on ZEIRIT_KBN does not meet a null.
            sbSQL.AppendLine(" ISNULL(M01H.ZEIRIT_KBN,0) AS ZEIRIT_KBN, ")
            sbSQL.AppendLine(" BSM.KARI_BMN_FL AS C83_KARI_BMN_FL, ")
            sbSQL.AppendLine(" BSM.KARI_BMN AS C83_KARI_BMN, ")
            sbSQL.AppendLine(" BSM.KARI_HJO_FL AS C83_KARI_HJO_FL, ")
            sbSQL.AppendLine(" BSM.KARI_TORISK_KBN AS C83_KARI_TORISK_KBN, ")
            sbSQL.AppendLine(" BSM.KASI_BMN_FL AS C83_KASI_BMN_FL, ")
            sbSQL.AppendLine(" BSM.KASI_BMN AS C83_KASI_BMN, ")
            sbSQL.AppendLine(" BSM.KASI_HJO_FL AS C83_KASI_HJO_FL, ")
            sbSQL.AppendLine(" BSM.KASI_TORISK_KBN AS C83_KASI_TORISK_KBN, ")
            sbSQL.AppendLine(" BSM.TEKIYOU AS C83_TEKIYOU, ")
            sbSQL.AppendLine(" BSM.FUSEN_COLOR AS C83_FUSEN_COLOR, ")
            sbSQL.AppendLine(" BSM.FUSEN_MOJI AS C83_FUSEN_MOJI, ")
            ' Negating inside the SELECT means the outer zero filter and every field copied below
            ' already carry the reversed sign.
            If PI_IsAkaTenki = True Then
                sbSQL.AppendLine(" SUM(SW.KIN) * -1 AS KIN, ")
                sbSQL.AppendLine(" SUM(SW.ZEIOFF) * -1 AS ZEIOFF, ")
                sbSQL.AppendLine(" SUM(SW.ZEI) * -1 AS ZEI, ")
                sbSQL.AppendLine(" SUM(SW.IKKATUZEI) * -1 AS IKKATUZEI, ")
                sbSQL.AppendLine(" SUM(SW.KARI_GAK) * -1 AS KARI_GAK, ")
                sbSQL.AppendLine(" SUM(SW.KARI_ZEI) * -1 AS KARI_ZEI, ")
                sbSQL.AppendLine(" SUM(SW.KASI_GAK) * -1 AS KASI_GAK, ")
                sbSQL.AppendLine(" SUM(SW.KASI_ZEI) * -1 AS KASI_ZEI ")
            Else
                sbSQL.AppendLine(" SUM(SW.KIN) AS KIN, ")
                sbSQL.AppendLine(" SUM(SW.ZEIOFF) AS ZEIOFF, ")
                sbSQL.AppendLine(" SUM(SW.ZEI) AS ZEI, ")
                sbSQL.AppendLine(" SUM(SW.IKKATUZEI) AS IKKATUZEI, ")
                sbSQL.AppendLine(" SUM(SW.KARI_GAK) AS KARI_GAK, ")
                sbSQL.AppendLine(" SUM(SW.KARI_ZEI) AS KARI_ZEI, ")
                sbSQL.AppendLine(" SUM(SW.KASI_GAK) AS KASI_GAK, ")
                sbSQL.AppendLine(" SUM(SW.KASI_ZEI) AS KASI_ZEI ")
            End If
            sbSQL.AppendLine("FROM ")
            sbSQL.AppendLine(" WF23_SIWAKE_URI AS SW ")
            ' The INNER JOIN drops any work row whose DENKU_CD has no setting for this company
            ' under the customer-group transfer kind.
            sbSQL.AppendLine(" INNER JOIN C83_BUGYO AS BSM ON ")
            sbSQL.AppendLine("  (SW.DENKU_CD = BSM.DENKU_CD AND ")
            ' Single quotes in the company code are doubled so the value stays inside the SQL
            ' string literal.
            sbSQL.AppendLine("   BSM.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND ")
            sbSQL.AppendLine("   BSM.TENKI_KBN = " & FKDef.genmTenkiKbn.ToriskGrp & ") ")
            sbSQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS M01H ON ")
            sbSQL.AppendLine("  (SW.KAZEI_CD = M01H.KAZEI ) ")
            sbSQL.AppendLine("WHERE ")
            sbSQL.AppendLine(" SW.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND ")
            ' Rows that are tax lines under the two slip-level external tax modes are left out of
            ' the sums.
            sbSQL.AppendLine(" NOT (SW.TAX_PROC_FL IN ( " & FKDef.genmTaxProcFl.DenSoto & ", " & FKDef.genmTaxProcFl.DenMeisaiSoto & ") AND SW.ZEIDEN_FL = " & FKDef.genmZeidenFl.ZeiLine & ") AND ")
            ' The two modes split the work rows by DATA_KBN, so each call reads one disjoint part
            ' of the table.
            If PI_IsAkaTenki = True Then
                sbSQL.AppendLine(" SW.DATA_KBN <> " & enmDataKbn.Tenki & " ")
            Else
                sbSQL.AppendLine(" SW.DATA_KBN = " & enmDataKbn.Tenki & " ")
            End If
            sbSQL.AppendLine("GROUP BY ")
            sbSQL.AppendLine(" SW.TOKSK_CD, ")
            sbSQL.AppendLine(" SW.TAX_PROC_FL, ")
            sbSQL.AppendLine(" SW.M32_TOKSK_RM, ")
            sbSQL.AppendLine(" SW.M32_BUGYO_TORISK, ")
            If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                sbSQL.AppendLine(" SW.M28_BUGYO_BMN, ")
            End If
            sbSQL.AppendLine(" SW.DENKU_CD, ")
            sbSQL.AppendLine(" SW.DENKU_RM, ")
            sbSQL.AppendLine(" SW.ZEIDEN_FL, ")
            sbSQL.AppendLine(" SW.GENKAKE_FL, ")
            sbSQL.AppendLine(" SW.SUR_FUGO, ")
            sbSQL.AppendLine(" SW.TANKA_FUGO, ")
            sbSQL.AppendLine(" SW.KNG_FUGO, ")
            sbSQL.AppendLine(" SW.KAZEI_CD, ")
            sbSQL.AppendLine(" SW.ZEIRIT, ")
            sbSQL.AppendLine(" SW.BUGYO_I_ZEIKBN, ")
            sbSQL.AppendLine(" SW.KARI_KMK, ")
            sbSQL.AppendLine(" SW.KASI_KMK, ")
            sbSQL.AppendLine(" SW.KASI_HJO, ")
            sbSQL.AppendLine(" M01H.ZEIRIT_KBN, ")
            sbSQL.AppendLine(" BSM.KARI_BMN_FL, ")
            sbSQL.AppendLine(" BSM.KARI_BMN, ")
            sbSQL.AppendLine(" BSM.KARI_HJO_FL, ")
            sbSQL.AppendLine(" BSM.KARI_TORISK_KBN, ")
            sbSQL.AppendLine(" BSM.KASI_BMN_FL, ")
            sbSQL.AppendLine(" BSM.KASI_BMN, ")
            sbSQL.AppendLine(" BSM.KASI_HJO_FL, ")
            sbSQL.AppendLine(" BSM.KASI_TORISK_KBN, ")
            sbSQL.AppendLine(" BSM.TEKIYOU, ")
            sbSQL.AppendLine(" BSM.FUSEN_COLOR, ")
            sbSQL.AppendLine(" BSM.FUSEN_MOJI ")
            sbSQL.AppendLine(") AS WK ")
            sbSQL.AppendLine("WHERE ")
            ' The filter is applied after summing, so a group whose rows cancel out, such as +1000
            ' and -1000 on both sides, yields no journal line.
            sbSQL.AppendLine(" NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) ")

            ' The key columns lead the sort in the same order the loop compares them; the group
            ' marking below depends on equal keys being adjacent.
            sbSQL.AppendLine("ORDER BY ")
            If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                sbSQL.AppendLine(" WK.TOKSK_CD, WK.TAX_PROC_FL, WK.M28_BUGYO_BMN, WK.KARI_KMK, WK.DENKU_CD ")
            Else
                sbSQL.AppendLine(" WK.TOKSK_CD, WK.TAX_PROC_FL, WK.KARI_KMK, WK.DENKU_CD ")
            End If

            ds = New DataSet
            ' The result is read into a single table, Tables(0), which every later step indexes.
            uErr = gcnnMain.ExecuteAdapter(sbSQL.ToString, ds, "")

            ' Inv is reported as 15 with no message. Other failures set a message and
            ' keep rtn at -255.
            If uErr <> Com01Def.Com01Err.Ok Then
                If uErr = Com01Def.Com01Err.Inv Then
                    rtn = 15
                Else
                    PO_ErrMsg = "奉行仕訳ワーク(売上)の読み込みに失敗しました。"
                End If
                Exit Try
            End If

            ' Example: five existing entries give ix = 4; three result rows resize the array to
            ' upper bound 7, and the new lines fill indexes 5 to 7.
            ix = g_UriSiwake.Length - 1
            ReDim Preserve g_UriSiwake(ix + ds.Tables(0).Rows.Count)

            ' These placeholder keys make the first row register as a new group unless its trimmed
            ' values happen to equal them.
            keyStt.TORISK_CD = "*---Dummy---*"
            keyStt.TAX_PROC_FL = CType(-1, FKDef.genmTaxProcFl)
            keyStt.BUKA_BUGYO_BMN = "*---Dummy---*"

            cntSiwake = 0
            IsChange = False

            For lCnt = 0 To ds.Tables(0).Rows.Count - 1
                Dim IsGyakuSiwake As Boolean
                Dim row As DataRow = ds.Tables(0).Rows(lCnt)
                ' A change in any one of customer, tax-processing flag or department starts a new
                ' group.
                If (CStr(row.Item("TOKSK_CD")).Trim <> keyStt.TORISK_CD) OrElse _
                        (CInt(row.Item("TAX_PROC_FL")) <> keyStt.TAX_PROC_FL) OrElse _
                        (CStr(row.Item("M28_BUGYO_BMN")).Trim <> keyStt.BUKA_BUGYO_BMN) Then
                    IsChange = True
                    keyStt.DATA_NO = 0
                    ' DATA_NO and DEN_NO are fixed per group, so every line carries 0 and the
                    ' total slip number.
                    keyStt.DEN_NO = C_DEN_NO_TOTAL
                    If g_nSyutuKjn = FKDef.genmSyutuKjn.DenYmd Then
                        keyStt.DEN_YMD = g_sDenYmdTo.Trim
                    Else
                        keyStt.DEN_YMD = Com06_99toDD(g_sDenYmdFr.Trim)
                    End If

                    keyStt.TORISK_CD = CStr(row.Item("TOKSK_CD")).Trim
                    keyStt.TORISK_RM = CStr(row.Item("M32_TOKSK_RM")).Trim
                    keyStt.TAX_PROC_FL = CInt(row.Item("TAX_PROC_FL"))
                    keyStt.TOKSK_BUGYO_TORISK = CStr(row.Item("M32_BUGYO_TORISK")).Trim
                    keyStt.SIRSK_BUGYO_TORISK = ""
                    keyStt.BUKA_BUGYO_BMN = CStr(row.Item("M28_BUGYO_BMN")).Trim

                    ' ix still points at the previous group's last line here; that line keeps "*"
                    ' only when the group held one line.
                    If cntSiwake > 0 Then
                        If cntSiwake = 1 Then
                            g_UriSiwake(ix).DENPYO_FL = "*"
                        Else
                            g_UriSiwake(ix).DENPYO_FL = " "
                        End If
                    End If
                    cntSiwake = 0
                End If

                '逆仕訳の判断
                If (CInt(row.Item("SUR_FUGO")) * CInt(row.Item("TANKA_FUGO"))) = -1 Then
                    IsGyakuSiwake = True
                Else

                    ' The sign product is -1 when exactly one of quantity and unit price is
                    ' negative, e.g. 1 × -1; when both are zero, a negative amount sign alone
                    ' marks the line as reversed.
                    If CInt(row.Item("SUR_FUGO")) = 0 AndAlso CInt(row.Item("TANKA_FUGO")) = 0 AndAlso _
                        CInt(row.Item("KNG_FUGO")) = -1 Then
                        IsGyakuSiwake = True
                    Else
                        IsGyakuSiwake = False
                    End If

                End If
                ' ix moves to the next slot reserved by the ReDim above, and cntSiwake counts
                ' lines in the current group.
                ix = ix + 1
                cntSiwake = cntSiwake + 1

                With g_UriSiwake(ix)
                    ' Only the first line after a key change gets "*"; IsChange is cleared at the
                    ' end of the With block.
                    If IsChange Then
                        .DENPYO_FL = "*"
                    Else
                        .DENPYO_FL = " "
                    End If
                    .DATA_NO = keyStt.DATA_NO
                    .DENPYO_YMD = keyStt.DEN_YMD
                    .DENPYO_NO = keyStt.DEN_NO
                    .KARI_KMK = CStr(row.Item("KARI_KMK")).Trim
                    .KARI_HJO = ""
                    If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        ' Flag value 1 takes the group's department; any other value uses the
                        ' fixed department from the setting row.
                        If CInt(row.Item("C83_KARI_BMN_FL")) = 1 Then
                            .KARI_BMN = keyStt.BUKA_BUGYO_BMN
                        Else
                            .KARI_BMN = CStr(row.Item("C83_KARI_BMN")).Trim
                        End If
                    Else
                        .KARI_BMN = "" ' 部門コード無し
                    End If
                    .KARI_GAK = CDec(row.Item("KARI_GAK"))
                    .KARI_ZEI = CDec(row.Item("KARI_ZEI"))
                    .KARI_ZEIKEISAN = "1"
                    .KARI_ZEIKBN = "    "
                    .KARI_ZEISYUBETSU = ""
                    .KARI_ZEIRIT = ""
                    ' Only the customer kind receives the group's Bugyo customer code; every other
                    ' kind leaves it blank.
                    Select Case CInt(row.Item("C83_KARI_TORISK_KBN"))
                        Case FKDef.genmBubyoIToriskKbn.Toksk
                            .KARI_TORISK = keyStt.TOKSK_BUGYO_TORISK
                        Case Else
                            .KARI_TORISK = ""
                    End Select
                    .KASI_KMK = CStr(row.Item("KASI_KMK")).Trim
                    .KASI_HJO = CStr(row.Item("KASI_HJO")).Trim
                    If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        If CInt(row.Item("C83_KASI_BMN_FL")) = 1 Then
                            .KASI_BMN = keyStt.BUKA_BUGYO_BMN
                        Else
                            .KASI_BMN = CStr(row.Item("C83_KASI_BMN")).Trim
                        End If
                    Else
                        .KASI_BMN = "" ' 部門コード無し
                    End If
                    .KASI_GAK = CDec(row.Item("KASI_GAK"))
                    .KASI_ZEI = CDec(row.Item("KASI_ZEI"))
                    ' The credit tax-calculation code depends on the transfer kind, the group's
                    ' tax flag, the tax-line flag and the reversal decision.
                    .KASI_ZEIKEISAN = GetKasiZeiKeisan(g_nUriTenkiKbn, keyStt.TAX_PROC_FL, row.Item("ZEIDEN_FL"), IsGyakuSiwake)
                    .KASI_ZEIKBN = CStr(row.Item("BUGYO_I_ZEIKBN"))
                    ' Rate kind and rate are filled only when a Bugyo tax class exists, so lines
                    ' without one carry blank tax details.
                    If Trim(CStr(row.Item("BUGYO_I_ZEIKBN"))) <> "" Then
                        .KASI_ZEISYUBETSU = CStr(row.Item("ZEIRIT_KBN"))
                        .KASI_ZEIRIT = CStr(row.Item("ZEIRIT"))
                    Else
                        .KASI_ZEISYUBETSU = ""
                        .KASI_ZEIRIT = ""
                    End If
                    Select Case CInt(row.Item("C83_KASI_TORISK_KBN"))
                        Case FKDef.genmBubyoIToriskKbn.Toksk
                            .KASI_TORISK = keyStt.TOKSK_BUGYO_TORISK
                        Case Else
                            .KASI_TORISK = ""
                    End Select
                    .TEKIYOU = CStr(row.Item("C83_TEKIYOU")).Trim
                    ' An empty description from the setting is replaced with the last four
                    ' characters of the date range bounds, then the customer code and the Bugyo
                    ' customer code.
                    If .TEKIYOU = "" Then
                        If g_nSyutuKjn = FKDef.genmSyutuKjn.DenYmd Then
                            .TEKIYOU = Right(g_sDenYmdFr, 4) & "～" & Right(g_sDenYmdTo, 4) & " " & Trim(keyStt.TORISK_CD) & " " & Trim(keyStt.TOKSK_BUGYO_TORISK)
                        Else
                            .TEKIYOU = Right(Com06_99toDD(g_sDenYmdFr), 4) & " " & Trim(keyStt.TORISK_CD) & " " & Trim(keyStt.TOKSK_BUGYO_TORISK)
                        End If
                    End If
                    .FUSEN_COLOR = CInt(row.Item("C83_FUSEN_COLOR"))
                    .FUSEN_MOJI = CStr(row.Item("C83_FUSEN_MOJI")).Trim
                    .GyakuSiwakeFlg = IsGyakuSiwake

                    '① ［訂正（赤伝・黒伝）で生成される仕訳］について
                    If g_UriSiwake(ix).GyakuSiwakeFlg = True Then
                        GyakuSiwake(g_UriSiwake(ix))
                    End If

                    IsChange = False
                End With
                ' Within this step the bar runs from PbrVal up to PbrVal + 100; with three rows
                ' CInt gives 33, 67 and 100. The loop only runs when there are rows, so the
                ' division never has zero as its divisor.
                PI_frmSyori.ShowProgress( _
                        m_Step_ReadWk.StepNo, _
                        m_Step_ReadWk.PbrVal + CInt((((lCnt + 1) * 100) / ds.Tables(0).Rows.Count)), _
                        m_Step_ReadWk.PbrMax _
                )
                ' DoEvents lets the form handle a pending cancel click before the flag is checked;
                ' lines already appended stay in g_UriSiwake.
                System.Windows.Forms.Application.DoEvents()
                If PI_frmSyori.CancelClicked = True Then
                    rtn = -100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next
            ' Closes the last group the same way a key change does, since no later row triggers
            ' it.
            If cntSiwake > 0 Then
                If cntSiwake = 1 Then
                    g_UriSiwake(ix).DENPYO_FL = "*"
                Else
                    g_UriSiwake(ix).DENPYO_FL = " "
                End If
            End If

            rtn = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message ends with its declaring type and name; rtn
            ' stays -255.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod().ReflectedType.ToString() & vbCrLf & _
                        st.GetMethod().Name
        Finally

            ' Errors while disposing are swallowed so they cannot hide the return code or the
            ' message.
            Try
                If Not ds Is Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try

            ' Runs on success, cancel and failure alike, so the step always ends 100 units past
            ' where it began.
            m_Step_ReadWk.PbrVal += 100
            PI_frmSyori.ShowProgress( _
                    m_Step_ReadWk.StepNo, _
                    m_Step_ReadWk.PbrVal, _
                    m_Step_ReadWk.PbrMax _
            )

        End Try

        ReadWkData_Uri_3_ToriskGrp = rtn

    End Function

End Module
