Partial Module MDL_C22_004_Sir

#Region "Import"

    ''' <summary>
    ''' This builds one discount detail line from an import row. The result starts at -255, so an
    ''' exception leaves failure, and the catch only fills PO_ErrMsg.
    ''' </summary>
    Private Function SetSirBdStructForAdd_Nebiki(ByRef PO_ImpData As DataRow _
                                , ByRef PO_HdStruct As CLS_D31_Sir.gtypSirHd _
                                , ByRef PO_BdStruct As CLS_D31_Sir.gtypSirBd _
                                , ByVal PI_BodySeq As Integer _
                                , ByRef PO_ErrMsg As String _
                            ) As Integer
        '----------------------------------------------
        '【機能】
        '　売上データ（売上（値引き）からの取込）から
        '　内部のデータ構造（売上管理の明細データ構造）にセットする。
        '【戻り値】
        '　-255:セット失敗、-50:消費税計算エラー、0:セット成功
        '----------------------------------------------
        SetSirBdStructForAdd_Nebiki = -255

        Dim w_AnbunZeirit As Decimal
        Dim w_Date As String = ""
        Dim w_ZeiErr As Boolean = False
        Try
            PO_ErrMsg = ""

            'クリア
            PO_BdStruct.Initialize()

            PO_BdStruct.DelChk = False
            '行Ｎｏをセット
            PO_BdStruct.MEI_SEQ = PI_BodySeq
            PO_BdStruct.LINE_NO = PI_BodySeq

            '全体入力マスタのデフォルト伝区(売上(請求)／売上(掛))
            '（ヘッダーの文脈入力コードで、COM01_inpman_get_link_stdataによってセットされる）
            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim

            PO_BdStruct.JDATA_NO = 0
            PO_BdStruct.JYU_NO = ""
            PO_BdStruct.JMEI_SEQ = 0
            PO_BdStruct.HDATA_NO = 0
            PO_BdStruct.HTU_NO = ""
            PO_BdStruct.HMEI_SEQ = 0

            '品コード
            PO_BdStruct.HIN_CD = PO_ImpData("HIN_CD").ToString.Trim
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString
            PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString
            PO_BdStruct.HIN_SYU_CD = PO_ImpData("HIN_SYU_CD").ToString
            ' A negative index means no match was found, and HIN_SYU_BNR keeps the value
            ' Initialize gave it.
            If CInt(PO_ImpData("HinSyuLstIdx")) >= 0 Then
                PO_BdStruct.HIN_SYU_BNR = g_HinSyuLst(CInt(PO_ImpData("HinSyuLstIdx"))).HinSyuMst.HIN_SYU_BNR
            End If

            ' SUR has to be set before TANKA, because the derived unit price divides by it.
            PO_BdStruct.SUR = CDec(PO_ImpData("SUR"))

            '単位
            PO_BdStruct.TANI_NM = PO_ImpData("TANI_NM").ToString.Trim
            '単価　：品マスタを検索し 無い時に0
            If IsKoumokuSelected("TANKA") Then
                PO_BdStruct.TANKA = CDec(PO_ImpData("TANKA"))
            Else
                ' A zero KIN skips the division, so a zero SUR is harmless here.
                If CDec(PO_ImpData("KIN")) <> 0 Then
                    ' When no unit price column is selected, the price is worked back from KIN /
                    ' SUR. For example, 1000 / 3 rounded to 2 places gives 333.33. If KIN is not
                    ' zero and SUR is zero, the division throws, the catch runs, and the function
                    ' returns -255.
                    PO_BdStruct.TANKA = Com07.COM07_RoundDecimal(CDec(PO_ImpData("KIN")) / PO_BdStruct.SUR, gKetaTANKA_SYOSU_DISP, Com07.Com07_RoundKbn.UpDown)
                Else
                    PO_BdStruct.TANKA = 0
                End If
            End If

            '金額
            PO_BdStruct.KIN = CDec(PO_ImpData("KIN"))

            '課税区分
            PO_BdStruct.KAZEI_CD = PO_ImpData("KAZEI_CD").ToString
            ' The tax rate is the one valid on the slip date, so DEN_YMD has to be set on the
            ' header before any detail line is built.
            w_Date = PO_HdStruct.DEN_YMD
            'g_KazeiAll()から、日付時点で有効な税率を取得
            PO_BdStruct.ZEIRIT = FK14_GetZeirit(g_KazeiAll, _
                                                    PO_BdStruct.KAZEI_CD, w_Date)
            ' A tax error does not stop the line from being filled. The error is logged against
            ' the text file row, and the function returns -50 instead of 0.
            If AutoCalc_LineZei(PO_BdStruct.KIN, PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL, PO_BdStruct.ZEIRIT, PO_BdStruct.ZEIOFF, PO_BdStruct.ZEI, PO_ErrMsg) <> 0 Then
                AddToImpErrLst(m_ImpErrLst, CInt(PO_ImpData("RowIdxInTxtFile")), PO_ErrMsg)
                w_ZeiErr = True
            End If
            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim
            PO_BdStruct.BIKOU2 = PO_ImpData("BIKOU2").ToString.Trim

            PO_BdStruct.SEI_DATA_NO = 0
            PO_BdStruct.CHECK_MK = CInt(PO_ImpData("CHECK_MK"))
            PO_BdStruct.INPMAN = gstrInpMan
            ' The line is marked to be inserted.
            PO_BdStruct.KousinSiji = CLS_D31_Sir.enmKouSiji.Add

            If w_ZeiErr = True Then
                SetSirBdStructForAdd_Nebiki = -50
            Else
                SetSirBdStructForAdd_Nebiki = 0
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' This builds one expense detail line and follows the same steps and return codes as the
    ''' discount line.
    ''' </summary>
    Private Function SetSirBdStructForAdd_Keihi(ByRef PO_ImpData As DataRow _
                                , ByRef PO_HdStruct As CLS_D31_Sir.gtypSirHd _
                                , ByRef PO_BdStruct As CLS_D31_Sir.gtypSirBd _
                                , ByVal PI_BodySeq As Integer _
                                , ByRef PO_ErrMsg As String _
                            ) As Integer
        '----------------------------------------------
        '【機能】
        '　売上データ（売上（経費）からの取込）から
        '　内部のデータ構造（売上管理の明細データ構造）にセットする。
        '【戻り値】
        '　-255:セット失敗、-50:消費税計算エラー、0:セット成功
        '----------------------------------------------
        SetSirBdStructForAdd_Keihi = -255

        Dim w_AnbunZeirit As Decimal
        Dim w_Date As String = ""
        Dim w_ZeiErr As Boolean = False
        Try
            PO_ErrMsg = ""

            'クリア
            PO_BdStruct.Initialize()

            PO_BdStruct.DelChk = False
            '行Ｎｏをセット
            PO_BdStruct.MEI_SEQ = PI_BodySeq
            PO_BdStruct.LINE_NO = PI_BodySeq

            '全体入力マスタのデフォルト伝区(売上(請求)／売上(掛))
            '（ヘッダーの文脈入力コードで、COM01_inpman_get_link_stdataによってセットされる）
            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim
            PO_BdStruct.JDATA_NO = 0
            PO_BdStruct.JYU_NO = ""
            PO_BdStruct.JMEI_SEQ = 0
            PO_BdStruct.HDATA_NO = 0
            PO_BdStruct.HTU_NO = ""
            PO_BdStruct.HMEI_SEQ = 0
            '品コード
            PO_BdStruct.HIN_CD = PO_ImpData("HIN_CD").ToString.Trim
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString
            PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString
            PO_BdStruct.HIN_SYU_CD = PO_ImpData("HIN_SYU_CD").ToString
            If CInt(PO_ImpData("HinSyuLstIdx")) >= 0 Then
                PO_BdStruct.HIN_SYU_BNR = g_HinSyuLst(CInt(PO_ImpData("HinSyuLstIdx"))).HinSyuMst.HIN_SYU_BNR
            End If

            PO_BdStruct.SUR = CDec(PO_ImpData("SUR"))
            '単位
            PO_BdStruct.TANI_NM = PO_ImpData("TANI_NM").ToString.Trim
            '単価　：品マスタを検索し 無い時に0
            If IsKoumokuSelected("TANKA") Then
                PO_BdStruct.TANKA = CDec(PO_ImpData("TANKA"))
            Else
                If CDec(PO_ImpData("KIN")) <> 0 Then
                    PO_BdStruct.TANKA = Com07.COM07_RoundDecimal(CDec(PO_ImpData("KIN")) / PO_BdStruct.SUR, gKetaTANKA_SYOSU_DISP, Com07.Com07_RoundKbn.UpDown)
                Else
                    PO_BdStruct.TANKA = 0
                End If
            End If

            '金額
            PO_BdStruct.KIN = CDec(PO_ImpData("KIN"))
            '課税区分
            PO_BdStruct.KAZEI_CD = PO_ImpData("KAZEI_CD").ToString

            w_Date = PO_HdStruct.DEN_YMD
            'g_KazeiAll()から、日付時点で有効な税率を取得
            PO_BdStruct.ZEIRIT = FK14_GetZeirit(g_KazeiAll, _
                                                    PO_BdStruct.KAZEI_CD, w_Date)
            If AutoCalc_LineZei(PO_BdStruct.KIN, PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL, PO_BdStruct.ZEIRIT, PO_BdStruct.ZEIOFF, PO_BdStruct.ZEI, PO_ErrMsg) <> 0 Then
                AddToImpErrLst(m_ImpErrLst, CInt(PO_ImpData("RowIdxInTxtFile")), PO_ErrMsg)
                w_ZeiErr = True
            End If
            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim
            PO_BdStruct.BIKOU2 = PO_ImpData("BIKOU2").ToString.Trim

            PO_BdStruct.SEI_DATA_NO = 0
            PO_BdStruct.CHECK_MK = CInt(PO_ImpData("CHECK_MK"))
            PO_BdStruct.INPMAN = gstrInpMan
            PO_BdStruct.KousinSiji = CLS_D31_Sir.enmKouSiji.Add

            If w_ZeiErr = True Then
                SetSirBdStructForAdd_Keihi = -50
            Else
                SetSirBdStructForAdd_Keihi = 0
            End If

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' A memo line carries only text. Amounts, rate and tax are zero, so the line adds nothing to
    ''' the totals or the tax groups.
    ''' </summary>
    Private Function SetSirBdStructForAdd_Tekiyou(ByRef PO_ImpData As DataRow _
                                , ByRef PO_HdStruct As CLS_D31_Sir.gtypSirHd _
                                , ByRef PO_BdStruct As CLS_D31_Sir.gtypSirBd _
                                , ByVal PI_BodySeq As Integer _
                                , ByRef PO_ErrMsg As String _
                            ) As Integer
        '----------------------------------------------
        '【機能】
        '　売上データの摘要行からの取込用文字データを
        '　内部のデータ構造（売上管理の明細データ構造）にセットする。
        '【戻り値】
        '　-255:セット失敗、0:セット成功
        '----------------------------------------------
        SetSirBdStructForAdd_Tekiyou = -255

        Try
            PO_ErrMsg = ""

            'クリア
            PO_BdStruct.Initialize()

            PO_BdStruct.DelChk = False
            '行Ｎｏをセット
            PO_BdStruct.MEI_SEQ = PI_BodySeq
            PO_BdStruct.LINE_NO = PI_BodySeq

            '全体入力マスタのデフォルト伝区(売上(請求)／売上(掛))
            '（ヘッダーの文脈入力コードで、COM01_inpman_get_link_stdataによってセットされる）
            PO_BdStruct.DENKU_CD = PO_ImpData("DENKU_CD").ToString.Trim
            PO_BdStruct.JDATA_NO = 0
            PO_BdStruct.JYU_NO = ""
            PO_BdStruct.JMEI_SEQ = 0
            PO_BdStruct.HDATA_NO = 0
            PO_BdStruct.HTU_NO = ""
            PO_BdStruct.HMEI_SEQ = 0
            PO_BdStruct.SOUKO_CD = ""
            '品コード
            PO_BdStruct.HIN_CD = ""
            PO_BdStruct.HIN_NM1 = PO_ImpData("HIN_NM1").ToString
            PO_BdStruct.KIKAKU = PO_ImpData("KIKAKU").ToString
            PO_BdStruct.HIN_SYU_CD = ""
            PO_BdStruct.SUR = 0

            PO_BdStruct.TANI_NM = ""
            PO_BdStruct.TANKA = 0
            PO_BdStruct.KIN = 0
            '課税区分
            PO_BdStruct.KAZEI_CD = ""
            PO_BdStruct.ZEIRIT = 0
            PO_BdStruct.ZEIOFF = 0
            PO_BdStruct.ZEI = 0
            PO_BdStruct.BIKOU = PO_ImpData("BIKOU").ToString.Trim
            PO_BdStruct.BIKOU2 = PO_ImpData("BIKOU2").ToString.Trim

            PO_BdStruct.SEI_DATA_NO = 0
            PO_BdStruct.CHECK_MK = CInt(PO_ImpData("CHECK_MK"))
            PO_BdStruct.INPMAN = gstrInpMan
            PO_BdStruct.KousinSiji = CLS_D31_Sir.enmKouSiji.Add

            SetSirBdStructForAdd_Tekiyou = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        End Try
    End Function

