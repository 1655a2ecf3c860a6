' Two mode handlers drive this form's entry flow. SubModeEdit_1 clears the key-entry fields and
' the cached customer data, then switches to the requested mode. SubModeAdd_2 first validates the
' keys through ErrCheck_Add_1. It then fills the header either with defaults (slip date, customer,
' staff) when m_Target.JDATA_NO is 0, or with values copied from m_UriNew. After that it loads the
' detail grid from m_UriNew.Bd, sets up the tax-total display, recomputes totals and switches to
' Add_2. Both methods collect any error into sErrMsg and show it only in Finally, after the form
' is visible and focus has been placed.
Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

#Region " 平成29年度以降用 "

    '----------------------------------------------------------------------------
    '   型定義
    '----------------------------------------------------------------------------
    '' SPREAD1の情報

    '' DATAモード

    '2021/11/11 ADD START（消費税増税対応）
    '2021/11/11 ADD END

#End Region

    ''' <summary>
    ''' Switches to PI_Mode with focus on the slip number box. The key fields and cached customer
    ''' data are reset only when arriving from a mode other than Edit_1 or Delete_1.
    ''' </summary>
    Private Sub SubModeEdit_1(ByVal PI_Mode As MyMode)
        Dim sErrMsg As String = ""
        Dim ctlFocus As Control = Nothing
        Try
            ' When the current mode is Edit_1 or Delete_1, this reset is skipped and the key
            ' fields keep their text; only the mode changes.
            If m_Mode <> MyMode.Edit_1 AndAlso m_Mode <> MyMode.Delete_1 Then
                m_Target.Initialize()
                With txtDenNo
                    .Text = ""
                    .Modified = False
                End With
                With txtJyuNo
                    .Text = ""
                    .Modified = False
                End With
                With txtTokskCd
                    .Text = ""
                    .Modified = False
                End With
                ' Clears the cached records tied to the previous customer, so no customer,
                ' closing-date or m_Seqsk data from the last entry carries into the next key
                ' entry.
                m_Toksk.Initialize(False)
                m_SimeYmdChkArgs.Initialize()
                m_Seqsk.Initialize(False)
                m_sKaisyuCd = ""
                txtTokskNm1.Text = ""
                txtTokskNm2.Text = ""
                ' The tax-processing combo defaults to SeiqSoto and the closing-type combo to its
                ' first entry.
                SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.SeiqSoto)
                cboSimeType.SelectedIndex = 0
            End If
            ' The focus target is set before SubChangeMode, so Finally still tries txtDenNo even
            ' if the mode change throws.
            ctlFocus = txtDenNo
            SubChangeMode(PI_Mode)
        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is this method, so the message names this form class
            ' and method rather than the place the exception was thrown.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            Try
                ' Show runs on every path, including after an exception, so the form is visible
                ' before focus is set and any message box appears.
                MyBase.Show()
                ' If txtDenNo is disabled in the new mode, focus falls back to
                ' Com09.SetFocusToNextControl within pnlKey.
                If ctlFocus IsNot Nothing AndAlso ctlFocus.Enabled Then
                    ctlFocus.Focus()
                Else
                    Com09.SetFocusToNextControl(Me, pnlKey, True, True, True)
                End If
                ctlFocus = Nothing
            Catch ex As Exception
            End Try
            ' The error is reported last, after the form is shown and focused.
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Moves from key entry to the input stage for a new slip. Every Exit Sub still passes through
    ''' Finally, which re-enables the form, places focus and shows sErrMsg if it is non-empty.
    ''' </summary>
    Private Sub SubModeAdd_2()
        Dim nRet As Integer
        Dim sErrMsg As String = ""
        Dim ctlFocus As Control = Nothing
        Dim sSimeYmd As String = ""
        Try
            ' The form stays disabled while fields are filled; Finally re-enables it on every
            ' path, including early exits.
            Me.Enabled = False
            HensuuClear_On_DataInput()
            m_UriOld.Initialize()
            ' A nonzero result stops the method before any field is touched. ctlFocus is handed to
            ' the check, and Finally focuses it if it is set and enabled; otherwise focus goes to
            ' the next control in pnlHd.
            nRet = ErrCheck_Add_1(ctlFocus, sErrMsg)
            If nRet <> 0 Then
                Exit Sub
            End If
            lblImport.Visible = False
            chkKeijoFl.Checked = True
            With txtDenYmd
                .Text = m_KjnDate.DefaultDenYmd
                .Modified = False
            End With
            ' The closing date is derived from the default slip date, the target's closing type
            ' and the closing-date check arguments, and is written to txtSimeYmd as returned.
            nRet = FK01.FK01_CalcSimeYmd(txtDenYmd.Text, m_Target.SIME_TYPE, m_SimeYmdChkArgs.SIME_YMD, m_SimeYmdChkArgs.KET_MD, sSimeYmd)
            With txtSimeYmd
                .Text = sSimeYmd
                .Modified = False
            End With
            Dim sKaisyuYmd As String = ""
            ' The result has three outcomes: negative aborts, 0 fills the collection date, and
            ' positive leaves txtKaisyuYmd unchanged.
            nRet = SetTudoKaisyuYmd(sKaisyuYmd, sErrMsg)
            If nRet < 0 Then
                Exit Sub
            End If
            If nRet = 0 Then
                txtKaisyuYmd.Text = sKaisyuYmd
                txtKaisyuYmd.Modified = False
            End If
            ' A new slip always starts with the shipment-inspection flag shown as "未" in the
            ' deletion-mode colour.
            lblSyukkaKenpinFl.Text = "未"
            lblSyukkaKenpinFl.BackColor = FK01.gcolorModeDel
            SetRadGenkakeFl(m_Target.GENKAKE_FL)
            Dim objCombo As Object
            ' When m_Target.JDATA_NO is 0, the header defaults come from the slip date, the
            ' customer and the staff. Any other value copies the header values from m_UriNew.
            If m_Target.JDATA_NO = 0 Then
                txtSiyoNittei.Text = ""
                With txtStartYmd
                    .Text = txtDenYmd.Text
                    .Modified = False
                End With
                With txtHaitYmd
                    .Text = txtDenYmd.Text
                    .Modified = False
                End With
                txtHaitTime.Text = ""
                objCombo = cboHaitKbn
                ' The delivery-kind and return-kind combos are both looked up with the code
                ' "2000".
                FK04.FK04_GetComboSelectIndex(objCombo, "2000", True, -1, 0)
                txtHaitJoken.Text = ""
                With txtEndYmd
                    .Text = ""
                    .Modified = False
                End With
                txtHenkTime.Text = ""
                objCombo = cboHenkKbn
                FK04.FK04_GetComboSelectIndex(objCombo, "2000", True, -1, 0)
                txtHenkJoken.Text = ""
                txtKikan.Text = ""
                txtKikanEndYmd.Text = ""
                With txtTanCd
                    ' The staff code is the logged-in user when the input-staff setting is Login;
                    ' otherwise it is the customer's sales staff code.
                    If FK01.gunyINP_TAN_KBN = FKDef.genmInpTanKbn.Login Then
                        .Text = FK01.gstrInpMan
                    Else
                        .Text = Trim(m_Toksk.EIG_TNT_CD)
                    End If
                    .Modified = False
                End With
                ' A negative result aborts the method. The found record is read from the shared
                ' FK02.gusrFK02_Tanto right after the search and copied into m_Tanto.
                nRet = FK02.FK02_Search_Tanto(txtTanCd.Text, False, FK02.FK02Siyokbn.SiyoAll, "", "")
                If nRet < 0 Then
                    Exit Sub
                End If
                m_Tanto = FK02.gusrFK02_Tanto
                With m_Tanto
                    lblTanRm.Text = .TAN_RM.Trim()
                    lblJigyouRm.Text = .JIGYOU_RM
                    lblBukaCd.Text = .BUKA_CD.Trim()
                    lblJigyouCd.Text = .JIGYOU_CD.Trim()
                End With
                ' The contact combo is rebuilt from the customer's five GOTANTOU entries with
                ' blanks skipped. For example, if only entries 1 and 3 are filled, the combo holds
                ' two items in that order.
                cboGotantou.Text = ""
                cboGotantou.Items.Clear()
                If m_Toksk.GOTANTOU1.Trim() <> "" Then
                    cboGotantou.Items.Add(m_Toksk.GOTANTOU1)
                End If
                If m_Toksk.GOTANTOU2.Trim() <> "" Then
                    cboGotantou.Items.Add(m_Toksk.GOTANTOU2)
                End If
                If m_Toksk.GOTANTOU3.Trim() <> "" Then
                    cboGotantou.Items.Add(m_Toksk.GOTANTOU3)
                End If
                If m_Toksk.GOTANTOU4.Trim() <> "" Then
                    cboGotantou.Items.Add(m_Toksk.GOTANTOU4)
                End If
                If m_Toksk.GOTANTOU5.Trim() <> "" Then
                    cboGotantou.Items.Add(m_Toksk.GOTANTOU5)
                End If
                With txtNounyuCd
                    .Text = ""
                    .Modified = False
                End With
                txtNounyuNm1.Text = ""
                txtNounyuNm2.Text = ""
                txtPostNo.Text = ""
                txtAdr1.Text = ""
                txtAdr2.Text = ""
                txtTelNo.Text = ""
                txtTikuCd.Text = Trim(m_Toksk.TIKU_CD)
                ' The area code is looked up to fill lblTikuNm; a negative result aborts before
                ' the remaining fields are reset.
                nRet = FK02.FK02_Search_Tiku(txtTikuCd.Text, False)
                If nRet < 0 Then
                    Exit Sub
                End If
                m_Tiku = FK02.gusrFK02_Tiku
                lblTikuNm.Text = Trim(m_Tiku.BNR_NM)
                txtTikuCd.Modified = False
                txtTokskTno.Text = ""
                txtKenmei.Text = ""
                With txtTekiCd
                    .Text = ""
                    .Modified = False
                End With
                txtTekiNm1.Text = ""
                txtTekiNm2.Text = ""
                ' Because MEMO was just cleared, this branch always shows the no-memo button
                ' state.
                m_Target.MEMO = ""
                If m_Target.MEMO.Trim() = "" Then
                    btnMemo.Text = "メモ 無"
                    btnMemo.BackColor = CtlDef.btnColorMemoOff
                Else
                    btnMemo.Text = "メモ 有"
                    btnMemo.BackColor = CtlDef.btnColorMemoOn
                End If
                ' Line breaks become spaces so the memo fits the one-line label; for example, "A"
                ' CR LF "B" becomes "A  B" with two spaces.
                lblMemo.Text = m_Target.MEMO.Trim().Replace(vbCr, " ").Replace(vbLf, " ")
                txtTorihikiHou.Text = ""
                cboSiharai.Text = ""
                cboSiharai.SelectedIndex = 0
                cboMokuteki.Text = ""
                cboMokuteki.SelectedIndex = 0
            Else
                ' Header values are copied from m_UriNew. Staff and area names are fetched again
                ' through FK02 rather than taken from the copy.
                With m_UriNew
                    txtSiyoNittei.Text = .SIYO_NITTEI
                    txtStartYmd.Text = .START_YMD
                    txtStartYmd.Modified = False
                    txtHaitYmd.Text = .HAIT_YMD
                    txtHaitYmd.Modified = False
                    txtHaitTime.Text = .HAIT_TIME
                    objCombo = cboHaitKbn
                    FK04.FK04_GetComboSelectIndex(objCombo, .HAIT_KBN, True, -1, 0)
                    txtHaitJoken.Text = .HAIT_JOKEN
                    txtHenkTime.Text = .HENK_TIME
                    objCombo = cboHenkKbn
                    FK04.FK04_GetComboSelectIndex(objCombo, .HENK_KBN, True, -1, 0)
                    txtHenkJoken.Text = .HENK_JOKEN
                    txtKikan.Text = .KIKAN
                    txtKikanEndYmd.Text = .KIKAN_END_YMD
                    txtKikanEndYmd.Modified = False
                    txtEndYmd.Text = .END_YMD
                    txtEndYmd.Modified = False
                    nRet = FK02.FK02_Search_Tanto(.TAN_CD.Trim(), False, FK02.FK02Siyokbn.SiyoAll, "", "")
                    If nRet < 0 Then
                        Exit Sub
                    End If
                    m_Tanto = FK02.gusrFK02_Tanto
                    With m_Tanto
                        txtTanCd.Text = .TAN_CD.Trim()
                        txtTanCd.Modified = False
                        lblTanRm.Text = .TAN_RM.Trim()
                        lblJigyouRm.Text = .JIGYOU_RM
                        lblBukaCd.Text = .BUKA_CD.Trim()
                        lblJigyouCd.Text = .JIGYOU_CD.Trim()
                    End With
                    ' The contact text comes from m_UriNew, while the drop-down list is still
                    ' built from the current customer's GOTANTOU entries.
                    cboGotantou.Text = .GOTANTOU
                    cboGotantou.Items.Clear()
                    If m_Toksk.GOTANTOU1.Trim() <> "" Then
                        cboGotantou.Items.Add(m_Toksk.GOTANTOU1)
                    End If
                    If m_Toksk.GOTANTOU2.Trim() <> "" Then
                        cboGotantou.Items.Add(m_Toksk.GOTANTOU2)
                    End If
                    If m_Toksk.GOTANTOU3.Trim() <> "" Then
                        cboGotantou.Items.Add(m_Toksk.GOTANTOU3)
                    End If
                    If m_Toksk.GOTANTOU4.Trim() <> "" Then
                        cboGotantou.Items.Add(m_Toksk.GOTANTOU4)
                    End If
                    If m_Toksk.GOTANTOU5.Trim() <> "" Then
                        cboGotantou.Items.Add(m_Toksk.GOTANTOU5)
                    End If
                    txtNounyuCd.Text = ""
                    txtNounyuCd.Modified = False
                    txtNounyuNm1.Text = ""
                    txtNounyuNm2.Text = ""
                    txtPostNo.Text = ""
                    txtAdr1.Text = ""
                    txtAdr2.Text = ""
                    txtTelNo.Text = ""
                    txtNounyuCd.Text = .NOUNYU_CD
                    txtNounyuCd.Modified = False
                    txtNounyuNm1.Text = .NOUNYU_NM1
                    txtNounyuNm2.Text = .NOUNYU_NM2
                    txtPostNo.Text = .POST_NO
                    txtAdr1.Text = .ADR1
                    txtAdr2.Text = .ADR2
                    txtTelNo.Text = .TELNO
                    ' The area code comes from m_UriNew and is looked up again to refresh
                    ' lblTikuNm; a negative lookup result aborts the method.
                    txtTikuCd.Text = .TIKU_CD
                    nRet = FK02.FK02_Search_Tiku(txtTikuCd.Text, False)
                    If nRet < 0 Then
                        Exit Sub
                    End If
                    m_Tiku = FK02.gusrFK02_Tiku
                    lblTikuNm.Text = Trim(m_Tiku.BNR_NM)
                    txtTikuCd.Modified = False
                    txtTokskTno.Text = .TOKSK_TNO
                    txtKenmei.Text = .KENMEI
                    txtTekiCd.Text = .TEKI_CD
                    txtTekiCd.Modified = False
                    txtTekiNm1.Text = .TEKI_NM1
                    txtTekiNm2.Text = .TEKI_NM2
                    m_Target.MEMO = .MEMO
                    If m_Target.MEMO.Trim() = "" Then
                        btnMemo.Text = "メモ 無"
                        btnMemo.BackColor = CtlDef.btnColorMemoOff
                    Else
                        btnMemo.Text = "メモ 有"
                        btnMemo.BackColor = CtlDef.btnColorMemoOn
                    End If
                    lblMemo.Text = m_Target.MEMO.Trim().Replace(vbCr, " ").Replace(vbLf, " ")
                    txtTorihikiHou.Text = .TORIHIKI_HOU
                    objCombo = cboSiharai
                    FK04.FK04_GetComboSelectIndex(objCombo, .SIHARAI_CD, True, -1, 0)
                    objCombo = cboMokuteki
                    FK04.FK04_GetComboSelectIndex(objCombo, .MOKUTEKI_CD, True, -1, 0)
                End With
            End If
            ' The initial slip-kind index depends on GENKAKE_FL: Cash uses "520", Mae uses "530"
            ' and any other value uses "510".
            ChangeVisible_cboDenkuList(m_Target.GENKAKE_FL)
            Select Case m_Target.GENKAKE_FL
                Case FKDef.genmGenKakeFl.Cash
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuUri, "520")
                Case FKDef.genmGenKakeFl.Mae
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuUri, "530")
                Case Else
                    m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuUri, "510")
            End Select
            ' The grid column for field 1 is shown only when the slip has a nonzero JDATA_NO.
            With m_SpdInfo.Fld(1)
                spd1_Main.Columns(.Retu).Visible = (m_Target.JDATA_NO <> 0)
            End With
            ' The grid is filled from m_UriNew.Bd. A nonzero result aborts before the tax display
            ' and the mode change, so the form keeps its previous mode.
            nRet = SetSpdFromList(m_UriNew.Bd, sErrMsg)
            If nRet <> 0 Then
                Exit Sub
            End If
            ' The tax total is reset to 0 before RefreshTotal recomputes it.
            With txtZeiSum
                .Value = 0D
                .Modified = False
            End With
            ' DenSoto and DenMeisaiSoto show the external-tax label "外税計", and DenUti shows the
            ' internal-tax label "内税計". Any other setting hides both controls. The box is always
            ' read-only, and its side button is enabled only in the shown cases.
            Select Case m_Target.TAX_PROC_FL
                Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto
                    With lblZeiSum_Title
                        .Text = "外税計"
                        .Visible = True
                    End With
                    With txtZeiSum
                        .ReadOnly = True
                        .SideButtons(0).Enabled = True
                        .Visible = True
                    End With
                Case FKDef.genmTaxProcFl.DenUti
                    With lblZeiSum_Title
                        .Text = "内税計"
                        .Visible = True
                    End With
                    With txtZeiSum
                        .ReadOnly = True
                        .SideButtons(0).Enabled = True
                        .Visible = True
                    End With
                Case Else
                    With lblZeiSum_Title
                        .Text = ""
                        .Visible = False
                    End With
                    With txtZeiSum
                        .ReadOnly = True
                        .Visible = False
                    End With
            End Select
            ' Grid input for the shipment-inspection flag is set up only for slips with a nonzero
            ' JDATA_NO.
            If m_Target.JDATA_NO <> 0 Then
                SpdInput_On_SyukkaKenpinFl()
            End If
            ' Totals are recomputed after the grid and tax display are in place and before the
            ' switch to Add_2.
            RefreshTotal(-1)
            SubChangeMode(MyMode.Add_2)
        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString() & vbCrLf & sf.GetMethod().Name
        Finally
            ' The form is re-enabled before focusing, because a control on a disabled form cannot
            ' take focus.
            Me.Enabled = True
            Try
                If ctlFocus IsNot Nothing AndAlso ctlFocus.Enabled Then
                    ctlFocus.Focus()
                Else
                    ' The fallback search starts in pnlHd, the header area used in Add_2, rather
                    ' than in pnlKey.
                    Com09.SetFocusToNextControl(Me, pnlHd, True, True, True)
                End If
                ctlFocus = Nothing
            Catch ex As Exception
            End Try
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
