' Computes a slip line's cost, amount and tax, keeping each result within ±99,999,999,999. It also
' launches the 商品予定表 program and runs the checks that must pass before a sales slip is inserted or
' updated. The insert and update paths read the grid and header, set up collection-plan data in
' m_UriNew, check the closing date against the billing state held in m_Seqsk, and ask for
' confirmation. They then describe the task in m_BgKousin and start bgwKousin. Any exit before the
' worker starts writes an Err result into m_BgKousin and hands it to SubAfterKousinBtn. The
' launcher likewise fills m_BgKick before starting bgwKick.
Option Explicit On

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001


#Region "データ更新処理"

    ''' <summary>
    ''' Multiplies quantity by cost unit price and rounds to zero decimals with the fixed Com07
    ''' UpDown rounding kind, passing False as the last flag. The result goes to PO_Genka. On an
    ''' overflow or a value outside ±99,999,999,999, PO_Genka is set to 0 and a re-entry message is
    ''' shown, so callers get 0 rather than an exception.
    ''' </summary>
    Private Sub AutoCalc_Genka(ByVal PI_GenTanka As Decimal, ByVal PI_Sur As Decimal, _
                               ByVal PI_KngHsuFl As FKDef.genmKngHsuFl, ByRef PO_Genka As Decimal)
        Dim strErrMsg As String = ""
        Dim bKetaOver As Boolean = False

        ' Cleared first so that every early exit, including the general exception path, returns 0.
        PO_Genka = 0
        Try
            ' Example: quantity 1,000,000 times cost unit price 200,000 gives 200,000,000,000.
            ' That is past the eleven-digit limit, so Finally resets PO_Genka to 0 and shows the
            ' overflow message.
            PO_Genka = CType(Com07.COM07_RoundDecimal(PI_Sur * PI_GenTanka, 0, Com07.Com07_RoundKbn.UpDown, False), Decimal)
            ' Values that still fit in a Decimal but exceed eleven digits are handled the same way
            ' as an arithmetic overflow.
            If (-99999999999D > PO_Genka) OrElse _
               (PO_Genka > 99999999999D) Then
                bKetaOver = True
            End If
        Catch exOver As System.OverflowException
            ' Raised when the multiplication or rounding cannot be represented. It takes the same
            ' reset-and-message path as an out-of-range result.
            bKetaOver = True

        Catch ex As System.Exception
            ' Frame 0 of a new StackTrace is this method, so the message names the declaring type
            ' and method after the exception text.
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
            ' Leaving the Try still runs Finally, which displays strErrMsg. bKetaOver is False on
            ' this path, so PO_Genka keeps the 0 set above.
            GoTo ExitSub
        Finally
            ' The reset happens here, after both the range check and the overflow catch, so either
            ' path ends with 0 and the same prompt.
            If bKetaOver Then
                PO_Genka = 0
                strErrMsg = "原価の自動計算でオーバーフローしました。" & vbNewLine & _
                            "数量、原単価を再入力して下さい。"
            End If
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
ExitSub:
    End Sub

    ''' <summary>
    ''' Same pattern as AutoCalc_Genka, but for the selling amount: quantity times unit price,
    ''' rounded to zero decimals. The rounding kind comes from PI_KngHsuFl, and the last flag is
    ''' True where the cost calculation passes False.
    ''' </summary>
    Private Sub AutoCalc_Kin(ByVal PI_Sur As Decimal, ByVal PI_Tanka As Decimal, _
                             ByVal PI_KngHsuFl As FKDef.genmKngHsuFl, ByRef PO_Kin As Decimal)
        Dim strErrMsg As String = ""
        Dim bKetaOver As Boolean = False

        PO_Kin = 0
        Try
            ' The cast requires the FKDef amount-rounding values to line up with Com07_RoundKbn.
            ' Example: 3 × 1,234.5 = 3,703.5, which becomes 3,703 or 3,704 depending on that
            ' rounding kind.
            PO_Kin = CType(Com07.COM07_RoundDecimal(PI_Sur * PI_Tanka, 0, CType(PI_KngHsuFl, Com07.Com07_RoundKbn), True), Decimal)
            ' Same ±99,999,999,999 window as the cost; an out-of-range amount is zeroed in
            ' Finally.
            If (-99999999999D > PO_Kin) OrElse _
               (PO_Kin > 99999999999D) Then
                bKetaOver = True
            End If
        Catch exOver As System.OverflowException
            bKetaOver = True

        Catch ex As System.Exception
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
            GoTo ExitSub
        Finally
            ' PO_Kin is returned as 0 and the user is told to re-enter quantity and unit price.
            If bKetaOver Then
                PO_Kin = 0
                strErrMsg = "金額の自動計算でオーバーフローしました。" & vbNewLine & _
                            "数量、単価を再入力して下さい。"
            End If
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
ExitSub:
    End Sub

    ''' <summary>
    ''' Fills PO_Zeioff and PO_Zei from a line amount through COM07_CalcZeiOff, using rate
    ''' PI_Zeirit. The Com07 tax classification is chosen from the slip's tax-processing flag, and
    ''' the rounding kind comes from PI_TaxHsuFl cast to Com07_RoundKbn.
    ''' </summary>
    Private Sub AutoCalc_LineZei(ByVal PI_Kin As Decimal, ByVal PI_TaxProcFl As FKDef.genmTaxProcFl, ByVal PI_TaxHsuFl As FKDef.genmTaxHsuFl, ByVal PI_Zeirit As Integer, ByRef PO_Zeioff As Decimal, ByRef PO_Zei As Decimal)
        Dim strErrMsg As String = ""
        Dim bKetaOver As Boolean = False
        ' Both outputs start at 0, so the general exception path returns zeros.
        PO_Zei = 0
        PO_Zeioff = 0
        Try

            ' Only DenUti maps to the Uti classification. SeiqSoto, DenSoto and DenMeisaiSoto all
            ' map to Soto. Every other flag value skips COM07_CalcZeiOff.
            Select Case PI_TaxProcFl
                Case FKDef.genmTaxProcFl.DenUti
                    Com07.COM07_CalcZeiOff(PI_Kin, PI_Zeirit, Com07.Com07_Zeikbn.Uti, CType(PI_TaxHsuFl, Com07.Com07_RoundKbn), PO_Zeioff, PO_Zei)
                Case FKDef.genmTaxProcFl.SeiqSoto, FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto
                    Com07.COM07_CalcZeiOff(PI_Kin, PI_Zeirit, Com07.Com07_Zeikbn.Soto, CType(PI_TaxHsuFl, Com07.Com07_RoundKbn), PO_Zeioff, PO_Zei)
                Case Else      'マスタで設定したものが表示され、それは存在しない値なのでここを実行(消費税は表示項目)
                    ' Example: an amount of 5,000 under an unlisted flag returns PO_Zeioff 5,000
                    ' and PO_Zei 0.
                    PO_Zeioff = PI_Kin
                    PO_Zei = 0
            End Select

            ' Both outputs are range-checked. If either lies outside ±99,999,999,999, Finally
            ' zeroes both together.
            If (-99999999999D > PO_Zei) OrElse _
               (PO_Zei > 99999999999D) OrElse _
               (-99999999999D > PO_Zeioff) OrElse _
               (PO_Zeioff > 99999999999D) Then
                bKetaOver = True
            End If
        Catch exOver As System.OverflowException
            bKetaOver = True

        Catch ex As System.Exception
            Dim st As StackTrace = New StackTrace
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
            GoTo ExitSub
        Finally
            If bKetaOver Then
                PO_Zei = 0
                PO_Zeioff = 0
                strErrMsg = "行別消費税の自動計算でオーバーフローしました。" & vbNewLine & _
                            "数量、単価を再入力して下さい。"
            End If
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
ExitSub:
    End Sub

    ''' <summary>
    ''' Opens the 商品予定表 program for one product, warehouse and date as a separate process. It
    ''' prepares m_BgKick and disables the form, then checks permission with CheckHyojiPG and calls
    ''' FK01_FncToTopGamen with the form handle. Next it registers the program id, starts the
    ''' process and then starts bgwKick. Every failure jumps to ExitSub and relies on Finally for
    ''' cleanup.
    ''' </summary>
    Private Overloads Sub KickHinYoteiLst(ByVal PI_HinCd As String, ByVal PI_SoukoCd As String, ByVal PI_HaitYmd As String)
        Dim strErrMsg As String = ""
        Dim intRtn As Integer
        Dim strPath As String = ""
        Dim strArg As String = ""
        Dim strPgNm As String = ""
        Dim strWsNo As String = ""
        Dim bMyEntry As Boolean = False
        Dim bKicked As Boolean = False
        Dim bBgwKickOk As Boolean = False
        Dim lngHwnd As IntPtr

        Try
            ' Reset and tagged before anything else, so m_BgKick describes only this launch.
            With m_BgKick
                Call .Initialize()
                .TaskType = bgKickType.KickYoteiLst
                .TargetPgId = C_YOTEILST_PGID
            End With

            ' The form stays disabled from here on. Finally re-enables it only when bgwKick was
            ' not started.
            Me.Enabled = False
            Call Com05.Com05_PathBuild(FK01.gstrExeDirNm, C_YOTEILST_EXENAME, strPath)

            ' Eight positional arguments joined by Chr(&H20), a space: FK01.gstrKaiCd, gstrInpMan,
            ' gstrTanmatu, gstrTanmatuName, a fixed "0", then the trimmed PI_HinCd, PI_SoukoCd and
            ' PI_HaitYmd.
            strArg = FK01.gstrKaiCd & Chr(&H20) & _
                     FK01.gstrInpMan & Chr(&H20) & _
                     FK01.gstrTanmatu & Chr(&H20) & _
                     FK01.gstrTanmatuName & Chr(&H20) & _
                     "0" & Chr(&H20) & _
                     PI_HinCd.Trim & Chr(&H20) & _
                     PI_SoukoCd.Trim & Chr(&H20) & _
                     PI_HaitYmd.Trim

            ' A nonzero result stops the launch, and the strErrMsg it set is shown in Finally.
            intRtn = CheckHyojiPG(C_YOTEILST_PGID, "商品予定表", "呼出し", strErrMsg)
            If intRtn <> 0 Then GoTo ExitSub

            lngHwnd = Me.Handle
            ' Only a negative return counts as failure; zero and positive values continue.
            intRtn = FK01.FK01_FncToTopGamen(lngHwnd, strErrMsg)
            If intRtn < 0 Then GoTo ExitSub

            ' Registration comes before Process.Start so other terminals see the program as in
            ' use. A positive return means another terminal has it, and the program's name comes
            ' back in strPgNm.
            intRtn = FK01.FK01_FncEntry_PGID(C_YOTEILST_PGID, strWsNo, strPgNm, strErrMsg, False)
            ' bMyEntry records that this call made the entry, so Finally knows whether it may need
            ' to clear it.
            Select Case intRtn
                Case 0
                    '起動可
                    bMyEntry = True
                Case Is > 0
                    '別の端末で起動中
                    strErrMsg = _
                        "他の端末で 『" & strPgNm & "』 が起動されているため、" & vbNewLine & _
                        "この端末で 『商品予定表』 を起動することはできません。"
                    GoTo ExitSub
                Case Else
                    'エラー
                    GoTo ExitSub
            End Select

            ' Process.Start can return Nothing without throwing. That case is reported as a launch
            ' failure, and because bKicked stays False, Finally clears the entry.
            If System.Diagnostics.Process.Start(strPath, strArg) Is Nothing Then
                strErrMsg = "『商品予定表』の起動に失敗しました。"
                GoTo ExitSub
            End If
            bKicked = True

            ' Once the worker has started, bBgwKickOk makes Finally skip re-enabling, message
            ' display and entry clearing.
            bgwKick.RunWorkerAsync()
            bBgwKickOk = True

        Catch ex As System.Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
            GoTo ExitSub
        Finally
            ' Cleanup runs only when bgwKick did not start. It re-enables the form, shows any
            ' message, and clears the entry this call registered if the process never started. If
            ' the process started but the worker failed, the entry is left in place.
            If bBgwKickOk = False Then
                lngHwnd = Me.Handle
                Call FK01.FK01_FncToTopGamen(lngHwnd, "")
                Me.Enabled = True
                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                If bMyEntry Then
                    If bKicked = False Then
                        ' A failure to clear overwrites strErrMsg and is shown as a second
                        ' message.
                        intRtn = FK01.FK01_FncClear_PGID(C_YOTEILST_PGID, strErrMsg)
                        If intRtn <> 0 Then
                            MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If
                End If
            End If
        End Try
ExitSub:
    End Sub

    ''' <summary>
    ''' Validates a new slip and, when every check and confirmation passes, starts bgwKousin with a
    ''' DataInsert task. The steps run in a fixed order: commit the grid editor, read the rows,
    ''' validate with ErrCheck_2 (which also returns the control, row and column to focus), then
    ''' log. After that it reads the header, rebuilds the body list, sets collection-plan data,
    ''' checks billing dates, confirms, and calls SetDoujiSirInfo.
    ''' </summary>
    Private Sub SubDataInsert()
        Dim strErrMsg As String = ""
        Dim intRtn As Integer
        Dim strKakuninMsg As String = ""
        Dim CtlFocused As Control = Nothing
        Dim intErrRow As Integer = -1
        Dim intErrCol As Integer = -1
        Dim bBgwKousinOk As Boolean = False

        Try
            ' Reset on every run, so the flag is True only when this attempt reaches the checkbox
            ' test below.
            m_bLetSokudenNhn = False

            ' Commits any cell still being edited before the grid is read. Disabling the form then
            ' blocks input while the checks run.
            Call CellUpdateFromEditor(Me.btnF5)
            Me.Enabled = False

            ' Each step returns 0 on success. Any other value ends the insert, with strErrMsg set
            ' by that step.
            intRtn = ReadSpdToList(strErrMsg)
            If intRtn <> 0 Then GoTo ExitSub

            intRtn = ErrCheck_2(CtlFocused, intErrRow, intErrCol, strErrMsg)
            If intRtn <> 0 Then GoTo ExitSub

            'エラーチェック無事終了
            FK01.FK01_WriteOpeLog("追加", "得意先コード: " & Me.txtTokskCd.Text & ", 伝票日付: " & Me.txtDenYmd.Text.Trim)

            ' The operation log is written only after ErrCheck_2 passes, so rejected input leaves
            ' no log entry.
            intRtn = ReadHdControlsToStruct(strErrMsg)
            If intRtn <> 0 Then GoTo ExitSub

            ' m_BdTotal.KIN is read right after this call to build the collection-plan amount.
            intRtn = UpdateBdList(strErrMsg)
            If intRtn <> 0 Then GoTo ExitSub

            '都度締切の回収予定データ作成
            If m_UriNew.GENKAKE_FL = FKDef.genmGenKakeFl.Kake AndAlso _
               m_UriNew.SIME_TYPE = FKDef.genmSimeType.Tudo AndAlso _
               m_UriNew.KEIJO_FL = FKDef.genmKeijoFl.Sumi Then
                'レコード内容作成

                With m_UriNew
                    ' Collection-plan data is rebuilt only for a Kake slip with Tudo closing and
                    ' KEIJO_FL Sumi. Every other slip gets DeleteOnly with a zero amount.
                    .AutoMake_KaisyuYoteiData = CLS_D11_Uri.enmAutoMakeKaisyuYotei.ReMake_Custum

                    ' Example: a body total of 100,000 with DenSoto and a tax sum of 10,000 gives
                    ' a lookup amount of 110,000. Under any other tax flag it stays 100,000.
                    .GokeiKin_for_KaisyuYoteiData = m_BdTotal.KIN
                    If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto OrElse _
                       m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto Then
                        '売上伝票単位の外税、売上伝票明細単位の外税ならば、消費税込みの金額から回収方法を選択する
                        .GokeiKin_for_KaisyuYoteiData += txtZeiSum.Value.Value
                    End If

                    .KaisyuMstRec.Initialize()
                    ' The message text implies GetOneKaisyu looks for a record for m_sKaisyuCd
                    ' whose range contains the amount. Return 15 gets a detailed message showing
                    ' the code and amount. Any other nonzero return keeps the strErrMsg set by
                    ' GetOneKaisyu.
                    intRtn = m_clsKaisyu.GetOneKaisyu(Me.m_sKaisyuCd, m_UriNew.GokeiKin_for_KaisyuYoteiData, m_UriNew.KaisyuMstRec, strErrMsg)
                    If intRtn <> 0 Then
                        If intRtn = 15 Then
                            strErrMsg = "回収・支払方法マスタのデータが不足しているため、" & vbNewLine & _
                                        "都度締切の回収予定データを作成できません。" & vbNewLine & _
                                        "（回収方法コード[" & Me.m_sKaisyuCd & "]　対象金額[" & m_UriNew.GokeiKin_for_KaisyuYoteiData & "]）" & vbNewLine & _
                                        vbNewLine & _
                                         "一旦、この画面を終了し、[メニュー]→[回収・支払方法登録]で" & vbNewLine & _
                                         "回収・支払方法登録画面を開き、この回収方法コードでこの対象金額が" & vbNewLine & _
                                         "範囲内になるデータが登録されているか確認して下さい。"
                        End If
                        GoTo ExitSub
                    End If
                End With

            Else
                '「0リセット」が必要な場合以外は呼ばない
                With m_UriNew
                    ' KaisyuMstRec is reinitialised here too, so no record from an earlier attempt
                    ' is carried into the save.
                    .AutoMake_KaisyuYoteiData = CLS_D11_Uri.enmAutoMakeKaisyuYotei.DeleteOnly
                    .GokeiKin_for_KaisyuYoteiData = 0
                    .KaisyuMstRec.Initialize()
                End With
            End If


            intRtn = 0

            ' Confirmed billing is a hard stop. A slip whose closing date is on or before the
            ' confirmed date cannot be saved.
            If Trim(m_Seqsk.SEIQ_KAKUTEI_YMD) <> "" Then
                'ｌ(ﾟДﾟ)｜  'マズイ(請求確定済デ-ﾀが存在する場合)

                'マスタに登録されている請求確定日付と伝票の締切日を比較(画面表示も年必要なから付ける)
                Dim KakuteiYmd As String = Com06.Com06_99toDD(m_Seqsk.SEIQ_KAKUTEI_YMD)
                Dim DenSimeYmd As String = txtSimeYmd.Text
                Dim DenSimeYmd_Show As String = Com06.ToYMDFormat(txtSimeYmd.Text, Com06.FORMAT_DATE_TYPE.SLASH_YMD)

                ' Both dates are compared as strings, so they must share the same digit layout;
                ' Com06_99toDD converts the stored value first. Example: a confirmed date equal to
                ' the slip's closing date counts as confirmed and blocks saving.
                If KakuteiYmd >= DenSimeYmd Then
                    'ここにくる時点で出荷日付(伝票日付)＝売上日付＝売上締年月日のはずでこの3つをチェックするロジックは必要ない
                    strErrMsg &= (DenSimeYmd_Show & "の請求確定済みのため、登録できません。")
                    GoTo ExitSub
                End If
            End If

            ' Closed but unconfirmed billing only warns. An earlier closed date adds nothing. The
            ' same date adds a message worded by SEIQ_FL and SEK_PRN_FL. A later closed date adds
            ' a message worded by SEK_PRN_FL alone.
            If m_UriNew.SIME_TYPE <> FKDef.genmSimeType.Tudo AndAlso _
                Trim(m_Seqsk.SEIQ_SIM_YMD) <> "" Then
                '「都度締切」以外で「請求締切済み」データが存在する場合にチェック

                '入力された請求締切年月日と等しい場合、請求締切済みかつ請求書印刷済みなので警告メッセージを発する
                Dim iChk_SimeYmd As String = Com06.Com06_99toDD(m_Seqsk.SEIQ_SIM_YMD)
                Dim DenSimeYmd As String = txtSimeYmd.Text
                ' DisplayText supplies the formatted date for the messages, while Text is used for
                ' the comparison.
                Dim strSimeYmd As String = CType(txtSimeYmd, GrapeCity.Win.Editors.FieldsEditorControl).DisplayText
                Select Case iChk_SimeYmd
                    Case Is < DenSimeYmd
                        'なにもしない
                    Case Is = DenSimeYmd
                        If m_Seqsk.SEIQ_FL = 1 Then
                            If m_Seqsk.SEK_PRN_FL = 0 Then
                                strKakuninMsg &= strSimeYmd & "の請求締切済みです。" & vbNewLine & _
                                                 "（[はい]を押下した場合は、再度" & strSimeYmd & "の請求締切処理を行って下さい。）" & vbNewLine & vbNewLine
                            Else
                                strKakuninMsg &= strSimeYmd & "の請求締切済み、請求書発行済みです。" & vbNewLine & _
                                                 "（[はい]を押下した場合は、再度" & strSimeYmd & "の請求締切処理及び請求書発行を行って下さい。）" & vbNewLine & vbNewLine
                            End If
                        Else
                            If m_Seqsk.SEK_PRN_FL = 0 Then
                                strKakuninMsg &= strSimeYmd & "の請求締切済みです。" & vbNewLine & _
                                                 "（[はい]を押下した場合は、再度" & strSimeYmd & "の請求締切処理を行って下さい。）" & vbNewLine & vbNewLine
                            Else
                                strKakuninMsg &= strSimeYmd & "の請求締切済み、請求書未発行です。" & vbNewLine & _
                                                 "（[はい]を押下した場合は、再度" & strSimeYmd & "の請求締切処理を行って下さい。）" & vbNewLine & vbNewLine
                            End If
                        End If
                    Case Else
                        If m_Seqsk.SEK_PRN_FL = 0 Then
                            strKakuninMsg &= strSimeYmd & "の請求締切済みです。" & vbNewLine & _
                                             "（[はい]を押下した場合は、再度" & strSimeYmd & "の請求締切処理を行って下さい。）" & vbNewLine & vbNewLine
                        Else
                            strKakuninMsg &= strSimeYmd & "の請求締切済みです。" & vbNewLine & _
                                             "（[はい]を押下した場合は、再度" & strSimeYmd & "の請求締切処理及び請求書発行を行って下さい。）" & vbNewLine & vbNewLine
                        End If
                End Select
            End If

            ' No is the default button. Any answer other than Yes abandons the insert with an
            ' empty error message.
            If strKakuninMsg <> "" Then
                If MessageBox.Show(strKakuninMsg & "この内容で登録しますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                    GoTo ExitSub
                End If
            End If

            '速伝納品チェック
            If chkSokuden_Nouhin.Checked Then
                m_bLetSokudenNhn = True
            End If

            '同時仕入の場合の仕入情報取得
            If FK01.gunyURI_USE_DOJISIR = FKDef.genmKyokaKbn.Ari Then
                ' SetDoujiSirInfo runs only when FK01.gunyURI_USE_DOJISIR is Ari and
                ' FK01_Kengen_CanAdd allows m_nKyokaKbn_SirInp. Any nonzero return stops the
                ' insert.
                If FK01.FK01_Kengen_CanAdd(m_nKyokaKbn_SirInp) Then
                    intRtn = SetDoujiSirInfo(strErrMsg)
                    If intRtn <> 0 Then GoTo ExitSub
                End If
            End If

            ' m_BgKousin is filled only now, after every check, with the task type and the server
            ' time. m_BgKick is cleared so no launch task is pending alongside it.
            With m_BgKousin
                Call .Initialize()
                .TaskType = bgKousinType.DataInsert
                .MntYmd = FK01.gcnnMain.GetSvrTime(False)
            End With

            Call m_BgKick.Initialize()
            ' bBgwKousinOk is set only after the start call, so an exception from RunWorkerAsync
            ' still takes the error path in Finally.
            bgwKousin.RunWorkerAsync()
            bBgwKousinOk = True

        Catch ex As System.Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
            GoTo ExitSub
        Finally
            ' Every exit before the worker starts ends here, including a declined confirmation.
            ' m_BgKousin is rebuilt as an Err result carrying the message and the focus control,
            ' row and column (-1 when unset), and then SubAfterKousinBtn is called.
            If bBgwKousinOk = False Then
                With m_BgKousin
                    Call .Initialize()
                    .TaskType = bgKousinType.DataInsert
                    .Result = bgKousinResult.Err
                    .ErrMsg = strErrMsg
                    .FocusRow = intErrRow
                    .FocusCol = intErrCol
                    .FocusCtl = CtlFocused
                End With
                Call SubAfterKousinBtn()
            End If
        End Try
ExitSub:
    End Sub

    ''' <summary>
    ''' Same sequence as SubDataInsert for an existing slip, ending in a DataUpdate task. The
    ''' closing-date warning checks the slip's stored closing date and, if it was changed, the newly
    ''' entered date too. Editing a transferred slip adds its own warning. SetDoujiSirInfo is called
    ''' whenever the option is on and stops the update only on a negative return.
    ''' </summary>
    Private Sub SubDataUpdate()
        Dim strErrMsg As String = ""
        Dim intRtn As Integer
        Dim strKakuninMsg As String = ""
        Dim CtlFocused As Control = Nothing
        Dim intErrRow As Integer = -1
        Dim intErrCol As Integer = -1
        Dim bBgwKousinOk As Boolean = False

        Try
            m_bLetSokudenNhn = False

            Call CellUpdateFromEditor(Me.btnF5)
            Me.Enabled = False

            'エラーチェック・更新用データ作成
            intRtn = ReadSpdToList(strErrMsg)
            If intRtn <> 0 Then GoTo ExitSub

            intRtn = ErrCheck_2(CtlFocused, intErrRow, intErrCol, strErrMsg)
            If intRtn <> 0 Then GoTo ExitSub

            'エラーチェック無事終了
            FK01.FK01_WriteOpeLog("修正", "売上No: " & Me.txtDenNo.Text & ", 得意先コード: " & Me.txtTokskCd.Text & ", 伝票日付: " & Me.txtDenYmd.Text.Trim)

            intRtn = ReadHdControlsToStruct(strErrMsg)
            If intRtn <> 0 Then GoTo ExitSub

            intRtn = UpdateBdList(strErrMsg)
            If intRtn <> 0 Then GoTo ExitSub

            '都度締切の回収予定データ作成
            If m_UriNew.GENKAKE_FL = FKDef.genmGenKakeFl.Kake AndAlso _
               m_UriNew.SIME_TYPE = FKDef.genmSimeType.Tudo AndAlso _
               m_UriNew.KEIJO_FL = FKDef.genmKeijoFl.Sumi Then
                'レコード内容作成

                With m_UriNew
                    .AutoMake_KaisyuYoteiData = CLS_D11_Uri.enmAutoMakeKaisyuYotei.ReMake_Custum

                    .GokeiKin_for_KaisyuYoteiData = m_BdTotal.KIN
                    If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto OrElse _
                       m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto Then
                        '売上伝票単位の外税、売上伝票明細単位の外税ならば、消費税込みの金額から回収方法を選択する
                        .GokeiKin_for_KaisyuYoteiData += txtZeiSum.Value.Value
                    End If

                    .KaisyuMstRec.Initialize()
                    intRtn = m_clsKaisyu.GetOneKaisyu(Me.m_sKaisyuCd, m_UriNew.GokeiKin_for_KaisyuYoteiData, m_UriNew.KaisyuMstRec, strErrMsg)
                    If intRtn <> 0 Then
                        If intRtn = 15 Then
                            strErrMsg = "回収・支払方法マスタのデータが不足しているため、" & vbNewLine & _
                                        "都度締切の回収予定データを作成できません。" & vbNewLine & _
                                        "（回収方法コード[" & Me.m_sKaisyuCd & "]　対象金額[" & m_UriNew.GokeiKin_for_KaisyuYoteiData & "]）" & vbNewLine & _
                                        vbNewLine & _
                                         "一旦、この画面を終了し、[メニュー]→[回収・支払方法登録]で" & vbNewLine & _
                                         "回収・支払方法登録画面を開き、この回収方法コードでこの対象金額が" & vbNewLine & _
                                         "範囲内になるデータが登録されているか確認して下さい。"
                        End If
                        GoTo ExitSub
                    End If
                End With

            Else
                '「0リセット」が必要な場合以外は呼ばない
                With m_UriNew
                    .AutoMake_KaisyuYoteiData = CLS_D11_Uri.enmAutoMakeKaisyuYotei.DeleteOnly
                    .GokeiKin_for_KaisyuYoteiData = 0
                    .KaisyuMstRec.Initialize()
                End With
            End If


            intRtn = 0
            ' Confirmed billing blocks the update exactly as for an insert, based on the closing
            ' date now in txtSimeYmd.
            If Trim(m_Seqsk.SEIQ_KAKUTEI_YMD) <> "" Then
                'ここにいる時点でtrimの結果「""」であることはないはずなんですが…

                'マスタに登録されている請求確定日付と伝票の締切日を比較(画面表示も年必要なから付ける)
                Dim KakuteiYmd As String = Com06.Com06_99toDD(m_Seqsk.SEIQ_KAKUTEI_YMD)
                Dim DenSimeYmd As String = txtSimeYmd.Text
                Dim DenSimeYmd_Show As String = Com06.ToYMDFormat(txtSimeYmd.Text, Com06.FORMAT_DATE_TYPE.SLASH_YMD)

                If KakuteiYmd >= DenSimeYmd Then
                    'ここにくる時点で出荷日付(伝票日付)＝売上日付＝売上締年月日のはずでこの3つをチェックするロジックは必要ない
                    strErrMsg &= (DenSimeYmd_Show & "の請求確定済みのため、登録できません。")
                    GoTo ExitSub
                End If

            End If

            ' This outer test does not look at SIME_TYPE. The Tudo test is inside, so a Tudo slip
            ' adds no closing warning.
            If Trim(m_Seqsk.SEIQ_SIM_YMD) <> "" Then

                '入力された請求締切年月日と等しい場合、請求締切済みかつ請求書印刷済みなので警告メッセージを発する
                Dim iChk_SimeYmd As String = Com06.Com06_99toDD(m_Seqsk.SEIQ_SIM_YMD)
                ' SimeYmd is the closing date stored on the slip before editing, and iMy_SimeYmd
                ' is the date now entered. Warnings about the stored date use strSimeYmd, and
                ' warnings about the entered date use strMy_SimeYmd.
                Dim SimeYmd As String = Com06.Com06_99toDD(m_UriOld.SIME_YMD)
                Dim strSimeYmd As String = Com06.ToYMDFormat(SimeYmd, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                Dim iMy_SimeYmd As String = txtSimeYmd.Text
                Dim strMy_SimeYmd As String = CType(txtSimeYmd, GrapeCity.Win.Editors.FieldsEditorControl).DisplayText
                If m_UriNew.SIME_TYPE <> FKDef.genmSimeType.Tudo Then
                    ' Same three-way comparison as the insert path, applied to the stored date.
                    Select Case iChk_SimeYmd
                        Case Is < SimeYmd
                            'なにもしない
                        Case Is = SimeYmd
                            If m_Seqsk.SEIQ_FL = 1 Then
                                If m_Seqsk.SEK_PRN_FL = 0 Then
                                    strKakuninMsg &= strSimeYmd & "の請求締切済みです。" & vbNewLine & _
                                                     "（[はい]を押下した場合は、再度" & strSimeYmd & "の請求締切処理を行って下さい。）" & vbNewLine
                                Else
                                    strKakuninMsg &= strSimeYmd & "の請求締切済み、請求書発行済みです。" & vbNewLine & _
                                                     "（[はい]を押下した場合は、再度" & strSimeYmd & "の請求締切処理及び請求書発行を行って下さい。）" & vbNewLine
                                End If
                            Else
                                If m_Seqsk.SEK_PRN_FL = 0 Then
                                    strKakuninMsg &= strSimeYmd & "の請求締切済みです。" & vbNewLine & _
                                                     "（[はい]を押下した場合は、再度" & strSimeYmd & "の請求締切処理を行って下さい。）" & vbNewLine
                                Else
                                    strKakuninMsg &= strSimeYmd & "の請求締切済み、請求書未発行です。" & vbNewLine & _
                                                     "（[はい]を押下した場合は、再度" & strSimeYmd & "の請求締切処理を行って下さい。）" & vbNewLine
                                End If
                            End If
                        Case Else
                            If m_Seqsk.SEK_PRN_FL = 0 Then
                                strKakuninMsg &= strSimeYmd & "の請求締切済みです。" & vbNewLine & _
                                                 "（[はい]を押下した場合は、再度" & strSimeYmd & "の請求締切処理を行って下さい。）" & vbNewLine
                            Else
                                strKakuninMsg &= strSimeYmd & "の請求締切済みです。" & vbNewLine & _
                                                 "（[はい]を押下した場合は、再度" & strSimeYmd & "の請求締切処理及び請求書発行を行って下さい。）" & vbNewLine
                            End If
                    End Select

                    ' When the closing date was changed, the entered date is checked the same way,
                    ' so one change can add two warnings. Example: if the closed date equals the
                    ' stored date but is earlier than the entered date, only the stored-date
                    ' warning is added, followed by the change prefix.
                    If SimeYmd <> iMy_SimeYmd Then
                        '請求締日を変更しているとき、変更対象の年月と同じ請求月なら(請求月は請求締年月と同じ)

                        Select Case iChk_SimeYmd
                            Case Is < iMy_SimeYmd
                                'なにもしない
                            Case Is = iMy_SimeYmd
                                If m_Seqsk.SEIQ_FL = 1 Then
                                    If m_Seqsk.SEK_PRN_FL = 0 Then
                                        strKakuninMsg &= strMy_SimeYmd & "の請求締切済みです。" & vbNewLine & _
                                                         "（[はい]を押下した場合は、再度" & strMy_SimeYmd & "の請求締切処理を行って下さい。）" & vbNewLine
                                    Else
                                        strKakuninMsg &= strMy_SimeYmd & "の請求締切済み、請求書発行済みです。" & vbNewLine & _
                                                         "（[はい]を押下した場合は、再度" & strMy_SimeYmd & "の請求締切処理及び請求書発行を行って下さい。）" & vbNewLine
                                    End If
                                Else
                                    If m_Seqsk.SEK_PRN_FL = 0 Then
                                        strKakuninMsg &= strMy_SimeYmd & "の請求締切済みです。" & vbNewLine & _
                                                         "（[はい]を押下した場合は、再度" & strMy_SimeYmd & "の請求締切処理を行って下さい。）" & vbNewLine
                                    Else
                                        strKakuninMsg &= strMy_SimeYmd & "の請求締切済み、請求書未発行です。" & vbNewLine & _
                                                         "（[はい]を押下した場合は、再度" & strMy_SimeYmd & "の請求締切処理を行って下さい。）" & vbNewLine
                                    End If
                                End If
                            Case Else
                                If m_Seqsk.SEK_PRN_FL = 0 Then
                                    strKakuninMsg &= strMy_SimeYmd & "の請求締切済みです。" & vbNewLine & _
                                                     "（[はい]を押下した場合は、再度" & strMy_SimeYmd & "の請求締切処理を行って下さい。）" & vbNewLine
                                Else
                                    strKakuninMsg &= strMy_SimeYmd & "の請求締切済みです。" & vbNewLine & _
                                                     "（[はい]を押下した場合は、再度" & strMy_SimeYmd & "の請求締切処理及び請求書発行を行って下さい。）" & vbNewLine
                                End If
                        End Select

                        ' The change prefix is added whenever any warning exists, even one that
                        ' came only from the stored-date check.
                        If strKakuninMsg <> "" Then
                            strKakuninMsg = "請求締日を" & strSimeYmd & "から" & strMy_SimeYmd & "へ変更しようとしています。" & vbNewLine & strKakuninMsg
                        End If
                    End If
                End If
            End If

            ' A blank line separates the closing warnings from the transfer warning below.
            If strKakuninMsg <> "" Then
                strKakuninMsg &= vbNewLine
            End If

            ' Editing a transferred slip always leads to the confirmation. Its wording depends on
            ' FK01.gunyAKAKUROTENKI_KBN.
            If m_UriOld.TENSO_FL = FKDef.genmTensoFl.Sumi Then
                '転記済みデータを修正している場合
                strKakuninMsg &= "転記済みのデータを更新しようとしています。" & vbNewLine
                If FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari Then
                    strKakuninMsg &= "（[はい]を選択した場合は修正前赤伝と修正後黒伝を発行します。）" & vbNewLine
                Else
                    strKakuninMsg &= "（[はい]を選択した場合は会計データの修正もして下さい。）" & vbNewLine
                End If
                strKakuninMsg &= vbNewLine
            End If
            If strKakuninMsg <> "" Then
                ' As with insert, only Yes proceeds, and No is the default.
                If MessageBox.Show(strKakuninMsg & "この内容で更新してもよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                    GoTo ExitSub
                End If
            End If

            '速伝納品チェック
            If chkSokuden_Nouhin.Checked Then
                m_bLetSokudenNhn = True
            End If

            '同時仕入の場合の仕入情報取得
            If FK01.gunyURI_USE_DOJISIR = FKDef.genmKyokaKbn.Ari Then
                ' A positive return lets the update continue.
                intRtn = SetDoujiSirInfo(strErrMsg)
                If intRtn < 0 Then GoTo ExitSub
            End If

            ' Server time is taken only after confirmation, so MntYmd is set at the moment the
            ' task is handed to the worker.
            With m_BgKousin
                Call .Initialize()
                .TaskType = bgKousinType.DataUpdate
                .MntYmd = FK01.gcnnMain.GetSvrTime(False)
            End With

            Call m_BgKick.Initialize()
            bgwKousin.RunWorkerAsync()
            bBgwKousinOk = True

        Catch ex As System.Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & sf.GetMethod.ReflectedType.ToString & vbNewLine & sf.GetMethod.Name
            GoTo ExitSub
        Finally
            ' Same error handoff as the insert path, with DataUpdate as the task type.
            If bBgwKousinOk = False Then
                With m_BgKousin
                    Call .Initialize()
                    .TaskType = bgKousinType.DataUpdate
                    .Result = bgKousinResult.Err
                    .ErrMsg = strErrMsg
                    .FocusRow = intErrRow
                    .FocusCol = intErrCol
                    .FocusCtl = CtlFocused
                End With
                Call SubAfterKousinBtn()
            End If
        End Try
ExitSub:
    End Sub

#End Region

End Class