#End Region

    ''' <summary>
    ''' This totals the lines by rate, sets the slip tax and spreads its rounding onto detail lines.
    ''' It then adds tax lines for tax charged on top of the price and fills the totals for the
    ''' payment schedule. It returns 0 only on full success.
    ''' </summary>
    Private Function UpdateSirStruct(ByRef PO_HdStruct As CLS_D31_Sir.gtypSirHd _
                              , ByVal PI_Sirsk As CLS_M42_Sirsk.gtypSirsk _
                              , ByVal PI_MaxBodySeq As Integer _
                              , ByRef PO_ErrMsg As String _
                            ) As Integer
        '----------------------------------------------
        '【機能】
        '　PO_HdStruct:売上管理の明細データ構造の値を月間累積ファイルの
        '　データ構造へ移す。
        '　同時に、消費税をセットする。
        '
        '　文字項目の小文字→大文字の変換は、各画面側にて実施する。
        '　(1)　品名
        '　(2)　数量３
        '　(3)  電話（取引先）
        '　(4)  担当者
        '【戻り値】
        '　-255:移送失敗、0:移送成功
        '----------------------------------------------
        UpdateSirStruct = -255

        Dim w_i As Integer
        Dim w_BdStruct As New CLS_D31_Sir.gtypSirBd
        Dim w_ZeiSetted As Boolean = False
        Dim w_KesaiYoteiType As String = ""
        Dim w_SimeCread As String = ""

        Dim w_Wk1 As Boolean = False, w_Wk2 As Boolean = False

        ' Tax lines are numbered upward from this value, not from the detail line numbers.
        Dim w_MaxL_No As Integer = gunyTAX_LAST_LINE_NO

        Try
            PO_ErrMsg = ""

            '全税行のソートされた集計データ作成
            g_TotalByZeirit = New List(Of typTotalByZeirit)
            For w_i = 0 To PO_HdStruct.Bd.Count - 1
                w_BdStruct = PO_HdStruct.Bd(w_i)
                ' This runs for every line, memo lines included. Those land in a zero rate group,
                ' which later steps skip.
                Select Case AddToTotalByZeirit(w_BdStruct.KAZEI_CD, "", w_BdStruct.ZEIRIT, w_BdStruct.KIN, w_BdStruct.ZEIOFF, w_BdStruct.ZEI, True, w_BdStruct.DENKU_CD, PO_ErrMsg)
                    Case 0

                    Case Else
                        GoTo RTN
                End Select
            Next

            '消費税計算
            Select Case PO_HdStruct.TAX_PROC_FL
                Case genmTaxProcFl.DenUti
                    '伝票内消費税セット
                    Select Case AutoCalcDenpyoZei_Sir(PO_HdStruct.TAX_PROC_FL _
                                                    , PO_HdStruct.TAX_HSU_FL _
                                                    , PO_HdStruct.GENKAKE_FL _
                                                    , PO_ErrMsg _
                                                    )
                        Case 0
                            w_ZeiSetted = True
                        Case Else
                            GoTo RTN
                    End Select
                Case genmTaxProcFl.DenSoto, genmTaxProcFl.DenMeisaiSoto
                    '仮の外税行作成
                    Select Case AutoCalcDenpyoZei_Sir(PO_HdStruct.TAX_PROC_FL _
                                                    , PO_HdStruct.TAX_HSU_FL _
                                                    , PO_HdStruct.GENKAKE_FL _
                                                    , PO_ErrMsg _
                                    )
                        Case 0
                            w_ZeiSetted = True
                        Case Else
                            GoTo RTN
                    End Select
            End Select

            Dim s_Sort() As typTotalByZeirit
            Dim i_Sort As Integer

            If w_ZeiSetted Then

                For w_i = 0 To g_TotalByZeirit.Count - 1
                    ' Zero rate groups get no rounding share and no tax line.
                    If g_TotalByZeirit(w_i).ZEIRIT <> 0 Then
                        '明細毎に消費税を計上
                        For w_j = 0 To PO_HdStruct.Bd.Count - 1
                            w_BdStruct = PO_HdStruct.Bd(w_j)
                            ' A line joins a group only when both the tax class and the rate
                            ' match.
                            If w_BdStruct.KAZEI_CD = g_TotalByZeirit(w_i).KAZEI_CD AndAlso w_BdStruct.ZEIRIT = g_TotalByZeirit(w_i).ZEIRIT Then
                                If PO_HdStruct.TAX_PROC_FL = genmTaxProcFl.DenUti Then
                                    '伝票内税

                                    If PO_HdStruct.GENKAKE_FL = genmGenKakeFl.Kake Then
                                        '掛け時は掛け売上,掛け消費税交付金(004の対象データ）消費税交付金
                                        If w_BdStruct.DENKU_CD.Trim = "114" Then
                                            If w_Wk2 = False Then
                                                ' Only the first line with DENKU_CD 114 reached in
                                                ' these loops takes Syokeihi_HasuuZei, because w_Wk2
                                                ' is never reset in this method. Moving it from
                                                ' ZEIOFF to ZEI keeps the line total unchanged:
                                                ' ZEIOFF 1000 and ZEI 90 with a share of 1 become
                                                ' 999 and 91, still 1090.
                                                w_BdStruct.ZEIOFF -= g_TotalByZeirit(w_i).Syokeihi_HasuuZei
                                                w_BdStruct.ZEI += g_TotalByZeirit(w_i).Syokeihi_HasuuZei
                                                w_BdStruct.IKKATUZEI = w_BdStruct.ZEI
                                                w_BdStruct.KAIK_IKKATUZEI = 0
                                                ' For a 114 line the whole tax goes to
                                                ' MIHA_IKKATUZEI and KAIK_IKKATUZEI is zero. The
                                                ' other branch does the reverse. The schedule sums
                                                ' below read IKKATUZEI from these lines.
                                                w_BdStruct.MIHA_IKKATUZEI = w_BdStruct.IKKATUZEI

                                                w_Wk2 = True
                                            Else
                                                w_BdStruct.IKKATUZEI = w_BdStruct.ZEI
                                                w_BdStruct.KAIK_IKKATUZEI = 0
                                                w_BdStruct.MIHA_IKKATUZEI = w_BdStruct.ZEI
                                            End If
                                        Else
                                            If w_Wk1 = False Then
                                                ' Only the first line with any other code reached in
                                                ' these loops takes Kake_HasuuZei, because w_Wk1 is
                                                ' never reset in this method. ZEIOFF plus ZEI stays
                                                ' unchanged, as on the 114 branch.
                                                w_BdStruct.ZEIOFF -= g_TotalByZeirit(w_i).Kake_HasuuZei
                                                w_BdStruct.ZEI += g_TotalByZeirit(w_i).Kake_HasuuZei
                                                w_BdStruct.IKKATUZEI = w_BdStruct.ZEI
                                                w_BdStruct.MIHA_IKKATUZEI = 0
                                                w_BdStruct.KAIK_IKKATUZEI = w_BdStruct.IKKATUZEI
                                                w_Wk1 = True
                                            Else
                                                w_BdStruct.IKKATUZEI = w_BdStruct.ZEI
                                                w_BdStruct.MIHA_IKKATUZEI = 0
                                                w_BdStruct.KAIK_IKKATUZEI = w_BdStruct.ZEI
                                            End If
                                        End If
                                    Else
                                        '現金時は消費税交付金
                                        w_BdStruct.ZEIOFF -= g_TotalByZeirit(w_i).HasuuZei
                                        w_BdStruct.ZEI += g_TotalByZeirit(w_i).HasuuZei
                                        ' In cash slips with internal tax, each matching line gets
                                        ' the group's IKKATUZEI rather than its own ZEI.
                                        w_BdStruct.IKKATUZEI = g_TotalByZeirit(w_i).IKKATUZEI
                                    End If

                                Else

                                    '外税
                                    If PO_HdStruct.GENKAKE_FL = genmGenKakeFl.Kake Then
                                        '掛時は掛け売上,掛け消費税交付金(004の対象データ）消費税交付金

                                        If w_BdStruct.DENKU_CD.Trim = "114" Then
                                            If w_Wk2 = False Then
                                                ' With tax added outside the price, ZEIOFF is left
                                                ' alone and only ZEI takes the rounding share. It
                                                ' still goes to the first 114 line only.
                                                w_BdStruct.ZEI += g_TotalByZeirit(w_i).Syokeihi_HasuuZei
                                                w_Wk2 = True
                                            End If
                                        Else
                                            If w_Wk1 = False Then
                                                w_BdStruct.ZEI += g_TotalByZeirit(w_i).Kake_HasuuZei
                                                w_Wk1 = True
                                            End If
                                        End If
                                    Else
                                        '現金時は消費税
                                        w_BdStruct.ZEI += g_TotalByZeirit(w_i).HasuuZei
                                        w_Wk1 = True
                                        w_Wk2 = True
                                    End If
                                End If
                                ' The line is written back before the next one is read. Otherwise
                                ' the change would not reach the slip.
                                PO_HdStruct.Bd(w_j) = w_BdStruct
                                ' With internal tax the loop is not cut short, because every
                                ' matching line needs its IKKATUZEI set.
                                If PO_HdStruct.TAX_PROC_FL <> genmTaxProcFl.DenUti Then
                                    If w_Wk1 = True AndAlso w_Wk2 = True Then
                                        Exit For
                                    End If
                                End If
                            End If
                        Next w_j
                    End If
                Next
            End If

            ' Tax lines use 975 for cash and 965 otherwise. The schedule sums below read the KAIK
            ' and MIHA split only from 965.
            Select Case PO_HdStruct.GENKAKE_FL
                Case genmGenKakeFl.Cash
                    w_SimeCread = "975"
                Case Else
                    w_SimeCread = "965"
            End Select

            '消費税行の追加
            Select Case PO_HdStruct.TAX_PROC_FL
                Case genmTaxProcFl.DenSoto, genmTaxProcFl.DenMeisaiSoto
                    '外税伝票の場合
                    If g_TotalByZeirit.Count > 0 Then

                        ' One tax line is added per non-zero rate group, in order of tax class and
                        ' then rate, so lines appear in the same order on every run.
                        s_Sort = (From n In g_TotalByZeirit _
                                 Order By _
                                    n.KAZEI_CD, _
                                    n.ZEIRIT _
                                ).ToArray

                        For i_Sort = 0 To s_Sort.Count - 1
                            If s_Sort(i_Sort).ZEIRIT <> 0 Then
                                ' w_BdStruct still holds the last detail line, so it is cleared
                                ' before each tax line is filled.
                                w_BdStruct.Initialize()

                                ' MEI_SEQ carries on from PI_MaxBodySeq, and LINE_NO counts up
                                ' from gunyTAX_LAST_LINE_NO. PI_MaxBodySeq is passed ByVal, so the
                                ' caller's copy does not move.
                                w_BdStruct.MEI_SEQ = PI_MaxBodySeq
                                w_BdStruct.LINE_NO = w_MaxL_No
                                w_BdStruct.DENKU_CD = w_SimeCread
                                w_BdStruct.HIN_CD = gunyZEI_CD
                                w_BdStruct.HIN_NM1 = "消費税"
                                w_BdStruct.HIN_SYU_CD = g_sHinSyuCd_Zei

                                w_BdStruct.KAZEI_CD = s_Sort(i_Sort).KAZEI_CD
                                w_BdStruct.ZEIRIT = CInt(s_Sort(i_Sort).ZEIRIT)
                                w_BdStruct.IKKATUZEI = s_Sort(i_Sort).IKKATUZEI
                                w_BdStruct.KAIK_IKKATUZEI = s_Sort(i_Sort).Kake_IKKATUZEI
                                w_BdStruct.MIHA_IKKATUZEI = s_Sort(i_Sort).Syokeihi_IKKATUZEI
                                w_BdStruct.INPMAN = gstrInpMan
                                w_BdStruct.KousinSiji = CLS_D31_Sir.enmKouSiji.Add

                                PO_HdStruct.Bd.Add(w_BdStruct)
                                PI_MaxBodySeq += 1
                                w_MaxL_No += 1

                            End If
                        Next

                    End If
            End Select

            '該当伝票の支払い予定データを再作成する
            'CLS_M42_Sirsk　変数は　売掛金/売上締め処理・AutoKesaiYoteiCreate 
            'を使用　
            Select Case FK01_CheckSimeYmd(PO_HdStruct.SIME_YMD _
                                    , g_SimeYmdChkArgs _
                                    , w_KesaiYoteiType _
                                    , "" _
                                    , PO_ErrMsg _
                                    )
                Case 0

                Case Else
                    ' If the closing date check fails, the function returns -255 with that check's
                    ' message. w_KesaiYoteiType is filled here and used to look up the master
                    ' record below.
                    Exit Function
            End Select
            ' The payment schedule is rebuilt only for a credit slip whose supplier closes per
            ' slip and whose slip is already posted. In every other case the existing schedule is
            ' only deleted.
            If PO_HdStruct.GENKAKE_FL = genmGenKakeFl.Kake AndAlso _
                PI_Sirsk.SIME_TYPE = genmSimeType.Tudo AndAlso _
                PO_HdStruct.KEIJO_FL = genmKeijoFl.Sumi Then

                Dim w_Goukei As Decimal = 0
                Dim w_UtiKaikKin As Decimal = 0
                Dim w_UtiMihaKin As Decimal = 0
                Dim i As Integer

                For i = 0 To PO_HdStruct.Bd.Count - 1
                    ' Every line counts toward the total, including the tax lines added above,
                    ' which bring only IKKATUZEI. A line with ZEIOFF 1000 plus a tax line with
                    ' IKKATUZEI 100 gives 1100.
                    w_Goukei += (PO_HdStruct.Bd(i).ZEIOFF + PO_HdStruct.Bd(i).IKKATUZEI)

                    '回収支払金額　　ただし、消費税交付金は除く
                    Select Case PO_HdStruct.Bd(i).DENKU_CD
                        ' Codes 110 to 113 count toward KAIK and code 114 toward MIHA. A 965 tax
                        ' line splits between them by its own fields. Any other code, 975
                        ' included, counts only toward the overall total.
                        Case "110", "111", "112", "113"
                            w_UtiKaikKin += (PO_HdStruct.Bd(i).ZEIOFF + PO_HdStruct.Bd(i).IKKATUZEI)
                        Case "114"
                            w_UtiMihaKin += (PO_HdStruct.Bd(i).ZEIOFF + PO_HdStruct.Bd(i).IKKATUZEI)
                        Case "965"
                            w_UtiKaikKin += PO_HdStruct.Bd(i).KAIK_IKKATUZEI
                            w_UtiMihaKin += PO_HdStruct.Bd(i).MIHA_IKKATUZEI
                    End Select


                Next

                PO_HdStruct.AutoMake_KesaiYoteiData = CLS_D31_Sir.enmAutoMakeKesaiYotei.ReMake
                PO_HdStruct.GokeiKin_for_KesaiYoteiData = w_Goukei

                '回収支払い情報のセットを追加　START
                PO_HdStruct.UtiKaikKin_for_KesaiYoteiData = w_UtiKaikKin
                PO_HdStruct.UtiMihaKin_for_KesaiYoteiData = w_UtiMihaKin

                '回収・支払方法マスタのレコード対象金額の範囲内でピックアップ
                PO_HdStruct.KaisyuMstRec.Initialize()
                ' This picks the master record whose amount range covers the total. Code 15 means
                ' no record covers it. Any other non-zero code keeps the message from the lookup
                ' and returns -255.
                Select Case g_clsKaisyu.GetOneKaisyu(w_KesaiYoteiType, PO_HdStruct.GokeiKin_for_KesaiYoteiData, PO_HdStruct.KaisyuMstRec, PO_ErrMsg)
                    Case 0
                    Case 15

                        PO_ErrMsg = "回収・支払方法マスタのデータが不足しているため、" & vbCrLf & _
                                        "都度締切の支払予定データを作成できません。" & vbCrLf & _
                                        "（支払方法コード[" & w_KesaiYoteiType & "]　対象金額[" & PO_HdStruct.GokeiKin_for_KesaiYoteiData & "]）" & vbCrLf & vbCrLf & _
                                        "一旦、この画面を終了し、[メニュー]→[回収・支払方法登録]で" & vbCrLf & _
                                        "回収・支払方法登録画面を開き、この回収方法コードでこの対象金額が" & vbCrLf & _
                                        "範囲内になるデータが登録されているか確認して下さい。"
                        Exit Function
                    Case Else
                        Exit Function
                End Select

                '回収支払い情報のセットを追加　END



            Else
                PO_HdStruct.AutoMake_KesaiYoteiData = CLS_D31_Sir.enmAutoMakeKesaiYotei.DeleteOnly
                PO_HdStruct.GokeiKin_for_KesaiYoteiData = 0

                PO_HdStruct.KaisyuMstRec.Initialize()
            End If

            ' This is reached only when every step above has succeeded. Each early exit leaves
            ' -255.
            UpdateSirStruct = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        End Try

' Each GoTo lands here with -255 and the message from the step that failed.
RTN:
    End Function
End Module
