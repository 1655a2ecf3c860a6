Option Strict On
Option Explicit On

Imports System.Globalization
Imports GrapeCity.Win.Editors

Partial Module MDL_C22_004_Uri

    ''' <summary>
    ''' Completes one sales slip before it is saved: spreads the slip-level tax fraction,
    ''' appends one consumption-tax line per taxable rate for tax-exclusive slips, checks the
    ''' closing date and sets up the collection schedule. Returns 0, or -255 with PO_ErrMsg.
    ''' </summary>
    Private Function UpdateUriStruct(ByRef PO_HdStruct As CLS_D11_Uri.gtypUriHd, ByVal PI_Toksk As CLS_M32_Toksk.gtypToksk, ByVal PI_MaxBodySeq As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim intRet As Integer = -255
        Dim intFuncRet As Integer = 0
        Dim typBd As CLS_D11_Uri.gtypUriBd = Nothing
        Dim blnHasu As Boolean = False
        Dim strDenkuCd As String = ""
        Dim strKaisyuCd As String = ""
        Dim intLineNo As Integer = FK01.gunyTAX_LAST_LINE_NO

        Try
            PO_ErrMsg = ""

            ' The per-rate totals are shared module state and are rebuilt from scratch for
            ' every slip; AutoCalcDenpyoZei and the loops below read this list.
            MDL_C22_001.g_TotalByZeirit = New List(Of MDL_C22_001.typTotalByZeirit)
            For i As Integer = 0 To PO_HdStruct.Bd.Count - 1
                typBd = PO_HdStruct.Bd(i)
                intFuncRet = MDL_C22_001.AddToTotalByZeirit(typBd.KAZEI_CD, "", typBd.ZEIRIT, typBd.KIN, typBd.ZEIOFF, typBd.ZEI, False, "", PO_ErrMsg)
                If intFuncRet <> 0 Then
                    Return intRet
                End If
            Next

            Select Case PO_HdStruct.TAX_PROC_FL
                Case FKDef.genmTaxProcFl.DenUti
                    intFuncRet = MDL_C22_001.AutoCalcDenpyoZei(PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL, PO_ErrMsg, False)
                    If intFuncRet <> 0 Then
                        Return intRet
                    End If
                    blnHasu = True
                Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto
                    intFuncRet = MDL_C22_001.AutoCalcDenpyoZei(PO_HdStruct.TAX_PROC_FL, PO_HdStruct.TAX_HSU_FL, PO_ErrMsg, False)
                    If intFuncRet <> 0 Then
                        Return intRet
                    End If
                    blnHasu = True
            End Select

            If blnHasu Then
                For j As Integer = 0 To MDL_C22_001.g_TotalByZeirit.Count - 1
                    ' Zero-rate groups are skipped, both here and when tax lines are appended
                    ' below.
                    If MDL_C22_001.g_TotalByZeirit(j).ZEIRIT <> 0 Then
                        For k As Integer = 0 To PO_HdStruct.Bd.Count - 1
                            typBd = PO_HdStruct.Bd(k)
                            If typBd.KAZEI_CD = MDL_C22_001.g_TotalByZeirit(j).KAZEI_CD AndAlso typBd.ZEIRIT = MDL_C22_001.g_TotalByZeirit(j).ZEIRIT Then
                                If PO_HdStruct.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                                    ' For tax-inclusive slips the fraction moves from the net
                                    ' amount to the tax, so ZEIOFF + ZEI on the line stays the
                                    ' same.
                                    typBd.ZEIOFF -= MDL_C22_001.g_TotalByZeirit(j).HasuuZei
                                    typBd.ZEI += MDL_C22_001.g_TotalByZeirit(j).HasuuZei
                                    typBd.IKKATUZEI = MDL_C22_001.g_TotalByZeirit(j).IKKATUZEI
                                Else
                                    typBd.ZEI += MDL_C22_001.g_TotalByZeirit(j).HasuuZei
                                End If
                                ' gtypUriBd is a structure, so typBd is a copy; without this
                                ' write-back the fraction adjustment would be lost.
                                PO_HdStruct.Bd(k) = typBd
                                ' Only the first body line matching each tax class and rate
                                ' takes the rounding fraction, so the fraction is never
                                ' applied twice.
                                Exit For
                            End If
                        Next
                    End If
                Next
            End If

            ' Cash slips get one DENKU_CD on their tax lines, every other GENKAKE_FL value the
            ' other.
            Select Case PO_HdStruct.GENKAKE_FL
                Case FKDef.genmGenKakeFl.Cash
                    strDenkuCd = "971"
                Case Else
                    strDenkuCd = "961"
            End Select

            If PO_HdStruct.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto OrElse PO_HdStruct.TAX_PROC_FL = FKDef.genmTaxProcFl.DenMeisaiSoto Then
                If MDL_C22_001.g_TotalByZeirit.Count > 0 Then
                    Dim arrZei As MDL_C22_001.typTotalByZeirit()
                    ' Tax lines are appended in KAZEI_CD then ZEIRIT order, so the same rates
                    ' always produce the same line order.
                    arrZei = MDL_C22_001.g_TotalByZeirit.OrderBy(Function(n) n.KAZEI_CD).ThenBy(Function(n) n.ZEIRIT).ToArray()
                    For m As Integer = 0 To arrZei.Count - 1
                        If arrZei(m).ZEIRIT <> 0 Then
                            ' Initialize clears the fields left over from the last body line,
                            ' since typBd is reused and Add stores a copy.
                            typBd.Initialize()
                            ' PI_MaxBodySeq is ByVal, so the caller's counter is not advanced
                            ' by these lines; LINE_NO starts at gunyTAX_LAST_LINE_NO and
                            ' counts up per tax line.
                            typBd.MEI_SEQ = PI_MaxBodySeq
                            typBd.LINE_NO = intLineNo
                            typBd.DENKU_CD = strDenkuCd
                            typBd.HIN_CD = FK01.gunyZEI_CD
                            typBd.HIN_NM1 = "消費税"
                            typBd.HIN_SYU_CD = MDL_C22_001.g_sHinSyuCd_Zei
                            typBd.KAZEI_CD = arrZei(m).KAZEI_CD
                            typBd.ZEIRIT = CInt(arrZei(m).ZEIRIT)
                            typBd.IKKATUZEI = arrZei(m).IKKATUZEI
                            typBd.INPMAN = FK01.gstrInpMan
                            typBd.KousinSiji = CLS_D11_Uri.enmKouSiji.Add
                            PO_HdStruct.Bd.Add(typBd)
                            PI_MaxBodySeq += 1
                            intLineNo += 1
                        End If
                    Next
                End If
            End If

            ' Keep this call before the collection block: strKaisyuCd is not assigned anywhere
            ' else in this function and is passed to GetOneKaisyu below.
            intFuncRet = FK01.FK01_CheckSimeYmd(PO_HdStruct.SIME_YMD, MDL_C22_001.g_SimeYmdChkArgs, strKaisyuCd, "", PO_ErrMsg)
            If intFuncRet <> 0 Then
                Return intRet
            End If

            ' A collection schedule is rebuilt only for a credit slip of a per-transaction
            ' closing customer whose KEIJO_FL is Sumi; every other slip only has its old
            ' schedule deleted.
            If PO_HdStruct.GENKAKE_FL = FKDef.genmGenKakeFl.Kake AndAlso PI_Toksk.SIME_TYPE = FKDef.genmSimeType.Tudo AndAlso PO_HdStruct.KEIJO_FL = FKDef.genmKeijoFl.Sumi Then
                Dim decGokeiKin As Decimal = 0
                ' The total runs over all body lines, including the tax lines appended above,
                ' which add their IKKATUZEI; so the appending must come first.
                For n As Integer = 0 To PO_HdStruct.Bd.Count - 1
                    decGokeiKin += PO_HdStruct.Bd(n).ZEIOFF + PO_HdStruct.Bd(n).IKKATUZEI
                Next
                PO_HdStruct.AutoMake_KaisyuYoteiData = CLS_D11_Uri.enmAutoMakeKaisyuYotei.ReMake
                PO_HdStruct.GokeiKin_for_KaisyuYoteiData = decGokeiKin
                PO_HdStruct.KaisyuMstRec.Initialize()
                intFuncRet = MDL_C22_001.g_clsKaisyu.GetOneKaisyu(strKaisyuCd, PO_HdStruct.GokeiKin_for_KaisyuYoteiData, PO_HdStruct.KaisyuMstRec, PO_ErrMsg)
                If intFuncRet <> 0 Then
                    ' Return 15 gets a message that points the user to the collection method
                    ' master; any other failure keeps the message set by GetOneKaisyu.
                    If intFuncRet = 15 Then
                        PO_ErrMsg = "回収・支払方法マスタのデータが不足しているため、" & vbCrLf & "都度締切の回収予定データを作成できません。" & vbCrLf & "（回収方法コード[" & strKaisyuCd & "]　対象金額[" & CStr(PO_HdStruct.GokeiKin_for_KaisyuYoteiData) & "]）" & vbCrLf &
                                    vbCrLf & "一旦、この画面を終了し、[メニュー]→[回収・支払方法登録]で" & vbCrLf & "回収・支払方法登録画面を開き、この回収方法コードでこの対象金額が" & vbCrLf & "範囲内になるデータが登録されているか確認して下さい。"
                    End If
                    Return intRet
                End If
            Else
                PO_HdStruct.AutoMake_KaisyuYoteiData = CLS_D11_Uri.enmAutoMakeKaisyuYotei.DeleteOnly
                PO_HdStruct.GokeiKin_for_KaisyuYoteiData = 0
                PO_HdStruct.KaisyuMstRec.Initialize()
            End If

            intRet = 0

        Catch ex As Exception
            Dim stFrame As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString() & vbCrLf & stFrame.GetMethod().Name
        End Try

        Return intRet
    End Function

    ''' <summary>
    ''' Requires m_SeiqSimChk.Initialize to have run; otherwise TokskLst is Nothing, the loop
    ''' throws, and the Catch returns -255.
    ''' </summary>
    Private Function AddToSeiqSimChkLst(ByVal PI_Toksk As CLS_M32_Toksk.gtypToksk, ByVal PI_SimeYmd As String, ByVal PI_RowIdxInTxtFile As Integer, ByRef PO_ErrMsg As String) As Integer
        Dim intRet As Integer = -255
        Dim intFuncRet As Integer
        Dim typToksk As typTokskSimeYmd = Nothing
        Dim intTokskIdx As Integer = -1
        Dim typSime As typSimeYmd = Nothing
        Dim intSimeIdx As Integer = -1
        Dim strWrnMsg As String = ""

        Try
            PO_ErrMsg = ""

            ' Results are cached per customer code (trimmed) and per closing date, so
            ' CheckSeiqSimeZumi runs once per pair however many rows share it.
            With m_SeiqSimChk
                For i As Integer = 0 To .TokskLst.Count - 1
                    If .TokskLst(i).TokskCd.Trim() = PI_Toksk.CD.Trim() Then
                        intTokskIdx = i
                        Exit For
                    End If
                Next
            End With

            If intTokskIdx = -1 Then
                typToksk.Initialize()
                typToksk.TokskCd = PI_Toksk.CD.Trim()
                typToksk.TokskRm = PI_Toksk.RM.Trim()
                With m_SeiqSimChk.TokskLst
                    .Add(typToksk)
                    intTokskIdx = .Count - 1
                End With
            End If

            With m_SeiqSimChk.TokskLst(intTokskIdx)
                For j As Integer = 0 To .SimeYmdLst.Count - 1
                    If .SimeYmdLst(j).SIME_YMD.Trim() = Com06.Com06_DDto99(PI_SimeYmd).Trim() Then
                        intSimeIdx = j
                        Exit For
                    End If
                Next
            End With

            If intSimeIdx = -1 Then
                ' typTokskSimeYmd is a structure; the copy is changed and written back to the
                ' list below.
                typToksk = m_SeiqSimChk.TokskLst(intTokskIdx)
                intFuncRet = CheckSeiqSimeZumi(PI_Toksk, PI_SimeYmd, PI_RowIdxInTxtFile, strWrnMsg, PO_ErrMsg)
                Select Case intFuncRet
                    Case 0, 100
                        typSime.Initialize()
                        typSime.SIME_YMD = Com06.Com06_DDto99(PI_SimeYmd).Trim()
                        With typToksk.SimeYmdLst
                            .Add(typSime)
                            intSimeIdx = .Count - 1
                        End With
                    Case -100
                        typSime.Initialize()
                        typSime.SIME_YMD = Com06.Com06_DDto99(PI_SimeYmd).Trim()
                        ' The "already confirmed" warning is stored as ErrMsg, so this row and
                        ' every later row with the same customer and closing date is rejected.
                        typSime.ErrMsg = strWrnMsg
                        With typToksk.SimeYmdLst
                            .Add(typSime)
                            intSimeIdx = .Count - 1
                        End With
                    ' Other failures are not cached, so the next row with this pair runs the
                    ' check again.
                    Case Else
                        Return intRet
                End Select
                m_SeiqSimChk.TokskLst(intTokskIdx) = typToksk
            End If

            ' Rejection is decided from the cached entry, so a cached error is logged to
            ' m_ImpErrLst against each row and returns -255.
            With m_SeiqSimChk.TokskLst(intTokskIdx).SimeYmdLst(intSimeIdx)
                If .ErrMsg <> "" Then
                    MDL_C22_001.AddToImpErrLst(m_ImpErrLst, PI_RowIdxInTxtFile, .ErrMsg)
                    Return intRet
                End If
            End With

            intRet = 0

        Catch ex As Exception
            Dim stFrame As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString() & vbCrLf & stFrame.GetMethod().Name
        End Try

        Return intRet
    End Function

    ''' <summary>
    ''' Returns 0 when the customer has no confirmed billing date or the closing date is later
    ''' than it, -100 with PO_WrnMsg when it is not later, and -255 on an exception.
    ''' </summary>
    Private Function CheckSeiqSimeZumi(ByVal PI_Toksk As CLS_M32_Toksk.gtypToksk, ByVal PI_SimeYmd As String, ByVal PI_RowIdxInTxtFile As Integer, ByRef PO_WrnMsg As String, ByRef PO_ErrMsg As String) As Integer
        Dim intRet As Integer = -255

        Try
            PO_WrnMsg = ""
            PO_ErrMsg = ""

            If Trim(PI_Toksk.SEIQ_KAKUTEI_YMD) <> "" Then
                Dim strKakuteiYmd As String = Com06.Com06_99toDD(PI_Toksk.SEIQ_KAKUTEI_YMD)
                Dim strSimeYmd As String = Com06.Com06_99toDD(PI_SimeYmd)
                Dim strSimeYmdDisp As String = Com06.ToYMDFormat(strSimeYmd, Com06.FORMAT_DATE_TYPE.SLASH_YMD)
                ' The dates are compared as strings, so both must be in the same fixed-width
                ' year-month-day form. An equal date counts as confirmed and is rejected.
                If strKakuteiYmd >= strSimeYmd Then
                    PO_WrnMsg = "請求締日は" & strSimeYmdDisp & "となりますが、" & Com06.ToYMDFormat(strKakuteiYmd, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & "の請求確定済みのため、登録できません。"
                    intRet = -100
                    Return intRet
                End If
            End If

            intRet = 0

        Catch ex As Exception
            Dim stFrame As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString() & vbCrLf & stFrame.GetMethod().Name
        End Try

        Return intRet
    End Function

    Private Function InsertUriDataFromList(ByRef PI_frmSyori As FRM_COM09_001, ByRef PO_ErrMsg As String, ByRef PO_SaiWrnMsg As String) As Integer
        Dim intRet As Integer = -255

        Try
            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""

            Dim intFuncRet As Integer
            ' The server time is read once, so every slip in the batch gets the same
            ' timestamp.
            Dim strSvrTime As String = FK01.gcnnMain.GetSvrTime(False)

            PI_frmSyori.ShowProgress(2, 0, m_UriHdLst.Count)
            For i As Integer = 0 To m_UriHdLst.Count - 1
                intFuncRet = MDL_C22_001.g_clsUri.InsertOneDenpyo(m_UriHdLst(i), strSvrTime, False, PO_ErrMsg, PO_SaiWrnMsg, True)
                Select Case intFuncRet
                    Case 0
                    ' -150 and -100 from InsertOneDenpyo reach the caller unchanged; every
                    ' other failure becomes -255.
                    Case -150, -100
                        intRet = intFuncRet
                        Return intRet
                    Case Else
                        Return intRet
                End Select

                PI_frmSyori.ShowProgress(2, i + 1, m_UriHdLst.Count)
                Application.DoEvents()
                ' Cancel is checked only after a slip has been inserted, so that slip stays
                ' inserted; the result is 100.
                If PI_frmSyori.CancelClicked Then
                    intRet = 100
                    PO_ErrMsg = "処理を中止しました。"
                    Return intRet
                End If

                m_SyoriCnt.WriteCnt += 1
            Next

            intRet = 0

        Catch ex As Exception
            Dim stFrame As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString() & vbCrLf & stFrame.GetMethod().Name
        End Try

        Return intRet
    End Function

    Public Function DataDeleteUri(ByVal PI_OwnerForm As Form, ByVal PI_ErrLogFullPath As String, ByRef PO_ErrMsg As String) As Integer
        Dim intRet As Integer = -255
        Dim intFuncRet As Integer
        Dim strSvrTime As String
        Dim blnTrans As Boolean = False
        Dim frmSyori As FRM_COM09_001 = Nothing
        Dim dsData As DataSet = Nothing

        Try
            PO_ErrMsg = ""
            m_ImpErrLst.Clear()

            frmSyori = New FRM_COM09_001(PI_OwnerForm, True, New String() {"削除データの読み込み", "売上データの削除"})
            frmSyori.ShowProgress(0, 0, 2)

            strSvrTime = FK01.gcnnMain.GetSvrTime(False)

            Dim lstUriHd As New List(Of CLS_D11_Uri.gtypUriHd)
            ' Return 15 (no matching slips) is passed on as 15, apart from other search
            ' failures, which return -255.
            intFuncRet = MDL_C22_001.g_clsUri.GetDenpyoLst(lstUriHd, PO_ErrMsg, True)
            If intFuncRet <> 0 Then
                If intFuncRet = 15 Then
                    intRet = 15
                    PO_ErrMsg = "指定した条件に一致する一括削除対象の売上伝票が存在しません。"
                Else
                    PO_ErrMsg = "一括削除対象の売上伝票の検索に失敗しました。"
                End If
                Return intRet
            End If

            frmSyori.CountUp(0)
            Application.DoEvents()
            ' A cancel here comes before the transaction begins, so nothing has been deleted.
            If frmSyori.CancelClicked Then
                intRet = 100
                PO_ErrMsg = "処理を中止しました。"
                Return intRet
            End If

            If FK01.gcnnMain.BeginTrans() <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                Return intRet
            End If
            ' From here on every early return, including a cancel inside the loop, ends in the
            ' Finally rollback, so a bulk delete is all or nothing.
            blnTrans = True

            frmSyori.ShowProgress(1, 0, lstUriHd.Count)
            For i As Integer = 0 To lstUriHd.Count - 1
                intFuncRet = MDL_C22_001.g_clsUri.DeleteOneDenpyo(lstUriHd(i), strSvrTime, False, PO_ErrMsg, True)
                If intFuncRet <> 0 Then
                    Return intRet
                End If

                frmSyori.ShowProgress(1, i + 1, lstUriHd.Count)
                Application.DoEvents()
                If frmSyori.CancelClicked Then
                    intRet = 100
                    PO_ErrMsg = "処理を中止しました。"
                    Return intRet
                End If
            Next
            lstUriHd.Clear()

            FK01.gcnnMain.Commit()
            ' Clearing the flag after Commit keeps the Finally block from rolling the
            ' committed work back.
            blnTrans = False

            intRet = 0

        Catch ex As Exception
            Dim stFrame As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString() & vbCrLf & stFrame.GetMethod().Name

        Finally
            If blnTrans Then
                FK01.gcnnMain.RollBack()
                blnTrans = False
            End If

            ' Errors while closing the progress form are swallowed so they cannot replace the
            ' result or message.
            Try
                If frmSyori IsNot Nothing Then
                    frmSyori.Close()
                    frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try

            Try
                If dsData IsNot Nothing Then
                    dsData.Dispose()
                    dsData = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

        Return intRet
    End Function

    ''' <summary>
    ''' Finds or loads the period price tiers for one product in the m_KikanTnk cache. The
    ''' product code is trimmed before matching or loading.
    ''' </summary>
    Private Function AddToKikanTnkLst_OneHin(ByVal PI_HinCd As String, ByRef PO_Idx As Integer, ByRef PO_ErrMsg As String, Optional ByVal PI_ReadFromDB As Boolean = False) As Integer
        Dim intRet As Integer = -255
        Dim intFuncRet As Integer
        Dim typHin As typKikanTnkOneHin = Nothing

        Try
            PO_Idx = -1
            PO_ErrMsg = ""

            For i As Integer = 0 To m_KikanTnk.Count - 1
                If m_KikanTnk(i).HIN_CD.Trim() = PI_HinCd.Trim() Then
                    ' With PI_ReadFromDB the cached entry is dropped and the tiers are read
                    ' again from the database.
                    If PI_ReadFromDB Then
                        m_KikanTnk.RemoveAt(i)
                        Exit For
                    End If
                    ' A product cached with no period tiers is pointed at entry 0, not at its
                    ' own entry.
                    If m_KikanTnk(i).KikanTnkLst.Count = 0 Then
                        PO_Idx = 0
                    Else
                        PO_Idx = i
                    End If
                    intRet = 0
                    Return intRet
                End If
            Next

            typHin.Initialize()
            typHin.HIN_CD = PI_HinCd.Trim()
            intFuncRet = MDL_C22_001.g_clsKikanTnk.GetKikanTnk(typHin.HIN_CD, typHin.KikanTnkLst, PO_ErrMsg)
            Select Case intFuncRet
                Case 0
                    m_KikanTnk.Add(typHin)
                    PO_Idx = m_KikanTnk.Count - 1
                ' Return 15 means the product has no tiers of its own; an empty entry is added
                ' and PO_Idx is 0. With PI_ReadFromDB, entry 0 is filled with the tiers that
                ' have no product code.
                Case 15
                    typHin.KikanTnkLst.Clear()
                    m_KikanTnk.Add(typHin)
                    PO_Idx = 0
                    If PI_ReadFromDB Then
                        intFuncRet = MDL_C22_001.g_clsKikanTnk.GetKikanTnk_HinCdNasi(m_KikanTnk(0).KikanTnkLst, PO_ErrMsg)
                        ' Only a negative result counts as failure here; a positive code
                        ' leaves the list as returned and ends in success.
                        If intFuncRet < 0 Then
                            Return intRet
                        End If
                    End If
                Case Else
                    Return intRet
            End Select

            intRet = 0

        Catch ex As Exception
            Dim stFrame As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString() & vbCrLf & stFrame.GetMethod().Name
        End Try

        Return intRet
    End Function

    ''' <summary>
    ''' Returns 0 with PO_KikanIdx -1 and PO_KikanNm unchanged when no tier covers the period.
    ''' </summary>
    Private Function GetMatchIdxFromKikanTnkLst(ByVal PI_HinCd As String, ByVal PI_StartYmd As String, ByVal PI_EndYmd As String, ByRef PO_HinIdx As Integer, ByRef PO_KikanIdx As Integer, ByRef PO_KikanNm As String, ByRef PO_ErrMsg As String, Optional ByVal PI_ReadFromDB As Boolean = False) As Integer
        Dim intRet As Integer = -255

        Try
            PO_HinIdx = -1
            PO_KikanIdx = -1
            PO_ErrMsg = ""

            If AddToKikanTnkLst_OneHin(PI_HinCd.Trim(), PO_HinIdx, PO_ErrMsg, PI_ReadFromDB) <> 0 Then
                Return intRet
            End If

            Dim dtStart As Date
            ' If either date is not valid, this ends in success with PO_KikanIdx -1 (no tier)
            ' and PO_KikanNm unchanged.
            If Com06.Com06_CheckYmd(PI_StartYmd) = 0 AndAlso Com06.Com06_CheckYmd(PI_EndYmd) = 0 Then
                dtStart = Com06.Com06_ToDate(PI_StartYmd, False)
                Com06.Com06_ToDate(PI_EndYmd, False)
            Else
                intRet = 0
                Return intRet
            End If

            With m_KikanTnk(PO_HinIdx)
                For i As Integer = 0 To .KikanTnkLst.Count - 1
                    ' Each tier's limit is the start date plus TO_MON months, then plus TO_DAY
                    ' days. For example, TO_MON 1 and TO_DAY 10 from the 15th gives the 25th
                    ' of the next month. AddMonths clamps to the month end, so the 31st plus
                    ' one month can land on the 28th, 29th or 30th.
                    Dim dtLimit As Date = dtStart
                    With .KikanTnkLst(i)
                        If .TO_MON > 0 Then
                            dtLimit = dtLimit.AddMonths(.TO_MON)
                        End If
                        If .TO_DAY > 0 Then
                            dtLimit = dtLimit.AddDays(.TO_DAY)
                        End If
                    End With
                    ' The first tier whose limit is on or after the end date wins, so tier
                    ' order in KikanTnkLst decides the result. PI_EndYmd must be in yyyyMMdd
                    ' form for this string comparison.
                    If PI_EndYmd <= dtLimit.ToString("yyyyMMdd", DateTimeFormatInfo.InvariantInfo) Then
                        PO_KikanIdx = i
                        PO_KikanNm = m_KikanTnk(PO_HinIdx).KikanTnkLst(i).KIKAN_NM
                        Exit For
                    End If
                Next
            End With

            intRet = 0

        Catch ex As Exception
            Dim stFrame As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & stFrame.GetMethod().ReflectedType.ToString() & vbCrLf & stFrame.GetMethod().Name
        End Try

        Return intRet
    End Function

    ''' <summary>
    ''' 締切単位をチェックするための構造体
    ''' </summary>
    Private Structure typSeiqSimChk
        ''' <summary>
        ''' 得意先マスタ単位のリスト
        ''' </summary>
        ''' <remarks></remarks>
        Public TokskLst As List(Of typTokskSimeYmd)

        ''' <summary>
        ''' X行目の締切日が処理済みであることを示すWARNINGメッセージカウンター
        ''' </summary>
        ''' <remarks></remarks>
        Public SimeWrnCnt As Integer

        ''' <summary>
        ''' 初期化メソッド
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()
            ' A default instance has TokskLst set to Nothing, so this must run before any
            ' closing-date check.
            Me.TokskLst = New List(Of typTokskSimeYmd)
            Me.TokskLst.Clear()
            Me.SimeWrnCnt = 0
        End Sub
    End Structure

    ''' <summary>
    ''' 締切単位をチェックするための構造体
    ''' </summary>
    Private Structure typTokskSimeYmd

        ''' <summary>
        ''' 得意先コード
        ''' </summary>
        ''' <remarks></remarks>
        Public TokskCd As String

        ''' <summary>
        ''' 得意先名（略称）
        ''' </summary>
        ''' <remarks></remarks>
        Public TokskRm As String

        ''' <summary>
        ''' 締年月日（YYYYMMDD)
        ''' </summary>
        ''' <remarks></remarks>
        Public SimeYmdLst As List(Of typSimeYmd)

        ''' <summary>
        ''' 同じ得意先内でX行目の締切日が処理済みであることを示すWARNINGメッセージカウンター
        ''' </summary>
        ''' <remarks></remarks>
        Public SimeWrnCnt As Integer

        ''' <summary>
        ''' 初期化メソッド
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()
            Me.TokskCd = ""
            Me.TokskRm = ""
            ' Each customer entry owns its own closing-date list.
            Me.SimeYmdLst = New List(Of typSimeYmd)
            Me.SimeYmdLst.Clear()
            Me.SimeWrnCnt = 0
        End Sub
    End Structure

    ''' <summary>
    ''' 締年月日毎構造体
    ''' </summary>
    Private Structure typSimeYmd

        ''' <summary>
        ''' 締年月日（YYYYMMDD)
        ''' </summary>
        ''' <remarks></remarks>
        Public SIME_YMD As String

        ''' <summary>
        ''' WARNINGメッセージ
        ''' </summary>
        ''' <remarks></remarks>
        Public WrnMsg As String

        ''' <summary>
        ''' ERRORメッセージ
        ''' </summary>
        ''' <remarks></remarks>
        Public ErrMsg As String

        ''' <summary>
        ''' 初期化メソッド
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()
            Me.SIME_YMD = ""
            Me.WrnMsg = ""
            Me.ErrMsg = ""
        End Sub
    End Structure

    ''' <summary>
    ''' 期間短縮品名単位
    ''' </summary>
    Private Structure typKikanTnkOneHin

        ''' <summary>
        ''' 品名コード
        ''' </summary>
        ''' <remarks></remarks>
        Public HIN_CD As String

        ''' <summary>
        ''' 期間短縮情報リスト
        ''' </summary>
        Public KikanTnkLst As List(Of CLS_M61_KikanTnk.gtypKikanTnk)

        ''' <summary>
        ''' 初期化メソッド
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Initialize()
            Me.HIN_CD = ""
            ' A default instance has no tier list, so callers that add or read entries need
            ' this first.
            Me.KikanTnkLst = New List(Of CLS_M61_KikanTnk.gtypKikanTnk)
            Me.KikanTnkLst.Clear()
        End Sub
    End Structure

End Module
