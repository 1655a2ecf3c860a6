' Turns the slip currently on screen (the copy source) into an unsaved new slip, using the new
' customer, tax-processing, cash/credit and closing-type settings held in g_CopySetting.
' SubModeCopyAdd_2 numbers a new slip, loads the new customer into m_Toksk, moves the header from
' m_UriOld into m_UriNew, and clears the identifiers that tie it to the source. Amounts, dates and
' slip kinds are recalculated only for the settings that changed. It then redraws the header,
' Spread and totals and ends in MyMode.Add_2. Any failing step exits early; the Finally block
' switches the screen to MyMode.InitErr and shows the messages.
Imports FarPoint.Win.Spread                     'Enter_ChangeCell,Leave_ChangeCell処理で使用
Imports GrapeCity.Win.Editors

Partial Public Class FRM_D11_001
    Inherits FRM_COM01_001

    '------------------------------------------------------------------------------------------
    '　定数宣言
    '------------------------------------------------------------------------------------------

    '--------------------------------------------------------------------------
    'Validating処理内で更新する変数群
    '--------------------------------------------------------------------------

End Class


#Region "複写追加モードの処理"
Partial Public Class FRM_D11_001
    ''' <summary>
    ''' Every helper result is checked, and any non-zero (or for some calls negative) return leaves
    ''' with Exit Sub. strMsg, filled by the helpers or the Catch block, is shown once in Finally.
    ''' </summary>
    Private Sub SubModeCopyAdd_2()
        Dim intRtn As Integer                           '汎用関数戻り値
        Dim strMsg As String = ""                       'ユーザーエラーメッセージ
        Dim objFocused As Control = Nothing             'Focusedエラー時の退避用
        Dim strNewDenNo As String = ""                  '新規な伝票番号(再表示に使用)
        ' Passed to PullOutTaxInfoFromBdList_ForCopyAdd, which is called only when neither the
        ' customer nor the tax processing changed. When True near the end, the tax total is
        ' rebuilt from m_TaxLineOldData.
        Dim bNeedTaxRecalc As Boolean = False           '伝票データ行から消費税計を再集計する必要性の有無
        ' Set True only as the last step of the Try block. Any Exit Sub or exception leaves it
        ' False, so Finally puts the screen into InitErr and shows the restart message.
        Dim bFinished As Boolean = False                '処理完了フラグ

        Try
            ' The form is disabled so the user cannot type into half-filled fields. Finally
            ' re-enables it on every path, including early exits.
            Me.Enabled = False
            'エラーラベルをいったんリセット
            HensuuClear_On_DataInput()

            '採番の実施(伝票番号についてのみ）
            '---------------------------------
            intRtn = FK01.FK01_GetSaiban(
                                False,
                                "5",
                                m_UriOld.DEN_YMD,
                                m_Saiban.SAIBANHOU,
                                m_Saiban.DATA_NO,
                                m_Saiban.DEN_NO,
                                strMsg,
                                m_Saiban.MIN_NO,
                                m_Saiban.MAX_NO
                                )
            ' A numbering failure stops the copy before any field changes. The screen still ends
            ' in InitErr because bFinished is False.
            If intRtn <> 0 Then
                Exit Sub
            End If
            ' A new slip number is shown only when the numbering method is not manual entry
            ' (Nyuryoku). With manual entry the field is left blank for the user to fill in.
            If m_Saiban.SAIBANHOU <> FKDef.genmSaibanHou.Nyuryoku Then
                strNewDenNo = m_Saiban.DEN_NO
            End If

            With g_CopySetting
                '画面表示項目への反映
                '----------------------------------
                txtDenNo.Text = strNewDenNo
                ' Modified is reset after each value set in code, so these values count as
                ' unedited rather than as user input.
                txtDenNo.Modified = False
                txtJyuNo.Text = ""
                txtJyuNo.Modified = False

                ' Customer code and both names come from the new copy settings, trimmed of
                ' padding.
                txtTokskCd.Text = .New_TOKSK_CD.Trim
                txtTokskCd.Modified = False
                '---得意先名１
                txtTokskNm1.Text = .New_TOKSK_NM1.Trim
                '---得意先名２
                txtTokskNm2.Text = .New_TOKSK_NM2.Trim
                SetSelectedIndex_CboTaxProcFl(.New_TAX_PROC_FL)
                '---締日種別
                FK04.FK04_GetComboSelectIndex(cboSimeType, .New_SIME_TYPE, True, 0, 0)
                ' m_Target holds the attributes that later steps read. TAX_PROC_FL drives the FK08
                ' tax type and the tax-total layout, GENKAKE_FL drives the slip-kind list, and
                ' SIME_TYPE is passed to the closing-date calculation.
                m_Target.GENKAKE_FL = g_CopySetting.New_GENKAKE_FL        '現掛区分
                m_Target.TAX_PROC_FL = g_CopySetting.New_TAX_PROC_FL      '税処理区分
                m_Target.SIME_TYPE = g_CopySetting.New_SIME_TYPE          '締処理区分


                '得意先関連項目のオーダーへの反映
                '----------------------------------
                intRtn = GetTokskStruct(g_CopySetting.New_TOKSK_CD, "", MstDef.defFindSiyoKbn.SiyoOn)
                ' GetTokskStruct fills m_Toksk, which the FK08 arguments, CNTER_Tok and the
                ' person-in-charge list all read, so it must run first.
                If intRtn <> 0 Then
                    ' Only code 15 gets a specific text: the customer was deleted meanwhile or its
                    ' usage flag was turned off. Other non-zero codes exit with whatever strMsg
                    ' already holds.
                    If intRtn = 15 Then
                        strMsg = "新伝票に指定された得意先コードは、他端末もしくは自端末で" & vbNewLine &
                            "割り込み削除されたか、もしくは使用区分をOFFにされました。"
                    End If
                    Exit Sub
                End If

                '複写時点ではまだSpreadへの反映はなし


                '新規追加モードへ移行
                '----------------------
                SubChangeMode(MyMode.Add_1)

                'この時点で現在の表示が「複写元」
                'ヘッダー情報を新データへ移す（m_UriOldは初期化する）
                m_UriNew = m_UriOld.Clone()
                ' The clone must come before Initialize. Otherwise m_UriNew would copy an emptied
                ' header. From here on, the source header exists only in m_UriNew.
                m_UriOld.Initialize()

                '新規用に、ヘッダーにおける変更項目を初期値に変更
                '採番関連項目
                With m_UriNew
                    ' Record numbers, order links and the processing flags are zeroed so the copy
                    ' is saved as a new slip with no printed, sent or billed state. TENSO_FL is
                    ' reset to its Mi value rather than 0.
                    .DATA_NO = 0
                    .DEN_NO = 0     '採番のみの方式の時に対応するため
                    .JDATA_NO = 0     '受注データNo
                    .JYU_NO = ""
                    .CHECK_FL = 0
                    .DEN_FL = 0
                    .OKURI_FL = 0
                    .RABEL_FL = 0
                    .BATCH_JYU_RELAY_FL = 0
                    .TENSO_FL = FKDef.genmTensoFl.Mi
                    .SEIQ_FL = 0

                    '管理項目
                    .TRK_YMD = ""
                    .MNT_YMD = ""
                    .CHG_YMD = ""
                    .INPMAN = ""
                    ' CNTER and CNTER_Jyu go back to -1, the new-mode default. CNTER_Tok takes the
                    ' counter of the customer just loaded, not the source customer's.
                    .CNTER = -1         '未確認状態として、新規モードのデフォルト値を再設定する
                    .CNTER_Jyu = -1     'Ver1.0.2022.0103 初期値リセット追加
                    .CNTER_Tok = m_Toksk.CNTER
                End With

                '伝票の属性値をリセット
                With m_Target
                    ' JDATA_NO is zeroed here, so the order-number column in the Spread is hidden
                    ' further down.
                    .DATA_NO = 0
                    .JDATA_NO = 0   '受注データNo

                    .MEMO = m_UriNew.MEMO
                End With

                '複写先得意先情報に係るFK08への引数の再設定
                '--------------------------------------
                With m_FK08UriTnkArg
                    ' The unit-price arguments for FK08 are refilled from the new customer's price
                    ' kinds, rates and rounding flags.
                    .TOKSK_CD = m_Toksk.CD
                    .TKA_SYURUI = m_Toksk.TKA_SYURUI                                '単価種類
                    .TKA_KAKE_RATE = m_Toksk.TKA_KAKE_RATE                          '単価掛率
                    .TKA_SYURUI_RENT = m_Toksk.TKA_SYURUI_RENT                      '単価種類レンタル
                    .TKA_KAKE_RATE_RENT = m_Toksk.TKA_KAKE_RATE_RENT                '単価掛率レンタル
                    ' Only in-slip inclusive tax (DenUti) maps to Komi. Every other tax-processing
                    ' value, including slip-exclusive and line-exclusive, maps to Nuki.
                    If m_Target.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti Then
                        .ZeiType = FK08.FK08ZeiType.Komi
                    Else
                        .ZeiType = FK08.FK08ZeiType.Nuki
                    End If
                    .TAX_HSU_FL = m_Toksk.TAX_HSU_FL                '消費税端数区分
                    .KNG_HSU_FL = m_Toksk.KNG_HSU_FL                '金額端数区分
                    .TOKHIN_TANKA_KBN = FK01.gunyTOKHIN_TANKA_KBN
                End With
                '特定の項目が変わった時に再計算が必要な日付項目を再計算
                ResetKjnDate(m_UriNew.DEN_YMD, m_UriNew.START_YMD, m_UriNew.HAIT_YMD, True, True)


                '*********************************************************
                '得意先情報変更時の再計算等(内税１／外税２／明細外税４が対象）
                '1.伝票内の得意先に依存する項目の是正
                '　　請求日
                '2.伝票行データの是正
                '　　金額/消費税額
                '3.伝票ヘッダー部項目の再計算／再設定
                '　　税率
                '　金額／消費税額合計
                '**********************************************************
                If g_CopySetting.Old_TOKSK_CD.Trim <> g_CopySetting.New_TOKSK_CD.Trim Then
                    ' Runs only when the trimmed codes differ. For example, "A001 " and "A001"
                    ' count as the same customer and skip the replacement.
                    intRtn = ReplaceHdFields_ForTokskChanging(strMsg)
                    If intRtn <> 0 Then
                        Exit Sub
                    End If
                End If

                '**********************************************************
                '現掛区分変更時の再変換
                '1.伝票内の掛区分に依存する項目すべて
                '2.伝票行データの是正
                '**********************************************************
                If g_CopySetting.Old_GENKAKE_FL <> g_CopySetting.New_GENKAKE_FL Then
                    ' The new cash/credit flag is stored on m_UriNew before
                    ' ReplaceDenku_ForGenkakeFlChanging runs, so the slip kinds are replaced
                    ' against the new value.
                    m_UriNew.GENKAKE_FL = g_CopySetting.New_GENKAKE_FL
                    intRtn = ReplaceDenku_ForGenkakeFlChanging(strMsg)
                    If intRtn <> 0 Then
                        Exit Sub
                    End If
                End If

                '*********************************************************************
                '得意先または税処理区分が変わる場合、新しい条件に合わせて金額・消費税額を再計算する
                '特に内税⇔外税の変化の時に新税率に合わせたスプレッドへのセットが必要.
                '*********************************************************************
                'ヘッダー部の外税内税，現掛区分による課税区分の変化に伴う再表示処理
                If (g_CopySetting.Old_TOKSK_CD.Trim <> g_CopySetting.New_TOKSK_CD.Trim) OrElse
                   (g_CopySetting.Old_TAX_PROC_FL <> g_CopySetting.New_TAX_PROC_FL) Then
                    ' A new customer or a new tax-processing value triggers a full amount and tax
                    ' recalculation. Otherwise the tax data is only pulled from the copied lines.
                    m_UriNew.TAX_PROC_FL = g_CopySetting.New_TAX_PROC_FL
                    intRtn = ReCalcKinFields_ForTaxProcFlChanging(strMsg)
                    If intRtn <> 0 Then
                        Exit Sub
                    End If
                Else
                    '税処理変更しない時の伝票スプレッドからの情報の生成
                    intRtn = PullOutTaxInfoFromBdList_ForCopyAdd(bNeedTaxRecalc, strMsg)
                    If intRtn <> 0 Then
                        Exit Sub
                    End If
                End If
                '得意先もしくは締日種別が変わった時の締日・回収予定日の再計算
                If g_CopySetting.Old_TOKSK_CD.Trim <> g_CopySetting.New_TOKSK_CD.Trim OrElse
                   g_CopySetting.Old_SIME_TYPE <> g_CopySetting.New_SIME_TYPE Then
                    ' Closing and collection dates are recalculated only when a slip date is
                    ' shown. With a blank date, the copied values stay.
                    If Trim(txtDenYmd.Text) <> "" Then
                        '伝票日付から締日を再計算
                        intRtn = FK01.FK01_CalcSimeYmd(txtDenYmd.Text, m_Target.SIME_TYPE, m_SimeYmdChkArgs.SIME_YMD, m_SimeYmdChkArgs.KET_MD, m_UriNew.SIME_YMD)
                        ' If the closing-date calculation fails, the field keeps its earlier text
                        ' and no error is raised.
                        If intRtn = 0 Then
                            txtSimeYmd.Text = m_UriNew.SIME_YMD
                            txtSimeYmd.Modified = False
                        End If

                        '請求日から回収予定日を再計算
                        intRtn = SetTudoKaisyuYmd(m_UriNew.KAISYU_YMD, strMsg)
                        ' A negative result aborts the copy. A positive result leaves the
                        ' collection-date field as it was. Zero shows the new date.
                        If intRtn < 0 Then
                            Exit Sub
                        ElseIf intRtn = 0 Then
                            txtKaisyuYmd.Text = m_UriNew.KAISYU_YMD
                            txtKaisyuYmd.Modified = False
                        End If
                    End If
                End If
                ' The import label is hidden for the new slip.
                lblImport.Visible = False
                '---ヘッダー項目群を新規追加モードの状態へ反映
                '-------------------------------------------
                With m_UriNew
                    '計上チェック
                    chkKeijoFl.Checked = CBool(.KEIJO_FL)
                    '伝票日付
                    txtDenYmd.Text = .DEN_YMD
                    txtDenYmd.Modified = False
                    '請求日
                    txtSimeYmd.Text = Com06.Com06_99toDD(.SIME_YMD)
                    txtSimeYmd.Modified = False
                    '--回収予定日
                    txtKaisyuYmd.Text = Com06.Com06_99toDD(.KAISYU_YMD)
                    txtKaisyuYmd.Modified = False
                    '使用日程
                    txtSiyoNittei.Text = .SIYO_NITTEI
                    '--開始予定日
                    txtStartYmd.Text = .START_YMD
                    txtStartYmd.Modified = False
                    '配達予定日
                    txtHaitYmd.Text = .HAIT_YMD
                    txtHaitYmd.Modified = False
                    txtHaitTime.Text = .HAIT_TIME
                    FK04.FK04_GetComboSelectIndex(cboHaitKbn, .HAIT_KBN, True, -1, 0)
                    txtHaitJoken.Text = .HAIT_JOKEN
                    '終了予定日
                    txtEndYmd.Text = .END_YMD
                    txtEndYmd.Modified = False
                    '返却時刻
                    txtHenkTime.Text = .HENK_TIME
                    '返却区分
                    FK04.FK04_GetComboSelectIndex(cboHenkKbn, .HENK_KBN, True, -1, 0)
                    '返却条件
                    txtHenkJoken.Text = .HENK_JOKEN
                    txtKikan.Text = .KIKAN
                    txtKikanEndYmd.Text = .KIKAN_END_YMD
                    txtKikanEndYmd.Modified = False
                    txtEndYmd.Text = .END_YMD
                    txtEndYmd.Modified = False

                    ' Looks up the person-in-charge code already in txtTanCd. Only a negative
                    ' result aborts; zero and positive results both copy FK02.gusrFK02_Tanto into
                    ' m_Tanto and the labels.
                    intRtn = FK02.FK02_Search_Tanto(
                                                    txtTanCd.Text,
                                                    False,
                                                    FK02.FK02Siyokbn.SiyoOn,
                                                    "",
                                                    "")
                    If intRtn < 0 Then
                        '--エラー終了
                        Exit Sub
                    Else
                        m_Tanto = FK02.gusrFK02_Tanto
                        '---担当者コード/名称
                        With m_Tanto
                            txtTanCd.Text = .TAN_CD.Trim
                            txtTanCd.Modified = False
                            lblTanRm.Text = .TAN_RM.Trim
                            lblJigyouRm.Text = .JIGYOU_RM
                            lblBukaCd.Text = .BUKA_CD.Trim
                            lblJigyouCd.Text = .JIGYOU_CD.Trim
                        End With
                    End If

                    ' The text is set before the list is cleared, so the copied value stays even
                    ' when it is not among the new customer's entries.
                    cboGotantou.Text = .GOTANTOU
                    '---一度リスト内を全てクリアして得意先情報に基づいて作り直す
                    cboGotantou.Items.Clear()
                    ' The list is rebuilt from the new customer's five slots, skipping blank ones.
                    ' For example, with slots 1 and 3 filled, the list holds two items.
                    If m_Toksk.GOTANTOU1.Trim <> "" Then
                        cboGotantou.Items.Add(m_Toksk.GOTANTOU1)
                    End If
                    If m_Toksk.GOTANTOU2.Trim <> "" Then
                        cboGotantou.Items.Add(m_Toksk.GOTANTOU2)
                    End If
                    If m_Toksk.GOTANTOU3.Trim <> "" Then
                        cboGotantou.Items.Add(m_Toksk.GOTANTOU3)
                    End If
                    If m_Toksk.GOTANTOU4.Trim <> "" Then
                        cboGotantou.Items.Add(m_Toksk.GOTANTOU4)
                    End If
                    If m_Toksk.GOTANTOU5.Trim <> "" Then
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

                    ' The delivery destination, address and phone number are carried over
                    ' unchanged from the source header.
                    txtNounyuCd.Text = .NOUNYU_CD
                    txtNounyuCd.Modified = False
                    txtNounyuNm1.Text = .NOUNYU_NM1
                    txtNounyuNm2.Text = .NOUNYU_NM2
                    txtPostNo.Text = .POST_NO
                    txtAdr1.Text = .ADR1
                    txtAdr2.Text = .ADR2
                    txtTelNo.Text = .TELNO
                    '----地区コード
                    txtTikuCd.Text = .TIKU_CD
                    ' A district lookup error aborts the copy. Otherwise the district name label
                    ' is filled from FK02.gusrFK02_Tiku.
                    intRtn = FK02.FK02_Search_Tiku(txtTikuCd.Text, False)
                    If intRtn < 0 Then
                        '-----エラーが発生している
                        Exit Sub
                    Else
                        m_Tiku = FK02.gusrFK02_Tiku
                        lblTikuNm.Text = Trim(m_Tiku.BNR_NM)
                        txtTikuCd.Modified = False
                    End If
                    txtTokskTno.Text = .TOKSK_TNO
                    txtKenmei.Text = .KENMEI
                    '------出荷検品は必ず未状態として処理
                    lblSyukkaKenpinFl.Text = "未"
                    lblSyukkaKenpinFl.BackColor = FK01.gcolorModeDel
                    '摘要
                    txtTekiCd.Text = .TEKI_CD
                    txtTekiCd.Modified = False
                    txtTekiNm1.Text = .TEKI_NM1
                    txtTekiNm2.Text = .TEKI_NM2
                End With

                '現掛区分の設定
                SetRadGenkakeFl(m_Target.GENKAKE_FL)
                'memoの設定
                m_Target.MEMO = m_UriNew.MEMO
                ' The memo button shows "無" or "有" depending on whether the trimmed memo is blank.
                If m_Target.MEMO.Trim = "" Then
                    btnMemo.Text = "メモ 無"
                    btnMemo.BackColor = btnColorMemoOff
                Else
                    btnMemo.Text = "メモ 有"
                    btnMemo.BackColor = btnColorMemoOn
                End If
                '--Memo表示ラベルの再表示
                lblMemo.Text = m_Target.MEMO.Trim.Replace(vbCr, " ").Replace(vbLf, " ")

                '-----取引方法
                txtTorihikiHou.Text = m_UriNew.TORIHIKI_HOU
                '支払区分
                FK04.FK04_GetComboSelectIndex(cboSiharai, m_UriNew.SIHARAI_CD, True, -1, 0)
                '目的
                FK04.FK04_GetComboSelectIndex(cboMokuteki, m_UriNew.MOKUTEKI_CD, True, -1, 0)


                '----伝区リストの表示切替
                '------------------------------------------------------------------
                ChangeVisible_cboDenkuList(m_Target.GENKAKE_FL)
                '--初期表示伝区を取得する（現掛区分==1の時は現金売520,現掛区分==2の時は前受売530、それ以外は掛売510）
                Select Case m_Target.GENKAKE_FL
                    ' The initial slip kind follows the cash/credit flag. Cash gives code 520, Mae
                    ' gives 530, and any other value gives 510. The resulting index is stored in
                    ' m_nInitDenkuIdx.
                    Case FKDef.genmGenKakeFl.Cash   '現金売
                        m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuUri, "520")
                    Case FKDef.genmGenKakeFl.Mae    '前受売
                        m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuUri, "530")
                    Case Else   '掛売として処理
                        m_nInitDenkuIdx = FK07.FK07_GetDenkuIdx(m_DenkuUri, "510")
                End Select

                ' The column of field 1 is visible only for a non-zero JDATA_NO. Because it was
                ' zeroed above, the column is hidden after a copy.
                With m_SpdInfo.Fld(1)
                    '受注No列の表示切替
                    spd1_Main.Columns(.Retu).Visible = m_Target.JDATA_NO <> 0
                End With

                'Spreadへの値の設定(m_UriNew.Bdの値をspd1_Mainに表示する)
                intRtn = SetSpdFromList(m_UriNew.Bd, strMsg)
                If intRtn <> 0 Then
                    Exit Sub
                End If

                '合計表示項目のセット（消費税額合計）
                '-----------------------------------
                With txtZeiSum
                    ' The tax total starts at 0 here. RefreshTotal, or the rebuild below, fills it
                    ' in.
                    .Value = 0
                    .Modified = False
                End With
                '-------画面へのセット
                '---------------------
                Select Case m_Target.TAX_PROC_FL
                    ' Both exclusive-tax kinds show the label "外税計" and DenUti shows "内税計", each
                    ' with the side button enabled. Any other value hides the label and the field.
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
                    Case FKDef.genmTaxProcFl.DenUti '内税伝票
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
                ' When bNeedTaxRecalc is set, the total becomes the sum of IKKATUZEI over
                ' m_TaxLineOldData. For example, entries of 80 and 20 give 100, and an empty list
                ' gives 0. Each index is also written back by Uwagaki_TotalByZeirit.
                RefreshTotal(-1)
                If bNeedTaxRecalc = True Then
                    txtZeiSum.Value = 0
                    For i As Integer = 0 To m_TaxLineOldData.Count - 1
                        txtZeiSum.Value += m_TaxLineOldData(i).IKKATUZEI
                        Uwagaki_TotalByZeirit(i)
                    Next
                    ' The total is marked as modified and its Validating handler is called
                    ' directly, so the rebuilt sum goes through the same handling as a user edit.
                    txtZeiSum.Modified = True
                    txtZeiSum_Validating(txtZeiSum, Nothing)
                End If

                '新規追加モードに変更しておく
                '---------------------------
                SubChangeMode(MyMode.Add_2)

                '上書き確認の為の、複写フラグを設定
                If g_CopySetting.Old_TOKSK_CD.Trim <> g_CopySetting.New_TOKSK_CD.Trim OrElse g_CopySetting.Old_TAX_PROC_FL <> g_CopySetting.New_TAX_PROC_FL OrElse g_CopySetting.Old_SIME_TYPE <> g_CopySetting.New_SIME_TYPE OrElse g_CopySetting.Old_SEQSK_CD.Trim <> m_Seqsk.CD.Trim Then
                    ' Set when the customer, tax processing, closing type or billing-destination
                    ' code changed. The billing code is compared with the currently loaded
                    ' m_Seqsk. Nothing here sets the flag back to False.
                    m_bCopyAddExMode = True
                End If

                ' Reached only after every step succeeded; Finally then skips the InitErr switch
                ' and the restart message.
                bFinished = True
            End With

        Catch ex As Exception

            '--予期せぬエラー
            Dim callMethod As New StackTrace
            ' Frame 0 of a StackTrace built inside the Catch is this method, so the message adds
            ' its class and name after the exception text.
            Dim ownMethod As StackFrame = callMethod.GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf &
            ownMethod.GetMethod.ReflectedType.ToString & vbCrLf &
            ownMethod.GetMethod.Name

        Finally
            ' The form is re-enabled before focus is set, because controls on a disabled form
            ' cannot take focus.
            Me.Enabled = True
            ' An incomplete copy leaves mixed old and new state behind, so the screen is locked
            ' into the initial-error mode.
            If Not bFinished Then
                '初期エラー状態へ
                SubChangeMode(MyMode.InitErr)
            End If

            Try
                ' Focus returns to the saved control only if one was saved and is enabled.
                ' Otherwise it moves to the next control in pnlHd. Focus errors are swallowed so
                ' the messages below still appear.
                If Not objFocused Is Nothing AndAlso
                        objFocused.Enabled = True Then
                    objFocused.Focus()
                Else
                    SetFocusToNextControl(Me,
                            pnlHd,
                            True,
                            True,
                            True)
                End If
                objFocused = Nothing
            Catch ex As Exception

            End Try

            ' Any helper or exception message is shown first as a warning.
            If strMsg <> "" Then
                MessageBox.Show(
                        strMsg,
                        C_GAMEN_NAME,
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Warning)
            End If

            ' After a failure, a second fixed message tells the user to close the screen and
            ' reopen it from the menu. It also appears when strMsg was empty.
            If Not bFinished Then
                MessageBox.Show(
                          "この画面での処理を継続できない状態となりましたので、一旦終了ボタンを押して、" & vbNewLine &
                          "メニューから再度この画面を呼び出して下さい。",
                          C_GAMEN_NAME,
                          MessageBoxButtons.OK,
                          MessageBoxIcon.Warning
                      )
            End If
        End Try
    End Sub
End Class
#End Region
