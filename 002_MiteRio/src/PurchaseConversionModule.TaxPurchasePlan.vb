' Sums sales detail amounts into one entry per ZEIRIT/KAZEI_CD pair, computes the slip-level tax
' and rounding difference for each entry, and writes them back into a sales slip structure. Tax
' lines are appended where the slip's processing flag calls for them. A second stage walks the
' module-level m_UriHdLst twice: first to insert each slip (progress step 1), then to decide which
' purchase data to generate for it (progress step 2). Purchase generation looks up existing order
' and purchase records by JDATA_NO. Status codes are shared: -255 means failure (the starting
' value), 0 success, 100 user cancel, and 15 from the lookups means no matching rows.
Imports System.Text

Partial Module PurchaseConversionModule

    ''' <summary>
    ''' Adds one detail line's amounts into the running list, keyed by the pair (PI_Zeirit,
    ''' PI_KazeiUriCd). A new key appends an entry carrying PI_KazeiUriRm; a repeated key adds KIN,
    ''' ZEIOFF and ZEI into the existing entry and leaves its KAZEI_RM unchanged. Example: lines
    ''' (10, A, 1000) and (10, A, 500) give one entry with KIN 1500, while (8, A, 300) starts a
    ''' second entry.
    ''' </summary>
    Private Sub AddToTotalByZeirit(ByVal PI_KazeiUriCd As String _
                                 , ByVal PI_KazeiUriRm As String _
                                 , ByRef PO_TotalByZeirit As List(Of typTotalByZeirit) _
                                 , ByVal PI_Zeirit As Integer _
                                 , ByVal PI_Kin As Decimal _
                                 , ByVal PI_Zeioff As Decimal _
                                 , ByVal PI_LineZei As Decimal _
                                   )
        Dim strErrMsg As String = ""                'エラーメッセージ
        ' -1 marks "no entry with this key yet"; the search loop overwrites it only on a match.
        Dim intIdx As Integer = -1
        Dim udt As typTotalByZeirit
        Try
            If PO_TotalByZeirit.Count > 0 Then
                For intCntJ As Integer = 0 To PO_TotalByZeirit.Count - 1
                    If PO_TotalByZeirit(intCntJ).ZEIRIT = PI_Zeirit AndAlso PO_TotalByZeirit(intCntJ).KAZEI_CD = PI_KazeiUriCd Then
                        intIdx = intCntJ
                        Exit For
                    End If
                Next
            End If

            'データが存在しない時は新規扱い
            udt = New typTotalByZeirit
            ' The new entry is initialized before the key and amounts are set, so fields not
            ' assigned here start from Initialize's defaults.
            If intIdx = -1 Then
                udt.Initialize()
                udt.ZEIRIT = PI_Zeirit
                udt.KAZEI_CD = PI_KazeiUriCd
                udt.KAZEI_RM = PI_KazeiUriRm
                udt.KIN = PI_Kin
                udt.ZEIOFF = PI_Zeioff
                udt.ZEI = PI_LineZei
                PO_TotalByZeirit.Add(udt)
            Else
                ' The updated element is assigned back by index so the list holds the new totals.
                udt = PO_TotalByZeirit(intIdx)
                udt.KIN += PI_Kin
                udt.ZEIOFF += PI_Zeioff
                udt.ZEI += PI_LineZei
                PO_TotalByZeirit(intIdx) = udt
            End If

        Catch ex As Exception
            ' Errors are shown in a message box instead of being returned, so the caller gets no
            ' status and carries on with whatever totals were built so far.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "一括出荷処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' CalcDenpyoZei runs first with blnHasuuOnly False, so every entry's IKKATUZEI and HasuuZei
    ''' are recomputed from KIN. For the three slip-level flags, each entry's HasuuZei is pushed
    ''' onto a detail line with the same key. For DenSoto and DenMeisaiSoto, one tax line per entry
    ''' is then appended. Returns 0 on success, or -255 with PO_ErrMsg filled. The totals list is
    ''' changed in place by CalcDenpyoZei, so the caller sees the new IKKATUZEI and HasuuZei.
    ''' </summary>
    Private Function UpdateUriStruct(ByRef P_UriHd As CLS_D11_Uri.gtypUriHd _
                                , ByVal PI_Toksk As typToksk _
                                , ByVal PI_Seqsk As BillingCustomerInfo _
                                , ByVal PI_SimeYmdChkArgs As FK01.gtypSimeYmdChkArgs _
                                , ByRef PO_TotalByZeirit As List(Of typTotalByZeirit) _
                                , ByRef PO_ErrMsg As String _
                                   ) As Integer
        Dim intStatus As Integer = -255
        Dim udtBd As CLS_D11_Uri.gtypUriBd = Nothing
        Dim strHinCd As String = ""
        ' Taken before any tax line is added, so the first tax line's MEI_SEQ follows the existing
        ' detail lines; for example, 3 details give 4.
        Dim intMeiSeq As Integer = P_UriHd.Bd.Count + 1
        ' Tax lines are numbered from this constant. JudgeDoujiSirType_On_UriAdd skips lines at or
        ' above it, which keeps tax lines out of the supplier collection.
        Dim intLineNo As Integer = FK01.gunyTAX_LAST_LINE_NO
        Try
            PO_ErrMsg = ""

            '消費税を計算する
            Call CalcDenpyoZei(PO_TotalByZeirit, P_UriHd.TAX_PROC_FL, P_UriHd.TAX_HSU_FL, False)
            Dim Syuturyokuzei_list As typTotalByZeirit() '出力用消費税格納
            Dim zei_cnt As Integer
            '伝区売上ごとに配分する。
            If P_UriHd.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto OrElse
               P_UriHd.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti OrElse
               P_UriHd.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto Then

                ' For each totals entry, only the first detail line with the same KAZEI_CD and
                ' ZEIRIT receives the rounding difference; Exit For stops the inner search there.
                If PO_TotalByZeirit.Count > 0 Then
                    For KNT_Zei = 0 To PO_TotalByZeirit.Count - 1
                        For KNT_D = 0 To P_UriHd.Bd.Count - 1
                            udtBd = P_UriHd.Bd(KNT_D)
                            If PO_TotalByZeirit(KNT_Zei).KAZEI_CD = udtBd.KAZEI_CD AndAlso
                               PO_TotalByZeirit(KNT_Zei).ZEIRIT = udtBd.ZEIRIT Then
                                If P_UriHd.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                                    ' For DenUti the difference moves from ZEIOFF into ZEI, so
                                    ' their sum stays the same. Example: ZEIOFF 1000 and ZEI 99
                                    ' with HasuuZei 1 become 999 and 100, still 1099.
                                    udtBd.ZEIOFF -= PO_TotalByZeirit(KNT_Zei).HasuuZei
                                    udtBd.ZEI += PO_TotalByZeirit(KNT_Zei).HasuuZei
                                    udtBd.IKKATUZEI = PO_TotalByZeirit(KNT_Zei).IKKATUZEI
                                Else
                                    ' For DenSoto and DenMeisaiSoto only ZEI is raised, so the
                                    ' line's tax reaches the rounded slip total.
                                    udtBd.ZEI += PO_TotalByZeirit(KNT_Zei).HasuuZei
                                End If
                                P_UriHd.Bd(KNT_D) = udtBd
                                Exit For
                            End If
                        Next
                    Next
                End If
            End If

            '元掛区分毎の伝区コード
            Select Case P_UriHd.GENKAKE_FL
                ' The code chosen here from GENKAKE_FL becomes DENKU_CD on every tax line appended
                ' below.
                Case FKDef.genmGenKakeFl.Cash
                    strHinCd = "971"
                Case FKDef.genmGenKakeFl.Mae
                    strHinCd = "981"
                Case Else
                    strHinCd = "961"
            End Select

            ' DenUti is left out here, so it gets no separate tax line; its tax stays inside the
            ' detail lines through the ZEIOFF/ZEI adjustment above.
            If (P_UriHd.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto OrElse
                P_UriHd.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto) Then
                '出力用消費税格納
                If PO_TotalByZeirit.Count > 0 Then
                    ' Sorting by KAZEI_CD and then ZEIRIT fixes the order of the tax lines
                    ' regardless of the order in which lines were accumulated.
                    Syuturyokuzei_list = PO_TotalByZeirit.OrderBy(Function(n) n.KAZEI_CD).ThenBy(Function(n) n.ZEIRIT).ToArray()

                    '税率がない場合は税行を追加しない。
                    For zei_cnt = 0 To Syuturyokuzei_list.Count - 1
                        If Syuturyokuzei_list(zei_cnt).ZEIRIT <> 0 Then
                            udtBd.Initialize()
                            ' Only array positions after the first advance MEI_SEQ and LINE_NO;
                            ' position 0 uses the starting values set above the loop.
                            If zei_cnt <> 0 Then
                                intMeiSeq += 1
                                intLineNo += 1
                            End If
                            udtBd.MEI_SEQ = intMeiSeq
                            udtBd.LINE_NO = intLineNo

                            'デフォルトのKeyは取引区分だけれど
                            'とりあえず画面から変更はないものとして。
                            udtBd.DENKU_CD = strHinCd
                            ' udtBd is re-initialized at the start of each pass, so nothing
                            ' carries over from the detail line used in the distribution loop.
                            udtBd.HIN_CD = FK01.gunyZEI_CD
                            udtBd.HIN_NM1 = (C_DENPYOUZEI_HINMEI)
                            udtBd.HIN_SYU_CD = TaxItemCategoryCode
                            udtBd.KAZEI_CD = Syuturyokuzei_list(zei_cnt).KAZEI_CD
                            udtBd.ZEIRIT = CInt((Syuturyokuzei_list(zei_cnt).ZEIRIT))
                            udtBd.IKKATUZEI = (Syuturyokuzei_list(zei_cnt).IKKATUZEI)
                            udtBd.INPMAN = FK01.gstrInpMan
                            udtBd.KousinSiji = CLS_D11_Uri.enmKouSiji.Add

                            ' The line is marked enmKouSiji.Add, so it is handled as a new row
                            ' when the slip is saved.
                            P_UriHd.Bd.Add(udtBd)
                        End If
                    Next
                End If
            End If

            intStatus = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        End Try
        Return intStatus
    End Function

    ''' <summary>
    ''' For each entry, computes an unrounded tax, rounds it to 0 decimal places using the rounding
    ''' kind in PI_TaxHsuFl, and stores it in IKKATUZEI. HasuuZei becomes the rounded value minus
    ''' the summed line tax in ZEI. With blnHasuuOnly True, the existing IKKATUZEI is rounded again
    ''' instead of being recomputed. An empty list does nothing.
    ''' </summary>
    Private Sub CalcDenpyoZei(ByRef PO_TotalByZeirit As List(Of typTotalByZeirit) _
                        , ByVal PI_TaxProcFl As FKDef.genmTaxProcFl _
                        , ByVal PI_TaxHsuFl As FKDef.genmTaxHsuFl _
                        , Optional ByVal blnHasuuOnly As Boolean = False _
                          )
        Dim strErrMsg As String = ""                'エラーメッセージ
        Dim decZei As Decimal = 0D
        Dim dec_PrevZei As Decimal = 0D
        Dim udt As typTotalByZeirit
        Dim dec_Hasuu As Decimal = 0D
        Try
            If PO_TotalByZeirit.Count > 0 Then
                For intCntC As Integer = 0 To PO_TotalByZeirit.Count - 1
                    udt = New typTotalByZeirit
                    udt = PO_TotalByZeirit(intCntC)
                    '端数処理のみでない場合
                    If Not blnHasuuOnly Then
                        Select Case PI_TaxProcFl
                            Case FKDef.genmTaxProcFl.DenUti
                                ' Takes the tax contained in a tax-inclusive amount. Example: KIN
                                ' 1100 at ZEIRIT 10 gives 1100*10/110 = 100.
                                decZei = (udt.KIN * udt.ZEIRIT) / (100 + udt.ZEIRIT)
                            Case FKDef.genmTaxProcFl.DenMeisaiSoto
                                ' Uses the sum of the per-line tax, so HasuuZei is only the
                                ' rounding of that sum.
                                decZei = udt.ZEI
                            Case Else
                                ' Applies the tax on top of the amount. Example: KIN 1000 at
                                ' ZEIRIT 10 gives 100; if the lines' ZEI summed to 99, HasuuZei
                                ' below becomes 1.
                                decZei = (udt.KIN * udt.ZEIRIT) / 100
                        End Select
                    Else
                        decZei = udt.IKKATUZEI
                    End If

                    dec_PrevZei = udt.ZEI
                    '消費税の端数処理
                    decZei = CDec(Com07.COM07_RoundDecimal(decZei, 0, CType(PI_TaxHsuFl, Com07.Com07_RoundKbn), False))
                    ' A negative result is possible when the line taxes add up to more than the
                    ' slip-level rounded tax.
                    dec_Hasuu = decZei - dec_PrevZei

                    udt.IKKATUZEI = decZei
                    udt.HasuuZei = dec_Hasuu

                    ' The entry is written back by index so that UpdateUriStruct reads the new
                    ' IKKATUZEI and HasuuZei from the same list.
                    PO_TotalByZeirit(intCntC) = udt
                Next
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "一括出荷処理", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Inserts every header in m_UriHdLst through g_clsUri.InsertOneDenpyo and stops at the first
    ''' problem. Return values: -150 or -100 are passed through, any other nonzero result leaves
    ''' -255, a cancel returns 100, and 0 means every header was inserted. Headers inserted before a
    ''' stop are not undone by this method.
    ''' </summary>
    Private Function InsertUriDataFromList(ByRef PI_frmSyori As FRM_COM09_001 _
                                         , ByVal PI_MntYmd As String _
                                         , ByRef PO_ErrMsg As String _
                                         , ByRef PO_SaiWrnMsg As String _
                                           ) As Integer
        Dim intStatus As Integer = -255
        Dim intRtn As Integer
        Try
            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""
            PI_frmSyori.ShowProgress(1, 0, m_UriHdLst.Count)
            For intCnt As Integer = 0 To m_UriHdLst.Count - 1
                ' PO_ErrMsg and PO_SaiWrnMsg are passed through by reference, so the callee's
                ' messages reach this method's caller unchanged.
                intRtn = g_clsUri.InsertOneDenpyo(m_UriHdLst(intCnt), PI_MntYmd, False, PO_ErrMsg, PO_SaiWrnMsg, True)
                Select Case intRtn
                    ' These two results become this method's return value; every other nonzero
                    ' result exits with -255.
                    Case -150, -100
                        intStatus = intRtn
                        Exit Try
                    Case 0
                    Case Else
                        Exit Try
                End Select
                PI_frmSyori.ShowProgress(1, intCnt + 1, m_UriHdLst.Count)
                ' DoEvents lets the progress form paint and register a Cancel click; the flag is
                ' checked only after a header has been fully inserted.
                System.Windows.Forms.Application.DoEvents()
                If PI_frmSyori.CancelClicked = True Then
                    intStatus = 100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next
            intStatus = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        End Try
        Return intStatus
    End Function

    ''' <summary>
    ''' For each header in m_UriHdLst, asks JudgeDoujiSirType_On_UriAdd which kind of purchase data
    ''' applies. It then calls MakeSirData_for_UriSir once per collected supplier code, or
    ''' MakeSirData_for_HtuSir once per supplier order group. Any nonzero result from these calls
    ''' stops the run with -255. A cancel returns 100.
    ''' </summary>
    Private Function MakeSirLst(ByRef PI_frmSyori As FRM_COM09_001 _
                              , ByRef PO_ErrMsg As String _
                                ) As Integer
        Dim intStatus As Integer = -255

        Dim enmDoujiSir As DoujiSirType = DoujiSirType.None
        Dim udtDoujiHtuSirLst As New List(Of SupplierOrderGroup)
        Dim strDoujiSirskCdLst As New List(Of String)
        Try
            ' Both module-level lists are cleared before the loop, so each run starts from empty.
            _pendingHeaders.Clear()
            m_UnRelayHtuNoLst.Clear()
            PI_frmSyori.ShowProgress(2, 0, m_UriHdLst.Count)
            For intCntHd As Integer = 0 To m_UriHdLst.Count - 1
                enmDoujiSir = DoujiSirType.None
                udtDoujiHtuSirLst.Clear()
                strDoujiSirskCdLst.Clear()

                '売上確定品目毎の処理：同時仕入或いは同時発注仕入を検索
                If m_UriHdLst(intCntHd).HAIT_KBN = "4000" Then
                    ' Only headers whose HAIT_KBN is "4000" are examined. The other headers keep
                    ' enmDoujiSir at None and produce no purchase data.
                    If JudgeDoujiSirType_On_UriAdd(m_UriHdLst(intCntHd) _
                                                 , enmDoujiSir _
                                                 , udtDoujiHtuSirLst _
                                                 , strDoujiSirskCdLst _
                                                 , PO_ErrMsg) <> 0 Then Exit Try
                End If

                Select Case enmDoujiSir
                    Case DoujiSirType.UriSir
                        For intCntSir As Integer = 0 To strDoujiSirskCdLst.Count - 1
                            If MakeSirData_for_UriSir(m_UriHdLst(intCntHd) _
                                                          , strDoujiSirskCdLst(intCntSir) _
                                                          , PO_ErrMsg) <> 0 Then Exit Try
                        Next

                    Case DoujiSirType.HtuSir
                        For intCntSir As Integer = 0 To udtDoujiHtuSirLst.Count - 1
                            If MakeSirData_for_HtuSir(m_UriHdLst(intCntHd) _
                                                           , udtDoujiHtuSirLst(intCntSir).SIRSK_CD _
                                                           , udtDoujiHtuSirLst(intCntSir).HtuLst _
                                                           , PO_ErrMsg) <> 0 Then
                                Exit Try
                            End If
                        Next
                End Select

                PI_frmSyori.ShowProgress(2, intCntHd + 1, m_UriHdLst.Count)
                System.Windows.Forms.Application.DoEvents()
                If PI_frmSyori.CancelClicked = True Then
                    intStatus = 100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            Next
            intStatus = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        End Try
        Return intStatus
    End Function

    '売上追加の時、同時仕入であれば関連情報を取得
    Private Function JudgeDoujiSirType_On_UriAdd(ByVal PI_UriHd As CLS_D11_Uri.gtypUriHd _
                                               , ByRef PO_DoujiSirType As DoujiSirType _
                                               , ByRef PO_DoujiHtuSirLst As List(Of SupplierOrderGroup) _
                                               , ByRef PO_DoujiSirskCdLst As List(Of String) _
                                               , ByRef PO_ErrMsg As String _
                                                 ) As Integer
        ' Collects the distinct trimmed supplier codes from the non-tax detail lines, then checks
        ' for order rows, purchase rows and unreceived order groups under the header's JDATA_NO.
        ' The result is HtuSir when order rows exist and at least one unreceived group was found.
        ' It is UriSir when neither order nor purchase rows exist and at least one supplier code
        ' was collected. In every other case it is None. Returns 0 when decided, or -255 on any
        ' lookup failure.
        Dim intStatus As Integer = -255
        Dim intRtn As Integer
        Dim blnHtuExist As Boolean = False
        Dim blnSirExist As Boolean = False
        Try
            PO_DoujiSirType = DoujiSirType.None
            PO_DoujiHtuSirLst.Clear()
            PO_DoujiSirskCdLst.Clear()
            PO_ErrMsg = ""
            '売上確定済みの仕入先を収集
            For intCntBd As Integer = 0 To PI_UriHd.Bd.Count - 1
                ' Lines numbered from gunyTAX_LAST_LINE_NO up are tax lines added by
                ' UpdateUriStruct and carry no supplier.
                If PI_UriHd.Bd(intCntBd).LINE_NO >= FK01.gunyTAX_LAST_LINE_NO Then Continue For
                If PI_UriHd.Bd(intCntBd).SIRSK_CD.Trim = "" Then Continue For
                Dim strCheckCd As String = PI_UriHd.Bd(intCntBd).SIRSK_CD.Trim
                Dim blnExist As Boolean = False
                ' The linear check keeps each supplier code once, in first-seen order.
                For intCntLst As Integer = 0 To PO_DoujiSirskCdLst.Count - 1
                    If PO_DoujiSirskCdLst(intCntLst) = strCheckCd Then
                        blnExist = True
                        Exit For
                    End If
                Next
                If blnExist = False Then
                    PO_DoujiSirskCdLst.Add(strCheckCd)
                End If
            Next

            'HtuDataの存在を確認
            intRtn = SeekHtuDataOnJDataNo(PI_UriHd.JDATA_NO, PO_ErrMsg)
            ' 0 means rows were found, and 15 means none were found; both continue. Any other
            ' value leaves the -255 status with the callee's message.
            Select Case intRtn
                Case 0
                    blnHtuExist = True
                Case 15
                    '該当データがない
                Case Else
                    Exit Try
            End Select
            'SirDataの存在を確認
            intRtn = SeekSirDataOnJDataNo(PI_UriHd.JDATA_NO, PO_ErrMsg)
            Select Case intRtn
                Case 0
                    blnSirExist = True
                Case 15
                    '該当データがない
                Case Else
                    Exit Try
            End Select
            '未入荷の関連発注データを収集
            intRtn = GetMinyuuHtuOnJDataNo(PI_UriHd, PO_DoujiHtuSirLst, PO_ErrMsg)
            ' This runs even when no order rows exist; only a negative result counts as failure.
            If intRtn < 0 Then Exit Try
            '同時仕入データの判断
            If blnHtuExist = True Then
                '発注データがある時
                If PO_DoujiHtuSirLst.Count > 0 Then
                    ' When order rows exist but none are unreceived, the type stays None even if
                    ' the lines have suppliers.
                    PO_DoujiSirType = DoujiSirType.HtuSir
                End If
            Else
                ' When purchase rows already exist without order rows, the type stays None.
                If blnSirExist = False Then
                    '発注データがなく、かつ仕入データなしの場合
                    '売上明細に仕入先がある時
                    If PO_DoujiSirskCdLst.Count > 0 Then
                        PO_DoujiSirType = DoujiSirType.UriSir
                    End If
                End If
            End If

            ' The out lists stay filled even when the type is None; MakeSirLst ignores them in
            ' that case.
            intStatus = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        End Try
        Return intStatus
    End Function

    ''' <summary>
    ''' 指定されたＪ番号に関連するＨデータの存在を検索
    ''' </summary>
    ''' <param name="PI_JDataNo"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    Private Function SeekHtuDataOnJDataNo(ByVal PI_JDataNo As Integer _
                                        , ByRef PO_ErrMsg As String _
                                          ) As Integer
        ' Reports whether any order header/body row is tied to PI_JDataNo. The rows are not read;
        ' only ExecuteAdapter's result code decides the return value: Ok gives 0, Inv gives 15,
        ' and anything else gives -255 with a message.
        Dim intStatus As Integer = -255
        Dim strSql As New StringBuilder
        Dim udtRet As Com01Def.Com01Err
        Dim objDS As DataSet = Nothing
        Try
            PO_ErrMsg = ""
            'SQL作成
            strSql.Length = 0
            strSql.AppendLine("SELECT ")
            strSql.AppendLine(" D21.HDATA_NO ")
            strSql.AppendLine("FROM ")
            strSql.AppendLine(" D21_HTU_HD AS D21 ")
            strSql.AppendLine(" INNER JOIN D22_HTU_BD AS D22 ON ")
            strSql.AppendLine("  (D21.KAISYA_CD = D22.KAISYA_CD AND ")
            strSql.AppendLine("   D21.HDATA_NO = D22.HDATA_NO) ")
            strSql.AppendLine("WHERE ")
            strSql.AppendLine(" ( ")
            ' A body row matches on its own JDATA_NO. When the body's JDATA_NO is 0, the header's
            ' JDATA_NO is used instead. PI_JDataNo is an Integer, so it is inserted as a number.
            strSql.AppendLine("  (D22.JDATA_NO = " & PI_JDataNo & ") OR ")
            strSql.AppendLine("  ((D21.JDATA_NO = " & PI_JDataNo & ") AND (D22.JDATA_NO = 0)) ")
            strSql.AppendLine(" ) AND ")
            ' Doubling single quotes keeps a company code containing a quote inside the SQL string
            ' literal.
            strSql.AppendLine(" D21.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")

            objDS = New DataSet
            udtRet = FK01.gcnnMain.ExecuteAdapter(strSql.ToString, objDS, "")
            ' Inv is mapped to 15, which JudgeDoujiSirType_On_UriAdd treats as "no data" and not
            ' as an error.
            Select Case udtRet
                Case Com01Def.Com01Err.Ok
                    intStatus = 0
                Case Com01Def.Com01Err.Inv
                    intStatus = 15
                Case Else
                    'ｴﾗｰ
                    PO_ErrMsg = "発注データの読み込みに失敗しました。"
            End Select
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            ' Exceptions thrown while disposing the DataSet are swallowed, so they cannot replace
            ' the status or the message already set.
            Try
                If objDS IsNot Nothing Then
                    objDS.Dispose()
                    objDS = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
        Return intStatus
    End Function
    ''' <summary>
    ''' 指定されたＪ番号に関連するＳデータの存在を検索
    ''' </summary>
    ''' <param name="PI_JDataNo"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    Private Function SeekSirDataOnJDataNo(ByVal PI_JDataNo As Integer _
                                        , ByRef PO_ErrMsg As String _
                                          ) As Integer
        ' Same lookup as SeekHtuDataOnJDataNo, run against the purchase header and body tables. Ok
        ' gives 0, Inv gives 15, and any other result gives -255 with a message.
        Dim intStatus As Integer = -255
        Dim strSql As New StringBuilder
        Dim udtRet As Com01Def.Com01Err
        Dim objDS As DataSet = Nothing
        Try
            PO_ErrMsg = ""
            'SQL作成
            strSql.Length = 0
            strSql.AppendLine("SELECT ")
            strSql.AppendLine(" D31.DATA_NO ")
            strSql.AppendLine("FROM ")
            strSql.AppendLine(" D31_SIR_HD AS D31 ")
            strSql.AppendLine(" INNER JOIN D32_SIR_BD AS D32 ON ")
            strSql.AppendLine("  (D31.KAISYA_CD = D32.KAISYA_CD AND ")
            strSql.AppendLine("   D31.DATA_NO = D32.DATA_NO) ")
            strSql.AppendLine("WHERE ")
            strSql.AppendLine(" ( ")
            ' The header's JDATA_NO is used only for body rows whose JDATA_NO is 0.
            strSql.AppendLine("  (D32.JDATA_NO = " & PI_JDataNo & ") OR ")
            strSql.AppendLine("  ((D31.JDATA_NO = " & PI_JDataNo & ") AND (D32.JDATA_NO = 0)) ")
            strSql.AppendLine(" ) AND ")
            strSql.AppendLine(" D31.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")

            objDS = New DataSet
            udtRet = FK01.gcnnMain.ExecuteAdapter(strSql.ToString, objDS, "")
            ' Only the result code matters here; the selected DATA_NO values are discarded when
            ' the DataSet is disposed.
            Select Case udtRet
                Case Com01Def.Com01Err.Ok
                    intStatus = 0
                Case Com01Def.Com01Err.Inv
                    intStatus = 15
                Case Else
                    'ｴﾗｰ
                    PO_ErrMsg = "仕入データの読み込みに失敗しました。"
            End Select
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString() & vbCrLf & st.GetMethod().Name
        Finally
            Try
                If objDS IsNot Nothing Then
                    objDS.Dispose()
                    objDS = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
        Return intStatus
    End Function
End Module
