' Builds the "total" (合計) journal lines for the per-vehicle-type journal output and applies the
' shared journal helpers to them. ReadWkData_Sha_4_Gokei sums the work table WF23_SIWAKE_SHA by
' department, slip kind, sign and accounts, joined to the C83_BUGYO master, and appends one record
' per summed row to the shared array g_ShaSiwake. When the department changes, or after the last
' row, it either appends an unpaid-lease line through SetMiharaiSiwake_Sha_4_Gokei or settles the
' group's slip-start flag. Rows whose sign column is -1 are flipped by GyakuSiwake.
' Fukugou_KariKmk later folds runs of equal debit accounts into the first line of each run, and
' the two Get*ZeiKeisan functions map tax settings to calculation-kind codes "1" or "2".
Imports GrapeCity.Win.Editors

Partial Module MDL_F23_001

#Region "  車種別仕訳処理：前提奉行仕訳ワークを読込み・処理"

    '////////////////////////////////////////////////////////////////////////
    '　機能　：奉行仕訳ワークデータを読込み「合計」データを生成する
    '　引数　：
    '　戻値　：=0  : 正常終了
    '　備考　：
    '////////////////////////////////////////////////////////////////////////
    Private Function ReadWkData_Sha_4_Gokei(ByRef PI_frmSyori As FRM_COM09_001, ByVal PI_IsAkaTenki As Boolean, ByRef PO_ErrMsg As String, _
                                    Optional ByVal PI_MiharaiKariKmk As String = "", Optional ByVal PI_MiharaiKasiKmk As String = "") As Integer

        ' Stays -255 unless the run finishes (0), the query reports Inv (15), or the user cancels
        ' (-100); any other failure returns -255 with PO_ErrMsg filled.
        Dim functionReturnValue As Integer = -255

        Dim SQLcmd As String
        Dim result As Com01Def.Com01Err
        Dim ds As DataSet = Nothing
        Dim r As DataRow
        Dim IsNegative As Boolean

        Dim IsNewLine As Boolean

        ' Starts at the last existing index, so new records are appended after whatever
        ' g_ShaSiwake already holds. The array must already exist, because Length is read here,
        ' outside the Try.
        Dim nCnt As Integer = g_ShaSiwake.Length - 1    'データ件数

        Dim nGokeRec As Integer = 0                         '合計レコード件数
        ' Running sum of MIHA_KIN for the current department group. It is reset at each group
        ' change and decides whether an unpaid-lease line is added when the group closes.
        Dim jMiharai As Decimal = 0                         'リース料金外貨建未払金累計
        ' Holds the current group's department, slip number and slip date, which are copied into
        ' every record of the group, including the unpaid line.
        Dim GrpKey As typGrpKey

        Try

            PO_ErrMsg = ""

            'SQL文生成
            SQLcmd = ""
            '支払
            SQLcmd = SQLcmd & "SELECT "
            SQLcmd = SQLcmd & " WK.* "
            SQLcmd = SQLcmd & "FROM "
            SQLcmd = SQLcmd & " (" 'Sub Begin
            SQLcmd = SQLcmd & "SELECT "
            ' With department journaling on, the real department column is selected. Otherwise a
            ' 4-space constant keeps the column present, so the loop below always finds one
            ' department value for every row.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                SQLcmd = SQLcmd & " SW.M28_BUGYO_BMN, "
            Else
                SQLcmd = SQLcmd & " SPACE(4) AS M28_BUGYO_BMN, "
            End If
            SQLcmd = SQLcmd & " SW.DENKU_CD, "
            SQLcmd = SQLcmd & " SW.DENKU_RM, "
            SQLcmd = SQLcmd & " SW.KNG_FUGO, "
            SQLcmd = SQLcmd & " SW.M24_BUGYO_HJO, "
            ' TEG_NO and TEG_YMD are taken with MAX so they need not be part of the GROUP BY.
            SQLcmd = SQLcmd & " MAX(SW.TEG_NO) AS TEG_NO, "
            SQLcmd = SQLcmd & " MAX(SW.TEG_YMD) AS TEG_YMD, "
            SQLcmd = SQLcmd & " SW.KARI_KMK, "
            SQLcmd = SQLcmd & " SW.KASI_KMK, "
            SQLcmd = SQLcmd & " BSM.KARI_BMN_FL AS C83_KARI_BMN_FL, "
            SQLcmd = SQLcmd & " BSM.KARI_BMN AS C83_KARI_BMN, "
            SQLcmd = SQLcmd & " BSM.KARI_HJO_FL AS C83_KARI_HJO_FL, "
            SQLcmd = SQLcmd & " BSM.KARI_TORISK_KBN AS C83_KARI_TORISK_KBN, "
            SQLcmd = SQLcmd & " BSM.KASI_BMN_FL AS C83_KASI_BMN_FL, "
            SQLcmd = SQLcmd & " BSM.KASI_BMN AS C83_KASI_BMN, "
            SQLcmd = SQLcmd & " BSM.KASI_HJO_FL AS C83_KASI_HJO_FL, "
            SQLcmd = SQLcmd & " BSM.KASI_TORISK_KBN AS C83_KASI_TORISK_KBN, "
            SQLcmd = SQLcmd & " BSM.TEKIYOU AS C83_TEKIYOU, "
            SQLcmd = SQLcmd & " BSM.FUSEN_COLOR AS C83_FUSEN_COLOR, "
            SQLcmd = SQLcmd & " BSM.FUSEN_MOJI AS C83_FUSEN_MOJI, "
            ' For a red (reversing) transfer, every sum is negated in SQL. For example, rows of
            ' KIN 600 and 400 give KIN -1000, so later code handles both modes the same way.
            If PI_IsAkaTenki = True Then
                SQLcmd = SQLcmd & " SUM(SW.KIN) * -1 AS KIN, "
                SQLcmd = SQLcmd & " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                SQLcmd = SQLcmd & " SUM(SW.ZEI) * -1 AS ZEI, "
                SQLcmd = SQLcmd & " SUM(SW.MIHA_KIN) * -1 AS MIHA_KIN "
            Else
                SQLcmd = SQLcmd & " SUM(SW.KIN) AS KIN, "
                SQLcmd = SQLcmd & " SUM(SW.ZEIOFF) AS ZEIOFF, "
                SQLcmd = SQLcmd & " SUM(SW.ZEI) AS ZEI, "
                SQLcmd = SQLcmd & " SUM(SW.MIHA_KIN) AS MIHA_KIN "
            End If
            SQLcmd = SQLcmd & "FROM "
            SQLcmd = SQLcmd & " WF23_SIWAKE_SHA AS SW "
            ' The inner join drops work rows whose DENKU_CD has no C83_BUGYO row for this company
            ' with the total transfer kind. The company code has its quotes doubled to keep the
            ' SQL literal intact.
            SQLcmd = SQLcmd & " INNER JOIN C83_BUGYO AS BSM ON "
            SQLcmd = SQLcmd & "  (SW.DENKU_CD = BSM.DENKU_CD AND "
            SQLcmd = SQLcmd & "   BSM.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            SQLcmd = SQLcmd & "   BSM.TENKI_KBN = " & genmTenkiKbn.Gokei & ") "
            SQLcmd = SQLcmd & "WHERE "
            ' A red transfer reads every row except the transfer data kind, while a normal run
            ' reads only the transfer data kind.
            If PI_IsAkaTenki = True Then
                SQLcmd = SQLcmd & " SW.DATA_KBN <> " & enmDataKbn.Tenki & " "
            Else
                SQLcmd = SQLcmd & " SW.DATA_KBN = " & enmDataKbn.Tenki & " "
            End If
            SQLcmd = SQLcmd & "GROUP BY "
            ' The GROUP BY must list every non-aggregated column of the SELECT. The real
            ' department column is grouped only when it was selected, because the SPACE(4)
            ' constant needs no grouping.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                SQLcmd = SQLcmd & " SW.M28_BUGYO_BMN, "
            Else
            End If
            SQLcmd = SQLcmd & " SW.DENKU_CD, "
            SQLcmd = SQLcmd & " SW.DENKU_RM, "
            SQLcmd = SQLcmd & " SW.KNG_FUGO, "
            SQLcmd = SQLcmd & " SW.M24_BUGYO_HJO, "
            SQLcmd = SQLcmd & " SW.KARI_KMK, "
            SQLcmd = SQLcmd & " SW.KASI_KMK, "
            SQLcmd = SQLcmd & " BSM.KARI_BMN_FL, "
            SQLcmd = SQLcmd & " BSM.KARI_BMN, "
            SQLcmd = SQLcmd & " BSM.KARI_HJO_FL, "
            SQLcmd = SQLcmd & " BSM.KARI_TORISK_KBN, "
            SQLcmd = SQLcmd & " BSM.KASI_BMN_FL, "
            SQLcmd = SQLcmd & " BSM.KASI_BMN, "
            SQLcmd = SQLcmd & " BSM.KASI_HJO_FL, "
            SQLcmd = SQLcmd & " BSM.KASI_TORISK_KBN, "
            SQLcmd = SQLcmd & " BSM.TEKIYOU, "
            SQLcmd = SQLcmd & " BSM.FUSEN_COLOR, "
            SQLcmd = SQLcmd & " BSM.FUSEN_MOJI "
            SQLcmd = SQLcmd & ") AS WK "
            SQLcmd = SQLcmd & "WHERE "
            ' Groups whose KIN, ZEIOFF and ZEI are all zero are dropped. MIHA_KIN is not checked,
            ' so a group with only an unpaid amount never reaches the loop.
            SQLcmd = SQLcmd & " NOT (WK.KIN = 0 AND WK.ZEIOFF = 0 AND WK.ZEI = 0) "
            SQLcmd = SQLcmd & "ORDER BY "
            ' Ordering by department first keeps each department's rows together. The loop relies
            ' on this because it detects a new group only by comparing against the previous row's
            ' department.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                SQLcmd = SQLcmd & " WK.M28_BUGYO_BMN, WK.KARI_KMK, WK.DENKU_CD "
            Else
                SQLcmd = SQLcmd & " WK.KARI_KMK, WK.DENKU_CD "
            End If

            'SQL文実行（DataSet取得）
            ds = New DataSet
            ' An Inv result returns 15 without a message. Any other failure sets the read-error
            ' message and returns -255.
            result = gcnnMain.ExecuteAdapter(SQLcmd, ds, "")
            If result <> Com01Def.Com01Err.Ok Then
                If result = Com01Def.Com01Err.Inv Then
                    functionReturnValue = 15
                    GoTo JP
                End If

                PO_ErrMsg = "奉行仕訳ワーク(支払)の読み込みに失敗しました。"
                GoTo JP

            End If

            ' A sentinel value that differs from any trimmed department value read here, so the
            ' first row is treated as a group change.
            GrpKey.BUKA_BUGYO_BMN = "*---Dummy---*"

            IsNewLine = False


            With ds.Tables(0)
                For i As Integer = 0 To .Rows.Count - 1
                    r = ds.Tables(0).Rows(i)

                    ' The group break depends only on the department. With department journaling
                    ' off, every row trims to an empty string, so all rows form one group.
                    If CStr(r("M28_BUGYO_BMN")).Trim <> GrpKey.BUKA_BUGYO_BMN Then

                        ' Closes the previous group before GrpKey is overwritten below. The unpaid
                        ' line must use the old group's department, date and slip number.
                        If nGokeRec > 0 Then

                            'リース料金未払金科目設定あり
                            '　且つ、
                            'リース料金未払金ある場合ＯＰ設定＝ありの場合
                            If jMiharai <> 0 AndAlso gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                                nCnt += 1
                                ReDim Preserve g_ShaSiwake(nCnt)
                                nGokeRec += 1
                                SetMiharaiSiwake_Sha_4_Gokei(g_ShaSiwake(nCnt), GrpKey, PI_MiharaiKariKmk, "", PI_MiharaiKasiKmk, "", jMiharai)
                            Else
                                ' Without an unpaid line, the group's last record is re-flagged. A
                                ' one-record group keeps "*" because that record is also the
                                ' group's first; otherwise the last record gets " ".
                                If nGokeRec = 1 Then
                                    g_ShaSiwake(nCnt).DENPYO_FL = "*"
                                Else
                                    g_ShaSiwake(nCnt).DENPYO_FL = " "
                                End If
                            End If

                        End If

                        ' Tells the record-building step that the next record is the first of its
                        ' group, so it receives DENPYO_FL "*".
                        IsNewLine = True        'グループ変わった

                        'Key
                        GrpKey.DATA_NO = 0
                        GrpKey.DEN_NO = C_DEN_NO_TOTAL

                        '伝票日付
                        If g_nSyutuKjn = FKDef.genmSyutuKjn.DenYmd Then
                            GrpKey.DEN_YMD = g_sDenYmdTo.Trim
                        Else
                            GrpKey.DEN_YMD = Com06.Com06_99toDD(g_sDenYmdFr.Trim)
                        End If

                        GrpKey.TORISK_CD = ""
                        GrpKey.TORISK_RM = ""
                        GrpKey.TOKSK_BUGYO_TORISK = ""
                        GrpKey.SIRSK_BUGYO_TORISK = ""

                        '部門
                        GrpKey.BUKA_BUGYO_BMN = CStr(r("M28_BUGYO_BMN")).Trim

                        ' Reset only after the closing step above has used the previous group's
                        ' counts.
                        nGokeRec = 0
                        jMiharai = 0                        'リース料金外貨建未払金累計

                    End If

                    ' A sign value of -1 marks the record for reversal after it is filled.
                    If CInt(r("KNG_FUGO")) = -1 Then
                        IsNegative = True
                    Else
                        IsNegative = False
                    End If

                    '仕訳データにset
                    nCnt += 1
                    ReDim Preserve g_ShaSiwake(nCnt)
                    nGokeRec += 1
                    ' MIHA_KIN is summed with its sign. On a red transfer it is already negated by
                    ' the SQL, so the unpaid line for the group comes out negative too.
                    jMiharai = jMiharai + CDec(r("MIHA_KIN"))

                    With g_ShaSiwake(nCnt)
                        If IsNewLine = True Then
                            .DENPYO_FL = "*"
                        Else
                            .DENPYO_FL = " "
                        End If
                        .DATA_NO = GrpKey.DATA_NO
                        .DENPYO_YMD = GrpKey.DEN_YMD
                        .DENPYO_NO = GrpKey.DEN_NO
                        .KARI_KMK = CStr(r("KARI_KMK")).Trim

                        ' The subsidiary code from the data is used only when the master's debit
                        ' subsidiary flag is 1; otherwise it is blank.
                        If CInt(r("C83_KARI_HJO_FL")) = 1 Then
                            .KARI_HJO = CStr(r("M24_BUGYO_HJO")).Trim
                        Else
                            .KARI_HJO = ""
                        End If

                        ' With department journaling on, a master flag of 1 takes the group's
                        ' department, and any other value takes the fixed master department. With
                        ' department journaling off, the department is blank.
                        If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                            If CInt(r("C83_KARI_BMN_FL")) = 1 Then
                                .KARI_BMN = GrpKey.BUKA_BUGYO_BMN      'データ内の部門
                            Else
                                .KARI_BMN = CStr(r("C83_KARI_BMN")).Trim
                            End If
                        Else
                            .KARI_BMN = ""
                        End If

                        ' Debit and credit both carry KIN, so every total line balances. Only the
                        ' credit side may carry tax.
                        .KARI_GAK = CDec(r("KIN"))
                        .KARI_ZEI = 0
                        .KARI_ZEIKEISAN = "1"           '借方税計算区分
                        .KARI_ZEIKBN = "    "
                        .KARI_ZEISYUBETSU = ""
                        .KARI_ZEIRIT = ""
                        .KARI_TORISK = ""

                        .KASI_KMK = CStr(r("KASI_KMK")).Trim

                        If CInt(r("C83_KASI_HJO_FL")) = 1 Then
                            .KASI_HJO = CStr(r("M24_BUGYO_HJO")).Trim
                        Else
                            .KASI_HJO = ""
                        End If

                        If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                            If CInt(r("C83_KASI_BMN_FL")) = 1 Then
                                .KASI_BMN = GrpKey.BUKA_BUGYO_BMN      'データ内の部門
                            Else
                                .KASI_BMN = CStr(r("C83_KASI_BMN")).Trim
                            End If
                        Else
                            .KASI_BMN = ""
                        End If

                        .KASI_GAK = CDec(r("KIN"))              'リース料金(内税)

                        ' For the listed slip kinds, the credit side carries the summed ZEI with
                        ' calculation kind "2". Every other kind carries zero tax with kind "1".
                        Select Case CStr(r("DENKU_CD")).Trim
                            Case "311", "317", "318", "381", "387"     '税転写となる伝区 
                                .KASI_ZEI = CDec(r("ZEI"))        '消費税
                                .KASI_ZEIKEISAN = "2"       '貸方税計算区分
                            Case Else
                                .KASI_ZEI = 0
                                .KASI_ZEIKEISAN = "1"       '貸方税計算区分
                        End Select

                        .KASI_ZEIKBN = "    "
                        .KASI_ZEISYUBETSU = ""
                        .KASI_ZEIRIT = ""
                        .KASI_TORISK = ""

                        '摘要
                        .TEKIYOU = CStr(r("C83_TEKIYOU")).Trim

                        ' When the master gives no summary text, one is built. Under slip-date
                        ' output it is the last four characters of the from and to values joined
                        ' by "～", then DENKU_RM. Otherwise it is the last four characters of the
                        ' converted from value, then DENKU_RM.
                        If .TEKIYOU = "" Then
                            If g_nSyutuKjn = FKDef.genmSyutuKjn.DenYmd Then
                                .TEKIYOU = Microsoft.VisualBasic.Right(g_sDenYmdFr, 4) & "～" & Microsoft.VisualBasic.Right(g_sDenYmdTo, 4) & " " & _
                                         CStr(r("DENKU_RM")).Trim
                            Else
                                .TEKIYOU = Microsoft.VisualBasic.Right(Com06.Com06_99toDD(g_sDenYmdFr), 4) & " " & CStr(r("DENKU_RM")).Trim
                            End If
                        End If

                        .FUSEN_COLOR = CInt(r("C83_FUSEN_COLOR"))
                        .FUSEN_MOJI = CStr(r("C83_FUSEN_MOJI")).Trim

                        '符号がマイナスの場合は逆仕訳をする
                        .GyakuSiwakeFlg = IsNegative
                    End With

                    ' Reversal runs after every field is set, so GyakuSiwake swaps the finished
                    ' amounts, taxes and tax settings.
                    If g_ShaSiwake(nCnt).GyakuSiwakeFlg = True Then
                        '逆仕訳を行う
                        GyakuSiwake(g_ShaSiwake(nCnt))
                    End If

                    IsNewLine = False

                    ' Progress is PbrVal plus this step's share of 100. For example, with 3 rows
                    ' and i = 0, (1*100)/3 = 33.33, which CInt rounds to 33; the last row adds
                    ' 100.
                    PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo,
                                             m_Step_ReadWk.PbrVal + CInt(((i + 1) * 100) / ds.Tables(0).Rows.Count),
                                             m_Step_ReadWk.PbrMax)
                    ' DoEvents lets the form process the cancel button click between rows.
                    Application.DoEvents()

                    ' On cancel, -100 is returned. GoTo JP leaves the Try, and the Finally block
                    ' still disposes the DataSet and advances progress.
                    If PI_frmSyori.CancelClicked = True Then
                        functionReturnValue = -100
                        PO_ErrMsg = "処理を中止しました。"
                        GoTo JP
                    End If

                Next
            End With

            'リース料金未払金科目設定あり
            '　且つ、
            'リース料金未払金ある場合ＯＰ設定＝ありの場合
            If nGokeRec > 0 Then
                If jMiharai <> 0 AndAlso gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                    nCnt += 1
                    ReDim Preserve g_ShaSiwake(nCnt)
                    nGokeRec += 1

                    SetMiharaiSiwake_Sha_4_Gokei(g_ShaSiwake(nCnt), GrpKey, PI_MiharaiKariKmk, "", PI_MiharaiKasiKmk, "", jMiharai)
                Else
                    If nGokeRec = 1 Then
                        g_ShaSiwake(nCnt).DENPYO_FL = "*"
                    Else
                        g_ShaSiwake(nCnt).DENPYO_FL = " "
                    End If
                End If
            End If

            ' The Finally block still runs after this Return, so progress advances on success as
            ' well.
            Return 0

