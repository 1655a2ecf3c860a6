Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports GrapeCity.Win.Editors
Partial Public Class CustomerMasterForm
    Inherits BaseForm

    ''' <summary>
    ''' Builds the list of customer records to save, either from every changed grid row or from the
    ''' single-record panel, and writes them all in one transaction. Returns 0 on success and -255
    ''' otherwise, and any error text is shown in a message box before returning.
    ''' </summary>
    Private Function KousinToksk() As Integer
        Dim strErrMsg As String = ""
        Dim rec As Integer
        Dim listToksk As New List(Of CLS_M32_Toksk.gtypToksk)
        Dim rtypToksk As New CLS_M32_Toksk.gtypToksk

        ' Starts as failure so that an exception or an early jump to ExitFunction returns -255.
        KousinToksk = -255

        Try
            '------------------------------------------------------------
            '得意先情報を一覧モードのスプレッドから配列型に編集
            '------------------------------------------------------------
            Select Case m_curTaisyo
                Case enmTaisyo.Itiran

                    With spdMaster.ActiveSheet
                        ' Stops at RowCount - 2, so the last row of the sheet is never read or
                        ' saved.
                        For rec = 0 To .RowCount - 2
                            ' The same record variable is reused for every row. The check below
                            ' treats a KousinSiji of 0 as no change.
                            rtypToksk.Initialize()

                            ' An empty m_trkCol cell marks a row not yet stored. If such a row is
                            ' also ticked for deletion, it gets no instruction and is never sent
                            ' to the database.
                            If .Cells(rec, m_trkCol).Text = "" Then
                                '追加行の処理
                                If Not CBool(.Cells(rec, m_delCol).Value) Then
                                    rtypToksk.KousinSiji = MasterDefinitions.defKousin.Add
                                End If
                            Else
                                ' The delete tick takes priority over the change flag, so a row
                                ' that was edited and then deleted is only deleted.
                                If CBool(.Cells(rec, m_delCol).Value) Then
                                    '削除行
                                    rtypToksk.KousinSiji = MasterDefinitions.defKousin.Del
                                ElseIf CInt(.Cells(rec, m_chgCol).Value) = 1 Then
                                    ' Only a change flag of exactly 1 counts as an update. Any
                                    ' other value leaves the row unsent.
                                    rtypToksk.KousinSiji = MasterDefinitions.defKousin.Upd
                                End If
                            End If


                            If rtypToksk.KousinSiji <> 0 Then
                                ' The code is read for every instruction. A delete needs nothing
                                ' else, so the other fields keep whatever Initialize set.
                                rtypToksk.CD = .Cells(rec, 2).Text

                                If rtypToksk.KousinSiji = MasterDefinitions.defKousin.Add Or rtypToksk.KousinSiji = MasterDefinitions.defKousin.Upd Then
                                    ' Grid columns are addressed by fixed index and are not in
                                    ' field order. Moving or inserting a grid column means
                                    ' updating every index here.
                                    rtypToksk.NM1 = .Cells(rec, 3).Text            '名称1
                                    rtypToksk.NM2 = .Cells(rec, 4).Text            '名称2
                                    rtypToksk.KEISYO_NM = .Cells(rec, 5).Text            '敬称名
                                    rtypToksk.RM = .Cells(rec, 6).Text            '略称
                                    rtypToksk.KM = .Cells(rec, 7).Text            '検索キー
                                    rtypToksk.POST_NO = .Cells(rec, 8).Text            '郵便番号
                                    rtypToksk.ADR1 = .Cells(rec, 9).Text            '住所1
                                    rtypToksk.ADR2 = .Cells(rec, 10).Text           '住所2
                                    rtypToksk.TELNO = .Cells(rec, 11).Text           '電話番号
                                    rtypToksk.FAXNO = .Cells(rec, 12).Text           'FAX番号
                                    rtypToksk.MAIL = .Cells(rec, 13).Text           'Email
                                    rtypToksk.URL = .Cells(rec, 14).Text           'URL
                                    rtypToksk.BIKOU = .Cells(rec, 15).Text           '備考
                                    rtypToksk.BIKOU2 = .Cells(rec, 16).Text           '備考
                                    rtypToksk.BIKOU3 = .Cells(rec, 17).Text           '備考
                                    rtypToksk.SIYO_KBN = .Cells(rec, 103).Value        '使用区分
                                    rtypToksk.TOKSK_KBN1 = .Cells(rec, 98).Text          '得意先区分1
                                    rtypToksk.TOKSK_KBN2 = .Cells(rec, 99).Text          '得意先区分2
                                    rtypToksk.TOKSK_KBN3 = .Cells(rec, 100).Text         '得意先区分3
                                    rtypToksk.TOKSK_KBN4 = .Cells(rec, 101).Text         '得意先区分4
                                    rtypToksk.TOKSK_KBN5 = .Cells(rec, 102).Text         '得意先区分5
                                    rtypToksk.JIGYOU_CD = .Cells(rec, 18).Text           '事業所コード
                                    rtypToksk.TOKSK_BNR_CD = .Cells(rec, 96).Text        '得意先バナーコード
                                    rtypToksk.EIG_TNT_CD = .Cells(rec, 20).Text          '営業担当者コード
                                    rtypToksk.TOKSK_SYUBETU = .Cells(rec, 45).Value       '得意先種別

                                    rtypToksk.TIKU_CD = .Cells(rec, 94).Text          '地区コード
                                    rtypToksk.OYA_FL = .Cells(rec, 22).Value      '親子区分
                                    rtypToksk.SEQSK_CD = .Cells(rec, 24).Text          '請求先コード
                                    rtypToksk.NYUKIN_GRP_KBN = .Cells(rec, 25).Text          '入金グループ区分
                                    rtypToksk.SIME_TYPE = .Cells(rec, 26).Value        '締処理タイプ
                                    rtypToksk.KAISYU_CD_TUDO = .Cells(rec, 28).Text          '回収区分（月度）
                                    rtypToksk.SIME_YMD1 = .Cells(rec, 30).Value          '締日１
                                    rtypToksk.KAISYU_CD1 = .Cells(rec, 31).Text          '回収区分１
                                    rtypToksk.CHUKET_MD = .Cells(rec, 33).Text          '中決算月
                                    rtypToksk.CHUKET_KAISYU_CD = .Cells(rec, 34).Text          '中決算回収区分コード
                                    rtypToksk.HONKET_MD = .Cells(rec, 36).Text          '本決算月
                                    rtypToksk.HONKET_KAISYU_CD = .Cells(rec, 37).Text          '本決算回収区分コード


                                    '2019/10/09 与信編集
                                    rtypToksk.YSN_T_DAY = Replace(.Cells(rec, 39).Text, "/", "")    '与信動的【取引開始日】
                                    rtypToksk.YSN_T_GAK = .Cells(rec, 40).Value                                   '与信動的【取引金額】
                                    ' Both date cells drop their slashes, so a display like
                                    ' "yyyy/mm/dd" is stored as "yyyymmdd".
                                    rtypToksk.YSN_R_DAY = Replace(.Cells(rec, 41).Text, "/", "")   '与信動的【与信限度金額登録日】
                                    rtypToksk.YSN_R_GAK = .Cells(rec, 42).Value                                   '与信動的【与信限度金額】

                                    rtypToksk.TAX_PROC_FL = .Cells(rec, 47).Value      '消費税処理区分
                                    rtypToksk.GENKAKE_FL = .Cells(rec, 49).Value      '現金掛区分
                                    rtypToksk.TAX_HSU_FL = .Cells(rec, 51).Value      '端数区分
                                    rtypToksk.KNG_HSU_FL = .Cells(rec, 53).Value      '金額端数区分

                                    rtypToksk.TKA_SYURUI = .Cells(rec, 82).Value             '単価適用種類１
                                    rtypToksk.TKA_KAKE_RATE = .Cells(rec, 84).Value             '単価掛け率１
                                    rtypToksk.TKA_SYURUI_RENT = .Cells(rec, 85).Value             '単価適用種類（レンタル）
                                    rtypToksk.TKA_KAKE_RATE_RENT = .Cells(rec, 87).Value             '単価掛け率（レンタル）
                                    rtypToksk.NHN_PRN_FL = .Cells(rec, 88).Value             '日本円印字区分
                                    rtypToksk.SEK_PRN_FL = .Cells(rec, 43).Value             '赤印字区分
                                    rtypToksk.UNSOU_CD = .Cells(rec, 90).Text             '運送コード
                                    rtypToksk.SOUFU_CD = .Cells(rec, 92).Text             '送付コード

                                    rtypToksk.TESUURYO_FL = .Cells(rec, 55).Value             '手数料区分（自動引落）
                                    rtypToksk.TEGATA_SITE = .Cells(rec, 57).Value             '手形サイト
                                    rtypToksk.KOZA_CD = .Cells(rec, 58).Text             '口座コード
                                    rtypToksk.SOUSAI_SIRSK_CD = .Cells(rec, 60).Text             '相殺仕入先コード
                                    rtypToksk.GOTANTOU1 = .Cells(rec, 77).Text               '御担当１
                                    rtypToksk.GOTANTOU2 = .Cells(rec, 78).Text               '御担当２
                                    rtypToksk.GOTANTOU3 = .Cells(rec, 79).Text               '御担当３
                                    rtypToksk.GOTANTOU4 = .Cells(rec, 80).Text               '御担当４
                                    rtypToksk.GOTANTOU5 = .Cells(rec, 81).Text               '御担当５
                                    rtypToksk.IRAININ_NM = .Cells(rec, 65).Text                                                    '依頼人名
                                    ' The cell value is treated as a Boolean, so an empty cell
                                    ' counts as unchecked and stores 0.
                                    rtypToksk.JIDO_HIKI_YOUHI = If(.Cells(rec, 66).Value, 1, 0)                                    '引落しフラグ
                                    rtypToksk.JIDO_HIKI_KOZA_FL = .Cells(rec, 67).Value                                            '引落し用口座フラグ
                                    rtypToksk.JIDO_BANK_CD = .Cells(rec, 69).Text                                                  '銀行コード
                                    rtypToksk.JIDO_BANK_NM = .Cells(rec, 70).Text                                                  '銀行名称
                                    rtypToksk.JIDO_SITEN_CD = .Cells(rec, 71).Text                                                 '支店コード
                                    rtypToksk.JIDO_SITEN_NM = .Cells(rec, 72).Text                                                 '支店名称
                                    rtypToksk.JIDO_KOZA_SYU = .Cells(rec, 73).Value                                                '預金種別
                                    rtypToksk.JIDO_KOZA_NO = .Cells(rec, 75).Text                                                 '口座番号
                                    rtypToksk.JIDO_MEIGI = .Cells(rec, 76).Text                                                 '名義

                                    rtypToksk.YAYOI_HJO = .Cells(rec, 62).Text          '弥生補助
                                    rtypToksk.DAIJIN_HJO = .Cells(rec, 64).Text          '大臣補助
                                    rtypToksk.BUGYO_TORISK = .Cells(rec, 63).Text          '奉行取引先

                                    ' The entry user is always the current login user, whatever
                                    ' the row holds.
                                    rtypToksk.INPMAN = AppCore.gstrInpMan          '入力者
                                    rtypToksk.CNTER = .Cells(rec, 110).Value    'カウンター
                                End If

                                'ログ書き込み
                                Select Case rtypToksk.KousinSiji
                                    Case MasterDefinitions.defKousin.Del
                                        ' The log is written while the list is being built, before
                                        ' the database write. Entries therefore remain even if the
                                        ' transaction later fails and is rolled back.
                                        AppCore.FK01_WriteOpeLog("登録", "削除" & ", " & "事業所：" & Me.cboItiranJigyou.Text & ", " & "得意先コード:" & rtypToksk.CD)
                                    Case MasterDefinitions.defKousin.Upd
                                        AppCore.FK01_WriteOpeLog("登録", "更新" & ", " & "事業所：" & Me.cboItiranJigyou.Text & ", " & "得意先コード:" & rtypToksk.CD)
                                    Case MasterDefinitions.defKousin.Add
                                        AppCore.FK01_WriteOpeLog("登録", "追加" & ", " & "事業所：" & Me.cboItiranJigyou.Text & ", " & "得意先コード:" & rtypToksk.CD)
                                End Select

                                '配列に追加
                                listToksk.Add(rtypToksk)

                            End If

                        Next rec
                    End With

                ' The panel always produces exactly one record, as either an add or an update.
                ' Deletion is only possible from the grid.
                Case enmTaisyo.Kobetu
                    '------------------------------------------------------------
                    'コントロールの値を配列に設定（個別モード）
                    '------------------------------------------------------------
                    With rtypToksk
                        'ヘッダー部分
                        rtypToksk.Initialize()

                        'キー部
                        If lblMode.Text = "新規" Then
                            ' The mode is decided by the label text, which KobetuInitContorl sets
                            ' to "新規". Both places must use the same literal.
                            .KousinSiji = MasterDefinitions.defKousin.Add
                        Else
                            .KousinSiji = MasterDefinitions.defKousin.Upd
                        End If

                        ' The code is taken untrimmed, unlike the name fields below.
                        .CD = CStr(txtCd.Text)            'コード

                        '一般

                        .NM1 = Trim(txtNm1.Text)        '名称1
                        .NM2 = Trim(txtNm2.Text)        '名称2
                        .KEISYO_NM = Trim(cboKeisyoNm.Text)     '敬称名
                        .RM = Trim(txtRm.Text)        '略称
                        .KM = Trim(KanaNameBox.Text)        '検索キー
                        .POST_NO = Trim(txtPostNo.Text)     '郵便番号
                        .ADR1 = Trim(txtAdr1.Text)       '住所
                        .ADR2 = Trim(txtAdr2.Text)       '住所
                        .TELNO = Trim(txtTelno.Text)      'TEL番号
                        .FAXNO = Trim(FaxNumberBox.Text)      'FAX番号
                        .MAIL = Trim(txtMail.Text)       'E-MAIL
                        .URL = Trim(txtUrl.Text)        'URL
                        '備考
                        .BIKOU = Trim(txtBikou.Text)
                        .BIKOU2 = Trim(txtBikou2.Text)
                        .BIKOU3 = Trim(txtBikou3.Text)

                        ' If nothing is selected in a combo read through SelectedItem.Tag,
                        ' SelectedItem is Nothing and the exception is caught below. Nothing is
                        ' saved and -255 is returned.
                        .SIYO_KBN = CInt(cboSiyoKbn.SelectedItem.Tag)  '使用区分
                        .TOKSK_KBN1 = Trim(txtTokskKbn1.Text)            '得意先区分1
                        .TOKSK_KBN2 = Trim(txtTokskKbn2.Text)            '得意先区分2
                        .TOKSK_KBN3 = Trim(txtTokskKbn3.Text)            '得意先区分3
                        .TOKSK_KBN4 = Trim(txtTokskKbn4.Text)            '得意先区分4
                        .TOKSK_KBN5 = Trim(txtTokskKbn5.Text)            '得意先区分5

                        .JIGYOU_CD = CStr(cboJigyou.SelectedItem.Tag)
                        .TOKSK_BNR_CD = CStr(txtTokskBnrCd.Text)          '得意先バナーコード
                        .EIG_TNT_CD = CStr(txtEigTntCd.Text)              '営業担当者
                        .TOKSK_SYUBETU = CInt(cboTokskSyubetu.SelectedItem.Tag)       '得意先種別

                        .TIKU_CD = CStr(txtTikuCd.Text)       '地区コード

                        If chkOyaFl.Checked Then                'OYA_FL
                            .OYA_FL = AppDefinitions.genmOyaFl.Oya
                        Else
                            .OYA_FL = AppDefinitions.genmOyaFl.Ko
                        End If

                        .SEQSK_CD = CStr(txtSeqskCd.Text)                                             '請求先コード
                        .NYUKIN_GRP_KBN = CStr(cboNyukinGrpKbn.Text.Trim)                             '入金グループ区分
                        If radSimeTuki.Checked Then                'SIME_TYPE
                            .SIME_TYPE = AppDefinitions.genmSimeType.Tuki
                        Else
                            .SIME_TYPE = AppDefinitions.genmSimeType.Tudo
                        End If

                        .KAISYU_CD_TUDO = CStr(txtKaisyuCdTudo.Text)          '回収区分（月度）
                        ' An empty or non-numeric closing day throws here and is reported through
                        ' the catch block.
                        .SIME_YMD1 = CInt(cboSimeYmd1.Text)                   '締日１
                        .KAISYU_CD1 = CStr(txtKaisyuCd1.Text)                 '回収区分１
                        ' Month and day text are joined as they appear. For example, "03" and "15"
                        ' give "0315".
                        .CHUKET_MD = CStr(cboChuketM.Text & cboChuketD.Text)
                        .CHUKET_KAISYU_CD = CStr(txtChuketKaisyuCd.Text)      '中決算回収区分
                        .HONKET_MD = CStr(cboHonketM.Text & cboHonketD.Text)
                        .HONKET_KAISYU_CD = CStr(txtHonketKaisyuCd.Text)      '本決算回収区分

                        '与信項目
                        .YSN_T_DAY = CStr(Trim(txtYsn_t_day.Text))
                        .YSN_T_GAK = CDec(txtYsn_t_gak.Value)                 '2019/10/09 追加
                        .YSN_R_DAY = CStr(Trim(txtYsn_r_day.Text))
                        .YSN_R_GAK = CDec(txtYsn_r_gak.Value)                 '2019/10/09 追加

                        .TAX_PROC_FL = CInt(cboTaxProcFl.SelectedItem.Tag)    '消費税処理区分
                        .GENKAKE_FL = CInt(cboGenkakeFl.SelectedItem.Tag)     '現金掛区分
                        .TAX_HSU_FL = CInt(cboTaxHsuFl.SelectedItem.Tag)      '端数区分
                        .KNG_HSU_FL = CInt(cboKngHsuFl.SelectedItem.Tag)      '金額端数区分

                        .TKA_SYURUI = CInt(cboTkaSyurui.SelectedItem.Tag)     '単価適用種類１
                        .TKA_KAKE_RATE = CInt(txtTkaKakeRate.Value)           '単価掛け率１
                        .TKA_SYURUI_RENT = CInt(cboTkaSyuruiRent.SelectedItem.Tag)                               '単価適用種類（レンタル）
                        .TKA_KAKE_RATE_RENT = CInt(txtTkaKakeRateRent.Value)  '単価掛け率（レンタル）

                        .NHN_PRN_FL = CInt(cboNhnPrnFl.SelectedItem.Tag)      '日本円印字区分
                        .SEK_PRN_FL = CInt(cboSekPrnFl.SelectedItem.Tag)      '赤印字区分
                        .UNSOU_CD = CStr(txtUnsouCd.Text)                     '運送コード
                        .SOUFU_CD = CStr(txtSoufuCd.Text)                     '送付コード

                        .TESUURYO_FL = CInt(cboTesuuryoFl.SelectedItem.Tag)   '手数料区分（自動引落）
                        .TEGATA_SITE = CInt(txtTegataSite.Value)              '手形サイト
                        .KOZA_CD = CStr(txtKozaCd.Text)                       '口座コード
                        .SOUSAI_SIRSK_CD = CStr(txtSousaiSirskCd.Text)        '相殺仕入先コード
                        .GOTANTOU1 = CStr(txtGotantou1.Text)                  '御担当1
                        .GOTANTOU2 = CStr(txtGotantou2.Text)                  '御担当2
                        .GOTANTOU3 = CStr(txtGotantou3.Text)                  '御担当3
                        .GOTANTOU4 = CStr(txtGotantou4.Text)                  '御担当4
                        .GOTANTOU5 = CStr(txtGotantou5.Text)                  '御担当5

                        .IRAININ_NM = txtIraininNm.Text.Trim
                        .JIDO_HIKI_YOUHI = If(chkJidoHikiYouhi.Checked, 1, 0)
                        ' Stores 0 when the account-code option is chosen and 1 otherwise.
                        .JIDO_HIKI_KOZA_FL = If(radJidoHikiKozaFl_KozaCd.Checked, 0, 1)

                        .JIDO_BANK_CD = txtJidoBankCd.Text
                        .JIDO_BANK_NM = txtJidoBankNm.Text
                        .JIDO_SITEN_CD = txtJidoSitenCd.Text
                        .JIDO_SITEN_NM = txtJidoSitenNm.Text
                        .JIDO_KOZA_SYU = If(radJidoKozaSyu_Futu.Checked, AppDefinitions.genmKozaSyu.Futu, AppDefinitions.genmKozaSyu.Toza)
                        .JIDO_KOZA_NO = txtJidoKozaNo.Text
                        .JIDO_MEIGI = txtJidoMeigi.Text

                        .YAYOI_HJO = CStr(Me.AccountingCodeBox.Text)           '弥生補助
                        .DAIJIN_HJO = CStr(Me.txtDaijinHjo.Text)          '大臣補助
                        .BUGYO_TORISK = CStr(Me.txtBugyoTorisk.Text)      '奉行取引先

                        .INPMAN = AppCore.gstrInpMan          '入力者
                        ' The counter label is expected to read digits followed by "回". For
                        ' example, "12回" gives 12, and the "0回" set for a new record gives 0.
                        .CNTER = CInt(Replace(lblCnter.Text, "回", ""))      'カウンター

                        'ログ書き込み
                        Select Case rtypToksk.KousinSiji
                            Case MasterDefinitions.defKousin.Upd
                                ' Panel log entries omit the office, unlike the grid entries.
                                AppCore.FK01_WriteOpeLog("修正", "得意先コード: " & rtypToksk.CD)
                            Case MasterDefinitions.defKousin.Add
                                AppCore.FK01_WriteOpeLog("追加", "得意先コード: " & rtypToksk.CD)
                        End Select

                        '配列に追加
                        listToksk.Add(rtypToksk)
                    End With

            End Select

            '------------------------------------------------------------
            'データベースに情報更新を掛ける
            '------------------------------------------------------------
            If TokskWriteList(listToksk, strErrMsg) < 0 Then
                ' Skips setting the result to 0. The message filled in by TokskWriteList is shown
                ' in the Finally block.
                GoTo ExitFunction
            End If

            KousinToksk = 0

            '============================================================
            '終了処理
            '============================================================
ExitFunction:

        Catch ex As Exception
            ' Frame 0 is this method, not the one that threw, so the message always names this
            ' method even when the exception came from a callee.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                    & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                    & sf.GetMethod().Name

        Finally
            ' Runs for write errors and exceptions alike, so every failure path shows exactly one
            ' message.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function


    ''' <summary>
    ''' Writes the records in list order inside one transaction and stops at the first failure,
    ''' which rolls back everything. A Nothing or empty list returns 0 without opening a
    ''' transaction.
    ''' </summary>
    Private Function TokskWriteList(ByRef PI_WriteData As List(Of CLS_M32_Toksk.gtypToksk), ByRef PO_ErrMsg As String) As Integer
        Dim TransFlg As Boolean
        Dim i As Integer
        Dim rtn As Integer
        Dim recTmp As CLS_M32_Toksk.gtypToksk

        TokskWriteList = -255

        Try
            PO_ErrMsg = ""
            If PI_WriteData Is Nothing Then
                TokskWriteList = 0 : GoTo ExitFunction
            End If

            If PI_WriteData.Count = 0 Then
                TokskWriteList = 0 : GoTo ExitFunction
            End If

            ' A non-zero result means no transaction was opened. TransFlg stays False, so no
            ' rollback is attempted.
            If MDL_M32_Main.m_clsToksk.m_Com01.BeginTrans <> 0 Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo ExitFunction
            End If
            ' Set only once a transaction is open, so the Finally block rolls back only what this
            ' method began.
            TransFlg = True

            '------------------------------------------------------------
            '更新処理
            '------------------------------------------------------------
            For i = 0 To PI_WriteData.Count - 1
                recTmp = PI_WriteData(i)
                ' Records whose instruction is not Del, Add or Upd are passed over without error.
                Select Case recTmp.KousinSiji
                    Case MasterDefinitions.defKousin.Del
                        rtn = MDL_M32_Main.m_clsToksk.FncDelete(recTmp.CD, False, PO_ErrMsg)
                        If rtn <> 0 Then
                            GoTo ExitFunction
                        End If
                    Case MasterDefinitions.defKousin.Add
                        rtn = MDL_M32_Main.m_clsToksk.FncInsert(recTmp, False, PO_ErrMsg)
                        If rtn <> 0 Then
                            GoTo ExitFunction
                        End If
                    Case MasterDefinitions.defKousin.Upd
                        rtn = MDL_M32_Main.m_clsToksk.FncUpdate(recTmp, False, PO_ErrMsg)
                        If rtn <> 0 Then
                            GoTo ExitFunction
                        End If
                End Select
            Next i

            '============================================================
            '終了処理
            '============================================================
            MDL_M32_Main.m_clsToksk.m_Com01.Commit()
            ' If Commit throws, the result is still -255 and TransFlg is still True, so a rollback
            ' is attempted.
            TransFlg = False

            TokskWriteList = 0

