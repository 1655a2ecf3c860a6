Option Explicit On
Imports GrapeCity.Win.Editors
Imports MasterDefinitions

Partial Public Class CustomerMasterForm
    Inherits BaseForm


    '---------------------------------------------------------------------------
    '   機      能：コントロールの初期化
    '---------------------------------------------------------------------------
    Private Sub InitContainer(ByRef PI_Container As Windows.Forms.Control)
        Dim strErrMsg As String = ""

        Try
            For Each ctl As Windows.Forms.Control In PI_Container.Controls
                ' Select Case True runs only the first matching branch, so each control is reset
                ' by one branch at most.
                Select Case True
                    Case TypeOf ctl Is GcTextBox
                        CType(ctl, GcTextBox).Text = ""
                        CType(ctl, GcTextBox).ReadOnly = False
                        CType(ctl, GcTextBox).TabStop = True

                    Case TypeOf ctl Is GcNumber
                        CType(ctl, GcNumber).Value = 0
                        CType(ctl, GcNumber).ReadOnly = False
                        CType(ctl, GcNumber).TabStop = True

                    Case TypeOf ctl Is GcDateTime
                        CType(ctl, GcDateTime).Text = ""
                        CType(ctl, GcDateTime).ReadOnly = False
                        CType(ctl, GcDateTime).TabStop = True

                    Case TypeOf ctl Is GcComboBox
                        If CType(ctl, GcComboBox).Items.Count > 0 Then
                            ' A combo resets to its first item, or to no selection when it has no
                            ' items.
                            CType(ctl, GcComboBox).SelectedIndex = 0
                        Else
                            CType(ctl, GcComboBox).SelectedIndex = -1
                        End If
                        CType(ctl, GcComboBox).ReadOnly = False
                        CType(ctl, GcComboBox).TabStop = True

                    ' Only Panel and GroupBox are searched recursively. Controls inside other
                    ' containers, and control types not listed, are left as they are.
                    Case TypeOf ctl Is Panel, TypeOf ctl Is GroupBox
                        InitContainer(ctl)
                End Select
            Next
        Catch ex As Exception
            ' The StackTrace is built inside the Catch, so frame 0 names this method, not the
            ' method that threw.
            Dim trace As New StackTrace()
            Dim frame As StackFrame = trace.GetFrame(0)
            strErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine &
            frame.GetMethod.ReflectedType.ToString & ControlChars.NewLine &
            frame.GetMethod.Name
        Finally
            ' A message is shown only when the Catch has filled strErrMsg.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    '---------------------------------------------------------------------------
    '   機      能：エンターが押された時点で他のコントロールにフォーカスしないように
    '---------------------------------------------------------------------------
    Private Sub txtEigTntCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEigTntCd.KeyDown, txtSeqskCd.KeyDown
        ' An empty code on Enter opens the lookup as if F4 were pressed, instead of leaving the
        ' field blank. The cast requires both handled controls to be Ctl_GcCdBox.
        If e.KeyCode = Keys.Enter Then
            If CType(sender, Control).Text <> "" Then
                SelectNextControl(CType(sender, Control), True, True, True, True)
            Else
                '参照表示
                CType(sender, Ctl_GcCdBox).ShowSansyo(New KeyEventArgs(Keys.F4))
            End If
        End If
    End Sub

    '---------------------------------------------------------------------------
    '   機      能：Enter,F4が押された場合参照表示
    '---------------------------------------------------------------------------
    Private Sub txtKaisyuCd1_KeyDown(sender As Object, e As KeyEventArgs) Handles txtKaisyuCd1.KeyDown, txtHonketKaisyuCd.KeyDown, txtChuketKaisyuCd.KeyDown, txtKaisyuCdTudo.KeyDown
        Dim bFlag As Boolean = False

        If e.KeyCode = Keys.Enter Then
            '①末締めの締日（0の場合）＆②締回数の場合（他のコントロールも）
            Select Case True
                ' txtKaisyuCdTudo opens the lookup whenever it is empty. The other three do so
                ' only when their related closing field is in use. Otherwise Enter moves on even
                ' with an empty code.
                Case CType(sender, Control).Text = "" And sender Is txtKaisyuCdTudo
                    bFlag = True
                Case sender Is txtKaisyuCd1
                    ' The lookup is offered only while cboSimeYmd1 is editable.
                    If CType(sender, Control).Text = "" And cboSimeYmd1.ReadOnly = False Then
                        bFlag = True
                    End If
                Case sender Is txtChuketKaisyuCd
                    If CType(sender, Control).Text = "" And cboChuketM.Text <> "" Then
                        bFlag = True
                    End If
                Case sender Is txtHonketKaisyuCd
                    If CType(sender, Control).Text = "" And cboHonketM.Text <> "" Then
                        bFlag = True
                    End If
            End Select

            If bFlag = True Then
                '参照表示
                CType(sender, Ctl_GcCdBox).ShowSansyo(New KeyEventArgs(Keys.F4))
            Else
                SelectNextControl(CType(sender, Control), True, True, True, True)
            End If
        End If

    End Sub

    '---------------------------------------------------------------------------
    '   機      能：得意先コードがエンターで遷移したらコード未入力か確認
    '---------------------------------------------------------------------------
    Private Sub txtCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCd.KeyDown
        If e.KeyCode = Keys.Enter Then
            If txtCd.Text <> "" Then
                SelectNextControl(txtCd, True, True, True, True)
            Else
                '参照表示
                txtCd.ShowSansyo(New KeyEventArgs(Keys.F4))
            End If
        End If
    End Sub

    '---------------------------------------------------------------------------
    '   機      能：個別得意先を参照または新規追加するためのコードを入力
    '---------------------------------------------------------------------------
    Private Sub txtCd_Validated(sender As Object, e As EventArgs) Handles txtCd.Validated
        Dim strErrMsg As String = ""

        Try
            ' An empty code does nothing. Finally still runs because Exit Sub is inside the Try.
            If txtCd.Text = "" Then Exit Sub

            '読み取り専用なら編集できない(マスタ利用されている場合)
            If CType(txtCd, GcTextBox).ReadOnly = True Then
                Me.ActiveControl = txtNm1
                Exit Sub
            End If

            ' Every exit after this point, including the early Exit Subs and exceptions, passes
            ' through Finally, which re-enables the form and restores the cursor.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            If CType(txtCd, GcTextBox).ReadOnly = True Then Exit Sub

            '両方で含まれる。このコードで複数件あるかも知れない（同じコードで大文字と小文字で2件）が
            '重複をチェック
            Dim rtn As Integer = m_clsToksk.CheckCd_Lower(txtCd.Text, strErrMsg)
            If rtn < 0 Then
                If rtn = -100 Then
                    MessageBox.Show("大文字・小文字違いの同じコードが登録済みのため、このコードは登録できません", "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    txtCd.Text = ""
                    Me.ActiveControl = txtCd
                End If
                Exit Sub
            End If


            '存在確認、存在する場合は内容表示
            rtn = m_clsToksk.GetOneToksk(txtCd.Text, strErrMsg, MasterDefinitions.defFindSiyoKbn.All)
            If rtn < 0 Then Exit Sub

            ' A return of 15 is handled as "no such customer" and leads to add mode. Any other
            ' non-negative return loads the record for display.
            If rtn = 15 Then
                '新規追加
                If MDL_M32_Main.m_kengenAdd = False Then
                    MessageBox.Show("追加権限がないので新しい得意先は登録できません", "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    txtCd.Text = ""
                    Me.ActiveControl = txtCd
                Else
                    lblMode.Visible = True
                    CType(txtCd, GcTextBox).ReadOnly = True
                    txtCd.TabStop = False
                    pnlKobetuBody.Enabled = True
                    ' Re-enabled here, before focus moves to txtNm1, instead of waiting for
                    ' Finally.
                    Me.Enabled = True
                    Me.Cursor = Cursors.Default
                    pnlKobetuBody.Visible = True
                    Me.ActiveControl = txtNm1
                    '請求先コードをデフォーユーザーとする
                    txtSeqskCd.Text = txtCd.Text
                    Call SubChangeMode(MyMode.KobetuAdd)
                End If
            Else
                '表示
                If MDL_M32_Main.m_kengenHyj = False Then
                    MessageBox.Show("権限が無いので表示できません", "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtCd.Text = ""
                    Me.ActiveControl = txtCd
                Else
                    ' Missing edit permission only warns. The record is still shown and put into
                    ' edit mode.
                    If MDL_M32_Main.m_kengenEdt = False Then
                        MessageBox.Show("修正権限がないので修正後の登録はできません", "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    End If
                    pnlKobetuBody.Visible = True

                    '修正モード
                    lblMode.Text = "修正"
                    lblMode.BackColor = AppCore.gcolorModeEdt
                    lblMode.Visible = True

                    Dim soToksk As CLS_M32_Toksk.gtypToksk
                    soToksk = m_clsToksk.myData

                    ' The code is locked so the record being edited cannot be swapped for another.
                    CType(txtCd, GcTextBox).ReadOnly = True
                    txtCd.TabStop = False

                    txtNm1.Text = Trim(soToksk.NM1)
                    txtNm2.Text = Trim(soToksk.NM2)
                    txtKeisyoNm.Text = Trim(soToksk.KEISYO_NM)
                    cboKeisyoNm.Text = Trim(soToksk.KEISYO_NM)
                    txtRm.Text = Trim(soToksk.RM)
                    KanaNameBox.Text = Trim(soToksk.KM)
                    txtPostNo.Text = Trim(soToksk.POST_NO)
                    txtAdr1.Text = Trim(soToksk.ADR1)
                    txtAdr2.Text = Trim(soToksk.ADR2)
                    txtTelno.Text = Trim(soToksk.TELNO)
                    FaxNumberBox.Text = Trim(soToksk.FAXNO)
                    txtMail.Text = Trim(soToksk.MAIL)
                    txtUrl.Text = Trim(soToksk.URL)
                    txtBikou.Text = Trim(soToksk.BIKOU)
                    txtBikou2.Text = Trim(soToksk.BIKOU2)
                    txtBikou3.Text = Trim(soToksk.BIKOU3)
                    FK04_GetComboSelectIndex(cboSiyoKbn, soToksk.SIYO_KBN, True, 0, 0)
                    txtTokskKbn1.Text = Trim(soToksk.TOKSK_KBN1)
                    txtTokskKbn2.Text = Trim(soToksk.TOKSK_KBN2)
                    txtTokskKbn3.Text = Trim(soToksk.TOKSK_KBN3)
                    txtTokskKbn4.Text = Trim(soToksk.TOKSK_KBN4)
                    txtTokskKbn5.Text = Trim(soToksk.TOKSK_KBN5)
                    FK04_GetComboSelectIndex(cboJigyou, soToksk.JIGYOU_CD, True, 0, 0)
                    txtTokskBnrCd.Text = Trim(soToksk.TOKSK_BNR_CD)
                    lblTokskBnrNm.Text = Trim(soToksk.TOKSK_BNR_NM)
                    txtEigTntCd.Text = Trim(soToksk.EIG_TNT_CD)
                    lblTanRm.Text = Trim(soToksk.EIG_TNT_RM)
                    '得意先種別
                    cboTokskSyubetu.SelectedIndex = soToksk.TOKSK_SYUBETU
                    '地区コードチェンジイベント発生
                    txtTikuCd.Text = Trim(soToksk.TIKU_CD)
                    ' Set after txtTikuCd so the stored name is the last value written to the
                    ' label.
                    lblTikuRm.Text = Trim(soToksk.TIKU_NM)
                    If soToksk.OYA_FL = AppDefinitions.genmOyaFl.Oya Then
                        chkOyaFl.Checked = True
                    Else
                        chkOyaFl.Checked = False
                    End If
                    txtSeqskCd.Text = Trim(soToksk.SEQSK_CD)
                    lblSeqskRm.Text = Trim(soToksk.SEQSK_RM)
                    cboNyukinGrpKbn.Text = Trim(soToksk.NYUKIN_GRP_KBN)
                    ' Any SIME_TYPE other than TUKI is shown as Tudo.
                    If soToksk.SIME_TYPE = genmSimeType.Tuki Then
                        Me.radSimeTuki.Checked = True
                    Else
                        Me.radSimeTudo.Checked = True
                    End If
                    txtKaisyuCdTudo.Text = soToksk.KAISYU_CD_TUDO
                    txtKaisyuCdTudo.m_Rm = soToksk.KAISYU_NM_TUDO
                    FK04_GetComboSelectIndex(cboSimeYmd1, soToksk.SIME_YMD1, True, cboSimeYmd1.Items.Count - 1, 1)
                    txtKaisyuCd1.Text = soToksk.KAISYU_CD1
                    txtKaisyuCd1.m_Rm = soToksk.KAISYU_NM1
                    ' CHUKET_MD holds month then day in two characters each, for example "0315"
                    ' gives month "03" and day "15". HONKET_MD below is split the same way.
                    FK04_GetComboSelectIndex(cboChuketM, Strings.Left(soToksk.CHUKET_MD, 2), True, 0, 1)
                    FK04_GetComboSelectIndex(cboChuketD, Strings.Right(soToksk.CHUKET_MD, 2), True, 0, 1)
                    txtChuketKaisyuCd.Text = soToksk.CHUKET_KAISYU_CD
                    txtChuketKaisyuCd.m_Rm = soToksk.CHUKET_KAISYU_NM

                    FK04_GetComboSelectIndex(cboHonketM, Strings.Left(soToksk.HONKET_MD, 2), True, 0, 1)
                    FK04_GetComboSelectIndex(cboHonketD, Strings.Right(soToksk.HONKET_MD, 2), True, 0, 1)
                    txtHonketKaisyuCd.Text = soToksk.HONKET_KAISYU_CD
                    txtHonketKaisyuCd.m_Rm = soToksk.HONKET_KAISYU_NM

                    txtYsn_t_day.Text = Trim(soToksk.YSN_T_DAY)
                    txtYsn_t_gak.Value = soToksk.YSN_T_GAK
                    txtYsn_r_day.Text = Trim(soToksk.YSN_R_DAY)
                    txtYsn_r_gak.Value = soToksk.YSN_R_GAK

                    lblSeiqSim.Text = CreateSeiqSimString(soToksk.SEIQ_SIM_YMD, soToksk.SEIQ_FL)
                    lblSeiqKakutei.Text = CreateSeiqKakuteiString(soToksk.SEIQ_KAKUTEI_YMD)

                    FK04_GetComboSelectIndex(cboTaxProcFl, soToksk.TAX_PROC_FL, True, 0, 0)
                    FK04_GetComboSelectIndex(cboGenkakeFl, soToksk.GENKAKE_FL, True, 0, 0)
                    FK04_GetComboSelectIndex(cboTaxHsuFl, soToksk.TAX_HSU_FL, True, 0, 0)
                    FK04_GetComboSelectIndex(cboKngHsuFl, soToksk.KNG_HSU_FL, True, 0, 0)
                    FK04_GetComboSelectIndex(cboTkaSyurui, soToksk.TKA_SYURUI, True, 0, 0)
                    txtTkaKakeRate.Value = soToksk.TKA_KAKE_RATE
                    FK04_GetComboSelectIndex(cboTkaSyuruiRent, soToksk.TKA_SYURUI_RENT, True, 0, 0)    ' M56)-2)RentalPriceRateType 20240325
                    txtTkaKakeRateRent.Value = soToksk.TKA_KAKE_RATE_RENT                  ' M56)-2)RentalPrice掛率 20240325
                    FK04_GetComboSelectIndex(cboNhnPrnFl, soToksk.NHN_PRN_FL, True, 0, 0)
                    FK04_GetComboSelectIndex(cboSekPrnFl, soToksk.SEK_PRN_FL, True, 0, 0)
                    txtUnsouCd.Text = Trim(soToksk.UNSOU_CD)
                    lblUnsouRm.Text = Trim(soToksk.UNSOU_NM)
                    txtSoufuCd.Text = Trim(soToksk.SOUFU_CD)
                    lblSoufuRm.Text = Trim(soToksk.SOUFU_RM)
                    FK04_GetComboSelectIndex(cboTesuuryoFl, soToksk.TESUURYO_FL, True, 0, 0)
                    txtTegataSite.Value = soToksk.TEGATA_SITE
                    txtKozaCd.Text = Trim(soToksk.KOZA_CD)
                    lblKozaNm.Text = Trim(soToksk.KOZA_NM)
                    txtSousaiSirskCd.Text = Trim(soToksk.SOUSAI_SIRSK_CD)   'M56)-2)相殺仕入先コード追加 20240302
                    lblSousaiSirskRm.Text = Trim(soToksk.SOUSAI_SIRSK_RM)   'M56)-2)相殺仕入先コード追加 20240302
                    txtGotantou1.Text = Trim(soToksk.GOTANTOU1)
                    txtGotantou2.Text = Trim(soToksk.GOTANTOU2)
                    txtGotantou3.Text = Trim(soToksk.GOTANTOU3)
                    txtGotantou4.Text = Trim(soToksk.GOTANTOU4)
                    txtGotantou5.Text = Trim(soToksk.GOTANTOU5)

                    txtIraininNm.Text = Trim(soToksk.IRAININ_NM)
                    ' Only the value 1 ticks the box. Any other value leaves it unchecked.
                    chkJidoHikiYouhi.Checked = (soToksk.JIDO_HIKI_YOUHI = 1)
                    ' Any value other than KozaCd selects the Toksk option.
                    If soToksk.JIDO_HIKI_KOZA_FL = genmJidoHikiKozaFl.KozaCd Then
                        radJidoHikiKozaFl_KozaCd.Checked = True
                    Else
                        radJidoHikiKozaFl_Toksk.Checked = True
                    End If
                    txtJidoBankCd.Text = Trim(soToksk.JIDO_BANK_CD)
                    txtJidoBankNm.Text = Trim(soToksk.JIDO_BANK_NM)
                    txtJidoSitenCd.Text = Trim(soToksk.JIDO_SITEN_CD)
                    txtJidoSitenNm.Text = Trim(soToksk.JIDO_SITEN_NM)
                    ' Any account type other than Futu is shown as Toza.
                    If soToksk.JIDO_KOZA_SYU = AppDefinitions.genmKozaSyu.Futu Then
                        radJidoKozaSyu_Futu.Checked = True
                    Else
                        radJidoKozaSyu_Toza.Checked = True
                    End If
                    txtJidoKozaNo.Text = Trim(soToksk.JIDO_KOZA_NO)
                    txtJidoMeigi.Text = Trim(soToksk.JIDO_MEIGI)
                    AccountingCodeBox.Text = soToksk.YAYOI_HJO
                    txtDaijinHjo.Text = Trim(soToksk.DAIJIN_HJO)
                    txtBugyoTorisk.Text = Trim(soToksk.BUGYO_TORISK)

                    lblMntYmd.Text = soToksk.MNT_YMD
                    lblInpman.Text = soToksk.INPMAN
                    lblCnter.Text = soToksk.CNTER & "回"
                    soToksk = Nothing

                    'ログ出力
                    Call FK01_WriteOpeLog("個別表示", "得意先コード: " & txtCd.Text)

                    'カナ、漢字のログ出力用
                    InitKobetuModified()

                    Me.Enabled = True
                    Me.Cursor = Cursors.Default
                    pnlKobetuBody.Visible = True
                    Me.ActiveControl = txtNm1
                    ' Setting the radio buttons and chkJidoHikiYouhi above can raise
                    ' radSiyoOn_CheckedChanged while lblMode already reads 修正, which switches the
                    ' mode to KobetuEditChanged. This call comes last so a freshly loaded record
                    ' ends in KobetuEdit and is not shown as changed.
                    Call SubChangeMode(MyMode.KobetuEdit)
                End If
            End If


        Catch ex As Exception
            Dim trace As New StackTrace()
            Dim frame As StackFrame = trace.GetFrame(0)
            strErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine &
            frame.GetMethod.ReflectedType.ToString & ControlChars.NewLine &
            frame.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub


    '---------------------------------------------------------------------------
    '   機      能：利用時に移行の時に摘要があればセット、なければ自動作成
    '---------------------------------------------------------------------------
    Private Sub txtKobetuNm1_Validated(sender As Object, e As EventArgs) Handles txtNm1.Validated
        ' The short name is filled from the name only when it is blank. An existing value is kept.
        If Trim(txtRm.Text) = "" Then
            txtRm.Text = txtNm1.Text
        End If
        ' In add mode, AccountingCodeBox is overwritten with the name each time the name is
        ' validated, replacing anything typed there earlier.
        If m_mode = MyMode.KobetuAdd Then
            AccountingCodeBox.Text = txtNm1.Text
        End If
    End Sub

    ''' <summary>
    ''' Moving focus on after a lookup pick makes txtCd validate, which loads or creates the
    ''' customer.
    ''' </summary>
    Private Sub txtCd_SansyoSelected(ByRef sender As Object, Cd As String) Handles txtCd.SansyoSelected
        SelectNextControl(CType(sender, Control), True, True, True, True)
    End Sub

    '---------------------------------------------------------------------------
    '   機      能：検索ラジオスイッチ
    '---------------------------------------------------------------------------
    Private Sub radSearchCd_CheckedChanged(sender As Object, e As EventArgs) Handles radSearchCd.CheckedChanged
        ' CheckedChanged fires for both check and uncheck, so only the newly checked option acts.
        ' The search box takes the IME mode and format of the matching field, and its old text is
        ' cleared because it may not fit the new format.
        If radSearchCd.Checked = True Then
            txtJoken.Text = ""
            txtJoken.ImeMode = txtCd.ImeMode
            txtJoken.Format = txtCd.Format
        End If
    End Sub

    Private Sub radSearchNm_CheckedChanged(sender As Object, e As EventArgs) Handles radSearchNm.CheckedChanged
        If radSearchNm.Checked = True Then
            txtJoken.Text = ""
            txtJoken.ImeMode = txtNm1.ImeMode
            txtJoken.Format = txtNm1.Format
        End If
    End Sub

    Private Sub radSearchKm_CheckedChanged(sender As Object, e As EventArgs) Handles radSearchKm.CheckedChanged
        If radSearchKm.Checked = True Then
            txtJoken.Text = ""
            txtJoken.ImeMode = KanaNameBox.ImeMode
            txtJoken.Format = KanaNameBox.Format
        End If
    End Sub

    Private Sub btnUrl_Click(sender As Object, e As EventArgs) Handles btnUrl.Click
        ' A blank or whitespace-only address does nothing.
        If Trim(txtUrl.Text) <> "" Then
            Process.Start(txtUrl.Text)
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btnMail.Click
        If Trim(txtMail.Text) <> "" Then

            ' The mailto: prefix hands the address to the system's default mail handler.
            System.Diagnostics.Process.Start("mailto:" & txtMail.Text)

        End If
    End Sub

    '---------------------------------------------------------------------------
    '   機      能：請求予定確認ボタンクリック
    '---------------------------------------------------------------------------
    Private Sub btnYoteiKakunin_Click(sender As Object, e As EventArgs) Handles btnYoteiKakunin.Click
        ' The schedule is looked up by billing code, not customer code, so a billing code is
        ' required.
        If txtSeqskCd.Text = "" Then
            MessageBox.Show("請求先コードを指定してください", "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim frm As FRM_FK17
        frm = New FRM_FK17(True, txtSeqskCd.Text, True)
        frm.ShowDialog(Me)
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        frm.Dispose()

    End Sub

    '---------------------------------------------------------------------------
    '   機      能：変更がある場合"修正↑"に変更する
    '---------------------------------------------------------------------------
    Private Sub txtCd_ModifiedChanged(sender As Object, e As EventArgs) Handles _
    txtNm1.ModifiedChanged, txtNm2.ModifiedChanged, txtRm.ModifiedChanged, KanaNameBox.ModifiedChanged, txtPostNo.ModifiedChanged, txtAdr1.ModifiedChanged, txtAdr2.ModifiedChanged, txtTelno.ModifiedChanged, FaxNumberBox.ModifiedChanged, cboKeisyoNm.ModifiedChanged,
    txtMail.ModifiedChanged, txtUrl.ModifiedChanged, txtBikou.ModifiedChanged, txtBikou2.ModifiedChanged, txtBikou3.ModifiedChanged, txtTokskBnrCd.ModifiedChanged, cboTokskSyubetu.ModifiedChanged, cboSiyoKbn.ModifiedChanged,
    txtTokskKbn1.ModifiedChanged, txtTokskKbn2.ModifiedChanged, txtTokskKbn3.ModifiedChanged, txtTokskKbn4.ModifiedChanged, txtTokskKbn5.ModifiedChanged, cboJigyou.ModifiedChanged,
    txtEigTntCd.ModifiedChanged, txtTikuCd.ModifiedChanged, txtSeqskCd.ModifiedChanged, cboNyukinGrpKbn.ModifiedChanged, txtKaisyuCdTudo.ModifiedChanged, cboSimeYmd1.ModifiedChanged, txtKaisyuCd1.ModifiedChanged,
    cboChuketM.ModifiedChanged, cboChuketD.ModifiedChanged, txtChuketKaisyuCd.ModifiedChanged, cboHonketM.ModifiedChanged, cboHonketD.ModifiedChanged,
    txtYsn_t_gak.ModifiedChanged, txtYsn_r_gak.ModifiedChanged, txtYsn_t_day.ModifiedChanged, txtYsn_r_day.ModifiedChanged, cboTaxProcFl.ModifiedChanged, cboGenkakeFl.ModifiedChanged, cboTaxHsuFl.ModifiedChanged, cboKngHsuFl.ModifiedChanged,
    cboTkaSyurui.ModifiedChanged, txtTkaKakeRate.ModifiedChanged, cboTkaSyuruiRent.ModifiedChanged, txtTkaKakeRateRent.ModifiedChanged,
    cboNhnPrnFl.ModifiedChanged, cboSekPrnFl.ModifiedChanged, txtSoufuCd.ModifiedChanged,
    cboTesuuryoFl.ModifiedChanged, txtTegataSite.ModifiedChanged, txtKozaCd.ModifiedChanged, txtSousaiSirskCd.ModifiedChanged,
    txtGotantou1.ModifiedChanged, txtGotantou2.ModifiedChanged, txtGotantou3.ModifiedChanged, txtGotantou4.ModifiedChanged, txtGotantou5.ModifiedChanged, txtIraininNm.ModifiedChanged,
    txtJidoBankCd.ModifiedChanged, txtJidoBankNm.ModifiedChanged, txtJidoSitenCd.ModifiedChanged, txtJidoSitenNm.ModifiedChanged, txtJidoKozaNo.ModifiedChanged, txtJidoMeigi.ModifiedChanged, AccountingCodeBox.ModifiedChanged, txtDaijinHjo.ModifiedChanged, txtBugyoTorisk.ModifiedChanged

        If lblMode.Text = "修正" Then

            Select Case True
                Case TypeOf sender Is GcTextBox
                    ' ModifiedChanged also fires when Modified goes back to False. Checking
                    ' Modified = True means only a real edit marks the record changed.
                    If CType(sender, GcTextBox).Modified = True Then SubChangeMode(MyMode.KobetuEditChanged)
                Case TypeOf sender Is GcNumber
                    If CType(sender, GcNumber).Modified = True Then SubChangeMode(MyMode.KobetuEditChanged)
                Case TypeOf sender Is GcDateTime
                    If CType(sender, GcDateTime).Modified = True Then SubChangeMode(MyMode.KobetuEditChanged)
                Case TypeOf sender Is GcComboBox
                    If CType(sender, GcComboBox).Modified = True Then SubChangeMode(MyMode.KobetuEditChanged)
                Case TypeOf sender Is CheckBox
                    SubChangeMode(MyMode.KobetuEditChanged)

            End Select
        End If
    End Sub

    '---------------------------------------------------------------------------
    '   機      能：ラジオスイッチ
    '---------------------------------------------------------------------------
    Private Sub radSiyoOn_CheckedChanged(sender As Object, e As EventArgs) Handles radJidoKozaSyu_Futu.CheckedChanged, radJidoHikiKozaFl_KozaCd.CheckedChanged, radJidoKozaSyu_Toza.CheckedChanged,
        radJidoHikiKozaFl_Toksk.CheckedChanged, chkJidoHikiYouhi.CheckedChanged, radSimeTuki.CheckedChanged, radSimeTudo.CheckedChanged

        ' Only radJidoHikiKozaFl_KozaCd toggles the bank fields. When it is checked, the six
        ' account fields are cleared, locked and skipped by Tab. When it is unchecked they become
        ' editable again but stay empty.
        If TypeOf sender Is Ctl_ColorRadio Then
            If CType(sender, Ctl_ColorRadio) Is radJidoHikiKozaFl_KozaCd Then
                '自動引落 口座コードの場合に口座情報入力ON/OFF
                Dim bFlag As Boolean
                If CType(sender, Ctl_ColorRadio).Checked = True Then
                    bFlag = True
                Else
                    bFlag = False
                End If
                Dim argCtl() As Ctl_GcColorText = {txtJidoBankCd, txtJidoBankNm, txtJidoSitenCd, txtJidoSitenNm, txtJidoKozaNo, txtJidoMeigi}
                For i As Integer = 0 To argCtl.Count - 1
                    ' The cast assumes each Ctl_GcColorText is a GcTextBox.
                    CType(argCtl(i), GcTextBox).ReadOnly = bFlag
                    CType(argCtl(i), GcTextBox).TabStop = Not bFlag
                    If bFlag = True Then
                        CType(argCtl(i), GcTextBox).Text = ""
                    End If
                Next
            End If
        End If

        ' Any change to these radios or the checkbox flags the record as changed in edit mode.
        ' This includes the half of a radio pair that becomes unchecked.
        If lblMode.Text = "修正" Then
            SubChangeMode(MyMode.KobetuEditChanged)
        End If

    End Sub

    '---------------------------------------------------------------------------
    '   機      能：非同期処理
    '---------------------------------------------------------------------------
    Private Sub bgWorkerKousin_DoWork(sender As Object, e As ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork
        Dim strErrMsg As String = ""

        Try
            ' Preset to -255 before the update runs, so an exception caught below leaves -255 as
            ' the result instead of a missing value.
            e.Result = -255
            Dim rtn1 As Integer = -255


            rtn1 = KousinToksk()

            '戻り値セット
            e.Result = rtn1
        Catch ex As Exception
            Dim trace As New StackTrace()
            Dim frame As StackFrame = trace.GetFrame(0)
            strErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine &
            frame.GetMethod.ReflectedType.ToString & ControlChars.NewLine &
            frame.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    '---------------------------------------------------------------------------
    '   機      能：ワーカー進捗ごと
    '---------------------------------------------------------------------------
    Private Sub bgWorkerKousin_ProgressChanged(sender As Object, e As ComponentModel.ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged

    End Sub

End Class
