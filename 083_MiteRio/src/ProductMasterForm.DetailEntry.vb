' Handles the detail-entry side of the product master form: it resets the detail panel to
' defaults, looks up the typed product code, and then either opens a blank record for adding or
' fills every field from the fetched record for editing. The lookup goes through _productData in
' two steps, a case-variant duplicate check and then GetHin with the code in both Cd1 and Cd2, and
' the result code picks which mode is passed to SubChangeMode. The text of lblMode is shared
' state: the change handlers switch to the edited-changed mode only while it reads "修正". Saving
' runs KousinHin on bgWorkerKousin, and the completion handler either redraws the list or detail
' panel or reports the failure.
Imports GrapeCity.Win.Editors

Partial Public Class ProductMasterForm
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Puts the detail area back into its blank new-entry state: the mode label and panel are
    ''' hidden, the code box is unlocked and the option-dependent controls are shown or hidden to
    ''' match the FK01 settings.
    ''' </summary>
    Private Sub KobetuInitContorl()
        ' Only used at the end of this method, after Initialize(True), as the source of the unit,
        ' month-end, stocktake and cost-method defaults.
        Dim hinData As New CLS_M52_Hin.gtypHin

        ''ラベルを新規に設定
        lblMode.Text = "新規"
        lblMode.BackColor = FK01.gcolorModeNew
        ' Kept hidden until txtCd_Validated shows it once a code has been looked up.
        lblMode.Visible = False


        ' The body stays hidden until txtCd_Validated finds or rejects the code, so the user
        ' starts from the code box.
        pnlKobetuBody.Visible = False

        '内容出力エリアをクリア  
        ClearControlOnContainer(pnlKobetuBody)

        ''コードを空にする
        txtCd.Text = ""
        ' txtCd_Validated reads ReadOnly as "a code is already loaded" and then only moves focus,
        ' so unlocking here is what lets the next code trigger a fresh lookup.
        txtCd.ReadOnly = False

        ''商品種別
        cboHinSyuCd.SelectedIndex = GetValListIdx(m_listHinSyu, "001") ''1:商品
        ''使用区分（ラジオボタン）
        InUseOnRadio.Checked = True    ''使用

        ''品番分類のパネルをクリア
        lblHinBnrNm1.Text = ""
        lblHinBnrNm2.Text = ""
        lblHinBnrNm3.Text = ""

        ''品番分類の初期値を設定する
        txtHinBnrCd1.Text = m_DefaultHinBnrCd1
        ' Runs the code box's own check on the default category code right away, rather than
        ' waiting for the user to enter it.
        txtHinBnrCd1.CdCheck()

        ''見計らい付の設定がある場合のみ表示
        If FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
            ''消費税フラグ
            lblSyokeihiTitle.Visible = True
            ExpenseFlagCheck.Visible = True
            ExpenseFlagCheck.Enabled = True
            ExpenseFlagCheck.BackColor = Color.Transparent
            ExpenseFlagCheck.Checked = False
            ' Called directly with no sender so the handler runs for the new unchecked state,
            ' whether or not the Checked assignment raised an event.
            chkSyokeihiFl_CheckedChanged(Nothing, Nothing)
        Else
            lblSyokeihiTitle.Visible = False
            ExpenseFlagCheck.Visible = False
        End If

        ''見計らい付き＆弥生会計の場合
        If FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari AndAlso _
            (FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Yayoi OrElse FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Daijin OrElse FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Bugyo_i) Then
            ''借方_勘定科目情報を表示
            pnlKobetu4_Kamoku.Visible = True
            ' Only Yayoi, Bugyo_i and Daijin reach this Select; each one shows its own pair of
            ' debit account and subsidiary controls and hides the other two pairs.
            Select Case FK01.gunyKAIKEI_SOFT
                Case FKDef.genmKaikeiSoft.Yayoi   ''弥生会計
                    Me.DeptDebitAccount.Visible = False
                    Me.DeptDebitSubsidiary.Visible = False
                    Me.txtDaijinKariKmk.Visible = False
                    Me.ExecDebitSubsidiary.Visible = False
                    Me.YayoiDebitAccount.Visible = True
                    Me.YayoiDebitSubsidiary.Visible = True
                    ''奉行側より座標が下なので移動
                    Me.YayoiDebitAccount.Top = Me.DeptDebitAccount.Top
                    Me.YayoiDebitSubsidiary.Top = Me.DeptDebitSubsidiary.Top
                Case FKDef.genmKaikeiSoft.Bugyo_i ''奉行iーシリーズ
                    Me.DeptDebitAccount.Visible = True
                    Me.DeptDebitSubsidiary.Visible = True
                    Me.txtDaijinKariKmk.Visible = False
                    Me.ExecDebitSubsidiary.Visible = False
                    Me.YayoiDebitAccount.Visible = False
                    Me.YayoiDebitSubsidiary.Visible = False
                Case FKDef.genmKaikeiSoft.Daijin  ''大臣
                    Me.DeptDebitAccount.Visible = False
                    Me.DeptDebitSubsidiary.Visible = False
                    Me.txtDaijinKariKmk.Visible = True
                    Me.ExecDebitSubsidiary.Visible = True
                    Me.YayoiDebitAccount.Visible = False
                    Me.YayoiDebitSubsidiary.Visible = False
                    ''奉行側より座標が下なので移動
                    Me.txtDaijinKariKmk.Top = Me.DeptDebitAccount.Top
                    Me.ExecDebitSubsidiary.Top = Me.DeptDebitSubsidiary.Top
                Case Else
                    Me.pnlKobetu4_Kamoku.Visible = False
            End Select
        Else

            ''借方_勘定科目情報を非表示
            Me.pnlKobetu4_Kamoku.Visible = False
        End If

        ''イメージを空白にする
        picHinGazo.ImageLocation = ""

        ''事業セット（1:操作をしている事業を自動設定/2:0:初期表示時に空にする）
        If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then  '1:操作している事業をセット
            ' Runs only when the setting is LoginJigyou; with any other setting the business combo
            ' keeps whatever ClearControlOnContainer left in it.
            FK04.FK04_GetComboSelectIndex(Me.BusinessCombo, FK01.gstrInpJigyou)
        End If

        ''汎用分類区分
        cboHanBnrFl.SelectedIndex = GetValListIdx(m_listHanBnrFl, CStr(4))


        ''在庫要否 --デフォルトは非管理にする--
        cboZaikoYouhi.SelectedIndex = GetValListIdx(m_listZaikoYouhi, CStr(1))

        ''追跡フラグ --デフォルトは非管理にする--
        cboTuisekiFl.SelectedIndex = GetValListIdx(m_listTuisekiFl, CStr(0))

        ' The tracking-flag label and combo appear only with the handy option, but the combo still
        ' holds its default of 0 when hidden.
        If FK01.gunyHANDY_OPTION = FKDef.genmHandyOption.Ari Then
            Me.lblKobettu_TuisekiFl.Visible = True
            Me.cboTuisekiFl.Visible = True
        Else
            Me.lblKobettu_TuisekiFl.Visible = False
            Me.cboTuisekiFl.Visible = False
        End If

        ''課税売上区分
        FK04.FK04_GetComboSelectIndex(Me.cboKazeiUricd, FK01.gunyKAZEI_URI_CD)

        ''課税仕入区分
        FK04.FK04_GetComboSelectIndex(Me.cboKazeiSircd, FK01.gunyKAZEI_SIR_CD)

        ''原価方法
        FK04.FK04_GetComboSelectIndex(Me.cboGenkaHou, CStr(FK01.gunyGENKA_HOU))

        ''棚卸方法
        FK04.FK04_GetComboSelectIndex(Me.cboTanaHou, CStr(FK01.gunyTANA_HOU))

        ''掛率要否
        cboKakerituYouhi.SelectedIndex = GetValListIdx(m_listKakerituYouhi, CStr(1))

        lblTokskRm.Text = ""
        lblSirskRm.Text = ""
        ''更新年月日
        MaintenanceDateLabel.Text = ""

        ''入力担当者
        lblInpman.Text = ""

        ''カウンタ
        lblCnter.Text = "0回"

        ''個別エリアに表示の数値を初期化
        Call InitKobetuModified()

        ''消費済単位情報にて初期設定
        '  初期単位、小数桁使用区分を設定するのみ空う設定ですでに入っているのであればそちらを優先する

        hinData.Initialize(True)

        ''単位
        Me.cboTaniNm.Text = Trim(hinData.TANI_NM)

        ''月末在庫管理法
        FK04.FK04_GetComboSelectIndex(Me.cboKngHsuFl, CStr(hinData.KNG_HSU_FL))

        ''棚卸方法
        FK04.FK04_GetComboSelectIndex(Me.cboTanaHou, CStr(hinData.TANA_HOU))

        ''原価方法
        FK04.FK04_GetComboSelectIndex(Me.cboGenkaHou, CStr(hinData.GENKA_HOU))

    End Sub

    ''' <summary>
    ''' 指定コンテナ内のコントロールをクリア
    ''' </summary>
    ''' <param name="PI_Container">クリア対象のコンテナ（パネルかグループボックス）</param>
    ''' <remarks></remarks>
    Private Sub ClearControlOnContainer(ByRef PI_Container As Control)

        ' Only GcTextBox, GcNumber, GcDateTime and GcComboBox are reset, plus nested containers;
        ' labels, check boxes, radio buttons and picture boxes keep their values, which is why the
        ' caller resets those one by one.
        Dim ctlSub As Control

        ''パネルかグループボックス以外なら処理しない
        If (TypeOf PI_Container Is Panel) OrElse (TypeOf PI_Container Is GroupBox) Then
        Else
            ' Any other control type returns without changes, so passing a plain form or a single
            ' control clears nothing.
            Exit Sub
        End If

        For Each ctlSub In PI_Container.Controls()

            ''GcTextBoxなら
            If TypeOf ctlSub Is GcTextBox Then
                CType(ctlSub, GcTextBox).Text = ""
                ''GcNumberなら
            ElseIf TypeOf ctlSub Is GcNumber Then
                ' Numeric boxes are reset to 0 rather than left empty.
                CType(ctlSub, GcNumber).Value = 0
                ''GcDateTimeなら
            ElseIf TypeOf ctlSub Is GcDateTime Then
                CType(ctlSub, GcDateTime).Text = ""
                ''GcComboBoxなら
            ElseIf TypeOf ctlSub Is GcComboBox Then
                ' Combos with no items are skipped because index 0 does not exist for them; every
                ' other combo goes back to its first entry, not to no selection.
                If CType(ctlSub, GcComboBox).Items.Count > 0 Then
                    CType(ctlSub, GcComboBox).SelectedIndex = 0
                End If
                ''Panelかグループボックスなら再帰呼び出し
            ElseIf TypeOf ctlSub Is Panel OrElse _
                    TypeOf ctlSub Is GroupBox Then

                ' Recursion reaches controls at any depth; for example, a GroupBox inside a Panel
                ' inside pnlKobetuBody is cleared by the third level of calls.
                ClearControlOnContainer(ctlSub)
            End If
        Next

    End Sub

    ''' <summary>
    ''' With a code typed, Enter moves focus forward, which raises Validated and so starts the
    ''' lookup; with the box empty, Enter opens the reference picker as if F4 had been pressed.
    ''' </summary>
    Private Sub txtCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCd.KeyDown

        If e.KeyCode = Keys.Enter Then

            If txtCd.Text <> "" Then
                ' The flags mean forward, tab stops only, nested children included and wrap at the
                ' end.
                Me.SelectNextControl(txtCd, True, True, True, True)
            Else
                '参照ボタン処理呼出
                txtCd.ShowSansyo(New KeyEventArgs(Keys.F4))
            End If


        End If

    End Sub

    ''' <summary>
    ''' Runs the whole lookup when focus leaves the code box, choosing new-entry mode, edit mode or
    ''' rejection from the result codes of CheckCd_Lower and GetHin.
    ''' </summary>
    Private Sub txtCd_Validated(sender As Object, e As EventArgs) Handles txtCd.Validated

        Dim strErrMsg As String = ""
        Dim intRtn As Integer


        Try

            '' **********************************************
            ''  コードが空っぽなら
            '' **********************************************
            If txtCd.Text = "" Then
                ''最後だったからﾌｫｰｶｽ移動処理せず戻る
                Exit Sub
            End If

            ''読み込みモードであれば商品名へ移動して戻る
            If txtCd.ReadOnly Then
                ' A ReadOnly code box means this code is already loaded, so no second lookup is
                ' made.
                Me.ActiveControl = txtNm1
                Exit Sub
            End If

            ' The form is disabled before the database calls; each Exit Sub below still passes
            ' through Finally, which re-enables it and restores the cursor.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ''========================================
            ''  コード重複チェック
            ''　 goods & cygnus_ex.goods 大文字、小文字を区別して同一コードが存在しない事
            ''========================================

            intRtn = _productData.CheckCd_Lower(txtCd.Text, strErrMsg)
            ' Any negative result stops the lookup; only -100 clears the code and shows the
            ' case-variant message, and for other negatives the text placed in strErrMsg is shown
            ' by Finally.
            If intRtn < 0 Then
                If intRtn = -100 Then
                    ''========================================
                    ''   大文字、小文字違いのおなじコード登録済
                    '' ========================================
                    MessageBox.Show("大文字・小文字違いの同じコードが登録済みのため、このコードは登録できません", "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' Clearing the code and putting focus back on the box makes the user enter a
                    ' different code.
                    txtCd.Text = ""
                    ''最後だったからﾌｫｰｶｽ移動処理せず戻る
                    Me.ActiveControl = txtCd
                End If
                Exit Sub
            End If

            '' **********************************************
            ''  指定されたコードがすでに登録されているかチェック
            '' **********************************************

            ''検索条件設定
            _productData.m_Joken.Initialize()
            ' The same code goes into both Cd1 and Cd2 of the condition, so the search is for that
            ' single code.
            _productData.m_Joken.Cd1 = txtCd.Text
            _productData.m_Joken.Cd2 = txtCd.Text

            ''取得
            intRtn = _productData.GetHin(m_hinData, strErrMsg)


            ' A negative result leaves the panel hidden and lets Finally show strErrMsg; 15 is the
            ' code for "no such product", and any other value is taken as found.
            If intRtn < 0 Then
                Exit Sub
            ElseIf intRtn = 15 Then     ''登録されていない
                ''追加権限が無ければ戻る
                If m_kengenAdd = False Then
                    ' Without add permission an unknown code is refused and cleared, so the panel
                    ' never opens for it.
                    MessageBox.Show("追加権限がないので新しい商品は登録できません", "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtCd.Text = ""
                    ''最後だったからﾌｫｰｶｽ移動処理せず戻る
                    Me.ActiveControl = txtCd
                    Exit Sub
                End If
                ''新規モードに変更
                ''ラベルを新規に変更
                lblMode.Visible = True

                ''コードを読み込み専用化
                txtCd.ReadOnly = True

                ''オブジェクトをアクティブに
                pnlKobetuBody.Enabled = True
                ''キャンセルボタンを押下時プッシュで初期化するのは一覧エリアだけ
                Me.Enabled = True
                ' The state is restored here before the early Exit Sub as well; Finally does the
                ' same again.
                Me.Cursor = Cursors.Default


                ' The detail fields still hold the defaults from KobetuInitContorl, so a new
                ' product starts from those values.
                pnlKobetuBody.Visible = True    ''個別エリアを表示

                ''初期カーソル位置は"商品名"にする
                Me.ActiveControl = txtNm1

                '新規追加モードに変更
                Call SubChangeMode(MyMode.KobetuAdd)

                Exit Sub
            End If

            '' *****************************
            ''  登録されている場合
            '' *****************************

            ''権限が無ければ戻る
            If m_kengenHyj = False Then
                ' Viewing permission is required to show an existing record; without it the code
                ' is cleared and nothing is loaded.
                MessageBox.Show("権限が無いので表示できません", "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtCd.Text = ""
                ''最後だったからﾌｫｰｶｽ移動処理せず戻る
                Me.ActiveControl = txtCd
                Exit Sub
            End If

            ''修正権限が無ければ戻る
            If m_kengenEdt = False Then
                ' Missing edit permission only warns; the record is still loaded and shown.
                MessageBox.Show("修正権限がないので修正後の登録はできません", "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            pnlKobetuBody.Visible = True    ''個別エリアを表示

            ''ラベルを修正に変更
            lblMode.Text = "修正"
            lblMode.BackColor = FK01.gcolorModeEdt
            lblMode.Visible = True

            Dim typKobetu As New CLS_M52_Hin.gtypHin

            ' Only the first returned record is used.
            typKobetu = m_hinData.Item(0)   ''個別画面を構成するクラスに取得した内容をセット

            ''コードは変更不可にする
            txtCd.ReadOnly = True

            txtNm1.Text = Trim(typKobetu.NM1)
            txtNm2.Text = Trim(typKobetu.NM2)
            Account.Text = Trim(typKobetu.KM)
            txtRm.Text = Trim(typKobetu.RM)

            ''商品種別(マスタで引かせる必要あり)
            FK04.FK04_GetComboSelectIndex(cboHinSyuCd, typKobetu.HIN_SYU_CD)

            ''使用区分 0:使用／1:廃盤 ラジオボタン表現
            If typKobetu.SIYO_KBN = FKDef.genmSiyoKbn.SiyoOn Then
                InUseOnRadio.Checked = True
            Else
                ' Any SIYO_KBN other than SiyoOn shows as out of use.
                radSiyoOff.Checked = True
            End If

            txtHinBnrCd1.Text = typKobetu.HIN_BNR_CD1
            lblHinBnrNm1.Text = typKobetu.HIN_BNR_NM1
            txtHinBnrCd2.Text = typKobetu.HIN_BNR_CD2
            lblHinBnrNm2.Text = typKobetu.HIN_BNR_NM2
            txtHinBnrCd3.Text = typKobetu.HIN_BNR_CD3
            lblHinBnrNm3.Text = typKobetu.HIN_BNR_NM3

            ' The expense flag and the debit account fields are filled only with the Miharai
            ' option, the same option that KobetuInitContorl uses to show them.
            If FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari Then
                ''消費済フラッグ
                If typKobetu.SYOKEIHI_FL = 1 Then
                    Me.ExpenseFlagCheck.Checked = True
                Else
                    Me.ExpenseFlagCheck.Checked = False
                End If
                ' Called directly, as in KobetuInitContorl, so its handling follows the flag just
                ' loaded.
                chkSyokeihiFl_CheckedChanged(Nothing, Nothing)

                ''弥生会計の場合
                Me.DeptDebitAccount.Text = typKobetu.BUGYO_KARI_KMK
                ' All three packages' account and subsidiary values are loaded, whichever pair is
                ' currently visible.
                Me.txtDaijinKariKmk.Text = typKobetu.DAIJIN_KARI_KMK
                Me.YayoiDebitAccount.Text = typKobetu.YAYOI_KARI_KMK
                If typKobetu.BUGYO_KARI_HJO_FL = 1 Then
                    Me.chkKariHjoFl.Checked = True
                Else
                    Me.chkKariHjoFl.Checked = False
                End If
                ' Run after the check box is set so the subsidiary handling matches the loaded
                ' flag before the subsidiary texts are filled.
                chkKariHjoFl_CheckedChanged(Nothing, Nothing)
                Me.DeptDebitSubsidiary.Text = typKobetu.BUGYO_KARI_HJO
                Me.ExecDebitSubsidiary.Text = typKobetu.DAIJIN_KARI_HJO
                Me.YayoiDebitSubsidiary.Text = typKobetu.YAYOI_KARI_HJO
                If typKobetu.denCount > 0 Then
                    ' Once denCount is above 0 the expense flag is locked and shown in the locked
                    ' colour, so it cannot be changed for that product.
                    ExpenseFlagCheck.Enabled = False
                    ExpenseFlagCheck.BackColor = CtlDef.lockedBackColor
                End If
            End If


            cboTaniNm.Text = Trim(typKobetu.TANI_NM) ''単位名称

            txtTaniJur.Value = typKobetu.TANI_JUR	'単位重さ

            ''商品画像
            txtGazoPath.Text = typKobetu.GAZO_PATH
            ' A blank or whitespace-only path clears the picture.
            If txtGazoPath.Text.Trim = "" Then
                picHinGazo.ImageLocation = ""
            Else
                ''ファイルが存在しなければ何もしない･･･2019/11/18時点
                Dim wkPath As String
                wkPath = Com05.ConvertFilePath(FK01.gstrHIN_GAZO_DIR) & typKobetu.GAZO_PATH
                If Com05.Com05_CheckFileExist(wkPath, False) = 0 Then
                    picHinGazo.ImageLocation = "file:///" & wkPath.Replace("\", "/")
                End If
            End If

            ''コメント
            txtComment.Text = typKobetu.COMMENT

            ''商品区分１～５
            txtHinKbn1.Text = typKobetu.HIN_KBN1
            txtHinKbn2.Text = typKobetu.HIN_KBN2
            txtHinKbn3.Text = typKobetu.HIN_KBN3
            txtHinKbn4.Text = typKobetu.HIN_KBN4
            txtHinKbn5.Text = typKobetu.HIN_KBN5

            ''事業コード
            FK04.FK04_GetComboSelectIndex(Me.BusinessCombo, typKobetu.JIGYOU_CD)

            ''汎用分類
            FK04.FK04_GetComboSelectIndex(Me.cboHanBnrFl, CStr(typKobetu.HAN_BNR_FL))

            ''在庫要否
            FK04.FK04_GetComboSelectIndex(Me.cboZaikoYouhi, CStr(typKobetu.ZAIKO_YOUHI))

            ''追跡フラグ
            Me.lblTuisekiFl_Mae.Text = CStr(typKobetu.TUISEKI_FL)
            FK04.FK04_GetComboSelectIndex(Me.cboTuisekiFl, CStr(typKobetu.TUISEKI_FL))

            ''月末在庫管理法
            FK04.FK04_GetComboSelectIndex(Me.cboKngHsuFl, CStr(typKobetu.KNG_HSU_FL))

            ''掛率要否
            FK04.FK04_GetComboSelectIndex(Me.cboKakerituYouhi, CStr(typKobetu.KAKERITU_YOUHI))

            ''原価方法
            FK04.FK04_GetComboSelectIndex(Me.cboGenkaHou, CStr(typKobetu.GENKA_HOU))

            ''棚卸方法
            FK04.FK04_GetComboSelectIndex(Me.cboTanaHou, CStr(typKobetu.TANA_HOU))

            ''課税売上区分
            FK04.FK04_GetComboSelectIndex(Me.cboKazeiUricd, typKobetu.KAZEI_URICD)

            ''課税仕入区分
            FK04.FK04_GetComboSelectIndex(Me.cboKazeiSircd, typKobetu.KAZEI_SIRCD)

            ''飛利水量
            txtHiriSur.Value = typKobetu.HIRI_SUR

            ''発注ロット
            txtHatuLotto.Value = typKobetu.HATU_LOTTO

            ''リードタイム
            txtLeadTime.Value = typKobetu.LEAD_TIME

            ''得意先コード
            txtTokskCd.Text = typKobetu.TOKSK_CD
            lblTokskRm.Text = typKobetu.TOKSK_RM

            ''仕入先コード
            txtSirskCd.Text = typKobetu.SIRSK_CD
            lblSirskRm.Text = typKobetu.SIRSK_RM

            ''取得日
            txtSyutokuYmd.Text = typKobetu.SYUTOKU_YMD

            ''取得金額
            txtSyutokuKin.Value = typKobetu.SYUTOKU_KIN

            ''ザイ用年数
            txtTaiyoNensu.Value = typKobetu.TAIYO_NENSU

            ''変動単価
            txtHgenTnkNuki.Value = typKobetu.HGEN_TNK_NUKI      ''変動原価単価抜き
            txtHuriTnkNuki.Value = typKobetu.HURI_TNK_NUKI      ''変動売上 単価 抜き
            txtHuriTnkKomi.Value = typKobetu.HURI_TNK_KOMI      ''変動売上 単価 込み
            txtUriTnk1_Nuki.Value = typKobetu.URI_TNK1_NUKI     ''売上 単価１ 抜き
            txtUriTnk1_Komi.Value = typKobetu.URI_TNK1_KOMI     ''売上 単価１ 込み
            txtUriTnk2_Nuki.Value = typKobetu.URI_TNK2_NUKI     ''売上 単価２ 抜き
            txtUriTnk2_Komi.Value = typKobetu.URI_TNK2_KOMI     ''売上 単価２ 込み
            txtUriTnk3_Nuki.Value = typKobetu.URI_TNK3_NUKI     ''売上 単価３ 抜き
            txtUriTnk3_Komi.Value = typKobetu.URI_TNK3_KOMI     ''売上 単価３ 込み
            txtUriTnk4_Nuki.Value = typKobetu.URI_TNK4_NUKI     ''売上 単価４ 抜き
            txtUriTnk4_Komi.Value = typKobetu.URI_TNK4_KOMI     ''売上 単価４ 込み
            ReturnTankExcludedBox.Value = typKobetu.HSIR_TNK_NUKI      ''変動仕入 単価 抜き
            txtHsirTnkKomi.Value = typKobetu.HSIR_TNK_KOMI      ''変動仕入 単価 込み

            txtHgenTnkNukiRent.Value = typKobetu.HGEN_TNK_NUKI_RENT      ''変動原価単価抜き
            txtHuriTnkNukiRent.Value = typKobetu.HURI_TNK_NUKI_RENT      ''変動売上 単価 抜き
            txtHuriTnkKomiRent.Value = typKobetu.HURI_TNK_KOMI_RENT      ''変動売上 単価 込み
            txtUriTnk1_NukiRent.Value = typKobetu.URI_TNK1_NUKI_RENT     ''売上 単価１ 抜き
            txtUriTnk1_KomiRent.Value = typKobetu.URI_TNK1_KOMI_RENT     ''売上 単価１ 込み
            txtUriTnk2_NukiRent.Value = typKobetu.URI_TNK2_NUKI_RENT     ''売上 単価２ 抜き
            txtUriTnk2_KomiRent.Value = typKobetu.URI_TNK2_KOMI_RENT     ''売上 単価２ 込み
            txtUriTnk3_NukiRent.Value = typKobetu.URI_TNK3_NUKI_RENT     ''売上 単価３ 抜き
            txtUriTnk3_KomiRent.Value = typKobetu.URI_TNK3_KOMI_RENT     ''売上 単価３ 込み
            txtUriTnk4_NukiRent.Value = typKobetu.URI_TNK4_NUKI_RENT     ''売上 単価４ 抜き
            txtUriTnk4_KomiRent.Value = typKobetu.URI_TNK4_KOMI_RENT     ''売上 単価４ 込み
            txtHsirTnkNukiRent.Value = typKobetu.HSIR_TNK_NUKI_RENT      ''変動仕入 単価 抜き
            txtHsirTnkKomiRent.Value = typKobetu.HSIR_TNK_KOMI_RENT      ''変動仕入 単価 込み

            ''包装単価
            txtMessonTnkNuki.Value = typKobetu.MESSON_TNK_NUKI
            txtMessonTnkKomi.Value = typKobetu.MESSON_TNK_KOMI

            ''在庫単価
            txtZaikoTnkNuki.Value = typKobetu.ZAIKO_TNK_NUKI

            ''備考
            txtBikou.Text = typKobetu.BIKOU
            txtBikou2.Text = typKobetu.BIKOU2
            txtBikou3.Text = typKobetu.BIKOU3

            ''更新年月日
            MaintenanceDateLabel.Text = typKobetu.MNT_YMD

            ''入力担当者
            lblInpman.Text = typKobetu.INPMAN

            ''カウンタ
            lblCnter.Text = typKobetu.CNTER & "回"

            ''削除
            typKobetu = Nothing

            ' Writes an operation-log entry with the code of the product that was opened.
            FK01.FK01_WriteOpeLog("個別表示", "商品コード: " & txtCd.Text)

            ''---------------------------------------
            '' 編集開始前後チェック処理用の共通変数
            ''				に現在の値を設定しておく
            ''---------------------------------------

            ''編集チェック用
            Call InitKobetuModified()

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            ''初期カーソル位置は"商品名"にする
            Me.ActiveControl = txtNm1


            '変更モードに変更
            Call SubChangeMode(MyMode.KobetuEdit)

        Catch ex As Exception

            ' Frame 0 of a new StackTrace is this handler, so the message adds this class and
            ' method name to the exception text.
            Dim tb As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)

            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                            tb.GetMethod().ReflectedType.ToString() & ControlChars.CrLf & _
                            tb.GetMethod.Name

        Finally

            ''エラーメッセージを表示

            If strErrMsg <> "" Then
                ' One place shows both messages set by _productData and messages built in Catch.
                MessageBox.Show(strErrMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

            ' Runs on every path, including each Exit Sub inside Try, so the form is never left
            ' disabled or with the wait cursor.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

        End Try

    End Sub


    ''略名が空なら商品名をセット
    Private Sub txtKobetuNm1_Validated(sender As Object, e As EventArgs) Handles txtNm1.Validated

        ' A short name made only of spaces also counts as blank and is replaced; a short name that
        ' is already set is never changed.
        If Trim(txtRm.Text) = "" Then  ''略名がブランクなら
            txtRm.Text = txtNm1.Text    ''略名に商品名をセット

        End If
    End Sub


    Private Sub txtCd_SansyoSelected(ByRef sender As Object, ByVal Cd As String) Handles txtCd.SansyoSelected


        ' Moving focus forward from the code box raises its Validated event, so choosing from the
        ' picker starts the same lookup as typing a code.
        Me.SelectNextControl(sender, True, True, True, True)

    End Sub

    Private Sub radSearchCd_CheckedChanged(sender As Object, e As EventArgs) Handles radSearchCd.CheckedChanged

        '検索ボタン押下時に使用
        If radSearchCd.Checked = True Then

            ' The search box is emptied so a condition typed for the previous search column is not
            ' carried over.
            txtJoken.Text = ""

            ' The search box takes the input mode and format of the code box, so it accepts the
            ' same characters as the code it will be compared with.
            txtJoken.ImeMode = txtCd.ImeMode
            txtJoken.Format = txtCd.Format

        End If


    End Sub

    Private Sub radSearchNm_CheckedChanged(sender As Object, e As EventArgs) Handles radSearchNm.CheckedChanged

        '検索ボタン押下時に使用
        If radSearchNm.Checked = True Then

            txtJoken.Text = ""

            ' Copied from the product name box so names can be typed in the search box.
            txtJoken.ImeMode = txtNm1.ImeMode
            txtJoken.Format = txtNm1.Format

        End If

    End Sub

    Private Sub radSearchKm_CheckedChanged(sender As Object, e As EventArgs) Handles radSearchKm.CheckedChanged
        '検索ボタン押下時に使用
        If radSearchKm.Checked = True Then

            txtJoken.Text = ""

            ' Copied from the Account box, which holds the KM field, to match the column being
            ' searched.
            txtJoken.ImeMode = Account.ImeMode
            txtJoken.Format = Account.Format

        End If


    End Sub

    ''' <summary>
    ''' One shared handler for the detail controls; it acts only in edit mode and then only when the
    ''' sending control's Modified flag is true, so a change back to unmodified never switches mode.
    ''' </summary>
    Private Sub txtCd_ModifiedChanged(sender As Object, e As EventArgs) Handles _
            txtNm1.ModifiedChanged, Account.ModifiedChanged, txtRm.ModifiedChanged, txtNm2.ModifiedChanged, _
            txtHinBnrCd1.ModifiedChanged, txtHinKbn5.ModifiedChanged, txtHinKbn4.ModifiedChanged, _
            txtHinKbn3.ModifiedChanged, txtHinKbn2.ModifiedChanged, txtHinKbn1.ModifiedChanged, _
            txtLeadTime.ModifiedChanged, txtHiriSur.ModifiedChanged, cboKazeiUricd.ModifiedChanged, _
            cboHinSyuCd.ModifiedChanged, cboKazeiSircd.ModifiedChanged, cboKngHsuFl.ModifiedChanged, _
            cboKakerituYouhi.ModifiedChanged, cboZaikoYouhi.ModifiedChanged, cboTanaHou.ModifiedChanged, _
            cboGenkaHou.ModifiedChanged, txtHgenTnkNuki.ModifiedChanged, txtHsirTnkKomi.ModifiedChanged, _
            txtUriTnk4_Komi.ModifiedChanged, txtUriTnk3_Komi.ModifiedChanged, _
            txtUriTnk2_Komi.ModifiedChanged, txtUriTnk1_Komi.ModifiedChanged, _
            txtHuriTnkKomi.ModifiedChanged, ReturnTankExcludedBox.ModifiedChanged, _
            txtUriTnk4_Nuki.ModifiedChanged, txtUriTnk3_Nuki.ModifiedChanged, _
            txtUriTnk2_Nuki.ModifiedChanged, txtUriTnk1_Nuki.ModifiedChanged, _
            txtHuriTnkNuki.ModifiedChanged, txtHgenTnkKomi.ModifiedChanged, _
            txtSirskCd.ModifiedChanged, txtTokskCd.ModifiedChanged, txtTaniJur.ModifiedChanged, _
            BusinessCombo.ModifiedChanged, cboTaniNm.ModifiedChanged, txtHatuLotto.ModifiedChanged, _
            txtHinBnrCd3.ModifiedChanged, txtHinBnrCd2.ModifiedChanged, txtComment.ModifiedChanged, _
            txtHsirTnkKomiRent.ModifiedChanged, txtUriTnk4_KomiRent.ModifiedChanged, _
            txtUriTnk3_KomiRent.ModifiedChanged, txtUriTnk2_KomiRent.ModifiedChanged, _
            txtUriTnk1_KomiRent.ModifiedChanged, txtHuriTnkKomiRent.ModifiedChanged, _
            txtHgenTnkKomiRent.ModifiedChanged, txtHsirTnkNukiRent.ModifiedChanged, _
            txtUriTnk4_NukiRent.ModifiedChanged, txtUriTnk3_NukiRent.ModifiedChanged, _
            txtUriTnk2_NukiRent.ModifiedChanged, txtUriTnk1_NukiRent.ModifiedChanged, _
            txtHuriTnkNukiRent.ModifiedChanged, txtHgenTnkNukiRent.ModifiedChanged, _
            txtTaiyoNensu.ModifiedChanged, txtSyutokuKin.ModifiedChanged, txtSyutokuYmd.ModifiedChanged, _
            txtMessonTnkKomi.ModifiedChanged, txtZaikoTnkNuki.ModifiedChanged, txtMessonTnkNuki.ModifiedChanged, _
            txtGazoPath.ModifiedChanged, cboHanBnrFl.ModifiedChanged, DeptDebitSubsidiary.ModifiedChanged, _
            YayoiDebitSubsidiary.ModifiedChanged, DeptDebitAccount.ModifiedChanged, _
            YayoiDebitAccount.ModifiedChanged, cboTuisekiFl.ModifiedChanged, _
            ExecDebitSubsidiary.ModifiedChanged, txtDaijinKariKmk.ModifiedChanged, _
            txtBikou3.ModifiedChanged, txtBikou2.ModifiedChanged, txtBikou.ModifiedChanged


        ''変更モードを修正へ変更
        If lblMode.Text = "修正" Then

            ' Modified is read through each control type, so a control of any other type raises
            ' this event without effect.
            If TypeOf sender Is GcTextBox Then
                If CType(sender, GcTextBox).Modified Then
                    Call SubChangeMode(MyMode.KobetuEditChanged)
                End If
            ElseIf TypeOf sender Is GcNumber Then
                If CType(sender, GcNumber).Modified Then
                    Call SubChangeMode(MyMode.KobetuEditChanged)
                End If
            ElseIf TypeOf sender Is GcDateTime Then
                If CType(sender, GcDateTime).Modified Then
                    Call SubChangeMode(MyMode.KobetuEditChanged)
                End If
            ElseIf TypeOf sender Is GcComboBox Then
                If CType(sender, GcComboBox).Modified Then
                    Call SubChangeMode(MyMode.KobetuEditChanged)
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' With the two use radios sharing one parent, checking either one changes InUseOnRadio, so
    ''' this single handler covers both directions; in new-entry mode it does nothing.
    ''' </summary>
    Private Sub radSiyoOn_CheckedChanged(sender As Object, e As EventArgs) Handles InUseOnRadio.CheckedChanged

        ''変更モードを修正へ変更
        If lblMode.Text = "修正" Then
            Call SubChangeMode(MyMode.KobetuEditChanged)
        End If

    End Sub

    ''' <summary>
    ''' Runs KousinHin on the worker thread and puts its integer result in e.Result for the
    ''' completion handler.
    ''' </summary>
    Private Sub bgWorkerKousin_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgWorkerKousin.DoWork

        Try

            ''返り値にとりあえず-255入れておく
            e.Result = -255


            '' *********************************
            ''  メイン処理
            '' *********************************
            Dim intRtn As Integer = -255
            intRtn = KousinHin()

            ''返り値の設定
            e.Result = intRtn


        Catch ex As Exception
            ' Rethrowing keeps the original stack, and the BackgroundWorker hands the exception to
            ' the completion handler as e.Error.
            Throw
        End Try
    End Sub

    Private Sub bgWorkerKousin_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorkerKousin.ProgressChanged

    End Sub

    ''' <summary>
    ''' DoWork passes any exception on, so e.Error is set in that case and e.Result is read only
    ''' when e.Error is empty.
    ''' </summary>
    Private Sub bgWorker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorkerKousin.RunWorkerCompleted

        Dim strErrMsg As String = ""


        Try
            ''異常終了なら
            If e.Error IsNot Nothing OrElse CInt(e.Result) = -255 Then
                ' Takes the form handle and strErrMsg; any e.Error message is then put in front of
                ' whatever text strErrMsg holds.
                FK01.FK01_FncToTopGamenEx(Me.Handle, strErrMsg)
                If e.Error IsNot Nothing Then
                    strErrMsg = e.Error.Message & ControlChars.CrLf & strErrMsg
                End If
            Else

                ' On success the panel matching m_curTaisyo is redrawn: the list when the list is
                ' current, otherwise the detail panel with an empty argument.
                If m_curTaisyo = enmTaisyo.Itiran Then
                    Call ShowItiranPanel()
                Else
                    Call ShowKobetuPanel("")
                End If

            End If

        Catch ex As Exception

            Dim tb As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)

            strErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf & _
                            tb.GetMethod().ReflectedType.ToString() & ControlChars.CrLf & _
                            tb.GetMethod.Name

        Finally

            ''ウェイトカーソル終了
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            ''指定があればここでメッセージ表示
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "商品登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
End Class
