' Reads the sales journal worktable and appends one summary journal row per aggregated group to
' the shared g_UriSiwake array, for either a red (negated) or black transfer.
' ReadWkData_Uri_4_Gokei builds a single grouped SELECT over WF23_SIWAKE_URI, joined to its
' C83_BUGYO setup and the M01_KAZEI_HD tax header, and runs it through gcnnMain. It then walks the
' rows in department order and starts a new total voucher at each department change. Module state
' set beforehand drives the work: gunySIWAKE_BMN, gstrKaiCd, g_nSyutuKjn, g_sDenYmdFr/To and
' g_nUriTenkiKbn shape the query, dates and tax fields, and m_Step_ReadWk holds the progress-bar
' position. Progress display and cancellation go through the FRM_COM09_001 form passed in.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

Partial Module MDL_F23_001
#Region "定数宣言"
#End Region

#Region "グローバル変数定義"
    '摘要欄編集用バッファ（配当伝票別）

    '読込みステップ情報

    '検索条件
#End Region

#Region "ワークデータ読込関数"
    '*******************************************************************************
    '　機能：売上ワークから帳票データを読込む関数
    '　引数：PI_frmSyori:進捗表示画面インスタンス
    '　　　：PI_IsAkaTenki:赤黒転記(True:赤転 False:黒転)
    '　　　：PO_ErrMsg:エラーメッセージ（戻り値により返すメッセージが異なる）
    '　戻値：0:正常、-100:キャンセル、-255:異常
    '*******************************************************************************
    Private Function ReadWkData_Uri_4_Gokei(ByRef PI_frmSyori As FRM_COM09_001, _
                                            ByVal PI_IsAkaTenki As Boolean, _
                                            ByRef PO_ErrMsg As String) As Integer

        Dim strSQL As New System.Text.StringBuilder
        Dim iRet As Com01Def.Com01Err
        Dim ds As DataSet = Nothing
        Dim drTemp As DataRow
        Dim iFirst, iCnt As Integer
        Dim Flag_Forced As Boolean
        Dim typKeyTemp As typGrpKey = Nothing
        Dim GyakuSiwaFlg As Boolean

        ' Starts at -255, so any Exit Function that does not set a result, including the
        ' read-failure branch and the Catch, reports an error to the caller.
        ReadWkData_Uri_4_Gokei = -255
        Try
            PO_ErrMsg = ""

            strSQL.Length = 0
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" WK.* ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" (")
            strSQL.AppendLine("SELECT ")
            '部門が有の場合
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                strSQL.AppendLine(" SW.M28_BUGYO_BMN, ")
            Else
                ' When journals carry no department, a four-space column is still selected so
                ' later code can read M28_BUGYO_BMN. It trims to "", so the whole result forms one
                ' department group.
                strSQL.AppendLine(" SPACE(4) AS M28_BUGYO_BMN, ")
            End If
            strSQL.AppendLine(" SW.DENKU_CD, ")
            strSQL.AppendLine(" SW.DENKU_RM, ")
            strSQL.AppendLine(" SW.ZEIDEN_FL, ")
            strSQL.AppendLine(" SW.GENKAKE_FL, ")
            strSQL.AppendLine(" SW.SUR_FUGO, ")
            strSQL.AppendLine(" SW.TANKA_FUGO, ")
            strSQL.AppendLine(" SW.KNG_FUGO, ")
            strSQL.AppendLine(" SW.KAZEI_CD, ")
            strSQL.AppendLine(" SW.ZEIRIT, ")
            strSQL.AppendLine(" SW.BUGYO_I_ZEIKBN, ")
            strSQL.AppendLine(" SW.KARI_KMK, ")
            strSQL.AppendLine(" SW.KASI_KMK, ")
            strSQL.AppendLine(" SW.KASI_HJO, ")
            strSQL.AppendLine(" ISNULL(M01H.ZEIRIT_KBN,0) AS ZEIRIT_KBN, ")
            strSQL.AppendLine(" BSM.KARI_BMN_FL AS C83_KARI_BMN_FL, ")
            strSQL.AppendLine(" BSM.KARI_BMN AS C83_KARI_BMN, ")
            strSQL.AppendLine(" BSM.KARI_HJO_FL AS C83_KARI_HJO_FL, ")
            strSQL.AppendLine(" BSM.KARI_TORISK_KBN AS C83_KARI_TORISK_KBN, ")
            strSQL.AppendLine(" BSM.KASI_BMN_FL AS C83_KASI_BMN_FL, ")
            strSQL.AppendLine(" BSM.KASI_BMN AS C83_KASI_BMN, ")
            strSQL.AppendLine(" BSM.KASI_HJO_FL AS C83_KASI_HJO_FL, ")
            strSQL.AppendLine(" BSM.KASI_TORISK_KBN AS C83_KASI_TORISK_KBN, ")
            strSQL.AppendLine(" BSM.TEKIYOU AS C83_TEKIYOU, ")
            strSQL.AppendLine(" BSM.FUSEN_COLOR AS C83_FUSEN_COLOR, ")
            strSQL.AppendLine(" BSM.FUSEN_MOJI AS C83_FUSEN_MOJI, ")
            If PI_IsAkaTenki Then
                ' For a red transfer every summed amount is negated, so a group summing to 1000 is
                ' written as -1000.
                strSQL.AppendLine(" SUM(SW.KIN) * -1 AS KIN, ")
                strSQL.AppendLine(" SUM(SW.ZEIOFF) * -1 AS ZEIOFF, ")
                strSQL.AppendLine(" SUM(SW.ZEI) * -1 AS ZEI, ")
                strSQL.AppendLine(" SUM(SW.IKKATUZEI) * -1 AS IKKATUZEI, ")
                strSQL.AppendLine(" SUM(SW.KARI_GAK) * -1 AS KARI_GAK, ")
                strSQL.AppendLine(" SUM(SW.KARI_ZEI) * -1 AS KARI_ZEI, ")
                strSQL.AppendLine(" SUM(SW.KASI_GAK) * -1 AS KASI_GAK, ")
                strSQL.AppendLine(" SUM(SW.KASI_ZEI) * -1 AS KASI_ZEI ")
            Else
                strSQL.AppendLine(" SUM(SW.KIN) AS KIN, ")
                strSQL.AppendLine(" SUM(SW.ZEIOFF) AS ZEIOFF, ")
                strSQL.AppendLine(" SUM(SW.ZEI) AS ZEI, ")
                strSQL.AppendLine(" SUM(SW.IKKATUZEI) AS IKKATUZEI, ")
                strSQL.AppendLine(" SUM(SW.KARI_GAK) AS KARI_GAK, ")
                strSQL.AppendLine(" SUM(SW.KARI_ZEI) AS KARI_ZEI, ")
                strSQL.AppendLine(" SUM(SW.KASI_GAK) AS KASI_GAK, ")
                strSQL.AppendLine(" SUM(SW.KASI_ZEI) AS KASI_ZEI ")
            End If
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" WF23_SIWAKE_URI AS SW ")
            strSQL.AppendLine(" INNER JOIN C83_BUGYO AS BSM ON ")
            strSQL.AppendLine("  (SW.DENKU_CD = BSM.DENKU_CD AND ")
            ' Single quotes in the company code are doubled so the value stays inside its SQL
            ' string literal.
            strSQL.AppendLine("   BSM.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND ")
            ' The inner join keeps only worktable rows whose DENKU_CD has a C83_BUGYO entry of the
            ' Gokei transfer kind for this company. Rows without such a setup are dropped from the
            ' output.
            strSQL.AppendLine("   BSM.TENKI_KBN = " & genmTenkiKbn.Gokei & ") ")
            strSQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS M01H ON ")
            strSQL.AppendLine("  (SW.KAZEI_CD = M01H.KAZEI ) ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" SW.KEIJO_FL = " & genmKeijoFl.Sumi & " AND ")
            ' Leaves out tax lines (ZEIDEN_FL = ZeiLine) when tax processing is DenSoto or
            ' DenMeisaiSoto. Tax lines under any other processing flag are still summed.
            strSQL.AppendLine(" NOT (SW.TAX_PROC_FL IN ( " & genmTaxProcFl.DenSoto & ", " & genmTaxProcFl.DenMeisaiSoto & ") AND " & _
                                    "SW.ZEIDEN_FL = " & genmZeidenFl.ZeiLine & ") AND ")
            If PI_IsAkaTenki Then
                ' The red pass reads rows whose DATA_KBN is not Tenki, and the black pass reads
                ' only Tenki rows.
                strSQL.AppendLine(" SW.DATA_KBN <> " & enmDataKbn.Tenki & " ")
            Else
                strSQL.AppendLine(" SW.DATA_KBN = " & enmDataKbn.Tenki & " ")
            End If
            strSQL.AppendLine("GROUP BY ")
            '部門が有の場合
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                strSQL.AppendLine(" SW.M28_BUGYO_BMN, ")
            End If
            strSQL.AppendLine(" SW.DENKU_CD, ")
            strSQL.AppendLine(" SW.DENKU_RM, ")
            strSQL.AppendLine(" SW.ZEIDEN_FL, ")
            strSQL.AppendLine(" SW.GENKAKE_FL, ")
            strSQL.AppendLine(" SW.SUR_FUGO, ")
            strSQL.AppendLine(" SW.TANKA_FUGO, ")
            strSQL.AppendLine(" SW.KNG_FUGO, ")
            strSQL.AppendLine(" SW.KAZEI_CD, ")
            strSQL.AppendLine(" SW.ZEIRIT, ")
            strSQL.AppendLine(" SW.BUGYO_I_ZEIKBN, ")
            strSQL.AppendLine(" SW.KARI_KMK, ")
            strSQL.AppendLine(" SW.KASI_KMK, ")
            strSQL.AppendLine(" SW.KASI_HJO, ")
            ' Grouped on the raw ZEIRIT_KBN, while the select list wraps it in ISNULL. A missing
            ' tax header therefore forms its own group and yields 0 rather than DBNull.
            strSQL.AppendLine(" M01H.ZEIRIT_KBN, ")
            strSQL.AppendLine(" BSM.KARI_BMN_FL, ")
            strSQL.AppendLine(" BSM.KARI_BMN, ")
            strSQL.AppendLine(" BSM.KARI_HJO_FL, ")
            strSQL.AppendLine(" BSM.KARI_TORISK_KBN, ")
            strSQL.AppendLine(" BSM.KASI_BMN_FL, ")
            strSQL.AppendLine(" BSM.KASI_BMN, ")
            strSQL.AppendLine(" BSM.KASI_HJO_FL, ")
            strSQL.AppendLine(" BSM.KASI_TORISK_KBN, ")
            strSQL.AppendLine(" BSM.TEKIYOU, ")
            strSQL.AppendLine(" BSM.FUSEN_COLOR, ")
            strSQL.AppendLine(" BSM.FUSEN_MOJI ")
            strSQL.AppendLine(") AS WK ")
            strSQL.AppendLine("WHERE ")
            ' Drops groups whose debit and credit amounts and taxes all net to zero, for example a
            ' +500 row and a -500 row under the same key.
            strSQL.AppendLine(" NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) ")
            strSQL.AppendLine("ORDER BY ")
            '部門が有の場合
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                ' Sorting by department first keeps each department's rows together, which the
                ' break check in the loop depends on.
                strSQL.AppendLine(" WK.M28_BUGYO_BMN, WK.KARI_KMK, WK.DENKU_CD ")
            Else
                strSQL.AppendLine(" WK.KARI_KMK, WK.DENKU_CD ")
            End If

            '売上ワークひとまとめSQL実行
            ds = New DataSet
            iRet = gcnnMain.ExecuteAdapter(strSQL.ToString, ds, "")
            If iRet <> Com01Def.Com01Err.Ok Then
                If iRet = Com01Def.Com01Err.Inv Then
                    ' A result of Inv returns 15 with PO_ErrMsg left empty, a value outside the
                    ' three codes listed in the header.
                    Return 15
                Else
                    PO_ErrMsg = "奉行仕訳ワーク(売上)の読み込みに失敗しました。"
                    Exit Function
                End If
            End If

            ' New rows go after the existing entries. With 5 elements and 3 result rows, iFirst
            ' becomes 4, the array is resized to index 7, and indices 5 to 7 are filled.
            iFirst = g_UriSiwake.Length - 1
            ReDim Preserve g_UriSiwake(iFirst + ds.Tables(0).Rows.Count)

            '部門が有の場合
            '　ブレイクキーをセットしておいて削除していたレコードとすれば、
            '　最初に合計行を設定するようになる（実合計行が配当先の無い削除していたレコードの場合に対応）
            typKeyTemp.BUKA_BUGYO_BMN = "*---Dummy---*"

            iCnt = 0
            Flag_Forced = False
            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                drTemp = ds.Tables(0).Rows(i)
                ' Department change check. Without departments, every row trims to "", so only the
                ' first row breaks.
                If CType(drTemp("M28_BUGYO_BMN"), String).Trim() <> typKeyTemp.BUKA_BUGYO_BMN Then
                    '部門が有の場合
                    Flag_Forced = True
                    '伝票明細情報をセット
                    typKeyTemp.DATA_NO = 0
                    ' Every row in a department group shares this voucher key: DATA_NO 0, the
                    ' total voucher number, and one date.
                    typKeyTemp.DEN_NO = C_DEN_NO_TOTAL
                    ' With the date-based output basis the voucher is dated at the end of the
                    ' range. Otherwise it is dated from the range start, passed through
                    ' Com06_99toDD.
                    If g_nSyutuKjn = genmSyutuKjn.DenYmd Then
                        '出力基準・伝票日付(帳票出力基準日付)
                        typKeyTemp.DEN_YMD = g_sDenYmdTo.Trim()
                    Else
                        '出力基準・起票単位 同日(起票者)
                        typKeyTemp.DEN_YMD = Com06.Com06_99toDD(g_sDenYmdFr.Trim())
                    End If
                    typKeyTemp.TORISK_CD = ""
                    typKeyTemp.TORISK_RM = ""
                    ' -1 is the tax processing flag passed to GetKasiZeiKeisan for every row of
                    ' these total vouchers.
                    typKeyTemp.TAX_PROC_FL = -1
                    typKeyTemp.TOKSK_BUGYO_TORISK = ""
                    typKeyTemp.SIRSK_BUGYO_TORISK = ""
                    '部門が有の場合
                    typKeyTemp.BUKA_BUGYO_BMN = CType(drTemp("M28_BUGYO_BMN"), String).Trim()
                    ' Finishes the previous group before the counter resets. Here iFirst still
                    ' points at that group's last written row, which gets "*" if the group had one
                    ' row and a blank otherwise.
                    If iCnt > 0 Then
                        If iCnt = 1 Then
                            g_UriSiwake(iFirst).DENPYO_FL = "*"
                        Else
                            g_UriSiwake(iFirst).DENPYO_FL = " "
                        End If
                    End If
                    iCnt = 0
                End If
                '逆仕訳判定
                If (CType(drTemp("SUR_FUGO"), Integer) * CType(drTemp("TANKA_FUGO"), Integer)) = -1 Then
                    GyakuSiwaFlg = True
                ElseIf CType(drTemp("SUR_FUGO"), Integer) = 0 _
                    AndAlso CType(drTemp("TANKA_FUGO"), Integer) = 0 _
                            AndAlso CType(drTemp("KNG_FUGO"), Integer) = -1 Then
                    GyakuSiwaFlg = True
                Else
                    '符号判定が、金額のみの場合は対応なし
                    GyakuSiwaFlg = False
                End If

                iFirst += 1
                iCnt += 1
                With g_UriSiwake(iFirst)
                    '伝票マーク
                    If Flag_Forced Then
                        ' Only the first row of each department group gets "*", because
                        ' Flag_Forced is cleared after each row.
                        .DENPYO_FL = "*"
                    Else
                        .DENPYO_FL = " "
                    End If
                    .DATA_NO = typKeyTemp.DATA_NO
                    .DENPYO_YMD = typKeyTemp.DEN_YMD
                    .DENPYO_NO = typKeyTemp.DEN_NO
                    .KARI_KMK = CType(drTemp("KARI_KMK"), String).Trim()
                    .KARI_HJO = ""
                    '部門が有の場合
                    If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                        ' Flag value 1 takes the department from the current group; otherwise the
                        ' fixed department from the C83_BUGYO setup is used.
                        If CType(drTemp("C83_KARI_BMN_FL"), Integer) = 1 Then
                            .KARI_BMN = typKeyTemp.BUKA_BUGYO_BMN
                        Else
                            .KARI_BMN = CType(drTemp("C83_KARI_BMN"), String).Trim()
                        End If
                    Else
                        .KARI_BMN = ""
                    End If
                    .KARI_GAK = CType(drTemp("KARI_GAK"), Decimal)
                    .KARI_ZEI = CType(drTemp("KARI_ZEI"), Decimal)
                    ' The debit side always gets fixed tax settings, and only the credit side
                    ' takes tax class, type and rate from the data.
                    .KARI_ZEIKEISAN = "1"
                    .KARI_ZEIKBN = "    "
                    .KARI_ZEISYUBETSU = ""
                    .KARI_ZEIRIT = ""
                    .KARI_TORISK = ""
                    .KASI_KMK = CType(drTemp("KASI_KMK"), String).Trim()
                    .KASI_HJO = CType(drTemp("KASI_HJO"), String).Trim()
                    '部門が有の場合
                    If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                        If CType(drTemp("C83_KASI_BMN_FL"), Integer) = 1 Then
                            .KASI_BMN = typKeyTemp.BUKA_BUGYO_BMN
                        Else
                            .KASI_BMN = CType(drTemp("C83_KASI_BMN"), String).Trim()
                        End If
                    Else
                        .KASI_BMN = ""
                    End If
                    .KASI_GAK = CType(drTemp("KASI_GAK"), Decimal)
                    .KASI_ZEI = CType(drTemp("KASI_ZEI"), Decimal)
                    .KASI_ZEIKEISAN = GetKasiZeiKeisan(g_nUriTenkiKbn, typKeyTemp.TAX_PROC_FL, _
                                                       CType(drTemp("ZEIDEN_FL"), genmZeidenFl), GyakuSiwaFlg)
                    .KASI_ZEIKBN = CType(drTemp("BUGYO_I_ZEIKBN"), String)
                    ' The tax type and rate are copied only when the row has a non-blank tax
                    ' class; otherwise both stay empty.
                    If Trim(CType(drTemp("BUGYO_I_ZEIKBN"), String)) <> "" Then
                        .KASI_ZEISYUBETSU = CType(drTemp("ZEIRIT_KBN"), String)
                        .KASI_ZEIRIT = CType(drTemp("ZEIRIT"), String)
                    Else
                        .KASI_ZEISYUBETSU = ""
                        .KASI_ZEIRIT = ""
                    End If
                    .KASI_TORISK = ""
                    .TEKIYOU = CType(drTemp("C83_TEKIYOU"), String).Trim()
                    If .TEKIYOU = "" Then
                        If g_nSyutuKjn = genmSyutuKjn.DenYmd Then
                            ' The default description is the last four characters of each range
                            ' date joined by "～", followed by the voucher-type name. The other
                            ' output basis uses only the converted start date.
                            .TEKIYOU = Right(g_sDenYmdFr, 4) & _
                                       "～" & Right(g_sDenYmdTo, 4) & _
                                       " " & CType(drTemp("DENKU_RM"), String).Trim()
                        Else
                            .TEKIYOU = Right(Com06.Com06_99toDD(g_sDenYmdFr), 4) & _
                                        " " & CType(drTemp("DENKU_RM"), String).Trim()
                        End If
                    End If
                    .FUSEN_COLOR = CType(drTemp("C83_FUSEN_COLOR"), Integer)
                    .FUSEN_MOJI = CType(drTemp("C83_FUSEN_MOJI"), String).Trim()
                    .GyakuSiwakeFlg = GyakuSiwaFlg
                    If g_UriSiwake(iFirst).GyakuSiwakeFlg Then
                        ' The finished element is handed to GyakuSiwake only after all its fields
                        ' are set.
                        GyakuSiwake(g_UriSiwake(iFirst))  '逆仕訳
                    End If
                End With

                Flag_Forced = False

                '進捗表示
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, _
                                         m_Step_ReadWk.PbrVal + CInt(((i + 1) * 100) / ds.Tables(0).Rows.Count), _
                                         m_Step_ReadWk.PbrMax)
                ' DoEvents lets the form process a Cancel click during the loop. Rows written so
                ' far stay in the already enlarged array.
                Application.DoEvents()
                If PI_frmSyori.CancelClicked Then
                    ReadWkData_Uri_4_Gokei = -100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            Next
            ' Applies the same end-of-group marking to the last group, which has no following
            ' department change to trigger it.
            If iCnt > 0 Then
                If iCnt = 1 Then
                    g_UriSiwake(iFirst).DENPYO_FL = "*"
                Else
                    g_UriSiwake(iFirst).DENPYO_FL = " "
                End If
            End If

            ReadWkData_Uri_4_Gokei = 0  '正常終了

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace()
            ' Frame 0 of a new StackTrace is this function itself, so the message names this
            ' method rather than the place where the exception was raised.
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & _
                        ControlChars.CrLf & _
                        ControlChars.CrLf & _
                        objStackFrame.GetMethod().ReflectedType.ToString() & _
                        ControlChars.CrLf & _
                        objStackFrame.GetMethod().Name
        Finally
            Try
                If ds IsNot Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
                'Ignore
            End Try
            ' Runs on success, cancel and failure alike, so the shared progress base always moves
            ' past this step by 100.
            m_Step_ReadWk.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)
        End Try

    End Function

#End Region

End Module
