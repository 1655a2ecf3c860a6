Partial Public Class FRM_M42_001
    Inherits MiteRio.FRM_COM01_001

#Region "メンバー変数(コントロール定義)"
#End Region

#Region " エラーチェック "
    ''' <summary>
    ''' Runs the form-specific checks before saving. It stops at the first failure and puts focus on
    ''' the offending control. It returns 0 only when every check passes; otherwise it returns -255.
    ''' Any text left in strErrMsg is shown once in Finally.
    ''' </summary>
    Private Function FncErrCheckKobetu() As Integer

        Dim strErrMsg As String = ""
        Dim intResult As Integer     'FncDatChk、UpdateDBのreturnした値
        Dim clsMst As CLS_M42_Sirsk
        clsMst = New CLS_M42_Sirsk(FK01.gcnnMain)

        ' This is the failure value by default. Every Exit Try, including a user answering No,
        ' leaves it in place, and only the end of the Try block sets 0.
        FncErrCheckKobetu = -255

        Try

            If lblMode.Text = "新規" Then
                ' A result of 0 means a supplier with this code was found, so it is a duplicate. A
                ' negative result exits with whatever message the call put in strErrMsg.
                intResult = clsMst.GetOneSirsk(txtCd.Text, strErrMsg, MstDef.defFindSiyoKbn.All)
                If intResult < 0 Then
                    Exit Try
                ElseIf intResult = 0 Then
                    strErrMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCr & vbLf & "同じｺｰﾄﾞで登録する事は出来ません。" & vbCr & vbLf & vbCr & vbLf & "画面に同じｺｰﾄﾞの仕入先が表示されていない場合は他の端末で登録された可能性があります。" & vbCr & vbLf & "一度、画面を閉じてから再度開いてください。"
                    ActiveControl = txtCd
                    Exit Try
                Else
                    ' -100 means the code exists with different upper and lower case. Other
                    ' negative results keep the message set by the call.
                    intResult = m_clsSirsk.CheckCd_Lower(txtCd.Text, strErrMsg)
                    If intResult < 0 Then
                        If intResult = -100 Then '大文字・小文字違い重複
                            strErrMsg = "大文字・小文字違いの同じコードが登録済みのため、このコードは登録できません"
                            ActiveControl = txtCd
                        End If
                        Exit Try
                    End If
                End If
            ElseIf lblMode.Text = "修正" Then
                ' This only applies when the parent flag is being cleared on a record saved as a
                ' parent. Clearing it is refused while other suppliers name this one as their
                ' payment destination.
                If chkOyaFl.Checked = False And m_clsSirsk.myData.OYA_FL = FKDef.genmOyaFl.Oya Then
                    Dim strShiyouTkSrk As String = ""
                    intResult = m_clsSirsk.FncCheckOyaSiyo(txtCd.Text, strShiyouTkSrk, strErrMsg)
                    If intResult < 0 Then
                        If intResult = -100 Then
                            strErrMsg = "この仕入先は" & vbNewLine &
                                strShiyouTkSrk & vbNewLine &
                                "で支払先に指定されています" & vbNewLine &
                                "他の仕入先から支払先に指定されている場合は支払先として「使用しない」にはできません"
                            ActiveControl = chkOyaFl
                        End If
                        Exit Try
                    End If
                End If

                ' A fee change only asks for confirmation, and No is the default button. Answering
                ' No leaves strErrMsg empty, so no message follows and the result stays -255.
                If txtFbTesuryo.Value <> m_clsSirsk.myData.FB_TESURYO Then
                    If MessageBox.Show(
                            "既に作成済みの支払伝票の振込手数料は再計算されません。" & vbCrLf &
                            "必要に応じて支払伝票を修正してください。" & vbCrLf &
                            "このまま続行してもよろしいですか？",
                            "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                        ActiveControl = txtFbTesuryo
                        Exit Try
                    End If
                End If
            End If


            ' Trim makes a name of only spaces count as empty.
            If Trim(txtNm1.Text) = "" Then
                strErrMsg = "仕入先名を入力して下さい。"
                ActiveControl = txtNm1
                Exit Try
            End If

            If Trim(txtRm.Text) = "" Then
                strErrMsg = "仕入先略名を入力して下さい。"
                ActiveControl = txtRm
                Exit Try
            End If

            If txtEigTntCd.Text = "" Then
                strErrMsg = "営業担当者を入力して下さい。"
                ActiveControl = txtEigTntCd
                Exit Try
            End If

            '親仕入先なら支払先は自分自身
            If chkOyaFl.Checked Then
                ' This overwrites the payment destination field on the form before saving. If an
                ' earlier check fails, the field is left as entered.
                txtSihskCd.Text = txtCd.Text
            Else
                If txtSihskCd.Text = "" Then
                    strErrMsg = "支払先を指定してください。"
                    ActiveControl = txtSihskCd
                    Exit Try
                End If
                ' A non-parent supplier may not name itself as payment destination. Self-payment
                ' is expressed only through the parent flag.
                If txtCd.Text = txtSihskCd.Text Then
                    strErrMsg = "この仕入先を支払先として使用する場合は「" & chkOyaFl.Text & "」をチェックONしてください" & vbCrLf & "別の仕入先を支払先にする場合は別コードの仕入先を支払先に指定してください"
                    ActiveControl = chkOyaFl
                    Exit Try
                End If
            End If

            ' This casts SelectedItem.Tag, so an empty combo selection throws. The Catch block
            ' then reports it as an error message.
            If radSimeTudo.Checked And CType(cboTaxProcFl.SelectedItem.Tag, Integer) = 0 Then
                strErrMsg = "都度支払の場合、税処理区分で支払時外税は選択できません"
                ActiveControl = cboTaxProcFl
                Exit Try
            End If

            ' Per the message, Tag 0 is the at-payment tax option and Genkake Tag 2 is cash. That
            ' pair is rejected.
            If CType(cboTaxProcFl.SelectedItem.Tag, Integer) = 0 And CType(cboGenkakeFl.SelectedItem.Tag, Integer) = 2 Then
                '支払時一括の場合、現金掛区分に現金は指定できない
                strErrMsg = "税処理区分が支払時一括の場合、現掛区分に現金は設定できません"
                ActiveControl = cboGenkakeFl
                Exit Try
            End If

            '親支払先の場合
            If chkOyaFl.Checked Then
                If radSimeTuki.Checked Then
                    '月１回払いの場合、回収方法１必須
                    If radSimeTuki.Checked And txtKaisyuCd1.Text = "" Then
                        strErrMsg = "決済方法を指定してください"
                        ActiveControl = txtKaisyuCd1
                        Exit Try
                    End If
                Else
                    '都度払いは回収方法２必須
                    If txtKaisyuCdTudo.Text = "" Then
                        strErrMsg = "決済方法を指定してください"
                        ActiveControl = txtKaisyuCdTudo
                        Exit Try
                    End If
                End If

                Dim strDataNM As String = ""
                ' The accounting-link codes are checked only for parent suppliers, only when that
                ' link is enabled, and only when the field is not blank. strDataNM receives the
                ' name of the other supplier that already uses the code.
                If m_canUseYayoi And Trim(txtYayoiHjo.Text) <> "" Then
                    intResult = m_clsSirsk.FncCheckYayoiHjo(txtCd.Text, txtYayoiHjo.Text, strDataNM, strErrMsg)
                    ' -100 means another supplier already uses the code. The user may accept
                    ' sharing it. Any other negative result exits with the message from the call.
                    If intResult = -100 Then
                        If MessageBox.Show("弥生補助「" & txtYayoiHjo.Text & "」は他の仕入先「" & strDataNM & "」で既に使用されていますがよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then
                            ActiveControl = txtYayoiHjo
                            Exit Try
                        End If
                    ElseIf intResult < 0 Then
                        Exit Try
                    End If
                End If
                If m_canUseBugyo_i And Trim(txtBugyoTorisk.Text) <> "" Then
                    intResult = m_clsSirsk.FncCheckBugyoTorisk(txtCd.Text, txtBugyoTorisk.Text, strDataNM, strErrMsg)
                    If intResult = -100 Then
                        If MessageBox.Show("奉行取引先「" & txtBugyoTorisk.Text & "」は他の仕入先「" & strDataNM & "」で既に使用されていますがよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then
                            ActiveControl = txtBugyoTorisk
                            Exit Try
                        End If
                    ElseIf intResult < 0 Then
                        Exit Try
                    End If
                End If
                If m_canUseDaijin And Trim(txtDaijinHjo.Text) <> "" Then
                    intResult = m_clsSirsk.FncCheckDaijinHjo(txtCd.Text, txtDaijinHjo.Text, strDataNM, strErrMsg)
                    If intResult = -100 Then
                        If MessageBox.Show("大臣補助「" & txtDaijinHjo.Text & "」は他の仕入先「" & strDataNM & "」で既に使用されていますがよろしいですか？", "仕入先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then
                            ActiveControl = txtDaijinHjo
                            Exit Try
                        End If
                    ElseIf intResult < 0 Then
                        Exit Try
                    End If
                End If

                'FB関連チェック
                If chkFbFl.Checked Then
                    If txtFbBankCd.Text.Trim = "" Then
                        strErrMsg = "FBデータを作成する場合は" & _
                            vbNewLine & "FB取引銀行番号を指定してください"
                        ActiveControl = txtFbBankCd
                        Exit Try
                    End If
                    If txtFbBankkn.Text.Trim = "" Then
                        strErrMsg = "FBデータを作成する場合は" & _
                            vbNewLine & "FB銀行カナを指定してください"
                        ActiveControl = txtFbBankkn
                        Exit Try
                    End If
                    If Com06_IsZenginString(txtFbBankkn.Text.Trim) = False Then
                        strErrMsg = "FB銀行カナに全銀ﾌｫｰﾏｯﾄで許可されていない文字が含まれています"
                        ActiveControl = txtFbBankkn
                        Exit Try
                    End If
                    If txtFbSitenCd.Text.Trim = "" Then
                        strErrMsg = "FBデータを作成する場合は" & _
                            vbNewLine & "FB銀行支店番号を指定してください"
                        ActiveControl = txtFbSitenCd
                        Exit Try
                    End If
                    If txtFbSitenKn.Text.Trim = "" Then
                        strErrMsg = "FBデータを作成する場合は" & _
                            vbNewLine & "FB銀行支店カナを指定してください"
                        ActiveControl = txtFbSitenKn
                        Exit Try
                    End If
                    If Com06_IsZenginString(txtFbSitenKn.Text.Trim) = False Then
                        strErrMsg = "FB銀行支店カナに全銀ﾌｫｰﾏｯﾄで許可されていない文字が含まれています"
                        ActiveControl = txtFbSitenKn
                        Exit Try
                    End If
                    If txtFbKozaNo.Text.Trim = "" Then
                        strErrMsg = "FBデータを作成する場合は" & _
                            vbNewLine & "FB口座番号を指定してください"
                        ActiveControl = txtFbKozaNo
                        Exit Try
                    End If
                    If txtFbKozaKn.Text.Trim = "" Then
                        strErrMsg = "FBデータを作成する場合は" & _
                            vbNewLine & "FB口座名義カナを指定してください"
                        ActiveControl = txtFbKozaKn
                        Exit Try
                    End If
                    If Com06_IsZenginString(txtFbKozaKn.Text.Trim) = False Then
                        strErrMsg = "FB口座名義カナに全銀ﾌｫｰﾏｯﾄで許可されていない文字が含まれています"
                        ActiveControl = txtFbKozaKn
                        Exit Try
                    End If

                End If
            End If


            FncErrCheckKobetu = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names this method rather
            ' than the frame where the exception was thrown.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf &
                st.GetMethod.ReflectedType.ToString & vbCrLf &
                st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                ' The form is re-enabled whenever a message is shown, so the user can correct the
                ' field that was given focus.
                Me.Enabled = True
                MessageBox.Show(strErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function
#End Region


End Class
