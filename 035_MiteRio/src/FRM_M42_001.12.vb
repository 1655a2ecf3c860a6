Option Explicit On
Option Strict On

Imports FarPoint.Win.Spread
Imports FarPoint.Win
Imports FarPoint.Win.Spread.Model

Imports GrapeCity.Win.Editors


Partial Public Class FRM_M42_001
    Inherits FRM_COM01_001

#Region "イベント処理"

    Private Sub txtKaisyuCd1_KeyDown(sender As Object, e As KeyEventArgs) Handles _
        txtKaisyuCdTudo.KeyDown,
        txtKaisyuCd1.KeyDown

        Dim bSansyo As Boolean = False

        If e.KeyCode = Keys.Enter Then

            Select Case True

                Case (CType(sender, Control).Text = "") And (sender Is txtKaisyuCdTudo)
                    bSansyo = True

                Case (sender Is txtKaisyuCd1) AndAlso ((CType(sender, Control).Text = "") And (cboSimeYmd1.ReadOnly = False))
                    bSansyo = True

            End Select

            If bSansyo = True Then
                DirectCast(sender, Ctl_GcCdBox).ShowSansyo(New KeyEventArgs(Keys.F4))
            Else
                SelectNextControl(CType(sender, Control), True, True, True, True)
            End If

        End If

    End Sub

    Private Sub txtCd_KeyDown(sender As Object, e As KeyEventArgs)

        If (e.KeyCode = Keys.Enter) Then
            If txtCd.Text <> "" Then
                Me.SelectNextControl(txtCd, True, True, True, True)
            Else
                txtCd.ShowSansyo(New KeyEventArgs(Keys.F4))
            End If
        End If

    End Sub

    Private Sub txtCd_Validated(sender As Object, e As EventArgs)

        Dim sMsg As String = ""

        Try
            If (txtCd.Text = "") Then
                Exit Try
            End If

            ' When the code is already read-only, the record is already shown, so skip the reload
            ' and move focus to the name.
            If (txtCd.ReadOnly = True) Then
                '検索ボタンから当画面を開いてコードが既に表示されて検索総ボタンから当ロジックが来る場合
                Me.ActiveControl = txtNm1
                Exit Try
            End If

            ' The form stays disabled while the lookup runs; Finally always re-enables it and
            ' resets the cursor, even on Exit Try or an exception.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            If txtCd.ReadOnly = True Then Exit Try

            Dim ret As Integer = 0
            ret = MDL_M42_Main.m_clsSirsk.CheckCd_Lower(txtCd.Text, sMsg)

            If (ret < 0) Then
                ' -100 means the same code already exists with different letter case, so the code
                ' is cleared and new registration is refused. Any other negative result just
                ' exits, and whatever the check put in sMsg is shown in Finally.
                If (ret = -100) Then    '大文字含むkmで新規登録させないため
                    MessageBox.Show("大文字・小文字違いの同じコードが登録済みのため、このコードは登録できません", "仕入先登録",
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtCd.Text = ""
                    Me.ActiveControl = txtCd
                End If
                Exit Try
            End If

            ret = MDL_M42_Main.m_clsSirsk.GetOneSirsk(txtCd.Text, sMsg, MstDef.defFindSiyoKbn.All)

            If (ret < 0) Then
                Exit Try
            ElseIf (ret = 15) Then
                If (MDL_M42_Main.m_kengenAdd = False) Then
                    MessageBox.Show("追加権限がないので新しい仕入先は登録できません", "仕入先登録",
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Try
                End If

                '2.新規
                lblMode.Visible = True
                ' Lock the code once the mode is decided so it cannot change under an open record.
                txtCd.ReadOnly = True

                pnlKobetuBody.Enabled = True
                Me.Enabled = True
                Me.Cursor = Cursors.Default

                pnlKobetuBody.Visible = True
                Me.ActiveControl = txtNm1

                ' A new supplier's payee code starts as its own supplier code.
                txtSihskCd.Text = txtCd.Text

                SubChangeMode(MyMode.KobetuAdd)
            Else
                '3.修正
                If (MDL_M42_Main.m_kengenHyj = False) Then
                    MessageBox.Show("権限が無いので表示できません", "仕入先登録",
                        MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtCd.Text = ""
                    Me.ActiveControl = txtCd
                    ' Exit Sub inside Try still runs Finally, so the form is re-enabled here too.
                    Exit Sub
                End If

                ' Without edit permission the record is still displayed; the message only warns
                ' that it cannot be saved.
                If (MDL_M42_Main.m_kengenEdt = False) Then
                    MessageBox.Show("修正権限がないので修正後の登録はできません", "仕入先登録",
                        MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

                pnlKobetuBody.Visible = True
                lblMode.Text = "修正"
                lblMode.BackColor = gcolorModeEdt
                lblMode.Visible = True

                'データ設定
                Dim d As CLS_M42_Sirsk.gtypSirsk = MDL_M42_Main.m_clsSirsk.myData

                txtCd.ReadOnly = True
                txtNm1.Text = Trim(d.NM1)
                txtNm2.Text = Trim(d.NM2)
                txtKeisyoNm.Text = Trim(d.KEISYO_NM)
                cboKeisyoNm.Text = Trim(d.KEISYO_NM)
                txtRm.Text = Trim(d.RM)
                txtKm.Text = Trim(d.KM)
                txtPostNo.Text = Trim(d.POST_NO)
                txtAdr1.Text = Trim(d.ADR1)
                txtAdr2.Text = Trim(d.ADR2)
                txtTelno.Text = Trim(d.TELNO)
                txtFaxno.Text = Trim(d.FAXNO)
                txtMail.Text = Trim(d.MAIL)
                txtUrl.Text = Trim(d.URL)
                txtBikou.Text = Trim(d.BIKOU)
                txtBikou2.Text = Trim(d.BIKOU2)
                txtBikou3.Text = Trim(d.BIKOU3)

                FK04_GetComboSelectIndex(CObj(cboSiyoKbn), CStr(d.SIYO_KBN), True, 0, 0)

                txtSirskKbn1.Text = Trim(d.SIRSK_KBN1)
                txtSirskKbn2.Text = Trim(d.SIRSK_KBN2)
                txtSirskKbn3.Text = Trim(d.SIRSK_KBN3)
                txtSirskKbn4.Text = Trim(d.SIRSK_KBN4)
                txtSirskKbn5.Text = Trim(d.SIRSK_KBN5)

                FK04_GetComboSelectIndex(CObj(cboJigyou), d.JIGYOU_CD, True, 0, 0)

                txtSirskBnrCd.Text = Trim(d.SIRSK_BNR_CD)
                lblSirskBnrNm.Text = Trim(d.SIRSK_BNR_NM)
                txtEigTntCd.Text = Trim(d.EIG_TNT_CD)
                lblTanRm.Text = Trim(d.EIG_TNT_RM)

                ' The stored value is used directly as the index, so m_listSirskSyubetu must keep
                ' value 0 at index 0 and value 1 at index 1.
                cboSirskSyubetu.SelectedIndex = d.SIRSK_SYUBETU

                txtTikuCd.Text = Trim(d.TIKU_CD)
                lblTikuRm.Text = Trim(d.TIKU_NM)

                If d.OYA_FL = FKDef.genmOyaFl.Oya Then
                    chkOyaFl.Checked = True
                Else
                    chkOyaFl.Checked = False
                End If

                txtSihskCd.Text = Trim(d.SIHSK_CD)
                lblSihskRm.Text = Trim(d.SIHSK_RM)

                ' Only 0 selects radSimeTuki; any other value selects radSimeTudo.
                If d.SIME_TYPE = 0 Then
                    radSimeTuki.Checked = True
                Else
                    radSimeTudo.Checked = True
                End If

                txtKaisyuCdTudo.Text = d.KAISYU_CD_TUDO
                txtKaisyuCdTudo.m_Rm = d.KAISYU_NM_TUDO
                FK04_GetComboSelectIndex(CObj(cboSimeYmd1), CStr(d.SIME_YMD1), True, 0, 1)
                txtKaisyuCd1.Text = d.KAISYU_CD1
                txtKaisyuCd1.m_Rm = d.KAISYU_NM1

                lblShaSim.Text = CreateSeiqSimString(d.SHA_SIM_YMD, d.SHA_FL)

                FK04_GetComboSelectIndex(CObj(cboTaxProcFl), CStr(d.TAX_PROC_FL), True, 0, 0)

                FK04_GetComboSelectIndex(CObj(cboGenkakeFl), CStr(d.GENKAKE_FL), True, 0, 0)

                FK04_GetComboSelectIndex(CObj(cboTaxHsuFl), CStr(d.TAX_HSU_FL), True, 0, 0)

                FK04_GetComboSelectIndex(CObj(cboKngHsuFl), CStr(d.KNG_HSU_FL), True, 0, 0)

                FK04_GetComboSelectIndex(CObj(cboTkaSyurui), CStr(d.TKA_SYURUI), True, 0, 0)

                txtTkaKakeRate.Value = d.TKA_KAKE_RATE

                FK04_GetComboSelectIndex(CObj(cboTkaSyuruiRent), CStr(d.TKA_SYURUI_RENT), True, 0, 0)

                txtTkaKakeRateRent.Value = d.TKA_KAKE_RATE_RENT

                FK04_GetComboSelectIndex(CObj(cboChuPrnFl), CStr(d.CHU_PRN_FL), True, 0, 0)

                FK04_GetComboSelectIndex(CObj(cboTesuuryoFl), CStr(d.TESUURYO_FL), True, 0, 0)

                txtTegataSite.Value = d.TEGATA_SITE

                txtKozaCd.Text = Trim(d.KOZA_CD)
                lblKozaNm.Text = Trim(d.KOZA_NM)
                txtSousaiTokskCd.Text = Trim(d.SOUSAI_TOKSK_CD)
                lblSousaiTokskRm.Text = Trim(d.SOUSAI_TOKSK_RM)

                txtYayoiHjo.Text = d.YAYOI_HJO
                txtDaijinHjo.Text = Trim(d.DAIJIN_HJO)
                txtBugyoTorisk.Text = Trim(d.BUGYO_TORISK)

                If (d.FB_FL) = FKDef.genmFbFl.Suru Then
                    chkFbFl.Checked = True
                Else
                    chkFbFl.Checked = False
                End If
                txtFbBankCd.Text = Trim(d.FB_BANK_CD)
                txtFbBankNm.Text = Trim(d.FB_BANK_NM)
                txtFbBankkn.Text = Trim(d.FB_BANK_KN)
                txtFbSitenCd.Text = Trim(d.FB_SITEN_CD)
                txtFbSitenNm.Text = Trim(d.FB_SITEN_NM)
                txtFbSitenKn.Text = Trim(d.FB_SITEN_KN)
                txtFbKozaNo.Text = Trim(d.FB_KOZA_NO)
                FK04_GetComboSelectIndex(CObj(cboFbKozaSyu), CStr(d.FB_KOZA_SYU), True, 0, 0)
                txtFbKozaKn.Text = Trim(d.FB_KOZA_KN)

                FK04_GetComboSelectIndex(CObj(cboFbTakoFl), CStr(d.FB_TAKO_FL), True, 0, 0)
                FK04_GetComboSelectIndex(CObj(cboFbTesuryoFl), CStr(d.FB_TESURYO_FL), True, 0, 0)
                txtFbTesuryo.Value = d.FB_TESURYO
                FK04_GetComboSelectIndex(CObj(cboFbFuriHouFl), CStr(d.FB_FURI_HOU_FL), True, 0, 0)

                lblMntYmd.Text = d.MNT_YMD
                lblInpman.Text = d.INPMAN
                lblCnter.Text = CStr(d.CNTER) & "回"

                d = Nothing

                FK01_WriteOpeLog("個別表示", "仕入先コード: " & txtCd.Text)

                'Changeイベントを発生させないための処理
                InitKobetuModified()

                ' InitKobetuModified runs before this so the values just loaded do not count as
                ' user edits and SubChangeMode starts from an unchanged record.
                Me.Enabled = True
                Me.Cursor = Cursors.Default

                pnlKobetuBody.Visible = True
                Me.ActiveControl = txtNm1
                SubChangeMode(MyMode.KobetuEdit)

            End If

        Catch ex As Exception
            ' Frame 0 is this handler, so the message names the class and method where the error
            ' was caught.
            Dim st As New StackTrace()
            '現在の関数のスタックフレームを取得する 
            Dim sf As StackFrame = st.GetFrame(0)
            '現在のスタックフレームから情報を取得する 
            sMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            If sMsg <> "" Then
                MessageBox.Show(sMsg, "仕入先登録",
                       MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            Me.Enabled = True
            Me.Cursor = Cursors.Default

        End Try

    End Sub

    Private Sub txtKobetuNm1_Validated(sender As Object, e As EventArgs)
        ' The short name follows the full name only while it is empty. The Yayoi sub-code follows
        ' the name only in add mode, so editing an existing name leaves its stored code alone.
        If Trim(txtRm.Text) = "" Then txtRm.Text = txtNm1.Text
        If (m_mode = MyMode.KobetuAdd) Then txtYayoiHjo.Text = txtNm1.Text
    End Sub

    Private Sub txtCd_SansyoSelected(ByRef sender As Object, Cd As String)
        '参照関数で選ばれたのを受け取る
        Me.SelectNextControl(CType(sender, Control), True, True, True, True)
    End Sub

    Private Sub radSearchCd_CheckedChanged(sender As Object, e As EventArgs) _
        Handles radSearchCd.CheckedChanged

        If radSearchCd.Checked = True Then

            ' Switching the search type clears the condition and copies the IME mode and format of
            ' the matching field, so entry rules match what is searched.
            txtJoken.Text = ""
            txtJoken.ImeMode = txtCd.ImeMode
            txtJoken.Format = txtCd.Format

        End If

    End Sub

    Private Sub radSearchNm_CheckedChanged(sender As Object, e As EventArgs) _
        Handles radSearchNm.CheckedChanged

        If radSearchNm.Checked = True Then

            txtJoken.Text = ""
            txtJoken.ImeMode = txtNm1.ImeMode
            txtJoken.Format = txtNm1.Format

        End If

    End Sub

    Private Sub radSearchKm_CheckedChanged(sender As Object, e As EventArgs) _
        Handles radSearchKm.CheckedChanged

        If radSearchKm.Checked = True Then

            txtJoken.Text = ""
            txtJoken.ImeMode = txtKm.ImeMode
            txtJoken.Format = txtKm.Format

        End If

    End Sub

    Private Sub btnUrl_Click(sender As Object, e As EventArgs) _
        Handles btnUrl.Click

        Try
            If Trim(txtUrl.Text) <> "" Then
                ' Process.Start opens the address in the default handler; any error is ignored, so
                ' an invalid address does nothing.
                System.Diagnostics.Process.Start(txtUrl.Text)
            End If

        Catch ex As Exception
        End Try

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) _
        Handles btnMail.Click

        Try
            If Trim(txtMail.Text) <> "" Then
                System.Diagnostics.Process.Start("mailto:" & txtMail.Text)
            End If

        Catch ex As Exception
        End Try

    End Sub

    Private Sub btnYoteiKakunin_Click(sender As Object, e As EventArgs) _
        Handles btnYoteiKakunin.Click

        ' A payee code is required before the schedule dialog can open.
        If txtSihskCd.Text = "" Then
            MessageBox.Show("支払先コードを指定してください", "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim frm As New FRM_FK17(False, txtSihskCd.Text, True)
        frm.ShowDialog(Me)
        ' ShowDialog does not dispose the form on close, so it is disposed here.
        frm.Dispose()

    End Sub

    Private Sub txtCd_ModifiedChanged(sender As Object, e As EventArgs) _
        Handles txtBikou.ModifiedChanged,
            txtSirskBnrCd.ModifiedChanged,
            txtSirskKbn5.ModifiedChanged,
            txtSirskKbn4.ModifiedChanged,
            txtSirskKbn3.ModifiedChanged,
            txtSirskKbn2.ModifiedChanged,
            txtSirskKbn1.ModifiedChanged,
            txtSihskCd.ModifiedChanged,
            txtTegataSite.ModifiedChanged,
            txtYayoiHjo.ModifiedChanged,
            cboTesuuryoFl.ModifiedChanged,
            cboSimeYmd1.ModifiedChanged,
            cboTaxProcFl.ModifiedChanged,
            cboGenkakeFl.ModifiedChanged,
            cboTaxHsuFl.ModifiedChanged,
            cboTkaSyurui.ModifiedChanged,
            txtTkaKakeRate.ModifiedChanged,
            cboChuPrnFl.ModifiedChanged,
            cboKngHsuFl.ModifiedChanged,
            cboJigyou.ModifiedChanged,
            txtKozaCd.ModifiedChanged,
            cboKeisyoNm.ModifiedChanged,
            txtBugyoTorisk.ModifiedChanged,
            txtKaisyuCd1.ModifiedChanged,
            txtSousaiTokskCd.ModifiedChanged,
            txtKaisyuCdTudo.ModifiedChanged,
            cboTkaSyuruiRent.ModifiedChanged,
            txtTkaKakeRateRent.ModifiedChanged,
            cboSiyoKbn.ModifiedChanged,
            txtDaijinHjo.ModifiedChanged,
            txtFbKozaNo.ModifiedChanged,
            cboFbTakoFl.ModifiedChanged,
            cboFbFuriHouFl.ModifiedChanged,
            txtFbTesuryo.ModifiedChanged,
            cboFbTesuryoFl.ModifiedChanged,
            txtFbKozaKn.ModifiedChanged,
            cboFbKozaSyu.ModifiedChanged,
            txtFbSitenKn.ModifiedChanged,
            txtFbSitenNm.ModifiedChanged,
            txtFbSitenCd.ModifiedChanged,
            txtFbBankkn.ModifiedChanged,
            txtFbBankNm.ModifiedChanged,
            txtFbBankCd.ModifiedChanged,
            txtBikou3.ModifiedChanged,
            txtBikou2.ModifiedChanged

        ' A change only marks the record as changed in edit mode ("修正"); in add mode nothing
        ' happens.
        Select Case True
            Case TypeOf sender Is GrapeCity.Win.Editors.GcTextBox
                If DirectCast(sender, GrapeCity.Win.Editors.GcTextBox).Modified = True Then
                    If (lblMode.Text = "修正") Then
                        SubChangeMode(MyMode.KobetuEditChanged)
                    End If
                End If
            Case TypeOf sender Is GrapeCity.Win.Editors.GcNumber
                If CType(sender, GrapeCity.Win.Editors.GcNumber).Modified = True Then
                    If (lblMode.Text = "修正") Then
                        SubChangeMode(MyMode.KobetuEditChanged)
                    End If
                End If
            Case TypeOf sender Is GrapeCity.Win.Editors.GcDateTime
                If DirectCast(sender, GrapeCity.Win.Editors.GcDateTime).Modified = True Then
                    If (lblMode.Text = "修正") Then
                        SubChangeMode(MyMode.KobetuEditChanged)
                    End If
                End If
            Case TypeOf sender Is GrapeCity.Win.Editors.GcComboBox
                If DirectCast(sender, GrapeCity.Win.Editors.GcComboBox).Modified = True Then
                    If (lblMode.Text = "修正") Then
                        SubChangeMode(MyMode.KobetuEditChanged)
                    End If
                End If
            ' CheckBox has no Modified flag here, so any check change in edit mode counts as an
            ' edit.
            Case TypeOf sender Is CheckBox
                If (lblMode.Text = "修正") Then
                    SubChangeMode(MyMode.KobetuEditChanged)
                End If
        End Select
    End Sub

    Private Sub radSiyoOn_CheckedChanged(sender As Object, e As EventArgs)

        If lblMode.Text = "修正" Then
            SubChangeMode(MyMode.KobetuEditChanged)
        End If
    End Sub

    Private Sub bgWorkerKousin_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork
        Try
            ' The result is preset to -255 so an exception in KousinSirsk leaves -255, which the
            ' completion handler treats as failure.
            e.Result = CType(-255, Integer)

            Dim iRetCD As Integer = CType(-255, Integer)

            iRetCD = KousinSirsk()

            e.Result = iRetCD

            ' BackgroundWorkerThread内でUserInterfaceの変更は行わない
        Catch ex As Exception
        End Try
    End Sub

    Private Sub bgWorkerKousin_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged

    End Sub

    Private Sub bgWorkerKousin_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted

        Dim sMsg As String = ""

        Try

            Select Case CInt(e.Result)
                ' -255 comes from an exception or failure in the worker and is passed to
                ' FK01_FncToTopGamenEx.
                Case -255
                    FK01_FncToTopGamenEx(Me.Handle, sMsg)
                Case Else
                    ' After saving, return to the list if that was the current view; otherwise
                    ' open an empty individual panel for a new entry.
                    If m_curTaisyo = MyMode.List Then
                        '一覧画面にする
                        ShowItiranPanel()
                    Else
                        '更新時にクリアを押された場合、保持データは任せて新規で表示
                        ShowKobetuPanel("")
                    End If
            End Select

        Catch ex As Exception
            Dim st As New StackTrace()
            '現在の関数のスタックフレームを取得する 
            Dim sf As StackFrame = st.GetFrame(0)
            '現在のスタックフレームから情報を取得する 
            sMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally

            ' Runs on success and failure alike, so the form is re-enabled and the progress
            ' animation ends even when an error message follows.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            Ani_ProgressRev1.EndDsp()

            If sMsg <> "" Then
                MessageBox.Show(sMsg, "仕入先登録",
                       MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try


    End Sub

    ''' <summary>
    ''' 選択リスト画面にデータ設定
    ''' </summary>
    Private Sub MakeSentakuList()
        Dim l As List(Of MstDef.gtypValList)
        Dim d As MstDef.gtypValList

        ' The lists up to m_listTesuuryoFl are appended to without clearing, so they must be empty
        ' on entry or their items will repeat.
        l = MDL_M42_Main.m_listSirskSyubetu
        ' d is reused for every item; each Add stores the values it has at that moment, so later
        ' assignments do not change earlier items.
        d.value = CStr(0) : d.nm = "通常仕入先" : l.Add(d)
        d.value = CStr(1) : d.nm = "自社" : l.Add(d)

        l = MDL_M42_Main.m_listTaxProcFl
        d.value = CStr(0) : d.nm = "支払時外税" : l.Add(d)
        d.value = CStr(1) : d.nm = "伝票毎外税" : l.Add(d)
        d.value = CStr(2) : d.nm = "伝票毎内税" : l.Add(d)
        ' Values are not contiguous (0, 1, 2, 9), so these combos must be matched by value, not by
        ' index.
        d.value = CStr(9) : d.nm = "税計算なし" : l.Add(d)

        l = MDL_M42_Main.m_listGenkakeFl
        d.value = CStr(1) : d.nm = "掛仕入" : l.Add(d)
        d.value = CStr(2) : d.nm = "現金仕入" : l.Add(d)

        l = MDL_M42_Main.m_listTaxHsuFl
        d.value = CStr(0) : d.nm = "切り捨て" : l.Add(d)
        d.value = CStr(1) : d.nm = "切り上げ" : l.Add(d)
        d.value = CStr(2) : d.nm = "四捨五入" : l.Add(d)

        l = MDL_M42_Main.m_listKngHsuFL
        d.value = CStr(0) : d.nm = "切り捨て" : l.Add(d)
        d.value = CStr(1) : d.nm = "切り上げ" : l.Add(d)
        d.value = CStr(2) : d.nm = "四捨五入" : l.Add(d)

        l = MDL_M42_Main.m_listTkaSyurui
        d.value = CStr(0) : d.nm = "標準売上単価" : l.Add(d)
        d.value = CStr(1) : d.nm = "標準仕入単価" : l.Add(d)

        l = MDL_M42_Main.m_listTkaSyuruiRent
        d.value = CStr(0) : d.nm = "標準売上単価" : l.Add(d)
        d.value = CStr(1) : d.nm = "標準仕入単価" : l.Add(d)

        l = MDL_M42_Main.m_listChuPrnFl
        d.value = CStr(0) : d.nm = "不要" : l.Add(d)
        d.value = CStr(1) : d.nm = "標準" : l.Add(d)

        ' Items are added in display order, not value order: 1 is shown before 0.
        l = MDL_M42_Main.m_listTesuuryoFl
        d.value = CStr(1) : d.nm = "先方" : l.Add(d)
        d.value = CStr(0) : d.nm = "当方" : l.Add(d)

        ' Display order is 1, 2, 0, so the first entry is value 1, not 0.
        l = MDL_M42_Main.m_listSiyoKbn
        l.Clear()
        d.value = CStr(1) : d.nm = "使用する" : l.Add(d)
        d.value = CStr(2) : d.nm = "仕入停止" : l.Add(d)
        d.value = CStr(0) : d.nm = "使用しない" : l.Add(d)

        l = MDL_M42_Main.m_listSihSiyoKbn
        l.Clear()
        d.value = CStr(1) : d.nm = "使用する" : l.Add(d)
        d.value = CStr(0) : d.nm = "使用しない" : l.Add(d)

        l = MDL_M42_Main.m_listFbFl
        l.Clear()
        d.value = CStr(0) : d.nm = "作成しない" : l.Add(d)
        d.value = CStr(1) : d.nm = "作成する" : l.Add(d)

        l = MDL_M42_Main.m_listFbKozaSyu
        l.Clear()
        d.value = CStr(1) : d.nm = "普通" : l.Add(d)
        d.value = CStr(2) : d.nm = "当座" : l.Add(d)

        l = MDL_M42_Main.m_listFbTakoFl
        l.Clear()
        d.value = CStr(0) : d.nm = "同行同店" : l.Add(d)
        d.value = CStr(1) : d.nm = "同行他店" : l.Add(d)
        d.value = CStr(2) : d.nm = "他行" : l.Add(d)

        l = MDL_M42_Main.m_listFbTesuryoFl
        l.Clear()
        d.value = CStr(0) : d.nm = "自動" : l.Add(d)
        d.value = CStr(1) : d.nm = "固定" : l.Add(d)

        l = MDL_M42_Main.m_listFbFuriHouFl
        l.Clear()
        d.value = CStr(0) : d.nm = "電信" : l.Add(d)
        d.value = CStr(1) : d.nm = "文書" : l.Add(d)

    End Sub

#End Region

End Class

#Region "クラス定義"
#End Region
