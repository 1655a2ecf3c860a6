' Shows context help for the product master form whenever keyboard focus enters one of its
' controls. Two Enter handlers cover separate sets of controls. The first serves the data-entry
' fields and passes a per-field number to ShowSetumei. The second serves the function-key buttons
' and the list search area, and writes fixed text straight into lblSetumei. Both find the focused
' control by comparing the sender's Name with each control's Name, and any handled control that
' has no matching Case leaves lblSetumei empty.
Option Explicit On

Imports GrapeCity.Win.Editors

Partial Public Class ProductMasterForm
    Inherits FRM_COM01_001

#Region "コントロールイベント"

    ''' <summary>
    ''' One handler serves every data-entry field, so the help mapping lives in a single Select. A
    ''' new field must be added both to this Handles list and to a Case below; otherwise entering it
    ''' falls to Case Else and clears the help text. txtHatuLotto, txtHgenTnkKomi and
    ''' txtHgenTnkKomiRent are subscribed here without a Case, so focusing them empties the label.
    ''' </summary>
    Private Sub txtCd_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        txtCd.Enter,
        txtNm1.Enter,
        txtNm2.Enter,
        Account.Enter,
        txtRm.Enter,
        cboHinSyuCd.Enter,
        InUseOnRadio.Enter,
        radSiyoOff.Enter,
        txtHinBnrCd1.Enter,
        txtHinBnrCd2.Enter,
        txtHinBnrCd3.Enter,
        txtComment.Enter,
        cboTaniNm.Enter,
        txtTaniJur.Enter,
        txtHinKbn1.Enter,
        txtHinKbn2.Enter,
        txtHinKbn3.Enter,
        txtHinKbn4.Enter,
        txtHinKbn5.Enter,
        BusinessCombo.Enter,
        cboHanBnrFl.Enter,
        cboZaikoYouhi.Enter,
        cboTuisekiFl.Enter,
        cboKngHsuFl.Enter,
        cboKakerituYouhi.Enter,
        cboGenkaHou.Enter,
        cboTanaHou.Enter,
        txtLeadTime.Enter,
        cboKazeiUricd.Enter,
        cboKazeiSircd.Enter,
        txtHiriSur.Enter,
        txtSirskCd.Enter,
        txtTokskCd.Enter,
        chkKariHjoFl.Enter,
        ExpenseFlagCheck.Enter,
        DeptDebitAccount.Enter,
        YayoiDebitAccount.Enter,
        txtdaijinKariKmk.Enter,
        DeptDebitSubsidiary.Enter,
        YayoiDebitSubsidiary.Enter,
        ExecDebitSubsidiary.Enter,
        txtSyutokuYmd.Enter,
        txtSyutokuKin.Enter,
        txtTaiyoNensu.Enter,
        txtHatuLotto.Enter,
        txtHgenTnkNuki.Enter,
        txtHgenTnkKomi.Enter,
        txtHuriTnkNuki.Enter,
        txtHuriTnkKomi.Enter,
        txtUriTnk1_Nuki.Enter,
        txtUriTnk1_Komi.Enter,
        txtUriTnk2_Nuki.Enter,
        txtUriTnk2_Komi.Enter,
        txtUriTnk3_Nuki.Enter,
        txtUriTnk3_Komi.Enter,
        txtUriTnk4_Nuki.Enter,
        txtUriTnk4_Komi.Enter,
        ReturnTankExcludedBox.Enter,
        txtHsirTnkKomi.Enter,
        txtHgenTnkNukiRent.Enter,
        txtHgenTnkKomiRent.Enter,
        txtHuriTnkNukiRent.Enter,
        txtHuriTnkKomiRent.Enter,
        txtUriTnk1_NukiRent.Enter,
        txtUriTnk1_KomiRent.Enter,
        txtUriTnk2_NukiRent.Enter,
        txtUriTnk2_KomiRent.Enter,
        txtUriTnk3_NukiRent.Enter,
        txtUriTnk3_KomiRent.Enter,
        txtUriTnk4_NukiRent.Enter,
        txtUriTnk4_KomiRent.Enter,
        txtHsirTnkNukiRent.Enter,
        txtHsirTnkKomiRent.Enter,
        txtZaikoTnkNuki.Enter,
        txtMessonTnkNuki.Enter,
        txtMessonTnkKomi.Enter,
        txtBikou.Enter,
        txtBikou2.Enter,
        txtBikou3.Enter

        ' Matching is by Name string, so each control name must be unique on the form. The cast
        ' holds because every subscribed sender is a Control. The first argument to ShowSetumei is
        ' 0 for every field; only the second number varies, and several fields reuse the same one.
        Select Case CType(sender, System.Windows.Forms.Control).Name
            Case txtCd.Name : ShowSetumei(0, 3)
            ' Besides the help text, entering txtNm1 points the GrapeCity ImeComp reading-string
            ' output at Account. The reading captured from IME input while typing the name is
            ' therefore written into Account. This is reapplied on every entry into txtNm1.
            Case txtNm1.Name : ShowSetumei(0, 4) : ImeComp.SetReadingStringOutput(txtNm1, New ReadingStringOutput(Account))
            Case txtNm2.Name : ShowSetumei(0, 5)
            Case Account.Name : ShowSetumei(0, 6)
            Case txtRm.Name : ShowSetumei(0, 7)
            Case cboHinSyuCd.Name : ShowSetumei(0, 9)
            ' Both radio buttons of this choice show the same help, number 93.
            Case InUseOnRadio.Name : ShowSetumei(0, 93)
            Case radSiyoOff.Name : ShowSetumei(0, 93)
            Case txtHinBnrCd1.Name : ShowSetumei(0, 10)
            Case txtHinBnrCd2.Name : ShowSetumei(0, 12)
            Case txtHinBnrCd3.Name : ShowSetumei(0, 14)
            Case txtGazoPath.Name : ShowSetumei(0, 18)
            Case txtComment.Name : ShowSetumei(0, 19)
            Case cboTaniNm.Name : ShowSetumei(0, 16)
            Case txtTaniJur.Name : ShowSetumei(0, 17)
            ' The five txtHinKbn fields all share help number 20.
            Case txtHinKbn1.Name : ShowSetumei(0, 20)
            Case txtHinKbn2.Name : ShowSetumei(0, 20)
            Case txtHinKbn3.Name : ShowSetumei(0, 20)
            Case txtHinKbn4.Name : ShowSetumei(0, 20)
            Case txtHinKbn5.Name : ShowSetumei(0, 20)
            Case BusinessCombo.Name : ShowSetumei(0, 26)
            Case cboHanBnrFl.Name : ShowSetumei(0, 28)
            Case cboZaikoYouhi.Name : ShowSetumei(0, 30)
            Case cboTuisekiFl.Name : ShowSetumei(0, 33)
            Case cboKngHsuFl.Name : ShowSetumei(0, 35)
            Case cboKakerituYouhi.Name : ShowSetumei(0, 37)
            Case cboGenkaHou.Name : ShowSetumei(0, 39)
            Case cboTanaHou.Name : ShowSetumei(0, 41)
            Case cboKazeiUricd.Name : ShowSetumei(0, 43)
            Case cboKazeiSircd.Name : ShowSetumei(0, 45)
            Case txtHiriSur.Name : ShowSetumei(0, 46)
            Case txtLeadTime.Name : ShowSetumei(0, 47)
            Case ExpenseFlagCheck.Name : ShowSetumei(0, 48)
            Case DeptDebitAccount.Name : ShowSetumei(0, 49)
            Case txtdaijinKariKmk.Name : ShowSetumei(0, 50)
            Case YayoiDebitAccount.Name : ShowSetumei(0, 51)
            Case chkKariHjoFl.Name : ShowSetumei(0, 52)
            Case DeptDebitSubsidiary.Name : ShowSetumei(0, 53)
            Case ExecDebitSubsidiary.Name : ShowSetumei(0, 54)
            Case YayoiDebitSubsidiary.Name : ShowSetumei(0, 55)
            Case txtTokskCd.Name : ShowSetumei(0, 56)
            Case txtSirskCd.Name : ShowSetumei(0, 58)
            Case txtSyutokuYmd.Name : ShowSetumei(0, 60)
            Case txtSyutokuKin.Name : ShowSetumei(0, 61)
            Case txtTaiyoNensu.Name : ShowSetumei(0, 62)
            ' From here the price fields mostly come in Nuki/Komi pairs that share one number. For
            ' example, txtUriTnk1_Nuki and txtUriTnk1_Komi both pass 66, while txtHgenTnkNuki
            ' alone passes 63.
            Case txtHgenTnkNuki.Name : ShowSetumei(0, 63)
            Case txtHuriTnkNuki.Name : ShowSetumei(0, 64)
            Case txtHuriTnkKomi.Name : ShowSetumei(0, 64)
            Case txtUriTnk1_Nuki.Name : ShowSetumei(0, 66)
            Case txtUriTnk1_Komi.Name : ShowSetumei(0, 66)
            Case txtUriTnk2_Nuki.Name : ShowSetumei(0, 68)
            Case txtUriTnk2_Komi.Name : ShowSetumei(0, 68)
            Case txtUriTnk3_Nuki.Name : ShowSetumei(0, 70)
            Case txtUriTnk3_Komi.Name : ShowSetumei(0, 70)
            Case txtUriTnk4_Nuki.Name : ShowSetumei(0, 72)
            Case txtUriTnk4_Komi.Name : ShowSetumei(0, 72)
            ' ReturnTankExcludedBox shares number 74 with txtHsirTnkKomi.
            Case ReturnTankExcludedBox.Name : ShowSetumei(0, 74)
            Case txtHsirTnkKomi.Name : ShowSetumei(0, 74)
            Case txtHgenTnkNukiRent.Name : ShowSetumei(0, 76)
            Case txtHuriTnkNukiRent.Name : ShowSetumei(0, 77)
            Case txtHuriTnkKomiRent.Name : ShowSetumei(0, 77)
            Case txtUriTnk1_NukiRent.Name : ShowSetumei(0, 79)
            Case txtUriTnk1_KomiRent.Name : ShowSetumei(0, 79)
            Case txtUriTnk2_NukiRent.Name : ShowSetumei(0, 81)
            Case txtUriTnk2_KomiRent.Name : ShowSetumei(0, 81)
            Case txtUriTnk3_NukiRent.Name : ShowSetumei(0, 83)
            Case txtUriTnk3_KomiRent.Name : ShowSetumei(0, 83)
            Case txtUriTnk4_NukiRent.Name : ShowSetumei(0, 85)
            Case txtUriTnk4_KomiRent.Name : ShowSetumei(0, 85)
            Case txtHsirTnkNukiRent.Name : ShowSetumei(0, 87)
            Case txtHsirTnkKomiRent.Name : ShowSetumei(0, 87)
            Case txtMessonTnkNuki.Name : ShowSetumei(0, 89)
            Case txtMessonTnkKomi.Name : ShowSetumei(0, 89)
            Case txtZaikoTnkNuki.Name : ShowSetumei(0, 91)
            Case txtBikou.Name : ShowSetumei(0, 94)
            Case txtBikou2.Name : ShowSetumei(0, 95)
            Case txtBikou3.Name : ShowSetumei(0, 96)
            ' Any subscribed control without a Case lands here, and the label is emptied so no
            ' help from the previously focused control remains.
            Case Else : lblSetumei.Text = ""
        End Select
    End Sub

    ''' <summary>
    ''' A second handler covers the function-key buttons and the list search controls. Unlike the
    ''' field handler, it writes literal text to lblSetumei directly instead of going through
    ''' ShowSetumei.
    ''' </summary>
    Private Sub btnF5_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        btnF5.Enter,
        btnF6.Enter,
        btnF7.Enter,
        btnF8.Enter,
        btnF9.Enter,
        btnF10.Enter,
        btnF11.Enter,
        btnF12.Enter,
        cboItiranJigyou.Enter,
        radSearchCd.Enter,
        radSearchNm.Enter,
        radSearchKm.Enter,
        txtJoken.Enter,
        btnHyoji.Enter,
        btnJokenSyosai.Enter

        Select Case CType(sender, System.Windows.Forms.Control).Name
            Case btnF5.Name : lblSetumei.Text = "【登録】入力内容を保存します"
            Case btnF6.Name : lblSetumei.Text = "【取消】入力内容を破棄して初期表示に戻ります"
            ' btnF7 gets an empty message, the same result as Case Else.
            Case btnF7.Name : lblSetumei.Text = ""
            ' The message is built from btnF8's caption at the moment of focus. Whatever text
            ' btnF8 shows is echoed twice, as the bracketed label and as the target display mode,
            ' so changing the caption changes this help with no edit here.
            Case btnF8.Name : lblSetumei.Text = "【" & btnF8.Text & "】表示方法を" & btnF8.Text & "に変更します"
            Case btnF9.Name : lblSetumei.Text = "【削除】表示中の商品を削除します"
            Case btnF10.Name : lblSetumei.Text = "【印刷、出力】商品の印刷、エクセル出力、テキスト出力します"
            Case btnF11.Name : lblSetumei.Text = "【複写】現在選択中の商品を新規商品に複写します"
            Case btnF12.Name : lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"
            Case cboItiranJigyou.Name : lblSetumei.Text = "【事業所】指定した事業所で絞り込みます"
            Case radSearchCd.Name : lblSetumei.Text = "【コード】コードを指定して絞り込みます。あいまい検索します"
            Case radSearchNm.Name : lblSetumei.Text = "【名称】名称を指定して絞り込みます。名称１と２をあいまい検索します"
            Case radSearchKm.Name : lblSetumei.Text = "【カナ】カナを指定して絞り込みます。あいまい検索します"
            Case txtJoken.Name : lblSetumei.Text = "【絞込条件】絞り込む文字を入力してください"
            Case btnHyoji.Name : lblSetumei.Text = "【表示】クリックすると指定した条件で一覧表示します"
            ' btnJokenSyosai is subscribed but has no Case, so entering it clears the label.
            Case Else : lblSetumei.Text = ""
        End Select
    End Sub

#End Region


End Class
