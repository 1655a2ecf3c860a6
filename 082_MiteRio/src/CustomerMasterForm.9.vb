Partial Public Class CustomerMasterForm
    Inherits BaseForm

    '一覧入力時の奉行取引先有効チェック
    Private Function ErrCheckItiranBugyoTorisk(ByVal PI_RowIdx As Integer, ByRef PI_HjoList As List(Of hjoCheck)) As Integer
        Dim errMsg As String = ""
        Dim intFuncKekka As Integer

        Dim userName As String = ""
        Dim userIdx As Integer
        ' Returns 0 only when the code is free or the user accepts the reuse. A declined reuse, a
        ' failed check or an exception returns -255.
        Dim FncRtn As Integer = -255

        Try
            Dim sheet As FarPoint.Win.Spread.SheetView = spdMaster.ActiveSheet

            ' A fresh object is assigned on every call, so the field describes only the row now
            ' being checked.
            m_targetHjo = New hjoCheck
            m_targetHjo.hjoCd = sheet.Cells(PI_RowIdx, 63).Text
            m_targetHjo.rowIdx = PI_RowIdx

            '内容をチェック
            intFuncKekka = m_clsToksk.FncCheckBugyoTorisk(sheet.Cells(PI_RowIdx, m_cdCol).Text, m_targetHjo.hjoCd, userName, errMsg)

            ' -100 means another customer already holds the code, and userName names that
            ' customer. Any other negative result ends the check with whatever message errMsg
            ' holds.
            If intFuncKekka = -100 Then
                '別の得意先で使用されている
                Me.Enabled = True
                Me.ActiveControl = spdMaster
                ShowEditor(PI_RowIdx, 63)
                Dim rtn As Windows.Forms.DialogResult
                rtn = MessageBox.Show("奉行取引先「" & m_targetHjo.hjoCd & "」は他の得意先「" & userName & "」で既に使用されていますがよろしいですか？",
                                "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                ' Button2 is the default, so pressing Enter answers No. On No the form stays
                ' enabled with the editor open on this cell, and the function returns -255. Only
                ' Yes closes the editor and disables the form again.
                If rtn = Windows.Forms.DialogResult.No Then
                    Exit Try
                End If
                HideEditor(True)

                Me.Enabled = False
            ElseIf intFuncKekka < 0 Then
                Exit Try
            Else
                '=== 他の行で使用されているかをチェック ===
                userIdx = PI_HjoList.FindIndex(AddressOf FindSameHjoIdx)
                If userIdx <> -1 Then
                    '別の得意先で使用されている
                    userName = sheet.Cells(PI_HjoList(userIdx).rowIdx, enmCol.Cd).Text & " " & sheet.Cells(PI_HjoList(userIdx).rowIdx, enmCol.Nm1).Text

                    Me.Enabled = True
                    Me.ActiveControl = spdMaster
                    Call ShowEditor(PI_RowIdx, 63)
                    Dim rtn As Windows.Forms.DialogResult
                    rtn = MessageBox.Show("奉行取引先「" & m_targetHjo.hjoCd & "」は他の得意先「" & userName & "」で既に使用されていますがよろしいですか？",
                                    "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                    If rtn = Windows.Forms.DialogResult.No Then
                        Exit Try
                    End If
                    HideEditor(True)

                    Me.Enabled = False

                End If
            End If

            sheet = Nothing
            'OK
            FncRtn = 0

        Catch ex As Exception
            ' GetFrame(0) of a trace built here is this method, so the message names the class and
            ' method that failed.
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            errMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return FncRtn
    End Function

    '一覧入力時の大臣補助有効チェック
    Private Function ErrCheckItiranDaijinHjo(ByVal PI_RowIdx As Integer, ByRef PI_HjoList As List(Of hjoCheck)) As Integer
        ' This mirrors the Bugyo row check but uses column 64 for both the code and the editor, so
        ' keep the two methods in step.
        Dim errMsg As String = ""
        Dim intFuncKekka As Integer

        Dim userName As String = ""
        Dim userIdx As Integer
        Dim FncRtn As Integer = -255

        Try
            Dim sheet As FarPoint.Win.Spread.SheetView = spdMaster.ActiveSheet

            m_targetHjo = New hjoCheck
            m_targetHjo.hjoCd = sheet.Cells(PI_RowIdx, 64).Text
            m_targetHjo.rowIdx = PI_RowIdx

            '内容をチェック
            intFuncKekka = m_clsToksk.FncCheckDaijinHjo(sheet.Cells(PI_RowIdx, m_cdCol).Text, m_targetHjo.hjoCd, userName, errMsg)

            If intFuncKekka = -100 Then
                '別の得意先で使用されている
                Me.Enabled = True
                Me.ActiveControl = spdMaster
                ShowEditor(PI_RowIdx, 64)
                Dim rtn As Windows.Forms.DialogResult
                rtn = MessageBox.Show("大臣補助「" & m_targetHjo.hjoCd & "」は他の得意先「" & userName & "」で既に使用されていますがよろしいですか？",
                                "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                ' Button2 is the default here as well, so pressing Enter declines. The form then
                ' stays enabled with the editor open.
                If rtn = Windows.Forms.DialogResult.No Then
                    Exit Try
                End If
                HideEditor(True)

                Me.Enabled = False
            ElseIf intFuncKekka < 0 Then
                Exit Try
            Else
                '=== 他の行で使用されているかをチェック ===
                userIdx = PI_HjoList.FindIndex(AddressOf FindSameHjoIdx)
                If userIdx <> -1 Then
                    '別の得意先で使用されている
                    userName = sheet.Cells(PI_HjoList(userIdx).rowIdx, enmCol.Cd).Text & " " & sheet.Cells(PI_HjoList(userIdx).rowIdx, enmCol.Nm1).Text

                    Me.Enabled = True
                    Me.ActiveControl = spdMaster
                    Call ShowEditor(PI_RowIdx, 64)
                    Dim rtn As Windows.Forms.DialogResult
                    rtn = MessageBox.Show("大臣補助「" & m_targetHjo.hjoCd & "」は他の得意先「" & userName & "」で既に使用されていますがよろしいですか？",
                                    "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                    If rtn = Windows.Forms.DialogResult.No Then
                        Exit Try
                    End If
                    HideEditor(True)

                    Me.Enabled = False
                End If
            End If

            sheet = Nothing
            'OK
            FncRtn = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            errMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If errMsg <> "" Then
                MessageBox.Show(errMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return FncRtn
    End Function

    '詳細入力時のエラーチェックを行う
    Private Function FncErrCheckKobetu() As Integer
        Dim errMsg As String = ""
        Dim intFuncKekka As Integer
        ' This separate instance on the main connection is used only for the duplicate lookup. All
        ' other checks go through m_clsToksk.
        Dim clsToksk As New CLS_M32_Toksk(AppCore.gcnnMain)

        ' Returns 0 when every check passes. Otherwise it returns -255, shows the message, and
        ' puts focus on the field to correct where one applies.
        Dim FncRtn As Integer = -255
        Try
            '入力項目のチェックを行う
            If lblMode.Text = "新規" Then
                '新規の場合は既存データがないか唯一チェック
                intFuncKekka = clsToksk.GetOneToksk(txtCd.Text, errMsg, MasterDefinitions.defFindSiyoKbn.All)
                ' A result of 0 means a record with this code already exists under any usage
                ' state, so the code is taken. A positive result lets the new code through.
                If intFuncKekka < 0 Then
                    Exit Try
                ElseIf intFuncKekka = 0 Then
                    '既に使用されている場合
                    errMsg = "指定されたｺｰﾄﾞは既に登録されています。" & vbCrLf &
                        "同じｺｰﾄﾞで登録する事は出来ません。" & vbCrLf &
                        vbCrLf &
                        "画面に同じｺｰﾄﾞの得意先が表示されていない場合は他の端末で登録された可能性があります。" & vbCrLf &
                        "一度、画面を閉じてから再度開いてください。"

                    Me.ActiveControl = txtCd
                    Exit Try
                End If

                ' Codes that differ only in letter case are refused as well. Any other negative
                ' result stops the check with the message the call left.
                intFuncKekka = m_clsToksk.CheckCd_Lower(txtCd.Text, errMsg)
                If intFuncKekka < 0 Then
                    If intFuncKekka = -100 Then
                        errMsg = "大文字・小文字違いの同じコードが登録済みのため、このコードは登録できません"
                        Me.ActiveControl = txtCd
                    End If

                    Exit Try
                End If

            ElseIf lblMode.Text = "修正" AndAlso (chkOyaFl.Checked = False And m_clsToksk.myData.OYA_FL = AppDefinitions.genmOyaFl.Oya) Then
                '========================================================
                '得意先が請求先に設定されていないかチェック
                '※請求先の場合、去年先区分を変更するとデータ不整合になるため
                '========================================================
                Dim toksk As String = ""
                ' An existing parent cannot have its billing-parent flag turned off while other
                ' customers still bill to it. toksk receives those customers for the message.
                intFuncKekka = m_clsToksk.FncCheckOyaSiyo(txtCd.Text, toksk, errMsg)
                If intFuncKekka < 0 Then
                    If intFuncKekka = -100 Then
                        errMsg = "この得意先は" & vbCrLf &
                            toksk & vbCrLf &
                            "で請求先に指定されています" & vbCrLf &
                            "他の得意先から請求先に指定されている場合は請求先として「使用しない」にはできません"
                        Me.ActiveControl = chkOyaFl
                    End If
                    Exit Try
                End If
            End If

            '必須項目が未入力の場合はエラー
            If Trim(txtNm1.Text) = "" Then
                errMsg = "得意先名を入力して下さい。"
                Me.ActiveControl = txtNm1
                Exit Try
            End If
            If Trim(txtRm.Text) = "" Then
                errMsg = "得意先略名を入力して下さい。"
                Me.ActiveControl = txtRm
                Exit Try
            End If
            If txtEigTntCd.Text = "" Then
                errMsg = "営業担当者を入力して下さい。"
                Me.ActiveControl = txtEigTntCd
                Exit Try
            End If
            If chkOyaFl.Checked = True Then
                ' A billing parent is its own billing parent, so this field is overwritten before
                ' the remaining checks run, even if one of them fails later.
                txtSeqskCd.Text = txtCd.Text
            Else
                ' A customer that is not a parent must name a different customer as its billing
                ' parent. Its own code is refused.
                If txtSeqskCd.Text = "" Then
                    errMsg = "請求先を指定してください。"
                    Me.ActiveControl = txtSeqskCd
                    Exit Try
                ElseIf txtCd.Text = txtSeqskCd.Text Then
                    errMsg = "この得意先を請求先として使用する場合は「" & chkOyaFl.Text & "」をチェックONしてください" & vbCrLf &
                        "別の得意先を請求先にする場合は別コードの得意先を請求先に指定してください"
                    Me.ActiveControl = chkOyaFl
                    Exit Try
                End If
            End If

            ' 'And' evaluates both sides, so the tax combo's Tag is read even when the
            ' per-delivery radio is off.
            If radSimeTudo.Checked = True And CInt(cboTaxProcFl.SelectedItem.Tag) = genmTaxProcFl.SeiqSoto Then
                errMsg = "都度請求の場合、税処理区分で請求時外税は選択できません"
                Me.ActiveControl = cboTaxProcFl
                Exit Try
            End If

            If CInt(cboTaxProcFl.SelectedItem.Tag) = genmTaxProcFl.SeiqSoto And CInt(cboGenkakeFl.SelectedItem.Tag) = genmGenKakeFl.Cash Then
                errMsg = "税処理区分が請求時一括の場合、現掛区分に現金は設定できません"
                Me.ActiveControl = cboGenkakeFl
                Exit Try
            End If

            '========================================================================
            If chkOyaFl.Checked = True Then
                '親の場合はいろいろチェックする
                '月締の回収方法は必ず入力
                '都度請求の場合は都度時の回収方法は必ず入力
                '中間・本決算は、月は必ず入力
                If cboChuketM.SelectedIndex <> 0 Then
                    '中間を入れた場合は必ず日も入れてもらう
                    If cboChuketD.SelectedIndex = 0 Then
                        errMsg = "中間決算日を指定してください"
                        Me.ActiveControl = cboChuketD
                        Exit Try
                    End If
                Else
                    ' With no month chosen, the day is cleared so that a leftover day is not kept
                    ' with an empty month.
                    Me.cboChuketD.SelectedIndex = 0
                End If

                If cboHonketM.SelectedIndex <> 0 Then
                    '本決算を入れた場合は必ず日も入れてもらう
                    If cboHonketD.SelectedIndex = 0 Then
                        errMsg = "本決算日を指定してください"
                        Me.ActiveControl = cboHonketD
                        Exit Try
                    End If
                Else
                    Me.cboHonketD.SelectedIndex = 0
                End If

                ' Index 0 is the unset entry, so the month clash check applies only when both
                ' months are chosen.
                If cboChuketM.SelectedIndex <> 0 And cboHonketM.SelectedIndex <> 0 Then
                    If cboChuketM.SelectedIndex = cboHonketM.SelectedIndex Then
                        errMsg = "中間決算と本決算の月が同じです。別の月を指定してください"
                        Me.ActiveControl = cboChuketM
                        Exit Try
                    End If
                End If

                ' The monthly and per-delivery collection codes are required for every parent,
                ' whatever its billing mode.
                If txtKaisyuCd1.Text = "" Then
                    errMsg = "月締めの回収方法を指定してください"
                    Me.ActiveControl = txtKaisyuCd1
                    Exit Try
                End If
                If txtKaisyuCdTudo.Text = "" Then
                    errMsg = "都度請求の回収方法を指定してください"
                    Me.ActiveControl = txtKaisyuCdTudo
                    Exit Try
                End If
                ' Testing the closing day here gives the same result as testing the month. The
                ' steps above force the day to 0 when the month is 0, and they demand a day when
                ' the month is set.
                If cboChuketD.SelectedIndex <> 0 And txtChuketKaisyuCd.Text = "" Then
                    errMsg = "中間決算の回収方法を指定してください"
                    Me.ActiveControl = txtChuketKaisyuCd
                    Exit Try
                End If
                If cboHonketM.SelectedIndex <> 0 And txtHonketKaisyuCd.Text = "" Then
                    errMsg = "本決算の回収方法を指定してください"
                    Me.ActiveControl = txtHonketKaisyuCd
                    Exit Try
                End If

                '弥生補助チェック
                Dim birInUseName As String = ""
                If m_canUseYayoi = True And Trim(AccountingCodeBox.Text) <> "" Then
                    intFuncKekka = m_clsToksk.FncCheckYayoiHjo(txtCd.Text, AccountingCodeBox.Text, birInUseName, errMsg)
                    ' Unlike the grid checks, these questions default to Yes and do not touch the
                    ' form's Enabled state. Answering No moves focus to the code in question.
                    If intFuncKekka = -100 Then
                        If MessageBox.Show("弥生補助「" & AccountingCodeBox.Text & "」は他の得意先「" & birInUseName & "」で既に使用されていますがよろしいですか？",
                                        "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                            Me.ActiveControl = AccountingCodeBox
                            Exit Try
                        End If
                    ElseIf intFuncKekka < 0 Then
                        Exit Try
                    End If
                End If

                '奉行取引先
                If m_canUseBugyo_i = True And Trim(txtBugyoTorisk.Text) <> "" Then
                    intFuncKekka = m_clsToksk.FncCheckBugyoTorisk(txtCd.Text, txtBugyoTorisk.Text, birInUseName, errMsg)
                    If intFuncKekka = -100 Then
                        If MessageBox.Show("奉行取引先「" & txtBugyoTorisk.Text & "」は他の得意先「" & birInUseName & "」で既に使用されていますがよろしいですか？",
                                        "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                            Me.ActiveControl = txtBugyoTorisk
                            Exit Try
                        End If
                    ElseIf intFuncKekka < 0 Then
                        Exit Try
                    End If
                End If

                '大臣補助
                If m_canUseDaijin = True And Trim(txtDaijinHjo.Text) <> "" Then
                    intFuncKekka = m_clsToksk.FncCheckDaijinHjo(txtCd.Text, txtDaijinHjo.Text, birInUseName, errMsg)
                    If intFuncKekka = -100 Then
                        If MessageBox.Show("大臣補助「" & txtDaijinHjo.Text & "」は他の得意先「" & birInUseName & "」で既に使用されていますがよろしいですか？",
                                        "得意先登録", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                            Me.ActiveControl = txtDaijinHjo
                            Exit Try
                        End If
                    ElseIf intFuncKekka < 0 Then
                        Exit Try
                    End If
                End If

                '与信臨時終了日は与信通常終了日より前の日付でないとOKにしない
                If Trim(txtYsn_t_day.Text) <> "" AndAlso Trim(txtYsn_r_day.Text) <> "" AndAlso
                    Trim(txtYsn_t_day.Text) <= Trim(txtYsn_r_day.Text) Then
                    errMsg = "与信臨時終了日には、与信通常終了日より前の日付を指定してください"
                    Me.ActiveControl = txtYsn_r_day
                    Exit Try
                End If

                '請求一覧表の弥生対応等でチェック
                If chkJidoHikiYouhi.Checked = True Then
                    '自動引落「使用する」場合はチェック

                    '引落口座のチェック
                    If radJidoHikiKozaFl_KozaCd.Checked = True Then
                        '取引口座使用
                        If txtKozaCd.Text.Trim = "" Then
                            errMsg = "振替依頼で引落の口座に取引口座を使用する場合は取引口座を指定してください"
                            Me.ActiveControl = txtKozaCd
                            Exit Try
                        End If
                    Else
                        If txtJidoBankCd.Text.Trim = "" OrElse txtJidoBankNm.Text.Trim = "" OrElse txtJidoSitenCd.Text.Trim = "" OrElse txtJidoSitenNm.Text.Trim = "" _
                         OrElse txtJidoKozaNo.Text.Trim = "" OrElse txtJidoMeigi.Text.Trim = "" Then
                            errMsg = "引落口座の情報が抜けています。引落銀行コード～引落口座名義まで全て指定してください"
                            Me.ActiveControl = txtJidoBankCd
                            Exit Try
                        End If

                        ' Lengths are counted after trimming, so "0001 " passes the four-digit
                        ' check. The characters themselves are not checked here.
                        If txtJidoBankCd.Text.Trim.Length <> 4 Then
                            errMsg = "引落口座の銀行ｺｰﾄﾞは" & 4 & "桁を指定してください"
                            Me.ActiveControl = txtJidoBankCd
                            Exit Try
                        End If
                        If txtJidoSitenCd.Text.Trim.Length <> 3 Then
                            errMsg = "引落口座の支店ｺｰﾄﾞは" & 3 & "桁を指定してください"
                            Me.ActiveControl = txtJidoSitenCd
                            Exit Try
                        End If
                        If txtJidoKozaNo.Text.Trim.Length <> 7 Then
                            errMsg = "引落口座の口座番号は" & 7 & "桁を指定してください"
                            Me.ActiveControl = txtJidoKozaNo
                            Exit Try
                        End If
                    End If

                    ' Indexes 1 and 2 are always skipped. Every index that is not skipped sets
                    ' obj, so GetKaisyu never runs with obj unset.
                    For intLop As Integer = 0 To 5
                        '0:月締め,3:中間決算,4:本決算,5:都度請求
                        '各締め毎に回収方法を指定していれば回収種別のチェック
                        Dim obj As Control = Nothing
                        Select Case intLop
                            Case 0
                                '月締めの場合、締日があれば回収コードが必須
                                If CInt(cboSimeYmd1.Text) = 0 Then
                                    Continue For
                                Else
                                    obj = txtKaisyuCd1
                                End If
                            Case 1
                                Continue For
                            Case 2
                                Continue For
                            Case 3
                                '中間決算
                                '日付選択されていたら回収コードが必須
                                If cboChuketM.Text.Trim = "" Then
                                    Continue For
                                Else
                                    obj = txtChuketKaisyuCd
                                End If
                            Case 4
                                '本決算
                                '日付選択されていたら回収コードが必須
                                If cboHonketM.Text.Trim = "" Then
                                    Continue For
                                Else
                                    obj = txtHonketKaisyuCd
                                End If
                            Case 5
                                '都度ラジオチェックされていたら必須
                                If radSimeTudo.Checked = False Then
                                    Continue For
                                Else
                                    obj = txtKaisyuCdTudo
                                End If
                        End Select

                        '紐ずく回収方法が１行の自振・口振であるか
                        Dim listKaisyu As New List(Of CLS_M23_Kaisyu.gtypKaisyu)
                        ' Every collection code tied to an active closing must resolve to exactly
                        ' one line, and that line must be of the Koufuri type. A failed lookup
                        ' replaces errMsg with a generic message.
                        intFuncKekka = m_clsKaisyu.GetKaisyu(listKaisyu, errMsg, obj.Text.Trim, 0)
                        If intFuncKekka <> 0 Then
                            errMsg = "回収方法マスタのチェックに失敗しました"
                            Me.ActiveControl = obj
                            Exit Try
                        End If
                        If listKaisyu.Count > 1 Then
                            errMsg = "振替依頼する得意先の場合、回収方法コードには回収方法が１行のみのコードを指定してください"
                            Me.ActiveControl = obj
                            Exit Try
                        Else
                            If listKaisyu(0).KAISYU_SYU_FL_1 <> AppDefinitions.genmKaisyuSyuFl.Koufuri Then
                                errMsg = "振替依頼する得意先の場合、回収種別が「口振」の回収方法コードを指定してください"
                                Me.ActiveControl = obj
                                Exit Try
                            End If
                        End If
                    Next
                End If

                '奉行M・鉄人はOK　不要
            End If

            'OK!
            FncRtn = 0

        Catch ex As Exception
            Dim st As StackTrace = New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            errMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If errMsg <> "" Then
                ' The form is re-enabled only when a message is shown. On success its Enabled
                ' state is left as it was.
                Me.Enabled = True
                MessageBox.Show(errMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return FncRtn
    End Function


End Class
