Imports System.Text

Module MDL_C22_003_Jyu

    ''' <summary>
    ''' This is reused for each message. DataDeleteJyu sets strErrMsg and then adds it to g_Errmsg.
    ''' </summary>
    Private m_OneErrMsg As MDL_C22_Main.gtypErrMsg                     '１件のエラー内容

    Private m_SyoriCnt As MDL_C22_Main.gtypSyoriCnt

    Private m_JyuHdLst As List(Of CLS_D06_Jyu.gtypJyuHd)

    ''' <summary>
    ''' This list is shared by the row builders and the delete routine. DataDeleteJyu clears it at
    ''' the start.
    ''' </summary>
    Private m_ImpErrLst As List(Of MDL_C22_001.typImpErr)             'エラーリスト

    '=========================================================================================
    '機能      :売上データの値納品書の新規追加を行うために、受注の明細（値納品書）データを１行設定する
    '           
    '詳細内容  :
    '           
    '引数      :  
    '           ByRef PO_ImpData As System.Data.DataRow        : (O)取込データ
    '           ByRef PO_HdStruct As CLS_D06_Jyu.gtypJyuHd     : (O)受注ヘッダデータ
    '           ByRef PO_BdStruct As CLS_D06_Jyu.gtypJyuBd     : (O)受注ボディデータ
    '           ByVal PI_BodySeq As Integer                    : (I)行番号
    '           ByRef PO_ErrMsg As String                 　     (O)エラーメッセージ
    '
    '戻り値    :終了コード
    '
    '備考　　　:
    '=========================================================================================
    Private Function SetJyuBdStructForAdd_Nebiki(ByRef PO_ImpData As System.Data.DataRow _
                                               , ByRef PO_HdStruct As CLS_D06_Jyu.gtypJyuHd _
                                               , ByRef PO_BdStruct As CLS_D06_Jyu.gtypJyuBd _
                                               , ByVal PI_BodySeq As Integer _
                                               , ByRef PO_ErrMsg As String) As Integer

        ' -255 stays as the result when an exception is caught, so any failure not given its own
        ' code returns -255.
        Dim iRet As Integer = -255
        Dim sKijyunDate As String = ""
        Dim bErrExist As Boolean = False

        Try
            PO_ErrMsg = ""

            PO_BdStruct.Initialize()

            PO_BdStruct.DelChk = False
            PO_BdStruct.JMEI_SEQ = PI_BodySeq
            PO_BdStruct.LINE_NO = PI_BodySeq
            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim
            PO_BdStruct.SYUKKA_FL = FKDef.genmSyukkaFl.Mi
            PO_BdStruct.HIN_CD = PO_ImpData("HIN_CD").ToString.Trim
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString()
            PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString()
            PO_BdStruct.HIN_SYU_CD = PO_ImpData("HIN_SYU_CD").ToString()
            ' A negative HinSyuLstIdx means there is no entry in g_HinSyuLst. HIN_SYU_BNR then
            ' keeps the value set by Initialize.
            If CInt(PO_ImpData("HinSyuLstIdx")) >= 0 Then
                PO_BdStruct.HIN_SYU_BNR = g_HinSyuLst(CInt(PO_ImpData("HinSyuLstIdx"))).HinSyuMst.HIN_SYU_BNR
            End If
            PO_BdStruct.SUR = CDec(PO_ImpData("SUR"))
            PO_BdStruct.KOUSEI_SUR = CDec(PO_ImpData("KOUSEI_SUR"))
            PO_BdStruct.TANI_NM = PO_ImpData("TANI_NM").ToString.Trim

            PO_BdStruct.TANKA = CDec(PO_ImpData("TANKA"))
            ' When the import includes a KIN column, its value is used as is. Otherwise KIN is
            ' computed from SUR and TANKA with the header's KNG_HSU_FL.
            If IsKoumokuSelected("KIN") = True Then
                PO_BdStruct.KIN = CDec(PO_ImpData("KIN"))
            Else
                ' Amount and tax errors are logged against RowIdxInTxtFile and the row keeps being
                ' built, so one row can report both. The function then returns -50 instead of
                ' stopping at the first error.
                If AutoCalc_Kin(PO_BdStruct.SUR, PO_BdStruct.TANKA, PO_HdStruct.KNG_HSU_FL, PO_BdStruct.KIN, PO_ErrMsg) <> C_NORMAL Then
                    AddToImpErrLst(m_ImpErrLst, CInt(PO_ImpData("RowIdxInTxtFile")), PO_ErrMsg)
                    bErrExist = True
                End If
            End If

            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim
            PO_BdStruct.BIKOU2 = PO_ImpData("BIKOU2").ToString.Trim
            PO_BdStruct.CHECK_MK = CInt(PO_ImpData("CHECK_MK"))

            PO_BdStruct.KAZEI_CD = PO_ImpData("KAZEI_CD").ToString()

            '基準日には伝票の処理日を使用する。
            sKijyunDate = PO_HdStruct.START_YMD

            '税率を取得する。
            PO_BdStruct.ZEIRIT = FK14_GetZeirit(g_KazeiAll, PO_BdStruct.KAZEI_CD, sKijyunDate)

            ' Line tax is computed from KIN, so KIN must be final before this call.
            If AutoCalc_LineZei(PO_BdStruct.KIN, PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL, PO_BdStruct.ZEIRIT, PO_BdStruct.ZEIOFF, PO_BdStruct.ZEI, PO_ErrMsg) <> C_NORMAL Then
                AddToImpErrLst(m_ImpErrLst, CInt(PO_ImpData("RowIdxInTxtFile")), PO_ErrMsg)
                bErrExist = True
            End If

            ' IKKATUZEI starts at 0. UpdateJyuStruct sets it later for tax-included slips.
            PO_BdStruct.IKKATUZEI = 0
            PO_BdStruct.INPMAN = gstrInpMan
            PO_BdStruct.KousinSiji = CLS_D06_Jyu.enmKouSiji.Add

            If bErrExist = True Then
                iRet = -50
            Else
                iRet = C_NORMAL
            End If

        Catch ex As Exception
            ' A StackTrace built in the Catch block has this method as frame 0, so the message
            ' names this module and method.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        End Try

        SetJyuBdStructForAdd_Nebiki = iRet

    End Function

    '=========================================================================================
    '機能      :売上データの経費納品書の新規追加を行うために、納品書データを１行設定する
    '           
    '詳細内容  :
    '           
    '引数      :  
    '           ByRef PO_ImpData As System.Data.DataRow         : (O)取込データ
    '           ByRef PO_HdStruct As CLS_D06_Jyu.gtypJyuHd      : (O)受注ヘッダデータ
    '           ByRef PO_BdStruct As CLS_D06_Jyu.gtypJyuBd     : (O)受注ボディデータ
    '           ByVal PI_BodySeq As Integer                     : (I)行番号
    '           ByRef PO_ErrMsg As String                        : (O)エラーメッセージ
    '
    '戻り値    :終了コード
    '           
    '           
    '
    '備考　　　:
    '=========================================================================================
    Private Function SetJyuBdStructForAdd_Keihi(ByRef PO_ImpData As System.Data.DataRow _
                                               , ByRef PO_HdStruct As CLS_D06_Jyu.gtypJyuHd _
                                               , ByRef PO_BdStruct As CLS_D06_Jyu.gtypJyuBd _
                                               , ByVal PI_BodySeq As Integer _
                                               , ByRef PO_ErrMsg As String) As Integer

        ' The steps match SetJyuBdStructForAdd_Nebiki, including the -50 return when the amount or
        ' tax calculation fails.
        Dim iRet As Integer = -255
        Dim sKijyunDate As String = ""
        Dim bErrExist As Boolean = False

        Try
            PO_ErrMsg = ""

            PO_BdStruct.Initialize()

            PO_BdStruct.DelChk = False
            PO_BdStruct.JMEI_SEQ = PI_BodySeq
            PO_BdStruct.LINE_NO = PI_BodySeq
            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim
            PO_BdStruct.SYUKKA_FL = FKDef.genmSyukkaFl.Mi
            PO_BdStruct.HIN_CD = PO_ImpData("HIN_CD").ToString.Trim
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString()
            PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString()
            PO_BdStruct.HIN_SYU_CD = PO_ImpData("HIN_SYU_CD").ToString()
            If CInt(PO_ImpData("HinSyuLstIdx")) >= 0 Then
                PO_BdStruct.HIN_SYU_BNR = g_HinSyuLst(CInt(PO_ImpData("HinSyuLstIdx"))).HinSyuMst.HIN_SYU_BNR
            End If
            PO_BdStruct.SUR = CDec(PO_ImpData("SUR"))
            PO_BdStruct.KOUSEI_SUR = CDec(PO_ImpData("KOUSEI_SUR"))
            PO_BdStruct.TANI_NM = PO_ImpData("TANI_NM").ToString.Trim

            PO_BdStruct.TANKA = CDec(PO_ImpData("TANKA"))
            If IsKoumokuSelected("KIN") = True Then
                PO_BdStruct.KIN = CDec(PO_ImpData("KIN"))
            Else
                If AutoCalc_Kin(PO_BdStruct.SUR, PO_BdStruct.TANKA, PO_HdStruct.KNG_HSU_FL, PO_BdStruct.KIN, PO_ErrMsg) <> C_NORMAL Then
                    AddToImpErrLst(m_ImpErrLst, CInt(PO_ImpData("RowIdxInTxtFile")), PO_ErrMsg)
                    bErrExist = True
                End If
            End If

            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim
            PO_BdStruct.BIKOU2 = PO_ImpData("BIKOU2").ToString.Trim
            PO_BdStruct.CHECK_MK = CInt(PO_ImpData("CHECK_MK"))

            PO_BdStruct.KAZEI_CD = PO_ImpData("KAZEI_CD").ToString()

            '基準日には伝票の処理日を使用する。
            sKijyunDate = PO_HdStruct.START_YMD

            '税率を取得する。
            PO_BdStruct.ZEIRIT = FK14_GetZeirit(g_KazeiAll, PO_BdStruct.KAZEI_CD, sKijyunDate)

            If AutoCalc_LineZei(PO_BdStruct.KIN, PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL, PO_BdStruct.ZEIRIT, PO_BdStruct.ZEIOFF, PO_BdStruct.ZEI, PO_ErrMsg) <> C_NORMAL Then
                AddToImpErrLst(m_ImpErrLst, CInt(PO_ImpData("RowIdxInTxtFile")), PO_ErrMsg)
                bErrExist = True
            End If

            PO_BdStruct.IKKATUZEI = 0
            PO_BdStruct.INPMAN = gstrInpMan
            PO_BdStruct.KousinSiji = CLS_D06_Jyu.enmKouSiji.Add

            If bErrExist = True Then
                iRet = -50
            Else
                iRet = C_NORMAL
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        End Try

        SetJyuBdStructForAdd_Keihi = iRet

    End Function

    '=========================================================================================
    '機能      :売上データの摘要の新規追加を行うために、受注の明細（摘要）データを１行設定する
    '           
    '詳細内容  :
    '           
    '           
    '引数      :  
    '           ByRef PO_ImpData As System.Data.DataRow         : (O)取込データ
    '           ByRef PO_HdStruct As CLS_D06_Jyu.gtypJyuHd      : (O)受注ヘッダデータ
    '           ByRef PO_BdStruct As CLS_D06_Jyu.gtypJyuBd     : (O)受注ボディデータ
    '           ByVal PI_BodySeq As Integer                     : (I)行番号
    '           ByRef PO_ErrMsg As String                  　     (O)エラーメッセージ
    '
    '戻り値    :終了コード
    '
    '備考　　　:
    '=========================================================================================
    Private Function SetJyuBdStructForAdd_Tekiyou(ByRef PO_ImpData As System.Data.DataRow _
                                               , ByRef PO_HdStruct As CLS_D06_Jyu.gtypJyuHd _
                                               , ByRef PO_BdStruct As CLS_D06_Jyu.gtypJyuBd _
                                               , ByVal PI_BodySeq As Integer _
                                               , ByRef PO_ErrMsg As String) As Integer

        Dim iRet As Integer = -255

        Try
            PO_ErrMsg = ""

            ' A memo line carries only names and remarks. Item, quantity, price and all amount and
            ' tax fields are blank or zero. Short of an exception, it always returns C_NORMAL.
            PO_BdStruct.Initialize()

            PO_BdStruct.DelChk = False
            PO_BdStruct.JMEI_SEQ = PI_BodySeq
            PO_BdStruct.LINE_NO = PI_BodySeq
            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim
            PO_BdStruct.SYUKKA_FL = FKDef.genmSyukkaFl.Mi

            PO_BdStruct.SOUKO_CD = ""
            PO_BdStruct.HIN_CD = ""
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString()
            PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString()
            PO_BdStruct.HIN_SYU_CD = ""
            PO_BdStruct.SUR = 0
            PO_BdStruct.TANI_NM = ""
            PO_BdStruct.KOUSEI_SUR = 0

            PO_BdStruct.TANKA = 0
            PO_BdStruct.KIN = 0

            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim
            PO_BdStruct.BIKOU2 = PO_ImpData("BIKOU2").ToString.Trim
            PO_BdStruct.CHECK_MK = CInt(PO_ImpData("CHECK_MK"))

            PO_BdStruct.KAZEI_CD = ""
            PO_BdStruct.ZEIRIT = 0
            PO_BdStruct.ZEIOFF = 0

            PO_BdStruct.ZEI = 0

            PO_BdStruct.IKKATUZEI = 0

            PO_BdStruct.GENTANKA = 0
            PO_BdStruct.GENKA = 0
            PO_BdStruct.GEN_ZEIOFF = 0
            PO_BdStruct.GEN_ZEI = 0

            PO_BdStruct.INPMAN = gstrInpMan
            PO_BdStruct.KousinSiji = CLS_D06_Jyu.enmKouSiji.Add

            iRet = C_NORMAL

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        End Try

        SetJyuBdStructForAdd_Tekiyou = iRet

    End Function

    '=========================================================================================
    '機能      :受注データの内消費税行の計算および登録する
    '           
    '詳細内容  :
    '           PI_Toksk     : 得意先マスタ取得済の場合、設定する。なければNothing値を設定。  (I)
    '           
    '引数      :  ByRef PO_HdStruct As CLS_D06_Jyu.gtypJyuHd   : (I/O)受注ヘッダデータ
    '           　PI_Toksk　As CLS_M32_Toksk.gtypToksk         : (I)得意先マスタ情報       
    '           　PI_MaxBodySeq As Integer　                   : (I)更新開始行No
    '           ByRef PO_ErrMsg As String                　     (O)エラーメッセージ
    '
    '戻り値    :終了コード
    '
    '備考　　　:
    '=========================================================================================
    Private Function UpdateJyuStruct(ByRef PO_HdStruct As CLS_D06_Jyu.gtypJyuHd _
                                         , ByVal PI_Toksk As CLS_M32_Toksk.gtypToksk _
                                         , ByVal PI_MaxBodySeq As Integer _
                                         , ByRef PO_ErrMsg As String) As Integer

        Dim iRet As Integer = -255
        Dim stJyuBd As New CLS_D06_Jyu.gtypJyuBd
        Dim iLoop1 As Integer
        Dim bAutoCalcZei As Boolean = False
        Dim sDenkuCd As String = ""
        Dim iLineNo As Integer = gunyTAX_LAST_LINE_NO
        Dim typZeiritFour() As typTotalByZeirit

        Try
            PO_ErrMsg = ""

            ' g_TotalByZeirit is global and rebuilt on every call, so totals from the previous
            ' slip are dropped.
            g_TotalByZeirit = New List(Of typTotalByZeirit)

            '各行の課税コードまたは税込区分、税率、消費税を税集計構造体にセットする
            For iLoop1 = 0 To PO_HdStruct.Bd.Count - 1

                stJyuBd = PO_HdStruct.Bd(iLoop1)

                ' Every body line, memo lines included, goes into the totals. A failure here exits
                ' with -255 and the message from AddToTotalByZeirit.
                If AddToTotalByZeirit(stJyuBd.KAZEI_CD, "", stJyuBd.ZEIRIT, stJyuBd.KIN, stJyuBd.ZEIOFF, stJyuBd.ZEI, CType(False, Boolean), "", PO_ErrMsg) <> C_NORMAL Then
                    Exit Try
                End If

            Next iLoop1

            ' Slip-level rounding runs only for DenUti, DenSoto and DenMeisaiSoto. For any other
            ' TAX_PROC_FL the per-line tax is kept and no tax lines are added.
            Select Case PO_HdStruct.TAX_PROC_FL

                Case FKDef.genmTaxProcFl.DenUti

                    If AutoCalcDenpyoZei(PO_HdStruct.TAX_PROC_FL, _
                                             PO_HdStruct.TAX_HSU_FL, _
                                             PO_ErrMsg, False) <> C_NORMAL Then
                        '税計算エラー
                        Exit Try
                    End If
                    bAutoCalcZei = True

                Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto

                    If AutoCalcDenpyoZei(PO_HdStruct.TAX_PROC_FL, _
                                             PO_HdStruct.TAX_HSU_FL, _
                                             PO_ErrMsg, False) <> C_NORMAL Then
                        '税計算エラー
                        Exit Try
                    End If
                    bAutoCalcZei = True

            End Select

            If bAutoCalcZei = True Then

                '得意先の税区分（内消費税　or 外消費税）に係わらず、明細行の金額から合計税額の端数分
                'を算出し、各税率の金額を再計算する
                For iLoop1 = 0 To g_TotalByZeirit.Count - 1
                    ' Zero-rate groups get neither a remainder nor a tax line.
                    If g_TotalByZeirit(iLoop1).ZEIRIT <> 0 Then

                        For i As Integer = 0 To PO_HdStruct.Bd.Count - 1

                            stJyuBd = PO_HdStruct.Bd(i)

                            If stJyuBd.KAZEI_CD = g_TotalByZeirit(iLoop1).KAZEI_CD _
                                AndAlso stJyuBd.ZEIRIT = g_TotalByZeirit(iLoop1).ZEIRIT Then

                                If PO_HdStruct.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                                    ' For tax-included slips the rounding remainder moves from
                                    ' ZEIOFF into ZEI, so ZEIOFF plus ZEI is unchanged. With
                                    ' ZEIOFF 1000, ZEI 100 and HasuuZei 1, the line becomes 999
                                    ' and 101. For external tax only ZEI takes the remainder.
                                    stJyuBd.ZEIOFF -= g_TotalByZeirit(iLoop1).HasuuZei
                                    stJyuBd.ZEI += g_TotalByZeirit(iLoop1).HasuuZei
                                    stJyuBd.IKKATUZEI = g_TotalByZeirit(iLoop1).IKKATUZEI
                                Else
                                    stJyuBd.ZEI += g_TotalByZeirit(iLoop1).HasuuZei
                                End If
                                PO_HdStruct.Bd(i) = stJyuBd
                                ' The remainder for each tax code and rate goes to the first
                                ' matching body line only. This Exit For leaves the inner loop,
                                ' not the outer one.
                                Exit For
                            End If

                        Next
                    End If
                Next iLoop1
            End If

            '消費税行の伝区コードを設定する。
            Select Case PO_HdStruct.GENKAKE_FL

                Case FKDef.genmGenKakeFl.Cash
                    sDenkuCd = "971"

                Case Else
                    sDenkuCd = "961"

            End Select

            '外の時は、消費税行を追加していく
            If PO_HdStruct.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto OrElse PO_HdStruct.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto Then

                If g_TotalByZeirit.Count > 0 Then

                    '端数丸め結果を元に、消費税行を追加する
                    typZeiritFour = (From n In g_TotalByZeirit _
                                              Order By n.KAZEI_CD, n.ZEIRIT _
                                              Select n).ToArray


                    For iLoop1 = 0 To typZeiritFour.Count - 1

                        If typZeiritFour(iLoop1).ZEIRIT <> 0 Then
                            ' stJyuBd still holds the last body line read above, and Initialize
                            ' clears it before the tax line is built.
                            stJyuBd.Initialize()
                            ' Tax lines take JMEI_SEQ from PI_MaxBodySeq upward and LINE_NO from
                            ' gunyTAX_LAST_LINE_NO upward. With PI_MaxBodySeq 5 and two nonzero
                            ' rates, they get sequences 5 and 6 and line numbers
                            ' gunyTAX_LAST_LINE_NO and one more. PI_MaxBodySeq is ByVal, so the
                            ' caller's value does not move.
                            stJyuBd.JMEI_SEQ = PI_MaxBodySeq
                            stJyuBd.LINE_NO = iLineNo
                            stJyuBd.DENKU_CD = sDenkuCd
                            stJyuBd.HIN_CD = gunyZEI_CD
                            stJyuBd.HIN_NM1 = "消費税"
                            stJyuBd.HIN_SYU_CD = g_sHinSyuCd_Zei
                            stJyuBd.KAZEI_CD = typZeiritFour(iLoop1).KAZEI_CD
                            stJyuBd.ZEIRIT = typZeiritFour(iLoop1).ZEIRIT
                            stJyuBd.IKKATUZEI = typZeiritFour(iLoop1).IKKATUZEI
                            stJyuBd.INPMAN = gstrInpMan
                            stJyuBd.KousinSiji = CLS_D06_Jyu.enmKouSiji.Add

                            PO_HdStruct.Bd.Add(stJyuBd)
                            PI_MaxBodySeq += 1
                            iLineNo += 1
                        End If

                    Next iLoop1
                End If
            End If

            iRet = C_NORMAL

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        End Try

        UpdateJyuStruct = iRet

    End Function

#Region "一括インポートの一括削除用処理"

    '=========================================================================================
    '機能      :一括削除の条件に一致する受注データを一括削除する
    '           売上が発生している受注データがあれば、エラーログを作成する
    '
    '引数      :PI_OwnerForm       : (I)親フォーム
    '          :PI_ErrLogFullPath  : (I)エラーログのフルパス
    '          :PO_ErrMsg          : (O)エラーメッセージ
    '
    '戻り値    :終了コード
    '
    '備考　　　:
    '=========================================================================================
    Public Function DataDeleteJyu(ByVal PI_OwnerForm As System.Windows.Forms.Form _
                                , ByVal PI_ErrLogFullPath As String _
                                , ByRef PO_ErrMsg As String) As Integer

        Dim iRet As Integer = -255
        Dim iRtn As Integer
        Dim eRet As Com01Def.Com01Err
        Dim sSvrTime As String
        Dim bTranBegun As Boolean = False
        Dim frmSyori As FRM_COM09_001 = Nothing
        Dim dsData As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            m_ImpErrLst.Clear()

            ' The progress form has two steps. Step 0 gets a maximum of 2, matching the two
            ' CountUp(0) calls before the delete loop.
            frmSyori = New FRM_COM09_001(PI_OwnerForm, True, New String() {"削除データの読み込み", "受注データの削除"})
            frmSyori.ShowProgress(0, 0, 2)

            ' Server time is read once, so every deleted slip is stamped with the same time.
            sSvrTime = gcnnMain.GetSvrTime(False)

            '売上が発生している受注データを検索する
            Dim sSql As String = MakeSqlJyuSyukka_Check(PO_ErrMsg)
            dsData = New DataSet
            eRet = gcnnMain.ExecuteAdapter(sSql, dsData, "")

            Select Case eRet

                ' The code treats Ok as at least one blocking order found and Inv as none found.
                ' Only the Inv branch deletes anything.
                Case Com01Def.Com01Err.Ok

                    For iLoop1 As Integer = 0 To dsData.Tables(0).Rows.Count - 1
                        AddToImpDataErrLst_Delete(m_ImpErrLst, "受注番号:" & dsData.Tables(0).Rows(iLoop1)("JYU_NO").ToString.Trim, "売上が発生しているため、このデータを削除できません。")
                    Next iLoop1

                    If MakeErrLogFile_Delete(m_ImpErrLst, PI_ErrLogFullPath) <> C_NORMAL Then
                        m_OneErrMsg.strErrMsg = "一括削除データにエラーがありましたが、" & vbCrLf & "エラーログを作成できませんでした。"
                    Else
                        m_OneErrMsg.strErrMsg = "一括削除データにエラーがありました。" & vbCrLf & "詳細は " & PI_ErrLogFullPath & " を参照して下さい。"
                    End If
                    ' The message is queued in g_Errmsg whether or not the log file could be
                    ' written.
                    g_Errmsg.Add(m_OneErrMsg)

                    iRet = -50

                Case Com01Def.Com01Err.Inv

                    frmSyori.CountUp(0)
                    Application.DoEvents()

                    If frmSyori.CancelClicked Then
                        iRet = 100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If

                    '削除対象の受注伝票を取得する
                    Dim lstJyuHd As New List(Of CLS_D06_Jyu.gtypJyuHd)
                    iRtn = g_clsJyu.GetDenpyoLst(lstJyuHd, PO_ErrMsg, True)
                    If iRtn <> C_NORMAL Then
                        ' Return 15 means no slip matches the conditions and is passed to the
                        ' caller as 15. Any other search failure returns -255.
                        If iRtn = 15 Then
                            iRet = 15
                            PO_ErrMsg = "指定した条件に一致する一括削除対象の受注伝票が存在しません。"
                        Else
                            PO_ErrMsg = "一括削除対象の受注伝票の検索に失敗しました。"
                        End If
                        Exit Try
                    End If

                    frmSyori.CountUp(0)
                    Application.DoEvents()

                    If frmSyori.CancelClicked Then
                        iRet = 100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Try
                    End If

                    'トランザクション開始
                    eRet = gcnnMain.BeginTrans()
                    If eRet <> 0 Then
                        PO_ErrMsg = "トランザクションの開始に失敗しました。"
                        Exit Try
                    End If
                    bTranBegun = True

                    frmSyori.ShowProgress(1, 0, lstJyuHd.Count)

                    ' Every slip is deleted inside one transaction. A failed delete or a cancel
                    ' leaves the loop with bTranBegun still True, and the Finally block rolls back
                    ' every deletion done so far.
                    For iLoop1 As Integer = 0 To lstJyuHd.Count - 1

                        iRtn = g_clsJyu.DeleteOneDenpyo(lstJyuHd(iLoop1), sSvrTime, False, PO_ErrMsg)
                        If iRtn <> C_NORMAL Then
                            Exit Try
                        End If

                        frmSyori.ShowProgress(1, iLoop1 + 1, lstJyuHd.Count)
                        Application.DoEvents()

                        If frmSyori.CancelClicked Then
                            iRet = 100
                            PO_ErrMsg = "処理を中止しました。"
                            Exit Try
                        End If

                    Next iLoop1

                    lstJyuHd.Clear()

                    gcnnMain.Commit()
                    ' The flag is cleared only after Commit returns, so an exception from Commit
                    ' still leads to the rollback in Finally.
                    bTranBegun = False

                    iRet = C_NORMAL

                Case Else

                    PO_ErrMsg = "一括削除対象の受注出荷履歴の検索に失敗しました。"

            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name

        Finally
            'エラーが発生していれば、トランザクションをロールバックする
            If bTranBegun = True Then
                gcnnMain.RollBack()
                bTranBegun = False
            End If

            ' Close and Dispose each sit in their own Try, so a failure in one neither skips the
            ' other nor changes the result.
            Try
                If frmSyori IsNot Nothing Then
                    frmSyori.Close()
                    frmSyori = Nothing
                End If
            Catch exClose As Exception
            End Try

            Try
                If dsData IsNot Nothing Then
                    dsData.Dispose()
                    dsData = Nothing
                End If
            Catch exDispose As Exception
            End Try

        End Try

        DataDeleteJyu = iRet

    End Function

    '=========================================================================================
    '機能      :一括削除対象の受注出荷履歴の検索で使用するSQL文字列を作成する
    '
    '
    '引数      : PO_ErrMsg      - O - エラーメッセージ
    '
    '戻り値    :作成したSQL文字列
    '
    '備考　　　:
    '
    '=========================================================================================
    Private Function MakeSqlJyuSyukka_Check(ByRef PO_ErrMsg As String) As String

        Dim sSql As New StringBuilder

        sSql.Length = 0

        ' DISTINCT is needed because the joins yield one row per shipment record. With it, an
        ' order appears once however many of its lines were shipped.
        sSql.AppendLine("SELECT DISTINCT ")
        sSql.AppendLine(" JH.KAISYA_CD, ")
        sSql.AppendLine(" JH.JDATA_NO, ")
        sSql.AppendLine(" JH.JYU_NO ")
        sSql.AppendLine("FROM ")
        sSql.AppendLine(" D06_JYU_HD AS JH ")
        sSql.AppendLine("INNER JOIN D07_JYU_BD AS JB ON ")
        sSql.AppendLine(" (JH.KAISYA_CD = JB.KAISYA_CD AND ")
        sSql.AppendLine("  JH.JDATA_NO = JB.JDATA_NO) ")
        sSql.AppendLine("INNER JOIN D08_JYU_SYUKKA AS JS ON ")
        sSql.AppendLine(" (JB.KAISYA_CD = JS.KAISYA_CD AND ")
        sSql.AppendLine("  JB.JMEI_SEQ = JS.JMEI_SEQ AND ")
        sSql.AppendLine("  JB.JDATA_NO = JS.JDATA_NO) ")
        sSql.AppendLine("WHERE ")
        With g_clsJyu.m_Joken
            If .JyuNo_Fr <> "" Then
                ' Only JyuNo_Fr is used, as an exact match. The value is padded on the left to 9
                ' characters, so "123" is compared as six spaces followed by "123".
                sSql.AppendLine(" JH.JYU_NO = '" & Com06_ForSql(.JyuNo_Fr.Trim().PadLeft(9), False) & "' AND ")
            End If
            If .Trk_Ymd_Fr <> "" Then
                sSql.AppendLine(" JH.TRK_YMD >= '" & Com06_ForSql(.Trk_Ymd_Fr, False) & "' AND ")
            End If
            If .Trk_Ymd_To <> "" Then
                sSql.AppendLine(" JH.TRK_YMD <= '" & Com06_ForSql(.Trk_Ymd_To, False) & "' AND ")
            End If
            ' Each optional condition ends in AND, and these two fixed conditions always close the
            ' WHERE clause. IMPORT_FL limits the check to imported slips.
            sSql.AppendLine(" JH.IMPORT_FL = " & CType(FKDef.genmImportFl.Tran, String) & " AND ")
            sSql.AppendLine(" JH.KAISYA_CD = '" & Com06_ForSql(gstrKaiCd, False) & "' ")

        End With
        sSql.AppendLine("ORDER BY ")
        sSql.AppendLine(" JH.JDATA_NO ASC ")

        MakeSqlJyuSyukka_Check = sSql.ToString()

    End Function

#End Region

    '=========================================================================================
    '機能      :一括インポートによる受注データの一括登録をする
    '           受注データを有している場合、Ｄ－０６、Ｄ－０７の各データに登録する
    '
    '詳細内容　:
    '          
    '引数      :PI_frmSyori        : (I)処理中画面
    '          :PO_ErrMsg          : (O)エラーメッセージ
    '          :PO_SaiWrnMsg       : (O)警告メッセージ
    '
    '戻り値    :終了コード
    '
    '備考　　　:
    '=========================================================================================
    Private Function InsertJyuDataFromList(ByRef PI_frmSyori As FRM_COM09_001 _
                                            , ByRef PO_ErrMsg As String _
                                            , ByRef PO_SaiWrnMsg As String) As Integer

        Dim iRet As Integer = -255
        Dim iRtn As Integer
        Dim sSvrTime As String

        Try

            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""

            '***************************************
            'DBへの登録処理
            '***************************************
            sSvrTime = gcnnMain.GetSvrTime(False)

            PI_frmSyori.ShowProgress(2, 0, m_JyuHdLst.Count)

            '受注データ（D06、D07）を登録する
            For iLoop1 As Integer = 0 To m_JyuHdLst.Count - 1

                'DBへの登録処理
                iRtn = g_clsJyu.InsertOneDenpyo(m_JyuHdLst(iLoop1), sSvrTime, False, PO_ErrMsg, PO_SaiWrnMsg)

                Select Case iRtn

                    Case C_NORMAL

                        PI_frmSyori.ShowProgress(2, iLoop1 + 1, m_JyuHdLst.Count)
                        Application.DoEvents()

                        ' A cancel seen here exits before WriteCnt is incremented, so the count
                        ' leaves out the slip inserted just before.
                        If PI_frmSyori.CancelClicked Then
                            iRet = 100
                            PO_ErrMsg = "処理を中止しました。"
                            Exit Try
                        End If

                        '伝票件数をカウント
                        m_SyoriCnt.WriteCnt += 1

                        Exit Select

                    Case -150, -100

                        ' -150 and -100 are passed back unchanged. Every other failure returns
                        ' -255 with the message set by InsertOneDenpyo.
                        iRet = iRtn
                        '処理中断
                        Exit Try

                    Case Else

                        Exit Try
                End Select
            Next iLoop1

            ' An empty m_JyuHdLst skips the loop and returns C_NORMAL.
            iRet = C_NORMAL

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & sf.GetMethod.ReflectedType.ToString & ControlChars.CrLf & sf.GetMethod.Name
        Finally

        End Try

        InsertJyuDataFromList = iRet

    End Function

End Module