ExitFunction:

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                    & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                    & sf.GetMethod().Name

        Finally
            ' Any non-zero result with an open transaction, including the -255 left by an
            ' exception, causes a rollback.
            If (TokskWriteList <> 0) And TransFlg = True Then
                MDL_M32_Main.m_clsToksk.m_Com01.RollBack()
                TransFlg = False
            End If
        End Try
    End Function

    Private Sub cboItiranCombo_DropDownClosed(sender As Object, e As EventArgs) Handles cboItiranCombo.DropDownClosed
        ' Opens the closing-type sub screen only when the current column is 27 and the second item
        ' is chosen.
        If m_curCol = 27 AndAlso cboItiranCombo.SelectedIndex = 1 Then
            Me.ShowSimeTypeSubGamen()
        End If
    End Sub

    ''' <summary>
    ''' Resets the single-record panel to new-customer defaults and hides its body. Any error,
    ''' including one reported while loading the deposit group list, is shown in a message box.
    ''' </summary>
    Private Sub KobetuInitContorl()
        Dim strErrMsg As String = ""
        Dim rtyp As New CLS_M32_Toksk.gtypToksk

        Try
            ' 新規モード
            Me.lblMode.Text = "新規"
            ' KousinToksk checks this label text to choose Add, even though the label itself is
            ' hidden.
            Me.lblMode.BackColor = AppCore.gcolorModeNew
            Me.lblMode.Visible = False

            '個別モードの本体を非表示にします
            Me.pnlKobetuBody.Visible = False

            ' Runs before the individual defaults below, so those settings override whatever
            ' InitContainer leaves.
            InitContainer(Me.pnlKobetuBody)

            'コード
            Me.txtCd.Text = ""                      'コード
            ' A new record needs an editable, tabbable code. Existing records are expected to lock
            ' it.
            Me.txtCd.ReadOnly = False               'コードのREADONLY属性を解除
            Me.txtCd.TabStop = True                 'コードのタブストップを設定
            '基本項目の初期化
            Me.cboSiyoKbn.SelectedIndex = MasterDefinitions.GetValListIdx(MDL_M32_Main.m_listSiyoKbn, 1) '使用区分

            ' The office is preset to the login office only under this setting. Otherwise the
            ' combo keeps its current state.
            If AppCore.gunyKNSK_INIT_JIGYOU = AppDefinitions.genmKnskInitJigyou.LoginJigyou Then
                ComboHelper.FK04_GetComboSelectIndex(Me.cboJigyou, AppCore.gstrInpJigyou)        '事業所
            End If

            Call txtTokskBnrCd.CdCheck()                    'バナーコード

            Me.lblTanRm.Text = ""           '営業担当者

            Me.cboTokskSyubetu.SelectedIndex = MasterDefinitions.GetValListIdx(MDL_M32_Main.m_listTokskSyubetu, 0) '得意先種別
            Me.lblTikuRm.Text = ""                              '地区名称

            '親子区分
            Me.chkOyaFl.Checked = True
            ' Brings the dependent fields into line with the parent flag just set.
            Call SetStatusOyaIzonKoumoku(Me.chkOyaFl.Checked)

            Me.lblSeqskRm.Text = ""

            Me.cboNyukinGrpKbn.Items.Clear()
            ' strErrMsg is passed in, so a failure while filling the list is shown by the Finally
            ' block.
            Call ComboHelper.FK04_SetCombo_NyukinGrp(True, strErrMsg, Me.cboNyukinGrpKbn)
            Me.cboNyukinGrpKbn.Text = ""
            ' Leaves no deposit group chosen. KousinToksk reads this combo's text, so an untouched
            ' combo saves an empty string.
            Me.cboNyukinGrpKbn.SelectedIndex = -1

            '請求関連項目
            Me.lblSeiqSim.Text = ""
            Me.lblSeiqKakutei.Text = ""
            Me.radSimeTuki.Checked = True
            ' Defaults the closing day to the last entry in its list.
            Me.cboSimeYmd1.SelectedIndex = cboSimeYmd1.Items.Count - 1

            '日本円と赤印字フラグ
            Me.cboNhnPrnFl.SelectedIndex = MasterDefinitions.GetValListIdx(MDL_M32_Main.m_listNhnPrnFl, 1)
            Me.cboSekPrnFl.SelectedIndex = MasterDefinitions.GetValListIdx(MDL_M32_Main.m_listSekPrnFl, 1)

            '単価適用種類１
            Me.cboTkaSyurui.SelectedIndex = MasterDefinitions.GetValListIdx(MDL_M32_Main.m_listTkaSyurui, 0)
            ' The unit price rate defaults to 100, and the rental rate below does too.
            Me.txtTkaKakeRate.Value = 100
            '単価適用種類（レンタル）
            Me.cboTkaSyuruiRent.SelectedIndex = MasterDefinitions.GetValListIdx(MDL_M32_Main.m_listTkaSyuruiRent, 0)
            Me.txtTkaKakeRateRent.Value = 100

            '運送コード
            Me.lblUnsouRm.Text = ""
            '送付コード
            Me.lblSoufuRm.Text = ""
            Me.lblKozaNm.Text = ""      '口座名
            Me.lblSousaiSirskRm.Text = ""    '相殺仕入先の略称

            Me.lblMntYmd.Text = ""      '保守日付
            Me.lblInpman.Text = ""      '入力者
            ' Must keep the "<number>回" form that KousinToksk parses back into the counter.
            Me.lblCnter.Text = "0回"    'カウンター

            Me.chkJidoHikiYouhi.Checked = False

            '自動引落 口座タイプ
            radJidoHikiKozaFl_Toksk.Checked = True
            Me.radSiyoOn_CheckedChanged(radJidoHikiKozaFl_Toksk, Nothing)  'If文で Senderのnullで発生するエラーを防ぐため

            '自動引落 口座種類
            Me.radJidoKozaSyu_Futu.Checked = True

            ' 請求<->回収<->調査依頼 表示用　20191231
            If AppCore.gunyFB_HIKI_NYUKIN_OPTION = 0 Then
                ' These fields are hidden only when the option is 0. Otherwise their visibility is
                ' left unchanged.
                Me.lblTitle_IraininNm.Visible = False
                Me.txtIraininNm.Visible = False
                Me.pnlFurikae.Visible = False
            End If

            '登録の各項目について初期化を実施
            InitKobetuModified()

            ' These defaults come from the record type's own initial values rather than from the
            ' master lists, so the panel and a newly initialised record agree.
            Call rtyp.Initialize(True)
            Me.cboKeisyoNm.Text = rtyp.KEISYO_NM  '敬称名
            ComboHelper.FK04_GetComboSelectIndex(Me.cboTaxProcFl, rtyp.TAX_PROC_FL)   '消費税処理区分
            ComboHelper.FK04_GetComboSelectIndex(Me.cboTaxHsuFl, rtyp.TAX_HSU_FL)      '端数区分
            ComboHelper.FK04_GetComboSelectIndex(Me.cboKngHsuFl, rtyp.KNG_HSU_FL)     '金額端数区分

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                    & sf.GetMethod().ReflectedType.ToString & vbCrLf _
                    & sf.GetMethod().Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "得意先登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
