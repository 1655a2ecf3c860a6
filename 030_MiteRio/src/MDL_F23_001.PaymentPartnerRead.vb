' Reads the funds-based special journal work data for payments, sums it per supplier, optional
' department, voucher type and account pair, and appends one journal entry per summed row to the
' shared array g_ShaSiwake. Rows arrive ordered by supplier and department, so the loop detects a
' change of group key by comparing each row with the previous key held in gkey_key. When a group
' closes, it either appends one extra unpaid entry through SetMiharaiSiwake_Sha_3_ToriskGrp or
' settles the last entry's voucher flag. Progress is shown per row, the user can cancel between
' rows, and the Finally block always advances the progress step by 100.
Option Strict Off
Option Explicit On

Partial Module MDL_F23_001


    '***************************************************************************************
    '　機能: [部局別科目]の資金別特殊仕訳データを読み込む(貸借集計依頼区分=3)
    '　引数: (I) PI_frmSyori   - 処理中画面
    '　　　: (I) PI_IsAkaTenki - True:赤伝票の集計を行う
    '　　　: (O) PO_ErrMsg     - エラーメッセージ
    '　戻値: 0:正常終了のとき
    '　　　:-100:処理を中止したとき
    '　　　:それ以外:エラー
    '***************************************************************************************
    Private Function ReadWkData_Sha_3_ToriskGrp(ByRef PI_frmSyori As FRM_COM09_001, ByVal PI_IsAkaTenki As Boolean, ByRef PO_ErrMsg As String, Optional ByVal PI_MiharaiKariKmk As String = "", Optional ByVal PI_MiharaiKasiKmk As String = "") As Integer

        Dim udtErr As Com01Def.Com01Err
        Dim strSql As String
        Dim rsDATA As DataSet = Nothing

        'レコードカウント
        Dim nCnt As Integer = g_ShaSiwake.Length - 1
        ' Counts the entries written for the current group; it is reset to 0 when a new group
        ' starts. nCnt, declared above, starts at the last existing index, so new entries are
        ' appended after those from earlier reads.
        Dim nGrpCnt As Integer = 0
        ' Running total of MIHA_KIN for the current group. In red-voucher mode it is already
        ' negated by the query.
        Dim nMiharaiKin As Decimal
        ' True only while the first row of a new group is being written, so that entry alone gets
        ' the "*" voucher flag.
        Dim bFirstFlg As Boolean

        ' Holds the current group's supplier and department key, plus the date, number and codes
        ' copied into every entry of the group.
        Dim gkey_key As typGrpKey

        ' Set per row from KNG_FUGO; when True, the finished entry is passed to GyakuSiwake.
        Dim bIsGyaku As Boolean
        Dim S_MihaTorisk As String = ""

        Try

            ' Default result. Any exit that does not set a value (query failure, exception)
            ' returns -255.
            ReadWkData_Sha_3_ToriskGrp = -255

            PO_ErrMsg = ""

            'SQL文の作成
            strSql = ""
            ' The inner query sums the work rows per group, the outer query drops all-zero groups
            ' and orders the rest for the group-break loop.
            strSql = strSql & "SELECT "
            strSql = strSql & " WK.* "
            strSql = strSql & "FROM "
            strSql = strSql & " ("
            strSql = strSql & "SELECT "
            strSql = strSql & " SW.SIRSK_CD, "
            strSql = strSql & " SW.M42_SIRSK_RM, "
            strSql = strSql & " SW.M42_BUGYO_TORISK, "
            ' With departments off, a constant four-space column is selected so R("M28_BUGYO_BMN")
            ' always exists; it trims to "", so groups then depend on the supplier alone.
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                strSql = strSql & " SW.M28_BUGYO_BMN, "
            Else
                strSql = strSql & " SPACE(4) AS M28_BUGYO_BMN, "
            End If
            strSql = strSql & " SW.DENKU_CD, "
            strSql = strSql & " SW.DENKU_RM, "
            strSql = strSql & " SW.KNG_FUGO, "
            strSql = strSql & " SW.M24_BUGYO_HJO, "
            ' TEG_NO and TEG_YMD are not part of the GROUP BY, so the maximum per group is taken.
            strSql = strSql & " MAX(SW.TEG_NO) AS TEG_NO, "
            strSql = strSql & " MAX(SW.TEG_YMD) AS TEG_YMD, "
            strSql = strSql & " SW.KARI_KMK, "
            strSql = strSql & " SW.KASI_KMK, "

            strSql = strSql & " BSM.KARI_BMN_FL AS C83_KARI_BMN_FL, "
            strSql = strSql & " BSM.KARI_BMN AS C83_KARI_BMN, "
            strSql = strSql & " BSM.KARI_HJO_FL AS C83_KARI_HJO_FL, "
            strSql = strSql & " BSM.KARI_TORISK_KBN AS C83_KARI_TORISK_KBN, "
            strSql = strSql & " BSM.KASI_BMN_FL AS C83_KASI_BMN_FL, "
            strSql = strSql & " BSM.KASI_BMN AS C83_KASI_BMN, "
            strSql = strSql & " BSM.KASI_HJO_FL AS C83_KASI_HJO_FL, "
            strSql = strSql & " BSM.KASI_TORISK_KBN AS C83_KASI_TORISK_KBN, "
            strSql = strSql & " BSM.TEKIYOU AS C83_TEKIYOU, "
            strSql = strSql & " BSM.FUSEN_COLOR AS C83_FUSEN_COLOR, "
            strSql = strSql & " BSM.FUSEN_MOJI AS C83_FUSEN_MOJI, "

            ' For red vouchers every sum is multiplied by -1, so a KIN total of 5000 becomes -5000
            ' in the entry amounts and in the unpaid total.
            If PI_IsAkaTenki Then
                '赤伝票の集計の場合は"DATA_KBN"値とは"逆符号"にする
                strSql = strSql & " SUM(SW.KIN) * -1 AS KIN, "
                strSql = strSql & " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                strSql = strSql & " SUM(SW.ZEI) * -1 AS ZEI, "
                strSql = strSql & " SUM(SW.MIHA_KIN) * -1 AS MIHA_KIN "
            Else
                strSql = strSql & " SUM(SW.KIN) AS KIN, "
                strSql = strSql & " SUM(SW.ZEIOFF) AS ZEIOFF, "
                strSql = strSql & " SUM(SW.ZEI) AS ZEI, "
                strSql = strSql & " SUM(SW.MIHA_KIN) AS MIHA_KIN "
            End If

            strSql = strSql & "FROM "
            strSql = strSql & " WF23_SIWAKE_SHA AS SW "
            strSql = strSql & " INNER JOIN C83_BUGYO AS BSM ON "
            strSql = strSql & "  (SW.DENKU_CD = BSM.DENKU_CD AND "
            ' Single quotes in the company code are doubled so the value stays inside the SQL
            ' string literal.
            strSql = strSql & "   BSM.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            ' The inner join keeps only work rows whose voucher type has a master row for this
            ' company with the ToriskGrp transfer division.
            strSql = strSql & "   BSM.TENKI_KBN = " & genmTenkiKbn.ToriskGrp & ") "
            strSql = strSql & "WHERE "
            ' Red mode reads every row whose DATA_KBN is not Tenki; normal mode reads only Tenki
            ' rows. The two modes never read the same rows.
            If PI_IsAkaTenki Then
                strSql = strSql & " SW.DATA_KBN <> " & enmDataKbn.Tenki & " "     '赤伝票の集計の場合
            Else
                strSql = strSql & " SW.DATA_KBN = " & enmDataKbn.Tenki & " "
            End If
            strSql = strSql & "GROUP BY "
            strSql = strSql & " SW.SIRSK_CD, "
            strSql = strSql & " SW.M42_SIRSK_RM, "
            strSql = strSql & " SW.M42_BUGYO_TORISK, "
            ' The department column is grouped only when it was selected from the work table;
            ' otherwise it is a constant.
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                strSql = strSql & " SW.M28_BUGYO_BMN, "
            End If
            strSql = strSql & " SW.DENKU_CD, "
            strSql = strSql & " SW.DENKU_RM, "
            strSql = strSql & " SW.KNG_FUGO, "
            strSql = strSql & " SW.M24_BUGYO_HJO, "
            strSql = strSql & " SW.KARI_KMK, "
            strSql = strSql & " SW.KASI_KMK, "
            strSql = strSql & " BSM.KARI_BMN_FL, "
            strSql = strSql & " BSM.KARI_BMN, "
            strSql = strSql & " BSM.KARI_HJO_FL, "
            strSql = strSql & " BSM.KARI_TORISK_KBN, "
            strSql = strSql & " BSM.KASI_BMN_FL, "
            strSql = strSql & " BSM.KASI_BMN, "
            strSql = strSql & " BSM.KASI_HJO_FL, "
            strSql = strSql & " BSM.KASI_TORISK_KBN, "
            strSql = strSql & " BSM.TEKIYOU, "
            strSql = strSql & " BSM.FUSEN_COLOR, "
            strSql = strSql & " BSM.FUSEN_MOJI "

            strSql = strSql & ") AS WK "
            strSql = strSql & "WHERE "
            ' A group is dropped only when KIN, ZEIOFF and ZEI are all zero; MIHA_KIN is not
            ' tested.
            strSql = strSql & " NOT (WK.KIN = 0 AND WK.ZEIOFF = 0 AND WK.ZEI = 0) "
            strSql = strSql & "ORDER BY "
            ' The order must begin with the group key (supplier, then department), because the
            ' loop closes a group on the first row whose key differs. Without this order one
            ' supplier would be split into several groups.
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                strSql = strSql & " WK.SIRSK_CD, WK.M28_BUGYO_BMN, WK.KARI_KMK, WK.DENKU_CD "
            Else
                strSql = strSql & " WK.SIRSK_CD, WK.KARI_KMK, WK.DENKU_CD "
            End If

            rsDATA = New DataSet
            ' On success the result rows are in rsDATA.Tables(0).
            udtErr = gcnnMain.ExecuteAdapter(strSql, rsDATA, "")

            Select Case udtErr
                Case Com01Def.Com01Err.OK
                    'ok
                Case Com01Def.Com01Err.Inv
                    ' Returns 15 without setting an error message.
                    ReadWkData_Sha_3_ToriskGrp = 15
                    Exit Function
                Case Else
                    ' The result stays -255 here.
                    PO_ErrMsg = "奉行仕訳ワーク(支払)の読み込みに失敗しました。"
                    Exit Function
            End Select


            ' A placeholder key, so the first row is compared against it and opens the first
            ' group.
            gkey_key.TORISK_CD = "*---Dummy---*"
            gkey_key.BUKA_BUGYO_BMN = "*---Dummy---*"

            bFirstFlg = False       '最初の1レコード目かを判定

            '---------------------------------
            ' レコードが無くなるまで繰り返し
            '---------------------------------
            For i As Integer = 0 To rsDATA.Tables(0).Rows.Count - 1
                Dim R As DataRow = rsDATA.Tables(0).Rows(i)

                'グループキー
                If CStr(R("SIRSK_CD")).Trim <> gkey_key.TORISK_CD OrElse
                    CStr(R("M28_BUGYO_BMN")).Trim <> gkey_key.BUKA_BUGYO_BMN Then
                    ' Closes the previous group before the new one starts. Nothing is done for the
                    ' very first row, because no group is open yet.
                    If nGrpCnt > 0 Then ' 最初のグループかを判断

                        '未払がある場合それ相当の科目を使用する
                        If nMiharaiKin <> 0 AndAlso gunyMIHARAI_OPTION = genmMiharaiOption.Ari Then
                            ' With a nonzero unpaid total and the unpaid option on, one more entry
                            ' is appended to the array, carrying the group's total on both sides.
                            nCnt = nCnt + 1
                            ReDim Preserve g_ShaSiwake(nCnt)
                            nGrpCnt = nGrpCnt + 1

                            ' The supplier's code from the work data is used as the partner on
                            ' both sides of the unpaid entry.
                            S_MihaTorisk = gkey_key.SIRSK_BUGYO_TORISK
                            SetMiharaiSiwake_Sha_3_ToriskGrp(
                                g_ShaSiwake(nCnt), gkey_key,
                                PI_MiharaiKariKmk, S_MihaTorisk,
                                PI_MiharaiKasiKmk, S_MihaTorisk,
                                nMiharaiKin
                            )
                        Else
                            ' 伝票フラグをセットする
                            If nGrpCnt = 1 Then
                                ' Without an unpaid entry, the group's last entry is flagged "*"
                                ' only when it is also the group's only entry; otherwise it gets a
                                ' blank.
                                g_ShaSiwake(nCnt).DENPYO_FL = "*"
                            Else
                                g_ShaSiwake(nCnt).DENPYO_FL = " "
                            End If
                        End If
                    End If

                    ' 最初の１レコード目か判断する為セット
                    bFirstFlg = True

                    'データ初期化
                    gkey_key.DATA_NO = 0
                    ' All entries of the group share DATA_NO 0 and the total voucher number.
                    gkey_key.DEN_NO = C_DEN_NO_TOTAL

                    ' For a date-range extraction the voucher date is the range's end date.
                    ' Otherwise it is derived from the start date by Com06_99toDD.
                    If g_nSyutuKjn = genmSyutuKjn.DenYmd Then
                        gkey_key.DEN_YMD = g_sDenYmdTo.Trim
                    Else
                        gkey_key.DEN_YMD = Com06_99toDD(g_sDenYmdFr.Trim)
                    End If

                    ' The new key values are taken from the row that opened the group. Every later
                    ' row with the same key reuses them.
                    gkey_key.TORISK_CD = CStr(R("SIRSK_CD")).Trim             '支払先
                    gkey_key.TORISK_RM = CStr(R("M42_SIRSK_RM")).Trim

                    gkey_key.TOKSK_BUGYO_TORISK = ""
                    gkey_key.SIRSK_BUGYO_TORISK = CStr(R("M42_BUGYO_TORISK")).Trim
                    gkey_key.BUKA_BUGYO_BMN = CStr(R("M28_BUGYO_BMN")).Trim

                    ' The counters start at 0 for the new group and are then raised by this same
                    ' row below.
                    nGrpCnt = 0
                    nMiharaiKin = 0

                End If

                ' A KNG_FUGO of -1 marks the row for reversal once its entry is filled in.
                If CType(R("KNG_FUGO"), Integer) = -1 Then
                    bIsGyaku = True
                Else
                    bIsGyaku = False
                End If

                ' 仕訳情報取得
                '----------------
                nCnt = nCnt + 1
                ' The array grows by one element per row, keeping earlier entries.
                ReDim Preserve g_ShaSiwake(nCnt)

                nGrpCnt = nGrpCnt + 1
                ' For example, rows with MIHA_KIN 300 and 200 in one group give an unpaid total of
                ' 500 when the group closes.
                nMiharaiKin = nMiharaiKin + CType(R("MIHA_KIN"), Decimal)

                With g_ShaSiwake(nCnt)
                    ' 伝票フラグ
                    If bFirstFlg = True Then
                        ' Only the first entry of a group starts a voucher.
                        .DENPYO_FL = "*"
                    Else
                        .DENPYO_FL = " "
                    End If

                    ' Entry header values come from the group key, not from the row.
                    .DATA_NO = gkey_key.DATA_NO
                    .DENPYO_YMD = gkey_key.DEN_YMD
                    .DENPYO_NO = gkey_key.DEN_NO


                    ' 借方科目コード
                    .KARI_KMK = CStr(R("KARI_KMK")).Trim

                    ' 借方補助科目コード
                    If CInt(R("C83_KARI_HJO_FL")) = 1 Then

                        ' When the master enables a debit sub-account, voucher type "311" takes it
                        ' from the row's M24_BUGYO_HJO; any other type uses the supplier's code.
                        Dim S_DK As String = CStr(R("DENKU_CD")).Trim
                        If S_DK = "311" Then
                            .KARI_HJO = CStr(R("M24_BUGYO_HJO")).Trim
                        Else
                            .KARI_HJO = Trim(gkey_key.SIRSK_BUGYO_TORISK)
                        End If
                    Else
                        .KARI_HJO = ""
                    End If

                    ' 借方部門
                    ''-----------------------------
                    If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                        ' With departments on, flag 1 takes the group's department from the work
                        ' data; otherwise the fixed department from the master row is used.
                        If CInt(R("C83_KARI_BMN_FL")) = 1 Then
                            .KARI_BMN = gkey_key.BUKA_BUGYO_BMN
                        Else
                            .KARI_BMN = CStr(R("C83_KARI_BMN")).Trim
                        End If
                    Else
                        .KARI_BMN = ""
                    End If

                    ' 借方額
                    .KARI_GAK = CType(R("KIN"), Decimal)

                    ' Debit tax is always 0 with calculation type "1". Tax is carried only on the
                    ' credit side.
                    .KARI_ZEI = 0
                    .KARI_ZEIKEISAN = "1"

                    .KARI_ZEISYUBETSU = ""
                    .KARI_ZEIRIT = ""
                    .KARI_ZEIKBN = "    "

                    '借方取引先（部内取引先コード）
                    Select Case CType(CInt(R("C83_KARI_TORISK_KBN")), genmBubyoIToriskKbn)
                        ' The debit partner is filled only when the master's partner division is
                        ' Sirsk; any other division leaves it empty.
                        Case genmBubyoIToriskKbn.Sirsk
                            .KARI_TORISK = gkey_key.SIRSK_BUGYO_TORISK
                        Case Else
                            .KARI_TORISK = ""
                    End Select

                    ' 貸方科目コード
                    .KASI_KMK = CStr(R("KASI_KMK")).Trim

                    ' 貸方補助科目コード
                    ''-----------------------------
                    If CInt(R("C83_KASI_HJO_FL")) = 1 Then
                        ' Unlike the debit side, the credit sub-account always comes from
                        ' M24_BUGYO_HJO when enabled, whatever the voucher type.
                        .KASI_HJO = CStr(R("M24_BUGYO_HJO")).Trim
                    Else
                        .KASI_HJO = ""
                    End If

                    ' 貸方部門
                    ''-----------------------------
                    If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                        ' Same department rule as the debit side, using the credit-side flag and
                        ' fixed department.
                        If CInt(R("C83_KASI_BMN_FL")) = 1 Then
                            .KASI_BMN = gkey_key.BUKA_BUGYO_BMN
                        Else
                            .KASI_BMN = CStr(R("C83_KASI_BMN")).Trim
                        End If
                    Else
                        .KASI_BMN = ""
                    End If

                    ' 貸方額
                    .KASI_GAK = CType(R("KIN"), Decimal)

                    ' Only these five voucher types carry the summed ZEI on the credit side with
                    ' calculation type "2". All others get 0 and type "1".
                    Select Case CStr(R("DENKU_CD")).Trim
                        Case "311", "317", "318", "381", "387"
                            .KASI_ZEI = CDec(R("ZEI"))
                            .KASI_ZEIKEISAN = "2"
                        Case Else
                            .KASI_ZEI = 0
                            .KASI_ZEIKEISAN = "1"
                    End Select

                    .KASI_ZEIKBN = "    "
                    .KASI_ZEISYUBETSU = ""
                    .KASI_ZEIRIT = ""

                    '貸方取引先（部内取引先コード）
                    Select Case CType(CInt(R("C83_KASI_TORISK_KBN")), genmBubyoIToriskKbn)
                        Case genmBubyoIToriskKbn.Sirsk
                            .KASI_TORISK = gkey_key.SIRSK_BUGYO_TORISK
                        Case Else
                            .KASI_TORISK = ""
                    End Select

                    ' 摘要
                    .TEKIYOU = CStr(R("C83_TEKIYOU")).Trim
                    ' An empty master description is replaced with a generated one: the last four
                    ' characters of the period start (and end, for a date range), followed by the
                    ' supplier code and the supplier's code from the work data.
                    If .TEKIYOU = "" Then

                        If g_nSyutuKjn = genmSyutuKjn.DenYmd Then
                            '期間指定の場合
                            .TEKIYOU = Right(g_sDenYmdFr, 4) & "～" & Right(g_sDenYmdTo, 4) & " " & Trim(gkey_key.TORISK_CD) & " " & Trim(gkey_key.SIRSK_BUGYO_TORISK)
                        Else
                            '月指定の場合
                            .TEKIYOU = Right(g_sDenYmdFr, 4) & " " & Trim(gkey_key.TORISK_CD) & " " & Trim(gkey_key.SIRSK_BUGYO_TORISK)

                        End If

                    End If

                    ' 付箋
                    .FUSEN_COLOR = CInt(R("C83_FUSEN_COLOR"))
                    ' Sticky-note color and text are copied from the master row unchanged.
                    .FUSEN_MOJI = CStr(R("C83_FUSEN_MOJI")).Trim

                    ' The reversal is applied last, after every field of the entry has been
                    ' filled.
                    .GyakuSiwakeFlg = bIsGyaku
                    If g_ShaSiwake(nCnt).GyakuSiwakeFlg Then
                        GyakuSiwake(g_ShaSiwake(nCnt))
                    End If

                End With


                ' Every later row of the same group gets a blank voucher flag.
                bFirstFlg = False

                'プログレスバー更新
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal + CInt((i + 1) * 100 / rsDATA.Tables(0).Rows.Count), m_Step_ReadWk.PbrMax)
                ' The progress value is the step base plus the share of rows done. With 4 rows,
                ' the second row adds 50 and the last adds 100.
                Application.DoEvents()

                'キャンセルされた場合
                If PI_frmSyori.CancelClicked = True Then
                    ' A cancel leaves the entries written so far in g_ShaSiwake. The Finally block
                    ' still runs.
                    ReadWkData_Sha_3_ToriskGrp = -100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If

            Next

            '未払がある場合それ相当の科目を使用する
            If nGrpCnt > 0 Then

                ' The last group is never closed by a key change, so it is closed here with the
                ' same rules as inside the loop.
                If nMiharaiKin <> 0 AndAlso gunyMIHARAI_OPTION = genmMiharaiOption.Ari Then
                    nCnt = nCnt + 1
                    ReDim Preserve g_ShaSiwake(nCnt)
                    nGrpCnt = nGrpCnt + 1

                    S_MihaTorisk = gkey_key.SIRSK_BUGYO_TORISK
                    SetMiharaiSiwake_Sha_3_ToriskGrp(
                        g_ShaSiwake(nCnt), gkey_key,
                        PI_MiharaiKariKmk, S_MihaTorisk,
                        PI_MiharaiKasiKmk, S_MihaTorisk,
                        nMiharaiKin
                    )
                Else
                    ' 伝票フラグをセットする
                    If nGrpCnt = 1 Then
                        ' With a single entry in the group the flag stays "*"; with more entries
                        ' the last one gets a blank.
                        g_ShaSiwake(nCnt).DENPYO_FL = "*"
                    Else
                        g_ShaSiwake(nCnt).DENPYO_FL = " "
                    End If
                End If

            End If

            ' Success is reported only after every row and the final group have been written,
            ' including when no rows were read.
            ReadWkData_Sha_3_ToriskGrp = 0
            Exit Function


        Catch ex As Exception
            ' GetFrame(0) of a fresh stack trace is this method, so its type and name are appended
            ' to the exception message. The result stays -255.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod().ReflectedType.ToString() & vbCrLf &
                        sf.GetMethod().Name
            Exit Function
        Finally

            ' Disposal errors are ignored so they cannot replace the result or message already
            ' set.
            Try
                If Not rsDATA Is Nothing Then
                    rsDATA.Dispose()
                    rsDATA = Nothing
                End If
            Catch ex As Exception
                '何もしない
            End Try

            ' Runs on every exit, including errors and cancel, so the step's base value always
            ' advances by 100 and the next step starts from there.
            m_Step_ReadWk.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)

        End Try

    End Function

    ''' <summary>
    ''' Fills one unpaid entry for a closed group. Both sides carry the same amount and no tax,
    ''' department or sub-account; only the accounts and partners passed in differ.
    ''' </summary>
    Private Sub SetMiharaiSiwake_Sha_3_ToriskGrp(ByRef P_ShaSiwake As gtypSiwakeRec,
                                      ByRef PI_GrpKey As typGrpKey,
                                      ByVal PI_MiharaiKariKmk As String, ByVal PI_MiharaiKariTorisk As String,
                                      ByVal PI_MiharaiKasiKmk As String, ByVal PI_MiharaiKasiTorisk As String,
                                      ByVal PI_MihaKin As Decimal)

        With P_ShaSiwake
            ' An unpaid entry never starts a voucher, because it always follows the group's own
            ' entries.
            .DENPYO_FL = " "

            .DATA_NO = PI_GrpKey.DATA_NO
            .DENPYO_YMD = PI_GrpKey.DEN_YMD
            .DENPYO_NO = PI_GrpKey.DEN_NO

            .KARI_KMK = PI_MiharaiKariKmk
            .KARI_HJO = ""
            .KARI_BMN = ""
            ' The amount is the group's unpaid total, which is negative in red mode.
            .KARI_GAK = PI_MihaKin

            .KARI_ZEI = 0
            .KARI_ZEIKEISAN = "1"
            .KARI_ZEIKBN = "    "
            .KARI_ZEISYUBETSU = ""
            .KARI_ZEIRIT = ""
            .KARI_TORISK = PI_MiharaiKariTorisk

            .KASI_KMK = PI_MiharaiKasiKmk
            .KASI_HJO = ""
            .KASI_BMN = ""
            .KASI_GAK = PI_MihaKin

            .KASI_ZEI = 0
            .KASI_ZEIKEISAN = "1"
            .KASI_ZEIKBN = "    "
            .KASI_ZEISYUBETSU = ""
            .KASI_ZEIRIT = ""
            .KASI_TORISK = PI_MiharaiKasiTorisk

            ' Unlike the group's own entries, this description always uses the start-to-end form,
            ' even when the extraction is not by date range.
            .TEKIYOU = Right(g_sDenYmdFr, 4) & "～" & Right(g_sDenYmdTo, 4) & " " & Trim(PI_GrpKey.TORISK_CD) & " " & Trim(PI_GrpKey.SIRSK_BUGYO_TORISK)

            .FUSEN_COLOR = 0
            .FUSEN_MOJI = ""

        End With

    End Sub


End Module