' Jumps to JP skip Return 0, so the value set before the jump is returned.
JP:
        Catch ex As Exception
            ' Frame 0 is this method, so the message carries the exception text followed by the
            ' declaring type and method name.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            Try
                If Not ds Is Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception

            End Try

            ' Runs on every exit path, so the next step's progress always starts 100 above where
            ' this step began.
            m_Step_ReadWk.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)
        End Try

        Return functionReturnValue

    End Function

    '////////////////////////////////////////////////////////////////////////
    '　機能　：車種別「合計」データのリース料金未払金仕訳を設定する
    '　引数　：
    '　戻値　：
    '　備考　：
    '////////////////////////////////////////////////////////////////////////
    Private Sub SetMiharaiSiwake_Sha_4_Gokei(ByRef P_ShaSiwake As gtypSiwakeRec, ByRef PI_GrpKey As typGrpKey,
                                             ByVal PI_MiharaiKariKmk As String, ByVal PI_MiharaiKariTorisk As String,
                                             ByVal PI_MiharaiKasiKmk As String, ByVal PI_MiharaiKasiTorisk As String, ByVal PI_MihaKin As Decimal)

        ' Fills one balanced line with the unpaid total on both sides, using the supplied debit
        ' and credit accounts and partner codes and no subsidiary or department. The caller here
        ' passes empty partner codes. A negative total stays negative because no reversal is
        ' applied. DENPYO_FL is " " because this line always follows at least one line of its
        ' group.
        With P_ShaSiwake
            .DENPYO_FL = " "
            .DATA_NO = PI_GrpKey.DATA_NO
            .DENPYO_YMD = PI_GrpKey.DEN_YMD
            .DENPYO_NO = PI_GrpKey.DEN_NO

            .KARI_KMK = PI_MiharaiKariKmk
            .KARI_HJO = ""
            .KARI_BMN = ""
            .KARI_GAK = PI_MihaKin
            .KARI_ZEI = 0
            .KARI_ZEIKEISAN = "1"   'gstrZGKEISANKBN_GAIZEI
            .KARI_ZEIKBN = "    "
            .KARI_ZEISYUBETSU = ""
            .KARI_ZEIRIT = ""
            .KARI_TORISK = PI_MiharaiKariTorisk

            .KASI_KMK = PI_MiharaiKasiKmk
            .KASI_HJO = ""
            .KASI_BMN = ""
            .KASI_GAK = PI_MihaKin
            .KASI_ZEI = 0
            .KASI_ZEIKEISAN = "1"   'gstrZGKEISANKBN_GAIZEI
            .KASI_ZEIKBN = "    "
            .KASI_ZEISYUBETSU = ""
            .KASI_ZEIRIT = ""
            .KASI_TORISK = PI_MiharaiKasiTorisk

            ' The summary is always the last four characters of the from and to values, whatever
            ' the output basis.
            .TEKIYOU = Microsoft.VisualBasic.Right(g_sDenYmdFr, 4) & "～" & Microsoft.VisualBasic.Right(g_sDenYmdTo, 4)

            .FUSEN_COLOR = 0
            .FUSEN_MOJI = ""

        End With
    End Sub

