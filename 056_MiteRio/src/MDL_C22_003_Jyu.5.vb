Partial Module MDL_C22_003_Jyu

    '受注伝票作成用データセット

#Region "取込実行"
    ''' <summary>受注データのデータセットからオブジェクトを作成</summary>
    ''' <param name="PI_frmSyori">  (INP)処理画面インスタンス</param>
    ''' <param name="PO_sLineArray">(OUT) 取込ファイルの内容の行単位の配列</param>
    ''' <param name="PI_IsIncludeHeader">  (INP)１行目がヘッダーならtrue</param>
    ''' <param name="PO_ErrMsg">    (OUT)エラーメッセージ</param>
    ''' <returns>0:正常終了, 0以外:エラー</returns>
    ''' <remarks></remarks>
    Private Function MakeJyuLst(ByRef PI_frmSyori As FRM_COM09_001, ByRef PO_sLineArray() As String, _
                                ByVal PI_IsIncludeHeader As Boolean, _
                                ByRef PO_ErrMsg As String) As Integer

        Const THIS_PROC_NAME As String = "受注データ情報オブジェクト変換"

        ' Early exits and caught exceptions leave this at -255.
        Dim ret As Integer = -255 '戻値
        Dim wRet As Integer
        Dim wHdStruct As CLS_D06_Jyu.gtypJyuHd
        wHdStruct = Nothing
        Dim wBdStruct As CLS_D06_Jyu.gtypJyuBd
        wBdStruct = Nothing

        Dim wOldKey As String = ""
        Dim wJMeiSeq As Integer = 1

        Dim wToritugiTantoAll As New DataTable
        Dim bBangoAddFl As Boolean = False

        Try
            m_JyuHdLst.Clear()

            PO_ErrMsg = ""

            Dim dr_ImpJyu As DataRow()
            ' Sorting by IMP_KEY, then ROW_NO, makes the rows of one slip adjacent. Counting key
            ' changes then gives the number of slips in ReadCnt, and detail lines keep file order.
            dr_ImpJyu = m_ds_ImpJyu.Tables("JyuImp").Select(Nothing, "IMP_KEY ASC , ROW_NO ASC ")
            Dim keystr As String = ""
            wToritugiTantoAll = m_ds_ImpJyu.Tables("JyuImp").Clone
            For Each drR As DataRow In dr_ImpJyu
                wToritugiTantoAll.ImportRow(drR)
                If keystr <> drR.Item("IMP_KEY").ToString Then
                    m_SyoriCnt.ReadCnt += 1
                    keystr = drR.Item("IMP_KEY").ToString
                End If
            Next


            PI_frmSyori.ShowProgress(1, 0, wToritugiTantoAll.Rows.Count)

            For i As Integer = 0 To wToritugiTantoAll.Rows.Count - 1
                If wToritugiTantoAll.Rows(i).Item("IMP_KEY").ToString <> wOldKey Then
                    '前回キーと異なる場合

                    '受注番号重複エラーがないか検索
                    For n As Integer = 0 To m_ImpDataErrLst_Den.Count - 1
                        If wToritugiTantoAll.Rows(i).Item("IMP_KEY").ToString = m_ImpDataErrLst_Den(n).Imp_Key Then
                            '既にエラー有なら、取込対象から除外
                            If PI_IsIncludeHeader AndAlso m_ImpDataErrLst.Count = 0 Then
                                'エラーリストにヘッダーの行を追加する
                                AddToImpErrLst(m_ImpDataErrLst, 1, PO_sLineArray(0).ToString)
                            End If
                            ' RowIdxInTxtFile is 1-based, so the raw line is PO_sLineArray(index -
                            ' 1). The header line, when present, is written first as row 1 and
                            ' only while the list is empty.
                            Call AddToImpErrLst(m_ImpDataErrLst, _
                                                CInt(wToritugiTantoAll.Rows(i).Item("RowIdxInTxtFile")), _
                                                PO_sLineArray(CInt(wToritugiTantoAll.Rows(i).Item("RowIdxInTxtFile")) - 1).ToString) 'エラー項目についても値を設定
                            ' wOldKey is not updated on this path. Every later row with the same
                            ' key therefore also enters this block and is copied to the error
                            ' list.
                            GoTo TakeNext_1
                        End If
                    Next

                    '内部リストに登録

                    If m_ImpDataErrLst.Count = 0 OrElse m_joken.TorikomiErrType <> enmTorikomiErrType.AllErr Then
                        '     2:エラーを含むレコードはすべて取込中止
                        wRet = SetJyuStructForAdd(wToritugiTantoAll.Rows(i), wHdStruct, PO_ErrMsg)
                        ' Any nonzero return ends the whole import with -255. This includes -50
                        ' for a slip date before the oldest fiscal period.
                        If wRet <> 0 Then
                            GoTo Exit_Function
                        End If

                        wOldKey = wToritugiTantoAll.Rows(i).Item("IMP_KEY").ToString
                        wJMeiSeq = 1

                        ' Single quotes are doubled because the key is embedded in a DataTable
                        ' filter expression.
                        Dim drsBd As DataRow() = wToritugiTantoAll.Select("IMP_KEY = '" & wOldKey.Replace("'", "''") & "'", "")
                        Dim bSangoF = False
                        ' Lines are visited in ROW_NO order. A 491 component line is accepted only
                        ' after a 410/420/430 line in the same slip whose item master is a set
                        ' parent. From then on, every later 491 line in the slip passes.
                        For iK As Integer = 0 To drsBd.Length - 1
                            Select Case drsBd(iK).Item("DENKU_CD").ToString.Trim
                                Case "491" 'セット品同梱の構成品行の時
                                    If bSangoF = True Then
                                        GoTo TakeNext_3
                                    End If
                                    Call AddToImpErrLst(m_ImpErrLst, _
                                                       CInt(drsBd(iK).Item("RowIdxInTxtFile")), _
                                                       "構成伝区の前にはセット品親の商品を指定してください")
                                    bBangoAddFl = True
' GoTo TakeNext_3 skips the error entry. The label ends Case "491", so control then leaves the
' Select.
TakeNext_3:
                                Case "410", "420", "430" 'セット品ラインのとき
                                    Dim nowSet As genmSetOyakoFl
                                    If CInt(drsBd(iK).Item("HinLstIdx")) >= 0 Then
                                        '品名の存在している時だけ、セット区分の確認を行う
                                        nowSet = g_HinLst(CInt(drsBd(iK).Item("HinLstIdx"))).HinMst.SET_OYAKO_FL
                                        If nowSet = genmSetOyakoFl.Oya Then
                                            'セット品だった時だけ  セット関連処理
                                            bSangoF = True
                                        End If
                                    End If
                            End Select

                            Select Case drsBd(iK).Item("DENKU_CD").ToString.Trim
                                Case "490"
                                    wRet = SetJyuBdStructForAdd_Tekiyou(drsBd(iK), wHdStruct, wBdStruct, wJMeiSeq, PO_ErrMsg)
                                Case "412", "422", "432"   '売上値引
                                    wRet = SetJyuBdStructForAdd_Nebiki(drsBd(iK), wHdStruct, wBdStruct, wJMeiSeq, PO_ErrMsg)
                                Case "413", "433"   '運賃・経費
                                    wRet = SetJyuBdStructForAdd_Keihi(drsBd(iK), wHdStruct, wBdStruct, wJMeiSeq, PO_ErrMsg)
                                Case Else
                                    wRet = SetJyuBdStructForAdd(drsBd(iK), wHdStruct, wBdStruct, wJMeiSeq, PO_ErrMsg)
                            End Select

                            ' -50 means the line failed a check and its message is already in
                            ' m_ImpErrLst. The line is still added to Bd so later line numbers
                            ' stay in sequence, and bBangoAddFl keeps the slip out of m_JyuHdLst.
                            ' Any other nonzero value ends the whole import.
                            If wRet = -50 Then
                                bBangoAddFl = True
                            ElseIf wRet <> 0 Then
                                GoTo Exit_Function
                            End If

                            wHdStruct.Bd.Add(wBdStruct)
                            wJMeiSeq += 1
                        Next

                        ' The customer master comes from the slip's first row. This runs after all
                        ' lines, so UpdateJyuStruct sees the complete Bd list and the final
                        ' wJMeiSeq.
                        wRet = UpdateJyuStruct(wHdStruct, g_TokskLst(CInt(wToritugiTantoAll.Rows(i).Item("TokskLstIdx"))).TokskMst, wJMeiSeq, PO_ErrMsg)
                        If wRet <> 0 Then
                            GoTo Exit_Function
                        End If

                        If bBangoAddFl = True Then
                            ' Rows are sorted, so the first row found for this key is row i
                            ' itself. Only that one file line (plus the header, once) is listed,
                            ' and the slip is left out of m_JyuHdLst.
                            For iRoop As Integer = 0 To wToritugiTantoAll.Rows.Count - 1
                                If wToritugiTantoAll.Rows(iRoop).Item("IMP_KEY").ToString = wOldKey Then
                                    '既にエラー有なら、取込対象から除外
                                    If PI_IsIncludeHeader AndAlso m_ImpDataErrLst.Count = 0 Then
                                        'エラーリストにヘッダーの行を追加する
                                        AddToImpErrLst(m_ImpDataErrLst, 1, PO_sLineArray(0).ToString)
                                    End If
                                    Call AddToImpErrLst(m_ImpDataErrLst, _
                                                        CInt(wToritugiTantoAll.Rows(iRoop).Item("RowIdxInTxtFile")), _
                                                        PO_sLineArray(CInt(wToritugiTantoAll.Rows(iRoop).Item("RowIdxInTxtFile")) - 1).ToString) 'エラー項目についても値を設定
                                    GoTo TakeNext_1
                                End If
                            Next
                            If m_ImpDataErrLst.Count <> 0 Then
                                If m_joken.TorikomiErrType = enmTorikomiErrType.AllErr Then
                                    GoTo TakeNext_1
                                End If
                            End If
                        End If


                        m_JyuHdLst.Add(wHdStruct)
                    End If

                End If
TakeNext_1:
                PI_frmSyori.ShowProgress(1, i + 1, wToritugiTantoAll.Rows.Count)
                ' DoEvents lets the form process a cancel click between rows.
                Application.DoEvents()
                If PI_frmSyori.CancelClicked Then
                    ' Cancel returns 100, not an error code. Slips already built stay in
                    ' m_JyuHdLst.
                    ret = 100
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo Exit_Function
                End If
            Next

            ret = 0
        Catch ex As Exception
            Dim st As New StackTrace() ' 現在のスタック トレースを取得
            Dim sf As StackFrame = st.GetFrame(0) ' 現在のスタック フレームを取得
            PO_ErrMsg = _
                ex.Message & vbNewLine & vbNewLine & _
                sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                sf.GetMethod.Name
        End Try

Exit_Function:
        MakeJyuLst = ret

    End Function

    ''' <summary>CSVから受注レコードの内容に読み替えて構造体にセット(ヘッダー部)</summary>
    ''' <param name="PI_ImpData">(INP)取り込んだレコードの情報</param>
    ''' <param name="PO_HdStruct">(OUT)受注伝票ヘッダー構造体</param>
    ''' <param name="PO_ErrMsg" >  (OUT)エラーメッセージ</param>
    ''' <returns                > 0    :正常終了 
    ''' <returns                > 0以外:異常終了</returns>
    ''' <remarks >
    ''' </remarks>
    Private Function SetJyuStructForAdd(ByVal PI_ImpData As DataRow _
                                      , ByRef PO_HdStruct As CLS_D06_Jyu.gtypJyuHd _
                                      , ByRef PO_ErrMsg As String _
                                      ) As Integer

        Const THIS_PROC_NAME As String = "受注構造体設定(新規追加用)"
        Dim ret As Integer = -255
        Dim wRet As Integer
        Dim bError As Boolean = False
        Try
            PO_ErrMsg = ""
            ' Initialize runs first. A slip that fails the fiscal-date check returns with only
            ' KAISYA_CD, JYU_NO and DEN_YMD set.
            PO_HdStruct.Initialize()

            PO_HdStruct.KAISYA_CD = gstrKaiCd

            ' The slip number is read from the file only when slip numbers are entered by hand.
            If g_Saiban.SaibanHou_Jyu = genmSaibanHou.Nyuryoku Then
                PO_HdStruct.JYU_NO = PI_ImpData("JYU_NO").ToString
            Else
                PO_HdStruct.JYU_NO = "" '新規追加モードでは空で良い
            End If
            PO_HdStruct.DEN_YMD = PI_ImpData("DEN_YMD").ToString

            '決算期の取得
            wRet = FK01_CalcKessanYmd(PO_HdStruct.DEN_YMD, PO_HdStruct.SETL_YMD)
            If wRet <> 0 Then
                ' -100 means the date is older than the oldest registered fiscal period.
                If wRet = -100 Then
                    PO_ErrMsg = "登録されている販売年度情報の最古の決算期より古い日付を" & vbNewLine & _
                              "受注日に指定することはできません。"
                Else
                    PO_ErrMsg = "決算年月日の算出に失敗しました。　(伝票日付=" &
                              PO_HdStruct.DEN_YMD & ")"
                End If
                Call AddToImpErrLst(m_ImpErrLst, _
                                    CInt(PI_ImpData("RowIdxInTxtFile")), PO_ErrMsg)

                bError = True
            Else
                PO_HdStruct.SIYO_NITTEI = PI_ImpData("SIYO_NITTEI").ToString
                PO_HdStruct.START_YMD = PI_ImpData("START_YMD").ToString
                PO_HdStruct.KIKAN_END_YMD = PI_ImpData("KIKAN_END_YMD").ToString
                PO_HdStruct.HAIT_YMD = PI_ImpData("HAIT_YMD").ToString

                If Trim(PI_ImpData("HAIT_TIME").ToString) <> "" Then
                    ' A non-blank time is read as HHMM, so "0930" becomes "09:30". A value shorter
                    ' than four characters throws, and the function returns -255.
                    PO_HdStruct.HAIT_TIME = PI_ImpData("HAIT_TIME").ToString.Substring(0, 2) & ":" & PI_ImpData("HAIT_TIME").ToString.Substring(2, 2)
                Else
                    PO_HdStruct.HAIT_TIME = ""
                End If

                If Trim(PI_ImpData("HAIT_KBN").ToString) = "" Then
                    ' A blank HAIT_KBN defaults to "2000". HENK_KBN below follows the same rule.
                    PO_HdStruct.HAIT_KBN = "2000"
                Else
                    PO_HdStruct.HAIT_KBN = PI_ImpData("HAIT_KBN").ToString
                End If

                PO_HdStruct.HAIT_JOKEN = PI_ImpData("HAIT_JOKEN").ToString

                PO_HdStruct.END_YMD = PI_ImpData("END_YMD").ToString
                If Trim(PI_ImpData("HENK_TIME").ToString) <> "" Then
                    PO_HdStruct.HENK_TIME = PI_ImpData("HENK_TIME").ToString.Substring(0, 2) & ":" & PI_ImpData("HENK_TIME").ToString.Substring(2, 2)
                Else
                    PO_HdStruct.HENK_TIME = ""
                End If
                If Trim(PI_ImpData("HENK_KBN").ToString) = "" Then
                    PO_HdStruct.HENK_KBN = "2000"
                Else
                    PO_HdStruct.HENK_KBN = PI_ImpData("HENK_KBN").ToString
                End If
                PO_HdStruct.HENK_JOKEN = PI_ImpData("HENK_JOKEN").ToString
                PO_HdStruct.KIKAN = PI_ImpData("KIKAN").ToString
                PO_HdStruct.TIKU_CD = PI_ImpData("TIKU_CD").ToString
                PO_HdStruct.TOKSK_CD = PI_ImpData("TOKSK_CD").ToString
                ' A negative TokskLstIdx means the customer was not found. SEQSK_CD, KNG_HSU_FL
                ' and TAX_HSU_FL then keep their Initialize values.
                If CInt(PI_ImpData("TokskLstIdx")) >= 0 Then
                    PO_HdStruct.SEQSK_CD = g_TokskLst(CInt(PI_ImpData("TokskLstIdx"))).TokskMst.SEQSK_CD.Trim
                End If
                PO_HdStruct.TOKSK_NM1 = PI_ImpData("TOKSK_NM1").ToString.Trim
                PO_HdStruct.TOKSK_NM2 = PI_ImpData("TOKSK_NM2").ToString.Trim
                PO_HdStruct.GOTANTOU = PI_ImpData("GOTANTOU").ToString
                PO_HdStruct.TOKSK_TNO = PI_ImpData("TOKSK_TNO").ToString
                PO_HdStruct.GENKAKE_FL = CType(PI_ImpData("GENKAKE_FL"), FKDef.genmGenKakeFl)
                PO_HdStruct.TAX_PROC_FL = CType(PI_ImpData("TAX_PROC_FL"), FKDef.genmTaxProcFl)
                PO_HdStruct.TAN_CD = PI_ImpData("TAN_CD").ToString
                PO_HdStruct.BUKA_CD = PI_ImpData("BUKA_CD").ToString
                PO_HdStruct.JIGYOU_CD = PI_ImpData("JIGYOU_CD").ToString
                PO_HdStruct.KENMEI = PI_ImpData("KENMEI").ToString.Trim
                PO_HdStruct.NOUNYU_CD = PI_ImpData("NOUNYU_CD").ToString.Trim
                PO_HdStruct.NOUNYU_NM1 = PI_ImpData("NOUNYU_NM1").ToString.Trim
                PO_HdStruct.NOUNYU_NM2 = PI_ImpData("NOUNYU_NM2").ToString.Trim
                PO_HdStruct.POST_NO = PI_ImpData("POST_NO").ToString.Trim
                PO_HdStruct.ADR1 = PI_ImpData("ADR1").ToString.Trim
                PO_HdStruct.ADR2 = PI_ImpData("ADR2").ToString.Trim
                PO_HdStruct.TELNO = PI_ImpData("TELNO").ToString.Trim
                PO_HdStruct.TEKI_CD = PI_ImpData("TEKI_CD").ToString.Trim
                PO_HdStruct.TEKI_NM1 = PI_ImpData("TEKI_NM1").ToString.Trim
                PO_HdStruct.TEKI_NM2 = PI_ImpData("TEKI_NM2").ToString.Trim
                PO_HdStruct.MEMO = PI_ImpData("MEMO").ToString.Trim
                PO_HdStruct.TORIHIKI_HOU = PI_ImpData("TORIHIKI_HOU").ToString.Trim
                PO_HdStruct.SIHARAI_CD = PI_ImpData("SIHARAI_CD").ToString.Trim
                PO_HdStruct.MOKUTEKI_CD = PI_ImpData("MOKUTEKI_CD").ToString.Trim
                PO_HdStruct.CHECK_FL = 0
                PO_HdStruct.DENHA_FL = 0
                PO_HdStruct.IMPORT_FL = 1
                PO_HdStruct.INPMAN = gstrInpMan

                ' Both rounding flags come from the customer master, not the file. The line amount
                ' and tax calculations read them from this header.
                If CInt(PI_ImpData("TokskLstIdx")) >= 0 Then
                    PO_HdStruct.KNG_HSU_FL = g_TokskLst(CInt(PI_ImpData("TokskLstIdx"))).TokskMst.KNG_HSU_FL
                End If
                If CInt(PI_ImpData("TokskLstIdx")) >= 0 Then
                    PO_HdStruct.TAX_HSU_FL = g_TokskLst(CInt(PI_ImpData("TokskLstIdx"))).TokskMst.TAX_HSU_FL
                End If

                PO_HdStruct.CNTER_Tok = -1

                PO_HdStruct.KousinSiji = CLS_D06_Jyu.enmKouSiji.Add
            End If

            If bError Then
                ' -50 tells MakeJyuLst that the message is already in m_ImpErrLst.
                ret = -50
            Else
                ret = 0
            End If


        Catch ex As Exception
            Dim st As New StackTrace() ' 現在のスタック トレースを取得
            Dim sf As StackFrame = st.GetFrame(0) ' 現在のスタック フレームを取得
            PO_ErrMsg = _
                ex.Message & vbNewLine & vbNewLine & _
                sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                sf.GetMethod.Name

        End Try
        SetJyuStructForAdd = ret
    End Function

    ''' <summary>CSVから受注レコードの内容に読み替えて構造体にセット(明細部)</summary>
    ''' <param name="PO_ImpData"   >(OUT)取り込んだレコードの情報</param>
    ''' <param name="PO_HdStruct"  >(INP)受注伝票ヘッダー構造体</param>
    ''' <param name="PO_BdStruct"  >(OUT)受注伝票明細構造体</param>
    ''' <param name="PI_BodySeq"   >(INP)項目行の順を表す整数</param>
    ''' <param name="PO_ErrMsg"    >(OUT)エラーメッセージ</param>
    ''' <returns                   > 0  :正常終了 
    ''' <returns                   > 0以外:異常終了</returns>
    ''' <remarks>
    ''' </remarks>
    Private Function SetJyuBdStructForAdd(ByRef PO_ImpData As DataRow _
                                       , ByRef PO_HdStruct As CLS_D06_Jyu.gtypJyuHd _
                                       , ByRef PO_BdStruct As CLS_D06_Jyu.gtypJyuBd _
                                       , ByVal PI_BodySeq As Integer _
                                       , ByRef PO_ErrMsg As String _
                                       ) As Integer

        Const THIS_PROC_NAME As String = "受注明細構造体設定(新規追加用)"

        Dim ret As Integer = -255
        Dim wRet As Integer

        Dim wTekiyouYmd As String = ""

        Dim wMatchIdxHin As Integer
        Dim wHinKeyNum As Integer
        Dim wMatchIdxTnk As Integer

        Dim bError As Boolean = False

        Dim valSURtype As Decimal
        Dim valKINtype As Decimal

        Try
            PO_ErrMsg = ""

            PO_BdStruct.Initialize()

            PO_BdStruct.DelChk = False 'False
            ' The same 1-based position within the slip is used as both sequence and line number.
            PO_BdStruct.JMEI_SEQ = PI_BodySeq
            PO_BdStruct.LINE_NO = PI_BodySeq

            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim
            PO_BdStruct.SYUKKA_FL = genmSyukkaFl.Mi
            ' The warehouse is taken only for lines whose item was found in g_HinLst.
            If CInt(PO_ImpData("HinLstIdx")) >= 0 Then
                PO_BdStruct.SOUKO_CD = PO_ImpData("SOUKO_CD").ToString.Trim
            End If
            PO_BdStruct.HIN_CD = PO_ImpData("HIN_CD").ToString.Trim
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString
            PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString
            PO_BdStruct.HIN_SYU_CD = PO_ImpData("HIN_SYU_CD").ToString
            If CInt(PO_ImpData("HinSyuLstIdx")) >= 0 Then
                PO_BdStruct.HIN_SYU_BNR = g_HinSyuLst(CInt(PO_ImpData("HinSyuLstIdx"))).HinSyuMst.HIN_SYU_BNR
            End If

            PO_BdStruct.SUR = PO_ImpData("SUR")
            PO_BdStruct.TANI_NM = PO_ImpData("TANI_NM").ToString.Trim
            PO_BdStruct.TANKA = PO_ImpData("TANKA")
            '直接入力項目に設定されていれば取込データを設定（除）
            If IsKoumokuSelected("KIN") Then
                PO_BdStruct.KIN = CDec(PO_ImpData("KIN"))
            Else
                '未指定時は、個数、単価より金額を再計算する
                wRet = AutoCalc_Kin(PO_BdStruct.SUR, PO_BdStruct.TANKA, _
                                    PO_HdStruct.KNG_HSU_FL, PO_BdStruct.KIN, PO_ErrMsg)
                If wRet <> 0 Then
                    Call AddToImpErrLst(m_ImpErrLst, _
                                        CInt(PO_ImpData("RowIdxInTxtFile")), PO_ErrMsg)
                    bError = True
                End If
            End If
            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim
            PO_BdStruct.BIKOU2 = PO_ImpData("BIKOU2").ToString.Trim
            PO_BdStruct.CHECK_MK = PO_ImpData("CHECK_MK")
            PO_BdStruct.KOUSEI_SUR = PO_ImpData("KOUSEI_SUR")
            PO_BdStruct.KAZEI_CD = PO_ImpData("KAZEI_CD").ToString
            ' The tax rate is looked up as of the slip's START_YMD, not DEN_YMD.
            wTekiyouYmd = PO_HdStruct.START_YMD


            PO_BdStruct.ZEIRIT = FK14_GetZeirit(g_KazeiAll, PO_BdStruct.KAZEI_CD, wTekiyouYmd)
            ' Line tax uses the header's tax-processing and tax-rounding flags, so the header must
            ' be filled before any line is built.
            If AutoCalc_LineZei(PO_BdStruct.KIN, PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL, PO_BdStruct.ZEIRIT, _
                            PO_BdStruct.ZEIOFF, PO_BdStruct.ZEI, PO_ErrMsg) <> 0 Then
                Call AddToImpErrLst(m_ImpErrLst, _
                            CInt(PO_ImpData("RowIdxInTxtFile")), PO_ErrMsg)
                bError = True
            End If
            PO_BdStruct.IKKATUZEI = 0
            'レンタルで一括記帳可(値引行項目を含む)の時　かつ　貸出期間に終了日が指定されていた時 貸出期間の確認を行う
            If PO_BdStruct.HIN_SYU_BNR = genmHinSyuBnr.Rent_Ikkatu AndAlso PO_HdStruct.END_YMD.Trim <> "" Then
                Dim wKikanCd As String = ""
                If GetMatchIdxFromKikanTnkLst(PO_BdStruct.HIN_CD, PO_HdStruct.START_YMD, PO_HdStruct.END_YMD, wMatchIdxHin, wHinKeyNum, wKikanCd, PO_ErrMsg, True) <> 0 Then
                    ' A failed period lookup returns -255 without writing to m_ImpErrLst, and
                    ' MakeJyuLst then ends the whole import.
                    GoTo Exit_Function
                End If
                PO_BdStruct.KIKAN = wKikanCd
            End If


            '直接入力項目に設定されていれば取込データを設定(除)
            If IsKoumokuSelected("GENTANKA") Then
                PO_BdStruct.GENTANKA = PO_ImpData("GENTANKA")
            Else
                If CInt(PO_ImpData("HinLstIdx")) >= 0 Then
                    Dim whg As Decimal = g_HinLst(CInt(PO_ImpData("HinLstIdx"))).HinMst.HGEN_TNK_NUKI
                    Dim whg_hou As genmGenkaHou = g_HinLst(CInt(PO_ImpData("HinLstIdx"))).HinMst.GENKA_HOU

                    '前回仕切単価を取得する場合
                    If whg_hou = genmGenkaHou.LastSir Then
                        ' The last purchase price is taken as of DEN_YMD with this line's tax
                        ' rate.
                        If GetLastSirTnk(PO_BdStruct.HIN_CD, PO_HdStruct.TAX_PROC_FL,
                                     PO_BdStruct.ZEIRIT, PO_HdStruct.DEN_YMD,
                                     PO_BdStruct.GENTANKA, PO_ErrMsg) <> 0 Then
                            Call AddToImpErrLst(m_ImpErrLst,
                                         CInt(PO_ImpData("RowIdxInTxtFile")), PO_ErrMsg)
                            bError = True
                        End If
                    End If
                    ' If no last purchase price was found, or the method is not LastSir, the item
                    ' master's HGEN_TNK_NUKI is used. A last price of 0 also falls back.
                    If PO_BdStruct.GENTANKA = 0 Then PO_BdStruct.GENTANKA = whg
                End If
            End If
            '直接入力項目に設定されていれば取込データを設定(除)
            If IsKoumokuSelected("GENKA") Then
                PO_BdStruct.GENKA = PO_ImpData("GENKA")
            Else
                '未指定時は、個数、原単価より原価金額を再計算する
                wRet = AutoCalc_Genka(PO_BdStruct.SUR, PO_BdStruct.GENTANKA,
                                      PO_BdStruct.Hin_GENKA_HOU,
                                      PO_HdStruct.KNG_HSU_FL, PO_BdStruct.GENKA, PO_ErrMsg)
                If wRet <> 0 Then
                    Call AddToImpErrLst(m_ImpErrLst,
                                        CInt(PO_ImpData("RowIdxInTxtFile")), PO_ErrMsg)
                    bError = True
                End If
            End If
            '原価計算に関わらず消費税再計算（「一行納品と区分があるため」
            If AutoCalc_LineZei(PO_BdStruct.GENKA, PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL, PO_BdStruct.ZEIRIT, _
                            PO_BdStruct.GEN_ZEIOFF, PO_BdStruct.GEN_ZEI, PO_ErrMsg) <> 0 Then
                Call AddToImpErrLst(m_ImpErrLst, _
                            CInt(PO_ImpData("RowIdxInTxtFile")), PO_ErrMsg)
                bError = True
            End If

            PO_BdStruct.INPMAN = gstrInpMan

            PO_BdStruct.KousinSiji = CLS_D06_Jyu.enmKouSiji.Add

            ' Several checks can fail on one line. Each adds its own message, and the line still
            ' returns -50 only once.
            If bError Then
                ret = -50
            Else
                ret = 0
            End If

        Catch ex As Exception
            Dim st As New StackTrace() ' 現在のスタック トレースを取得
            Dim sf As StackFrame = st.GetFrame(0) ' 現在のスタック フレームを取得
            PO_ErrMsg = _
                ex.Message & vbNewLine & vbNewLine & _
                sf.GetMethod.ReflectedType.ToString & vbNewLine & _
                sf.GetMethod.Name

        End Try

Exit_Function:
        SetJyuBdStructForAdd = ret

    End Function
#End Region

End Module
