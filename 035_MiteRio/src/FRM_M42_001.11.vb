Imports FarPoint.Win.Spread
Imports EBS = EBFunctions.MODEBS
Imports FKDef = MiteRio.ModuleDefinition
Imports DB = MiteRio.Module_DB_Connector
Imports Dmy = MiteRio.ModuleDummy
Imports FK04 = MiteRio.ModuleFKBase04
Imports MstDef = MiteRio.MstCommon.Server.FKDefinitions.MasterDefinitions
Imports CLS_M42_Sirsk = MiteRio.CLS_M42_Sirsk

Partial Public Class FRM_M42_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' 登録情報更新処理
    ''' </summary>
    Private Function KousinSirsk() As Integer

        Dim strErrMsg As String = ""
        Dim i As Integer

        ''登録データリスト
        Dim listWritedata As New List(Of CLS_M42_Sirsk.gtypSirsk)
        ''登録データ
        Dim WkWritedata As New CLS_M42_Sirsk.gtypSirsk

        Dim s As Integer = -255
        Try
            Select Case m_curTaisyo
                Case enmTaisyo.Itiran
                    With spdMaster.ActiveSheet

                        ' The loop stops at RowCount - 2, so the last sheet row is never read.
                        ' With 5 rows, only rows 0 to 3 are read.
                        For i = 0 To .RowCount - 2
                            '初期化
                            WkWritedata.Initialize()

                            ''更新種別無なら次レコードへ
                            If .Cells(i, m_trkCol).Text = "" Then
                                ' A blank m_trkCol cell makes the row an add unless its delete box
                                ' is ticked. A blank row with delete ticked keeps KousinSiji at
                                ' None and is dropped.
                                If Not CBool(.Cells(i, m_delCol).Value) Then
                                    WkWritedata.KousinSiji = MstDef.defKousin.Add
                                End If
                            ElseIf CBool(.Cells(i, m_delCol).Value) Then
                                ' The delete check comes before the change flag, so a row that is
                                ' both changed and ticked for delete is sent as a delete.
                                WkWritedata.KousinSiji = MstDef.defKousin.Del
                            ElseIf CInt(.Cells(i, m_chgCol).Value) = 1 Then     '変更フラグがONなら
                                WkWritedata.KousinSiji = MstDef.defKousin.Upd
                            End If

                            If WkWritedata.KousinSiji <> MstDef.defKousin.None Then   'KousinSijiなし以外

                                ''設定
                                WkWritedata.CD = .Cells(i, 2).Text
                                ' Delete rows carry only CD. All other fields, including INPMAN
                                ' and CNTER, keep the values set by Initialize.
                                If WkWritedata.KousinSiji = MstDef.defKousin.Add _
                                Or WkWritedata.KousinSiji = MstDef.defKousin.Upd Then
                                    ' Grid columns are read by fixed index, and some indices are
                                    ' skipped. Inserting or moving a sheet column shifts every
                                    ' index below.
                                    WkWritedata.NM1 = .Cells(i, 3).Text
                                    WkWritedata.NM2 = .Cells(i, 4).Text
                                    WkWritedata.KEISYO_NM = .Cells(i, 5).Text
                                    WkWritedata.RM = .Cells(i, 6).Text
                                    WkWritedata.KM = .Cells(i, 7).Text
                                    WkWritedata.POST_NO = .Cells(i, 8).Text
                                    WkWritedata.ADR1 = .Cells(i, 9).Text
                                    WkWritedata.ADR2 = .Cells(i, 10).Text
                                    WkWritedata.TELNO = .Cells(i, 11).Text
                                    WkWritedata.FAXNO = .Cells(i, 12).Text
                                    WkWritedata.MAIL = .Cells(i, 13).Text
                                    WkWritedata.URL = .Cells(i, 14).Text
                                    WkWritedata.BIKOU = .Cells(i, 15).Text
                                    WkWritedata.BIKOU2 = .Cells(i, 16).Text
                                    WkWritedata.BIKOU3 = .Cells(i, 17).Text
                                    WkWritedata.SIYO_KBN = CType(.Cells(i, 69).Value, genmSiyoKbn)

                                    WkWritedata.SIRSK_KBN1 = .Cells(i, 18).Text
                                    WkWritedata.SIRSK_KBN2 = .Cells(i, 19).Text
                                    WkWritedata.SIRSK_KBN3 = .Cells(i, 20).Text
                                    WkWritedata.SIRSK_KBN4 = .Cells(i, 21).Text
                                    WkWritedata.SIRSK_KBN5 = .Cells(i, 22).Text
                                    WkWritedata.JIGYOU_CD = .Cells(i, 23).Text
                                    WkWritedata.SIRSK_BNR_CD = .Cells(i, 25).Text
                                    WkWritedata.EIG_TNT_CD = .Cells(i, 27).Text
                                    WkWritedata.SIRSK_SYUBETU = CType(.Cells(i, 29).Value, genmSirskSyubetu)
                                    WkWritedata.TIKU_CD = .Cells(i, 31).Text
                                    WkWritedata.OYA_FL = CType(.Cells(i, 33).Value, genmOyaFl)
                                    WkWritedata.SIHSK_CD = .Cells(i, 35).Text
                                    WkWritedata.SIME_TYPE = CType(.Cells(i, 36).Value, genmSimeType)
                                    WkWritedata.KAISYU_CD_TUDO = .Cells(i, 38).Text
                                    WkWritedata.SIME_YMD1 = .Cells(i, 40).Value
                                    WkWritedata.KAISYU_CD1 = .Cells(i, 41).Text
                                    WkWritedata.TAX_PROC_FL = CType(.Cells(i, 43).Value, genmTaxProcFl)
                                    WkWritedata.GENKAKE_FL = CType(.Cells(i, 45).Value, genmGenKakeFl)
                                    WkWritedata.TAX_HSU_FL = CType(.Cells(i, 47).Value, genmTaxHsuFl)
                                    WkWritedata.KNG_HSU_FL = CType(.Cells(i, 49).Value, genmKngHsuFl)
                                    WkWritedata.TKA_SYURUI = CType(.Cells(i, 51).Value, genmSirskTkaSyurui)
                                    WkWritedata.TKA_KAKE_RATE = .Cells(i, 53).Value
                                    WkWritedata.TKA_SYURUI_RENT = CType(.Cells(i, 54).Value, genmSirskTkaSyurui)
                                    WkWritedata.TKA_KAKE_RATE_RENT = .Cells(i, 56).Value
                                    WkWritedata.CHU_PRN_FL = CType(.Cells(i, 57).Value, genmChuPrnFL)
                                    WkWritedata.TESUURYO_FL = CType(.Cells(i, 59).Value, genmTesuuryoFl)
                                    WkWritedata.TEGATA_SITE = .Cells(i, 61).Value
                                    WkWritedata.KOZA_CD = .Cells(i, 62).Text
                                    WkWritedata.SOUSAI_TOKSK_CD = .Cells(i, 64).Text
                                    WkWritedata.YAYOI_HJO = .Cells(i, 66).Text
                                    WkWritedata.DAIJIN_HJO = .Cells(i, 67).Text
                                    WkWritedata.BUGYO_TORISK = .Cells(i, 68).Text
                                    WkWritedata.FB_FL = CType(.Cells(i, 71).Value, genmFbFl)
                                    WkWritedata.FB_BANK_CD = .Cells(i, 73).Text
                                    WkWritedata.FB_BANK_NM = .Cells(i, 74).Text
                                    WkWritedata.FB_BANK_KN = .Cells(i, 75).Text
                                    WkWritedata.FB_SITEN_CD = .Cells(i, 76).Text
                                    WkWritedata.FB_SITEN_NM = .Cells(i, 77).Text
                                    WkWritedata.FB_SITEN_KN = .Cells(i, 78).Text
                                    WkWritedata.FB_KOZA_NO = .Cells(i, 79).Text
                                    WkWritedata.FB_KOZA_SYU = CType(.Cells(i, 80).Value, genmKozaSyu)
                                    WkWritedata.FB_KOZA_KN = .Cells(i, 82).Text
                                    WkWritedata.FB_TAKO_FL = CType(.Cells(i, 83).Value, genmFbTakoFl)
                                    WkWritedata.FB_TESURYO_FL = CType(.Cells(i, 85).Value, genmFbTesuryoFl)
                                    ' A non-numeric cell makes CDec throw. The whole save is
                                    ' abandoned before any database write, because the list is
                                    ' complete before SirskWriteList runs.
                                    WkWritedata.FB_TESURYO = CDec(.Cells(i, 87).Value)
                                    WkWritedata.FB_FURI_HOU_FL = CType(.Cells(i, 88).Value, genmFbFuriHouFl)

                                    WkWritedata.INPMAN = FK01.gstrInpMan
                                    WkWritedata.CNTER = .Cells(i, 95).Value
                                End If

                                Select Case WkWritedata.KousinSiji
                                    Case MstDef.defKousin.Del
                                        ' Log entries are written while the list is built, before
                                        ' any database write. They remain even when SirskWriteList
                                        ' rolls the save back.
                                        Call FK01.FK01_WriteOpeLog("登録", "削除, 事業所：" & cboItiranJigyou.Text & ", 仕入先コード: " & WkWritedata.CD)
                                    Case MstDef.defKousin.Upd
                                        Call FK01.FK01_WriteOpeLog("登録", "更新, 事業所：" & cboItiranJigyou.Text & ", 仕入先コード: " & WkWritedata.CD)
                                    Case MstDef.defKousin.Add
                                        Call FK01.FK01_WriteOpeLog("登録", "追加, 事業所：" & cboItiranJigyou.Text & ", 仕入先コード: " & WkWritedata.CD)

                                End Select

                                listWritedata.Add(WkWritedata)

                            End If

                        Next
                    End With
                Case enmTaisyo.Kobetu
                    '初期化
                    WkWritedata.Initialize()

                    ' Only the exact text "新規" means add; any other label text saves as an update.
                    If lblMode.Text = "新規" Then
                        WkWritedata.KousinSiji = MstDef.defKousin.Add
                    Else
                        WkWritedata.KousinSiji = MstDef.defKousin.Upd
                    End If

                    ''設定
                    WkWritedata.CD = txtCd.Text
                    ' The detail path trims text inputs; the grid path stores cell text untrimmed.
                    WkWritedata.NM1 = Trim(txtNm1.Text)
                    WkWritedata.NM2 = Trim(txtNm2.Text)
                    WkWritedata.KEISYO_NM = Trim(cboKeisyoNm.Text)
                    WkWritedata.RM = Trim(txtRm.Text)
                    WkWritedata.KM = Trim(txtKm.Text)
                    WkWritedata.POST_NO = Trim(txtPostNo.Text)
                    WkWritedata.ADR1 = Trim(txtAdr1.Text)
                    WkWritedata.ADR2 = Trim(txtAdr2.Text)
                    WkWritedata.TELNO = Trim(txtTelno.Text)
                    WkWritedata.FAXNO = Trim(txtFaxno.Text)
                    WkWritedata.MAIL = Trim(txtMail.Text)
                    WkWritedata.URL = Trim(txtUrl.Text)
                    WkWritedata.BIKOU = Trim(txtBikou.Text)
                    WkWritedata.BIKOU2 = Trim(txtBikou2.Text)
                    WkWritedata.BIKOU3 = Trim(txtBikou3.Text)
                    ' If no item is selected, SelectedItem is Nothing and this throws. The Catch
                    ' shows the message and nothing is written.
                    WkWritedata.SIYO_KBN = CType(cboSiyoKbn.SelectedItem.Tag, genmSiyoKbn)
                    WkWritedata.SIRSK_KBN1 = Trim(txtSirskKbn1.Text)
                    WkWritedata.SIRSK_KBN2 = Trim(txtSirskKbn2.Text)
                    WkWritedata.SIRSK_KBN3 = Trim(txtSirskKbn3.Text)
                    WkWritedata.SIRSK_KBN4 = Trim(txtSirskKbn4.Text)
                    WkWritedata.SIRSK_KBN5 = Trim(txtSirskKbn5.Text)
                    WkWritedata.JIGYOU_CD = CStr(cboJigyou.SelectedItem.Tag)
                    WkWritedata.SIRSK_BNR_CD = txtSirskBnrCd.Text
                    WkWritedata.EIG_TNT_CD = txtEigTntCd.Text
                    ' The m_list lists are indexed by the combo's SelectedIndex, so each list must
                    ' be in the same order as its combo items. An index of -1 throws, and nothing
                    ' is saved.
                    WkWritedata.SIRSK_SYUBETU = CType(m_listSirskSyubetu(cboSirskSyubetu.SelectedIndex).value, genmSirskSyubetu)
                    WkWritedata.TIKU_CD = txtTikuCd.Text
                    If chkOyaFl.Checked = True Then
                        WkWritedata.OYA_FL = genmOyaFl.Oya
                    Else
                        WkWritedata.OYA_FL = genmOyaFl.Ko
                    End If
                    WkWritedata.SIHSK_CD = txtSihskCd.Text
                    If radSimeTuki.Checked = True Then
                        WkWritedata.SIME_TYPE = FKDef.genmSimeType.Tuki
                    Else
                        WkWritedata.SIME_TYPE = FKDef.genmSimeType.Tudo
                    End If
                    WkWritedata.KAISYU_CD_TUDO = txtKaisyuCdTudo.Text
                    WkWritedata.SIME_YMD1 = cboSimeYmd1.Text
                    WkWritedata.KAISYU_CD1 = txtKaisyuCd1.Text
                    WkWritedata.TAX_PROC_FL = CType(m_listTaxProcFl(cboTaxProcFl.SelectedIndex).value, genmTaxProcFl)
                    WkWritedata.GENKAKE_FL = CType(m_listGenkakeFl(cboGenkakeFl.SelectedIndex).value, genmGenKakeFl)
                    WkWritedata.TAX_HSU_FL = CType(m_listTaxHsuFl(cboTaxHsuFl.SelectedIndex).value, genmTaxHsuFl)
                    WkWritedata.KNG_HSU_FL = CType(m_listKngHsuFL(cboKngHsuFl.SelectedIndex).value, genmKngHsuFl)
                    WkWritedata.TKA_SYURUI = CType(m_listTkaSyurui(cboTkaSyurui.SelectedIndex).value, genmSirskTkaSyurui)
                    WkWritedata.TKA_KAKE_RATE = txtTkaKakeRate.Value
                    WkWritedata.TKA_SYURUI_RENT = CType(m_listTkaSyuruiRent(cboTkaSyuruiRent.SelectedIndex).value, genmSirskTkaSyurui)
                    WkWritedata.TKA_KAKE_RATE_RENT = txtTkaKakeRateRent.Value
                    WkWritedata.CHU_PRN_FL = CType(m_listChuPrnFl(cboChuPrnFl.SelectedIndex).value, genmChuPrnFL)
                    WkWritedata.TESUURYO_FL = CType(m_listTesuuryoFl(cboTesuuryoFl.SelectedIndex).value, genmTesuuryoFl)
                    WkWritedata.TEGATA_SITE = txtTegataSite.Value
                    WkWritedata.KOZA_CD = txtKozaCd.Text
                    WkWritedata.SOUSAI_TOKSK_CD = txtSousaiTokskCd.Text
                    WkWritedata.YAYOI_HJO = txtYayoiHjo.Text
                    ' PadLeft(4) pads with leading spaces to width 4, e.g. "12" becomes "  12";
                    ' longer text is unchanged. Only the detail path pads this value; the grid
                    ' path sends the cell text as is.
                    WkWritedata.DAIJIN_HJO = txtDaijinHjo.Text.PadLeft(4)
                    WkWritedata.BUGYO_TORISK = txtBugyoTorisk.Text
                    If chkFbFl.Checked = True Then
                        WkWritedata.FB_FL = genmFbFl.Suru
                    Else
                        WkWritedata.FB_FL = genmFbFl.Sinai
                    End If
                    WkWritedata.FB_BANK_CD = txtFbBankCd.Text
                    WkWritedata.FB_BANK_NM = txtFbBankNm.Text
                    WkWritedata.FB_BANK_KN = txtFbBankKn.Text
                    WkWritedata.FB_SITEN_CD = txtFbSitenCd.Text
                    WkWritedata.FB_SITEN_NM = txtFbSitenNm.Text
                    WkWritedata.FB_SITEN_KN = txtFbSitenKn.Text
                    WkWritedata.FB_KOZA_NO = txtFbKozaNo.Text
                    WkWritedata.FB_KOZA_SYU = CType(m_listFbKozaSyu(cboFbKozaSyu.SelectedIndex).value, genmKozaSyu)
                    WkWritedata.FB_KOZA_KN = txtFbKozaKn.Text
                    WkWritedata.FB_TAKO_FL = CType(m_listFbTakoFl(cboFbTakoFl.SelectedIndex).value, genmFbTakoFl)
                    WkWritedata.FB_TESURYO_FL = CType(m_listFbTesuryoFl(cboFbTesuryoFl.SelectedIndex).value, genmFbTesuryoFl)
                    WkWritedata.FB_TESURYO = CDec(txtFbTesuryo.Value)
                    WkWritedata.FB_FURI_HOU_FL = CType(m_listFbFuriHouFl(cboFbFuriHouFl.SelectedIndex).value, genmFbFuriHouFl)

                    WkWritedata.INPMAN = FK01.gstrInpMan

                    ' lblCnter holds the count followed by "回", e.g. "3回" gives 3.
                    ' KobetuInitContorl sets "0回", which gives 0. Any other text makes CInt throw,
                    ' and the Catch reports it.
                    WkWritedata.CNTER = CInt(Replace(lblCnter.Text, "回", ""))

                    Select Case WkWritedata.KousinSiji
                        Case MstDef.defKousin.Add
                            Call FK01.FK01_WriteOpeLog("追加", "仕入先コード: " & WkWritedata.CD)
                        Case MstDef.defKousin.Upd
                            Call FK01.FK01_WriteOpeLog("修正", "仕入先コード: " & WkWritedata.CD)
                    End Select

                    ' The detail path always produces exactly one record.
                    listWritedata.Add(WkWritedata)

            End Select

            ' On failure, strErrMsg already holds the reason and Finally shows it. s stays -255.
            If SirskWriteList(listWritedata, strErrMsg) < C_NORMAL Then
                GoTo PROC_EXIT
            End If

            s = C_NORMAL

        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is this method, not the frame that threw. The
            ' message therefore always names KousinSirsk, whichever call failed inside it.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            GoTo PROC_EXIT
        Finally
            ' Finally runs on both the normal path and the Catch path, so the message box appears
            ' once for either kind of failure.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

PROC_EXIT:
        Return s

    End Function

    ''' <summary>
    ''' 選択されたレコードをまとめてＤＢに書き出す
    ''' </summary>
    ''' <param name="PI_WriteData">登録対象データのリスト</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常終了, 0以外:エラー</returns>
    Private Function SirskWriteList(ByRef PI_WriteData As List(Of CLS_M42_Sirsk.gtypSirsk), ByRef PO_ErrMsg As String) As Integer

        Dim i As Integer
        Dim s As Integer = -255
        Dim iRet As Integer
        Dim blnTranStart As Boolean

        Dim wkWriteData As CLS_M42_Sirsk.gtypSirsk

        Try
            PO_ErrMsg = ""
            ' A null or empty list returns normal without opening a transaction.
            If PI_WriteData Is Nothing Then
                s = C_NORMAL
                GoTo PROC_EXIT
            End If
            If PI_WriteData.Count = 0 Then
                s = C_NORMAL
                GoTo PROC_EXIT
            End If

            ' If this fails, s stays -255 and no rollback runs, because blnTranStart is still
            ' False.
            If m_clsSirsk.m_Com01.BeginTrans <> C_NORMAL Then
                PO_ErrMsg = "トランザクションの開始に失敗しました。"
                GoTo PROC_EXIT
            End If
            ' This is set only after BeginTrans succeeds, so Finally rolls back only a transaction
            ' that was actually opened.
            blnTranStart = True

            For i = 0 To PI_WriteData.Count - 1
                wkWriteData = PI_WriteData(i)
                Select Case wkWriteData.KousinSiji
                    Case MstDef.defKousin.Del

                        iRet = m_clsSirsk.FncDelete(wkWriteData.CD, False, PO_ErrMsg)
                        ' The first failing record stops the loop. Finally then rolls back every
                        ' earlier record in the list, so either all rows are saved or none are.
                        ' Records are applied in list order, which is grid row order.
                        If iRet <> C_NORMAL Then
                            GoTo PROC_EXIT
                        End If

                    Case MstDef.defKousin.Add

                        iRet = m_clsSirsk.FncInsert(wkWriteData, False, PO_ErrMsg)
                        If iRet <> C_NORMAL Then
                            GoTo PROC_EXIT
                        End If

                    Case MstDef.defKousin.Upd

                        iRet = m_clsSirsk.FncUpdate(wkWriteData, False, PO_ErrMsg)
                        If iRet <> C_NORMAL Then
                            GoTo PROC_EXIT
                        End If

                End Select

            Next

            m_clsSirsk.m_Com01.Commit()
            ' This is cleared only after Commit returns. If Commit throws, s is still not normal
            ' and Finally rolls back.
            blnTranStart = False

            s = C_NORMAL

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            GoTo PROC_EXIT
        Finally
            If s <> C_NORMAL And blnTranStart = True Then
                m_clsSirsk.m_Com01.RollBack()
                blnTranStart = False
            End If
        End Try

PROC_EXIT:

        Return s

    End Function

    Private Sub cboItiranCombo_DropDownClose(ByVal sender As Object, ByVal e As EventArgs) Handles cboItiranCombo.DropDownClosed
        ' The sub screen opens only when the closing drop-down belongs to column 37 and item 1 is
        ' selected.
        If m_curCol = 37 AndAlso cboItiranCombo.SelectedIndex = 1 Then
            ShowSimeTypeSubGamen()
        End If
    End Sub

    ''' <summary>
    ''' 画面クリア処理(個別)
    ''' </summary>
    Private Sub KobetuInitContorl()

        Dim tyHS As CLS_M42_Sirsk.gtypSirsk            '内部保存用

        tyHS = New CLS_M42_Sirsk.gtypSirsk

        ''モードラベル
        lblMode.Text = "新規"
        lblMode.BackColor = FK01.gcolorModeNew
        ''モードラベル　非表示）
        lblMode.Visible = False
        ''個別部詳細部背景
        pnlKobetuBody.Visible = False
        ''個別部明細
        Call InitContainer(pnlKobetuBody)

        ' InitContainer above has already blanked every text box, zeroed numbers and selected the
        ' first combo item. The settings from here down override those reset values.
        txtCd.Text = ""
        txtCd.ReadOnly = False
        txtCd.TabStop = True

        ''作成区分
        cboSiyoKbn.SelectedIndex = MstDef.GetValListIdx(m_listSiyoKbn, CStr(1)) '作成区分

        ''事業所コード
        If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
            FK04.FK04_GetComboSelectIndex(cboJigyou, FK01.gstrInpJigyou, True)
        End If

        ''登録コード
        lblTanRm.Text = ""
        ''仕入先種別
        cboSirskSyubetu.SelectedIndex = MstDef.GetValListIdx(m_listSirskSyubetu, CStr(0))
        ''地区
        lblTikuRm.Text = ""
        ''仕入先分類
        lblSirskBnrNm.Text = ""
        ''親子区分
        chkOyaFl.Checked = True
        ' Setting Checked to a value it already has raises no CheckedChanged event, so dependent
        ' items are updated by this direct call.
        SetStatusOyaIzonKoumoku(chkOyaFl.Checked)
        ''支払先
        lblSihskRm.Text = ""
        lblShaSim.Text = ""

        ''締め条件

        radSimeTuki.Checked = True
        ' This is called directly for the same reason. The handler receives Nothing as its
        ' EventArgs.
        radSimeTuki_CheckedChanged(radSimeTuki, Nothing)       '締め条件月次クリック

        ''仮払方法
        cboChuPrnFl.SelectedIndex = MstDef.GetValListIdx(m_listChuPrnFl, CStr(1))
        ''仮払金額算出基準
        cboTkaSyurui.SelectedIndex = MstDef.GetValListIdx(m_listTkaSyurui, CStr(1))
        ' This replaces the 0 that InitContainer put in the number box.
        txtTkaKakeRate.Value = 100
        cboTkaSyuruiRent.SelectedIndex = MstDef.GetValListIdx(m_listTkaSyuruiRent, CStr(1))
        txtTkaKakeRateRent.Value = 100

        lblKozaNm.Text = ""

        lblSousaiTokskRm.Text = ""
        ' The accounting panel is shown for every setting except Funy.
        If FK01.gunyKAIKEI_SOFT <> FKDef.genmKaikeiSoft.Funy Then
            pnlKaikei.Visible = True
        Else
            pnlKaikei.Visible = False
        End If
        If (FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Ari) Then
            Me.pnlFB.Visible = True
        Else
            Me.pnlFB.Visible = False
        End If

        ''拡張項目　個別開放と同時の初期化

        Call FK04.FK04_GetComboSelectIndex(cboFbTakoFl, 2)       'FB他行FLDefault
        Call FK04.FK04_GetComboSelectIndex(cboFbKozaSyu, 2)      'FB口座種別Default
        ''FB手数料備考設定ロジック
        Call cboTesuuryoFl_SelectedIndexChanged(Nothing, Nothing)

        lblMntYmd.Text = ""
        lblInpman.Text = ""
        ' This must keep the "<number>回" format that KousinSirsk strips and parses.
        lblCnter.Text = "0" + "回"


        Call InitKobetuModified()

        'コンボボックスの初期値設定
        tyHS.Initialize(True)
        ' Defaults from Initialize(True) are applied last and override the first-item selection
        ' made by InitContainer.
        Me.cboKeisyoNm.Text = tyHS.KEISYO_NM

        FK04.FK04_GetComboSelectIndex(cboTaxProcFl, CStr(tyHS.TAX_PROC_FL))
        FK04.FK04_GetComboSelectIndex(cboTaxHsuFl, CStr(tyHS.TAX_HSU_FL))
        FK04.FK04_GetComboSelectIndex(cboKngHsuFl, CStr(tyHS.KNG_HSU_FL))

    End Sub

    ''' <summary>
    ''' コンテナ内のコントロール初期化
    ''' </summary>
    Private Sub InitContainer(ByRef PI_Container As Control)

        Dim strErrMsg As String = ""
        Dim p As Control

        Try
            ' Only direct children are scanned. Panels and GroupBoxes are recursed into; other
            ' container types and plain controls such as labels or check boxes are left unchanged,
            ' which is why labels are cleared by hand in KobetuInitContorl.
            For Each p In PI_Container.Controls

                Select Case True
                    Case TypeOf (p) Is GrapeCity.Win.Editors.GcTextBox
                        DirectCast(p, GrapeCity.Win.Editors.GcTextBox).Text = ""
                        DirectCast(p, GrapeCity.Win.Editors.GcTextBox).ReadOnly = False
                        DirectCast(p, GrapeCity.Win.Editors.GcTextBox).TabStop = True

                    Case TypeOf (p) Is GrapeCity.Win.Editors.GcNumber
                        DirectCast(p, GrapeCity.Win.Editors.GcNumber).Value = 0
                        DirectCast(p, GrapeCity.Win.Editors.GcNumber).ReadOnly = False
                        DirectCast(p, GrapeCity.Win.Editors.GcNumber).TabStop = True

                    Case TypeOf (p) Is GrapeCity.Win.Editors.GcDateTime
                        DirectCast(p, GrapeCity.Win.Editors.GcDateTime).Text = ""
                        DirectCast(p, GrapeCity.Win.Editors.GcDateTime).ReadOnly = False
                        DirectCast(p, GrapeCity.Win.Editors.GcDateTime).TabStop = True

                    Case TypeOf (p) Is GrapeCity.Win.Editors.GcComboBox
                        ' SelectedIndex 0 on an empty combo would throw, so an empty combo gets -1
                        ' instead.
                        If DirectCast(p, GrapeCity.Win.Editors.GcComboBox).Items.Count > 0 Then
                            DirectCast(p, GrapeCity.Win.Editors.GcComboBox).SelectedIndex = 0
                        Else
                            DirectCast(p, GrapeCity.Win.Editors.GcComboBox).SelectedIndex = -1
                        End If
                        DirectCast(p, GrapeCity.Win.Editors.GcComboBox).ReadOnly = False
                        DirectCast(p, GrapeCity.Win.Editors.GcComboBox).TabStop = True

                    ' A failure in a nested container shows its own message inside that call. The
                    ' outer loop then carries on with the next control.
                    Case TypeOf (p) Is Panel, TypeOf (p) Is GroupBox
                        'Panel または GroupBox の場合、再帰呼び出し
                        Call InitContainer(p)

                End Select

            Next
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            GoTo PROC_EXIT
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "仕入先登録", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

PROC_EXIT:

    End Sub

    Private Sub txtEigTntCd_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtSihskCd.KeyDown
        ' Enter on a filled box moves focus to the next control. Enter on an empty box opens the
        ' lookup as if F4 had been pressed.
        If e.KeyCode = Keys.Return Then
            If CType(sender, Control).Text <> "" Then
                Me.SelectNextControl(CType(sender, Control), True, True, True, True)
                Exit Sub
            End If
            CType(sender, Ctl_GcCdBox).ShowSansyo(New KeyEventArgs(Keys.F4))
        End If
    End Sub

End Class