#End Region

    '■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■
    '■■　仕訳関連処理　　　　　　　　　　　　　　　　　　　　　　　■■
    '■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■■

    '////////////////////////////////////////////////////////////////////////
    '　機能　：「貸方の税計算区分」編集
    '　引数　：
    '　戻値　：「貸方の税計算区分」文字列
    '　備考　：
    '////////////////////////////////////////////////////////////////////////
    Private Function GetKasiZeiKeisan(ByVal PI_TenkiKbn As genmTenkiKbn, ByVal PI_TaxProcFl As FKDef.genmTaxProcFl, ByVal PI_ZeidenFl As FKDef.genmZeidenFl, ByVal PI_IsGyakuSiwake As Boolean) As String
        ' For Denpyo or ToriskGrp transfers: SeiqSoto gives "2" for a tax line and "1" otherwise
        ' (under either gunyZEI_SANSYUTU setting), DenSoto and DenMeisaiSoto give "1", DenUti
        ' gives "2", and any other tax mode gives "1". Every other transfer kind gives "2". The
        ' reversal flag does not change the result.
        Dim retValue As String

        retValue = ""

        Select Case PI_TenkiKbn
            Case genmTenkiKbn.Denpyo, genmTenkiKbn.ToriskGrp
                Select Case PI_TaxProcFl
                    Case FKDef.genmTaxProcFl.SeiqSoto         'ユーザ仕様書Chapter4-1 項番1 1-1
                        If gunyZEI_SANSYUTU = FKDef.genmZeiSansyutu.Gyou Then
                            If PI_ZeidenFl = FKDef.genmZeidenFl.ZeiLine Then
                                retValue = "2"       'gstrZGKEISANKBN_UTIZEI
                            Else
                                If PI_IsGyakuSiwake Then
                                    retValue = "1"       'gstrZGKEISANKBN_GAIZEI
                                Else
                                    retValue = "1"       'gstrZGKEISANKBN_GAIZEI
                                End If
                            End If
                        Else
                            If PI_ZeidenFl = FKDef.genmZeidenFl.ZeiLine Then
                                retValue = "2"       'gstrZGKEISANKBN_UTIZEI
                            Else
                                If PI_IsGyakuSiwake Then
                                    retValue = "1"       'gstrZGKEISANKBN_GAIZEI
                                Else
                                    retValue = "1"       'gstrZGKEISANKBN_GAIZEI
                                End If
                            End If
                        End If

                    Case FKDef.genmTaxProcFl.DenSoto,                 'ユーザ仕様書Chapter4-1 項番1 1-2
                         FKDef.genmTaxProcFl.DenMeisaiSoto            'ユーザ仕様書Chapter4-1 項番1 1-3
                        If PI_IsGyakuSiwake Then
                            retValue = "1"       'gstrZGKEISANKBN_GAIZEI
                        Else
                            retValue = "1"       'gstrZGKEISANKBN_GAIZEI
                        End If
                    Case FKDef.genmTaxProcFl.DenUti                   'ユーザ仕様書Chapter4-1 項番1 1-4
                        If PI_IsGyakuSiwake Then
                            retValue = "2"       'gstrZGKEISANKBN_UTIZEI
                        Else
                            retValue = "2"       'gstrZGKEISANKBN_UTIZEI
                        End If
                    Case Else
                        If PI_IsGyakuSiwake Then
                            retValue = "1"       'gstrZGKEISANKBN_GAIZEI
                        Else
                            retValue = "1"       'gstrZGKEISANKBN_GAIZEI
                        End If
                End Select
            Case Else
                If PI_ZeidenFl = FKDef.genmZeidenFl.ZeiLine Then
                    retValue = "2"       'gstrZGKEISANKBN_UTIZEI
                Else
                    If PI_IsGyakuSiwake Then
                        retValue = "2"       'gstrZGKEISANKBN_UTIZEI
                    Else
                        retValue = "2"       'gstrZGKEISANKBN_UTIZEI
                    End If
                End If
        End Select

        Return (retValue)

    End Function

    '////////////////////////////////////////////////////////////////////////
    '　機能　：「借方の税計算区分」編集
    '　引数　：
    '　戻値　：「借方の税計算区分」文字列
    '　備考　：
    '////////////////////////////////////////////////////////////////////////
    Private Function GetKariZeiKeisan(ByVal PI_TenkiKbn As genmTenkiKbn, ByVal PI_TaxProcFl As FKDef.genmTaxProcFl, ByVal PI_ZeidenFl As FKDef.genmZeidenFl, ByVal PI_IsGyakuSiwake As Boolean) As String

        ' Mirrors GetKasiZeiKeisan case for case. Denpyo or ToriskGrp with a SeiqSoto tax line
        ' gives "2", and other SeiqSoto lines give "1"; DenSoto and DenMeisaiSoto give "1", DenUti
        ' gives "2", and other modes give "1". Every other transfer kind gives "2" regardless of
        ' the reversal flag.
        Dim retValue As String

        retValue = ""

        Select Case PI_TenkiKbn
            Case genmTenkiKbn.Denpyo, genmTenkiKbn.ToriskGrp
                Select Case PI_TaxProcFl
                    Case FKDef.genmTaxProcFl.SeiqSoto           'ユーザ仕様書Chapter4-1 項番2 2-1
                        If gunyZEI_SANSYUTU = FKDef.genmZeiSansyutu.Gyou Then
                            If PI_ZeidenFl = FKDef.genmZeidenFl.ZeiLine Then
                                retValue = "2"       'gstrZGKEISANKBN_UTIZEI
                            Else
                                If PI_IsGyakuSiwake Then
                                    retValue = "1"       'gstrZGKEISANKBN_GAIZEI
                                Else
                                    retValue = "1"       'gstrZGKEISANKBN_GAIZEI
                                End If
                            End If
                        Else
                            If PI_ZeidenFl = FKDef.genmZeidenFl.ZeiLine Then
                                retValue = "2"       'gstrZGKEISANKBN_UTIZEI
                            Else
                                If PI_IsGyakuSiwake Then
                                    retValue = "1"       'gstrZGKEISANKBN_GAIZEI
                                Else
                                    retValue = "1"       'gstrZGKEISANKBN_GAIZEI
                                End If
                            End If
                        End If
                    Case FKDef.genmTaxProcFl.DenSoto,              'ユーザ仕様書Chapter4-1 項番2 2-2
                         FKDef.genmTaxProcFl.DenMeisaiSoto         'ユーザ仕様書Chapter4-1 項番2 2-3
                        If PI_IsGyakuSiwake Then
                            retValue = "1"       'gstrZGKEISANKBN_GAIZEI
                        Else
                            retValue = "1"       'gstrZGKEISANKBN_GAIZEI
                        End If
                    Case FKDef.genmTaxProcFl.DenUti                'ユーザ仕様書Chapter4-1 項番2 2-4
                        If PI_IsGyakuSiwake Then
                            retValue = "2"       'gstrZGKEISANKBN_UTIZEI
                        Else
                            retValue = "2"       'gstrZGKEISANKBN_UTIZEI
                        End If
                    Case Else
                        If PI_IsGyakuSiwake Then
                            retValue = "1"       'gstrZGKEISANKBN_GAIZEI
                        Else
                            retValue = "1"       'gstrZGKEISANKBN_GAIZEI
                        End If
                End Select
            Case Else
                If PI_ZeidenFl = FKDef.genmZeidenFl.ZeiLine Then
                    retValue = "2"       'gstrZGKEISANKBN_UTIZEI
                Else
                    If PI_IsGyakuSiwake Then
                        retValue = "2"       'gstrZGKEISANKBN_UTIZEI
                    Else
                        retValue = "2"       'gstrZGKEISANKBN_UTIZEI
                    End If
                End If
        End Select

        Return (retValue)

    End Function

    '////////////////////////////////////////////////////////////////////////
    '　機能　：逆仕訳を行う
    '　引数　：
    '　戻値　：
    '　備考　：
    '////////////////////////////////////////////////////////////////////////
    Private Sub GyakuSiwake(ByRef P_SiwakeRec As gtypSiwakeRec)

        ' Negates, then swaps the debit and credit amounts, taxes and tax settings; accounts,
        ' subsidiaries and departments stay in place. Example: KARI_GAK -1000, KASI_GAK -1000,
        ' KARI_ZEI 0, KASI_ZEI -80 become KARI_GAK 1000, KASI_GAK 1000, KARI_ZEI 80, KASI_ZEI 0.
        Dim strTmp As String
        Dim decTmp As Decimal

        '---金額・消費税の符号を反転する
        P_SiwakeRec.KARI_GAK = P_SiwakeRec.KARI_GAK * -1
        P_SiwakeRec.KASI_GAK = P_SiwakeRec.KASI_GAK * -1

        P_SiwakeRec.KARI_ZEI = P_SiwakeRec.KARI_ZEI * -1
        P_SiwakeRec.KASI_ZEI = P_SiwakeRec.KASI_ZEI * -1

        '---借方と貸方の入れ替え
        decTmp = P_SiwakeRec.KARI_GAK
        P_SiwakeRec.KARI_GAK = P_SiwakeRec.KASI_GAK
        P_SiwakeRec.KASI_GAK = decTmp

        decTmp = P_SiwakeRec.KARI_ZEI
        P_SiwakeRec.KARI_ZEI = P_SiwakeRec.KASI_ZEI
        P_SiwakeRec.KASI_ZEI = decTmp

        ' Swapping the calculation kinds keeps each kind with the tax amount it describes; for
        ' example, debit "1" with credit "2" becomes debit "2" with credit "1".
        strTmp = P_SiwakeRec.KARI_ZEIKEISAN
        P_SiwakeRec.KARI_ZEIKEISAN = P_SiwakeRec.KASI_ZEIKEISAN
        P_SiwakeRec.KASI_ZEIKEISAN = strTmp


        strTmp = P_SiwakeRec.KARI_ZEIKBN
        P_SiwakeRec.KARI_ZEIKBN = P_SiwakeRec.KASI_ZEIKBN
        P_SiwakeRec.KASI_ZEIKBN = strTmp

        strTmp = P_SiwakeRec.KARI_ZEISYUBETSU
        P_SiwakeRec.KARI_ZEISYUBETSU = P_SiwakeRec.KASI_ZEISYUBETSU
        P_SiwakeRec.KASI_ZEISYUBETSU = strTmp

        strTmp = P_SiwakeRec.KARI_ZEIRIT
        P_SiwakeRec.KARI_ZEIRIT = P_SiwakeRec.KASI_ZEIRIT
        P_SiwakeRec.KASI_ZEIRIT = strTmp

    End Sub

    '////////////////////////////////////////////////////////////////////////
    '　機能　：科目単位に金額を集計する
    '　引数　：
    '　戻値　：
    '　備考　：
    '////////////////////////////////////////////////////////////////////////
    Private Function Fukugou_KariKmk(ByRef PI_SiwakeRec() As gtypSiwakeRec, ByRef PO_ErrMsg As String) As Integer

        ' Returns 0 on success. A Nothing array throws inside the Try and returns -255 with a
        ' message.
        Dim functionReturnValue As Integer = -255

        Dim BkKari As String

        ' Sentinel meaning no run head has been seen yet. BkKari keeps the head's account even
        ' after later lines are blanked, so comparisons use the head's account, not the blanked
        ' text.
        BkKari = "*---Dummy---*"
        Dim bkIndex As Integer = -1
        Dim bkKARI_GAK As Decimal = 0
        Dim bkKARI_ZEI As Decimal = 0

        Try
            PO_ErrMsg = ""

            ' Starts at index 1, so element 0 is never read or changed. An array of length 0 or 1
            ' leaves everything untouched and returns 0.
            For i As Integer = 1 To PI_SiwakeRec.Length - 1

                ' A new run starts at any slip-start line or any change of debit account. Example:
                ' rows 1 to 3 with accounts A, A, B, amounts 100, 200, 50 and flags "*", " ", " ":
                ' row 1 ends with 300, row 2 is blanked to 0, and row 3 heads a run of 50.
                If PI_SiwakeRec(i).DENPYO_FL = "*" OrElse PI_SiwakeRec(i).DENPYO_FL = "*" OrElse PI_SiwakeRec(i).KARI_KMK <> BkKari Then    '行頭が "*" である OR 直前と科目が異なる
                    If BkKari <> "*---Dummy---*" Then   '既に科目が読み込まれている
                        ' Writes the finished run total back into the previous run's head before
                        ' this row starts a new run.
                        With PI_SiwakeRec(bkIndex)
                            .KARI_GAK = bkKARI_GAK  '借方合計を単票に戻す
                            .KARI_ZEI = bkKARI_ZEI  '借方消費税合計を単票に戻す
                        End With

                    End If

                    '単票数値を記録
                    With PI_SiwakeRec(i)
                        BkKari = .KARI_KMK              '借方科目の退避
                        bkIndex = i
                        bkKARI_GAK = .KARI_GAK          '借方合計の退避
                        bkKARI_ZEI = .KARI_ZEI          '借方消費税合計の退避

                        ' A non-reversed head has its debit tax settings reset. A reversed head
                        ' has its credit tax settings reset instead; the debit side, which now
                        ' holds the tax after the swap, is kept.
                        If .GyakuSiwakeFlg = False Then
                            .KARI_ZEIKEISAN = "1" 'gstrZGKEISANKBN_GAIZEI
                            .KARI_ZEIKBN = "    "
                            .KARI_ZEISYUBETSU = ""
                            .KARI_ZEIRIT = ""
                        Else
                            .KASI_ZEIKEISAN = "1"                'gstrZGKEISANKBN_GAIZEI
                            .KASI_ZEIKBN = "    "
                            .KASI_ZEISYUBETSU = ""
                            .KASI_ZEIRIT = ""
                        End If

                    End With
                Else
                    With PI_SiwakeRec(i)
                        '【合算】
                        bkKARI_GAK = bkKARI_GAK + .KARI_GAK
                        bkKARI_ZEI = bkKARI_ZEI + .KARI_ZEI

                        '科目の消去及び消費税の消去
                        .KARI_KMK = Microsoft.VisualBasic.Strings.Space(4)
                        .KARI_HJO = Microsoft.VisualBasic.Strings.Space(4)

                        .KARI_GAK = 0
                        .KARI_ZEI = 0

                        If .GyakuSiwakeFlg = False Then
                            .KARI_ZEIKEISAN = "1"  'gstrZGKEISANKBN_GAIZEI
                            .KARI_ZEIKBN = "    "
                            .KARI_ZEISYUBETSU = ""
                            .KARI_ZEIRIT = ""
                        Else
                            .KARI_ZEIKEISAN = "1"  'gstrZGKEISANKBN_GAIZEI
                            .KARI_ZEIKBN = "    "
                            .KARI_ZEISYUBETSU = ""
                            .KARI_ZEIRIT = ""

                            .KASI_ZEIKEISAN = "1"  ' gstrZGKEISANKBN_GAIZEI
                            .KASI_ZEIKBN = "    "
                            .KASI_ZEISYUBETSU = ""
                            .KASI_ZEIRIT = ""
                        End If

                    End With
                End If
            Next


            ' The loop writes back a head only when a later run begins, so the last run's total is
            ' stored here.
            If BkKari <> "*---Dummy---*" Then
                With PI_SiwakeRec(bkIndex)
                    .KARI_GAK = bkKARI_GAK   '借方合計を単票に戻す
                    .KARI_ZEI = bkKARI_ZEI  '借方消費税合計を単票に戻す
                End With
            End If

            functionReturnValue = 0

        Catch ex As Exception

            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        End Try

        Return functionReturnValue

    End Function

    '終了
End Module
